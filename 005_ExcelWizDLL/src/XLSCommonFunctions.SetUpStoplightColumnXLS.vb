' Configures a stoplight indicator column through a late-bound application object. The visible
' column at mStdStopCol shows colored symbols driven by one or two hidden value columns at
' mStdStopColA and mStdStopColB. mStdStopType chooses between a calculation over both hidden
' columns and a direct comparison against the first one alone. Heading and tag texts come from
' Getregistrysetting. Any error in the property calls jumps to a handler that logs and exits, so
' the column may be left partly configured.
Option Strict Off
Option Explicit On
Partial Public Module XLSCommonFunctions
    Sub SetUpStoplightColumnXLS(ByVal objms As Object)
        Dim objAppLink As Object
        Dim pcolumnnum, pcolumnnum2 As Integer
        Dim LowList, HighList As String
        Dim doAsDate As Boolean
        ' A stoplight column number below 1 means none is set, so nothing is configured; the error
        ' handler is not armed yet at this point.
        If mStdStopCol < 1 Then Exit Sub
        On Error GoTo ErrorHandler
        ' With Option Strict Off, calls on this Object bind at runtime, so a member the object
        ' lacks raises an error that goes to ErrorHandler.
        objAppLink = objms
        pcolumnnum = mStdStopCol
        pcolumnnum2 = mStdStopColA
        Dim pcolumnnum3 As Integer = mStdStopColB
        objAppLink.setcolumnproperty(pcolumnnum, "DisplayJulianAsDate", 0)

        objAppLink.setcolumnwidth(pcolumnnum, 1)
        objAppLink.setcolumnproperty(pcolumnnum, "ColumnHeadingLine1", Getregistrysetting("xlsstoplighttitle", "Stoplight"))
        objAppLink.setcolumnproperty(pcolumnnum, "ColumnHeadingLine2", "")
        doAsDate = (mStdStopType = "comparetwodatecolumns")
        ' Appending an empty string before Trim$ turns a Nothing result into an empty string, so
        ' the Len checks below still work.
        LowList = Trim$(Getregistrysetting("xlsstoplightcolA", "") & "")
        HighList = Trim$(Getregistrysetting("xlsstoplightcolB", "") & "")
        objAppLink.setcolumnwidth(pcolumnnum2, 1)
        objAppLink.setcolumnproperty(pcolumnnum2, "SmartColumn", "values")
        objAppLink.setcolumnproperty(pcolumnnum2, "DisplayJulianAsDate", If(doAsDate, 1, 0))
        ' The tag is set only when a name exists, but the heading below is set even when the name
        ' is empty.
        If Len(LowList) > 0 Then
            objAppLink.setcolumnproperty(pcolumnnum2, "columntag", LowList)
        End If
        objAppLink.setcolumnproperty(pcolumnnum2, "ColumnHeadingLine1", LowList)
        objAppLink.setcolumnproperty(pcolumnnum2, "ColumnHeadingLine2", "")
        objAppLink.setcolumnproperty(pcolumnnum2, "JustShowKeyedValueInSummaryLines", 1)
        objAppLink.setcolumnproperty(pcolumnnum2, "hidden", "yes")
        ' Every type other than "singlenumber" uses both hidden columns.
        If mStdStopType <> "singlenumber" Then
            objAppLink.setcolumnwidth(pcolumnnum3, 1)
            objAppLink.setcolumnproperty(pcolumnnum3, "SmartColumn", "values")
            objAppLink.setcolumnproperty(pcolumnnum3, "DisplayJulianAsDate", If(doAsDate, 1, 0))

            If Len(HighList) > 0 Then
                objAppLink.setcolumnproperty(pcolumnnum3, "columntag", HighList)
            End If
            objAppLink.setcolumnproperty(pcolumnnum3, "ColumnHeadingLine1", HighList)
            objAppLink.setcolumnproperty(pcolumnnum3, "ColumnHeadingLine2", "")
            objAppLink.setcolumnproperty(pcolumnnum3, "JustShowKeyedValueInSummaryLines", 1)
            objAppLink.setcolumnproperty(pcolumnnum3, "hidden", "yes")

            ' Calculation type 0 takes column A as Factor1 and column B as Factor2 with operator
            ' 2, and the stoplight colors that result.
            objAppLink.setcolumnproperty(pcolumnnum, "SmartColumn", "Calculation")
            objAppLink.setcalculationcolumnproperties(pcolumnnum, "Type", "0")
            objAppLink.setcalculationcolumnproperties(pcolumnnum, "Factor1", pcolumnnum2)
            objAppLink.setcalculationcolumnproperties(pcolumnnum, "Factor2", pcolumnnum3)
            objAppLink.setcalculationcolumnproperties(pcolumnnum, "Operator", 2)
        Else
            ' In single-number mode the stoplight compares directly against hidden column A with
            ' calculation type 3, so column B is never set up.
            objAppLink.setcolumnproperty(pcolumnnum, "SmartColumn", "Values")
            objAppLink.setcalculationcolumnproperties(pcolumnnum, "ColumnToCompare", pcolumnnum2)
            objAppLink.setcalculationcolumnproperties(pcolumnnum, "Type", "3")
        End If
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "AddPercentSign", 0)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "ShowResultAsPercent", 0)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "DoNotCalculateOnSummaryLine", 0)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "IndicatorType", 2)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "DisplaynumberAlso", 0)

        ' Symbol 29 is set to type 4 and reused for all three conditions, so the conditions differ
        ' only by color: green, yellow and red.
        objAppLink.settoolboxsymbolproperty(29, "type", 4)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition1Symbol", 29)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition1SymbolColor", RGB(0, 255, 0))
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition2Symbol", 29)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition2SymbolColor", RGB(255, 255, 0))
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition3Symbol", 29)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition3SymbolColor", RGB(255, 0, 0))
        ' The bands are green from 0.02 up, yellow from -0.01 to 0.01 and red from -0.02 down. For
        ' example, a result of 0.5 is green, 0 is yellow and -3 is red, while 0.015 or -0.015
        ' falls in no band.
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition1LowValue", 0.02)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition1HighValue", 99999999999999.0#)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition1Status", 1)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition2LowValue", -0.01)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition2HighValue", 0.01)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition2Status", 1)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition3LowValue", -99999999999999.0#)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition3HighValue", -0.02)
        objAppLink.setcalculationcolumnproperties(pcolumnnum, "Condition3Status", 1)


        objAppLink.setcolumnproperty(pcolumnnum, "DisplayColumnAsCurrency", 0)

        objAppLink.setcolumnproperty(pcolumnnum, "JustShowKeyedValueInSummaryLines", 1)
        ' Releases this routine's reference to the application object before the normal exit.
        objAppLink = Nothing

        On Error GoTo 0
        Exit Sub

ErrorHandler:
        ' Logs code "E1" with the routine name and returns without rethrowing, so the caller never
        ' learns the setup failed.
        Call Logerrormessage("E1", "SetUpStoplightColumnXLS")
        Exit Sub

    End Sub
End Module

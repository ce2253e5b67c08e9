' Configures a stoplight indicator column and its legend on a milestones chart object, which is
' driven through late-bound calls, with the Microsoft Project project passed on to the helpers
' that fill the value columns. The column at StoplightColumnnumber becomes the indicator, and the
' next two columns hold the values it is judged by. nextrightcolumn is left pointing past all
' three. The work runs in four separate Try blocks: basic setup, value columns, indicator
' conditions and legend. Each block logs its own code, E1 to E4, so a failure in one stage does
' not stop the later ones. Module-level state is read and written throughout, including
' Stoplighttype, the four stoplight field names, FNname and errortext.
Partial Public Module MPCAltezo
    Public Sub SetUpStoplightColumn2(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)
        Dim s As String
        Dim itemp As Integer
        Dim cp1 As Integer
        Dim cp2 As Integer
        Dim cp3 As Integer

        Try
            FNname = "setupstoplightcolumn2"

            ' A negative StoplightColumnnumber means there is no stoplight column, and control
            ' jumps straight to the finish label, so no stage and no legend runs.
            If StoplightColumnnumber < 0 Then GoTo SkipOverStoplight

            ' Three adjacent columns are used: cp1 shows the symbol, and cp2 and cp3 hold the
            ' values feeding it. For example, column 5 gives cp1=5, cp2=6, cp3=7 and
            ' nextrightcolumn=8.
            cp1 = StoplightColumnnumber
            cp2 = cp1 + 1
            cp3 = cp2 + 1

            nextrightcolumn = cp3 + 1

            ' The type and all four field names pass through FixedUpText before use, and an unset
            ' registry value falls back to none. Both the number pair and the date pair are read
            ' whatever the type, because the Select below picks the ones that apply.
            Stoplighttype = FixedUpText(Stoplighttype)
            stoplightnumberfieldA = FixedUpText(Getregistrysetting("stoplightnumberfieldA", "none"))
            stoplightnumberfieldB = FixedUpText(Getregistrysetting("stoplightnumberfieldb", "none"))
            stoplightdatefieldA = FixedUpText(Getregistrysetting("stoplightdatefieldA", "none"))
            stoplightdatefieldB = FixedUpText(Getregistrysetting("stoplightdatefieldb", "none"))

            ObjMilestones.setcolumnproperty(StoplightColumnnumber, "DisplayJulianAsDate", 0)

            ' The indicator column is narrowed to width 1. The singlenumber legend branch sets
            ' this width again.
            ObjMilestones.setcolumnwidth(cp1, 1)
        Catch ex As Exception
            s = "E1"
            Logerrormessage(s, "setupstoplightcolumn2")
        End Try

        Try
            ' Each known type fills cp2 from the project, and fills cp3 as well when two sources
            ' are compared. An unlisted type leaves the value columns alone but still falls into
            ' the Else branch of the next stage.
            Select Case LCase(Stoplighttype)
                Case "singlenumber"
                    Setupvaluescolumnfornumbers(cp2, stoplightnumberfieldA, ObjProject, ObjMilestones)
                Case "comparetwonumbercolumns"
                    Setupvaluescolumnfornumbers(cp2, stoplightnumberfieldA, ObjProject, ObjMilestones)
                    Setupvaluescolumnfornumbers(cp3, stoplightnumberfieldB, ObjProject, ObjMilestones)
                Case "comparetwodatecolumns"
                    Setupvaluescolumnfordate(cp2, stoplightdatefieldA, ObjProject, ObjMilestones)
                    Setupvaluescolumnfordate(cp3, stoplightdatefieldB, ObjProject, ObjMilestones)
                Case "basedonstatus"
                    Setupvaluescolumnforstatus(cp2, ObjProject, ObjMilestones)
            End Select
        Catch ex As Exception
            s = "E2"
            Logerrormessage(s, "setupstoplightcolumn2")
        End Try

        Try
            ' The status case swaps roles: cp2 moves back onto the indicator column, and cp3
            ' becomes cp1+1, the column Setupvaluescolumnforstatus just filled. The indicator is
            ' therefore compared against the status values next to it.
            If Stoplighttype = "basedonstatus" Then
                cp2 = StoplightColumnnumber
                cp3 = cp1 + 1

                ' Toolbox symbols 29 and 30 get their types here. Only the complete condition uses
                ' 30, and the other three conditions use 29.
                ObjMilestones.settoolboxsymbolproperty(29, "type", 3)
                ObjMilestones.settoolboxsymbolproperty(30, "type", 70)

                ObjMilestones.setcolumnproperty(cp3, "SmartColumn", "none")
                ObjMilestones.setcolumnproperty(cp2, "SmartColumn", "values")

                ObjMilestones.setcalculationcolumnproperties(cp2, "ColumnToCompare", cp3)
                ObjMilestones.setcalculationcolumnproperties(cp2, "Type", 3)

                ObjMilestones.setcalculationcolumnproperties(cp2, "Indicatortype", 2)

                ObjMilestones.setcalculationcolumnproperties(cp2, "Displaynumberalso", 0)

                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition1Symbol", 29)
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition2Symbol", 30)
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition3Symbol", 29)
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition4Symbol", 29)

                ' The colors pair with the compare texts below: green for schedule, navy for
                ' complete, blue for future and red for late.
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition1SymbolColor", RGB(0, 255, 0))
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition2SymbolColor", RGB(0, 0, 128))
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition3SymbolColor", RGB(0, 0, 255))
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition4SymbolColor", RGB(255, 0, 0))

                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition1Status", 1)
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition2Status", 1)
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition3Status", 1)
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition4Status", 1)

                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition1CompareText", "schedule")
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition2CompareText", "complete")
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition3CompareText", "future")
                ObjMilestones.setcalculationcolumnproperties(cp2, "Condition4CompareText", "late")
                ' Leaving the Try here skips the shared numeric block. Because cp2 equals cp1 in
                ' this case, that block would otherwise overwrite Condition1 to Condition3 on the
                ' same column and reset symbol 29 to type 4.
                Exit Try
            ElseIf Stoplighttype = "singlenumber" Then
                ' For singlenumber, cp1 takes the values of cp2 directly, and the thresholds below
                ' classify that value.
                ObjMilestones.setcolumnproperty(cp1, "SmartColumn", "Values")
                ObjMilestones.setcalculationcolumnproperties(cp1, "ColumnToCompare", cp2)
                ObjMilestones.setcalculationcolumnproperties(cp1, "Type", "3")
            Else
                ' For the two-column compares, cp1 becomes a calculation with Factor1 cp2, Factor2
                ' cp3 and operator 2, and its result is banded by the same thresholds.
                ObjMilestones.setcolumnproperty(cp1, "SmartColumn", "Calculation")
                ObjMilestones.setcalculationcolumnproperties(cp1, "Type", "0")
                ObjMilestones.setcalculationcolumnproperties(cp1, "Factor1", cp2)
                ObjMilestones.setcalculationcolumnproperties(cp1, "Factor2", cp3)
                ObjMilestones.setcalculationcolumnproperties(cp1, "Operator", 2)
            End If

            ObjMilestones.setcalculationcolumnproperties(cp1, "AddPercentSign", 0)
            ObjMilestones.setcalculationcolumnproperties(cp1, "ShowResultAsPercent", 0)
            ObjMilestones.setcalculationcolumnproperties(cp1, "DoNotCalculateOnSummaryLine", 0)
            ObjMilestones.setcalculationcolumnproperties(cp1, "IndicatorType", 2)
            ObjMilestones.setcalculationcolumnproperties(cp1, "DisplaynumberAlso", 0)

            ' There are three bands with a tolerance around zero: 0.02 and above is green, -0.01
            ' to 0.01 is yellow, and -0.02 and below is red. For example, 1.5 gives green, 0.005
            ' gives yellow and -3 gives red, while 0.015 lies in none of the three ranges.
            ObjMilestones.settoolboxsymbolproperty(29, "type", 4)
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition1Symbol", 29)
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition1SymbolColor", RGB(0, 255, 0))
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition2Symbol", 29)
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition2SymbolColor", RGB(255, 255, 0))
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition3Symbol", 29)
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition3SymbolColor", RGB(255, 0, 0))
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition1LowValue", 0.02)
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition1HighValue", 99999999999999)
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition1Status", 1)
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition2LowValue", -0.01)
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition2HighValue", 0.01)
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition2Status", 1)
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition3LowValue", -99999999999999)
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition3HighValue", -0.02)
            ObjMilestones.setcalculationcolumnproperties(cp1, "Condition3Status", 1)

            ObjMilestones.setcolumnproperty(cp1, "DisplayColumnAsCurrency", 0)
            ' The heading text comes from ganttstoplighttitle, and the second heading line is
            ' blanked.
            ObjMilestones.setcolumnproperty(cp1, "ColumnHeadingLine1", ganttstoplighttitle)
            ObjMilestones.setcolumnproperty(cp1, "ColumnHeadingLine2", "")
            ObjMilestones.setcolumnproperty(cp1, "JustShowKeyedValueInSummaryLines", 1)
        Catch ex As Exception
            s = "E3"
            Logerrormessage(s, "setupstoplightcolumn2")
        End Try

        ' Legend entries are added only when no custom construct template is in use.
        If Not BUsingCustomConstructTemplate Then
            Try
                ' New entries are appended after the existing ones, so with 6 entries already
                ' present the stoplight entries take 7 to 9, or 7 to 10 for status. Each entry
                ' gets its color through symbol1coloroverride, matching the condition colors set
                ' above.
                itemp = ObjMilestones.getlegendproperty(0, "TotalNumberOfEntries")
                ObjMilestones.setlegendproperty("entriesperrow", 4)
                Select Case LCase(Stoplighttype)
                    Case "comparetwodatecolumns", "comparetwonumbercolumns"
                        ' Each label joins ganttstoplight1, a comparison sign and ganttstoplight2,
                        ' in the same green, yellow, red order as the conditions.
                        ObjMilestones.setlegendtext(itemp + 1, ganttstoplight1 & ">", ganttstoplight2)
                        ObjMilestones.setlegendsymbology(itemp + 1, 29, 0, 0)
                        ObjMilestones.setlegendtext(itemp + 2, ganttstoplight1 & "=", ganttstoplight2)
                        ObjMilestones.setlegendsymbology(itemp + 2, 29, 0, 0)
                        ObjMilestones.setlegendtext(itemp + 3, ganttstoplight1 & "<", ganttstoplight2)
                        ObjMilestones.setlegendsymbology(itemp + 3, 29, 0, 0)
                        ObjMilestones.setlegendproperty("symbol1coloroverride", RGB(0, 255, 0), itemp + 1)
                        ObjMilestones.setlegendproperty("symbol1coloroverride", RGB(255, 255, 0), itemp + 2)
                        ObjMilestones.setlegendproperty("symbol1coloroverride", RGB(255, 0, 0), itemp + 3)
                    Case "singlenumber"
                        ' Singlenumber applies the width and Values mode on cp1 again, then labels
                        ' each entry against zero with no second text.
                        ObjMilestones.setcolumnwidth(cp1, 1)
                        ObjMilestones.setcolumnproperty(cp1, "SmartColumn", "Values")
                        ObjMilestones.setlegendtext(itemp + 1, ganttstoplight1 & "> 0", "")
                        ObjMilestones.setlegendsymbology(itemp + 1, 29, 0, 0)
                        ObjMilestones.setlegendtext(itemp + 2, ganttstoplight1 & "= 0", "")
                        ObjMilestones.setlegendsymbology(itemp + 2, 29, 0, 0)
                        ObjMilestones.setlegendtext(itemp + 3, ganttstoplight1 & "< 0", "")
                        ObjMilestones.setlegendsymbology(itemp + 3, 29, 0, 0)
                        ObjMilestones.setlegendproperty("symbol1coloroverride", RGB(0, 255, 0), itemp + 1)
                        ObjMilestones.setlegendproperty("symbol1coloroverride", RGB(255, 255, 0), itemp + 2)
                        ObjMilestones.setlegendproperty("symbol1coloroverride", RGB(255, 0, 0), itemp + 3)
                    Case "basedonstatus"
                        ' The four status entries follow the same order, symbols and colors as
                        ' Condition1 to Condition4 of the status column.
                        ObjMilestones.setlegendtext(itemp + 1, "On Schedule", "")
                        ObjMilestones.setlegendsymbology(itemp + 1, 29, 0, 0)
                        ObjMilestones.setlegendtext(itemp + 2, "Complete", "")
                        ObjMilestones.setlegendsymbology(itemp + 2, 30, 0, 0)
                        ObjMilestones.setlegendtext(itemp + 3, "Future", "")
                        ObjMilestones.setlegendsymbology(itemp + 3, 29, 0, 0)
                        ObjMilestones.setlegendtext(itemp + 4, "Late", "")
                        ObjMilestones.setlegendsymbology(itemp + 4, 29, 0, 0)

                        ObjMilestones.setlegendproperty("symbol1coloroverride", RGB(0, 255, 0), itemp + 1)
                        ObjMilestones.setlegendproperty("symbol1coloroverride", RGB(0, 0, 128), itemp + 2)
                        ObjMilestones.setlegendproperty("symbol1coloroverride", RGB(0, 0, 255), itemp + 3)
                        ObjMilestones.setlegendproperty("symbol1coloroverride", RGB(255, 0, 0), itemp + 4)
                End Select
            Catch ex As Exception
                s = "E4"
                Logerrormessage(s, "setupstoplightcolumn2")
            End Try
            ' A zero iShowLegend collapses the legend to height 0. This sits outside the Try, so
            ' it runs even when the legend stage logged E4.
            If iShowLegend = 0 Then
                ObjMilestones.SetLegendHeight(0)
            End If
        End If
SkipOverStoplight:
        ' errortext is set to finish on both the normal path and the skip path.
        errortext = "finish"

        ObjMilestones = Nothing
    End Sub

End Module

Imports MSProject = Microsoft.Office.Interop.MSProject

Partial Public Module MPCWizFns

    '===========================================================================================================================================================
    Public Function Symbologyindex(ByVal symbologystring As String) As Integer
        ' returns the index of the symbology number.
        symbologystring = LCase(Replace(symbologystring, " ", ""))
        ' Any text that matches no case below falls back to 1, the same index as milestone:finish.
        Symbologyindex = 1
        MPCWizMain.FNname = "symbologyindex"
        ' Matching is done on the lowercased text with all spaces removed, so "Bar: S + F" and
        ' "bar:s+f" both give 5.
        Select Case symbologystring  ' symbology is user entered and not always correct, so I have to compensate for a bunch of variances
            Case "milestone:finish" : Symbologyindex = 1
            Case "milestone:start" : Symbologyindex = 2
            Case "milestone:startandfinish" : Symbologyindex = 3
            Case "milestones:s+fandbs+bf" : Symbologyindex = 4
            Case "bar:s+f" : Symbologyindex = 5
            Case "bar:bs+bf" : Symbologyindex = 6
            Case "bar:fwithslip" : Symbologyindex = 7
            Case "bars:s+fandbs+bf" : Symbologyindex = 8
            Case "bar:s+fwithstatus" : Symbologyindex = 9
            Case "bar:s+fwithslips" : Symbologyindex = 10
            Case "bar:bs+bfwithslips" : Symbologyindex = 11
        End Select
    End Function

    '=====================================================================================================================================
    Public Function GetSymbolTagString(ByVal uniqueidstring As String, ByVal datetype As String, ByVal SymbolTextfield As String, ByVal SymbolTextfield2 As String, ByVal SymbolTextfield3 As String, ByVal symbolnotefield As String) As String
        ' Return a tag string appropriate to this symbol
        Dim Msg As String
        GetSymbolTagString = ""
        Try
            ' The field positions are fixed: an empty or "none" field still keeps its comma.
            ' Because FixedUpText strips every space and lowercases, the " ," separators collapse.
            ' For example "12","finish","Name","none","","" with nickname "Nick" gives
            ' "12,finish,name,,,,nick".
            Msg = Trim(uniqueidstring & "," & datetype & ",") & Gettagvalue(SymbolTextfield) & "," & Gettagvalue(SymbolTextfield2) & "," & Gettagvalue(SymbolTextfield3) & " ," & Gettagvalue(symbolnotefield) & " ," & MPCWizMain.nicknamestringfortag
            GetSymbolTagString = FixedUpText(Msg)
        Catch ex As Exception
            ' On an exception the empty string set above is returned.
            Logerrormessage("E1", "GetSymbolTagString")
        End Try
    End Function

    '===============================================================================================================================================
    '===============================================================================================================================================
    '===============================================================================================================================================
    Public Function ComputeDays3(ByRef valuein As Double, ByRef whichtype As Integer, ByRef returntype As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As String
        'Uses Msproject's internal code to convert to days from any duration
        'whichtype = 0--->valuein is in Work units WU
        'whichtype = 1--->valuein is in Duration units WU
        'returntype = 0--->return the value in the form 2d ,  = 1 --->  just return the value as 2
        Dim conversionunits As Integer
        Dim valuesplit() As String
        Dim valueabs As Double
        Dim durationstring As String
        Dim durationdays As Double
        MPCWizMain.FNname = "ComputeDays3"
        ' If anything below throws, the caller gets the raw number as text.
        ComputeDays3 = CStr(valuein) ' Default backup
        Try
            MPCWizMain.FNname = "ComputeDays3"
            ComputeDays3 = CStr(valuein) ' Default backup
            MPCMain.errortext = "Start"

            durationstring = " "
            ' The sign is dropped here and added back as a leading "-" once the duration has been
            ' formatted.
            valueabs = Math.Abs(valuein) ' Using Abs to correct negative work problem
            MPCMain.defaultdurationunits = SmartStringToInt(CStr(ObjProject.DefaultDurationUnits), 0)
            MPCMain.defaultworkunits = CStr(ObjProject.DefaultWorkUnits)
            'whichtype--does the incoming value represent Work or Duration?
            If whichtype = 1 Then
                conversionunits = MPCMain.defaultdurationunits  ' We need to treat this as Durartion
            Else
                ' CShort throws if the project's work units text is not numeric. The outer Catch
                ' then returns the raw value.
                conversionunits = CShort(MPCMain.defaultworkunits) ' Treat as work
            End If
            'We are using the durationformat function provided by Microsoft for internationalization purposes,  works well so we are not duplicating it.
            durationdays = valueabs ' moving to a new variable so rounding with MSproject will not alter the original values in case we modify them.
            ' Rounding happens before formatting, so any fraction is lost. For example 2.6 is
            ' formatted as 3.
            durationdays = Math.Round(durationdays, 0) ' Rounding to force a rollup in MSProject.
            ' durationstring will be in the form "5 days" or 5.25 days and we are going to use the split function to determin what to do with it.
            Try
                ' When the units are 0 (the SmartStringToInt default) or the call fails, no format
                ' is produced and durationstring stays a single space.
                If conversionunits > 0 Then durationstring = ObjProject.Application.DurationFormat(durationdays, conversionunits)
            Catch ex As Exception
                Logerrormessage("Error 2 durationdays: " & CStr(valueabs) & " conversionunits: " & CStr(conversionunits), " ComputeDays3")
            End Try
            'Now...lets see if we are returning this value as a pure number (returntype = 1) or as an alphanumeric string  for computations such as *value this will return a number.)
            If valuein < 0 Then
                ComputeDays3 = "-" & durationstring
            Else
                ComputeDays3 = durationstring
            End If

            ' Going by the code, returntype 1 returns the formatted text with its unit (for
            ' example "5 days"). Any other value strips the unit below.
            If returntype = 1 Then Exit Try ' return unconverted value if we want that.
            ' we can have units like 12.5 d 25 d or 15 i and this will handle
            If InStr(ComputeDays3, " d") > 0 Then
                valuesplit = Split(ComputeDays3, " ")
            ElseIf InStr(ComputeDays3, " ") > 0 Then
                valuesplit = Split(ComputeDays3, " ") ' split takes a single character to split on.
            Else
                valuesplit = Split(ComputeDays3, "d")
            End If

            ' When the separator is absent, Split returns the whole string as element 0.
            ComputeDays3 = valuesplit(0)
        Catch ex As Exception
            Logerrormessage("1", "ComputeDays3")
        End Try
        MPCMain.errortext = "finish"
        MPCWizMain.FNname = "computedays3"

        MPCMain.errortext = "finish"
    End Function ' Computes # of days from numeric value
    '===============================================================================================================================================
    Public Function Getoptionalsymboltagstring(ByVal uniqueidstring As String, ByVal datetype As String, ByVal SymbolTextfield As String) As String
        Dim Msg As String
        Getoptionalsymboltagstring = ""
        Try
            ' This check is case sensitive and runs before any fix-up. "none" gives "12,finish"
            ' with no trailing comma, while an empty field gives "12,finish,".
            If SymbolTextfield = "none" Then
                Msg = Trim(uniqueidstring & "," & datetype)
                Getoptionalsymboltagstring = FixedUpText(Msg)
            Else
                Msg = Trim(uniqueidstring & "," & datetype & ",") & Gettagvalue(SymbolTextfield) ' Make sure it isn't a textual null (" ", or ;none;, etc.
                Getoptionalsymboltagstring = FixedUpText(Msg)
            End If
        Catch ex As Exception
            Logerrormessage("E1", "getoptionalsymboltagstring")
        End Try
    End Function  ' Return an uodate charstring for the 2nd tagto the symbol.

    '===========================================================================================================================================================

    Public Function FormatSymbolText(ByRef SymbolText As String, ByRef whichvalue As String) As String
        MPCWizMain.FNname = "FormatSymbolText"
        FormatSymbolText = SymbolText
        Try
            ' whichvalue is ByRef, so the caller's variable is also left lowercased with its
            ' spaces removed.
            whichvalue = FixedUpText(whichvalue)
            ' Names that match no case return SymbolText unchanged.
            Select Case whichvalue
                Case "none"
                    FormatSymbolText = ""
                Case "svpercent", "sv%", "%workcomplete", "%complete", "percentcomplete", "percentworkcomplete", "cv%", "cvpercent", "physical%complete", "physicalpercentcomplete"
                    ' Text that already ends in "%" would be doubled. The Replace collapses it
                    ' back, for example "45%" becomes "45%%" and then "45%".
                    FormatSymbolText = FormatSymbolText & "%"
                    FormatSymbolText = Replace(FormatSymbolText, "%%", "%")

                Case "baselinecost", "acwp", "actualovertimecost", "actualcost", "baseline1cost", "baseline2cost", "baseline3cost", "baseline4cost"
                    FormatSymbolText = FormatCurrencyxx(SymbolText)
                Case "baseline5cost", "baseline6cost", "baseline7cost", "baseline8cost", "baseline9cost", "baseline10cost", "eac"
                    FormatSymbolText = FormatCurrencyxx(SymbolText)
                Case "bcwp", "bcws", "cost", "cost2", "cost3", "cost4", "cost5", "cost6", "cost7", "cost8", "cost9", "cost10", "costvariance"
                    FormatSymbolText = FormatCurrencyxx(SymbolText)
                Case "fixedcost", "fixed cost", "overtimecost", "remainingcost", "remainingovertimecost"
                    ' All these work out to fixed costs
                    FormatSymbolText = FormatCurrencyxx(SymbolText)
            End Select

        Catch ex As Exception
            Logerrormessage("E1", "FormatSymbolText")
        End Try

    End Function

    '===============================================================================================================================================
    Public Function FormatTheDateString(ByVal ObjMilestones As Object, ByVal datein As Date) As String
        ' Takes a datein and turns it into a short date string
        FormatTheDateString = CStr(datein)
        Try
            If SmarterIsDate(FormatTheDateString) = True Then FormatTheDateString = Format(datein, "Short Date")
        Catch ex As Exception
            Logerrormessage("E1 - converting: " & CStr(datein) & "To date", "FormatTheDateString")
        End Try

    End Function
    '===============================================================================================================================================
    Public Function FormatTheDateString2(ByVal ObjMilestones As Object, ByVal datein As Date) As String
        ' Takes a datein and turns it into a short date string
        ' 7/20/16 added string and error trap
        FormatTheDateString2 = CStr(datein)
        Try
            If SmarterIsDate(FormatTheDateString2) = True Then FormatTheDateString2 = Format(FormatTheDateString2, "Short Date")
        Catch ex As Exception
            Logerrormessage("E1 - converting: " & CStr(datein) & "To date", "FormatTheDateString2")
        End Try

    End Function
    '===============================================================================================================================================
    Public Function FormatTheDateStringShort(ByVal ObjMilestones As Object, ByVal datein As Date) As String
        ' Takes a datein and turns it into a short date string
        FormatTheDateStringShort = CStr(datein)
        Try
            If SmarterIsDate(FormatTheDateStringShort) = True Then FormatTheDateStringShort = Format(FormatTheDateStringShort, "Short Date")
        Catch ex As Exception
            Logerrormessage("E1 - converting: " & CStr(datein) & "To date", "FormatTheDateStringShort")
        End Try

    End Function

    '---------------------------------------------------------------------------------------------------
    Public Sub Getdebuggingflag(ByVal ObjMilestones As Object)
        ' This registry value was set up to use with debugging.
        ' It simply allows coders  to test debugstatements just before development is complete.
        ' use the registry settings to turn it on or remove them to turn it off.
        MPCWizMain.bDebugging = False 'default
        ' The comparison ignores case. A missing value defaults to "false", and anything other
        ' than "true" leaves debugging off.
        If LCase(MPCWizMain.Getregistrysetting("debugging", "false")) = "true" Then
            Logthis("debugging", "getdebuggingflag", ObjMilestones)
            MPCWizMain.bDebugging = True
            ' bDebugMessages is only ever switched on here. The Else branch leaves it as it was.
            MPCMain.bDebugMessages = True
        Else
            Logthis("not debugging", "getdebuggingflag", ObjMilestones)
        End If
    End Sub

    '===============================================================================================================================
    ''' <summary>Force text to lower case and removes spaces to make text being compared more likely to match.</summary>
    ''' <param name="instring">String to be fixed.</param>
    ''' <returns>String Fixedup</returns>
    Public Function FixedUpText(ByRef instring As String) As String
        MPCWizMain.FNname = "FixedUpText"
        FixedUpText = instring ' default value
        Try
            FixedUpText = LCase(instring)
            ' Only ordinary spaces are removed. Tabs and other whitespace stay.
            FixedUpText = Replace(FixedUpText, " ", "")

        Catch ex As Exception
            Logerrormessage("E1", "FixedUpText")
        End Try

    End Function
    '-------------------------------------------------------------------------
    Public Function FormatCurrencyxx(ByRef SymbolText As String) As String

        MPCWizMain.FNname = "FormatCurrencyxx"
        FormatCurrencyxx = SymbolText
        Try
            ' This is a string comparison. Text that sorts before "0", such as an empty string or
            ' text starting with "-", is returned unformatted.
            If SymbolText < "0" Then Exit Function
            ' This uses the current culture with 2 decimals, for example "1234.5" gives
            ' "$1,234.50" under US settings. Non-numeric text throws, and the input is returned as
            ' it was.
            FormatCurrencyxx = FormatCurrency(SymbolText, 2)

        Catch ex As Exception
            Logerrormessage("E1", "FormatCurrencyxx")

        End Try

    End Function

    '--------------------------------------------

    Public Function Gettagvalue(ByRef whichtype As String) As String
        MPCWizMain.FNname = "gettagvalue"

        ' Empty text sorts before " ", so it maps to "" here. Text beginning with a control
        ' character does the same. "none" is matched case sensitively.
        If whichtype < " " Or whichtype = "none" Then
            Gettagvalue = ""
        Else
            Gettagvalue = whichtype
        End If
    End Function
    Public Function Getpagedimensionsfromsize(ByVal pagesizex As Double, ByVal pagesizey As Double) As String
        ' Compares the size the user specified to listed page sizes and supplied the appropriate name. Then in miles_wiz we load the dropdown box with that string.
        Getpagedimensionsfromsize = "Custom"

        MPCWizMain.FNname = "getpagedimensionsfromsize"
        ' These are exact Double comparisons with the width first. For example 8.5 by 11, or 11 by
        ' 8.49, both give "Custom".
        Select Case pagesizex
            Case 11 : If pagesizey = 8.5 Then Getpagedimensionsfromsize = "Letter Size(11 by 8.5 in)"
            Case 14 : If pagesizey = 8.5 Then Getpagedimensionsfromsize = "Legal Size(14 by 8.5 in)"
            Case 17 : If pagesizey = 11 Then Getpagedimensionsfromsize = "Ansi B(17 by 11 in)"
            Case 22 : If pagesizey = 17 Then Getpagedimensionsfromsize = "Ansi C(22 by 27 in)"
            Case 34 : If pagesizey = 22 Then Getpagedimensionsfromsize = "Ansi D(34 by 22 in)"
            Case 44 : If pagesizey = 34 Then Getpagedimensionsfromsize = "Ansi E(44 by 34 in)"
            Case 11.69 : If pagesizey = 8.27 Then Getpagedimensionsfromsize = "A4(29.7 by 21 cm)"
            Case 16.53 : If pagesizey = 11.69 Then Getpagedimensionsfromsize = "A3(42 by 29.7 cm)"
            Case 23.38 : If pagesizey = 16.93 Then Getpagedimensionsfromsize = "A2(59.4 by 43 cm)"
            Case 33.11 : If pagesizey = 23.38 Then Getpagedimensionsfromsize = "A1(84.1 by 59.4 cm)"
            Case 46.46 : If pagesizey = 33.11 Then Getpagedimensionsfromsize = "A0(118 by 84.1 cm)"
            Case 10.75 : If pagesizey = 7.25 Then Getpagedimensionsfromsize = "Executive Size(10.75 by 7.25 in)"

        End Select
    End Function


    Public Sub Waitloop(ByVal howlong As Integer) ' Causes Pc to pause for some number of fifths of a second
        MPCWizMain.FNname = "waitloop"
        ' The allowed range 0 to 10 means 0 to 2 seconds. Anything outside it becomes 5, which is
        ' 1000 ms.
        If howlong < 0 Or howlong > 10 Then howlong = 5 ' Default to one second just to be safe
        howlong = howlong * 200 ' Use a milliseconds format
        ' For example 3 becomes 600 ms. A value of 0 skips the sleep.
        If howlong > 0 Then Threading.Thread.Sleep(howlong)
    End Sub
    '--------------------------------------------------------------------------------------------
    Public Sub PutOutSpiPercentageBar(ByRef tsk As MSProject.Task, ByRef taskno As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        ' The CAM SPI override
        '  user specified.  They have specified  whether they are using "exclude" "datatext" or "%"
        Dim nSpi As Double
        Try
            ' A refresh failure is ignored and the task is still processed with whatever values it
            ' has.
            ObjMilestones.refreshtask(taskno)
        Catch ex As Exception
            ' Just let it quitely fail...
        End Try

        MPCWizMain.FNname = "PutOutSPIPercentageBar"
        Logthis("1", "PutOutSPIPercentageBar", ObjMilestones)
        MPCMain.errortext = "start, taskno: " & CStr(taskno)

        If MPCWizMain.spibartype = "date" Then
            PutOutSpiPercentageBarDate(tsk, taskno, ObjProject, ObjMilestones)
            ' The date variant skips the numeric SPI read but still goes on to the task count
            ' below.
            GoTo 999
        End If

        ' The SPI is read from the task field named in spibarstring and converted to a Double
        ' before being handed to SetSpi.
        nSpi = MPCWizMain.Smartstringtodouble(MPCAltezo.GetTaskValue(tsk, MPCWizMain.spibarstring, ObjProject, ObjMilestones))
        Call MPCMain.SetSpi(taskno, nSpi, ObjProject, ObjMilestones)
999:
        ' This counts each call once, whichever branch was taken.
        MPCWizMain.NTotalTasksImported += 1
        MPCMain.errortext = "finish"
    End Sub


End Module

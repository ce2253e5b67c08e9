' Sets date headings on a chart object passed in late-bound, polls it for an escape key, and saves
' and loads coded-row settings. Coded settings live in shared 1-based arrays of codes, titles,
' symbology, colors and toolbox rows. FilterGetSetGet packs these arrays into one comma-joined
' registry value per named set, and unpacks them again. ListOfCodedSets holds up to 49 set names,
' mirrored in the "codedsavedsets" registry value. GetListOfCodedSavedSets loads that list and
' seeds ten defaults, Updatefilterlist adds names to it and Deletefilter compacts it.
' TrimCodedRows counts the defined codes, deletes surplus chart lines and stores the count as
' lines per page.
Partial Module XLSCodedFunctions

    ''' <summary>
    ''' Resets all four heading levels to "None", then picks levels 1 and 2 from the span. A span of
    ''' zero or less is treated as 200, which gives Quarterly over Monthly. For example, 10 days
    ''' gives Weekly over Daily, and 2000 days gives Yearly over quarterly with 2.
    ''' </summary>
    Sub SetExcelDateHeadings(objMilestones As Object, dayspan As Integer)
        Try
            With objMilestones

                .SetDateHeading(1, "None", 0)
                .SetDateHeading(2, "None", 0)
                .SetDateHeading(3, "None", 0)
                .SetDateHeading(4, "None", 0)

                ' Every branch below sets levels 1 and 2 again, so these values remain only if a
                ' later call throws before the branch runs.
                .SetDateHeading(1, "Yearly", 3)
                .SetDateHeading(2, "quarterly", 4)
                If dayspan <= 0 Then dayspan = 200
                If dayspan <= 2 Then
                    .SetDateHeading(1, "Daily", 1)
                    .SetDateHeading(2, "Hourly", 1)
                ElseIf dayspan <= 14 Then
                    .SetDateHeading(1, "Weekly", 1)
                    .SetDateHeading(2, "Daily", 1)
                ElseIf dayspan <= 31 Then
                    .SetDateHeading(1, "Monthly", 1)
                    .SetDateHeading(2, "Weekly", 1)
                ElseIf dayspan <= 200 Then
                    .SetDateHeading(1, "Quarterly", 1)
                    .SetDateHeading(2, "Monthly", 1)
                ElseIf dayspan <= 800 Then
                    .SetDateHeading(1, "Yearly", 1)
                    .SetDateHeading(2, "Monthly", 1)
                ElseIf dayspan <= 1900 Then
                    .SetDateHeading(1, "Yearly", 3)
                    .SetDateHeading(2, "quarterly", 1)
                ElseIf dayspan <= 3500 Then
                    .SetDateHeading(1, "Yearly", 3)
                    .SetDateHeading(2, "quarterly", 2)
                Else
                    .SetDateHeading(1, "Yearly", 3)
                    .SetDateHeading(2, "Yearly", 4)
                    .setfontsize(6, 10)
                    .setfontsize(7, 10)
                    Try
                        ' This call has its own Try, so a failure here is ignored instead of
                        ' reaching the outer handler and being logged.
                        .setfontsize(2, 6)
                    Catch ex As Exception

                    End Try
                End If

            End With
        Catch ex As Exception
            Logerrormessage("E1", "SetExcelDateHeadings")
        End Try
    End Sub
    ''' <summary>
    ''' Works only when mRangeFirstSymbol to mRangeLastSymbol covers 25 years or more. It widens the
    ''' chart range to step boundaries and shows one yearly heading every step years. The step is
    ''' 100 for 400+ years, 50 for 120+, 10 for 80+ and 5 otherwise.
    ''' </summary>
    Sub XLSApplyLongSpanHeadings(objMilestones As Object)
        Dim yearsspan As Integer
        Dim yearstart As Integer
        Dim yearend As Integer
        Dim stepinyears As Integer
        Dim threshold As Integer
        Dim isCentury As Boolean

        If mRangeFirstSymbol = Nothing Then Exit Sub
        If mRangeLastSymbol < mRangeFirstSymbol Then Exit Sub
        yearsspan = mRangeLastSymbol.Year - mRangeFirstSymbol.Year
        If yearsspan < 25 Then Exit Sub
        isCentury = yearsspan >= 120

        If yearsspan >= 400 Then
            stepinyears = 100
        ElseIf isCentury Then
            stepinyears = 50
        ElseIf yearsspan >= 80 Then
            stepinyears = 10
        Else
            stepinyears = 5
        End If

        ' When a symbol's year lies closer than threshold years to the rounded boundary, the range
        ' grows by one more step. For 1903 to 1998 the span is 95, the step is 10 and the
        ' threshold is 3. The start stays 1900 because 3 is not less than 3. The end goes from
        ' 2000 to 2010 because 2 is less than 3.
        threshold = If(isCentury, 10, 3)

        If isCentury Then
            ' Century spans round the start down to a whole century whatever the step, so 1875
            ' with a step of 50 gives 1800.
            yearstart = (mRangeFirstSymbol.Year \ 100) * 100
        Else
            yearstart = (mRangeFirstSymbol.Year \ stepinyears) * stepinyears
        End If
        yearend = ((mRangeLastSymbol.Year \ stepinyears) + 1) * stepinyears

        If mRangeFirstSymbol.Year - yearstart < threshold Then
            yearstart -= stepinyears
        End If
        If yearend - mRangeLastSymbol.Year < threshold Then
            yearend += stepinyears
        End If

        ' The clamps keep both years inside the 1 to 9999 range that New Date accepts.
        If yearstart < 100 Then yearstart = 100
        If yearend > 9999 Then yearend = 9999

        Try

            With objMilestones
                .setstartandenddates(New Date(yearstart, 1, 1), New Date(yearend, 1, 1))
                .SetDateHeading(1, "Yearly", 1)
                .SetDateHeading(2, "None", 1)
                .setdateheadingproperty(1, "HeadingFrequency", stepinyears)

            End With
            ' Records the chosen range through the error logger as information only.
            Logerrormessage("long span: " & yearstart & " to " & yearend & ", heading every " & stepinyears & " years", "XLSApplyLongSpanHeadings")
        Catch ex As Exception
            Logerrormessage("E1", "XLSApplyLongSpanHeadings")
        End Try
    End Sub
    ''' <summary>
    ''' Asks the chart's CheckForEscapeKey at most once per 200 ms, but only while the last answer
    ''' was false. A true answer is never cached, so after true every call polls again. The reply
    ''' goes through CBool and is compared as lowercase text, and there is no Try, so a value CBool
    ''' rejects throws to the caller.
    ''' </summary>
    Function Checkforescapekey(ObjMilestones As Object) As Boolean
        Const escapePollCooldownMs = 200
        fnname = "checkforescapekey"
        Dim ans As Boolean
        Dim esc As String
        ans = False
        If Not mEscapeLastAnswer AndAlso
           mEscapePollClock.IsRunning AndAlso
           mEscapePollClock.ElapsedMilliseconds < escapePollCooldownMs Then
            Return ans                       ' Within cooldown AND we already know answer is false → skip
        End If
        ' The clock is restarted before polling, so the cooldown is measured from the start of
        ' this poll.
        mEscapePollClock.Restart()
        esc = LCase(CStr(CBool(CStr(ObjMilestones.CheckForEscapeKey()))))
        If esc = "true" Then
            ans = True

        Else
            ans = False
        End If
        mEscapeLastAnswer = ans
        Checkforescapekey = ans

        Exit Function

    End Function
    Sub DoStandardMessageBox(messagetodisplay As String)

        Dim response As Integer
        ' Shows an OK-only box; the returned button value is not used.
        response = MsgBox(messagetodisplay, , "Message from Project to Milestones Wizard")

    End Sub
    ''' <summary>
    ''' Writes entries 1 to 30 of each of the five arrays under numbered keys. The toolbox-row array
    ''' is stored under "codedtoolbox" keys.
    ''' </summary>
    Public Sub SaveAllCodeSettingsToRegistry()
        Dim ir As Integer
        Dim strval As String
        fnname = "SaveAllCodeSettingsToRegistry"
        Try
            For ir = 1 To 30
                strval = "codedcode" & ir
                Saveregistrysetting(strval, codedcode(ir))
            Next
            For ir = 1 To 30
                strval = "codedtitle" & ir
                Saveregistrysetting(strval, codedtitle(ir))
            Next
            For ir = 1 To 30
                strval = "codedsymbology" & ir
                Saveregistrysetting(strval, codedsymbology(ir))
            Next
            For ir = 1 To 30
                strval = "codedtoolbox" & ir
                Saveregistrysetting(strval, codedtoolboxrow(ir))
            Next
            For ir = 1 To 30
                strval = "codedcolor" & ir
                Saveregistrysetting(strval, codedcolor(ir))
            Next
        Catch ex As Exception
            Logerrormessage("E1", "savecodedselect2codesettings")
        End Try

    End Sub

    ''' <summary>
    ''' Returns without touching the registry when the name is not found. Otherwise later names move
    ''' up one slot and slot 49 is blanked.
    ''' </summary>
    Sub Deletefilter(currentfilter As String)
        Dim IR As Integer
        Dim ir2 As Integer
        Dim ir3 As Integer
        Dim strSavedSets As String
        For IR = 1 To 49
            If ListOfCodedSets(IR) = currentfilter Then
                ir2 = IR
                GoTo Deletefilter1
            End If
        Next IR
        Exit Sub
Deletefilter1:
        If ir2 < 49 Then
            For IR = ir2 To 48
                ListOfCodedSets(IR) = ListOfCodedSets(IR + 1)
            Next IR
            ListOfCodedSets(49) = ""
        Else
            ListOfCodedSets(ir2) = ""
        End If

        ' Rewrite reg entry
        For IR = 1 To 49
            If Len(ListOfCodedSets(IR)) < 1 Then
                ir3 = IR
                GoTo Deletefilter2
            End If
        Next IR
        Exit Sub

Deletefilter2:
        ' The saved string runs from slot 1 up to and including the first blank slot, so it ends
        ' with a comma. Deleting B from A,B,C stores "A,C,".
        strSavedSets = ListOfCodedSets(1)
        ' When slot 1 is the first blank, meaning no names remain, the old registry value is left
        ' unchanged.
        If ir3 >= 2 Then
            For IR = 2 To ir3
                strSavedSets = strSavedSets & "," & ListOfCodedSets(IR)
            Next
            Saveregistrysetting("codedsavedsets", strSavedSets)
        End If
    End Sub

    ''' <summary>
    ''' getset 1 reads a named set into the arrays and 2 writes the arrays out. Any other value only
    ''' registers the name. The stored layout is five consecutive blocks of equal size: codes,
    ''' titles, symbology, colors, then toolbox rows.
    ''' </summary>
    Sub FilterGetSetGet(getset As Integer, currentfilter As String)
        Dim linked() As String
        Dim DELIM() As String
        Dim columnpos1 As Integer
        Dim Settingspos1 As Integer
        ReDim DELIM(190)
        fnname = "Filtergetsetget"
        Try
            Select Case getset
                Case 1      'get
                    linked = Split(Getregistrysetting(currentfilter, " "), ",")
                    columnpos1 = UBound(linked)

                    ' The layout is detected from UBound. Case 2 writes 150 values plus a trailing
                    ' comma, giving UBound 150 and blocks of 30. Values from 10 to 120 are read as
                    ' blocks of 15, which need 75 fields. Fewer fields leave the arrays untouched,
                    ' as does the default " ", which has UBound 0.
                    If columnpos1 >= 10 Then
                        Dim lasticolumn As Integer
                        If columnpos1 > 120 Then
                            lasticolumn = 29
                        Else
                            lasticolumn = 14
                        End If

                        For Settingspos1 = 0 To lasticolumn
                            codedcode(Settingspos1 + 1) = LTrim(linked(Settingspos1))
                        Next Settingspos1
                        For Settingspos1 = 0 To lasticolumn
                            codedtitle(Settingspos1 + 1) = LTrim(linked(lasticolumn + 1 + Settingspos1))
                        Next Settingspos1
                        For Settingspos1 = 0 To lasticolumn
                            codedsymbology(Settingspos1 + 1) = LTrim(linked((lasticolumn + 1) * 2 + Settingspos1))
                        Next Settingspos1
                        For Settingspos1 = 0 To lasticolumn
                            ' Colors fall back to 0 and toolbox rows to 1 when a field does not
                            ' parse.
                            codedcolor(Settingspos1 + 1) = SmartStringToInt(linked((lasticolumn + 1) * 3 + Settingspos1), 0)
                        Next Settingspos1
                        For Settingspos1 = 0 To lasticolumn
                            codedtoolboxrow(Settingspos1 + 1) = SmartStringToInt(linked((lasticolumn + 1) * 4 + Settingspos1), 1)
                        Next Settingspos1

                    End If

                Case 2      'SET entries in xls file from standardsize arrays
                    Dim alltextws As String
                    ' Adds the name to the saved-set list before writing. The call after the
                    ' Select repeats this for both cases, so reading a set also records its name.
                    Updatefilterlist(currentfilter)
                    columnpos1 = 29

                    ' now do save of names for a setting
                    For Settingspos1 = 0 To columnpos1
                        DELIM(Settingspos1) = codedcode(Settingspos1 + 1)
                    Next Settingspos1
                    For Settingspos1 = 0 To columnpos1
                        DELIM(Settingspos1 + 30) = codedtitle(Settingspos1 + 1)
                    Next Settingspos1
                    For Settingspos1 = 0 To columnpos1
                        DELIM(Settingspos1 + 60) = codedsymbology(Settingspos1 + 1)
                    Next Settingspos1
                    For Settingspos1 = 0 To columnpos1
                        DELIM(Settingspos1 + 90) = codedcolor(Settingspos1 + 1)
                    Next Settingspos1
                    For Settingspos1 = 0 To columnpos1
                        DELIM(Settingspos1 + 120) = codedtoolboxrow(Settingspos1 + 1)
                    Next Settingspos1
                    alltextws = ""
                    ' Each of the 150 values is followed by a comma, which the read side counts on
                    ' to see UBound 150.
                    For Settingspos1 = 0 To 149
                        alltextws = alltextws & DELIM(Settingspos1) & ","
                    Next Settingspos1
                    Saveregistrysetting(currentfilter, alltextws)

            End Select
        Catch ex As Exception
            Logerrormessage("E1", "FilterGetSet")
        End Try
        Updatefilterlist(currentfilter)

    End Sub


    ''' <summary>
    ''' True only for an exact match with "Set 1" to "Set 10"; case and spacing must match.
    ''' </summary>
    Function Isstandardset(currentfilter As String) As Boolean
        Dim ir As Integer
        Dim ans As Boolean
        ans = False
        For ir = 1 To 10
            If currentfilter = "Set " & Trim(ir) Then
                ans = True
            End If
        Next ir
        Isstandardset = ans
    End Function
    Sub Updatefilterlist(currentfilter As String)         ' Add to list of saved filters if new
        Dim IR As Integer
        Dim ir2 As Integer
        Dim strSavedSets As String
        ' Reloads the list from the registry first, so any unsaved in-memory edits to
        ' ListOfCodedSets are replaced.
        GetListOfCodedSavedSets()
        ' Only slots before the first blank are searched for the name, and the loop stops at that
        ' blank.
        For IR = 1 To 49
            If ListOfCodedSets(IR) = currentfilter Then
                GoTo UpdateFilterList1
            End If
            ' An empty slot counts as free. The new name takes the first free
            ' slot.
            If Len(ListOfCodedSets(IR)) < 1 Then
                ir2 = IR
                Exit For
            End If
        Next IR
        ListOfCodedSets(ir2) = currentfilter

        ' Rewrite reg entry
        strSavedSets = ListOfCodedSets(1)
        ' A new name in slot 2 or later is saved as slots 1 to that slot, with no trailing comma.
        If ir2 >= 2 Then
            For IR = 2 To ir2
                strSavedSets = strSavedSets & "," & ListOfCodedSets(IR)
            Next
            Saveregistrysetting("codedsavedsets", strSavedSets)
        End If
UpdateFilterList1:
    End Sub


    Public Sub GetListOfCodedSavedSets()
        Dim countsavedsets As Integer
        Dim linked() As String
        Dim ir As Integer

        codedsavedsets = Getregistrysetting("codedsavedsets", "")


        ' A value shorter than 10 characters is treated as absent. All 49 slots are cleared, "Set
        ' 1" to "Set 10" are seeded, and that default is written back.
        If Len(codedsavedsets) < 10 Then
            codedsavedsets = "Set 1,Set 2,Set 3,Set 4,Set 5,Set 6,Set 7,Set 8,Set 9,Set 10"
            ' do it using the default string
            For IR = 1 To 49
                ListOfCodedSets(IR) = ""
            Next IR

            For IR = 1 To 10
                ListOfCodedSets(IR) = "Set " & Trim(IR)
            Next IR
            Saveregistrysetting("codedsavedsets", codedsavedsets)
            Exit Sub
        End If

        linked = Split(codedsavedsets, ",")
        countsavedsets = UBound(linked)

        ' Fields are copied into slots starting at 1, and slots past the field count keep their
        ' old contents. A value with no comma loads nothing. The trailing comma written by
        ' Deletefilter puts "" into the slot after the last name.
        If countsavedsets > 0 Then
            For ir = 0 To countsavedsets
                ListOfCodedSets(ir + 1) = linked(ir)
            Next ir
        End If
    End Sub
    ''' <summary>
    ''' Stores the count of defined codes as "linesperpage", with a minimum of 3. Nothing is saved
    ''' when no codes are defined.
    ''' </summary>
    Sub PresetCodedLinesPerPage()
        Try
            Dim rowsperpage As Integer
            rowsperpage = DefinedCodeCount()
            If rowsperpage < 1 Then Exit Sub
            If rowsperpage < 3 Then rowsperpage = 3
            Saveregistrysetting("linesperpage", CStr(rowsperpage))
        Catch ex As Exception
            Logerrormessage("E1", "PresetCodedLinesPerPage")
        End Try
    End Sub
    ''' <summary>
    ''' Skips when there is no chart, when a refresh is in progress, or when the trimmed, lowercased
    ''' template name is not one of the three coded templates. Codes are reloaded first, and any
    ''' failure there is ignored.
    ''' </summary>
    Sub TrimCodedRows(objMilestones As Object)
        Dim rowsperpage As Integer
        Dim cleantemplatename As String
        If objMilestones Is Nothing Then
            Exit Sub
        End If
        If bRefreshInProgress Then
            Exit Sub
        End If
        cleantemplatename = LCase(Trim(If(ptemplatename, "")))
        If cleantemplatename <> "codedfinishdates" AndAlso cleantemplatename <> "birdsonthewire" AndAlso cleantemplatename <> "codedpresentationtimeline" Then
            Exit Sub
        End If
        Try
            Try
                CurrentCodesGetSet(1)
            Catch ex As Exception
            End Try
            rowsperpage = DefinedCodeCount()
            If rowsperpage < 1 Then Exit Sub

            Dim rowswereused As Integer
            rowswereused = SmartStringToInt(objMilestones.getnumberoflines(), 0)
            For ir = rowswereused To rowsperpage + 1 Step -1

                Try
                    objMilestones.DeleteTaskLine(ir)
                Catch ex As Exception
                End Try

            Next

            Try
                ' The chart gets the raw count but the registry gets at least 3. With 2 codes the
                ' chart shows 2 and "linesperpage" becomes 3.
                objMilestones.setlinesperpage(rowsperpage)
            Catch ex As Exception
            End Try
            PresetCodedLinesPerPage()

            objMilestones.refresh()
        Catch ex As Exception
            Logerrormessage("E1", "TrimCodedRows")
        End Try
    End Sub
    ''' <summary>
    ''' Counts entries 1 to 100 of codedcode that are not blank. Appending "" turns Nothing into an
    ''' empty string. If the array is shorter, the out-of-range error is swallowed and the count so
    ''' far is returned.
    ''' </summary>
    Function DefinedCodeCount() As Integer
        Dim answer As Integer
        Dim limit As Integer
        answer = 0
        Try
            limit = 100
            For i = 1 To limit
                If Len(Trim(codedcode(i) & "")) > 0 Then
                    answer = answer + 1
                End If
            Next i
        Catch ex As Exception
        End Try
        DefinedCodeCount = answer
    End Function

End Module

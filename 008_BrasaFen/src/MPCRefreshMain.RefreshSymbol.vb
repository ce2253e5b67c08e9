Imports MSProject = Microsoft.Office.Interop.MSProject

Partial Module MPCRefreshMain

    ''' <summary>
    ''' matchtype is ByRef, so the caller gets it back cleaned, lower-cased and cut to its first
    ''' line.
    ''' </summary>
    Public Sub RefreshSymbol(ByRef matchtype As String, ByRef SymbolTextmatch As String, ByRef mlstask As Integer, _
                             ByRef nsym As Integer, _
                          ByRef tsk As MSProject.Task, _
                          ByVal ObjProject As MSProject.Project, _
                          ByVal ObjMilestones As Object)

        Dim CurrentDataFieldInfo As String
        Dim DateFieldValue As String
        Dim hourstring As String, minutestring As String
        Dim temp As String, tempstring As String
        Dim bstartdatetype As Boolean
        Dim bSymbolchanged As Boolean

        ' "na" means there is no constraint date to apply.
        Dim tstring As String = "na"
        Dim logstring As String = " "
        hourstring = ""
        minutestring = ""

        Dim taskarray() As String
        Dim bskiprest As Boolean
        Dim tagfields() As String

        Dim symbolText1value As String, symbolText2value As String
        Dim symbolText3value As String, symbolnote As String
        Dim symussymnote As String

        '_________________________________________________
        ' 2nd Block.  [Get symbol flag value]
        '_________________________________________________

        Try    ' Get tempflagval as symbol flag 
            '''Get rid of possible annoying characters
            matchtype = MPCWizFns.FixedUpText(matchtype)

            bstartdatetype = False
            MPCWizMain.FNname = "RefreshSymbol"
            refreshoutputstring = ""
            hourstring = "notset"
            bSymbolchanged = False
            bthisSymbolTextChanged = False
            bskiprest = False

            ObjMilestones.SetSymbolProperty(mlstask, nsym, "highlight", 0)
            tempflagval = Getsymbolflag(mlstask, nsym, ObjMilestones)

            ' A flag of 2 is what this routine sets whenever it changes a symbol's date, hour or
            ' minute, so a symbol already carrying 2 is passed straight to the exit.
            If tempflagval = 2 Then GoTo badexit
        Catch ex As Exception
            Logerrormessage("E0", "RefreshSymbol")
        End Try

        Try  ' get data field info 2016-12-29
            CurrentDataFieldInfo = LCase(CStr(ObjMilestones.GetSymbolProperty(mlstask, nsym, "SymbolTag")))
            ' A tag shorter than three characters carries no usable data, so the symbol is
            ' skipped.
            If Len(CurrentDataFieldInfo) < 3 Then GoTo badexit
        Catch ex As Exception
            Logerrormessage("E1", "RefreshSymbol")
            GoTo badexit
        End Try

        matchtype = LCase(matchtype)
        matchtype = Trim(matchtype)
        '_________________________________________________
        ' 3rd Block. [Re-synch Symbol Icon with Cell Icon]
        '_________________________________________________

        RefreshSymbolIcon(ObjMilestones, mlstask, nsym, tsk, ObjProject)

        '_________________________________________________
        ' 4th Block [Parse Symbol Tag into Data Fields, including date field name]
        '_________________________________________________

        thissymbolnickname = "" ' 2017-01-20 nickname variable cleaning

        ' "none" is the value kept for tag fields that are missing, and it is written back in the
        ' tag as is.
        symbolText1value = "none"
        symbolText2value = "none"
        symbolText3value = "none"
        symbolnote = "none"
        ' Tag layout is comma-separated: 0 unique ID, 1 date field type, 2 to 4 the three texts, 5
        ' the note, 6 the nickname. A tag like "123,finish,none,none,none,none,none" gives UBound
        ' 6.
        tagfields = Split(CurrentDataFieldInfo, ",")
        Try

            ' A tag without a comma sets bskiprest. That skips the text and note refresh for
            ' setting 1 and the tag rewrite, but percent complete still runs.
            If UBound(tagfields) < 1 Then
                bskiprest = True
            Else
                bskiprest = False
                If UBound(tagfields) > 0 Then 'first data field, unique ID
                    currentuniqueid = tagfields(0)
                    currentrefreshdatetype = tagfields(1)

                    ' Any date field whose name contains "start", such as a baseline start field,
                    ' counts as a start type.
                    If InStr(currentrefreshdatetype, "start") > 0 Then
                        bstartdatetype = True
                    Else
                        bstartdatetype = False
                    End If


                    If UBound(tagfields) > 1 Then   'first symbol text field
                        symbolText1value = tagfields(2)

                        currentsymtxt1 = symbolText1value

                        If UBound(tagfields) > 2 Then
                            symbolText2value = tagfields(3)

                            currentsymtxt1 = symbolText2value
                            If UBound(tagfields) > 3 Then
                                symbolText3value = tagfields(4)

                                currentsymtxt3 = symbolText3value

                                If UBound(tagfields) > 4 Then
                                    symbolnote = tagfields(5)

                                    currentsymnote = symbolnote
                                    If UBound(tagfields) > 5 Then

                                        ' A nickname field containing "none" anywhere counts as no
                                        ' nickname.
                                        If InStr(LCase(tagfields(6)), "none") = 0 Then
                                            thissymbolnickname = tagfields(6)

                                            If iAresymbolstaggedwithNickname = 1 And _
                                                thissymbolnickname <> LCase(currentrefreshnickname) Then
                                                GoTo badexit
                                            End If
                                        Else
                                            ' there is no nickname here so we can ignore
                                        End If
                                    Else
                                        'No nickname present
                                    End If
                                Else
                                    ' the symbol note value is not there so we can ignore
                                End If
                            Else
                                'the third symbol text value is not there so we can ignore.
                            End If
                        Else
                            'the second symbol text value is not there so we can ignore.
                        End If
                    End If
                Else
                    'no symbol tag so we can ignore.
                End If
            End If

        Catch ex As Exception
            Logerrormessage("E1.1", "RefreshSymbol")
        End Try

        If tsk.Critical = True And icriticaltasksRed = 1 Then
            'Color this symbol red its critical path.

            colorthissymbolred(ObjMilestones, mlstask, nsym)
        End If


        '_________________________________________________
        ' 5th BLOCK [Get value of These DataFieldInfo Fields
        '_________________________________________________

        DateFieldValue = "na"
        If iAresymbolstaggedwithNickname = 1 And UBound(tagfields) < 6 Then
            ' Nickname tagging is on but this symbol carries no nickname, so leave it alone.
            GoTo badexit
        End If

        Try  ' split up refresh area code by the \r. 2018-02-28

            ' Only the first line of matchtype names the date field. The length check is made on
            ' the whole string before it is cut.
            taskarray = Split(matchtype, vbCr)

            If Len(matchtype) < 2 Then
                GoTo badexit
            End If
            matchtype = taskarray(0)

            matchtype = LCase(matchtype)
            matchtype = Trim(matchtype)

            constraintvar = MPCWizFns.FixedUpText(constraintvar)
            ' An empty constraint setting leaves tstring as "na", so no constraint is written.
            If constraintvar = "" Or constraintvar Is Nothing Then
                GoTo zswdefault
            End If


            If constraintvar = "(none)" Or constraintvar = "none" Then
                tstring = "na"
            Else

                tstring = GetTaskValue(tsk, constraintvar, ObjProject, ObjMilestones)

                ' Only a value that parses as a date is used as a constraint.
                If Len(Trim(tstring)) < 1 OrElse Not IsDate(tstring) Then
                    tstring = "na"
                End If

            End If
        Catch excep As Exception
            Logerrormessage("E1.2", "RefreshSymbol")
        End Try

zswdefault:

        Try  ' Get current date of the symbol's date field 2016-11-26
            DateFieldValue = (Symboldatefield(matchtype, ObjProject, ObjMilestones))

            ' Any unusable date value goes to badexit, which skips every update but still sets the
            ' dependency mode.
            If LCase(DateFieldValue) = "na" Then GoTo badexit
            If DateFieldValue = Nothing Then GoTo badexit

            If Not SmarterIsDate(DateFieldValue) Then GoTo badexit

            'added May 19, 2020 to handle ignore symbol time behavior
            hourstring = CStr(Hour(DateFieldValue))
            minutestring = CStr(Minute(DateFieldValue))
            DateFieldValue = FormatTheDateStringShort(ObjMilestones, DateFieldValue)


        Catch ex As Exception
            Logerrormessage("E2", "RefreshSymbol")
        End Try



        Try
            ' The constraint is written only when the configured field is this symbol's date
            ' field, or "alldatefields" is set.
            If LCase(tstring) <> "na" Then
                'Second, check to see if we should change the value of the constraint type.
                If constraintdatedate = matchtype Or constraintdatedate = "alldatefields" Then
                    ObjMilestones.SetSymbolProperty(mlstask, nsym, "Constraint", tstring, ConstraintType)
                End If
            End If
        Catch ex As Exception
            Logerrormessage("E3", "RefreshSymbol")
        End Try
        ' _________________________________________________
        ' Block 5.1 [Markup Slip Vertical Line]
        '_________________________________________________

        Dim oldminutestring As String = "0"  '2018-02-28
        Dim oldhourstring As String = "0"   '2018-02-28
        Dim olddatestring As String = ""

        ' hourstring is still "notset" only if reading the date field threw before the hour was
        ' taken, and then no date, time, text, tag or change-log update is made.
        If hourstring <> "notset" Then
            Try
                oldhourstring = CStr(ObjMilestones.GetSymbolProperty(mlstask, nsym, "symbolhour", "08"))
                oldminutestring = CStr(ObjMilestones.GetSymbolProperty(mlstask, nsym, "symbolminute", "00"))
                olddatestring = CStr(ObjMilestones.GetSymbolProperty(mlstask, nsym, "date"))

                ' Pad to two digits so that, for example, hour 8 becomes "08" and compares equal
                ' to a stored "08". Without this, the text comparisons below would report a
                ' change.
                If Len(oldhourstring) < 2 Then
                    oldhourstring = "0" & oldhourstring
                End If
                If Len(oldminutestring) < 2 Then
                    oldminutestring = "0" & oldminutestring
                End If

                'fix up blanks for symbols where pattern hunting has occurred
                If hourstring = "NA" Then hourstring = oldhourstring
                If minutestring = "NA" Then minutestring = oldminutestring

                If Len(hourstring) < 2 Then
                    hourstring = "0" & hourstring
                End If
                If Len(minutestring) < 2 Then
                    minutestring = "0" & minutestring
                End If


                ' Both dates pass through the same formatter, so the text comparison at 290
                ' compares like with like.
                DateFieldValue = FormatTheDateStringShort(ObjMilestones, DateFieldValue)
                olddatestring = FormatTheDateStringShort(ObjMilestones, olddatestring)

            Catch ex As Exception
                Logerrormessage("E4", "RefreshSymbol")
            End Try

            Try
                symussymnote = ObjMilestones.GetSymbolProperty(mlstask, nsym, "symboltext", "1")

                ' With times ignored, the log line shows only the dates.
                If IgnoreTimes = 1 Then
                    logstring = " | " & symussymnote & " | Old date: " & olddatestring & _
                        "| New date: " & DateFieldValue
                Else
                    logstring = " | " & symussymnote & " | Old date: " & olddatestring & _
                        " " & oldhourstring & ":" & oldminutestring & _
                    "| New date: " & DateFieldValue & " " & hourstring & ":" & minutestring
                End If

                ' The dates are compared as formatted text. A difference moves the symbol, sets
                ' flag 2 and marks the slip from the old date and time.
                If DateFieldValue <> olddatestring Then

                    ObjMilestones.SetSymbolProperty(mlstask, nsym, "Date", DateFieldValue)


                    Setsymbolflag(mlstask, nsym, 2, ObjMilestones)  ' Code 2017-07-18

                    MarkSlip(mlstask, nsym, olddatestring, DateFieldValue, oldhourstring, oldminutestring, ObjMilestones)

                    bSymbolchanged = True
                End If
            Catch ex As Exception
                Logerrormessage("E5", "RefreshSymbol")
            End Try

            Try

                ' With times ignored, the stored hour and minute are left as they are and are not
                ' compared.
                If IgnoreTimes = 1 Then GoTo skiptimes

                If hourstring <> oldhourstring Then

                    ObjMilestones.SetSymbolProperty(mlstask, nsym, "SymbolHour", hourstring)
                    Setsymbolflag(mlstask, nsym, 2, ObjMilestones)  ' Code 2017-07-18
                    bSymbolchanged = True
                End If
            Catch ex As Exception
                Logerrormessage("E6", "RefreshSymbol")
            End Try

            If minutestring = oldminutestring Then
                If Not bSymbolchanged Then Setsymbolflag(mlstask, nsym, 5, ObjMilestones)

            Else
                ObjMilestones.SetSymbolProperty(mlstask, nsym, "SymbolMinute", minutestring)
                Setsymbolflag(mlstask, nsym, 2, ObjMilestones)  ' Code 2017-07-18
                bSymbolchanged = True

            End If
skiptimes:

            tempstring = "refreshSymbolTexttype"
            temp = "0"

            ' Registry defaults of "0" keep the texts and note taken from the tag.
            refreshSymbolTexttype = Getregistrysettinginteger(tempstring, temp)
            temp = "refreshSymbolnotetype"
            tempstring = "0"
            refreshsymbolnotetype = Getregistrysettinginteger(temp, tempstring)
            '_________________________________________________
            ' 6th Block [Count the symbols by type of date field]
            '_________________________________________________

            Select Case matchtype  'Count how many symbols were found with each type of datafield info
                ' Only exact "start" and "finish" match here. A field such as "baselinestart" is
                ' counted as other.
                Case Is = "start"
                    nTextStartSymbols = nTextStartSymbols + 1
                Case Is = "finish"
                    nTextFinishSymbols = nTextFinishSymbols + 1
                Case Else
                    nTextOtherSymbols = nTextOtherSymbols + 1
            End Select

            '_________________________________________________
            ' 7th Block[Refresh the Three Text Fields for the Symbol]
            '_________________________________________________
            Try

                Select Case refreshSymbolTexttype
                    Case Is = 0  '2017-11-26 if user has selected NOT to refresh symbol 
                        currentsymtxt1 = symbolText1value
                        currentsymtxt2 = symbolText2value
                        currentsymtxt3 = symbolText3value

                    Case Is = 1  'Refresh the text fields of the symbol
                        If bskiprest Then
                            GoTo skiprest
                        End If

                        RefreshOneSymbolText(mlstask, nsym, symbolText1value, symbolText2value, _
                            symbolText3value, symbolnote, tsk, ObjProject, ObjMilestones)
                        currentsymtxt1 = symbolText1value
                        currentsymtxt2 = symbolText2value
                        currentsymtxt3 = symbolText3value

                    Case Is = 2  'Refresh according to user-defined fields.
                        RefreshOneSymbolTextUsingFields(matchtype, SymbolTextmatch, mlstask, nsym, tsk, ObjProject, _
                            ObjMilestones)

                End Select

                currentsymnote = symbolnote  '2017-11-26
                Select Case refreshsymbolnotetype  '2017-11-26
                    Case Is = 0
                        currentsymnote = symbolnote
                    Case Is = 1
                        If bskiprest Then
                            GoTo skiprest
                        End If

                        ' A note of "none" or empty is not refreshed from the task.
                        If LCase(symbolnote) = "none" Or symbolnote = "" Then

                        Else
                            RefreshOneSymbolNote(mlstask, nsym, symbolnote, tsk, ObjProject, ObjMilestones)

                        End If
                        currentsymnote = symbolnote

                    Case Is = 2


                        RefreshOneSymbolNoteUsingFields(matchtype, mlstask, nsym, tsk, ObjProject, ObjMilestones)

                End Select
            Catch ex As Exception
                temp = "E6.1"
                Logerrormessage(temp, "RefreshSymbol")
            End Try
            '_________________________________________________
            ' 8th Block [Store Modified Data Field Info and nickname in the symbol tag]
            '_________________________________________________

            Dim newSymbolTag As String

            ' The tag builder takes no nickname argument, so the nickname must be placed in
            ' nicknamestringfortag before the call.
            nicknamestringfortag = thissymbolnickname ' 2017-06-27

            If bskiprest Then GoTo skiprest

            newSymbolTag = GetSymbolTagString(currentuniqueid, currentrefreshdatetype, _
                                              currentsymtxt1, currentsymtxt2, currentsymtxt3, _
                                              currentsymnote)

            Try
                ObjMilestones.SetSymbolProperty(mlstask, nsym, "symboltag", newSymbolTag)
            Catch ex As Exception
                temp = "E6.2"
                Logerrormessage(temp, "RefreshSymbol")
            End Try
skiprest:


            '_________________________________________________
            ' 8.5 Block [Refresh Symbol Handling of Individual Symbol Percent complete value]
            '_________________________________________________
            Try

                ' Both settings must be 1 for the individual percent complete to be refreshed.
                If RefreshPC = 1 And SetIndividualPercentComplete = 1 Then
                    RefreshindividualsymbolSmartly(mlstask, nsym, bstartdatetype, currentuniqueid, ObjProject, ObjMilestones)
                End If
            Catch ex As Exception
                temp = "E7"
                Logerrormessage(temp, "RefreshSymbol")
            End Try

            '_________________________________________________
            ' 9th Block [Create note and highlight that symbol has changed.]
            '_________________________________________________
            Try

                If bSymbolchanged Then
                    ' Counts changed symbols, once per symbol.
                    dateschanged = dateschanged + 1

                    ' Set the flag to the "changed" value
                    ObjMilestones.SetSymbolProperty(mlstask, nsym, "Highlight", 1)

                    ' 2019-08-21: this is to put the line between the header and the 1st change.
                    temp = " "
                    Call WriteOutRefreshRecord(temp, ObjMilestones)

                    MPCWizFns.Logthis2(" ", ObjMilestones) 'separate general log file


                    ' Record task and symbol Number, date field name, 
                    '   old datestring, new datestring

                    ''For new refresh notes standard 2015-11-29
                    Dim linehead As String = ""
                    If bSymbolchanged Then
                        ' Rows of 9999 or more are not marked in bThisTaskChanged.
                        If mlstask < 9999 Then
                            bThisTaskChanged(mlstask) = True
                            ' 2021-12-07 change this to flag actual change
                        End If

                        If refreshreportlastUniqueID = refreshreportProjectID Then

                            linehead = "Row:" & mlstask & " symbol:" & nsym & "    " & _
                                      GetFullUpperCaseText(matchtype, matchtype) & " Date change"
                        Else
                            temp = "____________________________________"
                            Call WriteOutRefreshRecord(temp, ObjMilestones)
                            temp = "For Microsoft Project UniqueID: " & refreshreportProjectID & " (" & tsk.Name & ")"
                            Call WriteOutRefreshRecord(temp, ObjMilestones)
                            MPCWizFns.Logthis2("____________________________________", ObjMilestones)  'separate general log file
                            MPCWizFns.Logthis2("For Microsoft Project UniqueID: " & refreshreportProjectID & " (" & tsk.Name & ")", ObjMilestones)  'separate general log file
                            linehead = "Row:" & mlstask & " symbol:" & nsym & "    " & _
                                      GetFullUpperCaseText(matchtype, matchtype) & " Date change"
                            If mlstask < 9999 Then
                                bThisTaskChanged(mlstask) = True
                            End If

                        End If

                        '' 1st Attempt at unified standard refresh note  2015-11-29
                        temp = linehead & " " & logstring
                        Call WriteOutRefreshRecord(temp, ObjMilestones)
                        MPCWizFns.Logthis2(linehead & " " & logstring, ObjMilestones)  'separate general log file

                    End If

                    ' Type warnings are written only for symbols that changed in this refresh.
                    Dim symboltypehere As String = getusagetypeofsymbol(mlstask, nsym, ObjMilestones)

                    ' A date field name containing "base" is treated as a baseline field.
                    If symboltypehere = "normal" And InStr(matchtype, "base") > 0 Then
                        bSomesymbolswrongtype = True
                        'Some symbols are wrong type. Set flag to true.
                        temp = "CAUTION: Toolbox symbol type is normal but a baseline date field is used."
                        Call WriteOutRefreshRecord(temp, ObjMilestones)
                        MPCWizFns.Logthis2("CAUTION: Toolbox symbol type is normal but a baseline date field is used.", ObjMilestones)  'separate general log file
                    End If

                    If symboltypehere = "baseline" And InStr(matchtype, "base") = 0 Then

                        bSomesymbolswrongtype = True
                        'Some symbols are wrong type. Set flag to true.
                        temp = "CAUTION: Toolbox symbol type is baseline but a non-baseline date field is used."
                        Call WriteOutRefreshRecord(temp, ObjMilestones)
                        MPCWizFns.Logthis2("CAUTION: Toolbox symbol type is baseline but a non-baseline date field is used.", ObjMilestones)  'separate general log file
                    End If

                    If symboltypehere = "status" Then
                        bSomesymbolswrongtype = True
                        'Some symbols are wrong type. Set flag to true.
                        temp = "CAUTION: Toolbox symbol type is set as a status symbol.  This type should not be used for symbols which will be refreshed."

                        Call WriteOutRefreshRecord(temp, ObjMilestones)
                        MPCWizFns.Logthis2("CAUTION: Toolbox symbol type is set as a status symbol.  This type should not be used for symbols which will be refreshed.", ObjMilestones)  'separate general log file
                    End If

                    If symboltypehere = "comment" Then
                        bSomesymbolswrongtype = True
                        'Some symbols are wrong type. Set flag to true.
                        temp = "CAUTION: Toolbox symbol type is set as a comment symbol.  This type should not be used for symbols which will be refreshed."
                        Call WriteOutRefreshRecord(temp, ObjMilestones)
                        MPCWizFns.Logthis2("CAUTION: Toolbox symbol type is set as a comment symbol.  This type should not be used for symbols which will be refreshed.", ObjMilestones)  'separate general log file
                    End If

                    refreshreportlastUniqueID = refreshreportProjectID
                End If
            Catch ex As Exception
                temp = "E8"
                Logerrormessage(temp, "RefreshSymbol")
            End Try
        End If  ' hourstring <> "notset"


' Every early exit lands here, so the dependency settings below run for each symbol, changed or
' not.
badexit:

        Try
            If RefreshDependentSymbols = 1 Then 'possible enhancement: Change this into 
                ' setting the flags for dependent symbols so that it can be done only 
                'once at the end of refreshing all symbols
                ObjMilestones.SetAutomationDependencyMode("on") '2014-04-08
                ObjMilestones.SetMiscProperty("DependencyMode", 1)  ' turn on dependence system for Version milestones
            End If
        Catch ex As Exception
            temp = "E8.1"
            Logerrormessage(temp, "RefreshSymbol")
        End Try

    End Sub


End Module

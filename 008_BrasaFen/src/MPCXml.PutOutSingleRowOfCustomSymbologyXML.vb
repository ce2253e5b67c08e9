' Turns one imported task's dates into milestone symbols on a late-bound chart object passed in as
' ObjMilestones. PutOutSingleRowOfCustomSymbologyXML goes through seven configured date-field
' slots and adds one symbol for each slot whose task value is a date. PutOutAheadBehindXML adds a
' finish symbol and a baseline-finish symbol for tasks at or below a configured outline level.
' GetAllTextandNotesxml fills the shared start and finish text and note strings. Data passes
' between these routines and the chart calls through module-level globals such as nhour, nMinute,
' milesdatestring and the TempStartSymText values, so they must be set before each AddSymbol call.
Option Explicit On

Imports System.Security.Cryptography
Imports System.IO.Compression
Imports System.Web
Imports System.Net.NetworkInformation

Partial Public Module MPCXml

    ''' <summary>
    ''' Symbol indexes are tracked in ncstask, starting one past the symbols already on the line.
    ''' For example, with 2 existing symbols the first new one is index 3, which setsymbolproperty
    ''' and Setsymbolflag use to address it.
    ''' </summary>
    Public Sub PutOutSingleRowOfCustomSymbologyXML(ByVal ntask As Int32, ByRef taskno As Int32, ByVal ObjMilestones As Object)
        'for the simple milestone layout - primary and baseline dates
        Dim byrefstartdate As Date
        Dim percentcomplete As Double = xmlPercentComplete(ntask)
        ' Custom construct settings load lazily: an unset first date-field slot is taken to mean
        ' none are loaded yet.
        If CCDateField(1) Is Nothing Then Getcustomconstructsettings()
        Try
            With ObjMilestones
                Dim ncstask As Integer
                ncstask = .getnumberofsymbolsinline(taskno) + 1
                ' There are seven fixed slots, and any whose field is "none" is skipped entirely.
                For ncs As Integer = 1 To 7
                    Dim nextdatefield As String = CCDateField(ncs)
                    ' display any symbol except for the 'none' ones 
                    If FixedUpText(nextdatefield) <> "none" Then
                        Dim taskvaluestring As String
                        Dim ShowNote As Int32
                        Dim Percent1override As Int32
                        Dim GetSymText1, GetSymText2, GetSymText3, GetSymNote As String
                        Dim nshape, Barno, level, ncreate As Int32

                        Percent1override = CCPercentComplete(ncs)
                        ShowNote = CCSymShowNote(ncs)
                        GetSymText1 = CCSymText1(ncs)
                        GetSymText2 = CCSymText2(ncs)
                        GetSymText3 = CCSymText3(ncs)
                        GetSymNote = CCSymbolNote(ncs)
                        nshape = CCSymShape(ncs)
                        Barno = CCBarType(ncs)
                        level = CCLevel(ncs)
                        '  build the symbol
                        If Barno = 0 Then
                            ncreate = 0
                        Else

                            ncreate = ncstask + 1
                        End If
                        ' These globals must be filled before AddSymbol below, which receives the
                        ' three text values directly.
                        iShowNotesOnSchedule = ShowNote
                        TempStartSymText1 = (GetSymbolNoteorTextXML(GetSymText1, ntask, ObjMilestones))
                        TempStartSymtext2 = (GetSymbolNoteorTextXML(GetSymText2, ntask, ObjMilestones))
                        TempStartSymtext3 = (GetSymbolNoteorTextXML(GetSymText3, ntask, ObjMilestones))
                        FinishSymbolNoteString = (GetSymbolNoteorTextXML(GetSymNote, ntask, ObjMilestones))
                        taskvaluestring = GetTaskValuexml(ntask, nextdatefield, ObjMilestones)
                        ' Only fields whose value parses as a date produce a symbol, and skipped
                        ' slots leave ncstask unchanged.
                        If (SmarterIsDate(taskvaluestring)) Then
                            byrefstartdate = CDate(taskvaluestring)
                            milesdatestring = FormatTheDateStringShort(ObjMilestones, byrefstartdate)
                            GetTaskValuexml(ntask, projectrefreshvariable, ObjMilestones)
                            milesdatestring = FormatTheDateStringShort(ObjMilestones, byrefstartdate)
                            ' The tag combines the task's refresh-variable value with the slot's
                            ' field and text names.
                            Dim startSymTagstring As String = GetSymbolTagString(GetTaskValuexml(ntask, projectrefreshvariable, ObjMilestones), nextdatefield, GetSymText1, GetSymText2, GetSymText3, GetSymNote)

                            ' Hour and minute are passed separately from the short date string, so
                            ' the time of day is kept.
                            nhour = Hour(byrefstartdate)
                            nMinute = Minute(byrefstartdate)
                            Try
                                'add the new symbol
                                .AddSymbol(taskno, milesdatestring, nshape, Barno, ncreate, 1, 0, 1, nhour, nMinute, TempStartSymText1, TempStartSymtext2, TempStartSymtext3, startSymTagstring)
                                ' The override copies the task's percent complete onto the symbol
                                ' just added at index ncstask.
                                If Percent1override = 1 Then
                                    .setsymbolproperty(taskno, ncstask, "Percent1override", percentcomplete)
                                End If
                                If bAppendingTasksDuringRefresh Then
                                    Setsymbolflag(taskno, ncstask, 2, ObjMilestones)
                                End If
                                ' The index advances only after a successful add, so a failed add
                                ' leaves it for the next slot.
                                ncstask = ncstask + 1
                            Catch ex As Exception
                                Logerrormessage("E1", "PutOutSingleRowOfCustomSymbology")
                            End Try
                        End If
                    End If
                Next
                ' Sorting runs once, after all seven slots are processed.
                .sortsymbols(currenttask)
                ' The import counter is incremented even when no slot yielded a symbol.
                NTotalTasksImported = NTotalTasksImported + 1
            End With
        Catch ex As Exception
            Logerrormessage("E2", "PutOutSingleRowOfCustomSymbology")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when objectin converts to a date whose year is 10 or later. Because t is
    ''' declared Date, the type-name test always matches. A value that cannot convert is logged, and
    ''' the function returns False.
    ''' </summary>
    Public Function MDateChkxml(ByVal objectin As Object) As Boolean
        ' this routine checks for a valid date range.  Returns true or false
        Dim t As Date
        Dim mcheck As Boolean = False
        Try
            Dim typename As String
            typename = LCase(t.GetType().Name)
            If LCase(t.GetType().Name) = "datetime" Then
                t = CDate(objectin)
                ' The year floor rejects near-empty dates; for example, Nothing converts to year 1
                ' and gives False.
                If CInt(CStr(Year(t))) < 10 Then
                    mcheck = False
                Else
                    mcheck = True
                End If
            End If

        Catch ex As Exception
            Logerrormessage("E1 - task: ", "MdateChkXML")
        End Try
        Return mcheck
    End Function
    ''' <summary>
    ''' Symbols are added to currenttask: shape 2 at the finish date and shape 1 at the baseline
    ''' finish date, each with empty text.
    ''' </summary>
    Public Sub PutOutAheadBehindXML(ByVal ntask As Int32, ByRef taskno As Int32, ByVal ObjMilestones As Object)
        ' this routine creates the symbols for a summary task
        Dim byrefstartdate As Date
        Dim duration As Int32
        Try
            With ObjMilestones
                FNname = "PutOutAheadBehindxml"
                errortext = "start, taskno: " & taskno
                ' Only tasks whose outline level is at least LowestOutlineLevel get symbols. The
                ' toolbox settings at the end run either way.
                If xmlOutlineLevel(ntask) >= LowestOutlineLevel Then
                    Call CheckEarlyLateDates(xmlStartDate(ntask))
                    Call CheckEarlyLateDates(xmlFinishDate(ntask))
                    If StartSymbolTextLine1 <> "none" Then
                        GetTaskValuexml(ntask, StartSymbolTextLine1, ObjMilestones)
                    End If
                    If FinishSymbolTextLine1 <> "none" Then
                        GetTaskValuexml(ntask, FinishSymbolTextLine1, ObjMilestones)
                    End If
                    ' Both start and finish must pass the year check before any symbol is added.
                    If MDateChkxml(xmlStartDate(ntask)) And MDateChkxml(xmlFinishDate(ntask)) Then

                        errortext = ("non-summary")

                        byrefstartdate = DateAdd("d", duration / 2, xmlStartDate(ntask))
                        nhour = xmlstarthour(ntask)
                        nMinute = xmlstartminute(ntask)

                        milesdatestring = FormatTheDateString(ObjMilestones, byrefstartdate)

                        Dim paddedtaskname As String = "  " & xmlTaskName(ntask) & "  "

                        nhour = xmlFinishHour(ntask)
                        nMinute = xmlFinishMinute(ntask)
                        ' A finish date equal to the default date value is treated as absent, and
                        ' no symbol is added.
                        If xmlFinishDate(ntask) <> Nothing Then
                            milesdatestring = FormatTheDateString(ObjMilestones, xmlFinishDate(ntask))
                            .AddSymbol(currenttask, milesdatestring, 2, 1, 0, 0, 0, 1, nhour, nMinute, "", "", "")

                        End If
                        nhour = xmlBaselineFinishHour(ntask)
                        nMinute = xmlBaselineFinishMinute(ntask)
                        ' The baseline symbol is independent of the finish symbol, so either one
                        ' can appear alone.
                        If xmlBaselineFinishDate(ntask) <> Nothing Then
                            milesdatestring = FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(ntask))
                            .AddSymbol(currenttask, milesdatestring, 1, 1, 0, 0, 0, 1, nhour, nMinute, "", "", "")

                        End If

                    End If
                End If
                ' Toolbox text positions for shapes 1 and 2 are set on every call, matching the
                ' two shapes used above.
                .settoolboxsymbolproperty(1, "TextPosition", 10)
                .settoolboxsymbolproperty(2, "TextPosition", 13)
                errortext = ("finish")
            End With

        Catch ex As Exception
            Logerrormessage("E1 - task: " & taskno, "PutOutAheadBehindxml")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the start and finish text globals from the configured text-line fields, and the note
    ''' globals from the note settings.
    ''' </summary>
    Public Sub GetAllTextandNotesxml(ByVal ntask As Int32, ByVal ObjMilestones As Object)
        ' load up the global variables with the text and notes
        TempStartSymText1 = GetSymbolNoteorTextXML(StartSymbolTextLine1, ntask, ObjMilestones)
        TempStartSymtext2 = GetSymbolNoteorTextXML(StartSymbolTextLine2, ntask, ObjMilestones)
        TempStartSymtext3 = GetSymbolNoteorTextXML(StartSymbolTextLine3, ntask, ObjMilestones)
        TempFinishSymtext1 = GetSymbolNoteorTextXML(FinishSymbolTextLine1, ntask, ObjMilestones)
        TempFinishSymtext2 = GetSymbolNoteorTextXML(FinishSymbolTextLine2, ntask, ObjMilestones)
        TempFinishSymtext3 = GetSymbolNoteorTextXML(FinishSymbolTextLine3, ntask, ObjMilestones)
        ' The note field names are re-read from settings on each call, with "none" passed as the
        ' fallback value.
        StartSymbolNoteField = Getregistrysetting("StartSymbolNote", "none")
        FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "none")
        StartSymbolNoteString = GetSymbolNoteorTextXML(StartSymbolNoteField, ntask, ObjMilestones)
        FinishSymbolNoteString = GetSymbolNoteorTextXML(FinishSymbolNoteField, ntask, ObjMilestones)
    End Sub

End Module

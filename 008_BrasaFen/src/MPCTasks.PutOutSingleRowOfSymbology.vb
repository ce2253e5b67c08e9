Option Explicit On

Imports MSP = Microsoft.Office.Interop.MSProject

Partial Public Module MPCTasks

    ''' <summary>
    ''' Draws one MS Project task as one chart row (row currenttask), the Project twin of
    ''' PutOutSingleRowOfSymbologyXML: custom-symbology and baseline-plus-actual templates hand the
    ''' row to their own routines; a summary task gets a start/finish pair (summary bar symbols 1/2,
    ''' baseline 11/12), a milestone gets one finish symbol (7, or the status row's finish symbol)
    ''' and a baseline finish (8), and any other task gets a start/finish pair from the status row,
    ''' the critical row, the colour cycle or the default pair 3/4, with an optional baseline pair
    ''' 5/6. Each step has its own Try, so a failure is logged with an E-code and the rest of the
    ''' row is still attempted. The colour cycle advances once per call.
    ''' </summary>
    Public Sub PutOutSingleRowOfSymbology(ByRef tsk As MSP.Task, ByRef taskno As Integer, ByVal ObjProject As MSP.Project, ByVal ObjMilestones As Object)
        ' Hour and minute are read separately from each date and passed to AddSymbol next to the
        ' formatted date string, so each symbol keeps its time of day.
        Dim iHour As Integer
        Dim iMinute As Integer
        Dim sTagString As String
        ' Initialised here so the tag strings built below can still be made if the lookup at 521
        ' throws and is only logged.
        Dim sUniqueid As String = ""
        Dim iSymbol As Integer
        ' Counts the symbols this routine has added to the row. nBar + 2 is passed to AddSymbol
        ' and equals the index the next symbol will get. For example, after a start and finish
        ' pair nBar is 2, and the baseline start is passed 4, which is where the baseline finish
        ' then lands.
        Dim nBar As Integer
        Dim iStatusRow As Integer
        Dim iColorSymbol As Integer
        Dim bCritical As Boolean
        Dim bCriticalFlag As Boolean
        ' Read once per call. When true, it stops percent complete from being set in both the
        ' milestone branch and at SetPercent.
        Dim bStatusColoredBarChart As Boolean = IsStatusColoredBarChartProject()
        Dim sFun As String

        ' bCritical comes from TaskIsCritical and picks the symbols and colour rows. bCriticalFlag
        ' comes straight from tsk.Critical and only drives the connector and symbol-type
        ' properties. The two can differ.
        bCritical = TaskIsCritical(tsk)
        ' Recorded before any template check, so the row's critical state is noted even when
        ' another routine draws the row.
        NoteRowCritical(currenttask, bCritical)
        Try
            bCriticalFlag = CBool(tsk.Critical)
        Catch ex As Exception
            ' An unreadable Critical value counts as not critical, so no connector properties are
            ' changed.
            bCriticalFlag = False
        End Try
        Try
            ' The value from projectrefreshvariable goes into every tag string on this row.
            sUniqueid = GetTaskValue(tsk, projectrefreshvariable, ObjProject, ObjMilestones)
        Catch ex As Exception
            Logerrormessage("E1a", "PutOutSingleRowOfSymbology")
        End Try
        Try
            ' The symbol texts and notes of this task go into the shared fields that AddSymbol
            ' and PutOutNotesOnSchedule read below.
            TempStartSymText1 = GetSymbolNoteorText(StartSymbolTextLine1, tsk, ObjProject, ObjMilestones)
            TempStartSymtext2 = GetSymbolNoteorText(StartSymbolTextLine2, tsk, ObjProject, ObjMilestones)
            TempStartSymtext3 = GetSymbolNoteorText(StartSymbolTextLine3, tsk, ObjProject, ObjMilestones)
            TempFinishSymtext1 = GetSymbolNoteorText(FinishSymbolTextLine1, tsk, ObjProject, ObjMilestones)
            TempFinishSymtext2 = GetSymbolNoteorText(FinishSymbolTextLine2, tsk, ObjProject, ObjMilestones)
            TempFinishSymtext3 = GetSymbolNoteorText(FinishSymbolTextLine3, tsk, ObjProject, ObjMilestones)
            ' The note field names are read from the registry again on every call, with "none" as
            ' the default. They feed both the note strings here and the tag strings below.
            StartSymbolNoteField = Getregistrysetting("StartSymbolNote", "none")
            FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "none")
            StartSymbolNoteString = GetSymbolNoteorText(StartSymbolNoteField, tsk, ObjProject, ObjMilestones)
            FinishSymbolNoteString = GetSymbolNoteorText(FinishSymbolNoteField, tsk, ObjProject, ObjMilestones)
        Catch ex As Exception
            Logerrormessage("E1b", "PutOutSingleRowOfSymbology")
        End Try

        With ObjMilestones
            ' These two templates hand off only after the shared texts above are filled. Both jump
            ' to FinishTask, so the colour cycle still advances for their rows.
            If ptemplatename = "ganttbars-customsymbology" Then
                PutOutSingleRowOfCustomSymbology(tsk, taskno, ObjProject, ObjMilestones)
                GoTo FinishTask
            ElseIf ptemplatename = "baselineplusactualswithstatus" Then
                MPCMain.PutOutRowBlPlusActualWithStatus(tsk, taskno, ObjProject, ObjMilestones)
                GoTo FinishTask
            End If
            nBar = 0
            Try
                errortext = "start, taskno: " & taskno
                ' For example, with LowestOutlineLevel 2, a level-1 summary is skipped under
                ' costsummarywithgraph. An OutlineLevel that cannot be parsed counts as level 1.
                If majortypestring = "summary" And ptemplatename = "costsummarywithgraph" And CBool(tsk.Summary) Then
                    If SmartStringToInt(CStr(tsk.OutlineLevel), 1) < LowestOutlineLevel Then GoTo FinishTask
                End If
                ' The schedulevariance template draws no summary rows at all.
                If ptemplatename = "schedulevariance" And CBool(tsk.Summary) Then GoTo FinishTask
            Catch ex As Exception
                ' The code is followed by the last stage reached, so a failure on task 7 logs
                ' "E2start, taskno: 7".
                sFun = "E2" & errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbology")
            End Try
            Try
                ' If Summary cannot be read, the error is logged and the task is treated as not a
                ' summary, falling through to the milestone test.
                If CBool(tsk.Summary) Then GoTo Summary
            Catch ex As Exception
                sFun = "E2" & errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbology")
            End Try
            If CBool(tsk.Milestone) Then
                Try
                    errortext = "milestone"
                    ' A milestone is placed on its finish date only. No start symbol is drawn.
                    iHour = Hour(CDate(tsk.Finish))
                    iMinute = Minute(CDate(tsk.Finish))
                    milesdatestring = FormatTheDateString(ObjMilestones, CDate(tsk.Finish))
                    sTagString = GetSymbolTagString(sUniqueid, "finish", FinishSymbolTextLine1, FinishSymbolTextLine2,
                                                    FinishSymbolTextLine3, FinishSymbolNoteField)
                    iStatusRow = RagStatusToolboxRow(tsk, ObjProject, ObjMilestones)
                    If iStatusRow > 0 Then
                        ' When a status row applies, the milestone takes the finish symbol of that
                        ' row's pair. That is the start symbol index of the row plus one.
                        iColorSymbol = StartSymbolForColorRow(iStatusRow) + 1
                    Else
                        iColorSymbol = 7
                    End If
                    .AddSymbol(currenttask, milesdatestring, iColorSymbol, 0, 0, 0, 0, 0, iHour, iMinute,
                               TempFinishSymtext1, TempFinishSymtext2, TempFinishSymtext3, sTagString)
                    PutOutNotesOnSchedule(currenttask, "finish", FinishSymbolNoteString, 3, -3, ObjProject, ObjMilestones)
                    ' Critical milestones use horizontal connector 7, while bars use 8. Only
                    ' symbol 1 gets the type and connector change, but the vertical connector is
                    ' set on every symbol counted on the row.
                    If bCriticalFlag And icriticaltasksRed = 1 Then
                        .setsymbolproperty(currenttask, 1, "Symboltype", 15)
                        .setsymbolproperty(currenttask, 1, "HorizontalConnectorType", 7)
                        ' If the count cannot be read, it falls back to 1, so only the first
                        ' symbol is changed.
                        For iSymbol = 1 To SmartStringToInt(.getnumberofsymbolsinline(currenttask), 1)
                            .setsymbolproperty(currenttask, iSymbol, "VerticalConnectorType", 2, 1)
                        Next iSymbol
                    End If
                Catch ex As Exception
                    sFun = "E3" & errortext
                    Logerrormessage(sFun, "PutOutSingleRowOfSymbology")
                End Try
                Try
                    ' AndAlso means the baseline date is only checked when baselines are shown.
                    ' MDateChk keeps an unset baseline from producing a symbol.
                    If iShowBaseline = 1 AndAlso MDateChk(tsk.BaselineFinish, ObjMilestones) Then
                        iHour = Hour(CDate(tsk.BaselineFinish))
                        iMinute = Minute(CDate(tsk.BaselineFinish))
                        milesdatestring = FormatTheDateString(ObjMilestones, CDate(tsk.BaselineFinish))
                        sTagString = GetSymbolTagString(sUniqueid, "baselinefinish", "none", "none", "none", "none")
                        .AddSymbol(currenttask, milesdatestring, 8, 0, 0, 0, 0, 0, iHour, iMinute,
                                   TempStartSymText1, TempStartSymtext2, TempStartSymtext3, sTagString)
                    End If
                    ' The percent is set here because the milestone branch jumps straight to
                    ' FinishTask and never reaches SetPercent.
                    If bStatusColoredBarChart = False Then
                        MilesSetPercentComplete(Smartobjecttostringtodouble2(tsk.PercentComplete), ObjProject, ObjMilestones)
                    End If
                Catch ex As Exception
                    sFun = "E4" & errortext
                    Logerrormessage(sFun, "PutOutSingleRowOfSymbology")
                End Try
                GoTo FinishTask
            Else
                ' Only tasks that are neither summary nor milestone reach NotSummary.
                GoTo NotSummary
            End If
Summary:
            nBar = 0
            ' With summary bars off, a summary row gets no symbols, but it still goes on to
            ' SetPercent.
            If iAddProjectSummaryBars = 1 Then
                Try
                    .SetSummaryBarDisplay(0)
                    ' This marks the finish as the second symbol on the row, which matches the
                    ' start and finish added next.
                    plannedfinishsymbolindex(currenttask) = 2
                    iHour = Hour(CDate(tsk.Start))
                    iMinute = Minute(CDate(tsk.Start))
                    sTagString = GetSymbolTagString(sUniqueid, "start", StartSymbolTextLine1, StartSymbolTextLine2,
                                                    StartSymbolTextLine3, StartSymbolNoteField)
                    milesdatestring = FormatTheDateString(ObjMilestones, CDate(tsk.Start))
                    ' Critical summary rows take the start/finish pair of the critical colour row.
                    Dim iCriticalIndex As Integer = StartSymbolForColorRow(mCriticalColorRow)
                    ' Non-critical summaries use symbols 1 and 2 on colour row 1. Critical ones
                    ' use the start symbol of mCriticalColorRow and the symbol after it.
                    If bCritical Then
                        .AddSymbol(currenttask, milesdatestring, iCriticalIndex, mCriticalColorRow, 2, 2, 0, 1, iHour, iMinute,
                                   TempStartSymText1, TempStartSymtext2, TempStartSymtext3, sTagString)
                    Else
                        .AddSymbol(currenttask, milesdatestring, 1, 1, 2, 2, 0, 1, iHour, iMinute,
                                   TempStartSymText1, TempStartSymtext2, TempStartSymtext3, sTagString)
                    End If
                    iHour = Hour(CDate(tsk.Finish))
                    iMinute = Minute(CDate(tsk.Finish))
                    milesdatestring = FormatTheDateString(ObjMilestones, CDate(tsk.Finish))
                    sTagString = GetSymbolTagString(sUniqueid, "Finish", FinishSymbolTextLine1, FinishSymbolTextLine2,
                                                    FinishSymbolTextLine3, FinishSymbolNoteField)
                    .AddSymbol(currenttask, milesdatestring, If(bCritical, iCriticalIndex + 1, 2), 2, 0, 1, 0, 1, iHour, iMinute,
                               TempFinishSymtext1, TempFinishSymtext2, TempFinishSymtext3, sTagString)
                    ' Set to 2 after the pair, so the baseline start below is passed 4.
                    nBar = 2
                    ' The properties are set by index 1 and 2. This relies on the start and finish
                    ' being the first two symbols on the row.
                    If bCriticalFlag Then
                        .setsymbolproperty(currenttask, 1, "VerticalConnectorType", 2, 1)
                        .setsymbolproperty(currenttask, 2, "VerticalConnectorType", 2, 1)
                        If icriticaltasksRed = 1 Then
                            .setsymbolproperty(currenttask, 1, "Symboltype", 15)
                            .setsymbolproperty(currenttask, 2, "Symboltype", 15)
                            .setsymbolproperty(currenttask, 1, "HorizontalConnectorType", 8)
                            .setsymbolproperty(currenttask, 2, "HorizontalConnectorType", 8)
                        End If
                    End If
                    PutOutNotesOnSchedule(currenttask, "start", StartSymbolNoteString, -3, 3, ObjProject, ObjMilestones)
                    PutOutNotesOnSchedule(currenttask, "finish", FinishSymbolNoteString, 3, -3, ObjProject, ObjMilestones)
                Catch ex As Exception
                    sFun = "E5" & errortext
                    Logerrormessage(sFun, "PutOutSingleRowOfSymbology")
                End Try
                If iShowBaseline = 1 Then
                    Try
                        ' Only the baseline start date is checked. When it is valid, both baseline
                        ' symbols 11 and 12 are added.
                        If MDateChk(tsk.BaselineStart, ObjMilestones) Then
                            iHour = Hour(CDate(tsk.BaselineStart))
                            iMinute = Minute(CDate(tsk.BaselineStart))
                            sTagString = GetSymbolTagString(sUniqueid, "baselinestart", "none", "none", "none", "none")
                            .AddSymbol(currenttask, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineStart)), 11, 6, nBar + 2,
                                       0, 0, 0, iHour, iMinute, "", "", "", sTagString)
                            nBar = nBar + 1
                            iHour = Hour(CDate(tsk.BaselineFinish))
                            iMinute = Minute(CDate(tsk.BaselineFinish))
                            sTagString = GetSymbolTagString(sUniqueid, "baselinefinish", "none", "none", "none", "none")
                            .AddSymbol(currenttask, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineFinish)), 12, 0, 0, 0, 0,
                                       0, iHour, iMinute, "", "", "", sTagString)
                            nBar = nBar + 1
                        End If
                    Catch ex As Exception
                        sFun = "E6" & errortext
                        Logerrormessage(sFun, "PutOutSingleRowOfSymbology")
                    End Try
                End If
            End If
            ' Summary rows skip the non-summary drawing, critical and baseline blocks and go
            ' straight to SetPercent.
            GoTo SetPercent
NotSummary:
            Try
                ' A task without a valid start or finish draws nothing.
                If Not MDateChk(tsk.Start, ObjMilestones) Then GoTo FinishTask
                If Not MDateChk(tsk.Finish, ObjMilestones) Then GoTo FinishTask
                ' This is set before any symbol is added, so it holds even if a later AddSymbol
                ' throws.
                plannedfinishsymbolindex(currenttask) = 2
                errortext = "non-summary"
                iHour = Hour(CDate(tsk.Start))
                iMinute = Minute(CDate(tsk.Start))
                milesdatestring = FormatTheDateString(ObjMilestones, CDate(tsk.Start))
                sTagString = GetSymbolTagString(sUniqueid, "start", StartSymbolTextLine1, StartSymbolTextLine2,
                                                StartSymbolTextLine3, StartSymbolNoteField)
                ' Worked out before the precedence test, even when a status row or the colour
                ' cycle wins.
                Dim iCriticalTaskIndex As Integer = StartSymbolForColorRow(mCriticalTaskColorRow)
                iStatusRow = RagStatusToolboxRow(tsk, ObjProject, ObjMilestones)
                ' Start symbol precedence: status row, then critical, then the colour cycle, then
                ' the default pair 3/4. The finish symbol is the second of the same pair.
                Dim iStartSymbol As Integer
                Dim iColor As Integer
                ' iColor is the colour row passed with the start symbol. In the cycle case,
                ' iStartTBSymbol and iCurrentColor hold what NextColorRow produced at the end of
                ' the previous call.
                If iStatusRow > 0 Then
                    iStartSymbol = StartSymbolForColorRow(iStatusRow) : iColor = iStatusRow
                ElseIf bCritical Then
                    iStartSymbol = iCriticalTaskIndex : iColor = mCriticalTaskColorRow
                ElseIf bCycleColors Then
                    iStartSymbol = iStartTBSymbol : iColor = iCurrentColor
                Else
                    iStartSymbol = 3 : iColor = 2
                End If
                ' nBar is 0 here, so the start symbol is passed 2, the index its finish symbol
                ' will get.
                .AddSymbol(currenttask, milesdatestring, iStartSymbol, iColor, nBar + 2, 0, 0, 1, iHour, iMinute,
                           TempStartSymText1, TempStartSymtext2, TempStartSymtext3, sTagString)
                nBar = nBar + 1
                iHour = Hour(CDate(tsk.Finish))
                iMinute = Minute(CDate(tsk.Finish))
                milesdatestring = FormatTheDateString(ObjMilestones, CDate(tsk.Finish))
                sTagString = GetSymbolTagString(sUniqueid, "finish", FinishSymbolTextLine1, FinishSymbolTextLine2,
                                                FinishSymbolTextLine3, FinishSymbolNoteField)
                ' This condition matches the ElseIf order above. The cycle's own finish symbol is
                ' used only when the cycle chose the start symbol. Otherwise the finish is the
                ' start index plus one, for example 4 after the default start symbol 3.
                Dim iFinishSymbol As Integer = If(bCycleColors AndAlso iStatusRow = 0 AndAlso Not bCritical, iFinishTBSymbol, iStartSymbol + 1)
                .AddSymbol(currenttask, milesdatestring, iFinishSymbol, 5, 0, 1, 0, 1, iHour, iMinute,
                           TempFinishSymtext1, TempFinishSymtext2, TempFinishSymtext3, sTagString)
                nBar = nBar + 1
                PutOutNotesOnSchedule(currenttask, "start", StartSymbolNoteString, -3, 3, ObjProject, ObjMilestones)
                PutOutNotesOnSchedule(currenttask, "finish", FinishSymbolNoteString, 3, -3, ObjProject, ObjMilestones)
            Catch ex As Exception
                sFun = "E9" & errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbology")
            End Try
            Try
                ' This runs even if the drawing block above failed partway. It is addressed by
                ' index, so symbols 1 and 2 are the actual pair only when the row was empty on
                ' entry.
                If bCriticalFlag Then
                    .setsymbolproperty(currenttask, 1, "VerticalConnectorType", 2, 1)
                    .setsymbolproperty(currenttask, 2, "VerticalConnectorType", 2, 1)
                    If icriticaltasksRed = 1 Then
                        .setsymbolproperty(currenttask, 1, "Symboltype", 15)
                        .setsymbolproperty(currenttask, 2, "Symboltype", 15)
                        .setsymbolproperty(currenttask, 1, "HorizontalConnectorType", 8)
                        .setsymbolproperty(currenttask, 2, "HorizontalConnectorType", 8)
                    End If
                End If
            Catch ex As Exception
                sFun = "E10" & errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbology")
            End Try
            Try
                ' The baseline pair goes after the actual pair. With both actual symbols added,
                ' nBar is 2 and the baseline start is passed 4.
                If iShowBaseline = 1 AndAlso MDateChk(tsk.BaselineStart, ObjMilestones) Then
                    iHour = Hour(CDate(tsk.BaselineStart))
                    iMinute = Minute(CDate(tsk.BaselineStart))
                    sTagString = GetSymbolTagString(sUniqueid, "baselinestart", "none", "none", "none", "none")
                    .AddSymbol(currenttask, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineStart)), 5, 3, nBar + 2,
                               0, 0, 0, iHour, iMinute, "", "", "", sTagString)
                    nBar = nBar + 1
                    iHour = Hour(CDate(tsk.BaselineFinish))
                    iMinute = Minute(CDate(tsk.BaselineFinish))
                    sTagString = GetSymbolTagString(sUniqueid, "baselinefinish", "none", "none", "none", "none")
                    .AddSymbol(currenttask, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineFinish)), 6, 0, 0, 0, 0,
                               0, iHour, iMinute, "", "", "", sTagString)
                    nBar = nBar + 1
                End If
            Catch ex As Exception
                sFun = "E11" & errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbology")
            End Try
' Both summary and non-summary rows reach this point. Milestones have already set their percent.
SetPercent:
            Try
                ' This overwrites the last date string with the task start before percent complete
                ' is set.
                milesdatestring = FormatTheDateString(ObjMilestones, CDate(tsk.Start))
                If bStatusColoredBarChart = False Then
                    MilesSetPercentComplete(Smartobjecttostringtodouble2(tsk.PercentComplete), ObjProject, ObjMilestones)
                End If
            Catch ex As Exception
                sFun = "E13" & errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbology")
            End Try
FinishTask:
            ' Early exits jump here, so the colour row moves on once for each task handed to this
            ' routine, even when nothing was drawn.
            iCurrentColor = NextColorRow(iCurrentColor, iStartTBSymbol, iFinishTBSymbol, iBar)
            ' Marks completion, so later error logs do not show a stage from this task.
            errortext = "finish"
        End With
    End Sub

End Module

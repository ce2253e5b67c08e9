' Places the chart symbols for one source task row on the current line of ObjMilestones. It first
' records whether the row is critical, fetches the row's unique-id string and loads its text and
' notes. It then picks a branch: two template names hand the row to their own routines, milestones
' get one finish symbol, summary rows get a start and finish pair, and other rows get start and
' finish symbols. Optional baseline symbols and percent complete follow. Each step has its own Try
' that logs a short code and continues, and every path ends at FinishTask, which moves the shared
' MPCTasks color cycle forward.
Imports System
Partial Public Module MPCXml
    ''' <summary>
    ''' ntask indexes the xml* row accessors, while taskno is used only in the progress text and
    ''' passed to the delegated routines. ObjMilestones is typed Object, so every member called
    ''' inside the With block is resolved at run time.
    ''' </summary>
    Public Sub PutOutSingleRowOfSymbologyXML(ByRef ntask As Integer, ByRef taskno As Integer, ByVal ObjMilestones As Object)
        Dim iHour As Integer
        Dim iMinute As Integer
        Dim bStatusColoredBarChart As Boolean
        ' Read once here; it decides in three places below whether percent complete is written.
        bStatusColoredBarChart = MPCTasks.IsStatusColoredBarChartProject()
        ' Runs before any branch, so rows handed to the custom-symbology and baseline-with-status
        ' routines also have their criticality noted for the current line.
        MPCTasks.NoteXmlChartRowCritical(MPCWizMain.currenttask, XMLSourceRowIsCritical(ntask))
        Dim sTagString As String
        ' Cleared first so that, if the lookup below throws, the tag strings built later do not
        ' carry the previous row's id.
        UniqueidstringXML = ""
        Dim iSymbol As Integer
        Dim iCriticalIndex As Integer
        Dim CriticalColorRow As Integer
        Dim iBar As Integer
        Dim iStatusBar As Integer
        Dim iStartTBSymbol As Integer
        Dim ex As Exception
        Dim sFun As String
        Try
            UniqueidstringXML = GetTaskValuexml(ntask, MPCMain.projectrefreshvariable, ObjMilestones)
        Catch ex
            sFun = "E1a"
            Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
        End Try
        Dim AllText As String
        ' Loaded before the template dispatch, so the delegated routines see this row's text and
        ' notes as well.
        GetAllTextandNotesxml(ntask, ObjMilestones)
        With ObjMilestones
            ' These two templates bypass all of the logic below. They still reach FinishTask, so
            ' the color cycle moves forward for their rows too.
            If MPCWizMain.ptemplatename = "ganttbars-customsymbology" Then
                PutOutSingleRowOfCustomSymbologyXML(ntask, taskno, ObjMilestones)
                GoTo FinishTask
            ElseIf MPCWizMain.ptemplatename = "baselineplusactualswithstatus" Then
                PutOutRowBlPlusActualWithStatusXML(ntask, taskno, ObjMilestones)
                GoTo FinishTask
            End If
            ' iBar counts the symbols placed on this line. The start symbol is placed with iBar +
            ' 2, so it must begin at zero for each row.
            iBar = 0
            Try
                ' errortext is added to the later log codes, which shows how far the row got
                ' before a failure.
                MPCMain.errortext = "start, taskno: " & taskno
                ' VB's And does not short-circuit, so xmlISsummary is evaluated even when the
                ' template test fails. For example, with LowestOutlineLevel 2, a level-1 summary
                ' is skipped and level-2 and level-3 summaries are drawn.
                If MPCWizMain.majortypestring = "summary" And MPCWizMain.ptemplatename = "costsummarywithgraph" And xmlISsummary(ntask) = True Then
                    If xmlOutlineLevel(ntask) < MPCMain.LowestOutlineLevel Then
                        GoTo skip
                    End If
                End If
                ' In the schedulevariance template, summary rows get no symbols. The skip label
                ' falls into FinishTask, so the color still advances.
                If MPCWizMain.ptemplatename = "schedulevariance" And xmlISsummary(ntask) = True Then
                    GoTo skip
                End If
            Catch ex
                sFun = "E2" & MPCMain.errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
            End Try
            Try
                ' If this test throws, the error is logged and the row is treated as a milestone
                ' or an ordinary task.
                If xmlISsummary(ntask) = True Then GoTo Summary
            Catch ex
                sFun = "E2" & MPCMain.errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
            End Try
            ' The summary test comes first, so a row that is both a summary and a milestone is
            ' drawn as a summary.
            If xmlISMilestone(ntask) = True Then
                Try
                    MPCMain.errortext = "milestone"
                    iHour = xmlstarthour(ntask)
                    iMinute = xmlstartminute(ntask)
                    milesdatestring = FormatTheDateString((ObjMilestones), (xmlFinishDate(ntask)))
                    sTagString = GetSymbolTagString(UniqueidstringXML, "finish",
                                                    MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2,
                                                    MPCWizMain.FinishSymbolTextLine3,
                                                    MPCWizMain.FinishSymbolNoteField)
                    ' A status bar row picks the symbol after that color row's start symbol,
                    ' because the ordinary-task path uses the start symbol for starts and the next
                    ' one for finishes. For example, if StartSymbolForColorRow returns 5, the
                    ' milestone uses 6. With no status row, symbol 7 is used.
                    iStatusBar = XmlStatusBarRow(ntask, ObjMilestones)
                    If iStatusBar > 0 Then
                        iStartTBSymbol = MPCTasks.StartSymbolForColorRow(iStatusBar) + 1
                    Else
                        iStartTBSymbol = 7
                    End If
                    ' A milestone gets a single symbol at its finish date and time.
                    Call .AddSymbol(MPCWizMain.currenttask, milesdatestring, iStartTBSymbol, 0,
                    0,
                    0, 0, 0,
                    iHour, iMinute, MPCWizMain.TempFinishSymtext1, MPCWizMain.TempFinishSymtext2,
                    MPCWizMain.TempFinishSymtext3, sTagString)
                    PutOutNotesOnSchedule(MPCWizMain.currenttask, "finish", MPCWizMain.FinishSymbolNoteString, 3, -3,
                    Nothing,
                    ObjMilestones)
                    ' Symbol 1 is the milestone just added. The vertical connector loop covers
                    ' every symbol the line reports, which here includes any symbols already on
                    ' it.
                    If xmlISCritical(ntask) = True Then
                        If MPCWizMain.icriticaltasksRed = 1 Then
                            milesdatestring = FormatTheDateString((ObjMilestones), (xmlFinishDate(ntask)))
                            Call .setsymbolproperty(MPCWizMain.currenttask, 1, "Symboltype", 15)
                            Call .setsymbolproperty(MPCWizMain.currenttask, 1,
                            "HorizontalConnectorType",
                            7)
                            For iSymbol = 1 To SmartStringToInt(.getnumberofsymbolsinline(MPCWizMain.currenttask),
                            1)
                                Call .setsymbolproperty(MPCWizMain.currenttask, iSymbol,
                                "VerticalConnectorType", 2,
                                1)
                            Next iSymbol
                        End If
                    End If
                Catch ex
                    sFun = "E3" & MPCMain.errortext
                    Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
                End Try
                Try
                    ' The baseline symbol is added only when the baseline finish date passes
                    ' MDateChkxml. Otherwise the milestone is left without a baseline marker.
                    If MPCWizMain.iShowBaseline = 1 Then
                        If MDateChkxml((xmlBaselineFinishDate(ntask))) = True Then
                            iHour = xmlBaselineFinishHour(ntask)
                            iMinute = xmlBaselineFinishMinute(ntask)
                            milesdatestring = FormatTheDateString((ObjMilestones), (xmlBaselineFinishDate(ntask)))
                            sTagString = GetSymbolTagString(UniqueidstringXML, "baselinefinish", "none", "none", "none",
                        "none")
                            Call .AddSymbol(MPCWizMain.currenttask, milesdatestring, 8, 0, 0, 0, 0, 0,
                            iHour, iMinute, MPCWizMain.TempStartSymText1,
                            MPCWizMain.TempStartSymtext2,
                            MPCWizMain.TempStartSymtext3, sTagString)
                        End If
                    End If
                    ' Status-colored bar charts do not get a percent-complete value on any path.
                    If bStatusColoredBarChart = False Then
                        Call MilesSetPercentComplete((xmlPercentComplete(ntask)), Nothing, (ObjMilestones))
                    End If
                Catch ex
                    sFun = "E4" & MPCMain.errortext
                    Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
                End Try
                ' Milestones jump past SetPercent because percent complete was already handled
                ' just above.
                GoTo FinishTask
            Else
                ' Only non-summary, non-milestone rows jump to NotSummary. A summary that reaches
                ' this point falls straight into the Summary label.
                If xmlISsummary(ntask) = False Then GoTo NotSummary
            End If
Summary:
            iBar = 0
            ' When project summary bars are off, a summary row gets no symbols and goes on to
            ' SetPercent.
            If MPCWizMain.iAddProjectSummaryBars = 1 Then
                Try
                    Call .SetSummaryBarDisplay(0)
                    ' Records that the finish is the second symbol on this line, which matches the
                    ' start-then-finish order below.
                    plannedfinishsymbolindex((MPCWizMain.currenttask)) = 2
                    iHour = xmlstarthour(ntask)
                    iMinute = xmlstartminute(ntask)
                    sTagString = GetSymbolTagString(UniqueidstringXML, "start",
                                                    MPCWizMain.StartSymbolTextLine1, MPCWizMain.StartSymbolTextLine2,
                                                    MPCWizMain.StartSymbolTextLine3,
                                                    MPCWizMain.StartSymbolNoteField)
                    milesdatestring = FormatTheDateString((ObjMilestones), (xmlStartDate(ntask)))
                    Dim bCriticalTask As Boolean
                    bCriticalTask = XMLSourceRowIsCritical(ntask)
                    CriticalColorRow = XMLCriticalColorRow()
                    ' Each color row owns two consecutive symbol indices: an odd one for the start
                    ' and the next even one for the finish. For example, color row 3 gives
                    ' (3-1)*2+1 = 5 for the start and 6 for the finish.
                    iCriticalIndex = (CriticalColorRow - 1) * 2 + 1
                    If bCriticalTask = True Then
                        Call .AddSymbol(MPCWizMain.currenttask, milesdatestring, iCriticalIndex,
                        CriticalColorRow, 2, 2, 0, 1,
                        iHour, iMinute, MPCWizMain.TempStartSymText1,
                        MPCWizMain.TempStartSymtext2,
                        MPCWizMain.TempStartSymtext3, sTagString)
                    Else
                        Call .AddSymbol(MPCWizMain.currenttask, milesdatestring, 1, 1, 2, 2, 0, 1,
                        iHour, iMinute, MPCWizMain.TempStartSymText1,
                        MPCWizMain.TempStartSymtext2,
                        MPCWizMain.TempStartSymtext3, sTagString)
                    End If
                    iHour = xmlFinishHour(ntask)
                    iMinute = xmlFinishMinute(ntask)
                    milesdatestring = FormatTheDateString((ObjMilestones), (xmlFinishDate(ntask)))
                    sTagString = GetSymbolTagString(UniqueidstringXML, "Finish",
                                                    MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2,
                                                    MPCWizMain.FinishSymbolTextLine3,
                                                    MPCWizMain.FinishSymbolNoteField)
                    If bCriticalTask = True Then
                        Call .AddSymbol(MPCWizMain.currenttask, milesdatestring, iCriticalIndex + 1, 2, 0, 1, 0,
                        1,
                        iHour, iMinute, MPCWizMain.TempFinishSymtext1,
                        MPCWizMain.TempFinishSymtext2,
                        MPCWizMain.TempFinishSymtext3, sTagString)
                    Else
                        Call .AddSymbol(MPCWizMain.currenttask, milesdatestring, 2, 2, 0, 1, 0, 1,
                        iHour, iMinute, MPCWizMain.TempFinishSymtext1,
                        MPCWizMain.TempFinishSymtext2,
                        MPCWizMain.TempFinishSymtext3, sTagString)
                    End If
                    ' Both symbols are now on the line. Any baseline start is placed after them,
                    ' at iBar + 2 = 4.
                    iBar = 2
                    ' These properties are set by position 1 and 2, so they depend on the start
                    ' and finish being the first two symbols on the line. Summaries use horizontal
                    ' connector 8 here, while milestones use 7.
                    If xmlISCritical(ntask) = True Then
                        Call .setsymbolproperty(MPCWizMain.currenttask, 1, "VerticalConnectorType", 2,
                        1)
                        Call .setsymbolproperty(MPCWizMain.currenttask, 2, "VerticalConnectorType", 2,
                        1)
                        If MPCWizMain.icriticaltasksRed = 1 Then
                            Call .setsymbolproperty(MPCWizMain.currenttask, 1, "Symboltype", 15)
                            Call .setsymbolproperty(MPCWizMain.currenttask, 2, "Symboltype", 15)
                            Call .setsymbolproperty(MPCWizMain.currenttask, 1,
                            "HorizontalConnectorType",
                            8)
                            Call .setsymbolproperty(MPCWizMain.currenttask, 2,
                            "HorizontalConnectorType",
                            8)
                        End If
                    End If
                    ' The start and finish notes use mirrored offsets: -3, 3 for the start and 3,
                    ' -3 for the finish.
                    PutOutNotesOnSchedule(MPCWizMain.currenttask, "start", MPCWizMain.StartSymbolNoteString, -3, 3,
                    Nothing,
                    ObjMilestones)
                    PutOutNotesOnSchedule(MPCWizMain.currenttask, "finish", MPCWizMain.FinishSymbolNoteString, 3, -3,
                    Nothing,
                    ObjMilestones)
                Catch ex
                    sFun = "E5" & MPCMain.errortext
                    Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
                End Try
                ' Summary baselines use symbols 11 and 12 with color 6. The ordinary-task path
                ' uses 5 and 6 with color 3.
                If MPCWizMain.iShowBaseline = 1 Then
                    Try
                        If MDateChkxml((xmlBaselineStartDate(ntask))) = True Then
                            If MDateChkxml((xmlBaselineStartDate(ntask))) = True Then
                                iHour = xmlBaselineStartHour(ntask)
                                iMinute = xmlBaselineStartMinute(ntask)
                                sTagString = GetSymbolTagString(UniqueidstringXML, "baselinestart", "none", "none",
                                    "none",
                                    "none")
                                Call .AddSymbol(MPCWizMain.currenttask,
                                (FormatTheDateString((ObjMilestones), (xmlBaselineStartDate(ntask)))), 11, 6,
                                iBar + 2,
                                0, 0, 0,
                                iHour, iMinute, (""), (""), (""), sTagString)
                                iBar = iBar + 1
                                If iHour > 0 Then
                                    iHour =
                                    Hour((xmlBaselineFinishDate(ntask))) - 1
                                End If
                                iHour = xmlBaselineFinishHour(ntask)
                                iMinute = xmlBaselineFinishMinute(ntask)
                                sTagString = GetSymbolTagString(UniqueidstringXML, "baselinefinish", "none", "none",
                                "none",
                                "none")
                                Call .AddSymbol(MPCWizMain.currenttask,
                                (FormatTheDateString((ObjMilestones), (xmlBaselineFinishDate(ntask)))), 12, 0, 0, 0, 0,
                                0,
                                iHour, iMinute, (""), (""), (""), sTagString)
                                iBar = iBar + 1
                            End If
                        End If
                    Catch ex
                        sFun = "E6" & MPCMain.errortext
                        Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
                    End Try
                    Try
                        ' iBar is reset to the count the line itself reports. This keeps it
                        ' correct even if a baseline add above failed partway.
                        iBar = SmartStringToInt(.getnumberofsymbolsinline(MPCWizMain.currenttask), 1)
                    Catch ex
                        sFun = "E7" & MPCMain.errortext
                        Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
                    End Try
                End If
                ' Summary rows that had bars drawn also get percent complete here, before falling
                ' through to SetPercent.
                Try
                    If bStatusColoredBarChart = False Then
                        Call MilesSetPercentComplete((xmlPercentComplete(ntask)), Nothing, (ObjMilestones))
                    End If
                Catch ex
                    sFun = "E8" & MPCMain.errortext
                    Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
                End Try
            End If
            ' Jumps over the ordinary-task body, so summary rows go from here straight to
            ' SetPercent.
            GoTo SetPercent
NotSummary:
            Try
                ' A row with an invalid start or finish date gets no symbols, no critical styling,
                ' no baseline and no percent complete. It only moves the color cycle forward.
                If MDateChkxml((xmlStartDate(ntask))) = False Then GoTo FinishTask
                If MDateChkxml((xmlFinishDate(ntask))) = False Then GoTo FinishTask
                ' The finish is added second below, so it is recorded as symbol 2, as on the
                ' summary path.
                plannedfinishsymbolindex((MPCWizMain.currenttask)) = 2
                MPCMain.errortext = "non-summary"
                iHour = xmlstarthour(ntask)
                iMinute = xmlstartminute(ntask)
                milesdatestring = FormatTheDateString((ObjMilestones), (xmlStartDate(ntask)))
                sTagString = GetSymbolTagString(UniqueidstringXML, "start",
                                                MPCWizMain.StartSymbolTextLine1,
                                                MPCWizMain.StartSymbolTextLine2,
                                                MPCWizMain.StartSymbolTextLine3,
                                                MPCWizMain.StartSymbolNoteField)
                Dim bCriticalXMLTask As Boolean
                Dim CriticalXMLColorRow As Integer
                Dim iXmlCriticalIndex As Integer
                bCriticalXMLTask = XMLSourceRowIsCritical(ntask)
                ' Ordinary tasks take their critical color row from XMLCriticalTaskColorRow.
                ' Summaries use XMLCriticalColorRow, and both map a row to symbols with the same
                ' odd/even formula.
                CriticalXMLColorRow = XMLCriticalTaskColorRow()
                iXmlCriticalIndex = (CriticalXMLColorRow - 1) * 2 + 1
                Dim iStatusBarRow As Integer
                Dim iColorRow As Integer
                iStatusBarRow = XmlStatusBarRow(ntask, ObjMilestones)
                If iStatusBarRow > 0 Then
                    iColorRow = MPCTasks.StartSymbolForColorRow(iStatusBarRow)
                Else
                    iColorRow = 0
                End If
                ' Order of precedence for the symbols: a status bar row first, then criticality,
                ' then color cycling, then the default pair 3/4. A critical task that also has a
                ' status row is drawn with the status colors.
                If iStatusBarRow > 0 Then
                    ' iBar is still zero here, so the start symbol is placed with 2.
                    Call .AddSymbol(MPCWizMain.currenttask, milesdatestring, iColorRow,
                    iStatusBarRow, iBar + 2, 0, 0, 1,
                    iHour, iMinute, MPCWizMain.TempStartSymText1,
                    MPCWizMain.TempStartSymtext2, MPCWizMain.TempStartSymtext3, sTagString)
                ElseIf bCriticalXMLTask = True Then
                    Call .AddSymbol(MPCWizMain.currenttask, milesdatestring, iXmlCriticalIndex,
                    CriticalXMLColorRow, iBar + 2, 0, 0, 1,
                    iHour, iMinute, MPCWizMain.TempStartSymText1,
                    MPCWizMain.TempStartSymtext2, MPCWizMain.TempStartSymtext3, sTagString)
                ElseIf MPCTasks.bCycleColors = True Then
                    Call .AddSymbol(MPCWizMain.currenttask, milesdatestring,
                    MPCTasks.iStartTBSymbol,
                    MPCTasks.iCurrentColor, iBar + 2, 0, 0, 1,
                    iHour, iMinute, MPCWizMain.TempStartSymText1,
                    MPCWizMain.TempStartSymtext2, MPCWizMain.TempStartSymtext3, sTagString)
                Else
                    Call .AddSymbol(MPCWizMain.currenttask, milesdatestring, 3, 2, iBar + 2, 0,
                    0, 1,
                    iHour, iMinute, MPCWizMain.TempStartSymText1,
                    MPCWizMain.TempStartSymtext2,
                    MPCWizMain.TempStartSymtext3, sTagString)
                End If
                ' Increases once per symbol added. After the finish, iBar is 2, and the baseline
                ' start is placed with 4.
                iBar = iBar + 1
                iHour = xmlFinishHour(ntask)
                iMinute = xmlFinishMinute(ntask)
                milesdatestring = FormatTheDateString((ObjMilestones), (xmlFinishDate(ntask)))
                sTagString = GetSymbolTagString(UniqueidstringXML, "finish",
                                                MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2,
                                                MPCWizMain.FinishSymbolTextLine3,
                                                MPCWizMain.FinishSymbolNoteField)
                ' Each finish branch passes 5 as the second argument. Only the symbol index
                ' differs, matching the start branch taken above.
                If iStatusBarRow > 0 Then
                    Call .AddSymbol(MPCWizMain.currenttask, milesdatestring, iColorRow + 1, 5,
                    0, 1,
                    0, 1,
                    iHour, iMinute, MPCWizMain.TempFinishSymtext1,
                    MPCWizMain.TempFinishSymtext2,
                    MPCWizMain.TempFinishSymtext3, sTagString)
                ElseIf bCriticalXMLTask = True Then
                    Call .AddSymbol(MPCWizMain.currenttask, milesdatestring, iXmlCriticalIndex + 1,
                    5, 0, 1,
                    0, 1,
                    iHour, iMinute, MPCWizMain.TempFinishSymtext1,
                    MPCWizMain.TempFinishSymtext2,
                    MPCWizMain.TempFinishSymtext3, sTagString)
                ElseIf MPCTasks.bCycleColors = True Then
                    ' Color cycling uses the shared MPCTasks start and finish symbols. FinishTask
                    ' moves iCurrentColor forward afterward for the next row.
                    Call .AddSymbol(MPCWizMain.currenttask, milesdatestring,
                    MPCTasks.iFinishTBSymbol, 5, 0, 1,
                    0, 1,
                    iHour, iMinute, MPCWizMain.TempFinishSymtext1,
                    MPCWizMain.TempFinishSymtext2,
                    MPCWizMain.TempFinishSymtext3, sTagString)
                Else
                    Call .AddSymbol(MPCWizMain.currenttask, milesdatestring, (4), 5, 0, 1, 0,
                    1,
                    iHour, iMinute, MPCWizMain.TempFinishSymtext1,
                    MPCWizMain.TempFinishSymtext2,
                    MPCWizMain.TempFinishSymtext3, sTagString)
                End If
                iBar = iBar + 1
                PutOutNotesOnSchedule(MPCWizMain.currenttask, "start", MPCWizMain.StartSymbolNoteString, -3,
                3,
                Nothing,
                ObjMilestones)
                PutOutNotesOnSchedule(MPCWizMain.currenttask, "finish", MPCWizMain.FinishSymbolNoteString, 3,
                -3,
                Nothing, ObjMilestones)
            Catch ex
                sFun = "E9" & MPCMain.errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
            End Try
            Try
                ' This runs even if the block above failed partway. In that case positions 1 and 2
                ' may not hold this row's start and finish.
                If xmlISCritical(ntask) = True Then
                    Call .setsymbolproperty(MPCWizMain.currenttask, 1, "VerticalConnectorType", 2,
                    1)
                    Call .setsymbolproperty(MPCWizMain.currenttask, 2, "VerticalConnectorType", 2,
                    1)
                    If MPCWizMain.icriticaltasksRed = 1 Then
                        Call .setsymbolproperty(MPCWizMain.currenttask, 1, "Symboltype", 15)
                        Call .setsymbolproperty(MPCWizMain.currenttask, 2, "Symboltype", 15)
                        Call .setsymbolproperty(MPCWizMain.currenttask, 1,
                        "HorizontalConnectorType",
                        8)
                        Call .setsymbolproperty(MPCWizMain.currenttask, 2,
                        "HorizontalConnectorType",
                        8)
                    End If
                End If
            Catch ex
                sFun = "E10" & MPCMain.errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
            End Try
            Try
                ' The baseline is added only when its start date is valid. The baseline finish
                ' date is not checked separately before it is formatted.
                If MPCWizMain.iShowBaseline = 1 Then
                    If MDateChkxml((xmlBaselineStartDate(ntask))) = True Then
                        iHour = xmlBaselineStartHour(ntask)
                        iMinute = xmlBaselineStartMinute(ntask)
                        sTagString = GetSymbolTagString(UniqueidstringXML, "baselinestart", "none", "none",
                            "none",
                            "none")
                        Call .AddSymbol(MPCWizMain.currenttask,
                        (FormatTheDateString((ObjMilestones), (xmlBaselineStartDate(ntask)))), 5, 3,
                        iBar + 2,
                        0, 0, 0,
                        iHour, iMinute, (""), (""), (""), sTagString)
                        ' Counted together with the finish increment below, so iBar ends at 4 when
                        ' the row has a full baseline.
                        iBar = iBar + 1
                        iHour = xmlBaselineFinishHour(ntask)
                        iMinute = xmlBaselineFinishMinute(ntask)
                        sTagString = GetSymbolTagString(UniqueidstringXML, "baselinefinish", "none", "none",
                        "none",
                        "none")
                        Call .AddSymbol(MPCWizMain.currenttask,
                        (FormatTheDateString((ObjMilestones), (xmlBaselineFinishDate(ntask)))), 6, 0, 0, 0, 0,
                        0,
                        iHour, iMinute, (""), (""), (""), sTagString)
                        iBar = iBar + 1
                    End If
                End If
            Catch ex
                sFun = "E11" & MPCMain.errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
            End Try
' Reached by summary rows through the jump above and by ordinary tasks by falling through.
SetPercent:
            Try
                ' Leaves the shared milesdatestring holding the row's start date before percent
                ' complete is written.
                milesdatestring = FormatTheDateString((ObjMilestones), (xmlStartDate(ntask)))
            Catch ex
                sFun = "E12" & MPCMain.errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
            End Try
            Try
                If bStatusColoredBarChart = False Then
                    Call MilesSetPercentComplete((xmlPercentComplete(ntask)), Nothing, (ObjMilestones))
                End If
            Catch ex
                sFun = "E13" & MPCMain.errortext
                Logerrormessage(sFun, "PutOutSingleRowOfSymbologyXML")
            End Try
skip:
FinishTask:
            ' Every row reaches this point, including skipped rows and rows handed to the two
            ' templates, so the color cycle advances once per row. It uses the module-level
            ' MPCTasks.iBar, not the local symbol count.
            MPCTasks.iCurrentColor = MPCTasks.NextColorRow(MPCTasks.iCurrentColor, MPCTasks.iStartTBSymbol,
    MPCTasks.iFinishTBSymbol, MPCTasks.iBar)
            ' Marks the row as completed in the progress text, so later log entries are not
            ' credited to this row's steps.
            MPCMain.errortext = "finish"
        End With
    End Sub
End Module

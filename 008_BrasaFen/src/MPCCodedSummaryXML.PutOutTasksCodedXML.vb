' Groups a project's XML tasks into chart rows by a code field and records per-row dates and
' column data in shared arrays for the charting object passed in. The sections are first seeded
' from the user's configured code list, then extended with any new codes met while scanning tasks.
' Each visible, non-summary task is added as a milestone under its section, widening that row's
' start and finish range and the overall chart range. A template-specific routine then draws from
' the shared arrays. RecomputeDateRanges runs after that routine.
Imports System.Drawing.Color

Partial Public Module MPCCodedSummaryXML

    ''' <summary>
    ''' ObjMilestones is late-bound, so every property and method name is resolved at run time. The
    ''' "codedoutlined" template is handed off after CodedOutlineBegin and CurrentCodesGetSet, so
    ''' none of the section building below runs for it.
    ''' </summary>
    Public Sub PutOutTasksCodedXML(ByVal ObjMilestones As Object)


        Call MPCCodedSummary.CodedOutlineBegin() 'SF.7.22.13

        Dim ASTARTDATE As String = ""
        Dim afinishdate As String = ""
        Dim ROWDONE(205) As Boolean
        Dim columnvalue, strBaselineFinishDate As String
        Dim j, MaxSectionsAllowed, duration As Integer
        Dim startstring, FinishString As String
        Dim l1, co, cnt, lastrow As Integer
        Dim durationstring As Integer
        Dim ColumnValues(22) As String
        Dim t2 As String
        Dim itask As Integer
        Dim ActualFinishDate, BaselineStartDate, projectrefreshstring As String

        FNname = "PutOutTasksCodedXML"

        Call MPCCodedFunctions.CurrentCodesGetSet(1, ObjMilestones)

        If ptemplatename = "codedoutlined" Then
            Call PutOutTasksCodedOutlinedXML(ObjMilestones) : Exit Sub
        End If

        With ObjMilestones

            MaxSectionsAllowed = Maxsections

            Projtask = 0  'reset current task 

            FNname = "PutOutTasksCodedXML"

            Try
                ' The overall range starts inverted, with start at the project finish and finish
                ' at the project start. The first task scanned therefore always replaces both, and
                ' later tasks can only widen the range.
                ASTARTDATE = ProjectFinishDate
                afinishdate = ProjectStartDate
            Catch ex As Exception
                Logerrormessage("E1", "PutOutTasksCodedXML")
            End Try

            .setmiscproperty("ShowStatusDateLine", 0)

            ' These registry values have defaults: a compare length of "4", a refresh variable of
            ' "uniqueid" and a rollup code field of "text1". The last one names the task field
            ' whose text decides which section a task joins.
            CompareCodeLength = Getregistrysettinginteger("comparecodelength", "4")

            projectrefreshvariable = Getregistrysetting("projectrefreshvariable", "uniqueid")

            Call Setcommonuniqueid(projectrefreshvariable)

            CodeFieldforDynamicRollup = Getregistrysetting("CodeFieldforDynamicRollup", "text1")

            GetTitles()

            ' Rows 1 to 29 get the same inverted start and finish as the overall range, so the
            ' first task in a row narrows it correctly. Rows above 29 stay Nothing and are filled
            ' by the Is Nothing checks in the task loop.
            For l1 = 1 To 29
                Rowstartdates(l1) = ProjectFinishDate
                Rowfinishdates(l1) = ProjectStartDate
            Next

            ' A column with zero width that is not flagged hidden has its tag cleared, so no task
            ' value is read into it. ColumnTypes then holds the tag (field name) for each of the
            ' 20 columns.
            For l1 = 1 To 20
                co = SmartStringToInt(CStr(ObjMilestones.getcolumnproperty(l1, "hidden")), 0)
                Width = Smartstringtodouble(CStr(ObjMilestones.getcolumnproperty(l1, "width")))
                If Width = 0 And co = 0 Then ObjMilestones.setcolumnproperty(l1, "ColumnTag", "")
                ColumnTypes(l1) = ObjMilestones.getcolumnproperty(l1, "columntag")
            Next l1

            ObjMilestones.setmiscproperty("IncludeShadingOnPrintsMetafiles", 1)

            ' The toolbox and dependency settings apply to every template except the two
            ' symbols-and-bars templates, and only outside the custom template.
            If (ptemplatename <> "codedsymbolsandbars" And ptemplatename <> "codedsymbolsandbars2") AndAlso _
            WhichMain <> "customtemplate" Then
                ObjMilestones.setmiscproperty("ShowPageNumber", 0)
                ObjMilestones.setautomationdependencymode("off")
                ObjMilestones.setmiscproperty("DependencyMode", 0)

                ObjMilestones.setmiscproperty("UseOutlineLevelAttributes", 0)

                ObjMilestones.setconnectorfilltostatus("on")
                'SF.7.22.13 A & BB
                'milestone<1> - Comparison Finish Dates - special won't print
                '              - 2 of 3 won't be able to set bar status
                ObjMilestones.settoolboxsymbolproperty(1, "Special", "Normal")
                ObjMilestones.settoolboxsymbolproperty(2, "Special", "Normal")
                ObjMilestones.setfontstyle(2, 0, 8)
                ObjMilestones.settoolboxproperty("Combo", 7)
                ' Text and date backgrounds are made transparent for all 64 toolbox symbols.
                For l1 = 1 To 64
                    'SF.7.22.13 A
                    ObjMilestones.settoolboxsymbolproperty(l1, "TextBack", "Transparent")
                    ObjMilestones.settoolboxsymbolproperty(l1, "DateBack", "Transparent")
                Next
            End If

            ObjMilestones.ResetEscapeKey()

            msgstringsub = " PutOutTaskscodedXML-3"

            msgstringsub = " PutOutTaskscodedXML-4"

            bcanceltasks = False

            Listmax = 0

            'Tag schedule status for "Dynamic Rollup - Finish Dates":
            MPCSummaryGraphs.Tagthescheduledynamicrollup(ObjMilestones, majortypestring, ptemplatename, _
                                                         MPCMain.msprojectversion, projectrefreshvariable)

            msgstringsub = " PutOutTaskscodedXML-5"

            ' ROWDONE is indexed by position in the configured code list (CodedCode). It marks
            ' which configured codes really occur in the rollup field of at least one task.
            For l1 = 0 To 200
                ROWDONE(l1) = False
            Next l1

            Try
                For l1 = 1 To 200
                    ' Only configured codes that FindCodedFieldXML reports in the rollup field are
                    ' kept. Codes that no task uses get no section.
                    If CodedCode(l1) <> Nothing Or CodedCode(l1) = " " Then
                        If FindCodedFieldXML(CodeFieldforDynamicRollup, _
                            CodedCode(l1), ObjMilestones) > 0 Then _
                            ROWDONE(l1) = True
                    End If
                Next l1
            Catch ex As Exception
                Logerrormessage("E5", "PutOutTasksCoded")
            End Try

            'SF.3.18.10  
            'D.2.27.11
            Listmax = 0

            ' The section list is built in configured order, and only from codes flagged in
            ' ROWDONE. Spaces are removed from the stored code and it is lowercased for matching.
            ' The title falls back to the trimmed raw code when no title is configured, and
            ' colour, symbology and toolbox row come across by the same index.
            For l1 = 1 To 200
                t2 = Trim(CodedCode(l1))
                CodedCode(l1) = Replace(CodedCode(l1), " ", "")
                Refreshstatusform("scanning project titles " & l1, ObjMilestones)
                If Len(CodedCode(l1)) > 0 Then
                    If (ROWDONE(l1) = True) Then
                        Listmax = Listmax + 1
                        CodedTypes(Listmax) = LCase(CodedCode(l1))
                        If Len(Trim(codedtitle(l1))) > 0 Then
                            Sectiontitles(Listmax) = codedtitle(l1)
                        Else
                            Sectiontitles(Listmax) = t2
                        End If
                        Sectioncolors(Listmax) = FromArgb(codedcolor(l1))
                        Sectionsymbology(Listmax) = codedsymbology(l1)
                        SectionMilestonestoolboxRow(Listmax) = codedtoolboxrow(l1)
                        SectionMilestonesRow(Listmax) = codedmilestonesrow(l1)
                    End If
                End If
            Next l1
            ' Milestone counts are zeroed only for the seeded sections. Sections added later are
            ' zeroed as they are created.
            If Listmax > 0 Then
                For l1 = 1 To Listmax
                    Numberofmilestones(l1) = 0
                Next l1
            End If

            ' The first pass counts visible tasks in Projtask, updates the status form and polls
            ' for cancel, leaving the sub at once if cancel is set. It reads the configured column
            ' values but stores them only in the local ColumnValues.
            For itask = 1 To XMLnumberoftasks
                If Not IsP6SummaryRow(itask) AndAlso xmlOutlineLevel(itask) <= useroutlinelevel Then
                    Projtask += 1
                    Refreshstatusform("scanning task: " & Projtask, ObjMilestones)
                    msgstringsub = " PutOutTaskscoded-6, task: " & Projtask
                    PollCancel(ObjMilestones)
                    If bcanceltasks Then Exit Sub
                    startstring = xmlStartDate(1)
                    For l1 = 1 To 20
                        Try
                            If (ColumnTypes(l1) <> Nothing) Then
                                columnvalue = GetTaskValuexml(itask, ColumnTypes(l1), ObjMilestones)
                                ColumnValues(l1) = columnvalue
                            End If
                            lastrow = l1
                        Catch ex As Exception
                            Logerrormessage("E1", "PutOutTasksCoded")
                        End Try
                    Next l1
                End If
            Next itask

            'SF.3.9.11
            'right now, even using the customer's suggested workaround, the Gantt chart will show ALL the subtaskS 
            ' even though the  tasks (summary tasks)  aren’t 
            'getting spilled on the actual spreadsheet. 
            'Gantt chart should show the same as the spreadsheet 
            For itask = 1 To XMLnumberoftasks
                ' P6 summary rows are skipped altogether. Tasks deeper than the user's outline
                ' level are counted in mCodedOutlineDropped rather than charted, so the chart
                ' matches the outline shown elsewhere.
                If Not IsP6SummaryRow(itask) Then
                    If xmlOutlineLevel(itask) > useroutlinelevel Then
                        mCodedOutlineDropped += 1
                    Else
                    FinishString = xmlFinishDate(itask)
                    startstring = xmlStartDate(itask)
                    strBaselineFinishDate = xmlBaselineFinishDate(itask)
                    BaselineStartDate = xmlBaselineStartDate(itask)
                    Percentcomplete = xmlPercentComplete(itask)
                    durationstring = CInt(xmlDuration(itask))
                    ActualFinishDate = xmlActualFinishDate(itask)
                    'want uniqueid or justification date:
                    projectrefreshstring = GetTaskValuexml(itask, projectrefreshvariable, ObjMilestones)
                    msgstringsub = " PutOutTaskscoded-9, task: " & Projtask
                    Fullcodetext = GetTaskValuexml(itask, CodeFieldforDynamicRollup, ObjMilestones)
                    FinishSymbolNoteString = GetSymbolNoteorTextXML(FinishSymbolNoteField, itask, ObjMilestones)
                    SymText = GetSymbolNoteorTextXML(FinishSymbolTextLine1, itask, ObjMilestones)
                    ' A compare length outside 3 to 20 falls back to 5.
                    If CompareCodeLength < 3 Or CompareCodeLength > 20 Then CompareCodeLength = 5

                    ' Only the first CompareCodeLength characters decide the section. For example,
                    ' a length of 4 turns "ABCDEF" into "ABCD", and a code shorter than the length
                    ' is kept whole.
                    CodeLen = Len(Fullcodetext)
                    If CompareCodeLength < CodeLen Then
                        CodeText = Left(Fullcodetext, CompareCodeLength)
                    Else
                        CodeText = Fullcodetext
                    End If
                    
                    msgstringsub = " PutOutTaskscoded-10, task: " & Projtask


                    ' A task with a blank code is not charted.
                    If IsBlank(CodeText) Then GoTo Nextprojtask
                    If Listmax > 0 Then
                        For cnt = 1 To Listmax
                            j = cnt
                            If IsBlank(CodeText) Then GoTo Nextprojtask
                            If CodeText = "" Then GoTo Nextprojtask
                            ' Matching ignores case and spaces. A task joins an existing section
                            ' if either its full code or its truncated prefix equals that
                            ' section's code, and the first match in list order wins, with j
                            ' holding its index.
                            If Replace(LCase(Fullcodetext), " ", "") = Replace(LCase(CodedTypes(cnt)), " ", "") Then GoTo NextCode2
                            If Replace(LCase(CodeText), " ", "") = Replace(LCase(CodedTypes(cnt)), " ", "") Then GoTo NextCode2

                        Next cnt
                    End If
                    ' No match was found, so a new section is appended, titled and keyed by the
                    ' truncated code. It is not lowercased, and the matching above handles case.
                    Listmax = Listmax + 1
                    Sectiontitles(Listmax) = CodeText
                    CodedTypes(Listmax) = CodeText
                    ' Going past MaxSectionsAllowed shows a message and calls CleanupAndEnd.
                    If Listmax > MaxSectionsAllowed Then
                        DoStandardMessageBox("Max number of sections(300) exceeded.  Please check your project coding.")
                        CleanupAndEnd(Nothing, ObjMilestones)
                    End If

                    msgstringsub = " PutOutTaskscoded-11, task: " & Projtask

                    Logthis("5 - Finished Scanning, number of milestones rows: " & Listmax, "PutOutTasksCoded", ObjMilestones)

                        Numberofmilestones(Listmax) = 0
                        j = Listmax
' Both the matched path and the new-section path arrive here with j set to the target row. The
' task is then added as the next milestone in that row.
NextCode2:
                        Numberofmilestones(j) = Numberofmilestones(j) + 1
                        ' Each row holds at most 499 milestones. Any further task undoes its
                        ' increment and is dropped.
                        If Numberofmilestones(j) > 499 Then Numberofmilestones(j) -= 1 : GoTo Nextprojtask

                    msgstringsub = "task: " & Projtask
                    NMilestonexx = Numberofmilestones(j)
                        ' Column values are read again for this task and stored per row, milestone
                        ' and column. A failure on one column is logged, and the other columns are
                        ' still read.
                        For cnt = 1 To 20
                            Try
                                If (ColumnTypes(cnt) <> Nothing) Then
                                    ColumnValues(cnt) = GetTaskValuexml(itask, ColumnTypes(cnt), ObjMilestones)
                                    ColumnData(j, NMilestonexx, cnt) = ColumnValues(cnt)
                                End If
                            Catch ex As Exception
                            Logerrormessage("E2 - " & msgstringsub, "PutOutTasksCoded")
                            End Try

                        Next cnt


                        Finishdates(j, NMilestonexx) = FinishString
                        'Started.8.10.11
                        Startdates(j, NMilestonexx) = startstring
                        Baselinefinishdates(j, NMilestonexx) = strBaselineFinishDate
                        Baselinestartdates(j, NMilestonexx) = BaselineStartDate
                        SymbolText(j, NMilestonexx) = SymText
                        SymbolNote2(j, NMilestonexx) = FinishSymbolNoteString
                        Actualfinishdates(j, NMilestonexx) = ActualFinishDate
                        Uniqueids(j, NMilestonexx) = projectrefreshstring
                        duration = durationstring

                        Durations(j, NMilestonexx) = duration
                        Percentcompletes(j, NMilestonexx) = Percentcomplete

                    ' When coded status bars are on, the task's status text is mapped to a toolbox
                    ' row. The status field is "schedulestatus" for P6 XML and "status" otherwise.
                    If mCodedStatusBars Then
                        CodedStatusRow(j, NMilestonexx) = _
                            StatusToolboxRowOf(GetTaskValuexml(itask, If(bIsFileP6XML, "schedulestatus", "status"), ObjMilestones))
                    End If
                    CodedP6StatusSym(j, NMilestonexx) = If(mCodedStatusSymbols, P6StatusFinishSymbol(itask), 0)

                    ' Days complete is the duration scaled by the percent complete. For example,
                    ' 10 days at 40 percent gives 4.
                    Dayscomplete(j, NMilestonexx) = duration * (Percentcomplete / 100)

                    'Started.8.18.10 

                    If Rowearliestfinishdates(j) Is Nothing Then Rowearliestfinishdates(j) = FinishString

                    If Rowstartdates(j) Is Nothing Then Rowstartdates(j) = startstring

                    ' Start and finish strings go through CDate with no guard, so both must parse
                    ' as dates for every charted task.
                    If CDate(startstring) < CDate(Rowstartdates(j)) Then Rowstartdates(j) = startstring

                        msgstringsub = " PutOutTaskscoded-13, task: " & Projtask
                        If Rowfinishdates(j) Is Nothing Then Rowfinishdates(j) = FinishString
                        If CDate(FinishString) > CDate(Rowfinishdates(j)) Then Rowfinishdates(j) = FinishString

                        If CDate(FinishString) < CDate(Rowearliestfinishdates(j)) Then Rowearliestfinishdates(j) = FinishString 'SF.8.2.10

                        ' The overall chart range widens to take in this task's start and finish.
                        If CDate(startstring) < CDate(ASTARTDATE) Then ASTARTDATE = startstring
                        If CDate(FinishString) > CDate(afinishdate) Then afinishdate = FinishString

                        ' Baseline rollup runs only when project summary bars are on or the
                        ' template is "dynamicrollup". A row's baseline is seeded when it is
                        ' Nothing or "na". After that it moves only to an earlier valid start or a
                        ' later valid finish, and the overall range widens with it.
                        If iAddProjectSummaryBars = 1 Or FixedUpText(ptemplatename) = "dynamicrollup" Then
                            If Rowbaselinestartdates(j) Is Nothing Or LCase(Rowbaselinestartdates(j)) = "na" Then
                                Rowbaselinestartdates(j) = BaselineStartDate
                            ElseIf BaselineStartDate <> Nothing AndAlso LCase(BaselineStartDate) <> "na" AndAlso IsDate(BaselineStartDate) AndAlso IsDate(Rowbaselinestartdates(j)) AndAlso CDate(BaselineStartDate) < CDate(Rowbaselinestartdates(j)) Then
                                Rowbaselinestartdates(j) = BaselineStartDate
                                If CDate(BaselineStartDate) < CDate(ASTARTDATE) Then ASTARTDATE = BaselineStartDate
                            End If
                            If Rowbaselinefinishdates(j) Is Nothing Or LCase(Rowbaselinefinishdates(j)) = "na" Then
                                Rowbaselinefinishdates(j) = strBaselineFinishDate
                            ElseIf strBaselineFinishDate <> Nothing AndAlso LCase(strBaselineFinishDate) <> "na" AndAlso IsDate(strBaselineFinishDate) AndAlso IsDate(Rowbaselinefinishdates(j)) AndAlso CDate(strBaselineFinishDate) > CDate(Rowbaselinefinishdates(j)) Then
                                Rowbaselinefinishdates(j) = strBaselineFinishDate
                                If CDate(strBaselineFinishDate) > CDate(afinishdate) Then afinishdate = strBaselineFinishDate
                            End If
                            'SF.5.27.11  B017  orig
                            'fix for "baseline" scheduling 
                            If FixedUpText(ptemplatename) = "dynamicrollup" Then
                                ' For "dynamicrollup", the row's drawn range is also widened by
                                ' the task's baseline dates when both are present. A slipped task
                                ' then shows its full baseline-to-current span.
                                If FixedUpText(strBaselineFinishDate) <> "na" And FixedUpText(BaselineStartDate) <> "na" Then
                                    If strBaselineFinishDate <> Nothing AndAlso CDate(strBaselineFinishDate) > CDate(Rowfinishdates(j)) Then Rowfinishdates(j) = strBaselineFinishDate
                                    If BaselineStartDate <> Nothing AndAlso CDate(BaselineStartDate) < CDate(Rowstartdates(j)) Then Rowstartdates(j) = BaselineStartDate
                                End If
                            End If
                        End If

                    End If
                End If

NextProjtask:
            Next itask

            ' With no sections at all, drawing is skipped, but dependency mode is still switched
            ' off below.
            If Listmax = 0 Then GoTo nextCodeMain02

            Logthis("9 - done scanning, ready to put out tasks, number of tasks: " & Listmax, "PutOutTasksCoded", ObjMilestones)

            ' ResetDates is set before the template routine runs, which reads the shared arrays
            ' filled above.
            ResetDates = 1

            ' A template name that matches none of these cases draws nothing here, though
            ' RecomputeDateRanges still runs.
            Select Case FixedUpText(ptemplatename)
                Case "codedfinishdates" 'D.4.2.11
                    PutOutTasksCodedFinishDatesXML(ObjMilestones)
                Case "codedstatusfinishdates" 'D.4.20.11
                    PutOutTasksCodedFinishDatesXML(ObjMilestones)
                Case "codedfinishdates2"  'SF.4.29.11  'SF.4.8.11
                    PutOutTasksCodedFinishDates2XML(ObjMilestones)
                Case "codedpresentationtimeline", "birdsonthewire"
                    PutOutTaskscodedpresentationtimelineXML(ObjMilestones)
                Case "codedsymbolsandbars2"  'SF.3.14.11
                    PutOutTasksCodedSymbolsAndBars2XML(ObjMilestones)
                Case "codedoutlined"  'SF.3.14.11
                    PutOutTasksCodedOutlinedXML(ObjMilestones)
                Case "codedganttbars"  'SF.3.20.11
                    ' The coded Gantt colour-bars template always draws without baselines.
                    iShowBaseline = 0
                    PutOutTasksCodedGanttChartColorBarsXML(ObjMilestones)
                Case "codedganttchart", "codedstatuscoloredbarchart"  'SF.8.8.11
                    PutOutTasksCodedGanttChartXML(ObjMilestones)
                Case "codedsymbolswithslips"  'SF.11.3.11
                    PutOutTaskscodedwithslipsXML(ObjMilestones)
            End Select

            RecomputeDateRanges(ObjMilestones)


nextCodeMain02:

            errortext = "DynRollup setmiscp depmode"
            ' Dependency mode is switched off on both paths, whether or not any section was drawn.
            Call .setmiscproperty("DependencyMode", 0)

        End With

End Sub

End Module

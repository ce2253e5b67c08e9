' Writes Microsoft Project tasks onto a milestone schedule object in one of two layouts.
' Putoutmultiplebaselines first builds a legend for the current plan and each switched-on
' baseline. It then writes, for every filtered task, its columns plus start and finish symbols,
' and for each switched-on baseline a symbol pair whose numbers come from that baseline's legend
' slot. Setlegendentry numbers those legend entries through the shared nLegendEntry counter.
' Putoutpercentagebars instead counts the eligible tasks, sets a fixed date window, and draws one
' percent-complete bar or "Not Started" symbol per task, moving to a new page as rows fill.
' Resetcolumns restores the column choices, and both drawing routines advance the module-wide
' currentrow counter.
Imports Microsoft.Office.Interop

Module MPCPerformancegraphs
    ''' <summary>
    ''' Number of rows Putoutpercentagebars expects to draw; it decides which row gets the "last
    ''' task" marker.
    ''' </summary>
    Dim taskcount As Integer
    ''' <summary>
    ''' Index of the last legend entry written. Setlegendentry raises it by one before writing, so
    ''' it must hold the previous entry's index when that helper is called.
    ''' </summary>
    Public nLegendEntry As Integer


    ''' <summary>
    ''' Legend first, then tasks. Each switched-on baseline is given the next number N, starting at
    ''' 3, and its symbols on every task reuse that N so they match its legend entry. The task loop
    ''' walks the shared tasks collection and gives rows only to tasks passing InProjectFilter. Each
    ''' such row gets columns, outline level, current-plan symbols and up to ten baseline pairs.
    ''' </summary>
    Public Sub Putoutmultiplebaselines(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim objtask As Microsoft.Office.Interop.MSProject.Task
        Dim outlinelevel As Integer
        Dim filtercount As Integer
        Dim projectID As String
        ' row9 to row18 hold the number given to baselines 0 to 9. A baseline that is switched off
        ' keeps 0, which is never read because the drawing blocks test the same flag.
        Dim row9 As Integer
        Dim row10 As Integer
        Dim row11 As Integer
        Dim row12 As Integer
        Dim row13 As Integer
        Dim row14 As Integer
        Dim row15 As Integer
        Dim row16 As Integer
        Dim row17 As Integer
        Dim row18 As Integer
        '---------------------------------------------------------------------------
        Dim SymbolTag As String
        Dim baspercstart As String
        Dim basperccompstart As String
        Dim recStart As Integer
        Dim recFinish As Integer
        Dim row As Integer

        ' currentrow is shared with the helpers called below; clearing it makes the first imported
        ' task land on row 1.
        currentrow = 0

        row9 = 0 ''''for each baseline (0-9)
        row10 = 0
        row11 = 0
        row12 = 0
        row13 = 0
        row14 = 0
        row15 = 0
        row16 = 0
        row17 = 0
        row18 = 0
        row = 2 ''''row number zero left blank on schedule

        ' Entry 1 is the current plan, and Setlegendentry increments before writing, so the first
        ' baseline becomes entry 2.
        nLegendEntry = 1
        ObjMilestones.setlegendproperty(nLegendEntry, 3, 2, 4)
        ObjMilestones.setlegendtext(nLegendEntry, "Current Plan")

        ' Only switched-on baselines take a number, so the numbering has no gaps. Example: with
        ' baselines 0 and 2 on, baseline 0 gets 3 and legend entry 2, baseline 2 gets 4 and entry
        ' 3, and row10 stays 0.
        If iMultipleBaseline = 1 Then
            row = row + 1
            row9 = row
            Setlegendentry(0, row9, ObjProject, ObjMilestones)
        End If

        If iMultipleBaseline1 = 1 Then
            row = row + 1
            row10 = row
            Setlegendentry(1, row10, ObjProject, ObjMilestones)
        End If

        If iMultipleBaseline2 = 1 Then
            row = row + 1
            row11 = row
            Setlegendentry(2, row11, ObjProject, ObjMilestones)
        End If


        If iMultipleBaseline3 = 1 Then
            row = row + 1
            row12 = row
            Setlegendentry(3, row12, ObjProject, ObjMilestones)
        End If

        If iMultipleBaseline4 = 1 Then
            row = row + 1
            row13 = row
            Setlegendentry(4, row13, ObjProject, ObjMilestones)
        End If

        If iMultipleBaseline5 = 1 Then
            row = row + 1
            row14 = row
            Setlegendentry(5, row14, ObjProject, ObjMilestones)
        End If
        If iMultipleBaseline6 = 1 Then
            row = row + 1
            row15 = row
            Setlegendentry(6, row15, ObjProject, ObjMilestones)
        End If
        If iMultipleBaseline7 = 1 Then
            row = row + 1
            row16 = row
            Setlegendentry(7, row16, ObjProject, ObjMilestones)
        End If
        If iMultipleBaseline8 = 1 Then
            row = row + 1
            row17 = row
            Setlegendentry(8, row17, ObjProject, ObjMilestones)
        End If

        If iMultipleBaseline9 = 1 Then
            row = row + 1
            row18 = row
            Setlegendentry(9, row18, ObjProject, ObjMilestones)
        End If


        ' The counter is cleared once the legend is complete; nothing in the task loop below reads
        ' it.
        nLegendEntry = 0

        ' tasks is a collection declared outside this procedure, not ObjProject.Tasks.
        For Each objtask In tasks

            ' A Nothing task is skipped, and the remaining tasks are still imported.
            If objtask Is Nothing Then Continue For
            outlinelevel = SmartStringToInt(objtask.OutlineLevel, 1)
            ' useroutlinelevel only grows, ending at the deepest outline level among all
            ' non-Nothing tasks, including those the filter then rejects.
            If outlinelevel > useroutlinelevel Then useroutlinelevel = outlinelevel
            filtercount = 0
            ' Only tasks passing the filter take a row, so imported rows stay consecutive.
            If InProjectFilter(objtask) Then
                ' projectID becomes the first part of every symbol tag built for this task.
                projectID = GetTaskValue(objtask,
                projectrefreshvariable, ObjProject, ObjMilestones)
                NTotalTasksImported = NTotalTasksImported + 1
                currentrow = currentrow + 1

                PutOutColumnValues(objtask,
                   currentrow, ObjProject, ObjMilestones, False)

                SetFixOutlineLevel(currentrow, objtask.OutlineLevel, ObjProject, ObjMilestones)
                lastoutlinelevel = SmartStringToInt(objtask.OutlineLevel, 1)

                ''''Get Symbol texts so that all of the various symbol fields are evaluated for this task.

                TempStartSymText1 = GetSymbolNoteorText(StartSymbolTextLine1, objtask,
                 ObjProject, ObjMilestones)
                TempStartSymtext2 = GetSymbolNoteorText(StartSymbolTextLine2, objtask,
               ObjProject, ObjMilestones)
                TempStartSymtext3 = GetSymbolNoteorText(StartSymbolTextLine3, objtask,
              ObjProject, ObjMilestones)
                TempFinishSymtext1 = GetSymbolNoteorText(FinishSymbolTextLine1, objtask,
               ObjProject, ObjMilestones)
                TempFinishSymtext2 = GetSymbolNoteorText(FinishSymbolTextLine2, objtask,
              ObjProject, ObjMilestones)
                TempFinishSymtext3 = GetSymbolNoteorText(FinishSymbolTextLine3, objtask,
             ObjProject, ObjMilestones)
                ' These note strings, like the symbol texts above, live in variables declared
                ' outside this procedure, so after the loop they still hold the last imported
                ' task's values.
                StartSymbolNoteString = GetSymbolNoteorText(StartSymbolNoteField, objtask,
                 ObjProject, ObjMilestones)
                FinishSymbolNoteString = GetSymbolNoteorText(FinishSymbolNoteField, objtask,
                 ObjProject, ObjMilestones)

                SymbolTag = GetSymbolTagString(projectID, "start", StartSymbolTextLine1, StartSymbolTextLine2, StartSymbolTextLine3, StartSymbolNoteField)

                ' The current-plan start symbol uses 3, 2, 2 and the finish symbol below uses 4,
                ' matching the 3, 2, 4 given to legend entry 1.
                ObjMilestones.AddSymbol(currentrow,
                            FormatTheDateStringShort(ObjMilestones, objtask.Start),
                            3, 2, 2, 0, 0, 0, 0, 0, TempStartSymText1, TempStartSymtext2, TempStartSymtext3, SymbolTag)
                SymbolTag = GetSymbolTagString(projectID, "finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, FinishSymbolNoteField)

                ObjMilestones.AddSymbol(currentrow,
                             FormatTheDateStringShort(ObjMilestones, objtask.Finish),
                             4, 0, 0, 0, 0, 0, 0, 0, TempFinishSymtext1, TempFinishSymtext2, TempFinishSymtext3, SymbolTag)
                ' A note is written only when its field yielded text; the finish note goes out
                ' before the start note.
                If Len(FinishSymbolNoteString) > 0 Then
                    PutOutNotesOnSchedule(currentrow, "finish",
                        FinishSymbolNoteString, 3, -3, ObjProject, ObjMilestones)
                End If
                If Len(StartSymbolNoteString) > 0 Then
                    PutOutNotesOnSchedule(currentrow, "start",
                        StartSymbolNoteString, 3, -3, ObjProject, ObjMilestones)
                End If


                ' filtercount is read again before every baseline block because each drawn pair
                ' adds to the row's symbols. Each baseline start therefore receives the row's
                ' current count plus 2.
                filtercount = ObjMilestones.getnumberofsymbolsinline(currentrow)


                '''''Draw symbols for baselines and symbol dates for baselines
                If SmarterIsDate(objtask.BaselineStart) And
                         iMultipleBaseline = 1 Then
                    ' The pair is drawn only when the baseline start reads as a date and that
                    ' baseline is switched on; only the start date is tested.
                    basperccompstart = GetSymbolTagString(projectID, "baselinestart", "none", "none", "none", "none")
                    baspercstart = GetSymbolTagString(projectID, "baselinefinish", "none", "none", "none", "none")
                    ' Baseline number N maps to start symbol 2N-1 and finish symbol 2N, the same
                    ' pair Setlegendentry gives the legend. Example: row9 = 3 gives 5 and 6.
                    recStart = row9 * 2 - 1
                    recFinish = row9 * 2
                    ' The start symbol also receives N itself and filtercount + 2. The finish
                    ' symbol gets zeros in those places, as the current-plan finish does.
                    ObjMilestones.AddSymbol(currentrow,
                    FormatTheDateStringShort(ObjMilestones, objtask.BaselineStart),
                                            recStart, row9, filtercount + 2, 0, 0, 0, 0, 0, "", "", "", basperccompstart)


                    ObjMilestones.AddSymbol(currentrow,
                    FormatTheDateStringShort(ObjMilestones, objtask.BaselineFinish),
                                             recFinish, 0, 0, 0, 0, 0, 0, 0, "", "", "", baspercstart)

                End If



                filtercount = ObjMilestones.getnumberofsymbolsinline(currentrow)

                ' Baselines 1 to 9 repeat the same pattern, each with its own Baseline fields,
                ' flag, row variable and tag names.
                If SmarterIsDate(objtask.Baseline1Start) And
                                     iMultipleBaseline1 = 1 Then

                    recStart = row10 * 2 - 1
                    recFinish = row10 * 2
                    basperccompstart = GetSymbolTagString(projectID, "baseline1start", "none", "none", "none", "none")
                    baspercstart = GetSymbolTagString(projectID, "baseline1finish", "none", "none", "none", "none")
                    ObjMilestones.AddSymbol(currentrow,
                             FormatTheDateStringShort(ObjMilestones, objtask.Baseline1Start),
                                            recStart, row10, filtercount + 2, 0, 0, 0, 0, 0, "", "", "", basperccompstart)


                    ObjMilestones.AddSymbol(currentrow,
                             FormatTheDateStringShort(ObjMilestones, objtask.Baseline1Finish),
                                             recFinish, 0, 0, 0, 0, 0, 0, 0, "", "", "", baspercstart)

                End If
                filtercount = ObjMilestones.getnumberofsymbolsinline(currentrow)

                If SmarterIsDate(objtask.Baseline2Start) And
                         iMultipleBaseline2 = 1 Then
                    recStart = row11 * 2 - 1
                    recFinish = row11 * 2

                    basperccompstart = GetSymbolTagString(projectID, "baseline2start", "none", "none", "none", "none")
                    baspercstart = GetSymbolTagString(projectID, "baseline2finish", "none", "none", "none", "none")

                    ObjMilestones.AddSymbol(currentrow,
                    FormatTheDateStringShort(ObjMilestones, objtask.Baseline2Start),
                                            recStart, row11, filtercount + 2, 0, 0, 0, 0, 0, "", "", "", basperccompstart)

                    ObjMilestones.AddSymbol(currentrow,
              FormatTheDateStringShort(ObjMilestones, objtask.Baseline2Finish),
                                             recFinish, 0, 0, 0, 0, 0, 0, 0, "", "", "", baspercstart)

                End If
                filtercount = ObjMilestones.getnumberofsymbolsinline(currentrow)

                If SmarterIsDate(objtask.Baseline3Start) And
                         iMultipleBaseline3 = 1 Then
                    recStart = row12 * 2 - 1
                    recFinish = row12 * 2

                    basperccompstart = GetSymbolTagString(projectID, "baseline3start", "none", "none", "none", "none")
                    baspercstart = GetSymbolTagString(projectID, "baseline3finish", "none", "none", "none", "none")

                    ObjMilestones.AddSymbol(currentrow,
                    FormatTheDateStringShort(ObjMilestones, objtask.Baseline3Start),
                                            recStart, row12, filtercount + 2, 0, 0, 0, 0, 0, "", "", "", basperccompstart)

                    ObjMilestones.AddSymbol(currentrow,
              FormatTheDateStringShort(ObjMilestones, objtask.Baseline3Finish),
                                             recFinish, 0, 0, 0, 0, 0, 0, 0, "", "", "", baspercstart)
                End If
                filtercount = ObjMilestones.getnumberofsymbolsinline(currentrow)

                If SmarterIsDate(objtask.Baseline4Start) And
                         iMultipleBaseline4 = 1 Then
                    recStart = row13 * 2 - 1
                    recFinish = row13 * 2
                    basperccompstart = GetSymbolTagString(projectID, "baseline4start", "none", "none", "none", "none")
                    baspercstart = GetSymbolTagString(projectID, "baseline4finish", "none", "none", "none", "none")
                    ObjMilestones.AddSymbol(currentrow,
                    FormatTheDateStringShort(ObjMilestones, objtask.Baseline4Start),
                                            recStart, row13, filtercount + 2, 0, 0, 0, 0, 0, "", "", "", basperccompstart)


                    ObjMilestones.AddSymbol(currentrow,
            FormatTheDateStringShort(ObjMilestones, objtask.Baseline4Finish),
                                             recFinish, 0, 0, 0, 0, 0, 0, 0, "", "", "", baspercstart)
                End If
                filtercount = ObjMilestones.getnumberofsymbolsinline(currentrow)

                If SmarterIsDate(objtask.Baseline5Start) And
                         iMultipleBaseline5 = 1 Then
                    recStart = row14 * 2 - 1
                    recFinish = row14 * 2

                    basperccompstart = GetSymbolTagString(projectID, "baseline5start", "none", "none", "none", "none")
                    baspercstart = GetSymbolTagString(projectID, "baseline5finish", "none", "none", "none", "none")
                    ObjMilestones.AddSymbol(currentrow,
                      FormatTheDateStringShort(ObjMilestones, objtask.Baseline5Start),
                                            recStart, row14, filtercount + 2, 0, 0, 0, 0, 0, "", "", "", basperccompstart)

                    ObjMilestones.AddSymbol(currentrow,
                      FormatTheDateStringShort(ObjMilestones, objtask.Baseline5Finish),
                                             recFinish, 0, 0, 0, 0, 0, 0, 0, "", "", "", baspercstart)
                End If
                filtercount = ObjMilestones.getnumberofsymbolsinline(currentrow)

                If SmarterIsDate(objtask.Baseline6Start) And
                        iMultipleBaseline6 = 1 Then

                    recStart = row15 * 2 - 1
                    recFinish = row15 * 2
                    basperccompstart = GetSymbolTagString(projectID, "baseline6start", "none", "none", "none", "none")
                    baspercstart = GetSymbolTagString(projectID, "baseline6finish", "none", "none", "none", "none")
                    ObjMilestones.AddSymbol(currentrow,
                       FormatTheDateStringShort(ObjMilestones, objtask.Baseline6Start),
                                            recStart, row15, filtercount + 2, 0, 0, 0, 0, 0, "", "", "", basperccompstart)

                    ObjMilestones.AddSymbol(currentrow,
                       FormatTheDateStringShort(ObjMilestones, objtask.Baseline6Finish),
                                             recFinish, 0, 0, 0, 0, 0, 0, 0, "", "", "", baspercstart)
                End If
                filtercount = ObjMilestones.getnumberofsymbolsinline(currentrow)

                If SmarterIsDate(objtask.Baseline7Start) And
                        iMultipleBaseline7 = 1 Then
                    recStart = row16 * 2 - 1
                    recFinish = row16 * 2
                    basperccompstart = GetSymbolTagString(projectID, "baseline7start", "none", "none", "none", "none")
                    baspercstart = GetSymbolTagString(projectID, "baseline7finish", "none", "none", "none", "none")
                    ObjMilestones.AddSymbol(currentrow,
                      FormatTheDateStringShort(ObjMilestones, objtask.Baseline7Start),
                                            recStart, row16, filtercount + 2, 0, 0, 0, 0, 0, "", "", "", basperccompstart)

                    ObjMilestones.AddSymbol(currentrow,
                      FormatTheDateStringShort(ObjMilestones, objtask.Baseline7Finish),
                                             recFinish, 0, 0, 0, 0, 0, 0, 0, "", "", "", baspercstart)
                End If
                filtercount = ObjMilestones.getnumberofsymbolsinline(currentrow)

                If SmarterIsDate(objtask.Baseline8Start) And
                        iMultipleBaseline8 = 1 Then
                    recStart = row17 * 2 - 1
                    recFinish = row17 * 2

                    basperccompstart = GetSymbolTagString(projectID, "baseline8start", "none", "none", "none", "none")
                    baspercstart = GetSymbolTagString(projectID, "baseline8finish", "none", "none", "none", "none")
                    ObjMilestones.AddSymbol(currentrow,
                          FormatTheDateStringShort(ObjMilestones, objtask.Baseline8Start),
                                            recStart, row17, filtercount + 2, 0, 0, 0, 0, 0, "", "", "", basperccompstart)

                    ObjMilestones.AddSymbol(currentrow,
                    FormatTheDateStringShort(ObjMilestones, objtask.Baseline8Finish),
                                             recFinish, 0, 0, 0, 0, 0, 0, 0, "", "", "", baspercstart)

                End If
                filtercount = ObjMilestones.getnumberofsymbolsinline(currentrow)

                ' Last block. When all ten baselines are on, row18 is 12, so its pair uses 23 and
                ' 24, the highest numbers this procedure hands out.
                If SmarterIsDate(objtask.Baseline9Start) And
                        iMultipleBaseline9 = 1 Then
                    recStart = row18 * 2 - 1
                    recFinish = row18 * 2

                    basperccompstart = GetSymbolTagString(projectID, "baseline9start", "none", "none", "none", "none")
                    baspercstart = GetSymbolTagString(projectID, "baseline9finish", "none", "none", "none", "none")
                    ObjMilestones.AddSymbol(currentrow,
                      FormatTheDateStringShort(ObjMilestones, objtask.Baseline9Start),
                                            recStart, row18, filtercount + 2, 0, 0, 0, 0, 0, "", "", "", basperccompstart)

                    ObjMilestones.AddSymbol(currentrow,
                     FormatTheDateStringShort(ObjMilestones, objtask.Baseline9Finish),
                                             recFinish, 0, 0, 0, 0, 0, 0, 0, "", "", "", baspercstart)

                End If
            End If

        Next 'task

    End Sub

    ''' <summary>
    ''' Writes one legend entry for baseline imultbaseX using number N = rowMultbaseX. The text is
    ''' "Baseline" for 0 and "Baseline N" otherwise. The symbology triple is (2N-1, N, 2N); for
    ''' example, 4 gives 7, 4, 8, the same numbers Putoutmultiplebaselines passes to AddSymbol for
    ''' that baseline.
    ''' </summary>
    Public Sub Setlegendentry(ByVal imultbaseX As Integer, ByVal rowMultbaseX As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        ' These locals are unrelated to the caller's row9 and row10; here they hold the start and
        ' finish symbol numbers.
        Dim row9 As Integer
        Dim row10 As Integer
        Dim SymbolTag As String

        ''''SymbolTag is the text to be installed for the legend entry for this baseline for Current Plan or this baseline X
        If imultbaseX = 0 Then
            SymbolTag = "Baseline"
        Else
            SymbolTag = "Baseline " & imultbaseX

        End If
        nLegendEntry = nLegendEntry + 1
        With ObjMilestones
            row9 = rowMultbaseX * 2 - 1
            row10 = rowMultbaseX * 2

            .setlegendsymbology(nLegendEntry, row9, rowMultbaseX, row10)
            .setlegendtext(nLegendEntry, SymbolTag)
        End With
    End Sub


    ''' <summary>
    ''' Leaves a single left column showing the name, with every other left slot and all ten right
    ''' slots set to "none". errortext moves from "start" to "finish" only if every assignment ran.
    ''' </summary>
    Public Sub Resetcolumns()
        FNname = "resetcolumns"
        errortext = "start"
        ColumnLeft(1) = "name"
        ColumnLeft(2) = "none"
        ColumnLeft(3) = "none"
        ColumnLeft(4) = "none"
        ColumnLeft(5) = "none"
        ColumnLeft(6) = "none"
        ColumnLeft(7) = "none"
        ColumnLeft(8) = "none"
        ColumnLeft(9) = "none"
        ColumnLeft(10) = "none"
        ColumnRight(1) = "none"
        ColumnRight(2) = "none"
        ColumnRight(3) = "none"
        ColumnRight(4) = "none"
        ColumnRight(5) = "none"
        ColumnRight(6) = "none"
        ColumnRight(7) = "none"
        ColumnRight(8) = "none"
        ColumnRight(9) = "none"
        ColumnRight(10) = "none"
        errortext = "finish"
    End Sub


    ''' <summary>
    ''' Draws one row per eligible task from ObjProject.Tasks: percent complete in column 2, the
    ''' name in column 3, and a bar or "Not Started" symbol against a fixed 2001 window. A task is
    ''' skipped when SelectionFlag is longer than 3 characters and TaskSelectFlag rejects it, or
    ''' when it is inactive. When Checkforescapekey returns True, the procedure returns at once.
    ''' </summary>
    Public Sub Putoutpercentagebars(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        ''''This moves lines on the schedule to a new page when the maximum lines per page is reached

        Dim objtask As MSProject.Task
        Dim newpage As Integer
        Dim startdate As String
        Dim finishdate As String
        Dim i(128) As Integer
        '-----------------------------------------------------------
        Dim temp As String
        Dim percentage As Integer
        Dim datenumb As Integer
        '-----------------------------------------------------------

        datenumb = GetDateFormat(ObjMilestones)
        errortext = "start"
        ' The count loop applies the same skip rules as the drawing loop, so taskcount matches the
        ' rows drawn. Every entry is counted first, and only non-Nothing skipped tasks are taken
        ' off, so a Nothing entry stays counted. The drawing loop likewise lets a Nothing entry
        ' keep its row.
        taskcount = 0

        For Each objtask In ObjProject.Tasks
            '--------------------------------------------------------------------------------------------------
            ''''Calculate the total number of tasks
            If Checkforescapekey(ObjProject, ObjMilestones) = True Then Exit Sub
            taskcount = taskcount + 1

            If objtask IsNot Nothing Then
                If Len(SelectionFlag) >
                 3 And TaskSelectFlag(objtask) = False Then
                    taskcount = taskcount - 1
                ElseIf objtask.Active = False Then
                    taskcount = taskcount - 1
                End If
            End If
        Next 'task

        ' Setup errors are swallowed, so drawing goes ahead with whatever settings did take
        ' effect.
        Try
            ObjMilestones.setcolumnproperty(1, "hidden", "yes")
            ' The window runs from 1 January to 10 April 2001, which is 100 days counting both
            ' ends. Case 0 writes it month first, case 1 day first, and case 2 year first. Any
            ' other value keeps the month-first strings set here.
            startdate = "1/1/2001"
            finishdate = "4/10/2001"
            datenumb = GetDateFormat(ObjMilestones)
            Select Case datenumb

                Case 0
                    startdate = "1/1/2001"
                    finishdate = "4/10/2001"
                Case 1
                    startdate = "1/1/2001"
                    finishdate = "10/4/2001"
                Case 2
                    startdate = "2001/1/1"
                    finishdate = "2001/4/10"
                Case Else
            End Select
            ObjMilestones.setstartandenddates(startdate,
           finishdate)
            ObjMilestones.SetDateHeading(1, "custom", 1)

            ObjMilestones.SetDateHeading(2, "daily", 3)

            newpage = 1
            currentpage = 1

            ObjMilestones.use20columns()
            '''''Get rid of the legend container if it is not used.
            If iShowLegend = 0 Then
                ObjMilestones.SetLegendHeight(0.0)
            End If

        Catch ex As Exception
            '''''Do nothing
        End Try

        Try
            LinesPerPage = SmartStringToInt(ObjMilestones.getlinesperpage, 10)

            ObjMilestones.ResetEscapeKey()
            ' bcanceltasks is cleared here; if it is True when a task comes up, the drawing loop
            ' stops.
            bcanceltasks = False
        Catch ex As Exception
            Logerrormessage("E2", "putoutpercentagebars")

        End Try

        '''''number of rows on the schedule
        numberofrows = ObjProject.Tasks.Count


        ' numberofrows counts every task, skipped ones too, and only feeds the status text. The
        ' "last task" marker goes in column 1, hidden above, at row taskcount. That equals the
        ' last drawn row only when currentrow enters the loop at 0, since it is not reset in this
        ' procedure.
        If taskcount > 0 Then
            ObjMilestones.putcell(taskcount, 1, "last task")
        End If

        ' currentrow is raised before the checks and lowered again for a skipped task, so a
        ' skipped task uses no row. A Nothing entry, or a task that throws in this first block,
        ' keeps its row.
        For Each objtask In ObjProject.Tasks
            Try
                '--------------------------------------------------------------------------------------------------
                currentrow = currentrow + 1
                currenttask = currentrow
                ' Leaving the loop this way still reaches the final errortext update.
                If bcanceltasks = True Then Exit For


                ''''Support object model selections
                '''''-----------------------------------------------------------------------
                If objtask IsNot Nothing Then
                    If Len(SelectionFlag) >
                     3 And TaskSelectFlag(objtask) = False Then
                        currentrow = currentrow - 1
                        GoTo ProcEnd
                    ElseIf objtask.Active = False Then
                        currentrow = currentrow - 1
                        GoTo ProcEnd
                    End If

                    If Checkforescapekey(ObjProject, ObjMilestones) = True Then Exit Sub


                    ' Tags for the row are written before its name and outline level.
                    Putouttaskcelltags(currentrow, objtask, ObjProject, ObjMilestones)
                    ObjMilestones.putcell(currentrow, 3, objtask.Name)

                    SetFixOutlineLevel(currentrow, objtask.OutlineLevel, ObjProject, ObjMilestones)
                    hyperlinkstring = objtask.HyperlinkAddress
                Else
                    GoTo ProcEnd
                End If
            Catch ex As Exception
                '''''Error on writing the task name and outline level
                Logerrormessage("E1", "putoutpercentagebars")
                GoTo ProcEnd
            End Try

            Try
                ''''get the progress value and display it as a Gantt bar on the schedule plus the percentage
                '''''next to the bar in a cell.
                Refreshstatusform("Task:" & currentrow & " of: " & numberofrows, ObjMilestones)

                ' Column 2 receives the percent as text.
                percentage = objtask.PercentComplete

                ObjMilestones.putcell(currentrow, 2, CStr(percentage))
                ' temp is 1 January 2001 in the active order; cases 0 and 1 share one string
                ' because the day and the month are both 1.
                temp = "1/1/2001"


                Select Case datenumb

                    Case 0
                        temp = "1/1/2001"
                    Case 1
                        temp = "1/1/2001"
                    Case 2
                        temp = "2001/1/1"
                    Case Else
                End Select

                ' A task above 0 percent gets a bar that starts at temp and is passed its percent
                ' with the unit "Day"; 40 percent passes 40, against the 100-day window set above.
                ' A task at 0 gets a "Not Started" symbol on the same date instead.
                If objtask.PercentComplete > 0 Then
                    ''''Draw a Gantt bar based on percent complete value
                    percentage = objtask.PercentComplete
                    ObjMilestones.addtaskusingduration(currentrow, temp, 3, 2, 0, 4, percentage, "Day")
                Else
                    '''No progress yet made on this task
                    ObjMilestones.AddSymbol(currentrow, temp, 5, 0, 0, 0, 0, 0, 0, 0, "Not Started")

                End If
            Catch ex As Exception
                '''''Error on drawing the time phased percent complete bar for this task
                Logerrormessage("E2", "putoutpercentagebars")
                ' Jumping to ProcEnd here also skips the page check for this row.
                GoTo ProcEnd
            End Try

            Try
                ''''In case the page number changed after this operation, update the current page
                ''''selected in the project afterward.
                errortext = "newpage"
                ' A page is changed only after the previous page is full.
                ' With 10 lines per page, rows 1–10 give page 1, rows 11–20 give page 2 and rows
                ' 21–30 give page 3. The page only ever moves forward. A LinesPerPage of 0 makes
                ' the integer division throw, and the catch logs E3.
                newpage = (currentrow - 1) \ LinesPerPage + 1
                If newpage > currentpage Then

                    ' currentpage is 1 after setup, so with 10 lines per page the first call comes
                    ' at row 11, asking for page 2.
                    ObjMilestones.setcurrentpage(newpage)
                    currentpage = newpage
                End If

            Catch ex As Exception
                Logerrormessage("E3", "putoutpercentagebars")

            End Try


' Every skip lands here, just before Next.
ProcEnd:
        Next 'task
        ' Reached when the loop ends or bcanceltasks stops it, but not after a return on the
        ' escape check.
        errortext = "finish"
    End Sub

End Module

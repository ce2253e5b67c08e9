Imports Microsoft.Office.Interop

Partial Public Module MPCCodedSummary

    ''' <summary>
    ''' Project twin of PutOutSingleRowUsingNumberedSymbologyforCodedSymbolsAndBarsXML: draws one MS
    ''' Project task on chart row absoluterow with the numbered symbology symbologytype (1 to 12), in
    ''' the column pair of toolbox row Toolbox_Row (baselines go on the next pair). tagwith names the
    ''' task field whose value tags the symbols; StatusField is the status field (the coded symbols and
    ''' bars one, or the link dialog's statusdatefield for Link Task Row). The row is sorted and
    ''' refreshed afterwards.
    ''' </summary>
    Public Sub PutOutSingleRowUsingNumberedSymbologyforCodedSymbolsAndBars(ByVal Toolbox_Row As Integer, ByVal tagwith As String, ByVal symbologytype As Integer, ByVal absoluterow As Integer, ByVal tsk As MSProject.Task, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object, Optional ByVal StatusField As String = Nothing)

        ' Only Nothing triggers the fallback to the shared coded symbols and bars status field.
        ' Any string the caller passes, including the link dialog's status date field, is used
        ' exactly as given.
        If StatusField Is Nothing Then StatusField = codedsymbolsandbarsStatusField

        ' Holds the number of symbols already on the row before this call. Every symbol index
        ' passed to setsymbolproperty below counts from it, so the first symbol added here is
        ' nmilesonrow + 1, the second nmilesonrow + 2, and so on. These indexes assume that each
        ' AddSymbol lands at the end of the row.
        Dim nmilesonrow As Integer

        Dim currentpageofrow As Integer

        Dim Taskstartmark As String
        Dim Taskfinishmark As String
        Dim Taskbaselinefinishmark As String
        Dim Taskbaselinestartmark As String
        Dim tasksstatusvalue As String

        Dim Colstart As Integer
        Dim Colfinish As Integer

        Dim startpercent As Double

        Dim righttext As String
        Dim righttext2 As String
        Dim righttext3 As String
        Dim lefttext As String
        Dim lefttext2 As String
        Dim lefttext3 As String

        Dim NoteColumn As String

        Dim StartHour As Integer
        Dim startmin As Integer
        Dim finishhour As Integer
        Dim finishmin As Integer

        Dim Baselinestarthour As Integer
        Dim Baselinestartmin As Integer
        Dim Baselinefinishhour As Integer
        Dim Baselinefinishmin As Integer

        Dim Actualstarthour As Integer
        Dim actualmin As Integer

        Dim exceldatevalue As String

        Dim dtDate As String

        ' Hours start at 0, and the minute variables are Integer and default to 0. When
        ' IgnoreTimes is set, or a date is missing, the symbol is therefore placed at 0:00.
        StartHour = 0
        finishhour = 0
        Baselinestarthour = 0
        Baselinefinishhour = 0
        Actualstarthour = 0

        Try
            ' Times are read from the task only when IgnoreTimes is 0. Otherwise every symbol
            ' drawn from these variables keeps hour 0 and minute 0.
            If IgnoreTimes = 0 Then

                finishhour = Hour(tsk.Finish)
                finishmin = Minute(tsk.Finish)
                StartHour = Hour(tsk.Start)
                startmin = Minute(tsk.Start)

                ' Baseline and actual times are read only when the field holds a real date. A task
                ' with no baseline or no actual start keeps 0:00 for those symbols instead of
                ' failing on Hour.
                If SmarterIsDate(tsk.BaselineStart) Then
                    Baselinestarthour = Hour(tsk.BaselineStart)
                    Baselinestartmin = Minute(tsk.BaselineStart)
                End If

                If SmarterIsDate(tsk.ActualStart) Then
                    Actualstarthour = Hour(tsk.ActualStart)
                    actualmin = Minute(tsk.ActualStart)
                End If

                If SmarterIsDate(tsk.BaselineFinish) Then
                    Baselinefinishhour = Hour(tsk.BaselineFinish)
                    Baselinefinishmin = Minute(tsk.BaselineFinish)
                End If
            End If

        Catch ex As Exception

            ' If reading a time throws, E1a is logged and drawing still goes ahead. Any hour or
            ' minute not yet read when the throw happened stays at 0.
            dtDate = "E1a"
            Logerrormessage(dtDate, "PutOutSingleRowUsingNumberedSymbologyforCodedSymbolsAndBars")

        End Try

        With ObjMilestones
            Try
                ' Updates the shared currentpage from the chart. The value is 1 when the page
                ' can't be read as a number.
                currentpage = SmartStringToInt(CStr(.getcurrentpage), 1)

                ' The three text lines and the note for the finish side are all resolved from the
                ' configured task fields before any symbol is added. FinishSymbolNoteString and
                ' StartSymbolNoteString are module-level, so each call overwrites them.
                righttext = GetSymbolNoteorText(FinishSymbolTextLine1, tsk, ObjProject, ObjMilestones)
                righttext2 = GetSymbolNoteorText(FinishSymbolTextLine2, tsk, ObjProject, ObjMilestones)
                righttext3 = GetSymbolNoteorText(FinishSymbolTextLine3, tsk, ObjProject, ObjMilestones)
                FinishSymbolNoteString = GetSymbolNoteorText(FinishSymbolNoteField, tsk, ObjProject, ObjMilestones)

                lefttext = GetSymbolNoteorText(StartSymbolTextLine1, tsk, ObjProject, ObjMilestones)
                lefttext2 = GetSymbolNoteorText(StartSymbolTextLine2, tsk, ObjProject, ObjMilestones)
                lefttext3 = GetSymbolNoteorText(StartSymbolTextLine3, tsk, ObjProject, ObjMilestones)
                StartSymbolNoteString = GetSymbolNoteorText(StartSymbolNoteField, tsk, ObjProject, ObjMilestones)

                ' When the chart reports fewer lines than absoluterow, a placeholder is written
                ' into column 20 of that row and the row is refreshed. This happens before the
                ' row's page and symbol count are read. A line count that can't be read is taken
                ' as 10.
                If SmartStringToInt(CStr(.GetNumberOfLines), 10) < absoluterow Then
                    .putcell(absoluterow, 20, "xxxx")
                    .refreshtask(absoluterow)
                End If

                ' Reads the page that holds the row, or 1 when the value can't be read.
                currentpageofrow = SmartStringToInt(CStr(.getpageoftaskline(absoluterow)), 1)

                nmilesonrow = SmartStringToInt(CStr(.getnumberofsymbolsinline(absoluterow)), 0)
                ' A row that already has more than 496 symbols gets nothing. The method returns
                ' before the import counter, the sort and the refresh. A row at 496 or fewer gets
                ' at most four more symbols from any case below, so it ends at no more than 500.
                If nmilesonrow > 496 Then
                    Exit Sub
                End If

                ' The value of the tagwith field tags every symbol. GetSymbolTagString combines it
                ' with the symbol's role (start, finish, baselinestart, baselinefinish) and that
                ' side's text and note fields, so each symbol carries its own tag.
                tasksstatusvalue = GetTaskValue(tsk, tagwith, ObjProject, ObjMilestones)
                Taskfinishmark = GetSymbolTagString(tasksstatusvalue, "finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, FinishSymbolNoteField)
                Taskstartmark = GetSymbolTagString(tasksstatusvalue, "start", StartSymbolTextLine1, StartSymbolTextLine2, StartSymbolTextLine3, StartSymbolNoteField)

                Taskbaselinefinishmark = GetSymbolTagString(tasksstatusvalue, "baselinefinish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, FinishSymbolNoteField)
                Taskbaselinestartmark = GetSymbolTagString(tasksstatusvalue, "baselinestart", StartSymbolTextLine1, StartSymbolTextLine2, StartSymbolTextLine3, StartSymbolNoteField)

                ' NoteColumn uses the status field as the role, with every text field set to
                ' "none". It tags the status-position symbol that cases 9 and 12 place between
                ' start and finish.
                NoteColumn = GetSymbolTagString(tasksstatusvalue, StatusField, "none", "none", "none", "none")

                Dim baselinefinishpercent As String
                baselinefinishpercent = GetSymbolTagString(tasksstatusvalue, "baselinefinish", "none", "none", "none", "none")

                Dim baselinestartpercent As String
                baselinestartpercent = GetSymbolTagString(tasksstatusvalue, "baselinestart", "none", "none", "none", "none")

                ' Each toolbox row owns a pair of columns, the start symbol first and then the
                ' finish symbol. For example, Toolbox_Row 3 gives columns 5 and 6. The baseline
                ' symbols then use 7 and 8, the pair of toolbox row 4.
                Colstart = Toolbox_Row * 2 - 1
                Colfinish = Toolbox_Row * 2

                ' Rows from 33 upwards would pass column 64, so they all share the last pair, 63
                ' and 64. For example, Toolbox_Row 40 would give 79 and 80 but is held at 63 and
                ' 64.
                If Colstart > 63 Then
                    Colstart = 63
                    Colfinish = 64
                End If

                ' A single space marks "no status date". SmarterIsDate rejects it, so cases 9 and
                ' 12 fall back to the task start when this value is never replaced.
                exceldatevalue = " "

                ' When StatusField is a status date field, its value becomes the status position.
                ' The percent drawn on the bars then comes from the task's %complete. Otherwise
                ' StatusField itself supplies the percent.
                If Isstatusdatefield(StatusField) = True Then
                    exceldatevalue = GetTaskValue(tsk, StatusField, ObjProject, ObjMilestones)
                    ' A status date that StatusDatePlausible rejects is logged with the task's
                    ' unique id and dropped back to " ". It is also counted in mCSBStatusIgnored,
                    ' so the task is drawn as if it had no status date.
                    If StatusDatePlausible(exceldatevalue, tsk.Start, tsk.Finish) = False Then
                        Logthis("status date " & Trim(exceldatevalue & "") & " in " & StatusField & " is more than a year outside task " & tsk.UniqueID _
                        & " -- ignored", "PutOutSingleRowUsingNumberedSymbologyforCodedSymbolsAndBars", ObjMilestones)
                        exceldatevalue = " "
                        mCSBStatusIgnored = mCSBStatusIgnored + 1
                    End If

                    startpercent = Getpercentcompletevalue("%complete", tsk, ObjProject, ObjMilestones)
                Else
                    startpercent = Getpercentcompletevalue(StatusField, tsk, ObjProject, ObjMilestones)
                End If

                ' The symbologytype picks which of the task's dates become symbols. A value
                ' outside 1 to 12 adds nothing, but the task is still counted, and the row is
                ' still sorted and refreshed below.
                Select Case symbologytype

                    ' Finish only. The symbol added is nmilesonrow + 1, and it is filled from the
                    ' status percent, with 100PercentNeededToFillMilestones set on it.
                    Case Is = 1

                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colfinish, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "100PercentNeededToFillMilestones", 1)
                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)

                    ' Start only. The status percent goes on the start symbol, nmilesonrow + 1.
                    Case Is = 2

                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colstart, Toolbox_Row, 0, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)

                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)
                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                    ' Start and finish as separate symbols at nmilesonrow + 1 and + 2. Both carry
                    ' the status percent. Only the finish gets 100PercentNeededToFillMilestones.
                    Case Is = 3
                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colstart, Toolbox_Row, 0, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)

                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colfinish, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "100PercentNeededToFillMilestones", 1)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", startpercent)

                    ' The same start and finish as case 3. When the task has a baseline start
                    ' date, a baseline start and finish pair follows on the next toolbox row's
                    ' columns as symbols + 3 and + 4.
                    Case Is = 4
                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colstart, Toolbox_Row, 0, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)

                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colfinish, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "100PercentNeededToFillMilestones", 1)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", startpercent)

                        If SmarterIsDate(tsk.BaselineStart) = True Then

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineStart)), Colstart + 2, Toolbox_Row + 1, 0, 0, 0, 0, Baselinestarthour, Baselinestartmin, lefttext, lefttext2, lefttext3, Taskbaselinestartmark)
                            ' Baseline symbols are always drawn at 100 percent, whatever the
                            ' task's progress.
                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "Percent1Override", 100)

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineFinish)), Colfinish + 2, Toolbox_Row + 1, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)

                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "Percent1Override", 100)

                        End If

                    ' Like case 3, but the fifth argument of the start symbol (the one
                    ' CodedPutDate names barto) is nmilesonrow + 2. That is the index the finish
                    ' symbol is about to take, so the start is joined to its finish.
                    Case Is = 5
                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)

                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colfinish, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "100PercentNeededToFillMilestones", 1)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", startpercent)

                    ' Baseline only. Nothing is added when the task has no baseline start date.
                    ' Otherwise both baseline symbols are joined and drawn at 100 percent.
                    Case Is = 6
                        If SmarterIsDate(tsk.BaselineStart) = True Then
                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineStart)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, Baselinestarthour, Baselinestartmin, lefttext, lefttext2, lefttext3, Taskbaselinestartmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineFinish)), Colfinish, Toolbox_Row, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                            .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", 100)
                            .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 100)
                        End If

                    ' Current finish against baseline finish. The current finish takes the pair's
                    ' start column and is joined to the baseline finish, nmilesonrow + 2. The
                    ' current finish carries the status percent and the baseline finish 100
                    ' percent. Without a baseline start date nothing is added.
                    Case Is = 7
                        If SmarterIsDate(tsk.BaselineStart) = True Then
                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineFinish)), Colfinish, Toolbox_Row, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                            .setsymbolproperty(absoluterow, nmilesonrow + 1, "100PercentNeededToFillMilestones", 1)
                            .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)

                            .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 100)
                        End If

                    ' Like case 5, with the start joined to the finish. A baseline pair may follow
                    ' on the next toolbox row, and its start is joined to its own finish,
                    ' nmilesonrow + 4.
                    Case Is = 8
                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)

                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colfinish, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "100PercentNeededToFillMilestones", 1)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", startpercent)

                        If SmarterIsDate(tsk.BaselineStart) = True Then

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineStart)), Colstart + 2, Toolbox_Row + 1, nmilesonrow + 4, 0, 0, 0, Baselinestarthour, Baselinestartmin, lefttext, lefttext2, lefttext3, Taskbaselinestartmark)

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineFinish)), Colfinish + 2, Toolbox_Row + 1, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)

                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "Percent1Override", 100)
                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "Percent1Override", 100)

                        End If

                    ' Progress view: start, then a status-position symbol, then finish, each
                    ' joined to the next. The first segment is drawn at 100 percent and the second
                    ' at 0, so the bar reads as done up to the status point.
                    Case Is = 9

                        If Isstatusdatefield(StatusField) = True Then

                            ' This branch needs both an actual start and a status date that
                            ' survived the plausibility check. The start symbol is then placed at
                            ' the actual start, with the time forced to 0:00.
                            If SmarterIsDate(tsk.ActualStart) And SmarterIsDate(exceldatevalue) Then

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.ActualStart)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, 0, 0, lefttext, lefttext2, lefttext3, Taskstartmark)

                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                                .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", 100)

                                ' The status symbol goes on the status date only when that date
                                ' falls after the actual start. For example, a status date 10 days
                                ' later gives 10 > 0. A status date on or before the actual start
                                ' puts the status symbol on the actual start instead, so the done
                                ' segment has no length.
                                If CInt(DateDiff("d", FormatTheDateString(ObjMilestones, CDate(tsk.ActualStart)), FormatTheDateString(ObjMilestones, CDate(exceldatevalue)))) > 0 Then
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(exceldatevalue)), Colfinish, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, 0, 0, "", "", "", NoteColumn)
                                    .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 0)
                                Else
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.ActualStart)), Colstart, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, 0, 0, "", "", "", NoteColumn)
                                    .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 0)
                                End If

                                ' The finish closes the chain. It is added last, so it is symbol
                                ' nmilesonrow + 3.
                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colstart, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                            Else

                                ' Used when there is no actual start or no usable status date. The
                                ' chain starts at the planned start instead.
                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)
                                .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", 100)

                                ' With a usable status date but no actual start, the status symbol
                                ' still marks the status date. With no status date, it sits on the
                                ' task start with a plain start tag and no text, so the done
                                ' segment has no length.
                                If SmarterIsDate(exceldatevalue) Then
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(exceldatevalue)), Colfinish, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, 0, 0, "", "", "", NoteColumn)
                                Else
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colfinish, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, StartHour, startmin, "", "", "", GetSymbolTagString(tasksstatusvalue, "start", "none", "none", "none", "none"))
                                End If

                                .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 0)

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colstart, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                            End If

                        Else
                            ' Not a status date field. Only start and finish are added, with the
                            ' start joined to the finish at nmilesonrow + 2.
                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                            ' The percent is applied only when a status field is named and the
                            ' value lies from 0 to 100. A "none" field, or a percent outside that
                            ' range, leaves the start symbol's own fill.
                            If LCase(StatusField) <> "none" Then
                                If startpercent >= 0 And startpercent <= 100 Then
                                    .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)
                                End If
                            End If

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colstart, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                        End If

                    ' Same layout as case 4, but each baseline symbol is also linked horizontally
                    ' back to its current counterpart.
                    Case Is = 10

                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)

                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colfinish, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "100PercentNeededToFillMilestones", 1)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", startpercent)

                        If SmarterIsDate(tsk.BaselineStart) = True Then

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineStart)), Colstart + 2, Toolbox_Row + 1, 0, 0, 0, 0, Baselinestarthour, Baselinestartmin, lefttext, lefttext2, lefttext3, Taskbaselinestartmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "Percent1Override", 100)
                            ' The baseline start, nmilesonrow + 3, is linked to the current start,
                            ' nmilesonrow + 1. The connector type comes from the next toolbox row,
                            ' Toolbox_Row + 1. Baseline finish + 4 is linked to current finish + 2
                            ' the same way below.
                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "HorizontalConnection", nmilesonrow + 1, 2)
                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "HorizontalConnectorType", Toolbox_Row + 1, 2)

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineFinish)), Colfinish + 2, Toolbox_Row + 1, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "Percent1Override", 100)

                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "HorizontalConnection", nmilesonrow + 2, 2)
                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "HorizontalConnectorType", Toolbox_Row + 1, 2)
                        End If

                    ' Reverses case 10. The baseline pair takes the main columns at 100 percent,
                    ' and the current start and finish move to the next toolbox row's pair.
                    ' Nothing is drawn without a baseline start date.
                    Case Is = 11

                        If SmarterIsDate(tsk.BaselineStart) = True Then
                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineStart)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, Baselinestarthour, Baselinestartmin, lefttext, lefttext2, lefttext3, Taskbaselinestartmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                            .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", 100)

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineFinish)), Colfinish, Toolbox_Row, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)

                            .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 100)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                            ' The current start, nmilesonrow + 3, carries the status percent and
                            ' is linked to the baseline start, + 1. The current finish, + 4, is
                            ' linked to the baseline finish, + 2, and also gets
                            ' 100PercentNeededToFillMilestones.
                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colstart + 2, Toolbox_Row + 1, 0, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)

                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "Percent1Override", startpercent)
                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)
                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "HorizontalConnection", nmilesonrow + 1, 2)
                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "HorizontalConnectorType", Toolbox_Row + 1, 2)

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colfinish + 2, Toolbox_Row + 1, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "100PercentNeededToFillMilestones", 1)

                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "Percent1Override", startpercent)

                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "HorizontalConnection", nmilesonrow + 2, 2)
                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "HorizontalConnectorType", Toolbox_Row + 1, 2)
                        End If

                    ' The progress chain of case 9, drawn by the same branches, followed by the
                    ' baseline pair when the task has a baseline start date.
                    Case Is = 12

                        If Isstatusdatefield(StatusField) = True Then

                            If SmarterIsDate(tsk.ActualStart) And SmarterIsDate(exceldatevalue) Then

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.ActualStart)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, 0, 0, lefttext, lefttext2, lefttext3, Taskstartmark)

                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                                .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", 100)

                                If CInt(DateDiff("d", FormatTheDateString(ObjMilestones, CDate(tsk.ActualStart)), FormatTheDateString(ObjMilestones, CDate(exceldatevalue)))) > 0 Then
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(exceldatevalue)), Colfinish, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, 0, 0, "", "", "", NoteColumn)
                                    .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 0)
                                Else
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.ActualStart)), Colstart, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, 0, 0, "", "", "", NoteColumn)
                                    .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 0)
                                End If

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colstart, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                            Else

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)
                                .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", 100)

                                If SmarterIsDate(exceldatevalue) Then
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(exceldatevalue)), Colfinish, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, 0, 0, "", "", "", NoteColumn)
                                Else
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colfinish, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, StartHour, startmin, "", "", "", GetSymbolTagString(tasksstatusvalue, "start", "none", "none", "none", "none"))
                                End If

                                .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 0)

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colstart, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                            End If

                        Else

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Start)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                            If LCase(StatusField) <> "none" Then
                                If startpercent >= 0 And startpercent <= 100 Then
                                    .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)
                                End If
                            End If

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.Finish)), Colstart, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                        End If

                        ' The baseline pair is added after whichever progress branch ran. The
                        ' baseline start is joined to nmilesonrow + 4, and both baseline symbols
                        ' are set to 100 percent.
                        If SmarterIsDate(tsk.BaselineStart) = True Then

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineStart)), Colstart + 2, Toolbox_Row + 1, nmilesonrow + 4, 0, 0, 0, Baselinestarthour, Baselinestartmin, lefttext, lefttext2, lefttext3, Taskbaselinestartmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(tsk.BaselineFinish)), Colfinish + 2, Toolbox_Row + 1, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "Percent1Override", 100)
                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "Percent1Override", 100)

                        End If
                End Select

            Catch ex As Exception

                ' A failure partway through a case logs E5 and leaves any symbols already added on
                ' the row. The count, sort and refresh below still run.
                dtDate = "E5"
                Logerrormessage(dtDate, "PutOutTasksCodedSymbolsAndBars")

            End Try

            ' Counts the task as imported even when drawing failed above. Only the early return
            ' for a full row skips this.
            NTotalTasksImported = NTotalTasksImported + 1

            Try
                ' Sorting waits until every symbol has been added and styled. Any index such as
                ' nmilesonrow + 2 is used while the symbols still sit in the order they were
                ' added. A failing sort or refresh is logged and does not stop the caller.
                .sortsymbols(absoluterow)
                .refreshtask(absoluterow)

            Catch ex As Exception
                dtDate = "Exception: " & ex.Message
                Logerrormessage(dtDate, "MPCCodedSummary")

            End Try

        End With
    End Sub

End Module

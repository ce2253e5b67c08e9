Partial Public Module MPCCodedSummaryXML


    ''' <summary>
    ''' Draws one task, the index ntask into the xml lookups, on chart row absoluterow of
    ''' ObjMilestones. ObjMilestones is typed Object, so every member call on it is late-bound
    ''' and resolved at run time. symbologytype picks one of twelve layouts. Any other value
    ''' adds no symbols, but the task is still counted, sorted and refreshed. Toolbox_Row picks
    ''' the column pair, and tagwith names the task field whose value picks the tag strings.
    ''' </summary>
    Public Sub PutOutSingleRowUsingNumberedSymbologyforCodedSymbolsAndBarsXML(ByVal Toolbox_Row As Integer, ByVal tagwith As String, ByVal symbologytype As Integer, ByVal absoluterow As Integer, ByVal ObjMilestones As Object, ByVal ntask As Integer)

        'symbologytype is a number between 1 and 12, giving the details of this task's symbology

        Dim nmilesonrow As Integer
        'as we go through each task, this number will tell us how many milestones (& symbols) are already on the task row

        Dim currentpageofrow As Integer

        Dim Taskstartmark As String
        Dim Taskfinishmark As String
        Dim Taskbaselinefinishmark As String
        Dim Taskbaselinestartmark As String
        Dim tasksstatusvalue As String

        Dim Colstart As Integer
        'the columns that the milestones go in (leftstart = display toolbox star, rightstart = display toolbox finish
        Dim Colfinish As Integer
        'the columns that the milestones go in (leftfinish = display toolbox star, rightfinish = display toolbox finish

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

        ' Hours are reset so that a skipped read passes 0 to AddSymbol. A read is skipped when
        ' times are ignored or when there is no baseline or actual date. Minutes rely on the
        ' Integer default of 0.
        StartHour = 0
        finishhour = 0
        Baselinestarthour = 0
        Baselinefinishhour = 0
        Actualstarthour = 0


        Try
            ' When IgnoreTimes is nonzero, every hour and minute stays 0. All symbols are then
            ' placed at hour 0 of their date.
            If IgnoreTimes = 0 Then
                'This tests the global variable to see whether we should ignore the times
                'Ignoretimes is normally set to ignore until requested not to ignore

                finishhour = Hour(xmlFinishDate(ntask))
                'Get the hours & minutes for the start and finish milestones
                finishmin = Minute(xmlFinishDate(ntask))
                StartHour = Hour(xmlStartDate(ntask))
                startmin = Minute(xmlStartDate(ntask))


                'We have different hours and min variables for each baseline milestone.

                'If there's a start variance, get the baseline hour and min
                If SmarterIsDate(xmlBaselineStartDate(ntask)) Then
                    Baselinestarthour = Hour(xmlBaselineStartDate(ntask))
                    Baselinestartmin = Minute(xmlBaselineStartDate(ntask))
                End If

                If SmarterIsDate(xmlActualStartDate(ntask)) Then
                    Actualstarthour = Hour(xmlActualStartDate(ntask))
                    actualmin = Minute(xmlActualStartDate(ntask))
                End If


                If SmarterIsDate(xmlBaselineFinishDate(ntask)) Then
                    Baselinefinishhour = Hour(xmlBaselineFinishDate(ntask))
                    Baselinefinishmin = Minute(xmlBaselineFinishDate(ntask))
                End If
            End If

        Catch ex As Exception

            ' A failure here keeps the hours and minutes already read and leaves the rest at
            ' 0. Drawing still goes ahead with them.
            dtDate = "E1a"
            Logerrormessage(dtDate, "PutOutSingleRowUsingNumberedSymbologyforCodedSymbolsAndBars")

        End Try


        With ObjMilestones
            Try
                ' This writes the module-level currentpage, not the local currentpageofrow.
                ' The value is 1 when the page cannot be read.
                currentpage = SmartStringToInt(CStr(.getcurrentpage), 1)

                'Each task has 3 showable text lines and a note for each end - workout what the milestone text is
                righttext = GetSymbolNoteorTextXML(FinishSymbolTextLine1, ntask, ObjMilestones)
                ' The notes go into the module-level FinishSymbolNoteString and
                ' StartSymbolNoteString. They are overwritten for every task before any note
                ' is attached.
                righttext2 = GetSymbolNoteorTextXML(FinishSymbolTextLine2, ntask, ObjMilestones)
                righttext3 = GetSymbolNoteorTextXML(FinishSymbolTextLine3, ntask, ObjMilestones)
                FinishSymbolNoteString = GetSymbolNoteorTextXML(FinishSymbolNoteField, ntask, ObjMilestones)

                lefttext = GetSymbolNoteorTextXML(StartSymbolTextLine1, ntask, ObjMilestones)
                lefttext2 = GetSymbolNoteorTextXML(StartSymbolTextLine2, ntask, ObjMilestones)
                lefttext3 = GetSymbolNoteorTextXML(StartSymbolTextLine3, ntask, ObjMilestones)
                StartSymbolNoteString = GetSymbolNoteorTextXML(StartSymbolNoteField, ntask, ObjMilestones)

                ' This branch runs when the chart reports fewer lines than absoluterow; 10 is
                ' assumed when the count cannot be read. A placeholder "xxxx" is written to
                ' column 20 of the row, and the row is refreshed before its symbol count is
                ' read.
                If SmartStringToInt(CStr(.GetNumberOfLines), 10) < absoluterow Then
                    .putcell(absoluterow, 20, "xxxx")
                    .refreshtask(absoluterow)
                End If

                currentpageofrow = SmartStringToInt(CStr(.getpageoftaskline(absoluterow)), 1)

                ' This count is read before this call adds anything. The symbols added below
                ' therefore get row indexes nmilesonrow+1, +2, +3 and +4, in the order their
                ' AddSymbol calls run. Every setsymbolproperty index, every bar target passed
                ' as the fifth AddSymbol argument and every HorizontalConnection target relies
                ' on that order. Inserting, removing or reordering one AddSymbol shifts every
                ' index after it. A count that cannot be read is taken as 0.
                nmilesonrow = SmartStringToInt(CStr(.getnumberofsymbolsinline(absoluterow)), 0)
                ' A row already holding 496 symbols still takes this task, and the largest
                ' layouts add four more, giving 500. Past that the sub returns at once.
                ' Nothing is drawn, NTotalTasksImported is not incremented, and the row is
                ' neither sorted nor refreshed.
                If nmilesonrow > 496 Then
                    Exit Sub
                End If

                ' The value of the tagwith field selects the tag string for each symbol kind:
                ' start, finish and the two baselines.
                tasksstatusvalue = GetTaskValuexml(ntask, tagwith, ObjMilestones)
                Taskfinishmark = GetSymbolTagString(tasksstatusvalue, "finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, FinishSymbolNoteField)
                Taskstartmark = GetSymbolTagString(tasksstatusvalue, "start", StartSymbolTextLine1, StartSymbolTextLine2, StartSymbolTextLine3, StartSymbolNoteField)

                Taskbaselinefinishmark = GetSymbolTagString(tasksstatusvalue, "baselinefinish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, FinishSymbolNoteField)
                Taskbaselinestartmark = GetSymbolTagString(tasksstatusvalue, "baselinestart", StartSymbolTextLine1, StartSymbolTextLine2, StartSymbolTextLine3, StartSymbolNoteField)

                ' NoteColumn tags the status milestones in cases 9 and 12. It uses the status
                ' field name as the kind and "none" for every text line.
                NoteColumn = GetSymbolTagString(tasksstatusvalue, codedsymbolsandbarsStatusField, "none", "none", "none", "none")
                'note that the symbolandstatusfield is a global string -- it has the value of whatever coded symbols and bars rule is being executed

                Dim baselinefinishpercent As String
                baselinefinishpercent = GetSymbolTagString(tasksstatusvalue, "baselinefinish", "none", "none", "none", "none")


                Dim baselinestartpercent As String
                baselinestartpercent = GetSymbolTagString(tasksstatusvalue, "baselinestart", "none", "none", "none", "none")

                'Set the imaginary column relationships -- we pretend that the page representation of columns
                'are actually spreadsheet columns that we can access by number

                Colstart = Toolbox_Row * 2 - 1
                ' Each toolbox row owns a pair of columns, so Toolbox_Row 3 gives columns 5
                ' and 6. Baseline symbols pass Toolbox_Row + 1 together with Colstart + 2 and
                ' Colfinish + 2. That is the pair of the next toolbox row, e.g. row 4 gives 7
                ' and 8.
                Colfinish = Toolbox_Row * 2

                ' From Toolbox_Row 33 onward the computed pair would be 65 and 66, so it is
                ' held at 63 and 64.
                If Colstart > 63 Then
                    Colstart = 63
                    Colfinish = 64
                End If


                ' A single space is the value used when the status field is not a status-date
                ' field. A rejected status date is reset to it as well, so the date checks in
                ' cases 9 and 12 see both situations the same way.
                exceldatevalue = " "

                If Isstatusdatefield(codedsymbolsandbarsStatusField) = True Then
                    exceldatevalue = GetTaskValuexml(ntask, codedsymbolsandbarsStatusField, ObjMilestones)
                    ' StatusDatePlausible checks the value against the task's start and
                    ' finish. A rejected date is logged, counted in mCSBStatusIgnored and
                    ' dropped. The task is then drawn as if no status date were given.
                    If StatusDatePlausible(exceldatevalue, xmlStartDate(ntask), xmlFinishDate(ntask)) = False Then
                        Logthis("status date " & Trim(exceldatevalue & "") & " in " & codedsymbolsandbarsStatusField & " is more than a year outside task " & ntask _
                        & " -- ignored", "PutOutSingleRowUsingNumberedSymbologyforCodedSymbolsAndBarsXML", ObjMilestones)
                        exceldatevalue = " "
                        mCSBStatusIgnored = mCSBStatusIgnored + 1
                    End If

                    ' A status-date field holds a date, not a percent, so the percent comes
                    ' from "%complete" instead. For any other field the status field itself
                    ' supplies the percent.
                    startpercent = XmlPercentValue(ntask, "%complete", ObjMilestones)
                    'get percent complete value from the xml
                Else
                    startpercent = XmlPercentValue(ntask, codedsymbolsandbarsStatusField, ObjMilestones)
                End If


                'Now we know what line we're going down, where the task margin is and the count of milestones on the row


                Select Case symbologytype


                    ' One symbol at nmilesonrow+1, the finish date in Colfinish. The fifth
                    ' argument is 0, so no bar is linked.
                    Case Is = 1
                        'Milestone only (no bar) from finish

                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colfinish, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                        'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                        'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4
                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                        ' The only symbol added here carries both the fill flag and the task
                        ' percent.
                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "100PercentNeededToFillMilestones", 1)
                        'Sets the first symbol in a group to count
                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)
                        'put the status percent completed onto the first bar
                        'remember that startpercent and finish percent are actually the same thing.

                    Case Is = 2
                        'Milestone only (no bar) from start

                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colstart, Toolbox_Row, 0, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                        'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                        'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)
                        'put the status percent completed onto the first bar
                        'remember that startpercent and finish percent are actually the same thing.
                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                    ' Start at +1 and finish at +2, with no bar linking them. The percent goes
                    ' on both symbols, but only the finish gets the
                    ' 100PercentNeededToFillMilestones flag.
                    Case Is = 3
                        'Milestones from start and finish
                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colstart, Toolbox_Row, 0, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                        'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                        'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)
                        'put the note field value into ther firstsymbol

                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)
                        'put the status percent completed onto the first bar
                        'remember that startpercent and finish percent are actually the same thing.


                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colfinish, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                        'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                        'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                        ' The finish is the second symbol added in this case, hence +2.
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "100PercentNeededToFillMilestones", 1)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", startpercent)
                        'put the status percent completed onto the first bar
                        'remember that startpercent and finish percent are actually the same thing.

                    Case Is = 4
                        'Bar from start and milestone from finish
                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colstart, Toolbox_Row, 0, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                        'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                        'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)
                        'put the note field value into ther firstsymbol

                        'As we're also putting percent complete values against the bar, might as well do it here too
                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)


                        ' The start added above is +1, so this finish is +2. The optional
                        ' baselines that follow are +3 and +4.
                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colfinish, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                        'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                        'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "100PercentNeededToFillMilestones", 1)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", startpercent)
                        'put the status percent on the finish milestone too as the bar symbol is zero length!

                        If SmarterIsDate(xmlBaselineStartDate(ntask)) = True Then

                            'Got a baseline start
                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineStartDate(ntask)), Colstart + 2, Toolbox_Row + 1, 0, 0, 0, 0, Baselinestarthour, Baselinestartmin, lefttext, lefttext2, lefttext3, Taskbaselinestartmark)
                            ' The baseline start is +3, shown complete, on the next toolbox
                            ' row's column pair. Both baselines depend only on the baseline
                            ' start date being present.
                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "Percent1Override", 100)
                            'baselines are shown as 100% complete

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(ntask)), Colfinish + 2, Toolbox_Row + 1, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)

                            ' The baseline finish is +4 and is also shown complete. It has no
                            ' note attached.
                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "Percent1Override", 100)

                        End If

                    ' The fifth argument nmilesonrow+2 is the index the finish milestone is
                    ' about to get, which links the start to the finish. The percent goes on
                    ' both ends.
                    Case Is = 5
                        'Bar from start and milestone from finish
                        'put a start milestone on the date and the task milestones
                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                        'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                        'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                        'As we're also putting percent complete values against the bar, might as well do it here too
                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)

                        ' AddNoteToLastSymbolOnRow attaches to whichever symbol was added most
                        ' recently. Each note call must stay after its own AddSymbol and
                        ' before the next one.
                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)
                        'put the note field value into ther firstsymbol


                        'Add the finish milestone
                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colfinish, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                        'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                        'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "100PercentNeededToFillMilestones", 1)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", startpercent)
                        'put the % value onto the finish as the bar will have zero length

                    Case Is = 6
                        'Baseline bar from start and milestone from finish
                        'Got a baseline start
                        If SmarterIsDate(xmlBaselineStartDate(ntask)) = True Then
                            ' Nothing is drawn without a baseline start date. The baseline
                            ' start at +1 is linked to the baseline finish at +2. Both show
                            ' 100 whatever the task percent is.
                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, Baselinestarthour, Baselinestartmin, lefttext, lefttext2, lefttext3, Taskbaselinestartmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(ntask)), Colfinish, Toolbox_Row, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                            'Actually all bar symbols are set to count.  The values have to be put onto the milestone itself
                            .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", 100)
                            .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 100)
                        End If

                    Case Is = 7
                        ' The task finish is placed in Colstart at +1 and linked to the
                        ' baseline finish at +2 in Colfinish. The task percent goes on +1, and
                        ' the baseline end shows 100. Nothing is drawn without a baseline
                        ' start date.
                        If SmarterIsDate(xmlBaselineStartDate(ntask)) = True Then
                            'Bar from start and milestone from finish
                            'put a finish milestone on the date
                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                            'put the note field value into ther firstsymbol


                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(ntask)), Colfinish, Toolbox_Row, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                            .setsymbolproperty(absoluterow, nmilesonrow + 1, "100PercentNeededToFillMilestones", 1)
                            .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)

                            .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 100)
                            'put the status percent completed onto the first bar
                            'remember that startpercent and finish percent are actually the same thing.
                        End If

                    ' Same as case 5 for the task ends at +1 and +2, plus an optional baseline
                    ' pair at +3 and +4.
                    Case Is = 8
                        'Bar from start and milestone from finish
                        'put a start milestone on the date and the task milestones
                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                        'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                        'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)
                        'put the note field value into ther firstsymbol

                        'put the status percent completed onto the first bar
                        'remember that startpercent and finish percent are actually the same thing.
                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)


                        'Add the finish milestone
                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colfinish, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                        'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                        'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "100PercentNeededToFillMilestones", 1)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", startpercent)
                        'put the status percent completed onto the finish too


                        If SmarterIsDate(xmlBaselineStartDate(ntask)) = True Then
                            'Add the baseline start and baseline finish milestones.
                            'Got a baseline start - only show the baseline milestones if there's a baselinestart date

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineStartDate(ntask)), Colstart + 2, Toolbox_Row + 1, nmilesonrow + 4, 0, 0, 0, Baselinestarthour, Baselinestartmin, lefttext, lefttext2, lefttext3, Taskbaselinestartmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(ntask)), Colfinish + 2, Toolbox_Row + 1, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            'Actually all bar symbols are set to count.  The values have to be put onto the milestone itself
                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "Percent1Override", 100)
                            ' The baseline start at +3 passed nmilesonrow+4, linking it to
                            ' this baseline finish. Both baselines show 100.
                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "Percent1Override", 100)
                            'don't need to set the finish milestone as counting milestones

                        End If

                    ' This case draws no baseline symbols. The status milestone needs a
                    ' status-date field. Without one, only the bar and the finish are drawn.
                    Case Is = 9
                        'dont need to have a baselinemilestone here -- even though the baseline is hanging around with the real values THIS SYMBOLOGY REALLY
                        'relies on having a status date i.e. bar and milestone at status with a gap in between


                        If Isstatusdatefield(codedsymbolsandbarsStatusField) = True Then

                            'getting a status date milestone is almost impossible unless you have an actual start or a statusdate in the StatusDateField
                            'with both the bar ande the milestone in place at status
                            If SmarterIsDate(xmlActualStartDate(ntask)) And SmarterIsDate(exceldatevalue) Then
                                'Got an actual start with a bar and a schedule milestone

                                'Put the bar in position

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlActualStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, 0, 0, lefttext, lefttext2, lefttext3, Taskstartmark)
                                'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                                'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                                ' The bar at +1 passed nmilesonrow+2, the status milestone
                                ' added next. That milestone passes +3, the finish added after
                                ' it. These three calls must keep this order. The bar shows
                                ' 100 and the status milestone shows 0.
                                .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", 100)

                                'make the milestone at the status 0% complete
                                If CInt(DateDiff("d", FormatTheDateString(ObjMilestones, xmlActualStartDate(ntask)), FormatTheDateString(ObjMilestones, CDate(exceldatevalue)))) > 0 Then
                                    'The actual start is before the status date.  Have to put the milestone at the StatusDate value -- not the actual start value
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(exceldatevalue)), Colfinish, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, 0, 0, "", "", "", NoteColumn)
                                    ' This branch is reached when DateDiff counts at least one
                                    ' whole day from the actual start to the status date,
                                    ' after both pass through FormatTheDateString. For
                                    ' example, an actual start of 3 March and a status date of
                                    ' 10 March give 7, so the milestone sits on the status
                                    ' date in Colfinish.
                                    .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 0)
                                Else
                                    ' A status date on or before the actual start day gives 0
                                    ' or less. The status milestone then sits on the actual
                                    ' start date in Colstart.
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlActualStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, 0, 0, "", "", "", NoteColumn)
                                    .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 0)
                                End If


                                'Now put the finish milestone on
                                'the bar is independent of the statusmilestone -- go ahead and put whatever is there
                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colstart, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                                'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                                'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)


                            Else
                                'No actual start with a status date -- put the bar in from the start

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)
                                .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", 100)

                                ' Without a usable status date the status milestone is still
                                ' added. It goes on the planned start at its time and is
                                ' tagged with the task's "start" tag instead of NoteColumn.
                                ' This keeps three symbols, so the +2 and +3 links above stay
                                ' correct.
                                If SmarterIsDate(exceldatevalue) Then
                                    'The value in the status field HAS to be put at the status point
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(exceldatevalue)), Colfinish, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, 0, 0, "", "", "", NoteColumn)
                                Else
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colfinish, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, StartHour, startmin, "", "", "", GetSymbolTagString(tasksstatusvalue, "start", "none", "none", "none", "none"))
                                End If
                                'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                                'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                                .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 0)

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colstart, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                                'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                                'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                            End If

                        Else
                            'Just add in the bar from early
                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                            ' The percent is applied only when a status field is mapped and
                            ' the value lies between 0 and 100 inclusive. The "none" test
                            ' ignores letter case. A value of 150 or -1 leaves the bar without
                            ' Percent1Override.
                            If LCase(codedsymbolsandbarsStatusField) <> "none" Then
                                If startpercent >= 0 And startpercent <= 100 Then
                                    .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)
                                End If
                            End If

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colstart, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                        End If

                    ' The start at +1 is linked to the finish at +2, and the percent goes on
                    ' both. The optional baseline start and finish are +3 and +4 on the next
                    ' toolbox row.
                    Case Is = 10
                        'Done
                        'Bar from start with finish offset end upwards

                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                        'put the start bar on
                        'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                        'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)
                        'put the note field value into ther firstsymbol

                        .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)


                        'Add the finish milestone
                        .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colfinish, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                        'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                        'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                        AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "100PercentNeededToFillMilestones", 1)
                        'put the status percent completed onto the finish too
                        'remember that startpercent and finish percent are actually the same thing
                        .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", startpercent)

                        If SmarterIsDate(xmlBaselineStartDate(ntask)) = True Then

                            'Got a baseline start - only show the baseline milestones if there's a baselinestart date

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineStartDate(ntask)), Colstart + 2, Toolbox_Row + 1, 0, 0, 0, 0, Baselinestarthour, Baselinestartmin, lefttext, lefttext2, lefttext3, Taskbaselinestartmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4


                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)
                            'put the note field value into ther firstsymbol


                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "Percent1Override", 100)
                            ' The baseline start at +3 is connected to the task start at +1.
                            ' The connector type argument is Toolbox_Row + 1, the baseline's
                            ' own toolbox row.
                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "HorizontalConnection", nmilesonrow + 1, 2)
                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "HorizontalConnectorType", Toolbox_Row + 1, 2)

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(ntask)), Colfinish + 2, Toolbox_Row + 1, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                            'Actually all bar symbols are set to count.  The values have to be put onto the milestone itself
                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "Percent1Override", 100)

                            ' The baseline finish at +4 is connected to the task finish at +2,
                            ' in the same way as the start pair.
                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "HorizontalConnection", nmilesonrow + 2, 2)
                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "HorizontalConnectorType", Toolbox_Row + 1, 2)
                            'don't need to set the finish milestone as counting milestones
                        End If


                    ' The baseline pair sits on this toolbox row at +1 and +2, both at 100.
                    ' The task start and finish sit on the next toolbox row at +3 and +4 and
                    ' carry the task percent. Nothing is drawn without a baseline start date.
                    Case Is = 11
                        'Done
                        'baseline bar on top with start bar on the bottom and finish milestones on both
                        'with control of the variance start

                        If SmarterIsDate(xmlBaselineStartDate(ntask)) = True Then
                            'Only show the symbols if there's a baselinestart date
                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, Baselinestarthour, Baselinestartmin, lefttext, lefttext2, lefttext3, Taskbaselinestartmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4


                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)


                            .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", 100)

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(ntask)), Colfinish, Toolbox_Row, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            'Actually all bar symbols are set to count.  The values have to be put onto the milestone itself
                            .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 100)
                            'bar is a psuedo milestone here -- per is the percent of the actual complete -- baseline has to be 100% complete IE done

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)


                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colstart + 2, Toolbox_Row + 1, 0, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4


                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "Percent1Override", startpercent)
                            'put the status percent completed onto the first bar
                            'remember that startpercent and finish percent are actually the same thing.
                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)
                            ' The task start at +3 is connected to the baseline start at +1.
                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "HorizontalConnection", nmilesonrow + 1, 2)
                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "HorizontalConnectorType", Toolbox_Row + 1, 2)


                            'Add the finish milestone
                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colfinish + 2, Toolbox_Row + 1, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "100PercentNeededToFillMilestones", 1)
                            'put the status percent completed onto the finish too
                            'remember that startpercent and finish percent are actually the same thing.

                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "Percent1Override", startpercent)

                            ' The task finish at +4 is connected to the baseline finish at +2.
                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "HorizontalConnection", nmilesonrow + 2, 2)
                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "HorizontalConnectorType", Toolbox_Row + 1, 2)
                        End If

                    ' The status logic matches case 9. In addition, a baseline pair is drawn
                    ' afterward whenever a baseline start date exists.
                    Case Is = 12
                        'baseline bar with milestone at 1 day from the start OR/or the date recorded in the status field and a bar from nowhere to that point + 24hrs

                        If Isstatusdatefield(codedsymbolsandbarsStatusField) = True Then

                            'getting a status date milestone is almost impossible unless you have an actual start or a statusdate in the StatusDateField
                            'with both the bar ande the milestone in place at status
                            If SmarterIsDate(xmlActualStartDate(ntask)) And SmarterIsDate(exceldatevalue) Then
                                'Got an actual start with a bar and a schedule milestone

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlActualStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, 0, 0, lefttext, lefttext2, lefttext3, Taskstartmark)
                                'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                                'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4


                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)


                                .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", 100)

                                If CInt(DateDiff("d", FormatTheDateString(ObjMilestones, xmlActualStartDate(ntask)), FormatTheDateString(ObjMilestones, CDate(exceldatevalue)))) > 0 Then
                                    'The actual start is before the status date.  Have to put the milestone at the StatusDate value -- not the actual start value
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(exceldatevalue)), Colfinish, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, 0, 0, "", "", "", NoteColumn)
                                    .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 0)
                                Else
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlActualStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, 0, 0, "", "", "", NoteColumn)
                                    .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 0)
                                End If

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colstart, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                                'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                                'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                            Else
                                'No actual start with a status date -- put the bar in from the start

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)
                                .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", 100)

                                If SmarterIsDate(exceldatevalue) Then
                                    'The value in the status field HAS to be put at the status point
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, CDate(exceldatevalue)), Colfinish, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, 0, 0, "", "", "", NoteColumn)
                                Else
                                    .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colfinish, Toolbox_Row, nmilesonrow + 3, 1, 0, 1, StartHour, startmin, "", "", "", GetSymbolTagString(tasksstatusvalue, "start", "none", "none", "none", "none"))
                                End If
                                'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                                'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                                .setsymbolproperty(absoluterow, nmilesonrow + 2, "Percent1Override", 0)

                                .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colstart, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                                'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                                'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4


                                AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)
                            End If

                        Else
                            'Just add in the bar from early

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlStartDate(ntask)), Colstart, Toolbox_Row, nmilesonrow + 2, 0, 0, 0, StartHour, startmin, lefttext, lefttext2, lefttext3, Taskstartmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)

                            If LCase(codedsymbolsandbarsStatusField) <> "none" Then
                                ' This applies the same 0 to 100 rule as case 9. A mapped
                                ' field with an out-of-range value leaves the bar's percent
                                ' unset.
                                If startpercent >= 0 And startpercent <= 100 Then
                                    'If we are mapping a status field, put the value onto the bar
                                    .setsymbolproperty(absoluterow, nmilesonrow + 1, "Percent1Override", startpercent)
                                End If
                            End If

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlFinishDate(ntask)), Colstart, Toolbox_Row, 0, 1, 0, 1, finishhour, finishmin, righttext, righttext2, righttext3, Taskfinishmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                        End If


                        ' This runs after the status symbols, whichever branch drew them. The
                        ' baseline pair goes on the next toolbox row's column pair.
                        If SmarterIsDate(xmlBaselineStartDate(ntask)) = True Then
                            'Add the baseline start and baseline finish milestones.
                            'Got a baseline start - only show the baseline milestones if there's a baselinestart date

                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineStartDate(ntask)), Colstart + 2, Toolbox_Row + 1, nmilesonrow + 4, 0, 0, 0, Baselinestarthour, Baselinestartmin, lefttext, lefttext2, lefttext3, Taskbaselinestartmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4


                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, StartSymbolNoteString)


                            .AddSymbol(absoluterow, FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(ntask)), Colfinish + 2, Toolbox_Row + 1, 0, 1, 0, 1, Baselinefinishhour, Baselinefinishmin, righttext, righttext2, righttext3, Taskbaselinefinishmark)
                            'adjust the milestone icon so that the icon's immediate left hand edge is located at cel 5 (between 4 and 6)
                            'this means that when cels 1 2 3 are filled in the milestone will appear to be exactly next to cel 4

                            AddNoteToLastSymbolOnRow(ObjMilestones, absoluterow, FinishSymbolNoteString)

                            'Actually all bar symbols are set to count.  The values have to be put onto the milestone itself
                            .setsymbolproperty(absoluterow, nmilesonrow + 3, "Percent1Override", 100)
                            .setsymbolproperty(absoluterow, nmilesonrow + 4, "Percent1Override", 100)

                            'don't need to set the finish milestone as counting milestones
                        End If
                End Select

            Catch ex As Exception

                ' Any failure while drawing lands here. One example is CDate on a start,
                ' finish or baseline finish value that is not a date. Symbols already added
                ' stay on the row, and the remaining steps of that case are skipped.
                dtDate = "E5"
                Logerrormessage(dtDate, "PutOutTasksCodedSymbolsAndBars")

            End Try

            ' The task is counted whenever the symbol limit was not hit. That includes a
            ' failed drawing block and a symbologytype that matched no case.
            NTotalTasksImported = NTotalTasksImported + 1

            Try
                ' The sort runs only after every property is set, because the cases address
                ' symbols by insertion index. If the sort reorders the row, any property set
                ' after it could land on a different symbol. This block also runs when the
                ' drawing block failed, so a partly drawn row is still sorted and refreshed.
                .sortsymbols(absoluterow)
                .refreshtask(absoluterow)

            Catch ex As Exception
                dtDate = "Exception: " & ex.Message
                Logerrormessage(dtDate, "MPCCodedSummaryXML")

            End Try

        End With
    End Sub

End Module

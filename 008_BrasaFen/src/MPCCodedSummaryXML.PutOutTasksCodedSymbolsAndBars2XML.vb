' Redraws the milestone chart held in ObjMilestones from the XML task arrays. A first pass deletes
' the symbols on every chart line. A second pass handles each coded task that is not a summary
' row: it looks up the chart row, symbology layout and toolbox row that the task's code maps to,
' then adds start, finish, status and baseline symbols in the pattern of that layout. Dates and
' times come from the xml date arrays, labels from a tag string read through GetSymbolTagString,
' and percent complete from the status field or the %complete field. Several tasks can share one
' chart row, so each task reads the row's symbol count first and numbers its new symbols from that
' count. After a task's symbols are added, its row is sorted and refreshed; at the end the chart
' is refreshed, kept open, and message boxes report when nothing was drawn.
Partial Public Module MPCCodedSummaryXML

    ''' <summary>
    ''' ObjMilestones is declared As Object, so every chart call is late-bound. The XML date arrays
    ''' must already hold XMLnumberoftasks entries before this routine runs, because it indexes them
    ''' by task number.
    ''' </summary>
    Public Sub PutOutTasksCodedSymbolsAndBars2XML(ByVal ObjMilestones As Object)

        '... now with xml 
        Dim codeindex As Integer
        Dim textline1 As String
        ' row is reused: in the clearing pass it walks chart lines, and afterwards it walks XML
        ' task indexes. In the drawing pass totalnumberofsymbols holds the chart row that a task's
        ' code maps to, not a symbol count, and Numberofsymbolsusedonthistask holds the number of
        ' symbols already on that row.
        Dim totalnumberoftasks, totalnumberofsymbols, Symbolsoneachtask, row As Integer
        Dim ctr1, symcounter, Numberofsymbolsusedonthistask As Integer
        Dim FirstToolboxRow As Integer
        ' Hour and minute pairs for the finish, baseline finish, start, baseline start and actual
        ' start dates; each pair is passed to AddSymbol next to its date.
        Dim finishhr, finishmin, baselinefinishhr, baselinefinishmin, Startmin, statushr, statusmin As Integer
        Dim baselinestarthr, baselinestartmin, Startdatehr As Integer
        ' Cap on the number of symbols already on a target row; a task whose row holds more than
        ' 498 symbols is skipped entirely.
        Const max As Integer = 498

        Dim task(12) As String
        task(1) = ""

        Dim olddate As String = ""

        ' Global name of the running routine, set before any other work.
        FNname = "PutOutTasksCodedSymbolsAndBars2"


        Dim StartSymbol As String
        Dim FinishSymbol As String
        Dim StartBar As String
        Dim FinishBar As String
        Dim EarlyBar As Integer
        Dim LateBar As Integer
        Dim baselinestarttext As String
        Dim baselinefinishtext As String

        Dim codesymbolsandbars As String
        Call CurrentCodesGetSet(1, codesymbolsandbars)

        ' Chart line count as reported by ObjMilestones, converted by SmartStringToInt with 10 as
        ' the second argument; this count bounds only the clearing pass.
        totalnumberoftasks = SmartStringToInt(ObjMilestones.getnumberoflines(), 10)  ' total number of tasks in the schedule

        Dim lastmilestonerow As Integer

        Try
            ' Clearing pass: empties every chart line, so symbols from an earlier run are not kept
            ' alongside the ones drawn below.
            For row = 1 To totalnumberoftasks
                ' The page holding this line is made current before the line's symbols are read or
                ' deleted.
                Setthecurrentpagefortask(row, ObjMilestones)
                totalnumberofsymbols = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(row), 0)
                If totalnumberofsymbols >= 1 Then
                    ' Deleting from the highest index down keeps the lower indexes pointing at the
                    ' same symbols while the loop runs; a line with 3 symbols loses symbol 3, then
                    ' 2, then 1.
                    For ctr1 = totalnumberofsymbols To 1 Step -1
                        ObjMilestones.deletesymbol(row, ctr1)
                    Next ctr1
                    ' Only lines that actually had symbols are refreshed.
                    ObjMilestones.refreshtask(row)
                End If
            Next row
        Catch ex As Exception
            ' Any failure ends the whole clearing pass at that line; it is logged as E1 and the
            ' drawing pass still runs.
            Logerrormessage("E1", "PutOutTasksCodedSymbolsAndBars2")
        End Try

        Try

        ' The line count is read again now that the deletions are done.
        totalnumberoftasks = SmartStringToInt(ObjMilestones.getnumberoflines(), 10)  ' total number of tasks in the schedule
        ' CompareCodeLength is kept when it is 3 through 20; any other value, such as 2 or 25, is
        ' replaced by 5.
        If CompareCodeLength < 3 Or CompareCodeLength > 20 Then CompareCodeLength = 5

        ' Page 1 is made current before the scan starts.
        ObjMilestones.setcurrentpage(1)

        lastmilestonerow = 0

        ' Scans every XML task, skipping summary rows, to find the highest chart row any code maps
        ' to; codedmilestonesrow supplies that row for a code index.
        For row = 1 To XMLnumberoftasks
            If IsP6SummaryRow(row) Then Continue For
            codeindex = GetCodeIndexforTaskXML(row, ObjMilestones)
            totalnumberofsymbols = codedmilestonesrow(codeindex)
            If totalnumberofsymbols > lastmilestonerow Then lastmilestonerow = totalnumberofsymbols
        Next row

        Catch ex As Exception
            ' A failure here leaves lastmilestonerow at the maximum found so far; olddate is still
            ' empty at this point, so the log gets only the routine name.
            Logerrormessage("E2", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
        End Try

        ' If no mapped row is above 1, the drawing pass is skipped entirely; symcounter then stays
        ' 0, so the Nothing to display message is shown.
        If lastmilestonerow < 2 Then GoTo SKIPMARKER
        ' Writes x into column 15 of the highest mapped row before any symbol is added.
        ObjMilestones.putcell(lastmilestonerow, 15, "x")
        ' s2 holds the field name, passed through FixedUpText, from which each task's symbol tag
        ' string is read.
        Dim s2 As String = FixedUpText(projectrefreshvariable)  '  "start,projectvariable1"
        ' From here on olddate holds message text: it is appended to every logged error and is the
        ' text of the message box shown when problemsfound is above zero.
        olddate = " Possible coding errors found on these tasks: "
        Dim problemsfound As Integer = 0
        ' Drawing pass: one iteration per XML task, skipping summary rows.
        For row = 1 To XMLnumberoftasks
            If IsP6SummaryRow(row) Then Continue For
            Try
                ' Cancellation is checked once per task. On cancel the routine returns at once, so
                ' the final refresh, the closing message boxes and KeepScheduleOpen are never
                ' reached.
                PollCancel(ObjMilestones)
                If bcanceltasks = True Then
                    Exit Sub
                End If
                codeindex = GetCodeIndexforTaskXML(row, ObjMilestones)
                ' A code index of 0 means the task maps to no coded section, so nothing is drawn
                ' for it.
                If codeindex = 0 Then Continue For

                ' Chart row for this code; a row below 1 skips the task.
                totalnumberofsymbols = SectionMilestonesRow(codeindex)
                If totalnumberofsymbols < 1 Then Continue For
                ' Symbologyindex turns the section's symbology name into a layout number, which
                ' selects the Select Case branch below; Symbolsoneachtask is the section's toolbox
                ' row, which sets the bar slots.
                Dim Symbologystandardrow As String = Sectionsymbology(codeindex)
                TaskTitle = Sectiontitles(codeindex)
                FirstToolboxRow = Symbologyindex(Symbologystandardrow)
                Symbolsoneachtask = SectionMilestonestoolboxRow(codeindex)
            Catch ex As Exception
                ' A failed lookup logs E3 and moves to the next task without touching the chart.
                Logerrormessage("E3", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                Continue For
            End Try

            ' Cleared for every task. When IgnoreTimes is set, or a baseline or actual date is
            ' missing, the symbols below then get 0:00 rather than the previous task's times.
            finishhr = 0
            finishmin = 0
            baselinefinishhr = 0
            baselinefinishmin = 0
            Startdatehr = 0
            Startmin = 0
            baselinestarthr = 0
            baselinestartmin = 0
            statushr = 0
            statusmin = 0

            Try
                ' Times are read only when IgnoreTimes is 0. Start and finish times are read
                ' unconditionally; baseline start, actual start and baseline finish times are read
                ' only when SmarterIsDate accepts the date.
                If IgnoreTimes = 0 Then
                    finishhr = Hour(xmlFinishDate(row))
                    finishmin = Minute(xmlFinishDate(row))
                    Startdatehr = Hour(xmlStartDate(row))
                    Startmin = Minute(xmlStartDate(row))

                    If SmarterIsDate(xmlBaselineStartDate(row)) = True Then
                        baselinestarthr = Hour(xmlBaselineStartDate(row))
                        baselinestartmin = Minute(xmlBaselineStartDate(row))
                    End If
                    If SmarterIsDate(xmlActualStartDate(row)) = True Then
                        statushr = Hour(xmlActualStartDate(row))
                        statusmin = Minute(xmlActualStartDate(row))
                    End If
                    If SmarterIsDate(xmlBaselineFinishDate(row)) = True Then
                        baselinefinishhr = Hour(xmlBaselineFinishDate(row))
                        baselinefinishmin = Minute(xmlBaselineFinishDate(row))
                    End If
                End If
            Catch ex As Exception
                ' A failure keeps whatever times were read so far, and drawing still goes on for
                ' this task.
                Logerrormessage("E1a", "PutOutTasksCodedSymbolsAndBars2")
            End Try

            ' First text line, taken from the task field named by FinishSymbolTextLine1; each
            ' layout passes it to some of its symbols and an empty string to the rest.
            textline1 = GetTaskValuexml(row, FinishSymbolTextLine1, ObjMilestones)
            Dim finishsymbolnote As String = ""

            ' The note field name is read from the registry for every task, defaulting to none. A
            ' blank or none setting leaves finishsymbolnote empty, so no note is attached.
            FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "none")
            If Len(Trim(FinishSymbolNoteField)) > 0 Then
                If FixedUpText(FinishSymbolNoteField & "") <> "none" Then _
                    finishsymbolnote = Trim(GetTaskValuexml(row, FinishSymbolNoteField, ObjMilestones))
            End If

            ' Always true at this point, because tasks whose row is below 1 were skipped above.
            If totalnumberofsymbols >= 1 Then

                ' Number of symbols already on the target row; the new symbols are numbered from
                ' this count. For example, with 2 symbols present, the first added symbol is index
                ' 3 (+1) and the second is index 4 (+2). A later task that maps to the same row
                ' counts the earlier task's symbols here.
                Numberofsymbolsusedonthistask = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(totalnumberofsymbols), 0)
                ' A row over the cap skips the task without sorting, refreshing or counting it.
                If Numberofsymbolsusedonthistask > max Then Continue For
                ' Tag string for the task, read from the field named in s2; each
                ' GetSymbolTagString call below pulls one named entry out of it.
                Dim symboltags As String = GetTaskValuexml(row, s2, ObjMilestones)

                'With new coded fields this is an work in progress.... so far so good

                FinishSymbol = GetSymbolTagString(symboltags, "finish", FinishSymbolTextLine1, "", "", "")

                ' The start and finish label calls pass empty strings as the last arguments, while
                ' the baseline and status label calls pass none; the status label is looked up
                ' under the status field's own name.
                StartSymbol = GetSymbolTagString(symboltags, "start", "", "", "", "")
                baselinefinishtext = GetSymbolTagString(symboltags, "baselinefinish", "none", "none", "none", "none")
                baselinestarttext = GetSymbolTagString(symboltags, "baselinestart", "none", "none", "none", "none")
                FinishBar = GetSymbolTagString(symboltags, codedsymbolsandbarsStatusField, "none", "none", "none", "none")

                ' The target row's page is made current before symbols are added to it.
                Setthecurrentpagefortask(totalnumberofsymbols, ObjMilestones)
                ' Each toolbox row uses a pair of bar slots: the odd slot takes start-side symbols
                ' and the even slot takes finish-side symbols. Toolbox row 3 gives 5 and 6. Adding
                ' 2 to each slot and 1 to the row, as the baseline symbols do, gives 7 and 8,
                ' which is the pair for row 4.
                LateBar = Symbolsoneachtask * 2 - 1
                EarlyBar = Symbolsoneachtask * 2
                ' Slots are capped at 63 and 64: toolbox row 33 would give 65 and 66, and is drawn
                ' on 63 and 64 instead.
                If LateBar > 63 Then
                    LateBar = 63
                    EarlyBar = 64
                End If


                ' Remains a single space unless the status field is a date field.
                Dim realStatusdate As String = " "
                Dim PercentageComplete As Double

                ' When the status field holds a date, that date becomes realStatusdate and the
                ' percent comes from the %complete field. Otherwise the status field itself
                ' supplies the percent, and realStatusdate stays blank.
                If Isstatusdatefield(codedsymbolsandbarsStatusField) Then
                    realStatusdate = GetTaskValuexml(row, codedsymbolsandbarsStatusField, ObjMilestones)
                    PercentageComplete = XmlPercentValue(row, "%complete", ObjMilestones)

                Else
                    PercentageComplete = XmlPercentValue(row, codedsymbolsandbarsStatusField, ObjMilestones)
                End If


                ' Layouts run from 1 to 12 and each has a branch; any value outside that range
                ' falls back to layout 1, which draws the finish only.
                If FirstToolboxRow < 1 Or FirstToolboxRow > 12 Then FirstToolboxRow = 1

                ' Within each branch, the order of the AddSymbol calls fixes the symbol indexes,
                ' so the percent and property calls using +1, +2 and so on must follow the same
                ' order. Finish-side calls pass 0,1,0,1 in the four arguments after the toolbox
                ' row, where start-side calls pass 0,0,0,0. Wherever the fifth argument is not
                ' zero, it equals the index of the next symbol added.
                Select Case FirstToolboxRow

                    Case 1 'assignment only 

                        Try


                            ' Finish symbol at +1 on the even slot, dated by the task finish.
                            ObjMilestones.AddSymbol(totalnumberofsymbols, _
                            FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                            EarlyBar, Symbolsoneachtask, 0, 1, 0, 1, _
                            finishhr, finishmin, textline1, "", "", FinishSymbol)

                            ' The note goes onto the symbol just added, so this call must follow
                            ' the finish AddSymbol and come before any other symbol is added.
                            If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)

                            ' Percent handling for the finish symbol at +1.
                            Call CSB2FinishPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, PercentageComplete)


                        Catch ex As Exception
                            ' A failure is logged and the task is skipped without sorting,
                            ' refreshing or counting its row.
                            Logerrormessage("E3", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                            Continue For
                        End Try

                    Case 2 '  start only

                        Try
                            ' Start only: one symbol at +1 on the odd slot, dated by the task
                            ' start.
                            ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                                LateBar, Symbolsoneachtask, 0, 0, 0, 0, _
                                Startdatehr, Startmin, textline1, "", "", StartSymbol)

                            Call CSB2StartPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, PercentageComplete)

                        Catch ex As Exception
                            Logerrormessage("E4", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                            Continue For
                        End Try


                    Case 3 ' Assignment and start

                        Try


                            ' The finish is added first, so it is +1 and the start after it is +2;
                            ' the percent calls follow that order.
                            ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                                EarlyBar, Symbolsoneachtask, 0, 1, 0, 1, _
                                finishhr, finishmin, textline1, "", "", FinishSymbol)

                            If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)

                            Call CSB2FinishPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, PercentageComplete)


                            ObjMilestones.AddSymbol(totalnumberofsymbols, _
                            FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                             LateBar, Symbolsoneachtask, 0, 0, 0, 0, _
                             Startdatehr, Startmin, textline1, "", "", StartSymbol)


                            Call CSB2StartPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, PercentageComplete)

                        Catch ex As Exception
                            Logerrormessage("E5", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                            Continue For
                        End Try


                    Case 4 ' Start and finish

                        Try

                            ' Start at +1 and finish at +2; the finish carries no text line.
                            ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                                LateBar, Symbolsoneachtask, 0, 0, 0, 0, _
                                Startdatehr, Startmin, textline1, "", "", StartSymbol)

                            Call CSB2StartPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, PercentageComplete)



                            ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                           EarlyBar, Symbolsoneachtask, 0, 1, 0, 1, _
                            finishhr, finishmin, "", "", "", FinishSymbol)


                            If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)

                            Call CSB2FinishPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, PercentageComplete)

                            ' When there is a baseline start date, the baseline pair goes on the
                            ' next toolbox row at +3 and +4, and both are forced to 100 percent.
                            If SmarterIsDate(xmlBaselineStartDate(row)) = True Then

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                               FormatTheDateString(ObjMilestones, xmlBaselineStartDate(row)), _
                                LateBar + 2, Symbolsoneachtask + 1, 0, 0, 0, 0, _
                               baselinestarthr, baselinestartmin, textline1, "", "", baselinestarttext)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 3, "Percent1Override", 100)

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                               FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(row)), _
                                EarlyBar + 2, Symbolsoneachtask + 1, 0, 1, 0, 1, _
                               baselinefinishhr, baselinefinishmin, "", "", "", baselinefinishtext)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 4, "Percent1Override", 100)
                            End If


                        Catch ex As Exception
                            Logerrormessage("E6", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                            Continue For
                        End Try


                    Case 5 'Start and assignment made with two symbols on start

                        Try
                            ' Start at +1, with its fifth argument pointing ahead to the finish at
                            ' +2. Both percent calls run only after both symbols exist.
                            ObjMilestones.AddSymbol(totalnumberofsymbols, _
                            FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                             LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 2, 0, 0, 0, _
                               Startdatehr, Startmin, textline1, "", "", StartSymbol)

                            ObjMilestones.AddSymbol(totalnumberofsymbols, _
                            FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                             EarlyBar, Symbolsoneachtask, 0, 1, 0, 1, _
                               finishhr, finishmin, "", "", "", FinishSymbol)


                            If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)

                            Call CSB2StartPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, PercentageComplete)
                            Call CSB2FinishPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, PercentageComplete)

                        Catch ex As Exception
                            Logerrormessage("E7", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                            Continue For
                        End Try

                    Case 6 'standard
                        Try


                            ' Only the baseline pair is drawn, at +1 and +2, both at 100 percent.
                            ' Without a baseline start date the task adds nothing, but its row is
                            ' still sorted, refreshed and counted.
                            If SmarterIsDate(xmlBaselineStartDate(row)) = True Then

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                FormatTheDateString(ObjMilestones, xmlBaselineStartDate(row)), _
                                 LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 2, 0, 0, 0, _
                                 baselinestarthr, baselinestartmin, textline1, "", "", baselinestarttext)

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(row)), _
                                 EarlyBar, Symbolsoneachtask, 0, 1, 0, 1, _
                                 baselinefinishhr, baselinefinishmin, "", "", "", baselinefinishtext)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, "Percent1Override", 100)
                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, "Percent1Override", 100)

                            End If

                        Catch ex As Exception
                            Logerrormessage("E8", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                            Continue For
                        End Try

                    Case 7 'Start and milestone Rev 1

                        Try

                            ' Requires a baseline start date even though it draws the task finish
                            ' and the baseline finish, at +1 and +2. The finish gets the percent
                            ' call and the baseline finish is set to 100.
                            If SmarterIsDate(xmlBaselineStartDate(row)) = True Then

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                                 LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 2, 0, 0, 0, _
                                 finishhr, finishmin, textline1, "", "", FinishSymbol)


                                If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(row)), _
                                 EarlyBar, Symbolsoneachtask, 0, 1, 0, 1, _
                                baselinefinishhr, baselinefinishmin, "", "", "", baselinefinishtext)

                                Call CSB2FinishPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, PercentageComplete)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, "Percent1Override", 100)

                            End If

                        Catch ex As Exception
                            Logerrormessage("E9", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                            Continue For
                        End Try

                    Case 8 'customized project layout REV 1

                        Try
                            ' The current start and finish go at +1 and +2 on this toolbox row.
                            ' When there is a baseline start date, the baseline pair follows at +3
                            ' and +4 on the next row.
                            ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                                LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 2, 0, 0, 0, _
                                Startdatehr, Startmin, textline1, "", "", StartSymbol)

                            Call CSB2StartPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, PercentageComplete)


                            ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                               EarlyBar, Symbolsoneachtask, 0, 1, 0, 1, _
                                finishhr, finishmin, "", "", "", FinishSymbol)


                            Call CSB2FinishPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, PercentageComplete)

                            ' The note call comes after CSB2FinishPercent but still before the
                            ' next AddSymbol.
                            If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)


                            If SmarterIsDate(xmlBaselineStartDate(row)) = True Then

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                    FormatTheDateString(ObjMilestones, xmlBaselineStartDate(row)), _
                                    LateBar + 2, Symbolsoneachtask + 1, Numberofsymbolsusedonthistask + 4, 0, 0, 0, _
                                baselinestarthr, baselinestartmin, textline1, "", "", baselinestarttext)


                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                    FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(row)), _
                                    EarlyBar + 2, Symbolsoneachtask + 1, 0, 1, 0, 1, _
                                     baselinefinishhr, baselinefinishmin, "", "", "", baselinefinishtext)


                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 3, "Percent1Override", 100)


                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 4, "Percent1Override", 100)

                            End If

                        Catch ex As Exception
                            Logerrormessage("E10", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                            Continue For
                        End Try



                    Case 9 ' two symbol, standard with actual start from P6, custom percent complete, and status displayed in notes

                        Try
                            ' With a status date field, the start is placed at the actual start
                            ' date (+1, 100 percent), a status symbol follows at +2 (0 percent),
                            ' and the finish goes at +3 on the same odd slot as the start.
                            If Isstatusdatefield(codedsymbolsandbarsStatusField) = True Then
                                If SmarterIsDate(xmlActualStartDate(row)) = True And SmarterIsDate(realStatusdate) = True Then
                                    ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                        FormatTheDateString(ObjMilestones, xmlActualStartDate(row)), _
                                        LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 2, 0, 0, 0, _
                                        statushr, statusmin, textline1, "", "", StartSymbol)

                                    ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, "Percent1Override", 100)

                                    ' The whole-day gap from actual start to status date decides
                                    ' where the status symbol goes. An actual start on the 3rd and
                                    ' a status date on the 10th give 7, so the symbol sits at the
                                    ' status date on the even slot; a gap of 0 or less puts it at
                                    ' the actual start on the odd slot.
                                    If CInt(DateDiff("d", FormatTheDateString(ObjMilestones, xmlActualStartDate(row)), FormatTheDateString(ObjMilestones, CDate(realStatusdate)))) > 0 Then
                                        ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                            FormatTheDateString(ObjMilestones, CDate(realStatusdate)), _
                                            EarlyBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 3, 1, 0, 1, _
                                            0, 0, "", "", "", FinishBar)

                                        ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, "Percent1Override", 0)
                                    Else
                                        ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                           FormatTheDateString(ObjMilestones, xmlActualStartDate(row)), _
                                            LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 3, 1, 0, 1, _
                                            statushr, statusmin, "", "", "", FinishBar)


                                        ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, "Percent1Override", 0)
                                    End If

                                    ObjMilestones.AddSymbol(totalnumberofsymbols, _
                            FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                                      LateBar, Symbolsoneachtask, 0, 1, 0, 1, _
                              finishhr, finishmin, "", "", "", FinishSymbol)

                                    If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)

                                Else
                                    ' With no usable actual start or status date, the planned
                                    ' start is used instead. The status symbol takes the status
                                    ' date if it parses, and otherwise the planned start.
                                    ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                      FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                                       LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 2, 0, 0, 0, _
                                         Startdatehr, Startmin, textline1, "", "", StartSymbol)

                                    ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, "Percent1Override", 100)

                                    If SmarterIsDate(realStatusdate) = True Then
                                        ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                        FormatTheDateString(ObjMilestones, CDate(realStatusdate)), _
                                        EarlyBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 3, 1, 0, 1, _
                                        0, 0, "", "", "", FinishBar)
                                    Else
                                        ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                          FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                                         EarlyBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 3, 1, 0, 1, _
                                           Startdatehr, Startmin, "", "", "", FinishBar)
                                    End If

                                    ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, "Percent1Override", 0)

                                    ObjMilestones.AddSymbol(totalnumberofsymbols, _
                          FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                                     LateBar, Symbolsoneachtask, 0, 1, 0, 1, _
                             finishhr, finishmin, "", "", "", FinishSymbol)

                                    If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)

                                End If
                            Else

                                ' The status field is not a date: the start at +1 takes the
                                ' percent only when it is within 0 to 100, so 150 or -5 leave it
                                ' unchanged. The finish goes at +2.
                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                             FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                                 LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 2, 0, 0, 0, _
                                 Startdatehr, Startmin, textline1, "", "", StartSymbol)

                                If PercentageComplete >= 0 And PercentageComplete <= 100 Then
                                    ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, "Percent1Override", PercentageComplete)
                                End If

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                          FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                                     LateBar, Symbolsoneachtask, 0, 1, 0, 1, _
                             finishhr, finishmin, "", "", "", FinishSymbol)


                                If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)


                            End If
                        Catch ex As Exception
                            Logerrormessage("E11", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                            Continue For
                        End Try

                    Case 10


                        Try

                            ' Current start and finish at +1 and +2, each with its percent call.
                            ' When there is a baseline start date, the baseline pair follows at +3
                            ' and +4 on the next toolbox row.
                            ObjMilestones.AddSymbol(totalnumberofsymbols, _
                            FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                              LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 2, 0, 0, 0, _
                                 Startdatehr, Startmin, textline1, "", "", StartSymbol)

                            Call CSB2StartPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, PercentageComplete)

                            ObjMilestones.AddSymbol(totalnumberofsymbols, _
                    FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                        EarlyBar, Symbolsoneachtask, 0, 1, 0, 1, _
                               finishhr, finishmin, "", "", "", FinishSymbol)


                            If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)

                            Call CSB2FinishPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, PercentageComplete)

                            If SmarterIsDate(xmlBaselineStartDate(row)) = True Then

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                  FormatTheDateString(ObjMilestones, xmlBaselineStartDate(row)), _
                            LateBar + 2, Symbolsoneachtask + 1, 0, 0, 0, 0, _
                                   baselinestarthr, baselinestartmin, textline1, "", "", baselinestarttext)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 3, "Percent1Override", 100)

                                ' The baseline start at +3 gets HorizontalConnection set to +1,
                                ' the current start, and HorizontalConnectorType set to the next
                                ' toolbox row number, each with an extra argument of 2. The
                                ' baseline finish at +4 is tied to +2 in the same way.
                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 3, "HorizontalConnection", Numberofsymbolsusedonthistask + 1, 2)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 3, "HorizontalConnectorType", Symbolsoneachtask + 1, 2)

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                   FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(row)), _
                                    EarlyBar + 2, Symbolsoneachtask + 1, 0, 1, 0, 1, _
                                baselinefinishhr, baselinefinishmin, "", "", "", baselinefinishtext)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 4, "Percent1Override", 100)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 4, "HorizontalConnection", Numberofsymbolsusedonthistask + 2, 2)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 4, "HorizontalConnectorType", Symbolsoneachtask + 1, 2)

                            End If

                        Catch ex As Exception
                            Logerrormessage("E11.5", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                            Continue For
                        End Try

                    Case 11

                        Try

                            ' The baseline goes first on this toolbox row, at +1 and +2 with 100
                            ' percent, labelled with the start and finish tags. The current dates
                            ' follow at +3 and +4 on the next row, each connected back to the
                            ' symbol two indexes below it. Without a baseline start date nothing
                            ' is added.
                            If SmarterIsDate(xmlBaselineStartDate(row)) = True Then

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                  FormatTheDateString(ObjMilestones, xmlBaselineStartDate(row)), _
                           LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 2, 0, 0, 0, _
                                  baselinestarthr, baselinestartmin, textline1, "", "", StartSymbol)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, "Percent1Override", 100)

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                            FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(row)), _
                        EarlyBar, Symbolsoneachtask, 0, 1, 0, 1, _
                               baselinefinishhr, baselinefinishmin, "", "", "", FinishSymbol)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, "Percent1Override", 100)

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                             FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                                  LateBar + 2, Symbolsoneachtask + 1, 0, 0, 0, 0, _
                                    Startdatehr, Startmin, textline1, "", "", StartSymbol)

                                Call CSB2StartPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 3, PercentageComplete)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 3, "HorizontalConnection", Numberofsymbolsusedonthistask + 1, 2)


                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 3, "HorizontalConnectorType", Symbolsoneachtask + 1, 2)

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                        FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                           EarlyBar + 2, Symbolsoneachtask + 1, 0, 1, 0, 1, _
                                      finishhr, finishmin, "", "", "", FinishSymbol)


                                If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)

                                Call CSB2FinishPercent(ObjMilestones, totalnumberofsymbols, Numberofsymbolsusedonthistask + 4, PercentageComplete)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 4, "HorizontalConnection", Numberofsymbolsusedonthistask + 2, 2)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 4, "HorizontalConnectorType", Symbolsoneachtask + 1, 2)
                            End If

                        Catch ex As Exception
                            Logerrormessage("E12", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                            Continue For
                        End Try

                    Case 12

                        Try
                            ' Adds the same status-based start, status and finish symbols as
                            ' layout 9, then a baseline pair on the next toolbox row.
                            If Isstatusdatefield(codedsymbolsandbarsStatusField) = True Then
                                If SmarterIsDate(xmlActualStartDate(row)) = True And SmarterIsDate(realStatusdate) = True Then
                                    ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                        FormatTheDateString(ObjMilestones, xmlActualStartDate(row)), _
                                        LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 2, 0, 0, 0, _
                                         statushr, statusmin, textline1, "", "", StartSymbol)

                                    ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, "Percent1Override", 100)

                                    If CInt(DateDiff("d", FormatTheDateString(ObjMilestones, xmlActualStartDate(row)), FormatTheDateString(ObjMilestones, CDate(realStatusdate)))) > 0 Then

                                        ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                        FormatTheDateString(ObjMilestones, CDate(realStatusdate)), _
                                          EarlyBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 3, 1, 0, 1, _
                                        0, 0, "", "", "", FinishBar)

                                        ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, "Percent1Override", 0)

                                    Else

                                        ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                        FormatTheDateString(ObjMilestones, xmlActualStartDate(row)), _
                                          LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 3, 1, 0, 1, _
                                         statushr, statusmin, "", "", "", FinishBar)

                                        ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, "Percent1Override", 0)
                                    End If

                                    ObjMilestones.AddSymbol(totalnumberofsymbols, _
                              FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                              LateBar, Symbolsoneachtask, 0, 1, 0, 1, _
                                 finishhr, finishmin, "", "", "", FinishSymbol)

                                    If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)

                                Else
                                    ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                      FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                                       LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 2, 0, 0, 0, _
                                         Startdatehr, Startmin, textline1, "", "", StartSymbol)

                                    ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, "Percent1Override", 100)

                                    If SmarterIsDate(realStatusdate) = True Then
                                        ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                        FormatTheDateString(ObjMilestones, CDate(realStatusdate)), _
                                          EarlyBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 3, 1, 0, 1, _
                                        0, 0, "", "", "", FinishBar)
                                    Else
                                        ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                          FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                                         EarlyBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 3, 1, 0, 1, _
                                           Startdatehr, Startmin, "", "", "", FinishBar)
                                    End If

                                    ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 2, "Percent1Override", 0)

                                    ObjMilestones.AddSymbol(totalnumberofsymbols, _
                              FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                              LateBar, Symbolsoneachtask, 0, 1, 0, 1, _
                                 finishhr, finishmin, "", "", "", FinishSymbol)

                                    If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)
                                End If

                            Else

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                  FormatTheDateString(ObjMilestones, xmlStartDate(row)), _
                                   LateBar, Symbolsoneachtask, Numberofsymbolsusedonthistask + 2, 0, 0, 0, _
                                     Startdatehr, Startmin, textline1, "", "", StartSymbol)


                                ' Unlike layout 9, the percent is also skipped when the status
                                ' field is none, compared without regard to case.
                                If LCase(codedsymbolsandbarsStatusField) <> "none" Then
                                    If PercentageComplete >= 0 And PercentageComplete <= 100 Then
                                        ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 1, "Percent1Override", PercentageComplete)
                                    End If
                                End If

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                           FormatTheDateString(ObjMilestones, xmlFinishDate(row)), _
                             LateBar, Symbolsoneachtask, 0, 1, 0, 1, _
                             finishhr, finishmin, "", "", "", FinishSymbol)

                                If Len(finishsymbolnote) > 0 Then AddNoteToLastSymbolOnRow(ObjMilestones, totalnumberofsymbols, finishsymbolnote)

                            End If

                            ' Layout 12 adds a baseline pair after its two or three status-based
                            ' symbols, at +3 and +4 or at +4 and +5.
                            Dim baselineoffset As Integer = 0
                            ' Example: 2 symbols already on the row and a status date field give
                            ' start 3, status 4, finish 5, baseline start 6 and baseline finish 7.
                            ' The link therefore points at 7, and the 100 percent overrides go to
                            ' 6 and 7.
                            If Isstatusdatefield(codedsymbolsandbarsStatusField) = True Then baselineoffset = 1
                            If SmarterIsDate(xmlBaselineStartDate(row)) = True Then

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                    FormatTheDateString(ObjMilestones, xmlBaselineStartDate(row)), _
                                    LateBar + 2, Symbolsoneachtask + 1, Numberofsymbolsusedonthistask + 4 + baselineoffset, 0, 0, 0, _
                                    baselinestarthr, baselinestartmin, textline1, "", "", baselinestarttext)

                                ObjMilestones.AddSymbol(totalnumberofsymbols, _
                                    FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(row)), _
                                    EarlyBar + 2, Symbolsoneachtask + 1, 0, 1, 0, 1, _
                                    baselinefinishhr, baselinefinishmin, "", "", "", baselinefinishtext)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 3 + baselineoffset, "Percent1Override", 100)

                                ObjMilestones.setsymbolproperty(totalnumberofsymbols, Numberofsymbolsusedonthistask + 4 + baselineoffset, "Percent1Override", 100)

                            End If
                        Catch ex As Exception
                            ' Unlike the other layouts, this catch does not skip ahead, so after a
                            ' failure the row is still sorted, refreshed and counted.
                            Logerrormessage("E13", "PutOutTasksCodedSymbolsAndBars2 " & olddate)
                        End Try

                End Select
                ' Counts the tasks whose layout branch ended without a skipping error; if it stays
                ' 0, the closing message says there is nothing to display.
                symcounter += 1
                ' The row is sorted and refreshed after every task that reaches this point, not
                ' once at the end, so a row shared by several tasks is sorted again after each
                ' one.
                ObjMilestones.sortsymbols(totalnumberofsymbols)
                ObjMilestones.refreshtask(totalnumberofsymbols)

            End If

        Next row            ' End of the task loop
' Reached directly when no mapped row is above 1, and otherwise after the drawing pass ends.
SKIPMARKER:

        ' now put out the instruction line for whatever, if there is an error.....

        Const line1 = ("Nothing to display.  Check to make sure fields are numeric.  For symbology, values must be 1 through 6.  For toolbox row values must be 1 through 16")

        If problemsfound > 0 Then Call DoStandardMessageBox(olddate)
        ' Shown when no task completed a layout branch, including when the drawing pass was
        ' skipped.
        If symcounter < 1 Then Call DoStandardMessageBox(line1)

        ' hidebaseline is set to 0 on the chart, which is then redrawn and left open.
        ObjMilestones.setmiscproperty("hidebaseline", 0)
        ObjMilestones.refresh()
        ObjMilestones.KeepScheduleOpen()
        ' Clears only this routine's copy of the reference, because ObjMilestones is passed ByVal;
        ' the caller's variable is unaffected.
        ObjMilestones = Nothing
    End Sub

    End Module

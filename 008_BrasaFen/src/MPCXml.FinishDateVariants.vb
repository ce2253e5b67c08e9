' Two routines walk the task list and place finish-date symbols, one chart row per qualifying
' task, on the host object passed as ObjMilestones. FinishMilestoneVariantsXml reads each task
' from the module's P6 arrays or from the host's own milesxml getters. For each task it writes the
' row's columns, outline level and tags, then adds symbols chosen by kind: a baseline-and-finish
' pair for "vsbaseline", otherwise one symbol picked from percent complete and the status date.
' FinishdatesP6 reads only the P6 arrays and gives summary tasks start and finish symbols. Both
' routines share module state such as currentrow, currenttask, useroutlinelevel and bcanceltasks,
' and both finish with Refreshmilestones.
Partial Public Module MPCXml
    Public Sub FinishMilestoneVariantsXml(ObjMilestones As Object, kind As String)

        '  inserts symbols for non empty finish date fields
        ' test to see if MSP baseline fields are dates, uses BL finish as prompt for insert another symbol' bring in baseline variants
        Dim pfinishCode As String
        Dim statusdate As Date
        Dim textline As String
        Dim pfinishdateKey As String
        Dim pfinishdateCode As Date
        Dim pnotes As String
        Dim tempString As String
        statusdate = Today()
        FNname = "FinishMilestoneVariantsXml"
        ' The registry setting, defaulting to "uniqueid", names the task field whose value becomes
        ' pfinishCode, the key that goes first in every symbol's tag string.
        projectrefreshvariable = FixedUpText(Getregistrysetting("projectrefreshvariable", "uniqueid"))
        ' This status date is used only in the non-baseline branch, where XmlStatusFinishSymbol
        ' compares it with the finish date.
        statusdate = XmlStatusDate(ObjMilestones)

        Try
            With ObjMilestones
                .setsummarybardisplay(0)
                Dim numberOfTasks As Integer
                If bIsFileP6XML Then
                    numberOfTasks = XMLnumberoftasks
                Else
                    ' The host count is reduced by one because the loop reads host task i + 1. A
                    ' count of "10" gives 9 passes over host tasks 2 to 10, and a non-numeric
                    ' count gives -1, so the loop never runs.
                    numberOfTasks = SmartStringToInt(.milesXMLGetNumberOfTasks, 0) - 1
                End If


                ' A limit below 1 is replaced by 20, so outline levels up to 20 pass the filter
                ' below.
                If useroutlinelevel < 1 Then useroutlinelevel = 20
                For i = 1 To numberOfTasks
                    Dim TaskName As String = ""
                    Dim curoutlinelevel As Integer = 1
                    Dim finish As String = ""
                    If bIsFileP6XML Then
                        TaskName = xmlTaskName(i) & ""
                        curoutlinelevel = xmlOutlineLevel(i)
                        finish = CStr(xmlFinishDate(i))
                    Else
                        ' The host's task i + 1 fills row i of the arrays that GetTaskValuexml reads (XMLGetFields).
                        TaskName = (.milesxmlgetname(i + 1)) & ""
                        curoutlinelevel = SmartStringToInt(.milesxmlgetoutlinelevel(i + 1), 1)
                        finish = (.milesxmlgetfinish(i + 1))
                    End If

                    ' Tasks with empty names are skipped without using up a chart row.
                    If Len(TaskName) >= 1 Then
                        If curoutlinelevel <= useroutlinelevel Then
                            ' Cancellation is checked before currentrow is advanced, so a cancel
                            ' leaves currentrow on the last row that was completed.
                            PollCancel(ObjMilestones)
                            If bcanceltasks Then Exit For
                            ' currentrow is not reset here, so rows continue from whatever value
                            ' the caller left. currenttask is kept equal to it.
                            currentrow = currentrow + 1
                            currenttask = currentrow
                            pfinishCode = GetTaskValuexml(i, projectrefreshvariable, ObjMilestones)
                            PutOutColumnValuesxml(i, currentrow, ObjMilestones)
                            SetFixOutlineLevel(currentrow, CShort(curoutlinelevel), Nothing, ObjMilestones)
                            Putouttaskcelltagsxml(currentrow, i, ObjMilestones)

                            ' A task whose finish does not parse as a date still gets its row,
                            ' columns and tags, but no symbol and no note.
                            If SmarterIsDate(finish) Then
                                pfinishdateCode = CDate(finish)
                                pfinishdateKey = FormatTheDateStringShort(ObjMilestones, pfinishdateCode)
                                textline = FormatSymbolText(GetTaskValuexml(i,
                                FinishSymbolTextLine1, ObjMilestones), FinishSymbolTextLine1)
                                pnotes = ""
                                ' An empty note field, or one set to "none" in any letter case,
                                ' means no note is attached.
                                If Len(FinishSymbolNoteField & "") > 0 Then
                                    If LCase(FinishSymbolNoteField) <> "none" Then
                                        pnotes = FormatSymbolText(GetTaskValuexml(i, FinishSymbolNoteField,
                                        ObjMilestones), (FinishSymbolNoteField))
                                    End If
                                End If
                                Dim wbdesc As String = GetSymbolTagString(pfinishCode, "finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, "none")

                                ' noteline is the position of the finish symbol within the row's
                                ' symbols, so the note lands on the finish symbol and not on the
                                ' baseline one.
                                Dim noteline As Integer = 1
                                If kind = "vsbaseline" Then

                                    tempString = GetTaskValuexml(i, "baselinefinish", ObjMilestones)
                                    ' A baseline date in or before 1900 is treated as absent, and
                                    ' only the finish symbol is drawn.
                                    If SmarterIsDate(tempString) AndAlso Year(CDate(tempString)) > 1900 Then
                                        Dim pBLfinishdateCode As Date
                                        Dim pBLfinishdateKey As String
                                        pBLfinishdateCode = CDate(tempString)
                                        pBLfinishdateKey = FormatTheDateStringShort(ObjMilestones, pBLfinishdateCode)
                                        Dim webdescBLF As String = pfinishCode & ",BaselineFinish"
                                        ' The earlier date is added first and gets the 3, 2
                                        ' arguments. With baseline 1 March and finish 5 March, the
                                        ' baseline comes first and the finish is symbol 2. With
                                        ' baseline 10 March and finish 5 March, the finish comes
                                        ' first and noteline stays 1.
                                        If pBLfinishdateCode <= pfinishdateCode Then

                                            ObjMilestones.AddSymbol(currentrow, pBLfinishdateKey, 5, 3, 2, 0, 0, 0, 0, 0, "", "", "", webdescBLF)
                                            ObjMilestones.AddSymbol(currentrow, pfinishdateKey, 3, 0, 0, 0, 0, 0, 0, 0, textline, "", "", wbdesc)
                                            noteline = 2

                                        Else

                                            ObjMilestones.AddSymbol(currentrow, pfinishdateKey, 3, 3, 2, 0, 0, 0, 0, 0, textline, "", "", wbdesc)
                                            ObjMilestones.AddSymbol(currentrow, pBLfinishdateKey, 5, 0, 0, 0, 0, 0, 0, 0, "", "", "", webdescBLF)
                                            noteline = 1
                                        End If
                                    Else
                                        ' With no usable baseline there is a single finish symbol,
                                        ' and noteline keeps its value of 1.
                                        ObjMilestones.AddSymbol(currentrow, pfinishdateKey, 3, 0, 0, 0, 0, 0, 0, 0, textline, "", "", wbdesc)
                                    End If

                                Else
                                    Dim percentage As Double = 0
                                    ' Kinds other than "vsbaseline" take their symbol shape from
                                    ' the percent complete and from whether the finish falls
                                    ' before or after the status date.
                                    percentage = XmlPercentCompleteNumber(i, ObjMilestones)
                                    Dim symbol As Integer = XmlStatusFinishSymbol(i, percentage,
                                    pfinishdateCode, statusdate)

                                    ObjMilestones.AddSymbol(currentrow,
                                     pfinishdateKey, symbol, 0, 0, 0, 0, 0, 0, 0, textline, "", "", wbdesc)

                                End If
                                If Len(pnotes) > 0 Then
                                    PutNoteOnSymbol(ObjMilestones, currentrow, noteline, pnotes)
                                End If
                            End If


                            ' Page assignment and the new-page check run for every shown row,
                            ' whether or not it received a symbol.
                            Setcorrectpagenumber(currentrow, ObjMilestones)
                            Refreshstatusform("Task: " & currentrow, ObjMilestones)
                            Checkfornewpage(ObjMilestones)
                        End If


                    End If
                Next
                ' This refresh also runs after a cancel, because Exit For lands here.
                Refreshmilestones(Nothing, ObjMilestones)

            End With
        Catch ex As Exception
            ' The error is logged and not rethrown, so rows and symbols added before the failure
            ' stay on the chart.
            Logerrormessage("E1", "FinishMilestoneVariantsXml")

        End Try

    End Sub
    ''' <summary>
    ''' Unlike FinishMilestoneVariantsXml, this routine resets currenttask to 0, so its rows start
    ''' at 1. It also applies no default when useroutlinelevel is below 1.
    ''' </summary>
    Public Sub FinishdatesP6(ObjMilestones As Object)
        FNname = "FinishdatesP6"

        projectrefreshvariable = FixedUpText(Getregistrysetting("projectrefreshvariable", "uniqueid"))

        Try
            With ObjMilestones

                currenttask = 0
                For i = 1 To XMLnumberoftasks

                    If Len(xmlTaskName(i)) >= 1 Then
                        Dim outlinelevel As Integer
                        outlinelevel = xmlOutlineLevel(i)

                        If outlinelevel <= useroutlinelevel Then
                            PollCancel(ObjMilestones)
                            If bcanceltasks Then Exit For
                            currenttask = currenttask + 1
                            Dim pfinishcode As String = GetTaskValuexml(i, projectrefreshvariable, ObjMilestones)

                            PutOutColumnValuesxml(i, currenttask, ObjMilestones)
                            SetFixOutlineLevel(currenttask, CShort(outlinelevel), Nothing, ObjMilestones)
                            Putouttaskcelltagsxml(currenttask, i, ObjMilestones)
                            Dim pfinishdate As String = xmlFinishDate(i)
                            Dim pstartdate As String = xmlStartDate(i)
                            Dim textline As String = FormatSymbolText(GetTaskValuexml(i,
                                    FinishSymbolTextLine1, ObjMilestones), FinishSymbolTextLine1)

                            ' A summary gets the start and finish pair only when the limit is 20
                            ' or more, or when the summary sits above the limit. With limit 3, a
                            ' summary at level 2 gets the pair, while one at level 3 goes to the
                            ' else branch and gets a single finish symbol.
                            If xmlISsummary(i) AndAlso (useroutlinelevel >= 20 OrElse outlinelevel < useroutlinelevel) Then

                                ' When the template rolls finish dates up, summaries in this
                                ' branch get no symbols at all.
                                If Not IsRolledUpFinishDates(ptemplatename) Then


                                    If SmarterIsDate(pstartdate) Then
                                        ' The start symbol carries the text line and the full tag
                                        ' string. The finish symbol added next has no text and
                                        ' only the code plus ",Finish" as its tag.
                                        .AddSymbol(currenttask,
                                                    FormatTheDateStringShort(ObjMilestones, CDate(pstartdate)), 1, 1, 2, 0, 0, 0, 0, 0,
                                                     textline, "", "", GetSymbolTagString(pfinishcode, "Start", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, "none"))

                                    End If

                                    If SmarterIsDate(pfinishdate) Then
                                        .AddSymbol(currenttask,
                                                        FormatTheDateStringShort(ObjMilestones, CDate(pfinishdate)), 2, 0, 0, 0, 0, 0, 0, 0,
                                                        "", "", "", pfinishcode & ",Finish")
                                    End If

                                End If

                            Else
                                Dim wbdesc As String = GetSymbolTagString(pfinishcode, "finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, "none")
                                If SmarterIsDate(pfinishdate) Then
                                    .AddSymbol(currenttask,
                                                    FormatTheDateStringShort(ObjMilestones, CDate(pfinishdate)), 3, 0, 0, 0, 0, 0, 0, 0,
                                                    textline, "", "", wbdesc)
                                End If
                                ' Symbol 1 of the row is set to roll up to the summary bar even
                                ' when no finish date was parsed and no symbol was added.
                                .setsymbolproperty(currenttask, 1, "RollUpToSummaryBar", "On")

                            End If
                            ' Paging and status updates happen for every row that passed the
                            ' outline filter, summary or not.
                            Setcorrectpagenumber(currenttask, ObjMilestones)
                            Refreshstatusform("Task: " & currenttask, ObjMilestones)
                            Checkfornewpage(ObjMilestones)
                        End If

                    End If

                Next
                Refreshmilestones(Nothing, ObjMilestones)

            End With
        Catch ex As Exception
            ' As in the routine above, the failure is logged and swallowed, and partial output
            ' stays on the chart.
            Logerrormessage("E1", "FinishdatesP6")
        End Try

    End Sub

End Module

' Turns Microsoft Project tasks into rows of a milestone chart and then draws dependency
' connectors between those rows. PutOutSingleTask handles one task per call: it records the task's
' successors and its path key in module arrays indexed by the global currenttask, then picks a row
' layout from the template name and fills in columns and stoplight cells. DoSuccessors runs
' afterwards over all rows. It resolves each stored successor back to a row number with TargetTask
' by comparing against the fullpath keys, then adds vertical connectors. The whole flow therefore
' relies on every row being output before links are drawn, and on currenttask matching the row
' being filled.
Imports BrasaFen.MPCWizFns
Imports BrasaFen

Imports Microsoft.Office.Interop.MSProject

Public Module MPCTasks
    Private successor1() As String
    Private successor2() As String
    Private successor3() As String
    Private successor4() As String
    Private successor5() As String
    ''' <summary>
    ''' Link type for each successor slot, as set by GetSuccessors from the suffix in the successor
    ''' text: 1 for FS or no suffix, 2 for SS, 3 for SF and 4 for FF. DoSuccessors passes it to
    ''' AddVerticalConnector.
    ''' </summary>
    Private successor1type() As String
    Private successor2type() As String
    Private successor3type() As String
    Private successor4type() As String
    Private successor5type() As String
    ''' <summary>
    ''' For each row, the fileindex that was current when the row was output. fullpathonly uses it
    ''' to pick that file's entry in fullpath.
    ''' </summary>
    Private fullpathindex() As Integer
    ''' <summary>
    ''' The lookup key for each row, built as Currentsubprojectname &amp; "\" &amp; the task's
    ''' uniqueid value. TargetTask searches entries 1 to totaltasks for a case-insensitive match
    ''' against a successor string.
    ''' </summary>
    Private fullpath() As String
    ''' <summary>
    ''' For each row, the fullpath entry at that row's file index. It is copied before
    ''' fullpath(currenttask) is overwritten with the task's own key.
    ''' </summary>
    Private fullpathonly() As String
    ''' <summary>
    ''' Which symbol on a row is the planned finish. PutOutRoadMap sets it to 2 because the finish
    ''' symbol is the second one it adds.
    ''' </summary>
    Private plannedfinishsymbolindex() As Integer
    Private fileindex As Integer
    Private ParentPath As String
    Private UniqueID() As String
    ''' <summary>
    ''' Comma-joined successor keys of the current row, rebuilt on each PutOutSingleTask call.
    ''' </summary>
    Private tempstring As String
    Private Currentsubprojectname As String
    ''' <summary>
    ''' Successor count of the task being processed, capped at 5. PutOutSingleTask resets it to 0
    ''' and GetSuccessors sets it.
    ''' </summary>
    Private numberofsuccessors As Integer


    ''' <summary>
    ''' Clears the XML critical-row state first. It then sends output either to the XML writer or to
    ''' the two-argument PutOutTasks, which receives the project and chart objects, depending on
    ''' bisfilexml.
    ''' </summary>
    Public Sub PutOutTasks()
        ' stuff moved to sub in MPCTasks 10/2019
        ResetXmlCriticalRows()
        If bisfilexml = True Then
            MPCXml.PutOutTasksXML(objmilestones)

        Else
            BrasaFen.MPCTasks.PutOutTasks(objproject, objmilestones)


        End If

    End Sub
    ''' <summary>
    ''' Switches the chart to the page that holds taskno only when that page differs from the
    ''' chart's current one. Along the way it refreshes the global currentpage from the chart, so
    ''' currentpage reflects the chart's state before any switch. Errors are logged and not raised.
    ''' </summary>
    Public Sub Setthecurrentpagefortask(ByVal taskno As Integer)
        ' get the right page in place
        Dim taskpage As Integer
        Try
            taskpage = objmilestones.getpageoftaskline(taskno)
            currentpage = objmilestones.getcurrentpage
            If taskpage <> currentpage Then
                objmilestones.setcurrentpage(taskpage)
            End If
        Catch
            Logerrormessage("E1", "setthecurrentpagefortask")
        End Try

    End Sub
    ''' <summary>
    ''' Tells whether custom construct slot x is active. Slots outside 1 to 7 are never active. A
    ''' slot is active when its date field, after FixedUpText, is non-empty and is not "none".
    ''' </summary>
    Private Function CustomConstructInUse(ByVal x As Integer) As Boolean
        ' 1/18/2010 insure exists and not "none"
        Dim a As String
        Dim b As String
        If (x < 1) OrElse (x > 7) Then
            Return False
        End If
        ' Concatenating with "" turns a Nothing field into an empty string, so the length test
        ' below works on an unset slot.
        a = CCDateField(x) & ""

        b = FixedUpText(a)
        If Len(b) > 0 AndAlso b <> "none" Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Gives the legend caption for slot x. It returns the trimmed date field text unless that text
    ''' is empty or reads "none", in which case it builds a label from the number; for example, x =
    ''' 3 with a blank field gives "Legend Entry 3".
    ''' </summary>
    Private Function CustomConstructLegendCaption(ByVal x As Integer) As String
        'Returns the current legend entry if it's not blank.
        'Otherwise returns a text string labeling the legend entrry.
        Dim y As String
        Try
            y = Trim(CCDateField(x))
            If Len(y) > 0 AndAlso FixedUpText(y) <> "none" Then
                Return y
            Else
                Return "Legend Entry " & x
            End If
        Catch
        End Try
        Return "Legend Entry " & x 'backup case if trim fails - shouldn't happen
    End Function
    ''' <summary>
    ''' Adds one symbol to row taskno for each of the seven custom construct slots whose date field
    ''' is set and readable for this task. Each symbol takes its shape, bar type, level, texts and
    ''' note from that slot's settings. New symbols are appended after those already on the row, and
    ''' the row is sorted once at the end. Summary tasks are skipped entirely unless project summary
    ''' bars are turned on.
    ''' </summary>
    Public Sub PutOutSingleRowOfCustomSymbology(ByRef tsk As Microsoft.Office.Interop.MSProject.Task, ByRef taskno As Integer, ByVal MilestonesObject As Object)
        ' 9/17/2012
        'Exceptions 9/17/2012

        ' 8/05/2010 check if summary tasks and add project summary false
        If iAddProjectSummaryBars = 0 And tsk.Summary = True Then Exit Sub

        Dim x As String
        Dim y As String
        Dim legendtextstring As String, oneoffset As Integer, mysymbolno As Integer, linetype As Integer, level As Integer, datefield As String, dateebjectvalue As DateTime
        Dim symbolindex As Integer
        Dim percentcomplete As Integer
        Dim legendcaption As String
        Dim tasklink As String
        Dim symboltagstring As String
        Dim shape As Integer
        Dim percentcompletevalue As Double
        Dim symbolcount As Integer
        ' Read once before the loop, because every slot with its percent-complete option set uses
        ' this same task value.
        percentcompletevalue = Getpercentcompletevalue(percentcompletefield, tsk)

        ' 8/12/2019 insure camstom construct settings initialized
        If CCDateField(1) Is Nothing Then
            Getcustomconstructsettings()

        End If
        Try
            'start with symbol following last existing symbol
            symbolcount = MilestonesObject.getnumberofsymbolsinline(taskno) + 1 'last symbol used + 1

            For oneoffset = 1 To 7
                datefield = CCDateField(oneoffset)
                ' A slot whose date field reads "none" is switched off and adds nothing.
                If FixedUpText(datefield) = "none" Then
                    Continue For
                End If
                percentcomplete = CCPercentComplete(oneoffset)
                mysymbolno = CCSymShowNote(oneoffset)
                x = CCSymText1(oneoffset)
                y = CCSymText2(oneoffset)
                legendtextstring = CCSymText3(oneoffset)
                legendcaption = CCSymbolNote(oneoffset)
                shape = CCSymShape(oneoffset)
                linetype = CCBarType(oneoffset)
                level = CCLevel(oneoffset)
                ' A bar type of 0 means a lone symbol with no link. Otherwise the symbol is linked
                ' to the index after its own. For example, with symbolcount 3 the new symbol is 3
                ' and it points to 4, which is the next symbol this loop adds.
                If linetype = 0 Then
                    symbolindex = 0
                Else
                    symbolindex = symbolcount + 1
                End If
                ' The slot's own setting replaces the global iShowNotesOnSchedule before the four
                ' text lookups below.
                iShowNotesOnSchedule = mysymbolno
                TempStartSymText1 = GetSymbolNoteorText(x, tsk)
                TempStartSymtext2 = GetSymbolNoteorText(y, tsk)
                TempStartSymtext3 = GetSymbolNoteorText(legendtextstring, tsk)
                FinishSymbolNoteString = GetSymbolNoteorText(legendcaption, tsk)
                dateebjectvalue = GetTaskValueDate(tsk, datefield)
                milesdatestring = FormatTheDateStringShort(objmilestones, dateebjectvalue)

                tasklink = GetTaskValue(tsk, projectrefreshvariable)
                ' When the task has no usable date in this slot's field, the slot is logged and
                ' skipped, and symbolcount is left unchanged so no index is wasted.
                If bGetTaskValueDateValid = False Then
                    Logthis("Project Task" & tasklink & " no date for field: " & datefield, "PutOutRowOfCustomSymbology", objmilestones)
                    Continue For
                End If

                milesdatestring = FormatTheDateStringShort(objmilestones, dateebjectvalue)

                ' get tasklink persists
                tasklink = GetTaskValue(tsk, projectrefreshvariable)

                symboltagstring = GetSymbolTagString(tasklink, datefield, x, y, legendtextstring, legendcaption)
                nhour = Hour(dateebjectvalue)
                nMinute = Minute(dateebjectvalue)
                ' We put out one symbol for each date
                Try
                    MilestonesObject.AddSymbol(taskno, milesdatestring, shape, linetype, symbolindex, 1, 0, 1, nhour, nMinute, TempStartSymText1, TempStartSymtext2, TempStartSymtext3, symboltagstring)
                    ' symbolcount still equals the index of the symbol just added, because it is
                    ' only incremented further down. That is why the percent override lands on the
                    ' new symbol.
                    If percentcomplete = 1 Then
                        ' add override for % complete
                        MilestonesObject.setsymbolproperty(taskno, symbolcount, "Percent1override", percentcompletevalue)
                    End If
                    '   8/18/2010
                    Setleveloflastsymbolonrow(MilestonesObject, taskno, level)
                    ' Link-task-row interfaces attach the note only when TagSymbolTextAndNotes is
                    ' 1. Every other interface always attaches it.
                    If ProjectInterfaceType = "linktaskrow" Or ProjectInterfaceType = "linktaskrowdialog" Then
                        If TagSymbolTextAndNotes = 1 Then
                            AddNoteToLastSymbolOnRow(MilestonesObject, taskno, FinishSymbolNoteString)
                        End If
                    Else
                        AddNoteToLastSymbolOnRow(MilestonesObject, taskno, FinishSymbolNoteString)
                    End If
                    ' During an appending refresh, the new symbol is flagged with value 2.
                    If bAppendingTasksDuringRefresh = True Then
                        Setsymbolflag(taskno, symbolcount, 2, objmilestones)
                    End If
                    symbolcount = symbolcount + 1
                Catch
                    Logerrormessage("E1", "PutOutSingleRowOfCustomSymbology")
                    ' After a failure, the counter is recomputed from the chart's real symbol
                    ' count. This keeps later slots aligned even if the add only partly succeeded.
                    symbolcount = MilestonesObject.getnumberofsymbolsinline(taskno) + 1
                End Try
            Next
            ' Sorting happens only after all slots are added, so the symbol indexes used inside
            ' the loop are valid only before this call.
            MilestonesObject.sortsymbols(taskno)
            NTotalTasksImported = NTotalTasksImported + 1

        Catch
            Logerrormessage("E2", "PutOutSingleRowOfCustomSymbology")

        End Try

    End Sub
    ''' <summary>
    ''' Builds a roadmap row for the task on chart row currenttask, not on taskno. It adds a start
    ''' and a finish symbol: shapes 1 and 2, linked, for summary tasks, and shapes 3 and 4 for other
    ''' tasks. When the task has a baseline it adds a linked baseline start and baseline finish pair
    ''' (shapes 5 and 6). It then attaches the task hyperlink to finish symbols, writes the start
    ''' and finish notes, and sets the row's percent complete.
    ''' </summary>
    Public Sub PutOutRoadMap(ByRef tsk As Microsoft.Office.Interop.MSProject.Task, ByRef taskno As Integer)
        Dim line2text As String
        Dim i As Integer
        Dim j As Integer
        Dim text1 As String
        Dim text2 As String
        Dim text3 As String
        Dim Percentcomplete As Double
        Dim symbolindex As Integer
        Dim symboltag As String
        Dim tasklink As String
        Dim widthindex As Integer
        Dim datestring As String
        Dim futureline As Integer, colorindex As Integer

        Dim objCustTask As Object
        FNname = "PutOutRoadMap"
        Logthis("1", "PutOutRoadMap", objmilestones)
        Try
            ' Late-bound alias for the chart object, so that chart methods not known at compile
            ' time can be called.
            objCustTask = objmilestones
            StartSymbolNoteString = ""
            FinishSymbolNoteString = ""

            errortext = "start, taskno: " & taskno
            tasklink = GetTaskValue(tsk, projectrefreshvariable)
            ' Make sure customized date format is working
            CheckEarlyLateDates(tsk.Start)
            CheckEarlyLateDates(tsk.Finish)
            If StartSymbolTextLine1 <> "none" Then
                text1 = GetTaskValue(tsk, StartSymbolTextLine1)
                text1 = FormatSymbolText(text1, StartSymbolTextLine1)
            Else
                text1 = ""
            End If
            If FinishSymbolTextLine1 <> "none" Then
                text2 = GetTaskValue(tsk, FinishSymbolTextLine1)
                text2 = FormatSymbolText(text2, FinishSymbolTextLine1)
            Else
                text2 = ""
            End If
            plannedfinishsymbolindex(currenttask) = 2
            errortext = "non-summary"
            ' Number of whole days from start to finish. For example, a task from the 1st to the
            ' 11th gives 10, so the midpoint below lands 5 days after the start.
            widthindex = SmartStringToInt(DateDiff("d", tsk.Start, tsk.Finish), 0)
            datestring = DateAdd("d", widthindex / 2, tsk.Start)
            nhour = Hour(tsk.Start)
            nMinute = Minute(tsk.Start)
            ' Add taskname
            ' Add plannedstart separately
            milesdatestring = Hour(datestring)
            line2text = tsk.Name
            ' A summary task gets symbol shape 1 with the task name, linked with bar type 1 to
            ' symbol 2. Shape 2 marks the finish.
            If tsk.Summary = True Then
                milesdatestring = FormatTheDateStringShort(objmilestones, CDate(tsk.Start))

                symboltag = GetSymbolTagString(tasklink, "start", "name", "", "", StartSymbolNoteField)
                objCustTask.AddSymbol(currenttask, milesdatestring, 1, 1, 2, 0, 0, 1, 12, 0, line2text, "", "", symboltag)
                milesdatestring = FormatTheDateStringShort(objmilestones, tsk.Finish)
                symboltag = GetSymbolTagString(tasklink, "finish", "", "", "", FinishSymbolNoteField)
                objCustTask.AddSymbol(currenttask, milesdatestring, 2, 0, 0, 0, 0, 1, 12, 0, "", "", "", symboltag)
                milesdatestring = FormatTheDateStringShort(objmilestones, tsk.Start)
                symboltag = tasklink & ",start"
            Else

                milesdatestring = FormatTheDateStringShort(objmilestones, tsk.Start)
                symboltag = GetSymbolTagString(tasklink, "start", "name", "", "", StartSymbolNoteField)

                ' A regular task gets shape 3 with the task name, linked with bar type 2 to symbol
                ' 2. Shape 4 marks the finish.
                objCustTask.AddSymbol(currenttask, milesdatestring, 3, 2, 2, 0, 0, 1, 12, 0, line2text, "", "", symboltag)
                symboltag = GetSymbolTagString(tasklink, "finish", "", "", "", FinishSymbolNoteField)
                milesdatestring = FormatTheDateStringShort(objmilestones, tsk.Finish)
                objCustTask.AddSymbol(currenttask, milesdatestring, 4, 0, 0, 0, 0, 1, 12, 0, "", "", "", symboltag)
            End If

            'add baselines if any
            If LCase(tsk.BaselineStart.GetType.Name) <> "string" Then
                widthindex = SmartStringToInt(objCustTask.GetNumberOfSymbolsInLine(currenttask), 0)
                If widthindex > 0 Then

                    milesdatestring = FormatTheDateStringShort(objmilestones, CDate(tsk.BaselineStart))
                    symboltag = GetSymbolTagString(tasklink, "baselinestart", "none", "none", "none", "none")
                    ' The link target is the current symbol count + 2, which is the index the
                    ' baseline finish takes next. For example, with 2 symbols on the row, the
                    ' baseline start becomes 3 and points to 4.
                    objCustTask.AddSymbol(currenttask, milesdatestring, 5, 3, CInt(widthindex) + 2, 0, 0, 1, 12, 0, "", "", "", symboltag)

                    ' add baseline finish
                    milesdatestring = FormatTheDateStringShort(objmilestones, CDate(tsk.BaselineFinish))
                    symboltag = GetSymbolTagString(tasklink, "baselineFinish", "none", "none", "none", "none")
                    objCustTask.AddSymbol(currenttask, milesdatestring, 6, 0, 0, 0, 0, 1, 12, 0, "", "", "", symboltag)
                End If
            End If

            milesdatestring = FormatTheDateStringShort(objmilestones, CDate(tsk.Start))
            ' Walks every symbol now on the row. Only those whose tag contains ",fin" receive the
            ' task's hyperlink, and only when that hyperlink is longer than 3 characters.
            widthindex = SmartStringToInt(objCustTask.GetNumberOfSymbolsInLine(currenttask), 1)
            For i = 1 To widthindex
                symboltag = objCustTask.getsymbolproperty(currenttask, i, "symboltag")
                If InStr(symboltag, ",fin") > 0 Then

                    ' for finish symbol look for hyperlink on tasklink

                    hyperlinkstring = tsk.HyperlinkAddress
                    If Len(hyperlinkstring) > 3 Then
                        objCustTask.setsymbolhyperlink(currenttask, i, hyperlinkstring)
                    End If


                End If
            Next


            ' A note field of none is not looked up, and its note stays empty.
            If StartSymbolNoteField <> "none" Then
                StartSymbolNoteString = GetTaskValue(tsk, StartSymbolNoteField)
                StartSymbolNoteString = FormatSymbolText(StartSymbolNoteString, StartSymbolNoteField)
            End If
            If FinishSymbolNoteField <> "none" Then
                FinishSymbolNoteString = GetTaskValue(tsk, FinishSymbolNoteField)
                FinishSymbolNoteString = FormatSymbolText(FinishSymbolNoteString, FinishSymbolNoteField)
            End If
            'Now put out any notes on the symbols.
            PutOutNotesOnSchedule(currenttask, "start", StartSymbolNoteString, -3, 3, objproject, objmilestones)
            PutOutNotesOnSchedule(currenttask, "finish", FinishSymbolNoteString, 3, -3, objproject, objmilestones)

            Percentcomplete = Smartstringtodouble(tsk.PercentComplete)
            ' Percent complete is set on the row only when it falls between 0 and just under 100.
            ' A finished task at 100 leaves the row's value untouched.
            If Percentcomplete >= 0 And Percentcomplete < 100 Then objCustTask.setpercentcomplete(currenttask, Percentcomplete)
            ' Text position 10 for toolbox symbol 1 and 13 for symbol 2 is applied again on every
            ' roadmap row.
            objCustTask.settoolboxsymbolproperty(1, "TextPosition", 10)
            NTotalTasksImported = NTotalTasksImported + 1
            objCustTask.settoolboxsymbolproperty(2, "TextPosition", 13)
            objCustTask = Nothing
        Catch

            Logerrormessage("E1", "putoutroadmap")

        End Try
        errortext = "finish"
    End Sub
    ''' <summary>
    ''' Outputs one task as chart row currenttask. It records the task's successors and path key,
    ''' writes cell tags and outline level, and picks the row layout from ptemplatename. It then
    ''' fills earned-value cells or the configured columns, writes the cost and schedule stoplight
    ''' cells, updates the status text, and starts a new page when the row crosses a page boundary.
    ''' Any failure in a guarded step logs an error and jumps to finishup, which skips every later
    ''' step for this task.
    ''' </summary>
    Public Sub PutOutSingleTask(ByRef tsk As Microsoft.Office.Interop.MSProject.Task, ByRef taskno As Integer)
        Dim Flags As String
        Dim successi As Integer
        Dim tasklink As String
        Dim SuccessorTaskLocNo As Integer
        Dim StitchedTogether As Integer
        Dim nsuccess As Integer
        Dim outlinelevelincrease As Integer
        Dim SummaryTaskLocNo As Integer
        Dim FollowerTaskLocNo As Integer
        Dim ProjectAtThisTaskLevel As Integer
        Dim outlinelevel As Integer
        Dim statusmessage As String
        Dim objCustTask As Object
        FNname = "PutOutSingleTask"
        Dim cellvalue As String
        Logthis("1", "PutOutSingleTask", objmilestones)
        Dim StoplightColor As Integer
        objCustTask = objmilestones
        errortext = "start, taskno: " & taskno
        numberofsuccessors = 0

        ' Lets the user cancel with Escape before any work is done on this task.
        Checkforescapekey()

        If tsk Is Nothing Then
            GoTo finishup
        End If

        ' This should not be done here, which is the wrong spot.
        outlinelevel = SmartStringToInt(tsk.OutlineLevel, 1)
        ' useroutlinelevel only grows, so it ends up as the deepest outline level met so far.
        If outlinelevel > useroutlinelevel Then
            useroutlinelevel = outlinelevel
        End If


        ' This must run before the successor string below is built, because it fills the successor
        ' arrays for currenttask.
        GetSuccessors(tsk)

        fullpathindex(currenttask) = fileindex

        ' Stores the task's refresh-key value for this row. The path key below is built
        ' separately, from the "uniqueid" field.
        UniqueID(currenttask) = GetTaskValue(tsk, projectrefreshvariable)
        GetTaskValue(tsk, projectrefreshvariable)
        Dim szName As String = "uniqueid"
        Dim var As String = GetTaskValue(tsk, szName)

        errortext = "PutCell 1"

        ' 4/25/06 - Fill in fullpathonly as well.

        fullpathonly(currenttask) = fullpath(fullpathindex(currenttask))

        ' 8/24/03 change to position 2
        cellvalue = var


        ' This is the key TargetTask matches against. For example, subproject "Sub1" and uniqueid
        ' 42 give "Sub1\42".
        fullpath(currenttask) = Currentsubprojectname & "\" & cellvalue

        tempstring = ""
        ' Joins the row's stored successor keys with commas. For example, 3 successors give
        ' "s1,s2,s3".
        If Not nsuccessors Is Nothing Then


            If nsuccessors(currenttask) > 0 Then
                tempstring = tempstring & successor1(currenttask)
            End If
            If nsuccessors(currenttask) > 1 Then
                tempstring = tempstring & "," & successor2(currenttask)
            End If
            If nsuccessors(currenttask) > 2 Then
                tempstring = tempstring & "," & successor3(currenttask)
            End If
            If nsuccessors(currenttask) > 3 Then
                tempstring = tempstring & "," & successor4(currenttask)
            End If
            If nsuccessors(currenttask) > 4 Then
                tempstring = tempstring & "," & successor5(currenttask)
            End If
        End If

        Putouttaskcelltags(currenttask, tsk, objproject, objmilestones)


        SetFixOutlineLevel(currenttask, tsk.OutlineLevel, objproject, objmilestones)

        lastoutlinelevel = SmartStringToInt(tsk.OutlineLevel, 1)

        milesdatestring = FormatTheDateStringShort(objmilestones, CDate(tsk.Start))

        hyperlinkstring = tsk.HyperlinkAddress

        If Len(hyperlinkstring) > 3 Then
            objCustTask.SetTasklineHyperlink(currenttask, hyperlinkstring)
        End If


        ' Template names are normalized first. Any name beginning with "roadmap" takes the roadmap
        ' layout.
        ptemplatename = FixedUpText(ptemplatename)
        If Left(ptemplatename, 7) = "roadmap" Then
            PutOutRoadMap(tsk, taskno)


        ElseIf ptemplatename = "aheadbehindschedule" Then

            PutOutAheadBehind(tsk, taskno)
        Else
            PutOutSingleRowOfSymbology(tsk, taskno)
        End If


        ' Now special sub for EV project graph?
        If majortypestring = "earnedvalue" And ptemplatename = "graphonschedule" Then
            Try
                If tsk.OutlineChildren.Count = 0 Then
                    'these values already in %1
                    objCustTask.putcell(currenttask, 11, tsk.BaselineCost)
                    objCustTask.putcell(currenttask, 12, tsk.ACWP)
                    objCustTask.putcell(currenttask, 13, tsk.BCWP)
                    objCustTask.putcell(currenttask, 14, tsk.BCWS)

                End If
            Catch
                Logerrormessage("E1", "putoutsingletask")
                GoTo finishup
            End Try
            Try
                ' Columns 2 and 3 hold the absolute amounts, so a cost variance of -1234.5 is
                ' written as "$1,234.50", the same as +1234.5.
                If tsk.CV >= 0 Then
                    objCustTask.putcell(currenttask, 2, Format(tsk.CV, "$#,##0.00;($#,##0.00)"))
                Else
                    objCustTask.putcell(currenttask, 2, Format(Math.Abs(tsk.CV), "$#,##0.00;($#,##0.00)")) ' Now, change to "+", keep same color format.
                End If
                If tsk.SV >= 0 Then
                    objCustTask.putcell(currenttask, 3, Format(tsk.SV, "$#,##0.00;($#,##0.00)"))
                Else
                    objCustTask.putcell(currenttask, 3, Format(Math.Abs(tsk.SV), "$#,##0.00;($#,##0.00)"))
                End If
            Catch
                Logerrormessage("E2", "putoutsingletask")
                GoTo finishup
            End Try
        Else
            ' Hard code stoplight columns for now.
            taskno = currenttask
            PutOutColumnValues(tsk, taskno)
        End If

        ' Stoplights

        ' Figure Cost

        Dim FirstBarStart As Boolean = False
        ' 8/22/2011 changes to check baselines too

        If MDateChk(tsk.BaselineStart) = False Then
            FirstBarStart = True
        End If
        Try

            ' A column index of -1 turns the cost stoplight off.
            If CostStoplightcolumn > -1 Then

                StoplightColor = 1
                If FirstBarStart = True Then
                    StoplightColor = 2

                Else
                    ' regular logic
                    If tsk.BaselineCost < tsk.Cost Then
                        StoplightColor = 3 'red
                    End If
                End If
                objCustTask.putcell(currenttask, CostStoplightcolumn, CStr(StoplightColor))
            End If
        Catch
            Logerrormessage("E3", "putoutsingletask")
            GoTo finishup
        End Try
        FirstBarStart = False
        Try
            ' If a baseline start date then yellow otherwise base on variance
            If ScheduleStopLightColumn > -1 Then

                ' Schedule: 4 when the task start isn't a valid date. 2 with no baseline start, or
                ' when baseline finish equals finish. 3 when finish is later than baseline finish,
                ' else 1.
                If MDateChk(tsk.Start) = False Then
                    StoplightColor = 4
                Else

                    ' 8/22/2011 changes in here to first check if baseline start date

                    If MDateChk(tsk.BaselineStart) = False Then
                        FirstBarStart = True
                        StoplightColor = 2
                    End If
                    If FirstBarStart = False Then
                        If MDateChk(tsk.BaselineStart) = False Or tsk.BaselineFinish = tsk.Finish Then
                            StoplightColor = 2
                        ElseIf tsk.Finish > tsk.BaselineFinish Then
                            StoplightColor = 3 'red
                        Else
                            StoplightColor = 1 'green
                        End If
                    End If
                End If
                objCustTask.putcell(currenttask, ScheduleStopLightColumn, CStr(StoplightColor))
            End If
        Catch
            Logerrormessage("E4", "putoutsingletask")
            GoTo finishup
        End Try


        Try
            ' Shows "Task: n Of: total" only while the total is larger than the current row
            ' number.
            If numberofrows > currenttask Then
                statusmessage = "Task: " & currenttask & " Of: " & numberofrows
            Else
                statusmessage = "Task: " & currenttask
            End If
            CommonFunctions.Refreshstatusform(statusmessage, objmilestones)
            ' Falls back to 10 when the chart's lines-per-page value can't be read as a number.
            ' Any value below 3 is then replaced by 12.
            LinesPerPage = SmartStringToInt(objCustTask.getlinesperpage, 10)
        Catch
            Logerrormessage("E5", "putoutsingletask")
            GoTo finishup
        End Try
        Try
            currentrow = currenttask
            If LinesPerPage < 3 Then LinesPerPage = 12
            ' Page number of this row. For example, row 25 with 12 lines per page gives Fix(25/12)
            ' + 1 = 3.
            newPage = SmarterC1INT(Fix(currenttask / LinesPerPage) + 1)
            ' When the row moves past the current page, a blank cell is written on the following
            ' row and currentpage is advanced.
            If newPage > currentpage Then
                objmilestones.putcell(currenttask + 1, 1, "  ")
                currentpage = newPage
            End If

            If ptemplatename = "evspipercentagebar(timephased)" Or ptemplatename = "evspipercentagebar" Then
                PutOutSpiPercentageBar(tsk, taskno)
            End If
        Catch
            Logerrormessage("E6", "putoutsingletask")
        End Try
finishup:
        errortext = "finish"
        objCustTask = Nothing
    End Sub
    Public Sub GetSuccessors(ByRef tsk As Microsoft.Office.Interop.MSProject.Task)
        Dim successorlist(5) As String
        Dim ti As String
        Dim successorlisttype(5) As Integer
        Dim i As Integer, j As Integer, k As Integer
        FNname = "GetSuccessors"
        Logthis("1", "GetSuccessors", objmilestones)
        ' The separator starts as the application's list separator. A comma or semicolon found in
        ' the successor text overrides it, and a semicolon wins when both are present.
        ti = objproject.Application.ListSeparator
        Try
            FNname = "GetSuccessors"
            errortext = "Start"

            ' ensure unique id successors split on correct character

            If InStr(tsk.UniqueIDSuccessors, ",") > 0 Then ti = ","
            If InStr(tsk.UniqueIDSuccessors, ";") > 0 Then ti = ";"
            ' The successor task count only decides whether the text gets parsed at all. The
            ' working count is then taken from the number of pieces after the split and capped at
            ' 5 again.
            numberofsuccessors = SmarterC1INT(tsk.SuccessorTasks.Count)
            If numberofsuccessors > 5 Then numberofsuccessors = 5
            If numberofsuccessors > 0 Then
                Dim successorstringlist() As String = Split(tsk.UniqueIDSuccessors, ti)

                numberofsuccessors = UBound(successorstringlist) + 1

                If numberofsuccessors < 1 Then
                    ti = ";"
                    successorstringlist = Split(tsk.UniqueIDSuccessors, ti)
                    numberofsuccessors = UBound(successorstringlist) + 1
                End If

                If numberofsuccessors > 5 Then numberofsuccessors = 5
                If numberofsuccessors > 0 Then
                    For i = 1 To numberofsuccessors
                        successorlisttype(i) = 1 'default
                        ' get succ. full path basically same as the task full path

                        If InStr(1, successorstringlist(i - 1), ".mpp") < 1 Then
                            successorlist(i) = Currentsubprojectname & "\" & successorstringlist(i - 1)

                        Else

                            successorlist(i) = successorstringlist(i - 1)
                        End If
                        ' The suffix tests run in the order FS, SS, SF, FF, and a later match
                        ' overrides an earlier one. A suffix counts only when it lies past
                        ' position 5 and after any ".mpp". For example, "Sub1\42SS" has SS at
                        ' position 8, so it is cut to "Sub1\42" with type 2.
                        j = InStr(successorlist(i), ".mpp")
                        k = InStr(successorlist(i), "FS")
                        If k > 5 And k > j Then
                            successorlist(i) = Left(successorlist(i), k - 1)
                            successorlisttype(i) = 1

                        End If
                        k = InStr(successorlist(i), "SS")
                        If k > 5 And k > j Then
                            successorlist(i) = Left(successorlist(i), k - 1)
                            successorlisttype(i) = 2

                        End If
                        k = InStr(successorlist(i), "SF")
                        If k > 5 And k > j Then
                            successorlist(i) = Left(successorlist(i), k - 1)
                            successorlisttype(i) = 3

                        End If
                        k = InStr(successorlist(i), "FF")
                        If k > 5 And k > j Then
                            successorlist(i) = Left(successorlist(i), k - 1)
                            successorlisttype(i) = 4

                        End If

                    Next
                End If
            End If



            ' Each array grows to currenttask + 1 while keeping earlier rows. This keeps index
            ' currenttask in range even when the row number jumps.
            ReDim Preserve successor1(currenttask + 1)

            ReDim Preserve successor2(currenttask + 1)

            ReDim Preserve successor3(currenttask + 1)

            ReDim Preserve successor4(currenttask + 1)

            ReDim Preserve successor5(currenttask + 1)


            ReDim Preserve successor1type(currenttask + 1)

            ReDim Preserve successor2type(currenttask + 1)

            ReDim Preserve successor3type(currenttask + 1)

            ReDim Preserve successor4type(currenttask + 1)

            ReDim Preserve successor5type(currenttask + 1)

            ReDim Preserve nsuccessors(currenttask + 1)

            nsuccessors(currenttask) = numberofsuccessors

            ' Only the first numberofsuccessors slots are written, and the others keep whatever
            ' that row held before.
            If numberofsuccessors > 0 Then
                successor1(currenttask) = successorlist(1)
                successor1type(currenttask) = successorlisttype(1)
            End If
            If numberofsuccessors > 1 Then
                successor2(currenttask) = successorlist(2)
                successor2type(currenttask) = successorlisttype(2)
            End If
            If numberofsuccessors > 2 Then
                successor3(currenttask) = successorlist(3)
                successor3type(currenttask) = successorlisttype(3)
            End If
            If numberofsuccessors > 3 Then
                successor4(currenttask) = successorlist(4)
                successor4type(currenttask) = successorlisttype(4)
            End If
            If numberofsuccessors > 4 Then
                successor5(currenttask) = successorlist(5)
                successor5type(currenttask) = successorlisttype(5)
            End If


            nsuccessors(currenttask) = numberofsuccessors
        Catch
            Logerrormessage("E1", "getsuccessors")

        End Try
        errortext = "finish"
    End Sub
    ''' <summary>
    ''' Draws dependency connectors once every row has been output. For each row from 1 to
    ''' totaltasks, it resolves up to five stored successors to row numbers through TargetTask and
    ''' calls AddVerticalConnector with the slot number and link type. An unresolved successor jumps
    ''' to the next slot. An exception in any block stops the whole pass, so later rows get no
    ''' connectors.
    ''' </summary>
    Public Sub DoSuccessors()
        ' Makes 2 passes through the milestones to first put in the symbols,then the vertical lines.
        Dim n As Integer
        Dim startsymbolindex As Integer
        Dim successortaskno As Integer, symbolindex As Integer
        Dim statusmessage As String
        Dim datefield As String
        Dim symboltypeindex As Integer
        FNname = "DoSuccessors"
        Logthis("1", "DoSuccessors", objmilestones)
        With objmilestones
            ' A DontDoLinks value of 1 skips the whole pass.
            If DontDoLinks = 1 Then
                GoTo finishup
            End If
            Try
                FNname = "DoSuccessors"
                If Len(SelectionFlag) > 3 Then
                    If FixedUpText(SelectionFlag) = "alltasks" Then
                        ' no need to check successors, all tasks largely on
                    End If
                End If
                ' turn off showlinks for all tasks speed up refresh
                If ganttshowdependencies = 0 Then
                    .SetShowLinks("off")
                Else
                    .SetShowLinks("on")
                End If
            Catch
                Logerrormessage("E1", "DoSuccessors")
                GoTo finishup
            End Try

            For n = 1 To totaltasks
                Try
                    errortext = "Start"
                    statusmessage = "Pass 2. Task: " & n & " Of: " & totaltasks
                    CommonFunctions.Refreshstatusform(statusmessage, objmilestones)
                    startsymbolindex = SmartStringToInt(.getnumberofsymbolsinline(n), 1)

                    ' 8/05/2013- do new flags
                    symbolindex = plannedfinishsymbolindex(n)

                    If startsymbolindex > 0 Then
                        For symbolindex = 1 To startsymbolindex

                            datefield = .getsymbolproperty(n, symbolindex, "Date")
                            symboltypeindex = SmartStringToInt(.getsymbolproperty(n, symbolindex, "SymbolType"), 1)
                        Next
                    End If
                Catch
                    Logerrormessage("E2", "DoSuccessors")
                    Exit For

                End Try
                Try
                    If Not nsuccessors Is Nothing Then
                        ' Each slot is handled the same way: resolve the target row, skip on -1,
                        ' and read the target's symbols. Only slot 1 also calls
                        ' GetStartSymbolIndex and GetFinishSymbolIndex on the target.
                        If nsuccessors(n) > 0 Then
                            successortaskno = 1
                            successortaskno = TargetTask(n, successortaskno)
                            If successortaskno < 0 Then
                                GoTo checksecondsuccessor
                            End If
                            startsymbolindex = SmartStringToInt(.getnumberofsymbolsinline(successortaskno), 0)
                            If startsymbolindex > 0 Then
                                GetStartSymbolIndex(successortaskno, startsymbolindex, objmilestones)
                                GetFinishSymbolIndex(successortaskno, startsymbolindex, objmilestones)
                                For symbolindex = 1 To startsymbolindex

                                    datefield = .getsymbolproperty(successortaskno, symbolindex, "Date")
                                    symboltypeindex = SmartStringToInt(.getsymbolproperty(successortaskno, symbolindex, "SymbolType"), 1)
                                Next
                            End If

                            AddVerticalConnector(n, 1, successor1type(n), successortaskno, objmilestones)
                        End If
                    End If
                Catch
                    Logerrormessage("E3", "DoSuccessors")
                    Exit For
                End Try
checksecondsuccessor:

                Try
                    If Not nsuccessors Is Nothing Then
                        If nsuccessors(n) > 1 Then

                            successortaskno = 2
                            successortaskno = TargetTask(n, successortaskno)
                            If successortaskno < 0 Then
                                GoTo checkthirdsuccessor
                            End If
                            startsymbolindex = SmartStringToInt(.getnumberofsymbolsinline(successortaskno), 1)
                            If startsymbolindex > 0 Then
                                For symbolindex = 1 To startsymbolindex

                                    datefield = .getsymbolproperty(successortaskno, symbolindex, "Date")
                                    symboltypeindex = SmartStringToInt(.getsymbolproperty(successortaskno, symbolindex, "SymbolType"), 1)
                                Next
                            End If

                            AddVerticalConnector(n, 2, successor2type(n), successortaskno, objmilestones)
                        End If
                    End If
                Catch
                    Logerrormessage("E5", "DoSuccessors")
                    Exit For
                End Try
checkthirdsuccessor:
                Try
                    If Not nsuccessors Is Nothing Then
                        If nsuccessors(n) > 2 Then

                            successortaskno = 3
                            successortaskno = TargetTask(n, successortaskno)
                            If successortaskno < 0 Then
                                GoTo checkfourthsuccessor

                            End If
                            startsymbolindex = SmartStringToInt(.getnumberofsymbolsinline(successortaskno), 1)
                            If startsymbolindex > 0 Then
                                For symbolindex = 1 To startsymbolindex

                                    datefield = .getsymbolproperty(successortaskno, symbolindex, "Date")
                                    symboltypeindex = SmartStringToInt(.getsymbolproperty(successortaskno, symbolindex, "SymbolType"), 1)
                                Next
                            End If

                            AddVerticalConnector(n, 3, successor3type(n), successortaskno, objmilestones)
                        End If
                    End If
                Catch
                    Logerrormessage("E6", "DoSuccessors")
                    Exit For
                End Try
checkfourthsuccessor:
                Try
                    If Not nsuccessors Is Nothing Then
                        If nsuccessors(n) > 3 Then
                            successortaskno = 4
                            successortaskno = TargetTask(n, successortaskno)
                            If successortaskno < 0 Then
                                GoTo checkfifthsuccessor
                            End If
                            startsymbolindex = SmartStringToInt(.getnumberofsymbolsinline(successortaskno), 1)
                            If startsymbolindex > 0 Then
                                For symbolindex = 1 To startsymbolindex

                                    datefield = .getsymbolproperty(successortaskno, symbolindex, "Date")
                                    symboltypeindex = SmartStringToInt(.getsymbolproperty(successortaskno, symbolindex, "SymbolType"), 1)
                                Next
                            End If

                            AddVerticalConnector(n, 4, successor4type(n), successortaskno, objmilestones)
                        End If
                    End If
                Catch
                    Logerrormessage("E7", "DoSuccessors")
                    Exit For
                End Try
checkfifthsuccessor:
                Try
                    If Not nsuccessors Is Nothing Then
                        If nsuccessors(n) > 4 Then
                            successortaskno = 5
                            successortaskno = TargetTask(n, successortaskno)
                            If successortaskno < 0 Then
                                'quit this task- not found
                                GoTo checksixthsuccessor
                            End If
                            startsymbolindex = SmartStringToInt(.getnumberofsymbolsinline(successortaskno), 1)
                            If startsymbolindex > 0 Then
                                For symbolindex = 1 To startsymbolindex

                                    datefield = .getsymbolproperty(successortaskno, symbolindex, "Date")
                                    symboltypeindex = SmartStringToInt(.getsymbolproperty(successortaskno, symbolindex, "SymbolType"), 1)
                                Next
                            End If

                            AddVerticalConnector(n, 5, successor5type(n), successortaskno, objmilestones)
                        End If
                    End If
                Catch
                    Logerrormessage("E8", "DoSuccessors")
                    Exit For
                End Try
checksixthsuccessor:
            Next

        End With
finishup:
        errortext = "finish"

    End Sub
    ''' <summary>
    ''' Converts a successor slot of row whichtask into the row number of the task it names. It
    ''' returns -1 when the slot array was never created, when whichsuccess is outside 1 to 5, when
    ''' the entry is "none", or when no row matches. The match is case-insensitive and exact against
    ''' fullpath(1) to fullpath(totaltasks), and the first match wins. For example, "Sub1\42" finds
    ''' "sub1\42" stored at row 7 and returns 7.
    ''' </summary>
    Public Function TargetTask(ByRef whichtask As Integer, ByRef whichsuccess As Integer) As Integer

        FNname = "TargetTask"
        Logthis("1", "TargetTask", objmilestones)
        errortext = "Start"
        TargetTask = -1
        Try


            Dim successorstring As String
            successorstring = "none"
            Select Case whichsuccess
                Case 1
                    If successor1 Is Nothing Then Exit Try
                    successorstring = successor1(whichtask)

                Case 2
                    If successor2 Is Nothing Then Exit Try
                    successorstring = successor2(whichtask)
                Case 3
                    If successor3 Is Nothing Then Exit Try
                    successorstring = successor3(whichtask)

                Case 4
                    If successor4 Is Nothing Then Exit Try
                    successorstring = successor4(whichtask)
                Case 5
                    If successor5 Is Nothing Then Exit Try
                    successorstring = successor5(whichtask)
            End Select
            If successorstring = "none" Then
                TargetTask = -1
                Exit Try
            End If

            Dim s1 As String, s2 As String
            Dim m As Integer

            For m = 1 To totaltasks
                s1 = StrConv(successorstring, vbLowerCase)

                s2 = StrConv(fullpath(m), vbLowerCase)

                If s1 = s2 Then
                    TargetTask = m
                    Exit Try
                End If

            Next
        Catch
            Logerrormessage("E1", "TargetTask")
        End Try

        errortext = "finish"

    End Function
    ''' <summary>
    ''' Writes up to 20 configured columns for the task on row taskno. Each column whose ColumnTag
    ''' is non-empty gets its value from that task field. Columns tagged "leave" or "special" are
    ''' read but not written. An error in one column is swallowed, so the other columns still get
    ''' written. The special indicator column is added afterwards for every major type except
    ''' resource.
    ''' </summary>
    Public Sub PutOutColumnValues(ByRef taskin As Microsoft.Office.Interop.MSProject.Task, ByRef taskno As Integer)
        Dim placementtype As String
        Dim i As Integer
        Dim itemp As Integer
        Dim outtext As String
        Dim objCustTask As Object
        Dim tempnote As String
        Dim startpos As Integer
        Dim addmorerows As Integer, ColumnMonitor As String
        Dim outputcount As Integer
        errortext = "Start"
        errortext = "taskno: " & taskno
        Dim IndicatorOutputted As Integer
        IndicatorOutputted = 0
        FNname = "PutOutColumnValues"
        Logthis("1", "PutOutColumnValues", objmilestones)
        objCustTask = objmilestones
        For i = 1 To 20
            Try
                ColumnMonitor = objCustTask.getcolumnproperty(i, "ColumnTag")
                If ColumnMonitor > "" Then
                    errortext = "column 1, taskno: " & currentrow & " columnleft1: " & ColumnLeft(1)
                    outtext = GetTaskValue(taskin, ColumnMonitor)
                    If ColumnMonitor <> "leave" And ColumnMonitor <> "special" Then objCustTask.putcell(taskno, i, outtext)
                    IndicatorOutputted = IndicatorOutputted + 1
                End If
            Catch
            End Try
        Next
        objCustTask = Nothing
        '213/18/2010 put out other columns when not resource
        If majortypestring <> "resource" Then
            PutOutSpecialIndicatorColumns(taskin, taskno)
        End If
        errortext = "finish"
    End Sub
    ''' <summary>
    ''' Computes the cost-and-schedule stoplight and, only for the "costandschedulestoplight"
    ''' template, writes it to column 11 of row taskno. A task at 100% complete gets "4". Otherwise
    ''' a late task gets "3" when its cost variance is above 0 and "2" when it is not, and a task
    ''' that isn't late gets "1" when its cost variance is 0 or less and "2" when it is above 0.
    ''' </summary>
    Public Sub PutOutSpecialIndicatorColumns(ByRef taskin As Microsoft.Office.Interop.MSProject.Task, ByRef taskno As Integer)
        Dim taskuid As String = ""
        Try
            ' The unique id is read only so that error messages can name the task.
            taskuid = taskin.UniqueID
        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "MPCTasks")
        End Try
        Dim Finishvariancevalue As Double
        'Properties to check whenever checking Variance
        Dim VarianceCheck As Boolean

        ' The "onschedule" path test:
        Dim begincheck As Boolean

        Dim cost2 As Double
        Dim stringtowrite As String

        Try
            begincheck = True
            VarianceCheck = True
            FNname = "PutOutSpecialIndicatorColumns"

            'OK, now the cost variance
            If LCase(TypeName(taskin.CostVariance)) = "string" Then
                cost2 = 0
            Else
                cost2 = Smartobjecttostringtodouble2(taskin.CostVariance)
            End If

        Catch
            Logerrormessage("E1 - " & taskno & " uniqueid: " & taskuid, "PutOutSpecialIndicatorColumns")

        End Try
        Try

            ' Schedule first.

            If TypeName(taskin.FinishVariance) = "string" Then
                Finishvariancevalue = 0
            Else
                Finishvariancevalue = Smartobjecttostringtodouble2(taskin.FinishVariance)
            End If


            ' begincheck starts True, and only a late status turns it False. The on-schedule,
            ' complete and future branches all keep it True.
            If taskin.Status = PjStatusType.pjOnSchedule Then
                begincheck = True
            End If

            If taskin.Status = PjStatusType.pjComplete Then
                begincheck = True
            End If

            If taskin.Status = PjStatusType.pjLate Then
                begincheck = False
            End If


            If taskin.Status = PjStatusType.pjFutureTask Then

                ' Future, so if not marked before, mark it now!
                begincheck = True

            End If

            If cost2 > 0 Then
                VarianceCheck = False
            End If

            If ptemplatename = "costandschedulestoplight" Then
                stringtowrite = "2"
                If taskin.PercentComplete = 100 Then
                    stringtowrite = "4"
                Else

                    If VarianceCheck = True And begincheck = True Then
                        stringtowrite = "1"
                    End If

                    If begincheck = False And VarianceCheck = True Then
                        stringtowrite = "2"
                    End If

                    If begincheck = False And VarianceCheck = False Then
                        stringtowrite = "3"
                    End If
                End If

                objmilestones.putcell(taskno, 11, stringtowrite)
            End If

        Catch
            Logerrormessage("E2 - task:" & taskno, "PutOutSpecialIndicatorColumns")

        End Try

    End Sub
End Module

Option Strict Off
Option Explicit On
Partial Public Module MPCXml
	
	
	'// some things just have to be global or performance will suck.
	
	
	Public Sub PutOutTasksXML(ByVal ObjMilestones As Object)
		Dim NewCurrentPage As Integer
		Dim iPageoftask As Integer
		
		Dim numTasks As Integer
        Dim numberoftaskstodo As Integer
		Dim skipTaskloop As Integer
		
        ' Clears critical-row and successor-overflow state from any earlier run before the
        ' critical toolbox row is set up.
        MPCTasks.ResetXmlCriticalRows()
        ResetXmlSuccessorOverflow()
        SetUpCriticalToolboxRowXML(ObjMilestones)
        ' Makes sure the array exists even if no task passes the filters.
        ReDim Preserve plannedfinishsymbolindex(1)
		
		MPCWizMain.FNname = "PutOutTasksXML"
		MPCMain.errortext = "start"
		
		'time to write out the tasks file
		' set the current page
		MPCMain.currentpage = 1
		' set all column left and columns right positioning off
		MPCWizMain.columncharsleft1 = 0
		MPCWizMain.columncharsleft2 = 0
		MPCWizMain.columncharsleft3 = 0
		MPCWizMain.columncharsleft4 = 0
		MPCWizMain.columncharsleft5 = 0
		MPCWizMain.columncharsright1 = 0
		MPCWizMain.columncharsright2 = 0
		MPCWizMain.columncharsright3 = 0
		MPCWizMain.columncharsright4 = 0
		MPCWizMain.columncharsright5 = 0
		
		skipTaskloop = 0
        If MPCWizMain.isDateSensitive = 1 Then
            ObjMilestones.setsymbolfilltostatus("on")
            ObjMilestones.setconnectorfilltostatus("on")
        End If
        Try
            If SmartStringToInt(ObjMilestones.getsummarybardisplay, 0) = 0 Then
                MPCWizMain.bSummary = True
            End If
            ' Lines per page is only applied for 1 to 299, and never for the custom chart type.
            If LinesPerPage > 0 And LinesPerPage < 300 Then
                If majortypestring <> "custom" Then
                    ObjMilestones.setlinesperpage(LinesPerPage)
                End If
            End If
            newPage = 1
            currentpage = 1
            ObjMilestones.ResetEscapeKey()
            currenttask = 0

            ' Red critical tasks, or the critical-path setting, force project summary bars on.
            ' Display mode 0 then shows them, and 2 is used otherwise.
            If icriticaltasksRed = 1 OrElse Getregistrysettinginteger("showcriticalpath", "0") = 1 Then
                iAddProjectSummaryBars = 1
            End If
            ObjMilestones.SetSummaryBarDisplay(If(iAddProjectSummaryBars = 0, 2, 0))
            ObjMilestones.SetHideBaselineSummaryBar("off")
            totaltasks = 0
            currenttask = 0
        Catch ex As Exception
            Logerrormessage("E1", "PutOutTasksXML")
        End Try
        
        ' need to set up the number of tasks here
        '////////////////////////////////////////////////////////////////
        ' first time round is just a dummy one to count tasks
        '////////////////////////////////////////////////////////////////
        If Not bIsFileP6XML AndAlso SmartStringToInt(ObjMilestones.milesXMLGetNumberOfTasks, 10) < 1 Then
            MsgBox("No tasks in this xml file")
            Logerrormessage("No Tasks Found in XML file", " ")
            CleanupAndEnd(Nothing, ObjMilestones)
            MPCMain.bcanceltasks = True
        Else
            Try
                ' This first pass only counts the rows the drawing pass will draw, so
                ' AllocTaskMemory is sized from it. Its name, critical-path and outline filters
                ' must stay in step with the second pass.
                For numTasks = 1 To XMLnumberoftasks - 1
                    If Len(xmlTaskName(numTasks)) >= 1 Then
                        If CriticalPathChart() = False OrElse XmlRowOnCriticalPath(numTasks) Then
                            If xmlOutlineLevel(numTasks) <= useroutlinelevel Then
                                currenttask = currenttask + 1
                                Refreshstatusform("Task" & CStr(currenttask), ObjMilestones)
                            End If
                        End If
                    End If
                Next numTasks
                ' The global count drops by one here, to the last row read, where the counting
                ' pass above stopped and the drawing pass below stops.
                XMLnumberoftasks = XMLnumberoftasks - 1
                numberoftaskstodo = currenttask
                AllocTaskMemory(numberoftaskstodo, ObjMilestones)
            Catch ex As Exception
                Logerrormessage("E2", "PutOutTasksXML")
            End Try
            currenttask = 0
            Refreshstatusform("Allocating memory" & CStr(skipTaskloop), ObjMilestones)
            BulkUpdateBegin(ObjMilestones)
            Try
                For numTasks = 1 To XMLnumberoftasks
                    If xmlTaskName(numTasks) <> "" Then
                        PollCancel(ObjMilestones) ' Makes the Cancel button on the progress dialog active
                        If CriticalPathChart() = False OrElse XmlRowOnCriticalPath(numTasks) Then
                            If xmlOutlineLevel(numTasks) <= useroutlinelevel Then
                                ' Cancelling jumps straight to the label, passing over the link
                                ' output and the final refresh.
                                If bcanceltasks = True Then
                                    BulkUpdateEnd(ObjMilestones)
                                    GoTo CleanupAndEnd
                                End If
                                totaltasks = totaltasks + 1
                                currenttask = currenttask + 1
                                ' These arrays grow one task at a time, always keeping index
                                ' currenttask + 1 valid.
                                ReDim Preserve UniqueID(currenttask + 1)
                                ReDim Preserve plannedfinishsymbolindex(currenttask + 1)
                                ReDim Preserve plannedfinishsymbolindex(currenttask + 1)
                                PutOutSingleTaskXML(numTasks, totaltasks, ObjMilestones)
                                PutOutColumnValuesxml(numTasks, totaltasks, ObjMilestones)
                                ' A new row can land on a later page. The display then switches to
                                ' the page holding that row.
                                Setcorrectpagenumber(totaltasks, ObjMilestones)
                                NewCurrentPage = SmartStringToInt(ObjMilestones.getcurrentpage, 1)
                                iPageoftask = SmartStringToInt(ObjMilestones.getpageoftaskline(totaltasks), 1)
                                If NewCurrentPage <> iPageoftask Then
                                    ObjMilestones.setcurrentpage(iPageoftask)
                                End If
                            End If
                        End If
                    End If
                    currentrow = currenttask
                    Refreshstatusform("Task: " & CStr(currenttask) & " of: " & CStr(numberoftaskstodo), ObjMilestones)
                Next numTasks
            Catch ex As Exception
                Logerrormessage("E3", "PutOutTasksXML")
            End Try
            BulkUpdateEnd(ObjMilestones)

            ' finally put out links after all tasks have been written
            DoSuccessorsxml(ObjMilestones)
            Refreshmilestones(Nothing, ObjMilestones)
        End If
        ' The result is discarded.
        SmartStringToInt(ObjMilestones.getnumberoflines, 10)
CleanupAndEnd:
        MPCMain.errortext = "Finish"
        ' This clears only the local copy of the parameter.
        ObjMilestones = Nothing
		
	End Sub
	
	' //////////////////////////////////////////////////////////////////////
	' Returns the status date
    ' //////////////////////////////////////////////////////////////////////
    Private Function XmlStatusDate(ByVal ObjMilestones As Object) As Date

        ' A P6 data date takes priority. An unreadable chart date falls back to today.
        If bIsFileP6XML AndAlso P6Data IsNot Nothing AndAlso P6Data.HasDataDate Then
            Return P6Data.DataDate
        End If
        Try
            Return CDate(CStr(ObjMilestones.GetCurrentDate))
        Catch
            Return Today
        End Try
    End Function

    ' //////////////////////////////////////////////////////////////////////
    ' numeric percent complete, 0 to 100. For P6 derived from the activity's
    ' Status element: a "complete" status is forced to 100.
    ' //////////////////////////////////////////////////////////////////////
    Private Function XmlPercentCompleteNumber(ByVal ntask As Integer, ByVal ObjMilestones As Object) As Double

        Try
            If bIsFileP6XML Then
                Dim act As MPCP6Xml.P6Activity = P6RowActivity(ntask)
                If act Is Nothing Then Return 0
                ' Any status containing "complet", in any letter case, counts as 100. Otherwise
                ' the stored fraction is scaled, so 0.45 becomes 45.
                If InStr(LCase(act.Status & ""), "complet") > 0 Then Return 100R
                Return act.PercentComplete * 100R
            End If
            Return Smartstringtodouble(GetTaskValuexml(ntask, "percentcomplete", ObjMilestones))
        Catch
            Return 0
        End Try
    End Function

    ' //////////////////////////////////////////////////////////////////////
    ' Direct status coding for P6: returns the finish-symbol code for one
    ' task from its schedule status, over the task or its subtasks.
    ' Returns 0 leaving the caller to use the percent-plus-dates test:
    ' not a P6 file, no status data, out of range, or no subtasks with data.
    ' //////////////////////////////////////////////////////////////////////
    Public Function P6StatusFinishSymbol(ByVal ntask As Integer) As Integer

        Try
            If bIsFileP6XML = False OrElse P6Data Is Nothing Then Return 0
            ' Out-of-range rows return 0, so the caller falls back to the percent-and-dates test.
            If ntask < 1 OrElse ntask > XMLnumberoftasks Then Return 0

            Dim act As MPCP6Xml.P6Activity = P6RowActivity(ntask)
            If act IsNot Nothing Then Return P6StatusSymbolOf(act)

            'summary task: rolls its subtasks up
            Dim outlineLevel As Integer = xmlOutlineLevel(ntask)
            Dim subCount As Integer = 0, completedCount As Integer = 0
            ' The subtasks are the rows after the summary, up to the first row at the summary's
            ' own outline level or shallower. Rows with no activity, such as nested summaries, are
            ' not counted. Example: two complete subtasks and one in progress give 3, and all
            ' three complete give 1.
            For i As Integer = ntask + 1 To XMLnumberoftasks
                If xmlOutlineLevel(i) <= outlineLevel Then Exit For
                Dim subAct As MPCP6Xml.P6Activity = P6RowActivity(i)
                If subAct IsNot Nothing Then
                    subCount += 1
                    Select Case P6StatusSymbolOf(subAct)
                        Case 1
                            completedCount += 1
                        ' The scan stops at the first late subtask, so rows after it are never
                        ' checked.
                        Case 5
                            'a late subtask marks the whole summary as late
                            Return 5
                    End Select
                End If
            Next
            If subCount < 1 Then Return 0
            Return If(completedCount = subCount, 1, 3)
        Catch ex As Exception
            Logerrormessage("E1", "P6StatusFinishSymbol")
            Return 0
        End Try
    End Function

    ' //////////////////////////////////////////////////////////////////////
    ' One activity's finish-symbol code from its schedule status: complete,
    ' late, or any other state.
    ' //////////////////////////////////////////////////////////////////////
    Private Function P6StatusSymbolOf(ByVal a As MPCP6Xml.P6Activity) As Integer

        ' Codes are 1 for complete, 5 for late and 3 for anything else, matching the summary
        ' roll-up above.
        Select Case MPCP6Xml.P6ScheduleStatus(P6Data, a)
            Case "complete"
                Return 1
            Case "late"
                Return 5
            Case Else
                Return 3
        End Select
    End Function

    ' //////////////////////////////////////////////////////////////////////
    ' chooses the finish symbol for one drawn task, used for xml format only
    ' //////////////////////////////////////////////////////////////////////
    Public Function XmlStatusFinishSymbol(ByVal ntask As Integer, ByVal pct As Double, ByVal finish As Date, ByVal statusdate As Date) As Integer

        'first choice: direct coding from the P6 status
        Dim direct As Integer = P6StatusFinishSymbol(ntask)
        ' Only a positive code is final. Zero passes the decision to the percent test.
        If direct > 0 Then Return direct

        'second choice: percent complete assessed against the dates
        Return MPCSummaryGraphs.StatusFinishSymbol(pct, finish, statusdate)
    End Function

    ' //////////////////////////////////////////////////////////////////////
    ' plots milestone finish dates as scatter markers in summary-bar lanes
    ' one lane per WBS level-1 element, shared x axis matching the
    ' finish dates shown on the screen, xml format only
    ' //////////////////////////////////////////////////////////////////////
    Public Sub FinishDatesScatteredXml(ByVal ObjMilestones As Object)

        Dim lanes As New List(Of MPCSummaryGraphs.ScatterLane)
        Dim lane As MPCSummaryGraphs.ScatterLane = Nothing

        MPCWizMain.FNname = "FinishDatesScatteredXml"
        ' The refresh field defaults to "uniqueid" and names the value stored as each marker's
        ' Uid.
        MPCMain.projectrefreshvariable = FixedUpText(Getregistrysetting("projectrefreshvariable", "uniqueid"))
        Dim statusdate As Date = Today
        statusdate = XmlStatusDate(ObjMilestones)

        Try
            Dim lastTask As Integer
            ' For other files, an unreadable count gives 0 and nothing is plotted.
            If bIsFileP6XML Then lastTask = XMLnumberoftasks Else lastTask = SmartStringToInt(ObjMilestones.milesXMLGetNumberOfTasks, 0) - 1
            For i As Integer = 1 To lastTask
                Dim nTaskName As String = ""
                Dim nOutline As Integer = 1
                Dim sFinish As String = ""
                Dim notSummary As Boolean = False
                If bIsFileP6XML Then
                    'cheap arrays: no xml query per task
                    nTaskName = If(xmlTaskName(i), "")
                    nOutline = xmlOutlineLevel(i)
                    sFinish = CStr(xmlFinishDate(i))
                    ' This holds the row's summary flag. Rows still flagged after the level test
                    ' below get no marker.
                    notSummary = xmlISsummary(i)
                Else
                    ' The host's task i + 1 fills row i of the arrays that GetTaskValuexml reads (XMLGetFields).
                    nTaskName = CStr(ObjMilestones.milesxmlgetname(i + 1)) & ""
                    nOutline = SmartStringToInt(ObjMilestones.milesxmlgetoutlinelevel(i + 1), 1)
                    sFinish = ObjMilestones.milesxmlgetfinish(i + 1)
                    notSummary = (GetTaskValuexml(i, "issummary", ObjMilestones) = "True")
                End If
                If Len(nTaskName) >= 1 AndAlso nOutline <= useroutlinelevel Then
                    'outline level object shown as a summary task only plots as a level-1 lane
                    notSummary = notSummary AndAlso nOutline < useroutlinelevel
                    PollCancel(ObjMilestones)
                    ' Leaving the loop still writes the lanes gathered so far.
                    If bcanceltasks = True Then Exit For
                    ' Each level-1 row opens a new lane. Rows before the first level-1 row have no
                    ' lane, so they are dropped by the lane test below.
                    If nOutline <= 1 Then
                        lane = New MPCSummaryGraphs.ScatterLane
                        lane.Title = nTaskName
                        lanes.Add(lane)
                    End If
                    If lane IsNot Nothing AndAlso notSummary = False AndAlso SmarterIsDate(sFinish) Then
                        Dim sd As New MPCSummaryGraphs.ScatterDate
                        sd.Finish = CDate(sFinish)
                        sd.Uid = GetTaskValuexml(i, MPCMain.projectrefreshvariable, ObjMilestones)
                        ' An empty field name or "none", in any letter case, leaves the marker
                        ' text unset.
                        If Len(MPCWizMain.FinishSymbolTextLine1 & "") > 0 AndAlso LCase(MPCWizMain.FinishSymbolTextLine1) <> "none" Then
                            sd.Text = FormatSymbolText(GetTaskValuexml(i, MPCWizMain.FinishSymbolTextLine1, ObjMilestones), MPCWizMain.FinishSymbolTextLine1)
                        End If
                        If Len(MPCWizMain.FinishSymbolNoteField & "") > 0 AndAlso LCase(MPCWizMain.FinishSymbolNoteField) <> "none" Then
                            sd.Note = FormatSymbolText(GetTaskValuexml(i, MPCWizMain.FinishSymbolNoteField, ObjMilestones), MPCWizMain.FinishSymbolNoteField)
                        End If
                        sd.Percent = XmlPercentCompleteNumber(i, ObjMilestones)
                        ' The symbol is only set when status coding is on. Otherwise it keeps its
                        ' default.
                        If MPCSummaryGraphs.mScatterStatusCoded Then sd.Symbol = XmlStatusFinishSymbol(i, sd.Percent, sd.Finish, statusdate)
                        lane.Dates.Add(sd)
                    End If
                End If
            Next
            MPCSummaryGraphs.WriteScatterLanes(ObjMilestones, lanes)
            Refreshmilestones(Nothing, ObjMilestones)
        Catch ex As Exception
            Logerrormessage("E1", "FinishDatesScatteredXml")
        End Try
    End Sub
End Module

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports BrasaFen.MPColumnFunctions
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCWizFns
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCCyvovex
Imports BrasaFen.MPCAltezo
Imports BrasaFen.CommonFunctions
Imports BrasaFen.CommonVariables
Imports System.IO
Imports System.Windows.Forms

Partial Public Module MPCTasks
#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Charts tasks whose start has slipped (positive StartVariance). A task is kept only if it is
    ''' at or above useroutlinelevel, active, and passes the selection flag. Each kept task takes
    ''' the next chart row, numbered by currenttask.
    ''' </summary>
    Public Sub PutOutSlippingTasks(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)
#Enable Warning IDE1006 ' Naming Styles
        ReDim Preserve fullpath(1)  '   Array of full task names
        ReDim Preserve fullpathonly(1) '   Array of full task names
        ReDim Preserve fullpathindex(1) '   Array of full task names
        ReDim Preserve plannedfinishsymbolindex(1) '   Array of index to the next Finish Truck for display
        FNname = "PutOutSlippingTasks"
        Logthis("1", "PutOutSlippingTasks", ObjMilestones)
        Try
            FNname = "PutOutSlippingTasks"
            errortext = "start"
            currentpage = 1
            fileindex = 1
            iAddProjectSummaryBars = 1
            columncharsleft1 = 0
            columncharsleft2 = 0
            columncharsleft3 = 0
            columncharsleft4 = 0
            columncharsleft5 = 0
            columncharsright1 = 0
            columncharsright2 = 0
            columncharsright3 = 0
            columncharsright4 = 0
            columncharsright5 = 0
        Catch ex As Exception
            Logerrormessage("E1", "PutOutSlippingTasks")
        End Try
        Try
            If isDateSensitive = 1 Then
                ObjMilestones.setsymbolfilltostatus("on")    'sets duration bar color by status
                ObjMilestones.setconnectorfilltostatus("on")    'sets connectors by status
            End If
            ' This reads the summary bar setting before it is forced to 2 further down, so
            ' bSummary reflects the chart's prior setting.
            If SmartStringToInt(ObjMilestones.getsummarybardisplay(), 0) = 0 Then
                bSummary = True
            End If
        Catch ex As Exception
            Logerrormessage("E2", "PutOutSlippingTasks")
        End Try
        Try
            ' The page line count is left alone for the custom major type.
            If LinesPerPage > 0 And LinesPerPage < 300 Then    'set number of lines on page (MS limit 256)
                If majortypestring <> "custom" Then
                    ObjMilestones.setlinesperpage(LinesPerPage)
                End If
            End If
        Catch ex As Exception
            Logerrormessage("E3", "PutOutSlippingTasks")
        End Try

        newPage = 1
        currentpage = 1
        ' Slot 1 always holds the project's full name; task entries start above it.
        fullpathindex(1) = 1
        fullpath(1) = ObjProject.FullName
        fullpathonly(1) = ObjProject.FullName
        ' Any earlier escape press is cleared first, so it cannot end this run at the first check.
        ObjMilestones.ResetEscapeKey()    'allow this form to get control
        currenttask = 0  '          Keeps track of wbTake row we are processing
        ObjMilestones.SetSummaryBarDisplay(2) 'never allow summary bar display here
        ObjMilestones.SetHideBaselineSummaryBar("off")
        totaltasks = 0
        Dim taskend As Integer = ObjProject.Tasks.Count  '          Punch in end row value
        currenttask = 0
        Currentsubprojectname = ObjProject.FullName
        Dim ts As Tasks = ObjProject.Tasks
        ColumnSetupCacheReset()
        For Each Task As MSProject.Task In ts
            Try
                If Checkforescapekey(ObjProject, ObjMilestones) Then
                    Exit Sub
                End If
                If Task Is Nothing Then GoTo BlankRow
                'then check on the slip amount
                If Task.StartVariance <= 0 Then GoTo NeXTurn
                If Task.OutlineLevel > useroutlinelevel Then GoTo NeXTurn
                ' Cancel jumps straight to Cleanup, so Refreshmilestones and the "no slipping
                ' tasks" message are both skipped.
                If bcanceltasks Then GoTo Cleanup     'cancel button pressed
                If Len(SelectionFlag) > 3 And Not TaskSelectFlag(Task) Then GoTo NeXTurn    'only process  specific tasks with certain flags
                If Task.Active = False Then GoTo NeXTurn   'only process  active tasks
                'Set total number of tasks
                totaltasks += 1
                ' currenttask is the chart row for this task. totaltasks is passed to the output
                ' routines, and the two move together except where currenttask is stepped back
                ' below.
                currenttask += 1
                If Task Is Nothing Then GoTo BlankRow
                ' Sized to currenttask + 1 so the current row and the slot after it are both valid
                ' indexes. Slot 1 was already filled with the project name.
                ReDim Preserve fullpath(currenttask + 1)   '   Array of full task names
                ReDim Preserve fullpathonly(currenttask + 1)   '   Array of full task names
                ReDim Preserve fullpathindex(currenttask + 1)   '   Array of full task names
                ReDim Preserve UniqueID(currenttask + 1)
                ReDim Preserve plannedfinishsymbolindex(currenttask + 1) '   Array of index to the next Finish Truck for display
                If Task.Parent IsNot Nothing Then
                    ' When the plan has subprojects, the name is built from Task.Project alone and
                    ' the parent-path form below is skipped.
                    If ObjProject.Subprojects.Count > 0 Then
                        Currentsubprojectname = Task.Project & ".mpp"
                        GoTo dofullpath
                    End If
                    ParentPath = Task.Parent.Path
                End If
            Catch ex As Exception
                Logerrormessage("E4", "PutOutSlippingTasks")
            End Try
            Try
                ' ParentPath keeps the value from the last task that had a parent. If building the
                ' name throws, the master/subproject fallback in the Catch sets it instead.
                Currentsubprojectname = ParentPath & "\" & Task.Project & ".mpp"
            Catch ex As Exception
                If Task Is Nothing Then GoTo BlankRow
                If Task.Parent Is Nothing And Task.Subproject = "" Then  'master project

                ElseIf Task.Subproject > "" Then  ' subproject
                    Currentsubprojectname = Task.Subproject
                Else
                    Currentsubprojectname = ObjProject.FullName
                End If
            End Try
dofullpath:

            Try
                ' The counter was already bumped above, so a task that fails here gives its row
                ' back and the next kept task reuses it.
                If Len(SelectionFlag) > 3 And Not TaskSelectFlag(Task) Then
                    currenttask -= 1
                    GoTo NeXTurn    'only process  specific tasks with certain flags
                End If

                If Task.Active = False Then      'only process  active tasks
                    currenttask -= 1
                    GoTo NeXTurn
                End If

                ReDim Preserve fullpath(currenttask + 1)   '   Array of full task names
                ReDim Preserve fullpathonly(currenttask + 1)   '   Array of full task names
                ReDim Preserve plannedfinishsymbolindex(currenttask + 1) '   Array of index to the next Finish Truck for display
                'This is the main thing to do here (calls the subroutine to put out an individual task)
                PutOutSingleTask(Task, totaltasks, ObjProject, ObjMilestones)
                PutOutColumnValues(Task, totaltasks, ObjProject, ObjMilestones, True)
            Catch ex As Exception
                Logerrormessage("E5", "PutOutSlippingTasks")
            End Try
            GoTo NeXTurn
' Reached only when Task is Nothing. It marks column 20 and sets the outline one level below the
' last level used.
BlankRow:
            ObjMilestones.putcell(currenttask, 20, "Blank Row")
            SetFixOutlineLevel((currenttask), lastoutlinelevel + 1, ObjProject, ObjMilestones)
' Every task in the loop ends here, skipped or not. So NTotalTasksImported counts tasks visited,
' not tasks charted.
NeXTurn:
            currentrow = currenttask
            Dim strStatus As String = "Task: " & currenttask & " of: " & taskend
            Refreshstatusform(strStatus, ObjMilestones)
            '        'cecking if a page of sensitivity exceeded

            Setthecurrentpagefortask(currenttask, ObjMilestones)
            NTotalTasksImported += 1
        Next Task

        ' currentrow holds the last currenttask, so zero means no task was charted.
        If currentrow = 0 Then
            ObjMilestones.displaymessagebox("No slipping tasks in this project!")
        End If
        Refreshmilestones(ObjProject, ObjMilestones)
' Reached after a normal run and also directly on cancel.
Cleanup:
        errortext = "Finish"
        Exit Sub
    End Sub
    ''' <summary>
    ''' Moves the chart to the page that holds the given task line, but only when that page differs
    ''' from the current one. On error this is logged and the page stays as it was.
    ''' </summary>
    Public Sub Setthecurrentpagefortask(ByVal taskno As Integer, ByVal ObjMilestones As Object)
        Dim pageoftask As Integer
        Try
            pageoftask = CInt(ObjMilestones.getpageoftaskline(taskno))
            currentpage = ObjMilestones.getcurrentpage()
            If pageoftask <> currentpage Then
                ObjMilestones.setcurrentpage(pageoftask)
            End If
        Catch ex As Exception
            Logerrormessage("E1", "setthecurrentpagefortask")
        End Try
    End Sub
#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Charts tasks with no progress (PercentComplete of zero), using the same outline, selection
    ''' and active filters as the slipping-task version. Unlike that version, it shows no message
    ''' when nothing is found, does not sync the page per task, and turns links off at the end.
    ''' </summary>
    Public Sub PutOutUnstartedTasks(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)
#Enable Warning IDE1006 ' Naming Styles
        ReDim Preserve fullpath(1)  '   Array of full task names
        ReDim Preserve fullpathonly(1) '   Array of full task names
        ReDim Preserve fullpathindex(1) '   Array of full task names
        ReDim Preserve plannedfinishsymbolindex(1) '   Array of index to the next Finish Truck for display
        FNname = "PutOutUnstartedTasks"
        Logthis("1", "PutOutUnstartedTasks", ObjMilestones)
        Dim ObjMyMilestones As Object
        ObjMyMilestones = ObjMilestones
        Dim ObjActiveProject As Microsoft.Office.Interop.MSProject.Project
        ObjActiveProject = ObjProject
        FNname = "PutOutUnstartedTasks"
        errortext = "start"
        currentpage = 1
        fileindex = 1
        iAddProjectSummaryBars = 1
        columncharsleft1 = 0
        columncharsleft2 = 0
        columncharsleft3 = 0
        columncharsleft4 = 0
        columncharsleft5 = 0
        columncharsright1 = 0
        columncharsright2 = 0
        columncharsright3 = 0
        columncharsright4 = 0
        columncharsright5 = 0
        If isDateSensitive = 1 Then
            ObjMilestones.setsymbolfilltostatus("on")    'sets duration bar color by status
            ObjMilestones.setconnectorfilltostatus("on")    'sets connectors by status
        End If
        Try
            If SmartStringToInt(ObjMilestones.getsummarybardisplay(), 0) = 0 Then
                bSummary = True
            End If
            If LinesPerPage > 0 And LinesPerPage < 300 Then    'set number of lines on page (MS limit 256)
                If majortypestring <> "custom" Then
                    ObjMilestones.setlinesperpage(LinesPerPage)
                End If
            End If
            newPage = 1
            currentpage = 1
            fullpathindex(1) = 1
            fullpath(1) = ObjActiveProject.FullName
            fullpathonly(1) = ObjActiveProject.FullName
            ObjMilestones.ResetEscapeKey()    'allow this form to get control
        Catch ex As Exception
            Logerrormessage("E1", "PutOutUnstartedTasks")
        End Try
        currenttask = 0  '          Keeps track of wbTake row we are processing
        ObjMilestones.SetSummaryBarDisplay(2) 'never allow summary bar display here
        ObjMilestones.SetHideBaselineSummaryBar("off")
        totaltasks = 0
        Dim taskend As Integer = tasks.Count  '          Punch in end row value
        currenttask = 0

        Currentsubprojectname = ObjProject.FullName
        ' This walks the module-level tasks collection, not ObjProject.Tasks.
        Dim ts As Tasks = tasks
        ColumnSetupCacheReset()
        For Each Task As MSProject.Task In ts
            If Task Is Nothing Then GoTo NeXTurn '<<<<<<<<<    Shouldn't need this but ...                           >>>>>>>>>
            If Checkforescapekey(ObjProject, ObjMilestones) Then
                Exit Sub
            End If
            If Task Is Nothing Then
                GoTo BlankRow
            End If
            'first check on percent complete and outline level
            If Task.PercentComplete > 0 Then GoTo NeXTurn
            If Task.OutlineLevel > useroutlinelevel Then GoTo NeXTurn
            If bcanceltasks Then GoTo Cleanup     'cancel button pressed
            If Len(SelectionFlag) > 3 And Not TaskSelectFlag(Task) Then GoTo NeXTurn    'only process  specific tasks with certain flags
            If Task.Active = False Then GoTo NeXTurn   'only process  active tasks
            'Set total number of tasks
            totaltasks += 1
            currenttask += 1
            If Task IsNot Nothing Then  '>>>>>>>>>    Shouldn't need this but ...                           <<<<<<<<<<<
                ReDim Preserve fullpath(currenttask + 1)   '   Array of full task names
                ReDim Preserve fullpathonly(currenttask + 1)   '   Array of full task names
                ReDim Preserve fullpathindex(currenttask + 1)   '   Array of full task names
                ReDim Preserve UniqueID(currenttask + 1)
                ReDim Preserve plannedfinishsymbolindex(currenttask + 1) '   Array of index to the next Finish Truck for display
                If Task.Parent IsNot Nothing Then
                    If ObjProject.Subprojects.Count > 0 Then
                        Currentsubprojectname = Task.Project & ".mpp"
                        GoTo dofullpath
                    End If
                    ParentPath = Task.Parent.Path
                End If
                Try
                    Currentsubprojectname = ParentPath & "\" & Task.Project & ".mpp"
                    ' On success this skips the master/subproject fallback, so the fallback runs
                    ' only when the concatenation throws.
                    GoTo dofullpath
                Catch ex As Exception
                    Logerrormessage("E2", "PutOutUnstartedTasks")
                End Try
                If Task Is Nothing Then GoTo BlankRow
                If Task.Parent Is Nothing And Task.Subproject = "" Then  'master project
                ElseIf Task.Subproject > "" Then  ' subproject
                    Currentsubprojectname = Task.Subproject
                Else
                    Currentsubprojectname = ObjProject.FullName
                End If
dofullpath:

                ' As in the slipping version, a task rejected here gives back the row it was just
                ' counted into.
                If Len(SelectionFlag) > 3 And Not TaskSelectFlag(Task) Then
                    currenttask -= 1
                    GoTo NeXTurn    'only process  specific tasks with certain flag
                End If

                If Task.Active = False Then
                    currenttask -= 1
                    GoTo NeXTurn ' only process  active tasks
                End If

                ReDim Preserve fullpath(currenttask + 1)   '   Array of full task names
                ReDim Preserve fullpathonly(currenttask + 1)   '   Array of full task names
                ReDim Preserve plannedfinishsymbolindex(currenttask + 1) '   Array of index to the next Finish Truck for display
                'This is the main thing to do here (calls the subroutine to put out an individual task)
                PutOutSingleTask(Task, totaltasks, ObjProject, ObjMilestones)
                PutOutColumnValues(Task, totaltasks, ObjProject, ObjMilestones, True)
                GoTo NeXTurn
            End If

            'call subroutine to put out a blank row in middle of nowhere
BlankRow:
            ObjMyMilestones.putcell(currenttask, 20, "Blank Row")
            SetFixOutlineLevel((currenttask), lastoutlinelevel + 1, ObjActiveProject, ObjMyMilestones)
NeXTurn:
            currentrow = currenttask
            Dim strStatus2 As String = "Task: " & currenttask & " of: " & taskend
            Refreshstatusform(strStatus2, ObjMilestones)

            NTotalTasksImported += 1
        Next Task

        Refreshmilestones(ObjProject, ObjMilestones)
Cleanup:
        ' Links are switched off on both a normal finish and a cancel.
        ObjMyMilestones.SetShowLinks("off")
        errortext = "Finish"
        Exit Sub
    End Sub



    ''' <summary>
    ''' Valid numbers are 1 to 7; anything else is not in use. A construct is in use when its date
    ''' field text, after FixedUpText, is neither empty nor "none".
    ''' </summary>
    Private Function CustomConstructInUse(ByVal x As Integer) As Boolean
        If x < 1 OrElse x > 7 Then
            Return False
        End If
        Dim retv As String = CCDateField(x) & ""
        Dim rets As String = FixedUpText(retv)
        Return (Len(rets) > 0) AndAlso (rets <> "none")
    End Function

    ''' <summary>
    ''' Returns the trimmed date field text when it is set. Otherwise, or on any error, it returns a
    ''' numbered default; for example x = 3 gives "Legend Entry 3".
    ''' </summary>
    Private Function CustomConstructLegendCaption(ByVal x As Integer) As String
        'NOTE THAT CALLER SHOULD BE USING CustomConstructInUse to see if this call should be done at all 
        ' (don't check on legend strings at all since they may not be used except in wildcard candidates
        Try
            Dim s As String = Trim(CCDateField(x) & "")
            If (Len(s) > 0) AndAlso (FixedUpText(s) <> "none") Then Return s
        Catch ex As Exception
        End Try
        Return "Legend Entry " & x
    End Function

End Module

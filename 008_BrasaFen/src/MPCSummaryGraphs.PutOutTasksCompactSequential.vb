Imports Microsoft.Office.Interop

Partial Module MPCSummaryGraphs

    ''' <summary>
    ''' Compact sequential (compactsequentialtasks, ganttbars-compactsequential): for schedules
    ''' whose tasks follow one another, each top-level task opens a row titled with its name and
    ''' the tasks beneath it are drawn one after another on that row as bars (3 to 4 on connector
    ''' row 1) with their start text; a task that starts before the previous bar on the row ends
    ''' continues on a new row of the same group. A top-level task without subtasks is drawn on its
    ''' own row.
    ''' </summary>
    Public Sub PutOutTasksCompactSequential(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim r As Integer
        Dim row As Integer = 0
        Dim rowEnd As Date = Date.MinValue
        FNname = "PutOutTasksCompactSequential"
        If tasks Is Nothing Then tasks = ObjProject.Application.ActiveSelection.Tasks
        nrow = 0
        For Each TSK In tasks
            Try
                If Not SummaryTaskShown(TSK) Then Continue For
                If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                Dim ol As Integer = SmarterC1INT(TSK.OutlineLevel)
                If ol <= 1 Then
                    row = SummaryRowForTask(TSK, ObjProject, ObjMilestones)
                    rowEnd = Date.MinValue
                    If CBool(TSK.Summary) Then Continue For
                ElseIf CBool(TSK.Summary) AndAlso ol < useroutlinelevel Then
                    Continue For
                End If
                If row = 0 OrElse Not MDateChk(TSK.Finish, ObjMilestones) Then Continue For
                Dim s As Date = If(MDateChk(TSK.Start, ObjMilestones), CDate(TSK.Start), CDate(TSK.Finish))
                If s < rowEnd Then
                    ' Overlapping tasks are not sequential: the group goes on on a new row.
                    nrow = nrow + 1
                    row = nrow
                    Setthecurrentpagefortask(row, ObjMilestones)
                    SetFixOutlineLevel(row, CShort(2), ObjProject, ObjMilestones)
                End If
                currenttask = row
                symtext = GetSymbolNoteorText(StartSymbolTextLine1, TSK, ObjProject, ObjMilestones)
                If Len(symtext) < 1 Then symtext = CStr(TSK.Name)
                SummaryBar(row, TSK, 3, 4, 1, symtext, ObjProject, ObjMilestones)
                If CDate(TSK.Finish) > rowEnd Then rowEnd = CDate(TSK.Finish)
                ObjMilestones.refreshtask(row)
                Refreshstatusform("Task: " & CStr(TSK.Name), ObjMilestones)
            Catch ex As Exception
                Logerrormessage("E1", "PutOutTasksCompactSequential")
            End Try
        Next TSK
        For r = 1 To nrow
            ObjMilestones.sortsymbols(r)
        Next r
        ObjMilestones.refresh()
    End Sub

End Module

Imports Microsoft.Office.Interop

Partial Module MPCSummaryGraphs

    ''' <summary>
    ''' Space saver (spacesaver, ganttbars-spacesaver): fits as many tasks as possible on as few
    ''' rows as possible without collision. Each task that is not a summary above the user's
    ''' outline level goes on the first row whose last symbol (plus room for its text,
    ''' Getrowlastdate) ends before the task starts, or on a new row; it is drawn as a bar (3 to 4
    ''' on connector row 2) or a milestone (7) with its start text.
    ''' </summary>
    Public Sub PutOutTasksSpaceSaver(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim r As Integer, row As Integer
        FNname = "PutOutTasksSpaceSaver"
        If tasks Is Nothing Then tasks = ObjProject.Application.ActiveSelection.Tasks
        nrow = 0
        For Each TSK In tasks
            Try
                If Not SummaryTaskShown(TSK) Then Continue For
                If CBool(TSK.Summary) AndAlso SmarterC1INT(TSK.OutlineLevel) < useroutlinelevel Then Continue For
                If Not MDateChk(TSK.Finish, ObjMilestones) Then Continue For
                If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                Dim s As Date = If(MDateChk(TSK.Start, ObjMilestones), CDate(TSK.Start), CDate(TSK.Finish))
                row = 0
                For r = 1 To nrow
                    If SmartStringToInt(CStr(ObjMilestones.getnumberofsymbolsinline(r)), 0) = 0 OrElse Getrowlastdate(r, ObjMilestones) < s Then
                        row = r
                        Exit For
                    End If
                Next r
                If row = 0 Then
                    nrow = nrow + 1
                    row = nrow
                    Setthecurrentpagefortask(row, ObjMilestones)
                End If
                currenttask = row
                symtext = GetSymbolNoteorText(StartSymbolTextLine1, TSK, ObjProject, ObjMilestones)
                If Len(symtext) < 1 Then symtext = CStr(TSK.Name)
                SummaryBar(row, TSK, 3, If(CBool(TSK.Milestone), 7, 4), 2, symtext, ObjProject, ObjMilestones)
                AddNoteToLastSymbolOnRow(ObjMilestones, row, GetSymbolNoteorText(FinishSymbolNoteField, TSK, ObjProject, ObjMilestones))
                ObjMilestones.refreshtask(row)
                Refreshstatusform("Task: " & CStr(TSK.Name), ObjMilestones)
            Catch ex As Exception
                Logerrormessage("E1", "PutOutTasksSpaceSaver")
            End Try
        Next TSK
        For r = 1 To nrow
            ObjMilestones.sortsymbols(r)
        Next r
        ObjMilestones.refresh()
    End Sub

End Module

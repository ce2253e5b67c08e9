Imports Microsoft.Office.Interop

Partial Module MPCSummaryGraphs

    ''' <summary>
    ''' Condensed finish dates (condensedfinishdates, milestones-condensedfinishdates): one row per
    ''' task down to the user's outline level, drawn with small symbols so more fits on a page: a
    ''' summary task as a bar (1 to 2 on connector row 1), a milestone as its finish symbol (2), any
    ''' other task as a start and finish (2 to 2 on connector row 2), critical tasks red (15) when
    ''' icriticaltasksRed is on. Then every symbol is made small and the lines per page recomputed
    ''' (Dosymbolsizeslppanddates).
    ''' </summary>
    Public Sub CondensedFinishDates(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim n As Integer
        FNname = "CondensedFinishDates"
        If tasks Is Nothing Then tasks = ObjProject.Application.ActiveSelection.Tasks
        nrow = 0
        For Each TSK In tasks
            Try
                If Not SummaryTaskShown(TSK) Then Continue For
                If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                SummaryRowForTask(TSK, ObjProject, ObjMilestones)
                If Not MDateChk(TSK.Finish, ObjMilestones) Then Continue For
                symtext = GetSymbolNoteorText(FinishSymbolTextLine1, TSK, ObjProject, ObjMilestones)
                If CBool(TSK.Summary) Then
                    n = SummaryBar(nrow, TSK, 1, 2, 1, symtext, ObjProject, ObjMilestones)
                Else
                    n = SummaryBar(nrow, TSK, 2, 2, 2, symtext, ObjProject, ObjMilestones)
                End If
                If CBool(TSK.Critical) AndAlso icriticaltasksRed = 1 Then
                    For k As Integer = 1 To n
                        ObjMilestones.setsymbolproperty(nrow, k, "Symboltype", 15)
                    Next
                End If
                AddNoteToLastSymbolOnRow(ObjMilestones, nrow, GetSymbolNoteorText(FinishSymbolNoteField, TSK, ObjProject, ObjMilestones))
                ObjMilestones.refreshtask(nrow)
                Refreshstatusform("Task: " & nrow, ObjMilestones)
            Catch ex As Exception
                Logerrormessage("E1", "CondensedFinishDates")
            End Try
        Next TSK
        Dosymbolsizeslppanddates(0, ObjProject, ObjMilestones)
        ObjMilestones.refresh()
    End Sub

End Module

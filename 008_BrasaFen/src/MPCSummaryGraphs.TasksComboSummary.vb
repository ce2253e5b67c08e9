Imports Microsoft.Office.Interop

Partial Module MPCSummaryGraphs

    ''' <summary>
    ''' Combination (combination): one row per task down to the user's outline level, a summary
    ''' task drawn as a bar (3 to 4 on connector row 1) and any other task as its bar (3 to 4 on
    ''' connector row 2) or milestone (4); the finishes of the tasks below that level are combined
    ''' onto the row of the task above them as small finish symbols (2) carrying their finish text.
    ''' </summary>
    Public Sub TasksComboSummary(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim n As Integer
        Dim row As Integer = 0
        FNname = "TasksComboSummary"
        If tasks Is Nothing Then tasks = ObjProject.Application.ActiveSelection.Tasks
        If useroutlinelevel < 1 Then useroutlinelevel = 20
        nrow = 0
        For Each TSK In tasks
            Try
                If TSK Is Nothing Then Continue For
                If Len(SelectionFlag) > 3 AndAlso Not TaskSelectFlag(TSK) Then Continue For
                If CBool(TSK.Active) = False Then Continue For
                If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                If Not MDateChk(TSK.Finish, ObjMilestones) Then Continue For
                symtext = GetSymbolNoteorText(FinishSymbolTextLine1, TSK, ObjProject, ObjMilestones)
                If SmarterC1INT(TSK.OutlineLevel) <= useroutlinelevel Then
                    row = SummaryRowForTask(TSK, ObjProject, ObjMilestones)
                    n = SummaryBar(row, TSK, 3, 4, If(CBool(TSK.Summary), 1, 2), "", ObjProject, ObjMilestones)
                    If Len(symtext) > 0 Then ObjMilestones.setsymbolproperty(row, n, "SymbolText", symtext, 1)
                ElseIf row > 0 AndAlso Not CBool(TSK.Summary) Then
                    ' Deeper tasks are combined onto the row above them.
                    Dim f As Date = CDate(TSK.Finish)
                    uniqueidstring = GetTaskValue(TSK, projectrefreshvariable, ObjProject, ObjMilestones)
                    ObjMilestones.AddSymbol(row, FormatTheDateString(ObjMilestones, f), 2, 0, 0, 1, 0, 1, Hour(f), Minute(f), symtext, "", "",
                                            GetSymbolTagString(uniqueidstring, "finish", FinishSymbolTextLine1, "none", "none", FinishSymbolNoteField))
                Else
                    Continue For
                End If
                AddNoteToLastSymbolOnRow(ObjMilestones, row, GetSymbolNoteorText(FinishSymbolNoteField, TSK, ObjProject, ObjMilestones))
                Refreshstatusform("Task: " & row, ObjMilestones)
            Catch ex As Exception
                Logerrormessage("E1", "TasksComboSummary")
            End Try
        Next TSK
        For n = 1 To nrow
            ObjMilestones.sortsymbols(n)
            ObjMilestones.refreshtask(n)
        Next n
        ObjMilestones.refresh()
    End Sub

End Module

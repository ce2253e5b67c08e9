Imports Microsoft.Office.Interop

Partial Module MPCSummaryGraphs

    ''' <summary>
    ''' Scatter chart (scatterchart, milestones-scatterchart): each summary task above the user's
    ''' outline level gets a row with its summary bar (1 to 2 on connector row 1), and the tasks
    ''' directly beneath it come in as finish milestones (3) on that row, their names placed in
    ''' turn around the bar (PutOutSymbolText). A top-level task without subtasks gets its own row
    ''' with its bar (3 to 4 on connector row 2). Symbols are then made small with links off
    ''' (DosymbolsizeslppanddatesScatter).
    ''' </summary>
    Public Sub PutOutTasksScatter(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim n As Integer, symtextpos As Integer
        Dim parentRows As New Dictionary(Of Integer, Integer)
        FNname = "PutOutTasksScatter"
        If tasks Is Nothing Then tasks = ObjProject.Application.ActiveSelection.Tasks
        nrow = 0
        For Each TSK In tasks
            Try
                If Not SummaryTaskShown(TSK) Then Continue For
                If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                Dim ol As Integer = SmarterC1INT(TSK.OutlineLevel)
                symtext = CStr(TSK.Name)
                If CBool(TSK.Summary) AndAlso ol < useroutlinelevel Then
                    ' A summary row; the tasks one level down land on it.
                    parentRows(ol + 1) = SummaryRowForTask(TSK, ObjProject, ObjMilestones)
                    If MDateChk(TSK.Finish, ObjMilestones) Then SummaryBar(nrow, TSK, 1, 2, 1, "", ObjProject, ObjMilestones)
                ElseIf parentRows.ContainsKey(ol) AndAlso ol > 1 Then
                    If Not MDateChk(TSK.Finish, ObjMilestones) Then Continue For
                    Dim row As Integer = parentRows(ol)
                    Dim f As Date = CDate(TSK.Finish)
                    uniqueidstring = GetTaskValue(TSK, projectrefreshvariable, ObjProject, ObjMilestones)
                    ObjMilestones.AddSymbol(row, FormatTheDateString(ObjMilestones, f), 3, 0, 0, 1, 0, 1, Hour(f), Minute(f), "", "", "",
                                            GetSymbolTagString(uniqueidstring, "finish", "name", "none", "none", FinishSymbolNoteField))
                    symtextpos = (symtextpos Mod 6) + 1
                    PutOutSymbolText(row, n, symtext, symtextpos, ObjProject, ObjMilestones, True)
                    If setpercentcompleteforindividualbars = 1 Then
                        ObjMilestones.setsymbolproperty(row, n, "Percent1Override", Smartobjecttostringtodouble2(TSK.PercentComplete))
                    End If
                    AddNoteToLastSymbolOnRow(ObjMilestones, row, GetSymbolNoteorText(FinishSymbolNoteField, TSK, ObjProject, ObjMilestones))
                ElseIf ol <= 1 Then
                    SummaryRowForTask(TSK, ObjProject, ObjMilestones)
                    If MDateChk(TSK.Finish, ObjMilestones) Then SummaryBar(nrow, TSK, 3, 4, 2, symtext, ObjProject, ObjMilestones)
                End If
                Refreshstatusform("Task: " & symtext, ObjMilestones)
            Catch ex As Exception
                Logerrormessage("E1", "PutOutTasksScatter")
            End Try
        Next TSK
        For n = 1 To nrow
            ObjMilestones.sortsymbols(n)
        Next n
        DosymbolsizeslppanddatesScatter(0, ObjProject, ObjMilestones)
        ObjMilestones.refresh()
    End Sub

End Module

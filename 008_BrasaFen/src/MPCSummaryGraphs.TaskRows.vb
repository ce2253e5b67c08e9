Imports Microsoft.Office.Interop

Partial Module MPCSummaryGraphs

    ' Shared by the summary renderers (space saver, scatter, compact sequential, condensed finish
    ' dates, combination): whether a task of the selection is drawn at all (selected by the
    ' selection flag, active, and within the user's outline level).
    Private Function SummaryTaskShown(ByVal tskin As MSProject.Task) As Boolean
        If tskin Is Nothing Then Return False
        If Len(SelectionFlag) > 3 AndAlso Not TaskSelectFlag(tskin) Then Return False
        If CBool(tskin.Active) = False Then Return False
        If useroutlinelevel < 1 Then useroutlinelevel = 20
        Return SmarterC1INT(tskin.OutlineLevel) <= useroutlinelevel
    End Function

    ' Opens the next chart row (nrow) for a task: its column values, cell tags and outline level.
    Private Function SummaryRowForTask(ByVal tskin As MSProject.Task, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As Integer
        nrow = nrow + 1
        currentrow = nrow
        currenttask = nrow
        Setthecurrentpagefortask(nrow, ObjMilestones)
        PutOutColumnValues(tskin, nrow, ObjProject, ObjMilestones, False)
        Putouttaskcelltags(nrow, tskin, ObjProject, ObjMilestones)
        SetFixOutlineLevel(nrow, CShort(SmarterC1INT(tskin.OutlineLevel)), ObjProject, ObjMilestones)
        Return nrow
    End Function

    ' Adds a start/finish bar (or a single symbol when the task is a milestone or has no start) for
    ' a task on row, start symbol startsym and finish symbol finishsym joined on connector row
    ' connectorrow; the start carries text. Returns the index of the finish symbol.
    Private Function SummaryBar(ByVal row As Integer, ByVal tskin As MSProject.Task, ByVal startsym As Integer, ByVal finishsym As Integer,
                                ByVal connectorrow As Integer, ByVal text As String, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As Integer
        Dim uid As String = GetTaskValue(tskin, projectrefreshvariable, ObjProject, ObjMilestones)
        Dim n As Integer = SmartStringToInt(CStr(ObjMilestones.getnumberofsymbolsinline(row)), 0)
        Dim f As Date = CDate(tskin.Finish)
        Dim ftag As String = GetSymbolTagString(uid, "finish", FinishSymbolTextLine1, "none", "none", FinishSymbolNoteField)
        If CBool(tskin.Milestone) OrElse Not MDateChk(tskin.Start, ObjMilestones) OrElse CDate(tskin.Start) = f Then
            ObjMilestones.AddSymbol(row, FormatTheDateString(ObjMilestones, f), finishsym, 0, 0, 1, 0, 1, Hour(f), Minute(f), text, "", "", ftag)
            Return n + 1
        End If
        Dim s As Date = CDate(tskin.Start)
        ObjMilestones.AddSymbol(row, FormatTheDateString(ObjMilestones, s), startsym, connectorrow, n + 2, 0, 0, 1, Hour(s), Minute(s), text, "", "",
                                GetSymbolTagString(uid, "start", StartSymbolTextLine1, "none", "none", "none"))
        ObjMilestones.AddSymbol(row, FormatTheDateString(ObjMilestones, f), finishsym, 0, 0, 1, 0, 1, Hour(f), Minute(f), "", "", "", ftag)
        If setpercentcompleteforindividualbars = 1 Then
            ObjMilestones.setsymbolproperty(row, n + 1, "Percent1Override", Smartobjecttostringtodouble2(tskin.PercentComplete))
        End If
        Return n + 2
    End Function

End Module

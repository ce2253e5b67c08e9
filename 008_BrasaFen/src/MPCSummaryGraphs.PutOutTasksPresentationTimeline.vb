Imports Microsoft.Office.Interop

Partial Module MPCSummaryGraphs

    ''' <summary>
    ''' Presentation timeline (presentationtimeline, presentationtimeline-angledtext, and
    ''' birdsonthewire outside coded builds): each top-level task becomes one row. A summary task's
    ''' row gets a timeline bar (symbols 5 and 6 on connector row 3) from its start to its finish,
    ''' with the finish dates of the tasks beneath it (down to the user's outline level) rolled up
    ''' onto the bar as milestones named after their tasks, their text placed in turn around the
    ''' bar (PutOutSymbolText) and the bar ends' text kept on the chart (PutOutSymbolText2). A
    ''' top-level task without subtasks shows its start and finish, or a single milestone.
    ''' </summary>
    Public Sub PutOutTasksPresentationTimeline(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim n As Integer, symtextpos As Integer
        Dim spanStart As Date, spanFinish As Date
        Dim isBirds As Boolean = (FixedUpText(ptemplatename & "") = "birdsonthewire")
        FNname = "PutOutTasksPresentationTimeline"
        If tasks Is Nothing Then tasks = ObjProject.Application.ActiveSelection.Tasks
        If useroutlinelevel < 1 Then useroutlinelevel = 20
        nrow = 0
        With ObjMilestones
            For Each TSK In tasks
                Try
                    If TSK Is Nothing Then Continue For
                    If Len(SelectionFlag) > 3 AndAlso Not TaskSelectFlag(TSK) Then Continue For
                    If CBool(TSK.Active) = False Then Continue For
                    If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                    Dim ol As Integer = SmarterC1INT(TSK.OutlineLevel)
                    If ol > useroutlinelevel Then Continue For
                    uniqueidstring = GetTaskValue(TSK, projectrefreshvariable, ObjProject, ObjMilestones)
                    symtext = CStr(TSK.Name)
                    If ol <= 1 Then
                        ' A top-level task opens its row.
                        nrow = nrow + 1
                        currentrow = nrow
                        currenttask = nrow
                        symtextpos = 0
                        PutOutColumnValues(TSK, nrow, ObjProject, ObjMilestones, False)
                        Putouttaskcelltags(nrow, TSK, ObjProject, ObjMilestones)
                        Setthecurrentpagefortask(nrow, ObjMilestones)
                        If Not MDateChk(TSK.Finish, ObjMilestones) Then Continue For
                        spanStart = CDate(TSK.Start)
                        spanFinish = CDate(TSK.Finish)
                        texttag = GetSymbolTagString(uniqueidstring, "start", "name", "none", "none", "none")
                        tagstring = GetSymbolTagString(uniqueidstring, "finish", "name", "none", "none", FinishSymbolNoteField)
                        If CBool(TSK.Milestone) OrElse spanStart = spanFinish Then
                            .AddSymbol(nrow, FormatTheDateString(ObjMilestones, spanFinish), 5, 3, 0, 1, 0, 1, Hour(spanFinish), Minute(spanFinish), symtext, "", "", tagstring)
                        ElseIf CBool(TSK.Summary) Then
                            .AddSymbol(nrow, FormatTheDateString(ObjMilestones, spanStart), 5, 3, 2, 0, 0, 0, Hour(spanStart), Minute(spanStart), "", "", "", texttag)
                            .AddSymbol(nrow, FormatTheDateString(ObjMilestones, spanFinish), 6, 3, 0, 1, 0, 1, Hour(spanFinish), Minute(spanFinish), "", "", "", tagstring)
                        Else
                            ' At the lowest level the start and finish are shown, each with its
                            ' text kept on the chart near the ends of the span.
                            Dim total As Integer = SmarterC1INT(DateDiff("d", ProjectStartDate, ProjectFinishDate))
                            Dim startoffset As Integer = SmarterC1INT(DateDiff("d", ProjectStartDate, spanStart))
                            Dim endoffset As Integer = SmarterC1INT(DateDiff("d", spanFinish, ProjectFinishDate))
                            .AddSymbol(nrow, FormatTheDateString(ObjMilestones, spanStart), 5, 3, 2, 0, 0, 0, Hour(spanStart), Minute(spanStart), "", "", "", texttag)
                            PutOutSymbolText2(nrow, n, symtext, 1, startoffset, endoffset, total, ObjProject, ObjMilestones)
                            .AddSymbol(nrow, FormatTheDateString(ObjMilestones, spanFinish), 6, 3, 0, 1, 0, 1, Hour(spanFinish), Minute(spanFinish), "", "", "", tagstring)
                        End If
                        AddNoteToLastSymbolOnRow(ObjMilestones, nrow, GetSymbolNoteorText(FinishSymbolNoteField, TSK, ObjProject, ObjMilestones))
                    ElseIf nrow > 0 AndAlso Not (CBool(TSK.Summary) AndAlso ol < useroutlinelevel) Then
                        ' A task beneath the top-level task puts its finish on that row's bar.
                        If Not MDateChk(TSK.Finish, ObjMilestones) Then Continue For
                        Dim fd As Date = CDate(TSK.Finish)
                        tagstring = GetSymbolTagString(uniqueidstring, "finish", "name", "none", "none", FinishSymbolNoteField)
                        .AddSymbol(nrow, FormatTheDateString(ObjMilestones, fd), If(isBirds, 2, 1), 1, 0, 1, 0, 1, Hour(fd), Minute(fd), "", "", "", tagstring)
                        symtextpos = (symtextpos Mod 6) + 1
                        If isBirds Then
                            n = SmartStringToInt(.getnumberofsymbolsinline(nrow), 1)
                            .setsymbolproperty(nrow, n, "SymbolText", symtext, 1)
                            .setsymbolproperty(nrow, n, "verticallevel", 0)
                        Else
                            PutOutSymbolText(nrow, n, symtext, symtextpos, ObjProject, ObjMilestones)
                        End If
                        If setpercentcompleteforindividualbars = 1 Then
                            .setsymbolproperty(nrow, n, "Percent1Override", Smartobjecttostringtodouble2(TSK.PercentComplete))
                        End If
                        AddNoteToLastSymbolOnRow(ObjMilestones, nrow, GetSymbolNoteorText(FinishSymbolNoteField, TSK, ObjProject, ObjMilestones))
                        Setsymboldateshow(nrow, tagstring, ObjProject, ObjMilestones)
                    End If
                    Refreshstatusform("Task: " & nrow, ObjMilestones)
                Catch ex As Exception
                    Logerrormessage("E1", "PutOutTasksPresentationTimeline")
                End Try
            Next TSK
            For n = 1 To nrow
                .sortsymbols(n)
            Next n
            .refresh()
        End With
    End Sub

End Module

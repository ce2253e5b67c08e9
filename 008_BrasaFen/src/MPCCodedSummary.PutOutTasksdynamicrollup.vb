Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

Partial Public Module MPCCodedSummary

    ''' <summary>
    ''' Dynamic Rollup (dynamicrollup): per code a summary row (outline level 1) titled with the
    ''' code, with a summary bar (symbols 1-2 on connector row 1) spanning the code's tasks, and the
    ''' code's baseline span (11-12 on connector row 6) when baselines were rolled up; then one row
    ''' per task (outline level 2) with its column values and a start/finish bar (3-4 on connector
    ''' row 2) whose finish rolls up to the summary bar. With UseMatchingColors the code's colour
    ''' also shades the task rows.
    ''' </summary>
    Public Sub PutOutTasksdynamicrollup(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim r As Integer, line As Integer, n As Integer, c As Integer
        FNname = "PutOutTasksdynamicrollup"
        Try
            With ObjMilestones
                For r = 1 To Listmax
                    If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                    Refreshstatusform("Code " & r & " - " & Sectiontitles(r), ObjMilestones)
                    line = line + 1
                    CodedLaneHeader(ObjMilestones, line, r, Sectiontitles(r))
                    If SmarterIsDate(Rowstartdates(r) & "") AndAlso SmarterIsDate(Rowfinishdates(r) & "") Then
                        CodedPutDate(ObjMilestones, line, Rowstartdates(r), 1, 1, 2, "", "")
                        CodedPutDate(ObjMilestones, line, Rowfinishdates(r), 2, 0, 0, "", "")
                        If SmarterIsDate(Rowbaselinestartdates(r) & "") AndAlso SmarterIsDate(Rowbaselinefinishdates(r) & "") Then
                            CodedPutDate(ObjMilestones, line, Rowbaselinestartdates(r), 11, 6, 4, "", "")
                            CodedPutDate(ObjMilestones, line, Rowbaselinefinishdates(r), 12, 0, 0, "", "")
                        End If
                        .refreshtask(line)
                    End If
                    For i As Integer = 1 To Numberofmilestones(r)
                        If Not SmarterIsDate(Finishdates(r, i) & "") Then Continue For
                        line = line + 1
                        Setthecurrentpagefortask(line, ObjMilestones)
                        .setoutlinelevel(line, 2)
                        For c = 1 To 20
                            If ColumnTypes(c) IsNot Nothing AndAlso Len(ColumnData(r, i, c) & "") > 0 Then .putcell(line, c, ColumnData(r, i, c))
                        Next c
                        If UseMatchingColors = 1 Then CodedRowShade(ObjMilestones, line, Sectioncolors(r).R, Sectioncolors(r).G, Sectioncolors(r).B)
                        Dim s As String = If(SmarterIsDate(Startdates(r, i) & ""), Startdates(r, i), Finishdates(r, i))
                        CodedPutDate(ObjMilestones, line, s, 3, 2, 2, "", GetSymbolTagString(Uniqueids(r, i), "start", "none", "none", "none", "none"))
                        n = CodedPutFinish(ObjMilestones, line, r, i, 4, 0, 0)
                        .setsymbolproperty(line, n, "RollUpToSummaryBar", "On")
                        .setsymbolproperty(line, 1, "Percent1Override", Percentcompletes(r, i))
                        .refreshtask(line)
                    Next i
                Next r
            End With
        Catch ex As Exception
            Logerrormessage("E1", "PutOutTasksdynamicrollup")
        End Try
    End Sub

End Module

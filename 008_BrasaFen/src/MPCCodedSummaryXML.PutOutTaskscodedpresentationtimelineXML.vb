Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

Partial Public Module MPCCodedSummaryXML

    ''' <summary>
    ''' Coded Presentation Timeline (codedpresentationtimeline, birdsonthewire): one row per code
    ''' with a timeline bar (symbols 5 and 6 on connector row 3) spanning the code's tasks, and each
    ''' task's finish placed along it with its text, alternating symbols 1 and 2 above and below.
    ''' Birds on the wire spans the bar from the earliest to the latest finish and sits every
    ''' finish on it as symbol 2.
    ''' </summary>
    Public Sub PutOutTaskscodedpresentationtimelineXML(ByVal ObjMilestones As Object)
        Dim r As Integer, line As Integer, n As Integer, sym As Integer
        Dim isBirds As Boolean = (FixedUpText(ptemplatename) = "birdsonthewire")
        Dim asOf As Date = CodedAsOfDate(ObjMilestones)
        FNname = "PutOutTaskscodedpresentationtimelineXML"
        Try
            With ObjMilestones
                For r = 1 To Listmax
                    If Checkforescapekey(Nothing, ObjMilestones) Then Exit Sub
                    Refreshstatusform("Code " & r & " - " & Sectiontitles(r), ObjMilestones)
                    line = line + 1
                    CodedLaneHeader(ObjMilestones, line, r, Sectiontitles(r))
                    Dim barStart As String = If(isBirds, Rowearliestfinishdates(r), Rowstartdates(r))
                    Dim barFinish As String = Rowfinishdates(r)
                    If SmarterIsDate(barFinish & "") Then
                        If SmarterIsDate(barStart & "") AndAlso CDate(barStart) < CDate(barFinish) Then
                            n = SmartStringToInt(CStr(.getnumberofsymbolsinline(line)), 0)
                            CodedPutDate(ObjMilestones, line, barStart, 5, 3, n + 2, "", "")
                            CodedPutDate(ObjMilestones, line, barFinish, 6, 3, 0, "", "")
                        Else
                            CodedPutDate(ObjMilestones, line, barFinish, 5, 3, 0, "", "")
                        End If
                    End If
                    sym = 1
                    For Each i As Integer In FinishDateOrder(r, Numberofmilestones(r))
                        n = CodedPutFinish(ObjMilestones, line, r, i, CodedFinishSymbol(r, i, If(isBirds, 2, sym), asOf), 1, 0)
                        If isBirds Then .setsymbolproperty(line, n, "verticallevel", 0)
                        sym = 3 - sym
                    Next
                    .sortsymbols(line)
                    .refreshtask(line)
                Next r
            End With
        Catch ex As Exception
            Logerrormessage("E1", "PutOutTaskscodedpresentationtimelineXML")
        End Try
    End Sub

End Module

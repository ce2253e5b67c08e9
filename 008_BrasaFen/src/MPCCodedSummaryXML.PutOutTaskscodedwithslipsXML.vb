Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

Partial Public Module MPCCodedSummaryXML

    ''' <summary>
    ''' Coded Symbols with Slips (codedsymbolswithslips): one row per code with each task's finish
    ''' (symbol 3) and, when the baseline finish differs, its baseline finish (symbol 5), joined by
    ''' a connector on row 3 whose length is the slip; the earlier of the two is drawn first.
    ''' </summary>
    Public Sub PutOutTaskscodedwithslipsXML(ByVal ObjMilestones As Object)
        Dim r As Integer, line As Integer, n As Integer
        Dim asOf As Date = CodedAsOfDate(ObjMilestones)
        FNname = "PutOutTaskscodedwithslipsXML"
        Try
            With ObjMilestones
                For r = 1 To Listmax
                    If Checkforescapekey(Nothing, ObjMilestones) Then Exit Sub
                    Refreshstatusform("Code " & r & " - " & Sectiontitles(r), ObjMilestones)
                    line = line + 1
                    CodedLaneHeader(ObjMilestones, line, r, Sectiontitles(r))
                    For Each i As Integer In FinishDateOrder(r, Numberofmilestones(r))
                        Dim bf As String = Baselinefinishdates(r, i) & ""
                        Dim tagBF As String = GetSymbolTagString(Uniqueids(r, i), "baselinefinish", "none", "none", "none", "none")
                        ' A slip pair is drawn only when the baseline text reads as a date and
                        ' falls on a different day-time than the finish. A finish that CDate
                        ' cannot read throws here, and the Catch below then ends work on every
                        ' remaining code.
                        If SmarterIsDate(bf) AndAlso CDate(bf) <> CDate(Finishdates(r, i)) Then
                            ' n counts the symbols already on the line, so n + 2 is the position
                            ' the second symbol of the new pair takes. For example, with 4 present
                            ' it is 6.
                            n = SmartStringToInt(CStr(.getnumberofsymbolsinline(line)), 0)
                            If CDate(bf) < CDate(Finishdates(r, i)) Then
                                CodedPutDate(ObjMilestones, line, bf, 5, 3, n + 2, "", tagBF)
                                CodedPutFinish(ObjMilestones, line, r, i, CodedFinishSymbol(r, i, 3, asOf), 0, 0)
                            Else
                                ' When the baseline is later, the finish comes first and carries
                                ' the row-3 connector. The baseline is then added with no
                                ' connector.
                                CodedPutFinish(ObjMilestones, line, r, i, CodedFinishSymbol(r, i, 3, asOf), 3, n + 2)
                                CodedPutDate(ObjMilestones, line, bf, 5, 0, 0, "", tagBF)
                            End If
                        Else
                            ' With no usable or differing baseline, only the finish is placed,
                            ' without a connector.
                            CodedPutFinish(ObjMilestones, line, r, i, CodedFinishSymbol(r, i, 3, asOf), 0, 0)
                        End If
                    Next
                    ' Sorting follows the writes, since each pair is added in date order rather
                    ' than line order.
                    .sortsymbols(line)
                    .refreshtask(line)
                Next r
            End With
        Catch ex As Exception
            Logerrormessage("E1", "PutOutTaskscodedwithslipsXML")
        End Try
    End Sub

End Module

' Builds throttled progress text for a status form: one helper reads a collection's Count as an
' integer and returns 0 on any failure, and the updater posts only after the counter passes a
' shared CodedStatusNextOut threshold.
Partial Public Module MPCCodedSummary


    Private Function CodedStatusCountOf(ByVal collection As Object) As Integer
        Try
            Return (MPCWizFns.SmartStringToInt(CStr(collection.Count), 0))
        Catch ex As Exception
            Return (0)
        End Try
    End Function
    Private Sub CodedStatusUpdate(ByVal counter As Integer, ByVal total As Integer, ByVal prefix As String, ByVal ObjMilestones As Object)
        Dim st As String
        If counter > CodedStatusNextOut Then
            ' Each post raises the threshold by CodedStatusFactor: with a factor of 50 and a
            ' threshold starting at 0, counters 1, 51 and 101 post.
            CodedStatusNextOut = CodedStatusNextOut + CodedStatusFactor
            Try
                ' A total of zero or less leaves out the " of: total" part.
                If total > 0 Then
                    st = prefix & counter & " of: " & total
                    Call CommonFunctions.Refreshstatusform(st, ObjMilestones)
                Else
                    st = prefix & counter
                    Call CommonFunctions.Refreshstatusform(st, ObjMilestones)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
End Module

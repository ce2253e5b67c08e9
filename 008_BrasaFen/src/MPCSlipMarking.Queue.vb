Partial Module MPCSlipMarking

    ''' <summary>
    ''' Adds the symbols that MarkSlip queued in anchor or baseline mode: one on each slipped
    ''' milestone's row at its original date and time, tagged with the slip's name. In anchor mode
    ''' it is connected to the milestone that moved. The queue is emptied.
    ''' </summary>
    Public Sub ApplyQueuedSlipSymbols(ByVal ObjMilestones As Object)
        For Each q As SlipSymbol In mQueue
            Try
                ObjMilestones.AddSymbol(q.Row, q.OldDate, q.SymbolType, 0, 0, 0, 0, 0, q.Hour, q.Minute, "", "", "", SlipName(q.Uid, q.DateType))
                If q.Connect Then
                    Dim added As Integer = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(q.Row), 0)
                    For s As Integer = 1 To added - 1
                        Dim uid As String = "", datetype As String = ""
                        TagParts(q.Row, s, ObjMilestones, uid, datetype)
                        If uid = q.Uid AndAlso datetype = q.DateType Then
                            ObjMilestones.setsymbolproperty(q.Row, added, "HorizontalConnection", s)
                            ObjMilestones.setsymbolproperty(q.Row, added, "HorizontalConnectorType", q.Connector)
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                Logerrormessage("E1 " & ex.Message, "ApplyQueuedSlipSymbols")
            End Try
        Next
        mQueue.Clear()
    End Sub
End Module

' Writes a percent to a symbol's Percent1Override on a late-bound object, then sets
' 100PercentNeededToFillMilestones depending on whether the value is a start or a finish.
Partial Public Module MPCCodedSummary

    Private Sub CSB2StartPercent(ByVal objM As Object, ByVal row As Integer, ByVal sym As Integer, ByVal pc As Double)
        ' Values outside 0 to 100 are ignored, so 120 sets nothing.
        If Not (pc < 0) AndAlso Not (pc > 100) Then
            Try
                objM.setsymbolproperty(row, sym, "Percent1Override", pc)
                ' Only a nonzero start percent sets the flag to 0; 0 leaves it unchanged.
                If pc > 0 Then
                    objM.setsymbolproperty(row, sym, "100PercentNeededToFillMilestones", 0)
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub CSB2FinishPercent(ByVal objM As Object, ByVal row As Integer, ByVal sym As Integer, ByVal pc As Double)
        If Not (pc < 0) AndAlso Not (pc > 100) Then
            Try
                objM.setsymbolproperty(row, sym, "Percent1Override", pc)
                ' A finish below 100, such as 60, sets the flag to 1; exactly 100 leaves it
                ' unchanged.
                If pc < 100 Then
                    objM.setsymbolproperty(row, sym, "100PercentNeededToFillMilestones", 1)
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

End Module

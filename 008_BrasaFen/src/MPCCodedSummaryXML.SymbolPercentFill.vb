' Writes a percent override onto one symbol of a row through late-bound calls, ignoring values
' outside 0 to 100 and swallowing any exception raised; the start and finish variants differ only
' in when they also set the milestone fill property.
Partial Public Module MPCCodedSummaryXML

    Private Sub CSB2StartPercent(objM As Object, row As Integer, sym As Integer, pc As Double)

        If pc >= 0 AndAlso pc <= 100 Then
            Try
                objM.setsymbolproperty(row, sym, "Percent1Override", pc)

                ' A start above 0, such as 25, writes 0 to the milestone fill property; a start of
                ' 0 leaves it as it was.
                If pc > 0 Then
                    objM.setsymbolproperty(row, sym, "100PercentNeededToFillMilestones", 0)
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub
    Private Sub CSB2FinishPercent(objM As Object, row As Integer, sym As Integer, pc As Double)

        If pc >= 0 AndAlso pc <= 100 Then
            Try
                objM.setsymbolproperty(row, sym, "Percent1Override", pc)

                ' A finish below 100, such as 80, writes 1; a finish of exactly 100 leaves it as
                ' it was.
                If pc < 100 Then
                    objM.setsymbolproperty(row, sym, "100PercentNeededToFillMilestones", 1)
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub
End Module

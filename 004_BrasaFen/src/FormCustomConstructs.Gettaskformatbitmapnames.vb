Imports BrasaFen

Partial Public Class FormCustomConstructs

    ''' <summary>
    ''' Names the task format pictures (one start symbol, bar and finish symbol combination per
    ''' toolbox row 1 to 32) that the task format lists show, from the chart object of the current
    ''' mode (GetCCMilestonesObject), into ComboBitmapNames.
    ''' </summary>
    Sub Gettaskformatbitmapnames()
        GetCCMilestonesObject()
        Try
            For i As Integer = 1 To 32
                ComboBitmapNames(i) = CCMilestonesObject.GetComboBitmap(i)
            Next i
        Catch ex As Exception
            Dodebugmessage("1", "Gettaskformatbitmapnames", objmilestones)
        End Try
    End Sub

End Class

Partial Module XLSSlipMarking

   ''' <summary>
   ''' Draws the symbols MarkSlip queued for the anchor and baseline actions, once the refresh has
   ''' moved every date: a symbol at the old date on the slipped symbol's row, tagged with its slip
   ''' name; an anchor is joined to the slipped symbol by the chosen connector.
   ''' </summary>
   Public Sub ApplyQueuedSlipSymbols(objM As Object)
      If objM Is Nothing OrElse mQueue.Count = 0 Then Return
      For Each sq As SlipSymbol In mQueue
         Try
            Dim target As Integer = 0
            Dim n As Integer = SmartStringToInt(objM.getnumberofsymbolsinline(sq.Row), 0)
            If sq.Connect Then
               For s As Integer = 1 To n
                  Dim uid As String = "", datetype As String = ""
                  TagParts(sq.Row, s, objM, uid, datetype)
                  If uid = sq.Uid AndAlso datetype = sq.DateType Then target = s : Exit For
               Next
            End If
            objM.AddSymbol(sq.Row, FormatTheDateString(objM, CDate(sq.OldDate)), sq.SymbolType, If(target > 0, sq.Connector, 0), target, 0, 0, 0, 12, 0, "", "", "", "")
            objM.SetSymbolProperty(sq.Row, n + 1, "symboltag", SlipName(sq.Uid, sq.DateType))
         Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "XLSSlipMarking.ApplyQueuedSlipSymbols")
         End Try
      Next
      mQueue.Clear()
   End Sub
End Module

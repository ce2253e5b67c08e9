' Decides how a date slip found during a refresh is marked on a symbol of objM, using settings
' read from the registry. LoadSlipSettings must run first: it loads the settings, forces report
' mode when handling is off, and resets the counter, the queue and the report lines. MarkSlip is
' then called for each slipped symbol. It checks the action, both dates, the tag's date type and a
' nonzero day difference, then either changes the symbol in place or adds an entry to mQueue.
' SlipReportSection joins the per-slip lines under one heading; in report mode nothing is counted,
' so the section is empty.
Option Strict Off

Public Module XLSSlipMarking
   ' Marking of slipped dates found at refresh time.
   '   report   - log only, no drawing change (default)
   '   restyle  - the symbol becomes <SlipNewSymbol>, its date is shown at position 13,
   '              and it is recoloured when <SlipColor> is set
   '   anchor   - an anchor symbol for the original date is queued, with a connector
   '   baseline - a symbol for the original date is queued, without a connector

   Public SlipAction As String = "report"     ' report | restyle | anchor | baseline
   ''' <summary>
   ''' "any" accepts every date type; any other value is compared with the tag's date type after
   ''' FixedUpText.
   ''' </summary>
   Public SlipDateField As String = "any"     ' any | start | complete
   ''' <summary>
   ''' Values outside 1..64 leave the type unchanged in restyle, and make baseline fall back to the
   ''' recorded type plus 2.
   ''' </summary>
   Public SlipNewSymbol As Integer = 0        ' 0 = as recorded
   Public SlipAnchorSymbol As Integer = 0     ' 0 = as recorded
   ''' <summary>
   ''' When an anchor is queued, values outside 1..32 become connector 1.
   ''' </summary>
   Public SlipAnchorConnector As Integer = 1
   Public SlipColor As Integer = 0            ' 0 = as recorded

   ''' <summary>
   ''' Counts only slips that passed every check and got through the Try block without error.
   ''' </summary>
   Public nSlipsMarked As Integer = 0
   Public SlipReportLines As New List(Of String)

   Private Structure SlipSymbol
      Public Row As Integer
      Public Uid As String
      Public DateType As String
      Public OldDate As String
      Public SymbolType As Integer
      Public Connect As Boolean
      Public Connector As Integer
   End Structure

   ''' <summary>
   ''' MarkSlip adds entries in anchor and baseline modes; LoadSlipSettings clears the list.
   ''' </summary>
   Private mQueue As New List(Of SlipSymbol)

   Public Sub LoadSlipSettings(handleOn As Boolean)
      ' Call at the top of a refresh.
      Try
         SlipAction = LCase(Trim(Getregistrysetting("RefreshOpt_slipAction", "report") & ""))
         ' An empty value or "annotate" becomes report.
         If Len(SlipAction) < 1 OrElse SlipAction = "annotate" Then SlipAction = "report"
         If Not handleOn Then SlipAction = "report"
         SlipDateField = FixedUpText(Getregistrysetting("RefreshOpt_slipDateField", "any") & "")
         If Len(SlipDateField) < 1 Then SlipDateField = "any"
         SlipNewSymbol = Getregistrysettinginteger("RefreshOpt_slipNewSymbol", "0")
         SlipAnchorSymbol = Getregistrysettinginteger("RefreshOpt_slipAnchorSymbol", "0")
         SlipAnchorConnector = Getregistrysettinginteger("RefreshOpt_slipAnchorConnector", "1")
         SlipColor = Getregistrysettinginteger("RefreshOpt_slipColor", "0")
      Catch ex As Exception
         ' A failed read falls back to report mode, and settings read before the failure keep
         ' their new values.
         SlipAction = "report"
      End Try

      ' Runs even after a failed read, so counts and lines from an earlier refresh are never
      ' carried over.
      nSlipsMarked = 0
      mQueue.Clear()
      SlipReportLines.Clear()
   End Sub

   Private Sub TagParts(row As Integer, sym As Integer, objM As Object, ByRef uid As String, ByRef datetype As String)
      ' Parse the symbol's "uid,Datetype" tag.
      uid = ""
      datetype = ""
      Try
         ' For a tag "A12, x", uid is "A12" and datetype is FixedUpText(" x"). A tag with no comma
         ' sets only uid, and any exception leaves both empty.
         Dim tag As String = CStr(objM.GetSymbolProperty(row, sym, "symboltag")) & ""
         Dim pieces() As String = Split(Trim(tag), ",")
         If UBound(pieces) >= 0 Then uid = Trim(pieces(0))
         If UBound(pieces) >= 1 Then datetype = FixedUpText(pieces(1))
      Catch ex As Exception
      End Try
   End Sub

   Private Function AppliesTo(datetype As String) As Boolean
      If SlipDateField = "any" Then Return True
      Return FixedUpText(datetype & "") = SlipDateField
   End Function

   Public Sub MarkSlip(row As Integer, sym As Integer, olddate As String, newdate As String, objM As Object)
      If SlipAction = "report" Then Return
      If objM Is Nothing Then Return
      ' Unparsable dates return before anything is counted or reported.
      If Not IsDate(olddate) OrElse Not IsDate(newdate) Then Return

      Dim uid As String = ""
      Dim datetype As String = ""
      TagParts(row, sym, objM, uid, datetype)
      If Not AppliesTo(datetype) Then Return

      ' A new date four days after the old one gives 4, and an earlier new date gives a negative
      ' count; the same day returns unmarked.
      Dim slipdays As Integer = CInt(DateDiff(DateInterval.Day, CDate(olddate), CDate(newdate)))
      If slipdays = 0 Then Return

      Try
         Select Case SlipAction
            Case "restyle"
               If SlipNewSymbol >= 1 AndAlso SlipNewSymbol <= 64 Then
                  ' Text position and VerticalLevel2 are read before the type change and written
                  ' back after it, so the restyled symbol keeps the values read here.
                  Dim vl As String = ""
                  Dim tp As String = ""
                  Try
                     tp = CStr(objM.GetSymbolProperty(row, sym, "SymbolTextPosition")) & ""
                  Catch ex As Exception
                  End Try
                  Try
                     vl = CStr(objM.GetSymbolProperty(row, sym, "VerticalLevel2")) & ""
                  Catch ex As Exception
                  End Try
                  ' If this call fails, the outer Catch logs E1 and the slip is neither counted
                  ' nor reported.
                  objM.SetSymbolProperty(row, sym, "SymbolType", SlipNewSymbol)
                  If Len(vl) > 0 Then
                     Try
                        objM.SetSymbolProperty(row, sym, "VerticalLevel2", SmartStringToInt(vl, 0))
                     Catch ex As Exception
                     End Try
                  End If
                  If Len(tp) > 0 Then
                     Try
                        objM.SetSymbolProperty(row, sym, "SymbolTextPosition", SmartStringToInt(tp, 0))
                     Catch ex As Exception
                     End Try
                  End If
                  Try
                     objM.SetSymbolProperty(row, sym, "SymbolDatePosition", 13)
                  Catch ex As Exception
                  End Try
               End If
               ' The colour is applied even when SlipNewSymbol is out of range and the type stays
               ' unchanged.
               If SlipColor <> 0 Then
                  objM.SetSymbolProperty(row, sym, "SymbolColor", SlipColor)
               End If

            Case "anchor", "baseline"
               Dim sq As SlipSymbol
               sq.Row = row
               sq.Uid = uid
               sq.DateType = datetype
               sq.OldDate = olddate
               ' If the recorded type cannot be converted, it defaults to 1.
               Dim basetype As Integer = SmartStringToInt(objM.GetSymbolProperty(row, sym, "SymbolType"), 1)
               If SlipAction = "anchor" Then
                  If SlipAnchorSymbol >= 1 AndAlso SlipAnchorSymbol <= 64 Then
                     sq.SymbolType = SlipAnchorSymbol
                  Else
                     sq.SymbolType = basetype
                  End If
                  If SlipAnchorConnector >= 1 AndAlso SlipAnchorConnector <= 32 Then
                     sq.Connector = SlipAnchorConnector
                  Else
                     sq.Connector = 1
                  End If
                  sq.Connect = True
               Else
                  If SlipNewSymbol >= 1 AndAlso SlipNewSymbol <= 64 Then
                     sq.SymbolType = SlipNewSymbol
                  ElseIf basetype + 2 <= 64 Then
                     sq.SymbolType = basetype + 2
                  Else
                     sq.SymbolType = basetype
                  End If
                  sq.Connect = False
               End If
               mQueue.Add(sq)
         End Select

         nSlipsMarked = nSlipsMarked + 1
         ' A tag with uid "A12" and a four-day slip in restyle mode gives "   row 12 (A12, …):
         ' slip of 4 d marked (restyle): old -> new".
         SlipReportLines.Add("   row " & row &
             If(Len(uid) > 0, " (" & uid & If(Len(datetype) > 0, ", " & datetype, "") & ")", "") &
             ": slip of " & slipdays & " d marked (" & SlipAction & "): " & olddate & " -> " & newdate)
      Catch ex As Exception
         Logerrormessage("E1 " & ex.Message, "XLSSlipMarking.MarkSlip")
      End Try
   End Sub

   Private Function SlipName(uid As String, datetype As String) As String
      Return "slip:" & uid & ":" & datetype
   End Function

   Public Function SlipReportSection() As String
      ' Returns an empty string when nothing was marked, which covers report mode.
      If nSlipsMarked < 1 Then Return ""

      Dim sb As New Text.StringBuilder()
      sb.AppendLine("Slips marked (" & SlipAction & "): " & nSlipsMarked)
      For Each line As String In SlipReportLines
         sb.AppendLine(line)
      Next
      Return sb.ToString()
   End Function
End Module

' Draws one swim lane per distinct row code on the chart object objms, placing a finish-date
' symbol for each dated row in that lane. Rows are first grouped by their trimmed code text,
' ignoring case, in the order the codes first appear. The overall finish-date range sets early and
' late thresholds. Each lane is then shaded, titled and filled with symbols in date order.
' Getfields loads the row globals (FinishDateV, FinishTextLine1, UniqueIDV, FinishNote), so it is
' called before each read of them. The totals go to CodedReportRecord and mCodedRowsUsed.
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Drawing2D

Imports System.Runtime.InteropServices
Imports ExcelWizAddInLib

Partial Public Module XLSCommonFunctions

  Public Sub PutOutCodedFinishDates(ByVal objms As Object)

    If Not mScatterAuto Then CurrentCodesGetSet(1)
    Dim codeOrder As New List(Of String)
    Dim codeRows As New List(Of List(Of Integer))
    ' Maps each code to its 1-based position in codeOrder and codeRows, so "Alpha" and "alpha"
    ' share one lane, titled with the first spelling seen.
    Dim codeLookup As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

    For i As Integer = 1 To Lastrow
      Dim codeText As String = ""
      Try
        ' A failed lookup leaves codeText empty, so that row joins no lane.
        codeText = XLSCodeValueForRow(i)
      Catch exCode As Exception
      End Try
      codeText = Trim(If(codeText, ""))
      If Len(codeText) >= 1 Then
        Dim codeIndex As Integer
        If codeLookup.ContainsKey(codeText) Then
          codeIndex = codeLookup(codeText)
        Else
          codeOrder.Add(codeText)
          codeRows.Add(New List(Of Integer))
          ' The index is 1-based, which is why codeRows is read with codeIndex - 1 below.
          codeIndex = codeOrder.Count
          codeLookup(codeText) = codeIndex
        End If
        codeRows(codeIndex - 1).Add(i)
      End If
    Next

    ' With no codes at all, objms is left untouched.
    If codeOrder.Count >= 1 Then
      Dim lateThreshold As Date = Date.MinValue
      Dim earlyThreshold As Date = Date.MinValue
      Dim spanDays As Double = 0
      Try
        Dim minDate As Date = Date.MaxValue
        Dim maxDate As Date = Date.MinValue
        For s As Integer = 1 To Lastrow
          Getfields(s, CurrentWS)
          If SmarterIsDate(FinishDateV, objms) Then
            Dim rowDate As Date = CDate(FinishDateV)
            If rowDate < minDate Then minDate = rowDate
            If rowDate > maxDate Then maxDate = rowDate
          End If
        Next
        ' Thresholds are set only when at least two distinct dates exist; otherwise they stay
        ' MinValue, which turns off the threshold tests below. For dates spanning 100 days, the
        ' late threshold falls at day 80 and the early threshold at day 20.
        If maxDate > minDate Then
          Dim span As TimeSpan = maxDate - minDate
          spanDays = span.TotalDays
          lateThreshold = minDate.AddDays(spanDays * 0.8)
          earlyThreshold = minDate.AddDays(spanDays * 0.2)
        End If
      Catch exRange As Exception
        lateThreshold = Date.MinValue
        earlyThreshold = Date.MinValue
      End Try

      With objms
        ' Each setup call has its own Try, so one failing call does not skip the others.
        Try
          .use20columns()
        Catch ex As Exception
        End Try
        Try
          .Deletealltasklines()
        Catch ex As Exception
        End Try
        Try
          .SetGlobalSymbolSize(1.0)
        Catch ex As Exception
        End Try

        ' Starts the per-code report that CodedReportRecord fills for each lane.
        CodedReportReset()
        Dim rowsUsed As Integer = 0
        For codeNo As Integer = 1 To codeOrder.Count
          Dim codeName As String = codeOrder(codeNo - 1)
          Dim symbolsPlaced As Integer = 0
          Refreshstatusform("Code " & CStr(codeNo) & " - " & codeName, objms)
          ' In auto-scatter mode the index is 0, so neither the coded title nor the coded colour
          ' is used.
          Dim codeIdx As Integer = If(mScatterAuto, 0, GetCurrentCodeIndex(codeName))
          Dim laneTitle As String = codeName
          If codeIdx >= 1 Then
            If Len(Trim(If(XLSCodedFunctions.codedtitle(codeIdx), ""))) > 0 Then
              laneTitle = Trim(If(XLSCodedFunctions.codedtitle(codeIdx), ""))
            End If
          End If

          Dim laneRows As New List(Of Integer)
          Dim laneDates As New List(Of Date)
          Dim laneTextLens As New List(Of Integer)
          For Each rowNo As Integer In codeRows(codeNo - 1)
            Getfields(rowNo, CurrentWS)
            ' Rows without a valid finish date are left out of the lane but still counted in the
            ' report total passed to CodedReportRecord.
            If SmarterIsDate(FinishDateV, objms) Then
              laneRows.Add(rowNo)
              laneDates.Add(CDate(FinishDateV))
              laneTextLens.Add(Len(If(FinishTextLine1, "")))
            End If
          Next

          ' Selection sort on an index array puts the lane's rows in ascending date order without
          ' moving the parallel lists. An empty lane gives an empty array and the loops do
          ' nothing.
          Dim order(laneRows.Count - 1) As Integer
          For k As Integer = 0 To laneRows.Count - 1
            order(k) = k
          Next
          For m As Integer = 0 To laneRows.Count - 2
            Dim minIdx As Integer = m
            For n As Integer = m + 1 To laneRows.Count - 1
              If laneDates(order(n)) < laneDates(order(minIdx)) Then
                minIdx = n
              End If
            Next
            If minIdx <> m Then
              Dim tmp As Integer = order(m)
              order(m) = order(minIdx)
              order(minIdx) = tmp
            End If
          Next

          ' The rest of the lane code relies on laneCount being at least 1, since levelCounts is
          ' sized from it and the slot is taken with Mod laneCount.
          Dim laneCount As Integer = 1
          If mScatterAuto Then
            Dim sortedDates As New List(Of Date)
            Dim sortedLens As New List(Of Integer)
            For k As Integer = 0 To laneRows.Count - 1
              sortedDates.Add(laneDates(order(k)))
              sortedLens.Add(laneTextLens(order(k)))
            Next
            laneCount = ScatterRowsForLane(sortedDates, sortedLens, spanDays)
          End If

          ' Lanes stack downward; rowsUsed is the last chart row taken by earlier lanes.
          Dim firstRow As Integer = rowsUsed + 1
          For laneRow As Integer = 0 To laneCount - 1
            Try
              .putcell(firstRow + laneRow, 1, If(laneRow = 0, laneTitle, ""))
            Catch ex As Exception
            End Try
            If mScatterAuto Then
              ApplyRowColour(objms, firstRow + laneRow, SwimLaneAutoColor(codeNo))
            ElseIf codeIdx >= 1 Then
              ApplyRowColour(objms, firstRow + laneRow, XLSCodedFunctions.codedcolor(codeIdx))
            End If
          Next
          rowsUsed = rowsUsed + laneCount

          Dim levelCounts(laneCount - 1) As Integer
          For k As Integer = 0 To laneRows.Count - 1
            Dim srcRow As Integer = laneRows(order(k))
            ' Dates are dealt round-robin across the lane's rows: with 3 rows, 7 sorted dates go
            ' to rows 0,1,2,0,1,2,0.
            Dim laneSlot As Integer = k Mod laneCount
            Dim lineNo As Integer = firstRow + laneSlot
            Getfields(srcRow, CurrentWS)
            Dim symbolCount As Integer
            Dim tagString As String
            ' The new symbol's index is this count + 1, read before AddSymbol appends it.
            symbolCount = SmartStringToInt(CStr(.getnumberofsymbolsinline(lineNo)), 0)
            tagString = GetSymbolTagString(Trim(If(UniqueIDV, "")), "finish", "none", "none", "none", "none")
            Try
              .AddSymbol(lineNo, FormatTheDateString(objms, CDate(FinishDateV)), IconSymbolForRow(srcRow, 4), 1, 0, 1, 0, 1, 12, 0, FinishTextLine1, "", "", tagString)
              XLSCodedFunctions.TagSymbolDate(objms, lineNo, symbolCount + 1, "Finish")
              levelCounts(laneSlot) += 1
              ' The level comes from how many symbols are already in this lane row, so symbols
              ' sharing a row get different vertical offsets.
              Dim level As Integer = FinishDateLevel2(levelCounts(laneSlot))
              .setsymbolproperty(lineNo, symbolCount + 1, "VerticalLevel2", level)
              ' Late dates get text position 4. In auto mode, early dates and symbols at level ±5
              ' get position 7 instead.
              If lateThreshold > Date.MinValue AndAlso CDate(FinishDateV) >= lateThreshold Then
                .setsymbolproperty(lineNo, symbolCount + 1, "SymbolTextPosition", 4)
              ElseIf mScatterAuto Then
                If Math.Abs(level) = 5 OrElse (earlyThreshold > Date.MinValue AndAlso CDate(FinishDateV) <= earlyThreshold) Then
                  .setsymbolproperty(lineNo, symbolCount + 1, "SymbolTextPosition", 7)
                End If
              End If
              If Len(Trim(If(FinishNote, ""))) > 0 Then
                .setsymbolproperty(lineNo, symbolCount + 1, "SymbolNotes", FinishNote)
              End If
              .setsymbolproperty(lineNo, symbolCount + 1, "SymbolNoteDisplay", Getregistrysettinginteger("swimshownote", "0"))
              ApplyNoteOptions(objms, lineNo, symbolCount + 1)
              symbolsPlaced = symbolsPlaced + 1
            Catch ex As Exception
              ' A failed symbol is logged and not counted, so the report shows fewer placed than
              ' rows.
              Logerrormessage("E1", "PutOutCodedFinishDates AddSymbol")
            End Try
          Next
          CodedReportRecord(codeName, codeRows(codeNo - 1).Count, firstRow, symbolsPlaced)
        Next
        ' Total chart rows used across all lanes.
        mCodedRowsUsed = rowsUsed
        Try
          .refresh()
        Catch ex As Exception
        End Try
      End With
    End If

  End Sub

  ''' <summary>
  ''' Converts an ARGB colour to an RGB shade applied to parts 0, 1 and 2 of a chart row; alpha is
  ''' ignored, and any failure is ignored.
  ''' </summary>
  Private Sub ApplyRowColour(objms As Object, row As Integer, argb As Integer)
    Try
      Dim c As Color = Color.FromArgb(argb)
      Dim red As Integer = c.R
      Dim green As Integer = c.G
      Dim blue As Integer = c.B
      'if transparent black then change to white
      If red = 0 And green = 0 And blue = 0 Then
        red = 255
        green = 255
        blue = 255
      End If
      With objms
        ' VB's RGB packs red into the low byte, unlike the ARGB layout of the input.
        .settasklineshade(row, 0, RGB(red, green, blue))
        .settasklineshade(row, 1, RGB(red, green, blue))
        .settasklineshade(row, 2, RGB(red, green, blue))
      End With
    Catch ex As Exception
    End Try
  End Sub

End Module

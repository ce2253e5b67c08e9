' Turns up to seven configured custom constructs into milestone symbols on a chart row, and works
' out the chart's date range from the symbols that were placed. PutOutSingleRowOfCustomSymbology
' resolves each slot's date through DateValueForCustomField and its texts through
' CustomFieldValue, then adds the symbol through the chart object. ResetDateRange scans every
' symbol date, keeps the raw extremes in mRangeFirstSymbol and mRangeLastSymbol, and sets
' month-rounded start and end dates. XLSApplyScatterDateRange reads those stored extremes, so it
' changes nothing unless ResetDateRange has found a dated symbol first.
Partial Module XLSCodedFunctions

    ' ==============  custom construct functions ===============

    Private Function CustomConstructInUse(x As Integer) As Boolean

        ' Slots are numbered 1 to 7, and any other number counts as unused instead of indexing the
        ' settings arrays.
        If x < 1 OrElse x > 7 Then
            CustomConstructInUse = False
        Else
            Dim ct As String = FixedUpText((CCDateField(x)))
            CustomConstructInUse = Len(ct) > 0 AndAlso ct <> "none"
        End If

    End Function

    ''' <summary>
    ''' The caption comes first from fixed text, if the slot uses fixed text and it isn't blank.
    ''' Next comes the date field name, unless it reads "none". Otherwise it is "Legend Entry" plus
    ''' the slot number, so slot 3 gives "Legend Entry 3". Errors while reading settings also fall
    ''' through to that default.
    ''' </summary>
    Private Function CustomConstructLegendCaption(x As Integer) As String
        Try
            If CCSymFixed1(x) = 1 Then
                If Len(Trim(CCSymFixedText1(x))) > 0 Then
                    CustomConstructLegendCaption = Trim(CCSymFixedText1(x))
                    Exit Function
                End If
            End If
            Dim temp As String = Trim(CCDateField(x))
            If Len(temp) > 0 AndAlso FixedUpText(temp) <> "none" Then
                CustomConstructLegendCaption = temp
                Exit Function
            End If
        Catch ex As Exception

        End Try
        CustomConstructLegendCaption = "Legend Entry " & x
    End Function
    ' ====================================================================================
    Public Sub PutOutSingleRowOfCustomSymbology(objMilestones As Object, row As Integer, Optional sheetRow As Integer = 0)
        ' Without an explicit sheetRow, texts are read from the worksheet row with the same number
        ' as the chart row.
        If sheetRow < 1 Then sheetRow = row
        ' An empty first slot is taken to mean the settings have not been loaded yet.
        If CCDateField(1) Is Nothing OrElse Len(CCDateField(1)) = 0 Then Getcustomconstructsettings()
        Dim uid = Trim(UniqueIDV)
        Try
            With objMilestones
                Dim x As Integer
                For x = 1 To 7
                    Dim temp As String = FixedUpText((CCDateField(x)))
                    If Len(temp) < 1 OrElse temp = "none" Then Continue For
                    Dim dateString As String = DateValueForCustomField(temp)
                    ' A slot whose task date is blank or can't be parsed produces no symbol.
                    If Len(Trim(dateString)) < 1 OrElse (Not IsDate(dateString)) Then Continue For
                    ' ready to add symbol for this one
                    Dim shape As Integer = CCSymShape(x)
                    Dim btype As Integer = CCBarType(x)
                    Dim blevel As Integer = CCLevel(x)
                    Dim s1 As String
                    If CCSymFixed1(x) = 1 Then
                        s1 = CCSymFixedText1(x)
                    Else
                        s1 = CustomFieldValue(CCSymText1(x), sheetRow)
                    End If
                    Dim s2 As String = CustomFieldValue(CCSymText2(x), sheetRow)
                    Dim s3 As String = CustomFieldValue(CCSymText3(x), sheetRow)
                    Dim sx As String = CustomFieldValue(CCSymbolNote(x), sheetRow)
                    ' When fixed text is used, the tag records "none" as the text source instead
                    ' of a column header.
                    Dim range As String = If(CCSymFixed1(x) = 1, "none", CCSymText1(x))
                    Dim ss As String = GetSymbolTagString(uid, temp, range, CCSymText2(x), CCSymText3(x), CCSymbolNote(x))
                    ' col is the symbol count before this add, so the new symbol sits at position
                    ' col + 1, which the setsymbolproperty calls below rely on.
                    Dim col As Integer = SmartStringToInt(CStr(.getnumberofsymbolsinline(row)), 0)
                    ' Bar type 0 gives 0; otherwise the value is col + 2, so with two symbols
                    ' already on the line ncol is 4.
                    Dim ncol As Integer = If((btype = 0), 0, col + 2)
                    Try
                        .AddSymbol(row, FormatTheDateString(objMilestones, CDate(dateString)), shape, btype, ncol, 1, 0, 1, 12, 0, s1, s2, s3, ss)
                        If CCPercentComplete(x) = 1 Then
                            Dim percentValue As Double = 0
                            Try
                                percentValue = PercentCompleteV
                            Catch ex As Exception
                            End Try
                            ' A fraction such as 0.45 becomes 45 when the percent column holds
                            ' fractions; 0 and values above 1 are passed through as read.
                            If percentValue > 0 AndAlso percentValue <= 1 AndAlso PercentColumnIsFraction(iPercentComplete) Then
                                percentValue *= 100
                            End If
                            Try
                                Call .setsymbolproperty(row, col + 1, "Percent1override", percentValue)
                            Catch ex As Exception
                            End Try
                        End If
                        ' The level is set after AddSymbol because it targets the last symbol on
                        ' the row.
                        Setleveloflastsymbolonrow(objMilestones, row, blevel)
                        Try
                            Call .setsymbolproperty(row, col + 1, "SymbolNotes", WrapNoteLines(sx))
                        Catch ex As Exception
                        End Try
                    Catch ex As Exception
                        ' A failure on one slot is logged and the loop carries on with the next
                        ' slot.
                        Logerrormessage("E1", NameOf(PutOutSingleRowOfCustomSymbology))
                    End Try

                Next x
                Try
                    ' Sorting runs once, after all slots have been added to the row.
                    Call .sortsymbols(row)
                Catch ex As Exception

                End Try
            End With
        Catch ex As Exception
            Logerrormessage("E2", NameOf(PutOutSingleRowOfCustomSymbology))
        End Try
    End Sub

    ''' <summary>
    ''' Maps a field name to the current task's value, and unknown names return "", which the caller
    ''' skips as having no date.
    ''' </summary>
    Private Function DateValueForCustomField(datefield As String) As String
        Select Case FixedUpText(datefield)
            Case "start"
                Return StartDateV
            Case "finish"
                Return FinishDateV
            Case "baselinestart"
                Return BaselineStartV
            Case "baselinefinish"
                Return BaselineFinishV
            Case "actualstart"
                Return ActualStartV
            Case "actualfinish"
                Return ActualFinishV
            Case "date1"
                Return Date1V
            Case "date2"
                Return Date2V
            Case "date3"
                Return Date3V
            Case "date4"
                Return Date4V
            Case "date5"
                Return Date5V
            Case Else : Return ""
        End Select

    End Function

    Private Function CustomFieldValue(header As String, row As Integer) As String
        Dim t As String = Trim(header)
        If Len(t) < 1 OrElse FixedUpText(t) = "none" Then
            Return ""
        Else
            ' A header that matches no column returns "" rather than reading a cell.
            Dim col As Integer = FindSpreadsheetColumn(t)
            If col < 1 Then Return ""
            Return GetTaskValue(col, row, "string", CurrentWS)
        End If

    End Function

    Public Sub RoundRangeToWholeMonths(ByRef firstDay As Date, ByRef lastDay As Date)
        ' Months are counted inclusively, so January to March is 3. A range covering two months or
        ' fewer is left unchanged. Otherwise it is widened to whole months, with day 0 of the next
        ' month giving the last day, so 15 Jan to 10 Apr becomes 1 Jan to 30 Apr.
        Dim months As Integer = (Year(lastDay) - Year(firstDay)) * 12 + (Month(lastDay) - Month(firstDay)) + 1
        If months <= 2 Then Exit Sub
        firstDay = DateSerial(Year(firstDay), Month(firstDay), 1)
        lastDay = DateSerial(Year(lastDay), Month(lastDay) + 1, 0)

    End Sub
    Public Sub XLSScatterPaddedRange(first As Date, last As Date, ByRef rangeStart As Date, ByRef rangeEnd As Date)
        Dim daySpan As Integer = CInt(DateDiff("d", first, last))
        ' Short spans get fixed padding: 7 days each side up to 90 days, and 14 days up to a year.
        If daySpan <= 90 Then
            rangeStart = first.AddDays(-7)
            rangeEnd = last.AddDays(7)
        ElseIf daySpan <= 365 Then
            rangeStart = first.AddDays(-14)
            rangeEnd = last.AddDays(14)
        Else
            ' Spans over a year snap to month boundaries, adding 0, 1 or 3 extra months on each
            ' side for spans over 365, 730 or 1825 days.
            Dim months As Integer = If((daySpan > 1825), 3, If((daySpan > 730), 1, 0))
            rangeStart = New Date(first.Year, first.Month, 1).AddMonths(-months)
            rangeEnd = New Date(last.Year, last.Month, 1).AddMonths(months + 1).AddDays(-1)
            ' This keeps at least a week before the first date: a first date on the 3rd gives
            ' rangeStart on the 1st, only 2 days earlier, so the start moves back a month.
            If DateDiff("d", rangeStart, first) < 7 Then rangeStart = rangeStart.AddMonths(-1)
            ' The same week margin applies at the end: a last date of 28 June gives rangeEnd 30
            ' June, only 2 days later, so the end becomes 31 July.
            If DateDiff("d", last, rangeEnd) < 7 Then rangeEnd = New Date(rangeEnd.Year, rangeEnd.Month, 1).AddMonths(2).AddDays(-1)
        End If
    End Sub

    Public Function XLSApplyScatterDateRange(objMilestones As Object, span As Integer) As Integer
        ' A Date compared with Nothing is its default value, so an unset or inverted range leaves
        ' the caller's span unchanged.
        If mRangeFirstSymbol = Nothing OrElse mRangeLastSymbol < mRangeFirstSymbol Then Return span
        Dim startx, endx As Date
        Try
            XLSScatterPaddedRange(mRangeFirstSymbol, mRangeLastSymbol, startx, endx)
            objMilestones.setstartandenddates(startx, endx)
            ' The result is the padded span in days, which replaces the span that was passed in.
            Return CInt(DateDiff("d", startx, endx))
        Catch ex As Exception
            Logerrormessage("E1", NameOf(XLSApplyScatterDateRange))
        End Try
        Return span
    End Function

    Public Function ResetDateRange(objMilestones As Object) As Integer
        ResetDateRange = 0
        ' Clearing the extremes first means a chart without dated symbols leaves later scatter
        ' padding with nothing to act on.
        mRangeFirstSymbol = Nothing
        mRangeLastSymbol = Nothing
        Dim nlines As Integer
        Dim firstday, lastday, d As Date
        Dim line, pos As Integer
        Dim foundone As Boolean = False
        With objMilestones
            nlines = .getnumberoflines
            firstday = Date.MaxValue
            lastday = Date.MinValue
            ' With one line or none, the function returns 0 without scanning and leaves the
            ' extremes cleared.
            If nlines <= 1 Then Exit Function
            For line = 1 To nlines
                Dim n As Integer = .getnumberofsymbolsinline(line)
                For pos = 1 To n
                    Try
                        ' A symbol whose date can't be read is skipped without stopping the scan.
                        Dim s As String = .getsymbolproperty(line, pos, "Date")
                        If IsDate(s) Then
                            d = CDate(s)
                            If d > lastday Then lastday = d
                            If d < firstday Then firstday = d
                            foundone = True
                        End If
                    Catch ex As Exception
                    End Try
                Next pos
            Next line
            If foundone Then
                ' The raw extremes are saved before rounding, because RoundRangeToWholeMonths
                ' rewrites these ByRef locals.
                mRangeFirstSymbol = firstday
                mRangeLastSymbol = lastday
                RoundRangeToWholeMonths(firstday, lastday)
                Try
                    Call .setstartandenddates(firstday, lastday)
                Catch ex As Exception
                End Try
                Try
                    ' This is the day span of the rounded range, and it stays 0 when nothing is
                    ' dated.
                    ResetDateRange = CInt(DateDiff("d", firstday, lastday))
                Catch ex As Exception
                End Try
            End If
        End With
    End Function
End Module

' Lays out a timeline chart from worksheet task rows through the late-bound chart object objms, in
' one of two shapes. When TimelineHasSummaries finds a row followed by a deeper outline level,
' each top item gets its own chart row with a bar, and the direct children of a summary are drawn
' as symbols on that row. Otherwise every task becomes a symbol on one bar that spans all start
' and finish dates. Row data arrives through Getfields in shared module fields such as TaskNameV,
' StartDateV and FinishDateV, which this code reads and overwrites around each DrawTimelineBar
' call. TimelineNoteOffsets then spaces out the symbol notes once a chart row is drawn.
Imports Microsoft.Office.Interop.Excel
Partial Public Module XLSCommonFunctions

    ''' <summary>
    ''' Maps a position to a column in two bands: 1 to 3 give 6 to 8 (n=2 gives 7), and 4 to 6 give
    ''' 16 to 18 (n=5 gives 17). Any other n gives 0.
    ''' </summary>
    Public Function DataGraphColumnFor(ByVal n As Integer) As Integer
        Select Case n
            Case 1 To 3
                Return 5 + n
            Case 4 To 6
                Return 12 + n
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Outline depth of a row, taken from Excel row grouping when that is in use, else parsed from
    ''' the outline-level column with 0 passed as the default.
    ''' </summary>
    Public Function OutlineLevelAt(ByVal taskrow As Integer) As Integer
        If XLSUsingRowGroups() Then Return XLSRowGroupLevel(taskrow)
        Return SmartStringToInt(GetTaskValue(iOutlineLevel, taskrow, "number", CurrentWS), 0)
    End Function

    ''' <summary>
    ''' True only when at least one summary row exists and every summary row found has both a start
    ''' and a finish that parse as dates. It is False when there is no outline source or no date
    ''' columns.
    ''' </summary>
    Public Function SummaryRowsCarryDates(ByVal objms As Object) As Boolean
        Try
            If Not XLSUsingRowGroups() AndAlso iOutlineLevel < 1 Then Return False
            If iStartDate < 1 OrElse iFinishDate < 1 Then Return False
            Dim mEndRow As Integer = Lastrow - 1
            Dim count As Integer = 0
            ' Rows 1 to Lastrow-2 are tested against the row below, so with Lastrow=10 the last
            ' pair compared is rows 8 and 9.
            For r As Integer = 1 To mEndRow - 1
                ' A row counts as a summary when the next row sits at a deeper outline level.
                If OutlineLevelAt(r + 1) > OutlineLevelAt(r) Then
                    count += 1
                    Dim msD As String = GetTaskValue(iStartDate, r, "date", CurrentWS)
                    Dim mfD As String = GetTaskValue(iFinishDate, r, "date", CurrentWS)
                    If Not SmarterIsDate(msD, objms) OrElse Not SmarterIsDate(mfD, objms) Then Return False
                End If
            Next
            Return count > 0
        Catch ex As Exception
            Call Logerrormessage("E1", "SummaryRowsCarryDates")
            Return False
        End Try
    End Function

    Public Sub PutOutPresentationTimeline(
    ByVal objms As Object,
    ByVal colmap() As Integer,
    ByVal tagCols As List(Of Integer),
    ByVal progress As FormXLSBuildProgress)

        Dim i As Integer
        Dim mExtL As String = ""
        Dim m2 As Integer = 0
        Dim IsBOT As Boolean = (FixedUpText(If(ptemplatename, "")) = "birdsonthewire")
        Dim mFinish As Object
        Dim r As Integer = 1

        mFinish = objms
        ' Any summary row switches the layout to one chart row per top item.
        If TimelineHasSummaries() Then GoTo FirstTimelineSection

        'figure out beginning and end dates
        Dim mB As Date = Date.MaxValue
        Dim mEnd As Date = Date.MinValue
        Dim mExt As String = ""
        Try
            mExt = Trim(CurrentWS.Name)
        Catch ex As Exception
        End Try
        If Len(mExt) < 1 Then mExt = "Timeline"
        ' Finds the earliest and latest date over both the start and finish of each non-blank
        ' task.
        For i = 1 To Lastrow
            Call Getfields(i, CurrentWS)
            If Not IsBlank(TaskNameV) Then
                If SmarterIsDate(FinishDateV, objms) Then
                    If CDate(FinishDateV) < mB Then mB = CDate(FinishDateV)
                    If CDate(FinishDateV) > mEnd Then mEnd = CDate(FinishDateV)
                End If
                If SmarterIsDate(StartDateV, objms) Then
                    If CDate(StartDateV) < mB Then mB = CDate(StartDateV)
                    If CDate(StartDateV) > mEnd Then mEnd = CDate(StartDateV)
                End If
            End If
        Next
        ' The bounds start at MaxValue and MinValue, so they stay crossed only when no task had a
        ' usable date, and then every row counts as skipped.
        If mEnd < mB Then
            mStdSkipped += Lastrow
            Exit Sub
        End If
        m2 = 1
        mFinish.PutCell(m2, 1, mExt)
        ' Loads the overall span into the shared date fields and blanks the text, note and ID
        ' fields Getfields left behind, so the single bar drawn on row 1 carries none of the last
        ' task's details.
        StartDateV = FormatTheDateString(objms, mB)
        FinishDateV = FormatTheDateString(objms, mEnd)
        StartTextLine1 = ""
        StartTextLine2 = ""
        StartTextLine3 = ""
        StartNote = ""
        FinishTextLine1 = ""
        FinishTextLine2 = ""
        FinishTextLine3 = ""
        FinishNote = ""
        UniqueIDV = ""
        DrawTimelineBar(objms, m2)

        'put out the details
        Dim lineCounter As Integer = 1
        For i = 1 To Lastrow
            Call Getfields(i, CurrentWS)
            If IsBlank(TaskNameV) Then
                mStdSkipped += 1
            Else
                mExtL = "Task " & CStr(i) & " - " & TaskNameV
                Call Refreshstatusform(mExtL, objms)
                If Checkforescapekey(objms) Then
                    mBuildCancelled = True
                    Exit For
                End If
                ' Either the Escape key or a progress form that reports cancel stops the loop, but
                ' the note display and page setup below still run for the symbols already drawn.
                If Not progress Is Nothing AndAlso progress.UpdateStatus(i, Lastrow) Then
                    mBuildCancelled = True
                    Exit For
                End If

                ' Takes the symbol count before drawing, so ApplyCellColorToRow receives the
                ' position where this task's symbol begins.
                Dim mBase As Integer = CellColorSymbolsBefore(objms, m2)
                DrawTimelineChild(objms, m2, If(IsBOT, 2, lineCounter))
                ApplyCellColorToRow(objms, m2, i, mBase)

                ' Flips between 1 and 2, which gives the 1, 2, 1, 2 line pattern.
                lineCounter = 3 - lineCounter
                mStdDrawn += 1

            End If
        Next
        ApplyNoteDisplayToRow(objms, m2)

        If Not IsBOT Then TimelineNoteOffsets(objms, m2)
        Call SetTheCurrentPage(m2)
        Exit Sub

FirstTimelineSection:
        While r <= Lastrow
            Call Getfields(r, CurrentWS)
            ' Blank rows are counted as skipped and jump over the label; they add no chart row.
            If IsBlank(TaskNameV) Then
                mStdSkipped += 1
                r += 1
                GoTo NextTaskRow
            End If
            mExtL = "Task " & CStr(r) & " - " & TaskNameV
            Call Refreshstatusform(mExtL, objms)
            If Checkforescapekey(objms) Then
                mBuildCancelled = True
                ' Cancelling here leaves the current row unwritten, because m2 has not yet been
                ' advanced.
                GoTo FinishTimeline
            End If
            If Not progress Is Nothing AndAlso progress.UpdateStatus(r, Lastrow) Then
                mBuildCancelled = True
                GoTo FinishTimeline
            End If
            Dim mLevel As Integer = OutlineLevelAt(r)
            Dim mIsSummary As Boolean = OutlineLevelAt(r + 1) > mLevel
            m2 += 1
            ' Column 1 holds the mapped column's text when one is mapped, else the task name.
            If colmap(1) > 0 Then
                mFinish.PutCell(m2, 1, ColumnCellText(colmap(1), r))
            Else
                mFinish.PutCell(m2, 1, TaskNameV)
            End If
            ' Percent complete is left out here and only written after DrawTimelineBar, in the
            ' second loop below.
            For i = 2 To 15
                If colmap(i) > 0 Then
                    If colmap(i) = iPercentComplete Then
                        GoTo SkipMappedCol
                    End If
                    mFinish.PutCell(m2, i, ColumnCellText(colmap(i), r))
SkipMappedCol:
                End If
            Next
            ' Outline levels are passed on only in the range 1 to 20.
            If mLevel > 0 And mLevel < 21 Then
                mFinish.setoutlinelevel(m2, mLevel)
            End If
            ' The trimmed unique ID is tagged onto each tag column, and a failure on one column is
            ' ignored so the rest still get it.
            Dim mTagKey As String = Trim(UniqueIDV)
            If Len(mTagKey) > 0 Then
                For Each mTagCol As Integer In tagCols
                    Try
                        mFinish.putcelltag(m2, mTagCol, mTagKey)
                    Catch
                    End Try
                Next
            End If
            ' A summary with a missing start or finish borrows the earliest and latest finish date
            ' of its direct children. When no child qualifies, the dates stay as Getfields left
            ' them.
            If mIsSummary Then
                If Not SmarterIsDate(StartDateV, objms) OrElse _
                Not SmarterIsDate(FinishDateV, objms) Then
                    Dim spFirst As Date
                    Dim spLast As Date
                    If TimelineChildSpan(objms, r, mLevel, spFirst, spLast) Then
                        StartDateV = FormatTheDateString(objms, spFirst)
                        FinishDateV = FormatTheDateString(objms, spLast)
                    End If
                End If
            End If
            DrawTimelineBar(objms, m2)
            mStdDrawn += 1
            If iPercentComplete >= 1 Then
                For i = 2 To 15
                    If colmap(i) <> iPercentComplete Then
                        GoTo SkipNotPComp
                    End If
                    mFinish.PutCell(m2, i, ColumnCellText(colmap(i), r))
SkipNotPComp:
                Next
            End If
            ' Draws only direct children (level+1) as symbols on the summary's row, but skips
            ' every deeper descendant and leaves r at the first row not below the summary. For
            ' example, with levels 1,2,3,2,1 in rows 1 to 5, rows 2 and 4 are drawn, row 3 is
            ' passed over, and r becomes 5.
            If mIsSummary Then
                Dim childLineCounter As Integer = 1
                Dim cr As Integer = r + 1
                While cr <= Lastrow AndAlso OutlineLevelAt(cr) > mLevel
                    If OutlineLevelAt(cr) = mLevel + 1 Then
                        ' This Getfields overwrites the shared fields, which is why the summary's
                        ' bar is drawn before this loop.
                        Call Getfields(cr, CurrentWS)
                        If Not IsBlank(TaskNameV) Then
                            Dim mBase As Integer = CellColorSymbolsBefore(objms, m2)
                            DrawTimelineChild(objms, m2, If(IsBOT, 2, childLineCounter))
                            ApplyCellColorToRow(objms, m2, cr, mBase)
                            childLineCounter = 3 - childLineCounter
                        End If
                    End If
                    cr += 1
                End While
                r = cr
            Else
                r += 1
            End If
            ApplyNoteDisplayToRow(objms, m2)
            If Not IsBOT Then TimelineNoteOffsets(objms, m2)
            Call SetTheCurrentPage(m2)

NextTaskRow:
        End While

FinishTimeline:
        mFinish = Nothing
    End Sub

    ''' <summary>
    ''' Returns False unless at least one direct child has a name and a finish date that parses.
    ''' firstD and lastD are the smallest and largest of those finish dates, and start dates play no
    ''' part.
    ''' </summary>
    Private Function TimelineChildSpan(
    ByVal objms As Object,
    ByVal summaryRow As Integer,
    ByVal summaryLevel As Integer,
    ByRef firstD As Date,
    ByRef lastD As Date) As Boolean

        TimelineChildSpan = False
        Try
            Dim rr As Integer = summaryRow + 1
            While rr <= Lastrow AndAlso OutlineLevelAt(rr) > summaryLevel
                If OutlineLevelAt(rr) = summaryLevel + 1 Then
                    Dim mName As String
                    ' With no task-name column, every child is treated as named.
                    If iTaskName < 1 Then
                        mName = "x"
                    Else
                        mName = Trim(GetTaskValue(iTaskName, rr, "string", CurrentWS))
                    End If
                    Dim mfD As String = GetTaskValue(iFinishDate, rr, "date", CurrentWS)
                    If Len(mName) > 0 AndAlso SmarterIsDate(mfD, objms) Then
                        Dim mChildDate As Date = CDate(mfD)
                        ' The first qualifying child sets both ends, and later children only widen
                        ' them.
                        If Not TimelineChildSpan Then
                            firstD = mChildDate
                            lastD = mChildDate
                            TimelineChildSpan = True
                        Else
                            If mChildDate < firstD Then firstD = mChildDate
                            If mChildDate > lastD Then lastD = mChildDate
                        End If
                    End If
                End If
                rr += 1
            End While
        Catch ex As Exception
            ' An exception keeps the return value reached so far, so a span found before the error
            ' is still reported as True.
            Call Logerrormessage("E1", "TimelineChildSpan")
        End Try

    End Function

    ''' <summary>
    ''' True as soon as any row from 1 to Lastrow-1 is followed by a deeper outline level. It is
    ''' False with no outline source or on an exception.
    ''' </summary>
    Private Function TimelineHasSummaries() As Boolean
        If iOutlineLevel < 1 AndAlso Not XLSUsingRowGroups() Then Return False
        Try
            Dim mEndRow As Integer = Lastrow - 1
            For r As Integer = 1 To mEndRow
                If OutlineLevelAt(r + 1) > OutlineLevelAt(r) Then Return True
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Moves the note label of each dated, noted symbol of type 1 or 2 on one chart row. Type 1
    ''' notes sit above the symbol and other notes below it.
    ''' </summary>
    Private Sub TimelineNoteOffsets(ByVal objms As Object, ByVal chartrow As Integer)
        Try
            ' The registry value 1 turns on staggering; any other value puts every note at a fixed
            ' vertical offset.
            Dim staggerNotes As Boolean = (Getregistrysettinginteger("xlsstaggernotes", "0") = 1)
            Dim nSym As Integer
            nSym = SmartStringToInt(objms.getnumberofsymbolsinline(chartrow), 0)

            Dim validIdx As New List(Of Integer)
            Dim dates As New List(Of Date)
            Dim symTypes As New List(Of Integer)
            Dim minD As Date = Date.MaxValue
            Dim maxD As Date = Date.MinValue
            Dim sDate As String
            For iss As Integer = 1 To nSym
                sDate = ""
                Try
                    sDate = CStr(objms.getsymbolproperty(chartrow, iss, "Date")) & ""
                Catch ex As Exception
                End Try
                If IsDate(sDate) Then
                    Dim mTimelineDat As Date = CDate(sDate)
                    If mTimelineDat < minD Then minD = mTimelineDat
                    If mTimelineDat > maxD Then maxD = mTimelineDat
                    Dim mNote As String = ""
                    Try
                        mNote = Trim(CStr(objms.getsymbolproperty(chartrow, iss, "SymbolNotes")) & "")
                    Catch ex As Exception
                    End Try
                    If Len(mNote) >= 1 Then
                        Dim sType As Integer = SmartStringToInt(
                            objms.getsymbolproperty(chartrow, iss, "SymbolType"), 0)
                        ' Only symbol types 1 and 2 are adjusted; type 1 goes to the type-1 group
                        ' and type 2 to the other group.
                        If sType = 1 OrElse sType = 2 Then
                            validIdx.Add(iss)
                            dates.Add(mTimelineDat)
                            symTypes.Add(sType)
                        End If
                    End If
                End If
            Next iss
            If validIdx.Count < 1 Then Exit Sub

            Dim sorted As New List(Of Integer)
            For k As Integer = 0 To validIdx.Count - 1
                sorted.Add(k)
            Next
            ' Orders symbols by date through an index list, so validIdx, dates and symTypes stay
            ' aligned. List.Sort is not stable, so symbols with equal dates may come out in any
            ' order.
            sorted.Sort(Function(a, b) dates(a).CompareTo(dates(b)))

            Dim milCount As Integer = 0
            Dim otherCount As Integer = 0
            For Each k As Integer In sorted
                If symTypes(k) = 1 Then
                    milCount += 1
                Else
                    otherCount += 1
                End If
            Next

            ' note offset patterns (x, y)
            Dim milPattern As Integer()() = New Integer()() {New Integer() {-2, -9}, New Integer() {-5, -6}}
            Dim otherPattern As Integer()() = New Integer()() {New Integer() {0, 10}, New Integer() {-5, 5}, New Integer() {-2, 8}}
            Dim milAffect As Integer = 0
            Dim otherAffect As Integer = 0

            ' When staggering is on, the first and last symbols of each group in date order get
            ' fixed offsets, and the ones between cycle through the group's pattern. With four
            ' type-1 symbols the offsets are (-4,-5), (-2,-9), (-5,-6) and (1,-4). A lone symbol
            ' takes the first-symbol offset.
            For Each k As Integer In sorted
                Dim xOff As Integer = 0
                Dim yOff As Integer = 0
                If symTypes(k) = 1 Then
                    If Not staggerNotes Then
                        yOff = -3
                    ElseIf milAffect = 0 Then
                        xOff = -4
                        yOff = -5
                    ElseIf milAffect = milCount - 1 Then
                        xOff = 1
                        yOff = -4
                    Else
                        Dim pi As Integer = (milAffect - 1) Mod milPattern.Length
                        xOff = milPattern(pi)(0)
                        yOff = milPattern(pi)(1)
                    End If
                    milAffect += 1
                Else
                    If Not staggerNotes Then
                        yOff = 3
                    ElseIf otherAffect = 0 Then
                        xOff = -6
                        yOff = 6
                    ElseIf otherAffect = otherCount - 1 Then
                        xOff = 1
                        yOff = 6
                    Else
                        Dim oi As Integer = (otherAffect - 1) Mod otherPattern.Length
                        xOff = otherPattern(oi)(0)
                        yOff = otherPattern(oi)(1)
                    End If
                    otherAffect += 1
                End If
                ' The X and Y offsets are set in separate Try blocks so a failure on one still
                ' lets the other apply.
                Try
                    objms.setsymbolproperty(chartrow, validIdx(k),
                        "SymbolNoteXOffset", xOff)
                Catch ex As Exception
                End Try
                Try
                    objms.setsymbolproperty(chartrow, validIdx(k),
                        "SymbolNoteYOffset", yOff)
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            Call Logerrormessage("E1", "TimelineNoteOffsets")
        End Try
    End Sub

End Module

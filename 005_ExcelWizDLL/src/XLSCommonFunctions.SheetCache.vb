Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Partial Public Module XLSCommonFunctions

    Private mCacheValues As Object(,)


    Private Sub LogImportTiming()
        Try
            ' Stopping the watch here means a second call does nothing.
            If Not mSwBuild.IsRunning Then Exit Sub
            mSwBuild.Stop()
            Dim total As Long = mSwBuild.ElapsedTicks
            Dim msg As String = "Import timing, " & InterfaceTasksDrawn() & " tasks: " &
                "rows " & LapSeconds(mTicksRows)
            ' The breakdown of the rows lap is added only when a column lap was recorded.
            If mTicksCols > 0 Then
                msg &= " (read, status and cancel " & LapSeconds(mTicksRead) &
                    ", column values " & LapSeconds(mTicksCols) &
                    ", symbols and notes " & LapSeconds(mTicksSyms) &
                    ", cell tags and page " & LapSeconds(mTicksTags) & ")"
            End If
            msg &= ", sort " & LapSeconds(mTicksSort) &
                ", finishing " & LapSeconds(total - mTicksRows - mTicksSort) &
                ", total " & LapSeconds(total)
            LogInterfaceLine(msg)
        Catch ex As System.Exception
        End Try
    End Sub

    Public Function RetrieveRange() As Excel.Range

        CurrentWS = WorkingSheet()
        CurrentRange = CurrentWS.UsedRange
        NoteUsedRangeStart(CurrentRange)
        Lastcol = CurrentRange.Columns.Count
        ' Counts include the heading row, so there is one task fewer than Lastrow.
        Lastrow = CurrentRange.Rows.Count
        Return CurrentRange
    End Function

    ' Outline parent fields, displayed as "Outline parent (level n)", level 1 = outermost, ever
    ' coarser going right. These are pseudo fields: they name no worksheet column, and their
    ' value is the text of this task's nearest ancestor at the level.
    Public Function XLSOutlineParentFieldName(level As Integer) As String

        Return "Outline parent (level " & level & ")"
    End Function

    ' The level (1 to 3) a saved field index names, 0 when none
    Public Function XLSOutlineParentLevel(idx As Integer) As Integer

        If idx <= -1 AndAlso idx >= -3 Then
            Return 0 - idx
        End If
        Return 0
    End Function

    ' The level a displayed field name names, 0 when it is no outline parent field
    Public Function XLSOutlineParentLevelOfName(name As String) As Integer

        ' Spaces and case are ignored, so "outline parent(level 2)" also matches.
        Dim a$ = LCase(Replace(Trim(name & ""), " ", ""))

        For lvl% = 1 To 3
            If a$ = LCase(Replace(XLSOutlineParentFieldName(lvl%), " ", "")) Then Return lvl%
        Next

        Return 0
    End Function

    ' Adds the three outline parent fields to one of the roster or identifier fields lists,
    ' after the real fields
    Public Sub XLSAddOutlineParentFields(cb As ComboBox)

        For lvl% = 1 To 3
            cb.Items.Add(XLSOutlineParentFieldName(lvl%))
        Next
    End Sub

    ' Field index out of a roster combo, carrying outline parent fields as their negative code
    Public Function XLSCodeFieldIndexFromCombo(cb As ComboBox) As Integer

        If cb.SelectedIndex < 0 Then Return 0

        Dim lvl% = XLSOutlineParentLevelOfName(cb.Text & "")

        ' Outline parent fields come back as -1 to -3, the codes XLSOutlineParentLevel reads.
        If lvl% > 0 Then Return 0 - lvl%
        Return cb.SelectedIndex + 1
    End Function

    ' The value to save in a code field setting, outline parent fields stored with an offset
    ' from their zero so a -1 keeps its meaning as unset
    Public Function XLSCodeFieldSaveIndex(cb As ComboBox) As Integer

        Dim lvl% = XLSOutlineParentLevelOfName(cb.Text & "")

        ' Saves levels 1 to 3 as -101 to -103. Plain combo indices stay 0 and up, and -1 stays
        ' free for unset.
        If lvl% > 0 Then Return 0 - (100 + lvl%)
        Return cb.SelectedIndex
    End Function

    ' Selects, by its saved value, the field a code field profile setting names
    Public Sub XLSSelectCodeField(cb As ComboBox, saved As Integer)

        Try
            If saved <= -101 Then
                ' Decodes -101 to -103 back to levels 1 to 3. A code with no matching entry finds
                ' no item and clears the selection.
                cb.SelectedIndex = cb.Items.IndexOf(XLSOutlineParentFieldName(0 - saved - 100))
            ElseIf saved >= 0 AndAlso saved < cb.Items.Count Then
                cb.SelectedIndex = saved
            Else
                cb.SelectedIndex = -1
            End If
        Catch ex As System.Exception
            cb.SelectedIndex = -1
        End Try
    End Sub

    ' Resolves the grouping code for an active profile. A value the profile sets is used as is
    ' (outline parent fields encoded as their negative code). With none, the registry setting
    ' saved under the older one based stored value is translated to the current encoding.
    Public Function XLSGroupCodeFromSettings(profileValue As Integer) As Integer

        If profileValue <> 0 Then Return profileValue

        Dim code% = SmartStringToInt(Getregistrysetting("swimgroupcode", "-1"), -1)

        ' A saved -102 resolves to -2, the outline parent at level 2.
        If code% <= -101 Then Return 0 - (0 - code% - 100)
        ' The saved value is a zero based combo index and the code is one based, so a saved 4
        ' becomes field 5. The -1 default resolves to 0, no grouping.
        If code% >= 0 Then Return code% + 1
        Return 0
    End Function

    ' The name to give the column grouping the code, an outline parent field's displayed name
    Public Function XLSCodeFieldName() As String

        If mScatterAuto Then Return XLSOutlineParentFieldName(1)

        Dim lvl% = XLSOutlineParentLevel(iGroupCode)

        If lvl% > 0 Then Return XLSOutlineParentFieldName(lvl%)
        If iGroupCode >= 1 Then Return GetFieldName(iGroupCode)
        Return ""
    End Function

    ' The outline level a task row belongs to, down the imported hierarchy; the name level when
    ' none names one. With Excel's own row groups the group the lines sit in is the level.
    Public Function XLSOutlineLevelForRow(i As Integer) As Integer

        If XLSUsingRowGroups() Then Return XLSRowGroupLevel(i)
        If iOutlineLevel >= 1 Then
            Dim lvl% = SmartStringToInt(GetTaskValue(iOutlineLevel, i, "number", CurrentWS), 1)

            ' A level below 1, or text that does not parse, counts as level 1.
            If lvl% < 1 Then lvl% = 1
            Return lvl%
        End If

        Return 1
    End Function

    Public Function IsFinishDatesScattered(templatekey As String) As Boolean

        Return FixedUpText(templatekey & "") = "finishdatesscattered"
    End Function

    ' Whether the next task goes deeper in the outline than this one does
    Public Function XLSRowHasChildren(i As Integer) As Boolean

        ' The last task has no next task to compare against.
        If i < 1 OrElse i >= Lastrow - 1 Then Return False
        Return XLSOutlineLevelForRow(i + 1) > XLSOutlineLevelForRow(i)
    End Function

    ' The heading a task row groups under in an outliner code field, the name out to the deepest
    ' parent level, here text grouping under the task name when the row names nothing a grouping
    ' would file it under, an empty string rather than the name of its own when it has children
    Public Function XLSCodeValueForRow(i As Integer) As String

        If mScatterAuto Then
            ' In scatter mode a heading row gives no group value. Only leaves are filed.
            If XLSRowHasChildren(i) Then Return ""

            Dim p$ = XLSOutlineParentName(i, 1)

            If Len(p$) > 0 Then Return p$
            ' A top level leaf with no parent groups under its own name.
            If XLSOutlineLevelForRow(i) <= 1 AndAlso iTaskName >= 1 Then Return Trim(GetTaskValue(iTaskName, i, "string", CurrentWS) & "")
            Return ""
        End If

        Dim lvl% = XLSOutlineParentLevel(iGroupCode)

        If lvl% > 0 Then Return XLSOutlineParentName(i, lvl%)
        If iGroupCode < 1 Then Return ""
        Return Trim(GetTaskValue(iGroupCode, i, "string", CurrentWS) & "")
    End Function

    ' The text of a task's nearest ancestor at a given level, blank when it has none 
    Private Function XLSOutlineParentName(i As Integer, level As Integer) As String

        EnsureParentNames()
        If mParentNames Is Nothing OrElse i < 1 OrElse i > mParentNames.GetUpperBound(1) Then Return ""
        Return mParentNames(level, i) & ""
    End Function

    ' Builds the parent names table, one pass down the sheet. Done lazily, and again only when
    ' the rows, the outline or name fields or the cache change.

    Private Sub EnsureParentNames()

        ' The cache generation is part of the key, so a sheet reload rebuilds the table even when
        ' the row count and fields are the same.
        Dim key$ = Lastrow & "|" & iOutlineLevel & "|" & iTaskName & "|" & mCacheGeneration
        If mParentNames IsNot Nothing AndAlso key$ = mParentNamesKey Then Exit Sub

        Try
            Dim rows1% = Lastrow
            mParentNames = New String(3, Math.Max(rows1%, 1)) {}

            Dim last(3) As String, nameField% = If(iTaskName >= 1, iTaskName, 1)

            For i = 1 To rows1%
                ' Builds the table from rows A at level 1, B at 2, C at 3 and D at 2. C gets A at
                ' level 1 and B at level 2. D gets A at level 1 and a blank at level 2, because a
                ' row has no parent at its own level or deeper.
                Dim lvl% = XLSOutlineLevelForRow(i), nm$ = Trim(GetTaskValue(nameField%, i, "string", CurrentWS) & "")

                For L = 1 To 3
                    mParentNames(L, i) = If(lvl% <= L, "", (last(L) & ""))
                Next

                ' Rows deeper than level 3 leave the remembered names alone.
                If lvl% >= 1 AndAlso lvl% <= 3 Then last(lvl%) = nm$

                ' A new name at a level closes every deeper heading that came before it.
                For L = lvl% + 1 To 3
                    last(L) = ""
                Next
            Next

            mParentNamesKey = key$
        Catch ex As System.Exception
            Logerrormessage("E1 " & ex.Message, "EnsureParentNames")
        End Try
    End Sub


    ' Loads the used range of the worksheet into a column cache, one array of values and one
    ' of cell type tokens, so the passes that make up an import read memory instead of cells.
    ' The cache is kept exactly as the used range is, version and grouping columns hidden or
    ' not, so a hit is the same cell the fallback would have read. Falls through to reading
    ' the worksheet on any failure, the cache is only a speed.
    Public Sub LoadSheetCache()

        StartupTrace("LoadSheetCache: reading the sheet  <- " & CallerChain())
        ' Clears first, so a failure part way through leaves the cache inactive and every read
        ' goes back to the sheet.
        ClearSheetCache()
        ' The new generation invalidates the parent names table.
        mCacheGeneration += 1

        Try
            CurrentWS = WorkingSheet()
            CurrentRange = CurrentWS.UsedRange
            NoteUsedRangeStart(CurrentRange)
            Lastcol = CurrentRange.Columns.Count
            Lastrow = CurrentRange.Rows.Count
            mCacheRows = Lastrow
            mCacheCols = Lastcol
            mCacheSheetKey = SheetCacheKey(CurrentWS, Lastrow, Lastcol)

            If mCacheRows < 1 OrElse mCacheCols < 1 Then Exit Sub

            ReDim mCacheValues(mCacheRows, mCacheCols)
            ReDim mCacheTypes(mCacheRows, mCacheCols)

            ' The array Excel returns is one based in both dimensions, so its indices match the
            ' cache's.
            Dim vv = CurrentRange.Value  ' one round trip, a two dimensional Variant array

            If mCacheRows = 1 AndAlso mCacheCols = 1 Then
                ' A single cell hands the value back scalar, not as an array
                mCacheValues(1, 1) = vv
                mCacheTypes(1, 1) = CacheTypeToken(vv)
            Else
                For r = 1 To mCacheRows
                    For c = 1 To mCacheCols
                        Dim v = vv(r, c)
                        mCacheValues(r, c) = v
                        mCacheTypes(r, c) = CacheTypeToken(v)
                    Next
                Next
            End If

            ' Starts as an identity map, one entry per cache row. Only a summary below reorder
            ' rewrites it.
            ReDim mCacheSourceRow(mCacheRows)

            For r = 1 To mCacheRows
                mCacheSourceRow(r) = r
            Next

            ' Levels are read before the cache is marked active, and the reorder depends on them.
            If XLSUsingRowGroups() Then LoadRowGroupLevels()
            mSheetCacheActive = True
        Catch ex As System.Exception
            ClearSheetCache()
            Logerrormessage("E1", "LoadSheetCache")
        End Try
    End Sub

    ' The cache row for an absolute sheet row number, 0 when the cache holds no such row. With
    ' the cache active it reads the source row map, otherwise the rows the sheet had when read.
    Public Function CacheRowForSheetRow(absRow As Integer) As Integer

        Dim cr% = 0

        Try
            cr% = absRow - CurrentRange.Row + 1
        Catch ex As System.Exception
            Return 0
        End Try

        ' Cache row 1 holds the column heads, so only rows from 2 on map to a task.
        If cr% < 2 Then
            Return 0
        ElseIf mSheetCacheActive AndAlso mCacheSourceRow IsNot Nothing Then
            If cr% > mCacheRows Then Return 0

            For i = 2 To mCacheRows
                ' Searches the source row map, since a summary below reorder can move a sheet row
                ' away from its own position. Returns the new position less the heading row.
                If mCacheSourceRow(i) = cr% Then Return i - 1
            Next

            Return 0
        Else
            Try
                If cr% > CurrentRange.Rows.Count Then Return 0
            Catch ex As System.Exception
            End Try

            Return cr% - 1
        End If
    End Function

    Public Sub ClearSheetCache()

        mSheetCacheActive = False
        mCacheSheetKey = ""
        mCacheValues = Nothing
        mCacheTypes = Nothing
        mCacheRows = 0
        mCacheCols = 0
        mCacheLevels = Nothing
        mCacheSummaryBelow = False
        mPctFraction = Nothing
    End Sub

    ' Whether a column grouping reads its levels from Excel's row groups rather than the code
    ' field of a task heading. A minus one is taken as that, a convention of the row group
    ' import.
    Public Function XLSUsingRowGroups() As Boolean

        Return iOutlineLevel = -1
    End Function

    ' Whether a worksheet carries Excel row groups at all - an outline of its own rows, the kind
    ' v6 wrote for an imported schedule outline. As distinct from XLSUsingRowGroups, this reads
    ' Excel's outline whatever code field setting is saved, so it finds sheets even if setting
    ' code_outlinelevel is set to other than -1.
    Public Function SheetHasRowGroups() As Boolean

        Try
            Dim ws = WorkingSheet()
            If ws Is Nothing Then Return False

            Dim lv = ws.UsedRange.Rows.OutlineLevel
            ' True only when the used rows do not all share one level, which is when the read
            ' gives back no single number. A sheet whose rows all sit at one level counts as
            ' having no groups.
            Return lv Is Nothing OrElse TypeOf lv Is System.DBNull
        Catch ex As System.Exception
            Return False
        End Try
    End Function

    ' The outline level a worksheet row (by absolute row number) sits in as an Excel row group,
    ' 1 when not. Read off the cache when it holds levels, otherwise off the sheet itself.
    Public Function XLSRowGroupLevel(row As Integer) As Integer

        Try
            ' Task row i lives one row further down, below the heading row.
            Dim cr% = row + 1 ' codes row zero is this worksheet's row 1, cache row 1 the column heads

            If mSheetCacheActive AndAlso mCacheLevels IsNot Nothing AndAlso cr% >= 1 AndAlso cr% <= mCacheRows Then
                Return mCacheLevels(cr%)
            End If

            Dim lv = CurrentRange.Rows(cr%).OutlineLevel
            If lv Is Nothing OrElse TypeOf lv Is System.DBNull Then Return 1
            Return CInt(lv)
        Catch ex As System.Exception
            Return 1
        End Try
    End Function

    ' The used range row groups of the sheet: pass one down it, looking only at the OutlineLevel,
    ' a Range property that comes with the row and cannot hide. The summary row as set gives where
    ' the total sits, above or below a group of rows, so summary below has its rows reordered.
    Private Sub LoadRowGroupLevels()

        Try
            ReDim mCacheLevels(mCacheRows)

            For cr As Integer = 1 To mCacheRows
                mCacheLevels(cr) = 1

                Try
                    Dim lv = CurrentRange.Rows(cr).OutlineLevel
                    If lv IsNot Nothing AndAlso Not TypeOf lv Is System.DBNull Then mCacheLevels(cr) = CInt(lv)
                Catch ex As System.Exception
                End Try
            Next

            mCacheSummaryBelow = False

            Try
                mCacheSummaryBelow = (CurrentWS.Outline.SummaryRow = XlSummaryRow.xlSummaryBelow)
            Catch ex As System.Exception
            End Try

            DebugLogMilestones("row groups", "levels read for " & mCacheRows & " rows, summary " & If(mCacheSummaryBelow, "below", "above"))
            If mCacheSummaryBelow Then ReorderCacheForSummaryBelow()
        Catch ex As System.Exception
            Logerrormessage("E1 " & ex.Message, "LoadRowGroupLevels")
        End Try
    End Sub

    ' Summary below puts the total of a group of rows last. Rearranges the cache into the order
    ' the rows would need if the total sat before them, one pass down the sheet gathering the
    ' rows of data together with the total above them. It does not change the order of rows on
    ' the sheet. The source row map is redrawn to the new order, so every lookup that reads it,
    ' and the tags walk that compares cells of the same row, keeps its row.
    Private Sub ReorderCacheForSummaryBelow()

        Try
            If mCacheRows < 3 Then Exit Sub

            Dim order As New List(Of Integer)

            EmitSummaryBelow(2, mCacheRows, 1, order)

            ' the order is trusted only once it checks out, a row left out would lose a section
            If order.Count <> mCacheRows - 1 Then
                Logerrormessage("reorder produced " & order.Count & " rows for " & (mCacheRows - 1) & "; left as is", "ReorderCacheForSummaryBelow")
                Exit Sub
            End If

            Dim v(mCacheRows, mCacheCols) As Object, tt(mCacheRows, mCacheCols) As String
            Dim ll(mCacheRows) As Integer, sr(mCacheRows) As Integer

            ' Row 1 holds the column heads and keeps its place. Reordered rows start at 2.
            sr(1) = 1

            For c As Integer = 1 To mCacheCols
                v(1, c) = mCacheValues(1, c)
                tt(1, c) = mCacheTypes(1, c)
            Next

            ll(1) = mCacheLevels(1)

            For k As Integer = 0 To order.Count - 1
                Dim src% = order(k), nc% = k + 2

                For c As Integer = 1 To mCacheCols
                    v(nc%, c) = mCacheValues(src%, c)
                    tt(nc%, c) = mCacheTypes(src%, c)
                Next

                ll(nc%) = mCacheLevels(src%)
                ' The source row map records, for each new position, the cache row it came from.
                sr(nc%) = src%
            Next

            mCacheValues = v
            mCacheTypes = tt
            mCacheLevels = ll
            mCacheSourceRow = sr
            DebugLogMilestones("row groups", "summary-below sheet reordered: parents moved ahead of their groups")
        Catch ex As System.Exception
            Logerrormessage("E1 " & ex.Message, "ReorderCacheForSummaryBelow")
        End Try
    End Sub

    ' Writes the reordered rows of data and totals for a range of rows, gathering each deeper
    ' group's rows together with the total in front of them
    Private Sub EmitSummaryBelow(first As Integer, last As Integer, level As Integer, order As List(Of Integer))

        Dim sub0 As Integer = 0

        For i = first To last
            ' Every row in the range is either added here or falls in a deeper range that is
            ' walked, so each row is added exactly once.
            If mCacheLevels(i) > level Then
                If sub0 = 0 Then sub0 = i
            Else
                order.Add(i)

                If sub0 > 0 Then EmitSummaryBelow(sub0, i - 1, level + 1, order) : sub0 = 0
            End If
        Next

        ' Deeper rows that run to the end of the range, with no row at this level after them.
        If sub0 > 0 Then EmitSummaryBelow(sub0, last, level + 1, order)
    End Sub

    Private Function CacheTypeToken(v As Object) As String

        If v Is Nothing Then Return "empty"

        Select Case TypeName(v)
            Case "Date" : Return "date"
            Case "Double", "Single", "Decimal", "Integer", "Long", "Short", "Byte" : Return "number"
            Case "Boolean" : Return "bool"
            Case Else : Return "text"
        End Select
    End Function

    ' A cached cell as the text its formatting would show of it
    Private Function CacheCellText(r As Integer, c As Integer) As String

        Try
            Dim v = mCacheValues(r, c)
            If v Is Nothing Then Return ""
            ' Dates go through Format, and every other value through CStr.
            If mCacheTypes(r, c) = "date" Then
                Try
                    Return Format(CDate(v), "General Date")
                Catch ex As System.Exception
                    Return CStr(v)
                End Try
            End If
            Return CStr(v)
        Catch ex As System.Exception
            Return ""
        End Try
    End Function

    Public Sub RememberWorkingSheet(sheetName As String)

        Saveregistrysetting("ExcelSheetName", Trim(sheetName & ""))
    End Sub

    ' Aims the working sheet at whatever sheet is active now, to repoint an existing setting at 
    ' a sheet that is new, even if named as an old one
    Public Sub PinWorkingSheetToActive()

        Try
            Dim wb = WorkingWorkbook()
            If wb IsNot Nothing Then RememberWorkingSheet(CStr(wb.ActiveSheet.Name))
        Catch ex As System.Exception
        End Try
    End Sub

    ' The workbook to act on - the one named in the Excel tab when it is open. Whatever the 
    ' active workbook, and attaching a prompt dialog or the drawn bar move the focus to other
    ' windows, so the active workbook is not safe to write to
    Public Function WorkingWorkbook() As Object

        If CommonExcelObject Is Nothing Then Return Nothing

        Dim active = Nothing

        Try
            active = CommonExcelObject.ActiveWorkbook
        Catch ex As System.Exception
        End Try

        Dim named$ = LCase(Trim(Getregistrysetting("ExcelFileName", "") & ""))

        ' With no workbook named in the settings, the active one is used.
        If Len(named$) < 1 Then Return active

        Dim nameOnly$ = ""
        Try
            nameOnly$ = LCase(IO.Path.GetFileName(named$))
        Catch ex As System.Exception
        End Try

        Dim found = Nothing

        Try
            For Each w In CommonExcelObject.Workbooks
                Dim fn$ = "", nm$ = ""
                Try
                    fn$ = LCase(CStr(w.FullName))
                Catch ex As System.Exception
                End Try
                Try
                    nm$ = LCase(CStr(w.Name))
                Catch ex As System.Exception
                End Try
                ' A full path match wins at once. A match on the file name alone is kept only as a
                ' fallback, and only the first such match.
                If fn$ = named$ Then Return w
                If found Is Nothing AndAlso Len(nameOnly$) > 0 AndAlso nm$ = nameOnly$ Then found = w
            Next
        Catch ex As System.Exception
        End Try

        If found IsNot Nothing Then Return found

        ' Reached when neither the full path nor the file name matched an open workbook. The
        ' active workbook is returned after that.
        WorkbookNoLongerOpen(nameOnly$)

        Return active
    End Function

End Module

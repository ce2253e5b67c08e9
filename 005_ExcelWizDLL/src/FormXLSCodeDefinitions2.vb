''' <summary>
''' Edits a table of up to 100 codes, each with a symbology, toolbox row and milestones row. The
''' codes live in the shared 1-based arrays codedcode, codedtitle, codedcolor, codedsymbology,
''' codedtoolboxrow and codedmilestonesrow. On load, CurrentCodesGetSet(1) fills the arrays,
''' NormalizeAndPack moves the non-empty codes into slots 1..mCount, and LoadGridFromArrays copies
''' them into the grid so that grid row r holds slot r+1. Grid edits write straight back into the
''' arrays through CellValueChanged, and the buttons shift or swap slots and then rebuild the whole
''' grid. The two dropdowns replace the table with a saved code set or with the distinct values of a
''' spreadsheet column, the mLoading flags mute the handlers during programmatic changes, and OK
''' stores the arrays through CurrentCodesGetSet(2).
''' </summary>
Public Class FormXLSCodeDefinitions2

    ''' <summary>
    ''' Upper slot index for every shared coded array; slot 0 is never used, so the loops here run 1
    ''' To MaxCodes.
    ''' </summary>
    Private Const MaxCodes As Integer = 100
    ''' <summary>
    ''' Fallback name for any symbology code that is out of range or not offered, and the first
    ''' entry of SymbologyChoices, so it matches code 1.
    ''' </summary>
    Private Const DefaultSymbology As String = "Milestone: Finish"

    ' ---- The symbology names, numbered from 1.  ExcelOffersSymbology(n) tells
    '    which of them are offered in the dropdown: 1-6 and 8.
    Private ReadOnly SymbologyChoices As String() = {
        DefaultSymbology,
        "Milestone: Start",
        "Milestone: Start and Finish",
        "Milestones: S+F and BS+BF",
        "Bar: S+F",
        "Bar: BS+BF",
        "Bar: F with Slip",
        "Bars: S+F and BS+BF",
        "Bar: S+F with Status",
        "Bar: S+F with Slips",
        "Bar: BS+BF with Slips"
        }
    ''' <summary>
    ''' Inclusive range of the Toolbox Row dropdown. ClampToolbox forces stored values into it, and
    ''' LoadCodesFromFile cycles new codes through it.
    ''' </summary>
    Private Const ToolboxMin As Integer = 1
    Private Const ToolboxMax As Integer = 32
    ''' <summary>
    ''' Inclusive range of the Milestones Row dropdown, enforced by ClampMilestonesRow.
    ''' </summary>
    Private Const MsRowMin As Integer = 1
    Private Const MsRowMax As Integer = 100

    ''' <summary>
    ''' Codes 1..MaxExcelSymbology are offered; ExcelOffersSymbology adds code 8 on top of this
    ''' range.
    ''' </summary>
    Private Const MaxExcelSymbology As Integer = 6

    ' Count of codes currently stored (slots 1..mCount)
    Private mCount As Integer

    ' Suppresses event handlers while the grid is rebuilt programmatically
    Private mLoadingItem As Boolean
    ''' <summary>
    ''' Set only after SetupGrid succeeds, so the columns are built once, and a failed build is
    ''' retried on the next call.
    ''' </summary>
    Private mGridReady As Boolean

    ''' <summary>
    ''' For example, n = 7 gives False, so "Bar: F with Slip" never appears in the dropdown and a
    ''' stored 7 is shown as the default.
    ''' </summary>
    Private Function ExcelOffersSymbology(ByVal n As Integer) As Boolean
        Return (n >= 1 AndAlso n <= MaxExcelSymbology) OrElse n = 8
    End Function

    Private Sub CodedSelect2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The grid is hooked and the form positioned before SetupGrid builds the columns. The
        ' initialized flag is raised only after the first fill completes.
        HookCodeGridTips(DataGridView1)
        MoveTheFormExcel(Me)
        SetupGrid()
        Getgraphicsandsetcontrols()
        bFormCodedSelect2Initialized = True
    End Sub

    Public Sub Getgraphicsandsetcontrols()
        ' Order matters: the bitmap names must exist before LoadGridFromArrays asks ToolboxImage
        ' for pictures, and the arrays must be filled and packed before the grid copies them. The
        ' combos come last because PopulateCodeField sets iGroupCode, which BTNGetFromFile checks.
        Getbitmapnames()
        CurrentCodesGetSet(1)
        NormalizeAndPack()
        LoadGridFromArrays()
        PopulateCodeSetsCombo()
        PopulateCodeField()
    End Sub

    ''' <summary>
    ''' Raised while the code-set combo is refilled or reverted, so SelectedIndexChanged does not
    ''' prompt.
    ''' </summary>
    Private mLoadingCodeSets As Boolean
    ''' <summary>
    ''' The combo index to restore when the user declines to load a set; -1 means nothing selected.
    ''' </summary>
    Private mLastCodeSetIndex As Integer = -1

    Private Sub PopulateCodeSetsCombo()
        mLoadingCodeSets = True
        Try
            ' Appending "" turns a Nothing selection into an empty string before Trim.
            Dim previous As String = Trim(CStr(CBCodeSets.SelectedItem) & "")
            CBCodeSets.Items.Clear()
            GetListOfCodedSavedSets()
            Dim NumLibs As Integer = CountOfCodedSavedSets()
            For i As Integer = 1 To NumLibs
                Dim libname As String = CodedSavedSetName(i)
                If Len(libname) > 0 Then CBCodeSets.Items.Add(libname)
            Next
            ' The previous selection is restored by exact text, since the item list may have
            ' changed. If the name is gone, nothing is selected and mLastCodeSetIndex becomes -1.
            If Len(previous) > 0 Then
                Dim idx As Integer = CBCodeSets.FindStringExact(previous)
                If idx >= 0 Then CBCodeSets.SelectedIndex = idx
            End If
            mLastCodeSetIndex = CBCodeSets.SelectedIndex
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSCodeDefinitions2.PopulateCodeSetsCombo")
        Finally
            mLoadingCodeSets = False
        End Try
    End Sub

    Private Sub CBCodeSets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBCodeSets.SelectedIndexChanged
        If mLoadingCodeSets Then Exit Sub
        Dim libname As String = Trim(CStr(CBCodeSets.SelectedItem) & "")
        ' Selecting a blank entry only records the index and leaves the codes untouched.
        If Len(libname) = 0 Then
            mLastCodeSetIndex = CBCodeSets.SelectedIndex
            Exit Sub
        End If
        If MsgBox("Are you sure you want to discard the current codes and retrieve " & libname & " ?", vbYesNo, "Message from Milestones") = vbNo Then
            ' Reverting the selection would raise this handler again, so the flag is raised around
            ' it to avoid a second prompt.
            mLoadingCodeSets = True
            CBCodeSets.SelectedIndex = mLastCodeSetIndex
            mLoadingCodeSets = False
            Exit Sub
        End If
        mLastCodeSetIndex = CBCodeSets.SelectedIndex
        ' FilterGetSetGet fills the shared arrays for the chosen name. Packing and reloading then
        ' make mCount and the grid match them.
        FilterGetSetGet(1, libname)
        NormalizeAndPack()
        LoadGridFromArrays()
    End Sub

    Public Sub SetUpTemplateSymbols()

    End Sub

    Private Sub SetupGrid()
        ' LoadGridFromArrays calls this on every refresh, so the guard keeps columns from being
        ' rebuilt and their widths from being reset.
        If mGridReady Then Exit Sub
        Try
            With DataGridView1
                .AutoGenerateColumns = False
                .Columns.Clear()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .RowHeadersVisible = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .RowTemplate.Height = 26

                Dim colCode As New DataGridViewTextBoxColumn()
                colCode.Name = "colCode"
                colCode.HeaderText = "Code"
                colCode.Width = 120

                Dim colSym As New DataGridViewComboBoxColumn()
                colSym.Name = "colSym"
                colSym.HeaderText = "Symbology"
                colSym.Width = 190
                colSym.FlatStyle = FlatStyle.Flat
                colSym.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                ' Only the offered symbologies appear in the dropdown.
                For i As Integer = 0 To SymbologyChoices.Length - 1
                    ' SymbologyChoices is 0-based while codes are 1-based, hence i + 1. This adds
                    ' 7 of the 11 names.
                    If ExcelOffersSymbology(i + 1) Then colSym.Items.Add(SymbologyChoices(i))
                Next

                Dim colTool As New DataGridViewComboBoxColumn()
                colTool.Name = "colToolbox"
                colTool.HeaderText = "Toolbox Row"
                colTool.Width = 90
                colTool.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                For n As Integer = ToolboxMin To ToolboxMax
                    colTool.Items.Add(CStr(n))
                Next

                Dim colMs As New DataGridViewComboBoxColumn()
                colMs.Name = "colMsRow"
                colMs.HeaderText = "Milestones Row"
                colMs.Width = 110
                colMs.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                For m As Integer = MsRowMin To MsRowMax
                    colMs.Items.Add(CStr(m))
                Next

                ' Read-only preview of the toolbox bitmap for the row, filled by ToolboxImage. A
                ' Nothing NullValue shows an empty cell instead of the default missing-image icon.
                Dim colPic As New DataGridViewImageColumn()
                colPic.Name = "colPic"
                colPic.HeaderText = "Toolbox row"
                colPic.Width = 110
                colPic.ImageLayout = DataGridViewImageCellLayout.Zoom
                colPic.ReadOnly = True
                colPic.DefaultCellStyle.NullValue = Nothing
                colPic.DefaultCellStyle.Padding = New Padding(6, 3, 6, 3)

                ' The display order puts Milestones Row before Symbology. Cells are always reached
                ' by column name, so this order can change freely.
                .Columns.AddRange(New DataGridViewColumn() {colCode, colMs, colSym, colTool, colPic})
            End With
            SizeAndCenterGrid()
            mGridReady = True
        Catch ex As Exception
            Logerrormessage("E1", "SetupGrid")
        End Try
    End Sub

    Private Sub SizeAndCenterGrid()
        Try
            DataGridView1.BackgroundColor = SystemColors.Window

            ' Width is the sum of the column widths (120+110+190+90+110 = 620) plus 3 for borders
            ' plus a vertical scroll bar, so no horizontal scroll bar appears.
            Dim w As Integer = 3
            For Each col As DataGridViewColumn In DataGridView1.Columns
                w += col.Width
            Next
            w += SystemInformation.VerticalScrollBarWidth

            ' A Top-Left anchor stops the designer anchoring from stretching the fixed width. Left
            ' is clamped at 0 when the form is narrower than the grid.
            DataGridView1.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            DataGridView1.Width = w
            DataGridView1.Left = Math.Max(0, (ClientSize.Width - w) \ 2)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub NormalizeAndPack()
        ' Copies each non-empty code down to the next free slot. For example, slots "A", "", "B"
        ' become "A", "B" with mCount = 2. Because kept never passes i, no slot is overwritten
        ' before it is read.
        Dim kept As Integer = 0
        For i As Integer = 1 To MaxCodes
            Dim c As String = Trim(SafeStr(codedcode(i)))
            If Len(c) > 0 Then
                kept += 1
                codedcode(kept) = c
                codedtitle(kept) = SafeStr(codedtitle(i))
                codedcolor(kept) = codedcolor(i)
                ' Symbology is converted back to Integer, because the shared array can hold it in
                ' another form.
                codedsymbology(kept) = CInt(SafeStr(codedsymbology(i)))
                codedtoolboxrow(kept) = codedtoolboxrow(i)
                codedmilestonesrow(kept) = codedmilestonesrow(i)
            End If
        Next
        mCount = kept
        ' Clear leftover slots beyond the packed count
        For i As Integer = mCount + 1 To MaxCodes
            ClearSlot(i)
        Next
    End Sub

    Private Sub ClearSlot(ByVal n As Integer)
        codedcode(n) = ""
        codedtitle(n) = ""
        ' Defaults for an empty slot: white colour and 1 for symbology, toolbox row and milestones
        ' row. A new row therefore shows "Milestone: Finish", toolbox 1 and milestones row 1.
        codedcolor(n) = Color.White.ToArgb
        codedsymbology(n) = 1
        codedtoolboxrow(n) = 1
        codedmilestonesrow(n) = 1
    End Sub

    Private Function SafeStr(ByVal o As Object) As String
        If o Is Nothing Then Return ""
        Return CStr(o)
    End Function

    Private Function SymbologyNameFromCode(ByVal o As Object) As String
        Dim n As Integer = 0
        Try
            n = CInt(Val(SafeStr(o)))
        Catch
            n = 0
        End Try
        If n >= 1 AndAlso n <= SymbologyChoices.Length Then Return SymbologyChoices(n - 1)
        Return DefaultSymbology
    End Function

    Private Function SymbologyCodeFromName(ByVal s As String) As Integer
        ' An unknown or empty name falls through to code 1, the default symbology.
        s = SafeStr(s)
        For i As Integer = 0 To SymbologyChoices.Length - 1
            If SymbologyChoices(i) = s Then Return i + 1
        Next
        Return 1
    End Function

    ' The symbology shown for a row.  A symbology that is not offered here
    ' is shown as the default.
    Private Function OfferedSymbologyName(ByVal codeVal As Object) As String
        ' Val reads the leading number from the text, and anything unreadable becomes 0, which is
        ' not offered. Only the displayed name falls back: the stored code, for example 7, stays
        ' in codedsymbology until the user picks a new name.
        Dim code As Integer = 0
        Try
            code = CInt(Val(SafeStr(codeVal)))
        Catch
            code = 0
        End Try
        If ExcelOffersSymbology(code) Then Return SymbologyChoices(code - 1)
        Return DefaultSymbology
    End Function

    Private Function ClampToolbox(ByVal v As Integer) As Integer
        ' Any value below 1, including 0 from a blank cell, becomes 1; anything above 32 becomes
        ' 32.
        If v < 1 Then Return 1
        If v > ToolboxMax Then Return ToolboxMax
        Return v
    End Function

    Private Function ClampMilestonesRow(ByVal v As Integer) As Integer
        If v < MsRowMin Then Return MsRowMin
        If v > MsRowMax Then Return MsRowMax
        Return v
    End Function

    Private Function ParseInt(ByVal o As Object, ByVal dflt As Integer) As Integer
        Try
            ' IsNumeric accepts decimals, so "3.7" gives 4 after CInt rounding. Text too large for
            ' an Integer makes CInt throw, and the catch returns dflt.
            Dim s As String = Trim(SafeStr(o))
            If IsNumeric(s) Then Return CInt(s)
        Catch
        End Try
        Return dflt
    End Function

    Private Function ToolboxImage(ByVal toolboxrow As Integer) As Image
        Try
            ' ComboBitmapNames is indexed by the clamped toolbox row. An empty name or an
            ' unreadable file yields Nothing, which leaves the picture cell blank.
            Dim bn As String = ComboBitmapNames(ClampToolbox(toolboxrow))
            If Len(Trim(bn & "")) < 1 Then Return Nothing
            ' The image is copied into a new Bitmap so that disposing the loaded image releases
            ' the file, while the grid keeps its own copy.
            Using src As Image = Image.FromFile(bn)
                Return New Bitmap(src)
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub LoadGridFromArrays()
        SetupGrid()
        ' The flag stops CellValueChanged and SelectionChanged from reacting while rows are
        ' written. Without it, each filled cell would be written back into the arrays.
        mLoadingItem = True
        Try
            DataGridView1.Rows.Clear()
            For i As Integer = 1 To mCount
                Dim idx As Integer = DataGridView1.Rows.Add()
                Dim row As DataGridViewRow = DataGridView1.Rows(idx)
                row.Cells("colCode").Value = SafeStr(codedcode(i))
                ' Displayed values are clamped or replaced by the default, but the arrays keep
                ' their raw values until the user edits the cell.
                row.Cells("colSym").Value = OfferedSymbologyName(codedsymbology(i))
                row.Cells("colToolbox").Value = CStr(ClampToolbox(codedtoolboxrow(i)))
                row.Cells("colMsRow").Value = CStr(ClampMilestonesRow(codedmilestonesrow(i)))
                row.Cells("colPic").Value = ToolboxImage(codedtoolboxrow(i))
            Next
        Catch ex As Exception
            Logerrormessage("E1", "LoadGridFromArrays")
        Finally
            mLoadingItem = False
        End Try
        ' Runs after the flag is cleared, because the SelectionChanged calls made during the
        ' rebuild were skipped.
        UpdateButtons()
    End Sub

    Private ReadOnly Property SelRow As Integer
        Get
            ' FullRowSelect normally gives a selected row. CurrentRow is the fallback, and -1
            ' means no row, which disables the row buttons.
            Try
                If DataGridView1.SelectedRows.Count > 0 Then
                    Return DataGridView1.SelectedRows(0).Index
                End If
            Catch
            End Try
            If DataGridView1.CurrentRow Is Nothing Then Return -1
            Return DataGridView1.CurrentRow.Index
        End Get
    End Property

    Private Sub SelectRow(ByVal rowIndex As Integer)
        If rowIndex < 0 OrElse rowIndex >= DataGridView1.Rows.Count Then Exit Sub
        Try
            ' Setting CurrentCell on the code column moves both the selection and the keyboard
            ' focus to the row.
            DataGridView1.CurrentCell = DataGridView1.Rows(rowIndex).Cells("colCode")
        Catch
        End Try
    End Sub

    Private Sub UpdateButtons()
        Dim sel As Integer = SelRow
        ' For example, with mCount = 3: selecting row 0 disables Move Up, and selecting row 2
        ' disables Move Down because 2 < 3 - 1 is false.
        BTNaddcode.Enabled = (mCount < MaxCodes)
        BTNinsertcode.Enabled = (mCount < MaxCodes) AndAlso sel >= 0
        BTNdeletecode.Enabled = (sel >= 0)
        BTNmoveup.Enabled = (sel > 0)
        BTNMoveDown.Enabled = (sel >= 0 AndAlso sel < mCount - 1)
    End Sub

    Private Sub DataGridView1_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) _
            Handles DataGridView1.CurrentCellDirtyStateChanged
        ' Committing at once makes a dropdown choice raise CellValueChanged immediately, so the
        ' arrays and picture update without the user leaving the cell.
        If DataGridView1.IsCurrentCellDirty Then DataGridView1.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) _
            Handles DataGridView1.CellValueChanged
        If mLoadingItem Then Exit Sub
        Dim r As Integer = e.RowIndex
        ' Grid row r is slot r + 1. Rows past mCount and header cells are ignored.
        If r < 0 OrElse r >= mCount Then Exit Sub
        If e.ColumnIndex < 0 Then Exit Sub
        Dim cell As DataGridViewCell = DataGridView1.Rows(r).Cells(e.ColumnIndex)
        Select Case DataGridView1.Columns(e.ColumnIndex).Name
            Case "colCode"
                codedcode(r + 1) = SafeStr(cell.Value)
            Case "colSym"
                codedsymbology(r + 1) = SymbologyCodeFromName(SafeStr(cell.Value))
            Case "colToolbox"
                ' A blank or non-numeric entry becomes toolbox row 1. The picture cell is
                ' refreshed to the clamped row.
                Dim v As Integer = ClampToolbox(ParseInt(cell.Value, 1))
                codedtoolboxrow(r + 1) = v
                Try
                    DataGridView1.Rows(r).Cells("colPic").Value = ToolboxImage(v)
                Catch
                End Try
            Case "colMsRow"
                codedmilestonesrow(r + 1) = ClampMilestonesRow(ParseInt(cell.Value, 1))
            Case Else
        End Select
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) _
            Handles DataGridView1.SelectionChanged
        If mLoadingItem Then Exit Sub
        UpdateButtons()
    End Sub

    ' ---- Command buttons ----

    Private Sub BTNaddcode_Click(sender As Object, e As EventArgs) Handles BTNaddcode.Click
        ' A new slot gets ClearSlot defaults before the grid is rebuilt, and the new last row is
        ' selected.
        If mCount >= MaxCodes Then
            DoStandardMessageBox("The maximum of " & CStr(MaxCodes) & " codes has been reached.")
            Exit Sub
        End If
        mCount += 1
        ClearSlot(mCount)
        LoadGridFromArrays()
        SelectRow(mCount - 1)
    End Sub

    Private Sub BTNinsertcode_Click(sender As Object, e As EventArgs) Handles BTNinsertcode.Click
        Dim sel As Integer = SelRow
        If sel < 0 Then Exit Sub
        If mCount >= MaxCodes Then
            DoStandardMessageBox("The maximum of " & CStr(MaxCodes) & " codes has been reached.")
            Exit Sub
        End If
        ' Slots move from the end downward so that none is overwritten before it is copied. For
        ' example, with mCount = 3 and sel = 1, t = 2: slot 3 moves to 4, then 2 to 3, and slot 2
        ' is cleared for the new blank row at grid index 1.
        Dim t As Integer = sel + 1   ' 1-based target slot
        For i As Integer = mCount To t Step -1
            MoveSlot(i, i + 1)
        Next
        mCount += 1
        ClearSlot(t)
        LoadGridFromArrays()
        SelectRow(sel)
    End Sub

    Private Sub BTNdeletecode_Click(sender As Object, e As EventArgs) Handles BTNdeletecode.Click
        Dim sel As Integer = SelRow
        If sel < 0 Then Exit Sub
        Dim t As Integer = sel + 1
        ' Later slots shift up one place and the old last slot is cleared. For example, with
        ' mCount = 3 and sel = 0, slots 2 and 3 move to 1 and 2, slot 3 is cleared, and row 0
        ' stays selected.
        For i As Integer = t To mCount - 1
            MoveSlot(i + 1, i)
        Next
        ClearSlot(mCount)
        mCount -= 1
        LoadGridFromArrays()
        ' Selection stays at the same index, or moves to the new last row if the last row was
        ' deleted. An emptied table selects nothing.
        If mCount > 0 Then SelectRow(Math.Min(sel, mCount - 1))
    End Sub

    Private Sub BTNmoveup_Click(sender As Object, e As EventArgs) Handles BTNmoveup.Click
        Dim sel As Integer = SelRow
        ' Grid row sel is slot sel + 1, so it swaps with slot sel, the row above. Row 0 cannot
        ' move up.
        If sel <= 0 OrElse sel >= mCount Then Exit Sub
        SwapSlots(sel + 1, sel)
        LoadGridFromArrays()
        SelectRow(sel - 1)
        UpdateButtons()
    End Sub

    Private Sub BTNMoveDown_Click(sender As Object, e As EventArgs) Handles BTNMoveDown.Click
        Dim sel As Integer = SelRow
        ' Swaps slot sel + 1 with slot sel + 2, the row below. The last row cannot move down.
        If sel < 0 OrElse sel >= mCount - 1 Then Exit Sub
        SwapSlots(sel + 1, sel + 2)
        LoadGridFromArrays()
        SelectRow(sel + 1)
        UpdateButtons()
    End Sub

    ''' <summary>
    ''' Copies all six arrays from src to dst and leaves src unchanged. Callers clear or overwrite
    ''' it afterwards.
    ''' </summary>
    Private Sub MoveSlot(ByVal src As Integer, ByVal dst As Integer)
        codedcode(dst) = codedcode(src)
        codedtitle(dst) = codedtitle(src)
        codedcolor(dst) = codedcolor(src)
        codedsymbology(dst) = codedsymbology(src)
        codedtoolboxrow(dst) = codedtoolboxrow(src)
        codedmilestonesrow(dst) = codedmilestonesrow(src)
    End Sub

    Private Sub SwapSlots(ByVal a As Integer, ByVal b As Integer)
        Dim tc As String = codedcode(a) : codedcode(a) = codedcode(b) : codedcode(b) = tc
        Dim tt As String = codedtitle(a) : codedtitle(a) = codedtitle(b) : codedtitle(b) = tt
        Dim co As Integer = codedcolor(a) : codedcolor(a) = codedcolor(b) : codedcolor(b) = co
        Dim sy As Integer = codedsymbology(a) : codedsymbology(a) = codedsymbology(b) : codedsymbology(b) = sy
        Dim tb As Integer = codedtoolboxrow(a) : codedtoolboxrow(a) = codedtoolboxrow(b) : codedtoolboxrow(b) = tb
        Dim mr As Integer = codedmilestonesrow(a) : codedmilestonesrow(a) = codedmilestonesrow(b) : codedmilestonesrow(b) = mr
    End Sub

    ' ---- "get codes from sheet" : load the actual codes used in the spreadsheet ----

    Private Sub BTNGetFromFile_Click(sender As Object, e As EventArgs) Handles BTNGetFromFile.Click
        ' iGroupCode 0 means no code column is chosen, so there is nothing to read.
        If iGroupCode = 0 Then
            MsgBox("Choose a code field first.", vbOKOnly, "Message from Milestones")
            Exit Sub
        End If

        ' Yes empties the table before reading. No keeps the current codes, and LoadCodesFromFile
        ' appends only values not already present.
        If mCount > 0 Then
            Dim fname As String = Trim(CB_CodeField.Text & "")
            If MsgBox("Clear the current codes and reload them from the " & fname _
                & " column?" & vbCrLf & vbCrLf _
                & "No keeps the current codes and adds only the new values.", _
                vbYesNo, "Message from Milestones") = vbYes Then
                ClearAllCodes()
            End If
        End If

        If LoadCodesFromFile() = 0 Then
            MsgBox("No new codes were found in the file.", vbOKOnly, "Message from Milestones")
        End If
    End Sub

    ' Reads the spreadsheet's code column and appends any code not already in the
    ' table.  Returns the number of new codes added.
    Private Function LoadCodesFromFile() As Integer
        Try
            ' Refreshes CurrentRange before the rows are read. A failure keeps the previous range.
            CurrentRange = RetrieveRange()
        Catch
        End Try

        ' Codes already in the table, case-insensitively.
        Dim have As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ' Existing codes are keyed trimmed and without case, so "abc" in the sheet matches "ABC"
        ' in the table. Values repeated in the sheet are added only once, because each new value
        ' joins this set.
        For i As Integer = 1 To mCount
            have.Add(Trim(SafeStr(codedcode(i))))
        Next

        Dim added As Integer = 0
        ' Rows whose value cannot be read count as empty and are skipped. Reading stops once all
        ' 100 slots are used.
        For r As Integer = 1 To Lastrow
            Dim v As String = ""
            Try
                v = XLSCodeValueForRow(r)
            Catch
            End Try
            If Len(v) < 1 Then Continue For            ' not a code row
            If have.Contains(v) Then Continue For      ' already there
            If mCount >= MaxCodes Then Exit For        ' table full
            have.Add(v)
            mCount += 1
            ClearSlot(mCount)
            codedcode(mCount) = v
            ' New codes get milestones row equal to their slot, and toolbox rows cycle 1..32. For
            ' example, slot 33 gets toolbox row ((33 - 1) Mod 32) + 1 = 1.
            codedmilestonesrow(mCount) = ClampMilestonesRow(mCount)
            codedtoolboxrow(mCount) = ((mCount - 1) Mod ToolboxMax) + 1
            added += 1
        Next
        LoadGridFromArrays()
        Return added
    End Function

    ' Clears every code slot and empties the table.
    Private Sub ClearAllCodes()
        ' All 100 slots are reset, not just 1..mCount, so no leftover values remain past the
        ' count.
        For i As Integer = 1 To MaxCodes
            ClearSlot(i)
        Next
        mCount = 0
        LoadGridFromArrays()
    End Sub

    ' ---- Code field dropdown ----

    Private mLoadingCodeField As Boolean

    Private Sub PopulateCodeField()
        mLoadingCodeField = True
        Try
            Try
                ' Refreshes the spreadsheet range before its header names are listed. A failure
                ' keeps the previous range.
                CurrentRange = RetrieveRange()
            Catch ex As Exception
            End Try
            CB_CodeField.Items.Clear()
            For Each s As String In SheetHeaderNames()
                CB_CodeField.Items.Add(s)
            Next
            XLSAddOutlineParentFields(CB_CodeField)
            ' Restores the saved column choice, with "-1" when none is stored, and sets iGroupCode
            ' from it. The loading flag prevents this selection from prompting to reload codes.
            XLSSelectCodeField(CB_CodeField, Getregistrysettinginteger("swimgroupcode", "-1"))
            iGroupCode = XLSCodeFieldIndexFromCombo(CB_CodeField)
        Catch ex As Exception
            Logerrormessage("E1", "PopulateCodeField")
        Finally
            mLoadingCodeField = False
        End Try
    End Sub

    ' Choosing a column: if codes are already defined, ask whether to replace them
    ' with the codes in this column; otherwise offer to load the codes from the column.
    Private Sub CB_CodeField_SelectedIndexChanged(sender As Object, e As EventArgs) _
            Handles CB_CodeField.SelectedIndexChanged
        If mLoadingCodeField Then Exit Sub
        If CB_CodeField.SelectedIndex < 0 Then Exit Sub
        ' The column choice is saved and iGroupCode updated before any prompt, so they stay
        ' changed even if the user declines to load.
        Saveregistrysetting("swimgroupcode", CStr(XLSCodeFieldSaveIndex(CB_CodeField)))
        iGroupCode = XLSCodeFieldIndexFromCombo(CB_CodeField)
        Dim fname As String = Trim(CB_CodeField.Text & "")

        If mCount > 0 Then
            If MsgBox("Clear the current codes and load the codes from the " & fname & " column?", _
                vbYesNo, "Message from Milestones") = vbNo Then
                Exit Sub
            End If
            ClearAllCodes()
        Else
            If MsgBox("Load the codes from the " & fname & " column?", _
                vbYesNo, "Message from Milestones") = vbNo Then
                Exit Sub
            End If
        End If

        ' The table is already empty or cleared here, so every distinct non-empty value in the
        ' column is added, up to 100.
        If LoadCodesFromFile() = 0 Then
            MsgBox("No codes were found in the " & fname & " column.", vbOKOnly, "Message from Milestones")
        End If
    End Sub

    ' ---- Clear every code in the list ----

    Private Sub BTNClearCodes_Click(sender As Object, e As EventArgs) Handles BTNClearCodes.Click
        ' With no codes there is nothing to discard, so no prompt is shown.
        If mCount < 1 Then Exit Sub
        If MsgBox("Discard the current codes?", vbYesNo, "Message from Milestones") = vbNo Then Exit Sub
        ClearAllCodes()
    End Sub

    ' ---- Manage sets dialog ----

    Private Sub BTNManageSets_Click(sender As Object, e As EventArgs) Handles BTNManageSets.Click
        ' Pending grid edits are committed into the arrays first, so the dialog sees the current
        ' table.
        GetValuesFromForm()
        Using dlg As New FormXLSManagedCodeSets
            dlg.ShowDialog(Me)
        End Using
        ' The dialog may have changed the current codes or the saved sets.
        NormalizeAndPack()
        LoadGridFromArrays()
        PopulateCodeSetsCombo()
    End Sub

    Public Sub GetValuesFromForm()
        ' A hidden form has no grid edits to collect.
        If Not Me.Visible Then Exit Sub
        Try
            ' Ending the edit raises CellValueChanged for the open cell, which writes its value
            ' into the arrays.
            DataGridView1.EndEdit()
        Catch
        End Try
        ' Slots 1..mCount keep their order; blank codes among them remain until the next
        ' NormalizeAndPack drops them.
        For i As Integer = mCount + 1 To MaxCodes
            ClearSlot(i)
        Next
        For i As Integer = 1 To mCount
            codedcode(i) = Trim(SafeStr(codedcode(i)))
        Next
    End Sub

    Private Sub HandleOK()
        GetValuesFromForm()
        ' Mode 2 of CurrentCodesGetSet runs only on OK; load uses mode 1.
        CurrentCodesGetSet(2)
        ShowNextXLSForm(FormXLSWizardSwimLanex, Me)
    End Sub

    Private Sub HandleCancel()
        ' Cancel goes to the swim lane form without calling CurrentCodesGetSet(2).
        ShowNextXLSForm(FormXLSWizardSwimLanex, Me)
    End Sub

    Private Sub HANDLECLEAR()
        ' Unlike BTNClearCodes, this prompts even when the table is already empty.
        If MsgBox("Are you sure you want to clear all codes?", vbYesNo, "Message from Milestones") = vbNo Then Exit Sub
        For i As Integer = 1 To MaxCodes
            ClearSlot(i)
        Next
        mCount = 0
        LoadGridFromArrays()
    End Sub

    Private Sub WIZOKBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZOKBUTTON.Click
        HandleOK()
    End Sub

    Private Sub HandleTitleBarClose(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing with the title bar is cancelled and routed through HandleCancel, so the form
        ' stays alive for reuse. Closes for other reasons go through.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            HandleCancel()
        End If
    End Sub

    Private Sub WIZCANCELBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZCANCELBUTTON.Click
        HandleCancel()
    End Sub

    Private Sub WIZCLEARBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZCLEARBUTTON.Click
        HANDLECLEAR()
    End Sub

    Private Sub WIZHELPBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZHELPBUTTON.Click
        ' The help text is chosen by index 2 of CodeSetupHelpText.
        ShowQuickHelp(Me, "Setting up swim lanes", CodeSetupHelpText(2), Nothing)
    End Sub

    Private Sub FormXLSCodeDefinitions2_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MakeCard(Me)
    End Sub

End Class

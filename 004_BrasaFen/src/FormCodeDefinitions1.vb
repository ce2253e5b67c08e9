Option Explicit On
Imports BrasaFen

Public Class FormCodeDefinitions1

    ' The bar symbologies a swim lane code can get. Short names the grid shows,
    ' with the classic names such as "Milestone: Finish(F)" still read.
    ' "Bar: Start + Finish" is the default and the one used when a code
    ' arrives with a symbology that is not recognized.
    Private Const MaxCodes As Integer = 200
    Private Const DefaultSymbology As String = "Bar: Start + Finish"
    ''' <summary>
    ''' The order here is the dropdown order, and LegalSymbology only ever returns one of these
    ''' strings.
    ''' </summary>
    Private ReadOnly SymbologyChoices() As String = {"Milestone: Finish",
        "Milestone: Start", DefaultSymbology}

    ' ── The grid ─────────────────────────────────────────────────────────────
    Private mCount As Integer        ' how many codes are live
    Private mLoadingItem As Boolean  ' a guard while the grid is being filled from the code arrays
    Private mGridReady As Boolean    ' true once the columns have been created

    ' ── The saved code sets ──────────────────────────────────────────────────
    Private mLoadingCodeSets As Boolean   ' a guard while the code-set combobox is being filled
    Private mLastCodeSetIndex As Integer = -1   ' the code-set choice actually applied

    ' ── The code field choices ───────────────────────────────────────────────
    ' mLoadingCodeField guards the controls while the resulting values are
    ' being set in code rather than by the user.
    Private mLoadingCodeField As Boolean

#Region "Setting up the form"

    Private Sub FormCodedOptionsSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        HookCodeGridTips(DGVCodes)

        'have to set this flage here to avoid multi event problem since setting
        'checkbox (turn on in my case) will cause an underlying change (is a hack)
        bCodedOptionsSelectInitialized = False

        ' Fill the color dialog's custom-color slots with the milestone colors.
        InitColorDialogCustomColors()

        'This is the first routine called to prepare the wizard for the user to edit the schedule
        'I hope by moving this here everything will be done in time for vs .net.
        'And yes without this window being moved somewhere else, you see the form moving
        MoveTheForm(Me)
        SetupGrid()

        'Copy the current codes to the screen copy
        MPCCodedFunctions.CurrentCodesGetSet(1, Nothing)

        ' The grid shows only slots 1 to mCount, so the arrays must be packed before it is loaded.
        NormalizeAndPack()
        LoadGridFromArrays()

        ' ── The saved code sets ──────────────────
        PopulateCodeSetsCombo()
        ' Runs after the arrays are packed, because it sets the code length from the longest of
        ' the mCount codes.
        PopulateCodeField()

        'have to set this flage here to avoid multi event problem since setting
        'checkbox (turn on in my case) will cause an underlying change (is a hack)
        bCodedOptionsSelectInitialized = True

    End Sub

    'Description:  Fill the combobox with the names of the saved code sets,
    'keeping the current selection if that set is still there.
    Private Sub PopulateCodeSetsCombo()
        ' Clearing and refilling the items raises SelectedIndexChanged; without this guard it
        ' would offer to load a set.
        mLoadingCodeSets = True
        Try

            ' Empty list box and Populate it with the List of Default names
            Dim s As String = Trim(If(CStr(CBCodeSets.SelectedItem), ""))
            CBCodeSets.Items.Clear()

            ' Moved reading of file to routine that can be called from anyplace
            MPCCodedFunctions.GetListOfCodedSavedSets()

            Dim Count As Integer = MPCCodedFunctions.CountOfCodedSavedSets()
            Dim n As Integer

            For n = 1 To Count
                Dim Name As String = MPCCodedFunctions.CodedSavedSetName(n)
                If Len(Name) > 0 Then
                    CBCodeSets.Items.Add(Name)
                End If
            Next

            ' Restore the selection if the set is still there.
            If Len(s) > 0 Then
                Dim nIndex As Integer = CBCodeSets.FindStringExact(s)
                If nIndex >= 0 Then
                    CBCodeSets.SelectedIndex = nIndex
                End If
            End If
            ' If the old name is gone, SelectedIndex is -1 after the Clear, and that becomes the
            ' index to fall back to.
            mLastCodeSetIndex = CBCodeSets.SelectedIndex


        Catch ex As Exception
            Dim temp As String = "E1"
            Logerrormessage(temp, "FormCodeDefinitions1.PopulateCodeSetsCombo")
        Finally
            mLoadingCodeSets = False
        End Try


    End Sub

    ' Description:  Ask the user before replacing the current codes with the
    ' codes of the set chosen in the combobox.
    Private Sub CBCodeSets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBCodeSets.SelectedIndexChanged
        If mLoadingCodeSets Then Exit Sub

        Dim sName As String = Trim(If(CStr(CBCodeSets.SelectedItem), ""))

        ' The empty first entry - nothing to load
        If Len(sName) = 0 Then
            mLastCodeSetIndex = CBCodeSets.SelectedIndex
            Exit Sub
        End If

        Dim response As MsgBoxResult

        response = MsgBox("Are you sure you want to discard the current codes and retrieve " & sName & " ?", MsgBoxStyle.YesNo)

        If response = MsgBoxResult.No Then    ' User chose No.

            ' Restoring the old index raises SelectedIndexChanged again; the guard stops a second
            ' prompt. When mLastCodeSetIndex is -1 the combobox is left with nothing selected.
            mLoadingCodeSets = True
            CBCodeSets.SelectedIndex = mLastCodeSetIndex
            mLoadingCodeSets = False
            Exit Sub

        End If  ' User chose Yes.

        ' Recorded before loading so a later No restores this set's entry.
        mLastCodeSetIndex = CBCodeSets.SelectedIndex
        ' Clear out the current codes, titles and colors, including the screen
        ' display variables's data, by copying the code set data to the screen copy
        MPCCodedFunctions.FilterGetSetGet(1, sName)
        NormalizeAndPack()
        LoadGridFromArrays()
        ' The code length is reset to fit the set just loaded, and the new length is written to
        ' the registry.
        SetLengthToLongestCode()

    End Sub

#End Region

#Region "The code grid"

    ' ── The grid ─────────────────────────────────────────────────────────────
    '
    ' The grid is a plain unbound grid: its rows are filled from the code arrays
    ' as text only when it is (re)loaded, and editing a cell writes straight
    ' back into the array. There is no separate record object and no commit/undo
    ' layer - that invites the value and the textbox on the same row drifting
    ' out of sync.


    ''' <summary>
    ''' Create the grid columns once: color, code and title as text
    ''' columns, and the symbology as a drop-down.
    ''' </summary>
    Private Sub SetupGrid()
        ' mGridReady is set only after the columns are built, so a failed setup is tried again on
        ' the next call.
        If mGridReady Then Exit Sub
        Try
            With DGVCodes
                .AutoGenerateColumns = False
                .Columns.Clear()
                ' With no placeholder new row, the grid's row count always equals mCount, which
                ' the handlers' r >= mCount checks rely on.
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .RowHeadersVisible = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                ' The color swatch - a flat text column whose backing is the
                ' cell's color. No cell editing, no drop-decoration.
                Dim colColor As New DataGridViewTextBoxColumn
                colColor.Name = "colColor"
                colColor.HeaderText = "Color"
                ' The color is kept in the cell's style rather than its value, so the cell is
                ' never edited.
                colColor.ReadOnly = True
                colColor.Width = 60
                colColor.HeaderCell.ToolTipText = _
                    "Click a color cell to choose a color. Right-click it to pick a color from anywhere on the screen."

                Dim colCode As New DataGridViewTextBoxColumn
                colCode.Name = "colCode"
                colCode.HeaderText = "Code"
                colCode.Width = 130

                Dim colTitle As New DataGridViewTextBoxColumn
                colTitle.Name = "colTitle"
                colTitle.HeaderText = "Title"
                colTitle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

                Dim colSym As New DataGridViewComboBoxColumn
                colSym.Name = "colSym"
                colSym.HeaderText = "Symbology"
                colSym.Width = 170
                ' Flat look - the standard combobox cell would draw a raised
                ' focus/arrow affordance in the row that always had focus.
                colSym.FlatStyle = FlatStyle.Flat
                colSym.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                For Each s As String In SymbologyChoices
                    colSym.Items.Add(s)
                Next
                .Columns.AddRange(New DataGridViewColumn() {colColor, colCode, colTitle, colSym})
            End With
            mGridReady = True
        Catch ex As Exception
            Dim temp As String = "E1"
            Logerrormessage(temp, "SetupGrid")
        End Try
    End Sub

    ' Feed the color dialog's first 25 custom-color slots from the milestone
    ' colors.
    Private Sub InitColorDialogCustomColors()
        Try
            Dim i As Integer
            Dim custom(0 To 33) As Integer
            With objmilestonestemp
                For i = 1 To 25
                    custom(i - 1) = CInt(.getMilestonesColor(i))
                Next i
            End With
            ' The assignment is the last step, so any failure leaves the dialog's custom colors as
            ' they were.
            ColorDialog1.CustomColors = custom
        Catch ex As Exception
            ' not big enough to harass the user about
        End Try
    End Sub

    ' ── Normalizing, packing and clearing the code arrays ───────────────────
    '
    ' A loaded code set may be sparse, so squeeze the live codes together with
    ' no gaps and empty the slots left over at the end.

    Private Sub NormalizeAndPack()
        ' dest never passes src, so copying forward never overwrites a slot that has not been read
        ' yet. For example, codes in slots 1, 3 and 4 with slot 2 blank pack into slots 1 to 3,
        ' with mCount=3, and slots 4 to 200 are cleared. A code that is blank after trimming drops
        ' its title, color and symbology with it.
        Dim dest As Integer = 0
        For src As Integer = 1 To MaxCodes
            Dim cd As String = Trim(SafeStr(MPCCodedFunctions.codedcode(src)))
            If Len(cd) > 0 Then
                dest += 1
                MPCCodedFunctions.codedcode(dest) = cd
                MPCCodedFunctions.codedtitle(dest) = Trim(SafeStr(MPCCodedFunctions.codedtitle(src)))
                MPCCodedFunctions.codedcolor(dest) = MPCCodedFunctions.codedcolor(src)
                MPCCodedFunctions.codedsymbology(dest) = LegalSymbology(MPCCodedFunctions.codedsymbology(src))
            End If
        Next
        mCount = dest
        For i As Integer = mCount + 1 To MaxCodes
            ClearSlot(i)
        Next
    End Sub

    ''' <summary>
    ''' The symbology kept on a code, shortened to the grid's choices so it
    ''' always matches a dropdown entry. Anything not recognized becomes the
    ''' default "Bar: Start + Finish".
    ''' </summary>
    Private Function LegalSymbology(ByVal s As String) As String
        s = SafeStr(s)
        ' The classic names shortened
        If s = "Milestone: Finish(F)" Then s = "Milestone: Finish"
        If s = "Milestone: Start(S)" Then s = "Milestone: Start"
        If s = "Bar: Start(S) + Finish(F)" Then s = DefaultSymbology
        For Each choice As String In SymbologyChoices
            If choice = s Then Return s
        Next
        Return DefaultSymbology
    End Function

    ''' <summary>
    ''' Empty one slot of the code arrays.
    ''' </summary>
    Private Sub ClearSlot(ByVal n As Integer)
        MPCCodedFunctions.codedcode(n) = ""
        MPCCodedFunctions.codedtitle(n) = ""
        ' White, as an ARGB integer, is the color of an empty slot.
        MPCCodedFunctions.codedcolor(n) = Color.White.ToArgb
        MPCCodedFunctions.codedsymbology(n) = DefaultSymbology
    End Sub

    ' Array slots can be left as Nothing, so read them safely.
    Private Function SafeStr(ByVal o As Object) As String
        If o Is Nothing Then Return ""
        Return CStr(o)
    End Function

#End Region

#Region "The grid rows"

    ' ── Filling the grid ─────────────────────────────────────────────────────
    '
    ' The grid is rebuilt from the code arrays now and then - when the codes are
    ' loaded, when a saved set is loaded, and after an insert, delete, move or
    ' clear. Every cell is filled from the one array set there is, so it is
    ' always right.

    ''' <summary>
    ''' Fill the grid's rows from the code arrays.
    ''' </summary>
    Private Sub LoadGridFromArrays()
        SetupGrid()
        ' Rows.Clear and the cell fills raise SelectionChanged and CellValueChanged; the guard
        ' keeps them from writing back to the arrays or updating the buttons midway.
        mLoadingItem = True
        Try
            DGVCodes.Rows.Clear()
            For r As Integer = 1 To mCount
                Dim idx As Integer = DGVCodes.Rows.Add()
                With DGVCodes.Rows(idx)
                    .Cells("colCode").Value = SafeStr(MPCCodedFunctions.codedcode(r))
                    .Cells("colTitle").Value = SafeStr(MPCCodedFunctions.codedtitle(r))
                    ' The value goes through LegalSymbology so the combobox cell always holds one
                    ' of its listed items.
                    .Cells("colSym").Value = LegalSymbology(SafeStr(MPCCodedFunctions.codedsymbology(r)))
                    SetRowColor(idx, MPCCodedFunctions.codedcolor(r))
                End With
            Next
        Catch ex As Exception
            Dim temp As String = "E1"
            Logerrormessage(temp, "LoadGridFromArrays")
        Finally
            mLoadingItem = False
        End Try
        ' Runs after the guard is lifted because SelectionChanged was ignored during the fill.
        UpdateButtons()
    End Sub

    ''' <summary>
    ''' Tint a row's color cell as-is - the cell is drawn in exactly the color
    ''' kept in the code array.
    ''' </summary>
    Private Sub SetRowColor(ByVal rowIndex As Integer, ByVal argb As Integer)
        Try
            Dim c As Color = Color.FromArgb(argb)
            Dim cell As DataGridViewCell = DGVCodes.Rows(rowIndex).Cells("colColor")
            cell.Style.BackColor = c
            ' Full-row selection would otherwise paint over the swatch with the selection color.
            cell.Style.SelectionBackColor = c
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Index of the selected row, or -1. The grid tracks the current
    ''' cell, which tracks the row - either one names the selection.
    ''' </summary>
    Private ReadOnly Property SelRow() As Integer
        Get
            Try
                ' Falls back to the current row when nothing is selected, and returns -1 when
                ' there is neither.
                If DGVCodes.SelectedRows.Count > 0 Then
                    Return DGVCodes.SelectedRows.Item(0).Index
                End If
            Catch ex As Exception
            End Try
            If DGVCodes.CurrentRow Is Nothing Then Return -1
            Return DGVCodes.CurrentRow.Index
        End Get
    End Property

    ''' <summary>
    ''' Select (and make current) the given row, so the rest of the code can
    ''' simply work from the current cell.
    ''' </summary>
    Private Sub SelectRow(ByVal rowIndex As Integer)
        If rowIndex >= 0 AndAlso rowIndex < DGVCodes.Rows.Count Then
            Try
                ' With full-row selection, making a cell current selects its row, which raises
                ' SelectionChanged and updates the buttons.
                DGVCodes.CurrentCell = DGVCodes.Rows(rowIndex).Cells("colCode")
            Catch ex As Exception
            End Try
        End If
    End Sub

    ' ── The buttons ──────────────────────────────────────────────────────────

    Private Sub UpdateButtons()
        Dim sel As Integer = SelRow
        ' For example, with mCount=3, row 2 is the last row, so down is disabled on it and up is
        ' disabled on row 0.
        BTNaddcode.Enabled = (mCount < MaxCodes)
        BTNinsertcode.Enabled = (mCount < MaxCodes) AndAlso (sel >= 0)
        BTNdeletecode.Enabled = (sel >= 0)
        BTNmoveup.Enabled = (sel > 0)
        BTNMoveDown.Enabled = (sel >= 0) AndAlso (sel < mCount - 1)
    End Sub

    ' ── Editing a cell ───────────────────────────────────────────────────────

    ' Commit a cell's edit as soon as it is made, so its value lands in the
    ' code array at once. A click-to-edit combobox value only lands in the
    ' cell once the edit is committed.
    Private Sub DGVCodes_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DGVCodes.CurrentCellDirtyStateChanged
        ' Committing at once raises CellValueChanged straight away, so a dropdown choice reaches
        ' the array without the user leaving the cell.
        If DGVCodes.IsCurrentCellDirty Then
            DGVCodes.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub DGVCodes_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DGVCodes.CellValueChanged
        If mLoadingItem Then Exit Sub
        Dim r As Integer = e.RowIndex
        If r < 0 OrElse r >= mCount OrElse e.ColumnIndex < 0 Then Exit Sub
        Dim cell As DataGridViewCell = DGVCodes.Rows(r).Cells(e.ColumnIndex)
        Select Case DGVCodes.Columns(e.ColumnIndex).Name
            Case "colCode"
                ' Row r is slot r+1. Codes and titles are kept untrimmed here and trimmed when the
                ' screen values are gathered.
                MPCCodedFunctions.codedcode(r + 1) = SafeStr(cell.Value)
            Case "colTitle"
                MPCCodedFunctions.codedtitle(r + 1) = SafeStr(cell.Value)
            Case "colSym"
                MPCCodedFunctions.codedsymbology(r + 1) = LegalSymbology(SafeStr(cell.Value))
        End Select
    End Sub

    ' ── The color picker ─────────────────────────────────────────────────────

    ' One click on the color swatch opens the color palette.
    Private Sub DGVCodes_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVCodes.CellClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If DGVCodes.Columns(e.ColumnIndex).Name <> "colColor" Then Exit Sub
        Dim r As Integer = e.RowIndex
        If r >= mCount Then Exit Sub
        ChooseColorForRow(r)
    End Sub

    ' Pop the color palette at the swatch and keep the color picked.
    Private Sub ChooseColorForRow(ByVal r As Integer)
        Try
            Dim colIdx As Integer = DGVCodes.Columns("colColor").Index
            ' Screen coordinates of the swatch, so the palette opens next to it.
            Dim cellRect As Rectangle = DGVCodes.RectangleToScreen(DGVCodes.GetCellDisplayRectangle(colIdx, r, True))
            Dim current As Color = Color.FromArgb(MPCCodedFunctions.codedcolor(r + 1))

            Dim picked As Color? = MPCColorPalette.Pick(
                DGVCodes, cellRect, current, objmilestonestemp)

            ' No value means the palette was dismissed, and the stored color stays as it was.
            If Not picked.HasValue Then Exit Sub
            MPCCodedFunctions.codedcolor(r + 1) = picked.Value.ToArgb
            SetRowColor(r, MPCCodedFunctions.codedcolor(r + 1))
        Catch ex As Exception
        End Try
    End Sub

    ' A right click on a color cell makes it the current cell too, then
    ' opens the color picker.
    Private Sub DGVCodes_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGVCodes.CellMouseDown
        If e.Button <> MouseButtons.Right Then Exit Sub
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If DGVCodes.Columns(e.ColumnIndex).Name <> "colColor" Then Exit Sub
        Dim r As Integer = e.RowIndex
        If r >= mCount Then Exit Sub
        Try
            DGVCodes.CurrentCell = DGVCodes.Rows(r).Cells(e.ColumnIndex)
        Catch ex As Exception
        End Try
        ChooseColorForRow(r)
    End Sub

    ' ── The row buttons ──────────────────────────────────────────────────────

    Private Sub DGVCodes_SelectionChanged(sender As Object, e As EventArgs) Handles DGVCodes.SelectionChanged
        If mLoadingItem Then Exit Sub
        'Enable/disable the row-shifting buttons for where the current row sits.
        UpdateButtons()
    End Sub

    Private Sub BTNaddcode_Click(sender As Object, e As EventArgs) Handles BTNaddcode.Click
        If mCount >= MaxCodes Then
            MPCWizMain.DoStandardMessageBox("The maximum of " & CStr(MaxCodes) & " codes has been reached.")
            Exit Sub
        End If
        ' mCount is raised first so ClearSlot and AutoColor work on the new last slot.
        mCount += 1
        ClearSlot(mCount)
        ' AutoColor takes the slot number, so the color depends on the code's position when it is
        ' added.
        MPCCodedFunctions.codedcolor(mCount) = AutoColor(mCount)  'so a color is in place when the row is picked
        LoadGridFromArrays()
        SelectRow(mCount - 1)
    End Sub

    Private Sub BTNinsertcode_Click(sender As Object, e As EventArgs) Handles BTNinsertcode.Click
        Dim sel As Integer = SelRow
        If sel < 0 Then Exit Sub
        If mCount >= MaxCodes Then
            MPCWizMain.DoStandardMessageBox("The maximum of " & CStr(MaxCodes) & " codes has been reached.")
            Exit Sub
        End If
        Dim pos As Integer = sel + 1
        ' Rows are 0-based and the code arrays are 1-based, so the selected row sel is slot sel+1,
        ' and the new code goes into that slot. The shift runs from the top down so no slot is
        ' overwritten before it is copied. For example, with mCount=3 and sel=1, slot 3 moves to 4
        ' and slot 2 to 3, and the new code lands in slot 2, which is row 1. The guard above keeps
        ' the highest slot written at or below MaxCodes.
        For i As Integer = mCount To pos Step -1
            MPCCodedFunctions.codedcode(i + 1) = MPCCodedFunctions.codedcode(i)
            MPCCodedFunctions.codedtitle(i + 1) = MPCCodedFunctions.codedtitle(i)
            MPCCodedFunctions.codedcolor(i + 1) = MPCCodedFunctions.codedcolor(i)
            MPCCodedFunctions.codedsymbology(i + 1) = MPCCodedFunctions.codedsymbology(i)
        Next
        mCount += 1
        ClearSlot(pos)
        MPCCodedFunctions.codedcolor(pos) = AutoColor(pos)  'so a color is in place when the row is picked
        LoadGridFromArrays()
        SelectRow(sel)
    End Sub

    Private Sub BTNdeletecode_Click(sender As Object, e As EventArgs) Handles BTNdeletecode.Click
        Dim sel As Integer = SelRow
        If sel < 0 Then Exit Sub
        ' Closes the gap by pulling each later slot down one. For example, with mCount=4 and
        ' sel=1, slot 2 takes slot 3, slot 3 takes slot 4, then slot 4 is cleared and mCount
        ' becomes 3. When the last row is deleted the loop does not run.
        For i As Integer = sel + 1 To mCount - 1
            MPCCodedFunctions.codedcode(i) = MPCCodedFunctions.codedcode(i + 1)
            MPCCodedFunctions.codedtitle(i) = MPCCodedFunctions.codedtitle(i + 1)
            MPCCodedFunctions.codedcolor(i) = MPCCodedFunctions.codedcolor(i + 1)
            MPCCodedFunctions.codedsymbology(i) = MPCCodedFunctions.codedsymbology(i + 1)
        Next
        ClearSlot(mCount)
        mCount -= 1
        LoadGridFromArrays()
        ' Keeps the selection on the same row, or on the new last row when the deleted row was
        ' last.
        If mCount > 0 Then SelectRow(Math.Min(sel, mCount - 1))
    End Sub

    ' ── Moving a code up or down ─────────────────────────────────────────────
    '
    ' Moving a code swaps its position in the code arrays, changing the order
    ' the swimlanes appear in. Only the four arrays change.

    Private Sub BTNmoveup_Click(sender As Object, e As EventArgs) Handles BTNmoveup.Click
        Dim sel As Integer = SelRow
        ' Swaps slot sel+1, which is the selected row, with slot sel, which is the row above.
        If sel <= 0 OrElse sel >= mCount Then Exit Sub
        SwapCodes(sel + 1, sel)
        LoadGridFromArrays()
        SelectRow(sel - 1)
        ' Run again after SelectRow so the buttons match the row's new position.
        UpdateButtons()
    End Sub

    Private Sub BTNMoveDown_Click(sender As Object, e As EventArgs) Handles BTNMoveDown.Click
        Dim sel As Integer = SelRow
        If sel < 0 OrElse sel >= mCount - 1 Then Exit Sub
        ' Swaps slot sel+1 with slot sel+2, which is the row below.
        SwapCodes(sel + 1, sel + 2)
        LoadGridFromArrays()
        SelectRow(sel + 1)
        UpdateButtons()
    End Sub

    ' Exchange two codes completely - the arrays travel together.
    Private Sub SwapCodes(ByVal a As Integer, ByVal b As Integer)
        Dim t1 As Object = MPCCodedFunctions.codedcode(a)
        MPCCodedFunctions.codedcode(a) = MPCCodedFunctions.codedcode(b)
        MPCCodedFunctions.codedcode(b) = t1

        Dim t2 As Object = MPCCodedFunctions.codedtitle(a)
        MPCCodedFunctions.codedtitle(a) = MPCCodedFunctions.codedtitle(b)
        MPCCodedFunctions.codedtitle(b) = t2

        ' The color is held as an Integer, while the other three arrays are read as Object.
        Dim t3 As Integer = MPCCodedFunctions.codedcolor(a)
        MPCCodedFunctions.codedcolor(a) = MPCCodedFunctions.codedcolor(b)
        MPCCodedFunctions.codedcolor(b) = t3

        Dim t4 As Object = MPCCodedFunctions.codedsymbology(a)
        MPCCodedFunctions.codedsymbology(a) = MPCCodedFunctions.codedsymbology(b)
        MPCCodedFunctions.codedsymbology(b) = t4
    End Sub

#End Region

#Region "Loading the codes from the schedule's code field"

    ' ── Loading codes from the code field ───────────────────────────────────
    '
    ' The codes are read from the schedule's swim lane code field and added in
    ' the order they come, skipping any already in the list. The code length
    ' limits how many leading characters of the field are compared against the
    ' codes, and is set to the longest code (3 to 20).

    Private Sub BTNGetFromFile_Click(sender As Object, e As EventArgs) Handles BTNGetFromFile.Click
        If Len(CurrentCodeField()) < 1 Then
            MsgBox("Choose a code field first.", MsgBoxStyle.OkOnly, "Project to Milestones Wizard")
            Exit Sub
        End If
        ' The prompt only appears when codes exist. Yes clears them first; No keeps them and adds
        ' only the new values.
        If mCount > 0 AndAlso MsgBox("Clear the current codes and reload them from " & CurrentCodeField() & "?" & vbCrLf & vbCrLf & "No keeps the current codes and adds only the new values.", MsgBoxStyle.YesNo, "Project to Milestones Wizard") = MsgBoxResult.Yes Then
            ClearAllCodes()
        End If
        ' Zero also comes back when reading the field failed, because LoadCodesFromFile logs the
        ' error and returns the count so far.
        If LoadCodesFromFile() = 0 Then
            MsgBox(If(BrasaFen.MPCMain.bIsFileXML, "No new codes were found in the file.", "No new codes were found in the project."), MsgBoxStyle.OkOnly, "Project to Milestones Wizard")
        End If
    End Sub

    ' The code field in use, or the one saved in the registry.
    Private Function CurrentCodeField() As String
        ' The code field held in MPCCodedFunctions wins; the registry copy is used only when that
        ' is blank.
        Dim sField As String = Trim(If(MPCCodedFunctions.CodeFieldforDynamicRollup, ""))
        If Len(sField) < 1 Then
            sField = Trim(If(Getregistrysetting("CodeFieldforDynamicRollup", ""), ""))
        End If
        Return sField
    End Function

    ' Add the codes found in the code field that are not in the list yet.
    ' Returns how many were added.
    Private Function LoadCodesFromFile() As Integer
        Dim sField As String = CurrentCodeField()
        Dim nAdded As Integer = 0
        ' CodeKey is applied to both the list and the file values, and the compare ignores case,
        ' so codes that differ only in case count as duplicates and are added once.
        Dim existing As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 1 To mCount
            existing.Add(MPCCodedFunctions.CodeKey(SafeStr(MPCCodedFunctions.codedcode(i))))
        Next
        Try
            Dim entries As List(Of KeyValuePair(Of String, String)) = MPCCodedFunctions.CodeTableEntriesFromFile(objproject, sField, objmilestonestemp)
            For Each entry As KeyValuePair(Of String, String) In entries
                Dim cd As String = Trim(If(entry.Key, ""))
                If Len(cd) >= 1 AndAlso Not existing.Contains(MPCCodedFunctions.CodeKey(cd)) Then
                    ' At MaxCodes the remaining entries are dropped without a message; the return
                    ' value counts only the codes actually added.
                    If mCount >= MaxCodes Then Exit For
                    existing.Add(MPCCodedFunctions.CodeKey(cd))
                    mCount += 1
                    ClearSlot(mCount)
                    MPCCodedFunctions.codedcode(mCount) = cd
                    ' A blank title keeps the empty title set by ClearSlot.
                    If Len(entry.Value) > 0 Then
                        MPCCodedFunctions.codedtitle(mCount) = entry.Value
                    End If
                    MPCCodedFunctions.codedcolor(mCount) = AutoColor(mCount)
                    nAdded += 1
                End If
            Next
        Catch ex As Exception
            Dim temp As String = "E1"
            Logerrormessage(temp, "LoadCodesFromFile")
        End Try
        If nAdded > 0 Then SetLengthToLongestCode()
        ' The grid is reloaded even after a failure so it shows whatever was added before it.
        LoadGridFromArrays()
        Return nAdded
    End Function

    ' Set the code length to the longest code, kept within 3 to 20.
    Private Sub SetLengthToLongestCode()
        ' For example, a longest code of 2 characters gives 3, and one of 25 gives 20. With no
        ' codes the length is left as it was. The 3 to 20 range matches the limits of
        ' NUD_CodeLength.
        Dim nLongest As Integer = 0
        For i As Integer = 1 To mCount
            Dim n As Integer = Len(Trim(SafeStr(MPCCodedFunctions.codedcode(i))))
            If n > nLongest Then nLongest = n
        Next
        If nLongest >= 1 Then
            If nLongest < 3 Then nLongest = 3
            If nLongest > 20 Then nLongest = 20
            MPCCodedFunctions.CompareCodeLength = nLongest
            Saveregistrysetting("comparecodelength", CStr(nLongest))
            Try
                ' Setting Value raises ValueChanged, which stores the same length again unless
                ' mLoadingCodeField is set.
                NUD_CodeLength.Value = nLongest
            Catch ex As Exception
            End Try
        End If
    End Sub

    ' ── Clearing, getting from the saved sets and reloading ─────────────────

    Private Sub ClearAllCodes()
        For i As Integer = 1 To MaxCodes
            ClearSlot(i)
        Next
        mCount = 0
        LoadGridFromArrays()
    End Sub

    ''' <summary>
    ''' Repeats the Load sequence for when the hidden form is shown again.
    ''' </summary>
    Public Sub ReloadCodes()
        SetupGrid()
        MPCCodedFunctions.CurrentCodesGetSet(1, Nothing)
        NormalizeAndPack()
        LoadGridFromArrays()
        PopulateCodeSetsCombo()
        PopulateCodeField()
    End Sub

    ' Fill the code field choices and show the code field and code length in use.
    Public Sub PopulateCodeField()
        mLoadingCodeField = True
        Try
            CB_CodeField.Items.Clear()
            For Each sDisplay As String In CodedFieldDisplayNames()
                CB_CodeField.Items.Add(sDisplay)
            Next
            FitDropDownToEntries(CB_CodeField)
            Dim sField As String = CurrentCodeField()
            Dim nIndex As Integer = -1
            If Len(sField) > 0 Then
                nIndex = CB_CodeField.FindStringExact(CodedFieldDisplayOf(sField))
            End If
            ' -1 leaves no field selected when none is set or it is not in the list. The guard
            ' stops the change handler from prompting.
            CB_CodeField.SelectedIndex = nIndex
            ' The length comes from the module value, then the registry, then 4. When any codes
            ' exist it is then replaced by the longest code, so a saved length only survives on an
            ' empty list.
            Dim nLength As Integer = MPCCodedFunctions.CompareCodeLength
            If nLength < 3 OrElse nLength > 20 Then
                nLength = Getregistrysettinginteger("comparecodelength", "4")
            End If
            If nLength < 3 OrElse nLength > 20 Then
                nLength = 4
            End If
            MPCCodedFunctions.CompareCodeLength = nLength
            NUD_CodeLength.Value = nLength
            If mCount > 0 Then
                SetLengthToLongestCode()
            End If
        Catch ex As Exception
            Dim temp As String = "E1"
            Logerrormessage(temp, "PopulateCodeField")
        Finally
            mLoadingCodeField = False
        End Try
    End Sub

    Private Sub CB_CodeField_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_CodeField.SelectedIndexChanged
        If mLoadingCodeField Then Exit Sub
        If CB_CodeField.SelectedIndex < 0 Then Exit Sub
        ' The combobox shows display names, so the choice is mapped back to the field name.
        Dim sField As String = CodedFieldFromDisplay(If(CB_CodeField.Text, ""))
        If Len(sField) < 1 Then Exit Sub
        ' The field is stored before the prompt, so answering No still keeps the new field while
        ' leaving the codes alone.
        MPCCodedFunctions.CodeFieldforDynamicRollup = sField
        Saveregistrysetting("CodeFieldforDynamicRollup", sField)
        If mCount > 0 Then
            If MsgBox("Clear the current codes and load the codes from " & sField & "?", MsgBoxStyle.YesNo, "Project to Milestones Wizard") = MsgBoxResult.No Then Exit Sub
            ClearAllCodes()
        Else
            If MsgBox("Load the codes from " & sField & "?", MsgBoxStyle.YesNo, "Project to Milestones Wizard") = MsgBoxResult.No Then Exit Sub
        End If
        If LoadCodesFromFile() = 0 Then
            MsgBox("No codes were found in " & sField & ".", MsgBoxStyle.OkOnly, "Project to Milestones Wizard")
        End If
    End Sub

    ''' <summary>
    ''' Every step of the control stores the length right away.
    ''' </summary>
    Private Sub NUD_CodeLength_ValueChanged(sender As Object, e As EventArgs) Handles NUD_CodeLength.ValueChanged
        If mLoadingCodeField Then Exit Sub
        MPCCodedFunctions.CompareCodeLength = CInt(NUD_CodeLength.Value)
        Saveregistrysetting("comparecodelength", CStr(NUD_CodeLength.Value))
    End Sub

    Private Function AutoColor(ByVal n As Integer) As Integer
        Return SwimLaneAutoColor(n)
    End Function

    Private Sub BTNClearCodes_Click(sender As Object, e As EventArgs) Handles BTNClearCodes.Click
        ' Nothing to clear, so no prompt is shown.
        If mCount < 1 Then Exit Sub
        If MsgBox("Discard the current codes?", MsgBoxStyle.YesNo, "Project to Milestones Wizard") = MsgBoxResult.No Then Exit Sub
        ClearAllCodes()
    End Sub


    Private Sub BTNManageSets_Click(sender As Object, e As EventArgs) Handles BTNManageSets.Click
        ' Pending cell edits are pushed into the arrays before the set dialog reads them.
        ' Afterwards the arrays are packed and the grid reloaded, since the dialog may have loaded
        ' a set.
        GetCodeDefinitions1FromControls()
        Using dlg As New FormManagedCodeSets
            dlg.ShowDialog(Me)
        End Using

        NormalizeAndPack()
        LoadGridFromArrays()
        PopulateCodeSetsCombo()
        SetLengthToLongestCode()
    End Sub

    ' Get the current codeset values from the screen.
    Private Sub GetCodeDefinitions1FromControls()
        ' Does nothing while the form is hidden.
        If Not Me.Visible Then Exit Sub
        Try
            ' Ends any open cell edit so its value reaches the array first.
            DGVCodes.EndEdit()
        Catch ex As Exception
        End Try
        ' Slots above mCount are emptied so no stale code beyond the list is carried out.
        For i As Integer = mCount + 1 To MaxCodes
            ClearSlot(i)
        Next
        ' A code is carried with no blanks carried with it
        For i As Integer = 1 To mCount
            MPCCodedFunctions.codedcode(i) = Trim(SafeStr(MPCCodedFunctions.codedcode(i)))
            MPCCodedFunctions.codedtitle(i) = Trim(SafeStr(MPCCodedFunctions.codedtitle(i)))
            MPCCodedFunctions.codedsymbology(i) = LegalSymbology(SafeStr(MPCCodedFunctions.codedsymbology(i)))
        Next
    End Sub

    Private Sub WIZOKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZOKBUTTON.Click
        ' The screen values are gathered before the screen copy is copied back.
        GetCodeDefinitions1FromControls()
        'Copy screen data to variable data
        MPCCodedFunctions.CurrentCodesGetSet(2, Nothing)

        Me.Hide()
        FormWizardSwimLane.Show()


    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        ' Unlike ok, the screen copy is not copied back.
        Me.Hide()
        FormWizardSwimLane.Show()
    End Sub

    Private Sub WIZCLEARBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCLEARBUTTON.Click
        Dim response As MsgBoxResult
        response = MsgBox("Are you sure you want to clear all codes, colors and text?", MsgBoxStyle.YesNo, "Project to Milestones Wizard")

        ' Unlike the clear button in the code area, this prompts even when the list is already
        ' empty.
        If response = MsgBoxResult.No Then Exit Sub
        For i As Integer = 1 To MaxCodes
            ClearSlot(i)
        Next
        mCount = 0
        LoadGridFromArrays()

    End Sub

    Private Sub WIZHELPBUTTON_Click(sender As Object, e As EventArgs) Handles WIZHELPBUTTON.Click
        ' Show the quick help for this screen; its link opens the full
        ' swimlane help topic.
        ShowQuickHelp(Me, "Setting up swim lanes",
            CodeSetupHelpText(1),
            Sub()
                HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
                Showthehelp(Me)
            End Sub)
    End Sub

    Private Sub FormCodeDefinitions1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Closing with the window's close control only hides the form so it can be shown again;
        ' other close reasons let it close.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
            FormWizardSwimLane.Show()
        End If

    End Sub

#End Region

    Private Sub FormCodeDefinitions1_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        MPCCardStyleD.MakeCard(Me)
    End Sub
End Class

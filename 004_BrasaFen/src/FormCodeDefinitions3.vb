Imports BrasaFen

Public Class FormCodeDefinitions3
    ' The code-definitions form is one DataGridView over the MPCCodedFunctions
    ' module's parallel arrays. Codes are never sorted here: the table is the
    ' user's order, which is the order of the swim lanes.
    '
    ' Storage convention (matches the rest of the code): slot n of arrays
    ' codedcode/codedtitle/codedcolor/codedsymbology holds grid ROW n - 1.
    ' mCount counts the filled slots, always packed into slots 1..mCount.
    Private Const MaxCodes = 200
    ''' <summary>
    ''' Every cleared slot gets this value. The grid never shows symbology, but moves and swaps
    ''' carry it with the code.
    ''' </summary>
    Const DefaultSymbology As String = "Milestone: Finish"

    Private mCount As Integer      ' number of filled slots
    Private mLoadingItem As Boolean ' suppress the cell-change handler during loads
    Private mGridReady As Boolean   ' the grid's columns have been defined

    ' True while the code-sets combo is being populated, so its selection handler
    ' doesn't fire; and the last selected set index, to restore on a cancelled switch.
    Private mLoadingCodeSets As Boolean
    ''' <summary>
    ''' A value of -1 means no set is selected.
    ''' </summary>
    Private mLastCodeSetIndex As Integer = -1

    ' True while the code-field controls are being populated, so their change
    ' handlers don't fire.
    Private mLoadingCodeField As Boolean

    ''' <summary>
    ''' The order matters. The grid's columns must exist before rows load, and packing sets the
    ''' mCount the grid reads. PopulateCodeField comes last because it sizes the compare length from
    ''' the loaded codes.
    ''' </summary>
    Private Sub FormCodedOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Tooltips on the grid cells, and default the color-pick dialog's palette to
        ' the project's milestone colors.
        MPCWizFns.HookCodeGridTips(DGVCodes)
        InitColorDialogCustomColors()

        MoveTheForm(Me)

        SetupGrid()
        ' Get the current codes, pack them, and load the grid.
        MPCCodedFunctions.CurrentCodesGetSet(1, Nothing)
        NormalizeAndPack()
        LoadGridFromArrays()
        PopulateCodeSetsCombo()
        PopulateCodeField()

        MPCFormsFns.bCodedOptionsInitialized = True
    End Sub

    Private Sub PopulateCodeSetsCombo()
        mLoadingCodeSets = True
        Try
            ' The selection is remembered by name because Clear drops it. Blank set names are
            ' skipped below, so combo indexes don't match set numbers.
            Dim selName As String = Trim(CStr(CBCodeSets.SelectedItem) & "")
            CBCodeSets.Items.Clear()
            MPCCodedFunctions.GetListOfCodedSavedSets()
            Dim n As Integer = MPCCodedFunctions.CountOfCodedSavedSets
            For i As Integer = 1 To n
                Dim nm As String = MPCCodedFunctions.CodedSavedSetName(i)
                If Len(nm) > 0 Then CBCodeSets.Items.Add(nm)
            Next
            If Len(selName) > 0 Then
                Dim idx As Integer = CBCodeSets.FindStringExact(selName)
                If idx >= 0 Then CBCodeSets.SelectedIndex = idx
            End If
            ' This is -1 when the remembered set no longer exists.
            mLastCodeSetIndex = CBCodeSets.SelectedIndex
        Catch ex As Exception
            Logerrormessage("E1", "FormCodeDefinitions3.PopulateCodeSetsCombo")
        Finally
            ' Reset in Finally so an error can't leave the selection handler silenced.
            mLoadingCodeSets = False
        End Try
    End Sub

    Private Sub CBCodeSets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBCodeSets.SelectedIndexChanged
        If mLoadingCodeSets Then Exit Sub
        Dim s As String = Trim(CStr(CBCodeSets.SelectedItem) & "")
        If Len(s) = 0 Then mLastCodeSetIndex = CBCodeSets.SelectedIndex : Exit Sub
        If MsgBox("Are you sure you want to discard the current codes and retrieve " & s & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            ' The flag stops the restore from re-entering this handler and asking again.
            mLoadingCodeSets = True
            CBCodeSets.SelectedIndex = mLastCodeSetIndex
            mLoadingCodeSets = False
        Else
            mLastCodeSetIndex = CBCodeSets.SelectedIndex
            ' Replace the current codes with the chosen set's, then re-display them.
            MPCCodedFunctions.FilterGetSetGet(1, s)
            NormalizeAndPack()
            LoadGridFromArrays()
            SetLengthToLongestCode()
        End If
    End Sub

    Private Sub SetupGrid()
        ' Columns are defined only once, so every loader can call this freely.
        If mGridReady Then Exit Sub
        Try
            With DGVCodes
                .AutoGenerateColumns = False
                .Columns.Clear()
                ' Rows change only through the buttons, which keep mCount in step. Every grid row
                ' n - 1 must have a slot n, and the cell handlers ignore rows at or past mCount.
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .RowHeadersVisible = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                ' Color column: a swatch of a fixed color (code definitions have no
                ' symbology). Click a cell to choose a color; right-click to pick the
                ' color of any pixel on the screen (MPCColorPalette handles both).
                Dim colColor As New DataGridViewTextBoxColumn
                ' Cells are looked up by these column names throughout the form, so renaming a
                ' column breaks those lookups.
                colColor.Name = "colColor"
                colColor.HeaderText = "Color"
                ' The cell holds no value. The color lives in the cell style, set by SetRowColor
                ' from the codedcolor slot.
                colColor.ReadOnly = True
                colColor.Width = 60
                colColor.HeaderCell.ToolTipText = "Click a color cell to choose a color. Right-click it to pick a color from anywhere on the screen."

                Dim colCode As New DataGridViewTextBoxColumn
                colCode.Name = "colCode"
                colCode.HeaderText = "Code"
                colCode.Width = 130

                Dim colTitle As New DataGridViewTextBoxColumn
                colTitle.Name = "colTitle"
                colTitle.HeaderText = "Swimlane Title"
                colTitle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

                .Columns.AddRange(New DataGridViewColumn() {colColor, colCode, colTitle})
            End With
            mGridReady = True
        Catch ex As Exception
            Logerrormessage("E1", "SetupGrid")
        End Try
    End Sub

    Private Sub InitColorDialogCustomColors()
        ' Default the ColorDialog's palette to the project's milestone colors.
        Try
            Dim customColors(33) As Integer
            Dim milestones As Object = objmilestonestemp
            Dim n As Integer
            For n = 1 To 25
                customColors(n - 1) = milestones.getMilestonesColor(n)
            Next
            milestones = Nothing
            ColorDialog1.CustomColors = customColors
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Packing keeps the order and only writes to a slot at or below the one being read, so no code
    ''' is lost. Codes "A", "", "B", "C" in slots 1 to 4 become "A", "B", "C" in slots 1 to 3, with
    ''' mCount 3 and slot 4 cleared.
    ''' </summary>
    Private Sub NormalizeAndPack()
        ' Trim values, drop blank-code rows, and pack the surviving codes into slots
        ' 1..mCount.
        Dim n As Integer = 0
        For i As Integer = 1 To MaxCodes
            ' A slot counts only when its trimmed code is non-blank. A row with a title but no
            ' code is dropped here, as is an empty row from add or insert that was never given a
            ' code.
            Dim c As String = Trim(SafeStr(codedcode(i)))
            If Len(c) > 0 Then
                n += 1
                codedcode(n) = c
                codedtitle(n) = Trim(SafeStr(codedtitle(i)))
                codedcolor(n) = codedcolor(i)
                codedsymbology(n) = SafeStr(codedsymbology(i))
            End If
        Next
        mCount = n
        For i As Integer = mCount + 1 To MaxCodes
            ClearSlot(i)
        Next
    End Sub

    Private Sub ClearSlot(n As Integer)
        codedcode(n) = ""
        codedtitle(n) = ""
        ' An empty slot is white and has the default symbology.
        codedcolor(n) = Color.White.ToArgb
        codedsymbology(n) = DefaultSymbology
    End Sub

    Private Function SafeStr(o As Object) As String
        If o Is Nothing Then Return ""
        Return CStr(o)
    End Function

    '----------------------------------------------------------------------------
    ' Grid <-> arrays
    '----------------------------------------------------------------------------

    Private Sub LoadGridFromArrays()
        SetupGrid()
        ' Rows.Clear and Rows.Add raise selection and cell events, and the flag keeps CellEndEdit
        ' and SelectionChanged from acting on a half-built grid.
        mLoadingItem = True
        Try
            DGVCodes.Rows.Clear()
            For n As Integer = 1 To mCount
                Dim r As Integer = DGVCodes.Rows.Add()
                DGVCodes.Rows(r).Cells("colCode").Value = SafeStr(codedcode(n))
                DGVCodes.Rows(r).Cells("colTitle").Value = SafeStr(codedtitle(n))
                SetRowColor(r, codedcolor(n))
            Next
        Catch ex As Exception
            Logerrormessage("E1", "LoadGridFromArrays")
        Finally
            mLoadingItem = False
        End Try
        ' Runs after the flag is cleared, since SelectionChanged was silenced while the rows were
        ' rebuilt.
        UpdateButtons()
    End Sub

    Private Sub SetRowColor(rowIndex As Integer, argb As Integer)
        Try
            Dim c As Color = Color.FromArgb(argb)
            With DGVCodes.Rows(rowIndex).Cells("colColor")
                .Style.BackColor = c
                ' Matching the selection color keeps the swatch visible when full-row selection
                ' highlights its row.
                .Style.SelectionBackColor = c
            End With
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The selected row index, or -1 when there is none. Falls back to the current row when no row
    ''' is selected.
    ''' </summary>
    Private ReadOnly Property SelRow() As Integer
        Get
            Try
                If DGVCodes.SelectedRows.Count > 0 Then Return DGVCodes.SelectedRows(0).Index
            Catch
            End Try
            If DGVCodes.CurrentRow Is Nothing Then Return -1
            Return DGVCodes.CurrentRow.Index
        End Get
    End Property

    Private Sub SelectRow(rowIndex As Integer)
        If rowIndex >= 0 AndAlso rowIndex < DGVCodes.Rows.Count Then
            Try
                DGVCodes.CurrentCell = DGVCodes.Rows(rowIndex).Cells("colCode")
            Catch
            End Try
        End If
    End Sub

    Private Sub UpdateButtons()
        ' add: available while there is room. insert/delete/moving: while a row
        ' is selected.
        Dim sr As Integer = SelRow
        ' Example with mCount 5: up is enabled for rows 1 to 4 and down for rows 0 to 3.
        BTNaddcode.Enabled = mCount < MaxCodes
        BTNinsertcode.Enabled = mCount < MaxCodes AndAlso sr >= 0
        BTNdeletecode.Enabled = sr >= 0
        BTNmoveup.Enabled = sr > 0
        BTNMoveDown.Enabled = sr >= 0 AndAlso sr < mCount - 1
    End Sub

    '----------------------------------------------------------------------------
    ' Editing
    '----------------------------------------------------------------------------

    Private Sub DGVCodes_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGVCodes.CellEndEdit
        If mLoadingItem Then Exit Sub
        Dim r As Integer = e.RowIndex
        If r < 0 OrElse r >= mCount Then Exit Sub
        ' Row r is slot r + 1. Values are stored untrimmed here and trimmed when the form is
        ' accepted.
        codedcode(r + 1) = SafeStr(DGVCodes.Rows(r).Cells("colCode").Value)
        codedtitle(r + 1) = SafeStr(DGVCodes.Rows(r).Cells("colTitle").Value)
    End Sub

    Private Sub DGVCodes_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVCodes.CellClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        ' Choose a color for the row.
        If DGVCodes.Columns(e.ColumnIndex).Name = "colColor" Then
            Dim r As Integer = e.RowIndex
            If r < mCount Then ChooseColorForRow(r)
        End If
    End Sub

    '----------------------------------------------------------------------------
    ' Color picking (swatch cell): a click or a right-click on a color cell
    ' chooses the row's color (see MPCColorPalette).
    '----------------------------------------------------------------------------

    Private Sub ChooseColorForRow(r As Integer)
        Try
            Dim idx As Integer = DGVCodes.Columns("colColor").Index
            Dim cellScreenRect As Rectangle = DGVCodes.RectangleToScreen(DGVCodes.GetCellDisplayRectangle(idx, r, True))
            ' The current color comes from the array, not from the cell.
            Dim current As Color = Color.FromArgb(codedcolor(r + 1))
            Dim chosen? As Color = MPCColorPalette.Pick(DGVCodes, cellScreenRect, current, objmilestonestemp)
            ' No value means the picker was cancelled, and the color stays as it was.
            If Not chosen.HasValue Then Exit Sub
            codedcolor(r + 1) = chosen.Value.ToArgb
            SetRowColor(r, codedcolor(r + 1))
        Catch
        End Try
    End Sub

    Private Sub DGVCodes_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGVCodes.CellMouseDown
        ' Right-clicking a color cell picks a color from anywhere on the screen.
        If e.Button <> MouseButtons.Right Then Exit Sub
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If DGVCodes.Columns(e.ColumnIndex).Name <> "colColor" Then Exit Sub
        Dim r As Integer = e.RowIndex
        If r >= mCount Then Exit Sub
        Try
            ' Makes the clicked row current first, so the selection and buttons follow it.
            DGVCodes.CurrentCell = DGVCodes.Rows(r).Cells(e.ColumnIndex)
        Catch
        End Try
        ChooseColorForRow(r)
    End Sub

    Private Sub DGVCodes_SelectionChanged(sender As Object, e As EventArgs) Handles DGVCodes.SelectionChanged
        If mLoadingItem Then Exit Sub
        UpdateButtons()
    End Sub

    '----------------------------------------------------------------------------
    ' Add / insert / delete
    '----------------------------------------------------------------------------

    Private Sub BTNaddcode_Click(sender As Object, e As EventArgs) Handles BTNaddcode.Click
        If mCount >= MaxCodes Then
            DoStandardMessageBox("The maximum of " & MaxCodes & " codes has been reached.")
            Exit Sub
        End If
        mCount += 1
        ' The slot is cleared first so nothing left in it shows in the new row.
        ClearSlot(mCount)
        codedcolor(mCount) = AutoColor(mCount)
        LoadGridFromArrays()
        ' The new slot mCount is grid row mCount - 1.
        SelectRow(mCount - 1)
    End Sub

    Private Sub BTNinsertcode_Click(sender As Object, e As EventArgs) Handles BTNinsertcode.Click
        Dim r As Integer = SelRow
        If r < 0 Then Exit Sub
        If mCount >= MaxCodes Then
            DoStandardMessageBox("The maximum of " & MaxCodes & " codes has been reached.")
            Exit Sub
        End If
        ' Slide the codes after the insertion point down one slot.
        For i As Integer = mCount To r + 1 Step -1
            codedcode(i + 1) = codedcode(i)
            codedtitle(i + 1) = codedtitle(i)
            codedcolor(i + 1) = codedcolor(i)
            codedsymbology(i + 1) = codedsymbology(i)
        Next
        mCount += 1
        ClearSlot(r + 1)
        codedcolor(r + 1) = AutoColor(r + 1)
        LoadGridFromArrays()
        ' Row r now holds the new empty code.
        SelectRow(r)
    End Sub

    Private Sub BTNdeletecode_Click(sender As Object, e As EventArgs) Handles BTNdeletecode.Click
        Dim r As Integer = SelRow
        If r < 0 Then Exit Sub
        ' Collapse the later codes up one slot.
        For i As Integer = r + 1 To mCount - 1
            codedcode(i) = codedcode(i + 1)
            codedtitle(i) = codedtitle(i + 1)
            codedcolor(i) = codedcolor(i + 1)
            codedsymbology(i) = codedsymbology(i + 1)
        Next
        ' Cleared before the count drops, while mCount still names the vacated last slot.
        ClearSlot(mCount)
        mCount -= 1
        LoadGridFromArrays()
        ' Keeps the selection at the same position, or moves it to the last row when the last one
        ' was deleted.
        If mCount > 0 Then SelectRow(Math.Min(r, mCount - 1))
    End Sub

    '----------------------------------------------------------------------------
    ' Reordering. This changes the order swim lanes appear in.
    '----------------------------------------------------------------------------

    Private Sub BTNmoveup_Click(sender As Object, e As EventArgs) Handles BTNmoveup.Click
        Dim r As Integer = SelRow
        If r <= 0 OrElse r >= mCount Then Exit Sub
        ' Row r is slot r + 1, so moving up swaps it with slot r.
        SwapCodes(r + 1, r)
        LoadGridFromArrays()
        SelectRow(r - 1)
        UpdateButtons()
    End Sub

    Private Sub BTNMoveDown_Click(sender As Object, e As EventArgs) Handles BTNMoveDown.Click
        Dim r As Integer = SelRow
        If r < 0 OrElse r >= mCount - 1 Then Exit Sub
        SwapCodes(r + 1, r + 2)
        LoadGridFromArrays()
        SelectRow(r + 1)
        UpdateButtons()
    End Sub

    Private Sub SwapCodes(a As Integer, b As Integer)
        Dim t As Object = codedcode(a) : codedcode(a) = codedcode(b) : codedcode(b) = t
        t = codedtitle(a) : codedtitle(a) = codedtitle(b) : codedtitle(b) = t
        Dim ti As Integer = codedcolor(a) : codedcolor(a) = codedcolor(b) : codedcolor(b) = ti
        t = codedsymbology(a) : codedsymbology(a) = codedsymbology(b) : codedsymbology(b) = t
    End Sub

    '----------------------------------------------------------------------------
    ' Get codes from file: read the codes actually used in the schedule's code
    ' field and add any that are missing.
    '----------------------------------------------------------------------------

    Private Sub BTNGetFromFile_Click(sender As Object, e As EventArgs) Handles BTNGetFromFile.Click
        ' Pick the file's code field first; the codes offered depend on it.
        If Len(CurrentCodeField()) < 1 Then
            ' The codes are read from this field, so without one there is nothing to read.
            MsgBox("Choose a code field first.", MsgBoxStyle.OkOnly _
             , "Project to Milestones Wizard")
            Exit Sub
        End If

        ' With codes already in place, ask whether to replace them or just add
        ' the codes that are missing. With an empty table there's nothing to
        ' keep, so load straight in.
        If mCount > 0 AndAlso MsgBox("Clear the current codes and reload them from " & CurrentCodeField() & "?" & vbCrLf & vbCrLf & "No keeps the current codes and adds only the new values.", MsgBoxStyle.YesNo _
         , "Project to Milestones Wizard") = MsgBoxResult.Yes Then ClearAllCodes()

        ' Zero also results when the table is already full, or when the read fails before any code
        ' is added.
        If LoadCodesFromFile() = 0 Then
            MsgBox(If(bIsFileXML, "No new codes were found in the file.", "No new codes were found in the project."), MsgBoxStyle.OkOnly _
             , "Project to Milestones Wizard")
        End If
    End Sub

    Private Function CurrentCodeField() As String
        ' The field is global and persisted to the registry; take it from either.
        CurrentCodeField = Trim(CodeFieldforDynamicRollup & "")
        ' The global value takes priority over the registry.
        If Len(CurrentCodeField) < 1 Then CurrentCodeField = Trim(Getregistrysetting("CodeFieldforDynamicRollup", "") & "")
        Return CurrentCodeField
    End Function

    Private Function LoadCodesFromFile() As Integer
        ' Add the codes from the selected code field to the table, skipping any
        ' already present (comparing on the code's Key). New codes get an
        ' automatic color and the entry's title. Returns the number added.
        Dim sField As String = CurrentCodeField()
        Dim added As Integer = 0
        ' Index the codes already in the table by their Key, for a fast duplicate
        ' check across what can be many values.
        Dim have As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For n As Integer = 1 To mCount
            have.Add(CodeKey(SafeStr(codedcode(n))))
        Next
        Try
            ' Read the codes (code + title) from the file or project, then take
            ' those not already in the table.
            Dim entries As List(Of KeyValuePair(Of String, String)) = CodeTableEntriesFromFile(objproject, sField, objmilestonestemp)
            For Each kvp As KeyValuePair(Of String, String) In entries
                Dim code As String = Trim(kvp.Key & "")
                If Len(code) < 1 Then Continue For
                If have.Contains(CodeKey(code)) Then Continue For
                ' Once the table is full the remaining entries are not added, and the returned
                ' count covers only those that were.
                If mCount >= MaxCodes Then Exit For
                ' Adding the key here means a code that appears more than once in the entries is
                ' added only once.
                have.Add(CodeKey(code))
                mCount += 1
                ClearSlot(mCount)
                codedcode(mCount) = code
                ' An entry with no title leaves the title blank, as ClearSlot set it.
                If Len(kvp.Value) > 0 Then codedtitle(mCount) = kvp.Value
                codedcolor(mCount) = AutoColor(mCount)
                added += 1
            Next
        Catch ex As Exception
            Logerrormessage("E1", "LoadCodesFromFile")
        End Try
        If added > 0 Then
            ' Make sure the compare length covers the longest new code.
            SetLengthToLongestCode()
        End If
        ' The grid is reloaded even when nothing was added or the read failed, so it shows any
        ' codes added before an error.
        LoadGridFromArrays()
        Return added
    End Function

    ''' <summary>
    ''' Example: a longest code of 7 characters sets 7, codes "A" and "BC" set 3, and a 25-character
    ''' code sets 20. This replaces any length the user set by hand.
    ''' </summary>
    Private Sub SetLengthToLongestCode()
        ' Set the code field's compare length to the longest code in the table
        ' (3 to 20, in step with the spin control's range).
        Dim longest As Integer = 0
        For n As Integer = 1 To mCount
            Dim k As Integer = Len(Trim(SafeStr(codedcode(n))))
            If k > longest Then longest = k
        Next
        ' With no codes, the length is left as it is.
        If longest < 1 Then Exit Sub
        If longest < 3 Then longest = 3
        If longest > 20 Then longest = 20
        CompareCodeLength = longest
        Saveregistrysetting("comparecodelength", CStr(longest))
        Try
            ' NumericUpDown.Value throws outside Minimum to Maximum, and the clamp above keeps it
            ' within 3 to 20.
            NUD_CodeLength.Value = longest
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Clears every slot, not only 1 to mCount, so no stale data remains above the count.
    ''' </summary>
    Private Sub ClearAllCodes()
        For n As Integer = 1 To MaxCodes
            ClearSlot(n)
        Next
        mCount = 0
        LoadGridFromArrays()
    End Sub

    Public Sub ReloadCodes()
        ' Re-pull the codes from MPCCodedFunctions.
        SetupGrid()
        MPCCodedFunctions.CurrentCodesGetSet(1, Nothing)
        NormalizeAndPack()
        LoadGridFromArrays()
        PopulateCodeSetsCombo()
        PopulateCodeField()
    End Sub

    '----------------------------------------------------------------------------
    ' Code field & compare length
    '----------------------------------------------------------------------------

    Public Sub PopulateCodeField()
        mLoadingCodeField = True
        Try
            CB_CodeField.Items.Clear()
            For Each sField As String In CodedFieldDisplayNames()
                CB_CodeField.Items.Add(sField)
            Next

            ' Make the breadth of the field names fit.
            FitDropDownToEntries(CB_CodeField)

            Dim sCodeField As String = CurrentCodeField()
            Dim CodeFieldIndex As Integer = -1

            If Len(sCodeField) > 0 Then CodeFieldIndex = CB_CodeField.FindStringExact(CodedFieldDisplayOf(sCodeField))

            ' This raises SelectedIndexChanged, which the loading flag turns off, so filling the
            ' list never offers to load codes. A value of -1 leaves nothing selected when the
            ' saved field isn't in the list.
            CB_CodeField.SelectedIndex = CodeFieldIndex

            Dim sCompareLen As Integer = CompareCodeLength
            ' Falls back from the global to the registry, then to 4. Example: a global of 0 and a
            ' registry value of 25 give 4.
            If sCompareLen < 3 OrElse sCompareLen > 20 Then sCompareLen = Getregistrysettinginteger("comparecodelength", "4")
            If sCompareLen < 3 OrElse sCompareLen > 20 Then sCompareLen = 4

            CompareCodeLength = sCompareLen
            NUD_CodeLength.Value = sCompareLen

            ' A loaded table overrides the stored length, raising or lowering it to the longest
            ' code.
            If mCount > 0 Then SetLengthToLongestCode()
        Catch ex As Exception
            Logerrormessage("E1", "PopulateCodeField")
        Finally
            mLoadingCodeField = False
        End Try
    End Sub

    Private Sub CB_CodeField_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_CodeField.SelectedIndexChanged
        If mLoadingCodeField OrElse CB_CodeField.SelectedIndex < 0 Then Exit Sub

        Dim sCodeField As String = CodedFieldFromDisplay(CB_CodeField.Text & "")
        If Len(sCodeField) < 1 Then Exit Sub

        ' The field is saved before the prompt, so answering No still keeps the new field and
        ' leaves only the codes untouched.
        CodeFieldforDynamicRollup = sCodeField
        Saveregistrysetting("CodeFieldforDynamicRollup", sCodeField)

        If mCount > 0 Then
            If MsgBox("Clear the current codes and load the codes from " & sCodeField & "?", MsgBoxStyle.YesNo, "Project to Milestones Wizard") = MsgBoxResult.No Then Exit Sub
            ClearAllCodes()
        Else
            If MsgBox("Load the codes from " & sCodeField & "?", MsgBoxStyle.YesNo, "Project to Milestones Wizard") = MsgBoxResult.No Then Exit Sub
        End If
        If LoadCodesFromFile() = 0 Then _
         MsgBox("No codes were found in " & sCodeField & ".", MsgBoxStyle.OkOnly, "Project to Milestones Wizard")
    End Sub

    Private Sub NUD_CodeLength_ValueChanged(sender As Object, e As EventArgs) Handles NUD_CodeLength.ValueChanged
        If mLoadingCodeField Then Exit Sub
        ' The control's range of 3 to 20 keeps this value within the same bounds PopulateCodeField
        ' accepts.
        CompareCodeLength = Convert.ToInt32(NUD_CodeLength.Value)
        Saveregistrysetting("comparecodelength", CStr(NUD_CodeLength.Value))
    End Sub

    Private Function AutoColor(n As Integer) As Integer
        ' Milestones' own color for this swim lane.
        Return SwimLaneAutoColor(n)
    End Function

    Private Sub BTNClearCodes_Click(sender As Object, e As EventArgs) Handles BTNClearCodes.Click
        If mCount < 1 Then Exit Sub
        If MsgBox("Discard the current codes?", MsgBoxStyle.YesNo, "Project to Milestones Wizard") = MsgBoxResult.No Then Exit Sub
        ClearAllCodes()
    End Sub

    '----------------------------------------------------------------------------
    ' Manage sets
    '----------------------------------------------------------------------------

    Private Sub BTNManageSets_Click(sender As Object, e As EventArgs) Handles BTNManageSets.Click
        ' Apply any in-progress edits so the set management dialogs act on them.
        GetCodeDefinitions3FromControls()
        Using frm As New FormManagedCodeSets
            frm.ShowDialog(Me)
        End Using
        ' The user may have saved, retrieved or deleted a set.
        NormalizeAndPack()
        LoadGridFromArrays()
        PopulateCodeSetsCombo()
        SetLengthToLongestCode()
    End Sub

    '----------------------------------------------------------------------------
    ' Takes the code definitions from the controls and puts them in the arrays.
    '----------------------------------------------------------------------------

    Private Sub GetCodeDefinitions3FromControls()
        If Me.Visible = False Then Exit Sub

        Try
            ' Committing the pending edit raises CellEndEdit, which copies the cell into the
            ' arrays before they are trimmed.
            DGVCodes.EndEdit()
        Catch
        End Try

        ' Slots above mCount are cleared so no leftover code goes out with the definitions.
        For n As Integer = mCount + 1 To MaxCodes
            ClearSlot(n)
        Next
        Dim r As Integer
        For r = 1 To mCount
            codedcode(r) = Trim(SafeStr(codedcode(r)))
            codedtitle(r) = Trim(SafeStr(codedtitle(r)))
        Next
    End Sub

    '----------------------------------------------------------------------------
    Private Sub HandleOK()
        ' Accept the code definitions (already kept in the arrays as they were
        ' edited) and return to the swim lane page.
        GetCodeDefinitions3FromControls()
        MPCCodedFunctions.CurrentCodesGetSet(2, Nothing)

        ' The form is hidden rather than closed, so the same instance can be shown again.
        Me.Hide()
        FormWizardSwimLane.Show()
    End Sub

    '----------------------------------------------------------------------------

    Private Sub HandleCancel()
        Me.Hide()

        FormWizardSwimLane.Show()
    End Sub

    '----------------------------------------------------------------------------
    Private Sub HandleHelp()
        ShowQuickHelp(Me, "Setting up swim lanes", CodeSetupHelpText(3),
                      Sub()
                          HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
                          Showthehelp(Me)
                      End Sub)
    End Sub
    '----------------------------------------------------------------------------

    Private Sub WIZOKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZOKBUTTON.Click
        HandleOK()
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        HandleCancel()
    End Sub

    Private Sub WIZHELPBUTTON_Click(sender As Object, e As EventArgs) Handles WIZHELPBUTTON.Click
        HandleHelp()
    End Sub

    '----------------------------------------------------------------------------
    Private Sub FormCodeDefinitions3_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A user close, such as Alt+F4, becomes a cancel and keeps the form alive. Other close
        ' reasons go ahead.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            HandleCancel()
        End If
    End Sub

    '----------------------------------------------------------------------------
    Private Sub FormCodeDefinitions3_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MakeCard(Me)
    End Sub

End Class

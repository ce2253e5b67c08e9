' Edits the list of up to 200 codes that define swim lanes, each with a symbology, a toolbox row
' and a milestones row, held in parallel 1-based arrays packed at slots 1..mCount. The arrays are
' the real data and the grid is only a view. LoadGridFromArrays rebuilds every row from the
' arrays, and cell edits write straight back to the slot for that row (grid row r is slot r+1).
' Add, insert, delete and move work by shifting whole slots and then rebuilding the grid. Codes
' arrive from the current set at load, from a saved set, or from the code field of the open file,
' and OK writes them back through CurrentCodesGetSet(2, …). Three loading flags stop event
' handlers from reacting while controls are being filled by code.
Imports System.Drawing
Imports System.Windows.Forms
Imports BrasaFen

Public Class FormCodeDefinitions2

    ''' <summary>
    ''' Upper bound for slot numbers; every loop over the arrays, the button enabling and the add,
    ''' insert and load paths all stop at this count.
    ''' </summary>
    Const MaxCodes = 200
    ''' <summary>
    ''' Used by ClearSlot for empty slots and returned by LegalSymbology for any text that is not an
    ''' exact choice.
    ''' </summary>
    Const DefaultSymbology = "Milestone: Finish"
    ReadOnly SymbologyChoices() As String = {DefaultSymbology, "Milestone: Start",
        "Milestone: Start and Finish", "Milestones: S+F and BS+BF", "Bar: S+F", "Bar: BS+BF",
        "Bar: F with Slip", "Bars: S+F and BS+BF", "Bar: S+F with Status", "Bar: S+F with Slips",
        "Bar: BS+BF with Slips"}
    ''' <summary>
    ''' Toolbox rows 1..32 fill the toolbox combo items and bound ClampToolbox, so a stored 40 is
    ''' shown as 32 and a 0 as 1.
    ''' </summary>
    Const ToolboxMin = 1
    Const ToolboxMax = 32
    ''' <summary>
    ''' Milestones rows 1..100 fill that combo and bound ClampMilestonesRow.
    ''' </summary>
    Const MsRowMin = 1
    Const MsRowMax = 100
    Const PictureHeight = 22

    ''' <summary>
    ''' Number of in-use slots; the grid always holds exactly this many rows after
    ''' LoadGridFromArrays.
    ''' </summary>
    Private mCount As Integer
    ''' <summary>
    ''' True while the grid is rebuilt, so CellValueChanged and SelectionChanged ignore values set
    ''' by code.
    ''' </summary>
    Private mLoadingItem As Boolean
    Private mGridReady As Boolean
    Private mLoadingCodeSets As Boolean
    ''' <summary>
    ''' Last combo index the user accepted, restored when a retrieval is declined.
    ''' </summary>
    Private mLastCodeSetIndex As Integer = -1
    Private mLoadingCodeField As Boolean

    Private Sub CodedSelect2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The initialized flag is false while the grid is built and filled and becomes true only
        ' after setup finishes.
        MPCWizFns.HookCodeGridTips(DataGridView1)
        bFormCodedSelect2Initialized = False
        MPCWizFns.MoveTheForm(Me)
        SetupGrid()
        Getgraphicsandsetcontrols()
        bFormCodedSelect2Initialized = True
    End Sub

    Public Sub Getgraphicsandsetcontrols()
        ' Bitmap names must be set before LoadGridFromArrays, because ToolboxImage reads
        ' ComboBitmapNames for each row's picture.
        Getsymbolandconnectorbitmapnames(PictureHeight)
        MPCCodedFunctions.CurrentCodesGetSet(1, Nothing)
        ' The arrays are packed before the grid is built, since the row-to-slot mapping only holds
        ' for packed slots.
        NormalizeAndPack()
        LoadGridFromArrays()
        PopulateCodeSetsCombo()
        PopulateCodeField()
    End Sub

    '------------ saved code sets

    Private Sub PopulateCodeSetsCombo()
        mLoadingCodeSets = True
        Try
            ' The current choice is remembered so that it can be reselected after the list is
            ' rebuilt.
            Dim sKeep As String = Trim(If(CStr(CBCodeSets.SelectedItem), ""))
            CBCodeSets.Items.Clear()
            MPCCodedFunctions.GetListOfCodedSavedSets()
            For i As Integer = 1 To MPCCodedFunctions.CountOfCodedSavedSets
                Dim sName As String = MPCCodedFunctions.CodedSavedSetName(i)
                ' Blank set names are skipped, so combo positions do not line up with set numbers.
                If Len(sName) > 0 Then CBCodeSets.Items.Add(sName)
            Next i
            If Len(sKeep) > 0 Then
                Dim iKeep As Integer = CBCodeSets.FindStringExact(sKeep)
                If iKeep >= 0 Then CBCodeSets.SelectedIndex = iKeep
            End If
            ' Records the restored index, or -1 when the old name is gone, as the value a declined
            ' retrieval goes back to.
            mLastCodeSetIndex = CBCodeSets.SelectedIndex
        Catch ex As Exception
            Logerrormessage("E1", "FormCodeDefinitions2.PopulateCodeSetsCombo")
        Finally
            ' Finally resets the flag even after an error, so later user picks are handled again.
            mLoadingCodeSets = False
        End Try
    End Sub

    Private Sub CBCodeSets_SelectedIndexChanged(sender As Object, e As EventArgs) _
            Handles CBCodeSets.SelectedIndexChanged
        If mLoadingCodeSets Then Exit Sub
        Dim sSet As String = Trim(If(CStr(CBCodeSets.SelectedItem), ""))
        ' A blank selection loads nothing and asks nothing.
        If Len(sSet) = 0 Then
            mLastCodeSetIndex = CBCodeSets.SelectedIndex
            Exit Sub
        End If
        If MsgBox("Are you sure you want to discard the current codes and retrieve " & sSet & " ?",
                  MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            ' The selection is put back with the loading flag set, so the revert does not raise
            ' this prompt again.
            mLoadingCodeSets = True
            CBCodeSets.SelectedIndex = mLastCodeSetIndex
            mLoadingCodeSets = False
            Exit Sub
        End If
        mLastCodeSetIndex = CBCodeSets.SelectedIndex
        ' Fills the arrays from the named set, then packs them, rebuilds the grid and sets the
        ' compare length from the longest retrieved code.
        MPCCodedFunctions.FilterGetSetGet(1, sSet)
        NormalizeAndPack()
        LoadGridFromArrays()
        SetLengthToLongestCode()
    End Sub

    Public Sub SetUpTemplateSymbols()
    End Sub

    Private Sub SetupGrid()
        ' Safe to call repeatedly, because LoadGridFromArrays calls it before every rebuild.
        If mGridReady Then Exit Sub
        Try
            With DataGridView1
                .AutoGenerateColumns = False
                .Columns.Clear()
                ' With no user-added rows the grid holds only rows for slots 1..mCount, which
                ' CellValueChanged relies on.
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .RowHeadersVisible = False
                .MultiSelect = False
                ' Full-row selection makes SelectedRows(0) in SelRow the row the user clicked.
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .RowTemplate.Height = 26

                Dim colCode As New DataGridViewTextBoxColumn
                colCode.Name = "colCode"
                colCode.HeaderText = "Code"
                colCode.Width = 120

                Dim colSym As New DataGridViewComboBoxColumn
                colSym.Name = "colSym"
                colSym.HeaderText = "Symbology"
                colSym.Width = 190
                colSym.FlatStyle = FlatStyle.Flat
                colSym.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                ' A combo cell value must match one of these strings or the grid raises DataError,
                ' which is why values pass through LegalSymbology first.
                For Each choice As String In SymbologyChoices
                    colSym.Items.Add(choice)
                Next

                Dim colToolbox As New DataGridViewComboBoxColumn
                colToolbox.Name = "colToolbox"
                colToolbox.HeaderText = "Toolbox Row"
                colToolbox.Width = 90
                colToolbox.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                ' Items are strings "1".."32", so cell values are always set with CStr.
                For i As Integer = ToolboxMin To ToolboxMax
                    colToolbox.Items.Add(CStr(i))
                Next

                Dim colMsRow As New DataGridViewComboBoxColumn
                colMsRow.Name = "colMsRow"
                colMsRow.HeaderText = "Milestones Row"
                colMsRow.Width = 110
                colMsRow.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                For i As Integer = MsRowMin To MsRowMax
                    colMsRow.Items.Add(CStr(i))
                Next

                Dim colPic As New DataGridViewImageColumn
                colPic.Name = "colPic"
                colPic.HeaderText = "Toolbox row"
                colPic.Width = 110
                colPic.ImageLayout = DataGridViewImageCellLayout.Zoom
                colPic.ReadOnly = True
                ' A null image shows as blank instead of the grid's default missing-image glyph.
                colPic.DefaultCellStyle.NullValue = Nothing
                colPic.DefaultCellStyle.Padding = New Padding(6, 3, 6, 3)

                ' The order here is the order shown on screen; all other code reaches cells by
                ' name, so it can change freely.
                .Columns.AddRange(colCode, colMsRow, colSym, colToolbox, colPic)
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
            ' Width is 3 plus the column widths plus the scrollbar, for example 3 + 620 + 17 = 640
            ' with a 17-pixel scrollbar.
            Dim iWidth As Integer = 3
            For Each column As DataGridViewColumn In DataGridView1.Columns
                iWidth += column.Width
            Next
            iWidth += SystemInformation.VerticalScrollBarWidth
            ' A top-left anchor keeps the computed width when the form is resized.
            DataGridView1.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            DataGridView1.Width = iWidth
            ' Centres the grid, and Math.Max keeps it at 0 when the form is narrower than the
            ' grid.
            DataGridView1.Left = Math.Max(0, (Me.ClientSize.Width - iWidth) \ 2)
        Catch ex As Exception
        End Try
    End Sub

    'Keep the in-use rows packed at slots 1..mCount and clear everything beyond.
    Private Sub NormalizeAndPack()
        ' Example: codes "A", "", "B" in slots 1-3 become "A", "B" in slots 1-2, with mCount 2 and
        ' slot 3 onward cleared. Since n never exceeds i, no slot is overwritten before it has
        ' been read.
        Dim n As Integer = 0
        For i As Integer = 1 To MaxCodes
            Dim sCode As String = Trim(SafeStr(MPCCodedFunctions.codedcode(i)))
            If Len(sCode) > 0 Then
                n += 1
                ' Codes are stored trimmed, and a code that is only spaces counts as empty and is
                ' dropped.
                MPCCodedFunctions.codedcode(n) = sCode
                MPCCodedFunctions.codedtitle(n) = SafeStr(MPCCodedFunctions.codedtitle(i))
                MPCCodedFunctions.codedcolor(n) = MPCCodedFunctions.codedcolor(i)
                MPCCodedFunctions.codedsymbology(n) = SafeStr(MPCCodedFunctions.codedsymbology(i))
                MPCCodedFunctions.codedtoolboxrow(n) = MPCCodedFunctions.codedtoolboxrow(i)
                MPCCodedFunctions.codedmilestonesrow(n) = MPCCodedFunctions.codedmilestonesrow(i)
            End If
        Next
        mCount = n
        For i As Integer = mCount + 1 To MaxCodes
            ClearSlot(i)
        Next
    End Sub

    Private Sub ClearSlot(n As Integer)
        MPCCodedFunctions.codedcode(n) = ""
        MPCCodedFunctions.codedtitle(n) = ""
        ' Empty slots get white, the default symbology and row 1 in both row arrays.
        MPCCodedFunctions.codedcolor(n) = Color.White.ToArgb
        MPCCodedFunctions.codedsymbology(n) = DefaultSymbology
        MPCCodedFunctions.codedtoolboxrow(n) = 1
        MPCCodedFunctions.codedmilestonesrow(n) = 1
    End Sub

    '------------ safe coercion of possibly-nothing cell or field values

    Private Function SafeStr(o As Object) As String
        ' Turns Nothing into an empty string so that Trim, Len and comparisons never see a null.
        Return If(o Is Nothing, "", CStr(o))
    End Function

    Private Function LegalSymbology(s As String) As String
        s = SafeStr(s)
        ' The match is exact and case-sensitive, so "bar: s+f" falls back to DefaultSymbology.
        For Each choice As String In SymbologyChoices
            If choice = s Then Return s
        Next
        Return DefaultSymbology
    End Function

    Private Function ClampToolbox(v As Integer) As Integer
        If v < ToolboxMin Then Return ToolboxMin
        If v > ToolboxMax Then Return ToolboxMax
        Return v
    End Function

    Private Function ClampMilestonesRow(v As Integer) As Integer
        If v < MsRowMin Then Return MsRowMin
        If v > MsRowMax Then Return MsRowMax
        Return v
    End Function

    Private Function ParseInt(o As Object, dflt As Integer) As Integer
        Try
            Dim s As String = Trim(SafeStr(o))
            ' CInt rounds, so "2.6" gives 3. Text that is numeric but too large, such as
            ' "99999999999", throws and returns dflt.
            If IsNumeric(s) Then Return CInt(s)
        Catch ex As Exception
        End Try
        Return dflt
    End Function

    Private Function ToolboxImage(toolboxrow As Integer) As Image
        Try
            ' The row is clamped before indexing the name array, and a blank name yields no
            ' picture.
            Dim sFile As String = ComboBitmapNames(ClampToolbox(toolboxrow))
            If Len(Trim(If(sFile, ""))) < 1 Then Return Nothing
            ' The image is copied and the source disposed, so the file is not held open by
            ' Image.FromFile.
            Using src As Image = Image.FromFile(sFile)
                Return New Bitmap(src)
            End Using
        Catch ex As Exception
            ' Any failure gives Nothing, which the picture column shows as blank.
            Return Nothing
        End Try
    End Function

    Private Sub LoadGridFromArrays()
        SetupGrid()
        ' Rows are written with normalized values, but the flag stops those writes from being
        ' copied back into the arrays.
        mLoadingItem = True
        Try
            DataGridView1.Rows.Clear()
            For i As Integer = 1 To mCount
                Dim idx As Integer = DataGridView1.Rows.Add
                With DataGridView1.Rows(idx)
                    .Cells("colCode").Value = SafeStr(MPCCodedFunctions.codedcode(i))
                    .Cells("colSym").Value = LegalSymbology(SafeStr(MPCCodedFunctions.codedsymbology(i)))
                    .Cells("colToolbox").Value = CStr(ClampToolbox(MPCCodedFunctions.codedtoolboxrow(i)))
                    .Cells("colMsRow").Value = CStr(ClampMilestonesRow(MPCCodedFunctions.codedmilestonesrow(i)))
                    .Cells("colPic").Value = ToolboxImage(MPCCodedFunctions.codedtoolboxrow(i))
                End With
            Next
        Catch ex As Exception
            Logerrormessage("E1", "LoadGridFromArrays")
        Finally
            mLoadingItem = False
        End Try
        ' Buttons are updated here, because SelectionChanged was ignored during the rebuild.
        UpdateButtons()
    End Sub

    Private ReadOnly Property SelRow As Integer
        Get
            Try
                ' Prefers the selected row and falls back to the current row; -1 means no row.
                If DataGridView1.SelectedRows.Count > 0 Then Return DataGridView1.SelectedRows(0).Index
            Catch ex As Exception
            End Try
            If DataGridView1.CurrentRow Is Nothing Then Return -1
            Return DataGridView1.CurrentRow.Index
        End Get
    End Property

    Private Sub SelectRow(rowIndex As Integer)
        If rowIndex >= 0 AndAlso rowIndex < DataGridView1.Rows.Count Then
            Try
                ' Setting CurrentCell moves the full-row selection and raises SelectionChanged,
                ' which updates the buttons. An index outside the grid changes nothing.
                DataGridView1.CurrentCell = DataGridView1.Rows(rowIndex).Cells("colCode")
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub UpdateButtons()
        Dim iRow As Integer = SelRow
        ' Example: with mCount 5 and row 4 selected, move down is disabled (4 < 4 is false), and
        ' row 0 disables move up.
        BTNaddcode.Enabled = (mCount < MaxCodes)
        BTNinsertcode.Enabled = (mCount < MaxCodes) AndAlso (iRow >= 0)
        BTNdeletecode.Enabled = (iRow >= 0)
        BTNmoveup.Enabled = (iRow > 0)
        BTNMoveDown.Enabled = (iRow >= 0) AndAlso (iRow < mCount - 1)
    End Sub

    '------------ grid cell handling (edit one click, write straight to the arrays)

    Private Sub DataGridView1_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) _
            Handles DataGridView1.CurrentCellDirtyStateChanged
        If DataGridView1.IsCurrentCellDirty Then
            ' Commits each change as it is made, so a combo pick reaches CellValueChanged at once
            ' instead of when the cell is left.
            DataGridView1.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) _
            Handles DataGridView1.CellValueChanged
        If mLoadingItem Then Exit Sub
        Dim iRow As Integer = e.RowIndex
        ' Ignores header cells and any row past the packed slots.
        If iRow < 0 OrElse iRow >= mCount OrElse e.ColumnIndex < 0 Then Exit Sub
        Dim cell As DataGridViewCell = DataGridView1.Rows(iRow).Cells(e.ColumnIndex)
        Select Case DataGridView1.Columns(e.ColumnIndex).Name
            Case "colCode"
                ' Grid row iRow is array slot iRow+1.
                codedcode(iRow + 1) = SafeStr(cell.Value)
            Case "colSym"
                codedsymbology(iRow + 1) = LegalSymbology(SafeStr(cell.Value))
            Case "colToolbox"
                ' Unreadable text becomes 1, and the clamped value is also used to refresh the
                ' row's picture.
                Dim iBox As Integer = ClampToolbox(ParseInt(cell.Value, 1))
                codedtoolboxrow(iRow + 1) = iBox
                Try
                    DataGridView1.Rows(iRow).Cells("colPic").Value = ToolboxImage(iBox)
                Catch ex As Exception
                End Try
            Case "colMsRow"
                codedmilestonesrow(iRow + 1) = ClampMilestonesRow(ParseInt(cell.Value, 1))
        End Select
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) _
            Handles DataGridView1.SelectionChanged
        If Not mLoadingItem Then UpdateButtons()
    End Sub

    '------------ add, insert, delete, move

    Private Sub BTNaddcode_Click(sender As Object, e As EventArgs) Handles BTNaddcode.Click
        If mCount >= MaxCodes Then
            DoStandardMessageBox("The maximum of " & CStr(MaxCodes) & " codes has been reached.")
            Exit Sub
        End If
        ' The new slot is cleared to defaults at the end and its row is selected.
        mCount += 1
        ClearSlot(mCount)
        LoadGridFromArrays()
        SelectRow(mCount - 1)
    End Sub

    Private Sub BTNinsertcode_Click(sender As Object, e As EventArgs) Handles BTNinsertcode.Click
        Dim iRow As Integer = SelRow
        If iRow < 0 Then Exit Sub
        If mCount >= MaxCodes Then
            DoStandardMessageBox("The maximum of " & CStr(MaxCodes) & " codes has been reached.")
            Exit Sub
        End If
        ' Shifts slots iRow+1..mCount down by one, from the top, so no slot is overwritten before
        ' it is moved. Example: mCount 3 with row 1 selected moves slot 3 to 4 and slot 2 to 3,
        ' then clears slot 2. The new blank row takes the selected position and the selection
        ' stays on it.
        For src As Integer = mCount To iRow + 1 Step -1
            MoveSlot(src, src + 1)
        Next
        mCount += 1
        ClearSlot(iRow + 1)
        LoadGridFromArrays()
        SelectRow(iRow)
    End Sub

    Private Sub BTNdeletecode_Click(sender As Object, e As EventArgs) Handles BTNdeletecode.Click
        Dim iRow As Integer = SelRow
        If iRow < 0 Then Exit Sub
        ' Pulls later slots up over the deleted one. Example: mCount 4, deleting row 1 moves slot
        ' 3 to 2 and slot 4 to 3, then clears slot 4.
        For dest As Integer = iRow + 1 To mCount - 1
            MoveSlot(dest + 1, dest)
        Next
        ClearSlot(mCount)
        mCount -= 1
        LoadGridFromArrays()
        ' Keeps the same row index selected, or the last row when the final row was deleted.
        If mCount > 0 Then SelectRow(Math.Min(iRow, mCount - 1))
    End Sub

    Private Sub BTNmoveup_Click(sender As Object, e As EventArgs) Handles BTNmoveup.Click
        Dim iRow As Integer = SelRow
        If iRow <= 0 OrElse iRow >= mCount Then Exit Sub
        ' Row iRow is slot iRow+1, so it swaps with slot iRow, the row above.
        SwapSlots(iRow + 1, iRow)
        LoadGridFromArrays()
        SelectRow(iRow - 1)
        UpdateButtons()
    End Sub

    Private Sub BTNMoveDown_Click(sender As Object, e As EventArgs) Handles BTNMoveDown.Click
        Dim iRow As Integer = SelRow
        If iRow < 0 OrElse iRow >= mCount - 1 Then Exit Sub
        ' Swaps slot iRow+1 with slot iRow+2, the row below; the guard keeps iRow+2 within mCount.
        SwapSlots(iRow + 1, iRow + 2)
        LoadGridFromArrays()
        SelectRow(iRow + 1)
        UpdateButtons()
    End Sub

    Private Sub MoveSlot(src As Integer, dst As Integer)
        ' All six arrays are copied so that a slot moves as one unit; the source slot is left as
        ' it was.
        codedcode(dst) = codedcode(src)
        codedtitle(dst) = codedtitle(src)
        codedcolor(dst) = codedcolor(src)
        codedsymbology(dst) = codedsymbology(src)
        codedtoolboxrow(dst) = codedtoolboxrow(src)
        codedmilestonesrow(dst) = codedmilestonesrow(src)
    End Sub

    Private Sub SwapSlots(a As Integer, b As Integer)
        ' Each array is swapped through a temporary, with colors and rows held as integers.
        Dim sCode As String = codedcode(a) : codedcode(a) = codedcode(b) : codedcode(b) = sCode
        sCode = codedtitle(a) : codedtitle(a) = codedtitle(b) : codedtitle(b) = sCode
        Dim iTmp As Integer = codedcolor(a) : codedcolor(a) = codedcolor(b) : codedcolor(b) = iTmp
        sCode = codedsymbology(a) : codedsymbology(a) = codedsymbology(b) : codedsymbology(b) = sCode
        iTmp = codedtoolboxrow(a) : codedtoolboxrow(a) = codedtoolboxrow(b) : codedtoolboxrow(b) = iTmp
        iTmp = codedmilestonesrow(a) : codedmilestonesrow(a) = codedmilestonesrow(b) : codedmilestonesrow(b) = iTmp
    End Sub

    '------------ getting codes from the code field in the open file

    Private Sub BTNGetFromFile_Click(sender As Object, e As EventArgs) Handles BTNGetFromFile.Click
        ' The field comes from memory or from the registry (see CurrentCodeField).
        If Len(CurrentCodeField) < 1 Then
            MsgBox("Choose a code field first.", MsgBoxStyle.OkOnly, "Project to Milestones Wizard")
            Exit Sub
        End If
        If mCount > 0 Then
            ' Yes clears everything first; No keeps the codes, and LoadCodesFromFile then adds
            ' only missing ones.
            If MsgBox("Clear the current codes and reload them from " & CurrentCodeField & "?" & vbNewLine & vbNewLine &
                      "No keeps the current codes and adds only the new values.",
                      MsgBoxStyle.YesNo, "Project to Milestones Wizard") = MsgBoxResult.Yes Then
                ClearAllCodes()
            End If
        End If
        If LoadCodesFromFile() = 0 Then
            MsgBox(If(bIsFileXML, "No new codes were found in the file.", "No new codes were found in the project."),
                   MsgBoxStyle.OkOnly, "Project to Milestones Wizard")
        End If
    End Sub

    Private Function CurrentCodeField() As String
        Dim sField As String = Trim(If(CodeFieldforDynamicRollup, ""))
        ' Falls back to the saved registry setting when the in-memory field is blank.
        If Len(sField) < 1 Then sField = Trim(If(Getregistrysetting("CodeFieldforDynamicRollup", ""), ""))
        Return sField
    End Function

    'Add every code found in the file's CodeFieldforDynamicRollup that is not
    'already present, give each new one a milestones row and toolbox row derived
    'from its position, and set the code length to the longest code.
    Private Function LoadCodesFromFile() As Integer
        Dim sField As String = CurrentCodeField()
        Dim n As Integer = 0
        'the codes already present, compared by their key
        Dim already As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 1 To mCount
            already.Add(CodeKey(SafeStr(codedcode(i))))
        Next
        Try
            ' Each entry's key is the code and its value is the title.
            For Each entry As KeyValuePair(Of String, String) In
                    CodeTableEntriesFromFile(objproject, sField, objmilestonestemp)
                Dim sCode As String = Trim(If(entry.Key, ""))
                If Len(sCode) < 1 Then Continue For
                'a code not already among the lanes is appended at the end
                If Not already.Contains(CodeKey(sCode)) Then
                    ' Stops at MaxCodes, so any remaining new codes are not added.
                    If mCount >= MaxCodes Then Exit For
                    ' Adding the key here stops a code that appears twice in the file from being
                    ' appended twice.
                    already.Add(CodeKey(sCode))
                    mCount += 1
                    ClearSlot(mCount)
                    codedcode(mCount) = sCode
                    ' An empty title leaves the slot's cleared title in place.
                    If Len(entry.Value) > 0 Then codedtitle(mCount) = entry.Value
                    AssignLoadedRows(mCount)
                    n += 1
                End If
            Next
        Catch ex As Exception
            Logerrormessage("E1", "LoadCodesFromFile")
        End Try
        If n > 0 Then SetLengthToLongestCode()
        ' The grid is rebuilt even when nothing was added, since the caller may already have
        ' cleared the codes.
        LoadGridFromArrays()
        Return n
    End Function

    Private Sub SetLengthToLongestCode()
        Dim iLongest As Integer = 0
        For i As Integer = 1 To mCount
            ' Uses the trimmed length of each code. Example: longest 2 gives 3, longest 25 gives
            ' 20.
            Dim nLen As Integer = Len(Trim(SafeStr(codedcode(i))))
            If nLen > iLongest Then iLongest = nLen
        Next
        ' With no codes, the existing length is left as it is.
        If iLongest < 1 Then Exit Sub
        If iLongest < 3 Then iLongest = 3
        If iLongest > 20 Then iLongest = 20
        CompareCodeLength = iLongest
        Saveregistrysetting("comparecodelength", CStr(iLongest))
        Try
            ' Setting the control raises ValueChanged, which saves the same value again unless the
            ' code-field flag is set; a value the control rejects is ignored.
            NUD_CodeLength.Value = iLongest
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AssignLoadedRows(n As Integer)
        'each loaded code gets its own milestones row and cycles through the toolbox rows
        codedmilestonesrow(n) = ClampMilestonesRow(n)
        codedtoolboxrow(n) = (n - 1) Mod ToolboxMax + 1
    End Sub

    Private Sub ClearAllCodes()
        ' Clears all slots, not only those up to mCount.
        For i As Integer = 1 To MaxCodes
            ClearSlot(i)
        Next
        mCount = 0
        LoadGridFromArrays()
    End Sub

    '------------ code field: offer its codes when picked, supply the length used for comparing

    Public Sub PopulateCodeField()
        ' The flag stops the combo and length handlers from prompting or saving while they are
        ' filled here.
        mLoadingCodeField = True
        Try
            CB_CodeField.Items.Clear()
            For Each sDisp As String In CodedFieldDisplayNames()
                CB_CodeField.Items.Add(sDisp)
            Next
            FitDropDownToEntries(CB_CodeField)
            Dim sField As String = CurrentCodeField()
            Dim iIndex As Integer = -1
            ' The stored field name is shown by its display name, and -1 leaves nothing selected
            ' when it is not found.
            If Len(sField) > 0 Then iIndex = CB_CodeField.FindStringExact(CodedFieldDisplayOf(sField))
            CB_CodeField.SelectedIndex = iIndex
            Dim nLength As Integer = CompareCodeLength
            ' Uses the in-memory length if it is within 3..20, otherwise the registry value,
            ' otherwise 4.
            If nLength < 3 OrElse nLength > 20 Then
                nLength = Getregistrysettinginteger("comparecodelength", "4")
            End If
            If nLength < 3 OrElse nLength > 20 Then nLength = 4
            CompareCodeLength = nLength
            NUD_CodeLength.Value = nLength
            'with codes already loaded the length follows the longest code
            If mCount > 0 Then SetLengthToLongestCode()
        Catch ex As Exception
            Logerrormessage("E1", "PopulateCodeField")
        Finally
            mLoadingCodeField = False
        End Try
    End Sub

    Private Sub CB_CodeField_SelectedIndexChanged(sender As Object, e As EventArgs) _
            Handles CB_CodeField.SelectedIndexChanged
        ' Ignores changes made while populating and a cleared selection.
        If mLoadingCodeField OrElse CB_CodeField.SelectedIndex < 0 Then Exit Sub
        Dim sField As String = CodedFieldFromDisplay(If(CB_CodeField.Text, ""))
        If Len(sField) < 1 Then Exit Sub
        ' The chosen field is kept in memory and in the registry before the prompt, so it stays
        ' chosen even if loading is declined.
        CodeFieldforDynamicRollup = sField
        Saveregistrysetting("CodeFieldforDynamicRollup", sField)
        If mCount > 0 Then
            If MsgBox("Clear the current codes and load the codes from " & sField & "?",
                      MsgBoxStyle.YesNo, "Project to Milestones Wizard") = MsgBoxResult.No Then Exit Sub
            ClearAllCodes()
        Else
            If MsgBox("Load the codes from " & sField & "?",
                      MsgBoxStyle.YesNo, "Project to Milestones Wizard") = MsgBoxResult.No Then Exit Sub
        End If
        If LoadCodesFromFile() = 0 Then
            MsgBox("No codes were found in " & sField & ".", MsgBoxStyle.OkOnly, "Project to Milestones Wizard")
        End If
    End Sub

    Private Sub NUD_CodeLength_ValueChanged(sender As Object, e As EventArgs) _
            Handles NUD_CodeLength.ValueChanged
        If mLoadingCodeField Then Exit Sub
        ' Every user change to the length is kept in memory and saved.
        CompareCodeLength = CInt(NUD_CodeLength.Value)
        Saveregistrysetting("comparecodelength", CStr(NUD_CodeLength.Value))
    End Sub

    '------------ code sets

    Private Sub BTNClearCodes_Click(sender As Object, e As EventArgs) Handles BTNClearCodes.Click
        ' With no codes there is nothing to discard and no prompt.
        If mCount < 1 Then Exit Sub
        If MsgBox("Discard the current codes?", MsgBoxStyle.YesNo,
                  "Project to Milestones Wizard") = MsgBoxResult.No Then Exit Sub
        ClearAllCodes()
    End Sub

    Private Sub BTNManageSets_Click(sender As Object, e As EventArgs) Handles BTNManageSets.Click
        ' Grid edits are pushed into the arrays first, so the dialog works on the current codes.
        GetValuesFromForm()
        Using objFormsavex As New FormManagedCodeSets()
            objFormsavex.ShowDialog(Me)
        End Using
        ' The dialog may have replaced the arrays, so they are packed and shown again.
        NormalizeAndPack()
        LoadGridFromArrays()
        PopulateCodeSetsCombo()
        'the retrieved set may carry a wider length, so the longest of the
        'retrieved codes becomes the length again
        SetLengthToLongestCode()
    End Sub

    'Finish any grid edit and normalize the codes held in the arrays.
    Public Sub GetValuesFromForm()
        ' Does nothing while the form is hidden.
        If Not Me.Visible Then Exit Sub
        Try
            ' Ending the edit raises CellValueChanged for any pending cell, which writes it to the
            ' arrays.
            DataGridView1.EndEdit()
        Catch ex As Exception
        End Try
        ' Clears everything past mCount, then normalizes each used slot in place, trimming text
        ' and clamping symbology and rows.
        For i As Integer = mCount + 1 To MaxCodes
            ClearSlot(i)
        Next
        For i As Integer = 1 To mCount
            codedcode(i) = Trim(SafeStr(codedcode(i)))
            codedtitle(i) = Trim(SafeStr(codedtitle(i)))
            codedsymbology(i) = LegalSymbology(SafeStr(codedsymbology(i)))
            codedtoolboxrow(i) = ClampToolbox(ParseInt(codedtoolboxrow(i), 1))
            codedmilestonesrow(i) = ClampMilestonesRow(ParseInt(codedmilestonesrow(i), 1))
        Next
    End Sub

    Private Sub HandleOK()
        GetValuesFromForm()
        ' Arrays are normalized first, then passed to the same call used at load, this time with
        ' 2, before returning to the swim-lane wizard.
        MPCCodedFunctions.CurrentCodesGetSet(2, Nothing)
        Me.Hide()
        FormWizardSwimLane.Show()
    End Sub

    Private Sub HandleCancel()
        ' Returns to the wizard without the CurrentCodesGetSet call.
        Me.Hide()
        FormWizardSwimLane.Show()
    End Sub

    Private Sub HANDLECLEAR()
        ' Clearing goes ahead on any answer other than No.
        If MsgBox("Are you sure you want to clear all codes?", MsgBoxStyle.YesNo, "Project to Milestones Wizard") <> MsgBoxResult.No Then
            For i As Integer = 1 To MaxCodes
                ClearSlot(i)
            Next
            mCount = 0
            LoadGridFromArrays()
        End If
    End Sub

    Private Sub HandleHelp()
        MPCWizFns.ShowQuickHelp(Me, "Setting up swim lanes", MPCWizFns.CodeSetupHelpText(2),
            Sub()
                HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
                MPCWizFns.Showthehelp(Me)
            End Sub)
    End Sub

    Private Sub WIZOKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZOKBUTTON.Click
        HandleOK()
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        HandleCancel()
    End Sub

    Private Sub WIZCLEARBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCLEARBUTTON.Click
        HANDLECLEAR()
    End Sub

    Private Sub WIZHELPBUTTON_Click(sender As Object, e As EventArgs) Handles WIZHELPBUTTON.Click
        HandleHelp()
    End Sub

    Private Sub FormCodeDefinitions2_FormClosing(sender As Object, e As FormClosingEventArgs) _
            Handles Me.FormClosing
        ' A user close is cancelled and treated as Cancel, so the form is hidden instead of
        ' disposed; other close reasons go ahead.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            HandleCancel()
        End If
    End Sub

    Private Sub FormCodeDefinitions2_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        ' A second Load handler applies the card styling.
        MPCCardStyleD.MakeCard(Me)
    End Sub

End Class

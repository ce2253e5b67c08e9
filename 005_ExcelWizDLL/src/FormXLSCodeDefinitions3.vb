' Provides a wizard card for editing the list of swimlane codes, each with a code, a title and a
' color. The data lives in shared 1-based arrays (codedcode, codedtitle, codedcolor,
' codedsymbology), and grid row r always maps to array slot r + 1. Every add, insert, delete or
' move edits the arrays first and then rebuilds the whole grid with LoadGridFromArrays. Codes come
' from a saved code set or from the sheet's chosen code column. OK writes them back with
' CurrentCodesGetSet(2). Several Boolean guards stop programmatic grid and combo changes from
' firing the user-edit handlers.
Imports System.Drawing
Imports System.Windows.Forms

Public Class FormXLSCodeDefinitions3

#Region "Form Scope Variables"

    ''' <summary>
    ''' Upper bound on slots used in the shared arrays; add, insert and file loading all stop at
    ''' this count.
    ''' </summary>
    Private Const MaxCodes As Integer = 100

    ' Number of valid codes currently held (1..mCount).
    Private mCount As Integer

    ' Re-entrancy guard while populating the grid from the arrays.
    Private mLoadingItem As Boolean

    ' Re-entrancy guard while repopulating the code-sets combo.
    Private mLoadingCodeSets As Boolean

    ' Index in the code-sets combo before last change (to allow reset on cancel).
    Private mLastCodeSetIndex As Integer = -1

    ''' <summary>
    ''' Set while PopulateCodeField fills the code field combo, so CB_CodeField_SelectedIndexChanged
    ''' does not prompt the user or save a registry value during the refill.
    ''' </summary>
    Private mLoadingCodeField As Boolean

    ''' <summary>
    ''' Set after SetupGrid has built the columns once; LoadGridFromArrays calls SetupGrid every
    ''' time, so without this the columns would be rebuilt on each refresh.
    ''' </summary>
    Private mGridReady As Boolean

#End Region

#Region "Form Init"

    ''' <summary>
    ''' Custom colors and the grid are prepared before Getgraphicsandsetcontrols, because that call
    ''' fills the grid and needs its named columns to exist.
    ''' </summary>
    Private Sub FormCodedOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call HookCodeGridTips(DGVCodes)
        Call InitColorDialogCustomColors()
        Call MoveTheFormExcel(Me)
        Call SetupGrid()
        Call Getgraphicsandsetcontrols()
        bFormCodedSelect2Initialized = True
    End Sub

    'Refresh objects on form
    Public Sub Getgraphicsandsetcontrols()
        ' Loads the stored codes into the arrays; HandleOK later calls the same routine with 2
        ' after committing the edits.
        Call CurrentCodesGetSet(1)
        ' Packing must come before the grid load, because LoadGridFromArrays shows only slots
        ' 1..mCount.
        Call NormalizeAndPack()
        Call LoadGridFromArrays()
        Call PopulateCodeSetsCombo()
        Call PopulateCodeField()
    End Sub

    'Populate the Code Set combo box with code sets stored for this data set
    'and select the code set currently applied to this file.
    Private Sub PopulateCodeSetsCombo()
        mLoadingCodeSets = True
        Try
            Dim iSelectedCodeSet As Integer
            Dim sSelectedCodeSet As String
            ' Remembers the current name before Clear so the same set can be selected again after
            ' the refill; appending "" turns a Nothing selection into an empty string.
            sSelectedCodeSet = Trim(CStr(CBCodeSets.SelectedItem) & "")
            CBCodeSets.Items.Clear()
            GetListOfCodedSavedSets()
            Dim iNumCodedSavedSets As Integer = CountOfCodedSavedSets()
            For iSelectedCodeSet = 1 To iNumCodedSavedSets
                Dim sCodeSetName As String = CodedSavedSetName(iSelectedCodeSet)
                ' Sets with a blank name are skipped, so a combo index need not match the
                ' saved-set number.
                If Len(sCodeSetName) > 0 Then
                    CBCodeSets.Items.Add(sCodeSetName)
                End If
            Next iSelectedCodeSet
            If Len(sSelectedCodeSet) > 0 Then
                iSelectedCodeSet = CBCodeSets.FindStringExact(sSelectedCodeSet)
                If iSelectedCodeSet >= 0 Then
                    CBCodeSets.SelectedIndex = iSelectedCodeSet
                End If
            End If
            ' Recorded so that a declined switch in CBCodeSets_SelectedIndexChanged can return to
            ' this index; with no match it stays at -1.
            mLastCodeSetIndex = CBCodeSets.SelectedIndex
        Catch ex As Exception
            Call Logerrormessage("E1", "FormXLSCodeDefinitions3.PopulateCodeSetsCombo")
        Finally
            mLoadingCodeSets = False
        End Try
    End Sub

    Private Sub CBCodeSets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBCodeSets.SelectedIndexChanged
        ' Skips changes made by PopulateCodeSetsCombo and by the restore below, so neither of them
        ' asks for confirmation.
        If mLoadingCodeSets Then Exit Sub
        Dim sSelectedCodeSet As String
        sSelectedCodeSet = Trim(CStr(CBCodeSets.SelectedItem) & "")
        If Len(sSelectedCodeSet) = 0 Then
            mLastCodeSetIndex = CBCodeSets.SelectedIndex
            Exit Sub
        End If
        If MsgBox("Are you sure you want to discard the" & _
                  " current codes and retrieve " & sSelectedCodeSet & _
                  " ?", MsgBoxStyle.YesNo, "Message from Milestones") = MsgBoxResult.No Then
            ' The guard is raised around the restore because setting SelectedIndex fires this
            ' handler again; restoring -1 leaves the combo with no selection.
            mLoadingCodeSets = True
            CBCodeSets.SelectedIndex = mLastCodeSetIndex
            mLoadingCodeSets = False
            Exit Sub
        End If
        mLastCodeSetIndex = CBCodeSets.SelectedIndex
        ' Replaces the array contents with the chosen set, and the pack then drops any blank
        ' entries before the grid is rebuilt.
        Call FilterGetSetGet(1, sSelectedCodeSet)
        Call NormalizeAndPack()
        Call LoadGridFromArrays()
    End Sub

#End Region

#Region "Grid Setup"

    ' Build the grid columns once.
    Private Sub SetupGrid()
        If mGridReady Then Exit Sub
        Try
            With DGVCodes
                .AutoGenerateColumns = False
                .Columns.Clear()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .RowHeadersVisible = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                Dim colColor As New DataGridViewTextBoxColumn()
                colColor.Name = "colColor"
                colColor.HeaderText = "Color"
                ' Read-only so the cell never enters text edit mode; clicks on it are handled in
                ' DGVCodes_CellClick and DGVCodes_CellMouseDown.
                colColor.ReadOnly = True
                colColor.Width = 60
                colColor.HeaderCell.ToolTipText = "Click a color cell to choose a color. Right-click it to pick a color from anywhere on the screen."
                Dim colCode As New DataGridViewTextBoxColumn()
                colCode.Name = "colCode"
                colCode.HeaderText = "Code"
                colCode.Width = 130
                Dim colTitle As New DataGridViewTextBoxColumn()
                colTitle.Name = "colTitle"
                colTitle.HeaderText = "Swimlane Title"
                ' Title fills the remaining width, while the color and code columns keep fixed
                ' widths.
                colTitle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns.AddRange(New DataGridViewColumn() {colColor, colCode, colTitle})
            End With
            mGridReady = True
        Catch ex As Exception
            Call Logerrormessage("E1", "SetupGrid")
        End Try
    End Sub

#End Region

#Region "Color Helpers"

    ' Load the user's saved custom colors into the color dialog.
    Private Sub InitColorDialogCustomColors()
        Try
            ' The array has 34 entries (indexes 0..33); only 1..25 are filled from the saved
            ' colors, and the rest stay 0. Any failure leaves the dialog's default custom colors.
            Dim aColors(33) As Integer
            With objMilestonesTemp
                For iColor As Integer = 1 To 25
                    aColors(iColor) = .getMilestonesColor(iColor)
                Next iColor
            End With
            ColorDialog1.CustomColors = aColors
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Array / Grid Synchronisation"

    ' Pack any non-empty entries down to the front of the arrays and set mCount.
    ' Any blank rows in the middle of the list are removed at this point.
    Private Sub NormalizeAndPack()
        ' iOut never passes iIn, so each copy goes to a slot already read or to the current one.
        ' Example: slots 1="A", 2="", 3="B" become 1="A", 2="B", mCount = 2, and slots 3..100 are
        ' cleared.
        Dim iOut As Integer = 0
        For iIn As Integer = 1 To MaxCodes
            Dim sCode As String = Trim(SafeStr(codedcode(iIn)))
            ' Blank or whitespace-only codes are dropped, together with their title, color and
            ' symbology.
            If Len(sCode) > 0 Then
                iOut = iOut + 1
                codedcode(iOut) = sCode
                codedtitle(iOut) = Trim(SafeStr(codedtitle(iIn)))
                codedcolor(iOut) = codedcolor(iIn)
                codedsymbology(iOut) = CInt(SafeStr(codedsymbology(iIn)))
            End If
        Next iIn
        mCount = iOut
        Dim iNum As Integer
        ' Clears every slot after the last packed entry, so stale values cannot show up again when
        ' mCount grows later.
        For iNum = mCount + 1 To MaxCodes
            Call ClearSlot(iNum)
        Next iNum
    End Sub

    Private Sub ClearSlot(ByVal n As Integer)
        ' Resets a slot to an empty code and title, a white color and symbology 1; callers that
        ' add a code then set the color and text they need.
        codedcode(n) = ""
        codedtitle(n) = ""
        codedcolor(n) = Color.White.ToArgb
        codedsymbology(n) = 1
    End Sub

    ''' <summary>
    ''' Turns a Nothing array element into an empty string so Trim, Len and grid cell values never
    ''' get Nothing.
    ''' </summary>
    Private Function SafeStr(ByVal o As Object) As String
        If o Is Nothing Then
            SafeStr = ""
        Else
            SafeStr = CStr(o)
        End If
    End Function

    ' Rebuild the data grid from the code arrays.
    Private Sub LoadGridFromArrays()
        Call SetupGrid()
        ' Raised while rows are rebuilt so CellEndEdit and SelectionChanged ignore the churn;
        ' UpdateButtons runs once at the end instead.
        mLoadingItem = True
        Try
            With DGVCodes
                .Rows.Clear()
                Dim iEntry As Integer
                For iEntry = 1 To mCount
                    Dim r As Integer = .Rows.Add()
                    .Rows(r).Cells("colCode").Value = SafeStr(codedcode(iEntry))
                    ' Fills a blank title in the array with the code before the title cell is
                    ' written, so the grid and the arrays show the same default.
                    Call EchoCodeAsTitle(iEntry)
                    .Rows(r).Cells("colTitle").Value = SafeStr(codedtitle(iEntry))
                    Call SetRowColor(r, codedcolor(iEntry))
                Next iEntry
            End With
        Catch ex As Exception
            Call Logerrormessage("E1", "LoadGridFromArrays")
        Finally
            mLoadingItem = False
        End Try
        Call UpdateButtons()
    End Sub

    Private Sub SetRowColor(ByVal rowIndex As Integer, ByVal argb As Integer)
        Try
            Dim c As Color = Color.FromArgb(argb)
            With DGVCodes.Rows(rowIndex).Cells("colColor")
                .Style.BackColor = c
                ' Selection color is set too, because with full-row selection the selected row's
                ' swatch would otherwise be covered by the highlight.
                .Style.SelectionBackColor = c
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Zero-based grid index of the selected row; it falls back to CurrentRow and returns -1 when
    ''' neither exists.
    ''' </summary>
    Private ReadOnly Property SelRow() As Integer
        Get
            Try
                If DGVCodes.SelectedRows.Count > 0 Then
                    Return DGVCodes.SelectedRows(0).Index
                End If
            Catch ex As Exception
            End Try
            If DGVCodes.CurrentRow Is Nothing Then
                Return -1
            Else
                Return DGVCodes.CurrentRow.Index
            End If
        End Get
    End Property

    Private Sub SelectRow(ByVal rowIndex As Integer)
        If rowIndex >= 0 AndAlso rowIndex < DGVCodes.Rows.Count Then
            Try
                ' Setting CurrentCell moves the full-row selection as well, which raises
                ' SelectionChanged and updates the buttons.
                DGVCodes.CurrentCell = DGVCodes.Rows(rowIndex).Cells("colCode")
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub UpdateButtons()
        ' Example with mCount = 3: a selection of row 2 enables Move Up but not Move Down (2 < 2
        ' fails), and row 0 enables Move Down but not Move Up.
        Dim cr As Integer = SelRow
        BTNaddcode.Enabled = (mCount < MaxCodes)
        BTNinsertcode.Enabled = (mCount < MaxCodes) AndAlso (cr >= 0)
        BTNdeletecode.Enabled = (cr >= 0)
        BTNmoveup.Enabled = (cr > 0)
        BTNMoveDown.Enabled = (cr >= 0) AndAlso (cr < mCount - 1)
    End Sub

#End Region

#Region "Grid Editing"

    Private Sub DGVCodes_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGVCodes.CellEndEdit
        If mLoadingItem Then Exit Sub
        Dim i As Integer = e.RowIndex
        ' Grid row i maps to array slot i + 1; rows at or past mCount have no slot.
        If i < 0 OrElse i >= mCount Then Exit Sub
        ' The old code is read before the arrays are overwritten, so a title that only echoed the
        ' old code can be recognised.
        Dim sPrevCode As String = Trim(SafeStr(codedcode(i + 1)))
        codedcode(i + 1) = SafeStr(DGVCodes.Rows(i).Cells("colCode").Value)
        codedtitle(i + 1) = SafeStr(DGVCodes.Rows(i).Cells("colTitle").Value)
        Try
            If DGVCodes.Columns(e.ColumnIndex).Name = "colCode" Then
                Dim sNewTitle As String = Trim(SafeStr(codedtitle(i + 1)))
                ' A title that is blank or equal to the old code (ignoring case) follows the new
                ' code. Example: code and title "Q1", code edited to "Q2", title becomes "Q2"; a
                ' title such as "Phase" is kept.
                If Len(sNewTitle) < 1 OrElse String.Equals(sNewTitle, sPrevCode, StringComparison.OrdinalIgnoreCase) Then
                    codedtitle(i + 1) = ""
                    Call EchoCodeAsTitle(i + 1)
                    ' Guard raised so that writing the title cell does not run this handler again.
                    mLoadingItem = True
                    Try
                        DGVCodes.Rows(i).Cells("colTitle").Value = SafeStr(codedtitle(i + 1))
                    Finally
                        mLoadingItem = False
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' Show code as swimlane title by default if the latter is not shown explicitly.
    Private Sub EchoCodeAsTitle(ByVal n As Integer)
        Try
            ' Only an empty title is replaced; the code is trimmed before it is copied.
            If Len(Trim(SafeStr(codedtitle(n)))) < 1 Then
                codedtitle(n) = Trim(SafeStr(codedcode(n)))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DGVCodes_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGVCodes.CellClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If DGVCodes.Columns(e.ColumnIndex).Name <> "colColor" Then Exit Sub

        Dim r As Integer = e.RowIndex
        ' Rows past mCount have no array slot, so no color is chosen for them.
        If r >= mCount Then Exit Sub

        Call ChooseColorForRow(r)
    End Sub

    ' Open the shared color palette for the given grid row, anchored just below
    ' the swatch cell the user clicked, and apply the result.
    Private Sub ChooseColorForRow(ByVal r As Integer)
        Try
            Dim colColorIndex As Integer = DGVCodes.Columns("colColor").Index
            ' The cell rectangle is changed from grid coordinates to screen coordinates so the
            ' palette can be placed next to the swatch.
            Dim anchor As Rectangle = DGVCodes.RectangleToScreen( _
                DGVCodes.GetCellDisplayRectangle(colColorIndex, r, True))

            ' Preselect the color currently assigned to this row, if any.
            Dim current As Color = Color.FromArgb(codedcolor(r + 1))

            ' A result with no value means the picker was dismissed, and the row keeps its color.
            Dim choice As Color? = XLSColorPalette.Pick(DGVCodes, anchor, current, objMilestonesTemp)
            If Not choice.HasValue Then Exit Sub

            codedcolor(r + 1) = choice.Value.ToArgb
            Call SetRowColor(r, codedcolor(r + 1))
        Catch ex As Exception
            'Non-fatal.
        End Try
    End Sub

    ' A right-click on a color cell selects it and opens the color picker for that row.
    Private Sub DGVCodes_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DGVCodes.CellMouseDown
        If e.Button <> MouseButtons.Right Then Exit Sub
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If DGVCodes.Columns(e.ColumnIndex).Name <> "colColor" Then Exit Sub
        Dim r As Integer = e.RowIndex
        If r >= mCount Then Exit Sub
        Try
            ' The clicked row is made current before the picker opens, so the row under the
            ' pointer is the selected one.
            DGVCodes.CurrentCell = DGVCodes.Rows(r).Cells(e.ColumnIndex)
        Catch ex As Exception
        End Try
        Call ChooseColorForRow(r)
    End Sub

    Private Sub DGVCodes_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DGVCodes.SelectionChanged
        ' Ignores selection changes raised while the grid is rebuilt; LoadGridFromArrays updates
        ' the buttons itself afterwards.
        If mLoadingItem Then Exit Sub
        Call UpdateButtons()
    End Sub

#End Region

#Region "Row Management Buttons"

    ' Add empty row at the End.
    Private Sub BTNaddcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNaddcode.Click
        If mCount >= MaxCodes Then
            Call DoStandardMessageBox("The maximum of " & MaxCodes & " codes has been reached.")
            Exit Sub
        End If
        mCount += 1
        Call ClearSlot(mCount)
        ' New codes get a default color from their position, so consecutive lanes differ without
        ' the user picking one.
        codedcolor(mCount) = AutoColor(mCount)
        Call LoadGridFromArrays()
        ' The new entry is in slot mCount, which is grid row mCount - 1.
        Call SelectRow(mCount - 1)
    End Sub

    ' Insert empty row at current position.
    Private Sub BTNinsertcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNinsertcode.Click
        Dim i As Integer = SelRow
        If i < 0 Then Exit Sub
        If mCount >= MaxCodes Then
            Call DoStandardMessageBox("The maximum of " & MaxCodes & " codes has been reached.")
            Exit Sub
        End If
        ' Grid row i is array slot k = i + 1, and the new blank entry goes there.
        Dim k As Integer = i + 1
        ' Shifts from the top down so no entry is overwritten before it moves. Example with mCount
        ' = 3 and i = 1: slot 3 moves to 4 and slot 2 to 3, then slot 2 is cleared. The check
        ' above keeps n + 1 within MaxCodes.
        For n As Integer = mCount To k Step -1
            codedcode(n + 1) = codedcode(n)
            codedtitle(n + 1) = codedtitle(n)
            codedcolor(n + 1) = codedcolor(n)
            codedsymbology(n + 1) = codedsymbology(n)
        Next n
        mCount += 1
        Call ClearSlot(k)
        codedcolor(k) = AutoColor(k)
        Call LoadGridFromArrays()
        ' The blank entry now sits at grid row i, so that row is selected again.
        Call SelectRow(i)
    End Sub

    ' Delete row at current position.
    Private Sub BTNdeletecode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNdeletecode.Click
        Dim i As Integer = SelRow
        If i < 0 Then Exit Sub
        ' Slots after the deleted slot i + 1 move down one place; deleting the last row runs no
        ' iterations.
        For n As Integer = i + 1 To mCount - 1
            codedcode(n) = codedcode(n + 1)
            codedtitle(n) = codedtitle(n + 1)
            codedcolor(n) = codedcolor(n + 1)
            codedsymbology(n) = codedsymbology(n + 1)
        Next n
        Call ClearSlot(mCount)
        mCount -= 1
        Call LoadGridFromArrays()
        If mCount > 0 Then
            ' Keeps the selection at the same position, or on the new last row. Example: mCount =
            ' 3, delete row 2, then row 1 is selected.
            Call SelectRow(Math.Min(i, mCount - 1))
        End If
    End Sub

    ' Move code up one step in array (and grid).
    Private Sub BTNmoveup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNmoveup.Click
        Dim i As Integer = SelRow
        If i <= 0 OrElse i >= mCount Then Exit Sub
        ' Grid row i is slot i + 1, and it is swapped with slot i, the row above.
        Call SwapCodes(i + 1, i)
        Call LoadGridFromArrays()
        Call SelectRow(i - 1)
        Call UpdateButtons()
    End Sub

    ' Move code down one step in array (and grid).
    Private Sub BTNMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNMoveDown.Click
        Dim i As Integer = SelRow
        If i < 0 OrElse i >= mCount - 1 Then Exit Sub
        ' Swaps slot i + 1 with slot i + 2, the row below; the guard above stops this on the last
        ' row.
        Call SwapCodes(i + 1, i + 2)
        Call LoadGridFromArrays()
        Call SelectRow(i + 1)
        Call UpdateButtons()
    End Sub

    ''' <summary>
    ''' Exchanges all four parallel entries of two slots so each code keeps its own title, color and
    ''' symbology.
    ''' </summary>
    Private Sub SwapCodes(ByVal a As Integer, ByVal b As Integer)
        Dim sTmp As Object = codedcode(a)
        codedcode(a) = codedcode(b)
        codedcode(b) = CStr(sTmp)
        Dim sTmpT As Object = codedtitle(a)
        codedtitle(a) = codedtitle(b)
        codedtitle(b) = CStr(sTmpT)
        Dim lTmpC As Integer = codedcolor(a)
        codedcolor(a) = codedcolor(b)
        codedcolor(b) = lTmpC
        Dim iTmpS As Object = codedsymbology(a)
        codedsymbology(a) = codedsymbology(b)
        codedsymbology(b) = CInt(iTmpS)
    End Sub

#End Region

#Region "Load & Remove Codes"

    ' Add the codes used in the sheet's code column, to allow the user to consolidate their codes.
    Private Sub BTNGetFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNGetFromFile.Click

        ' iGroupCode holds the code column index. If this is 0 then the selection
        ' from that combobox has not been made. Check that this is done.
        If iGroupCode = 0 Then
            MsgBox("Choose a code field first.", MsgBoxStyle.OkOnly, _
                   Title:="Message from Milestones")
            Exit Sub
        End If

        ' Yes clears before loading; No keeps the current codes, and LoadCodesFromFile then adds
        ' only codes not already listed.
        If mCount > 0 Then
            Dim sCodeField As String = Trim(CB_CodeField.Text & "")
            If MsgBox("Clear the current codes and reload them from the " & sCodeField & " column?" & vbCrLf & vbCrLf & _
                      "No keeps the current codes and adds only the new values.", _
                      MsgBoxStyle.YesNo, Title:="Message from Milestones") = MsgBoxResult.Yes Then
                Call ClearAllCodes()
            End If
        End If

        ' Returns only the number of codes added, so 0 covers both an empty column and a column
        ' whose codes are all already listed.
        Dim iCount As Integer = LoadCodesFromFile()
        If iCount = 0 Then
            MsgBox("No new codes were found in the file.", MsgBoxStyle.OkOnly, _
                   Title:="Message from Milestones")
        End If
    End Sub

    ' Load codes from the file, adding new ones and ignoring those that are already present.
    Private Function LoadCodesFromFile() As Integer
        'Get the current Milestones range
        Try
            ' Refreshes the sheet range before rows are read; a failure keeps the previous
            ' CurrentRange.
            CurrentRange = RetrieveRange()
        Catch ex As Exception
        End Try

        ' Case-insensitive set of codes already listed, so "North" and "north" count as one code.
        Dim oExisting As New System.Collections.Generic.HashSet(Of String)( _
            StringComparer.OrdinalIgnoreCase)
        Dim iExisting As Integer
        For iExisting = 1 To mCount
            oExisting.Add(Trim(SafeStr(codedcode(iExisting))))
        Next iExisting

        Dim iAdded As Integer = 0
        Dim iRow As Integer
        ' Scans sheet rows 1..Lastrow. Example: with "North" listed and rows "north", "South",
        ' "South", only "South" is added and 1 is returned.
        For iRow = 1 To Lastrow
            Dim sCode As String = ""
            Try
                sCode = XLSCodeValueForRow(iRow)
            Catch ex As Exception
            End Try
            If Len(sCode) < 1 Then Continue For
            If oExisting.Contains(sCode) Then Continue For
            ' Loading stops once MaxCodes is reached, and any remaining rows are ignored.
            If mCount >= MaxCodes Then Exit For
            ' The code is added to the set too, so repeats later in the column are skipped.
            oExisting.Add(sCode)
            mCount += 1
            Call ClearSlot(mCount)
            codedcode(mCount) = sCode
            ' A file code also becomes its own title, which the user can then change in the grid.
            codedtitle(mCount) = sCode
            codedcolor(mCount) = AutoColor(mCount)
            iAdded = iAdded + 1
        Next iRow

        Call LoadGridFromArrays()
        Return iAdded
    End Function

    ' Remove all codes.
    Private Sub ClearAllCodes()
        Dim iNum As Integer
        ' Every slot is cleared, not only 1..mCount, so the arrays are fully reset.
        For iNum = 1 To MaxCodes
            Call ClearSlot(iNum)
        Next iNum
        mCount = 0
        Call LoadGridFromArrays()
    End Sub

#End Region

#Region "Code Field Combo"

    'Fill the code field combo with the sheet's column headers, select the saved
    'code field and set iGroupCode (the active code field) from it.
    Private Sub PopulateCodeField()
        mLoadingCodeField = True
        Try
            Try
                CurrentRange = RetrieveRange()
            Catch ex As Exception
            End Try

            CB_CodeField.Items.Clear()
            For Each HeaderName As String In SheetHeaderNames()
                CB_CodeField.Items.Add(HeaderName)
            Next HeaderName
            ' Outline parent fields are added after the sheet headers, so they appear after the
            ' header names in the combo.
            Call XLSAddOutlineParentFields(CB_CodeField)

            ' Restores the code field saved in the registry; the default "-1" is passed when no
            ' setting exists.
            XLSSelectCodeField(CB_CodeField, Getregistrysettinginteger("swimgroupcode", "-1"))
            iGroupCode = XLSCodeFieldIndexFromCombo(CB_CodeField)
        Catch ex As Exception
            Call Logerrormessage("E1", "PopulateCodeField")
        Finally
            mLoadingCodeField = False
        End Try
    End Sub

    'The code field has changed. Check whether the user needs to clear existing codes
    ' and load those from the new code field.
    Private Sub CB_CodeField_SelectedIndexChanged( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CB_CodeField.SelectedIndexChanged
        If mLoadingCodeField Then Exit Sub
        If CB_CodeField.SelectedIndex < 0 Then Exit Sub
        ' The new field is saved and applied before the user is asked, so it stays chosen even if
        ' the user then declines to load codes.
        Saveregistrysetting("swimgroupcode", CStr(XLSCodeFieldSaveIndex(CB_CodeField)))
        iGroupCode = XLSCodeFieldIndexFromCombo(CB_CodeField)

        Dim sCodeField As String = Trim(CB_CodeField.Text & "")
        If mCount > 0 Then
            ' When codes exist, No keeps them; when the list is empty, the user is still asked
            ' before the column is read.
            If MsgBox("Clear the current codes and load the codes from the " & sCodeField & " column?", _
                      MsgBoxStyle.YesNo, Title:="Message from Milestones") = MsgBoxResult.No Then Exit Sub
            Call ClearAllCodes()
        ElseIf MsgBox("Load the codes from the " & sCodeField & " column?", _
                      MsgBoxStyle.YesNo, Title:="Message from Milestones") = MsgBoxResult.No Then
            Exit Sub
        End If

        If LoadCodesFromFile() = 0 Then
            MsgBox("No codes were found in the " & sCodeField & " column.", _
                   MsgBoxStyle.OkOnly, Title:="Message from Milestones")
        End If
    End Sub

#End Region

#Region "Auto Color"

    ' Default color for the n-th swimlane.
    Private Function AutoColor(ByVal n As Integer) As Integer
        ' Passes n on to SwimLaneAutoColor, which gives the add, insert and file-load paths the
        ' same default color for a position.
        AutoColor = SwimLaneAutoColor(n)
    End Function

#End Region

#Region "OK / Cancel / Help"

    Private Sub BTNClearCodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNClearCodes.Click
        ' With no codes there is nothing to discard, so no question is shown.
        If mCount < 1 Then Exit Sub
        If MsgBox("Discard the current codes?", MsgBoxStyle.YesNo, _
                  Title:="Message from Milestones") = MsgBoxResult.No Then Exit Sub
        Call ClearAllCodes()
    End Sub

    'Manage code sets
    Private Sub BTNManageSets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNManageSets.Click
        ' Edits are committed first so the set manager works on the codes as they are shown now.
        Call CommitGridToArrays()
        Using frm As New FormXLSManagedCodeSets
            frm.ShowDialog(Me)
        End Using
        ' The dialog may have changed the arrays or the saved sets, so the grid and the set list
        ' are rebuilt from them.
        Call NormalizeAndPack()
        Call LoadGridFromArrays()
        Call PopulateCodeSetsCombo()
    End Sub

    Private Sub CommitGridToArrays()
        Try
            ' Ends any open cell edit, so CellEndEdit copies the pending value into the arrays
            ' before they are trimmed.
            DGVCodes.EndEdit()
        Catch ex As Exception
        End Try
        Dim iNum As Integer
        ' Slots past mCount are cleared and slots up to mCount are trimmed; unlike
        ' NormalizeAndPack, blank codes in between are kept.
        For iNum = mCount + 1 To MaxCodes
            Call ClearSlot(iNum)
        Next iNum
        For iNum = 1 To mCount
            codedcode(iNum) = Trim(SafeStr(codedcode(iNum)))
            codedtitle(iNum) = Trim(SafeStr(codedtitle(iNum)))
        Next iNum
    End Sub

    ' Keep the changes and close the card.
    Private Sub HandleOK()
        ' A closed or hidden card does not commit or store again.
        If Not Me.Visible Then Exit Sub
        Call CommitGridToArrays()
        ' Stores the committed arrays; HandleCancel skips this call and only moves on to the next
        ' card.
        Call CurrentCodesGetSet(2)
        Call ShowNextXLSForm(FormXLSWizardSwimLanex, Me)
    End Sub

    ' Close the card without storing the codes.
    Private Sub HandleCancel()
        Call ShowNextXLSForm(FormXLSWizardSwimLanex, Me)
    End Sub

    Private Sub WIZOKBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZOKBUTTON.Click
        HandleOK()
    End Sub

    ' Divert the system "Close" (X) button to the same logic as Cancel, so the
    ' card is not silently torn down.
    Private Sub HandleTitleBarClose(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only a user close is cancelled and turned into HandleCancel; closes for other reasons go
        ' ahead.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            HandleCancel()
        End If
    End Sub

    Private Sub WIZCANCELBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZCANCELBUTTON.Click
        HandleCancel()
    End Sub

    Private Sub WIZHELPBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZHELPBUTTON.Click
        Call ShowQuickHelp(Me, "Setting up swim lanes", CodeSetupHelpText(3), Nothing)
    End Sub

    Private Sub FormXLSCodeDefinitions3_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        ' A second Load handler, which gives the form its card style.
        Call XLSCardStyle.MakeCard(Me)
    End Sub

#End Region

End Class

Public Class FormXLSRefreshOptions

    ' The refresh setup page. It asks which worksheet holds the updated data
    ' and the options of a refresh, and hands the choices back to the caller.

    Public SelectedSheet As String = ""

    ' The caller reads these back after the refresh button is clicked.
    ' RefreshKey is the column the chart symbols were built or tagged with.
    ' The text and note choices come from FormXLSRefreshTextOptions.
    Public RefreshKey As String = "UniqueID"
    Public RefreshSymbolText As Boolean = False
    Public RefreshTextUseTags As Boolean = False
    Public StartTextCol1 As Integer
    Public StartTextCol2 As Integer
    Public StartTextCol3 As Integer
    Public FinishTextCol1 As Integer
    Public FinishTextCol2 As Integer
    Public FinishTextCol3 As Integer
    Public RefreshSymbolNotes As Boolean = False
    Public RefreshNoteUseTags As Boolean = False
    Public StartNoteCol As Integer
    Public FinishNoteCol As Integer
    ' Tagged columns: re-read every column the chart was tagged with when it
    ' was built.
    Public RefreshTaggedColumns As Boolean = False
    ' Reset date range: set the chart's date range again from the refreshed
    ' dates.
    Public RefreshResetDates As Boolean = False
    ' Highlight changed dates: mark the symbols whose dates moved.
    Public HighlightChangedDates As Boolean = False
    ' Untagged milestones: list the chart's symbols that carry no tag, since
    ' they can not be matched to a spreadsheet row.
    Public ReportUntaggedMilestones As Boolean = False
    ' Percent complete: read percent complete from each row, optionally for
    ' individual bars and symbols. PercentCol is the column picked, zero when
    ' none is picked.
    Public RefreshPercentComplete As Boolean = False
    Public SetIndividualPercentComplete As Boolean = False
    Public PercentCol As Integer = 0
    ' Refresh only the rows selected in Excel, and leave the rows Excel is
    ' hiding alone.
    Public RefreshOnlySelectedRange As Boolean = False
    Public RefreshOnlyVisibleRows As Boolean = False
    ' Handle slips: mark the symbols whose dates the refresh moved.
    Public HandleSlips As Boolean = False

    Private Sub FormXLSRefreshOptions_Load(
    sender As Object, e As EventArgs) Handles MyBase.Load
        XLSCardStyle.MakeCard(Me)
        ' ENTER clicks the refresh button and ESCAPE the cancel button.
        Me.AcceptButton = WIZFINISHBUTTON
        Me.CancelButton = WIZCANCELBUTTON
        Try
            ' A failure to position the form is ignored, and loading goes on.
            MoveTheFormExcel(Me)
        Catch ex As Exception
        End Try
        ' This keeps SelectedIndexChanged from activating sheets and refilling the combos on every
        ' pick during the fill. PopulateRefreshCombos runs once afterwards.
        mLoadingSheet = True
        Try
            Sheets.Items.Clear()
            Dim Selected As String = ""
            Try
                ' If there is no working sheet, Selected stays empty and the first sheet is
                ' picked.
                Selected = CStr(WorkingSheet().Name)
            Catch orAnError As Exception
            End Try
            For Each ws In WorkingWorkbook().Worksheets
                Sheets.Items.Add(CStr(ws.Name))
            Next
            If Sheets.Items.Count > 0 Then
                If Len(Selected) > 0 AndAlso
                Sheets.Items.Contains(Selected) Then
                    Sheets.SelectedItem = Selected
                Else
                    Sheets.SelectedIndex = 0
                End If
                ' PopulateRefreshCombos reads the active sheet, so the picked sheet is activated.
                WorkingWorkbook().Worksheets(CStr(Sheets.SelectedItem)).Activate()
            End If
        Catch orAnError As Exception
        Finally
            mLoadingSheet = False
        End Try
        ' The combos are filled before the checks are restored.
        PopulateRefreshCombos()
        RestoreRefreshChecks()
        ' The enable states are set explicitly here because CheckedChanged fires only when a
        ' restored value differs from the designer default.
        EnableDialogButtons()
        UpdatePercentOptions()
    End Sub

    Private Sub WIZHELPBUTTON_Click(sender As Object, e As EventArgs) Handles WIZHELPBUTTON.Click
    End Sub

    ' Set while the sheet list is being filled, so the picks made then are
    ' not acted on.
    Private mLoadingSheet As Boolean

    ' The working sheet's column titles as the refresh combos list them.
    Private mRefreshHeaders As New List(Of String)

    Private Sub Sheets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Sheets.SelectedIndexChanged
        If mLoadingSheet Then Exit Sub
        Try
            Dim s As String = CStr(Sheets.SelectedItem)
            If Len(s) > 0 Then
                RememberWorkingSheet(s)
                ' PopulateRefreshCombos reads the active sheet, so the picked sheet must be
                ' activated first.
                WorkingWorkbook().Worksheets(s).Activate()
            End If
        Catch orAnError As Exception
        End Try
        ' This runs even if activation failed, and then lists whatever sheet is active.
        PopulateRefreshCombos()
    End Sub

    ' Reads the active sheet's column titles and fills the refresh combos:
    ' the column to refresh with and the percent complete column.
    Private Sub PopulateRefreshCombos()
        ' A new list is made before reading, so a failed read leaves it empty. The combos then
        ' hold only "none".
        mRefreshHeaders = New List(Of String)()
        Try
            Dim usedRange = XLSCommonFunctions.CommonExcelObject.ActiveSheet.UsedRange
            Dim nc As Integer = CInt(usedRange.Columns.Count)
            Dim rowData = usedRange.Rows(1).Value
            ' A single-cell UsedRange returns its value as a scalar rather than a 2-D array, so
            ' indexing it would fail. Appending "" turns an empty cell into "".
            If nc <= 1 Then
                mRefreshHeaders.Add(CStr(rowData & ""))
            Else
                For j As Integer = 1 To nc
                    ' For several cells, Value is a 1-based 2-D array, so row 1 is read as (1, j).
                    Dim v = rowData(1, j)
                    mRefreshHeaders.Add(If(v Is Nothing, "", CStr(v)))
                Next
            End If
        Catch ex As Exception
        End Try
        ' Slot 0 of the mapping is the key column and slot 4 is the percent column.
        Dim cols = Split(GetRegistrySetting("ExcelColumns", ""), ",")
        FillRefreshCombo(CBRefreshwith, "RefreshOpt_key", MapCol(cols, 0), True)
        FillRefreshCombo(CBPercentCompleteField, "RefreshOpt_pct", MapCol(cols, 4), False)
        ' The Symbol text and notes customize screen lists the same working
        ' sheet columns, so it gets them too.
        FormXLSRefreshTextOptions.Instance.Prepare(mRefreshHeaders, cols)
    End Sub

    Friend Shared Function MapCol(cols As String(), slot As Integer) As Integer
        ' A missing setting or a short list gives 0, which selects "none".
        If cols IsNot Nothing AndAlso slot >= 0 AndAlso slot <= UBound(cols) Then
            Return SmartStringToInt(cols(slot), 0)
        End If
        Return 0
    End Function

    ' Fills a combo with "none" and the headers, then opens it on the regkey
    ' value: the remembered choice, else the mapped column. When no column is
    ' mapped, autodetectUID selects the Unique ID column when the sheet has
    ' one.
    Friend Shared Sub FillHeaderCombo(cb As ComboBox, headers As List(Of String),
    regkey As String, mappedCol As Integer, autodetectUID As Boolean)
        cb.Items.Clear()
        cb.Items.Add("none")
        For Each h In headers
            cb.Items.Add(h)
        Next
        ' The "" guards against the setting coming back as Nothing.
        Dim saved As String = Trim(GetRegistrySetting(regkey, "") & "")
        If Len(saved) > 0 Then
            For i = 0 To cb.Items.Count - 1
                Dim item As String = CStr(cb.Items(i))
                ' Both sides go through FixedUpText. A saved text that matches no item falls
                ' through to the mapped column.
                If FixedUpText(item) = FixedUpText(saved) Then
                    cb.SelectedIndex = i
                    Exit Sub
                End If
            Next
        End If
        Dim c As Integer = 0
        ' Combo index equals the 1-based column number, because "none" sits at index 0. A mapped
        ' column outside the header count is ignored and autodetect is tried instead.
        If mappedCol >= 1 AndAlso mappedCol <= headers.Count Then
            c = mappedCol
        ElseIf autodetectUID Then
            c = DetectUniqueIDColumn(headers)
        End If
        If c >= 0 AndAlso c < cb.Items.Count Then cb.SelectedIndex = c
    End Sub

    Private Sub FillRefreshCombo(cb As ComboBox, regkey As String, mappedCol As Integer, autodetectUID As Boolean)
        FillHeaderCombo(cb, mRefreshHeaders, regkey, mappedCol, autodetectUID)
    End Sub

    Friend Shared Function DetectUniqueIDColumn(headers As List(Of String)) As Integer
        For i = 0 To headers.Count - 1
            Select Case FixedUpText(headers(i))
                Case "uniqueid", "taskid", "uid", "id"
                    ' The +1 matches the combo layout, where "none" is index 0. For example,
                    ' headers {"Name", "ID"} give 2, and 0 means no match.
                    Return i + 1
            End Select
        Next
        Return 0
    End Function

    Private Sub SaveRefreshOptions()
        Try
            ' The combo text can be typed in, so save the live text.
            SaveRegistrySetting("RefreshOpt_key", CBRefreshwith.Text)
            SaveRegistrySetting("RefreshOpt_pct", CBPercentCompleteField.Text)
            SaveRegistrySetting("RefreshOpt_textAndNotes", If(CHKRefreshTextAndNotes.Checked, "1", "0"))
            SaveRegistrySetting("RefreshOpt_taggedColumns", If(CHKRefreshAllColumns.Checked, "1", "0"))
            SaveRegistrySetting("RefreshOpt_resetDates", If(CHKResetDates.Checked, "1", "0"))
            SaveRegistrySetting("RefreshOpt_highlightChanged", If(CHKHighlightchangeddates.Checked, "1", "0"))
            SaveRegistrySetting("RefreshOpt_reportUntagged", If(CHKReportTasksNotTagged.Checked, "1", "0"))
            SaveRegistrySetting("RefreshOpt_refreshPC", If(CHKRefreshPC.Checked, "1", "0"))
            SaveRegistrySetting("RefreshOpt_individualPC", If(CHKSetIndividualPercentComplete.Checked, "1", "0"))
            SaveRegistrySetting("RefreshOpt_selectedRange", If(Refreshselectedrange.Checked, "1", "0"))
            SaveRegistrySetting("RefreshOpt_visibleRows", If(CHKRefreshVisibleRows.Checked, "1", "0"))
            SaveRegistrySetting("RefreshOpt_handleSlips", If(CHKHandleSlips.Checked, "1", "0"))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RestoreRefreshChecks()
        Try
            Dim s As String = GetRegistrySetting("RefreshOpt_textAndNotes", "")
            ' If the combined key has never been saved, it is checked when either the separate
            ' text key or the notes key is 1.
            If Len(s) > 0 Then
                CHKRefreshTextAndNotes.Checked = (s = "1")
            Else
                CHKRefreshTextAndNotes.Checked =
                    (GetRegistrySettingInteger("RefreshOpt_refreshText", "0") = 1 OrElse
                     GetRegistrySettingInteger("RefreshOpt_refreshNotes", "0") = 1)
            End If
            CHKRefreshAllColumns.Checked = GetRegistrySettingInteger("RefreshOpt_taggedColumns", "0") = 1
            CHKResetDates.Checked = GetRegistrySettingInteger("RefreshOpt_resetDates", "0") = 1
            CHKHighlightchangeddates.Checked = GetRegistrySettingInteger("RefreshOpt_highlightChanged", "0") = 1
            CHKReportTasksNotTagged.Checked = GetRegistrySettingInteger("RefreshOpt_reportUntagged", "0") = 1
            CHKRefreshPC.Checked = GetRegistrySettingInteger("RefreshOpt_refreshPC", "0") = 1
            CHKSetIndividualPercentComplete.Checked = GetRegistrySettingInteger("RefreshOpt_individualPC", "0") = 1
            Refreshselectedrange.Checked = GetRegistrySettingInteger("RefreshOpt_selectedRange", "0") = 1
            CHKRefreshVisibleRows.Checked = GetRegistrySettingInteger("RefreshOpt_visibleRows", "0") = 1
            CHKHandleSlips.Checked = GetRegistrySettingInteger("RefreshOpt_handleSlips", "0") = 1
        Catch ex As Exception
        End Try
    End Sub

    ' Keeps a sub-dialog's button enabled only while the option it belongs to
    ' is checked.
    Private Sub EnableDialogButtons()
        Try
            BTNTextCustomize.Enabled = CHKRefreshTextAndNotes.Checked
            BTNSlipMarking.Enabled = CHKHandleSlips.Checked
            BTNCustomize.Enabled = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Gates_CheckedChanged(sender As Object, e As EventArgs) Handles CHKRefreshTextAndNotes.CheckedChanged, CHKAppendTasks.CheckedChanged, CHKHandleSlips.CheckedChanged
        EnableDialogButtons()
    End Sub

    ' The individual bar and symbol option and the percent column pick are
    ' live only when percent complete is being refreshed.
    Private Sub UpdatePercentOptions()
        Dim pc As Boolean = CHKRefreshPC.Checked
        CHKSetIndividualPercentComplete.Enabled = pc
        CBPercentCompleteField.Enabled = pc
        Label1.Enabled = pc
    End Sub

    Private Sub CHKRefreshPC_CheckedChanged(sender As Object, e As EventArgs) Handles CHKRefreshPC.CheckedChanged
        UpdatePercentOptions()
    End Sub

    Private Sub BTNTextCustomize_Click(sender As Object, e As EventArgs) Handles BTNTextCustomize.Click
        Try
            With FormXLSRefreshTextOptions.Instance
                .TextRefreshOn = True
                .NotesRefreshOn = True
                .ShowDialog(Me)
            End With
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "FormXLSRefreshOptions.BTNTextCustomize_Click")
        End Try
    End Sub

    ' Saves the highlight choice before the slip marking screen opens and
    ' reads it back after it closes.
    Private Sub BTNSlipMarking_Click(sender As Object, e As EventArgs) Handles BTNSlipMarking.Click
        Try
            ' The slip marking screen reads this setting, so the current check is written first.
            ' It may change the setting, so the value is read back afterwards.
            SaveRegistrySetting("RefreshOpt_highlightChanged", If(CHKHighlightchangeddates.Checked, "1", "0"))
            FormXLSRefreshSlipMarking.Instance.ShowDialog(Me)
            CHKHighlightchangeddates.Checked = GetRegistrySettingInteger("RefreshOpt_highlightChanged", "0") = 1
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "FormXLSRefreshOptions.BTNSlipMarking_Click")
        End Try
    End Sub


    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        ' Record what was chosen here then close; the caller refreshes the
        ' chart.
        SelectedSheet = If(Sheets.SelectedItem IsNot Nothing,
                        CStr(Sheets.SelectedItem), "")
        ' RefreshKey holds the header text, not a column number, and can be "none".
        RefreshKey = Trim(CBRefreshwith.Text)
        Try
            SaveRegistrySetting("ExcelRefreshKey", RefreshKey)
        Catch ex As Exception
        End Try
        With FormXLSRefreshTextOptions.Instance
            Dim refreshTextAndNotes As Boolean = CHKRefreshTextAndNotes.Checked
            RefreshTextUseTags = .TextUseTags
            StartTextCol1 = .StartTextCol1
            StartTextCol2 = .StartTextCol2
            StartTextCol3 = .StartTextCol3
            FinishTextCol1 = .FinishTextCol1
            FinishTextCol2 = .FinishTextCol2
            FinishTextCol3 = .FinishTextCol3
            ' The checkbox alone is not enough: text is refreshed only when tags are used or at
            ' least one start or finish column is above zero.
            RefreshSymbolText = refreshTextAndNotes AndAlso (RefreshTextUseTags OrElse
                StartTextCol1 > 0 OrElse StartTextCol2 > 0 OrElse StartTextCol3 > 0 OrElse
                FinishTextCol1 > 0 OrElse FinishTextCol2 > 0 OrElse FinishTextCol3 > 0)
            RefreshNoteUseTags = .NoteUseTags
            StartNoteCol = .StartNoteCol
            FinishNoteCol = .FinishNoteCol
            ' Notes follow the same rule: checked, and either tags are used or a note column is
            ' above zero.
            RefreshSymbolNotes = refreshTextAndNotes AndAlso
                (RefreshNoteUseTags OrElse StartNoteCol > 0 OrElse FinishNoteCol > 0)
        End With
        RefreshTaggedColumns = CHKRefreshAllColumns.Checked
        RefreshResetDates = CHKResetDates.Checked
        HighlightChangedDates = CHKHighlightchangeddates.Checked
        ReportUntaggedMilestones = CHKReportTasksNotTagged.Checked
        RefreshPercentComplete = CHKRefreshPC.Checked
        SetIndividualPercentComplete = CHKSetIndividualPercentComplete.Checked
        ' SelectedIndex is the column number: "none" gives 0, and typed text matching no item
        ' gives -1, which becomes 0. For example, headers {"Task", "% Complete"} put "% Complete"
        ' at index 2, so PercentCol is 2.
        PercentCol = Math.Max(0, CBPercentCompleteField.SelectedIndex)
        RefreshOnlySelectedRange = Refreshselectedrange.Checked
        RefreshOnlyVisibleRows = CHKRefreshVisibleRows.Checked
        HandleSlips = CHKHandleSlips.Checked
        SaveRefreshOptions()
        ' The caller should read the public fields only when the result is OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        ' Cancel saves nothing and leaves the public fields as they were.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class

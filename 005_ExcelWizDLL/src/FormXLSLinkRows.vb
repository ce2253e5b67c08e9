''' <summary>
''' Wizard form that gathers the column mapping and placement choices for linking the selected Excel
''' rows to one Milestones row, then runs the link. The shared Instance hands out a single live
''' form. Load sets styles and tooltips; Shown fills the combos from SheetHeaders and restores the
''' last choices from registry settings. Finish validates, writes the choices back under the same
''' keys, hides the form and shows the message DoLinkRows returns. Auto-detect re-runs the Shown
''' logic so the lists follow the new mapping.
''' </summary>
Public Class FormXLSLinkRows

    'Wizard for linking Excel rows: map the unique ID, the date column and the text
    'column, and say where the new symbols go (onto the Milestones row, or new rows
    'inserted above it), then link by calling XLSLinkRows.

    Private Shared mInstance As FormXLSLinkRows

    ''' <summary>
    ''' A new form is built only when none exists or the old one was disposed, so a closed form is
    ''' never handed back to a caller.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As FormXLSLinkRows
        Get
            ' OrElse short-circuits, so IsDisposed is never read on Nothing.
            If mInstance Is Nothing OrElse mInstance.IsDisposed Then
                mInstance = New FormXLSLinkRows
            End If
            Return mInstance
        End Get
    End Property

    Private Sub FormXLSLinkRows_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            XLSCardStyle.MakeCard(Me)
            XLSCommonFunctions.MoveTheFormExcel(Me)
            Me.AcceptButton = WIZFINISHBUTTON
            Me.CancelButton = WIZCANCELBUTTON
            ' DropDownList stops free typing, so each SelectedIndex is an item index or -1, which
            ' is what Finish tests.
            CB_UniqueID.DropDownStyle = ComboBoxStyle.DropDownList
            CB_DateField.DropDownStyle = ComboBoxStyle.DropDownList
            CB_TextField.DropDownStyle = ComboBoxStyle.DropDownList
            ' Symbol 3 is only a placeholder here; Shown sets the combo again once the images are
            ' loaded and the saved choice is read.
            ToolboxSymbolSetupCombo(CB_Symbol, "", 3)
            ToolTip1.SetToolTip(CB_UniqueID, "The spreadsheet column that identifies each row. It goes into the symbol tag, which is how Refresh finds the symbol later.")
            ToolTip1.SetToolTip(CB_DateField, "The spreadsheet column holding the date each row's milestone goes on. Custom symbology brings its own date fields.")
            ToolTip1.SetToolTip(RBAddOnRow, "Every selected Excel row's symbol goes onto the one Milestones row you right-clicked.")
            ToolTip1.SetToolTip(RBInsertRows, "A new Milestones row is inserted above the one you right-clicked for each selected Excel row, with its mapped columns filled in.")
            ToolTip1.SetToolTip(CB_Symbol, "The toolbox symbol each row's date gets. The pictures are the chart's own toolbox.")
            ToolTip1.SetToolTip(CB_TextField, "The spreadsheet column written on the symbol as its text, or (none). It goes into the tag so Refresh can re-read it.")
            ToolTip1.SetToolTip(CHK_TagRows, "Tag the row's column cells with the unique ID as well, so Refresh tagged columns can update them.")
            ToolTip1.SetToolTip(RBStandard, "One milestone per Excel row at the date column, from the toolbox row chosen here.")
            ToolTip1.SetToolTip(RBCustom, "Draw each Excel row with the custom symbology set up under Customize symbology: its own date fields, symbols, connectors and text.")
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSLinkRows.Load")
        End Try
    End Sub

    Private Sub FormXLSLinkRows_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Index 0 of this list is treated as "no column" throughout, and every other index is
            ' used directly as a column number.
            Dim sCols() As String = SheetHeaders()
            CB_UniqueID.Items.Clear()
            CB_UniqueID.Items.AddRange(sCols)
            CB_DateField.Items.Clear()
            CB_DateField.Items.AddRange(sCols)
            Dim iColumn As Integer
            iColumn = iUniqueID
            ' A stored mapping outside the list falls back to 0; for example, iUniqueID 12 with
            ' only 10 headers selects index 0 rather than throwing.
            If iColumn < 1 OrElse iColumn >= sCols.Length Then iColumn = 0
            CB_UniqueID.SelectedIndex = iColumn
            'the date column follows the date type last chosen; otherwise the finish date
            'column when mapped, else the start date
            Dim iDateTypeColumn As Integer
            ' The saved date type is tried first; below 1 the finish date is used, then the start
            ' date. For example, with no saved type, iFinishDate 0 and iStartDate 5, column 5 is
            ' selected.
            iDateTypeColumn = ColumnForTagType(Getregistrysetting("linkxlsdatetype", ""))
            If iDateTypeColumn < 1 Then iDateTypeColumn = iFinishDate
            If iDateTypeColumn < 1 Then iDateTypeColumn = iStartDate
            If iDateTypeColumn < 1 OrElse iDateTypeColumn >= sCols.Length Then iDateTypeColumn = 0
            CB_DateField.SelectedIndex = iDateTypeColumn
            ' Anything other than a stored 1 means the symbols go onto the existing row.
            If Getregistrysettinginteger("linkxlsinsertrows", "0") = 1 Then
                RBInsertRows.Checked = True
            Else
                RBAddOnRow.Checked = True
            End If
            ' The images must be loaded before the combo is set up, because the owner-drawn items
            ' in CB_Symbol_DrawItem paint from them; Invalidate then repaints the closed combo.
            ToolboxSymbolLoadImages(CB_Symbol.ItemHeight - 6, objMilestonesLink)
            Dim iSymbol As Integer
            iSymbol = Getregistrysettinginteger("linkxlssymbol", "0")
            ' A saved symbol from 1 to 64 is used as is. Otherwise it is derived from the toolbox
            ' row: row 2 gives (2-1)*2+1 = 3, and row 32 gives 63.
            If iSymbol < 1 OrElse iSymbol > 64 Then
                Dim iRowChoice As Integer
                iRowChoice = Getregistrysettinginteger("linkxlstoolboxrow", "2")
                If iRowChoice < 1 OrElse iRowChoice > 32 Then iRowChoice = 2
                iSymbol = (iRowChoice - 1) * 2 + 1
            End If
            ToolboxSymbolSetupCombo(CB_Symbol, "", iSymbol)
            CB_Symbol.Invalidate()
            CB_TextField.Items.Clear()
            CB_TextField.Items.AddRange(sCols)
            Dim iText As Integer
            iText = 0
            Dim sText As String
            sText = Trim(Getregistrysetting("linkxlstextfield", "*"))
            ' "*" means nothing was saved yet, so the task name column is used unless
            ' linkxlsnametext is turned off. An empty saved value means (none) was chosen, and
            ' iText stays 0.
            If sText = "*" Then
                If Getregistrysettinginteger("linkxlsnametext", "1") = 1 Then iText = iTaskName
            ElseIf Len(sText) > 0 Then
                iText = FindSpreadsheetColumn(sText)
            End If
            If iText < 1 OrElse iText >= sCols.Length Then iText = 0
            CB_TextField.SelectedIndex = iText
            CHK_TagRows.Checked = (Getregistrysettinginteger("linkxlstagrows", "1") = 1)
            If Getregistrysettinginteger("linkxlscustom", "0") = 1 Then
                RBCustom.Checked = True
            Else
                RBStandard.Checked = True
            End If
            ' Called directly because CheckedChanged does not fire when the restored radio button
            ' was already checked.
            EnableForChoice()
            Dim iRows As Integer
            iRows = LinkSelectedRows.Count
            ' For example, 1 gives "1 Excel row selected" and 3 gives "3 Excel rows selected".
            LBL_Where.Text = CStr(iRows) & " Excel row" & If(iRows = 1, "", "s") & " selected, going to Milestones row " & CStr(LinkMilestonesRow) & "."
            StartupTrace("FormXLSLinkRows: on screen")
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSLinkRows.Shown")
        End Try
    End Sub

    Private Sub BTN_AutoDetect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_AutoDetect.Click
        Try
            FormXLSMainWindowx.ForceAutoDetect()
            FormXLSMainWindowx.OpenMapFields()
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSLinkRows.BTN_AutoDetect_Click")
        End Try
        ' Runs after the Try, so the lists are refilled even when auto-detect fails.
        FormXLSLinkRows_Shown(Nothing, Nothing)
    End Sub

    Private Sub EnableForChoice()
        'the single milestone uses the toolbox symbol, text field and date field below; the
        'custom symbology brings its own and is set up under Customize symbology
        Try
            CB_Symbol.Enabled = RBStandard.Checked
            CB_TextField.Enabled = RBStandard.Checked
            CB_DateField.Enabled = RBStandard.Checked
            BTN_Customize.Enabled = RBCustom.Checked
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Symbology_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBStandard.CheckedChanged, RBCustom.CheckedChanged
        EnableForChoice()
    End Sub

    Private Sub CB_Symbol_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles CB_Symbol.DrawItem
        ToolboxSymbolDrawItem(CB_Symbol, e)
    End Sub

    Private Sub BTN_Customize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Customize.Click
        Try
            'hand the link's Milestones object across and bring up the custom symbology picker
            objMilestonesTemp = objMilestonesLink
            If FormXLSCustomConstructsx Is Nothing OrElse FormXLSCustomConstructsx.IsDisposed Then FormXLSCustomConstructsx = New FormXLSCustomConstructs
            ' ModalUse is set before ShowDialog so the form starts in its modal mode.
            FormXLSCustomConstructsx.ModalUse = True
            FormXLSCustomConstructsx.ShowDialog(Me)
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "FormXLSLinkRows.BTN_Customize_Click")
        End Try
    End Sub


    Private Sub WIZFINISHBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZFINISHBUTTON.Click
        Dim sMsg As String
        Try
            Dim iDateColumn As Integer
            iDateColumn = CB_DateField.SelectedIndex
            'the single milestone draws each row's date, so the date column is needed
            'there; the custom symbology brings its own
            If iDateColumn < 1 AndAlso (RBCustom.Checked = False) Then
                MsgBox("Choose the date column the symbols go on.", MsgBoxStyle.Information, "Link to Excel rows")
                Exit Sub
            End If
            Dim iIDColumn As Integer
            iIDColumn = CB_UniqueID.SelectedIndex
            ' Without an ID column the user must confirm. Any answer but Yes returns with the
            ' dialog still open.
            If iIDColumn < 1 Then
                If MsgBox("No Unique ID column is chosen, so the linked symbols will not be tagged and Refresh will not find them. Link anyway?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Link to Excel rows") <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If
            Dim bInsertRows As Boolean = RBInsertRows.Checked
            Dim iSymbolValue As Integer = ToolboxSymbolChosen(CB_Symbol)
            ' A missing symbol choice falls back to 3, the same default Shown derives from toolbox
            ' row 2.
            If iSymbolValue < 1 Then iSymbolValue = 3
            Dim iTextColumn As Integer = CB_TextField.SelectedIndex
            'remember the choices for next time
            Saveregistrysetting("linkxlsdatetype", TagTypeForColumn(iDateColumn))
            Saveregistrysetting("linkxlsinsertrows", If(bInsertRows, "1", "0"))
            Saveregistrysetting("linkxlssymbol", CStr(iSymbolValue))
            Saveregistrysetting("linkxlstextfield", If(iTextColumn >= 1, TextTagForColumn(iTextColumn), ""))
            Saveregistrysetting("linkxlstagrows", If(CHK_TagRows.Checked, "1", "0"))
            Saveregistrysetting("linkxlscustom", If(RBCustom.Checked, "1", "0"))
            ' The form is hidden before DoLinkRows runs, so it is off screen while the rows are
            ' linked.
            Me.Hide()
            sMsg = DoLinkRows(iIDColumn, iDateColumn, bInsertRows, iSymbolValue, iTextColumn, CHK_TagRows.Checked, RBCustom.Checked)
            MsgBox(sMsg, MsgBoxStyle.Information, "Link to Excel rows")
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "FormXLSLinkRows.WIZFINISHBUTTON_Click")
            MsgBox("The rows could not be linked: " & ex.Message, MsgBoxStyle.Exclamation, "Link to Excel rows")
            ' An exception sets Cancel, so the caller can tell a failed link from a finished one.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Hide()
            Exit Sub
        End Try
        ' Validation failures leave through Exit Sub and keep the dialog open. An exception in the
        ' link is shown and reports Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub WIZCANCELBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZCANCELBUTTON.Click
        ' The form is hidden, not closed, so it is not disposed and Instance hands back this same
        ' object next time.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

End Class

' Shows a single reusable card that lets the user pick a Unique ID column and a date column from
' the spreadsheet header, plus two update options. It then passes them to XLSLinkRows.DoLinkSymbol
' and shows the message that call returns. Load sets up the styling and tooltips once. Shown
' refills the lists and defaults every time the card appears, and AutoDetect calls Shown again
' after remapping. In both lists, index 0 means no column is chosen, and Finish will not go on
' until both picks are above 0. Registry settings carry the choices from one use to the next.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Public Class FormXLSLinkSymbol

    ' Card for linking a symbol to an Excel row.

    Private Shared mInstance As FormXLSLinkSymbol
    Public Shared ReadOnly Property Instance As FormXLSLinkSymbol
        Get
            ' Cancel and Finish hide the card rather than closing it, so the same object is
            ' reused. A new one is built only when none exists yet or the old one has been
            ' disposed.
            If mInstance Is Nothing OrElse mInstance.IsDisposed Then
                mInstance = New FormXLSLinkSymbol
            End If
            Return mInstance
        End Get
    End Property

    Private Sub FormXLSLinkSymbol_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' If any setup step throws, the steps after it are skipped and the failure is only logged,
        ' so the card can still open with partial setup.
        Try
            XLSCardStyle.MakeCard(Me)
            MoveTheFormExcel(Me)
            Me.AcceptButton = WIZFINISHBUTTON
            Me.CancelButton = WIZCANCELBUTTON
            CB_UniqueID.DropDownStyle = ComboBoxStyle.DropDownList
            CB_DateField.DropDownStyle = ComboBoxStyle.DropDownList
            ToolTip1.SetToolTip(CB_UniqueID, "The spreadsheet column that identifies the row. It goes into the symbol tag, which is how Refresh finds the symbol later.")
            ToolTip1.SetToolTip(CB_DateField, "The spreadsheet column the symbol follows from now on. A refresh moves the symbol when that date changes.")
            ToolTip1.SetToolTip(CHK_UpdateDate, "Move the symbol to that date straight away.")
            ToolTip1.SetToolTip(CHK_UpdateText, "Put the row's mapped text and note on the symbol now (the task name when no text columns are mapped).")
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSLinkSymbol.Load")
        End Try

    End Sub

    Private Sub FormXLSLinkSymbol_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' Re-read the header and the current location every time the card is
            ' shown, so it follows the current selection.
            Dim headers() As String = XLSLinkRows.SheetHeaders()
            CB_UniqueID.Items.Clear()
            CB_UniqueID.Items.AddRange(headers)
            CB_DateField.Items.Clear()
            CB_DateField.Items.AddRange(headers)

            ' Defaults: the remembered (or detected) Unique ID column, and the
            ' remembered date column, else the Finish date, else the Start date.
            Dim sel As Integer = iUniqueID
            ' Out-of-range values fall back to 0 so that setting SelectedIndex cannot throw. For
            ' example, iUniqueID 3 with five headers selects index 3, but iUniqueID 7 with five
            ' headers selects 0, which Finish then rejects.
            If sel < 1 OrElse sel >= headers.Length Then sel = 0
            CB_UniqueID.SelectedIndex = sel

            Dim curTag As String = ""
            Dim curType As String = ""
            XLSLinkRows.CurrentSymbolTag(curTag, curType)
            Dim dateCol As Integer = 0
            ' The linked symbol's own tag type is checked before the remembered one. For example,
            ' with no current tag, no saved type, iFinishDate 0 and iStartDate 4, the chain below
            ' ends at column 4.
            If Len(curType) > 0 Then dateCol = XLSLinkRows.ColumnForTagType(curType)
            If dateCol < 1 Then dateCol = XLSLinkRows.ColumnForTagType(Getregistrysetting("linkxlsdatetype", ""))
            If dateCol < 1 Then dateCol = iFinishDate
            If dateCol < 1 Then dateCol = iStartDate
            If dateCol < 1 OrElse dateCol >= headers.Length Then dateCol = 0
            CB_DateField.SelectedIndex = dateCol

            ' Moving the date defaults to on and updating the text defaults to off until a saved
            ' value says otherwise.
            CHK_UpdateDate.Checked = (Getregistrysettinginteger("linkxlsupdatedate", "1") = 1)
            CHK_UpdateText.Checked = (Getregistrysettinginteger("linkxlsupdatetext", "0") = 1)

            ' Where it applies: the spreadsheet row and where the symbol sits.
            Dim firstRow As Integer = If(XLSLinkRows.LinkSelectedRows.Count > 0, XLSLinkRows.LinkSelectedRows(0), 0)
            Dim where As String = "Symbol " & CStr(XLSLinkRows.LinkMilestonesSymbol) & " on Milestones row " & CStr(XLSLinkRows.LinkMilestonesRow) & " will follow Excel row " & CStr(firstRow) & "."
            ' Several spreadsheet rows selected: the card links only the first.
            Dim selCount As Integer = XLSLinkRows.LinkSelectedRows.Count
            ' Only the first selected spreadsheet row is used, so the label warns the user when
            ' more than one row is selected.
            If selCount > 1 Then
                where = where & " " & CStr(selCount) & " rows are selected in Excel; only the first, row " & CStr(firstRow) & ", is used."
            End If
            If Len(curTag) > 0 Then where = where & " It is tagged to " & curTag & If(Len(curType) > 0, " (" & curType & ")", "") & " today."
            LBL_Where.Text = where
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSLinkSymbol.Shown")
        End Try
    End Sub

    Private Sub BTN_AutoDetect_Click(sender As Object, e As EventArgs) Handles BTN_AutoDetect.Click
        Try
            FormXLSMainWindowx.ForceAutoDetect()
            FormXLSMainWindowx.OpenMapFields()
        Catch ex As Exception
            ' The refill call below sits outside the Try, so it still runs when detection or
            ' mapping fails.
            Logerrormessage("E1", "FormXLSLinkSymbol.BTN_AutoDetect_Click")
        End Try
        ' Re-fill the column lists and defaults after the mapping (the headers
        ' could have changed).
        FormXLSLinkSymbol_Shown(Nothing, Nothing)
    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        Try
            Dim uniqueCol As Integer = CB_UniqueID.SelectedIndex
            Dim dateCol As Integer = CB_DateField.SelectedIndex
            ' An index of 0 is the no-column entry, so both checks return and leave the card open
            ' for another pick.
            If uniqueCol < 1 Then
                MsgBox("Choose the Unique ID column. A symbol is linked by the row's unique ID.", MsgBoxStyle.Information, "Link symbol to an Excel row")
                Exit Sub
            End If
            If dateCol < 1 Then
                MsgBox("Choose the date column the symbol follows.", MsgBoxStyle.Information, "Link symbol to an Excel row")
                Exit Sub
            End If
            ' Remember the picks for next time.
            Saveregistrysetting("linkxlsdatetype", XLSLinkRows.TagTypeForColumn(dateCol))
            Saveregistrysetting("linkxlsupdatedate", If(CHK_UpdateDate.Checked, "1", "0"))
            Saveregistrysetting("linkxlsupdatetext", If(CHK_UpdateText.Checked, "1", "0"))
            ' The card is hidden before the link runs, and the string DoLinkSymbol returns becomes
            ' the result message.
            Me.Hide()
            MsgBox(XLSLinkRows.DoLinkSymbol(uniqueCol, dateCol, CHK_UpdateDate.Checked, CHK_UpdateText.Checked), MsgBoxStyle.Information, "Link symbol to an Excel row")
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "FormXLSLinkSymbol.WIZFINISHBUTTON_Click")
            MsgBox("The symbol could not be linked: " & ex.Message, MsgBoxStyle.Exclamation, "Link symbol to an Excel row")
            ' Any failure in validation, saving or linking ends here with Cancel, after the error
            ' is logged and shown.
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Hide()
            Exit Sub
        End Try
        ' Validation failures exit before this line, so the card stays open. An exception is
        ' shown and returns Cancel.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        ' Hides the card rather than closing it, so Instance keeps returning this object.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub
End Class

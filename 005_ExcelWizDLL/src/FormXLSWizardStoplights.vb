' Lets the user decide whether the Excel wizard adds a stoplight column, which of three comparison
' modes it uses, which one or two columns of the working sheet feed it, and what heading it gets.
' LoadSettings runs each time the form loads or becomes visible. It fills the column combo boxes
' from the sheet first, so that saved column names can be matched. It then restores the saved
' choices from registry settings. The mLoadingStops flag silences the checkbox and radio-button
' handlers while code sets values, and ApplyEnabledState then works out which controls are usable.
' Back, Next and Finish call SaveSettings before leaving, but Cancel does not.
Imports Microsoft.Office.Interop

Public Class FormXLSWizardStoplights
    ' Add stoplight column wizard page

    Private mLoadingStops As Boolean = False

    ' ─── Load / visibility ────────────────────────────────────────────────────

    Private Sub FormXLSWizardStoplights_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        XLSCommonFunctions.MoveTheFormExcel(Me)
        LoadSettings()
    End Sub

    Private Sub FormXLSWizardStoplights_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Reloads on every show, so returning through Back or Next reflects the stored settings
        ' and the sheet's current columns.
        If Me.Visible Then LoadSettings()
    End Sub

    ' ─── Column list ──────────────────────────────────────────────────────────

    Private Sub FillColumnLists()
        Try
            XLSCommonFunctions.CurrentWS = XLSCommonFunctions.WorkingSheet
            XLSCommonFunctions.CurrentRange = XLSCommonFunctions.RetrieveRange
            CBstoplightA.Items.Clear()
            CBstoplightB.Items.Clear()
            ' "none" sits at index 0 of both lists, ahead of the field names for columns 1 to
            ' Lastcol. For example, with Lastcol = 3 each list holds four entries.
            CBstoplightA.Items.Add("none")
            CBstoplightB.Items.Add("none")
            Dim x As Integer
            For x = 1 To XLSCommonFunctions.Lastcol
                Dim fieldname As String = XLSCommonFunctions.GetFieldName(x)
                CBstoplightA.Items.Add(fieldname)
                CBstoplightB.Items.Add(fieldname)
            Next x
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1", "FormXLSWizardStoplights.FillColumnLists")
        End Try
    End Sub

	' ─── Load settings ────────────────────────────────────────────────────────

	Private Sub LoadSettings()
		mLoadingStops = True
		Try
			FillColumnLists()
			Dim col1 As String
			Dim col2 As String

			Dim SINGLENUMBER As String = XLSCommonFunctions.Getregistrysetting("xlsstoplighttype", "none")
			SINGLENUMBER = XLSCommonFunctions.FixedUpText(SINGLENUMBER)
			col1 = XLSCommonFunctions.Getregistrysetting("xlsstoplightcolA", "none")
			col2 = XLSCommonFunctions.Getregistrysetting("xlsstoplightcolB", "none")

			TBColumnHeading.Text = XLSCommonFunctions.Getregistrysetting("xlsstoplighttitle", "Stoplight")

			' The checkbox is ticked for any non-empty value other than "none". An unrecognised
			' mode string therefore ticks the box but leaves all three radio buttons cleared by
			' Case Else. ApplyEnabledState then disables both column lists.
			CHKAddStoplightColumn.Checked = (SINGLENUMBER <> "none" AndAlso Len(SINGLENUMBER) > 0)
			Select Case SINGLENUMBER
				Case "singlenumber" : RBSingleNumber.Checked = True
				Case "comparetwonumbercolumns" : RBCompareTwoNumberColumns.Checked = True
				Case "comparetwodatecolumns" : RBCompareTwoDateColumns.Checked = True
				Case Else
					RBSingleNumber.Checked = False : RBCompareTwoNumberColumns.Checked = False : RBCompareTwoDateColumns.Checked = False
			End Select
			SelectComboText(CBstoplightA, col1)
			SelectComboText(CBstoplightB, col2)

		Catch ex As Exception
			XLSCommonFunctions.Logerrormessage("E1", "FormXLSWizardStoplights.LoadSettings")
		Finally
			' Clears the flag even if loading throws; otherwise the handlers would stay silenced.
			mLoadingStops = False
		End Try
		' Runs once after the flag is cleared, so enabled state and the preview follow the final
		' restored values.
		ApplyEnabledState()
		XLSCommonFunctions.RefreshXLSPreview(Picture6)
	End Sub

    Private Sub SelectComboText(ByVal cb As ComboBox, ByVal val As String)
        Try
			' The saved value and each item are both passed through FixedUpText before comparing.
			' An empty value becomes "none" so it matches the placeholder. The first match wins,
			' so a duplicated field name selects the earlier entry.
			Dim target As String = XLSCommonFunctions.FixedUpText(val)
			If Len(target) < 1 Then target = "none"
			For i As Integer = 0 To cb.Items.Count - 1
                If XLSCommonFunctions.FixedUpText(CStr(cb.Items(i))) = target Then
                    cb.SelectedIndex = i
                    Exit Sub
                End If
            Next
            ' With no match the selection falls back to index 0, which is "none" after
            ' FillColumnLists. Errors are swallowed without logging.
            If cb.Items.Count > 0 Then cb.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

	' ─── Apply enabled state ─────────────────────────────────────────────────

	Private Sub ApplyEnabledState()
		Try
			Dim stoplightChecked As Boolean = CHKAddStoplightColumn.Checked
			RBSingleNumber.Enabled = stoplightChecked
			RBCompareTwoNumberColumns.Enabled = stoplightChecked
			RBCompareTwoDateColumns.Enabled = stoplightChecked
			TBColumnHeading.Enabled = stoplightChecked
			' Column A is enabled for any chosen mode, column B only for the two-column modes.
			' Ticked with the date mode, both lists are enabled; with single-number, only A is;
			' unticked, neither is. Exactly one of Picture1 and Picture2 is visible.
			Dim twoColumns As Boolean = stoplightChecked AndAlso (RBCompareTwoNumberColumns.Checked OrElse RBCompareTwoDateColumns.Checked)
			CBstoplightA.Enabled = stoplightChecked AndAlso (twoColumns OrElse RBSingleNumber.Checked)
            CBstoplightB.Enabled = twoColumns
            Picture2.Visible = stoplightChecked AndAlso RBSingleNumber.Checked
            Picture1.Visible = Not Picture2.Visible
            PICStatusfield.Visible = False
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1", "FormXLSWizardStoplights.ApplyEnabledState")
        End Try
    End Sub

	Private Sub CHKAddStoplightColumn_CheckedChanged(sender As Object, e As EventArgs) Handles CHKAddStoplightColumn.CheckedChanged
		If mLoadingStops Then Exit Sub
		' Ticking the box with no mode chosen defaults to single-number. The flag is raised around
		' that change so RBSingleNumber_CheckedChanged does not also call ApplyEnabledState, which
		' then runs once below.
		If CHKAddStoplightColumn.Checked AndAlso
           Not RBSingleNumber.Checked AndAlso
           Not RBCompareTwoNumberColumns.Checked AndAlso
           Not RBCompareTwoDateColumns.Checked Then
			mLoadingStops = True
			RBSingleNumber.Checked = True
			mLoadingStops = False
		End If
		ApplyEnabledState()
	End Sub

	Private Sub RBSingleNumber_CheckedChanged(sender As Object, e As EventArgs) Handles RBSingleNumber.CheckedChanged
		If mLoadingStops Then Exit Sub
		ApplyEnabledState()
	End Sub
	Private Sub RBCompareTwoNumberColumns_CheckedChanged(sender As Object, e As EventArgs) Handles RBCompareTwoNumberColumns.CheckedChanged
		If mLoadingStops Then Exit Sub
		ApplyEnabledState()
	End Sub
	Private Sub RBCompareTwoDateColumns_CheckedChanged(sender As Object, e As EventArgs) Handles RBCompareTwoDateColumns.CheckedChanged
		If mLoadingStops Then Exit Sub
		ApplyEnabledState()
	End Sub

	' ─── Save settings ────────────────────────────────────────────────────────

	Public Sub SaveSettings()
		Try
			' The mode stays "none" when the box is unticked, whatever radio button is still
			' checked.
			Dim SINGLENUMBER As String = "none"
			If CHKAddStoplightColumn.Checked Then
				If RBSingleNumber.Checked Then SINGLENUMBER = "singlenumber"
				If RBCompareTwoNumberColumns.Checked Then SINGLENUMBER = "comparetwonumbercolumns"
				If RBCompareTwoDateColumns.Checked Then SINGLENUMBER = "comparetwodatecolumns"
			End If

			' Column A is kept only when a mode is set, and column B only for two-column modes.
			' Otherwise "none" overwrites the stored name. A blank heading falls back to
			' "Stoplight", the same default LoadSettings uses.
			Dim COLUMNA As String = If(SINGLENUMBER = "none", "none", Trim(CBstoplightA.Text))
			Dim COLUMNB As String = "none"
			If SINGLENUMBER = "comparetwonumbercolumns" OrElse SINGLENUMBER = "comparetwodatecolumns" Then COLUMNB = Trim(CBstoplightB.Text)
			Dim COLUMNTITLE As String = Trim(TBColumnHeading.Text)
			If Len(COLUMNTITLE) < 1 Then COLUMNTITLE = "Stoplight"

			XLSCommonFunctions.Saveregistrysetting("xlsstoplighttype", SINGLENUMBER)
			XLSCommonFunctions.Saveregistrysetting("xlsstoplightcolA", COLUMNA)
			XLSCommonFunctions.Saveregistrysetting("xlsstoplightcolB", COLUMNB)
			XLSCommonFunctions.Saveregistrysetting("xlsstoplighttitle", COLUMNTITLE)
		Catch ex As Exception
			XLSCommonFunctions.Logerrormessage("E1", "FormXLSWizardStoplights.SaveSettings")
		End Try
	End Sub

    ' ─── Navigation ──────────────────────────────────────────────────────────

    Private Sub WIZBACKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZBACKBUTTON.Click
        SaveSettings()
        ' Back goes to the second graph page when xlsshowgraph1 is 1, otherwise to the first. The
        ' shared form instances are reused unless they are Nothing or disposed.
        If XLSCommonFunctions.Getregistrysettinginteger("xlsshowgraph1", "0") = 1 Then
            If XLSCommonFunctions.FormXLSWizardDataGraph2x Is Nothing OrElse XLSCommonFunctions.FormXLSWizardDataGraph2x.IsDisposed Then XLSCommonFunctions.FormXLSWizardDataGraph2x = New FormXLSWizardDataGraph2
            XLSCommonFunctions.ShowNextXLSForm(XLSCommonFunctions.FormXLSWizardDataGraph2x, Me)
        Else
            If XLSCommonFunctions.FormXLSWizardDataGraph1x Is Nothing OrElse XLSCommonFunctions.FormXLSWizardDataGraph1x.IsDisposed Then XLSCommonFunctions.FormXLSWizardDataGraph1x = New FormXLSWizardDataGraph1
            XLSCommonFunctions.ShowNextXLSForm(XLSCommonFunctions.FormXLSWizardDataGraph1x, Me)
        End If
    End Sub

    Private Sub WIZNEXTBUTTON_Click(sender As Object, e As EventArgs) Handles WIZNEXTBUTTON.Click
        SaveSettings()
        If XLSCommonFunctions.FormXLSWizardLayoutx Is Nothing OrElse XLSCommonFunctions.FormXLSWizardLayoutx.IsDisposed Then XLSCommonFunctions.FormXLSWizardLayoutx = New FormXLSWizardLayout
        XLSCommonFunctions.ShowNextXLSForm(XLSCommonFunctions.FormXLSWizardLayoutx, Me)
    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        SaveSettings()
        ' The page is hidden and the chart built only if ConfirmSymbolTextOrNotes returns True.
        ' Otherwise the page stays open, with settings already saved.
        If XLSCommonFunctions.ConfirmSymbolTextOrNotes(Me) = True Then
            Me.Hide()
            XLSCommonFunctions.MakeChart()
        End If
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        ' Cancel hides the page without calling SaveSettings, so edits made here are not stored.
        Me.Hide()
        XLSCommonFunctions.QuitIfHost()
    End Sub

    ''' <summary>
    ''' A second handler on the same Load event applies card styling to the form.
    ''' </summary>
    Private Sub FormXLSWizardStoplights_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        XLSCardStyle.MakeCard(Me)
    End Sub
End Class

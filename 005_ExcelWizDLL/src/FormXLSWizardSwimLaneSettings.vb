Public Class FormXLSWizardSwimLaneSettings
    ' Companion settings dialog for the swim-lane chart. The field pickers
    ' list the spreadsheet's headers (via PopulateFields) and save the chosen
    ' column's header name so the chart can prefill it on the next run.

    ' Set while PopulateFields fills the ComboBoxes so that the
    ' SelectedIndexChanged handlers do not write the registry meanwhile.
    Private mLoadingFields As Boolean

    Private Sub FormXLSWizardSwimLaneSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        XLSCardStyle.MakeCard(Me)
        ' Esc clicks BTNClose, so it also returns OK.
        Me.CancelButton = BTNClose
    End Sub

    Private Sub BTNClose_Click(sender As Object, e As EventArgs) Handles BTNClose.Click
        ' Set the dialog result to OK
        DialogResult = DialogResult.OK

        ' Close the dialog
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Fills the column pickers with the spreadsheet's header names and
    ''' selects the previously saved column in each.
    ''' </summary>
    ''' <param name="headerNames">Header text of every populated column.</param>
    Public Sub PopulateFields(headerNames As List(Of String))
        ' Set before the pickers are cleared and refilled, because each change raises
        ' SelectedIndexChanged and would otherwise save a half-filled choice over the stored
        ' column name.
        mLoadingFields = True
        Try
            PopulateFieldComboByName(CBsymbologyfield, "codedsymbolsandbarssymbology", headerNames)
            PopulateFieldComboByName(CBToolboxrow, "codedsymbolsandbarstoolbox", headerNames)
            PopulateFieldComboByName(CBMilestonesRow, "codedsymbolsandbarsrownumber", headerNames)
        Finally
            ' Cleared in Finally so a failure while filling cannot leave later user choices
            ' unsaved.
            mLoadingFields = False
        End Try

    End Sub

    ''' <summary>
    ''' Fills a column picker with the spreadsheet headers and selects the
    ''' column named in the saved registry setting when it is still present.
    ''' </summary>
    Private Sub PopulateFieldComboByName(cb As ComboBox, regkey As String, headerNames As List(Of String))

        ' DropDownList drops the designer's fixed list and only allows picking one of the headers.
        cb.DropDownStyle = ComboBoxStyle.DropDownList
        cb.Items.Clear()

        For Each header As String In headerNames
            cb.Items.Add(header)
        Next

        Dim temp As String = ""
        Dim item As String = Trim(XLSCommonFunctions.Getregistrysetting(regkey, temp) & "")

        ' With no saved name, or no header matching it, nothing stays selected.
        cb.SelectedIndex = -1
        If Len(XLSCommonFunctions.FixedUpText(item)) > 0 Then
            For i As Integer = 0 To cb.Items.Count - 1
                ' Both sides go through FixedUpText, so the saved name and the header are compared
                ' in the same form; the first matching header wins.
                If XLSCommonFunctions.FixedUpText(item) = XLSCommonFunctions.FixedUpText(cb.Items(i)) Then
                    cb.SelectedIndex = i
                    cb.Text = item
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Saves the chosen column's header name so the swim-lane chart can
    ''' prefill it on the next run.
    ''' </summary>
    Public Sub SaveFieldName(cb As ComboBox, regkey As String)

        If mLoadingFields Then Exit Sub

        Dim item As String = Trim(cb.Text & "")
        ' An empty picker never overwrites the stored name.
        If Len(item) > 0 Then
            XLSCommonFunctions.Saveregistrysetting(regkey, item)
        End If

    End Sub

    ''' <summary>
    ''' Enables or disables the column pickers and their labels, and the
    ''' Minimize rows option, for the chart style in use.
    ''' </summary>
    Public Sub SetFieldStates(isSAB As Boolean, isBars As Boolean)
        CBsymbologyfield.Enabled = isSAB
        CBToolboxrow.Enabled = isSAB
        CBMilestonesRow.Enabled = isSAB
        Symbologylabel.Enabled = isSAB
        ToolboxRowLabel.Enabled = isSAB
        MilestonesRowLabel.Enabled = isSAB
        MinimizeRows.Enabled = isBars
    End Sub

    Private Sub CBsymbologyfield_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBsymbologyfield.SelectedIndexChanged
        SaveFieldName(CBsymbologyfield, "codedsymbolsandbarssymbology")
    End Sub

    Private Sub CBToolboxrow_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBToolboxrow.SelectedIndexChanged
        SaveFieldName(CBToolboxrow, "codedsymbolsandbarstoolbox")
    End Sub

    Private Sub CBMilestonesRow_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBMilestonesRow.SelectedIndexChanged
        SaveFieldName(CBMilestonesRow, "codedsymbolsandbarsrownumber")
    End Sub

    ''' <summary>
    ''' Handled on Click, so setting Checked in code does not write the registry.
    ''' </summary>
    Private Sub MinimizeRows_Click(sender As Object, e As EventArgs) Handles MinimizeRows.Click

        Dim item As String = "swimminimizerows"

        ' Stored as "1" or "0".
        Dim choice As String = If(MinimizeRows.Checked, "1", "0")
        XLSCommonFunctions.Saveregistrysetting(item, choice)

    End Sub
End Class

' Provides a dialog for choosing how symbol text and symbol notes are refreshed, storing the
' choices in registry settings and in fields on MPCWizMain. Load fills eight field-name combo
' boxes and then calls RestoreSettings, and every later re-show restores again. RestoreSettings
' sets the radio buttons and combo text under the mLoading flag, then calls EnableForChoices once.
' The Finish button saves through SaveSettings, which compacts the three text lines with PackLines
' before storing them. Cancel only hides the form, so the next RestoreSettings discards any
' unsaved edits.
Imports BrasaFen

Public Class FormRefreshTextOptions

    ''' <summary>
    ''' Set by the caller before showing. When False, EnableForChoices disables the text-mode radio
    ''' buttons and all six text-line combo boxes, whatever mode is checked.
    ''' </summary>
    Public TextRefreshOn As Boolean = True
    Public NotesRefreshOn As Boolean = True

    ''' <summary>
    ''' True while radio buttons are being set by code, so Choice_CheckedChanged does not re-run
    ''' EnableForChoices for each intermediate change.
    ''' </summary>
    Private mLoading As Boolean = False

    Private Sub FormRefreshTextOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mLoading = True
        Try
            MPCWizFns.MoveTheForm(Me)
            Call FillFieldPickers()
        Catch ex As Exception
            Dim errortype As String = "E1"
            Call MPCWizFns.Logerrormessage(errortype, "FormRefreshTextOptions.Load")
        Finally
            ' Cleared before RestoreSettings runs, because RestoreSettings sets and clears the
            ' flag itself.
            mLoading = False
        End Try
        RestoreSettings()
    End Sub

    Private Sub FormRefreshTextOptions_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Reopening the hidden dialog re-reads the saved values, so edits left behind by Cancel do
        ' not survive.
        If Me.Visible AndAlso mLoading = False Then
            RestoreSettings()
        End If
    End Sub

    Private Sub FillFieldPickers()
        Dim pickers As ComboBox() = {CBStartSymbolTextLine1, CBStartSymbolTextLine2, CBStartSymbolTextLine3, CBFinishSymbolTextLine1, CBFinishSymbolTextLine2, CBFinishSymbolTextLine3, CBStartSymbolNote, CBFinishSymbolNote}
        For Each cb As ComboBox In pickers
            ' BeginUpdate is paired with the EndUpdate loop below, which sits outside the Try so
            ' every picker is released even if filling fails. Each picker keeps "none" as its
            ' first item.
            cb.BeginUpdate()
            cb.Items.Clear()
            cb.Items.Add("none")
        Next

        Try
            If bAllFieldsSet = False Then
                Call AddFieldNamesToAllFields()
            End If

            ' At most 901 names are read. The same name is added to all eight pickers, so they
            ' share the same item order.
            For it As Integer = 0 To 900
                If Len(fieldnamelist(it)) < 2 Then Exit For    'if the field name is empty the end of the list has been reached.
                For Each cb As ComboBox In pickers
                    cb.Items.Add(fieldnamelist(it))
                Next
            Next
        Catch ex As Exception
            MPCWizFns.Logerrormessage("E1", "FormRefreshTextOptions.FillFieldPickers")
        End Try

        For Each cb As ComboBox In pickers
            cb.EndUpdate()
        Next
    End Sub

    Private Sub RestoreSettings()
        Dim startnty As String
        Dim finishnty As String

        mLoading = True
        Try
            ' Only a stored 2 selects field mode. Any other value, including the default "1",
            ' falls back to tag mode, so exactly one radio button in each pair ends up checked.
            If Getregistrysettinginteger("refreshSymbolTextMode", "1") = 2 Then
                RBUpdatesymbolsusingfieldsspecified.Checked = True
            Else
                RBUpdateonlysymbolswithSymbolTexttags.Checked = True
            End If
            If Getregistrysettinginteger("refreshSymbolnotetype", "1") = 2 Then
                RBUpdatesymbolnotesusingfieldsspecified.Checked = True
            Else
                RBUpdateonlysymbolswithsymbolnotetags.Checked = True
            End If
            CBStartSymbolTextLine1.Text = Getregistrysetting("StartSymbolTextLine1", "none")
            CBStartSymbolTextLine2.Text = Getregistrysetting("StartSymbolTextLine2", "none")
            CBStartSymbolTextLine3.Text = Getregistrysetting("StartSymbolTextLine3", "none")
            CBFinishSymbolTextLine1.Text = Getregistrysetting("FinishSymbolTextLine1", "none")
            CBFinishSymbolTextLine2.Text = Getregistrysetting("FinishSymbolTextLine2", "none")
            CBFinishSymbolTextLine3.Text = Getregistrysetting("FinishSymbolTextLine3", "none")
            ' The note pickers read the "StartSymbolNote"/"FinishSymbolNote" keys. SaveSettings
            ' writes these as well as the "...NoteField" keys.
            startnty = Getregistrysetting("StartSymbolNote", "none")
            finishnty = Getregistrysetting("FinishSymbolNote", "none")
            CBStartSymbolNote.Text = GetFullUpperCaseText(startnty, startnty)
            CBFinishSymbolNote.Text = GetFullUpperCaseText(finishnty, finishnty)
        Catch ex As Exception
            MPCWizFns.Logerrormessage("E1", "FormRefreshTextOptions.RestoreSettings")
        Finally
            mLoading = False
        End Try

        EnableForChoices()
    End Sub

    Private Sub EnableForChoices()
        Try
            RBUpdateonlysymbolswithSymbolTexttags.Enabled = TextRefreshOn
            RBUpdatesymbolsusingfieldsspecified.Enabled = TextRefreshOn
            ' A combo box is enabled only when its section is on and the "fields specified" mode
            ' is checked. Example: TextRefreshOn True with tag mode checked gives False.
            Dim fieldSelectionEnabled As Boolean = TextRefreshOn AndAlso RBUpdatesymbolsusingfieldsspecified.Checked
            CBStartSymbolTextLine1.Enabled = fieldSelectionEnabled
            CBStartSymbolTextLine2.Enabled = fieldSelectionEnabled
            CBStartSymbolTextLine3.Enabled = fieldSelectionEnabled
            CBFinishSymbolTextLine1.Enabled = fieldSelectionEnabled
            CBFinishSymbolTextLine2.Enabled = fieldSelectionEnabled
            CBFinishSymbolTextLine3.Enabled = fieldSelectionEnabled

            RBUpdateonlysymbolswithsymbolnotetags.Enabled = NotesRefreshOn
            RBUpdatesymbolnotesusingfieldsspecified.Enabled = NotesRefreshOn
            Dim noteSelectionEnabled As Boolean = NotesRefreshOn AndAlso RBUpdatesymbolnotesusingfieldsspecified.Checked
            CBStartSymbolNote.Enabled = noteSelectionEnabled
            CBFinishSymbolNote.Enabled = noteSelectionEnabled
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Choice_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBUpdateonlysymbolswithSymbolTexttags.CheckedChanged, RBUpdatesymbolsusingfieldsspecified.CheckedChanged, RBUpdateonlysymbolswithsymbolnotetags.CheckedChanged, RBUpdatesymbolnotesusingfieldsspecified.CheckedChanged
        ' RestoreSettings calls EnableForChoices once after all radio buttons are set, so skipping
        ' here loses nothing.
        If mLoading Then Exit Sub
        EnableForChoices()
    End Sub

    ''' <summary>
    ''' Compacts three line choices so filled lines come first and the unused tail becomes "none".
    ''' Example: ("none", " Date ", "") gives l1="Date", l2="none", l3="none".
    ''' </summary>
    Private Sub PackLines(ByVal text1 As String, ByVal text2 As String, ByVal text3 As String, ByRef l1 As String, ByRef l2 As String, ByRef l3 As String)
        Dim temp As New List(Of String)

        For Each value As String In {text1, text2, text3}
            Dim trimmed As String = Trim(If(value, ""))
            ' The "none" test is case-insensitive, so "None" is dropped too. The kept value is the
            ' trimmed text, not the original.
            If Len(trimmed) > 0 AndAlso LCase(trimmed) <> "none" Then
                temp.Add(trimmed)
            End If
        Next

        l1 = If(temp.Count > 0, temp(0), "none")
        l2 = If(temp.Count > 1, temp(1), "none")
        l3 = If(temp.Count > 2, temp(2), "none")
    End Sub

    Private Sub SaveSettings()
        Dim start1 As String = ""
        Dim start2 As String = ""
        Dim start3 As String = ""
        Dim finish1 As String = ""
        Dim finish2 As String = ""
        Dim finish3 As String = ""

        Try
            Dim strmode As String

            ' The text mode goes only to the registry. The note mode below is also kept in
            ' refreshsymbolnotetype.
            strmode = If(RBUpdatesymbolsusingfieldsspecified.Checked, "2", "1")
            Saveregistrysetting("refreshSymbolTextMode", strmode)

            refreshsymbolnotetype = If(RBUpdatesymbolnotesusingfieldsspecified.Checked, 2, 1)
            strmode = "refreshSymbolnotetype"
            Saveregistrysetting(strmode, CStr(refreshsymbolnotetype))

            Call PackLines(CBStartSymbolTextLine1.Text, CBStartSymbolTextLine2.Text, CBStartSymbolTextLine3.Text, start1, start2, start3)
            MPCWizMain.StartSymbolTextLine1 = start1
            MPCWizMain.StartSymbolTextLine2 = start2
            MPCWizMain.StartSymbolTextLine3 = start3
            Saveregistrysetting("StartSymbolTextLine1", start1)
            Saveregistrysetting("StartSymbolTextLine2", start2)
            Saveregistrysetting("StartSymbolTextLine3", start3)

            Call PackLines(CBFinishSymbolTextLine1.Text, CBFinishSymbolTextLine2.Text, CBFinishSymbolTextLine3.Text, finish1, finish2, finish3)
            MPCWizMain.FinishSymbolTextLine1 = finish1
            MPCWizMain.FinishSymbolTextLine2 = finish2
            MPCWizMain.FinishSymbolTextLine3 = finish3
            Saveregistrysetting("FinishSymbolTextLine1", finish1)
            Saveregistrysetting("FinishSymbolTextLine2", finish2)
            Saveregistrysetting("FinishSymbolTextLine3", finish3)

            ' Note fields are stored exactly as the combo text, untrimmed and without the "none"
            ' filtering that PackLines applies to the text lines.
            MPCWizMain.StartSymbolNoteField = CBStartSymbolNote.Text
            MPCWizMain.FinishSymbolNoteField = CBFinishSymbolNote.Text
            Saveregistrysetting("StartSymbolNoteField", MPCWizMain.StartSymbolNoteField)
            Saveregistrysetting("FinishSymbolNoteField", MPCWizMain.FinishSymbolNoteField)
            Saveregistrysetting("StartSymbolNote", MPCWizMain.StartSymbolNoteField)
            Saveregistrysetting("FinishSymbolNote", MPCWizMain.FinishSymbolNoteField)
        Catch ex As Exception
            ' A failure part-way through leaves the settings saved so far in place, and the dialog
            ' still closes with OK.
            Call MPCWizFns.Logerrormessage("E1", "FormRefreshTextOptions.SaveSettings")
        End Try
    End Sub

    Private Sub WIZFINISHBUTTON_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WIZFINISHBUTTON.Click
        SaveSettings()
        ' DialogResult is set before hiding so the caller can tell Finish from Cancel after the
        ' form disappears.
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub


    Private Sub WIZCANCELBUTTON_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WIZCANCELBUTTON.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' A second handler on the same Load event, which applies the card styling separately from the
    ''' setup in FormRefreshTextOptions_Load.
    ''' </summary>
    Private Sub FormRefreshTextOptions_CardLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call MPCCardStyleD.MakeCard(Me)
    End Sub

End Class

''' <summary>
''' Builds a fixed-size modal dialog in code where the user browses to a .mlr or .mlq file and picks
''' one of the profile names passed to the constructor. Browse stores the chosen path in
''' SelectedFile and shows it in the read-only box. The Refresh button, the Enter key and a
''' double-click on the list all go through OnAccept, which needs both a file and a profile before
''' it sets SelectedProfile and closes with OK. Cancel or Escape closes with Cancel and can leave an
''' earlier browsed path in SelectedFile, so callers should read the fields only after an OK result.
''' </summary>
Public Class FormXLSRefreshPicker

    'The modal form that lets the user pick the Milestones file whose chart is to be
    '  refreshed. The user browses to a Milestones file -- any .mlr or .mlq file -- and
    '  then picks one of the profiles to rebuild it with.

    Private ReadOnly initialDir As String

    Public SelectedFile As String = ""          'FULL path of the chosen Milestones file
    Public SelectedProfile As String = ""       'chosen profile (name from the list)

    Public Sub New(ByVal profiles As List(Of String), ByVal initDir As String)

        initialDir = initDir

        Text = "Refresh a chart"
        Call ApplyXLSFormIcon(Me)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        TopMost = True
        BackColor = Color.White
        Font = New Font("Segoe UI", 9.0F)
        AutoScaleDimensions = New SizeF(7.0F, 15.0F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(460, 324)

        Dim xFile As New Label
        xFile.Text = "Milestones file to refresh:"
        xFile.Location = New Point(12, 12)
        xFile.AutoSize = True
        Controls.Add(xFile)
        txtFile = New TextBox
        txtFile.Location = New Point(12, 34)
        txtFile.Size = New Size(342, 23)
        txtFile.ReadOnly = True
        Controls.Add(txtFile)
        Dim bBrowse As New Button
        bBrowse.Text = "Browse…"
        bBrowse.Location = New Point(362, 33)
        bBrowse.Size = New Size(86, 26)
        AddHandler bBrowse.Click, Sub() Call OnBrowse()
        Controls.Add(bBrowse)

        Dim xProfile As New Label
        xProfile.Text = "Profile to rebuild it with:"
        xProfile.Location = New Point(12, 70)
        xProfile.AutoSize = True
        Controls.Add(xProfile)
        lst = New ListBox
        lst.Location = New Point(12, 92)
        lst.Size = New Size(436, 176)
        lst.IntegralHeight = False
        For Each p As String In profiles
            lst.Items.Add(p)
        Next p
        ' Preselects the first profile so Enter works without a click; with an empty list nothing
        ' is selected and OnAccept will always refuse.
        If lst.Items.Count > 0 Then lst.SelectedIndex = 0
        ' A double-click on a profile accepts at once, through the same checks as the Refresh
        ' button.
        AddHandler lst.DoubleClick, Sub() Call OnAccept()
        Controls.Add(lst)

        Dim bReload As New Button
        bReload.Text = "Refresh"
        bReload.Location = New Point(268, 282)
        bReload.Size = New Size(84, 30)
        AddHandler bReload.Click, Sub() Call OnAccept()
        Controls.Add(bReload)
        AcceptButton = bReload

        Dim bCancel As New Button
        bCancel.Text = "Cancel"
        bCancel.Location = New Point(360, 282)
        bCancel.Size = New Size(84, 30)
        ' Giving Cancel a DialogResult lets it close the modal form without a handler.
        bCancel.DialogResult = DialogResult.Cancel
        Controls.Add(bCancel)
        CancelButton = bCancel

        Call XLSTheme.Apply(Me)

    End Sub

    Private Sub OnBrowse()
        'Let the user pick any Milestones file (.mlr or .mlq) as the file to refresh.
        Using dlg As New OpenFileDialog
            dlg.Filter = "Milestones Professional|*.mlr;*.mlq|All files|*.*"
            dlg.Title = "Pick the Milestones file to refresh"
            ' An empty initial directory leaves the dialog's default starting folder.
            If Len(initialDir) > 0 Then dlg.InitialDirectory = initialDir
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                ' Only an OK result replaces the file, so a cancelled browse keeps the earlier
                ' choice.
                SelectedFile = dlg.FileName
                txtFile.Text = dlg.FileName
            End If
        End Using
    End Sub

    Private Sub OnAccept()
        ' Stays blocked until Browse has succeeded at least once, because nothing else sets
        ' SelectedFile.
        If Len(SelectedFile) < 1 Then
            MsgBox("Pick a Milestones file to refresh (Browse…).", vbExclamation, "Message from Milestones")
            Exit Sub
        End If
        If lst.SelectedIndex < 0 Then
            MsgBox("Pick a profile to rebuild with.", vbExclamation, "Message from Milestones")
            Exit Sub
        End If
        ' The list holds only the strings added in the constructor, so the selected item converts
        ' straight back to the profile name.
        SelectedProfile = CStr(lst.SelectedItem)
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class

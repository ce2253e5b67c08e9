''' <summary>
''' A wizard page that sets up the first data graph: up to three value series picked from a field
''' list, each with a cumulative flag, a pattern and a color, plus the graph type (line, bar or wide
''' bar), its height, the alignment and whether the graph is shown. Values are read from the
''' registry on load and each time the page becomes visible, and written back before Back, Next or
''' Make Chart acts. While code fills the controls it sets mLoadingSettings, so the graph-type
''' handler does not rebuild the pattern combos in the middle of a restore. Each filler saves and
''' restores the flag's earlier value, so nested calls leave it as they found it.
''' </summary>
Public Class FormXLSWizardDataGraph1
    ''' <summary>
    ''' Fills CB_Alignment; RestoreSettings falls back to "Monthly" from this list when no alignment
    ''' is saved.
    ''' </summary>
    Friend Shared ReadOnly Alignments As String() = {"Daily", "Weekly", "Monthly", "Quarterly"}

    ' True while the form's own code sets the controls, so the change
    ' handlers ignore what it does while settings are restored and selected.
    Private mLoadingSettings As Boolean

    Private Sub FormXLSWizardDataGraph1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        MoveTheFormExcel(Me)
        Dim wasLoading As Boolean = mLoadingSettings
        mLoadingSettings = True
        Try
            CB_Alignment.Items.Clear()
            CB_Alignment.Items.AddRange(Alignments)
        Finally
            mLoadingSettings = wasLoading
        End Try
        ' Both combos are filled before RestoreSettings, because restoring selects saved values
        ' among their items.
        PopulateFieldCombos()
        RestoreSettings()
    End Sub

    ' Each time this page is shown, refresh the field combos, restore the
    ' saved settings and redraw the preview.
    Private Sub FormXLSWizardDataGraph1_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            PopulateFieldCombos()
            RestoreSettings()
            ' The preview is drawn after the restore so that it reflects the saved settings.
            ShowDataGraphPreview(Picture1)
        End If
    End Sub

    Private Sub PopulateFieldCombos()
        Dim wasLoading As Boolean = mLoadingSettings
        mLoadingSettings = True
        Try
            Dim fields As String() = DataGraphFieldList()
            Dim combos As ComboBox() = {CB_VS1, CB_VS2, CB_VS3}
            For Each cb As ComboBox In combos
                ' Keeps the current choice so that refilling the items does not lose it;
                ' SelectDataGraphCombo reselects it afterwards.
                Dim keep As String = cb.Text
                cb.BeginUpdate()
                cb.Items.Clear()
                cb.Items.AddRange(fields)
                cb.EndUpdate()
                SelectDataGraphCombo(cb, keep)
            Next
        Catch ex As Exception
            ' The error is logged and swallowed, so some combos may stay partly filled.
            Logerrormessage("E1", "PopulateFieldCombos")
        Finally
            mLoadingSettings = wasLoading
        End Try
    End Sub

    Private Function PatternCombos() As ComboBox()
        ' The order matches the series, so index i - 1 lines up with series i here, in
        ' PatternSettingKey and in SaveSettings.
        Return {CBLineoorbarpattern1, CBLineorpattern2, CBLineorpattern3}
    End Function

    ' True when the graph is drawn as a bar (or wide bar).
    Private Function GraphIsBar() As Boolean
        Return RB_G1Bar.Checked OrElse RB_G1WideBar.Checked
    End Function

    ' Refills the three pattern combos for the current graph type and selects
    ' the index saved for that graph type.
    Private Sub PopulatePatternCombos()
        Dim wasLoading As Boolean = mLoadingSettings
        mLoadingSettings = True
        Try
            Dim isBar As Boolean = GraphIsBar()
            Dim pcbs As ComboBox() = PatternCombos()
            For i = 1 To 3
                ' Patterns are stored under a key that depends on the graph type, so line and bar
                ' choices are kept apart. Values are 1-based: with no saved value the default "1"
                ' applies, and a stored "3" goes to SetupPatternCombo as 3.
                SetupPatternCombo(pcbs(i - 1), isBar, Getregistrysettinginteger(PatternSettingKey(i, isBar), "1"))
            Next
        Finally
            mLoadingSettings = wasLoading
        End Try
    End Sub

    ' Draws each line or bar pattern sample in its combo.
    Private Sub PatternCombo_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles CBLineoorbarpattern1.DrawItem, CBLineorpattern2.DrawItem, CBLineorpattern3.DrawItem
        DrawPatternItem(DirectCast(sender, ComboBox), e)
    End Sub

    ' Switching between line and bar retunes the pattern combos to draw that
    ' kind of pattern sample.
    Private Sub GraphType_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RB_G1Line.CheckedChanged, RB_G1Bar.CheckedChanged, RB_G1WideBar.CheckedChanged
        ' RestoreSettings calls PopulatePatternCombos itself, so radio changes made during a
        ' restore are ignored here.
        If mLoadingSettings Then Return
        Dim rb As RadioButton = TryCast(sender, RadioButton)
        ' CheckedChanged also fires for the radio being cleared; acting only on the newly checked
        ' one rebuilds the combos once per switch.
        If rb Is Nothing OrElse Not rb.Checked Then Return
        PopulatePatternCombos()
    End Sub

    Private Sub BTNColor1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTNColor1.Click
        ' The button color is redrawn only when PickDataGraphColor returns True.
        If PickDataGraphColor(BTNColor1, 1) Then ShowColorOnButton(BTNColor1, 1)
    End Sub

    Private Sub BTNColor2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTNColor2.Click
        If PickDataGraphColor(BTNColor2, 2) Then ShowColorOnButton(BTNColor2, 2)
    End Sub

    Private Sub BTNColor3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTNColor3.Click
        If PickDataGraphColor(BTNColor3, 3) Then ShowColorOnButton(BTNColor3, 3)
    End Sub

    ' A right click opens the color menu for that button.
    Private Sub BTNColor_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BTNColor1.MouseUp, BTNColor2.MouseUp, BTNColor3.MouseUp
        If e.Button <> MouseButtons.Right Then Return
        Dim b As Button = TryCast(sender, Button)
        If b Is Nothing Then Return
        ' Any sender other than BTNColor2 or BTNColor3 keeps color 1.
        Dim colorNo As Integer = 1
        If b Is BTNColor2 Then colorNo = 2
        If b Is BTNColor3 Then colorNo = 3
        DataGraphColorButtonMenu(b, colorNo)
    End Sub

    ' Restores the saved dialog settings into the controls so the page shows
    ' what is in the registry.
    Private Sub RestoreSettings()
        Dim wasLoading As Boolean = mLoadingSettings
        mLoadingSettings = True
        Try
            Dim combos As ComboBox() = {CB_VS1, CB_VS2, CB_VS3}
            Dim checks As CheckBox() = {CHK_Cum1, CHK_Cum2, CHK_Cum3}
            For i = 1 To 3
                Dim field As String = Getregistrysetting("xlsvs" & i, "none")
                SelectDataGraphCombo(combos(i - 1), field)
                ' The flag is stored as an integer; only 1 checks the box, and any other value
                ' leaves it unchecked.
                checks(i - 1).Checked = (Getregistrysettinginteger("xlsvscum" & i, "0") = 1)
            Next
            Dim gstring As String = Getregistrysetting("xlsgraph1type", "line")
            Dim g As String = FixedUpText(gstring)
            RB_G1Bar.Checked = (g = "bar")
            RB_G1WideBar.Checked = (g = "widebar")
            ' Line is checked whenever the fixed-up type is neither "bar" nor "widebar", so
            ' unknown or empty values show as line.
            RB_G1Line.Checked = Not RB_G1Bar.Checked AndAlso Not RB_G1WideBar.Checked
            CHK_ShowGraph1.Checked = (Getregistrysettinginteger("xlsshowgraph1", "0") = 1)
            ' The saved height, "1.5" by default, goes through DataGraphHeightValue together with
            ' NUD_Height1 before it is assigned.
            NUD_Height1.Value = DataGraphHeightValue(Getregistrysetting("xlsgraph1height", "1.5"), NUD_Height1)
            SelectDataGraphCombo(CB_Alignment, Getregistrysetting("xlsvsalignment", "Monthly"))
            ' This runs after the graph-type radios are set, because GraphIsBar decides which
            ' saved keys are read and what kind of pattern is drawn.
            PopulatePatternCombos()
            ShowColorOnButton(BTNColor1, 1)
            ShowColorOnButton(BTNColor2, 2)
            ShowColorOnButton(BTNColor3, 3)
        Catch ex As Exception
            ' A failure stops the restore at that step, so later controls keep their previous
            ' values.
            Logerrormessage("E1", "RestoreSettings")
        Finally
            mLoadingSettings = wasLoading
        End Try
    End Sub

    Friend Sub SaveSettings()
        Try
            Dim combos As ComboBox() = {CB_VS1, CB_VS2, CB_VS3}
            Dim checks As CheckBox() = {CHK_Cum1, CHK_Cum2, CHK_Cum3}
            Dim pcbs As ComboBox() = PatternCombos()
            Dim isBar As Boolean = GraphIsBar()
            For i = 1 To 3
                ' Appending "" turns a Nothing text into an empty string before Trim.
                Saveregistrysetting("xlsvs" & i, Trim(combos(i - 1).Text & ""))
                Saveregistrysetting("xlsvscum" & i, If(checks(i - 1).Checked, "1", "0"))
                ' With no selection nothing is written, so the pattern stored earlier for that key
                ' stays.
                If pcbs(i - 1).SelectedIndex >= 0 Then
                    ' Stored as SelectedIndex + 1: the third item, index 2, is saved as "3" under
                    ' the key for the current graph type.
                    Saveregistrysetting(PatternSettingKey(i, isBar), CStr(pcbs(i - 1).SelectedIndex + 1))
                End If
            Next
            Dim g As String = "line"
            If RB_G1Bar.Checked Then g = "bar"
            ' WideBar is tested last, so it wins if both bar radios were checked.
            If RB_G1WideBar.Checked Then g = "widebar"
            Saveregistrysetting("xlsgraph1type", g)
            Saveregistrysetting("xlsshowgraph1", If(CHK_ShowGraph1.Checked, "1", "0"))
            Saveregistrysetting("xlsgraph1height", NUD_Height1.Value.ToString)
            Saveregistrysetting("xlsvsalignment", Trim(CB_Alignment.Text & ""))
        Catch ex As Exception
            ' The error is logged and swallowed; settings after the failing step are not written.
            Logerrormessage("E1", "SaveSettings")
        End Try
    End Sub

    Private Sub BTN_Back_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Back.Click
        SaveSettings()
        ' The target page is created only if it does not exist or has been disposed; otherwise the
        ' existing instance is reused.
        If FormXLSWizardAddTextx Is Nothing OrElse FormXLSWizardAddTextx.IsDisposed Then FormXLSWizardAddTextx = New FormXLSWizardAddText()
        ShowNextXLSForm(FormXLSWizardAddTextx, Me)
    End Sub

    Private Sub BTN_Next_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Next.Click
        SaveSettings()
        ' With graph 1 hidden, graph 2 is also switched off and its page is skipped in favor of
        ' the stoplights page.
        If Not CHK_ShowGraph1.Checked Then
            Saveregistrysetting("xlsshowgraph2", "0")
            If FormXLSWizardStoplightsx Is Nothing OrElse FormXLSWizardStoplightsx.IsDisposed Then FormXLSWizardStoplightsx = New FormXLSWizardStoplights()
            ShowNextXLSForm(FormXLSWizardStoplightsx, Me)
            Return
        End If
        If FormXLSWizardDataGraph2x Is Nothing OrElse FormXLSWizardDataGraph2x.IsDisposed Then FormXLSWizardDataGraph2x = New FormXLSWizardDataGraph2()
        ShowNextXLSForm(FormXLSWizardDataGraph2x, Me)
    End Sub

    Private Sub BTN_MakeChart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_MakeChart.Click
        SaveSettings()
        ' Settings and the profile are saved before confirming, so they persist even if the user
        ' declines.
        SaveLoadedProfile()
        ' The chart is made only when ConfirmSymbolTextOrNotes returns True; otherwise this page
        ' stays visible.
        If ConfirmSymbolTextOrNotes(Me) Then
            Me.Hide()
            MakeChart()
        End If
    End Sub

    Private Sub BTN_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Cancel.Click
        Me.Hide()
        QuitIfHost()
    End Sub

    ''' <summary>
    ''' A second handler on the same Load event; both this and FormXLSWizardDataGraph1_Load run when
    ''' the form loads.
    ''' </summary>
    Private Sub FormXLSWizardDataGraph1_CardLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        MakeCard(Me)
    End Sub
End Class

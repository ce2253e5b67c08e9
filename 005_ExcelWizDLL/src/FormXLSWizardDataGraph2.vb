''' <summary>
''' The second data-graph page of the wizard lets the user set fields, cumulative flags, graph type,
''' visibility, overlay, height, colors and line or bar patterns for series 4 to 6, and keeps each
''' of them in registry settings. On load, and each time the page becomes visible, it refills the
''' field lists and restores the saved settings; on becoming visible it also redraws the preview.
''' While code is setting controls, mLoadingSettings is raised so the graph-type handler ignores
''' those changes. Back, Next and Make Chart each save the settings before moving on, so later pages
''' and the chart read current values.
''' </summary>
Public Class FormXLSWizardDataGraph2

    ' used to ignore unwanted events while setting up the page
    Private mLoadingSettings As Boolean

    ''' <summary>
    ''' The field lists are filled before settings are restored, because restoring selects the saved
    ''' field names in those same combos.
    ''' </summary>
    Private Sub FormXLSWizardDataGraph2_Load(sender As Object, e As EventArgs) Handles Me.Load
        MoveTheFormExcel(Me)
        PopulateFieldCombos()
        RestoreSettings()
    End Sub

    ''' <summary>
    ''' The wizard hides and re-shows this page during navigation, so the lists, settings and
    ''' preview are rebuilt only when the page becomes visible, not when it is hidden.
    ''' </summary>
    Private Sub FormXLSWizardDataGraph2_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            PopulateFieldCombos()
            RestoreSettings()
            ShowDataGraphPreview(Picture1)
        End If
    End Sub

    Private Sub PopulateFieldCombos()
        ' The previous flag value is kept and put back in Finally, so a nested call cannot end the
        ' loading period of the caller that raised it.
        Dim saveLoading As Boolean = mLoadingSettings
        mLoadingSettings = True
        Try
            Dim fields() As String = DataGraphFieldList()
            Dim combos() As ComboBox = {CB_VS4, CB_VS5, CB_VS6}
            For Each cb As ComboBox In combos
                ' The current text is kept before the list is cleared and is then reselected, so
                ' refilling does not lose the user's choice.
                Dim current As String = cb.Text
                cb.BeginUpdate()
                cb.Items.Clear()
                cb.Items.AddRange(fields)
                cb.EndUpdate()
                SelectDataGraphCombo(cb, current)
            Next cb
        Catch ex As Exception
            Logerrormessage("E1", "PopulateFieldCombos2")
        Finally
            mLoadingSettings = saveLoading
        End Try
    End Sub

    ''' <summary>
    ''' The order matches series 4, 5 and 6, so series s uses index s - 4.
    ''' </summary>
    Private Function PatternCombos() As ComboBox()
        Return {CBLineoorbarpattern1, CBLineorpattern2, CBLineorpattern3}
    End Function

    Private Function GraphIsBar() As Boolean
        Return RB_G2Bar.Checked OrElse RB_G2WideBar.Checked
    End Function

    Private Sub PopulatePatternCombos()
        Dim saveLoading As Boolean = mLoadingSettings
        mLoadingSettings = True
        Try
            Dim isBarGraph As Boolean = GraphIsBar()
            Dim combos() As ComboBox = PatternCombos()
            ' Each graph type keeps its own saved pattern because the key depends on isBarGraph,
            ' and the stored value is 1-based: a saved "3" stands for list index 2.
            For series As Integer = 4 To 6
                SetupPatternCombo(combos(series - 4), isBarGraph, Getregistrysettinginteger(PatternSettingKey(series, isBarGraph), "1"))
            Next series
        Finally
            ' The flag is restored even if an exception passes out of this method to its caller.
            mLoadingSettings = saveLoading
        End Try
    End Sub

    Private Sub PatternCombo_DrawItem(sender As Object, e As DrawItemEventArgs) _
        Handles CBLineoorbarpattern1.DrawItem, CBLineorpattern2.DrawItem, CBLineorpattern3.DrawItem
        DrawPatternItem(DirectCast(sender, ComboBox), e)
    End Sub

    ' the graph type is set by clicking a radio button
    ' when this happens, set the possible line and bar patterns to 
    ' correspond to the graph type clicked
    Private Sub GraphType_CheckedChanged(sender As Object, e As EventArgs) Handles _
        RB_G2Line.CheckedChanged, RB_G2Bar.CheckedChanged, RB_G2WideBar.CheckedChanged
        ' RestoreSettings sets the radio buttons while the flag is raised, so this check stops the
        ' pattern lists from being rebuilt during a restore.
        If mLoadingSettings Then Exit Sub
        Dim rb As RadioButton = TryCast(sender, RadioButton)
        ' CheckedChanged fires for both the button being cleared and the one being checked, so
        ' acting only on the checked one rebuilds the lists once.
        If rb IsNot Nothing AndAlso rb.Checked Then
            PopulatePatternCombos()
        End If
    End Sub

    Private Sub BTNColor1_Click(sender As Object, e As EventArgs) Handles BTNColor1.Click
        ' Button numbers map to series 4, 5 and 6, and the button is repainted only when a color
        ' was actually picked.
        If PickDataGraphColor(BTNColor1, 4) Then ShowColorOnButton(BTNColor1, 4)
    End Sub
    Private Sub BTNColor2_Click(sender As Object, e As EventArgs) Handles BTNColor2.Click
        If PickDataGraphColor(BTNColor2, 5) Then ShowColorOnButton(BTNColor2, 5)
    End Sub
    Private Sub BTNColor3_Click(sender As Object, e As EventArgs) Handles BTNColor3.Click
        If PickDataGraphColor(BTNColor3, 6) Then ShowColorOnButton(BTNColor3, 6)
    End Sub

    Private Sub BTNColor_MouseUp(sender As Object, e As MouseEventArgs) Handles _
        BTNColor1.MouseUp, BTNColor2.MouseUp, BTNColor3.MouseUp
        If e.Button = MouseButtons.Right Then
            Dim b As Button = TryCast(sender, Button)
            If b IsNot Nothing Then
                ' A right click maps the buttons to s = 1, 2 or 3, so the series is 3 + s; for
                ' example, BTNColor2 gives series 5.
                Dim s As Integer = If(b Is BTNColor1, 1, If(b Is BTNColor2, 2, 3))
                DataGraphColorButtonMenu(b, 3 + s)
            End If
        End If
    End Sub

    Private Sub RestoreSettings()
        Dim saveLoading As Boolean = mLoadingSettings
        mLoadingSettings = True
        Try
            ' the fields graphed
            Dim combos() As ComboBox = {CB_VS4, CB_VS5, CB_VS6}
            Dim cums() As CheckBox = {CHK_Cum4, CHK_Cum5, CHK_Cum6}
            For s As Integer = 4 To 6
                ' A field defaults to "none", and the cumulative flag is on only when its stored
                ' value is 1.
                SelectDataGraphCombo(combos(s - 4), Getregistrysetting("xlsvs" & s, "none"))
                cums(s - 4).Checked = (Getregistrysettinginteger("xlsvscum" & s, "0") = 1)
            Next s
            ' line, bar or wide bar
            Dim type2 As String = FixedUpText(Getregistrysetting("xlsgraph2type", "line"))
            RB_G2Bar.Checked = (type2 = "bar")
            RB_G2WideBar.Checked = (type2 = "widebar")
            ' Any stored type other than "bar" or "widebar" falls back to line (for example, "pie"
            ' becomes line), so exactly one button ends up checked before the pattern lists, which
            ' read GraphIsBar, are filled.
            RB_G2Line.Checked = Not RB_G2Bar.Checked AndAlso Not RB_G2WideBar.Checked
            ' whether graph is shown, and if so, how overlaid
            CHK_ShowGraph2.Checked = (Getregistrysettinginteger("xlsshowgraph2", "0") = 1)
            CHK_Overlay.Checked = (Getregistrysettinginteger("xlsvsoverlay", "0") = 1)
            ' height
            NUD_Height2.Value = DataGraphHeightValue(Getregistrysetting("xlsgraph2height", "1.5"), NUD_Height2)
            ' color and line or bar pattern
            PopulatePatternCombos()
            ShowColorOnButton(BTNColor1, 4)
            ShowColorOnButton(BTNColor2, 5)
            ShowColorOnButton(BTNColor3, 6)
        Catch ex As Exception
            Logerrormessage("E1", "RestoreSettings2")
        Finally
            mLoadingSettings = saveLoading
        End Try
    End Sub

    Friend Sub SaveSettings()
        Try
            ' the fields graphed
            Dim combos() As ComboBox = {CB_VS4, CB_VS5, CB_VS6}
            Dim cums() As CheckBox = {CHK_Cum4, CHK_Cum5, CHK_Cum6}
            Dim patterns() As ComboBox = PatternCombos()
            Dim isBar As Boolean = GraphIsBar()
            For s As Integer = 4 To 6
                ' Field names are trimmed so stray spaces typed into a combo are not stored.
                Saveregistrysetting("xlsvs" & s, Trim(combos(s - 4).Text))
                Saveregistrysetting("xlsvscum" & s, If(cums(s - 4).Checked, "1", "0"))
                ' With no pattern selected, nothing is written, so the earlier saved pattern for
                ' this graph type stays.
                If patterns(s - 4).SelectedIndex >= 0 Then
                    Saveregistrysetting(PatternSettingKey(s, isBar), CStr(patterns(s - 4).SelectedIndex + 1))
                End If
            Next s
            ' line, bar or wide bar
            Dim type2 As String = "line"
            ' Line is kept only when neither bar option is checked.
            If RB_G2Bar.Checked Then type2 = "bar"
            If RB_G2WideBar.Checked Then type2 = "widebar"
            Saveregistrysetting("xlsgraph2type", type2)
            ' whether graph is shown, and if so, how overlaid
            Saveregistrysetting("xlsshowgraph2", If(CHK_ShowGraph2.Checked, "1", "0"))
            Saveregistrysetting("xlsvsoverlay", If(CHK_Overlay.Checked, "1", "0"))
            ' height
            Saveregistrysetting("xlsgraph2height", NUD_Height2.Value.ToString())
        Catch ex As Exception
            Logerrormessage("E1", "SaveSettings2")
        End Try
    End Sub

    Private Sub BTN_Back_Click(sender As Object, e As EventArgs) Handles BTN_Back.Click
        SaveSettings()
        ' The earlier page is reused unless it was never made or has been disposed.
        If FormXLSWizardDataGraph1x Is Nothing OrElse FormXLSWizardDataGraph1x.IsDisposed Then
            FormXLSWizardDataGraph1x = New FormXLSWizardDataGraph1
        End If
        ShowNextXLSForm(FormXLSWizardDataGraph1x, Me)
    End Sub

    Private Sub BTN_Next_Click(sender As Object, e As EventArgs) Handles BTN_Next.Click
        SaveSettings()
        If FormXLSWizardStoplightsx Is Nothing OrElse FormXLSWizardStoplightsx.IsDisposed Then
            FormXLSWizardStoplightsx = New FormXLSWizardStoplights
        End If
        ShowNextXLSForm(FormXLSWizardStoplightsx, Me)
    End Sub

    ''' <summary>
    ''' The page and profile are saved before the confirmation, so if it returns False, the settings
    ''' are already stored and the page stays open.
    ''' </summary>
    Private Sub BTN_MakeChart_Click(sender As Object, e As EventArgs) Handles BTN_MakeChart.Click
        SaveSettings()
        XLSSaveSettings.SaveLoadedProfile()
        If Not ConfirmSymbolTextOrNotes(Me) Then Exit Sub
        Me.Hide()
        MakeChart()
    End Sub

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        ' Cancel hides the page without saving its settings.
        Me.Hide()
        QuitIfHost()
    End Sub

    ''' <summary>
    ''' This second Load handler runs on the same event as the first and applies the card styling.
    ''' </summary>
    Private Sub FormXLSWizardDataGraph2_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        XLSCardStyle.MakeCard(Me)
    End Sub

End Class

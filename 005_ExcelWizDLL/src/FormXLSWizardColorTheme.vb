''' <summary>
''' Wizard page for the Excel export where the user picks a color theme, a shading mode, toolbox
''' colors, gridline omission, shadows and highlights, and yearly-to-daily vertical gridlines.
''' LoadSettings copies the stored values into the controls while mLoading blocks the change
''' handlers. It then applies the theme and gridlines to objMilestonesTemp and repaints the preview
''' in PictureBox1. Once the form is visible and loading is done, each control change saves every
''' setting, and all but the highlights option also reapply the theme and refresh the preview. Back
''' and Make Chart save before moving on, and Cancel hides the form and calls QuitIfHost.
''' </summary>
Public Class FormXLSWizardColorTheme
    ''' <summary>
    ''' Set only while LoadSettings fills the controls, so the handlers and ReapplyColorTheme ignore
    ''' those assignments instead of saving half-loaded values or redrawing the preview for each
    ''' control.
    ''' </summary>
    Dim mLoading As Boolean = False
    Private Sub FormXLSWizardColorTheme_Load(sender As Object, e As EventArgs) Handles Me.Load
        XLSCommonFunctions.MoveTheFormExcel(Me)
        LoadSettings()
    End Sub

    ''' <summary>
    ''' Runs on every showing of the page, not just the first, so the controls and preview are
    ''' re-read from the stored settings each time the user returns here.
    ''' </summary>
    Private Sub FormXLSWizardColorTheme_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible = True Then
            XLSCommonFunctions.mGridlinePageVisited = True
            LoadSettings()
        End If
    End Sub

    Private Sub LoadSettings()
        
        
        ' Set before the Try so the Finally clears it even when a read throws partway through.
        mLoading = True
        Try

            Dim keyname As String, default_value As String

            Dim val As String
            Dim list_index As Integer

            'Color Theme
            FillThemeList()
            ' The theme list is rebuilt before the stored theme is checked against it. A stored
            ' value that is not an item, such as a theme no longer returned by getcolorthemelist,
            ' falls back to the literal default.
            keyname = "colorthemeshading" ' registry key
            default_value = "Use Schedule Shading"
            val = XLSCommonFunctions.Getregistrysetting(keyname, default_value)
            list_index = CBColorThemeShading.Items.IndexOf(val)
            If list_index < 0 Then val = "Use Schedule Shading"
            CBColorThemeShading.Text = val

            keyname = "colortheme" ' registry key
            default_value = "none"
            val = XLSCommonFunctions.Getregistrysetting(keyname, default_value)
            list_index = CBcolortheme.Items.IndexOf(val)
            If list_index < 0 Then val = "none"
            CBcolortheme.Text = val

            ' Flags are stored as integers and only 1 counts as checked; toolbox colors defaults
            ' on, the others default off.
            CHKToolBoxColors.Checked = XLSCommonFunctions.Getregistrysettinginteger("bIncludeToolboxColors", "1") = 1
            CHKLeaveOutGridlines.Checked = XLSCommonFunctions.Getregistrysettinginteger("bLeaveOutGridlines", "0") = 1
            CHKHighlights.Checked = XLSCommonFunctions.Getregistrysettinginteger("applyshadowsandhighlights", "0") = 1

            CHKYearlyGridLines.Checked = XLSCommonFunctions.Getregistrysettinginteger("xlsgridyearly", "0") = 1
            CHKQuarterlyGridLines.Checked = XLSCommonFunctions.Getregistrysettinginteger("xlsgridquarterly", "0") = 1
            CHKMonthlyGridLines.Checked = XLSCommonFunctions.Getregistrysettinginteger("xlsgridmonthly", "0") = 1
            CHKWeeklyGridLines.Checked = XLSCommonFunctions.Getregistrysettinginteger("xlsgridweekly", "0") = 1
            CHKDailyGridLines.Checked = XLSCommonFunctions.Getregistrysettinginteger("xlsgriddaily", "0") = 1
            ' Index 0 of the shading list disables the leave-out-gridlines option, so the option
            ' is usable only with the other shading choices.
            CHKLeaveOutGridlines.Enabled = CBColorThemeShading.SelectedIndex <> 0

        Catch ex As Exception
            Logerrormessage("E1", "FormXLSWizardColorTheme.LoadSettings")
        Finally
            mLoading = False
        End Try

        ' Called after the Finally has cleared mLoading; inside the Try it would return at once
        ' and the preview would not update.
        ReapplyColorTheme()

    End Sub
    ''' <summary>
    ''' Rebuilds the theme combo from the "|"-separated getcolorthemelist, with "none" always first.
    ''' Blank entries, "mlscurrentthemetoolbar", "none" and "WizColorTheme" (any case) are skipped,
    ''' and exact duplicates are dropped. For example, "none|Blue| Blue |WizColorTheme" gives the
    ''' items none and Blue.
    ''' </summary>
    Private Sub FillThemeList()


        ' Items.Clear loses the selection, so the old text is kept and restored only if the
        ' rebuilt list still contains it.
        Dim lvalueOld As String = If(CBcolortheme.Text, "") ' save to restore if appropriate
        CBcolortheme.Items.Clear()

        CBcolortheme.Items.Add("none") ' always allowed
        Try
            If objMilestonesTemp Is Nothing Then GetMilestones()

            ' Appending "" turns a Nothing list into an empty string, whose single empty item the
            ' Len check skips.
            Dim sList() As String = Split(objMilestonesTemp.getcolorthemelist & "", "|")
            Dim sTheme As String
            For Each sTheme In sList
                sTheme = Trim(sTheme)
                If Len(sTheme) Then
                    If LCase(sTheme) = "mlscurrentthemetoolbar" Then
                    ElseIf LCase(sTheme) = "none" Then
                        ' don't add; already has been added
                    ElseIf LCase(sTheme) = LCase("WizColorTheme") Then
                        ' don't add; this is a temporary theme name
                    ElseIf CBcolortheme.Items.IndexOf(sTheme) < 0 Then
                        CBcolortheme.Items.Add(sTheme)
                    End If
                End If
            Next
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSWizardColorTheme.FillThemeList")
        End Try

        If Len(lvalueOld) > 0 Then
            If CBcolortheme.Items.IndexOf(lvalueOld) >= 0 Then
                CBcolortheme.Text = lvalueOld
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the theme first and the vertical gridlines second, the gridlines taken from the
    ''' current checkbox states rather than the stored settings.
    ''' </summary>
    Private Sub ReapplyColorTheme()

        If mLoading Then Return
        Try
            XLSApplyColorTheme(objMilestonesTemp)

            XLSApplyVerticalGridlines(objMilestonesTemp, GridlineBoxes)
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSWizardColorTheme.ReapplyColorTheme")
        End Try

        ' Outside the Try, so the preview is refreshed even after an apply failure has been
        ' logged.
        RefreshXLSPreview(PictureBox1)
        Return

    End Sub

    Private Sub CBcolortheme_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolortheme.SelectedIndexChanged
        ' Changes made while the page is hidden are neither saved nor rendered.
        If Me.Visible = False Then Exit Sub
        If mLoading Then Exit Sub
        SaveSettings()
        ReapplyColorTheme()
    End Sub
    Private Sub CBColorThemeShading_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBColorThemeShading.SelectedIndexChanged
        ' Updated before the visibility and loading checks so the enabled state tracks the shading
        ' even while settings load.
        CHKLeaveOutGridlines.Enabled = CBColorThemeShading.SelectedIndex <> 0
        If Me.Visible = False Then Exit Sub
        If mLoading Then Exit Sub
        SaveSettings()
        ReapplyColorTheme()
    End Sub
    Private Sub CHKThemeOption_CheckedChanged(sender As Object, e As EventArgs) Handles CHKToolBoxColors.CheckedChanged,
        CHKLeaveOutGridlines.CheckedChanged
        If Me.Visible = False Then Exit Sub
        If mLoading Then Exit Sub
        SaveSettings()
        ReapplyColorTheme()
    End Sub
    Private Sub CHKHighlights_CheckedChanged(sender As Object, e As EventArgs) Handles CHKHighlights.CheckedChanged
        If Me.Visible = False Then Exit Sub
        If mLoading Then Exit Sub
        SaveSettings()
        ' don't need to reapply: not in theme
    End Sub
    ''' <summary>
    ''' The order is yearly, quarterly, monthly, weekly, daily, and this array is passed in that
    ''' order to XLSApplyVerticalGridlines.
    ''' </summary>
    Private Function GridlineBoxes() As Boolean()
        Return {CHKYearlyGridLines.Checked,
        CHKQuarterlyGridLines.Checked,
        CHKMonthlyGridLines.Checked,
        CHKWeeklyGridLines.Checked,
        CHKDailyGridLines.Checked}
    End Function
    Private Sub CHKGridLines_CheckedChanged(sender As Object, e As EventArgs) Handles CHKDailyGridLines.CheckedChanged,
        CHKWeeklyGridLines.CheckedChanged,
        CHKMonthlyGridLines.CheckedChanged,
        CHKQuarterlyGridLines.CheckedChanged,
        CHKYearlyGridLines.CheckedChanged
        If Me.Visible = False Then Exit Sub
        If mLoading Then Exit Sub
        SaveSettings()
        ReapplyColorTheme()
    End Sub

    ''' <summary>
    ''' Writes every control on each call, not just the one that changed. Flags are written as "1"
    ''' or "0" to match the integer reads in LoadSettings, and a blank theme is stored as "none",
    ''' the same value the load falls back to.
    ''' </summary>
    Sub SaveSettings()
        Try

            Dim keyname As String, keyvalue As String

            keyvalue = Trim(CBcolortheme.Text & "")
            If Len(keyvalue) = 0 Then
                keyvalue = "none"
            End If
            keyname = "colortheme" ' different from color scheme
            Saveregistrysetting(keyname, keyvalue)

            keyname = "colorthemeshading"
            keyvalue = CBColorThemeShading.Text
            Saveregistrysetting(keyname, keyvalue)

            keyname = "bIncludeToolboxColors"
            keyvalue = If(CHKToolBoxColors.Checked, "1", "0")
            Saveregistrysetting(keyname, keyvalue)

            keyname = "bLeaveOutGridlines"
            keyvalue = If(CHKLeaveOutGridlines.Checked, "1", "0")
            Saveregistrysetting(keyname, keyvalue)

            keyname = "applyshadowsandhighlights"
            keyvalue = If(CHKHighlights.Checked, "1", "0")
            Saveregistrysetting(keyname, keyvalue)

            keyname = "xlsgridyearly"
            keyvalue = If(CHKYearlyGridLines.Checked, "1", "0")
            Saveregistrysetting(keyname, keyvalue)

            keyname = "xlsgridquarterly"
            keyvalue = If(CHKQuarterlyGridLines.Checked, "1", "0")
            Saveregistrysetting(keyname, keyvalue)

            keyname = "xlsgridmonthly"
            keyvalue = If(CHKMonthlyGridLines.Checked, "1", "0")
            Saveregistrysetting(keyname, keyvalue)

            keyname = "xlsgridweekly"
            keyvalue = If(CHKWeeklyGridLines.Checked, "1", "0")
            Saveregistrysetting(keyname, keyvalue)

            keyname = "xlsgriddaily"
            keyvalue = If(CHKDailyGridLines.Checked, "1", "0")
            Saveregistrysetting(keyname, keyvalue)
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSWizardColorTheme.SaveSettings")
        End Try
    End Sub


    Private Sub BTN_Back_Click(sender As Object, e As EventArgs) Handles BTN_Back.Click
        SaveSettings()

        ' Reuses the layout page unless it was never created or has been disposed.
        If FormXLSWizardLayoutx Is Nothing OrElse FormXLSWizardLayoutx.IsDisposed Then
            FormXLSWizardLayoutx = New FormXLSWizardLayout
        End If
        ShowNextXLSForm(FormXLSWizardLayoutx, Me)
    End Sub

    Private Sub BTN_MakeChart_Click(sender As Object, e As EventArgs) Handles BTN_MakeChart.Click
        SaveSettings()

        If iCoded = 1 Then
            mReportCodedCreation = GetShowCreationReportPref()
        End If
        ' The profile is saved before the confirmation, so the settings persist even if the user
        ' declines; the form hides and the chart is made only when ConfirmSymbolTextOrNotes
        ' returns True.
        Call XLSSaveSettings.SaveLoadedProfile()
        If ConfirmSymbolTextOrNotes(Me) Then
            Me.Hide()
            MakeChart()
        End If

    End Sub

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        ' Does not call SaveSettings, though the change handlers have already saved each edit made
        ' while the page was visible.
        Me.Hide()
        QuitIfHost()
    End Sub

    ''' <summary>
    ''' A second Load handler that applies the card styling alongside the positioning and settings
    ''' load done in the first.
    ''' </summary>
    Private Sub FormXLSWizardColorTheme_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        XLSCardStyle.MakeCard(Me)
    End Sub
End Class

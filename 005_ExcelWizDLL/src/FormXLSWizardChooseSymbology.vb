Public Class FormXLSWizardChooseSymbology

    ' Symbology Wizard form. A preview of the chart template sits on top.
    ' Below it are the chart type drop-down, the 'symbology set' up/down
    ' (which set of the chosen symbology, 1 to 20), the icon column picker,
    ' the current template name, the BTN_CustomizeSymbology button and a
    ' description of the chosen type. The navigation buttons
    ' (back/cancel/make chart/next) are at the bottom.

    Private Sub FormXLSWizardChooseSymbology_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MoveTheFormExcel(Me)

    End Sub
    Private Sub FormXLSWizardChooseSymbology_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Visible Then
            ' the symbology page is shown: bring back the picks saved before,
            ' fill the icon list, and draw the preview of the current template
            RestoreSymbologySettings()
            ' This order matters: the picks are restored first, because the template file and the
            ' preview are worked out from the drop-down and the up/down.
            XLSFillIconCombo(CB_Icon)
            RefreshSymbologyPreview()
        End If
    End Sub

    ' the builtin chart types shown in the drop-down: their key, their
    ' template, whether they have a number (1 to 20) after the template
    ' name, and the 'build symbology' number of each type. 1 is
    ' milestones, 4 is finish and baseline, 5 is gantt bars, 6 is gantt
    ' bars and baseline, 7 is custom symbology.
    Private Structure SymbologyDef
        Public Key As String
        Public TemplateStem As String
        Public Numbered As Boolean
        Public BuildSymbology As Integer
    End Structure
    Private Shared Function MakeDef(ByVal k As String, ByVal stem As String _
        , ByVal numbered As Boolean, ByVal build As Integer) As SymbologyDef
        Dim d As SymbologyDef
        d.Key = k
        d.TemplateStem = stem
        d.Numbered = numbered
        d.BuildSymbology = build
        Return d
    End Function
    Private Shared ReadOnly mDefs() As SymbologyDef = {
        MakeDef("ganttbars-current", "Ganttwizard", True, 5),
        MakeDef("ganttbars-currentandbaseline", "Ganttplusbaselinewizard", True, 6),
        MakeDef("ganttbars-customsymbology", "Ganttcustomwizard.mlr", False, 7),
        MakeDef("milestones-finishandbaseline", "FinishDatesplusBaselinewizard.mlr", False, 4),
        MakeDef("milestones-finishdatesrolledup", "finishdatesrolledup.mlr", False, 1),
        MakeDef("milestones-finishdatesscattered", "finishdatesscattered.mlr", False, 1),
        MakeDef("summary-presentationtimeline", "presentationtimelinewizard.mlr", False, 1)}

    Private Function CurrentDef() As SymbologyDef
        Dim picked As String = FixedUpText(CB_Symbology.Text)
        For Each d As SymbologyDef In mDefs
            ' A key must equal what FixedUpText makes of its drop-down item's text, or that item
            ' never matches.
            If d.Key = picked Then Return d
        Next
        ' No key matched, so the first entry (Gantt bars - Current) is used.
        Return mDefs(0)
    End Function

    ' the template file the current pick uses, in the Msp folder:
    ' the base template name on its own when the pick has no number,
    ' otherwise that base name with the up/down number and .mlr on
    ' the end
    Private Function SymbologyTemplateFile() As String
        Dim d As SymbologyDef = CurrentDef()
        Dim sysfolder As String = Getregistrysetting("sysfolder", "")
        ' Numbered stems get the set number and .mlr added. For example "Ganttwizard" with set 3
        ' gives sysfolder & "msp\Ganttwizard3.mlr". Unnumbered stems are used as they stand, so
        ' they must carry their own .mlr.
        If d.Numbered Then
            Dim x As Integer = Convert.ToInt32(Updownsymbologyset.Value)
            If x < 1 Then x = 1
            Return sysfolder & "msp\" & d.TemplateStem & CStr(x) & ".mlr"
        End If
        Return sysfolder & "msp\" & d.TemplateStem
    End Function

    ' the symbology a previous run saved is brought back into the
    ' Symbology Wizard picks: the chart type (by its keyed name, with
    ' the first entry when none matches) and the symbology set number,
    ' kept within the up/down's range
    Private mLoadingSymbology As Boolean

    Private Sub RestoreSymbologySettings()
        ' While this flag is set, selecting the item and setting the number do not fire a save or
        ' a preview. It also stops CB_Symbology_SelectedIndexChanged from resetting the restored
        ' set number to the minimum.
        mLoadingSymbology = True
        Try
            Dim picked As String = FixedUpText(Getregistrysetting("xlssymbologytype", "ganttbars-current"))
            Dim pos As Integer
            For pos = 0 To CB_Symbology.Items.Count - 1
                If FixedUpText(CStr(CB_Symbology.Items(pos))) = picked Then
                    CB_Symbology.SelectedIndex = pos
                    Exit For
                End If
            Next
            ' No saved key matched any item, so the first item is used.
            If CB_Symbology.SelectedIndex < 0 Then CB_Symbology.SelectedIndex = 0

            ' Out-of-range saved numbers are clamped to the up/down's range. For example "25"
            ' becomes 20 and "0" becomes 1.
            Dim setnum As Integer = SmartStringToInt(Getregistrysetting("xlssymbologyset", "1"), 1)
            If setnum < Convert.ToInt32(Updownsymbologyset.Minimum) Then setnum = Convert.ToInt32(Updownsymbologyset.Minimum)
            If setnum > Convert.ToInt32(Updownsymbologyset.Maximum) Then setnum = Convert.ToInt32(Updownsymbologyset.Maximum)
            Updownsymbologyset.Value = setnum
        Finally
            mLoadingSymbology = False
        End Try
        UpdateSymbologyControls()
    End Sub

    ' What you see for the current pick: the symbology set number shows
    ' for the numbered types, the Customize symbology... button only for
    ' the custom symbology type, the icon column row for the icon-driven
    ' types, and the description pane shows what the pick draws. If no
    ' description can be had, the pane keeps what it shows.
    Private Sub UpdateSymbologyControls()
        Dim d As SymbologyDef = CurrentDef()
        Updownsymbologyset.Visible = d.Numbered
        Label1.Visible = d.Numbered
        BTN_CustomizeSymbology.Visible = (d.BuildSymbology = 7)
        BTN_CustomizeSymbology.Enabled = (d.BuildSymbology = 7)
        LBL_Icon.Visible = IconSymbology(d.Key)
        CB_Icon.Visible = LBL_Icon.Visible
        Try
            TXTChartDescription.Text = XLSSymbologyDescription(d.Key)
        Catch ex As Exception
        End Try
    End Sub

    ' picking a different column for the icons saves the pick
    Private Sub CB_Icon_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Icon.SelectedIndexChanged
        If Not mLoadingSymbology Then XLSSaveIconPick(CB_Icon)
    End Sub

    ' loads the template the current pick uses, shows its name, sets up
    ' the preview columns with dummy data and draws the result into the
    ' picture box
    Private Sub RefreshSymbologyPreview()
        Try
            ' Every step below uses objMilestonesTemp, so it is obtained first when it is missing.
            If objMilestonesTemp Is Nothing Then GetMilestones()
            Dim tfile As String = SymbologyTemplateFile()
            Try : CurrentTemplate.Text = System.IO.Path.GetFileName(tfile) : Catch : End Try
            XLSRevertColorTheme(objMilestonesTemp)
            DebugLogMilestones("LoadFileAsTemplate (RefreshSymbologyPreview)", tfile)
            ' If the load throws, the steps below still run on whatever template objMilestonesTemp
            ' already holds.
            Try : objMilestonesTemp.LoadFileAsTemplate(tfile) : Catch : End Try
            MatchCriticalRowToTaskRow(objMilestonesTemp)
            XLSCaptureBaselineColorTheme(objMilestonesTemp)
            HidePreviewBaselineIfUnmapped(objMilestonesTemp)
            NoteTemplateLoaded(tfile, objMilestonesTemp)
            ' The preview needs the column setup of the next page, so that form is created here if
            ' it does not exist yet.
            If FormXLSWizardChooseColumnsx Is Nothing Then FormXLSWizardChooseColumnsx = New FormXLSWizardChooseColumns
            FormXLSWizardChooseColumnsx.SeedColumnsFromTemplateIfChanged(tfile)
            FormXLSWizardChooseColumnsx.InitColumns()
            FormXLSWizardChooseColumnsx.Formatcolumnswizard()
            ' A value below 8, including the default 0 when nothing is saved, leaves the
            ' template's own lines per page.
            Dim lpages As Integer = Getregistrysettinginteger("linesperpage", 0)
            If lpages >= 8 Then SetLinesPerPageAndFont(lpages)
            ApplyChartTitleFromSettings(objMilestonesTemp)
            FormXLSWizardChooseColumnsx.FillPreviewColumnsWithDummyData()
            ' The refresh must come before the capture, or the bitmap would not show the dummy
            ' data.
            Try : objMilestonesTemp.refresh() : Catch ex As Exception : End Try
            CaptureIntoPicture(Picture1)

            Try
                If Me.Visible Then
                    Me.BringToFront()
                    Activate()
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Logerrormessage("E1", "RefreshSymbologyPreview")
        End Try
    End Sub

    ' puts a bitmap of the active template into a picture box, by way
    ' of the clipboard
    Private Sub CaptureIntoPicture(ByVal pb As PictureBox)
        ' The clipboard is cleared first, so an older image on it cannot be taken for this
        ' template's bitmap.
        My.Computer.Clipboard.Clear()

        objMilestonesTemp.SetInternetPublishingOptions(2, "0", 1, 1, 1, 1, "DDTest", 70, 2, 1, 1, 1, 1, 1, 1, 1)
        objMilestonesTemp.copybitmaptoclipboard(1)

        Try
            Dim img As Image = XLSClipboardImage()
            ' After a second copy still gives nothing, the picture box keeps its previous image.
            If img Is Nothing Then
                ' no image on the clipboard yet - copy once more and look again
                objMilestonesTemp.copybitmaptoclipboard(1)
                img = XLSClipboardImage()
                If img Is Nothing Then Exit Sub
            End If
            Try : pb.Image = img : Catch ex As Exception : End Try
        Catch ex As Exception
            Logerrormessage("E2", "CaptureIntoPicture")
        End Try
    End Sub

    Private Sub CB_Symbology_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Symbology.SelectedIndexChanged
        ' Setting Value below fires ValueChanged. The flag keeps that from saving and refreshing,
        ' so only the one save and one refresh further down run.
        If mLoadingSymbology Then Exit Sub
        mLoadingSymbology = True
        Try
            ' a different chart type starts at its first set of symbols
            Updownsymbologyset.Value = Updownsymbologyset.Minimum
        Finally
            mLoadingSymbology = False
        End Try
        UpdateSymbologyControls()
        PersistSymbology()
        RefreshSymbologyPreview()
    End Sub

    Private Sub Updownsymbologyset_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Updownsymbologyset.ValueChanged
        ' Skipped while hidden, so setting Value before the page shows neither saves nor draws.
        If Not Visible OrElse mLoadingSymbology Then Exit Sub
        PersistSymbology()
        RefreshSymbologyPreview()
    End Sub

    ' what the Symbology Wizard pick is recorded as: the chart type key,
    ' the symbology set number and the chart's code number (the build
    ' symbology less one). When a profile is loaded, the same three are
    ' also saved under keys prefixed with the profile name.

    Private Sub PersistSymbology()
        If CB_Symbology.SelectedIndex < 0 Then Exit Sub
        Dim d As SymbologyDef = CurrentDef()
        ' The saved code is the build symbology less one. For example Gantt bars - Current (5) is
        ' saved as "4", the same number GetWizChoices sets.
        Dim buildsymbology As Integer = d.BuildSymbology - 1
        Saveregistrysetting("xlssymbologytype", d.Key)
        Saveregistrysetting("xlssymbologyset", Convert.ToInt32(Updownsymbologyset.Value))
        Saveregistrysetting("chartsymbology", CStr(buildsymbology))
        Try
            ' The profile copies go under keys like "<profile>_xlssymbologyset". A failure here is
            ' ignored, and the plain keys above stay saved.
            If FormXLSMainWindowx IsNot Nothing AndAlso FormXLSMainWindowx.IsProfileLoaded Then
                Dim pnam As String = FormXLSMainWindowx.LoadedProfileName
                Saveregistrysetting(pnam & "_xlssymbologytype", d.Key)
                Saveregistrysetting(pnam & "_xlssymbologyset", Convert.ToInt32(Updownsymbologyset.Value))
                Saveregistrysetting(pnam & "_chartsymbology", CStr(buildsymbology))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BTN_CustomizeSymbology_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CustomizeSymbology.Click
        ' here for when the Custom Symbology template is being used and
        ' the user wants to change the symbols used by this template
        '
        If objMilestonesTemp Is Nothing Then
            GetMilestones()
        End If
        ' A closed custom constructs form is disposed, so a new one is made instead of showing the
        ' old one.
        If FormXLSCustomConstructsx Is Nothing _
            OrElse FormXLSCustomConstructsx.IsDisposed Then FormXLSCustomConstructsx = New FormXLSCustomConstructs
        ShowNextXLSForm(FormXLSCustomConstructsx, Me)
    End Sub

    ' the chosen chart type is saved before going on to the next page
    ' or making the chart: its code number, the template name and the
    ' symbology picks.

    Private Sub GetWizChoices()
        ' the code number for the chart type, the build symbology less one
        '
        CurrentCodedSymbologytype = CurrentDef().BuildSymbology - 1
        ' the name of the template file, without its extension
        Dim xlchartname As String = System.IO.Path.GetFileNameWithoutExtension(SymbologyTemplateFile())
        ' An empty name leaves ptemplatename and excharttemplate as they were.
        If Len(Trim(xlchartname)) > 0 Then
            ptemplatename = xlchartname
            Saveregistrysetting("ptemplatename", ptemplatename)
            Saveregistrysetting("excharttemplate", "")
        End If
        PersistSymbology()
    End Sub

    Private Sub BTN_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Next.Click
        GetWizChoices()
        If FormXLSWizardChooseColumnsx Is Nothing Then FormXLSWizardChooseColumnsx = New FormXLSWizardChooseColumns
        ShowNextXLSForm(FormXLSWizardChooseColumnsx, Me)
    End Sub

    Private Sub BTN_MakeChart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_MakeChart.Click
        GetWizChoices()
        ' The picks and the profile are saved before the confirmation. If the user declines, the
        ' page stays open with them already saved.
        XLSSaveSettings.SaveLoadedProfile()
        If ConfirmSymbolTextOrNotes(Me) Then
            Hide()
            MakeChart()
        End If
    End Sub

    Private Sub BTN_Back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Back.Click
        ShowNextXLSForm(FormXLSMainWindowx, Me)
    End Sub

    Private Sub BTN_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click
        ' The page is hidden before QuitIfHost runs.
        Hide()
        QuitIfHost()
    End Sub

    ''' <summary>
    ''' This is a second Load handler; it runs alongside FormXLSWizardChooseSymbology_Load.
    ''' </summary>
    Private Sub FormXLSWizardChooseSymbology_CardLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        XLSCardStyle.MakeCard(Me)
    End Sub
End Class

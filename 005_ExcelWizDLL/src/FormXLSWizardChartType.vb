Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.IO

Partial Public Class FormXLSWizardChartType

    Private mLoadingChartType As Boolean     'true while the controls are being filled,
    'so their change events do not re-save or re-apply the choice
    'the EV-percent label's own text, captured the first time it is needed (empty
    'until then); the label shows "Status" instead while a Rag Bar Chart is in use
    Private mEVPercentLabelText As String = ""
    'the user's last explicit Rollup choice (0 or 1), or -1 while none is pending;
    'Finish Dates Rolled Up forces Rollup to Yes, so the choice is kept and
    'restored when another chart type comes back into use
    Private mRollupUserChoice As Integer = -1

    'the major chart types (categories) offered on the Chart Type page, in
    ' display order; ChartTypesFor lists the chart types within each
    Private Shared ReadOnly mMajorTypes As String() = {"Gantt", "Milestone", "Presentation", "Earned Value", "Dashboard"}

    Private Sub FormXLSWizardChartType_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        XLSCommonFunctions.MoveTheFormExcel(Me)
        'when starting the form, set the color theme back to none
        XLSCommonFunctions.Saveregistrysetting("colortheme", "none")
    End Sub

    'each time the page is shown, restore the settings that were already made
    'here before, then show the preview, the fit answer and the description
    Private Sub FormXLSWizardChartType_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' VisibleChanged also fires on hiding; only showing restores and redraws.
        If Me.Visible Then
            ' restored first so the preview, fit answer and description read the restored chart
            ' type and columns.
            RestoreChartSettings()
            XLSCommonFunctions.StartupTrace("ChartTypePage: settings restored")
            'show what the chart type looks like -- and the answer on whether
            ' the template suits the mapped import
            RefreshChartTypePreview()
            UpdateFitAnswer()
            ShowChartTypeDescription()
            XLSCommonFunctions.XLSFillIconCombo(CB_Icon)
            ShowIconForTemplate()
            XLSCommonFunctions.StartupTrace("ChartTypePage: fit answer")
        End If
    End Sub

    'adopt the open template's lines-per-page as the current setting; a value
    ' outside 3-300 is left unadopted
    Private Sub AdoptTemplateLinesPerPage()
        Try
            Dim lpp As Integer = XLSCommonFunctions.SmartStringToInt(CStr(XLSCommonFunctions.objMilestonesTemp.GetLinesPerPage), 0)
            ' 0 from an unreadable value falls below 3, so nothing is saved.
            If lpp < 3 OrElse lpp > 300 Then Exit Sub
            XLSCommonFunctions.Saveregistrysetting("linesperpage", CStr(lpp))
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1", "AdoptTemplateLinesPerPage")
        End Try
    End Sub

    'Load the template for the chosen chart type (or your own template), apply
    'the chart settings, fill it with sample data, and capture the finished
    'template into the preview picture.
    Public Sub RefreshChartTypePreview()
        Try
            XLSCommonFunctions.StartupTrace("ChartTypePreview: start")
            If XLSCommonFunctions.objMilestonesTemp Is Nothing Then
                XLSCommonFunctions.GetMilestones()
            End If
            Dim newtemplate, myTemplate As String
            Dim chartLines As Integer
            'a personal template of your own goes into the preview when the
            'file exists; otherwise the standard template of the chart type
            myTemplate = Trim(XLSCommonFunctions.Getregistrysetting("excharttemplate", "") & "")
            ' a saved personal template whose file no longer exists falls back to the built-in
            ' template of the chart type.
            If Len(myTemplate) > 0 AndAlso File.Exists(myTemplate) Then
                newtemplate = myTemplate
                Try
                    CurrentTemplate.Text = newtemplate
                Catch
                End Try
            Else
                ' e.g. key keydates -> sysfolder & "msp\keydates.mlr"; sysfolder must end in a
                ' path separator.
                newtemplate = XLSCommonFunctions.Getregistrysetting("sysfolder", "") & "msp\" & EffectiveStandardTemplate() & ".mlr"
                Try
                    CurrentTemplate.Text = Path.GetFileName(newtemplate)
                Catch
                End Try
            End If
            ' the steps below run only when a new template goes in; the colour theme is reverted
            ' on the open template before the load and the baseline captured from the new one
            ' after it.
            If TemplateNeedsLoading(newtemplate, XLSCommonFunctions.objMilestonesTemp) Then
                XLSCommonFunctions.XLSRevertColorTheme(XLSCommonFunctions.objMilestonesTemp)
                XLSCommonFunctions.DebugLogMilestones("LoadFileAsTemplate (RefreshChartTypePreview)", newtemplate)
                Try
                    ' a failed load is passed over, and the steps below then act on whatever
                    ' template is open.
                    XLSCommonFunctions.objMilestonesTemp.LoadFileAsTemplate(newtemplate)
                Catch
                End Try
                XLSCommonFunctions.StartupTrace("ChartTypePreview: template loaded")
                XLSCommonFunctions.XLSCaptureBaselineColorTheme(XLSCommonFunctions.objMilestonesTemp)
                XLSCommonFunctions.HidePreviewBaselineIfUnmapped(XLSCommonFunctions.objMilestonesTemp)
                XLSCommonFunctions.NoteTemplateLoaded(newtemplate, XLSCommonFunctions.objMilestonesTemp)
                XLSCommonFunctions.ApplyPercentCompleteSmartColumn(XLSCommonFunctions.objMilestonesTemp)
                'template specific cell fixes
                XLSCommonFunctions.ApplyTemplateQuirks(XLSCommonFunctions.objMilestonesTemp)
                'adopt the open template's lines-per-page as the chart setting
                AdoptTemplateLinesPerPage()
            End If
            'the mapped columns and dummy data apply only to a chart that is
            'not earned value and whose build came from the wizard
            Dim W As Boolean = (Not XLSCommonFunctions.IsEarnedValueTemplate(XLSCommonFunctions.ptemplatename)) AndAlso
                XLSCommonFunctions.BuildCameFromWizard()
            If XLSCommonFunctions.FormXLSWizardChooseColumnsx Is Nothing Then
                XLSCommonFunctions.FormXLSWizardChooseColumnsx = New FormXLSWizardChooseColumns
            End If
            If W Then
                XLSCommonFunctions.FormXLSWizardChooseColumnsx.InitColumns()
                XLSCommonFunctions.FormXLSWizardChooseColumnsx.Formatcolumnswizard()
            End If
            'fit the chart for the lines per page chosen, so the preview shows
            'what the built chart will look like
            chartLines = XLSCommonFunctions.Getregistrysettinginteger("linesperpage", 0)
            ' below 3, including the 0 when none is saved, keeps the template's own layout.
            If chartLines >= 3 Then XLSCommonFunctions.SetLinesPerPageAndFont(chartLines)
            'apply the chart title from the settings
            XLSCommonFunctions.ApplyChartTitleFromSettings(XLSCommonFunctions.objMilestonesTemp)
            'show the chart with the legend, if showing the legend is chosen
            Try
                ' 0.75 shows the legend; 0 hides it, always so for Finish Dates Scattered.
                XLSCommonFunctions.objMilestonesTemp.SetLegendHeight(If(XLSCommonFunctions.Getregistrysettinginteger("xlsshowlegend", "0") = 1 AndAlso Not XLSCommonFunctions.IsFinishDatesScattered(XLSCommonFunctions.ptemplatename), 0.75, 0))
            Catch
            End Try
            If W Then
                'fill the columns with dummy data so the preview shows a chart
                XLSCommonFunctions.FormXLSWizardChooseColumnsx.FillPreviewColumnsWithDummyData()
            End If
            ' refreshed before the capture so the bitmap holds the settings applied above.
            Try : XLSCommonFunctions.objMilestonesTemp.refresh() : Catch : End Try
            XLSCommonFunctions.StartupTrace("ChartTypePreview: settings applied; capture")
            'the finished template goes into the preview picture
            CaptureIntoPicture(Picture1)
            XLSCommonFunctions.StartupTrace("ChartTypePreview: captured")
            'bring this page back to the front when shown
            Try
                ' also called from the load-template button; only a shown page is brought forward.
                If Me.Visible Then
                    Me.BringToFront()
                    Me.Activate()
                End If
            Catch
            End Try
        Catch
            XLSCommonFunctions.Logerrormessage("E1", "RefreshChartTypePreview")
        End Try
    End Sub

    'Copy the chart as a bitmap through the clipboard into a picture control,
    ' trying the copy once more when the clipboard comes back empty.
    Private Sub CaptureIntoPicture(ByVal pb As PictureBox)
        ' cleared first so an image left on the clipboard is not taken for this chart.
        My.Computer.Clipboard.Clear()
        objMilestonesTemp.SetInternetPublishingOptions(2, "0", 1, 1, 1, 1, "DDTest", 70, 2, 1, 1, 1, 1, 1, 1, 1)
        objMilestonesTemp.copybitmaptoclipboard(1)
        Try
            Dim myimage As Image = XLSCommonFunctions.XLSClipboardImage()
            ' one retry; if the clipboard is still empty the picture keeps its previous image.
            If myimage Is Nothing Then
                objMilestonesTemp.copybitmaptoclipboard(1)
                myimage = XLSCommonFunctions.XLSClipboardImage()
                If myimage Is Nothing Then Exit Sub
            End If
            Try : pb.Image = myimage : Catch : End Try
        Catch
            XLSCommonFunctions.Logerrormessage("E2", "CaptureIntoPicture")
        End Try
    End Sub

    Private Sub RestoreChartSettings()
        ' the Finally clears the flag even when a restore step throws, or every later pick would
        ' be ignored.
        mLoadingChartType = True
        Try
            'the status date, the major chart type and the chart types it offers,
            ' roll up symbols, and color using the cell color: settings from before
            RestoreStatusDate()
            RestoreChartTypeCombo()
            CHK_Rollup.Checked = (Getregistrysettinginteger("chartrollup", "0") = 1)
            ' this runs after the saved Rollup is set, so Finish Dates Rolled Up overrides it.
            ShowRollupForCategory()
            CHKColorUsingCellColor.Checked = (Getregistrysettinginteger("colorusingcellcolor", "0") = 1)
            ShowCellColorForTemplate()
        Finally
            mLoadingChartType = False
        End Try
    End Sub

    'The chart types offered within each major type.
    Private Shared Function ChartTypesFor(ByVal major As String) As String()
        ' the Case labels are the FixedUpText forms of mMajorTypes; a new major type needs an
        ' entry in both places, or it lists no chart types.
        Select Case FixedUpText(major)
            Case "gantt"
                Return {"Basic Gantt", "Status Colored Bar Chart", "Basic Gantt 2", "Basic Gantt 3", "Basic Gantt 4", "Basic Gantt 5", "Basic Gantt 6", "Basic Gantt 7", "Basic Gantt 8", "Wall Sized Gantt", "Roadmap"}
            Case "milestone"
                Return {"Finish Dates Scattered", "Finish Dates Rolled Up", "Status Coded Finish Dates", "Key Dates", "Finish Dates", "Finish vs Baseline"}
            Case "presentation"
                Return {"Presentation Timeline", "Birds on the Wire", "Basic Gantt 4", "Basic Gantt 6", "Basic Gantt 8"}
            Case "earnedvalue"
                Return {"Earned Value Dashboard", "Dashboard Summary Chart", "Dashboard Chart 4", "Dashboard Chart 5", "Graph on Schedule", "Graph Below Schedule"}
            Case "dashboard"
                Return {"Status Colored Bar Chart", "Earned Value Dashboard", "Project Funding Dashboard", "Dashboard Summary Chart", "Dashboard Chart 4", "Dashboard Chart 5"}
            Case Else
                Return {}
        End Select
    End Function

    'the major chart type a chart type falls in, "" when it is in none (such as
    ' a personal template of your own)
    Friend Shared Function MajorTypeFor(ByVal templatekey As String) As String
        Dim major, chartType As String
        ' a chart type listed under two major types (Basic Gantt 4 under Gantt and Presentation,
        ' Status Colored Bar Chart under Gantt and Dashboard) resolves to the first in mMajorTypes
        ' order, so a restored Basic Gantt 4 always reopens under Gantt.
        For Each major In mMajorTypes
            For Each chartType In ChartTypesFor(major)
                ' templatekey is compared as given, so it must already be in FixedUpText form.
                If FixedUpText(chartType) = templatekey Then Return major
            Next
        Next
        Return ""
    End Function

    'fill the Chart Type combo with the chart types under the chosen major
    ' type, selecting the preferred chart type (or the first one) when listed
    Private Sub PopulateChartTypesFor(ByVal major As String, ByVal preferred As String)
        ' the caller's flag is saved and restored rather than cleared, because
        ' RestoreChartSettings and RestoreChartTypeCombo call this while already loading; clearing
        ' it here would let later events in that restore save settings as if the user had picked
        ' them.
        Dim saveloading As Boolean = mLoadingChartType
        mLoadingChartType = True
        Try
            CB_ChartType.Items.Clear()
            CB_ChartType.Items.AddRange(ChartTypesFor(major))
            Dim wanted As String = FixedUpText(preferred)
            Dim i As Integer
            For i = 0 To CB_ChartType.Items.Count - 1
                If FixedUpText(CStr(CB_ChartType.Items(i))) = wanted Then
                    CB_ChartType.SelectedIndex = i
                    ' setting SelectedIndex raises SelectedIndexChanged, but the flag keeps
                    ' ApplyChartTypeSelection from running, so callers apply the choice
                    ' themselves; Exit Sub still runs the Finally, so the flag is restored.
                    Exit Sub
                End If
            Next
            If CB_ChartType.Items.Count > 0 Then CB_ChartType.SelectedIndex = 0
        Finally
            mLoadingChartType = saveloading
        End Try
    End Sub

    'A chart type has been chosen -- remember it, refresh the template,
    'preview, answer, and description that rest on it, and show the earned
    ' value fields if this is an earned value template
    Private Sub ApplyChartTypeSelection()
        Dim newchart As String
        If Len(Trim(CB_ChartType.Text)) < 1 Then Exit Sub
        newchart = FixedUpText(CB_ChartType.Text)
        ptemplatename = newchart
        Saveregistrysetting("ptemplatename", ptemplatename)
        'these chart types show the legend
        If ptemplatename = "statuscodedfinishdates" OrElse ptemplatename = "keydates" Then Saveregistrysetting("xlsshowlegend", "1")
        'a color theme picked for the previous chart type does not follow to this one
        Saveregistrysetting("colortheme", "none")
        'a chart type chosen here is remembered as the last built-in template -- unless the build came from the wizard
        If Not BuildCameFromWizard() Then Saveregistrysetting("xlslastbuiltintemplate", ptemplatename)
        'a built-in template is chosen -- any personal template loaded before drops back out of service
        Saveregistrysetting("excharttemplate", "")
        ' this fills the earned value combos, which UpdateFitAnswer reads below, so it has to come
        ' first.
        ShowEarnedValueFields()
        RefreshChartTypePreview()
        ShowCellColorForTemplate()
        UpdateFitAnswer()
        ShowChartTypeDescription()
        ShowIconForTemplate()
        ' this runs after ptemplatename is set, since it checks for Finish Dates Rolled Up.
        ShowRollupForCategory()
    End Sub

    'the description of the chart type selected; with a personal template of
    ' your own in use it names that template instead
    Private Sub ShowChartTypeDescription()
        Try
            Dim mytemplate As String = Trim(Getregistrysetting("excharttemplate", "") & "")
            If Len(mytemplate) > 0 Then
                TXTChartDescription.Text = "A template of your own, " & Path.GetFileName(mytemplate) & ". The chart keeps that file's look and columns; the mapped columns fill its rows."
            Else
                TXTChartDescription.Text = XLSChartTypeDescription(ptemplatename)
            End If
        Catch
        End Try
    End Sub

    'the answer to whether the template chosen on this page fits the mapped
    ' spreadsheet
    Private Sub UpdateFitAnswer()
        Try
            Dim fit As String = XLSTemplateFit.TemplateFitAnswer(ptemplatename, CB_EV_BAC.Text, CB_EV_ActualCost.Text, CB_EV_PercentComplete.Text)
            ' a zero height with a width cap makes the auto-sized label wrap within the panel,
            ' never narrower than 100; e.g. width 606, Left 248 -> 606 - 248 - 8 = 350.
            LabelAnswerToFit.MaximumSize = New Size(Math.Max(100, LabelAnswerToFit.Parent.ClientSize.Width - LabelAnswerToFit.Left - 8), 0)
            LabelAnswerToFit.Text = fit
            ' only an answer starting with "Yes" (case-sensitive) shows in the good colour.
            LabelAnswerToFit.ForeColor = If(fit.StartsWith("Yes"), XLSTheme.Good, XLSTheme.Bad)
        Catch
            XLSCommonFunctions.Logerrormessage("E1", "UpdateFitAnswer")
        End Try
    End Sub

    'restore the status date chosen before -- today's date when none has been
    ' chosen yet; the picker uses the short date pattern of the current culture
    Private Sub RestoreStatusDate()
        Dim saveloading As Boolean = mLoadingChartType
        mLoadingChartType = True
        Try
            Try
                Dim cultureformat As String = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
                ' a lone d becomes dd while dd, ddd and dddd are left alone, e.g. M/d/yyyy ->
                ' M/dd/yyyy.
                cultureformat = Regex.Replace(cultureformat, "(?<!d)d(?!d)", "dd") 'always show the day as two digits
                DateTimePicker_StatusDate.Format = DateTimePickerFormat.Custom
                DateTimePicker_StatusDate.CustomFormat = cultureformat
            Catch ex As Exception
                'ignore this error
            End Try
            Dim savedstatusdate As String = Trim(Getregistrysetting("exstatusdate", "") & "")
            Dim st As Date = Date.Today
            ' an empty or unreadable saved date leaves today; the value is read in the current
            ' culture, as SaveStatusDate writes it.
            If Len(savedstatusdate) > 0 AndAlso IsDate(savedstatusdate) Then st = CDate(savedstatusdate)
            DateTimePicker_StatusDate.Value = st
        Catch
            XLSCommonFunctions.Logerrormessage("E1", "RestoreStatusDate")
        Finally
            mLoadingChartType = saveloading
        End Try
    End Sub

    'save the status date chosen, as a short date
    Private Sub SaveStatusDate()
        Try
            Saveregistrysetting("exstatusdate", DateTimePicker_StatusDate.Value.ToShortDateString)
        Catch
        End Try
    End Sub

    'show the earned value fields for a chart type that maps them, and hide
    ' them for one that doesn't
    Private Sub ShowEarnedValueFields()
        Dim isEVTemplate As Boolean = IsEarnedValueTemplate(ptemplatename)
        'a Rag Bar Chart takes a status column of its own in place of earned
        ' value's percent complete
        Dim isRAG As Boolean = IsStatusColoredBarChartTemplate(ptemplatename)
        'earned value and Rag Bar Chart both map columns; a Project Funding
        ' Dashboard maps budget and actual cost columns
        Dim showEV As Boolean = isEVTemplate OrElse isRAG OrElse IsFundingDashboardTemplate(ptemplatename)
        Try
            lblEVBAC.Visible = showEV
            CB_EV_BAC.Visible = showEV
            lblEVActualCost.Visible = showEV
            CB_EV_ActualCost.Visible = showEV
            ' percent complete shows for earned value or a Rag Bar Chart, not for a Project
            ' Funding Dashboard, which shows budget and actual cost only.
            lblEVPercent.Visible = If(isEVTemplate, True, isRAG)
            CB_EV_PercentComplete.Visible = If(isEVTemplate, True, isRAG)
            'a Rag Bar Chart asks for the status column -- labeled accordingly;
            'an earned value chart asks for percent complete, default label kept
            If Len(mEVPercentLabelText) < 1 Then mEVPercentLabelText = lblEVPercent.Text
            lblEVPercent.Text = If(isRAG, "Status", mEVPercentLabelText)
            BTN_Next.Enabled = True
        Catch
        End Try
        If showEV Then PopulateEarnedValueCombos()
    End Sub

    'the registry key for the percent complete combo -- a Rag Bar Chart keeps
    ' its column pick apart from earned value's
    Private Function RagOrPercentKey() As String
        ' this is read both when filling and when saving, so both must see the same ptemplatename.
        Return If(IsStatusColoredBarChartTemplate(ptemplatename), "xlsragstatusfield", "evpercentfield")
    End Function

    'fill the earned value column combos with "none" and the spreadsheet column
    ' names, each selecting the column saved before
    Private Sub PopulateEarnedValueCombos()
        Dim saveloading As Boolean = mLoadingChartType
        mLoadingChartType = True
        Try
            Dim names As New List(Of String)
            ' "none" sits at index 0 so SetEVCombo's fallback selects it; with Lastcol 0 it is the
            ' only item.
            names.Add("none")
            Dim i As Integer
            For i = 1 To Lastcol
                names.Add(GetFieldName(i))
            Next
            Dim items As String() = names.ToArray
            SetEVCombo(CB_EV_BAC, items, Getregistrysetting("evbacfield", ""))
            SetEVCombo(CB_EV_ActualCost, items, Getregistrysetting("evactualcostfield", ""))
            SetEVCombo(CB_EV_PercentComplete, items, Getregistrysetting(RagOrPercentKey(), ""))
        Catch
            XLSCommonFunctions.Logerrormessage("E1", "PopulateEarnedValueCombos")
        Finally
            mLoadingChartType = saveloading
        End Try
    End Sub

    ' fill, and select by the save in the registry
    Private Sub SetEVCombo(ByVal cb As ComboBox, ByVal items() As String, ByVal saved As String)
        ' EndUpdate in the Finally still runs when the loop leaves through Exit Sub.
        cb.BeginUpdate()
        Try
            cb.Items.Clear()
            cb.Items.AddRange(items)
            Dim wanted As String = FixedUpText(saved)
            Dim i As Integer
            For i = 0 To cb.Items.Count - 1
                If FixedUpText(CStr(cb.Items(i))) = wanted Then
                    cb.SelectedIndex = i
                    Exit Sub
                End If
            Next
            ' a saved name that matches no item, including an empty one, selects "none"; items
            ' must not be empty here.
            cb.SelectedIndex = 0
        Finally
            cb.EndUpdate()
        End Try
    End Sub

    'if you switch the columns to be used for earned value calculations,
    'resave by the spreadsheet column name, not by the column number.
    Private Sub CB_EV_BAC_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_EV_BAC.SelectedIndexChanged
        If Not mLoadingChartType Then
            Saveregistrysetting("evbacfield", CB_EV_BAC.Text)
            UpdateFitAnswer()
        End If
    End Sub

    Private Sub CB_EV_ActualCost_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_EV_ActualCost.SelectedIndexChanged
        If Not mLoadingChartType Then
            Saveregistrysetting("evactualcostfield", CB_EV_ActualCost.Text)
            UpdateFitAnswer()
        End If
    End Sub

    Private Sub CB_EV_PercentComplete_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_EV_PercentComplete.SelectedIndexChanged
        If Not mLoadingChartType Then
            Saveregistrysetting(RagOrPercentKey(), CB_EV_PercentComplete.Text)
            UpdateFitAnswer()
        End If
    End Sub

    Private Sub CBMajorType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBMajorType.SelectedIndexChanged
        'picking the major chart type lists the chart types it offers in the
        ' combo below
        If Not mLoadingChartType Then
            Saveregistrysetting("exmajortype", CStr(CBMajorType.Text))
            'keep the last chart type chosen here, when it falls in this type
            PopulateChartTypesFor(CBMajorType.Text, Getregistrysetting("ptemplatename", ""))
            ApplyChartTypeSelection()
            ShowRollupForCategory()
        End If
    End Sub

    'show the Rollup check box only for the Milestone chart types, hiding and
    ' clearing it when some other chart type is picked; Finish Dates Rolled Up
    ' hides it but forces it to Yes
    Private Sub ShowRollupForCategory()
        Try
            Dim isMilestone As Boolean = (FixedUpText(CBMajorType.Text & "") = "milestone")
            If FixedUpText(ptemplatename & "") = "finishdatesrolledup" Then
                'keep the user's choice, then set Rollup to Yes
                If mRollupUserChoice < 0 Then mRollupUserChoice = CInt(If(CHK_Rollup.Checked, 1, 0))
                CHK_Rollup.Visible = False
                CHK_Rollup.Checked = True
                iRollUpSymbol = 1
                Saveregistrysetting("chartrollup", "1")
            Else
                ' the restore runs before the Milestone check, so when the new chart type is not a
                ' Milestone type the restored choice is then overwritten with 0 and is not kept.
                If mRollupUserChoice >= 0 Then
                    CHK_Rollup.Checked = (mRollupUserChoice = 1)
                    iRollUpSymbol = mRollupUserChoice
                    Saveregistrysetting("chartrollup", CStr(iRollUpSymbol))
                    mRollupUserChoice = -1
                End If
                CHK_Rollup.Visible = isMilestone
                If Not isMilestone Then
                    CHK_Rollup.Checked = False
                    iRollUpSymbol = 0
                    Saveregistrysetting("chartrollup", "0")
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Click comes only from the user, not from setting Checked in code, so the restore above does
    ''' not save again.
    ''' </summary>
    Private Sub CHK_Rollup_Click(sender As Object, e As EventArgs) Handles CHK_Rollup.Click
        iRollUpSymbol = CInt(If(CHK_Rollup.Checked, 1, 0))
        Saveregistrysetting("chartrollup", CStr(iRollUpSymbol))
    End Sub

    'show the color-with-cell-color option only for a chart type that supports it
    Private Sub ShowCellColorForTemplate()
        Try
            CHKColorUsingCellColor.Visible = CellColorTemplate(ptemplatename)
        Catch
        End Try
    End Sub

    Private Sub CHKColorUsingCellColor_Click(sender As Object, e As EventArgs) Handles CHKColorUsingCellColor.Click
        Saveregistrysetting("colorusingcellcolor", If(CHKColorUsingCellColor.Checked, "1", "0"))
    End Sub

    'show the Icon choice only for a chart type that can draw its symbol marks
    'from an icon column
    Private Sub ShowIconForTemplate()
        Try
            LBL_Icon.Visible = IconTemplate(ptemplatename)
            CB_Icon.Visible = LBL_Icon.Visible
        Catch
        End Try
    End Sub

    Private Sub CB_Icon_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_Icon.SelectedIndexChanged
        If Not mLoadingChartType Then XLSSaveIconPick(CB_Icon)
    End Sub

    'the chart type whose standard template file is fed to the picture: the
    ' current chart type from the registry, or finishdatesscattered when that
    ' is empty or falls in no major chart type
    Private Function EffectiveStandardTemplate() As String
        Dim template As String = FixedUpText(Getregistrysetting("ptemplatename", "finishdatesscattered"))
        ' a key in no major type (a personal template key or an unknown name) is reset to
        ' finishdatesscattered, and the reset is saved and made current.
        If Len(Trim(template)) < 1 OrElse Len(Trim(MajorTypeFor(template))) < 1 Then
            template = "finishdatesscattered"
            ptemplatename = template
            Saveregistrysetting("ptemplatename", template)
        End If
        Return template
    End Function


    ' fill the major chart type dropdown and restore the chart type to show
    Private Sub RestoreChartTypeCombo()
        Try
            ' filled once; later showings keep the items.
            If CBMajorType.Items.Count < 1 Then CBMajorType.Items.AddRange(mMajorTypes)
            Dim template As String = EffectiveStandardTemplate()
            Dim major As String = MajorTypeFor(template)
            If Len(major) < 1 Then major = Getregistrysetting("exmajortype", mMajorTypes(0))
            CBMajorType.Text = major
            PopulateChartTypesFor(major, template)
            ShowEarnedValueFields()
        Catch
        End Try
    End Sub


    Private Sub BTN_Next_Click_1(sender As Object, e As EventArgs) Handles BTN_Next.Click
        GetWizChoices()
        If XLSCommonFunctions.FormXLSWizardAddTextx Is Nothing OrElse XLSCommonFunctions.FormXLSWizardAddTextx.IsDisposed Then
            XLSCommonFunctions.FormXLSWizardAddTextx = New FormXLSWizardAddText
        End If
        XLSCommonFunctions.ShowNextXLSForm(XLSCommonFunctions.FormXLSWizardAddTextx, Me)
    End Sub

    Private Sub BTN_Cancel_Click_1(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        Me.Hide()
        XLSCommonFunctions.QuitIfHost()
    End Sub

    Private Sub BTN_MakeChart_Click_1(sender As Object, e As EventArgs) Handles BTN_MakeChart.Click
        GetWizChoices()
        'save the current template data load, and configuration
        'so that it can be quickly reproduced.
        XLSSaveSettings.SaveLoadedProfile()
        'stop unless the symbol text and notes are confirmed
        If Not ConfirmSymbolTextOrNotes(Me) Then Exit Sub
        Me.Hide()
        XLSCommonFunctions.MakeChart()
    End Sub

    ' Save the registry settings from this page
    Private Sub GetWizChoices()
        'save the status date
        SaveStatusDate()
    End Sub

    Private Sub BTN_Back_Click_1(sender As Object, e As EventArgs) Handles BTN_Back.Click
        XLSCommonFunctions.ShowNextXLSForm(XLSCommonFunctions.FormXLSMainWindowx, Me)
    End Sub

    Private Sub BTN_LoadTemplate_Click(sender As Object, e As EventArgs) Handles BTN_LoadTemplate.Click
        'load one of your own templates -- the choice takes the place of the
        'built-in chart type: the preview grows from the file you chose, and
        'the color theme setting goes back to none.
        Dim chosenTemplate As String = CStr(XLSCommonFunctions.LoadTemplate())
        ' an empty answer means nothing was chosen; the settings stay as they were.
        If Len(Trim(chosenTemplate & "")) < 1 Then Exit Sub
        ' saved before the refresh, which reads it to pick the template.
        Saveregistrysetting("excharttemplate", chosenTemplate)
        Saveregistrysetting("colortheme", "none")
        RefreshChartTypePreview()
        ShowChartTypeDescription()
    End Sub

    Private Sub CB_ChartType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_ChartType.SelectedIndexChanged
        'choosing a chart type applies it and refreshes the preview
        If Not mLoadingChartType Then ApplyChartTypeSelection()
    End Sub

    Private Sub FormXLSWizardChartType_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        XLSCardStyle.MakeCard(Me)
    End Sub
End Class

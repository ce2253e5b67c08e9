' Runs the swimlane (coded chart) step of the wizard. On load it fills the chart-type combo, reads
' stored settings into shared variables and into the companion FormWizardSwimLaneSettings form,
' and enables controls according to MPCWizMain.ptemplatename. Picking another type rewrites
' ptemplatename, saves it, reloads the template and re-runs control setup, caption and help
' lookup, and the preview. GetDrSettings copies control values back into shared variables and
' stored settings, and it runs before Back, Next, Finish and the color editors. mCodedLoadDone and
' mLoadingIconField keep change handlers quiet while the form fills its own controls.
Imports BrasaFen
Partial Public Class FormWizardSwimLane
	''' <summary>
	''' Declares the ANSI HtmlHelp entry point of the HTML Help control. The two constants below are
	''' its command values for showing a topic and for showing a help context id.
	''' </summary>
	Private Declare Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hWndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer
	Private Const HH_DISPLAY_TOPIC As Integer = 0
	Private Const HH_HELP_CONTEXT As Integer = 15
	Private ReadOnly lastvalue As Integer
	Private ReadOnly initialscrollvalue As Integer
	Private ReadOnly currentscrollvalue As Integer
	''' <summary>
	''' Holds the form handed to Shownewform when leaving this step for the main window or the
	''' add-text step.
	''' </summary>
	Dim newformtoshow As Form
	''' <summary>
	''' False for the whole of FormCoded_Load. CBcodedtype_SelectedIndexChanged does nothing until
	''' it is True, so filling the combo and setting its text during load never trigger a template
	''' reload or a preview.
	''' </summary>
	Dim mCodedLoadDone As Boolean
	''' <summary>
	''' Each XPos/Ypos pair records a control's Location when InitializeControlLocations runs at
	''' load. Several pairs come from controls on FormWizardSwimLaneSettings rather than from this
	''' form.
	''' </summary>
	Public CustomTypeLabelXPos As Integer
	Public CustomTypeLabelYpos As Integer
	Public CBcodedtypeXPos As Integer
	Public CBcodedtypeYpos As Integer
	Public CHKbaselineXPos As Integer
	Public CHKbaselineYpos As Integer

	Public BTNGetTemplateXPos As Integer
	Public BTNGetTemplateYpos As Integer
	Public CHKMatchingColorsXPos As Integer
	Public CHKMatchingColorsYpos As Integer
	Public MilestonesRowLabelXPos As Integer
	Public MilestonesRowLabelYpos As Integer
	Public CBMilestonesRowXPos As Integer
	Public CBMilestonesRowYpos As Integer
	Public BTNSetColorsXPos As Integer
	Public BTNSetColorsYpos As Integer
	Public CHKShowSummaryXPos As Integer
	Public CHKShowSummaryYpos As Integer
	Public ToolboxRowLabelXPos As Integer
	Public ToolboxRowLabelYpos As Integer
	Public SymbologylabelXPos As Integer
	Public SymbologylabelYpos As Integer
	Public CBsymbologyfieldXPos As Integer
	Public CBsymbologyfieldYpos As Integer
	Public CBStatusDateFieldXPos As Integer
	Public CBStatusDateFieldYpos As Integer
	Public StatusDateFieldLabelXPos As Integer
	Public StatusDateFieldLabelYpos As Integer
	Public CBToolboxrowXPos As Integer
	Public CBToolboxrowYpos As Integer
	Public CHKUseCustomTemplateXPos As Integer
	Public CHKUseCustomTemplateYpos As Integer
	''' <summary>
	''' Lets the user pick a template file. The path is saved under "codedsymbolsandbarstemplate",
	''' loaded into objmilestonestemp, and used for the page size and the schedule tags.
	''' IusingCustomCodedTemplate becomes 1 only after that whole chain finishes; an exception in
	''' the outer Try sets it to 0. If the dialog is cancelled, the flag keeps its old value.
	''' </summary>
	Private Sub BTNGetTemplate_Click_1(sender As Object, e As EventArgs) Handles BTNGetTemplate.Click
		MPCWizMain.FNname = "frmCoded_Button1_Click"
		Dim ptemplate As String = ""
		Dim otherFileDialog As New OpenFileDialog With {
			.Filter = "Milestones Professional|*.mlr;*.mlq;*.mlp;*.mlj;*.mlh;*.mlg",
			.Title = "Select a Milestones Professional File"
		}
		Try
			If otherFileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
				ptemplate = otherFileDialog.FileName
				Saveregistrysetting("codedsymbolsandbarstemplate", ptemplate)
				objmilestonestemp.loadfile(ptemplate)
				PageSizeFromLoadedTemplate(ptemplate, True)
				' A failure while saving tags is logged as E2 but does not stop the steps after
				' it, so the pictures still refresh and the flag is still set to 1.
				Try
					SaveScheduleTags(objmilestonestemp)
					' The template name is stored under both ptemplatename and minortypestring,
					' and only when it is not blank after trimming.
					If Trim(MPCWizMain.ptemplatename) <> vbNullString Then
						Saveregistrysetting("ptemplatename", ptemplatename)
						Saveregistrysetting("minortypestring", ptemplatename)
					End If
				Catch ex As Exception
					Logerrormessage("E2", "BTNGetTemplate_Click")
				End Try
				Refreshpictures()
				' For codedsymbolsandbars2 this call runs here and again at the end of the
				' handler.
				If MPCWizMain.ptemplatename = "codedsymbolsandbars2" Then
					FormCodeDefinitions2.Getgraphicsandsetcontrols()
				End If
				IusingCustomCodedTemplate = 1
			End If
		Catch ex As Exception
			Logerrormessage("E1", "finish - frmCoded")
			IusingCustomCodedTemplate = 0
		End Try
		' Runs whether or not a file was chosen and whether or not loading failed.
		Getsymbolandconnectorbitmapnames(22)
		FormCodeDefinitions2.Getgraphicsandsetcontrols()
	End Sub
	''' <summary>
	''' Maps the check state to 0 or 1 and stores it as text. Reading it back with CInt gives the
	''' same number, so 1 becomes "1" and then 1 again. BTNGetTemplate is made enabled and visible
	''' in both states.
	''' </summary>
	Private Sub CHKUseCustomTemplate_CheckedChanged_2(sender As Object, e As EventArgs) Handles CHKUseCustomTemplate.CheckedChanged
		If CHKUseCustomTemplate.Checked = True Then
			IusingCustomCodedTemplate = 1
		Else
			IusingCustomCodedTemplate = 0
		End If
		BTNGetTemplate.Enabled = True
		BTNGetTemplate.Visible = True
		Dim savedValue As String = CStr(IusingCustomCodedTemplate)
		Saveregistrysetting("IusingCustomCodedTemplate", savedValue)
		IusingCustomCodedTemplate = CInt(savedValue)

	End Sub
	''' <summary>
	''' Called first in FormCoded_Load, before SetCodedControls changes any visibility, so the
	''' values reflect the designer layout. Reading controls on FormWizardSwimLaneSettings goes
	''' through its default instance, which VB creates on first access.
	''' </summary>
	Public Sub InitializeControlLocations()
		CustomTypeLabelXPos = CustomTypeLabel.Location.X
		CustomTypeLabelYpos = CustomTypeLabel.Location.Y
		CBcodedtypeXPos = CustomTypeLabel.Location.X
		CBcodedtypeYpos = CustomTypeLabel.Location.Y
		CHKbaselineXPos = FormWizardSwimLaneSettings.CHKbaseline.Location.X
		CHKbaselineYpos = FormWizardSwimLaneSettings.CHKbaseline.Location.Y
		CBcodedtypeXPos = CBcodedtype.Location.X
		CustomTypeLabelYpos = CBcodedtype.Location.Y
		BTNGetTemplateXPos = BTNGetTemplate.Location.X
		BTNGetTemplateYpos = BTNGetTemplate.Location.Y
		CHKMatchingColorsXPos = FormWizardSwimLaneSettings.CHKMatchingColors.Location.X
		CHKMatchingColorsYpos = FormWizardSwimLaneSettings.CHKMatchingColors.Location.Y
		MilestonesRowLabelXPos = FormWizardSwimLaneSettings.MilestonesRowLabel.Location.X
		MilestonesRowLabelYpos = FormWizardSwimLaneSettings.MilestonesRowLabel.Location.Y
		CBMilestonesRowXPos = FormWizardSwimLaneSettings.CBMilestonesRow.Location.X
		CBMilestonesRowYpos = FormWizardSwimLaneSettings.CBMilestonesRow.Location.Y
		BTNSetColorsXPos = BTNSetColors.Location.X
		BTNSetColorsYpos = BTNSetColors.Location.Y
		CHKShowSummaryXPos = FormWizardSwimLaneSettings.CHKShowSummary.Location.X
		CHKShowSummaryYpos = FormWizardSwimLaneSettings.CHKShowSummary.Location.Y
		ToolboxRowLabelXPos = FormWizardSwimLaneSettings.ToolboxRowLabel.Location.X
		ToolboxRowLabelYpos = FormWizardSwimLaneSettings.ToolboxRowLabel.Location.Y
		SymbologylabelXPos = FormWizardSwimLaneSettings.Symbologylabel.Location.X
		SymbologylabelYpos = FormWizardSwimLaneSettings.Symbologylabel.Location.Y
		CBsymbologyfieldXPos = FormWizardSwimLaneSettings.CBsymbologyfield.Location.X
		CBsymbologyfieldYpos = FormWizardSwimLaneSettings.CBsymbologyfield.Location.Y
		CBStatusDateFieldXPos = CustomTypeLabel.Location.X
		CBStatusDateFieldYpos = CustomTypeLabel.Location.Y
		StatusDateFieldLabelXPos = FormWizardSwimLaneSettings.StatusDateFieldLabel.Location.X
		StatusDateFieldLabelYpos = FormWizardSwimLaneSettings.StatusDateFieldLabel.Location.Y
		CBToolboxrowXPos = FormWizardSwimLaneSettings.CBToolboxrow.Location.X
		CBToolboxrowYpos = FormWizardSwimLaneSettings.CBToolboxrow.Location.Y
		CHKUseCustomTemplateXPos = CHKUseCustomTemplate.Location.X
		CHKUseCustomTemplateYpos = CHKUseCustomTemplate.Location.Y
	End Sub
	''' <summary>
	''' codedsymbolsandbars always passes. Every other type needs CodeFieldforDynamicRollup to be
	''' non-empty after FixedUpText and not equal to "none". When it fails, the user sees a message
	''' and the caller's navigation stops.
	''' </summary>
	Private Function CodeFieldChosen(ByVal forNext As Boolean) As Boolean
		' Concatenating with "" turns a Nothing name into an empty string before Trim and LCase.
		If LCase(Trim(ptemplatename & "")) = "codedsymbolsandbars" Then Return True
		Dim ticked As String = FixedUpText(CodeFieldforDynamicRollup & "")
		' Len returns a number, and any non-zero length counts as True here.
		If Len(ticked) Then
			If ticked <> "none" Then Return True
		End If
		DoStandardMessageBox("Choose a code field first, under Set up codes.")
		Return False
	End Function
	''' <summary>
	''' codedsymbols and codedsymbolsandbars skip the check. For other types the current codes are
	''' reloaded, and any failure in that reload is ignored, so the count check still runs on
	''' whatever state is left. A count of zero shows a message and returns False.
	''' </summary>
	Private Function CodesDefined() As Boolean
		Dim type As String = LCase(Trim(ptemplatename & ""))
		If type = "codedsymbols" Or type = "codedsymbolsandbars" Then Return True
		Try
			CurrentCodesGetSet(1, Nothing)
		Catch ex As Exception
		End Try
		If DefinedCodeCount() > 0 Then Return True
		DoStandardMessageBox("No codes are defined. Use Set up swimlanes to define the codes first.")
		Return False
	End Function
	''' <summary>
	''' GetDrSettings runs first so that edits on this form are stored before a code editor opens.
	''' The template picks the editor: codedganttbars uses FormCodeDefinitions1;
	''' codedsymbolsandbars2 uses FormCodeDefinitions2 after its symbols are set up; every other
	''' name uses FormCodeDefinitions3.
	''' </summary>
	Private Sub BTNSetColors_Click(eventSender As Object, eventArgs As EventArgs) Handles BTNSetColors.Click
		GetDrSettings()
		Hide()
		FormWizardChartTypes.Hide()
		Select Case MPCWizMain.ptemplatename
			Case "codedganttbars"
				FormCodeDefinitions1.ReloadCodes()
				FormCodeDefinitions1.Show()
				Return
			Case "codedsymbolsandbars2"
				FormCodeDefinitions2.SetUpTemplateSymbols()
				FormCodeDefinitions2.Getgraphicsandsetcontrols()
				FormCodeDefinitions2.Show()
				Return
			Case Else
				FormCodeDefinitions3.ReloadCodes()
				FormCodeDefinitions3.Show()
		End Select
	End Sub
	''' <summary>
	''' Closing this form by any route ends through CleanupAndEnd.
	''' </summary>
	Private Sub FormCoded_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
		CleanupAndEnd()
	End Sub
	''' <summary>
	''' The order of steps matters. Locations are captured before controls are shown or hidden. The
	''' combo is filled and its text set while mCodedLoadDone is still False. Stored settings are
	''' read, then written into the controls by SetDrSettings. Only at the end are the flags raised
	''' and the preview drawn.
	''' </summary>
	Private Sub FormCoded_Load(eventSender As Object, eventArgs As EventArgs) Handles Me.Load

		Dim x As Integer
		Dim ptype As String
		mCodedLoadDone = False
		InitializeControlLocations()
		CBcodedtype.Items.Clear()
		' XML files get 10 types. The full list has 14 and adds Coded Symbols And Bars, Coded
		' Symbols, Coded Symbols With Slips and Dynamic Rollup; Coded Presentation Timeline also
		' sits in a different position.
		If bIsFileXML Then
			CBcodedtype.Items.Add("Coded Finish Dates")
			CBcodedtype.Items.Add("Coded Finish Dates 2")
			CBcodedtype.Items.Add("Coded Status Finish Dates")
			CBcodedtype.Items.Add("Birds on the Wire")
			CBcodedtype.Items.Add("Coded Gantt Bars")
			CBcodedtype.Items.Add("Coded Gantt Chart")
			CBcodedtype.Items.Add("Coded Status Colored Bar Chart")
			CBcodedtype.Items.Add("Coded Outlined")
			CBcodedtype.Items.Add("Coded Presentation Timeline")
			CBcodedtype.Items.Add("Coded Symbols And Bars 2")
		Else
			CBcodedtype.Items.Add("Coded Finish Dates")
			CBcodedtype.Items.Add("Coded Finish Dates 2")
			CBcodedtype.Items.Add("Coded Status Finish Dates")
			CBcodedtype.Items.Add("Birds on the Wire")
			CBcodedtype.Items.Add("Coded Gantt Bars")
			CBcodedtype.Items.Add("Coded Gantt Chart")
			CBcodedtype.Items.Add("Coded Status Colored Bar Chart")
			CBcodedtype.Items.Add("Coded Outlined")
			CBcodedtype.Items.Add("Coded Symbols And Bars")
			CBcodedtype.Items.Add("Coded Presentation Timeline")
			CBcodedtype.Items.Add("Coded Symbols And Bars 2")
			CBcodedtype.Items.Add("Coded Symbols")
			CBcodedtype.Items.Add("Coded Symbols With Slips")
			CBcodedtype.Items.Add("Dynamic Rollup")
		End If
		CurrentCodesGetSet(1, Nothing)
		MPCWizMain.FNname = "frmCoded_CodedSummary_Load"

		' EnterpriseNumberFieldNames is read from index 1 through nEnterpriseNumberFields. Each
		' name is added to the row, symbology and toolbox combos on the settings form.
		If nEnterpriseNumberFields > 0 Then

			For x = 1 To nEnterpriseNumberFields
				FormWizardSwimLaneSettings.CBMilestonesRow.Items.Add(EnterpriseNumberFieldNames(x))
				FormWizardSwimLaneSettings.CBsymbologyfield.Items.Add(EnterpriseNumberFieldNames(x))
				FormWizardSwimLaneSettings.CBToolboxrow.Items.Add(EnterpriseNumberFieldNames(x))
			Next x
		End If
		' IusingCustomCodedTemplate is reset to 0 here, before SetCodedControls reads it. As a
		' result, codedoutlined and codedsymbolsandbars open with BTNGetTemplate disabled.
		' CBMilestonesRow is hidden here, but SetCodedControls makes it visible again.
		Try
			Call Setupallfields(11, Nothing)
			Call Setupallfields(12, Nothing)
			bCodedInitialized = False
			ganttshowstatusline = 1
			CodeFieldforDynamicRollup = Getregistrysetting("CodeFieldforDynamicRollup", "text1")
			FormWizardSwimLaneSettings.CBMilestonesRow.Visible = False
			IusingCustomCodedTemplate = 0
		Catch ex As Exception
			Logerrormessage("0", "frmcoded_load")
		End Try
		SetCodedControls()
		ptype = MPCWizMain.ptemplatename
		' Puts the display text for the stored template name into the combo. mCodedLoadDone is
		' still False, so the selection handler ignores this change.
		Dim strtemp As String = GetFullUpperCaseText(MPCWizMain.ptemplatename, "Coded Presentation Timeline")
		CBcodedtype.Text = strtemp
		' Covers these nine types only. The combo is hidden and disabled when WhichMain is
		' "customtemplate" and shown otherwise. Other types keep the state that SetCodedControls
		' left.
		If (ptype = "codedpresentationtimeline") Or (ptype = "birdsonthewire") Or (ptype = "codedganttchart") Or (ptype = "codedstatuscoloredbarchart") Or (ptype = "codedfinishdates") Or (ptype = "codedfinishdates2") Or (ptype = "codedstatusfinishdates") Or (ptype = "dynamicrollup") Or (ptype = "codedganttbars") Then
			'don't have to set up colors.
			If MPCWizMain.WhichMain = "customtemplate" Then
				CBcodedtype.Enabled = False
				CBcodedtype.Visible = False
			Else
				CBcodedtype.Enabled = True
				CBcodedtype.Visible = True
			End If
		End If
		' Stored values outside 3 to 20 fall back to 4. For example, 25 or 2 becomes 4, while 12
		' is kept.
		CompareCodeLength = Getregistrysettinginteger("comparecodelength", "4")
		Try
			If CompareCodeLength > 20 Or CompareCodeLength < 3 Then
				CompareCodeLength = 4
			End If
		Catch ex As Exception
			Logerrormessage("E1", "frmcoded_load")
		End Try
		MPCWizMain.iShowNotesOnSchedule = Getregistrysettinginteger("iShowNotesOnSchedule", "0")
		' Reads each stored field choice with its default and pushes the row, symbology and
		' toolbox choices into the settings combos.
		Try
			CodeFieldforDynamicRollup = Getregistrysetting("CodeFieldforDynamicRollup", "text1")
			StartSymbolTextLine1 = Getregistrysetting("StartSymbolTextLine1", "name")
			FinishSymbolTextLine1 = Getregistrysetting("FinishSymbolTextLine1", "name")
			codedsymbolsandbarsStatusField = Getregistrysetting("codedsymbolsandbarsstatusfield", "date1")
			codedsymbolsDropDown2 = Getregistrysetting("codedsymbolsDropDown2", "number1")
			codedsymbolsDropDown3 = Getregistrysetting("codedsymbolsDropDown3", "number2")
			codedsymbolsDropDown4 = Getregistrysetting("codedsymbolsDropDown4", "number3")
			codedsymbolsDropDown5 = Getregistrysetting("codedsymbolsDropDown5", "number4")
			codedsymbolsDropDown6 = Getregistrysetting("codedsymbolsDropDown6", "number5")
			codedsymbolsDropDown7 = Getregistrysetting("codedsymbolsDropDown7", "number6")
			codedsymbolscolumnheading = Getregistrysetting("codedsymbolscolumnheading", "Projects")
			codedsymbolsShowBar = Getregistrysettinginteger("codedsymbolsShowBar", "1")
			codedsymbolsandbarsRowNumber = Getregistrysetting("codedsymbolsandbarsrownumber", "number1")
			codedsymbolsandbarsSymbology = Getregistrysetting("codedsymbolsandbarssymbology", "number2")
			codedsymbolsandbarsToolbox = Getregistrysetting("codedsymbolsandbarstoolbox", "number3")
			FormWizardSwimLaneSettings.CBToolboxrow.Text = codedsymbolsandbarsToolbox
			FormWizardSwimLaneSettings.CBMilestonesRow.Text = codedsymbolsandbarsRowNumber
			FormWizardSwimLaneSettings.CBsymbologyfield.Text = codedsymbolsandbarsSymbology
		Catch ex As Exception
			Logerrormessage("E3", "frmcoded_load")
		End Try
		Try
			Call Setupallfields(15, Me)
		Catch ex As Exception
			Logerrormessage("E4", "frmcoded_load")
		End Try
		Try
			Call MoveTheForm(Me)
		Catch ex As Exception
			Logerrormessage("E5", "frmcoded_load")
		End Try
		' bCodedInitialized stays False while SetDrSettings writes the checkboxes and
		' Setbaselineonoff applies the baseline flag to objmilestonestemp.
		Try
			bCodedInitialized = False
			SetDrSettings()
			Setbaselineonoff()
		Catch ex As Exception
			Logerrormessage("E6", "frmcoded_load")
		End Try
		' Writes the three field choices into the combos again after SetDrSettings has reloaded
		' them from storage.
		Try
			FormWizardSwimLaneSettings.CBToolboxrow.Text = codedsymbolsandbarsToolbox
			FormWizardSwimLaneSettings.CBMilestonesRow.Text = codedsymbolsandbarsRowNumber
			FormWizardSwimLaneSettings.CBsymbologyfield.Text = codedsymbolsandbarsSymbology
			If Not objproject Is Nothing Then
				ptype = objproject.Type
			End If
		Catch ex As Exception
			Logerrormessage("E9", "frmcoded_load")
		End Try
		' From here on, a change in CBcodedtype reloads the template and redraws the preview.
		bCodedInitialized = True
		mCodedLoadDone = True
		Getsymbolandconnectorbitmapnames(22)
		ShowPreview3()
	End Sub
	''' <summary>
	''' First makes every coded-related control visible and sets most of them disabled. The Select
	''' Case then enables a subset for the current template. The reset is needed because this also
	''' runs after a type change, and enables left by the previous type would otherwise remain.
	''' </summary>
	Sub SetCodedControls()
		CustomTypeLabel.Visible = True
		CBcodedtype.Visible = True
		GetListOfCodedSavedSets()
		CurrentCodesGetSet(1, Nothing)
		FormWizardSwimLaneSettings.CHKbaseline.Visible = True

		BTNGetTemplate.Visible = True
		FormWizardSwimLaneSettings.CHKMatchingColors.Visible = True
		FormWizardSwimLaneSettings.MilestonesRowLabel.Visible = True
		FormWizardSwimLaneSettings.CBMilestonesRow.Visible = True
		BTNSetColors.Visible = True
		FormWizardSwimLaneSettings.CHKShowSummary.Visible = True
		FormWizardSwimLaneSettings.ToolboxRowLabel.Visible = True
		FormWizardSwimLaneSettings.Symbologylabel.Visible = True
		FormWizardSwimLaneSettings.CBsymbologyfield.Visible = True
		FormWizardSwimLaneSettings.CBStatusDateField.Visible = True
		FormWizardSwimLaneSettings.StatusDateFieldLabel.Visible = True
		FormWizardSwimLaneSettings.CBToolboxrow.Visible = True
		FormWizardSwimLaneSettings.ToolboxRowLabel.Visible = True
		CHKUseCustomTemplate.Visible = True
		CustomTypeLabel.Visible = True
		CBcodedtype.Visible = True
		Logthis("ptemplatename is: " & MPCWizMain.ptemplatename, "setcodedcontrols", objmilestones)
		' The icon combo is filled before ShowIconForCodedType decides whether it is shown.
		RestoreIconField()
		ShowIconForCodedType()
		FormWizardSwimLaneSettings.CHKbaseline.Enabled = False
		BTNGetTemplate.Enabled = False
		FormWizardSwimLaneSettings.CHKMatchingColors.Enabled = False
		FormWizardSwimLaneSettings.MilestonesRowLabel.Enabled = False
		FormWizardSwimLaneSettings.CBMilestonesRow.Enabled = False
		BTNSetColors.Enabled = True
		FormWizardSwimLaneSettings.CHKShowSummary.Enabled = False
		FormWizardSwimLaneSettings.ToolboxRowLabel.Enabled = False
		FormWizardSwimLaneSettings.Symbologylabel.Enabled = False
		FormWizardSwimLaneSettings.CBsymbologyfield.Enabled = False
		FormWizardSwimLaneSettings.CBStatusDateField.Enabled = False
		FormWizardSwimLaneSettings.StatusDateFieldLabel.Enabled = False
		FormWizardSwimLaneSettings.CBToolboxrow.Enabled = False
		FormWizardSwimLaneSettings.ToolboxRowLabel.Enabled = False
		CHKUseCustomTemplate.Enabled = False
		WIZNEXTBUTTON.Enabled = True
		'asked for button to get rid of greyed-outness
		WIZNEXTBUTTON.Enabled = True
		FormWizardSwimLaneSettings.MinimizeRows.Enabled = False
		Logthis("ptemplatename is: " & MPCWizMain.ptemplatename, "setcodedcontrols", objmilestones)
		Select Case MPCWizMain.ptemplatename
			Case "codedsymbols"
				BTNSetColors.Enabled = True
				Try
					If MPCWizMain.iShowBaseline = 1 Then
						FormWizardSwimLaneSettings.CHKbaseline.CheckState = System.Windows.Forms.CheckState.Checked
					Else
						FormWizardSwimLaneSettings.CHKbaseline.CheckState = System.Windows.Forms.CheckState.Unchecked
					End If
					FormWizardSwimLaneSettings.CHKShowSummary.Enabled = False
				Catch ex As Exception
					Logerrormessage("codedsymbols", "frmcoded_load")
				End Try
				WIZNEXTBUTTON.Enabled = True
			Case "codedsymbolsandbars2"
				Try
					GetListOfCodedSavedSets()
					CurrentCodesGetSet(1, Nothing)
					BTNGetTemplate.Enabled = True
					BTNSetColors.Enabled = True
					FormWizardSwimLaneSettings.CBStatusDateField.Enabled = True
					FormWizardSwimLaneSettings.StatusDateFieldLabel.Enabled = True
					CHKUseCustomTemplate.Enabled = True
				Catch ex As Exception
					Logerrormessage("codedsymbolsandbars2", "frmcoded_load")
				End Try
			Case "codedoutlined"
				Try
					BTNGetTemplate.Enabled = True
					FormWizardSwimLaneSettings.Symbologylabel.Enabled = True
					FormWizardSwimLaneSettings.CBsymbologyfield.Enabled = True
					FormWizardSwimLaneSettings.CBStatusDateField.Enabled = True
					FormWizardSwimLaneSettings.StatusDateFieldLabel.Enabled = True
					FormWizardSwimLaneSettings.CBToolboxrow.Enabled = True
					FormWizardSwimLaneSettings.ToolboxRowLabel.Enabled = True
					CHKUseCustomTemplate.Enabled = True
					' Overrides the enable on the line above: the template button stays usable
					' only when a custom template flag of 1 is in effect.
					If IusingCustomCodedTemplate = 1 Then
						BTNGetTemplate.Enabled = True
					Else
						BTNGetTemplate.Enabled = False
					End If
				Catch ex As Exception
					Logerrormessage("codedoutlined", "frmcoded_load")
				End Try
			Case "codedsymbolswithslips"
				Try
					BTNSetColors.Enabled = True
					' Forces the baseline flag on in memory for this type; it is not saved here.
					MPCWizMain.iShowBaseline = 1
					WIZNEXTBUTTON.Enabled = True

				Catch ex As Exception
					Logerrormessage("codedsymbolswithslips", "frmcoded_load")
				End Try
			Case "codedsymbolsandbars"
				Try
					' Next ends up enabled; the brief False here has no effect after the next
					' line.
					WIZNEXTBUTTON.Enabled = False
					WIZNEXTBUTTON.Enabled = True
					FormWizardSwimLaneSettings.StatusDateFieldLabel.Enabled = True
					BTNGetTemplate.Enabled = True
					FormWizardSwimLaneSettings.MilestonesRowLabel.Enabled = True
					FormWizardSwimLaneSettings.CBMilestonesRow.Enabled = True
					FormWizardSwimLaneSettings.ToolboxRowLabel.Enabled = True
					FormWizardSwimLaneSettings.Symbologylabel.Enabled = True
					FormWizardSwimLaneSettings.CBsymbologyfield.Enabled = True
					FormWizardSwimLaneSettings.CBStatusDateField.Enabled = True
					FormWizardSwimLaneSettings.StatusDateFieldLabel.Enabled = True
					FormWizardSwimLaneSettings.CBToolboxrow.Enabled = True
					FormWizardSwimLaneSettings.ToolboxRowLabel.Enabled = True
					CHKUseCustomTemplate.Enabled = True
					BTNSetColors.Enabled = False
					' Setting Checked raises CheckedChanged when the state actually changes, even
					' though the checkbox is disabled. That handler stores the flag and makes
					' BTNGetTemplate enabled and visible.
					If IusingCustomCodedTemplate = 1 Then
						CHKUseCustomTemplate.Checked = True
						BTNGetTemplate.Enabled = True
					Else
						BTNGetTemplate.Enabled = False
						CHKUseCustomTemplate.Checked = False
					End If
				Catch ex As Exception
					Logerrormessage("codedsymbolsandbars", "frmcoded_load")
				End Try
			Case "birdsonthewire"
				BTNSetColors.Enabled = True
			' The three finish-date types share one setup: the baseline checkbox is enabled and
			' shows the current iShowBaseline value.
			Case "codedfinishdates", "codedfinishdates2", "codedstatusfinishdates"
				Try
					FormWizardSwimLaneSettings.CHKbaseline.Enabled = True
					BTNSetColors.Enabled = True
					If MPCWizMain.iShowBaseline = 1 Then
						FormWizardSwimLaneSettings.CHKbaseline.CheckState = System.Windows.Forms.CheckState.Checked
					Else
						FormWizardSwimLaneSettings.CHKbaseline.CheckState = System.Windows.Forms.CheckState.Unchecked
					End If
				Catch ex As Exception
					Logerrormessage("codedfinishdates", "frmcoded_load")
				End Try
			Case "codedpresentationtimeline"
				BTNSetColors.Enabled = True
			Case "codedstatuscoloredbarchart"
				Try
					FormWizardSwimLaneSettings.CHKbaseline.Enabled = False
					BTNSetColors.Enabled = True
					FormWizardSwimLaneSettings.CHKShowSummary.Enabled = True
				Catch ex As Exception
					Logerrormessage("codedstatuscoloredbarchart", "frmcoded_load")
				End Try
			Case "codedganttchart"
				Try
					FormWizardSwimLaneSettings.CHKbaseline.Enabled = True
					BTNSetColors.Enabled = True
					BTNSetColors.Enabled = True
					FormWizardSwimLaneSettings.CHKShowSummary.Enabled = True
					If MPCWizMain.iShowBaseline = 1 Then
						FormWizardSwimLaneSettings.CHKbaseline.CheckState = System.Windows.Forms.CheckState.Checked
					Else
						FormWizardSwimLaneSettings.CHKbaseline.CheckState = System.Windows.Forms.CheckState.Unchecked
					End If
				Catch ex As Exception
					Logerrormessage("codedganttchart", "frmcoded_load")
				End Try
			Case "codedganttbars"
				Try
					BTNSetColors.Enabled = True
					FormWizardSwimLaneSettings.CHKbaseline.Enabled = False
					FormWizardSwimLaneSettings.MinimizeRows.Enabled = True
					' Restores MinimizeRows from the stored MinimizeCodedGanttRows value, which
					' GetDrSettings reads back with Getcheckboxvalue.
					SetCheckBoxValue(FormWizardSwimLaneSettings.MinimizeRows, "MinimizeCodedGanttRows")
				Catch ex As Exception
					Logerrormessage("codedganttbars", "frmcoded_load")
				End Try
			Case "dynamicrollup"
				Try
					FormWizardSwimLaneSettings.CHKMatchingColors.Enabled = True
					BTNSetColors.Enabled = True

					BTNSetColors.Enabled = True
				Catch ex As Exception
					Logerrormessage("dynamicrollup", "frmcoded_load")
				End Try
			' Reached for any template name not matched above. It leaves only the color button
			' active.
			Case Else
				Try
					BTNSetColors.Enabled = True
					BTNSetColors.Visible = True
					FormWizardSwimLaneSettings.CHKbaseline.Enabled = False
					FormWizardSwimLaneSettings.CHKMatchingColors.Enabled = False
					FormWizardSwimLaneSettings.CHKShowSummary.Enabled = False
				Catch ex As Exception
					Logerrormessage("else", "frmcoded_load")
				End Try
		End Select
		' Reloads the saved sets and current codes after the per-type setup.
		GetListOfCodedSavedSets()
		CurrentCodesGetSet(1, Nothing)

	End Sub
	''' <summary>
	''' Normalizes ptemplatename with FixedUpText and writes it back to shared state. It then maps
	''' the name to a combo caption and a help topic file. codedoutlined sets only the help topic,
	''' so the combo keeps the normalized name. Names not matched leave HelpTopicName unchanged.
	''' </summary>
	Sub SetComboboxCaptionTextandHelpTopicsCoded()
		MPCWizMain.FNname = "setcomboboxcaptiontextandhelptopicscoded"
		MPCWizMain.FNname = "frm_chartTypes_setcomboboxandcaptiontext"
		Dim strr As String = ","
		Replace(MPCWizMain.ptemplatename, strr, "")
		MPCWizMain.ptemplatename = FixedUpText(MPCWizMain.ptemplatename)
		CBcodedtype.Text = MPCWizMain.ptemplatename

		Select Case MPCWizMain.ptemplatename
			Case "codedfinishdates"
				CBcodedtype.Text = "Coded Finish Dates"
				HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
			Case "codedstatusfinishdates"
				CBcodedtype.Text = "Coded Status Finish Dates"
				HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
			Case "codedfinishdates2"
				CBcodedtype.Text = "Coded Finish Dates 2"
				HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
			Case "codedstatuscoloredbarchart"
				CBcodedtype.Text = "Coded Status Colored Bar Chart"
				HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
			Case "codedganttchart"
				CBcodedtype.Text = "Coded Gantt Chart"
				HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
			Case "codedganttbars"
				CBcodedtype.Text = "Coded Gantt Bars"
				HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
			Case "codedpresentationtimeline"
				CBcodedtype.Text = "Coded Presentation Timeline"
				HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
			Case "birdsonthewire"
				CBcodedtype.Text = "Birds on the Wire"
				HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
			Case "codedsymbolsandbars2"
				CBcodedtype.Text = "Coded Symbols and Bars 2"
				HelpTopicName = "Microsoft_Project_Import_-_Coded_Symbols_and_Bars_2.htm"
			Case "codedsymbolsandbars"
				CBcodedtype.Text = "Coded Symbols and Bars"
				HelpTopicName = "Microsoft_Project_Import_-_Coded_Symbols_and_Bars.htm"
			Case "codedoutlined"
				HelpTopicName = "Microsoft_Project_Import_-_Coded_Outlined.htm"
			Case "codedsymbols"
				CBcodedtype.Text = "Coded Symbols"
				HelpTopicName = "Microsoft_Project_Import_-_Coded_Symbols.htm"
			Case "codedsymbolswithslips"
				CBcodedtype.Text = "Coded Symbols With Slips"
				HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
			Case Else
		End Select
	End Sub
	''' <summary>
	''' Returns to FormMainWindow through Shownewform, passing this form as the one being left.
	''' </summary>
	Private Sub BTNMainMenu_Click(eventSender As Object, eventArgs As EventArgs)
		newformtoshow = FormMainWindow
		Shownewform(newformtoshow, Me)
	End Sub
	''' <summary>
	''' Moves values from storage into the controls, the reverse of GetDrSettings. The checkbox
	''' states come back through SetCheckBoxValue, and its results fill the shared flags.
	''' CompareCodeLength is clamped to 3..20 and saved again, so a stored 50 is rewritten as "4".
	''' </summary>
	Private Sub SetDrSettings()

		MPCWizMain.FNname = "setdrsettings"
		Try
			MPCWizMain.iShowBaseline = SetCheckBoxValue(FormWizardSwimLaneSettings.CHKbaseline, "iShowBaseline")
			iAddCodedGanttChartSummaryBar = SetCheckBoxValue(FormWizardSwimLaneSettings.CHKShowSummary, "iAddCodedGanttChartSummaryBar")
			UseMatchingColors = SetCheckBoxValue(FormWizardSwimLaneSettings.CHKMatchingColors, "UseMatchingColors")
			codedsymbolsandbarsStatusField = Getregistrysetting("codedsymbolsandbarsstatusfield", "date1")
			CompareCodeLength = Getregistrysettinginteger("comparecodelength", "4")
			FinishSymbolTextLine1 = Getregistrysetting("FinishSymbolTextLine1", "name")
			FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "name")
			projectrefreshvariable = Getregistrysetting("projectrefreshvariable", "uniqueid")
			' The stored refresh key, "uniqueid" by default, is passed on to Setcommonuniqueid.
			MPCWizFns.Setcommonuniqueid(projectrefreshvariable)
			CodeFieldforDynamicRollup = Getregistrysetting("CodeFieldforDynamicRollup", "text1")
			If CompareCodeLength < 3 Or CompareCodeLength > 20 Then
				CompareCodeLength = 4
			End If
			codedsymbolsandbarsRowNumber = Getregistrysetting("codedsymbolsandbarsrownumber", "number1")
			codedsymbolsandbarsSymbology = Getregistrysetting("codedsymbolsandbarssymbology", "number2")
			codedsymbolsandbarsToolbox = Getregistrysetting("codedsymbolsandbarstoolbox", "number3")
			FormWizardSwimLaneSettings.CBStatusDateField.Text = codedsymbolsandbarsStatusField
			FormWizardSwimLaneSettings.CBMilestonesRow.Text = codedsymbolsandbarsRowNumber
			FormWizardSwimLaneSettings.CBsymbologyfield.Text = codedsymbolsandbarsSymbology
			FormWizardSwimLaneSettings.CBToolboxrow.Text = codedsymbolsandbarsToolbox
			Saveregistrysetting("comparecodelength", CStr(CompareCodeLength))
		Catch ex As Exception
			Logerrormessage("E1", "setdrsettings")
		End Try
	End Sub

	''' <summary>
	''' Moves values from the controls into shared variables and storage. In memory the field
	''' choices go through FixedUpText, but the raw combo text is what gets saved. ptemplatename
	''' changes only when the type combo is non-blank after FixedUpText, so an empty combo keeps the
	''' previous template.
	''' </summary>
	Private Sub GetDrSettings()
		Dim strr As String
		Try
			MPCWizMain.FNname = "getdrsettings"
			codedsymbolsandbarsRowNumber = FixedUpText(FormWizardSwimLaneSettings.CBMilestonesRow.Text)
			codedsymbolsandbarsSymbology = FixedUpText(FormWizardSwimLaneSettings.CBsymbologyfield.Text)
			codedsymbolsandbarsToolbox = FixedUpText(FormWizardSwimLaneSettings.CBToolboxrow.Text)
			iAddCodedGanttChartSummaryBar = Getcheckboxvalue(FormWizardSwimLaneSettings.CHKShowSummary, "iAddCodedGanttChartSummaryBar")
			UseMatchingColors = Getcheckboxvalue(FormWizardSwimLaneSettings.CHKMatchingColors, "UseMatchingColors")
			MPCWizMain.iShowBaseline = Getcheckboxvalue(FormWizardSwimLaneSettings.CHKbaseline, "iShowBaseline")
			Saveregistrysetting("iShowBaseline", CStr(MPCWizMain.iShowBaseline))
			Getcheckboxvalue(FormWizardSwimLaneSettings.MinimizeRows, "MinimizeCodedGanttRows")
			codedsymbolsandbarsStatusField = FixedUpText(FormWizardSwimLaneSettings.CBStatusDateField.Text)
			Saveregistrysetting("codedsymbolsandbarsstatusfield", FormWizardSwimLaneSettings.CBStatusDateField.Text)
			Saveregistrysetting("comparecodelength", CStr(CompareCodeLength))
			' Saved only when non-blank, so an empty value never replaces the stored one.
			If Len(Trim(CodeFieldforDynamicRollup)) Then Saveregistrysetting("CodeFieldforDynamicRollup", CodeFieldforDynamicRollup)
			Saveregistrysetting("codedsymbolsandbarsrownumber", FormWizardSwimLaneSettings.CBMilestonesRow.Text)
			Saveregistrysetting("codedsymbolsandbarssymbology", FormWizardSwimLaneSettings.CBsymbologyfield.Text)
			Saveregistrysetting("codedsymbolsandbarstoolbox", FormWizardSwimLaneSettings.CBToolboxrow.Text)
			strr = FixedUpText(CBcodedtype.Text)
			If Len(Trim(strr)) > 0 Then
				ptemplatename = strr
				Saveregistrysetting("ptemplatename", ptemplatename)
			End If
		Catch ex As Exception
			Logerrormessage("E1", "getdrsettings")
		End Try
	End Sub
	''' <summary>
	''' Reads iShowBaseline with a default of 1 and sets Hidebaseline to the inverse. A value of 1
	''' gives 0; 0 or any other number gives 1.
	''' </summary>
	Private Sub Setbaselineonoff()
		Try
			MPCWizMain.iShowBaseline = Getregistrysettinginteger("iShowBaseline", "1")
			If MPCWizMain.iShowBaseline = 1 Then
				objmilestonestemp.setmiscproperty("Hidebaseline", 0)
			Else
				objmilestonestemp.setmiscproperty("Hidebaseline", 1)
			End If
		Catch ex As Exception
			Logerrormessage("E1", "frm_coded_setbaselineonoff")
		End Try
	End Sub

	''' <summary>
	''' Hides the form before cleanup so it does not stay on screen while CleanupAndEnd runs.
	''' </summary>
	Private Sub HandleCancel()

		Hide()
		CleanupAndEnd()
	End Sub
	''' <summary>
	''' Reloads the codes before GetDrSettings, saves the template name, and then builds the chart
	''' with MakeMPchart.
	''' </summary>
	Private Sub HandleFinish()
		Hide()
		CurrentCodesGetSet(1, Nothing)
		GetDrSettings()
		Saveregistrysetting("ptemplatename", ptemplatename)
		Hide()
		MakeMPchart()
	End Sub
	''' <summary>
	''' GetDrSettings already reads the baseline flag; it is then set again from CheckState. Checked
	''' gives 1; Unchecked or Indeterminate gives 0. The flag must be saved before Setbaselineonoff,
	''' because that routine reads it back from storage.
	''' </summary>
	Private Sub HandleNext()
		GetDrSettings()
		MPCWizMain.FNname = "frmCoded_NextButton_Click"
		If FormWizardSwimLaneSettings.CHKbaseline.CheckState = System.Windows.Forms.CheckState.Checked Then
			MPCWizMain.iShowBaseline = 1
		Else
			MPCWizMain.iShowBaseline = 0
		End If
		Saveregistrysetting("ptemplatename", ptemplatename)
		Saveregistrysetting("iShowBaseline", CStr(MPCWizMain.iShowBaseline))
		Setbaselineonoff()
		newformtoshow = FormWizardAddText
		Shownewform(newformtoshow, Me)
	End Sub

	''' <summary>
	''' Back skips all validation; it only stores the current control values before the main window
	''' is shown.
	''' </summary>
	Private Sub BACKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZBACKBUTTON.Click
		GetDrSettings()
		Hide()
		FormMainWindow.Show()
	End Sub
	''' <summary>
	''' Next checks only the code field. Finish also needs defined codes and user confirmation, in
	''' that order. Any failed check returns with the form still showing.
	''' </summary>
	Private Sub NEXTBUTTON_Click(sender As Object, e As EventArgs) Handles WIZNEXTBUTTON.Click
		If Not CodeFieldChosen(True) Then Return
		HandleNext()
	End Sub
	Private Sub FINISHBUTTON_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WIZFINISHBUTTON.Click
		If Not CodeFieldChosen(False) Then Return
		If Not CodesDefined() Then Return
		If Not ConfirmMakeChart(Me) Then Return
		Hide()
		CurrentCodesGetSet(1, Nothing)
		GetDrSettings()
		Saveregistrysetting("ptemplatename", ptemplatename)
		Hide()
		' Passes the current project and the working template object to HandleFinishx, which
		' builds the chart.
		HandleFinishx(objproject, objmilestonestemp)
	End Sub

	Private Sub CANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
		HandleCancel()
	End Sub

	''' <summary>
	''' True while RestoreIconField rebuilds CB_Icon, so the Clear, Add and SelectedIndex calls
	''' there do not overwrite the stored icon field. It is reset in Finally so an exception cannot
	''' leave saving switched off.
	''' </summary>
	Private mLoadingIconField As Boolean

	''' <summary>
	''' The list is "(none)", then Text1 to Text30, then each enterprise text field name not already
	''' present. The first item matching the stored value under FixedUpText is selected; with no
	''' match, index 0 is used. For example, a stored "Text5" selects index 5.
	''' </summary>
	Private Sub RestoreIconField()
		mLoadingIconField = True
		Try
			Dim saved As String = Trim(Getregistrysetting("projectswimiconfield", "(none)") & "")
			CB_Icon.Items.Clear()
			CB_Icon.Items.Add("(none)")
			For x3ton As Integer = 1 To 30
				CB_Icon.Items.Add("Text" & x3ton)
			Next
			For x As Integer = 1 To nEnterpriseTextFields
				Dim nm As String = Trim(EnterpriseTextFieldNames(x) & "")
				If Len(nm) > 0 AndAlso CB_Icon.Items.IndexOf(nm) < 0 Then CB_Icon.Items.Add(nm)
			Next
			Dim savedIndex As Integer = -1
			For i2 As Integer = 0 To CB_Icon.Items.Count - 1
				Dim itm As String = CB_Icon.Items(i2)
				If FixedUpText(itm) = FixedUpText(saved) Then savedIndex = i2 : Exit For
			Next
			CB_Icon.SelectedIndex = If(savedIndex >= 0, savedIndex, 0)
		Catch ex As Exception
			Logerrormessage("E1", "FormWizardSwimLane.RestoreIconField")
		Finally
			mLoadingIconField = False
		End Try
	End Sub
	''' <summary>
	''' The icon controls are shown only for non-XML files whose normalized type IconCodedTemplate
	''' accepts. Any exception leaves their visibility as it was.
	''' </summary>
	Private Sub ShowIconForCodedType()
		Try
			Dim show As Boolean = Not bIsFileXML AndAlso IconCodedTemplate(FixedUpText(CBcodedtype.Text & ""))
			LBL_Icon.Visible = show : CB_Icon.Visible = show
		Catch
		End Try
	End Sub
	''' <summary>
	''' Saves each selection the user makes, but not during the rebuild in RestoreIconField.
	''' </summary>
	Private Sub CB_Icon_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_Icon.SelectedIndexChanged
		If Not mLoadingIconField Then Saveregistrysetting("projectswimiconfield", Trim(CB_Icon.Text & ""))
	End Sub
	''' <summary>
	''' Does nothing until load has finished. The template name comes from the combo only while the
	''' form is visible; when it is hidden, ptemplatename keeps its value. The template and field
	''' controls are hidden here, but SetCodedControls, called below, sets them back to visible.
	''' </summary>
	Private Sub CBcodedtype_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcodedtype.SelectedIndexChanged

		MPCWizMain.FNname = "frmCoded_customtype_SelectedIndexChanged"
		Dim type As Integer
		If mCodedLoadDone Then
			Try
				bColumnFieldsSet = False
				bNeedtoShowPreview = True
				MPCWizMain.FNname = "customtype_SelectedIndexChanged"
				MPCWizMain.majortypestring = "codedsummary"
				Dim wassynced = Me.Visible
				Dim ptypestringtouse = FixedUpText(CBcodedtype.Text)
				If wassynced Then
					If Len(Trim(ptypestringtouse)) > 0 Then
						MPCWizMain.ptemplatename = ptypestringtouse
					End If
				End If
				BTNSetColors.Visible = True
				BTNGetTemplate.Visible = False
				CHKUseCustomTemplate.Visible = False
				FormWizardSwimLaneSettings.ToolboxRowLabel.Visible = False
				FormWizardSwimLaneSettings.CBToolboxrow.Visible = False
				FormWizardSwimLaneSettings.Symbologylabel.Visible = False
				FormWizardSwimLaneSettings.CBsymbologyfield.Visible = False
				FormWizardSwimLaneSettings.MilestonesRowLabel.Visible = False
				FormWizardSwimLaneSettings.CBMilestonesRow.Visible = False
				FormWizardSwimLaneSettings.CBStatusDateField.Visible = False
				FormWizardSwimLaneSettings.StatusDateFieldLabel.Visible = False
			Catch ex As Exception
				Logerrormessage("E1", "frm_coded_customtype_SelectedIndexChanged")
			End Try
			If Me.Visible Then
				Saveregistrysetting("minortypestring", ptemplatename)
				If Len(Trim(ptemplatename)) > 0 Then
					Saveregistrysetting("ptemplatename", ptemplatename)
				End If
				' Loads the template only for names longer than 10 characters. For example,
				' "codedsymbols" has 12 characters and loads, while a blank name is skipped.
				If Len(ptemplatename) > 10 Then
					LoadTemplate2(ptemplatename)
				End If
			End If
			Try
				' The order is: control setup, caption and help lookup (which normalizes
				' ptemplatename), description, template settings, and then the page size read from
				' objmilestonestemp.
				Call SetControlsForBuiltInAndCoded()
				Call SetCodedControls()
				Call SetComboboxCaptionTextandHelpTopicsCoded()
				ShowSwimLaneDescription()

				Call Getsettemplatesettings()
				pagesizex = Smartstringtodouble(objmilestonestemp.getpagewidth())
				pagesizey = Smartstringtodouble(objmilestonestemp.getpageheight())
			Catch ex As Exception
				Logerrormessage("E12", "customtype_SelectedIndexChanged")
			End Try
			bNeedtoShowPreview = True
			' type is not assigned in this handler, so its default of 0 is passed. Load and the
			' template button pass 22.
			Getsymbolandconnectorbitmapnames(type)
			bNeedtoShowPreview = True
			ShowPreview3()
		End If
	End Sub
	''' <summary>
	''' The codedsymbols type, compared after trimming and lowercasing, gets its own modal settings
	''' dialog after LoadValues. Every other type shows the shared settings form modally, owned by
	''' this form.
	''' </summary>
	Private Sub BTNMoreSettings_Click(sender As Object, e As EventArgs) Handles BTNMoreSettings.Click
		Try
			If LCase(Trim(MPCWizMain.ptemplatename & "")) = "codedsymbols" Then
				FormWizardCodedSymbolsSettings.LoadValues()
				FormWizardCodedSymbolsSettings.ShowDialog(Me)
				Return
			End If
			FormWizardSwimLaneSettings.ShowDialog(Me)
		Catch ex As Exception
			Logerrormessage("E1", "BTNMoreSettings_Click")
		End Try
	End Sub
	''' <summary>
	''' Refreshing the description each time the form becomes visible means that returning from
	''' another step shows the text for the current ptemplatename.
	''' </summary>
	Private Sub FormWizardSwimLane_DescriptionVisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
		If Me.Visible Then ShowSwimLaneDescription()
	End Sub
	''' <summary>
	''' If the lookup fails, the previous description text stays.
	''' </summary>
	Private Sub ShowSwimLaneDescription()
		Try
			TXTSwimDescription.Text = SwimLaneTypeDescription(MPCWizMain.ptemplatename)
		Catch
		End Try
	End Sub

	''' <summary>
	''' A second Load handler on this form; it passes the form to MakeCard.
	''' </summary>
	Private Sub FormWizardSwimLane_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
		MakeCard(Me)
	End Sub
End Class

' Runs one page of the chart-creation wizard, where the user picks which fields print as up to
' three text lines beside start and finish symbols, which fields print as symbol notes, and how
' notes are shown. On load the eight dropdowns are emptied and enabled or disabled by the mode in
' WhichMain, using the symbology, coded-template rules or bShow flags. Their text is then filled
' from registry settings and shared variables. Getcharttextoptions reads the controls back, runs
' each through FixedUpText, and writes the results to the shared variables and the registry. The
' Next, Back and Finish buttons call it before moving on through Shownewform or HandleFinishx.
#Region "Imports "
Imports BrasaFen
#End Region

Partial Public Class FormWizardAddText
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Target page picked by the navigation handlers and then handed to Shownewform.
	''' </summary>
	Dim newformtoshow As Form
#Region "Help "
	''' <summary>
	''' ANSI entry point of the HTML Help control; the two constants are its display-topic and
	''' context-id command codes. Help on this page goes through handlehelp and Showthehelp.
	''' </summary>
	Private Declare Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hWndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer
	Const HH_DISPLAY_TOPIC As Integer = &H0
	Const HH_HELP_CONTEXT As Integer = &HF
#End Region

	''' <summary>
	''' InitializeComponent creates the designer controls, and every handler below depends on them
	''' existing.
	''' </summary>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	''' <summary>
	''' XML input always goes back to the column chooser, whatever the mode. Otherwise the mode
	''' picks the page, and a mode matching no Case leaves the form where it is. Unlike
	''' BACKBUTTON_Click, nothing is saved first.
	''' </summary>
	Private Sub Back_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		FNname = "frmChartTypes - Back_Click"

		Try
			FNname = "charttext_Custom_Back_Click"
			wizardpath = WhichMain
			If bIsFileXML Then
				newformtoshow = FormWizardChooseColumns
				Shownewform(newformtoshow, Me)
			Else
				Select Case wizardpath
					Case "builtin"
						newformtoshow = FormWizardChartTitle
						Shownewform(newformtoshow, Me)
					Case "wizard"
						newformtoshow = FormWizardChartTitle
						Shownewform(newformtoshow, Me)
					Case "coded"
						newformtoshow = FormWizardSwimLane
						Shownewform(newformtoshow, Me)
					Case "customtemplate"
						newformtoshow = FormWizardChartTypes
						Shownewform(newformtoshow, Me)
				End Select
			End If
		Catch ex As Exception
			Logerrormessage("E1", "charttext_Custom_Back_Click")
		End Try
	End Sub
	Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		CleanupAndEnd()
	End Sub
	''' <summary>
	''' Hides the form, stores the choices, then builds the chart with no confirmation step.
	''' </summary>
	Private Sub Finish_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Me.Hide()
		FNname = "charttext_Finish_Click"
		Try
			Getcharttextoptions()
			MakeMPchart()

		Catch ex As Exception
			Logerrormessage("E1", "charttext_Finish_Click")
		End Try
	End Sub

	''' <summary>
	''' Closing the window ends the run the same way Cancel does.
	''' </summary>
	Private Sub FrmChartText_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
		CleanupAndEnd()
	End Sub

	''' <summary>
	''' Repeats the enablement rules from Charttext_Load, so the dropdowns reflect any mode or
	''' symbology change made on other pages. WhichMain is lowercased, but WizardSymbologyType is
	''' compared exactly, so a differently cased symbology matches no Case and leaves all eight
	''' enabled.
	''' </summary>
	Private Sub FormFinalOptions_GotFocus(sender As Object, e As EventArgs) Handles MyBase.GotFocus

		Select Case LCase(WhichMain)
			' All eight are enabled first and the inner Select only switches some off. Unlisted
			' symbologies and the three "leave as is" ones keep all eight.
			Case "wizard", "customtemplate" ' first apply general rule for what may be available, then quit if some stuff not available for the template...
				CBStartSymbolTextLine1.Enabled = True : CBStartSymbolTextLine2.Enabled = True : CBStartSymbolTextLine3.Enabled = True
				CBFinishSymbolTextLine1.Enabled = True : CBFinishSymbolTextLine2.Enabled = True : CBFinishSymbolTextLine3.Enabled = True
				CBStartSymbolNote.Enabled = True : CBSymbolNoteFinish.Enabled = True
				Select Case WizardSymbologyType
					Case "ganttbars-current", "ganttbars-currentandbaseline", "ganttbars-customsymbology2"
						' leave as is...

					Case "ganttbars-compactsequential", "compactsequential", "ganttbars-spacesaver", "spacesaver"
						CBStartSymbolTextLine2.Enabled = False : CBStartSymbolTextLine3.Enabled = False
						CBFinishSymbolTextLine1.Enabled = False : CBFinishSymbolTextLine2.Enabled = False : CBFinishSymbolTextLine3.Enabled = False
					Case "milestones-condensedfinishdates"
						CBStartSymbolTextLine1.Enabled = False : CBStartSymbolTextLine2.Enabled = False : CBStartSymbolTextLine3.Enabled = False
						CBFinishSymbolTextLine2.Enabled = False : CBFinishSymbolTextLine3.Enabled = False
					Case "milestones-finishdatesscattered", "milestones-finishdates", "finishdates"
						CBStartSymbolTextLine1.Enabled = False : CBStartSymbolTextLine2.Enabled = False : CBStartSymbolTextLine3.Enabled = False
						CBStartSymbolNote.Enabled = False
						CBFinishSymbolTextLine2.Enabled = False : CBFinishSymbolTextLine3.Enabled = False
					Case "milestones-finishandbaseline"
						CBStartSymbolTextLine1.Enabled = False : CBStartSymbolTextLine2.Enabled = False : CBStartSymbolTextLine3.Enabled = False
						CBFinishSymbolTextLine2.Enabled = False : CBFinishSymbolTextLine3.Enabled = False
					Case "summary-presentationtimeline"
						CBStartSymbolTextLine1.Enabled = False : CBStartSymbolTextLine2.Enabled = False : CBStartSymbolTextLine3.Enabled = False
						CBStartSymbolNote.Enabled = False
						CBFinishSymbolTextLine2.Enabled = False : CBFinishSymbolTextLine3.Enabled = False
					Case "milestones-finishdatesrolleduptosummarylevel", "milestones-finishdatesrolledup"
						CBStartSymbolTextLine1.Enabled = False : CBStartSymbolTextLine2.Enabled = False : CBStartSymbolTextLine3.Enabled = False
						CBFinishSymbolTextLine2.Enabled = False : CBFinishSymbolTextLine3.Enabled = False
				End Select

			Case "coded"
				' ApplyCodedTextControls holds the coded-template rules shared with
				' Page_VisibleChanged.
				ApplyCodedTextControls()

			Case "builtin"
				' Enabled state comes straight from the bShow flags, read after
				' SetControlsForBuiltInAndCoded has run.
				SetControlsForBuiltInAndCoded()
				CBFinishSymbolTextLine1.Enabled = bShowFinishTextControl1 : CBFinishSymbolTextLine2.Enabled = bShowFinishTextControl2 : CBFinishSymbolTextLine3.Enabled = bShowFinishTextControl3
				CBStartSymbolTextLine1.Enabled = bShowStartTextControl1 : CBStartSymbolTextLine2.Enabled = bShowStartTextControl2 : CBStartSymbolTextLine3.Enabled = bShowStartTextControl3
				CBStartSymbolNote.Enabled = bShowStartNoteControl : CBSymbolNoteFinish.Enabled = bShowFinishNoteControl
		End Select

	End Sub
	''' <summary>
	''' Item lists are emptied and enablement is set before the Try block, so an error there is not
	''' logged by it.
	''' </summary>
	Private Sub Charttext_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		FNname = "charttext_Load"
		CBStartSymbolTextLine1.Items.Clear() : CBStartSymbolTextLine2.Items.Clear() : CBStartSymbolTextLine3.Items.Clear()
		CBFinishSymbolTextLine1.Items.Clear() : CBFinishSymbolTextLine2.Items.Clear() : CBFinishSymbolTextLine3.Items.Clear()
		CBStartSymbolNote.Items.Clear()
		CBSymbolNoteFinish.Items.Clear()
		Select Case LCase(WhichMain)
			Case "wizard", "customtemplate" ' first apply general rule for what may be available, then quit if some stuff not available for the template...
				CBStartSymbolTextLine1.Enabled = True : CBStartSymbolTextLine2.Enabled = True : CBStartSymbolTextLine3.Enabled = True
				CBFinishSymbolTextLine1.Enabled = True : CBFinishSymbolTextLine2.Enabled = True : CBFinishSymbolTextLine3.Enabled = True
				CBStartSymbolNote.Enabled = True : CBSymbolNoteFinish.Enabled = True
				Select Case WizardSymbologyType
					Case "ganttbars-current", "ganttbars-currentandbaseline", "ganttbars-customsymbology2"
						' leave as is...

					Case "ganttbars-compactsequential", "compactsequential", "ganttbars-spacesaver", "spacesaver"
						CBStartSymbolTextLine2.Enabled = False : CBStartSymbolTextLine3.Enabled = False
						CBFinishSymbolTextLine1.Enabled = False : CBFinishSymbolTextLine2.Enabled = False : CBFinishSymbolTextLine3.Enabled = False
					Case "milestones-condensedfinishdates"
						CBStartSymbolTextLine1.Enabled = False : CBStartSymbolTextLine2.Enabled = False : CBStartSymbolTextLine3.Enabled = False
						CBFinishSymbolTextLine2.Enabled = False : CBFinishSymbolTextLine3.Enabled = False
					Case "milestones-finishdatesscattered", "milestones-finishdates", "finishdates"
						CBStartSymbolTextLine1.Enabled = False : CBStartSymbolTextLine2.Enabled = False : CBStartSymbolTextLine3.Enabled = False
						CBStartSymbolNote.Enabled = False
						CBFinishSymbolTextLine2.Enabled = False : CBFinishSymbolTextLine3.Enabled = False
					Case "milestones-finishandbaseline"
						CBStartSymbolTextLine1.Enabled = False : CBStartSymbolTextLine2.Enabled = False : CBStartSymbolTextLine3.Enabled = False
						CBFinishSymbolTextLine2.Enabled = False : CBFinishSymbolTextLine3.Enabled = False
					Case "summary-presentationtimeline"
						CBStartSymbolTextLine1.Enabled = False : CBStartSymbolTextLine2.Enabled = False : CBStartSymbolTextLine3.Enabled = False
						CBStartSymbolNote.Enabled = False
						CBFinishSymbolTextLine2.Enabled = False : CBFinishSymbolTextLine3.Enabled = False
					Case "milestones-finishdatesrolleduptosummarylevel", "milestones-finishdatesrolledup"
						CBStartSymbolTextLine1.Enabled = False : CBStartSymbolTextLine2.Enabled = False : CBStartSymbolTextLine3.Enabled = False
						CBFinishSymbolTextLine2.Enabled = False : CBFinishSymbolTextLine3.Enabled = False
				End Select

			Case "coded"
				ApplyCodedTextControls()

			Case "builtin"
				SetControlsForBuiltInAndCoded()
				CBFinishSymbolTextLine1.Enabled = bShowFinishTextControl1 : CBFinishSymbolTextLine2.Enabled = bShowFinishTextControl2 : CBFinishSymbolTextLine3.Enabled = bShowFinishTextControl3
				CBStartSymbolTextLine1.Enabled = bShowStartTextControl1 : CBStartSymbolTextLine2.Enabled = bShowStartTextControl2 : CBStartSymbolTextLine3.Enabled = bShowStartTextControl3
				CBStartSymbolNote.Enabled = bShowStartNoteControl : CBSymbolNoteFinish.Enabled = bShowFinishNoteControl

		End Select


		Try
			Dim objmilestones As Object

			' The three calls run in this order, and the third is given no form.
			Setupallfields(11, Me)
			Setupallfields(12, Me)
			Setupallfields(13, Nothing)

			' Late-bound copy of the shared objmilestonestemp reference, so setcolumnproperty
			' below is resolved at run time. It is cleared at the end only when no exception
			' occurs.
			objmilestones = objmilestonestemp


			' Stays False until every dropdown text is assigned; an exception part-way leaves it
			' False.
			bChartTextInitialized = False

			' Only the show-notes call keeps its returned value, in iShowNotesOnSchedule; the
			' other two rely on the call setting the box.
			iShowNotesOnSchedule = SetCheckBoxValue(CHKShowNotesOnSchedule, "iShowNotesOnSchedule")
			SetCheckBoxValue(CHKStaggerNotes, "iStaggerSymbolNotes")
			' Runs right after the stagger box is set, so a format that cannot stagger overrides
			' the stored value.
			ApplyStaggerAvailability()
			SetCheckBoxValue(CHKNoteFrame, "iSymbolNoteFrame")
			' The stored connector index defaults to "-1" when absent; Getcharttextoptions saves
			' SelectedIndex under this same key.
			NoteConnectorSetupCombo(Me.CBNoteConnector, Getregistrysettinginteger("SymbolNoteConnector", "-1"))
			MoveTheForm(Me)
			' Resets the process working directory to the application folder.
			ChDir(Application.StartupPath)

			If ptemplatename = "ganttstepbystep" Or ptemplatename = "stepbystep" Then 'for downloading step by step templates, never show wbs
				objmilestones.setcolumnproperty(11, "hidden", "yes")
			End If

			FNname = "load charttext form"
			' Note fields come from the registry with "none" as default, while the six text lines
			' come from shared variables.
			StartSymbolNoteField = Getregistrysetting("StartSymbolNote", "none")
			CBStartSymbolNote.Text = GetFullUpperCaseText(StartSymbolNoteField, StartSymbolNoteField)
			FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "none")
			CBSymbolNoteFinish.Text = GetFullUpperCaseText(FinishSymbolNoteField, FinishSymbolNoteField)

			CBStartSymbolTextLine1.Text = GetFullUpperCaseText(StartSymbolTextLine1, StartSymbolTextLine1)
			CBStartSymbolTextLine2.Text = GetFullUpperCaseText(StartSymbolTextLine2, StartSymbolTextLine2)
			CBStartSymbolTextLine3.Text = GetFullUpperCaseText(StartSymbolTextLine3, StartSymbolTextLine3)
			CBFinishSymbolTextLine1.Text = GetFullUpperCaseText(FinishSymbolTextLine1, FinishSymbolTextLine1)
			CBFinishSymbolTextLine2.Text = GetFullUpperCaseText(FinishSymbolTextLine2, FinishSymbolTextLine2)
			CBFinishSymbolTextLine3.Text = GetFullUpperCaseText(FinishSymbolTextLine3, FinishSymbolTextLine3)
			bChartTextInitialized = True
			' Runs after bChartTextInitialized is True.
			Refreshpictures()
			objmilestones = Nothing

		Catch ex As Exception

			Logerrormessage("E1", "charttext_Load")
		End Try

	End Sub

	''' <summary>
	''' Goes straight to the main window without saving this page's choices.
	''' </summary>
	Private Sub MainMenuButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		Shownewform(FormMainWindow, Me)

	End Sub
	''' <summary>
	''' Reads every control back into shared state and the registry. Each text is normalized into
	''' its shared variable before being saved, so both hold the same value. An exception part-way
	''' keeps the settings already written.
	''' </summary>
	Private Sub Getcharttextoptions()

		Dim findwhere As String, Replacewhat As String
		FNname = "getcharttextoptions"

		Try
			iShowNotesOnSchedule = Getcheckboxvalue(CHKShowNotesOnSchedule, "iShowNotesOnSchedule")

			' A disabled stagger box is skipped, so forcing it off for a format keeps the stored
			' preference.
			If CHKStaggerNotes.Enabled Then Getcheckboxvalue(CHKStaggerNotes, "iStaggerSymbolNotes")
			Getcheckboxvalue(CHKNoteFrame, "iSymbolNoteFrame")
			Replacewhat = "SymbolNoteConnector"
			' SelectedIndex is converted implicitly to text; index 2 is saved as "2", and no
			' selection as "-1".
			findwhere = CBNoteConnector.SelectedIndex
			Saveregistrysetting(Replacewhat, findwhere)

			' next block of code fixes text font...
			With CBSymbolNoteFinish
				FinishSymbolNoteField = FixedUpText(.Text)
			End With

			With CBStartSymbolNote
				StartSymbolNoteField = FixedUpText(.Text)
			End With

			With CBStartSymbolTextLine1
				StartSymbolTextLine1 = FixedUpText(.Text)
			End With

			With CBStartSymbolTextLine2
				StartSymbolTextLine2 = FixedUpText(.Text)
			End With

			With CBStartSymbolTextLine3
				StartSymbolTextLine3 = FixedUpText(.Text)
			End With

			With CBFinishSymbolTextLine1
				FinishSymbolTextLine1 = FixedUpText(.Text)
			End With

			With CBFinishSymbolTextLine2
				FinishSymbolTextLine2 = FixedUpText(.Text)
			End With

			With CBFinishSymbolTextLine3
				FinishSymbolTextLine3 = FixedUpText(.Text)
			End With

			' Keys match the variable names; Charttext_Load reads the two note keys back.
			Replacewhat = "StartSymbolTextLine1"
			Saveregistrysetting(Replacewhat, StartSymbolTextLine1)
			Replacewhat = "StartSymbolTextLine2"
			Saveregistrysetting(Replacewhat, StartSymbolTextLine2)
			Replacewhat = "StartSymbolTextLine3"
			Saveregistrysetting(Replacewhat, StartSymbolTextLine3)
			Replacewhat = "FinishSymbolTextLine1"
			Saveregistrysetting(Replacewhat, FinishSymbolTextLine1)
			Replacewhat = "FinishSymbolTextLine2"
			Saveregistrysetting(Replacewhat, FinishSymbolTextLine2)
			Replacewhat = "FinishSymbolTextLine3"
			Saveregistrysetting(Replacewhat, FinishSymbolTextLine3)

			Replacewhat = "StartSymbolNote"
			Saveregistrysetting(Replacewhat, StartSymbolNoteField)

			Replacewhat = "FinishSymbolNote"
			Saveregistrysetting(Replacewhat, FinishSymbolNoteField)


		Catch ex As Exception
			Logerrormessage("E1", "getcharttextoptions")
		End Try

	End Sub
	''' <summary>
	''' FormWizardLayout.Initfinaloptions runs before anything else, so the layout page is prepared
	''' before options are saved and it is shown.
	''' </summary>
	Private Sub NEXTBUTTON_Click(sender As Object, e As EventArgs) Handles NEXTBUTTON.Click
		FNname = "charttext_NextButton_Click"
		Try
			FormWizardLayout.Initfinaloptions()

			Getcharttextoptions()
			If WhichMain = "coded" Then
				Select Case ptemplatename
					Case "codedsymbolsandbars", "codedsymbolsandbars2", "codedoutlined"
						' These coded templates with a custom coded template in use exit here
						' after saving, so the page stays on screen.
						If IusingCustomCodedTemplate = 1 Then
							Exit Sub
						End If
						newformtoshow = FormWizardLayout
					Case Else
						newformtoshow = FormWizardLayout
				End Select
				Shownewform(newformtoshow, Me)

			Else
				' The legend box on the layout page is touched only once that page's final options
				' are initialized.
				If bFinalOptionsInitialized Then
					If Not bformatshowlegend Then
						FormWizardLayout.CHKLegend.Enabled = False
					Else
						FormWizardLayout.CHKLegend.Visible = True
						FormWizardLayout.CHKLegend.Enabled = True
					End If
				End If

				'we want to fix the symboltext before doing the mp code because the mp code tries to read the symboltext
				With FormWizardChartTypes.CBMajorType
					Dim temp = FixedUpText(.Text)
				End With

				Getcharttextoptions()
				' These comparisons are case-sensitive, and "customtemplate" matches neither, so
				' in that mode the page stays put.
				If WhichMain = "wizard" Or WhichMain = "builtin" Then
					newformtoshow = FormWizardLayout
					Shownewform(newformtoshow, Me)
				End If
			End If

		Catch ex As Exception
			Logerrormessage("E1", "charttext_NextButton_Click")
		End Try
	End Sub

	''' <summary>
	''' Saves the choices first, then maps mode to page as Back_Click does, but without the XML
	''' branch.
	''' </summary>
	Private Sub BACKBUTTON_Click(sender As Object, e As EventArgs) Handles BACKBUTTON.Click
		FNname = "frmChartTypes - Back_Click"

		Try
			FNname = "charttext_Custom_Back_Click"

			Getcharttextoptions()
			wizardpath = WhichMain

			Select Case wizardpath
				Case "builtin"
					newformtoshow = FormWizardChartTitle
					Shownewform(newformtoshow, Me)

				Case "wizard"
					newformtoshow = FormWizardChartTitle
					Shownewform(newformtoshow, Me)

				Case "coded"
					newformtoshow = FormWizardSwimLane
					Shownewform(newformtoshow, Me)

				Case "customtemplate"
					newformtoshow = FormWizardChartTypes
					Shownewform(newformtoshow, Me)

			End Select
		Catch ex As Exception
			Logerrormessage("E1", "charttext_Custom_Back_Click")
		End Try
	End Sub

	Private Sub HELPBUTTON_Click(sender As Object, e As EventArgs)

	End Sub

	Private Sub CANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
		' Hidden before cleanup so the page is not left showing.
		Me.Hide()
		CleanupAndEnd()
	End Sub

	Private Sub FINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click

		' Saved before confirming, so choices persist even if the user declines and stays on the
		' page.
		Getcharttextoptions()
		If ConfirmMakeChart(Me) = False Then Exit Sub

		Me.Hide()

		FNname = "charttext_Finish_Click"
		Try
			Getcharttextoptions()
			' After confirmation the options are saved again and the project and milestone objects
			' go to HandleFinishx.
			HandleFinishx(objproject, objmilestonestemp)

		Catch ex As Exception
			Logerrormessage("E1", "charttext_Finish_Click")
		End Try
	End Sub
	Private Sub handlehelp()
		' The topic name is shared state that Showthehelp reads.
		HelpTopicName = "Microsoft_Project_Import_-_Let_the_wizard_guide_you.htm"
		Showthehelp(Me)
	End Sub

	Private Sub WIZHELPBUTTON_Click(sender As Object, e As EventArgs)
		handlehelp()
	End Sub
	Private Sub PictureBox5_Click(sender As Object, e As EventArgs) Handles PictureBox5.Click

	End Sub

	Private Sub CBNoteConnector_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CBNoteConnector.DrawItem
		' Owner-drawn items are painted by the shared connector routine, matching
		' NoteConnectorSetupCombo.
		NoteConnectorDrawItem(CType(sender, System.Windows.Forms.ComboBox), e)
	End Sub

	' Re-apply the control state whenever the page becomes visible.
	Private Sub Page_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
		' ApplyCodedTextControls returns at once outside coded mode, so in other modes only
		' stagger availability is redone here.
		If Me.Visible Then
			ApplyCodedTextControls()
			ApplyStaggerAvailability()
		End If
	End Sub

	' The row format currently in force: in wizard mode the wizard symbology, in other modes
	' the loaded template.
	Private Function NoteFormatInForce() As String
		Dim f As String
		' A Nothing mode or name counts as empty text instead of raising an error.
		If LCase(Trim(If(WhichMain, ""))) = "wizard" Then
			f = If(WizardSymbologyType, "")
		Else
			f = If(ptemplatename, "")
		End If
		' Start 1 and count -1 remove every space. For example, " Gantt Bars-Current " becomes
		' "ganttbars-current", and Nothing becomes "".
		Return Replace(LCase(Trim(f)), " ", "", 1, -1, CompareMethod.Binary)
	End Function

	' On formats where notes can't stagger, the option is disabled and forced off.
	Private Sub ApplyStaggerAvailability()
		' Errors are logged, and the box keeps whatever state it had reached.
		Try
			If NotesCanStagger(NoteFormatInForce()) Then
				' On re-enabling, the stored setting is reloaded so the forced-off state is not
				' kept. An already enabled box keeps the user's current tick.
				If CHKStaggerNotes.Enabled = False Then
					CHKStaggerNotes.Enabled = True
					SetCheckBoxValue(CHKStaggerNotes, "iStaggerSymbolNotes")
				End If
			Else
				CHKStaggerNotes.Checked = False
				CHKStaggerNotes.Enabled = False
			End If
		Catch ex As Exception
			Logerrormessage("E1", "ApplyStaggerAvailability")
		End Try
	End Sub

	' Enable/disable the symbol-text and symbol-note dropdowns based on the coded template in use.
	Private Sub ApplyCodedTextControls()
		If LCase(WhichMain) <> "coded" Then Exit Sub

		Dim tpl As String = LCase(Trim(If(ptemplatename, "")))

		Dim hideText As Boolean = tpl = "codedfinishdates" OrElse
								  tpl = "codedfinishdates2" OrElse
								  tpl = "birdsonthewire" OrElse
								  tpl = "codedpresentationtimeline" OrElse
								  tpl = "dynamicrollup"

		Dim enableFinishLines1to3 As Boolean = tpl <> "codedsymbolswithslips"
		Dim enableStartLines1to3 As Boolean = tpl <> "codedsymbolswithslips"
		Dim enableStartNote As Boolean = tpl <> "codedsymbolswithslips" AndAlso tpl <> "codedoutlined" AndAlso tpl <> "dynamicrollup"

		CBStartSymbolTextLine1.Enabled = enableStartLines1to3 AndAlso Not hideText
		CBStartSymbolTextLine2.Enabled = enableStartLines1to3 AndAlso Not hideText
		CBStartSymbolTextLine3.Enabled = enableStartLines1to3 AndAlso Not hideText

		' Only the start note is switched off for "codedsymbolsandbars2".
		CBStartSymbolNote.Enabled = enableStartNote AndAlso Not hideText AndAlso tpl <> "codedsymbolsandbars2"

		CBFinishSymbolTextLine2.Enabled = enableFinishLines1to3 AndAlso Not hideText
		CBFinishSymbolTextLine3.Enabled = enableFinishLines1to3 AndAlso Not hideText
		CBFinishSymbolTextLine1.Enabled = enableFinishLines1to3

		' The finish note and the show-notes box follow the start-note rule and ignore hideText.
		CBSymbolNoteFinish.Enabled = enableStartNote

		CHKShowNotesOnSchedule.Enabled = enableStartNote ' allow notes display to be turned off...

	End Sub

	''' <summary>
	''' A second handler of the Load event, alongside Charttext_Load.
	''' </summary>
	Private Sub FormWizardAddText_CardLoad(sender As Object, e As EventArgs) Handles Me.Load ' had to do it this way because we inherit from regular form..
		MakeCard(Me)
	End Sub
End Class

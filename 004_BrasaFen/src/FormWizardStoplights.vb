' Runs the wizard step that chooses how a stoplight column is computed: from one number field, by
' comparing two number fields, by comparing two date fields, or from the status field. Load reads
' the stored choices into shared variables, sets up the option buttons and fills the two field
' combo boxes, then sets bStopsInitialized; most handlers do nothing until that flag is set. The
' option-button handlers rebuild the combo lists from datefieldlist or numberfieldlist and show
' the matching picture. The add-column check box shows or hides column nextrightcolumn on
' objmilestonestemp. Getstoplightinfo copies the combo choices back and saves them, and every
' route that leaves the page calls it first.
Option Strict Off
Option Explicit On
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports BrasaFen

Partial Public Class FormWizardStoplights
	Inherits System.Windows.Forms.Form

	Private Const HH_DISPLAY_TOPIC As Integer = 0
	''' <summary>
	''' Passed as the command to HtmlHelp in Helpbutton_Renamed_Click.
	''' </summary>
	Private Const HH_HELP_CONTEXT As Integer = 15
	Private ReadOnly bspecialdropdownset As Boolean

	''' <summary>
	''' Imports the ANSI HtmlHelpA entry point from HHCtrl.ocx. Helpbutton_Renamed_Click is its only
	''' caller here.
	''' </summary>
	Private Declare Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hWndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer


	Private Sub Back_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
	End Sub

	Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' Events raised while Load is still filling the controls are ignored until
		' bStopsInitialized is set.
		If Not bStopsInitialized Then Exit Sub
		Call CleanupAndEnd()
	End Sub

	Private Sub ColumnHeading_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TBColumnHeading.Leave
		'this sets the heading for the stoplight Column
		If Not bStopsInitialized Then Exit Sub
		' The heading must be at least two characters long before the option buttons are
		' re-enabled. An empty or one-letter heading leaves them as they are.
		If Len(TBColumnHeading.Text) > 1 Then
			Call Showcontrols(True)
		End If
	End Sub
    Private Sub CompareTwoDateColumns_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBCompareTwoDateColumns.CheckedChanged
        If Not bStopsInitialized Then Exit Sub
        ' CheckedChanged fires both on the button being checked and on the one being cleared. The
        ' late-bound Checked test keeps only the newly checked button.
        If eventSender.Checked Then
            Picture1.Visible = True
            Picture2.Visible = False
            PICStatusfield.Visible = False
            If RBCompareTwoDateColumns.Checked Then
                Stoplighttype = "CompareTwoDateColumns"
                RBSingleNumber.Checked = False
                RBCompareTwoNumberColumns.Checked = False
            End If
            ' The lists are rebuilt before the remembered field names are written to Text, so the
            ' saved choice shows as the current selection.
            Setstoplightdatefields()
            CBstoplightA.Enabled = True
            CBstoplightB.Enabled = True
            Call Showcontrols(True)
            CBstoplightA.Text = stoplightdatefieldA
            CBstoplightB.Text = stoplightdatefieldB
        End If
    End Sub

	Private Sub CompareTwoNumberColumns_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBCompareTwoNumberColumns.CheckedChanged
		If Not bStopsInitialized Then Exit Sub
		If eventSender.Checked Then
			Picture1.Visible = True
			Picture2.Visible = False
			PICStatusfield.Visible = False
			If RBCompareTwoNumberColumns.Checked Then
				Stoplighttype = "CompareTwoNumberColumns"
				RBSingleNumber.Checked = False
				RBCompareTwoDateColumns.Checked = False
			End If
            ' Uses the number-field lists and the remembered number fields, not the date ones.
            Setstoplightnumberfields()
            CBstoplightA.Enabled = True
            CBstoplightB.Enabled = True
			Call Showcontrols(True)
			CBstoplightA.Text = stoplightnumberfieldA
			CBstoplightB.Text = stoplightnumberfieldB
        End If
	End Sub

	Private Sub SingleNumber_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBSingleNumber.CheckedChanged
		If Not bStopsInitialized Then Exit Sub
		If eventSender.Checked Then
			Picture1.Visible = False
			Picture2.Visible = True
			PICStatusfield.Visible = False
			If RBSingleNumber.Checked Then
				Stoplighttype = "SingleNumber"
				RBCompareTwoDateColumns.Checked = False
				RBCompareTwoNumberColumns.Checked = False
				' A single-number stoplight needs only one field, so combo B is disabled and its
				' text is left untouched.
				CBstoplightA.Enabled = True
				CBstoplightB.Enabled = False
			End If
			Setstoplightnumberfields()
			Call Showcontrols(True)
			CBstoplightA.Text = stoplightnumberfieldA
		End If
	End Sub

    Private Sub Formstops_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close, including one before initialization, unlike the guarded cancel
        ' paths.
        Call CleanupAndEnd()
    End Sub

    Private Sub FormStops_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Any failure while drawing the pictures is logged, not raised, so the form still
            ' appears.
            Call Refreshpictures()
        Catch ex As Exception
            Logerrormessage("E-shown", "FormWizardStoplights")
        End Try
    End Sub

    Private Sub FormStops_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Dim temp As String
        Dim temp2 As String
        ' Load is split into three Try blocks so a failure in one stage is logged and the later
        ' stages still run. For example, if reading the settings fails, Stoplighttype keeps
        ' whatever value it had before.
        Try
            Call MoveTheForm(Me)
            Picture2.Visible = False
            Picture1.Visible = True
            PICStatusfield.Visible = False
            'get the current stoplight information from the settings
            temp = "stoplightdatefieldA" : temp2 = "none"
            stoplightdatefieldA = Getregistrysetting(temp, temp2)
            temp2 = "stoplightdatefieldb" : temp = "none"
            stoplightdatefieldB = Getregistrysetting(temp2, temp)
            temp = "stoplightnumberfieldA" : temp2 = "none"
            stoplightnumberfieldA = Getregistrysetting(temp, temp2)
            temp2 = "stoplightnumberfieldb" : temp = "none"
            stoplightnumberfieldB = Getregistrysetting(temp2, temp)
            temp = "ganttstoplighttitle" : temp2 = "Stoplight"
            ganttstoplighttitle = Getregistrysetting(temp, temp2)
            temp2 = "Stoplighttype" : temp = "none"
            Stoplighttype = Getregistrysetting(temp2, temp)
        Catch ex As Exception
            Logerrormessage("stops load", "1")
        End Try

        Try
            ' A stored type of "none" means no stoplight column, so every option is disabled and
            ' the box is cleared. Any other value enables them. Changing CheckState here can raise
            ' both check-box handlers, and neither of them tests bStopsInitialized.
            If Stoplighttype = "none" Then
                RBBasedonstatus.Enabled = False
                ganttaddstoplightcolumn = 0
                RBSingleNumber.Enabled = False
                RBCompareTwoDateColumns.Enabled = False
                RBCompareTwoNumberColumns.Enabled = False
                CHKAddStoplightColumn.CheckState = CheckState.Unchecked
            Else
                ganttaddstoplightcolumn = 1
                RBBasedonstatus.Enabled = True
                RBSingleNumber.Enabled = True
                RBCompareTwoDateColumns.Enabled = True
                RBCompareTwoNumberColumns.Enabled = True
                CHKAddStoplightColumn.CheckState = CheckState.Checked
            End If

        Catch ex As Exception
            Logerrormessage("stops load", "2")
        End Try

        Try
            ' LCase lets a stored "SingleNumber" match "singlenumber". Checking a button here
            ' raises its handler, but those exit early while bStopsInitialized is false, so the
            ' lists are filled explicitly in each case.
            Select Case LCase(Stoplighttype)
                Case Is = "singlenumber"
                    RBSingleNumber.Checked = True
                    Call Setstoplightnumberfields()
                    CBstoplightA.Text = GetFullUpperCaseText(stoplightnumberfieldA, stoplightnumberfieldA)
                    CBstoplightB.Text = "none"
                    CBstoplightA.Enabled = True
                Case Is = "comparetwonumbercolumns"
                    RBCompareTwoNumberColumns.Checked = True
                    Setstoplightnumberfields()
                    CBstoplightA.Text = GetFullUpperCaseText(stoplightnumberfieldA, stoplightnumberfieldA)
                    CBstoplightB.Text = GetFullUpperCaseText(stoplightnumberfieldB, stoplightnumberfieldB)
                    CBstoplightA.Enabled = True
                    CBstoplightB.Enabled = True
                Case Is = "comparetwodatecolumns"
                    Call Setstoplightdatefields()
                    RBCompareTwoDateColumns.Checked = True
                    CBstoplightA.Text = GetFullUpperCaseText(stoplightdatefieldA, stoplightdatefieldA)
                    CBstoplightB.Text = GetFullUpperCaseText(stoplightdatefieldB, stoplightdatefieldB)
                    CBstoplightA.Enabled = True
                    CBstoplightB.Enabled = True
                ' Checking this button also raises Basedonstatus_CheckedChanged, which has no
                ' initialization guard and sets the same pictures.
                Case Is = "basedonstatus"
                    RBBasedonstatus.Checked = True
                    Picture1.Visible = False
                    Picture2.Visible = False
                    PICStatusfield.Visible = True
            End Select
        Catch ex As Exception
            Logerrormessage("stops load", "3")
        End Try

        TBColumnHeading.Text = ganttstoplighttitle
        ' P6 XML files get no status-based option. A stored "basedonstatus" choice is turned into
        ' "none" and the column box is cleared.
        If bIsFileP6XML Then
            RBBasedonstatus.Visible = False
            If FixedUpText(Stoplighttype) = "basedonstatus" Then
                Stoplighttype = "none"
                CHKAddStoplightColumn.CheckState = CheckState.Unchecked
            End If
        End If
        ' The flag is set only after every control has been set, so the handlers fired above did
        ' no work.
        bStopsInitialized = True
        Call Refreshpictures()
    End Sub

	Private Sub MainMenuButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Try
			' The choices are saved before the main window takes over.
			Call Getstoplightinfo()
			Call Shownewform(FormMainWindow, Me)
			Me.Hide()
		Catch ex As Exception
			Logerrormessage("E1", "frmStops-MainMenuButton_Click")
		End Try
	End Sub


	''' <summary>
	''' Copies the page's choices into the shared stoplight variables and saves them.
	''' ganttstoplight1 to ganttstoplight5 alternate between the A and B combos. Only the field pair
	''' for the checked type is replaced; the other pair keeps its loaded values and is saved again
	''' unchanged. For example, with single number checked and A set to "Cost", number A becomes
	''' "Cost", number B becomes "none", and the date fields stay as they were.
	''' </summary>
	Private Sub Getstoplightinfo()
		ganttstoplighttitle = TBColumnHeading.Text

		ganttstoplight1 = CBstoplightA.Text
		ganttstoplight2 = CBstoplightB.Text
		ganttstoplight3 = CBstoplightA.Text
		ganttstoplight4 = CBstoplightB.Text
		ganttstoplight5 = CBstoplightA.Text

		If RBSingleNumber.Checked Then
			stoplightnumberfieldA = CBstoplightA.Text
			stoplightnumberfieldB = "none"
		End If
		If RBCompareTwoNumberColumns.Checked Then
			stoplightnumberfieldA = CBstoplightA.Text
			stoplightnumberfieldB = CBstoplightB.Text
		End If
		If RBCompareTwoDateColumns.Checked Then
			stoplightdatefieldA = CBstoplightA.Text
			stoplightdatefieldB = CBstoplightB.Text
		End If

		' The setting names match those read in FormStops_Load, including the lowercase "b" in the
		' B keys, so the next visit restores these values.
		Call Saveregistrysetting("stoplightdatefieldA", stoplightdatefieldA)
        Call Saveregistrysetting("Stoplighttype", Stoplighttype)
        Call Saveregistrysetting("stoplightdatefieldb", stoplightdatefieldB)
        Call Saveregistrysetting("stoplightnumberfieldA", stoplightnumberfieldA)
		Call Saveregistrysetting("stoplightnumberfieldb", stoplightnumberfieldB)
		Call Saveregistrysetting("ganttstoplighttitle", ganttstoplighttitle)

	End Sub


    ''' <summary>
    ''' Fills both combos with the same date-field names. The loop runs from index 0 to the array's
    ''' upper bound and skips Nothing entries rather than stopping at them, so gaps in datefieldlist
    ''' are allowed.
    ''' </summary>
    Public Sub Setstoplightdatefields()
		Dim numdatefields As Integer
		Dim tempindex As Integer

		FNname = "setdatefields"

		numdatefields = UBound(datefieldlist)

		CBstoplightA.Items.Clear()
		CBstoplightB.Items.Clear()
		For tempindex = 0 To numdatefields

            If datefieldlist(tempindex) <> Nothing Then
                CBstoplightA.Items.Add(datefieldlist(tempindex))
            End If
            If datefieldlist(tempindex) <> Nothing Then
                CBstoplightB.Items.Add(datefieldlist(tempindex))
            End If
        Next tempindex

	End Sub


    Public Sub Setstoplightnumberfields()

		Dim numnumberfields As Integer
		Dim tempindex As Integer

		numnumberfields = UBound(datefieldlist)

		CBstoplightA.Items.Clear()
		CBstoplightB.Items.Clear()
		' Unlike the date version, this loop starts at index 1 and stops at the first Nothing
		' entry. Index 0 is never listed, and no name after a gap is shown.
		For tempindex = 1 To numnumberfields
			If numberfieldlist(tempindex) Is Nothing Then Exit For
			CBstoplightA.Items.Add(numberfieldlist(tempindex))
			CBstoplightB.Items.Add(numberfieldlist(tempindex))
		Next tempindex

	End Sub


	''' <summary>
	''' Enables or disables the three field-based option buttons together. The status-based button
	''' is not changed.
	''' </summary>
	Private Sub Showcontrols(ByRef conditionx As Boolean)

		If conditionx Then
			RBCompareTwoDateColumns.Enabled = True
			RBCompareTwoNumberColumns.Enabled = True
			RBSingleNumber.Enabled = True
		Else
			RBCompareTwoDateColumns.Enabled = False
			RBCompareTwoNumberColumns.Enabled = False
			RBSingleNumber.Enabled = False
        End If
    End Sub
    Private Sub Helpbutton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Call HtmlHelp(Me.Handle.ToInt32, helpfilename, HH_HELP_CONTEXT, 18)
    End Sub
    ''' <summary>
    ''' Both this handler and Stoplight_CheckedChanged respond to the same check box, and both set
    ''' the column's hidden property. This one also keeps ganttaddstoplightcolumn and the heading
    ''' box in step, and it does not range-check nextrightcolumn.
    ''' </summary>
    Private Sub Stoplight_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHKAddStoplightColumn.CheckStateChanged
        Dim errorstring As String

        Try
            If CHKAddStoplightColumn.CheckState = CheckState.Checked Then

                ganttaddstoplightcolumn = 1
                Call objmilestonestemp.setcolumnproperty(nextrightcolumn, "hidden", "no")
                TBColumnHeading.Enabled = True
                Call Showcontrols(True)

            Else

                Call objmilestonestemp.setcolumnproperty(nextrightcolumn, "hidden", "yes")
                Call Showcontrols(False)
                ganttaddstoplightcolumn = 0

            End If

        Catch ex As Exception
            errorstring = "Exception: " & ex.Message
            Logerrormessage(errorstring, "FormWizardStoplights")
        End Try

    End Sub

    Private Sub Stoplight_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHKAddStoplightColumn.CheckedChanged
        Dim errorstring As String

        Try
            ' Only columns 11 through 20 are changed. For example, if nextrightcolumn is 10, "0"
            ' is logged and the handler returns without changing Stoplighttype or redrawing the
            ' pictures.
            If nextrightcolumn < 11 Or nextrightcolumn > 20 Then
                errorstring = "0"
                Logerrormessage(errorstring, "Stoplight_CheckedChanged")
                Exit Sub
            End If

            If CHKAddStoplightColumn.CheckState = CheckState.Checked Then

                RBSingleNumber.Enabled = True
                RBCompareTwoDateColumns.Enabled = True
                RBCompareTwoNumberColumns.Enabled = True
                RBBasedonstatus.Enabled = True
                ' The type follows whichever option button is checked. If none is checked,
                ' Stoplighttype keeps its previous value.
                If RBSingleNumber.Checked Then Stoplighttype = "SingleNumber"
                If RBCompareTwoDateColumns.Checked Then Stoplighttype = "CompareTwoDateColumns"
                If RBCompareTwoNumberColumns.Checked Then Stoplighttype = "CompareTwoNumberColumns"
                If RBBasedonstatus.Checked Then Stoplighttype = "basedonstatus"

                Call objmilestonestemp.setcolumnproperty(nextrightcolumn, "hidden", "no")

            Else

                ' Setting "none" here makes Getstoplightinfo save "none", so the next Load starts
                ' with every option disabled.
                Stoplighttype = "none"
                RBSingleNumber.Enabled = False
                RBCompareTwoDateColumns.Enabled = False
                RBCompareTwoNumberColumns.Enabled = False
                RBBasedonstatus.Enabled = False

                Call objmilestonestemp.setcolumnproperty(nextrightcolumn, "hidden", "yes")
            End If

        Catch ex As Exception
            errorstring = "E3"
            Logerrormessage(errorstring, "Stoplight_CheckedChanged")
        End Try

        Call Refreshpictures()

    End Sub


    Private Sub Basedonstatus_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBBasedonstatus.CheckedChanged
        Dim errorstring As String
        Try
            'the "stoplight based on status field" was selected

            'turn off the other choices
            CBstoplightA.Enabled = False
            CBstoplightB.Enabled = False
            Picture1.Visible = False
            Picture2.Visible = False
            PICStatusfield.Visible = True
            Stoplighttype = "basedonstatus"

        Catch ex As Exception
            errorstring = "E3"
            Logerrormessage(errorstring, "Stoplight_Basedonstatus_CheckedChanged")
        End Try

    End Sub

    Private Sub ColumnHeading_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBColumnHeading.TextChanged
    End Sub

#Region "Navigation"
    Private Sub HandleNext()
        Try
            ' The choices are saved before moving on to the chart-title page.
            Call Getstoplightinfo()
            Call Shownewform(FormWizardChartTitle, Me)
            Me.Hide()
        Catch ex As Exception
            Logerrormessage("E1", "frmStops-Next")
        End Try
    End Sub

    Private Sub HandleHelp()
        ' The topic name must be set before Showthehelp is called.
        HelpTopicName = "Microsoft_Project_Import_-_Built_in_Stoplight_templates.htm"
        Call Showthehelp(Me)
    End Sub

    Private Sub HandleCancel()
        If Not bStopsInitialized Then Exit Sub
        Me.Hide()
        Call CleanupAndEnd()
    End Sub

    Private Sub HandleFinish()
        ' The form is hidden even when not initialized. Only an initialized page saves its
        ' choices, stores "pspass" and builds the chart.
        Me.Hide()

        If (bStopsInitialized) Then
            Call Getstoplightinfo()
            Call Saveregistrysetting("pspass", "pass2")
            Call MakeMPchart()
        End If
    End Sub


    Private Sub HandleBack()
        Dim gotoDataGraph2 As Boolean
        Dim tempvaluex As String

        If Not bStopsInitialized Then Exit Sub
        Call Getstoplightinfo()
        ' Decides which data-graph page lies behind this one. It goes to DataGraph2 when the
        ' stored idatagraph2visible is 1 and either iDatagraph1visible is 1 or the stored
        ' idatagraph1visible is 1. Otherwise it goes to Datagraph1. For example, stored graph-2
        ' flag 1, variable 0 and stored graph-1 flag 0 gives Datagraph1.
        If Getregistrysettinginteger("idatagraph2visible", "0") = 1 Then
            If iDatagraph1visible <> 1 Then
                tempvaluex = "0"
                If Getregistrysettinginteger("idatagraph1visible", tempvaluex) = 1 Then
                    gotoDataGraph2 = True
                Else
                    gotoDataGraph2 = False
                End If
            Else
                gotoDataGraph2 = True
            End If
        Else
            gotoDataGraph2 = False
        End If
        If gotoDataGraph2 Then
            Call Shownewform(FormWizardDataGraph2, Me)
        Else
            Call Shownewform(FormWizardDatagraph1, Me)
        End If
    End Sub

#End Region

#Region "Buttons"

    Private Sub TXTFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call HandleFinish()
    End Sub

    Private Sub TXTCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call HandleCancel()
    End Sub

    Private Sub TXTBACK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call HandleBack()
    End Sub


    Private Sub TXTHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call HandleHelp()
    End Sub


    Private Sub TXTNext_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call HandleNext()
    End Sub

    Private Sub BACKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZBACKBUTTON.Click

        Call HandleBack()

    End Sub

    Private Sub HELPBUTTON_Click(sender As Object, e As EventArgs)

        Call HandleHelp()

    End Sub

    Private Sub CANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click

        Call HandleCancel()

    End Sub

    Private Sub FINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click

        ' Nothing happens unless ConfirmMakeChart returns True. This path then calls HandleFinishx
        ' with objproject and objmilestonestemp instead of MakeMPchart.
        If ConfirmMakeChart(Me) = True Then
            Me.Hide()
            If (bStopsInitialized) Then
                Call Getstoplightinfo()
                Call Saveregistrysetting("pspass", "pass2")
                Call HandleFinishx(objproject, objmilestonestemp)
            End If
        End If

    End Sub

    Private Sub NEXTBUTTON_Click(sender As Object, e As EventArgs) Handles WIZNEXTBUTTON.Click

        Call HandleNext()

    End Sub
#End Region

    ''' <summary>
    ''' A second Load handler. It only calls MakeCard on this form.
    ''' </summary>
    Private Sub FormWizardStoplights_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load

        Call MakeCard(Me)

    End Sub

End Class

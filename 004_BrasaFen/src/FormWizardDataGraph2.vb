' Implements a wizard page where the user sets up a second data graph: whether it is shown, up to
' three value fields as its series, line, bar or wide-bar mode, cumulative flags, height, and a
' pattern and colour for each series. Load fills the controls from the registry and shared
' globals, then sets bDataGraph2Initialized so the change handlers start to react. Each change
' handler calls Updatepic, which saves the settings, writes graph properties onto
' objmilestonestemp, assigns it to objmilestones and rebuilds the preview. Savedgsettings2 writes
' the control state back to the registry and the globals, and every Back, Next, Cancel and Finish
' path calls it before leaving the page.
Option Strict Off
Option Explicit On 
Imports BrasaFen
Imports BrasaFen.MPCDataGraphs
Imports BrasaFen.MPCUtility2
Imports System.Runtime.InteropServices


Partial Public Class FormWizardDataGraph2
Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Holds the wizard page passed to Shownewform, and is set just before each call.
	''' </summary>
	Dim newformtoshow As System.Windows.Forms.Form


    Private Declare Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hWndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer
    Private Const HH_DISPLAY_TOPIC As Int32 = &H0
    Private Const HH_HELP_CONTEXT As Int32 = &HF

	''' <summary>
	''' Saves first so the choices made here are already in the registry and globals when the
	''' previous page is shown.
	''' </summary>
	Private Sub HandleBack()

		Savedgsettings2()
		newformtoshow = FormWizardDataGraph1
        Shownewform(newformtoshow, Me)
		
	End Sub
	
	''' <summary>
	''' Saves even on cancel, then hides the page and hands over to CleanupAndEnd.
	''' </summary>
	Private Sub HandleCancel()
		Savedgsettings2()
		Me.Hide()

        CleanupAndEnd()
		
	End Sub
	Private Sub HandleFinish()
		Me.Hide()
		Savedgsettings2()
        MakeMPchart()
	End Sub


    ''' <summary>
    ''' Closing the window by any means ends through CleanupAndEnd, like Cancel but without saving
    ''' first.
    ''' </summary>
    Private Sub FormDataGraph2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CleanupAndEnd()

    End Sub

    ''' <summary>
    ''' Draws the preview once the page is visible, and logs any failure so it never reaches the
    ''' user.
    ''' </summary>
    Private Sub FormDataGraph2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try

            Updatepic()
        Catch ex As Exception
            Logerrormessage("E-shown", "FormWizardDataGraph2")
        End Try
    End Sub

    ' UPGRADE_WARNING: Event FormDataGraph2.Load may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub FormDataGraph2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Dim constring As String
        Dim defstring As String

        ' Kept False while the controls are filled, so the CheckedChanged and SelectedIndexChanged
        ' events raised by this setup skip Updatepic and do not save half-loaded state.
        bDataGraph2Initialized = False

        constring = "idatagraph2visible"
        defstring = "0"
        ' Defaults to "0", so graph 2 starts hidden with its series combos and line and bar radios
        ' disabled.
        iDataGraph2visible = Getregistrysettinginteger(constring, defstring)
        If iDataGraph2visible = 1 Then
            CHKShowGraph2.CheckState = System.Windows.Forms.CheckState.Checked
            REM UPGRADE_FIX (#1041): Use the object's Enabled property. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="55056AC9-1E37-4130-8B7A-249CE920A6A7"'
            CBcosttype4.Enabled = True
            CBcosttype5.Enabled = True
            CBcosttype6.Enabled = True
            RBgraph2line.Enabled = True
            RBGraph2Bar.Enabled = True
        Else
            CHKShowGraph2.CheckState = System.Windows.Forms.CheckState.Unchecked
            CBcosttype4.Enabled = False
            CBcosttype5.Enabled = False
            CBcosttype6.Enabled = False
            RBgraph2line.Enabled = False
            RBGraph2Bar.Enabled = False
        End If
        ' Cleared first so that loading the page again does not add duplicate field names.
        CBcosttype4.Items.Clear()
        CBcosttype5.Items.Clear()
        CBcosttype6.Items.Clear()
        Try
            ' The loop bound is inclusive, and the loop stops at the first empty entry, so no
            ' field after an empty slot is ever listed.
            For i = 0 To ValueSetFieldCount
                If ValueSetFieldList(i) = "" Then Exit For
                If Len(ValueSetFieldList(i)) > 0 Then CBcosttype4.Items.Add(ValueSetFieldList(i))
                If Len(ValueSetFieldList(i)) > 0 Then CBcosttype5.Items.Add(ValueSetFieldList(i))
                If Len(ValueSetFieldList(i)) > 0 Then CBcosttype6.Items.Add(ValueSetFieldList(i))
            Next i
            ' Combos 4, 5 and 6 show the stored costtype slots with the same numbers.
            CBcosttype4.Text = ComboValueOrNone(CBcosttype4, costtype(4))
            CBcosttype5.Text = ComboValueOrNone(CBcosttype5, costtype(5))
            CBcosttype6.Text = ComboValueOrNone(CBcosttype6, costtype(6))

        Catch ex As Exception
            ' A failure while filling the combos is logged as E1, and the rest of Load still runs.
            constring = "E1"
            Logerrormessage(constring, "frmdatagraph2 load")
        End Try

        constring = "Graph2Type"
        defstring = "line"
        ' Defaults to "line" and is compared in lower case, so a stored "Bar" still checks the bar
        ' radio and any unknown value falls back to line.
        Graph2Type = Getregistrysetting(constring, defstring)
        Select Case LCase(Graph2Type)
            Case "bar"
                RBGraph2Bar.Checked = True
            Case "widebar"
                RBGraph2WideBar.Checked = True
            Case Else
                'default
                RBgraph2line.Checked = True
        End Select

        ' A value of 1 checks the box and any other value clears it; the same rule applies to
        ' graphcum5 and graphcum6.
        If graphcum4 = 1 Then
            CHKgraphcum4.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CHKgraphcum4.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If graphcum5 = 1 Then
            CHKgraphcum5.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CHKgraphcum5.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If


        If graphcum6 = 1 Then
            CHKgraphcum6.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CHKgraphcum6.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        ' The stored height, patterns and colours are restored before the first redraw saves them.
        DGRestoreLook()
        ' From here on the change handlers redraw and save.
        bDataGraph2Initialized = True

        Try
            ' These calls overwrite the three cumulative boxes set above with whether each
            ' selected field is cumulative, so the field's own kind decides the box state. Slots 1
            ' to 3 stand for series 4 to 6.
            SetOwnCumval(CBcosttype4.Text, 1)
            SetOwnCumval(CBcosttype5.Text, 2)
            SetOwnCumval(CBcosttype6.Text, 3)
        Catch ex As Exception
            constring = "E2"
            Logerrormessage(constring, "frmdatagraph2 load")
        End Try

    End Sub

    ''' <summary>
    ''' Saves, then moves on to the stoplights page, logging any failure instead of raising it.
    ''' </summary>
    Private Sub HandleNext()
        Try
            Savedgsettings2()
            newformtoshow = FormWizardStoplights
            Shownewform(newformtoshow, Me)
        Catch ex As Exception
            Logerrormessage("E1", "frmdatagraph2NextButton_Click")
        End Try

    End Sub

    ''' <summary>
    ''' CheckedChanged also fires on the radio that becomes unchecked, and that event is ignored, so
    ''' a switch causes one redraw. Updatepic saves through Savedgsettings2, which resets Graph2Type
    ''' to "line" from the radio states.
    ''' </summary>
    Private Sub RBgraph2line_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBgraph2line.CheckedChanged
        If bDataGraph2Initialized Then
            Try
                ' UPGRADE_WARNING: Couldn't resolve default property of object eventSender. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If eventSender.Checked = True Then
                    Graph2Type = "Line"
                    Updatepic()
                End If
            Catch ex As Exception
                Logerrormessage("E1", "frmdatagraph2graph2line_CheckedChanged")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Works like the line handler: it reacts only to the radio becoming checked, and
    ''' Savedgsettings2 inside Updatepic then stores "bar" in lower case.
    ''' </summary>
    Private Sub RBGraph2Type_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RBGraph2Bar.CheckedChanged
        Try

            ' if a program call started, then don't make changes
            If bDataGraph2Initialized Then
                ' UPGRADE_WARNING: Couldn't resolve default property of object eventSender. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If eventSender.Checked = True Then
                    Graph2Type = "Bar"
                    Updatepic()
                End If

            End If
        Catch ex As Exception
            Logerrormessage("E1", "frmdatagraph2Graph2Type_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' A CheckState of 1 is Checked. The series combos and the line and bar radios follow the box,
    ''' and the preview is redrawn.
    ''' </summary>
    Private Sub CHKShowGraph2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHKShowGraph2.CheckedChanged
        If bDataGraph2Initialized Then
            Try
                If CHKShowGraph2.CheckState = 1 Then
                    REM UPGRADE_FIX (#1041): Use the object's Enabled property. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="55056AC9-1E37-4130-8B7A-249CE920A6A7"'
                    CBcosttype4.Enabled = True
                    REM UPGRADE_FIX (#1041): Use the object's Enabled property. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="55056AC9-1E37-4130-8B7A-249CE920A6A7"'
                    CBcosttype5.Enabled = True
                    REM UPGRADE_FIX (#1041): Use the object's Enabled property. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="55056AC9-1E37-4130-8B7A-249CE920A6A7"'
                    CBcosttype6.Enabled = True
                    REM UPGRADE_FIX (#1041): Use the object's Enabled property. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="55056AC9-1E37-4130-8B7A-249CE920A6A7"'
                    RBGraph2Bar.Enabled = True
                    REM UPGRADE_FIX (#1041): Use the object's Enabled property. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="55056AC9-1E37-4130-8B7A-249CE920A6A7"'
                    RBgraph2line.Enabled = True

                Else
                    REM UPGRADE_FIX (#1041): Use the object's Enabled property. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="55056AC9-1E37-4130-8B7A-249CE920A6A7"'
                    CBcosttype4.Enabled = False
                    REM UPGRADE_FIX (#1041): Use the object's Enabled property. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="55056AC9-1E37-4130-8B7A-249CE920A6A7"'
                    CBcosttype5.Enabled = False
                    REM UPGRADE_FIX (#1041): Use the object's Enabled property. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="55056AC9-1E37-4130-8B7A-249CE920A6A7"'
                    CBcosttype6.Enabled = False
                    REM UPGRADE_FIX (#1041): Use the object's Enabled property. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="55056AC9-1E37-4130-8B7A-249CE920A6A7"'
                    RBGraph2Bar.Enabled = False
                    REM UPGRADE_FIX (#1041): Use the object's Enabled property. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="55056AC9-1E37-4130-8B7A-249CE920A6A7"'
                    RBgraph2line.Enabled = False


                End If

                Updatepic()
            Catch ex As Exception
                Logerrormessage("E1", "frmdatagraph2Graph2CheckStateChanged")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Does nothing to the graphs until Load has finished. After that it saves the settings, sets
    ''' graph 1 and graph 2 properties on objmilestonestemp, assigns it to objmilestones and
    ''' rebuilds the value sets and pictures.
    ''' </summary>
    Public Sub Updatepic()
        Const smallheight As Double = 0.7
        Const zeroheight As Integer = 0

        Try
            ' A failure while refreshing the pattern combos is ignored so the preview still
            ' redraws.
            DGRefreshPatternCombos()
        Catch
        End Try

        Milestoneslog("in DataGraph2.Updatepic, called from function " & CallerName())

        With objmilestonestemp

            ' Set even before initialization, when the rest of the method is skipped.
            bNeedtoShowPreview = True
            If bDataGraph2Initialized = True Then
                Savedgsettings2()
                costtype(4) = ComboTextOrNone(CBcosttype4)
                costtype(5) = ComboTextOrNone(CBcosttype5)
                costtype(6) = ComboTextOrNone(CBcosttype6)

                'Make sure that DataGraph1 settings haven't changed for height
                If iDatagraph1visible = 1 Then
                    .setdatagraphproperty(1, "Showgraph", "on")
                    .setdatagraphproperty(1, "Height", smallheight)
                    .setdatagraphproperty(1, "HeightIfLast", 0.0)
                Else
                    .setdatagraphproperty(1, "Showgraph", "off")
                    .setdatagraphproperty(1, "Height", zeroheight)
                    .setdatagraphproperty(1, "HeightIfLast", 0.0)
                End If

                'Graph 2
                If CHKShowGraph2.CheckState = 1 Then
                    .setdatagraphproperty(2, "Showgraph", "on")
                    .setdatagraphproperty(2, "HeightIfLast", 0.0)
                    .setdatagraphproperty(2, "Height", smallheight)
                Else
                    .setdatagraphproperty(2, "Showgraph", "off")
                    .setdatagraphproperty(2, "Height", zeroheight)
                    .setdatagraphproperty(2, "HeightIfLast", 0.0)
                End If

                ' Runs after the Graph 2 block, so the graph 2 Height set here is the value that
                ' stays: 0.2 with the overlay on and 0.7 without, whatever CHKShowGraph2 says.
                If Dg1overlay = 1 Then
                    .setdatagraphproperty(1, "PlotInScheduleArea", "on")

                    .setdatagraphproperty(2, "Height", 0.2)
                    .setdatagraphproperty(2, "HeightIfLast", 0.0)
                Else
                    .setdatagraphproperty(1, "PlotInScheduleArea", "off")
                    .setdatagraphproperty(2, "Height", smallheight)
                    .setdatagraphproperty(2, "HeightIfLast", 0.0)
                End If

                ' Graph1Type is matched in lower case; any value other than "bar", including
                ' "widebar", gives graph 1 the Line setting.
                If LCase(Graph1Type) = "bar" Then
                    .setdatagraphproperty(1, "LineBar", "Bar")
                Else
                    .setdatagraphproperty(1, "LineBar", "Line")
                End If


                ' Only the plain bar radio gives Bar here; any other choice, wide bar included,
                ' writes Line.
                If RBGraph2Bar.Checked Then
                    .setdatagraphproperty(2, "LineBar", "Bar")
                Else
                    .setdatagraphproperty(2, "LineBar", "Line")
                End If

                ' The properties are set before the value sets are built from objmilestones, and
                ' the value sets are built before the pictures are redrawn.
                objmilestones = objmilestonestemp

                CreateValueSets(objproject, objmilestones)
                Refreshpictures()

            End If

        End With

    End Sub

    ''' <summary>
    ''' Slot 1, 2 or 3 selects CHKgraphcum4, 5 or 6; for example ("Work", 2) sets CHKgraphcum5. Any
    ''' other slot number changes nothing.
    ''' </summary>
    Private Sub SetOwnCumval(ByVal projectfield As String, ByVal whichcosttype As Integer)
        Dim newstate As System.Windows.Forms.CheckState
        Try
            newstate = System.Windows.Forms.CheckState.Unchecked
            If IsCumulativeValueField(projectfield) = True Then
                newstate = System.Windows.Forms.CheckState.Checked
            End If
            Select Case whichcosttype
                Case 1
                    CHKgraphcum4.CheckState = newstate
                Case 2
                    CHKgraphcum5.CheckState = newstate
                Case 3
                    CHKgraphcum6.CheckState = newstate
            End Select
        Catch ex As Exception
            Logerrormessage("E1", "SetOwnCumval")

        End Try

    End Sub
    ''' <summary>
    ''' Writes the page state into the registry and into shared globals that other pages and the
    ''' chart code read. Updatepic calls it on each redraw, and every navigation path calls it too.
    ''' </summary>
    Sub Savedgsettings2()
        Dim constring As String
        Dim defstring As String
        Try


            ' Starts at "line", and each checked radio overrides it in turn, so bar is checked
            ' last and wins if more than one radio were checked.
            Graph2Type = "line"
            If RBgraph2line.Checked = True Then
                Graph2Type = "line"
            End If

            If RBGraph2WideBar.Checked = True Then
                Graph2Type = "widebar"
            End If

            If RBGraph2Bar.Checked = True Then
                Graph2Type = "bar"
            End If
            constring = "Graph2Type"
            defstring = Graph2Type
            Saveregistrysetting(constring, defstring)

            ' Saves the height and the pattern choices under keys for the current line or bar
            ' mode.
            DGSaveLook()

            costtype(4) = ComboTextOrNone(CBcosttype4)
            costtype(5) = ComboTextOrNone(CBcosttype5)
            costtype(6) = ComboTextOrNone(CBcosttype6)

            ' Only Checked (1) stores 1; any other state stores 0.
            If CHKgraphcum4.CheckState = 1 Then
                graphcum4 = 1
            Else
                graphcum4 = 0
            End If
            If CHKgraphcum5.CheckState = 1 Then
                graphcum5 = 1
            Else
                graphcum5 = 0
            End If
            If CHKgraphcum6.CheckState = 1 Then
                graphcum6 = 1
            Else
                graphcum6 = 0
            End If

            ' With Option Strict Off the integer converts to the string "1" or "0" on assignment.
            constring = "graphcum4"
            defstring = graphcum4
            Saveregistrysetting(constring, defstring)

            constring = "graphcum5"
            defstring = graphcum5
            Saveregistrysetting(constring, defstring)

            constring = "graphcum6"
            defstring = graphcum6
            Saveregistrysetting(constring, defstring)

            constring = "costtype4"
            defstring = costtype(4)
            Saveregistrysetting(constring, defstring)

            constring = "costtype5"
            defstring = costtype(5)

            Saveregistrysetting(constring, defstring)
            constring = "costtype6"
            defstring = costtype(6)
            Saveregistrysetting(constring, defstring)

            ' Counts series only while graph 2 is shown, and counts each combo whose text is not
            ' exactly "none". For example, with the box checked and combos "Cost", "none" and
            ' "Work", the count is 2.
            numberofvaluesetsonDataGraph2 = 0
            If CHKShowGraph2.CheckState = 1 Then
                If CBcosttype4.Text = "none" Then
                Else
                    numberofvaluesetsonDataGraph2 = numberofvaluesetsonDataGraph2 + 1
                End If
                If CBcosttype5.Text = "none" Then
                Else
                    numberofvaluesetsonDataGraph2 = numberofvaluesetsonDataGraph2 + 1
                End If
                If CBcosttype6.Text = "none" Then
                Else
                    numberofvaluesetsonDataGraph2 = numberofvaluesetsonDataGraph2 + 1
                End If
            End If
            constring = "numberofvaluesetsonDataGraph2"
            defstring = numberofvaluesetsonDataGraph2

            Saveregistrysetting(constring, defstring)

            ' Mirrors the checkbox into iDataGraph2visible and the registry, which is where Load
            ' and Page_VisibleChanged read it back.
            If CHKShowGraph2.CheckState = 1 Then
                iDataGraph2visible = 1
            Else
                iDataGraph2visible = 0
            End If

            constring = "idatagraph2visible"
            defstring = iDataGraph2visible
            Saveregistrysetting(constring, defstring)

        Catch ex As Exception
            defstring = "savedgsettings2"
            Dodebugmessage(defstring, "1", objmilestones)
        End Try

    End Sub

    ''' <summary>
    ''' A new field first sets its cumulative box from the field itself, and the redraw then saves
    ''' that state.
    ''' </summary>
    Private Sub CBcosttype5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBcosttype5.SelectedIndexChanged
        If bDataGraph2Initialized = True Then
            SetOwnCumval(CBcosttype5.Text, 2)
            Updatepic()

        End If
    End Sub


    Private Sub CBcosttype4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBcosttype4.SelectedIndexChanged
        If bDataGraph2Initialized = True Then
            SetOwnCumval(CBcosttype4.Text, 1)
            Updatepic()
        End If
    End Sub
    Private Sub CBcosttype6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBcosttype6.SelectedIndexChanged
        If bDataGraph2Initialized = True Then
            SetOwnCumval(CBcosttype6.Text, 3)
            Updatepic()
        End If
    End Sub

    ''' <summary>
    ''' Showthehelp takes the topic from the global HelpTopicName set here.
    ''' </summary>
    Private Sub HandleHelp()
        HelpTopicName = "Microsoft_Project_Import_-_Let_the_wizard_guide_you.htm"
        Showthehelp(Me)
    End Sub

    Private Sub TXTBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleBack()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TXTNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleNext()
    End Sub
    Private Sub HELPBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleHelp()
    End Sub
    ''' <summary>
    ''' Cancel saves and ends the wizard through HandleCancel.
    ''' </summary>
    Private Sub CANCELBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZCANCELBUTTON.Click
        HandleCancel()
    End Sub
    ''' <summary>
    ''' Nothing happens unless ConfirmMakeChart returns True. Declining leaves the page open with
    ''' nothing saved; accepting hides the page, saves, and passes the project and objmilestonestemp
    ''' to HandleFinishx.
    ''' </summary>
    Private Sub FINISHBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZFINISHBUTTON.Click


        If ConfirmMakeChart(Me) = True Then
            Me.Hide()
            Savedgsettings2()
            common2.HandleFinishx(objproject, objmilestonestemp)
        End If

    End Sub
    Private Sub NEXTBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZNEXTBUTTON.Click
        HandleNext()
    End Sub
    Private Sub BACKBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZBACKBUTTON.Click
        HandleBack()
    End Sub

    ' === Data-graph pattern + color UI helpers ===

    ' Index order matches DGPatternKey stored-key convention: 0=series1, 1=series2, 2=series3.
    Private Function DGCombos() As ComboBox()
        ' A new array is built on each call; series numbers 4 to 6 reach their index by
        ' subtracting 4.
        Return {CBLineoorbarpattern1, CBLineorpattern2, CBLineorpattern3}
    End Function

    Private Function DGColorButtons() As Button()
        Return {BTNColor1, BTNColor2, BTNColor3}
    End Function

    ''' <summary>
    ''' Wide bar counts as bar here, so both share the bar pattern set and the bar pattern keys.
    ''' </summary>
    Private Function DGIsBar() As Boolean
        Return RBGraph2Bar.Checked OrElse RBGraph2WideBar.Checked
    End Function


    ' -1 forces a refresh on first call; tracks the bar/line mode most recently set up.
    Private mDGLastIsBar As Integer = -1

    ' Repopulate the 3 pattern combos when the bar/wide-bar/line mode changes. Selections
    ' aren't preserved across a mode change because the option sets differ.
    Public Sub DGRefreshPatternCombos()
        ' The mode is reduced to 0 or 1 and compared with the cache, so redraws that keep the mode
        ' leave the user's selections alone. Each combo is filled from its registry key for that
        ' series and mode, with "1" as the default. The cache is updated before the loop, so after
        ' a failure part way through the combos are not filled again until the mode changes.
        Try
            Dim isBar As Boolean = DGIsBar()
            Dim ib As Integer = If(isBar, 1, 0)
            If ib = mDGLastIsBar Then Exit Sub
            mDGLastIsBar = ib
            Dim combos As ComboBox() = DGCombos()
            For s As Integer = 4 To 6
                DGSetupPatternCombo(combos(s - 4), isBar, Getregistrysettinginteger(DGPatternKey(s, isBar), "1"))
            Next
        Catch
            Logerrormessage("E1", "DGRefreshPatternCombos2")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the height with a default of "1.5" and resets the cache to -1 so the pattern combos
    ''' are filled even if the mode matches the last call. Each colour button then shows the stored
    ''' colour for series 4, 5 and 6.
    ''' </summary>
    Public Sub DGRestoreLook()
        Try
            NUD_Height1.Value = DGHeightControlValue(Getregistrysetting("dggraph2height", "1.5"))
            mDGLastIsBar = -1
            DGRefreshPatternCombos()
            Dim btns As Button() = DGColorButtons()
            For s As Integer = 4 To 6
                DGShowColorOnButton(btns(s - 4), s)
            Next
        Catch
            Logerrormessage("E1", "DGRestoreLook2")
        End Try
    End Sub

    ' Decode a saved height (inches). Falls back to 1.5 when the value is out of range
    ' or unreadable, since an out-of-range value would make the NumericUpDown assignment throw.
    Private Function DGHeightControlValue(ByVal stored As String) As Decimal
        ' Tries the current culture with Float style first, then Val, which reads '.' only and
        ' stops at the first character it cannot use. For example, "2,5" in a culture that uses
        ' '.' fails TryParse, and Val gives 2, which is then checked against the control's range.
        ' A Nothing input is read as empty.
        Try
            Dim v As Decimal
            If Not Decimal.TryParse(Trim(If(stored, "")), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.CurrentCulture, v) Then v = CDec(Val(Trim(If(stored, ""))))
            If v < NUD_Height1.Minimum OrElse v > NUD_Height1.Maximum Then Return CDec(1.5)
            Return v
        Catch
            Return CDec(1.5)
        End Try
    End Function

    ''' <summary>
    ''' The height is written with the current culture, which matches the culture
    ''' DGHeightControlValue reads it with. Pattern indexes are stored one-based as SelectedIndex +
    ''' 1 under the key for the current mode, and a combo with no selection (-1) leaves its stored
    ''' value unchanged.
    ''' </summary>
    Public Sub DGSaveLook()
        Try
            Saveregistrysetting("dggraph2height", NUD_Height1.Value.ToString())
            Dim isBar As Boolean = DGIsBar()
            Dim combos As ComboBox() = DGCombos()
            For s As Integer = 4 To 6
                If combos(s - 4).SelectedIndex >= 0 Then
                    Saveregistrysetting(DGPatternKey(s, isBar), CStr(combos(s - 4).SelectedIndex + 1))
                End If
            Next
        Catch
            Logerrormessage("E1", "DGSaveLook2")
        End Try
    End Sub

    Private Sub DGPattern_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles CBLineoorbarpattern1.DrawItem, CBLineorpattern2.DrawItem, CBLineorpattern3.DrawItem
        ' All three pattern combos share one painter, which is given the combo that raised the
        ' event.
        DGDrawPatternItem(CType(sender, ComboBox), e)
    End Sub

    Private Sub BTNColor1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNColor1.Click
        ' The button is repainted only when DGPickColor returns True; buttons 1 to 3 stand for
        ' series 4 to 6.
        If DGPickColor(BTNColor1, 4) Then DGShowColorOnButton(BTNColor1, 4)
    End Sub
    Private Sub BTNColor2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNColor2.Click
        If DGPickColor(BTNColor2, 5) Then DGShowColorOnButton(BTNColor2, 5)
    End Sub
    Private Sub BTNColor3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNColor3.Click
        If DGPickColor(BTNColor3, 6) Then DGShowColorOnButton(BTNColor3, 6)
    End Sub

    Private Sub BTNColor_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BTNColor1.MouseUp, BTNColor2.MouseUp, BTNColor3.MouseUp
        ' Right-click only. BTNColor1 maps to series 4, BTNColor2 to 5, and any other sender to 6.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim btn As Button = TryCast(sender, Button)
            If btn IsNot Nothing Then
                Dim s As Integer = 4 + If(btn Is BTNColor1, 0, If(btn Is BTNColor2, 1, 2))
                DGColorButtonMenu(btn, s)
            End If
        End If
    End Sub

    ' Re-read the graph 2 visibility setting when the page is shown again.
    Private Sub Page_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Runs only after Load has finished. Setting CheckState raises
        ' CHKShowGraph2_CheckStateChanged only when the state actually changes, and that handler
        ' then redraws. Errors are ignored.
        If Me.Visible AndAlso bDataGraph2Initialized Then
            Try
                iDataGraph2visible = Getregistrysettinginteger("idatagraph2visible", "0")
                CHKShowGraph2.CheckState = If(iDataGraph2visible = 1, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
            Catch
            End Try
        End If
    End Sub

    Private Sub FormWizardDataGraph2_CardLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' A second Load handler that passes the page to MakeCard.
        MakeCard(Me)
    End Sub
End Class

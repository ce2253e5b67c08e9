' Runs the wizard page for the first data graph. On load it reads the graph type, overlay,
' cumulative flags, up to three value-set fields and look settings (height, line or bar patterns,
' colors) from the registry and shows them, holding bDataGraphInitialized False so control events
' neither save nor redraw meanwhile. Once that flag is True, each control change goes through
' Updatepic, which recounts value sets, saves the page with SaveDGSettings, sets show, height,
' overlay and line/bar properties on objmilestonestemp, rebuilds value sets and refreshes the
' preview. The Back, Next, Cancel and Finish handlers save the page before leaving it. Settings
' are shared with other pages through MPCWizMain and variables such as graphcum1 to graphcum6,
' Dg1overlay and iDataGraph2visible.
Option Explicit On
Imports BrasaFen
Partial Public Class FormWizardDatagraph1
    ''' <summary>
    ''' Holds the page that the navigation handlers pass to Shownewform.
    ''' </summary>
    Dim newformtoshow As Form
    Private Const HH_DISPLAY_TOPIC As Integer = 0
    Private Const HH_HELP_CONTEXT As Integer = 15

    ''' <summary>
    ''' Declares the ANSI HtmlHelp entry point in HHCtrl.ocx, with the command data passed by
    ''' reference as a Double.
    ''' </summary>
    Private Declare Ansi Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hWndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer

    ''' <summary>
    ''' Reads the graph types, overlay flag, six cost types and six cumulative flags into shared
    ''' state, and counts how many of cost types 1-3 and 4-6 hold a real field name.
    ''' </summary>
    Public Sub Getdatagraphsettingsfromregistry()
        Dim value As String
        MPCWizMain.FNname = "getdatagraphsettingsfromregistry"
        Try
            value = "dg1overlay"
            ' A missing overlay key gives 0, so the overlay is off.
            Dg1overlay = Getregistrysettinginteger(value, "0")

            value = "Graph1Type"
            MPCWizMain.Graph1Type = Getregistrysetting(value, "line")

            value = "dg1overlay"
            Dg1overlay = Getregistrysettinginteger(value, "0")

            value = "Graph2Type"
            MPCWizMain.Graph2Type = Getregistrysetting(value, "line")

            ' A cost type counts only if it is not "none" and is at least three characters long.
            ' For example, "Cost" adds 1 to the graph 1 count, while "ab" adds nothing and is
            ' turned into "none" further down.
            MPCWizMain.numberofvaluesetsonDataGraph1 = 0
            MPCWizMain.costtype(1) =
                Getregistrysetting("costtype1", "none")
            If CStr(MPCWizMain.costtype(1)) <> "none" And
                Len(MPCWizMain.costtype(1)) > 2 Then MPCWizMain.numberofvaluesetsonDataGraph1 = MPCWizMain.numberofvaluesetsonDataGraph1 + 1
            MPCWizMain.costtype(2) =
                Getregistrysetting("costtype2", "none")
            If CStr(MPCWizMain.costtype(2)) <> "none" And
                Len(MPCWizMain.costtype(2)) > 2 Then MPCWizMain.numberofvaluesetsonDataGraph1 = MPCWizMain.numberofvaluesetsonDataGraph1 + 1
            MPCWizMain.costtype(3) =
                Getregistrysetting("costtype3", "none")
            If CStr(MPCWizMain.costtype(3)) <> "none" And
                Len(MPCWizMain.costtype(3)) > 2 Then MPCWizMain.numberofvaluesetsonDataGraph1 = MPCWizMain.numberofvaluesetsonDataGraph1 + 1
            ' Cost types 4 to 6 feed the second graph's count in the same way as 1 to 3 feed the
            ' first.
            MPCWizMain.numberofvaluesetsonDataGraph2 = 0
            MPCWizMain.costtype(4) =
                Getregistrysetting("costtype4", "none")
            If CStr(MPCWizMain.costtype(4)) <> "none" And
                Len(MPCWizMain.costtype(4)) > 2 Then MPCWizMain.numberofvaluesetsonDataGraph2 = MPCWizMain.numberofvaluesetsonDataGraph2 + 1
            MPCWizMain.costtype(5) =
                Getregistrysetting("costtype5", "none")
            If CStr(MPCWizMain.costtype(5)) <> "none" And
                Len(MPCWizMain.costtype(5)) > 2 Then MPCWizMain.numberofvaluesetsonDataGraph2 = MPCWizMain.numberofvaluesetsonDataGraph2 + 1
            MPCWizMain.costtype(6) =
                Getregistrysetting("costtype6", "none")
            If CStr(MPCWizMain.costtype(6)) <> "none" And
                Len(MPCWizMain.costtype(6)) > 2 Then MPCWizMain.numberofvaluesetsonDataGraph2 = MPCWizMain.numberofvaluesetsonDataGraph2 + 1
            ' Each cumulative flag defaults to 0 when its key is missing; Datagraphs_Load and
            ' SaveDGSettings treat 1 as checked.
            graphcum1 =
                Getregistrysettinginteger("graphcum1", "0")
            graphcum2 =
                Getregistrysettinginteger("graphcum2", "0")
            graphcum3 =
                Getregistrysettinginteger("graphcum3", "0")
            graphcum4 =
                Getregistrysettinginteger("graphcum4", "0")
            graphcum5 =
                Getregistrysettinginteger("graphcum5", "0")
            graphcum6 =
                Getregistrysettinginteger("graphcum6", "0")

            ' Stored names shorter than three characters are replaced with "none", which matches
            ' the rule the counts above use.
            If Len(MPCWizMain.costtype(1)) < 3 Then
                MPCWizMain.costtype(1) = "none"
            End If
            If Len(MPCWizMain.costtype(2)) < 3 Then
                MPCWizMain.costtype(2) = "none"
            End If
            If Len(MPCWizMain.costtype(3)) < 3 Then
                MPCWizMain.costtype(3) = "none"
            End If

            If Len(MPCWizMain.costtype(4)) < 3 Then
                MPCWizMain.costtype(4) = "none"
            End If
            If Len(MPCWizMain.costtype(5)) < 3 Then
                MPCWizMain.costtype(5) = "none"
            End If
            If Len(MPCWizMain.costtype(6)) < 3 Then
                MPCWizMain.costtype(6) = "none"
            End If
            ' Shows the alignment already held in MPCWizMain; Datagraphs_Load later reloads that
            ' value from its own setting.
            CBvaluesetalignment.Text = MPCWizMain.valuesetalignment

        Catch ex As Exception

            ' Any failure is logged as E1. Settings read before the failure stay in place, and the
            ' rest keep their previous values.
            value = "E1"
            Logerrormessage(value, "getdatagraphsettingsfromregistry")
        End Try
    End Sub
    Private Sub FormDatagraphs_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub

    ''' <summary>
    ''' Runs each time the page is shown, so colors, height and patterns are reapplied from the
    ''' registry and the preview is redrawn even when Load does not run again.
    ''' </summary>
    Private Sub Datagraphs_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Try
            DGRestoreLook()
            Updatepic()
        Catch ex As Exception
            Logerrormessage("E-shown", "FormWizardDatagraph1")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the controls from saved settings with bDataGraphInitialized False, so the change
    ''' events raised by setting Checked and Text do nothing. It then sets the flag True and
    ''' refreshes the look and the preview.
    ''' </summary>
    Public Sub Datagraphs_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Dim jj As Integer
        Dim resultstring As String
        MPCWizMain.FNname = "Datagraphs_Load"
        Try

            MoveTheForm(Me)


            Try
                ' The list of value-set fields is built only once; a count of 0 means it has not
                ' been built yet.
                If ValueSetFieldCount = 0 Then
                    Setupvaluesetfields()
                End If


                ' Clearing first keeps the three combos from collecting duplicate entries when the
                ' page loads again. "none" always sits at index 0.
                CBcosttype1.Items.Clear()
                CBcosttype2.Items.Clear()
                CBcosttype3.Items.Clear()
                CBcosttype1.Items.Add("none")
                CBcosttype2.Items.Add("none")
                CBcosttype3.Items.Add("none")

                ' The loop includes index ValueSetFieldCount itself, and blank entries are
                ' skipped.
                For jj = 0 To ValueSetFieldCount
                    If CStr(ValueSetFieldList(jj)) <> "" Then
                        CBcosttype1.Items.Add(ValueSetFieldList(jj))
                        CBcosttype2.Items.Add(ValueSetFieldList(jj))
                        CBcosttype3.Items.Add(ValueSetFieldList(jj))
                    End If

                Next

            Catch ex As Exception
                ' A failure while filling the combos is logged on its own, so loading still goes
                ' on to read the settings.
                Logerrormessage("E-costtype", "Datagraphs_Load")
            End Try
            ' This must run before the checkboxes below are set, because it loads graphcum1 to
            ' graphcum6.
            Getdatagraphsettingsfromregistry()

            resultstring = "idatagraph1visible"
            ' A visible flag of 1 means the graph is shown; a missing key gives 0, so the graph is
            ' hidden.
            iDatagraph1visible =
            Getregistrysettinginteger(resultstring, "0")

            resultstring = "idatagraph2visible"
            iDataGraph2visible =
       Getregistrysettinginteger(resultstring, "0")

            ' Held False until the controls are filled, so handlers that check it do not save or
            ' redraw partial state.
            bDataGraphInitialized = False
            ' All four wizard buttons are enabled whatever the stored settings are.
            WIZNEXTBUTTON.Enabled = True
            WIZBACKBUTTON.Enabled = True
            WIZFINISHBUTTON.Enabled = True
            WIZCANCELBUTTON.Enabled = True

            ' Only "line" selects the Line button and "widebar" the Wide Bar button. Any other
            ' stored type selects Bar.
            If MPCWizMain.Graph1Type = "line" Then
                RBgraph1line.Checked = True
            ElseIf MPCWizMain.Graph1Type = "widebar" Then
                RBGraph1WideBar.Checked = True
            Else
                RBGraph1bar.Checked = True
            End If

            ' The overlay checkbox is checked only when the stored value is exactly 1; any other
            ' number leaves it unchecked.
            resultstring = "dg1overlay"
            Dg1overlay = Getregistrysettinginteger(resultstring, "0")
            If Dg1overlay = 1 Then
                CHKDg1overlay.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHKDg1overlay.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            ' Only graph 1's three cumulative flags have checkboxes on this page.
            If graphcum1 = 1 Then
                CHKgraphcum1.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHKgraphcum1.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            If graphcum2 = 1 Then
                CHKgraphcum2.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHKgraphcum2.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            If graphcum3 = 1 Then
                CHKgraphcum3.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHKgraphcum3.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If


            ' The cost types are read again straight from the registry, so the names given to the
            ' combos below are the stored strings.
            MPCWizMain.costtype(1) = Getregistrysetting("costtype1", "none")


            MPCWizMain.costtype(2) = Getregistrysetting("costtype2", "none")


            MPCWizMain.costtype(3) = Getregistrysetting("costtype3", "none")


            MPCWizMain.costtype(4) = Getregistrysetting("costtype4", "none")


            MPCWizMain.costtype(5) = Getregistrysetting("costtype5", "none")


            MPCWizMain.costtype(6) = Getregistrysetting("costtype6", "none")


            ' The alignment setting is read and saved through its own helper functions rather than
            ' a named registry key on this page.
            MPCWizMain.valuesetalignment = GetValuesetalignmentSetting()
            CBvaluesetalignment.Text = MPCWizMain.valuesetalignment


            ' ComboValueOrNone decides what text each combo shows, based on the combo's own items
            ' and the stored name.
            CBcosttype1.Text = ComboValueOrNone(CBcosttype1, MPCWizMain.costtype(1))
            CBcosttype2.Text = ComboValueOrNone(CBcosttype2, MPCWizMain.costtype(2))
            CBcosttype3.Text = ComboValueOrNone(CBcosttype3, MPCWizMain.costtype(3))

            CBcosttype1.Enabled = True

        Catch ex As Exception
            resultstring = "E1"
            Logerrormessage(resultstring, "Datagraphs_Load")
        End Try
        ' Runs outside the try block, so it is reached even after a load error. Setcumvals does
        ' nothing while bDataGraphInitialized is False.
        Setcumvals(Me.CBcosttype1.Text, 1, 1)
        Setcumvals(Me.CBcosttype2.Text, 2, 1)
        Setcumvals(Me.CBcosttype3.Text, 3, 1)
        ' When graph 1 is hidden, its type buttons, field combos and cumulative checkboxes are
        ' disabled; the wide bar button is not part of this group.
        If iDatagraph1visible = 1 Then
            Me.CHKShowGraph1.CheckState = System.Windows.Forms.CheckState.Checked
            RBgraph1line.Enabled = True
            RBGraph1bar.Enabled = True
            CBcosttype1.Enabled = True
            CBcosttype2.Enabled = True
            CBcosttype3.Enabled = True
            CHKgraphcum1.Enabled = True
            CHKgraphcum2.Enabled = True
            CHKgraphcum3.Enabled = True
        Else
            Me.CHKShowGraph1.CheckState = System.Windows.Forms.CheckState.Unchecked
            RBgraph1line.Enabled = False
            RBGraph1bar.Enabled = False
            CBcosttype1.Enabled = False
            CBcosttype2.Enabled = False
            CBcosttype3.Enabled = False
            CHKgraphcum1.Enabled = False
            CHKgraphcum2.Enabled = False
            CHKgraphcum3.Enabled = False
        End If

        ' From here on, control changes save the settings and redraw the preview.
        bDataGraphInitialized = True

        ' The look is restored only after the flag is True, so the Updatepic call that follows
        ' does its full work.
        DGRestoreLook()
        Updatepic()

    End Sub
    ''' <summary>
    ''' Writes every graph 1 setting on the page to the registry and to MPCWizMain. Updatepic calls
    ''' it on each change, and the navigation handlers call it before leaving the page.
    ''' </summary>
    Public Sub SaveDGSettings()

        Dim value As String
        MPCWizMain.FNname = "SaveDGSettings"
        Try

            value = "dg1overlay"

            Saveregistrysetting(value,
                                CStr(Dg1overlay))
            ' Starts from "line"; the checks run bar, line, then wide bar, so a later checked
            ' button overrides an earlier one.
            MPCWizMain.Graph1Type = "line"
            If RBGraph1bar.Checked = True Then
                MPCWizMain.Graph1Type = "bar"
            End If

            If RBgraph1line.Checked = True Then
                MPCWizMain.Graph1Type = "line"
            End If
            If RBGraph1WideBar.Checked = True Then
                MPCWizMain.Graph1Type = "widebar"
            End If
            ' The height, patterns and colors are saved before the type is written, using the
            ' bar-or-line state the radio buttons have now.
            DGSaveLook()
            value =
                "Graph2Type"
            ' Graph 2's type is not edited here. It is reloaded from the registry so that
            ' Updatepic uses the value the graph 2 page last saved.
            MPCWizMain.Graph2Type = Getregistrysetting(value, "line")
            MPCWizMain.valuesetalignment = CBvaluesetalignment.Text
            SaveValuesetalignmentSetting(MPCWizMain.valuesetalignment)


            value = "Graph1Type"

            Saveregistrysetting(value,
                                MPCWizMain.Graph1Type)

            ' ComboTextOrNone turns each combo's current text into the stored cost type name.
            MPCWizMain.costtype(1) = ComboTextOrNone(CBcosttype1)


            MPCWizMain.costtype(2) = ComboTextOrNone(CBcosttype2)


            MPCWizMain.costtype(3) = ComboTextOrNone(CBcosttype3)


            ' Anything other than Checked, including Indeterminate, is saved as 0.
            If Me.CHKgraphcum1.CheckState = System.Windows.Forms.CheckState.Checked Then
                graphcum1 = 1
            Else
                graphcum1 = 0
            End If

            If Me.CHKgraphcum2.CheckState = System.Windows.Forms.CheckState.Checked Then
                graphcum2 = 1
            Else
                graphcum2 = 0
            End If
            If Me.CHKgraphcum3.CheckState = System.Windows.Forms.CheckState.Checked Then
                graphcum3 = 1
            Else
                graphcum3 = 0
            End If
            value = "graphcum1"

            Saveregistrysetting(value,
                                CStr(graphcum1))
            value = "graphcum2"

            Saveregistrysetting(value,
                                CStr(graphcum2))
            value = "graphcum3"

            Saveregistrysetting(value,
                                CStr(graphcum3))


            value = "costtype1"

            Saveregistrysetting(value,
                                MPCWizMain.costtype(1))

            value = "costtype2"

            Saveregistrysetting(value,
                                MPCWizMain.costtype(2))

            value = "costtype3"

            Saveregistrysetting(value,
                                MPCWizMain.costtype(3))
            ' The count is rebuilt from the combos only when graph 1 is shown; a hidden graph
            ' saves a count of 0 even if fields are still selected.
            MPCWizMain.numberofvaluesetsonDataGraph1 = 0
            If CHKShowGraph1.CheckState = System.Windows.Forms.CheckState.Checked Then
                iDatagraph1visible = 1
                value = "idatagraph1visible"

                Saveregistrysetting(value, "1")

                If CBcosttype1.Text <> "none" Then
                    MPCWizMain.numberofvaluesetsonDataGraph1 = MPCWizMain.numberofvaluesetsonDataGraph1 + 1
                End If
                If CBcosttype2.Text <> "none" Then
                    MPCWizMain.numberofvaluesetsonDataGraph1 = MPCWizMain.numberofvaluesetsonDataGraph1 + 1
                End If
                If CBcosttype3.Text <> "none" Then
                    MPCWizMain.numberofvaluesetsonDataGraph1 = MPCWizMain.numberofvaluesetsonDataGraph1 + 1
                End If
            Else
                iDatagraph1visible = 0
                value =
                "idatagraph1visible"

                Saveregistrysetting(value,
                                    "0")
            End If

            value = "numberofvaluesetsonDataGraph1"

            ' The count is saved as text, like the other numbers this page writes.
            Saveregistrysetting(value, CStr(MPCWizMain.numberofvaluesetsonDataGraph1))

        Catch ex As Exception
            value = "E1"
            Logerrormessage(value, "SaveDGSettings")
        End Try
    End Sub
    ''' <summary>
    ''' CheckedChanged fires on the button being unchecked too, so only the button that became
    ''' checked records its type. The type is saved at once, before the preview refresh.
    ''' </summary>
    Public Sub RBgraph1line_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles RBgraph1line.CheckedChanged
        If bDataGraphInitialized = True Then
            If RBgraph1line.Checked Then
                Dim value As String
                MPCWizMain.Graph1Type = "line"
                value = "Graph1Type"

                Saveregistrysetting(value, MPCWizMain.Graph1Type)

                Updatepic()
                Refreshpictures()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like the line handler: only the button that became checked stores "bar".
    ''' </summary>
    Public Sub RBGraph1bar_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles RBGraph1bar.CheckedChanged
        If bDataGraphInitialized = True Then

            If RBGraph1bar.Checked Then
                Dim value As String
                MPCWizMain.Graph1Type = "bar"
                value = "Graph1Type"

                Saveregistrysetting(value, MPCWizMain.Graph1Type)

                Updatepic()
                Refreshpictures()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the main window through the same Shownewform path the wizard pages use.
    ''' </summary>
    Public Sub BTNMainMenu_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        newformtoshow = FormMainWindow
        Shownewform(newformtoshow, Me)

    End Sub
    ''' <summary>
    ''' A single click raises both CheckedChanged and CheckStateChanged, so this routine runs twice
    ''' per toggle. It sets state rather than flipping it, so the second run gives the same result.
    ''' </summary>
    Public Sub CHKShowGraph1_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CHKShowGraph1.CheckStateChanged


        If bDataGraphInitialized = True Then
            Datagraph1checkboxchecked()
        End If
    End Sub
    ''' <summary>
    ''' Turning graph 1 on enables its controls and allows graph 2 to be switched on. Turning it off
    ''' clears graph 1's fields, hides graph 2, sets cost types 4 to 6 to "none" in memory and in
    ''' the registry, and disables graph 2's show checkbox, because graph 2 depends on graph 1.
    ''' </summary>
    Public Sub Datagraph1checkboxchecked()

        If Me.CHKShowGraph1.CheckState = System.Windows.Forms.CheckState.Checked Then
            Try

                iDatagraph1visible = 1
                CBcosttype1.Enabled = True
                CBcosttype2.Enabled = True
                CBcosttype3.Enabled = True

                CHKDg1overlay.Enabled = True
                RBGraph1bar.Enabled = True
                RBgraph1line.Enabled = True
                ' This reaches into the graph 2 page's form, so it changes that page's control
                ' even while the page is not shown.
                FormWizardDataGraph2.CHKShowGraph2.Enabled = True

                CHKgraphcum1.Enabled = True
                CHKgraphcum2.Enabled = True
                CHKgraphcum3.Enabled = True


                CBvaluesetalignment.Enabled = True

            Catch ex As Exception
                Dim value As String
                value = "E1"
                Logerrormessage(value, "datagraph1checkboxchecked")
            End Try
        Else

            Try
                ' Setting the combos to "none" makes Getdatagraphinfo and SaveDGSettings count
                ' zero value sets for graph 1.
                CBcosttype1.Text = "none"
                CBcosttype2.Text = "none"
                CBcosttype3.Text = "none"
                iDataGraph2visible = 0
                Dim value, result As String
                value = "idatagraph2visible"
                result = "0"

                Saveregistrysetting(value, result)

                MPCWizMain.costtype(4) = "none"
                MPCWizMain.costtype(5) = "none"
                MPCWizMain.costtype(6) = "none"
                value = "costtype4"
                result = "none"

                Saveregistrysetting(value, result)

                value = "costtype5"
                result = "none"

                Saveregistrysetting(value, result)
                value = "costtype6"
                result = "none"

                Saveregistrysetting(value, result)

                FormWizardDataGraph2.CHKShowGraph2.Enabled = False
                CBcosttype1.Enabled = False
                CBcosttype2.Enabled = False
                CBcosttype3.Enabled = False
                RBGraph1bar.Enabled = False
                RBgraph1line.Enabled = False
                CHKDg1overlay.Enabled = False
                CHKgraphcum1.Enabled = False
                CHKgraphcum2.Enabled = False
                CHKgraphcum3.Enabled = False
                CBvaluesetalignment.Enabled = False
            Catch ex As Exception
                Dim value As String
                value = "E2"
                Logerrormessage(value, "datagraph1checkboxchecked")
            End Try
        End If

        ' The preview is refreshed only after loading has finished; calls made during Load leave
        ' it alone.
        If bDataGraphInitialized = True Then
            Updatepic()
        End If
    End Sub
    ''' <summary>
    ''' Refreshes the pattern lists, then, once loading is done, recounts value sets, saves the page
    ''' and pushes the graph properties onto objmilestonestemp before building value sets and
    ''' redrawing.
    ''' </summary>
    Public Sub Updatepic()

        Try
            ' A pattern refresh error is ignored so that the preview update still runs.
            DGRefreshPatternCombos()
        Catch ex As Exception
        End Try

        Milestoneslog("in Datagraphs.Updatepic, called from function " & CallerName())
        Try

            ' The order matters: the overlay step comes after the show step and sets Height again.
            ' For example, graph 1 shown with overlay gives 0.2, and shown without overlay gives
            ' 0.7.
            With objmilestonestemp
                If bDataGraphInitialized = True Then
                    bNeedtoShowPreview = True

                    Getdatagraphinfo()

                    Call SaveDGSettings()

                    If CHKShowGraph1.CheckState = System.Windows.Forms.CheckState.Checked Then
                        .setdatagraphproperty(1, "Showgraph", "on")
                        .setdatagraphproperty(1, "Height", 0.7)
                    Else
                        .setdatagraphproperty(1, "Showgraph", "off")
                        .setdatagraphproperty(1, "Height", 0)
                    End If

                    If iDataGraph2visible = 1 Then
                        .setdatagraphproperty(2, "Showgraph", "on")
                        .setdatagraphproperty(2, "Height", 0.7)
                    Else
                        .setdatagraphproperty(2, "Showgraph", "off")
                        .setdatagraphproperty(2, "Height", 0)
                    End If

                    If CHKDg1overlay.CheckState = System.Windows.Forms.CheckState.Checked Then
                        Dg1overlay = 1
                        .setdatagraphproperty(1, "PlotInScheduleArea", "on")
                        .setdatagraphproperty(1, "Height", 0.2)
                    Else
                        .setdatagraphproperty(1, "PlotInScheduleArea", "off")
                        .setdatagraphproperty(1, "Height", 0.7)
                    End If

                    ' Only the plain Bar button gives "Bar"; both Line and Wide Bar send "Line"
                    ' here.
                    If RBGraph1bar.Checked Then
                        .setdatagraphproperty(1, "LineBar", "Bar")
                    Else
                        .setdatagraphproperty(1, "LineBar", "Line")
                    End If

                    ' Graph 2's type is compared without regard to case, and anything other than
                    ' "bar" is drawn as a line.
                    If LCase(MPCWizMain.Graph2Type) = "bar" Then
                        .setdatagraphproperty(2, "LineBar", "Bar")
                    Else
                        .setdatagraphproperty(2, "LineBar", "Line")
                    End If

                    ' objmilestones is pointed at the edited object before CreateValueSets builds
                    ' value sets from objproject and that object.
                    objmilestones = objmilestonestemp
                    objmilestones = objmilestonestemp

                    CreateValueSets(objproject, objmilestones)
                    Refreshpictures()

                End If
            End With


        Catch ex As Exception
            Dim resultstring As String
            resultstring = "E1"
            Logerrormessage(resultstring, "updatepic")
        End Try
    End Sub

    ''' <summary>
    ''' Recounts value sets: graph 1's count comes from the text the three combos show now, and
    ''' graph 2's count comes from cost types 4 to 6 held in MPCWizMain. For example, combos "Cost",
    ''' "none", "Work" with costtype(4) alone set give 2 and 1.
    ''' </summary>
    Public Sub Getdatagraphinfo()


        Try
            MPCWizMain.numberofvaluesetsonDataGraph1 = 0
            MPCWizMain.numberofvaluesetsonDataGraph2 = 0
            If Me.CBcosttype1.Text <> "none" Then
                MPCWizMain.numberofvaluesetsonDataGraph1 =
                    MPCWizMain.numberofvaluesetsonDataGraph1 + 1
            End If
            If Me.CBcosttype2.Text <> "none" Then
                MPCWizMain.numberofvaluesetsonDataGraph1 =
                    MPCWizMain.numberofvaluesetsonDataGraph1 + 1
            End If
            If Me.CBcosttype3.Text <> "none" Then
                MPCWizMain.numberofvaluesetsonDataGraph1 =
                    MPCWizMain.numberofvaluesetsonDataGraph1 + 1
            End If
            If MPCWizMain.costtype(4) <> "none" Then
                MPCWizMain.numberofvaluesetsonDataGraph2 =
                    MPCWizMain.numberofvaluesetsonDataGraph2 + 1
            End If
            If MPCWizMain.costtype(5) <> "none" Then
                MPCWizMain.numberofvaluesetsonDataGraph2 =
                    MPCWizMain.numberofvaluesetsonDataGraph2 + 1
            End If
            If MPCWizMain.costtype(6) <> "none" Then
                MPCWizMain.numberofvaluesetsonDataGraph2 =
                    MPCWizMain.numberofvaluesetsonDataGraph2 + 1
            End If
        Catch ex As Exception
            Dim resultstring As String
            resultstring = "E1"
            Logerrormessage(resultstring, "getdatagraphinfo")
        End Try
    End Sub


    ''' <summary>
    ''' Sets up the value-set and number field lists once each. It fills the two stoplight combos
    ''' only when the stoplight page has already been initialized.
    ''' </summary>
    Public Sub Initnums()
        If ValueSetFieldCount = 0 Then
            Setupvaluesetfields()
        End If

        If bNumFieldsInitialized = False Then
            ' The flag is set before Setupnumberfields runs, so a failure there is not retried on
            ' a later call.
            bNumFieldsInitialized = True
            Setupnumberfields()
            Try
                If bStopsInitialized Then
                    With FormWizardStoplights
                        Dim ia As Integer
                        ' The loop includes index numberfieldlistcount, and empty names are left
                        ' out of both combos.
                        For ia = 0 To numberfieldlistcount
                            If Len(numberfieldlist(ia)) > 0 Then
                                .CBstoplightA.Items.Add(numberfieldlist(ia))
                            End If

                            If Len(numberfieldlist(ia)) > 0 Then
                                .CBstoplightB.Items.Add(numberfieldlist(ia))
                            End If
                        Next
                    End With
                End If
            Catch ex As Exception
                Dim resultstring As String
                resultstring = "E2"
                Logerrormessage(resultstring, "initnums")
            End Try
        End If
    End Sub

    Private Sub CHKShowGraph1_CheckedChanged(sender As Object, e As EventArgs) Handles CHKShowGraph1.CheckedChanged
        If bDataGraphInitialized = True Then
            Datagraph1checkboxchecked()
        End If
    End Sub

    ''' <summary>
    ''' Sets the cumulative checkbox to match the newly chosen field, then refreshes the preview. It
    ''' does nothing during Load.
    ''' </summary>
    Private Sub CBcosttype1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcosttype1.SelectedIndexChanged
        If bDataGraphInitialized Then
            Setcumvals(Me.CBcosttype1.Text, 1, 1)
            Updatepic()
        End If
    End Sub

    ''' <summary>
    ''' Sets the cumulative checkbox for cost type 1, 2 or 3 from IsCumulativeValueField. Only
    ''' dialog 1 is handled; any other dialog or cost type number changes nothing, and nothing
    ''' happens before loading ends.
    ''' </summary>
    Sub Setcumvals(ByVal projectfield As String, ByVal whichcosttype As Integer, ByVal whichdialog As Integer)

        If bDataGraphInitialized Then
            Dim iscum As Boolean

            iscum = IsCumulativeValueField(projectfield)
            Select Case whichdialog
                Case 1
                    Select Case whichcosttype
                        Case 1
                            If iscum = True Then
                                CHKgraphcum1.CheckState = CheckState.Checked

                            Else
                                CHKgraphcum1.CheckState = CheckState.Unchecked

                            End If
                        Case 2
                            If iscum = True Then

                                CHKgraphcum2.CheckState = CheckState.Checked
                            Else

                                CHKgraphcum2.CheckState = CheckState.Unchecked
                            End If
                        Case 3
                            If iscum = True Then
                                CHKgraphcum3.CheckState = CheckState.Checked
                            Else
                                CHKgraphcum3.CheckState = CheckState.Unchecked
                            End If
                    End Select
            End Select
        End If
    End Sub
    Private Sub CBcosttype2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcosttype2.SelectedIndexChanged
        If bDataGraphInitialized Then
            Setcumvals(Me.CBcosttype2.Text, 2, 1)
            Updatepic()
        End If
    End Sub

    Private Sub CBcosttype3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcosttype3.SelectedIndexChanged
        If bDataGraphInitialized Then
            Setcumvals(Me.CBcosttype3.Text, 3, 1)
            Updatepic()
        End If
    End Sub

    ''' <summary>
    ''' The overlay choice is saved as 1 or 0 as soon as it changes, before the preview is redrawn.
    ''' </summary>
    Private Sub Dg1overlay_CheckedChanged(sender As Object, e As EventArgs) Handles CHKDg1overlay.CheckedChanged
        If bDataGraphInitialized Then
            If CHKDg1overlay.CheckState = CheckState.Checked Then
                Dg1overlay = 1
            Else
                Dg1overlay = 0
            End If

            Saveregistrysetting("dg1overlay", CStr(Dg1overlay))
            Updatepic()
            Refreshpictures()
        End If
    End Sub
    ''' <summary>
    ''' Saves first so the page's choices persist, then hides the form and hands control to
    ''' CleanupAndEnd.
    ''' </summary>
    Private Sub HandleCancel()
        ' save all the values on this page
        Call SaveDGSettings()
        Me.Hide()
        CleanupAndEnd()
    End Sub

    ''' <summary>
    ''' Prepares the schedule for symbology unless the space-saver gantt style is selected, then
    ''' returns to the column chooser page.
    ''' </summary>
    Private Sub HandleBack()
        ' save all the values on this page
        Call SaveDGSettings()
        If MPCWizMain.WizardSymbologyType <> "ganttbars-spacesaver" Then
            Getschedreadyforsymbology()
        End If
        newformtoshow = FormWizardChooseColumns
        Shownewform(newformtoshow, Me)


    End Sub

    ''' <summary>
    ''' The second graph page is offered only when graph 1 is shown; otherwise the wizard goes
    ''' straight to the stoplights page.
    ''' </summary>
    Private Sub HandleNext()
        ' save all the values on this page
        Call SaveDGSettings()
        If CHKShowGraph1.CheckState = CheckState.Checked Then
            newformtoshow = FormWizardDataGraph2
        Else
            newformtoshow = FormWizardStoplights
        End If
        Shownewform(newformtoshow, Me)
    End Sub

    ''' <summary>
    ''' The form is hidden before saving and building the chart, so it is out of view while
    ''' MakeMPchart runs.
    ''' </summary>
    Private Sub HandleFinish()
        Me.Hide()

        ' save all the values on this page
        Call SaveDGSettings()

        MPCMainA.MakeMPchart()


    End Sub

    ''' <summary>
    ''' Sets the shared topic name that Showthehelp opens for this page.
    ''' </summary>
    Private Sub HandleHelp()
        HelpTopicName = "Microsoft_Project_Import_-_Let_the_wizard_guide_you.htm"
        Showthehelp(Me)
    End Sub

    Private Sub TXTNext_Click(ByVal sender As Object, ByVal e As EventArgs)
        HandleNext()
    End Sub

    Private Sub TXTBack_Click(ByVal sender As Object, ByVal e As EventArgs)
        HandleBack()
    End Sub

    Private Sub TXTHelp_Click(ByVal sender As Object, ByVal e As EventArgs)
        HandleHelp()
    End Sub

    Private Sub TXTCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        HandleCancel()
    End Sub

    Private Sub TXTFinish_Click(ByVal sender As Object, ByVal e As EventArgs)
        HandleFinish()
    End Sub

    Private Sub BACKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZBACKBUTTON.Click
        HandleBack()
    End Sub

    Private Sub NEXTBUTTON_Click(sender As Object, e As EventArgs) Handles WIZNEXTBUTTON.Click
        HandleNext()
    End Sub

    Private Sub CANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        HandleCancel()
    End Sub

    ''' <summary>
    ''' Nothing is saved or built unless ConfirmMakeChart returns True. The chart is made by
    ''' HandleFinishx from objproject and the edited objmilestonestemp.
    ''' </summary>
    Private Sub FINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        If ConfirmMakeChart(Me) Then
            Me.Hide()
            SaveDGSettings()
            HandleFinishx(objproject, objmilestonestemp)
        End If
    End Sub

    Private Sub HELPBUTTON_Click(sender As Object, e As EventArgs)
        HandleHelp()

    End Sub

    Private Sub RBGraph2WideBar_CheckedChanged_1(sender As Object, e As EventArgs) Handles RBGraph1WideBar.CheckedChanged

    End Sub

    Private Sub CBvaluesetalignment_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBvaluesetalignment.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The three pattern combos, in the order of value sets 1 to 3; the other look routines index
    ''' this array with i - 1.
    ''' </summary>
    Private Function DGCombos() As ComboBox()
        Return New ComboBox() {CBLineoorbarpattern1, CBLineorpattern2, CBLineorpattern3}
    End Function

    Private Function DGColorButtons() As Button()
        Return New Button() {BTNColor1, BTNColor2, BTNColor3}
    End Function


    ''' <summary>
    ''' Both bar styles count as bar for choosing the pattern list and its registry keys.
    ''' </summary>
    Private Function DGIsBar() As Boolean
        Return RBGraph1bar.Checked OrElse RBGraph1WideBar.Checked
    End Function


    ''' <summary>
    ''' Caches the last bar state used to fill the pattern combos: -1 for none yet, 0 for line, 1
    ''' for bar.
    ''' </summary>
    Private mDGLastIsBar As Integer = -1

    ''' <summary>
    ''' Refills the three pattern combos only when the bar-or-line state has changed since the last
    ''' fill. Each combo gets its own key for that state, with 1 as the default.
    ''' </summary>
    Public Sub DGRefreshPatternCombos()
        Dim isBar As Boolean
        Dim thisIsBar As Integer
        Dim combos As ComboBox()
        Dim i As Integer
        Dim regkey As String
        Dim defaultVal As String
        Try
            isBar = DGIsBar()
            thisIsBar = If(isBar, 1, 0)
            ' Without this check, each Updatepic call would rebuild the lists and reset the user's
            ' current choice to the stored one.
            If thisIsBar = mDGLastIsBar Then Return
            mDGLastIsBar = thisIsBar
            combos = DGCombos()
            For i = 1 To 3
                regkey = DGPatternKey(i, isBar)
                defaultVal = "1"
                DGSetupPatternCombo(combos(i - 1), isBar, Getregistrysettinginteger(regkey, defaultVal))
            Next

        Catch ex As Exception
            defaultVal = "E1"
            Logerrormessage(defaultVal, "DGRefreshPatternCombos1")
        End Try
    End Sub


    ''' <summary>
    ''' Restores height, patterns and button colors from the registry. It is used on load and on
    ''' each showing of the page.
    ''' </summary>
    Public Sub DGRestoreLook()
        Dim buttons As Button()
        Dim i As Integer
        Dim regkey As String
        Dim defaultVal As String
        Try
            regkey = "dggraph1height"
            defaultVal = "1.5"
            NUD_Height1.Value = DGHeightControlValue(
            Getregistrysetting(regkey, defaultVal))
            ' Clearing the cache makes the pattern combos refill even when the bar state has not
            ' changed since the last fill.
            mDGLastIsBar = -1 ' force a pattern refresh
            DGRefreshPatternCombos()
            buttons = DGColorButtons()
            For i = 1 To 3
                DGShowColorOnButton(buttons(i - 1), i)
            Next

        Catch ex As Exception
            defaultVal = "E1"
            Logerrormessage(defaultVal, "DGRestoreLook1")
        End Try
    End Sub

    ' fall back to 1.5 if the stored value is out of range
    Private Function DGHeightControlValue(ByVal stored As String) As Decimal
        Dim v As Decimal
        Try
            ' The height is saved in the current culture, so it is read in it first; otherwise Val
            ' reads the leading number with "." as the separator, and text that is not a number
            ' gives 0. The control accepts 0.25 to 6. For example, "2.5" gives 2.5, while "7", "0"
            ' and "abc" all give 1.5.
            If Not Decimal.TryParse(Trim(If(stored, "")), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.CurrentCulture, v) Then v = Val(Trim(If(stored, "")))
            ' The range check uses the control's own Minimum and Maximum, so changing those in the
            ' designer changes what is accepted.
            If v < NUD_Height1.Minimum OrElse v > NUD_Height1.Maximum Then
                Return 1.5D
            End If
            Return v
        Catch
            ' Covers failed conversions, for example "1e30": TryParse fails because the number is
            ' too large for Decimal, and Val's result then overflows when stored as Decimal, which
            ' gives 1.5.
            Return 1.5D
        End Try
    End Function


    ''' <summary>
    ''' Saves the height in the current culture's format, which DGHeightControlValue reads back
    ''' first. Each pattern is saved 1-based under the key for the current bar-or-line state; for
    ''' example, SelectedIndex 2 is stored as "3".
    ''' </summary>
    Public Sub DGSaveLook()
        Dim isBar As Boolean
        Dim combos As ComboBox()
        Dim i As Integer
        Dim regkey As String
        Dim defaultVal As String
        Try
            regkey = "dggraph1height"
            defaultVal = NUD_Height1.Value.ToString()
            Saveregistrysetting(regkey, defaultVal)
            isBar = DGIsBar()
            combos = DGCombos()
            For i = 1 To 3
                ' A combo with no selection (index -1) keeps its stored value.
                If combos(i - 1).SelectedIndex >= 0 Then
                    regkey = DGPatternKey(i, isBar)
                    defaultVal = CStr(combos(i - 1).SelectedIndex + 1)
                    Saveregistrysetting(regkey, defaultVal)
                End If
            Next

        Catch ex As Exception
            regkey = "E1"
            Logerrormessage(regkey, "DGSaveLook1")
        End Try
    End Sub


    ''' <summary>
    ''' The three pattern combos share one owner-draw handler that draws the sample for each item.
    ''' </summary>
    Private Sub DGPattern_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CBLineoorbarpattern1.DrawItem, CBLineorpattern2.DrawItem, CBLineorpattern3.DrawItem
        DGDrawPatternItem(DirectCast(sender, ComboBox), e)
    End Sub

    ''' <summary>
    ''' The button's color is redrawn only when DGPickColor returns True.
    ''' </summary>
    Private Sub BTNColor1_Click(sender As Object, e As EventArgs) Handles BTNColor1.Click
        If DGPickColor(BTNColor1, 1) Then DGShowColorOnButton(BTNColor1, 1)
    End Sub

    Private Sub BTNColor2_Click(sender As Object, e As EventArgs) Handles BTNColor2.Click
        If DGPickColor(BTNColor2, 2) Then DGShowColorOnButton(BTNColor2, 2)
    End Sub

    Private Sub BTNColor3_Click(sender As Object, e As EventArgs) Handles BTNColor3.Click
        If DGPickColor(BTNColor3, 3) Then DGShowColorOnButton(BTNColor3, 3)
    End Sub

    ''' <summary>
    ''' A right-click opens the color menu. BTNColor1 maps to value set 1, BTNColor2 to 2, and any
    ''' other sender to 3.
    ''' </summary>
    Private Sub BTNColor_MouseUp(sender As Object, e As MouseEventArgs) Handles BTNColor1.MouseUp, BTNColor2.MouseUp, BTNColor3.MouseUp
        Dim b As Button
        If e.Button <> MouseButtons.Right Then Return
        b = TryCast(sender, Button)
        If b IsNot Nothing Then DGColorButtonMenu(b, CInt(1 + If(b Is BTNColor1, 0, If(b Is BTNColor2, 1, 2))))
    End Sub

    ''' <summary>
    ''' Other close reasons, such as the application shutting down, close the form without saving.
    ''' </summary>
    Private Sub FormWizardDatagraph1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' pressing the X is the same as pressing Cancel
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            HandleCancel()
        End If
    End Sub

    ''' <summary>
    ''' A second Load handler on the same form. It runs MakeCard separately from Datagraphs_Load.
    ''' </summary>
    Private Sub FormWizardDatagraph1_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        MakeCard(Me)
    End Sub


End Class

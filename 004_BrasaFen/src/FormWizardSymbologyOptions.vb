' Drives the wizard page where the user picks Gantt options: current-date and status lines and
' their colors, status shading of symbols and bars, dependency links, critical-path coloring, and
' project versus milestone summary bars. Each check box or radio handler reads its control into a
' shared global, pushes the setting onto the late-bound chart object objmilestonestemp, writes it
' to the registry, and, once bSymbologyOptionsInitialized is set, redraws the preview. Load
' restores the controls from the registry and applies them in order, then the enforce routines
' override stored choices where the template, the source schedule or the summary-bar choice rules
' them out. The critical boxes and the summary-bar radios change one another, so mSyncingCritical
' keeps those handlers from re-entering the coupling. The navigation buttons collect the final
' values and either open the next page or build the chart.
Imports BrasaFen

Public Class FormWizardSymbologyOptions
    ''' <summary>
    ''' Checked by the two critical handlers and the project radio handler, and set and cleared by
    ''' EnforceProjectSummaryBarsForCritical. The Finally there clears it even on an early Exit Sub,
    ''' so the coupling cannot stay stuck off.
    ''' </summary>
    Private mSyncingCritical As Boolean  ' re-entrancy guard for critical / summary-bar coupling

    'ADDS A DATE LINE LINE
    Private Sub CHKDateLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKDateLine.CheckedChanged
        ' Changes made while the page is hidden are ignored, so programmatic updates to the box do
        ' not re-save the setting or touch the chart.
        If Me.Visible = False Then
            Exit Sub
        End If
        Dim objproject As Object
        Dim sKey, sValue As String
        Try
            objproject = objmilestonestemp
            ' The returned 0/1 drives both the chart property and the registry value below, so the
            ' two stay in agreement.
            ganttshowcurrentdateline = Getcheckboxvalue(CHKDateLine, "ganttshowcurrentdateline")
            If ganttshowcurrentdateline = 1 Then
                objproject.setmiscproperty("ShowCurrentDateLine", 1)
            Else
                objproject.setmiscproperty("ShowCurrentDateLine", 0)
            End If

            ' The preview redraw is skipped until Load has finished restoring every control.
            If bSymbologyOptionsInitialized = True Then
                bNeedtoShowPreview = True
                Refreshpictures()
            End If

            sKey = "ganttshowcurrentdateline"
            sValue = CStr(ganttshowcurrentdateline)
            Saveregistrysetting(sKey, sValue)

            objproject = Nothing
        Catch ex As Exception
            sValue = "E1"
            Logerrormessage(sValue, "SymbologyOptions_DateLine_CheckedChanged")
        End Try
    End Sub


    'Resolve the user's per-line color choice for a line role. Returns the
    'fallback when no color has been chosen for that line.
    Private Function LineSwatchColor(ByVal key As String, ByVal fallback As Color) As Color
        ' A negative value means no color has been chosen for this line role.
        Dim nColor As Integer = LineColorChosen(key)
        If nColor < 0 Then
            Return fallback
        End If
        ' Unpacks the integer in the layout of VB's RGB(), with red in the low byte. For example
        ' 16744448 gives red 0, green (16744448 >> 8) And 255 = 128 and blue 16744448 >> 16 = 255.
        Return Color.FromArgb(nColor And &HFF, (nColor >> 8) And &HFF, (nColor >> 16) And &HFF)
    End Function

    'Paint the two line-color swatches with the colors of the date line and
    'the status line.
    Private Sub ShowLineColorSwatches()
        Try
            ' Black and red are shown until the user picks a color for the date line and the
            ' status line.
            PICDateLineColor.BackColor = LineSwatchColor("datelinecolor", Color.Black)
            PICStatusLineColor.BackColor = LineSwatchColor("statuslinecolor", Color.Red)
        Catch ex As Exception
            Logerrormessage("E1", "ShowLineColorSwatches")
        End Try
    End Sub

    'Open the shared color palette for a line-color swatch, then persist and
    'apply the new color to the line. Shared logic for the date line and the
    'status line.
    Private Sub PickLineColor(ByVal pic As PictureBox, ByVal key As String)
        Try
            ' A Nothing result means the palette was closed without a choice, so the swatch, the
            ' registry and the chart are left as they were.
            Dim picked As Color? = MPCColorPalette.Pick(pic, pic.BackColor, objmilestonestemp)
            If Not picked.HasValue Then Exit Sub

            pic.BackColor = picked.Value
            ' Packed with RGB() so that LineSwatchColor can unpack the stored value into the same
            ' color.
            Dim nColor As String = CStr(RGB(picked.Value.R, picked.Value.G, picked.Value.B))
            Saveregistrysetting(key, nColor)
            ApplyLineColors(objmilestonestemp)

            If bSymbologyOptionsInitialized = True Then
                bNeedtoShowPreview = True
                Refreshpictures()
            End If
        Catch ex As Exception
            Logerrormessage("E1", "PickLineColor")
        End Try
    End Sub

    'Open the color picker for the date line, then persist and apply the new color
    Private Sub PICDateLineColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PICDateLineColor.Click
        ' The swatch opens the picker only while the matching line option is enabled, so a locked
        ' option cannot be recolored.
        If CHKDateLine.Enabled Then PickLineColor(PICDateLineColor, "datelinecolor")
    End Sub

    'Open the color picker for the status line, then persist and apply the new color
    Private Sub PICStatusLineColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PICStatusLineColor.Click
        If CHKStatusLine.Enabled Then PickLineColor(PICStatusLineColor, "statuslinecolor")
    End Sub

    'Swatches and line colors are refreshed each time the page is shown, so they
    'stay in step with changes made on other pages.
    Private Sub FormWizardSymbologyOptions_LineColorsShown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs on hiding as well as showing, so the Visible test limits the refresh to the moment
        ' the page appears.
        If Me.Visible Then
            ShowLineColorSwatches()
            ApplyLineColors(objmilestonestemp)
        End If
    End Sub


    'MAKES THE SYMBOLS AND BARS SHOW THE STATUS OF THEIR PERCENT COMPLETE FIELDS
    Private Sub CHKShadeSymbolsAndBars_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKShadeSymbolsAndBars.CheckedChanged

        If Me.Visible = False Then
            Exit Sub
        End If
        Dim objproject As Object
        Dim sKey, sValue As String
        Try
            objproject = objmilestonestemp
            ' A single setting switches both symbol fill and connector fill to follow percent
            ' complete, so they cannot differ.
            isDateSensitive = Getcheckboxvalue(CHKShadeSymbolsAndBars, "isDateSensitive")
            If isDateSensitive = 1 Then
                objproject.setsymbolfilltostatus("on")
                objproject.setconnectorfilltostatus("on")

            Else
                objproject.setsymbolfilltostatus("off")
                objproject.setconnectorfilltostatus("off")
            End If
            sKey = "isDateSensitive"
            sValue = CStr(isDateSensitive)
            Saveregistrysetting(sKey, sValue)

            If bSymbologyOptionsInitialized = True Then
                bNeedtoShowPreview = True
                Refreshpictures()
            End If


            objproject = Nothing
        Catch ex As Exception
            sValue = "E1"
            Logerrormessage(sValue, "SymbologyOptions_ShadeSymbolsAndBars_CheckedChanged")
        End Try

    End Sub
    'ADDS STATUS LINE TO CHART
    Private Sub CHKStatusLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKStatusLine.CheckedChanged
        If Me.Visible = False Then
            Exit Sub
        End If

        ' Checkstatusline reads the box, sets the chart property, applies the line color and saves
        ' the choice. This handler only adds the preview refresh.
        Checkstatusline()

        If bSymbologyOptionsInitialized = True Then
            bNeedtoShowPreview = True
            Refreshpictures()
        End If
        Dim sKey As String
        Dim sValue As String
        sKey = "bSymbologyOptionsInitialized"
        sValue = CStr(bSymbologyOptionsInitialized)
        Saveregistrysetting(sKey, sValue)

    End Sub

    'SHOWCRITICALTASKSRED
    'use the critical column from MS project, and color the task name red for tasks with 1's in this column
    Private Sub CHKcriticaltasksRed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKcriticaltasksRed.CheckedChanged
        If Me.Visible = False Then
            Exit Sub
        End If
        ' The box value is stored in the global before Setcriticalred reapplies the critical look.
        icriticaltasksRed = Getcheckboxvalue(CHKcriticaltasksRed, "icriticaltasksred")
        Setcriticalred()
        ' While the coupling routine is itself checking or clearing this box, the call is skipped,
        ' which prevents recursion.
        If Not mSyncingCritical Then EnforceProjectSummaryBarsForCritical(False)
        If bSymbologyOptionsInitialized = True Then
            bNeedtoShowPreview = True
            Refreshpictures()
        End If
    End Sub
    'SHOWCRITICALPATH
    'Draws the bar and connector and name box for the critical tasks in red
    Private Sub CHKcriticallinks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKcriticallinks.CheckedChanged
        If Me.Visible = False Then
            Exit Sub
        End If
        ' The return value is not kept. The box state is written under the icriticallinksred key
        ' just below.
        Getcheckboxvalue(CHKcriticallinks, "showcriticalpath")

        Dim sKey, sValue As String
        'save the symbologychoice
        sKey = "icriticallinksred"
        If CHKcriticallinks.Checked = True Then
            sValue = "1"
        Else
            sValue = "0"
        End If
        Saveregistrysetting(sKey, sValue)

        ' Checking a critical box here forces Project summary bars and locks the Milestones radio
        ' through the coupling routine.
        If Not mSyncingCritical Then EnforceProjectSummaryBarsForCritical(False)
        If bSymbologyOptionsInitialized = True Then
            bNeedtoShowPreview = True
            Refreshpictures()
        End If
    End Sub
    'SHOWDEPENDENCIES
    'Draw the links lines on the chart.
    Private Sub CHKganttshowdependencies_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKganttshowdependencies.CheckedChanged
        If Me.Visible = False Then
            Exit Sub
        End If
        Dim sKey, sValue As String
        Dim objproject As Object

        ganttshowdependencies = Getcheckboxvalue(CHKganttshowdependencies, "ganttshowdependencies")
        objproject = objmilestonestemp
        If ganttshowdependencies = 1 Then
            ' Link drawing follows the box directly, with "on" or "off" sent to the chart.
            objproject.SetShowLinks("on")
        Else
            objproject.SetShowLinks("off")
        End If

        If bSymbologyOptionsInitialized = True Then
            bNeedtoShowPreview = True
            Refreshpictures()
        End If


        objproject = Nothing
        'save the showdependencies
        sKey = "ganttshowdependencies"
        sValue = CStr(ganttshowdependencies)
        Saveregistrysetting(sKey, sValue)
    End Sub
    'ADDS STATUS LINE TO CHART and saves the status line choice
    Public Sub Checkstatusline()
        ' Public, yet it does nothing while the page is hidden, so callers must invoke it only
        ' while the page is showing.
        If Me.Visible = False Then
            Exit Sub
        End If
        ganttshowstatusline = Getcheckboxvalue(CHKStatusLine, "ganttshowstatusline")
        Dim objproject As Object
        Dim sKey, sValue As String
        Try
            objproject = objmilestonestemp
            If ganttshowstatusline = 1 Then
                objproject.setmiscproperty("ShowStatusDateLine", 1)
                ' The status line's color is applied only when the line is turned on.
                ApplyStatusLineColor(objmilestonestemp, True)
            Else
                objproject.setmiscproperty("ShowStatusDateLine", 0)
            End If
            'save it
            sKey = "ganttshowstatusline"
            sValue = CStr(ganttshowstatusline)
            Saveregistrysetting(sKey, sValue)

            objproject = Nothing
        Catch ex As Exception
            sValue = "E1"
            Logerrormessage(sValue, "checkstatusline")
        End Try

    End Sub

    'GETS THE GANTT OPTIONS VARS FROM THE SYMBOL WIZARD CHECK BOXES
    Private Sub Getsymbologyvars()
        ' Called by the Next handlers before the page is hidden, which is why the visibility guard
        ' does not block them.
        If Me.Visible = False Then
            Exit Sub
        End If
        ganttshowdependencies = Getcheckboxvalue(CHKganttshowdependencies, "ganttshowdependencies")
        icriticaltasksRed = Getcheckboxvalue(CHKcriticaltasksRed, "icriticaltasksred")

        ' Besides refreshing the globals, the critical-links state is saved again here so the
        ' stored value matches the box when the user leaves the page.
        Getcheckboxvalue(CHKcriticallinks, "showcriticalpath")
        Dim sKey, sValue As String
        'save the symbologychoice
        sKey = "icriticallinksred"
        If CHKcriticallinks.Checked = True Then
            sValue = "1"
        Else
            sValue = "0"
        End If
        Saveregistrysetting(sKey, sValue)


        isDateSensitive = Getcheckboxvalue(CHKShadeSymbolsAndBars, "isDateSensitive")
        ganttshowcurrentdateline = Getcheckboxvalue(CHKDateLine, "ganttshowcurrentdateline")
        setpercentcompleteforindividualbars = Getcheckboxvalue(CHKsetpercentcompleteforindividualbars, "setpercentcompleteforindividualbars")
    End Sub

    Public Sub Setcriticalred()
        'SHOWCRITICALPATH - draw in red the bar and lines for critical path tasks
        If LCase(ptemplatename) = "codedsymbolsandbars" Then Exit Sub
        If LCase(ptemplatename) = "codedoutlined" Then Exit Sub
        If LCase(ptemplatename) = "codedsymbolsandbars2" Then Exit Sub
        Dim objproject As Object
        Dim nColor As Integer
        objproject = objmilestonestemp
        Try
            ' Copies shape settings from one toolbox slot to another: connector 2 to horizontal
            ' connector 8, symbol 3 to symbol 15 and symbol 4 to symbol 16. This runs on every
            ' call, whatever the critical boxes hold.
            nColor = objproject.GetToolboxConnectorProperty(2, "Shape")
            objproject.SetToolboxHorizontalConnectorProperty(8, "Shape", nColor)
            nColor = objproject.GetToolboxSymbolProperty(3, "Shape")
            objproject.SetToolboxSymbolProperty(15, "Shape", nColor)
            nColor = objproject.GetToolboxSymbolProperty(4, "Shape")
            objproject.SetToolboxSymbolProperty(16, "Shape", nColor)

        Catch ex As Exception
            Logerrormessage("E1", "setcriticalred")
        End Try
        ' Placed outside the Try, so the row look is still applied when a shape copy fails.
        ApplyCriticalRowLook(objmilestonestemp)
        objproject = Nothing
    End Sub
    Public Sub SetControlsOnorOff()
        CHKsetpercentcompleteforindividualbars.Enabled = bShowPercentControls

        CHKcriticaltasksRed.Enabled = bShowColorCriticalRedControl

        CHKganttshowdependencies.Enabled = bShowDependenciesControl

        ' Shading to status is offered only when the percent controls are also shown.
        CHKShadeSymbolsAndBars.Enabled = bShowShadeSymbolsAndBarsControl And bShowPercentControls

        CHKDateLine.Enabled = bShowDateLineControl

        CHKStatusLine.Enabled = bShowStatusLineControl

        RBProjectSummaryDates.Enabled = bShowSummaryBarControls
        RBMilestonesSummaryDates.Enabled = bShowSummaryBarControls

        ' Runs after the plain enable flags, so template and source rules can lock again the
        ' critical boxes that were just enabled.
        EnforceCriticalAvailability()
        ' Set the summary-bar coupling here so a critical chart always carries
        ' project summary bars.
        EnforceProjectSummaryBarsForCritical(False)
    End Sub
    'A status-colored bar chart exists to show where percent-complete stands against
    'the status date.  The critical path makes no sense here, so such a chart is always
    'built without it - the critical-tasks-red, critical-links-red, and dependency-link
    'drawing options are forced off and locked.
    Private Sub EnforceStatusColoredBarChartOptions()
        Dim sKey, sValue As String
        Try
            ' On any other chart type, none of the options are changed.
            If IsStatusColoredBarChartProject() = False Then Exit Sub

            ' Setting Checked raises the box handlers, which save their own values when the page
            ' is visible. The keys are written again below so the registry is correct whether or
            ' not the handlers ran.
            CHKganttshowdependencies.Checked = False
            CHKcriticaltasksRed.Checked = False
            CHKcriticallinks.Checked = False
            ganttshowdependencies = 0
            icriticaltasksRed = 0

            'save the symbologychoice
            sKey = "ganttshowdependencies"
            sValue = "0"
            Saveregistrysetting(sKey, sValue)

            sValue = "0"
            sKey = "icriticaltasksred"
            Saveregistrysetting(sKey, sValue)

            sKey = "showcriticalpath"
            sValue = "0"
            Saveregistrysetting(sKey, sValue)

            sKey = "icriticallinksred"
            sValue = "0"
            Saveregistrysetting(sKey, sValue)

            ' Locking comes last, so the user cannot turn the options back on for this chart type.
            CHKganttshowdependencies.Enabled = False
            CHKcriticaltasksRed.Enabled = False
            CHKcriticallinks.Enabled = False
        Catch ex As Exception
            sValue = "E1"
            Logerrormessage(sValue, "EnforceStatusColoredBarChartOptions")
        End Try
    End Sub
    'The Critical Path Only template makes no sense without the dependency links and
    'the critical tasks / critical link coloring, so it is always built with all three
    'on.  Counterpart to EnforceStatusColoredBarChartOptions (which forces them off).
    Private Sub EnforceCriticalPathOptions()
        Dim sKey, sValue As String
        Try
            sKey = ptemplatename
            ' Nothing becomes an empty string so FixedUpText is never passed Nothing. An empty
            ' name then fails the template test and the sub exits.
            If sKey Is Nothing Then
                sKey = ""
            End If

            If FixedUpText(sKey) <> "criticalpathonly" Then Exit Sub
            ' Unlike the status-colored rule, the boxes are forced on but stay enabled.
            CHKganttshowdependencies.Checked = True
            CHKcriticaltasksRed.Checked = True
            CHKcriticallinks.Checked = True
            ganttshowdependencies = 1
            icriticaltasksRed = 1

            sKey = "ganttshowdependencies"
            sValue = "1"
            Saveregistrysetting(sKey, sValue)

            sValue = "1"
            sKey = "icriticaltasksred"
            Saveregistrysetting(sKey, sValue)

            sKey = "showcriticalpath"
            sValue = "1"
            Saveregistrysetting(sKey, sValue)

            sKey = "icriticallinksred"
            sValue = "1"
            Saveregistrysetting(sKey, sValue)
        Catch ex As Exception
            sValue = "E1"
            Logerrormessage(sValue, "EnforceCriticalPathOptions")
        End Try
    End Sub
    'If the MPP file has no critical path, we lock out the two Critical Path option boxes.
    'The status-colored bar chart and critical path only rules are applied first.
    Public Sub EnforceCriticalAvailability()
        ' Both template rules run before the source check. In the critical-path-only template the
        ' boxes are forced on first and can still be locked here afterwards.
        EnforceStatusColoredBarChartOptions()
        EnforceCriticalPathOptions()
        Try
            ' Only disables the boxes and leaves their checked state as it is.
            If SourceHasNoCriticalPath() = True Then
                CHKcriticaltasksRed.Enabled = False
                CHKcriticallinks.Enabled = False
            End If
        Catch ex As Exception
            Logerrormessage("E1", "EnforceCriticalAvailability")
        End Try
    End Sub

    '=====================================================================================
    'SUMMARY BAR COUPLING
    'When the schedule is critical - critical tasks drawn red and/or critical links red -
    'the summary bars use Project, and Milestones is locked.
    'When Milestones is picked, the critical options are turned off and locked.
    '=====================================================================================
    Public Sub EnforceProjectSummaryBarsForCritical(Optional ByVal milestonesPicked As Boolean = False)
        ' The first line to run, so the check boxes and radios this routine changes cannot call
        ' back into it while it is running.
        If mSyncingCritical Then Exit Sub
        mSyncingCritical = True
        Dim sKey, sValue As String
        Try
            ' With the summary radios hidden there is no coupling to keep. Finally still clears
            ' the guard.
            If bShowSummaryBarControls = False Then Exit Sub

            'Milestones picked, or Milestones selected with no critical option checked:
            'turn the critical options off and lock them.
            If milestonesPicked OrElse (RBMilestonesSummaryDates.Checked AndAlso CHKcriticaltasksRed.Checked = False AndAlso CHKcriticallinks.Checked = False) Then
                CHKcriticaltasksRed.Checked = False
                CHKcriticallinks.Checked = False
                icriticaltasksRed = 0
                sKey = "icriticaltasksred"
                sValue = "0"
                Saveregistrysetting(sKey, sValue)
                sKey = "showcriticalpath"
                sValue = "0"
                Saveregistrysetting(sKey, sValue)
                sValue = "0"
                sKey = "icriticallinksred"
                Saveregistrysetting(sKey, sValue)

                CHKcriticaltasksRed.Enabled = False
                CHKcriticallinks.Enabled = False

                ' Milestones stays selectable because it is the choice that caused the lock.
                RBMilestonesSummaryDates.Enabled = True
                Exit Sub
            End If

            'If the user wants a critical path, then we make sure the chart
            'gets project summary bars.
            CHKcriticaltasksRed.Enabled = bShowColorCriticalRedControl
            CHKcriticallinks.Enabled = True

            EnforceCriticalAvailability()
            If CHKcriticaltasksRed.Checked OrElse CHKcriticallinks.Checked Then
                ' Only sets the radio when needed, to avoid raising its change event again. Its
                ' handler sees mSyncingCritical and does not re-enter.
                If Not RBProjectSummaryDates.Checked Then RBProjectSummaryDates.Checked = True
                iAddProjectSummaryBars = 1
                sKey = "iAddProjectSummaryBars"
                sValue = "1"
                Saveregistrysetting(sKey, sValue)
                ' Milestones stays locked while any critical option is on. The user must clear
                ' both boxes to pick it again.
                RBMilestonesSummaryDates.Enabled = False

            Else
                RBMilestonesSummaryDates.Enabled = True
            End If
        Catch ex As Exception
            sValue = "E1"
            Logerrormessage(sValue, "EnforceProjectSummaryBarsForCritical")
        Finally
            mSyncingCritical = False
        End Try
    End Sub

    Private Sub FormSymbologyOptions_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the form and the Cancel button both end through CleanupAndEnd.
        CleanupAndEnd()
    End Sub
    Private Sub FormSymbologyOptions_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Refresh the preview pictures once the form is shown.
        Try
            ' Runs after Load, which has already drawn the preview once, so the pictures reflect
            ' the final state of the shown form.
            Refreshpictures()
        Catch ex As Exception
            Dim sValue As String
            sValue = "E-shown"
            Logerrormessage(sValue, "FormWizardSymbologyOptions")
        End Try

    End Sub

    Private Sub FormSymbologyOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim objproject As Object
        FNname = "frmSymbologyOptions_Load"
        Dim sValue As String
        Dim sKey As String
        Try
            objproject = objmilestonestemp

            ' Held False during the restore, so the handlers do not redraw the preview for every
            ' control that Load sets.
            bSymbologyOptionsInitialized = False

            'if showbaseline isnt set then set it to 1
            sKey = "iShowBaseline"
            sValue = "1"
            ' The second argument gives the value used when the key has not been stored yet.
            iShowBaseline = Getregistrysettinginteger(sKey, sValue)

            'add project summary bars gets loaded here
            sKey = "iAddProjectSummaryBars"
            sValue = "1"
            iAddProjectSummaryBars = Getregistrysettinginteger(sKey, sValue)

            sKey = "setpercentcompleteforindividualbars"
            sValue = "0"
            setpercentcompleteforindividualbars = Getregistrysettinginteger(sKey, sValue)
            'sets the % for individual bars CHK box
            If setpercentcompleteforindividualbars = 1 Then
                CHKsetpercentcompleteforindividualbars.CheckState = CheckState.Checked
            Else
                CHKsetpercentcompleteforindividualbars.CheckState = CheckState.Unchecked
            End If
            ' Exactly one summary radio is checked from the stored flag: 1 selects Project and any
            ' other value selects Milestones.
            If iAddProjectSummaryBars = 1 Then
                RBProjectSummaryDates.Checked = True
            Else
                RBMilestonesSummaryDates.Checked = True
            End If


            'if statusline then set the date line to show
            If ptemplatename = "statusline" Then
                ' The statusline template always shows the status line and saves that choice
                ' before the status-line box is loaded below.
                objproject.setmiscproperty("ShowStatusDateLine", 1)
                sKey = "ganttshowstatusline"
                sValue = "1"
                Saveregistrysetting(sKey, sValue)
                ganttshowstatusline = 1
            End If

            isDateSensitive = SetCheckBoxValue(CHKShadeSymbolsAndBars, "isDateSensitive")

            ganttshowdependencies = SetCheckBoxValue(CHKganttshowdependencies, "ganttshowdependencies")
            icriticaltasksRed = SetCheckBoxValue(CHKcriticaltasksRed, "icriticaltasksred")
            SetCheckBoxValue(CHKcriticallinks, "showcriticalpath")
            ' The enforce rules run after the critical boxes are restored, so a template rule or
            ' the summary-bar coupling overrides whatever was stored.
            EnforceStatusColoredBarChartOptions()
            EnforceCriticalPathOptions()
            EnforceProjectSummaryBarsForCritical(False)

            ganttshowcurrentdateline = SetCheckBoxValue(CHKDateLine, "ganttshowcurrentdateline")
            ganttshowstatusline = SetCheckBoxValue(CHKStatusLine, "ganttshowstatusline")

            setpercentcompleteforindividualbars = SetCheckBoxValue(CHKsetpercentcompleteforindividualbars, "setpercentcompleteforindividualbars")

            ' In the statusline template the symbol and connector fill is left as the chart
            ' already has it.
            If ptemplatename <> "statusline" Then
                If isDateSensitive = 1 Then
                    objproject.setsymbolfilltostatus("on")
                    objproject.setconnectorfilltostatus("on")

                Else
                    objproject.setsymbolfilltostatus("off")
                    objproject.setconnectorfilltostatus("off")
                End If
            End If

            If ganttshowdependencies = 1 Then
                objproject.SetShowLinks("on")
            Else
                objproject.SetShowLinks("off")
            End If
            'SHOWCRITICALPATH
            Setcriticalred()

            If ganttshowcurrentdateline = 1 Then
                objproject.setmiscproperty("ShowCurrentDateLine", 1)
            Else
                objproject.setmiscproperty("ShowCurrentDateLine", 0)
            End If

            If ganttshowstatusline = 1 Then
                objproject.setmiscproperty("ShowStatusDateLine", 1)
                ApplyStatusLineColor(objmilestonestemp, True)
            Else
                objproject.setmiscproperty("ShowStatusDateLine", 0)
            End If
            'Paint the date-line and status-line color swatches
            ShowLineColorSwatches()
            ApplyLineColors(objmilestonestemp)

            If shadetaskrowpercent = 1 Then
                ' Row shading follows shadetaskrowpercent, which this page does not set.
                objproject.SetPercentCompleteGridlines(1, RGB(192, 192, 192), RGB(255, 255, 255), 1, 0, 5)
            Else
                objproject.SetPercentCompleteGridlines(0, RGB(0, 0, 0), RGB(255, 192, 192), 1, 0, 5)
            End If
            MPCWizFns.MoveTheForm(Me)
            FNname = "load choosesymbology"

            ' Set before the control updates below, so changes they cause can redraw the preview.
            bSymbologyOptionsInitialized = True

            Try
                If WhichMain = "wizard" Then
                    SetControlsForWizard()
                End If

            Catch ex As Exception
                sValue = "Exception: " & ex.Message
                Logerrormessage(sValue, "FormWizardSymbologyOptions")
            End Try


            ' Reapplies the enable rules and the coupling after the wizard-specific setup, then
            ' redraws the critical look and the preview on top of them.
            SetControlsOnorOff()
            Setcriticalred()
            Refreshpictures()
            SetsymbologychoicesEnabledOrDisabled()
            SetDateFields()

            objproject = Nothing
        Catch ex As Exception
            sValue = "E1"
            Logerrormessage(sValue, "load choosesymbology")

        End Try
        ' Repeated after the Catch, so the page leaves initialization mode even if a step above
        ' failed.
        bSymbologyOptionsInitialized = True
    End Sub


    Private Sub BTNMainMenu_Click(sender As Object, e As EventArgs)
        Shownewform(FormMainWindow, Me)
    End Sub

    'SUMMARYLINESANDBARS
    Private Sub RBProjectSummaryDates_CheckedChanged(sender As Object, e As EventArgs) Handles RBProjectSummaryDates.CheckedChanged
        If Me.Visible = False Then
            Exit Sub
        End If
        Dim sKey As String
        Dim sValue As String

        If RBProjectSummaryDates.Checked = True Then
            ' Unchecking also writes the key, so moving to Milestones records 0 here as well as in
            ' the Milestones handler.
            iAddProjectSummaryBars = 1
        Else
            iAddProjectSummaryBars = 0
        End If
        sKey = "iAddProjectSummaryBars"
        sValue = CStr(iAddProjectSummaryBars)
        Saveregistrysetting(sKey, sValue)

        ' Only a switch to Project runs the coupling, with milestonesPicked False, which lets the
        ' critical boxes unlock.
        If RBProjectSummaryDates.Checked AndAlso Not mSyncingCritical Then EnforceProjectSummaryBarsForCritical(False)
    End Sub


    'SUMMARYLINESANDBARS
    Private Sub RBMilestonesSummaryDates_CheckedChanged(sender As Object, e As EventArgs) Handles RBMilestonesSummaryDates.CheckedChanged
        If Me.Visible = False Then
            Exit Sub
        End If
        Dim sKey As String
        Dim sValue As String
        ' Before Load finishes, the stored summary choice is not overwritten.
        If bSymbologyOptionsInitialized = False Then
            Exit Sub
        End If
        If RBMilestonesSummaryDates.Checked = False Then
            iAddProjectSummaryBars = 1
        Else
            iAddProjectSummaryBars = 0
        End If
        sKey = "iAddProjectSummaryBars"
        sValue = CStr(iAddProjectSummaryBars)
        Saveregistrysetting(sKey, sValue)
        ' Passing True makes the coupling clear and lock the critical boxes, even if one of them
        ' was checked.
        If RBMilestonesSummaryDates.Checked AndAlso Not mSyncingCritical Then EnforceProjectSummaryBarsForCritical(True)

    End Sub
    'SAVE THE SETPERCENTCOMPLETEFORINDIVIDUALBARS setting
    Private Sub Setpercentforindividualbars_CheckedChanged(sender As Object, e As EventArgs) Handles CHKsetpercentcompleteforindividualbars.CheckedChanged
        If Me.Visible = False Then
            Exit Sub
        End If

        Dim sKey As String
        Dim sValue As String
        If bSymbologyOptionsInitialized = False Then
            Exit Sub
        End If
        ' Only a fully checked box counts as 1. Any other state saves 0.
        If CHKsetpercentcompleteforindividualbars.CheckState = CheckState.Checked Then
            setpercentcompleteforindividualbars = 1
        Else
            setpercentcompleteforindividualbars = 0
        End If

        sKey = "setpercentcompleteforindividualbars"
        sValue = CStr(setpercentcompleteforindividualbars)
        Saveregistrysetting(sKey, sValue)


        If bSymbologyOptionsInitialized = True Then
            bNeedtoShowPreview = True
            Refreshpictures()
        End If

    End Sub


    Private Sub HandleBack()
        If WhichMain = "wizard" Then
            Shownewform(FormWizardChooseSymbology, Me)
        Else
            Shownewform(FormWizardChartTypes, Me)
        End If

    End Sub
    Private Sub HandleNext()
        Try
            Getsymbologyvars()
            ' Called before the page changes, after Getsymbologyvars has stored this page's
            ' choices.
            FormWizardDatagraph1.Initnums()


            'set the default symbology if none is set
            If WhichSymbologyToolbox < 1 Or WhichSymbologyToolbox > maxsymbologychoices Then
                WhichSymbologyToolbox = maxsymbologychoices
            End If

            If WhichMain = "wizard" Then
                Shownewform(FormWizardChooseColumns, Me)

            Else
                Shownewform(FormWizardChartTitle, Me)

            End If

        Catch ex As Exception
            Dim sValue As String = "E1"
            Logerrormessage(sValue, "SymbologyOptions_NextButton_Click")
        End Try
    End Sub
    Private Sub HandleNextOld()
        Try
            Getsymbologyvars()
            FormWizardDatagraph1.Initnums()


            'set the default symbology if none is set
            If WhichSymbologyToolbox < 1 Or WhichSymbologyToolbox > maxsymbologychoices Then
                WhichSymbologyToolbox = maxsymbologychoices
            End If

            ' For XML sources the column types and column fields are loaded here before the
            ' columns page is shown.
            If bIsFileXML = True Then
                Getcolumntypesfromschedule()
                Setcolumnfields()
            End If

            ' An XML source goes to the column chooser even outside wizard mode.
            If WhichMain = "wizard" Or bIsFileXML = True Then
                Shownewform(FormWizardChooseColumns, Me)

            Else
                Shownewform(FormWizardChartTitle, Me)

            End If

        Catch ex As Exception
            Dim sValue As String = "E1"
            Logerrormessage(sValue, "SymbologyOptions_NextButton_Click")
        End Try
    End Sub
    Private Sub HandleFinish()
        Try

            ' Once hidden, the visibility-guarded handlers and Getsymbologyvars do nothing, so the
            ' two values needed for the chart are read directly below.
            Me.Hide()

            isDateSensitive = Getcheckboxvalue(CHKShadeSymbolsAndBars, "isDateSensitive")
            iAddProjectSummaryBars = Getradiobuttonvalue(RBProjectSummaryDates, "iAddProjectSummaryBars")
            ' The schedule is restored after the final shading and summary choices have been read.
            Putschedulebackaftersymbology()
            'set the default symbology if none is set
            If WhichSymbologyToolbox < 1 Or WhichSymbologyToolbox > maxsymbologychoices Then
                WhichSymbologyToolbox = maxsymbologychoices
            End If

            MakeMPchart()

        Catch ex As Exception
            Dim sValue As String = "E1"
            Logerrormessage(sValue, "SymbologyOptions_Finish_Click")
        End Try
    End Sub

    Private Sub BTNHelp_Click(sender As Object, e As EventArgs)
        HelpTopicName = "Microsoft_Project_Import_-_Let_the_wizard_guide_you.htm"
        Showthehelp(Me)
    End Sub

    Private Sub FormWizardSymbologyOptions_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        ' Recomputed each time the form is activated, so changes made on other pages apply when
        ' the user returns.
        SetsymbologychoicesEnabledOrDisabled()
    End Sub

    Private Sub HELPBUTTON_Click(sender As Object, e As EventArgs)
        HelpTopicName = "Microsoft_Project_Import_-_Let_the_wizard_guide_you.htm"
        Showthehelp(Me)
    End Sub


    'WIZARD NAVIGATION
    Private Sub CANCELBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZCANCELBUTTON.Click
        Me.Hide()
        CleanupAndEnd()
    End Sub
    Private Sub BACKBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZBACKBUTTON.Click
        HandleBack()
    End Sub
    Private Sub FINISHBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZFINISHBUTTON.Click
        ' If the user declines the confirmation, the page stays open and nothing is changed.
        If ConfirmMakeChart(Me) = False Then Exit Sub
        Me.Hide()
        ' Read directly because the form is already hidden, and Getsymbologyvars would exit at
        ' once.
        isDateSensitive = Getcheckboxvalue(CHKShadeSymbolsAndBars, "isDateSensitive")
        iAddProjectSummaryBars = Getradiobuttonvalue(RBProjectSummaryDates, "iAddProjectSummaryBars")
        Putschedulebackaftersymbology()
        'set the default symbology if none is set
        If WhichSymbologyToolbox < 1 Or WhichSymbologyToolbox > maxsymbologychoices Then
            WhichSymbologyToolbox = maxsymbologychoices
        End If

        ' The chart is built from the schedule only after the summary and shading choices are read
        ' and the toolbox choice has been kept in range.
        HandleFinishx(objproject, objmilestonestemp)
    End Sub
    Private Sub NEXTBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZNEXTBUTTON.Click
        HandleNext()
    End Sub
    Private Sub FormWizardSymbologyOptions_CardLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Handles the same Load event as FormSymbologyOptions_Load and applies the card styling to
        ' the form.
        MPCCardStyleD.MakeCard(Me)
    End Sub


End Class

' Wizard page that lets the user pick a color theme, row shading, toolbox colors and calendar
' gridlines for the chart object objmilestonestemp, previewing each change live and saving choices
' to registry settings. Load fills the theme list, restores saved values with
' bFinalOptions2Initialized cleared, then sets the flag and calls Reapplycolortheme so the
' restored theme is applied once. Every option handler funnels into Reapplycolortheme, which
' applies the theme, the critical-task colors and the gridlines, then refreshes the chart and the
' pictures. The navigation buttons save spibarstring and either return to the layout page, end the
' wizard, or hide the form and build the chart.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports BrasaFen
Partial Public Class FormWizardColorTheme
    Inherits System.Windows.Forms.Form
    Private Declare Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hWndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer
    Const HH_DISPLAY_TOPIC As Integer = &H0
    Const HH_HELP_CONTEXT As Integer = &HF
    ''' <summary>
    ''' True only while LoadGridlineBoxes is setting the boxes from the registry, so their
    ''' CheckedChanged events do not write the values straight back and redraw the chart once per
    ''' box.
    ''' </summary>
    Private mLoadingGridBoxes As Boolean
    Private Sub FormFinalOptions2_FormClosed(
    ByVal sender As Object,
    ByVal e As System.Windows.Forms.FormClosedEventArgs) _
    Handles Me.FormClosed
        ' Closing the window runs the same CleanupAndEnd that Cancel uses.
        CleanupAndEnd()
    End Sub
    Private Sub FormFinalOptions2_Shown(ByVal sender As Object,
    ByVal e As System.EventArgs) Handles MyBase.Shown
        Try

            ' Pictures are refreshed once the form is on screen; any failure is only logged under
            ' "E-shown", so the form still opens.
            Refreshpictures()
        Catch ex As Exception
            Dim message As String = "E-shown"
            Logerrormessage(message, "FormWizardColorTheme")
        End Try
    End Sub
    Private Sub FormFinalOptions2_Load(
    ByVal eventSender As System.Object,
    ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim templatename As String
        Dim ar() As String
        Dim n As Integer
        Dim lastoneNum As Integer
        ' While this is False, handlers fired by filling the controls save nothing to the
        ' registry, and Reapplycolortheme skips the theme step.
        bFinalOptions2Initialized = False

        '-------------------
        'apply shadow and highlights
        '------------------
        applyshadowsandhighlights = SetCheckBoxValue(CHKHighlights, "applyshadowsandhighlights")

        templatename = ptemplatename
        If templatename = "codedsymbols" Then
            Setupoptfieldlist()
        End If
        ' The list is pipe-separated and the loop stops at lastoneNum - 1, so the last piece is
        ' never added; for "a|b|" the array is {"a","b",""}, UBound is 2 and only "a" and "b" are
        ' listed.
        ar = Split(objmilestonestemp.getcolorthemelist, "|")
        lastoneNum = UBound(ar)
        ' On first use the setting is absent, so it is written as "1" and toolbox colors start
        ' checked.
        If Len(Getregistrysetting("bIncludeToolboxColors", "")) = 0 Then
            Saveregistrysetting("bIncludeToolboxColors", "1")
        End If
        bIncludeToolboxColors = (SetCheckBoxValue(CHKToolBoxColors, "bIncludeToolboxColors") = 1)
        bLeaveOutGridlines = (SetCheckBoxValue(CHKLeaveOutGridlines, "bLeaveOutGridlines") = 1)
        CBcolortheme.items.add("none")
        For n = 0 To lastoneNum - 1
            ' Case-insensitive filter that keeps the two internal theme names out of the list.
            If LCase(ar(n)) <> "mlscurrentthemetoolbar" AndAlso LCase(ar(n)) <> LCase("WizColorTheme") Then
                CBcolortheme.items.add(ar(n))
            End If
        Next
        CBColorThemeShading.Text = ComboValueOrNone(
                CBColorThemeShading, Getregistrysetting("colorthemeshading", "Use Schedule Shading"))
        ' A "none" result is replaced with the default shading choice.
        If CBColorThemeShading.Text = "none" Then CBColorThemeShading.Text = "Use Schedule Shading"
        CBcolortheme.Text = ComboValueOrNone(
                CBcolortheme, Getregistrysetting("colortheme", "none"))

        MoveTheForm(Me)

        ' Gridline boxes load before the flag is set; the final Reapplycolortheme then runs
        ' initialized and really applies the saved theme.
        LoadGridlineBoxes()
        bFinalOptions2Initialized = True

        Reapplycolortheme()

    End Sub
    ''' <summary>
    ''' Order is yearly, quarterly, monthly, weekly, daily; the save loop pairs index ix with
    ''' GridlineKeys(ix), so this order and that array's order must match.
    ''' </summary>
    Private Function GridlineBoxes() As Boolean()
        Return New Boolean() {
            CHKYearlyGridLines.Checked, CHKQuarterlyGridLines.Checked, CHKMonthlyGridLines.Checked,
            CHKWeeklyGridLines.Checked, CHKDailyGridLines.Checked}
    End Function

    Private Sub LoadGridlineBoxes()
        mLoadingGridBoxes = True
        Try
            ' Only a stored value of exactly 1 checks a box; a missing setting defaults to "0",
            ' which leaves it unchecked.
            CHKYearlyGridLines.Checked =
                (Getregistrysettinginteger("gridlinesyearly", "0") = 1)
            CHKQuarterlyGridLines.Checked =
                (Getregistrysettinginteger("gridlinesquarterly", "0") = 1)
            CHKMonthlyGridLines.Checked =
                (Getregistrysettinginteger("gridlinesmonthly", "0") = 1)
            CHKWeeklyGridLines.Checked =
                (Getregistrysettinginteger("gridlinesweekly", "0") = 1)
            CHKDailyGridLines.Checked =
                (Getregistrysettinginteger("gridlinesdaily", "0") = 1)
        Finally
            mLoadingGridBoxes = False
        End Try
    End Sub

    Private Sub CHKGridLines_CheckedChanged(
        sender As Object, e As EventArgs) _
        Handles CHKDailyGridLines.CheckedChanged,
            CHKWeeklyGridLines.CheckedChanged,
            CHKMonthlyGridLines.CheckedChanged,
            CHKQuarterlyGridLines.CheckedChanged,
            CHKYearlyGridLines.CheckedChanged


        ' Skipped while loading and while the form is hidden, so only changes the user makes on
        ' the visible page are saved.
        If mLoadingGridBoxes OrElse Not Me.Visible Then Exit Sub

        Try
            Dim nps As Boolean() = GridlineBoxes()
            Dim ix As Integer
            Dim val As String
            ' All five states are written on any single change, then the whole set is applied to
            ' the chart and the preview is redrawn.
            For ix = 0 To 4
                val = If(nps(ix), "1", "0")
                Saveregistrysetting(GridlineKeys(ix), val)
            Next
            ApplyVerticalGridlines(objmilestonestemp, nps)
            objmilestonestemp.refresh()
            Refreshpictures()
        Catch ex As Exception
            Dim message As String = "E1"
            Logerrormessage(message, "CHKGridLines_CheckedChanged")
        End Try
    End Sub

    Private Sub FormWizardColorTheme_GridVisibleChanged(
        sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Each time the page is shown it is marked as visited and the boxes are reread from the
        ' registry.
        If Me.Visible Then
            bGridlinePageVisited = True
            LoadGridlineBoxes()
        End If
    End Sub
    ''' <summary>
    ''' Reads the combo and checkboxes, applies the chosen theme through late-bound calls on
    ''' objmilestonestemp, recolors the critical-task toolbox items, then always reapplies gridlines
    ''' and refreshes.
    ''' </summary>
    Public Sub Reapplycolortheme()
        Dim objTemp As Object

        Dim selectedtheme As String
        Dim includetoolboxcolors As String
        Dim leaveoutgridlines As String

        objTemp = objmilestonestemp
        selectedtheme = CBcolortheme.Text
        ' Theme text shorter than 3 characters, including empty, falls back to aqua.
        If Len(selectedtheme) < 3 Then
            selectedtheme = "aqua"
            CBcolortheme.text = "Aqua"
        End If
        ' "none" restores the baseline colors only once initialized; during load it falls through
        ' to the gridline step alone.
        If selectedtheme = "none" Then
            If bFinalOptions2Initialized Then
                ApplyBaselineColorTheme(objmilestonestemp)
            End If
        Else
            ' Themes other than "none" are not applied during load; the call at the end of Load
            ' applies them.
            If Not bFinalOptions2Initialized Then Exit Sub
            ' CheckState 1 is Checked; the box is read here so the global always matches what is
            ' shown.
            If CHKToolBoxColors.CheckState = 1 Then
                bIncludeToolboxColors = True
            Else
                bIncludeToolboxColors = False
            End If

            If bIncludeToolboxColors Then
                includetoolboxcolors = "True"
            Else
                includetoolboxcolors = "False"
            End If
            If bLeaveOutGridlines Then
                leaveoutgridlines = "True"
            Else
                leaveoutgridlines = "False"
            End If
            ' objTemp is declared As Object, so this call is resolved at run time, and its three
            ' flags are passed as the text "True" or "False".
            objTemp.applycolorthemeex(CBcolortheme.Text, shadingtype,
                    includetoolboxcolors, leaveoutgridlines, "True")
            NoteColorThemeApplied()

            ' With icriticaltasksRed = 1, connector 8 and symbols 15 and 16 are filled red
            ' (255,0,0); otherwise they are filled grey (192,192,192).
            If icriticaltasksRed = 1 Then 'critical tasks red
                objTemp.SetToolboxHorizontalConnectorProperty(8,
                        "FillColor", RGB(255, 0, 0))
                objTemp.SetToolboxSymbolProperty(15,
                        "FillColor", RGB(255, 0, 0))
                objTemp.SetToolboxSymbolProperty(16,
                        "FillColor", RGB(255, 0, 0))
            Else
                objTemp.SetToolboxHorizontalConnectorProperty(8,
                        "FillColor", RGB(192, 192, 192))
                objTemp.SetToolboxSymbolProperty(15,
                        "FillColor", RGB(192, 192, 192))
                objTemp.SetToolboxSymbolProperty(16,
                        "FillColor", RGB(192, 192, 192))
            End If

            objTemp.Refresh()
        End If
        ' Runs on every path, including the "none" and not-yet-initialized cases, so the gridline
        ' boxes always take effect.
        ApplyVerticalGridlines(objmilestonestemp, GridlineBoxes())
        objTemp.Refresh()
        Refreshpictures()
        objTemp = Nothing
    End Sub
    Private Sub CBColorThemeShading_SelectedIndexChanged(
    ByVal sender As Object,
    ByVal e As System.EventArgs) Handles CBColorThemeShading.SelectedIndexChanged
        Dim sn As Integer
        ' Index 0 gives shadingtype 1 and index 1 gives 2; index 2 gives sn 3, which becomes 4, so
        ' both index 2 and index 3 yield 4.
        sn = CBColorThemeShading.SelectedIndex + 1
        If sn = 3 Then '----no shading in this case
            shadingtype = 4
        Else '----note no 3 translates to 4. This is for Gantt row shading at startup and shutdown
            shadingtype = sn
        End If
        ' The leave-out-gridlines option is disabled only for the first shading entry.
        CHKLeaveOutGridlines.Enabled = (CBColorThemeShading.SelectedIndex <> 0)
        ' Skipped during load so restoring the saved value does not rewrite it.
        If bFinalOptions2Initialized Then
            Saveregistrysetting("colorthemeshading", CBColorThemeShading.Text)
        End If
        Reapplycolortheme()
    End Sub
    Private Sub Getfinalsettings()
        ' Only spibarstring is saved here; the other options were saved by their own handlers as
        ' they changed.
        Saveregistrysetting("spibarstring", spibarstring)
    End Sub
    Private Sub CHKLeaveOutGridlines_CheckedChanged(
    ByVal sender As Object,
    ByVal e As System.EventArgs) Handles CHKLeaveOutGridlines.CheckedChanged
        ' A result of 1 means checked; the theme is reapplied immediately for the preview.
        bLeaveOutGridlines = (Getcheckboxvalue(CHKLeaveOutGridlines, "bLeaveOutGridlines") = 1)

        Reapplycolortheme()
    End Sub
    Private Sub ToolBoxColors_CheckedChanged(
    ByVal sender As Object,
    ByVal e As System.EventArgs) Handles CHKToolBoxColors.CheckedChanged
        bIncludeToolboxColors = (Getcheckboxvalue(CHKToolBoxColors, "bIncludeToolboxColors") = 1)

        Reapplycolortheme()
    End Sub
    Private Sub Highlights_CheckedChanged(
    ByVal sender As Object,
    ByVal e As System.EventArgs) Handles CHKHighlights.CheckedChanged

        ' The raw checkbox value is stored, not a Boolean, and no reapply follows.
        applyshadowsandhighlights = Getcheckboxvalue(CHKHighlights, "applyshadowsandhighlights")
    End Sub
    Private Sub CBcolortheme_SelectedIndexChanged(
    ByVal sender As Object,
    ByVal e As System.EventArgs) Handles CBcolortheme.SelectedIndexChanged
        If bFinalOptions2Initialized Then
            Saveregistrysetting("colortheme", CBcolortheme.Text)
        End If

        '----reapply the color theme
        Reapplycolortheme()
    End Sub
    Private Sub HandleCancel()
        Me.Hide()
        CleanupAndEnd()
    End Sub
    Private Sub HandleBack()
        Shownewform(FormWizardLayout, Me)
    End Sub
    ''' <summary>
    ''' Hides the page, saves spibarstring, then builds the chart with MakeMPchart.
    ''' </summary>
    Private Sub HandleFinish()
        Me.Hide()
        Getfinalsettings()
        MakeMPchart()

    End Sub
    Private Sub HandleNext()
        Getfinalsettings()
    End Sub
    Private Sub TXTNext_Click(
    ByVal sender As Object,
    ByVal e As System.EventArgs)
        HandleNext()

    End Sub
    Private Sub BTNBack_Click(
    ByVal sender As Object,
    ByVal e As System.EventArgs)

    End Sub
    Private Sub TXTBack_Click(
    ByVal sender As Object,
    ByVal e As System.EventArgs)
        HandleBack()
    End Sub
    Private Sub TXTCancel_Click(
    ByVal sender As Object,
    ByVal e As System.EventArgs)
        HandleCancel()
    End Sub
    Private Sub TXTFinish_Click(
    ByVal sender As Object,
    ByVal e As System.EventArgs)
        HandleFinish()
    End Sub
    Private Sub CANCELBUTTON_Click(
    ByVal sender As Object,
    ByVal e As System.EventArgs) Handles WIZCANCELBUTTON.Click
        HandleCancel()
    End Sub
    Private Sub FINISHBUTTON_Click(
    ByVal sender As Object,
    ByVal e As System.EventArgs) Handles WIZFINISHBUTTON.Click
        ' Nothing happens unless ConfirmMakeChart returns True; the form is hidden before the
        ' project and chart objects go to HandleFinishx.
        If ConfirmMakeChart(Me) Then

            Me.Hide()
            Getfinalsettings()
            HandleFinishx(objproject, objmilestonestemp)
        End If
    End Sub
    Private Sub BACKBUTTON_Click(
    ByVal sender As Object,
    ByVal e As System.EventArgs) Handles WIZBACKBUTTON.Click
        HandleBack()
    End Sub
    Private Sub FormWizardColorTheme_CardLoad(
    ByVal sender As Object,
    ByVal e As System.EventArgs) Handles MyBase.Load
        ' A second handler for the same Load event; it only passes the form to MakeCard.
        MakeCard(Me)
    End Sub
End Class

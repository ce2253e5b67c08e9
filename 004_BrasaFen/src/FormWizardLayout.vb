' Runs the layout page of the chart wizard, where the user sets lines per page, best fit, row
' reduction, legend, paper size and a magnified date range. On load it restores the magnify
' controls and the registry-backed options, then Showfinal pushes the page size and lines per page
' to objmilestonestemp and redraws the preview. Page-size edits pass through ApplyTypedPageSize
' and ApplyPageSizeFromBoxes, which widen the page to fit the chart columns, save the result and
' redraw. The flags mSettingPaperSize, mLoadingMagnify and bFinalOptionsInitialized keep handlers
' from reacting to values the code writes itself. Back, Next and Finish call Getfinalsettings
' first, so MPCWizMain and the registry hold this page's values before another form or the chart
' build reads them.
Imports BrasaFen.MPCAltezo
Imports BrasaFen
Partial Public Class FormWizardLayout
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' ANSI entry point of the HTML Help control, called by the help click handler with this form's
    ''' window handle.
    ''' </summary>
    Private Declare Ansi Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hWndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer

    Const HH_DISPLAY_TOPIC As Integer = &H0
    Const HH_HELP_CONTEXT As Integer = &HF

    ''' <summary>
    ''' Records the lines-per-page value in force when the form loads.
    ''' </summary>
    Dim ScrollSaved As Integer
    ''' <summary>
    ''' True while the code itself writes the paper combo or page-size boxes, so
    ''' PaperSizes_SelectedIndexChanged and ApplyTypedPageSize ignore those writes and don't apply
    ''' the size a second time. Each place that sets it resets it in a Finally block.
    ''' </summary>
    Private mSettingPaperSize As Boolean
    ''' <summary>
    ''' Typed sizes outside MinPageInches to MaxPageInches are rejected by ApplyTypedPageSize. Sizes
    ''' below MinPageInches also make ShowPageSizeInForce do nothing.
    ''' </summary>
    Private Const MinPageInches As Double = 3.0R
    Private Const MaxPageInches As Double = 99.0R

    ''' <summary>
    ''' Collects this page's choices into MPCWizMain and the registry. Back, Next and both Finish
    ''' paths call it before leaving the page.
    ''' </summary>
    Private Sub Getfinalsettings()
        MPCWizMain.iShowLegend = MPCWizFns.Getcheckboxvalue(CHKLegend, "showlegend")
        MPCWizMain.iSetBestFit = MPCWizFns.Getcheckboxvalue(Me.CHKSetBestFit, "SetBestFit")
        MPCWizMain.iReduceRows = MPCWizFns.Getcheckboxvalue(CHKreducerows, "reducerows")

        ' Page size comes from CBPaperSizes / TBpagesizex / TBpagesizey and
        ' is applied to MPCWizMain by ApplyPageSizeFromBoxes. Keep the text
        ' boxes current in case any control (or the combo selection) has not
        ' yet fired its handler, then apply the effective page size.
        ApplyTypedPageSize()
        ' At this point the combo may read "Custom", as set by ApplyTypedPageSize when no listed
        ' paper matches the size.
        MPCFormsFns.papersizestring = CBPaperSizes.Text

        MPCWizMain.LinesPerPage = CInt(UpdownLinesPerPage.Text)
        ' Rereads the boxes after ApplyTypedPageSize, so a width that ApplyPageSizeFromBoxes
        ' widened and wrote back is the one that gets saved.
        MPCWizMain.pagesizex = Smartstringtodouble(TBpagesizex.Text)
        MPCWizMain.pagesizey = Smartstringtodouble(TBpagesizey.Text)
        pagedimensions = CBPaperSizes.Text

        ' Initfinaloptions reads the "iShowLegend", "linesperpage", "iBestFit" and
        ' "pagedimensions" keys back, so the next visit starts from the values saved here.
        Saveregistrysetting("iShowLegend", CStr(MPCWizMain.iShowLegend))
        Saveregistrysetting("iShowTaskShading", CStr(MPCWizMain.iShowTaskShading))
        Saveregistrysetting("pagedimensions", pagedimensions)
        Saveregistrysetting("pagesizex", CStr(MPCWizMain.pagesizex))
        Saveregistrysetting("pagesizey", CStr(MPCWizMain.pagesizey))
        Saveregistrysetting("linesperpage", CStr(MPCWizMain.LinesPerPage))
        Saveregistrysetting("reducerows", CStr(MPCWizMain.iReduceRows))
        Saveregistrysetting("iBestFit", CStr(MPCWizMain.iSetBestFit))

    End Sub
    ''' <summary>
    ''' Closing the window ends the whole wizard through CleanupAndEnd instead of returning to an
    ''' earlier page.
    ''' </summary>
    Private Sub FormFinalOptions_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CleanupAndEnd()
    End Sub

    ''' <summary>
    ''' Reruns Initfinaloptions each time the form gets focus, so the button state and
    ''' registry-backed checkboxes are rebuilt from saved settings.
    ''' </summary>
    Private Sub FormFinalOptions_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        Initfinaloptions()
    End Sub
     
    ''' <summary>
    ''' LoadMagnify runs first, under its own guard, so restoring the magnify controls doesn't save
    ''' or redraw anything.
    ''' </summary>
    Private Sub FormFinalOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		LoadMagnify()
        Initfinaloptions()
        UpdownLinesPerPage.Text = CStr(MPCWizMain.LinesPerPage)
        ScrollSaved = MPCWizMain.LinesPerPage
    ' Set before Showfinal so Showfinal sends the boxes' page size to the chart and the page-size
    ' handlers start responding.
    bFinalOptionsInitialized = True
    Showfinal()
    bFinalOptionsInitialized = True
    RefreshPictures()
End Sub
''' <summary>
''' Sets up the buttons and option controls. The Next button is hidden for the basicgantt3 template
''' and disabled on the coded path. Registry defaults are best fit on, 10 lines per page and legend
''' shown.
''' </summary>
Sub Initfinaloptions()
    WIZNEXTBUTTON.Enabled = True
    WIZNEXTBUTTON.Visible = True
    If ptemplatename = "basicgantt3" Then
        WIZNEXTBUTTON.Enabled = False
        WIZNEXTBUTTON.Visible = False
    End If
    If LCase(WhichMain) = "coded" Then
        WIZNEXTBUTTON.Enabled = False
    End If
    iSetBestFit = Getregistrysettinginteger("iBestFit", "1")
    applyshadowsandhighlights = Getregistrysettinginteger("applyshadowsandhighlights", "1")
    MPCWizMain.LinesPerPage = Getregistrysettinginteger("linesperpage", "10")
    iAddProjectSummaryBars = Getregistrysettinginteger("iAddProjectSummaryBars", "1")
    iShowLegend = Getregistrysettinginteger("iShowLegend", "1")
    icriticaltasksRed = Getregistrysettinginteger("icriticaltasksred", "1")

    pagedimensions = Getregistrysetting("pagedimensions", "Letter Size(11 by 8.5 in)")
    ' Honor the page size already in force; otherwise fall back to the
    ' saved paper size.
    If pagesizex >= 3 AndAlso pagesizey >= 3 Then
        ShowPageSizeInForce(False)
    ElseIf Not pagedimensions = "" Then
        mSettingPaperSize = True
        Try
            CBPaperSizes.Text = pagedimensions
        Finally
            mSettingPaperSize = False
        End Try
        Getpagesizesfrompagedimensions(pagedimensions)
        TBpagesizex.Text = CStr(pagesizex)
        TBpagesizey.Text = CStr(pagesizey)
    End If
    MoveTheForm(Me)
    CHKSetBestFit.Enabled = True
    ' Cleared here before the template checks. Only templates other than the two coded-symbol ones
    ' with iSetBestFit equal to 1 check it again.
    CHKSetBestFit.CheckState = System.Windows.Forms.CheckState.Unchecked

    ' Best fit on turns off manual lines per page and allows row reduction. Best fit off does the
    ' reverse.
    If Not ptemplatename = "codedsymbolsandbars" And Not ptemplatename = "codedsymbolsandbars2" Then
        If iSetBestFit = 1 Then
            CHKSetBestFit.CheckState = System.Windows.Forms.CheckState.Checked
            UpdownLinesPerPage.Enabled = False
            CHKreducerows.Enabled = True
            UpdownLinesPerPage.Enabled = False
            Li.Enabled = False
            ' Only checked when iReduceRows is 1. It is never unchecked here, so an earlier state
            ' carries over.
            If iReduceRows = 1 Then CHKreducerows.CheckState = System.Windows.Forms.CheckState.Checked

        Else
            CHKSetBestFit.CheckState = System.Windows.Forms.CheckState.Unchecked
            CHKreducerows.Enabled = False
            UpdownLinesPerPage.Enabled = True
            UpdownLinesPerPage.Enabled = True
            Li.Enabled = True
        End If
        CHKLegend.Enabled = True
        CHKSetBestFit.Enabled = True
        If iShowLegend = 1 Then
            CHKLegend.CheckState = System.Windows.Forms.CheckState.Checked
            ' The legend height on the chart follows the saved legend flag: 0.7 when shown, 0 when
            ' hidden.
            objmilestonestemp.setlegendheight(0.7)
        Else
            CHKLegend.CheckState = System.Windows.Forms.CheckState.Unchecked
            objmilestonestemp.setlegendheight(0.0)

        End If

    Else
        ' The up/down takes the chart's value only when it lies within its range of 3 to 300;
        ' setting Value outside it throws.
        MPCWizMain.LinesPerPage = CInt(objmilestonestemp.getlinesperpage())
        If MPCWizMain.LinesPerPage >= UpdownLinesPerPage.Minimum AndAlso MPCWizMain.LinesPerPage <= UpdownLinesPerPage.Maximum Then
            UpdownLinesPerPage.Value = New Decimal(MPCWizMain.LinesPerPage)
        End If
        ' For the coded-symbol templates every layout control is disabled and the legend is forced
        ' off, so Getfinalsettings later reads an unchecked legend.
        CHKSetBestFit.Enabled = False
        CHKLegend.CheckState = System.Windows.Forms.CheckState.Unchecked
        CHKreducerows.Enabled = False
        UpdownLinesPerPage.Enabled = False
        UpdownLinesPerPage.Enabled = False
        Li.Enabled = False
        CHKLegend.Enabled = False
        iShowLegend = 0
    End If
End Sub
    Private Sub BTNMainMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Shownewform(FormMainWindow, Me)
    End Sub
    ''' <summary>
    ''' Maps a paper name to its width and height in inches in the boxes, then parses the boxes into
    ''' MPCWizMain. Metric sizes are converted, so A4 at 29.7 by 21 cm becomes 11.69 by 8.27.
    ''' "custom" in any case returns at once and leaves everything unchanged. An unlisted name
    ''' leaves the boxes as they are but still reparses them.
    ''' </summary>
    Sub Getpagesizesfrompagedimensions(ByVal pagedimensions As String)

        If LCase(pagedimensions) = "custom" Then Exit Sub

        ' The match here is exact and case-sensitive, unlike the "custom" check above.
        Select Case pagedimensions
            Case "Letter Size(11 by 8.5 in)"
                TBpagesizex.Text = "11.0"
                TBpagesizey.Text = "8.5"
            Case "Legal Size(14 by 8.5 in)"
                TBpagesizex.Text = "14.0"
                TBpagesizey.Text = "8.5"
            Case "Ansi B(17 by 11 in)"
                TBpagesizex.Text = "17.0"
                TBpagesizey.Text = "11.0"
            Case "Ansi C(22 by 27 in)"
                TBpagesizex.Text = "22.0"
                TBpagesizey.Text = "17.0"
            Case "Ansi D(34 by 22 in)"
                TBpagesizex.Text = "34.0"
                TBpagesizey.Text = "22.0"
            Case "Ansi E(44 by 34 in)"
                TBpagesizex.Text = "44.0"
                TBpagesizey.Text = "34.0"
            Case "A4(29.7 by 21 cm)"
                TBpagesizex.Text = "11.69"
                TBpagesizey.Text = "8.27"
            Case "A3(42 by 29.7 cm)"
                TBpagesizex.Text = "16.53"
                TBpagesizey.Text = "11.69"
            Case "A2(59.4 by 43 cm)"
                TBpagesizex.Text = "23.38"
                TBpagesizey.Text = "16.93"
            Case "A1(84.1 by 59.4 cm)"
                TBpagesizex.Text = "33.11"
                TBpagesizey.Text = "23.38"
            Case "A0(118 by 84.1 cm)"
                TBpagesizex.Text = "46.46"
                TBpagesizey.Text = "33.11"
            Case "Executive Size(10.75 by 7.25 in)"
                TBpagesizex.Text = "10.75"
                TBpagesizey.Text = "7.25"
        End Select
        MPCWizMain.pagesizex = Smartstringtodouble(TBpagesizex.Text)
        MPCWizMain.pagesizey = Smartstringtodouble(TBpagesizey.Text)
    End Sub

    ''' <summary>
    ''' Acts only after initialization and only for user changes. It writes the chosen paper's size
    ''' into the boxes and applies it. "Custom" matches no case, so the boxes keep their numbers and
    ''' focus moves to the width box for typing. Any exception from moving focus is ignored.
    ''' </summary>
    Private Sub PaperSizes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CBPaperSizes.SelectedIndexChanged
        If bFinalOptionsInitialized AndAlso Not mSettingPaperSize Then
            Select Case CBPaperSizes.Text
                Case "Letter Size(11 by 8.5 in)"
                    TBpagesizex.Text = "11.0"
                    TBpagesizey.Text = "8.5"
                Case "Legal Size(14 by 8.5 in)"
                    TBpagesizex.Text = "14.0"
                    TBpagesizey.Text = "8.5"
                Case "Ansi B(17 by 11 in)"
                    TBpagesizex.Text = "17.0"
                    TBpagesizey.Text = "11.0"
                Case "Ansi C(22 by 27 in)"
                    TBpagesizex.Text = "22.0"
                    TBpagesizey.Text = "17.0"
                Case "Ansi D(34 by 22 in)"
                    TBpagesizex.Text = "34.0"
                    TBpagesizey.Text = "22.0"
                Case "Ansi E(44 by 34 in)"
                    TBpagesizex.Text = "44.0"
                    TBpagesizey.Text = "34.0"
                Case "A4(29.7 by 21 cm)"
                    TBpagesizex.Text = "11.69"
                    TBpagesizey.Text = "8.27"
                Case "A3(42 by 29.7 cm)"
                    TBpagesizex.Text = "16.53"
                    TBpagesizey.Text = "11.69"
                Case "A2(59.4 by 43 cm)"
                    TBpagesizex.Text = "23.38"
                    TBpagesizey.Text = "16.93"
                Case "A1(84.1 by 59.4 cm)"
                    TBpagesizex.Text = "33.11"
                    TBpagesizey.Text = "23.38"
                Case "A0(118 by 84.1 cm)"
                    TBpagesizex.Text = "46.46"
                    TBpagesizey.Text = "33.11"
                Case "Executive Size(10.75 by 7.25 in)"
                    TBpagesizex.Text = "10.75"
                    TBpagesizey.Text = "7.25"
            End Select
            ApplyPageSizeFromBoxes()
            If LCase(Trim(CBPaperSizes.Text)) = "custom" AndAlso Me.Visible Then
                Try
                    TBpagesizex.Focus()
                    TBpagesizex.SelectAll()
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Parses both boxes. A width outside 3 to 300 is replaced by 11, and the height is used as
    ''' parsed. The width is then widened to fit the chart columns, both values are saved to the
    ''' registry and MPCWizMain, and Showfinal redraws. Both the combo handler and
    ''' ApplyTypedPageSize call it.
    ''' </summary>
    Private Sub ApplyPageSizeFromBoxes()
        Dim i As Integer
        Dim sum As Double = 0.0R
        Dim w As Double
        Dim px As Double = Smartstringtodouble(TBpagesizex.Text)
        Dim py As Double = Smartstringtodouble(TBpagesizey.Text)
        If px < MinPageInches Or px > 300 Then px = 11
        ' Total the widths of chart columns 1 to 5 and 11 to 15, then keep the page at least 3
        ' inches wider than that total. For example, widths summing to 9.6 with an 11 inch page
        ' give 12.6 > 11, so the width becomes 9.6 rounded up, plus 3, = 13.
        For i = 1 To 5
            w = Smartstringtodouble(CStr(objmilestonestemp.getcolumnproperty(i, "width")))
            sum += w
        Next i
        For i = 11 To 15
            w = Smartstringtodouble(CStr(objmilestonestemp.getcolumnproperty(i, "width")))
            sum += w
        Next i
        ' Columns summing to 7.5 with an 11 inch page give 10.5, which is not over 11, so the
        ' width stays 11.
        If sum + 3.0R > px Then
            ' Rounded up to whole inches, so the width box shows an integer such as "13".
            Dim tw As Integer = CInt(Math.Ceiling(sum)) + 3
            TBpagesizex.Text = CStr(tw)
            px = tw
        End If
        ' Saved even when no widening happened, so the registry matches what was applied.
        Saveregistrysetting("pagesizex", CStr(px))
        Saveregistrysetting("pagesizey", CStr(py))
        MPCWizMain.pagesizex = px
        MPCWizMain.pagesizey = py
        ' Showfinal rereads the boxes, so a widened width written into TBpagesizex reaches the
        ' chart.
        Showfinal()
    End Sub

    ''' <summary>
    ''' Leaving either box commits what was typed.
    ''' </summary>
    Private Sub PageSizeBoxes_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBpagesizex.Leave, TBpagesizey.Leave
        ApplyTypedPageSize()
    End Sub

    ''' <summary>
    ''' Enter commits without leaving the box. SuppressKeyPress stops the keystroke from being
    ''' passed on to the text box.
    ''' </summary>
    Private Sub PageSizeBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TBpagesizex.KeyDown, TBpagesizey.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True
            ApplyTypedPageSize()
        End If
    End Sub

    ''' <summary>
    ''' Validates typed sizes. Each side outside 3 to 99 reverts to its MPCWizMain value. "changed"
    ''' uses a 0.0005 inch tolerance, so "11.0" against 11 counts as unchanged: the boxes are
    ''' rewritten and the method returns. Failures are logged and not raised.
    ''' </summary>
    Private Sub ApplyTypedPageSize()
        If bFinalOptionsInitialized AndAlso Not mSettingPaperSize Then
            Try
                Dim px As Double = Smartstringtodouble(TBpagesizex.Text)
                Dim py As Double = Smartstringtodouble(TBpagesizey.Text)
                If px < MinPageInches OrElse px > MaxPageInches Then px = MPCWizMain.pagesizex
                If py < MinPageInches OrElse py > MaxPageInches Then py = MPCWizMain.pagesizey

                Dim changed As Boolean = (Math.Abs(px - MPCWizMain.pagesizex) > 0.0005) OrElse _
                                         (Math.Abs(py - MPCWizMain.pagesizey) > 0.0005)

                ' Display a dimension combo that matches the page,
                ' falling back to "Custom".
                mSettingPaperSize = True
                Try
                    ' Writes back the accepted values. A typed "2" reverts to the current width.
                    TBpagesizex.Text = CStr(px)
                    TBpagesizey.Text = CStr(py)
                    If changed Then CBPaperSizes.Text = PaperNameForSize(px, py)
                Finally
                    mSettingPaperSize = False
                End Try

                If Not changed Then Exit Sub
                ApplyPageSizeFromBoxes() ' re-clamps to width, saves, redraws

                ' Reflect the combo back to the possibly-clamped, applied
                ' page size so it matches the page.
                mSettingPaperSize = True
                Try
                    CBPaperSizes.Text = PaperNameForSize(MPCWizMain.pagesizex, MPCWizMain.pagesizey)
                Finally
                    mSettingPaperSize = False
                End Try
                ' Persists the displayed name, so the registry name matches the applied size.
                pagedimensions = CBPaperSizes.Text
                Saveregistrysetting("pagedimensions", pagedimensions)
            Catch ex As Exception
                Logerrormessage("E1", "ApplyTypedPageSize")
            End Try
        End If
    End Sub

    ' Map a page size to the matching paper-size combo item, or "Custom".
    Private Function PaperNameForSize(ByVal px As Double, ByVal py As Double) As String
        ' The name returned is used only when it is one of the combo's items. Anything else yields
        ' "Custom", so the combo text set here is always a listed item or "Custom".
        Dim name As String = Getpagedimensionsfromsize(px, py)
        If CBPaperSizes.Items.Contains(name) Then Return name
        Return "Custom"
    End Function

    ''' <summary>
    ''' Sets bNeedtoShowPreview. Once initialized, it sends the boxes' page size to the chart and
    ''' then the up/down's lines per page. It redraws the preview only when the form is visible.
    ''' While hidden on the customtemplate path, it copies the chart's lines per page into the
    ''' up/down and returns without sending anything further.
    ''' </summary>
    Sub Showfinal()
        Dim result As Integer

        FNname = "showfinal"
        Try

            bNeedtoShowPreview = True

            If bFinalOptionsInitialized Then
                Dim px, py As Double
                px = Smartstringtodouble(TBpagesizex.Text)
                py = Smartstringtodouble(TBpagesizey.Text)
                ' The boxes can hold widths of 100 or more after ApplyPageSizeFromBoxes widens the
                ' page. Such sizes are not sent to the chart.
                If py < 100.0# And px < 100# Then
                    objmilestonestemp.setpagesize(px, py)      'set in new "imperial" units
                End If
            End If
            If Me.Visible = False Then
                If LCase(WhichMain) = "customtemplate" Then
                    Dim savedLines As Integer = SmartStringToInt(CStr(objmilestonestemp.getlinesperpage()), 0)
                    ' If the saved value lees in the up/down range, use it.  It possible that
                    ' another block of code will set it to somenhing nonstandard temporarily.
                    If savedLines >= UpdownLinesPerPage.Minimum AndAlso savedLines <= UpdownLinesPerPage.Maximum Then
                        ' This raises ValueChanged, but that handler acts only while visible, and
                        ' this branch runs only while hidden, so no second Showfinal follows.
                        UpdownLinesPerPage.Value = New Decimal(savedLines)
                    End If
                    Exit Sub
                End If

            End If
            ' Value is a Decimal. It is sent to the chart only when it is at or above the
            ' up/down's minimum.
            result = CInt(UpdownLinesPerPage.Value)
            If result >= UpdownLinesPerPage.Minimum Then
                objmilestonestemp.setlinesperpage(result)
            End If
            If Me.Visible = False Then Exit Sub
            ShowPreview3()
        Catch exc As Exception
            Logerrormessage("E1", "showfinal")

        End Try

    End Sub


    Private Sub Helpbutton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim result As Integer = Me.Handle.ToInt32()
        HtmlHelp(result, helpfilename, HH_HELP_CONTEXT, 7)
		
    End Sub

    ''' <summary>
    ''' Maximizes the chart window, opens the chart's logarithmic dialog, then refreshes the
    ''' pictures to show the result.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
        objmilestonestemp.maximizewindow()

        objmilestonestemp.showlogarithmicdialog()

        RefreshPictures()


    End Sub
    ''' <summary>
    ''' Sets the shared help topic before Showthehelp reads it.
    ''' </summary>
    Private Sub HandleHelp()
        HelpTopicName = "Microsoft_Project_Import_-_Let_the_wizard_guide_you.htm"
        MPCWizFns.Showthehelp(Me)
    End Sub
    ''' <summary>
    ''' Saves this page, then picks the previous page from WhichMain. The wizard path goes to the
    ''' chart title page for the two custom-symbology types, and builtin goes there for the five
    ''' listed templates. Other cases go to the add-text page, and customtemplate goes to its own
    ''' page. Any other WhichMain value leaves this form showing.
    ''' </summary>
    Private Sub HandleBack()
        Getfinalsettings()

        wizardpath = WhichMain

        Select Case wizardpath
            Case "wizard"
                If WizardSymbologyType = "ganttbars-customsymbology" Or WizardSymbologyType = "ganttbars-customsymbology2" Then
                    Shownewform(FormWizardChartTitle, Me)
                Else
                    Shownewform(FormWizardAddText, Me)
                End If
            Case "builtin"
                If ptemplatename = "presentationtimeline" Or ptemplatename = "spacesaver" Or ptemplatename = "condensedfinishdates" Or ptemplatename = "scatterchart" Or ptemplatename = "presentationtimeline-angledtext" Then
                    Select Case ptemplatename
                        Case "presentationtimeline"
                        Case "condensedfinishdates"
                        Case "scatterchart"
                        Case "presentationtimeline-angledtext"
                    End Select

                    Shownewform(FormWizardChartTitle, Me)

                Else
                    Shownewform(FormWizardAddText, Me)

                End If
            Case "coded"
                Shownewform(FormWizardAddText, Me)
            Case "customtemplate"
                Shownewform(FormWizardCustomTemplate, Me)


        End Select

    End Sub
    ''' <summary>
    ''' Saves this page before moving to the colour theme page.
    ''' </summary>
    Private Sub HandleNext()
        Getfinalsettings()

        Shownewform(FormWizardColorTheme, Me)

    End Sub
    ''' <summary>
    ''' Hiding first means Showfinal, reached through Getfinalsettings, skips redrawing the preview
    ''' while the final values are saved.
    ''' </summary>
    Private Sub HandleFinish()

        Me.Hide()
        Getfinalsettings()
        MakeMPchart()

    End Sub
    ''' <summary>
    ''' Ends the wizard without calling Getfinalsettings, so nothing from this page is saved.
    ''' </summary>
    Private Sub HandleCancel()
        Me.Hide()
        CleanupAndEnd()
    End Sub
    ''' <summary>
    ''' The TXT handlers forward to the same Handle procedures as the WIZ buttons.
    ''' </summary>
    Private Sub TXTNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        HandleNext()

    End Sub
    Private Sub TXTBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        HandleBack()

    End Sub
    Private Sub TXTHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleHelp()

    End Sub
    Private Sub TXTCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        HandleCancel()


    End Sub
    Private Sub TXTFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleFinish()

    End Sub
    ' Show the schedule's start->end dates so the user knows what range to
    ' type into the magnified-view date pickers.
    Private Sub ShowScheduleDateRange()
        Try
            Dim ps As Date = BrasaFen.MPCMain.ProjectStartDate
            Dim pf As Date = BrasaFen.MPCMain.ProjectFinishDate
            ' An unset Date holds Date.MinValue. The test rejects unset dates, a start of
            ' Date.MaxValue, and a finish before the start. "d" formats in the current culture's
            ' short date.
            If ps > Date.MinValue AndAlso pf > Date.MinValue _
               AndAlso ps < Date.MaxValue AndAlso pf >= ps Then
                ScheduleDateRange.Text = "Schedule date range: " & _
                    Format(ps, "d") & " to " & Format(pf, "d")
            Else
                ScheduleDateRange.Text = "Schedule date range: not known yet"
            End If
        Catch ex As Exception
            Logerrormessage("E1", "ShowScheduleDateRange")
        End Try
    End Sub
    ''' <summary>
    ''' Runs once the form first appears. It fills the date-range label and draws the preview,
    ''' logging any failure under its own code.
    ''' </summary>
    Private Sub FormWizardLayout_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ShowScheduleDateRange()
        Try

            ShowPreview3()

        Catch exc As Exception

            Logerrormessage("E-shown", "FormWizardLayout")
        End Try

    End Sub
    Private Sub HELPBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        HandleHelp()

    End Sub
    Private Sub CANCELBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZCANCELBUTTON.Click

        HandleCancel()


    End Sub
    ''' <summary>
    ''' Nothing happens if ConfirmMakeChart declines. The form is hidden before saving for the same
    ''' reason as in HandleFinish, and then the project and chart objects go to HandleFinishx.
    ''' </summary>
    Private Sub FINISHBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZFINISHBUTTON.Click

        If ConfirmMakeChart(Me) Then
            Me.Hide()
            Getfinalsettings()
            HandleFinishx(objproject, objmilestonestemp)
        End If
    End Sub
    Private Sub BACKBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZBACKBUTTON.Click

        HandleBack()

    End Sub
    Private Sub NEXTBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZNEXTBUTTON.Click

        HandleNext()

    End Sub

    ''' <summary>
    ''' Ignored while hidden, so the value Showfinal sets on its hidden customtemplate path doesn't
    ''' trigger another Showfinal.
    ''' </summary>
    Private Sub UpdownLinesPerPage_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdownLinesPerPage.ValueChanged
        If Me.Visible Then
            MPCWizMain.LinesPerPage = CInt(UpdownLinesPerPage.Value)
            Showfinal()
        End If
    End Sub

    ''' <summary>
    ''' Updates only the shared legend flag and redraws. This handler does not call setlegendheight.
    ''' </summary>
    Private Sub CHKLegend_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHKLegend.CheckedChanged
        If Me.Visible = True Then

            MPCWizMain.iShowLegend = If(CHKLegend.Checked, 1, 0)
            Showfinal()
        End If
    End Sub

    ' ---------- Magnification: save on change, apply while this page is showing


    Private mLoadingMagnify As Boolean
    Private mSeededStart As Date      ' schedule endpoints last used as the
    Private mSeededFinish As Date     ' magnify default range (for re-seeding)
    ''' <summary>
    ''' Restores the magnify controls with mLoadingMagnify set, so their change handlers neither
    ''' save half-loaded values nor redraw. Saved dates come back from the "yyyy-MM-dd" text written
    ''' by SaveMagnify.
    ''' </summary>
    Private Sub LoadMagnify()
		mLoadingMagnify = True
		Try

            ' Show the dates in the current Windows culture's short date format
            ' (e.g. dd/MM/yyyy in the UK, MM/dd/yyyy in the US), with two-digit
            ' days and months.
            Dim shortPattern As String = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
            ' The lookarounds widen only a lone M or d: "M/d/yyyy" becomes "MM/dd/yyyy", while
            ' "MM" and "MMM" are left alone.
            shortPattern = System.Text.RegularExpressions.Regex.Replace(shortPattern, "(?<!M)M(?!M)", "MM")
            shortPattern = System.Text.RegularExpressions.Regex.Replace(shortPattern, "(?<!d)d(?!d)", "dd")
            DTPMagnifyFrom.Format = DateTimePickerFormat.Custom
            DTPMagnifyFrom.CustomFormat = shortPattern
            DTPMagnifyTo.Format = DateTimePickerFormat.Custom
            DTPMagnifyTo.CustomFormat = shortPattern

            CHKMagnify.Checked = Getregistrysettinginteger("magnifyon", "0") = 1
            Dim dFrom As String = Getregistrysetting("magnifyfrom", "")
            Dim dTo As String = Getregistrysetting("magnifyto", "")

            ' No saved range yet: default to today through two months from now.
            ' Otherwise honor the last saved range.
            Me.DTPMagnifyFrom.Value = If(IsDate(dFrom), CDate(dFrom), Date.Today)
            Me.DTPMagnifyTo.Value = If(IsDate(dTo), CDate(dTo), Date.Today.AddMonths(2))
            ' The saved factor text is looked up among the combo items. If it is not found, the
            ' first item is selected.
            Dim idx As Integer = CBMagnifyFactor.Items.IndexOf(Getregistrysetting("magnifyfactor", "2"))
            CBMagnifyFactor.SelectedIndex = If(idx < 0, 0, idx)
            ' Called directly because MagnifyView_Changed, which normally sets the enabled state,
            ' returns early while the guard is set.
            EnableMagnify()
        Catch ex As Exception
            Logerrormessage("E1", "LoadMagnify")
        Finally
            mLoadingMagnify = False
        End Try
    End Sub

    ' While this page is open, keep the magnify range in sync with the
    ' schedule's start and finish, so there's always a valid whole-schedule
    ' range to start from. The user can still narrow it by hand until the
    ' next schedule change.
    Private Sub SeedMagnifyDatesFromProject()
        Try
            Dim ps As Date = BrasaFen.MPCMain.ProjectStartDate
            Dim pf As Date = BrasaFen.MPCMain.ProjectFinishDate
            ' Uses the same validity test as ShowScheduleDateRange. An unknown or inverted
            ' schedule leaves the dates as they are.
            If ps <= Date.MinValue OrElse pf <= Date.MinValue _
                OrElse ps >= Date.MaxValue OrElse pf < ps Then Exit Sub

            ' Only reset when the seeded endpoints have changed, so edits to the
            ' date fields aren't clobbered each time the page is shown.
            If ps = mSeededStart AndAlso pf = mSeededFinish Then Exit Sub
            ' Both fields start as Date.MinValue, so the first valid schedule seen replaces the
            ' range LoadMagnify restored.
            mSeededStart = ps
            mSeededFinish = pf

            ' The guard stops MagnifyDates_Changed from saving after each picker. SaveMagnify runs
            ' once after both are set.
            mLoadingMagnify = True
            Try
                Me.DTPMagnifyFrom.Value = ps.Date
                Me.DTPMagnifyTo.Value = pf.Date
            Finally
                mLoadingMagnify = False
            End Try
            SaveMagnify()
        Catch ex As Exception
            Logerrormessage("E1", "SeedMagnifyDatesFromProject")
        End Try
    End Sub

    ' While this page is showing, track the schedule's start/finish; and, once
    ' the wizard is initialized, show the page size currently in force each
    ' time the page is shown.
    Private Sub Page_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            SeedMagnifyDatesFromProject()
            ' Resends the page size in force to the chart each time the page is shown after
            ' initialization.
            If bFinalOptionsInitialized Then ShowPageSizeInForce(True)
        End If
    End Sub


    ' Display the page size currently in force. Optionally re-apply it to
    ' the chart. Sizes below the minimum are left alone.
    Private Sub ShowPageSizeInForce(ByVal ontothechart As Boolean)
        Try
            Dim px As Double = MPCWizMain.pagesizex
            Dim py As Double = MPCWizMain.pagesizey
            ' For example, 11 by 2.5 leaves the boxes, the combo and the chart untouched.
            If px < MinPageInches OrElse py < MinPageInches Then Exit Sub

            mSettingPaperSize = True
            Try
                TBpagesizex.Text = CStr(px)
                TBpagesizey.Text = CStr(py)
                CBPaperSizes.Text = PaperNameForSize(px, py)   ' may leave "Custom"; no event fire
            Finally
                mSettingPaperSize = False
            End Try
            pagedimensions = CBPaperSizes.Text

            ' Uses the same under-100 limit as Showfinal. Any error from the chart is ignored so
            ' that the boxes stay updated.
            If ontothechart AndAlso px < 100.0R AndAlso py < 100.0R Then
                Try
                    objmilestonestemp.setpagesize(px, py)   ' re-apply
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            Logerrormessage("E1", "ShowPageSizeInForce")
        End Try
    End Sub

    ''' <summary>
    ''' The dates and the factor can be edited only while magnification is checked.
    ''' </summary>
    Private Sub EnableMagnify()
        DTPMagnifyFrom.Enabled = CHKMagnify.Checked
        DTPMagnifyTo.Enabled = CHKMagnify.Checked
        CBMagnifyFactor.Enabled = CHKMagnify.Checked
    End Sub
    Private Sub SaveMagnify()
        Saveregistrysetting("magnifyon", If(CHKMagnify.Checked, "1", "0"))
        ' Dates are stored as "yyyy-MM-dd" whatever the display format. The factor is stored as
        ' text, which LoadMagnify looks up again.
        Saveregistrysetting("magnifyfrom", Format(DTPMagnifyFrom.Value, "yyyy-MM-dd"))
        Saveregistrysetting("magnifyto", Format(DTPMagnifyTo.Value, "yyyy-MM-dd"))
        Saveregistrysetting("magnifyfactor", CBMagnifyFactor.Text)
    End Sub
    ''' <summary>
    ''' Date edits are only saved here. This handler does not redraw the chart.
    ''' </summary>
    Private Sub MagnifyDates_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTPMagnifyFrom.ValueChanged, DTPMagnifyTo.ValueChanged
        If mLoadingMagnify Then Exit Sub
        Try
            SaveMagnify()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A checkbox or factor change saves the settings and updates the enabled state. While visible,
    ''' it applies the magnified range or clears the logarithmic months and resets the view, then
    ''' redraws. Errors from clearing are ignored.
    ''' </summary>
    Private Sub MagnifyView_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKMagnify.CheckedChanged, CBMagnifyFactor.SelectedIndexChanged
        If mLoadingMagnify Then Exit Sub
        Try
            SaveMagnify()
            EnableMagnify()
            If Not Me.Visible Then Exit Sub
            If CHKMagnify.Checked Then
                ApplyMagnifiedRange(objmilestonestemp)
            Else
                Try
                    objmilestonestemp.ClearLogarithmicMonth("all")
                    objmilestonestemp.SetLogarithmicView(0) ' magnify off: lift the chart back to its whole-schedule view
                Catch ex As Exception
                End Try
            End If
            Showfinal()
        Catch ex As Exception
            Logerrormessage("E1", "MagnifyView_Changed")
        End Try
    End Sub
   
    ''' <summary>
    ''' A second Load handler alongside FormFinalOptions_Load. It passes the form itself to
    ''' MakeCard.
    ''' </summary>
    Private Sub FormWizardLayout_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        Call MPCCardStyleD.MakeCard(Me)
    End Sub

End Class

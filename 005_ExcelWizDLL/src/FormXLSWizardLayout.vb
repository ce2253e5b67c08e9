' Provides a wizard page where the user sets the schedule's page size, rows per page, up to three
' title lines, the legend and a magnified date range, pushing each choice to objMilestonesTemp and
' redrawing the preview in Picture2. LoadSettings runs on load and again each time the form
' becomes visible; it reads the stored settings, clamps them and ends with a single
' RefreshPreview. The flags mLoadingLayout and mLoadingMagnify stop the change handlers from
' saving or redrawing while controls are filled from code. mPageX and mPageY hold the last
' committed size, which typed values outside the allowed range fall back to. SaveSettings writes
' everything back before Back, Next or Finish leaves the page.
Imports System.Text.RegularExpressions

''' <summary>
''' Schedule size, rows per page, legend, chart title.
''' </summary>
Public Class FormXLSWizardLayout

    ' ---- Paper sizes --------------
    ' <name>, <page x>, <page y> in inches
    Private mLoadingLayout As Boolean = False
    ''' <summary>
    ''' Each row holds a name, a width and a height in inches, with the longer side as width. The
    ''' metric rows are converted from centimetres, so A4 is 29.7 / 2.54 ≈ 11.69 by 21 / 2.54 ≈
    ''' 8.27. Names must match the combo items exactly, because the combo handler finds a row by
    ''' comparing Entry(0) with CBPaperSizes.Text. The Custom row has empty dimensions, and both
    ''' lookups use Len to tell it apart from a real size.
    ''' </summary>
    Private ReadOnly mPaperSizes As String()() =
    {
        New String() {"Letter Size(11 by 8.5 in)", "11.0", "8.5"},
        New String() {"Legal Size(14 by 8.5 in)", "14.0", "8.5"},
        New String() {"Executive Size(10.75 by 7.25 in)", "10.75", "7.25"},
        New String() {"Ansi B(17 by 11 in)", "17.0", "11.0"},
        New String() {"Ansi C(22 by 27 in)", "22.0", "17.0"},
        New String() {"Ansi D(34 by 22 in)", "34.0", "22.0"},
        New String() {"Ansi E(44 by 34 in)", "44.0", "34.0"},
        New String() {"A4(29.7 by 21 cm)", "11.69", "8.27"},
        New String() {"A3(42 by 29.7 cm)", "16.53", "11.69"},
        New String() {"A2(59.4 by 43 cm)", "23.38", "16.93"},
        New String() {"A1(84.1 by 59.4 cm)", "33.11", "23.38"},
        New String() {"A0(118 by 84.1 cm)", "46.46", "33.11"},
        New String() {"Custom", "", ""}
    }

    ' Custom size typed by the user.  Values below MinPageInches or above
    ' MaxPageInches revert to the last committed size.
    Private mLoadingMagnify As Boolean
    ''' <summary>
    ''' These bounds are applied only to typed sizes in ApplyTypedPageSize; LoadSettings and
    ''' SaveSettings accept any size of at least 1 inch.
    ''' </summary>
    Private Const MinPageInches As Double = 3.0
    Private Const MaxPageInches As Double = 99.0

    ' The schedule page size when the user last committed it.
    Private mPageX As Double = 11.0
    Private mPageY As Double = 8.5

    Private Sub FormXLSWizardLayout_Load(sender As Object,
                                         e As EventArgs) Handles Me.Load
        ' The form is positioned first, then filled from stored settings.
        XLSCommonFunctions.MoveTheFormExcel(Me)
        LoadSettings()
    End Sub

    Private Sub FormXLSWizardLayout_VisibleChanged(sender As Object,
                                                   e As EventArgs) _
                                                   Handles Me.VisibleChanged
        If Me.Visible Then
            ' Records that this page has been shown at least once.
            mLayoutPageVisited = True
            ' Reloading on every show lets values saved by other wizard pages since the last visit
            ' appear here.
            LoadSettings()
            WIZNEXTBUTTON.Visible = (iCoded <> 1)  ' 1 = coded path: no Color Themes page
            ' The buttons are spaced after Next is shown or hidden, so the gap left by a hidden
            ' Next is closed up.
            XLSCardStyle.SpaceButtonsEvenly(WIZBACKBUTTON, WIZCANCELBUTTON,
                                            WIZFINISHBUTTON, WIZNEXTBUTTON)
        End If
    End Sub

    ''' <summary>
    ''' Order matters: LoadMagnify runs under its own flag, and the remaining controls are filled
    ''' with mLoadingLayout set so that their SelectedIndexChanged, ValueChanged and CheckedChanged
    ''' handlers neither save nor redraw halfway through. RefreshPreview sits after the Finally, so
    ''' the preview is drawn once even if loading fails partway.
    ''' </summary>
    Private Sub LoadSettings()
        ' Keep the change handlers quiet while loading.
        mLoadingLayout = True
        ' Load the magnify settings before the preview draws.
        LoadMagnify()
        ' Show the schedule date range
        ShowScheduleDateRange()
        Try
            ' Fill paper sizes dropdown.
            If CBPaperSizes.Items.Count < 1 Then
                For Each PaperSize As String() In mPaperSizes
                    CBPaperSizes.Items.Add(PaperSize(0))
                Next
            End If

            ' Load the main chart title; get the title lines as they
            ' were last stored.
            TBtitle1override.Text = XLSCommonFunctions.DefaultChartTitle()
            TBtitle2override.Text =
                XLSCommonFunctions.Getregistrysetting(
                    "xlscharttitle2", "")
            TBtitle3override.Text =
                Getregistrysetting("xlscharttitle3", "")

            ' Load schedule size and paper size.
            TakePageSizeFromTemplate()
            Dim thissize As Double =
                Smartstringtodouble(
                    Getregistrysetting("pagesizex",
                                       "11.0"))
            Dim thisheight As Double =
                Smartstringtodouble(
                    Getregistrysetting("pagesizey",
                                       "8.5"))
            ' A stored size below 1 inch falls back to Letter landscape; for example, a stored "0"
            ' gives 11 by 8.5.
            If thissize < 1 Then thissize = 11.0
            If thisheight < 1 Then thisheight = 8.5
            TBpagesizex.Text = CStr(thissize)
            TBpagesizey.Text = CStr(thisheight)
            mPageX = thissize
            mPageY = thisheight
            ' Setting the combo text here would normally fire its change handler, but
            ' mLoadingLayout is still set, so the handler exits without overwriting the boxes.
            SelectPaperSizeFor(thissize, thisheight)

            ' Load rows per page.
            Dim newval As Integer =
                XLSCommonFunctions.Getregistrysettinginteger(
                    "linesperpage", "20")
            ' A NumericUpDown throws if Value is set outside Minimum..Maximum, so the stored count
            ' is clamped first; for example, with a Maximum of 60, a stored 500 becomes 60.
            If newval <
               Convert.ToInt32(UpdownLinesPerPage.Minimum) Then
                newval = Convert.ToInt32(UpdownLinesPerPage.Minimum)
            End If
            If newval >
               Convert.ToInt32(UpdownLinesPerPage.Maximum) Then
                newval = Convert.ToInt32(UpdownLinesPerPage.Maximum)
            End If
            UpdownLinesPerPage.Value = newval

            ' Show legend checkbox setting
            CHKLegend.Checked =
                XLSCommonFunctions.Getregistrysettinginteger(
                        "xlsshowlegend",
                        "0") = 1
            ' When the template's finish dates are scattered, the legend is forced off and greyed.
            ' SaveSettings then skips xlsshowlegend, so the user's stored choice remains for
            ' templates where the legend is allowed.
            If XLSCommonFunctions.IsFinishDatesScattered(
                   XLSCommonFunctions.ptemplatename) Then
                CHKLegend.Checked = False
                CHKLegend.Enabled = False
            Else
                CHKLegend.Enabled = True
            End If

        Catch ex As Exception
            ' The remaining steps are skipped after an error, but the Finally still clears the
            ' loading flag so the handlers work again.
            Logerrormessage("E1", "FormXLSWizardLayout.LoadSettings")
        Finally
            ' Loading is done; let the change handlers run again.
            mLoadingLayout = False

        End Try
        RefreshPreview()
    End Sub

    ''' <summary>
    ''' mPageSizeTaken and mPageSizeTemplatePath record which template's size was already copied, so
    ''' a size the user later edits is not overwritten each time the page is shown. A different
    ''' template path copies its size again. Both paths pass through FixedUpText, with Nothing
    ''' treated as "", before they are compared.
    ''' </summary>
    Private Sub TakePageSizeFromTemplate()
        ' When the template chart is open and has a page size, save that
        ' size as the schedule size so the preview matches the template.
        ' Nothing is taken again for a template whose size was already taken.
        Try
            ' With no open chart there is no page size to read.
            If objMilestonesTemp Is Nothing Then Exit Sub
            Dim schedpath As String = FixedUpText(If(mSchedTemplatePath, ""))
            If mPageSizeTaken Then
                If schedpath =
                   FixedUpText(If(mPageSizeTemplatePath, "")) Then
                    Exit Sub
                End If
            End If
            Dim pagewid As Double = Smartstringtodouble(
                    objMilestonesTemp.getpagewidth)
            Dim pagehgt As Double = Smartstringtodouble(
                    objMilestonesTemp.getpageheight)
            ' A width or height below 1 leaves the stored size and the taken flag as they were.
            If pagewid < 1 OrElse pagehgt < 1 Then Exit Sub
            Saveregistrysetting("pagesizex", CStr(pagewid))
            Saveregistrysetting("pagesizey", CStr(pagehgt))
            mPageSizeTaken = True
            mPageSizeTemplatePath = If(mSchedTemplatePath, "")
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSWizardLayout.TakePageSizeFromTemplate")
        End Try
    End Sub

    ''' <summary>
    ''' The regex lookarounds replace only a lone M or d and leave MM, MMM, dd and ddd alone. For
    ''' example, "M/d/yyyy" becomes "MM/dd/yyyy", while "dd.MM.yyyy" is unchanged.
    ''' </summary>
    Private Sub LoadMagnify()
        ' Dates are saved as yyyy-MM-dd no matter what the regional
        ' date format.
        ' The pickers show "short" dates in this region's style.
        mLoadingMagnify = True
        Try
            Dim ShortDateFormat As String =
                System.Globalization.CultureInfo.CurrentCulture.
                    DateTimeFormat.ShortDatePattern
            ' Pad a single month and a single day to two digits.
            ShortDateFormat = Regex.Replace(ShortDateFormat,
                                            "(?<!M)M(?!M)", "MM")
            ShortDateFormat = Regex.Replace(ShortDateFormat,
                                            "(?<!d)d(?!d)", "dd")

            ' Pickers show "short" dates in this region's order.
            DTPMagnifyFrom.Format =
                System.Windows.Forms.DateTimePickerFormat.Custom
            DTPMagnifyFrom.CustomFormat = ShortDateFormat
            DTPMagnifyTo.Format =
                System.Windows.Forms.DateTimePickerFormat.Custom
            DTPMagnifyTo.CustomFormat = ShortDateFormat

            ' Last settings of magnify choices.
            CHKMagnify.Checked =
                XLSCommonFunctions.Getregistrysettinginteger(
                    "magnifyon", "0") = 1
            ' Missing or unparsable dates fall back to today for From and to two months ahead for
            ' To.
            Dim savedfrom As String =
                Getregistrysetting("magnifyfrom", "")
            Dim savedto As String =
                Getregistrysetting("magnifyto", "")

            DTPMagnifyFrom.Value =
                If(IsDate(savedfrom),
                   CDate(savedfrom),
                   Date.Today)
            DTPMagnifyTo.Value =
                If(IsDate(savedto),
                   CDate(savedto),
                   Date.Today.AddMonths(2))

            ' The factor is stored as the combo's text; if that text is not one of the items,
            ' IndexOf returns -1 and the first item is selected instead.
            Dim newindex As Integer =
                CBMagnifyFactor.Items.IndexOf(
                    Getregistrysetting("magnifyfactor",
                                       "2"))
            CBMagnifyFactor.SelectedIndex =
                If(newindex < 0, 0, newindex)
            ' Enable the day pickers only if the Magnify checkbox is checked.
            EnableMagnify()

        Catch ex As Exception
            Logerrormessage("E1", "LoadMagnify")
        Finally
            mLoadingMagnify = False
        End Try
    End Sub

    Private Sub EnableMagnify()
        ' Whether or not the Magnify view checkbox is checked, grey the
        ' From and To day pickers accordingly.
        DTPMagnifyFrom.Enabled = CHKMagnify.Checked
        DTPMagnifyTo.Enabled = CHKMagnify.Checked
        CBMagnifyFactor.Enabled = CHKMagnify.Checked
    End Sub

    ''' <summary>
    ''' Writes all four magnify keys together whenever any magnify control changes, so the on/off
    ''' state, dates and factor are always stored as one set that LoadMagnify reads back.
    ''' SaveSettings does not write them.
    ''' </summary>
    Private Sub SaveMagnify()
        ' Dates as yyyy-MM-dd no matter the regional date format.
        Saveregistrysetting("magnifyon",
                            If(CHKMagnify.Checked, "1", "0"))
        Saveregistrysetting("magnifyfrom",
                            Format(DTPMagnifyFrom.Value, "yyyy-MM-dd"))
        Saveregistrysetting("magnifyto",
                            Format(DTPMagnifyTo.Value, "yyyy-MM-dd"))
        Saveregistrysetting("magnifyfactor",
                            CBMagnifyFactor.Text)
    End Sub

    Private Sub MagnifyDates_Changed(sender As Object,
                                     e As EventArgs) _
                                    Handles DTPMagnifyFrom.ValueChanged,
                                            DTPMagnifyTo.ValueChanged
        ' Changing either the from or the to date saves the magnify
        ' settings at once.
        If mLoadingMagnify OrElse mLoadingLayout Then Exit Sub
        ' Errors are ignored here; unlike MagnifyView_Changed, a date change only saves and
        ' neither reapplies the range nor redraws.
        Try
            SaveMagnify()
        Catch
        End Try
    End Sub


    Private Sub MagnifyView_Changed(sender As Object,
                                    e As EventArgs) _
                                    Handles CHKMagnify.CheckedChanged,
                                            CBMagnifyFactor.SelectedIndexChanged
        ' Checking the Magnify checkbox or changing the number of times.
        If mLoadingMagnify OrElse mLoadingLayout Then Exit Sub
        Try
            SaveMagnify()
            EnableMagnify()
            ' While the page is hidden, the settings are saved and the controls enabled, but the
            ' chart is left untouched and not redrawn.
            If Not Me.Visible Then Exit Sub

            If CHKMagnify.Checked Then
                ' Apply the magnified range now, or clear it when off.
                XLSCommonFunctions.XLSApplyMagnifiedRange(
                        objMilestonesTemp)
            Else
                ' Turning magnify off clears the magnified months for "all" and sets view mode 0.
                ' Failures are ignored, so the preview is still redrawn.
                Try
                    objMilestonesTemp.ClearLogarithmicMonth("all")
                    objMilestonesTemp.SetLogarithmicView(0)
                Catch ex2 As Exception
                End Try
            End If
            XLSCommonFunctions.RefreshXLSPreview(Picture2)
        Catch ex As Exception
            Logerrormessage("E1", "MagnifyView_Changed")
        End Try
    End Sub

    Private Sub ShowScheduleDateRange()
        ' Display the schedule date range.
        Dim earliest As DateTime
        Dim latest As DateTime
        Try
            ' XLSSheetDateSpan fills earliest and latest by reference and returns False when there
            ' are no dates; the "d" format shows them as short dates in the current culture.
            If XLSCommonFunctions.XLSSheetDateSpan(earliest, latest) Then
                ScheduleDateRange.Text = "Schedule date range: " &
                    Format(earliest, "d") & " to " & Format(latest, "d")
            Else
                ScheduleDateRange.Text = "Schedule date range: no dates mapped yet"
            End If
        Catch ex As Exception
            Logerrormessage("E1", "ShowScheduleDateRange")
        End Try
    End Sub

    ''' <summary>
    ''' Sizes are read from the text boxes rather than from mPageX and mPageY, so the preview shows
    ''' whatever the boxes hold. Each call to objMilestonesTemp has its own Try, so one failing
    ''' setter does not stop the others. The final redraw sits outside the outer Try and runs even
    ''' after an error.
    ''' </summary>
    Private Sub RefreshPreview()
        ' Redraw the schedule preview, using the current settings.
        Try
            ' If the values are not valid, leave them alone.
            Dim pagesize As Double =
                    Smartstringtodouble(TBpagesizex.Text)
            Dim pageheight As Double =
                    Smartstringtodouble(TBpagesizey.Text)
            ' Send actual dimensions to the DLL.
            ' Resize page and align the elements.
            If pagesize >= 1 AndAlso
               pageheight >= 1 Then
                Try
                    objMilestonesTemp.setpagesize(pagesize, pageheight)
                Catch
                End Try
            End If
            Dim rowcount As Integer =
                        Convert.ToInt32(UpdownLinesPerPage.Value)
            ' A row count below 3 is not sent, leaving the chart's previous setting in place.
            If rowcount >= 3 Then
                SetLinesPerPageAndFont(rowcount)
            End If

            ' Send the title lines to Milestones Professional.
            Try
                objMilestonesTemp.settitle1(
                    Trim(TBtitle1override.Text))
            Catch
            End Try
            Try
                objMilestonesTemp.settitle2(
                    Trim(TBtitle2override.Text))
            Catch
            End Try
            Try
                objMilestonesTemp.settitle3(
                    Trim(TBtitle3override.Text))
            Catch
            End Try
            Try
                ' Reserve room for the legend, or release it.
                objMilestonesTemp.SetLegendHeight(
                            If(CHKLegend.Checked, 0.75, 0.0))
            Catch
            End Try

        Catch ex As Exception
            Logerrormessage("E1",
                                "FormXLSWizardLayout.RefreshPreview")
        End Try
        XLSCommonFunctions.RefreshXLSPreview(Picture2)
    End Sub

    ''' <summary>
    ''' A row matches only when both dimensions are within 0.01, so orientation counts: 8.5 by 11
    ''' matches no row and shows as Custom. The Custom row is skipped by the Len test. Callers set
    ''' mLoadingLayout first, so the combo change raised by setting Text is ignored.
    ''' </summary>
    Private Sub SelectPaperSizeFor(px As Double,
                                   py As Double)
        ' Show paper size selection, matching dimensions if possible.
        Try
            For Each Entry As String() In mPaperSizes
                If Len(Entry(1)) > 0 AndAlso
                   Math.Abs(Smartstringtodouble(Entry(1)) - px) < 0.01 AndAlso
                   Math.Abs(Smartstringtodouble(Entry(2)) - py) < 0.01 Then
                    CBPaperSizes.Text = Entry(0)
                    Exit Sub
                End If
            Next
            CBPaperSizes.Text = "Custom"
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Choosing a preset copies its dimensions into the boxes and commits them to mPageX and
    ''' mPageY. Choosing Custom leaves the boxes as they are and, if the page is shown, selects the
    ''' width box for typing. The preview is redrawn either way.
    ''' </summary>
    Private Sub CBPaperSizes_SelectedIndexChanged(sender As Object,
                                                  e As EventArgs) _
       Handles CBPaperSizes.SelectedIndexChanged
        ' Ignores changes made from code during loading or by ApplyTypedPageSize.
        If mLoadingLayout Then Exit Sub
        Try
            ' The size of a page.
            Dim pagesize As String = CBPaperSizes.Text
            For Each Entry As String() In mPaperSizes
                If Entry(0) = pagesize Then
                    If Len(Entry(1)) > 0 Then
                        TBpagesizex.Text = Entry(1)
                        TBpagesizey.Text = Entry(2)
                        mPageX = Smartstringtodouble(Entry(1))
                        mPageY = Smartstringtodouble(Entry(2))
                    ElseIf Me.Visible Then
                        ' Custom: highlight the width box so it can be typed.
                        Try
                            TBpagesizex.Focus()
                            TBpagesizex.SelectAll()
                        Catch
                        End Try
                    End If
                    Exit For
                End If
            Next

        Catch ex As Exception
            Logerrormessage("E1",
                            "FormXLSWizardLayout.PaperSizes")
        End Try
        RefreshPreview()
    End Sub

    Private Sub UpdownLinesPerPage_ValueChanged(
                 sender As Object, e As EventArgs) _
                 Handles UpdownLinesPerPage.ValueChanged
        ' Redraws only for user changes on a visible page, not for values set while loading.
        If Not Me.Visible OrElse mLoadingLayout Then Exit Sub
        RefreshPreview()
    End Sub

    Private Sub CHKLegend_CheckedChanged(sender As Object,
                                         e As EventArgs) _
                Handles CHKLegend.CheckedChanged
        If Not Me.Visible OrElse mLoadingLayout Then Exit Sub
        RefreshPreview()
    End Sub

    Private Sub TBtitle_Leave(sender As Object,
                              e As EventArgs) Handles _
        TBtitle1override.Leave,
        TBtitle2override.Leave,
        TBtitle3override.Leave
        ' Titles are pushed to the chart when focus leaves a title box, not on each keystroke.
        If mLoadingLayout Then Exit Sub
        RefreshPreview()
    End Sub

    Private Sub TBpagesizex_Leave(sender As Object,
                                  e As EventArgs) Handles _
            TBpagesizex.Leave,
            TBpagesizey.Leave
        ' Leaving either size box commits the typed size and redraws if it changed.
        ApplyTypedPageSize(True)
    End Sub

    Private Sub TBpagesize_KeyDown(sender As Object,
                                   e As KeyEventArgs) Handles _
                TBpagesizex.KeyDown,
                TBpagesizey.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking Enter handled and suppressing it keeps the key from passing on to the text
            ' box after the size is committed.
            e.Handled = True
            e.SuppressKeyPress = True
            ApplyTypedPageSize(True)
        End If
    End Sub

    ''' <summary>
    ''' For example, with mPageX at 11, typing 120 is out of range and reverts to 11, so nothing
    ''' changes and no redraw happens, although the box is rewritten. Typing 12 is accepted and
    ''' triggers a redraw, and the combo shows Custom because no row is 12 by 8.5. SaveSettings
    ''' passes redraw as False because it reads the boxes right after.
    ''' </summary>
    Private Sub ApplyTypedPageSize(redraw As Boolean)
        ' A custom page size may have been typed.  A value below
        ' MinPageInches or above MaxPageInches reverts to the last
        ' committed size.
        If mLoadingLayout Then Exit Sub
        Dim changed As Boolean = False
        ' Set here so the combo change caused by SelectPaperSizeFor does not run its handler and
        ' overwrite the boxes.
        mLoadingLayout = True
        Try
            Dim newx As Double = Smartstringtodouble(TBpagesizex.Text)
            Dim newy As Double = Smartstringtodouble(TBpagesizey.Text)
            ' An empty or non-number box reverts to the saved size.
            If newx < MinPageInches OrElse newx > MaxPageInches Then
                newx = mPageX
            End If
            If newy < MinPageInches OrElse newy > MaxPageInches Then
                newy = mPageY
            End If
            ' Compared against the old committed size before mPageX and mPageY are overwritten;
            ' 0.0005 absorbs rounding differences from the text round trip.
            changed = (Math.Abs(newx - mPageX) > 0.0005 OrElse
                       Math.Abs(newy - mPageY) > 0.0005)
            TBpagesizex.Text = CStr(newx)
            TBpagesizey.Text = CStr(newy)
            mPageX = newx
            mPageY = newy
            SelectPaperSizeFor(newx, newy)
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSWizardLayout.ApplyTypedPageSize")
        Finally
            mLoadingLayout = False
        End Try

        If changed Then
            If redraw Then RefreshPreview()
        End If
    End Sub


    Public Sub SaveSettings()

        Try
            ' Save the main chart title.
            Saveregistrysetting("charttitle",
                                Trim(TBtitle1override.Text))
            Saveregistrysetting("xlscharttitle2",
                                Trim(TBtitle2override.Text))
            Saveregistrysetting("xlscharttitle3",
                                Trim(TBtitle3override.Text))

            ' Save paper size.
            ApplyTypedPageSize(False)
            Dim pgsize As Double = Smartstringtodouble(TBpagesizex.Text)
            Dim pgheight As Double = Smartstringtodouble(TBpagesizey.Text)
            ' Uses the same 1-inch floor and Letter fallback as LoadSettings.
            If pgsize < 1 Then pgsize = 11.0
            If pgheight < 1 Then pgheight = 8.5

            Saveregistrysetting("pagesizex", CStr(pgsize))
            Saveregistrysetting("pagesizey", CStr(pgheight))
            Saveregistrysetting("pagedimensions", CBPaperSizes.Text)
            Saveregistrysetting("linesperpage", CStr(Convert.ToInt32(UpdownLinesPerPage.Value)))
            ' Skipped while the legend is forced off, so the stored choice survives; see
            ' LoadSettings.
            If CHKLegend.Enabled Then
                Saveregistrysetting(
                    "xlsshowlegend",
                    If(CHKLegend.Checked,
                       "1",
                       "0"))
            End If

        Catch ex As Exception
            Logerrormessage("E1", "FormXLSWizardLayout.SaveSettings")
        End Try
    End Sub

    Private Sub WIZBACKBUTTON_Click(sender As Object,
                                    e As EventArgs) _
                                    Handles WIZBACKBUTTON.Click
        SaveSettings()
        ' When the build came from the wizard, Back goes to the Stoplights page; otherwise it goes
        ' to the AddText page. Each target form is created only when missing or disposed and is
        ' reused otherwise, so its state carries over.
        If XLSCommonFunctions.BuildCameFromWizard() Then
            ' there is no AddText page.
            If FormXLSWizardStoplightsx Is Nothing OrElse
               FormXLSWizardStoplightsx.IsDisposed Then
                FormXLSWizardStoplightsx =
                    New FormXLSWizardStoplights
            End If
            ShowNextXLSForm(FormXLSWizardStoplightsx, Me)
        Else
            If FormXLSWizardAddTextx Is Nothing OrElse
                FormXLSWizardAddTextx.IsDisposed Then
                FormXLSWizardAddTextx =
                    New FormXLSWizardAddText
            End If
            ShowNextXLSForm(FormXLSWizardAddTextx, Me)
        End If

    End Sub

    Private Sub WIZNEXTBUTTON_Click(sender As Object,
                                    e As EventArgs) _
                                    Handles WIZNEXTBUTTON.Click
        SaveSettings()
        ' The Color Themes form is reused unless missing or disposed.
        If FormXLSWizardColorThemex Is Nothing OrElse
           FormXLSWizardColorThemex.IsDisposed Then
            FormXLSWizardColorThemex =
                New FormXLSWizardColorTheme
        End If
        ShowNextXLSForm(FormXLSWizardColorThemex, Me)
    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object,
                                      e As EventArgs) _
                                      Handles WIZFINISHBUTTON.Click

        SaveSettings()
        ' On the coded path, the creation-report preference is read before the chart is built.
        If iCoded = 1 Then
            mReportCodedCreation =
                XLSCommonFunctions.GetShowCreationReportPref()
        End If
        ' The chart is built only if ConfirmSymbolTextOrNotes returns True; otherwise the page
        ' stays open with the settings already saved.
        If ConfirmSymbolTextOrNotes(Me) Then
            Me.Hide()
            MakeChart()
        End If

    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object,
                                      e As EventArgs) _
                                      Handles WIZCANCELBUTTON.Click
        ' Cancel hides the page without saving any settings, then calls QuitIfHost.
        Me.Hide()
        XLSCommonFunctions.QuitIfHost()
    End Sub

    Private Sub TBtitle3override_TextChanged(sender As Object,
                                             e As EventArgs) _
                                             Handles TBtitle3override.TextChanged

    End Sub

    Private Sub FormXLSWizardLayout_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        ' A second handler for the same Load event applies the card styling to the form.
        XLSCardStyle.MakeCard(Me)

    End Sub
End Class

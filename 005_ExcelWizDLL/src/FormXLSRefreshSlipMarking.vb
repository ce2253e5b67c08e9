Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
'''The refresh form's "Slip marking options" dialog: how to mark, on the chart, a symbol
'''whose date changed. The choices are to highlight changed dates, to give the moved symbol
'''another toolbox symbol and/or colour, to leave an anchor symbol joined by a connector, to
'''leave a baseline symbol at the old date, or only to report the change; optionally limited
'''to one date field.
'''
'''The symbol pickers draw the chart's own toolbox pictures; the colour uses the palette
'''window. All settings are saved by the ok button and read back when the form is shown.
'''</summary>
Partial Public Class FormXLSRefreshSlipMarking
    Private Shared mInstance As FormXLSRefreshSlipMarking

    Private mLoading As Boolean = False

    '  date-field choices: label, then the value it's stored as ("any" is every date field)
    Private ReadOnly mDateFields As String()() = {
        New String() {"Any date field", "any"}, New String() {"Start", "start"},
        New String() {"Finish", "finish"}, New String() {"Baseline Start", "baselinestart"},
        New String() {"Baseline Finish", "baselinefinish"}, New String() {"Actual Start", "actualstart"},
        New String() {"Actual Finish", "actualfinish"}, New String() {"Date1", "date1"}, New String() {"Date2", "date2"},
        New String() {"Date3", "date3"}, New String() {"Date4", "date4"}, New String() {"Date5", "date5"}}

    Public Shared ReadOnly Property Instance As FormXLSRefreshSlipMarking
        Get
            ' The ok and cancel buttons only hide the form, so one instance and its controls live
            ' on between showings; a new one is made only once that instance has been disposed.
            If mInstance Is Nothing OrElse mInstance.IsDisposed Then mInstance = New FormXLSRefreshSlipMarking
            Return mInstance
        End Get
    End Property

    Private Sub FormXLSRefreshSlipMarking_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' While this is set, VisibleChanged and the action buttons' CheckedChanged skip their
        ' work, so half-filled controls are never read.
        mLoading = True
        Try
            ' apply the card style to the form
            XLSCardStyle.MakeCard(Me)
            ' Enter runs the ok handler and so saves; Escape runs cancel, which saves nothing.
            Me.AcceptButton = WIZFINISHBUTTON
            Me.CancelButton = WIZCANCELBUTTON

            ' the drop-downs only take a choice from their list
            CBDateField.DropDownStyle = ComboBoxStyle.DropDownList
            CBNewSymbol.DropDownStyle = ComboBoxStyle.DropDownList
            CBDateField.Items.Clear()
            For Each dateField As String() In mDateFields
                CBDateField.Items.Add(dateField(0))
            Next
            '  the symbol pickers draw the chart's own toolbox pictures
            XLSToolboxSymbols.ToolboxSymbolSetupCombo(CBNewSymbol, "(keep the symbol)", 0)
            ToolTip1.SetToolTip(CBNewSymbol, "The toolbox symbol a restyled symbol becomes, or the one that marks the old date for a baseline. The pictures are the chart's own toolbox.")
            XLSToolboxSymbols.ToolboxSymbolSetupCombo(CBAnchorSymbol, "(keep the symbol)", 0)
            XLSToolboxSymbols.ToolboxConnectorSetupCombo(CBAnchorConnector, 1)
            ToolTip1.SetToolTip(CBAnchorSymbol, "The toolbox symbol that stays at the old date as the anchor. Keep the symbol to use the moved symbol's own type.")
            ToolTip1.SetToolTip(CBAnchorConnector, "The toolbox connector (bar) drawn from the anchor to the moved symbol.")
            ToolTip1.SetToolTip(PictureColorPicker, "Click to choose the color for a restyled symbol or an anchor. Leave it as is to keep the symbol's color.")
            PictureColorPicker.Cursor = Cursors.Hand
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1", "FormXLSRefreshSlipMarking.Load")
        Finally
            mLoading = False
        End Try

        ' This runs after the Finally has cleared the flag, and even if setup failed;
        ' RestoreSettings sets the flag itself.
        RestoreSettings()
    End Sub

    Private Sub FormXLSRefreshSlipMarking_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' Each re-showing reloads the stored settings, so edits left by a cancel are dropped.
        If Me.Visible AndAlso Not mLoading Then RestoreSettings()
    End Sub

    Private Sub RestoreSettings()
        mLoading = True
        Try
            ' Only a stored 1 checks the box; any other number leaves it clear.
            CHKHighlight.Checked = (XLSCommonFunctions.Getregistrysettinginteger("RefreshOpt_highlightChanged", "0") = 1)

            ' An empty or unknown action falls back to report, the same default SaveSettings
            ' writes.
            Dim action As String = LCase(Trim(XLSCommonFunctions.Getregistrysetting("RefreshOpt_slipAction", "report")))
            Select Case action
                Case "restyle" : RBRestyle.Checked = True
                Case "anchor" : RBAnchorAndAddConnector.Checked = True
                Case "baseline" : RBMakeBaselineWithSlip.Checked = True
                Case Else : RBDateChangeAndReport.Checked = True
            End Select

            Dim dateField As String = XLSCommonFunctions.FixedUpText(XLSCommonFunctions.Getregistrysetting("RefreshOpt_slipDateField", "any"))
            ' A stored field that matches no entry leaves "Any date field" selected.
            CBDateField.SelectedIndex = 0
            For f As Integer = 0 To mDateFields.Length - 1
                If mDateFields(f)(1) = dateField Then
                    CBDateField.SelectedIndex = f
                    Exit For
                End If
            Next

            '  the symbol pickers: load the pictures from the chart's toolbox
            XLSToolboxSymbols.ToolboxSymbolLoadImages(CBNewSymbol.ItemHeight - 6, RefreshChartObject())
            CBNewSymbol.Invalidate()
            Dim newType As Integer = XLSCommonFunctions.Getregistrysettinginteger("RefreshOpt_slipNewSymbol", "0")
            ' Stored types 1 to 64 are used as the item index, so item 0 must stay "(keep the
            ' symbol)". For example, 5 selects item 5, while 0 or 70 selects item 0.
            CBNewSymbol.SelectedIndex = If(newType >= 1 AndAlso newType <= 64, newType, 0)
            XLSToolboxSymbols.ToolboxConnectorLoadImages(CBAnchorConnector.ItemHeight - 6, RefreshChartObject())
            CBAnchorSymbol.Invalidate()
            CBAnchorConnector.Invalidate()
            Dim anchorType As Integer = XLSCommonFunctions.Getregistrysettinginteger("RefreshOpt_slipAnchorSymbol", "0")
            CBAnchorSymbol.SelectedIndex = If(anchorType >= 1 AndAlso anchorType <= 64, anchorType, 0)
            Dim anchorConnector As Integer = XLSCommonFunctions.Getregistrysettinginteger("RefreshOpt_slipAnchorConnector", "1")
            ' Connectors are stored from 1 but listed from 0. A stored 3 selects item 2, and
            ' anything outside 1 to 32 selects item 0.
            CBAnchorConnector.SelectedIndex = If(anchorConnector >= 1 AndAlso anchorConnector <= 32, anchorConnector - 1, 0)

            '  the chosen symbol colour, from the palette; default is the symbol's own colour
            Dim colourArgb As Integer = XLSCommonFunctions.Getregistrysettinginteger("RefreshOpt_slipColorArgb", "0")
            ' An ARGB of 0 means "keep the symbol's colour" and is shown as SystemColors.Control,
            ' which SaveSettings treats as the same default.
            PictureColorPicker.BackColor = If(colourArgb = 0, SystemColors.Control, Color.FromArgb(colourArgb))
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1", "FormXLSRefreshSlipMarking.RestoreSettings")
        Finally
            mLoading = False
        End Try

        EnableForChoice()
    End Sub

    '  grey out the options that don't apply to the chosen action
    Private Sub EnableForChoice()
        Try
            CBNewSymbol.Enabled = RBRestyle.Checked OrElse RBMakeBaselineWithSlip.Checked
            CBAnchorSymbol.Enabled = RBAnchorAndAddConnector.Checked
            CBAnchorConnector.Enabled = RBAnchorAndAddConnector.Checked
            PictureColorPicker.Enabled = RBRestyle.Checked OrElse RBAnchorAndAddConnector.Checked OrElse RBMakeBaselineWithSlip.Checked
        Catch
        End Try
    End Sub

    Private Sub Action_CheckedChanged(sender As Object, e As EventArgs) Handles RBDateChangeAndReport.CheckedChanged, RBRestyle.CheckedChanged, RBAnchorAndAddConnector.CheckedChanged, RBMakeBaselineWithSlip.CheckedChanged
        ' During a restore, EnableForChoice runs once at the end instead of after each change.
        If Not mLoading Then EnableForChoice()
    End Sub

    '  the chart object to read the toolbox from: the live refresh chart when we have it,
    '  else the last remembered chart
    Private Function RefreshChartObject() As Object
        Try
            ' The live refresh chart is preferred. Otherwise GetObject opens the remembered file,
            ' but only if it passes the chart-path check. Any failure gives Nothing.
            If XLSCommonFunctions.objMilestonesTemp IsNot Nothing Then Return XLSCommonFunctions.objMilestonesTemp
            Dim chartFileName As String = Trim(XLSCommonFunctions.Getregistrysetting("refreshmilestonesfilename", ""))
            If Len(chartFileName) > 0 AndAlso XLSCommonFunctions.IsMilestonesChartPath(chartFileName) Then Return GetObject(chartFileName)
        Catch
        End Try
        Return Nothing
    End Function

    Private Sub CBNewSymbol_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CBNewSymbol.DrawItem
        XLSToolboxSymbols.ToolboxSymbolDrawItem(CBNewSymbol, e)
    End Sub

    Private Sub CBAnchorSymbol_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CBAnchorSymbol.DrawItem
        XLSToolboxSymbols.ToolboxSymbolDrawItem(CBAnchorSymbol, e)
    End Sub

    Private Sub CBAnchorConnector_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CBAnchorConnector.DrawItem
        XLSToolboxSymbols.ToolboxConnectorDrawItem(CBAnchorConnector, e)
    End Sub

    '  pick the symbol colour from the palette; no result (cancel) leaves the picker alone.
    '  Leave it at the default to keep the symbol's colour
    Private Sub PictureColorPicker_Click(sender As Object, e As EventArgs) Handles PictureColorPicker.Click
        Try
            Dim chosen As Color? = XLSColorPalette.Pick(PictureColorPicker, PictureColorPicker.BackColor, RefreshChartObject())
            ' No value means the palette was left without a choice.
            If chosen.HasValue Then PictureColorPicker.BackColor = chosen.Value
        Catch
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' The checks run in order, so a later checked button wins; if none is checked,
            ' "report" is kept.
            Dim action As String = "report"
            If Me.RBRestyle.Checked Then action = "restyle"
            If Me.RBAnchorAndAddConnector.Checked Then action = "anchor"
            If Me.RBMakeBaselineWithSlip.Checked Then action = "baseline"
            If Me.RBDateChangeAndReport.Checked Then action = "report"
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_slipAction", action)
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_highlightChanged", If(Me.CHKHighlight.Checked, "1", "0"))

            Dim selectedIndex As Integer = Me.CBDateField.SelectedIndex
            ' When no date field is selected (index -1), "any" is saved.
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_slipDateField", If(selectedIndex >= 0, mDateFields(selectedIndex)(1), "any"))

            '  the chosen toolbox symbols, or 0 to keep the symbol's own
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_slipNewSymbol", CStr(If(Me.CBNewSymbol.SelectedIndex > 0, Me.CBNewSymbol.SelectedIndex, 0)))
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_slipAnchorSymbol", CStr(XLSToolboxSymbols.ToolboxSymbolChosen(Me.CBAnchorSymbol)))
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_slipAnchorConnector", CStr(XLSToolboxSymbols.ToolboxConnectorChosen(Me.CBAnchorConnector)))
            ' A picked colour equal to SystemColors.Control is saved as the default too.
            If Me.PictureColorPicker.BackColor = SystemColors.Control Then        '  the default: keep the symbol's own colour
                XLSCommonFunctions.Saveregistrysetting("RefreshOpt_slipColorArgb", "0")
                XLSCommonFunctions.Saveregistrysetting("RefreshOpt_slipColor", "0")
            Else
                Dim chosenColour As Color = Me.PictureColorPicker.BackColor
                XLSCommonFunctions.Saveregistrysetting("RefreshOpt_slipColorArgb", CStr(chosenColour.ToArgb()))
                ' RGB packs the colour as R + G*256 + B*65536, without alpha. Pure red is saved as
                ' 255 here, and as ARGB -65536 above.
                XLSCommonFunctions.Saveregistrysetting("RefreshOpt_slipColor", CStr(RGB(chosenColour.R, chosenColour.G, chosenColour.B)))
            End If
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1", "FormXLSRefreshSlipMarking.SaveSettings")
        End Try

    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        SaveSettings()
        ' DialogResult is set before hiding, so the caller sees OK only after the settings have
        ' been written.
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

End Class

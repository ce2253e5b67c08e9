''' <summary>
''' Collects the user's choice of how slipped dates are handled and stores it in registry settings:
''' one of four actions, the date field to watch, replacement and anchor toolbox symbols, a
''' connector, a colour and a highlight flag. Load fills the combos and then RestoreSettings copies
''' the saved values into the controls. EnableForChoice turns on only the controls the chosen action
''' uses. Finish writes everything through SaveSettings and hides the form with OK, while Cancel
''' hides it without saving. The shared mLoading flag keeps the event handlers from reacting while
''' the code itself is setting controls.
''' </summary>
Public Class FormRefreshSlipMarking

    ''' <summary>
    ''' True while Load or RestoreSettings is setting controls, so Action_CheckedChanged does
    ''' nothing and VisibleChanged does not restore a second time.
    ''' </summary>
    Private mLoading As Boolean = False
    ''' <summary>
    ''' Each row pairs the display text with the key saved under "slipdatefield". Row order equals
    ''' CBDateField's item order, so combo index i maps to mDateFields(i). Row 0 ("any") is the
    ''' fallback.
    ''' </summary>
    Private ReadOnly mDateFields As String()() = {
        New String() {"Any date field", "any"},
        New String() {"Start", "start"},
        New String() {"Finish", "finish"},
        New String() {"Baseline Start", "baselinestart"},
        New String() {"Baseline Finish", "baselinefinish"},
        New String() {"Actual Start", "actualstart"},
        New String() {"Actual Finish", "actualfinish"},
        New String() {"Date1", "date1"},
        New String() {"Date2", "date2"},
        New String() {"Date3", "date3"},
        New String() {"Date4", "date4"},
        New String() {"Date5", "date5"}
    }


    Private Sub FormRefreshSlipMarking_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mLoading = True
        Try
            MoveTheForm(Me)

            ' DropDownList prevents typed text, so SelectedIndex is the only way a value is chosen
            ' and it maps back to a table row or toolbox entry.
            CBDateField.DropDownStyle = ComboBoxStyle.DropDownList
            CBNewSymbol.DropDownStyle = ComboBoxStyle.DropDownList

            CBDateField.Items.Clear()
            For Each field In mDateFields
                CBDateField.Items.Add(field(0))
            Next

            'WHAT A SLIP BECOMES - chart's toolbox - blank means keep it unchanged
            ToolboxSymbolSetupCombo(CBNewSymbol, "(keep the symbol)", 0)
            ToolTip1.SetToolTip(CBNewSymbol, "The toolbox symbol a restyled symbol becomes, or the one that marks the old date for a baseline. The pictures are the chart's own toolbox.")

            'ANCHOR + NEW SYMBOL - ANCHOR AND CONNECTOR - chart's toolbox - blank symbol means keep it
            ToolboxSymbolSetupCombo(CBAnchorSymbol, "(keep the symbol)", 0)
            ToolboxConnectorSetupCombo(CBAnchorConnector, 1)
            ToolTip1.SetToolTip(CBAnchorSymbol, "The toolbox symbol that stays at the old date as the anchor. Keep the symbol to use the moved symbol's own type.")
            ToolTip1.SetToolTip(CBAnchorConnector, "The toolbox connector (bar) drawn from the anchor to the moved symbol.")

            ToolTip1.SetToolTip(PictureColorPicker, "Click to choose the color for a restyled symbol or an anchor. Leave it as is to keep the symbol's color.")
            PictureColorPicker.Cursor = Cursors.Hand
        Catch ex As Exception
            ' A setup failure is only logged. Finally still clears mLoading, and RestoreSettings
            ' runs regardless.
            Logerrormessage("E1", "FormRefreshSlipMarking.Load")
        Finally
            mLoading = False
        End Try
        ' Runs after the combos are filled, so the saved indices have items to select.
        RestoreSettings()
    End Sub

    Private Sub FormRefreshSlipMarking_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Reshowing the hidden form reloads the saved values, so edits left after Cancel are
        ' dropped.
        If Me.Visible AndAlso Not mLoading Then RestoreSettings()
    End Sub

    Private Sub RestoreSettings()
        mLoading = True
        Try
            ' Checked only when the stored integer is exactly 1.
            CHKHighlight.Checked = (Getregistrysettinginteger("highlightchangeddates", "0") = 1)

            ' Appending "" turns Nothing into an empty string before Trim and LCase. For example,
            ' "Restyle " becomes "restyle". An empty or unknown value falls to the report action.
            Dim action As String = LCase(Trim(Getregistrysetting("slipaction", "report") & ""))
            Select Case action
                Case "restyle"
                    RBRestyle.Checked = True
                Case "anchor"
                    RBAnchorAndAddConnector.Checked = True
                Case "baseline"
                    RBMakeBaselineWithSlip.Checked = True
                Case Else
                    RBDateChangeAndReport.Checked = True
            End Select

            ' The saved key must equal a second-column entry exactly; with no match, index 0 ("Any
            ' date field") stays selected.
            Dim savedField As String = FixedUpText(Getregistrysetting("slipdatefield", "any") & "")
            CBDateField.SelectedIndex = 0
            For i As Integer = 0 To mDateFields.Length - 1
                If mDateFields(i)(1) = savedField Then
                    CBDateField.SelectedIndex = i
                    Exit For
                End If
            Next

            ' Symbol pictures are sized to the item height minus 6 and taken from the current
            ' chart object; Invalidate redraws the list with them.
            ToolboxSymbolLoadImages(CBNewSymbol.ItemHeight - 6, RefreshChartObject())
            CBNewSymbol.Invalidate()
            Dim newSymbol As Integer = Getregistrysettinginteger("slipnewsymbol", "0")
            ' A stored value from 1 to 64 is used directly as the index; 0 or anything out of
            ' range selects index 0.
            CBNewSymbol.SelectedIndex = If(newSymbol >= 1 AndAlso newSymbol <= 64, newSymbol, 0)

            ToolboxConnectorLoadImages(CBAnchorConnector.ItemHeight - 6, RefreshChartObject())
            ' CBAnchorSymbol gets no image load of its own here; it is drawn by
            ' ToolboxSymbolDrawItem like CBNewSymbol.
            CBAnchorSymbol.Invalidate()
            CBAnchorConnector.Invalidate()
            Dim anchorSymbol As Integer = Getregistrysettinginteger("slipanchorsymbol", "0")
            CBAnchorSymbol.SelectedIndex = If(anchorSymbol >= 1 AndAlso anchorSymbol <= 64, anchorSymbol, 0)
            Dim anchorConnector As Integer = Getregistrysettinginteger("slipanchorconnector", "1")
            ' The connector is stored 1-based and the combo is 0-based: stored 3 selects index 2,
            ' and a value outside 1 to 32 selects index 0.
            CBAnchorConnector.SelectedIndex = If(anchorConnector >= 1 AndAlso anchorConnector <= 32, anchorConnector - 1, 0)

            Dim colorSaved As Integer = Getregistrysettinginteger("slipcolorargb", "0")
            ' Stored 0 means no colour was picked and shows the default control colour;
            ' SaveSettings writes 0 back in that case.
            PictureColorPicker.BackColor = If(colorSaved = 0, SystemColors.Control, Color.FromArgb(colorSaved))
        Catch ex As Exception
            Logerrormessage("E1", "FormRefreshSlipMarking.RestoreSettings")
        Finally
            mLoading = False
        End Try
        ' Called after mLoading is cleared, because the radio handlers skipped their own call
        ' during the restore.
        EnableForChoice()
    End Sub

    Private Sub EnableForChoice()
        Try
            ' The new symbol serves restyle and baseline, the anchor controls serve only anchor,
            ' and the colour serves every action except report.
            CBNewSymbol.Enabled = RBRestyle.Checked OrElse RBMakeBaselineWithSlip.Checked
            CBAnchorSymbol.Enabled = RBAnchorAndAddConnector.Checked
            CBAnchorConnector.Enabled = RBAnchorAndAddConnector.Checked
            PictureColorPicker.Enabled = RBRestyle.Checked OrElse RBAnchorAndAddConnector.Checked OrElse RBMakeBaselineWithSlip.Checked
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Action_CheckedChanged(sender As Object, e As EventArgs) Handles RBDateChangeAndReport.CheckedChanged, RBRestyle.CheckedChanged, RBAnchorAndAddConnector.CheckedChanged, RBMakeBaselineWithSlip.CheckedChanged
        ' Ignores the CheckedChanged events raised while RestoreSettings sets the radio buttons.
        If mLoading Then Exit Sub
        EnableForChoice()
    End Sub

    ''' <summary>
    ''' Prefers objmilestones and otherwise returns objmilestonestemp, which callers receive as is,
    ''' even if it is Nothing.
    ''' </summary>
    Private Function RefreshChartObject() As Object
        Try
            If objmilestones IsNot Nothing Then Return objmilestones
            Return objmilestonestemp
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub CBNewSymbol_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CBNewSymbol.DrawItem
        ToolboxSymbolDrawItem(CBNewSymbol, e)
    End Sub

    Private Sub CBAnchorSymbol_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CBAnchorSymbol.DrawItem
        ToolboxSymbolDrawItem(CBAnchorSymbol, e)
    End Sub

    Private Sub CBAnchorConnector_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CBAnchorConnector.DrawItem
        ToolboxConnectorDrawItem(CBAnchorConnector, e)
    End Sub

    Private Sub PictureColorPicker_Click(sender As Object, e As EventArgs) Handles PictureColorPicker.Click
        Try
            ' Pick returns a nullable colour; no value leaves the current colour unchanged.
            Dim picked As Color? = MPCColorPalette.Pick(PictureColorPicker, PictureColorPicker.BackColor, RefreshChartObject())
            If picked.HasValue Then PictureColorPicker.BackColor = picked.Value
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' Later checks override earlier ones, and "report" remains when no button is checked.
            Dim action As String = "report"
            If RBRestyle.Checked Then action = "restyle"
            If RBAnchorAndAddConnector.Checked Then action = "anchor"
            If RBMakeBaselineWithSlip.Checked Then action = "baseline"
            If RBDateChangeAndReport.Checked Then action = "report"
            Saveregistrysetting("slipaction", action)
            Saveregistrysetting("highlightchangeddates", If(CHKHighlight.Checked, "1", "0"))

            Dim index As Integer = CBDateField.SelectedIndex
            ' An index of -1 saves "any", matching the restore fallback.
            Saveregistrysetting("slipdatefield", If(index >= 0, mDateFields(index)(1), "any"))

            ' Index 0 is saved as 0, which RestoreSettings maps back to index 0.
            Saveregistrysetting("slipnewsymbol", CStr(If(CBNewSymbol.SelectedIndex > 0, CBNewSymbol.SelectedIndex, 0)))
            Saveregistrysetting("slipanchorsymbol", CStr(ToolboxSymbolChosen(CBAnchorSymbol)))
            Saveregistrysetting("slipanchorconnector", CStr(ToolboxConnectorChosen(CBAnchorConnector)))

            ' An untouched picker still shows the control colour, so both colour keys get 0.
            If PictureColorPicker.BackColor = SystemColors.Control Then
                Saveregistrysetting("slipcolorargb", "0")
                Saveregistrysetting("slipcolor", "0")
            Else
                Dim picked As Color = PictureColorPicker.BackColor
                Saveregistrysetting("slipcolorargb", CStr(picked.ToArgb()))
                ' "slipcolorargb" keeps the full ARGB value, alpha included, and "slipcolor" keeps
                ' the VB RGB form with red in the low byte: pure red (255,0,0) is saved as 255.
                Saveregistrysetting("slipcolor", CStr(RGB(picked.R, picked.G, picked.B)))
            End If
        Catch ex As Exception
            Logerrormessage("E1", "FormRefreshSlipMarking.SaveSettings")
        End Try
    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        SaveSettings()
        ' The result is set before hiding, so the caller can read OK after Hide returns.
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' A separate handler on the same Load event, applying MakeCard to the form.
    ''' </summary>
    Private Sub FormRefreshSlipMarking_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        MakeCard(Me)
    End Sub

End Class

' Lets the user choose and edit the symbol settings for one custom construct, whose slot number
' comes from WhichCustomConstructSymbol and is clamped to at least 1. The settings are held in
' shared CC* arrays indexed by that slot. On load and whenever the form is shown again, it moves
' next to FormXLSCustomConstructsx, fills the combos with the sheet's field names, and copies the
' slot's saved values into the controls. Finish writes the controls back into the arrays, while
' Cancel and the title-bar close discard the edits; all three hide this form and show the parent
' again. The form is hidden and reused rather than closed.
Imports System.Windows.Forms

Public Class FormXLSCustomConstructChooseSymbol
    ''' <summary>
    ''' Stays False until the first load has filled the controls, so the shape handler does not
    ''' react to values set during that first fill.
    ''' </summary>
    Private mInitialized As Boolean

    ''' <summary>
    ''' Combos must be filled before PopulateFromConstruct, because FieldInCombo checks saved names
    ''' against the combo items.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        PositionNextToParent()
        PopulateCombos()
        PopulateFromConstruct()
        mInitialized = True
    End Sub

    ''' <summary>
    ''' A hidden form raises no Load when shown again, so this handler refreshes the field list and
    ''' the slot values each time it becomes visible.
    ''' </summary>
    Private Sub Form_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            PositionNextToParent()
            PopulateCombos()
            PopulateFromConstruct()
        End If
    End Sub

    Private Sub Form_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        PositionNextToParent()
    End Sub

    ''' <summary>
    ''' Places the form 10 pixels right of and below the parent; any failure, such as the parent
    ''' being unavailable, is ignored.
    ''' </summary>
    Private Sub PositionNextToParent()
        Try
            Me.Left = FormXLSCustomConstructsx.Left + 10
            Me.Top = FormXLSCustomConstructsx.Top + 10
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PopulateCombos()
        Try
            ' Presumably sets Lastcol, the upper bound of the column loop below.
            XLSCommonFunctions.RetrieveRange()

            CBcustomSymbolText1.Items.Clear()
            CBcustomSymbolText2.Items.Clear()
            CBcustomSymbolText3.Items.Clear()
            CBcustomsymbolnote.Items.Clear()
            ' "none" is always the first item, so a field can be cleared and an empty saved value
            ' still matches.
            CBcustomSymbolText1.Items.Add("none")
            CBcustomSymbolText2.Items.Add("none")
            CBcustomSymbolText3.Items.Add("none")
            CBcustomsymbolnote.Items.Add("none")

            For c As Integer = 1 To Lastcol
                Dim s As String = XLSCommonFunctions.GetFieldName(c)
                ' Columns with blank headers are skipped, so the combo index need not match the
                ' column number.
                If Len(Trim(s)) > 0 Then
                    CBcustomSymbolText1.Items.Add(s)
                    CBcustomSymbolText2.Items.Add(s)
                    CBcustomSymbolText3.Items.Add(s)
                    CBcustomsymbolnote.Items.Add(s)
                End If
            Next

            CBDateField.Items.Clear()
            CBDateField.Items.Add("none")
            ' Date choices are a fixed list and do not depend on the sheet.
            For Each dateName As String In New String() {
                "Start", "Finish", "Baseline Start", "Baseline Finish", "Actual Start", "Actual Finish",
                "Date1", "Date2", "Date3", "Date4", "Date5"}
                CBDateField.Items.Add(dateName)
            Next

        Catch ex As Exception
            Logerrormessage("E1", "FormXLSCustomConstructChooseSymbol.PopulateCombos")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True if the saved name is usable: if it is blank or "none", or if it matches a combo
    ''' item after both pass through FixedUpText. For example, a saved " Cost " is trimmed to "Cost"
    ''' and is accepted only if a column heading matches it.
    ''' </summary>
    Private Function FieldInCombo(ByVal cb As ComboBox, ByVal saved As String) As Boolean
        Dim v As String = Trim(saved)
        If Len(v) < 1 OrElse FixedUpText(v) = "none" Then Return True
        For Each item As Object In cb.Items
            If FixedUpText(CStr(item)) = FixedUpText(v) Then Return True
        Next
        Return False
    End Function

    Private Sub PopulateFromConstruct()
        Dim c As Integer = WhichCustomConstructSymbol
        If c < 1 Then c = 1
        Try
            Try
                Dim oldImage As System.Drawing.Image = SymbolImage.Image
                ' The old image is disposed only after the new one is assigned, so the picture box
                ' never holds a disposed image; disposing also frees the file that Image.FromFile
                ' keeps open.
                SymbolImage.Image = System.Drawing.Image.FromFile(SymbolBitmapNames(CCSymShape(c)))
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Catch ex As Exception
            End Try
            Try
                ' Out-of-range shape numbers make the assignment throw, and this is ignored, so
                ' the up-down keeps its earlier value. After the first load this assignment also
                ' fires the shape handler.
                UpdownCustomSymbolShape.Value = CCSymShape(c)
            Catch ex As Exception
            End Try

            CBDateField.Text = CCDateField(c)

            ' Saved field names no longer found among the sheet headings are reset to "none" in
            ' the shared arrays themselves, not only in the display.
            If Not FieldInCombo(CBcustomSymbolText1, CCSymText1(c)) Then CCSymText1(c) = "none"
            If Not FieldInCombo(CBcustomSymbolText2, CCSymText2(c)) Then CCSymText2(c) = "none"
            If Not FieldInCombo(CBcustomSymbolText3, CCSymText3(c)) Then CCSymText3(c) = "none"
            If Not FieldInCombo(CBcustomsymbolnote, CCSymbolNote(c)) Then CCSymbolNote(c) = "none"
            CBcustomSymbolText1.Text = CCSymText1(c)
            CBFixedText.Checked = (CCSymFixed1(c) = 1)
            TBLine1.Text = If(CCSymFixedText1(c), "")
            ' Called after loading both the checkbox and the text, so the enabled states match the
            ' saved fixed-text flag.
            ApplyFixedTextState()
            CBcustomSymbolText2.Text = CCSymText2(c)
            CBcustomSymbolText3.Text = CCSymText3(c)
            CBcustomsymbolnote.Text = CCSymbolNote(c)

            CHKSetPercentComplete.Checked = (CCPercentComplete(c) = 1)
            CHKshowsymbolnote.Checked = (CCSymShowNote(c) = 1)

            ' A stored level of 6 means no override. Only -3 to 3 switch the override on. For
            ' example, 2 checks the box, sets the up-down to 2 and shows "Middle +2", while 6
            ' leaves it unchecked and the label reads "Default".
            Dim level As Integer = CCLevel(c)
            If level = 6 OrElse level > 3 OrElse level < -3 Then
                CHKoverrideLevel.Checked = False
            Else
                CHKoverrideLevel.Checked = True
                Try
                    UpDownOverrideLevel.Value = level
                Catch ex As Exception
                End Try
            End If
            UpDownOverrideLevel.Enabled = CHKoverrideLevel.Checked
            ' Runs after the checkbox is set, so it replaces any "Toolbox level" text that
            ' CheckedChanged wrote.
            Setlevellabel(level)

            UpdateSymbolTypeLabel(CCSymShape(c))
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSCustomConstructChooseSymbol.PopulateFromConstruct")
        End Try
    End Sub

    Private Sub UpdateSymbolTypeLabel(ByVal symbolnumber As Integer)
        Try
            Dim s As String = CCMilestonesObject.gettoolboxsymbolproperty(symbolnumber, "Usage")
            LabelSymbolType.Text = "Type: " & s
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Labels levels -5 to 5 relative to the middle; any other value, including the 6 that means no
    ''' override, shows "Default".
    ''' </summary>
    Public Sub Setlevellabel(currentsymbollevel As Integer)
        Try
            Select Case currentsymbollevel
                Case 0
                    LabelOverride.Text = "Middle"
                Case 1
                    LabelOverride.Text = "Middle +1"
                Case 2
                    LabelOverride.Text = "Middle +2"
                Case 3
                    LabelOverride.Text = "Middle +3"
                Case 4
                    LabelOverride.Text = "Middle +4"
                Case 5
                    LabelOverride.Text = "Middle +5"
                Case -1
                    LabelOverride.Text = "Middle -1"
                Case -2
                    LabelOverride.Text = "Middle -2"
                Case -3
                    LabelOverride.Text = "Middle -3"
                Case -4
                    LabelOverride.Text = "Middle -4"
                Case -5
                    LabelOverride.Text = "Middle -5"
                Case Else
                    LabelOverride.Text = "Default"
            End Select

        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "FormXLSCustomConstructChooseSymbol")
        End Try
    End Sub

    Private Sub UpdownCustomSymbolShape_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles UpdownCustomSymbolShape.ValueChanged
        ' Skipped during the first load, because PopulateFromConstruct already loads the image and
        ' the type label.
        If Not mInitialized Then Return
        Try
            Dim sym As Integer = Convert.ToInt32(UpdownCustomSymbolShape.Value)
            Dim oldImage As System.Drawing.Image = SymbolImage.Image
            SymbolImage.Image = System.Drawing.Image.FromFile(SymbolBitmapNames(sym))
            If oldImage IsNot Nothing Then oldImage.Dispose()
            UpdateSymbolTypeLabel(sym)
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSCustomConstructChooseSymbol - ShapeValueChanged")
        End Try
    End Sub

    Private Sub CHKoverrideLevel_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKoverrideLevel.CheckedChanged
        If CHKoverrideLevel.Checked Then
            UpDownOverrideLevel.Enabled = True
            LabelLevel.Visible = False
            LabelOverride.Visible = True
        Else
            UpDownOverrideLevel.Enabled = False
            LabelOverride.Visible = False
            LabelLevel.Visible = True
            ' This text is not visible, because LabelOverride is hidden in this branch.
            LabelOverride.Text = "Toolbox level"
        End If
    End Sub

    Private Sub UpDownOverrideLevel_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles UpDownOverrideLevel.ValueChanged
        Setlevellabel(Convert.ToInt32(UpDownOverrideLevel.Value))
    End Sub

    ''' <summary>
    ''' Fixed text and the first field are exclusive: when the box is checked, only the text box is
    ''' enabled.
    ''' </summary>
    Private Sub ApplyFixedTextState()
        Try
            TBLine1.Enabled = CBFixedText.Checked
            CBcustomSymbolText1.Enabled = Not CBFixedText.Checked
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CBFixedText_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CBFixedText.CheckedChanged
        ApplyFixedTextState()
    End Sub

    ''' <summary>
    ''' Writes every control back to the current slot; the override level is stored only when
    ''' checked, and otherwise the slot gets 6.
    ''' </summary>
    Private Sub HANDLEOK()
        Dim c As Integer = WhichCustomConstructSymbol
        If c < 1 Then c = 1

        CCDateField(c) = CBDateField.Text
        CCSymText1(c) = CBcustomSymbolText1.Text
        CCSymFixed1(c) = If(CBFixedText.Checked, 1, 0)
        ' Fixed text is trimmed before saving, but field names are saved as shown.
        CCSymFixedText1(c) = Trim(TBLine1.Text)
        CCSymText2(c) = CBcustomSymbolText2.Text
        CCSymText3(c) = CBcustomSymbolText3.Text
        CCSymbolNote(c) = CBcustomsymbolnote.Text
        CCSymShowNote(c) = If(CHKshowsymbolnote.Checked, 1, 0)
        CCSymShape(c) = Convert.ToInt32(UpdownCustomSymbolShape.Value)
        CCPercentComplete(c) = If(CHKSetPercentComplete.Checked, 1, 0)
        If CHKoverrideLevel.Checked Then
            CCLevel(c) = Convert.ToInt32(UpDownOverrideLevel.Value)
        Else
            CCLevel(c) = 6
        End If

        Me.Hide()
        ReturnToParent()
    End Sub

    Private Sub ReturnToParent()
        ' The parent is created again if it has been closed, so the user always returns to a live
        ' parent window.
        If FormXLSCustomConstructsx Is Nothing OrElse FormXLSCustomConstructsx.IsDisposed Then
            FormXLSCustomConstructsx = New FormXLSCustomConstructs()
        End If
        ' Refreshes the parent before showing it, so it reflects any values just saved.
        FormXLSCustomConstructsx.UpdateSymbolsAndBarsCustomConstruct()
        FormXLSCustomConstructsx.Show()
    End Sub

    Private Sub WIZFINISHBUTTON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WIZFINISHBUTTON.Click
        HANDLEOK()
    End Sub

    Private Sub HandleTitleBarClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only closes started by the user are turned into a hide, which keeps this instance for
        ' reuse; other close reasons go ahead normally.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
            ReturnToParent()
        End If
    End Sub

    ''' <summary>
    ''' Leaves the shared arrays as they were, apart from any field names already reset to "none"
    ''' when the form was filled.
    ''' </summary>
    Private Sub WIZCANCELBUTTON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WIZCANCELBUTTON.Click
        Me.Hide()
        ReturnToParent()
    End Sub

    Private Sub FormXLSCustomConstructChooseSymbol_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        ' A second Load handler that applies the card styling to the form.
        Call XLSCardStyle.MakeCard(Me)
    End Sub

End Class

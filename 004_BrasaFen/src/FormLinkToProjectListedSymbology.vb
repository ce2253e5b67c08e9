' Lets the user choose how listed project tasks are drawn as symbols: a symbology type, a status
' field, optional start and finish text lines and notes, and either an optimized layout or a
' toolbox row picked by hand. Load copies saved registry values and shared globals into the
' controls. Changing the symbology combo rebuilds the status-field list and enables only the text
' controls that type uses. OK copies the controls back into shared globals, saves the symbology
' index and status field to the registry, hides this form and shows FormLinkToProjectTasks. Cancel
' only swaps the forms back.
Imports BrasaFen

Public Class FormLinkToProjectListedSymbology
    ''' <summary>
    ''' Runs on every activation, not only the first, so MoveTheForm is applied each time the form
    ''' regains focus.
    ''' </summary>
    Private Sub FormTagTaskListedSymbology_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        MoveTheForm(Me)
    End Sub
    Private Sub FormTagTaskListedSymbology_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim registryValueName As String
        registryValueName = "iAddSymbology"
        Dim defaultsetting As String
        defaultsetting = "1"
        ' The default is passed as the string "1" and converted by Getregistrysettinginteger.
        iAddSymbology = Getregistrysettinginteger(registryValueName, defaultsetting)

        ' Each text-line and note combo shows "none" when nothing has been saved under its name.
        CBStartSymbolTextLine1.Text = Getregistrysetting("StartSymbolTextLine1", "none")
        CBStartSymbolTextLine2.Text = Getregistrysetting("StartSymbolTextLine2", "none")
        CBStartSymbolTextLine3.Text = Getregistrysetting("StartSymbolTextLine3", "none")
        CBFinishSymbolTextLine1.Text = Getregistrysetting("FinishSymbolTextLine1", "none")
        CBFinishSymbolTextLine2.Text = Getregistrysetting("FinishSymbolTextLine2", "none")
        CBFinishSymbolTextLine3.Text = Getregistrysetting("FinishSymbolTextLine3", "none")
        CBStartSymbolNote.Text = Getregistrysetting("StartSymbolNote", "none")
        CBFinishSymbolNote.Text = Getregistrysetting("FinishSymbolNote", "none")
        Dim storedStatusField As String
        ' Kept in a local so it can be restored after Setthestatusfieldcontrol resets the combo
        ' text.
        storedStatusField = Getregistrysetting("statusdatefield", "%complete")
        CBStatusField.Text = storedStatusField
        CBStatusField.Text = statusdatefield
        ' The registry holds a 1-based index and the combo is 0-based, so a stored "1" selects the
        ' first item; OK saves SelectedIndex + 1 to match. If the index changes,
        ' SelectedIndexChanged fires here and rebuilds the status list.
        CBsymbology.SelectedIndex = Getregistrysettinginteger("symbologytypeindex", "1") - 1
        ' SetCheckBoxValue gets both the checkbox and the setting name; its return becomes the
        ' shared TagSymbolTextAndNotes flag, which OK later reads back from the same checkbox.
        TagSymbolTextAndNotes = SetCheckBoxValue(CHKTagSymbolTextAndNotes, "TagSymbolTextAndNotes")
        'set up the symbology radio buttons
        If (iOptimizeSymbology = 1) Then
            ' Setting Checked raises CheckedChanged, so the toolbox properties and control
            ' visibility are applied from here as well.
            RBoptimizesymbology2.Checked = True
        Else
            RBpicksymbology.Checked = True
        End If
        ' The checkbox mirrors the shared global (1 means checked); the registry is not read for
        ' it.
        If (iSetIndividualPercentComplete = 1) Then
            CHKSetIndivPercent.CheckState = CheckState.Checked
        Else
            CHKSetIndivPercent.CheckState = CheckState.Unchecked
        End If

        Try
            ' Rows outside 1 to 32 fall back to 1, so a stored 0 or 40 shows row 1 and never
            ' indexes ComboBitmapNames out of that range.
            Toolbox_Row = Getregistrysettinginteger("Toolbox_Row", "1")
            If (Toolbox_Row < 1 Or
    Toolbox_Row > 32) Then
                Toolbox_Row = 1
            End If
            UpdownToolbox1.Value = Toolbox_Row
            ' Loaded directly because ValueChanged fires only when the value actually changes,
            ' e.g. when the stored row equals the control's current value.
            PICComboRow1.Image = System.Drawing.Bitmap.FromFile(ComboBitmapNames(Toolbox_Row))
        Catch ex As Exception
            Dim msg As String
' Any failure in this block is logged with code "E2" and loading continues with the status-field
' setup below.
N0020:      msg = "E2"
            Call Logerrormessage(msg, "TagTaskListedSymbology_Load")
        End Try
        ' This runs last because it clears the status list and resets the status text to "Date1"
        ' or "% Complete" for the chosen symbology, so the stored status field is put back after it.
        Setthestatusfieldcontrol()
        CBStatusField.Text = storedStatusField
    End Sub

    ''' <summary>
    ''' Fires both when this option is checked and when it is cleared, e.g. when the other option is
    ''' picked. Checked sets the toolbox size from the IsComboToolbox property: 0 gives a standard
    ''' toolbox with 16 rows and 16 connector rows, anything else a combo toolbox of 32. It then
    ''' hides and disables the manual row picker and its symbol labels.
    ''' </summary>
    Private Sub RBoptimizesymbology2_CheckedChanged(sender As Object, e As EventArgs) Handles RBoptimizesymbology2.CheckedChanged
        If (RBoptimizesymbology2.Checked) Then
            ' CInt throws if the property value is not numeric.
            If (CInt(objMilestonesLinking.getmiscproperty("IsComboToolbox")) = 0) Then
                objMilestonesLinking.settoolboxproperty("standard", 16)
                objMilestonesLinking.settoolboxproperty("ConnectorRows", 16)
            Else
                objMilestonesLinking.settoolboxproperty("combo", 32)
            End If

            ' The global changes at once, before OK, and HANDLEOK sets it again from the radio
            ' button.
            iOptimizeSymbology = 1
            Label13.Enabled = False
            UpdownToolbox1.Enabled = False
            PICComboRow1.Enabled = False


            Label13.Enabled = False
            UpdownToolbox1.Enabled = False
            PICComboRow1.Enabled = False
            UpdownToolbox1.Visible = False
            PICComboRow1.Visible = False
            Label6.Visible = False
            Label7.Visible = False
            Labelsymbol1type.Visible = False
            Labelsymbol2type.Visible = False
            Labellevelstart.Visible = False
            Labellevelfinish.Visible = False
            Labellevelstart.Enabled = False
            Label13.Visible = False
            Labellevelfinish.Enabled = False
            Labelsymbol1type.Enabled = False
            Labelsymbol2type.Enabled = False
        Else
            ' Clearing this option restores the row picker, its image and the symbol type and
            ' level labels.
            iOptimizeSymbology = 0

            Label13.Enabled = True
            UpdownToolbox1.Enabled = True
            PICComboRow1.Enabled = True

            Label13.Enabled = True
            UpdownToolbox1.Enabled = True
            PICComboRow1.Enabled = True

            UpdownToolbox1.Visible = True
            PICComboRow1.Visible = True

            Labellevelstart.Enabled = True
            Labellevelfinish.Enabled = True
            Labelsymbol1type.Enabled = True
            Labelsymbol2type.Enabled = True
            Label6.Visible = True
            Label7.Visible = True
            Labelsymbol1type.Visible = True
            Labelsymbol2type.Visible = True
            Labellevelstart.Visible = True
            Labellevelfinish.Visible = True
            Label13.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Both arrays have 41 slots and slot 0 is unused. The percent list holds three percent fields
    ''' then Number1 to Number20 (slots 1 to 23); the date list holds Date1 to Date20 then Finish1
    ''' to Finish10 (slots 1 to 30). Index 8 or 11 loads the 30 date entries and shows "Date1".
    ''' Every other index loads the 23 percent entries and shows "% Complete", even at index 12 or
    ''' above, where the combo is disabled.
    ''' </summary>
    Sub Setthestatusfieldcontrol()
        Dim v3statuslist As String()
        ReDim v3statuslist(40)
        Dim v2statuslist As String()
        ReDim v2statuslist(40)
        Dim i As Integer
        CBStatusField.Items.Clear()
        Labelstatusfield.Visible = False
        CHKSetIndivPercent.Visible = True
        v3statuslist(1) = "% Complete"
        v3statuslist(2) = "% Work Complete"
        v3statuslist(3) = "Physical % Complete"
        For i = 1 To 20
            v3statuslist(3 + i) = "Number" & i
        Next
        For i = 1 To 20
            v2statuslist(i) = "Date" & i
        Next
        For i = 1 To 10
            v2statuslist(20 + i) = "Finish" & i
        Next i
        CBStatusField.Enabled = True
        CHKSetIndivPercent.Enabled = True
        ' The checks run in order on a control state that was first reset to enabled, so each
        ' index only switches things off.
        If (CBsymbology.SelectedIndex >= 12) Then
            Labelstatusfield.Visible = False
            CHKSetIndivPercent.Visible = False
            CBStatusField.Enabled = False
            CHKSetIndivPercent.Enabled = False
        End If
        ' Index 9 hides the checkbox and disables the combo, but leaves the checkbox enabled.
        If (CBsymbology.SelectedIndex = 9) Then
            Labelstatusfield.Visible = False
            CHKSetIndivPercent.Visible = False
            CBStatusField.Enabled = False
        End If
        If (CBsymbology.SelectedIndex = 5) Then
            Labelstatusfield.Visible = False
            CHKSetIndivPercent.Visible = False
            CBStatusField.Enabled = False
            CHKSetIndivPercent.Enabled = False
        End If
        If (CBsymbology.SelectedIndex = 8 Or CBsymbology.SelectedIndex = 11) Then
            Labelstatusfield.Visible = False
            CHKSetIndivPercent.Visible = False
            Labelstatusfield.Visible = True
            For i = 1 To 30
                CBStatusField.Items.Add(v2statuslist(i))
            Next

            CBStatusField.Text = "Date1"
            CHKSetIndivPercent.Enabled = False
        Else
            For i = 1 To 23
                CBStatusField.Items.Add(v3statuslist(i))
            Next
            CBStatusField.Text = "% Complete"
        End If
    End Sub

    ''' <summary>
    ''' The status list is rebuilt before the text controls are set.
    ''' </summary>
    Private Sub CBsymbology_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBsymbology.SelectedIndexChanged
        Setthestatusfieldcontrol()
        SettheSymbolTextcontrols()
    End Sub
    ''' <summary>
    ''' Starting with everything enabled makes the result depend only on the current index. Indexes
    ''' above 11 disable all eight controls; 0 and 6 disable the start set, 1 the finish set, 5
    ''' both; the rest leave all enabled.
    ''' </summary>
    Sub SettheSymbolTextcontrols()
        'Disable the text and note controls that the chosen symbology does not use
        CBStartSymbolTextLine1.Enabled = True
        CBStartSymbolTextLine2.Enabled = True
        CBStartSymbolTextLine3.Enabled = True
        CBStartSymbolNote.Enabled = True
        CBFinishSymbolTextLine1.Enabled = True
        CBFinishSymbolTextLine2.Enabled = True
        CBFinishSymbolTextLine3.Enabled = True
        CBFinishSymbolNote.Enabled = True
        If (CBsymbology.SelectedIndex > 11) Then
            CBStartSymbolTextLine1.Enabled = False
            CBStartSymbolTextLine2.Enabled = False
            CBStartSymbolTextLine3.Enabled = False
            CBStartSymbolNote.Enabled = False
            CBFinishSymbolTextLine1.Enabled = False
            CBFinishSymbolTextLine2.Enabled = False
            CBFinishSymbolTextLine3.Enabled = False
            CBFinishSymbolNote.Enabled = False
            Exit Sub
        End If
        Select Case CBsymbology.SelectedIndex

            Case 0 'milestone finish
                CBStartSymbolTextLine1.Enabled = False
                CBStartSymbolTextLine2.Enabled = False
                CBStartSymbolTextLine3.Enabled = False
                CBStartSymbolNote.Enabled = False

            Case 1 'milestone start
                CBFinishSymbolTextLine1.Enabled = False
                CBFinishSymbolTextLine2.Enabled = False
                CBFinishSymbolTextLine3.Enabled = False
                CBFinishSymbolNote.Enabled = False

            Case 5 'bar bs+bf
                CBStartSymbolTextLine1.Enabled = False
                CBStartSymbolTextLine2.Enabled = False
                CBStartSymbolTextLine3.Enabled = False
                CBStartSymbolNote.Enabled = False
                CBFinishSymbolTextLine1.Enabled = False
                CBFinishSymbolTextLine2.Enabled = False
                CBFinishSymbolTextLine3.Enabled = False
                CBFinishSymbolNote.Enabled = False

            Case 6 'bar f with slip
                CBStartSymbolTextLine1.Enabled = False
                CBStartSymbolTextLine2.Enabled = False
                CBStartSymbolTextLine3.Enabled = False
                CBStartSymbolNote.Enabled = False

        End Select
    End Sub

    ''' <summary>
    ''' Each toolbox row holds a start and a finish symbol, so row r uses entries 2r-1 and 2r; row 3
    ''' reads entries 5 and 6 of symbolusagetypes and symbollevel.
    ''' </summary>
    Private Sub UpdownToolbox1_ValueChanged(sender As Object, e As EventArgs) Handles UpdownToolbox1.ValueChanged
        Try
            Dim toolboxRow As Integer
            Dim startindex As Integer
            Dim finishindex As Integer
            toolboxRow = UpdownToolbox1.Value
            startindex = toolboxRow * 2 - 1
            finishindex = toolboxRow * 2
            Dim previousImage As System.Drawing.Image = PICComboRow1.Image
            PICComboRow1.Image = System.Drawing.Bitmap.FromFile(ComboBitmapNames(toolboxRow))
            ' The old image is disposed only after the new one is assigned, so the picture box
            ' never shows a disposed image.
            If (previousImage IsNot Nothing) Then
                previousImage.Dispose()
            End If
            Labelsymbol1type.Text = symbolusagetypes(startindex)
            Labelsymbol2type.Text = symbolusagetypes(finishindex)
            Labellevelstart.Text = symbollevel(startindex)
            Labellevelfinish.Text = symbollevel(finishindex)

        Catch ex As Exception
            Dim msg As String
' Errors are logged as "E1" and the labels keep their previous text.
N0010:      msg = "E1"
            Call Logerrormessage(msg, "tagtasks_toolbox1_change")
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same steps as HANDLEOK.
    ''' </summary>
    Private Sub BTNOK_Click(sender As Object, e As EventArgs)

        Toolbox_Row = UpdownToolbox1.Value
        If (RBoptimizesymbology2.Checked) Then
            iOptimizeSymbology = 1
        Else
            iOptimizeSymbology = 0
        End If

        Dim typeindex As Integer
        typeindex = CBsymbology.SelectedIndex + 1
        Call Saveregistrysetting("symbologytypeindex", CStr(typeindex))
        symbologytypeindex = typeindex
        TagSymbolTextAndNotes = Getcheckboxvalue(CHKTagSymbolTextAndNotes, "TagSymbolTextAndNotes")

        If (CHKSetIndivPercent.CheckState = CheckState.Checked) Then
            iSetIndividualPercentComplete = 1
        Else
            iSetIndividualPercentComplete = 0
        End If

        statusdatefield = FixedUpText(CBStatusField.Text)
        Call Saveregistrysetting("statusdatefield", statusdatefield)


        StartSymbolTextLine1 = FixedUpText(CBStartSymbolTextLine1.Text)
        StartSymbolTextLine2 = FixedUpText(CBStartSymbolTextLine2.Text)
        StartSymbolTextLine3 = FixedUpText(CBStartSymbolTextLine3.Text)
        StartSymbolNoteField = FixedUpText(CBStartSymbolNote.Text)
        FinishSymbolTextLine1 = FixedUpText(CBFinishSymbolTextLine1.Text)
        FinishSymbolTextLine2 = FixedUpText(CBFinishSymbolTextLine2.Text)
        FinishSymbolTextLine3 = FixedUpText(CBFinishSymbolTextLine3.Text)
        FinishSymbolNoteField = FixedUpText(CBFinishSymbolNote.Text)
        Me.Hide()

        FormLinkToProjectTasks.Show()

    End Sub


    ''' <summary>
    ''' Returns without saving; only values the handlers above have already set on globals stay
    ''' changed.
    ''' </summary>
    Private Sub BTNCancel_Click(sender As Object, e As EventArgs)
        Me.Hide()
        FormLinkToProjectTasks.Show()
    End Sub

    Private Sub BTNHelp_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Saves nothing to the registry or the text-line globals. iOptimizeSymbology may already have
    ''' been changed by RBoptimizesymbology2_CheckedChanged.
    ''' </summary>
    Private Sub HANDLECANCEL()
        Me.Hide()
        FormLinkToProjectTasks.Show()
    End Sub
    ''' <summary>
    ''' Only the symbology index and the status field are written to the registry. Toolbox_Row, the
    ''' option flags and the eight text fields go to shared globals only. Each text passes through
    ''' FixedUpText before it is stored. The form is hidden rather than closed, so the same instance
    ''' and its control values remain for the next display.
    ''' </summary>
    Private Sub HANDLEOK()
        Toolbox_Row = UpdownToolbox1.Value
        If (RBoptimizesymbology2.Checked) Then
            iOptimizeSymbology = 1
        Else
            iOptimizeSymbology = 0
        End If

        Dim typeindex As Integer
        ' Converts back to the 1-based index that Load expects, e.g. SelectedIndex 8 is saved as
        ' "9".
        typeindex = CBsymbology.SelectedIndex + 1
        Call Saveregistrysetting("symbologytypeindex", CStr(typeindex))
        symbologytypeindex = typeindex
        ' Reads the flag back from the checkbox that Load set through SetCheckBoxValue.
        TagSymbolTextAndNotes = Getcheckboxvalue(CHKTagSymbolTextAndNotes, "TagSymbolTextAndNotes")
        If (CHKSetIndivPercent.CheckState = CheckState.Checked) Then
            iSetIndividualPercentComplete = 1
        Else
            iSetIndividualPercentComplete = 0
        End If
        statusdatefield = FixedUpText(CBStatusField.Text)
        Call Saveregistrysetting("statusdatefield", statusdatefield)

        StartSymbolTextLine1 = FixedUpText(CBStartSymbolTextLine1.Text)
        StartSymbolTextLine2 = FixedUpText(CBStartSymbolTextLine2.Text)
        StartSymbolTextLine3 = FixedUpText(CBStartSymbolTextLine3.Text)
        StartSymbolNoteField = FixedUpText(CBStartSymbolNote.Text)
        FinishSymbolTextLine1 = FixedUpText(CBFinishSymbolTextLine1.Text)
        FinishSymbolTextLine2 = FixedUpText(CBFinishSymbolTextLine2.Text)
        FinishSymbolTextLine3 = FixedUpText(CBFinishSymbolTextLine3.Text)
        FinishSymbolNoteField = FixedUpText(CBFinishSymbolNote.Text)
        Me.Hide()

        FormLinkToProjectTasks.Show()

    End Sub

    Private Sub CHKSetIndivPercent_CheckedChanged(sender As Object, e As EventArgs) Handles CHKSetIndivPercent.CheckedChanged
    End Sub

    ''' <summary>
    ''' The wizard OK and Cancel buttons are the wired entry points; both route to the shared
    ''' handlers.
    ''' </summary>
    Private Sub WIZBUTTONOK_Click(sender As Object, e As EventArgs) Handles WIZBUTTONOK.Click
        HANDLEOK()
    End Sub

    Private Sub WIZBUTTONCANCEL_Click(sender As Object, e As EventArgs) Handles WIZBUTTONCANCEL.Click
        HANDLECANCEL()
    End Sub

    ''' <summary>
    ''' A second Load handler, separate from the settings load, that passes the form to MakeCard.
    ''' </summary>
    Private Sub FormLinkToProjectListedSymbology_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        Call MakeCard(Me)
    End Sub
End Class

' Lets the user choose which tasks a refresh appends to the chart, where they are placed and how
' they are styled. Choices are read from registry settings on load and written back on Finish.
' Each time the form becomes visible, PresetFromChart can override them for a coded
' symbols-and-bars chart. The radio handlers and EnableSymbologyControls keep the enabled controls
' consistent, and the two row combo boxes mirror each other. Close, Cancel and a valid Finish
' return control to FormRefreshscreen.
Imports BrasaFen

Public Partial Class FormAppendTasks
    ''' <summary>
    ''' Hides this form and opens the custom symbology form; this is only possible while custom
    ''' symbology is checked, because EnableSymbologyControls disables the button otherwise.
    ''' </summary>
    Private Sub BTNCustomize_Click(sender As Object, e As EventArgs) Handles BTNCustomize.Click
        Me.Hide()
        FormCustomConstructs.Show()
    End Sub
    ''' <summary>
    ''' Fills the flag list with Flag1 to Flag20, then adds enterprise flag names from the shared
    ''' array at indices 1 to nEnterpriseFlagFields. SelectionFlag is shown only when it is longer
    ''' than four characters: "Flag3" is kept, while an empty or short value shows "All tasks".
    ''' </summary>
    Public Sub Addenterprisefieldstoflaglistcontrol()
        Dim istartEnterpriseItem, icounter As Int32
        Dim tempstr As String
        Me.CBFlagged.Items.Clear()
        For icounter = 1 To 20
            ' Trim is needed because Str puts a leading sign space on positive numbers, so Str(3)
            ' is " 3" and the item becomes "Flag3".
            tempstr = "Flag" & Trim(Str(icounter))
            Me.CBFlagged.Items.Add(tempstr)
        Next
        If (nEnterpriseFlagFields > 0) Then
            istartEnterpriseItem = 1
            For iarraycounter = istartEnterpriseItem To nEnterpriseFlagFields
                tempstr = EnterpriseFlagFieldNames(iarraycounter)
                Me.CBFlagged.Items.Add(tempstr)
            Next
        End If
        If (Len(SelectionFlag) > 4) Then
            CBFlagged.Text = SelectionFlag
        Else
            CBFlagged.Text = "All tasks"
        End If
    End Sub
    Private Sub FormAppendOptions_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        FormRefreshscreen.Show()
        Me.Hide()

    End Sub
    ''' <summary>
    ''' The flag list is filled before the stored AppendFlag is applied, so the stored text replaces
    ''' the default text set while filling. If MoveTheForm fails, the error is logged and loading
    ''' continues.
    ''' </summary>
    Private Sub FormAppendOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim icount As Integer
        Dim strlistitem As String
        Addenterprisefieldstoflaglistcontrol()
        AppendFlag = Getregistrysetting("AppendFlag", "Flag 1")
        WizardSymbologyType = Getregistrysetting("WizardSymbologyType", "Gantt bars - current")
        AppendFlag = GetFullUpperCaseText(AppendFlag, AppendFlag)
        Me.CBFlagged.Text = AppendFlag
        Try
            MoveTheForm(Me)
        Catch ex As Exception
            Logerrormessage("E1", "frmAppendOptions_Load")
        End Try
        'get current registry settings
        IAppendAllTasks = Getregistrysettinginteger("IAppendAllTasks", "1")
        ' Any stored value other than 1 selects flag mode and enables the flag list.
        If IAppendAllTasks = 1 Then
            RBAppendAllTasks.Checked = True
            CBFlagged.Enabled = False
        Else
            RBAppendTasksWithFlag.Checked = True
            CBFlagged.Enabled = True
        End If
        ' Only a stored 1 means merge on a specified row; any other value appends at the bottom.
        iAppendMergeMode = Getregistrysettinginteger("iAppendMergeMode", "0")
        If (iAppendMergeMode = 1) Then
            RBAddorMergeonSpecifiedRow.Checked = True
            Me.CBMilestonesRowToAppend.Enabled = True
        Else
            RBAppendAtBottom.Checked = True
            Me.CBMilestonesRowToAppend.Enabled = False
        End If
        Me.CBMilestonesRowToAppend.Items.Clear()
        AppendSymbologyRowNumberfield = Getregistrysetting("AppendSymbologyRowNumberfield", "number1")
        AppendSymbologyRowNumberfield = GetFullUpperCaseText(AppendSymbologyRowNumberfield, "Number 1")
        ' The shared coded-chart symbology field is normalized here; PresetFromChart later reads
        ' it again.
        codedsymbolsandbarsSymbology = GetFullUpperCaseText(codedsymbolsandbarsSymbology, "Number 2")
        CBSymbologyRowField.Items.Clear()
        ' The thirty entries "Number 1" to "Number 30" go into both row lists, so either list can
        ' show the other's value.
        For icount = 1 To 30
            strlistitem = "Number " & icount
            CBMilestonesRowToAppend.Items.Add(strlistitem)
            CBSymbologyRowField.Items.Add(strlistitem)
        Next icount

        ' Setting one list's text already copies it to the other through RowField_TextChanged;
        ' setting both keeps the lists equal even while the guard flag is set.
        Me.CBMilestonesRowToAppend.Text = AppendSymbologyRowNumberfield
        Me.CBSymbologyRowField.Text = AppendSymbologyRowNumberfield
        ' A stored 0 selects the Project-field symbology; any other value selects custom
        ' symbology.
        If Getregistrysettinginteger("iAppendSymbologyMode", "1") = 0 Then
            Me.RBUseTheseFieldsForSymbology.Checked = True
        Else
            Me.RBUseCustomSymbology.Checked = True
        End If
        Me.CBsymbologyfield.Text = GetFullUpperCaseText(Getregistrysetting("AppendSymbologyField", "number2"), "Number 2")
        Me.CBToolboxrow.Text = GetFullUpperCaseText(Getregistrysetting("AppendToolboxRowField", "number3"), "Number 3")

        ToolTip1.SetToolTip(RBUseCustomSymbology, "New tasks get the custom symbology set up under Customize symbology.")
        ToolTip1.SetToolTip(RBUseTheseFieldsForSymbology, "New tasks are drawn as on a Coded Symbols and Bars chart: each goes on the chart row its Row field names, with the symbology number and toolbox row from these Project fields.")
        ToolTip1.SetToolTip(CBSymbologyRowField, "The Microsoft Project number field holding the chart row each new task goes on. The same field as Merge on rows specified.")

        ' Runs last so enabled states match the radios. With field symbology checked, this also
        ' forces merge-on-row, overriding a stored bottom-append mode.
        EnableSymbologyControls()
    End Sub
    Private Sub FormAppendOptions_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged

        ' Runs every time the form is shown, not only on the first load, so chart presets replace
        ' saved settings after each Hide and Show.
        If Me.Visible Then PresetFromChart()
    End Sub
    Private Sub PresetFromChart()
        ' make the append options reflect the chart: a refresh adds tasks under the chart's template, and a coded chart's new tasks must merge on the row field with the project symbology fields.
        Try
            If objmilestones Is Nothing Then Exit Sub
            ' Called first, before the shared template name and coded-chart fields are read below.
            ' Appending "" turns a Nothing template name into an empty string.
            BrasaFen.MPCAltezo.GetScheduleTags(objmilestones)
            Dim strtempl As String = ptemplatename & ""
            If FixedUpText(strtempl) <> "codedsymbolsandbars" Then Exit Sub
            Dim strRowfield As String = Trim(codedsymbolsandbarsRowNumber & "")
            ' A row field that is empty or "none" leaves the merge mode as loaded.
            If Len(strRowfield) > 0 AndAlso LCase(strRowfield) <> "none" Then
                RBAddorMergeonSpecifiedRow.Checked = True
                CBMilestonesRowToAppend.Enabled = True
                CBMilestonesRowToAppend.Text = GetFullUpperCaseText(strRowfield, "Number 1")
            End If
            RBUseTheseFieldsForSymbology.Checked = True
            CBsymbologyfield.Text = GetFullUpperCaseText(codedsymbolsandbarsSymbology, "Number 2")
            CBToolboxrow.Text = GetFullUpperCaseText(codedsymbolsandbarsToolbox, "Number 3")
            EnableSymbologyControls()
            Dim strFlag As String = Trim(Getregistrysetting("SelectionFlag", "") & "")
            ' Only a registry selection beginning with "flag" (any case), such as "Flag 5",
            ' switches to flagged tasks. If an error occurs, it is logged and whatever was already
            ' applied stays.
            If LCase(strFlag).StartsWith("flag") Then
                RBAppendTasksWithFlag.Checked = True
                CBFlagged.Enabled = True
                CBFlagged.Text = GetFullUpperCaseText(strFlag, strFlag)
            End If
            Logthis("append options preset from the chart: row field " & strRowfield & ", flag " & strFlag, "FormAppendTasks", objmilestones)
        Catch ex As Exception
            Logerrormessage("E1", "FormAppendTasks.PresetFromChart")
        End Try
    End Sub
    Private Sub RbAppendAllTasks_CheckedChanged(sender As Object, e As EventArgs) Handles RBAppendAllTasks.CheckedChanged
        If RBAppendAllTasks.Checked = True Then
            CBFlagged.Enabled = False
        Else
            CBFlagged.Enabled = True
        End If

    End Sub
    Private Sub EnableSymbologyControls()
        'Enable only the set of symbology controls for the checked radio.
        Try
            ' With field symbology, append-at-bottom is disabled, so the user cannot pair coded
            ' symbology with a bottom append.
            If RBUseTheseFieldsForSymbology.Checked Then
                'the coded chart uses the append-and-merge option regardless, so check it too.
                RBAddorMergeonSpecifiedRow.Checked = True
                CBMilestonesRowToAppend.Enabled = True
            End If
            RBAppendAtBottom.Enabled = Not RBUseTheseFieldsForSymbology.Checked
            BTNCustomize.Enabled = RBUseCustomSymbology.Checked
            CBsymbologyfield.Enabled = RBUseTheseFieldsForSymbology.Checked
            CBToolboxrow.Enabled = RBUseTheseFieldsForSymbology.Checked
            CBSymbologyRowField.Enabled = RBUseTheseFieldsForSymbology.Checked
        Catch ex As Exception
            'initializing
        End Try
    End Sub
    ''' <summary>
    ''' Guards against re-entry: setting the other list's text raises its own TextChanged, which
    ''' would otherwise copy the value straight back.
    ''' </summary>
    Private mSyncingRowField As Boolean = False
    Private Sub RowField_TextChanged(sender As Object, e As EventArgs) Handles CBSymbologyRowField.TextChanged, CBMilestonesRowToAppend.TextChanged
        ' the coded chart's row field is one project field, shown on both combo boxes; keep them in step.
        If mSyncingRowField Then Exit Sub
        mSyncingRowField = True
        Try
            Dim cbChanged As ComboBox = DirectCast(sender, ComboBox)
            ' Picks whichever list did not raise the event. The Finally block clears the guard
            ' even if the copy throws.
            Dim cbOther As ComboBox = If(cbChanged Is CBMilestonesRowToAppend, CBSymbologyRowField, CBMilestonesRowToAppend)
            If cbOther.Text <> cbChanged.Text Then cbOther.Text = cbChanged.Text
        Catch ex As Exception
        Finally
            mSyncingRowField = False
        End Try
    End Sub
    Private Sub Symbology_CheckedChanged(sender As Object, e As EventArgs) Handles RBUseTheseFieldsForSymbology.CheckedChanged, RBUseCustomSymbology.CheckedChanged
        EnableSymbologyControls()
    End Sub
    ''' <summary>
    ''' Also fires when this radio is unchecked because merge-on-row was checked, and that
    ''' re-enables the row list.
    ''' </summary>
    Private Sub RBAppendAtBottom_CheckedChanged(sender As Object, e As EventArgs) Handles RBAppendAtBottom.CheckedChanged
        If RBAppendAtBottom.Checked = True Then
            CBMilestonesRowToAppend.Enabled = False
        Else
            CBMilestonesRowToAppend.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Nothing is saved, so the shared settings keep their earlier values.
    ''' </summary>
    Private Sub CANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        FormRefreshscreen.Show()
        Me.Hide()

    End Sub
    ''' <summary>
    ''' A merge mode with no row field shows a message and leaves the form open with nothing saved.
    ''' The row text is lower-cased with spaces removed, so "Number 12" becomes "number12".
    ''' </summary>
    Private Sub FINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        If Me.RBAddorMergeonSpecifiedRow.Checked Then
            iAppendMergeMode = 1
        Else
            iAppendMergeMode = 0
        End If
        AppendSymbologyRowNumberfield = LCase(Replace(CBMilestonesRowToAppend.Text, " ", ""))
        If ((iAppendMergeMode = 1) And ((LCase(AppendSymbologyRowNumberfield) = "none") Or (Len(AppendSymbologyRowNumberfield) = 0))) Then
            MsgBox("Please select a Microsoft Project field to use for Add/Merge on rows specified.")
        Else
            FormRefreshscreen.Show()
            Saveregistrysetting("AppendSymbologyRowNumberfield", AppendSymbologyRowNumberfield)
            If RBAppendAllTasks.Checked Then
                IAppendAllTasks = 1
                ' All-tasks mode stores the literal "alltasks" and leaves the shared AppendFlag
                ' unchanged.
                Saveregistrysetting("AppendFlag", "alltasks")
            Else
                IAppendAllTasks = 0
                Saveregistrysetting("AppendFlag", CBFlagged.Text)
                AppendFlag = FixedUpText(CBFlagged.Text)
            End If
            Saveregistrysetting("IAppendAllTasks", CStr(IAppendAllTasks))
            Saveregistrysetting("iAppendMergeMode", CStr(iAppendMergeMode))
            ' Uses the same encoding as Load: 0 means field symbology and 1 means custom
            ' symbology.
            Saveregistrysetting("iAppendSymbologyMode", If(RBUseTheseFieldsForSymbology.Checked, "0", "1"))
            Saveregistrysetting("AppendSymbologyField", FixedUpText(CBsymbologyfield.Text))
            Saveregistrysetting("AppendToolboxRowField", FixedUpText(CBToolboxrow.Text))
            Saveregistrysetting("AppendSymbologyRowNumberfield", AppendSymbologyRowNumberfield)
            Saveregistrysetting("WizardSymbologyType", FixedUpText(WizardSymbologyType))
            Me.Hide()
        End If
    End Sub

    Private Sub FormAppendTasks_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MoveTheForm(Me)
    End Sub

    ''' <summary>
    ''' A second Load handler applies MakeCard separately from the settings load.
    ''' </summary>
    Private Sub FormAppendTasks_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        MakeCard(Me)
    End Sub

End Class

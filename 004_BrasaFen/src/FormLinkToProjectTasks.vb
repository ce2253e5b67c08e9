' Runs a wizard page that gathers how project tasks are linked and tagged with symbols. When the
' form loads, it reads earlier choices from saved settings into its controls and shared globals.
' Load also fills the symbol, date-field and nickname lists, including lists on two other forms
' through Setupfieldsfortagtask, and only then marks the form as loaded so that checkbox handlers
' stop ignoring events. While the form is open, the radio and checkbox handlers enable or disable
' dependent controls and copy choices into globals. Finish copies the controls back into globals,
' saves each setting, hides the form and calls Linktaskrow2, while Cancel and closing the form
' call CleanupAndEnd.
Imports BrasaFen

Public Class FormLinkToProjectTasks

    ''' <summary>
    ''' Stays False while TagTask_Load sets controls, so CHKTagTaskRows_CheckedChanged leaves
    ''' iTagTaskRows alone until loading ends and the value read from settings is the one kept.
    ''' </summary>
    Private bfrmTagTaskLoaded As Boolean

    Private Sub FormTagTask_Activated(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Activated
        ' Runs on each activation, not just the first, so the form is repositioned and the bitmap
        ' and symbol tables are re-read from objMilestonesLinking whenever the form regains focus,
        ' such as when it is shown again after a customize form hid it.
        MoveTheForm(Me)
        Getbitmapnames()
    End Sub
    Private Sub TagTask_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load

        ' Cleared first so that handlers fired by the CheckState and Checked assignments below do
        ' not write into globals while the saved values are still being applied.
        bfrmTagTaskLoaded = False
        Dim sinputregistry As String
        Dim registrymulti As String
        Dim incount As Integer
        Dim mfieldcount As Integer
        ' A saved multi-project list shorter than five characters is treated as absent further
        ' down, so no nicknames are loaded from it.
        registrymulti = Getregistrysetting("refreshmulti", "")
        sinputregistry = Getregistrysetting("currentnickname", "")
        ' Any nickname containing "none" in any letter case, such as "None" or "nonesuch", is
        ' blanked both here and in the stored setting, so a placeholder is never reloaded as a
        ' real nickname.
        If InStr(LCase(sinputregistry), "none") > 0 Then
            sinputregistry = ""
            Saveregistrysetting("currentnickname", "")
        End If
        ' A stored 1 selects inserting new task rows; any other value, including the default 0,
        ' selects adding everything on the selected row.
        iInsertNewTasks = Getregistrysettinginteger("iInsertNewTasks", "0")
        statusdatefield = Getregistrysetting("statusdatefield", "none")
        If iInsertNewTasks = 1 Then
            RBInsertNewTaskRows.Checked = True
        Else
            RBAddAllOnSelectedRow.Checked = True
        End If
        Toolbox_Row = Getregistrysettinginteger("Toolbox_Row", "1")
        MoveTheForm(Me)
        Setupdatefields()
        ' CHKOutlinetask is usable only when RBInsertNewTaskRows is chosen; the two radio handlers
        ' keep this in step after loading.
        If RBInsertNewTaskRows.Checked Then
            CHKOutlinetask.Enabled = True
        Else
            CHKOutlinetask.Enabled = False
        End If

        Dim i As Integer
        ' Copies entries 0 through 88 of datefieldlist, 89 in all, into the date-field combo on
        ' FormCustomConstructsChooseSymbol, appending to whatever that combo already holds.
        For i = 0 To 88 Step 1
            FormCustomConstructsChooseSymbol.CBDateField.Items.Add(datefieldlist(i))
        Next i
        Try
            Getbitmapnames()

            ' The keyed unique ID option starts unchecked, with its text box disabled, on every
            ' load.
            CHKUseKeyedUniqueID.CheckState = CheckState.Unchecked
            TBKeyedUniqueID.Enabled = False
            ' need to set up the keyed uniqueid stuff.
            iOutlineTasks = Getregistrysetting("iOutlineTasks", "0")
            iSetIndividualPercentComplete = Getregistrysetting("iSetIndividualPercentComplete", "1")
            iTagTaskRows = Getregistrysetting("itagtaskrows", "1")
            UseStandardSymbology = Getregistrysetting("UseStandardSymbology", "1")
            ' Only the value 1 checks the box; anything else leaves it unchecked.
            If iTagTaskRows = 1 Then
                CHKTagTaskRows.CheckState = CheckState.Checked
            Else
                CHKTagTaskRows.CheckState = CheckState.Unchecked
            End If
            ' Only one customize button is enabled at a time, matching the chosen symbology style:
            ' custom enables BTNCustomizeCustom and standard enables BTNCustomizeStandard.
            If UseStandardSymbology = 1 Then
                RBUseStandardSymbology.Checked = True
                BTNCustomizeCustom.Enabled = False
                BTNCustomizeStandard.Enabled = True
            Else
                RBUseCustomSymbology.Checked = True
                BTNCustomizeCustom.Enabled = True
                BTNCustomizeStandard.Enabled = False
            End If
            ' Shows the shared projectrefreshvariable, passed through FixedUpText, as the current
            ' linking field choice.
            CBrefreshwith.Text = FixedUpText(projectrefreshvariable)

            TagSymbolTextAndNotes = Getregistrysettinginteger("TagSymbolTextAndNotes", "1")
            symbologytypeindex = Getregistrysettinginteger("symbologytypeindex", "1")

            customstartdate = Getregistrysetting("customstartdate", "start")
            customfinishdate = Getregistrysetting("customfinishdate", "finish")

            StartSymbolTextLine1 = Getregistrysetting("StartSymbolTextLine1", "none")
            StartSymbolTextLine2 = Getregistrysetting("StartSymbolTextLine2", "none")
            StartSymbolTextLine3 = Getregistrysetting("StartSymbolTextLine3", "none")
            '     set finish symbol and notes
            FinishSymbolTextLine1 = Getregistrysetting("FinishSymbolTextLine1", "none")
            FinishSymbolTextLine2 = Getregistrysetting("FinishSymbolTextLine2", "none")
            FinishSymbolTextLine3 = Getregistrysetting("FinishSymbolTextLine3", "none")
            StartSymbolNoteField = Getregistrysetting("StartSymbolNote", "none")
            FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "none")
            ' Second read of this key; whatever this call returns replaces the value read before
            ' the Try, so the fallback here is "%complete" rather than "none".
            statusdatefield = Getregistrysetting("statusdatefield", "%complete")
            '        name custom fields, set up arrays of real fields and field names
            Setupfieldsfortagtask()
            iOptimizeSymbology = Getregistrysetting("iOptimizeSymbology", "1")

            'set up check boxes:
            If iOutlineTasks = 1 Then
                CHKOutlinetask.CheckState = CheckState.Checked
            Else
                CHKOutlinetask.CheckState = CheckState.Unchecked
            End If
            ' The result is kept in iAddSymbology; Finish reads the box back with Getcheckboxvalue
            ' under the same key.
            iAddSymbology = SetCheckBoxValue(CHKAddSymbology, "iAddSymbology")
        Catch ex As Exception
            ' A failure anywhere in the block above is logged and loading carries on, so controls
            ' after the failing line keep their designer defaults.
            Logerrormessage("E1", "TagTask_Load")
        End Try

        ' Re-derives UseStandardSymbology and the button states from the radio buttons outside the
        ' Try, so they agree even if the block above stopped before its own symbology setup.
        If RBUseCustomSymbology.Checked = True Then
            UseStandardSymbology = 0
            BTNCustomizeCustom.Enabled = True
            BTNCustomizeStandard.Enabled = False
        Else
            UseStandardSymbology = 1
            BTNCustomizeCustom.Enabled = False
            BTNCustomizeStandard.Enabled = True
        End If

        Try
            ' With a stored list under five characters, Exit Try leaves the whole block, so
            ' neither the nickname list nor CBNickname.Text is filled.
            If Len(registrymulti) < 5 Then Exit Try
            ' The loop reads MPCFormsRefresh.refreshmultinicknames from index 0 through the
            ' returned count inclusive, so a return of 3 visits entries 0 to 3.
            mfieldcount = MPCFormsRefresh.GetMasterRefreshList(registrymulti)
            If mfieldcount > 0 Then
                For incount = 0 To mfieldcount
                    ' Angle brackets are stripped in place, so an entry stored as "<Alpha>"
                    ' becomes "Alpha" both in the shared array and in the list; entries left empty
                    ' are not added.
                    MPCFormsRefresh.refreshmultinicknames(incount) = Replace(MPCFormsRefresh.refreshmultinicknames(incount), "<", "")
                    MPCFormsRefresh.refreshmultinicknames(incount) = Replace(MPCFormsRefresh.refreshmultinicknames(incount), ">", "")
                    If MPCFormsRefresh.refreshmultinicknames(incount) <> vbNullString Then
                        CBNickname.Items.Add(MPCFormsRefresh.refreshmultinicknames(incount))
                    End If
                Next incount
            End If
            ' Repeats the "none" check on the saved nickname before showing it, so the combo text
            ' is blank rather than a placeholder.
            If InStr(LCase(sinputregistry), "none") > 0 Then sinputregistry = ""
            CBNickname.Text = sinputregistry
        Catch ex As Exception
            Logerrormessage("E3", "TagTask_Load")
        End Try
        ' Set last so that handlers respond to user changes only after every saved value has been
        ' applied.
        bfrmTagTaskLoaded = True
    End Sub
    ''' <summary>
    ''' Rebuilds the symbol text and note combos on FormLinkToProjectListedSymbology and
    ''' FormCustomConstructsChooseSymbol from the shared field lists, after refreshing those lists
    ''' from the active project and settings.
    ''' </summary>
    Sub Setupfieldsfortagtask()

        Dim ifieldcount As Integer
        Dim iloopindex As Integer
        Dim errorstring As String


        MPCWizMain.FNname = "setupfieldsfortag"
        ' The active project object must be fetched first, because objProject.Type is read in the
        ' enterprise step below.
        GetActiveProjectobject()
        MPCFormsFns.GetCustomEnterpriseFieldsFromRegistry()
        '     fill in user-defined field information
        MPCFormsFns.AddFieldNamesToAllFields()
        ifieldcount = UBound(fieldnamelist)
        '     get the fields into the combo boxes from the user-defined table
        FormLinkToProjectListedSymbology.CBStartSymbolTextLine1.Items.Clear()
        FormLinkToProjectListedSymbology.CBStartSymbolTextLine2.Items.Clear()
        FormLinkToProjectListedSymbology.CBStartSymbolTextLine3.Items.Clear()
        FormLinkToProjectListedSymbology.CBFinishSymbolTextLine1.Items.Clear()
        FormLinkToProjectListedSymbology.CBFinishSymbolTextLine2.Items.Clear()
        FormLinkToProjectListedSymbology.CBFinishSymbolTextLine3.Items.Clear()
        FormLinkToProjectListedSymbology.CBFinishSymbolNote.Items.Clear()
        FormLinkToProjectListedSymbology.CBStartSymbolNote.Items.Clear()
        FormCustomConstructsChooseSymbol.CBcustomsymbolnote.Items.Clear()
        FormCustomConstructsChooseSymbol.CBcustomSymbolText1.Items.Clear()
        FormCustomConstructsChooseSymbol.CBcustomSymbolText2.Items.Clear()
        FormCustomConstructsChooseSymbol.CBcustomSymbolText3.Items.Clear()
        '   fill the combo boxes

        FormLinkToProjectListedSymbology.CBStartSymbolTextLine1.Items.Add("none")
        FormLinkToProjectListedSymbology.CBStartSymbolTextLine2.Items.Add("none")
        FormLinkToProjectListedSymbology.CBStartSymbolTextLine3.Items.Add("none")

        FormLinkToProjectListedSymbology.CBFinishSymbolTextLine1.Items.Add("none")
        FormLinkToProjectListedSymbology.CBFinishSymbolTextLine2.Items.Add("none")
        FormLinkToProjectListedSymbology.CBFinishSymbolTextLine3.Items.Add("none")

        FormLinkToProjectListedSymbology.CBStartSymbolNote.Items.Add("none")
        FormLinkToProjectListedSymbology.CBFinishSymbolNote.Items.Add("none")

        FormCustomConstructsChooseSymbol.CBcustomsymbolnote.Items.Add("none")
        FormCustomConstructsChooseSymbol.CBcustomSymbolText1.Items.Add("none")
        FormCustomConstructsChooseSymbol.CBcustomSymbolText2.Items.Add("none")
        FormCustomConstructsChooseSymbol.CBcustomSymbolText3.Items.Add("none")
        Try
            ' Scans fieldlist slots 1 through 651, skipping empty slots, and adds each name to all
            ' twelve combos in the same order; slot 0 is never read.
            For iloopindex = 1 To 651
                If fieldlist(iloopindex) <> vbNullString Then

                    FormCustomConstructsChooseSymbol.CBcustomsymbolnote.Items.Add(fieldlist(iloopindex))
                    FormCustomConstructsChooseSymbol.CBcustomSymbolText1.Items.Add(fieldlist(iloopindex))
                    FormCustomConstructsChooseSymbol.CBcustomSymbolText2.Items.Add(fieldlist(iloopindex))
                    FormCustomConstructsChooseSymbol.CBcustomSymbolText3.Items.Add(fieldlist(iloopindex))

                    FormLinkToProjectListedSymbology.CBStartSymbolTextLine1.Items.Add(fieldlist(iloopindex))
                    FormLinkToProjectListedSymbology.CBStartSymbolTextLine2.Items.Add(fieldlist(iloopindex))
                    FormLinkToProjectListedSymbology.CBStartSymbolTextLine3.Items.Add(fieldlist(iloopindex))
                    FormLinkToProjectListedSymbology.CBFinishSymbolTextLine1.Items.Add(fieldlist(iloopindex))
                    FormLinkToProjectListedSymbology.CBFinishSymbolTextLine2.Items.Add(fieldlist(iloopindex))
                    FormLinkToProjectListedSymbology.CBFinishSymbolTextLine3.Items.Add(fieldlist(iloopindex))

                    FormLinkToProjectListedSymbology.CBFinishSymbolNote.Items.Add(fieldlist(iloopindex))
                    FormLinkToProjectListedSymbology.CBStartSymbolNote.Items.Add(fieldlist(iloopindex))

                End If

            Next iloopindex
        Catch ex As Exception
            ' A failure partway through leaves the combos holding the names added so far; the
            ' message is logged and the enterprise step still runs.
            errorstring = "Exception: " & ex.Message
            Logerrormessage(errorstring, "FormLinkToProjectTasks")
        End Try
        Try
            ' Projects of the non-enterprise type leave the block here, so their combos hold only
            ' "none" and the local fields.
            If objProject.Type = Microsoft.Office.Interop.MSProject.PjProjectType.pjProjectTypeNonEnterprise Then Exit Try
            ' put the enterprise fields in if any
            MPCFormsFns.GetCustomEnterpriseFieldsFromRegistry()
            ' enterprisefieldcount is an upper index: 0 means one slot and a negative value means
            ' none, so the header is added only when at least one slot exists.
            If enterprisefieldcount >= 0 Then
                ' AddenterpriseIDFieldstolist resets CBrefreshwith before the header and
                ' enterprise names are appended to it below.
                AddenterpriseIDFieldstolist()

                ' A separator row marks where enterprise fields begin in each list; enterprise
                ' names go to CBrefreshwith and the FormLinkToProjectListedSymbology combos, but
                ' not to the FormCustomConstructsChooseSymbol ones.
                CBrefreshwith.Items.Add("----- Enterprise ------")
                FormLinkToProjectListedSymbology.CBStartSymbolTextLine1.Items.Add("----- Enterprise ------")
                FormLinkToProjectListedSymbology.CBStartSymbolTextLine2.Items.Add("----- Enterprise ------")
                FormLinkToProjectListedSymbology.CBStartSymbolTextLine3.Items.Add("----- Enterprise ------")
                FormLinkToProjectListedSymbology.CBFinishSymbolTextLine1.Items.Add("----- Enterprise ------")
                FormLinkToProjectListedSymbology.CBFinishSymbolTextLine2.Items.Add("----- Enterprise ------")
                FormLinkToProjectListedSymbology.CBFinishSymbolTextLine3.Items.Add("----- Enterprise ------")
                FormLinkToProjectListedSymbology.CBFinishSymbolNote.Items.Add("----- Enterprise ------")
                FormLinkToProjectListedSymbology.CBStartSymbolNote.Items.Add("----- Enterprise ------")

                For iloopindex = 0 To enterprisefieldcount
                    ' Empty slots are skipped, so gaps in enterprisefields do not produce blank
                    ' rows.
                    If enterprisefields(iloopindex) <> "" Then
                        'tag task
                        CBrefreshwith.Items.Add(enterprisefields(iloopindex))
                        FormLinkToProjectListedSymbology.CBStartSymbolTextLine1.Items.Add(enterprisefields(iloopindex))
                        FormLinkToProjectListedSymbology.CBStartSymbolTextLine2.Items.Add(enterprisefields(iloopindex))
                        FormLinkToProjectListedSymbology.CBStartSymbolTextLine3.Items.Add(enterprisefields(iloopindex))

                        'milestone
                        FormLinkToProjectListedSymbology.CBFinishSymbolTextLine1.Items.Add(enterprisefields(iloopindex))
                        FormLinkToProjectListedSymbology.CBFinishSymbolTextLine2.Items.Add(enterprisefields(iloopindex))
                        FormLinkToProjectListedSymbology.CBFinishSymbolTextLine3.Items.Add(enterprisefields(iloopindex))

                        FormLinkToProjectListedSymbology.CBFinishSymbolNote.Items.Add(enterprisefields(iloopindex))
                        FormLinkToProjectListedSymbology.CBStartSymbolNote.Items.Add(enterprisefields(iloopindex))

                    End If
                Next iloopindex
            End If
        Catch ex As Exception
            errorstring = "Exception: " & ex.Message
            Logerrormessage(errorstring, "FormLinkToProjectTasks")
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the contents of CBrefreshwith with a fixed set of linking fields: UniqueID, Text 1
    ''' to Text 30, GUID and WBS, 33 entries in all.
    ''' </summary>
    Public Sub AddenterpriseIDFieldstolist()
        Dim iloopindex As Integer

        Try
            CBrefreshwith.Items.Clear()
            CBrefreshwith.Items.Add("UniqueID")
            'create list of unique ID fields
            '   add lines for refresh updates UniqueID thru Text30
            For iloopindex = 1 To 30
                ' Items read "Text 1" with a space; the Finish paths pass the chosen text through
                ' FixedUpText before using it.
                CBrefreshwith.Items.Add("Text " & iloopindex)
            Next iloopindex
            CBrefreshwith.Items.Add("GUID")
            CBrefreshwith.Items.Add("WBS")

            ' The flag is set on the first call and checked on later ones; the combo rebuild above
            ' runs on every call because it comes before the check.
            If enterprisefieldsonlist = True Then Exit Try
            enterprisefieldsonlist = True   '   keep from adding them a second time.

        Catch e As Exception
            Logerrormessage("1", "Addenterprisefieldstolist")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the dialog's choices into shared globals and settings, hides the form and starts
    ''' Linktaskrow2; it matches HANDLEFINISH step for step, except that it does not save
    ''' IgnoreTimes.
    ''' </summary>
    Private Sub BTNTag_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim newvalue As String
        Dim iSymbologytypeFound As Integer

        ' The keyed ID text is saved even when the keyed option is unchecked; whether it is used
        ' is stored separately as iUseKeyedUniqueID below.
        KeyedUniqueID = TBKeyedUniqueID.Text
        Saveregistrysetting("KeyedUniqueID", KeyedUniqueID)
        TaskIDField_Linking = FixedUpText(CBrefreshwith.Text)
        projectrefreshvariable = TaskIDField_Linking   'this has to be done first
        Setcommonuniqueid(projectrefreshvariable)
        IgnoreTimes = 0
        ' IgnoreTimes is reset to 0 and set to 1 only for a checked box, so an indeterminate state
        ' counts as 0.
        If CHKIgnoreTimes.CheckState = CheckState.Checked Then
            IgnoreTimes = 1
        End If

        If CHKOutlinetask.CheckState = CheckState.Checked Then
            iOutlineTasks = 1
        Else
            iOutlineTasks = 0
        End If

        Saveregistrysetting("iOutlineTasks", iOutlineTasks)
        ' iSetIndividualPercentComplete is not changed on this form, so the value read at load is
        ' written back unchanged.
        Saveregistrysetting("iSetIndividualPercentComplete", iSetIndividualPercentComplete)

        If RBInsertNewTaskRows.Checked Then
            iInsertNewTasks = 1
        Else
            iInsertNewTasks = 0
        End If

        Saveregistrysetting("iInsertNewTasks", iInsertNewTasks)
        Saveregistrysetting("iInsertNewTasks", iInsertNewTasks)
        Saveregistrysetting("UseStandardSymbology", UseStandardSymbology)
        Saveregistrysetting("iOptimizeSymbology", iOptimizeSymbology)
        Saveregistrysetting("customstartdate", customstartdate)
        Saveregistrysetting("customfinishdate", customfinishdate)

        Saveregistrysetting("itagtaskrows", iTagTaskRows)
        Saveregistrysetting("statusdatefield", statusdatefield)
        Saveregistrysetting("Toolbox_Row", Toolbox_Row)

        Saveregistrysetting("StartSymbolTextLine1", StartSymbolTextLine1)
        Saveregistrysetting("StartSymbolTextLine2", StartSymbolTextLine2)
        Saveregistrysetting("StartSymbolTextLine3", StartSymbolTextLine3)
        Saveregistrysetting("FinishSymbolTextLine1", FinishSymbolTextLine1)
        Saveregistrysetting("FinishSymbolTextLine2", FinishSymbolTextLine2)
        Saveregistrysetting("FinishSymbolTextLine3", FinishSymbolTextLine3)
        Saveregistrysetting("StartSymbolNote", StartSymbolNoteField)
        Saveregistrysetting("FinishSymbolNote", FinishSymbolNoteField)

        If CHKUseKeyedUniqueID.CheckState = CheckState.Checked Then
            Saveregistrysetting("iUseKeyedUniqueID", "1")
            iUseKeyedUniqueID = 1
        Else
            Saveregistrysetting("iUseKeyedUniqueID", "0")
            iUseKeyedUniqueID = 0
        End If
        If iSymbologytypeFound > 0 And iSymbologytypeFound < 23 Then symbologytypeindex = iSymbologytypeFound
        Saveregistrysetting("symbologytypeindex", symbologytypeindex)
        ' The raw combo text, "none" included, goes to Project_File_Nickname; only the setting
        ' receives the blanked version below.
        Project_File_Nickname = CBNickname.Text

        newvalue = CBNickname.Text
        If InStr(LCase(newvalue), "none") > 0 Then newvalue = ""
        Saveregistrysetting("currentnickname", newvalue)
        iAddSymbology = Getcheckboxvalue(CHKAddSymbology, "iAddSymbology")

        ' Hiding rather than closing keeps the form off screen while Linktaskrow2 runs, and
        ' FormClosed, with its CleanupAndEnd, does not fire here.
        Me.Hide()

        Linktaskrow2()

    End Sub
    ''' <summary>
    ''' Refreshes three shared tables from objMilestonesLinking: bitmap names for combo slots 1 to
    ''' 32, and the usage and formatted vertical level for toolbox symbols 1 to 64; index 0 of each
    ''' table is not written here.
    ''' </summary>
    Sub Getbitmapnames()
        Dim inCount As Integer
        Dim iSymlevelas As Integer
        MPCWizMain.FNname = "getbitmapnames"
        Try
            For inCount = 1 To 32
                ComboBitmapNames(inCount) = objMilestonesLinking.GetComboBitmap(inCount)
            Next

            ' Set only after all 32 bitmap names load; an exception in that loop jumps straight to
            ' the log and leaves this flag unchanged.
            bTempfilesloaded = True
            For inCount = 1 To 64
                'tag task
                symbolusagetypes(inCount) = objMilestonesLinking.GetToolboxSymbolProperty(inCount, "usage")
                ' The raw level is turned into display text by Getcorrectverticallevel before
                ' being stored in symbollevel.
                iSymlevelas = objMilestonesLinking.gettoolboxsymbolproperty(inCount, "verticallevel2")
                symbollevel(inCount) = Getcorrectverticallevel(iSymlevelas)
            Next
        Catch ex As Exception
            Logerrormessage("E1", "getbitmapnames")
        End Try

    End Sub
    ''' <summary>
    ''' Formats a signed level with an explicit sign and a space: 3 gives "+ 3", -2 gives "- 2"
    ''' through Math.Abs, and 0 gives "0" by converting the integer to text.
    ''' </summary>
    Function Getcorrectverticallevel(inlevel As Integer) As String
        Select Case inlevel
            Case Is > 0
                Getcorrectverticallevel = "+ " & inlevel
            Case Is < 0
                Getcorrectverticallevel = "- " & Math.Abs(inlevel)
            Case Else
                ' inlevel is 0
                Getcorrectverticallevel = inlevel
        End Select
    End Function

    ''' <summary>
    ''' The text box is editable only while the keyed unique ID box is checked.
    ''' </summary>
    Private Sub CHKUseKeyedUniqueID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKUseKeyedUniqueID.CheckedChanged
        TBKeyedUniqueID.Enabled = True
        If CHKUseKeyedUniqueID.CheckState = CheckState.Checked Then
            TBKeyedUniqueID.Enabled = True
        Else
            TBKeyedUniqueID.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Ignores changes until loading finishes, then copies the box into iTagTaskRows as 1 or 0; the
    ''' value is saved only on Finish.
    ''' </summary>
    Private Sub CHKTagTaskRows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKTagTaskRows.CheckedChanged

        If bfrmTagTaskLoaded = True Then
            If CHKTagTaskRows.CheckState = CheckState.Checked Then
                iTagTaskRows = 1
            Else
                iTagTaskRows = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hides rather than closes this form, so its control state survives and CleanupAndEnd does not
    ''' run while the custom symbology form is open.
    ''' </summary>
    Private Sub BTNCustomize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNCustomizeCustom.Click
        Me.Hide()
        FormCustomConstructs.Show()
    End Sub


    ''' <summary>
    ''' Hides rather than closes, as with the custom button, before showing the standard symbology
    ''' form.
    ''' </summary>
    Private Sub BTNCustomizeStandard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNCustomizeStandard.Click
        Me.Hide()
        FormLinkToProjectListedSymbology.Show()
    End Sub

    ''' <summary>
    ''' Copies the choice into UseStandardSymbology, 0 for custom and 1 for standard, enabling just
    ''' the matching customize button; the Else branch covers choosing standard, because this event
    ''' also fires when this radio is cleared.
    ''' </summary>
    Private Sub RBUseCustomSymbology_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBUseCustomSymbology.CheckedChanged
        If RBUseCustomSymbology.Checked Then
            UseStandardSymbology = 0
            BTNCustomizeCustom.Enabled = True
            BTNCustomizeStandard.Enabled = False
        Else
            UseStandardSymbology = 1
            BTNCustomizeCustom.Enabled = False
            BTNCustomizeStandard.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Turning symbology off disables every symbology and row-placement control; turning it on
    ''' enables all of them, both customize buttons and CHKOutlinetask included, whichever radio is
    ''' selected.
    ''' </summary>
    Private Sub CHKAddSymbology_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKAddSymbology.CheckedChanged
        If CHKAddSymbology.Checked Then
            RBUseCustomSymbology.Enabled = True
            RBUseStandardSymbology.Enabled = True
            BTNCustomizeCustom.Enabled = True
            BTNCustomizeStandard.Enabled = True
            RBAddAllOnSelectedRow.Enabled = True
            RBInsertNewTaskRows.Enabled = True
            CHKOutlinetask.Enabled = True
        Else
            RBUseCustomSymbology.Enabled = False
            RBUseStandardSymbology.Enabled = False
            BTNCustomizeCustom.Enabled = False
            BTNCustomizeStandard.Enabled = False
            RBAddAllOnSelectedRow.Enabled = False
            RBInsertNewTaskRows.Enabled = False
            CHKOutlinetask.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Repositions once the form is visible, in addition to the repositioning on Load and on each
    ''' activation.
    ''' </summary>
    Private Sub FormTagTask_Shown(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Shown
        MoveTheForm(Me)
    End Sub

    ''' <summary>
    ''' Both radio handlers set CHKOutlinetask; whichever fires, it ends up enabled exactly when
    ''' inserting new rows is selected.
    ''' </summary>
    Private Sub RBAddAllOnSelectedRow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBAddAllOnSelectedRow.CheckedChanged
        If RBAddAllOnSelectedRow.Checked Then
            CHKOutlinetask.Enabled = False
        Else
            CHKOutlinetask.Enabled = True
        End If
    End Sub

    Private Sub RBInsertNewTaskRows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBInsertNewTaskRows.CheckedChanged
        If RBInsertNewTaskRows.Checked Then
            CHKOutlinetask.Enabled = True
        Else
            CHKOutlinetask.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Any close, including the user closing the window, runs CleanupAndEnd; hiding the form does
    ''' not.
    ''' </summary>
    Private Sub FormLinkToProjectTasks_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CleanupAndEnd()
    End Sub
    ''' <summary>
    ''' Runs the same sequence as BTNTag_Click plus saving IgnoreTimes, calling Linktaskrow2 last so
    ''' that it sees the globals just assigned.
    ''' </summary>
    Private Sub HANDLEFINISH()

        Dim newvalue As String
        Dim iSymbologytypeFound As Integer

        KeyedUniqueID = TBKeyedUniqueID.Text
        Saveregistrysetting("KeyedUniqueID", KeyedUniqueID)
        TaskIDField_Linking = FixedUpText(CBrefreshwith.Text)
        projectrefreshvariable = TaskIDField_Linking   'this has to be done first
        Setcommonuniqueid(projectrefreshvariable)
        IgnoreTimes = 0
        If CHKIgnoreTimes.CheckState = CheckState.Checked Then
            IgnoreTimes = 1
        End If

        If CHKOutlinetask.CheckState = CheckState.Checked Then
            iOutlineTasks = 1
        Else
            iOutlineTasks = 0
        End If

        Saveregistrysetting("iOutlineTasks", iOutlineTasks)
        Saveregistrysetting("iSetIndividualPercentComplete", iSetIndividualPercentComplete)

        If RBInsertNewTaskRows.Checked Then
            iInsertNewTasks = 1
        Else
            iInsertNewTasks = 0
        End If
        ' Saved as 0 or 1, taken from the checkbox above.
        Saveregistrysetting("IgnoreTimes", IgnoreTimes)
        Saveregistrysetting("iInsertNewTasks", iInsertNewTasks)
        Saveregistrysetting("UseStandardSymbology", UseStandardSymbology)
        Saveregistrysetting("iOptimizeSymbology", iOptimizeSymbology)
        Saveregistrysetting("customstartdate", customstartdate)
        Saveregistrysetting("customfinishdate", customfinishdate)

        Saveregistrysetting("itagtaskrows", iTagTaskRows)
        Saveregistrysetting("statusdatefield", statusdatefield)
        Saveregistrysetting("Toolbox_Row", Toolbox_Row)

        Saveregistrysetting("StartSymbolTextLine1", StartSymbolTextLine1)
        Saveregistrysetting("StartSymbolTextLine2", StartSymbolTextLine2)
        Saveregistrysetting("StartSymbolTextLine3", StartSymbolTextLine3)
        Saveregistrysetting("FinishSymbolTextLine1", FinishSymbolTextLine1)
        Saveregistrysetting("FinishSymbolTextLine2", FinishSymbolTextLine2)
        Saveregistrysetting("FinishSymbolTextLine3", FinishSymbolTextLine3)
        Saveregistrysetting("StartSymbolNote", StartSymbolNoteField)
        Saveregistrysetting("FinishSymbolNote", FinishSymbolNoteField)

        If CHKUseKeyedUniqueID.CheckState = CheckState.Checked Then
            Saveregistrysetting("iUseKeyedUniqueID", "1")
            iUseKeyedUniqueID = 1
        Else
            Saveregistrysetting("iUseKeyedUniqueID", "0")
            iUseKeyedUniqueID = 0
        End If
        If iSymbologytypeFound > 0 And iSymbologytypeFound < 23 Then symbologytypeindex = iSymbologytypeFound
        Saveregistrysetting("symbologytypeindex", symbologytypeindex)
        Project_File_Nickname = CBNickname.Text

        newvalue = CBNickname.Text
        ' Same "none" rule as at load: any nickname containing it is saved as empty.
        If InStr(LCase(newvalue), "none") > 0 Then newvalue = ""
        Saveregistrysetting("currentnickname", newvalue)
        iAddSymbology = Getcheckboxvalue(CHKAddSymbology, "iAddSymbology")

        Me.Hide()

        Linktaskrow2()

    End Sub
    ''' <summary>
    ''' Cancel saves nothing, but globals already changed by handlers while the dialog was open,
    ''' such as UseStandardSymbology, keep their new values in memory.
    ''' </summary>
    Private Sub HANDLECANCEL()
        Me.Hide()
        CleanupAndEnd()
    End Sub
    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        HANDLECANCEL()
    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        HANDLEFINISH()
    End Sub

    ''' <summary>
    ''' A second Load handler applies MakeCard to the form, separate from TagTask_Load, which also
    ''' handles Load.
    ''' </summary>
    Private Sub FormLinkToProjectTasks_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MakeCard(Me)
    End Sub

End Class

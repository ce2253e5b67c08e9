''' <summary>
''' Lets the user choose which project field a symbol links to and which fields fill its three text
''' lines and note, then saves those choices to the registry and runs the linking. On load, the form
''' fills its combo boxes from saved settings, the nickname refresh list, the global field list and,
''' for enterprise projects, the custom enterprise fields. The tag and tag-and-update actions share
''' one sequence: read every control, normalise the text, write each setting, then call Linksymbols2
''' or Linksymbols2KeyedUniqueID depending on the keyed unique ID check box. The two actions differ
''' only in the iupdatetextanddates and updatedate flags they write and in how the keyed ID text is
''' prepared. After linking, the whole process ends when OwnsTheProcess reports true.
''' </summary>
Public Class FormLinkSymbolToProject

    Private Sub FormTagSymbol_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim a As String
        Dim k As Integer
        Dim retval As String
        Dim refreshnicknames As String

        retval = Getregistrysetting("currentnickname", "")
        refreshnicknames = Getregistrysetting("refreshmulti", "")
        ' The nickname list is loaded only when the saved refresh string has at least five
        ' characters; otherwise the combo stays empty and the saved current nickname is not shown
        ' either.
        If Len(refreshnicknames) >= 5 Then
            k = GetMasterRefreshList(refreshnicknames)
            If k > 0 Then
                ' The loop runs from 0 through k inclusive, so the result of GetMasterRefreshList
                ' is used as the last index, not a count; angle brackets are stripped from each
                ' entry and empty slots are skipped.
                For ij As Integer = 0 To k
                    refreshmultinicknames(ij) = Replace(refreshmultinicknames(ij), "<", "")
                    refreshmultinicknames(ij) = Replace(refreshmultinicknames(ij), ">", "")
                    If refreshmultinicknames(ij) <> Nothing Then
                        CBNickname.Items.Add(refreshmultinicknames(ij))
                    End If
                Next
            End If
            CBNickname.Text = retval
        End If

        ' Field lists are filled here, before the saved selections below are written into the
        ' combo text. Setupfieldsfortag runs before iUseKeyedUniqueID is reset to 0 further down,
        ' so its enterprise-field step sees whatever value that variable already held.
        Setupfieldsfortag()

        MoveTheForm(Me)
        Dim j As Integer
        j = Getregistrysettinginteger("updatedate", "0")

        TagSymbolTextAndNotes = Getregistrysettinginteger("TagSymbolTextAndNotes", "0")
        a = Getregistrysetting("StartSymbolTextLine1", "name")
        TaskDateField_Linking = Getregistrysetting("linktasksdatefield", "finish")
        ' Keyed unique ID mode always starts off, whatever was saved as iUseKeyedUniqueID. The
        ' text box is disabled directly because setting a box that is already unchecked raises no
        ' CheckedChanged event.
        iUseKeyedUniqueID = 0
        CHKUseKeyedUniqueID.CheckState = CheckState.Unchecked
        TBKeyedUniqueID.Enabled = False
        TaskIDField_Linking = Getregistrysetting("TaskIDField_Linking", "uniqueid")

        Setupdatefields()

        If TagSymbolTextAndNotes = 1 Then
            CHKUpdateSymbolText.CheckState = CheckState.Checked
        Else
            CHKUpdateSymbolText.CheckState = CheckState.Unchecked
        End If
        CBSymbolText.Text = a
        a = Getregistrysetting("StartSymbolTextLine2", "none")
        CBSymbolText2.Text = a
        a = Getregistrysetting("StartSymbolTextLine3", "none")
        CBSymbolText3.Text = a
        a = Getregistrysetting("StartSymbolNote", "none")
        CBSymbolNote.Text = a
        CBAllDateFields.Text = TaskDateField_Linking
    End Sub

    ''' <summary>
    ''' Rebuilds the symbol text and note combos in three guarded stages: reset each list to a
    ''' leading none entry, add the standard project fields, then add enterprise fields behind a
    ''' separator. A failure in the first stage is logged as E1 and ends the method; later stages
    ''' log E2 or E3 and keep whatever items were already added.
    ''' </summary>
    Public Sub Setupfieldsfortag()
        FNname = "setupfieldsfortag"
        Dim i As Integer
        Dim totalnumberoffields As Integer

        Try

            CBrefreshwith.Text = GetFullUpperCaseText(projectrefreshvariable, "Unique ID")
            FNname = "setupfieldsfortag"
            AddFieldNamesToAllFields()
            totalnumberoffields = UBound(fieldnamelist)
            CBSymbolText.Items.Clear()
            CBSymbolText2.Items.Clear()
            CBSymbolText3.Items.Clear()
            CBSymbolNote.Items.Clear()

            CBSymbolText.Items.Add("none")
            CBSymbolText2.Items.Add("none")
            CBSymbolText3.Items.Add("none")
            CBSymbolNote.Items.Add("none")

        Catch ex2 As Exception
            Logerrormessage("E1", "setupfieldsfortag")
            Exit Sub
        End Try

        Try 'fill up the task symbol text and notes fields combobox

            ' Slots 1 through 651 of fieldlist are read, so index 0 is never listed and fieldlist
            ' must reach index 651 or the loop throws and is logged as E2. CBAllDateFields
            ' receives these names but gets no none entry and no enterprise fields.
            For i = 1 To 651
                If fieldlist(i) <> Nothing Then
                    CBSymbolText.Items.Add(fieldlist(i))
                    CBSymbolText2.Items.Add(fieldlist(i))
                    CBSymbolText3.Items.Add(fieldlist(i))
                    CBSymbolNote.Items.Add(fieldlist(i))
                    CBAllDateFields.Items.Add(fieldlist(i))
                End If
            Next i

        Catch ex2 As Exception
            Logerrormessage("E2", "setupfieldsfortag")
        End Try

        Try
            ' In keyed unique ID mode no enterprise fields are offered.
            If iUseKeyedUniqueID = 1 Then
                Exit Sub
            End If

            Call GetCustomEnterpriseFieldsFromRegistry()
            ' Enterprise fields are loaded from the registry first, then added only for enterprise
            ' projects; objproject must be set or this check throws and is logged as E3.
            If objproject.Type = Microsoft.Office.Interop.MSProject.PjProjectType.pjProjectTypeNonEnterprise Then
                Exit Sub
            End If

            ' enterprisefieldcount is treated as the last index, so a value of 0 means one field
            ' and the loop runs from 0 to 0.
            If enterprisefieldcount >= 0 Then
                CBrefreshwith.Items.Add("----- Enterprise ------")
                CBSymbolText.Items.Add("----- Enterprise ------")
                CBSymbolText2.Items.Add("----- Enterprise ------")
                CBSymbolText3.Items.Add("----- Enterprise ------")
                CBSymbolNote.Items.Add("----- Enterprise ------")

                For i = 0 To enterprisefieldcount
                    If enterprisefields(i) <> Nothing Then
                        CBrefreshwith.Items.Add(enterprisefields(i))
                        CBSymbolText.Items.Add(enterprisefields(i))
                        CBSymbolText2.Items.Add(enterprisefields(i))
                        CBSymbolText3.Items.Add(enterprisefields(i))
                        CBSymbolNote.Items.Add(enterprisefields(i))
                    End If
                Next i
                ' The refresh selection is set again now that enterprise names are also in its
                ' list.
                CBrefreshwith.Text = GetFullUpperCaseText(projectrefreshvariable, "Unique ID")
            End If
        Catch ex3 As Exception
            Logerrormessage("E3", "setupfieldsfortag")
        End Try
    End Sub
    ''' <summary>
    ''' Keyed unique ID mode works only with the plain tag action: checking the box enables the ID
    ''' text box and disables the tag-and-update button, and unchecking reverses both.
    ''' </summary>
    Private Sub CHKUseKeyedUniqueID_CheckedChanged(sender As Object, e As EventArgs) Handles CHKUseKeyedUniqueID.CheckedChanged
        If CHKUseKeyedUniqueID.CheckState = CheckState.Checked Then
            TBKeyedUniqueID.Enabled = True
            WIZBUTTONTAGANDUPDATE.Enabled = False
        Else
            TBKeyedUniqueID.Enabled = False
            WIZBUTTONTAGANDUPDATE.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Ends the application only when OwnsTheProcess is true; otherwise nothing happens and the
    ''' form stays open.
    ''' </summary>
    Private Sub BTNCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        If OwnsTheProcess() = True Then
            Environment.Exit(0)
        End If
    End Sub

    Private Sub BTNHelp_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Same sequence as HANDLETAG, except the nickname is saved exactly as typed, with no clearing
    ''' of none values.
    ''' </summary>
    Private Sub BTNTag_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim a As String
        Dim retval As Integer

        iUpdateTextAndDates = 0
        saveregistrysetting("iupdatetextanddates", "0")

        Try
            KeyedUniqueID = TBKeyedUniqueID.Text
            saveregistrysetting("KeyedUniqueID", KeyedUniqueID)
            a = CBNickname.Text
            saveregistrysetting("currentnickname", a)

            ' The second read overwrites the first, so only milestonessymbol decides whether
            ' linking runs below; a value of 0 saves all settings but links nothing.
            retval = Getregistrysettinginteger("milestonesrow", "0")
            retval = Getregistrysettinginteger("milestonessymbol", "0")
            TaskIDField_Linking = LCase(CBrefreshwith.Text)
            Setcommonuniqueid(TaskIDField_Linking)

            TaskDateField_Linking = FixedUpText(CBAllDateFields.Text)
            StartSymbolTextLine1 = FixedUpText(CBSymbolText.Text)
            StartSymbolTextLine2 = FixedUpText(CBSymbolText2.Text)
            StartSymbolTextLine3 = FixedUpText(CBSymbolText3.Text)
            StartSymbolNoteField = FixedUpText(CBSymbolNote.Text)
            saveregistrysetting("StartSymbolNote", StartSymbolNoteField)
            saveregistrysetting("linktasksdatefield", TaskDateField_Linking)
            saveregistrysetting("linktasksidfield", TaskIDField_Linking)
            saveregistrysetting("StartSymbolTextLine1", StartSymbolTextLine1)
            saveregistrysetting("StartSymbolTextLine2", StartSymbolTextLine2)
            saveregistrysetting("StartSymbolTextLine3", StartSymbolTextLine3)
            If CHKUseKeyedUniqueID.CheckState = CheckState.Checked Then
                saveregistrysetting("iUseKeyedUniqueID", "1")
                iUseKeyedUniqueID = 1
            Else
                saveregistrysetting("iUseKeyedUniqueID", "0")
                iUseKeyedUniqueID = 0
            End If

            saveregistrysetting("updatedate", "0")
            If CHKUpdateSymbolText.CheckState = CheckState.Checked Then
                saveregistrysetting("TagSymbolTextAndNotes", "1")
            Else
                saveregistrysetting("TagSymbolTextAndNotes", "0")
            End If

            If retval >= 1 Then
                If iUseKeyedUniqueID = 1 Then
                    Linksymbols2KeyedUniqueID()
                Else
                    Linksymbols2()
                End If
            End If
        Catch ex As Exception
            a = "Exception: " & ex.Message
            Logerrormessage(a, "FormLinkSymbolToProject")
        End Try

        ' This sits after the Try block, so the process ends on success and after a logged
        ' exception alike.
        If OwnsTheProcess() = True Then
            Environment.Exit(0)
        End If
    End Sub

    Private Sub TXTHelp_Click(ByVal sender As Object, ByVal e As EventArgs)
        HelpTopicName = "Microsoft_Project_Import_-_Link_a_symbol_to_Microsoft_Project_using_the_right-click.htm"

        Showthehelp(Me)
    End Sub

    Private Sub TXTCancel_Click(ByVal sender As Object, ByVal e As EventArgs)

        If OwnsTheProcess() = True Then
            Environment.Exit(0)
        End If
    End Sub
    ''' <summary>
    ''' Tag-only action: clears the update-text-and-dates flag in memory and in the registry, saves
    ''' every selection, writes updatedate as 0 and then links.
    ''' </summary>
    Private Sub HANDLETAG()
        Dim a As String
        Dim retval As Integer

        iUpdateTextAndDates = 0
        saveregistrysetting("iupdatetextanddates", "0")

        Try
            KeyedUniqueID = TBKeyedUniqueID.Text
            saveregistrysetting("KeyedUniqueID", KeyedUniqueID)
            a = CBNickname.Text
            ' Any nickname containing none in any letter case is saved as blank; for example, None
            ' and (none) both become an empty string.
            If InStr(LCase(a), "none") > 0 Then
                a = ""
            End If
            saveregistrysetting("currentnickname", a)

            retval = Getregistrysettinginteger("milestonesrow", "0")
            retval = Getregistrysettinginteger("milestonessymbol", "0")
            ' The ID field name is lower-cased before it is stored and passed to
            ' Setcommonuniqueid, so the upper-case display text from the combo never reaches the
            ' saved setting.
            TaskIDField_Linking = LCase(CBrefreshwith.Text)
            Setcommonuniqueid(TaskIDField_Linking)

            ' Each selected field name goes through FixedUpText before it is saved, so the
            ' registry holds the normalised form, which the load routine later puts back into the
            ' combos.
            TaskDateField_Linking = FixedUpText(CBAllDateFields.Text)
            StartSymbolTextLine1 = FixedUpText(CBSymbolText.Text)
            StartSymbolTextLine2 = FixedUpText(CBSymbolText2.Text)
            StartSymbolTextLine3 = FixedUpText(CBSymbolText3.Text)
            StartSymbolNoteField = FixedUpText(CBSymbolNote.Text)
            saveregistrysetting("StartSymbolNote", StartSymbolNoteField)
            saveregistrysetting("linktasksdatefield", TaskDateField_Linking)
            saveregistrysetting("linktasksidfield", TaskIDField_Linking)
            saveregistrysetting("StartSymbolTextLine1", StartSymbolTextLine1)
            saveregistrysetting("StartSymbolTextLine2", StartSymbolTextLine2)
            saveregistrysetting("StartSymbolTextLine3", StartSymbolTextLine3)
            ' The checked state is copied both to the registry and to iUseKeyedUniqueID, which
            ' picks the linking routine below.
            If CHKUseKeyedUniqueID.CheckState = CheckState.Checked Then
                saveregistrysetting("iUseKeyedUniqueID", "1")
                iUseKeyedUniqueID = 1
            Else
                saveregistrysetting("iUseKeyedUniqueID", "0")
                iUseKeyedUniqueID = 0
            End If

            saveregistrysetting("updatedate", "0")
            If CHKUpdateSymbolText.CheckState = CheckState.Checked Then
                saveregistrysetting("TagSymbolTextAndNotes", "1")
            Else
                saveregistrysetting("TagSymbolTextAndNotes", "0")
            End If

            If retval >= 1 Then
                If iUseKeyedUniqueID = 1 Then
                    Linksymbols2KeyedUniqueID()
                Else
                    Linksymbols2()
                End If
            End If
        Catch ex As Exception
            a = "Exception: " & ex.Message
            Logerrormessage(a, "FormLinkSymbolToProject")
        End Try

        If OwnsTheProcess() = True Then
            Environment.Exit(0)
        End If
    End Sub
    ''' <summary>
    ''' Tag-and-update action: matches HANDLETAG except that it sets iUpdateTextAndDates and the
    ''' iupdatetextanddates and updatedate settings to 1, and passes the keyed ID through
    ''' FixedUpText before saving it.
    ''' </summary>
    Private Sub HANDLETAGANDUPDATE()
        Dim a As String
        Dim retval As Integer

        iUpdateTextAndDates = 1
        saveregistrysetting("iupdatetextanddates", "1")

        Try
            KeyedUniqueID = FixedUpText(TBKeyedUniqueID.Text)
            a = CBNickname.Text
            If InStr(LCase(a), "none") > 0 Then
                a = ""
            End If
            saveregistrysetting("currentnickname", a)

            retval = Getregistrysettinginteger("milestonesrow", "0")
            retval = Getregistrysettinginteger("milestonessymbol", "0")
            TaskIDField_Linking = LCase(CBrefreshwith.Text)
            Setcommonuniqueid(TaskIDField_Linking)

            TaskDateField_Linking = FixedUpText(CBAllDateFields.Text)
            StartSymbolTextLine1 = FixedUpText(CBSymbolText.Text)
            StartSymbolTextLine2 = FixedUpText(CBSymbolText2.Text)
            StartSymbolTextLine3 = FixedUpText(CBSymbolText3.Text)
            StartSymbolNoteField = FixedUpText(CBSymbolNote.Text)
            saveregistrysetting("KeyedUniqueID", KeyedUniqueID)
            saveregistrysetting("StartSymbolNote", StartSymbolNoteField)
            saveregistrysetting("linktasksdatefield", TaskDateField_Linking)
            saveregistrysetting("linktasksidfield", TaskIDField_Linking)
            saveregistrysetting("StartSymbolTextLine1", StartSymbolTextLine1)
            saveregistrysetting("StartSymbolTextLine2", StartSymbolTextLine2)
            saveregistrysetting("StartSymbolTextLine3", StartSymbolTextLine3)
            If CHKUseKeyedUniqueID.CheckState = CheckState.Checked Then
                saveregistrysetting("iUseKeyedUniqueID", "1")
                iUseKeyedUniqueID = 1
            Else
                saveregistrysetting("iUseKeyedUniqueID", "0")
                iUseKeyedUniqueID = 0
            End If

            saveregistrysetting("updatedate", "1")
            If CHKUpdateSymbolText.CheckState = CheckState.Checked Then
                saveregistrysetting("TagSymbolTextAndNotes", "1")
            Else
                saveregistrysetting("TagSymbolTextAndNotes", "0")
            End If

            If retval >= 1 Then
                ' iUseKeyedUniqueID is read from the check box above.
                If iUseKeyedUniqueID = 1 Then
                    Linksymbols2KeyedUniqueID()
                Else
                    Linksymbols2()
                End If
            End If
        Catch ex As Exception
            a = "Exception: " & ex.Message
            Logerrormessage(a, "FormLinkSymbolToProject")
        End Try

        If OwnsTheProcess() = True Then
            Environment.Exit(0)
        End If

    End Sub
    Private Sub WIZHELPBUTTON_Click(sender As Object, e As EventArgs) Handles WIZHELPBUTTON.Click
        HelpTopicName = "Microsoft_Project_Import_-_Link_a_symbol_to_Microsoft_Project_using_the_right-click.htm"
        Showthehelp(Me)
    End Sub
    Private Sub WIZBUTTONTAGANDUPDATE_Click(sender As Object, e As EventArgs) Handles WIZBUTTONTAGANDUPDATE.Click
        HANDLETAGANDUPDATE()
    End Sub
    Private Sub WIZBUTTONTAG_Click(sender As Object, e As EventArgs) Handles WIZBUTTONTAG.Click
        HANDLETAG()
    End Sub
    ''' <summary>
    ''' Hides the form first, then hands off to CleanupAndEnd; unlike the other cancel handlers, it
    ''' does not check OwnsTheProcess.
    ''' </summary>
    Private Sub WIZBUTTONCANCEL_Click(sender As Object, e As EventArgs) Handles WIZBUTTONCANCEL.Click
        Me.Hide()
        CleanupAndEnd()
    End Sub

    ''' <summary>
    ''' A second Load handler for the same form; it only applies MakeCard, while FormTagSymbol_Load
    ''' does the field setup.
    ''' </summary>
    Private Sub FormLinkSymbolToProject_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Call MakeCard(Me)
    End Sub
End Class

''' <summary>
''' Lets the user pick a swim-lane chart type, loads that type's coded template (or the user's own
''' template) into objMilestonesTemp, and shows a bitmap preview of it. When the form becomes
''' visible it fills the settings drop-downs from the sheet headers, restores the saved choices from
''' the registry with mSwimFormReady cleared, and then loads the template once. Changing the type or
''' the keep-template box saves the choice and reloads. Make Chart and Next first copy the
''' selections into shared fields and the registry. All three change handlers check mSwimFormReady,
''' so changes made by code do not reload or save.
''' </summary>
Public Class FormXLSWizardSwimLane


    ' The type list and the keep-template box trigger a reload as they
    ' change, so restoring their saved selection must not reload.
    Private mSwimFormReady As Boolean
    ''' <summary>
    ''' Header names from the last PopulateGroupCode call; it stays an empty list if that read
    ''' fails.
    ''' </summary>
    Private mHeaderNames As New List(Of String)

    ''' <summary>
    ''' The flag stays False until this handler runs, so change events raised while the form's
    ''' controls are first set up do nothing.
    ''' </summary>
    Private Sub FormXLSWizardSwimLane_Load(Sender As System.Object, E As System.EventArgs) Handles MyBase.Load
        MoveTheFormExcel(Me)
        mSwimFormReady = True
    End Sub

    ' RegKey value "ptemplatename" for the group a coded chart uses
    '
    Private Function CodedTemplateKey() As String
        ' Normalised type text; if it comes back empty, for example with nothing chosen in
        ' CBcodedtype, the key falls back to "codedsymbolsandbars2".
        Dim aKey As String
        aKey = FixedUpText(Trim(CBcodedtype.Text))
        If Len(aKey) < 1 Then
            aKey = "codedsymbolsandbars2"
        End If
        CodedTemplateKey = aKey
    End Function

    ' Swim-lane charts start from a coded template: load a copy of it
    ' into Milestones and show a preview. If the user has loaded
    ' their own template (and asked to keep using it) that file is the
    ' starting point instead of the standard one.
    '
    Private Sub LoadCodedTemplate()
        ' In refresh mode nothing is loaded and no preview is drawn.
        If bRefreshMode Then Exit Sub

        Dim aKey, aSysFolder, aTemplate, aPersonalTemplate As String

        aKey = CodedTemplateKey()
        ' The key goes to both the shared ptemplatename and the registry, so later steps read the
        ' same group.
        ptemplatename = aKey
        Saveregistrysetting("ptemplatename", aKey)

        aSysFolder = Getregistrysetting("sysfolder", "")
        aPersonalTemplate = Trim$(Getregistrysetting("excharttemplate", ""))
        ' The personal template is used only when the box is checked, the stored path is not blank
        ' and the file exists. Otherwise the path is built from the sysfolder setting, so that
        ' value must end with a backslash because none is added here.
        If KeepPersonalTemplate.Checked AndAlso Len(aPersonalTemplate) > 0 AndAlso System.IO.File.Exists(aPersonalTemplate) Then
            aTemplate = aPersonalTemplate
            Try
                CurrentTemplate.Text = System.IO.Path.GetFileName(aPersonalTemplate)
            Catch ex As Exception
            End Try
        Else
            aTemplate = aSysFolder & "msp\" & aKey & ".mlr"
            Try
                CurrentTemplate.Text = System.IO.Path.GetFileName(aTemplate)
            Catch ex As Exception
            End Try
        End If

        ' The steps after the load run in order. An exception at any step skips the rest and is
        ' logged, but the preview below still runs.
        Try
            If objMilestonesTemp Is Nothing Then GetMilestones()
            DebugLogMilestones("LoadFileAsTemplateRC (LoadCodedTemplate)", aTemplate)
            SmartStringToInt(CStr(objMilestonesTemp.LoadFileAsTemplateRC(aTemplate)), 1)
            XLSCaptureBaselineColorTheme(objMilestonesTemp)
            NoteTemplateLoaded(aTemplate, objMilestonesTemp)
            TrimCodedRows(objMilestonesTemp)
        Catch ex As Exception
            Logerrormessage("E1", "LoadCodedTemplate")
        End Try

        ' Runs even when the load failed, so the picture shows whatever objMilestonesTemp now
        ' holds.
        showpreviewy()
    End Sub

    Private Sub CBcodedtype_SelectedIndexChanged(Sender As System.Object, E As System.EventArgs) Handles CBcodedtype.SelectedIndexChanged
        ' Clearing the selection (index -1) also raises this event; the guard ignores that as well
        ' as changes made while the flag is off.
        If mSwimFormReady AndAlso CBcodedtype.SelectedIndex >= 0 Then
            Saveregistrysetting("swimcodedtype", CBcodedtype.Text)
            LoadCodedTemplate()
            UpdateSymbolsAndBarsFieldStates()
        End If
    End Sub

    ' Only Coded Symbols and Bars uses the symbol fields, and only the
    ' Gantt Bars and Work Centers types use the bar settings; the load
    ' graph belongs to Coded Work Centers alone.
    '
    Private Sub UpdateSymbolsAndBarsFieldStates()
        Dim aSymbolsAndBars As Boolean
        Dim aGantt As Boolean
        ' For example, "codedworkcenters" gives aSymbolsAndBars False and aGantt True, and shows
        ' the load controls. "codedsymbolsandbars2" gives False for all three.
        aSymbolsAndBars = (CodedTemplateKey() = "codedsymbolsandbars")
        aGantt = (CodedTemplateKey() = "codedganttbars" OrElse CodedTemplateKey() = "codedworkcenters")
        SwimSettings.SetFieldStates(aSymbolsAndBars, aGantt)
        Dim aWorkCenters As Boolean
        aWorkCenters = (CodedTemplateKey() = "codedworkcenters")
        LBL_LaneLoad.Visible = aWorkCenters
        CB_LaneLoad.Visible = aWorkCenters
        ShowSwimLaneDescription()
    End Sub

    Private Sub FormXLSWizardSwimLane_VisibleChanged(Sender As System.Object, E As EventArgs) Handles MyBase.VisibleChanged
        Dim aCodedKey As String
        Dim aReadyBefore As Boolean
        If Me.Visible Then
            ' The drop-downs are filled from the sheet before any saved selection is applied to
            ' them.
            PopulateGroupCode()

            ' Restore the saved selections with the ready flag cleared so
            ' their change handlers do not reload the template.
            aReadyBefore = mSwimFormReady
            mSwimFormReady = False
            Try
                aCodedKey = Getregistrysetting("swimcodedtype", "")
                ' The saved type is applied only if it matches one of the list items; otherwise
                ' the current selection stays.
                If Len(aCodedKey) > 0 AndAlso CBcodedtype.Items.Contains(aCodedKey) Then
                    CBcodedtype.Text = aCodedKey
                End If
                aCodedKey = Trim$(Getregistrysetting("excharttemplate", ""))
                ' The box is checked only when the stored template file exists and
                ' "swimkeeppersonaltemplate" is 1, which is also its default.
                KeepPersonalTemplate.Checked = (Len(aCodedKey) > 0 AndAlso System.IO.File.Exists(aCodedKey) AndAlso Getregistrysettinginteger("swimkeeppersonaltemplate", "1") = 1)
                SwimSettings.MinimizeRows.Checked = (Getregistrysettinginteger("swimminimizerows", "0") = 1)
                RestoreLaneLoad()
            Finally
                ' Restored in Finally, so a failed registry read cannot leave the handlers
                ' switched off.
                mSwimFormReady = aReadyBefore
            End Try

            If objMilestonesTemp Is Nothing Then GetMilestones()
            ' The change handlers were suppressed above, so the template is loaded here exactly
            ' once, using the restored choices.
            LoadCodedTemplate()
            UpdateSymbolsAndBarsFieldStates()
        End If
    End Sub


    ' populate the settings drop-downs from the spreadsheet headers
    '
    Private Sub PopulateGroupCode()

        Try
            ' CurrentRange is refreshed before the headers are read. On failure the error is
            ' logged and the drop-downs keep their earlier contents.
            CurrentRange = RetrieveRange()
            mHeaderNames = ReadHeaderNames()
            SwimSettings.PopulateFields(mHeaderNames)
        Catch ex As Exception
            Logerrormessage("E1", "PopulateGroupCode")
        End Try

    End Sub

    Private Function ReadHeaderNames() As List(Of String)
        Return SheetHeaderNames()
    End Function

    Private Function GroupCodeFromRegistry() As Integer
        GroupCodeFromRegistry = XLSGroupCodeFromSettings(0)
    End Function

    Public Sub showpreviewy()

        ' Clearing first means GetImage returns Nothing unless the copy below put a bitmap on the
        ' clipboard; in that case Picture1 keeps its previous image. The user's clipboard contents
        ' are lost.
        My.Computer.Clipboard.Clear()

        objMilestonesTemp.SetInternetPublishingOptions(2, "0", 1, 1, 1, 1, "DDTest", 70, 2, 1, 1, 1, 1, 1, 1, 1)
        objMilestonesTemp.copybitmaptoclipboard(1)

        Try
            Dim img As Image
            img = My.Computer.Clipboard.GetImage()
            ' Once a first image arrives, the bitmap is copied again and the second image is the
            ' one displayed.
            If Not img Is Nothing Then
                objMilestonesTemp.copybitmaptoclipboard(1)
                img = My.Computer.Clipboard.GetImage()
                Try

                    Picture1.Image = img

                Catch ex As Exception
                End Try
            End If
        Catch
            Logerrormessage("E2", "refreshpictures")
        End Try

        Try

            ' This method is public and may run while the form is hidden; it brings the form
            ' forward only when the form is shown.
            If Me.Visible Then
                Me.BringToFront()
                Activate()
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub BTN_Back_Click(Sender As System.Object, E As System.EventArgs) Handles BTN_Back.Click

        If FormXLSMainWindowx Is Nothing Then FormXLSMainWindowx = New FormXLSMainWindow

        ShowNextXLSForm(FormXLSMainWindowx, Me)

    End Sub

    Private Sub CaptureSwimSelections()
        iCoded = 1
        iGroupCode = GroupCodeFromRegistry()
        ' The drop-down indexes are stored 1-based: the third item (index 2) gives 3, and no
        ' selection (-1) gives 0.
        iSymbologyField = SwimSettings.CBsymbologyfield.SelectedIndex + 1
        iToolboxRowField = SwimSettings.CBToolboxrow.SelectedIndex + 1
        iMilestonesRowField = SwimSettings.CBMilestonesRow.SelectedIndex + 1
        SwimSettings.SaveFieldName(SwimSettings.CBsymbologyfield, "codedsymbolsandbarssymbology")
        SwimSettings.SaveFieldName(SwimSettings.CBToolboxrow, "codedsymbolsandbarstoolbox")
        SwimSettings.SaveFieldName(SwimSettings.CBMilestonesRow, "codedsymbolsandbarsrownumber")
        SaveLaneLoad()
        ' The settings are saved before the rows are trimmed and before the profile is saved.
        Saveregistrysetting("swimminimizerows", If(SwimSettings.MinimizeRows.Checked, "1", "0"))
        ptemplatename = CodedTemplateKey()
        Saveregistrysetting("ptemplatename", ptemplatename)
        TrimCodedRows(objMilestonesTemp)
        XLSSaveSettings.SaveLoadedProfile()
        mReportCodedCreation = GetShowCreationReportPref()
    End Sub

    ' Coded Symbols and Bars needs no codes; every other type needs at
    ' least one defined code. Say so and send the user to the set-up
    ' screen rather than building a chart without codes.
    '
    Private Function CodesDefined() As Boolean
        ' This type needs no codes, so it passes without reading them.
        If CodedTemplateKey() = "codedsymbolsandbars" Then
            CodesDefined = True
            Exit Function
        End If
        Try
            ' Errors from reading the codes are ignored so that the count check below still
            ' decides.
            CurrentCodesGetSet(1)
        Catch
        End Try
        If DefinedCodeCount() > 0 Then
            CodesDefined = True
        Else
            MsgBox("No codes are defined. Use Set up codes to define the codes first.", MsgBoxStyle.Information, "Swim Lane")
            CodesDefined = False
        End If
    End Function

    Private Sub BTN_MakeChart_Click(Sender As System.Object, E As System.EventArgs) Handles BTN_MakeChart.Click

        ' Codes are checked before anything is captured, so a refusal here saves nothing. If
        ' ConfirmSymbolTextOrNotes returns False, the selections are saved but the form stays
        ' open.
        If Not CodesDefined() Then Exit Sub
        CaptureSwimSelections()
        If ConfirmSymbolTextOrNotes(Me) Then
            Me.Hide()
            MakeChart()
        End If

    End Sub

    Private Sub BTN_Next_Click(Sender As System.Object, E As System.EventArgs) Handles BTN_Next.Click

        ' Next does not check for codes; it only saves the selections and moves on.
        CaptureSwimSelections()

        ' The next form is created again if it was never made or has been disposed.
        If FormXLSWizardAddTextx Is Nothing OrElse FormXLSWizardAddTextx.IsDisposed Then FormXLSWizardAddTextx = New FormXLSWizardAddText

        ShowNextXLSForm(FormXLSWizardAddTextx, Me)

    End Sub

    Private Sub BTN_LoadTemplate_Click(Sender As Object, E As EventArgs) Handles BTN_LoadTemplate.Click

        Dim aTemplate As String

        aTemplate = LoadTemplate()
        ' A blank result, such as a cancelled file choice, leaves the settings untouched.
        If Len(Trim$(aTemplate)) < 1 Then Exit Sub

        Dim aReadyBefore As Boolean
        Saveregistrysetting("excharttemplate", aTemplate)
        ' Setting the check box with the flag cleared stops its handler from loading too, so the
        ' template loads only once, below.
        aReadyBefore = mSwimFormReady
        mSwimFormReady = False
        KeepPersonalTemplate.Checked = True
        mSwimFormReady = aReadyBefore
        ' The handler was suppressed, so the keep choice is saved here instead.
        Saveregistrysetting("swimkeeppersonaltemplate", "1")
        LoadCodedTemplate()
    End Sub

    Private Sub KeepPersonalTemplate_CheckedChanged(Sender As Object, E As EventArgs) Handles KeepPersonalTemplate.CheckedChanged
        If mSwimFormReady Then
            Saveregistrysetting("swimkeeppersonaltemplate", If(KeepPersonalTemplate.Checked, "1", "0"))
            LoadCodedTemplate()
        End If
    End Sub

    Private Sub RestoreLaneLoad()
        Dim aSaved As String
        Dim aIndex As Integer
        Try
            ' The list is rebuilt as "Count of orders" first, then each non-blank header except
            ' "none" (any case), with no duplicates. A saved value not found in the list selects
            ' index 0. For example, a saved "Hours" with no such header selects "Count of orders".
            aSaved = Trim$(Getregistrysetting("swimlaneloadfield", "Count of orders"))
            CB_LaneLoad.Items.Clear()
            CB_LaneLoad.Items.Add("Count of orders")
            Try
                ' If the range cannot be read, the headers come from the current CurrentRange.
                CurrentRange = RetrieveRange()
            Catch ex As Exception
            End Try
            For Each aName As String In SheetHeaderNames()
                If Len(aName) > 0 AndAlso LCase$(aName) <> "none" AndAlso CB_LaneLoad.Items.IndexOf(aName) < 0 Then
                    CB_LaneLoad.Items.Add(aName)
                End If
            Next
            aIndex = CB_LaneLoad.Items.IndexOf(aSaved)
            ' This raises the selection handler, which saves only when the form is ready and
            ' visible.
            CB_LaneLoad.SelectedIndex = If(aIndex >= 0, aIndex, 0)
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSWizardSwimLane.RestoreLaneLoad")
        End Try
    End Sub

    Private Sub SaveLaneLoad()
        Saveregistrysetting("swimlaneloadfield", Trim$(CB_LaneLoad.Text))
    End Sub

    Private Sub CB_LaneLoad_SelectedIndexChanged(Sender As Object, E As EventArgs) Handles CB_LaneLoad.SelectedIndexChanged
        If mSwimFormReady AndAlso Me.Visible Then SaveLaneLoad()
    End Sub

    Private Sub BTN_SetUpCodes_Click(Sender As Object, E As EventArgs) Handles BTN_SetUpCodes.Click

        iGroupCode = GroupCodeFromRegistry()

        ' "codedsymbolsandbars" has no setup screen, "codedsymbolsandbars2" uses the second
        ' definitions form, and every other key uses the third.
        Select Case CodedTemplateKey()
            Case "codedsymbolsandbars"
                ' Symbols come from the template itself and the counts
                ' from the three number fields; there are no codes to set up.
                MsgBox("Coded Symbols and Bars does not use a code setup screen -- the symbols and bars come from the template and the three number fields.", MsgBoxStyle.Information, "Swim Lane")
                Exit Sub
            Case "codedsymbolsandbars2"
                FormXLSCodeDefinitions2x.Getgraphicsandsetcontrols()
                Shownewform(FormXLSCodeDefinitions2x, Me)
            Case Else
                FormXLSCodeDefinitions3x.Getgraphicsandsetcontrols()
                Shownewform(FormXLSCodeDefinitions3x, Me)
        End Select

    End Sub

    Private Sub BTN_Cancel_Click(Sender As System.Object, E As System.EventArgs) Handles BTN_Cancel.Click
        Me.Hide()
        ' The form is hidden before QuitIfHost runs.
        QuitIfHost()
    End Sub

    Private Sub BTNMoreSettings_Click(Sender As System.Object, E As System.EventArgs) Handles BTNMoreSettings.Click
        Try
            ' Shown as a modal dialog owned by this form; failures are logged.
            SwimSettings.ShowDialog(Me)
        Catch ex As Exception
            Logerrormessage("E1", "BTNMoreSettings_Click")
        End Try
    End Sub
    Private Sub ShowSwimLaneDescription()
        Try
            ' On error the description keeps its previous text.
            TXTSwimDescription.Text = XLSSwimLaneTypeDescription(CodedTemplateKey())
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A second handler for the same Load event.
    ''' </summary>
    Private Sub FormXLSWizardSwimLane_CardLoad(Sender As System.Object, E As System.EventArgs) Handles MyBase.Load
        MakeCard(Me)
    End Sub
End Class

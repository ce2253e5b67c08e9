Public Class FormXLSWizardAddText
    Dim mHeaders As New List(Of String)

    Private Sub FormXLSWizardAddText_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            MoveTheFormExcel(Me)
            PopulateTextCombos()
            ' The stored settings use "1" for on; a missing value defaults to off.
            CHKShowNotesOnSchedule.Checked = Getregistrysettinginteger("swimshownote", "0") = 1
            SetStaggerAvailability()
            CHKNoteFrame.Checked = Getregistrysettinginteger("xlsnoteframe", "0") = 1
            ' A stored -1 means no connector has been saved yet.
            NoteConnectorSetupCombo(CBNoteConnector, Getregistrysettinginteger("xlsnoteconnector", "-1"))
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSWizardAddText_Load")
        End Try
    End Sub

    ' Each visit to the page refreshes the combos with whatever columns are now
    ' mapped, and refreshes the enabled state, the preview and the buttons.
    Private Sub FormXLSWizardAddText_VisibleChanged(sender As Object, e As EventArgs) _
        Handles Me.VisibleChanged
        ' This event also fires when the page is hidden; the refresh runs only when it is shown.
        If Me.Visible = True Then
            PopulateTextCombos()
            SetSimpleFinishControlsEnabled()
            SetStaggerAvailability()
            ShowTemplatePreview()
            SetNextOrMakeChart()
        End If
    End Sub

    ' Enables or disables the start and finish text items to suit the coded
    ' finish format and the roadmap-style templates.
    Private Sub SetSimpleFinishControlsEnabled()
        Try
            Dim coded As Boolean = (iCoded = 1 OrElse IsFinishDatesScattered(ptemplatename)) AndAlso CodedSimpleFinishFormat(ptemplatename)
            Dim templateKey As String = FixedUpText(If(ptemplatename, ""))
            Dim roadmap As Boolean = (iCoded <> 1 AndAlso (templateKey = "presentationtimeline" OrElse templateKey = "birdsonthewire"))
            ' The start text and note controls are disabled for a coded finish
            ' format or a roadmap-style template.
            Dim mirror As Boolean = If(coded, True, roadmap)
            Dim startControls() As Control = {CBStartSymbolTextLine1, CBStartSymbolTextLine2, CBStartSymbolTextLine3, CBStartSymbolNote, _
                                              Label10, Label2, Label6, Label9, Label4, Label12}
            For Each c As Control In startControls
                c.Enabled = Not mirror
            Next
            ' A coded finish format leaves the second and third finish lines unused.
            Dim nothingControls() As Control = {CBFinishSymbolTextLine2, CBFinishSymbolTextLine3, Label7, Label8}
            For Each c As Control In nothingControls
                c.Enabled = Not coded
            Next
            ' When only the roadmap text applies, finish line 1 and all second
            ' and third lines are disabled.
            Dim finishText As Boolean = RoadmapTextOnly()
            ' This runs after the coded and roadmap rules and only disables controls, so
            ' roadmap-only text overrides them.
            CBFinishSymbolTextLine1.Enabled = Not finishText
            Label3.Enabled = Not finishText
            If finishText Then
                Dim extraLines() As Control = {CBStartSymbolTextLine2, Label6, CBStartSymbolTextLine3, Label9, _
                                               CBFinishSymbolTextLine2, Label7, CBFinishSymbolTextLine3, Label8}
                For Each c As Control In extraLines
                    c.Enabled = False
                Next
            End If
        Catch ex As Exception
            Logerrormessage("E1", "SetSimpleFinishControlsEnabled")
        End Try
    End Sub

    ' Stagger is offered only where the current template's notes can stagger.
    Private Sub SetStaggerAvailability()
        Try
            If NotesCanStagger(CurrentTemplateKey) Then
                CHKStaggerNotes.Enabled = True
                CHKStaggerNotes.Checked = Getregistrysettinginteger("xlsstaggernotes", "0") = 1
            Else
                CHKStaggerNotes.Checked = False
                CHKStaggerNotes.Enabled = False
            End If
        Catch
        End Try
    End Sub

    Public Sub ShowTemplatePreview()
        If objMilestonesTemp Is Nothing Then Exit Sub
        Try
            ' The clipboard is cleared first so an older image is not shown as this preview.
            My.Computer.Clipboard.Clear()
            objMilestonesTemp.SetInternetPublishingOptions(2, "0", 1, 1, 1, 1, "DDTest", 70, 2, 1, 1, 1, 1, 1, 1, 1)
            objMilestonesTemp.copybitmaptoclipboard(1)
            Dim img As Image = My.Computer.Clipboard.GetImage()
            ' If no bitmap comes back, the previous preview stays in place.
            If img IsNot Nothing Then
                PictureBox1.Image = img
            End If
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSWizardAddText.ShowTemplatePreview")
        End Try
    End Sub

    Private Sub PopulateTextCombos()
        mHeaders = New List(Of String)
        Try
            Dim xlRange = CommonExcelObject.ActiveSheet.UsedRange
            Dim intColCount As Integer = xlRange.Columns.Count
            Dim ValArray = xlRange.Rows(1).Value
            ' A one-cell first row gives a single value rather than a 2-D array. The & "" turns an
            ' empty cell into "".
            If intColCount <= 1 Then
                mHeaders.Add(ValArray & "")
            Else
                ' The multi-cell Value array is 1-based in both dimensions, so row 1 holds the
                ' headers.
                For j As Integer = 1 To intColCount
                    Dim hdr = ValArray(1, j)
                    mHeaders.Add(If(hdr Is Nothing, "", CStr(hdr)))
                Next
            End If
        Catch
        End Try

        FillCombo(CBStartSymbolTextLine1, iStartText1)
        FillCombo(CBStartSymbolTextLine2, iStartText2)
        FillCombo(CBStartSymbolTextLine3, iStartText3)
        FillCombo(CBStartSymbolNote, iStartNote)
        FillCombo(CBFinishSymbolTextLine1, iFinishText1)
        FillCombo(CBFinishSymbolTextLine2, iFinishText2)
        FillCombo(CBFinishSymbolTextLine3, iFinishText3)
        FillCombo(CBSymbolNoteFinish, iFinishNote)
    End Sub

    Private Sub FillCombo(cb As ComboBox, mappedCol As Integer)
        cb.Items.Clear()
        cb.Items.Add("none")
        For Each h In mHeaders
            cb.Items.Add(h)
        Next
        ' Combo index 0 is "none", so index N is the Nth spreadsheet column; for example, with 5
        ' headers and mapped column 3, index 3 is selected. Any mapped column outside 1 to the
        ' header count falls back to "none".
        If mappedCol >= 1 AndAlso mappedCol <= mHeaders.Count Then
            cb.SelectedIndex = mappedCol
        Else
            cb.SelectedIndex = 0
        End If
    End Sub

    Private Sub CaptureSelections()
        ' SelectedIndex is -1 when nothing is selected; Math.Max turns that into 0 ("none").
        ' Because "none" sits at index 0, every other index is already the 1-based column number.
        ' If the headers could not be read, the combos hold only "none" and the mapping is kept.
        If mHeaders.Count > 0 Then
            iStartText1 = Math.Max(0, CBStartSymbolTextLine1.SelectedIndex)
            iStartText2 = Math.Max(0, CBStartSymbolTextLine2.SelectedIndex)
            iStartText3 = Math.Max(0, CBStartSymbolTextLine3.SelectedIndex)
            iStartNote = Math.Max(0, CBStartSymbolNote.SelectedIndex)
            iFinishText1 = Math.Max(0, CBFinishSymbolTextLine1.SelectedIndex)
            iFinishText2 = Math.Max(0, CBFinishSymbolTextLine2.SelectedIndex)
            iFinishText3 = Math.Max(0, CBFinishSymbolTextLine3.SelectedIndex)
            iFinishNote = Math.Max(0, CBSymbolNoteFinish.SelectedIndex)
        End If
        Saveregistrysetting("swimshownote", If(CHKShowNotesOnSchedule.Checked, "1", "0"))
        ' A disabled stagger box has been forced off, so it is not saved, and the user's stored
        ' preference survives templates that cannot stagger.
        If CHKStaggerNotes.Enabled Then
            Saveregistrysetting("xlsstaggernotes", If(CHKStaggerNotes.Checked, "1", "0"))
        End If
        Saveregistrysetting("xlsnoteframe", If(CHKNoteFrame.Checked, "1", "0"))
        Saveregistrysetting("xlsnoteconnector", CBNoteConnector.SelectedIndex)

        SaveExcelColumns("ExcelCurrentMap")
    End Sub

    Private Sub CBNoteConnector_DrawItem(sender As Object, e As DrawItemEventArgs) _
        Handles CBNoteConnector.DrawItem
        NoteConnectorDrawItem(CType(sender, ComboBox), e)
    End Sub

    Private Sub BTN_Back_Click(sender As Object, e As EventArgs) Handles BTN_Back.Click
        ' Choices are saved before leaving, so they come back when the user returns to this page.
        CaptureSelections()
        ' A coded chart goes back to the swim-lane page.
        If iCoded = 1 Then
            ' Each target page is made again if it was never created or has been disposed.
            If FormXLSWizardSwimLanex Is Nothing OrElse FormXLSWizardSwimLanex.IsDisposed Then FormXLSWizardSwimLanex = New FormXLSWizardSwimLane
            ShowNextXLSForm(FormXLSWizardSwimLanex, Me)
            Return
        End If
        ' A build that came from the wizard goes back to column mapping rather
        ' than the chart type page.
        If BuildCameFromWizard() Then
            If FormXLSWizardChooseColumnsx Is Nothing OrElse FormXLSWizardChooseColumnsx.IsDisposed Then FormXLSWizardChooseColumnsx = New FormXLSWizardChooseColumns
            ShowNextXLSForm(FormXLSWizardChooseColumnsx, Me)
            Return
        End If
        If FormXLSWizardChartTypex Is Nothing OrElse FormXLSWizardChartTypex.IsDisposed Then FormXLSWizardChartTypex = New FormXLSWizardChartType
        ShowNextXLSForm(FormXLSWizardChartTypex, Me)
    End Sub

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        ' The page is hidden rather than closed, so it can be shown again.
        Me.Hide()
        QuitIfHost()
    End Sub

    ' From the text step onward, the "next" button leads to the next page.
    Private Sub SetNextOrMakeChart()
        Try
            ' From this page on, BTN_MakeChart moves to the next page, and BTN_Finish builds the
            ' chart at once.
            BTN_MakeChart.Text = "next"
            ToolTip1.SetToolTip(BTN_MakeChart, "Go on to the next page.")
            BTN_Finish.Visible = True
        Catch
        End Try
    End Sub

    Private Sub BTN_Finish_Click(sender As Object, e As EventArgs) Handles BTN_Finish.Click
        CaptureSelections()
        SaveLoadedProfile()
        ' A coded chart takes the creation report setting from the saved preference.
        If iCoded = 1 Then mReportCodedCreation = GetShowCreationReportPref()
        ' If the check is declined, the page stays open and no chart is made.
        If ConfirmSymbolTextOrNotes(Me) Then
            Me.Hide()
            MakeChart()
        End If
    End Sub

    Private Sub BTN_MakeChart_Click(sender As Object, e As EventArgs) Handles BTN_MakeChart.Click
        CaptureSelections()
        SaveLoadedProfile()
        ' Coded charts set their lines per page before the layout page opens.
        If iCoded = 1 Then PresetCodedLinesPerPage()
        ' A non-coded build that came from the wizard continues to the
        ' data-graph page; everything else goes straight to the layout page.
        If iCoded <> 1 AndAlso BuildCameFromWizard() Then
            If FormXLSWizardDataGraph1x Is Nothing OrElse FormXLSWizardDataGraph1x.IsDisposed Then FormXLSWizardDataGraph1x = New FormXLSWizardDataGraph1
            ShowNextXLSForm(FormXLSWizardDataGraph1x, Me)
            Return
        End If
        If FormXLSWizardLayoutx Is Nothing OrElse FormXLSWizardLayoutx.IsDisposed Then FormXLSWizardLayoutx = New FormXLSWizardLayout
        ShowNextXLSForm(FormXLSWizardLayoutx, Me)
    End Sub

    Private Sub FormXLSWizardAddText_CardLoad(sender As Object, e As EventArgs) _
        Handles Me.Load
        ' This is a second Load handler, kept apart from the settings setup.
        MakeCard(Me)
    End Sub
End Class

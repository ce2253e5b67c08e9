Partial Public Class FormXLSMainWindow
    Inherits System.Windows.Forms.Form

    ' True while a named user profile (template settings) is loaded; enables the
    ' "Make chart" button.

    ''' <summary>
    ''' The label and the button both start the swim lane build.
    ''' </summary>
    Private Sub TXTSwim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_Swim.Click
        HandleSwim()
    End Sub

    Private Sub BTNSwim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Swim.Click
        HandleSwim()
    End Sub
    ' True when a profile is loaded.
    Friend ReadOnly Property IsProfileLoaded() As Boolean
        Get
            IsProfileLoaded = bProfileLoaded
        End Get
    End Property

    ' Name of the profile shown in the profile combo.
    Friend ReadOnly Property LoadedProfileName() As String
        Get
            ' & "" turns Nothing into "" before Trim.
            LoadedProfileName = Trim(CB_Profiles.Text & "")
        End Get
    End Property

    ' How the last map audit found the date columns: a line for each of Start /
    ' Finish whose mapped column holds no dates, naming that header.
    ' "" when both date columns look like dates.

    Private Function MissingRequiredFields() As String
        Dim lst As New List(Of String)
        ' SelectedIndex 0 counts as unmapped as well as -1. For example, Start and Name unmapped
        ' gives "Start, Name".
        If FormXLSMapFields.Instance.CB_UniqueID.SelectedIndex <= 0 Then lst.Add("Unique ID")
        If FormXLSMapFields.Instance.CB_StartDate.SelectedIndex <= 0 Then lst.Add("Start")
        If FormXLSMapFields.Instance.CB_FinishDate.SelectedIndex <= 0 Then lst.Add("Finish")
        If FormXLSMapFields.Instance.CB_Name.SelectedIndex <= 0 Then lst.Add("Name")
        MissingRequiredFields = String.Join(", ", lst)
    End Function


    Private Function RequiredFieldsOKToBuild() As Boolean
        StartupTrace("entry: checks")
        ' This reads the results of the last map audit. The mapping is not checked again here.
        If Len(mMapMissing) > 0 Then
            CloseEntryBox()
            If MsgBox("These required columns are not mapped:" & vbCrLf & vbCrLf & _
                "    " & mMapMissing & vbCrLf & vbCrLf & _
                "Map them (Percent complete is optional) before making a " & _
                "chart, or the tasks will have no dates." & vbCrLf & vbCrLf & _
                "Continue anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, _
                "Map columns") <> MsgBoxResult.Yes Then
                ' Anything but Yes stops the build. The date check below is then skipped.
                Return False
            End If
        End If
        ' The required columns are mapped, but possibly to another task's start
        ' or finish header: a map borrowed from another task list, say.  That gives
        ' lines with no dates of their own; the chart has nothing to draw.
        If Len(mMapDateProblems) > 0 Then
            CloseEntryBox()
            If MsgBox(mMapDateProblems & vbCrLf & vbCrLf & _
                "No dates were found in the first rows of that mapping, so the " & _
                "tasks would have no dates and the chart would come out blank." & _
                vbCrLf & vbCrLf & _
                "This usually means the column map is left over from a different " & _
                "sheet. Check the date columns before making a chart." & vbCrLf & vbCrLf & _
                "Continue anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, _
                "Check the date columns") <> MsgBoxResult.Yes Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' True when the column the user has mapped to date col has in the very first rows 
    ''' no dates at all: it is in fact some other field or stray text, the 
    ''' tell-tale of a map that is not true of this sheet.
    ''' header returns the title of the mapped column.
    ''' </summary>
    Private Function DateColumnLooksWrong(ByVal col As Integer, _
            ByRef header As String) As Boolean
        ' Cleared first, so the header from the Start call never carries over into the Finish call
        ' that reuses the same variable.
        header = ""
        ' SelectedIndex 0 or -1 means unmapped, as in MissingRequiredFields. Such a column has no
        ' header and is not reported.
        If col < 1 Then Return False
        Try
            header = Trim(GetFieldName(col) & "")
            ' Without the sheet cache, CurrentWS and CurrentRange are refreshed before
            ' GetTaskValue reads from them.
            If mSheetCacheActive = False Then
                CurrentWS = WorkingSheet()
                CurrentRange = RetrieveRange()
            End If
            Dim shown As Integer = 0
            Dim asDate As Integer = 0
            Dim r As Integer = 1
            ' Stops after 10 non-blank cells or row 500, whichever comes first, so a mostly empty
            ' column costs at most 500 reads.
            While shown < 10 AndAlso r <= 500
                Dim sVal As String = Trim(GetTaskValue(col, r, "date", CurrentWS) & "")
                If Len(sVal) > 0 Then
                    shown += 1
                    If IsDate(sVal) Then asDate += 1
                End If
                r += 1
            End While
            ' A column that is blank in every scanned row is not reported: with nothing to judge,
            ' it is given the benefit of the doubt.
            If shown < 1 Then Return False
            ' One date among the values read is enough to pass. For example, 9 text values and 1
            ' date returns False, and 10 text values returns True.
            DateColumnLooksWrong = (asDate = 0)
        Catch ex As Exception
            ' A read error counts as "looks fine", so this check can never block a build on its
            ' own.
            DateColumnLooksWrong = False
        End Try
    End Function

    ''' <summary>
    ''' Lines naming a Start or Finish column that looks wrong for this sheet, 
    ''' with its header, separated by vbCrLf.  "" when neither is 
    ''' wrong, or no date column is mapped at all.
    ''' </summary>
    Private Function DateMappingProblems() As String
        Dim header As String = ""
        Dim list As New List(Of String)
        If DateColumnLooksWrong(FormXLSMapFields.Instance.CB_StartDate.SelectedIndex, _
            header) Then list.Add("Start is mapped to """ & header & """")
        If DateColumnLooksWrong(FormXLSMapFields.Instance.CB_FinishDate.SelectedIndex, _
            header) Then list.Add("Finish is mapped to """ & header & """")
        DateMappingProblems = String.Join(vbCrLf, list.ToArray())
    End Function

    Public Sub HandleSwim()

        ShowEntryBox("Opening Milestones...")
        NoteFormPositionForNext(Me)

        ' The checks can show dialogs and close the entry box, so it is closed again here on
        ' failure.
        If RequiredFieldsOKToBuild() = False Then
            CloseEntryBox()
            Exit Sub
        End If

        StartupTrace("entry: checks done")
        ' Drop any template loaded before, so a cancelled swim lane never shows
        ' the previous project's chart.
        ForgetLoadedTemplate()

        GetSelections()

        ' Keep the row range before the work sheet goes off, so the row boxes know it.
        CaptureSelectedRangeForBuild()

        ' Keep the columns the entry screen was verified against, so a swim lane
        ' template carrying columns from another list cannot mislead the row boxes.
        SaveExcelColumns("ExcelCurrentMap")

        StartupTrace("entry: selections and map saved")
        Dim sFinishType As String, sTemplateName As String

        sFinishType = Getregistrysetting("swimcodedtype", "")
        If Len(Trim(sFinishType)) < 1 Then
            sFinishType = "Coded Finish Dates"
        End If

        ' The default is written back, so later pages always find a non-blank coded type.
        Saveregistrysetting("swimcodedtype", sFinishType)

        ' When a profile was loaded from this form, use its template.
        sTemplateName = ""
        If bProfileLoaded Then
            sTemplateName = Getregistrysetting("excharttemplate", "")
        End If
        ' Saved even when blank, so a path left by an earlier profile is not picked up for this
        ' swim lane.
        Saveregistrysetting("excharttemplate", sTemplateName)

        SetEntryBoxMessage("Opening Milestones...")
        EnsureForms()
        If objMilestonesTemp Is Nothing Then
            GetMilestones()
        End If

        ' GetMilestones can leave it Nothing. The build then stops quietly.
        If objMilestonesTemp Is Nothing Then
            CloseEntryBox()
            Exit Sub
        End If

        ' 1 marks a coded (swim lane) build. PrepareStandardBuild sets 0.
        iCoded = 1
        NoteBuildEntry(False)

        ' A new build starts with these pages marked as not yet seen.
        mGridlinePageVisited = False
        mLayoutPageVisited = False

        If FormXLSWizardSwimLanex Is Nothing Then FormXLSWizardSwimLanex = New FormXLSWizardSwimLane

        SetEntryBoxMessage("Loading the template...")
        ShowNextXLSForm(FormXLSWizardSwimLanex, Me)
        CloseEntryBox()

    End Sub


    ''' <summary>
    ''' Standard (non swim lane) build from this form: go straight to the Chart
    ''' Type page.  The form stays open, so Cancel on the following pages
    ''' returns to it with everything entered here intact.
    ''' </summary>
    Public Sub HandleBuiltin()

        ShowEntryBox("Opening Milestones...")
        NoteFormPositionForNext(Me)

        ' True asks for the last built-in template when no profile is loaded.
        If PrepareStandardBuild(True) = False Then
            ' May already be closed by the checks. It is closed again here, whatever the cause of
            ' the failure.
            CloseEntryBox()
            Exit Sub
        End If

        NoteBuildEntry(False)

        ' The Chart Type page, and no Symbology page.
        If FormXLSWizardChartTypex Is Nothing OrElse _
          FormXLSWizardChartTypex.IsDisposed Then FormXLSWizardChartTypex = _
          New FormXLSWizardChartType

        SetEntryBoxMessage("Loading the template...")
        StartupTrace("entry: showing the chart type page")
        ShowNextXLSForm(FormXLSWizardChartTypex, Me)
        StartupTrace("entry: page up")
        CloseEntryBox()
    End Sub

    ''' <summary>
    ''' The Wizard button on this form: the same standard build, but through the whole
    ''' Wizard, starting at the Symbology page.  A profile loaded on this form still
    ''' supplies its template to those pages.
    ''' </summary>
    Public Sub HandleWizard()

        ShowEntryBox("Opening Milestones...")
        NoteFormPositionForNext(Me)

        If PrepareStandardBuild(False) = False Then
            CloseEntryBox()
            Exit Sub
        End If

        ' True marks entry through the full Wizard. The swim lane and Chart Type paths pass False.
        NoteBuildEntry(True)

        ' Without a profile, clear the record of where the columns were seeded from.
        If bProfileLoaded = False Then
            ' The saved note of where the columns were seeded from is cleared here, because no
            ' profile supplied them.
            Saveregistrysetting("xlscolumnsseededfrom", "")
        End If

        If FormXLSWizardChooseSymbologyx Is Nothing OrElse _
          FormXLSWizardChooseSymbologyx.IsDisposed Then FormXLSWizardChooseSymbologyx = _
          New FormXLSWizardChooseSymbology

        SetEntryBoxMessage("Loading the template...")
        ShowNextXLSForm(FormXLSWizardChooseSymbologyx, Me)
        CloseEntryBox()
    End Sub

    ''' <summary>
    ''' Does everything in front of a standard (non swim lane) build except the opening
    ''' of the chart template: the checks, the selections, the map, the template name,
    ''' and opening Milestones.  True when the caller may carry on.
    ''' fromBuiltin asks for the last built-in template as the template; a loaded
    ''' profile takes precedence over it.  Otherwise the default template is used.
    ''' </summary>
    Private Function PrepareStandardBuild(Optional ByVal fromBuiltin As Boolean = False) As Boolean

        If RequiredFieldsOKToBuild() = False Then Return False

        StartupTrace("entry: checks done")
        ' Drop any template loaded before, even the last swim lane template, so this
        ' chart comes from the page chosen on the Chart Type page.
        ForgetLoadedTemplate()

        GetSelections()

        ' Keep the row range before the work sheet goes off.
        CaptureSelectedRangeForBuild()

        ' Keep the columns the entry screen was verified against, so a template
        ' carrying columns from another list cannot mislead the row boxes.
        SaveExcelColumns("ExcelCurrentMap")

        StartupTrace("entry: selections and map saved")
        iCoded = 0

        ' When a profile was loaded from this form, use the template it carries.
        ' From the built-in button, use the last built-in template.
        Dim sTemplateName As String = ""
        Dim sTemplatePath As String = ""

        If bProfileLoaded Then
            sTemplateName = Getregistrysetting("ptemplatename", "")
            sTemplatePath = Getregistrysetting("excharttemplate", "")
        ElseIf fromBuiltin Then
            ' This form's built-in button.
            sTemplateName = Getregistrysetting("xlslastbuiltintemplate", "")
        End If

        ' No template, or a coded one other than birdsonthewire: use the
        ' default template.
        If Len(Trim(sTemplateName)) < 1 OrElse _
          (IsCodedTemplateKey(sTemplateName) AndAlso _
          FixedUpText(sTemplateName) <> "birdsonthewire") Then sTemplateName = "finishdatesscattered"

        ptemplatename = sTemplateName
        Saveregistrysetting("ptemplatename", sTemplateName)
        ' Without a profile, sTemplatePath is still "", so any template path stored earlier is
        ' cleared.
        Saveregistrysetting("excharttemplate", sTemplatePath)

        SetEntryBoxMessage("Opening Milestones...")
        EnsureForms()
        If objMilestonesTemp Is Nothing Then
            GetMilestones()
        End If

        If objMilestonesTemp Is Nothing Then
            CloseEntryBox()
            Return False
        End If

        Return True

    End Function

    Private Sub BTNMakeChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNMakeChart.Click
        NoteFormPositionForNext(Me)
        HandleMakeChartFromProfile()
    End Sub

    ''' <summary>
    ''' Enable the Make chart button only when a profile is loaded.
    ''' </summary>
    Private Sub UpdateMakeChartButton()
        Try
            ' Any error while setting Enabled is ignored.
            BTNMakeChart.Enabled = bProfileLoaded
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub HandleMakeChartFromProfile()
        ' The Make chart path needs a profile. Without one the click does nothing.
        If bProfileLoaded = False Then Exit Sub
        If RequiredFieldsOKToBuild() = False Then Exit Sub

        GetSelections()

        ' Keep the row range before the work sheet goes off, so the row boxes know it.
        CaptureSelectedRangeForBuild()

        ' Keep the columns the entry screen was verified against, so a template
        ' carrying columns from another list cannot mislead the row boxes.
        SaveExcelColumns("ExcelCurrentMap")

        ' Comes after the map is saved, so backing out here still leaves the map recorded.
        If ConfirmSymbolTextOrNotes(Me) = False Then Exit Sub

        ' Set the template name straight from the profile.
        Dim sProfile As String = LoadedProfileName
        Dim sTemp As String
        sTemp = Trim(Getregistrysetting("ptemplatename", "") & "")
        If Len(sTemp) < 1 Then sTemp = "finishdatesscattered"
        ptemplatename = sTemp
        Saveregistrysetting("ptemplatename", sTemp)

        ' A profile carries its own coded choice.  A profile saved with no recorded
        ' choice takes the choice the template name implies.
        Dim sOption As String
        ' Stored under the key "<profile>_icoded". A value that will not parse gives 0.
        sOption = Trim(Getregistrysetting(sProfile & "_icoded", "") & "")
        If Len(sOption) > 0 Then
            iCoded = SmartStringToInt(sOption, 0)
        Else
            ' With no stored choice, coded settings apply only when the template name is itself a
            ' coded key.
            iCoded = If(IsCodedTemplateKey(sTemp), 1, 0)
        End If
        ' Coded: apply the profile's coded settings.
        If iCoded = 1 Then ApplyCodedProfileSettings(sProfile)

        If objMilestonesTemp Is Nothing Then GetMilestones()
        ' GetMilestones can leave it Nothing. The build then stops quietly.
        If objMilestonesTemp Is Nothing Then Exit Sub

        ' Open exactly the chosen template.
        LoadProfileTemplate()
        ' Hidden, not closed, before the chart is made.
        Me.Hide()
        MakeChart()
    End Sub

End Class

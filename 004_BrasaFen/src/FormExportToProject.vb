' Moves option settings between stored integer settings and the controls of an export dialog. On
' load, each option is read into its checkbox or into the milestone placement combo. On create,
' the choices are written back to shared variables and to the settings, and then `Makeschedules`
' runs. The placement index, from 0 to 2, sets both the milestone flags and whether column mapping
' can be turned on. Cancel keeps the schedule open and may end the process, while either close
' event runs `CleanupAndEnd`.
Imports BrasaFen

Public Class FormExportToProject
    Private Sub ExportToProject_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        MoveTheForm(Me)

        ' Each option is stored as an integer where 1 means checked and any other value means
        ' unchecked; a missing setting defaults to "0".
        ISetExportPercentComplete = Getregistrysettinginteger("iSetExportPercentComplete", "0")
        SetPercentComplete.Checked = If(ISetExportPercentComplete = 1, True, False)

        IGenerateallschedules = Getregistrysettinginteger("igenerateallschedules", "0")
        CBGenerateMultiple.Checked = If(IGenerateallschedules = 1, True, False)

        Iresizerows = Getregistrysettinginteger("iResizerows", "0")
        CBAdjustRowHeight.Checked = If(Iresizerows = 1, True, False)

        ITagforrefresh = Getregistrysettinginteger("iTagforrefresh", "0")
        CBTagSchedule.Checked = If(ITagforrefresh = 1, True, False)

        IBreakupindmilestones = Getregistrysettinginteger("iBreakupindmilestones", "0")
        ' The old break-up flag supplies the default when iMilestonePlacement is absent: a stored
        ' flag of 1 selects index 1, otherwise index 0.
        Dim defaultPlacement As String = If(IBreakupindmilestones = 1, "1", "0")
        Dim placement As Integer = Getregistrysettinginteger("iMilestonePlacement", defaultPlacement)
        ' Out-of-range stored values are reset to 0 so that assigning SelectedIndex does not
        ' throw.
        If placement < 0 OrElse placement > 2 Then placement = 0
        CB_Placement.SelectedIndex = placement
        CBTagSchedule.Enabled = True

        'Map columns to fields checkbox, tied to iMapColumns (default on).
        'It is disabled when each milestone gets its own task under its row.
        IMapColumns = Getregistrysettinginteger("iMapColumns", "1")
        CBMapColumns.Checked = (IMapColumns = 1)
        CBMapColumns.Enabled = (CB_Placement.SelectedIndex <> 1)
    End Sub

    Private Sub CB_Placement_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Placement.SelectedIndexChanged
        ' Keeps the mapping checkbox's enabled state in step with the placement, using the same
        ' test as the load code.
        CBMapColumns.Enabled = (CB_Placement.SelectedIndex <> 1)
    End Sub

    Private Sub HANDLECANCEL()
        Objmilestones1.KeepScheduleOpen()
        ' `Environment.Exit` ends the process at once, and only when `OwnsTheProcess` returns
        ' true.
        If OwnsTheProcess() Then Environment.Exit(0)
    End Sub

    Private Sub HandleCreateProjectClick()
        Dim I As Integer
        I = CBProjectNameField.SelectedIndex
        ' Hiding rather than closing keeps the Closed handlers, and so `CleanupAndEnd`, from
        ' running before `Makeschedules`.
        Me.Hide()
        If I > -1 Then
            ' Selected index 0 maps to realnames(1); with no selection the field is stored as 1.
            Milestonesnamefield = realnames(I + 1)
        Else
            Milestonesnamefield = 1
        End If
        Saveregistrysetting("milestonesnamefield", CStr(Milestonesnamefield))
        If CBTagSchedule.Checked = True Then
            ITagforrefresh = 1
        Else
            ITagforrefresh = 0
        End If
        Saveregistrysetting("iTagforrefresh", CStr(ITagforrefresh))
        If SetPercentComplete.Checked = True Then
            ISetExportPercentComplete = 1
        Else
            ISetExportPercentComplete = 0
        End If
        Saveregistrysetting("iSetExportPercentComplete", CStr(ISetExportPercentComplete))

        If CBGenerateMultiple.CheckState = CheckState.Checked Then
            IGenerateallschedules = 1
        Else
            IGenerateallschedules = 0
        End If
        Saveregistrysetting("igenerateallschedules", CStr(IGenerateallschedules))

        If CBAdjustRowHeight.Checked = True Then
            Iresizerows = 1
        Else
            Iresizerows = 0
        End If
        Saveregistrysetting("iResizerows", CStr(Iresizerows))

        Dim Placement As Integer = CB_Placement.SelectedIndex
        If Placement < 0 Then Placement = 0
        ' One index drives two flags; for example, index 2 gives IBreakupindmilestones 0 and
        ' IMilestoneMarkers 1. Only the index and the break-up flag are persisted, so the marker
        ' flag is rebuilt from the index.
        IBreakupindmilestones = If(Placement = 1, 1, 0)
        IMilestoneMarkers = If(Placement = 2, 1, 0)
        Saveregistrysetting("iMilestonePlacement", CStr(Placement))
        Saveregistrysetting("iBreakupindmilestones", CStr(IBreakupindmilestones))

        'Map columns to fields: only when the option is enabled for this placement.
        IMapColumns = If(CBMapColumns.Checked AndAlso CBMapColumns.Enabled, 1, 0)
        Saveregistrysetting("iMapColumns", CStr(IMapColumns))

        ' Runs only after every option variable and setting above has been updated.
        Makeschedules()
    End Sub

    Private Sub TXTFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleCreateProjectClick()
    End Sub

    Private Sub HANDLEHELP()
        ' Showthehelp is called right after, with this shared topic name set.
        HelpTopicName = "ImportFromMicrosoftProject.htm"
        Showthehelp(Me)
    End Sub

    ''' <summary>
    ''' Both Closed and FormClosed call `CleanupAndEnd`, so it runs once for each event raised.
    ''' </summary>
    Private Sub FormExportToProject_Closed(sender As Object, e As EventArgs) Handles Me.Closed

        CleanupAndEnd()

    End Sub

    Private Sub FormExportToProject_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        CleanupAndEnd()

    End Sub

    Private Sub CBAdjustRowHeight_CheckedChanged(sender As Object, e As EventArgs) Handles CBAdjustRowHeight.CheckedChanged

    End Sub

    Private Sub WIZCREATESCHEDBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCREATESCHEDBUTTON.Click

        HandleCreateProjectClick()

    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click

        HANDLECANCEL()

    End Sub

    Private Sub FormExportToProject_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        ' A second Load handler, separate from ExportToProject_Load, that applies MakeCard to the
        ' form.
        MakeCard(Me)
    End Sub
End Class

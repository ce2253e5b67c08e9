' Manages named profiles kept through getregistrysetting and Saveregistrysetting, plus the
' workbook and sheet each profile belongs to. Saving gathers the current mapping, chart, code and
' file settings under one name. Picking or entering a name first runs ConfirmProfileWorkbook,
' which may call OpenProfileWorkbook to switch workbooks, and then LoadProfileByName.
' SetProfileComboText raises the shared mProfileComboLoading flag, so text set by code does not
' start another load. The remaining routines capture the row-selection options for a build and
' copy the mapping form's picks into index fields.
Imports System.Deployment.Application
Imports System.IO
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel
Imports Office = Microsoft.Office.Core
Imports System.Text.RegularExpressions


Partial Public Class FormXLSMainWindow
    Inherits Form

    ' ======================== Profiles ========================

    Private Sub BTN_SaveSettings_Click(sender As Object, e As EventArgs) Handles BTN_SaveSettings.Click
        Dim profilename As String
        Dim newProfile As Boolean

        profilename = Trim(CB_Profiles.Text)
        ' A blank or all-space name stops the save before anything is written.
        If Len(profilename) < 1 Then
            MsgBox("Enter or pick a profile name first.", MsgBoxStyle.Exclamation, "Message from Milestones")
            Exit Sub
        End If

        ' A False result from OkToSaveProfileAs ends the save with nothing stored.
        If Not OkToSaveProfileAs(profilename) Then Exit Sub

        CurrentProfileName = profilename
        ' This is checked before any save below runs, so it reflects whether a value stored
        ' directly under the name existed beforehand, and it picks the "new" or "saved" message.
        newProfile = Len(Trim(getregistrysetting(profilename, "") & "")) < 1

        ' Refreshes the index fields from the mapping form before the saves that follow.
        GetSelections()
        SaveExcelColumns(profilename)
        SaveProfileChartSettings(profilename)
        SaveProfileCodeSettings(profilename)
        SaveProfileFileAssociation(profilename)
        ManageExcelMapList(profilename, 1)
        RefreshProfileList()
        ' Set through SetProfileComboText so the refreshed combo does not fire a profile load for
        ' the name just saved.
        SetProfileComboText(profilename)
        bProfileLoaded = True
        UpdateMakeChartButton()
        Saveregistrysetting("LastExcelProfile", profilename)

        If newProfile Then
            MsgBox("New profile " & profilename & " saved." & vbCrLf & vbCrLf &
        "Changes you make in this session will be saved under this name.",
                   MsgBoxStyle.Information, "Message from Milestones")
        Else
            MsgBox("Profile " & profilename & " saved.", MsgBoxStyle.Information, "Message from Milestones")
        End If
    End Sub

    ''' <summary>
    ''' Keeps the earlier flag value and restores it in Finally rather than clearing it, so a nested
    ''' call cannot end an outer suppression, and the flag comes back even if setting Text throws.
    ''' </summary>
    Private Sub SetProfileComboText(s As String)
        Dim old As Boolean
        old = mProfileComboLoading
        mProfileComboLoading = True
        Try
            CB_Profiles.Text = s
        Finally
            mProfileComboLoading = old
        End Try
    End Sub

    Private Sub CB_Profiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_Profiles.SelectedIndexChanged
        ' Selection changes made by code are ignored; only the user's picks load a profile.
        If mProfileComboLoading Then Exit Sub
        Dim pname As String
        pname = Trim$(CB_Profiles.Text)
        If Len(pname) < 1 Then Exit Sub
        ' A refused or failed workbook check clears the combo, so no profile name is shown as if
        ' it were loaded.
        If Not ConfirmProfileWorkbook(pname) Then
            SetProfileComboText("")
            Exit Sub
        End If
        LoadProfileByName(pname)
    End Sub

    Private Sub CB_Profiles_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_Profiles.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim pname As String
            pname = Trim$(CB_Profiles.Text)
            ' Enter is consumed only for a name already in the list; for any other text the key
            ' passes through untouched.
            If Len(pname) >= 1 AndAlso ProfileExists(pname) Then
                e.Handled = True
                e.SuppressKeyPress = True
                If Not ConfirmProfileWorkbook(pname) Then
                    SetProfileComboText("")
                    Exit Sub
                End If
                LoadProfileByName(pname)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the caller should go on loading the profile and False when it should not.
    ''' </summary>
    Private Function ConfirmProfileWorkbook(profilename As String) As Boolean
        Try
            ' If the workbook the profile was saved for is not the workbook
            ' open now, ask the user what to do.  Yes: use the profile here.
            ' No: open/find the saved workbook and use it for the profile.
            ' Cancel: do nothing.
            Dim saved As String
            ' The stored key holds "book|sheet" and is compared in lower case; for example
            ' "plan.xlsx|tasks" against "plan.xlsx|sheet1" differs and leads to the prompt.
            saved = LCase(Trim(getregistrysetting(profilename & "_autofilekey", "") & ""))
            Dim current As String
            current = LCase(Trim(CurrentFileKey() & ""))
            ' With no stored key, no current key, or matching keys, there is nothing to ask and
            ' loading proceeds.
            If Len(saved) < 1 OrElse Len(current) < 1 OrElse saved = current Then Return True

            Dim parts() As String
            parts = Split(saved, "|")
            Dim savedBook As String, savedSheet As String
            savedBook = If(parts.Length > 0, parts(0), "")
            savedSheet = If(parts.Length > 1, parts(1), "")

            ' prefer the last recorded full path and sheet
            Dim savedPath As String
            savedPath = Trim(getregistrysetting(profilename & "_autofilepath", "") & "")
            Dim savedSheet2 As String
            savedSheet2 = Trim(getregistrysetting(profilename & "_autosheetname", "") & "")
            ' The separately stored sheet name and full path take precedence over the pieces split
            ' from the key.
            If Len(savedSheet2) > 0 Then savedSheet = savedSheet2
            If Len(savedPath) > 0 Then
                Try : savedBook = System.IO.Path.GetFileName(savedPath) : Catch : End Try
            End If

            Dim currentBook As String, currentSheet As String
            currentBook = ""
            currentSheet = ""
            ' Each name is read in its own Try, so an unavailable workbook or sheet just leaves a
            ' blank in the prompt.
            Try : currentBook = CStr(WorkingWorkbook().Name) : Catch : End Try
            Try : currentSheet = CStr(WorkingSheet().Name) : Catch : End Try

            Dim prompt As String
            prompt = "The profile """ & profilename & """ was saved for workbook " & savedBook & ", sheet " & savedSheet & "." & vbCrLf &
                     "The workbook open now is " & currentBook & ", sheet " & currentSheet & "." & vbCrLf & vbCrLf &
                     "Yes:  use the profile with " & currentBook & " and remember it for this workbook from now on." & vbCrLf &
                     "No:  open " & savedBook & " and use the profile there." & vbCrLf &
                     "Cancel:  do not load the profile."

            Dim response As Windows.Forms.DialogResult
            response = MessageBox.Show(Me, prompt, "Excel to Milestones",
                                       MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            ' Yes rewrites the profile's file association to the open workbook; No hands off to
            ' OpenProfileWorkbook; Cancel or closing the box returns False.
            If response = DialogResult.Yes Then
                ' remember this workbook and sheet for that profile.
                SaveProfileFileAssociation(profilename)
                Return True
            ElseIf response = DialogResult.No Then
                Return OpenProfileWorkbook(savedPath, savedBook, savedSheet)
            End If
            Return False
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "ConfirmProfileWorkbook")
            ' An unexpected error is logged and loading still goes ahead, so a fault in this check
            ' never blocks a profile.
            Return True   ' on error, go ahead and load the profile
        End Try
    End Function

    Private Function OpenProfileWorkbook(savedPath As String, savedBook As String, savedSheet As String) As Boolean
        Try
            ' find the saved workbook already open
            Dim target As Object
            target = Nothing
            ' An open workbook matches on full path when a path is known, or on file name alone,
            ' both case-insensitive; the first match wins.
            For Each wb As Object In CommonExcelObject.Workbooks
                Dim fullname As String, shortname As String
                fullname = ""
                shortname = ""
                Try : fullname = CStr(wb.FullName) : Catch : End Try
                Try : shortname = CStr(wb.Name) : Catch : End Try
                If (Len(savedPath) > 0 AndAlso String.Equals(fullname, savedPath, StringComparison.OrdinalIgnoreCase)) OrElse
                   String.Equals(shortname, savedBook, StringComparison.OrdinalIgnoreCase) Then
                    target = wb
                    Exit For
                End If
            Next
            ' not open: try the saved path, then let the user find it
            If target Is Nothing Then
                Dim fpath As String
                fpath = savedPath
                ' The file dialog appears only when there is no stored path or the file is gone;
                ' cancelling it returns False and nothing opens.
                If Len(fpath) < 1 OrElse Not System.IO.File.Exists(fpath) Then
                    Using dlg As New OpenFileDialog
                        dlg.AutoUpgradeEnabled = False
                        dlg.Title = "Find " & savedBook
                        dlg.Filter = "Excel workbooks|*.xlsx;*.xlsm;*.xls|All files|*.*"
                        dlg.FileName = savedBook
                        If Len(fpath) > 0 Then
                            Try : dlg.InitialDirectory = System.IO.Path.GetDirectoryName(fpath) : Catch : End Try
                        End If
                        If dlg.ShowDialog(Me) <> DialogResult.OK Then Return False
                        fpath = dlg.FileName
                    End Using
                End If
                ' Opens the recorded file, or the one the user picked, in the shared Excel
                ' instance.
                target = CommonExcelObject.Workbooks.Open(fpath)
            End If
            ' A workbook was found or opened by this point, so the switch can go on.
            If target Is Nothing Then Return False

            ' refresh the file path remembered for the profile
            Saveregistrysetting("ExcelFileName", CStr(target.FullName))

            ' the saved sheet, else the active sheet
            Dim savedSheetName As String
            savedSheetName = ""
            ' The saved sheet is matched case-insensitively and the workbook's own spelling is
            ' kept; with no match the workbook's active sheet is used.
            For Each ws As Object In target.Worksheets
                If String.Equals(CStr(ws.Name), savedSheet, StringComparison.OrdinalIgnoreCase) Then
                    savedSheetName = CStr(ws.Name)
                    Exit For
                End If
            Next
            If Len(savedSheetName) < 1 Then
                savedSheetName = CStr(target.ActiveSheet.Name)
            End If

            ' bring this file and sheet forward as the working sheet
            RememberWorkingSheet(savedSheetName)
            ' Activation failures are ignored, since CurrentWS is taken from WorkingSheet right
            ' after RememberWorkingSheet.
            Try : target.Activate() : Catch : End Try
            Try : target.Worksheets(savedSheetName).Activate() : Catch : End Try
            CurrentWS = CType(WorkingSheet(), Excel.Worksheet)

            ' rebuild the current sheet's field picker and field names
            PopulateSheetPicker()
            ' The sheet cache and field list are rebuilt for the new sheet before the caller loads
            ' the profile, so the mapping is read against the right columns.
            ReloadSheetCacheForNewSheet()
            addfieldstoDB()
            Return True
        Catch ex As Exception
            ' Any failure is logged and reported, and False makes the caller clear the combo and
            ' skip the load.
            Logerrormessage("E1 " & ex.Message, "OpenProfileWorkbook")
            Try
                MessageBox.Show(Me, "The workbook " & savedBook & " could not be opened.",
                                "Excel to Milestones", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch : End Try
            Return False
        End Try
    End Function

    Friend Sub LoadProfileByName(profilename As String)
        ' load a profile from the stored settings.  The field mapping is
        ' read only when it was saved with the profile (see
        ' ProfileMappingIncluded).  Otherwise only the chart and code
        ' settings are loaded and the existing field mapping for this
        ' workbook is left alone.
        If Len(Trim(profilename & "")) < 1 Then Exit Sub
        ' Setting the combo text here is suppressed, so it cannot recurse back into this routine
        ' through SelectedIndexChanged.
        StartupTrace("LoadProfileByName: " & profilename)
        CurrentProfileName = profilename
        SetProfileComboText(profilename)
        Dim includesMap As Boolean
        ' Read once and used for the map read, the field refresh and the status text, so all three
        ' agree.
        includesMap = ProfileMappingIncluded()
        If includesMap Then
            ExcelMapGetSet(1, profilename)
        End If
        LoadProfileChartSettings(profilename)
        StartupTrace("LoadProfileByName: map read")
        LoadProfileCodeSettings(profilename)
        If includesMap Then
            StartupTrace("LoadProfileByName: chart and code settings read")
            ' Runs only after the map was read: records the sheet signature the mapping applies
            ' to, then rebuilds the field list from it.
            Saveregistrysetting("LastFieldMapSheet", CurrentSheetSignature())
            addfieldstoDB()
            GetTheFields()
        End If
        StartupTrace("LoadProfileByName: fields re-read")
        bProfileLoaded = True
        UpdateMakeChartButton()
        Saveregistrysetting("LastExcelProfile", profilename)
        Try
            ' A status-label failure is ignored so it cannot undo a load that already finished.
            ProfileStatus.Text = "✓ Profile " & profilename & If(includesMap, " loaded", " loaded (settings only, mapping unchanged)")
        Catch : End Try
        UpdateMapSummary()
    End Sub

    Private Sub CHK_Mapping_Click(sender As Object, e As EventArgs) Handles CHK_Mapping.Click
        ' Stored as "1" or "0" as an application-wide setting, not inside any profile.
        Saveregistrysetting("xlsprofilemapping",
                            If(CHK_Mapping.Checked, "1", "0"))
    End Sub

    Private Function ProfileExists(name As String) As Boolean
        Dim s As String
        ' Both sides go through FixedUpText, so names equal after that normalisation count as the
        ' same profile.
        For Each s In CB_Profiles.Items
            If FixedUpText(s) = FixedUpText(name) Then Return True
        Next
        Return False
    End Function

    Private Sub BTN_DeleteSettings_Click(sender As Object, e As EventArgs) Handles BTN_DeleteSettings.Click
        Dim profilename As String
        profilename = Trim(CB_Profiles.Text)
        If Len(profilename) < 1 Then Exit Sub

        If MsgBox("Delete profile '" & profilename & "' ?", MsgBoxStyle.YesNo, "Message from Milestones") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' After the stored entry is handled, the list is refreshed, the combo cleared and the
        ' loaded flag dropped, so UpdateMakeChartButton sees no profile.
        ManageExcelMapList(profilename, 2)
        RefreshProfileList()
        SetProfileComboText("")
        bProfileLoaded = False
        UpdateMakeChartButton()
        Try : ProfileStatus.Text = "No profile loaded" : Catch : End Try
    End Sub

    Private Sub CaptureSelectedRangeForBuild()
        ' capture the selected rows, if any, for the build about to run.  The
        ' controls carry the "selected range" and "visible rows only" options.
        mBuildSelectedRows = If(SelectedRangeOnly.Checked, CaptureSelectedRows(), Nothing)
        ' Both flags are read at build time, so the latest checkbox states apply to this build.
        mBuildVisibleRowsOnly = CHK_VisibleRowsOnly.Checked
        mBuildVisibleBlockCopy = False
        If mBuildVisibleRowsOnly Then
            ' with no range selected, the visible cells can be copied as a block.
            mBuildVisibleBlockCopy = mBuildSelectedRows Is Nothing

            ' When no range is selected, Nothing is passed and the visible rows are worked out by
            ' VisibleRowsOnly; its result replaces the captured rows.
            mBuildSelectedRows = VisibleRowsOnly(WorkingSheet(), mBuildSelectedRows)
        End If
    End Sub

    Private Sub CHK_VisibleRowsOnly_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_VisibleRowsOnly.CheckedChanged
        ' save the "visible rows only" choice so it is still in effect the
        ' next time the program opens.  This is an application setting, not
        ' part of any one profile.
        Try
            ' A failed save is ignored so toggling the box never raises an error.
            Saveregistrysetting("ExcelVisibleRowsOnly",
                                If(CHK_VisibleRowsOnly.Checked, "1", "0"))
        Catch : End Try
    End Sub

    Public Sub GetSelections()
        ' SelectedIndex is -1 for any combo with nothing picked, so each field holds a column
        ' index or -1.
        iUniqueID = FormXLSMapFields.Instance.CB_UniqueID.SelectedIndex
        iStartDate = FormXLSMapFields.Instance.CB_StartDate.SelectedIndex
        iFinishDate = FormXLSMapFields.Instance.CB_FinishDate.SelectedIndex
        iTaskName = FormXLSMapFields.Instance.CB_Name.SelectedIndex
        iPercentComplete = FormXLSMapFields.Instance.CB_PercentComplete.SelectedIndex
        ' The "(Excel row groups)" choice also gives -1, so -1 here means either no column or
        ' Excel's own outline; for example, picking that entry stores -1 even though it is a real
        ' selection.
        iOutlineLevel = If(FormXLSMapFields.Instance.CB_OutlineLevel.Text = "(Excel row groups)", -1, FormXLSMapFields.Instance.CB_OutlineLevel.SelectedIndex)
        iBaselineStart = FormXLSMapFields.Instance.CB_BaselineStart.SelectedIndex
        iBaselineFinish = FormXLSMapFields.Instance.CB_BaselineFinish.SelectedIndex
        iActualStart = FormXLSMapFields.Instance.CB_ActualStart.SelectedIndex
        iActualFinish = FormXLSMapFields.Instance.CB_ActualFinish.SelectedIndex
        iDate1 = FormXLSMapFields.Instance.CB_Date1.SelectedIndex
        iDate2 = FormXLSMapFields.Instance.CB_Date2.SelectedIndex
        iDate3 = FormXLSMapFields.Instance.CB_Date3.SelectedIndex
        iDate4 = FormXLSMapFields.Instance.CB_Date4.SelectedIndex
        iDate5 = FormXLSMapFields.Instance.CB_Date5.SelectedIndex
    End Sub

End Class

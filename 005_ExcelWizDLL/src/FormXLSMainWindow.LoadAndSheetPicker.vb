' Handles the Excel main window's startup, its front-raising timer and its current-sheet picker.
' On Load the form is placed, the profile list is refreshed, the sheet combo is filled from the
' workbook and the field-list combos are filled, with column autodetect when no profile is loaded.
' Shown then recalls the last profile once, and only if its saved file key matches the current
' file, and starts a timer that raises the window a few times. Choosing a sheet activates it,
' reloads its heading cache and refills the field lists, while the mLoadingSheet flag keeps the
' combo's own filling from running that path. bRefreshMode cuts both Load and Shown short.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel


Partial Public Class FormXLSMainWindow
    Inherits System.Windows.Forms.Form

    ' Raise-to-foreground timer state. The timer is created lazily by StartRaiseTimer.
    Private WithEvents mRaiseTimer As System.Windows.Forms.Timer

    ''' <summary>
    ''' The group code is a session value from the profile-keyed registry entry, while the three
    ''' column fields are resolved from the saved coded-heading settings through
    ''' FindSpreadsheetColumn.
    ''' </summary>
    Private Sub ApplyCodedProfileSettings(ByVal prof As String)
        ' Pick the coded group size for this profile.  This is a session setting --
        ' we deliberately do NOT write groupcode over top of the user's saved
        ' registry value for this profile.
        iGroupCode = XLSGroupCodeFromSettings(SmartStringToInt(Getregistrysetting(prof & "_groupcode", "0"), 0))

        ' For a coded creation profile we also have to flip the column mapping over
        ' to the saved symbology, toolbox and row number columns.
        iSymbologyField = FindSpreadsheetColumn(Getregistrysetting("codedsymbolsandbarssymbology"))
        iToolboxRowField = FindSpreadsheetColumn(Getregistrysetting("codedsymbolsandbarstoolbox"))
        iMilestonesRowField = FindSpreadsheetColumn(Getregistrysetting("codedsymbolsandbarsrownumber"))
        mReportCodedCreation = GetShowCreationReportPref()
    End Sub

    Private Sub LoadProfileTemplate()
        ' Loads the profile's chart template into the Milestones object and captures
        ' its baseline color theme.
        Dim sResult As String
        Try
            ' Concatenating with "" turns a Nothing registry value into an empty string before
            ' Trim and Len.
            Dim sTemplateFile As String = Trim(Getregistrysetting("excharttemplate") & "")
            ' A saved template path is used only when it is set and the file exists; otherwise the
            ' .mlr is built from sysfolder, the msp subfolder and ptemplatename, so with no
            ' ptemplatename saved the path ends in msp\finishdatesscattered.mlr.
            If Len(sTemplateFile) > 0 AndAlso System.IO.File.Exists(sTemplateFile) Then
                sResult = sTemplateFile
            Else
                sResult = Getregistrysetting("sysfolder") & "msp\" & Getregistrysetting("ptemplatename", "finishdatesscattered") & ".mlr"
            End If
            ' The Milestones object is created on demand so the load call below has a target.
            If objMilestonesTemp Is Nothing Then GetMilestones()
            DebugLogMilestones("LoadFileAsTemplateRC (HandleMakeChartFromProfile)", sResult)
            ' The converted return code is not kept, so nothing here branches on the load result
            ' before the theme is captured.
            SmartStringToInt(CStr(objMilestonesTemp.LoadFileAsTemplateRC(sResult)), 1)
            XLSCaptureBaselineColorTheme(objMilestonesTemp)
        Catch ex As Exception
            ' Any failure here is only logged, so the form carries on without a loaded template.
            Logerrormessage("E1", "LoadProfileTemplate")
        End Try
    End Sub

    Private Sub TXT_Wizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_Wizard.Click
        HandleWizard()
    End Sub

    Private Sub PIC_Wizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleWizard()
    End Sub

    Private Sub BTN_Wizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Wizard.Click
        HandleWizard()
    End Sub

    Private Sub BTNBuiltin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBuiltin.Click
        HandleBuiltin()
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        HandleBuiltin()
    End Sub

    Private Sub PIC_SwimLane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleSwim()
    End Sub
    ''' <summary>
    ''' Splits the comma-separated ExcelColumns setting and assigns entries by position to 33 column
    ''' fields; each assignment is guarded by the upper bound p, so "A,B,C" gives p = 2 and sets
    ''' only iUniqueID, iStartDate and iFinishDate, leaving the rest unchanged.
    ''' </summary>
    Private Sub GetTheFields()
        Dim L2 As String
        Dim Arr() As String
        Dim p As Integer
        L2 = Getregistrysetting("ExcelColumns")
        Arr = Split(L2, ",")
        p = UBound(Arr)
        ' Any exception while assigning stops the remaining assignments and is ignored.
        Try
            If p > -1 Then iUniqueID = Arr(0)
            If p > 0 Then iStartDate = Arr(1)
            If p > 1 Then iFinishDate = Arr(2)
            If p > 2 Then iTaskName = Arr(3)
            If p > 3 Then iPercentComplete = Arr(4)
            If p > 4 Then iOutlineLevel = Arr(5)
            If p > 5 Then iBaselineStart = Arr(6)
            If p > 6 Then iBaselineFinish = Arr(7)
            If p > 7 Then iActualStart = Arr(8)
            If p > 8 Then iActualFinish = Arr(9)
            If p > 9 Then iDate1 = Arr(10)
            If p > 10 Then iDate2 = Arr(11)
            If p > 11 Then iDate3 = Arr(12)
            If p > 12 Then iDate4 = Arr(13)
            If p > 13 Then iDate5 = Arr(14)
            If p > 14 Then iStartText1 = Arr(15)
            If p > 15 Then iStartText2 = Arr(16)
            If p > 16 Then iStartText3 = Arr(17)
            If p > 17 Then iStartNote = Arr(18)
            If p > 18 Then iFinishText1 = Arr(19)
            If p > 19 Then iFinishText2 = Arr(20)
            If p > 20 Then iFinishText3 = Arr(21)
            If p > 21 Then iFinishNote = Arr(22)
            If p > 22 Then iColumnLeft1 = Arr(23)
            If p > 23 Then iColumnLeft2 = Arr(24)
            If p > 24 Then iColumnLeft3 = Arr(25)
            If p > 25 Then iColumnLeft4 = Arr(26)
            If p > 26 Then iColumnLeft5 = Arr(27)
            If p > 27 Then iColumnRight1 = Arr(28)
            If p > 28 Then iColumnRight2 = Arr(29)
            If p > 29 Then iColumnRight3 = Arr(30)
            If p > 30 Then iColumnRight4 = Arr(31)
            If p > 31 Then iColumnRight5 = Arr(32)
        Catch ex As Exception
            'When you open a settings page that isn't used...
        End Try
    End Sub

    Private Sub FormXLSMainWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        StartupTrace("FormXLSMainWindow_Load")
        Try
            ' The checkbox is ticked only when the stored value is exactly 1; a read failure
            ' leaves it as designed.
            CHK_VisibleRowsOnly.Checked = (Getregistrysettinginteger("ExcelVisibleRowsOnly", "0") = 1)
        Catch ex As Exception
        End Try
        ' make sure the field-mapping form instance exists
        Dim unused = FormXLSMapFields.Instance
        StartupTrace("Load: map form instance made")
        ' In refresh mode the form skips placement, profile and sheet lists, field filling and
        ' autodetect.
        If bRefreshMode Then Return

        Try
            MoveTheFormExcel(Me)  ' place the form on screen
            HookNotePositionOnClick(Me)

            StartupTrace("Load: placed; RefreshProfileList")
            CHK_Mapping.Checked = ProfileMappingIncluded()
            RefreshProfileList()

            ' populate the current-sheet picker and the field lists
            StartupTrace("Load: PopulateSheetPicker")
            ' mLoadingSheet suppresses the selection handler while the combo fills, so no sheet is
            ' activated here; addfieldstoDB then fills the field lists.
            PopulateSheetPicker()
            addfieldstoDB()
            If Not bProfileLoaded Then
                ' autodetect the columns for the fields
                ForceAutoDetect()
            End If
            StartupTrace("FormXLSMainWindow_Load: done")
            ' The make-chart button is updated last, after profiles, sheets and field lists are in
            ' place.
            UpdateMakeChartButton()
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSMainWindow_Load")
        End Try
    End Sub

    Private Sub StartRaiseTimer()
        ' Starts a timer that raises the form a few times and then stops itself.
        ' The timer is lazily created and re-used; any exception is swallowed.
        Try
            If mRaiseTimer Is Nothing Then
                mRaiseTimer = New System.Windows.Forms.Timer()
                ' Interval is 1500 ms, set only when the timer is first created.
                mRaiseTimer.Interval = 1500
            End If
            ' Resetting the count gives each call a fresh run of raises on the reused timer.
            mRaiseCount = 0
            mRaiseTimer.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mRaiseTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mRaiseTimer.Tick
        ' Raise the dialog a few times, 1.5 seconds apart, and then stop.
        Try
            mRaiseCount += 1
            ' The count is incremented first, so ticks 1 to 4 raise the form and tick 5 stops it;
            ' a disposed or hidden form stops it at once.
            If mRaiseCount > 4 OrElse Me.IsDisposed OrElse Not Me.Visible Then
                mRaiseTimer.Stop()
                Return
            End If
            ' A disabled form is left alone, but the tick still counts toward the limit.
            If Not Me.Enabled Then Return
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If
            ' Switching TopMost off then on makes the window re-assert its top-most place; it
            ' stays TopMost afterwards.
            Me.TopMost = False
            Me.TopMost = True
            Me.BringToFront()
            Me.Activate()
        Catch ex As Exception
            ' On any failure the timer is stopped so the error doesn't repeat every tick.
            Try
                mRaiseTimer.Stop()
            Catch ex2 As Exception
            End Try
        End Try
    End Sub

    Private Sub FormXLSMainWindow_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        StartupTrace("FormXLSMainWindow_Shown: on screen")

        If bRefreshMode Then Exit Sub

        ' mDidProfileAutoLoad limits the recall and the raise timer to the first Shown.
        If Not mDidProfileAutoLoad Then
            ' reset to default Classic, and then reload the settings if we can
            mDidProfileAutoLoad = True
            Try
                ' The colour theme is reset before any recall, so without a matching profile the
                ' session starts with "none".
                Saveregistrysetting("colortheme", "none")
                Dim TheProfile As String = Trim(Getregistrysetting("LastExcelProfile") & "")
                ' Recall needs a last-profile name that exists, a non-empty entry stored under
                ' that name, and a saved file key equal to CurrentFileKey after trimming and
                ' lower-casing.
                If Len(TheProfile) > 0 AndAlso ProfileExists(TheProfile) Then
                    If Len(Trim(Getregistrysetting(TheProfile) & "")) > 0 Then
                        If LCase(Trim(Getregistrysetting(TheProfile & "_autofilekey") & "")) = LCase(Trim(CurrentFileKey() & "")) Then
                            LoadProfileByName(TheProfile)
                            StartupTrace("Shown: profile recalled")
                        End If

                    End If
                End If

            Catch ex As Exception
                Logerrormessage("E1", "FormXLSMainWindow_Shown")
            End Try
            StartupTrace("Shown: done")
            ' The raise timer starts even when no profile was recalled or the recall failed.
            StartRaiseTimer()
        End If
    End Sub

    Private Sub PopulateSheetPicker()
        ' Populates the current-sheet combo from the live workbook's worksheets.
        mLoadingSheet = True
        Try
            ' The saved ExcelFileName wins; otherwise the active workbook's full path is used, and
            ' the text stays empty if Excel can't supply one.
            Dim sPath As String = Getregistrysetting("ExcelFileName", "")
            If Len(Trim(sPath & "")) < 1 Then
                Try
                    sPath = CommonExcelObject.ActiveWorkbook.FullName
                Catch ex As Exception
                End Try
            End If
            ExcelFileName.Text = sPath
            StartupTrace("PopulateSheetPicker: listing worksheets")
            Dim sActive As String = ""
            Try
                ' The active sheet's name is read before the combo is cleared so that sheet can be
                ' reselected.
                sActive = WorkingSheet().Name
            Catch ex As Exception
            End Try
            CurrentSheet.Items.Clear()
            For Each oSheet As Object In WorkingWorkbook().Worksheets
                CurrentSheet.Items.Add(CStr(oSheet.Name))
            Next
            ' Selects the active sheet when it is listed, otherwise the first sheet; an empty list
            ' leaves nothing selected.
            If Len(sActive) > 0 AndAlso CurrentSheet.Items.Contains(sActive) Then
                CurrentSheet.SelectedItem = sActive
            ElseIf CurrentSheet.Items.Count > 0 Then
                CurrentSheet.SelectedIndex = 0
            End If
        Catch ex As Exception
            Logerrormessage("E1", "PopulateSheetPicker")
        Finally
            ' The flag is cleared even on failure, or every later sheet change would be ignored.
            mLoadingSheet = False
        End Try
    End Sub

    Private Sub CurrentSheet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrentSheet.SelectedIndexChanged
        ' Skips the selection changes raised while PopulateSheetPicker fills the combo.
        If mLoadingSheet Then Exit Sub
        Try
            Dim sName As String = ""
            If CurrentSheet.SelectedItem IsNot Nothing Then sName = CurrentSheet.SelectedItem
            If Len(sName) < 1 Then Exit Sub
            ' The name is remembered and the sheet activated before CurrentWS is re-read through
            ' WorkingSheet, and both happen before the heading cache reload and field refill.
            RememberWorkingSheet(sName)
            WorkingWorkbook().Worksheets(sName).Activate()
            CurrentWS = CType(WorkingSheet(), Excel.Worksheet)
            ' new sheet -- reload its column-heading cache and re-fill the field-list combos.
            ReloadSheetCacheForNewSheet()
            addfieldstoDB()
        Catch ex As Exception
            Logerrormessage("E1", "CurrentSheet_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub FormXLSMainWindow_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Every time the form becomes visible the field lists are refilled, and a failure is only
        ' logged.
        If Me.Visible Then StartupTrace("VisibleChanged: addfieldstoDB")
        If Me.Visible Then
            ' Re-fill the field-list combos whenever the form becomes visible.
            Try
                addfieldstoDB()
            Catch ex As Exception
                Logerrormessage("E1", "FormXLSMainWindow_VisibleChanged")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Refills the field lists for whatever sheet is active when other code in the assembly calls
    ''' it; errors are logged, not raised.
    ''' </summary>
    Friend Sub RefreshFieldsForActiveSheet()
        ' Forces a fresh populate of the field lists against the currently active sheet.
        Try
            addfieldstoDB()
        Catch ex As Exception
            Logerrormessage("E1", "RefreshFieldsForActiveSheet")
        End Try
    End Sub

End Class

' Refreshes an open Milestones chart from the current Excel sheet, either by moving existing
' tagged symbols to new dates or by rebuilding the whole chart. RefreshChart picks the mode from a
' chart file name stored in the registry or from a picker, loads any profile settings, opens the
' chart with GetObject, and snapshots its symbols before and after the change. It then builds a
' text report from the two snapshots plus optional slip and untagged sections. ReportStatus and
' CloseRefreshProgress share the mRefreshProgress and objMilestonesTemp fields with RefreshChart,
' and AllDatedSymbolsOutsideRange decides whether to offer a date-range reset.
Imports ExcelWizDLL.XLSCommonFunctions
Imports ExcelWizDLL.XLSSaveSettings
Imports ExcelWizDLL.XLSCodedFunctions
Imports ExcelWizDLL.XLSSlipMarking

Partial Public Class FormXLSMainWindow
    Inherits System.Windows.Forms.Form

#Region "Refresh chart (compare what changed)"

    ''' <summary>
    ''' Runs a refresh against the currently open sheet. ‘dates’ keeps the
    ''' current chart and just moves the tagged symbols to their new dates.
    ''' ‘rebuild’ wipes the chart back to blank and re-creates every symbol.
    ''' </summary>
    Friend Sub RefreshChart()
        Dim theFileName As String = ""
        Dim theProfileName As String = ""
        Dim mode As String
        Dim storedMilestonesFile As String
        ' b and refreshMapProfile are reused throughout as the key and second argument of registry
        ' calls, so their values change meaning from step to step.
        Dim b As String = "refreshmilestonesfilename"
        Dim refreshMapProfile As String = ""
        storedMilestonesFile = Getregistrysetting(b, refreshMapProfile)

        ' A stored name made only of spaces counts as empty after Trim, so the code falls through
        ' to the picker and rebuild mode.
        If Len(Trim(storedMilestonesFile)) > 0 Then
            theFileName = storedMilestonesFile
            ' Dates mode never has a profile name, so the Else branch below always zeroes iCoded
            ' and iGroupCode for it.
            theProfileName = ""
            mode = "dates"
            LogRefreshStart(theFileName)
        Else
            ' On cancel the window has not been hidden yet, so only the progress form is torn down
            ' before returning.
            If Not ShowRefreshPicker(theFileName, theProfileName) Then
                CloseRefreshProgress()
                Return
            End If
            mode = "rebuild"
        End If

        Me.Hide()

        ' An existing progress form is reused unless it was disposed, and CloseRefreshProgress
        ' sets the field to Nothing, so each run after a close creates a fresh one.
        If mRefreshProgress Is Nothing OrElse mRefreshProgress.IsDisposed Then
            mRefreshProgress = New FormXLSBuildProgress()
        End If
        MoveTheFormExcel(mRefreshProgress)
        mRefreshProgress.Show()
        mRefreshProgress.BringToFront()
        mRefreshProgress.Activate()
        ' Refresh forces an immediate repaint so the progress form is visible before the long,
        ' UI-blocking work starts.
        mRefreshProgress.Refresh()

        Try
            ReportStatus("Reading the spreadsheet fields...")

            If Len(theProfileName) > 0 Then
                CurrentProfileName = theProfileName
                ' The field map, chart settings, code settings and combo text are all switched to
                ' the chosen profile before any fields are read.
                ExcelMapGetSet(1, theProfileName)
                LoadProfileChartSettings(theProfileName)
                LoadProfileCodeSettings(theProfileName)
                SetProfileComboText(theProfileName)

                refreshMapProfile = theProfileName & "_icoded"
                b = "0"
                ' The per-profile keys are the profile name plus a suffix, for example a profile
                ' named "Q3" is read from "Q3_icoded" and "Q3_groupcode", and unparsable values
                ' become 0.
                iCoded = SmartStringToInt(Getregistrysetting(refreshMapProfile, b), 0)

                b = theProfileName & "_groupcode"
                refreshMapProfile = "0"
                iGroupCode = XLSGroupCodeFromSettings(SmartStringToInt(Getregistrysetting(b, refreshMapProfile), 0))
            Else
                iCoded = 0
                iGroupCode = 0
            End If

            refreshMapProfile = "LastFieldMapSheet"
            ' The signature of the sheet being refreshed is saved under "LastFieldMapSheet" before
            ' its fields are loaded.
            b = CurrentSheetSignature()
            Saveregistrysetting(refreshMapProfile, b)

            addfieldstoDB()
            GetTheFields()

            ReportStatus("Opening chart: " & System.IO.Path.GetFileName(theFileName) & "...")

            Dim beforeDict As Dictionary(Of String, String())
            Dim afterDict As Dictionary(Of String, String())
            Dim lUntaggedCount As Integer
            Dim sUntaggedSection As String
            Dim sReport As String
            Dim sSlipSection As String

            Try
                ' If the file cannot be bound, the Return below still runs the outer Finally,
                ' which closes the progress form and releases Milestones.
                objMilestonesTemp = GetObject(theFileName)
            Catch ex As System.Exception
                Logerrormessage("E1", "RefreshChart GetObject")
                MsgBox("Could not open the chart file to refresh:" & vbCrLf & _
                       theFileName, vbExclamation, "Message from Milestones")
                Return
            End Try

            ReportStatus("Reading the current chart...")
            ' This snapshot is taken before any change, so the report can compare it with the one
            ' taken after either mode finishes.
            beforeDict = SnapshotChartSymbols(objMilestonesTemp)

            ReportStatus("Reading the icons...")
            PrepareIconsForRefresh(objMilestonesTemp)

            If mode = "dates" Then
                ' Slip settings are loaded before any date moves so slip marking during
                ' UpdateSymbolDatesFromExcel uses the current options.
                Call LoadSlipSettings(mHandleSlips)

                ReportStatus("Refreshing dates...")
                Dim iSlipMarkedCount As Integer = 0
                Dim lResetCount As Integer = 0
                Dim iIconRepairCount As Integer = 0
                ' Repair drifted icons first so date updating doesn’t rebuild the
                ' wrong icon set.
                UpdateSymbolIconsFromExcel(objMilestonesTemp, iIconRepairCount)
                UpdateSymbolDatesFromExcel(objMilestonesTemp, iSlipMarkedCount, lResetCount)
                LBL_AutoStatus.Text = "Refreshed dates in " & System.IO.Path.GetFileName(theFileName) & _
                                      ": " & lResetCount & " updated"
                ' The icon count is appended only when non-zero, while the optional passes below
                ' always append their count, even 0, once their flag is on.
                If iIconRepairCount > 0 Then
                    LBL_AutoStatus.Text &= " ; icons updated: " & iIconRepairCount
                End If

                If mRefreshSymbolText Then
                    ReportStatus("Refreshing symbol text...")
                    Dim iTextCount As Integer = 0
                    UpdateSymbolTextFromExcel(objMilestonesTemp, iTextCount)
                    LBL_AutoStatus.Text &= " ; symbol text updated: " & iTextCount
                End If

                If mRefreshSymbolNotes Then
                    ReportStatus("Refreshing symbol notes...")
                    Dim iNotesCount As Integer = 0
                    UpdateSymbolNotesFromExcel(objMilestonesTemp, iNotesCount)
                    LBL_AutoStatus.Text &= " ; symbol notes updated: " & iNotesCount
                End If

                If mRefreshTaggedColumns Then
                    ReportStatus("Refreshing tagged columns...")
                    Dim iColCount As Integer = 0
                    UpdateTaggedColumnsFromExcel(objMilestonesTemp, iColCount)
                    LBL_AutoStatus.Text &= " ; column cells updated: " & iColCount
                End If

                If mRefreshPercentComplete Then
                    ReportStatus("Refreshing percent complete...")
                    Dim iPctCount As Integer = 0
                    UpdatePercentCompleteFromExcel(objMilestonesTemp, iPctCount)
                    LBL_AutoStatus.Text &= " ; percent complete updated: " & iPctCount
                End If

                ' Queued slip symbols are applied only after every update pass, so the later text,
                ' notes, column and percent passes run before they are placed.
                ApplyQueuedSlipSymbols(objMilestonesTemp)

                ' Short-circuiting means the range check and the question only happen when a reset
                ' is not already requested, and a Yes sets the form field, so the answer remains
                ' set after this call.
                If Not mRefreshResetDates _
                   AndAlso AllDatedSymbolsOutsideRange(objMilestonesTemp) _
                   AndAlso MsgBox("Looks like the new dates are out of range. Reset the date range?", _
                                  vbQuestion + vbYesNo, "Message from Milestones") = vbYes Then
                    mRefreshResetDates = True
                End If

                If mRefreshResetDates Then
                    ReportStatus("Resetting the date range...")
                    ' ResetDateRange returns the last date column, which SetExcelDateHeadings
                    ' needs to know how far to write headings.
                    Dim iLastDateCol As Integer = ResetDateRange(objMilestonesTemp)
                    SetExcelDateHeadings(objMilestonesTemp, iLastDateCol)
                    XLSApplyLongSpanHeadings(objMilestonesTemp)
                    Try
                        ' A failed redraw is ignored so the refresh can still reach the comparison
                        ' and report.
                        objMilestonesTemp.refresh()
                    Catch ex As System.Exception
                    End Try
                End If
            Else
                ReportStatus("Rebuilding the chart from the spreadsheet...")
                ' The Finally clears bRefreshInProgress even if MakeChart throws, so the flag
                ' never stays set after a failed rebuild.
                bRefreshInProgress = True
                Try
                    MakeChart()
                Finally
                    bRefreshInProgress = False
                End Try
                LBL_AutoStatus.Text = "Reloaded " & _
                                      System.IO.Path.GetFileName(theFileName) & " using '" & theProfileName & "'"
            End If

            ReportStatus("Comparing changes...")
            afterDict = SnapshotChartSymbols(objMilestonesTemp)

            ' Produce the optional untagged-milestones section before building
            ' the summary so the count lands in the SUMMARY block.
            lUntaggedCount = -1
            ' -1 is passed to the report when the untagged section is off, keeping a real count of
            ' 0 distinct from "not counted".
            sUntaggedSection = ""
            If mReportUntaggedMilestones Then
                lUntaggedCount = 0
                sUntaggedSection = BuildUntaggedMilestonesSection(objMilestonesTemp, lUntaggedCount)
            End If

            sReport = BuildExcelRefreshReport(theFileName, theProfileName, mode, beforeDict, afterDict, lUntaggedCount)

            sSlipSection = SlipReportSection()
            If Len(sSlipSection) > 0 Then
                sReport = sReport & vbCrLf & sSlipSection
            End If

            If mReportUntaggedMilestones Then
                sReport = sReport & vbCrLf & sUntaggedSection
            End If

            ' The progress form is closed and the chart's status line cleared before the report
            ' window opens, and the chart handle is released first.
            CloseRefreshProgress()

            Try
                objMilestonesTemp.setstatusmessage("")
            Catch
            End Try

            CloseMilestones(False)
            ShowRefreshReport(sReport)
        Finally
            ' This Finally runs on every exit, including the early Return after a failed GetObject
            ' and any exception in either mode.
            CloseRefreshProgress()
            ' A crash inside the refresh would leave Excel holding a Milestones
            ' handle; release it so the user isn’t stuck with an invisible add-in.
            CloseMilestones(False)
        End Try
    End Sub


    ' Show the choose-a-refresh screen: rebuild or just re-date. Returns
    ' "rebuild", "dates", or "" if the user cancelled.
    Private Function ChooseRefreshMode() As String
        ' result is captured by the button handlers, so closing with Cancel or the title bar
        ' leaves it as "" to signal cancel.
        Dim result As String = ""
        Using f As New Form()
            f.Text = "Refresh from Excel"
            f.FormBorderStyle = FormBorderStyle.FixedDialog
            f.MinimizeBox = False
            f.MaximizeBox = False
            f.ShowInTaskbar = False
            f.StartPosition = FormStartPosition.CenterScreen
            f.TopMost = True
            f.ClientSize = New Size(430, 236)

            Dim lbl As New Label()
            lbl.Text = "What do you want to refresh in the chart?"
            lbl.SetBounds(16, 14, 398, 20)
            f.Controls.Add(lbl)

            ' Rebuild: re-create the whole schedule.
            Dim bt1 As New Button()
            bt1.Text = "Rebuild schedule from the spreadsheet"
            bt1.SetBounds(16, 40, 398, 42)
            AddHandler bt1.Click, Sub(s, ev)
                                      result = "rebuild"
                                      f.Close()
                                  End Sub
            f.Controls.Add(bt1)
            Dim h1 As New Label()
            h1.Text = "Clears and re-creates every symbol, column and row from the sheet."
            h1.ForeColor = XLSTheme.Muted
            h1.SetBounds(20, 84, 394, 16)
            f.Controls.Add(h1)

            ' Dates: only move the existing tagged symbols.
            Dim bt2 As New Button()
            bt2.Text = "Refresh dates only"
            bt2.SetBounds(16, 110, 398, 42)
            AddHandler bt2.Click, Sub(s, ev)
                                      result = "dates"
                                      f.Close()
                                  End Sub
            f.Controls.Add(bt2)
            Dim h2 As New Label()
            h2.Text = "Moves existing tagged symbols to their new dates; nothing else changes."
            h2.ForeColor = XLSTheme.Muted
            h2.SetBounds(20, 154, 394, 16)
            f.Controls.Add(h2)

            Dim btCancel As New Button()
            btCancel.Text = "Cancel"
            ' Setting DialogResult on Cancel closes the modal form without a handler, and
            ' AcceptButton makes Enter choose rebuild.
            btCancel.DialogResult = DialogResult.Cancel
            btCancel.SetBounds(334, 196, 80, 28)
            f.Controls.Add(btCancel)
            f.AcceptButton = bt1 : f.CancelButton = btCancel

            XLSTheme.Apply(f)
            f.ShowDialog()
        End Using
        Return result
    End Function

    ' Update the progress bar AND mirror the message into Milestones’ own status
    ' line, so a frozen-looking chart is still identifiable.
    Private Sub ReportStatus(msg As String)
        ' The progress form and the chart status line are updated in separate Try blocks so a
        ' failure in one still lets the other show the message.
        Try
            If mRefreshProgress IsNot Nothing AndAlso Not mRefreshProgress.IsDisposed Then
                mRefreshProgress.SetMessage(msg)
            End If
        Catch ex As System.Exception
        End Try
        Try
            If objMilestonesTemp IsNot Nothing Then
                ' Messages are prefixed with "Refresh - ", so "Comparing changes..." appears in
                ' Milestones as "Refresh - Comparing changes...".
                objMilestonesTemp.setstatusmessage("Refresh - " & msg)
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    ' Tear the progress form down safely. Close() on a window already being
    ' closed can throw, and we must never leave a half torn-down overlay.
    Private Sub CloseRefreshProgress()
        Try
            If mRefreshProgress IsNot Nothing Then
                ' Dispose runs even when the form was already disposed, and the field is cleared
                ' outside the Try, so a second call finds Nothing and does nothing.
                If Not mRefreshProgress.IsDisposed Then mRefreshProgress.Close()
                mRefreshProgress.Dispose()
            End If
        Catch
        End Try
        mRefreshProgress = Nothing
    End Sub

    ' True when at least one symbol has a date and none of those dates falls
    ' inside the chart's current date range.
    Private Function AllDatedSymbolsOutsideRange(objms As Object) As Boolean
        Try
            Dim sStart As String = ""
            Dim sEnd As String = ""
            Try
                sStart = CStr(objms.GetStartDate()) & ""
                sEnd = CStr(objms.GetEndDate()) & ""
            Catch ex As System.Exception
            End Try
            ' If either range end cannot be read or parsed as a date, no reset is offered.
            If Not IsDate(sStart) OrElse Not IsDate(sEnd) Then
                Return False
            End If
            ' Times are dropped with .Date, so the comparison below is by calendar day with both
            ' ends inclusive.
            Dim dStart As Date = CDate(sStart).Date
            Dim dEnd As Date = CDate(sEnd).Date

            Dim lDated As Integer = 0
            With objms
                ' Lines and symbols are walked 1-based, and unparsable counts become 0, so the
                ' loops then do not run.
                For i As Integer = 1 To SmartStringToInt(CStr(.getnumberoflines), 0)
                    For j As Integer = 1 To SmartStringToInt(CStr(.getnumberofsymbolsinline(i)), 0)
                        Dim sDate As String = ""
                        Try
                            sDate = CStr(.getsymbolproperty(i, j, "Date")) & ""
                        Catch ex As System.Exception
                        End Try
                        If Not IsDate(sDate) Then Continue For
                        lDated += 1
                        Dim dSym As Date = CDate(sDate).Date
                        ' Example: a range of 1 Jan to 31 Mar with symbols on 5 May and 1 Jun
                        ' gives lDated 2 and returns True, but a symbol on 31 Mar returns False at
                        ' once.
                        If dSym >= dStart AndAlso dSym <= dEnd Then Return False
                    Next
                Next
            End With
            ' With no dated symbols lDated stays 0, so a chart of undated symbols never triggers
            ' the reset question.
            Return lDated > 0
        Catch ex As System.Exception
            Return False
        End Try
    End Function

#End Region

End Class

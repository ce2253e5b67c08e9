' Wraps Excel access for the wizard: it works out which worksheet is the working sheet, keeps the
' sheet cache in step when the user switches sheets or workbooks, and tears the process down when
' Excel goes away. Sheet and workbook activation handlers first check that the active sheet is the
' working sheet, then compare the cache key (workbook, sheet and used-range size) before
' reloading. Shutdown goes through QuitIfHost, then ExitHostProcess, then ReleaseExcel. The row
' helpers turn Excel filtering into sets of absolute row numbers. The dialog helpers put prompts
' in front of Excel by giving them a topmost owner.
Imports ExcelWizDLL.XLSCommonFunctions

Partial Public Module XLSCommonFunctions

    Private Sub WorkbookNoLongerOpen(ByVal fileName As String)
        ' One-shot guard, so repeated COM failures from the dead workbook raise a single message
        ' and a single exit.
        If mWorkbookGoneReported Then Return
        mWorkbookGoneReported = True
        ' IMPORTANT: do NOT call GetTheSheet() here. GetTheSheet() -> WorkingSheet() reads
        ' the freshly-invalidated workbook/sheet reference and raises another COMException.

        ' Put up a modal for the current user.
        Dim owner As New System.Windows.Forms.Form()
        ' The owner is an invisible, topmost 1x1 form, so the message box opens in front of Excel
        ' without showing a window of its own.
        Try
            owner.TopMost = True
            owner.ShowInTaskbar = False
            owner.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            owner.Opacity = 0
            owner.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            owner.Size = New System.Drawing.Size(1, 1)
            owner.Show()
            System.Windows.Forms.MessageBox.Show(owner,
                "The sheet: " & fileName & " is no longer open.",
                "Excel to Milestones",
                System.Windows.Forms.MessageBoxButtons.OK,
                System.Windows.Forms.MessageBoxIcon.Information)
        Catch ex As Exception
        Finally
            Try
                owner.Close()
                owner.Dispose()
            Catch ex As Exception
            End Try
        End Try

        ' Hide all host forms so the process can exit (the host disposes them). Hiding first
        ' means the exit doesn't leave behind a visible-but-dead window.
        Try
            For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                Try
                    f.Hide()
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

        ' Only exits the process when running as the host; otherwise only the in-memory close
        ' runs.
        QuitIfHost()
    End Sub


    'Gets the sheet
    Public Function WorkingSheet() As Object
        ' Fallback chain: temp sheet, then the sheet named in the registry, then the working
        ' workbook's active sheet, then Excel's active sheet. For example, if the registry names
        ' "Plan" and the workbook has no such sheet, Worksheets throws and the workbook's active
        ' sheet is used.
        If CommonExcelObject Is Nothing Then Return Nothing
        If mBuildTempSheet IsNot Nothing Then Return CommonExcelObject.ActiveSheet
        Dim wb As Object = WorkingWorkbook()
        If wb Is Nothing Then Return CommonExcelObject.ActiveSheet

        Dim sh As Object = Nothing
        Dim shName As String = Trim(Getregistrysetting("ExcelSheetName", "") & "")
        If Len(shName) > 0 Then
            Try
                sh = wb.Worksheets(shName)
            Catch
                sh = Nothing
            End Try
        End If
        If sh Is Nothing Then
            Try
                sh = wb.ActiveSheet
            Catch
                sh = Nothing
            End Try
        End If
        If sh Is Nothing Then Return CommonExcelObject.ActiveSheet

        ' Always leave the sheet we're about to return active.
        Try
            ' The workbook is activated before the sheet because activating a sheet in an inactive
            ' workbook can fail. Any error here still returns the sheet.
            If Not SheetIsActive(sh) Then
                Try
                    wb.Activate()
                Catch
                End Try
                Try
                    sh.Activate()
                Catch
                End Try
            End If
        Catch
        End Try
        Return sh
    End Function

    Private Function SheetIsActive(ws As Object) As Boolean
        Try
            Dim ash As Object = CommonExcelObject.ActiveSheet
            If ash Is Nothing Then Return False
            ' The workbook name and the sheet name must both match, case-sensitively. Any COM
            ' error counts as not active, which leads the caller to try activating.
            Return CStr(ash.Parent.Name) = CStr(ws.Parent.Name) AndAlso CStr(ash.Name) = CStr(ws.Name)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Errors and a missing working workbook both give True, so the activate handlers go ahead
    ''' rather than ignoring the event.
    ''' </summary>
    Public Function ActiveSheetIsWorkingSheet() As Boolean
        Try
            If mBuildTempSheet IsNot Nothing Then Return True
            Dim wwb As Object = WorkingWorkbook()
            If wwb Is Nothing Then Return True
            Dim ash As Object = CommonExcelObject.ActiveSheet
            ' Workbook names are compared case-sensitively here, but the sheet name below is not.
            ' An empty registry name accepts any sheet in the working workbook.
            If CStr(ash.Parent.Name) <> CStr(wwb.Name) Then Return False
            Dim wantSheet As String = Trim(Getregistrysetting("ExcelSheetName", "") & "")
            If Len(wantSheet) < 1 Then Return True
            Return LCase(CStr(ash.Name)) = LCase(wantSheet)
        Catch
            Return True
        End Try
    End Function

    ''' <summary>
    ''' The steps run in order: ignore other sheets, skip if the cached snapshot still fits, then
    ''' reload the cache and refresh the UI.
    ''' </summary>
    Public Sub HandleSheetActivate(Sh As Object)
        If Not ActiveSheetIsWorkingSheet() Then Return
        If SnapshotStillDescribesActiveSheet() Then Return
        ReloadSheetCacheForNewSheet()
        RefreshWizardForActiveSheet()
    End Sub

    ''' <summary>
    ''' Same sequence as HandleSheetActivate, because switching workbooks also changes the active
    ''' sheet.
    ''' </summary>
    Public Sub HandleWorkbookActivate(Wb As Object)
        If Not ActiveSheetIsWorkingSheet() Then Return
        If SnapshotStillDescribesActiveSheet() Then Return
        ReloadSheetCacheForNewSheet()
        RefreshWizardForActiveSheet()
    End Sub

    Private Function SheetCacheKey(ws As Object, rows As Integer, cols As Integer) As String
        Try
            ' For example, workbook "Book1.xlsx", sheet "Data" and a 10x4 used range give
            ' "book1.xlsx|data|10x4". A change in size, such as an added row, changes the key. A
            ' COM error gives "", which never matches a live cache.
            Return LCase(CStr(ws.Parent.Name) & "|" & CStr(ws.Name)) & "|" & CStr(rows) & "x" & CStr(cols)
        Catch
            Return ""
        End Try
    End Function

    Public Function SnapshotStillDescribesActiveSheet() As Boolean
        Try
            ' An inactive cache or an empty key always counts as stale.
            If Not mSheetCacheActive OrElse Len(mCacheSheetKey) < 1 Then Return False
            Dim ash As Object = CommonExcelObject.ActiveSheet
            Dim ur As Object = ash.UsedRange
            Return SheetCacheKey(ash, ur.Rows.Count, ur.Columns.Count) = mCacheSheetKey
        Catch
            Return False
        End Try
    End Function

    Public Sub ReloadSheetCacheForNewSheet()
        ' The flag is read before clearing, so the cache is reloaded only if it was on before. A
        ' cache that was off stays off.
        Dim wasOn As Boolean = mSheetCacheActive
        ClearSheetCache()
        If wasOn Then LoadSheetCache()
    End Sub

    Private Sub RefreshWizardForActiveSheet()
        If IsAnyWizardFormVisible() Then
            SelectUsedRangeIfNothingSelected()
        End If
        Try
            If FormXLSMainWindowx IsNot Nothing AndAlso FormXLSMainWindowx.Visible Then
                FormXLSMainWindowx.RefreshFieldsForActiveSheet()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns the lower-cased "workbook|sheet", or "" when there is no active workbook or the call
    ''' fails.
    ''' </summary>
    Public Function CurrentFileKey() As String
        Dim k As String = ""
        Try
            k = LCase(CommonExcelObject.ActiveWorkbook.Name & "|" & CommonExcelObject.ActiveSheet.Name)
        Catch
        End Try
        Return k
    End Function

    Public Sub ReleaseExcel()
        Try
            ' Drop the hook that keeps the form above Excel.
            StopKeepAboveExcel()

            ' Release the SheetActivate connection point.
            UnhookSheetActivate()
            Dim ea As Microsoft.Office.Interop.Excel.Application = CommonExcelObject
            ' Quits Excel only if this process started it and it has no visible windows or no
            ' workbooks. A visible Excel with open workbooks is left running for the user.
            If ea IsNot Nothing AndAlso bExcelStartedByHost Then
                Dim noWindows As Boolean = False
                Try
                    noWindows = (Not ea.Visible) OrElse (ea.Workbooks.Count = 0)
                Catch ex As Exception
                    noWindows = False
                End Try
                If noWindows Then
                    Try
                        ea.DisplayAlerts = False
                    Catch ex As Exception
                    End Try
                    Try
                        ea.Quit()
                    Catch ex As Exception
                    End Try
                End If
            End If
            Try
                ' Child objects (range, sheet, workbook) are released before the application
                ' object so none of them still holds Excel open.
                If CurrentRange IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(CurrentRange)
            Catch ex As Exception
            End Try
            Try
                If CurrentWS IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(CurrentWS)
            Catch ex As Exception
            End Try
            Try
                If CurrentExcelWorkbook IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(CurrentExcelWorkbook)
            Catch ex As Exception
            End Try
            CurrentRange = Nothing : CurrentWS = Nothing : CurrentExcelWorkbook = Nothing
            CommonExcelObject = Nothing
            ' Collecting twice with finalizers in between lets runtime wrappers still held by
            ' unreachable objects release their COM references.
            System.GC.Collect() : System.GC.WaitForPendingFinalizers() : System.GC.Collect() : System.GC.WaitForPendingFinalizers()
            Try
                If ea IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(ea)
            Catch ex As Exception
            End Try
            ea = Nothing
            System.GC.Collect() : System.GC.WaitForPendingFinalizers()
        Catch ex As Exception
        End Try
    End Sub

    ' Tear down cleanly: release COM and terminate the host process.
    Public Sub ExitHostProcess()
        ReleaseExcel()
        ' Does not return: the process ends with exit code 0 right after COM cleanup.
        System.Environment.Exit(0)
    End Sub

    ' Closes Milestones in memory, then exits the process when running as the host.
    Public Sub QuitIfHost()
        Try
            ' Failures here are ignored so the host exit below still happens.
            CloseMilestones(False)
        Catch ex As Exception
        End Try
        If bMilesExcelHost Then
            ExitHostProcess()
        End If
    End Sub

    Private Sub HostFormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
        QuitIfHost()
    End Sub

    Public Sub HookHostClose(f As System.Windows.Forms.Form)
        If f Is Nothing Then Return
        ' Remove first in case the same instance re-registers.
        RemoveHandler f.FormClosed, AddressOf HostFormClosed
        AddHandler f.FormClosed, AddressOf HostFormClosed
    End Sub



    Public Function HiddenSheetRows(ws) As HashSet(Of Integer)
        Dim hidden As New HashSet(Of Integer)
        Try
            Dim ur As Object = ws.UsedRange
            Dim firstRow As Integer = ur.Row
            Dim lastRow As Integer = ur.Row + ur.Rows.Count - 1
            Dim visible As New HashSet(Of Integer)
            Try
                ' Visible cells are read from the first column only, grouped into areas. For
                ' example, with a used range of rows 1–5 and row 3 filtered out, the areas cover
                ' rows 1–2 and 4–5, so the hidden set is {3}. If SpecialCells throws, the visible
                ' set stays empty and every used row is reported hidden.
                Dim vc As Object = ur.Columns(1).SpecialCells(12) ' xlCellTypeVisible
                For Each ar As Object In vc.Areas
                    For r As Integer = ar.Row To ar.Row + ar.Rows.Count - 1
                        visible.Add(r)
                    Next
                Next
            Catch
            End Try
            ' Row numbers are absolute sheet rows, not offsets within the used range.
            For r As Integer = firstRow To lastRow
                If Not visible.Contains(r) Then hidden.Add(r)
            Next
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "HiddenSheetRows")
        End Try
        Return hidden
    End Function

    Public Function VisibleRowsOnly(ws As Object, selection As HashSet(Of Integer)) As HashSet(Of Integer)
        Dim visible As New HashSet(Of Integer)
        Try
            ' Selected rows are taken as given. Without a selection, the first used row is skipped
            ' as a header, so a used range of rows 1–5 gives 2 to 5 before hidden rows are
            ' removed.
            If selection IsNot Nothing AndAlso selection.Count > 0 Then
                visible.UnionWith(selection)
            Else
                Dim ur As Object = ws.UsedRange
                Dim firstRow As Integer = ur.Row
                Dim lastRow As Integer = ur.Row + ur.Rows.Count - 1
                For r As Integer = firstRow + 1 To lastRow
                    visible.Add(r)
                Next
            End If
            visible.ExceptWith(HiddenSheetRows(ws))
        Catch ex As Exception
            ' On error, whatever was gathered so far is returned and the failure is logged.
            Logerrormessage("E1 " & ex.Message, "VisibleRowsOnly")
        End Try
        Return visible
    End Function

    Public Function ShowDialogOnTop(dlg As System.Windows.Forms.CommonDialog) As System.Windows.Forms.DialogResult
        ' Shows the dialog over an off-screen topmost owner so it stays in front.
        Dim owner As New System.Windows.Forms.Form()
        Try
            owner.TopMost = True
            owner.ShowInTaskbar = False
            owner.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            owner.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            ' Placed far off-screen so the owner never shows, while being topmost keeps the dialog
            ' in front.
            owner.Location = New System.Drawing.Point(-32000, -32000)
            owner.Size = New System.Drawing.Size(1, 1)
            owner.Show()
            ' The Finally block still closes and disposes the owner after this Return.
            Return dlg.ShowDialog(owner)
        Finally
            Try
                owner.Close()
                owner.Dispose()
            Catch ex As Exception
            End Try
        End Try
    End Function

    'Useful window dialog
    Public Function PromptForTextOnTop(prompt As String, title As String, Optional defaultText As String = "") As String
        ' Cancel, closing the dialog and errors all return "", so a caller cannot tell them from
        ' an empty entry.
        Dim result As String = ""
        Dim owner As New System.Windows.Forms.Form
        Try
            owner.Text = title
            owner.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            owner.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            owner.MinimizeBox = False
            owner.MaximizeBox = False
            owner.ShowInTaskbar = False
            owner.TopMost = True
            owner.BackColor = Color.White
            owner.Font = New Font("Segoe UI", 9.0!)
            owner.AutoScaleDimensions = New SizeF(7.0!, 15.0!)
            owner.AutoScaleMode = AutoScaleMode.Dpi
            owner.ClientSize = New Size(420, 128)

            Dim lbl As New System.Windows.Forms.Label
            lbl.Text = prompt
            lbl.AutoSize = False
            lbl.Location = New Point(12, 12)
            lbl.Size = New Size(396, 32)
            owner.Controls.Add(lbl)

            Dim box As New System.Windows.Forms.TextBox
            box.Text = defaultText
            box.Location = New Point(12, 48)
            box.Size = New Size(396, 23)
            owner.Controls.Add(box)

            Dim okBtn As New System.Windows.Forms.Button
            okBtn.Text = "OK"
            okBtn.DialogResult = System.Windows.Forms.DialogResult.OK
            okBtn.Location = New Point(236, 86)
            okBtn.Size = New Size(84, PatternCountLine)
            owner.Controls.Add(okBtn)
            owner.AcceptButton = okBtn

            Dim cancelBtn As New System.Windows.Forms.Button
            cancelBtn.Text = "Cancel"
            cancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
            cancelBtn.Location = New Point(324, 86)
            cancelBtn.Size = New Size(84, PatternCountLine)
            owner.Controls.Add(cancelBtn)
            owner.CancelButton = cancelBtn

            ' The theme is applied after all controls are added so it reaches them too.
            XLSTheme.Apply(owner)

            ' The text is read before the form, and with it the text box, is disposed in Finally.
            If owner.ShowDialog() = DialogResult.OK Then result = Trim(box.Text)
        Catch ex As Exception
            Logerrormessage("E1", "PromptForTextOnTop")
        Finally
            Try
                owner.Dispose()
            Catch ex As Exception
            End Try
        End Try
        Return result
    End Function
End Module

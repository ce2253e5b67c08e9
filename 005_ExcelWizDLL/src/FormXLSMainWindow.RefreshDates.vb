' Shows the results of a refresh, prints them, and updates the dates of symbols already placed on
' a chart from the rows of the active worksheet. RefreshDates asks for a chart file, opens it as
' an object and passes it to UpdateSymbolDatesFromExcel. That method matches each symbol's tag to
' a row key, takes the date through DateForField and writes back only the dates that differ.
' Printing shares the mPrintLines, mPrintIndex and mPrintFont fields between PrintReport and the
' repeated Report_PrintPage calls.
Imports System.IO

Partial Public Class FormXLSMainWindow
    Inherits System.Windows.Forms.Form

    Private Sub ShowRefreshReport(ByVal reporttext As String)
        ' Clipboard errors are ignored, so the report still gets saved and shown.
        Try
            My.Computer.Clipboard.SetText(reporttext)
        Catch ex As Exception

        End Try

        Dim filepath As String = ""
        Try
            filepath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "milesexcelrefresh.txt")
            File.WriteAllText(filepath, reporttext)
        Catch ex As Exception
            ' A blank path after a failed write makes the card's footer mention only the clipboard
            ' and not a saved file.
            filepath = ""
        End Try

        ' The lambda captures reporttext, so the print action on the card prints the same text
        ' that was shown.
        XLSCardStyle.ShowReportCard("Refresh from Excel - Results", reporttext, If(Len(filepath) > 0, "Saved to " & filepath & "   (also copied to the clipboard)", "Copied to the clipboard"), False, Sub() PrintReport(reporttext))
    End Sub

    ' Print the refresh report.
    Private Sub PrintReport(ByVal reporttext As String)
        Try
            ' Carriage returns are removed before splitting on line feeds, so CRLF and LF text
            ' both give one entry per line. Resetting the index makes each print start at the
            ' first line.
            mPrintLines = Split(Replace(reporttext, vbCr, ""), vbLf)
            mPrintIndex = 0
            mPrintFont = New Font("Consolas", 9)
            Dim ptDoc As New System.Drawing.Printing.PrintDocument
            AddHandler ptDoc.PrintPage, AddressOf Report_PrintPage
            ptDoc.Print()
        Catch ex As Exception
            MsgBox(ex.Message, , "Message from Milestones")
        End Try
    End Sub

    Private Sub Report_PrintPage(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        Dim linesPerPage As Single
        ' Lines that fit are the margin height divided by the font's line height. For example, 900
        ' / 15 gives 60 lines per page, so a 130-line report prints on three pages (60, 60, 10).
        linesPerPage = ev.MarginBounds.Height / mPrintFont.GetHeight(ev.Graphics)
        Dim leftMargin As Single = ev.MarginBounds.Left
        Dim topMargin As Single = ev.MarginBounds.Top
        Dim n As Integer = 0
        ' mPrintIndex is not reset here, so each new page continues from where the last page
        ' stopped.
        Do While n < linesPerPage AndAlso Not mPrintLines Is Nothing AndAlso mPrintIndex <= UBound(mPrintLines)
            ev.Graphics.DrawString(mPrintLines(mPrintIndex), mPrintFont, Brushes.Black, leftMargin, topMargin + (n * mPrintFont.GetHeight(ev.Graphics)))
            n += 1
            mPrintIndex += 1
        Loop
        ' Asking for another page while lines remain makes PrintDocument raise PrintPage again.
        ev.HasMorePages = Not mPrintLines Is Nothing AndAlso mPrintIndex <= UBound(mPrintLines)
    End Sub

    ' Picks which file and settings-profile to refresh with. When the active Milestones file has
    ' profiles tied to it, only those are offered; otherwise all saved profiles are offered.
    Private Function ShowRefreshPicker(ByRef path As String, ByRef prof As String) As Boolean
        ' Profiles are listed as a comma-separated registry value. Blank names and names whose own
        ' setting is empty are skipped. A profile counts as tied to this file when its lowercased
        ' _autofilekey setting equals currentkey.
        Dim currentkey As String = CurrentFileKey()
        Dim allprofiles As New List(Of String)
        Dim similarprofiles As New List(Of String)
        Dim candidates() As String = Split(Getregistrysetting("ExcelMappingSets", ""), ",")
        For Each aset As String In candidates
            aset = Trim(aset)
            If Len(aset) < 1 Then Continue For
            If Len(Trim(Getregistrysetting(aset, "") & "")) < 1 Then Continue For
            allprofiles.Add(aset)
            If Len(currentkey) > 0 Then
                If LCase(Getregistrysetting(aset & "_autofilekey", "")) = currentkey Then similarprofiles.Add(aset)
            End If
        Next
        Dim offerlist As List(Of String) = If(similarprofiles.Count > 0, similarprofiles, allprofiles)
        If offerlist.Count = 0 Then
            MsgBox("No saved profiles to refresh with. Save a settings profile first.", MsgBoxStyle.Exclamation, "Message from Milestones")
            Return False
        End If
        Dim excelfolder As String = ""
        Try
            ' The workbook folder is only a starting location for the picker. If it cannot be
            ' read, it stays blank.
            excelfolder = CommonExcelObject.ActiveWorkbook.Path
        Catch ex As Exception

        End Try
        Dim pick As New FormXLSRefreshPicker(offerlist, excelfolder)
        If pick.ShowDialog() <> DialogResult.OK Then Return False
        path = pick.SelectedFile
        prof = pick.SelectedProfile
        ' True only when the dialog returned OK and both the file and the profile are non-empty.
        ' The ByRef outputs are assigned after OK even if one of them is blank.
        Return Len(path) > 0 AndAlso Len(prof) > 0
    End Function

    ' Picks which settings profile to run the refresh with.
    ' When the active Milestones file has profiles tied to it, only those are shown.
    Private Function PickProfileOnly() As String
        ' Same filtering as ShowRefreshPicker. Returns an empty string when nothing is saved or
        ' the dialog is cancelled.
        Dim currentkey As String = CurrentFileKey()
        Dim allprofiles As New List(Of String)
        Dim similarprofiles As New List(Of String)
        Dim candidates() As String = Split(Getregistrysetting("ExcelMappingSets", ""), ",")
        For Each aset As String In candidates
            aset = Trim(aset)
            If Len(aset) < 1 Then Continue For
            If Len(Trim(Getregistrysetting(aset, "") & "")) < 1 Then Continue For
            allprofiles.Add(aset)
            If Len(currentkey) > 0 Then
                If LCase(Getregistrysetting(aset & "_autofilekey", "")) = currentkey Then similarprofiles.Add(aset)
            End If
        Next
        Dim offerlist As List(Of String) = If(similarprofiles.Count > 0, similarprofiles, allprofiles)
        If offerlist.Count = 0 Then
            MsgBox("No saved profiles to refresh with. Save a settings profile first.", MsgBoxStyle.Exclamation, "Message from Milestones")
            Return ""
        End If
        ' A single candidate is returned without showing a dialog.
        If offerlist.Count = 1 Then Return offerlist(0)
        Dim chosen As String = ""
        Using dlg As New Form()
            dlg.Text = "Choose the refresh profile"
            dlg.FormBorderStyle = FormBorderStyle.FixedDialog
            dlg.MinimizeBox = False : dlg.MaximizeBox = False : dlg.ShowInTaskbar = False
            dlg.StartPosition = FormStartPosition.CenterScreen : dlg.TopMost = True : dlg.ClientSize = New Size(340, 300)
            Dim lab As New System.Windows.Forms.Label
            lab.Text = "Which settings profile should the refresh use?"
            lab.SetBounds(12, 10, 316, 20)
            dlg.Controls.Add(lab)
            Dim lb As New ListBox
            lb.SetBounds(12, 34, 316, 216)
            lb.IntegralHeight = False
            For Each aset As String In offerlist
                lb.Items.Add(aset)
            Next
            lb.SelectedIndex = 0
            dlg.Controls.Add(lb)
            Dim okButton As New Button
            okButton.Text = "OK"
            okButton.DialogResult = DialogResult.OK
            okButton.SetBounds(160, 262, 80, 28)
            dlg.Controls.Add(okButton)
            Dim btnCancel As New Button
            btnCancel.Text = "Cancel"
            btnCancel.DialogResult = DialogResult.Cancel
            btnCancel.SetBounds(248, 262, 80, 28)
            dlg.Controls.Add(btnCancel)
            dlg.AcceptButton = okButton : dlg.CancelButton = btnCancel
            ' Double-clicking an entry acts as OK, so it returns the clicked item.
            AddHandler lb.DoubleClick, Sub(s, ev) okButton.PerformClick()
            XLSTheme.Apply(dlg)
            If dlg.ShowDialog() = DialogResult.OK AndAlso Not lb.SelectedItem Is Nothing Then
                chosen = CStr(lb.SelectedItem)
            End If
        End Using
        Return chosen
    End Function

    ' Pick a Milestones file and update the dates of the symbols on its chart from the Excel data.
    Friend Sub RefreshDates()
        Dim fileDialog As New OpenFileDialog
        fileDialog.Filter = "Milestones Professional|*.mlr;*.mlq|All files|*.*"
        fileDialog.Title = "Pick the Milestones file to refresh dates in"
        Try
            fileDialog.InitialDirectory = CommonExcelObject.ActiveWorkbook.Path
        Catch ex As Exception
        End Try
        If ShowDialogOnTop(fileDialog) = DialogResult.OK Then
            Dim chartFile As String = fileDialog.FileName
            If Len(chartFile) >= 1 Then
                ' Selections are gathered before the form hides. UpdateSymbolDatesFromExcel then
                ' filters rows with RowInSelectedRange.
                GetSelections()
                Me.Hide()
                Try
                    ' GetObject binds to the chart file by path. The returned object is used
                    ' late-bound for every chart call below.
                    objMilestonesTemp = GetObject(chartFile)
                Catch ex As Exception
                    Logerrormessage("E1", "RefreshDates GetObject")
                    MsgBox("Could not open the chart file to refresh:" & vbCrLf & chartFile, MsgBoxStyle.Exclamation, "Message from Milestones")
                    Exit Sub
                End Try
                Dim matchedCount As Integer = 0
                Dim updatedCount As Integer = 0
                UpdateSymbolDatesFromExcel(objMilestonesTemp, matchedCount, updatedCount)
                ' A zero count means no symbol tag matched any row key. Messages go through the
                ' chart object so they appear over the chart.
                If matchedCount = 0 Then
                    objMilestonesTemp.DisplayMessageBox("No tagged symbols matched the current data." & vbCrLf & vbCrLf &
                        "Refresh Dates only updates charts built by this add-in with a UniqueID field mapped " &
                        "(symbols are tagged with their UniqueID). Check that the UniqueID field is mapped on the " &
                        "active sheet and matches how the chart was built.")
                    LBL_AutoStatus.Text = "Refresh dates: nothing matched"
                Else
                    objMilestonesTemp.DisplayMessageBox(updatedCount & " symbol date(s) updated (" & matchedCount & " matched).")
                    LBL_AutoStatus.Text = "Refreshed dates in " & System.IO.Path.GetFileName(chartFile) & ": " & updatedCount & " updated"
                End If
            End If
        End If
    End Sub

    ' Update the already-placed symbols in the chart from the Excel date data, by matching each
    ' symbol's UniqueID tag onto its row key. Changed dates are rewritten and, when enabled,
    ' highlighted. Updates only existing symbols.
    Private Sub UpdateSymbolDatesFromExcel(ByVal objM As Object, ByRef matched As Integer, ByRef updated As Integer)
        ' The counters are ByRef outputs, so they are reset before any early exit.
        matched = 0 : updated = 0
        Dim uidRow As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Dim excelVals As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)
        RetrieveRange()
        ' RetrieveRange runs before Lastrow is read. Rows outside the selected range or with a
        ' blank UniqueID are skipped.
        For r As Integer = 1 To Lastrow
            If Not RowInSelectedRange(r) Then Continue For
            Getfields(r, CurrentWS)
            Dim uid As String = Trim(UniqueIDV & "")
            If Len(uid) < 1 Then Continue For
            ' Keys ignore case. For a duplicate UniqueID, excelVals keeps the last row's dates,
            ' but uidRow keeps the first row number.
            excelVals(uid) = {StartDateV, FinishDateV, BaselineStartV, BaselineFinishV}
            If Not uidRow.ContainsKey(uid) Then uidRow(uid) = r
        Next
        ' With no keyed rows, the chart is left untouched, including its highlight setting.
        If excelVals.Count = 0 Then Exit Sub
        Try : objM.setmiscproperty("HighlightMarkedSymbols", If(mHighlightChangedDates, 1, 0)) : Catch : End Try
        ' A count that cannot be parsed falls back to 0, so the loop does not run. Lines and
        ' symbols are numbered from 1.
        Dim nl As Integer = SmartStringToInt(objM.getnumberoflines, 0)
        Dim a, s As Integer
        For a = 1 To nl
            Dim ns As Integer = SmartStringToInt(objM.getnumberofsymbolsinline(a), 0)
            For s = 1 To ns
                Dim tag As String = ""
                Try
                    tag = objM.getsymbolproperty(a, s, "SymbolTag")
                Catch : End Try
                If Len(Trim(tag & "")) < 1 Then Continue For
                ' Tags are "key,type". For example, "A12,Finish" gives key A12 and type Finish,
                ' which DateForField maps to the second value. Tags without a comma are skipped.
                Dim parts() As String = Split(tag, ",")
                If parts.Length < 2 Then Continue For
                Dim uid As String = Trim(parts(0))
                Dim typ As String = Trim(parts(1))
                If Not excelVals.ContainsKey(uid) Then Continue For
                ' matched counts symbols, not rows. A key with both a start and a finish symbol
                ' adds 2.
                matched += 1
                Dim excelDate As String = DateForField(excelVals(uid), typ)
                ' When the stored value is blank, XLSLinkRows is asked for this tag type on the
                ' key's first row.
                If Len(excelDate) < 1 AndAlso uidRow.ContainsKey(uid) Then excelDate = XLSLinkRows.DateForTagTypeOnRow(typ, uidRow(uid))
                If Len(excelDate) < 1 OrElse Not SmarterIsDate(excelDate, objM) Then Continue For
                ' The date is formatted through the chart, so the comparison and the stored text
                ' use the chart's date format.
                Dim excelDateF As String = FormatTheDateString(objM, CDate(excelDate))
                Dim chartDate As String = ""
                Try : chartDate = objM.getsymbolproperty(a, s, "Date") : Catch : End Try
                ' If either date cannot be parsed, the symbol is treated as changed and rewritten.
                Dim dateChanged As Boolean = True
                If IsDate(chartDate) AndAlso IsDate(excelDateF) Then dateChanged = (CDate(chartDate) <> CDate(excelDateF))
                If Not dateChanged Then Continue For
                Try
                    objM.setsymbolproperty(a, s, "Date", excelDateF)
                    updated += 1
                    ' The old chart date is captured before the write and passed to MarkSlip along
                    ' with the new one. updated is counted before the marking, so a failure in
                    ' MarkSlip or the highlight still counts the write.
                    XLSSlipMarking.MarkSlip(a, s, chartDate, excelDateF, objM)
                    If mHighlightChangedDates Then
                        Try : objM.setsymbolproperty(a, s, "Highlight", 1) : Catch : End Try
                    End If
                Catch : End Try
            Next
        Next
        ' The chart redraws once, after all the writes.
        Try : objM.refresh() : Catch : End Try
    End Sub

    ''' <summary>
    ''' Indexes follow the order built in UpdateSymbolDatesFromExcel: start, finish, baseline start,
    ''' baseline finish. Matching ignores case and surrounding spaces. Any other type returns an
    ''' empty string, so the caller tries the row fallback.
    ''' </summary>
    Private Function DateForField(ByVal vals() As String, ByVal field As String) As String
        Select Case LCase(Trim(field))
            Case "start" : Return vals(0)
            Case "finish" : Return vals(1)
            Case "baselinestart" : Return vals(2)
            Case "baselinefinish" : Return vals(3)
        End Select
        Return ""
    End Function

End Class

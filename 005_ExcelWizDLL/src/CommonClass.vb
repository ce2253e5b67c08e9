''' <summary>
''' What MilesExcel's start hands its work to. Each entry takes the running Excel for the library,
''' then refreshes a chart from the sheet, links sheet rows or a symbol into a chart, or opens the
''' wizard's main window (the start runs its message loop).
''' </summary>
Public Class CommonClass

    Private Sub TakeExcel(ByVal xlApp As Microsoft.Office.Interop.Excel.Application)
        CommonExcelObject = xlApp
        HookSheetActivate()
    End Sub

    ''' <summary>
    ''' The refresh options page first: its choices become the refresh settings, then the main
    ''' window refreshes the chart (dates when refreshmilestonesfilename names one, else rebuild).
    ''' Cancel on the options page refreshes nothing.
    ''' </summary>
    Public Sub StartRefresh(ByVal xlApp As Microsoft.Office.Interop.Excel.Application)
        TakeExcel(xlApp)
        bRefreshMode = True
        EnsureMainWindow()
        Using f As New FormXLSRefreshOptions
            If f.ShowDialog() <> DialogResult.OK Then Exit Sub
            If Len(f.SelectedSheet) > 0 Then RememberWorkingSheet(f.SelectedSheet)
            mRefreshKey = f.RefreshKey
            mRefreshSymbolText = f.RefreshSymbolText
            mRefreshTextUseTags = f.RefreshTextUseTags
            mStartTextCol1 = f.StartTextCol1 : mStartTextCol2 = f.StartTextCol2 : mStartTextCol3 = f.StartTextCol3
            mFinishTextCol1 = f.FinishTextCol1 : mFinishTextCol2 = f.FinishTextCol2 : mFinishTextCol3 = f.FinishTextCol3
            mRefreshSymbolNotes = f.RefreshSymbolNotes
            mRefreshNoteUseTags = f.RefreshNoteUseTags
            mStartNoteCol = f.StartNoteCol : mFinishNoteCol = f.FinishNoteCol
            mRefreshTaggedColumns = f.RefreshTaggedColumns
            mRefreshResetDates = f.RefreshResetDates
            mHighlightChangedDates = f.HighlightChangedDates
            mReportUntaggedMilestones = f.ReportUntaggedMilestones
            mRefreshPercentComplete = f.RefreshPercentComplete
            mSetIndividualPercentComplete = f.SetIndividualPercentComplete
            mPercentCol = f.PercentCol
            mRefreshSelectedRange = f.RefreshOnlySelectedRange
            mRefreshVisibleRowsOnly = f.RefreshOnlyVisibleRows
            mHandleSlips = f.HandleSlips
        End Using
        mSelectedRows = If(mRefreshSelectedRange, CaptureSelectedRows(), Nothing)
        If mRefreshVisibleRowsOnly Then mSelectedRows = VisibleRowsOnly(WorkingSheet(), mSelectedRows)
        FormXLSMainWindowx.RefreshChart()
    End Sub

    ''' <summary>Links the rows selected in Excel (or one symbol) into the chart the settings name.</summary>
    Public Sub StartLink(ByVal xlApp As Microsoft.Office.Interop.Excel.Application, ByVal action As String)
        TakeExcel(xlApp)
        XLSLinkRows.RunLink(action)
    End Sub

    Public Sub ShowTheWizard(ByVal xlApp As Microsoft.Office.Interop.Excel.Application)
        TakeExcel(xlApp)
        bRefreshMode = False
        EnsureMainWindow()
        ' The start's "Preparing the wizard..." box goes once the main window is up.
        AddHandler FormXLSMainWindowx.Shown, Sub()
                                                 If mStartupBox IsNot Nothing AndAlso Not mStartupBox.IsDisposed Then mStartupBox.Close()
                                                 mStartupBox = Nothing
                                             End Sub
    End Sub

End Class

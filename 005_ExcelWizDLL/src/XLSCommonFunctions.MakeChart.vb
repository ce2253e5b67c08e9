Imports ExcelWizDLL.XLSCodedFunctions

Partial Public Module XLSCommonFunctions

    ''' <summary>
    ''' Builds the chart from the sheet: every wizard page's Make chart button, a saved profile and
    ''' a rebuild refresh come here. The chart the pages or the profile opened (with its template)
    ''' is cleared and filled from the rows of the working sheet, or of a copy of the selected or
    ''' visible rows, by the routine the template names; then the date range, the settings of the
    ''' pages and the creation report follow. A rebuild refresh fills the chart it opened and goes
    ''' on with its own report; every other build hands the chart over and ends.
    ''' </summary>
    Public Sub MakeChart()
        ' The milestones object is fetched only when none is cached. If it is still Nothing after
        ' that, the build ends before any counter is reset or progress form is shown.
        If objMilestonesTemp Is Nothing Then GetMilestones()
        Dim objms As Object = objMilestonesTemp
        If objms Is Nothing Then Exit Sub
        Dim progress As FormXLSBuildProgress = Nothing
        mBuildCancelled = False
        ' The counters start from zero on every build. PutOutStandardRows adds to mStdDrawn,
        ' mStdSkipped, mStdBlankRows and mStdRowsPlaced, and the scattered path sets mStdDrawn
        ' directly.
        mStdDrawn = 0 : mStdSkipped = 0 : mStdBlankRows = 0 : mStdRowsPlaced = 0 : mRagUnmatchedStatus = 0 : mCodedRowsUsed = 0
        mStdAnyValueSets = False : mStdStopCol = 0
        PageTrackingReset()
        ' Appending "" turns a Nothing result into an empty string before Trim. With no saved
        ' setting, the key defaults to "finishdatesscattered".
        ptemplatename = Trim(Getregistrysetting("ptemplatename", "finishdatesscattered") & "")
        Dim tkey As String = FixedUpText(ptemplatename)
        Try
            If bRefreshInProgress Then
                ' A rebuild refresh reuses the progress form held in mRefreshProgress. The Finally
                ' block closes the form only when this call created it.
                progress = mRefreshProgress
            Else
                progress = New FormXLSBuildProgress()
                MoveTheFormExcel(progress)
                progress.Show()
                progress.SetMessage("Making the chart...")
            End If

            CurrentWS = WorkingSheet()
            CurrentRange = RetrieveRange()
            ' The copy of the selected or visible rows is built only on a fresh build.
            ' CleanupSelectedRangeTempSheet in the Finally block runs even when the build throws.
            If Not bRefreshInProgress AndAlso (mBuildVisibleBlockCopy OrElse mBuildSelectedRows IsNot Nothing) Then BuildSelectedRangeTempSheet()

            ' A template is loaded only on a fresh build, and only when the schedule template was
            ' not already loaded into this chart. A template file named by the excharttemplate
            ' setting is used when it exists; otherwise LoadChartTemplateForBuild chooses one.
            If Not bRefreshInProgress AndAlso mSchedTemplateInto IsNot objms Then
                Dim own As String = Trim(Getregistrysetting("excharttemplate", "") & "")
                If Len(own) > 0 AndAlso IO.File.Exists(own) Then
                    objms.LoadFileAsTemplateRC(own)
                    XLSCaptureBaselineColorTheme(objms)
                    ApplyTemplateQuirks(objms)
                Else
                    LoadChartTemplateForBuild(False)
                End If
            End If
            ' Clearing and the note, status date and shadow settings come after the template is in
            ' place and before any row is put out.
            ClearOutSymbols(objms, CodedBuildWritesCells())
            ApplyScheduleNoteDefaultsForBuild(objms)
            ApplyStatusDate(objms)
            XLSSetShadowsAndHighlights(objms)

            ' There are three routes: coded templates (only when iCoded is 1), the scattered
            ' finish dates template, and the standard row fill for everything else. A coded key
            ' not named in the Case list falls to PutOutCodedFinishDates.
            If iCoded = 1 AndAlso IsCodedTemplateKey(tkey) Then
                Select Case tkey
                    Case "codedsymbolsandbars" : PutOutCodedSymbolsAndBars(objms)
                    Case "codedsymbolsandbars2" : PutOutTasksCodedSymbolsAndBars2(objms)
                    Case "codedganttbars" : PutOutCodedGanttBars(objms)
                    Case "birdsonthewire" : PutOutCodedBirdsOnTheWire(objms)
                    Case Else : PutOutCodedFinishDates(objms)
                End Select
                ApplyLaneLoadGraph(objms)
            ElseIf IsFinishDatesScattered(tkey) Then
                mScatterAuto = True
                Try
                    PutOutCodedFinishDates(objms)
                Finally
                    ' mScatterAuto is reset in a Finally block, so a failing fill cannot leave it
                    ' True for a later build.
                    mScatterAuto = False
                End Try
                ' This path does not run PutOutStandardRows, so the drawn count is taken from
                ' InterfaceTasksDrawn instead.
                mStdDrawn = InterfaceTasksDrawn()
            Else
                ' A template that forces a symbology overrides the saved xlssymbologytype. An
                ' empty key means nothing is forced, and then "ganttbars-current" is the default.
                mStdSymbologyKey = ForcedSymbologyFor(tkey)
                mStdForcedSymbology = Len(mStdSymbologyKey) > 0
                If Not mStdForcedSymbology Then mStdSymbologyKey = FixedUpText(Getregistrysetting("xlssymbologytype", "ganttbars-current"))
                mStdStatusColoredBarChart = IsStatusColoredBarChartTemplate(tkey)
                ' The status column is looked up only for status-coloured bar chart templates. For
                ' all others it is 0.
                mRagStatusCol = If(mStdStatusColoredBarChart, FindSpreadsheetColumn(Getregistrysetting("xlsragstatusfield", "none")), 0)
                mStdEarnedValue = IsEarnedValueTemplate(tkey)
                If mStdEarnedValue Then
                    ' The earned value chart columns depend on the template key, while the sheet
                    ' columns come from saved field settings. PutOutStandardRows skips any sheet
                    ' column that is not above 0.
                    EarnedValueColumns(tkey, mEVColActualCost, mEVColBac, mEVColName, mEVColPercent)
                    mEVBacCol = FindSpreadsheetColumn(Getregistrysetting("evbacfield", "none"))
                    mEVActualCostCol = FindSpreadsheetColumn(Getregistrysetting("evactualcostfield", "none"))
                    mEVPercentCol = FindSpreadsheetColumn(Getregistrysetting("evpercentfield", "none"))
                End If
                If mStdSymbologyKey = "summary-presentationtimeline" Then
                    ' The presentation timeline gets an empty list and the column map. It never
                    ' reads the value sets or the stoplight settings below.
                    PutOutPresentationTimeline(objms, BuildColumnSourceMap(), New List(Of Integer), progress)
                Else
                    ' The data graph pages' fields go to chart columns 6-8 and 16-18; the stoplight
                    ' takes the first free right column and compares the two hidden columns after it.
                    For v As Integer = 1 To 6
                        ' For example, if xlsvs3 names a column found at 5, mStdVSSheetCol(3)
                        ' becomes 5 and its chart column comes from DataGraphColumnFor(3). If the
                        ' field is unset, both stay 0 and the row fill skips that value set.
                        mStdVSSheetCol(v) = FindSpreadsheetColumn(Getregistrysetting("xlsvs" & v, "none"))
                        mStdVSChartCol(v) = If(mStdVSSheetCol(v) > 0, DataGraphColumnFor(v), 0)
                        If mStdVSSheetCol(v) > 0 Then mStdAnyValueSets = True
                    Next
                    mStdStopType = FixedUpText(Getregistrysetting("xlsstoplighttype", "none"))
                    mStdStopSheetA = FindSpreadsheetColumn(Getregistrysetting("xlsstoplightcolA", "none"))
                    mStdStopSheetB = FindSpreadsheetColumn(Getregistrysetting("xlsstoplightcolB", "none"))
                    ' A stoplight column is used only when a type is set and column A is found.
                    ' For example, if nextrightcolumn is 0, the stoplight goes in 11 and the
                    ' hidden columns in 12 and 13. Otherwise mStdStopCol stays 0 from the reset
                    ' above, and no stoplight cells are written.
                    If mStdStopType <> "none" AndAlso mStdStopSheetA > 0 Then mStdStopCol = If(nextrightcolumn > 0, nextrightcolumn, 11) : mStdStopColA = mStdStopCol + 1 : mStdStopColB = mStdStopCol + 2
                    SetUpStoplightColumnXLS(objms)
                    PutOutStandardRows(objms, progress)
                End If
                ApplyKeyDatesLegend(objms)
            End If

            SortAllRowSymbols(objms)
            FitSymbolsToRows(objms)
            ' The date range is worked out only after every route has filled, sorted and fitted
            ' the symbols. Its span feeds the headings, and for the scattered template
            ' XLSApplyScatterDateRange may replace it first.
            Dim span As Integer = ResetDateRange(objms)
            If IsFinishDatesScattered(tkey) Then span = XLSApplyScatterDateRange(objms, span)
            SetExcelDateHeadings(objms, span)
            XLSApplyLongSpanHeadings(objms)
            ApplyFinishDateSpread(objms)
            ApplyDataGraphs(objms)
            ' Gridlines are applied only when the gridline page was visited during this session.
            If mGridlinePageVisited Then XLSApplyVerticalGridlines(objms)
            Dim lines As Integer = Getregistrysettinginteger("linesperpage", "0")
            ' A value below 3, including the default 0, leaves the lines per page and font
            ' untouched.
            If lines >= 3 Then SetLinesPerPageAndFont(lines)
            ApplyChartTitleFromSettings(objms)
            ' The page reset and refresh have their own empty Catch, so a failure there is neither
            ' logged nor treated as a failed build.
            Try
                objms.setcurrentpage(1)
                objms.refresh()
            Catch
            End Try
        Catch ex As Exception
            ' After a logged failure, a fresh build still goes on to the creation report,
            ' CloseMilestones and QuitIfHost.
            Logerrormessage("E1 " & ex.Message, "MakeChart")
        Finally
            CleanupSelectedRangeTempSheet()
            If progress IsNot Nothing AndAlso Not bRefreshInProgress Then progress.Close()
        End Try
        ' A refresh stops here and leaves the chart open for its own report.
        If bRefreshInProgress Then Exit Sub

        If GetShowCreationReportPref() Then
            ShowCodedCreationReport(If(iCoded = 1, BuildCodedCreationReport(), BuildStandardCreationReport()))
        End If
        CloseMilestones(True)
        QuitIfHost()
    End Sub

    ''' <summary>
    ''' One chart row per named sheet row: the mapped columns, the outline level, the earned value
    ''' columns and the symbols of the chosen symbology (or the custom symbology), with the cell
    ''' colour and notes.
    ''' </summary>
    Private Sub PutOutStandardRows(objms As Object, progress As FormXLSBuildProgress)
        ' Index c of colmap is a chart column and its value is the sheet column it copies from. A
        ' value of 0 means the chart column has no source.
        Dim colmap() As Integer = BuildColumnSourceMap()
        Dim writeCells As Boolean = CodedBuildWritesCells()
        Dim chartrow As Integer = 0
        ' For example, a Lastrow of 11 reads sheet rows 1 to 10, and the progress total is 10.
        For r As Integer = 1 To Lastrow - 1
            Getfields(r, CurrentWS)
            ' Skipped rows use no chart row. For example, if sheet rows 1 and 3 are named and row
            ' 2 is blank, they become chart rows 1 and 2.
            If IsBlank(TaskNameV) Then
                mStdSkipped += 1
                Continue For
            End If
            Refreshstatusform("Task " & r & " - " & TaskNameV, objms)
            ' Escape or a cancel on the progress form sets mBuildCancelled and stops the loop.
            ' Rows already placed stay on the chart.
            If Checkforescapekey(objms) OrElse (progress IsNot Nothing AndAlso progress.UpdateStatus(r, Lastrow - 1)) Then
                mBuildCancelled = True
                Exit For
            End If
            chartrow += 1
            If writeCells Then
                ' Chart column 1 falls back to the task name when no sheet column is mapped to it.
                objms.putcell(chartrow, 1, If(colmap(1) > 0, ColumnCellText(colmap(1), r), TaskNameV))
                For c As Integer = 2 To 20
                    If colmap(c) > 0 Then objms.putcell(chartrow, c, ColumnCellText(colmap(c), r))
                Next
                If mStdEarnedValue Then
                    objms.putcell(chartrow, mEVColName, TaskNameV)
                    If mEVBacCol > 0 Then objms.putcell(chartrow, mEVColBac, ColumnCellText(mEVBacCol, r))
                    If mEVActualCostCol > 0 Then objms.putcell(chartrow, mEVColActualCost, ColumnCellText(mEVActualCostCol, r))
                End If
                For v As Integer = 1 To 6
                    If mStdVSChartCol(v) > 0 Then objms.putcell(chartrow, mStdVSChartCol(v), ColumnCellText(mStdVSSheetCol(v), r))
                Next
                If mStdStopCol > 0 Then
                    ' Stoplight column A is written whenever a stoplight column was chosen. Column
                    ' B is written only when its sheet column was found.
                    objms.putcell(chartrow, mStdStopColA, ColumnCellText(mStdStopSheetA, r))
                    If mStdStopSheetB > 0 Then objms.putcell(chartrow, mStdStopColB, ColumnCellText(mStdStopSheetB, r))
                End If
            End If
            Dim level As Integer = OutlineLevelAt(r)
            ' Only outline levels 1 to 20 are set. Other values leave the row's outline level as
            ' it is.
            If level > 0 AndAlso level < 21 Then objms.setoutlinelevel(chartrow, level)
            CurrentCodedRownumber = chartrow
            ' The symbol count taken before the symbols are put out is later passed to
            ' ApplyCellColorToRow along with the row.
            Dim before As Integer = CellColorSymbolsBefore(objms, chartrow)
            If CustomSymbologyWasChosen() Then
                PutOutSingleRowOfCustomSymbology(objms, chartrow, r)
            Else
                PutOutOneRowStandard(objms, mStdSymbologyKey, ToolboxRowForTask(r))
            End If
            ApplyCellColorToRow(objms, chartrow, r, before)
            If mStdEarnedValue AndAlso mEVPercentCol > 0 Then ApplyEarnedValuePercent(objms, chartrow, r)
            ApplyNoteDisplayToRow(objms, chartrow)
            mStdRowsPlaced += 1
            ' A row with no symbols counts as blank, but it still counts as placed and drawn.
            If SmartStringToInt(objms.getnumberofsymbolsinline(chartrow), 0) = 0 Then mStdBlankRows += 1
            mStdDrawn += 1
            SetTheCurrentPage(chartrow)
        Next
    End Sub

    ''' <summary>
    ''' The vertical gridlines of the color theme page: the given boxes (yearly, quarterly, monthly,
    ''' weekly, daily), or the saved settings when none are given.
    ''' </summary>
    Public Sub XLSApplyVerticalGridlines(objM As Object, Optional boxes As Boolean() = Nothing)
        If objM Is Nothing Then Exit Sub
        For i As Integer = 0 To XLSGridlineKeys.Length - 1
            ' boxes is indexed like XLSGridlineKeys, so it needs at least that many entries.
            ' Without it, a saved value of exactly 1 turns a gridline on.
            Dim isOn As Boolean = If(boxes IsNot Nothing, boxes(i), Getregistrysettinginteger(XLSGridlineKeys(i), "0") = 1)
            Try
                ' Each gridline type has its own Try, so one failing call does not stop the
                ' remaining types.
                objM.setscheduleverticalgridlines(XLSGridlineTypes(i), RGB(0, 0, 0), 2, If(isOn, 1, 0))
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>Connects HandleSheetActivate and HandleWorkbookActivate to the running Excel's events.</summary>
    Public Sub HookSheetActivate()
        ' The flag stops the handlers from being added twice, which would run each handler twice
        ' per event.
        If bSheetActivateHooked OrElse CommonExcelObject Is Nothing Then Exit Sub
        Try
            AddHandler CommonExcelObject.SheetActivate, AddressOf HandleSheetActivate
            AddHandler CommonExcelObject.WorkbookActivate, AddressOf HandleWorkbookActivate
            bSheetActivateHooked = True
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "HookSheetActivate")
        End Try
    End Sub

    ''' <summary>
    ''' Detaches both handlers and clears the flag so a later HookSheetActivate can attach them
    ''' again. The flag is cleared even when RemoveHandler throws.
    ''' </summary>
    Public Sub UnhookSheetActivate()
        If Not bSheetActivateHooked OrElse CommonExcelObject Is Nothing Then Exit Sub
        Try
            RemoveHandler CommonExcelObject.SheetActivate, AddressOf HandleSheetActivate
            RemoveHandler CommonExcelObject.WorkbookActivate, AddressOf HandleWorkbookActivate
        Catch ex As Exception
        End Try
        bSheetActivateHooked = False
    End Sub

End Module

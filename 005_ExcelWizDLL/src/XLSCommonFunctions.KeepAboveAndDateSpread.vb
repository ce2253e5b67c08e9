Partial Public Module XLSCommonFunctions

  'finish-date spread calibration: the symbol size (item units) the spread table was calibrated at

  '7.0.0.1 keep the About window on top of open/new schedule windows
  ' (Excel window or the restored MSP window) after you click away from them.
  Private Declare Function KAE_GetWindow Lib "user32" Alias "GetWindow" (ByVal hWnd As IntPtr, ByVal uCmd As Integer) As IntPtr
  Private Declare Function KAE_SetWindowPos Lib "user32" Alias "SetWindowPos" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
  Private Declare Function KAE_IsWindowVisible Lib "user32" Alias "IsWindowVisible" (ByVal hWnd As IntPtr) As Boolean
  Private Declare Function KAE_AllowSetForegroundWindow Lib "user32" Alias "AllowSetForegroundWindow" (ByVal dwProcessId As Integer) As Boolean
  Private Declare Function KAE_GetWindowThreadProcessId Lib "user32" Alias "GetWindowThreadProcessId" (ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer

  'SwimLane paging: a distinct color for each swim lane (used when page breaks
  ' by swim lane), cycling through the palette.
  Private ReadOnly KAE_HWND_TOPMOST As IntPtr
  'spread percent per rows/page, calibrated at FinishDateSpreadRefSymbolSize

  Public Sub LoadTemplate2()
    Dim sysFolder As String
    Dim templateFile As String

    ptemplatename = Getregistrysetting("ptemplatename", "finishdatesscattered")
    If objMilestonesTemp Is Nothing Then
      GetMilestones()
    End If
    If bNeedToGetTemplate Then
      bNeedToUpdatePreview = True
      ptemplatename = FixedUpText(Getregistrysetting("ptemplatename", "finishdatesscattered"))
      ' Names under 5 characters fall back to the default template.
      If Len(ptemplatename) < 5 Then
        ptemplatename = "finishdatesscattered"
      End If
      Saveregistrysetting("IusingCustomCodedTemplate", 0)
      sysFolder = Getregistrysetting("sysfolder", "milestones")

      If ptemplatename = "codedsymbolsandbars" Or ptemplatename = "codedsymbolsandbars2" Then
        If IusingCustomCodedTemplate = 1 Then
          templateFile = Getregistrysetting("codedsymbolsandbarstemplate", "")
        Else
          templateFile = Trim(sysFolder & "msp\" & ptemplatename & ".mlr")
        End If
        ' Paths of 10 characters or fewer, including an empty custom setting, are not tried.
        If Len(templateFile) > 10 Then
          Try
            DebugLogMilestones("LoadFileAsTemplateRC (LoadTemplate2 custom)", templateFile)
            Dim loadResult As Integer = SmartStringToInt(objMilestonesTemp.LoadFileAsTemplateRC(templateFile), 1)
            XLSCaptureBaselineColorTheme(objMilestonesTemp)
            ' A nonzero result skips the stock template. Zero or an exception falls through to
            ' loading it from sysFolder.
            If loadResult <> 0 Then GoTo TemplateLoaded
          Catch ex As Exception
            Logerrormessage("Unable to load a needed template: " & templateFile, "loadtemplate2")
          End Try
        End If
      End If

      templateFile = Trim(sysFolder & "msp\" & ptemplatename & ".mlr")
      Try
        DebugLogMilestones("LoadFileAsTemplateRC (LoadTemplate2)", templateFile)
        Dim loadResult As Integer = SmartStringToInt(objMilestonesTemp.LoadFileAsTemplateRC(templateFile), 1)
        XLSCaptureBaselineColorTheme(objMilestonesTemp)
        ApplyTemplateQuirks(objMilestonesTemp)
        If loadResult = 0 Then
          Logerrormessage("Unable to load a needed template: " & templateFile, "loadtemplate2")
        End If
      Catch ex As Exception
        Logerrormessage("Unable to load a needed template: " & templateFile, "LoadTemplate2")
      End Try

TemplateLoaded:
      ' Cleared even when the load failed, so no retry happens until the flag is set again.
      bNeedToGetTemplate = False
    End If
  End Sub

  Public Function MakeTempFileName(ByRef Extension As String) As String
    Dim tempfilename As String

    Dim Fname1 As String
    Dim filenum As Integer
    MakeTempFileName = ""
    Dim j As Integer
    Try
      fnname = "maketempfilename"
      filenum = FreeFile()
      Do
        Err.Clear()
        Fname1 = Environ("TEMP") & "\"

        For j = 1 To 8
          ' Str gives a leading space that LTrim drops. CShort rounds, so values from 9.5 up
          ' become 10 and Mid keeps only the 1.
          Fname1 = Fname1 & Mid(LTrim(Str(CShort(Rnd() * 10))), 1, 1)
        Next
        tempfilename = Trim(Fname1) & "." & Extension
        ' Output mode creates the file, so it exists and is empty once closed below.
        FileOpen(filenum, tempfilename, OpenMode.Output)

        Err.Clear()
      Loop While Err.Number > 0

      FileClose(filenum)
      MakeTempFileName = tempfilename & "A"
      MakeTempFileName = "A" & tempfilename

      MakeTempFileName = tempfilename
    Catch ex As Exception

      ' On failure the function returns an empty string.
      Logerrormessage("E1", "maketempfilename")
    End Try

  End Function

  Public Function SwimLaneAutoColor(ByVal n As Integer) As Integer
    If n < 1 Then n = 1
    ' Cycles the palette, so with 8 colors lane 9 gets the first color again. Lane numbers below 1
    ' take the first color. The palette must not be empty.
    Return SwimLanePalette((n - 1) Mod SwimLanePalette.Length)
  End Function

  'this will return the header names as they are in the sheet
  ' used for planning column refs
  Public Function SheetHeaderNames() As List(Of String)
    Dim arrHeaderNames As New List(Of String)()
    Try
      Dim objHeaderNames As Object = CurrentRange.Rows(1).Value
      ' A single-cell range returns a scalar Value rather than a 2-D array, so it is converted
      ' directly.
      If Lastcol <= 1 Then
        arrHeaderNames.Add(If(objHeaderNames IsNot Nothing AndAlso Len(CStr(objHeaderNames)) >= 1, CStr(objHeaderNames), BlankHeaderName(1)))
      Else
        For i As Integer = 1 To Lastcol
          ' A multi-cell Value is a 1-based (row, column) array. A Lastcol past the range width
          ' throws, and the Catch takes over.
          Dim hdrVal As Object = objHeaderNames(1, i)
          arrHeaderNames.Add(If(hdrVal IsNot Nothing AndAlso Len(CStr(hdrVal)) >= 1, CStr(hdrVal), BlankHeaderName(i)))
        Next
      End If
    Catch ex As Exception
      ' On any failure the list is rebuilt from GetFieldName so callers still get Lastcol names.
      arrHeaderNames.Clear()
      For i As Integer = 1 To Lastcol
        arrHeaderNames.Add(GetFieldName(i))
      Next
    End Try
    Return arrHeaderNames
  End Function

  'start the background watcher (call once after the About form is shown).
  Public Sub StartKeepAboveExcel()
    Try
      ' The timer and its handler are made once, so repeated calls do not add extra Tick handlers.
      ' A Forms timer ticks on the UI thread.
      If mKeepAboveExcelTimer Is Nothing Then
        mKeepAboveExcelTimer = New Windows.Forms.Timer()
        mKeepAboveExcelTimer.Interval = 1000
        AddHandler mKeepAboveExcelTimer.Tick, AddressOf KeepAboveExcelTick
      End If
      mKeepAboveExcelTimer.Start()
    Catch ex As Exception

    End Try
  End Sub

  'stop the background watcher.
  Public Sub StopKeepAboveExcel()
    Try
      If mKeepAboveExcelTimer IsNot Nothing Then mKeepAboveExcelTimer.Stop()
    Catch ex As Exception

    End Try
  End Sub

  'Add for v73
  'close the milestones app before we exit (had a problem with chartart trays if we exit earlier)
  Public Sub CloseMilestones(Optional ByVal maximize As Boolean = False)
    If Not objMilestonesTemp Is Nothing Then
      ' Each call has its own Try so one failing property does not stop the later steps.
      Try
        objMilestonesTemp.setmiscproperty("RunningInAutomation", 0)
      Catch ex As Exception
      End Try

      Try
        objMilestonesTemp.setmiscproperty("streamedundo", 1)
      Catch ex As Exception
      End Try

      'v7020 option for test harness (if we link to a scheduele that we want to maintian in minimized state)
      If maximize = True Then
        Try
          ' -1 lets any process take the foreground, so the activate call below can bring the
          ' schedule window forward.
          KAE_AllowSetForegroundWindow(-1)
        Catch ex As Exception
        End Try

        Try

          objMilestonesTemp.activate()
        Catch ex As Exception
        End Try
      End If

      Try
        objMilestonesTemp.refresh()
      Catch ex As Exception

      End Try

      Try
        objMilestonesTemp.keepscheduleopen()
      Catch ex As Exception
      End Try


      ' Dropping the reference makes the next LoadTemplate2 call GetMilestones again.
      objMilestonesTemp = Nothing

    End If
  End Sub

  'true if Excel's window lies somewhere below ours in the Z-order
  ' (checks at most 500 windows down).
  Private Function WindowIsBelow(ByVal ours As IntPtr, ByVal excelHwnd As IntPtr) As Boolean
    Dim h As IntPtr = ours
    ' The 500-step bound ends the walk on a long Z-order. If Excel is not reached by then, the
    ' form is not re-pinned.
    For i As Integer = 1 To 500
      h = KAE_GetWindow(h, 3) ' GW_HWNDNEXT: window one step lower
      If h = IntPtr.Zero Then Return False
      If h = excelHwnd Then Return True
    Next
    Return False
  End Function

  'background watcher: keep our visible forms above Excel.
  ' reads Excel's handle fresh each tick so it also works once the user
  ' opens/creates a schedule window.
  Private Sub KeepAboveExcelTick(ByVal sender As Object, ByVal e As EventArgs)
    Dim hwnd As IntPtr
    Dim excelPid As Integer = 0
    Try
      If CommonExcelObject Is Nothing Then Return
      Try
        hwnd = New IntPtr(CommonExcelObject.Hwnd)
      Catch ex As Exception
        Return
      End Try
      ' There is nothing to stay above while Excel's window is not visible. A failed handle read
      ' above also skips the tick.
      If hwnd = IntPtr.Zero OrElse Not KAE_IsWindowVisible(hwnd) Then Return
      '7.0.0.1 also tracked so we notice a MSP window on top of ours even after Excel restacks.
      Try
        KAE_GetWindowThreadProcessId(hwnd, excelPid)
      Catch ex As Exception
      End Try
      For Each frm As Windows.Forms.Form In Windows.Forms.Application.OpenForms
        ' IsHandleCreated is checked before frm.Handle is read, since reading Handle would create
        ' a window for a form that has none.
        If frm Is Nothing OrElse frm.IsDisposed OrElse Not frm.IsHandleCreated OrElse Not frm.Visible OrElse frm.WindowState = Windows.Forms.FormWindowState.Minimized Then Continue For
        '7.0.0.1 re-pin when we are under Excel's window (user clicked an Excel cell)
        ' or under another Excel-process window (user clicked a maximized/new MSP window).
        If WindowIsBelow(frm.Handle, hwnd) OrElse WindowIsBelowProcess(frm.Handle, excelPid) Then
          KAE_SetWindowPos(frm.Handle, KAE_HWND_TOPMOST, 0, 0, 0, 0, &H13I) ' NOMOVE|NOSIZE|NOACTIVATE
        End If
      Next
    Catch ex As Exception
    End Try
  End Sub

  'true if a visible window owned by the Excel process lies below ours
  ' (e.g. a MSP window that got opened/maximized). checks at most 500 windows down.
  Private Function WindowIsBelowProcess(ByVal ours As IntPtr, ByVal excelPid As Integer) As Boolean
    ' A pid of 0 means the lookup failed. Without this check, any window whose own lookup also
    ' failed would match.
    If excelPid = 0 Then Return False
    Dim h As IntPtr = ours
    For i As Integer = 1 To 500
      h = KAE_GetWindow(h, 3) ' GW_HWNDNEXT: window one step lower
      If h = IntPtr.Zero Then Return False
      Dim pid As Integer = 0
      KAE_GetWindowThreadProcessId(h, pid)
      ' Hidden windows of the Excel process are ignored, so only visible ones trigger a re-pin.
      If pid = excelPid AndAlso KAE_IsWindowVisible(h) Then Return True
    Next
    Return False
  End Function

  'SwimLane paging: the drop-down cycle for a given swim-lane number,
  ' cycling through FinishDateCycle.
  Public Function FinishDateLevel2(ByVal n As Integer) As Integer
    If n < 1 Then n = 1
    ' Same cycling as SwimLaneAutoColor. Lanes below 1 map to the first entry.
    Return FinishDateCycle((n - 1) Mod FinishDateCycle.Length)
  End Function

  'stack layout for one finish-date file: how many rows (stacks) fit along one
  ' span. counts the dates that fall within a separation threshold of 1.1% of
  ' the span per character (at least 4, default 10) after each date.
  ' /5 rows per swim lane, at least 1, at most 4.
  Public Function ScatterRowsForLane(ByVal dates As List(Of DateTime), ByVal chars As List(Of Integer), ByVal spanDays As Double) As Integer
    Try
      ' Fewer than two dates or a non-positive span cannot stack, so one row is returned.
      If dates Is Nothing OrElse dates.Count < 2 OrElse spanDays <= 0.0 Then Return 1
      Dim maxRowsUsed As Integer = 1
      For i As Integer = 0 To dates.Count - 1
        ' With 10 characters and a 100-day span the gap is 10 * 0.011 * 100 = 11 days. Dates past
        ' the end of chars use 10. A chars of Nothing throws, and the Catch returns 1.
        Dim minGapDays As Double = Math.Max(If(i < chars.Count, chars(i), 10), 4) * 0.011 * spanDays
        Dim nearbyCount As Integer = 1
        For j As Integer = 0 To dates.Count - 1
          ' Only dates at or after date i are counted, so equal dates each add to the cluster.
          ' Both loops make this quadratic in the date count.
          If j <> i AndAlso dates(j) >= dates(i) Then
            If (dates(j) - dates(i)).TotalDays < minGapDays Then nearbyCount += 1
          End If
        Next
        If nearbyCount > maxRowsUsed Then maxRowsUsed = nearbyCount
      Next
      ' Five stacked rows fit per page, so a busiest cluster of 7 dates gives Ceiling(7 / 5) = 2,
      ' capped at 4.
      Dim pageCount As Integer = CInt(Math.Ceiling(maxRowsUsed / 5.0))
      If pageCount < 1 Then pageCount = 1
      If pageCount > 4 Then pageCount = 4
      Return pageCount
    Catch ex As Exception
      Return 1
    End Try
  End Function

  ''' <summary>
  ''' builds the SymVertPosFactor for the finish-date spread: the spread percent
  ''' for the given rows per page is interpolated from the calibration table
  ''' and scaled from the reference symbol size to the live symbol size,
  ''' then clamped to 5..300.
  ''' </summary>
  ''' <param name="objms">The milestones object</param>
  ''' <param name="rowsPerPage">Rows on a full page (lines per page) to scatter over</param>
  ''' <returns>The built SymVertPosFactor (percent), or 0 when not built.</returns>
  Public Function PlanFinishDateSpread(ByVal objms As Object, ByVal rowsPerPage As Integer) As Integer
    Dim PlannedSpread As Integer = 0
    Try

      Dim lines As Integer = rowsPerPage
      ' A non-positive rows-per-page is treated as 10.
      If lines < 1 Then lines = 10

      'base (reference-symbol-size) spread percent at a full page
      Dim basePct As Double
      Dim lastIdx As Integer = FinishDateSpreadRows.Length - 1
      ' Outside the table the end values are used as they are, with no extrapolation.
      If lines <= FinishDateSpreadRows(0) Then
        basePct = FinishDateSpreadPct(0)
      ElseIf lines >= FinishDateSpreadRows(lastIdx) Then
        basePct = FinishDateSpreadPct(lastIdx)
      Else
        basePct = FinishDateSpreadPct(lastIdx)
        For i As Integer = 1 To lastIdx
          If lines <= FinishDateSpreadRows(i) Then
            Dim r0 As Integer = FinishDateSpreadRows(i - 1)
            Dim r1 As Integer = FinishDateSpreadRows(i)
            Dim p0 As Double = FinishDateSpreadPct(i - 1)
            Dim p1 As Double = FinishDateSpreadPct(i)
            ' Linear interpolation between neighboring calibration rows. Rows 10 and 20 at 40% and
            ' 60% give 50% for 15 lines. FinishDateSpreadRows must be strictly ascending and as
            ' long as FinishDateSpreadPct, or r1 - r0 can be zero.
            basePct = p0 + (p1 - p0) * (lines - r0) / (r1 - r0)
            Exit For
          End If
        Next
      End If

      Dim spanFrac As Double = basePct
      'reference -> actual symbol size scaling via the live symbol size
      Dim symbolSize As Double = 0.0
      Try
        symbolSize = Smartstringtodouble(objms.getmiscproperty("SymbolSize"))
      Catch ex As Exception
        symbolSize = 0.0
      End Try
      ' Smaller symbols get a larger percent. A base of 60 at a live size of 1.8 gives 60 * 0.9 /
      ' 1.8 = 30. A size of 0 or an unreadable one keeps the base percent.
      If symbolSize > 0.0 Then spanFrac = spanFrac * FinishDateSpreadRefSymbolSize / symbolSize

      'clamp to the SymVertPosFactor range (5..300)
      If spanFrac < 5.0 Then spanFrac = 5.0
      If spanFrac > 300.0 Then spanFrac = 300.0

      ' After the clamp the result is always 5..300, so 0 only comes from the Catch.
      ' ApplyFinishDateSpread relies on that to skip.
      PlannedSpread = CInt(spanFrac)
      Logthis("finish-date spread: rows/page " & lines & " symbol " & symbolSize & " -> base " & Math.Round(basePct) & "% = " & PlannedSpread & "%", "PlanFinishDateSpread")
    Catch ex As Exception
      PlannedSpread = 0
    End Try
    Return PlannedSpread
  End Function

  'apply the planned build (no-op when not built)
  Public Sub ApplyFinishDateSpread(ByVal objms As Object)
    Try

      Dim lineCount As Integer = SmartStringToInt(objms.getnumberoflines(), 0)

      If lineCount < 1 Then Exit Sub
      Dim lpp As Integer = SmartStringToInt(objms.getlinesperpage(), 0)
      ' A missing or oversized lines-per-page falls back to the line count, so a short chart
      ' spreads over the lines it really has.
      If lpp < 1 OrElse lpp > lineCount Then lpp = lineCount
      Dim PlannedSpread As Integer = PlanFinishDateSpread(objms, lpp)
      If PlannedSpread < 1 Then Exit Sub
      Try
        objms.SetMiscProperty("SymVertPosFactor", PlannedSpread)
      Catch ex As Exception
      End Try
    Catch ex As Exception

      Logerrormessage("E1", "ApplyFinishDateSpread")
    End Try
  End Sub
End Module

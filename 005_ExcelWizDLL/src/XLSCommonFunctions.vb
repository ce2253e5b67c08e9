' Shared state and helper routines for an Excel-driven chart wizard. Public module fields hold the
' mapped column numbers, per-row field values, the live Excel application, workbook, sheet and
' range references, one reusable instance of each wizard form, cache and refresh flags, and fixed
' tables and constants, so any form or routine in the program can read or change them directly.
' The helpers append elapsed-time trace lines and caller names to a log, manage a single reusable
' "please wait" progress box, and create the main window and swim-lane settings form only when
' none exists or the previous one has been disposed.
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Module XLSCommonFunctions
   Public iCoded As Integer
   Public ExcelMappingSets As String 'comma-separated values from the excel setup - to be converted into code values
   Public ListofExcelSets() As String 'these will be the Excel mapping sets after they have been converted to the array with the proper fields
   Public WhichCustomConstructConnector As Integer, WhichCustomConstructSymbol As Integer
   Public PercentCompleteField As String
   Public iRollUpSymbol As Integer
   Public iStartDate, iFinishDate, iTaskName, iPercentComplete, iOutlineLevel As Integer
   Public iBaselineStart, iBaselineFinish As Integer
   ''' <summary>
   ''' The "As Integer" after iActualStart closes the first group, so iDate1, iActualFinish and
   ''' iActualStart are Integers, and the rest of the line is a second Integer group.
   ''' </summary>
   Public iDate1, iActualFinish, iActualStart As Integer, iDate2, iDate3, iDate4, iDate5 As Integer
   Public GroupCodeV As String
   Public pagesizex, pagesizey As Double
   Public nextrightcolumn, nextleftcolumn As Integer
   Public iUniqueID, iGroupCode, iStartText1, iStartText2, iStartText3, iStartNote, iFinishText1, iFinishText2, iFinishText3, iFinishNote As Integer
   Public iColumnLeft1, iColumnLeft2, iColumnLeft3, iColumnLeft4, iColumnLeft5 As Integer 'these are column numbers for displaying the proper field
   Public iColumnRight1, iColumnRight2, iColumnRight3, iColumnRight4, iColumnRight5 As Integer 'these are column numbers for displaying the proper field
   Public StartDateV, FinishDateV, TaskNameV, BaselineStartV, BaselineFinishV, ActualStartV, ActualFinishV, UniqueIDV As String
   Public Date1V, Date2V, Date3V, Date4V, Date5V As String
   Public PercentCompleteV As Double
   Public OutlineLevelV As Integer
   Public WhichMain As String, ptemplatename As String ' this is the main template
   Public IusingCustomCodedTemplate As Integer
   Public bNeedToGetTemplate As Boolean, bNeedtoShowPreview As Boolean
   Private mAutomationLogFile As String = ""

   ''' <summary>
   ''' Builds the debug log path once and keeps it in mAutomationLogFile. Later calls return the
   ''' stored path at once. If building it throws, the field is set back to empty and an empty
   ''' string is returned. Because an empty value is not treated as stored, the next call tries
   ''' again. The year part of the file name comes from the first match of "20" followed by two
   ''' digits in the registry "sysfolder" setting. If there is no match, the literal default is
   ''' used.
   ''' </summary>
   Private Function AutomationLogFile() As String
      If Len(mAutomationLogFile) > 0 Then Return mAutomationLogFile
      Try
         Dim yr As String = "2027"
         ' Concatenating with "" turns a Nothing result from Getregistrysetting into an empty
         ' string, so Regex.Match always receives a string.
         Dim m = System.Text.RegularExpressions.Regex.Match(Getregistrysetting("sysfolder", "") & "", "20\d\d")
         If m.Success Then yr = m.Value
         ' SpecialFolder.Personal is the current user's Documents folder, so each Windows user
         ' gets a separate log file.
         mAutomationLogFile = IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal), "Milestones-Professional-" & yr & "-AutomationDebug.log")
      Catch ex As Exception
         mAutomationLogFile = ""
      End Try
      Return mAutomationLogFile
   End Function

   ''' <summary>
   ''' Returns up to four method names joined by " &lt; ", nearest first. Frame 0 is CallerChain
   ''' itself and frame 1 is the routine that called it, so starting at frame 2 names that routine's
   ''' own callers. Math.Min keeps the index below FrameCount. With a FrameCount of 4, only frames 2
   ''' and 3 are read. With 2 or fewer frames the loop does not run, and an empty string is
   ''' returned.
   ''' </summary>
   Public Function CallerChain() As String
      ' a compact "who asked" string for hang logs - up to 4 frames out
      Try
         Dim st As New System.Diagnostics.StackTrace()
         Dim names As New System.Collections.Generic.List(Of String)
         For i As Integer = 2 To Math.Min(5, st.FrameCount - 1)
            Dim meth = st.GetFrame(i).GetMethod()
            If meth IsNot Nothing Then names.Add(meth.Name)
         Next
         Return String.Join(" < ", names)
      Catch ex As Exception
         Return "?"
      End Try
   End Function

   ''' <summary>
   ''' Elapsed time is measured from the process start time, not from any earlier trace call. When
   ''' objMilestonesTemp exists, the line goes to its AddLogEntry and nothing is written to the
   ''' file. If that call throws, control falls through to the file path instead. Every failure is
   ''' swallowed, so tracing cannot interrupt a build.
   ''' </summary>
   Public Sub StartupTrace(stage As String)
      ' append a timestamped line to the step log; the time shown is measured
      ' from process launch
      Try
         Dim ms As Long = CLng((Now - Process.GetCurrentProcess().StartTime).TotalMilliseconds)
         If objMilestonesTemp IsNot Nothing Then
            Try
               ' PadLeft(7) right-aligns the milliseconds so the stage text lines up: 1234 becomes
               ' "   1234".
               objMilestonesTemp.AddLogEntry("MilesExcel start: " & ms.ToString.PadLeft(7) & " ms  " & stage)
               Exit Sub
            Catch
            End Try
         End If
         Dim f = AutomationLogFile()
         ' An empty path means AutomationLogFile failed, so the line is dropped rather than
         ' written to a relative path.
         If Len(f) < 1 Then Exit Sub
         ' Fields are comma-separated: tag, short date, 24-hour time, padded milliseconds with the
         ' stage text, then CRLF. The padded milliseconds use the same layout as the host log
         ' entry.
         Dim line As String = "<MilesExcel start>," & Format(Now, "M/d/yy") & "," & Format(Now, "HH:mm:ss") & "," & ms.ToString.PadLeft(7) & " ms  " & stage & vbCrLf
         ' FileMode.Append creates the file if it is missing and positions writes at the end.
         ' FileShare.ReadWrite lets another process keep the log open while this line is added.
         Using fs As New System.IO.FileStream(f, System.IO.FileMode.Append, System.IO.FileAccess.Write, System.IO.FileShare.ReadWrite)
            ' Encoding.Unicode is UTF-16 little-endian, and GetBytes adds no byte-order mark.
            ' Every line is written the same way, so the file stays in one encoding.
            Dim b() = System.Text.Encoding.Unicode.GetBytes(line)
            fs.Write(b, 0, b.Length)
         End Using
      Catch
      End Try
   End Sub

   Public bNeedToUpdatePreview As Boolean
   Public CommonExcelObject As Excel.Application
   Public CurrentExcelWorkbook As Excel.Workbook, CurrentWS As Excel.Worksheet, CurrentRange As Excel.Range
   Public Lastrow, Lastcol As Integer, fnname As String
   Public CurrentCodedRownumber, CurrentCodedSymbologytype, CurrentCodedToolboxrow As Integer
   Public iSymbologyField, iToolboxRowField, iMilestonesRowField As Integer 'standard column numbers
   Public StartTextLine1, StartTextLine2, StartTextLine3, StartNote, FinishTextLine1, FinishTextLine2, FinishTextLine3, FinishNote, MilesDateString As String 'since this is used by both symbolinfo and symbolsearch, it resides here
   Public tempstring As String
   ''' <summary>
   ''' VB array bounds are upper indices, so these arrays hold 66, 34 and 41 names.
   ''' </summary>
   Public SymbolBitmapNames(65), ConnectorBitmapNames(33), ComboBitmapNames(40) As String
   Public bFormCodedSelect2Initialized As Boolean
   Public CurrentImage As Image
   Public iShowNotesOnSchedule As Integer
   Public Milesxpos, Milesypos, Toolbox_Row As Integer 'these are used to draw symbols in Milestones, where x and y pos and spacing need to be reduced, must be integer
   ''' <summary>
   ''' The bound 11 gives twelve slots per side, indices 0 through 11.
   ''' </summary>
   Public columnleft(11), columnright(11) As String 'column variables used to hold the track that we need to display
   ''' <summary>
   ''' Each of these per-construct tables has eleven slots, indices 0 through 10, as do the string
   ''' and fixed-text tables on the next lines.
   ''' </summary>
   Public CCSymShape(10), CCPercentComplete(10), CCBarType(10), CCLevel(10) As Integer
   Public CCToolboxLevel(33) As Integer
   Public CCDateField(10), CCSymbolNote(10), CCSymText1(10), CCSymText2(10), CCSymText3(10) As String
   Public CCSymFixed1(10) As Integer, CCSymFixedText1(10) As String, CCSymShowNote(10) As Integer
   Public FormXLSWizardSwimLanex As FormXLSWizardSwimLane
    Public FormXLSWizardSwimLaneSettingsx As FormXLSWizardSwimLaneSettings
   Public FormXLSMainWindowx As FormXLSMainWindow
    Public FormXLSWizardStoplightsx As FormXLSWizardStoplights '11-12-2025
    Public FormXLSWizardLayoutx As FormXLSWizardLayout '11-19-2025
   Public FormXLSWizardColorThemex As FormXLSWizardColorTheme
   Public FormXLSCodeDefinitions2x As FormXLSCodeDefinitions2
   Public FormXLSCodeDefinitions3x As FormXLSCodeDefinitions3
   Public FormXLSWizardChartTypex As FormXLSWizardChartType
   Public FormXLSWizardChooseSymbologyx As FormXLSWizardChooseSymbology
   Public FormXLSWizardChooseColumnsx As FormXLSWizardChooseColumns
   Public FormXLSWizardAddTextx As FormXLSWizardAddText
   Public FormXLSWizardDataGraph1x As FormXLSWizardDataGraph1
   Public FormXLSWizardDataGraph2x As FormXLSWizardDataGraph2
   Public FormXLSCustomConstructsx As FormXLSCustomConstructs
   Public FormXLSCustomConstructChooseSymbolx As FormXLSCustomConstructChooseSymbol
   Public FormXLSCustomConstructsChooseBarx As FormXLSCustomConstructsChooseBar
   Public CCMilestonesObject As Object, BUsingCustomConstructTemplate As Boolean
   Public Const NoteLineLimit As Integer = 145

   ' -- bulk sheet cache -------------------------------------------------------
   Public mSheetCacheActive As Boolean
   Private mCacheTypes(,) As String
   Public Const XLSRowGroupsIndex As Integer = -1 ' sentinel symbol index: Excel row groups occupy slot 0 in the note-parent tables
   Public Const XLSRowGroupsName As String = "(Excel row groups)"
   Private mCacheLevels() As Integer ' outline level per R1C1 row in the cache window
   Private mCacheSummaryBelow As Boolean ' worksheet summary placement
   Private mCacheSourceRow() As Integer ' R1C1 build row per coded span
   Public Const XLSOutlineParentMaxLevel As Integer = 3 ' coded rows nested deeper than this do not take a parent
   Private mParentNames(,) As String
   Private mCacheRows As Integer ' dimensions of mCacheValues
   Private mCacheCols As Integer

   Public bSheetActivateHooked As Boolean

   Public mStartTextCol1, mStartTextCol2, mStartTextCol3, mFinishTextCol1, mFinishTextCol2, mFinishTextCol3, mStartNoteCol, mFinishNoteCol As Integer 'these are the column numbers of the host XLS generator sheet
   Public Const PatternCountBar As Integer = 30
   Public Const PatternCountLine As Integer = 28
   Private mPatternImagesBar As Generic.List(Of System.Drawing.Image)
   Private mPatternImagesLine As Generic.List(Of System.Drawing.Image)
   Public Const XLSNoteFontSize As Integer = 6 ' font size for every labeling call into the notes machinery
   Public Const NoteConnectorCount As Integer = 16 ' shared square connector family for note-specific line styles
   Private mNoteConnectorImages As Generic.List(Of System.Drawing.Image)
   Public Const XLSLaneLoadCount As String = "Count of orders"
   Public Const XLSLaneLoadMaxLanes As Integer = 8
   Public Const XLSLaneLoadTemplate As String = "codedworkcenters"
   Private mPctFraction As Generic.Dictionary(Of Integer, Boolean)
   Public Const XLSBaselineThemeName As String = "WizColorTheme"
   Public mStdFieldByHeader As Generic.Dictionary(Of String, String)
   Public Const XLSIconFirstSymbol As Integer = 7
   Public Const XLSIconPercentSymbol As Integer = 31
   Public Const XLSIconMaxSymbols As Integer = 57
   Private mIconSymbolOf As Generic.Dictionary(Of String, Integer)
   Private mIconCol As Integer
   Private mIconTaskIndex As Integer
   Public Const XLSIconTagPrefix As String = "iconfield="
   Public Const MilestonesUnavailableMessage As String = "Milestones has run into a limit or may not be registered correctly.  Only 60 schedules can be open at once.  Close Milestones and try this process again."
   ''' <summary>
   ''' These are the standard Win32 values: GetWindow's previous-window command and SetWindowPos
   ''' flags. The flags are bit values, so they can be combined with Or; NOSIZE Or NOMOVE Or
   ''' NOACTIVATE is 19. ASFW_ANY (-1) lets any process take the foreground.
   ''' </summary>
   Private Const SYVIVEL_GW_HWNDPREV As Integer = 3
   Private Const SYVIVEL_SWP_NOSIZE As Integer = 1
   Private Const SYVIVEL_SWP_NOMOVE As Integer = 2
   Private Const SYVIVEL_SWP_NOACTIVATE As Integer = 16
   Private Const SYVIVEL_ASFW_ANY As Integer = -1
   Private mKeepAboveExcelTimer As System.Windows.Forms.Timer
   Public Const FinishDateSpreadRefSymbolSize As Double = 0.9

   ''' <summary>
   ''' Each Alias binds the prefixed VB name to the real user32 export, so callers use the prefixed
   ''' names throughout.
   ''' </summary>
   Private Declare Function SYVIVEL_GetWindow Lib "user32" Alias "GetWindow" (ByVal hWnd As IntPtr, ByVal uCmd As Integer) As IntPtr
   Private Declare Function SYVIVEL_SetWindowPos Lib "user32" Alias "SetWindowPos" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
   Private Declare Function SYVIVEL_IsWindowVisible Lib "user32" Alias "IsWindowVisible" (ByVal hWnd As IntPtr) As Boolean
   Private Declare Function SYVIVEL_AllowSetForegroundWindow Lib "user32" Alias "AllowSetForegroundWindow" (ByVal dwProcessId As Integer) As Boolean
   Private Declare Function SYVIVEL_GetWindowThreadProcessId Lib "user32" Alias "GetWindowThreadProcessId" (ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer

   Private mEntryBox As FormXLSBuildProgress = Nothing
   ''' <summary>
   ''' An upper bound of 500 gives 501 slots, indices 0 through 500.
   ''' </summary>
   Public Tasknamecodelist(500) As String 'allow for 500 different tasknames
   ''' <summary>
   ''' Thirty-one colours, indices 0 through 30.
   ''' </summary>
   Public Tasknamecolor(30) As Color
   Private ReadOnly mStatusClock As New System.Diagnostics.Stopwatch()
   Private mStatusLastKey As String = ""
   Private mXLSPosX As Integer = 0
   Private mXLSPosY As Integer = 0
   Private mXLSPosSet As Boolean = False
   Private mXLSFormIcon As System.Drawing.Icon = Nothing

   Public mUsedRangeFirstCol As Integer = 1
   Private mPageLinesPerPage As Integer = 0
   Private mPageShowing As Integer = 0

   ' -------------------------------------------------------------------------
   ' Build-pass step timers.
   Private ReadOnly mSwBuild As New Stopwatch()
   Private mLapAt As Long = 0
   Private mTicksRead As Long = 0
   Private mTicksCols As Long = 0
   Private mTicksSyms As Long = 0
   Private mTicksTags As Long = 0
   Private mTicksRows As Long = 0
   Private mTicksSort As Long = 0

   Private mParentNamesKey As String = "" ' "<sheet name>|<first used col>" the parent-name array is keyed to
   Private mCacheGeneration As Integer = 0

   Public mScatterAuto As Boolean = False
   Private mWorkbookGoneReported As Boolean = False
   Private mCacheSheetKey As String = "" ' "<workbook path>|<sheet name>" the cache map was built for

   ' -------------------------------------------------------------------------
   ' Refresh build state.
   ' -------------------------------------------------------------------------
   Public CurrentProfileName As String = ""
   Public bRefreshInProgress As Boolean = False
   Public bQuietBuild As Boolean = False
   Public bRefreshMode As Boolean = False

   Public bMilesExcelHost As Boolean = False
   Public bExcelStartedByHost As Boolean = False

   Public mRefreshKey As String = "UniqueID"
   Public mRefreshSymbolText As Boolean = False
   Public mRefreshTextUseTags As Boolean = False
   Public mRefreshSymbolNotes As Boolean = False
   Public mRefreshNoteUseTags As Boolean = False
   Public mRefreshTaggedColumns As Boolean = False
   Public mRefreshResetDates As Boolean = False
   Public mHighlightChangedDates As Boolean = False
   Public mHandleSlips As Boolean = False
   Public mReportUntaggedMilestones As Boolean = False
   Public mRefreshPercentComplete As Boolean = False
   Public mSetIndividualPercentComplete As Boolean = False
   Public mPercentCol As Integer = 0
   Public mRefreshSelectedRange As Boolean = False
   ''' <summary>
   ''' Both row sets start as Nothing, so code reading them must test for Nothing before calling
   ''' Contains.
   ''' </summary>
   Public mSelectedRows As Generic.HashSet(Of Integer) = Nothing
   Public mBuildSelectedRows As Generic.HashSet(Of Integer) = Nothing
   Public mBuildVisibleRowsOnly As Boolean = False
   Public mBuildVisibleBlockCopy As Boolean = False
   Public mRefreshVisibleRowsOnly As Boolean = False
   Public mBuildTempSheet As Object = Nothing
   Public mBuildSourceSheet As Object = Nothing
   Public mRefreshProgress As FormXLSBuildProgress = Nothing
   Public mStartupBox As FormXLSBuildProgress = Nothing
   Public mStdSymbologyKey As String = ""
   Public mColorFromCell As Boolean = False
   Public mPercentSmartColumn As Boolean = False
   Private mNoteDefaultsFor As Object = Nothing
   Private mNoteDefaultsSignature As String = ""
   Private mNoteDefaultsOk As Boolean = False
   Private mNoteDefaultsAt As Date = Date.MinValue
   Private mPctColFor As Object = Nothing
   Private mPctCol As Integer = 0
   Private mStatusHiddenFor As Object = Nothing
   Public mStdEarnedValue As Boolean = False
   Public mEVBacCol As Integer = 0
   Public mEVActualCostCol As Integer = 0
   Public mEVPercentCol As Integer = 0
   Public mEVColActualCost As Integer = 3
   Public mEVColBac As Integer = 4
   Public mEVColName As Integer = 5
   Public mEVColPercent As Integer = 0
   Public mStdGanttBaseline As Boolean = False
   Public mStdForcedSymbology As Boolean = False
   Public mStdOwnColumns As Boolean = False
   Public mStdFundingDashboard As Boolean = False
   ''' <summary>
   ''' The bound 6 gives seven column slots in each of these sheet and chart arrays.
   ''' </summary>
   Public mStdVSSheetCol(6) As Integer
   Public mStdVSChartCol(6) As Integer
   Public mStdAnyValueSets As Boolean = False
   Public mStdStopCol As Integer = 0
   Public mStdStopColA As Integer = 0
   Public mStdStopColB As Integer = 0
   Public mStdStopSheetA As Integer = 0
   Public mStdStopSheetB As Integer = 0
   Public mStdStopType As String = "none"
   ''' <summary>
   ''' Date.Today is evaluated once, when the module is first initialized. The value stays on that
   ''' day for the life of the process unless it is assigned again.
   ''' </summary>
   Public mStdStatusDate As Date = Date.Today
   ''' <summary>
   ''' These are setting names, not values; the values are stored and looked up under these keys.
   ''' </summary>
   Public ReadOnly XLSColorThemeSettingKeys As String() = {"colortheme", "colorthemeshading", "bIncludeToolboxColors", "bLeaveOutGridlines", "applyshadowsandhighlights"}
   Private mThemeAppliedSinceCapture As Boolean = False
   Private mBaselineCaptured As Boolean = False
   ''' <summary>
   ''' Five keys, from yearly to daily.
   ''' </summary>
   Public ReadOnly XLSGridlineKeys As String() = {"xlsgridyearly", "xlsgridquarterly", "xlsgridmonthly", "xlsgridweekly", "xlsgriddaily"}
   ''' <summary>
   ''' Holds five integers, the same count as XLSGridlineKeys, so each position in one array has a
   ''' matching position in the other.
   ''' </summary>
   Private ReadOnly XLSGridlineTypes As Integer() = {0, 2, 3, 4, 5}
   Public mGridlinePageVisited As Boolean = False
   Public mLayoutPageVisited As Boolean = False
   Public mPageSizeTaken As Boolean = False
   Public mPageSizeTemplatePath As String = ""
   Public mReportCodedCreation As Boolean = False
   Public mCodedRowsUsed As Integer = 0
   Public mStdDrawn As Integer = 0
   Public mStdSkipped As Integer = 0
   Public mStdNullSymbols As Integer = 0
   Public mStdBlankRows As Integer = 0
   Public mStdRowsPlaced As Integer = 0
   Public mStdStatusColoredBarChart As Boolean = False
   Public mRagStatusCol As Integer = 0
   Public mRagUnmatchedStatus As Integer = 0

   Public mBuildCancelled As Boolean = False  ' set True by the status bar Stop button
   Public mCodedRptCodes As New Generic.List(Of String)
   Public mCodedRptMatches As New Generic.List(Of Integer)
   Public mCodedRptRow As New Generic.List(Of Integer)
   Public mCodedRptItems As New Generic.List(Of Integer)
   Public mSchedTemplatePath As String = ""
   Public mSchedTemplateInto As Object = Nothing
   ''' <summary>
   ''' Seven fully opaque pastel colours stored as ARGB integers. With alpha 255 the top bit is set,
   ''' so every entry is negative. For example, (255, 255, 255, 216) becomes &amp;HFFFFFFD8, which
   ''' is -40.
   ''' </summary>
   Private ReadOnly SwimLanePalette As Integer() = {Color.FromArgb(255, 255, 255, 216).ToArgb(), Color.FromArgb(255, 181, 234, 215).ToArgb(), Color.FromArgb(255, 221, 221, 255).ToArgb(), Color.FromArgb(255, 230, 222, 189).ToArgb(), Color.FromArgb(255, 239, 199, 202).ToArgb(), Color.FromArgb(255, 255, 222, 189).ToArgb(), Color.FromArgb(255, 227, 227, 227).ToArgb()}
   ''' <summary>
   ''' These are the SetWindowPos insert-after handles: -1 places a window above all non-topmost
   ''' windows, and 1 sends it to the bottom of the Z order.
   ''' </summary>
   Private ReadOnly SYVIVEL_HWND_TOPMOST As New IntPtr(-1)
   Private ReadOnly SYVIVEL_HWND_BOTTOM As New IntPtr(1)
   ''' <summary>
   ''' Eleven offsets that use each value from -5 to 5 exactly once, starting at 0 and alternating
   ''' between positive and negative.
   ''' </summary>
   Public ReadOnly FinishDateCycle As Integer() = {0, 2, -2, 4, -4, 5, -5, 3, -3, 1, -1}
   ''' <summary>
   ''' Seven row thresholds in ascending order, each paired by position with an entry of
   ''' FinishDateSpreadPct, whose values descend from 100 to 10.
   ''' </summary>
   Private ReadOnly FinishDateSpreadRows As Integer() = {4, 5, 7, 10, 13, 15, 20}
   Private ReadOnly FinishDateSpreadPct As Integer() = {100, 80, 60, 35, 33, 20, 10}

   ''' <summary>
   ''' Replaces the main window when it was never created or has been disposed, because a closed
   ''' form cannot be shown again. HookHostClose runs on every call, whether the window is new or
   ''' reused.
   ''' </summary>
   Public Sub EnsureMainWindow()
      If FormXLSMainWindowx Is Nothing OrElse FormXLSMainWindowx.IsDisposed Then
         FormXLSMainWindowx = New FormXLSMainWindow()
      End If
      HookHostClose(FormXLSMainWindowx)
   End Sub

   ''' <summary>
   ''' Keeps a single progress form in mEntryBox and reuses it until it is disposed. The caption is
   ''' reset on every call. Show runs only when the form is hidden, and BringToFront raises it above
   ''' other windows before the new message is set. Any exception is swallowed, so a display problem
   ''' does not stop the caller.
   ''' </summary>
   Public Sub ShowEntryBox(msg As String)
      Try
         If mEntryBox Is Nothing OrElse mEntryBox.IsDisposed Then
            mEntryBox = New FormXLSBuildProgress()
         End If
         mEntryBox.Text = "Please wait"
         If Not mEntryBox.Visible Then mEntryBox.Show()
         mEntryBox.BringToFront()
         mEntryBox.SetMessage(msg)
      Catch ex As Exception
      End Try
   End Sub

   ''' <summary>
   ''' Updates the text only while the box is open and visible. Otherwise it hands off to
   ''' ShowEntryBox, which creates or reshows the box. This path does not bring an already visible
   ''' box to the front.
   ''' </summary>
   Public Sub SetEntryBoxMessage(msg As String)
      Try
         If mEntryBox Is Nothing OrElse mEntryBox.IsDisposed OrElse Not mEntryBox.Visible Then
            ShowEntryBox(msg)
            Exit Sub
         End If
         mEntryBox.SetMessage(msg)
      Catch ex As Exception
      End Try
   End Sub

   ''' <summary>
   ''' Closes the box and clears the reference, so the next ShowEntryBox builds a fresh form. When
   ''' no box exists, it does nothing.
   ''' </summary>
   Public Sub CloseEntryBox()
      Try
         If mEntryBox IsNot Nothing Then
            If Not mEntryBox.IsDisposed Then mEntryBox.Close()
            mEntryBox = Nothing
         End If
      Catch ex As Exception
      End Try
   End Sub

   ''' <summary>
   ''' Lazy accessor for the swim-lane settings form. It returns the same instance on every call and
   ''' makes a new one only when none exists or the previous one was disposed. Reading
   ''' FormXLSWizardSwimLaneSettingsx directly can give Nothing or a disposed form.
   ''' </summary>
   Public Function SwimSettings() As FormXLSWizardSwimLaneSettings
      If FormXLSWizardSwimLaneSettingsx Is Nothing OrElse FormXLSWizardSwimLaneSettingsx.IsDisposed Then
         FormXLSWizardSwimLaneSettingsx = New FormXLSWizardSwimLaneSettings()
      End If
      Return FormXLSWizardSwimLaneSettingsx
   End Function

End Module

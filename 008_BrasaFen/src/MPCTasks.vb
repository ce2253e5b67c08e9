Option Strict Off
Option Explicit On

Partial Public Module MPCTasks
	Public bCycleColors As Boolean
	Public iCurrentColor As Integer

	Private successor1() As String
	Private successor2() As String
	Private successor3() As String
	Private successor4() As String
	Private successor5() As String
	Private successor1type() As String
	Private successor2type() As String
	Private successor3type() As String
	Private successor4type() As String
	Private successor5type() As String
	Public nsuccessors() As Integer
	Private fullpathindex() As Integer
	Private fullpath() As String
	Private fullpathonly() As String

	Private plannedfinishsymbolindex() As Integer
	Private fileindex As Integer
	Private ParentPath As String
	Private UniqueID() As String
	Private tempstring As String
	Public iStartTBSymbol As Integer
	Public iFinishTBSymbol As Integer
	Public iBar As Integer

	Private Currentsubprojectname As String
	Private numberofsuccessors As Integer

	' Per-row critical status, indexed by chart row.
	Public mRowIsCritical() As Boolean

	' Vertical connector used for critical path connectors.
	Public Const CriticalConnector As Integer = 7

	' True when the registry "showcriticalpath" setting is 1 and critical coloring
	' is not suppressed. When False, no task is treated as critical.
	Public mCriticalPathOn As Boolean = False

	' Toolbox row used for the critical path color.
	' Registry source: "criticalcolorrow", default 30.
	Public mCriticalColorRow As Integer = 30

	' Toolbox row providing the symbol used to mark critical-path tasks.
	' Registry source: "criticaltaskcolorrow", default 8.
	Public mCriticalTaskColorRow As Integer = 8

	' Set True once SetUpCriticalPath has read the registry values; prevents
	' EnsureCriticalPathResolved from re-reading on every call.
	Private mCriticalPathResolved As Boolean = False

	' Lazily cached presence of "<displayrown>" tag in the single primary COLS row of the active XML template.
	' Indexed by COL number (1..20). mColTagKnown(col)=True means the cache entry is authoritative.
	Private mColTagKnown(20) As Boolean
	Private mColTag(20) As String
	' Lazily cached presence of "<displayvaluen>" tag in the single primary VALUES row.
	Private mColValuesKnown(20) As Boolean
	Private mColIsValues(20) As Boolean

	' Number of non-break lines that fit on one page.
	Private mLoopLinesPerPage As Integer = 0

	' Timing stopwatches.
	Private ReadOnly mSwScan As New Stopwatch
	Private ReadOnly mSwTasks As New Stopwatch
	Private ReadOnly mSwSingle As New Stopwatch
	Private ReadOnly mSwCols As New Stopwatch
	Private ReadOnly mSwPage As New Stopwatch
	Private ReadOnly mSwSort As New Stopwatch

	'=== START OF MODULE MPCTasks ====================

	' True only for the "Status Colored Bar Chart" project (templatename="Statuscoloredbarchart").
	Public Function IsStatusColoredBarChartProject() As Boolean
		' Compared against a lowercase literal, so the match depends on how FixedUpText normalizes
		' the template name.
		Return MPCWizFns.FixedUpText(MPCWizMain.ptemplatename) = "statuscoloredbarchart"
	End Function

	' Maps the task's "status" value to the toolbox row supplying the bar/connector color for
	' the Status Colored Bar Chart. Returns 0 when this isn't the status-chart project.
	'   late/behind       -> 2
	'   onschedule        -> 3
	'   complete          -> 4
	'   futuretask/future -> 5
	' Any other value returns 3 and bumps mRagUnmatchedStatus so the summary page can warn.
	Public Function RagStatusToolboxRow(ByRef tsk As Microsoft.Office.Interop.MSProject.Task, ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object) As Integer
		If Not IsStatusColoredBarChartProject() Then Return 0
		Dim statusText As String = ""
		Try
			statusText = MPCWizFns.FixedUpText(MPCAltezo.GetTaskValue(tsk, "status", ObjProject, ObjMilestones))
		Catch ex As Exception
			' Leave statusText empty; falls through to default
		End Try
		' An empty status from a failed read lands in Case Else and counts as unmatched. Unlike
		' StatusToolboxRowOf, "inprogress", "completed" and "notstarted" are unmatched here too.
		Select Case statusText
			Case "late", "behind" : Return 2
			Case "onschedule" : Return 3
			Case "complete" : Return 4
			Case "futuretask", "future" : Return 5
			Case Else
				' Unrecognized status. Fall back to row 3 and bump the
				' unmatched counter so the diagnostic report flags this project.
				MPCCodedSummary.mRagUnmatchedStatus += 1
				Return 3
		End Select
	End Function

	' Maps a status text value to its toolbox row, in the same color rows used by the
	' Status Colored Bar Chart (late/behind=2, onschedule/inprogress=3, complete/completed=4,
	' futuretask/future/notstarted=5). Returns 3 for empty/unrecognized status.
	Public Function StatusToolboxRowOf(ByVal statusText As String) As Integer
		Dim t As String = MPCWizFns.FixedUpText(statusText)
		Select Case t
			Case "late", "behind" : Return 2
			Case "onschedule", "inprogress" : Return 3
			Case "complete", "completed" : Return 4
			Case "futuretask", "future", "notstarted" : Return 5
			Case Else : Return 3
		End Select
	End Function

	' True when critical-path coloring must be suppressed regardless of registry/UI:
	' in the Status Colored Bar Chart, or when whichmain is "coded".
	' Returns False on any error.
	Public Function CriticalColoringSuppressed() As Boolean
		Try
			If IsStatusColoredBarChartProject() Then Return True
			If MPCWizFns.FixedUpText(MPCWizMain.WhichMain) = "coded" Then Return True
			' A stored "coded" setting also suppresses coloring, even when WhichMain holds
			' something else.
			Return MPCWizFns.FixedUpText(MPCWizMain.Getregistrysetting("whichmain", "")) = "coded"
		Catch
			' On error, coloring is not suppressed.
			Return False
		End Try
	End Function

	' Call at the start of a chart run to establish critical-path options from registry.
	'   "showcriticalpath"     : 1 turns critical-path coloring on (default 0).
	'   "criticalcolorrow"     : toolbox row for the critical color (default 30).
	'   "criticaltaskcolorrow" : toolbox row whose symbol marks critical tasks (default 8).
	' Critical-path coloring is forced off when CriticalColoringSuppressed() is true.
	Public Sub SetUpCriticalPath()
		mCriticalPathOn = MPCWizMain.Getregistrysettinginteger("showcriticalpath", "0") = 1
		' Checked after the registry read, so suppression always overrides showcriticalpath = 1.
		If CriticalColoringSuppressed() Then mCriticalPathOn = False
		mCriticalColorRow = MPCWizMain.Getregistrysettinginteger("criticalcolorrow", "30")
		' Only rows 1 to 32 are accepted; any other value falls back to the default.
		If mCriticalColorRow < 1 OrElse mCriticalColorRow > 32 Then mCriticalColorRow = 30
		mCriticalTaskColorRow = MPCWizMain.Getregistrysettinginteger("criticaltaskcolorrow", "8")
		If mCriticalTaskColorRow < 1 OrElse mCriticalTaskColorRow > 32 Then mCriticalTaskColorRow = 8
		' Set even when coloring ends up off, so EnsureCriticalPathResolved never re-reads. To
		' pick up changed settings, call SetUpCriticalPath directly.
		mCriticalPathResolved = True
	End Sub

	' Lazy safety net: reads the registry settings on first access if
	' SetUpCriticalPath has not been called yet.
	Public Sub EnsureCriticalPathResolved()
		If Not mCriticalPathResolved Then SetUpCriticalPath()
	End Sub

	' True only for the critical path chart templates ("criticaltasks" and "criticalpathonly").
	Public Function CriticalPathChart() As Boolean
		Dim templatename As String = MPCWizFns.FixedUpText(MPCWizMain.ptemplatename)
		Return (templatename = "criticaltasks") OrElse (templatename = "criticalpathonly")
	End Function

	' Returns True if tsk is on the project's critical path.
	' Uses the MS Project Critical property when available; falls back to TotalSlack ≤ 0.
	Public Function TaskIsCritical(ByRef tsk As Microsoft.Office.Interop.MSProject.Task) As Boolean
		EnsureCriticalPathResolved()
		' If critical-path coloring is off no task is ever treated as critical.
		If Not mCriticalPathOn Then Return False
		Try
			' If reading Critical throws, the TotalSlack test below decides instead.
			Return CBool(tsk.Critical)
		Catch
			' fallback: TotalSlack is in minutes; 1 working day = HoursPerDay * 60
			Try
				Dim mpd As Double = MPCMain.HoursPerDay
				' Keeps the divisor at least 1, so 0 or negative HoursPerDay from settings cannot
				' skew the division.
				If mpd < 1 Then mpd = 8
				' Dividing by a positive number keeps the sign, so this is really TotalSlack <= 0.
				' For example, 480 minutes at 8 hours per day is 1 day, which is not critical; 0
				' or negative slack is critical.
				Return (CDbl(tsk.TotalSlack) / 60.0 / mpd) <= 0
			Catch
				Return False
			End Try
		End Try
	End Function

	' Stores the critical status of a chart row. Safe with out-of-range rows.
	Public Sub NoteRowCritical(ByVal row As Integer, ByVal isCritical As Boolean)
		Try
			If row < 1 Then Exit Sub
			If mRowIsCritical Is Nothing OrElse mRowIsCritical.Length <= row Then
				' Upper bound becomes row + 1. Rows that climb one at a time reallocate on almost
				' every call.
				ReDim Preserve mRowIsCritical(row + 1)
			End If
			mRowIsCritical(row) = isCritical
		Catch ex As Exception
		End Try
	End Sub

	' Returns the stored critical status of a given chart row.
	Public Function RowIsCritical(ByVal row As Integer) As Boolean
		Try
			If mRowIsCritical Is Nothing Then Return False
			If row < 1 OrElse row >= mRowIsCritical.Length Then Return False
			Return mRowIsCritical(row)
		Catch
			Return False
		End Try
	End Function

	' Critical status of XML chart rows, indexed by XML row number; grown on demand.
	Private mXmlRowCritical() As Boolean

	' Reset at chart start so a stale entry from a prior chart cannot leak into the
	' next critical-path XML section in the same run.
	Public Sub ResetXmlCriticalRows()
		' Until rows are noted again, every row reads False.
		mXmlRowCritical = Nothing
	End Sub

	' Store the critical status of an XML chart bar line at an absolute XML row.
	Public Sub NoteXmlChartRowCritical(ByVal row As Integer, ByVal isCritical As Boolean)
		Try
			If row < 1 Then Exit Sub
			If mXmlRowCritical Is Nothing OrElse mXmlRowCritical.Length <= row Then
				' Adds 64 spare slots so that climbing row numbers do not reallocate on every
				' call.
				ReDim Preserve mXmlRowCritical(row + 64)
			End If
			mXmlRowCritical(row) = isCritical
		Catch
		End Try
	End Sub

	' Returns the stored critical status for an XML chart row.
	Public Function XmlChartRowIsCritical(ByVal row As Integer) As Boolean
		Try
			If mXmlRowCritical Is Nothing Then Return False
			If row < 1 OrElse row > UBound(mXmlRowCritical) Then Return False
			Return mXmlRowCritical(row)
		Catch
			Return False
		End Try
	End Function

	' Colors the toolbox symbols of the critical task row and the critical color row red,
	' together with their horizontal connectors, and copies the shapes of symbols 1 and 2
	' and the type of horizontal connector 1 to the critical color row.
	' Skipped when critical-path coloring is off (e.g. Status Colored Bar Chart projects).
	Public Sub SetUpCriticalToolboxRow(ByVal ObjMilestones As Object)
		EnsureCriticalPathResolved()
		If mCriticalPathOn Then
			Try
				' Each color row owns two symbols, s and s + 1. For example, the default row 8
				' gives symbols 15 and 16.
				Dim s As Integer = StartSymbolForColorRow(mCriticalTaskColorRow)
				' These three calls share one Try. A failure here skips the rest of this block and
				' all of the critical color row setup, and logs E1.
				With ObjMilestones
					.SetToolboxSymbolProperty(s, "FillColorAfterStatus", RGB(255, 0, 0))
					.SetToolboxSymbolProperty(s + 1, "FillColorAfterStatus", RGB(255, 0, 0))
					.SetToolboxHorizontalConnectorProperty(mCriticalTaskColorRow, "AfterStatusFillColor", RGB(255, 0, 0))
				End With
				' Now the critical color row: shape, type and fill colors.
				s = StartSymbolForColorRow(mCriticalColorRow)
				Try
					' Copies the shape of symbol 1, the start symbol of row 1. Zero or an
					' unparsable value leaves the type unchanged.
					Dim tb1 As Integer = MPCWizFns.SmartStringToInt(ObjMilestones.GetToolboxSymbolProperty(1, "Shape"), 0)
					If tb1 > 0 Then ObjMilestones.SetToolboxSymbolProperty(s, "Type", tb1)
				Catch ex As Exception
				End Try
				Try
					Dim tb2 As Integer = MPCWizFns.SmartStringToInt(ObjMilestones.GetToolboxSymbolProperty(2, "Shape"), 0)
					If tb2 > 0 Then ObjMilestones.SetToolboxSymbolProperty(s + 1, "Type", tb2)
				Catch ex As Exception
				End Try
				Try
					' Copies the type of horizontal connector 1. Zero or unparsable leaves the
					' type unchanged.
					Dim hct As Integer = MPCWizFns.SmartStringToInt(ObjMilestones.GetToolboxHorizontalConnectorProperty(1, "Type"), 0)
					If hct > 0 Then ObjMilestones.SetToolboxHorizontalConnectorProperty(mCriticalColorRow, "Type", hct)
				Catch ex As Exception
				End Try
				' Each property below has its own Try, so one failing set does not stop the
				' others.
				Try
					ObjMilestones.SetToolboxSymbolProperty(s, "FillColor", RGB(255, 0, 0))
				Catch ex As Exception
				End Try
				Try
					ObjMilestones.SetToolboxSymbolProperty(s + 1, "FillColor", RGB(255, 0, 0))
				Catch ex As Exception
				End Try
				Try
					ObjMilestones.SetToolboxHorizontalConnectorProperty(mCriticalColorRow, "FillColor", RGB(255, 0, 0))
				Catch ex As Exception
				End Try
				Try
					ObjMilestones.SetToolboxSymbolProperty(s, "FillColorAfterStatus", RGB(255, 0, 0))
				Catch ex As Exception
				End Try
				Try
					ObjMilestones.SetToolboxSymbolProperty(s + 1, "FillColorAfterStatus", RGB(255, 0, 0))
				Catch ex As Exception
				End Try
				Try
					ObjMilestones.SetToolboxHorizontalConnectorProperty(mCriticalColorRow, "AfterStatusFillColor", RGB(255, 0, 0))
				Catch ex As Exception
				End Try
			Catch ex As Exception
				MPCWizFns.Logerrormessage("E1", "SetUpCriticalToolboxRow")
			End Try
		End If
	End Sub

	' Sets the toolbox vertical connector (7) used for critical path connectors:
	' solid type, line pattern 8, red.
	' Skipped when critical-path coloring is off (e.g. Status Colored Bar Chart projects).
	Public Sub SetUpCriticalConnector(ByVal ObjMilestones As Object)
		EnsureCriticalPathResolved()
		If mCriticalPathOn Then
			Try
				With ObjMilestones
					.SetToolboxVerticalConnectorProperty(CriticalConnector, "Type", 1)
					.SetToolboxVerticalConnectorProperty(CriticalConnector, "LinePattern", 8)
					.SetToolboxVerticalConnectorProperty(CriticalConnector, "Color", RGB(255, 0, 0))
				End With
			Catch ex As Exception
				MPCWizFns.Logerrormessage("E1", "SetUpCriticalConnector")
			End Try
		End If
	End Sub

	' Returns the start toolbox symbol number for the given color row number.
	' Each row occupies 2 symbols: row 1 starts at symbol 1, row 6 at symbol 11.
	Public Function StartSymbolForColorRow(ByVal row As Integer) As Integer
		' For example, row 30, the default critical color row, gives symbols 59 and 60; row 32
		' gives 63 and 64.
		Return (row - 1) * 2 + 1
	End Function

	''' <summary>
	''' Returns the color row after currentcolor. Rows 4, 5 and 8 are skipped, and anything above 29
	''' wraps to 1, so rows 30 to 32 are never returned. For example, 3 gives 6, 7 gives 9 and 29
	''' gives 1.
	''' </summary>
	Public Function NextColorRow(ByVal currentcolor As Integer, ByRef StartTBSymbol As Integer, ByRef FinishTBSymbol As Integer, ByRef Bar As Integer) As Integer

		' See if WOPR is called. IF used a diffrent sequence ov color rows for WOPR may be used.
		NextColorRow = currentcolor + 1
		If NextColorRow = 4 Then NextColorRow = 6
		If NextColorRow = 8 Then NextColorRow = 9
		' Should never reach this line of code but you never know.
		If NextColorRow > 29 Then NextColorRow = 1
		' The symbols come from currentcolor, not from the returned row, while Bar gets the
		' returned row. For example, currentcolor 3 gives symbols 5 and 6 and Bar 6.
		StartTBSymbol = (currentcolor - 1) * 2 + 1
		FinishTBSymbol = StartTBSymbol + 1
		Bar = NextColorRow

	End Function
End Module

' Loads schedule rows into the module-wide parallel arrays below, indexed by row. The rows come
' either from a Primavera P6 XML file (P6ReadIntoArrays) or from the XML reader exposed by the
' late-bound ObjMilestones object (Xmlreadfile). P6ReadIntoArrays flattens the P6 outline into
' rows 1..n, picks a start and finish date for each row, and then marks a WBS row critical only
' when all activities beneath it are critical. Both paths set XMLnumberoftasks and widen
' ProjectStartDate/ProjectFinishDate, then pass that range back through setstartandenddates. Row
' counts are capped at 4999 so every index stays within the arrays.
Option Explicit On

Imports System.IO
Imports BrasaFen.CommonFunctions
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCAltezo
Imports BrasaFen.MPCWizFns
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCMainLL
Imports BrasaFen.MPCSetFilesN2
Imports BrasaFen.MPCP6Xml


Partial Public Module MPCXml
	''' <summary>
	''' Arrays declared with (Maxsections) have upper bound 5000, so indices 0 to 5000 are valid;
	''' both readers stop at 4999 rows.
	''' </summary>
	Private ReadOnly Maxsections As Integer = 5000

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
	Private nsuccessors() As Integer
	Private fullpathindex() As Integer
	Private fullpath() As String
	Private fullpathonly() As String
	Private plannedfinishsymbolindex() As Integer
	Private fileindex As Integer
	Private ParentPath As String

	Public symbolcount As Integer

	Public xmlGlobalStartDate As String
	Public xmlGlobalFinishDate As String
	Public xmlGlobalTitle As String
	Public xmlGlobalStartTime As String
	Public xmlGlobalFinishTime As String
	Public xmlGlobalMinutesPerDay As String
	Public xmlGlobalDurationFormat As String
	Public xmlGlobalStatusDate As String
	Public xmlGlobalCurrentDate As String

	'-----------------------------------------------------------------------------------------
	'   Start of Tasks
	'-----------------------------------------------------------------------------------------
	Public xmlActualCost(Maxsections) As Double
	Public xmlActualDuration(Maxsections) As Double
	Public xmlActualFinishDate(Maxsections) As Date
	Public xmlActualFinishHour(Maxsections) As Integer
	Public xmlActualFinishMinute(Maxsections) As Integer
	Public xmlActualStartDate(Maxsections) As Date
	Public xmlActualStartHour(Maxsections) As Integer
	Public xmlActualStartMinute(Maxsections) As Integer
	Public xmlACWP(Maxsections) As Double
	Public xmlBaselineCost(Maxsections) As Double
	Public xmlBaselineFinishDate(Maxsections) As Date
	Public xmlBaselineFinishHour(Maxsections) As Integer
	Public xmlBaselineFinishMinute(Maxsections) As Integer
	Public xmlBaselineStartDate(Maxsections) As Date
	Public xmlBaselineStartMinute(Maxsections) As Integer
	Public xmlBaselineStartHour(Maxsections) As Integer
	Public xmlBaselineWork(Maxsections) As Double
	Public xmlWork(Maxsections) As Double
	Public xmlWorkVariance(Maxsections) As Double
	Public xmlBCWP(Maxsections) As Double
	Public xmlBCWS(Maxsections) As Double
	Public xmlCost(Maxsections) As Double
	Public xmlCV(Maxsections) As Double
	Public xmlEarlyFinishDate(Maxsections) As Date
	Public xmlEarlyFinishHour(Maxsections) As Integer
	Public xmlEarlyFinishMinute(Maxsections) As Integer
	Public xmlEarlyStartDate(Maxsections) As Date
	Public xmlEarlyStartHour(Maxsections) As Integer
	Public xmlEarlyStartMinute(Maxsections) As Integer
	Public xmlFinishDate(Maxsections) As Date
	Public xmlFinishHour(Maxsections) As Integer
	Public xmlFinishMinute(Maxsections) As Integer
	Public xmlFinishVariance(Maxsections) As Double
	Public xmlSV(Maxsections) As Double
	Public xmlFlag(Maxsections, 35) As String
	Public xmlISCritical(Maxsections) As Boolean
	Public xmlISMilestone(Maxsections) As Boolean
	Public xmlISsummary(Maxsections) As Boolean
	Public xmlLateFinishDate(Maxsections) As Date
	Public xmlLateFinishHour(Maxsections) As Integer
	Public xmlLateFinishMinute(Maxsections) As Integer
	Public xmlLateStartDate(Maxsections) As Date
	Public xmlLateStartHour(Maxsections) As Integer
	Public xmlLateStartMinute(Maxsections) As Integer
	Public xmlNumber(Maxsections, 40) As Double
	Public xmlPercentComplete(Maxsections) As Double
	Public xmlPercentWorkComplete(Maxsections) As Double
	Public xmlOutlineLevel(Maxsections) As Integer
	Public xmlPredecessorUniqueID(Maxsections) As String
	Public xmlPredecessorLinkType(Maxsections) As String
	Public xmlResourceInitials(Maxsections) As String
	Public xmlResourceNames(Maxsections) As String
	Public xmlText(Maxsections, 40) As String
	Public xmlUniqueID(Maxsections) As Long

	'  interpreted from milesxml.exe
	'--------------------------------
	Public xmlStartDate(Maxsections) As Date
	Public xmlstarthour(Maxsections) As Integer ' added for sub minute accuracy
	Public xmlstartminute(Maxsections) As Integer ' added for sub minute accuracy
	Public xmlDuration(Maxsections) As Double
	Public xmlTaskName(Maxsections) As String
	Public xmlWBS(Maxsections) As String

	Private UniqueID(5000) As String
	Private tagstring As String
	Private startSymbolText As String
	Private ReadOnly finishSymbolText As String
	Private ReadOnly startdate As String
	Private UniqueidstringXML As String
	Private ReadOnly msgstring As String
	Private ReadOnly taskcount As Integer
	Private milesdatestring As String
	Private tagstringstart As String
	Public XMLnumberoftasks As Integer
	Private ReadOnly diff As Integer

	' ----------------------------------------------------------------------------------
	' Task record number aligned with predecessor record number
	' ----------------------------------------------------------------------------------
	Public mXmlSuccOver5 As Integer
	Public mXmlSuccDropped As Integer

	Public Const XmlCriticalConnector = 7

	''' <summary>
	''' For each row P6ReadIntoArrays sets exactly one of these two, depending on whether the
	''' outline row is a WBS node or an activity; the other is left Nothing.
	''' </summary>
	Public P6RowActivity(Maxsections) As MPCP6Xml.P6Activity
	Public P6RowWbs(Maxsections) As MPCP6Xml.P6OutlineRow

	Public mXmlDetectedSchema As String = ""
	Public mXmlDeclaredSchema As String = ""
	Public mXmlDetectedPath As String = ""
	Public mXmlDetectMismatch As Boolean = False
	Public mXmlSuccNames As String = ""

	' P6 XML Functions
	'-------------------


	' We have to decide which date to use when creating a milestone.  For
	' milestones, start date equals end date.  The question is: which value
	' is preferred from among actual, early, etc...
	Private Function P6BestStart(ByVal a As MPCP6Xml.P6Activity, ByRef d As Date) As Boolean
		' Preference order is current start, then actual, planned and remaining early start; on
		' False, d is left as the caller passed it, so the result must be checked before d is
		' used.
		If a.HasStart Then
			d = a.StartDate
			P6BestStart = True
		ElseIf a.HasActualStart Then
			d = a.ActualStart
			P6BestStart = True
		ElseIf a.HasPlannedStart Then
			d = a.PlannedStart
			P6BestStart = True
		ElseIf a.HasRemEarlyStart Then
			d = a.RemainingEarlyStart
			P6BestStart = True
		Else
			P6BestStart = False
		End If
	End Function

	''' <summary>
	''' Same preference order as P6BestStart, applied to finish dates.
	''' </summary>
	Private Function P6BestFinish(ByVal a As MPCP6Xml.P6Activity, ByRef d As Date) As Boolean
		If a.HasFinish Then
			d = a.FinishDate
			P6BestFinish = True
		ElseIf a.HasActualFinish Then
			d = a.ActualFinish
			P6BestFinish = True
		ElseIf a.HasPlannedFinish Then
			d = a.PlannedFinish
			P6BestFinish = True
		ElseIf a.HasRemEarlyFinish Then
			d = a.RemainingEarlyFinish
			P6BestFinish = True
		Else
			P6BestFinish = False
		End If
	End Function
	''' <summary>
	''' Once bcanceltasks is true, whether set by the escape key here or elsewhere, every call runs
	''' the cancel cleanup.
	''' </summary>
	Public Sub PollCancel(ObjMilestones As Object)
		If Checkforescapekey(Nothing, ObjMilestones) Then
			bcanceltasks = True
		End If
		If bcanceltasks Then
			Cleanupwithcancelmessage(ObjMilestones)
		End If

	End Sub

	Public Sub P6ReadIntoArrays(ObjMilestones As Object)
		' P6Data is reused if already loaded; the file is only read when the file name is taken
		' from the registry setting here.
		If P6Data Is Nothing Then
			P6Data = ReadP6Xml(GetRegistrySetting("P6XMLFileName", ""))
		End If

		' On failure the LoadError text is shown in preference to the generic message, and
		' bcanceltasks is set so callers can stop.
		If P6Data Is Nothing OrElse Len(P6Data.LoadError) > 0 Then
			Dim m As String = "The P6 file could not be read."
			If P6Data IsNot Nothing AndAlso Len(P6Data.LoadError) > 0 Then
				m = P6Data.LoadError
			End If
			MPCWizMain.DoStandardMessageBox(m)
			CleanupAndEnd(Nothing, ObjMilestones)
			bcanceltasks = True
			Exit Sub
		End If

		P6Data = P6Data
		' Outline rows come back in list order; list item i-1 is stored at array index i, leaving
		' index 0 unused.
		Dim acts As List(Of P6OutlineRow) = BuildP6OutlineRows(P6Data)
		Dim n As Integer = acts.Count
		' Capping n at 4999 keeps i+1-style lookups and the later n+1 count within the bound of
		' 5000.
		If n > Maxsections - 1 Then
			n = Maxsections - 1
		End If
		' Sentinels: each date found narrows them, and both are replaced with Now if no row has
		' any date.
		Dim earliest As Date = Date.MaxValue
		Dim latest As Date = Date.MinValue

		For i As Integer = 1 To n
			Dim ra As P6OutlineRow = acts(i - 1)
			' Links, start, finish and baseline dates are cleared per row so a row from an
			' earlier load cannot keep them.
			P6RowActivity(i) = Nothing
			P6RowWbs(i) = Nothing
			xmlBaselineStartDate(i) = Nothing
			xmlBaselineFinishDate(i) = Nothing
			xmlStartDate(i) = Nothing
			xmlstarthour(i) = 0
			xmlstartminute(i) = 0
			xmlFinishDate(i) = Nothing
			xmlFinishHour(i) = 0
			xmlFinishMinute(i) = 0
			If ra.IsWbs Then
				P6RowWbs(i) = ra
				' Trim drops the separator when the code is empty, e.g. Code "" and Name "Design"
				' gives "Design".
				xmlTaskName(i) = Trim(ra.Wbs.Code & " " & ra.Wbs.Name)
				xmlUniqueID(i) = ra.Wbs.ObjectId
				xmlOutlineLevel(i) = ra.Level
				xmlISsummary(i) = True
				xmlISMilestone(i) = False
				xmlISCritical(i) = False
				xmlPercentComplete(i) = 0
				' A single space marks a row with no predecessors, for both the ID list and the
				' link type.
				xmlPredecessorUniqueID(i) = " "
				xmlPredecessorLinkType(i) = " "

				' Span starts and finishes both feed earliest and latest, so a finish can set the
				' project start if it precedes every start.
				If ra.HasSpanStart Then
					xmlStartDate(i) = ra.SpanStart
					xmlstarthour(i) = ra.SpanStart.Hour
					xmlstartminute(i) = ra.SpanStart.Minute
					If ra.SpanStart < earliest Then
						earliest = ra.SpanStart
					End If
					If ra.SpanStart > latest Then
						latest = ra.SpanStart
					End If
				End If

				If ra.HasSpanFinish Then
					xmlFinishDate(i) = ra.SpanFinish
					xmlFinishHour(i) = ra.SpanFinish.Hour
					xmlFinishMinute(i) = ra.SpanFinish.Minute
					If ra.SpanFinish < earliest Then
						earliest = ra.SpanFinish
					End If
					If ra.SpanFinish > latest Then
						latest = ra.SpanFinish
					End If
				End If
			Else
				Dim rt As P6Activity = ra.Act
				P6RowActivity(i) = rt
				xmlTaskName(i) = rt.Name
				xmlUniqueID(i) = rt.ObjectId
				xmlOutlineLevel(i) = ra.Level
				xmlISsummary(i) = False
				' Case-insensitive substring test, so any Type containing "milestone" marks the
				' row as a milestone.
				xmlISMilestone(i) = InStr(LCase(rt.Type), "milestone") > 0
				xmlISCritical(i) = P6ActivityIsCritical(rt)
				' Fraction scaled to percent, e.g. 0.25 becomes 25.
				xmlPercentComplete(i) = rt.PercentComplete * 100.0

				If rt.PredecessorObjectIds.Count > 0 Then
					' IDs are comma-joined, e.g. "101,102", and the link type is always "1"
					' whatever the P6 relationship type.
					xmlPredecessorUniqueID(i) = String.Join(",", rt.PredecessorObjectIds)
					xmlPredecessorLinkType(i) = "1"
				Else
					xmlPredecessorUniqueID(i) = " "
					xmlPredecessorLinkType(i) = " "
				End If

				Dim sok As Boolean
				Dim fok As Boolean
				Dim s As Date
				Dim f As Date
				sok = P6BestStart(rt, s)
				fok = P6BestFinish(rt, f)

				' Example: a milestone with only a finish of 5 March gets start 5 March as well;
				' if neither date exists both stay unset.
				If xmlISMilestone(i) Then
					' Don't let milestones have zero start or end.  It just
					' makes for a mess.  If it's a milestone and either the
					' start or the end is missing, set both to the other's
					' value.
					If Not sok Then
						If fok Then
							s = f
							sok = True
						End If
					End If
					If Not fok Then
						If sok Then
							f = s
							fok = True
						End If
					End If
				End If

				If sok Then
					xmlStartDate(i) = s
					xmlstarthour(i) = s.Hour
					xmlstartminute(i) = s.Minute
					If s < earliest Then
						earliest = s
					End If
					If s > latest Then
						latest = s
					End If
				End If

				If fok Then
					xmlFinishDate(i) = f
					xmlFinishHour(i) = f.Hour
					xmlFinishMinute(i) = f.Minute
					If f < earliest Then
						earliest = f
					End If
					If f > latest Then
						latest = f
					End If
				End If

				' Baseline hour and minute are written only when the baseline date exists; only
				' the baseline dates are cleared at the top of the loop.
				If rt.HasBaselineStart Then
					xmlBaselineStartDate(i) = rt.BaselineStart
					xmlBaselineStartHour(i) = rt.BaselineStart.Hour
					xmlBaselineStartMinute(i) = rt.BaselineStart.Minute
				End If

				If rt.HasBaselineFinish Then
					xmlBaselineFinishDate(i) = rt.BaselineFinish
					xmlBaselineFinishHour(i) = rt.BaselineFinish.Hour
					xmlBaselineFinishMinute(i) = rt.BaselineFinish.Minute
				End If

			End If
		Next i

		'  propagate critical data to WBS items
		'  (if all critical then critical)
		For i As Integer = 1 To n
			' Scans the rows after this WBS row until one at the same or shallower level ends its
			' subtree. Only activity rows count, including those under nested WBS rows, and the
			' scan stops at the first non-critical one. Example: WBS level 1, critical activity
			' level 2, WBS level 2, non-critical activity level 3 gives not critical. A WBS with
			' no activities beneath it is marked not critical.
			If acts(i - 1).IsWbs Then
				Dim pl As Integer = acts(i - 1).Level
				Dim foundone As Boolean = False
				Dim allcrit As Boolean = True
				For j As Integer = i + 1 To n
					If acts(j - 1).Level <= pl Then
						Exit For
					ElseIf Not acts(j - 1).IsWbs Then
						foundone = True
						If Not xmlISCritical(j) Then
							allcrit = False
							Exit For
						End If
					End If
				Next j

				If Not foundone Then
					xmlISCritical(i) = False
				Else
					xmlISCritical(i) = allcrit
				End If
			End If
		Next i


		' One more than the highest filled index, so rows 1 to XMLnumberoftasks-1 hold data; e.g.
		' 3 rows gives 4.
		XMLnumberoftasks = n + 1

		If earliest = Date.MaxValue Then
			earliest = Now()
		End If

		If latest = Date.MinValue Then
			latest = Now()
		End If

		' earliest and latest were gathered from starts and finishes alike across all rows.
		ProjectStartDate = earliest
		ProjectFinishDate = latest

		' Dates are stored into String fields here by implicit conversion, so their text follows
		' the current culture's date format.
		xmlGlobalStartDate = earliest
		xmlGlobalFinishDate = latest
		xmlGlobalTitle = P6Data.ProjectName

		' The late-bound call's exceptions are discarded, so a host without this member does not
		' stop the load.
		Try
			ObjMilestones.setstartandenddates(ProjectStartDate, ProjectFinishDate)
		Catch ex As Exception
		End Try
	End Sub

	Public Sub Xmlreadfile(ObjMilestones As Object)
		Dim task As Integer
		Dim iScheduleStartDate As Object
		' All later calls go late-bound through this alias of ObjMilestones.
		iScheduleStartDate = ObjMilestones
		GetDateFormat(ObjMilestones)


		Try
			MilesSetStatusMessage("Reading XML file.  This can take several minutes.  The status bar will display status as the file is being interpreted.", "", "", ObjMilestones)
			' A failure in the read or count is only logged; the global values below are still
			' requested.
			iScheduleStartDate.milesXMLReadFile()
			XMLnumberoftasks = SmartStringToInt(CStr(iScheduleStartDate.milesXMLGetNumberOfTasks), 10)
			Logthis("milesXMLReadFile returned; tasks = " & CStr(iScheduleStartDate.milesXMLGetNumberOfTasks) & "  title = " & CStr(iScheduleStartDate.MilesXMLGetGlobalTitle), "xmlreadfile", ObjMilestones)

		Catch EXT As Exception
			Logerrormessage("E1 " & EXT.Message, "xmlreadfile")
		End Try

		Try
			' These are read in sequence inside one Try, so an exception leaves every later global
			' unassigned.
			xmlGlobalStartDate = iScheduleStartDate.MilesXMLGetGlobalStartDate
			xmlGlobalFinishDate = iScheduleStartDate.MilesXMLGetGlobalFinishDate
			xmlGlobalTitle = iScheduleStartDate.MilesXMLGetGlobalTitle
			xmlGlobalStartTime = iScheduleStartDate.MilesXMLGetGlobalDefaultStartTime
			xmlGlobalFinishTime = iScheduleStartDate.MilesXMLGetGlobalDefaultFinishTime
			xmlGlobalMinutesPerDay = iScheduleStartDate.MilesXMLGetGlobalMinutesPerDay
			xmlGlobalDurationFormat = iScheduleStartDate.MilesXMLGetGlobalDurationFormat
			xmlGlobalStatusDate = iScheduleStartDate.MilesXMLGetGlobalStatusDate
			xmlGlobalCurrentDate = iScheduleStartDate.MilesXMLGetGlobalCurrentDate
			' The global date strings are converted implicitly back to dates for the project
			' range.
			ProjectStartDate = xmlGlobalStartDate
			ProjectFinishDate = xmlGlobalFinishDate
		Catch EXT As Exception
			Logerrormessage("Exception: " & EXT.Message, "MPCXml")
		End Try

		Try
			XMLnumberoftasks = SmartStringToInt(CStr(iScheduleStartDate.milesXMLGetNumberOfTasks), 10)
			' Same cap of 4999 rows as P6ReadIntoArrays, keeping indices within the arrays.
			If (XMLnumberoftasks > 4999) Then
				XMLnumberoftasks = 4999
			End If

			' DateDiff with "d" counts day boundaries, so a task that starts earlier on the same
			' day as ProjectStartDate does not move it; only an earlier calendar day, or a later
			' day for the finish, widens the range.
			For task = 2 To XMLnumberoftasks
				XMLGetFields(task, ObjMilestones)
				MilesSetStatusMessage("ESC to Cancel Task - " & CStr(task), "", "", ObjMilestones)

				If DateDiff("d", ProjectStartDate, xmlStartDate(task - 1)) < 0 Then
					ProjectStartDate = xmlStartDate(task - 1)
				End If

				If DateDiff("d", ProjectFinishDate, xmlFinishDate(task - 1)) > 0 Then
					ProjectFinishDate = xmlFinishDate(task - 1)
				End If
			Next task
			' The range widened by the loop is handed back to the host object.
			iScheduleStartDate.setstartandenddates(ProjectStartDate, ProjectFinishDate)
		Catch EXT As Exception
			Logerrormessage("Exception: " & EXT.Message, "MPCXml")
		End Try

		iScheduleStartDate = Nothing
	End Sub

End Module

' Places coded symbols and bars on a late-bound milestones chart object from Microsoft Project
' tasks. PutOutTasksCodedSymbolsAndBars drives the run: it clears every symbol already on each
' chart line, scans the tasks for the highest row number, marks that row with "x" in column 15,
' and then hands each task to PlaceCodedSymbolsAndBarsTask. PlaceCodedSymbolsAndBarsTask reads
' comma-separated symbol, type and row lists and places one symbol per entry. The methods share
' module-level state: the mCSB counters that feed the creation report, FNname for error logging,
' and the task title tables, which GetTitles must fill before GetTaskTitle can find any match.
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing
Imports MSProject = Microsoft.Office.Interop.MSProject

Partial Public Module MPCCodedSummary

	''' <summary>
	''' Linear search over the 1-based RowNames array, so slot 0 is never examined. Returns the
	''' first matching index, or 0 when nothing matches or nRowNames is below 1.
	''' </summary>
	Public Function GetRowIndex(ByRef RowName As String, ByRef RowNames() As String, ByRef nRowNames As Integer) As Integer
		FNname = "getrowindex"
		GetRowIndex = 0
		Try
			If nRowNames < 1 Then
				GetRowIndex = 0
				Exit Function
			End If
			Dim i As Integer
			For i = 1 To nRowNames
				If RowName = RowNames(i) Then
					GetRowIndex = i
					Exit Function
				End If
			Next i
		Catch ex As Exception
			Logerrormessage("E1", "getrowindex")
		End Try
	End Function
	''' <summary>
	''' Uses the line's current symbol count as the sequence number, so the properties land on the
	''' last symbol in the row. Inputs are ByRef, so the caller's variables get the clamped values
	''' back. Symcolor is passed through unchecked.
	''' </summary>
	Public Sub SETSYMPROPS(ByRef Row As Integer, ByRef Textpos As Integer, ByRef Datepos As Integer, ByRef Symsize As Double, ByRef Verticallevel As Integer, ByRef Symtype As Integer, ByRef Symcolor As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
		' called from setsymbolbarcomments and setsymbolbarcolors - for Codedstatusmarker
        FNname = "setsymprops"
        Try
            Dim ntasks As Integer
            With ObjMilestones
                'Check that there are not multiple symbols at this date, and then
                'Therefore we will be able to  finally use setsymbolproperty without sequence No
                ntasks = SmartStringToInt(CStr(.getnumberofsymbolsinline(Row)), 0)
                If Textpos < 1 Or Textpos > 13 Then Textpos = 1
                If Datepos < 1 Or Datepos > 13 Then Datepos = 1
                .setsymbolproperty(Row, ntasks, "SymbolTextposition", Textpos)
                ' Sizes outside 0.2 to 5 fall back to 1; for example, 7 becomes 1 and 0.5 is kept.
                If (Symsize < 0.2 Or Symsize > 5) Then
                    Symsize = 1
                End If
                .setsymbolproperty(Row, ntasks, "symbolsize", Symsize)
                If Symtype < 1 Or Symtype > 64 Then Symtype = 1
                .setsymbolproperty(Row, ntasks, "symboltype", Symtype)
                .setsymbolproperty(Row, ntasks, "symbolcolor", Symcolor)
                ' Levels outside -5 to 5 reset to 0 rather than being clipped to the nearest
                ' limit, so 6 becomes 0, not 5.
                If Verticallevel > 5 Then Verticallevel = 0
                If Verticallevel < -5 Then Verticallevel = 0
                .setsymbolproperty(Row, ntasks, "verticallevel2", Verticallevel)
            End With
        Catch ex As Exception
            Logerrormessage("E1", "setsymprops")
        End Try

    End Sub

	''' <summary>
	''' Builds the lookup tables that GetTaskTitle searches. The code list is stored trimmed and
	''' lowercased, and each integer in codedcolor is read as an ARGB value.
	''' </summary>
	Public Sub GetTitles()
		FNname = "GetTitles"

		Dim i As Integer
        For i = 1 To numberofcodedcodes
            Tasknamecolor(i) = Color.FromArgb(codedcolor(i))
			Tasknamecodelist(i) = Trim(LCase(codedcode(i)))
		Next i
        numberoftasknames = numberofcodedcodes
	End Sub
	''' <summary>
	''' Case-insensitive, trimmed match against the code list, where the first match wins. If
	''' nothing matches, the input is returned unchanged, so an unknown code acts as its own title.
	''' </summary>
	Public Function GetTaskTitle(ByRef types As String) As String
		FNname = "GetTaskTitle"

		Dim title As String
		title = types
		Dim i As Integer
		For i = 1 To numberoftasknames
			If Trim(LCase(types)) = Trim(LCase(Tasknamecodelist(i))) Then
				title = Trim(codedtitle(i))
				Exit For
			End If
		Next i
		GetTaskTitle = title
	End Function

    Public Sub milessetpercentcompletecodedsummary2(ByVal percentcomplete As Double, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Try
            FNname = "MilesSetPercentCompleteCodedSummary2"
            errortext = "percent complete"

            ' Values outside 0 to 100 are silently ignored. The target is the module-level
            ' currenttask, not a parameter.
            If percentcomplete >= 0 And percentcomplete <= 100 Then
                ObjMilestones.setpercentcomplete(currenttask, percentcomplete)
            End If
            Exit Sub

        Catch ex As Exception
            Logerrormessage("E1", "MilesSetPercentCompleteCodedSummary2")
        End Try
    End Sub

	Public Sub putouttaskcelltagsCodedSummary(ByRef currentrow As Integer, ByVal uniqueidstring As String, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
		FNname = "putouttaskcelltagsCodedSummary"

        TagRowCells(ObjMilestones, currentrow, uniqueidstring)
	End Sub


	''' <summary>
	''' Returns False for a missing task, for empty lists and whenever a symbol entry of 0 is
	''' reached. Symbols placed before that 0 stay on the chart.
	''' </summary>
	Public Function PlaceCodedSymbolsAndBarsTask(ByVal tsk As MSProject.Task, ByVal tagwithx As String, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object, Optional ByVal forcerow As Integer = 0) As Boolean
		If tsk Is Nothing Then
			PlaceCodedSymbolsAndBarsTask = False
			Exit Function
		End If

		Dim symbolsstring() As String
		symbolsstring = Split(GetTaskValue(tsk, codedsymbolsandbarsSymbology, ObjProject, ObjMilestones), ",")
		Dim maxis As Integer
		maxis = UBound(symbolsstring)
		' Counts tasks whose first symbol entry is not numeric, for the creation report.
		If maxis < 0 OrElse Not IsNumeric(symbolsstring(0)) Then
			mCSBNonNumericSym = mCSBNonNumericSym + 1
		End If
		Dim i As Integer
		If maxis >= 0 Then
			' Each non-numeric entry is replaced by the first entry when that one is numeric,
			' otherwise by "0". For example, "5,x,7" becomes 5,5,7, and "x,4" becomes 0,4, which
			' then stops at the first symbol.
			For i = 0 To maxis
				If Not IsNumeric(symbolsstring(i)) Then
					If IsNumeric(symbolsstring(0)) Then
						symbolsstring(i) = symbolsstring(0)
					Else
						symbolsstring(i) = "0"
					End If
				End If
			Next i
		End If
		Dim typestring() As String
		typestring = Split(GetTaskValue(tsk, codedsymbolsandbarsToolbox, ObjProject, ObjMilestones), ",")
		Dim maxit As Integer
		maxit = UBound(typestring)
		If maxit >= 0 Then
			For i = 0 To maxit
				If Not IsNumeric(typestring(i)) Then
					If IsNumeric(typestring(0)) Then
						typestring(i) = typestring(0)
					Else
						typestring(i) = "0"
					End If
				End If
			Next i
		End If
        Dim rowstring() As String = Split(GetTaskValue(tsk, codedsymbolsandbarsRowNumber, ObjProject, ObjMilestones), ",")
		' A forced row replaces the whole row list with that single row, so every symbol goes on
		' it.
		If forcerow > 0 Then
			ReDim rowstring(0)
			rowstring(0) = forcerow
		End If
		Dim maxir As Integer
		maxir = UBound(rowstring)
		If maxir >= 0 Then
			For i = 0 To maxir
				If Not IsNumeric(rowstring(i)) Then
					If IsNumeric(rowstring(0)) Then
						rowstring(i) = rowstring(0)
					Else
						rowstring(i) = "0"
					End If
				End If
			Next i
		End If
		Dim symboltype As Integer
		Dim typesymboltype As Integer
		Dim rownumber As Integer
		If maxir < 0 Then
			PlaceCodedSymbolsAndBarsTask = False
			Exit Function
		End If
		rownumber = CInt(rowstring(0))
		' Only the first row entry updates the min/max row statistics, and only when it is
		' positive.
		If rownumber >= 1 Then
			If mCSBMinRow = 0 OrElse rownumber < mCSBMinRow Then mCSBMinRow = rownumber
			If rownumber > mCSBMaxRow Then mCSBMaxRow = rownumber
		End If

		If maxis < 0 Then
			PlaceCodedSymbolsAndBarsTask = False
			Exit Function
		End If
		symboltype = CInt(symbolsstring(0))
        typesymboltype = CInt(typestring(0))
        Dim lastj As Integer
        For lastj = 0 To maxis
            symboltype = CInt(symbolsstring(lastj))
            If symboltype = 0 Then ' no further symbols or 0
                PlaceCodedSymbolsAndBarsTask = False
                Exit Function
            End If
            ' When the type list is shorter than the symbol list, the previous type carries over.
            ' A type of 0 or above 32 falls back to the first type, or to optimizedsymbology of
            ' the entry index when the first type is 0.
            If maxit >= lastj Then
                typesymboltype = CInt(typestring(lastj))
                If typesymboltype = 0 Or typesymboltype > 32 Then
                    If CInt(typestring(0)) = 0 Then
                        typesymboltype = Optimizedsymbology(lastj)
                    Else
                        typesymboltype = CInt(typestring(0))
                    End If
                End If
            End If
            ' A single-entry row list puts every symbol on that row. With several entries, a 0
            ' entry falls back to the first row when that row is positive. For example, symbols
            ' "3,4" with types "2" and rows "7" place both symbols on row 7 with type 2.
            If maxir > 0 AndAlso maxir >= lastj Then
                rownumber = CInt(rowstring(lastj))
                If rownumber = 0 AndAlso CInt(rowstring(0)) > 0 Then
                    rownumber = CInt(rowstring(0))
                End If
            End If
            PutOutSingleRowUsingNumberedSymbologyforCodedSymbolsAndBars(typesymboltype, tagwithx, symboltype, rownumber, tsk, ObjProject, ObjMilestones)
        Next lastj
        PlaceCodedSymbolsAndBarsTask = True
    End Function

    ''' <summary>
    ''' Resets the report counters, then works in order: clear the old symbols, find the highest
    ''' row, tag that row, place the symbols, and finish the chart. If no task is given a row of 1
    ''' or more, nothing is placed.
    ''' </summary>
    Public Sub PutOutTasksCodedSymbolsAndBars(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        codedoutlinebegin()
        'processes selected tsks to process resources
        'We can assume we are on the page that contains the data we want, and that the data will be there until transpo time
        'No new data is put on until transpo
        'However the cells tagged with x will not exist yet
        'We will return to the summarysheet and put the x's in when we do the creation of the summary
        'For the moment we can assume all data is present, and we are on the right page.
        FNname = "PutOutTasksCodedSymbolsAndBars"
        Dim currenttagsnumber As Integer, j As Integer
        Dim numberofsymbolstoremove As Integer
        Dim numberofcodedtasksplaced As Integer = 0

        Dim maxrownumber As Integer
        Dim i, k As Integer
        mCSBScanned = 0
        mCSBPlaced = 0
        mCSBNonNumericSym = 0
        mCSBMinRow = 0
        mCSBMaxRow = 0
        mCSBStatusIgnored = 0
        ' Falls back to the active selection only when the module-level tasks collection is not
        ' yet set.
        If tasks Is Nothing Then
            tasks = ObjProject.Application.ActiveSelection.Tasks
        End If
        With ObjMilestones
            currenttagsnumber = SmartStringToInt(CStr(.getnumberoflines), 10)
            Try

                ' Sets the page for each line before deleting its symbols. Deleting from the
                ' highest index down keeps the lower indices valid while symbols are removed.
                For j = 1 To currenttagsnumber
                    Setthecurrentpagefortask(j, ObjMilestones)
                    numberofsymbolstoremove = SmartStringToInt(CStr(.getnumberofsymbolsinline(j)), 0)
                    If numberofsymbolstoremove >= 1 Then 'This takes out anything put in before
                        For k = numberofsymbolstoremove To 1 Step -1
                            .deletesymbol(j, k)
                        Next k
                        .refreshtask(j)
                    End If
                Next j
            Catch ex As Exception
                Logerrormessage("E1", "PutOutTasksCodedSymbolsAndBars")
            End Try
            .setcurrentpage(1)
        End With
        maxrownumber = 0
        Dim totalss As Integer = CodedStatusCountOf(tasks)
        Dim doneks As Integer = 0
        CodedStatusBegin(totalss)
        Dim tskx As MSProject.Task
        ' First pass, used only to find the largest row number across all row lists. A row entry
        ' that fails CInt is logged as E2 and the scan moves on to the next task.
        For Each tskx In tasks
            doneks += 1
            CodedStatusUpdate(doneks, totalss, "Scanning task: ", ObjMilestones)
            If tskx Is Nothing Then Continue For
            ' A SelectionFlag longer than 3 characters switches on the per-task selection filter.
            If Len(SelectionFlag) > 3 And Not TaskSelectFlag(tskx) Then Continue For
            If tskx.Active = False Then Continue For
            If OutlineLevelExcludes(tskx, False) Then Continue For
            Try
                Dim symbolsstring() As String
                symbolsstring = Split(GetTaskValue(tskx, codedsymbolsandbarsRowNumber, ObjProject, ObjMilestones), ",")
                If UBound(symbolsstring) > -1 Then
                    Dim idx As Integer
                    For idx = 0 To UBound(symbolsstring)
                        i = CInt(symbolsstring(idx))
                        If i > maxrownumber Then maxrownumber = i
                    Next idx
                End If
            Catch ex As Exception
                Logerrormessage("E2", "PutOutTasksCodedSymbolsAndBars")
            End Try
        Next

        Dim tagwithx As String
        If maxrownumber >= 1 Then ' put x on last row
            ' The "x" in column 15 of the last used row marks where the placed data ends.
            ObjMilestones.putcell(maxrownumber, 15, "x")
            ObjMilestones.refresh()
            tagwithx = FixedUpText(projectrefreshvariable)
            Dim total As Integer = CodedStatusCountOf(tasks)
            Dim done As Integer = 0
            CodedStatusBegin(total)
            ' Second pass. It excludes by outline level with True instead of False, skips tasks
            ' with empty names, and counts every task that reaches placement in mCSBScanned.
            For Each tskx In tasks
                done += 1
                CodedStatusUpdate(done, total, "Task: ", ObjMilestones)
                If Len(SelectionFlag) > 3 And Not TaskSelectFlag(tskx) Then Continue For
                If tskx Is Nothing Then Continue For
                If tskx.Active = False Then Continue For
                If OutlineLevelExcludes(tskx, True) Then Continue For
                If Len(tskx.Name) < 1 Then Continue For ' have a summary task here
                mCSBScanned += 1
                If PlaceCodedSymbolsAndBarsTask(tskx, tagwithx, ObjProject, ObjMilestones) = True Then
                    numberofcodedtasksplaced = numberofcodedtasksplaced + 1
                End If
            Next
        End If
        ' Start and end dates are recalculated only when no custom coded template is in use.
        If IusingCustomCodedTemplate = 0 Then
            SetTheStartAndEndDatesAfterMakingSchedule(ObjProject, ObjMilestones)
        End If
        ObjMilestones.setmiscproperty("hidebaseline", 0)
        ObjMilestones.refresh()
        ObjMilestones.KeepScheduleOpen()
        mCSBPlaced = numberofcodedtasksplaced
        mLastBuildWasCoded = True
        ' A failure while building the report leaves an empty report instead of aborting the run.
        If GetShowCreationReportPref() Then
            Try
                mCreationReportText = BuildCodedSymbolsBarsReport()
            Catch
                mCreationReportText = ""
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Values from 1 to 32 are returned unchanged. Any other value, such as 0 or 40, matches no
    ''' listed case and ends in Case Else, which yields 1.
    ''' </summary>
    Public Function optimizedsymbology(ByVal symbologytype As Integer) As Integer
        Dim type As Integer
        type = symbologytype
        If (symbologytype < 1) Or (symbologytype > 32) Then
            Select Case symbologytype
                Case 1 : type = 1
                Case 2 : type = 1
                Case 3 : type = 1
                Case 4 : type = 1
                Case 5 : type = 3
                Case 6 : type = 4
                Case 7 : type = 5
                Case 8 : type = 3
                Case 9 : type = 6
                Case 10 : type = 7
                Case 11 : type = 9
                Case Else
                    type = 1
            End Select
        End If
        optimizedsymbology = type
    End Function

    ''' <summary>
    ''' Accepts a status date within 365 days before the task start and 365 days after the finish.
    ''' Missing or unparseable status dates, missing bounds on both sides, and any exception all
    ''' count as plausible. When only one bound is a date, only that side is checked. For example, a
    ''' status date 400 days before the start returns False, and one 300 days before returns True.
    ''' </summary>
    Public Function StatusDatePlausible(ByVal statusdate As Object, ByVal taskstart As Object, ByVal taskfinish As Object) As Boolean
        Try
            Dim s As String = Trim(CStr(statusdate) & "")
            If Len(s) < 1 OrElse Not IsDate(s) Then Return True
            Dim dv As Date = CDate(s)
            Dim lo As Date = Date.MinValue
            Dim hi As Date = Date.MaxValue
            If IsDate(taskstart) Then lo = CDate(taskstart).AddDays(-365)
            If IsDate(taskfinish) Then hi = CDate(taskfinish).AddDays(365)
            If lo = Date.MinValue AndAlso hi = Date.MaxValue Then Return True
            Return (dv >= lo AndAlso dv <= hi)
        Catch
            Return True
        End Try
    End Function


	''' <summary>
	''' Treats a field as a date field when its normalised name contains "date" or "finish"
	''' anywhere, so a name such as "finishdate" qualifies.
	''' </summary>
	Public Function Isstatusdatefield(ByVal statusfield As String) As Boolean
		FNname = "IsStatusDateField"

		Isstatusdatefield = False
        statusfield = FixedUpText(statusfield)
        If InStr(statusfield, "date") > 0 Or InStr(statusfield, "finish") > 0 Then Isstatusdatefield = True
	End Function

    ''' <summary>
    ''' Resets the progress counter and sets the step factor to the item total divided by 200, with
    ''' a floor of 1. For example, 1000 items give a factor of 5, and any total of 200 or fewer
    ''' gives 1.
    ''' </summary>
    Private Sub CodedStatusBegin(ByVal totalitems As Integer)

        CodedStatusNextOut = 0

        CodedStatusFactor = SmarterC1INT(totalitems / 200)


        If CodedStatusFactor < 1 Then CodedStatusFactor = 1


    End Sub

    '------------ helpers for report building -------------

End Module

' Groups the tasks of a Microsoft Project selection into rows by their code value, then hands
' those rows to a renderer chosen by ptemplatename. A pre-scan first marks which of the 200
' configured codes (codedcode) occur in any task, and these become the first rows, in configured
' order, with their titles, colours and symbology. The main pass then reads each eligible task's
' dates, column values and symbol texts into the shared row/slot arrays (row = code group, slot =
' nth task in that row). A code that matches no existing row starts a new row. Per-row date ranges
' are widened as tasks arrive, and the chosen renderer and the date-range recomputation read all
' of this shared state afterwards.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Threading
Imports Microsoft.VisualBasic
Imports Microsoft
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject

Partial Public Module MPCCodedSummary
	
	Public Sub PutOutTasksCoded(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
	
		' CodedOutlineBegin runs before the "codedoutlined" early exit, so it also runs for that
		' template.
		CodedOutlineBegin()
		
		
		' Indexed by configured code slot 1..200; True once any task's code matches that slot in
		' the pre-scan.
		Dim futuretaskfound(205) As Boolean
		Dim baselinestartdate As String
		Dim baselinefinishdate As String
		Dim Listindex As Integer
		Dim myvariant As String
		Dim w As Integer
		Dim rownumber As Integer
		
		Dim startdate As String
		Dim Finishdate As String
		Dim v As Integer
		Dim dura As Integer
		Dim durationdays As Integer
		Dim projfinishdate As String
		Dim projstartdate As String
		Dim finishtext1 As String
		Dim finishtext2 As String
		Dim finishtext3 As String
		Dim starttext1 As String
		Dim starttext2 As String
		Dim starttext3 As String
		Dim startnote As String
		Dim finishnote As String
		Dim actualfinishdate As String
		Dim uniqueid As String
		Dim Columnvalue(22) As String
		Dim columnindex As Integer
		Dim Maxsection As Integer
		MPCWizMain.FNname = "PutOutTasksCoded"
		Logthis("1", "PutOutTasksCoded", ObjMilestones)

		projstartdate = ""
		projfinishdate = ""
		' Loads the configured code table (codedcode, codedtitle, codedcolor and related arrays)
		' that the pre-scan and row setup read.
		CurrentCodesGetSet(1, ObjMilestones)
		' An existing tasks collection is reused; only when none is set does the method fall back
		' to the active selection's tasks.
		If tasks Is Nothing Then
			tasks = ObjProject.Application.ActiveSelection.Tasks
		End If
		
		' The outlined template has its own builder and skips all the grouping below.
		If ptemplatename = "codedoutlined" Then
			PutOutTasksCodedOutlined(ObjProject, ObjMilestones)
			Exit Sub
		End If
		
		Dim projectcolumn As Object = ObjMilestones
		Maxsection = Maxsections
		Projtask = 0
		FNname = "PutOutTasksCoded"
		
		Try 
			' The start accumulator is seeded with the project finish and the finish accumulator
			' with the project start, so the first real task start or finish replaces each seed
			' through the later CDate comparisons.
			projstartdate = ProjectFinishDate
			projfinishdate = ProjectStartDate
		Catch ex1 As System.Exception
			Logerrormessage("E1", "PutOutTasksCoded")
		End Try
		
		Logthis("2", "PutOutTasksCoded", ObjMilestones)
		
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		projectcolumn.setmiscproperty("ShowStatusDateLine", 0)
		' comparecodelength is the prefix length used to match codes. It defaults to 4 and is
		' range-checked before each use below.
		comparecodelength = Getregistrysettinginteger("comparecodelength", "4")
		' Names the task field read into Uniqueids for each task; it defaults to "uniqueid".
		projectrefreshvariable = Getregistrysetting("projectrefreshvariable", "uniqueid")
		Setcommonuniqueid(projectrefreshvariable)
		CodeFieldforDynamicRollup = Getregistrysetting("CodeFieldforDynamicRollup", "text1")
		GetTitles()
		bDebugMessages = True
		bDebugMessages = False
		
		' Row date ranges 1..29 are seeded inverted, with start = project finish and finish =
		' project start, for the same min/max reason as the project accumulators. Rows past 29
		' rely instead on the Nothing checks in the main loop.
		For columnindex = 1 To 29
			Rowstartdates(columnindex) = ProjectFinishDate
			Rowfinishdates(columnindex) = ProjectStartDate
		Next 
		' A column that is zero width and not flagged hidden has its tag cleared before the tag is
		' read into ColumnTypes, so it yields no per-task value later.
		For columnindex = 1 To 20
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			v = SmartStringToInt(CStr(projectcolumn.getcolumnproperty(columnindex, "hidden")), 0)
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn.getcolumnproperty(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Width = Smartstringtodouble(projectcolumn.getcolumnproperty(columnindex, "width"))
			If Width = 0 And v = 0 Then
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				projectcolumn.setcolumnproperty(columnindex, "ColumnTag", "")
			End If
			ColumnTypes(columnindex) = CStr(projectcolumn.getcolumnproperty(columnindex, "columntag"))
		Next columnindex
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		projectcolumn.setmiscproperty("IncludeShadingOnPrintsMetafiles", 1)
		Logthis("3", "PutOutTasksCoded", ObjMilestones)
		
		' These display settings apply to every template except the two symbols-and-bars variants,
		' and never to a custom template.
		If ptemplatename <> "codedsymbolsandbars" And ptemplatename <> "codedsymbolsandbars2" AndAlso WhichMain <> "customtemplate" Then
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			projectcolumn.setmiscproperty("ShowPageNumber", 0)
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			projectcolumn.setautomationdependencymode("off")
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			projectcolumn.setmiscproperty("DependencyMode", 0)
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			projectcolumn.setmiscproperty("UseOutlineLevelAttributes", 0)
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			projectcolumn.setconnectorfilltostatus("on")
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			projectcolumn.settoolboxsymbolproperty(1, "Special", "Normal")
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			projectcolumn.settoolboxsymbolproperty(2, "Special", "Normal")
			Select Case ptemplatename
				Case "dynamicrollup"
			End Select
			
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			projectcolumn.setfontstyle(2, 0, 8)
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			projectcolumn.settoolboxproperty("Combo", 7)
			' Symbol rows 1..64 get transparent text and date backgrounds.
			For columnindex = 1 To 64
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				projectcolumn.settoolboxsymbolproperty(columnindex, "TextBack", "Transparent")
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				projectcolumn.settoolboxsymbolproperty(columnindex, "DateBack", "Transparent")
			Next 
		End If
		
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		projectcolumn.ResetEscapeKey
		
		msgstringsub = " PutOutTasksdynamicrollup-2"
		Logthis("4 - Number of MS Project Tasks: " & tasks.Count, "PutOutTasksCoded", ObjMilestones)

		msgstringsub = " PutOutTaskscoded-3"
		msgstringsub = " PutOutTaskscoded-4"
		bcanceltasks = False
		Listmax = 0
		
		Tagthescheduledynamicrollup(ObjMilestones, majortypestring, ptemplatename, msprojectversion, projectrefreshvariable)
		msgstringsub = " PutOutTaskscoded-5"
		
		' Clears the found flags for slots 0..200; the array itself runs to 205.
		For Listindex = 0 To 200
			futuretaskfound(Listindex) = False
		Next 
		
		Dim taskIndex As Integer
		Try
			CodedStatusBegin(200)
			Dim _compareLen As Integer = comparecodelength
			' The prefix length must lie in 3..20, otherwise 20 is used. For example, a registry
			' value of 2 becomes 20, and so does a value of 25.
			If _compareLen < 3 Or _compareLen > 20 Then _compareLen = 20
			Dim filterCodes(200) As String
			For taskIndex = 1 To 200
				' Configured codes are normalised the same way as task codes below: trimmed,
				' lower-cased and with every space removed. For example, " AB 12 " becomes "ab12".
				filterCodes(taskIndex) = Replace(LCase(Trim(codedcode(taskIndex) & "")), " ", "")
			Next
			Dim statusPass As Integer = 0
			For Each foundtask As Microsoft.Office.Interop.MSProject.Task In tasks
				If foundtask Is Nothing Then Continue For
				statusPass += 1
				' The status display is refreshed only on every 25th task to limit updates during
				' the pre-scan.
				If statusPass Mod 25 = 0 Then CodedStatusUpdate(statusPass, SmarterC1INT(tasks.Count), "Matching codes, task: ", ObjMilestones)
				Dim fullCodeVal As String = ""
				Try
					' A task whose code lookup throws is treated as having no code and is skipped.
					fullCodeVal = Replace(LCase(Trim(CodeValueForTask(foundtask, ObjProject, ObjMilestones) & "")), " ", "")
				Catch eStatusCode As System.Exception
					fullCodeVal = ""
				End Try
				If Len(fullCodeVal) < 1 Then Continue For
				Dim compareCode As String = fullCodeVal
				' With a prefix length of 4, a task code "ab12x" gives compareCode "ab12". The
				' code then matches a configured "ab12x" in full or a configured "ab12" by prefix.
				If _compareLen < Len(compareCode) Then compareCode = Left(compareCode, _compareLen)
				For taskIndex = 1 To 200
					' Slots already marked are not tested again, so each configured code is marked
					' at most once whatever the number of matching tasks.
					If futuretaskfound(taskIndex) Then Continue For
					If Len(filterCodes(taskIndex)) < 1 Then Continue For
					If fullCodeVal = filterCodes(taskIndex) OrElse compareCode = filterCodes(taskIndex) Then
						futuretaskfound(taskIndex) = True
					End If
				Next
			Next
		Catch ex2 As System.Exception
			Logerrormessage("E5", "PutOutTasksCoded")
		End Try
		
		Listmax = 0
		' Builds the first rows from the configured codes that matched some task, keeping
		' configured order. For example, if slots 3 and 7 matched, they become rows 1 and 2.
		For taskIndex = 1 To 200
			' The trimmed code is kept with its spaces for use as the row title when the slot has
			' no title of its own.
			Dim codedcodeoriginal As String = Trim(codedcode(taskIndex) & "")
			' Strips spaces from the shared codedcode entry itself, so later readers of codedcode
			' see the space-free form.
			codedcode(taskIndex) = Replace(codedcode(taskIndex), " ", "")
			If Len(codedcode(taskIndex)) > 0 Then
				If futuretaskfound(taskIndex) Then
					Listmax = Listmax + 1
					CodedTypes(Listmax) = LCase(codedcode(taskIndex))
					Sectiontitles(Listmax) = If(Len(Trim(codedtitle(taskIndex) & "")) > 0, codedtitle(taskIndex), codedcodeoriginal)
					
					' codedcolor holds a packed ARGB integer, which FromArgb unpacks into the row
					' colour.
					Sectioncolors(Listmax) = Color.FromArgb(codedcolor(taskIndex))
					Sectionsymbology(Listmax) = codedsymbology(taskIndex)
					SectionMilestonestoolboxRow(Listmax) = codedtoolboxrow(taskIndex)
					SectionMilestonesRow(listmax) = codedmilestonesrow(taskIndex)
				End If
			End If
		Next
		' Only these preset rows are zeroed here; a row appended in the main loop is zeroed when
		' it is created.
		If Listmax > 0 Then
			For w = 1 To Listmax
				Numberofmilestones(w) = 0
			Next w
		End If
		
		
		Logthis("5", "PutOutTasksCoded", ObjMilestones)
		Dim countOfTasks As Integer = CodedStatusCountOf(tasks)
		CodedStatusBegin(countOfTasks)
		
		For Each MSTask As Microsoft.Office.Interop.MSProject.Task In tasks
			' The empty branches act as skip filters: missing tasks, tasks rejected by
			' TaskSelectFlag when SelectionFlag is longer than three characters, inactive tasks
			' and tasks excluded by outline level are passed over.
			If MSTask Is Nothing Then
			ElseIf (Len(SelectionFlag) > 3) And (TaskSelectFlag(MSTask) = False) Then 
			ElseIf MSTask.Active = False Then 
			ElseIf OutlineLevelExcludes(MSTask, True) Then
			Else
				Projtask = Projtask + 1
				CodedStatusUpdate(Projtask, countOfTasks, "Task: ", ObjMilestones)
				msgstringsub = " PutOutTaskscoded-6, task: " & Projtask
				' Escape leaves the method at once, so the renderer dispatch, the DependencyMode
				' reset and the creation report below do not run.
				If Checkforescapekey(ObjProject, ObjMilestones) Then
					Exit Sub
				End If
				
				msgstringsub = " PutOutTaskscoded-7, task: " & Projtask
				startdate = MSTask.Start
				' Column values are gathered before the task's row is known. They are copied into
				' ColumnData only after a row is found or created at SetRows.
				For columnindex = 1 To 20
					Try
						If ColumnTypes(columnindex) Is Nothing Then
						Else
							myvariant = GetTaskValue(MSTask, ColumnTypes(columnindex), ObjProject, ObjMilestones)
							Columnvalue(columnindex) = myvariant
						End If
						y = columnindex
					Catch ex1 As System.Exception
						Logerrormessage("E1", "PutOutTasksCoded")
					End Try
				Next columnindex
				
				
				' Dates are kept as strings and parsed with CDate only when the row and project
				' ranges are compared.
				Finishdate = MSTask.Finish
				baselinefinishdate = MSTask.BaselineFinish
				baselinestartdate = MSTask.BaselineStart
				Percentcomplete = MSTask.PercentComplete
				dura = MSTask.Duration
				baselinestartdate = CStr(MSTask.BaselineStart)
				
				msgstringsub = " PutOutTaskscoded-8, task: " & Projtask
				baselinefinishdate = CStr(MSTask.BaselineFinish)
				actualfinishdate = CStr(MSTask.ActualFinish)
				uniqueid = GetTaskValue(MSTask, projectrefreshvariable, ObjProject, ObjMilestones)
				
				msgstringsub = " PutOutTaskscoded-9, task: " & Projtask
				finishtext1 = Getformattedsymbolornotetext(MSTask, FinishSymbolTextLine1, ObjProject, ObjMilestones)
				finishtext2 = Getformattedsymbolornotetext(MSTask, FinishSymbolTextLine2, ObjProject, ObjMilestones)
				finishtext3 = Getformattedsymbolornotetext(MSTask, FinishSymbolTextLine3, ObjProject, ObjMilestones)
				
				starttext1 = Getformattedsymbolornotetext(MSTask, StartSymbolTextLine1, ObjProject, ObjMilestones)
				starttext2 = Getformattedsymbolornotetext(MSTask, StartSymbolTextLine2, ObjProject, ObjMilestones)
				starttext3 = Getformattedsymbolornotetext(MSTask, StartSymbolTextLine3, ObjProject, ObjMilestones)
				startnote = Getformattedsymbolornotetext(MSTask, StartSymbolNoteField, ObjProject, ObjMilestones)
				finishnote = Getformattedsymbolornotetext(MSTask, FinishSymbolNoteField, ObjProject, ObjMilestones)
				' Appending "" turns a missing code into an empty string. The raw, case-preserving
				' text is also kept for the title of a new row.
				Dim rawCodeText As String = CodeValueForTask(MSTask, ObjProject, ObjMilestones) & ""
				Fullcodetext = LCase(rawCodeText)
				
				' These copies in shared variables are what SymbolText and SymbolNote2 store for
				' the task.
				FinishSymbolNoteString = Getformattedsymbolornotetext(MSTask, FinishSymbolNoteField, ObjProject, ObjMilestones)
				SymText = Getformattedsymbolornotetext(MSTask, FinishSymbolTextLine1, ObjProject, ObjMilestones)
				' This range check uses 20 as its fallback, the same as the pre-scan. Here a
				' length outside 3..20 compares the first 20 characters.
				If CompareCodeLength < 3 Or CompareCodeLength > 20 Then
					CompareCodeLength = 20
				End If
				' Unlike the pre-scan, Fullcodetext still holds its spaces, so spaces count toward
				' the prefix. With a prefix length of 4, "ab 12" gives CodeText "ab 1", which
				' compares as "ab1".
				CodeLen = Len(Fullcodetext)
				
				If (CompareCodeLength < CodeLen) Then
					CodeText = Left(Fullcodetext, CompareCodeLength)
				Else
					CodeText = Fullcodetext
				End If
				
				Logthis("6", "PutOutTasksCoded", ObjMilestones)
				
				msgstringsub = " PutOutTaskscoded-10, task: " & Projtask
				' A task with no code is not placed in any row, even though Projtask has already
				' counted it.
				If IsBlank(CodeText) OrElse CodeText = "" Then
					GoTo NextTask
				End If
				If (Listmax > 0) Then
					' Rows are tested in order and the first match wins, either on the full code
					' or on the prefix, with spaces ignored on both sides.
					For w = 1 To Listmax
						
						rownumber = w
						
						If IsBlank(CodeText) OrElse CodeText = "" Then
							GoTo NextTask
						Else
							
							
							Logthis("3 - comparing: " & LCase(CodeText) & " and: " & LCase(CodedTypes(w)), "PutOutTasksCoded", ObjMilestones)
							If Replace(LCase(Fullcodetext), " ", "") = Replace(LCase(CodedTypes(w)), " ", "") Then
								GoTo SetRows
							ElseIf Replace(LCase(CodeText), " ", "") = Replace(LCase(CodedTypes(w)), " ", "") Then
								Logthis("4 - match", "PutOutTasksCoded", ObjMilestones)
								GoTo SetRows
							End If
						End If
						
					Next w
				End If
				' When no row matches, a new row is appended. Its title is the raw code, case
				' preserved, cut to the prefix length and trimmed, and CodedTypes keeps the
				' lower-cased prefix for matching later tasks.
				Listmax = Listmax + 1
				Sectiontitles(Listmax) = Trim(If(CompareCodeLength < Len(rawCodeText), Left(rawCodeText, CompareCodeLength), rawCodeText))
				
				CodedTypes(Listmax) = CodeText
				' This check runs after the increment, so the over-limit row index has already
				' been written to CodedTypes and Sectiontitles before the message is shown.
				If Listmax > Maxsection Then
					DoStandardMessageBox("Max number of sections(300) exceeded.  Please check your project coding.")
					CleanupAndEnd(ObjProject, ObjMilestones)
				End If
				
				
				msgstringsub = " PutOutTaskscoded-11, task: " & Projtask
				Logthis("5 - Finished Scanning, number of milestones rows: " & Listmax, "PutOutTasksCoded", ObjMilestones)
				Numberofmilestones(Listmax) = 0
				rownumber = Listmax
				
				
' On arrival, rownumber is either the matched row w or the new row Listmax.
SetRows: 
				' Increment milestone count
				Numberofmilestones(rownumber) = Numberofmilestones(rownumber) + 1
				' Each row holds at most 499 tasks. The 500th increments the count to 500, is
				' rolled back to 499 and is not stored.
				If Numberofmilestones(rownumber) > 499 Then
					Numberofmilestones(rownumber) = Numberofmilestones(rownumber) - 1
				Else
					msgstringsub = "task: " & Projtask
					
					' NMilestonexx is this task's 1-based slot within its row and is the second
					' index of every per-task array below.
					NMilestonexx = Numberofmilestones(rownumber)
					
					Dim colidx As Integer
					For colidx = 1 To 20
						Try
							If ColumnTypes(colidx) Is Nothing Then
							Else
								'UPGRADE_WARNING: Couldn't resolve default property of object ColumnData(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
								ColumnData(rownumber, NMilestonexx, colidx) = Columnvalue(colidx)
							End If
						Catch ex2 As System.Exception
							Logerrormessage("E2 - " & msgstringsub, "PutOutTasksCoded")
						End Try
					Next colidx
					
					Logthis("7", "PutOutTasksCoded", ObjMilestones)
					'UPGRADE_WARNING: Couldn't resolve default property of object finishtext1(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					FinishSymbolText1(rownumber, NMilestonexx) = finishtext1
					'UPGRADE_WARNING: Couldn't resolve default property of object finishtext2(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					FinishSymbolText2(rownumber, NMilestonexx) = finishtext2
					'UPGRADE_WARNING: Couldn't resolve default property of object finishtext3(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					FinishSymbolText3(rownumber, NMilestonexx) = finishtext3
					'UPGRADE_WARNING: Couldn't resolve default property of object starttext1(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					StartSymbolText1(rownumber, NMilestonexx) = starttext1
					'UPGRADE_WARNING: Couldn't resolve default property of object starttext2(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					StartSymbolText2(rownumber, NMilestonexx) = starttext2
					'UPGRADE_WARNING: Couldn't resolve default property of object starttext3(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					StartSymbolText3(rownumber, NMilestonexx) = starttext3
					'UPGRADE_WARNING: Couldn't resolve default property of object startnote(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					StartSymbolNote(rownumber, NMilestonexx) = startnote
					'UPGRADE_WARNING: Couldn't resolve default property of object finishnote(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					FinishSymbolNote(rownumber, NMilestonexx) = finishnote
					Finishdates(rownumber, NMilestonexx) = Finishdate
					FinishIconSym(rownumber, NMilestonexx) = IconSymbolForTask(MSTask, 0, ObjProject, ObjMilestones)
					Startdates(rownumber, NMilestonexx) = startdate
					Baselinefinishdates(rownumber, NMilestonexx) = baselinefinishdate
					Baselinestartdates(rownumber, NMilestonexx) = baselinestartdate
					'UPGRADE_WARNING: Couldn't resolve default property of object SymText. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					SymbolText(rownumber, NMilestonexx) = SymText
					SymbolNote2(rownumber, NMilestonexx) = FinishSymbolNoteString
					
					Actualfinishdates(rownumber, NMilestonexx) = actualfinishdate
					Uniqueids(rownumber, NMilestonexx) = uniqueid
					
					'UPGRADE_WARNING: Couldn't resolve default property of object ComputeDays3(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					durationdays = ComputeDays3(CDbl(dura), 1, 2, ObjProject, ObjMilestones)
					Durations(rownumber, NMilestonexx) = durationdays
					
					'UPGRADE_WARNING: Couldn't resolve default property of object Percentcomplete(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					Percentcompletes(rownumber, NMilestonexx) = Percentcomplete
					' Status toolbox rows are filled only when status bars are enabled for coded
					' charts.
					If mCodedStatusBars = True Then
						CodedStatusRow(rownumber, NMilestonexx) = StatusToolboxRowOf(GetTaskValue(MSTask, "status", ObjProject, ObjMilestones))
					End If
					Dayscomplete(rownumber, NMilestonexx) = durationdays * (Percentcomplete / 100)
					
					' The first task placed in a row sets its earliest finish; later tasks only
					' move it earlier.
					If Rowearliestfinishdates(rownumber) Is Nothing Then
						Rowearliestfinishdates(rownumber) = Finishdate
					End If
					' For rows past the 29 seeded ones, the first task's start becomes the row
					' start before the min comparison.
					If Rowstartdates(rownumber) Is Nothing Then
						Rowstartdates(rownumber) = startdate
					End If
					If CDate(startdate) < CDate(Rowstartdates(rownumber)) Then Rowstartdates(rownumber) = startdate
					
					msgstringsub = " PutOutTaskscoded-13, task: " & Projtask
					If Rowfinishdates(rownumber) Is Nothing Then
						Rowfinishdates(rownumber) = Finishdate
					End If
					' Row finish keeps the latest task finish, while Rowearliestfinishdates keeps
					' the earliest.
					If (CDate(Finishdate) > CDate(Rowfinishdates(rownumber))) Then Rowfinishdates(rownumber) = Finishdate
					If CDate(Finishdate) < CDate(Rowearliestfinishdates(rownumber)) Then Rowearliestfinishdates(rownumber) = Finishdate
					If CDate(startdate) < CDate(projstartdate) Then projstartdate = startdate
					If CDate(Finishdate) > CDate(projfinishdate) Then projfinishdate = Finishdate
					' Baseline ranges are collected only when project summary bars are on or for
					' the dynamic rollup template.
					If iAddProjectSummaryBars = 1 Or FixedUpText(ptemplatename) = "dynamicrollup" Then

						' A missing or "na" row baseline is replaced by this task's value, even if
						' that value is itself "na". A real date only replaces an existing one
						' when it is earlier.
						If Rowbaselinestartdates(rownumber) Is Nothing Or LCase(Rowbaselinestartdates(rownumber)) = "na" Then
							Rowbaselinestartdates(rownumber) = baselinestartdate
						ElseIf (Not baselinestartdate Is Nothing) AndAlso (LCase(baselinestartdate) <> "na") AndAlso (CDate(baselinestartdate) < CDate(Rowbaselinestartdates(rownumber))) Then 
							Rowbaselinestartdates(rownumber) = baselinestartdate
							' The project start is pulled earlier by a baseline only when that
							' baseline also moved the row start.
							If CDate(baselinestartdate) < CDate(projstartdate) Then
								projstartdate = baselinestartdate
							End If
						End If
						' This mirrors the start logic for finishes: an empty or "na" row value is
						' overwritten, and otherwise the later real baseline finish is kept.
						If Rowbaselinefinishdates(rownumber) Is Nothing Or LCase(Rowbaselinefinishdates(rownumber)) = "na" Then
							Rowbaselinefinishdates(rownumber) = baselinefinishdate
						ElseIf (Not baselinefinishdate Is Nothing) AndAlso (LCase(baselinefinishdate) <> "na") AndAlso (CDate(baselinefinishdate) > CDate(Rowbaselinefinishdates(rownumber))) Then 
							Rowbaselinefinishdates(rownumber) = baselinefinishdate
							If CDate(baselinefinishdate) > CDate(projfinishdate) Then
								projfinishdate = baselinefinishdate
							End If
						End If
						Logthis("8", "PutOutTasksCoded", ObjMilestones)
						' For dynamic rollup, a task whose baseline start and finish are both set
						' widens the row's actual range to cover its baseline dates as well.
						If FixedUpText(ptemplatename) = "dynamicrollup" Then
							If FixedUpText(baselinefinishdate) <> "na" And FixedUpText(baselinestartdate) <> "na" Then
								If (Not baselinefinishdate Is Nothing) And (CDate(baselinefinishdate) > CDate(Rowfinishdates(rownumber))) Then
									Rowfinishdates(rownumber) = baselinefinishdate
								End If
								If (Not baselinestartdate Is Nothing) And (CDate(baselinestartdate) < CDate(Rowstartdates(rownumber))) Then
									Rowstartdates(rownumber) = baselinestartdate
								End If
							End If
						End If
					End If
				End If
			End If
NextTask: 
			msgstringsub = " PutOutTaskscoded-14, task: " & Projtask
		Next MSTask
		' With no rows there is nothing to render. The jump still goes through the DependencyMode
		' reset and the creation report.
		If Listmax = 0 Then
			GoTo outtahere
		End If
		
		Logthis("9 - done scanning, ready to put out tasks, number of tasks: " & Listmax, "PutOutTasksCoded", ObjMilestones)

		' Symbols from any earlier build are cleared before the renderer draws the new rows.
		CustomCodedClearSymbols(ObjMilestones)
		' The template name selects the renderer. Each renderer reads the row arrays filled above,
		' and a template name not listed here renders nothing.
		Select Case FixedUpText(ptemplatename)
			Case "dynamicrollup"
				Call putouttasksdynamicrollup(ObjProject, ObjMilestones)
			Case "codedfinishdates", "codedstatusfinishdates"
				PutOutTasksCodedFinishDates(ObjProject, ObjMilestones)
			Case "codedfinishdates2"
				PutOutTasksCodedFinishDates2(ObjProject, ObjMilestones)
			Case "codedpresentationtimeline", "birdsonthewire"
				PutOutTaskscodedpresentationtimeline(ObjProject, ObjMilestones)
			Case "codedsymbolsandbars2"
				PutOutTasksCodedSymbolsAndBars2(ObjProject, ObjMilestones)
			Case "codedoutlined"
				PutOutTasksCodedOutlined(ObjProject, ObjMilestones)
			Case "codedganttbars"
				' Gantt colour bars are drawn with the baseline display turned off.
				iShowBaseline = 0
				PutOutTasksCodedGanttChartColorBars(ObjProject, ObjMilestones)
			Case "codedganttchart", "codedstatuscoloredbarchart"
				PutOutTasksCodedGanttChart(ObjProject, ObjMilestones)
			Case "codedsymbolswithslips"
				Call putouttaskscodedwithslips(ObjProject, ObjMilestones)
		End Select
		
		' After rendering, rows are trimmed and date ranges recomputed. Date headings are set only
		' when no custom coded template is in use.
		CustomCodedTrimRows(ObjMilestones)
		Logthis("10", "PutOutTasksCoded", ObjMilestones)
		RecomputeDateRanges(ObjMilestones)
		If IusingCustomCodedTemplate = 0 Then
			SetDateHeadingsNew(ObjProject, ObjMilestones)
		End If
		
outtahere: 
		errortext = "DynRollup setmiscp depmode"
'UPGRADE_WARNING: Couldn't resolve default property of object projectcolumn. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		projectcolumn.setmiscproperty("DependencyMode", 0)
		' Records that the last build used the coded path, for readers of this flag elsewhere.
		mLastBuildWasCoded = True
		If GetShowCreationReportPref() Then
			Try
				' A failure while building the creation report leaves an empty report instead of
				' stopping the build.
				mCreationReportText = BuildCodedCreationReport(ObjProject, ObjMilestones)
			Catch ex3 As System.Exception
				mCreationReportText = ""
			End Try
		End If
		projectcolumn = Nothing
	
	End Sub
	
End Module

' Holds shared refresh state in module-level fields and fills it in two steps: getrefreshoptions
' zeroes the per-run change counters and loads option flags and field names from stored settings,
' and GetMasterRefreshList parses a multi-file refresh string into parallel nickname and file-name
' arrays. Both methods write the public fields directly, so other code reads their results from
' the module rather than from return values. GetMasterRefreshList needs NicknamesonSchedule and
' nNicknamesonSchedule filled before it runs, because it checks the parsed nicknames against them.
' It returns the count of "||||" separators found, or zero when the string is short, the schedule
' has no nicknames, or none match.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Partial Public Module MPCRefreshMain
	
	Public iLeaveSchedulesOpen As Integer
	Public iReportInactiveTasks As Integer
	Public nTasksAppended As Integer
	Public AppendSymbologyRowNumberfield As String
	Public AppendFlag As String
	Public iAppendMergeMode As Integer
	Public IAppendAllTasks As Integer
	Public currentuniqueid As String
	Public currentrefreshdatetype As String
	Public currentsymtxt1 As String
	Public currentsymtxt2 As String
	Public currentsymtxt3 As String
	Public currentsymnote As String
	Public iAresymbolstaggedwithNickname As Integer
	Public iScanofScheduleshowsnicknames As Integer
	Public iProjectServerList As Integer
	Public bDoesThisFileHaveNicknames As Boolean
	Public iReportProjectTasksNotMatched As Integer
	Public HighlightObsoleteMilestones As Integer
	Public iRefreshOnlyVisibleTasks As Integer
	Public iReportTasksNotTagged As Integer
	Public tempflagval As Integer
	Public refreshSymbolTexttype As Integer
	Public refreshsymbolnotetype As Integer
	Public bthisSymbolTextChanged As Boolean
	Public numberofSymbolTextChanges As Integer
	Public npercentchanged As Integer
	Public nUnmatchedSymbols As Integer
	Public nTextStartSymbols As Integer
	Public nTextFinishSymbols As Integer
	Public nTextOtherSymbols As Integer
	Public refreshstringxxx As String
	Public chartcreationversion As Integer
	Public MakeReport As Integer
	Public refreshsplitinfo() As String
	Public constraintvar As String
	Public constraintdatedate As String
	Public ConstraintType As Integer
	Public filenumber As Integer
	Public refreshoutputstring As String
	Public SetIndividualPercentComplete As Integer
	Public bSomesymbolswrongtype As Boolean
	Public refreshsymbolnotes As Integer
	Public iRefreshSymbolText As Integer
	Public dateschanged As Integer
	Public RefreshPC As Integer
	Public RefreshDependentSymbols As Integer
	Public RefreshAllColumns As Integer
	Public ResetDates As Integer
	Public refreshfilename As String
	Public iReportExceptions As Integer
	Public AppendNewTasks As Integer
	Public nNicknamesonSchedule As Integer
	Public bAnyNicknamesmatch As Boolean
	Private refreshreportProjectID As String
	Private thissymbolnickname As String
	Private refreshreportlastUniqueID As String
	Private bdynamicrollup As Boolean
	Private tsk As MSProject.Task
	Private numberofrefreshfiles As Integer
	Public currentrefreshnickname As String
	Private obsoletesymbolindex As Integer
	Private multiNsymbolsChanged As Integer
	''' <summary>
	''' Per-task change flags with indices 0 through 10000.
	''' </summary>
	Public bThisTaskChanged(10000) As Boolean
	Public iAppendSymbologyMode As Integer = 1
	Public AppendSymbologyField As String = "number2"
	Public AppendToolboxRowField As String = "number3"
	''' <summary>
	''' Zero means no replacement symbol; getrefreshoptions keeps this within 1 to 64 or resets it
	''' to zero.
	''' </summary>
	Public ObsoleteNewSymbol As Integer = 0
	''' <summary>
	''' Read with 1-based indices up to nNicknamesonSchedule by GetMasterRefreshList, although the
	''' array holds indices 0 through 100.
	''' </summary>
	Public NicknamesonSchedule(100) As String
	''' <summary>
	''' Parallel to refreshmultinicknames: the same index holds the file name and nickname parsed
	''' from one refresh-list segment, and a segment index above 100 raises an index error that the
	''' Catch in GetMasterRefreshList logs.
	''' </summary>
	Public refreshmultifilenames(100) As String
	Public refreshmultinicknames(100) As String
	Private ReadOnly symboltypes As Boolean() = New Boolean(65) {}
	
	''' <summary>
	''' Zeroes the per-run counters, then loads each option from stored settings. RefreshAllColumns,
	''' iRefreshSymbolText, ResetDates and highlightchangeddates are read twice from the same keys,
	''' so the later read is the value that stays.
	''' </summary>
	Public Sub getrefreshoptions()
		
		dateschanged = 0
		numberofSymbolTextChanges = 0
		npercentchanged = 0
		nUnmatchedSymbols = 0
		nTextStartSymbols = 0
		nTextFinishSymbols = 0
		nTextOtherSymbols = 0
		iReportInactiveTasks = Getregistrysettinginteger("iReportInactiveTasks", CStr(0))
		iLeaveSchedulesOpen = Getregistrysettinginteger("iLeaveSchedulesOpen", CStr(0))
		MPCMain.ProjectInterfaceType = Getregistrysetting("projectinterfacetype", "build")
		refreshsymbolnotes = CInt(Getregistrysetting("refreshnotes", CStr(0)))
		iRefreshSymbolText = CInt(Getregistrysetting("iRefreshSymbolText", CStr(0)))
		ResetDates = CInt(Getregistrysetting("ResetDates", CStr(0)))
		RefreshAllColumns = CInt(Getregistrysetting("RefreshAllColumns", CStr(0)))
		AppendNewTasks = CInt(Getregistrysetting("iAppendTasks", CStr(0)))
		MPCWizMain.icriticaltasksRed = CInt(Getregistrysetting("icriticaltasksred", CStr(0)))
		' The stored value is overwritten here, so icriticaltasksRed is always zero after this
		' method.
		MPCWizMain.icriticaltasksRed = 0
		iReportTasksNotTagged = CInt(Getregistrysetting("iReportRasksNotTagged", CStr(0)))
		SetIndividualPercentComplete = CInt(Getregistrysetting("SetIndividualPercentComplete", CStr(0)))
		MPCWizMain.highlightchangeddates = CInt(Getregistrysetting("highlightchangeddates", CStr(0)))
		' handleslips is read with fallback 1; a stored zero turns off changed-date highlighting
		' whatever highlightchangeddates holds.
		If CDbl(Getregistrysetting("handleslips", CStr(1))) = 0 Then
			MPCWizMain.highlightchangeddates = 0
		End If
		HighlightObsoleteMilestones = CInt(Getregistrysetting("highlightobsoletemilestones", CStr(0)))
		ObsoleteNewSymbol = CInt(Getregistrysetting("obsoletenewsymbol", CStr(0)))
		' Values outside 1 to 64 become 0: a stored 70 yields 0, while a stored 12 stays 12.
		If ObsoleteNewSymbol < 1 OrElse ObsoleteNewSymbol > 64 Then
			ObsoleteNewSymbol = 0
		End If
		RefreshPC = CInt(Getregistrysetting("RefreshPC", CStr(0)))
		LoadSlipSettings()
		MPCMain.IgnoreTimes = CInt(Getregistrysetting("IgnoreTimes", CStr(0)))
		' Multi-file refresh modes never append new tasks, which overrides the iAppendTasks value
		' read above.
		If MPCMain.ProjectInterfaceType = "refreshmulti" Or MPCMain.ProjectInterfaceType = "refreshmultipserver" Then
			AppendNewTasks = 0
		End If
		iReportProjectTasksNotMatched = CInt(Getregistrysetting("iReportProjectTasksNotMatched", CStr(0)))
		iRefreshOnlyVisibleTasks = CInt(Getregistrysetting("iRefreshOnlyVisibleTasks", CStr(0)))
		RefreshAllColumns = CInt(Getregistrysetting("RefreshAllColumns", CStr(0)))
		iRefreshSymbolText = CInt(Getregistrysetting("iRefreshSymbolText", CStr(0)))
		iReportExceptions = CInt(Getregistrysetting("iReportExceptions", CStr(0)))
		MPCWizMain.highlightchangeddates = CInt(Getregistrysetting("highlightchangeddates", CStr(0)))
		If CDbl(Getregistrysetting("handleslips", CStr(1))) = 0 Then
			MPCWizMain.highlightchangeddates = 0
		End If
		ResetDates = CInt(Getregistrysetting("ResetDates", CStr(0)))
		MPCWizMain.PercentCompleteField = Getregistrysetting("PercentCompleteField", "none")
		MPCWizMain.FinishSymbolTextLine1 = Getregistrysetting("FinishSymbolTextLine1", "none")
		MPCWizMain.FinishSymbolTextLine2 = Getregistrysetting("FinishSymbolTextLine2", "none")
		MPCWizMain.FinishSymbolTextLine3 = Getregistrysetting("FinishSymbolTextLine3", "none")
		MPCWizMain.StartSymbolTextLine1 = Getregistrysetting("StartSymbolTextLine1", "none")
		MPCWizMain.StartSymbolTextLine2 = Getregistrysetting("StartSymbolTextLine2", "none")
		MPCWizMain.StartSymbolTextLine3 = Getregistrysetting("StartSymbolTextLine3", "none")
		MPCWizMain.StartSymbolNoteField = Getregistrysetting("StartSymbolNoteField", "none")
		MPCWizMain.FinishSymbolNoteField = Getregistrysetting("FinishSymbolNoteField", "none")
		RefreshDependentSymbols = CInt(Getregistrysetting("RefreshDependentSymbols", CStr(0)))
		' The refresh key field, with fallback UniqueID, must be read before Setcommonuniqueid
		' receives it.
		MPCMain.projectrefreshvariable = Getregistrysetting("projectrefreshvariable", "UniqueID")
		Setcommonuniqueid(MPCMain.projectrefreshvariable)
		
	End Sub
	
	
	''' <summary>
	''' Besides the count, fills refreshmultinicknames, refreshmultifilenames and
	''' iProjectServerList; ObjMilestones is only passed on to the reporting and cleanup calls.
	''' </summary>
	Public Function GetMasterRefreshList(ByVal instring As String, ByVal ObjMilestones As Object) As Integer
		
		Dim iFileCount As Integer
		Dim k As Integer
		Dim indexShpt As Integer
		Dim iposcol, iposshpt As Integer
		Dim iproceed As Integer
		Dim refreshstring As String
		Dim refreshstringmsg As String
		Dim SplitString() As String
		
		Dim ilength As Integer
		Dim iAnyNicknamesMatch As Integer
		
		' False converts to 0, so the function starts out returning zero.
		GetMasterRefreshList = False
		
		' Strings under ten characters are treated as having no refresh list.
		If Len(instring) < 10 Then
			GetMasterRefreshList = 0
			Exit Function
		End If
		
		Try
			
			SplitString = Split(instring, "||||")
			' UBound counts separators, not segments: "a||||b||||c" splits into three segments and
			' gives 2.
			iFileCount = UBound(SplitString)
			GetMasterRefreshList = iFileCount
			If iFileCount < 1 Then
				WriteOutRefreshRecord("there is a problem with the file's refresh string", ObjMilestones)
                DoStandardMessageBox("there is a problem with the file's refresh string")
				CleanupAndEnd2(ObjMilestones)
			End If
			
			If ProjectInterfaceType = "refreshmultipserver" Then
				iProjectServerList = 1
			Else
				iProjectServerList = 0
			End If
			
			' A server list is also recognized by the marker SERVERL in the first segment,
			' whatever the interface type.
			If InStr(SplitString(0), "SERVERL") > 0 Then
				iProjectServerList = 1
			End If
			
			' In server-list mode the first segment is a header and is skipped, and the loop ends
			' at segment iFileCount-1, so the last segment is not parsed; each entry lands at the
			' same index as its segment.
			If iProjectServerList = 1 Then
				For k = 2 To iFileCount
					refreshstring = SplitString(k - 1)
					ilength = Len(refreshstring)
					' Segments have the form <nickname>path: for "<A>C:\x.mpp" iposcol is 3 and
					' the length 11, so the nickname "<A>" is stripped to "A" and the file name is
					' the last 8 characters, "C:\x.mpp". Without a ">" iposcol is 0, the nickname
					' is empty and the whole segment becomes the file name.
					iposcol = InStr(refreshstring, ">")
					indexShpt = ilength - iposcol
					refreshmultinicknames(k - 1) = Mid(refreshstring, 1, iposcol)
					refreshmultifilenames(k - 1) = Microsoft.VisualBasic.Right(refreshstring, indexShpt)
					refreshmultinicknames(k - 1) = Replace(refreshmultinicknames(k - 1), "<", "")
					refreshmultinicknames(k - 1) = Replace(refreshmultinicknames(k - 1), ">", "")
				Next k
			Else
				' Outside server-list mode every segment, including the first, is parsed the same
				' way.
				For k = 0 To iFileCount
					refreshstring = SplitString(k)
					ilength = Len(refreshstring)
					iposcol = InStr(refreshstring, ">")
					indexShpt = ilength - iposcol
					refreshmultinicknames(k) = Mid(refreshstring, 1, iposcol)
					refreshmultifilenames(k) = Microsoft.VisualBasic.Right(refreshstring, indexShpt)
					refreshmultinicknames(k) = Replace(refreshmultinicknames(k), "<", "")
					refreshmultinicknames(k) = Replace(refreshmultinicknames(k), ">", "")
				Next k
			End If
			bAnyNicknamesmatch = False
			' Without schedule nicknames no symbol can be tied to a listed file, so the message is
			' shown, stored under refreshreportstring, and zero returned.
			If nNicknamesonSchedule = 0 Then
				DoStandardMessageBox("This schedule has a refresh list but the symbols are not tagged with nicknames.")
				refreshoutputstring = "This schedule has a refresh list but the symbols are not tagged with nicknames."
				refreshstringxxx = refreshoutputstring
				Call Saveregistrysetting("refreshreportstring", refreshoutputstring)
				GetMasterRefreshList = 0
				Exit Function
			End If
			' Compares indices 0 through iFileCount case-insensitively against schedule nicknames
			' 1 through nNicknamesonSchedule; a single match sets the flag.
			For k = 0 To iFileCount
				For indexShpt = 1 To nNicknamesonSchedule
					If LCase(NicknamesonSchedule(indexShpt)) = LCase(refreshmultinicknames(k)) Then bAnyNicknamesmatch = True
				Next indexShpt
			Next k
			' Unlike the no-nickname case this does not exit early, but the return value is still
			' set to zero.
			If bAnyNicknamesmatch = False Then
				refreshoutputstring = "This schedule has a refresh list.  It has some symbols tagged with nicknames.  However, none of the symbol nicknames match nicknames on the refresh list."
				refreshstringxxx = refreshoutputstring
                DoStandardMessageBox(refreshoutputstring)
                Call Saveregistrysetting("refreshreportstring", refreshoutputstring)
				GetMasterRefreshList = 0
			End If
			
		Catch excep As Exception
			
			' Any exception, such as an index past 100 in the nickname arrays, is logged, and the
			' function returns whatever value was last assigned, which may be the separator count.
			Call Logerrormessage("E1", "GetMasterRefreshList")
		End Try
		
	End Function
End Module

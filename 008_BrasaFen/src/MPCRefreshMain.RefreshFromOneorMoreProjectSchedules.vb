' Refreshes a Milestones schedule from one or more Microsoft Project schedules. The source is
' either the project already open, a list of local MPP files, or a list of Project Server
' schedules. The module first scans the Milestones symbols for nicknames to decide whether a
' list-based refresh is required. Each source project is opened in turn and passed to
' RefreshASingleMilestonesSchedule. Afterwards an optional report lists tagged symbols that found
' no match, and the results go to the clipboard and a file. Logarithmic view is switched off for
' the run and restored at TheEnd, which the cancel paths also jump to.
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Partial Public Module MPCRefreshMain
    Sub RefreshFromOneorMoreProjectSchedules(ByVal ObjProject As MSProject.Project,
                                             ByVal ObjMilestones As Object)
        Dim X, Y, z, lLength, lLoc2, nRowWeAreOn As Integer
        Dim ObjProjectTemp As MSProject.Project
        Dim strFileName As String
        Dim ProjectFileName As String
        Dim l As Integer
        Dim strTemp, StrMessage As String
        Dim UnMatchedSymbolCount, MatchedSymbolCount As Integer
        ' Publishes both objects in shared MPCMain fields so other routines in the refresh can
        ' reach them without being passed them.
        MPCMain.CommonMilesObject = ObjMilestones
        MPCMain.CommonProjectObject = ObjProject
        GetCustomEnterpriseFieldsFromRegistry()
        MPCWizFns.Getdebuggingflag(ObjMilestones)
        ' Takes the next free VB file number into the shared filenumber for later file I/O.
        filenumber = FreeFile()
        MPCWizMain.formstatusformx.Show()
        MoveTheForm(MPCWizMain.formstatusformx)
        ' Unusedsymbol yields a toolbox symbol index kept in obsoletesymbolindex; a value above
        ' zero enables the obsolete-symbol setup below and is the fallback replacement type in the
        ' exception report.
        obsoletesymbolindex = Unusedsymbol(ObjMilestones)
        Writeoutdebugautomationint("4", ObjMilestones)
        MPCWizFns.Logthis2("---------------Begin Refresh----------------", ObjMilestones)
        ' Reset before the scan, so a file is treated as single-project unless at least one
        ' nicknamed symbol turns up.
        bDoesThisFileHaveNicknames = False ' default - not a multiproject file
        lLength = ObjMilestones.getnumberoflines()
        ' bug 3561 allow refresh of selected column of cells
        ' check for nicknames first - if any, this file cannot be refreshed traditionally
        ' must use multiproject method
        UnMatchedSymbolCount = 0
        MatchedSymbolCount = 0
        Try
            ' Walks every symbol on every line; one nicknamed symbol is enough to force a
            ' list-based refresh.
            For X = 1 To lLength
                LLoc2 = ObjMilestones.getnumberofsymbolsinline(X)
                For Y = 1 To LLoc2
                    If Checksymbolfornickname(X, Y, ObjMilestones) = 1 Then
                        bDoesThisFileHaveNicknames = True
                        ' Only overrides an interface type that does not already mention "multi".
                        ' For example, "refresh" becomes "refreshmulti", while
                        ' "refreshmultipserver" keeps its Project Server setting.
                        If InStr(ProjectInterfaceType, "multi") = 0 Then ProjectInterfaceType = "refreshmulti"
                        MatchedSymbolCount = MatchedSymbolCount + 1
                    Else
                        UnMatchedSymbolCount = UnMatchedSymbolCount + 1
                    End If
                Next Y
            Next X
        Catch ex As Exception
            MPCWizFns.Logerrormessage("3", "MPCmilesrefreshmain")
        End Try
        Try
            ' Configures the toolbox symbol that will mark obsolete milestones: one type when
            ' highlighting is on and no separate replacement symbol is set, another when
            ' highlighting is off.
            If obsoletesymbolindex > 0 Then
                If HighlightObsoleteMilestones = 1 Then
                    If ObsoleteNewSymbol = 0 Then
                        ObjMilestones.settoolboxsymbolproperty(obsoletesymbolindex, "Type", 59)
                    End If
                Else
                    ObjMilestones.settoolboxsymbolproperty(obsoletesymbolindex, "type", 28)
                End If
            End If
        Catch ex As Exception
            MPCWizFns.Logerrormessage("1", "MPCmilesrefreshmain")
        End Try
        multiNsymbolsChanged = 0
        Try

            ' The original log view setting is remembered in iLogView so TheEnd can switch it back
            ' on after the refresh has run with logarithmic view off.
            iLogView = ObjMilestones.getlogarithmicview()
            If iLogView = 1 Then
                ObjMilestones.setlogarithmicview(0)
            End If
        Catch ex As Exception
            MPCWizFns.Logerrormessage("1.1", "MPCmilesrefreshmain")
        End Try
        StrMessage = " "
        ' Lowercased here so the Select Case below and every later comparison match regardless of
        ' how the type was stored.
        ProjectInterfaceType = LCase(ProjectInterfaceType)
        Select Case ProjectInterfaceType
            Case "refreshmulti"
                StrMessage = "Refreshing from a Project List with local Project files"
            Case "refreshmultipserver"
                StrMessage = "Refreshing from a Project List with Project Server files"
            Case "refresh"
                ' A plain "refresh" only gets a description when just visible tasks are refreshed;
                ' otherwise the message stays a single space.
                If iRefreshOnlyVisibleTasks = 1 Then
                    StrMessage = "Refreshing from a single local Project file, only visible Project tasks."
                End If
            Case "psrefresh"
                StrMessage = "Refreshing from a single Project Server file, only visible Project tasks."
        End Select
        WriteOutRefreshRecord(StrMessage, ObjMilestones)
        strTemp = "Refreshing with this uniqueID field: " & projectrefreshvariable
        WriteOutRefreshRecord(strTemp, ObjMilestones)
        ' bug 4092
        If ProjectInterfaceType = "refreshmulti" Or ProjectInterfaceType = "refreshmultipserver" Or bDoesThisFileHaveNicknames Then
            Try
                AppendNewTasks = 0
                ' GetMasterRefreshList returns how many entries the refresh list holds. The file
                ' names and nicknames are then read per file from refreshmultifilenames and
                ' refreshmultinicknames.
                numberofrefreshfiles = GetMasterRefreshList(ObjMilestones.GetProjectRefreshList(), ObjMilestones)
                MPCWizFns.Logthis2("Refreshing using Milestones refresh file List, number of MS Project files: " & numberofrefreshfiles + 1, ObjMilestones)
                lLength = ObjMilestones.getnumberoflines()
            Catch ex As Exception
                MPCWizFns.Logerrormessage("2", "MPCmilesrefreshmain")
            End Try
            Try
                If bDoesThisFileHaveNicknames Then
                    ' A nicknamed schedule cannot be refreshed as a single file. The user is told
                    ' in the record, the log and a message box, and CleanupAndEnd is called.
                    If LCase(ProjectInterfaceType) = "refresh" Or LCase(ProjectInterfaceType) = "psrefresh" Then
                        strTemp = "This schedule has been tagged with nicknames.  When tagged with nicknames, a schedule must be refreshed from a refresh list.  See Connections | Refresh from Project | Create/Edit Refresh List."
                        WriteOutRefreshRecord(strTemp, ObjMilestones)
                        MPCWizFns.Logthis2("This schedule has been tagged with nicknames.  When tagged with nicknames, a schedule must be refreshed from a refresh list.  See Connections | Refresh from Project | Create/Edit Refresh List.", ObjMilestones)
                        MPCWizFns.Logseparator()
                        MPCWizMain.DoStandardMessageBox("This schedule has been tagged with nicknames.  When tagged with nicknames, a schedule must be refreshed from a refresh list.  See Connections | Refresh from Project | Create/Edit Refresh List.")
                        MPCWizMain.CleanupAndEnd(ObjProject, ObjMilestones)
                    End If
                End If
            Catch ex As Exception
                MPCWizFns.Logerrormessage("4", "MPCmilesrefreshmain")
            End Try
            ' With a count of zero or less, no file is opened in the list branch.
            If numberofrefreshfiles > 0 Then
                ' A zero iProjectServerList means local files opened through GetObject; any other
                ' value means Project Server schedules opened through FileOpenEx.
                If iProjectServerList = 0 Then
                    If iAresymbolstaggedwithNickname = 1 Then
                        strTemp = "Refreshing from a list of " & Str(numberofrefreshfiles) & " local MPP file(s)"
                        WriteOutRefreshRecord(strTemp, ObjMilestones)
                    Else
                        strTemp = "Refreshing from a single local MPP file"
                        WriteOutRefreshRecord(strTemp, ObjMilestones)
                    End If
                    ' Local list entries are read at indexes 0 through numberofrefreshfiles - 1;
                    ' for example, a count of 3 reads entries 0, 1 and 2.
                    For X = 0 To numberofrefreshfiles - 1
                        ' Reset on every pass; if GetObject fails, the catch below skips this file
                        ' or, on Cancel, ends the run.
                        ObjProjectTemp = ObjProject
                        Writeoutdebugautomationint("8 - file: " & X, ObjMilestones)
                        ProjectFileName = refreshmultifilenames(X)
                        MPCWizFns.Logthis2("Refreshing from file: " & ProjectFileName, ObjMilestones)
                        'bug 3514
                        If iAresymbolstaggedwithNickname = 1 Then
                            currentrefreshnickname = refreshmultinicknames(X)
                        Else
                            currentrefreshnickname = ""
                        End If
                        MPCWizMain.formstatusformx.StatusField1.Text = ProjectFileName
                        MPCWizMain.bUsingGetObject = True ' bug 4177
                        'bug 4177 programmatically open the document
                        Try
                            MPCWizFns.Logthis("opening file: " & ProjectFileName, "RefreshfromOneorMoreProjectSchedules", ObjMilestones)
                            ' GetObject with a file path binds to that document through COM, which
                            ' opens it in Microsoft Project and returns its Project object.
                            ObjProjectTemp = GetObject(ProjectFileName)
                        Catch ex As Exception
                            MPCWizFns.Logthis2("File listed on refresh file list is missing: " & ProjectFileName, ObjMilestones)
                            ' OK skips this file; Cancel ends the whole run.
                            If MsgBox("File listed on refresh file list is missing: " & ProjectFileName, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                                MPCWizMain.CleanupAndEnd(ObjProject, ObjMilestones)
                                GoTo TheEnd
                            End If
                            Continue For
                        End Try
                        MilesSetStatusMessage("Waiting for Microsoft Project.", "", "", ObjMilestones)
                        ' Pauses for waitlooplength so Microsoft Project can finish loading before
                        ' the refresh reads from it.
                        Waitloop(waitlooplength)
                        MPCWizFns.Logthis("calling RefreshASingleMilestonesSchedule", "RefreshfromOneorMoreProjectSchedules", ObjMilestones)
                        RefreshASingleMilestonesSchedule(ObjProjectTemp, ObjMilestones)
                        MPCWizFns.Logthis2(" ", ObjMilestones)
                    Next X
                    ' The inactive-task report runs once, after every file in the list has been
                    ' refreshed.
                    If iReportInactiveTasks <> 0 Then
                        ReportMilestonesNotActive(ObjMilestones)
                    End If
                    Displayrefreshresults(ObjMilestones)
                Else
                    refreshoutputstring = "Refreshing a list of Project Server schedules"
                    refreshoutputstring = "Refreshing from a list of " & Str(numberofrefreshfiles) & " Project Server schedules"
                    WriteOutRefreshRecord(refreshoutputstring, ObjMilestones)
                    refreshoutputstring = "Refreshing with this uniqueID field: " & projectrefreshvariable
                    WriteOutRefreshRecord(refreshoutputstring, ObjMilestones)
                    MPCWizFns.Logthis2(refreshoutputstring, ObjMilestones)
                    ' Server list entries are read at indexes 1 through numberofrefreshfiles.
                    For X = 1 To numberofrefreshfiles
                        ProjectFileName = refreshmultifilenames(X)
                        currentrefreshnickname = refreshmultinicknames(X)
                        ' The "<>\" prefix is the Project Server form of a project name, which
                        ' FileOpenEx needs to open the schedule from the server.
                        ProjectFileName = "<>\" & ProjectFileName
                        l = 0
                        MPCWizFns.Logthis2("Refreshing " & ProjectFileName & "nickname: " & currentrefreshnickname, ObjMilestones)
                        Try
                            MPCWizFns.Logthis2("Opening " & ProjectFileName & "nickname: " & currentrefreshnickname, ObjMilestones)
                            strTemp = MPCMain.MicrosoftProjectObject.Application.FileOpenEx(ProjectFileName, True, l, True, "", "", True, "", "", "", "", MSProject.PjPoolOpen.pjDoNotOpenPool, "", "", True)
                            MPCWizFns.Waitloop(waitlooplength)
                            ' A failed open is only logged and the file skipped, with no prompt.
                            ' An exception, by contrast, asks the user whether to continue.
                            If LCase(strTemp) = "false" Then
                                refreshoutputstring = "Trouble opening this schedule: " & ProjectFileName & "Project_File_Nickname: " & currentrefreshnickname
                                WriteOutRefreshRecord((refreshoutputstring), ObjMilestones)
                                MPCWizFns.Logthis2(refreshoutputstring, ObjMilestones)
                                refreshoutputstring = "If this is a project server schedule, log on to Project Server first"
                                WriteOutRefreshRecord((refreshoutputstring), ObjMilestones)
                                MPCWizFns.Logthis2(refreshoutputstring, ObjMilestones)
                                Continue For
                            End If
                        Catch ex As Exception
                            refreshoutputstring = "Trouble opening this schedule: " & ProjectFileName & "Project_File_Nickname: " & currentrefreshnickname
                            WriteOutRefreshRecord((refreshoutputstring), ObjMilestones)
                            MPCWizFns.Logthis2(refreshoutputstring, ObjMilestones)
                            refreshoutputstring = "If this is a project server schedule, log on to Project Server first"
                            WriteOutRefreshRecord((refreshoutputstring), ObjMilestones)
                            MPCWizFns.Logthis2(refreshoutputstring, ObjMilestones)
                            If MsgBox("Trouble opening this file: " & ProjectFileName, vbOKCancel) = vbCancel Then
                                MPCWizMain.CleanupAndEnd(ObjProject, ObjMilestones)
                                GoTo TheEnd
                            End If
                            Continue For
                        End Try
                        MilesSetStatusMessage("Waiting for Microsoft Project.", "", "", ObjMilestones)
                        MPCWizFns.Waitloop(waitlooplength)
                        ' The schedule just opened is the active project, so ObjProject is
                        ' replaced by it. Because the parameter is ByVal, the caller's object is
                        ' unaffected, but later uses of ObjProject in this routine see the last
                        ' opened schedule.
                        ObjProject = MPCMain.MicrosoftProjectObject.ActiveProject
                        RefreshASingleMilestonesSchedule(ObjProject, ObjMilestones)
                        ' Unless iLeaveSchedulesOpen is set, each server schedule is closed
                        ' without saving before the next one opens.
                        If iLeaveSchedulesOpen = 0 Then
                            MPCMain.MicrosoftProjectObject.FileCloseEx(MSProject.PjSaveType.pjDoNotSave, False, True)
                        End If
                    Next X
                    If iReportInactiveTasks <> 0 Then
                        ReportMilestonesNotActive(ObjMilestones)
                    End If
                    Displayrefreshresults(ObjMilestones)
                End If 'pserver
            End If
        Else
            ' refresh from File open in MS Project
            RefreshASingleMilestonesSchedule(ObjProject, ObjMilestones)
        End If
        ' Errors while hiding the status form are only logged, so the report below still runs.
        Try
            MPCWizMain.formstatusformx.Hide()
        Catch ex As Exception
            MPCWizFns.Logerrormessage("end", "refreshtheuserschart")
        End Try

        MPCWizFns.Logthis("3.31", "Refreshfromoneormoreschedules", ObjMilestones)
        ' ************************************* 3.66
        l = 0
        If iReportExceptions = 1 Then
            MPCWizFns.Logthis("Get number of rows in Milestones schedule", "Refreshfromoneormoreschedules", ObjMilestones)
            ' Converts the line count to an integer before it bounds the loop.
            nRowWeAreOn = MPCWizFns.SmartStringToInt(ObjMilestones.getnumberoflines(), 1)
            MPCWizFns.Logthis("Number of rows in Milestones schedule " & nRowWeAreOn, "Refreshfromoneormoreschedules", ObjMilestones)
            MPCWizFns.Logthis("Checking for Obsolete Milestones", "Refreshfromoneormoreschedules", ObjMilestones)
            MPCWizMain.formstatusformx.StatusField2.Text = "Checking for Obsolete Milestones"
            MPCWizFns.Logthis("3.32", "Refreshfromoneormoreschedules", ObjMilestones)
            For X = 1 To nRowWeAreOn
                z = MPCWizFns.SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(X), 1)

                If z > 0 Then
                    For Y = 1 To z
                        strFileName = ObjMilestones.getsymbolproperty(X, Y, "symboltag")
                        ' Only tags longer than three characters are checked; shorter or empty
                        ' tags are ignored.
                        If Len(strFileName) > 3 Then
                            tempflagval = Getsymbolflag(X, Y, ObjMilestones)
                            ' A symbol whose flag is still 0 after the refresh is reported as
                            ' having no match in Project.
                            If tempflagval = 0 Then
                                If HighlightObsoleteMilestones = 1 Then
                                    'bug 4388
                                    ObjMilestones.setsymbolproperty(X, Y, "SymbolType", If(ObsoleteNewSymbol > 0, ObsoleteNewSymbol, obsoletesymbolindex))
                                End If
                                strTemp = "Row: " & X & " Symbol: " & Y & " Tag: " & strFileName & " not found."
                                ' The heading is written only before the first unmatched symbol,
                                ' because l is still 0 at that point.
                                If l = 0 Then
                                    WriteOutRefreshRecord(" ", ObjMilestones)
                                    WriteOutRefreshRecord("Symbols with tags for which no match could be found in Project:", ObjMilestones)
                                    WriteOutRefreshRecord(" ", ObjMilestones)
                                    MPCWizFns.Logthis2(" ", ObjMilestones)
                                    MPCWizFns.Logthis2("Symbols with tags for which no match could be found in Project:", ObjMilestones)
                                    MPCWizFns.Logthis2(" ", ObjMilestones)
                                End If
                                WriteOutRefreshRecord(strTemp, ObjMilestones)
                                MPCWizFns.Logthis2(strTemp, ObjMilestones)
                                l = l + 1
                                ' nUnmatchedSymbols is a shared running count, so it is added to
                                ' rather than reset here.
                                nUnmatchedSymbols = nUnmatchedSymbols + 1
                            End If
                        End If
                    Next Y
                End If
            Next X
            MPCWizFns.Logthis("3.33", "Refreshfromoneormoreschedules", ObjMilestones)
            ' The multi-file and single-file branches produce the same summary and differ only in
            ' how the separator and blank lines are written. For example, with three unmatched
            ' symbols each branch ends with " Total of: 3 symbols with tags for which no match
            ' could be found in Project."
            If ProjectInterfaceType = "refreshmulti" Or ProjectInterfaceType = "refreshmultipserver" Then
                WriteOutRefreshRecord("------------------------------- ", ObjMilestones)
                If l = 0 Then ' no exceptions
                    WriteOutRefreshRecord("------------------------------- ", ObjMilestones)
                    WriteOutRefreshRecord("No obsolete symbols were found on the Milestones Professional schedule.", ObjMilestones)
                    WriteOutRefreshRecord(" ", ObjMilestones)
                    MPCWizFns.Logthis2("------------------------------- ", ObjMilestones)
                    MPCWizFns.Logthis2("No obsolete symbols were found on the Milestones Professional schedule.", ObjMilestones)
                    MPCWizFns.Logthis2(" ", ObjMilestones)
                End If
                If l > 0 Then
                    strTemp = " Total of: " & l & _
                            " symbols with tags for which no match could be found in Project."
                    WriteOutRefreshRecord(strTemp, ObjMilestones)
                    WriteOutRefreshRecord(" ", ObjMilestones)
                    MPCWizFns.Logthis2(strTemp, ObjMilestones)
                    MPCWizFns.Logthis2(" ", ObjMilestones)
                End If
            Else
                WriteOutRefreshRecord("------------------------------- ", ObjMilestones)
                MPCWizFns.Logthis2("------------------------------- ", ObjMilestones)

                If l = 0 Then ' no exceptions
                    WriteOutRefreshRecord(" ", ObjMilestones)
                    WriteOutRefreshRecord("No obsolete symbols were found on the Milestones Professional schedule.", ObjMilestones)
                    WriteOutRefreshRecord(" ", ObjMilestones)
                    MPCWizFns.Logthis2(" ", ObjMilestones)
                    MPCWizFns.Logthis2("No obsolete symbols were found on the Milestones Professional schedule.", ObjMilestones)
                    MPCWizFns.Logthis2(" ", ObjMilestones)
                End If
                If l > 0 Then
                    strTemp = " Total of: " & l & _
                            " symbols with tags for which no match could be found in Project."
                    WriteOutRefreshRecord(strTemp, ObjMilestones)
                    WriteOutRefreshRecord(" ", ObjMilestones)
                    MPCWizFns.Logthis2(strTemp, ObjMilestones)
                    MPCWizFns.Logthis2(" ", ObjMilestones)
                End If
            End If
            ' Keeps both objects in module fields after the report for use outside this routine.
            tempmilesobject = ObjMilestones
            tempprojobject = ObjProject
            MPCWizFns.Logthis("3.34", "Refreshfromoneormoreschedules", ObjMilestones)
        End If

        Try
            ' The collected refresh text is copied to the clipboard and also overwrites
            ' refreshfilename, since the append argument is False.
            If refreshstringxxx IsNot Nothing Then
                My.Computer.Clipboard.SetText(refreshstringxxx)
                My.Computer.FileSystem.WriteAllText(refreshfilename, refreshstringxxx, False)
            End If
        Catch ex As Exception
            MPCWizFns.Logerrormessage("error writing to clipboard", "Refreshtheuserschart")
        End Try
        Try
            ' Any error while showing the results is ignored so the cleanup below still runs.
            Displayrefreshresults(ObjMilestones)
        Catch ex As Exception

        End Try
        Try ' 3.50
            MPCWizMain.formstatusformx.Hide()

        Catch ex As Exception

        End Try
' Reached both by normal flow and by the GoTo on Cancel, so the log view and date ranges are
' restored on every exit path.
TheEnd:

        Try
            ' Turns logarithmic view back on only if it was on when the routine started.
            If iLogView = 1 Then
                ObjMilestones.setlogarithmicview(1)
            End If
        Catch ex As Exception
            MPCWizFns.Logerrormessage("E-logview", "MPCmilesrefreshmain")
        End Try
        Try
            ' Date ranges are recomputed before the refresh call so the redraw shows the updated
            ' dates.
            MPCWizFns.RecomputeDateRanges(ObjMilestones)
            ObjMilestones.refresh()
        Catch ex As Exception
        End Try

    End Sub
End Module

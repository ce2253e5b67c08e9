Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

Partial Public Module MPCRefreshMain

    Public Sub Refreshfromrefreshlist(MicrosoftProjectApplication As Microsoft.Office.Interop.MSProject.Application, ByVal ObjMilestones As Object)
        ' enter this subroutine when user clicks the refresh from list button on the form

        CommonMilesObject = ObjMilestones
        CommonFunctions.GetCustomEnterpriseFieldsFromRegistry()

        Call Getdebuggingflag(ObjMilestones) ' Gets value of debug flag from the custom app data.
        ' initialize source and destination file handlers
        filenumber = FreeFile()

        ' Unusedsymbol returns the toolbox slot used for obsolete milestones. A value of 0 or less
        ' means there is none, and the toolbox is then left unchanged.
        obsoletesymbolindex = Unusedsymbol(ObjMilestones)
        Logthis2("-------------Begin Refresh--------------", ObjMilestones)
        bDoesThisFileHaveNicknames = False
        Dim symbolrow, lastrowinMilestoneschart As Integer
        Dim currentrefreshrownumber As Integer

        lastrowinMilestoneschart = ObjMilestones.getnumberoflines()
        Try
            ' If any one symbol on any row carries a nickname, the whole chart is switched to
            ' nickname mode. The flag is never cleared in this sub, so it keeps its value from
            ' earlier calls.
            For currentrefreshrownumber = 1 To lastrowinMilestoneschart
                For symbolrow = 1 To ObjMilestones.getnumberofsymbolsinline(currentrefreshrownumber)
                    If Checksymbolfornickname(currentrefreshrownumber, symbolrow, ObjMilestones) = 1 Then
                        iAresymbolstaggedwithNickname = 1
                        bDoesThisFileHaveNicknames = True
                        ProjectInterfaceType = "refreshmulti"
                    End If
                Next symbolrow
            Next currentrefreshrownumber
            Call Writeoutdebugautomationint("6", ObjMilestones)
        Catch ex As Exception
            ' An error while scanning for nicknames is only logged, and the refresh goes on with
            ' whatever flags were set before the error.
            Call Logerrormessage("3", "MPCmilesrefreshmain")
        End Try

        Try
            ' The toolbox slot is only changed when ObsoleteNewSymbol is 0. When it is set, the
            ' highlight loop below uses ObsoleteNewSymbol instead of this slot.
            If obsoletesymbolindex > 0 Then
                If HighlightObsoleteMilestones = 1 Then
                    ' if there is an unused symbol and the user wanted to highlight obsolete milestones, then highlight them using the unused symbol
                    If ObsoleteNewSymbol = 0 Then ObjMilestones.settoolboxsymbolproperty(obsoletesymbolindex, "Type", 59)
                Else
                    ' if the user does not want to highlight obsolete milestones, then make the symbol transparent so it won't show up
                    ObjMilestones.settoolboxsymbolproperty(obsoletesymbolindex, "type", 28)
                End If
            End If
        Catch ex As Exception
            Call Logerrormessage("1", "MPCmilesrefreshmain")
        End Try
        multiNsymbolsChanged = 0
        Try
            ' disable logarithmic view
            iLogView = ObjMilestones.getlogarithmicview()
            ' iLogView is kept so the view can be restored after finishrefresh. That label is also
            ' reached when the user cancels, so the view is restored on both paths.
            If iLogView = 1 Then
                ObjMilestones.setlogarithmicview(0)
            End If
        Catch ex As Exception
            Call Logerrormessage("1.1", "MPCmilesrefreshmain")
        End Try


        Try
            ' loop for refreshing from a list of schedules
            AppendNewTasks = 0
            numberofrefreshfiles = GetMasterRefreshList(ObjMilestones.GetProjectRefreshList(), ObjMilestones)
            ' Because + binds tighter than &, the logged count is the returned value plus one. For
            ' example, 3 returned is logged as 4.
            Logthis2("Refreshing using Milestones refresh file List, number of MS Project files: " & numberofrefreshfiles + 1, ObjMilestones)

            lastrowinMilestoneschart = ObjMilestones.getnumberoflines()

        Catch ex As Exception
            Call Logerrormessage("2", "MPCmilesrefreshmain")
        End Try
        Dim fcount As Integer

        If numberofrefreshfiles > 0 Then
            ' These locals hide the module-level refreshfilename and tempflagval only inside this
            ' If block. The clipboard file write and the obsolete-symbol check further down use
            ' the module-level variables.
            Dim refreshfilename As String
            Dim tempflagval As Integer
            Dim EmployeeSchedule As MSProject.Project
            Writeoutdebugautomationint("7", ObjMilestones)
            ' we will loop through all the files in the refresh multifile list

            If iProjectServerList = 0 Then
                ' enter this section to refresh a list of schedules stored on the microsoft project computer 
                For fcount = 0 To numberofrefreshfiles - 1
                    Writeoutdebugautomationint("8 - file: " & fcount, ObjMilestones)
                    refreshfilename = refreshmultifilenames(fcount)
                    Logthis2("Refreshing from file: " & refreshfilename, ObjMilestones)
                    ' Nicknames are read from the list only in nickname mode. Otherwise each file
                    ' is refreshed with an empty nickname.
                    If iAresymbolstaggedwithNickname = 1 Then
                        currentrefreshnickname = refreshmultinicknames(fcount)
                    Else
                        currentrefreshnickname = ""
                    End If

                    formstatusformx.StatusField1.Text = refreshfilename

                    bUsingGetObject = True
                    ' EmployeeSchedule is cleared first so that a failed open cannot reuse the
                    ' previous file's project. In that case the file is skipped, or the run ends
                    ' on Cancel.
                    EmployeeSchedule = Nothing
                    Try

                        Logthis("opening file: " & refreshfilename, "RefreshfromOneorMoreProjectSchedules", ObjMilestones)

                        EmployeeSchedule = CommonFunctions.GetObjectForNamedFile(ObjMilestones, refreshfilename)

                        'if the GetObjectForNamedFile function cannot open the file, then the file is no longer available on the Microsoft project computer.
                    Catch
                        Logthis2("File listed on refresh file list is missing: " & refreshfilename, ObjMilestones)
                        ' Cancel ends the whole run; OK skips this file and moves on to the next one.
                        If MsgBox("File listed on refresh file list is missing: " & refreshfilename, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                            CleanupAndEnd2(ObjMilestones)
                            GoTo finishrefresh
                        Else
                            GoTo skiplocalfile
                        End If
                    End Try

                    CommonFunctions.MilesSetStatusMessage("Waiting for Microsoft Project.", "", "", ObjMilestones)

                    Waitloop(waitlooplength)
                    Logthis("calling RefreshASingleMilestonesSchedule", "RefreshfromOneorMoreProjectSchedules", ObjMilestones)
                    RefreshASingleMilestonesSchedule(EmployeeSchedule, ObjMilestones)
                    Logthis2(" ", ObjMilestones)
skiplocalfile:
                Next fcount
            Else
                ' the code below opens the project files in each tower schedule.
                ' when in this section, the actual schedules are not stored on the microsoft project computer,
                ' but in a project sever database we need to log onto Microsoft Project


                refreshoutputstring = "Refreshing a list of Project Server schedules"
                WriteOutRefreshRecord((refreshoutputstring), ObjMilestones)
                Logthis2(refreshoutputstring, ObjMilestones)

                ' the fcount level loops through the list of projects. each schedule has multiple files.

                For fcount = 1 To numberofrefreshfiles - 1
                    refreshfilename = refreshmultifilenames(fcount)
                    currentrefreshnickname = refreshmultinicknames(fcount)
                    ' The "<>\" prefix makes FileOpenEx treat the name as a Project Server project
                    ' rather than a disk path.
                    refreshfilename = "<>" & "\" & refreshfilename
                    tempflagval = 0

                    'write a status record in the status output file and write to the project list dialog
                    Logthis2("Refreshing " & refreshfilename & "nickname: " & currentrefreshnickname, ObjMilestones)
                    formstatusformx.StatusField1.Text = refreshfilename
                    ' open the currentmasterfilename (that started with the file listed in the project list dialog)
                    ' the open statement forces a logon to project server

                    Try
                        ' write a status record in the status output file and write to the project list dialog
                        Logthis2("Opening " & refreshfilename & "nickname: " & currentrefreshnickname, ObjMilestones)
                        '  this line imports the datafile
                        Dim importOK As String
                        ' FileOpenEx returns a Boolean. With Option Strict Off it is stored as the
                        ' text "True" or "False", which is why the test below compares LCase
                        ' against "false".
                        importOK = MicrosoftProjectApplication.FileOpenEx(refreshfilename, True, tempflagval, True, "", "", True)
                        ' This assumes the file just opened has become the active project.
                        EmployeeSchedule = MicrosoftProjectApplication.ActiveProject
                        Waitloop(waitlooplength)
                        If LCase(importOK) = "false" Then
                            refreshoutputstring = "Trouble opening this schedule: " & refreshfilename & "Project_File_Nickname: " & currentrefreshnickname
                            Logthis2(refreshoutputstring, ObjMilestones)
                            WriteOutRefreshRecord((refreshoutputstring), ObjMilestones)
                            refreshoutputstring = "If this is a project server schedule, log on to Project Server first"
                            WriteOutRefreshRecord((refreshoutputstring), ObjMilestones)
                            Logthis2(refreshoutputstring, ObjMilestones)
                            ' Skipping jumps past both the refresh and the close for this
                            ' schedule.
                            GoTo skipschedule
                        End If
                    Catch
                        refreshoutputstring = "Trouble opening this schedule: " & refreshfilename & "Project_File_Nickname: " & currentrefreshnickname
                        WriteOutRefreshRecord((refreshoutputstring), ObjMilestones)
                        Logthis2(refreshoutputstring, ObjMilestones)
                        refreshoutputstring = "If this is a project server schedule, log on to Project Server first"
                        WriteOutRefreshRecord((refreshoutputstring), ObjMilestones)
                        Logthis2(refreshoutputstring, ObjMilestones)
                        ' Cancel ends the whole run. It jumps past the exception report, the
                        ' clipboard write and the results display, but the log view is still
                        ' restored and date ranges are still recomputed.
                        If MsgBox("Trouble opening this file: " & refreshfilename, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                            CleanupAndEnd2(ObjMilestones)
                            GoTo finishrefresh
                        Else
                            GoTo skipschedule
                        End If


                    End Try


                    CommonFunctions.MilesSetStatusMessage("Waiting for Microsoft Project.", "", "", ObjMilestones)

                    Waitloop(waitlooplength)
                    RefreshASingleMilestonesSchedule(EmployeeSchedule, ObjMilestones)
                    ' Server schedules are closed without saving unless the user asked to leave
                    ' them open. Files opened on the local path are never closed here.
                    If iLeaveSchedulesOpen = 0 Then
                        EmployeeSchedule.Application.FileCloseEx(MSProject.PjSaveType.pjDoNotSave, , True)
                    End If

skipschedule:
                Next fcount

            End If
        End If
        Try
            formstatusformx.Hide()
        Catch
            Call Logerrormessage("end", "refreshtheuserschart")
        End Try
        Logthis("3.31", "Refreshfromoneormoreschedules", ObjMilestones)
        Dim row, symbolcount As Integer
        Dim milestoneName As String
        Dim counter As Integer
        Dim obsoleteoutputstring As String
        ' row counts the unmatched symbols found in this pass, and row = 0 also controls when the
        ' report header is written. nUnmatchedSymbols is module-level and is not reset here, so it
        ' adds up across calls.
        row = 0
        If iReportExceptions = 1 Then
            Logthis("Get number of rows in Milestones schedule", "Refreshfromoneormoreschedules", ObjMilestones)
            lastrowinMilestoneschart = SmartStringToInt(ObjMilestones.getnumberoflines, 1)
            Logthis("Number of rows in Milestones schedule " & lastrowinMilestoneschart, "Refreshfromoneormoreschedules", ObjMilestones)
            ' enter this section if we are reporting exceptions on the refresh activity
            ' This section looks for obsolete milestones on the MilesPro Chart
            '''''''''Beginning of section that identifies obsolete milestones


            Logthis("Checking for Obsolete Milestones", "Refreshfromoneormoreschedules", ObjMilestones)
            formstatusformx.StatusField2.Text = "Checking for Obsolete Milestones"
            Logthis("3.32", "Refreshfromoneormoreschedules", ObjMilestones)
            For symbolrow = 1 To lastrowinMilestoneschart
                symbolcount = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(symbolrow), 1)
                If symbolcount > 0 Then
                    For counter = 1 To symbolcount
                        milestoneName = ObjMilestones.getsymbolproperty(symbolrow, counter, "symboltag")
                        ' Tags of three characters or fewer are never checked or reported.
                        If Len(milestoneName) > 3 Then
                            ' This uses the module-level tempflagval. A flag of 0 is what gets
                            ' reported as "not found".
                            tempflagval = Getsymbolflag(symbolrow, counter, ObjMilestones)
                            If tempflagval = 0 Then

                                If HighlightObsoleteMilestones = 1 Then
                                    ' if there is an unused symbol and the user wanted to highlight obsolete milestones, then highlight them using the unused symbol
                                    ObjMilestones.setsymbolproperty(symbolrow, counter, "SymbolType", If(ObsoleteNewSymbol > 0, ObsoleteNewSymbol, obsoletesymbolindex))
                                End If
                                obsoleteoutputstring = "Row: " & CStr(symbolrow) & " Symbol: " & CStr(counter) & " Tag: " & milestoneName & " not found."
                                If row = 0 Then
                                    WriteOutRefreshRecord(" ", ObjMilestones)
                                    WriteOutRefreshRecord("Symbols with tags for which no match could be found in Project:", ObjMilestones)
                                    WriteOutRefreshRecord(" ", ObjMilestones)
                                    Logthis2(" ", ObjMilestones)
                                    Logthis2("Symbols with tags for which no match could be found in Project:", ObjMilestones)
                                    Logthis2(" ", ObjMilestones)
                                End If
                                WriteOutRefreshRecord(obsoleteoutputstring, ObjMilestones)
                                Logthis2(obsoleteoutputstring, ObjMilestones)
                                row = row + 1
                                nUnmatchedSymbols = nUnmatchedSymbols + 1
                            End If
                        End If
                    Next counter
                End If
            Next symbolrow

            ''''''''''''''''''''''''End of section that looks for obsolete milestones


            Logthis("3.33", "Refreshfromoneormoreschedules", ObjMilestones)

            ' Both branches write the same summary: a "none found" notice when row is 0, or the
            ' total when it is above 0.
            If ProjectInterfaceType = "refreshmulti" Or ProjectInterfaceType = "refreshmultipserver" Then
                If row = 0 Then
                    WriteOutRefreshRecord(" ", ObjMilestones)
                    WriteOutRefreshRecord("No obsolete symbols were found on the Milestones Professional schedule.", ObjMilestones)
                    WriteOutRefreshRecord(" ", ObjMilestones)
                    Logthis2(" ", ObjMilestones)
                    Logthis2("No obsolete symbols were found on the Milestones Professional schedule.", ObjMilestones)
                    Logthis2(" ", ObjMilestones)
                End If
                If row > 0 Then

                    obsoleteoutputstring = " Total of: " & CStr(row) & " symbols with tags for which no match could be found in Project."
                    WriteOutRefreshRecord(obsoleteoutputstring, ObjMilestones)
                    WriteOutRefreshRecord(" ", ObjMilestones)

                    Logthis2(obsoleteoutputstring, ObjMilestones)
                    Logthis2(" ", ObjMilestones)
                End If
            Else
                If row = 0 Then
                    WriteOutRefreshRecord(" ", ObjMilestones)
                    WriteOutRefreshRecord("No obsolete symbols were found on the Milestones Professional schedule.", ObjMilestones)
                    WriteOutRefreshRecord(" ", ObjMilestones)
                    Logthis2(" ", ObjMilestones)
                    Logthis2("No obsolete symbols were found on the Milestones Professional schedule.", ObjMilestones)
                    Logthis2(" ", ObjMilestones)
                End If
                If row > 0 Then

                    obsoleteoutputstring = " Total of: " & CStr(row) & " symbols with tags for which no match could be found in Project."
                    WriteOutRefreshRecord(obsoleteoutputstring, ObjMilestones)
                    WriteOutRefreshRecord(" ", ObjMilestones)
                    Logthis2(obsoleteoutputstring, ObjMilestones)
                    Logthis2(" ", ObjMilestones)
                End If
            End If
            ' tempmilesobject is set before ReportMilestonesNotActive runs.
            tempmilesobject = ObjMilestones
            ' end of looking for residual Milestones.
            If iReportInactiveTasks <> 0 Then ReportMilestonesNotActive(ObjMilestones)
            Logthis("3.34", "Refreshfromoneormoreschedules", ObjMilestones)
        End If

        ' write the refresh record to the clipboard
        Try
            ' The clipboard and the file are written only if refreshstringxxx has been assigned.
            ' WriteAllText with False replaces the contents of the module-level refreshfilename.
            If refreshstringxxx IsNot Nothing Then
                My.Computer.Clipboard.SetText(refreshstringxxx)
                My.Computer.FileSystem.WriteAllText(refreshfilename, refreshstringxxx, False)
            End If
        Catch ex As Exception
            Call Logerrormessage("error writing to clipboard", "Refreshtheuserschart")
        End Try


        Try
            ' Errors from showing the results are swallowed, so the view restore and recompute
            ' below still run.
            Displayrefreshresults(ObjMilestones)

        Catch ex As Exception

        End Try
' This label is reached after a normal finish and after a Cancel in either refresh loop.
finishrefresh:

        Try
            ' restore logarithmic view

            If iLogView = 1 Then
                ObjMilestones.setlogarithmicview(1)
            End If

        Catch ex As Exception
            Call Logerrormessage("E-logview", "MPCmilesrefreshmain")
        End Try

        ' Date ranges are recomputed before the chart is redrawn. Any failure in either step is
        ' ignored.
        Try
            RecomputeDateRanges(ObjMilestones)

            ObjMilestones.refresh()
        Catch
        End Try

    End Sub
End Module

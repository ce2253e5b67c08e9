' Moves the wizard's display options between the registry and shared module-level variables, and
' tears down a run when it finishes or is canceled. Getsetregistrysettings loads the options when
' called with 1 and writes them back for any other value, and most keys it writes are the same
' keys it reads. Two helpers translate a field name between the two names of each pair in
' CrossProductFieldPairs, and a third tests for a task-name field. The cleanup routines work on a
' late-bound schedule object: the cancel path shows its message and then hands off to
' CleanupAndEnd, which restores undo, removes temp files, reapplies anti-aliasing and leaves the
' schedule open in front.
Imports Microsoft.Office.Interop.MSProject

Partial Public Module MPCWizMain

    ''' <summary>
    ''' A getset of 1 loads; any other value, including 0, saves. The parameter is ByRef but is only
    ''' read here, and all results go into the module's shared globals rather than a return value.
    ''' </summary>
    Public Sub Getsetregistrysettings(ByRef getset As Integer)
        Dim temp2 As String, temp1 As String
        Dim temp3 As String
        Dim tempvalue As String
        FNname = "getsetregistrysettings"
        If getset = 1 Then
            GetTitles() 'these are in case they are changed

            ' Each read passes the key name first and its fallback text second; temp1 and
            ' tempvalue swap roles from line to line, so follow the argument order, not the
            ' variable names. One Try covers every read, so a single exception stops loading and
            ' leaves every later variable at whatever value it already held.
            Try
                tempvalue = "Graph1Type" : temp1 = "line"
                ' Graph types and majortypestring are lowercased as they load, so a stored "Line"
                ' becomes "line" and is written back lowercase on the next save.
                Graph1Type = LCase(Getregistrysetting(tempvalue, temp1))
                temp1 = "Graph2Type" : tempvalue = "line"
                Graph2Type = LCase(Getregistrysetting(temp1, tempvalue))
                tempvalue = "stoplight1" : temp1 = "none"
                ganttstoplight1 = Getregistrysetting(tempvalue, temp1)
                temp1 = "stoplight2" : tempvalue = "none"
                ganttstoplight2 = Getregistrysetting(temp1, tempvalue)
                tempvalue = "stoplight3" : temp1 = "none"
                ganttstoplight3 = Getregistrysetting(tempvalue, temp1)
                temp1 = "stoplight4" : tempvalue = "none"
                ganttstoplight4 = Getregistrysetting(temp1, tempvalue)
                tempvalue = "stoplight5" : temp1 = "none"
                ganttstoplight5 = Getregistrysetting(tempvalue, temp1)
                valuesetalignment = GetValuesetalignmentSetting()
                temp1 = "ptemplatename" : tempvalue = "finishdatesscattered"
                ptemplatename = Getregistrysetting(temp1, tempvalue)
                tempvalue = "majortypestring" : temp1 = "milestone"
                majortypestring = LCase(Getregistrysetting(tempvalue, temp1))
                temp1 = "MSProjectFileName" : tempvalue = "none"
                MSProjectFileName = Getregistrysetting(temp1, tempvalue)
                tempvalue = "showstoplightcomparecolumns" : temp1 = CStr(0)
                Ganttshowstoplightcomparecolumns = Getregistrysettinginteger(tempvalue, temp1)
                ' Connector slots 1 to 4 fall back to 0, 1, 2 and 3 respectively.
                ganttoptionalconnector(1) = Getregistrysettinginteger("OptionalConnector1", CStr(0))
                ganttoptionalconnector(2) = Getregistrysettinginteger("OptionalConnector2", CStr(1))
                ganttoptionalconnector(3) = Getregistrysettinginteger("OptionalConnector3", CStr(2))
                ganttoptionalconnector(4) = Getregistrysettinginteger("OptionalConnector4", CStr(3))
                temp1 = "ganttshowdependencies" : tempvalue = CStr(0)
                ganttshowdependencies = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "ganttshowcurrentdateline" : temp1 = "0"
                ganttshowcurrentdateline = Getregistrysettinginteger(tempvalue, temp1)
                temp1 = "graphcum1" : tempvalue = "0"
                graphcum1 = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "graphcum2" : temp1 = "0"
                graphcum2 = Getregistrysettinginteger(tempvalue, temp1)
                temp1 = "ganttshowstatusline" : tempvalue = "0"
                ganttshowstatusline = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "iOverrideTitle" : temp1 = "0"
                iOverrideTitle = Getregistrysettinginteger(tempvalue, temp1)
                ' iShowLegend is read here from the iShowLegend key and read again further down
                ' from showlegend; the later read is the value that stays.
                temp1 = "iShowLegend" : tempvalue = "0"
                iShowLegend = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "iRollUpMilestones" : temp1 = "0"
                iRollUpMilestones = Getregistrysettinginteger(tempvalue, temp1)
                temp1 = "iShowNotesOnSchedule" : tempvalue = "0"
                iShowNotesOnSchedule = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "iBestFit" : temp1 = "0"
                iSetBestFit = Getregistrysettinginteger(tempvalue, temp1)
                temp1 = "icriticaltasksred" : tempvalue = "0"
                icriticaltasksRed = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "isDateSensitive" : temp1 = "0"
                isDateSensitive = Getregistrysettinginteger(tempvalue, temp1)
                temp1 = "NumberSymbolText" : tempvalue = "1"
                iNumberTheSymbolText = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "iShowBaseline" : temp1 = "0"
                iShowBaseline = Getregistrysettinginteger(tempvalue, temp1)
                ' Added 4.4.0.1 AddProjectSummaryTask
                temp1 = "iAddProjectSummaryBars" : tempvalue = "1"
                iAddProjectSummaryBars = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "linesperpage"
                temp1 = "0"
                LinesPerPage = Getregistrysettinginteger(tempvalue, temp1)
                temp1 = "Milesxpos" : tempvalue = "0"
                Milesxpos = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "Milesypos" : temp1 = "0"
                Milesypos = Getregistrysettinginteger(tempvalue, temp1)

                ' Copies of the loaded major type and template name are kept in separate globals,
                ' so later reassignment of majortypestring or ptemplatename does not change them.
                origmajortypestring = majortypestring
                origtemplatename = ptemplatename
                ' Page size and paper name are neither loaded nor saved in customtemplate mode, so
                ' the current globals are kept as they are.
                If WhichMain <> "customtemplate" Then
                    temp1 = "pagesizex" : tempvalue = "11"
                    temp2 = Getregistrysetting(temp1, tempvalue)
                    tempvalue = "pagesizey" : temp1 = "8.5"
                    temp3 = Getregistrysetting(tempvalue, temp1)
                    ' Stored sizes always use a period as the decimal separator, because the save
                    ' path converts with CStr and swaps any comma for a period. The same swap is
                    ' applied here before Val, which reads a period whatever the culture.
                    temp2 = Replace(temp2, ",", ".")
                    temp3 = Replace(temp3, ",", ".")
                    pagesizex = Val(temp2) : pagesizey = Val(temp3)
                    ' Worked example: a stored x of "8" gives 8 and is caught here, so the page
                    ' becomes 11 by 8.5; unreadable text gives Val 0, which is below 5 and also
                    ' resets. A stored 14 by 8.5 passes untouched.
                    If pagesizex < 5 Or pagesizex = 8 Then ' get rid of erroneous sizes... old values 8 and 10.5
                        pagesizex = 11 : pagesizey = 8.5
                    End If
                    ' Independently of x, a y of exactly 8 becomes 8.5; other y values, including
                    ' 0, are kept whenever x was not reset.
                    If pagesizey = 8 Then pagesizey = 8.5
                    temp1 = "papersizestring"
                    tempvalue = "Letter Size(11 by 8.5 in)"
                    papersizestring = Getregistrysetting(temp1, tempvalue)
                End If

                bPowerPoint = False
                tempvalue = "PowerPoint"
                temp1 = "no"
                ' Only a stored value equal to "yes" turns PowerPoint output on; anything else,
                ' including the "no" fallback, leaves it False.
                If Getregistrysetting(tempvalue, temp1) = "yes" Then bPowerPoint = CBool("True")

                temp1 = "reducerows" : tempvalue = "0"
                iReduceRows = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "refreshnotes" : temp1 = "0"
                refreshnotes = Getregistrysettinginteger(tempvalue, temp1)
                temp1 = "Stoplighttype" : tempvalue = "none"
                Stoplighttype = Getregistrysetting(temp1, tempvalue)

                tempvalue = "projectrefreshvariable" : temp1 = "uniqueid"
                projectrefreshvariable = Getregistrysetting(tempvalue, temp1)
                ' The loaded refresh field name goes straight to Setcommonuniqueid; the save
                ' branch makes the same call with the current value.
                Setcommonuniqueid(projectrefreshvariable)

                temp1 = "UseMatchingColors" : tempvalue = "0"
                UseMatchingColors = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "ShowAllTasks" : temp1 = "0"
                ShowAllTasks = Getregistrysettinginteger(tempvalue, temp1)
                temp1 = "shadetaskrowpercent" : tempvalue = "0"
                shadetaskrowpercent = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "ShowUniqueIDOnSummary2" : temp1 = "1"
                ShowUniqueIDOnsummary2 = Getregistrysettinginteger(tempvalue, temp1)
                temp1 = "showlegend" : tempvalue = "0"
                iShowLegend = Getregistrysettinginteger(temp1, tempvalue)
                tempvalue = "whichdatagraphontop" : temp1 = "0"
                whichdatagraphontop = Getregistrysettinginteger(tempvalue, temp1)

                temp1 = "WhichSymbologyToolbox" : tempvalue = "1"
                WhichSymbologyToolbox = Getregistrysettinginteger(temp1, tempvalue)

            Catch ex As Exception
                ' E1, E2 and E3 tell the log which Try block failed: the load, the column save, or
                ' the main save.
                tempvalue = "E1" : Logerrormessage(tempvalue, "getsetregistrysettings")
            End Try
        Else
            Try
                ' Column positions are written only in wizard mode, in their own Try so a failure
                ' here still lets the main save run. The load branch does not read these keys.
                If WhichMain = "wizard" Then
                    tempvalue = "columnleft1"
                    Saveregistrysetting(tempvalue, ColumnLeft(1))
                    tempvalue = "columnleft2"
                    Saveregistrysetting(tempvalue, ColumnLeft(2))
                    tempvalue = "columnleft3"
                    Saveregistrysetting(tempvalue, ColumnLeft(3))
                    tempvalue = "columnleft4"
                    Saveregistrysetting(tempvalue, ColumnLeft(4))
                    tempvalue = "columnleft5"
                    Saveregistrysetting(tempvalue, ColumnLeft(5))
                    tempvalue = "columnleft6"
                    Saveregistrysetting(tempvalue, ColumnLeft(6))
                    tempvalue = "columnleft7"
                    Saveregistrysetting(tempvalue, ColumnLeft(7))
                    tempvalue = "columnleft8"
                    Saveregistrysetting(tempvalue, ColumnLeft(8))
                    tempvalue = "columnleft9"
                    Saveregistrysetting(tempvalue, ColumnLeft(9))
                    tempvalue = "columnleft10"
                    Saveregistrysetting(tempvalue, ColumnLeft(10))

                    tempvalue = "columnright1"
                    Saveregistrysetting(tempvalue, ColumnRight(1))
                    tempvalue = "columnright2"
                    Saveregistrysetting(tempvalue, ColumnRight(2))
                    tempvalue = "columnright3"
                    Saveregistrysetting(tempvalue, ColumnRight(3))
                    tempvalue = "columnright4"
                    Saveregistrysetting(tempvalue, ColumnRight(4))
                    tempvalue = "columnright5"
                    Saveregistrysetting(tempvalue, ColumnRight(5))
                    tempvalue = "columnright6"
                    Saveregistrysetting(tempvalue, ColumnRight(6))
                    tempvalue = "columnright7"
                    Saveregistrysetting(tempvalue, ColumnRight(7))
                    tempvalue = "columnright8"
                    Saveregistrysetting(tempvalue, ColumnRight(8))
                    tempvalue = "columnright9"
                    Saveregistrysetting(tempvalue, ColumnRight(9))
                    tempvalue = "columnright10"
                    Saveregistrysetting(tempvalue, ColumnRight(10))
                End If
            Catch ex As Exception
                tempvalue = "E2" : LogErrorMessage(tempvalue, "getsetregistrysettings")
            End Try

            Try
                tempvalue = "ganttshowstatusline"
                ' Each numeric option is turned into text with CStr before saving, matching the
                ' integer reads on load.
                temp1 = CStr(ganttshowstatusline)
                Saveregistrysetting(tempvalue, temp1)
                temp1 = "Graph1Type" : Saveregistrysetting(temp1, Graph1Type)
                temp1 = "Graph2Type" : Saveregistrysetting(temp1, Graph2Type)
                temp1 = "graphcum1"
                tempvalue = CStr(graphcum1)
                Saveregistrysetting(temp1, tempvalue)
                tempvalue = "graphcum2"
                temp1 = CStr(graphcum2)
                Saveregistrysetting(tempvalue, temp1)
                temp1 = "ganttshowcurrentdateline"
                tempvalue = CStr(ganttshowcurrentdateline)
                Saveregistrysetting(temp1, tempvalue)
                SaveValuesetalignmentSetting(valuesetalignment)
                tempvalue = "icriticaltasksred"
                temp1 = CStr(icriticaltasksRed)
                Saveregistrysetting(tempvalue, temp1)
                temp1 = "iOverrideTitle"
                tempvalue = CStr(iOverrideTitle)
                Saveregistrysetting(temp1, tempvalue)

                tempvalue = "iBestFit" : temp1 = CStr(iSetBestFit)
                Saveregistrysetting(tempvalue, temp1)
                temp1 = "iShowBaseline" : tempvalue = CStr(iShowBaseline)
                Saveregistrysetting(temp1, tempvalue)
                ' Added 4.4.0.1 AddProjectSummaryTask
                tempvalue = "iAddProjectSummaryBars" : temp1 = CStr(iAddProjectSummaryBars)
                Saveregistrysetting(tempvalue, temp1)
                temp1 = "iShowLegend"
                tempvalue = CStr(iShowLegend)
                Saveregistrysetting(temp1, tempvalue)
                tempvalue = "isDateSensitive" : temp1 = CStr(isDateSensitive)
                Saveregistrysetting(tempvalue, temp1)
                temp1 = "iShowNotesOnSchedule"
                tempvalue = CStr(iShowNotesOnSchedule)
                Saveregistrysetting(temp1, tempvalue)
                tempvalue = "linesperpage"
                temp1 = CStr(LinesPerPage)
                Saveregistrysetting(tempvalue, temp1)
                temp1 = "majortypestring" : Saveregistrysetting(temp1, majortypestring)
                ' The minortypestring key receives ptemplatename, the same value written to the
                ' ptemplatename key.
                temp1 = "minortypestring" : Saveregistrysetting(temp1, ptemplatename)
                temp1 = "ptemplatename" : Saveregistrysetting(temp1, ptemplatename)
                temp1 = "OptionalConnector1"
                tempvalue = CStr(ganttoptionalconnector(1))
                Saveregistrysetting(temp1, tempvalue)
                tempvalue = "OptionalConnector2"
                temp1 = CStr(ganttoptionalconnector(2))
                Saveregistrysetting(tempvalue, temp1)
                temp1 = "OptionalConnector3"
                tempvalue = CStr(ganttoptionalconnector(3))
                Saveregistrysetting(temp1, tempvalue)
                tempvalue = "OptionalConnector4"
                temp1 = CStr(ganttoptionalconnector(4))
                Saveregistrysetting(tempvalue, temp1)

                ' CStr follows the current culture, so 8.5 may become "8,5"; the swap stores
                ' "8.5", which the load branch reads back correctly. The strings are built in
                ' every mode but written only outside customtemplate.
                temp2 = CStr(pagesizex)
                temp2 = Replace(temp2, ",", ".")
                temp3 = CStr(pagesizey)
                temp3 = Replace(temp3, ",", ".")
                If WhichMain <> "customtemplate" Then
                    temp1 = "papersizestring"
                    Saveregistrysetting(temp1, papersizestring)
                    temp1 = "pagesizex"
                    Saveregistrysetting(temp1, temp2)
                    temp1 = "pagesizey"
                    Saveregistrysetting(temp1, temp3)
                End If

                temp1 = "reducerows"
                tempvalue = CStr(iReduceRows)
                Saveregistrysetting(temp1, tempvalue)
                tempvalue = "shadetaskrowpercent"
                temp1 = CStr(shadetaskrowpercent)
                Saveregistrysetting(tempvalue, temp1)

                temp1 = "stoplight1" : Saveregistrysetting(temp1, ganttstoplight1)
                temp1 = "stoplight2" : Saveregistrysetting(temp1, ganttstoplight2)
                temp1 = "stoplight3" : Saveregistrysetting(temp1, ganttstoplight3)
                temp1 = "stoplight4" : Saveregistrysetting(temp1, ganttstoplight4)
                temp1 = "stoplight5" : Saveregistrysetting(temp1, ganttstoplight5)


                temp1 = "Stoplighttype" : Saveregistrysetting(temp1, Stoplighttype)

                ' The showlegend and iShowLegend keys both get the current iShowLegend value, so
                ' both reads on the next load agree.
                temp1 = "showlegend"
                tempvalue = CStr(iShowLegend)
                Saveregistrysetting(temp1, tempvalue)
                tempvalue = "showstoplightcomparecolumns"
                temp1 = CStr(Ganttshowstoplightcomparecolumns)
                Saveregistrysetting(tempvalue, temp1)

                Setcommonuniqueid(projectrefreshvariable)
                temp1 = "UseMatchingColors" : tempvalue = CStr(UseMatchingColors)
                Saveregistrysetting(temp1, tempvalue)
                tempvalue = "WhichSymbologyToolbox"
                temp1 = CStr(WhichSymbologyToolbox)
                Saveregistrysetting(tempvalue, temp1)
            Catch ex As Exception
                temp1 = "E3" : Logerrormessage(temp1, "getsetregistrysettings")
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Nothing gives False. Otherwise the text is normalized by FixedUpText and accepted only if it
    ''' equals "name" or "activityname".
    ''' </summary>
    Public Function IsNameField(ByVal fld As String) As Boolean ' works in all products
        If fld Is Nothing Then Return False
        Dim s As String = FixedUpText(fld)
        Return (s = "name" OrElse s = "activityname")
    End Function
    ''' <summary>
    ''' Returns p(0) from the first pair whose p(1) equals the normalized name. Nothing, an empty
    ''' normalized name, "none" or no match all return the input exactly as passed, not normalized.
    ''' Example: with a pair (a, b), "b" returns "a", and "a" returns "a" unchanged.
    ''' </summary>
    Public Function CanonicalFieldName(ByVal fld As String) As String
        'convert to MSP field name if nec
        If fld Is Nothing Then Return fld
        Dim fn As String = FixedUpText(fld)
        If Len(fn) = 0 OrElse fn = "none" Then Return fld
        For Each p In CrossProductFieldPairs
            If fn = p(1) Then
                Return p(0)
            End If
        Next
        Return fld
    End Function

    ''' <summary>
    ''' Direction depends on bIsFileP6XML: when it is True a match on p(0) returns p(1); otherwise
    ''' it behaves like CanonicalFieldName, mapping p(1) back to p(0). With pair (a, b) and the flag
    ''' True, "a" gives "b" while "b" comes back unchanged. The flag is read on every pass, so it
    ''' must be set before calling.
    ''' </summary>
    Public Function MapFieldForCurrentProduct(ByVal fld As String) As String
        If fld Is Nothing Then Return fld
        Dim fn As String = FixedUpText(fld)
        If Len(fn) = 0 OrElse fn = "none" Then Return fld
        For Each p In CrossProductFieldPairs
            If bIsFileP6XML Then
                If fn = p(0) Then Return p(1)
            Else
                If fn = p(1) Then Return p(0)
            End If
        Next
        Return fld
    End Function

    ''' <summary>
    ''' A failure of the foreground-permission call is ignored so the activation attempt still runs;
    ''' activate is a late-bound call resolved on the schedule object at run time, and its failure
    ''' is only logged.
    ''' </summary>
    Public Sub BringMilestonesForward(ByVal ObjMilestones As Object)

        Try
            AllowSetForegroundWindowW(-1)
        Catch ex As Exception

        End Try
        Try
            If Not ObjMilestones Is Nothing Then ObjMilestones.activate()
        Catch ex As Exception
            Dim t = "E1" : Logerrormessage(t, "BringMilestonesForward")
        End Try

    End Sub
    ''' <summary>
    ''' BulkUpdateEnd runs outside the Try, so an exception from it reaches the caller and the
    ''' streamedundo property is not set; the property is set only for a schedule object that is not
    ''' Nothing.
    ''' </summary>
    Public Sub RestoreUndo(ByVal ObjMilestones As Object)
        BulkUpdateEnd(ObjMilestones)
        Try
            If Not ObjMilestones Is Nothing Then ObjMilestones.setmiscproperty("streamedundo", 1)

        Catch ex As Exception
            Dim t = "E1" : Logerrormessage(t, "RestoreUndo")
        End Try

    End Sub
    ''' <summary>
    ''' Steps run in order: undo is restored, the status form hidden, trailing blank rows removed,
    ''' temp files deleted, then anti-aliasing is reapplied from the registry through
    ''' SmartStringToInt with a fallback of 0, before the modeless message is closed and the
    ''' schedule is brought forward and kept open. Most later steps sit in their own Try, so one
    ''' failure does not stop the rest.
    ''' </summary>
    Public Sub CleanupAndEnd(ByVal ObjProject As Project, ByVal ObjMilestones As Object)
        FNname = "Cleanup"
        RestoreUndo(ObjMilestones)

        Try
            formstatusformx.Hide()
        Catch ex As Exception

        End Try
        ' This call is outside any Try, so an exception from the blank-line removal ends the
        ' cleanup here and reaches the caller.
        If Not ObjMilestones Is Nothing Then Deleteblanklinesatendofschedule(ObjMilestones)
        ' Only the module's PowerPoint reference is cleared; nothing here closes that application.
        objPowerPointApplication = Nothing

        Try
            KillTempFiles()
        Catch ex As Exception
            Dim t = "E8" : Logerrormessage(t, "Cleanup")
        End Try

        Try
            If Not ObjMilestones Is Nothing Then
                Dim t = "iAntiAliasSetting" : iAntiAliasSetting = SmartStringToInt(Getregistrysetting(t, "0"), 0)
                ObjMilestones.setmiscproperty("UseAntiAliasing", iAntiAliasSetting)
            End If
        Catch ex As Exception
            Dim t = "E1" : Logerrormessage(t, "Cleanup")
        End Try

        Try
            If Not ObjMilestones Is Nothing Then
                ObjMilestones.destroymodelessmessage()
            End If
        Catch ex As Exception
            Dim t = "E2" : Logerrormessage(t, "Cleanup")
        End Try

        Try 'bring to front
            If Not ObjMilestones Is Nothing Then
                BringMilestonesForward(ObjMilestones)
                ' A failed refresh is ignored so keepscheduleopen still runs.
                Try
                    ObjMilestones.refresh()
                Catch ex As Exception

                End Try
                ObjMilestones.keepscheduleopen()
            End If
        Catch ex As Exception
            Dim t = "E3" : Logerrormessage(t, "Cleanup")
        End Try
        Try
            ObjMilestones = Nothing
        Catch ex As Exception
            Dim t = "E4" : Logerrormessage(t, "Cleanup")
        End Try

    End Sub
    ''' <summary>
    ''' A Nothing argument falls back to CommonProjectObject; because the parameter is ByVal, the
    ''' caller's variable is untouched. If both are Nothing, no window is minimized.
    ''' </summary>
    Public Sub MinimizeProjectWindow(ByVal ObjProject As Project)
        Try
            If ObjProject Is Nothing Then ObjProject = CommonProjectObject
            If Not ObjProject Is Nothing Then
                ObjProject.Application.AppMinimize()
            End If
        Catch ex As Exception
            Dim t = "E1" : Logerrormessage(t, "MinimizeProjectWindow")
        End Try
    End Sub

    ''' <summary>
    ''' Shows a "Process Canceled." message. ObjMilestones is used without a Nothing check, so a
    ''' missing schedule throws inside the With and is logged as E1, skipping the message box. The
    ''' Project window is minimized before the message is displayed.
    ''' </summary>
    Public Sub CleanupwithCancelMessageMain(ByVal objproject As Project, ByVal ObjMilestones As Object)
        Dim sout As String
        Dim t As String
        Try
            FNname = "CleanupwithCancelMessage"
            sout = "Process Canceled. "
            Deleteblanklinesatendofschedule(ObjMilestones)
            With ObjMilestones
                Dim t1 As String = "iAntiAliasSetting"
                iAntiAliasSetting = SmartStringToInt(Getregistrysetting(t1, "0"), 0)
                .setmiscproperty("UseAntiAliasing", iAntiAliasSetting)
                .destroymodelessmessage()
                MinimizeProjectWindow(objproject)

                .displaymessagebox(sout)
            End With

        Catch ex As Exception
            t = "E1" : Logerrormessage(t, "CleanupwithCancelMessage")
        End Try

        Try
            ' Temp files are removed here only when bTempfilesloaded is set; CleanupAndEnd then
            ' calls KillTempFiles again without that check and repeats the anti-aliasing,
            ' blank-line and modeless-message steps.
            If bTempfilesloaded Then KillTempFiles()
        Catch ex As Exception
            t = "E2" : Logerrormessage(t, "CleanupwithCancelMessage")
        End Try
        CleanupAndEnd(objproject, ObjMilestones)

    End Sub

End Module 'MPCWizMain

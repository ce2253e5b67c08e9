' Fills one column of a milestones chart object with field values read from the active Microsoft
' Project schedule, matching each chart row to a task through a row tag that holds a task name and
' an optional project nickname. Populatecolumn loads the milestones object from a file named in
' the registry and stores it in MPCMainA.objmilestones. It then resolves the active project and
' its nickname through Whatistheactivenickname, walks every chart line, and uses Project's Find to
' select the matching task before copying its field value into the cell. It ends by releasing the
' shared Project references through CleanupAndEnd, and exits the process when OwnsTheProcess is
' true. Iscurrentprojectscheduleonrefreshlist separately reports whether the active project
' appears on the refresh list, with a short list text counting as a match.
Imports Microsoft.Office.Interop
Imports BrasaFen.MPCMain

Partial Public Module MPCWizFns
    Public Sub Populatecolumn()
        Dim columnnumber As Integer
        Dim classicec As String
        Dim activenickname As String = ""

        BrasaFen.MPCWizMain.FNname = "populatecolumn"
        Dim objmpc As Object = Nothing
        Dim itemp, startpage As Integer
        Dim objtask As MSProject.Task
        Dim taskname, taskuniqueid As String
        Dim cellcontents As Integer
        Dim mastermilesprojectfilename As String
        Dim contents, cellstrcontents As String
        Dim valuetfound As Boolean
        Dim temprow As Integer
        Dim arrcontents() As String
        Dim line1, line2 As String
        Dim numberoflines As Integer
        Try
            line1 = "refreshmilestonesfilename"
            line2 = "xxx" ' default value
            ' The second argument is the default passed with the key name, so a missing key yields
            ' "xxx" as the file name.
            mastermilesprojectfilename = MPCFormsFns.Getregistrysetting(line1, line2)
            objmpc = MPCFormsFns.Getmilestonesobjectfile(mastermilesprojectfilename)
            Logthis("milestonesfilename: " & mastermilesprojectfilename, "PopulateColumn", MPCMainA.objmilestones)
            ' The shared object is assigned only after the first Logthis, so that log call still
            ' receives the previous milestones object.
            MPCMainA.objmilestones = objmpc

            Logthis("Milestones Object activate", "PopulateColumn", MPCMainA.objmilestones)
            objmpc.activate()
            Logthis("ok", "PopulateColumn", MPCMainA.objmilestones)
        Catch ex As Exception

            line2 = "E1"
            Logerrormessage(line2, "populatecolumn")

        End Try
        ' Any failure in the first Try leaves objmpc as Nothing, so the routine stops here rather
        ' than calling methods on it later.
        If objmpc Is Nothing Then
            If MPCFormsFns.OwnsTheProcess() Then System.Environment.Exit(0)
            Exit Sub
        End If
        Logthis("1", "populatecolumn", MPCMainA.objmilestones)

        If MPCMainA.MicrosoftProjectObject Is Nothing Then
            Logthis("No active Microsoft Project schedule.  Unable to populate schedule.", "populatecolumn", MPCMainA.objmilestones)
            BrasaFen.MPCWizMain.DoStandardMessageBox("No active Microsoft Project schedule.  Unable to populate schedule.")
            If MPCFormsFns.OwnsTheProcess() Then System.Environment.Exit(0)
            Exit Sub
        End If

        ' Project is running but has no open schedule, so Project is closed with a save prompt and
        ' the shared reference is cleared before cleanup.
        If MPCMainA.MicrosoftProjectObject.ActiveProject Is Nothing Then
            Logthis("No active Microsoft Project schedule.  Unable to populate schedule.", "populatecolumn", MPCMainA.objmilestones)
            BrasaFen.MPCWizMain.DoStandardMessageBox("No active Microsoft Project schedule.  Unable to populate schedule.")
            MPCMainA.MicrosoftProjectObject.Quit(MSProject.PjSaveType.pjPromptSave)
            MPCMainA.MicrosoftProjectObject = Nothing
            Call MPCFormsFns.CleanupAndEnd()
            If MPCFormsFns.OwnsTheProcess() Then System.Environment.Exit(0)
            Exit Sub
        End If

        cellcontents = 0
        Try
            ' discover the related project
            MPCFormsFns.objproject = MPCMainA.MicrosoftProjectObject.ActiveProject
            mastermilesprojectfilename = MPCFormsFns.objproject.FullName
            objmpc.SetLastUsedMPPFile(mastermilesprojectfilename)
            ' get the master list index for this project
            temprow = MPCModule1.GetMasterRefreshListFromRegistry(MPCMainA.objmilestones.GetProjectRefreshList)
            ' A count of zero, or an exception before the assignment, leaves activenickname empty,
            ' which later lets every tagged row through the nickname filter.
            If temprow > 0 Then
                activenickname = Whatistheactivenickname(mastermilesprojectfilename, temprow)
            Else
                activenickname = ""
            End If
        Catch ex As Exception
            line2 = "E2"
            Logerrormessage(line2, "populatecolumn")
        End Try

        Try
            ' A failure here is only logged; population continues with whatever custom fields are
            ' already known.
            Call MPCFormsFns.GetServerCustomEnterpriseTaskFields() ' make sure we are updated
        Catch ex As Exception
            line2 = "Exception: " & ex.Message
            Logerrormessage(line2, "MPCWizFns")
        End Try
        Try
            line2 = "populatecolumnnumber"
            line1 = "0"
            columnnumber = MPCFormsFns.Getregistrysettinginteger(line2, line1)

            ' The column number comes from the registry with a default of 0. Only 1 to 20 is
            ' accepted; anything else skips population, and because cellcontents stays 0 the "must
            ' be tagged" message is shown.
            If columnnumber > 0 And columnnumber <= 20 Then
                objmpc.use20columns()
                classicec = objmpc.getcolumnproperty(columnnumber, "columntag")
                numberoflines = objmpc.getnumberoflines()

                ' Get the uniqueid field name from the registry
                line1 = "projectrefreshvariable"
                line2 = "uniqueid"
                projectrefreshvariable = MPCFormsFns.Getregistrysetting(line1, line2)
                Call Setcommonuniqueid(projectrefreshvariable)
                Call Logthis2("Populating column from project file: " & MPCFormsFns.objproject.Name & " field: " & classicec, MPCMainA.objmilestones)
                If numberoflines > 0 Then
                    ' When the column shows task names, the column's indent property is set to
                    ' 0.1.
                    If LCase(classicec) = "name" Then objmpc.setcolumnproperty(columnnumber, "indent", "0.1")
                    For itemp = 1 To numberoflines
                        ' first check for tagged rows
                        contents = objmpc.getcelltag(itemp, columnnumber)
                        ' If the target cell has no tag, the row's first non-empty tag from
                        ' columns 1 to 20 is used instead. When no column has one, contents ends
                        ' as column 20's empty value and the row is skipped further down.
                        If contents Is Nothing Or Len(contents) < 1 Then
                            ' to support cells with no tags we search the other columns for a tag
                            For index1 As Integer = 1 To 20
                                contents = objmpc.getcelltag(itemp, index1)
                                If contents <> Nothing And Len(contents) > 0 Then
                                    Exit For
                                End If
                            Next
                        End If

                        ' The chart is moved to the page that holds this line before cells are
                        ' written, and only when it differs from the current page.
                        startpage = objmpc.getpageoftaskline(itemp)
                        currentpage = objmpc.getcurrentpage
                        If startpage <> currentpage Then objmpc.setcurrentpage(startpage)

                        ' we get both the name and the project nickname by dissecting the tag of the task.
                        arrcontents = Split(contents, ",")
                        ' The tag format is "name,nickname", so "Design Review,ALPHA" gives
                        ' taskname "Design Review" and taskuniqueid "ALPHA"; a tag without a comma
                        ' leaves taskuniqueid empty.
                        taskname = arrcontents(0)
                        taskuniqueid = ""
                        If UBound(arrcontents) > 0 Then
                            taskuniqueid = arrcontents(1)
                        End If
                        ' check that we are looking at taglets for the right project file
                        ' Note that if there is no activenickname then we will populate all columns in every project file opened (usual case)
                        If Len(activenickname) <= 2 OrElse LCase(taskuniqueid) = LCase(activenickname) Then

                            If taskname <> Nothing And Len(taskname) > 0 Then
                                ' This counts rows that pass the filter and have a name, whether
                                ' or not a task is later found, so the closing message appears
                                ' only when no such row exists.
                                cellcontents += 1
                                ' find the task whose projectrefreshvariable field holds the tagged name
                                valuetfound = False
                                Try
                                    ' the try block does not catch an error - we must check for success instead
                                    valuetfound = MPCFormsFns.objproject.Application.Find(projectrefreshvariable, "", taskname, True, False, , 5)
                                Catch ex As Exception
                                    line2 = "Exception: " & ex.Message
                                    Logerrormessage(line2, "MPCWizFns")
                                End Try

                                If Not valuetfound Then
                                    Try
                                        ' These are fallback attempts using the "=" and "equals"
                                        ' tests, made only when the first Find did not report
                                        ' success.
                                        valuetfound = MPCFormsFns.objproject.Application.Find(projectrefreshvariable, "=", taskname)
                                        If Not valuetfound Then
                                            valuetfound = MPCFormsFns.objproject.Application.Find(projectrefreshvariable, "equals", taskname)
                                        End If
                                    Catch ex As Exception
                                        line2 = "Exception: " & ex.Message
                                        Logerrormessage(line2, "MPCWizFns")
                                    End Try
                                End If

                                If valuetfound Then

                                    ' A successful Find selects the matching task, so the first
                                    ' task in the active selection is the found one.
                                    objtask = MPCFormsFns.objproject.Application.ActiveSelection.Tasks.Item(1)
                                    cellstrcontents = MPCaltezo.GetTaskValue(objtask, classicec)
                                    objmpc.putcell(itemp, columnnumber, cellstrcontents)
                                    ' the full tag is kept, the field value is displayed
                                    objmpc.putcelltag(itemp, columnnumber, contents)
                                    objmpc.refreshtask(itemp)

                                End If    ' searching for the find...


                            End If
                        End If

                    Next itemp
                End If

            End If
        Catch ex As Exception
            line2 = "E3"
            Logerrormessage(line2, "populatecolumn")
        End Try

        If cellcontents = 0 Then
            objmpc.DisplayMessageBox("To populate a column, the rows must first be tagged with the Microsoft Project unique identifiers.")
        End If
        ' The schedule is left open while the shared Project references are dropped before
        ' cleanup.
        objmpc.keepscheduleopen()
        MPCMainA.MicrosoftProjectObject = Nothing
        MPCFormsFns.objproject = Nothing
        Call MPCFormsFns.CleanupAndEnd()
        If MPCFormsFns.OwnsTheProcess() Then System.Environment.Exit(0)
    End Sub
    ''' <summary>
    ''' Takes the text after the first "&gt;" in the path, strips "&lt;", "&gt;" and "\", and
    ''' compares the result, ignoring case, with refreshmultifilenames 1 to n. Example:
    ''' "&lt;srv&gt;\Plan.mpp" has length 14 and "&gt;" at 5, so Right takes 9 characters,
    ''' "\Plan.mpp", leaving "Plan.mpp". With no "&gt;", InStr gives 0 and the whole path, minus
    ''' backslashes, is compared. Returns the matching nickname, or "" when nothing matches.
    ''' </summary>
    Public Function Whatistheactivenickname(ByVal projectname As String, ByVal numberofrefreshfiles As Integer) As String
        Dim value As String = ""
        BrasaFen.MPCWizMain.FNname = "whatistheactivenickname"
        'Note:  may be called in some cases where objmilestones object is out of date.
        Dim i As Integer
        Dim nick, temp, rightstuff As String
        temp = projectname
        Dim leninput, instrnumber, lenrighter As Integer
        leninput = Len(temp)
        instrnumber = InStr(temp, ">")
        lenrighter = leninput - instrnumber
        rightstuff = Microsoft.VisualBasic.Right(temp, lenrighter)
        rightstuff = Replace(rightstuff, "<", "")
        rightstuff = Replace(rightstuff, ">", "")
        rightstuff = Replace(rightstuff, "\", "")
        ' rightstuff is it - get the responding project nickname and return it
        If numberofrefreshfiles > 0 Then
            ' The first match wins. A count of zero or less skips the loop and returns "".
            For i = 1 To numberofrefreshfiles
                temp = refreshmultifilenames(i)
                nick = refreshmultinicknames(i)
                If LCase(temp) = LCase(rightstuff) Then
                    value = nick
                    Exit For
                End If
            Next
        End If
        Return value

    End Function
    ''' <summary>
    ''' A list text shorter than 10 characters, or a negative count from GetMasterRefreshList,
    ''' returns True. Otherwise True means the active project's Name equals one of the entries at
    ''' indices 0 to number. An exception is logged and the value reached so far is returned.
    ''' </summary>
    Public Function Iscurrentprojectscheduleonrefreshlist(ByVal Milestonesobject As Object) As Boolean

        Dim bvalue As Boolean = False
        BrasaFen.MPCWizMain.FNname = "iscurrentprojectscheduleonrefreshlist"
        Dim temp As String
        Try
            temp = Milestonesobject.GetProjectRefreshList

            If Len(temp) < 10 Then
                bvalue = True
                ' Exit Try leaves the block with bvalue already True, skipping the list parse.
                Exit Try
            End If
            Dim number As Integer
            number = GetMasterRefreshList(temp)
            If number < 0 Then
                bvalue = True
            Else
                Dim currentprojectfilename, prnick As String
                For i As Integer = 0 To number
                    currentprojectfilename = refreshmultifilenames(i)
                    prnick = refreshmultinicknames(i)
                    ' Name is compared rather than a full path, and the loop keeps running after a
                    ' match, which leaves bvalue True.
                    If MPCMainA.MicrosoftProjectObject.ActiveProject.Name = currentprojectfilename Then
                        bvalue = True
                    End If
                Next
            End If
        Catch ex As Exception
            Dim line2 As String = "error 1"
            Logerrormessage(line2, BrasaFen.MPCWizMain.FNname)
        End Try

        Return bvalue

    End Function
End Module

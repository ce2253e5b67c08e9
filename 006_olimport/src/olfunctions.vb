' Links Outlook folders to a schedule held in the late-bound object milestonesobject: it finds
' calendar and task folders, records the chosen one, and builds a chart from it.
' BuildTheFolderList walks every store through EnumerateFoldersOnly into parallel 1-based arrays
' (masterfolderlist, outlookfoldertype, OutlookFolderList, OutlookFolderFullName) counted by
' masterfoldercount. MakeAChart then copies the entry at SelectedFolderIndex into pickedfolder,
' which the field-list routines read. olName, set by Getoutlookobjects, must be ready before the
' folder walk, and logging, headings and columns all go through milestonesobject. Settings persist
' through GetSetting/SaveSetting wrappers, and ReleaseAllObjects ends the process whenever
' milestonesobject is still held.
Imports System.Drawing.Image
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Module olfunctions
    ''' <summary>
    ''' Holds the index of the last filled slot in taskfields, not a count: after the fixed names it
    ''' is 17 for 18 entries at indices 0 to 17.
    ''' </summary>
    Public ntaskfields As Integer
    Public taskfields(50) As String
    ''' <summary>
    ''' Same convention for calendarfields: the index of the last used slot, 17 once the fixed
    ''' calendar names are in.
    ''' </summary>
    Public ncalendarfields As Integer
    Public calendarfields(50) As String
    Public noutlookfolders As Integer
    ''' <summary>
    ''' masterfolderlist, outlookfoldertype and OutlookFolderFullName are parallel 1-based arrays
    ''' filled by the Enumerate routines and counted by masterfoldercount; entry k of each describes
    ''' the same folder as OutlookFolderList(k), and slot 0 is never written by them.
    ''' </summary>
    Public masterfolderlist(1000) As String
    Public masterfoldercount As Integer
    ''' <summary>
    ''' Holds each folder's Outlook DefaultItemType, compared against OlItemType values to tell
    ''' calendar folders from task folders.
    ''' </summary>
    Public outlookfoldertype(1000) As Integer
    ''' <summary>
    ''' Display text in the form "Name  ( Parent )", the string AddFolderNamesToList saves as the
    ''' chosen folder's name.
    ''' </summary>
    Public OutlookFolderFullName(1000) As String
    Public ncustomfieldnames As Integer
    ''' <summary>
    ''' 1-based, filled by GetCustomFields from index 1, so ncustomfieldnames is both the count and
    ''' the last used index.
    ''' </summary>
    Public customfieldnames(100) As String
    ''' <summary>
    ''' Set by LoadTemplate2 to "ol" plus the lowercased, space-free template name.
    ''' </summary>
    Public CurrentTemplateName As String
    Public connectorbitmapnames(100) As String
    Public bitmapnames(100) As String
    ''' <summary>
    ''' SetDateHeadingsNew picks its heading scale from the day span between ScheduleStartDate and
    ''' ScheduleFinishDate.
    ''' </summary>
    Public ScheduleStartDate As Date
    Public ScheduleFinishDate As Date
    Public DateRangeStart As Date
    Public DateRangeFinish As Date
    Public OutlineLevel As Integer

    Public CCBarType(10) As Integer
    Public CCSymShape(10) As Integer
    Public CCSymLevel(10) As Integer
    Public CCDateField(10) As String
    Public CCSymbolNote(10) As String
    Public CCSymText1(10) As String
    Public CCSymText2(10) As String
    Public CCSymText3(10) As String
    Public sysfolder As String
    ''' <summary>
    ''' Set by Checkforescapekey from the automation object's escape-key report.
    ''' </summary>
    Public bCancelTasks As Boolean
    Public CurrentFolderType As Integer
    ''' <summary>
    ''' 1-based index into the folder arrays; restored from and saved to the settings store, and
    ''' used by MakeAChart to pick pickedfolder.
    ''' </summary>
    Public SelectedFolderIndex As Integer
    Public SelectedFolderDefaultItemType As Integer
    ''' <summary>
    ''' Late-bound automation object for the schedule; the logging helpers, heading, column and
    ''' teardown routines all call through it.
    ''' </summary>
    Public milestonesobject As Object
    Public WizardLeft As Integer
    Public WizardTop As Integer
    ''' <summary>
    ''' Holds the raw string reply from CheckForEscapeKey; only "true" in any letter case counts as
    ''' a cancel.
    ''' </summary>
    Public cancelled As String
    Public btempfilesloaded As Boolean
    Public ScheduleChartType As String
    ''' <summary>
    ''' LeftColumn1 to 5 and RightColumn1 to 5 hold lowercased setting values; SetUpCalendarColumns
    ''' maps them to schedule columns 1-5 and 11-15.
    ''' </summary>
    Public LeftColumn1 As String
    Public LeftColumn2 As String
    Public LeftColumn3 As String
    Public LeftColumn4 As String
    Public LeftColumn5 As String
    Public RightColumn1 As String
    Public RightColumn2 As String
    Public RightColumn3 As String
    Public RightColumn4 As String
    Public RightColumn5 As String
    Public MilestonesRowNumber As Integer
    Public iScheduleImage As System.Drawing.Image
    ''' <summary>
    ''' Returns True only when DatePart can read a year from the text and that year lies from 1000
    ''' to 2500; unreadable text lands in the Catch and gives False, as does a year of 2600.
    ''' </summary>
    Public Function IsThisDateValid(ByVal datein As String) As Boolean
        Logthis("1", "IsThisDateValid 1")
        Dim i As Integer
        Dim bRetVal As Boolean = True
        Try
            i = DatePart("yyyy", datein)
            If i > 2500 Or i < 1000 Then
                bRetVal = False
            End If
        Catch ex As Exception
            bRetVal = False
        End Try
        Return bRetVal
    End Function


    ''' <summary>
    ''' Rebuilds taskfields from scratch: 18 fixed task field names at indices 0 to 17, then the
    ''' user-defined property names of pickedfolder, which must already be set, as MakeAChart does.
    ''' </summary>
    Public Sub Setuptaskfields()
        'use task fields for the task list
        Logthis("1", "setuptaskfields")
        ' Resetting to 0 discards an earlier list; old entries past the new end stay in the array
        ' but lie beyond ntaskfields.
        ntaskfields = 0

        taskfields(ntaskfields) = "% Complete"
        ntaskfields += 1
        taskfields(ntaskfields) = "Actual Work"
        ntaskfields += 1
        taskfields(ntaskfields) = "Body"
        ntaskfields += 1
        taskfields(ntaskfields) = "Categories"
        ntaskfields += 1
        taskfields(ntaskfields) = "Company"
        ntaskfields += 1
        taskfields(ntaskfields) = "Complete"
        ntaskfields += 1
        taskfields(ntaskfields) = "Contacts"
        ntaskfields += 1
        taskfields(ntaskfields) = "Date Completed"
        ntaskfields += 1
        taskfields(ntaskfields) = "Due Date"
        ntaskfields += 1
        taskfields(ntaskfields) = "Mileage"
        ntaskfields += 1
        taskfields(ntaskfields) = "Priority"
        ntaskfields += 1
        taskfields(ntaskfields) = "Recurring"
        ntaskfields += 1
        taskfields(ntaskfields) = "Role"
        ntaskfields += 1
        taskfields(ntaskfields) = "Sensitivity"
        ntaskfields += 1
        taskfields(ntaskfields) = "Start Date"
        ntaskfields += 1
        taskfields(ntaskfields) = "Status"
        ntaskfields += 1
        taskfields(ntaskfields) = "Subject"
        ntaskfields += 1
        ' No increment follows the last fixed name, so ntaskfields is 17 here and the loop's
        ' pre-increment puts the first custom name at 18.
        taskfields(ntaskfields) = "Total Work"

        Try
            ' If pickedfolder cannot be read, the failure is logged and taskfields keeps only the
            ' fixed names.
            If pickedfolder.UserDefinedProperties.Count > 0 Then
                Dim fieldcount As Integer
                fieldcount = pickedfolder.UserDefinedProperties.Count
                ' UserDefinedProperties is a 1-based Outlook collection. Names go after the fixed
                ' entries, from index 18 up. At most 33 fit under the bound of 50; after that the
                ' exception is logged and the rest are dropped.
                For i = 1 To fieldcount
                    Dim newfieldname As String
                    newfieldname = pickedfolder.UserDefinedProperties.Item(i).Name
                    ntaskfields += 1
                    taskfields(ntaskfields) = newfieldname
                Next i
            End If
        Catch ex As Exception
            Logerrormessage("1", "setuptaskfields")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the folder arrays by walking each top-level folder under olName, which must already
    ''' be set (Getoutlookobjects does this); EnumerateFoldersOnly appends calendar and task
    ''' folders, and in task mode the list is then narrowed to task folders.
    ''' </summary>
    Public Sub BuildTheFolderList()
        Dim holdercounter As Integer
        Dim newcounter As Integer
        ' These scratch arrays reach index 300 while the master arrays reach 1000; if more than
        ' 300 task folders match, the copy loop throws before anything is written back and the
        ' Catch leaves the unfiltered list in place.
        Dim tempfolderlist(300) As String
        Dim tempfoldertype(300) As Integer
        Dim tempolfolder(300) As Outlook.Folder
        Dim fullfoldername(300) As String
        Dim mainfolder As Outlook.Folder
        Dodebugmessage("BuildTheFolderList", "1")
        Try
            ' Reset so the enumeration refills the arrays from slot 1.
            masterfoldercount = 0
            Dodebugmessage("BuildTheFolderList", "calling EnumerateFoldersOnly")
            For Each mainfolder In olName.Folders
                ' An exception from the reads EnumerateFoldersOnly makes outside its own Try lands
                ' in this Catch, which stops the walk over the remaining stores while keeping
                ' entries already found.
                EnumerateFoldersOnly(mainfolder)
            Next

        Catch ex As Exception
            Logerrormessage("1", "BuildTheFolderList")
            Dodebugmessage("Trouble getting the folder list from Outlook", "BuildTheFolderList")
        End Try
        Dodebugmessage("BuildTheFolderList", "2")
        Try
            newcounter = 0
            ' In task mode the master arrays are compacted in
            ' place to task folders only, keeping 1-based order.
            If CurrentFolderType = Outlook.OlItemType.olTaskItem Then
                ' Example: with entries calendar, task, calendar, task the two tasks go to temp
                ' slots 1 and 2, are written back over master slots 1 and 2, and masterfoldercount
                ' becomes 2.
                For holdercounter = 1 To masterfoldercount
                    Dodebugmessage("BuildTheFolderList", "3")
                    If CurrentFolderType = Outlook.OlItemType.olTaskItem Then
                        If outlookfoldertype(holdercounter) = Outlook.OlItemType.olTaskItem Then
                            newcounter += 1
                            tempfolderlist(newcounter) = masterfolderlist(holdercounter)
                            tempfoldertype(newcounter) = outlookfoldertype(holdercounter)
                            tempolfolder(newcounter) = OutlookFolderList(holdercounter)
                            fullfoldername(newcounter) = OutlookFolderFullName(holdercounter)
                        End If
                    End If
                Next
                Dodebugmessage("BuildTheFolderList", "4")
                For holdercounter = 1 To newcounter
                    masterfolderlist(holdercounter) = tempfolderlist(holdercounter)
                    outlookfoldertype(holdercounter) = tempfoldertype(holdercounter)
                    OutlookFolderList(holdercounter) = tempolfolder(holdercounter)
                    OutlookFolderFullName(holdercounter) = fullfoldername(holdercounter)
                Next
                ' Entries past the new count keep their old data, so code reading the list must
                ' stop at masterfoldercount.
                masterfoldercount = newcounter
            End If
            Dodebugmessage("BuildTheFolderList", "5")
        Catch ex As Exception
            Logerrormessage("2", "BuildTheFolderList")
        End Try

    End Sub
    ''' <summary>
    ''' With bneedobjects it first connects to Outlook and the automation object; with
    ''' baddtodropdown it restores the saved folder index and writes that folder's index, display
    ''' name and type back to the settings store.
    ''' </summary>
    Public Sub AddFolderNamesToList(ByVal bAndRelease As Boolean, ByVal baddtodropdown As Boolean, ByVal bneedobjects As Boolean)
        Dim holdercounter As Integer
        Dim newcounter As Integer
        Dim tempfolderlist(300) As String
        Dim tempfoldertype(300) As Integer
        Dim stemp As String

        Try
            Logthis("1", "AddFolderNamesToList 1")
        Catch ex As Exception
            Logerrormessage("1", "AddFolderNamesToList")
        End Try
        If bneedobjects Then
            ' Getoutlookobjects sets olName and obtains milestonesobject, and on an Outlook
            ' failure shuts everything down.
            Getoutlookobjects()
        End If
        stemp = ""
        If baddtodropdown Then
            Getregistrysetting("outlookfoldertype", "3")
            ' A missing or non-numeric stored index becomes 1, the first folder slot.
            SelectedFolderIndex = Getregistrysettinginteger("outlookselectedindex", CStr(1))
            'clear out old selected index value
            Saveregistrysetting("outlookfoldertypes", stemp)
            Saveregistrysetting("outlookselectedindex", CStr(SelectedFolderIndex))
            ' These lookups assume the folder arrays are already filled; an index beyond
            ' masterfoldercount reads leftover or empty slots, and an empty name is saved as "".
            Saveregistrysetting("outlookfoldername", OutlookFolderFullName(SelectedFolderIndex))
            Saveregistrysetting("outlookfoldertype", CStr(outlookfoldertype(SelectedFolderIndex)))
        End If


    End Sub

    ''' <summary>
    ''' Recurses depth-first through every subfolder of oFolder whatever its item type, recording
    ''' nothing.
    ''' </summary>
    Public Sub EnumerateFoldersanditems(ByVal oFolder As Outlook.Folder)
        Dim subfolders As Outlook.Folders
        Dim subFolder As Outlook.Folder
        Dim nsubfolders As Integer
        Try
            Logthis("1", "EnumerateFoldersanditems")
        Catch ex As Exception
            Logerrormessage("1", "EnumerateFoldersanditems")
        End Try

        'Get the subfolders
        Try
            subfolders = oFolder.Folders
            nsubfolders = subfolders.Count
            If nsubfolders > 0 Then
                For Each subFolder In subfolders
                    EnumerateFoldersanditems(subFolder)
                Next
            Else
            End If
        Catch ex As Exception
            Logerrormessage("2", "EnumerateFoldersanditems")
            ' A failure at any depth shows a message and calls Cleanup, which closes the schedule
            ' without saving and drops milestonesobject.
            milestonesobject.DisplayMessageBox("Trouble accessing list of Outlook folders.  Unable to import or export from Outlook.")
            Cleanup()
        End Try

    End Sub
    ''' <summary>
    ''' Appends each calendar or task subfolder of oFolder to the master arrays and recurses into
    ''' it; a folder of any other type is skipped together with everything beneath it, so a task
    ''' folder nested inside a mail folder is not found.
    ''' </summary>
    Public Sub EnumerateFoldersOnly(ByVal oFolder As Outlook.Folder)
        Dim subFolder As Outlook.Folder
        Dim subfolders As Outlook.Folders
        Dim nsubfolders As Integer
        Dim tempfoldername As String
        Dim nfoldertype As Integer
        Dodebugmessage("EnumerateFoldersOnly", " 1")
        ' These reads sit outside the Try, so a failure here propagates to the caller, such as
        ' BuildTheFolderList.
        subfolders = oFolder.Folders
        Dodebugmessage("EnumerateFoldersOnly", " 2")
        tempfoldername = oFolder.Name
        Dodebugmessage("EnumerateFoldersOnly", " 3")
        nsubfolders = subfolders.Count
        Dodebugmessage("EnumerateFoldersOnly", " 4")
        Try
            If nsubfolders > 0 Then
                For Each subFolder In oFolder.Folders
                    Dodebugmessage("EnumerateFoldersOnly", " 5")
                    nfoldertype = subFolder.DefaultItemType
                    If nfoldertype = Outlook.OlItemType.olAppointmentItem Or nfoldertype = Outlook.OlItemType.olTaskItem Then
                        Dodebugmessage("EnumerateFoldersOnly", " 6")
                        masterfoldercount += 1
                        ' The arrays are dimensioned (1000), so slot 1000 is the last usable one;
                        ' the 1001st match shows a message and End stops the whole process at
                        ' once.
                        If masterfoldercount > 1000 Then
                            milestonesobject.DisplayMessageBox("Too many folders")
                            End
                        End If
                        Dodebugmessage("EnumerateFoldersOnly", " 7")
                        masterfolderlist(masterfoldercount) = subFolder.Name
                        outlookfoldertype(masterfoldercount) = nfoldertype
                        OutlookFolderList(masterfoldercount) = subFolder
                        ' Example: a task folder "Projects" under "Tasks" is listed as "Projects
                        ' ( Tasks )", the parent name telling same-named folders apart.
                        OutlookFolderFullName(masterfoldercount) = subFolder.Name + "  ( " + tempfoldername + " )"
                        ' Recursion follows storing the entry, so each parent precedes its
                        ' children in the list.
                        EnumerateFoldersOnly(subFolder)
                    End If
                Next
            End If
        Catch ex As Exception
            Logerrormessage("1", "EnumerateFoldersOnly")
        End Try

    End Sub
    ''' <summary>
    ''' Same walk as EnumerateFoldersOnly but keeps, and descends into, calendar (appointment)
    ''' folders only.
    ''' </summary>
    Public Sub EnumerateCalendarFoldersOnly(ByVal oFolder As Outlook.Folder)
        Dim subFolder As Outlook.Folder
        Dim subfolders As Outlook.Folders
        Dim nsubfolders As Integer
        Dim tempfoldername As String
        Dim nfoldertype As Integer
        subfolders = oFolder.Folders
        tempfoldername = oFolder.Name
        nsubfolders = subfolders.Count
        Try
            If nsubfolders > 0 Then
                For Each subFolder In oFolder.Folders
                    nfoldertype = subFolder.DefaultItemType
                    If nfoldertype = Outlook.OlItemType.olAppointmentItem Then
                        masterfoldercount += 1
                        If masterfoldercount > 1000 Then
                            milestonesobject.DisplayMessageBox("Too many folders in Outlook.")
                            End
                        End If
                        masterfolderlist(masterfoldercount) = subFolder.Name
                        outlookfoldertype(masterfoldercount) = nfoldertype
                        OutlookFolderList(masterfoldercount) = subFolder
                        OutlookFolderFullName(masterfoldercount) = subFolder.Name + "  ( " + tempfoldername + " )"
                        EnumerateCalendarFoldersOnly(subFolder)
                    End If
                Next
            End If
        Catch ex As Exception
            Logerrormessage("1", "EnumerateCalendarFoldersOnly")
        End Try

    End Sub
    ''' <summary>
    ''' Same walk for task folders only; a calendar folder that holds task subfolders is not
    ''' entered.
    ''' </summary>
    Public Sub EnumerateTaskFoldersOnly(ByVal oFolder As Outlook.Folder)
        Dim subFolder As Outlook.Folder
        Dim subfolders As Outlook.Folders
        Dim nsubfolders As Integer
        Dim tempfoldername As String
        Dim nfoldertype As Integer
        subfolders = oFolder.Folders
        tempfoldername = oFolder.Name
        nsubfolders = subfolders.Count
        Try
            If nsubfolders > 0 Then
                For Each subFolder In oFolder.Folders
                    nfoldertype = subFolder.DefaultItemType
                    If nfoldertype = Outlook.OlItemType.olTaskItem Then
                        masterfoldercount += 1
                        If masterfoldercount > 1000 Then
                            milestonesobject.DisplayMessageBox("Too many folders")
                            End
                        End If
                        masterfolderlist(masterfoldercount) = subFolder.Name
                        outlookfoldertype(masterfoldercount) = nfoldertype
                        OutlookFolderList(masterfoldercount) = subFolder
                        OutlookFolderFullName(masterfoldercount) = subFolder.Name + "  ( " + tempfoldername + " )"
                        EnumerateTaskFoldersOnly(subFolder)
                    End If
                Next

            End If
        Catch ex As Exception
            Logerrormessage("1", "EnumerateTaskFoldersOnly")
        End Try

    End Sub
    ''' <summary>
    ''' Builds the template path from sysfolder and the name, asks the automation object to load it,
    ''' and tears down through ReleaseAllObjects when it reports 0 or the call throws.
    ''' </summary>
    Public Sub LoadTemplate2(ByRef templatename As String)
        Dim ncount As Integer
        Dim mypath As String
        Dim nretcode As Integer
        Dim mo As Object
        mo = milestonesobject
        ' Refreshes sysfolder from the settings store; it is joined with no separator, so it must
        ' end in a backslash.
        Getsysfolder()
        ' Example: "Task List" gives CurrentTemplateName "oltasklist" and the path sysfolder +
        ' "msp\oltasklist.mlp".
        CurrentTemplateName = "ol" + FixedUpText(templatename)
        mypath = Trim(sysfolder + "msp\" + CurrentTemplateName + ".mlp")
        Try
            ' A non-numeric reply is read as 1, that is as success; only a numeric 0 counts as
            ' failure.
            nretcode = SmartStringToInt(mo.LoadFileAsTemplateRC(mypath), 1)
            If nretcode = 0 Then
                milestonesobject.DisplayMessageBox("Unable to load a needed template: " + mypath)
                ' While milestonesobject is held, ReleaseAllObjects ends the process here.
                ReleaseAllObjects(True)

            End If
        Catch ex As Exception
            Logerrormessage("1", "LoadTemplate2")
            milestonesobject.DisplayMessageBox("Unable to load a needed template: " + mypath)
            Logerrormessage("Unable to load a needed template: " + mypath, "LoadTemplate2")
            ReleaseAllObjects(True)
            Exit Sub
        End Try
        mo = Nothing

    End Sub

    ''' <summary>
    ''' Same scheme as Setuptaskfields: 18 fixed calendar field names at indices 0 to 17, then
    ''' pickedfolder's user-defined property names.
    ''' </summary>
    Public Sub Setupcalendarfields()
        Dim tempfield As String
        Try
            Logthis("1", "setupcalendarfields")
        Catch ex As Exception
            Logerrormessage("1", "setupcalendarfields")
            ReleaseAllObjects(True)
        End Try
        ncalendarfields = 0


        calendarfields(ncalendarfields) = "All Day Event"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Billing Information"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Contacts"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Categories"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Duration"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "End"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Importance"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Label"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Location"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Meeting Status"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Message"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Organizer"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Recurring"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Required attendees"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Resources"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Sensitivity"
        ncalendarfields += 1
        calendarfields(ncalendarfields) = "Start"
        ncalendarfields += 1
        ' As with tasks, no increment after the last fixed name leaves ncalendarfields at 17.
        calendarfields(ncalendarfields) = "Subject"
        Try
            If pickedfolder.UserDefinedProperties.Count > 0 Then
                Dim fieldcount As Integer
                fieldcount = pickedfolder.UserDefinedProperties.Count
                ' Custom calendar fields start at index 18. Past index 50 the exception is logged
                ' and the rest are dropped.
                For i = 1 To fieldcount
                    Dim newfieldname As String
                    newfieldname = pickedfolder.UserDefinedProperties.Item(i).Name
                    ncalendarfields += 1
                    calendarfields(ncalendarfields) = newfieldname
                Next i
            End If
        Catch ex As Exception
            Logerrormessage("2", "setupcalendarfields")
        End Try

    End Sub
    ''' <summary>
    ''' Drops the Outlook references, then, if the automation object is held, closes it without
    ''' saving (bAndCloseMilestones True) or keeps the schedule open, and in both cases End
    ''' terminates the process; it returns to its caller only when milestonesobject is already
    ''' Nothing.
    ''' </summary>
    Public Sub ReleaseAllObjects(ByVal bAndCloseMilestones As Boolean)
        Dim mainfolder As Outlook.Folder
        Dim subfolder As Object
        Dodebugmessage("1", "ReleaseAllObjects")

        Try
            For Each mainfolder In olName.Folders
                For Each subfolder In mainfolder.Folders
                    subfolder = Nothing
                Next
            Next
        Catch ex As Exception
            Logerrormessage("1", "ReleaseAllObjects")
        End Try

        ' The Outlook references are cleared even on the path that returns because
        ' milestonesobject was Nothing.
        olName = Nothing
        ol = Nothing
        If milestonesobject Is Nothing Then
            'ignore
        Else
            Try
                If bAndCloseMilestones Then
                    milestonesobject.close("nosave")
                    milestonesobject = Nothing
                    End
                Else
                    milestonesobject.keepscheduleopen()
                    milestonesobject = Nothing
                    End
                End If
            Catch ex As Exception
                ' Even when close or keepscheduleopen throws, the reference is dropped and the
                ' process ends.
                milestonesobject = Nothing
                End
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Cancel path used by Checkforescapekey: shows the cancel message first, then tears down like
    ''' ReleaseAllObjects(True), always closing without saving and ending the process while the
    ''' object is held.
    ''' </summary>
    Public Sub ReleaseAllObjectsWithCancelMessage()
        Dim mainfolder As Outlook.Folder
        Dim subfolder As Object
        milestonesobject.DisplayMessageBox("Operation Cancelled")
        Dodebugmessage("1", "ReleaseAllObjects")

        Try
            For Each mainfolder In olName.Folders
                For Each subfolder In mainfolder.Folders
                    subfolder = Nothing
                Next
            Next
        Catch ex As Exception
            Logerrormessage("1", "ReleaseAllObjects")
        End Try

        olName = Nothing
        ol = Nothing
        If milestonesobject Is Nothing Then
            'ignore
        Else
            Try
                milestonesobject.close("Nosave")
                milestonesobject = Nothing
                End
            Catch ex As Exception
                milestonesobject = Nothing
                End
            End Try
        End If
        milestonesobject.DisplayMessageBox("Operation Cancelled")
    End Sub


    ''' <summary>
    ''' Creates a file named by eight random digits plus "." and Extension in the TEMP folder,
    ''' writes one line into it, closes it and returns its full path; the file is left on disk.
    ''' </summary>
    Public Function MakeTempFileName(ByRef Extension As String) As String
        Dim TempLoc As String
        Dim nfknum As Integer
        Dim iattempt As Integer
        Dim nkk As Integer
        Dim tempfilename As String
        Dim stemp As String
        Try
            Logthis("1", "MakeTempFileName ")
        Catch ex As Exception
        End Try
        MakeTempFileName = ""

        Try
            iattempt = 0
            ' One file number from FreeFile serves every attempt of the loop.
            nfknum = FreeFile()
            Do
                Err.Clear()
                TempLoc = Environ("TEMP") + "\"
                'pick a random file name
                For nkk = 1 To 8
                    ' Rnd()*10 lies from 0 to under 10 and CShort rounds it, so 10 can occur; Str
                    ' gives " 10", LTrim makes "10" and Mid keeps "1", so each step adds one
                    ' digit. Example: 0.96 gives 9.6, rounds to 10, and adds "1".
                    TempLoc = TempLoc + Mid(LTrim(Str(CShort(Rnd() * 10))), 1, 1)
                Next nkk
                stemp = Trim(TempLoc) + "." + Extension
                FileOpen(nfknum, stemp, OpenMode.Output)
                Err.Clear()
                PrintLine(nfknum, "This is a Temp file")
                If Err.Number <= 0 Then
                    Exit Do
                End If
            Loop
            FileClose(nfknum)

            'This next line is needed to fool outlook so it won't find a recipient at the beginning of the file name
            MakeTempFileName = stemp + "A"
            'and an "a" at the end will fool it if it is looking for the trailing extension
            MakeTempFileName = "A" + stemp
            ' This last assignment is the value returned: the path with its extension, exactly as
            ' the file was written.
            MakeTempFileName = stemp

        Catch ex As Exception
            Logerrormessage("1", "maketempfilename")
        End Try
    End Function
    ''' <summary>
    ''' Creates a throwaway .txt temp file only to learn the temp directory, deletes the files named
    ''' in bitmapnames from slot 1, then removes every file matching bit*.tmp.bmp in that directory.
    ''' </summary>
    Public Sub KillTempFiles()
        Dim tempfilename As String
        Dim mytempfileinfo As System.IO.FileInfo
        Dim tempfiledirectoryname As String
        Dim tempfilefilename As String
        Dim tempfilekillname As String
        Dim ncount As Integer
        Dim sampleext As String
        sampleext = "txt"
        tempfilename = MakeTempFileName(sampleext)
        ' An unset first name means no bitmaps were recorded, so the per-file pass is skipped.
        If bitmapnames(1) = Nothing Then
            'do nothing
        Else
            ' Covers slots 1 to 32 only and stops at the first slot whose lookup or delete fails,
            ' leaving later names alone.
            For ncount = 1 To 32

                Try
                    mytempfileinfo =
               My.Computer.FileSystem.GetFileInfo(bitmapnames(ncount))
                    mytempfileinfo.Delete()
                Catch ex As Exception
                    Exit For
                End Try
            Next ncount
        End If
        Try
            mytempfileinfo =
                    My.Computer.FileSystem.GetFileInfo(tempfilename)
            tempfiledirectoryname = mytempfileinfo.DirectoryName
            tempfilefilename = mytempfileinfo.Name()
            tempfilekillname = tempfiledirectoryname + "\" + "bit*.tmp.bmp"
            ' Kill with a wildcard deletes every match; when nothing matches it raises an error,
            ' which the empty Catch ignores.
            Kill(tempfilekillname)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Values below 0 or above 10 are replaced by 5 before scaling by 200, so 3 becomes 600 and 12
    ''' becomes 1000.
    ''' </summary>
    Public Sub Waitloop(ByVal howlong As Integer)
        Try
            Logthis("1", "waitloop ")
        Catch ex As Exception
        End Try

        If howlong < 0 Or howlong > 10 Then
            howlong = 5
        End If
        howlong = howlong * 200
    End Sub

    ''' <summary>
    ''' In export mode binds to an existing document through GetObject with the path from the
    ''' settings store and returns without activating it; otherwise creates the automation server by
    ''' ProgID if none is held, then activates and maximizes its window.
    ''' </summary>
    Public Sub GetMilestonesObject()
        Dim stemp As String
        Dim nreturn As Integer
        stemp = Getregistrysetting("olMilestonesFileName", "c:\test\test.mlj")
        Try
            ' This comparison is case-sensitive: only lowercase "export" takes the GetObject path,
            ' while Getoutlookobjects lowercases the option first.
            If Outlookimportoption = "export" Then
                milestonesobject = GetObject(stemp)
                Exit Sub
            Else
                If milestonesobject Is Nothing Then
                    milestonesobject = CreateObject("Milestones")
                End If
            End If
            milestonesobject.activate()
            milestonesobject.maximizewindow()
            ' A failing call here, as at any step of this block, leads to the install message and
            ' teardown.
            nreturn = milestonesobject.getmiscproperty("MilestonesVersion")

        Catch ex As Exception
            Logerrormessage("1", "GetMilestonesObject")
            Logerrormessage("Unable to start Milestones Professional.  Check to make sure it has been installed.", "GetMilestonesObject")
            MsgBox("Unable to start Milestones Professional.  Check to make sure it has been installed.", vbExclamation + vbOKOnly, "Message from Milestones Professional")
            ' While the object is held, ReleaseAllObjects ends the process, so Cleanup runs only
            ' when milestonesobject was Nothing.
            ReleaseAllObjects(True)
            Cleanup()
        End Try

    End Sub
    ''' <summary>
    ''' Needs ol to hold an Outlook Application already; sets olName from it, then obtains the
    ''' automation object and, unless exporting, empties its task lines.
    ''' </summary>
    Public Sub Getoutlookobjects()
        Dim stemp As String
        Try
            olName = ol.GetNamespace("MAPI")
            ' Replaces the namespace from GetNamespace with Session, so olName ends as the Session
            ' value; a failure on either call takes the Catch.
            olName = ol.Session
        Catch ex As Exception
            stemp = "Unable to begin Outlook automation."
            Logerrormessage(stemp, "getoutlookobjects")
            MsgBox("Unable to begin Outlook automation.  If Outlook is installed, it is possible that there are security settings preventing access.", vbExclamation + vbOKOnly, "Message from Milestones Professional")
            ReleaseAllObjects(True)
            Cleanup()
            Exit Sub
        End Try
        Try
            GetMilestonesObject()
            If LCase(Outlookimportoption) = "export" Then
                'do nothing
            Else
                ' Import runs thus start from a schedule with no task lines.
                milestonesobject.DeleteAllTaskLines()
            End If
        Catch ex As System.Exception
            stemp = "2"
            Logerrormessage(stemp, "getoutlookobjects")
        End Try

    End Sub

    ''' <summary>
    ''' Polls the automation object for an escape-key press; on "true" in any case it runs the
    ''' cancel teardown, and any exception is swallowed, leaving bCancelTasks as last set.
    ''' </summary>
    Public Sub Checkforescapekey()
        Try
            With milestonesobject
                cancelled = .CheckForEscapeKey()
            End With
            If LCase(cancelled) = "true" Then
                bCancelTasks = True
            Else
                bCancelTasks = False
            End If
            If bCancelTasks Then
                ReleaseAllObjectsWithCancelMessage()
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Central build step: loads the chosen folder into pickedfolder, reads the chart type, sets
    ''' date headings, builds a calendar or task schedule by folder type, sets the headings again,
    ''' refreshes, saves the type, and hands off through ReleaseAllObjects(False), which keeps the
    ''' schedule open and ends the process.
    ''' </summary>
    Public Sub MakeAChart()
        Dim stemp As String
        Dim sval As String
        Try
            ' SelectedFolderIndex must already point at a filled slot of OutlookFolderList and
            ' outlookfoldertype, which BuildTheFolderList fills and AddFolderNamesToList selects.
            pickedfolder = OutlookFolderList(SelectedFolderIndex)
            SelectedFolderDefaultItemType = outlookfoldertype(SelectedFolderIndex)
            stemp = "olScheduleChartType"
            sval = "1"
            ScheduleChartType = Getregistrysetting(stemp, sval)
        Catch ex As Exception
            sval = "2"
            Logerrormessage(sval, "MakeAChart")
        End Try
        Try
            SetDateHeadingsNew()

            ' Any folder type other than appointment, task included, goes to the task builder.
            If SelectedFolderDefaultItemType = Outlook.OlItemType.olAppointmentItem Then
                AddLogEntry("Creating a schedule from the Outlook calendar, folder:" + pickedfolder.Name)
                MakeACalendarSchedule()
            Else
                AddLogEntry("Creating a schedule from Outlook tasks, folder:" + pickedfolder.Name)
                MakeATaskSchedule()
            End If
            ' Run a second time so the headings follow ScheduleStartDate and ScheduleFinishDate as
            ' they stand after the build.
            SetDateHeadingsNew()
            milestonesobject.refresh()
            stemp = "outlookfoldertype"
            ' The integer type is stored as its string form under "outlookfoldertype", the key
            ' AddFolderNamesToList also writes.
            sval = SelectedFolderDefaultItemType
            Saveregistrysetting(stemp, sval)
            ReleaseAllObjects(False)
        Catch ex As System.Exception
            sval = "4"
            Logerrormessage(sval, "MakeAChart")
        End Try

    End Sub
    ''' <summary>
    ''' Switches the schedule view to the page holding tasknumber only when it differs from the
    ''' current page; each of the three calls logs its own code, E1, E2 or E3, and failing to read
    ''' either page leaves the view unchanged.
    ''' </summary>
    Public Sub Setcorrectpagenumber(ByVal tasknumber As Integer)
        Dim ncurpage As Integer
        Dim nnewcurpage As Integer
        Dim stemp As String
        ncurpage = 1
        nnewcurpage = 1
        Try
            ' Non-numeric replies from either page query count as page 1.
            ncurpage = SmartStringToInt(milestonesobject.getcurrentpage(), 1)
        Catch ex As Exception
            stemp = "E1"
            Logerrormessage(stemp, "setcorrectpagenumber")
            Exit Sub
        End Try
        Try
            stemp = milestonesobject.getpageoftaskline(tasknumber)
            nnewcurpage = SmartStringToInt(stemp, 1)
        Catch ex As Exception
            stemp = "E2"
            Logerrormessage(stemp, "setcorrectpagenumber")
            Exit Sub
        End Try
        Try
            If ncurpage <> nnewcurpage Then
                milestonesobject.setcurrentpage(nnewcurpage)
            End If
        Catch ex As Exception
            stemp = "E3"
            Logerrormessage(stemp, "setcorrectpagenumber, nnewcurpage:" + CStr(nnewcurpage))
        End Try

    End Sub
    ''' <summary>
    ''' Closes the schedule without saving and drops the reference; with milestonesobject already
    ''' Nothing it only clears the field. Unlike ReleaseAllObjects it does not end the process.
    ''' </summary>
    Public Sub Cleanup()
        Try
            Logthis("1", "cleanup ")
        Catch ex As Exception
        End Try

        Try
            If milestonesobject IsNot Nothing Then
                milestonesobject.close("nosave")
            End If
            milestonesobject = Nothing
        Catch ex As Exception
            Logerrormessage("1", "cleanup")
        End Try

    End Sub
    Public Sub Saveregistrysetting(ByRef keyname As String, ByRef valtosave As String)


        Try
            ' VB compares a Nothing string as equal to "", so both Nothing and empty input take
            ' the Else branch and are written as an empty string.
            If valtosave <> Nothing Then
                ' SaveSetting writes under the VB per-user settings area, app "milestones",
                ' section "cyvovex"; the get helpers read the same place.
                SaveSetting("milestones", "cyvovex", keyname, valtosave)
            Else
                SaveSetting("milestones", "cyvovex", keyname, "")
            End If

        Catch ex As Exception
            Logerrormessage("1", "saveregistrysetting")
        End Try
    End Sub
    ''' <summary>
    ''' Returns defaultvalue when the key is absent; if GetSetting throws, the result is "" rather
    ''' than the default.
    ''' </summary>
    Public Function Getregistrysetting(ByRef keyname As String, ByRef defaultvalue As String) As String
        Dim sreturnvalue As String = ""
        Try
            sreturnvalue = GetSetting("milestones", "cyvovex", keyname, defaultvalue)
        Catch ex As Exception
            Logerrormessage("1", "getregistrysetting")
        End Try
        Return sreturnvalue
    End Function


    ''' <summary>
    ''' Reads ten column choices from the settings keys olCalendarColumn1 to 10, hides columns 1-5
    ''' and 11-15, then shows each chosen one at a shared width with the lowercased setting text as
    ''' its heading.
    ''' </summary>
    Public Sub SetUpCalendarColumns()
        Dim numberofcolumns As Integer
        Dim col As Integer
        Dim t As Integer
        Dim width As Double

        Dim stemp As String

        Try
            Logthis("1", "setupcolumns")
        Catch ex As Exception
            Logerrormessage("1", "setupcolumns")
        End Try
        milestonesobject.use20columns()
        stemp = "olCalendarColumn1"
        LeftColumn1 = LCase(Getregistrysetting(stemp, ""))
        ' Only the text "none" hides a column; an unset key reads as "" and still counts as shown,
        ' with an empty heading.
        If LCase(LeftColumn1) <> "none" Then
            numberofcolumns += 1
        End If
        stemp = "olCalendarColumn2"
        LeftColumn2 = LCase(Getregistrysetting(stemp, ""))
        If LCase(LeftColumn2) <> "none" Then
            numberofcolumns += 1
        End If
        stemp = "olCalendarColumn3"
        LeftColumn3 = LCase(Getregistrysetting(stemp, ""))
        If LCase(LeftColumn3) <> "none" Then
            numberofcolumns += 1
        End If
        stemp = "olCalendarColumn4"
        LeftColumn4 = LCase(Getregistrysetting(stemp, ""))
        If LCase(LeftColumn4) <> "none" Then
            numberofcolumns += 1
        End If
        stemp = "olCalendarColumn5"
        LeftColumn5 = LCase(Getregistrysetting(stemp, ""))
        If LCase(LeftColumn5) <> "none" Then
            numberofcolumns += 1
        End If
        stemp = "olCalendarColumn6"
        RightColumn1 = LCase(Getregistrysetting(stemp, ""))
        If LCase(RightColumn1) <> "none" Then
            numberofcolumns += 1
        End If
        stemp = "olCalendarColumn7"
        RightColumn2 = LCase(Getregistrysetting(stemp, ""))
        If LCase(RightColumn2) <> "none" Then
            numberofcolumns += 1
        End If
        stemp = "olCalendarColumn8"
        RightColumn3 = LCase(Getregistrysetting(stemp, ""))
        If LCase(RightColumn3) <> "none" Then
            numberofcolumns += 1
        End If
        stemp = "olCalendarColumn9"
        RightColumn4 = LCase(Getregistrysetting(stemp, ""))
        If LCase(RightColumn4) <> "none" Then
            numberofcolumns += 1
        End If
        stemp = "olCalendarColumn10"
        RightColumn5 = LCase(Getregistrysetting(stemp, ""))
        If LCase(RightColumn5) <> "none" Then
            numberofcolumns += 1
        End If
        ' Every width is zeroed first, so a column set to "none" stays hidden even if an earlier
        ' run showed it.
        For col = 1 To 5
            milestonesobject.setcolumnproperty(col, "width", 0)
        Next
        For col = 11 To 15
            milestonesobject.setcolumnproperty(col, "width", 0)
        Next
        ' Example: six shown columns get 0.5 each; five or fewer get 1.
        If numberofcolumns > 5 Then
            width = 0.5
        Else
            width = 1
        End If
        Try
            If LeftColumn1 <> "none" Then
                milestonesobject.setcolumnproperty(1, "width", width)
            End If
            If LeftColumn2 <> "none" Then
                milestonesobject.setcolumnproperty(2, "width", width)
            End If
            If LeftColumn3 <> "none" Then
                milestonesobject.setcolumnproperty(3, "width", width)
            End If
            If LeftColumn4 <> "none" Then
                milestonesobject.setcolumnproperty(4, "width", width)
            End If
            If LeftColumn5 <> "none" Then
                milestonesobject.setcolumnproperty(5, "width", width)
            End If
            If RightColumn1 <> "none" Then
                milestonesobject.setcolumnproperty(11, "width", width)
            End If
            If RightColumn2 <> "none" Then
                milestonesobject.setcolumnproperty(12, "width", width)
            End If
            If RightColumn3 <> "none" Then
                milestonesobject.setcolumnproperty(13, "width", width)
            End If
            If RightColumn4 <> "none" Then
                milestonesobject.setcolumnproperty(14, "width", width)
            End If
            If RightColumn5 <> "none" Then
                milestonesobject.setcolumnproperty(15, "width", width)
            End If
            ' Second heading lines are cleared and the first line takes the setting value, already
            ' lowercased.
            milestonesobject.setcolumnproperty(1, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(2, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(3, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(4, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(5, "ColumnHeadingLine2", "")

            milestonesobject.setcolumnproperty(1, "ColumnHeadingLine1", LeftColumn1)
            milestonesobject.setcolumnproperty(2, "ColumnHeadingLine1", LeftColumn2)
            milestonesobject.setcolumnproperty(3, "ColumnHeadingLine1", LeftColumn3)
            milestonesobject.setcolumnproperty(4, "ColumnHeadingLine1", LeftColumn4)
            milestonesobject.setcolumnproperty(5, "ColumnHeadingLine1", LeftColumn5)
            milestonesobject.setcolumnproperty(11, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(12, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(13, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(14, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(15, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(11, "ColumnHeadingLine1", RightColumn1)
            milestonesobject.setcolumnproperty(12, "ColumnHeadingLine1", RightColumn2)
            milestonesobject.setcolumnproperty(13, "ColumnHeadingLine1", RightColumn3)
            milestonesobject.setcolumnproperty(14, "ColumnHeadingLine1", RightColumn4)
            milestonesobject.setcolumnproperty(15, "ColumnHeadingLine1", RightColumn5)

        Catch ex As Exception
            Logerrormessage("2", "setupcolumns")
        End Try

    End Sub
    ''' <summary>
    ''' Writes to the automation object's debug log whatever bDebugging says; failures, including a
    ''' missing object, are ignored.
    ''' </summary>
    Public Sub AddLogEntry(ByVal whattolog As String)
        Try
            milestonesobject.AddDebugLogEntry(whattolog)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Logs only when bDebugging is set, as "logging: &lt;text&gt; | fn: &lt;name&gt;"; errors are
    ''' ignored.
    ''' </summary>
    Public Sub Logthis(ByVal whattolog As String, ByVal functionX As String)
        If bDebugging Then
            Try
                milestonesobject.AddDebugLogEntry("logging: " + whattolog + " | fn: " + functionX)
            Catch ex As Exception
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Writes a line of asterisks, then " in function: &lt;name&gt; &lt;msg&gt;", then
    ''' Err.Description when it is longer than 10 characters; VB sets Err when a Catch block is
    ''' entered, so it can carry the text of the exception being handled. Logs whatever bDebugging
    ''' says.
    ''' </summary>
    Public Sub Logerrormessage(ByRef msgstring As String, ByVal fnname As String)
        Dim mymessage As String
        mymessage = " in function: " + fnname + " " + msgstring
        Try
            milestonesobject.AddDebugLogEntry("******")
            milestonesobject.AddDebugLogEntry(mymessage)
            If Len(Err.Description) > 10 Then
                milestonesobject.AddDebugLogEntry("error string: " + Err.Description)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets bDebugging True only when the "debugging" setting reads "true" in any letter case; an
    ''' absent key counts as "false".
    ''' </summary>
    Public Sub Getdebuggingflag()
        Dim stemp As String
        bDebugging = False
        stemp = Getregistrysetting("debugging", "false")
        If LCase(stemp) = "true" Then
            Logthis("debugging", "getdebuggingflag")
            bDebugging = True
        Else
            Logthis("not debugging", "getdebuggingflag")
        End If
    End Sub

    ''' <summary>
    ''' Re-reads the debugging flag from settings on every call, so changing the setting takes
    ''' effect at once; the message is logged only when the object already exists.
    ''' </summary>
    Public Sub Dodebugmessage(ByVal text1 As String, ByVal text2 As String)
        ' This needs to allow for milestonesobject not yet setup
        Getdebuggingflag()
        If bDebugging Then
            Try
                If milestonesobject Is Nothing Then
                    ' When debugging and no object is held, this call obtains one instead of
                    ' logging, so this message is not written, and outside export mode a new
                    ' automation object is created here.
                    GetMilestonesObject()
                Else
                    milestonesobject.adddebuglogentry(text1 + " " + text2)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Returns defaultreturn unless IsNumeric accepts the input; accepted text is converted by VB's
    ''' implicit rules, so "3.7" gives 4 and "2.5" gives 2 (half to even), while numeric text too
    ''' large for Integer throws, is logged, and yields the default.
    ''' </summary>
    Public Function SmartStringToInt(ByVal stringin As String, ByVal defaultreturn As Integer) As Integer

        Dim nreturn As Integer
        nreturn = defaultreturn
        Try
            If IsNumeric(stringin) Then
                nreturn = stringin
            End If
        Catch ex As Exception
            Logerrormessage("1", "SmartStringToInt")
        End Try
        Return nreturn
    End Function

    ''' <summary>
    ''' Reads the key as text and converts it with SmartStringToInt defaulting to 1, so a stored
    ''' "abc" gives 1, not the 0 set above.
    ''' </summary>
    Public Function Getregistrysettinginteger(ByRef keyname As String, ByRef defaultvalue As String) As Integer
        Dim stemp As String
        Dim nreturn As Integer
        nreturn = 0
        stemp = GetSetting("milestones", "cyvovex", keyname, defaultvalue)
        Try
            nreturn = SmartStringToInt(stemp, 1)
        Catch ex As Exception
            Logerrormessage("1", "getregistrysettinginteger")
        End Try
        Return nreturn
    End Function
    Public Sub Getsysfolder()
        ' Without a stored value sysfolder is "milestones", which LoadTemplate2 joins directly
        ' with "msp\".
        sysfolder = Getregistrysetting("sysfolder", "milestones")

    End Sub
    ''' <summary>
    ''' Returns the current culture's decimal separator, for example "." or ",".
    ''' </summary>
    Public Function Getnumberdecimalseparator() As String
        Dim myNumberFormat As System.Globalization.NumberFormatInfo
        myNumberFormat = System.Globalization.CultureInfo.CurrentCulture.NumberFormat
        Return (myNumberFormat.NumberDecimalSeparator)

    End Function
    ''' <summary>
    ''' Lowercases and strips spaces, for example "Task List" becomes "tasklist"; if LCase fails,
    ''' the input comes back unchanged.
    ''' </summary>
    Public Function FixedUpText(ByRef instring As String) As String
        Dim returnstring As String = instring
        Try
            returnstring = LCase(instring)
            returnstring = Replace(returnstring, " ", "")
        Catch ex As Exception
            Logerrormessage("1", "FixedUpText")
        End Try
        Return returnstring
    End Function

    ''' <summary>
    ''' Resets ncustomfieldnames and stores oFolder's user-defined property names 1-based in
    ''' customfieldnames, whose slots reach 100; a failure partway is logged and keeps the names
    ''' stored so far.
    ''' </summary>
    Public Sub GetCustomFields(ByVal oFolder As Outlook.Folder)
        Try
            Logthis("1", "GetCustomFields")
        Catch ex As Exception
        End Try
        Try
            ncustomfieldnames = 0
            If oFolder.UserDefinedProperties.Count > 0 Then
                Dim fieldcount As Integer
                fieldcount = oFolder.UserDefinedProperties.Count
                For i = 1 To fieldcount
                    Dim newfieldname As String
                    newfieldname = (oFolder.UserDefinedProperties.Item(i).Name)
                    ncustomfieldnames += 1
                    customfieldnames(ncustomfieldnames) = newfieldname
                Next i
            End If
        Catch ex As Exception
            Logerrormessage("1", "GetCustomFields")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the twelve vertical gridline sets and the four date heading rows, then picks heading
    ''' units and one gridline set from the day span between ScheduleStartDate and
    ''' ScheduleFinishDate.
    ''' </summary>
    Public Sub SetDateHeadingsNew()
        Dim daysdiff As Integer
        Dim mo As Object
        Dim count As Integer

        Try
            Logthis("1", "SetDateHeadingsNew ")
        Catch ex As Exception
        End Try

        mo = milestonesobject

        Try
            'Dont save old date heading status.  Just be sure that it is set correctly
            For count = 0 To 11
                ' All twelve sets get the same call ending in 0; the chosen branch below passes 1
                ' for just one set.
                mo.setscheduleverticalgridlines(count, RGB(0, 0, 0), 2, 0)
            Next count
            mo.SetDateHeading(1, "None", 0)
            mo.SetDateHeading(2, "None", 0)
            mo.SetDateHeading(3, "None", 0)
            mo.SetDateHeading(4, "None", 0)

            ' DateDiff returns a whole-day count; a finish before the start gives a negative span,
            ' which falls into the first branch.
            daysdiff = SmarterC1INT(DateDiff("d", ScheduleStartDate, ScheduleFinishDate))
            ' Every branch below overwrites rows 1 and 2 again, so these yearly/quarterly values
            ' never survive.
            mo.SetDateHeading(1, "Yearly", 3)
            mo.SetDateHeading(2, "quarterly", 4)
            ' A zero span, as when both dates are equal or both unset, is treated as 200 days and
            ' lands in the Monthly over Weekly band.
            If daysdiff = 0 Then
                daysdiff = 200
            End If

            ' Example: 10 days gives Weekly over Daily with gridline set 5; 100 days gives Monthly
            ' over Weekly with set 3; 1000 days gives Yearly over quarterly with set 0.
            If daysdiff <= 2 Then
                mo.SetDateHeading(1, "Daily", 1)
                mo.SetDateHeading(2, "Hourly", 1)
                mo.setscheduleverticalgridlines(5, RGB(0, 0, 0), 2, 1)
            ElseIf daysdiff <= 14 Then
                mo.SetDateHeading(1, "Weekly", 1)
                mo.SetDateHeading(2, "Daily", 1)
                mo.setscheduleverticalgridlines(5, RGB(0, 0, 0), 2, 1)
            ElseIf daysdiff <= 31 Then
                mo.SetDateHeading(1, "Monthly", 1)
                mo.SetDateHeading(2, "Weekly", 1)
                mo.setscheduleverticalgridlines(4, RGB(0, 0, 0), 2, 1)
            ElseIf daysdiff <= 200 Then
                mo.SetDateHeading(1, "Monthly", 1)
                mo.SetDateHeading(2, "Weekly", 1)
                mo.setscheduleverticalgridlines(3, RGB(0, 0, 0), 2, 1)
            ElseIf daysdiff <= 800 Then
                mo.SetDateHeading(1, "Yearly", 1)
                mo.SetDateHeading(2, "Monthly", 1)
                mo.setscheduleverticalgridlines(0, RGB(0, 0, 0), 2, 1)

            ElseIf daysdiff <= 1900 Then
                mo.SetDateHeading(1, "Yearly", 3)
                mo.setscheduleverticalgridlines(0, RGB(0, 0, 0), 2, 1)
                mo.SetDateHeading(2, "quarterly", 1)
            ElseIf daysdiff <= 3500 Then
                mo.SetDateHeading(1, "Yearly", 3)
                mo.SetDateHeading(2, "quarterly", 2)
                mo.setscheduleverticalgridlines(0, RGB(0, 0, 0), 2, 1)
            Else
                ' Beyond 3500 days both rows show years and two font sizes are set to 10.
                mo.SetDateHeading(1, "Yearly", 3)
                mo.SetDateHeading(2, "Yearly", 4)
                mo.setfontsize(6, 10)
                mo.setfontsize(7, 10)
                mo.setscheduleverticalgridlines(0, RGB(0, 0, 0), 2, 1)
            End If

        Catch ex As Exception
            Logerrormessage("3", "SetDateHeadingNew")
        End Try
        mo = Nothing
    End Sub
    ''' <summary>
    ''' Converts numeric text to Integer with VB rounding and returns 0 for anything non-numeric.
    ''' </summary>
    Public Function SmarterC1INT(ByVal stringin As String) As Integer
        Dim retval As Integer = 0
        'doesn't need error checking

        If IsNumeric(stringin) Then
            retval = stringin
        End If
        Return retval
    End Function


    ''' <summary>
    ''' Scans every symbol on every line for its date, keeping the earliest in newest and the latest
    ''' in oldest, and sets those as the schedule's start and end; when no line is reported it sets
    ''' a fixed default range instead.
    ''' </summary>
    Public Sub RecomputeDateRanges()
        Dim ncell As Integer
        Dim jcell As Integer
        Dim newest As Date
        Dim oldest As Date
        Dim tempdate As Date
        Dim nnumberoflines As Integer
        Dim nnumberofsymbols As Integer
        Dim foundone As Integer = 0

        Dim mo As Object
        mo = milestonesobject
        ' Sentinels: newest starts far in the future and oldest far in the past, so the first
        ' symbol date replaces both.
        newest = CDate("12/31/2099")
        oldest = CDate("01/01/1900")

        ' A non-numeric reply counts as one line.
        nnumberoflines = SmartStringToInt(mo.GetNumberOfLines(), 1)
        Try
            If nnumberoflines >= 1 Then
                For ncell = 1 To nnumberoflines
                    nnumberofsymbols = SmartStringToInt(mo.GetNumberOfSymbolsInLine(ncell), 1)
                    'loop thru t he symbols
                    If nnumberofsymbols > 0 Then
                        For jcell = 1 To nnumberofsymbols
                            tempdate = mo.GetSymbolproperty(ncell, jcell, "date")
                            ' DateDiff("d", tempdate, newest) > 0 means tempdate is earlier, so
                            ' newest keeps the minimum, and the test below keeps the maximum in
                            ' oldest. Example: symbols 10 and 3 days after a given day end with
                            ' newest on day 3 and oldest on day 10.
                            If DateDiff("d", tempdate, newest) > 0 Then
                                newest = tempdate
                                ' foundone counts replacements, not symbols; any nonzero value
                                ' means at least one date was read.
                                foundone += 1
                            End If
                            If DateDiff("d", tempdate, oldest) < 0 Then
                                oldest = tempdate
                                foundone += 1
                            End If
                        Next jcell
                    End If
                Next ncell
            Else
            End If
        Catch ex As Exception
            Logerrormessage("1", "RecomputeDateRanges")
        End Try
        ' When a date was found the range is set and the routine returns; the fallback below runs
        ' only when no line was reported, so lines without symbols change nothing.
        If foundone = 0 Then
        Else
            Try
                ' Start gets newest (the earliest date) and end gets oldest (the latest), each in
                ' short date form.
                mo.setstartandenddates(FormatTheDateStringShort(newest), FormatTheDateStringShort(oldest))
                mo.refresh()
            Catch ex As Exception
                Logerrormessage("2", "RecomputeDateRanges")
            End Try
            Exit Sub
        End If

        Try
            If nnumberoflines < 1 Then
                newest = CDate("01/01/2015")
                oldest = CDate("12/31/2016")
                mo.setstartandenddates(FormatTheDateStringShort(newest), FormatTheDateStringShort(oldest))
                mo.refresh()
            End If
        Catch ex As Exception
            Logerrormessage("3", "RecomputeDateRanges")
        End Try
        mo = Nothing
    End Sub
    ''' <summary>
    ''' The Date's string form is checked by SmarterIsDate and, if accepted, passed through Format
    ''' with the "Short Date" style; otherwise it is returned as converted.
    ''' </summary>
    Public Function FormatTheDateStringShort(ByVal datein As Date) As String
        'formats a date string to a short file with leading zeroes.
        'input can be any string format that can be containted within a date variable
        Dim returnstring As String = datein
        Try
            If SmarterIsDate(returnstring) Then
                returnstring = Format(returnstring, "Short Date")
            End If
        Catch ex As Exception
            Logerrormessage("1", "FormatTheDateStringShort")
        End Try

        Return returnstring
    End Function
    ''' <summary>
    ''' Rejects "na" or "NA", empty text, anything shorter than 7 characters, the year-zero literal
    ''' below, and text whose year is outside 1800 to 3333 or cannot be read; everything else gives
    ''' True.
    ''' </summary>
    Public Function SmarterIsDate(ByVal indate As String) As Boolean
        'mimics the isdate function but scans for some impossible dates, zero, "na" and sub-zero years
        ' doesn't need error checking
        Dim retval As Boolean = True
        Dim yeartest As Integer

        If indate = "na" Or indate = "NA" Or indate = "" Or Len(indate) < 7 Then
            retval = False
        ElseIf indate = "12/31/0000" Then
            retval = False
        Else
            Try
                yeartest = DatePart("yyyy", indate)
                ' DatePart is called again for each bound; text it cannot parse throws, and the
                ' Catch returns False.
                If DatePart("yyyy", indate) < 1800 Or DatePart("yyyy", indate) > 3333 Then
                    retval = False
                End If
            Catch ex As Exception
                retval = False
            End Try
        End If
        Return retval
    End Function


End Module

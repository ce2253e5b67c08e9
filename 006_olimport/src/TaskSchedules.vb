' Builds a Milestones schedule from the tasks in a previously picked Outlook folder: one chart row
' per task, plus folder-name heading rows that group the rows of each task subfolder.
' MakeATaskSchedule drives the run. It takes column and symbol-text field names from registry
' settings or fixes them per template, sets the date range and writes the root heading. It then
' passes the folder's own items to justputouttasks and its subfolders to the recursive
' EnumerateandDisplayTasks. Both hand each item to AddSingleTaskToMilestones, which fills cells
' through PutOutTaskvalue and GetTaskField, places date symbols, and takes the row back when it
' cannot keep it. The shared counters MilestonesRowNumber, OutlineLevel, HeadingRowCount and
' itemcountx carry the position between calls, so a caller must advance MilestonesRowNumber before
' adding a task and read it afterwards to see whether the row survived.
Imports Outlook = Microsoft.Office.Interop.Outlook

Module TaskSchedules

    ' Code for Task Schedules  starts here

    Public templatename As String
    ''' <summary>
    ''' Task field names shown in schedule columns 1 to 5. They come from registry keys
    ''' olTaskColumn1 to olTaskColumn5 or are fixed per template in MakeATaskSchedule, and the value
    ''' "none" leaves a column unused.
    ''' </summary>
    Dim LeftColumn1 As String
    Dim LeftColumn2 As String
    Dim LeftColumn3 As String
    Dim LeftColumn4 As String
    Dim LeftColumn5 As String
    ''' <summary>
    ''' Task field names shown in schedule columns 11 to 15, filled from registry keys olTaskColumn6
    ''' to olTaskColumn10 or fixed per template, so the right-hand group starts at column 11 rather
    ''' than 6.
    ''' </summary>
    Dim RightColumn1 As String
    Dim RightColumn2 As String
    Dim RightColumn3 As String
    Dim RightColumn4 As String
    Dim RightColumn5 As String
    ''' <summary>
    ''' Field names whose values label each placed symbol. For the four fixed-column templates only
    ''' the first is read from the registry and the other two are set to "none".
    ''' </summary>
    Public symboltextfield1 As String
    Public symboltextfield2 As String
    Public symboltextfield3 As String
    ''' <summary>
    ''' Field name whose value is stored as SymbolNotes on the first symbol of a row. A lone space
    ''' returned for it is turned into an empty string before use.
    ''' </summary>
    Public symbolnotefield As String
    ''' <summary>
    ''' Only reset to zero at the start of MakeATaskSchedule.
    ''' </summary>
    Public Tempcount As Int32
    ''' <summary>
    ''' Counts every task item visited in this run, including items whose row is later dropped, so
    ''' the status message counts items processed rather than rows kept.
    ''' </summary>
    Public itemcountx As Int32
    ''' <summary>
    ''' Incremented once for each configured column in SetUpTaskColumns and never reset in this
    ''' module, so a second call in the same process keeps adding to it.
    ''' </summary>
    Public totalnumberofcolumns As Integer
    ''' <summary>
    ''' Sum of the widths from FormatTaskColumn for the configured columns. SetUpTaskColumns resets
    ''' it and uses it to widen the page.
    ''' </summary>
    Public totalwidth As Double
    ''' <summary>
    ''' Counts the folder and subfolder heading rows written in the current import.
    ''' </summary>
    Dim HeadingRowCount As Int32

    ''' <summary>
    ''' Adds a row for each item stored directly in oFolder, without a heading row and without
    ''' visiting subfolders, at the current OutlineLevel. MakeATaskSchedule calls it for the picked
    ''' folder before EnumerateandDisplayTasks handles the subfolders.
    ''' </summary>
    Public Sub justputouttasks(ByVal oFolder As Outlook.Folder)
        Dim MilestonesRowNumber2 As Int32

        ' Items are taken as they come from the folder. Nothing here checks the item type, so
        ' anything that is not a task item depends on the error handling inside the called
        ' routines.
        For Each oTaskitem In oFolder.Items
            Call Checkforescapekey()
            itemcountx = itemcountx + 1

            ' setcorrectpagenumber is only called once more than ten rows exist, and it receives
            ' the row number before this item's row is claimed.
            If MilestonesRowNumber > 10 Then
                Call setcorrectpagenumber(MilestonesRowNumber)
            End If

            ' The row is claimed before the add. MilestonesRowNumber2 keeps the claimed number
            ' because AddSingleTaskToMilestones decrements MilestonesRowNumber when it drops the
            ' row.
            MilestonesRowNumber += 1
            MilestonesRowNumber2 = MilestonesRowNumber

            milestonesobject.setstatusmessage("importing row " & itemcountx)
            Call AddSingleTaskToMilestones(oFolder, oTaskitem)
            ' Equal numbers mean the row was kept, so only then is its outline level set and the
            ' task refreshed. A dropped row gets neither call.
            If MilestonesRowNumber2 = MilestonesRowNumber Then
                milestonesobject.setoutlinelevel(MilestonesRowNumber, OutlineLevel)
                milestonesobject.refreshtask(MilestonesRowNumber)
            End If


        Next

    End Sub

    ''' <summary>
    ''' Walks the task subfolders of oFolder depth first. Each non-empty one gets a heading row,
    ''' then its own items, then its subfolders one outline level deeper, and the caller's
    ''' OutlineLevel is restored afterwards. Subfolders whose default item type is not a task are
    ''' skipped together with all their descendants.
    ''' </summary>
    Public Sub EnumerateandDisplayTasks(ByVal oFolder As Outlook.Folder)
        Dim oSubFolder As Outlook.Folder
        Dim foldername As String
        Dim MilestonesRowNumber2 As Int32
        Dim foldercount As Integer
        Dim itemtype As Integer

        Dim oFolders As Outlook.Folders = oFolder.Folders
        foldername = oFolder.Name
        foldercount = oFolders.Count

        Try

            If foldercount > 0 Then
                For Each oSubFolder In oFolder.Folders

                    ' A non-task subfolder falls into the empty branch, so neither it nor any
                    ' folder below it is visited.
                    itemtype = oSubFolder.DefaultItemType
                    If itemtype <> Microsoft.Office.Interop.Outlook.OlItemType.olTaskItem Then

                    Else
                        Dim subfoldercount As Integer
                        subfoldercount = oSubFolder.Items.Count
                        ' An empty task subfolder gets no row, but its own subfolders are still
                        ' visited at the current outline level.
                        If subfoldercount <= 0 Then
                            EnumerateandDisplayTasks(oSubFolder)

                        Else
                            ' Saved so the level can be restored after this subfolder's items and
                            ' descendants are written, which keeps sibling subfolders at the same
                            ' depth.
                            Dim ParentOutlineLevel As Integer = OutlineLevel

                            ' The completed-tasks template writes no folder heading rows and does
                            ' not deepen the outline, so its rows all stay at the level
                            ' MakeATaskSchedule set.
                            If CurrentTemplateName = "olcompletedtasks" Then

                            Else
                                MilestonesRowNumber += 1
                                ' Each heading row is counted so the final task count can subtract
                                ' it. The heading stays even if none of the folder's tasks are
                                ' kept.
                                HeadingRowCount += 1
                                milestonesobject.putcell(MilestonesRowNumber, 1, oSubFolder.Name)

                                milestonesobject.SetTaskLineSmartColumnsToBlanks(MilestonesRowNumber, 1)

                                milestonesobject.setoutlinelevel(MilestonesRowNumber, OutlineLevel)
                                ' Deeper folders share level 9. For example, a heading written at
                                ' level 9 leaves OutlineLevel at 9 for its tasks instead of 10.
                                OutlineLevel += 1
                                If OutlineLevel > 9 Then
                                    OutlineLevel = 9
                                End If
                            End If

                            ' Same claim, add and check sequence as in justputouttasks, with the
                            ' subfolder passed on so custom fields are looked up in it.
                            For Each oTaskitem In oSubFolder.Items

                                Call Checkforescapekey()

                                itemcountx = itemcountx + 1
                                If MilestonesRowNumber > 10 Then
                                    Call setcorrectpagenumber(MilestonesRowNumber)
                                End If
                                MilestonesRowNumber += 1
                                MilestonesRowNumber2 = MilestonesRowNumber

                                milestonesobject.setstatusmessage("importing row " & itemcountx)

                                Call AddSingleTaskToMilestones(oSubFolder, oTaskitem)
                                If MilestonesRowNumber2 = MilestonesRowNumber Then
                                    milestonesobject.setoutlinelevel(MilestonesRowNumber, OutlineLevel)
                                    milestonesobject.refreshtask(MilestonesRowNumber)
                                End If

                            Next


                            ' Call this function again
                            EnumerateandDisplayTasks(oSubFolder)
                            ' Restores the level saved before the heading row, undoing both the
                            ' increment above and any changes made by the recursive call.
                            OutlineLevel = ParentOutlineLevel
                        End If

                    End If

                Next

            End If

        Catch ex As Exception
            ' Any failure ends the loop at this folder level; rows already written stay, and
            ' remaining siblings at this level are not visited.
            Call Logerrormessage("1", "EnumerateTaskFoldersOnly")
        End Try

    End Sub

    ''' <summary>
    ''' Runs one full import. It clears the schedule, resolves the column and symbol field names,
    ''' sets the date range, writes the rows, and reports how many tasks were added. It finishes
    ''' with End, so the process terminates once the report is shown.
    ''' </summary>
    Public Sub MakeATaskSchedule()
        Dim oFolder As Outlook.Folder
        Tempcount = 0

        Try
            Call Logthis("1", "MakeATaskSchedule  ")
        Catch ex As Exception
        End Try

        ' The schedule is cleared before any settings are read and cleared again before rows are
        ' written.
        milestonesobject.DeleteAllTaskLines()

        ' Reads the folder picked earlier from olimport. This code does not check it for Nothing,
        ' and a Nothing folder would fail at the first use of oFolder.Name below.
        oFolder = olimport.pickedfolder


        milestonesobject.maximizewindow()


        ' This is where we Initialize certain variables like start date, finish date and what is in the columns

        '  The next section sets up the Table interior columns

        Select Case CurrentTemplateName
            ' These four templates show fixed columns, so only the first symbol text field is
            ' user-configurable for them.
            Case "olpresentationtimeline", "oltodolist", "olcompletedtasks", "olstoplightchart"

                symboltextfield1 = Getregistrysetting("OLTaskSymbolTextField1", "none")
                symboltextfield2 = "none"
                symboltextfield3 = "none"
            Case Else

                symboltextfield1 = Getregistrysetting("OLTaskSymbolTextField1", "none")
                symboltextfield2 = Getregistrysetting("OLTaskSymbolTextField2", "none")
                symboltextfield3 = Getregistrysetting("OLTaskSymbolTextField3", "none")

        End Select

        symbolnotefield = Getregistrysetting("OLTaskSymbolNoteField", "none")

        OutlineLevel = 1

        ' templatename is taken from ScheduleChartType, while the template choices below use
        ' CurrentTemplateName.
        templatename = ScheduleChartType

        ' Default column set: the subject in column 1 and nothing elsewhere unless the registry
        ' says otherwise. Templates below may overwrite these names.
        LeftColumn1 = Getregistrysetting("olTaskColumn1", "Subject")
        LeftColumn2 = Getregistrysetting("olTaskColumn2", "none")
        LeftColumn3 = Getregistrysetting("olTaskColumn3", "none")
        LeftColumn4 = Getregistrysetting("olTaskColumn4", "none")
        LeftColumn5 = Getregistrysetting("olTaskColumn5", "none")
        RightColumn1 = Getregistrysetting("olTaskColumn6", "none")
        RightColumn2 = Getregistrysetting("olTaskColumn7", "none")
        RightColumn3 = Getregistrysetting("olTaskColumn8", "none")
        RightColumn4 = Getregistrysetting("olTaskColumn9", "none")
        RightColumn5 = Getregistrysetting("olTaskColumn10", "none")


        milestonesobject.DeleteAllTaskLines()

        ' Fixed-column templates replace the registry names with set field names. The Gantt and
        ' finish-date templates call SetUpTaskColumns, which re-reads the registry, lowercases the
        ' names and sets headings, widths and page size. Any other template keeps the names read
        ' above, unchanged in case.
        Select Case CurrentTemplateName
            'show these  not user defined columns
            Case "oltodolist"
                LeftColumn1 = "subject"
                LeftColumn2 = "none"
                LeftColumn3 = "none"
                LeftColumn4 = "none"
                LeftColumn5 = "none"
                RightColumn1 = "duedate"
                RightColumn2 = "status"
                RightColumn3 = "percentcomplete"
                RightColumn4 = "priority"
                RightColumn5 = "none"

            Case "olbasicganttchart"
                SetUpTaskColumns()

            Case "olcompletedtasks"
                LeftColumn1 = "duedate"
                LeftColumn2 = "start"
                LeftColumn3 = "categories"
                LeftColumn4 = "owner"
                LeftColumn5 = "subject"
                RightColumn1 = "priority"
                RightColumn2 = "status"
                RightColumn3 = "percentcomplete"
                RightColumn4 = "none"
                RightColumn5 = "none"

            Case "olfinishdates"

                SetUpTaskColumns()

            Case "olstoplightchart"
                LeftColumn1 = "subject"
                LeftColumn2 = "percentcomplete"
                LeftColumn3 = "none"
                LeftColumn4 = "none"
                LeftColumn5 = "none"
                RightColumn1 = "status"
                RightColumn2 = "priority"
                RightColumn3 = "none"
                RightColumn4 = "none"
                RightColumn5 = "none"

        End Select

        ' Set up dates and columns headings per current template settings
        Try
            ' Any failure here is logged, and the import still goes on with whatever range the
            ' schedule already holds.
            milestonesobject.setstartandenddates(ScheduleStartDate, ScheduleFinishDate)

        Catch ex As Exception
            Call Dodebugmessage("3", "MakeATaskSchedule")
        End Try
        ' Both counters start at zero. HeadingRowCount is raised to 1 just below when a root
        ' heading row is written.
        itemcountx = 0
        HeadingRowCount = 0

        ' Every template except completed tasks gets a first row holding the picked folder's name
        ' at level 1, with its tasks one level below at 2. Completed tasks get no heading and
        ' start at level 1 with MilestonesRowNumber not reset here.
        If CurrentTemplateName <> "olcompletedtasks" Then

            MilestonesRowNumber = 1
            HeadingRowCount = 1
            OutlineLevel = 1

            milestonesobject.putcell(MilestonesRowNumber, 1, oFolder.Name)
            milestonesobject.setoutlinelevel(MilestonesRowNumber, OutlineLevel)

            milestonesobject.SetTaskLineSmartColumnsToBlanks(MilestonesRowNumber, 1)


            OutlineLevel = 2

        Else
            OutlineLevel = 1

        End If

        Dim foldercount As Integer

        ' The folder's own items are always written. Subfolders are only walked when there are
        ' any, and they come after the top-level items, so top-level tasks appear before the first
        ' subfolder heading.
        foldercount = oFolder.Folders.Count

        If foldercount > 0 Then
            Call justputouttasks(oFolder)
            Call EnumerateandDisplayTasks(oFolder)

        Else

            Call justputouttasks(oFolder)


        End If

        OutlineLevel = 2


        ' The task count is the last row number minus the heading rows. For example, root heading
        ' row 1 plus 3 kept tasks reach row 4, and a subfolder heading plus 2 tasks reach row 7
        ' with HeadingRowCount 2, so 7 - 2 = 5 tasks are reported.
        Try
            ' Below 1 means no row was kept beyond the heading rows.
            If MilestonesRowNumber - HeadingRowCount < 1 Then
                milestonesobject.DisplayMessageBox("Task folder selected does not contain any tasks within the specified time frame.")
                Call AddLogEntry("Task folder selected does not contain any tasks within the specified time frame.")

            Else
                milestonesobject.DisplayMessageBox("Import of tasks complete. " & (MilestonesRowNumber - HeadingRowCount) & " tasks added to Milestones schedule.")
                AddLogEntry("Import of tasks complete. " & (MilestonesRowNumber - HeadingRowCount) & " tasks added to Milestones schedule.")

            End If
            ' The schedule is refreshed before objects are released. The End statement that
            ' follows stops the whole program, so nothing after this Try block in this method
            ' runs.
            milestonesobject.Refresh()

            Call ReleaseAllObjects(False)

            End
        Catch ex As Exception
            ' Only reached if the messages, refresh or release throw before End.
            Call Dodebugmessage("4", "MakeATaskSchedule")
        End Try
    End Sub


    ''' <summary>
    ''' Writes the ten configured fields of one task into columns 1 to 5 and 11 to 15 of the given
    ''' row. Field names come from the module-level LeftColumn and RightColumn values, so they must
    ''' be set before any task is added.
    ''' </summary>
    Public Sub putoutcolumns(ByRef oFolder As Outlook.Folder, ByRef oTaskitem As Outlook.TaskItem, ByVal MilestonesRowNumber As Int32)
        Try
            Call PutOutTaskvalue(oFolder, oTaskitem, MilestonesRowNumber, 1, LeftColumn1)
            Call PutOutTaskvalue(oFolder, oTaskitem, MilestonesRowNumber, 2, LeftColumn2)
            Call PutOutTaskvalue(oFolder, oTaskitem, MilestonesRowNumber, 3, LeftColumn3)
            Call PutOutTaskvalue(oFolder, oTaskitem, MilestonesRowNumber, 4, LeftColumn4)
            Call PutOutTaskvalue(oFolder, oTaskitem, MilestonesRowNumber, 5, LeftColumn5)

            Call PutOutTaskvalue(oFolder, oTaskitem, MilestonesRowNumber, 11, RightColumn1)
            Call PutOutTaskvalue(oFolder, oTaskitem, MilestonesRowNumber, 12, RightColumn2)
            Call PutOutTaskvalue(oFolder, oTaskitem, MilestonesRowNumber, 13, RightColumn3)
            Call PutOutTaskvalue(oFolder, oTaskitem, MilestonesRowNumber, 14, RightColumn4)
            Call PutOutTaskvalue(oFolder, oTaskitem, MilestonesRowNumber, 15, RightColumn5)
            Call Logthis("1", "putoutcolumns ")
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Writes one task field into one cell. Field names shorter than two characters are skipped, so
    ''' an empty name leaves the cell untouched; failures are logged and also leave the cell
    ''' untouched.
    ''' </summary>
    Public Sub PutOutTaskvalue(ByRef ofolder As Outlook.Folder, ByRef oTaskItem As Outlook.TaskItem, ByVal MilestonesRowNumber As Int32, ByVal ColumnNumber As Int32, ByVal FieldName As String)
        Dim tempstring As String
        ' Exit if it has no field name

        If Len(FieldName) < 2 Then
            Exit Sub
        End If

        Try
            tempstring = ""

            ' The fixed-up name is passed on, and GetCustomTaskField compares user property names
            ' against this fixed-up form.
            FieldName = FixedUpText(FieldName)

            tempstring = GetTaskField(ofolder, oTaskItem, FieldName, 0)
            milestonesobject.putcell(MilestonesRowNumber, ColumnNumber, tempstring)

        Catch ex As Exception
            Call Dodebugmessage("2", "putoutTaskvalue")
        End Try
    End Sub


    ''' <summary>
    ''' Lowercases the registry column names and gives each non-"none" column a heading and width
    ''' through FormatTaskColumn. The summed width decides the page size. Columns 1 to 5 and 11 to
    ''' 15 are first blanked so columns left out of the new settings show nothing from an earlier
    ''' layout.
    ''' </summary>
    Sub SetUpTaskColumns()
        ' Set up column headings and set up column widths automatically
        Dim oColumnnumber As Integer
        Dim tempstring As String
        totalwidth = 0
        Dim oThisWidth As Double
        Dim oNewpagesize As Double
        Dim oextracolumnwidth As Double

        milestonesobject.use20columns()

        ' Clearing width, both heading lines and the smart column setting means a column set to
        ' "none" ends with width 0 and no heading.
        For oColumnnumber = 1 To 5
            milestonesobject.setcolumnproperty(oColumnnumber, "width", 0)
            milestonesobject.setcolumnproperty(oColumnnumber, "ColumnHeadingLine1", "")
            milestonesobject.setcolumnproperty(oColumnnumber, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(oColumnnumber, "SmartColumn", "none")
        Next oColumnnumber

        For oColumnnumber = 11 To 15
            milestonesobject.setcolumnproperty(oColumnnumber, "width", 0)
            milestonesobject.setcolumnproperty(oColumnnumber, "ColumnHeadingLine1", "")
            milestonesobject.setcolumnproperty(oColumnnumber, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(oColumnnumber, "SmartColumn", "none")
        Next oColumnnumber

        Try
            Call Logthis("1", "setupcolumns")
        Catch ex As Exception
            Call Logerrormessage("1", "setupcolumns")
        End Try

        milestonesobject.use20columns()

        ' Each of the ten blocks below follows the same pattern: read the key, lowercase it, and
        ' if it is not "none" count it, format its heading in the matching column, and add its
        ' width to totalwidth.
        tempstring = Getregistrysetting("olTaskColumn1", "Subject")
        LeftColumn1 = LCase(tempstring)
        If LCase(LeftColumn1) <> "none" Then
            totalnumberofcolumns += 1
            oThisWidth = FormatTaskColumn(LCase(LeftColumn1), 1)
            totalwidth = totalwidth + oThisWidth
            milestonesobject.setcolumnproperty(1, "width", oThisWidth)

        End If

        tempstring = Getregistrysetting("olTaskColumn2", "none")
        LeftColumn2 = LCase(tempstring)
        If LCase(LeftColumn2) <> "none" Then
            totalnumberofcolumns += 1
            oThisWidth = FormatTaskColumn(LCase(LeftColumn2), 2)
            totalwidth = totalwidth + oThisWidth
            milestonesobject.setcolumnproperty(2, "width", oThisWidth)

        End If

        tempstring = Getregistrysetting("olTaskColumn3", "none")
        LeftColumn3 = LCase(tempstring)
        If LCase(LeftColumn3) <> "none" Then
            totalnumberofcolumns += 1
            oThisWidth = FormatTaskColumn(LCase(LeftColumn3), 3)
            totalwidth = totalwidth + oThisWidth
            milestonesobject.setcolumnproperty(3, "width", oThisWidth)

        End If

        tempstring = Getregistrysetting("olTaskColumn4", "none")
        LeftColumn4 = LCase(tempstring)
        If LCase(LeftColumn4) <> "none" Then
            totalnumberofcolumns += 1
            oThisWidth = FormatTaskColumn(LCase(LeftColumn4), 4)
            totalwidth = totalwidth + oThisWidth
            milestonesobject.setcolumnproperty(4, "width", oThisWidth)

        End If

        tempstring = Getregistrysetting("olTaskColumn5", "none")
        LeftColumn5 = LCase(tempstring)
        If LCase(LeftColumn5) <> "none" Then
            totalnumberofcolumns += 1
            oThisWidth = FormatTaskColumn(LCase(LeftColumn5), 5)
            totalwidth = totalwidth + oThisWidth
            milestonesobject.setcolumnproperty(5, "width", oThisWidth)

        End If

        '  RightColumn 1
        tempstring = Getregistrysetting("olTaskColumn6", "none")
        ' Registry keys 6 to 10 map to schedule columns 11 to 15, matching the layout used by
        ' putoutcolumns.
        RightColumn1 = LCase(tempstring)
        If LCase(RightColumn1) <> "none" Then
            totalnumberofcolumns += 1
            oThisWidth = FormatTaskColumn(LCase(RightColumn1), 11)
            totalwidth = totalwidth + oThisWidth
            milestonesobject.setcolumnproperty(11, "width", oThisWidth)

        End If

        tempstring = Getregistrysetting("olTaskColumn7", "none")
        RightColumn2 = LCase(tempstring)
        If LCase(RightColumn2) <> "none" Then
            totalnumberofcolumns += 1
            oThisWidth = FormatTaskColumn(LCase(RightColumn2), 12)
            totalwidth = totalwidth + oThisWidth
            milestonesobject.setcolumnproperty(12, "width", oThisWidth)

        End If
        tempstring = Getregistrysetting("olTaskColumn8", "none")
        RightColumn3 = LCase(tempstring)
        If LCase(RightColumn3) <> "none" Then
            totalnumberofcolumns += 1
            oThisWidth = FormatTaskColumn(LCase(RightColumn3), 13)
            totalwidth = totalwidth + oThisWidth
            milestonesobject.setcolumnproperty(13, "width", oThisWidth)


        End If
        tempstring = Getregistrysetting("olTaskColumn9", "none")
        RightColumn4 = LCase(tempstring)
        If LCase(RightColumn4) <> "none" Then
            totalnumberofcolumns += 1
            oThisWidth = FormatTaskColumn(LCase(RightColumn4), 14)
            totalwidth = totalwidth + oThisWidth
            milestonesobject.setcolumnproperty(14, "width", oThisWidth)

        End If
        tempstring = Getregistrysetting("olTaskColumn10", "none")
        RightColumn5 = LCase(tempstring)
        If LCase(RightColumn5) <> "none" Then
            totalnumberofcolumns += 1
            oThisWidth = FormatTaskColumn(LCase(RightColumn5), 15)
            totalwidth = totalwidth + oThisWidth
            milestonesobject.setcolumnproperty(15, "width", oThisWidth)

        End If

        ' now we must set the paper/page size correctly


        oextracolumnwidth = 0

        ' The page starts 11 wide and 8.5 high, and it grows by whatever column width exceeds 6.
        ' For example, subject 2.0 + due date 1.0 + status 0.9 + percent complete 0.9 + categories
        ' 1.4 + body 1.4 = 7.6 total, giving a width of 11 + 1.6 = 12.6. At 6 or less the page
        ' size is not set here at all.
        oNewpagesize = 11

        If totalwidth > 6 Then
            ' set widths and page width

            oextracolumnwidth = totalwidth - 6
            oNewpagesize = oNewpagesize + oextracolumnwidth
            milestonesobject.setpagesize(oNewpagesize, 8.5)

        End If


    End Sub

    ''' <summary>
    ''' True when datein is a date between ScheduleStartDate and ScheduleFinishDate, both ends
    ''' included. Text that is not a date gives False.
    ''' </summary>
    Public Function isdatewithinrange(ByVal datein As String) As Boolean
        Dim diff As Long
        Dim diff2 As Long

        isdatewithinrange = True
        If Not IsDate(datein) Then
            isdatewithinrange = False
            Exit Function
        End If

        ' DateDiff counts whole days from datein to each bound. With a range of 10 to 20 January,
        ' the 9th gives diff = 1 and is rejected, while the 20th gives diff2 = 0 and is accepted.
        diff = DateDiff("d", datein, ScheduleStartDate)
        diff2 = DateDiff("d", datein, ScheduleFinishDate)
        ' A negative diff2 means datein falls after the finish date, and a positive diff means it
        ' falls before the start date. Either one rejects the date.
        If diff2 < 0 Then
            isdatewithinrange = False

        End If

        If diff > 0 Then
            isdatewithinrange = False

        End If


    End Function

    ''' <summary>
    ''' Fills the row MilestonesRowNumber that the caller has already claimed for one task, and
    ''' places its date symbols. On the completed-tasks template a task under 100 percent gets no
    ''' row. Any task for which no symbol was placed has its row deleted. In both cases
    ''' MilestonesRowNumber is decremented so the caller can tell the row was not kept.
    ''' </summary>
    Public Sub AddSingleTaskToMilestones(ByRef ofolder As Outlook.Folder, ByRef oTaskitem As Outlook.TaskItem)
        ' This sub adds a line on the current tasks list for one task/to do item in the selected task folder

        Dim UseStartDate As Boolean
        Dim UseDueDate As Boolean
        Dim label2string As String

        Dim owner As String
        UseStartDate = False
        UseDueDate = False
        Dim Percentcomplete As String
        Dim statusstring As String
        Dim StartDateString As String
        Dim DueDateString As String
        Dim BodyString As String
        Dim ActualWorkString As String
        Dim TotalWorkString As String
        Dim CategoriesString As String
        Dim strsymboltextfield1 As String
        Dim strsymboltextfield2 As String
        Dim strsymboltextfield3 As String
        Dim strsymbolnotefield As String
        Dim NumberOfDaysDuration As Integer
        Dim StartDateIsValid As Boolean
        Dim DueDateIsValid As Boolean
        Dim cyear As Int32

        Dim SymbolCount As Integer
        SymbolCount = 0
        StartDateIsValid = False
        DueDateIsValid = False
        label2string = ""
        statusstring = ""
        StartDateString = ""
        DueDateString = ""
        Percentcomplete = "0"
        statusstring = "0"

        ' The symbol labels and notes are fetched with iIsSymbolText 1, so status, priority and
        ' sensitivity always come back as text here and never as numeric codes.
        strsymboltextfield1 = GetTaskField(ofolder, oTaskitem, symboltextfield1, 1)
        strsymboltextfield2 = GetTaskField(ofolder, oTaskitem, symboltextfield2, 1)
        strsymboltextfield3 = GetTaskField(ofolder, oTaskitem, symboltextfield3, 1)
        strsymbolnotefield = GetTaskField(ofolder, oTaskitem, symbolnotefield, 1)

        If strsymbolnotefield = " " Then
            strsymbolnotefield = ""
        End If

        Try
            ' If this first read throws, Percentcomplete keeps its initial "0", so on the
            ' completed-tasks template the task is dropped below. The date strings are taken from
            ' these properties and later tested with IsDate.
            Percentcomplete = oTaskitem.PercentComplete
            statusstring = oTaskitem.Status
            owner = oTaskitem.Owner
            StartDateString = oTaskitem.StartDate
            DueDateString = oTaskitem.DueDate
            BodyString = oTaskitem.Body
            ActualWorkString = oTaskitem.ActualWork
            TotalWorkString = oTaskitem.TotalWork
            CategoriesString = oTaskitem.Categories
            label2string = oTaskitem.Subject

        Catch ex As Exception
            Call Dodebugmessage("1", "AddSingleTaskToMilestones")

        End Try
        ' The row was claimed but nothing was written to it yet, so giving the number back is
        ' enough and no line needs deleting.
        If CurrentTemplateName = "olcompletedtasks" And CInt(Percentcomplete) < 100 Then
            ' dont add it
            MilestonesRowNumber -= 1

        Else

            milestonesobject.use20columns()
            Call Logthis("addtasktomilestones: " & MilestonesRowNumber, "1")

            ' The cells are written through putoutcolumns and then again by the calls below with
            ' the same rows, columns and names.
            Call putoutcolumns(ofolder, oTaskitem, MilestonesRowNumber)
            Try
                Call PutOutTaskvalue(ofolder, oTaskitem, MilestonesRowNumber, 1, LeftColumn1)
                Call PutOutTaskvalue(ofolder, oTaskitem, MilestonesRowNumber, 2, LeftColumn2)
                Call PutOutTaskvalue(ofolder, oTaskitem, MilestonesRowNumber, 3, LeftColumn3)
                Call PutOutTaskvalue(ofolder, oTaskitem, MilestonesRowNumber, 4, LeftColumn4)
                Call PutOutTaskvalue(ofolder, oTaskitem, MilestonesRowNumber, 5, LeftColumn5)



                Call PutOutTaskvalue(ofolder, oTaskitem, MilestonesRowNumber, 11, RightColumn1)
                Call PutOutTaskvalue(ofolder, oTaskitem, MilestonesRowNumber, 12, RightColumn2)
                Call PutOutTaskvalue(ofolder, oTaskitem, MilestonesRowNumber, 13, RightColumn3)
                Call PutOutTaskvalue(ofolder, oTaskitem, MilestonesRowNumber, 14, RightColumn4)
                Call PutOutTaskvalue(ofolder, oTaskitem, MilestonesRowNumber, 15, RightColumn5)
            Catch ex As Exception
                Call Dodebugmessage("2", "AddSingleTaskToMilestones")
            End Try

            ' The level is set here as well as by the caller. The caller only sets it again when
            ' the row survives.
            milestonesobject.setoutlinelevel(MilestonesRowNumber, OutlineLevel)
            Try

                ' A date counts as valid only if it parses and its year lies between 1000 and 2500
                ' inclusive. Any other year is treated as no date.
                If IsDate(oTaskitem.StartDate) Then
                    StartDateIsValid = True
                    cyear = Year(oTaskitem.StartDate)
                    If cyear > 2500 Or cyear < 1000 Then
                        StartDateIsValid = False
                    End If
                End If

            Catch ex As Exception
                Call Dodebugmessage("3", "AddSingleTaskToMilestones")

            End Try

            Try

                If IsDate(oTaskitem.DueDate) Then

                    DueDateIsValid = True
                    cyear = Year(oTaskitem.DueDate)
                    If cyear > 2500 Or cyear < 1000 Then
                        DueDateIsValid = False
                    End If
                End If
            Catch ex As Exception
                Call Dodebugmessage("4", "AddSingleTaskToMilestones")

            End Try

            Try

                ' The finish-dates template places only a due-date symbol. The completed-tasks
                ' template and all other templates take the bar path below.
                Select Case CurrentTemplateName
                    ' A due-date symbol needs the due date both inside the schedule range and with
                    ' a year that passes the check above. It carries the three label texts, and
                    ' the note goes on symbol 1.
                    Case "olfinishdates"
                        '  is the due date within the expected range?
                        If isdatewithinrange(DueDateString) Then
                            If DueDateIsValid Then


                                milestonesobject.addsymbol(MilestonesRowNumber, DueDateString, 3, 2, 2, 0, 0, 0, 0, 0, strsymboltextfield1, strsymboltextfield2, strsymboltextfield3)

                                milestonesobject.setsymbolproperty(MilestonesRowNumber, 1, "SymbolNotes", strsymbolnotefield)
                                SymbolCount += 1
                            End If
                        End If

                    Case Else 'gantt charts

                        ' A start-to-due bar needs both dates inside the range. If both are in
                        ' range but only the due date has a valid year, a single due-date symbol
                        ' is placed without labels or notes.
                        If isdatewithinrange(StartDateString) And isdatewithinrange(DueDateString) Then
                            NumberOfDaysDuration = DateDiff("d", oTaskitem.StartDate, oTaskitem.DueDate)
                            If StartDateIsValid And DueDateIsValid Then

                                NumberOfDaysDuration = DateDiff("d", oTaskitem.StartDate, oTaskitem.DueDate)
                                ' The start symbol carries the three label texts and the note. The
                                ' due symbol is added without them, and the two count as two
                                ' symbols.
                                milestonesobject.addsymbol(MilestonesRowNumber, StartDateString, 3, 2, 2, 0, 0, 0, 0, 0, strsymboltextfield1, strsymboltextfield2, strsymboltextfield3)
                                milestonesobject.addsymbol(MilestonesRowNumber, DueDateString, 4, 0, 0)

                                milestonesobject.setsymbolproperty(MilestonesRowNumber, 1, "SymbolNotes", strsymbolnotefield)
                                SymbolCount += 1
                                SymbolCount += 1
                            Else
                                'add a line for only one end of the date range 

                                If DueDateIsValid Then

                                    milestonesobject.addsymbol(MilestonesRowNumber, DueDateString, 1)

                                    SymbolCount += 1

                                End If

                            End If

                            ' Percent complete is only set when both dates fall inside the range.
                            ' It is forced to 100 for completed tasks and otherwise copied only if
                            ' it lies from 0 to 100.
                            If CurrentTemplateName = "olcompletedtasks" Then
                                milestonesobject.setpercentcomplete(MilestonesRowNumber, 100)
                            Else
                                If CDbl(Percentcomplete) <= 100 And CDbl(Percentcomplete) >= 0 Then

                                    milestonesobject.setpercentcomplete(MilestonesRowNumber, Percentcomplete)

                                End If

                            End If
                        Else
                            'here we just put out a symbol for the due date

                            If isdatewithinrange(DueDateString) Then

                                ' When the dates do not both fall in range, the due date alone can
                                ' still keep the row. This needs only the range check and not the
                                ' year check.
                                milestonesobject.addsymbol(MilestonesRowNumber, DueDateString, 3, 0, 0, 0, 0, 0, 0, 0, strsymboltextfield1, strsymboltextfield2, strsymboltextfield3)

                                milestonesobject.setsymbolproperty(MilestonesRowNumber, 1, "SymbolNotes", strsymbolnotefield)

                                SymbolCount += 1
                            End If

                        End If


                End Select

                ' A row is kept only if at least one symbol was placed. Otherwise the row is
                ' deleted and its number handed back, so a task with no date inside the schedule
                ' range leaves no line on the chart.
                If SymbolCount = 0 Then
                    ' SymbolCount stays 0, for example, when neither the due date nor the
                    ' start-and-due pair falls inside the schedule dates.
                    milestonesobject.deletetaskline(MilestonesRowNumber)
                    MilestonesRowNumber -= 1
                End If

            Catch ex As Exception

                Call Dodebugmessage("5", "AddSingleTaskToMilestones")

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Sets the two heading lines for a schedule column from a task field name and returns the
    ''' width the column should get. "none" returns width 0 and leaves the headings untouched.
    ''' SetUpTaskColumns sums the returned widths to size the page.
    ''' </summary>
    Public Function FormatTaskColumn(ByRef fieldname As String, ByVal columnnumber As Integer) As Double
        Dim headinga As String
        Dim headingb As String
        Dim thiswidth As Double

        headinga = fieldname
        headingb = ""

        thiswidth = 0.9
        If fieldname = "none" Then
            thiswidth = 0

        Else


            Try
                Dim FieldName2 As String
                FieldName2 = FixedUpText(fieldname)

                ' The match is made on the fixed-up name, while the raw name stays as the fallback
                ' heading. The names given to this function are already lowercased.
                Select Case FieldName2

                    Case "actualwork" '13dsp
                        headinga = "Actual"
                        headingb = "Work"

                    Case "body" '15 dsp
                        headinga = "Body"
                        thiswidth = 1.4

                    Case "categories" '20 dsp
                        thiswidth = 1.4
                        headinga = "Categories"
                    Case "company" '18 dsp
                        headinga = "Company"
                        thiswidth = 1.0
                    Case "complete" '8 dsp
                        headinga = "Complete"
                    Case "contacts" '20 dsp
                        headinga = "Contacts"
                        thiswidth = 1.0
                    Case "datecompleted"
                        headinga = "Date"
                        headingb = "Completed"
                        thiswidth = 1.0
                    Case "duedate"
                        headinga = "Due"
                        headingb = "Date"
                        thiswidth = 1.0
                    Case "mileage" '10 dsp
                        headinga = "Mileage"
                    Case "%complete", "percentcomplete" '11 dsp
                        headinga = "%"
                        headingb = "Complete"
                    Case "priority" '9 dsp
                        headinga = "Priority"
                    Case "recurring" '10 dsp
                        headinga = "Recurring"
                    Case "role" '18 dsp
                        headinga = "Role"
                    Case "sensitivity" '13 dsp
                        headinga = "Sensitivity"
                    Case "startdate" '11 dsp
                        headinga = "Start"
                        headingb = "Date"
                    Case "status" '12 dsp
                        headinga = "Status"
                    Case "subject" '23 dsp
                        headinga = "Subject"
                        thiswidth = 2.0
                    Case "totalwork" '11 dsp
                        headinga = "Total"
                        headingb = "Work"

                End Select
            Catch ex As Exception
                Call Dodebugmessage("1", "gettaskfield")

            End Try


            ' Put out the column heading
            milestonesobject.setcolumnproperty(columnnumber, "ColumnHeadingLine1", headinga)
            ' The headings are written for every name except "none", including unlisted ones and
            ' those whose match above threw.
            milestonesobject.setcolumnproperty(columnnumber, "ColumnHeadingLine2", headingb)

        End If
        ' Widths used: subject 2.0; body and categories 1.4; company, contacts, date completed and
        ' due date 1.0; everything else 0.9.
        Return thiswidth
    End Function


    ''' <summary>
    ''' Returns one task field as display text. Standard fields are matched on the fixed-up name,
    ''' and anything else is looked up among the item's user properties. Invalid dates give "",
    ''' exceptions give "", and a Nothing result becomes a single space. With iIsSymbolText 0 (a
    ''' cell), status, priority and sensitivity on the four fixed-column templates come back as
    ''' numeric codes instead of words.
    ''' </summary>
    Public Function GetTaskField(ByRef oFolder As Outlook.Folder, ByRef oTaskitem As Outlook.TaskItem, ByRef fieldname As String, ByRef iIsSymbolText As Integer) As String

        ' Returns the representation of a task item field
        GetTaskField = " "
        Try

            Dim testdate As System.DateTime
            Dim tempstring As String

            Dim FieldName2 As String


            ' The Select uses the fixed-up name, but the Case Else lookup passes fieldname as
            ' received, so custom fields only match when callers have already fixed it up.
            FieldName2 = FixedUpText(fieldname)

            Select Case FieldName2

                Case "actualwork" '13dsp
                    GetTaskField = getdurationstring(oTaskitem.ActualWork)

                Case "body" '15dsp
                    GetTaskField = oTaskitem.Body

                Case "categories"
                    GetTaskField = oTaskitem.Categories

                Case "company"
                    GetTaskField = oTaskitem.Companies
                Case "complete" '8 dsp
                    GetTaskField = oTaskitem.Complete
                Case "contacts"
                    GetTaskField = oTaskitem.ContactNames
                Case "datecompleted"
                    GetTaskField = oTaskitem.DateCompleted
                    ' The text is converted back to a date for IsThisDateValid, and a failing
                    ' conversion lands in the Catch and also yields "".
                    testdate = GetTaskField
                    If IsThisDateValid(testdate) = False Then
                        GetTaskField = ""
                    End If
                Case "duedate"
                    GetTaskField = oTaskitem.DueDate
                    testdate = GetTaskField
                    If IsThisDateValid(testdate) = False Then
                        GetTaskField = ""
                    End If
                Case "mileage" '10 dsp
                    GetTaskField = oTaskitem.Mileage
                Case "%complete", "percentcomplete"
                    GetTaskField = oTaskitem.PercentComplete & "%"
                Case "priority"
                    ' Importance codes 0, 1 and 2 become Low, Normal and High. Any other code
                    ' leaves the default single space.
                    tempstring = oTaskitem.Importance
                    Select Case tempstring
                        Case "0"
                            GetTaskField = "Low"
                        Case "1"
                            GetTaskField = "Normal"
                        Case "2"
                            GetTaskField = "High"
                    End Select
                    ' In a cell on the fixed-column templates, the mapped word is replaced by the
                    ' raw importance code, for example 2 instead of High.
                    If iIsSymbolText = 0 Then
                        Select Case CurrentTemplateName
                            'show these  not user defined columns
                            Case "olpresentationtimeline", "oltodolist", "olcompletedtasks", "olstoplightchart"
                                GetTaskField = oTaskitem.Importance
                            Case Else

                        End Select
                    End If

                Case "recurring"
                    GetTaskField = oTaskitem.IsRecurring
                Case "role"
                    GetTaskField = oTaskitem.Role
                Case "sensitivity"
                    ' Sensitivity codes 0 to 3 map to Normal, Personal, Private and Confidential,
                    ' and in cells on the fixed-column templates they are replaced by the raw code
                    ' as for priority.
                    tempstring = oTaskitem.Sensitivity
                    Select Case tempstring
                        Case "0"
                            GetTaskField = "Normal"
                        Case "1"
                            GetTaskField = "Personal"
                        Case "2"
                            GetTaskField = "Private"
                        Case "3"
                            GetTaskField = "Confidential"
                    End Select
                    If iIsSymbolText = 0 Then
                        Select Case CurrentTemplateName
                            'show these  not user defined columns
                            Case "olpresentationtimeline", "oltodolist", "olcompletedtasks", "olstoplightchart"
                                GetTaskField = oTaskitem.Sensitivity
                            Case Else

                        End Select
                    End If
                Case "startdate"
                    GetTaskField = oTaskitem.StartDate
                    testdate = GetTaskField
                    If IsThisDateValid(testdate) = False Then
                        GetTaskField = ""
                    End If
                Case "status"

                    ' Status codes 0 to 4 map to the five status words. In a cell on the
                    ' fixed-column templates the raw code is returned instead, for example 2
                    ' rather than Completed.
                    tempstring = oTaskitem.Status
                    Select Case tempstring
                        Case "0"
                            GetTaskField = "Not started"
                        Case "1"
                            GetTaskField = "In Progress"
                        Case "2"
                            GetTaskField = "Completed"
                        Case "3"
                            GetTaskField = "Waiting on Someone Else"
                        Case "4"
                            GetTaskField = "Deferred"

                    End Select

                    If iIsSymbolText = 0 Then
                        Select Case CurrentTemplateName
                            'show these  not user defined columns
                            Case "olpresentationtimeline", "oltodolist", "olcompletedtasks", "olstoplightchart"
                                GetTaskField = oTaskitem.Status
                            Case Else

                        End Select
                    End If

                Case "owner"
                    GetTaskField = oTaskitem.Owner
                Case "subject"
                    GetTaskField = oTaskitem.Subject
                Case "totalwork"
                    GetTaskField = getdurationstring(oTaskitem.TotalWork)
                ' Names not matched above, including "none", are searched for among the item's
                ' user properties, and no match gives "".
                Case Else
                    GetTaskField = GetCustomTaskField(oFolder, oTaskitem, fieldname)

            End Select
        Catch ex As Exception
            GetTaskField = ""
            Call Dodebugmessage("1", "gettaskfield")
        End Try

        ' A Nothing value, such as a field the item does not set, becomes a single space.
        ' AddSingleTaskToMilestones turns that space back into "" for notes.
        If GetTaskField Is Nothing Then
            GetTaskField = " "
        End If

        Return GetTaskField

    End Function

    ''' <summary>
    ''' Turns a minute count into text. Under 90 it is shown as given in minutes; from 90 up it is
    ''' split into whole hours and leftover minutes. Text that does not convert to an integer
    ''' returns "0 minutes".
    ''' </summary>
    Public Function getdurationstring(ByVal instring As String) As String
        Dim NumberOfMinutesDuration As Integer
        Dim minutes2Hours As Integer
        Dim minutesRemainder As Integer
        getdurationstring = "0 minutes"

        Try
            NumberOfMinutesDuration = CInt(instring)
            ' For example, 45 gives "45 minutes", and 90 gives "1 hours 30 minutes".
            If NumberOfMinutesDuration < 90 Then
                getdurationstring = instring & " minutes"

            Else
                ' Integer division gives whole hours: 135 becomes 2 hours, with 135 - 120 = 15
                ' minutes left over, so the text is "2 hours 15 minutes".
                minutes2Hours = NumberOfMinutesDuration \ 60
                minutesRemainder = NumberOfMinutesDuration - (minutes2Hours * 60)
                If minutesRemainder > 0 Then
                    getdurationstring = minutes2Hours & " hours " & minutesRemainder & " minutes"
                Else
                    ' An exact number of hours drops the minutes part and keeps a trailing space,
                    ' so 120 gives "2 hours ".
                    getdurationstring = minutes2Hours & " hours "

                End If
            End If

        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' Returns the value of the first user property on the task whose fixed-up name equals
    ''' fieldname. It returns "" when the item has no user properties, none match, or the lookup
    ''' throws.
    ''' </summary>
    Public Function GetCustomTaskField(ByRef oFolder As Outlook.Folder, ByRef oTaskitem As Outlook.TaskItem, ByRef fieldname As String) As String
        GetCustomTaskField = ""
        Dim strFindField As String
        Dim intCount As Integer
        Dim i As Integer
        Try
            intCount = oTaskitem.UserProperties.Count
            If intCount > 0 Then
                For i = 1 To intCount
                    strFindField = FixedUpText(oTaskitem.UserProperties(i).Name)
                    ' Only the property name is fixed up here, so fieldname must already be in
                    ' fixed-up form to match. The first match wins, even if later properties share
                    ' the same fixed-up name.
                    If strFindField = fieldname Then
                        GetCustomTaskField = oTaskitem.UserProperties(i).Value
                        Exit For
                    End If
                Next i
            End If
        Catch ex As Exception
            Call Dodebugmessage("1", "GetCustomTaskField")
        End Try

    End Function

End Module

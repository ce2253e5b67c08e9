' Links Microsoft Project tasks to rows and symbols of a Milestones schedule driven through COM.
' Linksymbol loads the schedule and project objects and dispatches to a dialog or a symbol link.
' Linktaskrow reads the link settings and starts the row link or its dialog. Linktaskrow2 walks
' the tasks selected in Project, either inserting one new schedule row per task or writing all of
' them onto one row, and hands each task to Linktaskrow3 for tags, column values, outline level
' and symbols. Linksymbols2 and Linksymbols2KeyedUniqueID instead tag one chosen symbol with the
' active task's ID. State is shared through module fields and globals such as
' objMilestonesLinking, objProjectLinking, objproject and the settings variables, so settings must
' be loaded before the per-task routines run, and the per-run caches are cleared at the start of
' each Linktaskrow2 run.
Imports Microsoft.Office.Interop
Imports BrasaFen
Imports System.Globalization

Module MPCLinktasks

    ''' <summary>
    ''' Set to True by Linktaskrow3 when the target row already holds more than 490 symbols. Only
    ''' this module can change it, and it is only ever set to True, so once it is set every later
    ''' Linktaskrow3 call returns at once. Linktaskrow2 then shows the 500-symbol message at the end
    ''' of each run.
    ''' </summary>
    Private bTooManySymbols As Boolean

    ' Thresholds and per-run state that used to be re-evaluated inside the
    ' per-task loop, producing repeated Registry/COM calls for every linked
    ' task. Resolved once per link and reset by Linktaskrow2.
    Private Const LinkStatusFormFrom As Integer = 100
    ''' <summary>
    ''' False until the first task of a run has done the once-per-run work in Linktaskrow3
    ''' (SetLastUsedMPPFile, enterprise fields, Use20Columns). It is set only after that work and
    ''' the empty-ID check, so if the first task throws before then, the next task repeats that
    ''' work.
    ''' </summary>
    Private mLinkOnceDone As Boolean = False
    ''' <summary>
    ''' Toolbox row returned by Settoolboxoptimized and cached for the run; 0 means not yet
    ''' resolved. Settoolboxoptimized never returns less than 1, so the toolbox is built only once
    ''' per run.
    ''' </summary>
    Private mLinkToolboxRow As Integer = 0
    ''' <summary>
    ''' Column tags 1 to 20, read from the schedule on the first tagged task. Element 0 is left
    ''' empty so the indexes match column numbers; Nothing means the tags have not been read yet
    ''' this run.
    ''' </summary>
    Private mLinkColumnTags As String()

    ' Cumulative timing for the three phases of the per-task work.
    ' Logged once at the end so large linkage runs show where the time goes.
    Private ReadOnly mSwLink As New Stopwatch()
    ''' <summary>
    ''' Start/Stop pairs add up across tasks, and Linktaskrow2 resets each of these before a run.
    ''' mSwLink is restarted instead and covers the whole run, including the status dialog and the
    ''' bulk-update calls. This one covers only inserttaskline.
    ''' </summary>
    Private ReadOnly mSwLinkInsert As New Stopwatch()
    ''' <summary>
    ''' Covers row tagging, column values and outline level in Linktaskrow3, and only runs on tasks
    ''' where bupdatecolumns is set.
    ''' </summary>
    Private ReadOnly mSwLinkCells As New Stopwatch()
    ''' <summary>
    ''' Covers toolbox resolution, the symbol-count check, the symbol output for the row and an
    ''' optional refreshtask; the sort is timed separately in mSwLinkSort.
    ''' </summary>
    Private ReadOnly mSwLinkSymbols As New Stopwatch()

    ' Time spent in sortsymbols.
    Private ReadOnly mSwLinkSort As New Stopwatch()

    ' "....." row-marker work in the insert-as-new-rows path.
    Private ReadOnly mSwLinkMarker As New Stopwatch()

    ''' <summary>
    ''' Entry point for linking one symbol. Each of its three stages logs its own code (E1, E2, E3),
    ''' tells the user to check Project and calls Cleanupandend on failure. The schedule object is
    ''' obtained first because the later stages use objMilestonesLinking.
    ''' </summary>
    Public Sub Linksymbol()
        Dim tempstring, tempstring2 As String
        Try
            tempstring = "refreshmilestonesfilename"
            tempstring2 = "xxx"
            ' The schedule file path comes from the registry. The same object is also put in
            ' objmilestones, which is the object passed to Logthis and similar helpers throughout
            ' this module.
            objMilestonesLinking = Getmilestonesobjectfile(Getregistrysetting(tempstring, tempstring2))
            objmilestones = objMilestonesLinking ' OO for this interface
        Catch ex As Exception
            tempstring2 = "E1"
            Logerrormessage(tempstring2, "linksymbol")
            DoStandardMessageBox("Trouble communicating with Microsoft Project.  Check Project to see if there are any prompts awaiting your attention.")
            Cleanupandend()
        End Try
        Try
            GetActiveProjectobject()
            ' Enterprise custom fields are loaded only when the project is not a plain
            ' non-enterprise project.
            If objProjectLinking.Type <> MSProject.PjProjectType.pjProjectTypeNonEnterprise Then
                GetCustomEnterpriseFieldsFromRegistry()
            End If
        Catch ex As Exception
            tempstring2 = "E2"
            Logerrormessage(tempstring2, "linksymbol")
            DoStandardMessageBox("Trouble communicating with Microsoft Project.  Check Project to see if there are any prompts awaiting your attention.")
            Cleanupandend()
        End Try

        Try
            ' The dialog path leaves the linking to the form. Otherwise the keyed-ID setting
            ' chooses between tagging with KeyedUniqueID and reading the ID from the task in
            ' Project's active cell.
            If ProjectInterfaceType = "linksymboldialog" Then
                FormLinkSymbolToProject.ShowDialog()
            Else
                If iUseKeyedUniqueID = 1 Then
                    Linksymbols2KeyedUniqueID()
                Else
                    Linksymbols2()
                End If
            End If
        Catch ex As Exception
            tempstring2 = "E3"
            Logerrormessage(tempstring2, "linksymbol")
            DoStandardMessageBox("Trouble communicating with Microsoft Project.  Check Project to see if there are any prompts awaiting your attention.")
            Cleanupandend()
        End Try
    End Sub
    ''' <summary>
    ''' Entry point for linking task rows, and IgnoreTimes is refreshed on every call. On the direct
    ''' path, Getlinkinfofromregistry must run before Linktaskrow2, because Linktaskrow2 and
    ''' Linktaskrow3 read the globals it fills.
    ''' </summary>
    Public Sub Linktaskrow()
        Dim tempstring, tempstring2 As String
        tempstring = "IgnoreTimes"
        tempstring2 = "1"
        IgnoreTimes = Getregistrysettinginteger(tempstring, tempstring2)
        If ProjectInterfaceType = "linktaskrowdialog" Then
            FormLinkToProjectTasks.ShowDialog()
        Else
            Logthis("linktaskrow getlinkinfofromregistry", "linktaskrow", objmilestones)
            Getlinkinfofromregistry()
            Logthis("calling linktaskrow2", "linktaskrow", objmilestones)
            Linktaskrow2()
        End If
    End Sub
    ''' <summary>
    ''' Copies the link options from the registry into shared variables. SmartStringToInt is given 0
    ''' as the fallback for a value it cannot convert. Any exception stops the reading at that
    ''' setting: those read before it keep their new values, and the rest keep whatever they held
    ''' before.
    ''' </summary>
    Public Sub Getlinkinfofromregistry()
        Dim tempstring, tempstring2 As String
        ' The two temporaries swap roles from one pair to the next. In this routine the first
        ' argument of every read is the setting name and the second is its default.
        Try

            tempstring = "iInsertNewTasks"
            tempstring2 = "1"
            iInsertNewTasks = Getregistrysettinginteger(tempstring, tempstring2)
            tempstring2 = "iUseKeyedUniqueID"
            tempstring = "0"
            iUseKeyedUniqueID = SmartStringToInt(Getregistrysetting(tempstring2, tempstring), 0)

            tempstring = "UseStandardSymbology"
            tempstring2 = "0"
            UseStandardSymbology = SmartStringToInt(Getregistrysetting(tempstring, tempstring2), 0)
            tempstring2 = "iSetIndividualPercentComplete"
            tempstring = "0"
            iSetIndividualPercentComplete = SmartStringToInt(Getregistrysetting(tempstring2, tempstring), 0)

            tempstring = "customstartdate"
            tempstring2 = "start"
            customstartdate = Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "customfinishdate"
            tempstring = "finish"
            customfinishdate = Getregistrysetting(tempstring2, tempstring)
            tempstring = "TagTaskRows"
            tempstring2 = "1"
            iTagTaskRows = Getregistrysettinginteger(tempstring, tempstring2)
            Logthis("iTagtaskrows:" & iTagTaskRows, "getlinkinfofromregistry", objmilestones)

            tempstring2 = "symbologytypeindex"
            tempstring = "1"
            symbologytypeindex = Getregistrysettinginteger(tempstring2, tempstring)
            tempstring = "projectrefreshvariable"
            tempstring2 = "uniqueid"
            ' The ID field name is kept twice: as TaskIDField_Linking, which goes into the
            ' empty-ID message, and as projectrefreshvariable, which Setcommonuniqueid and
            ' Linktaskrow3 use to read the task's ID value.
            TaskIDField_Linking = Getregistrysetting(tempstring, tempstring2)
            projectrefreshvariable = TaskIDField_Linking
            Setcommonuniqueid(projectrefreshvariable)
            tempstring2 = "Toolbox_Row"
            tempstring = "1"
            Toolbox_Row = Getregistrysettinginteger(tempstring2, tempstring)

            tempstring = "iAddSymbology"
            tempstring2 = "0"
            iAddSymbology = Getregistrysettinginteger(tempstring, tempstring2)
            tempstring2 = "TagSymbolTextAndNotes"
            tempstring = "0"
            TagSymbolTextAndNotes = Getregistrysettinginteger(tempstring2, tempstring)
            tempstring = "iOptimizeSymbology"
            tempstring2 = "0"
            iOptimizeSymbology = Getregistrysettinginteger(tempstring, tempstring2)
            tempstring2 = "statusdatefield"
            tempstring = "percentcomplete"
            statusdatefield = Getregistrysetting(tempstring2, tempstring)


            tempstring = "StartSymbolTextLine1"
            tempstring2 = "none"
            StartSymbolTextLine1 = Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "StartSymbolTextLine2"
            tempstring = "none"
            StartSymbolTextLine2 = Getregistrysetting(tempstring2, tempstring)
            tempstring = "StartSymbolTextLine3"
            tempstring2 = "none"
            StartSymbolTextLine3 = Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "StartSymbolNote"
            tempstring = "none"
            StartSymbolNoteField = Getregistrysetting(tempstring2, tempstring)
            tempstring = "FinishSymbolNote"
            tempstring2 = "none"
            FinishSymbolNoteField = Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "FinishSymbolTextLine1"
            tempstring = "none"
            FinishSymbolTextLine1 = Getregistrysetting(tempstring2, tempstring)
            tempstring = "FinishSymbolTextLine2"
            tempstring2 = "none"
            FinishSymbolTextLine2 = Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "FinishSymbolTextLine3"
            tempstring = "none"
            FinishSymbolTextLine3 = Getregistrysetting(tempstring2, tempstring)
            tempstring = "currentnickname"
            tempstring2 = "none"
            Project_File_Nickname = Getregistrysetting(tempstring, tempstring2)
        Catch ex As Exception
            tempstring2 = "E1"
            Logerrormessage(tempstring2, "getlinkinfofromregistry")
        End Try
    End Sub

    ' Format the cumulative Stopwatch total as seconds for the timing log.
    Private Function LinkSecondsText(sw As Stopwatch) As String
        ' Reports seconds to one decimal using the invariant culture, so the log always uses a
        ' period; 12.345 seconds gives "12.3 s".
        Return sw.Elapsed.TotalSeconds.ToString("0.0", CultureInfo.InvariantCulture) & " s"
    End Function

    ' Open the status dialog so an operator can tell which tasks are under way.
    ' Called only for runs above LinkStatusFormFrom tasks.
    Private Sub ShowLinkStatus()
        ' Every step is wrapped so that a status dialog that cannot be shown never stops the link;
        ' the run then continues without visible progress.
        Try
            ' Clearing the shared cancel flag first keeps a cancel left over from an earlier run
            ' from ending this run at its first task.
            bcanceltasks = False
            Dim linkstatusstring As String

            With formstatusformx
                Try
                    .PrepareForBuild()
                Catch ex As Exception
                End Try
                .TopMost = True
                .Show()
            End With

            linkstatusstring = ""
            Try
                linkstatusstring = "Project File: " & objproject.Name
            Catch ex As Exception
            End Try

            ' The project name goes in the third message slot; if reading it fails, that slot
            ' stays empty.
            MilesSetStatusMessage("Linking Microsoft Project tasks", "",
                                  linkstatusstring, objMilestonesLinking)
        Catch ex As Exception
        End Try
    End Sub

    ' Refresh the status dialog for one task, pick up an Escape press, and report
    ' whether the operator asked to cancel.
    Private Function LinkCanceled(n As Integer, total As Integer) As Boolean
        ' Called once per non-empty task, and only while the dialog is shown. n counts every
        ' selection entry, empty ones included, so it ends at total.
        Try
            MilesSetStatusMessage("Linking Microsoft Project tasks", "Task " & n & " of " & total,
                                  "", objMilestonesLinking)
        Catch ex As Exception
        End Try

        Try
            ' An Escape press sets bcanceltasks to True. Because the flag is shared, a True set
            ' anywhere else also cancels the run. Failures in either call are ignored, and the
            ' current flag is returned.
            If BrasaFen.MPCWizMain.Checkforescapekey(objproject, objMilestonesLinking) Then
                bcanceltasks = True
            End If
        Catch ex As Exception
        End Try
        Return bcanceltasks
    End Function

    ' Remember a linked task's name so the completion message can name the tasks
    ' that were linked. Only the first few names are kept.
    Private Sub NoteLinkedName(names As List(Of String), t As MSProject.Task)
        ' Keeps at most five names; Linktaskrow2 appends ", ..." when more tasks were linked than
        ' names were kept.
        If names.Count >= 5 Then Exit Sub
        Try
            ' Appending an empty string turns a Nothing name into an empty one. Blank names are
            ' not stored, so the list can hold fewer names than linked tasks even when fewer than
            ' five were linked.
            Dim tname As String = Trim(t.Name & "")
            If Len(tname) > 0 Then names.Add(tname)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs one link over the tasks selected in Project, starting at a row read from the registry.
    ''' With iInsertNewTasks = 1, each task gets a new row inserted at the current row, which then
    ''' moves down by one. Otherwise every task puts its symbols onto that one row with
    ''' bupdatecolumns off, so no cells are tagged and no sort runs. The run ends with a summary
    ''' message, a usage log entry and Cleanupandend.
    ''' </summary>
    Public Sub Linktaskrow2()
        Dim tempstring, tempstring2 As String
        Dim milestonesrow As Integer
        Dim totaltasks As Integer
        Dim tsk As MSProject.Task
        Dim startingrow As Integer
        Dim tasks As MSProject.Tasks
        Dim bcanceledrun As Boolean = False
        Dim bshowstatus As Boolean = False 'open the status dialog for large runs
        Dim linkedtasks As Integer = 0
        Dim lastrownumber As Integer
        Dim linkedtasknames As New List(Of String)
        Dim linkmessage As String
        Dim startrowtext As String
        startrowtext = "milestonesrow"
        tempstring = "0"
        ' The stored row must convert to a Short. It also fixes startingrow, which the summary
        ' message uses.
        milestonesrow = CShort(Getregistrysetting(startrowtext, tempstring))
        startingrow = milestonesrow
        If MicrosoftProjectObject Is Nothing Then
            GetActiveProjectobject()
        End If
        ' bupdatecolumns is a shared flag that Linktaskrow3 reads for each task. True enables cell
        ' tagging, column values, outline level and the symbol sort.
        bupdatecolumns = True
        Try
            ' When the selection cannot be read, tasks is Nothing and totaltasks stays 0. No
            ' status dialog opens, no task is linked and the summary reports no links.
            tasks = objproject.Application.ActiveSelection.Tasks
            totaltasks = tasks.Count
        Catch
            Dobadprojectobjectmsg(2)
            tasks = Nothing
        End Try

        'reset the per-run caches so a fresh run resolves its
        'thresholds and columns once, then each task only repeats the cheap
        'per-task work
        mLinkOnceDone = False
        mLinkToolboxRow = 0
        mLinkColumnTags = Nothing

        'reset the phase stopwatches and start the whole-link clock
        mSwLinkInsert.Reset()
        mSwLinkCells.Reset()
        mSwLinkSymbols.Reset()
        mSwLinkSort.Reset()
        mSwLinkMarker.Reset()
        mSwLink.Restart()

        'open the status dialog only for runs above LinkStatusFormFrom tasks
        bshowstatus = totaltasks > LinkStatusFormFrom
        ' LinkStatusFormFrom is 100, so a run of 101 tasks shows the dialog and a run of exactly
        ' 100 does not.
        If bshowstatus Then
            ShowLinkStatus()
        End If

        Dim i As Integer = 0

        'wrap the whole linking run in BulkUpdateBegin/BulkUpdateEnd
        BulkUpdateBegin(objMilestonesLinking)
        ' An unreadable selection and a cancel both fall through to the BulkUpdateEnd call after
        ' this branch.
        If tasks Is Nothing Then
            'selection could not be read, nothing to link
        ElseIf iInsertNewTasks = 1 Then
            'new rows
            bupdatecolumns = True
            ' Insert mode: with startingrow 5 and three tasks, rows are inserted at 5, 6 and 7,
            ' each task is linked onto its new row, and lastrownumber ends at 7.
            For Each tsk In tasks
                'add check on nothing
                i = i + 1
                ' Empty entries in the selection are skipped but still counted in i, so the
                ' progress shown keeps pace with totaltasks.
                If Not tsk Is Nothing Then
                    'check for cancel between task rows
                    If bshowstatus AndAlso LinkCanceled(i, totaltasks) Then
                        bcanceledrun = True
                        Exit For
                    End If

                    'timing instrumentation
                    mSwLinkInsert.Start()
                    objMilestonesLinking.inserttaskline(milestonesrow)
                    mSwLinkInsert.Stop()

                    'mark the newly inserted row
                    mSwLinkMarker.Start()
                    ' Column 10 of the new row gets the "....." marker before Linktaskrow3 fills
                    ' the columns, so a column 10 that has its own tag will overwrite it.
                    objMilestonesLinking.putcell(milestonesrow, 10, ".....")
                    mSwLinkMarker.Stop()

                    ' bRefresh is False here; the schedule is refreshed once through
                    ' objMilestonesLinking.refresh after the loop.
                    Linktaskrow3(tsk, milestonesrow, False)
                    linkedtasks += 1
                    NoteLinkedName(linkedtasknames, tsk)
                    lastrownumber = milestonesrow
                    milestonesrow = milestonesrow + 1
                End If
            Next tsk
            'realign the '@' page markers once for the whole run instead
            'of once per inserted row
            If lastrownumber > 0 Then
                ' lastrownumber stays 0 when no row was inserted, so the page markers are
                ' realigned only after an insert onto a row of 1 or more.
                Setcorrectpagenumber(lastrownumber, objMilestonesLinking)
            End If
        Else
            If tasks.Count > 0 Then
                ' With an empty selection, bupdatecolumns keeps the True set earlier. With any
                ' task it becomes False, so Linktaskrow3 adds symbols to the one row without
                ' retagging its cells or sorting.
                bupdatecolumns = False
            End If
            'write row tags over a single row
            For Each tsk In tasks
                i = i + 1
                If Not tsk Is Nothing Then
                    'check for cancel between task rows
                    If bshowstatus AndAlso LinkCanceled(i, totaltasks) Then
                        bcanceledrun = True
                        Exit For
                    End If
                    ' Every task writes onto the same milestonesrow, so all symbols collect on one
                    ' row and count toward that row's symbol limit.
                    Linktaskrow3(tsk, milestonesrow, False)
                    linkedtasks += 1
                    NoteLinkedName(linkedtasknames, tsk)
                End If
            Next tsk
        End If
        BulkUpdateEnd(objMilestonesLinking)

        mSwLink.Stop()
        ' One log line per run, with the whole-run time first and the per-phase totals in
        ' brackets; ", canceled" is appended when the operator stopped the run.
        Logthis2("Link timing, " & linkedtasks & " tasks: " &
                     LinkSecondsText(mSwLink) &
                     " (new rows " & LinkSecondsText(mSwLinkInsert) &
                     ", row marker " & LinkSecondsText(mSwLinkMarker) &
                     ", tags and column values " & LinkSecondsText(mSwLinkCells) &
                     ", symbols " & LinkSecondsText(mSwLinkSymbols) &
                     ", sort " & LinkSecondsText(mSwLinkSort) & ")" &
                     If(bcanceledrun, ", canceled", ""), objMilestonesLinking)
        If bshowstatus Then
            Try
                formstatusformx.Hide()
            Catch ex As Exception
            End Try
        End If
        ' Reported once per run after the loop. Because the flag is never cleared in this module,
        ' the message appears again on every later run in the same process.
        If bTooManySymbols Then
            MsgBox("Please review task selection.  A maximum of 500 symbols can be added to any single task row.")
        End If
        objMilestonesLinking.refresh()
        'message box

        If linkedtasks < 1 Then
            ' A run where every task was empty, or where the first task was canceled, reports that
            ' no tasks were linked.
            linkmessage = "No Microsoft Project tasks were linked."
        Else
            If iInsertNewTasks = 1 Then
                ' With startingrow 5 and three inserted tasks, the text is "3 Microsoft Project
                ' tasks linked on new rows 5 to 7."; with one task it is "1 Microsoft Project task
                ' linked on new row 5."
                linkmessage = linkedtasks & " Microsoft Project task" & If(linkedtasks = 1, "", "s") &
                                  " linked on new row" & If(linkedtasks = 1, " " & startingrow, "s " & startingrow & " to " & lastrownumber) & "."
            Else
                linkmessage = linkedtasks & " Microsoft Project task" & If(linkedtasks = 1, "", "s") &
                                  " linked onto row " & startingrow & "."
            End If
        End If

        'System message
        'name the linked tasks so an operator can confirm the right tasks went in
        If linkedtasknames.Count > 0 Then
            ' With seven tasks linked and five names kept, the five names are listed, followed by
            ' ", ...".
            linkmessage = linkmessage & vbCrLf & String.Join(", ", linkedtasknames) &
                          If(linkedtasks > linkedtasknames.Count, ", ...", "")
        End If
        If bcanceledrun Then
            ' The shared cancel flag is cleared so the next run does not stop at once, and the
            ' cancel line is placed before the normal summary.
            bcanceltasks = False
            linkmessage = "Link canceled after " & linkedtasks & " of " & totaltasks &
                          " tasks. The tasks linked so far stay on the chart." & vbCrLf & linkmessage
        End If
        DoStandardMessageBox(linkmessage)

        objMilestonesLinking.keepscheduleopen()
        'track usage of the interfaces
        LogInterfaceCompleted(ProjectInterfaceType, linkedtasks, "tasks added")
        ' Cleanupandend runs after the message and the usage log on every path that reaches the
        ' end of the run.
        Cleanupandend()
    End Sub
    ''' <summary>
    ''' Links one Project task onto schedule row milestonesrow. It reloads several settings from the
    ''' registry on every call, does the once-per-run work on the first task, and resolves the
    ''' task's ID from the task or from KeyedUniqueID. For the row interfaces with tagging on and
    ''' bupdatecolumns set, it then tags the row, fills the tagged columns and sets the outline
    ''' level. In the non-keyed case it also builds symbol tags and outputs the task's symbols
    ''' unless the row is full. bRefresh asks for a refreshtask of the row at the end.
    ''' </summary>
    Public Sub Linktaskrow3(ByVal tsk As MSProject.Task, ByVal milestonesrow As Integer, ByVal bRefresh As Boolean)
        Dim tempstring, tempstring2 As String
        Dim actualsummarylevel As Integer
        Dim actualuniqueid As String
        Dim realuidstring As String
        Dim columnstring As String
        Dim fieldcontent As String = ""
        Dim symbolnumber As Short
        Dim nicknamestring As String
        Dim rowtext1, rowtext2, rowtext3 As String
        Dim finishtext1, finishtext2, finishtext3 As String
        Dim startSymbolnumber As Integer
        Dim bnotaskselected As Boolean = False
        'TAGSYMBOLTEXTANDNOTES
        If bTooManySymbols Then
            ' Once the symbol limit has been hit, every remaining task in this run and in later
            ' runs is skipped without a message of its own.
            Exit Sub
        End If
        ' iOutlineTasks is read again for each task and decides whether the row's outline level
        ' follows the task's outline level.
        tempstring = "iOutlineTasks"
        tempstring2 = "1"
        iOutlineTasks = Getregistrysettinginteger(tempstring, tempstring2)

        'dummy reference INC0010135
        'an error occurs if linked to project 2013 because objProjectLinking has not been set
        'SetLastUsedMPPFile queries ProjectLinking for the Name
        Try
            If iUseKeyedUniqueID = 0 Then
                Logthis("createobject for project", "linktaskrow3", objmilestones)

            End If
            Logthis("3", "linktaskrow3", objmilestones)
            tempstring2 = "currentnickname"
            tempstring = "none"
            nicknamestring = Getregistrysetting(tempstring2, tempstring)
            tempstring = "linktasksdatefield"
            tempstring2 = "finish"
            TaskDateField_Linking = Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "updatedate"
            tempstring = "0"
            Getregistrysettinginteger(tempstring2, tempstring)
            tempstring = "TagSymbolTextAndNotes"
            tempstring2 = "0"
            TagSymbolTextAndNotes = Getregistrysettinginteger(tempstring, tempstring2)
            Logthis("tagSymbolTextandnotes:" & TagSymbolTextAndNotes, "linktaskrow3", objmilestones)
        Catch ex As Exception
            tempstring2 = "E1"
            Logerrormessage(tempstring2, "linktaskrow2")
            bnotaskselected = True
        End Try
        If Not bnotaskselected Then
            Try

                'resolve the project once per run (used by SetLastUsedMPPFile)
                'and the column-by-column read below instead of once per task
                If Not mLinkOnceDone Then
                    ' SetLastUsedMPPFile reads the file name from objproject, and the enterprise
                    ' fields need objmilestones. Running both under mLinkOnceDone means one call
                    ' per run rather than one per task.
                    If iUseKeyedUniqueID = 0 Then
                        Logthis("creating project object", "linktaskrow3", objmilestones)
                        realuidstring = objproject.FullName 'temp use for the project file name
                        Logthis("linked to project object: " & realuidstring, "linktaskrow3", objmilestones)
                        'this used to contain logic to turn off precision ignore
                        objMilestonesLinking.SetLastUsedMPPFile(realuidstring)
                        Logthis("setlastusedmppfile ok", "linktaskrow3", objmilestones)
                    End If
                    GetCustomEnterpriseFieldsFromRegistry() 'requires objmilestones to be set
                End If
                tempstring2 = "milestonessymbol"
                tempstring = "0"
                ' The symbol number is assigned to a Short by implicit conversion and is only
                ' logged in this routine.
                symbolnumber = Getregistrysetting(tempstring2, tempstring)

                Logthis("milestonesrow: " & milestonesrow & " symbol: " & CStr(symbolnumber), "linktaskrow3", objmilestones)
                ' A row below 1 means nothing was chosen in the schedule. Exit Try jumps to the
                ' no-task handling below, which shows "No task selected".
                If milestonesrow < 1 Then
                    bnotaskselected = True
                    Exit Try
                End If
                tempstring = "FinishSymbolTextLine1"
                tempstring2 = "none"
                FinishSymbolTextLine1 = Getregistrysetting(tempstring, tempstring2)
                tempstring2 = "FinishSymbolTextLine2"
                tempstring = "none"
                FinishSymbolTextLine2 = Getregistrysetting(tempstring2, tempstring)
                tempstring = "FinishSymbolTextLine3"
                tempstring2 = "none"
                FinishSymbolTextLine3 = Getregistrysetting(tempstring, tempstring2)
                tempstring2 = "itagtaskrows"
                tempstring = "1"
                iTagTaskRows = Getregistrysettinginteger(tempstring2, tempstring)
                tempstring = "StartSymbolTextLine2"
                tempstring2 = "none"
                StartSymbolTextLine2 = Getregistrysetting(tempstring, tempstring2)
                tempstring2 = "StartSymbolTextLine2"
                tempstring = "none"
                StartSymbolTextLine2 = Getregistrysetting(tempstring2, tempstring)
                tempstring = "StartSymbolTextLine3"
                tempstring2 = "none"
                StartSymbolTextLine3 = Getregistrysetting(tempstring, tempstring2)
                tempstring2 = "StartSymbolNote"
                tempstring = "none"
                StartSymbolNoteField = Getregistrysetting(tempstring2, tempstring)
                tempstring = "FinishSymbolNote"
                tempstring2 = "none"
                FinishSymbolNoteField = Getregistrysetting(tempstring, tempstring2)

                If iUseKeyedUniqueID = 0 Then
                    Logthis("retrieve activetask: " & tsk.Name, "linktaskrow3", objmilestones)
                    ' Non-keyed IDs come from the task itself through Gettherealuid2, which also
                    ' reloads the ID field setting. The outline level taken here is used later for
                    ' indentation.
                    actualuniqueid = Gettherealuid2(tsk)

                    Logthis("uid: " & actualuniqueid, "linktaskrow3", objmilestones)
                    actualsummarylevel = tsk.OutlineLevel
                    Logthis("OutlineLevel: " & tsk.OutlineLevel, "linktaskrow3", objmilestones)
                    'this is where the error occurs when linking to project 2013

                    finishtext1 = Getformattedsymbolornotetext(tsk, FinishSymbolTextLine1)
                    finishtext2 = Getformattedsymbolornotetext(tsk, FinishSymbolTextLine2)
                    finishtext3 = Getformattedsymbolornotetext(tsk, FinishSymbolTextLine3)
                    FinishSymbolNoteString = Getformattedsymbolornotetext(tsk, FinishSymbolNoteField)

                    rowtext1 = Getformattedsymbolornotetext(tsk, StartSymbolTextLine1)
                    rowtext2 = Getformattedsymbolornotetext(tsk, StartSymbolTextLine2)
                    rowtext3 = Getformattedsymbolornotetext(tsk, StartSymbolTextLine3)
                    StartSymbolNoteString = Getformattedsymbolornotetext(tsk, StartSymbolNoteField)

                    ' Values that IsBlank reports as blank are replaced by empty strings, so later
                    ' concatenation and tagging work with "".
                    If IsBlank(rowtext1) Then rowtext1 = ""
                    If IsBlank(rowtext2) Then rowtext2 = ""
                    If IsBlank(rowtext3) Then rowtext3 = ""
                    If IsBlank(finishtext1) Then finishtext1 = ""
                    If IsBlank(finishtext2) Then finishtext2 = ""
                    If IsBlank(finishtext3) Then finishtext3 = ""
                    If IsBlank(FinishSymbolNoteString) Then FinishSymbolNoteString = ""
                    If IsBlank(StartSymbolNoteString) Then StartSymbolNoteString = ""
                    Dim strVariable As String
                    strVariable = TypeName(actualuniqueid)
                Else
                    'works for both string and integer id fields
                    actualuniqueid = KeyedUniqueID
                End If
                Logthis("point 2", "linktaskrow3", objmilestones)
                ' An empty ID stops the link, and the message names the configured ID field. The
                ' failure value "NA" from Gettherealuid2 is not blank, so it passes this check.
                If IsBlank(actualuniqueid) Or Len(actualuniqueid) < 1 Then
                    DoStandardMessageBox("Content of ID field " & TaskIDField_Linking & " specified is empty.")
                    Cleanupandend()
                End If
                Logthis("point 3", "linktaskrow3", objmilestones)
                'this call runs once per run, not once per linked task
                If Not mLinkOnceDone Then
                    objMilestonesLinking.Use20Columns()
                End If
                mLinkOnceDone = True
                columnstring = actualuniqueid
                Logthis("point 4", "linktaskrow3", objmilestones)
                If ProjectInterfaceType = "linktaskrow" Or ProjectInterfaceType = "linktaskrowdialog" Then
                    Logthis("point 5", "linktaskrow3", objmilestones)

                    If iTagTaskRows = 1 Then
                        Logthis("point 6", "linktaskrow3", objmilestones)
                        If bupdatecolumns Then
                            mSwLinkCells.Start()
                            columnstring = actualuniqueid
                            ' The nickname is appended only when it is longer than two characters
                            ' and is not "none" in any letter case. ID "42" with nickname "ABC"
                            ' tags the row "42,ABC", while nickname "ab" leaves "42".
                            If Len(Project_File_Nickname) > 2 And LCase(Project_File_Nickname) <> "none" Then
                                columnstring = columnstring + "," + Project_File_Nickname
                            End If
                            Logthis("tagging row" & milestonesrow & "with realuid:" & columnstring, "linktaskrow3", objmilestones)
                            TagRowCells(objMilestonesLinking, milestonesrow, Trim(columnstring))
                            'the column tags are read for the first task only;
                            'every later task reuses the cached set
                            If mLinkColumnTags Is Nothing Then
                                ' Cache the 20 column tags.
                                Dim columntags(20) As String
                                ' Columns 1 to 20 are read after Use20Columns. The cache is reused
                                ' for every later task of the run, so column tags are not read
                                ' again until the next run.
                                For i As Short = 1 To 20
                                    columntags(i) = objMilestonesLinking.getcolumnproperty(i, "columntag")
                                Next i
                                mLinkColumnTags = columntags
                            End If
                            Dim columnfield As String
                            For n As Short = 1 To 20
                                columnfield = mLinkColumnTags(n)
                                ' Only columns whose tag is longer than one character and not
                                ' "none" get a value; a column without a tag keeps its content,
                                ' such as the "....." marker.
                                If columnfield <> "none" And Len(columnfield) > 1 Then
                                    fieldcontent = Gettherealfieldtext2(columnfield, tsk)
                                    objMilestonesLinking.putcell(milestonesrow, n, fieldcontent)
                                End If
                            Next n

                            'end import row tags to new row
                            'indentation work for new rows
                            If actualsummarylevel = 0 Then actualsummarylevel = 1
                            ' The level is clamped to the range 1 to 20: level 0 becomes 1, and
                            ' level 25 becomes 20. In the keyed path the level is never read from
                            ' the task, so it stays 0 and becomes 1.
                            If actualsummarylevel > 20 Then actualsummarylevel = 20

                            If iOutlineTasks = 1 Then
                                objMilestonesLinking.setoutlinelevel(milestonesrow, actualsummarylevel)
                            End If
                            mSwLinkCells.Stop()
                        End If 'bupdatecolumns
                    End If
                End If
            Catch ex As Exception
                tempstring2 = "E2"
                Logerrormessage(tempstring2, "linktaskrow2")
                bnotaskselected = True
            End Try
        End If

        'reached when no task is selected
        If bnotaskselected Then
            ' This runs for each task that fails. When OwnsTheProcess returns True the whole
            ' process exits; otherwise only this task is skipped, and Linktaskrow2 goes on with
            ' the next one.
            DoStandardMessageBox("No task selected")
            objMilestonesLinking.keepscheduleopen()

            If OwnsTheProcess() Then Environment.Exit(0)
            Exit Sub
        End If

        'apparently, this code is only executed more than 1 time when creating new rows
        'it adds a task symbol and updates tagging information for the row below
        If iUseKeyedUniqueID = 1 Then

        Else
            'start non-key based uniqueis code
            Dim iuid As String = FixedUpText(projectrefreshvariable)
            ' iuid is the ID field name after FixedUpText, and columnvalue is that field's value
            ' for this task; both feed the symbol tags, and iuid also feeds the standard symbol
            ' output.
            Dim columnvalue As String
            columnvalue = GetTaskValue(tsk, iuid)

            ' Symbols are added only when iAddSymbology is non-zero; when it is 0, the task
            ' contributes only row tags and column values.
            If iAddSymbology <> 0 Then
                If TagSymbolTextAndNotes = 1 Then
                    Try

                        ' With text tagging on, the tags for the configured date field, finish and
                        ' start carry the text-line and note fields. A failure here is logged, and
                        ' the symbols are still output.
                        nicknamestringfortag = nicknamestring
                        'mpcerror07
                        'this could be multi-level for multiple field info
                        GetSymbolTagString(columnvalue, TaskDateField_Linking, StartSymbolTextLine1, StartSymbolTextLine2, StartSymbolTextLine3, StartSymbolNoteField)
                        GetSymbolTagString(columnvalue, "finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, FinishSymbolNoteField)
                        GetSymbolTagString(columnvalue, "start", StartSymbolTextLine1, StartSymbolTextLine2, StartSymbolTextLine3, StartSymbolNoteField)
                    Catch ex As Exception
                        tempstring2 = "E1"
                        Logerrormessage(tempstring2, "linktaskrow2")
                    End Try


                Else
                    nicknamestringfortag = nicknamestring
                End If


                startSymbolnumber = milestonesrow
                ' Baseline tags are always built without text or notes. startSymbolnumber holds
                ' the row number, which is the row passed to the symbol calls below.
                GetSymbolTagString(columnvalue, "baselinefinish", "none", "none", "none", "none")
                GetSymbolTagString(columnvalue, "baselinestart", "none", "none", "none", "none")

                ' Which lookups run depends on whether statusdatefield is a status-date field.
                ' Their return values are not kept here, so only their effects inside the called
                ' routines matter.
                If IsstatusdateField(statusdatefield) Then
                    Gettaskvalue(tsk, statusdatefield)
                Else
                    Getpercentcompletevalue(statusdatefield, tsk)
                End If
                If Not IsstatusdateField(statusdatefield) Then
                    Getpercentcompletevalue(statusdatefield, tsk)
                Else
                    Getpercentcompletevalue("%complete", tsk)

                End If

                mSwLinkSymbols.Start()
                If iOptimizeSymbology = 1 Then
                    'resolve the optimization toolbox once per run
                    If mLinkToolboxRow < 1 Then
                        ' Settoolboxoptimized rebuilds the toolbox symbols. Because
                        ' mLinkToolboxRow caches its result, the rebuild happens once per run and
                        ' every later task reuses the row.
                        mLinkToolboxRow = Settoolboxoptimized()
                    End If
                    Toolbox_Row = mLinkToolboxRow
                End If
                GetSymbolTagString(columnvalue, statusdatefield, "none", "none", "none", "none")

                With objMilestonesLinking
                    If UseStandardSymbology = 1 Then
                        ' The count is checked before any output. A row already holding 491 or
                        ' more symbols sets the limit flag and gets no symbols from this task;
                        ' both symbology modes use the same check.
                        If SmartStringToInt(CStr(.getnumberofsymbolsinline(startSymbolnumber)), 0) > 490 Then
                            bTooManySymbols = True
                        End If
                        If Not bTooManySymbols Then
                            PutOutSingleRowUsingNumberedSymbologyforCodedSymbolsAndBars(Toolbox_Row, iuid, symbologytypeindex, startSymbolnumber, tsk, objProjectLinking, objMilestonesLinking, statusdatefield)
                        End If
                    Else
                        If SmartStringToInt(CStr(.getnumberofsymbolsinline(startSymbolnumber)), 0) > 490 Then
                            bTooManySymbols = True
                        End If
                        If Not bTooManySymbols Then
                            PutOutSingleRowOfCustomSymbology(tsk, startSymbolnumber, objProjectLinking, objMilestonesLinking)
                            'end custom symbol processing
                        End If
                    End If
                    ' Linktaskrow2 passes False here and refreshes the whole schedule once at the
                    ' end instead.
                    If bRefresh Then objMilestonesLinking.refreshtask(startSymbolnumber)
                End With
                mSwLinkSymbols.Stop()
                If bupdatecolumns Then
                    ' The sort follows the symbol output and runs only with standard symbology and
                    ' bupdatecolumns set. Single-row links and custom symbology leave the symbols
                    ' in the order they were written.
                    If UseStandardSymbology = 1 Then
                        'time the sort separately
                        mSwLinkSort.Start()
                        objMilestonesLinking.sortsymbols(milestonesrow)
                        mSwLinkSort.Stop()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Configures toolbox symbols 33 to 49 and horizontal connectors 17 to 24 of the schedule for
    ''' optimized symbology. It returns the toolbox row to use for the current symbologytypeindex.
    ''' </summary>
    Public Function Settoolboxoptimized() As Integer
        'This procedure assumes that symbols are placed in row 17 and up
        'we give the interface some leeway and give lots of room below
        Dim bbegintoolboxrow As Integer
        bbegintoolboxrow = 1
        ' Index 9 gives row 20 and index 11 gives row 23; an index outside 1 to 12 leaves the
        ' starting value of 1.
        Select Case symbologytypeindex
            Case Is = 1 'd family like new york
                bbegintoolboxrow = 17

            Case Is = 2
                bbegintoolboxrow = 17

            Case Is = 3
                bbegintoolboxrow = 17
            Case Is = 4
                bbegintoolboxrow = 17

            Case Is = 5
                bbegintoolboxrow = 17
            Case Is = 6
                bbegintoolboxrow = 18


            Case Is = 7
                bbegintoolboxrow = 19


            Case Is = 8
                bbegintoolboxrow = 17
            Case Is = 9
                bbegintoolboxrow = 20
            Case Is = 10
                bbegintoolboxrow = 21
            Case Is = 11
                bbegintoolboxrow = 23

            Case Is = 12
                bbegintoolboxrow = 17

        End Select

        ' Every call goes to objMilestonesLinking, which must already be set before this runs.
        With objMilestonesLinking

            'baseline rows
            .settoolboxsymbolproperty(33, "type", 2) ' diamond
            .settoolboxsymbolproperty(34, "type", 1)
            .settoolboxsymbolproperty(33, "usage", "normal") 'comment description
            .settoolboxsymbolproperty(34, "usage", "normal")
            .settoolboxsymbolproperty(35, "type", 47)
            .settoolboxsymbolproperty(36, "type", 47)
            .settoolboxsymbolproperty(36, "usage", "baseline") 'comment description
            .settoolboxsymbolproperty(35, "usage", "baseline")
            'mpctailored
            .settoolboxhorizontalconnectorproperty(17, "type", 20)
            .settoolboxhorizontalconnectorproperty(18, "type", 48)
            'sum 11, 12, 13
            .settoolboxsymbolproperty(37, "type", 1)
            .settoolboxsymbolproperty(37, "usage", "normal")
            .settoolboxsymbolproperty(38, "type", 3)
            .settoolboxsymbolproperty(38, "verticallevel", 1)
            .settoolboxsymbolproperty(38, "usage", "baseline")
            .settoolboxhorizontalconnectorproperty(19, "type", 1)
            'mpctailored
            .settoolboxsymbolproperty(39, "type", 1)
            .settoolboxsymbolproperty(39, "usage", "normal")
            .settoolboxsymbolproperty(40, "type", 26)
            .settoolboxsymbolproperty(40, "usage", "status")
            .settoolboxhorizontalconnectorproperty(20, "type", 64)

            'baseline
            .settoolboxsymbolproperty(41, "type", 1)
            .settoolboxsymbolproperty(41, "usage", "normal")

            .settoolboxsymbolproperty(42, "type", 1)
            .settoolboxsymbolproperty(42, "usage", "normal")
            .settoolboxsymbolproperty(43, "type", 3)

            .settoolboxsymbolproperty(44, "type", 3)
            .settoolboxsymbolproperty(43, "symbolsize", 0.5)
            .settoolboxsymbolproperty(44, "symbolsize", 0.5)
            .settoolboxsymbolproperty(43, "usage", "baseline")
            .settoolboxsymbolproperty(44, "usage", "baseline")
            .settoolboxsymbolproperty(43, "verticallevel", 1)

            .settoolboxsymbolproperty(44, "verticallevel", 1)
            .settoolboxhorizontalconnectorproperty(21, "type", 1)
            .settoolboxhorizontalconnectorproperty(22, "type", 9)
            .settoolboxsymbolproperty(47, "type", 1)
            .settoolboxsymbolproperty(47, "usage", "baseline")
            .settoolboxsymbolproperty(47, "type", 1)
            .settoolboxsymbolproperty(48, "usage", "baseline")
            .settoolboxsymbolproperty(48, "type", 1)
            .settoolboxsymbolproperty(45, "type", 3) ' may need to switch type for lower symbol and note indicator to 3
            .settoolboxsymbolproperty(46, "type", 3)
            .settoolboxsymbolproperty(45, "symbolsize", 0.5)
            .settoolboxsymbolproperty(46, "symbolsize", 0.5)

            .settoolboxsymbolproperty(46, "usage", "normal")
            .settoolboxsymbolproperty(46, "usage", "normal")
            .settoolboxsymbolproperty(45, "verticallevel", 1)
            .settoolboxsymbolproperty(46, "verticallevel", 1)
            .settoolboxhorizontalconnectorproperty(24, "type", 1)
            .settoolboxhorizontalconnectorproperty(23, "type", 9)
            'set transparent background for all symbols
            For i As Integer = 33 To 49
                ' The loop covers 33 to 49 inclusive, so every symbol configured above gets date
                ' position 13 and transparent text and date backgrounds.
                .settoolboxsymbolproperty(i, "dateposition", 13)
                .settoolboxsymbolproperty(i, "TextBack", "transparent")
                .settoolboxsymbolproperty(i, "DateBack", "transparent")
            Next
        End With
        Return bbegintoolboxrow
    End Function
    ''' <summary>
    ''' Links one selected schedule symbol to the task in Project's active cell. The row and symbol
    ''' come from the registry. The symbol gets a comma-separated tag of ID, date field, text fields
    ''' and nickname, and with iUpdateTextAndDates = 1 it also gets the task's date and text. A
    ''' symbol number of 0 or less instead tags all 20 cells of the row for the linktaskrow
    ''' interface.
    ''' </summary>
    Public Sub Linksymbols2() 'tag one row in MPP file with sequence reference and then link the other one
        Dim milestonesrow As Short
        Dim tempstring, tempstring2 As String
        Dim startSymbolnumber As Short
        Dim startsymboltag As String = ""
        Dim actualuniqueid As String
        Dim startdatestring As String
        Dim startdate As Date
        Dim startyear, startmonth, startminute, starthour As Integer
        Dim startsymboltext1 As String = ""
        Dim startsymboltext2 As String
        Dim startsymboltext3 As String
        Dim startsymbolnote As String
        Dim nicknamestring As String = ""
        Dim mppfilename As String
        Dim bsymbolselected As Boolean = False
        tempstring = "iupdatetextanddates"
        tempstring2 = "1"
        ' iUpdateTextAndDates decides whether the symbol's date and text are rewritten from the
        ' task, rather than only its tag.
        iUpdateTextAndDates = Getregistrysettinginteger(tempstring, tempstring2)
        Try
            tempstring2 = "currentnickname"
            tempstring = "none"
            nicknamestring = Getregistrysetting(tempstring2, tempstring)
            tempstring = "linktasksdatefield"
            tempstring2 = "finish"
            TaskDateField_Linking = Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "updatedate"
            tempstring = "0"
            Getregistrysettinginteger(tempstring2, tempstring)
            tempstring = "TagSymbolTextAndNotes"
            tempstring2 = "0"
            TagSymbolTextAndNotes = Getregistrysettinginteger(tempstring, tempstring2)
            tempstring2 = "StartSymbolTextLine1"
            tempstring = "name"
            'mpcerror07
            startsymboltext1 = Getregistrysetting(tempstring2, tempstring)
            tempstring = "projectrefreshvariable"
            tempstring2 = "uniqueid"
            TaskIDField_Linking = Getregistrysetting(tempstring, tempstring2)
            projectrefreshvariable = TaskIDField_Linking
            tempstring2 = "StartSymbolTextLine1"
            tempstring = "name"
            StartSymbolTextLine1 = Getregistrysetting(tempstring2, tempstring)
            tempstring = "StartSymbolTextLine2"
            tempstring2 = "name"

            StartSymbolTextLine2 = Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "StartSymbolTextLine3"
            tempstring = "name"
            StartSymbolTextLine3 = Getregistrysetting(tempstring2, tempstring)
            tempstring = "StartSymbolNote"
            tempstring2 = "name"
            StartSymbolNoteField = Getregistrysetting(tempstring, tempstring2)

        Catch ex As Exception
            tempstring2 = "E1"
            Logerrormessage(tempstring2, "linksymbols")
        End Try
        Try
            ' The MPP file name is recorded first in this block. If reading it throws, the block
            ' logs E2 and bsymbolselected stays False.
            mppfilename = objProjectLinking.FullName
            objMilestonesLinking.SetLastUsedMPPFile(mppfilename)
            actualuniqueid = ""
            tempstring2 = "milestonesrow"
            tempstring = "0"
            milestonesrow = CShort(Getregistrysetting(tempstring2, tempstring))
            tempstring = "milestonessymbol"
            tempstring2 = "0"
            startSymbolnumber = CShort(Getregistrysetting(tempstring, tempstring2))
            ' A row below 1 leaves the block with bsymbolselected still False, which leads to the
            ' "No task selected" message.
            If milestonesrow < 1 Then
                Exit Try
            End If

            startdatestring = Gettherealfieldtext(startsymboltext1)
            If iUseKeyedUniqueID = 0 Then
                actualuniqueid = Gettherealuid()

            Else
                actualuniqueid = KeyedUniqueID

            End If
            If IsBlank(actualuniqueid) Or Len(actualuniqueid) < 1 Then
                DoStandardMessageBox("Content of ID field " & TaskIDField_Linking & " specified is empty.")
                Cleanupandend()

            End If
            Dim strVariable As String
            strVariable = TypeName(actualuniqueid)


            ' Take ID "42", date field "finish", text lines "name", "none", "none", note "notes"
            ' and nickname "none": the tag is "42,finish,name,none,none,notes,none". With text
            ' tagging off it is "42,finish,,,,,none", which is still seven fields.
            If TagSymbolTextAndNotes = 1 Then
                ' TypeName of a String variable that holds a value returns "String", so this
                ' branch is taken whenever the ID is set.
                If LCase(strVariable) = "string" Then  'APPLYNAMESYMBOLPLUSBASELINEINFO
                    startsymboltag = actualuniqueid &
                                     "," & Trim(TaskDateField_Linking) &
                                     "," & Trim(StartSymbolTextLine1) &
                                     "," & Trim(StartSymbolTextLine2) &
                                     "," & Trim(StartSymbolTextLine3) &
                                     "," & Trim(StartSymbolNoteField) &
                                     "," & Trim(nicknamestring)

                Else
                    startsymboltag = actualuniqueid &
                                     "," & Trim(TaskDateField_Linking) &
                                     "," & Trim(StartSymbolTextLine1) &
                                     ",,," & Trim(nicknamestring)
                End If
            Else
                If LCase(strVariable) = "string" Then  'APPLYNAMESYMBOLPLUSBASELINEINFO
                    startsymboltag = actualuniqueid &
                                     "," & Trim(TaskDateField_Linking) &
                                     ",,,,," & Trim(nicknamestring)

                Else
                    startsymboltag = actualuniqueid &
                                     "," & Trim(TaskDateField_Linking) &
                                         ",,,,," & Trim(nicknamestring)
                End If
            End If
            objMilestonesLinking.Use20Columns()
            ' A symbol number of 0 or less means a row rather than a symbol was chosen. For the
            ' linktaskrow interface, every cell of the row gets the ID as its tag and the tagged
            ' columns get field values. For other interfaces, bsymbolselected stays False.
            If startSymbolnumber <= 0 Then
                If ProjectInterfaceType = "linktaskrow" Then
                    For i As Short = 1 To 20
                        objMilestonesLinking.putcelltag(milestonesrow, i, Trim(actualuniqueid))
                        Dim columntag As String = objMilestonesLinking.getcolumnproperty(i, "columntag")
                        If columntag <> "none" And Len(columntag) > 1 Then
                            Dim celltext As String = Gettherealfieldtext(columntag)
                            objMilestonesLinking.putcell(milestonesrow, i, celltext)
                        End If
                    Next
                    objMilestonesLinking.refreshtask(milestonesrow)
                    objMilestonesLinking.keepscheduleopen()
                    ' After the row link, the process exits when OwnsTheProcess is True; otherwise
                    ' the routine returns without calling Cleanupandend.
                    If OwnsTheProcess() Then Environment.Exit(0)
                    Exit Sub
                End If
            Else
                bsymbolselected = True
            End If
        Catch ex As Exception
            tempstring2 = "E2"
            Logerrormessage(tempstring2, "linksymbols")
        End Try
        ' Reached for a row below 1, a failure in the block above, or a row pick outside the
        ' linktaskrow interface.
        If Not bsymbolselected Then
            objMilestonesLinking.displaymessagebox("No task selected")
            objMilestonesLinking.keepscheduleopen()

            Cleanupandend()
        End If
        'keeps programs from bombing

        Try
            ' Date, hour and minute come from the active cell's task through GetTaskValueDate,
            ' which sets bGetTaskValueDateValid. An empty date field produces a message naming the
            ' field instead of a change.
            If iUpdateTextAndDates = 1 Then
                tempstring = "linktasksdatefield"
                tempstring2 = "finish"
                TaskDateField_Linking = Getregistrysetting(tempstring, tempstring2)
                startdate = GetTaskValueDate(objProjectLinking.Application.ActiveCell.Task, TaskDateField_Linking)
                startmonth = Month(startdate)
                startyear = Year(startdate)
                startminute = Minute(startdate)
                starthour = Hour(startdate)
                If bGetTaskValueDateValid = False Then
                    objMilestonesLinking.displaymessagebox("Date field: " & GetFullUpperCaseText(TaskDateField_Linking, TaskDateField_Linking) & " is empty.") 'system message
                    objMilestonesLinking.keepscheduleopen()

                    Cleanupandend()
                Else
                    startdatestring = FormatTheDateStringShort(objmilestones, startdate)

                    ' The date text comes from FormatTheDateStringShort using the schedule's
                    ' settings, and hour and minute are stored as separate properties.
                    objMilestonesLinking.setsymbolproperty(milestonesrow, startSymbolnumber, "date", startdatestring)
                    objMilestonesLinking.setsymbolproperty(milestonesrow, startSymbolnumber, "symbolminute", startminute)
                    objMilestonesLinking.setsymbolproperty(milestonesrow, startSymbolnumber, "symbolhour", starthour)
                End If
            End If
            actualuniqueid = Gettherealuid()
            ' The tag is written whether or not the dates were updated, so the symbol is linked to
            ' the task's ID in both cases.
            objMilestonesLinking.setsymbolproperty(milestonesrow, startSymbolnumber, "symboltag", startsymboltag)
            If startSymbolnumber >= 1 Then
                ' Text and note are copied only for non-keyed links with text tagging on and
                ' iUpdateTextAndDates = 1. The second text, the third text and the note are
                ' written only when non-empty, so an empty field keeps the symbol's existing text.
                If iUseKeyedUniqueID = 0 AndAlso TagSymbolTextAndNotes = 1 Then
                    'mpcerror07
                    startsymboltext1 = Gettherealfieldtext(StartSymbolTextLine1)
                    startsymboltext2 = Gettherealfieldtext(StartSymbolTextLine2)
                    startsymboltext3 = Gettherealfieldtext(StartSymbolTextLine3)
                    startsymbolnote = Gettherealfieldtext(StartSymbolNoteField)

                    If iUpdateTextAndDates = 1 Then
                        objMilestonesLinking.setsymbolproperty(milestonesrow, startSymbolnumber, "SymbolText", startsymboltext1, 1)
                        If Len(startsymboltext2) > 0 Then
                            objMilestonesLinking.setsymbolproperty(milestonesrow, startSymbolnumber, "SymbolText", startsymboltext2, 2)
                        End If
                        If Len(startsymboltext3) > 0 Then
                            objMilestonesLinking.setsymbolproperty(milestonesrow, startSymbolnumber, "SymbolText", startsymboltext3, 3)
                        End If
                        If Len(startsymbolnote) > 0 Then
                            ' The note passes through Fixupsymbolnote, which hands it to
                            ' MPCWizFns, before it is stored.
                            startsymbolnote = Fixupsymbolnote(startsymbolnote)
                            objMilestonesLinking.setsymbolproperty(milestonesrow, startSymbolnumber, "SymbolNotes", startsymbolnote, 3)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            tempstring2 = "E3"
            Logerrormessage(tempstring2, "linksymbols")
        End Try
        ' Sorting and refreshing run on every path that reaches this point, followed by releasing
        ' objProjectLinking and calling Cleanupandend.
        objMilestonesLinking.sortsymbols(milestonesrow)
        objMilestonesLinking.refreshtask(milestonesrow)
        objMilestonesLinking.keepscheduleopen()

        objProjectLinking = Nothing
        Cleanupandend()
    End Sub
    ''' <summary>
    ''' Keyed variant of Linksymbols2. It obtains the schedule object itself, builds the tag from
    ''' KeyedUniqueID instead of reading the active Project cell, and writes only the symboltag
    ''' property, leaving dates and text as they are.
    ''' </summary>
    Public Sub Linksymbols2KeyedUniqueID() 'tag one row in MPP file with sequence reference and then link the other one
        Dim milestonesrow As Short
        Dim tempstring, tempstring2 As String
        Dim symbolnumber As Short
        Dim symboltag As String = ""
        Dim actualuniqueid As String
        Dim nicknamestring As String = ""
        Try
            tempstring = "refreshmilestonesfilename"
            tempstring2 = "xxx"
            objMilestonesLinking = Getmilestonesobjectfile(Getregistrysetting(tempstring, tempstring2))
            objmilestones = objMilestonesLinking ' OO for this interface

            tempstring2 = "currentnickname"
            tempstring = "none"
            nicknamestring = Getregistrysetting(tempstring2, tempstring)
            tempstring = "linktasksdatefield"
            tempstring2 = "finish"
            TaskDateField_Linking = Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "TagSymbolTextAndNotes"
            tempstring = "0"
            TagSymbolTextAndNotes = Getregistrysettinginteger(tempstring2, tempstring)
            tempstring = "StartSymbolTextLine1"
            tempstring2 = "name"
            Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "projectrefreshvariable"
            tempstring = "uniqueid"
            TaskIDField_Linking = Getregistrysetting(tempstring2, tempstring)

            projectrefreshvariable = TaskIDField_Linking
            Setcommonuniqueid(projectrefreshvariable)
            tempstring = "StartSymbolTextLine1"
            tempstring2 = "name"
            StartSymbolTextLine1 = Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "StartSymbolTextLine2"
            tempstring = "name"
            StartSymbolTextLine2 = Getregistrysetting(tempstring2, tempstring)
            tempstring = "StartSymbolTextLine3"
            tempstring2 = "name"
            StartSymbolTextLine3 = Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "StartSymbolNote"
            tempstring = "name"
            StartSymbolNoteField = Getregistrysetting(tempstring2, tempstring)
        Catch ex As Exception
            tempstring2 = "E1"
            Logerrormessage(tempstring2, "linksymbols")
        End Try
        Try
            tempstring = "refreshmilestonesfilename"
            tempstring2 = "xxx"
            Getregistrysetting(tempstring, tempstring2)
            tempstring2 = "milestonesrow"
            tempstring = "0"
            ' Registry strings are assigned to Short variables by implicit conversion, so both
            ' values must be numeric for this block to succeed.
            milestonesrow = Getregistrysetting(tempstring2, tempstring)
            tempstring = "milestonessymbol"
            tempstring2 = "0"
            symbolnumber = Getregistrysetting(tempstring, tempstring2)
            If milestonesrow < 1 Then
                Exit Try
            End If

            actualuniqueid = KeyedUniqueID
            If TagSymbolTextAndNotes = 1 Then
                symboltag = actualuniqueid &
                                     "," & Trim(TaskDateField_Linking) &
                                     "," & Trim(StartSymbolTextLine1) &
                                     "," & Trim(StartSymbolTextLine2) &
                                     "," & Trim(StartSymbolTextLine3) &
                                     "," & Trim(StartSymbolNoteField) &
                                     "," & Trim(nicknamestring)
            Else
                ' With text tagging off, the tag keeps spaced separators: ID "42", date field
                ' "finish" and nickname "none" give "42,finish , , , , none".
                symboltag = actualuniqueid &
                                     "," & Trim(TaskDateField_Linking) & " , , , , " & Trim(nicknamestring)
            End If

            objMilestonesLinking.Use20Columns()
        Catch ex As Exception
            tempstring2 = "E2"
            Logerrormessage(tempstring2, "linksymbols")
            objMilestonesLinking.keepscheduleopen()
            Cleanupandend()
            Exit Sub
        End Try

        'keeps programs from bombing
        If milestonesrow < 1 Then
            ' A row below 1 ends the routine here. The process exits when OwnsTheProcess is True;
            ' otherwise the routine returns without calling Cleanupandend.
            DoStandardMessageBox("No task selected")
            objMilestonesLinking.keepscheduleopen()

            If OwnsTheProcess() Then Environment.Exit(0)
            Exit Sub
        End If

        Try
            actualuniqueid = KeyedUniqueID
            ' Only a positive symbol number gets the tag; for 0 or less nothing is written, and
            ' the routine goes straight to keepscheduleopen and Cleanupandend.
            If symbolnumber >= 1 Then
                objMilestonesLinking.setsymbolproperty(milestonesrow, symbolnumber, "symboltag", symboltag)

            End If
        Catch ex As Exception
            tempstring2 = "E3"
            Logerrormessage(tempstring2, "linksymbols")
        End Try
        objMilestonesLinking.keepscheduleopen()

        Cleanupandend()

    End Sub
    ''' <summary>
    ''' Reads one field of the given task as text. An empty or "none" field name gives "", and on
    ''' failure the error is logged as E1 and "" is returned. It also points objproject at
    ''' objProjectLinking, so any later code that uses objproject sees that project.
    ''' </summary>
    Public Function Gettherealfieldtext2(ByVal whichfield As String, ByVal tsk As MSProject.Task) As String
        'testcode
        'should test value to see if empty and periods then tab and append one tab before adding cell text
        'and subtract 1 from j to set back to same value
        Dim othervalue As String = ""
        Try
            objproject = objProjectLinking
            If LCase(whichfield) = "" Or LCase(whichfield) = "none" Then
                othervalue = ""
            Else
                othervalue = GetTaskValue(tsk, whichfield) 'does not work right if selecting multiple tasks
            End If

        Catch ex As Exception
            Dim tempstring2 As String = "E1"
            Logerrormessage(tempstring2, "gettherealfieldtext")
        End Try

        Return othervalue

    End Function
    ''' <summary>
    ''' Works like Gettherealfieldtext2 but reads from the task in Project's active cell, so it
    ''' follows whatever the user has selected on screen.
    ''' </summary>
    Public Function Gettherealfieldtext(ByVal whichfield As String) As String
        'testcode
        'should test value to see if empty and periods then tab and append one tab before adding cell text
        'and subtract 1 from j to set back to same value
        Dim othervalue As String = ""
        Try
            Dim tsk As MSProject.Task
            tsk = objProjectLinking.Application.ActiveCell.Task
            objproject = objProjectLinking
            If LCase(whichfield) = "" Or LCase(whichfield) = "none" Then
                othervalue = ""
            Else
                othervalue = GetTaskValue(tsk, whichfield) 'does not work right if selecting multiple tasks
            End If

        Catch ex As Exception
            Dim tempstring2 As String = "E1"
            Logerrormessage(tempstring2, "gettherealfieldtext")
        End Try

        Return othervalue

    End Function
    ''' <summary>
    ''' Passes the note straight through to MPCWizFns.Fixupsymbolnote, so symbol notes linked here
    ''' are formatted by that routine.
    ''' </summary>
    Public Function Fixupsymbolnote(ByVal symbolnotetoconvert As String) As String
        Return BrasaFen.MPCWizFns.Fixupsymbolnote(symbolnotetoconvert)
    End Function
    ''' <summary>
    ''' Returns the ID for a task: its UniqueID when the configured ID field is "uniqueid" in any
    ''' letter case, otherwise that field's value in lower case with every space removed, so "Phase
    ''' A 01" becomes "phasea01". It reloads the ID field setting and calls Setcommonuniqueid on
    ''' each call. If reading the task throws first, "NA" is returned.
    ''' </summary>
    Public Function Gettherealuid2(ByVal tsk As MSProject.Task) As String
        Dim therealuid As String = "NA"
        Dim tempstring2, tempstring As String
        Try
            therealuid = tsk.UniqueID
            tempstring = "projectrefreshvariable"
            tempstring2 = "uniqueid"
            TaskIDField_Linking = Getregistrysetting(tempstring, tempstring2)
            projectrefreshvariable = TaskIDField_Linking
            Setcommonuniqueid(projectrefreshvariable)
            If LCase(TaskIDField_Linking) <> "uniqueid" Then
                therealuid = GetTaskValue(tsk, TaskIDField_Linking)
                therealuid = LCase(Replace(therealuid, " ", ""))
            End If
        Catch ex As Exception
            tempstring2 = "E1"
            Logerrormessage(tempstring2, "gettherealuid")
        End Try

        Return therealuid

    End Function
    ''' <summary>
    ''' Applies the same rules as Gettherealuid2, but to the task in Project's active cell.
    ''' </summary>
    Public Function Gettherealuid() As String
        Dim therealuid As String = "NA"
        Dim tempstring2, tempstring As String
        Try
            therealuid = objProjectLinking.Application.ActiveCell.Task.UniqueID
            tempstring = "projectrefreshvariable"
            tempstring2 = "uniqueid"
            TaskIDField_Linking = Getregistrysetting(tempstring, tempstring2)
            projectrefreshvariable = TaskIDField_Linking
            Setcommonuniqueid(projectrefreshvariable)
            If LCase(TaskIDField_Linking) <> "uniqueid" Then
                Dim tempt As MSProject.Task
                tempt = objProjectLinking.Application.ActiveCell.Task
                therealuid = GetTaskValue(tempt, TaskIDField_Linking)
                therealuid = LCase(Replace(therealuid, " ", ""))
            End If
        Catch ex As Exception
            tempstring2 = "E1"
            Logerrormessage(tempstring2, "gettherealuid")
        End Try

        Return therealuid

    End Function
End Module

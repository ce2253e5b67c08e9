' Helpers for the refresh pass that bring Microsoft Project tasks onto the late-bound Milestones
' schedule object and write the refresh report. AppendTasks walks the active Project tasks and
' skips any whose refresh id is already found in a symbol or a cell tag. It then either merges
' each remaining task onto a row named by a task field (MergeSingleTaskOntoRow) or appends it on a
' new row after the last used one (AppendSingleTask). Both paths place symbols through
' PlaceAppendedTaskFromFields or through the custom-symbology routine. The report routines scan
' rows 1 to the last used line and send each line through WriteOutRefreshRecord, which both
' accumulates it in refreshstringxxx and logs it. lastmilestonetask, currenttask and
' projectrefreshvariable are shared state, so callers must set currenttask to the target row
' before the placement routines run.
Imports system.math
Imports microsoft.office.interop.msproject
Imports microsoft.Office.Interop
Module MPCRefreshAux
    ''' <summary>
    ''' Highest Milestones row in use, reloaded from getlastusedline at the start of each routine
    ''' and raised as tasks are appended or merged onto rows beyond it.
    ''' </summary>
    Dim lastmilestonetask As Integer
    ''' <summary>
    ''' Expanded schedule tag read by IsFileRefreshable; RefreshScheduleTagsize holds the UBound of
    ''' its comma split, so a value above 3 means there is a fifth field.
    ''' </summary>
    Dim RefreshScheduleTag As String
    Dim RefreshScheduleTagsize As Integer
    ''' <summary>
    ''' Reset to 0 by AppendTasks and incremented by MergeSingleTaskOntoRow only when a merge
    ''' reports success.
    ''' </summary>
    Public nTasksMerged As Integer
    ''' <summary>
    ''' Loads the append settings, then visits tasks 1 to Tasks.Count and places each active,
    ''' selected task that is not yet on the schedule, either by merging it onto an existing row or
    ''' by appending it on a new row.
    ''' </summary>
    Public Sub AppendTasks(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)
        Dim tasks As MSProject.Tasks,
            TaskNumber As Integer,
            task As MSProject.Task,
            Linenumber, proposedrow As Integer,
            xx As String,
            projectvariable As String,
            foundrefreshData As String

        Call Getcustomconstructsettings()
        ' AppendFlag is copied into SelectionFlag for every task inside the loop, so it has to be
        ' loaded here first.
        MPCRefreshMain.AppendFlag = Getregistrysetting("AppendFlag", "none")
        MPCRefreshMain.IAppendMergeMode = GetregistrysettingInteger("iAppendMergeMode", 0)
        ' The & "" turns a Nothing setting into an empty string, so the Len test below falls back
        ' to number1 instead of failing.
        MPCRefreshMain.AppendSymbologyRowNumberfield = FixedUpText(Getregistrysetting("AppendSymbologyRowNumberfield", "number1") & "")
        'note Append Symbology Row Number field must NOT be imported fields or Action control links in auto-added rows will be messed up
        If Len(MPCRefreshMain.AppendSymbologyRowNumberfield) < 1 Or (MPCRefreshMain.AppendSymbologyRowNumberfield = "none") Then MPCRefreshMain.AppendSymbologyRowNumberfield = "number1"
        ' The default depends on the template: when FixedUpText of ptemplatename equals
        ' "codedsymbolsandbars" the default mode is 0, otherwise it is 1.
        MPCRefreshMain.iAppendSymbologyMode = getregistrysettingInteger("iAppendSymbologyMode", If(FixedUpText(ptemplatename & "") = "codedsymbolsandbars", "0", "1"))
        ' Symbology mode 0 forces merge mode 1, so with coded-field symbology untagged tasks are
        ' merged onto existing rows and never given new rows.
        If MPCRefreshMain.iAppendSymbologyMode = 0 Then MPCRefreshMain.iAppendMergeMode = 1
        MPCRefreshMain.AppendSymbologyField = FixedUpText(Getregistrysetting("AppendSymbologyField", "number2") & "")
        'Note Append Symbology Field and Append Toolbox Row Number field should NOT be fixed imported fields. They are the actual field names of number1, number2, number3
        MPCRefreshMain.AppendToolboxRowField = FixedUpText(Getregistrysetting("AppendToolboxRowField", "number3") & "")
        ' An empty or "none" field name falls back to number2/number3, so UseAppendSymbologyFields
        ' always receives a real field name.
        If Len(MPCRefreshMain.AppendSymbologyField) < 1 Or (MPCRefreshMain.AppendSymbologyField = "none") Then MPCRefreshMain.AppendSymbologyField = "number2"
        If Len(MPCRefreshMain.AppendToolboxRowField) < 1 Or (MPCRefreshMain.AppendToolboxRowField = "none") Then MPCRefreshMain.AppendToolboxRowField = "number3"
        nTasksMerged = 0
        With ObjMilestones
            proposedrow = 0
            projectvariable = FixedUpText(Getregistrysetting("projectrefreshvariable", "uniqueid"))
            ' Also stored in the module-wide projectrefreshvariable, which AppendSingleTask and
            ' the report routines read when they fetch a task's refresh id.
            projectrefreshvariable = projectvariable
            lastmilestonetask = SmartStringToInt(.getlastusedline, 1)
            ' The gate uses the wizard's task count, but the loop itself runs to
            ' ObjProject.Tasks.Count.
            If MPCWizMain.nProjectTaskCount >= 1 Then
                foundrefreshData = " "
                bAppendingTasksDuringRefresh = True
                Try
                    tasks = ObjProject.Tasks
                    TaskNumber = tasks.Count

                    If TaskNumber > 0 Then
                        For Linenumber = 1 To TaskNumber ' runs thru all tasks looking for requested data
                            task = tasks.Item(Linenumber)
                            SelectionFlag = MPCRefreshMain.AppendFlag
                            If task.Active <> False Then
                                ' A flag of 3 characters or fewer disables filtering, and
                                ' IAppendAllTasks = 1 also lets every active task through;
                                ' otherwise TaskSelectFlag decides. The default "none" has 4
                                ' characters, so it still goes through TaskSelectFlag.
                                If Len(SelectionFlag) > 3 And Not TaskSelectFlag(task) And (MPCRefreshMain.IAppendAllTasks <> 1) Then GoTo skiptask
                                xx = GetTaskValue(task, projectrefreshvariable, ObjProject, ObjMilestones)
                                foundrefreshData = " "
                                ' A result shorter than 3 characters counts as "not found"; if the
                                ' lookup throws, the error is logged and the value stays " ",
                                ' which is treated the same way.
                                Try 'find the uniqueid anywhere in tagged symbol
                                    foundrefreshData = .finduniqueidinsymbol(xx)
                                Catch ex As Exception
                                    Logerrormessage("E1", "AppendTasks")
                                End Try
                                ' The cell-tag scan covers rows 1 to lastmilestonetask. Because
                                ' that count grows as tasks are appended, rows added earlier in
                                ' this loop are searched too, so a task is placed at most once per
                                ' run.
                                If Not Isuniqueidoncelltag(xx, lastmilestonetask, ObjMilestones) Then
                                    ' A task is placed only when both the symbol lookup and the
                                    ' cell-tag scan fail to find its id.
                                    If Len(foundrefreshData) < 3 Then 'no symbol tagged to this task
                                        If MPCRefreshMain.IAppendMergeMode = 1 Then
                                            'use a row already on the schedule (selected by the user's symbol/toolbox field). Do NOT create a new row.
                                            proposedrow = 0
                                            Try
                                                Dim rowname As String
                                                ' Only the first comma-separated part is used. For
                                                ' example, "12, 5" gives "12", which becomes row 12,
                                                ' and "12.7" becomes 13 through Val and CInt;
                                                ' non-numeric text or an exception leaves the row at
                                                ' 0.
                                                rowname = Trim(GetTaskValue(task, MPCRefreshMain.AppendSymbologyRowNumberfield, ObjProject, ObjMilestones) & "")
                                                If InStr(rowname, ",") > 0 Then rowname = Trim(Split(rowname, ",")(0))
                                                If IsNumeric(rowname) Then proposedrow = CInt(Val(rowname))
                                            Catch
                                                proposedrow = 0
                                            End Try
                                            ' Rows outside 1..9999 are not merged but are reported
                                            ' with the value read, e.g. "Not merged (number1 = 0):
                                            ' <task name>".
                                            If (proposedrow < 1) Or (proposedrow > 9999) Then
                                                WriteOutRefreshRecord("Not merged (" & MPCRefreshMain.AppendSymbologyRowNumberfield & " = " & CStr(proposedrow) & "): " & task.Name, ObjMilestones)
                                            Else
                                                Call MergeSingleTaskOntoRow(task, proposedrow, ObjProject, ObjMilestones)
                                                ' Merging beyond the last row moves the end marker.
                                                ' For example, with last row 40 and a merge onto row
                                                ' 55, the next appended task goes on row 56 and
                                                ' later cell-tag scans include rows up to 55.
                                                If proposedrow > lastmilestonetask Then lastmilestonetask = proposedrow
                                            End If
                                        Else
                                            ' A new row always goes directly after the last used
                                            ' row. currenttask must be set because
                                            ' AppendSingleTask writes its cell tags and outline
                                            ' level to currenttask, not to its taskno argument.
                                            lastmilestonetask += 1
                                            currenttask = lastmilestonetask
                                            Call AppendSingleTask(task, currenttask, ObjProject, ObjMilestones)
                                        End If
                                    End If
                                End If
                            End If
skiptask:
                        Next
                    End If
                Catch ex As Exception
                    ' Any failure inside the loop is logged and ends the append, so the remaining
                    ' tasks are not processed.
                    Logerrormessage("E1", "AppendTasks")
                    Exit Sub
                End Try
            End If
        End With
    End Sub
    ''' <summary>
    ''' Reports every symbol whose automationint property is 4, under the heading for symbols tagged
    ''' to inactive tasks, with its row, position, date and tag.
    ''' </summary>
    Public Sub ReportMilestonesNotActive(ByVal ObjMilestones As Object)
        Dim Column As Integer,
            Row As Integer,
            nSymbolsOnRow As Integer,
            SymbolTag As String,
            SymbolNote As String,
            SymbolText As String, SymbolDate As String,
            problemcount As Integer
        problemcount = 0
        WriteOutRefreshRecord("------------------------------------", ObjMilestones)
        WriteOutRefreshRecord("Symbols tagged to tasks marked Inactive: ", ObjMilestones)
        Logthis2("------------------------------------", ObjMilestones)
        Logthis2("Symbols tagged to tasks marked Inactive", ObjMilestones)
        With ObjMilestones
            ' Rows are scanned from 1 to the last used line; rows without symbols are skipped.
            lastmilestonetask = SmartStringToInt(.getlastusedline, 1)
            For Row = 1 To lastmilestonetask
                nSymbolsOnRow = .getnumberofsymbolsinline(Row)
                If nSymbolsOnRow > 0 Then
                    For Column = 1 To nSymbolsOnRow
                        If CInt(.getsymbolproperty(Row, Column, "automationint")) = 4 Then
                            SymbolText = "Row: " & Row
                            SymbolTag = .getsymbolproperty(Row, Column, "SymbolTag")
                            SymbolDate = .getsymbolproperty(Row, Column, "date")
                            ' Produces, for example, "Row: 3 Sym: 2 date: <date> tag: <tag> ".
                            SymbolNote = " Sym: " & Column & " date: " & SymbolDate & " tag: " & SymbolTag & " "
                            SymbolText = SymbolText & SymbolNote
                            problemcount += 1
                            WriteOutRefreshRecord(SymbolText, ObjMilestones)
                            Logthis2(SymbolText, ObjMilestones)
                        End If
                    Next
                End If
            Next
        End With
        ' The closing separator and the blank line are written only in the "nothing found" case.
        If problemcount <= 0 Then
            WriteOutRefreshRecord("No symbols tagged to Project tasks marked inactive", ObjMilestones)
            WriteOutRefreshRecord("------------------------------------", ObjMilestones)
            WriteOutRefreshRecord(" ", ObjMilestones)
            Logthis2("No symbols tagged to Project tasks marked inactive", ObjMilestones)
            Logthis2("------------------------------------", ObjMilestones)
            Logthis2(" ", ObjMilestones)
        End If
    End Sub
    ''' <summary>
    ''' Reports symbols whose tag is shorter than 2 characters, leaving out symbols whose toolbox
    ''' Usage is "status" or "comment", as one report line per row.
    ''' </summary>
    Public Sub ReportMilestonesSymbolsNotTagged(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)
        Dim Column As Integer,
            Row As Integer,
            nSymbolsOnRow As Integer,
            SymbolTag As String,
            SymbolDate As String,
            SymbolText As String,
            SymbolType As Integer,
            Str As String,
            problemcount As Object,
            rowproblemcount As Integer,
            RowText As String,
            SymbolNote As String

        problemcount = 0
        WriteOutRefreshRecord("------------------------------------------------------------------------", ObjMilestones)
        WriteOutRefreshRecord("  ", ObjMilestones)
        WriteOutRefreshRecord("Symbols not tagged", ObjMilestones)
        Logthis2("------------------------------------------------------------------------", ObjMilestones)
        Logthis2("  ", ObjMilestones)
        Logthis2("Symbols not tagged", ObjMilestones)
        With ObjMilestones

            lastmilestonetask = SmartStringToInt(.getlastusedline, 1)
            For Row = 1 To lastmilestonetask
                nSymbolsOnRow = .getnumberofsymbolsinline(Row)
                If nSymbolsOnRow > 0 Then
                    rowproblemcount = 0
                    RowText = "Row: " & Row
                    For Column = 1 To nSymbolsOnRow
                        SymbolTag = .getsymbolproperty(Row, Column, "Symboltag")
                        If Len(SymbolTag) < 2 Then
                            SymbolType = .getsymbolproperty(Row, Column, "SymbolType")
                            SymbolText = .getsymbolproperty(Row, Column, "SymbolText", 1)
                            ' Usage comes from the toolbox definition for the symbol's type, not
                            ' from the symbol itself; the comparison ignores case.
                            Str = .gettoolboxsymbolproperty(SymbolType, "Usage")
                            SymbolDate = .getsymbolproperty(Row, Column, "date")
                            If LCase(Str) <> "status" And LCase(Str) <> "comment" Then
                                ' The notes are concatenated onto "Row: n", e.g. "Row: 4Sym:
                                ' 1date: <date> type: <usage> Sym: 3date: ...".
                                SymbolNote = "Sym: " & Column & "date: " & SymbolDate & " type: " & Str & " "
                                RowText = RowText & SymbolNote
                                problemcount = problemcount + 1
                                rowproblemcount += 1
                            End If
                        End If
                    Next
                    ' A row is written only if at least one of its symbols qualified, so clean
                    ' rows produce no output.
                    If rowproblemcount > 0 Then
                        WriteOutRefreshRecord(RowText, ObjMilestones)
                        Logthis2(RowText, ObjMilestones)
                    End If
                End If
            Next
        End With
        If problemcount = 0 Then
            WriteOutRefreshRecord("No symbols were found which were not tagged.", ObjMilestones)
            Logthis2("No symbols were found which were not tagged.", ObjMilestones)
        End If
    End Sub
    ''' <summary>
    ''' Lists active Project tasks whose refresh id appears neither in a symbol nor in a cell tag.
    ''' currenttaskset is used only when iRefreshOnlyVisibleTasks is 1; otherwise every task in the
    ''' project is checked.
    ''' </summary>
    Public Sub ReportProjectTasksNotMatched(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object, ByVal currenttaskset As MSProject.Tasks)
        Dim tasks As MSProject.Tasks,
            TaskNumber As Integer,
            Linenumber As Integer,
            task As MSProject.Task,
            uniqueiD As String,
            projectvariable As String, value As String,
            str As String, Str1 As String,
            xx As String, srow As String,
            problemcount As Integer, pagetitle As String,
            nPctDone As Integer

        pagetitle = UCase(ObjProject.Name)
        WriteOutRefreshRecord("------------------------------------", ObjMilestones)
        WriteOutRefreshRecord("Tasks in Microsoft Project schedule:  " & pagetitle & "  which are not on the Milestones schedule:", ObjMilestones)
        WriteOutRefreshRecord(" ", ObjMilestones)
        Logthis2("------------------------------------", ObjMilestones)
        Logthis2("Tasks in Microsoft Project schedule:  " & pagetitle & "  which are not on the Milestones schedule:", ObjMilestones)
        Logthis2(" ", ObjMilestones)
        problemcount = 0

        With ObjMilestones
            projectvariable = FixedUpText(Getregistrysetting("projectrefreshvariable", "uniqueid"))
            projectrefreshvariable = projectvariable
            lastmilestonetask = SmartStringToInt(.getlastusedline, 1)
            TaskNumber = nProjectTaskCount
            ' With no tasks the jump skips straight to the end, so only the header is written.
            If TaskNumber < 1 Then GoTo err_1
            Try
                problemcount = 0
                tasks = currenttaskset
                If MPCRefreshMain.iRefreshOnlyVisibleTasks <> 1 Then
                    tasks = ObjProject.Tasks
                End If
                TaskNumber = tasks.Count
                str1 = " "
                If TaskNumber > 0 Then
                    For Linenumber = 1 To TaskNumber
                        task = tasks.Item(Linenumber)
                        If task.Active <> False Then
                            ' Progress is shown as a rounded percentage. For example, task 3 of 8
                            ' gives 37.5, which CInt rounds to 38, and task 1 of 8 gives 12.5,
                            ' which rounds to 12 because CInt rounds halves to even.
                            nPctDone = CInt(Linenumber / TaskNumber * 100)
                            If nPctDone > 100 Then nPctDone = 100
                            MilesSetStatusMessage("Checking for Project Tasks Not Matched:" & nPctDone & "%", "", "", ObjMilestones)
                            MilesSetStatusMessage("Pass 3-Task:" & Linenumber & " of:" & TaskNumber & " " & nPctDone & "%", "", "", ObjMilestones)
                            task = tasks.Item(Linenumber)
                            xx = GetTaskValue(task, "name", ObjProject, ObjMilestones)
                            uniqueiD = GetTaskValue(task, projectrefreshvariable, ObjProject, ObjMilestones)
                            Str = GetTaskValue(task, "uniqueid", ObjProject, ObjMilestones)
                            ' An empty id is replaced by a single space, so it cannot match an
                            ' empty cell tag in Isuniqueidoncelltag's case-insensitive comparison.
                            If Len(uniqueiD) < 1 Then uniqueiD = " "
                            str1 = " "
                            Try 'find the uniqueid anywhere in tagged symbol rather than just leftmost
                                str1 = .finduniqueidinsymbol(uniqueiD)
                            Catch ex As Exception
                                Logerrormessage("E1", "ReportProjectTasksNotMatched")
                            End Try
                            If Len(str1) < 3 Then
                                ' Each task not found in a symbol raises lastmilestonetask and
                                ' currenttask by one before the cell-tag scan, so every such task
                                ' widens the range of rows that scan covers by one.
                                lastmilestonetask += 1
                                currenttask = lastmilestonetask

                                If Not Isuniqueidoncelltag(uniqueiD, lastmilestonetask, ObjMilestones) Then
                                    ' When the refresh variable is the unique id itself, the line
                                    ' shows the id only once; otherwise it shows both the refresh
                                    ' id and the unique id.
                                    If LCase(projectrefreshvariable) = "uniqueid" Then
                                        srow = "Project row: " & Linenumber & " Unique ID: " & Str & " Name: " & xx
                                    Else
                                        srow = "Project row: " & Linenumber & " Refresh ID: " & uniqueiD & " Unique ID: " & Str & " Name: " & xx
                                    End If
                                    problemcount += 1
                                    WriteOutRefreshRecord(srow, ObjMilestones)
                                    Logthis2(srow, ObjMilestones)
                                End If
                            End If
                        End If
                    Next
                    If problemcount = 0 Then
                        WriteOutRefreshRecord("No unmatched active tasks.", ObjMilestones)
                        Logthis2("No unmatched active tasks.", ObjMilestones)
                    End If
                End If
            Catch ex As Exception
                Logerrormessage("E1", "AppendTasks")
                Exit Sub
            End Try
        End With
        Exit Sub
err_1:
    End Sub
    ''' <summary>
    ''' Returns True as soon as any cell in rows 1..LastMilestoneTask, columns 1..20, has a tag
    ''' equal to Textuniqueid, ignoring case ("ABC" matches "abc"). A LastMilestoneTask below 1
    ''' scans nothing and returns False.
    ''' </summary>
    Public Function Isuniqueidoncelltag(ByVal Textuniqueid As String, ByVal LastMilestoneTask As Integer, ByVal objMilestones As Object) As Boolean
        Dim Task As Integer,
            Column As Integer,
            celltag As String
        Isuniqueidoncelltag = False
        With objMilestones
            For Task = 1 To LastMilestoneTask
                For Column = 1 To 20
                    celltag = .getcelltag(Task, Column)
                    If LCase(Textuniqueid) = LCase(celltag) Then
                        Isuniqueidoncelltag = True
                        Exit Function
                    End If
                Next
            Next
        End With
        Isuniqueidoncelltag = False
        Exit Function

    End Function
    ''' <summary>
    ''' Because invar is typed String, TypeName returns "String" whenever it holds text, and the
    ''' value comes back unchanged. When invar is Nothing, TypeName gives "Nothing", and the result
    ''' of Smartstringtodouble is converted back to a string.
    ''' </summary>
    Private Function Correctedstring(ByRef invar As String) As String
        FNname = "correctedstring"
        If TypeName(invar) = "String" Then
            Correctedstring = invar
        Else
            Correctedstring = Smartstringtodouble(invar)
        End If
    End Function
    ''' <summary>
    ''' Returns True if any cell in rows 1 to getnumberoflines, columns 1..20, has a non-empty tag,
    ''' or if any symbol has a tag longer than 3 characters. As a side effect, it picks up the
    ''' template name from the schedule tag.
    ''' </summary>
    Public Function IsFileRefreshable(ByVal ObjMilestones As Object) As Boolean
        Dim TaskNo As Integer,
            RowNo As Integer,
            columnno As Integer,
            N As Integer

        IsFileRefreshable = True 'assume OK
        With ObjMilestones
            FNname = "gettag"
            RefreshScheduleTag = .getexpandedscheduletag

            If Len(RefreshScheduleTag) >= 3 Then
                refreshsplitinfo = Split(RefreshScheduleTag, ",")
                Logthis("FN:Gettag, info: ", RefreshScheduleTag, ObjMilestones)
                ' UBound counts from 0. For example, "a,b,c,d,e" gives 4, so the fifth field "e"
                ' becomes ptemplatename; a tag with four or fewer fields leaves ptemplatename
                ' unchanged.
                RefreshScheduleTagsize = UBound(refreshsplitinfo)
                If RefreshScheduleTagsize > 3 Then ptemplatename = refreshsplitinfo(4)
            End If
            ' test for any symbol with a tag
            N = .getnumberoflines
            If N < 1 Then GoTo skip1
            ' Switches the schedule to 20 columns before the 20-column cell-tag scan below.
            .use20columns()
            ' The For upper bound is evaluated once, so reusing N as the symbol counter below does
            ' not change how many rows are scanned.
            For TaskNo = 1 To N
                For columnno = 1 To 20
                    If Len(.getcelltag(TaskNo, columnno)) > 0 Then GoTo ok1
                Next
                RowNo = .GetNumberOfSymbolsInLine(TaskNo)

                If RowNo > 0 Then
                    For N = 1 To RowNo
                        ' Symbol tags must be longer than 3 characters to count, whereas any
                        ' non-empty cell tag is enough.
                        If Len(.getsymbolproperty(TaskNo, N, "SymbolTag")) > 3 Then GoTo ok1
                    Next
                End If
            Next
skip1:
        End With
        ' Reached only when no tag was found or there were no lines; GoTo ok1 skips this line, so
        ' the True set at the start is returned.
        IsFileRefreshable = False 'we did not find anything tagged
        Exit Function
ok1:
    End Function
    Public Sub WriteOutRefreshRecord(ByRef refreshstring As String, ByVal ObjMilestones As Object) '20090129
        FNname = "writeoutrefreshrecord"
        Try
            ' MakeReport is set to 1 just before it is tested, so every call appends the line,
            ' preceded by CRLF, to refreshstringxxx and also logs it.
            MakeReport = 1
            If MakeReport = 1 Then
                refreshstringxxx = refreshstringxxx & vbCrLf & refreshstring
                Logthis2(refreshstring, ObjMilestones)
            End If
        Catch ex As Exception
            Logerrormessage("E1", "writeoutrefreshrecord")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the eight module-wide symbol-text and note-field settings, narrows them for the
    ''' append, and calls PlaceCodedSymbolsAndBarsTask using the append fields. The Finally block
    ''' restores the saved values after a Return or an exception. The codedsymbolsandbars fields
    ''' changed by UseAppendSymbologyFields are not restored and keep their new values.
    ''' </summary>
    Private Function PlaceAppendedTaskFromFields(ByVal tasksin As Microsoft.Office.Interop.MSProject.Task, ByVal row As Integer, ByVal Objproject As Microsoft.Office.Interop.MSProject.Project, ByVal Objmilestones As Object) As Boolean
        Dim mvpctl1 As String,
            mvpctl2 As String, mvpctl3 As String,
            Mvpcx1 As String, mvpcx2 As String,
            mvpcx3 As String, mvpcntsn As String,
            mvpcntfn As String, err As String
        Const Errorlabel As String = "PlaceAppendedTaskFromFields"

        ' This contrives to call PlaceCodedSymbolsAndBars with the AppendSymbologyField
        ' and AppendSymbologyRowNumberfield registry entries, whether or not the "use coded fields"
        ' check box is ticked.

        mvpctl1 = Startsymboltextline1
        mvpctl2 = Startsymboltextline2
        mvpctl3 = Startsymboltextline3
        Mvpcx1 = Finishsymboltextline1
        Mvpcx2 = Finishsymboltextline2
        mvpcx3 = Finishsymboltextline3
        mvpcntsn = Startsymbolnotefield
        mvpcntfn = Finishsymbolnotefield
        Try
            UseAppendSymbologyFields() ' move into codedfunctions settings before calling PlaceCodedSymbolsAndBars(
            ' Symbol text lines are kept only when refreshSymbolTexttype is 2; any other value,
            ' including the default 0, clears all six.
            If GetregistrysettingInteger("refreshSymbolTexttype", "0") <> 2 Then
                Startsymboltextline1 = "none"
                Startsymboltextline2 = "none"
                Startsymboltextline3 = "none"
                Finishsymboltextline1 = "none"
                Finishsymboltextline2 = "none"
                Finishsymboltextline3 = "none"
            End If
            ' Note fields survive only when symbol notes are enabled and refreshSymbolnotetype is
            ' 2; every other combination falls through and clears both.
            If MPCRefreshMain.refreshsymbolnotes = 1 Then
                If GetregistrysettingInteger("refreshSymbolnotetype", "1") = 2 Then GoTo OKSYMBOLNOTES
            End If
            Startsymbolnotefield = "none"
            Finishsymbolnotefield = "none"
OKSYMBOLNOTES:
            ' The result of the placement call is returned after the Finally block has restored
            ' the settings; only an exception reaches Return False.
            Return PlaceCodedSymbolsAndBarsTask(tasksin _
                                                    , FixedUpText(MPCMain.projectrefreshvariable) _
                                                    , Objproject _
                                                    , Objmilestones, row)
        Catch ex As Exception
            err = "E1 " & ex.Message
            Logerrormessage(err, Errorlabel)
        Finally
            Startsymboltextline1 = mvpctl1
            Startsymboltextline2 = mvpctl2
            Startsymboltextline3 = mvpctl3
            Finishsymboltextline1 = Mvpcx1
            Finishsymboltextline2 = Mvpcx2
            Finishsymboltextline3 = mvpcx3
            Startsymbolnotefield = mvpcntsn
            Finishsymbolnotefield = mvpcntfn
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Points the coded-symbols row, symbology and toolbox fields at the append fields loaded by
    ''' AppendTasks.
    ''' </summary>
    Private Sub UseAppendSymbologyFields()
        ' Append flows use the AppendSymbologyField/AppendSymbologyRowNumberfield
        ' registry entries when calling PlaceCodedSymbolsAndBars (caller
        ' PlaceAppendedTaskFromFields), whether or not the "use coded fields"
        ' check box is ticked.

        codedsymbolsandbarsrownumber = MPCRefreshMain.AppendSymbologyRowNumberfield
        codedsymbolsandbarssymbology = MPCRefreshMain.AppendSymbologyField
        codedsymbolsandbarstoolbox = MPCRefreshMain.AppendToolboxRowField
        ' The status field is filled from the registry (default date1) only when it is empty or
        ' blank, so a value that is already set is kept.
        If Len(Trim(codedsymbolsandbarsStatusField & "")) < 1 Then
            codedsymbolsandbarsStatusField = Getregistrysetting("codedsymbolsandbarsstatusfield", "date1")
        End If

    End Sub
    ''' <summary>
    ''' currenttask is set to the target row because the placement routines write to currenttask. In
    ''' mode 0, the merge counts only if PlaceAppendedTaskFromFields returns True; custom symbology
    ''' always counts as merged unless it throws.
    ''' </summary>
    Public Sub MergeSingleTaskOntoRow(ByRef tasksin As Microsoft.Office.Interop.MSProject.Task, ByVal row As Integer, ByVal Objproject As Microsoft.Office.Interop.MSProject.Project, ByVal Objmilestones As Object)
        ' Merges one Project task onto an existing milestones row (row chosen
        ' by the user's symbol/toolbox fields).
        Dim Tstr As String, merged As Boolean
        merged = False
        Try
            FNname = "MergeSingleTaskOntoRow"
            currenttask = row
            If MPCRefreshMain.iAppendSymbologyMode = 0 Then 'based on header rows and subheading columns only
                merged = PlaceAppendedTaskFromFields(tasksin, row, Objproject, Objmilestones)
            Else 'custom symbology based on AppendSymbologyRowNumberfield
                Getcustomconstructsettings()
                Call PutOutSingleRowOfCustomSymbology(tasksin, row, Objproject, Objmilestones)
                merged = True
            End If
        Catch ex As Exception
            Tstr = "E1 " & ex.Message
            Logerrormessage(Tstr, "MergeSingleTaskOntoRow")
        End Try
        ' An exception leaves merged False, so failed tasks are reported as "Not merged" and are
        ' not counted in nTasksMerged.
        If merged Then
            nTasksMerged = nTasksMerged + 1
            Tstr = "Merged onto row " & row & ": " & tasksin.Name
            Call WriteOutRefreshRecord(Tstr, Objmilestones)
        Else
            Tstr = "Not merged (no usable symbology in " & codedsymbolsandbarssymbology & "): " & tasksin.Name
            Call WriteOutRefreshRecord(Tstr, Objmilestones)
        End If
    End Sub
    ''' <summary>
    ''' Places a task on the row in currenttask by writing its cell tags, outline level, hyperlink,
    ''' symbols and column values. taskno is ByRef and, except for roadmap templates, is overwritten
    ''' with currenttask, so the caller's variable ends up holding the row used.
    ''' </summary>
    Public Sub AppendSingleTask(ByRef tasksin As Microsoft.Office.Interop.MSProject.Task, ByRef taskno As Integer, ByVal Objproject As Microsoft.Office.Interop.MSProject.Project, ByVal Objmilestones As Object)
        Dim Tstr As String,
            projectvariable As String,
            Tlev As Integer,
            N As Integer

        With Objmilestones
            Try
                FNname = "AppendSingleTask"
                ' errortext is updated at stages ("start", "PutCell 1", "finish") as the placement
                ' proceeds.
                errortext = "start, taskno: " & taskno
                currentpage = SmartStringToInt(.getcurrentpage, 1)
            Catch ex As Exception
                Tstr = "E1"
                Logerrormessage(Tstr, "AppendSingleTask")
            End Try
            Try
                ' A Nothing task skips all placement, so nothing is written and nTasksAppended is
                ' not incremented.
                If tasksin Is Nothing Then GoTo onrow
                Tlev = tasksin.OutlineLevel
                ' useroutlinelevel keeps the deepest outline level seen among the appended tasks.
                If Tlev > useroutlinelevel Then useroutlinelevel = Tlev
            Catch
                Tstr = "E2"
                Logerrormessage(Tstr, "AppendSingleTask")
            End Try
            Try
                Call GetTaskValue(tasksin, (projectrefreshvariable), Objproject, ObjMilestones)

                errortext = "PutCell 1"
                Call Putouttaskcelltags((currenttask), tasksin, Objproject, Objmilestones)
                ' Outline levels are set only for interface types beginning with "refr" and only
                ' outside merge mode 1.
                If LCase(Left(ProjectInterfaceType, 4)) = "refr" And Not MPCRefreshMain.IAppendMergeMode = 1 Then
                    Call SetFixOutlineLevel((currenttask), tasksin.OutlineLevel, Objproject, ObjMilestones)
                    lastoutlinelevel = tasksin.OutlineLevel
                End If
                hyperlinkstring = tasksin.HyperlinkAddress
                ' Hyperlinks of 3 characters or fewer are ignored.
                If Len(hyperlinkstring) > 3 Then
                    .SetTasklineHyperlink(currenttask, hyperlinkstring)
                End If
                ptemplatename = FixedUpText(ptemplatename)
                ' Roadmap templates are placed by PutOutRoadMap alone and skip the symbology and
                ' column-value steps.
                If Left(ptemplatename, 7) = "roadmap" Then
                    Call PutOutRoadMap(tasksin, taskno, Objproject, Objmilestones)
                Else
                    taskno = currenttask
                    If MPCRefreshMain.IAppendSymbologyMode = 0 Then 'based on header rows and subheading columns only
                        If Not PlaceAppendedTaskFromFields(tasksin, taskno, Objproject, Objmilestones) Then
                            'no usable symbology in the AppendSymbologyField, but the task was still placed on the AppendSymbologyRowNumberfield row. Log a detail row
                            Tstr = "Added without symbols (no usable symbology in " & MPCRefreshMain.AppendSymbologyField & "): " & tasksin.Name
                            Call WriteOutRefreshRecord(Tstr, Objmilestones)
                        End If
                    Else 'custom symbology based on AppendSymbologyRowNumberfield
                        Getcustomconstructsettings()
                        Call PutOutSingleRowOfCustomSymbology(tasksin, taskno, Objproject, Objmilestones)
                    End If
                    Call PutOutColumnValues(tasksin, taskno, Objproject, Objmilestones, False)
                End If
                ' The task is counted as appended even when PlaceAppendedTaskFromFields returned
                ' False, because the row and its cell tags were still written.
                nTasksAppended = nTasksAppended + 1
                Try
                    ' A page-number failure is logged as E3 without abandoning the task; any other
                    ' failure is logged as E4 and jumps to onrow, skipping the final GetTaskValue.
                    Setcorrectpagenumber(taskno, Objmilestones)
                Catch
                    Tstr = "E3"
                    Logerrormessage(Tstr, "AppendSingleTask")
                End Try
            Catch
                Tstr = "E4"
                Logerrormessage(Tstr, "AppendSingleTask")
                GoTo onrow
            End Try
            Call GetTaskValue(tasksin, projectrefreshvariable, Objproject, ObjMilestones)
onrow:
            errortext = "finish"
        End With
    End Sub
End Module

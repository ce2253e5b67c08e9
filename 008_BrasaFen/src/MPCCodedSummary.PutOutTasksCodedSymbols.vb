' Builds a coded-symbols chart on the late-bound ObjMilestones object, which Option Strict Off
' allows, from the tasks of an MS Project file. It first reads registry settings that name which
' task fields supply each symbol attribute, then clears and styles the symbol toolbox. A first
' pass over the filtered tasks collects the distinct lane keys and makes one named row per lane. A
' second pass adds one symbol per task at its finish date on that task's row. Afterwards it can
' join each row's symbols with a bar, then sets the schedule dates, trims rows and sets the column
' heading.
Option Strict Off
Option Explicit On

Partial Public Module MPCCodedSummary
    ''' <summary>
    ''' ObjProject is used for task lookups and escape checks, while all drawing goes through
    ''' ObjMilestones.
    ''' </summary>
    Public Sub PutOutTasksCodedSymbols(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project,
                                       ByVal ObjMilestones As Object)
        CodedOutlineBegin()
        FNname = "PutOutTasksCodedSymbols"
        Dim objTask As Microsoft.Office.Interop.MSProject.Task
        Dim x, TaskFinishString, TaskUniqueIDString, TaskPredeccessorString As String
        Dim TaskSuccessorString As String
        Dim RowIndex, EarlyIndex, LateIndex As Integer
        Dim TempString As String
        Dim tempstring2 As String
        Dim hstring As String
        Dim Linemax As Integer
        Dim ColorText As Integer
        Dim k As Integer
        Dim objTasks As Microsoft.Office.Interop.MSProject.Tasks
        Dim StartSymbolTextString As String
        Dim FinishSymbolShapeSize As Double
        Dim FinishSymbolTextSize, StartSymbolTextSize As Integer
        Dim LineName() As String
        FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "name")
        CodeFieldforDynamicRollup = Getregistrysetting("CodeFieldforDynamicRollup", "text1") 'named "code" field, MPCRollupblanks
        ' A blank setting or one reading "none" in any case or spacing falls back to "text1", so
        ' the rollup field always names a field.
        If Len(Trim(CodeFieldforDynamicRollup & "")) < 1 OrElse LCase(Trim(CodeFieldforDynamicRollup & "")) = "none" Then CodeFieldforDynamicRollup = "text1"
        Try
            ' A failure here is logged with tag "0" and the chart is still built.
            CurrentCodesGetSet(1, ObjMilestones)
        Catch ex As Exception 'just in case error condition
            Logerrormessage("0", "PutOutTasksCodedSymbols")
        End Try
        CompareCodeLength = Getregistrysettinginteger("comparecodelength", "4")
        ' Each field selector defaults to "none", and later steps treat "none" as meaning no field
        ' is chosen for that attribute.
        codedsymbolsDropDown2 = Getregistrysetting("codedsymbolsDropDown2", "none")
        codedsymbolsDropDown3 = Getregistrysetting("codedsymbolsDropDown3", "none")
        codedsymbolsDropDown4 = Getregistrysetting("codedsymbolsDropDown4", "none")
        codedsymbolsDropDown5 = Getregistrysetting("codedsymbolsDropDown5", "none")
        codedsymbolsDropDown6 = Getregistrysetting("codedsymbolsDropDown6", "none")
        codedsymbolsDropDown7 = Getregistrysetting("codedsymbolsDropDown7", "none")
        codedsymbolscolumnheading = Getregistrysetting("codedsymbolscolumnheading", "none")
        codedsymbolsShowBar = Getregistrysettinginteger("codedsymbolsShowBar", 0)
        StartSymbolTextLine1 = Getregistrysetting("StartSymbolTextLine1", "none")
        ' projecttemp is the same object held as Object, so every call made on it below is
        ' resolved at run time.
        Dim projecttemp = ObjMilestones
        CustomCodedClearSymbols(ObjMilestones)
        Try
            ' When WhichMain is "customtemplate", the grid shading and toolbox symbol settings are
            ' left as they were.
            If WhichMain <> "customtemplate" Then
                projecttemp.setschedulegridlinesandshades(0, 18, 0, -1, 0, 0, 0) 'clear region for task symbols
                projecttemp.setschedulegridlinesandshades(1, 18, 0, -1, 0, 0, 0) 'clear region for resource symbols
                projecttemp.setschedulegridlinesandshades(2, 18, 0, -1, 0, 0, 0) 'clear region for assignment symbols
                ' All 16 toolbox symbols get DatePosition 13, but only symbols 1–6 get text
                ' positions and only 1–3 get vertical levels.
                For k = 1 To 16
                    projecttemp.settoolboxsymbolproperty(k, "DatePosition", 13)
                Next
                projecttemp.settoolboxsymbolproperty(1, "TextPosition", 2)
                projecttemp.settoolboxsymbolproperty(2, "TextPosition", 4)
                projecttemp.settoolboxsymbolproperty(3, "TextPosition", 5)
                projecttemp.settoolboxsymbolproperty(4, "TextPosition", 6)
                projecttemp.settoolboxsymbolproperty(5, "TextPosition", 7)
                projecttemp.settoolboxsymbolproperty(6, "TextPosition", 9)
                projecttemp.settoolboxsymbolproperty(1, "VerticalLevel", 0)
                projecttemp.settoolboxsymbolproperty(2, "VerticalLevel", 1)
                projecttemp.settoolboxsymbolproperty(3, "VerticalLevel", 2)
                projecttemp.setfontsize(2, 6) 'coded symbol stuff...size 6 font
            End If
        Catch ex As Exception 'in case symbol properties missing
            Logerrormessage("1", "PutOutTasksCodedSymbols")
        End Try
        ' This replaces the registry value read above, and the per-task pass tests this replaced
        ' value against "none".
        StartSymbolTextLine1 = FixedUpText(FinishSymbolTextLine1)
        objTasks = tasks
        currenttask = 0
        'count the number of unique coded symbols that appear on the project.
        ReDim Preserve LineName(1)
        Dim LineNameIndex As Integer = 0
        Dim lds As String
        Dim length As Integer = CodedStatusCountOf(objTasks)
        Dim currentcount As Integer = 0
        CodedStatusBegin(length)
        ' Lane keys that start with CodedSymbolsLanePrefix carry a number that marks a slot here,
        ' so prefix & "7" sets dictIndexUsed(7). Any other key is kept in addedCodedSymbolsCodes,
        ' in first-seen order and without duplicates.
        Dim dictIndexUsed(200) As Boolean
        Dim addedCodedSymbolsCodes As New List(Of String)
        For Each objTask In objTasks
            currentcount += 1
            CodedStatusUpdate(currentcount, length, "Scanning task: ", ObjMilestones)
            If Not objTask Is Nothing AndAlso InProjectFilter(objTask) AndAlso Not OutlineLevelExcludes(objTask, False) Then
                ' Pressing escape leaves the sub at once, which skips all of the later steps.
                If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                Dim tempAddress As String = ""
                Try
                    ' If the code lookup fails, the address becomes "", so the task gets no lane.
                    tempAddress = CodedSymbolsLaneKey(CodeValueForTask(objTask, ObjProject, ObjMilestones)) 'the coded symbol lane cell address
                Catch ex As Exception
                    tempAddress = ""
                End Try
                If Len(tempAddress) >= 1 Then
                    If tempAddress.StartsWith(CodedSymbolsLanePrefix) Then
                        dictIndexUsed(Mid(tempAddress, Len(CodedSymbolsLanePrefix) + 1)) = True
                    ElseIf Not addedCodedSymbolsCodes.Contains(tempAddress) Then 'new symbol. add to list
                        addedCodedSymbolsCodes.Add(tempAddress)
                    End If
                End If
            End If
        Next
        'now add the coded symbols to the symbols lanes
        Dim dictindex As Integer = 1
        ' Numbered lanes become rows first, in ascending order, and then free-text lanes follow.
        ' For example, slots 3 and 7 plus the text key "ABC" become rows 1, 2 and 3.
        While dictindex <= 200
            If dictIndexUsed(dictindex) Then
                Try
                    LineNameIndex += 1
                    ReDim Preserve LineName(LineNameIndex + 1)
                    LineName(LineNameIndex) = CodedSymbolsLanePrefix & dictindex
                    Dim thisName As String = Trim(codedtitle(dictindex) & "")
                    ' When the title for a lane is blank, the lane code is shown as the row name
                    ' instead.
                    If Len(thisName) < 1 Then thisName = Trim(codedcode(dictindex) & "")
                    projecttemp.putcell(LineNameIndex, 1, thisName)
                    Dim tempcolor As Color = System.Drawing.Color.FromArgb(codedcolor(dictindex))
                    ' A codedcolor of 0 gives R=G=B=0, so that row is shaded white rather than
                    ' black.
                    If tempcolor.R = 0 AndAlso tempcolor.G = 0 AndAlso tempcolor.B = 0 Then tempcolor = System.Drawing.Color.White
                    CodedRowShade(ObjMilestones, LineNameIndex, tempcolor.R, tempcolor.G, tempcolor.B)
                Catch ex As Exception
                    Logerrormessage("2", "PutOutTasksCodedSymbols")
                End Try
            End If
            dictindex += 1
        End While
        For Each lds In addedCodedSymbolsCodes
            Try
                LineNameIndex += 1
                ReDim Preserve LineName(LineNameIndex + 1)
                LineName(LineNameIndex) = lds
                projecttemp.putcell(LineNameIndex, 1, lds)
            Catch ex As Exception
                Logerrormessage("2b", "PutOutTasksCodedSymbols")
            End Try
        Next
        TempString = "The Microsoft Project File does not include any row names.  Please review the Coded Symbols details within the Working with Other Applications section of the Milestones Help file. "
        ' If neither pass produced a lane, the user is told that the file has no row names and
        ' CleanupAndEnd is called.
        If LineNameIndex < 1 Then
            projecttemp.displaymessagebox(TempString)
            Call CleanupAndEnd(ObjProject, ObjMilestones)
        End If
        ' The second pass counts the tasks again so that the progress bar restarts from zero.
        length = CodedStatusCountOf(objTasks)
        currentcount = 0
        CodedStatusBegin(length)
        For Each objTask In objTasks
            currentcount += 1
            CodedStatusUpdate(currentcount, length, "Task: ", ObjMilestones)
            If Not objTask Is Nothing AndAlso InProjectFilter(objTask) AndAlso Not OutlineLevelExcludes(objTask, True) Then
                If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                Try
                    Dim TaskCodeValue As String = CodeValueForTask(objTask, ObjProject, ObjMilestones)
                    x = codedsymbolsDropDown2
                    ' Each value is converted and then clamped: Linemax falls back to 0 outside
                    ' -5..5, Symboltype to 1 outside 1..64, and ColorText to 18 outside 0..18. A
                    ' value that cannot be converted throws, which logs "3" and skips the task.
                    Linemax = CInt(GetTaskValue(objTask, x, ObjProject, ObjMilestones))
                    If Linemax < -5 Or Linemax > 5 Then Linemax = 0
                    x = codedsymbolsDropDown3
                    Symboltype = CInt(GetTaskValue(objTask, x, ObjProject, ObjMilestones))
                    If Symboltype < 1 Or Symboltype > 64 Then Symboltype = 1
                    x = codedsymbolsDropDown4
                    ColorText = CInt(GetTaskValue(objTask, x, ObjProject, ObjMilestones))
                    If ColorText < 0 Or ColorText > 18 Then ColorText = 18
                    ' When no size field is set, this variable keeps the previous task's value, or
                    ' 0 for the first task, because it is declared outside the loop.
                    If codedsymbolsDropDown5 <> "none" Then
                        x = codedsymbolsDropDown5
                        FinishSymbolShapeSize = CDbl(GetTaskValue(objTask, x, ObjProject, ObjMilestones))
                        If FinishSymbolShapeSize < 0.25 Or FinishSymbolShapeSize > 5# Then FinishSymbolShapeSize = 1
                    End If
                    If codedsymbolsDropDown6 <> "none" Then
                        x = codedsymbolsDropDown6
                        FinishSymbolTextSize = CInt(GetTaskValue(objTask, x, ObjProject, ObjMilestones))
                        ' An out-of-range text size becomes -1 before it is passed to Setsymprops.
                        If FinishSymbolTextSize < 1 Or FinishSymbolTextSize > 13 Then FinishSymbolTextSize = -1
                    End If
                    If codedsymbolsDropDown7 <> "none" Then
                        x = codedsymbolsDropDown7
                        StartSymbolTextSize = CInt(GetTaskValue(objTask, x, ObjProject, ObjMilestones))
                        If StartSymbolTextSize < 1 Or StartSymbolTextSize > 13 Then StartSymbolTextSize = -1
                    End If
                    TaskPredeccessorString = ""
                    StartSymbolTextString = ""
                    If StartSymbolTextLine1 <> "none" Then
                        x = StartSymbolTextLine1
                        StartSymbolTextString = GetTaskValue(objTask, x, ObjProject, ObjMilestones)
                        x = StartSymbolTextLine1
                        TaskPredeccessorString = GetTaskValue(objTask, x, ObjProject, ObjMilestones)
                    End If
                    FinishSymbolNoteString = ""
                    If FinishSymbolNoteField <> "none" Then
                        x = FinishSymbolNoteField
                        FinishSymbolNoteString = GetTaskValue(objTask, x, ObjProject, ObjMilestones)
                    End If
                    'At this point, we need to figure out the name of the symbol lane we are dealing with, given this task. 
                    TempString = CodedSymbolsLaneKey(TaskCodeValue) 'the coded symbol cell address, cell family name
                    ' The task's lane key is looked up among the row names, and an index below 1
                    ' means the task has no row and is skipped.
                    RowIndex = Getrowindex(TempString, LineName, LineNameIndex)
                    If RowIndex < 1 Then Continue For
                    ' Once bcanceltasks is set, no further tasks are placed, but the steps after
                    ' the loop still run.
                    If bcanceltasks Then Exit For
                    Select Case codedsymbolsDropDown2
                        Case "none"
                        Case Else
                            x = codedsymbolsDropDown2
                            EarlyIndex = CInt(GetTaskValue(objTask, x, ObjProject, ObjMilestones))
                    End Select
                    ' Every symbol is added with LateIndex 12 and minute 0.
                    LateIndex = 12
                    nMinute = 0
                    TaskUniqueIDString = CStr(objTask.UniqueID)
                    ' The field named by projectrefreshvariable is read for this task, and the
                    ' resulting tag string becomes the last AddSymbol argument.
                    TaskFinishString = FixedUpText(projectrefreshvariable)
                    TaskFinishString = GetTaskValue(objTask, TaskFinishString, ObjProject, ObjMilestones)
                    tempstring2 = GetSymbolTagString(TaskFinishString, "finish", StartSymbolTextLine1, "", "", FinishSymbolNoteField)
                    ' The return value of this call is discarded.
                    GetSymbolTagString(TaskFinishString, "baselinefinish", "none", "none", "none", "none")
                    TaskSuccessorString = objTask.UniqueIDSuccessors
                    If TaskSuccessorString <> "" Then hstring = "test," & TaskSuccessorString
                    Dim tempstring3 As String = projecttemp.GetNumberOfSymbolsInLine(RowIndex)
                    ' The count is parsed with a default of 0, so an unreadable count still lets
                    ' the symbol be added.
                    If SmartStringToInt(tempstring3, 0) > 498 Then 'symbols don't appear past line 49x; blank line not needed
                        Continue For
                    End If
                    If RowIndex > 0 Then
                        If Linemax < -5 Or Linemax > 5 Then Linemax = 0
                        ' The symbol is placed at the task's Finish date, formatted through
                        ' FormatTheDateStringShort.
                        projecttemp.AddSymbol(RowIndex, FormatTheDateStringShort(ObjMilestones, CDate(objTask.Finish)), Symboltype, 0, 0, 0, 0, 0, LateIndex, nMinute, StartSymbolTextString, "", "", tempstring2)
                        Setsymprops(RowIndex, StartSymbolTextSize, FinishSymbolTextSize, FinishSymbolShapeSize, Linemax, Symboltype, Getrgbcolor(ColorText, ObjProject, ObjMilestones), ObjProject, ObjMilestones)
                        ' This must come after AddSymbol so that the note lands on the symbol just
                        ' placed on the row.
                        AddNoteToLastSymbolOnRow(ObjMilestones, RowIndex, FinishSymbolNoteString)
                    End If



                Catch ex As Exception 'just in case error condition
                    Logerrormessage("3", "PutOutTasksCodedSymbols")
                End Try
            End If
        Next
        'now we have each symbol lane correctly marked.
        Dim symbollane, EndLineNumber, ConnectorStyle As Integer
        ' Only when the ShowBar setting is 1, each line is sorted and, if it holds two or more
        ' symbols, its first symbol gets connector type 1 and a connection count equal to the
        ' symbol total. For example, 4 symbols gives HorizontalConnection 4.
        If codedsymbolsShowBar = 1 Then
            EndLineNumber = SmartStringToInt(projecttemp.getnumberoflines, 1)
            If EndLineNumber >= 1 Then
                For symbollane = 1 To EndLineNumber
                    Try
                        projecttemp.sortsymbols(symbollane)
                        ' An unreadable symbol count defaults to 1, so that line gets no bar.
                        ConnectorStyle = SmartStringToInt(projecttemp.getnumberofsymbolsinline(symbollane), 1)
                        If ConnectorStyle < 2 Then Continue For
                        projecttemp.setsymbolproperty(symbollane, 1, "HorizontalConnectorType", 1)
                        If ConnectorStyle > 1 Then
                            projecttemp.setsymbolproperty(symbollane, 1, "HorizontalConnection", ConnectorStyle)
                        End If
                    Catch ex As Exception 'just in case error condition
                        Logerrormessage("4", "PutOutTasksCodedSymbols")
                    End Try
                Next symbollane
            End If 'EndLineNumber >= 1 Then
        End If 'codedsymbolsShowBar = 1 Then
        'This needs to come after the symbol section.
        If IusingCustomCodedTemplate = 0 Then Call SetTheStartAndEndDatesAfterMakingSchedule(ObjProject, ObjMilestones)
        CustomCodedTrimRows(ObjMilestones)
        ' The column heading is written only when the template look is not being kept and the
        ' heading is neither blank nor "none".
        If CustomCodedKeepsTemplateLook() = False Then 'avoid changing what was set up for the template
            If Len(Trim(codedsymbolscolumnheading & "")) > 0 Then
                If LCase(Trim(codedsymbolscolumnheading & "")) <> "none" Then
                    Try
                        projecttemp.setcolumnproperty(1, "ColumnHeadingLine1", codedsymbolscolumnheading)
                    Catch ex As Exception
                        Logerrormessage("5", "PutOutTasksCodedSymbols")
                    End Try
                End If
            End If
        End If
        ' Clears the local alias, and ObjMilestones itself is not affected.
        projecttemp = Nothing
    End Sub

End Module

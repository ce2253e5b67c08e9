' Draws every XML task onto the milestones schedule as coded symbols, working through the tasks
' one at a time and reading each task's comma-separated symbology and toolbox-row fields. The
' symbology value picks each symbol and the toolbox value picks the row it is drawn on. Summary
' tasks write their column values, cell tags and outline level before any symbols are drawn.
' GetCodeIndexforTaskXML matches a task's code field against the codedcode table. FinishDateOrder
' and CompareDatedIndex rank a row's finish dates, and FinishDateLevel2 cycles a finish-date
' position through the FinishDateCycle levels.
Partial Public Module MPCCodedSummaryXML
    ' XML Version
    Public Sub PutOutTasksCodedOutlinedXML(ByVal ObjMilestones As Object)
        'Used a modified version of symbologynonote and implemented other features of symbologywithnotes
        Dim extext(12) As String
        Dim r As Integer
        Dim rowtouse As Integer
        Dim temp As String
        Dim counttasksProcessed As Integer = 0
        Dim ntasks As Integer
        Dim temp2 As String
        Dim nn As Integer
        Dim FinishdateNo As Integer
        Dim istart As Integer
        Dim iend As Integer
        Dim TooltipText As String
        extext(1) = ""
        r = 0
        FNname = "APutOutTasksCodedOutlined"
        With ObjMilestones
            ' Clearing first means every task is drawn onto an empty schedule, so a second run
            ' does not stack symbols on the first.
            Clearoutschedule(ObjMilestones)

            TooltipText = " Possible coding errors found on these tasks: "
            Dim nc As Integer = 0

            For r = 1 To XMLnumberoftasks

                counttasksProcessed += 1

                Try
                    temp = "Task:" & CStr(counttasksProcessed)
                    Refreshstatusform(temp, ObjMilestones)
                    ' The first five tasks stay on the opening page, and later tasks move the
                    ' schedule to the page that holds them before drawing.
                    If r > 5 Then
                        Setthecurrentpagefortask(r, ObjMilestones)
                    End If

                    temp2 = GetTaskValuexml(r, codedsymbolsandbarsSymbology, ObjMilestones)

                    ' 1.  get Symbol value
                    If IsNumeric(temp2) = False Then
                        ' A task whose symbology field is empty or not a number draws nothing and
                        ' gets no column values, because the jump passes all later steps for that
                        ' task.
                        GoTo skiptask
                    Else
                        nn = CInt(temp2)
                    End If

                    temp2 = GetTaskValuexml(r, codedsymbolsandbarsToolbox, ObjMilestones)
                    If IsNumeric(temp2) = False Then 'if its not found or not numeric then
                        ' A missing or non-numeric toolbox value falls back to toolbox row 1.
                        rowtouse = 1
                    Else
                        rowtouse = CInt(temp2)
                    End If

                    PollCancel(ObjMilestones)
                    ' On cancel the sub returns at once, so the final refresh and KeepScheduleOpen
                    ' calls are skipped.
                    If bcanceltasks = True Then
                        Exit Sub
                    End If

                    If xmlISsummary(r) Then
                        ' Summary rows put out their own column values and cell tags here.
                        PutOutColumnValuesxml(r, r, ObjMilestones)
                        Putouttaskcelltagsxml(r, r, ObjMilestones)
                        currenttask = r
                        SetFixOutlineLevel(r, xmlOutlineLevel(r), Nothing, ObjMilestones)
                        lastoutlinelevel = SmartStringToInt(CStr(xmlOutlineLevel(r)), 1)
                        ' A summary row with symbol 0 or below keeps its columns and outline but
                        ' draws no symbol.
                        If nn < 1 Then
                            GoTo skiptask
                        End If

                    End If
                Catch ex As Exception
                    temp = "E1"
                    Logerrormessage(temp, "PutOutTasksCodedOutlined")
                End Try
                FinishSymbolNoteString = GetTaskValuexml(r, FinishSymbolNoteField, ObjMilestones)
                ' Any symbol number outside 1 to 12 is treated as 1.
                If nn < 1 Or nn > 12 Then nn = 1
                ' Both paths read symbology and toolbox values from the row first checked.
                temp2 = GetTaskValuexml(r, codedsymbolsandbarsSymbology, ObjMilestones)
                Dim symbolvals() As String
                symbolvals = Split(temp2, ",")
                Dim usym As Integer = UBound(symbolvals)
                Dim u As Integer
                If usym >= 0 Then
                    ' Bad entries take the first entry if that is numeric, otherwise "0". For
                    ' example "4,x,7" becomes "4,4,7", and "x,5" becomes "0,5".
                    For u = 0 To usym
                        If IsNumeric(symbolvals(u)) = False Then
                            If IsNumeric(symbolvals(0)) = True Then
                                symbolvals(u) = symbolvals(0)
                            Else
                                symbolvals(u) = "0"
                            End If

                        End If
                    Next
                End If
                temp2 = GetTaskValuexml(r, codedsymbolsandbarsToolbox, ObjMilestones)
                Dim toolboxrowvals() As String
                toolboxrowvals = Split(temp2, ",")
                Dim ntoolboxrows As Integer = UBound(toolboxrowvals)
                If ntoolboxrows >= 0 Then
                    ' Toolbox entries are fixed up the same way as symbol entries, so "2,,3"
                    ' becomes "2,2,3".
                    For u = 0 To ntoolboxrows
                        If IsNumeric(toolboxrowvals(u)) = False Then
                            If IsNumeric(toolboxrowvals(0)) = True Then
                                toolboxrowvals(u) = toolboxrowvals(0)
                            Else
                                toolboxrowvals(u) = "0"
                            End If

                        End If
                    Next
                End If
                Dim ncolumns As Integer
                If usym >= 0 Then
                    nn = CInt(symbolvals(0))
                    rowtouse = CInt(toolboxrowvals(0))
                    'loop over the symbols and their toolbox row offset
                    If UBound(symbolvals) >= 0 Then

                        ' Each symbol entry gives one drawn row. For example symbols "3,5" with
                        ' toolbox "4,9" draw symbol 3 on row 4 and symbol 5 on row 9.
                        For ncolumns = 0 To usym
                            nn = CInt(symbolvals(ncolumns))
                            ' A zero symbol stops the whole task at that point. Symbols already
                            ' drawn stay, but column values, sorting and refresh are skipped.
                            If nn = 0 Then GoTo skiptask

                            ' When the toolbox list is shorter than the symbol list, the later
                            ' symbols reuse the last row chosen. With symbols "1,2,3" and toolbox
                            ' "6", all three go on row 6.
                            If ntoolboxrows >= ncolumns Then
                                rowtouse = CInt(toolboxrowvals(ncolumns))
                                ' A row of 0 or above 32 is replaced by the first toolbox entry.
                                ' If that entry is also 0, the Optimizedsymbology slot for this
                                ' column is used.
                                If rowtouse = 0 Or rowtouse > 32 Then
                                    If CInt(toolboxrowvals(0)) = 0 Then

                                        rowtouse = Optimizedsymbology(ncolumns)
                                    Else
                                        rowtouse = CInt(toolboxrowvals(0))
                                    End If

                                End If
                            End If
                            temp = FixedUpText(projectrefreshvariable)

                            PutOutSingleRowUsingNumberedSymbologyforCodedSymbolsAndBarsXML(rowtouse, temp, nn, r, ObjMilestones, r)
                            ' ntasks counts drawn symbol rows, not tasks, and only this count
                            ' decides the "Nothing to display" message.
                            ntasks += 1
                        Next

                    End If
                End If

                PutOutColumnValuesxml(r, r, ObjMilestones)
                currenttask = r
                ' Summary rows reach this point too, so they get their column values and outline
                ' level set a second time.
                SetFixOutlineLevel(r, xmlOutlineLevel(r), Nothing, ObjMilestones)
                lastoutlinelevel = SmartStringToInt(CStr(xmlOutlineLevel(r)), 1)
                Try
                    ' Sorting and refreshing each task right after it is drawn means an error here
                    ' is logged as E2 and the loop goes on to the next task.
                    .sortsymbols(r)
                    .refreshtask(r)
                Catch ex As Exception
                    temp = "E2"
                    Logerrormessage(temp, "PutOutTasksCodedOutlined")
                End Try
skiptask:
            Next
            ' The same temp2 variable is reused here to hold the message text.
            temp2 = "Nothing to display.  Check to make sure fields are numeric.  For symbology, values must be 1 through 6.  For toolbox row values must be 1 through 16"
            If nc > 0 Then
                DoStandardMessageBox(TooltipText)
            End If

            If ntasks < 1 Then
                DoStandardMessageBox(temp2)
            End If

            ' Clears the hidebaseline setting, then redraws the schedule and leaves it open.
            .setmiscproperty("hidebaseline", 0)
            .refresh()
            .KeepScheduleOpen()
        End With
    End Sub
    'Return 0 if the code not found else return index it is found at
    'Attempt to find code as is or the first few characters.
    Private Function GetCodeIndexforTaskXML(ByVal ntask As Integer, ByVal ObjMilestones As Object) As Integer 'uppercase / lowercase is ignored
        'Return first index match or 0 if not found
        FNname = "getcodeindexfortaskxml"
        Dim index As String
        Dim q As Integer
        Dim temp As String
        Dim tempcompare As String

        ' 0 is returned when the code field is empty, when nothing matches, or when an error
        ' occurs.
        GetCodeIndexforTaskXML = 0
        Try
            ' The field name is read from the registry on every call, with text1 as the default,
            ' and stored in the shared CodeFieldforDynamicRollup.
            CodeFieldforDynamicRollup = FixedUpText(Getregistrysetting("CodeFieldforDynamicRollup", "text1"))
            ' Case and every space are dropped, so "Design Phase" is compared as "designphase".
            tempcompare = Replace(LCase(Trim(GetTaskValuexml(ntask, CodeFieldforDynamicRollup, ObjMilestones) & "")), " ", "")
            If Len(tempcompare) < 1 Then GoTo ExitPoint
            temp = tempcompare
            ' Prefix matching applies only when CompareCodeLength is 3 or more and shorter than
            ' the value. With length 3, "designphase" is also tried as "des".
            If (CompareCodeLength >= 3) AndAlso (CompareCodeLength < Len(temp)) Then
                temp = Left$(temp, CompareCodeLength)
            End If


            ' Table slots 1 to 200 are searched in order and normalised the same way, so the
            ' lowest matching slot wins. Empty slots are skipped.
            For q = 1 To 200
                index = Replace(LCase(Trim(codedcode(q) & "")), " ", "")
                If Len(index) > 0 Then
                    If tempcompare = index Then
                        GetCodeIndexforTaskXML = q
                        GoTo ExitPoint
                    End If
                    If temp = index Then
                        GetCodeIndexforTaskXML = q
                        GoTo ExitPoint
                    End If
                End If
            Next q

        Catch ex As Exception
            temp = "E1"
            Logerrormessage(temp, "GetCodeIndexforTaskXML")
        End Try
ExitPoint:
    End Function
    ''' <summary>
    ''' Returns the finish-date positions 1..count of row nrow, ordered from earliest date to
    ''' latest. Positions that do not hold a date are left out. If position 3 holds an earlier date
    ''' than position 1 and position 2 is empty, the result is {3, 1}.
    ''' </summary>
    Private Function FinishDateOrder(ByVal nrow As Integer, ByVal count As Integer) As List(Of Integer)
        Dim pairs As New List(Of KeyValuePair(Of Date, Integer))
        Dim i As Integer
        For i = 1 To count
            If SmarterIsDate(Finishdates(nrow, i) & "") Then
                pairs.Add(New KeyValuePair(Of Date, Integer)(CDate(Finishdates(nrow, i)), i))
            End If
        Next i
        ' List.Sort is not stable, so the comparer also breaks ties.
        pairs.Sort(AddressOf CompareDatedIndex)
        Dim order As New List(Of Integer)

        For Each entry As KeyValuePair(Of Date, Integer) In pairs
            order.Add(entry.Value)
        Next entry
        Return order
    End Function

    Private Function CompareDatedIndex(ByVal a As KeyValuePair(Of Date, Integer),
                                       ByVal b As KeyValuePair(Of Date, Integer)) As Integer
        ' Equal dates are ordered by position, so the result does not change from one run to the
        ' next.
        If a.Key = b.Key Then
            Return a.Value.CompareTo(b.Value)
        End If
        Return a.Key.CompareTo(b.Key)
    End Function

    ' Maps the nth finish date for a row to the configured symbol level using a cyclical list.
    Private Function FinishDateLevel2(ByVal n As Integer) As Integer
        ' The level list is built from FinishDateCycle on first use, or again whenever it is
        ' empty.
        If mFinishDateLevels Is Nothing OrElse mFinishDateLevels.Count < 1 Then
            mFinishDateLevels = New Generic.List(Of Integer)(FinishDateCycle)
        End If
        If n < 1 Then n = 1
        ' Positions wrap around the list. With three levels, n = 4 gives index (3 Mod 3) = 0,
        ' which is the first level again.
        Return mFinishDateLevels((n - 1) Mod mFinishDateLevels.Count)
    End Function

End Module

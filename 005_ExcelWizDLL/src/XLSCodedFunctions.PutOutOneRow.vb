' Adds one task's start, finish and baseline symbols to a single row of the late-bound milestones
' chart object, then sets roll-up, note display and note options on every symbol in that row.
' PutOutOneRow reads the task's dates, text lines, notes, iRollUpSymbol and CurrentCodedRownumber
' from values declared outside it, so the caller must set them before each call. It first reads
' the row's current symbol count and treats each AddSymbol as an append, so new symbols are
' addressed as count+1, count+2 and so on. SymbologyType chooses which symbols are added. An error
' inside a case is logged, and the closing loops still run over whatever the row then holds.
Partial Module XLSCodedFunctions

    ''' <summary>
    ''' SymbologyType values 1 to 6 and 8 have their own branches, and any other value takes Case
    ''' Else. ToolboxRow picks the pair of toolbox positions for the task's start and finish
    ''' symbols. iCoded = 1 turns on the coded percent calls after the symbols are added.
    ''' </summary>
    Public Sub PutOutOneRow(
 ByVal objMilestones As Object,
 ByVal SpreadSheetRow As Integer,
 ByVal SymbologyType As Integer,
 ByVal ToolboxRow As Integer,
 ByVal iCoded As Integer)
        ' The clamp keeps the index formula below from giving zero or negative positions. For
        ' example, ToolboxRow 0 becomes 1, which gives i2 = 1 and i3 = 2.
        If ToolboxRow < 1 Then ToolboxRow = 1
        Dim SpacingCount, Percent As Integer
        Dim StartString As String
        Dim FinishString As String
        Dim BaselineStartString, BaselineFinishString As String
        Dim i2, i3 As Integer
        ' Each toolbox row maps to two adjacent positions, the odd one for start symbols and the
        ' even one for finish symbols. For example, ToolboxRow 3 gives i2 = 5 and i3 = 6.
        i2 = (ToolboxRow - 1) * 2 + 1
        i3 = i2 + 1
        ' Positions are capped at 64. ToolboxRow 32 still gives 63 and 64, but ToolboxRow 33 would
        ' give i2 = 65, so both become 64 and the start and finish share one position.
        If i2 > 64 Then
            i2 = 64
            i3 = 64
        End If
        ' The clamped row is stored in the module-level Toolbox_Row, and every task-symbol
        ' AddSymbol below passes that stored value.
        Toolbox_Row = ToolboxRow

        Dim NumberOfSymbolsInline As Integer
        ' These four strings are never reassigned, so the last AddSymbol argument is an empty
        ' string in every call here.
        StartString = ""
        FinishString = ""
        BaselineStartString = ""
        BaselineFinishString = ""
        ' The chart row that every call below writes to comes from CurrentCodedRownumber.
        NumberOfSymbolsInline = CurrentCodedRownumber
        Dim i As Object
        ' globalPercent holds the number of symbols already in the row, defaulting to 0 if the
        ' returned value cannot be converted. With 3 existing symbols, a start goes to index 4, a
        ' finish to 5, and baselines to 6 and 7.
        Dim globalPercent As Integer = SmartStringToInt(objMilestones.getnumberofsymbolsinline(NumberOfSymbolsInline), 0)

        Select Case SymbologyType

            ' Only the finish symbol is added, at the even position with the finish text lines.
            ' Because it is the only new symbol, it is addressed as globalPercent + 1.
            Case 1 'Finish
                Try
                    objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, FinishDateV), i3, Toolbox_Row, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, StartString)
                    ' The tag, roll-up and note are set on the index just appended, so they must
                    ' follow AddSymbol.
                    TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 1, "Finish")
                    If iRollUpSymbol = 1 Then
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "RollUpToSummaryBar", "on")
                    End If
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "SymbolNotes", FinishNote)
                    ' The coded percent call needs the symbol to exist already, which is why it
                    ' comes last.
                    If iCoded = 1 Then
                        CodedFinishPercent(objMilestones, NumberOfSymbolsInline, globalPercent + 1)
                    End If
                Catch ex As Exception
                    Logerrormessage("E3", "PutOutTasksCodedSymbolsAndBars2 " & ex.Message)
                End Try

            ' Only the start symbol is added, at the odd position with the start text lines.
            Case 2 'Start
                Try
                    objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, StartDateV), i2, Toolbox_Row, 0, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, FinishString)
                    TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 1, "Start")
                    If iRollUpSymbol = 1 Then
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "RollUpToSummaryBar", "on")
                    End If
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "SymbolNotes", StartNote)
                    If iCoded = 1 Then
                        CodedStartPercent(objMilestones, NumberOfSymbolsInline, globalPercent + 1)
                    End If
                Catch ex As Exception
                    Logerrormessage("E4", "PutOutTasksCodedSymbolsAndBars2 " & Err.Description)
                End Try


            ' The start is appended before the finish, so the code can assume the start sits at
            ' globalPercent + 1 and the finish at globalPercent + 2. Swapping the two AddSymbol
            ' calls would attach tags, notes and percents to the wrong symbols.
            Case 3 'Single Row Start Finish
                Try
                    objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, StartDateV), i2, Toolbox_Row, 0, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, FinishString)
                    TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 1, "Start")
                    If iRollUpSymbol = 1 Then
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "RollUpToSummaryBar", "on")
                    End If
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "SymbolNotes", StartNote)

                    objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, FinishDateV), i3, Toolbox_Row, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, StartString)
                    TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 2, "Finish")
                    If iRollUpSymbol = 1 Then
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 2, "RollUpToSummaryBar", "on")
                    End If
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 2, "SymbolNotes", FinishNote)
                    ' Both coded percent calls run only after both symbols exist.
                    If iCoded = 1 Then
                        CodedStartPercent(objMilestones, NumberOfSymbolsInline, globalPercent + 1)
                    End If
                    If iCoded = 1 Then
                        CodedFinishPercent(objMilestones, NumberOfSymbolsInline, globalPercent + 2)
                    End If
                Catch ex As Exception
                    Logerrormessage("E5", "PutOutTasksCodedSymbolsAndBars2 " & ex.Message)
                End Try

            ' Start and finish are added as in case 3, plus a baseline pair when both baseline
            ' values pass SmarterIsDate.
            Case 4 'Multiple Row Start Finish
                Try
                    objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, StartDateV), i2, Toolbox_Row, 0, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, FinishString)
                    TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 1, "Start")
                    If iRollUpSymbol = 1 Then
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "RollUpToSummaryBar", "on")
                    End If
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "SymbolNotes", StartNote)
                    objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, FinishDateV), i3, Toolbox_Row, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, StartString)
                    TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 2, "Finish")
                    If iRollUpSymbol = 1 Then
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 2, "RollUpToSummaryBar", "on")
                    End If
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 2, "SymbolNotes", FinishNote)
                    If SmarterIsDate(BaselineStartV, objMilestones) AndAlso SmarterIsDate(BaselineFinishV, objMilestones) Then
                        ' Baselines use the fixed positions 5 and 6 on toolbox row 3, the same
                        ' pair the formula gives for ToolboxRow 3: (3 - 1) * 2 + 1 = 5. They take
                        ' indices +3 and +4 only when added, and they get no roll-up here; the
                        ' loop after the Select covers them when iRollUpSymbol is 1.
                        objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, BaselineStartV), 5, 3, 0, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, FinishString)
                        TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 3, "BaselineStart")
                        ' Percent1Override is set to 100 on both baseline symbols in this branch.
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 3, "Percent1Override", 100)
                        objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, BaselineFinishV), 6, 3, 0, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, FinishString)
                        TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 4, "BaselineFinish")
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 4, "Percent1Override", 100)
                    End If
                    If iCoded = 1 Then
                        CodedStartPercent(objMilestones, NumberOfSymbolsInline, globalPercent + 1)
                    End If
                    If iCoded = 1 Then
                        CodedFinishPercent(objMilestones, NumberOfSymbolsInline, globalPercent + 2)
                    End If
                Catch ex As Exception
                    Logerrormessage("E6", "PutOutTasksCodedSymbolsAndBars2 " & ex.Message)
                End Try


            ' This case matches case 3 except for the start symbol's fifth AddSymbol argument,
            ' which carries globalPercent + 2: the index the finish symbol receives on the next
            ' call.
            Case 5
                Try
                    objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, StartDateV), i2, Toolbox_Row, globalPercent + 2, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, FinishString)
                    TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 1, "Start")
                    If iRollUpSymbol = 1 Then
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "RollUpToSummaryBar", "on")
                    End If
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "SymbolNotes", StartNote)

                    objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, FinishDateV), i3, Toolbox_Row, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, StartString)
                    TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 2, "Finish")
                    If iRollUpSymbol = 1 Then
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 2, "RollUpToSummaryBar", "on")
                    End If
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 2, "SymbolNotes", FinishNote)
                    If iCoded = 1 Then
                        CodedStartPercent(objMilestones, NumberOfSymbolsInline, globalPercent + 1)
                    End If
                    If iCoded = 1 Then
                        CodedFinishPercent(objMilestones, NumberOfSymbolsInline, globalPercent + 2)
                    End If
                Catch ex As Exception
                    Logerrormessage("E7", "PutOutTasksCodedSymbolsAndBars2 " & ex.Message)
                End Try


            ' Only the baseline pair is added, at indices +1 and +2. If either baseline value
            ' fails SmarterIsDate, nothing is added to the row. The start baseline's fifth
            ' argument carries +2, the index of the baseline finish that follows.
            Case 6 'Finish Baseline
                Try
                    If SmarterIsDate(BaselineStartV, objMilestones) AndAlso SmarterIsDate(BaselineFinishV, objMilestones) Then
                        objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, BaselineStartV), 5, 3, globalPercent + 2, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, FinishString)
                        TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 1, "BaselineStart")
                        If iRollUpSymbol = 1 Then
                            objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "RollUpToSummaryBar", "on")
                        End If
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "SymbolNotes", StartNote)

                        objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, BaselineFinishV), 6, 3, 0, 0, 0, 0, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, FinishString)
                        TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 2, "BaselineFinish")
                        If iRollUpSymbol = 1 Then
                            objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 2, "RollUpToSummaryBar", "on")
                        End If
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 2, "SymbolNotes", FinishNote)

                        ' The baseline finish always gets Percent1Override 100 when the pair is
                        ' added. The baseline start gets it only when iCoded is 1.
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 2, "Percent1Override", 100)
                    End If
                    If iCoded = 1 Then
                        ' The date check is repeated so the override is not written to index +1
                        ' when no baseline symbol was added.
                        If SmarterIsDate(BaselineStartV, objMilestones) AndAlso SmarterIsDate(BaselineFinishV, objMilestones) Then
                            objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "Percent1Override", 100)
                        End If
                    End If
                Catch ex As Exception
                    Logerrormessage("E8", "PutOutTasksCodedSymbolsAndBars2 " & ex.Message)
                End Try

            ' Start and finish are linked through the fifth argument as in case 5. Per-symbol
            ' roll-up is left out here and handled by a loop after the adds.
            Case 8
                Try
                    objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, StartDateV), i2, Toolbox_Row, globalPercent + 2, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, FinishString)
                    TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 1, "Start")
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "SymbolNotes", StartNote)
                    objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, FinishDateV), i3, Toolbox_Row, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, StartString)
                    TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 2, "Finish")
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 2, "SymbolNotes", FinishNote)

                    If SmarterIsDate(BaselineStartV, objMilestones) AndAlso SmarterIsDate(BaselineFinishV, objMilestones) Then
                        ' The baseline start's fifth argument carries +4, the index of the
                        ' baseline finish. Both baselines get empty text lines.
                        objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, BaselineStartV), 5, 3, globalPercent + 4, 0, 0, 0, 12, 0, "", "", "", BaselineStartString)
                        TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 3, "BaselineStart")
                        objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, BaselineFinishV), 6, 3, 0, 0, 0, 0, 12, 0, "", "", "", BaselineFinishString)
                        TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 4, "BaselineFinish")
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 4, "Percent1Override", 100)
                    End If
                    If iRollUpSymbol = 1 Then
                        ' max is read again after the adds, so the loop covers exactly this call's
                        ' symbols. With 3 existing symbols it runs 4..7 when baselines were added,
                        ' or 4..5 when they were not.
                        Dim max As Integer = SmartStringToInt(objMilestones.getnumberofsymbolsinline(NumberOfSymbolsInline), 0)
                        For i3b As Integer = globalPercent + 1 To max
                            objMilestones.setsymbolproperty(NumberOfSymbolsInline, i3b, "RollUpToSummaryBar", "on")
                        Next i3b
                    End If
                    If iCoded = 1 Then
                        CodedStartPercent(objMilestones, NumberOfSymbolsInline, globalPercent + 1)
                    End If
                    If iCoded = 1 Then
                        CodedFinishPercent(objMilestones, NumberOfSymbolsInline, globalPercent + 2)
                    End If
                Catch ex As Exception
                    Logerrormessage("E6b", "PutOutTasksCodedSymbolsAndBars2 " & ex.Message)
                End Try

                'Baseline
            Case Else
                ' Case Else behaves exactly like case 4, including for 0 and 7. It even logs the
                ' same E6 code, so that code alone does not show which branch failed.
                Try
                    objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, StartDateV), i2, Toolbox_Row, 0, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, FinishString)
                    TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 1, "Start")
                    If iRollUpSymbol = 1 Then
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "RollUpToSummaryBar", "on")
                    End If
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 1, "SymbolNotes", StartNote)
                    objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, FinishDateV), i3, Toolbox_Row, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, StartString)
                    TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 2, "Finish")
                    If iRollUpSymbol = 1 Then
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 2, "RollUpToSummaryBar", "on")
                    End If
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 2, "SymbolNotes", FinishNote)
                    If SmarterIsDate(BaselineStartV, objMilestones) AndAlso SmarterIsDate(BaselineFinishV, objMilestones) Then
                        objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, BaselineStartV), 5, 3, 0, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, FinishString)
                        TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 3, "BaselineStart")
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 3, "Percent1Override", 100)
                        objMilestones.AddSymbol(NumberOfSymbolsInline, FormatTheDateString(objMilestones, BaselineFinishV), 6, 3, 0, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, FinishString)
                        TagSymbolDate(objMilestones, NumberOfSymbolsInline, globalPercent + 4, "BaselineFinish")
                        objMilestones.setsymbolproperty(NumberOfSymbolsInline, globalPercent + 4, "Percent1Override", 100)
                    End If
                    If iCoded = 1 Then
                        CodedStartPercent(objMilestones, NumberOfSymbolsInline, globalPercent + 1)
                    End If
                    If iCoded = 1 Then
                        CodedFinishPercent(objMilestones, NumberOfSymbolsInline, globalPercent + 2)
                    End If
                Catch ex As Exception
                    Logerrormessage("E6", "PutOutTasksCodedSymbolsAndBars2 " & ex.Message)
                End Try

        End Select

        ' With roll-up on, every symbol in the row gets RollUpToSummaryBar. This includes symbols
        ' that were there before this call.
        If iRollUpSymbol = 1 Then
            ' globalPercent is reused here to hold the row's total count rather than the count
            ' before the adds. The count is read without SmartStringToInt.
            globalPercent = objMilestones.getnumberofsymbolsinline(NumberOfSymbolsInline)
            If globalPercent > 0 Then
                For i = 1 To globalPercent
                    objMilestones.setsymbolproperty(NumberOfSymbolsInline, i, "RollUpToSummaryBar", "on")
                Next i
            End If
        End If

        Dim NoteDisplay As Integer
        ' The swimshownote registry value, defaulting to "0", is read once per call and written to
        ' every symbol in the row.
        NoteDisplay = Getregistrysettinginteger("swimshownote", "0")
        globalPercent = objMilestones.getnumberofsymbolsinline(NumberOfSymbolsInline)
        ' This loop and the two around it sit outside any Try, so an exception here reaches the
        ' caller instead of being logged.
        For i = 1 To globalPercent
            objMilestones.setsymbolproperty(NumberOfSymbolsInline, i, "SymbolNoteDisplay", NoteDisplay)
        Next i

        ' The count is read again. ApplyNoteOptions then runs for each symbol only after
        ' SymbolNoteDisplay has been set on all of them.
        globalPercent = objMilestones.getnumberofsymbolsinline(NumberOfSymbolsInline)
        For i = 1 To globalPercent
            ApplyNoteOptions(objMilestones, NumberOfSymbolsInline, i)
        Next i
    End Sub


End Module

' Adds one MS Project task to the milestone chart as a line of symbols. The line gets a start and
' a finish symbol colored by summary and critical status, plus baseline start and finish symbols
' when the baseline start is not returned as a string. It also adds hyperlinks on finish-tagged
' symbols, start and finish notes, and percent complete. The chart is reached only through the
' late-bound ObjMilestones object. The line written to is the shared currenttask index, which must
' be set before each call. Shared state such as errortext, FNname and the symbol note strings is
' overwritten on every call.
Option Explicit On

Partial Public Module MPCTasks


    ''' <summary>
    ''' Neither tsk nor taskno is reassigned, although both are ByRef; taskno only feeds errortext.
    ''' Any exception inside is logged and swallowed, so the caller carries on with its next task.
    ''' </summary>
    Public Sub PutOutRoadMap(ByRef tsk As Microsoft.Office.Interop.MSProject.Task, ByRef taskno As Integer, ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project,
              ByVal ObjMilestones As Object)
        FNname = "PutOutRoadMap"
        Logthis("1", "PutOutRoadMap", ObjMilestones)

        Try
            Dim addColor, ndisplayunits As Integer
            Dim notestring, startstring, finishstring, skeystring, formatstring As String
            Dim milesobject As Object
            milesobject = ObjMilestones

            ' Cleared first so that a note field set to "none" sends an empty note instead of the
            ' previous task's note to PutOutNotesOnSchedule.
            StartSymbolNoteString = ""
            FinishSymbolNoteString = ""
            errortext = "start, taskno: " & taskno
            ' skeystring is the key given to every GetSymbolTagString call below, so all of this
            ' task's symbols share it.
            skeystring = GetTaskValue(tsk, (projectrefreshvariable), ObjProject, ObjMilestones)   'get the symboltag before changing the name
            CheckEarlyLateDates(tsk.Start)
            CheckEarlyLateDates(tsk.Finish)
            If StartSymbolTextLine1 <> "none" Then
                startstring = GetTaskValue(tsk, (StartSymbolTextLine1), ObjProject, ObjMilestones)
                startstring = FormatSymbolText(startstring, StartSymbolTextLine1)
            Else : startstring = ""
            End If
            If FinishSymbolTextLine1 <> "none" Then
                finishstring = GetTaskValue(tsk, (FinishSymbolTextLine1), ObjProject, ObjMilestones)
                finishstring = FormatSymbolText(finishstring, FinishSymbolTextLine1)
            Else : finishstring = ""
            End If
            plannedfinishsymbolindex(currenttask) = 2

            errortext = "non-summary"
            'decide on the text for the start row symbol
            ndisplayunits = SmartStringToInt(DateDiff("d", tsk.Start, tsk.Finish), 0)
            Dim tempstring As String = DateAdd("d", ndisplayunits / 2, tsk.Start)
            nhour = DateAndTime.Hour(tsk.Start)
            nMinute = DateAndTime.Minute(tsk.Start)
            milesdatestring = Hour(tempstring)
            formatstring = tsk.Name
            Dim iscritical As Boolean = TaskIsCritical(tsk)
            Dim colortextrow As Integer
            ' Critical tasks take the configured critical row; otherwise summaries use color row 1
            ' and ordinary tasks row 2.
            If tsk.Summary = True Then
                colortextrow = If(iscritical, mCriticalColorRow, 1)
            Else
                colortextrow = If(iscritical, mCriticalTaskColorRow, 2)
            End If
            Dim firstsymbolindex As Integer
            ' The finish symbol below uses firstsymbolindex + 1, so each color row's start symbol
            ' must have its finish partner at the next index.
            firstsymbolindex = StartSymbolForColorRow(colortextrow)
            'symbol to show start and finish, for label row
            milesdatestring = FormatTheDateStringShort(ObjMilestones, tsk.Start)
            notestring = GetSymbolTagString(skeystring, "start", "name", "", "", StartSymbolNoteField)
            ' Only the start symbol carries the color row and the task name as its label; the
            ' finish symbol passes zeros and an empty label.
            milesobject.AddSymbol(currenttask, milesdatestring, firstsymbolindex, colortextrow, 2, 0, 0, 1,
                            12, 0, formatstring, "", "", notestring)
            'symbol to show end of a bar or the phoned in finish for a milestone
            milesdatestring = FormatTheDateStringShort(ObjMilestones, tsk.Finish)
            notestring = GetSymbolTagString(skeystring, "finish", "", "", "", FinishSymbolNoteField)
            milesobject.AddSymbol(currenttask, milesdatestring, firstsymbolindex + 1, 0, 0, 0, 0, 1, 12, 0, "", "", "", notestring)

            'put in the start and finish changes(from baseline start and finish)
            If LCase(tsk.BaselineStart.GetType.Name) <> "string" Then
                ' Defaults to 0, so if the count cannot be read the baseline symbols are not
                ' added.
                addColor = SmartStringToInt(milesobject.GetNumberOfSymbolsInLine(currenttask), 0)
                If addColor > 0 Then
                    milesdatestring = FormatTheDateStringShort(ObjMilestones, tsk.BaselineStart)
                    notestring = GetSymbolTagString(skeystring, "baselinestart", "none", "none", "none", "none")
                    ' The position value is the current symbol count plus 2; with the two symbols
                    ' just added, that is 4.
                    milesobject.AddSymbol(currenttask, milesdatestring, 5, 3, addColor + 2, 0, 0, 1, 12, 0, "", "", "", notestring)
                    milesdatestring = FormatTheDateStringShort(ObjMilestones, tsk.BaselineFinish)
                    notestring = GetSymbolTagString(skeystring, "baselineFinish", "none", "none", "none", "none")
                    milesobject.AddSymbol(currenttask, milesdatestring, 6, 0, 0, 0, 0, 1, 12, 0, "", "", "", notestring)
                End If
            End If
            'add hyperlinks to the symbols 
            milesdatestring = FormatTheDateStringShort(ObjMilestones, tsk.Start)
            ' Defaults to 1 here, so at least the first symbol is checked even when the count
            ' cannot be read.
            addColor = SmartStringToInt(milesobject.GetNumberOfSymbolsInLine(currenttask), 1)
            For mm = 1 To addColor
                ' Only symbols whose tag contains ",fin" get the task's link, and only when the
                ' address is longer than three characters.
                If InStr(milesobject.getsymbolproperty(currenttask, mm, "symboltag"), ",fin") > 0 Then
                    hyperlinkstring = tsk.HyperlinkAddress
                    If Len(hyperlinkstring) > 3 Then
                        milesobject.setsymbolhyperlink(currenttask, mm, hyperlinkstring)
                    End If
                End If
            Next
            'put out notes on the schedule
            If StartSymbolNoteField <> "none" Then
                StartSymbolNoteString = GetTaskValue(tsk, (StartSymbolNoteField), ObjProject, ObjMilestones)
                StartSymbolNoteString = FormatSymbolText(StartSymbolNoteString, StartSymbolNoteField)
            End If
            If FinishSymbolNoteField <> "none" Then
                FinishSymbolNoteString = GetTaskValue(tsk, FinishSymbolNoteField, ObjProject, ObjMilestones)
                FinishSymbolNoteString = FormatSymbolText(FinishSymbolNoteString, FinishSymbolNoteField)
            End If
            ' The start and finish notes use mirrored offsets, -3/3 and 3/-3.
            PutOutNotesOnSchedule(currenttask, "start", StartSymbolNoteString, -3, 3, ObjProject, ObjMilestones)
            PutOutNotesOnSchedule(currenttask, "finish", FinishSymbolNoteString, 3, -3, ObjProject, ObjMilestones)
            'set the percent complete
            Dim percentcomplete As Double = Smartstringtodouble(tsk.PercentComplete)
            ' Only values from 0 up to but not including 100 are sent; a complete task or a
            ' negative value leaves the chart's percent unset.
            If percentcomplete >= 0 And percentcomplete < 100 Then
                milesobject.setpercentcomplete(currenttask, percentcomplete)
            End If
            milesobject.settoolboxsymbolproperty(1, "TextPosition", 10)
            NTotalTasksImported += 1
            milesobject.settoolboxsymbolproperty(2, "TextPosition", 13)

            milesobject = Nothing

        Catch ex As Exception
            ' errortext still holds the last stage reached ("start, taskno: n" or "non-summary")
            ' when this is logged.
            Logerrormessage("E1", "putoutroadmap")
        End Try
        ' Runs after both success and a caught error.
        errortext = "finish"
    End Sub

End Module

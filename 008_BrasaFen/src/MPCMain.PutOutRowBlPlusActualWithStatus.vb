' Draws one Microsoft Project task as a row of symbols on a late-bound milestones chart object.
' The row gets a start symbol and a finish symbol for the current dates, optional start and finish
' notes, and, when the task has a baseline, baseline start and finish symbols plus a Finish5
' symbol. Placement, symbol text settings and counters are shared module-level state in MPCMain,
' such as currenttask, nhour, nMinute, errortext and NTotalTasksImported. Checkfornotasks compares
' currentrow and the chart's line count, then warns or ends the run.
Imports System
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Public Module MPCMain

    ''' <summary>
    ''' Every early exit jumps to NextTask, so skipped summaries, over-deep outline levels and
    ''' errors in the first two Try blocks still raise the import count. Symbols go on the chart
    ''' line given by currenttask, while taskno only feeds errortext.
    ''' </summary>
    Public Sub PutOutRowBlPlusActualWithStatus _
  (ByRef taskin As MSProject.Task, ByRef taskno As Integer,
                ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        Dim thisstartshowing As String
        Dim temp1 As Integer
        Dim nsymbolnumber As Integer

        Dim rowtype As Integer

        Dim thisfinishshowing As String
        Dim ncolor As Integer

        FNname = "PutOutRowBlPlusActualWithStatus"
        Logthis("1", "PutOutRowBlPlusActualWithStatus", ObjMilestones)

        Dim milestonesobject As Object = ObjMilestones

        Dim isrowcritical As Boolean
        Dim issummary As Boolean

        ' These note strings are module-level, so they are cleared here to keep a previous task's
        ' notes off this row when a note field is "none".
        StartSymbolNoteString = ""
        FinishSymbolNoteString = ""

        ' Status-based fill for symbols and connectors is switched on before any symbol of this
        ' row is added.
        ObjMilestones.setsymbolfilltostatus("on")
        ObjMilestones.setconnectorfilltostatus("on")

        FNname = "PutOutRowBlPlusActualWithStatus"

        nsymbolnumber = 0
        errortext = "start, taskno: " & taskno

        Try
            ' Summary tasks are drawn only when iAddProjectSummaryBars is nonzero.
            If taskin.Summary = True And iAddProjectSummaryBars = 0 Then GoTo NextTask

            ' The value of the field named by projectrefreshvariable becomes the tag key passed to
            ' every GetSymbolTagString call below.
            tempstring = GetTaskValue(taskin, projectrefreshvariable, ObjProject, ObjMilestones)

            If LCase(projectrefreshvariable) = "uniqueid" Then
                thisfinishshowing = tempstring
            Else
                thisfinishshowing = tempstring
            End If

        Catch ex As Exception
            Logerrormessage("E1", "putoutrowblPlusActualWithStatus")
            GoTo NextTask
        End Try

        Try
            ' A failure reading the outline level or checking the dates skips the task through the
            ' Catch, the same as an over-deep task.
            If taskin.OutlineLevel > useroutlinelevel Then
                GoTo NextTask
            End If

            CheckEarlyLateDates(taskin.Start)
            CheckEarlyLateDates(taskin.Finish)
        Catch ex As Exception
            Logerrormessage("E2", "putoutrowblPlusActualWithStatus")
            GoTo NextTask

        End Try

        ' Each end symbol carries three text lines, resolved for this task from the configured
        ' sources.
        TempStartSymText1 = GetSymbolNoteorText(StartSymbolTextLine1, taskin, ObjProject, ObjMilestones)
        TempStartSymtext2 = GetSymbolNoteorText(StartSymbolTextLine2, taskin, ObjProject, ObjMilestones)
        TempStartSymtext3 = GetSymbolNoteorText(StartSymbolTextLine3, taskin, ObjProject, ObjMilestones)

        TempFinishSymtext1 = GetSymbolNoteorText(FinishSymbolTextLine1, taskin, ObjProject, ObjMilestones)
        TempFinishSymtext2 = GetSymbolNoteorText(FinishSymbolTextLine2, taskin, ObjProject, ObjMilestones)
        TempFinishSymtext3 = GetSymbolNoteorText(FinishSymbolTextLine3, taskin, ObjProject, ObjMilestones)

        If taskin.Milestone Then
            errortext = "milestone"
            nhour = Hour(taskin.Start)
            nMinute = Minute(taskin.Start)
        End If

        errortext = "non-summary"
        ' The start symbol's time of day comes from taskin.Start; for example, 08:30 gives nhour 8
        ' and nMinute 30.
        nhour = Hour(taskin.Start)
        nMinute = Minute(taskin.Start)

        milesdatestring = FormatTheDateStringShort(ObjMilestones, taskin.Start)

        ' A field set to "none" skips the lookup and leaves the note empty.
        If StartSymbolNoteField <> "none" Then
            StartSymbolNoteString = GetTaskValue(taskin, StartSymbolNoteField, ObjProject, ObjMilestones)
            StartSymbolNoteString = FormatSymbolText(StartSymbolNoteString, StartSymbolNoteField)
        End If

        If FinishSymbolNoteField <> "none" Then
            FinishSymbolNoteString = GetTaskValue(taskin, FinishSymbolNoteField, ObjProject, ObjMilestones)
            FinishSymbolNoteString = FormatSymbolText(FinishSymbolNoteString, FinishSymbolNoteField)
        End If

        Dim str As String

        str = GetSymbolTagString(thisfinishshowing, "start", StartSymbolTextLine1, StartSymbolTextLine2, StartSymbolTextLine3, StartSymbolNoteField)
        issummary = False
        ' If reading Summary fails, issummary stays False and the row is styled as an ordinary
        ' task.
        Try
            issummary = taskin.Summary
        Catch ex As Exception

        End Try

        isrowcritical = TaskIsCritical(taskin)

        ' Summary rows use 1 and other rows use 2, unless TaskIsCritical is true, in which case
        ' the critical row values are used. The finish symbol below takes ncolor + 1.
        If issummary Then
            rowtype = If(isrowcritical, mCriticalColorRow, 1)
        Else
            rowtype = If(isrowcritical, mCriticalTaskColorRow, 2)
        End If

        ncolor = StartSymbolForColorRow(rowtype)

        ' nsymbolnumber is still 0 here, so 2 is passed in that argument position.
        ObjMilestones.AddSymbol(currenttask, milesdatestring, ncolor, rowtype, nsymbolnumber + 2, 0, 0,
                                                        1, nhour, nMinute, TempStartSymText1, TempStartSymtext2, TempStartSymtext3, str)

        ' The line's symbol count is read back and used as the index for setsymbolproperty below.
        nsymbolnumber = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(currenttask), 0)

        'Just as a test
        If LCase(taskin.ActualStart.GetType().Name) <> "string" Then

            ' This runs when ActualStart's runtime type is not String. The start symbol is then
            ' recolored with Getrgbcolor(18), the same color the finish symbol gets at 100
            ' percent.
            milestonesobject.setsymbolproperty(currenttask, nsymbolnumber, "SymbolColor", Getrgbcolor(18, ObjProject, ObjMilestones))
        End If

        nsymbolnumber = nsymbolnumber + 1

        nhour = Hour(taskin.Finish)
        nMinute = Minute(taskin.Finish)

        milesdatestring = FormatTheDateStringShort(ObjMilestones, taskin.Finish)

        temp1 = 0

        str = GetSymbolTagString(thisfinishshowing, "finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, FinishSymbolNoteField)

        ' The finish symbol passes 5 as its row-type argument and temp1, which is 0, where the
        ' start symbol passed its computed values.
        ObjMilestones.AddSymbol(currenttask, milesdatestring, ncolor + 1, 5, temp1, 1, 0,
                                                        1, nhour, nMinute, TempFinishSymtext1, TempFinishSymtext2, TempFinishSymtext3, str)

        nsymbolnumber = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(currenttask), 0)

        ' Only a task at exactly 100 percent complete has its finish symbol recolored.
        If taskin.PercentComplete = 100 Then
            milestonesobject.setsymbolproperty(currenttask, nsymbolnumber, "SymbolColor", Getrgbcolor(18, ObjProject, ObjMilestones))
        End If

        ' The start note and the finish note get mirrored offsets, -3, 3 and 3, -3.
        PutOutNotesOnSchedule(currenttask, "start", StartSymbolNoteString, -3, 3, ObjProject, ObjMilestones)
        PutOutNotesOnSchedule(currenttask, "finish", FinishSymbolNoteString, 3, -3, ObjProject, ObjMilestones)

        ' The count is read after the notes, so any symbols they added are included. For example,
        ' a count of 4 gives 6 for the baseline start argument.
        nsymbolnumber = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(currenttask), 0)

        thisstartshowing = CStr(taskin.BaselineStart)

        ' Baseline symbols, with colors 11 and 12, are drawn only when BaselineStart's runtime
        ' type is not String. The Finish5 symbol is nested inside, so it appears only on rows that
        ' have a baseline.
        If LCase(taskin.BaselineStart.GetType().Name) <> "string" Then

            nhour = Hour(taskin.BaselineStart)
            nMinute = Minute(taskin.BaselineStart)

            str = GetSymbolTagString(thisfinishshowing, "baselinestart", "none", "none", "none", "none")
            ObjMilestones.AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, taskin.BaselineStart), 11, 6, nsymbolnumber + 2, 0, 0,
                                                    0, nhour, nMinute, "", "", "", str)

            ' The test uses the baseline finish hour. With a start at 08:00 and a finish at 17:00
            ' this gives 16. A finish at 00:xx leaves 0.
            nhour = Hour(taskin.BaselineFinish)
            If nhour > 0 Then
                nhour = nhour - 1
            End If

            nMinute = Minute(taskin.BaselineFinish)

            str = GetSymbolTagString(thisfinishshowing, "baselinefinish", "none", "none", "none", "none")
            ObjMilestones.AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, taskin.BaselineFinish), 12, 0, 0, 0, 0,
                                                    0, nhour, nMinute, "", "", "", str)

            ' Finish5 follows the same type test and is drawn with color 16 at its own hour and
            ' minute.
            thisstartshowing = CStr(taskin.Finish5)
            If LCase(taskin.Finish5.GetType().Name) <> "string" Then

                nhour = Hour(taskin.Finish5)
                nMinute = Minute(taskin.Finish5)

                str = GetSymbolTagString(thisfinishshowing, "finish5", "none", "none", "none", "none")
                ObjMilestones.AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, taskin.Finish5), 16, 0, 0, 0, 0,
                                                        0, nhour, nMinute, "", "", "", str)
            End If

        End If

        ' refreshtask runs once, after all of the row's symbols are added. Tasks that jump to
        ' NextTask never reach it.
        ObjMilestones.refreshtask(currenttask)

NextTask:

        NTotalTasksImported = NTotalTasksImported + 1

        errortext = "finish"
        ' Only the local alias is cleared here; ObjMilestones itself is left to the caller.
        milestonesobject = Nothing

    End Sub

    ''' <summary>
    ''' When currentrow is below 1 and the chart has no lines, a message is shown and CleanupAndEnd
    ''' ends the run. With currentrow below 2 but not below 1, only advice about flags and outline
    ''' levels is shown. Any error is logged and the routine returns.
    ''' </summary>
    Public Sub Checkfornotasks(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        FNname = "checkfornotasks"
        Logthis("1", "checkfornotasks", ObjMilestones)

        Try
            If currentrow < 1 Then

                If CInt(ObjMilestones.getnumberoflines) < 1 Then
                    ObjMilestones.DisplayMessageBox("No tasks in current selection.  Current Flag: " & SelectionFlag)
                    CleanupAndEnd(ObjProject, ObjMilestones)
                End If
            ElseIf currentrow < 2 Then
                ObjMilestones.DisplayMessageBox("Check the Flag and Outline levels on the main Project to Milestones wizard window if you did not get the number of tasks expected.")
            End If

        Catch ex As Exception
            Logerrormessage("E1", "checkfornotasks")
            Exit Sub

        End Try

    End Sub


End Module

' Plots date symbols for the rows of a loaded schedule onto the ObjMilestones chart object, with
' one chart row for each task that qualifies. Both public routines walk the task arrays from 1 to
' XMLnumberoftasks and skip rows that have no name or sit deeper than useroutlinelevel. For each
' kept row they write columns, outline level, tags and symbols, then update paging and status.
' They share module state: currenttask numbers the chart rows, bcanceltasks ends the walk after
' PollCancel, and projectrefreshvariable is reloaded from the registry at each start.
' DateComparisonP6 plots every available date kind, while ZeroDurationTasksP6 plots only the
' finish date of milestone rows.
Partial Public Module MPCXml
#Region "Date Comparision symbols - P6"
    ''' <summary>
    ''' For each kept row, plots start and finish, baseline (or planned), actual and
    ''' finish-constraint dates, each kind with its own symbol code and tag kind passed to
    ''' AddSymbol.
    ''' </summary>
    Public Sub DateComparisonP6(ObjMilestones As Object)
        FNname = "DateComparisonP6"

        Dim i, tasklev As Integer
        Dim tasktype, selectedstartdate, selectedfinishdate, startdatepstring, finishdatepstring, startdatezstring, finishdatezstring As String
        Dim startdatebookmark, finishdatebookmark As String

        ' The registry value names the task field read below as tasktype, which selects the symbol
        ' tag strings; "uniqueid" is used when no setting is stored.
        projectrefreshvariable = FixedUpText(Getregistrysetting("projectrefreshvariable", "uniqueid"))

        Try
            With ObjMilestones
                currenttask = 0

                ' i indexes the source arrays while currenttask counts only plotted rows: if row 2
                ' of rows 1 to 5 has an empty name and row 4 is too deep, rows 1, 3 and 5 become
                ' chart rows 1, 2 and 3.
                For i = 1 To XMLnumberoftasks
                    If Len(xmltaskname(i)) < 1 Then
                    Else
                        tasklev = xmlOutlineLevel(i)
                        If tasklev > useroutlinelevel Then
                        Else
                            currenttask += 1
                            ' The cancel check comes after the increment, so a cancel leaves
                            ' currenttask one past the last finished row; Exit For still reaches
                            ' Refreshmilestones after the loop.
                            PollCancel(ObjMilestones)
                            If bcanceltasks = True Then Exit For
                            tasktype = GetTaskValuexml(i, projectrefreshvariable, ObjMilestones)
                            PutOutColumnValuesxml(i, currenttask, ObjMilestones)
                            SetFixOutlineLevel(currenttask, tasklev, Nothing, ObjMilestones)
                            Putouttaskcelltagsxml(currenttask, i, ObjMilestones)
                            selectedstartdate = xmlStartDate(i)
                            selectedfinishdate = xmlFinishDate(i)
                            startdatezstring = GetTaskValuexml(i, StartSymbolTextLine1, ObjMilestones)
                            startdatepstring = FormatSymbolText(startdatezstring, StartSymbolTextLine1)
                            finishdatezstring = GetTaskValuexml(i, FinishSymbolTextLine1, ObjMilestones)
                            finishdatepstring = FormatSymbolText(finishdatezstring, FinishSymbolTextLine1)
                            startdatebookmark = GetSymbolTagString(tasktype, "Start", StartSymbolTextLine1, StartSymbolTextLine2, StartSymbolTextLine3, "none")
                            finishdatebookmark = GetSymbolTagString(tasktype, "Finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, "none")

                            ' Dates arrive as strings; one that SmarterIsDate rejects adds no
                            ' symbol and is never passed to CDate.
                            If SmarterIsDate(selectedstartdate) = True Then
                                .AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, CDate(selectedstartdate)), 3, 0, 0, 0, 0, 0, 0, 0, startdatepstring, "", "", startdatebookmark)
                            End If

                            If SmarterIsDate(selectedfinishdate) = True Then
                                .AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, CDate(selectedfinishdate)), 4, 0, 0, 0, 0, 0, 0, 0, finishdatepstring, "", "", finishdatebookmark)
                            End If

                            ' When P6RowActivity returns Nothing for this row, only the start and
                            ' finish symbols above are plotted.
                            Dim tact As MPCP6Xml.P6Activity = P6RowActivity(i)
                            If tact IsNot Nothing Then
                                ' Baseline dates take priority and planned dates stand in only
                                ' when no baseline exists; both use the same symbol code and the
                                ' "baselinestart" tag, so the chart shows no difference between
                                ' them.
                                If tact.HasBaselineStart Then
                                    .AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, tact.BaselineStart), 5, 0, 0, 0, 0, 0, 0, 0, "", "", "", GetSymbolTagString(tasktype, "baselinestart", "none", "none", "none", "none"))
                                ElseIf tact.HasPlannedStart Then
                                    .AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, tact.PlannedStart), 5, 0, 0, 0, 0, 0, 0, 0, "", "", "", GetSymbolTagString(tasktype, "baselinestart", "none", "none", "none", "none"))
                                End If
                                If tact.HasBaselineFinish Then
                                    .AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, tact.BaselineFinish), 6, 0, 0, 0, 0, 0, 0, 0, "", "", "", GetSymbolTagString(tasktype, "baselinefinish", "none", "none", "none", "none"))
                                ElseIf tact.HasPlannedFinish Then
                                    .AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, tact.PlannedFinish), 6, 0, 0, 0, 0, 0, 0, 0, "", "", "", GetSymbolTagString(tasktype, "baselinefinish", "none", "none", "none", "none"))
                                End If
                                If tact.HasActualStart Then
                                    .AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, tact.ActualStart), 7, 0, 0, 0, 0, 0, 0, 0, "", "", "", GetSymbolTagString(tasktype, "actualstart", "none", "none", "none", "none"))
                                End If
                                If tact.HasActualFinish Then
                                    .AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, tact.ActualFinish), 8, 0, 0, 0, 0, 0, 0, 0, "", "", "", GetSymbolTagString(tasktype, "actualfinish", "none", "none", "none", "none"))
                                End If
                                ' Only finish-type constraints are plotted, under the "deadline"
                                ' tag; a constraint whose type contains none of the finish
                                ' patterns adds nothing.
                                If tact.HasPrimaryConstraintDate Then
                                    If IsFinishConstraint(tact.PrimaryConstraintType) Then
                                        .AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, tact.PrimaryConstraintDate), 9, 0, 0, 0, 0, 0, 0, 0, "", "", "", GetSymbolTagString(tasktype, "deadline", "none", "none", "none", "none"))
                                    End If
                                End If
                            End If
                            ' After each row the page number is set, the status shows the chart
                            ' row count, and Checkfornewpage may start a new page.
                            Setcorrectpagenumber(currenttask, ObjMilestones)
                            Refreshstatusform("Task: " & currenttask, ObjMilestones)
                            Checkfornewpage(ObjMilestones)
                        End If
                    End If
                Next i

                ' Runs after a normal end or a cancel, but not after an exception, which the Catch
                ' logs under "E1" and then swallows.
                Refreshmilestones(Nothing, ObjMilestones)
            End With
        Catch ex As Exception
            Logerrormessage("E1", "DateComparisonP6")
        End Try
    End Sub

    ''' <summary>
    ''' Classifies a constraint type by substring: the input is trimmed and lowercased, so the
    ''' binary InStr compares against lowercase patterns and the test is in effect case-insensitive.
    ''' "Finish On or Before" becomes "finish on or before" and matches "finish"; "Start On" matches
    ''' none and gives False; an empty or blank string gives False.
    ''' </summary>
    Private Function IsFinishConstraint(ConstraintType As String) As Boolean

        ' get around ByRef warning
        Dim sConstraint As String = LCase(Trim(ConstraintType))

        If Len(sConstraint) = 0 Then
            IsFinishConstraint = False
        Else
            'As Late As Possible - All activities must finish on, or before the constraint date. Activities may finish later only if a predecessor relationship demands it.

            'Finish On or Before - The constraint date should be an Early Finish date and the total float of the activity is reduced by the amount the activity finish needs to be moved earlier to meet the constraint date.
            'Mandatory Finish - The constraint date is a Mandatory Finish date and all predecessor constraints are ignored so a negative float is possible if the date is set earlier than any predecessor finish date.
            'https://www.planacademy.com/tutorials/microsoft-project-tutorials/finish-constraints/
            'Finish No Earlier Than (FNET) Constraint Do Not Finish Earlier Than Constraint (DNFE Constraint) Must Finish On or After Constraint (MFOA Constraint)
            'Finish No Later Than (FNLT) Constraint Cannot Finish Later Than Constraint (CFL Constraint) Must Finish On or Before Constraint (MFOB Constraint)
            IsFinishConstraint = (InStr(sConstraint, "finish", vbBinaryCompare) > 0 OrElse _
                                  InStr(sConstraint, "meo", vbBinaryCompare) > 0 OrElse _
                                  InStr(sConstraint, "mandfin", vbBinaryCompare) > 0)
        End If
    End Function

    ''' <summary>
    ''' Plots only non-summary activities within the outline level whose P6 type contains
    ''' "milestone" (for an MS Project XML file, the tasks marked as milestones). The activity
    ''' duration is never checked.
    ''' </summary>
    Public Sub ZeroDurationTasksP6(ObjMilestones As Object)
        FNname = "ZeroDurationTasksP6"

        Dim i, tasklev As Integer
        Dim selectedfinishdate, finishsizestring As String
        Dim tasktypecode, finishdatebookmark, finishtexttoinsert As String

        projectrefreshvariable = FixedUpText(Getregistrysetting("projectrefreshvariable", "uniqueid"))

        Try
            With ObjMilestones
                currenttask = 0

                For i = 1 To XMLnumberoftasks
                    If Len(xmltaskname(i)) < 1 Then
                    Else
                        tasklev = xmlOutlineLevel(i)
                        ' The empty Then branches act as filters: too-deep rows, summary rows and
                        ' non-milestone rows fall through with no output, and only the final Else
                        ' plots a row.
                        If tasklev > useroutlinelevel Then
                        ElseIf xmlISsummary(i) Then
                        ElseIf Not (If(bIsFileP6XML, IsMilestoneActivity(P6RowActivity(i)), xmlISMilestone(i))) Then
                        Else
                            currenttask += 1
                            PollCancel(ObjMilestones)
                            If bcanceltasks = True Then Exit For
                            ' As in DateComparisonP6, this field value only selects the finish
                            ' symbol's tag string.
                            tasktypecode = GetTaskValuexml(i, projectrefreshvariable, ObjMilestones)
                            PutOutColumnValuesxml(i, currenttask, ObjMilestones)
                            SetFixOutlineLevel(currenttask, tasklev, Nothing, ObjMilestones)
                            Putouttaskcelltagsxml(currenttask, i, ObjMilestones)
                            selectedfinishdate = xmlFinishDate(i)
                            finishsizestring = GetTaskValuexml(i, FinishSymbolTextLine1, ObjMilestones)
                            finishtexttoinsert = FormatSymbolText(finishsizestring, FinishSymbolTextLine1)
                            finishdatebookmark = GetSymbolTagString(tasktypecode, "Finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, "none")

                            If SmarterIsDate(selectedfinishdate) = True Then
                                ' A milestone whose finish is not a date still becomes a chart row
                                ' with columns and tags but gets no symbol.
                                .AddSymbol(currenttask, FormatTheDateStringShort(ObjMilestones, CDate(selectedfinishdate)), 3, 0, 0, 0, 0, 0, 0, 0, finishtexttoinsert, "", "", finishdatebookmark)
                            End If
                            Setcorrectpagenumber(currenttask, ObjMilestones)
                            Refreshstatusform("Task: " & currenttask, ObjMilestones)
                            Checkfornewpage(ObjMilestones)
                        End If
                    End If
                Next i

                ' currenttask stays 0 only when no row passed the filters; a cancel on the first
                ' kept row has already counted it, so no message appears then.
                If currenttask = 0 Then
                    .displaymessagebox("No zero duration tasks")
                End If
                Refreshmilestones(Nothing, ObjMilestones)
            End With
        Catch ex As Exception
            Logerrormessage("E1", "ZeroDurationTasksP6")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False for Nothing; otherwise True when the trimmed, lowercased Type contains
    ''' "milestone", so "Start Milestone" and "Finish Milestone" both match while "Task Dependent"
    ''' does not.
    ''' </summary>
    Private Function IsMilestoneActivity(av As MPCP6Xml.P6Activity) As Boolean
        If (av Is Nothing) Then
            IsMilestoneActivity = False
        Else
            IsMilestoneActivity = (InStr(LCase(Trim(av.Type)), "milestone", vbBinaryCompare) > 0)
        End If
    End Function
#End Region


End Module

' Builds a Microsoft Project schedule from a milestones chart that is passed in as a late-bound
' object. The work runs in stages. First it prepares the Project view and clears the module-level
' export state. Next it maps up to 20 visible chart columns to Project fields, adding each mapped
' field to the custom entry table. It then sets the title, weekend working days and project dates.
' After that it hands off to CreateTasksNotInd or CreateTasksInd, and finishes with timescale,
' Gantt bar formatting and a full recalculation. The column arrays (ExportField, Collist,
' totalcolumns) and the shared chart references are filled before either task creator is called.
Imports System.Text.RegularExpressions
Imports MSProject = Microsoft.Office.Interop.MSProject

Partial Public Module MPCCreateProjFromMiles


    ''' <summary>
    ''' objmilestones1 is typed Object, so every call on it is resolved at run time. A misspelled or
    ''' missing member fails only when it is reached, and the surrounding Try blocks swallow that
    ''' failure.
    ''' </summary>
    Public Sub CreateProjectScheduleFrommilestones(ByRef objproject2 As Microsoft.Office.Interop.MSProject.Project, ByRef objmilestones1 As Object)
        Dim task As MSProject.Task
        Dim reitem As String
        Dim err1 As String
        BrasaFen.MPCWizMain.FNname = "CreateProjectScheduleFrommilestones" 'indicate the function name in case of error

        objproject2.Application.SelectAll()

        objproject2.Application.Calculation = MSProject.PjCalculation.pjAutomatic

        'ensure that there are 20 columns in the spreadsheet
        objmilestones1.use20columns()
        'format cells for screen update
        objproject2.Application.TableEdit("Entry", True, True, False, "GARTEDORMilestonesEntry1")


        namecolumn = 1 'column storing tasknames (default is first column)
        ' totalcolumns counts the columns entered into Collist. Starting at zero means the first
        ' exported column lands in Collist(1).
        totalcolumns = 0
        'get the column numbers we want
        namecolumn = MPCMainA.Milestonesnamefield
        ' Reset here so the count logged after task creation reflects only this run.
        numberofprojecttasks = 0

        'set project options
        objproject2.Application.AppMaximize()

        'set global variables
        MPCMainA.objmilestones = objmilestones1
        ' Both globals point at the same chart object, so code reading either one sees this chart.
        MPCFormsFns.objmilestonestemp = objmilestones1

        'calculate the outline offset we need to apply
        outlineoffset = GetOutLineOffset()

        Dim k As Integer
        ' Clears the per-column mapping for indices 1 to 20 so a previous run's field names, IDs
        ' and write failures do not carry over to columns that are not mapped this time.
        For k = 1 To 20
            ExportField(k) = ""
            ExportFieldId(k) = 0
            ExportWriteFailed(k) = False
        Next

        UsedExportFields.Clear()
        ' With milestone markers on, finish1 to finish10 and text21 to text30 are recorded as used
        ' before any column is mapped. For example, k = 3 adds "finish3" and "text23".
        If MPCMainA.IMilestoneMarkers = 1 Then
            For k = 1 To 10
                UsedExportFields.Add("finish" & k)
                UsedExportFields.Add("text" & (k + 20))
            Next
        End If

        Try
            ' When column mapping is off, ExportField stays all empty and totalcolumns stays 0.
            If (MPCMainA.IMapColumns = 1) Then
                For k = 1 To 20
                    datayesno = objmilestones1.getcolumnproperty(k, "doescolumnhavedata")
                    columnheading1 = objmilestones1.getcolumnproperty(k, "HeadingLine1")
                    columnheading2 = objmilestones1.getcolumnproperty(k, "HeadingLine2")
                    ' The two heading lines are joined with a space. Headings "Start" and "" give
                    ' "Start " (length 6), while two blank lines give " " (length 1). That is why
                    ' the test below needs a length above 1 to count as a real heading.
                    ColumnHeading = Trim(columnheading1) & " " & Trim(columnheading2)

                    colheadlen = Len(ColumnHeading)
                    namecolumn = MPCMainA.Milestonesnamefield

                    ' need to map task name to Task name field
                    If MPCMainA.Milestonesnamefield = k Then
                    ElseIf (LCase(datayesno) = "yes") Or (colheadlen > 1) Then
                        ' Reached only for columns other than the name column that either report
                        ' data or have a real heading. A column is then exported only if its
                        ' hidden property is 0 and ShouldIexportthiscolumn agrees.
                        If CInt(objmilestones1.getcolumnproperty(k, "hidden")) = 0 Then

                            If ShouldIexportthiscolumn(namecolumn, k) Then
                                ' The slot is claimed before the mapping is known. If neither
                                ' mapping succeeds, the count is decremented below, and the next
                                ' exported column overwrites this Collist entry.
                                totalcolumns = totalcolumns + 1
                                Collist(totalcolumns) = k 'column to create
                                columnheading1 = objmilestones1.getcolumnproperty(k, "HeadingLine1") 'get the heading line to use
                                columnheading2 = objmilestones1.getcolumnproperty(k, "HeadingLine2")
                                ColumnHeading = Trim(columnheading1) & " " & Trim(columnheading2)

                                ' Map the MSP column to an MPD column
                                columnname = ProjectFieldForColumn(objproject2, k, ColumnHeading)
                                If Len(columnname) > 0 Then
                                    ExportField(k) = columnname
                                    BrasaFen.MPCWizFns.Logthis2("Export column " & k & " '" & ColumnHeading & "' (tag '" & objmilestones1.getcolumnproperty(k, "columntag") & "') -> " & columnname, MPCMainA.objmilestones)
                                    Setuptable(objproject2, columnname, ColumnHeading, 10)
                                    If MPCMainA.ITagforrefresh = 1 Then
                                        Try 'set the columns to be used when exporting to Milestones
                                            Dim columntag As String = Trim(CStr(objmilestones1.getcolumnproperty(k, "columntag")) & "")
                                            ' istextfield is true only when the fixed-up name is
                                            ' "text" followed by digits alone, for example
                                            ' "text12". An existing tag is kept only for such text
                                            ' fields. Any other mapped column gets its tag
                                            ' replaced by the field name. Tag errors are swallowed
                                            ' so one column cannot stop the mapping loop.
                                            Dim istextfield As Boolean = Regex.IsMatch(MPCWizFns.FixedUpText(columnname), "^text\d+$")
                                            If Len(columntag) = 0 OrElse Not istextfield Then 'if this column has no tag or isn't mapped to a text field
                                                objmilestones1.setcolumnproperty(k, "ColumnTag", MPCWizFns.FixedUpText(columnname))
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If
                                Else
                                    ' A field that Project calculates is shown in the table but
                                    ' not recorded in ExportField. It is used only when tasks are
                                    ' not broken up by individual; otherwise the column is
                                    ' dropped.
                                    columnname = ComputedEvFieldForColumn(k, ColumnHeading)
                                    If Len(columnname) > 0 AndAlso MPCMainA.IBreakupindmilestones <> 1 Then
                                        BrasaFen.MPCWizFns.Logthis2("Export column " & k & " '" & ColumnHeading & "' -> " & columnname & " (shown, computed by Project)", MPCMainA.objmilestones)
                                        Setuptable(objproject2, columnname, ColumnHeading, 10)
                                        If MPCMainA.ITagforrefresh = 1 Then
                                            Try 'set the columns to be used when exporting to Milestones
                                                objmilestones1.setcolumnproperty(k, "ColumnTag", MPCWizFns.FixedUpText(columnname))
                                            Catch ex As Exception
                                            End Try
                                        End If
                                    Else ' a column not mapped to an MSP field and not computed by Project
                                        BrasaFen.MPCWizFns.Logthis2("Export column " & k & " '" & ColumnHeading & "' (tag '" & objmilestones1.getcolumnproperty(k, "columntag") & "') -> not exported", MPCMainA.objmilestones)
                                        ' Undoes the provisional count from above, leaving this
                                        ' Collist slot free for reuse.
                                        totalcolumns = totalcolumns - 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next k

                ' If any column maps to Actual Cost, automatic actual-cost calculation is switched
                ' off once; Exit For stops the scan at the first match. Without this step Project
                ' would calculate actual costs itself instead of keeping the written values, as
                ' the log line states.
                For k = 1 To 20
                    If ExportField(k) = "Actual Cost" Then
                        Try
                            objproject2.AutoCalcCosts = False
                            BrasaFen.MPCWizFns.Logthis2("Export: 'Actual costs are always calculated' switched off so Actual Cost can be written (now " & objproject2.AutoCalcCosts & ")", MPCMainA.objmilestones)
                        Catch ex As Exception
                            BrasaFen.MPCWizFns.Logthis2("Export: could not switch off 'Actual costs are always calculated': " & ex.Message, MPCMainA.objmilestones)
                        End Try
                        Exit For
                    End If
                Next k

            End If
        Catch ex As Exception
            ' The code "0.1" marks the column-mapping stage in the debug message. After a failure,
            ' columns not yet reached stay unmapped, but the method carries on.
            err1 = "0.1"
            BrasaFen.MPCWizFns.Dodebugmessage(err1, "CreateProjectScheduleFrommilestones", MPCMainA.objmilestones)
        End Try

        Try
            BrasaFen.MPCWizFns.Logthis("CreateProjectSchedulefromMilestones: Apply a gantt view", "CreateProjectSchedulefromMilestones", MPCMainA.objmilestones)
            ApplyAGanttView2(objproject2)

            ' Marker bar styles are added only when markers are enabled and the marker template
            ' was not already used.
            If MPCMainA.IMilestoneMarkers = 1 AndAlso Not mMarkerTemplateUsed Then
                AddMilestoneMarkerBarStyles(objproject2)
            End If

            objproject2.DefaultDurationUnits = MSProject.PjUnit.pjDay

            'Set project title
            objproject2.Title = objmilestones1.gettitle1()
            objproject2.Subject = objmilestones1.gettitle2()

            'get work days on saturday and sunday
            Worksaturday = objmilestones1.getmiscproperty("WorkSaturday")
            objproject2.Application.TableApply("GARTEDORMilestonesEntry1")
            Worksunday = objmilestones1.getmiscproperty("WorkSunday")

            'set saturday work day if user set it
            If Worksaturday = 1 Then
                ' Project numbers weekdays from Sunday = 1, so Item(7) is Saturday and Item(1)
                ' below is Sunday. The flags only switch these days to working; they never switch
                ' them off.
                objproject2.Calendar.WeekDays.Item(7).Working = True
            End If

            'set sunday work day if user set it
            If Worksunday = 1 Then
                objproject2.Calendar.WeekDays.Item(1).Working = True
            End If

            'Make sure the header is selected first of all as it prevents sorting of tasks
            objproject2.Application.TableApply("GARTEDORMilestonesEntry1")

            ' When markers are on, text25 falls inside the reserved text21 to text30 range.
            Setuptable(objproject2, "text25", "date", 10)

            ' Check if there are no tasks to export
            numtasks = objmilestones1.getlastusedline() ' gets last used row
            ' An empty chart jumps straight to handler739. That skips the project dates and task
            ' creation, while the view formatting and recalculation still run.
            If numtasks >= 1 Then
                objproject2.Application.AppMaximize()

                startdate = objmilestones1.getstartdate()

                enddate = objmilestones1.getenddate()
                'set start and finish date for project
                objproject2.ProjectFinish = enddate
                objproject2.ProjectStart = startdate

                BrasaFen.MPCWizFns.Logthis("CreateProjectSchedulefromMilestones: set project start date to : " & objproject2.ProjectStart, "CreateProjectSchedulefromMilestones", MPCMainA.objmilestones)
                BrasaFen.MPCWizFns.Logthis("CreateProjectSchedulefromMilestones: set project finish date to : " & objproject2.ProjectFinish, "CreateProjectSchedulefromMilestones", MPCMainA.objmilestones)

                objmilestones1.RemoveSymbolCommands("On")
            Else
                GoTo handler739
            End If
        Catch ex As Exception
            ' Any exception in this stage is logged, and control falls through to task creation
            ' below, even if the title, dates or calendar were only partly set.
            reitem = "1"
            BrasaFen.MPCWizFns.Dodebugmessage(reitem, "CreateProjectScheduleFrommilestones", MPCMainA.objmilestones)
        End Try
        ' Choosing 1 splits milestones by individual. It is the same flag that suppressed the
        ' computed-field columns during mapping.
        If MPCMainA.IBreakupindmilestones <> 1 Then
            ' creates tasks not split by individual
            CreateTasksNotInd()
        Else
            CreateTasksInd()
        End If


handler739:
        BrasaFen.MPCWizFns.Logthis("CreateProjectScheduleFrommilestones TimescaleEdit", "CreateProjectSchedulefromMilestones", MPCMainA.objmilestones)
        objproject2.Application.TimescaleEdit(, , , , , , , , , , , , , , , , , , , , 2)
        objproject2.Application.TimescaleEdit(0, 1, 0, 4, 1, 1, 1, 1, True, True, , True, False, False)

        projtasks = objproject2.Tasks

        Try

            ' Only ordinary tasks get the custom bar format; summary and milestone tasks keep
            ' their default bars. Because one Try wraps the whole loop, an error on one task stops
            ' formatting for all tasks after it.
            For Each task In projtasks
                If task.Summary <> True Then
                    If task.Milestone <> True Then
                        objproject2.Application.GanttBarFormat(task.ID, 6, 4, 1, 11, 4, 7, 11, 5, 1, 11, "name", "name")
                    End If
                End If
            Next
        Catch ex As Exception
            reitem = "error caught 2.1"
            BrasaFen.MPCWizFns.Dodebugmessage(reitem, "CreateProjectScheduleFromMilestones", MPCMainA.objmilestones)
        End Try
        BrasaFen.MPCWizFns.Logthis2("Added " & numberofprojecttasks & " tasks to Project file.", MPCMainA.objmilestones)
        BrasaFen.MPCWizFns.Logthis("CreateProjectScheduleFrommilestones done", "CreateProjectSchedulefromMilestones", MPCMainA.objmilestones)

        ' Task splitting is turned off before the final CalculateProject, so the closing dates are
        ' computed with splitting disabled.
        objproject2.AutoSplitTasks = False
        objproject2.Application.CalculateProject()
        objmilestones1.KeepScheduleOpen()
        objproject2.Application.ZoomTimescale(, True)
        objproject2.Application.AppMaximize()
    End Sub


End Module

' Builds a Microsoft Project task list from milestone chart rows: one top task named from the
' chart titles, then one task per row carrying its name, outline level, dates, baseline dates,
' text fields and, when enabled, percent complete. When tagging is on, each row's start, finish
' and baseline symbols receive a tag holding the new task's UniqueID, which links chart symbols to
' Project tasks. Row tasks are fetched by a running counter used as the Tasks index, which matches
' only when objproject2 starts with no tasks. A helper creates the target project, preferring a
' marker template and otherwise falling back to a plain new project.
Imports Microsoft.Office.Interop
Imports BrasaFen.MPCWizFns
Imports BrasaFen.CommonFunctions

Partial Public Module MPCCreateProjFromMiles

    ''' <summary>
    ''' Reads rows 1 to numtasks from Objmilestones1 and relies on module state such as objproject2,
    ''' namecolumn and the textcolumns array that LoadTextfields fills for each row.
    ''' </summary>
    Sub CreateTasksNotInd()

        'create tasks from milestones flowlines
        Dim newtask As MSProject.Task
        Dim thistaskname As String, thisoutlinelevel As Integer
        Dim thispercentcomplete As Double
        Dim an_error As String, thisnumsym As Integer, symtype2 As Integer
        Dim sumtaskheight As Integer, lastrowheight As Integer
        Dim i As Integer, j As Integer, symtype As Integer
        Dim thistasknotes As String, dimension As Integer
        Dim thisstartdate As String, thisenddate As String, thisbaselinestartdate As String
        Dim thisbaselinefinishdate As String
        Dim baselinestartsymindex As Integer
        Dim startsymindex As Integer
        Dim finishsymindex As Integer
        Dim baselinefinishsymindex As Integer
        Dim finishtag As String, starttag As String, baselinestarttag As String, baselinefinishtag As String
        Dim newprojname As String
        Dim taskcounter As Integer
        taskcounter = 0
        ' Incremented once per row further down, so after a full run it equals the number of rows
        ' handled.
        numberofprojecttasks = 0

        newprojname = CStr(objmilestones.gettitle1 + " " + objmilestones.gettitle2 + " " + objmilestones.gettitle3)
        ' Long titles are cut to their first 254 characters; for example, a 300-character combined
        ' title keeps characters 1 to 254.
        If Len(newprojname) > 254 Then newprojname = Left(newprojname, 254)

        If IsBlank(newprojname) Then newprojname = "Project"
        ' This top task takes index 1, so the first row's task lands at index 2.
        objproject2.Tasks.Add(newprojname)
        taskcounter = taskcounter + 1
        ' Now add tasks
        For i = 1 To numtasks
            ' The same progress text, for example "Adding task 3 of 12", goes to both the log and
            ' the status form.
            an_error = "Adding task " & CStr(i) + " of " & CStr(numtasks)
            Logthis(" CreateProjectSchedulefromMilestones: " & an_error, "CreateProjectSchedulefromMilestones", objmilestones)
            Refreshstatusform(an_error, objmilestones)
            Checkforescapekey()
            dimension = Objmilestones1.getoutlinelevel(i)
            thisnumsym = Objmilestones1.getnumberofsymbolsinline(i)
            Logthis("CreateProjectSchedulefromMilestones: number of symbols on this row: " & CStr(thisnumsym), "CreateProjectSchedulefromMilestones", objmilestones)
            ' Must run before the name is chosen, because it loads this row's values into
            ' textcolumns.
            LoadTextfields(i)
            ' Get task name
            'now see if there are any text fields in the right hand column which could be used as the task name
            If namecolumn > 0 Then
                ' A chosen name column wins; otherwise column 10 is used, and a blank result
                ' becomes "Task n" where n is the row number.
                thistaskname = textcolumns(namecolumn)
            Else
                'if no column chosen to be used as the task name, the use column 10 (the default)
                thistaskname = textcolumns(10)
            End If
            'use default task name if task name is blank
            If thistaskname Is Nothing Or thistaskname = "" Then thistaskname = "Task " + CStr(i)

            ' Cleaning happens after the default is applied, so generated names pass through it
            ' too.
            thistaskname = CleanUpString(thistaskname)

            objproject2.Tasks.Add(thistaskname)
            Logthis("CreateProjectSchedulefromMilestones: add task B: " & thistaskname, "CreateProjectSchedulefromMilestones", objmilestones)

            taskcounter = taskcounter + 1
            ' Counter and index stay in step: the third row makes the counter 4, which is the top
            ' task plus three row tasks.
            newtask = objproject2.Tasks(taskcounter)
            'add text fields
            PutOutTextColumns(newtask, i)
            ' Markers are added only when the milestone-marker option equals 1.
            If IMilestoneMarkers = 1 Then AddMilestoneMarkers(newtask, i)

            ' Str puts a leading space before positive numbers, which Trim removes; a UniqueID of
            ' 7 gives "7,finish,name".
            finishtag = Trim(Str(newtask.UniqueID)) & ",finish,name"
            starttag = Trim(Str(newtask.UniqueID)) & ",start,name"
            baselinestarttag = Trim(Str(newtask.UniqueID)) & ",baselinestart,name"
            baselinefinishtag = Trim(Str(newtask.UniqueID)) & ",baselinefinish,name"

            newtask.Estimated = "No"
            Logthis("9 CreateProjectScheduleFrommilestones", "CreateProjectSchedulefromMilestones", objmilestones)
            Try

                ' The first row is forced to level 1 whatever the chart says.
                If i = 1 Then dimension = 1  ' first task must always be level 1

                ' Only levels 1 to 19 are applied; 0 or 20 and above leave the level Project
                ' assigned on Add.
                If dimension < 20 And dimension > 0 Then newtask.OutlineLevel = dimension

                '----------------------------------------------------------------------------------------------
                'Resize rows
                '----------------------------------------------------------------------------------------------
                If Iresizerows = 1 Then
                    Logthis("Create Project Schedule: setting row height ", "CreateProjectSchedulefromMilestones", objmilestones)
                    If sumtaskheight > 1 Then
                        objproject2.Application.SetRowHeight(sumtaskheight, newtask.UniqueID, True)
                    End If
                End If
            Catch ex As Exception
                ' Failures while setting the level or row height are logged, and the row
                ' continues.
                dodebugmessage("9", "CreateProjectScheduleFrommilestones", objmilestones)
            End Try

            ' j counts this row's symbols whose toolbox usage is "normal", compared
            ' case-insensitively; Baselinesymbols is cleared for each row.
            j = 0
            Baselinesymbols = 0
            Logthis("CreateProjectScheduleFrommilestones:  scanning symbols", "CreateProjectSchedulefromMilestones", objmilestones)
            numberofprojecttasks = numberofprojecttasks + 1
            If thisnumsym > 0 Then
                For realsym = 1 To thisnumsym
                    Try
                        symtype = Objmilestones1.getsymbolproperty(i, realsym, "SymbolType")
                        If LCase(Objmilestones1.gettoolboxsymbolproperty(symtype, "usage")) = "normal" Then j = j + 1
                    Catch ex As Exception
                        ' A symbol that fails lookup is logged and skipped without stopping the
                        ' count.
                        dodebugmessage("9.1", "CreateProjectScheduleFrommilestones", objmilestones)
                    End Try
                Next
            End If

            ' Create tasks
            Logthis("CreateProjectScheduleFrommilestones:  creating tasks", "CreateProjectSchedulefromMilestones", objmilestones)
            ' Any failed conversion jumps to the Catch and skips the later assignments; for
            ' example, a bad start date leaves finish and baselines unset.
            Try
                dimension = Objmilestones1.getoutlinelevel(i)
                newtask.Notes = TaskNotes
                thisstartdate = Objmilestones1.gettaskstartdate(i)
                thisenddate = Objmilestones1.gettaskenddate(i)
                thisbaselinestartdate = Objmilestones1.gettaskbaselinestartdate(i)
                thisbaselinefinishdate = Objmilestones1.gettaskbaselineenddate(i)
                ' Start is written before Finish.
                newtask.Start = CDate(thisstartdate)
                newtask.Finish = CDate(thisenddate)
                ' Baseline dates are written only when the row's baseline start date reads as a
                ' date.
                If IsDate(thisbaselinestartdate) Then
                    newtask.BaselineStart = CDate(thisbaselinestartdate)
                    ' Only the start date is checked, so a baseline finish that CDate cannot
                    ' convert ends the block through the Catch.
                    newtask.BaselineFinish = CDate(thisbaselinefinishdate)
                End If
            Catch ex As Exception
                Logerrormessage("Exception: " & ex.Message, "MPCCreateProjFromMiles")
            End Try

            ' Send text columns
            PutOutTextColumns(newtask, i)
            ' A result above 0 means the row has a symbol in that role; only those indexes receive
            ' tags.
            baselinestartsymindex = GetIndexOfSymbol("baselinestart", i)
            startsymindex = GetIndexOfSymbol("start", i)
            baselinefinishsymindex = GetIndexOfSymbol("baselinefinish", i)
            finishsymindex = GetIndexOfSymbol("finish", i)

            ' Tags are written back only when the tag-for-refresh option equals 1.
            If ITagforrefresh = 1 Then
                If baselinestartsymindex > 0 Then Objmilestones1.setsymbolproperty(i, baselinestartsymindex, "SymbolTag", baselinestarttag)
                If baselinefinishsymindex > 0 Then Objmilestones1.setsymbolproperty(i, baselinefinishsymindex, "SymbolTag", baselinefinishtag)
                If finishsymindex > 0 Then Objmilestones1.setsymbolproperty(i, finishsymindex, "SymbolTag", finishtag)
                If startsymindex > 0 Then Objmilestones1.setsymbolproperty(i, startsymindex, "SymbolTag", starttag)
            End If
            Logthis("CreateProjectScheduleFrommilestones before set % complete", "CreateProjectSchedulefromMilestones", objmilestones)
            thispercentcomplete = Objmilestones1.getpercentcomplete(i)
            ' Negative values are raised to 0, so -1 becomes 0; values above 100 are not limited
            ' here.
            If thispercentcomplete < 0.0 Then thispercentcomplete = 0.0
            Logthis("CreateProjectScheduleFrommilestones set % complete: " & CStr(thispercentcomplete), "CreateProjectSchedulefromMilestones", objmilestones)

            ' Percent complete is exported only when that option equals 1.
            If ISetExportPercentComplete = 1 Then newtask.PercentComplete = thispercentcomplete

        Next i

    End Sub

    ''' <summary>
    ''' Returns the template path under sysfolder, or an empty string if combining fails, which the
    ''' caller reads as no template.
    ''' </summary>
    Private Function MarkerTemplatePath() As String

        Try
            Return IO.Path.Combine(sysfolder, "msp\MIVARA Milestones Export.mpt")
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Clears mMarkerTemplateUsed first so no earlier result carries over, then sets it only when
    ''' the template project is created. Markers off, a missing template or a failed template Add
    ''' all end in a plain new project.
    ''' </summary>
    Private Function NewProjectForExport(app)

        mMarkerTemplateUsed = False
        If IMilestoneMarkers = 1 Then
            Dim tmpl As String = MarkerTemplatePath()
            If Len(tmpl) > 0 AndAlso IO.File.Exists(tmpl) Then
                Try
                    Dim prj = app.Projects.Add(Template:=tmpl)
                    mMarkerTemplateUsed = True
                    Logthis2("Export: new project created from " & tmpl, objmilestones)
                    Return prj
                Catch ex As Exception
                    Logthis2("Export: could not create the project from " & tmpl & ": " & ex.Message, objmilestones)
                End Try
            Else
                Logthis2("Export: marker template not found (" & tmpl & "); the milestone dates and labels go to Finish1-10 / Text21-30 but no markers are drawn", objmilestones)
            End If
        End If
        Return app.Projects.Add
    End Function

End Module

Imports System.IO
Imports System.Xml
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports BrasaFen

Partial Public Module MPCCreateProjFromMiles

	Sub CreateTasksInd()

      Dim l1, i, l, numsym, stasklev, ilevel, itypeinline, iinline, iconnecteditem As Integer
      Dim sinfo, name, sbaseline, slaststr, stitle, uniqid As String
		Dim objTask As MSProject.Task
		Dim objTask2 As MSProject.Task 'used for the tasks created from symbols
		Dim symboltype As String

      Dim dbaseline As DateTime
      Dim slaststrDate As DateTime
      Dim dtemp As DateTime
      Dim bswapped As Boolean

      l1 = 0
		numberofprojecttasks = 0 'reset to zero at start so that when a new mpp file is created the numbers will start from 0

      stitle = objmilestones.gettitle1 + " " + objmilestones.gettitle2 + " " + objmilestones.gettitle3
      If Len(stitle) > 254 Then 'truncate length to 254 to avoid error when adding to project
         stitle = Microsoft.VisualBasic.Left(stitle, 254)
      End If
      If IsBlank(stitle) Then
         stitle = "Project" 'if no project title then use this sample name
      End If
      objproject2.Tasks.Add(stitle)
      l1 = l1 + 1 'add 1 to the count of tasks that have been created

      stasklev = 1
      For i = 1 To numtasks 'loop through rows.

			'display user friendly information about what stage the file write has reached (i.e. row by row)
         CommonFunctions.Refreshstatusform("Adding milestones from row " & i & " of " & CStr(numtasks), objmilestones)

			Checkforescapekey()

			LoadTextfields(i)

			If namecolumn > 0 Then
				name = textcolumns(namecolumn)
			Else
				name = textcolumns(10) 'use name column from Miles 
			End If
         name = Trim(name & "")

         numsym = Objmilestones1.getnumberofsymbolsinline(i) 'find number of symbols on row to see whether blank name is 'reasonable

         ' An unnamed row with symbols gets a placeholder name, so row 7 becomes "Task 7". A row
         ' with neither a name nor symbols adds no task.
         If Len(name) = 0 Then
            If numsym < 1 Then 'don't add lines without names or symbols
            Else
               name = "Task " & i
            End If
         End If

         If Len(name) > 0 Then
            name = Cleanupstring(name)

            ilevel = Objmilestones1.getoutlinelevel(i)
            If ilevel < 1 Then ilevel = 1
            ' A row can sit at most one level deeper than the task before it. After a row with
            ' subtasks, that limit is the subtask level plus one.
            If ilevel > stasklev + 1 Then ilevel = stasklev + 1

            objproject2.Tasks.Add(name) 'create a main task for the row

            l1 = l1 + 1
            ' l1 is used as the index of the task just added, so every Tasks.Add in this routine
            ' must be followed by an increment of l1 or later lookups will pick up the wrong task.
            objTask = objproject2.Tasks(l1)
            Try
               objTask.OutlineLevel = ilevel
            Catch ex As Exception
               Call Logerrormessage("row " & i & " outline level " & ilevel & ": " & ex.Message, "CreateTasksInd")
            End Try

            stasklev = ilevel
            numberofprojecttasks = numberofprojecttasks + 1 'increment subtask count

            l = stasklev + 1

            ' Flags are indexed from 1 and reset for each row, so the array must hold at least
            ' numsym + 1 entries.
            For iinline = 1 To numsym
               SymbolIsAlreadyOnRow(iinline) = False
            Next
            For iinline = 1 To numsym
               If SymbolIsAlreadyOnRow(iinline) = False Then

                  Try
                     itypeinline = Objmilestones1.getsymbolproperty(i, iinline, "SymbolType")
                     symboltype = LCase(Objmilestones1.gettoolboxsymbolproperty(itypeinline, "usage") & "")
                  Catch ex As Exception
                     symboltype = ""
                  End Try

                  ' Only symbols whose toolbox usage is "normal" become subtasks. If the type
                  ' can't be read, symboltype is blank and the symbol is skipped.
                  If symboltype = "normal" Then
                     SymbolIsAlreadyOnRow(iinline) = True 'use connected baselines and finishes within this row 
                     sbaseline = Objmilestones1.getsymbolproperty(i, iinline, "date")
                     slaststr = sbaseline 'store last value of symbol in line. This will be used for the summary as only last entry used for summary lines.
                     sinfo = SymbolCaption(i, iinline)
                     iconnecteditem = 0 '0 if no symbol connection
                     Try
                        iconnecteditem = Objmilestones1.getsymbolproperty(i, iinline, "HorizontalConnection", 1)
                     Catch ex As Exception
                        iconnecteditem = 0
                     End Try
                     ' A connected symbol supplies the finish date and is flagged so the loop does
                     ' not turn it into a subtask of its own. Connections that point outside the
                     ' row or back to the same symbol are ignored.
                     If iconnecteditem > 0 AndAlso iconnecteditem <= numsym AndAlso iconnecteditem <> iinline Then
                        slaststr = Objmilestones1.getsymbolproperty(i, iconnecteditem, "date") 'store last value of symbol in line. This will be used for the summary as only last entry used for summary lines.
                        SymbolIsAlreadyOnRow(iconnecteditem) = True
                        If Len(sinfo) = 0 Then
                           sinfo = SymbolCaption(i, iconnecteditem)
                        End If
                     End If
                     If Len(sinfo) = 0 Then
                        sinfo = name 'name is used if symbol caption is blank
                     End If
                     If Len(sinfo) > 254 Then 'truncate to 254 otherwise mpp file won't be saved
                        sinfo = Microsoft.VisualBasic.Left(sinfo, 254)
                     End If
                     objproject2.Tasks.Add(sinfo) 'create a sub task

                     l1 = l1 + 1
                     objTask2 = objproject2.Tasks(l1) 'set project task to objtask
                     ' A failure here is logged and the remaining fields for this subtask are
                     ' skipped. The task itself stays in the project and is still counted.
                     Try
                        objTask2.OutlineLevel = l 'name tasks in subprojects and add outline level
                        stasklev = l 'set the stasklev to the current outline level
                        bswapped = False
                        If IsDate(sbaseline) Then
                           If IsDate(slaststr) Then
                              dbaseline = CDate(sbaseline)
                              slaststrDate = CDate(slaststr)

                              ' Dates are swapped so start is never after finish, whichever symbol
                              ' of the pair holds the earlier date.
                              If slaststrDate < dbaseline Then
                                 dtemp = dbaseline
                                 dbaseline = slaststrDate
                                 slaststrDate = dtemp
                                 bswapped = True
                              End If
                              objTask2.Start = dbaseline 'baseline
                              objTask2.Finish = slaststrDate
                              ' A single symbol, or a pair with equal dates, becomes a zero-length
                              ' milestone.
                              If dbaseline = slaststrDate Then
                                 objTask2.Milestone = True
                              End If
                              objTask2.Text25 = sbaseline 'need to add baseline text back in for custom text 25 field as baseline date can get displaced by MSP when actual data is recorded. Text fields don't change.
                           End If
                        End If
                        Try
                           objTask2.Notes = Objmilestones1.getsymbolproperty(i, iinline, "symbolnotes") & ""
                        Catch ex2 As Exception
                        End Try

                        If ISetExportPercentComplete = 1 Then
                           PercentComplete = Objmilestones1.getsymbolproperty(i, iinline, "Percent1Override")
                           ' Only values from 0 to 100 are written. Anything else leaves the
                           ' task's percent complete unchanged.
                           If PercentComplete >= 0 And PercentComplete <= 100 Then
                              objTask2.PercentComplete = PercentComplete
                           End If
                        End If
                        'display UniqueId of task in symboltag to allow linking UniqueId from MSP and miles
                        If ITagforrefresh = 1 Then
                           ' Str puts a leading space before positive numbers, which Trim removes
                           ' before the ID goes into the tag.
                           uniqid = Trim(Str(objTask2.UniqueID))
                           ' A connected pair shares one UniqueID. The symbol holding the start
                           ' date is tagged start and the other finish. A lone symbol is tagged finish only.
                           If iconnecteditem > 0 AndAlso iconnecteditem <= numsym AndAlso iconnecteditem <> iinline Then 'this symbol is connected to another symbol in same line
                              If bswapped Then
                                 Objmilestones1.setsymbolproperty(i, iinline, "SymbolTag", uniqid & ",finish,name")
                                 Objmilestones1.setsymbolproperty(i, iconnecteditem, "SymbolTag", uniqid & ",start,name")
                              Else
                                 Objmilestones1.setsymbolproperty(i, iinline, "SymbolTag", uniqid & ",start,name")
                                 Objmilestones1.setsymbolproperty(i, iconnecteditem, "SymbolTag", uniqid & ",finish,name")
                              End If
                           Else
                              Objmilestones1.setsymbolproperty(i, iinline, "SymbolTag", uniqid & ",finish,name")
                           End If
                        End If
                     Catch exb As Exception
                        Call Logerrormessage("row " & i & " symbol " & iinline & ": " & exb.Message, "CreateTasksInd")
                     End Try

                     numberofprojecttasks = numberofprojecttasks + 1 'increment subtask count
                  End If
               End If
            Next
         End If
      Next

	End Sub

    ''' <summary>
    ''' Joins up to three text lines of the symbol with single spaces, skipping blank ones. If a
    ''' read fails, the text collected so far is returned.
    ''' </summary>
    Private Function SymbolCaption(ByVal y As Integer, ByVal ns As Integer) As String
        Dim sline As String
        Dim stemp As String
        Dim k As Integer

        sline = ""
        Try
            For k = 1 To 3
                stemp = Trim(CStr(Objmilestones1.GetSymbolPropertyStringWithValues(y, ns, "SymbolText", k)) & "")
                If Len(stemp) > 0 Then
                    sline = Trim(sline & " " & stemp)
                End If
            Next
        Catch ex As Exception
        End Try
        Return sline

    End Function

End Module

Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Partial Public Module MPCCodedSummary

    '=== Successor Overflow Note ===========================================
    ' A row can carry only 5 dependency connectors. When a task has more than 5
    ' successors the extra dependency lines cannot be drawn -- the tasks
    ' themselves are still on the chart and their dates are correct. The note
    ' names how many tasks overflowed, how many lines were lost, and a few of
    ' the tasks themselves.

    '--- Record a task that has more successors than the 5 lines the row can carry
    Public Sub NoteSuccessorOverflow(taskname As String, actualcount As Integer)
        ' Errors are swallowed so one odd task name cannot stop the run. The counts may already be
        ' raised when a later step fails.
        Try
            ' Only tasks with 6 or more successors count. A task with 8 successors adds 1 to
            ' mSuccOver5 and 3 to mSuccDropped.
            If actualcount <= 5 Then Exit Sub
            mSuccOver5 = mSuccOver5 + 1
            mSuccDropped = mSuccDropped + (actualcount - 5)
            ' Only the first 8 overflowing tasks are named. SuccessorOverflowText prints "... and
            ' N more" past 8, so the two limits must stay equal.
            If mSuccOver5 <= 8 Then
                Dim nt As String = Trim(taskname & "")
                ' Names over 46 characters are cut to 46 and get "..." so each line stays narrow
                ' in the report.
                If Len(nt) > 46 Then nt = Left(nt, 46) & "..."
                mSuccFirstNames = mSuccFirstNames & "    " & nt & "  (" & CStr(actualcount) & " successors)" & vbCrLf
            End If
        Catch ex As Exception
        End Try
    End Sub

    '--- Start a run's overflow tally fresh, so the report covers only this run
    Public Sub ResetSuccessorOverflow()
        ' These tallies are module-level and outlive a run. Call this before the first
        ' NoteSuccessorOverflow of a run, or the counts and names pile up across runs.
        mSuccOver5 = 0
        mSuccDropped = 0
        mSuccFirstNames = ""
    End Sub

    '--- The report block for this run's successor overflow ------------------
    ' Empty when no task overflowed its 5 dependency lines. Pure text.
    Public Function SuccessorOverflowText(over5 As Integer, dropped As Integer, names As String) As String
        ' An empty string lets the caller append this block unconditionally.
        If over5 < 1 Then Return ""
        Dim so As New System.Text.StringBuilder()
        so.AppendLine("")
        so.AppendLine("MORE THAN 5 SUCCESSORS")
        so.AppendLine("Tasks with more than 5 successors:  " & CStr(over5))
        so.AppendLine("Dependency lines not drawn:         " & CStr(dropped))
        so.AppendLine("A chart row can carry 5 dependency lines, so for these tasks only the first 5")
        so.AppendLine("successors are linked. The tasks themselves are on the chart and their dates are")
        so.AppendLine("correct -- it is only the extra dependency lines that are missing.")
        If Len(Trim(names)) > 0 Then
            so.AppendLine("")
            so.Append(names)
            ' over5 - 8 is the number of overflowing tasks that NoteSuccessorOverflow did not
            ' name.
            If over5 > 8 Then so.AppendLine("    ... and " & CStr(over5 - 8) & " more")
        End If
        Return so.ToString()
    End Function

    '=== Shared creation report ============================================
    ' Each report includes the Chart type line (ptemplatename) and the
    ' outline level, and is shown in the same popup.

    '--- Start a run's outline drop tally fresh, with the level being used ---
    Public Sub CodedOutlineBegin()
        mCodedOutlineDropped = 0
        ' Stores the level in force when the run begins, so the report shows the level the tasks
        ' were judged against.
        mCodedOutlineLimit = useroutlinelevel
    End Sub

    '--- True when a task's outline level is above the run's level (so it is
    '    left off the chart). count marks the task as dropped for the report ---
    Public Function OutlineLevelExcludes(t As Object, count As Boolean) As Boolean
        Try
            If t Is Nothing Then Return False
            ' A task at exactly the run's level is kept. If OutlineLevel cannot be read, the catch
            ' falls through to False and the task stays on the chart.
            If CInt(t.OutlineLevel) > useroutlinelevel Then
                ' Passing count = False tests a task without tallying it, so a task checked twice
                ' is not counted twice.
                If count Then mCodedOutlineDropped = mCodedOutlineDropped + 1
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    '--- The outline level in words, for a report line
    Public Function OutlineLevelText() As String
        ' Levels of 20 or more, or below 1, mean no limit. This matches the "20 shows every level"
        ' advice in the standard report.
        If useroutlinelevel >= 20 OrElse useroutlinelevel < 1 Then Return "all levels"
        Return CStr(useroutlinelevel)
    End Function

    '--- Build the report for a standard (description/details) chart ---------
    ' The report comes from the tallies collected during the run. Pure text, no UI.
    Public Function BuildStandardCreationReport(Optional ByVal ObjMilestones As Object = Nothing) As String
        Dim rb As New System.Text.StringBuilder()
        rb.AppendLine("CHART CREATION REPORT")
        rb.AppendLine("Chart type:  " & Trim(ptemplatename & ""))
        '--- A custom template names the file it matched against
        AppendCustomTemplateLine(rb)
        rb.AppendLine("Outline level:  " & OutlineLevelText())
        If Len(Trim(mStdSourceFile & "")) > 0 Then
            rb.AppendLine("Source file: " & Trim(mStdSourceFile & ""))
        End If
        rb.AppendLine(New String("-"c, 60))
        AppendNoColumnsTaggedNote(rb, ObjMilestones)
        ' The cancel banner goes before the counts so a reader knows they are partial.
        If bCancelTasks Then
            rb.AppendLine("*** This import was canceled by the user. ***")
            rb.AppendLine("The counts below reflect only the tasks processed before cancellation.")
            rb.AppendLine("")
        End If
        rb.AppendLine("Tasks added:    " & mStdAdded)
        rb.AppendLine("Tasks skipped:  " & mStdSkipped)
        '--- Only when a project filter is actually set: tasks left out by it.
        If ProjectFilterActive() Then
            rb.AppendLine(ProjectFilterReportLine())
        End If
        If mStdOutlineDropped > 0 Then
            rb.AppendLine("Left out by the outline level:  " & mStdOutlineDropped & "  (below level " & mStdOutlineLimit & ")")
            '--- If every task that was added ended up as a summary bar (no leaf
            '    tasks show), the summary bars had nothing to draw from. That is
            '    almost always because the outline level is too low -- the
            '    subtasks the bars wrap are below the level. Say so plainly.
            If mStdAdded > 0 AndAlso mStdSummaryRows >= mStdAdded _
               AndAlso iAddProjectSummaryBars <> 1 Then
                rb.AppendLine("")
                rb.AppendLine("OUTLINE LEVEL TOO LOW")
                rb.AppendLine("Every task added is a summary task, and the summary bars on this chart are drawn")
                rb.AppendLine("from the tasks beneath them. Those tasks are below outline level " & mStdOutlineLimit & ", so they")
                rb.AppendLine("were left out and the rows are empty. Raise the Outline level on the main window")
                rb.AppendLine("(20 shows every level) and build again.")
            End If
        End If
        '--- Rows that came out completely blank: this only speaks up when at
        '    least 3 rows came up empty and they make up 20% or more of all
        '    rows placed.
        If mStdBlankRows >= 3 AndAlso mStdRowsPlaced > 0 Then
            ' / gives a Double and CInt rounds it. 3 blank of 15 rows is 20 and is reported. 3 of
            ' 16 is 18.75, which rounds to 19 and is not.
            Dim blankpct As Integer = CInt(mStdBlankRows * 100 / mStdRowsPlaced)
            If blankpct >= 20 Then
                rb.AppendLine("")
                rb.AppendLine("ROWS THAT SHOW NOTHING")
                rb.AppendLine("Rows with nothing on them:  " & mStdBlankRows & " of " & mStdRowsPlaced & "  (" & blankpct & "%)")
                rb.AppendLine("These rows got only blank symbols, with no bar between them, so they will look")
                rb.AppendLine("empty on the schedule. If that is not what you expected, try a different")
                rb.AppendLine("template -- a blank symbol at each END of a bar is normal and is not counted here.")
            End If
        End If
        '--- Status-colored bar chart: tasks Project reported as "no Data" got
        '    the amber "On Schedule" bar instead. Project reports "no Data" when
        '    there is nothing to judge the task by -- most often no baseline
        '    saved, or no progress entered. Point the user at that.
        If mRagUnmatchedStatus > 0 Then
            rb.AppendLine("")
            rb.AppendLine("STATUS COLORED BAR CHART")
            rb.AppendLine("Tasks with no usable status:  " & mRagUnmatchedStatus)
            rb.AppendLine("Microsoft Project reported ""no Data"" for these, so they were drawn amber, the")
            rb.AppendLine("same as ""On Schedule"". Project reports no Data when it has nothing to judge a")
            rb.AppendLine("task by -- commonly no baseline saved, or no progress entered.")
        End If
        If mStdAdded < 1 Then
            rb.AppendLine("")
            rb.AppendLine("Nothing was added -- check that tasks are selected in the project.")
        End If
        '--- Tasks with more than 5 successors whose extra dependency lines could
        '    not be drawn (a chart row carries only 5 connectors).
        rb.Append(SuccessorOverflowText(mSuccOver5, mSuccDropped, mSuccFirstNames))
        Return rb.ToString()
    End Function

    '--- Is the per-run creation report shown? Always on. ---------------------
    Public Function GetShowCreationReportPref() As Boolean
        ' Always returns True, so callers always show the report.
        Return True
    End Function

    '--- Add a "Custom template <file> used" line for custom template builds --
    ' Reads the current custom template from the registry. Safe no-op for any
    ' other build.
    Private Sub AppendCustomTemplateLine(ByVal sb As System.Text.StringBuilder)
        Try
            ' The build type is compared in lowercase. & "" turns a Nothing into an empty string.
            If LCase(Trim(WhichMain & "")) <> "customtemplate" Then Exit Sub
            Dim tpath As String = Trim(Getregistrysetting("currentcustomtemplate", "") & "")
            If Len(tpath) < 1 Then Exit Sub
            Dim tname As String = tpath
            ' If the stored path cannot be parsed, the full path string is shown instead of the
            ' file name.
            Try : tname = System.IO.Path.GetFileName(tpath) : Catch ex As Exception : End Try
            sb.AppendLine("Custom template " & tname & " used")
        Catch ex As Exception
        End Try
    End Sub

    '--- Flag a template with no columns tagged for any field ----------------
    ' In a custom template, the columns do not come filled with project data on
    ' their own; each column has to be tagged with the Microsoft Project field
    ' its data comes from (Start Date, % Complete, Work, and so on). A template
    ' can be built so that none
    ' of its data columns are tagged at all -- the chart draws, but every column
    ' stays empty. That is worth a line in the creation report.
    Private Sub AppendNoColumnsTaggedNote(ByVal sb As System.Text.StringBuilder, ByVal ObjMilestones As Object)
        Try
            If ObjMilestones Is Nothing Then Exit Sub
            '--- Only custom templates have populated columns.
            If LCase(Trim(WhichMain & "")) <> "customtemplate" Then Exit Sub
            Dim taggedcount As Integer = 0
            Dim ci As Integer = 1
            ' Columns 1 to 20 are probed. The first column with a real field tag ends the check
            ' with no note.
            While ci <= 20
                Dim tagval As String = ""
                Try
                    tagval = LCase(Trim(CStr(ObjMilestones.getcolumnproperty(ci, "columntag")) & ""))
                    ' The count rises only when getcolumnproperty answered without throwing. So it
                    ' counts columns the template describes, tagged or not.
                    taggedcount = taggedcount + 1
                Catch ex As Exception
                End Try
                ' Tags are compared in lowercase. Blank, "none", "leave" and "special" do not
                ' count as a Project field.
                If Len(tagval) > 0 AndAlso tagval <> "none" AndAlso tagval <> "leave" _
                    AndAlso tagval <> "special" Then
                    '--- Found a column that carries project data for a field;
                    '    the template is fine, nothing to report.
                    Exit Sub
                End If
                ci = ci + 1
            End While
            '--- Only add the note if the template actually described columns.
            If taggedcount < 1 Then Exit Sub
            sb.AppendLine("No columns were tagged in the custom template. To add Microsoft Project data to")
            sb.AppendLine("columns, first tag the columns with the field name.")
            sb.AppendLine("")
        Catch ex As Exception
        End Try
    End Sub

    '--- Build the coded chart report from the resolved fields -----------------
    ' Runs after final processing: reads the resolved code field from every
    ' task and produces the creation report (what each code got, which rows
    ' it occupies). Pure text, no UI.
    Public Function BuildCodedCreationReport(ByVal ObjProject As Object, ByVal ObjMilestones As Object) As String
        Dim rb As New System.Text.StringBuilder()
        Dim codefield As String = Trim(CodeFieldforDynamicRollup & "")
        If Len(codefield) < 1 Then codefield = "(not set)"
        rb.AppendLine("CODED CHART CREATION REPORT")
        rb.AppendLine("Chart type:  " & Trim(ptemplatename & ""))
        '--- A custom template names the file it matched against
        AppendCustomTemplateLine(rb)
        rb.AppendLine("Code field:  " & codefield)
        rb.AppendLine("Outline level:  " & OutlineLevelText())
        rb.AppendLine(New String("-"c, 60))
        '--- Only when a project filter is actually set: coded tasks left out.
        If ProjectFilterActive() Then
            rb.AppendLine(ProjectFilterReportLine())
        End If
        '--- Coded tasks left off the chart because their outline level was below
        '    the run's level.
        If mCodedOutlineDropped > 0 Then
            rb.AppendLine("Left out by the outline level:  " & mCodedOutlineDropped & "  (below level " & mCodedOutlineLimit & ")")
        End If
        If bCancelTasks Then
            rb.AppendLine("*** This import was canceled by the user. ***")
            rb.AppendLine("The detail below reflects only the tasks processed before cancellation.")
            rb.AppendLine("")
        End If

        '--- Scan the resolved code field (the coding pass already finished) ----
        ' Sample the field's type so a human-sounding field (date/number/etc.)
        ' yields the type-mismatch notice rather than just zero matches.
        Dim scanned As Integer = 0
        Dim nDateVals As Integer = 0
        Dim nNumVals As Integer = 0
        Try
            ' One exception ends the whole scan, and the counts gathered so far are used. Blank
            ' field values are not counted.
            For Each at As MSProject.Task In tasks
                If at IsNot Nothing Then
                    Dim fv As String = Trim(GetTaskValue(at, codefield, ObjProject, ObjMilestones) & "")
                    If Len(fv) >= 1 Then
                        scanned += 1
                        ' IsDate is tested first, so a value that reads as both a date and a
                        ' number counts only as a date.
                        If IsDate(fv) Then
                            nDateVals += 1
                        ElseIf IsNumeric(fv) Then
                            nNumVals += 1
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        ' With no values in the field there is no table to build, so the report stops here.
        If scanned = 0 Then
            rb.AppendLine("The code field is EMPTY -- no codes were found in it.")
            rb.AppendLine("Pick the field that holds your codes (Code field for dynamic rollup), then re-create the chart.")
            Return rb.ToString()
        End If

        Dim rerows As Integer = 0
        ' The code arrays are read from index 1 to Listmax, so they must hold at least Listmax + 1
        ' entries.
        For relix As Integer = 1 To Listmax
            rerows += Numberofmilestones(relix)
        Next

        '--- Detect a human-sounding code field: date/number values and no marker
        '    matches means the wrong field was picked. Lead with that, instead of
        '    presenting an empty code table.
        Dim humantype As String = ""
        ' 80% of non-blank values must look like dates, or like numbers. 8 dates out of 10 scanned
        ' is enough.
        If nDateVals >= scanned * 0.8 Then
            humantype = "The code field looks like DATES (" & nDateVals & " of " & scanned & " values)."
        ElseIf nNumVals >= scanned * 0.8 Then
            humantype = "The code field looks like NUMBERS (" & nNumVals & " of " & scanned & " values)."
        End If
        ' The report stops early only when the values look like dates or numbers and no milestones
        ' were matched. If some matched, the type notice heads the table instead.
        If Len(humantype) > 0 AndAlso rerows < 1 Then
            rb.AppendLine(humantype)
            rb.AppendLine("That usually means the wrong field was picked for the code. Choose your code field and re-create the chart.")
            Return rb.ToString()
        End If

        '--- Detailed report: per-code table --------------------------------------
        If Len(humantype) > 0 Then
            rb.AppendLine("Note: " & humantype)
            rb.AppendLine("")
        End If
        rb.AppendLine("Codes found: " & Listmax & "   (from " & scanned & " coded tasks)")
        rb.AppendLine("")
        rb.AppendLine("Code                          Matches   Row   Items added")
        rb.AppendLine("----------------------------  -------   ---   -----------")
        Dim totmatch As Integer = 0
        Dim totitems As Integer = 0
        For rr As Integer = 1 To Listmax
            Dim lbl As String = Trim(Sectiontitles(rr) & "")
            ' A blank section title falls back to the code itself. Labels are cut to 28 characters
            ' to fit the 30-wide column.
            If Len(lbl) < 1 Then lbl = Trim(CodedTypes(rr) & "")
            If Len(lbl) > 28 Then lbl = Left(lbl, 28)
            Dim nmat As Integer = Numberofmilestones(rr)
            Dim prow As Integer = SectionMilestonesRow(rr)
            ' A row below 1 means the code has no fixed row and is shown as "-".
            Dim rowtxt As String = If(prow >= 1, CStr(prow), "-")
            rb.AppendLine(lbl.PadRight(30) & CStr(nmat).PadLeft(5) & "   " & rowtxt.PadLeft(3) & "   " & CStr(nmat).PadLeft(8))
            totmatch += nmat
            totitems += nmat
        Next
        rb.AppendLine("")
        rb.AppendLine("Totals: " & totmatch & " matched across " & Listmax & " code(s).")
        rb.AppendLine("(Row shows the code's defined milestones row where it has one; blank types lay out sequentially.)")
        Return rb.ToString()
    End Function

    '--- Build the report for the symbol/bar chart (per-task symbology) -------
    ' That path places one symbol/bar per task from numeric NUMBER fields, not
    ' from a code field, so it gets its own report rather than the per-code
    ' table. Pure text, no UI.
    Public Function BuildCodedSymbolsBarsReport() As String
        Dim rb As New System.Text.StringBuilder()
        rb.AppendLine("CODED CHART CREATION REPORT")
        rb.AppendLine("Chart type:  " & Trim(ptemplatename & ""))
        '--- A custom template names the file it matched against
        AppendCustomTemplateLine(rb)
        rb.AppendLine("This chart type places symbols using mapped NUMBER fields (not a code field):")
        rb.AppendLine("   Symbology field:    " & Trim(codedsymbolsandbarsSymbology & ""))
        rb.AppendLine("   Toolbox row field:  " & Trim(codedsymbolsandbarsToolbox & ""))
        rb.AppendLine("   Chart row field:    " & Trim(codedsymbolsandbarsRowNumber & ""))
        rb.AppendLine(New String("-"c, 60))
        If bCancelTasks Then
            rb.AppendLine("*** This import was canceled by the user. ***")
            rb.AppendLine("The counts below reflect only the tasks processed before cancellation.")
            rb.AppendLine("")
        End If

        ' The difference is clamped to 0 so a placed count above the scanned count never prints a
        ' negative skip.
        Dim nSkipped As Integer = mCSBScanned - mCSBPlaced
        If nSkipped < 0 Then nSkipped = 0
        rb.AppendLine("Tasks scanned:                  " & mCSBScanned)
        rb.AppendLine("Tasks drawn (valid symbology):  " & mCSBPlaced)
        rb.AppendLine("Tasks skipped:                  " & nSkipped)
        rb.AppendLine("   of which non-numeric symbology: " & mCSBNonNumericSym)
        If mCSBStatusIgnored > 0 Then
            rb.AppendLine("Status dates ignored (over a year outside the task, from " & Trim(codedsymbolsandbarsStatusField & "") & "): " & mCSBStatusIgnored & " -- those symbols sit on the task start")
        End If
        ' mCSBMaxRow below 1 means no row was recorded, and mCSBMinRow is then not shown.
        If mCSBMaxRow >= 1 Then
            rb.AppendLine("Chart rows used:                " & mCSBMinRow & " to " & mCSBMaxRow)
        Else
            rb.AppendLine("Chart rows used:                none")
        End If
        rb.AppendLine("")
        If mCSBPlaced < 1 Then
            rb.AppendLine("Nothing was drawn. Check that the symbology / toolbox / chart-row fields are set to")
            rb.AppendLine("NUMBER fields holding numeric values (symbology 1-11, toolbox row 1-32).")
        ElseIf nSkipped > 0 Then
            rb.AppendLine("Some tasks were skipped -- their symbology field was blank, non-numeric, or 0.")
        End If
        Return rb.ToString()
    End Function

    '--- Show the report in a clipboard popup -------------------------------
    Public Sub ShowCodedCreationReport(ByVal reporttext As String)
        '--- Always put the report on the clipboard so the user can paste it
        '    into an email, a ticket, or a document.
        Try
            ' Clipboard.SetText throws on empty text, or when another program holds the clipboard.
            ' Either way the popup is still shown.
            My.Computer.Clipboard.SetText(reporttext)
        Catch ex As Exception
        End Try

        '--- Also save it as a .txt in the user's Documents folder (My Documents,
        '    usually matching ...\OneDrive\Documents) so it can be re-opened
        '    later. Silent no-op if saving fails (read-only redirect, etc.).
        Dim savedpath As String = ""
        Try
            ' The file name is fixed, so each run overwrites the previous report.
            savedpath = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal), "milesprojcreation.txt")
            System.IO.File.WriteAllText(savedpath, reporttext)
        Catch ex As Exception
            ' An empty path switches the label to mention only the clipboard.
            savedpath = ""
        End Try

        ' Using disposes the form and its controls once ShowDialog returns.
        Using rf As New Form()
            rf.Text = "Chart Creation - Report"
            rf.StartPosition = FormStartPosition.CenterScreen
            rf.MinimizeBox = False
            rf.ShowInTaskbar = True
            ' TopMost keeps the popup above other windows, including Project.
            rf.TopMost = True
            rf.ClientSize = New Size(640, 480)
            rf.MinimumSize = New Size(500, 360)

            '--- Note where the report was saved (and that it is on the clipboard).
            Dim savelab As New Label()
            savelab.Text = If(Len(savedpath) > 0, "Saved to " & savedpath & "   (also copied to the clipboard)", "Copied to the clipboard")
            savelab.SetBounds(10, 8, 620, 18)
            savelab.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            rf.Controls.Add(savelab)

            Dim rt As New TextBox()
            rt.Multiline = True
            rt.ReadOnly = True
            rt.WordWrap = True
            rt.ScrollBars = ScrollBars.Vertical
            rt.Font = New Font("Consolas", 9)
            rt.SetBounds(10, 30, 620, 400)
            rt.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            rt.Text = reporttext
            ' Clears any selection so the report does not open fully highlighted.
            rt.Select(0, 0)
            rf.Controls.Add(rt)

            Dim copyb As New Button()
            copyb.Text = "Copy"
            copyb.SetBounds(458, 442, 80, 28)
            copyb.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            ' The handler copies the reporttext captured here, not the textbox contents.
            AddHandler copyb.Click, Sub()
                                        Try
                                            My.Computer.Clipboard.SetText(reporttext)
                                        Catch
                                        End Try
                                    End Sub
            rf.Controls.Add(copyb)

            Dim closeb As New Button()
            closeb.Text = "Close"
            closeb.DialogResult = DialogResult.OK
            closeb.SetBounds(546, 442, 80, 28)
            closeb.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            rf.Controls.Add(closeb)

            ' Enter and Esc both act as Close. DialogResult.OK on that button ends ShowDialog.
            rf.AcceptButton = closeb
            rf.CancelButton = closeb
            rf.ShowDialog()
        End Using
    End Sub

End Module

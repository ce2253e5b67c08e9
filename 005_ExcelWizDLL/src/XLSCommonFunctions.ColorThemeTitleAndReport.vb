' Shared helpers for an Excel-driven chart build, working through a late-bound chart object passed
' in as objM. A build loads a chart template from a file, saves its colors as a named baseline
' theme, and then applies either the theme chosen in the registry or, when none is chosen, that
' baseline. Two module flags record whether a baseline exists and whether a theme was applied
' after it; together they decide whether the template colors need restoring. Other helpers set the
' titles, map spreadsheet selections to rows, and write the plain-text creation report from
' counters the build fills in.
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.Constants
Imports Microsoft.VisualBasic.Strings
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Core
Imports Microsoft.Vbe.Interop

Partial Public Module XLSCommonFunctions

    ''' <summary>
    ''' Hides the baseline only when the start or finish baseline column is unmapped (below 1); when
    ''' both are mapped the chart is left alone. A failure in the chart call is ignored.
    ''' </summary>
    Public Sub HidePreviewBaselineIfUnmapped(objM)
        If objM Is Nothing Then Exit Sub
        If iBaselineStart >= 1 AndAlso iBaselineFinish >= 1 Then Exit Sub
        Try
            objM.setmiscproperty("Hidebaseline", 1)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Saves the chart's current colors under the baseline theme name and resets the flags, so a
    ''' later "none" choice restores exactly these colors. If saving throws, the flags keep their
    ''' previous values.
    ''' </summary>
    Public Sub XLSCaptureBaselineColorTheme(objM)
        If objM Is Nothing Then Exit Sub
        Try
            DebugLogMilestones("SaveColorTheme (baseline for none)", XLSBaselineThemeName)
            objM.SaveColorTheme(XLSBaselineThemeName)
            mThemeAppliedSinceCapture = False
            mBaselineCaptured = True
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "XLSCaptureBaselineColorTheme")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the registry setting without regard to case or spaces, so " None " becomes "none" and
    ''' counts as no theme, the same as an empty value.
    ''' </summary>
    Public Function XLSColorThemeChosen() As Boolean
        Dim thtext As String = LCase(Trim(Getregistrysetting("colortheme", "none") & ""))
        Return (Len(thtext) > 0 AndAlso thtext <> "none")
    End Function

    ''' <summary>
    ''' Maps the shading text to the chart's shading code. "Use outline shading" gives 1 and "No
    ''' task row shading" gives 4; anything else, including the default "Use Schedule Shading" and
    ''' blank text, gives 2.
    ''' </summary>
    Public Function XLSColorThemeShadingCode(shadingtext As String) As Integer
        Select Case LCase(Trim(shadingtext & ""))
            Case "use outline shading" : Return 1
            Case "no task row shading" : Return 4
            Case Else : Return 2
        End Select
    End Function

    ''' <summary>
    ''' Applies the registry theme with its shading, toolbox-color and gridline options. When no
    ''' theme is chosen, it reapplies the saved baseline instead, so switching back to "none" undoes
    ''' an earlier theme.
    ''' </summary>
    Public Sub XLSApplyColorTheme(objM)
        If objM Is Nothing Then Exit Sub

        If Not XLSColorThemeChosen() Then
            ' The template colors are restored only if a baseline was saved and a theme was
            ' applied after it; otherwise they are still in place or there is nothing to restore.
            If mBaselineCaptured AndAlso mThemeAppliedSinceCapture Then
                Try
                    DebugLogMilestones("applycolorthemeex", XLSBaselineThemeName & " (none: back to the template colors)")
                    ' Restores the baseline with fixed options: shading code 2, toolbox colors on,
                    ' gridlines kept.
                    objM.applycolorthemeex(XLSBaselineThemeName, 2, "True", "False", "True")
                    Try
                        objM.refresh()
                    Catch
                    End Try
                    ' The flag is cleared only after the restore call returns, so a failed restore
                    ' is attempted again on the next call.
                    mThemeAppliedSinceCapture = False
                Catch ex As Exception
                    Logerrormessage("E1 none: " & ex.Message, "XLSApplyColorTheme")
                End Try
            End If
            Exit Sub
        End If

        Dim themename As String = Trim(Getregistrysetting("colortheme", "none") & "")
        Dim shading As Integer = XLSColorThemeShadingCode(Getregistrysetting("colorthemeshading", "Use Schedule Shading"))
        ' Both registry flags are turned into the "True"/"False" strings that the chart call
        ' takes. Only the value 1 turns an option on; toolbox colors default to on and leaving out
        ' gridlines defaults to off.
        Dim toolbox As String = If(getregistrysettinginteger("bIncludeToolboxColors", "1") = 1, "True", "False")
        Dim nogrid As String = If(getregistrysettinginteger("bLeaveOutGridlines", "0") = 1, "True", "False")

        Try
            DebugLogMilestones("applycolorthemeex", themename & " shading " & shading & " toolbox " & toolbox & " leaveoutgridlines " & nogrid)
            objM.applycolorthemeex(themename, shading, toolbox, nogrid, "True")
            ' Set only after the apply call returns, so a theme that fails to apply does not
            ' trigger a later restore.
            mThemeAppliedSinceCapture = True

            ' Runs after the theme is applied, and only for templates drawn like a basic Gantt.
            If DrawsLikeBasicGantt(ptemplatename) Then MatchCriticalRowToTaskRow(objM)

            ' A failed refresh is ignored, and the theme still counts as applied.
            Try
                objM.refresh()
            Catch
            End Try
        Catch ex As Exception
            Logerrormessage("E1 theme " & themename & ": " & ex.Message, "XLSApplyColorTheme")
        End Try
    End Sub

    ''' <summary>
    ''' Picks the title in order: the registry chart title, then the working workbook's name without
    ''' its extension (for example "Plan.xlsx" gives "Plan"), then the stored Excel file name. It
    ''' returns an empty string when all three are blank or fail.
    ''' </summary>
    Public Function DefaultChartTitle() As String
        Dim titletext As String = Trim(Getregistrysetting("charttitle", "") & "")
        If titletext <> "" Then Return titletext
        Dim baseName As String = ""
        Try
            Dim wk = WorkingWorkbook()
            If wk IsNot Nothing Then baseName = Path.GetFileNameWithoutExtension(wk.Name)
        Catch
        End Try
        If baseName = "" Then
            Try
                baseName = Path.GetFileNameWithoutExtension(Getregistrysetting("ExcelFileName", ""))
            Catch
            End Try
        End If
        Return baseName
    End Function

    ''' <summary>
    ''' Every title line is set even when it is empty, so lines left over from an earlier build are
    ''' cleared. Each chart call fails on its own without stopping the others.
    ''' </summary>
    Public Sub ApplyChartTitleFromSettings(objM)
        Try
            Dim titletext As String = DefaultChartTitle()
            Try
                objM.settitle1(titletext)
            Catch
            End Try

            Dim titleline2 As String = Getregistrysetting("xlscharttitle2", "")
            Dim titleline3 As String = Getregistrysetting("xlscharttitle3", "")
            Try
                objM.settitle2(titleline2)
            Catch
            End Try
            Try
                objM.settitle3(titleline3)
            Catch
            End Try

            ' Adds the extra space below the title only when a second or third line has text.
            If titleline2 <> "" OrElse titleline3 <> "" Then
                Try
                    objM.settitleproperty("ExtraSpaceBelow", 1)
                Catch
                End Try
            End If
        Catch ex As Exception
            Logerrormessage("E1", "ApplyChartTitleFromSettings")
        End Try
    End Sub

    ''' <summary>
    ''' Opt-in: runs only when the registry value is exactly 1. The loop sets highlight and a
    ''' light-gray, size-2 shadow on toolbox symbols 1 through 64.
    ''' </summary>
    Public Sub XLSSetShadowsAndHighlights(objM)
        If objM Is Nothing Then Exit Sub
        If getregistrysettinginteger("applyshadowsandhighlights", "0") <> 1 Then Exit Sub

        Try
            Dim toolboxcounter As Integer = 1
            ' The loop sits inside a single Try, so the first symbol that throws stops the
            ' remaining symbols and logs one error.
            Do
                objM.settoolboxsymbolproperty(toolboxcounter, "Highlight", 1)
                objM.settoolboxsymbolproperty(toolboxcounter, "ShowShadow", 1)
                objM.settoolboxsymbolproperty(toolboxcounter, "ShadowSize", 2)
                objM.settoolboxsymbolproperty(toolboxcounter, "ShadowColor", RGB(219, 219, 219))
                toolboxcounter = toolboxcounter + 1
            Loop While toolboxcounter <= 64
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "XLSSetShadowsAndHighlights")
        End Try
    End Sub

    ''' <summary>
    ''' Creates the chart object if needed, then loads either the fixed coded-timeline template or
    ''' the template named in the registry. The baseline colors are captured only if the load did
    ''' not throw.
    ''' </summary>
    Public Sub LoadChartTemplateForBuild(coded As Boolean)
        Dim mlrfolder, mlrfilespec As String
        If objMilestonesTemp Is Nothing Then GetMilestones()

        ' The folder is joined to "msp\" with no separator added, so the setting must end in a
        ' path separator.
        mlrfolder = Getregistrysetting("sysfolder", "")
        If coded Then
            mlrfilespec = mlrfolder & "msp\" & "presentationtimelinewizard.mlr"
        Else
            mlrfilespec = mlrfolder & "msp\" & Getregistrysetting("ptemplatename", "finishdatesscattered") & ".mlr"
        End If

        Try
            DebugLogMilestones("LoadFileAsTemplateRC (LoadChartTemplateForBuild)", mlrfilespec)
            objMilestonesTemp.LoadFileAsTemplateRC(mlrfilespec)
            ' Capture the color theme right after loading the stock template so the
            ' chart template's own colors are the recorded baseline.
            XLSCaptureBaselineColorTheme(objMilestonesTemp)
        Catch ex As Exception
            Logerrormessage("E1 " & mlrfilespec & ": " & ex.Message, "LoadChartTemplateForBuild")
        End Try

        ' This runs even when loading or capture failed, because that failure is only logged.
        ApplyTemplateQuirks(objMilestonesTemp)
    End Sub

    ''' <summary>
    ''' Returns True if any open form in the process is visible, not only wizard forms. An error
    ''' while walking the forms gives False.
    ''' </summary>
    Public Function IsAnyWizardFormVisible() As Boolean
        Try
            For Each f As Form In System.Windows.Forms.Application.OpenForms
                If f.Visible Then Return True
            Next
        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Collects the sheet row numbers covered by all selected areas. A HashSet merges overlapping
    ''' areas; for example, areas over rows 2 to 4 and row 10 give {2, 3, 4, 10}. It returns
    ''' Nothing, meaning no row filter, when there is no selection, when a single cell is selected,
    ''' on any error, or when no rows are found.
    ''' </summary>
    Public Function CaptureSelectedRows() As HashSet(Of Integer)
        Dim practicalselected As New HashSet(Of Integer)
        Try
            Dim objmsel = CommonExcelObject.Selection
            If objmsel Is Nothing Then Return Nothing
            ' A single area that spans several columns of one row still counts, and returns that
            ' row.
            If CInt(objmsel.Areas.Count) = 1 AndAlso CInt(objmsel.Rows.Count) <= 1 AndAlso CInt(objmsel.Columns.Count) <= 1 Then Return Nothing
            Dim theareas = objmsel.Areas
            For AreaCounter As Integer = 1 To theareas.Count
                Dim CurrentArea = theareas(AreaCounter)
                Dim startrow As Integer = CurrentArea.Row
                Dim rowcount As Integer = CurrentArea.Rows.Count
                For r = startrow To startrow + rowcount - 1
                    practicalselected.Add(r)
                Next
            Next AreaCounter
        Catch
            Return Nothing
        End Try
        If practicalselected.Count = 0 Then Return Nothing
        Return practicalselected
    End Function

    ''' <summary>
    ''' dataRow is zero-based within the current range. With no saved selection every row passes,
    ''' and any lookup error also lets the row through.
    ''' </summary>
    Public Function RowInSelectedRange(dataRow As Integer) As Boolean
        If mSelectedRows Is Nothing Then Return True
        Dim sheetRow As Integer
        Try
            Dim dr As Integer = dataRow + 1
            ' When the sheet cache is active, the one-based row is first mapped back to its source
            ' row, but only when it falls inside the cache.
            If mSheetCacheActive AndAlso mCacheSourceRow IsNot Nothing AndAlso dr >= 1 AndAlso dr <= mCacheRows Then dr = mCacheSourceRow(dr)
            ' Example: a range starting at sheet row 5 with dataRow 0 gives dr 1 and sheet row 5.
            sheetRow = CurrentRange.Row + dr - 1
        Catch
            Return True
        End Try
        Return mSelectedRows.Contains(sheetRow)
    End Function

    Public Function GetShowCreationReportPref() As Boolean
        ' Fixed at True, so the creation report is always wanted.
        Return True
    End Function

    ''' <summary>
    ''' Prefers the chart's current date, formatted as a short date in the current culture. If that
    ''' value is not a date but is not empty, it is returned unchanged. Otherwise a valid registry
    ''' status date is used, and an empty string if neither gives a value.
    ''' </summary>
    Public Function ChartStatusDateText() As String
        Try
            If Not objMilestonesTemp Is Nothing Then
                Dim timelinedate As String = Trim(CStr(objMilestonesTemp.getcurrentdate) & "")
                If IsDate(timelinedate) Then Return CDate(timelinedate).ToShortDateString()
                If Len(timelinedate) > 0 Then Return timelinedate
            End If
        Catch
        End Try
        Try
            Dim chartdate As String = Trim(Getregistrysetting("exstatusdate", "") & "")
            If IsDate(chartdate) Then Return CDate(chartdate).ToShortDateString()
        Catch
        End Try
        Return ""
    End Function

    Public Function BuildStandardCreationReport() As String
        Dim sb As New StringBuilder
        sb.AppendLine("CHART CREATION REPORT")
        sb.AppendLine("Chart type:  " & Trim(ptemplatename & ""))
        Dim statusdatetext As String = ChartStatusDateText()
        If Len(statusdatetext) > 0 Then sb.AppendLine("Schedule status date:  " & statusdatetext)
        sb.AppendLine(New String("-"c, 60))

        ' The counters are still printed after a cancel, so the notice explains that they are
        ' partial.
        If mBuildCancelled Then
            sb.AppendLine("*** This import was canceled by the user. ***")
            sb.AppendLine("The counts below reflect only the tasks processed before cancellation.")
            sb.AppendLine("")
        End If

        sb.AppendLine("Tasks added:    " & mStdDrawn)
        sb.AppendLine("Tasks skipped:  " & mStdSkipped)

        ' Shown only for at least 3 blank rows making up at least 20% of the rows placed; the
        ' check on rows placed being above zero comes first, so there is no division by zero.
        ' Example: 4 of 15 gives 26.67, rounded to 27, so it is shown; 3 of 16 gives 18.75,
        ' rounded to 19, so it is not.
        If mStdBlankRows >= 3 AndAlso mStdRowsPlaced > 0 AndAlso CInt(mStdBlankRows * 100 / mStdRowsPlaced) >= 20 Then
            sb.AppendLine("")
            sb.AppendLine("ROWS THAT SHOW NOTHING")
            sb.AppendLine("Rows with nothing on them:  " & mStdBlankRows & " of " & mStdRowsPlaced & "  (" & CInt(mStdBlankRows * 100 / mStdRowsPlaced) & "%)")
            sb.AppendLine("These rows got only blank symbols, with no bar between them, so they will look")
            sb.AppendLine("empty on the schedule. If that is not what you expected, try a different")
            sb.AppendLine("template -- a blank symbol at each END of a bar is normal and is not counted here.")
        End If

        ' A status column below 1 means no status field was picked. The unmatched-status note
        ' appears only when a field exists and some rows did not match.
        If mStdStatusColoredBarChart Then
            If mRagStatusCol < 1 Then
                sb.AppendLine("")
                sb.AppendLine("STATUS COLORED BAR CHART")
                sb.AppendLine("No status field was picked, so every bar was drawn from toolbox row 3.")
                sb.AppendLine("Pick the status field on the Chart Type page.")
            ElseIf mRagUnmatchedStatus > 0 Then
                sb.AppendLine("")
                sb.AppendLine("STATUS COLORED BAR CHART")
                sb.AppendLine("Rows whose status was blank or not recognized:  " & mRagUnmatchedStatus)
                sb.AppendLine("Recognized values are:  on schedule, behind, complete, future.")
                sb.AppendLine("Those rows were drawn from toolbox row 3, the same as ""on schedule"".")
            End If
        End If

        ' Applies only to the finish-status-coded milestone symbology when the percent-complete
        ' column is unmapped.
        If mStdSymbologyKey = "milestones-finishstatuscoded" AndAlso iPercentComplete < 1 Then
            sb.AppendLine("")
            sb.AppendLine("No percent complete field is mapped.")
            sb.AppendLine("This chart codes each finish date against the status date, and needs percent")
            sb.AppendLine("complete to tell a finished task from an overdue one. Without it every task")
            sb.AppendLine("whose finish has passed is drawn as complete, so nothing shows as overdue.")
            sb.AppendLine("Map a percent complete field on the main window and build again.")
        End If

        If mStdDrawn < 1 Then
            sb.AppendLine("")
            sb.AppendLine("Nothing was added -- check that the selected rows have task names.")
        End If

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The four lists are parallel: index i in each describes the same code. Clearing them all
    ''' together keeps them aligned for the next build.
    ''' </summary>
    Public Sub CodedReportReset()
        mCodedRptCodes.Clear()
        mCodedRptMatches.Clear()
        mCodedRptRow.Clear()
        mCodedRptItems.Clear()
    End Sub

    ''' <summary>
    ''' Adds one entry to each list, so all four keep the same length and shared indexes.
    ''' </summary>
    Public Sub CodedReportRecord(code As String, matches As Integer, rowUsed As Integer, itemsAdded As Integer)
        mCodedRptCodes.Add(code)
        mCodedRptMatches.Add(matches)
        mCodedRptRow.Add(rowUsed)
        mCodedRptItems.Add(itemsAdded)
    End Sub

End Module

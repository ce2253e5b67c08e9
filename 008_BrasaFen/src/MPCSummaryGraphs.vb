' Turns Microsoft Project tasks into symbols on a late-bound milestone chart object and tunes how
' those symbols look. PutOutTasksFinishDatesScattered walks the selected tasks, starts a
' ScatterLane at each outline level 1 task, collects ScatterDate records for the finish dates
' beneath it and passes the lanes to WriteScatterLanes. ScatterPaddedRange widens a first-to-last
' date span into a padded chart window, which ApplyScatterDateRange and ApplyPaddedDateRange push
' to the chart. The remaining routines set symbol size, lines per page, text placement, color and
' date position on rows already on the chart, and stamp the schedule with a comma-separated
' refresh tag. They share module fields and globals such as FNname, LinesPerPage and symtag, so
' each call leaves state that later calls may read.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop.MSProject.Constants
Imports BrasaFen.Commonmodule
Imports BrasaFen.CommonFunctions
Partial Module MPCSummaryGraphs

    ''' <summary>
    ''' These module-wide scratch fields are shared by the routines of this partial module.
    ''' symtextposnew is rewritten by each PutOutSymbolText or PutOutSymbolText2 call, and symtag by
    ''' each tag search in Setsymboldateshow and Setsymbolcolor, so their values reflect only the
    ''' latest call.
    ''' </summary>
    Dim TempFinishMinute As Integer
    Dim nchild As Integer
    Dim TempFinishHour As Integer
    Dim TSK As MSProject.Task
    Dim tempstartminute As Integer
    Dim tempstarthour As Integer
    Dim tempstart As String
    Dim numberofchildren As Integer
    Dim totalchildren As Integer
    Dim ndays As Integer
    Dim granularity As Integer
    Dim nrow As Integer
    Dim childrows As Integer
    Dim symboltype As Integer
    Dim tagstring As String
    Dim symtext As String
    Dim tag As String
    Public currentcolor As Integer
    Dim texttag As String
    Dim realnumberofchildren As Integer
    Dim symtextposnew As Integer
    Dim uniqueidstring As String
    Dim symtag As String
    Dim currentsymbol As Integer

    ''' <summary>
    ''' function to get the greatest finish for a task line. Returns the project start date when there are no symbols on the task line.
    ''' date is compared to the most recent so far
    ''' </summary>
    Function Getrowlastdate(rownumber As Integer, ObjMilestones As Object) As Date

        ' lastdate receives each symbol's date in turn, while earlydate holds the running answer,
        ' which starts at ProjectStartDate.
        Dim lastdate As Date
        Dim symbolsinline As Integer
        Dim symbolcount As Integer

        Dim earlydate As Date
        earlydate = ProjectStartDate

        Try
            With ObjMilestones
                ' The chart returns the symbol count as text, and SmartStringToInt turns it into
                ' an integer. With zero symbols the loop is skipped and the project start date is
                ' the result.
                symbolsinline = SmartStringToInt(.getnumberofsymbolsinline(rownumber), 1)
                If symbolsinline > 0 Then
                    For symbolcount = 1 To symbolsinline
                        lastdate = .getsymbolproperty(rownumber, symbolcount, "date")
                        ' DateDiff is negative when lastdate is later than earlydate, so only a
                        ' symbol beyond the current stored value moves it forward.
                        If DateDiff("d", lastdate, earlydate) < 0 Then
                            earlydate = lastdate
                            ' The stored value is the symbol date plus 20 days, so a later symbol
                            ' must fall after that padded date to replace it. Example: for symbols
                            ' on March 1 and March 15, the first gives March 21, and March 15 does
                            ' not beat that, so the result stays March 21.
                            earlydate = DateAdd("d", 20, lastdate) 'add extra days to fit in rest of symbol

                        End If
                    Next
                End If

            End With
        Catch ex As Exception

        End Try
        ' The Catch block swallows any error from the chart object, so the date reached before the
        ' error is what gets returned.
        Return earlydate

    End Function

    ''' <summary>
    ''' Estimates how many milestone rows a lane needs by counting, for each finish date, how many later dates
    ''' fall within that symbol's width. The result is kept between 1 and 4.
    ''' </summary>
    Public Function ScatterRowsForLane(dates As List(Of Date),
                                        chars As List(Of Integer),
                                        spanDays As Double) As Integer
        Try
            ' Fewer than two dates cannot overlap, and a span of zero or less would make every
            ' symbol width zero or negative, so one row is returned early.
            If dates Is Nothing OrElse dates.Count < 2 OrElse spanDays <= 0 Then Return 1
            Dim maxRowsNeeded = 1
            For i = 0 To dates.Count - 1
                ' A symbol's width in days is its character count times 0.011 of the span. The
                ' count is 10 when chars has no entry for that index, and never below 4. Example:
                ' 10 characters on a 365 day span gives 10 × 0.011 × 365 = 40.15 days.
                Dim symW = Math.Max(If(i < chars.Count, chars(i), 10), 4) * 0.011 * spanDays
                Dim rows = 1
                For j = 0 To dates.Count - 1
                    ' Only dates at or after date i are counted, so each date measures how many
                    ' other dates start inside its own width. A date equal to date i at another
                    ' index counts as well.
                    If j <> i AndAlso dates(j) >= dates(i) Then
                        If (dates(j) - dates(i)).TotalDays < symW Then rows += 1
                    End If
                Next
                ' maxRowsNeeded ends as the largest cluster counted from any single date.
                If rows > maxRowsNeeded Then maxRowsNeeded = rows
            Next
            ' Five clustered symbols fit per row, so the cluster size is divided by five, rounded
            ' up, then kept between 1 and 4. Example: a cluster of 7 gives Ceiling(1.4) = 2 rows,
            ' and a cluster of 23 gives 5, which is clamped to 4.
            Dim rowHeight = CInt(Math.Ceiling(maxRowsNeeded / 5.0))
            If rowHeight < 1 Then rowHeight = 1
            If rowHeight > 4 Then rowHeight = 4
            Return rowHeight
        Catch
            ' Any failure, such as a Nothing chars list reached at the Count check, falls back to
            ' a single row.
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' The milestone symbol for a finish date: complete, late against the status date, or on time.
    ''' </summary>
    Public Function StatusFinishSymbol(pct As Double, finish As Date, statusdate As Date) As Integer
        ' Completion is tested first, so a finished task dated before the status date still gets
        ' symbol 1.
        If pct >= 100 Then Return 1            ' completed
        ' A finish exactly on the status date is not earlier than it, so it counts as on time and
        ' gets 3.
        If finish < statusdate Then Return 5   ' late
        Return 3                               ' else not complete and on time
    End Function

    ''' <summary>
    ''' helper class for sorting. Each finish date has a symbol, uid, text and notes, as well as the percent complete
    ''' </summary>
    Public Class ScatterDate
        ''' <summary>
        ''' Finish is the only field with no default. Symbol starts at 3, the same on-time value
        ''' that StatusFinishSymbol returns.
        ''' </summary>
        Public Finish As Date
        Public Symbol As Integer = 3
        Public Uid As String = ""
        Public Text As String = ""
        Public Note As String = ""
        Public Percent As Double = 0
    End Class

    ''' <summary>
    ''' A lane corresponds to one level 1 parent. Lower level records are spread across the milestone row (or, if they cluster together,
    ''' across multiple rows)
    ''' </summary>
    Public Class ScatterLane
        ''' <summary>
        ''' Title comes from the name of the level 1 task, and Dates keeps tasks in the order the
        ''' selection is walked.
        ''' </summary>
        Public Title As String = ""
        Public Dates As New List(Of ScatterDate)
    End Class

    ''' <summary>
    ''' Checked by PutOutTasksFinishDatesScattered to decide whether to color-code each milestone symbol
    ''' by its finish-vs-status-date outcome (on time / late / complete).
    ''' </summary>
    Public mScatterStatusCoded As Boolean = False

    ''' <summary>
    ''' Both fields stay at the Date default unless something sets them, and ApplyScatterDateRange
    ''' treats that default as meaning there is no range.
    ''' </summary>
    Private mScatterFirst As Date = Nothing
    Private mScatterLast As Date = Nothing

    ''' <summary>
    ''' Collection happens in one pass over the tasks, so lane order follows task order. Each lane
    ''' gets only the tasks that come between its level 1 task and the next one.
    ''' </summary>
    Public Sub PutOutTasksFinishDatesScattered(ObjProject As MSProject.Project, ObjMilestones As Object)

        ' Step 1 - gather tasks organized by scatter lane (level 1 parent each lane)
        Dim lanes As New List(Of ScatterLane)

        Dim currentLane As ScatterLane = Nothing
        Dim taskCount As Integer = 0

        ' Get the tasks to write if they have not yet been retrieved.
        FNname = "PutOutTasksFinishDatesScattered"
        ' The task collection is reused when it is already filled. Otherwise it comes from the
        ' active selection, except for XML input, where no selection is read.
        If tasks Is Nothing And (Not bIsFileXML) Then
            tasks = ObjProject.Application.ActiveSelection.Tasks
        End If

        ' Today is the fallback as-of date. It is replaced by the project status date only when
        ' MDateChk accepts that date, and any conversion error keeps Today.
        Dim asOfDate As Date = Today
        Try
            If MDateChk(projectstatusdate, ObjMilestones) Then asOfDate = CDate(projectstatusdate)
        Catch ex As Exception
        End Try


        ' Divide up finish dates into lanes by their level 1 parent.
        For Each TSK As MSProject.Task In tasks

            Try
                If TSK Is Nothing Then GoTo nexttask
                ' A selection flag longer than three characters switches on TaskSelectFlag
                ' filtering, while shorter values let every task through.
                If Len(SelectionFlag) > 3 Then
                    If Not TaskSelectFlag(TSK) Then GoTo nexttask
                End If
                If TSK.Active = False Then GoTo nexttask 'ignore inactive tasks

                taskCount = taskCount + 1
                ' Every 25th counted task updates the status form, so large projects show progress
                ' without a refresh for each task.
                If taskCount Mod 25 = 0 Then Refreshstatusform("Scanning task: " & taskCount, ObjMilestones)

                ' Pressing escape leaves at once, so WriteScatterLanes is not called and nothing
                ' is written.
                If Checkforescapekey(ObjProject, ObjMilestones) Then Exit Sub
                Dim ol As Integer
                ol = SmarterC1INT(TSK.OutlineLevel)
                ' Tasks deeper than the user's outline level are dropped entirely.
                If ol > useroutlinelevel Then GoTo nexttask

                Dim isleaf As Boolean
                ' isleaf is True for tasks that have outline children and sit above the user's
                ' outline level, and those tasks are skipped below. Finish dates therefore come
                ' from tasks without children, or from tasks at exactly the chosen level.
                isleaf = ((SmarterC1INT(TSK.OutlineChildren.Count) > 0) _
                             AndAlso (ol < useroutlinelevel))

                ' Each level 0 or 1 task opens a new lane before its own finish is considered. So
                ' a level 1 task with no children, or one at a level 1 cut-off, also adds its own
                ' date to its lane.
                If ol <= 1 Then
                    currentLane = New ScatterLane
                    currentLane.Title = TSK.Name
                    lanes.Add(currentLane)
                End If

                ' Tasks met before the first level 1 task have no lane and are skipped.
                If currentLane Is Nothing OrElse isleaf Then GoTo nexttask

                Dim finStr As String
                ' The finish is read as a string and checked with SmarterIsDate, so a finish that
                ' does not read as a date is skipped instead of reaching CDate.
                finStr = TSK.Finish
                If Not SmarterIsDate(finStr) Then GoTo nexttask

                Dim sd As New ScatterDate
                sd.Finish = CDate(finStr)
                Try
                    sd.Percent = Smartstringtodouble(Format(TSK.PercentComplete, "0.00"))
                Catch e As Exception
                    sd.Percent = 0
                End Try

                ' With status coding on, the base symbol is chosen from percent complete and the
                ' as-of date; otherwise it is 3. IconSymbolForTask receives that base value and
                ' returns the symbol that is stored.
                sd.Symbol = IconSymbolForTask(TSK, If(mScatterStatusCoded, StatusFinishSymbol(sd.Percent, sd.Finish, asOfDate), 3), ObjProject, ObjMilestones)
                ' The value of the task field named by projectrefreshvariable is kept as the Uid
                ' for this symbol.
                sd.Uid = GetTaskValue(TSK, projectrefreshvariable, ObjProject, ObjMilestones)
                ' Label text is read only when a field is configured and the setting is not "none"
                ' in any letter case. The same rule guards the note field below.
                If Len(FinishSymbolTextLine1 & "") > 0 AndAlso LCase(FinishSymbolTextLine1) <> "none" Then
                    sd.Text = FormatSymbolText(GetTaskValue(TSK, FinishSymbolTextLine1, ObjProject, ObjMilestones), FinishSymbolTextLine1)
                End If
                If Len(FinishSymbolNoteField & "") > 0 AndAlso LCase(FinishSymbolNoteField) <> "none" Then
                    sd.Note = FormatSymbolText(GetTaskValue(TSK, FinishSymbolNoteField, ObjProject, ObjMilestones), FinishSymbolNoteField)
                End If

                Try
                    sd.Percent = Smartstringtodouble(Format(TSK.PercentComplete, "0.00"))
                Catch e As Exception
                    sd.Percent = 0
                End Try

                currentLane.Dates.Add(sd)

' The label sits inside the Try, so each GoTo nexttask jumps to the end of the Try body and the
' loop carries on. An exception in one task is logged, and the next task is still processed.
nexttask:
            Catch ex As Exception
                Logerrormessage("E1", "PutOutTasksFinishDatesScattered")
            End Try

        Next TSK

        ' All lanes, possibly none, are written in a single call after the scan.
        WriteScatterLanes(ObjMilestones, lanes)
    End Sub

    ''' <summary>
    ''' Pads the span to give the chart margins. Spans of at most 90 days get one week on each side,
    ''' and spans of at most a year get two weeks; both keep day precision.
    ''' </summary>
    Public Sub ScatterPaddedRange(ByVal first As Date, ByVal last As Date, ByRef rangeStart As Date, ByRef rangeEnd As Date)
        Dim spanDays As Integer = CInt(DateDiff(DateInterval.Day, first, last))
        If spanDays <= 90 Then                 ' <= 3 months, pad by 1 week
            rangeStart = first.AddDays(-7)
            rangeEnd = last.AddDays(7)
            Exit Sub
        ElseIf spanDays <= 365 Then             ' <= 1 year, pad by 2 weeks
            rangeStart = first.AddDays(-14)
            rangeEnd = last.AddDays(14)
            Exit Sub
        End If

        ' Longer spans snap to whole months. The padding is zero between one and two years, one
        ' month past two years, and three months past five years.
        Dim padMonths As Integer = 0
        If spanDays > 1825 Then
            padMonths = 3           ' > 5 years, pad by a quarter
        ElseIf spanDays > 730 Then
            padMonths = 1                 ' >2 years, pad by one month
        End If
        ' Example: January 10, 2020 to June 20, 2021 is 527 days, so padMonths is 0. The start is
        ' January 1, 2020, and the end is June 30, 2021, the last day of the finish month.
        rangeStart = New Date(first.Year, first.Month, 1).AddMonths(-padMonths)
        rangeEnd = New Date(last.Year, last.Month, 1).AddMonths(padMonths + 1).AddDays(-1)

        ' If snapping left less than a week of margin, one more month is added on that side.
        ' Example: a first date of January 3 snaps to January 1, only 2 days earlier, so the start
        ' moves back to December 1.
        If DateDiff(DateInterval.Day, rangeStart, first) < 7 Then rangeStart = rangeStart.AddMonths(-1)
        ' Here the end moves to the last day of the following month. Example: a last date of June
        ' 28 with an end of June 30 has only 2 days of margin, so the end becomes July 31.
        If DateDiff(DateInterval.Day, last, rangeEnd) < 7 Then rangeEnd = New Date(rangeEnd.Year, rangeEnd.Month, 1).AddMonths(2).AddDays(-1)

    End Sub


    Public Sub ApplyScatterDateRange(ByVal ObjMilestones)
        ' Comparing a Date with Nothing tests for the default Date value. Nothing is applied until
        ' a first date has been set and the last date is not before it.
        If mScatterFirst = Nothing OrElse mScatterLast < mScatterFirst Then Exit Sub

        Try
            Dim rangeStart, rangeEnd As Date
            ' The padded range replaces the chart's start and end dates, and refresh redraws the
            ' chart. Errors are logged and not rethrown.
            ScatterPaddedRange(mScatterFirst, mScatterLast,
                                        rangeStart, rangeEnd)
            ObjMilestones.setstartandenddates(rangeStart, rangeEnd)
            ObjMilestones.refresh()
        Catch ex As Exception
            Logerrormessage("E1", "ApplyScatterDateRange")
        End Try
    End Sub
    ''' <summary>
    ''' first and last are taken as Object so callers can pass values that may not be dates, and
    ''' each is checked with IsDate before conversion.
    ''' </summary>
    Public Sub ApplyPaddedDateRange(ByVal ObjMilestones As Object, ByVal first As Object, ByVal last As Object)
        Try
            'Don't override the user's user-set dates when REFRESHING a previously 
            ' generated custom view - only do padding for NEW scatter charts.
            If InStr(LCase(ProjectInterfaceType & ""), "refresh") > 0 Then Exit Sub
            If Not IsDate(first) OrElse Not IsDate(last) Then Exit Sub
            Dim firstdate As Date = CDate(first)
            Dim lastdate As Date = CDate(last)
            ' A span of zero or less gets no padding, and the chart dates are left alone.
            If lastdate <= firstdate Then Exit Sub
            Dim rangeStart, rangeEnd As Date
            ScatterPaddedRange(firstdate, lastdate, rangeStart, rangeEnd)
            ' Clear any user-assigned page-date overrides so applying the
            ' padded range isn't blocked by stale per-page end dates from
            ' an earlier UI editing session.
            Try
                ObjMilestones.ResetPageDateOverrides()
            Catch ex As Exception
                ' A failure to clear the overrides is only logged, and the padded range is still
                ' applied below.
                Logerrormessage("E2 page dates not cleared", "ApplyPaddedDateRange")
            End Try
            ObjMilestones.setstartandenddates(rangeStart, rangeEnd)
        Catch ex As Exception
            Logerrormessage("E1", "ApplyPaddedDateRange")
        End Try
    End Sub

    Public Sub Setsymbollevel(ByVal milesrow As Integer, ByVal symbolcount As Integer, ByVal symbollevel As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        ' Levels 1 to 11 are shifted down by one to the chart's zero-based vertical level, so 1
        ' becomes 0 and 11 becomes 10. Any other value, such as 0 or 12, is passed through
        ' unchanged.
        Select Case symbollevel
            Case 1 : symbollevel = 0
            Case 2 : symbollevel = 1
            Case 3 : symbollevel = 2
            Case 4 : symbollevel = 3
            Case 5 : symbollevel = 4
            Case 6 : symbollevel = 5
            Case 7 : symbollevel = 6
            Case 8 : symbollevel = 7
            Case 9 : symbollevel = 8
            Case 10 : symbollevel = 9
            Case 11 : symbollevel = 10
        End Select
        With ObjMilestones
            .Setsymbolproperty(milesrow, symbolcount, "verticallevel", symbollevel)
        End With

    End Sub

    ''' <summary>
    ''' Shrinks every symbol on the chart to 0.7, then works out how many lines fit the schedule
    ''' height at the given row height. rowheight is ByRef, so a caller that passes zero or less
    ''' gets back 0.5.
    ''' </summary>
    Public Sub Dosymbolsizeslppanddates(ByRef rowheight As Double, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim maxsymbolcount As Integer
        Dim nrows As Integer
        Dim i As Integer
        Dim j As Integer
        Dim symbolsontask As Integer
        Dim schedheight As Double
        Dim newlinesperpage As Integer
        With ObjMilestones
            FNname = "dosymbolsizeslppanddates"
            ' Page 1 is made current and links are shown before the symbols are sized.
            .setcurrentpage(1)
            .SetShowLinks("On")
            nrows = SmartStringToInt(.getnumberoflines(), 1)
            If nrows > 0 Then
                For i = 1 To nrows
                    symbolsontask = SmartStringToInt(.getnumberofsymbolsinline(i), 1)
                    If symbolsontask > 0 Then
                        For j = 1 To symbolsontask
                            .setsymbolproperty(i, j, "SymbolSize", 0.7)       'was 1.0
                        Next
                    End If
                Next
            End If
            schedheight = Smartstringtodouble(.getscheduleheight())
            If rowheight <= 0.0 Then rowheight = 0.5
            ' Example: a schedule height of 7.5 with a row height of 0.5 gives 15 lines per page.
            newlinesperpage = SmarterC1INT(schedheight / rowheight)
            If WhichMain = "customtemplate" Then GoTo skip69
            ' The chart receives the previous LinesPerPage value before the global is replaced, so
            ' this order matters. Custom templates skip this call and keep the chart's own
            ' setting, while the global still takes the new count.
            .setlinesperpage(LinesPerPage)              ' return it to it's proper value for actual charting
skip69:
            LinesPerPage = newlinesperpage
            .setglobalsymbolsize(0.5)
            maxsymbolcount = SmartStringToInt(.getnumberoflines(), 1)
        End With
    End Sub

    ''' <summary>
    ''' Runs the same sizing and lines-per-page steps as Dosymbolsizeslppanddates, except that links
    ''' are turned off for scatter charts.
    ''' </summary>
    Public Sub DosymbolsizeslppanddatesScatter(ByRef rowheight As Double, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim nrows As Integer
        Dim i As Integer
        Dim j As Integer
        Dim symbolsontask As Integer
        Dim schedheight As Double
        Dim newlinesperpage As Integer
        With ObjMilestones
            FNname = "dosymbolsizeslppanddatesScatter"
            .setcurrentpage(1)
            .SetShowLinks("off")
            nrows = SmartStringToInt(.getnumberoflines(), 1)
            If nrows > 0 Then
                For i = 1 To nrows
                    symbolsontask = SmartStringToInt(.getnumberofsymbolsinline(i), 1)
                    If symbolsontask > 0 Then
                        For j = 1 To symbolsontask
                            .setsymbolproperty(i, j, "SymbolSize", 0.7)       'was 1.0
                        Next
                    End If
                Next
            End If
            schedheight = Smartstringtodouble(.getscheduleheight())
            If rowheight <= 0.0 Then rowheight = 0.5
            newlinesperpage = SmarterC1INT(schedheight / rowheight)
            If WhichMain = "customtemplate" Then GoTo skip69
            .setlinesperpage(LinesPerPage)              ' return it to it's proper value for actual charting
skip69:
            LinesPerPage = newlinesperpage
            .setglobalsymbolsize(0.5)
        End With
    End Sub


    ''' <summary>
    ''' Places text on the last symbol of a row. symbolsontaskline is overwritten with the row's
    ''' symbol count, and because it is ByRef the caller sees that count afterwards.
    ''' </summary>
    Public Sub PutOutSymbolText(ByRef milesrow As Integer, ByRef symbolsontaskline As Integer, ByRef symtext As String, ByRef symtextpos As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object, Optional ByVal keepSymbol As Boolean = False)
        'puts out the symbol text according to symtextpos.
        Dim Objmilestones2 As Object    'the milestones object
        FNname = "putoutSymbolText"
        Objmilestones2 = ObjMilestones
        errortext = "start"
        symtextposnew = symtextpos

        ' When ShowUniqueIDOnsummary2 is 0, the six positions collapse to two: odd positions
        ' become 2 and even positions become 1. Any other value is kept as is.
        If ShowUniqueIDOnsummary2 = 0 Then
            Select Case symtextpos
                Case 1 : symtextposnew = 2
                Case 2 : symtextposnew = 1
                Case 3 : symtextposnew = 2
                Case 4 : symtextposnew = 1
                Case 5 : symtextposnew = 2
                Case 6 : symtextposnew = 1
            End Select
        End If


        Try
            With Objmilestones2
                symbolsontaskline = SmartStringToInt(.getnumberofsymbolsinline(milesrow), 1)
                Select Case symtextposnew
                    Case 1
                        TimelineChildShape(ObjMilestones, milesrow, symbolsontaskline, 2, keepSymbol)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "", 3)
                    Case 2
                        TimelineChildShape(ObjMilestones, milesrow, symbolsontaskline, 1, keepSymbol)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                    Case 3
                        TimelineChildShape(ObjMilestones, milesrow, symbolsontaskline, 2, keepSymbol)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 2)       'middle 
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 3)
                    Case 4
                        TimelineChildShape(ObjMilestones, milesrow, symbolsontaskline, 1, keepSymbol)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 2)       'middle 
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "  ", 3)
                    Case 5
                        TimelineChildShape(ObjMilestones, milesrow, symbolsontaskline, 2, keepSymbol)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 2)       'middle 
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 3)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                    Case 6
                        TimelineChildShape(ObjMilestones, milesrow, symbolsontaskline, 1, keepSymbol)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 2)       'middle 
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 3)       'third line (right)
                End Select
            End With
        Catch ex As Exception
            Logerrormessage("E1", "putoutSymbolText")
        End Try
        Objmilestones2 = Nothing        'dispense with the object
    End Sub

    ''' <summary>
    ''' When keepSymbol is False the shape is simply set; when it is True the existing shape is left
    ''' alone.
    ''' </summary>
    Private Sub TimelineChildShape(ObjMilestones As Object, row As Integer, n As Integer, shape As Integer, keepSymbol As Boolean)
        If Not keepSymbol Then
            ObjMilestones.setsymbolproperty(row, n, "SymbolType", shape)
            Exit Sub
        End If

        ' On refresh keep the symbol shape already set, but carry the template's
        ' current vertical level for that shape over onto the kept symbol.
        If FixedUpText(ptemplatename & "") <> "birdsonthewire" Then
            ' For templates other than birdsonthewire, the kept symbol takes the vertical level
            ' that the toolbox symbol of that shape currently has. A Nothing value or any error
            ' leaves the level unchanged.
            Try
                Dim currentY = ObjMilestones.GetToolboxSymbolProperty(shape, "VerticalLevel")
                If currentY IsNot Nothing Then ObjMilestones.setsymbolproperty(row, n, "VerticalLevel", currentY)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles start and end symbols, choosing shape, vertical level and text position from how
    ''' many symbols the row now holds, not from symtextpos.
    ''' </summary>
    Public Sub PutOutSymbolText2(ByRef milesrow As Integer, ByRef symbolsontaskline As Integer, ByRef symtext As String, ByRef symtextpos As Integer, ByRef startoffset As Integer, ByRef endoffset As Integer, ByRef totalspan As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        'puts out the symbol text according to symtextpos. used for start and end symbols
        Dim Objmilestones2 As Object    'the milestones object
        Objmilestones2 = ObjMilestones
        FNname = "putoutSymbolText2"
        errortext = "start"
        symtextposnew = symtextpos

        Dim tenthofspan As Integer
        ' tenthofspan marks the part of the span treated as near an edge. Example: a totalspan of
        ' 200 gives 20, so a startoffset of 15 counts as near the start.
        tenthofspan = SmarterC1INT(totalspan / 10)

        Try
            With Objmilestones2
                symbolsontaskline = SmartStringToInt(.getnumberofsymbolsinline(milesrow), 1)
                ' Symbols past the seventh get the case 7 settings.
                Dim symbolcase As Integer = symbolsontaskline
                If symbolcase > 7 Then symbolcase = 7

                ' Cases 1 to 7 stagger successive symbols across vertical levels 2, 1, 0, 2, 1, 0,
                ' 2 so neighbouring text does not stack. Cases 1 to 4 check startoffset and move
                ' text to above left near the start. Cases 5 to 7 check endoffset and move text to
                ' the right, or below right, near the end.
                Select Case symbolcase 'only 7 symbols now instead of the original 12
                    Case 1
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "verticallevel", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 5) 'below left

                        ' When totalspan is zero or less the edge check is skipped and the default
                        ' text position stays.
                        If totalspan > 0 Then
                            If startoffset < tenthofspan Then
                                .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 7) 'above left
                            End If
                        End If
                    Case 2
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "verticallevel", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 4) 'right
                        If totalspan > 0 Then
                            If startoffset < tenthofspan Then
                                .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 7) 'above left (extended to override preceeding symbols like diamonds)
                            End If
                        End If
                    Case 3
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "verticallevel", 0)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 4) 'right
                        If totalspan > 0 Then
                            If startoffset < tenthofspan Then
                                .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 7) 'above left
                            End If
                        End If
                    Case 4
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "verticallevel", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 9) 'below right
                        If totalspan > 0 Then
                            If startoffset < tenthofspan Then
                                .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 7) 'above left
                            End If
                        End If
                    Case 5
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "verticallevel", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 7) 'above left
                        If totalspan > 0 Then
                            If endoffset < tenthofspan Then
                                .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 4) 'right
                            End If
                        End If
                    Case 6
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "verticallevel", 0)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 7) 'above left
                        If totalspan > 0 Then
                            If endoffset < tenthofspan Then
                                .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 9) 'below right
                            End If
                        End If
                    Case 7
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "verticallevel", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 7) 'above left
                        If totalspan > 0 Then
                            If endoffset < tenthofspan Then
                                .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 4) 'right
                            End If
                        End If
                    Case 8
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "verticallevel", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 5) 'below left
                        If totalspan > 0 Then
                            If startoffset < tenthofspan Then
                                .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 3)
                            End If
                        End If
                    Case 9
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "verticallevel", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 3)
                        If totalspan > 0 Then
                            If startoffset < tenthofspan Then
                                .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 7) 'above left
                            End If
                        End If
                    Case 10
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "verticallevel", 0)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 4) 'right
                        If totalspan > 0 Then
                            If startoffset < tenthofspan Then
                                .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 7) 'above left
                            End If
                        End If
                    Case 11
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "verticallevel", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 4) 'right
                        If totalspan > 0 Then
                            If startoffset < tenthofspan Then
                                .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 7) 'above left
                            End If
                        End If
                    Case 12
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "verticallevel", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)       '1st line (left)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 7) 'above left
                        If totalspan > 0 Then
                            If endoffset < tenthofspan Then
                                .setsymbolproperty(milesrow, symbolsontaskline, "SymbolTextposition", 4) 'right
                            End If
                        End If
                End Select
            End With
        Catch ex As Exception
            Logerrormessage("E1", "putoutSymbolText2")
        End Try
        Objmilestones2 = Nothing        'dispense with the object
    End Sub

    ''' <summary>
    ''' Finds the first symbol on row nrow whose SymbolTag equals tag, then moves its date to the
    ''' note position and its text to the left, centred on the symbol. Later symbols with the same
    ''' tag are left unchanged.
    ''' </summary>
    Public Sub Setsymboldateshow(ByRef nrow As Integer, ByRef tag As String, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
    'sets the symbol date show flag appropriately for the tag specified. nrow is the table line number of the symbol
        Logthis("1 - set symbol date show" & symtext, "setsymboldateshow", ObjMilestones)

        Dim Objmilestones2 As Object    'the milestones object
        Dim totalsymbolcount As Integer
        Dim symbolcount As Integer
        Objmilestones2 = ObjMilestones
        ' An empty tag would match nothing, so the routine returns without touching the chart.
        If tag = "" Then GoTo skip1
        FNname = "setsymboldateshow"
        With Objmilestones2
            totalsymbolcount = SmartStringToInt(.getnumberofsymbolsinline(nrow), 1)
            ' A row with no symbols skips the search.
            If totalsymbolcount < 1 Then GoTo skip2
            For symbolcount = 1 To totalsymbolcount
                symtag = .getsymbolproperty(nrow, symbolcount, "SymbolTag")
                If symtag = tag Then ' we've found it! (about time!)
                    .setsymbolproperty(nrow, symbolcount, "symboldateposition", 3) 'sets it to note position
                    .setsymbolproperty(nrow, symbolcount, "SymbolTextposition", 2) 'sets it to left position aligned to the symbol center
                    Exit For
                End If

            Next symbolcount
        End With
skip2:
skip1:
        Objmilestones2 = Nothing        'dispense with this object

    End Sub

    ''' <summary>
    ''' Colors the first symbol on row nrow that has a matching tag and a SymbolType above 2. Tagged
    ''' symbols of type 1 or 2 are passed over, and the search goes on to the next match.
    ''' </summary>
    Public Sub Setsymbolcolor(ByRef nrow As Integer, ByRef tag As String, ByRef SymbolColor As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        ' sets the color of the symbol to the color passed to the function (current color constant) according to the SymbolTag passed to this funciton
        'nrow is the table line number of the symbol
        Dim Objmilestones2 As Object    'the milestones object
        Dim totalsymbolcount As Integer
        Dim Symbolcount As Integer
        Dim currentsymboltype As Short
        Objmilestones2 = ObjMilestones

        Logthis("1 - set symbol date show" & symtext, "setsymbolcolor", ObjMilestones)
        FNname = "setsymbolcolor"

        ' An empty tag returns straight away, leaving every symbol's color as it was.
        If tag = "" Then GoTo skip1
        With Objmilestones2
            totalsymbolcount = SmartStringToInt(.getnumberofsymbolsinline(nrow), 1)
            If totalsymbolcount < 1 Then GoTo skip2
            For Symbolcount = 1 To totalsymbolcount
                symtag = .getsymbolproperty(nrow, Symbolcount, "SymbolTag")
                If symtag = tag Then ' we've found it! (about time!)
                    ' SymbolType is read into a Short, so the comparison below uses the chart's
                    ' numeric type code.
                    currentsymboltype = .getsymbolproperty(nrow, Symbolcount, "SymbolType")
                    If currentsymboltype > 2 Then 'for symbol tags, only color symbol if it's not a bar
                        .setsymbolproperty(nrow, Symbolcount, "SymbolColor", SymbolColor)
                        Exit For
                    End If
                End If
            Next Symbolcount
        End With
skip2:
skip1:
        Objmilestones2 = Nothing        'dispense with this object

    End Sub


    ''' <summary>
    ''' Writes one comma-separated tag to both the schedule tag and the expanded schedule tag, with
    ''' Refreshable as its first field.
    ''' </summary>
    Public Sub Tagthescheduledynamicrollup(ByVal ObjMilestones As Object, ByVal WizMajortypestring As String, ByVal WizPtemplatename As String, ByVal WizMsprojectversion As Integer, ByVal WizProjectrefreshvariable As String)
    'tags the schedule with tags
        Dim tagstring As String
        ' These locals shadow the module fields of the same names and are not assigned here, so
        ' the tag carries 0 in both count positions.
        Dim nchild As Integer
        Dim numberofchildren As Integer
        Dim Objmilestones2 As Object    'the milestones object
        Objmilestones2 = ObjMilestones
        FNname = "tagthescheduledynamicrollup"
        ' The fields are, in order: the word Refreshable, the two counts, major type, template
        ' name, Project version, the dynamic rollup code field and the refresh variable name. Str
        ' puts a leading space before non-negative numbers, and Trim removes it.
        tagstring = "Refreshable," & Trim(Str(nchild)) & "," & Trim(Str(numberofchildren)) & "," & Trim(WizMajortypestring) & "," & Trim(WizPtemplatename) & "," & Trim(Str(WizMsprojectversion)) & "," & Trim(MPCCodedFunctions.CodeFieldforDynamicRollup) & "," & Trim(WizProjectrefreshvariable)
        With Objmilestones2
            .setscheduletag(tagstring)
            .setexpandedscheduletag(tagstring)
        End With
        Objmilestones2 = Nothing        'dispense with this object
    End Sub

End Module

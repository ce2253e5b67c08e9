Imports System.IO
Imports Xunit

''' <summary>The jobs, each run from the program's start: the wizard windows are clicked through and the
''' result is read from the chart the chart host stand-in saved, or from the store's .ics files.</summary>
Public Class JobTests

    ''' <summary>
    ''' These are the settings every import job starts from: import mode, the sys folder beside the
    ''' test assembly, folder index 1, and a range of January 1 to March 31, 2015, which leaves out
    ''' items dated 2014.
    ''' </summary>
    Private Shared Sub ImportSettings(ByVal h As TestHome)
        h.Settings("Outlookinterfacetype") = "import"
        h.Settings("sysfolder") = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sys") & "/"
        h.Settings("outlookselectedindex") = "1"
        h.Settings("olScheduleStartDate") = "2015-01-01"
        h.Settings("olScheduleFinishDate") = "2015-03-31"
    End Sub

    Private Shared Function Chart(ByVal h As TestHome) As SavedChart
        Return New SavedChart(Path.Combine(h.Home, "milestones-charts", "chart1.mlr"))
    End Function

    <Fact>
    Public Sub CalendarItemsBecomeAMilestoneChart()
        Using h As New TestHome()
            ' Kickoff repeats weekly twice, giving rows on 1/12 and 1/19. Last year falls before
            ' the range and is dropped. The all-day Workshop spans several days, so its row gets a
            ' start and an end symbol.
            h.Folder("Calendar",
                     TestHome.Appt("Kickoff", "20150112T090000", "20150112T100000", "LOCATION:Room 1" & vbCrLf & "RRULE:FREQ=WEEKLY;COUNT=2" & vbCrLf),
                     TestHome.Appt("Last year", "20141201T090000", "20141201T100000"),
                     TestHome.Appt("Workshop", "20150203", "20150206"))
            ImportSettings(h)
            ' Column 2 as frmChooseColumns shows it; it saves it again for the import to read.
            h.Settings("olCalendarColumn2") = "Location"
            h.Settings("olCalendarColumn3") = "Organizer"
            Using run As New ProgramRun(h)
                run.Click("To Do List", "Up Up") ' the chart type: Milestone Chart
                run.Click("Next >")
                run.WaitFor("Outlook to Milestones wizard - choose fields for columns")
                ' The count is 2 because the editable combo box shows as two windows named
                ' Organizer, so WaitFor waits for both before the click and the Down key.
                run.Click("Organizer", "Down", 2) ' column 3: the list's next field, Recurring
                run.Click("Next >")
                run.WaitFor("Outlook to Milestones wizard - choose text and notes")
                run.Click("Finish")
                run.WaitForEnd()
            End Using
            Dim c = Chart(h)
            Assert.Equal("Kickoff:1/12|Kickoff:1/19|Workshop:2/3,2/6", c.SymbolDates())
            ' Row 1 is the first Kickoff, with Room 1 as its location and True in the recurring
            ' column. Row 3 is Workshop, which does not recur.
            Assert.Equal("Room 1|True|False", c.Cells(1)(2) & "|" & c.Cells(1)(3) & "|" & c.Cells(3)(3))
        End Using
    End Sub

    ''' <summary>Day-first dates and no finish date saved yet: the wizard opens on its default range, to
    ''' the end of 2015, and imports what falls in it.</summary>
    <Fact>
    Public Sub TheDefaultRangeOpensWithDayFirstDates()
        Using h As New TestHome()
            h.Folder("Calendar", TestHome.Appt("Review", "20150610T090000", "20150610T100000"))
            ImportSettings(h)
            ' With no finish date saved, the wizard uses its default range. Review on June 10 lies
            ' past the usual March 31 end, so importing it shows that the default, to the end of
            ' 2015, was applied.
            h.Settings.Remove("olScheduleFinishDate")
            ' en_GB makes the program's culture read and write dates day first.
            Using run As New ProgramRun(h, "en_GB.UTF-8")
                run.Click("To Do List", "Up Up") ' the chart type: Milestone Chart
                run.Click("Next >")
                run.WaitFor("Outlook to Milestones wizard - choose fields for columns")
                run.Click("Next >")
                run.WaitFor("Outlook to Milestones wizard - choose text and notes")
                run.Click("Finish")
                run.WaitForEnd()
            End Using
            Assert.Equal("Review", Chart(h).Cells(1)(1))
        End Using
    End Sub

    <Fact>
    Public Sub TasksBecomeAGanttChartWithFolderOutline()
        Using h As New TestHome()
            ' A task out of the date range is dropped: the last before a subfolder and the last of all.
            h.Folder("Tasks", TestHome.Todo("Write plan", "20150105", "20150120", 100), TestHome.Todo("Old", "20140105", "20140120", 40))
            h.Folder("Tasks/Project A", TestHome.Todo("Build", "20150201", "20150228", 20), TestHome.Todo("Older", "20140201", "20140228", 30))
            ImportSettings(h)
            h.Settings("olTaskColumn2") = "Due Date"
            Using run As New ProgramRun(h)
                run.Click("To Do List", "Up Up Up Up") ' the chart type: Basic Gantt Chart
                run.Click("Next >")
                run.WaitFor("Outlook to Milestones wizard - choose fields for columns")
                run.Click("Next >")
                run.WaitFor("Outlook to Milestones wizard - choose text and notes")
                run.Click("Finish")
                run.WaitForEnd()
            End Using
            Dim c = Chart(h)
            ' Each folder gets a heading row at its own level and its tasks one level deeper:
            ' Tasks at 1, Write plan at 2, Project A at 2 and Build at 3. Old and Older, from
            ' 2014, leave no row.
            Assert.Equal("Tasks:1|Write plan:2|Project A:2|Build:3", c.Outline())
            ' Heading rows carry no symbols, and each task row has a start symbol and a due-date
            ' symbol.
            Assert.Equal("Tasks:|Write plan:1/5,1/20|Project A:|Build:2/1,2/28", c.SymbolDates())
            ' The cells of heading row 3 joined together give just Project A, so its other cells
            ' hold nothing.
            Assert.Equal("Project A", String.Concat(c.Cells(3).Values))
        End Using
    End Sub

    ''' <summary>Mode 0 exports a task a row (its first to last date), 1 a task a symbol, 2 a task a
    ''' symbol or linked pair of symbols.</summary>
    <Theory>
    <InlineData(0, "Design:20150105-20150120|Review:20150210-20150210")>
    <InlineData(1, "Design Start:20150105-20150105|Design End:20150120-20150120|Review Sign-off:20150210-20150210")>
    <InlineData(2, "Design Start:20150105-20150120|Review Sign-off:20150210-20150210")>
    Public Sub AChartIsExportedAsTasks(ByVal mode As Integer, ByVal expected As String)
        Using h As New TestHome()
            h.Folder("Tasks")
            h.Folder("Tasks/Project A")
            Dim chartFile = Path.Combine(h.Home, "export.mlr")
            File.WriteAllLines(chartFile, {"# chart host stand-in chart" & vbTab & chartFile,
                "line" & vbTab & "1", "cell" & vbTab & "1" & vbTab & "1" & vbTab & "Design",
                "symbol" & vbTab & "1" & vbTab & "1", "symbolprop" & vbTab & "1" & vbTab & "1" & vbTab & "Date" & vbTab & "1/5/2015",
                "symbolprop" & vbTab & "1" & vbTab & "1" & vbTab & "SymbolText" & vbTab & "Start",
                "symbolprop" & vbTab & "1" & vbTab & "1" & vbTab & "HorizontalConnection" & vbTab & "2",
                "symbol" & vbTab & "1" & vbTab & "2", "symbolprop" & vbTab & "1" & vbTab & "2" & vbTab & "Date" & vbTab & "1/20/2015",
                "symbolprop" & vbTab & "1" & vbTab & "2" & vbTab & "SymbolText" & vbTab & "End",
                "line" & vbTab & "2", "cell" & vbTab & "2" & vbTab & "1" & vbTab & "Review",
                "symbol" & vbTab & "2" & vbTab & "1", "symbolprop" & vbTab & "2" & vbTab & "1" & vbTab & "Date" & vbTab & "2/10/2015",
                "symbolprop" & vbTab & "2" & vbTab & "1" & vbTab & "SymbolText" & vbTab & "Sign-off"})
            ' Export mode reads the chart named in olMilestonesFileName and takes the task layout
            ' from iTaskDisplay.
            h.Settings("Outlookinterfacetype") = "export"
            h.Settings("olMilestonesFileName") = chartFile
            h.Settings("iTaskDisplay") = CStr(mode)
            h.Settings("outlookselectedindex") = "1"
            Using run As New ProgramRun(h)
                ' The folder box: the second task folder.
                run.Click("Tasks  ( Personal Folders )", "Down Down")
                run.Click("Finish")
                run.WaitForEnd()
            End Using
            ' Each VTODO the export wrote is read as its summary, start and due date. Singleline
            ' lets .*? skip the lines between SUMMARY and DTSTART.
            Dim tasks = Text.RegularExpressions.Regex.Matches(h.FolderText("Tasks/Project A"), "SUMMARY:(.*?)\r\n.*?DTSTART;VALUE=DATE:(\d+)\r\nDUE;VALUE=DATE:(\d+)", Text.RegularExpressions.RegexOptions.Singleline)
            Assert.Equal(expected, String.Join("|", tasks.Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value & ":" & m.Groups(2).Value & "-" & m.Groups(3).Value)))
        End Using
    End Sub

    ''' <summary>The subject column saved on an earlier run is used when none is picked in the window.</summary>
    <Fact>
    Public Sub TheSavedSubjectColumnIsKept()
        Using h As New TestHome()
            h.Folder("Tasks")
            h.Folder("Tasks/Project A")
            Dim chartFile = Path.Combine(h.Home, "export.mlr")
            File.WriteAllLines(chartFile, {"# chart host stand-in chart" & vbTab & chartFile,
                "line" & vbTab & "1", "cell" & vbTab & "1" & vbTab & "1" & vbTab & "Design", "cell" & vbTab & "1" & vbTab & "2" & vbTab & "Design work",
                "symbol" & vbTab & "1" & vbTab & "1", "symbolprop" & vbTab & "1" & vbTab & "1" & vbTab & "Date" & vbTab & "1/5/2015"})
            h.Settings("Outlookinterfacetype") = "export"
            h.Settings("olMilestonesFileName") = chartFile
            h.Settings("iTaskDisplay") = "0"
            h.Settings("outlookselectedindex") = "1"
            ' With column 2 saved as the export column, the task takes its summary from cell 2,
            ' Design work, and not from cell 1, Design.
            h.Settings("OutlookExportColumn") = "2"
            Using run As New ProgramRun(h)
                run.Click("Tasks  ( Personal Folders )", "Down Down")
                run.Click("Finish")
                run.WaitForEnd()
            End Using
            Assert.Matches("SUMMARY:Design work\r\n", h.FolderText("Tasks/Project A"))
        End Using
    End Sub

    ''' <summary>Mode 2: a symbol linked to a lower-numbered symbol that was already exported alone is
    ''' exported alone too, not again in a pair.</summary>
    <Fact>
    Public Sub ALinkToAnExportedSymbolMakesNoSecondTask()
        Using h As New TestHome()
            h.Folder("Tasks")
            h.Folder("Tasks/Project A")
            Dim chartFile = Path.Combine(h.Home, "export.mlr")
            ' Symbol 2's HorizontalConnection 1 ties it to symbol 1, which has no link of its own
            ' and so is exported alone first. Symbol 2 then also goes out alone, so the result is
            ' two one-day tasks.
            File.WriteAllLines(chartFile, {"# chart host stand-in chart" & vbTab & chartFile,
                "line" & vbTab & "1", "cell" & vbTab & "1" & vbTab & "1" & vbTab & "Design",
                "symbol" & vbTab & "1" & vbTab & "1", "symbolprop" & vbTab & "1" & vbTab & "1" & vbTab & "Date" & vbTab & "1/5/2015",
                "symbolprop" & vbTab & "1" & vbTab & "1" & vbTab & "SymbolText" & vbTab & "Start",
                "symbol" & vbTab & "1" & vbTab & "2", "symbolprop" & vbTab & "1" & vbTab & "2" & vbTab & "Date" & vbTab & "1/20/2015",
                "symbolprop" & vbTab & "1" & vbTab & "2" & vbTab & "SymbolText" & vbTab & "End",
                "symbolprop" & vbTab & "1" & vbTab & "2" & vbTab & "HorizontalConnection" & vbTab & "1"})
            h.Settings("Outlookinterfacetype") = "export"
            h.Settings("olMilestonesFileName") = chartFile
            ' Mode 2 is the mode that pairs linked symbols, so this is where a second task could
            ' arise.
            h.Settings("iTaskDisplay") = "2"
            h.Settings("outlookselectedindex") = "1"
            Using run As New ProgramRun(h)
                run.Click("Tasks  ( Personal Folders )", "Down Down")
                run.Click("Finish")
                run.WaitForEnd()
            End Using
            Dim tasks = Text.RegularExpressions.Regex.Matches(h.FolderText("Tasks/Project A"), "SUMMARY:(.*?)\r\n.*?DTSTART;VALUE=DATE:(\d+)\r\nDUE;VALUE=DATE:(\d+)", Text.RegularExpressions.RegexOptions.Singleline)
            Assert.Equal("Design Start:20150105-20150105|Design End:20150120-20150120", String.Join("|", tasks.Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value & ":" & m.Groups(2).Value & "-" & m.Groups(3).Value)))
        End Using
    End Sub
End Class

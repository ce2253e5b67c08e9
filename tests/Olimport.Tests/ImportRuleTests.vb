Imports System.IO
Imports olimport
Imports Xunit

''' <summary>The import routines that the jobs run, on a store of .ics files and a fresh chart, opened as
''' olimportsetup opens them.</summary>
Public Class ImportRuleTests
    Implements IDisposable

    Private ReadOnly h As New TestHome()

    Public Sub New()
        Environment.SetEnvironmentVariable("OUTLOOK_STORE", Path.Combine(h.Home, "outlook"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("OUTLOOK_STORE", Nothing)
        h.Dispose()
    End Sub

    ''' <summary>Outlook and a new chart as Getoutlookobjects gets them, and the folder the wizard lists at index.</summary>
    Private Shared Sub PickFolder(ByVal index As Integer)
        Outlookimportoption = "import"
        milestonesobject = Nothing
        Getoutlookobjects()
        CurrentFolderType = 0
        BuildTheFolderList()
        pickedfolder = OutlookFolderList(index)
    End Sub

    ''' <summary>Each chart line as "label:symbol dates" (label: cell 1, else the first symbol's text), from line first.</summary>
    Private Shared Function ChartLines(Optional ByVal withLevels As Boolean = False, Optional ByVal first As Integer = 1) As String
        Dim mo = milestonesobject
        Dim rows As New List(Of String)
        For n = first To CInt(mo.getnumberoflines())
            Dim label As String = mo.getcelltext(n, 1)
            If label = "" Then label = mo.getsymbolproperty(n, 1, "SymbolText")
            If withLevels Then
                rows.Add(label & ":" & CStr(mo.getoutlinelevelstring(n)))
            Else
                Dim dates = Enumerable.Range(1, CInt(mo.GetNumberOfSymbolsInLine(n))).Select(Function(i) CDate(mo.getsymbolproperty(n, i, "date")).ToString("M/d"))
                rows.Add(label & ":" & String.Join(",", dates))
            End If
        Next
        Return String.Join("|", rows)
    End Function

    ''' <summary>Find takes the appointments whose start lies in the range, both ends included (the end at
    ''' midnight), in start order, with each occurrence of a recurring one; 2+ days give a bar.</summary>
    <Fact>
    Public Sub CalendarImportTakesItemsStartingInTheRange()
        h.Folder("Calendar",
                 TestHome.Appt("Before", "20150111T230000", "20150111T233000"),
                 TestHome.Appt("Weekly", "20150223T100000", "20150223T110000", "RRULE:FREQ=WEEKLY;COUNT=4" & vbCrLf),
                 TestHome.Appt("Last day", "20150309T000000", "20150309T003000"),
                 TestHome.Appt("First day", "20150112T000000", "20150112T010000"),
                 TestHome.Appt("Workshop", "20150203", "20150206"))
        PickFolder(1)
        ScheduleStartDate = #1/12/2015#
        ScheduleFinishDate = #3/9/2015#
        CurrentTemplateName = "oltodolist"
        MakeACalendarSchedule()
        Assert.Equal("First day:1/12|Workshop:2/3,2/6|Weekly:2/23|Weekly:3/2|Last day:3/9", ChartLines())
    End Sub

    ''' <summary>The presentation timeline: a row per category of any item, in the order met; each
    ''' appointment in range on each of its category rows, at its end; a row of 2+ gets start and end marks.</summary>
    <Fact>
    Public Sub PresentationTimelineGivesARowPerCategory()
        h.Folder("Calendar",
                 TestHome.Appt("Plan", "20150112T090000", "20150112T100000", "CATEGORIES:Planning" & vbCrLf),
                 TestHome.Appt("Sketch", "20150120T090000", "20150120T100000", "CATEGORIES:Design,Planning" & vbCrLf),
                 TestHome.Appt("Old review", "20141120T090000", "20141120T100000", "CATEGORIES:Review" & vbCrLf),
                 TestHome.Appt("Replan", "20150205T090000", "20150205T100000", "CATEGORIES:Planning" & vbCrLf))
        PickFolder(1)
        ScheduleStartDate = #1/1/2015#
        ScheduleFinishDate = #3/31/2015#
        CurrentTemplateName = "olpresentationtimeline"
        MakeACalendarSchedule()
        Assert.Equal("Planning:1/12,1/12,1/20,2/5,2/5|Design:1/20|Review:", ChartLines())
        Assert.Equal(4, napptsadded)
    End Sub

    ''' <summary>Gantt charts draw start to due, Finish Dates mark the due date, Completed Tasks keep only
    ''' tasks at 100%; a task with no date in range leaves no line.</summary>
    <Theory>
    <InlineData("olbasicganttchart", "X:1/10,1/20|Z:1/12,1/18")>
    <InlineData("olfinishdates", "X:1/20|Z:1/18")>
    <InlineData("olcompletedtasks", "X:1/10,1/20")>
    Public Sub TaskChartTypesPlaceTheirSymbols(ByVal template As String, ByVal expected As String)
        h.Folder("Tasks",
                 TestHome.Todo("Y", "20150125", "20150215", 0),
                 TestHome.Todo("X", "20150110", "20150120", 100),
                 TestHome.Todo("Z", "20150112", "20150118", 50))
        PickFolder(1)
        ScheduleStartDate = #1/1/2015#
        ScheduleFinishDate = #1/31/2015#
        CurrentTemplateName = template
        symboltextfield1 = "Subject"
        MilestonesRowNumber = 0
        OutlineLevel = 1
        justputouttasks(pickedfolder)
        Assert.Equal(expected, ChartLines())
    End Sub

    ''' <summary>Task subfolders get a heading row one level below their parent's tasks, their tasks one
    ''' level further; Completed Tasks lists them flat without headings.</summary>
    <Theory>
    <InlineData("olbasicganttchart", 1, 2, "T0:2|A:2|TA:3|B:3|TB:4")>
    <InlineData("olcompletedtasks", 0, 1, "T0:1|TA:1|TB:1")>
    Public Sub NestedTaskFoldersGiveOutlineLevels(ByVal template As String, ByVal firstRow As Integer, ByVal level As Integer, ByVal expected As String)
        h.Folder("Tasks", TestHome.Todo("T0", "20150105", "20150110", 100))
        h.Folder("Tasks/A", TestHome.Todo("TA", "20150112", "20150115", 100))
        h.Folder("Tasks/A/B", TestHome.Todo("TB", "20150116", "20150120", 100))
        PickFolder(1)
        ScheduleStartDate = #1/1/2015#
        ScheduleFinishDate = #1/31/2015#
        CurrentTemplateName = template
        symboltextfield1 = "Subject"
        ' As MakeATaskSchedule leaves them after its folder heading row (none for Completed Tasks).
        MilestonesRowNumber = firstRow
        OutlineLevel = level
        justputouttasks(pickedfolder)
        EnumerateandDisplayTasks(pickedfolder)
        Assert.Equal(expected, ChartLines(True, firstRow + 1))
    End Sub

    ''' <summary>Sibling task subfolders each get their heading at their parent's level; an empty task
    ''' subfolder gets no heading, but its subfolders are still listed, at its own level.</summary>
    <Theory>
    <InlineData(False, "T0:2|A:2|TA:3|B:2|TB:3")>
    <InlineData(True, "T0:2|C:2|TC:3|F:2|TF:3")>
    Public Sub SiblingAndEmptyTaskFoldersKeepTheirParentsLevel(ByVal withEmpty As Boolean, ByVal expected As String)
        h.Folder("Tasks", TestHome.Todo("T0", "20150105", "20150110", 100))
        If withEmpty Then
            h.Folder("Tasks/Empty")
            h.Folder("Tasks/Empty/C", TestHome.Todo("TC", "20150112", "20150115", 100))
            h.Folder("Tasks/F", TestHome.Todo("TF", "20150116", "20150120", 100))
        Else
            h.Folder("Tasks/A", TestHome.Todo("TA", "20150112", "20150115", 100))
            h.Folder("Tasks/B", TestHome.Todo("TB", "20150116", "20150120", 100))
        End If
        PickFolder(1)
        ScheduleStartDate = #1/1/2015#
        ScheduleFinishDate = #1/31/2015#
        CurrentTemplateName = "olbasicganttchart"
        symboltextfield1 = "Subject"
        MilestonesRowNumber = 1
        OutlineLevel = 2
        justputouttasks(pickedfolder)
        EnumerateandDisplayTasks(pickedfolder)
        Assert.Equal(expected, ChartLines(True, 2))
    End Sub

    ''' <summary>A folder whose items carry more than a hundred categories gets a labelled row for each.</summary>
    <Fact>
    Public Sub PresentationTimelineTakesMoreThanAHundredCategories()
        h.Folder("Calendar", Enumerable.Range(1, 101).Select(Function(k) TestHome.Appt("Item " & k, "20150112T090000", "20150112T100000", "CATEGORIES:Cat" & k & vbCrLf)).ToArray())
        PickFolder(1)
        ScheduleStartDate = #1/1/2015#
        ScheduleFinishDate = #3/31/2015#
        CurrentTemplateName = "olpresentationtimeline"
        MakeACalendarSchedule()
        Assert.Equal(101, CInt(milestonesobject.getnumberoflines()))
        Assert.Equal("Cat101:1/12", ChartLines(False, 101))
    End Sub
End Class

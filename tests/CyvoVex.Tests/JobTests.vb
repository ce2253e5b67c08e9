Imports System.IO
Imports Xunit

''' <summary>The jobs, each run from CyvoVex's start with the settings the chart host writes
''' (projectinterfacetype and the file names): the wizard windows are clicked through and the result is
''' read from the chart the chart host stand-in saved, the MS Project stand-in's saved file, the
''' PowerPoint stand-in's listing or the settings the program left.</summary>
Public Class JobTests

    Private Shared Function Chart(ByVal h As TestHome, Optional ByVal name As String = "chart1.mlr") As SavedChart
        Return New SavedChart(Path.Combine(h.ChartFolder, name))
    End Function

    ''' <summary>The slides of the new presentation, as the PowerPoint stand-in lists them in the temp folder.</summary>
    Private Shared Function Slides(ByVal h As TestHome) As String()
        Return File.ReadAllLines(Path.Combine(h.Home, "tmp", "PowerPoint", "Presentation1.txt"))
    End Function

    ''' <summary>A Project file (opened by the MS Project stand-in) through the wizard's first window and
    ''' its built-in chart types page: one row per top-level task, each finish tagged with its UniqueID.</summary>
    <Fact>
    Public Sub BuildFromProjectThroughTheWizardWindows()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "build"
            h.Settings("MSProjectFileName") = h.Data("plan.xml")
            Using run As New ProgramRun(h)
                run.Click("Built-in template")
                run.Click("make chart")
                run.WaitForEnd()
            End Using
            Dim c = Chart(h)
            Assert.Equal({"Survey", "Repair"}, c.Cells.Values.Select(Function(r) r(1)).ToArray())
            Assert.Equal("2:2/26 3:2/27 5:4/24 6:5/22 7:5/29", c.TaggedDates())
        End Using
    End Sub

    ''' <summary>Swim lane: the coded chart type kept in the settings (Coded Finish Dates), its lanes set up
    ''' from the codes of the file's code field (Text1): one lane per code, in task order, with its task's
    ''' baseline finish and finish.</summary>
    <Fact>
    Public Sub SwimLaneMakesALanePerCode()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "build"
            h.Settings("MSProjectFileName") = h.Data("plan.xml")
            h.Settings("minortypestring") = "codedfinishdates"
            Using run As New ProgramRun(h)
                run.Click("Swimlane ")
                run.WaitGone("Swimlane ")
                run.Click("Set up swimlanes")
                run.Click("get codes from file")
                run.Click("ok", closes:=True)
                run.Click("make chart")
                run.Click("Close", closes:=True)
                run.WaitForEnd()
            End Using
            Dim c = Chart(h)
            Assert.Equal({"Divers", "Steel", "Paving"}, c.Cells.Values.Select(Function(r) r(1)).ToArray())
            Assert.Equal("2:2/20 2:2/26 5:4/10 5:4/24 6:5/15 6:5/22", c.TaggedDates())
            Assert.Equal("3,divers,steel,paving,", h.Setting("currentcodedcodes"))
        End Using
    End Sub

    ''' <summary>Swim lane with Birds on the Wire, a type whose page leaves the baseline box as it finds it:
    ''' the baseline choice saved before goes into the box, and stays saved when the page is cancelled.</summary>
    <Fact>
    Public Sub SwimLaneKeepsTheSavedBaselineChoice()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "build"
            h.Settings("MSProjectFileName") = h.Data("plan.xml")
            h.Settings("minortypestring") = "birdsonthewire"
            h.Settings("iShowBaseline") = "1"
            Using run As New ProgramRun(h)
                run.Click("Swimlane ")
                run.WaitGone("Swimlane ")
                run.Click("cancel", closes:=True)
                run.WaitForEnd()
            End Using
            Assert.Equal("1", h.Setting("iShowBaseline"))
        End Using
    End Sub

    ''' <summary>Wizard: the whole wizard from its symbology page (Gantt bars - current): a row per task
    ''' under its outline level, a start and a finish symbol per bar, one symbol per milestone.</summary>
    <Fact>
    Public Sub WizardMakesGanttBarsFromTheChosenSymbology()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "build"
            h.Settings("MSProjectFileName") = h.Data("plan.xml")
            Using run As New ProgramRun(h)
                run.Click("Wizard")
                run.WaitGone("Wizard")
                run.Click("make chart")
                run.Click("Close", closes:=True)
                run.WaitForEnd()
            End Using
            Dim c = Chart(h)
            Assert.Equal("Survey:2|Inspect piers:3|Survey signed off:3|Repair:2|Replace bearings:3|Resurface deck:3|Bridge reopened:3", c.Outline())
            Assert.Equal("1:2/2 1:2/27 2:2/2 2:2/26 3:2/27 4:3/2 4:5/29 5:3/2 5:4/24 6:4/27 6:5/22 7:5/29", c.TaggedDates())
        End Using
    End Sub

    ''' <summary>An MS Project XML file through the built-in chart types page (Finish Dates
    ''' Scattered): one lane per top-level task, each finish tagged with its task's UniqueID; the creation
    ''' report counts them.</summary>
    <Fact>
    Public Sub BuildXmlMakesTheChartFromTheXmlFile()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "buildxml"
            h.Settings("XMLFilename") = h.Data("plan.xml")
            Using run As New ProgramRun(h)
                run.Click("make chart")
                run.Click("Close", closes:=True)
                run.WaitForEnd()
            End Using
            Dim c = Chart(h)
            Assert.Equal({"Survey", "Repair"}, c.Cells.Values.Select(Function(r) r(1)).ToArray())
            Assert.Equal("2:2/26 3:2/27 5:4/24 6:5/22 7:5/29", c.TaggedDates())
            Assert.Contains("Rows added:  5", File.ReadAllText(Path.Combine(h.Home, "milesprojcreation.txt")))
        End Using
    End Sub

    ''' <summary>A P6 file with two projects: the picker keeps the first one ticked, and only its
    ''' activities come onto the chart, tagged with their ObjectIds; the choice is kept in the settings.</summary>
    <Fact>
    Public Sub BuildP6XmlBuildsThePickedProject()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "buildp6xml"
            h.Settings("P6XMLFileName") = h.Data("p6.xml")
            Using run As New ProgramRun(h)
                run.Click("OK", closes:=True)
                run.Click("make chart")
                run.Click("Close", closes:=True)
                run.WaitForEnd()
            End Using
            Assert.Equal("1000:2/27 1010:4/3", Chart(h).TaggedDates())
            Assert.Equal("1", h.Setting("P6SelectedProjectObjectIds"))
        End Using
    End Sub

    ''' <summary>A chart type picked on the built-in chart types page (the category Presentation, whose
    ''' first type is Presentation Timeline) loads its template from the chart host's folder and builds that
    ''' type: a row per top-level task with its bar and its tasks' finishes.</summary>
    <Fact>
    Public Sub ChartTypesPageBuildsThePickedType()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "build"
            h.Settings("MSProjectFileName") = h.Data("plan.xml")
            Using run As New ProgramRun(h)
                run.Click("Built-in template")
                run.Click("Milestone", "Down")
                run.WaitFor("Presentation Timeline")
                run.Click("make chart")
                run.WaitForEnd()
            End Using
            Assert.Contains(String.Join(vbTab, "scope", "templates", h.Settings("sysfolder") & "msp\\presentationtimeline.mlr", "loaded"), File.ReadAllLines(Path.Combine(h.ChartFolder, "chart1.mlr")))
            Assert.Equal("1:2/2 1:2/27 2:2/26 3:2/27 4:3/2 4:5/29 5:4/24 6:5/22 7:5/29", Chart(h).TaggedDates())
        End Using
    End Sub

    ''' <summary>buildppt: a build with the PowerPoint setting on copies the finished chart to a slide
    ''' (the PowerPoint options window, then the PowerPoint stand-in's listing), its picture made in TEMP.</summary>
    <Fact>
    Public Sub BuildWithPowerPointCopiesTheChartToASlide()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "build"
            h.Settings("PowerPoint") = "yes"
            h.Settings("MSProjectFileName") = h.Data("plan.xml")
            Using run As New ProgramRun(h)
                run.Click("Built-in template")
                run.Click("make chart")
                run.Click("copy", closes:=True)
                run.WaitForEnd()
            End Using
            Dim listing = Slides(h)
            Assert.Single(listing)
            Assert.StartsWith("slide 1 | section  | picture " & Path.Combine(h.Home, "tmp") & "/", listing(0))
        End Using
    End Sub

    ''' <summary>copytopowerpointfrommilestones puts each page of the named chart on a slide of a new
    ''' presentation (the PowerPoint stand-in's listing in the temp folder), the pictures made there too.</summary>
    <Fact>
    Public Sub CopyToPowerPointMakesASlidePerPage()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "copytopowerpointfrommilestones"
            h.Settings("milestonesfilename") = h.Data("bridge.mlr")
            Using run As New ProgramRun(h)
                run.Click("copy", closes:=True)
                run.WaitForEnd()
            End Using
            Dim listing = Slides(h)
            Assert.Single(listing)
            Assert.StartsWith("slide 1 | section  | picture " & Path.Combine(h.Home, "tmp") & "/", listing(0))
        End Using
    End Sub

    ''' <summary>refresh opens the chart's Project file in MS Project (its stand-in reads the MS Project
    ''' XML file) and moves each tagged symbol to its task's finish; the report is kept in a file. Refreshed
    ''' again (Handle slips on), the symbols differ from their tasks only in the time of day, which "Ignore
    ''' times", ticked as the refresh screen opens, leaves out: no date counts as changed.</summary>
    <Fact>
    Public Sub RefreshMovesTaggedSymbolsToTheProjectDates()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "refresh"
            h.Settings("refreshmilestonesfilename") = h.Data("bridge.mlr")
            h.Settings("MSProjectFileName") = h.Data("plan.xml")
            h.Settings("RefreshMSProjectFileName") = h.Data("plan.xml")
            Using run As New ProgramRun(h)
                run.Click("refresh", closes:=True)
                run.WaitFor("Refresh Report")
                run.Click("close", closes:=True)
                run.WaitForEnd()
            End Using
            Assert.Equal("2:2/26 3:2/27 5:4/24 6:5/22 7:5/29", New SavedChart(h.Data("bridge.mlr")).TaggedDates())
            ' The symbols go back to the start of their days: their tasks end at 17:00 of the same days.
            File.WriteAllLines(h.Data("bridge.mlr"), File.ReadAllLines(h.Data("bridge.mlr")).Where(Function(l) Not l.Contains(vbTab & "SymbolHour" & vbTab)))
            h.Settings("handleslips") = "1"
            Using run As New ProgramRun(h)
                run.Click("refresh", closes:=True)
                run.WaitFor("Refresh Report")
                run.Click("close", closes:=True)
                run.WaitForEnd()
            End Using
            Assert.Contains("Dates changed:        0", File.ReadAllText(Path.Combine(h.Home, "milesrefreshfile.txt")))
        End Using
    End Sub

    ''' <summary>refreshmulti refreshes the chart from each Project file of its refresh list, the symbols
    ''' of a file being those whose tag carries its nickname.</summary>
    <Fact>
    Public Sub RefreshMultiRefreshesFromTheChartsList()
        Using h As New TestHome()
            Dim chartfile = Path.Combine(h.Home, "multi.mlr")
            File.WriteAllLines(chartfile, File.ReadAllLines(h.Data("bridge.mlr")).Select(Function(l) If(l.EndsWith(",finish,,,,,"), l & "p1", l)).
                Concat({"scope" & vbTab & "projectrefreshlist" & vbTab & h.Data("plan.xml") & vbTab & "p1"}))
            h.Settings("projectinterfacetype") = "refreshmulti"
            h.Settings("refreshmilestonesfilename") = chartfile
            Using run As New ProgramRun(h)
                run.Click("refresh", closes:=True)
                run.WaitFor("Refresh Report")
                run.Click("close", closes:=True)
                run.WaitForEnd()
            End Using
            Assert.Equal("2:2/26 3:2/27 5:4/24 6:5/22 7:5/29", New SavedChart(chartfile).TaggedDates())
        End Using
    End Sub

    ''' <summary>refreshxml moves each tagged symbol of a chart to the finish of its task in the XML file
    ''' (refresh screen, then the refresh report).</summary>
    <Fact>
    Public Sub RefreshXmlMovesTaggedSymbolsToTheFileDates()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "refreshxml"
            h.Settings("XMLFilename") = h.Data("plan.xml")
            h.Settings("refreshmilestonesfilename") = h.Data("bridge.mlr")
            Using run As New ProgramRun(h)
                run.Click("refresh", closes:=True)
                run.WaitFor("Refresh Report")
                run.Click("close", closes:=True)
                run.WaitForEnd()
            End Using
            Assert.Equal("2:2/26 3:2/27 5:4/24 6:5/22 7:5/29", New SavedChart(h.Data("bridge.mlr")).TaggedDates())
        End Using
    End Sub

    ''' <summary>linksymbol tags the chart's selected symbol (milestonesrow, milestonessymbol) with the
    ''' active task of the Project schedule the user has open, and gives it that task's finish.</summary>
    <Fact>
    Public Sub LinkSymbolTagsTheSymbolWithTheActiveTask()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "linksymbol"
            h.Settings("refreshmilestonesfilename") = h.Data("link.mlr")
            h.Settings("MSProjectFileName") = h.Data("plan.xml")
            h.Settings("milestonesrow") = "1"
            h.Settings("milestonessymbol") = "1"
            Using run As New ProgramRun(h)
                run.WaitForEnd(60)
            End Using
            Assert.Equal("1:2/27", New SavedChart(h.Data("link.mlr")).TaggedDates())
        End Using
    End Sub

    ''' <summary>linktaskrow puts the selected Project tasks on new rows at the top of the chart, each
    ''' row tagged with its task, outlined as in Project and given its task's symbols; the chart's own row
    ''' follows.</summary>
    <Fact>
    Public Sub LinkTaskRowAddsTaggedRowsForTheTasks()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "linktaskrow"
            h.Settings("refreshmilestonesfilename") = h.Data("link.mlr")
            h.Settings("MSProjectFileName") = h.Data("plan.xml")
            h.Settings("milestonesrow") = "1"
            h.Settings("iAddSymbology") = "1"
            h.Settings("TagSymbolTextAndNotes") = "1"
            h.Settings("CCSymNoteSTring") = "name,none,none,none,none,none,none"
            Using run As New ProgramRun(h)
                run.Click("OK", closes:=True)
                run.WaitForEnd(60)
            End Using
            Dim c = New SavedChart(h.Data("link.mlr"))
            Assert.Equal("1:1 2:2 3:2 4:1 5:2 6:2 7:2", String.Join(" ", Enumerable.Range(1, 7).Select(Function(n) c.LineProps(n)("RowTag") & ":" & c.LineProps(n)("OutlineLevel"))))
            Assert.Equal({"start", "baselinestart", "baselinefinish", "finish"}, c.Symbols(1).Select(Function(s) s("SymbolTag").Split(","c)(1)).ToArray())
            Assert.Equal("Survey", c.Symbols(1)(0)("SymbolNotes"))
            Assert.Equal("Bearings", c.Cells(8)(1))
        End Using
    End Sub

    ''' <summary>Each task of an MS Project XML file the MS Project stand-in wrote, as "name:M/d" (its finish).</summary>
    Private Shared Function ProjectTasks(ByVal file As String) As String
        Dim ns As Xml.Linq.XNamespace = "http://schemas.microsoft.com/project"
        Return String.Join(" ", Xml.Linq.XDocument.Load(file).Root.Element(ns + "Tasks").Elements(ns + "Task").
            Where(Function(t) t.Element(ns + "Name") IsNot Nothing AndAlso t.Element(ns + "Finish") IsNot Nothing).
            Select(Function(t) t.Element(ns + "Name").Value & ":" & CDate(t.Element(ns + "Finish").Value).ToString("M/d", Globalization.CultureInfo.InvariantCulture)))
    End Function

    ''' <summary>export makes a new Project schedule from the chart, a task per row ending at the row's
    ''' last symbol; the stand-in writes the project left open to the temp folder when the program ends.</summary>
    <Fact>
    Public Sub ExportMakesAProjectFromTheChartRows()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "export"
            h.Settings("ExportmilestonesFileName") = h.Data("bridge.mlr")
            Using run As New ProgramRun(h)
                run.Click("create schedule", closes:=True)
                run.WaitForEnd()
            End Using
            Dim tasks = ProjectTasks(Path.Combine(h.Home, "tmp", "MSProject", "Project1.xml"))
            Assert.Contains("Survey:2/20", tasks)
            Assert.Contains("Repair:5/15", tasks)
        End Using
    End Sub

    ''' <summary>updateprojectfrommilestones sets each tagged task of the Project file to its symbol's
    ''' date on the chart (the stand-in writes the open project beside the file as .open.xml).</summary>
    <Fact>
    Public Sub UpdateProjectTakesTheChartDates()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "updateprojectfrommilestones"
            h.Settings("ExportmilestonesFileName") = h.Data("bridge.mlr")
            h.Settings("ExportUpdateProjectFileName") = h.Data("plan.xml")
            Using run As New ProgramRun(h)
                run.Click("update", closes:=True)
                run.Click("OK", closes:=True)
                run.WaitFor("Refresh Report")
                run.Click("close", closes:=True)
                run.WaitForEnd()
            End Using
            Dim tasks = ProjectTasks(h.Data("plan.open.xml"))
            Assert.Contains("Inspect piers:2/20", tasks)
            Assert.Contains("Replace bearings:4/10", tasks)
            Assert.Contains("Bridge reopened:5/15", tasks)
        End Using
    End Sub

    ''' <summary>populatecolumn fills the chosen column of each row tagged with a task from that task's
    ''' field (the column's tag names it), in the Project schedule the user has open.</summary>
    <Fact>
    Public Sub PopulateColumnFillsTheColumnFromTheTasks()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "populatecolumn"
            h.Settings("refreshmilestonesfilename") = h.Data("rows.mlr")
            h.Settings("MSProjectFileName") = h.Data("plan.xml")
            h.Settings("populatecolumnnumber") = "2"
            Using run As New ProgramRun(h)
                run.Click("finish", closes:=True)
                run.WaitForEnd()
            End Using
            Dim c = New SavedChart(h.Data("rows.mlr"))
            Assert.Equal({"Steel", "Paving"}, {c.Cells(1)(2), c.Cells(2)(2)})
        End Using
    End Sub

    ''' <summary>checkforproject records whether MS Project is installed (here: its stand-in is beside
    ''' the program) and ends.</summary>
    <Fact>
    Public Sub CheckForProjectRecordsThatProjectIsThere()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "checkforproject"
            Using run As New ProgramRun(h)
                run.WaitForEnd(60)
            End Using
            Assert.Equal("true", h.Setting("projectexists"))
        End Using
    End Sub

    ''' <summary>getmsprojectserverfile has the user pick a schedule in Project's Open dialog (the MS
    ''' Project stand-in takes its setting openfile as the pick) and records its name for the chart host.</summary>
    <Fact>
    Public Sub GetProjectServerFileRecordsThePickedSchedule()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "getmsprojectserverfile"
            h.Settings("currentmilestonesfilename") = h.Data("bridge.mlr")
            h.WriteSetting("msproject", "openfile", h.Data("plan.xml"))
            Using run As New ProgramRun(h)
                run.WaitForEnd(120)
            End Using
            Assert.Equal("plan.xml", h.Setting("projectserverfilename"))
            Assert.Equal("1", h.Setting("projectserverfilenameselectok"))
        End Using
    End Sub

    ''' <summary>A row tagged with its task and the schedule's nickname keeps the nickname in the tag of
    ''' the cell it fills, so that a later populate from that schedule still takes the row.</summary>
    <Fact>
    Public Sub PopulateColumnKeepsTheNicknameOfTheRowTag()
        Using h As New TestHome()
            Dim chartfile = Path.Combine(h.Home, "nick.mlr")
            File.WriteAllLines(chartfile, File.ReadAllLines(h.Data("rows.mlr")).Select(Function(l) If(l.StartsWith("celltag" & vbTab & "1" & vbTab), l & ",bridge", l)))
            h.Settings("projectinterfacetype") = "populatecolumn"
            h.Settings("refreshmilestonesfilename") = chartfile
            h.Settings("MSProjectFileName") = h.Data("plan.xml")
            h.Settings("populatecolumnnumber") = "2"
            Using run As New ProgramRun(h)
                run.Click("finish", closes:=True)
                run.WaitForEnd()
            End Using
            Assert.Equal("Steel", New SavedChart(chartfile).Cells(1)(2))
            Assert.Contains(String.Join(vbTab, "celltag", "1", "2", "5,bridge"), File.ReadAllLines(chartfile))
        End Using
    End Sub

    ''' <summary>From an MS Project XML file: the category Presentation, whose list for a file starts with
    ''' Presentation Timeline, picks that type and loads its template from the chart host's folder.</summary>
    <Fact>
    Public Sub ChartTypesPagePicksThePresentationTypeOfAnXmlFile()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "buildxml"
            h.Settings("XMLFilename") = h.Data("plan.xml")
            Using run As New ProgramRun(h)
                run.Click("Milestone", "Down")
                run.WaitFor("Presentation Timeline", 240)
                run.Click("make chart")
                run.Click("Close", closes:=True)
                run.WaitForEnd()
            End Using
            Assert.Contains(String.Join(vbTab, "scope", "templates", h.Settings("sysfolder") & "msp\\presentationtimeline.mlr", "loaded"), File.ReadAllLines(Path.Combine(h.ChartFolder, "chart1.mlr")))
        End Using
    End Sub

    ''' <summary>Export with baseline symbols: a row's baseline symbols (their toolbox usage "baseline")
    ''' become its task's baseline start and finish in the new Project schedule.</summary>
    <Fact>
    Public Sub ExportGivesEachTaskItsRowsBaselineDates()
        Using h As New TestHome()
            Dim chartfile = Path.Combine(h.Home, "baseline.mlr")
            File.WriteAllLines(chartfile, File.ReadAllLines(h.Data("bridge.mlr")).Concat({
                "scope" & vbTab & "toolboxsymbol 4" & vbTab & "usage" & vbTab & "baseline",
                "symbol" & vbTab & "1" & vbTab & "3", "symbolprop" & vbTab & "1" & vbTab & "3" & vbTab & "Date" & vbTab & "02/13/2026",
                "symbolprop" & vbTab & "1" & vbTab & "3" & vbTab & "SymbolType" & vbTab & "4",
                "symbol" & vbTab & "1" & vbTab & "4", "symbolprop" & vbTab & "1" & vbTab & "4" & vbTab & "Date" & vbTab & "02/18/2026",
                "symbolprop" & vbTab & "1" & vbTab & "4" & vbTab & "SymbolType" & vbTab & "4"}))
            h.Settings("projectinterfacetype") = "export"
            h.Settings("ExportmilestonesFileName") = chartfile
            Using run As New ProgramRun(h)
                run.Click("create schedule", closes:=True)
                run.WaitForEnd()
            End Using
            Dim ns As Xml.Linq.XNamespace = "http://schemas.microsoft.com/project"
            Dim survey = Xml.Linq.XDocument.Load(Path.Combine(h.Home, "tmp", "MSProject", "Project1.xml")).Root.Element(ns + "Tasks").Elements(ns + "Task").
                First(Function(t) t.Element(ns + "Name") IsNot Nothing AndAlso t.Element(ns + "Name").Value = "Survey")
            Dim baseline = survey.Elements(ns + "Baseline").FirstOrDefault(Function(b) b.Element(ns + "Number").Value = "0")
            Assert.NotNull(baseline)
            Assert.Equal("2/13 2/18", String.Join(" ", {"Start", "Finish"}.Select(Function(n) CDate(baseline.Element(ns + n).Value).ToString("M/d", Globalization.CultureInfo.InvariantCulture))))
        End Using
    End Sub

End Class

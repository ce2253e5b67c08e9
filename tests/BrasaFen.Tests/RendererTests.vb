Imports System.IO
Imports Xunit

''' <summary>
''' The chart renderers behind the Project and MS Project XML builds: each test builds a chart
''' from data/renderers.xml (two summary tasks, six tasks coded ENG, MGT or CON in Text1, baselines, two
''' resources) through the library's own entry points, MilesProjMain.Makeschedule2 or MPCMainXml.MakeMPchart,
''' and reads the rows and symbols the template's rules give from the chart host stand-in.
''' </summary>
Public Class RendererTests

    Private Shared ReadOnly PlanFile As String = Path.Combine(DataFolder, "renderers.xml")

    ''' <summary>A build from the MS Project stand-in with the file open, as 004's Finish hands it on.</summary>
    Private Shared Function BuildFromProject(template As String, whichmain As String, ParamArray settings() As String) As Object
        Prepare(template, whichmain, settings)
        BrasaFen.MPCMain.bIsFileXML = False
        BrasaFen.MPCMain.bIsFileP6XML = False
        Dim app As New Microsoft.Office.Interop.MSProject.Application()
        app.FileOpenEx(PlanFile)
        Dim chart As Object = NewChart()
        BrasaFen.MPCWizMain.tasks = Nothing
        Call New BrasaFen.BrasaFen.MilesProjMain().Makeschedule2(app.ActiveProject, chart)
        Return chart
    End Function

    ''' <summary>A build from the MS Project XML file, which the chart host reads.</summary>
    Private Shared Function BuildFromXml(template As String, whichmain As String, ParamArray settings() As String) As Object
        Prepare(template, whichmain, settings)
        Setting("XMLFilename", PlanFile)
        BrasaFen.MPCMain.bIsFileXML = True
        BrasaFen.MPCMain.bIsFileP6XML = False
        Dim chart As Object = NewChart()
        BrasaFen.MPCMainXml.MakeMPchart(chart)
        Return chart
    End Function

    Private Shared Sub Prepare(template As String, whichmain As String, settings() As String)
        Setting("projectinterfacetype", "build")
        Setting("ptemplatename", template)
        Setting("whichmain", whichmain)
        Setting("useroutlinelevel", "20")
        Setting("SelectionFlag", "all tasks")
        Setting("iShowBaseline", "1")
        Setting("iAddProjectSummaryBars", "0")
        Setting("showcriticalpath", "0")
        Setting("CodeFieldforDynamicRollup", "text1")
        For Each kv In settings
            Setting(Split(kv, "=")(0), Split(kv, "=")(1))
        Next
    End Sub

    ''' <summary>The symbols of a line as "type@yyyy-MM-dd", in line order.</summary>
    Private Shared Function Symbols(chart As Object, line As Integer) As String
        Dim s As New List(Of String)
        For i As Integer = 1 To CInt(chart.getnumberofsymbolsinline(line))
            s.Add(CStr(chart.getsymbolproperty(line, i, "SymbolType")) & "@" & CDate(chart.getsymbolproperty(line, i, "Date")).ToString("yyyy-MM-dd"))
        Next
        Return String.Join(" ", s)
    End Function

    Private Shared Function LineNamed(chart As Object, name As String) As Integer
        Dim n As Integer = LineNames(chart).IndexOf(name) + 1
        Assert.True(n > 0, "no line named " & name)
        Return n
    End Function

    <Fact>
    Public Sub GanttRowsDrawEachTaskWithItsBaseline()
        Dim chart = BuildFromProject("basicgantt7", "builtin")
        Assert.Equal(8, CInt(chart.getnumberoflines()))
        Assert.Equal("", Symbols(chart, 1))                                            ' summary bars are off
        Assert.Equal("3@2026-01-05 5@2026-01-05 4@2026-01-16 6@2026-01-16", Symbols(chart, 2))
        Assert.Equal("8@2026-02-06 7@2026-02-13", Symbols(chart, 4))                   ' milestone and its baseline
    End Sub

    <Fact>
    Public Sub PresentationTimelineRollsSubtaskFinishesOntoTheSummaryBar()
        Dim chart = BuildFromProject("presentationtimeline", "builtin")
        Assert.Equal(2, CInt(chart.getnumberoflines()))
        Assert.Equal("5@2026-01-05 2@2026-01-16 6@2026-02-13 1@2026-02-13 2@2026-02-13", Symbols(chart, 1))
        Assert.Equal("5@2026-02-16 2@2026-03-13 6@2026-04-24 1@2026-04-24 2@2026-04-24", Symbols(chart, 2))
    End Sub

    <Fact>
    Public Sub SpaceSaverPacksTasksThatDoNotCollide()
        Dim chart = BuildFromProject("spacesaver", "builtin")
        Assert.Equal(3, CInt(chart.getnumberoflines()))
        Assert.Equal("3@2026-01-05 4@2026-01-16 7@2026-02-13 3@2026-03-16 4@2026-04-24", Symbols(chart, 1))
        Assert.Equal("3@2026-01-19 4@2026-02-13 7@2026-04-24", Symbols(chart, 2))
        Assert.Equal("3@2026-02-16 4@2026-03-13", Symbols(chart, 3))
    End Sub

    <Fact>
    Public Sub ScatterChartBringsSubtasksInAsFinishMilestones()
        Dim chart = BuildFromProject("scatterchart", "builtin")
        Assert.Equal(2, CInt(chart.getnumberoflines()))
        Assert.Equal("1@2026-01-05 3@2026-01-16 2@2026-02-13 3@2026-02-13 3@2026-02-13", Symbols(chart, 1))
    End Sub

    <Fact>
    Public Sub CompactSequentialPutsEachGroupsTasksOnOneRow()
        Dim chart = BuildFromProject("compactsequentialtasks", "builtin")
        Assert.Equal(2, CInt(chart.getnumberoflines()))
        Assert.Equal("3@2026-01-05 4@2026-01-16 3@2026-01-19 4@2026-02-13 4@2026-02-13", Symbols(chart, 1))
    End Sub

    <Fact>
    Public Sub CondensedFinishDatesGivesEveryTaskARowOfSmallSymbols()
        Dim chart = BuildFromProject("condensedfinishdates", "builtin")
        Assert.Equal(8, CInt(chart.getnumberoflines()))
        Assert.Equal("1@2026-01-05 2@2026-02-13", Symbols(chart, 1))
        Assert.Equal("2@2026-01-05 2@2026-01-16", Symbols(chart, 2))
        Assert.Equal("2@2026-02-13", Symbols(chart, 4))
    End Sub

    <Fact>
    Public Sub CombinationAddsDeeperFinishesToTheRowAbove()
        Dim chart = BuildFromProject("combination", "builtin", "useroutlinelevel=1")
        Assert.Equal(2, CInt(chart.getnumberoflines()))
        Assert.Equal("3@2026-01-05 2@2026-01-16 4@2026-02-13 2@2026-02-13 2@2026-02-13", Symbols(chart, 1))
    End Sub

    <Fact>
    Public Sub UnstartedTasksByResourceListsOnlyTasksNotStarted()
        Dim chart = BuildFromProject("unstartedtasksbyresource", "builtin")
        Assert.Equal({" Welder", " Erection"}, LineNames(chart))
        Assert.Equal("3@2026-03-16 3@2026-04-24", Symbols(chart, 2))
    End Sub

    ' The ENG code holds Specification (01-05 to 01-16, done), Drawings (01-19 to 02-13, baseline
    ' finish 02-06, 60%) and is judged against the status date 03-02.
    <Theory>
    <InlineData("codedfinishdates", "3@2026-01-16 8@2026-01-16 8@2026-02-06 3@2026-02-13")>
    <InlineData("codedstatusfinishdates", "1@2026-01-16 8@2026-01-16 8@2026-02-06 5@2026-02-13")>
    <InlineData("codedpresentationtimeline", "5@2026-01-05 1@2026-01-16 6@2026-02-13 2@2026-02-13")>
    <InlineData("birdsonthewire", "5@2026-01-16 2@2026-01-16 6@2026-02-13 2@2026-02-13")>
    <InlineData("codedsymbolswithslips", "3@2026-01-16 5@2026-02-06 3@2026-02-13")>
    Public Sub CodedLayoutsDrawEachCodeOnItsOwnRow(template As String, eng As String)
        Dim chart = BuildFromProject(template, "coded")
        Assert.Equal(eng, Symbols(chart, LineNamed(chart, "ENG")))
        Dim xmlchart = BuildFromXml(template, "coded")
        Assert.Equal(eng, Symbols(xmlchart, LineNamed(xmlchart, "ENG")))
    End Sub

    <Fact>
    Public Sub CodedGanttChartListsTheCodesTasksUnderItsTitle()
        Dim chart = BuildFromProject("codedganttchart", "coded")
        Dim eng As Integer = LineNamed(chart, "ENG")
        Assert.Equal("3@2026-01-05 4@2026-01-16 5@2026-01-05 6@2026-01-16", Symbols(chart, eng + 1))
        Assert.Equal("3@2026-01-19 4@2026-02-13 5@2026-01-19 6@2026-02-06", Symbols(chart, eng + 2))
        Assert.Equal(1, CInt(chart.getoutlinelevel(eng)))
        Assert.Equal(2, CInt(chart.getoutlinelevel(eng + 1)))
    End Sub

    ' MGT holds two milestones ten weeks apart; bars on one row keep a gap of a twentieth of the span.
    <Fact>
    Public Sub CodedGanttBarsShareARowOnlyWhenRowsAreMinimized()
        Dim chart = BuildFromXml("codedganttbars", "coded", "MinimizeCodedGanttRows=0")
        Dim mgt As Integer = LineNamed(chart, "MGT")
        Assert.Equal("3@2026-02-13 4@2026-02-13", Symbols(chart, mgt))
        Assert.Equal("3@2026-04-24 4@2026-04-24", Symbols(chart, mgt + 1))
        chart = BuildFromXml("codedganttbars", "coded", "MinimizeCodedGanttRows=1")
        Dim eng As Integer = LineNamed(chart, "ENG")
        Assert.Equal("1@2026-01-05 2@2026-01-16", Symbols(chart, eng))
        Assert.Equal("1@2026-01-19 2@2026-02-13", Symbols(chart, eng + 1))
        Assert.Equal("3@2026-02-13 4@2026-02-13 3@2026-04-24 4@2026-04-24", Symbols(chart, LineNamed(chart, "MGT")))
    End Sub

    <Fact>
    Public Sub DynamicRollupGivesEachCodeASummaryBarOverItsTasks()
        Dim chart = BuildFromProject("dynamicrollup", "coded")
        Dim eng As Integer = LineNamed(chart, "ENG")
        Assert.Equal("1@2026-01-05 2@2026-02-13 11@2026-01-05 12@2026-02-06", Symbols(chart, eng))
        Assert.Equal("3@2026-01-05 4@2026-01-16", Symbols(chart, eng + 1))
    End Sub

    ' Drawings: chart row 1, symbology 4, toolbox row 2 (columns 3 and 4, baselines 5 and 6);
    ' Handover: chart row 2, symbology 1 (finish only), toolbox row 3 (column 6).
    <Fact>
    Public Sub CodedSymbolsAndBarsPlacesTasksByTheirNumberFields()
        Dim chart = BuildFromProject("codedsymbolsandbars", "coded")
        Assert.Equal("3@2026-01-19 5@2026-01-19 6@2026-02-06 4@2026-02-13", Symbols(chart, 1))
        Assert.Equal("6@2026-04-24", Symbols(chart, 2))
    End Sub

    <Fact>
    Public Sub FinishDatesScatteredMakesALanePerTopLevelTask()
        Dim chart = BuildFromProject("finishdatesscattered", "builtin")
        Assert.Equal({"Design", "Build"}, LineNames(chart))
        Assert.Equal("3@2026-01-16 3@2026-02-13 3@2026-02-13", Symbols(chart, 1))
        Assert.Equal("3@2026-03-13 3@2026-04-24 3@2026-04-24", Symbols(chart, 2))
    End Sub

    <Fact>
    Public Sub CustomSymbologyLegendHasAnEntryPerConstructInUse()
        Dim chart = BuildFromProject("ganttbars-customsymbology", "wizard", "WizardSymbologyType=ganttbars-customsymbology",
                                     "CCDateFieldString=start,finish,none,none,none,none,none")
        Assert.Equal(2, CInt(chart.getlegendproperty(0, "TotalNumberOfEntries")))
        Assert.Equal("start", CStr(chart.getlegendproperty(1, "Text")))
        Assert.Equal("finish", CStr(chart.getlegendproperty(2, "Text")))
    End Sub

    ' Design review and Handover are the plan's only milestones: each gets a row with its finish.
    <Fact>
    Public Sub ZeroDurationTasksDrawsOnlyTheMilestones()
        Dim chart = BuildFromProject("zerodurationtasks", "builtin")
        Assert.Equal(2, CInt(chart.getnumberoflines()))
        Assert.Equal("3@2026-02-13", Symbols(chart, 1))
        Assert.Equal("3@2026-04-24", Symbols(chart, 2))
        Dim xmlchart = BuildFromXml("zerodurationtasks", "builtin")
        Assert.Equal(2, CInt(xmlchart.getnumberoflines()))
        Assert.Equal("3@2026-02-13", Symbols(xmlchart, 1))
        Assert.Equal("3@2026-04-24", Symbols(xmlchart, 2))
    End Sub

    ' Drawings (symbology 4, toolbox row 2) and Handover (symbology 1, toolbox row 3) carry numbers;
    ' the chart host's reader takes the file's first task as the project summary, so each task keeps
    ' the line of its place after it: Drawings 2, Handover 7.
    <Fact>
    Public Sub CodedOutlinedFromXmlDrawsEveryNumberedTaskOnItsOwnLine()
        BrasaFen.MPCCodedFunctions.codedsymbolsandbarsSymbology = "number2"
        BrasaFen.MPCCodedFunctions.codedsymbolsandbarsToolbox = "number3"
        Dim chart = BuildFromXml("codedoutlined", "coded")
        Assert.Equal("3@2026-01-19 5@2026-01-19 6@2026-02-06 4@2026-02-13", Symbols(chart, 2))
        Assert.Equal("6@2026-04-24", Symbols(chart, 7))
    End Sub

    ' Erection is the Welder's assignment: column 3 shows the first finish text line, column 4 the second.
    <Fact>
    Public Sub WorkVarianceShowsBothFinishTextLinesOnAnAssignmentRow()
        Dim chart = BuildFromProject("workvariance", "builtin", "FinishSymbolTextLine1=name", "FinishSymbolTextLine2=uniqueid")
        Dim erection As Integer = LineNamed(chart, "Erection")
        Assert.Equal("Erection", CStr(chart.getcelltext(erection, 3)))
        Assert.Equal("7", CStr(chart.getcelltext(erection, 4)))
    End Sub

    ' With no finish text line chosen, the project report names each task on its finish (Erection, line 6),
    ' and the start of Build (UID 5, line 4), the only summary the host's reader leaves, is tagged with its own ID.
    <Fact>
    Public Sub XmlProjectReportNamesEachTaskAndTagsEachSummaryWithItsOwnId()
        Dim chart = BuildFromXml("projectreport", "builtin", "FinishSymbolTextLine1=none")
        Assert.Equal("Erection", CStr(chart.getsymbolproperty(6, 1, "SymbolText")))
        Assert.StartsWith("5,", CStr(chart.getsymbolproperty(4, 1, "SymbolTag")))
    End Sub

End Class

Imports System.IO
Imports BrasaFen
Imports Xunit

''' <summary>One test a job, each through the library's entry points as CyvoVex (004) and the chart host call them.</summary>
Public Class JobTests

    Private Shared ReadOnly P6File As String = Path.Combine(DataFolder, "demo_p6.xml")
    Private Shared ReadOnly MspdiFile As String = Path.Combine(DataFolder, "demo_project.xml")

    ''' <summary>What CyvoVex does for a P6 PMXML build: the route flags, the settings loaded, then MakeMPchart.</summary>
    Private Shared Function BuildP6(template As String) As Object
        XmlBuildSettings("buildp6xml")
        Setting("P6XMLFileName", P6File)
        Setting("ptemplatename", template)
        If template <> "" Then Setting("whichmain", "builtin")
        Dim chart As Object = NewChart()
        MPCP6Xml.P6Data = Nothing
        Route(True, True)
        MPCWizMain.Getsetregistrysettings(1)
        MPCMainXml.MakeMPchart(chart)
        Return chart
    End Function

    <Fact>
    Public Sub P6BuildDrawsTheWbsAndActivities()
        Dim chart As Object = BuildP6("")
        Assert.Equal(MPCMainXml.XmlBuildOutcome.Completed, MPCMainXml.XmlBuildResult)
        Assert.Equal({"D Design", "Specification", "Design review", "B Build", "Fabrication", "Installation", "Handover"}, LineNames(chart))
        ' Installation: current finish 10 April, its baseline finish 3 April.
        Assert.Contains("04/10/2026", SymbolDates(chart, 6))
        Assert.Contains("04/03/2026", SymbolDates(chart, 6))
    End Sub

    <Fact>
    Public Sub MspdiBuildDrawsTheTasks()
        XmlBuildSettings("buildxml")
        Setting("XMLFilename", MspdiFile)
        Dim chart As Object = NewChart()
        Route(True, False)
        MPCWizMain.Getsetregistrysettings(1)
        MPCMainXml.MakeMPchart(chart)
        Assert.Equal(MPCMainXml.XmlBuildOutcome.Completed, MPCMainXml.XmlBuildResult)
        Assert.Equal({"Design", "Specification", "Design review", "Build", "Fabrication", "Installation", "Handover"}, LineNames(chart))
        Assert.Contains("03/20/2026", SymbolDates(chart, 5))
    End Sub

    <Fact>
    Public Sub DcmaScorecardFromP6()
        Dim chart As Object = BuildP6("dcma14-pointscorecard")
        ' Each test is a row: its name in column 7, the result in 3 and the hits over the population in 4.
        Dim rows = Enumerable.Range(1, CInt(chart.getnumberoflines())).ToDictionary(Function(i) CStr(chart.getcelltext(i, 7)) & "#" & i, Function(i) i)
        Dim logic As Integer = rows.First(Function(kv) kv.Key.StartsWith("1. Logic#")).Value
        Assert.Equal("FAIL", CStr(chart.getcelltext(logic, 3)))
        Assert.Equal("1/3", CStr(chart.getcelltext(logic, 4)))
        Dim constraints As Integer = rows.First(Function(kv) kv.Key.StartsWith("5. Hard constraints#")).Value
        Assert.Equal("FAIL", CStr(chart.getcelltext(constraints, 3)))
    End Sub

    <Fact>
    Public Sub EacProjectionConeFromP6()
        Dim chart As Object = BuildP6("eacprojectioncone(timephased)")
        ' The cumulative earned value and actual cost of the two financial periods, as the cone draws them.
        Assert.Equal(8000.0, CDbl(chart.GetGlobalValueSetValue("EV", "01/31/2026")))
        Assert.Equal(22000.0, CDbl(chart.GetGlobalValueSetValue("EV", "02/28/2026")))
        Assert.Equal(25500.0, CDbl(chart.GetGlobalValueSetValue("AC", "02/28/2026")))
        Assert.Equal(26000.0, CDbl(chart.GetGlobalValueSetValue("PV", "02/28/2026")))
    End Sub

    <Fact>
    Public Sub TemplateFitForP6Data()
        Route(True, True)
        Setting("P6XMLFileName", P6File)
        MPCP6Xml.P6Data = MPCP6Xml.ReadP6Xml(P6File)
        MPCTemplateFit.ForgetProfile()
        ' The P6 export has no work values, but it has resources and critical activities.
        Assert.Equal("No, there are no work values.", MPCTemplateFit.TemplateFitAnswer("workvariance", Nothing, Nothing))
        Assert.Equal("Yes.", MPCTemplateFit.TemplateFitAnswer("criticaltasks", Nothing, Nothing))
    End Sub

    <Fact>
    Public Sub P6RefreshReadsTheActivitiesIntoTheRows()
        XmlBuildSettings("refreshp6xml")
        Setting("P6XMLFileName", P6File)
        Route(True, True)
        MPCP6Xml.P6Data = MPCP6Xml.ReadP6Xml(P6File)
        MPCXml.P6ReadIntoArrays(NewChart())
        Assert.Equal("Installation", MPCXml.xmlTaskName(6))
        Assert.Equal(1030, CInt(MPCXml.xmlUniqueID(6)))
        Assert.Equal(#4/10/2026 5:00:00 PM#, MPCXml.xmlFinishDate(6))
        Assert.Equal(#4/3/2026 5:00:00 PM#, MPCXml.xmlBaselineFinishDate(6))
    End Sub

    ''' <summary>The chart host's part: a chart whose tag names the template, MS Project with the file open,
    ''' Makeschedule, then a changed finish in Project and Refreshmulti.</summary>
    <Fact>
    Public Sub HostMakesAndRefreshesTheChart()
        Dim file As String = Path.Combine(WorkFolder, "host_project.xml")
        Directory.CreateDirectory(WorkFolder)
        IO.File.Copy(MspdiFile, file, True)
        XmlBuildSettings("build")
        ' The symbols carry the nickname that the refresh list gives the file.
        Setting("nicknameforbuild", "p1")
        Route(False, False)
        Dim chart As Object = NewChart()
        chart.SetExpandedScheduleTag("Refreshable,name,name,gantt,ganttbars-currentandbaseline,16,0,none,none")
        Dim app As Object = CreateObject("MSProject.Application")
        app.FileOpenEx(file)
        Dim host As New BrasaFen.BrasaFen.MilesProjMain
        host.Makeschedule(app.ActiveProject, chart)
        Assert.Equal({"Design", "Specification", "Design review", "Build", "Fabrication", "Installation", "Handover"}, LineNames(chart))
        Assert.Contains("04/10/2026", SymbolDates(chart, 6))

        app.ActiveProject.Tasks("Installation").Finish = #4/17/2026 5:00:00 PM#
        app.FileSave()
        host.Refreshmulti(app, app.ActiveProject, chart)
        Assert.Contains("04/17/2026", SymbolDates(chart, 6))
        Assert.DoesNotContain("04/10/2026", SymbolDates(chart, 6))
    End Sub
End Class

Imports System.IO
Imports BrasaFen
Imports Xunit

''' <summary>The rules the P6 reader, the DCMA and EAC assessments and the template fit apply to what they read.</summary>
Public Class RuleTests

    Private Shared ReadOnly P6File As String = Path.Combine(DataFolder, "demo_p6.xml")

    ''' <summary>A P6 file with two projects, each one WBS and one activity; a third activity has no dates.</summary>
    Private Shared Function TwoProjectFile() As String
        Dim target As String = Path.Combine(WorkFolder, "two_projects.xml")
        Directory.CreateDirectory(WorkFolder)
        Dim act = Function(oid As Integer, proj As Integer, wbs As Integer, name As String, dates As String) _
            "<Activity><ObjectId>" & oid & "</ObjectId><Id>X" & oid & "</Id><Name>" & name & "</Name><ProjectObjectId>" & proj &
            "</ProjectObjectId><WBSObjectId>" & wbs & "</WBSObjectId><Status>Not Started</Status>" & dates & "</Activity>"
        File.WriteAllText(target, "<APIBusinessObjects>" &
            "<Project><ObjectId>1</ObjectId><Id>N</Id><Name>North</Name><DataDate>2026-02-02T08:00:00</DataDate>" &
            "<WBS><ObjectId>11</ObjectId><ParentObjectId>1</ParentObjectId><Code>N1</Code><Name>Civil</Name></WBS>" &
            act(100, 1, 11, "Dig", "<StartDate>2026-02-02T08:00:00</StartDate><FinishDate>2026-02-13T17:00:00</FinishDate>") &
            act(101, 1, 11, "Survey", "") & "</Project>" &
            "<Project><ObjectId>2</ObjectId><Id>S</Id><Name>South</Name><DataDate>2026-03-02T08:00:00</DataDate>" &
            "<WBS><ObjectId>21</ObjectId><ParentObjectId>2</ParentObjectId><Code>S1</Code><Name>Power</Name></WBS>" &
            act(200, 2, 21, "Cable", "<StartDate>2026-03-02T08:00:00</StartDate><FinishDate>2026-03-20T17:00:00</FinishDate>") &
            "</Project></APIBusinessObjects>")
        Return target
    End Function

    <Fact>
    Public Sub P6ReaderTakesTheCurrentBaselineAndDropsDatelessActivities()
        Setting("P6SelectedProjectObjectIds", "")
        Dim p = MPCP6Xml.ReadP6Xml(P6File)
        Dim installation = p.Activities.Single(Function(a) a.Name = "Installation")
        Assert.True(installation.HasBaselineFinish)
        Assert.Equal(#4/3/2026 5:00:00 PM#, installation.BaselineFinish)
        Assert.Equal(12000.0, installation.BaselineCost)

        Dim two = MPCP6Xml.ReadP6Xml(TwoProjectFile())
        Assert.Equal(1, two.ExcludedDatelessCount)
        Assert.DoesNotContain(two.AllActivities, Function(a) a.Name = "Survey")
    End Sub

    <Fact>
    Public Sub P6ReaderRefusesAnMsProjectXmlFile()
        Dim p = MPCP6Xml.ReadP6Xml(Path.Combine(DataFolder, "demo_project.xml"))
        Assert.Contains("MSPDI", p.LoadError)
        Assert.Empty(p.Activities)
    End Sub

    <Fact>
    Public Sub P6ProjectSelectionLimitsTheActivitiesAndDataDate()
        Dim file As String = TwoProjectFile()
        Setting("P6SelectedProjectObjectIds", "2")
        Dim south = MPCP6Xml.ReadP6Xml(file)
        Assert.Equal({"Cable"}, south.Activities.Select(Function(a) a.Name).ToArray())
        Assert.Equal("South", south.ProjectName)

        ' Both projects: the file's title names the selection and the later data date stands.
        Setting("P6SelectedProjectObjectIds", "1,2")
        Dim both = MPCP6Xml.ReadP6Xml(file)
        Assert.Equal(2, both.Activities.Count)
        Assert.Equal("two_projects", both.ProjectName)
        Assert.Equal(#3/2/2026 8:00:00 AM#, both.DataDate)
        Setting("P6SelectedProjectObjectIds", "")
    End Sub

    <Fact>
    Public Sub P6FilterKeepsMatchingActivitiesAndTheirWbs()
        Setting("P6SelectedProjectObjectIds", "")
        Setting("P6FilterCount", "1")
        Setting("P6FilterField1", "Status")
        Setting("P6FilterValues1", "Not Started")
        Try
            Dim rows = MPCP6Xml.BuildP6OutlineRows(MPCP6Xml.ReadP6Xml(P6File))
            ' Only the two unstarted activities stay, under the one WBS that holds them.
            Assert.Equal({"B", "Installation", "Handover"},
                         rows.Select(Function(r) If(r.IsWbs, r.Wbs.Code, r.Act.Name)).ToArray())
        Finally
            Setting("P6FilterCount", "0")
        End Try
    End Sub

    ''' <summary>The host numbers the MSPDI tasks from the project summary; the library's rows start after it.</summary>
    <Fact>
    Public Sub XmlFinishDateChartTagsEachFinishWithItsOwnTask()
        XmlBuildSettings("buildxml")
        Setting("whichmain", "builtin")
        Setting("ptemplatename", "finishvsbaseline")
        Setting("XMLFilename", Path.Combine(DataFolder, "demo_project.xml"))
        Dim chart As Object = NewChart()
        Route(True, False)
        MPCWizMain.Getsetregistrysettings(1)
        MPCMainXml.MakeMPchart(chart)
        ' Line 2 is Specification (UID 2): finish and baseline finish 16 January.
        For s As Integer = 1 To CInt(chart.getnumberofsymbolsinline(2))
            Assert.StartsWith("2,", CStr(chart.getsymbolproperty(2, s, "SymbolTag")))
            Assert.Equal("01/16/2026", CStr(chart.getsymbolproperty(2, s, "Date")))
        Next
    End Sub

    <Fact>
    Public Sub DcmaCountsLogicConstraintAndResourceFaultsOverIncompleteActivities()
        Setting("P6SelectedProjectObjectIds", "")
        Dim a = MPCDcmaAssessment.RunDcmaAssessmentP6(MPCP6Xml.ReadP6Xml(P6File))
        Dim test = Function(n As Integer) a.Tests.Single(Function(t) t.Number = n)
        ' Three incomplete activities: Handover has no successor, Installation a mandatory finish,
        ' and of the two with work only Fabrication has a resource.
        Assert.Equal({1, 3, "FAIL"}, {CObj(test(1).Hits), test(1).Population, test(1).Status})
        Assert.Equal({1, 3, "FAIL"}, {CObj(test(5).Hits), test(5).Population, test(5).Status})
        Assert.Equal({1, 2, "FAIL"}, {CObj(test(10).Hits), test(10).Population, test(10).Status})
        Assert.Equal({0, 4, "PASS"}, {CObj(test(2).Hits), test(2).Population, test(2).Status})
        Assert.Equal(3, a.Failed)
    End Sub

    <Fact>
    Public Sub EacUsesTheEarnedValueFormulas()
        Setting("P6SelectedProjectObjectIds", "")
        Dim e = MPCEacProjection.RunEacProjectionP6(MPCP6Xml.ReadP6Xml(P6File))
        Assert.Equal({48000.0, 26000.0, 22000.0, 25500.0}, {e.BAC, e.BCWS, e.BCWP, e.ACWP})
        Assert.Equal(22000.0 / 25500.0, e.CPI, 9)
        Assert.Equal(22000.0 / 26000.0, e.SPI, 9)
        Assert.Equal(26000.0 / 22500.0, e.TCPI, 9)
        Assert.Equal(51500.0, e.EacOptimistic, 6)
        Assert.Equal(48000.0 / e.CPI, e.EacCPI, 6)
        Assert.Equal(25500.0 + 26000.0 / (e.CPI * e.SPI), e.EacComposite, 6)
    End Sub

    <Fact>
    Public Sub TemplateFitNamesWhatTheFileLacks()
        Route(True, True)
        Setting("P6SelectedProjectObjectIds", "1")
        Setting("P6XMLFileName", TwoProjectFile())
        MPCP6Xml.P6Data = MPCP6Xml.ReadP6Xml(TwoProjectFile())
        MPCTemplateFit.ForgetProfile()
        Assert.Equal("No, there are no resource assignments, cost values, or work values.",
                     MPCTemplateFit.TemplateFitAnswer("tasksbyresource", Nothing, Nothing))
        Assert.Equal("Yes.", MPCTemplateFit.TemplateFitAnswer("statusline", Nothing, Nothing))
        Assert.Equal("Yes.", MPCTemplateFit.TemplateFitAnswer("a template with no needs", Nothing, Nothing))
        Setting("P6SelectedProjectObjectIds", "")
    End Sub

    ''' <summary>The reduce-rows choice is saved where it is read, so the wizard finds it on its next load.</summary>
    <Fact>
    Public Sub ReduceRowsChoiceSurvivesSaveAndLoad()
        Setting("reducerows", "0")
        Try
            MPCWizMain.Getsetregistrysettings(1)
            MPCWizMain.iReduceRows = 1
            MPCWizMain.Getsetregistrysettings(2)
            MPCWizMain.iReduceRows = 0
            MPCWizMain.Getsetregistrysettings(1)
            Assert.Equal(1, MPCWizMain.iReduceRows)
        Finally
            Setting("reducerows", "0")
            MPCWizMain.iReduceRows = 0
        End Try
    End Sub

    ''' <summary>A code title with a comma comes back whole from the chart's schedule tag, and the
    ''' settings saved after it come back in their own places.</summary>
    <Fact>
    Public Sub ScheduleTagKeepsACommaInsideACodeTitle()
        Dim chart As Object = NewChart()
        MPCCodedFunctions.codedtitle(1) = "Steel, north"
        MPCCodedFunctions.CompareCodeLength = 7
        MPCAltezo.SaveScheduleTags(chart)
        MPCCodedFunctions.codedtitle(1) = ""
        MPCCodedFunctions.CompareCodeLength = 4
        MPCAltezo.GetScheduleTags(chart)
        Assert.Equal("Steel, north", MPCCodedFunctions.codedtitle(1))
        Assert.Equal(7, MPCCodedFunctions.CompareCodeLength)
    End Sub

    ''' <summary>Specification lasts 80 hours, ten 480-minute days, with no actual duration recorded.</summary>
    <Fact>
    Public Sub XmlRemainingDurationIsTheDurationNotYetDone()
        Setting("XMLFilename", Path.Combine(DataFolder, "demo_project.xml"))
        Dim chart As Object = NewChart()
        Route(True, False)
        MPCXml.Xmlreadfile(chart)
        Assert.Equal("Specification", MPCXml.GetTaskValuexml(2, "name", chart))
        Assert.Equal(10.0, CDbl(MPCXml.GetTaskValuexml(2, "remainingduration", chart)))
    End Sub

    ''' <summary>A second P6 file of 5001 activities in one WBS, the first with a start and no finish: the rows
    ''' stop at the arrays' end, and row 2 keeps no finish of Specification, row 2 of the first file.</summary>
    <Fact>
    Public Sub P6RowsStopAtTheArraysAndKeepNoDateOfAnEarlierFile()
        Setting("P6SelectedProjectObjectIds", "")
        Route(True, True)
        MPCP6Xml.P6Data = MPCP6Xml.ReadP6Xml(P6File)
        MPCXml.P6ReadIntoArrays(NewChart())
        Dim big As String = Path.Combine(WorkFolder, "big_p6.xml")
        Dim acts As New Text.StringBuilder("<Activity><ObjectId>1</ObjectId><Name>Start only</Name><ProjectObjectId>1</ProjectObjectId><WBSObjectId>11</WBSObjectId><StartDate>2026-02-02T08:00:00</StartDate></Activity>")
        For n As Integer = 2 To 5001
            acts.Append("<Activity><ObjectId>" & n & "</ObjectId><Name>A" & n & "</Name><ProjectObjectId>1</ProjectObjectId><WBSObjectId>11</WBSObjectId><StartDate>2026-02-02T08:00:00</StartDate><FinishDate>2026-02-13T17:00:00</FinishDate></Activity>")
        Next
        File.WriteAllText(big, "<APIBusinessObjects><Project><ObjectId>1</ObjectId><Id>N</Id><Name>North</Name>" &
            "<WBS><ObjectId>11</ObjectId><ParentObjectId>1</ParentObjectId><Code>N1</Code><Name>Civil</Name></WBS>" & acts.ToString() & "</Project></APIBusinessObjects>")
        MPCP6Xml.P6Data = MPCP6Xml.ReadP6Xml(big)
        MPCXml.P6ReadIntoArrays(NewChart())
        Assert.Equal("Start only", MPCXml.xmlTaskName(2))
        Assert.Equal(Nothing, MPCXml.xmlFinishDate(2))
        Assert.Equal(5000, MPCXml.XMLnumberoftasks)
    End Sub
End Class

Imports System.IO
Imports Xunit
Imports MSProject = Microsoft.Office.Interop.MSProject

''' <summary>The rules the jobs rest on, run in this process on the program's own modules: which tasks a
''' build takes, how a task's fields are read for tags, text and columns, which fields the pick lists
''' offer, and how a chart's refresh list is read.</summary>
Public Class RuleTests

    ''' <summary>The test schedule, opened in the MS Project stand-in as the build opens a Project file.</summary>
    Private Shared Function OpenPlan() As MSProject.Project
        Dim app As New MSProject.Application()
        app.FileOpen(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "plan.xml"))
        Return app.ActiveProject
    End Function

    Private Shared Function TaskNamed(ByVal p As MSProject.Project, ByVal name As String) As MSProject.Task
        For i As Integer = 1 To p.Tasks.Count
            If p.Tasks(i) IsNot Nothing AndAlso p.Tasks(i).Name = name Then Return p.Tasks(i)
        Next
        Return Nothing
    End Function

    ''' <summary>The task flag of the wizard's first window: a short or empty flag and "All tasks" take every
    ''' task; a flag field takes the tasks where it is set; a name that is no field takes none.</summary>
    <Fact>
    Public Sub TaskSelectFlagTakesTheTasksWhoseFlagIsSet()
        Dim p = OpenPlan()
        Dim flagged = TaskNamed(p, "Replace bearings"), other = TaskNamed(p, "Resurface deck")
        Try
            BrasaFen.MPCWizMain.SelectionFlag = ""
            Assert.True(TaskSelectFlag(other))
            BrasaFen.MPCWizMain.SelectionFlag = "All tasks"
            Assert.True(TaskSelectFlag(other))
            BrasaFen.MPCWizMain.SelectionFlag = "Flag1"
            Assert.True(TaskSelectFlag(flagged))
            Assert.False(TaskSelectFlag(other))
            BrasaFen.MPCWizMain.SelectionFlag = "Flag 21"
            Assert.False(TaskSelectFlag(flagged))
        Finally
            BrasaFen.MPCWizMain.SelectionFlag = ""
        End Try
    End Sub

    ''' <summary>GetTaskValue answers a field by its name as the pick lists spell it (any case, spaces
    ''' ignored): the tag field, custom text, and Project's status as its name.</summary>
    <Fact>
    Public Sub GetTaskValueReadsFieldsByTheirListedNames()
        Dim p = OpenPlan()
        Dim t = TaskNamed(p, "Replace bearings")
        Assert.Equal("5", GetTaskValue(t, "Unique ID"))
        Assert.Equal("Steel", GetTaskValue(t, "text1"))
        Assert.Equal("Complete", GetTaskValue(TaskNamed(p, "Inspect piers"), "Status"))
        Assert.Equal("Future Task", GetTaskValue(TaskNamed(p, "Resurface deck"), "status"))
    End Sub

    ''' <summary>The field pick lists leave out the enterprise, GUID and other fields a chart can't show,
    ''' by part of the name or the whole name, and keep the rest.</summary>
    <Fact>
    Public Sub CuratedFieldsLeaveOutFieldsAChartCannotShow()
        Assert.False(IsCuratedTaskField("Enterprise Text1"))
        Assert.False(IsCuratedTaskField("GUID"))
        Assert.False(IsCuratedTaskField("Active"))
        Assert.False(IsCuratedTaskField("Baseline Fixed Cost Accrual"))
        Assert.True(IsCuratedTaskField("Baseline Cost"))
        Assert.True(IsCuratedTaskField("Fixed Cost Accrual"))
        Assert.True(IsCuratedTaskField("Text1"))
    End Sub

    ''' <summary>A chart's refresh list "&lt;nick&gt;file||||..." gives each file with its nickname; the
    ''' answer is the last entry's index.</summary>
    <Fact>
    Public Sub RefreshListGivesEachFileWithItsNickname()
        Assert.Equal(1, GetMasterRefreshListFromRegistry("<A>/plans/a.xml||||<B2>/plans/b.xml||||"))
        Assert.Equal({"A", "B2"}, {refreshmultinicknames(0), refreshmultinicknames(1)})
        Assert.Equal({"/plans/a.xml", "/plans/b.xml"}, {refreshmultifilenames(0), refreshmultifilenames(1)})
    End Sub

    ''' <summary>GetTaskValue gives finish slack in the same unit as free slack (Project keeps both in
    ''' minutes): two working days of each read the same.</summary>
    <Fact>
    Public Sub GetTaskValueGivesFinishSlackInTheUnitOfTheOtherSlacks()
        Dim p = OpenPlan()
        Dim t = TaskNamed(p, "Replace bearings")
        Dim open = MPCFormsFns.objproject
        Try
            MPCFormsFns.objproject = p
            t.FinishSlack = 960
            t.FreeSlack = 960
            Assert.Equal("2 days", GetTaskValue(t, "Free Slack"))
            Assert.Equal("2 days", GetTaskValue(t, "Finish Slack"))
        Finally
            MPCFormsFns.objproject = open
        End Try
    End Sub

End Class

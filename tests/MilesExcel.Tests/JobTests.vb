Imports System.IO
Imports ExcelWizDLL
Imports Xunit

''' <summary>
''' One test a job: each enters the library as MilesExcel's start does (CommonClass with the running
''' Excel), then uses the window's and the pages' own handlers as the clicks would, and reads the
''' chart the chart host saved.
''' </summary>
Public Class JobTests

    ''' <summary>A saved chart with the six tasks' finish milestones tagged by unique ID, one a line.</summary>
    Private Shared Function MakeChartFile(folder As String) As String
        ' The six finish dates match the unshifted workbook's finishes in unique ID order, so line
        ' i carries task i's finish and a later shift shows as a moved date.
        Dim path As String = IO.Path.Combine(folder, "existing.mlr")
        Dim m As Object = Global.HostObjects.GetObject(path)
        Dim finishes As String() = {"06/30/2026", "02/13/2026", "02/20/2026", "05/29/2026", "06/26/2026", "06/30/2026"}
        For i As Integer = 1 To 6
            ' Column 1 of line i gets "Unique ID 1" through "Unique ID 6", built from the first
            ' header and the line number.
            m.PutCell(i, 1, Headers(0) & " " & i)
            ' The last argument is the symbol's tag: the task's unique ID, then "finish", then
            ' four "none" parts. The link and refresh tests read this back as SymbolTag to see how
            ' the program matched or retagged the symbol.
            m.AddSymbol(i, finishes(i - 1), 4, 0, 0, 0, 0, 0, 12, 0, "", "", "", i & ",finish,none,none,none,none")
        Next
        ' The chart is closed here, before any test points the program at it through
        ' refreshmilestonesfilename.
        m.Close()
        Return path
    End Function

    <Fact>
    Public Sub WizardBuildDrawsAGanttChartOfTheSheet()
        ' NewRun clears the last test's forms and settings and gives the chart host a folder of
        ' its own. This is why SavedCharts(folder).Last() below can only be this build's chart.
        Dim folder As String = NewRun()
        Dim app = OpenExcel(MakeWorkbook(folder))
        ' As the data graph and stoplight pages save them: graph 1 = BAC, finish vs baseline finish.
        SetSetting("xlsvs1", "BAC")
        SetSetting("xlsstoplighttype", "comparetwodatecolumns")
        SetSetting("xlsstoplightcolA", "Finish")
        SetSetting("xlsstoplightcolB", "Baseline Finish")
        ' ShowTheWizard creates the library's shared forms, such as FormXLSMainWindowx, that the
        ' handlers below are called on.
        Call New CommonClass().ShowTheWizard(app)
        FormXLSMainWindowx.Show() ' as the start shows it: its Load maps the sheet's fields
        FormXLSMainWindowx.HandleWizard()
        ' While the chart is built, any modal box showing a "Yes" or "close" button has it
        ' pressed, in that order of preference.
        Using New Answerer("Yes", "close")
            Click(FormXLSWizardChooseSymbologyx, "BTN_MakeChart_Click")
        End Using
        Dim chart As String = SavedCharts(folder).Last()
        ' The six sheet rows give six line records, one line per task.
        Assert.Equal(6, Records(chart, "line").Count)
        ' Value set 1 is BAC, read from chart column 6; the stoplight takes the first free right
        ' column (11) and compares the two after it.
        Assert.Equal("BAC", Records(chart, "scope", "valueset 1", "Name")(0)(3))
        Assert.Equal("6", Records(chart, "scope", "valueset 1", "Type3Column")(0)(3))
        Assert.Equal("500", Records(chart, "cell", "4", "6")(0)(3))
        Assert.Equal({"12", "13"}, {Records(chart, "scope", "calculationcolumn 11", "Factor1")(0)(3), Records(chart, "scope", "calculationcolumn 11", "Factor2")(0)(3)})
        ' Build's finish and baseline finish land in the two factor columns in M/d/yyyy form.
        ' Symbol dates below use MM/dd/yyyy instead.
        Assert.Equal({"5/29/2026", "5/15/2026"}, {Records(chart, "cell", "4", "12")(0)(3), Records(chart, "cell", "4", "13")(0)(3)})
        ' The layout page's date range starts at the first task.
        Dim first, last As Date
        ' XLSSheetDateSpan fills first and last by reference and returns True when it found a
        ' span. The earliest start is Project Alpha's, 1/5/2026.
        Assert.True(XLSSheetDateSpan(first, last))
        Assert.Equal(#1/5/2026#, first)
        Assert.Equal("Build", Records(chart, "cell", "4", "1")(0)(3))
        ' Build starts and finishes on different days, so it gets two symbols: symbol 1 tagged as
        ' its start, symbol 2 dated at its finish.
        Assert.Equal("4,start,none,none,none,none", SymbolProp(chart, 4, 1, "SymbolTag"))
        Assert.Equal("05/29/2026", SymbolProp(chart, 4, 2, "Date"))
        ' The design review starts and finishes on one day: a milestone, one symbol.
        Assert.Single(Records(chart, "symbol", "3"))
    End Sub

    <Fact>
    Public Sub BuiltInEarnedValueTemplateFillsItsColumnsAndStatusDate()
        Dim folder As String = NewRun()
        Dim app = OpenExcel(MakeWorkbook(folder))
        ' These settings stand in for the template and field picks a user would make on the
        ' built-in template page.
        SetSetting("xlslastbuiltintemplate", "earnedvaluedashboard")
        SetSetting("evbacfield", "BAC")
        SetSetting("evactualcostfield", "Actual Cost")
        SetSetting("evpercentfield", "% Complete")
        SetSetting("exstatusdate", "03/31/2026")
        Call New CommonClass().ShowTheWizard(app)
        FormXLSMainWindowx.HandleBuiltin()
        Using New Answerer("Yes", "close")
            ' The earned value build is started from the chart type page's own handler.
            Click(FormXLSWizardChartTypex, "BTN_MakeChart_Click_1")
        End Using
        Dim chart As String = SavedCharts(folder).Last()
        ' Earned value dashboard columns: actual cost 3, budget 4, name 5.
        Assert.Equal("180", Records(chart, "cell", "4", "3")(0)(3))
        Assert.Equal("500", Records(chart, "cell", "4", "4")(0)(3))
        Assert.Equal("Build", Records(chart, "cell", "4", "5")(0)(3))
        Assert.Equal("30", Records(chart, "lineprop", "4", "PercentComplete")(0)(3))
        ' The status date given in exstatusdate becomes the chart's current date.
        Assert.Equal("03/31/2026", Records(chart, "scope", "misc", "CurrentDate")(0)(3))
    End Sub

    <Fact>
    Public Sub SwimLaneBuildPutsEachCodeOnItsOwnLane()
        Dim folder As String = NewRun()
        Dim app = OpenExcel(MakeWorkbook(folder))
        SetSetting("swimcodedtype", "Coded Finish Dates")
        SetSetting("swimgroupcode", "8")    ' the ninth column, Code
        Call New CommonClass().ShowTheWizard(app)
        FormXLSMainWindowx.HandleSwim()
        ' This opens FormXLSCodeDefinitions3x, the code definitions form that the next calls use.
        Click(FormXLSWizardSwimLanex, "BTN_SetUpCodes_Click")
        Using New Answerer("Yes", "OK")
            ' Reading the codes from the sheet may raise a question and a report; the answerer
            ' confirms with "Yes" and closes with "OK".
            Click(FormXLSCodeDefinitions3x, "BTNGetFromFile_Click")
        End Using
        Click(FormXLSCodeDefinitions3x, "WIZOKBUTTON_Click")
        Using New Answerer("Yes", "close")
            Click(FormXLSWizardSwimLanex, "BTN_MakeChart_Click")
        End Using
        Dim chart As String = SavedCharts(folder).Last()
        ' The lanes follow the codes' first appearance down the sheet: Design (rows of IDs 1 to
        ' 3), Build (ID 4), Test (IDs 5 and 6).
        Assert.Equal({"Design", "Build", "Test"}, Records(chart, "cell").Where(Function(r) r(2) = "1").Select(Function(r) r(3)).ToArray())
        ' Lane 1 holds the three Design tasks' finishes and lane 3 the two Test tasks'.
        Assert.Equal(3, Records(chart, "symbol", "1").Count)
        Assert.Equal(2, Records(chart, "symbol", "3").Count)
    End Sub

    <Fact>
    Public Sub ProfileIsSavedMakesTheChartAndIsDeleted()
        Dim folder As String = NewRun()
        Dim app = OpenExcel(MakeWorkbook(folder))
        Call New CommonClass().ShowTheWizard(app)
        ' The profile name is typed into the main window's combo box, found by its control name.
        Dim profiles = CType(FormXLSMainWindowx.Controls.Find("CB_Profiles", True)(0), ComboBox)
        profiles.Text = "Plan1"
        Using New Answerer("OK")
            Click(FormXLSMainWindowx, "BTN_SaveSettings_Click")
        End Using
        ' Saving the profile adds its name to the combo box's items.
        Assert.Contains("Plan1", profiles.Items.Cast(Of String)())
        Using New Answerer("Yes", "close")
            Click(FormXLSMainWindowx, "BTNMakeChart_Click")
        End Using
        ' The profile keeps the default template, finish dates scattered: the five leaf finishes
        ' on their summary's lane.
        Dim chart As String = SavedCharts(folder).Last()
        Assert.Equal("Project Alpha", Records(chart, "cell", "1", "1")(0)(3))
        ' Of the six tasks, the five at outline level 2 are leaves, so their five finishes share
        ' the summary's lane.
        Assert.Equal(5, Records(chart, "symbol", "1").Count)
        ' The build also writes a creation log to the user's personal folder, and that log reports
        ' the same five tasks.
        Assert.Contains("Tasks added:    5", File.ReadAllText(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "milesexcelcreation.txt")))
        Using New Answerer("Yes")
            ' Deleting asks for confirmation, which the answerer gives with "Yes".
            Click(FormXLSMainWindowx, "BTN_DeleteSettings_Click")
        End Using
        Assert.DoesNotContain("Plan1", profiles.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub RefreshMovesTaggedDatesAndAnchorsTheSlips()
        Dim folder As String = NewRun()
        ' The chart is made from the unshifted dates, while the workbook below moves every finish
        ' 7 days later.
        Dim chart As String = MakeChartFile(folder)
        Dim app = OpenExcel(MakeWorkbook(folder, 7))
        SetSetting("refreshmilestonesfilename", chart)
        SetSetting("RefreshOpt_handleSlips", "1")
        ' With slip handling on and the anchor action chosen, each moved symbol keeps a second
        ' symbol at its old date.
        SetSetting("RefreshOpt_slipAction", "anchor")
        ' The answerer starts the refresh, closes its report, and answers any "No" question with
        ' No.
        Using New Answerer("refresh", "close", "No")
            Call New CommonClass().StartRefresh(app)
        End Using
        ' Build's finish moves from 05/29/2026 by 7 days, to 06/05/2026.
        Assert.Equal("06/05/2026", SymbolProp(chart, 4, 1, "Date"))
        ' The anchor keeps the old date, joined to the moved symbol.
        Assert.Equal("05/29/2026", SymbolProp(chart, 4, 2, "Date"))
        ' The anchor's tag names the task's unique ID and the moved date kind.
        Assert.Equal("slip:4:finish", SymbolProp(chart, 4, 2, "SymbolTag"))
        ' All six finishes moved, so six slips are counted.
        Assert.Contains("Slips marked (anchor): 6", File.ReadAllText(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "milesexcelrefresh.txt")))
    End Sub

    <Fact>
    Public Sub LinkRowsAddsTheSelectedRowsOntoTheChosenLine()
        Dim folder As String = NewRun()
        Dim chart As String = MakeChartFile(folder)
        Dim app = OpenExcel(MakeWorkbook(folder))
        SetSetting("refreshmilestonesfilename", chart)
        SetSetting("LinkToExcelMilestonesRow", "2")
        ' Sheet rows 5 and 6 hold Build (ID 4) and Test (ID 5); row 1 is the header and task n
        ' sits in row n + 1.
        app.ActiveSheet.Range("A5:K6").Select()
        Using New Answerer("link", "OK")
            Call New CommonClass().StartLink(app, "linktoexcelrows")
        End Using
        Assert.Equal("4,finish,taskname,none,none,none", SymbolProp(chart, 2, 2, "SymbolTag"))
        ' The second selected row, Test, becomes symbol 3 and shows its task name as text.
        Assert.Equal("Test", SymbolProp(chart, 2, 3, "SymbolText"))
    End Sub

    <Fact>
    Public Sub LinkSymbolRetagsTheSymbolToTheSelectedRow()
        Dim folder As String = NewRun()
        Dim chart As String = MakeChartFile(folder)
        Dim app = OpenExcel(MakeWorkbook(folder, 3))
        SetSetting("refreshmilestonesfilename", chart)
        SetSetting("LinkToExcelMilestonesRow", "3")
        SetSetting("LinkToExcelMilestonesSymbol", "1")
        app.ActiveSheet.Range("A7:K7").Select()
        Using New Answerer("link", "OK")
            Call New CommonClass().StartLink(app, "linktoexcelrowssymbol")
        End Using
        Assert.StartsWith("6,finish", SymbolProp(chart, 3, 1, "SymbolTag"))
    End Sub

    <Fact>
    Public Sub AutoDetectMapsTheSheetsColumns()
        Dim folder As String = NewRun()
        Dim app = OpenExcel(MakeWorkbook(folder))
        Call New CommonClass().ShowTheWizard(app)
        FormXLSMainWindowx.ForceAutoDetect()
        ' The first seven headers sit in sheet columns 1 to 7, and auto detect gives each field
        ' its column number.
        Assert.Equal({1, 2, 3, 4, 5, 6, 7}, {iUniqueID, iTaskName, iStartDate, iFinishDate, iOutlineLevel, iPercentComplete, iBaselineFinish})
    End Sub

    <Fact>
    Public Sub TemplateFitAnswersFromTheMapAndThePicks()
        Dim folder As String = NewRun()
        Dim app = OpenExcel(MakeWorkbook(folder))
        Call New CommonClass().ShowTheWizard(app)
        FormXLSMainWindowx.ForceAutoDetect()
        ' With no budget, actual cost or percent field picked, the fit answer names all three.
        Assert.Equal("No, pick the Budget, Actual cost and % complete fields.", XLSTemplateFit.TemplateFitAnswer("earnedvaluedashboard", "none", "none", "none"))
        Assert.Equal("Yes.", XLSTemplateFit.TemplateFitAnswer("earnedvaluedashboard", "BAC", "Actual Cost", "% Complete"))
    End Sub

    <Fact>
    Public Sub CodedPresentationTimelinePutsEachCodeOnItsOwnLane()
        Dim folder As String = NewRun()
        Dim app = OpenExcel(MakeWorkbook(folder))
        SetSetting("swimcodedtype", "Coded Presentation Timeline")
        SetSetting("swimgroupcode", "8")    ' the ninth column, Code
        Call New CommonClass().ShowTheWizard(app)
        ' Unlike the swim lane test, this test shows the main window first, so that its Load maps
        ' the fields before the presentation timeline build.
        FormXLSMainWindowx.Show() ' as the start shows it: its Load maps the sheet's fields
        FormXLSMainWindowx.HandleSwim()
        Click(FormXLSWizardSwimLanex, "BTN_SetUpCodes_Click")
        Using New Answerer("Yes", "OK")
            Click(FormXLSCodeDefinitions3x, "BTNGetFromFile_Click")
        End Using
        Click(FormXLSCodeDefinitions3x, "WIZOKBUTTON_Click")
        Using New Answerer("Yes", "close")
            Click(FormXLSWizardSwimLanex, "BTN_MakeChart_Click")
        End Using
        Dim chart As String = SavedCharts(folder).Last()
        Assert.Equal({"Design", "Build", "Test"}, Records(chart, "cell").Where(Function(r) r(2) = "1").Select(Function(r) r(3)).ToArray())
        Assert.Equal(3, Records(chart, "symbol", "1").Count)
        Assert.Equal(2, Records(chart, "symbol", "3").Count)
    End Sub

    <Fact>
    Public Sub LinkRowsKeepsTheFieldMapTheUserMade()
        Dim folder As String = NewRun()
        Dim chart As String = MakeChartFile(folder)
        Dim app = OpenExcel(MakeWorkbook(folder))
        SetSetting("refreshmilestonesfilename", chart)
        SetSetting("LinkToExcelMilestonesRow", "2")
        ' The user maps the task name to the Status column in the fields dialog, no profile loaded.
        Call New CommonClass().ShowTheWizard(app)
        FormXLSMainWindowx.Show()
        ' Selecting index 8 maps the task name to sheet column 8, Status, as the assertions below
        ' check through iTaskName.
        CType(FormXLSMapFields.Instance.Controls.Find("CB_Name", True)(0), ComboBox).SelectedIndex = 8
        ' Pressing OK in the fields dialog keeps this map; with no profile loaded, the later link
        ' must not replace it with auto detected columns.
        Click(FormXLSMapFields.Instance, "BTNOK_Click")
        app.ActiveSheet.Range("A5:K6").Select()
        Using New Answerer("link", "OK")
            Call New CommonClass().StartLink(app, "linktoexcelrows")
        End Using
        Assert.Equal(8, iTaskName)
        ' The text of symbol 3 comes from Test's Status column, "Future", instead of its name.
        Assert.Equal("Future", SymbolProp(chart, 2, 3, "SymbolText"))
    End Sub

    <Fact>
    Public Sub AnsiCPaperSizeMakesA22By17InchPage()
        Dim folder As String = NewRun()
        Dim app = OpenExcel(MakeWorkbook(folder))
        Call New CommonClass().ShowTheWizard(app)
        FormXLSMainWindowx.Show() ' as the start shows it: its Load maps the sheet's fields
        FormXLSMainWindowx.HandleBuiltin()
        ' A new layout page is made and stored in the shared field that the finish handler is
        ' called on.
        FormXLSWizardLayoutx = New FormXLSWizardLayout
        FormXLSWizardLayoutx.Show()
        Dim sizes = CType(FormXLSWizardLayoutx.Controls.Find("CBPaperSizes", True)(0), ComboBox)
        ' The first paper size whose name starts with "Ansi C" is chosen, whatever follows in its
        ' listed name.
        sizes.SelectedItem = sizes.Items.Cast(Of String)().First(Function(n) n.StartsWith("Ansi C"))
        Using New Answerer("Yes", "close")
            Click(FormXLSWizardLayoutx, "WIZFINISHBUTTON_Click")
        End Using
        Dim chart As String = SavedCharts(folder).Last()
        ' The chart's page scope records that size as 22 wide by 17 high.
        Assert.Equal({"22", "17"}, {Records(chart, "scope", "page", "Width")(0)(3), Records(chart, "scope", "page", "Height")(0)(3)})
    End Sub

End Class

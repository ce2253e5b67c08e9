Imports ClosedXML.Excel
Imports ExcelWizDLL
Imports Xunit

''' <summary>The rules the jobs rest on: the field guess, the template fit answer, slip marking and tag matching.</summary>
Public Class RuleTests

    ''' <summary>
    ''' Row 1 holds six headers. Row 2 gives the first three columns a date and the other three
    ''' their zero-based index (3, 4, 5), so the guess must choose among the date columns by header
    ''' text alone.
    ''' </summary>
    <Fact>
    Public Sub AutoDetectTakesSpecificHeadersBeforeLooseOnes()
        Dim folder As String = NewRun()
        Dim path As String = IO.Path.Combine(folder, "other.xlsx")
        Using wb As New XLWorkbook()
            Dim ws = wb.AddWorksheet("Plan")
            Dim heads As String() = {"Baseline Start", "Start Date", "End", "ID", "% Done", "Name"}
            For c As Integer = 0 To heads.Length - 1
                ws.Cell(1, c + 1).Value = heads(c)
                ws.Cell(2, c + 1).Value = If(c < 3, XLCellValue.FromObject(#3/2/2026#), XLCellValue.FromObject(c))
            Next
            wb.SaveAs(path)
        End Using
        ' The wizard is opened on the workbook first. The assertion then reads the column numbers,
        ' counted from 1, that ForceAutoDetect leaves in the shared fields.
        Call New CommonClass().ShowTheWizard(OpenExcel(path))
        FormXLSMainWindowx.ForceAutoDetect()
        ' "Baseline Start" is not taken for the start; "ID" goes last, only to what is left.
        Assert.Equal({1, 2, 3, 4, 5, 6}, {iBaselineStart, iStartDate, iFinishDate, iUniqueID, iPercentComplete, iTaskName})
    End Sub

    ''' <summary>
    ''' Each row gives a template name, the three picked fields and the expected answer. An unknown
    ''' template name answers "Yes.", the same as a template that lacks nothing.
    ''' </summary>
    <Theory>
    <InlineData("keydates", "none", "none", "none", "No, Date1 to Date 5 (key dates) are not mapped.")>
    <InlineData("finishvsbaseline", "none", "none", "none", "Yes.")>
    <InlineData("statuscoloredbarchart", "BAC", "Actual Cost", "none", "No, pick the Status field.")>
    <InlineData("notatemplate", "none", "none", "none", "Yes.")>
    Public Sub TemplateFitNamesWhatTheTemplateLacks(template As String, bac As String, cost As String, third As String, answer As String)
        Dim folder As String = NewRun()
        Call New CommonClass().ShowTheWizard(OpenExcel(MakeWorkbook(folder)))
        FormXLSMainWindowx.ForceAutoDetect()
        Assert.Equal(answer, XLSTemplateFit.TemplateFitAnswer(template, bac, cost, third))
    End Sub

    ''' <summary>A chart with one finish symbol of type 4 tagged to task 4.</summary>
    Private Shared Function OneSymbolChart(folder As String) As Object
        Dim m As Object = Global.HostObjects.GetObject(IO.Path.Combine(folder, "slip.mlr"))
        ' The last argument is the tag. Its first two fields, task 4 and finish, reappear in the
        ' slip symbol's tag as "slip:4:finish".
        m.AddSymbol(1, "06/05/2026", 4, 0, 0, 0, 0, 0, 12, 0, "", "", "", "4,finish,none,none,none,none")
        Return m
    End Function

    ''' <summary>
    ''' The slip action setting picks the added symbol's look: anchor gives type 4 with connector 1,
    ''' and baseline gives type 6 with connector 0.
    ''' </summary>
    <Theory>
    <InlineData("anchor", 4, 1)>
    <InlineData("baseline", 6, 0)>
    Public Sub QueuedSlipSymbolKeepsTheOldDate(action As String, symbolType As Integer, connector As Integer)
        Dim folder As String = NewRun()
        ' The action is stored before LoadSlipSettings so that it is read from the settings.
        SetSetting("RefreshOpt_slipAction", action)
        Dim m As Object = OneSymbolChart(folder)
        XLSSlipMarking.LoadSlipSettings(True)
        XLSSlipMarking.MarkSlip(1, 1, "05/29/2026", "06/05/2026", m)
        XLSSlipMarking.ApplyQueuedSlipSymbols(m)
        Assert.Equal(2, CInt(m.GetNumberOfSymbolsInLine(1)))
        Assert.Equal("05/29/2026", CStr(m.GetSymbolProperty(1, 2, "Date")))
        Assert.Equal(symbolType, CInt(m.GetSymbolProperty(1, 2, "SymbolType")))
        Assert.Equal(connector, CInt(m.GetSymbolProperty(1, 2, "HorizontalConnectorType")))
        Assert.Equal("slip:4:finish", CStr(m.GetSymbolProperty(1, 2, "SymbolTag")))
    End Sub

    <Fact>
    Public Sub ReportedSlipQueuesNothing()
        Dim folder As String = NewRun()
        SetSetting("RefreshOpt_slipAction", "restyle")
        Dim m As Object = OneSymbolChart(folder)
        ' With restyle and False, nothing is queued: the line keeps its one symbol and the slip
        ' report section stays empty.
        XLSSlipMarking.LoadSlipSettings(False)
        XLSSlipMarking.MarkSlip(1, 1, "05/29/2026", "06/05/2026", m)
        XLSSlipMarking.ApplyQueuedSlipSymbols(m)
        Assert.Equal(1, CInt(m.GetNumberOfSymbolsInLine(1)))
        Assert.Equal("", XLSSlipMarking.SlipReportSection())
    End Sub

    <Fact>
    Public Sub RefreshMovesOnlySymbolsTaggedToASheetRow()
        Dim folder As String = NewRun()
        Dim chart As String = IO.Path.Combine(folder, "tags.mlr")
        Dim m As Object = Global.HostObjects.GetObject(chart)
        m.AddSymbol(1, "05/29/2026", 4, 0, 0, 0, 0, 0, 12, 0, "", "", "", "4,finish,none,none,none,none")
        m.AddSymbol(1, "05/29/2026", 4, 0, 0, 0, 0, 0, 12, 0, "", "", "", "99,finish,none,none,none,none")
        m.AddSymbol(1, "05/29/2026", 4, 0, 0, 0, 0, 0, 12, 0, "", "", "", "")
        ' The chart is closed before the refresh opens the same file through the
        ' refreshmilestonesfilename setting.
        m.Close()
        Dim app = OpenExcel(MakeWorkbook(folder, 7))
        SetSetting("refreshmilestonesfilename", chart)
        Using New Answerer("refresh", "close", "No")
            Call New CommonClass().StartRefresh(app)
        End Using
        ' The dates are read back from the chart file after the refresh has finished.
        Assert.Equal({"06/05/2026", "05/29/2026", "05/29/2026"}, {SymbolProp(chart, 1, 1, "Date"), SymbolProp(chart, 1, 2, "Date"), SymbolProp(chart, 1, 3, "Date")})
    End Sub

End Class

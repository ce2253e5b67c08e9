Imports System.IO
Imports System.Reflection
Imports ClosedXML.Excel
Imports ExcelWizDLL
Imports XL = Microsoft.Office.Interop.Excel

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a workbook they make, the settings the program reads (app "milestones",
''' section "cyvovex"), a chart folder of their own, the running Excel, and an answerer that
''' presses the buttons of the program's modal boxes as a user would.
''' </summary>
Friend Module Host

    Public ReadOnly Headers As String() = {"Unique ID", "Task Name", "Start", "Finish", "Outline Level", "% Complete",
                                           "Baseline Finish", "Status", "Code", "BAC", "Actual Cost"}

    ''' <summary>Six tasks under one summary; finishShift moves every finish date by that many days.</summary>
    Public Function MakeWorkbook(folder As String, Optional finishShift As Integer = 0) As String
        Dim rows As Object()() = {
            New Object() {1, "Project Alpha", #1/5/2026#, #6/30/2026#, 1, 40, #6/15/2026#, "On Schedule", "Design", 1000, 450},
            New Object() {2, "Requirements", #1/6/2026#, #2/13/2026#, 2, 100, #2/10/2026#, "Complete", "Design", 200, 210},
            New Object() {3, "Design review", #2/20/2026#, #2/20/2026#, 2, 100, #2/20/2026#, "Complete", "Design", 0, 0},
            New Object() {4, "Build", #2/23/2026#, #5/29/2026#, 2, 30, #5/15/2026#, "Behind", "Build", 500, 180},
            New Object() {5, "Test", #6/1/2026#, #6/26/2026#, 2, 0, #6/12/2026#, "Future", "Test", 250, 0},
            New Object() {6, "Release", #6/30/2026#, #6/30/2026#, 2, 0, #6/15/2026#, "Future", "Test", 50, 0}}
        Dim path As String = IO.Path.Combine(folder, "plan.xlsx")
        Using wb As New XLWorkbook()
            Dim ws = wb.AddWorksheet("Tasks")
            For c As Integer = 0 To Headers.Length - 1
                ws.Cell(1, c + 1).Value = Headers(c)
            Next
            For r As Integer = 0 To rows.Length - 1
                For c As Integer = 0 To rows(r).Length - 1
                    Dim v As Object = rows(r)(c)
                    If c = 3 Then v = CDate(v).AddDays(finishShift)
                    ws.Cell(r + 2, c + 1).Value = XLCellValue.FromObject(v)
                Next
            Next
            wb.SaveAs(path)
        End Using
        Return path
    End Function

    ''' <summary>A fresh folder for the run's files, fresh settings, and the chart host saving its charts there.</summary>
    Public Function NewRun() As String
        ' Each job starts in a new process; here the windows and the build choice of the last
        ' test go, as they would with that process.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        For Each fld As FieldInfo In GetType(XLSCommonFunctions).GetFields(BindingFlags.Static Or BindingFlags.Public)
            If GetType(Form).IsAssignableFrom(fld.FieldType) Then fld.SetValue(Nothing, Nothing)
        Next
        iCoded = 0
        objMilestonesTemp = Nothing
        ClearSheetCache()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "milesexcel-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Try : DeleteSetting("milestones", "cyvovex") : Catch : End Try
        SaveSetting("milestones", "charthost", "chartfolder", folder)
        SetSetting("sysfolder", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sys") & "/")
        Environment.SetEnvironmentVariable("TEMP", folder)
        Return folder
    End Function

    Public Sub SetSetting(key As String, value As String)
        SaveSetting("milestones", "cyvovex", key, value)
    End Sub

    ''' <summary>The running Excel with the workbook open on its sheet.</summary>
    Public Function OpenExcel(workbook As String) As XL.Application
        Dim app As New XL.Application()
        app.Workbooks.Open(workbook)
        Return app
    End Function

    ''' <summary>Calls a form's own event handler, as a click on that control does.</summary>
    Public Sub Click(target As Object, handler As String)
        Dim m As MethodInfo = target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        m.Invoke(target, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>The chart files (.mlr) the chart host saved in the folder, newest last.</summary>
    Public Function SavedCharts(folder As String) As String()
        Return Directory.GetFiles(folder, "*.mlr").OrderBy(Function(f) File.GetLastWriteTimeUtc(f)).ToArray()
    End Function

    ''' <summary>The records of a saved chart whose first fields are the given ones.</summary>
    Public Function Records(chartFile As String, ParamArray first As String()) As List(Of String())
        Return File.ReadAllLines(chartFile).Select(Function(l) l.Split(ChrW(9))).
            Where(Function(f) f.Length >= first.Length AndAlso Enumerable.Range(0, first.Length).All(Function(i) f(i) = first(i))).ToList()
    End Function

    ''' <summary>A symbol property of line n, symbol i, or Nothing.</summary>
    Public Function SymbolProp(chartFile As String, n As Integer, i As Integer, name As String) As String
        Dim r = Records(chartFile, "symbolprop", CStr(n), CStr(i), name)
        Return If(r.Count = 0, Nothing, r(0)(4))
    End Function

    ''' <summary>
    ''' While it lives, presses the first of the given buttons found on any open box (a message
    ''' box, a report, a dialog), the way a user answers them.
    ''' </summary>
    Friend Class Answerer
        Implements IDisposable
        Private ReadOnly mTimer As New Timer With {.Interval = 200}
        Private ReadOnly mButtons As String()

        Public Sub New(ParamArray buttons As String())
            mButtons = buttons
            AddHandler mTimer.Tick, AddressOf Answer
            mTimer.Start()
        End Sub

        Private Sub Answer(sender As Object, e As EventArgs)
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If Not f.Visible OrElse Not f.Modal Then Continue For
                For Each wanted As String In mButtons
                    Dim b As Button = FindButton(f, wanted)
                    If b IsNot Nothing Then
                        ' Pressed after this tick returns, so a box the press opens is answered too.
                        mTimer.Stop()
                        f.BeginInvoke(New Action(Sub()
                                                     mTimer.Start()
                                                     b.PerformClick()
                                                 End Sub))
                        Return
                    End If
                Next
            Next
        End Sub

        Private Shared Function FindButton(c As Control, text As String) As Button
            For Each child As Control In c.Controls
                Dim b As Button = TryCast(child, Button)
                If b IsNot Nothing AndAlso b.Visible AndAlso b.Enabled AndAlso b.Text.Replace("&", "") = text Then Return b
                Dim inner As Button = FindButton(child, text)
                If inner IsNot Nothing Then Return inner
            Next
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mTimer.Stop()
            mTimer.Dispose()
        End Sub
    End Class

End Module

Imports System.IO
Imports Xunit

''' <summary>A program of this repository run from its start as a process (mono, the Xvfb display in
''' $DISPLAY, MONO_IOMAP=all) with HOME set to a test's home; each test project adds its constructor
''' and the way it finds and clicks its windows with xdotool.</summary>
Partial Friend Class ProgramRun
    Implements IDisposable

    Private _process As Process
    Private _name As String
    Private ReadOnly _output As New Text.StringBuilder()

    ''' <summary>Starts program (an .exe beside the tests) with HOME set to home; a variable whose
    ''' value is Nothing is taken out of the environment.</summary>
    Private Sub Start(ByVal program As String, ByVal home As String, ByVal environment As IDictionary(Of String, String))
        Assert.False(String.IsNullOrEmpty(System.Environment.GetEnvironmentVariable("DISPLAY")), "The job tests need an X display (Xvfb) in DISPLAY.")
        _name = program
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, program & ".exe") & """") With {
            .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True}
        psi.EnvironmentVariables("HOME") = home
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        For Each kv In environment
            If kv.Value Is Nothing Then psi.EnvironmentVariables.Remove(kv.Key) Else psi.EnvironmentVariables(kv.Key) = kv.Value
        Next
        _process = Process.Start(psi)
        AddHandler _process.OutputDataReceived, AddressOf Collect
        AddHandler _process.ErrorDataReceived, AddressOf Collect
        _process.BeginOutputReadLine()
        _process.BeginErrorReadLine()
    End Sub

    Private Sub Collect(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        SyncLock _output
            _output.AppendLine(e.Data)
        End SyncLock
    End Sub

    Private Shared Function Xdotool(ByVal args As String) As String
        Using p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>The visible windows of the program whose text is name.</summary>
    Private Function Windows(ByVal name As String) As String()
        Assert.False(_process.HasExited, _name & " ended before " & name & " was shown: " & Output)
        Return Xdotool("search --pid " & _process.Id & " --onlyvisible --name ""^" & Text.RegularExpressions.Regex.Replace(name, "[.\[\](){}*+?|^$\\]", "\$0") & "$""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>The jobs end the process (End or Environment.Exit).</summary>
    Public Sub WaitForEnd(Optional ByVal seconds As Integer = 480)
        Assert.True(_process.WaitForExit(seconds * 1000), _name & " did not end: " & Output)
    End Sub

    ''' <summary>What the program and the stand-ins wrote to stdout and stderr.</summary>
    Public ReadOnly Property Output As String
        Get
            SyncLock _output
                Return _output.ToString()
            End SyncLock
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _process.HasExited Then _process.Kill()
        _process.Dispose()
    End Sub
End Class

''' <summary>A chart the chart host stand-in saved (home/milestones-charts/chartN.mlr, or the file it was
''' opened from): per line its cells, line properties and symbol properties.</summary>
Friend Class SavedChart
    Public ReadOnly Cells As New Dictionary(Of Integer, Dictionary(Of Integer, String))
    Public ReadOnly LineProps As New Dictionary(Of Integer, Dictionary(Of String, String))
    Public ReadOnly Symbols As New Dictionary(Of Integer, List(Of Dictionary(Of String, String)))

    Public Sub New(ByVal file As String)
        For Each row In IO.File.ReadAllLines(file).Select(Function(l) l.Split(vbTab(0)))
            Select Case row(0)
                Case "line"
                    Dim n = CInt(row(1))
                    Cells(n) = New Dictionary(Of Integer, String)
                    LineProps(n) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    Symbols(n) = New List(Of Dictionary(Of String, String))
                Case "cell" : Cells(CInt(row(1)))(CInt(row(2))) = row(3)
                Case "lineprop" : LineProps(CInt(row(1)))(row(2)) = row(3)
                Case "symbol" : Symbols(CInt(row(1))).Add(New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase))
                Case "symbolprop" : Symbols(CInt(row(1)))(CInt(row(2)) - 1)(row(3)) = row(4)
            End Select
        Next
    End Sub

    ''' <summary>Each line as "cell 1 text:outline level".</summary>
    Public Function Outline() As String
        Return String.Join("|", Cells.Keys.Select(Function(n) Cells(n)(1) & ":" & LineProps(n)("OutlineLevel")))
    End Function

    ''' <summary>Each line as "cell 1 text:symbol dates".</summary>
    Public Function SymbolDates() As String
        Return String.Join("|", Cells.Keys.Select(Function(n) Cells(n)(1) & ":" & String.Join(",", Symbols(n).Select(Function(s) CDate(s("Date")).ToString("M/d")))))
    End Function

    ''' <summary>Each tagged symbol as "uid:M/d" (the task's id from its tag, and its date), in id order.</summary>
    Public Function TaggedDates() As String
        Dim pairs = Symbols.Values.SelectMany(Function(l) l).Where(Function(s) s.ContainsKey("SymbolTag") AndAlso s("SymbolTag").Split(","c)(0) <> "0").
            Select(Function(s) s("SymbolTag").Split(","c)(0) & ":" & Date.ParseExact(s("Date"), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture).ToString("M/d", Globalization.CultureInfo.InvariantCulture))
        Return String.Join(" ", pairs.OrderBy(Function(p) CInt(p.Split(":"c)(0))).ThenBy(Function(p) p))
    End Function
End Class

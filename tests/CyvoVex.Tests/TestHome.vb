Imports System.IO
Imports System.Xml.Linq
Imports Xunit

' The program's modules hold its state, so no two tests run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>A temporary home for one run: the Mono registry settings (app "milestones", section
''' "cyvovex"), the chart folder of the chart host stand-in (home/milestones-charts) and copies of the
''' test schedules (home/data).</summary>
Friend Class TestHome
    Implements IDisposable

    Public ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "cyvovex-test-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Settings As New Dictionary(Of String, String)

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Home, "sys", "msp"))
        Directory.CreateDirectory(Path.Combine(Home, "tmp"))
        Dim data = Path.Combine(Home, "data")
        Directory.CreateDirectory(data)
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
            File.Copy(f, Path.Combine(data, Path.GetFileName(f)))
        Next
        Settings("sysfolder") = Path.Combine(Home, "sys") & "/"
    End Sub

    ''' <summary>The path of a test schedule copied into this home (data/plan.xml, data/p6.xml).</summary>
    Public Function Data(ByVal name As String) As String
        Return Path.Combine(Home, "data", name)
    End Function

    Public ReadOnly Property ChartFolder As String
        Get
            Return Path.Combine(Home, "milestones-charts")
        End Get
    End Property

    Private ReadOnly Property SettingsFile As String
        Get
            Return Path.Combine(Home, ".mono", "registry", "CurrentUser", "software", "vb and vba program settings", "milestones", "cyvovex", "values.xml")
        End Get
    End Property

    ''' <summary>The settings as Mono keeps them for GetSetting("milestones", "cyvovex", ...).</summary>
    Public Sub WriteSettings()
        Directory.CreateDirectory(Path.GetDirectoryName(SettingsFile))
        Dim x As New XElement("values", Settings.Select(Function(kv) New XElement("value", New XAttribute("name", kv.Key), New XAttribute("type", "string"), kv.Value)))
        x.Save(SettingsFile)
    End Sub

    ''' <summary>A setting of another section of app "milestones" (the stand-ins' own settings).</summary>
    Public Sub WriteSetting(ByVal section As String, ByVal name As String, ByVal value As String)
        Dim file = Path.Combine(Home, ".mono", "registry", "CurrentUser", "software", "vb and vba program settings", "milestones", section, "values.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Call New XElement("values", New XElement("value", New XAttribute("name", name), New XAttribute("type", "string"), value)).Save(file)
    End Sub

    ''' <summary>A setting as the program left it, or Nothing.</summary>
    Public Function Setting(ByVal name As String) As String
        If Not File.Exists(SettingsFile) Then Return Nothing
        Return XElement.Load(SettingsFile).Elements("value").Where(Function(v) v.@name = name).Select(Function(v) v.Value).FirstOrDefault()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(Home, True)
        Catch ex As IOException
        End Try
    End Sub
End Class

''' <summary>Runs CyvoVex.exe from its start as a process (mono, the Xvfb display in $DISPLAY,
''' MONO_IOMAP=all) with HOME set to a TestHome, and works its windows with xdotool.</summary>
Friend Class ProgramRun
    Implements IDisposable

    Private ReadOnly _process As Process
    Private ReadOnly _output As New System.Text.StringBuilder()

    Public Sub New(ByVal home As TestHome)
        Assert.False(String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")), "The job tests need an X display (Xvfb) in DISPLAY.")
        home.WriteSettings()
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CyvoVex.exe") & """") With {
            .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True}
        psi.EnvironmentVariables("HOME") = home.Home
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        ' A crash of the runtime itself ends the process instead of waiting for a debugger.
        psi.EnvironmentVariables("MONO_DEBUG") = "no-gdb-backtrace"
        psi.EnvironmentVariables("TMPDIR") = Path.Combine(home.Home, "tmp")
        _process = Process.Start(psi)
        AddHandler _process.OutputDataReceived, AddressOf Collect
        AddHandler _process.ErrorDataReceived, AddressOf Collect
        _process.BeginOutputReadLine()
        _process.BeginErrorReadLine()
    End Sub

    ''' <summary>Waits until a visible window (a form or one of its controls) of the program has the text
    ''' name, and answers its id. The wizard pages wait for their previews first, which takes long under
    ''' Mono (its clipboard gives no picture back).</summary>
    Public Function WaitFor(ByVal name As String, Optional ByVal seconds As Integer = 480) As String
        Dim waited = Stopwatch.StartNew()
        Do
            Assert.False(_process.HasExited, "CyvoVex ended before " & name & " was shown: " & Output)
            Dim ids = Xdotool("search --pid " & _process.Id & " --onlyvisible --name ""^" & System.Text.RegularExpressions.Regex.Replace(name, "[.\[\](){}*+?|^$\\]", "\$0") & "$""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If ids.Length >= 1 Then Return ids(ids.Length - 1)
            Assert.True(waited.Elapsed.TotalSeconds < seconds, name & " was not shown: " & Output)
            Threading.Thread.Sleep(500)
        Loop
    End Function

    ''' <summary>Clicks the window, then presses the keys (xdotool key names) there. A button that closes its
    ''' window (closes) is clicked again while the window stays: Mono sometimes drops a click on a window
    ''' that has just appeared.</summary>
    Public Sub Click(ByVal name As String, Optional ByVal keys As String = "", Optional ByVal seconds As Integer = 480, Optional ByVal closes As Boolean = False)
        Dim id = WaitFor(name, seconds)
        For attempt As Integer = 1 To If(closes, 3, 1)
            Threading.Thread.Sleep(500)
            Xdotool("mousemove --window " & id & " 8 8 sleep 0.5 click 1" & If(keys = "", "", " sleep 0.5 key " & keys))
            Threading.Thread.Sleep(If(closes, 5000, 500))
            If Not closes OrElse _process.HasExited OrElse Xdotool("search --onlyvisible --pid " & _process.Id & " --name "".""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).All(Function(w) w <> id) Then Exit For
        Next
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

    ''' <summary>The jobs end the process with Environment.Exit.</summary>
    Public Sub WaitForEnd(Optional ByVal seconds As Integer = 480)
        Assert.True(_process.WaitForExit(seconds * 1000), "CyvoVex did not end: " & Output)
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

''' <summary>A chart the chart host stand-in saved: per line its cells, line properties and symbol
''' properties.</summary>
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

    ''' <summary>Each tagged symbol as "uid:M/d" (the task's id from its tag, and its date), in id order.</summary>
    Public Function TaggedDates() As String
        Dim pairs = Symbols.Values.SelectMany(Function(l) l).Where(Function(s) s.ContainsKey("SymbolTag") AndAlso s("SymbolTag").Split(","c)(0) <> "0").
            Select(Function(s) s("SymbolTag").Split(","c)(0) & ":" & Date.ParseExact(s("Date"), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture).ToString("M/d", Globalization.CultureInfo.InvariantCulture))
        Return String.Join(" ", pairs.OrderBy(Function(p) CInt(p.Split(":"c)(0))).ThenBy(Function(p) p))
    End Function
End Class

Imports System.IO
Imports System.Xml.Linq
Imports Xunit

' The program's modules hold its state, so no two tests run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>A temporary home: an Outlook store of .ics files (home/outlook/Personal Folders), the Mono
''' registry settings, and the chart folder of the chart host stand-in.</summary>
Friend Class TestHome
    Implements IDisposable

    Public ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "olimport-test-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Settings As New Dictionary(Of String, String)

    Public ReadOnly Property Store As String
        Get
            Return Path.Combine(Home, "outlook", "Personal Folders")
        End Get
    End Property

    ''' <summary>Writes a folder file, e.g. Folder("Tasks/Project A", Todo(...)).</summary>
    Public Sub Folder(ByVal relPath As String, ByVal ParamArray items() As String)
        Dim file = Path.Combine(Store, relPath & ".ics")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, "BEGIN:VCALENDAR" & vbCrLf & "VERSION:2.0" & vbCrLf & "PRODID:-//tests//EN" & vbCrLf & String.Concat(items) & "END:VCALENDAR" & vbCrLf)
    End Sub

    Public Function FolderText(ByVal relPath As String) As String
        Return IO.File.ReadAllText(Path.Combine(Store, relPath & ".ics"))
    End Function

    Public Shared Function Appt(ByVal summary As String, ByVal start As String, ByVal [end] As String, Optional ByVal extra As String = "") As String
        Return "BEGIN:VEVENT" & vbCrLf & "UID:" & Guid.NewGuid().ToString() & vbCrLf & "SUMMARY:" & summary & vbCrLf & "DTSTART:" & start & vbCrLf &
            "DTEND:" & [end] & vbCrLf & extra & "END:VEVENT" & vbCrLf
    End Function

    Public Shared Function Todo(ByVal summary As String, ByVal start As String, ByVal due As String, ByVal percent As Integer) As String
        Return "BEGIN:VTODO" & vbCrLf & "UID:" & Guid.NewGuid().ToString() & vbCrLf & "SUMMARY:" & summary & vbCrLf & "DTSTART;VALUE=DATE:" & start & vbCrLf &
            "DUE;VALUE=DATE:" & due & vbCrLf & "PERCENT-COMPLETE:" & percent & vbCrLf & "END:VTODO" & vbCrLf
    End Function

    ''' <summary>The settings as Mono keeps them for GetSetting("milestones", "cyvovex", ...).</summary>
    Public Sub WriteSettings()
        Dim dir = Path.Combine(Home, ".mono", "registry", "CurrentUser", "software", "vb and vba program settings", "milestones", "cyvovex")
        Directory.CreateDirectory(dir)
        Dim x As New XElement("values", Settings.Select(Function(kv) New XElement("value", New XAttribute("name", kv.Key), New XAttribute("type", "string"), kv.Value)))
        x.Save(Path.Combine(dir, "values.xml"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(Home, True)
        Catch ex As IOException
        End Try
    End Sub
End Class

''' <summary>Runs olimport.exe from its start as a process (mono, the Xvfb display in $DISPLAY,
''' MONO_IOMAP=all) with HOME set to a TestHome, and works its windows with xdotool.</summary>
Friend Class ProgramRun
    Implements IDisposable

    Private ReadOnly _process As Process
    Private ReadOnly _output As New Text.StringBuilder()

    Public Sub New(ByVal home As TestHome)
        Assert.False(String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")), "The job tests need an X display (Xvfb) in DISPLAY.")
        home.WriteSettings()
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "olimport.exe") & """") With {
            .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True}
        psi.EnvironmentVariables("HOME") = home.Home
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        psi.EnvironmentVariables.Remove("OUTLOOK_STORE")
        _process = Process.Start(psi)
        AddHandler _process.OutputDataReceived, AddressOf Collect
        AddHandler _process.ErrorDataReceived, AddressOf Collect
        _process.BeginOutputReadLine()
        _process.BeginErrorReadLine()
    End Sub

    ''' <summary>Waits until exactly one visible window (a form or one of its controls) has the text name,
    ''' and answers its id.</summary>
    Public Function WaitFor(ByVal name As String) As String
        Dim waited = Stopwatch.StartNew()
        Do
            Assert.False(_process.HasExited, "olimport ended before " & name & " was shown: " & Output)
            Dim ids = Xdotool("search --pid " & _process.Id & " --onlyvisible --name ""^" & Text.RegularExpressions.Regex.Replace(name, "[.\[\](){}*+?|^$\\]", "\$0") & "$""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If ids.Length = 1 Then Return ids(0)
            Assert.True(waited.Elapsed.TotalSeconds < 60, name & " was not shown: " & Output)
            Threading.Thread.Sleep(300)
        Loop
    End Function

    ''' <summary>Clicks the window, then presses the keys (xdotool key names) there.</summary>
    Public Sub Click(ByVal name As String, Optional ByVal keys As String = "")
        Dim id = WaitFor(name)
        Threading.Thread.Sleep(300)
        Xdotool("mousemove --window " & id & " 5 5 click 1" & If(keys = "", "", " sleep 0.5 key " & keys))
        Threading.Thread.Sleep(500)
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

    ''' <summary>The jobs end the process with End.</summary>
    Public Sub WaitForEnd()
        Assert.True(_process.WaitForExit(60000), "olimport did not end: " & Output)
    End Sub

    ''' <summary>What the program and the chart host stand-in wrote to stdout and stderr.</summary>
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
End Class

Imports System.IO
Imports System.Xml.Linq
Imports Xunit

' The program's modules hold its state, so no two tests run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>A temporary home for one run: the Mono registry settings (app "milestones", section
''' "cyvovex"), the chart folder of the chart host stand-in (home/milestones-charts) and copies of the
''' test schedules (home/data); sysfolder is the chart host stand-in's sys folder beside the tests.</summary>
Friend Class TestHome
    Implements IDisposable

    Public ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "cyvovex-test-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Settings As New Dictionary(Of String, String)

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Home, "tmp"))
        Dim data = Path.Combine(Home, "data")
        Directory.CreateDirectory(data)
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
            File.Copy(f, Path.Combine(data, Path.GetFileName(f)))
        Next
        Settings("sysfolder") = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sys") & "/"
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

''' <summary>Runs CyvoVex.exe from its start with HOME set to a TestHome (and TMPDIR and TEMP in it), and works
''' its windows with xdotool.</summary>
Partial Friend Class ProgramRun
    Public Sub New(ByVal home As TestHome)
        home.WriteSettings()
        ' A crash of the runtime itself ends the process instead of waiting for a debugger.
        Start("CyvoVex", home.Home, New Dictionary(Of String, String) From {{"MONO_DEBUG", "no-gdb-backtrace"}, {"TMPDIR", Path.Combine(home.Home, "tmp")}, {"TEMP", Path.Combine(home.Home, "tmp")}})
    End Sub

    ''' <summary>Waits until a visible window (a form or one of its controls) of the program has the text
    ''' name, and answers its id. The wizard pages wait for their previews first, which takes long under
    ''' Mono (its clipboard gives no picture back).</summary>
    Public Function WaitFor(ByVal name As String, Optional ByVal seconds As Integer = 480) As String
        Dim waited = Stopwatch.StartNew()
        Do
            Dim ids = Windows(name)
            If ids.Length >= 1 Then Return ids(ids.Length - 1)
            Assert.True(waited.Elapsed.TotalSeconds < seconds, name & " was not shown: " & Output)
            Threading.Thread.Sleep(500)
        Loop
    End Function

    ''' <summary>Waits until no visible window of the program has the text name: a wizard page hides the
    ''' window before it when it has loaded, and its buttons take clicks from then on.</summary>
    Public Sub WaitGone(ByVal name As String, Optional ByVal seconds As Integer = 480)
        Dim waited = Stopwatch.StartNew()
        Do While Windows(name).Length > 0
            Assert.True(waited.Elapsed.TotalSeconds < seconds, name & " stayed: " & Output)
            Threading.Thread.Sleep(500)
        Loop
    End Sub

    ''' <summary>Clicks the window, then presses the keys (xdotool key names) there. A button that closes its
    ''' window (closes) is clicked again while the window stays: Mono sometimes drops a click on a window
    ''' that has just appeared.</summary>
    Public Sub Click(ByVal name As String, Optional ByVal keys As String = "", Optional ByVal seconds As Integer = 480, Optional ByVal closes As Boolean = False)
        Dim id = WaitFor(name, seconds)
        For attempt As Integer = 1 To If(closes, 3, 1)
            ' A window that has just appeared may still be moved by its Shown handler (MoveTheForm).
            Threading.Thread.Sleep(If(attempt = 1, 2000, 500))
            Xdotool("mousemove --window " & id & " 8 8 sleep 0.5 click 1" & If(keys = "", "", " sleep 0.5 key " & keys))
            Threading.Thread.Sleep(If(closes, 5000, 500))
            If Not closes OrElse _process.HasExited OrElse Xdotool("search --onlyvisible --pid " & _process.Id & " --name "".""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).All(Function(w) w <> id) Then Exit For
        Next
    End Sub
End Class

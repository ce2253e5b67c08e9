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

''' <summary>Runs olimport.exe from its start with HOME (and TEMP) set to a TestHome, and works its windows with
''' xdotool.</summary>
Partial Friend Class ProgramRun
    ''' <summary>lang, when given, is the program's LANG, and so its culture.</summary>
    Public Sub New(ByVal home As TestHome, Optional ByVal lang As String = Nothing)
        home.WriteSettings()
        Dim environment As New Dictionary(Of String, String) From {{"OUTLOOK_STORE", Nothing}, {"TEMP", home.Home}}
        If lang IsNot Nothing Then environment("LANG") = lang
        Start("olimport", home.Home, environment)
    End Sub

    ''' <summary>Waits until exactly count visible windows (a form or its controls; an editable combo box
    ''' shows as two, the box and its text) have the text name, and answers the first one's id.</summary>
    Public Function WaitFor(ByVal name As String, Optional ByVal count As Integer = 1) As String
        Dim waited = Stopwatch.StartNew()
        Do
            Dim ids = Windows(name)
            If ids.Length = count Then Return ids(0)
            Assert.True(waited.Elapsed.TotalSeconds < 60, name & " was not shown: " & Output)
            Threading.Thread.Sleep(300)
        Loop
    End Function

    ''' <summary>Clicks the window, then presses the keys (xdotool key names) there. A window that has just
    ''' appeared is given time to settle first: Mono may drop the click or the keys on it.</summary>
    Public Sub Click(ByVal name As String, Optional ByVal keys As String = "", Optional ByVal count As Integer = 1)
        Dim id = WaitFor(name, count)
        Threading.Thread.Sleep(1500)
        Xdotool("mousemove --window " & id & " 5 5 click 1" & If(keys = "", "", " sleep 0.5 key " & keys))
        Threading.Thread.Sleep(500)
    End Sub
End Class

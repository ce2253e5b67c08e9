' Stands in for the charting host application's automation object (ProgId "Milestones"), which the
' VB parts drive late-bound. It holds the chart in memory (task lines with cells, outline level, dates,
' percent complete and symbols; columns; toolbox; value sets, data graphs, legend, titles, date
' headings, page and misc properties), writes it to a plain text chart file when the code hands it back
' or closes it, opens such a file again, reads MS Project XML files for the milesXML* members, and
' writes the messages it is asked to show to its log. No window is drawn.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace ChartHost

    ' A property bag: names are matched without regard to case, as the host's property names are.
    Public Class Bag
        Inherits Dictionary(Of String, Object)
        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub
        Public Function GetOr(name As String, fallback As Object) As Object
            Dim v As Object = Nothing
            If TryGetValue(name, v) Then Return v
            Return fallback
        End Function
    End Class

    Public Class ChartLine
        Public ReadOnly Props As New Bag
        Public ReadOnly Cells As New Dictionary(Of Integer, Object)
        Public ReadOnly CellTags As New Dictionary(Of Integer, Object)
        Public ReadOnly Symbols As New List(Of Bag)
    End Class

    <ComVisible(True), ProgId("Milestones")>
    Public Class Milestones

        Private Shared ChartCount As Integer
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Public ReadOnly Lines As New List(Of ChartLine)
        ' Everything that is not a line: "misc", "column 3", "valueset 2", "datagraph 1", "legend 4"...
        Public ReadOnly Scopes As New Dictionary(Of String, Bag)(StringComparer.OrdinalIgnoreCase)
        Public FileName As String
        Private Xml As MspdiReader

        Public Sub New()
            ChartCount += 1
            FileName = Path.Combine(ChartFolder(), "chart" & ChartCount & ".mlr")
            RunningObjects.Register("Milestones", Me)
        End Sub

        ' ---------- where files go ----------
        Public Shared Function ChartFolder() As String
            Dim d As String = Interaction.GetSetting("milestones", "charthost", "chartfolder", "")
            If d = "" Then d = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "milestones-charts")
            Directory.CreateDirectory(d)
            Return d
        End Function

        Public Shared Sub Log(text As String)
            Console.Error.WriteLine("[chart host] " & text)
            Try
                File.AppendAllText(Path.Combine(ChartFolder(), "charthost.log"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & text & Environment.NewLine)
            Catch
            End Try
        End Sub

        ' ---------- the store ----------
        Friend Function Scope(name As String) As Bag
            Dim b As Bag = Nothing
            If Not Scopes.TryGetValue(name, b) Then
                b = New Bag
                Scopes(name) = b
            End If
            Return b
        End Function

        Private Function SetIn(scopeName As String, name As Object, value As Object) As Integer
            Scope(scopeName)(CStr(name)) = value
            Return 1
        End Function

        Private Function GetIn(scopeName As String, name As Object, Optional fallback As Object = "") As Object
            Dim b As Bag = Nothing
            If Scopes.TryGetValue(scopeName, b) Then Return b.GetOr(CStr(name), fallback)
            Return fallback
        End Function

        ' What a property the code never set answers: "" for a text (text, tag, notes, names, dates...), else 0.
        Private Shared Function Plain(name As Object) As Object
            Dim n As String = LCase(CStr(name))
            For Each word In {"text", "tag", "note", "heading", "name", "date", "usage", "hyperlink", "title", "file", "theme", "alignment", "list", "units", "smart"}
                If n.Contains(word) Then Return ""
            Next
            Return 0
        End Function

        Private Function Misc(name As String, value As Object) As Integer
            Return SetIn("misc", name, value)
        End Function

        Private Shared Function Joined(ParamArray values() As Object) As String
            Return String.Join(",", values.Select(Function(v) If(v Is Nothing, "", CStr(v))))
        End Function

        Private Shared Function ToInt(v As Object, Optional fallback As Integer = 0) As Integer
            Dim d As Double
            If v IsNot Nothing AndAlso Double.TryParse(CStr(v), NumberStyles.Float, CultureInfo.CurrentCulture, d) Then Return CInt(Math.Round(d))
            Return fallback
        End Function

        Private Shared Function ToDate(v As Object) As Date?
            If v Is Nothing Then Return Nothing
            If TypeOf v Is Date Then Return CDate(v)
            Dim d As Date
            If Date.TryParse(CStr(v), CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
            If Date.TryParse(CStr(v), Inv, DateTimeStyles.None, d) Then Return d
            Return Nothing
        End Function

        Private Shared Function DateText(d As Date?) As String
            If Not d.HasValue Then Return ""
            Return d.Value.ToString("M/d/yyyy", Inv)
        End Function

        ' Line n (1-based); lines up to n are made when a setter reaches past the end.
        Friend Function Line(n As Object) As ChartLine
            Dim i As Integer = Math.Max(1, ToInt(n, 1))
            While Lines.Count < i
                Lines.Add(New ChartLine)
            End While
            Return Lines(i - 1)
        End Function

        Private Function FindLine(n As Object) As ChartLine
            Dim i As Integer = ToInt(n)
            If i < 1 OrElse i > Lines.Count Then Return Nothing
            Return Lines(i - 1)
        End Function

        Private Function Symbol(n As Object, i As Object) As Bag
            Dim l As ChartLine = Line(n)
            Dim k As Integer = Math.Max(1, ToInt(i, 1))
            While l.Symbols.Count < k
                l.Symbols.Add(New Bag)
            End While
            Return l.Symbols(k - 1)
        End Function

        Private Function FindSymbol(n As Object, i As Object) As Bag
            Dim l As ChartLine = FindLine(n)
            Dim k As Integer = ToInt(i)
            If l Is Nothing OrElse k < 1 OrElse k > l.Symbols.Count Then Return Nothing
            Return l.Symbols(k - 1)
        End Function

        ' Text line 2 of a symbol is "SymbolText2", connector 2 "HorizontalConnection2"...; index 1 is the plain name.
        Private Shared Function Indexed(name As Object, index As Object) As String
            If index IsNot Nothing AndAlso Not TypeOf index Is String Then
                Dim k As Integer = ToInt(index, 1)
                If k > 1 Then Return CStr(name) & k
            End If
            Return CStr(name)
        End Function

        ' ---------- the chart file ----------
        Private Shared Function Esc(v As Object) As String
            Dim s As String
            If v Is Nothing Then
                s = ""
            ElseIf TypeOf v Is Date Then
                s = CDate(v).ToString("M/d/yyyy H:mm", Inv)
            Else
                s = Convert.ToString(v, Inv)
            End If
            Return s.Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCr, "\r").Replace(vbLf, "\n")
        End Function

        Private Shared Function Unesc(s As String) As String
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            While i < s.Length
                If s(i) = "\"c AndAlso i + 1 < s.Length Then
                    i += 1
                    Select Case s(i)
                        Case "t"c : sb.Append(vbTab)
                        Case "r"c : sb.Append(vbCr)
                        Case "n"c : sb.Append(vbLf)
                        Case Else : sb.Append(s(i))
                    End Select
                Else
                    sb.Append(s(i))
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function

        ' Writes the chart as tab-separated records (layout in README).
        Friend Sub SaveChart()
            Dim sb As New StringBuilder
            sb.AppendLine("# chart host stand-in chart" & vbTab & Esc(FileName))
            For Each kv In Scopes
                For Each p In kv.Value
                    sb.AppendLine(String.Join(vbTab, {"scope", Esc(kv.Key), Esc(p.Key), Esc(p.Value)}))
                Next
            Next
            For n As Integer = 1 To Lines.Count
                Dim l As ChartLine = Lines(n - 1)
                sb.AppendLine("line" & vbTab & n)
                For Each p In l.Props
                    sb.AppendLine(String.Join(vbTab, {"lineprop", CStr(n), Esc(p.Key), Esc(p.Value)}))
                Next
                For Each c In l.Cells.OrderBy(Function(x) x.Key)
                    sb.AppendLine(String.Join(vbTab, {"cell", CStr(n), CStr(c.Key), Esc(c.Value)}))
                Next
                For Each c In l.CellTags.OrderBy(Function(x) x.Key)
                    sb.AppendLine(String.Join(vbTab, {"celltag", CStr(n), CStr(c.Key), Esc(c.Value)}))
                Next
                For i As Integer = 1 To l.Symbols.Count
                    sb.AppendLine(String.Join(vbTab, {"symbol", CStr(n), CStr(i)}))
                    For Each p In l.Symbols(i - 1)
                        sb.AppendLine(String.Join(vbTab, {"symbolprop", CStr(n), CStr(i), Esc(p.Key), Esc(p.Value)}))
                    Next
                Next
            Next
            Dim full As String = LocalPath(FileName)
            ' A file this stand-in did not write (a real chart) is left as it is.
            If File.Exists(full) AndAlso Not IsChartFile(full) Then full = Path.Combine(ChartFolder(), Path.GetFileName(full) & ".txt")
            Try
                Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(full)))
                File.WriteAllText(full, sb.ToString())
            Catch ex As Exception
                full = Path.Combine(ChartFolder(), Path.GetFileName(full))
                File.WriteAllText(full, sb.ToString())
            End Try
            Log("saved chart " & full & " (" & Lines.Count & " lines)")
        End Sub

        ' A Windows path as this machine can use it: backslashes as slashes; a drive letter ("c:\...")
        ' can't be made here, so such a file goes to the chart folder under its own name.
        Private Shared Function LocalPath(p As String) As String
            Dim s As String = p.Replace("\", "/")
            If s.Length > 1 AndAlso s(1) = ":"c Then s = Path.Combine(ChartFolder(), Path.GetFileName(s))
            Return s
        End Function

        Private Shared Function IsChartFile(p As String) As Boolean
            Try
                Using r As New StreamReader(LocalPath(p))
                    Return (If(r.ReadLine(), "")).StartsWith("# chart host stand-in chart")
                End Using
            Catch
                Return False
            End Try
        End Function

        Friend Sub LoadChart(fromFile As String)
            Lines.Clear()
            Scopes.Clear()
            ' Every value read back from the file is a string, including dates and numbers that
            ' were stored as Date or Integer. Later readers such as ToInt, ToDate and IsMilestone
            ' therefore parse text. Dates were written without seconds, so a reloaded chart may
            ' differ slightly from the one that was saved.
            For Each raw In File.ReadAllLines(LocalPath(fromFile))
                If raw.StartsWith("#") OrElse raw.Trim() = "" Then Continue For
                Dim f As String() = raw.Split(ChrW(9))
                Select Case f(0)
                    Case "scope" : Scope(Unesc(f(1)))(Unesc(f(2))) = Unesc(f(3))
                    Case "line" : Line(CInt(f(1)))
                    Case "lineprop" : Line(CInt(f(1))).Props(Unesc(f(2))) = Unesc(f(3))
                    Case "cell" : Line(CInt(f(1))).Cells(CInt(f(2))) = Unesc(f(3))
                    Case "celltag" : Line(CInt(f(1))).CellTags(CInt(f(2))) = Unesc(f(3))
                    Case "symbol" : Symbol(CInt(f(1)), CInt(f(2)))
                    Case "symbolprop" : Symbol(CInt(f(1)), CInt(f(2)))(Unesc(f(3))) = Unesc(f(4))
                End Select
            Next
        End Sub

        ' GetObject(<chart file>): the chart already open on that file, else the file loaded (a new
        ' chart that will save there when the file does not exist yet).
        Friend Shared Function OpenChart(pathName As String) As Milestones
            Dim key As String = "file:" & pathName.ToLowerInvariant()
            Dim open As Milestones = TryCast(RunningObjects.Find(key), Milestones)
            If open IsNot Nothing Then Return open
            Dim m As New Milestones
            m.FileName = pathName
            If IsChartFile(pathName) Then m.LoadChart(pathName)
            RunningObjects.Register(key, m)
            Log("opened chart " & pathName & " (" & m.Lines.Count & " lines)")
            Return m
        End Function

        ' Templates can't be had here: a template path (a blank file of sys/msp, or none) is recorded as
        ' loaded; a chart file this stand-in wrote is read into the chart.
        Private Function LoadTemplate(p As Object) As Integer
            Dim s As String = CStr(p)
            ' Only a file that this stub wrote itself is read into the chart. Any other template's
            ' content is never applied: the chart keeps its lines and properties, and only the
            ' path is recorded under the "templates" scope.
            If IsChartFile(s) Then LoadChart(s)
            SetIn("templates", s, If(FileHere(LocalPath(s)), "loaded", "loaded (file not here)"))
            Log("template loaded: " & s)
            Return 1
        End Function

        ' The host's folders are Windows folders: a file name is found whatever its case.
        Private Shared Function FileHere(p As String) As Boolean
            Try
                Return Directory.GetFiles(Path.GetDirectoryName(Path.GetFullPath(p))).Any(Function(f) String.Equals(Path.GetFileName(f), Path.GetFileName(p), StringComparison.OrdinalIgnoreCase))
            Catch
                Return False ' no path, or no such folder
            End Try
        End Function

        Private Shared Function BlankImage(Optional target As String = Nothing) As String
            If String.IsNullOrEmpty(target) Then target = Path.Combine(ChartFolder(), "blank.png")
            target = LocalPath(target)
            Try
                Using b As New Bitmap(16, 16)
                    Using g As Graphics = Graphics.FromImage(b)
                        g.Clear(Color.White)
                    End Using
                    Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(target)))
                    b.Save(target, Imaging.ImageFormat.Png)
                End Using
            Catch ex As Exception
                Log("blank image not written: " & ex.Message)
            End Try
            Return target
        End Function

        ' ==================== window, messages and log ====================
        Public Function Activate() As Integer
            ' Does nothing and answers 1, as do MaximizeWindow, MinimizeWindow, NoToolTips,
            ' Refresh, RefreshTask and the bulk-update pair below. This stub keeps no window, so a
            ' caller that counts on the host application to show, size or redraw its chart window
            ' sees no change here.
            Return 1
        End Function
        Public Function MaximizeWindow() As Integer
            Return 1
        End Function
        Public Function MinimizeWindow() As Integer
            Return 1
        End Function
        Public Function NoToolTips() As Integer
            Return 1
        End Function
        Public Function AllColorsAreRGB() As Integer
            Return Misc("AllColorsAreRGB", 1)
        End Function
        Public Function Refresh() As Integer
            Return 1
        End Function
        Public Function RefreshTask(n As Object) As Integer
            Return 1
        End Function
        Public Function BeginBulkUpdate() As Integer
            Return 1
        End Function
        Public Function EndBulkUpdate() As Integer
            Return 1
        End Function
        Public Function ResetEscapeKey() As Integer
            Return 1
        End Function
        Public Function CheckForEscapeKey() As Boolean
            ' Answers False on every call, so a loop that polls this to let the user stop a long
            ' build runs to its end here, whatever keys are pressed.
            Return False
        End Function
        Public Function MasterScheduleNameIsReady() As Integer
            Return 1
        End Function
        Public Function ShowLogarithmicDialog() As Integer
            Log("logarithmic dialog asked for (not shown)")
            Return 1
        End Function

        Public Function DisplayMessageBox(text As Object) As Integer
            ' The text goes to standard error and charthost.log, and the call returns at once.
            ' Where the host application would put a message in front of the user, nothing here
            ' waits for the user, so code after this call runs straight on.
            Log("message: " & CStr(text))
            Return 1
        End Function
        Public Function SetStatusMessage(text As Object) As Integer
            If CStr(text) <> "" Then Log("status: " & CStr(text))
            Return 1
        End Function
        Public Function CreateModelessMessage(text As Object) As Integer
            Log("modeless message: " & CStr(text))
            Return 1
        End Function
        Public Function DestroyModelessMessage() As Integer
            Return 1
        End Function
        Public Function CyvoVexErrorMessage(text As Object) As Integer
            Log("error message: " & CStr(text))
            Return 1
        End Function
        Public Function AddDebugLogEntry(text As Object) As Integer
            Log("debug: " & CStr(text))
            Return 1
        End Function
        Public Function AddLogEntry(text As Object) As Integer
            Log("log: " & CStr(text))
            Return 1
        End Function

        ' ==================== images (blank placeholders: nothing is drawn) ====================
        Public Function CopyBitmapToClipboard(Optional which As Object = 1) As Integer
            Try
                ' Copies a 16 by 16 white picture, not a picture of the chart. Clipboard.SetImage
                ' needs a single-threaded apartment thread and a clipboard the platform provides.
                ' When either is lacking, the exception is only logged and the call still answers
                ' 1.
                Using b As Image = Image.FromFile(BlankImage())
                    Clipboard.SetImage(New Bitmap(b))
                End Using
            Catch ex As Exception
                Log("clipboard not available: " & ex.Message)
            End Try
            Return 1
        End Function
        Public Function SaveBitmap(target As Object) As Integer
            BlankImage(CStr(target))
            Return 1
        End Function
        Public Function SaveEmf(target As Object) As Integer
            ' Writes the same 16 by 16 PNG that SaveBitmap writes, so the file at target holds PNG
            ' data whatever its extension says.
            BlankImage(CStr(target))
            Return 1
        End Function
        Public Function GetSymbolBitmapEx(index As Object, Optional height As Object = 0) As String
            Return BlankImage()
        End Function
        Public Function GetConnectorBitmapEx(index As Object, Optional height As Object = 0, Optional flag As Object = 0) As String
            Return BlankImage()
        End Function
        Public Function GetComboBitmap(index As Object) As String
            Return BlankImage()
        End Function

        ' ==================== files, folders, templates ====================
        Public Function KeepScheduleOpen() As Integer
            SaveChart()
            Return 1
        End Function

        Public Function Close(Optional how As Object = "") As Integer
            If Not LCase(CStr(how)).Contains("nosave") Then SaveChart()
            RunningObjects.Revoke("Milestones", Me)
            RunningObjects.Revoke("file:" & FileName.ToLowerInvariant(), Me)
            Return 1
        End Function

        Public Function LoadFile(p As Object) As Integer
            Return LoadTemplate(p)
        End Function
        Public Function LoadFileRC(p As Object) As Integer
            Return LoadTemplate(p)
        End Function
        Public Function LoadFileAsTemplate(p As Object) As Integer
            Return LoadTemplate(p)
        End Function
        Public Function LoadFileAsTemplateRC(p As Object) As Integer
            Return LoadTemplate(p)
        End Function

        ' The host's system folder is the "sysfolder" setting the host writes for the programs.
        Public Function GetMilestonesSystemFolder() As String
            Return Interaction.GetSetting("milestones", "cyvovex", "sysfolder", ChartFolder() & Path.DirectorySeparatorChar)
        End Function
        Public Function GetStandardTemplatesFolder() As String
            Return GetMilestonesSystemFolder() & "msp\"
        End Function
        Public Function GetMyDocumentsFolder() As String
            Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End Function

        ' A project file the chart is built from joins its refresh list under the nickname the build
        ' tags symbols with (setting nicknameforbuild, as the tags hold it: lower case, no spaces), else p1, p2...
        Public Function SetLastUsedMPPFile(p As Object) As Integer
            Dim f As String = CStr(p)
            Dim fromSetting As String = Interaction.GetSetting("milestones", "cyvovex", f, "")
            If fromSetting <> "" Then f = fromSetting
            Misc("LastUsedMPPFile", f)
            Dim list As Bag = Scope("projectrefreshlist")
            If f <> "" AndAlso Not list.ContainsKey(f) Then
                Dim nick As String = LCase(Interaction.GetSetting("milestones", "cyvovex", "nicknameforbuild", "")).Replace(" ", "")
                If nick = "" OrElse nick = "none" Then nick = "p" & (list.Count + 1)
                list(f) = nick
            End If
            Return 1
        End Function
        Public Function GetProjectRefreshList() As String
            Dim sb As New StringBuilder
            For Each kv In Scope("projectrefreshlist")
                sb.Append("<" & CStr(kv.Value) & ">" & kv.Key & "||||")
            Next
            Return sb.ToString()
        End Function
        ' The chart files a master schedule lists: the misc property "MasterScheduleList" ("a||||b||||").
        Public Function GetMasterScheduleList() As String
            Return CStr(GetIn("misc", "MasterScheduleList"))
        End Function

        Public Function GetChartInfo() As String
            Return "LastUsedLine=" & GetLastUsedLine() & ";NumberOfLines=" & Lines.Count & ";File=" & FileName
        End Function

        ' ==================== misc, schedule-wide settings ====================
        Public Function SetMiscProperty(name As Object, value As Object) As Integer
            Return Misc(CStr(name), value)
        End Function
        Public Function GetMiscProperty(name As Object) As Object
            ' Until code stores "MilestonesVersion" with SetMiscProperty, this answers the fixed
            ' value 20, not a version read from any installed host, so version checks in the
            ' calling code always take the branch for 20.
            If LCase(CStr(name)) = "milestonesversion" Then Return GetIn("misc", name, 20)
            Return GetIn("misc", name, Plain(name))
        End Function
        Public Function Use20Columns() As Integer
            Return Misc("Columns", 20)
        End Function
        Public Function SetShowLinks(v As Object) As Integer
            Return Misc("TaskLinksVisible", If(LCase(CStr(v)) = "on", 1, 0))
        End Function
        Public Function SetSymbolFillToStatus(v As Object) As Integer
            Return Misc("SymbolFillToStatus", v)
        End Function
        Public Function SetConnectorFillToStatus(v As Object) As Integer
            Return Misc("ConnectorFillToStatus", v)
        End Function
        Public Function SetSummaryBarDisplay(v As Object) As Integer
            Return Misc("SummaryBarDisplay", v)
        End Function
        Public Function GetSummaryBarDisplay() As Object
            Return GetIn("misc", "SummaryBarDisplay", 0)
        End Function
        Public Function SetHideBaselineSummaryBar(v As Object) As Integer
            Return Misc("HideBaselineSummaryBar", v)
        End Function
        Public Function SetGlobalSymbolSize(v As Object) As Integer
            Return Misc("SymbolSize", v)
        End Function
        Public Function SetAutomationDependencyMode(v As Object) As Integer
            Return Misc("AutomationDependencyMode", v)
        End Function
        Public Function RemoveSymbolCommands(v As Object) As Integer
            Return Misc("RemoveSymbolCommands", v)
        End Function
        Public Function SetMaxAllocatedTask(v As Object) As Integer
            Return Misc("MaxAllocatedTask", v)
        End Function
        Public Function RollUpTaskLines(level As Object) As Integer
            Return Misc("RollUpTaskLines", level)
        End Function
        Public Function AutoSizeRows(v As Object) As Integer
            Return Misc("AutoSizeRows", v)
        End Function
        Public Function SetScheduleTag(v As Object) As Integer
            Return Misc("ScheduleTag", v)
        End Function
        Public Function SetExpandedScheduleTag(v As Object) As Integer
            Return Misc("ExpandedScheduleTag", v)
        End Function
        Public Function GetExpandedScheduleTag() As Object
            Return GetIn("misc", "ExpandedScheduleTag")
        End Function
        Public Function GetResourceName() As Object
            Return GetIn("misc", "ResourceName")
        End Function
        Public Function GetMilestonesDateFormat() As Object
            Return GetIn("misc", "DateFormat", 0)
        End Function
        Public Property GraphUnits As Object
            Get
                Return GetIn("misc", "GraphUnits")
            End Get
            Set(value As Object)
                Misc("GraphUnits", value)
            End Set
        End Property
        Public Function SetScheduleSymbolNoteDefault(name As Object, value As Object) As Integer
            Return SetIn("symbolnotedefaults", name, value)
        End Function
        Public Function SetScheduleGridlinesAndShades(which As Object, a As Object, b As Object, c As Object, d As Object, e As Object, f As Object) As Integer
            Return SetIn("gridlines", which, Joined(a, b, c, d, e, f))
        End Function
        Public Function SetScheduleVerticalGridlines(which As Object, color As Object, a As Object, b As Object) As Integer
            Return SetIn("verticalgridlines", which, Joined(color, a, b))
        End Function
        Public Function SetPercentCompleteGridlines(onOff As Object, a As Object, b As Object, c As Object, d As Object, e As Object) As Integer
            Return Misc("PercentCompleteGridlines", Joined(onOff, a, b, c, d, e))
        End Function
        Public Function SetInternetPublishingOptions(a1 As Object, a2 As Object, a3 As Object, a4 As Object, a5 As Object, a6 As Object, a7 As Object, a8 As Object,
                                                     a9 As Object, a10 As Object, a11 As Object, a12 As Object, a13 As Object, a14 As Object, a15 As Object, a16 As Object) As Integer
            Return Misc("InternetPublishingOptions", Joined(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, a16))
        End Function
        Public Function SetWorkdayStartEndTimes(a1 As Object, a2 As Object, a3 As Object, a4 As Object, a5 As Object, a6 As Object, a7 As Object, a8 As Object) As Integer
            Return Misc("WorkdayStartEndTimes", Joined(a1, a2, a3, a4, a5, a6, a7, a8))
        End Function

        ' Logarithmic (magnified) time scale.
        Public Function SetLogarithmicView(v As Object) As Integer
            Return Misc("LogarithmicView", v)
        End Function
        Public Function GetLogarithmicView() As Object
            Return GetIn("misc", "LogarithmicView", 0)
        End Function
        Public Function SetLogarithmicMonth(d As Object) As Integer
            Return SetIn("logarithmicmonths", CStr(d), 1)
        End Function
        Public Function ClearLogarithmicMonth(d As Object) As Integer
            If LCase(CStr(d)) = "all" Then Scopes.Remove("logarithmicmonths") Else Scope("logarithmicmonths").Remove(CStr(d))
            Return 1
        End Function
        Public Function SetLogarithmicExpansionFactor(v As Object) As Integer
            Return Misc("LogarithmicExpansionFactor", v)
        End Function
        Public Function SetLogarithmicExpandMonthNames(v As Object) As Integer
            Return Misc("LogarithmicExpandMonthNames", v)
        End Function
        Public Function SetLogarithmicBlankDateHeading(v As Object) As Integer
            Return Misc("LogarithmicBlankDateHeading", v)
        End Function

        ' Color themes and custom colors.
        Public Function ApplyColorThemeEx(name As Object, Optional shading As Object = 0, Optional a As Object = "", Optional b As Object = "", Optional c As Object = "") As Integer
            Return Misc("ColorTheme", Joined(name, shading, a, b, c))
        End Function
        Public Function SaveColorTheme(name As Object) As Integer
            Return SetIn("colorthemes", name, GetIn("misc", "ColorTheme"))
        End Function
        Public Function DeleteColorTheme(name As Object) As Integer
            Scope("colorthemes").Remove(CStr(name))
            Return 1
        End Function
        Public Function GetColorThemeList() As String
            Return String.Join("|", Scope("colorthemes").Keys)
        End Function
        Public Function SetNewCustomColor(slot As Object, r As Object, g As Object, b As Object) As Integer
            Return SetIn("customcolors", ToInt(slot), ToInt(r) + 256 * ToInt(g) + 65536 * ToInt(b))
        End Function
        Public Function GetNewCustomColor(slot As Object) As Object
            Return GetIn("customcolors", ToInt(slot), 16777215)
        End Function
        Public Function GetMilestonesColor(slot As Object) As Object
            Return GetNewCustomColor(slot)
        End Function

        ' ==================== dates ====================
        Public Function SetStartAndEndDates(startDate As Object, endDate As Object) As Integer
            Misc("StartDate", startDate)
            Return Misc("EndDate", endDate)
        End Function
        ' The schedule's dates: as set, else the span of the symbols, else today.
        Public Function GetStartDate() As Object
            Dim d As Object = GetIn("misc", "StartDate", Nothing)
            If d IsNot Nothing Then Return d
            Return DateText(If(SymbolDates().Select(Function(x) CType(x, Date?)).Min(), Date.Today))
        End Function
        Public Function GetEndDate() As Object
            Dim d As Object = GetIn("misc", "EndDate", Nothing)
            If d IsNot Nothing Then Return d
            Return DateText(If(SymbolDates().Select(Function(x) CType(x, Date?)).Max(), Date.Today))
        End Function
        Private Function SymbolDates(Optional l As ChartLine = Nothing, Optional usage As String = Nothing) As List(Of Date)
            Dim result As New List(Of Date)
            For Each ln In If(l Is Nothing, Lines, New List(Of ChartLine) From {l})
                For Each s In ln.Symbols
                    If usage IsNot Nothing Then
                        Dim isBaseline As Boolean = LCase(CStr(GetIn("toolboxsymbol " & ToInt(s.GetOr("SymbolType", 0)), "usage"))) = "baseline"
                        If isBaseline <> (usage = "baseline") Then Continue For
                    End If
                    Dim d As Date? = ToDate(s.GetOr("Date", Nothing))
                    If d.HasValue Then result.Add(d.Value)
                Next
            Next
            Return result
        End Function
        Public Function SetCurrentDate(d As Object) As Integer
            Return Misc("CurrentDate", d)
        End Function
        Public Function GetCurrentDate() As Object
            Return GetIn("misc", "CurrentDate", DateText(Date.Today))
        End Function
        Public Function SetDateHeading(which As Object, kind As Object, Optional count As Object = 0) As Integer
            SetIn("dateheading " & ToInt(which), "Type", kind)
            Return SetIn("dateheading " & ToInt(which), "Count", count)
        End Function
        Public Function SetDateHeadingProperty(which As Object, name As Object, value As Object) As Integer
            Return SetIn("dateheading " & ToInt(which), name, value)
        End Function
        Public Function ResetPageDateOverrides() As Integer
            Scopes.Remove("pagedateoverrides")
            Return 1
        End Function

        ' ==================== page ====================
        Public Function SetPageSize(width As Object, height As Object) As Integer
            SetIn("page", "Width", width)
            Return SetIn("page", "Height", height)
        End Function
        Public Function GetPageWidth() As Object
            Return GetIn("page", "Width", 11)
        End Function
        Public Function GetPageHeight() As Object
            Return GetIn("page", "Height", 8.5)
        End Function
        ' The height left for task lines: the page less the titles, date headings and legend.
        Public Function GetScheduleHeight() As Object
            ' Titles and date headings are charged a fixed 2.0 whatever has been set for them, and
            ' only the legend height is read. For example, the default 8.5 page with a legend of
            ' 1.5 gives 8.5 - 2.0 - 1.5 = 5.0, and any result below 1.0 is raised to 1.0.
            Dim h As Double = Val(CStr(GetPageHeight())) - 2.0 - Val(CStr(GetIn("legend", "Height", 0)))
            Return Math.Max(h, 1.0)
        End Function
        Public Function SetLinesPerPage(n As Object) As Integer
            Return SetIn("page", "LinesPerPage", n)
        End Function
        Public Function GetLinesPerPage() As Object
            Return GetIn("page", "LinesPerPage", 25)
        End Function
        Private Function PerPage() As Integer
            Return Math.Max(1, ToInt(GetLinesPerPage(), 25))
        End Function
        Public Function GetPageOfTaskLine(n As Object) As Integer
            Return (Math.Max(1, ToInt(n, 1)) - 1) \ PerPage() + 1
        End Function
        Public Function GetNumberOfPages() As Integer
            ' Pages are counted from the line count alone, 25 lines a page unless SetLinesPerPage
            ' set another number. For example, 51 lines give (51 + 24) \ 25 = 3 pages, and an
            ' empty chart still reports 1 page.
            Return Math.Max(1, (Lines.Count + PerPage() - 1) \ PerPage())
        End Function
        Public Function SetCurrentPage(n As Object) As Integer
            Return SetIn("page", "CurrentPage", n)
        End Function
        Public Function GetCurrentPage() As Object
            Return GetIn("page", "CurrentPage", 1)
        End Function
        Public Function DeleteCurrentPage() As Integer
            Dim first As Integer = (ToInt(GetCurrentPage(), 1) - 1) * PerPage()
            If first < Lines.Count Then Lines.RemoveRange(first, Math.Min(PerPage(), Lines.Count - first))
            Return 1
        End Function

        ' ==================== titles, fonts, legend ====================
        Public Function SetTitle1(t As Object) As Integer
            Return SetIn("title", "Title1", t)
        End Function
        Public Function SetTitle2(t As Object) As Integer
            Return SetIn("title", "Title2", t)
        End Function
        Public Function SetTitle3(t As Object) As Integer
            Return SetIn("title", "Title3", t)
        End Function
        Public Function GetTitle1() As Object
            Return GetIn("title", "Title1")
        End Function
        Public Function GetTitle2() As Object
            Return GetIn("title", "Title2")
        End Function
        Public Function GetTitle3() As Object
            Return GetIn("title", "Title3")
        End Function
        Public Function SetTitleProperty(name As Object, value As Object) As Integer
            Return SetIn("title", name, value)
        End Function
        Public Function SetFontSize(which As Object, size As Object) As Integer
            Return SetIn("font " & ToInt(which), "Size", size)
        End Function
        Public Function GetFontSize(which As Object) As Object
            Return GetIn("font " & ToInt(which), "Size", 10)
        End Function
        Public Function SetFontStyle(which As Object, style As Object, Optional size As Object = Nothing) As Integer
            If size IsNot Nothing Then SetFontSize(which, size)
            Return SetIn("font " & ToInt(which), "Style", style)
        End Function

        Public Function SetLegendHeight(h As Object) As Integer
            Return SetIn("legend", "Height", h)
        End Function
        ' ("name", value[, entry]) or (entry, a, b, c).
        Public Function SetLegendProperty(a As Object, b As Object, Optional c As Object = Nothing, Optional d As Object = Nothing) As Integer
            If d IsNot Nothing Then Return SetIn("legend " & ToInt(a), "Property", Joined(b, c, d))
            If LCase(CStr(a)) = "clearlegend" Then
                For Each k In Scopes.Keys.Where(Function(x) x.StartsWith("legend ", StringComparison.OrdinalIgnoreCase)).ToList()
                    Scopes.Remove(k)
                Next
                Return 1
            End If
            Return SetIn(If(c Is Nothing, "legend", "legend " & ToInt(c)), a, b)
        End Function
        Public Function SetLegendText(entry As Object, text As Object, Optional text2 As Object = "") As Integer
            SetIn("legend " & ToInt(entry), "Text", text)
            Return SetIn("legend " & ToInt(entry), "Text2", text2)
        End Function
        Public Function SetLegendSymbology(entry As Object, symbol As Object, bar As Object, symbol2 As Object) As Integer
            Return SetIn("legend " & ToInt(entry), "Symbology", Joined(symbol, bar, symbol2))
        End Function
        Public Function GetLegendProperty(entry As Object, name As Object) As Object
            Select Case LCase(CStr(name))
                Case "totalnumberofentries"
                    Return Scopes.Keys.Where(Function(x) x.StartsWith("legend ", StringComparison.OrdinalIgnoreCase)).Count()
                Case "height"
                    Return GetIn("legend", "Height", 0)
            End Select
            Return GetIn("legend " & ToInt(entry), name, Plain(name))
        End Function

        ' ==================== columns ====================
        ' The host answers a column's heading and indent under two names each.
        Private Shared Function ColumnName(name As Object) As String
            Select Case LCase(CStr(name))
                Case "headingline1" : Return "ColumnHeadingLine1"
                Case "headingline2" : Return "ColumnHeadingLine2"
                Case "indentamount" : Return "Indent"
            End Select
            Return CStr(name)
        End Function
        Public Function SetColumnProperty(col As Object, name As Object, value As Object) As Integer
            Return SetIn("column " & ToInt(col), ColumnName(name), value)
        End Function
        Public Function GetColumnProperty(col As Object, name As Object) As Object
            Dim c As Integer = ToInt(col)
            If LCase(CStr(name)) = "doescolumnhavedata" Then
                Return If(Lines.Any(Function(l) l.Cells.ContainsKey(c) AndAlso Trim(CStr(l.Cells(c))) <> ""), 1, 0)
            End If
            Return GetIn("column " & c, ColumnName(name), Plain(name))
        End Function
        Public Function SetColumnWidth(col As Object, width As Object) As Integer
            Return SetColumnProperty(col, "Width", width)
        End Function
        Public Function SetCalculationColumnProperties(col As Object, name As Object, value As Object) As Integer
            Return SetIn("calculationcolumn " & ToInt(col), name, value)
        End Function

        ' ==================== toolbox ====================
        Public Function SetToolboxSymbolProperty(index As Object, name As Object, value As Object) As Integer
            Return SetIn("toolboxsymbol " & ToInt(index), name, value)
        End Function
        Public Function GetToolboxSymbolProperty(index As Object, name As Object) As Object
            Return GetIn("toolboxsymbol " & ToInt(index), name, Plain(name))
        End Function
        Public Function SetToolboxHorizontalConnectorProperty(index As Object, name As Object, value As Object) As Integer
            Return SetIn("toolboxconnector " & ToInt(index), name, value)
        End Function
        Public Function GetToolboxHorizontalConnectorProperty(index As Object, name As Object) As Object
            Return GetIn("toolboxconnector " & ToInt(index), name, Plain(name))
        End Function
        Public Function GetToolboxConnectorProperty(index As Object, name As Object) As Object
            Return GetToolboxHorizontalConnectorProperty(index, name)
        End Function
        Public Function SetToolboxVerticalConnectorProperty(index As Object, name As Object, value As Object) As Integer
            Return SetIn("toolboxverticalconnector " & ToInt(index), name, value)
        End Function
        ' A "combo" toolbox or a "standard" one, with its rows.
        Public Function SetToolboxProperty(name As Object, value As Object) As Integer
            If LCase(CStr(name)) = "combo" Then Misc("IsComboToolbox", 1)
            If LCase(CStr(name)) = "standard" Then Misc("IsComboToolbox", 0)
            Return SetIn("toolbox", name, value)
        End Function

        ' ==================== value sets and data graphs ====================
        Public Function SetValueSetProperty(vs As Object, name As Object, value As Object) As Integer
            Return SetIn("valueset " & ToInt(vs), name, value)
        End Function
        Public Function SetValueSetName(vs As Object, name As Object) As Integer
            Return SetIn("valueset " & ToInt(vs), "Name", name)
        End Function
        Public Function ClearValueSet(vs As Object) As Integer
            Scopes.Remove("valueset " & ToInt(vs))
            Return 1
        End Function
        Public Function ClearValueSetByNumber(vs As Object) As Integer
            Return ClearValueSet(vs)
        End Function
        ' By number or by name ("pv", "ev"): the dated values of that set are dropped.
        Public Function ResetValueSetDatesAndValues(vs As Object) As Integer
            Scopes.Remove("valuesetvalues " & CStr(vs))
            Return 1
        End Function
        Public Function SetValueSetDateAlignment(a As Object) As Integer
            Return Misc("ValueSetDateAlignment", a)
        End Function
        Public Function GetValueSetDateAlignment() As Object
            Return GetIn("misc", "ValueSetDateAlignment", "daily")
        End Function
        Public Function SetGlobalValueSetValue(setName As Object, d As Object, value As Object) As Integer
            Return SetIn("valuesetvalues " & CStr(setName), CStr(d), value)
        End Function
        Public Function GetGlobalValueSetValue(setName As Object, d As Object) As Object
            Return GetIn("valuesetvalues " & CStr(setName), CStr(d), 0)
        End Function
        Public Function UpdateGlobalValueSets() As Integer
            Return 1
        End Function
        ' The first date of a weekly value set: the week (Monday) that holds the schedule's start.
        Public Function GetFirstWeeklyValueSetDate() As Object
            Dim d As Date = If(ToDate(GetStartDate()), Date.Today)
            ' Steps back to the Monday of the start date's week. DayOfWeek counts Sunday as 0, so
            ' a Sunday moves back (0 + 6) Mod 7 = 6 days, a Wednesday (3) moves back 2 days, and a
            ' Monday stays where it is.
            Return DateText(d.AddDays(-((CInt(d.DayOfWeek) + 6) Mod 7)))
        End Function
        Public Function SetDataGraphProperty(g As Object, name As Object, Optional value As Object = 0) As Integer
            Return SetIn("datagraph " & ToInt(g), name, value)
        End Function
        Public Function GetDataGraphProperty(g As Object, name As Object) As Object
            Return GetIn("datagraph " & ToInt(g), name, 0)
        End Function

        ' ==================== task lines ====================
        Public Function GetNumberOfLines() As Integer
            Return Lines.Count
        End Function
        Public Function GetLastUsedLine() As Integer
            For n As Integer = Lines.Count To 1 Step -1
                Dim l As ChartLine = Lines(n - 1)
                If l.Symbols.Count > 0 OrElse l.Cells.Values.Any(Function(v) Trim(CStr(v)) <> "") Then Return n
            Next
            Return 0
        End Function
        Public Function InsertTaskLine(n As Object) As Integer
            Dim i As Integer = Math.Max(1, ToInt(n, 1))
            If i > Lines.Count Then Line(i) Else Lines.Insert(i - 1, New ChartLine)
            Return 1
        End Function
        Public Function DeleteTaskLine(n As Object) As Integer
            If FindLine(n) IsNot Nothing Then Lines.RemoveAt(ToInt(n) - 1)
            Return 1
        End Function
        Public Function DeleteAllTaskLines() As Integer
            Lines.Clear()
            Return 1
        End Function

        Public Function PutCell(n As Object, col As Object, text As Object) As Integer
            Line(n).Cells(ToInt(col)) = text
            Return 1
        End Function
        Public Function GetCellText(n As Object, col As Object) As Object
            Dim l As ChartLine = FindLine(n)
            Dim v As Object = Nothing
            If l IsNot Nothing AndAlso l.Cells.TryGetValue(ToInt(col), v) Then Return v
            Return ""
        End Function
        Public Function PutCellTag(n As Object, col As Object, tag As Object) As Integer
            Line(n).CellTags(ToInt(col)) = tag
            Return 1
        End Function
        Public Function GetCellTag(n As Object, col As Object) As Object
            Dim l As ChartLine = FindLine(n)
            Dim v As Object = Nothing
            If l IsNot Nothing AndAlso l.CellTags.TryGetValue(ToInt(col), v) Then Return v
            Return ""
        End Function
        Public Function SetCellProperty(n As Object, col As Object, name As Object, value As Object) As Integer
            Line(n).Props("cell " & ToInt(col) & " " & CStr(name)) = value
            Return 1
        End Function
        Public Function PutRowTag(n As Object, tag As Object) As Integer
            Line(n).Props("RowTag") = tag
            Return 1
        End Function

        Private Function SetLineProp(n As Object, name As String, value As Object) As Integer
            Line(n).Props(name) = value
            Return 1
        End Function
        Private Function GetLineProp(n As Object, name As String, fallback As Object) As Object
            Dim l As ChartLine = FindLine(n)
            If l Is Nothing Then Return fallback
            Return l.Props.GetOr(name, fallback)
        End Function
        Public Function SetOutlineLevel(n As Object, level As Object) As Integer
            Return SetLineProp(n, "OutlineLevel", level)
        End Function
        Public Function GetOutlineLevel(n As Object) As Object
            Return GetLineProp(n, "OutlineLevel", 1)
        End Function
        Public Function GetOutlineLevelString(n As Object) As Object
            Return GetOutlineLevel(n)
        End Function
        Public Function SetPercentComplete(n As Object, pct As Object) As Integer
            Return SetLineProp(n, "PercentComplete", pct)
        End Function
        Public Function GetPercentComplete(n As Object) As Object
            Return GetLineProp(n, "PercentComplete", 0)
        End Function
        Public Function SetTasklineHyperlink(n As Object, link As Object) As Integer
            Return SetLineProp(n, "Hyperlink", link)
        End Function
        Public Function SetTaskLineShade(n As Object, which As Object, fill As Object) As Integer
            Return SetLineProp(n, "Shade " & ToInt(which), fill)
        End Function
        Public Function SetTaskLineGrid(n As Object, which As Object, a As Object, b As Object) As Integer
            Return SetLineProp(n, "Grid " & ToInt(which), Joined(a, b))
        End Function
        Public Function SetTaskLineFontHeight(n As Object, h As Object) As Integer
            Return SetLineProp(n, "FontHeight", h)
        End Function
        Public Function SetTaskLineFontStyle(n As Object, s As Object) As Integer
            Return SetLineProp(n, "FontStyle", s)
        End Function
        Public Function SetTaskLineSmartColumnsToBlanks(n As Object, v As Object) As Integer
            Return SetLineProp(n, "SmartColumnsToBlanks", v)
        End Function

        ' A line's dates: the span of its symbols (baseline symbols, by their toolbox usage, apart).
        Public Function GetTaskStartDate(n As Object) As Object
            Return LineSpan(n, "normal", True)
        End Function
        Public Function GetTaskEndDate(n As Object) As Object
            Return LineSpan(n, "normal", False)
        End Function
        Public Function GetTaskBaselineStartDate(n As Object) As Object
            Return LineSpan(n, "baseline", True)
        End Function
        Public Function GetTaskBaselineEndDate(n As Object) As Object
            Return LineSpan(n, "baseline", False)
        End Function
        Private Function LineSpan(n As Object, usage As String, first As Boolean) As String
            Dim l As ChartLine = FindLine(n)
            If l Is Nothing Then Return ""
            Dim ds As List(Of Date) = SymbolDates(l, usage)
            If ds.Count = 0 Then Return ""
            Return DateText(If(first, ds.Min(), ds.Max()))
        End Function

        ' ==================== symbols ====================
        ' AddSymbol(line, date, symbol type, horizontal connector type, symbol the bar runs to, three
        ' more settings, hour, minute, text lines 1-3, tag): appended to the line; answers its index.
        Public Function AddSymbol(n As Object, dateText As Object, Optional symbolType As Object = 1,
                                  Optional connectorType As Object = 0, Optional connection As Object = 0,
                                  Optional arg6 As Object = 0, Optional arg7 As Object = 0, Optional arg8 As Object = 0,
                                  Optional hour As Object = 12, Optional minute As Object = 0,
                                  Optional text1 As Object = "", Optional text2 As Object = "", Optional text3 As Object = "",
                                  Optional tag As Object = "") As Integer
            Dim l As ChartLine = Line(n)
            Dim s As New Bag From {
                {"Date", dateText}, {"SymbolType", symbolType}, {"HorizontalConnectorType", connectorType},
                {"HorizontalConnection", connection}, {"AddSymbolArg6", arg6}, {"AddSymbolArg7", arg7}, {"AddSymbolArg8", arg8},
                {"SymbolHour", hour}, {"SymbolMinute", minute},
                {"SymbolText", text1}, {"SymbolText2", text2}, {"SymbolText3", text3}, {"SymbolTag", tag}}
            l.Symbols.Add(s)
            Return l.Symbols.Count
        End Function

        ' A bar from the start date for a duration (in days): a start symbol joined to an end symbol.
        Public Function AddTaskUsingDuration(n As Object, startDate As Object, startSymbol As Object, endSymbol As Object,
                                             connectorType As Object, arg6 As Object, duration As Object, Optional unit As Object = "Day",
                                             Optional hour As Object = 12, Optional minute As Object = 0,
                                             Optional text1 As Object = "", Optional text2 As Object = "", Optional text3 As Object = "") As Integer
            Dim d As Date = If(ToDate(startDate), Date.Today)
            Dim days As Double = Val(CStr(duration))
            Select Case LCase(CStr(unit))
                Case "week" : days *= 7
                ' The duration is turned into calendar days by fixed factors: a week is 7 days, a
                ' month is 30 days and an hour is 1/24 day, with no working calendar or weekends
                ' applied. So 2 months end 60 calendar days after the start, and an unknown unit
                ' leaves the number as days.
                Case "month" : days *= 30
                Case "hour" : days /= 24
            End Select
            ' The start symbol's HorizontalConnection is set to the index the end symbol is about
            ' to get. On a line that already holds 3 symbols, the start symbol becomes symbol 4
            ' and points to 3 + 2 = 5, and the end symbol is then appended as symbol 5.
            Dim first As Integer = AddSymbol(n, startDate, startSymbol, connectorType, GetNumberOfSymbolsInLine(n) + 2, arg6, 0, 1, hour, minute, text1, text2, text3)
            AddSymbol(n, DateText(d.AddDays(days)), endSymbol, 0, 0, 1, 0, 1, hour, minute)
            Return first
        End Function

        Public Function GetNumberOfSymbolsInLine(n As Object) As Integer
            Dim l As ChartLine = FindLine(n)
            Return If(l Is Nothing, 0, l.Symbols.Count)
        End Function

        Public Function SetSymbolProperty(n As Object, i As Object, name As Object, value As Object, Optional index As Object = Nothing) As Integer
            Symbol(n, i)(Indexed(name, index)) = value
            Return 1
        End Function

        Public Function GetSymbolProperty(n As Object, i As Object, name As Object, Optional index As Object = Nothing) As Object
            Dim s As Bag = FindSymbol(n, i)
            If s Is Nothing Then Return Plain(name)
            Return s.GetOr(Indexed(name, index), Plain(name))
        End Function

        Public Function GetSymbolPropertyStringWithValues(n As Object, i As Object, name As Object, index As Object) As Object
            Return GetSymbolProperty(n, i, name, ToInt(index, 1))
        End Function

        Public Function SetSymbolHyperlink(n As Object, i As Object, link As Object) As Integer
            Return SetSymbolProperty(n, i, "Hyperlink", link)
        End Function

        ' 1 when the symbol stands alone: no bar runs from it or to it.
        Public Function IsMilestone(n As Object, i As Object) As Integer
            Dim l As ChartLine = FindLine(n)
            Dim k As Integer = ToInt(i)
            If l Is Nothing OrElse k < 1 OrElse k > l.Symbols.Count Then Return 0
            If ToInt(l.Symbols(k - 1).GetOr("HorizontalConnection", 0)) <> 0 Then Return 0
            If l.Symbols.Any(Function(s) ToInt(s.GetOr("HorizontalConnection", 0)) = k) Then Return 0
            Return 1
        End Function

        ' Symbol -1 deletes every symbol on the line.
        Public Function DeleteSymbol(n As Object, i As Object) As Integer
            Dim l As ChartLine = FindLine(n)
            If l Is Nothing Then Return 0
            Dim k As Integer = ToInt(i)
            If k = -1 Then
                l.Symbols.Clear()
            ElseIf k >= 1 AndAlso k <= l.Symbols.Count Then
                l.Symbols.RemoveAt(k - 1)
            End If
            Return 1
        End Function

        ' Status symbols are the ones whose toolbox symbol's usage is "status".
        Public Function DeleteAllStatusSymbols() As Integer
            For Each l In Lines
                l.Symbols.RemoveAll(Function(s) LCase(CStr(GetIn("toolboxsymbol " & ToInt(s.GetOr("SymbolType", 0)), "usage"))) = "status")
            Next
            Return 1
        End Function

        ' Orders a line's symbols by date; bar links (HorizontalConnection) follow their symbols.
        Public Function SortSymbols(n As Object) As Integer
            Dim l As ChartLine = FindLine(n)
            If l Is Nothing Then Return 0
            Dim before As List(Of Bag) = l.Symbols.ToList()
            Dim sorted As List(Of Bag) = before.OrderBy(Function(s) If(ToDate(s.GetOr("Date", Nothing)), Date.MaxValue)).ToList()
            For Each s In sorted
                Dim target As Integer = ToInt(s.GetOr("HorizontalConnection", 0))
                ' The links are renumbered to point at the same symbol objects in their new
                ' places. If the old symbol 1 linked to old symbol 3, and after sorting old symbol
                ' 3 sits first, the link becomes 1. A link outside 1 to the old count is left as
                ' it is.
                If target >= 1 AndAlso target <= before.Count Then s("HorizontalConnection") = sorted.IndexOf(before(target - 1)) + 1
            Next
            l.Symbols.Clear()
            l.Symbols.AddRange(sorted)
            Return 1
        End Function

        ' Symbols (and cells) whose tag starts with the unique ID: "count|line|symbol|line|symbol...".
        Public Function FindUniqueIDInSymbol(uid As Object) As String
            Dim hits As New List(Of String)
            For n As Integer = 1 To Lines.Count
                For i As Integer = 1 To Lines(n - 1).Symbols.Count
                    If TagID(Lines(n - 1).Symbols(i - 1).GetOr("SymbolTag", "")) = LCase(Trim(CStr(uid))) Then hits.Add(n & "|" & i)
                Next
            Next
            Return hits.Count & If(hits.Count > 0, "|" & String.Join("|", hits), "")
        End Function
        Public Function FindUniqueIDInCell(uid As Object) As String
            Dim hits As New List(Of String)
            For n As Integer = 1 To Lines.Count
                For Each c In Lines(n - 1).CellTags.OrderBy(Function(x) x.Key)
                    If TagID(c.Value) = LCase(Trim(CStr(uid))) Then hits.Add(n & "|" & c.Key)
                Next
            Next
            Return hits.Count & If(hits.Count > 0, "|" & String.Join("|", hits), "")
        End Function
        Private Shared Function TagID(tag As Object) As String
            ' Only the first comma-separated field of the tag is compared, trimmed and lowercased.
            ' A tag of " UID7 ,p1" matches the unique ID "uid7", and an empty tag matches only an
            ' empty ID.
            Return LCase(Trim(Split(CStr(tag), ",")(0)))
        End Function

        ' ==================== MS Project XML (MSPDI) ====================
        ' The file is the one the host was given: the settings XMLFilename, then RefreshMSProjectFileName,
        ' MSProjectFileName2 and msprojectfilename (app "milestones", section "cyvovex").
        Public Function MilesXMLOpenFile(Optional fileName As Object = Nothing) As String
            Dim p As String = If(fileName Is Nothing, "", CStr(fileName))
            If p = "" Then
                For Each key In {"XMLFilename", "RefreshMSProjectFileName", "MSProjectFileName2", "MSProjectFileName"}
                    Dim v As String = Interaction.GetSetting("milestones", "cyvovex", key, "")
                    If v <> "" AndAlso LCase(Path.GetExtension(v)) = ".xml" AndAlso File.Exists(LocalPath(v)) Then p = v : Exit For
                Next
            End If
            If p = "" Then Throw New FileNotFoundException("no MS Project XML file is named in the settings")
            Xml = New MspdiReader(LocalPath(p))
            Log("XML file read: " & p & " (" & Xml.Tasks.Count & " tasks)")
            Return p
        End Function
        Public Function MilesXMLReadFile(Optional fileName As Object = Nothing) As Integer
            If Xml Is Nothing OrElse fileName IsNot Nothing Then MilesXMLOpenFile(fileName)
            Return Xml.Tasks.Count
        End Function
        Private Function X() As MspdiReader
            If Xml Is Nothing Then MilesXMLOpenFile()
            Return Xml
        End Function

        Private Function XDate(s As String) As String
            Return DateText(MspdiReader.ParseDate(s))
        End Function
        Private Function XHour(s As String) As Integer
            Dim d As Date? = MspdiReader.ParseDate(s)
            Return If(d.HasValue, d.Value.Hour, 0)
        End Function
        Private Function XMinute(s As String) As Integer
            Dim d As Date? = MspdiReader.ParseDate(s)
            Return If(d.HasValue, d.Value.Minute, 0)
        End Function
        Private Function T(n As Object, name As String) As String
            Return X().TaskValue(ToInt(n), name)
        End Function
        Private Function B(n As Object, name As String) As String
            Return X().BaselineValue(ToInt(n), 0, name)
        End Function
        ' Costs in the file are in hundredths.
        Private Function Cost(s As String) As Double
            Return MspdiReader.Number(s) / 100
        End Function

        ' 0 when no MS Project XML file is named (a chart built from another source).
        Public Function MilesXMLGetNumberOfTasks() As Integer
            Try
                Return X().Tasks.Count
            Catch ex As FileNotFoundException
                Return 0
            End Try
        End Function
        Public Function MilesXMLGetGlobalTitle() As String
            Return If(X().ProjectValue("Title") <> "", X().ProjectValue("Title"), X().ProjectValue("Name"))
        End Function
        Public Function MilesXMLGetProjectName() As String
            Return If(X().ProjectValue("Name") <> "", X().ProjectValue("Name"), MilesXMLGetGlobalTitle())
        End Function
        Public Function MilesXMLGetGlobalStartDate() As String
            Return XDate(X().ProjectValue("StartDate"))
        End Function
        Public Function MilesXMLGetGlobalFinishDate() As String
            Return XDate(X().ProjectValue("FinishDate"))
        End Function
        Public Function MilesXMLGetProjectStart() As String
            Return MilesXMLGetGlobalStartDate()
        End Function
        Public Function MilesXMLGetProjectFinish() As String
            Return MilesXMLGetGlobalFinishDate()
        End Function
        Public Function MilesXMLGetGlobalStatusDate() As String
            Return XDate(X().ProjectValue("StatusDate"))
        End Function
        Public Function MilesXMLGetProjectStatusDate() As String
            Return MilesXMLGetGlobalStatusDate()
        End Function
        Public Function MilesXMLGetGlobalCurrentDate() As String
            Return XDate(X().ProjectValue("CurrentDate"))
        End Function
        Public Function MilesXMLGetGlobalDefaultStartTime() As String
            Return X().ProjectValue("DefaultStartTime")
        End Function
        Public Function MilesXMLGetGlobalDefaultFinishTime() As String
            Return X().ProjectValue("DefaultFinishTime")
        End Function
        Public Function MilesXMLGetGlobalMinutesPerDay() As Object
            Return If(X().ProjectValue("MinutesPerDay") <> "", X().ProjectValue("MinutesPerDay"), "480")
        End Function
        Public Function MilesXMLGetGlobalDurationFormat() As String
            Return X().ProjectValue("DurationFormat")
        End Function

        Public Function MilesXMLGetName(n As Object) As String
            Return T(n, "Name")
        End Function
        Public Function MilesXMLGetUID(n As Object) As String
            Return T(n, "UID")
        End Function
        Public Function MilesXMLGetWBS(n As Object) As String
            Return T(n, "WBS")
        End Function
        Public Function MilesXMLGetOutlineLevel(n As Object) As Integer
            Return ToInt(T(n, "OutlineLevel"), 1)
        End Function
        Public Function MilesXMLIsSummary(n As Object) As Boolean
            Return T(n, "Summary") = "1"
        End Function
        Public Function MilesXMLIsMilestone(n As Object) As Boolean
            Return T(n, "Milestone") = "1"
        End Function
        Public Function MilesXMLIsCritical(n As Object) As Boolean
            Return T(n, "Critical") = "1"
        End Function
        Public Function MilesXMLGetPercentComplete(n As Object) As Double
            Return MspdiReader.Number(T(n, "PercentComplete"))
        End Function
        Public Function MilesXMLGetPercentWorkComplete(n As Object) As Double
            Return MspdiReader.Number(T(n, "PercentWorkComplete"))
        End Function

        Public Function MilesXMLGetStart(n As Object) As String
            Return XDate(T(n, "Start"))
        End Function
        Public Function MilesXMLGetStartHour(n As Object) As Integer
            Return XHour(T(n, "Start"))
        End Function
        Public Function MilesXMLGetStartMinute(n As Object) As Integer
            Return XMinute(T(n, "Start"))
        End Function
        Public Function MilesXMLGetFinish(n As Object) As String
            Return XDate(T(n, "Finish"))
        End Function
        Public Function MilesXMLGetFinishHour(n As Object) As Integer
            Return XHour(T(n, "Finish"))
        End Function
        Public Function MilesXMLGetFinishMinute(n As Object) As Integer
            Return XMinute(T(n, "Finish"))
        End Function
        Public Function MilesXMLGetActualStart(n As Object) As String
            Return XDate(T(n, "ActualStart"))
        End Function
        Public Function MilesXMLGetActualStartHour(n As Object) As Integer
            Return XHour(T(n, "ActualStart"))
        End Function
        Public Function MilesXMLGetActualStartMinute(n As Object) As Integer
            Return XMinute(T(n, "ActualStart"))
        End Function
        Public Function MilesXMLGetActualFinish(n As Object) As String
            Return XDate(T(n, "ActualFinish"))
        End Function
        Public Function MilesXMLGetActualFinishHour(n As Object) As Integer
            Return XHour(T(n, "ActualFinish"))
        End Function
        Public Function MilesXMLGetActualFinishMinute(n As Object) As Integer
            Return XMinute(T(n, "ActualFinish"))
        End Function
        Public Function MilesXMLGetEarlyStart(n As Object) As String
            Return XDate(T(n, "EarlyStart"))
        End Function
        Public Function MilesXMLGetEarlyStartHour(n As Object) As Integer
            Return XHour(T(n, "EarlyStart"))
        End Function
        Public Function MilesXMLGetEarlyStartMinute(n As Object) As Integer
            Return XMinute(T(n, "EarlyStart"))
        End Function
        Public Function MilesXMLGetEarlyFinish(n As Object) As String
            Return XDate(T(n, "EarlyFinish"))
        End Function
        Public Function MilesXMLGetEarlyFinishHour(n As Object) As Integer
            Return XHour(T(n, "EarlyFinish"))
        End Function
        Public Function MilesXMLGetEarlyFinishMinute(n As Object) As Integer
            Return XMinute(T(n, "EarlyFinish"))
        End Function
        Public Function MilesXMLGetLateStart(n As Object) As String
            Return XDate(T(n, "LateStart"))
        End Function
        Public Function MilesXMLGetLateStartHour(n As Object) As Integer
            Return XHour(T(n, "LateStart"))
        End Function
        Public Function MilesXMLGetLateStartMinute(n As Object) As Integer
            Return XMinute(T(n, "LateStart"))
        End Function
        Public Function MilesXMLGetLateFinish(n As Object) As String
            Return XDate(T(n, "LateFinish"))
        End Function
        Public Function MilesXMLGetLateFinishHour(n As Object) As Integer
            Return XHour(T(n, "LateFinish"))
        End Function
        Public Function MilesXMLGetLateFinishMinute(n As Object) As Integer
            Return XMinute(T(n, "LateFinish"))
        End Function
        Public Function MilesXMLGetBaselineStart(n As Object) As String
            Return XDate(B(n, "Start"))
        End Function
        Public Function MilesXMLGetBaselineStartHour(n As Object) As Integer
            Return XHour(B(n, "Start"))
        End Function
        Public Function MilesXMLGetBaselineStartMinute(n As Object) As Integer
            Return XMinute(B(n, "Start"))
        End Function
        Public Function MilesXMLGetBaselineFinish(n As Object) As String
            Return XDate(B(n, "Finish"))
        End Function
        Public Function MilesXMLGetBaselineFinishHour(n As Object) As Integer
            Return XHour(B(n, "Finish"))
        End Function
        Public Function MilesXMLGetBaselineFinishMinute(n As Object) As Integer
            Return XMinute(B(n, "Finish"))
        End Function

        ' Durations and work in minutes; variances in the file are in thousandths of a minute.
        Public Function MilesXMLGetDuration(n As Object) As Double
            Return MspdiReader.DurationMinutes(T(n, "Duration"))
        End Function
        Public Function MilesXMLGetActualDuration(n As Object) As Double
            Return MspdiReader.DurationMinutes(T(n, "ActualDuration"))
        End Function
        Public Function MilesXMLGetWork(n As Object) As Double
            Return MspdiReader.DurationMinutes(T(n, "Work"))
        End Function
        Public Function MilesXMLGetBaselineWork(n As Object) As Double
            Return MspdiReader.DurationMinutes(B(n, "Work"))
        End Function
        Public Function MilesXMLGetWorkVariance(n As Object) As Double
            Return MspdiReader.Number(T(n, "WorkVariance")) / 1000
        End Function
        Public Function MilesXMLGetFinishVariance(n As Object) As Double
            Return MspdiReader.Number(T(n, "FinishVariance")) / 1000
        End Function
        Public Function MilesXMLGetCost(n As Object) As Double
            Return Cost(T(n, "Cost"))
        End Function
        Public Function MilesXMLGetActualCost(n As Object) As Double
            Return Cost(T(n, "ActualCost"))
        End Function
        Public Function MilesXMLGetBaselineCost(n As Object) As Double
            Return Cost(B(n, "Cost"))
        End Function
        Public Function MilesXMLGetACWP(n As Object) As Double
            Return MspdiReader.Number(T(n, "ACWP"))
        End Function
        Public Function MilesXMLGetBCWS(n As Object) As Double
            Return MspdiReader.Number(T(n, "BCWS"))
        End Function
        Public Function MilesXMLGetBCWP(n As Object) As Double
            Return MspdiReader.Number(T(n, "BCWP"))
        End Function
        Public Function MilesXMLGetCV(n As Object) As Double
            Return MspdiReader.Number(T(n, "CV"))
        End Function

        ' A task with no predecessor answers " ".
        Public Function MilesXMLGetPredecessorLinkUID(n As Object) As String
            Dim v As String = X().PredecessorUIDs(ToInt(n))
            Return If(v = "", " ", v)
        End Function
        Public Function MilesXMLGetPredecessorLinkType(n As Object) As String
            Dim v As String = X().PredecessorTypes(ToInt(n))
            Return If(v = "", " ", v)
        End Function
        Public Function MilesXMLGetResourceNames(n As Object) As String
            Return X().ResourceList(ToInt(n), "Name")
        End Function
        Public Function MilesXMLGetResourceInitials(n As Object) As String
            Return X().ResourceList(ToInt(n), "Initials")
        End Function
        Public Function MilesXMLGetText(n As Object, k As Object) As String
            Return X().CustomValue(ToInt(n), "Text" & ToInt(k))
        End Function
        Public Function MilesXMLGetNumber(n As Object, k As Object) As Double
            Return MspdiReader.Number(X().CustomValue(ToInt(n), "Number" & ToInt(k)))
        End Function
        Public Function MilesXMLGetFlag(n As Object, k As Object) As String
            Dim v As String = X().CustomValue(ToInt(n), "Flag" & ToInt(k))
            Return If(v = "1" OrElse LCase(v) = "true" OrElse LCase(v) = "yes", "Yes", "No")
        End Function
        ' Any field of task n by name: a task element (Name, Start, Notes...), a custom field (Text1,
        ' Flag2, Number3 or its alias), or "Baseline..." from baseline 0.
        Public Function GetTaskValueXml(n As Object, field As Object) As String
            Dim f As String = Trim(CStr(field))
            Dim v As String = T(n, f)
            If v = "" Then v = X().CustomValue(ToInt(n), f)
            If v = "" AndAlso f.StartsWith("baseline", StringComparison.OrdinalIgnoreCase) Then v = B(n, f.Substring(8))
            Return v
        End Function

    End Class

End Namespace

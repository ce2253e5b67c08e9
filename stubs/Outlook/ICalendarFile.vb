' Stand-in for the Outlook interop assembly (Microsoft.Office.Interop.Outlook): a plain iCalendar
' (RFC 5545) reader and writer for the store's folder files. The served Ical.Net 5.2.4 does not restore
' for net48 here (its dependency Portable.System.DateTimeOnly is not served), so the few properties the
' stand-in uses are parsed here.
Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>One property line: NAME;PARAMS:VALUE (value kept as written, escapes included).</summary>
Friend Class ICalProperty
    Public Name As String
    Public Params As String = ""
    Public Value As String = ""

    Public Function Param(ByVal pname As String) As String
        For Each p In Params.Split(";"c)
            Dim i = p.IndexOf("="c)
            If i > 0 AndAlso String.Equals(p.Substring(0, i), pname, StringComparison.OrdinalIgnoreCase) Then
                Return p.Substring(i + 1).Trim(""""c)
            End If
        Next
        Return Nothing
    End Function
End Class

''' <summary>A BEGIN:X ... END:X block with its properties and nested blocks.</summary>
Friend Class ICalComponent
    Public Name As String
    Public Properties As New List(Of ICalProperty)
    Public Children As New List(Of ICalComponent)

    Public Sub New(ByVal name As String)
        Me.Name = name
    End Sub

    Public Function Prop(ByVal pname As String) As ICalProperty
        Return Properties.FirstOrDefault(Function(p) String.Equals(p.Name, pname, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function Text(ByVal pname As String) As String
        Dim p = Prop(pname)
        If p Is Nothing Then Return Nothing
        Return Unescape(p.Value)
    End Function

    Public Sub SetValue(ByVal pname As String, ByVal value As String, Optional ByVal params As String = "")
        Properties.RemoveAll(Function(p) String.Equals(p.Name, pname, StringComparison.OrdinalIgnoreCase))
        If value IsNot Nothing Then Properties.Add(New ICalProperty With {.Name = pname.ToUpperInvariant(), .Params = params, .Value = value})
    End Sub

    Public Sub SetText(ByVal pname As String, ByVal value As String)
        SetValue(pname, If(value Is Nothing, Nothing, Escape(value)))
    End Sub

    ''' <summary>A DATE or DATE-TIME property as local time; Nothing when absent or unreadable.</summary>
    Public Function DateOf(ByVal pname As String) As Date?
        Dim p = Prop(pname)
        If p Is Nothing Then Return Nothing
        Return ParseDate(p.Value, p.Param("TZID"))
    End Function

    Public Sub SetDate(ByVal pname As String, ByVal value As Date, ByVal dateOnly As Boolean)
        If dateOnly Then
            SetValue(pname, value.ToString("yyyyMMdd", CultureInfo.InvariantCulture), "VALUE=DATE")
        Else
            SetValue(pname, value.ToString("yyyyMMdd'T'HHmmss", CultureInfo.InvariantCulture))
        End If
    End Sub

    Public Function IsDateOnly(ByVal pname As String) As Boolean
        Dim p = Prop(pname)
        Return p IsNot Nothing AndAlso (String.Equals(p.Param("VALUE"), "DATE", StringComparison.OrdinalIgnoreCase) OrElse p.Value.Trim().Length = 8)
    End Function

    Public Shared Function ParseDate(ByVal s As String, ByVal tzid As String) As Date?
        s = s.Trim()
        Dim d As Date
        If s.Length = 8 AndAlso Date.TryParseExact(s, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        Dim utc = s.EndsWith("Z", StringComparison.OrdinalIgnoreCase)
        If utc Then s = s.Substring(0, s.Length - 1)
        If Not Date.TryParseExact(s, {"yyyyMMdd'T'HHmmss", "yyyyMMdd'T'HHmm"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return Nothing
        If utc Then Return Date.SpecifyKind(d, DateTimeKind.Utc).ToLocalTime()
        If Not String.IsNullOrEmpty(tzid) Then
            Try
                ' On .NET Framework, FindSystemTimeZoneById knows only Windows zone ids, so a TZID
                ' such as Europe/Berlin falls to the catch and the time is left unconverted;
                ' VTIMEZONE blocks in the file are never consulted.
                Return TimeZoneInfo.ConvertTime(d, TimeZoneInfo.FindSystemTimeZoneById(tzid), TimeZoneInfo.Local)
            Catch ex As Exception
                ' An unknown zone is read as local time.
            End Try
        End If
        Return d
    End Function

    ''' <summary>An RFC 5545 DURATION such as P1D, PT1H30M or P2W.</summary>
    Public Shared Function ParseDuration(ByVal s As String) As TimeSpan?
        Dim m = System.Text.RegularExpressions.Regex.Match(s.Trim(), "^([+-]?)P(?:(\d+)W)?(?:(\d+)D)?(?:T(?:(\d+)H)?(?:(\d+)M)?(?:(\d+)S)?)?$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        If Not m.Success Then Return Nothing
        Dim n = Function(i As Integer) If(m.Groups(i).Success, CInt(m.Groups(i).Value), 0)
        Dim ts = New TimeSpan(n(2) * 7 + n(3), n(4), n(5), n(6))
        Return If(m.Groups(1).Value = "-", ts.Negate(), ts)
    End Function

    Public Shared Function Unescape(ByVal v As String) As String
        Dim sb As New StringBuilder()
        Dim i = 0
        While i < v.Length
            If v(i) = "\"c AndAlso i + 1 < v.Length Then
                i += 1
                sb.Append(If(v(i) = "n"c OrElse v(i) = "N"c, vbLf, v(i).ToString()))
            Else
                sb.Append(v(i))
            End If
            i += 1
        End While
        Return sb.ToString()
    End Function

    Public Shared Function Escape(ByVal v As String) As String
        Return v.Replace("\", "\\").Replace(";", "\;").Replace(",", "\,").Replace(vbCrLf, "\n").Replace(vbLf, "\n")
    End Function
End Class

''' <summary>Reads and writes one .ics file: the VCALENDAR block and its components.</summary>
Friend Module ICalendarFile

    Public Function Load(ByVal path As String) As ICalComponent
        Dim root As New ICalComponent("VCALENDAR")
        If Not File.Exists(path) Then Return root
        ' Unfold: a line that starts with a space or tab continues the one before.
        Dim lines As New List(Of String)
        For Each raw In File.ReadAllLines(path)
            If raw.Length > 0 AndAlso (raw(0) = " "c OrElse raw(0) = vbTab) AndAlso lines.Count > 0 Then
                lines(lines.Count - 1) &= raw.Substring(1)
            ElseIf raw.Trim().Length > 0 Then
                lines.Add(raw)
            End If
        Next
        Dim stack As New Stack(Of ICalComponent)
        For Each line In lines
            Dim colon = NameEnd(line)
            If colon < 0 Then Continue For
            Dim head = line.Substring(0, colon)
            Dim value = line.Substring(colon + 1)
            Dim semi = head.IndexOf(";"c)
            Dim name = If(semi < 0, head, head.Substring(0, semi)).Trim()
            If String.Equals(name, "BEGIN", StringComparison.OrdinalIgnoreCase) Then
                Dim c = If(stack.Count = 0 AndAlso String.Equals(value, "VCALENDAR", StringComparison.OrdinalIgnoreCase), root, New ICalComponent(value.Trim().ToUpperInvariant()))
                If stack.Count > 0 Then stack.Peek().Children.Add(c)
                stack.Push(c)
            ElseIf String.Equals(name, "END", StringComparison.OrdinalIgnoreCase) Then
                If stack.Count > 0 Then stack.Pop()
            ElseIf stack.Count > 0 Then
                stack.Peek().Properties.Add(New ICalProperty With {.Name = name.ToUpperInvariant(), .Params = If(semi < 0, "", head.Substring(semi + 1)), .Value = value})
            End If
        Next
        Return root
    End Function

    ''' <summary>The colon that ends the name and parameters (a colon inside a quoted parameter is skipped).</summary>
    Private Function NameEnd(ByVal line As String) As Integer
        Dim quoted = False
        For i = 0 To line.Length - 1
            If line(i) = """"c Then quoted = Not quoted
            If line(i) = ":"c AndAlso Not quoted Then Return i
        Next
        Return -1
    End Function

    Public Sub Save(ByVal root As ICalComponent, ByVal path As String)
        If root.Prop("VERSION") Is Nothing Then root.Properties.Insert(0, New ICalProperty With {.Name = "VERSION", .Value = "2.0"})
        If root.Prop("PRODID") Is Nothing Then root.Properties.Insert(0, New ICalProperty With {.Name = "PRODID", .Value = "-//olimport//Outlook stand-in//EN"})
        Dim sb As New StringBuilder()
        Write(root, sb)
        Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.GetFullPath(path)))
        File.WriteAllText(path, sb.ToString(), New UTF8Encoding(False))
    End Sub

    Private Sub Write(ByVal c As ICalComponent, ByVal sb As StringBuilder)
        Fold("BEGIN:" & c.Name, sb)
        For Each p In c.Properties
            Fold(p.Name & If(p.Params.Length > 0, ";" & p.Params, "") & ":" & p.Value, sb)
        Next
        For Each child In c.Children
            Write(child, sb)
        Next
        Fold("END:" & c.Name, sb)
    End Sub

    ''' <summary>Lines longer than 75 characters are folded with CRLF and a space.</summary>
    Private Sub Fold(ByVal line As String, ByVal sb As StringBuilder)
        ' The limit is counted in characters, whereas RFC 5545 counts 75 octets, so a line with
        ' non-ASCII text can come out longer than 75 bytes in UTF-8.
        While line.Length > 75
            sb.Append(line.Substring(0, 75)).Append(vbCrLf).Append(" ")
            line = line.Substring(75)
        End While
        sb.Append(line).Append(vbCrLf)
    End Sub
End Module

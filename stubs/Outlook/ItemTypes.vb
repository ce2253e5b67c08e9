' Stand-in for the Outlook interop assembly (Microsoft.Office.Interop.Outlook): calendar items (VEVENT)
' and tasks (VTODO) read from and written to the store's iCalendar files. Fields with no iCalendar
' property are kept as X-<NAME> (X-BILLINGINFORMATION, X-OWNER, X-ACTUALWORK and X-TOTALWORK in minutes,
' X-COMPANIES, X-MILEAGE, X-ROLE, X-MEETINGWORKSPACEURL); user properties are X-USER-<Name>.
Imports System.Globalization

Friend Module ItemFields
    ''' <summary>Outlook's date for "none".</summary>
    Public ReadOnly NoDate As New Date(4501, 1, 1)

    ''' <summary>PRIORITY 1-4 is high (2), 6-9 low (0), anything else normal (1).</summary>
    Public Function Importance(ByVal c As ICalComponent) As Integer
        Dim p As Integer
        If Not Integer.TryParse(c.Text("PRIORITY"), p) OrElse p = 0 OrElse p = 5 Then Return 1
        Return If(p < 5, 2, 0)
    End Function

    ''' <summary>CLASS: PUBLIC normal (0), PRIVATE (2), CONFIDENTIAL (3).</summary>
    Public Function Sensitivity(ByVal c As ICalComponent) As Integer
        ' No CLASS value gives 1 (olPersonal), a sensitivity that Outlook items can carry.
        Select Case UCase(c.Text("CLASS"))
            Case "PRIVATE" : Return 2
            Case "CONFIDENTIAL" : Return 3
        End Select
        Return 0
    End Function

    Public Function Number(ByVal c As ICalComponent, ByVal name As String) As Integer
        Dim n As Integer
        Integer.TryParse(c.Text(name), n)
        Return n
    End Function

    ''' <summary>A person property (ORGANIZER, ATTENDEE) as its CN, else its address without mailto:.</summary>
    Public Function Person(ByVal p As ICalProperty) As String
        Dim cn = p.Param("CN")
        If Not String.IsNullOrEmpty(cn) Then Return cn
        Return Replace(p.Value, "mailto:", "", Compare:=CompareMethod.Text)
    End Function
End Module

''' <summary>
''' Every property here is read-only and the class has no Save, whereas Outlook's AppointmentItem
''' lets Subject, Start, End, Body and the rest be set and saved.
''' </summary>
Public Class AppointmentItem
    Friend ReadOnly Component As ICalComponent
    Friend ReadOnly Folder As Folder
    Private ReadOnly _occurrence As Date?

    Friend Sub New(ByVal c As ICalComponent, ByVal folder As Folder, Optional ByVal occurrence As Date? = Nothing)
        Component = c
        Me.Folder = folder
        _occurrence = occurrence
    End Sub

    Public ReadOnly Property Subject As String
        Get
            Return Component.Text("SUMMARY")
        End Get
    End Property

    Public ReadOnly Property Start As Date
        Get
            If _occurrence.HasValue Then Return _occurrence.Value
            Return If(Component.DateOf("DTSTART"), NoDate)
        End Get
    End Property

    ''' <summary>DTEND, else DTSTART plus DURATION, else the next day for an all-day item.</summary>
    Public ReadOnly Property [End] As Date
        Get
            Dim s = If(Component.DateOf("DTSTART"), NoDate)
            Dim e = Component.DateOf("DTEND")
            If Not e.HasValue Then
                Dim d = If(Component.Prop("DURATION") Is Nothing, Nothing, ICalComponent.ParseDuration(Component.Prop("DURATION").Value))
                e = s + If(d, If(AllDayEvent, TimeSpan.FromDays(1), TimeSpan.Zero))
            End If
            Return Start + (e.Value - s)
        End Get
    End Property

    Public ReadOnly Property Duration As Integer
        Get
            Return CInt(([End] - Start).TotalMinutes)
        End Get
    End Property

    Public ReadOnly Property AllDayEvent As Boolean
        Get
            Return Component.IsDateOnly("DTSTART")
        End Get
    End Property

    Public ReadOnly Property Categories As String
        Get
            Return String.Join(", ", Component.Properties.Where(Function(p) p.Name = "CATEGORIES").
                SelectMany(Function(p) System.Text.RegularExpressions.Regex.Split(p.Value, "(?<!\\),")).Select(Function(v) ICalComponent.Unescape(v).Trim()))
        End Get
    End Property

    Public ReadOnly Property Location As String
        Get
            Return Component.Text("LOCATION")
        End Get
    End Property

    Public ReadOnly Property Body As String
        Get
            Return Component.Text("DESCRIPTION")
        End Get
    End Property

    Public ReadOnly Property BillingInformation As String
        Get
            Return Component.Text("X-BILLINGINFORMATION")
        End Get
    End Property

    Public ReadOnly Property Mileage As String
        Get
            Return Component.Text("X-MILEAGE")
        End Get
    End Property

    Public ReadOnly Property MeetingWorkspaceURL As String
        Get
            Return Component.Text("X-MEETINGWORKSPACEURL")
        End Get
    End Property

    Public ReadOnly Property Organizer As String
        Get
            Dim p = Component.Prop("ORGANIZER")
            Return If(p Is Nothing, "", Person(p))
        End Get
    End Property

    ''' <summary>Attendees whose ROLE is REQ-PARTICIPANT (the default), joined with "; ".</summary>
    Public ReadOnly Property RequiredAttendees As String
        Get
            Return String.Join("; ", Component.Properties.Where(Function(p) p.Name = "ATTENDEE" AndAlso
                (p.Param("ROLE") Is Nothing OrElse String.Equals(p.Param("ROLE"), "REQ-PARTICIPANT", StringComparison.OrdinalIgnoreCase))).Select(Function(p) Person(p)))
        End Get
    End Property

    Public ReadOnly Property Resources As String
        Get
            Return Component.Text("RESOURCES")
        End Get
    End Property

    Public ReadOnly Property Importance As Integer
        Get
            Return ItemFields.Importance(Component)
        End Get
    End Property

    Public ReadOnly Property Sensitivity As Integer
        Get
            Return ItemFields.Sensitivity(Component)
        End Get
    End Property

    ''' <summary>0 for an item without attendees, 1 (a meeting) with them.</summary>
    Public ReadOnly Property MeetingStatus As Integer
        Get
            ' Only 0 or 1 here; Outlook also reports received and canceled meetings with other
            ' values.
            Return If(Component.Prop("ATTENDEE") Is Nothing, 0, 1)
        End Get
    End Property

    Public ReadOnly Property IsRecurring As Boolean
        Get
            Return Component.Prop("RRULE") IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property UserProperties As UserProperties
        Get
            Return New UserProperties(Component)
        End Get
    End Property

    ''' <summary>The occurrences up to lastStart: RRULE FREQ (DAILY, WEEKLY, MONTHLY, YEARLY), INTERVAL, COUNT,
    ''' UNTIL, less EXDATE dates.</summary>
    Friend Function Occurrences(ByVal lastStart As Date) As List(Of AppointmentItem)
        Dim result As New List(Of AppointmentItem)
        Dim rule = Component.Text("RRULE")
        ' Only FREQ, INTERVAL, COUNT and UNTIL are read. BYDAY, BYMONTHDAY and the like are
        ' ignored, so a weekly rule on Monday and Wednesday yields one occurrence a week at the
        ' first start, where Outlook expands every day of the pattern.
        Dim parts = rule.Split(";"c).Select(Function(p) p.Split("="c)).Where(Function(p) p.Length = 2).ToDictionary(Function(p) p(0).ToUpperInvariant(), Function(p) p(1))
        Dim first = Start
        Dim interval = If(parts.ContainsKey("INTERVAL"), CInt(parts("INTERVAL")), 1)
        Dim count = If(parts.ContainsKey("COUNT"), CInt(parts("COUNT")), Integer.MaxValue)
        Dim until = If(parts.ContainsKey("UNTIL"), ICalComponent.ParseDate(parts("UNTIL"), Nothing), Nothing)
        Dim excluded = Component.Properties.Where(Function(p) p.Name = "EXDATE").SelectMany(Function(p) p.Value.Split(","c).Select(Function(v) ICalComponent.ParseDate(v, p.Param("TZID")))).ToList()
        Dim freq = If(parts.ContainsKey("FREQ"), parts("FREQ").ToUpperInvariant(), "DAILY")
        ' Expansion also stops after 100001 steps, however far lastStart lies.
        For k = 0 To 100000
            If k >= count Then Exit For
            Dim d As Date
            Select Case freq
                Case "WEEKLY" : d = first.AddDays(7 * interval * k)
                Case "MONTHLY" : d = first.AddMonths(interval * k)
                Case "YEARLY" : d = first.AddYears(interval * k)
                Case Else : d = first.AddDays(interval * k)
            End Select
            If d > lastStart OrElse (until.HasValue AndAlso d > until.Value) Then Exit For
            If Not excluded.Contains(d) Then result.Add(New AppointmentItem(Component, Folder, d))
        Next
        Return result
    End Function
End Class

''' <summary>
''' Only Subject, StartDate, DueDate and PercentComplete can be set here; Outlook's TaskItem also
''' lets Status, Body, Owner, Categories, Importance and the other fields be set.
''' </summary>
Public Class TaskItem
    Friend ReadOnly Component As ICalComponent
    Friend Folder As Folder

    Friend Sub New(ByVal c As ICalComponent, ByVal folder As Folder)
        Component = c
        Me.Folder = folder
    End Sub

    Public Property Subject As String
        Get
            Return Component.Text("SUMMARY")
        End Get
        Set(ByVal value As String)
            Component.SetText("SUMMARY", value)
        End Set
    End Property

    Public Property StartDate As Date
        Get
            Return If(Component.DateOf("DTSTART"), NoDate).Date
        End Get
        Set(ByVal value As Date)
            Component.SetDate("DTSTART", value, True)
        End Set
    End Property

    Public Property DueDate As Date
        Get
            Return If(Component.DateOf("DUE"), NoDate).Date
        End Get
        Set(ByVal value As Date)
            Component.SetDate("DUE", value, True)
        End Set
    End Property

    ''' <summary>PERCENT-COMPLETE, else 100 for a completed task; setting it sets STATUS too.</summary>
    Public Property PercentComplete As Integer
        Get
            If Component.Prop("PERCENT-COMPLETE") Is Nothing Then Return If(Status = 2, 100, 0)
            Return Number(Component, "PERCENT-COMPLETE")
        End Get
        Set(ByVal value As Integer)
            Component.SetValue("PERCENT-COMPLETE", CStr(value))
            Component.SetValue("STATUS", If(value >= 100, "COMPLETED", If(value > 0, "IN-PROCESS", "NEEDS-ACTION")))
        End Set
    End Property

    ''' <summary>STATUS: NEEDS-ACTION not started (0), IN-PROCESS (1), COMPLETED (2), CANCELLED deferred (4).</summary>
    Public ReadOnly Property Status As Integer
        Get
            Select Case UCase(Component.Text("STATUS"))
                Case "IN-PROCESS" : Return 1
                Case "COMPLETED" : Return 2
                Case "CANCELLED" : Return 4
            End Select
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Read-only here; Outlook's TaskItem.Complete can also be set to mark the task done.
    ''' </summary>
    Public ReadOnly Property Complete As Boolean
        Get
            Return Status = 2 OrElse PercentComplete >= 100
        End Get
    End Property

    Public ReadOnly Property DateCompleted As Date
        Get
            Return If(Component.DateOf("COMPLETED"), NoDate)
        End Get
    End Property

    Public ReadOnly Property Owner As String
        Get
            Return Component.Text("X-OWNER")
        End Get
    End Property

    Public ReadOnly Property Body As String
        Get
            Return Component.Text("DESCRIPTION")
        End Get
    End Property

    Public ReadOnly Property ActualWork As Integer
        Get
            Return Number(Component, "X-ACTUALWORK")
        End Get
    End Property

    Public ReadOnly Property TotalWork As Integer
        Get
            Return Number(Component, "X-TOTALWORK")
        End Get
    End Property

    Public ReadOnly Property Categories As String
        Get
            Return String.Join(", ", Component.Properties.Where(Function(p) p.Name = "CATEGORIES").
                SelectMany(Function(p) System.Text.RegularExpressions.Regex.Split(p.Value, "(?<!\\),")).Select(Function(v) ICalComponent.Unescape(v).Trim()))
        End Get
    End Property

    Public ReadOnly Property Importance As Integer
        Get
            Return ItemFields.Importance(Component)
        End Get
    End Property

    Public ReadOnly Property Sensitivity As Integer
        Get
            Return ItemFields.Sensitivity(Component)
        End Get
    End Property

    Public ReadOnly Property Companies As String
        Get
            Return Component.Text("X-COMPANIES")
        End Get
    End Property

    Public ReadOnly Property ContactNames As String
        Get
            Return Component.Text("CONTACT")
        End Get
    End Property

    Public ReadOnly Property Mileage As String
        Get
            Return Component.Text("X-MILEAGE")
        End Get
    End Property

    Public ReadOnly Property Role As String
        Get
            Return Component.Text("X-ROLE")
        End Get
    End Property

    Public ReadOnly Property IsRecurring As Boolean
        Get
            Return Component.Prop("RRULE") IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property UserProperties As UserProperties
        Get
            Return New UserProperties(Component)
        End Get
    End Property

    ''' <summary>Writes the task to its folder's file; a new task goes to the default task folder.</summary>
    Public Sub Save()
        If Component.Prop("UID") Is Nothing Then Component.SetValue("UID", Guid.NewGuid().ToString())
        Component.SetValue("DTSTAMP", Date.UtcNow.ToString("yyyyMMdd'T'HHmmss'Z'", CultureInfo.InvariantCulture))
        If Folder Is Nothing Then
            Folder = Folder.DefaultFolder(OlItemType.olTaskItem)
            Folder.Add(Component)
        Else
            Folder.Write()
        End If
    End Sub

    ''' <summary>Takes the task out of its folder's file and writes it into the destination's.</summary>
    Public Function Move(ByVal DestFldr As Folder) As Object
        If DestFldr Is Nothing Then Throw New ArgumentNullException(NameOf(DestFldr))
        If Folder IsNot Nothing Then Folder.Remove(Component)
        DestFldr.Add(Component)
        Folder = DestFldr
        Return Me
    End Function
End Class

''' <summary>An item's user properties: its X-USER-<Name> properties, indexed from 1.</summary>
Public Class UserProperties
    ''' <summary>
    ''' Only Count and Item are offered; Outlook's UserProperties also has Add, Find and Remove.
    ''' </summary>
    Private ReadOnly _list As New List(Of UserProperty)

    Friend Sub New(ByVal c As ICalComponent)
        For Each p In c.Properties.Where(Function(x) x.Name.StartsWith("X-USER-", StringComparison.OrdinalIgnoreCase))
            _list.Add(New UserProperty(p.Name.Substring(7), ICalComponent.Unescape(p.Value)))
        Next
    End Sub

    Friend Shared Function NamesOf(ByVal c As ICalComponent) As IEnumerable(Of String)
        Return New UserProperties(c)._list.Select(Function(u) u.Name)
    End Function

    Public ReadOnly Property Count As Integer
        Get
            Return _list.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Object) As UserProperty
        Get
            If TypeOf Index Is String Then Return _list.FirstOrDefault(Function(u) String.Equals(u.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
            Return _list(CInt(Index) - 1)
        End Get
    End Property
End Class

Public Class UserProperty
    Friend Sub New(ByVal name As String, ByVal value As Object)
        Me.Name = name
        Me.Value = value
    End Sub

    Public ReadOnly Property Name As String
    ''' <summary>
    ''' Read-only here, while Outlook's UserProperty.Value can be set; the value is the unescaped
    ''' text of the X-USER- property, so it is always a String.
    ''' </summary>
    Public ReadOnly Property Value As Object
End Class

''' <summary>The user property names that a folder's items carry, indexed from 1.</summary>
Public Class UserDefinedProperties
    ''' <summary>
    ''' Only Count and Item are offered; Outlook's UserDefinedProperties also has Add, Find and
    ''' Remove.
    ''' </summary>
    Private ReadOnly _names As List(Of String)

    Friend Sub New(ByVal names As List(Of String))
        _names = names
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _names.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Object) As UserDefinedProperty
        Get
            ' Only a number works as Index here: a name makes CInt throw, whereas Outlook's
            ' UserDefinedProperties.Item also accepts the property's name.
            Return New UserDefinedProperty(_names(CInt(Index) - 1))
        End Get
    End Property
End Class

Public Class UserDefinedProperty
    Friend Sub New(ByVal name As String)
        Me.Name = name
    End Sub

    Public ReadOnly Property Name As String
End Class

''' <summary>Declared by the program (olimport.olpattern); no member is called.</summary>
Public Class RecurrencePattern
End Class

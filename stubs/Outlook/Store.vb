' Stand-in for the Outlook interop assembly (Microsoft.Office.Interop.Outlook): the application, its MAPI
' namespace, folders and item collections, with a store that is a folder of iCalendar files.
' Store root: the environment variable OUTLOOK_STORE, else $HOME/outlook. Each directory under the root is
' a top-level store; inside it each NAME.ics file and/or NAME directory is one folder (the file holds the
' folder's items, the directory its subfolders). A folder holding a VEVENT is a calendar folder, any other
' a task folder.
Imports System.IO

Public Enum OlItemType
    olAppointmentItem = 1
    olTaskItem = 3
End Enum

Public Class Application
    Private ReadOnly _ns As New [NameSpace]()

    Public Function GetNamespace(ByVal Type As String) As [NameSpace]
        Return _ns
    End Function

    Public ReadOnly Property Session As [NameSpace]
        Get
            Return _ns
        End Get
    End Property

    ''' <summary>A new unsaved item; Save puts it in the default folder of its type.</summary>
    Public Function CreateItem(ByVal ItemType As OlItemType) As Object
        If ItemType = OlItemType.olAppointmentItem Then Return New AppointmentItem(New ICalComponent("VEVENT"), Nothing)
        Return New TaskItem(New ICalComponent("VTODO"), Nothing)
    End Function
End Class

Public Class [NameSpace]
    ''' <summary>The top-level stores: the directories under the store root.</summary>
    Public ReadOnly Property Folders As Folders
        Get
            Return New Folders(StoreRoot(), False)
        End Get
    End Property

    Friend Shared Function StoreRoot() As String
        Dim root = Environment.GetEnvironmentVariable("OUTLOOK_STORE")
        If String.IsNullOrEmpty(root) Then root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "outlook")
        Return root
    End Function
End Class

Public Class Folders
    Implements IEnumerable
    Private ReadOnly _list As New List(Of Folder)

    ''' <summary>The stores (the directories of dir), or with inFolder a folder's subfolders (its .ics files and directories).</summary>
    Friend Sub New(ByVal dir As String, ByVal inFolder As Boolean)
        If Not Directory.Exists(dir) Then Return
        Dim names As New SortedSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each d In Directory.GetDirectories(dir)
            names.Add(Path.GetFileName(d))
        Next
        If inFolder Then
            For Each f In Directory.GetFiles(dir, "*.ics")
                names.Add(Path.GetFileNameWithoutExtension(f))
            Next
        End If
        For Each n In names
            _list.Add(New Folder(Path.Combine(dir, n)))
        Next
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _list.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Object) As Folder
        Get
            If TypeOf Index Is String Then Return _list.FirstOrDefault(Function(f) String.Equals(f.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
            Return _list(CInt(Index) - 1)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _list.GetEnumerator()
    End Function
End Class

Public Class Folder
    ' One parsed calendar per .ics path, shared by every Folder object that stands for it.
    Private Shared ReadOnly Calendars As New Dictionary(Of String, ICalComponent)(StringComparer.Ordinal)
    Private ReadOnly _base As String

    Friend Sub New(ByVal basePath As String)
        _base = Path.GetFullPath(basePath)
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return Path.GetFileName(_base)
        End Get
    End Property

    Public ReadOnly Property Folders As Folders
        Get
            Return New Folders(_base, True)
        End Get
    End Property

    Public ReadOnly Property Items As Items
        Get
            Return New Items(Me, Components().Select(Function(c) MakeItem(c)).Where(Function(i) i IsNot Nothing).ToList())
        End Get
    End Property

    Public ReadOnly Property DefaultItemType As OlItemType
        Get
            Return If(Components().Any(Function(c) c.Name = "VEVENT"), OlItemType.olAppointmentItem, OlItemType.olTaskItem)
        End Get
    End Property

    ''' <summary>The names of the user properties (X-USER-NAME) that the folder's items carry.</summary>
    Public ReadOnly Property UserDefinedProperties As UserDefinedProperties
        Get
            Dim names As New List(Of String)
            For Each c In Components()
                For Each n In UserProperties.NamesOf(c)
                    If Not names.Contains(n, StringComparer.OrdinalIgnoreCase) Then names.Add(n)
                Next
            Next
            Return New UserDefinedProperties(names)
        End Get
    End Property

    Friend ReadOnly Property IcsPath As String
        Get
            Return _base & ".ics"
        End Get
    End Property

    Friend Function Calendar() As ICalComponent
        SyncLock Calendars
            Dim cal As ICalComponent = Nothing
            If Not Calendars.TryGetValue(IcsPath, cal) Then
                cal = ICalendarFile.Load(IcsPath)
                Calendars(IcsPath) = cal
            End If
            Return cal
        End SyncLock
    End Function

    Private Function Components() As List(Of ICalComponent)
        Return Calendar().Children.Where(Function(c) c.Name = "VEVENT" OrElse c.Name = "VTODO").ToList()
    End Function

    Private Function MakeItem(ByVal c As ICalComponent) As Object
        If c.Name = "VEVENT" Then Return New AppointmentItem(c, Me)
        Return New TaskItem(c, Me)
    End Function

    Friend Sub Add(ByVal c As ICalComponent)
        Calendar().Children.Add(c)
        ICalendarFile.Save(Calendar(), IcsPath)
    End Sub

    Friend Sub Remove(ByVal c As ICalComponent)
        If Calendar().Children.Remove(c) Then ICalendarFile.Save(Calendar(), IcsPath)
    End Sub

    Friend Sub Write()
        ICalendarFile.Save(Calendar(), IcsPath)
    End Sub

    ''' <summary>The folder a new item of this type is saved in: a folder named Tasks or Calendar in the
    ''' first store, else the first folder of that type, else a new one in the first store.</summary>
    Friend Shared Function DefaultFolder(ByVal type As OlItemType) As Folder
        Dim wanted = If(type = OlItemType.olTaskItem, "Tasks", "Calendar")
        Dim stores = New [NameSpace]().Folders
        Dim first As Folder = Nothing
        For Each store As Folder In stores
            For Each f As Folder In store.Folders
                If f.DefaultItemType = type Then
                    If String.Equals(f.Name, wanted, StringComparison.OrdinalIgnoreCase) Then Return f
                    If first Is Nothing Then first = f
                End If
            Next
        Next
        If first IsNot Nothing Then Return first
        Dim root = If(stores.Count > 0, stores(1)._base, Path.Combine([NameSpace].StoreRoot(), "Personal Folders"))
        Return New Folder(Path.Combine(root, wanted))
    End Function
End Class

''' <summary>A snapshot of a folder's items with Outlook's Sort, IncludeRecurrences and Find/FindNext.</summary>
Public Class Items
    Implements IEnumerable
    Private ReadOnly _folder As Folder
    Private _list As List(Of Object)
    Private _sortKey As String
    Private _descending As Boolean
    Private _found As List(Of Object)
    Private _next As Integer

    Friend Sub New(ByVal folder As Folder, ByVal list As List(Of Object))
        _folder = folder
        _list = list
    End Sub

    ''' <summary>When True, Find and FindNext return each occurrence of a recurring appointment
    ''' (RRULE FREQ, INTERVAL, COUNT and UNTIL) up to the latest date the filter names.</summary>
    Public Property IncludeRecurrences As Boolean

    Public ReadOnly Property Count As Integer
        Get
            Return _list.Count
        End Get
    End Property

    Public Sub Sort(ByVal [Property] As String, Optional ByVal Descending As Object = False)
        _sortKey = [Property]
        _descending = CBool(Descending)
        _list = Ordered(_list)
    End Sub

    Private Function Ordered(ByVal list As List(Of Object)) As List(Of Object)
        If String.IsNullOrEmpty(_sortKey) Then Return list
        Dim cmp = Comparer(Of Object).Create(Function(a, b) CompareValues(ItemFilter.FieldValue(a, _sortKey), ItemFilter.FieldValue(b, _sortKey)))
        Dim sorted = list.OrderBy(Function(x) x, cmp).ToList()
        If _descending Then sorted.Reverse()
        Return sorted
    End Function

    Private Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
        If a Is Nothing OrElse b Is Nothing Then Return If(a Is Nothing, If(b Is Nothing, 0, -1), 1)
        If TypeOf a Is String Then Return String.Compare(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase)
        Return DirectCast(a, IComparable).CompareTo(b)
    End Function

    ''' <summary>The first item that meets a filter such as [Start] >= "1/1/2015" and [Start] &lt;= "12/31/2015";
    ''' Nothing when none does.</summary>
    Public Function Find(ByVal Filter As String) As Object
        Dim f As New ItemFilter(Filter)
        Dim candidates As New List(Of Object)
        For Each i In _list
            Dim appt = TryCast(i, AppointmentItem)
            If IncludeRecurrences AndAlso appt IsNot Nothing AndAlso appt.IsRecurring AndAlso f.LatestDate.HasValue Then
                candidates.AddRange(appt.Occurrences(f.LatestDate.Value))
            Else
                candidates.Add(i)
            End If
        Next
        _found = Ordered(candidates).Where(Function(i) f.Matches(i)).ToList()
        _next = 0
        Return FindNext()
    End Function

    Public Function FindNext() As Object
        If _found Is Nothing OrElse _next >= _found.Count Then Return Nothing
        _next += 1
        Return _found(_next - 1)
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _list.GetEnumerator()
    End Function
End Class

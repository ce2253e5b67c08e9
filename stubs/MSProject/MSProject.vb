' Stand-in for the MS Project automation library (Microsoft.Office.Interop.MSProject), which can't be had here.
' It holds only the types and members that parts 004 and 008 call. A project is opened from an MS Project XML
' (MSPDI) file and saved back to one (MspdiFile.vb); nothing is drawn and no scheduling engine runs: values
' come from the file, and the few that Project derives from others (links, outline, resource names) are
' worked out from it when it is read.
Imports System.Reflection
Imports System.Runtime.InteropServices

''' <summary>Base of the objects whose fields are read and written by name (tasks, assignments, resources).</summary>
Public Class FieldHolder
    Friend Owner As Project

    ''' <summary>The field's value by property name; Nothing when the object has no such field.</summary>
    Friend Function ValueOf(name As String) As Object
        Dim p As PropertyInfo = FindField(name)
        If p Is Nothing Then Return Nothing
        Return p.GetValue(Me, Nothing)
    End Function

    Friend Function Assign(name As String, value As Object) As Boolean
        Dim p As PropertyInfo = FindField(name)
        If p Is Nothing OrElse Not p.CanWrite Then Return False
        p.SetValue(Me, value, Nothing)
        Return True
    End Function

    Friend Function FindField(name As String) As PropertyInfo
        Dim p As PropertyInfo = Me.GetType().GetProperty(Replace(name, " ", ""), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        If p Is Nothing OrElse p.PropertyType IsNot GetType(Object) Then Return Nothing
        Return p
    End Function

    Public Function GetField(FieldID As Object) As String
        ' A field the object holds no Object property for gives "" here, unlike Project, which
        ' gives its value or raises an error for an invalid FieldID.
        Dim v As Object = ValueOf(FieldConstants.NameOf(CInt(FieldID)))
        If v Is Nothing Then Return ""
        If TypeOf v Is Boolean Then Return If(CBool(v), "Yes", "No")
        ' Dates and durations come back by CStr, unlike Project, which formats them by its own
        ' settings, such as "5 days" for a duration.
        Return CStr(v)
    End Function

    Public Sub SetField(FieldID As Object, Value As Object)
        ' A field that cannot be written is skipped silently, unlike Project, which raises an
        ' error for a field it won't let you edit.
        Assign(FieldConstants.NameOf(CInt(FieldID)), Value)
    End Sub
End Class

''' <summary>The field constants (PjField) by name, and the names by constant.</summary>
Public Module FieldConstants
    Public Function [NameOf](constant As Integer) As String
        Dim n As String = [Enum].GetName(GetType(PjField), constant)
        If n Is Nothing Then Return ""
        Return Mid(n, 7)
    End Function

    ''' <summary>The constant of a field given as "Text1", "Text 1" or "pjTaskText1"; -1 when there is none.</summary>
    Public Function ConstantOf(name As String) As Integer
        Dim n As String = Replace(Trim(name), " ", "")
        If Not n.StartsWith("pjTask", StringComparison.OrdinalIgnoreCase) Then n = "pjTask" & n
        For Each f As String In [Enum].GetNames(GetType(PjField))
            If String.Compare(f, n, True) = 0 Then Return CInt([Enum].Parse(GetType(PjField), f))
        Next
        Return -1
    End Function
End Module

''' <summary>A 1-based list, as the collections of the automation library are.</summary>
Public Class ItemList(Of T)
    Implements IEnumerable
    Friend ReadOnly Items As New List(Of T)

    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Default Public Overridable ReadOnly Property Item(Index As Object) As T
        Get
            Return Items(CInt(Index) - 1)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Items.GetEnumerator()
    End Function
End Class

Public Class Tasks
    Inherits ItemList(Of Task)
    Friend Owner As Project

    Friend Sub New(list As IEnumerable(Of Task))
        Items.AddRange(list)
    End Sub

    ''' <summary>A new task of the project, at the end or before the task with ID Before; the tasks are numbered
    ''' again.</summary>
    Public Function Add(Optional Name As Object = Nothing, Optional Before As Object = Nothing) As Task
        Dim uid As Integer = If(Owner.AllTasks.Count = 0, 0, Owner.AllTasks.Max(Function(t) CInt(t.UniqueID))) + 1
        Dim task As New Task With {.Owner = Owner, .Name = If(Name, ""), .UniqueID = uid, .OutlineLevel = 1,
                                   .Start = Owner.ProjectStart, .Finish = Owner.ProjectStart, .Created = Date.Now}
        Dim at As Integer = If(Before Is Nothing, Owner.AllTasks.Count, Math.Min(Math.Max(CInt(Before) - 1, 0), Owner.AllTasks.Count))
        Owner.AllTasks.Insert(at, task)
        For i As Integer = 0 To Owner.AllTasks.Count - 1
            Owner.AllTasks(i).ID = i + 1
        Next
        Items.Clear()
        Items.AddRange(Owner.AllTasks)
        Return task
    End Function

    Public ReadOnly Property Application As Application
        Get
            Return MSProjectApp.Current
        End Get
    End Property

    ''' <summary>A task by its position, or by its name.</summary>
    Default Public Overrides ReadOnly Property Item(Index As Object) As Task
        Get
            If TypeOf Index Is String AndAlso Not IsNumeric(Index) Then
                Return Items.FirstOrDefault(Function(t) String.Compare(CStr(t.Name), CStr(Index), True) = 0)
            End If
            Return MyBase.Item(Index)
        End Get
    End Property

    Public ReadOnly Property UniqueID(Index As Object) As Task
        Get
            Return Items.First(Function(t) CInt(t.UniqueID) = CInt(Index))
        End Get
    End Property
End Class

Public Class Assignments
    Inherits ItemList(Of Assignment)
    Friend Sub New(list As IEnumerable(Of Assignment))
        Items.AddRange(list)
    End Sub
End Class

Public Class Resources
    Inherits ItemList(Of Resource)
    Friend Sub New(list As IEnumerable(Of Resource))
        Items.AddRange(list)
    End Sub
End Class

Public Class TaskDependencies
    Inherits ItemList(Of TaskDependency)
    Friend Sub New(list As IEnumerable(Of TaskDependency))
        Items.AddRange(list)
    End Sub
End Class

Public Class Subprojects
    Inherits ItemList(Of Project)
End Class

Public Class OutlineCodes
    Inherits ItemList(Of OutlineCode)
End Class

Public Class LookupTable
    Inherits ItemList(Of LookupTableEntry)
End Class

''' <summary>A custom outline code (OutlineCode1..10) with its lookup table.</summary>
Public Class OutlineCode
    Public Property FieldID As Integer
    Public Property Name As String = ""
    Public ReadOnly Property LookupTable As New LookupTable
End Class

Public Class LookupTableEntry
    Public Property Name As String = ""
    Public Property Description As String = ""
    Public Property FullName As String = ""
    Public Property Level As Integer = 1
End Class

''' <summary>A resource; its assignments are the project's assignments that name it.</summary>
Public Class Resource
    Inherits FieldHolder
    Public Property UniqueID As Object = 0
    Public Property ID As Object = 0
    Public Property Name As Object = ""
    Public Property Work As Object = 0
    Public Property BaselineWork As Object = 0
    Public Property WorkVariance As Object = 0
    Public Property Cost As Object = 0
    Public Property PeakUnits As Object = 0
    Public Property Overallocated As Object = False

    Public ReadOnly Property Assignments As Assignments
        Get
            Return New Assignments(Owner.AllAssignments.Where(Function(a) CInt(CType(a, AssignmentItem).ResourceUniqueID) = CInt(UniqueID)))
        End Get
    End Property
End Class

''' <summary>A link between two tasks. Type: 0 finish-to-finish, 1 finish-to-start, 2 start-to-finish, 3 start-to-start
''' (as in the MSPDI file); Lag in minutes.</summary>
Public Class TaskDependency
    Public Property From As Task
    Public Property [To] As Task
    Public Property Type As Object = 1
    Public Property Lag As Object = 0
    Public Property LagType As Object = 7
End Class

''' <summary>The tasks and cells selected in the front project. SelectAll selects every task; until then the
''' selection also holds every task, as if the user had selected all rows.</summary>
Public Class Selection
    Friend Chosen As List(Of Task)

    Public ReadOnly Property Tasks As Tasks
        Get
            Return New Tasks(Chosen)
        End Get
    End Property
End Class

Public Class Cell
    Public Property Task As Task
End Class

Public Class Window
    Public Property Visible As Boolean = True
End Class

''' <summary>Shapes in a project's report (declared by the code, not used).</summary>
Public Class ShapeRange
End Class

''' <summary>The project's calendar: which week days are worked.</summary>
Public Class Calendar
    Public ReadOnly Property WeekDays As New ItemList(Of WeekDay)

    Friend Sub New(workingDays As IEnumerable(Of Integer))
        For d As Integer = 1 To 7
            WeekDays.Items.Add(New WeekDay With {.Working = workingDays.Contains(d)})
        Next
    End Sub
End Class

Public Class WeekDay
    Public Property Working As Boolean
End Class

''' <summary>The names in a list such as TaskViewList.</summary>
Public Class List
    Inherits ItemList(Of String)
    Friend Sub New(ParamArray names As String())
        Items.AddRange(names)
    End Sub
End Class

''' <summary>Values of one task over time (TimeScaleData): one period each.</summary>
Public Class TimeScaleValues
    Inherits ItemList(Of TimeScaleValue)
End Class

Public Class TimeScaleValue
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property Value As Object = ""
End Class

Public Class Timescale
    Public Property Tier1 As Object
End Class

Public Class TimescaleSettings
    Public Property Units As Object
End Class

''' <summary>The open projects.</summary>
Public Class Projects
    Inherits ItemList(Of Project)

    Default Public Overrides ReadOnly Property Item(Index As Object) As Project
        Get
            If TypeOf Index Is String AndAlso Not IsNumeric(Index) Then
                Return Items.FirstOrDefault(Function(p) String.Compare(p.Name, CStr(Index), True) = 0 OrElse String.Compare(p.FullName, CStr(Index), True) = 0)
            End If
            Return MyBase.Item(Index)
        End Get
    End Property

    Public Function Add(Optional DisplayProjectInfo As Object = Nothing, Optional Template As Object = Nothing, Optional FileNewDialog As Object = Nothing) As Project
        ' The name counts the open projects, so it can repeat after one closes, unlike Project,
        ' which numbers new projects by a running count; DisplayProjectInfo and Template are
        ' ignored.
        Dim p As New Project With {.Name = "Project" & (Items.Count + 1)}
        p.ProjectSummaryTask = New Task With {.Owner = p, .Name = p.Name, .Summary = True, .OutlineLevel = 0}
        Items.Add(p)
        MSProjectApp.Current.Front = p
        Return p
    End Function
End Class

Friend Module MSProjectApp
    Friend Current As Application
End Module

''' <summary>The application: the open projects, the one in front and the file commands.</summary>
<ComVisible(True), ProgId("MSProject.Application")>
Public Class Application
    Friend Front As Project
    Friend ReadOnly Open As New Projects
    Public Property Visible As Boolean
    Public Property DisplayAlerts As Boolean = True
    Public Property DisplayScheduleMessages As Boolean = True
    ''' <summary>
    ''' A fixed value, unlike Project, which gives the version installed.
    ''' </summary>
    Public ReadOnly Property Version As String = "16.0"
    Public ReadOnly Property Name As String = "Microsoft Project"
    Public Property StartWeekOn As Object = 1
    ''' <summary>
    ''' Fixed separators, unlike Project, which takes them from the system's regional settings.
    ''' </summary>
    Public ReadOnly Property ListSeparator As String = ","
    Public ReadOnly Property DecimalSeparator As String = "."

    Public Sub New()
        MSProjectApp.Current = Me
        Windows.Items.Add(New Window)
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf WriteOpenProjects
        ' The user's Project has the schedule open that the chart host names in the setting MSProjectFileName.
        Dim running As String = LocalPath(Interaction.GetSetting("milestones", "cyvovex", "MSProjectFileName", ""))
        If running <> "" AndAlso IO.File.Exists(running) Then
            Try
                FileOpenEx(running)
            Catch
            End Try
        End If
        Try
            ' Helper A's running-object table, so that GetObject(, "MSProject.Application") finds this one.
            Dim rot As Type = Type.GetType("ChartHost.RunningObjects, ChartHost")
            If rot IsNot Nothing Then rot.InvokeMember("Register", BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, New Object() {"MSProject.Application", Me})
        Catch
        End Try
    End Sub

    Public ReadOnly Property Application As Application
        Get
            Return Me
        End Get
    End Property

    Public Property UserControl As Boolean = False

    ''' <summary>A Windows path (backslashes) read as the same path with slashes.</summary>
    Friend Shared Function LocalPath(p As String) As String
        Return If(p, "").Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    ''' <summary>What the user would find in Project when the program has ended: each project still open is written
    ''' as MSPDI, one made with Projects.Add to (temp folder)/MSProject/(Name).xml, one opened from a file to
    ''' (that file without its extension).open.xml beside it. The file itself changes only with FileSave or FileSaveAs.</summary>
    Private Sub WriteOpenProjects(sender As Object, e As EventArgs)
        For Each p As Project In Open.Items
            Try
                Dim target As String
                If p.FullName = "" Then
                    target = IO.Path.Combine(IO.Path.GetTempPath(), "MSProject", p.Name & ".xml")
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(target))
                Else
                    target = IO.Path.ChangeExtension(p.FullName, Nothing) & ".open.xml"
                End If
                MspdiFile.Write(p, target)
            Catch
            End Try
        Next
    End Sub

    Public ReadOnly Property Projects As Projects
        Get
            Return Open
        End Get
    End Property

    Public ReadOnly Property ActiveProject As Project
        Get
            Return Front
        End Get
    End Property

    Public ReadOnly Property ActiveSelection As Selection
        Get
            If Front Is Nothing Then Return Nothing
            If Front.Picked Is Nothing Then Return New Selection With {.Chosen = Front.AllTasks}
            Return New Selection With {.Chosen = Front.Picked}
        End Get
    End Property

''' <summary>The cell in front: that of the first selected task.</summary>
    Public ReadOnly Property ActiveCell As Cell
        Get
            Dim sel As Selection = ActiveSelection
            If sel Is Nothing OrElse sel.Chosen.Count = 0 Then Return Nothing
            Return New Cell With {.Task = sel.Chosen(0)}
        End Get
    End Property

    Public Function SelectAll() As Object
        If Front IsNot Nothing Then Front.Picked = New List(Of Task)(Front.AllTasks)
        Return Nothing
    End Function

    ''' <summary>Opens an MSPDI file and puts it in front. A file already open is brought to the front.</summary>
    Public Function FileOpenEx(Optional Name As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional Merge As Object = Nothing,
                               Optional TaskInformation As Object = Nothing, Optional Filename As Object = Nothing, Optional Password As Object = Nothing,
                               Optional WriteResPassword As Object = Nothing, Optional Ignore As Object = Nothing, Optional FormatID As Object = Nothing,
                               Optional XMLName As Object = Nothing, Optional Table As Object = Nothing, Optional UserID As Object = Nothing,
                               Optional DatabasePassWord As Object = Nothing, Optional FormName As Object = Nothing, Optional IgnoreReadOnlyRecommended As Object = Nothing,
                               Optional Scope As Object = Nothing, Optional DoNotLoad As Object = Nothing) As Boolean
        ' With no name Project asks the user for the file: the pick is the setting openfile (app milestones, section msproject).
        Dim path As String = LocalPath(If(Name Is Nothing, Interaction.GetSetting("milestones", "msproject", "openfile", ""), CStr(Name)))
        If path = "" Then Return False
        Dim found As Project = Open.Items.FirstOrDefault(Function(p) String.Compare(p.FullName, IO.Path.GetFullPath(path), True) = 0)
        If found Is Nothing Then
            If Not IO.File.Exists(path) Then Return False
            Try
                found = MspdiFile.Read(path)
            Catch ex As Xml.XmlException
                ' Only MS Project XML files can be read here.
                Return False
            End Try
            Open.Items.Add(found)
        End If
        Front = found
        Return True
    End Function

    Public Function FileOpen(Optional Name As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional Merge As Object = Nothing,
                             Optional TaskInformation As Object = Nothing, Optional Table As Object = Nothing, Optional Sheet As Object = Nothing,
                             Optional NoAuto As Object = Nothing, Optional UserID As Object = Nothing, Optional DatabasePassWord As Object = Nothing,
                             Optional FormatID As Object = Nothing, Optional Map As Object = Nothing, Optional openPool As Object = Nothing) As Boolean
        Return FileOpenEx(Name, [ReadOnly])
    End Function

    ''' <summary>Closes the front project; pjSaveType.pjSave writes it back first.</summary>
    Public Function FileCloseEx(Optional Save As Object = Nothing, Optional NoAuto As Object = Nothing, Optional CheckIn As Object = Nothing) As Boolean
        If Front Is Nothing Then Return False
        ' With Save omitted the project is closed unsaved and nobody is asked, unlike Project,
        ' whose default is to prompt about unsaved changes.
        If Save IsNot Nothing AndAlso CInt(Save) = PjSaveType.pjSave Then FileSave()
        Open.Items.Remove(Front)
        Front = Open.Items.LastOrDefault()
        Return True
    End Function

    Public Function FileClose(Optional Save As Object = Nothing, Optional NoAuto As Object = Nothing) As Boolean
        Return FileCloseEx(Save, NoAuto)
    End Function

    Public Function FileSave() As Boolean
        ' A project never saved gives False here, unlike Project, which asks for a name.
        If Front Is Nothing OrElse Front.FullName = "" Then Return False
        MspdiFile.Write(Front, Front.FullName)
        Return True
    End Function

    Public Function FileSaveAs(Optional Name As Object = Nothing, Optional Format As Object = Nothing, Optional Backup As Object = Nothing,
                               Optional [ReadOnly] As Object = Nothing, Optional TaskInformation As Object = Nothing, Optional Filename As Object = Nothing,
                               Optional Table As Object = Nothing, Optional UserID As Object = Nothing, Optional DatabasePassWord As Object = Nothing,
                               Optional FormatID As Object = Nothing, Optional Map As Object = Nothing) As Boolean
        If Front Is Nothing Then Return False
        Front.FullName = IO.Path.GetFullPath(CStr(Name))
        Front.Name = IO.Path.GetFileName(Front.FullName)
        ' Format and the other arguments are ignored, so the file is always written as MSPDI XML
        ' whatever its extension, unlike Project, which writes the format asked for.
        MspdiFile.Write(Front, Front.FullName)
        Return True
    End Function

    Public Sub Quit(Optional SaveChanges As Object = Nothing)
        ' SaveChanges is ignored: the projects are dropped unsaved and unasked, unlike Project,
        ' whose default prompts; with the list emptied, WriteOpenProjects writes none of them at
        ' exit.
        Open.Items.Clear()
        Front = Nothing
    End Sub

    Public Function FieldNameToFieldConstant(FieldName As Object, Optional FieldType As Object = Nothing) As Integer
        Dim c As Integer = FieldConstants.ConstantOf(CStr(FieldName))
        ' FieldType is ignored and names are looked up only among task fields, unlike Project,
        ' which looks up resource fields for pjResource.
        If c = -1 AndAlso Front IsNot Nothing Then
            ' A custom field may also be named by its alias.
            For Each kv In Front.Aliases
                If String.Compare(kv.Value, Trim(CStr(FieldName)), True) = 0 Then Return FieldConstants.ConstantOf(kv.Key)
            Next
        End If
        If c = -1 Then Throw New COMException("The field name is not valid.")
        Return c
    End Function

    Public Function FieldConstantToFieldName(Field As Object) As String
        Return FieldConstants.NameOf(CInt(Field))
    End Function

    ''' <summary>The alias of a custom field, or "" when it has none.</summary>
    Public Function CustomFieldGetName(FieldID As Object) As String
        Dim a As String = Nothing
        If Front IsNot Nothing AndAlso Front.Aliases.TryGetValue(FieldConstants.NameOf(CInt(FieldID)), a) Then Return a
        Return ""
    End Function

    ''' <summary>One value or description of a custom field's value list (from the outline code's lookup table).</summary>
    Public Function CustomFieldValueListGetItem(FieldID As Object, Item As Object, Index As Object) As String
        If Front Is Nothing Then Return ""
        Dim code As OutlineCode = Front.OutlineCodes.Items.FirstOrDefault(Function(c) c.FieldID = CInt(FieldID))
        If code Is Nothing Then Throw New COMException("The field has no value list.")
        Dim e As LookupTableEntry = code.LookupTable(Index)
        Return If(CInt(Item) = PjValueListItem.pjValueListDescription, e.Description, e.Name)
    End Function

    Public ReadOnly Property GlobalOutlineCodes As New OutlineCodes

    Public Function DateDifference(StartDate As Object, FinishDate As Object, Optional Calendar As Object = Nothing) As Object
        Dim mpd As Double = If(Front Is Nothing, 480, Front.MinutesPerDay)
        ' Calendar is ignored and whole weekdays from the start date up to the finish date are
        ' counted with times of day dropped, unlike Project, which counts working time in minutes:
        ' from a Friday 8:00 to that Friday 17:00 gives 0 here and 480 in Project.
        Return WorkingDays(CDate(StartDate), CDate(FinishDate)) * mpd
    End Function

    ''' <summary>Working days between two dates (Monday to Friday), negative when the finish is earlier.</summary>
    Friend Shared Function WorkingDays(s As Date, f As Date) As Double
        Dim sign As Integer = 1
        If f < s Then
            Dim t As Date = s : s = f : f = t : sign = -1
        End If
        Dim n As Double = 0
        Dim d As Date = s.Date
        While d < f.Date
            If d.DayOfWeek <> DayOfWeek.Saturday AndAlso d.DayOfWeek <> DayOfWeek.Sunday Then n += 1
            d = d.AddDays(1)
        End While
        Return sign * n
    End Function

    Public Function DurationFormat(Duration As Object, Optional Units As Object = Nothing) As String
        Dim mpd As Double = If(Front Is Nothing, 480, Front.MinutesPerDay)
        ' Units is ignored and the result is always in days, unlike Project, which uses Units or
        ' the default duration units: 960 minutes at 480 a day give "2 days" here whatever Units
        ' asks for.
        Return Format(CDbl(Duration) / mpd, "0.##") & " days"
    End Function

    ''' <summary>
    ''' Empty body: nothing is ever collapsed here, unlike Project, where this expands every summary
    ''' task in the view.
    ''' </summary>
    Public Sub OutlineShowAllTasks()
    End Sub

    Public Sub OutlineShowSubTasks()
    End Sub

    Public Property Calculation As Object = PjCalculation.pjAutomatic
    Public ReadOnly Property Windows As New ItemList(Of Window)

    ''' <summary>Finds the first task of the front project after the active one (from the top when Next is
    ''' False) whose field equals Value ("", "=", "equals") or contains it ("contains"), and makes it the active
    ''' cell. False when none does.</summary>
    Public Function Find(Field As Object, Test As Object, Value As Object, Optional [Next] As Object = Nothing, Optional MatchCase As Object = Nothing,
                         Optional FieldOperation As Object = Nothing, Optional Test2 As Object = Nothing, Optional Value2 As Object = Nothing) As Boolean
        If Front Is Nothing Then Return False
        Dim start As Integer = 0
        If [Next] IsNot Nothing AndAlso CBool([Next]) AndAlso Front.Picked IsNot Nothing AndAlso Front.Picked.Count = 1 Then start = Front.AllTasks.IndexOf(Front.Picked(0)) + 1
        Dim cmp As StringComparison = If(MatchCase IsNot Nothing AndAlso CBool(MatchCase), StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        For i As Integer = start To Front.AllTasks.Count - 1
            Dim v As String = Convert.ToString(Front.AllTasks(i).ValueOf(CStr(Field)))
            ' Any Test other than "contains" is taken as equals, and FieldOperation, Test2 and
            ' Value2 are ignored, unlike Project, which also tests greater than, less than and the
            ' like.
            Dim hit As Boolean = If(LCase(CStr(Test)) = "contains", v.IndexOf(CStr(Value), cmp) >= 0, String.Equals(v, CStr(Value), cmp))
            If hit Then
                Front.Picked = New List(Of Task) From {Front.AllTasks(i)}
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>Recalculates the front project: its summary tasks span their children again.</summary>
    Public Sub CalculateProject()
        If Front IsNot Nothing Then MspdiFile.RollUp(Front)
    End Sub

    Public Sub AppMaximize()
    End Sub

    ''' <summary>The view commands below change only how Project draws the project, which the stand-in does not.</summary>
    Public Function TableEdit(Name As Object, TaskTable As Object, Optional Create As Object = Nothing, Optional OverwriteExisting As Object = Nothing,
                              Optional NewName As Object = Nothing, Optional FieldName As Object = Nothing, Optional NewFieldName As Object = Nothing,
                              Optional Title As Object = Nothing, Optional Width As Object = Nothing, Optional Align As Object = Nothing,
                              Optional ShowInMenu As Object = Nothing, Optional LockFirstColumn As Object = Nothing, Optional DateFormat As Object = Nothing,
                              Optional RowHeight As Object = Nothing, Optional ColumnPosition As Object = Nothing, Optional AlignTitle As Object = Nothing) As Boolean
        Return True
    End Function

    Public Function SetRowHeight(Optional Unit As Object = Nothing, Optional Rows As Object = Nothing, Optional UseUniqueID As Object = Nothing) As Boolean
        Return True
    End Function

    Public Function TableApply(Name As Object) As Boolean
        Return True
    End Function

    Public Function TimescaleEdit(Optional a1 As Object = Nothing, Optional a2 As Object = Nothing, Optional a3 As Object = Nothing, Optional a4 As Object = Nothing,
                                  Optional a5 As Object = Nothing, Optional a6 As Object = Nothing, Optional a7 As Object = Nothing, Optional a8 As Object = Nothing,
                                  Optional a9 As Object = Nothing, Optional a10 As Object = Nothing, Optional a11 As Object = Nothing, Optional a12 As Object = Nothing,
                                  Optional a13 As Object = Nothing, Optional a14 As Object = Nothing, Optional a15 As Object = Nothing, Optional a16 As Object = Nothing,
                                  Optional a17 As Object = Nothing, Optional a18 As Object = Nothing, Optional a19 As Object = Nothing, Optional a20 As Object = Nothing,
                                  Optional a21 As Object = Nothing) As Boolean
        Return True
    End Function

    Public Function GanttBarFormat(Optional TaskID As Object = Nothing, Optional GanttStyle As Object = Nothing, Optional StartShape As Object = Nothing,
                                   Optional StartType As Object = Nothing, Optional StartColor As Object = Nothing, Optional MiddleShape As Object = Nothing,
                                   Optional MiddlePattern As Object = Nothing, Optional MiddleColor As Object = Nothing, Optional EndShape As Object = Nothing,
                                   Optional EndType As Object = Nothing, Optional EndColor As Object = Nothing, Optional LeftText As Object = Nothing,
                                   Optional RightText As Object = Nothing, Optional TopText As Object = Nothing, Optional BottomText As Object = Nothing,
                                   Optional InsideText As Object = Nothing, Optional Reset As Object = Nothing, Optional ProjectName As Object = Nothing) As Boolean
        Return True
    End Function

    Public Function GanttBarStyleEdit(Optional Item As Object = Nothing, Optional Create As Object = Nothing, Optional Name As Object = Nothing,
                                      Optional StartShape As Object = Nothing, Optional StartType As Object = Nothing, Optional StartColor As Object = Nothing,
                                      Optional MiddleShape As Object = Nothing, Optional MiddleColor As Object = Nothing, Optional MiddlePattern As Object = Nothing,
                                      Optional EndShape As Object = Nothing, Optional EndType As Object = Nothing, Optional EndColor As Object = Nothing,
                                      Optional ShowFor As Object = Nothing, Optional Row As Object = Nothing, Optional From As Object = Nothing,
                                      Optional [To] As Object = Nothing, Optional BottomText As Object = Nothing, Optional TopText As Object = Nothing,
                                      Optional LeftText As Object = Nothing, Optional RightText As Object = Nothing, Optional InsideText As Object = Nothing) As Boolean
        Return True
    End Function

    Public Function ZoomTimescale(Optional Duration As Object = Nothing, Optional Entire As Object = Nothing, Optional Selection As Object = Nothing,
                                  Optional Reset As Object = Nothing) As Boolean
        Return True
    End Function

    Public Function ViewApply(Optional Name As Object = Nothing, Optional SinglePane As Object = Nothing, Optional Toggle As Object = Nothing) As Boolean
        If Front IsNot Nothing AndAlso Name IsNot Nothing Then Front.CurrentView = CStr(Name)
        Return True
    End Function

    Public Sub AppRestore()
    End Sub

    Public Sub AppMinimize()
    End Sub

    Public Sub DoEvents()
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class

''' <summary>An open project: its tasks, resources and assignments, as read from its MSPDI file.</summary>
Public Class Project
    Friend ReadOnly AllTasks As New List(Of Task)
    Friend ReadOnly AllResources As New List(Of Resource)
    Friend ReadOnly AllAssignments As New List(Of Assignment)
    Friend ReadOnly Links As New List(Of TaskDependency)
    Friend Picked As List(Of Task)
    ''' <summary>Custom field name (such as "Text1") to its alias.</summary>
    Friend ReadOnly Aliases As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Friend MinutesPerDay As Double = 480
    Friend MinutesPerWeek As Double = 2400

    Public Property Name As String = ""
    Public Property FullName As String = ""
    Public Property Title As Object = ""
    Public Property Subject As Object = ""
    Public Property ProjectStart As Object = Date.Today
    Public Property ProjectFinish As Object = Date.Today
    Public Property StatusDate As Object = "NA"
    Public Property CurrentDate As Object = Date.Now
    Public Property DefaultStartTime As Object = #8:00:00 AM#
    Public Property DefaultFinishTime As Object = #5:00:00 PM#
    Public Property DefaultDurationUnits As Object = PjUnit.pjDay
    Public Property DefaultWorkUnits As Object = PjUnit.pjHour
    Public Property CurrentView As Object = "Gantt Chart"
    Public Property CurrentFilter As Object = "All Tasks"
    Public Property CurrentGroup As Object = "No Group"
    Public Property ResourcePoolName As Object = ""
    Public Property ProjectSummaryTask As Task
    Public Property Type As Object = PjProjectType.pjProjectTypeNonEnterprise
    Public Property DefaultTaskType As Object = 0
    Public Property Comments As Object = ""
    Public Property AutoCalcCosts As Object = True
    Public Property AutoSplitTasks As Object = True
    Public ReadOnly Property Version As String = "16.0"
    Public ReadOnly Property Windows As New ItemList(Of Window)
    Public ReadOnly Property OutlineCodes As New OutlineCodes
    Public ReadOnly Property Subprojects As New Subprojects
    Public ReadOnly Property Calendar As New Calendar({2, 3, 4, 5, 6})
    ''' <summary>
    ''' A fixed list of four views, unlike Project, whose list holds every task view of the project.
    ''' </summary>
    Public ReadOnly Property TaskViewList As New List("Gantt Chart", "Tracking Gantt", "Task Usage", "Task Sheet")
    Public ReadOnly Property ResourceViewList As New List("Resource Sheet", "Resource Usage")

    Public ReadOnly Property Application As Application
        Get
            Return MSProjectApp.Current
        End Get
    End Property

    Public Sub New()
        Windows.Items.Add(New Window)
    End Sub

    Public ReadOnly Property Parent As Application
        Get
            Return Application
        End Get
    End Property

    Public ReadOnly Property ActiveSelection As Selection
        Get
            Return Application.ActiveSelection
        End Get
    End Property

    Public Sub Activate()
        Application.Front = Me
    End Sub

    Public ReadOnly Property Path As String
        Get
            Return IO.Path.GetDirectoryName(FullName)
        End Get
    End Property

    Public ReadOnly Property HoursPerDay As Object
        Get
            Return MinutesPerDay / 60
        End Get
    End Property

    Public ReadOnly Property HoursPerWeek As Object
        Get
            Return MinutesPerWeek / 60
        End Get
    End Property

    Public ReadOnly Property Start As Object
        Get
            Return ProjectStart
        End Get
    End Property

    Public ReadOnly Property Finish As Object
        Get
            Return ProjectFinish
        End Get
    End Property

    Public ReadOnly Property Tasks As Tasks
        Get
            Return New Tasks(AllTasks) With {.Owner = Me}
        End Get
    End Property

    Public ReadOnly Property Resources As Resources
        Get
            Return New Resources(AllResources)
        End Get
    End Property

    Public Function FileCloseEx(Optional Save As Object = Nothing, Optional NoAuto As Object = Nothing, Optional CheckIn As Object = Nothing) As Boolean
        Application.Front = Me
        Return Application.FileCloseEx(Save, NoAuto, CheckIn)
    End Function
End Class

' Reads an MS Project XML (MSPDI) file for the chart host stand-in's milesXML* members, as the host
' application reads it; the MS Project stand-in may use it too. Tasks, their fields, baselines, custom
' fields (ExtendedAttribute), predecessor links, resources and assignments. Element names are matched
' by local name, so the file's namespace does not matter.
Imports System.Globalization

Namespace ChartHost

    Public Class MspdiReader

        Public ReadOnly FileName As String
        Public ReadOnly Project As XElement
        Public ReadOnly Tasks As List(Of XElement)
        Public ReadOnly Resources As List(Of XElement)
        Public ReadOnly Assignments As List(Of XElement)
        ' Custom field FieldID -> its name (Text1, Flag3, Number2...) and its alias, from the project's definitions.
        Public ReadOnly FieldNames As New Dictionary(Of String, String)
        Public ReadOnly FieldAliases As New Dictionary(Of String, String)

        Public Sub New(path As String)
            FileName = path
            Project = XDocument.Load(path).Root
            Tasks = Group("Tasks", "Task")
            Resources = Group("Resources", "Resource")
            Assignments = Group("Assignments", "Assignment")
            For Each def In Group("ExtendedAttributes", "ExtendedAttribute")
                Dim id As String = Child(def, "FieldID")
                If id = "" Then Continue For
                If Child(def, "FieldName") <> "" Then FieldNames(id) = Child(def, "FieldName")
                If Child(def, "Alias") <> "" Then FieldAliases(id) = Child(def, "Alias")
            Next
        End Sub

        Private Function Group(listName As String, itemName As String) As List(Of XElement)
            Dim list As XElement = Project.Elements().FirstOrDefault(Function(e) e.Name.LocalName = listName)
            If list Is Nothing Then Return New List(Of XElement)
            Return list.Elements().Where(Function(e) e.Name.LocalName = itemName).ToList()
        End Function

        Public Shared Function Child(e As XElement, name As String) As String
            If e Is Nothing Then Return ""
            Dim c As XElement = e.Elements().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, name, StringComparison.OrdinalIgnoreCase))
            If c Is Nothing Then Return ""
            Return c.Value.Trim()
        End Function

        Public Function ProjectValue(name As String) As String
            Return Child(Project, name)
        End Function

        ' Task n, counted from 1 in file order (task 1 is the project summary task, UID 0, when the file has it).
        Public Function Task(n As Integer) As XElement
            If n < 1 OrElse n > Tasks.Count Then Return Nothing
            Return Tasks(n - 1)
        End Function

        Public Function TaskByUID(uid As String) As XElement
            Return Tasks.FirstOrDefault(Function(t) Child(t, "UID") = uid)
        End Function

        Public Function TaskValue(n As Integer, name As String) As String
            Return Child(Task(n), name)
        End Function

        ' Baseline number (0 is "Baseline") field, e.g. Baseline(n, 0, "Start").
        Public Function BaselineValue(n As Integer, number As Integer, name As String) As String
            Dim t As XElement = Task(n)
            If t Is Nothing Then Return ""
            For Each b In t.Elements().Where(Function(e) e.Name.LocalName = "Baseline")
                If Child(b, "Number") = CStr(number) Then Return Child(b, name)
            Next
            Return ""
        End Function

        ' A custom field by its name ("Text1", "Flag2", "Number5") or alias.
        Public Function CustomValue(n As Integer, field As String) As String
            Dim t As XElement = Task(n)
            If t Is Nothing Then Return ""
            For Each ea In t.Elements().Where(Function(e) e.Name.LocalName = "ExtendedAttribute")
                Dim id As String = Child(ea, "FieldID")
                Dim nm As String = Nothing
                Dim al As String = Nothing
                If Not FieldNames.TryGetValue(id, nm) Then nm = DefaultFieldName(id)
                FieldAliases.TryGetValue(id, al)
                If String.Equals(nm, field, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(al, field, StringComparison.OrdinalIgnoreCase) Then
                    Return Child(ea, "Value")
                End If
            Next
            Return ""
        End Function

        ' Field names of MS Project's task custom fields when the file has no definition for them.
        Public Shared Function DefaultFieldName(fieldID As String) As String
            Dim id As Long
            If Not Long.TryParse(fieldID, id) Then Return ""
            Dim text1to10 As Long() = {188743731, 188743734, 188743737, 188743740, 188743743, 188743746, 188743747, 188743748, 188743749, 188743750}
            Dim i As Integer = Array.IndexOf(text1to10, id)
            If i >= 0 Then Return "Text" & (i + 1)
            If id >= 188743997 AndAlso id <= 188744016 Then Return "Text" & (id - 188743997 + 11)
            If id >= 188743752 AndAlso id <= 188743761 Then Return "Flag" & (id - 188743752 + 1)
            If id >= 188743972 AndAlso id <= 188743981 Then Return "Flag" & (id - 188743972 + 11)
            If id >= 188743767 AndAlso id <= 188743771 Then Return "Number" & (id - 188743767 + 1)
            If id >= 188743982 AndAlso id <= 188743996 Then Return "Number" & (id - 188743982 + 6)
            Return ""
        End Function

        Public Function PredecessorUIDs(n As Integer) As String
            Return String.Join(",", Links(n).Select(Function(l) Child(l, "PredecessorUID")))
        End Function

        Public Function PredecessorTypes(n As Integer) As String
            Return String.Join(",", Links(n).Select(Function(l) Child(l, "Type")))
        End Function

        Private Function Links(n As Integer) As IEnumerable(Of XElement)
            Dim t As XElement = Task(n)
            If t Is Nothing Then Return New List(Of XElement)
            Return t.Elements().Where(Function(e) e.Name.LocalName = "PredecessorLink")
        End Function

        ' The resources assigned to task n, by name or initials, comma-separated.
        Public Function ResourceList(n As Integer, field As String) As String
            Dim uid As String = TaskValue(n, "UID")
            Dim names As New List(Of String)
            For Each a In Assignments.Where(Function(x) Child(x, "TaskUID") = uid)
                Dim r As XElement = Resources.FirstOrDefault(Function(x) Child(x, "UID") = Child(a, "ResourceUID"))
                If r IsNot Nothing AndAlso Child(r, field) <> "" Then names.Add(Child(r, field))
            Next
            Return String.Join(",", names)
        End Function

        Public Shared Function ParseDate(s As String) As Date?
            If String.IsNullOrEmpty(s) Then Return Nothing
            Dim d As Date
            If Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            Return Nothing
        End Function

        ' An xsd duration (PT8H0M0S, P2DT4H...) in minutes; a plain number as it stands.
        Public Shared Function DurationMinutes(s As String) As Double
            If String.IsNullOrEmpty(s) Then Return 0
            Dim v As Double
            If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, v) Then Return v
            Try
                Return Xml.XmlConvert.ToTimeSpan(s.Replace("-", "")).TotalMinutes * If(s.StartsWith("-"), -1, 1)
            Catch
                Return 0
            End Try
        End Function

        Public Shared Function Number(s As String) As Double
            Dim v As Double
            If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, v) Then Return v
            Return 0
        End Function

    End Class

End Namespace

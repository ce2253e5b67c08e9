' Stand-in (see MSProject.vb): reads a project from an MS Project XML (MSPDI) file and writes one back.
' Task, resource and assignment elements fill the fields of the same name; UID is UniqueID, CreateDate
' is Created, Baseline groups fill Baseline<n>Start/Finish/Duration/Work/Cost, ExtendedAttribute values
' fill the custom field that the project's ExtendedAttributes list names (FieldName, with its Alias).
' Durations and work (PT8H0M0S) are held in minutes, as the code expects.
Imports System.Globalization
Imports System.Xml

''' <summary>
''' Loads an MSPDI document into a Project by copying each task, resource and assignment element
''' into the field of the same name through reflection, then resolves predecessor links by UID and
''' fills the derived fields; Write goes the other way and emits only the fields that differ from a
''' newly made instance of each type.
''' </summary>
Friend Module MspdiFile
    Private ReadOnly Derived As String() = {"Predecessors", "Successors", "UniqueIDPredecessors", "UniqueIDSuccessors",
        "WBSPredecessors", "WBSSuccessors", "ResourceNames", "Project", "ResourceName", "TaskName", "TaskID", "Status"}
    Private ReadOnly Blanks As New Dictionary(Of Type, Object)

    Friend Function Read(path As String) As Project
        Dim root As XElement = XDocument.Load(path).Root
        Dim ns As XNamespace = root.Name.Namespace
        Dim p As New Project With {.FullName = IO.Path.GetFullPath(path), .Name = IO.Path.GetFileName(path)}
        p.Title = If(root.Element(ns + "Title")?.Value, "")
        p.Subject = If(root.Element(ns + "Subject")?.Value, "")
        If root.Element(ns + "StartDate") IsNot Nothing Then p.ProjectStart = ToDate(root.Element(ns + "StartDate").Value)
        If root.Element(ns + "FinishDate") IsNot Nothing Then p.ProjectFinish = ToDate(root.Element(ns + "FinishDate").Value)
        If root.Element(ns + "StatusDate") IsNot Nothing Then p.StatusDate = ToDate(root.Element(ns + "StatusDate").Value)
        If root.Element(ns + "CurrentDate") IsNot Nothing Then p.CurrentDate = ToDate(root.Element(ns + "CurrentDate").Value)
        If root.Element(ns + "MinutesPerDay") IsNot Nothing Then p.MinutesPerDay = Val(root.Element(ns + "MinutesPerDay").Value)
        If root.Element(ns + "MinutesPerWeek") IsNot Nothing Then p.MinutesPerWeek = Val(root.Element(ns + "MinutesPerWeek").Value)

        ' Custom field definitions: FieldID to field name, and the alias the user gave it.
        Dim fieldNames As New Dictionary(Of String, String)
        For Each x As XElement In root.Elements(ns + "ExtendedAttributes").Elements(ns + "ExtendedAttribute")
            Dim fname As String = Replace(If(x.Element(ns + "FieldName")?.Value, ""), " ", "")
            If fname = "" Then Continue For
            fieldNames(If(x.Element(ns + "FieldID")?.Value, fname)) = fname
            If x.Element(ns + "Alias") IsNot Nothing Then p.Aliases(fname) = x.Element(ns + "Alias").Value
        Next
        For Each x As XElement In root.Elements(ns + "OutlineCodes").Elements(ns + "OutlineCode")
            Dim fname As String = Replace(If(x.Element(ns + "FieldName")?.Value, ""), " ", "")
            Dim code As New OutlineCode With {.Name = fname, .FieldID = FieldConstants.ConstantOf(fname)}
            If x.Element(ns + "Alias") IsNot Nothing Then p.Aliases(fname) = x.Element(ns + "Alias").Value
            For Each v As XElement In x.Elements(ns + "Values").Elements(ns + "Value")
                Dim name As String = If(v.Element(ns + "Value")?.Value, "")
                code.LookupTable.Items.Add(New LookupTableEntry With {.Name = name, .FullName = name, .Description = If(v.Element(ns + "Description")?.Value, "")})
            Next
            p.OutlineCodes.Items.Add(code)
        Next

        Dim links As New List(Of Tuple(Of Task, XElement))
        For Each x As XElement In root.Elements(ns + "Tasks").Elements(ns + "Task")
            Dim t As New Task With {.Owner = p}
            Fill(t, x, fieldNames)
            For Each b As XElement In x.Elements(ns + "Baseline")
                Dim n As String = If(b.Element(ns + "Number")?.Value, "0")
                For Each c As XElement In b.Elements()
                    If c.Name.LocalName <> "Number" Then SetText(t, "Baseline" & If(n = "0", "", n) & c.Name.LocalName, c.Value)
                Next
            Next
            For Each l As XElement In x.Elements(ns + "PredecessorLink")
                links.Add(Tuple.Create(t, l))
            Next
            If CInt(t.ID) = 0 OrElse CInt(t.OutlineLevel) = 0 Then
                p.ProjectSummaryTask = t
            Else
                p.AllTasks.Add(t)
            End If
        Next
        If p.ProjectSummaryTask Is Nothing Then p.ProjectSummaryTask = New Task With {.Owner = p, .Name = p.Title, .Summary = True}
        For Each x As XElement In root.Elements(ns + "Resources").Elements(ns + "Resource")
            Dim r As New Resource With {.Owner = p}
            Fill(r, x, fieldNames)
            If CInt(r.ID) <> 0 Then p.AllResources.Add(r)
        Next
        For Each x As XElement In root.Elements(ns + "Assignments").Elements(ns + "Assignment")
            Dim a As New AssignmentItem With {.Owner = p}
            Fill(a, x, fieldNames)
            SetText(a, "TaskUniqueID", If(x.Element(ns + "TaskUID")?.Value, "0"))
            SetText(a, "ResourceUniqueID", If(x.Element(ns + "ResourceUID")?.Value, "0"))
            If CInt(a.ResourceUniqueID) >= 0 Then p.AllAssignments.Add(a)
        Next

        For Each pair In links
            Dim uid As String = If(pair.Item2.Element(ns + "PredecessorUID")?.Value, "")
            Dim pred As Task = p.AllTasks.FirstOrDefault(Function(t) CStr(t.UniqueID) = uid)
            If pred Is Nothing Then Continue For
            p.Links.Add(New TaskDependency With {.From = pred, .To = pair.Item1,
                .Type = CInt(Val(If(pair.Item2.Element(ns + "Type")?.Value, "1"))),
                .Lag = Val(If(pair.Item2.Element(ns + "LinkLag")?.Value, "0")) / 10})
        Next
        WorkOutDerived(p)
        Return p
    End Function

    ''' <summary>Link lists, resource names and the ID, project and task name fields that Project shows beside
    ''' the ones the file holds.</summary>
    Friend Sub WorkOutDerived(p As Project)
        Dim codes As String() = {"FF", "FS", "SF", "SS"}
        For Each t As Task In p.AllTasks
            Dim preds = p.Links.Where(Function(l) l.To Is t).ToList()
            Dim succs = p.Links.Where(Function(l) l.From Is t).ToList()
            ' Predecessor text here holds only the ID and the type code, while Microsoft Project
            ' also appends any lag, as in 2FS+3 days.
            t.Predecessors = String.Join(",", preds.Select(Function(l) l.From.ID & If(CInt(l.Type) = 1, "", codes(CInt(l.Type)))))
            t.Successors = String.Join(",", succs.Select(Function(l) l.To.ID & If(CInt(l.Type) = 1, "", codes(CInt(l.Type)))))
            t.UniqueIDPredecessors = String.Join(",", preds.Select(Function(l) CStr(l.From.UniqueID)))
            t.UniqueIDSuccessors = String.Join(",", succs.Select(Function(l) CStr(l.To.UniqueID)))
            t.WBSPredecessors = String.Join(",", preds.Select(Function(l) CStr(l.From.WBS)))
            t.WBSSuccessors = String.Join(",", succs.Select(Function(l) CStr(l.To.WBS)))
            t.Project = IO.Path.GetFileNameWithoutExtension(p.Name)
            t.Status = StatusOf(t, If(IsDate(p.StatusDate), CDate(p.StatusDate), CDate(p.CurrentDate)))
            ' Resource names are joined without units, while Microsoft Project adds them in
            ' brackets, as in Name[50%], when an assignment's units are not 100%.
            t.ResourceNames = String.Join(",", t.Assignments.Items.Select(Function(a) CStr(p.AllResources.FirstOrDefault(Function(r) CInt(r.UniqueID) = CInt(CType(a, AssignmentItem).ResourceUniqueID))?.Name)))
        Next
        For Each a As AssignmentItem In p.AllAssignments
            Dim t As Task = p.AllTasks.FirstOrDefault(Function(x) CInt(x.UniqueID) = CInt(a.TaskUniqueID))
            Dim r As Resource = p.AllResources.FirstOrDefault(Function(x) CInt(x.UniqueID) = CInt(a.ResourceUniqueID))
            If t IsNot Nothing Then a.TaskID = t.ID : a.TaskName = t.Name : a.Project = t.Project
            If r IsNot Nothing Then a.ResourceName = r.Name
        Next
    End Sub

''' <summary>Summary tasks span their subtasks again, from the deepest outline level up.</summary>
    Friend Sub RollUp(p As Project)
        ' Only Start, Finish and the Summary flag are rolled up here, while Microsoft Project also
        ' rolls up the duration, work and cost of summary tasks.
        For Each t As Task In p.AllTasks.OrderByDescending(Function(x) CInt(x.OutlineLevel))
            Dim kids = p.AllTasks.Where(Function(x) x.ParentTask Is t AndAlso IsDate(x.Start) AndAlso IsDate(x.Finish)).ToList()
            If kids.Count = 0 Then Continue For
            t.Summary = True
            t.Start = kids.Min(Function(x) CDate(x.Start))
            t.Finish = kids.Max(Function(x) CDate(x.Finish))
        Next
    End Sub

''' <summary>Complete at 100%; a future task when it starts after the status date; late when less of it is
    ''' done than of its duration has passed by then; else on schedule.</summary>
    Private Function StatusOf(t As Task, statusDate As Date) As Integer
        If Val(t.PercentComplete) >= 100 Then Return PjStatusType.pjComplete
        If Not IsDate(t.Start) OrElse Not IsDate(t.Finish) Then Return PjStatusType.pjNoData
        Dim s As Date = CDate(t.Start), f As Date = CDate(t.Finish)
        If s > statusDate Then Return PjStatusType.pjFutureTask
        Dim due As Double = If(f <= s OrElse statusDate >= f, 100, 100 * (statusDate - s).TotalMinutes / (f - s).TotalMinutes)
        Return If(Val(t.PercentComplete) < due, PjStatusType.pjLate, PjStatusType.pjOnSchedule)
    End Function

    Private Sub Fill(h As FieldHolder, x As XElement, fieldNames As Dictionary(Of String, String))
        Dim ns As XNamespace = x.Name.Namespace
        For Each c As XElement In x.Elements()
            If c.HasElements Then
                If c.Name.LocalName = "ExtendedAttribute" Then
                    Dim fname As String = Nothing
                    If fieldNames.TryGetValue(If(c.Element(ns + "FieldID")?.Value, ""), fname) Then SetText(h, fname, If(c.Element(ns + "Value")?.Value, ""))
                End If
                Continue For
            End If
            Select Case c.Name.LocalName
                Case "UID" : SetText(h, "UniqueID", c.Value)
                Case "CreateDate" : SetText(h, "Created", c.Value)
                Case Else : SetText(h, c.Name.LocalName, c.Value)
            End Select
        Next
    End Sub

    ''' <summary>Sets a field from its file text, converted as the field's unset value shows its kind.</summary>
    Private Sub SetText(h As FieldHolder, name As String, text As String)
        Dim p = h.FindField(name)
        If p Is Nothing OrElse Not p.CanWrite Then Return
        Dim blank As Object = p.GetValue(BlankOf(h.GetType()), Nothing)
        Dim value As Object
        If TypeOf blank Is Boolean Then
            value = (text = "1" OrElse String.Compare(text, "true", True) = 0)
        ElseIf TypeOf blank Is String AndAlso CStr(blank) = "NA" Then
            If text = "" Then Return
            value = ToDate(text)
        ElseIf TypeOf blank Is String Then
            value = text
        ElseIf text.StartsWith("P") OrElse text.StartsWith("-P") Then
            value = XmlConvert.ToTimeSpan(text).TotalMinutes
        Else
            Dim d As Double = Double.Parse(If(text = "", "0", text), CultureInfo.InvariantCulture)
            value = If(d = Math.Floor(d) AndAlso Math.Abs(d) < Integer.MaxValue, CObj(CInt(d)), CObj(d))
        End If
        p.SetValue(h, value, Nothing)
    End Sub

    Private Function BlankOf(t As Type) As Object
        If Not Blanks.ContainsKey(t) Then Blanks(t) = Activator.CreateInstance(t, True)
        Return Blanks(t)
    End Function

    Private Function ToDate(text As String) As Date
        Return Date.Parse(text, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Writes the project as an MSPDI file: the fields that differ from their unset value.</summary>
    Friend Sub Write(p As Project, path As String)
        ' Calendars are neither read nor written here, while Microsoft Project includes them in
        ' the MSPDI files it saves.
        Dim ns As XNamespace = "http://schemas.microsoft.com/project"
        Dim root As New XElement(ns + "Project", New XElement(ns + "Name", p.Name), New XElement(ns + "Title", p.Title))
        If IsDate(p.ProjectStart) Then root.Add(New XElement(ns + "StartDate", DateText(p.ProjectStart)))
        If IsDate(p.ProjectFinish) Then root.Add(New XElement(ns + "FinishDate", DateText(p.ProjectFinish)))
        If IsDate(p.StatusDate) Then root.Add(New XElement(ns + "StatusDate", DateText(p.StatusDate)))
        root.Add(New XElement(ns + "MinutesPerDay", p.MinutesPerDay))
        Dim custom As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim tasks As New XElement(ns + "Tasks")
        For Each t As Task In {p.ProjectSummaryTask}.Concat(p.AllTasks)
            Dim x As XElement = ToElement(ns, "Task", t, custom)
            For Each l As TaskDependency In p.Links.Where(Function(k) k.To Is t)
                x.Add(New XElement(ns + "PredecessorLink", New XElement(ns + "PredecessorUID", l.From.UniqueID),
                                   New XElement(ns + "Type", l.Type), New XElement(ns + "LinkLag", CDbl(l.Lag) * 10)))
            Next
            tasks.Add(x)
        Next
        Dim defs As New XElement(ns + "ExtendedAttributes")
        For Each f As String In custom.Union(p.Aliases.Keys)
            Dim d As New XElement(ns + "ExtendedAttribute", New XElement(ns + "FieldID", FieldConstants.ConstantOf(f)), New XElement(ns + "FieldName", f))
            If p.Aliases.ContainsKey(f) Then d.Add(New XElement(ns + "Alias", p.Aliases(f)))
            defs.Add(d)
        Next
        root.Add(defs, tasks,
                 New XElement(ns + "Resources", p.AllResources.Select(Function(r) ToElement(ns, "Resource", r, custom))),
                 New XElement(ns + "Assignments", p.AllAssignments.Select(Function(a) ToElement(ns, "Assignment", CType(a, AssignmentItem), custom))))
        root.Save(path)
    End Sub

    Private Function ToElement(ns As XNamespace, tag As String, h As FieldHolder, custom As HashSet(Of String)) As XElement
        Dim x As New XElement(ns + tag)
        Dim baselines As New SortedDictionary(Of Integer, XElement)
        Dim blank As Object = BlankOf(h.GetType())
        For Each prop In h.GetType().GetProperties()
            If prop.PropertyType IsNot GetType(Object) OrElse Not prop.CanWrite OrElse Derived.Contains(prop.Name) Then Continue For
            Dim v As Object = prop.GetValue(h, Nothing)
            If v Is Nothing OrElse Object.Equals(v, prop.GetValue(blank, Nothing)) Then Continue For
            Dim text As String
            If TypeOf v Is Date Then
                text = DateText(v)
            ElseIf TypeOf v Is Boolean Then
                text = If(CBool(v), "1", "0")
            ElseIf prop.Name Like "*Duration*" OrElse prop.Name Like "*Work" OrElse prop.Name = "LevelingDelay" Then
                text = "PT" & Math.Floor(CDbl(v) / 60) & "H" & (CDbl(v) Mod 60) & "M0S"
            Else
                text = Convert.ToString(v, CultureInfo.InvariantCulture)
            End If
            Dim m = System.Text.RegularExpressions.Regex.Match(prop.Name, "^Baseline(\d*)(Start|Finish|Duration|Work|Cost)$")
            If m.Success Then
                Dim n As Integer = CInt(Val(m.Groups(1).Value))
                If Not baselines.ContainsKey(n) Then baselines(n) = New XElement(ns + "Baseline", New XElement(ns + "Number", n))
                baselines(n).Add(New XElement(ns + m.Groups(2).Value, text))
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(prop.Name, "^(Text|Number|Flag|Date|Start|Finish|Duration|Cost|OutlineCode)\d+$") Then
                custom.Add(prop.Name)
                x.Add(New XElement(ns + "ExtendedAttribute", New XElement(ns + "FieldID", FieldConstants.ConstantOf(prop.Name)), New XElement(ns + "Value", text)))
            Else
                Dim name As String = If(prop.Name = "UniqueID", "UID", If(prop.Name = "Created", "CreateDate", If(prop.Name = "TaskUniqueID", "TaskUID", If(prop.Name = "ResourceUniqueID", "ResourceUID", prop.Name))))
                x.Add(New XElement(ns + name, text))
            End If
        Next
        x.Add(baselines.Values)
        Return x
    End Function

    Private Function DateText(v As Object) As String
        Return CDate(v).ToString("yyyy-MM-dd\THH:mm:ss", CultureInfo.InvariantCulture)
    End Function
End Module

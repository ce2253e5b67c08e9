' Reads a P6 PMXML export into a P6Project and answers the rest of the program by field name.
' ReadP6Xml checks the root and builds lookup tables for codes, UDFs, resources, WBS, projects,
' baselines, relationships, assignments and period actuals, then builds each live activity from
' them, so those tables must exist before the activity pass. ApplyProjectSelectionSet narrows
' AllActivities to Activities and rebuilds the earned-value series. Field lists, GetP6TaskValue,
' filters, outline rows and the validation dump all read that working set. Field names meet
' through P6Norm, so headings, filter keys and stored settings resolve to the same GetP6TaskValue
' case.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Xml.Linq

''' <summary>
''' All members are module-level, and P6Data is the only shared state. P6MultiProjectSelected,
''' P6ProjectListTitles and GetP6WbsValue read it directly rather than taking a project, so they
''' return empty results while it is Nothing.
''' </summary>
Public Module MPCP6Xml

    ' =============================================================================================
    '  Direct, read-only import of a native Primavera P6 PMXML export.
    '
    '  This module sits alongside the MPXJ/XER pipeline and does not replace it. When the registry
    '  value "P6XMLFileName" holds the path of a P6 PMXML export, the routines below read that file
    '  directly and deliver its fields by the names P6 uses.
    '
    '  The P6 file is namespaceless. Elements are matched by LocalName so a future default namespace
    '  cannot break the match.
    ' =============================================================================================

    ' The active P6 project.
    Public P6Data As P6Project

    ''' <summary>
    ''' Walks every descendant, not just direct children, in document order, and keeps the elements
    ''' whose local name matches. A Nothing root gives an empty list. Unlike AllOfLive, it also
    ''' returns elements inside BaselineProject.
    ''' </summary>
    Private Function AllOf(ByVal root As XElement, ByVal localName As String) As List(Of XElement)
        Dim result As New List(Of XElement)
        If root Is Nothing Then Return result
        For Each d As XElement In root.Descendants()
            If d.Name.LocalName = localName Then result.Add(d)
        Next d
        Return result
    End Function

    ' True if the element lies inside a BaselineProject element, so the live Activity list can be
    ' read alone without the frozen baseline copies of the same activities being counted in.
    Private Function InBaselineProject(ByVal e As XElement) As Boolean
        For Each a As XElement In e.Ancestors()
            If a.Name.LocalName = "BaselineProject" Then Return True
        Next a
        Return False
    End Function

    ' All elements of a local name, excluding anything inside a BaselineProject. A P6 export
    ' carries the live Activity list and then the frozen BaselineProject copies of each activity
    ' again; reading both would double-count counts, dates, costs and earned value.
    Private Function AllOfLive(ByVal root As XElement, ByVal localName As String) As List(Of XElement)
        Dim result As New List(Of XElement)
        If root Is Nothing Then Return result
        For Each d As XElement In root.Descendants()
            ' Each candidate triggers an ancestor walk through InBaselineProject, so the scan
            ' costs elements times depth. A BaselineProject at any level above the element
            ' excludes it.
            If d.Name.LocalName = localName AndAlso Not InBaselineProject(d) Then
                result.Add(d)
            End If
        Next d
        Return result
    End Function

    ' Build an earned-value series from the period totals. Each total array holds the BCWP, BCWS
    ' and ACWP of one financial period; the series is sorted by end date and cumulated.
    Private Function BuildEvSeries(ByVal periodSums As Dictionary(Of Long, Double()), _
                                   ByVal finEnd As Dictionary(Of Long, Date), _
                                   ByVal finLen As Dictionary(Of Long, Integer)) As List(Of P6EvPeriod)
        ' A period total whose financial period has no parsed EndDate is dropped, because the
        ' series is ordered by that date. LengthDays stays 0 when the period has no usable length.
        Dim series As New List(Of P6EvPeriod)
        For Each kvp As KeyValuePair(Of Long, Double()) In periodSums
            If finEnd.ContainsKey(kvp.Key) Then
                Dim ev As New P6EvPeriod
                ev.EndDate = finEnd(kvp.Key)
                If finLen.ContainsKey(kvp.Key) Then ev.LengthDays = finLen(kvp.Key)
                ev.IncBcwp = kvp.Value(0)
                ev.IncBcws = kvp.Value(1)
                ev.IncAcwp = kvp.Value(2)
                series.Add(ev)
            End If
        Next kvp
        ' Sorting comes before cumulation because dictionary order is not date order, and the
        ' running sums must follow the calendar.
        series.Sort(Function(a As P6EvPeriod, b As P6EvPeriod) a.EndDate.CompareTo(b.EndDate))
        Dim cb As Double = 0 : Dim cs As Double = 0 : Dim car As Double = 0
        ' Example: increments BCWP 10, 20, 5 in date order give CumBcwp 10, 30, 35. BCWS and ACWP
        ' cumulate the same way.
        For Each ev As P6EvPeriod In series
            cb += ev.IncBcwp : cs += ev.IncBcws : car += ev.IncAcwp
            ev.CumBcwp = cb : ev.CumBcws = cs : ev.CumAcwp = car
        Next ev
        Return series
    End Function

    '  Decide the display grid alignment of this project's earned-value periods.
    '  Weekly when the median period length is under three weeks, else Monthly.
    Public Function P6EvAlignment(ByVal p As P6Project) As String
        ' Any exception falls back to Monthly, as do an empty series and a series with no usable
        ' lengths.
        Try
            If p Is Nothing OrElse p.EvPeriods Is Nothing OrElse p.EvPeriods.Count < 1 Then Return "Monthly"
            Dim lens As New List(Of Integer)
            For Each pd As P6EvPeriod In p.EvPeriods
                ' Explicit lengths from the financial periods come first. A length of 0 means the
                ' StartDate was missing or fell after the EndDate.
                If pd.LengthDays > 0 Then lens.Add(pd.LengthDays)
            Next pd
            If lens.Count < 1 Then
                ' Without any explicit length, the gaps between consecutive end dates stand in:
                ' end dates on days 7, 14 and 21 give gaps of 7 and 7. Gaps of zero or less are
                ' ignored.
                For i As Integer = 1 To p.EvPeriods.Count - 1
                    Dim d As Integer = CInt((p.EvPeriods(i).EndDate.Date - p.EvPeriods(i - 1).EndDate.Date).TotalDays)
                    If d > 0 Then lens.Add(d)
                Next i
            End If
            If lens.Count < 1 Then Return "Monthly"
            ' The element at Count \ 2 is the middle value, or the upper of the two middles for an
            ' even count. Lengths 7, 7, 7, 30 pick index 2, value 7, giving Weekly; lengths 28,
            ' 30, 31 pick 30, giving Monthly.
            lens.Sort()
            Return If(lens(lens.Count \ 2) < 21, "Weekly", "Monthly")
        Catch ex As Exception
            Return "Monthly"
        End Try
    End Function

    '  Snap a date to the end of the display period it falls in, for the chosen grid alignment.
    '  Daily is used as given; Weekly ends on the week's last day (weekEnd, Saturday for P6/Gantt
    '  or Sunday for MSP); Quarterly and Yearly end on the period's last day; anything else ends on
    '  the month's last day.
    Public Function P6GridEnd(ByVal d As Date, ByVal alignment As String, _
                              Optional ByVal weekEnd As DayOfWeek = System.DayOfWeek.Saturday) As Date
        ' The time of day is dropped first, so every result is midnight of the period's last day.
        d = d.Date
        ' Alignment is compared trimmed and case-insensitively; Nothing or an unknown word falls
        ' through to the monthly case.
        Select Case LCase(Trim(If(alignment, "")))
            Case "daily"
                Return d
            Case "weekly"
                ' Moves forward to the next weekEnd, adding 0 days when d already is that day.
                ' Wednesday (3) toward Saturday (6) gives (6-3+7) Mod 7 = 3 days, and Sunday (0)
                ' gives 6 days. The +7 keeps the left operand of Mod positive.
                Return d.AddDays(((CInt(weekEnd) - CInt(d.DayOfWeek)) + 7) Mod 7)
            Case "quarterly"
                ' Finds the last month of the quarter: May (5) gives ((5-1)\3)*3+3 = 6, so June
                ' 30, and December gives (11\3)*3+3 = 12.
                Dim qm As Integer = ((d.Month - 1) \ 3) * 3 + 3
                Return New Date(d.Year, qm, DateTime.DaysInMonth(d.Year, qm))
            Case "yearly"
                Return New Date(d.Year, 12, 31)
            Case Else
                Return New Date(d.Year, d.Month, DateTime.DaysInMonth(d.Year, d.Month))
        End Select
    End Function

    '  Re-date a project's earned-value periods onto the display grid. Periods that land in the
    '  same grid period are merged; empty grid periods in between carry the cumulative values on.
    Public Function P6EvOnGrid(ByVal p As P6Project, ByVal alignment As String, _
                               Optional ByVal weekEnd As DayOfWeek = System.DayOfWeek.Saturday) _
                               As List(Of P6EvPeriod)
        ' Filler periods are only added while the result holds fewer than this many rows. This
        ' bounds the output when two periods lie far apart on a fine grid such as Daily.
        Const MaxGridPeriods As Integer = 6000
        Dim res As New List(Of P6EvPeriod)
        If p Is Nothing OrElse p.EvPeriods Is Nothing Then Return res
        Dim prev As P6EvPeriod = Nothing
        For Each ev As P6EvPeriod In p.EvPeriods
            Dim d As Date = ev.EndDate.Date
            ' Dates a period by its middle rather than its end. A 7-day period ending Feb 2 moves
            ' back (6\2) = 3 days to Jan 30 and so falls in January on a monthly grid. A 31-day
            ' period ending Jan 31 moves back 15 days and stays in January.
            If ev.LengthDays > 1 Then d = d.AddDays(-((ev.LengthDays - 1) \ 2))
            Dim gEnd As Date = P6GridEnd(d, alignment, weekEnd)
            ' Input is expected in date order, as BuildEvSeries and ApplyProjectSelectionSet
            ' produce it. A period whose grid end is not after the previous row's is folded into
            ' that row: its increments are added and its later cumulative values are taken.
            If prev IsNot Nothing AndAlso gEnd <= prev.EndDate Then
                prev.IncBcwp += ev.IncBcwp
                prev.IncBcws += ev.IncBcws
                prev.IncAcwp += ev.IncAcwp
                prev.CumBcwp = ev.CumBcwp
                prev.CumBcws = ev.CumBcws
                prev.CumAcwp = ev.CumAcwp
            Else
                If prev IsNot Nothing Then
                    ' Fills gaps: with prev at Jan 31 and the next grid end at Apr 30, filler rows
                    ' are added for Feb 28 and Mar 31. Each filler has zero increments and repeats
                    ' prev's cumulative values, so cumulative curves stay flat across empty
                    ' periods.
                    Dim g As Date = P6GridEnd(prev.EndDate.AddDays(1), alignment, weekEnd)
                    Do While g < gEnd AndAlso res.Count < MaxGridPeriods
                        res.Add(New P6EvPeriod With {.EndDate = g, .LengthDays = prev.LengthDays, _
                                                     .CumBcwp = prev.CumBcwp, .CumBcws = prev.CumBcws, _
                                                     .CumAcwp = prev.CumAcwp})
                        g = P6GridEnd(g.AddDays(1), alignment, weekEnd)
                    Loop
                End If
                ' New rows are copies, so later merges change only the result list, never the
                ' P6EvPeriod objects held in p.EvPeriods.
                prev = New P6EvPeriod With {.EndDate = gEnd, .LengthDays = ev.LengthDays, _
                                           .IncBcwp = ev.IncBcwp, .IncBcws = ev.IncBcws, .IncAcwp = ev.IncAcwp, _
                                           .CumBcwp = ev.CumBcwp, .CumBcws = ev.CumBcws, .CumAcwp = ev.CumAcwp}
                res.Add(prev)
            End If
        Next ev
        Return res
    End Function

    '  True if this P6 file contains a project with this ObjectId.
    Public Function P6ProjectExists(ByVal p As P6Project, ByVal objId As Long) As Boolean
        ' ObjectId 0 is rejected up front; ReadP6Xml never stores a project with ObjectId 0
        ' either.
        If p Is Nothing OrElse objId = 0 Then Return False
        For Each pi As P6ProjectInfo In p.Projects
            If pi.ObjectId = objId Then Return True
        Next pi
        Return False
    End Function

    ' The first project on the file with a real name; falls back to the first project on the file.
    Private Function FirstNamedProject(ByVal p As P6Project) As P6ProjectInfo
        ' A name made only of spaces counts as unnamed. The result is Nothing only when the file
        ' has no projects, and p must not be Nothing.
        Dim first As P6ProjectInfo = Nothing
        For Each pi As P6ProjectInfo In p.Projects
            If first Is Nothing Then first = pi
            If Len(Trim(pi.Name)) > 0 Then Return pi
        Next pi
        Return first
    End Function

    ' Select one project by ObjectId
    Public Sub ApplyProjectSelection(ByVal p As P6Project, ByVal projObjId As Long)
        Dim one As New List(Of Long) : one.Add(projObjId)
        ApplyProjectSelectionSet(p, one)
    End Sub

    '  Select a set of projects by ObjectId. The activities and earned-value periods of every
    '  selected project become the working set.
    Public Sub ApplyProjectSelectionSet(ByVal p As P6Project, ByVal projObjIds As List(Of Long))
        ' When nothing in projObjIds matches a project on the file, the previous selection,
        ' working activities and series are left as they were.
        If p Is Nothing OrElse projObjIds Is Nothing Then Exit Sub
        Dim chosen As New List(Of P6ProjectInfo)
        ' chosen follows the order of p.Projects, which is file order, whatever the order of
        ' projObjIds; duplicate ids in projObjIds add nothing extra.
        For Each pi As P6ProjectInfo In p.Projects
            If projObjIds.Contains(pi.ObjectId) Then chosen.Add(pi)
        Next pi
        If chosen.Count = 0 Then Exit Sub

        p.SelectedProjectObjectIds.Clear()
        For Each pi As P6ProjectInfo In chosen
            p.SelectedProjectObjectIds.Add(pi.ObjectId)
        Next pi
        ' SelectedProjectObjectId keeps the first chosen project in file order, which is also the
        ' first entry of SelectedProjectObjectIds.
        p.SelectedProjectObjectId = chosen(0).ObjectId

        If chosen.Count = 1 Then
            p.ProjectName = chosen(0).Name
            p.ProjectId = chosen(0).Id
            p.HasDataDate = chosen(0).HasDataDate
            p.DataDate = chosen(0).DataDate
        Else
            ' Several projects share one title, the source file name, and have no single Id. The
            ' data date becomes the latest data date among the chosen projects, and stays unset
            ' when none of them has one.
            p.ProjectName = p.SourceFileTitle
            p.ProjectId = ""
            p.HasDataDate = False
            For Each pi As P6ProjectInfo In chosen
                If pi.HasDataDate Then
                    If (Not p.HasDataDate) OrElse pi.DataDate > p.DataDate Then
                        p.HasDataDate = True
                        p.DataDate = pi.DataDate
                    End If
                End If
            Next pi
        End If

        ' The selected projects' activities, in selection order.
        Dim acts As New List(Of P6Activity)
        ' Activities are gathered project by project, so all of the first project's activities
        ' come before the second's, and each project keeps file order. Dateless activities are
        ' absent because ReadP6Xml never put them in AllActivities.
        For Each pi As P6ProjectInfo In chosen
            For Each a As P6Activity In p.AllActivities
                If a.ProjectObjectId = pi.ObjectId Then acts.Add(a)
            Next a
        Next pi
        p.Activities = acts

        ' Earned-value series: combine the chosen projects' periods by end date.
        Dim best As New Dictionary(Of Date, P6EvPeriod)
        ' Periods from different projects that end on the same date are summed into one entry, and
        ' LengthDays comes from the first project that supplies that date. New objects are built,
        ' so the per-project series in EvPeriodsByProject keep their own values.
        For Each pi As P6ProjectInfo In chosen
            If p.EvPeriodsByProject.ContainsKey(pi.ObjectId) Then
                For Each ev As P6EvPeriod In p.EvPeriodsByProject(pi.ObjectId)
                    Dim agg As P6EvPeriod = Nothing
                    If Not best.TryGetValue(ev.EndDate, agg) Then
                        agg = New P6EvPeriod With {.EndDate = ev.EndDate, .LengthDays = ev.LengthDays}
                        best(ev.EndDate) = agg
                    End If
                    agg.IncBcwp += ev.IncBcwp
                    agg.IncBcws += ev.IncBcws
                    agg.IncAcwp += ev.IncAcwp
                Next ev
            End If
        Next pi
        Dim evList As New List(Of P6EvPeriod)(best.Values)
        ' Cumulative values are rebuilt from the merged increments in date order; the per-project
        ' cumulative values are not used.
        evList.Sort(Function(a As P6EvPeriod, b As P6EvPeriod) a.EndDate.CompareTo(b.EndDate))
        Dim cb As Double = 0, cs As Double = 0, car As Double = 0
        For Each ev As P6EvPeriod In evList
            cb += ev.IncBcwp : cs += ev.IncBcws : car += ev.IncAcwp
            ev.CumBcwp = cb : ev.CumBcws = cs : ev.CumAcwp = car
        Next ev
        ' When the chosen projects have no period actuals, the series is empty and replaces the
        ' whole-file series that ReadP6Xml set.
        p.EvPeriods = evList
    End Sub

    ' The registry-set P6 project selection as a list of project ObjectIds. Reads the
    ' multi-project value first, then the single-project value.
    Public Function P6SelectedProjectIdsFromRegistry(ByVal p As P6Project) As List(Of Long)
        Dim result As New List(Of Long)
        If p Is Nothing Then Return result
        ' Appending "" turns a Nothing setting into an empty string. The multi-project value is a
        ' comma list. When it is empty, the single-project value is read instead and parsed by the
        ' same loop.
        Dim ids As String = Trim(Getregistrysetting("P6SelectedProjectObjectIds", "") & "")
        If Len(ids) = 0 Then ids = Trim(Getregistrysetting("P6SelectedProjectObjectId", "") & "")
        For Each part As String In Split(ids, ",")
            Dim oid As Long
            ' Example: "12, 34,x,0,12,99" gives 12 and 34 when both exist in p. Here x fails to
            ' parse, 0 is rejected, the second 12 is a duplicate, and 99 is dropped if no project
            ' has that ObjectId.
            If Long.TryParse(Trim(part), oid) AndAlso oid <> 0 AndAlso P6ProjectExists(p, oid) Then
                If Not result.Contains(oid) Then result.Add(oid)
            End If
        Next part
        Return result
    End Function

    ' True when the active P6 file is a multi-project file with more than one project selected.
    Public Function P6MultiProjectSelected() As Boolean
        ' Reads the shared P6Data rather than a parameter. The count rises above one only through
        ' ApplyProjectSelectionSet.
        Return P6Data IsNot Nothing AndAlso P6Data.SelectedProjectObjectIds.Count > 1
    End Function

    ' Helper to build two Project Id lines for the report
    Public Sub P6ProjectListTitles(ByRef line2 As String, ByRef line3 As String)
        ' Both lines are empty for a single selection, so callers can print them without testing.
        line2 = "" : line3 = ""
        If Not P6MultiProjectSelected() Then Exit Sub

        Dim names As New List(Of String)
        ' Ids are taken in the file order of P6Data.Projects, and projects with a blank Id are
        ' skipped.
        For Each pi As P6ProjectInfo In P6Data.Projects
            If P6Data.SelectedProjectObjectIds.Contains(pi.ObjectId) Then
                If Len(Trim(If(pi.Id, "") & "")) > 0 Then names.Add(Trim(pi.Id))
            End If
        Next pi

        Dim idx As Integer = 0
        ' idx is passed ByRef, so the second call continues where the first stopped. Ten-character
        ' Ids joined with ", " fit six to a 70-character line (6*10 + 5*2 = 70), and the seventh
        ' starts line3.
        line2 = P6TakeNames(names, idx, 70)
        line3 = P6TakeNames(names, idx, 70)
        If idx < names.Count Then
            ' When Ids remain after line3, it is cut to 66 characters if needed, so that the
            ' appended " ..." keeps it within 70.
            If Len(line3) + 4 > 70 Then line3 = Left(line3, 66)
            line3 = line3 & " ..."
        End If
    End Sub

    '   Appends as many names as fit within max characters, taking at least one name even if long.
    Private Function P6TakeNames(ByVal names As List(Of String), ByRef i As Integer, ByVal max As Integer) As String
        Dim acc As String = ""
        Do While i < names.Count
            Dim try_ As String = If(Len(acc) = 0, names(i), acc & ", " & names(i))
            ' A name that would push the line past max ends the line. If that name is the first
            ' one and alone exceeds max, it is cut to max and consumed instead, so each call
            ' advances i by at least one while names remain.
            If Len(try_) > max Then
                If Len(acc) = 0 Then
                    acc = Left(names(i), max) : i += 1
                End If
                Exit Do
            End If
            acc = try_
            i += 1
        Loop
        Return acc
    End Function

    ' Look a project up by its ObjectId.
    Public Function P6ProjectInfoOf(ByVal p As P6Project, ByVal projObjId As Long) As P6ProjectInfo
        ' A linear scan in which the first project with the ObjectId wins. It returns Nothing for
        ' an unknown id or a Nothing project, and the two wrappers below turn that into an empty
        ' string.
        If p Is Nothing Then Return Nothing
        For Each pi As P6ProjectInfo In p.Projects
            If pi.ObjectId = projObjId Then Return pi
        Next pi
        Return Nothing
    End Function

    ' The name of the project with this ObjectId.
    Private Function P6ProjectNameOf(ByVal p As P6Project, ByVal projObjId As Long) As String
        Dim pi As P6ProjectInfo = P6ProjectInfoOf(p, projObjId)
        Return If(pi IsNot Nothing, pi.Name, "")
    End Function

    ' The P6 project Id (code) of the project with this ObjectId.
    Private Function P6ProjectIdOf(ByVal p As P6Project, ByVal projObjId As Long) As String
        Dim pi As P6ProjectInfo = P6ProjectInfoOf(p, projObjId)
        Return If(pi IsNot Nothing, pi.Id, "")
    End Function

    ''' <summary>
    ''' Looks at direct children only, unlike AllOf and AllOfLive, so only the Code and UDF elements
    ''' placed right under an activity or WBS element are read.
    ''' </summary>
    Private Function Kids(ByVal parent As XElement, ByVal localName As String) As List(Of XElement)
        Dim result As New List(Of XElement)
        If parent Is Nothing Then Return result
        For Each k As XElement In parent.Elements()
            If k.Name.LocalName = localName Then result.Add(k)
        Next k
        Return result
    End Function

    ' True if this P6 activity is critical: total float of zero or less, else (without a total
    ' float) remaining late finish on or before remaining early finish.
    Public Function P6ActivityIsCritical(ByRef act As P6Activity) As Boolean
        ' A present TotalFloat decides alone, whatever the remaining dates say: a float of 0 or -8
        ' is critical, 16 is not. Without float, a late finish of Mar 5 against an early finish of
        ' Mar 7 is critical, and a missing date gives False.
        If act Is Nothing Then Return False
        If act.HasTotalFloat Then Return act.TotalFloat <= 0
        If act.HasRemLateFinish AndAlso act.HasRemEarlyFinish Then
            Return (act.RemainingLateFinish <= act.RemainingEarlyFinish)
        End If
        Return False
    End Function

    Private Function SVal(ByVal parent As XElement, ByVal localName As String) As String
        ' Returns the Value of the first direct child with the local name, which is the
        ' concatenated text of that child and its descendants. A missing child and an empty child
        ' both give "".
        For Each k As XElement In parent.Elements()
            If k.Name.LocalName = localName Then Return k.Value
        Next k
        Return ""
    End Function

    ''' <summary>
    ''' Parses with the invariant culture, so a decimal point reads the same on every machine;
    ''' NumberStyles.Any also accepts thousands separators, signs and exponents. Missing or
    ''' unparsable text gives 0, so 0 cannot tell an absent value from a zero, which is why
    ''' TotalFloat tests its text first.
    ''' </summary>
    Private Function DVal(ByVal parent As XElement, ByVal localName As String) As Double
        Dim d As Double
        If Double.TryParse(SVal(parent, localName), NumberStyles.Any, CultureInfo.InvariantCulture, d) Then Return d
        Return 0
    End Function

    ''' <summary>
    ''' Parses integers only: text such as "12.0" or an empty value gives 0, and callers treat 0 as
    ''' "no id".
    ''' </summary>
    Private Function LVal(ByVal parent As XElement, ByVal localName As String) As Long
        Dim l As Long
        If Long.TryParse(SVal(parent, localName), l) Then Return l
        Return 0
    End Function

    ''' <summary>
    ''' result is written only on success, so on failure the target keeps its previous value and the
    ''' Boolean is the only sign of a real date. Parsing uses the invariant culture, so ISO
    ''' date-time text reads the same on every machine.
    ''' </summary>
    Private Function PDate(ByVal parent As XElement, ByVal localName As String, ByRef result As Date) As Boolean
        Dim s As String = SVal(parent, localName)
        If Len(Trim(s)) = 0 Then Return False
        Dim d As Date
        If Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
            result = d
            Return True
        End If
        Return False
    End Function

    ' Load the root <APIBusinessObjects> element of the P6 file.
    Private Function LoadP6Root(ByVal path As String, ByRef notP6Message As String) As XElement
        notP6Message = ""
        ' Read and parse exceptions are not caught here. They pass through ReadP6Xml to its
        ' caller, and P6ReportToFile catches them.
        Dim xml As String = File.ReadAllText(path)
        ' A leading byte-order mark and whitespace are stripped because XDocument.Parse accepts an
        ' XML declaration only as the very first text.
        xml = xml.TrimStart(ChrW(&HFEFF), " "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf)
        ' Cut the text at a second <?xml declaration found after char 6.
        Dim total As Integer = -1
        ' The search starts at index 6, so the file's own declaration at index 0 is not found.
        ' Everything from a later <?xml onward, such as a second document appended to the text, is
        ' cut away before parsing.
        If xml.Length > 6 Then total = xml.IndexOf("<?xml", 6, StringComparison.OrdinalIgnoreCase)
        If total > 0 Then xml = xml.Substring(0, total)
        Dim root As XElement = XDocument.Parse(xml).Root
        If root Is Nothing Then
            notP6Message = "The file could not be read as XML:" & vbCrLf & path
            Return Nothing
        End If
        ' The root test uses LocalName, so a namespaced root still passes. Any other root returns
        ' Nothing with the explanatory message set.
        If root.Name.LocalName <> "APIBusinessObjects" Then
            notP6Message = "This is not a native Primavera P6 PMXML export -- its root is <" & _
                root.Name.LocalName & ">, not <APIBusinessObjects>." & vbCrLf & vbCrLf & _
                "It looks like MS Project XML (MSPDI -- e.g. the MPXJ conversion output). The P6 " & _
                "direct-read path needs the file P6 writes itself (File > Export > Primavera P6 " & _
                "(XML))." & vbCrLf & vbCrLf & "Point the registry value P6XMLFileName at that native " & _
                "P6 export." & vbCrLf & vbCrLf & "File read: " & path
            Return Nothing
        End If
        Return root
    End Function

    '  Read a P6 PMXML file and return the parsed, mappable project.
    Public Function ReadP6Xml(ByVal path As String) As P6Project
        ' A load failure does not throw: the returned project carries the message in LoadError and
        ' its collections stay empty, so callers recognise failure by a non-empty LoadError.
        Dim p As New P6Project
        Dim root As XElement = LoadP6Root(path, p.LoadError)
        If root Is Nothing Then Return p

        ' Source file title, used as the name of a multi-project selection.
        Try
            p.SourceFileTitle = IO.Path.GetFileNameWithoutExtension(path)
        Catch ex As Exception
            p.SourceFileTitle = ""
        End Try

        ' Code types: ObjectId -> Name
        For Each x As XElement In AllOfLive(root, "ActivityCodeType")
            ' Each lookup table below is keyed by ObjectId and skips id 0, and a repeated ObjectId
            ' overwrites the earlier entry. These tables must be filled before the activity pass,
            ' which resolves against them.
            Dim oid As Long = LVal(x, "ObjectId")
            If oid <> 0 Then p.CodeTypeNames(oid) = SVal(x, "Name")
        Next x

        ' Code values, each with its type, value, description and sequence number.
        For Each y As XElement In AllOfLive(root, "ActivityCode")
            ' Code values are keyed by their own ObjectId and point to their type through
            ' CodeTypeObjectId; ResolveCode and P6CodesForField follow that link to the type name.
            Dim cv As New P6CodeValue
            cv.ObjectId = LVal(y, "ObjectId")
            cv.CodeTypeObjectId = LVal(y, "CodeTypeObjectId")
            cv.CodeValue = SVal(y, "CodeValue")
            cv.Description = SVal(y, "Description")
            cv.SequenceNumber = LVal(y, "SequenceNumber")
            If cv.ObjectId <> 0 Then p.CodeValues(cv.ObjectId) = cv
        Next y

        ' UDF types: ObjectId -> type, for UDF values on activities
        For Each u As XElement In AllOfLive(root, "UDFType")
            ' Every UDF type of the file is kept whatever its SubjectArea, so activity and WBS
            ' UDFs resolve through the same table.
            Dim ut As New P6UdfType
            ut.ObjectId = LVal(u, "ObjectId")
            ut.Title = SVal(u, "Title")
            ut.DataType = SVal(u, "DataType")
            ut.SubjectArea = SVal(u, "SubjectArea")
            If ut.ObjectId <> 0 Then p.UdfTypes(ut.ObjectId) = ut
        Next u

        ' Resources: ObjectId -> Name, for Primary Resource
        For Each r As XElement In AllOfLive(root, "Resource")
            Dim oid As Long = LVal(r, "ObjectId")
            If oid <> 0 Then p.Resources(oid) = SVal(r, "Name")
        Next r

        ' WBS items, with their UDFs.
        For Each wx As XElement In AllOfLive(root, "WBS")
            ' WBS nodes of every project go into one table, and ProjectObjectId records each
            ' node's project for the multi-project outline.
            Dim w As New P6Wbs
            w.ObjectId = LVal(wx, "ObjectId")
            w.ParentObjectId = LVal(wx, "ParentObjectId")
            w.SequenceNumber = LVal(wx, "SequenceNumber")
            w.ProjectObjectId = LVal(wx, "ProjectObjectId")
            w.Code = SVal(wx, "Code")
            w.Name = SVal(wx, "Name")
            ' A UDF's value is the text of its first child that is not TypeObjectId, whatever that
            ' child is called, so every UDF type arrives as raw element text.
            For Each gx As XElement In Kids(wx, "UDF")
                Dim gu As New P6UdfAssignment
                gu.TypeObjectId = LVal(gx, "TypeObjectId")
                For Each c As XElement In gx.Elements()
                    If c.Name.LocalName <> "TypeObjectId" Then
                        gu.Value = c.Value
                        Exit For
                    End If
                Next c
                w.Udfs.Add(gu)
            Next gx
            If w.ObjectId <> 0 Then p.WbsItems(w.ObjectId) = w
        Next wx

        ' Relationships -- count the whole set.
        p.RelationshipCount = AllOfLive(root, "Relationship").Count

        ' The projects on the file, with their Ids, names and data dates.
        For Each proj As XElement In AllOfLive(root, "Project")
            ' Projects are read in file order, and that order drives selection, report titles and
            ' outline grouping later.
            Dim pi As New P6ProjectInfo
            pi.ObjectId = LVal(proj, "ObjectId")
            pi.Id = SVal(proj, "Id")
            pi.Name = SVal(proj, "Name")
            pi.HasDataDate = PDate(proj, "DataDate", pi.DataDate)
            If pi.ObjectId <> 0 Then p.Projects.Add(pi)
        Next proj

        ' Each project's current baseline project ObjectId.
        Dim blByProj As New Dictionary(Of Long, Long)
        ' A second pass over the same Project elements pairs each project with its current
        ' baseline when both ids are nonzero.
        For Each proj As XElement In AllOfLive(root, "Project")
            Dim projId As Long = LVal(proj, "ObjectId")
            Dim curBl As Long = LVal(proj, "CurrentBaselineProjectObjectId")
            If projId <> 0 AndAlso curBl <> 0 Then blByProj(projId) = curBl
        Next proj

        ' Baseline projects: activity Id -> baseline dates and cost, keyed by the baseline's
        ' ObjectId and by its original project's ObjectId.
        Dim blByOid As New Dictionary(Of Long, Dictionary(Of String, P6BaselineActivity))
        Dim blByOriginalOid As New Dictionary(Of Long, Dictionary(Of String, P6BaselineActivity))
        ' root.Descendants is used directly here, not AllOfLive, because the baseline copies are
        ' exactly what this pass needs.
        For Each baselineRow As XElement In root.Descendants()
            If baselineRow.Name.LocalName <> "BaselineProject" Then Continue For
            Dim baselineOid As Long = LVal(baselineRow, "ObjectId")
            Dim baselineOriginalOid As Long = LVal(baselineRow, "OriginalProjectObjectId")
            ' A BaselineProject with neither id could never be looked up, so it is skipped.
            If baselineOid = 0 AndAlso baselineOriginalOid = 0 Then Continue For
            Dim baselineByActivityId As New Dictionary(Of String, P6BaselineActivity)
            ' Baseline activities are keyed by their Id text, and live activities are later
            ' matched on that same Id. If an Id repeats within one baseline, the last occurrence
            ' wins.
            For Each acty As XElement In baselineRow.Descendants()
                If acty.Name.LocalName <> "Activity" Then Continue For
                Dim activityId As String = SVal(acty, "Id")
                If Len(activityId) = 0 Then Continue For
                Dim activity As New P6BaselineActivity
                ' Planned dates are preferred; StartDate and FinishDate are used when a planned
                ' date is missing or unparsable.
                activity.HasStart = PDate(acty, "PlannedStartDate", activity.StartDate)
                If Not activity.HasStart Then activity.HasStart = PDate(acty, "StartDate", activity.StartDate)
                activity.HasFinish = PDate(acty, "PlannedFinishDate", activity.FinishDate)
                If Not activity.HasFinish Then activity.HasFinish = PDate(acty, "FinishDate", activity.FinishDate)
                ' Baseline cost adds only the labor and nonlabor at-completion costs, the same two
                ' parts used for the live AtCompletionCost.
                activity.Cost = DVal(acty, "AtCompletionLaborCost") + DVal(acty, "AtCompletionNonLaborCost")
                baselineByActivityId(activityId) = activity
            Next acty
            ' The same dictionary is stored under both keys, so a baseline can be found either as
            ' a project's current baseline or as a copy made from that project.
            If baselineOid <> 0 Then blByOid(baselineOid) = baselineByActivityId
            If baselineOriginalOid <> 0 Then blByOriginalOid(baselineOriginalOid) = baselineByActivityId
            ' HasBaseline applies to the whole file: one baseline with any keyed activity turns on
            ' the baseline fields for every selection.
            If baselineByActivityId.Count > 0 Then p.HasBaseline = True
        Next baselineRow

        ' Relationship predecessors: by successor ActivityObjectId -> predecessor ActivityObjectId.
        Dim predsBySucc As New Dictionary(Of Long, List(Of Long))
        Dim predSet As New HashSet(Of Long)
        ' Only relationships with both ends set are kept, while RelationshipCount above counted
        ' every live Relationship element, so the two counts can differ.
        For Each r As XElement In AllOfLive(root, "Relationship")
            Dim succ As Long = LVal(r, "SuccessorActivityObjectId")
            Dim pred As Long = LVal(r, "PredecessorActivityObjectId")
            If succ <> 0 AndAlso pred <> 0 Then
                If Not predsBySucc.ContainsKey(succ) Then predsBySucc(succ) = New List(Of Long)
                predsBySucc(succ).Add(pred)
                ' predSet collects every activity that is some activity's predecessor, and the
                ' activity pass turns that into HasSuccessor.
                predSet.Add(pred)

                ' relationship (for Gantt links)
                Dim rl As New P6Relationship
                rl.PredecessorObjectId = pred
                rl.SuccessorObjectId = succ
                ' Lag is read through DVal, so a missing lag becomes 0.
                rl.LagHours = DVal(r, "Lag")
                rl.Type = SVal(r, "Type")
                p.Relationships.Add(rl)
            End If
        Next r

        ' Resource assignments
        Dim hasResActs As New HashSet(Of Long)
        Dim resByActs As New Dictionary(Of Long, List(Of Long))
        ' An assignment with no resource still marks its activity in hasResActs, so HasResource
        ' can be True while ResourceObjectIds is empty. Each resource is listed once per activity,
        ' in file order.
        For Each a As XElement In AllOfLive(root, "ResourceAssignment")
            Dim actObjId As Long = LVal(a, "ActivityObjectId")
            If actObjId <> 0 Then
                hasResActs.Add(actObjId)
                Dim resObjId As Long = LVal(a, "ResourceObjectId")
                If resObjId <> 0 Then
                    If Not resByActs.ContainsKey(actObjId) Then resByActs(actObjId) = New List(Of Long)
                    If Not resByActs(actObjId).Contains(resObjId) Then resByActs(actObjId).Add(resObjId)
                End If
            End If
        Next a

        ' Period actuals: EV (earned value), PV (planned value) and AC (actual cost), totalled by
        ' activity, by financial period, and by project and financial period.
        Dim evByActPer As New Dictionary(Of Long, Double())
        Dim totByPer As New Dictionary(Of Long, Double())
        Dim byProjPer As New Dictionary(Of Long, Dictionary(Of Long, Double()))
        For Each q As XElement In AllOfLive(root, "ActivityPeriodActual")
            ' In each three-element array, index 0 holds earned value, 1 planned value and 2
            ' actual cost. BuildEvSeries and the activity pass read them as BCWP, BCWS and ACWP.
            Dim ev As Double = DVal(q, "EarnedValueCost")
            Dim pv As Double = DVal(q, "PlannedValueCost")
            ' Actual cost here adds four parts, while the activity's ActualCost below adds only
            ' labor and nonlabor, so ACWP and Actual Cost can differ for one activity.
            Dim ac As Double = DVal(q, "ActualLaborCost") + DVal(q, "ActualNonLaborCost") + _
                               DVal(q, "ActualExpenseCost") + DVal(q, "ActualMaterialCost")

            ' By activity.
            Dim actId As Long = LVal(q, "ActivityObjectId")
            ' Actuals count toward the activity totals even without a financial period, but
            ' actuals without a period are left out of both series.
            If actId <> 0 Then
                If Not evByActPer.ContainsKey(actId) Then evByActPer(actId) = New Double(2) {}
                evByActPer(actId)(0) += ev
                evByActPer(actId)(1) += pv
                evByActPer(actId)(2) += ac
            End If

            ' The same figures feed three tables at once: per activity, per financial period for
            ' the whole file, and per project and period.
            Dim perId As Long = LVal(q, "FinancialPeriodObjectId")
            If perId <> 0 Then

                ' By financial period.
                If Not totByPer.ContainsKey(perId) Then totByPer(perId) = New Double(2) {}
                totByPer(perId)(0) += ev
                totByPer(perId)(1) += pv
                totByPer(perId)(2) += ac

                ' By project and financial period.
                Dim projId As Long = LVal(q, "ProjectObjectId")
                ' Actuals without a ProjectObjectId still count in the whole-file series but in no
                ' per-project series.
                If projId <> 0 Then
                    If Not byProjPer.ContainsKey(projId) Then byProjPer(projId) = New Dictionary(Of Long, Double())
                    Dim perDict As Dictionary(Of Long, Double()) = byProjPer(projId)
                    If Not perDict.ContainsKey(perId) Then perDict(perId) = New Double(2) {}
                    perDict(perId)(0) += ev
                    perDict(perId)(1) += pv
                    perDict(perId)(2) += ac
                End If
            End If
        Next q

        ' Financial periods for the earned-value series: ObjectId -> EndDate and length in days;
        ' the length is only set when the StartDate is not after the EndDate.
        Dim finEnd As New Dictionary(Of Long, Date)
        Dim finLen As New Dictionary(Of Long, Integer)
        ' Only periods with a nonzero ObjectId and a parsable EndDate are usable, because
        ' BuildEvSeries drops totals whose period has no end date.
        For Each f As XElement In AllOfLive(root, "FinancialPeriod")
            Dim perId As Long = LVal(f, "ObjectId")
            Dim e As Date
            Dim s As Date
            If perId <> 0 AndAlso PDate(f, "EndDate", e) Then
                finEnd(perId) = e
                ' The length counts both ends: StartDate Jan 1 and EndDate Jan 31 give 30 + 1 = 31
                ' days. A start after the end leaves no length, and P6EvAlignment then falls back
                ' to gaps between end dates.
                If PDate(f, "StartDate", s) AndAlso s.Date <= e.Date Then
                    finLen(perId) = CInt((e.Date - s.Date).TotalDays) + 1
                End If
            End If
        Next f

        ' Earned-value series for the whole file and for each project.
        p.EvPeriods = BuildEvSeries(totByPer, finEnd, finLen)
        ' The whole-file series stays in EvPeriods until a selection replaces it, and the
        ' per-project series are kept for ApplyProjectSelectionSet to merge.
        For Each kvp As KeyValuePair(Of Long, Dictionary(Of Long, Double())) In byProjPer
            p.EvPeriodsByProject(kvp.Key) = BuildEvSeries(kvp.Value, finEnd, finLen)
        Next kvp

        ' Activities
        For Each x As XElement In AllOfLive(root, "Activity")
            ' Only live Activity elements are read, so baseline copies never become working
            ' activities; each field below resolves against the tables built above.
            Dim a As New P6Activity
            a.ObjectId = LVal(x, "ObjectId")
            a.Id = SVal(x, "Id")
            a.Guid = SVal(x, "GUID")
            a.Name = SVal(x, "Name")
            a.Status = SVal(x, "Status")
            a.Type = SVal(x, "Type")
            a.WbsObjectId = LVal(x, "WBSObjectId")
            a.ProjectObjectId = LVal(x, "ProjectObjectId")

            ' Baseline: the project's current baseline, else a baseline made from this project.
            Dim actBlDict As Dictionary(Of String, P6BaselineActivity) = Nothing
            ' The project's current baseline is used when the project names one and that baseline
            ' was read. Otherwise a baseline whose original project is this one is used, and the
            ' last such baseline read wins that key.
            If blByProj.ContainsKey(a.ProjectObjectId) AndAlso blByOid.ContainsKey(blByProj(a.ProjectObjectId)) Then
                actBlDict = blByOid(blByProj(a.ProjectObjectId))
            ElseIf blByOriginalOid.ContainsKey(a.ProjectObjectId) Then
                actBlDict = blByOriginalOid(a.ProjectObjectId)
            End If
            ' An activity whose Id is absent from the chosen baseline keeps all baseline flags
            ' False.
            If actBlDict IsNot Nothing AndAlso actBlDict.ContainsKey(a.Id) Then
                Dim actBl = actBlDict(a.Id)
                a.HasBaselineStart = actBl.HasStart : a.BaselineStart = actBl.StartDate
                a.HasBaselineFinish = actBl.HasFinish : a.BaselineFinish = actBl.FinishDate
                a.BaselineCost = actBl.Cost
                ' A baseline cost of zero counts as no baseline cost, so the Baseline Cost field
                ' shows blank rather than 0.00.
                a.HasBaselineCost = actBl.Cost <> 0
            End If

            ' Every date is stored with its own Has flag, because a Date field cannot be empty and
            ' the flags drive field lists, display and the dateless test below.
            a.HasPlannedStart = PDate(x, "PlannedStartDate", a.PlannedStart)
            a.HasPlannedFinish = PDate(x, "PlannedFinishDate", a.PlannedFinish)
            a.HasStart = PDate(x, "StartDate", a.StartDate)
            a.HasFinish = PDate(x, "FinishDate", a.FinishDate)
            a.HasActualStart = PDate(x, "ActualStartDate", a.ActualStart)
            a.HasActualFinish = PDate(x, "ActualFinishDate", a.ActualFinish)
            a.HasRemEarlyStart = PDate(x, "RemainingEarlyStartDate", a.RemainingEarlyStart)
            a.HasRemEarlyFinish = PDate(x, "RemainingEarlyFinishDate", a.RemainingEarlyFinish)
            a.HasRemLateStart = PDate(x, "RemainingLateStartDate", a.RemainingLateStart)
            a.HasRemLateFinish = PDate(x, "RemainingLateFinishDate", a.RemainingLateFinish)
            Dim tfText As String = SVal(x, "TotalFloat")
            ' Presence is tested on the raw text because DVal returns 0 for a missing value, and a
            ' real float of 0 must still count as critical.
            a.HasTotalFloat = Len(Trim(tfText)) > 0
            If a.HasTotalFloat Then a.TotalFloat = DVal(x, "TotalFloat")

            ' primary constraints
            a.PrimaryConstraintType = SVal(x, "PrimaryConstraintType")
            ' The constraint type is kept as text and its date with a Has flag; neither counts
            ' toward ActivityHasAnyDate.
            a.HasPrimaryConstraintDate = PDate(x, "PrimaryConstraintDate", a.PrimaryConstraintDate)

            ' Primary resource, and whether any resource is assigned.
            a.PrimaryResourceObjectId = LVal(x, "PrimaryResourceObjectId")
            ' Either a primary resource or any assignment row for the activity makes HasResource
            ' True.
            a.HasResource = (a.PrimaryResourceObjectId <> 0) OrElse hasResActs.Contains(a.ObjectId)
            If resByActs.ContainsKey(a.ObjectId) Then a.ResourceObjectIds = resByActs(a.ObjectId)

            ' True if this activity is the predecessor of another.
            a.HasSuccessor = predSet.Contains(a.ObjectId)

            a.PercentCompleteType = SVal(x, "PercentCompleteType")
            ' The raw file value is kept. GetP6TaskValue and P6ScheduleStatus both multiply it by
            ' 100, so it is handled as a fraction.
            a.PercentComplete = DVal(x, "PercentComplete")
            a.DurationPercent = DVal(x, "DurationPercentComplete")
            a.UnitsPercent = DVal(x, "UnitsPercentComplete")
            a.PhysicalPercent = DVal(x, "PhysicalPercentComplete")
            ' Durations are kept as read. P6Days divides them by 8 to show days, and the
            ' validation dump labels them as hours.
            a.PlannedDuration = DVal(x, "PlannedDuration")
            a.RemainingDuration = DVal(x, "RemainingDuration")
            a.ActualDuration = DVal(x, "ActualDuration")
            a.AtCompletionDuration = DVal(x, "AtCompletionDuration")
            ' Each cost adds only its labor and nonlabor parts.
            a.PlannedCost = DVal(x, "PlannedLaborCost") + DVal(x, "PlannedNonLaborCost")
            a.ActualCost = DVal(x, "ActualLaborCost") + DVal(x, "ActualNonLaborCost")
            a.RemainingCost = DVal(x, "RemainingLaborCost") + DVal(x, "RemainingNonLaborCost")
            a.AtCompletionCost = DVal(x, "AtCompletionLaborCost") + DVal(x, "AtCompletionNonLaborCost")

            ' Activity code and UDF assignments.
            For Each c As XElement In Kids(x, "Code")
                ' Only the value's ObjectId is stored; the type and display text are found later
                ' through ResolveCode.
                Dim cv As New P6CodeAssignment
                cv.ValueObjectId = LVal(c, "ValueObjectId")
                a.Codes.Add(cv)
            Next c
            For Each gx As XElement In Kids(x, "UDF")
                Dim gu As New P6UdfAssignment
                gu.TypeObjectId = LVal(gx, "TypeObjectId")
                For Each ch As XElement In gx.Elements()
                    If ch.Name.LocalName <> "TypeObjectId" Then
                        gu.Value = ch.Value
                        Exit For
                    End If
                Next ch
                a.Udfs.Add(gu)
            Next gx

            ' Without any relationship, the activity keeps its own empty predecessor list.
            If predsBySucc.ContainsKey(a.ObjectId) Then a.PredecessorObjectIds = predsBySucc(a.ObjectId)

            ' Earned-value totals from the period actuals.
            If evByActPer.ContainsKey(a.ObjectId) Then
                ' The three totals summed from all of this activity's period actuals are copied
                ' into BCWP, BCWS and ACWP.
                Dim evs = evByActPer(a.ObjectId)
                a.Bcwp = evs(0)
                a.Bcws = evs(1)
                a.Acwp = evs(2)
                ' HasEv is set only when one of the three totals is nonzero; it gates the BCWP to
                ' EAC values and their field names.
                a.HasEv = (a.Bcwp <> 0 OrElse a.Bcws <> 0 OrElse a.Acwp <> 0)
            End If

            ' Activities with no start or finish of any kind are excluded and counted.
            If ActivityHasAnyDate(a) Then
                ' Excluded activities appear in neither AllActivities, the working set, the field
                ' lists nor the outline; only ExcludedDatelessCount records them.
                p.AllActivities.Add(a)
            Else
                p.ExcludedDatelessCount += 1
            End If
        Next x

        ' Apply the registry project selection; a single-project file always selects its project.
        Dim pick As List(Of Long) = P6SelectedProjectIdsFromRegistry(p)
        ' A single-project file ignores the stored choice, so an id saved for another file cannot
        ' leave its only project unselected.
        If p.Projects.Count = 1 Then
            pick.Clear()
            pick.Add(p.Projects(0).ObjectId)
        End If
        ' Selection runs after AllActivities and EvPeriodsByProject are complete, because
        ' ApplyProjectSelectionSet reads both.
        If pick.Count > 0 Then
            ApplyProjectSelectionSet(p, pick)
        Else
            ' With no valid choice, the working set is every activity of the file and
            ' SelectedProjectObjectIds stays empty. Activity ID values then carry no project
            ' prefix, and EvPeriods keeps the whole-file series.
            p.Activities = p.AllActivities
            Dim fp As P6ProjectInfo = FirstNamedProject(p)
            If fp IsNot Nothing Then
                p.ProjectName = fp.Name
                p.ProjectId = fp.Id
                p.HasDataDate = fp.HasDataDate
                p.DataDate = fp.DataDate
            End If
        End If

        Return p
    End Function

    ''' <summary>
    ''' Remaining late, constraint and baseline dates do not count, so an activity carrying only
    ''' those is treated as dateless.
    ''' </summary>
    Private Function ActivityHasAnyDate(ByVal a As P6Activity) As Boolean
        Return a.HasStart OrElse a.HasFinish OrElse a.HasActualStart OrElse a.HasActualFinish OrElse _
               a.HasPlannedStart OrElse a.HasPlannedFinish OrElse a.HasRemEarlyStart OrElse a.HasRemEarlyFinish
    End Function

    '  Resolve a code assignment to its display text: the code value plus its description.
    '  The code type's name is returned through typeName.
    Private Function ResolveCode(ByVal p As P6Project, ByVal ca As P6CodeAssignment, ByRef typeName As String) As String
        ' An unknown ValueObjectId yields "?value#" plus the id, with typeName left empty. A known
        ' value whose type is missing yields its text, also with typeName empty. Example: value A1
        ' with description Civil gives "A1 (Civil)".
        typeName = ""
        Dim cv As P6CodeValue = Nothing
        If p.CodeValues.TryGetValue(ca.ValueObjectId, cv) Then
            If p.CodeTypeNames.ContainsKey(cv.CodeTypeObjectId) Then typeName = p.CodeTypeNames(cv.CodeTypeObjectId)
            Dim t As String = cv.CodeValue
            If Len(cv.Description) > 0 Then t = t & " (" & cv.Description & ")"
            Return t
        End If
        Return "?value#" & ca.ValueObjectId
    End Function

    ' The Resource Name for a resource (object ID)
    Private Function P6ResourceName(ByVal p As P6Project, ByVal oid As Long) As String
        If oid = 0 OrElse Not p.Resources.ContainsKey(oid) Then Return ""
        Return p.Resources(oid)
    End Function

    '  The names of an activity's assigned resources, comma separated; falls back to the primary
    '  resource.
    Private Function P6ResourceNames(ByVal p As P6Project, ByVal act As P6Activity) As String
        ' Duplicate names from different resources appear once, and unnamed or unknown resources
        ' are skipped. The primary resource is used only when no assigned resource has a name.
        Dim names As New List(Of String)
        For Each oid As Long In act.ResourceObjectIds
            Dim n As String = P6ResourceName(p, oid)
            If Len(n) > 0 AndAlso Not names.Contains(n) Then names.Add(n)
        Next oid
        If names.Count = 0 Then Return P6ResourceName(p, act.PrimaryResourceObjectId)
        Return String.Join(", ", names.ToArray())
    End Function

    ' True if any activity in the project has a resolvable Primary Resource Name.
    Public Function P6AnyPrimaryResource(ByVal p As P6Project) As Boolean
        If p Is Nothing Then Return False
        ' Only the working Activities are scanned, so the answer changes with the project
        ' selection.
        For Each act As P6Activity In p.Activities
            If Len(P6ResourceName(p, act.PrimaryResourceObjectId)) > 0 Then Return True
        Next act
        Return False
    End Function

    ' True if any activity in the project has an assigned-resource name
    Public Function P6AnyAssignedResource(ByVal p As P6Project) As Boolean
        If p Is Nothing Then Return False
        For Each act As P6Activity In p.Activities
            If Len(P6ResourceNames(p, act)) > 0 Then Return True
        Next act
        Return False
    End Function

    '  The value of a UDF (by normalized title) on a WBS node, going up the tree until a node
    '  supplies a non-empty value.
    Private Function P6WbsUdfValue(ByVal p As P6Project, ByVal oid As Long, ByVal k As String) As String
        ' Walks from the node up through its parents, nearest first, for at most 64 steps, so a
        ' cyclic parent chain ends. A node with an empty value passes the search on to its parent.
        ' k must already be normalized by P6Norm.
        Dim guard As Integer = 0
        Do While oid <> 0 AndAlso p.WbsItems.ContainsKey(oid) AndAlso guard < 64
            Dim w As P6Wbs = p.WbsItems(oid)
            For Each g As P6UdfAssignment In w.Udfs
                If Len(g.Value) > 0 AndAlso p.UdfTypes.ContainsKey(g.TypeObjectId) AndAlso _
                   (P6Norm(p.UdfTypes(g.TypeObjectId).Title) = k) Then Return g.Value
            Next g
            oid = w.ParentObjectId
            guard += 1
        Loop
        Return ""
    End Function

    ' Add the UDF types that carry a value on the WBS nodes above the working activities.
    Private Sub AddWbsUdfTypes(ByVal p As P6Project, ByVal used As HashSet(Of Long))
        ' seen is shared across all activities, so each WBS node is inspected once. Reaching a
        ' seen node also ends the climb, since its ancestors were covered then. used is filled in
        ' place.
        Dim seen As New HashSet(Of Long)
        For Each act As P6Activity In p.Activities
            Dim oid As Long = act.WbsObjectId, guard As Integer = 0
            Do While oid <> 0 AndAlso p.WbsItems.ContainsKey(oid) AndAlso guard < 64
                If Not seen.Add(oid) Then Exit Do
                For Each g As P6UdfAssignment In p.WbsItems(oid).Udfs
                    If Len(g.Value) > 0 Then used.Add(g.TypeObjectId)
                Next g
                oid = p.WbsItems(oid).ParentObjectId : guard += 1
            Loop
        Next act
    End Sub

    Private Function P6Norm(ByVal s As String) As String
        ' Only spaces are removed and letters lowered: "Activity ID" becomes "activityid" and "%
        ' Complete" becomes "%complete". Other punctuation stays, so "Activity-ID" matches no
        ' case.
        Return LCase(Replace(s, " ", ""))
    End Function

    Private Function P6DateStr(ByVal has As Boolean, ByVal dt As Date) As String
        ' A missing date gives an empty string rather than a default date. The "/" in the format
        ' prints as the current culture's date separator.
        If Not has Then Return ""
        Return Format(dt, "M/d/yyyy")
    End Function

    Private Function P6Days(ByVal hours As Double) As String
        ' Converts hours to days at 8 hours per day with at most one decimal: 40 gives "5", 12
        ' gives "1.5", and 0 gives "0".
        If hours = 0 Then Return "0"
        Return Format(hours / 8, "0.#")
    End Function

    Public Function P6FieldNames(ByVal p As P6Project) As List(Of String)
        Dim f As New List(Of String)
        Dim hStart As Boolean = False, hFinish As Boolean = False
        Dim hAStart As Boolean = False, hAFinish As Boolean = False
        Dim hPStart As Boolean = False, hPFinish As Boolean = False
        Dim hREStart As Boolean = False, hREFinish As Boolean = False
        Dim hPDur As Boolean = False, hRDur As Boolean = False, hADur As Boolean = False, hACDur As Boolean = False
        Dim hPCost As Boolean = False, hACost As Boolean = False, hRCost As Boolean = False, hACCost As Boolean = False
        Dim hWbs As Boolean = False
        Dim hEv As Boolean = False
        Dim usedCodeTypes As New HashSet(Of String)
        Dim usedUdfTypes As New HashSet(Of Long)
        ' One pass over the working activities sets a flag for each optional field that any
        ' activity carries, and collects the code types and UDF types in use. Headings below are
        ' added only for those.
        For Each act As P6Activity In p.Activities
            hStart = hStart OrElse act.HasStart : hFinish = hFinish OrElse act.HasFinish
            hAStart = hAStart OrElse act.HasActualStart : hAFinish = hAFinish OrElse act.HasActualFinish
            hPStart = hPStart OrElse act.HasPlannedStart : hPFinish = hPFinish OrElse act.HasPlannedFinish
            hREStart = hREStart OrElse act.HasRemEarlyStart : hREFinish = hREFinish OrElse act.HasRemEarlyFinish
            hPDur = hPDur OrElse (act.PlannedDuration <> 0) : hRDur = hRDur OrElse (act.RemainingDuration <> 0)
            hADur = hADur OrElse (act.ActualDuration <> 0) : hACDur = hACDur OrElse (act.AtCompletionDuration <> 0)
            hPCost = hPCost OrElse (act.PlannedCost <> 0) : hACost = hACost OrElse (act.ActualCost <> 0)
            hRCost = hRCost OrElse (act.RemainingCost <> 0) : hACCost = hACCost OrElse (act.AtCompletionCost <> 0)
            hWbs = hWbs OrElse p.WbsItems.ContainsKey(act.WbsObjectId)
            hEv = hEv OrElse act.HasEv
            For Each cd As P6CodeAssignment In act.Codes
                Dim cdTypeName As String = ""
                ResolveCode(p, cd, cdTypeName)
                If Len(cdTypeName) > 0 Then usedCodeTypes.Add(cdTypeName)
            Next cd
            For Each gz As P6UdfAssignment In act.Udfs
                usedUdfTypes.Add(gz.TypeObjectId)
            Next gz
        Next act
        ' Each heading normalizes through P6Norm to a key that GetP6TaskValue handles. A new
        ' heading needs a matching case there, or it falls through to the code and UDF lookup.
        f.Add("UniqueID") : f.Add("Activity ID") : f.Add("Activity Name")
        ' In a single-line If, every colon-separated statement belongs to the Then part, so both
        ' Project headings appear together. The test counts the file's projects, not the selected
        ' ones.
        If p.Projects.Count > 1 Then f.Add("Project") : f.Add("Project ID")
        f.Add("Status") : f.Add("Activity Type")
        If P6AnyPrimaryResource(p) Then f.Add("Primary Resource")
        If P6AnyAssignedResource(p) Then f.Add("Resource Names")
        If hStart Then f.Add("Start")
        If hFinish Then f.Add("Finish")
        If hAStart Then f.Add("Actual Start")
        If hAFinish Then f.Add("Actual Finish")
        If hPStart Then f.Add("Planned Start")
        If hPFinish Then f.Add("Planned Finish")
        If hREStart Then f.Add("Remaining Early Start")
        If hREFinish Then f.Add("Remaining Early Finish")
        f.Add("Percent Complete") : f.Add("Percent Complete Type")
        If hPDur Then f.Add("Planned Duration")
        If hRDur Then f.Add("Remaining Duration")
        If hADur Then f.Add("Actual Duration")
        If hACDur Then f.Add("At Completion Duration")
        If hPCost Then f.Add("Planned Cost")
        If hACost Then f.Add("Actual Cost")
        If hRCost Then f.Add("Remaining Cost")
        If hACCost Then f.Add("At Completion Cost")
        ' The three baseline headings follow the file-wide HasBaseline, even when no working
        ' activity matched a baseline Id.
        If p.HasBaseline Then f.Add("Baseline Start") : f.Add("Baseline Finish") : f.Add("Baseline Cost")
        If hWbs Then f.Add("WBS") : f.Add("WBS Code")
        ' Earned-value fields.
        If hEv Then f.Add("BCWP") : f.Add("BCWS") : f.Add("ACWP") : f.Add("CV") : f.Add("SV") : f.Add("CPI") : f.Add("SPI") : f.Add("EAC")
        ' Code type headings follow the fixed fields, then UDF titles in UdfTypes order.
        ' AddWbsUdfTypes first adds the types that carry values on WBS ancestors.
        AddUsedCodeTypeNames(p, usedCodeTypes, f)
        AddWbsUdfTypes(p, usedUdfTypes)
        For Each gt As P6UdfType In p.UdfTypes.Values
            If usedUdfTypes.Contains(gt.ObjectId) Then f.Add(gt.Title)
        Next gt
        Return f
    End Function

    ' The numeric fields offered as value sets.
    Public Function P6ValueSetFieldNames(ByVal p As P6Project) As List(Of String)
        Dim f As New List(Of String)
        If p Is Nothing Then Return f
        Dim hPCost As Boolean = False, hACost As Boolean = False
        Dim hRCost As Boolean = False, hACCost As Boolean = False
        Dim hEv As Boolean = False
        Dim usedUdfTypes As New HashSet(Of Long)
        For Each act As P6Activity In p.Activities
            hPCost = hPCost OrElse (act.PlannedCost <> 0)
            hACost = hACost OrElse (act.ActualCost <> 0)
            hRCost = hRCost OrElse (act.RemainingCost <> 0)
            hACCost = hACCost OrElse (act.AtCompletionCost <> 0)
            hEv = hEv OrElse act.HasEv
            For Each gz As P6UdfAssignment In act.Udfs
                usedUdfTypes.Add(gz.TypeObjectId)
            Next gz
        Next act
        If hPCost Then f.Add("Planned Cost")
        If hACost Then f.Add("Actual Cost")
        If hRCost Then f.Add("Remaining Cost")
        If hACCost Then f.Add("At Completion Cost")
        If p.HasBaseline Then f.Add("Baseline Cost")
        If hEv Then f.Add("BCWP") : f.Add("BCWS") : f.Add("ACWP") : f.Add("CV") : f.Add("SV") : f.Add("CPI") : f.Add("SPI") : f.Add("EAC")
        AddWbsUdfTypes(p, usedUdfTypes)
        For Each gt As P6UdfType In p.UdfTypes.Values
            If usedUdfTypes.Contains(gt.ObjectId) Then
                ' Only UDF types whose DataType reads cost, double or integer, in any letter case,
                ' are offered as numeric; text and date UDFs are left out.
                Select Case LCase(Trim(If(gt.DataType, "") & ""))
                    Case "cost", "double", "integer" : f.Add(gt.Title)
                End Select
            End If
        Next gt
        Return f
    End Function

    '  Like P6FieldNames, but restricted to the fields to filter on.
    Public Function P6FilterFieldNames(ByVal p As P6Project) As List(Of String)
        Dim f As New List(Of String)
        If p Is Nothing Then Return f
        Dim usedCodeTypes As New HashSet(Of String)
        Dim usedUdfTypes As New HashSet(Of Long)
        Dim hWbs As Boolean = False
        For Each act As P6Activity In p.Activities
            ' Filter headings are limited to text-like groupings: project, status, type, primary
            ' resource, WBS, code types and UDFs, with no dates, durations or costs.
            hWbs = hWbs OrElse p.WbsItems.ContainsKey(act.WbsObjectId)
            For Each cd As P6CodeAssignment In act.Codes
                Dim cdTypeName As String = ""
                ResolveCode(p, cd, cdTypeName)
                If Len(cdTypeName) > 0 Then usedCodeTypes.Add(cdTypeName)
            Next cd
            For Each gz As P6UdfAssignment In act.Udfs
                usedUdfTypes.Add(gz.TypeObjectId)
            Next gz
        Next act
        If p.Projects.Count > 1 Then f.Add("Project")
        f.Add("Status")
        f.Add("Activity Type")
        If P6AnyPrimaryResource(p) Then f.Add("Primary Resource")
        If hWbs Then f.Add("WBS")
        AddUsedCodeTypeNames(p, usedCodeTypes, f)
        AddWbsUdfTypes(p, usedUdfTypes)
        For Each gt As P6UdfType In p.UdfTypes.Values
            If usedUdfTypes.Contains(gt.ObjectId) Then f.Add(gt.Title)
        Next gt
        Return f
    End Function

    ' Activity-code type names: the named code types that are assigned to the activities.
    Private Sub AddUsedCodeTypeNames(ByVal p As P6Project, ByVal usedCodeTypes As HashSet(Of String), ByVal f As List(Of String))
        ' Headings follow CodeTypeNames order, and two code types sharing a name in any letter
        ' case give one heading. GetP6TaskValue would resolve such a name to the first matching
        ' assignment anyway.
        Dim added As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each kv As KeyValuePair(Of Long, String) In p.CodeTypeNames
            If usedCodeTypes.Contains(kv.Value) AndAlso added.Add(kv.Value) Then f.Add(kv.Value)
        Next kv
    End Sub

    ' The ID field names harvested for activities
    Public Function P6TagFieldNames(ByVal p As P6Project) As List(Of String)
        ' p is not used; the list is the same for every project.
        Return New List(Of String) From {"UniqueID", "Activity ID", "GUID"}
    End Function

    Public Function P6CodeFieldNames(ByVal p As P6Project) As List(Of String)
        Dim f As New List(Of String)
        If p Is Nothing Then Return f
        Dim usedCodeTypes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim usedUdfTypes As New HashSet(Of Long)
        For Each act As P6Activity In p.Activities
            For Each cd As P6CodeAssignment In act.Codes
                Dim cdTypeName As String = ""
                ResolveCode(p, cd, cdTypeName)
                If Len(cdTypeName) > 0 Then usedCodeTypes.Add(cdTypeName)
            Next cd
            For Each gz As P6UdfAssignment In act.Udfs
                usedUdfTypes.Add(gz.TypeObjectId)
            Next gz
        Next act
        ' Unlike P6FieldNames, the Project entry here depends on how many projects are selected,
        ' not on how many the file holds.
        If p.SelectedProjectObjectIds.Count > 1 Then f.Add("Project")
        AddUsedCodeTypeNames(p, usedCodeTypes, f)
        ' WBS and WBS Top Level appear whenever the file has any WBS node, even if no working
        ' activity uses one.
        If p.WbsItems.Count > 0 Then f.Add("WBS") : f.Add("WBS Top Level")
        f.Add("Status")
        f.Add("Activity Type")
        If P6AnyPrimaryResource(p) Then f.Add("Primary Resource")
        AddWbsUdfTypes(p, usedUdfTypes)
        For Each gt As P6UdfType In p.UdfTypes.Values
            If usedUdfTypes.Contains(gt.ObjectId) Then f.Add(gt.Title)
        Next gt
        Return f
    End Function

    ' The selectable values of a field: Key = the value shown, Value = its description.
    Public Function P6CodesForField(ByVal p As P6Project, ByVal fieldName As String) _
        As List(Of System.Collections.Generic.KeyValuePair(Of String, String))
        Dim res As New List(Of System.Collections.Generic.KeyValuePair(Of String, String))
        If p Is Nothing Then Return res
        ' A blank or Nothing field name normalizes to "" and returns an empty list.
        Dim K As String = P6Norm(fieldName)   ' normalized field name (case/spacing blind)
        If Len(K) = 0 Then Return res
        Dim added As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        ' The selected project or projects
        If K = "project" OrElse K = "projectname" Then
            ' Each branch builds its keys the same way GetP6TaskValue formats that field, so a
            ' chosen key compares equal to the activity value in P6ActivityPassesFilter. Only
            ' selected projects are offered, so with an empty selection this list is empty.
            For Each pi As P6ProjectInfo In p.Projects
                If p.SelectedProjectObjectIds.Contains(pi.ObjectId) AndAlso Len(pi.Name) > 0 AndAlso added.Add(pi.Name) Then
                    res.Add(New System.Collections.Generic.KeyValuePair(Of String, String)(pi.Name, pi.Name))
                End If
            Next pi
            Return res
        End If

        ' The WBS Top Level nodes of the working activities
        If K = "wbstoplevel" Then
            ' Branches are tried in order, so a code type or UDF whose name normalizes to project,
            ' wbstoplevel, wbs or wbscode is answered by these built-in branches instead.
            Dim tlIds As New HashSet(Of Long)
            For Each a As P6Activity In p.Activities
                Dim t As P6Wbs = P6WbsTopLevel(p, a.WbsObjectId)
                If t IsNot Nothing Then tlIds.Add(t.ObjectId)
            Next a
            ' Nodes are listed in WbsItems order, and a code shared by two top-level nodes is
            ' listed once, under the first.
            For Each w As P6Wbs In p.WbsItems.Values
                If tlIds.Contains(w.ObjectId) AndAlso Len(w.Code) > 0 AndAlso added.Add(w.Code) Then
                    res.Add(New System.Collections.Generic.KeyValuePair(Of String, String)(w.Code, w.Name))
                End If
            Next w
            Return res
        End If

        ' WBS / WBS Code: only the WBS nodes the working activities use.
        If K = "wbs" OrElse K = "wbscode" Then
            ' Only WBS nodes that the working activities point at are offered, not their
            ' ancestors.
            Dim wbsIds As New HashSet(Of Long)
            For Each a As P6Activity In p.Activities
                wbsIds.Add(a.WbsObjectId)
            Next a
            For Each w As P6Wbs In p.WbsItems.Values
                If wbsIds.Contains(w.ObjectId) Then
                    ' For WBS, the key joins code and name, as in "1.2 Design", matching the "wbs"
                    ' value of GetP6TaskValue; for WBS Code it is the code alone.
                    Dim display As String = If(K = "wbs", Trim(w.Code & " " & w.Name), w.Code)
                    If Len(display) > 0 AndAlso added.Add(display) Then
                        res.Add(New System.Collections.Generic.KeyValuePair(Of String, String)(display, w.Name))
                    End If
                End If
            Next w
            Return res
        End If

        ' An activity code type.
        Dim isCode As Boolean = False
        ' The field counts as a code type when any code type name normalizes to the same key.
        For Each kv As KeyValuePair(Of Long, String) In p.CodeTypeNames
            If P6Norm(kv.Value) = K Then isCode = True : Exit For
        Next kv
        If isCode Then
            ' The code values of this type carried by the working activities.
            Dim used As New Dictionary(Of Long, P6CodeValue)
            ' Values come only from assignments on the working activities, so unused values of the
            ' type are not offered.
            For Each a As P6Activity In p.Activities
                For Each cd As P6CodeAssignment In a.Codes
                    Dim cv As P6CodeValue = Nothing
                    If p.CodeValues.TryGetValue(cd.ValueObjectId, cv) Then
                        If p.CodeTypeNames.ContainsKey(cv.CodeTypeObjectId) AndAlso P6Norm(p.CodeTypeNames(cv.CodeTypeObjectId)) = K Then
                            used(cv.ObjectId) = cv
                        End If
                    End If
                Next cd
            Next a
            ' Keys repeat ResolveCode's "value (description)" text so that they equal what
            ' GetP6TaskValue returns for that code type.
            Dim ordered As New List(Of P6CodeValue)(used.Values)
            ' By sequence, then value.
            ordered.Sort(AddressOf CompareCodeValues)
            For Each cv As P6CodeValue In ordered
                Dim disp As String = cv.CodeValue
                If Len(cv.Description) > 0 Then disp = disp & " (" & cv.Description & ")"
                If Len(disp) > 0 AndAlso added.Add(disp) Then
                    res.Add(New System.Collections.Generic.KeyValuePair(Of String, String)(disp, cv.Description))
                End If
            Next cv
            Return res
        End If

        ' Anything else (UDFs and other fields) -- distinct resolved values.
        For Each v As String In P6DistinctValues(p, fieldName)
            ' UDFs and other fields offer their actual distinct values, already sorted, with no
            ' description.
            If added.Add(v) Then res.Add(New System.Collections.Generic.KeyValuePair(Of String, String)(v, ""))
        Next v
        Return res
    End Function

    ' code values: sequence, then value
    Private Function CompareCodeValues(ByVal x As P6CodeValue, ByVal y As P6CodeValue) As Integer
        ' Ties on SequenceNumber fall back to a case-insensitive compare of the code value text.
        If x.SequenceNumber <> y.SequenceNumber Then Return x.SequenceNumber.CompareTo(y.SequenceNumber)
        Return String.Compare(x.CodeValue, y.CodeValue, True)
    End Function

    '  The distinct non-empty values of a field across the working activities, sorted.
    Public Function P6DistinctValues(ByVal p As P6Project, ByVal fieldName As String) As List(Of String)
        Dim res As New List(Of String)
        If p Is Nothing OrElse Len(Trim(If(fieldName, "") & "")) = 0 Then Return res

        ' Distinctness ignores case, so "Done" and "DONE" give one entry, spelled as first met.
        ' The final sort is culture-aware and ignores case.
        Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each act As P6Activity In p.Activities
            Dim v As String = Trim(If(GetP6TaskValue(p, act, fieldName), "") & "")
            If Len(v) = 0 Then Continue For
            If seen.Add(v) Then res.Add(v)
        Next act
        res.Sort(StringComparer.CurrentCultureIgnoreCase)
        Return res
    End Function

    '  True if an activity passes the filter: for every condition, its field value matches one
    '  of the condition's values (case-insensitive).
    Public Function P6ActivityPassesFilter(ByVal p As P6Project, ByVal act As P6Activity, ByVal conds As System.Collections.Generic.List(Of P6FilterCondition)) As Boolean
        ' no conditions
        If conds Is Nothing OrElse conds.Count = 0 Then Return True
        ' Conditions combine with AND, and their values with OR: Status in {Active, Not Started}
        ' and WBS in {1.2 Design} passes an activity only if both hold.
        For Each c As P6FilterCondition In conds
            ' skip a condition without a field or values
            If c Is Nothing OrElse Len(Trim(If(c.Field, "") & "")) = 0 OrElse c.Values Is Nothing OrElse c.Values.Count = 0 Then Continue For
            ' An activity without a value gets "", which matches only a condition value that is
            ' itself blank after trimming.
            Dim val As String = Trim(If(GetP6TaskValue(p, act, c.Field), "") & "")
            Dim matched As Boolean = False
            For Each ch As String In c.Values
                ' Both sides are trimmed and compared ordinally without case, so culture and
                ' padding do not affect the match.
                If String.Equals(val, Trim(If(ch, "") & ""), StringComparison.OrdinalIgnoreCase) Then matched = True : Exit For
            Next ch
            ' no listed value matched
            If Not matched Then Return False
        Next c
        Return True
    End Function

    ' Active per-activity condition list from the registry.
    Public Function LoadP6FilterConditions() As System.Collections.Generic.List(Of P6FilterCondition)
        Dim res As New System.Collections.Generic.List(Of P6FilterCondition)
        Try
            ' Storage layout: P6FilterCount holds the row count, and rows 1 to n hold
            ' P6FilterField<i> and P6FilterValues<i>, the values joined by tab characters.
            Dim n As Integer = SmartStringToInt(Getregistrysetting("P6FilterCount", "0"), 0)
            For i As Integer = 1 To n
                Dim f As String = Trim(Getregistrysetting("P6FilterField" & i, "") & "")
                Dim vals As String = Getregistrysetting("P6FilterValues" & i, "") & ""
                ' A blank row is skipped without renumbering. On any exception, the error is
                ' logged and the conditions read so far are returned.
                If Len(f) = 0 OrElse Len(vals) = 0 Then Continue For
                Dim c As New P6FilterCondition
                c.Field = f
                For Each pVal As String In Split(vals, vbTab)
                    If Len(Trim(pVal)) > 0 Then c.Values.Add(Trim(pVal))
                Next pVal
                If c.Values.Count > 0 Then res.Add(c)
            Next i
        Catch ex As Exception
            Logerrormessage("E1", "LoadP6FilterConditions")
        End Try
        Return res
    End Function

    ' Active per-activity condition list to the registry.
    Public Sub SaveP6FilterConditions(ByVal conds As System.Collections.Generic.List(Of P6FilterCondition))
        Try
            Dim n As Integer = 0
            If conds IsNot Nothing Then
                For Each c As P6FilterCondition In conds
                    If c Is Nothing OrElse Len(Trim(If(c.Field, "") & "")) = 0 OrElse c.Values Is Nothing OrElse c.Values.Count = 0 Then Continue For
                    ' Rows are renumbered from 1 with no gaps, so skipped conditions leave no
                    ' holes for LoadP6FilterConditions.
                    n += 1
                    Saveregistrysetting("P6FilterField" & n, c.Field)
                    Saveregistrysetting("P6FilterValues" & n, String.Join(vbTab, c.Values.ToArray()))
                Next c
            End If
            Saveregistrysetting("P6FilterCount", CStr(n))
            ' Clear up to twelve rows left over from an earlier, longer list.
            For i As Integer = n + 1 To n + 12
                ' Rows n+1 to n+12 are blanked, which clears a longer list saved earlier by up to
                ' twelve rows.
                Saveregistrysetting("P6FilterField" & i, "")
                Saveregistrysetting("P6FilterValues" & i, "")
            Next i
        Catch ex As Exception
            Logerrormessage("E1", "SaveP6FilterConditions")
        End Try
    End Sub

    ' Count the activities passing the condition list
    Public Function P6FilterMatchCount(ByVal p As P6Project, ByVal conds As System.Collections.Generic.List(Of P6FilterCondition)) As Integer
        Dim n As Integer = 0
        If p Is Nothing Then Return 0
        ' Applies the same test as the outline, using the conditions passed in rather than the
        ' stored ones.
        For Each act As P6Activity In p.Activities
            If P6ActivityPassesFilter(p, act, conds) Then n += 1
        Next act
        Return n
    End Function

    Public Function P6HeadingForKey(ByVal p As P6Project, ByVal key As String) As String
        ' Maps any spelling of a field name to the exact heading that P6FieldNames offers for p,
        ' or to "" when that heading is not offered. The field list is rebuilt by a full activity
        ' scan on every call.
        If p Is Nothing Then Return ""
        Dim K As String = P6Norm(key)
        If Len(K) = 0 Then Return ""
        For Each fn As String In P6FieldNames(p)
            If P6Norm(fn) = K Then Return fn
        Next fn
        Return ""
    End Function

    ' One value of one activity, for a field name (case and spacing blind).
    Public Function GetP6TaskValue(ByVal p As P6Project, ByVal act As P6Activity, ByVal fieldName As String) As String
        Dim key As String = P6Norm(fieldName)
        Select Case key
            Case "activityid", "id"
                ' With several projects selected, the Id is prefixed by the project Id, as in
                ' "PRJ1:A1000", so equal activity Ids in two projects give distinct values.
                If p IsNot Nothing AndAlso p.SelectedProjectObjectIds.Count > 1 Then Return P6ProjectIdOf(p, act.ProjectObjectId) & ":" & act.Id
                Return act.Id
            Case "project", "projectname" : Return P6ProjectNameOf(p, act.ProjectObjectId)
            Case "projectid" : Return P6ProjectIdOf(p, act.ProjectObjectId)
            Case "guid" : Return act.Guid
            Case "activityname", "name" : Return act.Name
            Case "status" : Return act.Status
            Case "schedulestatus" : Return P6ScheduleStatus(p, act)
            Case "activitytype", "type" : Return act.Type
            Case "primaryresource" : Return P6ResourceName(p, act.PrimaryResourceObjectId)
            Case "resourcenames", "resources" : Return P6ResourceNames(p, act)
            Case "start" : Return P6DateStr(act.HasStart, act.StartDate)
            Case "finish" : Return P6DateStr(act.HasFinish, act.FinishDate)
            Case "actualstart" : Return P6DateStr(act.HasActualStart, act.ActualStart)
            Case "actualfinish" : Return P6DateStr(act.HasActualFinish, act.ActualFinish)
            Case "plannedstart" : Return P6DateStr(act.HasPlannedStart, act.PlannedStart)
            Case "plannedfinish" : Return P6DateStr(act.HasPlannedFinish, act.PlannedFinish)
            Case "remainingearlystart" : Return P6DateStr(act.HasRemEarlyStart, act.RemainingEarlyStart)
            Case "remainingearlyfinish" : Return P6DateStr(act.HasRemEarlyFinish, act.RemainingEarlyFinish)
            ' The early and late keys read the remaining early and late dates stored from the
            ' file.
            Case "earlystart" : Return P6DateStr(act.HasRemEarlyStart, act.RemainingEarlyStart)
            Case "earlyfinish" : Return P6DateStr(act.HasRemEarlyFinish, act.RemainingEarlyFinish)
            Case "latestart" : Return P6DateStr(act.HasRemLateStart, act.RemainingLateStart)
            Case "latefinish" : Return P6DateStr(act.HasRemLateFinish, act.RemainingLateFinish)
            Case "constraintdate", "primaryconstraintdate" : Return P6DateStr(act.HasPrimaryConstraintDate, act.PrimaryConstraintDate)
            ' PercentComplete is treated as a fraction: 0.456 shows as "46%".
            Case "percentcomplete", "%complete" : Return Format(act.PercentComplete * 100, "0") & "%"
            Case "percentcompletetype" : Return act.PercentCompleteType
            Case "plannedduration", "duration" : Return P6Days(act.PlannedDuration)
            Case "remainingduration" : Return P6Days(act.RemainingDuration)
            Case "actualduration" : Return P6Days(act.ActualDuration)
            Case "atcompletionduration" : Return P6Days(act.AtCompletionDuration)
            Case "plannedcost" : Return Format(act.PlannedCost, "0.00")
            Case "actualcost" : Return Format(act.ActualCost, "0.00")
            Case "remainingcost" : Return Format(act.RemainingCost, "0.00")
            Case "atcompletioncost" : Return Format(act.AtCompletionCost, "0.00")
            Case "cost", "totalcost" : Return Format(act.AtCompletionCost, "0.00")
            Case "baselinestart" : Return P6DateStr(act.HasBaselineStart, act.BaselineStart)
            Case "baselinefinish" : Return P6DateStr(act.HasBaselineFinish, act.BaselineFinish)
            Case "baselinecost" : Return If(act.HasBaselineCost, Format(act.BaselineCost, "0.00"), "")
            Case "objectid", "uniqueid" : Return CStr(act.ObjectId)
            Case "bcwp" : Return If(act.HasEv, Format(act.Bcwp, "0.00"), "")
            Case "bcws" : Return If(act.HasEv, Format(act.Bcws, "0.00"), "")
            Case "acwp" : Return If(act.HasEv, Format(act.Acwp, "0.00"), "")
            ' CV = BCWP - ACWP and SV = BCWP - BCWS. BCWP 500, BCWS 600 and ACWP 550 give CV
            ' -50.00 and SV -100.00.
            Case "cv" : Return If(act.HasEv, Format(act.Bcwp - act.Acwp, "0.00"), "")
            Case "sv" : Return If(act.HasEv, Format(act.Bcwp - act.Bcws, "0.00"), "")
            ' BAC is the planned cost and is shown even without earned value.
            Case "bac" : Return Format(act.PlannedCost, "0.00")
            ' CPI and SPI are blank when the divisor is zero or negative: BCWP 500 over ACWP 400
            ' gives a CPI of 1.25.
            Case "cpi" : Return If(act.HasEv AndAlso act.Acwp > 0, Format(act.Bcwp / act.Acwp, "0.00"), "")
            Case "spi" : Return If(act.HasEv AndAlso act.Bcws > 0, Format(act.Bcwp / act.Bcws, "0.00"), "")
            Case "eac"
                If Not act.HasEv Then Return ""
                Dim bac As Double = act.PlannedCost
                ' EAC scales the planned cost by ACWP/BCWP: planned 1000, ACWP 600 and BCWP 500
                ' give 1000 * 600 / 500 = 1200.00. Unless both are positive, it falls back to the
                ' planned cost.
                If act.Acwp > 0 AndAlso act.Bcwp > 0 Then Return Format(bac * act.Acwp / act.Bcwp, "0.00")
                Return Format(bac, "0.00")
            Case "wbs"
                ' The text joins code and name exactly as P6CodesForField builds WBS keys, so
                ' filter values match.
                If p.WbsItems.ContainsKey(act.WbsObjectId) Then Return Trim(p.WbsItems(act.WbsObjectId).Code & " " & p.WbsItems(act.WbsObjectId).Name)
                Return ""
            Case "wbscode"
                If p.WbsItems.ContainsKey(act.WbsObjectId) Then Return p.WbsItems(act.WbsObjectId).Code
                Return ""
            Case "wbstoplevel"
                Dim tl As P6Wbs = P6WbsTopLevel(p, act.WbsObjectId)
                Return If(tl Is Nothing, "", tl.Code)
            Case Else
                ' Activity codes, then activity UDFs, then UDFs on the WBS tree.
                For Each cd As P6CodeAssignment In act.Codes
                    Dim cdTypeName As String = ""
                    Dim v As String = ResolveCode(p, cd, cdTypeName)
                    If P6Norm(cdTypeName) = key Then Return v
                Next cd
                For Each gu As P6UdfAssignment In act.Udfs
                    If p.UdfTypes.ContainsKey(gu.TypeObjectId) Then
                        If P6Norm(p.UdfTypes(gu.TypeObjectId).Title) = key Then Return gu.Value
                    End If
                Next gu
                ' An activity without its own value for the UDF takes the nearest value on its WBS
                ' branch; an unknown field name ends here as "".
                Return P6WbsUdfValue(p, act.WbsObjectId, key)
        End Select
    End Function

    '   The top-level WBS node of a WBS node: the ancestor just below the root of the tree.
    Public Function P6WbsTopLevel(ByVal p As P6Project, ByVal wbsObjectId As Long) As P6Wbs
        ' Example: for a chain R, A, B, C where R has parent 0, starting at C climbs to B, then to
        ' A, and stops there because A's parent R has no parent, so A is returned. A node whose
        ' parent is 0 or missing from WbsItems is its own top level, and an unknown id gives
        ' Nothing.
        If p Is Nothing Then Return Nothing
        Dim cur As P6Wbs = Nothing
        If Not p.WbsItems.TryGetValue(wbsObjectId, cur) Then Return Nothing
        ' The bound of 200 ends a cyclic parent chain, and the node reached at that point is
        ' returned.
        For guard As Integer = 1 To 200
            Dim pr As P6Wbs = Nothing
            If cur.ParentObjectId = 0 OrElse Not p.WbsItems.TryGetValue(cur.ParentObjectId, pr) Then Return cur
            If pr.ParentObjectId = 0 OrElse Not p.WbsItems.ContainsKey(pr.ParentObjectId) Then Return cur
            cur = pr
        Next guard
        Return cur
    End Function

    ' One value of a WBS outline row, for a field name.
    Public Function GetP6WbsValue(ByVal row As P6OutlineRow, ByVal fieldName As String) As String
        If row Is Nothing OrElse row.Wbs Is Nothing Then Return ""
        Dim key As String = P6Norm(fieldName)
        Select Case key
            Case "objectid", "uniqueid" : Return CStr(row.Wbs.ObjectId)
            Case "activityname", "name", "wbs" : Return Trim(row.Wbs.Code & " " & row.Wbs.Name)
            Case "activityid", "id", "wbscode" : Return row.Wbs.Code
            Case "wbstoplevel"
                ' Lookups use the shared P6Data, not a project argument. While P6Data is Nothing,
                ' the top-level code falls back to the row's own code and project fields are
                ' blank.
                Dim tlw As P6Wbs = If(P6Data Is Nothing, Nothing, P6WbsTopLevel(P6Data, row.Wbs.ObjectId))
                Return If(tlw Is Nothing, row.Wbs.Code, tlw.Code)
            Case "project", "projectname" : Return If(P6Data Is Nothing, "", P6ProjectNameOf(P6Data, row.Wbs.ProjectObjectId))
            Case "projectid" : Return If(P6Data Is Nothing, "", P6ProjectIdOf(P6Data, row.Wbs.ProjectObjectId))
            ' Every start-like key gives the group's earliest span start and every finish-like key
            ' its latest span finish, as MergeP6Span built them.
            Case "start", "plannedstart", "actualstart", "remainingearlystart" : Return If(row.HasSpanStart, P6DateStr(True, row.SpanStart), "")
            Case "finish", "plannedfinish", "actualfinish", "remainingearlyfinish" : Return If(row.HasSpanFinish, P6DateStr(True, row.SpanFinish), "")
            Case Else
                ' Any other field is looked up as a UDF on this node or its ancestors, so code
                ' types and costs are blank for WBS rows.
                Return If(P6Data Is Nothing, "", P6WbsUdfValue(P6Data, row.Wbs.ObjectId, P6Norm(fieldName)))
        End Select
    End Function

    Public Function P6ScheduleStatus(ByVal p As P6Project, ByVal act As P6Activity) As String
        ' The project's data date is used as "now", and today's date stands in when the project
        ' has none.
        Dim dDate As Date = If(p IsNot Nothing AndAlso p.HasDataDate, p.DataDate, Now.Date)
        Dim pct As Double = act.PercentComplete * 100
        ' Tests run in order: complete, then future, then late when the finish has passed, then
        ' progress against elapsed time. Status text containing "complet" in any case counts as
        ' complete.
        If pct >= 100 OrElse InStr(LCase(act.Status), "complet") > 0 Then Return "complete"
        Dim staD As Date, finD As Date
        Dim hasSta As Boolean = P6RowBestStart(act, staD)
        Dim hasFin As Boolean = P6RowBestFinish(act, finD)
        If hasSta AndAlso staD > dDate Then Return "future"
        If hasFin AndAlso finD < dDate Then Return "late"
        If hasSta AndAlso hasFin Then
            Dim dur As Double = (finD - staD).TotalDays
            If dur > 0 Then
                ' Example: start on day 0, finish on day 10 and data date on day 5 give an
                ' expected 50%, so 40% complete is late and 50% or more is on schedule. A
                ' zero-length span skips this test.
                Dim expected As Double = ((dDate - staD).TotalDays / dur) * 100
                Return If(pct < expected, "late", "on schedule")
            End If
        End If
        Return "on schedule"
    End Function

    Public Function P6RowBestStart(ByVal a As P6Activity, ByRef d As Date) As Boolean
        ' Takes the first available of start, actual start, planned start and remaining early
        ' start; d is written only when True is returned.
        If a Is Nothing Then Return False
        If a.HasStart Then d = a.StartDate : Return True
        If a.HasActualStart Then d = a.ActualStart : Return True
        If a.HasPlannedStart Then d = a.PlannedStart : Return True
        If a.HasRemEarlyStart Then d = a.RemainingEarlyStart : Return True
        Return False
    End Function

    Public Function P6RowBestFinish(ByVal a As P6Activity, ByRef d As Date) As Boolean
        ' Uses the same priority as P6RowBestStart, applied to the finish dates.
        If a Is Nothing Then Return False
        If a.HasFinish Then d = a.FinishDate : Return True
        If a.HasActualFinish Then d = a.ActualFinish : Return True
        If a.HasPlannedFinish Then d = a.PlannedFinish : Return True
        If a.HasRemEarlyFinish Then d = a.RemainingEarlyFinish : Return True
        Return False
    End Function

    Private Sub MergeP6Span(ByVal target As P6OutlineRow, ByVal src As P6OutlineRow)
        ' A Nothing source, as EmitP6Wbs returns for pruned branches, is ignored. Otherwise the
        ' target widens to the earlier start and the later finish.
        If target Is Nothing OrElse src Is Nothing Then Exit Sub
        If src.HasSpanStart Then
            If (Not target.HasSpanStart) OrElse src.SpanStart < target.SpanStart Then target.SpanStart = src.SpanStart : target.HasSpanStart = True
        End If
        If src.HasSpanFinish Then
            If (Not target.HasSpanFinish) OrElse src.SpanFinish > target.SpanFinish Then target.SpanFinish = src.SpanFinish : target.HasSpanFinish = True
        End If
    End Sub

    Private Function SortP6Wbs(ByVal items As List(Of P6Wbs)) As List(Of P6Wbs)
        ' Sorts the given list in place and returns it, so the lists held in childWbs are
        ' reordered too.
        items.Sort(Function(a As P6Wbs, b As P6Wbs)
                       If a.SequenceNumber <> b.SequenceNumber Then Return a.SequenceNumber.CompareTo(b.SequenceNumber)
                       Return String.Compare(a.Code, b.Code, StringComparison.OrdinalIgnoreCase)
                   End Function)
        Return items
    End Function

    Private Function EmitP6Wbs(ByVal w As P6Wbs, ByVal level As Integer, ByVal rows As List(Of P6OutlineRow), _
                               ByVal childWbs As Dictionary(Of Long, List(Of P6Wbs)), _
                               ByVal actsByWbs As Dictionary(Of Long, List(Of P6Activity)), _
                               ByVal hasAct As HashSet(Of Long)) As P6OutlineRow
        ' A branch with no filtered activity below it returns Nothing and emits nothing. The group
        ' row is added before its children, so it precedes them in rows, and child WBS groups come
        ' before the node's own activities.
        If Not hasAct.Contains(w.ObjectId) Then Return Nothing
        Dim grp As New P6OutlineRow With {.IsWbs = True, .Wbs = w, .Level = level}
        rows.Add(grp)
        If childWbs.ContainsKey(w.ObjectId) Then
            For Each sub_w As P6Wbs In SortP6Wbs(childWbs(w.ObjectId))
                MergeP6Span(grp, EmitP6Wbs(sub_w, level + 1, rows, childWbs, actsByWbs, hasAct))
            Next sub_w
        End If
        If actsByWbs.ContainsKey(w.ObjectId) Then
            For Each a As P6Activity In actsByWbs(w.ObjectId)
                ' Activity rows sit one level below their group, and each carries its own best
                ' start and finish as its span.
                Dim row As New P6OutlineRow With {.IsWbs = False, .Act = a, .Level = level + 1}
                Dim sT As Date, fT As Date
                If P6RowBestStart(a, sT) Then row.SpanStart = sT : row.HasSpanStart = True
                If P6RowBestFinish(a, fT) Then row.SpanFinish = fT : row.HasSpanFinish = True
                rows.Add(row)
                MergeP6Span(grp, row)
            Next a
        End If
        Return grp
    End Function

    '   The outline rows of the filtered activities: WBS groups with their activities, or a flat
    '   list when the file has no WBS. With several projects selected, each project gets its own
    '   top-level group.
    Public Function BuildP6OutlineRows(ByVal p As P6Project) As List(Of P6OutlineRow)
        Dim rows As New List(Of P6OutlineRow)
        If p Is Nothing Then Return rows

        ' Filter conditions are read from storage on every call, so the outline always follows the
        ' saved filter.
        Dim conds As List(Of P6FilterCondition) = LoadP6FilterConditions()
        ' Without any WBS, the outline is a flat list of filtered activities at level 1.
        If p.WbsItems Is Nothing OrElse p.WbsItems.Count = 0 Then
            For Each act As P6Activity In p.Activities
                If P6ActivityPassesFilter(p, act, conds) Then rows.Add(New P6OutlineRow With {.IsWbs = False, .Act = act, .Level = 1})
            Next act
            Return rows
        End If
        Dim childWbs As New Dictionary(Of Long, List(Of P6Wbs))
        Dim rootWbs As New List(Of P6Wbs)
        ' A node whose parent is not in the table, including one with parent 0, becomes a root.
        For Each w As P6Wbs In p.WbsItems.Values
            If p.WbsItems.ContainsKey(w.ParentObjectId) Then
                If Not childWbs.ContainsKey(w.ParentObjectId) Then childWbs(w.ParentObjectId) = New List(Of P6Wbs)
                childWbs(w.ParentObjectId).Add(w)
            Else
                rootWbs.Add(w)
            End If
        Next w
        Dim actsByWbs As New Dictionary(Of Long, List(Of P6Activity))
        Dim noWbsActs As New List(Of P6Activity)
        For Each act As P6Activity In p.Activities
            ' Activities failing the filter are dropped here, before WBS marking, so branches
            ' holding only filtered-out activities disappear.
            If Not P6ActivityPassesFilter(p, act, conds) Then Continue For
            If p.WbsItems.ContainsKey(act.WbsObjectId) Then
                If Not actsByWbs.ContainsKey(act.WbsObjectId) Then actsByWbs(act.WbsObjectId) = New List(Of P6Activity)
                actsByWbs(act.WbsObjectId).Add(act)
            Else
                noWbsActs.Add(act)
            End If
        Next act
        Dim hasAct As New HashSet(Of Long)
        ' Marks each WBS node holding filtered activities, together with all its ancestors. The
        ' climb stops at a node already marked, since its ancestors are marked too.
        For Each kv As KeyValuePair(Of Long, List(Of P6Activity)) In actsByWbs
            Dim cur As Long = kv.Key
            Do While p.WbsItems.ContainsKey(cur) AndAlso Not hasAct.Contains(cur)
                hasAct.Add(cur)
                cur = p.WbsItems(cur).ParentObjectId
            Loop
        Next kv

        ' Projects are visited in file order, and a project without filtered WBS content or
        ' WBS-less activities gets no group row.
        If p.SelectedProjectObjectIds.Count > 1 Then
            ' Only emit a project group when it has something to show.
            For Each pi As P6ProjectInfo In p.Projects
                If Not p.SelectedProjectObjectIds.Contains(pi.ObjectId) Then Continue For
                Dim projWbs As New List(Of P6Wbs)
                For Each w As P6Wbs In rootWbs
                    If w.ProjectObjectId = pi.ObjectId Then projWbs.Add(w)
                Next w
                Dim projActs As New List(Of P6Activity)
                For Each a As P6Activity In noWbsActs
                    If a.ProjectObjectId = pi.ObjectId Then projActs.Add(a)
                Next a
                Dim hasFilteredContent As Boolean = projActs.Count > 0
                For Each w As P6Wbs In projWbs
                    If hasAct.Contains(w.ObjectId) Then hasFilteredContent = True : Exit For
                Next w
                If Not hasFilteredContent Then Continue For

                ' The project group is a P6Wbs built on the fly from the project's ObjectId, Id
                ' and name; it is not added to WbsItems.
                Dim projGrp As New P6Wbs With {.ObjectId = pi.ObjectId, .ParentObjectId = 0, _
                    .Code = pi.Id, .Name = pi.Name, .ProjectObjectId = pi.ObjectId}
                Dim projRow As New P6OutlineRow With {.IsWbs = True, .Wbs = projGrp, .Level = 1}
                rows.Add(projRow)
                For Each w As P6Wbs In SortP6Wbs(projWbs)
                    ' WBS groups sit at level 2 under the project row, followed by the project's
                    ' activities that have no WBS.
                    MergeP6Span(projRow, EmitP6Wbs(w, 2, rows, childWbs, actsByWbs, hasAct))
                Next w
                For Each a As P6Activity In projActs
                    Dim row As New P6OutlineRow With {.IsWbs = False, .Act = a, .Level = 2}
                    Dim sT As Date, fT As Date
                    If P6RowBestStart(a, sT) Then row.SpanStart = sT : row.HasSpanStart = True
                    If P6RowBestFinish(a, fT) Then row.SpanFinish = fT : row.HasSpanFinish = True
                    rows.Add(row)
                    MergeP6Span(projRow, row)
                Next a
            Next pi
            Return rows
        End If

        ' With one project or none selected, root WBS groups come first at level 1, followed by
        ' the activities that have no WBS.
        For Each w As P6Wbs In SortP6Wbs(rootWbs)
            EmitP6Wbs(w, 1, rows, childWbs, actsByWbs, hasAct)
        Next w
        For Each act As P6Activity In noWbsActs
            rows.Add(New P6OutlineRow With {.IsWbs = False, .Act = act, .Level = 1})
        Next act
        Return rows
    End Function

    ' The validation dump of the P6 fields and values
    Private Function FmtD(ByVal has As Boolean, ByVal dt As Date) As String
        ' A missing date prints as "-", so the dump's columns still show that the date was absent.
        If Not has Then Return "-"
        Return Format(dt, "dd MMM yy")
    End Function

    ''' <summary>
    ''' Prints at most two decimals and drops trailing zeros: 12.5 gives "12.5" and 3 gives "3".
    ''' </summary>
    Private Function N2(ByVal d As Double) As String
        Return Format(d, "0.##")
    End Function

    ''' <summary>
    ''' p must not be Nothing. The dump lists counts, code types with their value counts, UDF types,
    ''' the first maxActivities activities in detail, unresolved assignments, an earned-value
    ''' rollup, the field list and sample values for three activities.
    ''' </summary>
    Public Function P6ValidationReport(ByVal p As P6Project, Optional ByVal maxActivities As Integer = 40) As String
        Dim s As New StringBuilder
        s.AppendLine("P6 PMXML validation dump")
        s.AppendLine("========================")
        s.AppendLine("Project: " & p.ProjectName & "   (Id " & p.ProjectId & ")")
        s.AppendLine("Activities: " & p.Activities.Count & "   Code types: " & p.CodeTypeNames.Count & _
                     "   Code values: " & p.CodeValues.Count & "   UDF types: " & p.UdfTypes.Count & _
                     "   Resources: " & p.Resources.Count & "   WBS: " & p.WbsItems.Count & _
                     "   Relationships: " & p.RelationshipCount)

        s.AppendLine()
        s.AppendLine("Activity code types (each becomes a P6 field-list entry):")
        For Each kv As KeyValuePair(Of Long, String) In p.CodeTypeNames
            Dim nValues As Integer = 0
            ' Counting rescans every code value for each type.
            For Each cv As P6CodeValue In p.CodeValues.Values
                If cv.CodeTypeObjectId = kv.Key Then nValues += 1
            Next cv
            s.AppendLine("  [" & kv.Key & "] " & kv.Value & "   (" & nValues & " values)")
        Next kv

        s.AppendLine()
        s.AppendLine("UDF types:")
        For Each u As P6UdfType In p.UdfTypes.Values
            s.AppendLine("  [" & u.ObjectId & "] " & u.Title & "   type=" & u.DataType & "  subject=" & u.SubjectArea)
        Next u

        s.AppendLine()
        s.AppendLine("Activities (first " & Math.Min(maxActivities, p.Activities.Count) & " of " & p.Activities.Count & "):")
        s.AppendLine(New String("-"c, 70))
        Dim shown As Integer = 0
        For Each act As P6Activity In p.Activities
            If shown >= maxActivities Then Exit For
            shown += 1
            s.AppendLine("[" & act.ObjectId & "] " & act.Id & "  " & act.Name & "   (" & act.Status & ", " & act.Type & ")")
            s.AppendLine("   Dates: plnd " & FmtD(act.HasPlannedStart, act.PlannedStart) & " .. " & FmtD(act.HasPlannedFinish, act.PlannedFinish) & _
                         "  |  sched " & FmtD(act.HasStart, act.StartDate) & " .. " & FmtD(act.HasFinish, act.FinishDate))
            s.AppendLine("          actual " & FmtD(act.HasActualStart, act.ActualStart) & " .. " & FmtD(act.HasActualFinish, act.ActualFinish) & _
                         "  |  remEarly " & FmtD(act.HasRemEarlyStart, act.RemainingEarlyStart) & " .. " & FmtD(act.HasRemEarlyFinish, act.RemainingEarlyFinish))
            s.AppendLine("   %: type=" & act.PercentCompleteType & " -> " & N2(act.PercentComplete) & _
                         "   (dur=" & N2(act.DurationPercent) & " units=" & N2(act.UnitsPercent) & " phys=" & N2(act.PhysicalPercent) & ")")
            ' Durations print as stored, before the 8-hour day conversion that P6Days applies
            ' elsewhere.
            s.AppendLine("   Dur(h): plnd=" & N2(act.PlannedDuration) & " rem=" & N2(act.RemainingDuration) & " act=" & N2(act.ActualDuration) & " atComp=" & N2(act.AtCompletionDuration))
            s.AppendLine("   Cost: plnd=" & N2(act.PlannedCost) & " act=" & N2(act.ActualCost) & " rem=" & N2(act.RemainingCost) & " atComp=" & N2(act.AtCompletionCost))
            Dim wbsTxt As String = ""
            If p.WbsItems.ContainsKey(act.WbsObjectId) Then wbsTxt = p.WbsItems(act.WbsObjectId).Code & "  " & p.WbsItems(act.WbsObjectId).Name
            s.AppendLine("   WBS: " & wbsTxt)
            If act.Codes.Count > 0 Then
                Dim cdParts As New List(Of String)
                For Each cd As P6CodeAssignment In act.Codes
                    Dim cdTypeName As String = ""
                    Dim v As String = ResolveCode(p, cd, cdTypeName)
                    cdParts.Add(IIf(Len(cdTypeName) > 0, cdTypeName, "?") & "=" & v)
                Next cd
                s.AppendLine("   Codes: " & String.Join("   ", cdParts.ToArray()))
            End If
            If act.Udfs.Count > 0 Then
                Dim udfParts As New List(Of String)
                For Each gu As P6UdfAssignment In act.Udfs
                    Dim tnm As String = "?type#" & gu.TypeObjectId
                    If p.UdfTypes.ContainsKey(gu.TypeObjectId) Then tnm = p.UdfTypes(gu.TypeObjectId).Title
                    udfParts.Add(tnm & "=" & gu.Value)
                Next gu
                s.AppendLine("   UDFs: " & String.Join("   ", udfParts.ToArray()))
            End If
            ' Predecessors print as ObjectIds, not activity Ids.
            If act.PredecessorObjectIds.Count > 0 Then s.AppendLine("   Preds: " & act.PredecessorObjectIds.Count & " [" & String.Join(",", act.PredecessorObjectIds) & "]")
        Next act

        ' Assignments that reference a code value or UDF type not found in the file.
        Dim unresCode As Integer = 0, unresUdf As Integer = 0
        ' Counts assignments whose id is absent from the code value or UDF type tables; such
        ' assignments show as ?value# or ?type# text elsewhere.
        For Each act As P6Activity In p.Activities
            For Each cd As P6CodeAssignment In act.Codes
                If Not p.CodeValues.ContainsKey(cd.ValueObjectId) Then unresCode += 1
            Next cd
            For Each gu As P6UdfAssignment In act.Udfs
                If Not p.UdfTypes.ContainsKey(gu.TypeObjectId) Then unresUdf += 1
            Next gu
        Next act
        s.AppendLine()
        s.AppendLine("Validation checks:")
        s.AppendLine("  Unresolved code assignments (ValueObjectId not found): " & unresCode)
        s.AppendLine("  Unresolved UDF assignments (TypeObjectId not found):   " & unresUdf)
        If p.ExcludedDatelessCount > 0 Then s.AppendLine("  Date-less activities excluded (no start/finish of any kind): " & p.ExcludedDatelessCount)

        ' Earned-value totals across the working activities.
        Dim tBcwp As Double = 0, tBcws As Double = 0, tAcwp As Double = 0
        ' Sums over the working activities, so the rollup follows the current project selection.
        For Each a As P6Activity In p.Activities
            tBcwp += a.Bcwp : tBcws += a.Bcws : tAcwp += a.Acwp
        Next a
        s.AppendLine()
        ' CPI and SPI print "-" when their divisor is zero.
        s.AppendLine("Project EV rollup: BCWP=" & Format(tBcwp, "0.00") & "  BCWS=" & Format(tBcws, "0.00") & "  ACWP=" & Format(tAcwp, "0.00") & _
                     "  CPI=" & IIf(tAcwp > 0, Format(tBcwp / tAcwp, "0.00"), "-") & "  SPI=" & IIf(tBcws > 0, Format(tBcwp / tBcws, "0.00"), "-"))
        ' The field list, built from what the activities carry.
        Dim fieldList As List(Of String) = P6FieldNames(p)
        s.AppendLine()
        s.AppendLine("P6 field list (" & fieldList.Count & " fields, built from what this file contains):")
        s.AppendLine("  " & String.Join("  |  ", fieldList.ToArray()))

        ' Sample values through GetP6TaskValue.
        s.AppendLine()
        s.AppendLine("Field values via GetP6TaskValue (first 3 activities):")
        Dim shown2 As Integer = 0
        For Each act As P6Activity In p.Activities
            If shown2 >= 3 Then Exit For
            shown2 += 1
            s.AppendLine("  [" & act.ObjectId & "] " & act.Id & "  " & act.Name)
            ' Values come through the same GetP6TaskValue as the rest of the program, so the dump
            ' shows exactly what each heading resolves to.
            For Each fldName As String In fieldList
                s.AppendLine("      " & fldName.PadRight(24) & " = " & GetP6TaskValue(p, act, fldName))
            Next fldName
        Next act

        Return s.ToString()
    End Function

    Public Function P6ReportFromRegistry() As String
        ' Returns a message in every case rather than throwing, and checks that the file exists
        ' before any parsing.
        Dim path As String = Getregistrysetting("P6XMLFileName", "")
        If Len(Trim(path)) = 0 Then Return "No P6 file set. Put the PMXML path in the registry value 'P6XMLFileName'."
        If Not File.Exists(path) Then Return "The P6 file in registry 'P6XMLFileName' was not found:" & vbCrLf & path
        Dim dumpPath As String = P6ReportToFile(path)
        If Len(dumpPath) = 0 Then Return "The P6 file could not be parsed: " & path
        Return "P6 validation dump written and opened:" & vbCrLf & dumpPath
    End Function

    '  Write the validation dump to a file and open it.
    Public Function P6ReportToFile(ByVal path As String) As String
        Dim outPath As String = ""
        Try
            ' ReadP6Xml reports a wrong root through LoadError rather than throwing, so such a
            ' file still yields a dump.
            Dim p As P6Project = ReadP6Xml(path)
            Dim folder As String = IO.Path.GetDirectoryName(path)
            ' The dump goes next to the source file, or to the temp folder when that folder is
            ' missing. The timestamped name keeps repeated runs from overwriting each other.
            If Len(folder) = 0 OrElse Not Directory.Exists(folder) Then folder = IO.Path.GetTempPath()
            Dim baseName As String = IO.Path.GetFileNameWithoutExtension(path)
            outPath = IO.Path.Combine(folder, baseName & "-P6DUMP-" & Format(Now, "yyyyMMdd-HHmmss") & ".txt")
            File.WriteAllText(outPath, P6ValidationReport(p, 40))
            Try
                ' Failure to open the written file is ignored, and the path is still returned.
                Process.Start(outPath)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Try
                ' On any failure, the exception text goes to P6DUMP-error.txt in the temp folder
                ' and that path is returned. If even that fails, the returned path is whatever was
                ' last assigned.
                outPath = IO.Path.Combine(IO.Path.GetTempPath(), "P6DUMP-error.txt")
                File.WriteAllText(outPath, "P6 import test failed:" & vbCrLf & vbCrLf & ex.ToString())
                Process.Start(outPath)
            Catch ex2 As Exception
            End Try
        End Try
        Return outPath
    End Function

#Region " P6 object classes "

    ''' <summary>
    ''' Keyed by this ObjectId in P6Project.CodeValues.
    ''' </summary>
    Public Class P6CodeValue
        Public ObjectId As Long
        Public CodeTypeObjectId As Long
        Public CodeValue As String = ""
        Public Description As String = ""
        ''' <summary>
        ''' Orders a type's values in P6CodesForField, ahead of the value text.
        ''' </summary>
        Public SequenceNumber As Long
    End Class

    ''' <summary>
    ''' Keyed by this ObjectId in P6Project.UdfTypes.
    ''' </summary>
    Public Class P6UdfType
        Public ObjectId As Long
        ''' <summary>
        ''' Title is both the field heading and the name that GetP6TaskValue matches after P6Norm.
        ''' </summary>
        Public Title As String = ""
        ''' <summary>
        ''' Decides whether P6ValueSetFieldNames offers the type as numeric.
        ''' </summary>
        Public DataType As String = ""
        Public SubjectArea As String = ""
    End Class

    '  A WBS node.
    Public Class P6Wbs
        Public ObjectId As Long
        ''' <summary>
        ''' A value of 0, or one naming a node not in WbsItems, makes this node a root of the
        ''' outline.
        ''' </summary>
        Public ParentObjectId As Long
        ''' <summary>
        ''' Orders sibling nodes in the outline, with ties broken by Code.
        ''' </summary>
        Public SequenceNumber As Long
        Public ProjectObjectId As Long
        Public Code As String = ""
        Public Name As String = ""
        Public Udfs As New List(Of P6UdfAssignment)
    End Class

    '   One row of the outline: a WBS group or an activity, with its date span.
    Public Class P6OutlineRow
        ''' <summary>
        ''' True rows use Wbs and leave Act as Nothing; activity rows do the reverse.
        ''' </summary>
        Public IsWbs As Boolean
        Public Wbs As P6Wbs
        Public Act As P6Activity
        ''' <summary>
        ''' Top-level rows have level 1, and each nesting step adds one.
        ''' </summary>
        Public Level As Integer
        Public SpanStart As Date
        Public SpanFinish As Date
        ''' <summary>
        ''' Span dates are meaningful only when their Has flag is True; group spans are widened from
        ''' their children by MergeP6Span.
        ''' </summary>
        Public HasSpanStart As Boolean
        Public HasSpanFinish As Boolean
    End Class

    Public Class P6CodeAssignment
        ''' <summary>
        ''' Points at a P6CodeValue by its ObjectId; an id missing from CodeValues resolves to
        ''' "?value#" text.
        ''' </summary>
        Public ValueObjectId As Long
    End Class

    ' A file relationship.
    Public Class P6Relationship
        Public PredecessorObjectId As Long
        Public SuccessorObjectId As Long
        ''' <summary>
        ''' Read through DVal, so a missing lag is 0.
        ''' </summary>
        Public LagHours As Double
        Public Type As String = ""       ' e.g. FF
    End Class

    Public Class P6UdfAssignment
        Public TypeObjectId As Long
        ''' <summary>
        ''' Raw text of the UDF element's first child other than TypeObjectId.
        ''' </summary>
        Public Value As String = ""
    End Class

    ''' <summary>
    ''' Each Date field is paired with a Has flag because a Date cannot be empty; readers test the
    ''' flag before using the date.
    ''' </summary>
    Public Class P6Activity
        Public ObjectId As Long
        Public Id As String = ""
        Public Guid As String = ""
        Public Name As String = ""
        Public Status As String = ""
        Public Type As String = ""
        Public WbsObjectId As Long
        Public PlannedStart As Date : Public PlannedFinish As Date
        Public StartDate As Date : Public FinishDate As Date
        Public ActualStart As Date : Public ActualFinish As Date
        Public RemainingEarlyStart As Date : Public RemainingEarlyFinish As Date
        Public HasPlannedStart As Boolean : Public HasPlannedFinish As Boolean
        Public HasStart As Boolean : Public HasFinish As Boolean
        Public HasActualStart As Boolean : Public HasActualFinish As Boolean
        Public HasRemEarlyStart As Boolean : Public HasRemEarlyFinish As Boolean
        Public PrimaryConstraintType As String = ""
        Public PrimaryConstraintDate As Date
        Public HasPrimaryConstraintDate As Boolean
        Public RemainingLateStart As Date
        Public RemainingLateFinish As Date
        Public HasRemLateStart As Boolean
        Public HasRemLateFinish As Boolean
        Public PrimaryResourceObjectId As Long
        ''' <summary>
        ''' True for a primary resource or for any assignment row, even one without a resource id.
        ''' </summary>
        Public HasResource As Boolean
        ''' <summary>
        ''' Distinct resource ObjectIds from the assignments, in file order.
        ''' </summary>
        Public ResourceObjectIds As New List(Of Long)
        ''' <summary>
        ''' True when this activity is the predecessor in at least one kept relationship.
        ''' </summary>
        Public HasSuccessor As Boolean
        Public ProjectObjectId As Long       ' owning project (WBS/selection scope)
        Public BaselineStart As Date
        Public BaselineFinish As Date
        Public HasBaselineStart As Boolean : Public HasBaselineFinish As Boolean
        Public BaselineCost As Double
        Public HasBaselineCost As Boolean
        Public PercentCompleteType As String = ""
        ''' <summary>
        ''' Handled as a fraction, which display code multiplies by 100.
        ''' </summary>
        Public PercentComplete As Double
        Public DurationPercent As Double
        Public UnitsPercent As Double
        Public PhysicalPercent As Double
        Public TotalFloat As Double
        ''' <summary>
        ''' TotalFloat has meaning only when this is True, since a missing value reads as 0.
        ''' </summary>
        Public HasTotalFloat As Boolean
        Public PlannedDuration As Double : Public RemainingDuration As Double
        Public ActualDuration As Double : Public AtCompletionDuration As Double
        Public PlannedCost As Double : Public ActualCost As Double
        Public RemainingCost As Double : Public AtCompletionCost As Double
        ''' <summary>
        ''' True only when BCWP, BCWS or ACWP is nonzero; the earned-value fields show blank
        ''' otherwise.
        ''' </summary>
        Public HasEv As Boolean
        Public Bcwp As Double : Public Bcws As Double : Public Acwp As Double
        Public Codes As New List(Of P6CodeAssignment)
        Public Udfs As New List(Of P6UdfAssignment)
        ''' <summary>
        ''' ObjectIds of the predecessor activities, one entry per kept relationship.
        ''' </summary>
        Public PredecessorObjectIds As New List(Of Long)
    End Class

    ' One period of an earned-value series, with incremental and cumulative values.
    Public Class P6EvPeriod
        Public EndDate As Date
        ''' <summary>
        ''' 0 when the financial period had no usable start date.
        ''' </summary>
        Public LengthDays As Integer
        ''' <summary>
        ''' Inc values belong to this period alone, while Cum values are running sums from the first
        ''' period in date order.
        ''' </summary>
        Public IncBcwp As Double
        Public IncBcws As Double
        Public IncAcwp As Double
        Public CumBcwp As Double
        Public CumBcws As Double
        Public CumAcwp As Double
    End Class

    '  A parsed P6 file.
    Public Class P6Project
        ''' <summary>
        ''' Empty on success; otherwise it holds the message from LoadP6Root, and the rest of the
        ''' object stays empty.
        ''' </summary>
        Public LoadError As String = ""
        ''' <summary>
        ''' The working earned-value series: the whole-file series until a project selection
        ''' replaces it.
        ''' </summary>
        Public EvPeriods As New List(Of P6EvPeriod)
        ''' <summary>
        ''' Number of live activities left out because they carry no start or finish of any kind.
        ''' </summary>
        Public ExcludedDatelessCount As Integer
        Public DataDate As Date
        Public HasDataDate As Boolean
        Public ProjectName As String = ""
        Public ProjectId As String = ""
        ''' <summary>
        ''' The working set: the selected projects' activities, or AllActivities when nothing is
        ''' selected.
        ''' </summary>
        Public Activities As New List(Of P6Activity)
        ''' <summary>
        ''' Every dated live activity on the file, whatever the selection.
        ''' </summary>
        Public AllActivities As New List(Of P6Activity)
        Public CodeTypeNames As New Dictionary(Of Long, String)
        Public CodeValues As New Dictionary(Of Long, P6CodeValue)
        Public UdfTypes As New Dictionary(Of Long, P6UdfType)
        Public Resources As New Dictionary(Of Long, String)
        Public WbsItems As New Dictionary(Of Long, P6Wbs)
        ''' <summary>
        ''' Counts every live Relationship element, including those dropped from Relationships for a
        ''' missing end.
        ''' </summary>
        Public RelationshipCount As Integer
        Public Relationships As New List(Of P6Relationship)
        Public HasBaseline As Boolean
        ' Project file Data for single or multi-project files
        Public Projects As New List(Of P6ProjectInfo)
        ''' <summary>
        ''' Per-project earned-value series keyed by project ObjectId, merged by
        ''' ApplyProjectSelectionSet.
        ''' </summary>
        Public EvPeriodsByProject As New Dictionary(Of Long, List(Of P6EvPeriod))
        ''' <summary>
        ''' The first selected project in file order.
        ''' </summary>
        Public SelectedProjectObjectId As Long
        ''' <summary>
        ''' Empty until a selection is applied; more than one entry switches names, Ids and the
        ''' outline to multi-project form.
        ''' </summary>
        Public SelectedProjectObjectIds As New List(Of Long)
        ''' <summary>
        ''' The source file name without extension, used as the title when several projects are
        ''' selected.
        ''' </summary>
        Public SourceFileTitle As String = ""
    End Class

    ' identifying data for one project in a project file
    Public Class P6ProjectInfo
        Public ObjectId As Long
        Public Id As String = ""
        Public Name As String = ""
        Public HasDataDate As Boolean
        Public DataDate As Date
        ''' <summary>
        ''' Joins Id and name with spaces and trims, so a project without an Id shows its name
        ''' alone.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Trim(Id & "   " & Name)
        End Function
    End Class

    '  One activity of a baseline project
    Public Class P6BaselineActivity
        ''' <summary>
        ''' A Has flag is False when neither the planned date nor the plain date could be parsed.
        ''' </summary>
        Public HasStart As Boolean, HasFinish As Boolean
        Public StartDate As Date, FinishDate As Date
        ''' <summary>
        ''' The sum of labor and nonlabor at-completion cost; 0 counts as no baseline cost.
        ''' </summary>
        Public Cost As Double
    End Class

    '  One filter condition: a field and the values it may match (case-insensitive).
    Public Class P6FilterCondition
        ''' <summary>
        ''' Matched against GetP6TaskValue by P6Norm, so any spelling of a field name works.
        ''' </summary>
        Public Field As String = ""
        ''' <summary>
        ''' Any one value matching is enough; an empty list makes the condition skipped.
        ''' </summary>
        Public Values As New System.Collections.Generic.List(Of String)
    End Class

#End Region

End Module

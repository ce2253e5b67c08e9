' Stand-in (see MSProject.vb): the Task members that Project works out from other tasks and from the
' assignments: outline parent and children, links, assignments and values over time.
Partial Public Class Task
''' <summary>The nearest task above this one with a lower outline level.</summary>
    Friend ReadOnly Property ParentTask As Task
        Get
            If Owner Is Nothing Then Return Nothing
            For j As Integer = Owner.AllTasks.IndexOf(Me) - 1 To 0 Step -1
                If CInt(Owner.AllTasks(j).OutlineLevel) < CInt(OutlineLevel) Then Return Owner.AllTasks(j)
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>The project the task belongs to.</summary>
    Public ReadOnly Property Parent As Object
        Get
            Return Owner
        End Get
    End Property

    Public ReadOnly Property OutlineParent As Task
        Get
            If ParentTask Is Nothing AndAlso Owner IsNot Nothing AndAlso Me IsNot Owner.ProjectSummaryTask Then Return Owner.ProjectSummaryTask
            Return ParentTask
        End Get
    End Property

    Public ReadOnly Property OutlineChildren As Tasks
        Get
            If Me Is Owner.ProjectSummaryTask Then Return New Tasks(Owner.AllTasks.Where(Function(t) t.ParentTask Is Nothing))
            Return New Tasks(Owner.AllTasks.Where(Function(t) t.ParentTask Is Me))
        End Get
    End Property

    Public ReadOnly Property Assignments As Assignments
        Get
            Return New Assignments(Owner.AllAssignments.Where(Function(a) CInt(a.TaskUniqueID) = CInt(UniqueID)))
        End Get
    End Property

    ''' <summary>The links in which this task is predecessor or successor.</summary>
    Public ReadOnly Property TaskDependencies As TaskDependencies
        Get
            Return New TaskDependencies(Owner.Links.Where(Function(l) l.From Is Me OrElse l.To Is Me))
        End Get
    End Property

    Public ReadOnly Property SuccessorTasks As Tasks
        Get
            Return New Tasks(Owner.Links.Where(Function(l) l.From Is Me).Select(Function(l) l.To))
        End Get
    End Property

    Public ReadOnly Property PredecessorTasks As Tasks
        Get
            Return New Tasks(Owner.Links.Where(Function(l) l.To Is Me).Select(Function(l) l.From))
        End Get
    End Property

    ''' <summary>The task's values per period from StartDate to EndDate. Cost and BCWS spread the baseline cost
    ''' evenly over the baseline dates, BCWP that cost times the percent complete over the actual dates, ACWP the
    ''' actual cost over the actual dates. BCWS, BCWP and ACWP are cumulative, as the code reads them; a summary
    ''' task adds up its leaf tasks.</summary>
    Public Function TimeScaleData(StartDate As Object, EndDate As Object, Optional Type As Object = 1, Optional TimeScaleUnit As Object = 2, Optional Count As Object = 1) As TimeScaleValues
        Dim result As New TimeScaleValues
        Dim s As Date = CDate(StartDate), e As Date = CDate(EndDate)
        Dim leaves As List(Of Task) = If(CBool(Summary) OrElse Me Is Owner.ProjectSummaryTask, Owner.AllTasks.Where(Function(t) Not CBool(t.Summary)).ToList(), New List(Of Task) From {Me})
        Dim kind As Integer = CInt(Type)
        Dim cumulative As Boolean = kind <> PjTaskTimescaledData.pjTaskTimescaledCost
        Dim d As Date = s.Date
        While d <= e
            Dim nxt As Date
            Select Case CInt(TimeScaleUnit)
                Case PjTimescaleUnit.pjTimescaleDays : nxt = d.AddDays(1)
                Case PjTimescaleUnit.pjTimescaleWeeks : nxt = d.AddDays(7)
                Case PjTimescaleUnit.pjTimescaleQuarters : nxt = d.AddMonths(3)
                Case PjTimescaleUnit.pjTimescaleYears : nxt = d.AddYears(1)
                Case Else : nxt = d.AddMonths(1)
            End Select
            Dim total As Double = 0
            For Each t As Task In leaves
                total += t.ValueUpTo(kind, If(cumulative, Date.MinValue, d), nxt)
            Next
            result.Items.Add(New TimeScaleValue With {.StartDate = d, .EndDate = nxt, .Value = total})
            d = nxt
        End While
        Return result
    End Function

    ''' <summary>The part of one value that falls between two dates, spread evenly over the task's dates.</summary>
    Private Function ValueUpTo(kind As Integer, fromDate As Date, toDate As Date) As Double
        Dim amount As Double, s As Object, f As Object
        Select Case kind
            Case PjTaskTimescaledData.pjTaskTimescaledACWP
                amount = Val(ActualCost) : s = ActualStart : f = If(IsDate(ActualFinish), ActualFinish, Owner.StatusDate)
            Case PjTaskTimescaledData.pjTaskTimescaledBCWP
                amount = Val(BaselineCost) * Val(PercentComplete) / 100 : s = ActualStart : f = If(IsDate(ActualFinish), ActualFinish, Owner.StatusDate)
            Case Else
                amount = Val(BaselineCost) : s = BaselineStart : f = BaselineFinish
        End Select
        If amount = 0 OrElse Not IsDate(s) OrElse Not IsDate(f) Then Return 0
        Dim ds As Date = CDate(s), df As Date = CDate(f)
        If df <= ds Then Return If(ds >= fromDate AndAlso ds < toDate, amount, 0)
        Dim a As Date = If(fromDate > ds, fromDate, ds), b As Date = If(toDate < df, toDate, df)
        If b <= a Then Return 0
        Return amount * (b - a).TotalMinutes / (df - ds).TotalMinutes
    End Function
End Class

Partial Public Module MPCMainXml

    ' Populate one of the earned value graph's valuesets from a P6 project.
    ' 'vsName' is the valueset name. 'p' is the populated P6 project.

    Public Sub FillP6ValueSet(vsName As String, p As MPCP6Xml.P6Project, ObjMilestones As Object)

        If p Is Nothing Then Exit Sub
        Dim sTemp As String = MPCWizFns.FixedUpText(vsName)

        ' If the project carries period rows, use their cumulative values directly.
        ' Otherwise fall back to a spread derived from the raw schedule below.

        Dim bHasTs As Boolean = (Not p.EvPeriods Is Nothing AndAlso p.EvPeriods.Count > 0)
        ' Names not listed below keep False and take the spread route.
        Dim bCumValueSet As Boolean = False
        Select Case sTemp

            Case "bcws", "bcwp", "acwp", "cv", "sv", "cpi", "spi"

                ' These are taken from the period rows' cumulative values

                bCumValueSet = True


            Case "actualcost"

                ' Actual cost falls back to the spread when there are no period rows, unlike the
                ' names above.
                bCumValueSet = bHasTs

        End Select

        If bCumValueSet Then

            If bHasTs Then

                ' Fill the week grid with the period rows' cumulative values.

                For Each ev As MPCP6Xml.P6EvPeriod In MPCP6Xml.P6EvOnGrid(p, MPCP6Xml.P6EvAlignment(p),
                        MPCEarnedValueGraphs.P6WeekEndDay(ObjMilestones))

                    Dim rVs As Double
                    Dim bOk As Boolean = True
                    Select Case sTemp
                        Case "bcws"
                            rVs = ev.CumBcws
                        Case "bcwp"
                            rVs = ev.CumBcwp
                        Case "acwp", "actualcost"
                            rVs = ev.CumAcwp
                        Case "cv"
                            rVs = ev.CumBcwp - ev.CumAcwp
                        Case "sv"
                            rVs = ev.CumBcwp - ev.CumBcws
                        Case "cpi"
                            ' With a zero or negative denominator the ratio has no meaning, so
                            ' that date is skipped rather than given a zero.
                            If ev.CumAcwp > 0 Then rVs = ev.CumBcwp / ev.CumAcwp Else bOk = False
                        Case "spi"
                            If ev.CumBcws > 0 Then rVs = ev.CumBcwp / ev.CumBcws Else bOk = False
                    End Select

                    Dim sDate As String = ev.EndDate
                    If bOk Then MPCEarnedValueGraphs.Setcheckvaluesetvalue(vsName, sDate, rVs, Nothing, ObjMilestones)

                Next

            End If

            ' No period rows at all: the valueset is left unfilled here.

        Else

            ' With no period rows, derive a spread from the raw schedule: at each date,
            ' total each activity's amount times the fraction of its span on or before it.

            For Each dDate As DateTime In P6ValueSetDates(p, ObjMilestones)

                Dim rVs As Double = 0R

                For Each a As MPCP6Xml.P6Activity In p.Activities

                    Dim rAmt As Double = P6AmountForValueSet(p, a, vsName)
                    If rAmt = 0R Then Continue For

                    ' For example, an amount of 1000 over 1 Jan to 31 Jan (30 days) adds 500 at 16
                    ' Jan and the full 1000 from 31 Jan on.
                    rVs += rAmt * P6SpanFraction(a, dDate)

                Next

                Dim sTemp2 As String = CStr(dDate)
                MPCEarnedValueGraphs.Setcheckvaluesetvalue(vsName, sTemp2, rVs, Nothing, ObjMilestones)

            Next

        End If

    End Sub


    ' The dates for a P6 spaced valueset. Taken from the period rows if there are any,
    ' otherwise the month-end dates from the project's first scheduled month onwards.

    Private Function P6ValueSetDates(p As MPCP6Xml.P6Project, ObjMilestones As Object) As List(Of DateTime)

        Dim aDates As New List(Of DateTime)

        If Not p.EvPeriods Is Nothing AndAlso p.EvPeriods.Count > 0 Then
            For Each ev As MPCP6Xml.P6EvPeriod In MPCP6Xml.P6EvOnGrid(p,
                    MPCP6Xml.P6EvAlignment(p), MPCEarnedValueGraphs.P6WeekEndDay(ObjMilestones))
                aDates.Add(ev.EndDate)
            Next
            Return aDates
        End If

        ' Month-end dates from the project's first scheduled month to the last.

        Dim dFirst As DateTime = DateTime.MaxValue
        Dim dLast As DateTime = DateTime.MinValue
        For Each a As MPCP6Xml.P6Activity In p.Activities
            If a.HasStart AndAlso a.StartDate < dFirst Then dFirst = a.StartDate
            If a.HasFinish AndAlso a.FinishDate > dLast Then dLast = a.FinishDate
        Next
        ' This is true when no activity has a start or none has a finish, and it yields an empty
        ' list.
        If dFirst > dLast Then Return aDates

        ' The first date is the month-end of the earliest start, so a start on 14 Mar gives 31
        ' Mar.
        Dim dM As DateTime = New DateTime(dFirst.Year, dFirst.Month, 1)
        dM = dM.AddMonths(1)
        Dim dWeek As DateTime = dM.AddDays(-1)

        Do
            aDates.Add(dWeek)
            ' The last date is the first month-end on or after the latest finish. The cap of 600
            ' dates (50 years) ends the loop on far-out dates.
            If dWeek >= dLast OrElse aDates.Count > 600 Then Exit Do
            dM = New DateTime(dWeek.Year, dWeek.Month, 1)
            ' Going to the 1st of dWeek's month, adding two months and stepping back a day gives
            ' the next month-end. From 31 Jan this is 1 Mar minus one day, which is the last day
            ' of February in any year.
            dM = dM.AddMonths(2)
            dWeek = dM.AddDays(-1)
        Loop

        Return aDates

    End Function


    ' The fraction of an activity's span that falls before the given date.
    ' Finish-only activities step entirely at their Finish.

    Private Function P6SpanFraction(a As MPCP6Xml.P6Activity, d As DateTime) As Double

        Dim dStart As DateTime
        If a.HasStart Then
            dStart = a.StartDate
        ElseIf a.HasFinish Then
            dStart = a.FinishDate
        Else
            ' An activity with neither date adds nothing at any date.
            Return 0R
        End If

        Dim dFinish As DateTime
        If a.HasFinish Then dFinish = a.FinishDate Else dFinish = dStart

        If d < dStart Then Return 0R
        If d >= dFinish Then Return 1R

        Dim rSpan As Double = (dFinish - dStart).TotalDays
        If rSpan <= 0R Then Return 1R
        Return (d - dStart).TotalDays / rSpan

    End Function


    ' The value of an activity for a valueset as a Double.
    ' Zero if there is no value or it is not numeric.

    Private Function P6AmountForValueSet(p As MPCP6Xml.P6Project, a As MPCP6Xml.P6Activity, vsName As String) As Double

        Dim sVal As String = MPCP6Xml.GetP6TaskValue(p, a, vsName)
        If Len(Trim$(sVal)) = 0 Then Return 0R
        ' This lets "1,250" parse as 1250 and "40%" as 40.
        sVal = Replace(Replace(Trim$(sVal), "%", ""), ",", "")
        Dim d As Double
        If Double.TryParse(sVal, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then
            Return d
        End If
        Return 0R

    End Function

End Module

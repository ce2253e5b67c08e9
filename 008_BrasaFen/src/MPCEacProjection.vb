Public Module MPCEacProjection

    ' TimeScaleData types for the cumulative BCWS / BCWP / ACWP.
    Private Const TS_BCWS As Long = 12, TS_BCWP As Long = 11, TS_ACWP As Long = 120
    Private Const TS_NODATA As Double = -999000000000.0#
    ' Valueset names on the EAC cone chart.
    Private Const VS_PV As String = "PV", VS_EV As String = "EV", VS_AC As String = "AC"
    Private Const VS_EACOPT As String = "EACopt", VS_EACCPI As String = "EACcpi", VS_EACCOMP As String = "EACcomp"
    Private Const EacTemplateName As String = "eacprojectioncone(timephased)"
    ' Incremental CPI / SPI chart valuesets and template.
    Private Const VS_CPI As String = "CPI", VS_SPI As String = "SPI", VS_TARGET As String = "Target"
    Private Const VS_LOWERBAND As String = "LowerBand", VS_UPPERBAND As String = "UpperBand"
    Private Const PeriodIndexTemplateName As String = "incrementalcpispi(timephased)"
    ' TCPI-vs-CPI chart valuesets and template.
    Private Const VS_TCPI As String = "TCPI"
    Private Const CpiTcpiTemplateName As String = "tcpivscpi(timephased)"

    ' Timescale unit for TimeScaleData, from the valueset date alignment setting.
    Private Function AlignmentScale() As Long
        Dim tsu As Long
        ' Any setting other than the three named, blank included, takes the Case Else unit.
        Select Case LCase(Trim(MPCWizMain.GetValuesetalignmentSetting()))
            Case "daily"
                tsu = 4
            Case "weekly"
                tsu = 3
            Case "quarterly"
                tsu = 1
            Case Else
                tsu = 2
        End Select
        Return tsu
    End Function

    ' ---------------------------------------------------------------------------
    ' Incremental CPI / SPI helpers (BrasaFen).
    ' ---------------------------------------------------------------------------
    ' A single incremental period: the index (CPI or SPI) for the window ENDING at
    ' EndDate, derived from the increment of cumulative BCWP/ACWP/BCWS over that window.
    Public Class PeriodIndex
        Public EndDate As Date
        ''' <summary>
        ''' CPI and SPI hold 0 when not valid, and 0 is also a plottable value, so callers test
        ''' CpiValid and SpiValid before using them.
        ''' </summary>
        Public CPI As Double
        Public SPI As Double
        Public CpiValid As Boolean   ' true when the window had actuals (ACWP increment > 0)
        Public SpiValid As Boolean   ' true when the window had planned work (BCWS increment > 0)
    End Class

    ' Per-period index points from an assembled projection. For each dated period with
    ' actuals, the index is taken from the increments of the cumulative values since the
    ' previous such period, i.e. the incremental CPI = dBCWP/dACWP and SPI = dBCWP/dBCWS.
    ' The first period is measured from zero.
    Public Function PeriodIndices(p As EacProjection) As List(Of PeriodIndex)
        Dim lst As New List(Of PeriodIndex)
        Dim prevBCWP As Double = 0, prevACWP As Double = 0, prevBCWS As Double = 0
        For Each per As EacPeriod In p.Periods
            If per.ActualsThrough AndAlso per.HasEnd Then
                Dim dBCWP As Double = per.CumBCWP - prevBCWP
                Dim dACWP As Double = per.CumACWP - prevACWP
                Dim dBCWS As Double = per.CumBCWS - prevBCWS
                ' The previous values move only for included periods, so a period without an end
                ' date or actuals folds its increment into the next included one. Example:
                ' cumulative BCWP 100 then 250 and ACWP 120 then 270 give increments of 150 and
                ' 150, so CPI 1.00.
                prevBCWP = per.CumBCWP : prevACWP = per.CumACWP : prevBCWS = per.CumBCWS
                Dim pi As New PeriodIndex
                pi.EndDate = per.EndDate
                ' IIf evaluates both branches. Double division by zero gives Infinity or NaN
                ' rather than throwing, so the test only picks which result is stored.
                pi.CPI = IIf(dACWP > 0, dBCWP / dACWP, 0)
                pi.SPI = IIf(dBCWS > 0, dBCWP / dBCWS, 0)
                pi.CpiValid = (dACWP > 0)
                pi.SpiValid = (dBCWS > 0)
                lst.Add(pi)
            End If
        Next
        Return lst
    End Function

    ' ---------------------------------------------------------------------------
    ' TCPI-vs-CPI helpers (BrasaFen).
    ' ---------------------------------------------------------------------------
    ' A per-period TCPI-versus-CPI point from a projection's periods. TCPI is computed on
    ' demand from cumulative values: TCPI = (BAC - CumBCWP) / (BAC - CumACWP).
    Public Class CpiTcpiPoint
        Public EndDate As Date
        Public CPI As Double
        Public TCPI As Double
        Public CpiValid As Boolean   ' true when the period had cumulative actuals (CumACWP > 0)
        Public TcpiValid As Boolean  ' true when the BAC-based TCPI denominator is usable
    End Class

    ' Per-period CPI / TCPI points from an assembled projection. CPI at the period end is
    ' cumulative BCWP / cumulative ACWP; TCPI is recomputed from the current BAC and the
    ' period's cumulatives. Only dated periods with actuals are included.
    Public Function CpiTcpiSeries(p As EacProjection) As List(Of CpiTcpiPoint)
        Dim lst As New List(Of CpiTcpiPoint)
        For Each per As EacPeriod In p.Periods
            If per.ActualsThrough AndAlso per.HasEnd Then
                Dim pt As New CpiTcpiPoint
                pt.EndDate = per.EndDate
                pt.CpiValid = (per.CumACWP > 0)
                pt.CPI = IIf(pt.CpiValid, per.CumBCWP / per.CumACWP, 0)
                ' The projection's current BAC is used for every period; it is not timephased.
                Dim denom As Double = p.BAC - per.CumACWP
                ' Valid only while cumulative actuals are below a positive BAC. Example: BAC 1000,
                ' CumBCWP 400 and CumACWP 500 give 600/500 = 1.20. Once CumACWP reaches 1000, the
                ' period gets no TCPI point.
                pt.TcpiValid = (p.BAC > 0 AndAlso denom > 0)
                pt.TCPI = IIf(pt.TcpiValid, (p.BAC - per.CumBCWP) / denom, 0)
                lst.Add(pt)
            End If
        Next
        Return lst
    End Function

    Public Class EacPeriod
        Public EndDate As Date         ' period end (date)
        ''' <summary>
        ''' Periods without a real end date stay in the list, but every index and plotting loop
        ''' skips them.
        ''' </summary>
        Public HasEnd As Boolean
        Public CumBCWS As Double       ' cumulative planned value at period end
        Public CumBCWP As Double       ' cumulative earned value at period end
        Public CumACWP As Double       ' cumulative actual cost at period end
        Public ActualsThrough As Boolean  ' true for periods with actuals (EV/AC); false beyond status date (forecast PV only)
    End Class

    ' Earned-value results for the EAC projection cone, read from one project.
    Public Class EacProjection
        Public ProjectName As String = ""
        Public StatusDate As Date
        Public HasStatusDate As Boolean
        Public BAC As Double          ' baseline (budget) cost
        Public BCWS As Double         ' planned value to date
        Public BCWP As Double         ' earned value to date
        Public ACWP As Double         ' actual cost to date
        Public CPI As Double          ' BCWP / ACWP (cost performance)
        Public SPI As Double          ' BCWP / BCWS (schedule performance)
        Public TCPI As Double         ' (BAC - BCWP) / (BAC - ACWP)
        Public EacOptimistic As Double  ' ACWP + (BAC - BCWP)
        Public EacCPI As Double         ' BAC / CPI
        Public EacComposite As Double   ' ACWP + (BAC - BCWP) / (CPI * SPI)
        Public EacReported As Double    ' a provided EAC, if the file carries one
        Public HasReported As Boolean
        Public BaselineFinish As Date
        Public HasBaselineFinish As Boolean
        Public SpiAdjustedFinish As Date
        Public HasSpiFinish As Boolean
        Public Periods As New List(Of EacPeriod)
        Public Note As String = ""     ' explanatory message when no EVM data is available
        Public FromP6 As Boolean       ' data read from P6
        Public TimephasedBcwsSum As Double  ' final cumulative BCWS of the periods
        Public TimephasedBcwpSum As Double  ' final cumulative BCWP of the periods
        Public TimephasedAcwpSum As Double  ' final cumulative ACWP of the periods
        Public PeriodCount As Integer       ' number of periods loaded
    End Class

    ' ---------------------------------------------------------------------------
    ' Data extraction.
    ' ---------------------------------------------------------------------------
    ' Assemble the EAC projection from a P6 project. BAC is the sum of the activities'
    ' planned cost, the status date is the project data date, and the cumulative
    ' BCWS/BCWP/ACWP per period are laid on the period grid via MPCP6Xml.P6EvOnGrid.
    Public Function RunEacProjectionP6(p As MPCP6Xml.P6Project, Optional ObjMilestones As Object = Nothing) As EacProjection
        Dim proj As New EacProjection
        If p Is Nothing Then Return proj
        proj.ProjectName = p.ProjectName

        ' BAC (total planned budget): sum of PlannedCost over all activities.
        Dim bac As Double = 0
        Dim latestFinish As Date = Date.MinValue
        For Each a As MPCP6Xml.P6Activity In p.Activities
            bac += a.PlannedCost
            ' The latest of Finish and PlannedFinish across all activities becomes the baseline
            ' finish. No SPI-adjusted finish is made for P6, so the EAC fan ends at this date.
            If a.HasFinish AndAlso a.FinishDate > latestFinish Then latestFinish = a.FinishDate
            If a.HasPlannedFinish AndAlso a.PlannedFinish > latestFinish Then latestFinish = a.PlannedFinish
        Next
        proj.BAC = bac

        ' Status date = the project data date.
        If p.HasDataDate Then
            ' Without a data date, StatusDate stays Date.MinValue, which GridDate snaps to the
            ' first period end.
            proj.StatusDate = p.DataDate
            proj.HasStatusDate = True
        End If

        ' Baseline finish: the latest activity Finish / PlannedFinish in the file.
        If latestFinish > Date.MinValue Then
            proj.BaselineFinish = latestFinish
            proj.HasBaselineFinish = True
        End If

        ' Mark the projection as read from P6.
        proj.FromP6 = True

        ' Cumulative BCWS / BCWP / ACWP down the time-phased periods.
        For Each per As MPCP6Xml.P6EvPeriod In MPCP6Xml.P6EvOnGrid(p, MPCP6Xml.P6EvAlignment(p), MPCEarnedValueGraphs.P6WeekEndDay(ObjMilestones))
            Dim e As New EacPeriod
            e.EndDate = per.EndDate : e.HasEnd = True
            e.CumBCWS = per.CumBcws
            e.CumBCWP = per.CumBcwp
            e.CumACWP = per.CumAcwp
            ' Every P6 period is marked as having actuals. EV and AC are therefore drawn over the
            ' whole grid, and the PV freeze in PutOutEacCone does not apply.
            e.ActualsThrough = True
            proj.Periods.Add(e)
        Next
        proj.PeriodCount = proj.Periods.Count

        ' The final cumulative cost values.
        If proj.Periods.Count > 0 Then
            Dim last As EacPeriod = proj.Periods(proj.Periods.Count - 1)
            proj.BCWS = last.CumBCWS
            proj.BCWP = last.CumBCWP
            proj.ACWP = last.CumACWP
        End If
        proj.TimephasedBcwsSum = proj.BCWS
        proj.TimephasedBcwpSum = proj.BCWP
        proj.TimephasedAcwpSum = proj.ACWP

        ' Derived earned-value indices from those cumulative cost values.
        proj.CPI = If(proj.ACWP > 0, proj.BCWP / proj.ACWP, 0)
        proj.SPI = If(proj.BCWS > 0, proj.BCWP / proj.BCWS, 0)
        Dim denom As Double = proj.BAC - proj.ACWP
        ' Any nonzero denominator is accepted here, so ACWP above BAC gives a negative TCPI.
        ' CpiTcpiSeries drops such points instead.
        proj.TCPI = If(denom <> 0, (proj.BAC - proj.BCWP) / denom, 0)
        proj.EacOptimistic = proj.ACWP + (proj.BAC - proj.BCWP)
        proj.EacCPI = If(proj.CPI > 0, proj.BAC / proj.CPI, 0)
        proj.EacComposite = If(proj.CPI * proj.SPI > 0, proj.ACWP + (proj.BAC - proj.BCWP) / (proj.CPI * proj.SPI), 0)
        Return proj
    End Function

    Private Function SafeDouble(o As Object) As Double
        Try
            Return MPCWizMain.Smartstringtodouble(CStr(o))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Function TsCumulative(o As Object) As Double
        Dim s As String = ""
        Try
            s = CStr(o)
        Catch ex As Exception
        End Try
        ' Blank text and a parsed -1 both become TS_NODATA. Callers compare against it to keep the
        ' previous cumulative.
        If Len(Trim(s)) = 0 Then Return TS_NODATA
        Dim v As Double = MPCWizMain.Smartstringtodouble(s)
        If v = -1 Then Return TS_NODATA
        Return v
    End Function

    Private Function IsRealDate(o As Object) As Boolean
        Try
            If o Is Nothing Then Return False
            If Len(Trim(CStr(o))) = 0 Then Return False
            ' Dates in 1900 or earlier count as unset, as do values CDate cannot convert.
            Return CDate(o).Year > 1900
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' Variance at Completion = BAC - EAC. The actionable early-warning metric.
    Public Function Vac(proj As EacProjection, eac As Double) As Double
        ' A negative result means a forecast overrun. Example: BAC 1000 against EAC 1250 gives
        ' -250.
        Return proj.BAC - eac
    End Function

    ' Assemble the EAC projection from an MS Project: snapshot values from the project
    ' summary task AND the timephased cumulative BCWS/BCWP/ACWP per period.
    Public Function RunEacProjection(ObjProject As Microsoft.Office.Interop.MSProject.Project) As EacProjection
        Dim proj As New EacProjection
        MPCWizMain.FNname = "RunEacProjection"

        Try : proj.ProjectName = ObjProject.Name : Catch ex As Exception : End Try

        ' Status date = the project status date; today when no status date is set.
        Dim statusDate As Date = Now.Date
        Try
            If IsRealDate(ObjProject.StatusDate) Then
                statusDate = CDate(ObjProject.StatusDate)
                proj.HasStatusDate = True
            End If
        Catch ex As Exception
        End Try
        proj.StatusDate = statusDate

        ' --- Earned value: read off the project summary task (the summary fields
        ' reflect the whole project).
        Dim psum As Object = Nothing
        Try : psum = ObjProject.ProjectSummaryTask : Catch ex As Exception : End Try
        If psum Is Nothing Then
            proj.Note = "no project summary task; cannot read earned value"
            Return proj
        End If

        ' SafeDouble turns any conversion failure into 0. The >0 guards on CPI, SPI and the EACs
        ' then store 0 instead of dividing.
        proj.BCWS = SafeDouble(psum.BCWS)
        proj.BCWP = SafeDouble(psum.BCWP)
        proj.ACWP = SafeDouble(psum.ACWP)
        proj.BAC = SafeDouble(psum.BaselineCost)
        ' A zero or missing baseline cost falls back to the current Cost.
        If proj.BAC <= 0 Then proj.BAC = SafeDouble(psum.Cost)

        ' A reported EAC from the file, if one is carried.
        Try
            Dim eacRep As Double = SafeDouble(psum.EAC)
            If eacRep > 0 Then proj.EacReported = eacRep : proj.HasReported = True
        Catch ex As Exception
        End Try

        proj.CPI = IIf(proj.ACWP > 0, proj.BCWP / proj.ACWP, 0)
        proj.SPI = IIf(proj.BCWS > 0, proj.BCWP / proj.BCWS, 0)

        Dim varToGo As Double = proj.BAC - proj.BCWP
        Dim denom As Double = proj.BAC - proj.ACWP
        proj.TCPI = IIf(denom <> 0, varToGo / denom, 0)

        ' EAC methods.
        proj.EacOptimistic = proj.ACWP + varToGo
        proj.EacCPI = IIf(proj.CPI > 0, proj.BAC / proj.CPI, 0)
        Dim cs As Double = proj.CPI * proj.SPI
        ' Example: BAC 1000, BCWS 500, BCWP 400 and ACWP 500 give CPI 0.80 and SPI 0.80. That
        ' yields EacOptimistic 1100, EacCPI 1250 and EacComposite 500 + 600/0.64 = 1437.5.
        proj.EacComposite = IIf(cs > 0, proj.ACWP + varToGo / cs, 0)

        ' Baseline finish (falls back to Finish when there is no baseline finish) and the
        ' SPI-adjusted finish: the days s from the status date to the baseline finish
        ' become s/SPI.
        Try
            If IsRealDate(psum.BaselineFinish) Then
                proj.BaselineFinish = CDate(psum.BaselineFinish) : proj.HasBaselineFinish = True
            ElseIf IsRealDate(psum.Finish) Then
                proj.BaselineFinish = CDate(psum.Finish) : proj.HasBaselineFinish = True
            End If
        Catch ex As Exception
        End Try
        ' Only a baseline finish after a real status date is stretched. Example: 100 days ahead at
        ' SPI 0.80 becomes 125 days. The Now.Date fallback never produces an adjusted finish.
        If proj.HasBaselineFinish AndAlso proj.SPI > 0 AndAlso proj.HasStatusDate Then
            Dim s As Double = DateDiff(DateInterval.Day, statusDate, proj.BaselineFinish)
            If s > 0 Then proj.SpiAdjustedFinish = statusDate.AddDays(s / proj.SPI) : proj.HasSpiFinish = True
        End If

        ' --- Cumulative BCWS/BCWP/ACWP down the timephased periods, reading the
        ' three EV cumulative views over the project span in one call each.
        Try
            ' Start and Finish are passed as strings. Items are indexed from 1, and bp and ac are
            ' read at the same positions as bs.
            Dim t0 As String = psum.Start, t1 As String = psum.Finish
            Dim tsu As Long = AlignmentScale()
            Dim bs As Object = psum.TimeScaleData(t0, t1, TS_BCWS, tsu, 1)
            Dim bp As Object = psum.TimeScaleData(t0, t1, TS_BCWP, tsu, 1)
            Dim ac As Object = psum.TimeScaleData(t0, t1, TS_ACWP, tsu, 1)
            Dim nVal As Integer = MPCWizFns.SmarterC1INT(bs.Count)
            Dim runBcws As Double = 0, runBcwp As Double = 0, runAcwp As Double = 0
            For i As Integer = 1 To nVal
                Dim e As New EacPeriod
                Try
                    If IsRealDate(bs(i).EndDate) Then
                        e.EndDate = CDate(bs(i).EndDate) : e.HasEnd = True
                    End If
                Catch ex As Exception
                End Try
                Dim vs_ As Double = TsCumulative(bs(i).Value) : If vs_ <> TS_NODATA Then runBcws = vs_
                ' Only a period whose BCWP value is present counts as having actuals. A blank BCWP
                ' or ACWP keeps the previous cumulative, so a gap repeats the last figure rather
                ' than dropping to zero.
                Dim vp As Double = TsCumulative(bp(i).Value) : If vp <> TS_NODATA Then runBcwp = vp : e.ActualsThrough = True
                Dim va As Double = TsCumulative(ac(i).Value) : If va <> TS_NODATA Then runAcwp = va
                e.CumBCWS = runBcws : e.CumBCWP = runBcwp : e.CumACWP = runAcwp
                proj.Periods.Add(e)
            Next
            proj.TimephasedBcwsSum = runBcws : proj.TimephasedBcwpSum = runBcwp
            proj.TimephasedAcwpSum = runAcwp : proj.PeriodCount = nVal
        Catch ex As Exception
            ' On a failure, periods already added stay in the list, but the timephased sums and
            ' PeriodCount keep their defaults.
            MPCWizFns.Logerrormessage("E1", "RunEacProjection timephased")
        End Try

        ' This is checked against the summary-task snapshot, not the timephased periods.
        If proj.BCWS <= 0 AndAlso proj.BCWP <= 0 AndAlso proj.ACWP <= 0 Then
            proj.Note = "no earned value in this schedule (needs a baseline and actuals)"
        End If

        Return proj
    End Function

    ' ---------------------------------------------------------------------------
    ' Reporting - the projection cone on a BrasaFen chart, plus indications.
    ' ---------------------------------------------------------------------------
    Private Function Money(v As Double) As String
        ' This gives whole units with thousands separators. Example: 1234567.8 becomes
        ' "$1,234,568".
        Return "$" & Format(v, "#,##0")
    End Function

    ' Load a named mlr template from the BrasaFen msp folder and activate the chart.
    Public Sub LoadNamedTemplate(ObjMilestones As Object, templateName As String)
        Dim FullMLRfileName As String = ""
        Try
            Dim sysFolder As String = ""
            Try : sysFolder = ObjMilestones.GetMilestonesSystemFolder() : Catch ex As Exception : End Try
            ' A folder name shorter than two characters counts as unset. The path is joined with
            ' no separator, so the folder must end in a backslash.
            If Len(Trim(sysFolder)) < 2 Then sysFolder = MPCWizMain.Getregistrysetting("sysfolder", "")
            FullMLRfileName = Trim(sysFolder & "msp\" & templateName & ".mlr")
            ObjMilestones.activate()
            ObjMilestones.loadfile(FullMLRfileName)
        Catch ex As Exception
            MPCWizFns.Logerrormessage("E1", "LoadNamedTemplate")
            Try
                MsgBox("The template could not be loaded:" & vbCrLf & FullMLRfileName & vbCrLf & vbCrLf & ex.Message)
            Catch ex2 As Exception
            End Try
        End Try
    End Sub

    ' Clear the template's sample task lines (the title block stays), then set the given
    ' valuesets to 0 on a period grid spanning the chart's start..end dates at its
    ' valueset date alignment. When asked, reset the first three Y-axis groups.
    Private Sub ClearTemplateSample(ObjMilestones As Object, valuesets() As String, autoscale As Boolean)

        ' Delete every task line; title block stays.
        Try
            ObjMilestones.DeleteAllTaskLines()
        Catch ex As Exception
            MPCWizFns.Logerrormessage("E1", "ClearTemplateSample rows")
        End Try

        Try
            Dim t0 As String = "", t1 As String = "", align As String = ""
            Try
                t0 = CStr(ObjMilestones.GetStartDate()) & ""
                t1 = CStr(ObjMilestones.GetEndDate()) & ""
                align = LCase(Trim(CStr(ObjMilestones.GetValueSetDateAlignment()) & ""))
            Catch ex As Exception
            End Try
            ' With unreadable dates, or an end before the start, no zero values are set, although
            ' the task lines are already deleted.
            If IsDate(t0) AndAlso IsDate(t1) AndAlso CDate(t1) >= CDate(t0) Then
                ' Period end dates spanning the chart timeline at the alignment,
                ' capped at 4000 periods.
                Dim grid As New List(Of Date)
                Dim cur As Date = CDate(t0).Date, finish As Date = CDate(t1).Date
                Select Case align
                    Case "daily"
                        ' Every branch stops at 4000 dates, however long the chart span is.
                        Do While cur <= finish AndAlso grid.Count < 4000
                            grid.Add(cur)
                            cur = cur.AddDays(1)
                        Loop
                    Case "weekly"
                        ' This moves to the Saturday on or after the start. DayOfWeek runs from
                        ' Sunday = 0 to Saturday = 6, so a Wednesday (3) advances (6 - 3 + 7) Mod
                        ' 7 = 3 days and a Saturday advances 0.
                        cur = cur.AddDays((6 - CInt(cur.DayOfWeek) + 7) Mod 7)
                        Do While grid.Count < 4000
                            ' The date is added before the finish test, so the grid always ends on
                            ' the first period end at or past the finish. The daily branch instead
                            ' stops at the finish itself.
                            grid.Add(cur)
                            If cur >= finish Then Exit Do
                            cur = cur.AddDays(7)
                        Loop
                    ' Any alignment other than daily or weekly, quarterly included, gets month-end
                    ' dates.
                    Case Else
                        cur = New Date(cur.Year, cur.Month, Date.DaysInMonth(cur.Year, cur.Month))
                        Do While grid.Count < 4000
                            grid.Add(cur)
                            If cur >= finish Then Exit Do
                            Dim nxt As Date = cur.AddDays(1)
                            cur = New Date(nxt.Year, nxt.Month, Date.DaysInMonth(nxt.Year, nxt.Month))
                        Loop
                End Select
                ' The first valueset that takes a value becomes the lead; later dates
                ' are set on the lead first, then on the others.
                Dim line As String = ""
                ' Each Date is turned into a string in the current culture's format when it is
                ' passed to the chart.
                For Each d As String In grid
                    ' Once a lead exists, a date the lead rejects is skipped for every valueset.
                    If Len(line) > 0 Then
                        Try
                            ObjMilestones.SetGlobalValueSetValue(line, d, 0.0)
                        Catch ex As Exception
                            Continue For
                        End Try
                    End If
                    For Each vs As String In valuesets
                        If vs <> line Then
                            Try
                                ObjMilestones.SetGlobalValueSetValue(vs, d, 0.0)
                                If Len(line) < 1 Then line = vs
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            MPCWizFns.Logerrormessage("E1", "ClearTemplateSample values")
        End Try

        If autoscale Then
            For g As Integer = 1 To 3
                Try
                    ObjMilestones.setdatagraphproperty(g, "LowY", 0)
                    ObjMilestones.setdatagraphproperty(g, "IncY", 0)
                    ObjMilestones.setdatagraphproperty(g, "HighY", 0)
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

    ' For a projection read from P6, recompute the chart's date ranges and reset the
    ' given valuesets' dates and values.
    Private Sub LayOutP6ValueSets(p As EacProjection, ObjMilestones As Object, valuesets() As String)
        If p IsNot Nothing AndAlso p.FromP6 Then
            ' MS Project data leaves the chart's date ranges and valueset dates as loaded.
            MPCWizFns.RecomputeDateRanges(ObjMilestones)
            For Each vs As String In valuesets
                Try : ObjMilestones.resetvaluesetdatesandvalues(vs) : Catch ex As Exception : End Try
            Next
        End If
    End Sub

    ' Draw the incremental CPI / SPI against period ends on the BrasaFen chart.
    Public Sub PutOutPeriodIndices(p As EacProjection, ObjMilestones As Object)
        MPCWizMain.FNname = "PutOutPeriodIndices"
        LoadNamedTemplate(ObjMilestones, PeriodIndexTemplateName)

        ' CPI / SPI rows and sample end dates.
        ClearTemplateSample(ObjMilestones, {VS_CPI, VS_SPI, VS_TARGET, VS_LOWERBAND, VS_UPPERBAND}, False)

        ' Run the titles referencing the project name, the status date and the
        ' cumulative CPI / SPI.
        With ObjMilestones
            Try
                ' The subtitle shows the projection's cumulative CPI and SPI, not the incremental
                ' values plotted.
                .settitle1("Incremental CPI / SPI - " & p.ProjectName)
                .settitle2("Status " & Format(p.StatusDate, "dd MMM yyyy") & "     cumulative CPI " & Format(p.CPI, "0.00") & "   SPI " & Format(p.SPI, "0.00"))
            Catch ex As Exception
            End Try

            ' Align period ends to the project's valueset date alignment (daily /
            ' weekly / monthly) and lay the valuesets on that schedule.
            Try : .setvaluesetdatealignment(LCase(MPCWizMain.GetValuesetalignmentSetting())) : Catch ex As Exception : End Try
            LayOutP6ValueSets(p, ObjMilestones, {VS_CPI, VS_SPI, VS_TARGET, VS_LOWERBAND, VS_UPPERBAND})

            ' One index point per period; each index is set only where it is valid.
            For Each pi As PeriodIndex In PeriodIndices(p)
                Dim d As String = pi.EndDate & ""
                If pi.CpiValid Then
                    Try : MPCEarnedValueGraphs.Setcheckvaluesetvalue(VS_CPI, d, pi.CPI, Nothing, ObjMilestones) : Catch ex As Exception : End Try
                End If
                If pi.SpiValid Then
                    Try : MPCEarnedValueGraphs.Setcheckvaluesetvalue(VS_SPI, d, pi.SPI, Nothing, ObjMilestones) : Catch ex As Exception : End Try
                End If
                ' The target line and its lower / upper band on every period.
                Try
                    ' Target is 1.02 with bands 0.10 either side (0.92 to 1.12). They are written
                    ' on every period, whatever the validity flags, so the reference lines span
                    ' the whole series.
                    MPCEarnedValueGraphs.Setcheckvaluesetvalue(VS_TARGET, d, 1.02, Nothing, ObjMilestones)
                    MPCEarnedValueGraphs.Setcheckvaluesetvalue(VS_LOWERBAND, d, 0.92, Nothing, ObjMilestones)
                    MPCEarnedValueGraphs.Setcheckvaluesetvalue(VS_UPPERBAND, d, 1.12, Nothing, ObjMilestones)
                Catch ex As Exception : End Try
            Next

            ' CPI / SPI are period indices, not cumulative: plot each valueset as a
            ' plain line in its own colour.
            Try
                For Each nm As String In {VS_CPI, VS_SPI, VS_TARGET, VS_LOWERBAND, VS_UPPERBAND}
                    .setvaluesetproperty(nm, "Type", 1)
                    .setvaluesetproperty(nm, "Show", "GraphCumulativeOff")
                Next
                .setvaluesetproperty(VS_CPI, "LineColor", RGB(0, 0, 210))
                .setvaluesetproperty(VS_SPI, "LineColor", RGB(0, 150, 0))
                .setvaluesetproperty(VS_TARGET, "LineColor", RGB(120, 120, 120))
                .setvaluesetproperty(VS_LOWERBAND, "LineColor", RGB(190, 190, 190))
                .setvaluesetproperty(VS_UPPERBAND, "LineColor", RGB(190, 190, 190))
            Catch ex As Exception : End Try

            Try : .refresh() : Catch ex As Exception : End Try
        End With
    End Sub

    ' Draw TCPI versus CPI on the BrasaFen chart: blue CPI, red TCPI, and a gray
    ' Target line at 1. The title flags a divergence above 0.05.
    Public Sub PutOutCpiTcpi(p As EacProjection, ObjMilestones As Object)
        MPCWizMain.FNname = "PutOutCpiTcpi"
        LoadNamedTemplate(ObjMilestones, CpiTcpiTemplateName)

        ClearTemplateSample(ObjMilestones, {VS_CPI, VS_TCPI, VS_TARGET}, False)

        ' Example: CPI 0.80 and TCPI 1.20 give a divergence of 0.40, above 0.05, so the warning is
        ' appended. A negative gap never flags.
        Dim gap As Double = p.TCPI - p.CPI
        With ObjMilestones
            Try
                .settitle1("TCPI vs CPI - " & p.ProjectName)
                .settitle2("Status " & Format(p.StatusDate, "dd MMM yyyy") & "     CPI " & Format(p.CPI, "0.00") & "   TCPI(BAC) " & Format(p.TCPI, "0.00") & "   divergence " & Format(gap, "0.00") & IIf(gap > 0.05, "  (EAC-to-budget looks unrealistic)", ""))
            Catch ex As Exception
            End Try

            ' The zero grid above was laid at the template's own alignment, before this switch to
            ' the configured one.
            Try : .setvaluesetdatealignment(LCase(MPCWizMain.GetValuesetalignmentSetting())) : Catch ex As Exception : End Try
            LayOutP6ValueSets(p, ObjMilestones, {VS_CPI, VS_TCPI, VS_TARGET})

            ' One point per period with a usable CPI/TCPI.
            For Each pt As CpiTcpiPoint In CpiTcpiSeries(p)
                Dim d As String = pt.EndDate & ""
                If pt.CpiValid Then
                    Try : MPCEarnedValueGraphs.Setcheckvaluesetvalue(VS_CPI, d, pt.CPI, Nothing, ObjMilestones) : Catch ex As Exception : End Try
                End If
                If pt.TcpiValid Then
                    Try : MPCEarnedValueGraphs.Setcheckvaluesetvalue(VS_TCPI, d, pt.TCPI, Nothing, ObjMilestones) : Catch ex As Exception : End Try
                End If
                Try : MPCEarnedValueGraphs.Setcheckvaluesetvalue(VS_TARGET, d, 1, Nothing, ObjMilestones) : Catch ex As Exception : End Try
            Next

            Try
                For Each nm As String In {VS_CPI, VS_TCPI, VS_TARGET}
                    .setvaluesetproperty(nm, "Type", 1)
                    .setvaluesetproperty(nm, "Show", "GraphCumulativeOff")
                    .setvaluesetproperty(nm, "Show", "LeadingZeroesOff")
                    .setvaluesetproperty(nm, "Show", "IgnoreZeroesOn")
                Next
                .setvaluesetproperty(VS_CPI, "LineColor", RGB(0, 0, 210))    ' blue
                .setvaluesetproperty(VS_TCPI, "LineColor", RGB(210, 0, 0))    ' red
                .setvaluesetproperty(VS_TARGET, "LineColor", RGB(120, 120, 120)) ' gray flat line at 1
            Catch ex As Exception : End Try

            Try : .refresh() : Catch ex As Exception : End Try
        End With
    End Sub

    Private Sub PlotSegment(ObjMilestones As Object, periods As List(Of EacPeriod), vsname As String, fromDate As Date, fromValue As Double, toDate As Date, toValue As Double)
        Dim total As Double = (toDate - fromDate).TotalDays
        ' When the end is not after the start, only the starting value is set, at fromDate.
        If total <= 0 Then
            Try : MPCEarnedValueGraphs.Setcheckvaluesetvalue(vsname, fromDate & "", fromValue, Nothing, ObjMilestones) : Catch ex As Exception : End Try
            Return
        End If
        For Each per As EacPeriod In periods
            ' Only period ends inside the span get a point, each on the straight line between the
            ' two ends. Example: 15 days into a 30-day span from 500 to 1100 gives frac 0.5 and a
            ' value of 800.
            If per.HasEnd AndAlso per.EndDate >= fromDate AndAlso per.EndDate <= toDate Then
                Dim frac As Double = (per.EndDate - fromDate).TotalDays / total
                If frac < 0 Then frac = 0
                If frac > 1 Then frac = 1
                Dim v As Double = fromValue + (toValue - fromValue) * frac
                Try : MPCEarnedValueGraphs.Setcheckvaluesetvalue(vsname, per.EndDate & "", v, Nothing, ObjMilestones) : Catch ex As Exception : End Try
            End If
        Next
    End Sub

    ' Output the EAC projection cone on the BrasaFen chart: the three timephased
    ' cost valuesets (PV green, EV blue, AC red), then the EAC fan and the baseline
    ' plan from the status date.
    Public Sub PutOutEacCone(p As EacProjection, ObjMilestones As Object)
        MPCWizMain.FNname = "PutOutEacCone"

        ' ----------------------------------------------------------------------------
        ' Open and load the EVM graph template  eacprojectioncone(timephased).mlr
        ' located in the msp folder.
        ' ----------------------------------------------------------------------------
        With ObjMilestones
            Dim FullMLRfileName As String = ""
            Try
                Dim sysFolder As String = ""
                Try : sysFolder = .GetMilestonesSystemFolder() : Catch ex As Exception : End Try
                If Len(Trim(sysFolder)) < 2 Then sysFolder = MPCWizMain.Getregistrysetting("sysfolder", "")
                FullMLRfileName = Trim(sysFolder & "msp\" & EacTemplateName & ".mlr")
                .activate()
                .loadfile(FullMLRfileName)
            Catch ex As Exception
                MPCWizFns.Logerrormessage("E1", "PutOutEacCone template")
                Try
                    MsgBox("The EAC cone template could not be loaded:" & vbCrLf & FullMLRfileName & vbCrLf & vbCrLf & ex.Message)
                Catch ex2 As Exception
                End Try
            End Try

            ' Clear the template's sample lines before putting the schedule-specific
            ' values in, and reset the Y-axes so they scale to the new data.
            ClearTemplateSample(ObjMilestones, {VS_PV, VS_EV, VS_AC, VS_EACOPT, VS_EACCPI, VS_EACCOMP}, True)

            ' Run the title block referencing the project name, the status date and
            ' the BAC / CPI / SPI.
            Try
                .settitle1("EAC Projection - " & p.ProjectName)
                .settitle2("Status " & Format(p.StatusDate, "dd MMM yyyy") & "     BAC " & Money(p.BAC) & "     CPI " & Format(p.CPI, "0.00") & "     SPI " & Format(p.SPI, "0.00"))
            Catch ex As Exception
            End Try

            ' Align period ends to the project's valueset date alignment (daily /
            ' weekly / monthly) and lay the P6 valuesets out per schedule.
            Try : .setvaluesetdatealignment(LCase(MPCWizMain.GetValuesetalignmentSetting())) : Catch ex As Exception : End Try
            LayOutP6ValueSets(p, ObjMilestones, {VS_PV, VS_EV, VS_AC, VS_EACOPT, VS_EACCPI, VS_EACCOMP})

            ' The BCWS / BCWP / ACWP curves. BCWP / ACWP are set only for periods
            ' with actuals.
            Dim lastBcws As Double = -1, frozen As Boolean = False
            For Each per As EacPeriod In p.Periods
                If per.HasEnd Then
                    Dim d As String = per.EndDate & ""
                    If Not frozen Then
                        Try : MPCEarnedValueGraphs.Setcheckvaluesetvalue(VS_PV, d, per.CumBCWS, Nothing, ObjMilestones) : Catch ex As Exception : End Try
                        ' Once the cumulative BCWS has reached its final total and stops changing
                        ' it is carrying the final baseline budget forward - freeze it there rather
                        ' than re-putting the constant value to the project end. (P6 plans are drawn whole.)
                        If Not p.FromP6 AndAlso lastBcws >= 0 AndAlso per.CumBCWS <= lastBcws + 0.5 AndAlso per.CumBCWS >= p.TimephasedBcwsSum - 0.5 Then frozen = True
                        lastBcws = per.CumBCWS
                    End If
                    ' For MS Project data, periods after the last reported BCWP get neither EV nor
                    ' AC.
                    If per.ActualsThrough Then
                        Try : MPCEarnedValueGraphs.Setcheckvaluesetvalue(VS_EV, d, per.CumBCWP, Nothing, ObjMilestones) : Catch ex As Exception : End Try
                        Try : MPCEarnedValueGraphs.Setcheckvaluesetvalue(VS_AC, d, per.CumACWP, Nothing, ObjMilestones) : Catch ex As Exception : End Try
                    End If
                End If
            Next
            ' Give the three cost valuesets their fixed colours / line types.
            Try
                For Each nm As String In {VS_PV, VS_EV, VS_AC}
                    .setvaluesetproperty(nm, "Type", 1)
                    .setvaluesetproperty(nm, "Show", "GraphCumulativeOff")
                Next
                .setvaluesetproperty(VS_PV, "LineColor", RGB(0, 150, 0))     ' green  (BCWS)
                .setvaluesetproperty(VS_EV, "LineColor", RGB(0, 0, 210))     ' blue   (BCWP)
                .setvaluesetproperty(VS_AC, "LineColor", RGB(210, 0, 0))     ' red    (ACWP)
            Catch ex As Exception : End Try
        End With

        ' ----------------------------------------------------------------------------
        ' The EAC fan from the status date to each candidate finish, plus the
        ' baseline plan.
        ' ----------------------------------------------------------------------------
        PlotEacFanAndPlan(p, ObjMilestones)

        Try : ObjMilestones.refresh() : Catch ex As Exception : End Try

    End Sub

    ' The timephased chart rounds every point to its period end, so the fan junctions
    ' snap onto the grid: a date maps to the first period end at or after it, or to
    ' the last period end when it lies beyond the grid.
    Private Function GridDate(d As Date, periods As List(Of EacPeriod)) As Date
        Dim last As Date = d
        For Each per As EacPeriod In periods
            If per.HasEnd Then
                last = per.EndDate
                ' This assumes the periods are in ascending date order. Example: with month-end
                ' periods, a mid-month date maps to that month's end. With no dated periods, the
                ' date comes back unchanged.
                If per.EndDate >= d Then Return per.EndDate
            End If
        Next
        Return last
    End Function

    ' The EAC fan from the status date to the (SPI-adjusted) finish, plus the baseline
    ' plan from BCWS at the status date to BAC at the baseline finish, all on the
    ' BrasaFen chart's valuesets.
    Public Sub PlotEacFanAndPlan(p As EacProjection, ObjMilestones As Object)
        MPCWizMain.FNname = "PlotEacFanAndPlan"

        Dim statusD As Date = GridDate(p.StatusDate, p.Periods)
        ' This falls back to the baseline finish. With neither finish it is the default Date,
        ' which GridDate snaps to the first period end.
        Dim spiFinish As Date = If(p.HasSpiFinish, p.SpiAdjustedFinish, p.BaselineFinish)
        Dim finishD1 As Date = GridDate(spiFinish, p.Periods)
        Dim finishD2 As Date = GridDate(p.BaselineFinish, p.Periods)
        ' The plan line goes on the PV valueset after PutOutEacCone has drawn the PV curve, so
        ' from the status date to the baseline finish the plan values are set last.
        If p.HasBaselineFinish AndAlso p.BAC > 0 Then PlotSegment(ObjMilestones, p.Periods, VS_PV, statusD, p.BCWS, finishD2, p.BAC)
        ' All three EAC legs start from ACWP at the snapped status date and share the same end
        ' date.
        PlotSegment(ObjMilestones, p.Periods, VS_EACOPT, statusD, p.ACWP, finishD1, p.EacOptimistic)
        PlotSegment(ObjMilestones, p.Periods, VS_EACCPI, statusD, p.ACWP, finishD1, p.EacCPI)
        PlotSegment(ObjMilestones, p.Periods, VS_EACCOMP, statusD, p.ACWP, finishD1, p.EacComposite)
        ' The three EAC legs as plain (non-cumulative) lines, each in its own colour.
        Try
            With ObjMilestones
                For Each nm As String In {VS_EACOPT, VS_EACCPI, VS_EACCOMP}
                    .setvaluesetproperty(nm, "Type", 1)
                    .setvaluesetproperty(nm, "Show", "GraphCumulativeOff")
                Next
                .setvaluesetproperty(VS_EACOPT, "LineColor", RGB(0, 170, 170)) ' teal
                .setvaluesetproperty(VS_EACCPI, "LineColor", RGB(230, 140, 0)) ' amber
                .setvaluesetproperty(VS_EACCOMP, "LineColor", RGB(160, 0, 160)) ' purple
            End With
        Catch ex As Exception : End Try
    End Sub
End Module

''' <summary>
''' Builds the earned-value value sets (PV, EV, AC, Cost, Baseline Cost, CV, SV, SPI, CPI) on the
''' ObjMilestones object, from either a Microsoft Project project or P6 XML data.
''' SetupTHEevvaluesets (or its P6 variant) names and formats the nine slots first.
''' Setglobalvaluesets (or SetglobalvaluesetsP6) then sets up the calendar and date ranges, resets
''' each set and fills it period by period. The P6 path is taken whenever the shared flag
''' bIsFileP6XML is set. The Microsoft Project path runs the Make* wrappers, which route through
''' Gettsdata and then Setcheckvaluesetvalue. The weekly anchor date and the current period end date
''' are held in module fields shared across these calls.
''' </summary>
Public Module MPCEarnedValueGraphs
    Dim msgstring As String
    ''' <summary>
    ''' Holds the end date of the period being written; Makecpispiforolderversions and Gettsdata
    ''' both overwrite it.
    ''' </summary>
    Dim endit As String
    ''' <summary>
    ''' Caches the first weekly value-set date. Setglobalvaluesets refreshes it, and Gettsdata fills
    ''' it lazily when it is Nothing, so every weekly period date is computed from it.
    ''' </summary>
    Dim firstweeklydate As String
    ''' <summary>
    ''' Cost minus ACWP for the current period, written to "Remaining Funds" in
    ''' Makecpispiforolderversions.
    ''' </summary>
    Dim RemainingCost As Double

    Public Sub LoadDllRegistrySettings(isP6 As Boolean)
        ' The P6 flag is only ever set here, never cleared, so a later call with False keeps an
        ' earlier True.
        If isP6 Then MPCMain.bIsFileP6XML = True
        GetRegistrySettings()
        ' Set after the registry read, so the file is treated as XML whatever GetRegistrySettings
        ' leaves in the flag.
        MPCMain.bIsFileXML = True
    End Sub

    Public Sub Setupcalendar(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object, Optional WizWhichMain As String = Nothing)
        ' A Nothing argument falls back to the shared MPCWizMain.WhichMain, so callers can omit
        ' it.
        Dim localWhichMain As String = If(WizWhichMain, MPCWizMain.WhichMain)
        FNname = "setupcalendar"
        ' Compared case-insensitively here; the calendar is left untouched for "customtemplate" in
        ' any casing.
        If LCase(localWhichMain) <> "customtemplate" Then
            Dim whichdays As Integer
            Dim startweekon As Integer
            ' If reading StartWeekOn throws, startweekon stays 0, which fails the 1 to 7 check
            ' below, so WeekStartDay is not set.
            Try
                If Not bIsFileXML Then
                    startweekon = SmarterC1INT(ObjProject.Application.StartWeekOn)
                End If
            Catch ex As Exception

            End Try
            Dim defaultstart, defaultfinish As Integer
            If Not bIsFileXML Then
                defaultstart = Hour(ObjProject.DefaultStartTime)
                defaultfinish = Hour(ObjProject.DefaultFinishTime)
                whichdays = 0
                ' Counts the working weekdays in the project calendar; a five-day calendar gives
                ' whichdays = 5.
                For i = 1 To SmarterC1INT(ObjProject.Calendar.WeekDays.Count)
                    If ObjProject.Calendar.WeekDays.Item(i).Working = True Then
                        whichdays += 1
                    End If
                Next
            Else
                ' XML input has no project calendar, so a fixed 8 to 17 day with five working days
                ' is assumed.
                defaultstart = 8
                defaultfinish = 17
                whichdays = 5
            End If
            ' Run before the valuesetalignment test below, because that test reads the alignment
            ' this call sets.
            Setvaluesetalignments(ObjProject, ObjMilestones, Nothing)
            ' A value of 8 is folded to 1 so that the 1 to 7 range check accepts it.
            If startweekon = 8 Then
                startweekon = 1
            End If


            ' Accepts only a start of 1 to 23 and a finish of 2 to 24 with start before finish.
            ' For example, 8 and 17 pass, while a start of 0 skips the call and the work-day times
            ' keep their previous values.
            If defaultstart < defaultfinish AndAlso defaultstart > 0 And defaultstart < 24 And defaultfinish > 1 And defaultfinish < 25 Then
                ObjMilestones.setworkdaystartendtimes(defaultstart, 0, defaultfinish, 0, 0, 0, 0, 0)
            End If
            ObjMilestones.setmiscproperty("minutedetail", 1)
            ObjMilestones.setmiscproperty("minute detail", 1)
            ObjMilestones.setmiscproperty("hourly detail", 1)
            ObjMilestones.setmiscproperty("hourlydetail", 1)
            ' A startweekon of 1 here may be overwritten with 2 by the weekend handling below.
            If startweekon > 0 And startweekon < 8 Then
                ObjMilestones.setmiscproperty("WeekStartDay", startweekon)
            End If
            ' With weekly alignment, weekend days are marked as worked (1); with any other
            ' alignment they are marked 0. whichdays < 7 means at least one non-working day and
            ' whichdays < 6 at least two, so a five-day week sets both flags.
            If LCase(valuesetalignment) = "weekly" Then
                If whichdays < 7 Then
                    ObjMilestones.setmiscproperty("worksunday", 1)
                    If startweekon = 1 Then
                        ' A week that would start on day 1 while that day's flag is changed is
                        ' moved to start on day 2.
                        ObjMilestones.setmiscproperty("Weekstartday", 2)
                    End If
                End If
                If whichdays < 6 Then
                    ObjMilestones.setmiscproperty("worksaturday", 1)
                    If startweekon = 7 Then
                        ObjMilestones.setmiscproperty("Weekstartday", 2)
                    End If
                End If
            Else
                If whichdays < 7 Then
                    ObjMilestones.setmiscproperty("worksunday", 0)
                    If startweekon = 1 Then
                        ObjMilestones.setmiscproperty("Weekstartday", 2)
                    End If
                End If
                If whichdays < 6 Then
                    ObjMilestones.setmiscproperty("worksaturday", 0)
                    If startweekon = 7 Then
                        ObjMilestones.setmiscproperty("Weekstartday", 2)
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub SetupTHEevvaluesets(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object, Optional WizWhichMain As String = Nothing)
        Dim localWhichMain As String = If(WizWhichMain, MPCWizMain.WhichMain)
        FNname = "setupTHEevvaluesets"
        ' P6 data has no Project object, so setup is handed to the P6 variant, which uses the P6
        ' alignment instead.
        If bIsFileP6XML Then
            SetupTHEevvaluesetsP6(ObjMilestones, localWhichMain)
            Return
        End If
        ' This comparison is exact and case-sensitive, unlike the LCase test in Setupcalendar.
        If localWhichMain <> "customtemplate" Then
            ' Clearing this flag lets Gettsdata show its extraction error message again, once,
            ' during the next fill.
            bVSerrorshown = False
            ' All nine slots are cleared so that names and properties from an earlier run do not
            ' linger.
            For i = 1 To 9
                ObjMilestones.clearvalueset(i)
            Next
            Setvaluesetalignments(ObjProject, ObjMilestones, Nothing)
            If localWhichMain <> "customtemplate" Then
                ' Slot names must match the names later passed to resetvaluesetdatesandvalues and
                ' Gettsdata, because values are written by name.
                ObjMilestones.Setvaluesetname(1, "PV")
                ObjMilestones.setvaluesetproperty("PV", "tag", "bcws")
                ObjMilestones.Setvaluesetname(2, "EV")
                ObjMilestones.setvaluesetproperty("EV", "tag", "bcwp")
                ObjMilestones.Setvaluesetname(3, "Baseline Cost")
                ObjMilestones.setvaluesetproperty("Baseline Cost", "tag", "baselinecost")
                ObjMilestones.Setvaluesetname(4, "AC")
                ObjMilestones.setvaluesetproperty("AC", "tag", "ac")
                ObjMilestones.Setvaluesetname(5, "Cost")
                ObjMilestones.setvaluesetproperty("Cost", "tag", "cost")
                ObjMilestones.Setvaluesetname(6, "CV")
                ObjMilestones.setvaluesetproperty("CV", "tag", "cv")
                ObjMilestones.Setvaluesetname(7, "SV")
                ObjMilestones.setvaluesetproperty("SV", "tag", "sv")
                ObjMilestones.Setvaluesetname(8, "SPI")
                ObjMilestones.Setvaluesetname(9, "CPI")
                ' Every slot starts as type 1, with non-cumulative graphs, numbers off and leading
                ' zeroes on; selected slots are then changed below.
                For i = 1 To 9
                    ObjMilestones.setvaluesetproperty(i, "Type", 1)
                    ObjMilestones.setvaluesetproperty(i, "Show", "IgnoreZeroesOff")
                    ObjMilestones.setvaluesetproperty(i, "Show", "IgnoreZeroValuesForAverageOff")
                    ObjMilestones.setvaluesetproperty(i, "Show", "GraphCumulativeOff")
                    ObjMilestones.setvaluesetproperty(i, "Show", "NumericCumulativeOff")
                    ObjMilestones.setvaluesetproperty(i, "Show", "NumericOff")
                    ObjMilestones.setvaluesetproperty(i, "Show", "LeadingZeroesOn")
                Next
                ' Currency formatting covers slots 1 to 7 only, leaving the SPI and CPI ratios
                ' (slots 8 and 9) unformatted.
                For i = 1 To 7
                    ObjMilestones.setvaluesetproperty(i, "Show", "CurrencyOn")
                Next
                ' Cost (slot 5) and Baseline Cost (slot 3) are the only sets graphed cumulatively.
                ObjMilestones.setvaluesetproperty(5, "Show", "GraphCumulativeOn")
                ObjMilestones.setvaluesetproperty(3, "Show", "GraphCumulativeOn")
                ObjMilestones.setdatagraphproperty(1, "ClearValueSets", 0)
                ObjMilestones.setdatagraphproperty(2, "ClearValueSets", 0)
            End If
        End If
    End Sub

    Public Sub Setglobalvaluesets(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object, Optional WizWhichMain As String = Nothing, Optional WizMsprojectversion As Integer = -1)
        FNname = "setglobalvaluesets"
        If bIsFileP6XML Then
            ' P6 input is read from MPCP6Xml.P6Data instead of the Project object.
            SetglobalvaluesetsP6(MPCP6Xml.P6Data, ObjMilestones, WizWhichMain)
            Return
        End If
        Dim projectfinishdatestring As String
        ' The status date is taken from ProjectFinishDate, and the finish string is re-derived
        ' from it, so both hold the same short-formatted finish date.
        projectstatusdate = FormatTheDateStringShort(ObjMilestones, ProjectFinishDate)
        projectfinishdatestring = FormatTheDateStringShort(ObjMilestones, CDate(projectstatusdate))
        ' The calendar, date ranges and first weekly date must be set before any values are
        ' written, because Gettsdata places weekly values relative to firstweeklydate.
        Setupcalendar(ObjProject, ObjMilestones, WizWhichMain)
        RecomputeDateRanges(ObjMilestones)
        firstweeklydate = ObjMilestones.getfirstweeklyvaluesetdate
        ' XML input resets the current date; Project input moves it to the project finish.
        If bIsFileXML Then
            SetTheCurrentDate("reset", ObjMilestones)
        Else
            SetTheCurrentDate(projectfinishdatestring, ObjMilestones)
        End If
        errortext = "Start"
        ' With no alignment chosen yet, the code falls back to weekly, which it pairs with
        ' constant 3.
        If valuesetalignmentconstant < 1 Then
            valuesetalignmentconstant = 3
            ObjMilestones.GraphUnits = "Weekly"
            ObjMilestones.setvaluesetdatealignment("weekly")
        End If
        ' One Try covers all nine resets, so a failure on one name skips the resets after it and
        ' logs only once.
        Try
            ObjMilestones.resetvaluesetdatesandvalues("pv")
            ObjMilestones.resetvaluesetdatesandvalues("ev")
            ObjMilestones.resetvaluesetdatesandvalues("ac")
            ObjMilestones.resetvaluesetdatesandvalues("cost")
            ObjMilestones.resetvaluesetdatesandvalues("baseline cost")
            ObjMilestones.resetvaluesetdatesandvalues("sv")
            ObjMilestones.resetvaluesetdatesandvalues("cv")
            ObjMilestones.resetvaluesetdatesandvalues("cpi")
            ObjMilestones.resetvaluesetdatesandvalues("spi")
        Catch ex As Exception
            Logerrormessage("E1", "setglobalvaluesets")
        End Try
        ' Each call fills one named set; CPI and SPI come last, with the version handed through to
        ' pick the extraction method.
        Makebcwp(ObjProject, ObjMilestones)
        Makebcws(ObjProject, ObjMilestones)
        Makeacwp(ObjProject, ObjMilestones)
        Makecost(ObjProject, ObjMilestones)
        Makebaselinecost(ObjProject, ObjMilestones)
        Makesv(ObjProject, ObjMilestones)
        Makecv(ObjProject, ObjMilestones)
        Makecpispi(ObjProject, ObjMilestones, WizMsprojectversion)

        errortext = "finish"
    End Sub

    Public Sub SetupTHEevvaluesetsP6(ObjMilestones As Object, Optional WizWhichMain As String = Nothing)
        ' Uses the same slot layout as SetupTHEevvaluesets, but takes its alignment from the P6
        ' data.
        Dim localWhichMain As String = If(WizWhichMain, MPCWizMain.WhichMain)
        FNname = "setupTHEevvaluesetsP6"
        If localWhichMain <> "customtemplate" Then
            bVSerrorshown = False
            For i = 1 To 9
                ObjMilestones.clearvalueset(i)
            Next
            SetP6ValueSetAlignment(ObjMilestones)
            ObjMilestones.Setvaluesetname(1, "PV")
            ObjMilestones.setvaluesetproperty("PV", "tag", "bcws")
            ObjMilestones.Setvaluesetname(2, "EV")
            ObjMilestones.setvaluesetproperty("EV", "tag", "bcwp")
            ObjMilestones.Setvaluesetname(3, "Baseline Cost")
            ObjMilestones.setvaluesetproperty("Baseline Cost", "tag", "baselinecost")
            ObjMilestones.Setvaluesetname(4, "AC")
            ObjMilestones.setvaluesetproperty("AC", "tag", "ac")
            ObjMilestones.Setvaluesetname(5, "Cost")
            ObjMilestones.setvaluesetproperty("Cost", "tag", "cost")
            ObjMilestones.Setvaluesetname(6, "CV")
            ObjMilestones.setvaluesetproperty("CV", "tag", "cv")
            ObjMilestones.Setvaluesetname(7, "SV")
            ObjMilestones.setvaluesetproperty("SV", "tag", "sv")
            ObjMilestones.Setvaluesetname(8, "SPI")
            ObjMilestones.Setvaluesetname(9, "CPI")
            For i = 1 To 9
                ObjMilestones.setvaluesetproperty(i, "Type", 1)
                ObjMilestones.setvaluesetproperty(i, "Show", "IgnoreZeroesOff")
                ObjMilestones.setvaluesetproperty(i, "Show", "IgnoreZeroValuesForAverageOff")
                ObjMilestones.setvaluesetproperty(i, "Show", "GraphCumulativeOff")
                ObjMilestones.setvaluesetproperty(i, "Show", "NumericCumulativeOff")
                ObjMilestones.setvaluesetproperty(i, "Show", "NumericOff")
                ObjMilestones.setvaluesetproperty(i, "Show", "LeadingZeroesOn")
            Next
            For i = 1 To 7
                ObjMilestones.setvaluesetproperty(i, "Show", "CurrencyOn")
            Next
            ' Unlike the Project path, no slot is switched to cumulative graphing here.
            ObjMilestones.setdatagraphproperty(1, "ClearValueSets", 0)
            ObjMilestones.setdatagraphproperty(2, "ClearValueSets", 0)
        End If
    End Sub

    Public Sub SetP6ValueSetAlignment(ObjMilestones As Object)
        ' The P6 alignment string drives both the value-set alignment and the module's alignment
        ' state.
        Dim sAlignment As String = MPCP6Xml.P6EvAlignment(MPCP6Xml.P6Data)
        Try
            ObjMilestones.setvaluesetdatealignment(LCase(sAlignment))
        Catch ex As Exception
            Logerrormessage("E1", "SetP6ValueSetAlignment")
        End Try
        ' Only the exact string "Weekly" maps to 3; any other value, including "weekly" in lower
        ' case, maps to 2.
        valuesetalignmentconstant = If(sAlignment = "Weekly", 3, 2)
        ' Stored even when setting the alignment on ObjMilestones failed, so later code still
        ' branches on this value.
        valuesetalignment = sAlignment
    End Sub

    Public Function P6WeekEndDay(ObjMilestones As Object) As DayOfWeek
        Try
            If ObjMilestones IsNot Nothing Then
                ' A Nothing result becomes an empty string, which fails IsDate and falls through
                ' to the Saturday default.
                Dim sFirstWeeklyDate As String = If(CStr(ObjMilestones.getfirstweeklyvaluesetdate), "")
                If IsDate(sFirstWeeklyDate) Then
                    Return CDate(sFirstWeeklyDate).DayOfWeek
                End If
            End If
        Catch
        End Try
        ' Saturday is returned whenever ObjMilestones is Nothing, the first weekly date is not a
        ' date, or the read throws.
        Return DayOfWeek.Saturday
    End Function

    Public Sub SetglobalvaluesetsP6(p As MPCP6Xml.P6Project, ObjMilestones As Object, Optional WizWhichMain As String = Nothing)
        FNname = "setglobalvaluesetsP6"
        With ObjMilestones
            ' Same order as the Project path: calendar, then current-date reset, then date ranges.
            ' Passing Nothing for the project is safe because the XML flag keeps Setupcalendar
            ' from touching it.
            Setupcalendar(Nothing, ObjMilestones, WizWhichMain)
            SetTheCurrentDate("reset", ObjMilestones)
            RecomputeDateRanges(ObjMilestones)
            Try
                ' Cost and Baseline Cost are not reset here. A failure on any name also skips the
                ' names after it, without logging.
                For Each sVs As String In {"pv", "ev", "ac", "cv", "sv", "cpi", "spi"}
                    .resetvaluesetdatesandvalues(sVs)
                Next
            Catch
            End Try
            ' With no P6 project or no EV periods, the sets stay reset and empty.
            If p IsNot Nothing AndAlso p.EvPeriods IsNot Nothing AndAlso p.EvPeriods.Count <> 0 Then
                ' Periods are mapped onto the value-set grid using the P6 alignment and the
                ' weekday of the first weekly date, so that end dates line up with the grid's
                ' period ends.
                For Each ev In MPCP6Xml.P6EvOnGrid(p, MPCP6Xml.P6EvAlignment(p), P6WeekEndDay(ObjMilestones))
                    Dim d As String = CStr(ev.EndDate)
                    Try
                        ' Values written are cumulative to each period end. For example, CumBcws
                        ' 90, CumBcwp 80 and CumAcwp 100 give CV -20, SV -10, CPI 0.8 and SPI
                        ' about 0.889.
                        Setcheckvaluesetvalue("PV", d, ev.CumBcws, Nothing, ObjMilestones)
                        Setcheckvaluesetvalue("EV", d, ev.CumBcwp, Nothing, ObjMilestones)
                        Setcheckvaluesetvalue("AC", d, ev.CumAcwp, Nothing, ObjMilestones)
                        Setcheckvaluesetvalue("CV", d, ev.CumBcwp - ev.CumAcwp, Nothing, ObjMilestones)
                        Setcheckvaluesetvalue("SV", d, ev.CumBcwp - ev.CumBcws, Nothing, ObjMilestones)
                        ' The ratios are written only when their denominator is positive, so a
                        ' period with no actuals gets no CPI point instead of a division by zero.
                        If ev.CumAcwp > 0 Then Setcheckvaluesetvalue("CPI", d, ev.CumBcwp / ev.CumAcwp, Nothing, ObjMilestones)
                        If ev.CumBcws > 0 Then Setcheckvaluesetvalue("SPI", d, ev.CumBcwp / ev.CumBcws, Nothing, ObjMilestones)
                    Catch
                    End Try
                Next
            End If
        End With
    End Sub

    Public Sub Makecost(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        FNname = "makecost"
        Try
            ' Each Make* wrapper passes a fixed timescaled field id and the name of the set to
            ' fill, and logs under its own name if the call throws.
            Gettsdata(5, valuesetalignmentconstant, "Cost", ObjProject, ObjMilestones)
        Catch ex As Exception
            Logerrormessage("E1", "makecost")
        End Try
    End Sub

    Public Sub Makebcws(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        FNname = "makebcws"
        Try
            Gettsdata(12, valuesetalignmentconstant, "PV", ObjProject, ObjMilestones)
        Catch ex As Exception
            Logerrormessage("E1", "makebcws")
        End Try
    End Sub

    Public Sub Makeacwp(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        FNname = "makeacwp"
        Try
            Gettsdata(120, valuesetalignmentconstant, "AC", ObjProject, ObjMilestones)
        Catch ex As Exception
            Logerrormessage("E1", "makeacwp")
        End Try
    End Sub

    Public Sub Makecv(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        FNname = "makecv"
        Try
            Gettsdata(83, valuesetalignmentconstant, "CV", ObjProject, ObjMilestones)
        Catch ex As Exception
            Logerrormessage("E1", "makecv")
        End Try
    End Sub

    Public Sub Makesv(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        FNname = "makesv"
        Try
            Gettsdata(13, valuesetalignmentconstant, "SV", ObjProject, ObjMilestones)
        Catch ex As Exception
            Logerrormessage("E1", "makesv")
        End Try
    End Sub

    Public Sub Makebaselinecost(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        FNname = "makebaselinecost"
        Try
            Gettsdata(6, valuesetalignmentconstant, "Baseline Cost", ObjProject, ObjMilestones)
        Catch ex As Exception
            Logerrormessage("E1", "makebaselinecost")
        End Try
    End Sub

    Public Sub Makebcwp(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        Try
            FNname = "makebcwp"
            Gettsdata(11, valuesetalignmentconstant, "EV", ObjProject, ObjMilestones)
        Catch ex As Exception
            Logerrormessage("E1", "makebcwp")
        End Try
    End Sub

    Public Sub Makecpispi(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object, Optional WizMsprojectversion As Integer = -1)
        ' A negative argument means none was passed, so the shared msprojectversion is used.
        Dim localWizMsprojectversion As Integer = If(WizMsprojectversion < 0, msprojectversion, WizMsprojectversion)
        FNname = "makecpispi"
        Try
            With ObjMilestones
                ' Below version 11 the ratios are computed from BCWP, BCWS and ACWP; from 11
                ' onward they are fetched as timescaled fields.
                If localWizMsprojectversion < 11 Then
                    'cpi and spi were not names field ids until Msproject 2003
                    'so I guess if the field name for cost is not cost then the others are shifted over one
                    ' so I'll do them manually
                    Makecpispiforolderversions(ObjProject, ObjMilestones)
                Else
                    Gettsdata(537, valuesetalignmentconstant, "CPI", ObjProject, ObjMilestones)
                    Gettsdata(538, valuesetalignmentconstant, "SPI", ObjProject, ObjMilestones)
                    ' Leading zeroes are turned off only on this path, since these sets are ratios
                    ' rather than currency.
                    .setvaluesetproperty("CPI", "Show", "LeadingZeroesOff")
                    .setvaluesetproperty("SPI", "Show", "LeadingZeroesOff")
                End If
            End With
        Catch ex As Exception
            Logerrormessage("E1", "makecpispi")
        End Try
    End Sub

    Public Sub Makecpispiforolderversions(ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        FNname = "makecpispiforolderversions"
        Dim TimescaledCostevbase, TimescaledCost, Timescaledbcwp, TimeScaledbcws As Object
        Dim templong, i As Integer
        Dim spiamount, cpiamount, bcwpamount, bcwsamount, tempdouble, RemainingCostEv As Double
        With ObjMilestones
            FNname = "SetGlobalValueSets"
            Dim projectstartdatestring, projectfinishdatestring As String
            projectstartdatestring = FormatTheDateStringShort(ObjMilestones, CDate(projectstatusdate))
            projectstartdatestring = FormatTheDateStringShort(ObjMilestones, ProjectStartDate)
            projectfinishdatestring = FormatTheDateStringShort(ObjMilestones, ProjectFinishDate)
            ' The shared status date is reset to the project finish as a side effect of this call.
            projectstatusdate = FormatTheDateStringShort(ObjMilestones, ProjectFinishDate)
            ' Called without a WizWhichMain argument, so the calendar follows the shared
            ' MPCWizMain.WhichMain.
            Setupcalendar(ObjProject, ObjMilestones)
            ' TimescaledCost actually holds ACWP for each period and is used as the CPI
            ' denominator below.
            TimescaledCost = ObjProject.ProjectSummaryTask.TimeScaleData(projectstartdatestring, projectfinishdatestring, Microsoft.Office.Interop.MSProject.PjTaskTimescaledData.pjTaskTimescaledACWP, valuesetalignmentconstant, 1)
            Timescaledbcwp = ObjProject.ProjectSummaryTask.TimeScaleData(projectstartdatestring, projectfinishdatestring, Microsoft.Office.Interop.MSProject.PjTaskTimescaledData.pjTaskTimescaledBCWP, valuesetalignmentconstant, 1)
            TimeScaledbcws = ObjProject.ProjectSummaryTask.TimeScaleData(projectstartdatestring, projectfinishdatestring, Microsoft.Office.Interop.MSProject.PjTaskTimescaledData.pjTaskTimescaledBCWS, valuesetalignmentconstant, 1)
            ' A project whose summary BCWP and BCWS are both zero has no ratios to compute, so the
            ' whole computation is skipped.
            If SmarterC1INT(ObjProject.ProjectSummaryTask.BCWP) = 0 And SmarterC1INT(ObjProject.ProjectSummaryTask.BCWS) = 0 Then
                'need to get the acwp for the cv field
                GoTo Finished
            End If
            ' The loop is driven by the BCWS period count; the other collections are read at the
            ' same index, and a mismatch fails inside the Try for that period only.
            templong = SmarterC1INT(TimeScaledbcws.Count)
            For i = 1 To templong
                Try
                    endit = TimeScaledbcws.Item(i).EndDate
                    If Timescaledbcwp Is Nothing Then
                        bcwpamount = 0
                    Else
                        bcwpamount = Smartstringtodouble(Timescaledbcwp.Item(i).Value)
                    End If

                    If TimeScaledbcws Is Nothing Then
                        bcwsamount = 0
                    Else
                        bcwsamount = Smartstringtodouble(TimeScaledbcws.Item(i).Value)
                    End If

                    If TimescaledCost Is Nothing Then
                        cpiamount = 0
                    Else
                        cpiamount = Smartstringtodouble(TimescaledCost.Item(i).Value)
                    End If

                    ' For example, BCWP 50, BCWS 40 and ACWP 25 give SPI 1.25 and CPI 2. A zero or
                    ' negative denominator yields 0.
                    If bcwsamount > 0 Then
                        spiamount = bcwpamount / bcwsamount
                    Else
                        spiamount = 0
                    End If
                    If cpiamount > 0 Then
                        tempdouble = bcwpamount / cpiamount
                    Else
                        tempdouble = 0
                    End If
                    ' Zero ratios are not written, so such periods stay empty rather than being
                    ' plotted as zero.
                    If spiamount <> 0 Then
                        .SetglobalValueSetValue("SPI", endit, spiamount)
                    End If
                    msgstring = "SPI" & CStr(i) & " of " & CStr(TimeScaledbcws.Count)
                    CommonFunctions.Refreshstatusform(msgstring, ObjMilestones)
                    If tempdouble <> 0 Then
                        .SetglobalValueSetValue("CPI", endit, tempdouble)
                    End If
                    msgstring = "CPI" & CStr(i) & " of " & CStr(TimeScaledbcws.Count)
                    CommonFunctions.Refreshstatusform(msgstring, ObjMilestones)
                Catch ex As Exception
                    Logerrormessage("E1", "SetGlobalValueSets")
                End Try
            Next
            ' If the cost timescale cannot be read, the Remaining Funds step is skipped entirely.
            Try
                TimescaledCostevbase = ObjProject.ProjectSummaryTask.TimeScaleData(projectstartdatestring, projectfinishdatestring, Microsoft.Office.Interop.MSProject.PjTaskTimescaledData.pjTaskTimescaledCost, valuesetalignmentconstant, 1)
            Catch
                GoTo Finished
            End Try

            ' Remaining funds per period is cost minus ACWP; for example, cost 100 and ACWP 30
            ' write 70. Zero results are not written.
            If bRemainingCost Then
                .setvaluesetproperty("Remaining Funds", "Show", "GraphCumulativeOff")
                templong = SmarterC1INT(TimescaledCostevbase.Count)
                For i = 1 To templong
                    Try
                        endit = TimescaledCostevbase.Item(i).EndDate
                        RemainingCostEv = Smartstringtodouble(TimescaledCostevbase.Item(i).Value)
                        cpiamount = Smartstringtodouble(TimescaledCost.Item(i).Value)
                        RemainingCost = RemainingCostEv - cpiamount
                        If RemainingCost <> 0 Then
                            .SetglobalValueSetValue("Remaining Funds", endit, RemainingCost)
                            msgstring = "Remaining Cost" & CStr(i) & " of " & CStr(TimescaledCostevbase.Count)
                            CommonFunctions.Refreshstatusform(msgstring, ObjMilestones)
                        End If
                    Catch ex As Exception
                        Logerrormessage("E1", "SetGlobalValueSets")
                    End Try
                Next
            End If
' Both early exits land here, so errortext ends as "finish" on every path.
Finished:
            errortext = "finish"
        End With
    End Sub

    Public Sub Gettsdata(whichtsdata As Long, whichscale As Integer, vsname As String, ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        FNname = "gettsdata"
        Dim timescaledvalues As Object
        Dim tempint, i, nn As Integer
        Dim tempdouble As Double
        Dim tempstring, globaltempstring, tempdate As String
        Dim errnum As Integer = 0
        ' Field id 0 means there is nothing to extract.
        If whichtsdata = 0 Then Exit Sub
        Dim evvararray As Integer = 0
        Try
            ' get dates
            With ObjProject.ProjectSummaryTask
                ' Values are requested over the whole project, from the summary task's start to
                ' its finish, at the given timescale.
                tempdate = .Start
                globaltempstring = .Finish
                timescaledvalues = .TimeScaleData(tempdate, globaltempstring, whichtsdata, whichscale, 1)
            End With

            System.GC.Collect()
            'reconstitute data
            tempint = SmarterC1INT(timescaledvalues.Count)
            For i = 1 To tempint
                ' Pressing Escape stops the extraction, leaving the set partly filled.
                If Checkforescapekey(ObjProject, ObjMilestones) = True Then Exit Sub
                ' Periods with no value text are skipped, but they still count toward the weekly
                ' offset because i advances.
                If Len(timescaledvalues(i).Value) < 1 Then
                    Continue For
                End If
                tempdouble = Smartstringtodouble(timescaledvalues(i).Value)
                ' A converted value of -1 ends the extraction for this set, including a period
                ' whose real value is -1.
                If tempdouble = -1 Then
                    Exit Sub
                End If
                ' Zero values are never written, so those periods stay empty in the set.
                If tempdouble <> 0 Then
                    tempdouble = Smartstringtodouble(timescaledvalues(i).Value)
                    If Len(tempdouble) < 1 Then Continue For
                    'compute end date
                    endit = timescaledvalues(i).EndDate
                    ' Monthly and quarterly end dates are moved back one day before writing.
                    If LCase(valuesetalignment) = "monthly" Or LCase(valuesetalignment) = "quarterly" Then endit = DateAdd("d", -1, CDate(endit))
                    ' Weekly dates ignore EndDate and count seven days per period from
                    ' firstweeklydate; for example, i = 3 writes 14 days after the first weekly
                    ' date.
                    If LCase(valuesetalignment) = "weekly" Then
                        If firstweeklydate Is Nothing Then firstweeklydate = ObjMilestones.getfirstweeklyvaluesetdate
                        nn = (i - 1) * 7
                        endit = DateAdd("d", nn, CDate(firstweeklydate))
                    End If
                    Setcheckvaluesetvalue(vsname, endit, tempdouble, ObjProject, ObjMilestones)
                    tempstring = vsname & CStr(i) & " of " & CStr(timescaledvalues.Count)
                    CommonFunctions.Refreshstatusform(tempstring, ObjMilestones)
                End If
                System.GC.Collect()
                evvararray += 1
            Next
        Catch
            If bVSerrorshown = True Then
                Exit Sub
            End If
            errnum += 1
            If errnum > 0 Then
                DoStandardMessageBox("An error occurred extracting " & vsname & " timescaled values from Microsoft Project.  Possible solution: Save the project's baseline.")
            End If
            bVSerrorshown = True
        End Try
    End Sub

    Public Sub Setcheckvaluesetvalue(ByRef valuesetname As String, ByRef enddate As String, ByRef valuein As Double, ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object)
        FNname = "setcheckvaluesetvalue"
        Try
            With ObjMilestones
                Dim d As Double
                Dim tempdate As String
                ' The value is written, then read back to check that the set accepted the date.
                .SetglobalValueSetValue(valuesetname, enddate, valuein)
                d = Smartstringtodouble(.getglobalvaluesetvalue(valuesetname, enddate))
                ' If the read-back value differs (for example, 500 written but 0 read), the value
                ' is written again one day earlier. The comparison is exact, so any rounding in
                ' the read-back also triggers the retry.
                If valuein <> d Then
                    tempdate = CStr(DateAdd("d", -1, CDate(enddate)))

                    .SetglobalValueSetValue(valuesetname, tempdate, valuein)

                End If
            End With
        Catch ex As Exception
            ' Failures, including an end date that CDate cannot parse, are logged and the value is
            ' dropped.
            Logerrormessage("E1", "setcheckvaluesetvalue")
        End Try
    End Sub
End Module

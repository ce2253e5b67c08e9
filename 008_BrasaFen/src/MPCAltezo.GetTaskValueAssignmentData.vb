' Turns one named field of a Microsoft Project task into display text. The caller's field name is
' lowercased and passed through FixedUpText. A single Select Case then maps it to a property, read
' either through the Task reference or through the Assignment reference bound to the same object.
' Dates are checked with MDateChk before FormatTheDateStringShort formats them. Work and duration
' values pass through Smartobjecttostringtodouble2 and then ComputeDays3, and most costs go
' through Smartnumber. Names that match no case, or that are deliberately unsupported, return
' "NA". An exception raised inside the Select is logged rather than thrown, and the method also
' reads and writes module-level state such as FNname, errortext, Heading1, taskid and
' taskuniqueid.
Imports Microsoft.Office.Interop
Partial Public Module MPCAltezo
    ''' <summary>
    ''' Both tsk and whichvalue are ByRef, so the normalised field name written back at the start of
    ''' the body is visible to the caller afterwards. ObjProject and ObjMilestones are not used
    ''' directly here; they are only forwarded to the formatting helpers. The return value is always
    ''' a String: either text built from a property, or one of the fixed markers "", " ", "0" or
    ''' "NA".
    ''' </summary>
    Function GetTaskValueAssignmentData(ByRef tsk As MSProject.Task, ByRef whichvalue As String, ObjProject As MSProject.Project, ObjMilestones As Object) As String
        ' FNname is module-level state, so whatever the previous caller stored there is
        ' overwritten on entry; it is assigned again further down before any field is read.
        FNname = "GetTaskValueAssignmentData"
        ' "NA" is the fallback for every path that never assigns result. This covers unmatched
        ' names, date fields that fail MDateChk, empty branches, and exceptions thrown before the
        ' assignment in a case.
        Dim result As String = "NA"

        ' These locals are shared by all the cases. Only the one case that runs assigns them, so
        ' no value carries over from one call to the next.
        Dim TestMilesdate As Boolean
        Dim SmartvalueLen As Integer
        Dim SmartvalueStart As Integer
        Dim daysused As Integer
        Dim outputformat As Integer
        Dim adouble As Double


        ' This single reference serves every case that reads assignment-level fields such as work,
        ' dates, flags and number fields. Cost, text and duration cases read through tsk instead.
        Dim asgn As MSProject.Assignment
        ' This second assignment is the FNname value in effect while the Select runs and when the
        ' Catch logs an error.
        FNname = "GetTaskValueassignmentdata"
        ' The current row number is recorded in the module-level errortext before any property is
        ' read, so the row context is already set if a read fails.
        errortext = "currentrow: " & CStr(currentrow)
        ' Whatever the incoming name is, result still holds "NA" when the Select begins, so the
        ' fallback does not depend on this check.
        If whichvalue <> "smartcolumn" Then
            result = "NA"
        End If
        ' Lowercasing happens before FixedUpText, so FixedUpText only ever sees lowercase input.
        ' Every Case label below is written in lowercase to match; a label with a capital letter
        ' could never be selected.
        whichvalue = LCase(whichvalue)
        ' Because whichvalue is ByRef, this normalised text replaces the caller's original string.
        ' A caller that reuses the variable afterwards gets the lowercased, fixed-up form.
        whichvalue = FixedUpText(whichvalue)
        ' The Task reference is bound to an Assignment variable outside the Try. If this
        ' conversion raises an exception, it reaches the caller directly instead of being logged
        ' below.
        asgn = tsk
        ' Everything inside this block is covered by the Catch. A failing property read or helper
        ' call leaves result at its last value, and the method still returns normally.
        Try
            ' Matching is exact string equality on the normalised name. This is why many fields
            ' list both a joined form ("actualcost") and a spaced form ("actual cost"); any other
            ' spelling falls through to "NA".
            Select Case whichvalue
                ' "none" deliberately returns an empty string rather than "NA", so the caller can
                ' tell a blank column apart from an unsupported field.
                Case "none"
                    result = ""
                ' Result is set to "NA" before the property read, so a failing read still returns
                ' "NA". Int drops any fraction before the percent sign is added; for example, 66.7
                ' becomes "66%".
                Case "percentcomplete"
                    result = "NA"
                    result = CStr(Int(asgn.PercentWorkComplete)) & "%"
                Case "%complete"
                    result = "NA"
                    result = CStr(Int(asgn.PercentWorkComplete)) & "%"
                ' All three spellings give the same text as "percentcomplete" and "%complete"
                ' above: PercentWorkComplete, truncated by Int, with "%" appended.
                Case "%workcomplete", "percentworkcomplete", "percent work complete"
                    result = CStr(Int(asgn.PercentWorkComplete)) & "%"

                ' Cost fields are read through tsk and formatted by Smartnumber, rather than being
                ' converted to text directly.
                Case "actualcost", "actual cost"
                    result = Smartnumber(tsk.ActualCost)
                ' This field name is recognised but not supported for this row type. Naming it
                ' explicitly gives the same "NA" as an unknown name, but shows that it was
                ' considered.
                Case "actualduration", "actual duration"
                    result = "NA"
                Case "actualfinish", "actual finish"
                    ' Date fields follow a two-step pattern. MDateChk must accept the date before
                    ' it is formatted; when it does not, result stays "NA". The same property is
                    ' read twice, once for the check and once for formatting.
                    TestMilesdate = MDateChk(asgn.ActualFinish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.ActualFinish)
                    End If
                Case "actualovertimecost", "actual overtime cost"
                    result = Smartnumber(tsk.ActualOvertimeCost)
                Case "actualovertimework", "actual overtime work"
                    ' Work-type fields are converted to a Double and passed to ComputeDays3 with 2
                    ' and 1 as its second and third arguments. The duration-type cases further
                    ' down pass 1 and 1 in the same positions.
                    adouble = Smartobjecttostringtodouble2(asgn.ActualOvertimeWork)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)

                Case "actualstart", "actual start"
                    TestMilesdate = MDateChk(asgn.ActualStart, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.ActualStart)
                    End If
                Case "actualwork", "actual work"
                    adouble = Smartobjecttostringtodouble2(asgn.ActualWork)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)
                ' Earned-value amounts such as ACWP, BCWP and BCWS are read from the task and
                ' formatted with Smartnumber, in the same way as the cost fields.
                Case "acwp"
                    result = Smartnumber(tsk.ACWP)
                ' "assignment" returns an empty string, while "assignmentdelay" and
                ' "assignmentunits" below return a single space. The caller receives three
                ' different blank-looking values: "", " " and "NA".
                Case "assignment"
                    result = ""
                Case "assignmentdelay", "assignment delay"
                    result = " "
                Case "assignmentunits", "assignment units"
                    result = " "
                Case "baselinecost", "baseline cost"
                    result = Smartnumber(tsk.BaselineCost)
                Case "baselineduration", "baseline duration"
                    ' Duration-type fields read through tsk. They pass 1 and 1 to ComputeDays3,
                    ' held in SmartvalueLen and SmartvalueStart; only the values and their
                    ' positions matter to the call, not the variable names.
                    adouble = Smartobjecttostringtodouble2(tsk.BaselineDuration)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "baselinefinish", "baseline finish"
                    TestMilesdate = MDateChk(asgn.BaselineFinish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.BaselineFinish)
                    End If
                Case "baselinestart", "baseline start"
                    TestMilesdate = MDateChk(asgn.BaselineStart, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.BaselineStart)
                    End If
                Case "baselinework", "baseline work"
                    adouble = Smartobjecttostringtodouble2(asgn.BaselineWork)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)
                Case "baseline1cost", "baseline1 cost"
                    ' Unlike the other baseline cost fields, Baseline1Cost is read through asgn
                    ' and assigned to the String result directly. Its text therefore comes from
                    ' VB's implicit conversion rather than from Smartnumber.
                    result = asgn.Baseline1Cost
                Case "baseline1duration", "baseline1 duration"
                    ' Baseline durations, including this one, are read through tsk, while the
                    ' matching baseline start, finish and work fields are read through asgn.
                    adouble = Smartobjecttostringtodouble2(tsk.Baseline1Duration)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)

                Case "baseline1finish", "baseline1 finish"
                    TestMilesdate = MDateChk(asgn.Baseline1Finish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline1Finish)
                    End If
                Case "baseline1start", "baseline1 start"
                    TestMilesdate = MDateChk(asgn.Baseline1Start, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline1Start)
                    End If
                Case "baseline1work", "baseline1 work"
                    adouble = Smartobjecttostringtodouble2(asgn.Baseline1Work)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)
                Case "baseline2cost", "baseline2 cost"
                    result = Smartnumber(tsk.Baseline2Cost)
                Case "baseline2duration", "baseline2 duration"
                    adouble = Smartobjecttostringtodouble2(tsk.Baseline2Duration)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "baseline2finish", "baseline2 finish"
                    TestMilesdate = MDateChk(asgn.Baseline2Finish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline2Finish)
                    End If
                Case "baseline2start", "baseline2 start"
                    TestMilesdate = MDateChk(asgn.Baseline2Start, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline2Start)
                    End If
                Case "baseline2work", "baseline2 work"
                    adouble = Smartobjecttostringtodouble2(asgn.Baseline2Work)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)
                Case "baseline3cost", "baseline3 cost"
                    result = Smartnumber(tsk.Baseline3Cost)
                Case "baseline3duration", "baseline3 duration"
                    adouble = Smartobjecttostringtodouble2(tsk.Baseline3Duration)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "baseline3finish", "baseline3 finish"
                    TestMilesdate = MDateChk(asgn.Baseline3Finish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline3Finish)
                    End If
                Case "baseline3start", "baseline3 start"
                    TestMilesdate = MDateChk(asgn.Baseline3Start, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline3Start)
                    End If
                Case "baseline3work", "baseline3 work"
                    adouble = Smartobjecttostringtodouble2(asgn.Baseline3Work)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)
                Case "baseline4cost", "baseline4 cost"
                    result = Smartnumber(tsk.Baseline4Cost)
                Case "baseline4duration", "baseline4 duration"
                    adouble = Smartobjecttostringtodouble2(tsk.Baseline4Duration)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "baseline4finish", "baseline4 finish"
                    TestMilesdate = MDateChk(asgn.Baseline4Finish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline4Finish)
                    End If
                Case "baseline4start", "baseline4 start"
                    TestMilesdate = MDateChk(asgn.Baseline4Start, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline4Start)
                    End If
                Case "baseline4work", "baseline4 work"
                    adouble = Smartobjecttostringtodouble2(asgn.Baseline4Work)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)
                Case "baseline5cost", "baseline5 cost"
                    result = Smartnumber(tsk.Baseline5Cost)
                Case "baseline5duration", "baseline5 duration"
                    adouble = Smartobjecttostringtodouble2(tsk.Baseline5Duration)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "baseline5finish", "baseline5 finish"
                    TestMilesdate = MDateChk(asgn.Baseline5Finish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline5Finish)
                    End If
                Case "baseline5start", "baseline5 start"
                    TestMilesdate = MDateChk(asgn.Baseline5Start, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline5Start)
                    End If
                Case "baseline5work", "baseline5 work"
                    adouble = Smartobjecttostringtodouble2(asgn.Baseline5Work)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)
                Case "baseline6cost", "baseline6 cost"
                    result = Smartnumber(tsk.Baseline6Cost)
                Case "baseline6duration", "baseline6 duration"
                    adouble = Smartobjecttostringtodouble2(tsk.Baseline6Duration)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "baseline6finish", "baseline6 finish"
                    TestMilesdate = MDateChk(asgn.Baseline6Finish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline6Finish)
                    End If
                Case "baseline6start", "baseline6 start"
                    TestMilesdate = MDateChk(asgn.Baseline6Start, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline6Start)
                    End If
                Case "baseline6work", "baseline6 work"
                    adouble = Smartobjecttostringtodouble2(asgn.Baseline6Work)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)
                Case "baseline7cost", "baseline7 cost"
                    result = Smartnumber(tsk.Baseline7Cost)
                Case "baseline7duration", "baseline7 duration"
                    adouble = Smartobjecttostringtodouble2(tsk.Baseline7Duration)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "baseline7start", "baseline7 start"
                    TestMilesdate = MDateChk(asgn.Baseline7Start, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline7Start)
                    End If
                Case "baseline7finish", "baseline7 finish"
                    TestMilesdate = MDateChk(asgn.Baseline7Finish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline7Finish)
                    End If
                    ' For baseline 7 to 10 finish, this second check formats the date even when
                    ' MDateChk rejected it above. For example, with majortypestring "performance"
                    ' and ptemplatename "schedulevariance", a finish that failed the check still
                    ' returns a formatted date instead of "NA". The And evaluates both
                    ' comparisons.
                    If majortypestring = "performance" And ptemplatename = "schedulevariance" Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline7Finish)
                    End If
                Case "baseline7work", "baseline7 work"
                    adouble = Smartobjecttostringtodouble2(asgn.Baseline7Work)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)
                Case "baseline8cost", "baseline8 cost"
                    result = Smartnumber(tsk.Baseline8Cost)
                Case "baseline8duration", "baseline8 duration"
                    adouble = Smartobjecttostringtodouble2(tsk.Baseline8Duration)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "baseline8finish", "baseline8 finish"
                    TestMilesdate = MDateChk(asgn.Baseline8Finish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline8Finish)
                    End If
                    If majortypestring = "performance" And ptemplatename = "schedulevariance" Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline8Finish)
                    End If
                Case "baseline8start", "baseline8 start"
                    TestMilesdate = MDateChk(asgn.Baseline8Start, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline8Start)
                    End If
                Case "baseline8work", "baseline8 work"
                    adouble = Smartobjecttostringtodouble2(asgn.Baseline8Work)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)
                Case "baseline9cost", "baseline9 cost"
                    result = Smartnumber(tsk.Baseline9Cost)
                Case "baseline9duration", "baseline9 duration"
                    adouble = Smartobjecttostringtodouble2(tsk.Baseline9Duration)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "baseline9finish", "baseline9 finish"
                    TestMilesdate = MDateChk(asgn.Baseline9Finish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline9Finish)
                    End If
                    If majortypestring = "performance" And ptemplatename = "schedulevariance" Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline9Finish)
                    End If
                Case "baseline9start", "baseline9 start"
                    TestMilesdate = MDateChk(asgn.Baseline9Start, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline9Start)
                    End If
                Case "baseline9work", "baseline9 work"
                    adouble = Smartobjecttostringtodouble2(asgn.Baseline9Work)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)
                Case "baseline10cost", "baseline10 cost"
                    result = Smartnumber(tsk.Baseline10Cost)
                Case "baseline10duration", "baseline10 duration"
                    adouble = Smartobjecttostringtodouble2(tsk.Baseline10Duration)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "baseline10finish", "baseline10 finish"
                    TestMilesdate = MDateChk(asgn.Baseline10Finish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline10Finish)
                    End If
                    If majortypestring = "performance" And ptemplatename = "schedulevariance" Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline10Finish)
                    End If
                Case "baseline10start", "baseline10 start"
                    TestMilesdate = MDateChk(asgn.Baseline10Start, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Baseline10Start)
                    End If
                Case "baseline10work", "baseline10 work"
                    adouble = Smartobjecttostringtodouble2(asgn.Baseline10Work)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)

                Case "bcwp"
                    result = Smartnumber(tsk.BCWP)
                Case "bcws"
                    result = Smartnumber(tsk.BCWS)
                Case "confirmed"
                    ' Confirmed is assigned straight to result, so its text comes from VB's
                    ' implicit conversion of the property value, with no formatting helper.
                    result = asgn.Confirmed

                ' This run of "NA" cases covers task-level fields such as constraints, contact,
                ' CPI and critical. They are listed only so that the names are known; each returns
                ' the same marker as an unknown name.
                Case "constraintdate", "constraint date"
                    result = "NA"
                Case "constrainttype", "constraint type"
                    result = "NA"
                Case "contact"
                    result = "NA"
                Case "cost"
                    result = Smartnumber(tsk.Cost)
                ' Custom cost fields 1 to 10 come from the task and go through Smartnumber, like
                ' the built-in cost fields above.
                Case "cost1"
                    result = Smartnumber(tsk.Cost1)
                Case "cost2"
                    result = Smartnumber(tsk.Cost2)
                Case "cost3"
                    result = Smartnumber(tsk.Cost3)
                Case "cost4"
                    result = Smartnumber(tsk.Cost4)
                Case "cost5"
                    result = Smartnumber(tsk.Cost5)
                Case "cost6"
                    result = Smartnumber(tsk.Cost6)
                Case "cost7"
                    result = Smartnumber(tsk.Cost7)
                Case "cost8"
                    result = Smartnumber(tsk.Cost8)
                Case "cost9"
                    result = Smartnumber(tsk.Cost9)
                Case "cost10"
                    result = Smartnumber(tsk.Cost10)
                Case "cost variance", "costvariance"
                    result = Smartnumber(tsk.CostVariance)

                Case "cpi"
                    result = "NA"
                Case "created"
                    result = "NA"
                Case "critical"
                    result = "NA"
                Case "cv"
                    result = Smartnumber(tsk.CV)
                Case "cv%", "cv %"
                    result = "NA"
                Case "cvpercent", "cv percent"
                    result = "NA"
                Case "date1"
                    ' Custom date fields 1 to 10 follow the MDateChk-then-format pattern. A
                    ' rejected date leaves "NA", and unlike baseline 7 to 10 finish there is no
                    ' template-based override.
                    TestMilesdate = MDateChk(asgn.Date1, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Date1)
                    End If
                Case "date2"
                    TestMilesdate = MDateChk(asgn.Date2, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Date2)
                    End If
                Case "date3"
                    TestMilesdate = MDateChk(asgn.Date3, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Date3)
                    End If
                Case "date4"
                    TestMilesdate = MDateChk(asgn.Date4, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Date4)
                    End If
                Case "date5"
                    TestMilesdate = MDateChk(asgn.Date5, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Date5)
                    End If
                Case "date6"
                    TestMilesdate = MDateChk(asgn.Date6, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Date6)
                    End If
                Case "date7"
                    TestMilesdate = MDateChk(asgn.Date7, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Date7)
                    End If
                Case "date8"
                    TestMilesdate = MDateChk(asgn.Date8, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Date8)
                    End If
                Case "date9"
                    TestMilesdate = MDateChk(asgn.Date9, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Date9)
                    End If
                Case "date10"
                    TestMilesdate = MDateChk(asgn.Date10, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Date10)
                    End If

                Case "deadline"
                    ' CObj switches to late binding, so deadline is looked up by name at run time.
                    ' If the object has no such member, the resulting exception is caught below
                    ' and result stays "NA".
                    TestMilesdate = MDateChk(CObj(asgn).deadline, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, CObj(asgn).deadline)
                    End If
                Case "duration"
                    ' "duration" reads the task's Duration, while "duration1" to "duration10" read
                    ' the custom duration fields through asgn. All of them use the 1, 1 duration
                    ' formatting.
                    adouble = Smartobjecttostringtodouble2(tsk.Duration)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "duration1"
                    adouble = Smartobjecttostringtodouble2(asgn.Duration1)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "duration2"
                    adouble = Smartobjecttostringtodouble2(asgn.Duration2)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "duration3"
                    adouble = Smartobjecttostringtodouble2(asgn.Duration3)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "duration4"
                    adouble = Smartobjecttostringtodouble2(asgn.Duration4)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "duration5"
                    adouble = Smartobjecttostringtodouble2(asgn.Duration5)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "duration6"
                    adouble = Smartobjecttostringtodouble2(asgn.Duration6)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "duration7"
                    adouble = Smartobjecttostringtodouble2(asgn.Duration7)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "duration8"
                    adouble = Smartobjecttostringtodouble2(asgn.Duration8)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "duration9"
                    adouble = Smartobjecttostringtodouble2(asgn.Duration9)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "duration10"
                    adouble = Smartobjecttostringtodouble2(asgn.Duration10)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)

                Case "durationvariance", "duration variance"
                    result = "NA"
                Case "eac"
                    ' Late-bound reads such as eac, earnedvalueMethod and estimated are resolved
                    ' by name at run time. Their values reach the String result through implicit
                    ' conversion, with no formatting helper.
                    result = CObj(asgn).eac
                Case "earlyfinish", "early finish"
                    result = "NA"
                Case "earlystart", "early start"
                    result = "NA"
                Case "earnedvaluemethod", "earned value method"
                    result = CObj(asgn).earnedvalueMethod
                Case "effortdriven", "effort driven"
                    result = "NA"
                Case "estimated"
                    result = CObj(asgn).estimated
                Case "external task", "externaltask"
                    result = "NA"
                Case "finish"
                    ' Finish and custom finish fields 1 to 10 use the usual MDateChk gate, so an
                    ' unacceptable date produces "NA" rather than formatted text.
                    TestMilesdate = MDateChk(asgn.Finish, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Finish)
                    End If
                Case "finish1"
                    TestMilesdate = MDateChk(asgn.Finish1, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Finish1)
                    End If
                Case "finish2"
                    TestMilesdate = MDateChk(asgn.Finish2, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Finish2)
                    End If
                Case "finish3"
                    TestMilesdate = MDateChk(asgn.Finish3, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Finish3)
                    End If
                Case "finish4"
                    TestMilesdate = MDateChk(asgn.Finish4, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Finish4)
                    End If
                Case "finish5"
                    TestMilesdate = MDateChk(asgn.Finish5, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Finish5)
                    End If
                Case "finish6"
                    TestMilesdate = MDateChk(asgn.Finish6, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Finish6)
                    End If
                Case "finish7"
                    TestMilesdate = MDateChk(asgn.Finish7, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Finish7)
                    End If
                Case "finish8"
                    TestMilesdate = MDateChk(asgn.Finish8, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Finish8)
                    End If
                Case "finish9"
                    TestMilesdate = MDateChk(asgn.Finish9, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Finish9)
                    End If
                Case "finish10"
                    TestMilesdate = MDateChk(asgn.Finish10, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Finish10)
                    End If

                Case "finishslack", "finish slack"
                    result = "NA"
                Case "finishvariance", "finish variance"
                    result = "NA"
                Case "fixedcost", "fixed cost"
                    result = "NA"
                Case "fixedcostaccrual", "fixed cost accrual"
                    result = "NA"
                Case "flag1"
                    ' Flag values are assigned to the String result without formatting, so the
                    ' text is whatever VB's implicit conversion produces for the property value.
                    result = asgn.Flag1
                Case "flag2"
                    result = asgn.Flag2
                Case "flag3"
                    result = asgn.Flag3
                Case "flag4"
                    result = asgn.Flag4
                Case "flag5"
                    result = asgn.Flag5
                Case "flag6"
                    result = asgn.Flag6
                Case "flag7"
                    result = asgn.Flag7
                Case "flag8"
                    result = asgn.Flag8
                Case "flag9"
                    result = asgn.Flag9
                Case "flag10"
                    result = asgn.Flag10
                Case "flag11"
                    result = asgn.Flag11
                Case "flag12"
                    result = asgn.Flag12
                Case "flag13"
                    result = asgn.Flag13
                Case "flag14"
                    result = asgn.Flag14
                Case "flag15"
                    result = asgn.Flag15
                Case "flag16"
                    result = asgn.Flag16
                Case "flag17"
                    result = asgn.Flag17
                Case "flag18"
                    result = asgn.Flag18
                Case "flag19"
                    result = asgn.Flag19
                Case "flag20"
                    result = asgn.Flag20
                Case "freeslack", "free slack"
                    result = "NA"
                Case "guid", "projectserverguid"
                    ' Both "guid" and "projectserverguid" return the same Guid value, as text.
                    result = asgn.Guid

                Case "hidebar", "hide bar"
                    result = "NA"

                Case "hyperlink"
                    result = asgn.Hyperlink

                Case "hyperlinkaddress", "hyperlink address"
                    result = asgn.HyperlinkAddress

                Case "hyperlinkhref", "hyperlink href"
                    result = asgn.HyperlinkHREF
                Case "hyperlink subaddress", "hyperlinksubaddress"
                    result = asgn.HyperlinkSubAddress
                ' Three spellings, "taskid", "id" and "task id", all return the TaskID of the
                ' assignment.
                Case "taskid", "id", "task id"
                    result = asgn.TaskID
                Case "latefinish", "late finish"
                    result = "NA"
                Case "latestart", "late start"
                    result = "NA"
                Case "levelindividualassignments", "level individual assignments", "levelassignments"
                    result = "NA"
                Case "levelingcansplit", "leveling can split"
                    result = "NA"
                Case "levelingdelay", "leveling delay"
                    ' LevelingDelay is returned as its raw converted value. It does not go through
                    ' ComputeDays3, unlike the work and duration fields.
                    result = asgn.LevelingDelay
                Case "linkedfields", "linked fields"
                    result = asgn.LinkedFields
                Case "marked"
                    result = "NA"
                Case "milestone"
                    result = "NA"
                Case "name"
                    ' "name" returns TaskName from the assignment view, not a Name property.
                    result = asgn.TaskName
                Case "notes"
                    result = asgn.Notes

                Case "number1"
                    ' Number fields 1 to 20 are returned as their raw converted values, with no
                    ' Smartnumber formatting, unlike cost values.
                    result = asgn.Number1
                Case "number2"
                    result = asgn.Number2
                Case "number3"
                    result = asgn.Number3
                Case "number4"
                    result = asgn.Number4
                Case "number5"
                    result = asgn.Number5
                Case "number6"
                    result = asgn.Number6
                Case "number7"
                    result = asgn.Number7
                Case "number8"
                    result = asgn.Number8
                Case "number9"
                    result = asgn.Number9
                Case "number10"
                    result = asgn.Number10
                Case "number11"
                    result = asgn.Number11
                Case "number12"
                    result = asgn.Number12
                Case "number13"
                    result = asgn.Number13
                Case "number14"
                    result = asgn.Number14
                Case "number15"
                    result = asgn.Number15
                Case "number16"
                    result = asgn.Number16
                Case "number17"
                    result = asgn.Number17
                Case "number18"
                    result = asgn.Number18
                Case "number19"
                    result = asgn.Number19
                Case "number20"
                    result = asgn.Number20
                Case "objects"
                    result = "NA"
                Case "outlinecode1", "outline code1"
                    ' Outline code fields 1 to 10 are read late-bound, so a missing member or
                    ' failing read is handled by the Catch and yields "NA".
                    result = CObj(asgn).OutlineCode1
                Case "outlinecode2", "outline code2"
                    result = CObj(asgn).OutlineCode2
                Case "outlinecode3", "outline code3"
                    result = CObj(asgn).OutlineCode3
                Case "outlinecode4", "outline code4"
                    result = CObj(asgn).OutlineCode4
                Case "outlinecode5", "outline code5"
                    result = CObj(asgn).OutlineCode5
                Case "outlinecode6", "outline code6"
                    result = CObj(asgn).OutlineCode6
                Case "outlinecode7", "outline code7"
                    result = CObj(asgn).OutlineCode7
                Case "outlinecode8", "outline code8"
                    result = CObj(asgn).OutlineCode8
                Case "outlinecode9", "outline code9"
                    result = CObj(asgn).OutlineCode9
                Case "outlinecode10", "outline code10"
                    result = CObj(asgn).OutlineCode10
                Case "outlinelevel", "outline level"
                    result = "NA"
                Case "taskoutlinenumber", "outlinenumber", "task outline number", "outline number"
                    result = "NA"
                Case "overallocated"
                    ' Overallocated is returned as its raw converted value.
                    result = asgn.Overallocated
                Case "overtimecost", "overtime cost"
                    ' OvertimeCost is assigned directly and not passed through Smartnumber, so its
                    ' text format can differ from the formatted cost fields above.
                    result = asgn.OvertimeCost
                Case "overtimework", "overtime work"
                    adouble = Smartobjecttostringtodouble2(asgn.OvertimeWork)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)
                Case "physical%complete", "physical % complete", "physical percent complete", "physicalpercentcomplete"
                    result = "NA"
                Case "predecessors"
                    result = "NA"
                Case "preleveledfinish", "preleveled finish"
                    result = "NA"
                Case "preleveledstart", "preleveled start"
                    result = "NA"
                Case "priority"
                    result = "NA"
                Case "project"
                    result = asgn.Project
                Case "recurring"
                    result = CObj(asgn).recurring
                Case "regularwork", "regular work"
                    ' RegularWork passes 2 and 1 to ComputeDays3 through the SmartvalueLen and
                    ' SmartvalueStart variables. The call is therefore identical to the work-type
                    ' cases that use outputformat and daysused.
                    adouble = Smartobjecttostringtodouble2(asgn.RegularWork)
                    SmartvalueLen = 2
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)
                Case "remainingcost", "remaining cost"
                    ' RemainingCost is read through asgn yet formatted with Smartnumber. By
                    ' contrast, RemainingOvertimeCost below is assigned directly.
                    result = Smartnumber(asgn.RemainingCost)

                Case "remainingduration", "remaining duration"
                    result = "NA"
                ' Only the joined spelling "remainingwork" is listed here, so "remaining work"
                ' falls through to "NA" unless FixedUpText rewrites it.
                Case "remainingwork"
                    adouble = Smartobjecttostringtodouble2(asgn.RemainingWork)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)

                Case "remainingovertimecost", "remaining overtime cost"
                    ' RemainingOvertimeCost is returned as its raw converted value, without
                    ' Smartnumber formatting.
                    result = asgn.RemainingOvertimeCost
                Case "remainingovertimework", "remaining overtime work"
                    adouble = Smartobjecttostringtodouble2(asgn.RemainingOvertimeWork)
                    SmartvalueLen = 2
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)

                Case "resourcegroup", "resource group"
                    result = "NA"
                Case "resourceinitials", "resource initials"
                    result = "NA"
                Case "resourcenames", "resource names"
                    ' The plural field name "resourcenames" maps to the singular ResourceName
                    ' property of the assignment.
                    result = asgn.ResourceName
                Case "resourcephonetics", "resource phonetics"
                    result = "NA"
                Case "responsepending", "response pending"
                    result = "NA"
                Case "resume"
                    result = "NA"
                Case "rollup"
                    result = "NA"
                Case "spi"
                    result = CObj(asgn).spi
                Case "start"
                    TestMilesdate = MDateChk(asgn.Start, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Start)
                    End If
                Case "start1"
                    TestMilesdate = MDateChk(asgn.Start1, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Start1)
                    End If
                Case "start2"
                    TestMilesdate = MDateChk(asgn.Start2, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Start2)
                    End If
                Case "start3"
                    TestMilesdate = MDateChk(asgn.Start3, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Start3)
                    End If
                Case "start4"
                    TestMilesdate = MDateChk(asgn.Start4, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Start4)
                    End If
                Case "start5"
                    TestMilesdate = MDateChk(asgn.Start5, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Start5)
                    End If
                Case "start6"
                    TestMilesdate = MDateChk(asgn.Start6, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Start6)
                    End If
                Case "start7"
                    TestMilesdate = MDateChk(asgn.Start7, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Start7)
                    End If
                Case "start8"
                    TestMilesdate = MDateChk(asgn.Start8, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Start8)
                    End If
                Case "start9"
                    TestMilesdate = MDateChk(asgn.Start9, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Start9)
                    End If
                Case "start10"
                    TestMilesdate = MDateChk(asgn.Start10, ObjMilestones)
                    If TestMilesdate = True Then
                        result = FormatTheDateStringShort(ObjMilestones, asgn.Start10)
                    End If
                Case "startslack", "start slack"
                    ' StartSlack is read late-bound, then formatted as a duration with 1 and 1
                    ' passed to ComputeDays3.
                    adouble = Smartobjecttostringtodouble2(CObj(asgn).StartSlack)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)

                Case "startvariance"
                    ' Only "startvariance" is listed, with no spaced alias, so "start variance"
                    ' falls through to "NA" unless FixedUpText rewrites it.
                    adouble = Smartobjecttostringtodouble2(asgn.StartVariance)
                    SmartvalueLen = 1
                    SmartvalueStart = 1
                    result = ComputeDays3(adouble, SmartvalueLen, SmartvalueStart, ObjProject, ObjMilestones)

                Case "status"
                    result = "NA"
                Case "statusindicator", "status indicator"
                    ' The status indicator is read late-bound and returned as its converted value.
                    result = CObj(asgn).statusindicator
                Case "stop"
                    result = "NA"
                Case "successors"
                    result = "NA"
                Case "summary"
                    result = "NA"
                Case "sv"
                    ' SV is returned as its raw converted value. The percentage form below is read
                    ' late-bound.
                    result = asgn.SV
                Case "sv%", "sv %", "sv percent", "svpercent"
                    result = CObj(asgn).SVPercent
                    ' This case also sets the module-level Heading1 to "sv%", a side effect that
                    ' no other case in this method produces.
                    Heading1 = "sv%"
                Case "taskcalendar"
                    result = CObj(asgn).taskcalendar
                Case "tcpi"
                    result = CObj(asgn).TCPI
                Case "teamstatuspending", "team status pending"
                    result = asgn.TeamStatusPending
                Case "text1"
                    ' Text fields 1 to 30 are read through tsk, not asgn.
                    result = tsk.Text1
                Case "text2"
                    result = tsk.Text2
                Case "text3"
                    result = tsk.Text3
                Case "text4"
                    result = tsk.Text4
                Case "text5"
                    result = tsk.Text5
                Case "text6"
                    result = tsk.Text6
                Case "text7"
                    result = tsk.Text7
                Case "text8"
                    result = tsk.Text8
                Case "text9"
                    result = tsk.Text9
                Case "text10"
                    result = tsk.Text10
                Case "text11"
                    result = tsk.Text11
                Case "text12"
                    result = tsk.Text12
                Case "text13"
                    result = tsk.Text13
                Case "text14"
                    result = tsk.Text14
                Case "text15"
                    result = tsk.Text15
                Case "text16"
                    result = tsk.Text16
                Case "text17"
                    result = tsk.Text17
                Case "text18"
                    result = tsk.Text18
                Case "text19"
                    result = tsk.Text19
                Case "text20"
                    result = tsk.Text20
                Case "text21"
                    result = tsk.Text21
                Case "text22"
                    result = tsk.Text22
                Case "text23"
                    result = tsk.Text23
                Case "text24"
                    result = tsk.Text24
                Case "text25"
                    result = tsk.Text25
                Case "text26"
                    result = tsk.Text26
                Case "text27"
                    result = tsk.Text27
                Case "text28"
                    result = tsk.Text28
                Case "text29"
                    result = tsk.Text29
                Case "text30"
                    result = tsk.Text30
                ' Only the spaced form "total slack" is listed, so "totalslack" reaches "NA"
                ' unless FixedUpText turns it into the spaced form.
                Case "total slack"
                    result = "NA"
                Case "type"
                    result = "NA"
                Case "uniqueid", "unique id"
                    ' "uniqueid" returns the task's unique ID as seen from the assignment, through
                    ' TaskUniqueID.
                    result = asgn.TaskUniqueID
                ' This branch is empty, so the predecessor and successor ID lists return "NA"
                ' through the default.
                Case "uniqueidpredecessors", "unique id predecessors", "uniqueidsuccessors", "unique id successors"
                Case "vac"
                    ' VAC is returned as its raw converted value.
                    result = asgn.VAC

                Case "wbs"
                    ' The WBS text is built from the module-level taskuniqueid and taskid, not
                    ' from tsk, so those values must already describe this row. The parentheses
                    ' pass them by value, so GetWBSString cannot change them.
                    result = GetWBSString((taskuniqueid), (taskid), ObjProject, ObjMilestones)

                Case "wbspredecessors", "wbs predecessors"
                    result = "NA"
                Case "wbssuccessors", "wbs successors"
                    result = "NA"
                Case "work"
                    ' Work is converted to a Double and formatted with 2 and 1, the standard
                    ' work-type combination used throughout.
                    adouble = Smartobjecttostringtodouble2(asgn.Work)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)

                Case "work variance", "workvariance"
                    ' WorkVariance is formatted like Work, so a negative variance reaches
                    ' ComputeDays3 as a negative Double.
                    adouble = Smartobjecttostringtodouble2(asgn.WorkVariance)
                    outputformat = 2
                    daysused = 1
                    result = ComputeDays3(adouble, outputformat, daysused, ObjProject, ObjMilestones)

                ' This comparison converts whichvalue to a number, so only text that reads as 1001
                ' selects this case. Text that cannot be converted makes the comparison throw; the
                ' Catch logs it and result stays "NA".
                Case Is = 1001
                    ' The And evaluates both MDateChk calls, and the day difference is computed
                    ' only when both dates are accepted.
                    TestMilesdate = MDateChk(asgn.Finish, ObjMilestones) And MDateChk(asgn.BaselineFinish, ObjMilestones)
                    If TestMilesdate = True Then
                        ' DateDiff counts days from Finish to BaselineFinish. For example, a
                        ' finish on day 10 and a baseline finish on day 13 gives "3", and a finish
                        ' later than the baseline gives a negative number.
                        result = DateDiff("d", asgn.Finish, asgn.BaselineFinish)
                    Else
                        ' When either date is rejected, this case returns "0" rather than "NA", so
                        ' the caller always gets a number here.
                        result = "0"
                    End If
            End Select
        Catch ex As Exception
            ' The error is logged with a fixed code and this method's name, and execution
            ' continues to Return. The caller therefore receives result as it stood when the
            ' exception occurred.
            Logerrormessage("E1", "GetTaskValueassignmentdata")
        End Try
        ' This single exit returns result from every path, including the logged-exception path, so
        ' the method returns normally unless the bind to asgn above throws.
        Return result
    End Function
End Module

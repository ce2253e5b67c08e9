Imports System.Math
Imports System.Windows.Forms
Imports Microsoft
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports System.Text.RegularExpressions
Imports System.Timers
Imports VB = Microsoft.VisualBasic

Imports System.Reflection

Imports System.Management
Imports BrasaFen

Imports Microsoft.Office.Interop.MSProject


Partial Public Module MPCaltezo

    ''' <summary>
    ''' Returns one named field of an assignment as display text. Fields an assignment does not
    ''' carry return "NA". whichvalue is changed in place, and FNname, errortext and sometimes
    ''' Heading1 are written as shared state.
    ''' </summary>
    Function GetTaskValueAssignmentData(ByRef tsk As MSProject.Task, ByRef whichvalue As String) As String
        ' FNname is written twice during setup. The later write, spelled with a lowercase
        ' "assignmentdata", is the value anything reading FNname sees while this call runs and
        ' after it returns.
        FNname = "GetTaskValueAssignmentData"
        ' This is the default result. It comes back for any name not matched below, and for any
        ' branch that throws before it assigns a value.
        GetTaskValueassignmentdata = "NA"
        ' This replaces the value written at the top. The two strings differ only in letter case,
        ' so code that compares FNname case-sensitively sees only this spelling.
        FNname = "GetTaskValueassignmentdata"
        ' errortext and FNname are not locals; every call overwrites them. errortext is set before
        ' any field is read.
        errortext = "currentrow: " & currentrow
        ' The test runs before whichvalue is lowercased, so it is case-sensitive. Only the exact
        ' text "smartcolumn" skips the assignment, while "SmartColumn" takes it. Either way the
        ' result already holds NA at this point, so the caller sees no difference yet.
        If whichvalue <> "smartcolumn" Then
            ' VB identifiers ignore case. This name and the GetTaskValueassignmentdata spelling
            ' used in every branch below are the same implicit return variable. Whatever is last
            ' assigned to it before the function ends, normally or through the Catch, is what the
            ' caller receives.
            GetTaskValueAssignmentData = "NA"

        End If

        ' tval1 is a new local on every call and starts at 0. Only the work, duration and slack
        ' branches fill it, each just before it is passed to ComputeDays3, so no value carries
        ' over from one branch or call to another.
        Dim tval1 As Double
        ' whichvalue is ByRef, so the caller's variable is lowercased and fixed up as well. Every
        ' Case label below is lowercase, so matching depends on this step.
        whichvalue = LCase(whichvalue)
        ' Both spaced and unspaced spellings are listed in many Case labels because the name may
        ' arrive in either form after this step.
        whichvalue = FixedUpText(whichvalue)


        ' asn has the Assignment interface type. After the assignment that follows, asn and tsk
        ' refer to the same object. The branches below read each property through whichever of the
        ' two typed views they name, so moving a read from tsk to asn or back changes which
        ' interface is asked for it.
        Dim asn As MSProject.Assignment
        ' tsk must be an object that also answers as an Assignment. This conversion runs before
        ' the Try, so if it fails the exception goes to the caller and is not logged here.
        asn = tsk


        ' A failure while reading a field is logged and swallowed. The caller gets whatever value
        ' was set before the failure, which is NA for every branch whose only assignment comes
        ' last.
        Try
            ' Cases are tried from top to bottom, and the first label equal to whichvalue wins. A
            ' label list such as "actualcost", "actual cost" matches either text. The comparison
            ' is exact, so any spelling that is not listed, such as a double space or a different
            ' word order, falls through to Case Else with the default result.
            Select Case whichvalue

                ' "none" gives an empty string, unlike an unknown name, which gives NA.
                Case "none"
                    ' This branch reads no property, so it cannot throw. The caller gets an empty
                    ' string, which also differs from the single space returned for assignment
                    ' delay and assignment units.
                    GetTaskValueassignmentdata = ""

                ' The "percentcomplete" name also reads PercentWorkComplete. The three percent
                ' labels therefore give the same text for the same assignment, and none of them
                ' reads a task-level percent complete.
                Case "percentcomplete"
                    ' If reading PercentWorkComplete or applying Int throws on the next line, the
                    ' exception skips that assignment. The Catch logs it, and the NA written here
                    ' is what the caller gets.
                    GetTaskValueassignmentdata = "NA"
                    ' Int truncates toward negative infinity and does not round to the nearest
                    ' whole number. For example, 99.6 becomes "99%", not "100%".
                    GetTaskValueassignmentdata = Int(asn.PercentWorkComplete) & "%"
                Case "%complete"
                    GetTaskValueassignmentdata = "NA"
                    ' Int drops any fraction before "%" is appended. Example: 72 gives "72%".
                    GetTaskValueassignmentdata = Int(asn.PercentWorkComplete) & "%"
                Case "%workcomplete", "percentworkcomplete", "percent work complete"

                    ' This is the same value as "%complete". Example: 100 gives "100%".
                    GetTaskValueassignmentdata = Int(asn.PercentWorkComplete) & "%"

                Case "actualcost", "actual cost"
                    ' Costs are read through tsk and formatted with Smartnumber.
                    GetTaskValueassignmentdata = Smartnumber(tsk.ActualCost)


                ' Actual duration gives NA without reading any property. It never reaches the
                ' Catch, and it differs from actual work, which does read a value.
                Case "actualduration", "actual duration"
                    GetTaskValueassignmentdata = "NA"


                Case "actualfinish", "actual finish"
                    ' Dates are formatted only when MDateChk accepts them. A rejected or empty
                    ' date leaves the result as NA. Every date field below follows this pattern.
                    If MDateChk(asn.ActualFinish) Then
                        ' Every date branch passes the shared objmilestones as the first argument
                        ' of FormatTheDateStringShort. All dates produced in one call are
                        ' therefore formatted against the same module-level object. Whoever sets
                        ' objmilestones affects every date column.
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.ActualFinish)
                    End If

                ' Actual overtime cost comes from the tsk view through Smartnumber. The plain
                ' overtime cost and remaining overtime cost further down are read from asn without
                ' Smartnumber, so equal amounts can print differently in these columns.
                Case "actualovertimecost", "actual overtime cost"
                    GetTaskValueassignmentdata = Smartnumber(tsk.ActualOvertimeCost)


                Case "actualovertimework", "actual overtime work"
                    ' The raw value is turned into a Double first so that ComputeDays3 receives a
                    ' number whatever type the property returns.
                    tval1 = Smartobjecttostringtodouble2(asn.ActualOvertimeWork)
                    ' Work-type fields pass 2 as the second argument of ComputeDays3, while
                    ' duration fields pass 1. A new field should use the same argument as others
                    ' of its kind.
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                ' asn.ActualStart is fetched twice, once for MDateChk and once for formatting.
                ' Each access is a separate property read on the object, so the test and the
                ' formatting use two separate reads.
                Case "actualstart", "actual start"
                    If MDateChk(asn.ActualStart) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.ActualStart)
                    End If

                ' Actual work uses 2 as the second argument, as the other work fields do. The
                ' third argument of ComputeDays3 is 1 in every call in this function.
                Case "actualwork", "actual work"
                    tval1 = Smartobjecttostringtodouble2(asn.ActualWork)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                ' ACWP is read through tsk and formatted by Smartnumber, the same path as BCWP,
                ' BCWS, CV and the cost fields. SV and VAC further down do not follow this path.
                Case "acwp"
                    GetTaskValueassignmentdata = Smartnumber(tsk.ACWP)

                ' "assignment" gives an empty string, as "none" does.
                Case "assignment"
                    GetTaskValueassignmentdata = ""

                ' No property is read here, so every assignment gets the same fixed text for this
                ' column.
                Case "assignmentdelay", "assignment delay"

                    ' This returns a single space, not an empty string or NA. A caller that tests
                    ' for empty text will not treat this value as empty.
                    GetTaskValueassignmentdata = " "

                ' Assignment units also reads nothing from asn. The value does not depend on the
                ' assignment.
                Case "assignmentunits", "assignment units"
                    ' This also returns a single space, like assignment delay.
                    GetTaskValueassignmentdata = " "

                Case "baselinecost", "baseline cost"
                    GetTaskValueassignmentdata = Smartnumber(tsk.BaselineCost)


                ' Baseline durations, for the plain baseline and for Baseline1 to Baseline10, are
                ' read through tsk. The baseline works and baseline dates of the same sets are
                ' read through asn.
                Case "baselineduration", "baseline duration"
                    tval1 = Smartobjecttostringtodouble2(tsk.BaselineDuration)
                    ' Duration-type fields pass 1 as the second argument of ComputeDays3, unlike
                    ' work fields, which pass 2.
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                ' The plain baseline finish has no template override. A rejected date stays NA
                ' whatever majortypestring and ptemplatename hold.
                Case "baselinefinish", "baseline finish"
                    If MDateChk(asn.BaselineFinish) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.BaselineFinish)
                    End If

                Case "baselinestart", "baseline start"
                    If MDateChk(asn.BaselineStart) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.BaselineStart)
                    End If

                ' Baseline work is read from asn. It goes through the same double conversion and
                ' ComputeDays3 call as actual work.
                Case "baselinework", "baseline work"
                    tval1 = Smartobjecttostringtodouble2(asn.BaselineWork)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                Case "baseline1cost", "baseline1 cost"
                    ' This is converted to String by the default conversion, not by Smartnumber,
                    ' so its text can differ from the other baseline costs.
                    GetTaskValueassignmentdata = asn.Baseline1Cost

                ' Baseline1 duration fills tval1 from the tsk view before ComputeDays3 runs with 1
                ' as the second argument. If the read throws, tval1 is never used and the result
                ' stays NA.
                Case "baseline1duration", "baseline1 duration"
                    tval1 = Smartobjecttostringtodouble2(tsk.Baseline1Duration)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                ' Baseline1 finish has no template override. A rejected date keeps NA even for the
                ' schedulevariance performance template.
                Case "baseline1finish", "baseline1 finish"
                    If MDateChk(asn.Baseline1Finish) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline1Finish)
                    End If

                Case "baseline1start", "baseline1 start"
                    If MDateChk(asn.Baseline1Start) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline1Start)
                    End If

                ' Baseline1 work follows the asn and ComputeDays3 path with argument 2. Only the
                ' Baseline1 cost in this set uses a different conversion.
                Case "baseline1work", "baseline1 work"
                    tval1 = Smartobjecttostringtodouble2(asn.Baseline1Work)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                ' Baseline2 to Baseline10 costs go back to the tsk view and Smartnumber, matching
                ' the plain baseline cost. Only Baseline1 cost is assigned straight from asn.
                Case "baseline2cost", "baseline2 cost"

                    GetTaskValueassignmentdata = Smartnumber(tsk.Baseline2Cost)

                ' Baseline2 duration is read through tsk, as are all the numbered baseline
                ' durations. Baseline2 work and dates use asn.
                Case "baseline2duration", "baseline2 duration"

                    tval1 = Smartobjecttostringtodouble2(tsk.Baseline2Duration)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                ' Baseline2 finish to Baseline6 finish keep the plain MDateChk pattern without the
                ' template override that starts at Baseline7.
                Case "baseline2finish", "baseline2 finish"
                    If MDateChk(asn.Baseline2Finish) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline2Finish)
                    End If

                Case "baseline2start", "baseline2 start"
                    If MDateChk(asn.Baseline2Start) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline2Start)
                    End If

                Case "baseline2work", "baseline2 work"
                    tval1 = Smartobjecttostringtodouble2(asn.Baseline2Work)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                ' Each numbered baseline set from 2 to 10 has the same five branches: cost through
                ' tsk, duration through tsk, and finish, start and work through asn.
                Case "baseline3cost", "baseline3 cost"

                    GetTaskValueassignmentdata = Smartnumber(tsk.Baseline3Cost)

                Case "baseline3duration", "baseline3 duration"

                    tval1 = Smartobjecttostringtodouble2(tsk.Baseline3Duration)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                Case "baseline3finish", "baseline3 finish"
                    If MDateChk(asn.Baseline3Finish) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline3Finish)
                    End If

                Case "baseline3start", "baseline3 start"
                    If MDateChk(asn.Baseline3Start) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline3Start)
                    End If

                Case "baseline3work", "baseline3 work"
                    tval1 = Smartobjecttostringtodouble2(asn.Baseline3Work)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                ' Baseline4 cost uses the same tsk and Smartnumber path as the other numbered
                ' costs except Baseline1.
                Case "baseline4cost", "baseline4 cost"

                    GetTaskValueassignmentdata = Smartnumber(tsk.Baseline4Cost)

                Case "baseline4duration", "baseline4 duration"

                    tval1 = Smartobjecttostringtodouble2(tsk.Baseline4Duration)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                Case "baseline4finish", "baseline4 finish"
                    If MDateChk(asn.Baseline4Finish) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline4Finish)
                    End If

                Case "baseline4start", "baseline4 start"
                    If MDateChk(asn.Baseline4Start) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline4Start)
                    End If

                Case "baseline4work", "baseline4 work"
                    tval1 = Smartobjecttostringtodouble2(asn.Baseline4Work)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                ' Baseline5 cost uses the same tsk and Smartnumber path.
                Case "baseline5cost", "baseline5 cost"

                    GetTaskValueassignmentdata = Smartnumber(tsk.Baseline5Cost)

                Case "baseline5duration", "baseline5 duration"

                    tval1 = Smartobjecttostringtodouble2(tsk.Baseline5Duration)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                Case "baseline5finish", "baseline5 finish"
                    If MDateChk(asn.Baseline5Finish) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline5Finish)
                    End If

                Case "baseline5start", "baseline5 start"
                    If MDateChk(asn.Baseline5Start) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline5Start)
                    End If

                Case "baseline5work", "baseline5 work"
                    tval1 = Smartobjecttostringtodouble2(asn.Baseline5Work)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                ' Baseline6 cost uses the same tsk and Smartnumber path. Baseline6 is the last set
                ' whose finish has no template override.
                Case "baseline6cost", "baseline6 cost"

                    GetTaskValueassignmentdata = Smartnumber(tsk.Baseline6Cost)

                Case "baseline6duration", "baseline6 duration"

                    tval1 = Smartobjecttostringtodouble2(tsk.Baseline6Duration)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                Case "baseline6finish", "baseline6 finish"
                    If MDateChk(asn.Baseline6Finish) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline6Finish)
                    End If

                Case "baseline6start", "baseline6 start"
                    If MDateChk(asn.Baseline6Start) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline6Start)
                    End If

                ' Baseline6 work uses argument 2 with ComputeDays3, as every work branch does.
                Case "baseline6work", "baseline6 work"
                    tval1 = Smartobjecttostringtodouble2(asn.Baseline6Work)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                Case "baseline7cost", "baseline7 cost"

                    GetTaskValueassignmentdata = Smartnumber(tsk.Baseline7Cost)

                Case "baseline7duration", "baseline7 duration"

                    tval1 = Smartobjecttostringtodouble2(tsk.Baseline7Duration)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)
                ' Here the start branch comes before the finish branch, unlike the earlier sets.
                ' The order does not change the result, because neither label matches any other
                ' Case.
                Case "baseline7start", "baseline7 start"
                    If MDateChk(asn.Baseline7Start) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline7Start)
                    End If

                ' When MDateChk accepts the date and the template condition also holds, the date
                ' is formatted twice. The text from the second call is what the caller gets.
                Case "baseline7finish", "baseline7 finish"
                    If MDateChk(asn.Baseline7Finish) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline7Finish)
                    End If
                    ' For the performance report with the schedulevariance template, the date is
                    ' formatted even when MDateChk rejects it, which replaces the NA. Only the
                    ' Baseline7 to Baseline10 finish fields carry this override; Baseline1 to
                    ' Baseline6 finish keep NA for a rejected date.
                    If majortypestring = "performance" And ptemplatename = "schedulevariance" Then
                        ' This call skips the MDateChk guard, so it receives whatever
                        ' asn.Baseline7Finish returns, even a value MDateChk rejected. If
                        ' formatting that value throws, the Catch logs E1 and the earlier result,
                        ' normally NA, is returned. The condition joins majortypestring and
                        ' ptemplatename with And, so both module-level strings are compared on
                        ' every call to this branch.
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline7Finish)

                    End If

                ' Baseline7 work has no template-dependent behaviour. Only the finish fields of
                ' sets 7 to 10 do.
                Case "baseline7work", "baseline7 work"
                    tval1 = Smartobjecttostringtodouble2(asn.Baseline7Work)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                Case "baseline8cost", "baseline8 cost"

                    GetTaskValueassignmentdata = Smartnumber(tsk.Baseline8Cost)

                Case "baseline8duration", "baseline8 duration"

                    tval1 = Smartobjecttostringtodouble2(tsk.Baseline8Duration)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                Case "baseline8finish", "baseline8 finish"

                    If MDateChk(asn.Baseline8Finish) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline8Finish)
                    End If
                    ' Same override as Baseline7 finish. The date is formatted without the
                    ' MDateChk guard for the schedulevariance performance template.
                    If majortypestring = "performance" And ptemplatename = "schedulevariance" Then
                        ' As with Baseline7, a date MDateChk accepted is formatted again here, and
                        ' this second text replaces the first.
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline8Finish)
                    End If

                Case "baseline8start", "baseline8 start"
                    If MDateChk(asn.Baseline8Start) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline8Start)
                    End If

                Case "baseline8work", "baseline8 work"
                    tval1 = Smartobjecttostringtodouble2(asn.Baseline8Work)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                ' Baseline9 cost uses the tsk and Smartnumber path.
                Case "baseline9cost", "baseline9 cost"

                    GetTaskValueassignmentdata = Smartnumber(tsk.Baseline9Cost)

                Case "baseline9duration", "baseline9 duration"

                    tval1 = Smartobjecttostringtodouble2(tsk.Baseline9Duration)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                Case "baseline9finish", "baseline9 finish"
                    If MDateChk(asn.Baseline9Finish) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline9Finish)
                    End If
                    ' Same override as Baseline7 finish. The date is formatted without the
                    ' MDateChk guard for the schedulevariance performance template.
                    If majortypestring = "performance" And ptemplatename = "schedulevariance" Then
                        ' The unguarded Baseline9 finish read can throw. The result then falls
                        ' back to whatever was set before, NA for a rejected date.
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline9Finish)

                    End If
                Case "baseline9start", "baseline9 start"
                    If MDateChk(asn.Baseline9Start) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline9Start)
                    End If

                Case "baseline9work", "baseline9 work"
                    tval1 = Smartobjecttostringtodouble2(asn.Baseline9Work)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                ' Baseline10 is the last numbered set. Its labels include the two-digit suffix,
                ' such as "baseline10 cost".
                Case "baseline10cost", "baseline10 cost"

                    GetTaskValueassignmentdata = Smartnumber(tsk.Baseline10Cost)

                Case "baseline10duration", "baseline10 duration"

                    tval1 = Smartobjecttostringtodouble2(tsk.Baseline10Duration)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                Case "baseline10finish", "baseline10 finish"
                    If MDateChk(asn.Baseline10Finish) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline10Finish)
                    End If
                    ' Same override as Baseline7 finish. The date is formatted without the
                    ' MDateChk guard for the schedulevariance performance template.
                    If majortypestring = "performance" And ptemplatename = "schedulevariance" Then
                        ' Baseline10 finish is the last field with the schedulevariance override.
                        ' Nothing after it checks majortypestring or ptemplatename.
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline10Finish)
                    End If
                Case "baseline10start", "baseline10 start"
                    If MDateChk(asn.Baseline10Start) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Baseline10Start)
                    End If

                Case "baseline10work", "baseline10 work"
                    tval1 = Smartobjecttostringtodouble2(asn.Baseline10Work)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                Case "bcwp"

                    ' BCWP comes from the tsk view through Smartnumber, as ACWP and BCWS do.
                    GetTaskValueassignmentdata = Smartnumber(tsk.BCWP)

                Case "bcws"
                    GetTaskValueassignmentdata = Smartnumber(tsk.BCWS)

                ' Confirmed is assigned straight from asn with no formatting helper. The text is
                ' VB's default conversion of whatever the property returns.
                Case "confirmed"
                    GetTaskValueassignmentdata = asn.Confirmed

                ' These NA branches read nothing, so they cannot throw. They give the same NA as
                ' an unlisted name, but the value comes from an explicit assignment and not from
                ' Case Else.
                Case "constraintdate", "constraint date"
                    GetTaskValueassignmentdata = "NA"

                Case "constrainttype", "constraint type"
                    GetTaskValueassignmentdata = "NA"

                Case "contact"
                    GetTaskValueassignmentdata = "NA"

                ' Cost and Cost1 to Cost10 are all read through tsk and passed to Smartnumber, so
                ' they share one number format.
                Case "cost"

                    GetTaskValueassignmentdata = Smartnumber(tsk.Cost)

                Case "cost1"
                    ' Cost1 follows the same tsk and Smartnumber path as Cost.
                    GetTaskValueassignmentdata = Smartnumber(tsk.Cost1)

                Case "cost2"
                    GetTaskValueassignmentdata = Smartnumber(tsk.Cost2)

                Case "cost3"
                    GetTaskValueassignmentdata = Smartnumber(tsk.Cost3)

                Case "cost4"
                    GetTaskValueassignmentdata = Smartnumber(tsk.Cost4)


                Case "cost5"
                    GetTaskValueassignmentdata = Smartnumber(tsk.Cost5)


                Case "cost6"
                    GetTaskValueassignmentdata = Smartnumber(tsk.Cost6)


                Case "cost7"
                    GetTaskValueassignmentdata = Smartnumber(tsk.Cost7)


                Case "cost8"
                    GetTaskValueassignmentdata = Smartnumber(tsk.Cost8)


                Case "cost9"
                    GetTaskValueassignmentdata = Smartnumber(tsk.Cost9)


                Case "cost10"
                    GetTaskValueassignmentdata = Smartnumber(tsk.Cost10)

                ' Both the spaced and the unspaced spelling of cost variance read tsk.CostVariance
                ' through Smartnumber.
                Case "cost variance", "costvariance"
                    GetTaskValueassignmentdata = Smartnumber(tsk.CostVariance)

                ' CPI gives NA, while SPI and TCPI further down are read late-bound from asn.
                Case "cpi"
                    GetTaskValueassignmentdata = "NA"

                Case "created"
                    GetTaskValueassignmentdata = "NA"


                Case "critical"
                    GetTaskValueassignmentdata = "NA"


                ' CV is read through tsk and Smartnumber. SV further down is read from asn and
                ' converted directly, so the two variance columns can differ in format.
                Case "cv"
                    GetTaskValueassignmentdata = Smartnumber(tsk.CV)
                ' The CV percent labels give NA in every spelling. The SV percent labels further
                ' down read a value.
                Case "cv%", "cv %"
                    GetTaskValueassignmentdata = "NA"

                Case "cvpercent", "cv percent"
                    GetTaskValueassignmentdata = "NA"

                ' Date1 to Date10 are read from asn. Each is checked with MDateChk and then
                ' formatted with objmilestones.
                Case "date1"
                    If MDateChk(asn.Date1) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Date1)
                    End If

                Case "date2"
                    If MDateChk(asn.Date2) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Date2)
                    End If

                Case "date3"
                    If MDateChk(asn.Date3) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Date3)
                    End If

                Case "date4"
                    If MDateChk(asn.Date4) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Date4)
                    End If

                Case "date5"
                    If MDateChk(asn.Date5) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Date5)
                    End If

                Case "date6"
                    If MDateChk(asn.Date6) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Date6)
                    End If

                Case "date7"
                    If MDateChk(asn.Date7) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Date7)
                    End If

                Case "date8"
                    If MDateChk(asn.Date8) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Date8)
                    End If

                Case "date9"
                    If MDateChk(asn.Date9) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Date9)
                    End If

                Case "date10"
                    If MDateChk(asn.Date10) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Date10)
                    End If

                Case "deadline"
                    ' This is late-bound through CObj, so the member is found by name at run time.
                    ' If the object has no such member, the exception is caught below and the
                    ' result stays NA. The same applies to every CObj(asn) read in this function.
                    If MDateChk(CObj(asn).deadline) Then
                        ' deadline is read a second time, late-bound, for formatting. If that
                        ' second read throws, the Catch runs and the result stays NA.
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, CObj(asn).deadline)

                    End If

                ' Duration comes from the tsk view, while Duration1 to Duration10 come from asn.
                ' All of them pass 1 as the second argument of ComputeDays3.
                Case "duration"
                    tval1 = Smartobjecttostringtodouble2(tsk.Duration)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                ' Duration1 is read from asn. Its double value goes through the same conversion as
                ' the task duration.
                Case "duration1"
                    tval1 = Smartobjecttostringtodouble2(asn.Duration1)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)
                Case "duration2"
                    tval1 = Smartobjecttostringtodouble2(asn.Duration2)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)
                Case "duration3"
                    tval1 = Smartobjecttostringtodouble2(asn.Duration3)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)
                Case "duration4"
                    tval1 = Smartobjecttostringtodouble2(asn.Duration4)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)
                Case "duration5"
                    tval1 = Smartobjecttostringtodouble2(asn.Duration5)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)
                Case "duration6"
                    tval1 = Smartobjecttostringtodouble2(asn.Duration6)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)
                Case "duration7"
                    tval1 = Smartobjecttostringtodouble2(asn.Duration7)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)
                Case "duration8"
                    tval1 = Smartobjecttostringtodouble2(asn.Duration8)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)
                Case "duration9"
                    tval1 = Smartobjecttostringtodouble2(asn.Duration9)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)
                Case "duration10"
                    tval1 = Smartobjecttostringtodouble2(asn.Duration10)

                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                ' Duration variance gives NA without a read, although start variance and work
                ' variance further down do read values.
                Case "durationvariance", "duration variance"
                    GetTaskValueassignmentdata = "NA"


                Case "eac"
                    ' This is late-bound, and the result takes whatever String conversion the
                    ' returned value has.
                    GetTaskValueassignmentdata = CObj(asn).eac

                ' Early finish and early start give NA in both spellings, with no property read.
                Case "earlyfinish", "early finish"
                    GetTaskValueassignmentdata = "NA"

                Case "earlystart", "early start"
                    GetTaskValueassignmentdata = "NA"

                Case "earnedvaluemethod", "earned value method"
                    ' Earned value method is read late-bound. The text is whatever the default
                    ' conversion of the returned value to String produces. No mapping to names
                    ' happens here.
                    GetTaskValueassignmentdata = CObj(asn).earnedvalueMethod

                ' Effort driven gives NA in both spellings.
                Case "effortdriven", "effort driven"
                    GetTaskValueassignmentdata = "NA"


                Case "estimated"
                    ' Estimated is read late-bound. A missing member is caught, and the result
                    ' stays NA.
                    GetTaskValueassignmentdata = CObj(asn).estimated

                Case "external task", "externaltask"
                    GetTaskValueassignmentdata = "NA"
                ' Finish reads asn.Finish. Case 1001 also uses this property as the first date of
                ' its day count.
                Case "finish"
                    If MDateChk(asn.Finish) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Finish)

                    End If
                ' Finish1 to Finish10 are read from asn with the standard MDateChk guard and have
                ' no template override.
                Case "finish1"
                    If MDateChk(asn.Finish1) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Finish1)

                    End If
                Case "finish2"
                    If MDateChk(asn.Finish2) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Finish2)

                    End If
                Case "finish3"
                    If MDateChk(asn.Finish3) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Finish3)

                    End If
                Case "finish4"
                    If MDateChk(asn.Finish4) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Finish4)

                    End If
                Case "finish5"
                    If MDateChk(asn.Finish5) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Finish5)

                    End If
                Case "finish6"
                    If MDateChk(asn.Finish6) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Finish6)

                    End If
                Case "finish7"
                    If MDateChk(asn.Finish7) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Finish7)

                    End If
                Case "finish8"
                    If MDateChk(asn.Finish8) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Finish8)

                    End If
                Case "finish9"
                    If MDateChk(asn.Finish9) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Finish9)

                    End If
                Case "finish10"
                    If MDateChk(asn.Finish10) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Finish10)

                    End If
                ' Finish slack and finish variance give NA. Start slack and start variance further
                ' down read real values.
                Case "finishslack", "finish slack"
                    GetTaskValueassignmentdata = "NA"
                Case "finishvariance", "finish variance"
                    GetTaskValueassignmentdata = "NA"

                ' Fixed cost and fixed cost accrual give NA, even though other cost figures are
                ' read.
                Case "fixedcost", "fixed cost"
                    GetTaskValueassignmentdata = "NA"
                Case "fixedcostaccrual", "fixed cost accrual"
                    GetTaskValueassignmentdata = "NA"
                Case "flag1"
                    ' A Boolean assigned to the String result becomes "True" or "False". All Flag
                    ' fields behave this way.
                    GetTaskValueassignmentdata = asn.Flag1

                ' Flag2 follows the same direct Boolean conversion as Flag1.
                Case "flag2"
                    GetTaskValueassignmentdata = asn.Flag2

                Case "flag3"
                    GetTaskValueassignmentdata = asn.Flag3

                Case "flag4"
                    GetTaskValueassignmentdata = asn.Flag4


                Case "flag5"
                    GetTaskValueassignmentdata = asn.Flag5


                Case "flag6"
                    GetTaskValueassignmentdata = asn.Flag6


                Case "flag7"
                    GetTaskValueassignmentdata = asn.Flag7


                Case "flag8"
                    GetTaskValueassignmentdata = asn.Flag8


                Case "flag9"
                    GetTaskValueassignmentdata = asn.Flag9


                Case "flag10"
                    GetTaskValueassignmentdata = asn.Flag10

                ' Flag11 to Flag20 continue the same direct reads from asn.
                Case "flag11"
                    GetTaskValueassignmentdata = asn.Flag11

                Case "flag12"
                    GetTaskValueassignmentdata = asn.Flag12

                Case "flag13"
                    GetTaskValueassignmentdata = asn.Flag13

                Case "flag14"
                    GetTaskValueassignmentdata = asn.Flag14

                Case "flag15"
                    GetTaskValueassignmentdata = asn.Flag15

                Case "flag16"
                    GetTaskValueassignmentdata = asn.Flag16

                Case "flag17"
                    GetTaskValueassignmentdata = asn.Flag17

                Case "flag18"
                    GetTaskValueassignmentdata = asn.Flag18

                Case "flag19"
                    GetTaskValueassignmentdata = asn.Flag19

                Case "flag20"
                    GetTaskValueassignmentdata = asn.Flag20
                ' Free slack gives NA in both spellings.
                Case "freeslack", "free slack"
                    GetTaskValueassignmentdata = "NA"
                ' "guid" and "projectserverguid" give the same asn.Guid value, converted to text
                ' by default conversion.
                Case "guid", "projectserverguid"
                    GetTaskValueassignmentdata = asn.Guid
                ' Hide bar gives NA in both spellings.
                Case "hidebar", "hide bar"
                    GetTaskValueassignmentdata = "NA"

                ' The hyperlink fields are read from asn and returned as stored, with no
                ' formatting helper. An empty stored value comes back as empty text, not NA.
                Case "hyperlink"
                    GetTaskValueassignmentdata = asn.Hyperlink


                Case "hyperlinkaddress", "hyperlink address"
                    GetTaskValueassignmentdata = asn.HyperlinkAddress

                Case "hyperlinkhref", "hyperlink href"
                    GetTaskValueassignmentdata = asn.HyperlinkHREF

                Case "hyperlink subaddress", "hyperlinksubaddress"
                    GetTaskValueassignmentdata = asn.HyperlinkSubAddress

                Case "taskid", "id", "task id"
                    ' TaskID is the id of the task the assignment belongs to. The "id" and "task
                    ' id" spellings map to the same value.
                    GetTaskValueassignmentdata = asn.TaskID

                ' Late finish and late start give NA.
                Case "latefinish", "late finish"
                    GetTaskValueassignmentdata = "NA"
                Case "latestart", "late start"
                    GetTaskValueassignmentdata = "NA"
                ' Three spellings, including "levelassignments", lead to the same NA.
                Case "levelindividualassignments", "level individual assignments", "levelassignments"
                    GetTaskValueassignmentdata = "NA"
                ' Leveling can split gives NA in both spellings.
                Case "levelingcansplit", "leveling can split"
                    GetTaskValueassignmentdata = "NA"
                Case "levelingdelay", "leveling delay"
                    ' This is assigned directly without ComputeDays3, so it is not shown in the
                    ' same units as the duration fields.
                    GetTaskValueassignmentdata = asn.LevelingDelay

                ' LinkedFields is assigned directly, so its value comes back in VB's default text
                ' form.
                Case "linkedfields", "linked fields"
                    GetTaskValueassignmentdata = asn.LinkedFields

                ' Marked and milestone give NA with no read.
                Case "marked"
                    GetTaskValueassignmentdata = "NA"

                Case "milestone"
                    GetTaskValueassignmentdata = "NA"

                ' "name" returns asn.TaskName, which is the task's name and not the resource's.
                ' The resource's name comes from "resourcenames".
                Case "name"
                    GetTaskValueassignmentdata = asn.TaskName

                ' Notes are returned as stored. Empty notes give empty text, not NA.
                Case "notes"
                    GetTaskValueassignmentdata = asn.Notes
                Case "number1"
                    ' The number is converted to text by the default conversion, which follows the
                    ' current culture's decimal separator. All Number fields behave this way.
                    GetTaskValueassignmentdata = asn.Number1
                ' Number2 to Number20 follow the same direct conversion as Number1.
                Case "number2"
                    GetTaskValueassignmentdata = asn.Number2
                Case "number3"
                    GetTaskValueassignmentdata = asn.Number3
                Case "number4"
                    GetTaskValueassignmentdata = asn.Number4

                Case "number5"
                    GetTaskValueassignmentdata = asn.Number5

                Case "number6"
                    GetTaskValueassignmentdata = asn.Number6

                Case "number7"
                    GetTaskValueassignmentdata = asn.Number7

                Case "number8"
                    GetTaskValueassignmentdata = asn.Number8

                Case "number9"
                    GetTaskValueassignmentdata = asn.Number9

                Case "number10"
                    GetTaskValueassignmentdata = asn.Number10

                Case "number11"
                    GetTaskValueassignmentdata = asn.Number11

                Case "number12"
                    GetTaskValueassignmentdata = asn.Number12

                Case "number13"
                    GetTaskValueassignmentdata = asn.Number13

                Case "number14"
                    GetTaskValueassignmentdata = asn.Number14

                Case "number15"
                    GetTaskValueassignmentdata = asn.Number15

                Case "number16"
                    GetTaskValueassignmentdata = asn.Number16

                Case "number17"
                    GetTaskValueassignmentdata = asn.Number17

                Case "number18"
                    GetTaskValueassignmentdata = asn.Number18

                Case "number19"
                    GetTaskValueassignmentdata = asn.Number19

                Case "number20"
                    GetTaskValueassignmentdata = asn.Number20
                ' Objects gives NA.
                Case "objects"
                    GetTaskValueassignmentdata = "NA"
                ' Outline codes 1 to 10 are read late-bound from asn. Each accepts both the
                ' unspaced and the "outline code1" spelling. A missing member leaves NA through
                ' the Catch.
                Case "outlinecode1", "outline code1"
                    GetTaskValueassignmentdata = CObj(asn).OutlineCode1
                Case "outlinecode2", "outline code2"
                    GetTaskValueassignmentdata = CObj(asn).OutlineCode2
                Case "outlinecode3", "outline code3"
                    GetTaskValueassignmentdata = CObj(asn).OutlineCode3
                Case "outlinecode4", "outline code4"
                    GetTaskValueassignmentdata = CObj(asn).OutlineCode4
                Case "outlinecode5", "outline code5"
                    GetTaskValueassignmentdata = CObj(asn).OutlineCode5
                Case "outlinecode6", "outline code6"
                    GetTaskValueassignmentdata = CObj(asn).OutlineCode6
                Case "outlinecode7", "outline code7"
                    GetTaskValueassignmentdata = CObj(asn).OutlineCode7
                Case "outlinecode8", "outline code8"
                    GetTaskValueassignmentdata = CObj(asn).OutlineCode8
                Case "outlinecode9", "outline code9"
                    GetTaskValueassignmentdata = CObj(asn).OutlineCode9
                Case "outlinecode10", "outline code10"
                    GetTaskValueassignmentdata = CObj(asn).OutlineCode10

                ' Outline level gives NA in both spellings.
                Case "outlinelevel", "outline level"
                    GetTaskValueassignmentdata = "NA"
                ' Four spellings of the outline number all give NA.
                Case "taskoutlinenumber", "outlinenumber", "task outline number", "outline number"
                    GetTaskValueassignmentdata = "NA"
                ' Overallocated is assigned directly from asn, so the text is the default
                ' conversion of its value.
                Case "overallocated"

                    GetTaskValueassignmentdata = asn.Overallocated

                Case "overtimecost", "overtime cost"
                    ' This is converted by the default String conversion, not by Smartnumber.
                    GetTaskValueassignmentdata = asn.OvertimeCost
                ' Overtime work is read from asn and passed to ComputeDays3 with argument 2.
                Case "overtimework", "overtime work"
                    tval1 = Smartobjecttostringtodouble2(asn.OvertimeWork)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                ' All four spellings of physical percent complete give NA.
                Case "physical%complete", "physical % complete", "physical percent complete", "physicalpercentcomplete"
                    GetTaskValueassignmentdata = "NA"
                ' Predecessors and successors give NA here, with no read.
                Case "predecessors"
                    GetTaskValueassignmentdata = "NA"
                Case "preleveledfinish", "preleveled finish"
                    GetTaskValueassignmentdata = "NA"
                Case "preleveledstart", "preleveled start"
                    GetTaskValueassignmentdata = "NA"
                Case "priority"
                    GetTaskValueassignmentdata = "NA"


                ' asn.Project is assigned directly. The text is whatever that property returns,
                ' converted by default.
                Case "project"
                    GetTaskValueassignmentdata = asn.Project


                ' Recurring is read late-bound. A missing member is caught and leaves NA.
                Case "recurring"

                    GetTaskValueassignmentdata = CObj(asn).recurring

                ' Regular work is read from asn with argument 2, like the other work fields.
                Case "regularwork", "regular work"
                    tval1 = Smartobjecttostringtodouble2(asn.RegularWork)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                Case "remainingcost", "remaining cost"
                    ' Remaining cost is read through asn, unlike most costs, which go through tsk.
                    GetTaskValueassignmentdata = Smartnumber(asn.RemainingCost)
                ' Remaining duration gives NA, while remaining work and remaining overtime work
                ' read values.
                Case "remainingduration", "remaining duration"
                    GetTaskValueassignmentdata = "NA"

                ' Only the unspaced spelling matches here. "remaining work" does not appear in any
                ' Case label.
                Case "remainingwork"
                    ' Remaining work is read from asn and passed to ComputeDays3 with argument 2.
                    tval1 = Smartobjecttostringtodouble2(asn.RemainingWork)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                Case "remainingovertimecost", "remaining overtime cost"
                    ' This is converted by the default String conversion, not by Smartnumber.
                    GetTaskValueassignmentdata = asn.RemainingOvertimeCost
                ' Remaining overtime work is converted through ComputeDays3, unlike remaining
                ' overtime cost, which is converted directly.
                Case "remainingovertimework", "remaining overtime work"
                    tval1 = Smartobjecttostringtodouble2(asn.RemainingOvertimeWork)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)
                ' Resource group and resource initials give NA. Only the resource name is read.
                Case "resourcegroup", "resource group"
                    GetTaskValueassignmentdata = "NA"
                Case "resourceinitials", "resource initials"
                    GetTaskValueassignmentdata = "NA"
                Case "resourcenames", "resource names"
                    ' This gives the name of the single resource on this assignment, not a list
                    ' for the task.
                    GetTaskValueassignmentdata = asn.ResourceName
                ' Resource phonetics and response pending give NA.
                Case "resourcephonetics", "resource phonetics"
                    GetTaskValueassignmentdata = "NA"
                Case "responsepending", "response pending"
                    GetTaskValueassignmentdata = "NA"
                ' Resume and rollup give NA.
                Case "resume"
                    GetTaskValueassignmentdata = "NA"
                Case "rollup"
                    GetTaskValueassignmentdata = "NA"


                ' SPI is read late-bound from asn, as TCPI is. CPI gives NA.
                Case "spi"
                    GetTaskValueassignmentdata = CObj(asn).spi
                ' Start reads asn.Start under the standard date guard.
                Case "start"
                    If MDateChk(asn.Start) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Start)
                    End If
                ' Start1 to Start10 are read from asn with the same guard as Finish1 to Finish10.
                Case "start1"
                    If MDateChk(asn.Start1) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Start1)
                    End If
                Case "start2"
                    If MDateChk(asn.Start2) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Start2)
                    End If
                Case "start3"
                    If MDateChk(asn.Start3) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Start3)
                    End If
                Case "start4"
                    If MDateChk(asn.Start4) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Start4)
                    End If
                Case "start5"
                    If MDateChk(asn.Start5) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Start5)
                    End If
                Case "start6"
                    If MDateChk(asn.Start6) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Start6)
                    End If
                Case "start7"
                    If MDateChk(asn.Start7) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Start7)
                    End If
                Case "start8"
                    If MDateChk(asn.Start8) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Start8)
                    End If
                Case "start9"
                    If MDateChk(asn.Start9) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Start9)
                    End If
                Case "start10"
                    If MDateChk(asn.Start10) Then
                        GetTaskValueassignmentdata = FormatTheDateStringShort(objmilestones, asn.Start10)
                    End If

                Case "startslack", "start slack"

                    ' StartSlack is read late-bound and shown as a duration.
                    tval1 = Smartobjecttostringtodouble2(CObj(asn).StartSlack)
                    ' Start slack passes 1 as the second argument, the same as the duration
                    ' fields.
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)

                ' Only the unspaced spelling matches here.
                Case "startvariance"

                    ' Start variance is read early-bound from asn and shown as a duration, with 1
                    ' as the second argument.
                    tval1 = Smartobjecttostringtodouble2(asn.StartVariance)
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 1, 1)
                ' Status gives NA, while status indicator is read late-bound.
                Case "status"
                    GetTaskValueassignmentdata = "NA"


                ' Status indicator is late-bound. A missing member leaves NA through the Catch.
                Case "statusindicator", "status indicator"
                    GetTaskValueassignmentdata = CObj(asn).statusindicator

                ' Stop gives NA.
                Case "stop"
                    GetTaskValueassignmentdata = "NA"

                Case "successors"
                    GetTaskValueassignmentdata = "NA"


                ' Summary gives NA.
                Case "summary"

                    GetTaskValueassignmentdata = "NA"

                ' SV is read from asn and converted by default, not by Smartnumber, unlike CV.
                Case "sv"
                    GetTaskValueassignmentdata = asn.SV
                Case "sv%", "sv %", "sv percent", "svpercent"
                    ' This is late-bound, so a missing member is caught below and leaves NA.
                    ' Heading1 is still not set in that case, because the exception occurs first.
                    GetTaskValueassignmentdata = CObj(asn).SVPercent
                    ' Heading1 is shared state, not a local. Asking for sv% changes the heading
                    ' for whatever reads Heading1 afterwards.
                    Heading1 = "sv%"

                ' Only the unspaced spelling matches here.
                Case "taskcalendar"
                    ' The task calendar is read late-bound from asn, and the text is its default
                    ' conversion.
                    GetTaskValueassignmentdata = CObj(asn).taskcalendar
                ' TCPI is read late-bound, like SPI.
                Case "tcpi"
                    GetTaskValueassignmentdata = CObj(asn).TCPI
                ' Team status pending is assigned directly from asn and shows in its default text
                ' form.
                Case "teamstatuspending", "team status pending"
                    GetTaskValueassignmentdata = asn.TeamStatusPending

                Case "text1"
                    ' Text fields are read through tsk, while dates and numbers are read through
                    ' asn.
                    GetTaskValueassignmentdata = tsk.Text1
                ' Text2 to Text30 follow the same tsk read as Text1 and are returned as stored.
                Case "text2"
                    GetTaskValueassignmentdata = tsk.Text2

                Case "text3"
                    GetTaskValueassignmentdata = tsk.Text3

                Case "text4"
                    GetTaskValueassignmentdata = tsk.Text4

                Case "text5"
                    GetTaskValueassignmentdata = tsk.Text5

                Case "text6"
                    GetTaskValueassignmentdata = tsk.Text6

                Case "text7"
                    GetTaskValueassignmentdata = tsk.Text7

                Case "text8"
                    GetTaskValueassignmentdata = tsk.Text8

                Case "text9"
                    GetTaskValueassignmentdata = tsk.Text9

                Case "text10"
                    GetTaskValueassignmentdata = tsk.Text10

                Case "text11"
                    GetTaskValueassignmentdata = tsk.Text11

                Case "text12"
                    GetTaskValueassignmentdata = tsk.Text12

                Case "text13"
                    GetTaskValueassignmentdata = tsk.Text13

                Case "text14"
                    GetTaskValueassignmentdata = tsk.Text14

                Case "text15"
                    GetTaskValueassignmentdata = tsk.Text15

                Case "text16"
                    GetTaskValueassignmentdata = tsk.Text16

                Case "text17"
                    GetTaskValueassignmentdata = tsk.Text17

                Case "text18"
                    GetTaskValueassignmentdata = tsk.Text18

                Case "text19"
                    GetTaskValueassignmentdata = tsk.Text19

                Case "text20"
                    GetTaskValueassignmentdata = tsk.Text20

                ' Text21 to Text30 are read through tsk in the same way.
                Case "text21"
                    GetTaskValueassignmentdata = tsk.Text21

                Case "text22"
                    GetTaskValueassignmentdata = tsk.Text22

                Case "text23"
                    GetTaskValueassignmentdata = tsk.Text23

                Case "text24"
                    GetTaskValueassignmentdata = tsk.Text24

                Case "text25"
                    GetTaskValueassignmentdata = tsk.Text25

                Case "text26"
                    GetTaskValueassignmentdata = tsk.Text26

                Case "text27"
                    GetTaskValueassignmentdata = tsk.Text27

                Case "text28"
                    GetTaskValueassignmentdata = tsk.Text28

                Case "text29"
                    GetTaskValueassignmentdata = tsk.Text29

                Case "text30"
                    GetTaskValueassignmentdata = tsk.Text30

                ' Only the spaced spelling matches here. Either spelling ends up as NA.
                Case "total slack"
                    GetTaskValueassignmentdata = "NA"
                ' Type gives NA.
                Case "type"
                    GetTaskValueassignmentdata = "NA"

                ' The unique id comes from asn.TaskUniqueID, the id of the owning task, not an id
                ' of the assignment.
                Case "uniqueid", "unique id"
                    GetTaskValueassignmentdata = asn.TaskUniqueID

                ' This Case has no body, so the result stays the NA set at the top.
                Case "uniqueidpredecessors", "unique id predecessors"

                ' This Case has no body, so the result stays the NA set at the top.
                Case "uniqueidsuccessors", "unique id successors"

                ' VAC is read from asn and converted by default, with no Smartnumber call.
                Case "vac"
                    GetTaskValueassignmentdata = asn.VAC

                Case "wbs"
                    ' The WBS is looked up from the module-level taskuniqueid and taskid, not from
                    ' tsk. The caller must set those for this task before asking for "wbs".
                    GetTaskValueassignmentdata = GetWBSString(taskuniqueid, taskid)

                ' The WBS predecessors and successors give NA, although the WBS itself is looked
                ' up.
                Case "wbspredecessors", "wbs predecessors"
                    GetTaskValueassignmentdata = "NA"

                Case "wbssuccessors", "wbs successors"
                    GetTaskValueassignmentdata = "NA"

                Case "work"
                    ' Work is converted to a Double and then passed to ComputeDays3 with the work
                    ' argument 2.
                    tval1 = Smartobjecttostringtodouble2(asn.Work)



                    ' The third argument is 1 here as in every ComputeDays3 call. Only the second
                    ' argument separates work from duration.
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                Case "work variance", "workvariance"
                    ' Work variance is converted to a Double and then passed to ComputeDays3 with
                    ' the work argument 2.
                    tval1 = Smartobjecttostringtodouble2(asn.WorkVariance)
                    ' Work variance uses the same conversion path as work.
                    GetTaskValueassignmentdata = ComputeDays3(tval1, 2, 1)

                ' This label is the number 1001, not a string. whichvalue is compared to it as a
                ' number, so the text "1001" reaches this branch.
                Case 1001
                    ' And evaluates both MDateChk calls even if the first fails. DateDiff with "d"
                    ' counts midnights crossed, not whole 24-hour spans. For example, a finish at
                    ' 17:00 on the 10th and a baseline finish at 08:00 on the 11th give "1".
                    If MDateChk(asn.Finish) And MDateChk(asn.BaselineFinish) Then
                        ' DateDiff("d", a, b) counts day boundaries from a to b. The result is
                        ' positive when the baseline finish is later than the current finish.
                        ' Example: finish on day 10 and baseline finish on day 15 gives "5";
                        ' swapping them gives "-5".
                        GetTaskValueassignmentdata = DateDiff("d", asn.Finish, asn.BaselineFinish)
                    Else
                        ' If either date fails MDateChk, the result is "0" rather than NA, so this
                        ' column always holds a number.
                        GetTaskValueassignmentdata = "0"
                    End If

                ' An unknown field name returns NA without logging.
                Case Else
            End Select
        Catch ex As Exception
            ' Only the code E1 and the function name are passed to the log. The exception object
            ' itself is not passed on.
            Call LogErrorMessage("E1", "GetTaskValueassignmentdata")

        End Try

    End Function
End Module

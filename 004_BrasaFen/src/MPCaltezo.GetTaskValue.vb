' Reads one field of a Microsoft Project task, picked by a text key, and returns it as display
' text. The key is first normalized by MPCWizFns.FixedUpText. When the shared
' bGettingAssignmentData flag is set, the whole lookup is handed to GetTaskValueAssignmentData;
' otherwise the key is matched in one large Select Case over task properties. Dates go through
' MDateChk and FormatTheDateString with objmilestones, costs through Smartnumber, and durations
' and work through Smartobjecttostringtodouble2 and then ComputeDays3. Enumerations go through
' local lookup tables, and keys with no case are looked up in the enterprise field tables. Shared
' FNname, errortext, bnotesok and Heading1 are written along the way, and exceptions caught in
' either Try block are logged through Logerrormessage rather than passed on.
Imports System.Text.RegularExpressions
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal
Imports BrasaFen


Partial Public Module MPCaltezo

    ''' <summary>
    ''' Both parameters are ByRef, so the normalized key from FixedUpText is written back into the
    ''' caller's own variable. The result is "" when no case sets a value, when a date check fails,
    ''' or when an error is caught before anything was assigned.
    ''' </summary>
    Function GetTaskValue(ByRef tsk As MSProject.Task, ByRef whichvalue As String) As String
        ' Kept in a constant so the function name can be copied into the shared FNname before any
        ' work starts.
        Const cFN = "GetTaskValue"

        ' Lookup table turning the task's numeric constraint type into its label. Only indexes 0
        ' through 7 are filled, and the constraint type case below reads only that range.
        Dim cc(10) As String
        cc(0) = "As Soon As Possible"
        cc(1) = "As Late As Possible"
        cc(2) = "Must Start On"
        cc(3) = "Must Finish On"
        cc(4) = "Start no Earlier Than"
        cc(5) = "Start no Later Than"
        cc(6) = "Finish no Earlier Than"
        cc(7) = "Finish no Later Than"
        ' Labels for task type codes 0 to 2, read by the "type" case, which rejects any code
        ' outside that range.
        Dim tasktypename(3) As String
        tasktypename(0) = "Fixed Units"
        tasktypename(1) = "Fixed Duration"
        tasktypename(2) = "Fixed Work"
        ' Holds the text being built. Every path, including the early assignment-data jump, ends
        ' by returning this variable at L1.
        Dim sta As String
        ' Scratch number shared by every duration, work, slack and variance case. Each of those
        ' cases sets it right before passing it to ComputeDays3.
        Dim dblworkvalue As Double
        ' Labels for status codes 0 to 4. The "status" case guards the index, so the unfilled
        ' upper slots are never read.
        Dim statuses(10) As String
        statuses(0) = "Complete"
        statuses(1) = "On Schedule"
        statuses(2) = "Late"
        statuses(3) = "Future Task"
        statuses(4) = "no Data"
        ' Accrual labels start at index 1, so index 0 stays unset. The "fixedcostaccrual" case
        ' accepts only 1 to 3, which keeps that empty slot from being read.
        Dim accrualtype(4) As String
        accrualtype(1) = "Start"
        accrualtype(2) = "End"
        accrualtype(3) = "Prorated"

        ' Sets the shared FNname and errortext before any lookup, so that whatever reads these
        ' values can tell which function and which currentrow was in progress.
        FNname = cFN
        errortext = "currentrow: " & currentrow
        ' Key normalization and the assignment-data shortcut share one Try. If either throws, the
        ' error is logged and control falls through to the task-level Select Case below.
        Try
            ' Must run before any matching, because every Case label below is written in
            ' lowercase. Some labels list both a spaced and an unspaced spelling of the same
            ' field.
            whichvalue = MPCWizFns.FixedUpText(whichvalue)
            ' In assignment mode the assignment helper produces the whole answer. GoTo L1 skips
            ' the Select Case entirely, so none of the task cases run for that call.
            If bGettingAssignmentData = True Then
                sta = GetTaskValueAssignmentData(tsk, whichvalue)
                GoTo L1
            End If
        Catch ex As Exception
            ' Logging here does not end the call. sta is reset just below, and the key, in
            ' whatever state it reached, is still matched against the task fields.
            Logerrormessage("Exception: " & ex.Message, "MPCaltezo")
        End Try

        ' Starting from an empty string means any case that assigns nothing, such as a date that
        ' fails MDateChk or an enterprise key with no match, returns "".
        sta = ""
        Try
            ' One branch per key, each reading one property of tsk. Any exception raised inside a
            ' branch is caught by the outer handler, which logs the key and the task's UniqueID.
            Select Case whichvalue
                Case "none"
                    ' Untagg4ed fields
                    sta = ""

                ' Both keys return the task's Guid property, converted to text by assignment.
                Case "projectserverguid", "guid"
                    sta = tsk.Guid


                ' Int keeps only the whole part, rounding down. A PercentComplete of 42.9 comes
                ' back as "42%"; this case and "%complete" give the same text.
                Case "percentcomplete"
                    sta = Int(tsk.PercentComplete) & "%"
                Case "%complete"
                    sta = Int(tsk.PercentComplete) & "%"
                ' Same whole-number truncation as the other percent fields, applied to the share
                ' of work done instead of the share of duration.
                Case "%workcomplete", "percentworkcomplete", "percent work complete"
                    sta = Int(tsk.PercentWorkComplete) & "%"
                ' Every plain cost field in this select goes through Smartnumber, so all money
                ' values share one format.
                Case "actualcost", "actual cost"
                    sta = Smartnumber(tsk.ActualCost)
                ' Duration-type values are first turned into a Double, then passed to ComputeDays3
                ' with 1 as the second argument. Work-type values pass 2 instead, and the third
                ' argument is 1 in every call.
                Case "actualduration", "actual duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.ActualDuration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  ' whichortion is 1, and oneday should be 1

                ' Date pattern used throughout: the value is formatted only when MDateChk accepts
                ' it. Otherwise sta keeps the "" set before the select, so an empty date cell is
                ' returned instead of whatever raw value MDateChk rejected.
                Case "actualfinish", "actual finish"
                    If MPCWizFns.MDateChk(tsk.ActualFinish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.ActualFinish)
                    End If
                Case "actualovertimecost", "actual overtime cost"
                    sta = Smartnumber(tsk.ActualOvertimeCost)
                ' Overtime work is a work quantity, so it uses the work form of ComputeDays3, with
                ' second argument 2.
                Case "actualovertimework", "actual overtime work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.ActualOvertimeWork)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1)  ' whichortion is 2  and onday should be 1

                Case "actualstart", "actual start"
                    If MPCWizFns.MDateChk(tsk.ActualStart) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.ActualStart)
                    End If
                ' Same path as the other work fields. Unlike "work" and "remainingwork", the value
                ' is not rounded before the call.
                Case "actualwork", "actual work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.ActualWork)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1)  ' where portion is 2 - the tursk.actualwork

                ' Earned-value figure formatted like the other costs.
                Case "acwp"  'work performed
                    sta = Smartnumber(tsk.ACWP)


                ' This key returns an empty string, whereas the two assignment keys below return a
                ' single space. Code that checks for an empty result treats them differently.
                Case "assignment"

                    sta = ""
                    ' 9/23/2009

                Case "assignmentdelay", "assignment delay"
                    ' A single space, not "", so the result is not empty even though no task data
                    ' is read.
                    sta = " "
                    ' 9/23/2009



                Case "assignmentunits", "assignment units"
                    ' Same single-space result as assignment delay; no property of tsk is read.
                    sta = " "

                ' Baseline cost through baseline10 cost all follow the same Smartnumber pattern,
                ' one case per saved baseline.
                Case "baselinecost", "baseline cost"
                    sta = Smartnumber(tsk.BaselineCost)
                ' Baseline durations use portion 1, the duration form, just like the live
                ' "duration" case.
                Case "baselineduration", "baseline duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.BaselineDuration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) 'where portion is 1, and oneday is 1

                ' Baseline dates use the same MDateChk gate, so a baseline that was never saved
                ' comes back as "".
                Case "baselinefinish", "baseline finish"
                    If MPCWizFns.MDateChk(tsk.BaselineFinish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.BaselineFinish)
                    End If
                Case "baselinestart", "baseline start"
                    If MPCWizFns.MDateChk(tsk.BaselineStart) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.BaselineStart)
                    End If

                ' Baseline work uses portion 2, the work form. The same split between duration and
                ' work holds for baselines 1 to 10 below.
                Case "baselinework", "baseline work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.BaselineWork)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1)  'where portion is 2 and either baseline work or baseline N 

                ' Numbered baselines 1 through 10 repeat the cost, duration, finish, start and
                ' work pattern of the plain baseline, each reading its own numbered property.
                Case "baseline1cost", "baseline1 cost"

                    sta = Smartnumber(tsk.Baseline1Cost)
                Case "baseline1duration", "baseline1 duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline1Duration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) ' where portion is 1 and oneday is 1

                Case "baseline1finish", "baseline1 finish"
                    If MPCWizFns.MDateChk(tsk.Baseline1Finish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline1Finish)
                    End If

                Case "baseline1start", "baseline1 start"
                    If MPCWizFns.MDateChk(tsk.Baseline1Start) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline1Start)
                    End If

                Case "baseline1work", "baseline1 work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline1Work)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) 'where portion =2 and either baseline or baseline1

                Case "baseline2cost", "baseline2 cost"

                    sta = Smartnumber(tsk.Baseline2Cost)
                Case "baseline2duration", "baseline2 duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline2Duration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) ' where portion is 1 and oneday is 1


                Case "baseline2finish", "baseline2 finish"
                    If MPCWizFns.MDateChk(tsk.Baseline2Finish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline2Finish)
                    End If

                Case "baseline2start", "baseline2 start"
                    If MPCWizFns.MDateChk(tsk.Baseline2Start) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline2Start)
                    End If


                Case "baseline2work", "baseline2 work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline2Work)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) 'where portion is 2 and wither baseline or baseline2

                Case "baseline3cost", "baseline3 cost"

                    sta = Smartnumber(tsk.Baseline3Cost)

                Case "baseline3duration", "baseline3 duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline3Duration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) 'where portion is 1 and oneday is 1


                Case "baseline3finish", "baseline3 finish"
                    If MPCWizFns.MDateChk(tsk.Baseline3Finish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline3Finish)
                    End If

                Case "baseline3start", "baseline3 start"
                    If MPCWizFns.MDateChk(tsk.Baseline3Start) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline3Start)
                    End If

                Case "baseline3work", "baseline3 work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline3Work)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) 'where portion is 2 and painer baseline N or baseline3

                Case "baseline4cost", "baseline4 cost"

                    sta = Smartnumber(tsk.Baseline4Cost)
                Case "baseline4duration", "baseline4 duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline4Duration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) 'where portion is 1 and oneday is one

                Case "baseline4finish", "baseline4 finish"
                    If MPCWizFns.MDateChk(tsk.Baseline4Finish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline4Finish)
                    End If

                Case "baseline4start", "baseline4 start"
                    If MPCWizFns.MDateChk(tsk.Baseline4Start) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline4Start)
                    End If


                Case "baseline4work", "baseline4 work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline4Work)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) 'where portion is 2 and paner is either baseline or 4

                Case "baseline5cost", "baseline5 cost"

                    sta = Smartnumber(tsk.Baseline5Cost)
                Case "baseline5duration", "baseline5 duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline5Duration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) 'portion = 1 and day is 1

                Case "baseline5finish", "baseline5 finish"
                    If MPCWizFns.MDateChk(tsk.Baseline5Finish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline5Finish)
                    End If

                Case "baseline5start", "baseline5 start"
                    If MPCWizFns.MDateChk(tsk.Baseline5Start) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline5Start)
                    End If

                Case "baseline5work", "baseline5 work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline5Work)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) 'where portion is 2 and 1

                Case "baseline6cost", "baseline6 cost"

                    sta = Smartnumber(tsk.Baseline6Cost)
                Case "baseline6duration", "baseline6 duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline6Duration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) 'where portion is 1 and oneday wer whichever of 6

                Case "baseline6finish", "baseline6 finish"
                    If MPCWizFns.MDateChk(tsk.Baseline6Finish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline6Finish)
                    End If

                Case "baseline6start", "baseline6 start"
                    If MPCWizFns.MDateChk(tsk.Baseline6Start) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline6Start)
                    End If

                Case "baseline6work", "baseline6 work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline6Work)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) 'where portion is 2 adn day is 1


                Case "baseline7cost", "baseline7 cost"

                    sta = Smartnumber(tsk.Baseline7Cost)
                Case "baseline7duration", "baseline7 duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline7Duration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)   '  where portion is 1 and oneday is 1


                Case "baseline7start", "baseline7 start"
                    If MPCWizFns.MDateChk(tsk.Baseline7Start) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline7Start)
                    End If
                Case "baseline7finish", "baseline7 finish"
                    If MPCWizFns.MDateChk(tsk.Baseline7Finish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline7Finish)
                    End If

                Case "baseline7work", "baseline7 work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline7Work)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1)  ' hwere portion 2 and day 1

                Case "baseline8cost", "baseline8 cost"

                    sta = Smartnumber(tsk.Baseline8Cost)
                Case "baseline8duration", "baseline8 duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline8Duration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  ' where 1 portion and 1 oneday

                Case "baseline8finish", "baseline8 finish"
                    If MPCWizFns.MDateChk(tsk.Baseline8Finish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline8Finish)
                    End If

                Case "baseline8start", "baseline8 start"
                    If MPCWizFns.MDateChk(tsk.Baseline8Start) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline8Start)
                    End If

                Case "baseline8work", "baseline8 work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline8Work)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) ' where portion =2 and tsk.baselinework

                Case "baseline9cost", "baseline9 cost"

                    sta = Smartnumber(tsk.Baseline9Cost)
                Case "baseline9duration", "baseline9 duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline9Duration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) ' where portion = 1 and oneday is 1


                Case "baseline9finish", "baseline9 finish"
                    If MPCWizFns.MDateChk(tsk.Baseline9Finish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline9Finish)
                    End If
                Case "baseline9start", "baseline9 start"
                    If MPCWizFns.MDateChk(tsk.Baseline9Start) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline9Start)
                    End If

                Case "baseline9work", "baseline9 work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline9Work)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) 'where portion =2 and tsk.work or 9

                Case "baseline10cost", "baseline10 cost"

                    sta = Smartnumber(tsk.Baseline10Cost)
                Case "baseline10duration", "baseline10 duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline10Duration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) 'where portion ie 1 and oneday is 1


                Case "baseline10finish", "baseline10 finish"
                    If MPCWizFns.MDateChk(tsk.Baseline10Finish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline10Finish)
                    End If
                Case "baseline10start", "baseline10 start"
                    If MPCWizFns.MDateChk(tsk.Baseline10Start) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Baseline10Start)
                    End If

                Case "baseline10work", "baseline10 work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Baseline10Work)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) 'where portion = 2 and work or 10

                ' Earned-value cost figure formatted like the other costs.
                Case "bcwp" 'budget cost work performed
                    sta = Smartnumber(tsk.BCWP)
                Case "bcws"  'Budget cost work schedule
                    ' Rounded to two decimals before conversion; for example, 1234.567 becomes
                    ' 1234.57. Unlike bcwp, this value does not go through Smartnumber.
                    sta = Smartobjecttostringtodouble2(Math.Round(tsk.BCWS, 2))


                ' Flag-type properties like this one are converted to text by plain assignment,
                ' with no formatting step.
                Case "confirmed"
                    sta = tsk.Confirmed

                ' Gated by MDateChk like every other date field, so a task with no constraint date
                ' returns "".
                Case "constraintdate", "constraint date"
                    If MPCWizFns.MDateChk(tsk.ConstraintDate) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.ConstraintDate)
                    End If
                Case "constrainttype", "constraint type"
                    ' Codes outside 0 to 7 would overrun the labeled part of cc, so they return
                    ' "NA". For example, a constraint type of 2 returns "Must Start On".
                    If tsk.ConstraintType > 7 Or tsk.ConstraintType < 0 Then
                        sta = "NA"
                    Else
                        sta = cc(tsk.ConstraintType)
                    End If

                ' Plain text fields such as this are copied straight from the task with no
                ' formatting.
                Case "contact"
                    sta = tsk.Contact
                ' Total cost and the ten custom cost fields after it all share the Smartnumber
                ' format.
                Case "cost"
                    sta = Smartnumber(tsk.Cost)

                Case "cost1"
                    sta = Smartnumber(tsk.Cost1)
                Case "cost2"
                    sta = Smartnumber(tsk.Cost2)
                Case "cost3"
                    sta = Smartnumber(tsk.Cost3)
                Case "cost4"
                    sta = Smartnumber(tsk.Cost4)
                Case "cost5"
                    sta = Smartnumber(tsk.Cost5)
                Case "cost6"
                    sta = Smartnumber(tsk.Cost6)
                Case "cost7"
                    sta = Smartnumber(tsk.Cost7)
                Case "cost8"
                    sta = Smartnumber(tsk.Cost8)
                Case "cost9"
                    sta = Smartnumber(tsk.Cost9)
                Case "cost10"
                    sta = Smartnumber(tsk.Cost10)

                ' Both spellings return the cost variance through the shared cost format.
                Case "cost variance", "costvariance"
                    sta = Smartnumber(tsk.CostVariance)

                ' The index is first stored as text, then FormatNumber gives exactly two decimals,
                ' so an index of 1.234 becomes "1.23".
                Case "cpi"
                    sta = tsk.CPI
                    sta = FormatNumber(sta, 2)
                ' Creation date, assigned without the MDateChk check and without
                ' FormatTheDateString, so its text differs from the other date fields.
                Case "created"
                    sta = tsk.Created
                Case "critical"
                    sta = tsk.Critical
                ' Same two-decimal rounding and conversion as bcws.
                Case "cv"
                    sta = Smartobjecttostringtodouble2(Math.Round(tsk.CV, 2))
                ' The two spellings with "%" and the two with "percent" give the same whole-number
                ' percent.
                Case "cv%", "cv %"
                    sta = Int(tsk.CVPercent) & "%"
                Case "cvpercent", "cv percent"
                    sta = Int(tsk.CVPercent) & "%"


                ' Custom dates 1 to 10 each use the MDateChk gate and the shared objmilestones
                ' date format.
                Case "date1"
                    If MPCWizFns.MDateChk(tsk.Date1) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Date1)
                    End If


                Case "date2"
                    If MPCWizFns.MDateChk(tsk.Date2) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Date2)
                    End If

                Case "date3"
                    If MPCWizFns.MDateChk(tsk.Date3) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Date3)
                    End If

                Case "date4"
                    If MPCWizFns.MDateChk(tsk.Date4) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Date4)
                    End If

                Case "date5"
                    If MPCWizFns.MDateChk(tsk.Date5) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Date5)
                    End If

                Case "date6"
                    If MPCWizFns.MDateChk(tsk.Date6) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Date6)
                    End If

                Case "date7"
                    If MPCWizFns.MDateChk(tsk.Date7) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Date7)
                    End If


                Case "date8"
                    If MPCWizFns.MDateChk(tsk.Date8) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Date8)
                    End If
                Case "date9"
                    If MPCWizFns.MDateChk(tsk.Date9) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Date9)
                    End If
                Case "date10"
                    If MPCWizFns.MDateChk(tsk.Date10) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Date10)
                    End If

                ' A task with no deadline fails MDateChk and returns "".
                Case "deadline"
                    If MPCWizFns.MDateChk(tsk.Deadline) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Deadline)
                    End If
                ' Current duration, converted the same way as the baseline durations so the two
                ' can be compared column by column.
                Case "duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Duration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  'where portion in 1 and day = 1

                ' Custom durations 1 to 10 all use the duration form of ComputeDays3, portion 1.
                Case "duration1"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Duration1)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  'where portion in 1 and day should be 1
                Case "duration2"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Duration2)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  'where portion in 1 and day should be 1
                Case "duration3"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Duration3)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  'where portion in 1 and day should be 1
                Case "duration4"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Duration4)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  'where portion in 1 and day should be 1

                Case "duration5"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Duration5)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  'where portion in 1 and day should be 1

                Case "duration6"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Duration6)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  'where portion in 1 and day should be 1

                Case "duration7"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Duration7)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  'where portion in 1 and day should be 1

                Case "duration8"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Duration8)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  'where portion in 1 and day should be 1

                Case "duration9"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Duration9)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  'where portion in 1 and day should be 1
                Case "duration10"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Duration10)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  'where portion in 1 and day should be 1

                ' The variance goes through the same conversion as a duration, so its units match
                ' the duration columns.
                Case "durationvariance", "duration variance"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.DurationVariance)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)  'where porion is 1 and day is 1.   Check to see is value is also in number 1.  if 1 dday = 1

                ' Estimate at completion, formatted like the other costs.
                Case "eac"
                    sta = Smartnumber(tsk.EAC)

                ' Calculated early and late dates share the date gate and format used for start
                ' and finish.
                Case "earlyfinish", "early finish"
                    If MPCWizFns.MDateChk(tsk.EarlyFinish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.EarlyFinish)
                    End If
                Case "earlystart", "early start"
                    If MPCWizFns.MDateChk(tsk.EarlyStart) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.EarlyStart)
                    End If


                ' Settings in this group are converted to text by plain assignment with no lookup
                ' table, unlike constraint type and task type.
                Case "earnedvaluemethod", "earned value method"
                    sta = tsk.EarnedValueMethod
                Case "effortdriven", "effort driven"
                    sta = tsk.EffortDriven
                Case "estimated"
                    sta = tsk.Estimated
                Case "external task", "externaltask"
                    sta = tsk.ExternalTask

                ' The task's own finish date, then custom finish dates 1 to 10, all using the same
                ' gate and format.
                Case "finish"
                    If MPCWizFns.MDateChk(tsk.Finish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Finish)
                    End If
                Case "finish1"
                    If MPCWizFns.MDateChk(tsk.Finish1) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Finish1)
                    End If

                Case "finish2"
                    If MPCWizFns.MDateChk(tsk.Finish2) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Finish2)
                    End If
                Case "finish3"
                    If MPCWizFns.MDateChk(tsk.Finish3) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Finish3)
                    End If
                Case "finish4"
                    If MPCWizFns.MDateChk(tsk.Finish4) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Finish4)
                    End If
                Case "finish5"
                    If MPCWizFns.MDateChk(tsk.Finish5) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Finish5)
                    End If
                Case "finish6"
                    If MPCWizFns.MDateChk(tsk.Finish6) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Finish6)
                    End If
                Case "finish7"
                    If MPCWizFns.MDateChk(tsk.Finish7) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Finish7)
                    End If

                Case "finish8"
                    If MPCWizFns.MDateChk(tsk.Finish8) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Finish8)
                    End If
                Case "finish9"
                    If MPCWizFns.MDateChk(tsk.Finish9) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Finish9)
                    End If

                Case "finish10"
                    If MPCWizFns.MDateChk(tsk.Finish10) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Finish10)
                    End If


                ' Slack is a time span, so it uses the duration form with portion 1.
                Case "finishslack", "finish slack"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.FinishSlack)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) ' where portion is 1 and day is 1
                Case "finishvariance", "finish variance"
                    ' Unlike the other variance cases, this one has its own fallback. If
                    ' conversion or ComputeDays3 throws, the error is not logged and the raw
                    ' property value is returned instead.
                    Try

                        dblworkvalue = Smartobjecttostringtodouble2(tsk.FinishVariance)
                        sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1)   '  where portion =1 and day should also be 1
                    Catch
                        ' Reads the property a second time. If this read also fails, the outer
                        ' handler logs the key.
                        sta = tsk.FinishVariance
                    End Try

                Case "fixedcost", "fixed cost"
                    sta = Smartnumber(tsk.FixedCost)
                Case "fixedcostaccrual", "fixed cost accrual"
                    ' Only codes 1, 2 and 3 have labels; 0 and anything above 3 return "NA". For
                    ' example, a code of 3 returns "Prorated".
                    If tsk.FixedCostAccrual > 0 And tsk.FixedCostAccrual < 4 Then
                        sta = accrualtype(tsk.FixedCostAccrual)
                    Else
                        sta = "NA"
                    End If

                ' Flags 1 to 20 are copied as they are, with no mapping.
                Case "flag1"
                    sta = tsk.Flag1
                Case "flag2"
                    sta = tsk.Flag2
                Case "flag3"
                    sta = tsk.Flag3
                Case "flag4"
                    sta = tsk.Flag4
                Case "flag5"
                    sta = tsk.Flag5
                Case "flag6"
                    sta = tsk.Flag6
                Case "flag7"
                    sta = tsk.Flag7
                Case "flag8"
                    sta = tsk.Flag8
                Case "flag9"
                    sta = tsk.Flag9
                Case "flag10"
                    sta = tsk.Flag10
                Case "flag11"
                    sta = tsk.Flag11
                Case "flag12"
                    sta = tsk.Flag12
                Case "flag13"
                    sta = tsk.Flag13
                Case "flag14"
                    sta = tsk.Flag14
                Case "flag15"
                    sta = tsk.Flag15
                Case "flag16"
                    sta = tsk.Flag16
                Case "flag17"
                    sta = tsk.Flag17
                Case "flag18"
                    sta = tsk.Flag18
                Case "flag19"
                    sta = tsk.Flag19
                Case "flag20"
                    sta = tsk.Flag20

                ' Free slack uses the same duration conversion as total slack and start slack.
                Case "freeslack", "free slack"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.FreeSlack)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) ' where portion in 1 and typle 1
                Case "hidebar", "hide bar"
                    sta = tsk.HideBar
                ' The hyperlink parts are separate task properties; each key returns only its own
                ' part.
                Case "hyperlink"
                    sta = tsk.Hyperlink
                Case "hyperlinkaddress", "hyperlink address"
                    sta = tsk.HyperlinkAddress
                Case "hyperlinkhref", "hyperlink href"
                    sta = tsk.HyperlinkHREF
                Case "hyperlink subaddress", "hyperlinksubaddress"
                    sta = tsk.HyperlinkSubAddress
                ' "id", "taskid" and "task id" all return the task's row ID, which differs from
                ' the UniqueID returned further down.
                Case "id"
                    sta = tsk.ID
                Case "taskid", "task id"
                    sta = tsk.ID

                ' Late dates are gated and formatted like the early dates above.
                Case "latefinish", "late finish"
                    If MPCWizFns.MDateChk(tsk.LateFinish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.LateFinish)
                    End If
                Case "latestart", "late start"
                    If MPCWizFns.MDateChk(tsk.LateStart) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.LateStart)
                    End If


                ' Three spellings map to this one property, including the shorter
                ' "levelassignments".
                Case "levelindividualassignments", "level individual assignments", "levelassignments"
                    sta = tsk.LevelIndividualAssignments
                Case "levelingcansplit", "leveling can split"
                    sta = tsk.LevelingCanSplit
                Case "levelingdelay", "leveling delay"
                    ' Leveling delay is assigned directly, with no ComputeDays3 conversion, unlike
                    ' the slack and variance fields.
                    sta = tsk.LevelingDelay
                Case "linkedfields", "linked fields"
                    sta = tsk.LinkedFields
                Case "marked"
                    sta = tsk.Marked
                Case "milestone"
                    sta = tsk.Milestone

                Case "name"
                    sta = tsk.Name
                Case "notes"

                    ' Reading notes can fail on its own, so it has its own handler. A failure
                    ' clears the shared bnotesok flag instead of being logged, and sta stays "".
                    Try
                        sta = tsk.Notes
                        Dim a As Integer = Len(sta)
                        ' Every carriage return is replaced by a CR+LF pair, so line breaks in the
                        ' notes use the Windows line ending.
                        sta = Replace(sta, Chr(13), vbCrLf)
                    Catch ex As Exception
                        bnotesok = False
                    End Try


                ' Custom numbers 1 to 20 are assigned as they are, without Smartnumber, so they
                ' keep their default conversion to text.
                Case "number1"
                    sta = tsk.Number1
                Case "number2"
                    sta = tsk.Number2
                Case "number3"
                    sta = tsk.Number3
                Case "number4"
                    sta = tsk.Number4
                Case "number5"
                    sta = tsk.Number5
                Case "number6"
                    sta = tsk.Number6
                Case "number7"
                    sta = tsk.Number7
                Case "number8"
                    sta = tsk.Number8
                Case "number9"
                    sta = tsk.Number9
                Case "number10"
                    sta = tsk.Number10
                Case "number11"
                    sta = tsk.Number11
                Case "number12"
                    sta = tsk.Number12
                Case "number13"
                    sta = tsk.Number13
                Case "number14"
                    sta = tsk.Number14
                Case "number15"
                    sta = tsk.Number15
                Case "number16"
                    sta = tsk.Number16
                Case "number17"
                    sta = tsk.Number17
                Case "number18"
                    sta = tsk.Number18
                Case "number19"
                    sta = tsk.Number19
                Case "number20"
                    sta = tsk.Number20

                ' Object count, outline codes and outline positions are copied as text. The four
                ' outline-number spellings all read the same property.
                Case "objects"
                    sta = tsk.Objects
                Case "outlinecode1", "outline code1"
                    sta = tsk.OutlineCode1
                Case "outlinecode2", "outline code2"
                    sta = tsk.OutlineCode2
                Case "outlinecode3", "outline code3"
                    sta = tsk.OutlineCode3
                Case "outlinecode4", "outline code4"
                    sta = tsk.OutlineCode4
                Case "outlinecode5", "outline code5"
                    sta = tsk.OutlineCode5
                Case "outlinecode6", "outline code6"
                    sta = tsk.OutlineCode6
                Case "outlinecode7", "outline code7"
                    sta = tsk.OutlineCode7
                Case "outlinecode8", "outline code8"
                    sta = tsk.OutlineCode8
                Case "outlinecode9", "outline code9"
                    sta = tsk.OutlineCode9
                Case "outlinecode10", "outline code10"
                    sta = tsk.OutlineCode10
                Case "outlinelevel", "outline level"
                    sta = tsk.OutlineLevel
                Case "taskoutlinenumber", "outlinenumber", "task outline number", "outline number"
                    sta = tsk.OutlineNumber
                Case "overallocated"
                    sta = tsk.Overallocated
                Case "overtimecost", "overtime cost"
                    sta = Smartnumber(tsk.OvertimeCost)
                ' Work-type field, so it uses portion 2 like actual work and regular work.
                Case "overtimework", "overtime work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.OvertimeWork)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) 'where portion is 2 and either overtim work or work
                ' Four spellings share one result; the fraction is dropped, as in the other
                ' percent fields.
                Case "physical%complete", "physical % complete", "physical percent complete", "physicalpercentcomplete"
                    sta = Int(tsk.PhysicalPercentComplete) & "%"
                ' Predecessors and successors are returned as Project's own text lists. The
                ' UniqueID and WBS versions further down read separate properties.
                Case "predecessors"
                    sta = tsk.Predecessors
                Case "preleveledfinish", "preleveled finish"
                    If MPCWizFns.MDateChk(tsk.PreleveledFinish) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.PreleveledFinish)
                    End If
                Case "preleveledstart", "preleveled start"
                    If MPCWizFns.MDateChk(tsk.PreleveledStart) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.PreleveledStart)
                    End If


                ' Numeric priority is returned as text, with no label lookup.
                Case "priority"
                    sta = tsk.Priority

                Case "project"
                    sta = tsk.Project
                Case "recurring"
                    sta = tsk.Recurring
                ' Regular work, like the other work fields, uses portion 2 without rounding first.
                Case "regularwork", "regular work"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.RegularWork)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) '  where portion is 2 and either regular work or work

                Case "remainingcost", "remaining cost"
                    sta = Smartnumber(tsk.RemainingCost)

                ' Remaining duration uses portion 1, like the other durations.
                Case "remainingduration", "remaining duration"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.RemainingDuration)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) ' where portion =1 and day

                Case "remainingwork"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.RemainingWork)
                    ' Math.Round with no decimals uses banker's rounding, so 2.5 becomes 2 and 3.5
                    ' becomes 4. Only this case and "work" round before calling ComputeDays3.
                    dblworkvalue = Math.Round(dblworkvalue, 0)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) ' portion =2 an day = 1
                Case "remainingovertimecost", "remaining overtime cost"
                    sta = Smartnumber(tsk.RemainingOvertimeCost)
                Case "remainingovertimework", "remaining overtime work"
                    ' Assigned raw, without the work conversion used for the other overtime work
                    ' fields.
                    sta = tsk.RemainingOvertimeWork
                Case "resourcegroup", "resource group"
                    sta = tsk.ResourceGroup
                Case "resourceinitials", "resource initials"
                    sta = tsk.ResourceInitials
                Case "resourcenames", "resource names"
                    ' resource name field
                    If majortypestring = "resource" Then
                        ' Both branches read the same property, so majortypestring does not change
                        ' the result.
                        sta = tsk.ResourceNames
                    Else
                        sta = tsk.ResourceNames
                    End If
                Case "resourcephonetics", "resource phonetics"
                    sta = tsk.ResourcePhonetics
                Case "responsepending", "response pending"
                    sta = tsk.ResponsePending
                Case "resume"
                    sta = tsk.Resume
                Case "rollup"
                    sta = tsk.Rollup
                ' Schedule index returned as it is, without the two-decimal format given to cpi.
                Case "spi"
                    sta = tsk.SPI

                ' The task's own start date, then custom starts 1 to 10, all with the MDateChk
                ' gate.
                Case "start"
                    If MPCWizFns.MDateChk(tsk.Start) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Start)
                    End If

                Case "start1"
                    If MPCWizFns.MDateChk(tsk.Start1) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Start1)
                    End If

                Case "start2"
                    If MPCWizFns.MDateChk(tsk.Start2) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Start2)
                    End If
                Case "start3"
                    If MPCWizFns.MDateChk(tsk.Start3) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Start3)
                    End If
                Case "start4"
                    If MPCWizFns.MDateChk(tsk.Start4) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Start4)
                    End If
                Case "start5"
                    If MPCWizFns.MDateChk(tsk.Start5) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Start5)
                    End If
                Case "start6"
                    If MPCWizFns.MDateChk(tsk.Start6) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Start6)
                    End If
                Case "start7"
                    If MPCWizFns.MDateChk(tsk.Start7) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Start7)
                    End If
                Case "start8"
                    If MPCWizFns.MDateChk(tsk.Start8) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Start8)
                    End If
                Case "start9"
                    If MPCWizFns.MDateChk(tsk.Start9) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Start9)
                    End If
                Case "start10"
                    If MPCWizFns.MDateChk(tsk.Start10) = True Then
                        sta = FormatTheDateString(objmilestones, tsk.Start10)
                    End If
                ' Start slack, like free slack and finish slack, is converted as a duration.
                Case "startslack", "start slack"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.StartSlack)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) ' where portion = 1 and dayis also supposed to be one.  1st number variuable 1

                ' Only the unspaced key is listed here, so "start variance" with a space finds no
                ' case of its own.
                Case "startvariance"
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.StartVariance)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) ' where portion = 1, and day is also supposed to be 1

                Case "status"
                    ' Codes 0 to 4 map to statuses; for example, 2 returns "Late", and any other
                    ' code returns "NA".
                    If tsk.Status > -1 And tsk.Status < 5 Then
                        sta = statuses(tsk.Status)
                    Else
                        sta = "NA"
                    End If

                Case "statusindicator", "status indicator"

                    ' The indicator is passed through as it is; it is not mapped through the
                    ' statuses table.
                    sta = tsk.statusindicator

                Case "stop"
                    ' bGettingAssignmentData is still True here only when the assignment path
                    ' threw and control fell through; in that case the result is "NA".
                    If bGettingAssignmentData = False Then
                        sta = tsk.Stop
                    Else
                        sta = "NA"
                    End If
                Case "subprojectfile", "subproject file"
                    sta = tsk.Subproject
                Case "successors"
                    sta = tsk.Successors
                Case "summary"
                    sta = tsk.Summary
                Case "sv"
                    sta = tsk.SV
                ' Four spellings give the raw SVPercent, with no Int truncation and no "%" added,
                ' unlike cv%.
                Case "sv%", "sv %", "sv percent", "svpercent"
                    sta = tsk.SVPercent
                    ' Side effect on shared state: every lookup of this field overwrites Heading1
                    ' with "sv%".
                    Heading1 = "sv%"
                Case "taskcalendar"
                    sta = tsk.taskcalendar
                Case "tcpi"
                    sta = tsk.TCPI
                ' Team status and the other flag-like fields convert to text by assignment.
                Case "teamstatuspending", "team status pending"
                    sta = tsk.TeamStatusPending

                    ' text field

                Case "text1"
                    ' Custom text fields 1 to 30 are copied as they are.
                    sta = tsk.Text1
                Case "text2"
                    sta = tsk.Text2
                Case "text3"
                    sta = tsk.Text3
                Case "text4"
                    sta = tsk.Text4
                Case "text5"
                    sta = tsk.Text5
                Case "text6"
                    sta = tsk.Text6
                Case "text7"
                    sta = tsk.Text7
                Case "text8"
                    sta = tsk.Text8
                Case "text9"
                    sta = tsk.Text9
                Case "text10"
                    sta = tsk.Text10
                Case "text11"
                    sta = tsk.Text11
                Case "text12"
                    sta = tsk.Text12
                Case "text13"
                    sta = tsk.Text13
                Case "text14"
                    sta = tsk.Text14
                Case "text15"
                    sta = tsk.Text15
                Case "text16"
                    sta = tsk.Text16
                Case "text17"
                    sta = tsk.Text17
                Case "text18"
                    sta = tsk.Text18
                Case "text19"
                    sta = tsk.Text19
                Case "text20"
                    sta = tsk.Text20
                Case "text21"
                    sta = tsk.Text21
                Case "text22"
                    sta = tsk.Text22
                Case "text23"
                    sta = tsk.Text23
                Case "text24"
                    sta = tsk.Text24
                Case "text25"
                    sta = tsk.Text25
                Case "text26"
                    sta = tsk.Text26
                Case "text27"
                    sta = tsk.Text27
                Case "text28"
                    sta = tsk.Text28
                Case "text29"
                    sta = tsk.Text29
                Case "text30"
                    sta = tsk.Text30

                Case "total slack", "totalslack"
                    '3/4/2010
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.TotalSlack)
                    ' Total slack uses the duration form, portion 1, the same as the other slack
                    ' values.
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 1, 1) 'where 1 is to return portion and 3rd 1st 1 is to return thgevalue dividted by one (converting from string to math .number

                Case "type"
                    ' Task type codes 0 to 2 map to tasktypename. For example, 1 returns "Fixed
                    ' Duration"; any other code returns "NA".
                    If tsk.Type > -1 And tsk.Type < 3 Then
                        sta = tasktypename(tsk.Type)
                    Else
                        sta = "NA"
                    End If

                ' The stable UniqueID, as opposed to the row ID returned for "id".
                Case "uniqueid", "unique id"
                    sta = tsk.UniqueID
                Case "uniqueidpredecessors", "unique id predecessors"
                    sta = tsk.UniqueIDPredecessors
                Case "uniqueidsuccessors", "unique id successors"
                    sta = tsk.UniqueIDSuccessors
                ' Variance at completion, formatted like the other costs.
                Case "vac"
                    sta = Smartnumber(tsk.VAC)
                ' Keeps only the first WBS segment; a WBS of "3.2.1" gives "3".
                Case "wbstoplevel", "wbs top level"
                    sta = tsk.WBS
                    ' if no "." jsu return full value
                    If InStr(sta, ".") > 0 Then
                        ' InStr is 1-based, so Left takes everything before the first dot.
                        sta = Left(sta, InStr(sta, ".") - 1)
                    End If
                    ' Trim applies whether or not a dot was found, so a WBS with no dot comes back
                    ' whole but without outer spaces.
                    sta = Trim(sta)

                ' The full WBS code, with no trimming or splitting.
                Case "wbs"
                    sta = tsk.WBS
                Case "wbspredecessors", "wbs predecessors"
                    sta = tsk.WBSPredecessors


                Case "wbssuccessors", "wbs successors"
                    sta = tsk.WBSSuccessors

                ' Total work is rounded to a whole number, then converted through the work form of
                ' ComputeDays3.
                Case "work"

                    dblworkvalue = Smartobjecttostringtodouble2(tsk.Work)
                    dblworkvalue = Math.Round(dblworkvalue, 0)
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) 'where portion = 2 and value is 1

                Case "work variance", "workvariance"
                    'work portion in days
                    dblworkvalue = Smartobjecttostringtodouble2(tsk.WorkVariance)
                    ' Work variance is not rounded, unlike "work", so fractional values reach
                    ' ComputeDays3 unchanged.
                    sta = MPCWizFns.ComputeDays3(dblworkvalue, 2, 1) 'where portion =2 and value is 1

                ' Gives the day difference between finish and baseline finish when both pass
                ' MDateChk. For example, a finish three days after its baseline gives -3, because
                ' DateDiff counts from Finish to BaselineFinish.
                Case 1001
                    ' Project server number 1

                    If MPCWizFns.MDateChk(tsk.Finish) = True And MPCWizFns.MDateChk(tsk.BaselineFinish) = True Then
                        sta = DateDiff("d", tsk.Finish, tsk.BaselineFinish)
                    Else
                        ' When either date fails MDateChk, "0" is returned rather than "", so the
                        ' column always holds a number.
                        sta = "0"
                    End If

                Case Else
                    Dim i As Integer
                    ' Fallback for keys with no case of their own: enterprisefieldcount is the
                    ' last valid index, so a value of -1 skips the search and sta stays "".
                    If enterprisefieldcount >= 0 Then
                        For i = 0 To enterprisefieldcount
                            ' Spaces are removed from the stored name and both sides are
                            ' lowercased. For example, a stored name "Cost Center" matches the key
                            ' "costcenter".
                            If LCase(whichvalue) = LCase(Replace(enterprisefields(i), " ", "")) Then
                                ' The loop does not stop at the first match, so if two stored
                                ' names reduce to the same key, the later entry's field is
                                ' returned.
                                sta = tsk.GetField(enterprisecontants(i))
                            End If
                        Next
                    End If
            End Select

        Catch ex As Exception
            ' Logs the key and the task's UniqueID. sta keeps any value assigned before the throw,
            ' which is usually the "" set before the select.
            Logerrormessage("E1 field: " & whichvalue & " UID: " & tsk.UniqueID, "GetTaskValue")
        End Try
' Shared exit point for both the assignment-data shortcut and the normal path.
L1:
        ' Marks the shared errortext as finished, replacing the currentrow text set on entry.
        errortext = "finish"
        Return sta
    End Function

End Module

' Turns one named field of a Microsoft Project task into display text for the caller. GetTaskValue
' normalizes the requested name with FixedUpText. When the module-level bGettingAssignmentData
' flag is set, it hands the request to GetTaskValueAssignmentData; otherwise a single Select Case
' maps each accepted spelling to a Task property. Dates pass MDateChk before FormatTheDateString,
' money goes through Smartnumber, and durations and work go through Smartobjecttostringtodouble2
' and ComputeDays3. Enumeration codes go through small local lookup tables, and names that match
' no case are searched in the module's enterprise field lists. The method reads shared state such
' as currentrow, enterprisefieldcount and majortypestring, writes FNname, errortext, bnotesok and
' Heading1, and catches and logs exceptions in the lookup rather than rethrowing them.
Partial Public Module MPCAltezo
    ''' <summary>
    ''' Returns the text for one named field of one task. whichvalue is ByRef, so the normalized
    ''' name from FixedUpText is written back into the caller's variable; tsk is also ByRef but is
    ''' only read here. ObjProject is only handed on to ComputeDays3 and the assignment path, while
    ''' ObjMilestones travels to every logging, date-check and date-format call. The result is ""
    ''' for a null task, for a date that fails its check, for a name matching no case and no
    ''' enterprise field, and for an exception caught before anything was assigned.
    ''' </summary>
    Function GetTaskValue(ByRef tsk As Microsoft.Office.Interop.MSProject.Task, ByRef whichvalue As String, ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object) As String
        'same function 
        'but added error handling and logging
        Dim newvalue As String
        ' newD carries the numeric form of every duration, slack, variance and work field between
        ' Smartobjecttostringtodouble2 and ComputeDays3; each such case overwrites it before use.
        Dim newD As Double
        ' The four lookup tables are local and rebuilt on every call. Constraint codes 0 to 7 map
        ' to these labels by index; the array has room for 11 entries, but only indexes 0 to 7 are
        ' filled, and the constrainttype case guards to exactly that range.
        Dim constrainttypearray(10) As String
        constrainttypearray(0) = "As Soon As Possible"
        constrainttypearray(1) = "As Late As Possible"
        constrainttypearray(2) = "Must Start On"
        constrainttypearray(3) = "Must Finish On"
        constrainttypearray(4) = "Start no Earlier Than"
        constrainttypearray(5) = "Start no Later Than"
        constrainttypearray(6) = "Finish no Earlier Than"
        constrainttypearray(7) = "Finish no Later Than"
        ' Task type codes 0 to 2 index this table; the type case accepts only that range, so the
        ' fourth slot is never read.
        Dim effortdrivenarray(3) As String
        effortdrivenarray(0) = "Fixed Units"
        effortdrivenarray(1) = "Fixed Duration"
        effortdrivenarray(2) = "Fixed Work"
        ' Status codes 0 to 4 index this table; slots 5 to 10 stay Nothing, and the status case
        ' never reaches them.
        Dim statusarray(10) As String
        statusarray(0) = "Complete"
        statusarray(1) = "On Schedule"
        statusarray(2) = "Late"
        statusarray(3) = "Future Task"
        statusarray(4) = "no Data"

        ' Accrual codes start at 1, so index 0 is left empty and the fixedcostaccrual case reads
        ' only indexes 1 to 3.
        Dim accrualarray(4) As String
        accrualarray(1) = "Start"
        accrualarray(2) = "End"
        accrualarray(3) = "Prorated"

        ' FNname and errortext are module-level. errortext holds the current row while the lookup
        ' runs and is set to finish on each path that returns: the null-task exit, the assignment
        ' exit and the normal end.
        FNname = "GetTaskValue"
        errortext = "currentrow: " & currentrow
        ' A null task returns "" at once, before the name is normalized, so the caller's
        ' whichvalue is left unchanged in that case.
        If tsk Is Nothing Then
            GetTaskValue = ""
            errortext = "finish"
            Exit Function
        End If
        ' Normalization and the assignment branch share one Try whose Catch is empty. If
        ' FixedUpText throws, the raw name is used for the task lookup below. If
        ' GetTaskValueAssignmentData throws, control also falls through to the task-level lookup
        ' instead of returning.
        Try
            whichvalue = FixedUpText(whichvalue)
            ' When the module-level bGettingAssignmentData flag is set and delegation succeeds,
            ' the whole request is answered by GetTaskValueAssignmentData and the task-level
            ' Select below is skipped.
            If bGettingAssignmentData Then
                GetTaskValue = GetTaskValueAssignmentData(tsk, whichvalue, ObjProject, ObjMilestones)
                errortext = "finish"
                Exit Function
            End If
        Catch ex As Exception
        End Try
        ' tmptask holds text for the notes and WBS cases, and i walks the enterprise field arrays
        ' in the final case.
        Dim tmptask As String
        Dim i As Integer
        Dim temp As Double
        Dim temp2 As Double
        Dim enterprisecodevaluefield As String
        'get the value of whichvalue
        'in tsk task object record
        newvalue = ""
        ' Every field name goes through this single Select. Labels compare against the normalized
        ' name, and many list both a joined and a spaced spelling, such as actualcost and actual
        ' cost, so either form reaches the same property.
        Try
            Select Case whichvalue
                Case "none"
                    newvalue = ""
                ' Both the projectserverguid and the guid spelling return the task's Guid.
                Case "projectserverguid", "guid"
                    newvalue = tsk.Guid
                ' percentcomplete and %complete give the same text; each logs the field name
                ' before reading and the result after. Int drops any fraction before the percent
                ' sign is appended, so a value of 45 becomes 45%.
                Case "percentcomplete"
                    Logthis("field: " & whichvalue, "GetTaskValue", ObjMilestones)
                    newvalue = Int(tsk.PercentComplete) & "%"
                    Logthis("value: " & newvalue, "GetTaskValue", ObjMilestones)
                Case "%complete"
                    Logthis("field: " & whichvalue, "GetTaskValue", ObjMilestones)
                    newvalue = Int(tsk.PercentComplete) & "%"
                    Logthis("value: " & newvalue, "GetTaskValue", ObjMilestones)
                ' Work percent uses the same Int-and-suffix format as percent complete but without
                ' logging.
                Case "%workcomplete", "percentworkcomplete", "percent work complete"
                    newvalue = Int(tsk.PercentWorkComplete) & "%"
                ' Money fields are converted to Double and passed through Smartnumber. Every cost,
                ' baseline cost and earned-value amount below uses this pattern except bcws and
                ' cv, which are rounded instead.
                Case "actualcost", "actual cost"
                    newvalue = Smartnumber(CDbl(tsk.ActualCost))
                ' Duration-type values are first turned into a Double by
                ' Smartobjecttostringtodouble2 and then rendered by ComputeDays3 with a second
                ' argument of 1. Work-type values further down pass 2 there instead, so a new
                ' field must use the argument that matches its kind.
                Case "actualduration", "actual duration"
                    newD = Smartobjecttostringtodouble2(tsk.ActualDuration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                ' Date fields are formatted only when MDateChk accepts the raw value; otherwise
                ' newvalue keeps "" and the date shows blank. CDate runs only after that check
                ' passes, so values MDateChk rejects never reach the conversion.
                Case "actualfinish", "actual finish"
                    If MDateChk(tsk.ActualFinish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.ActualFinish))
                Case "actualovertimecost", "actual overtime cost"
                    newvalue = Smartnumber(CDbl(tsk.ActualOvertimeCost))
                ' Overtime work is a work quantity, so it passes 2 as ComputeDays3's second
                ' argument, unlike actual duration above.
                Case "actualovertimework", "actual overtime work"
                    newD = Smartobjecttostringtodouble2(tsk.ActualOvertimeWork)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                Case "actualstart", "actual start"
                    If MDateChk(tsk.ActualStart, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.ActualStart))
                ' Actual work is converted without rounding, unlike the work and remainingwork
                ' cases further down, which round to a whole number first.
                Case "actualwork", "actual work"
                    newD = Smartobjecttostringtodouble2(tsk.ActualWork)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                ' acwp, bcwp, eac and vac share the Smartnumber money format used by the cost
                ' fields.
                Case "acwp"
                    newvalue = Smartnumber(CDbl(tsk.ACWP))
                ' The assignment name yields "" at task level.
                Case "assignment"
                    newvalue = ""
                ' assignmentdelay and assignmentunits yield a single space rather than "", so a
                ' caller testing for empty text sees these two as filled.
                Case "assignmentdelay", "assignment delay"
                    newvalue = " "
                Case "assignmentunits", "assignment units"
                    newvalue = " "
                ' The unnumbered baseline group covers cost, duration, finish, start and work. The
                ' numbered groups 1 to 10 after it repeat the same five conversions against their
                ' own properties.
                Case "baselinecost", "baseline cost"
                    newvalue = Smartnumber(CDbl(tsk.BaselineCost))
                Case "baselineduration", "baseline duration"
                    newD = Smartobjecttostringtodouble2(tsk.BaselineDuration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "baselinefinish", "baseline finish"
                    If MDateChk(tsk.BaselineFinish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.BaselineFinish))
                Case "baselinestart", "baseline start"
                    If MDateChk(tsk.BaselineStart, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.BaselineStart))
                Case "baselinework", "baseline work"
                    newD = Smartobjecttostringtodouble2(tsk.BaselineWork)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                ' Baseline1 keeps the conversions of the plain baseline group: money through
                ' Smartnumber, duration with argument 1, work with argument 2, and dates behind
                ' MDateChk.
                Case "baseline1cost", "baseline1 cost"
                    newvalue = Smartnumber(CDbl(tsk.Baseline1Cost))
                Case "baseline1duration", "baseline1 duration"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline1Duration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "baseline1finish", "baseline1 finish"
                    If MDateChk(tsk.Baseline1Finish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline1Finish))
                Case "baseline1start", "baseline1 start"
                    If MDateChk(tsk.Baseline1Start, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline1Start))
                Case "baseline1work", "baseline1 work"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline1Work)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                Case "baseline2cost", "baseline2 cost"
                    newvalue = Smartnumber(CDbl(tsk.Baseline2Cost))
                Case "baseline2duration", "baseline2 duration"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline2Duration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "baseline2finish", "baseline2 finish"
                    If MDateChk(tsk.Baseline2Finish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline2Finish))
                Case "baseline2start", "baseline2 start"
                    If MDateChk(tsk.Baseline2Start, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline2Start))
                Case "baseline2work", "baseline2 work"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline2Work)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                Case "baseline3cost", "baseline3 cost"
                    newvalue = Smartnumber(CDbl(tsk.Baseline3Cost))
                Case "baseline3duration", "baseline3 duration"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline3Duration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "baseline3finish", "baseline3 finish"
                    If MDateChk(tsk.Baseline3Finish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline3Finish))
                Case "baseline3start", "baseline3 start"
                    If MDateChk(tsk.Baseline3Start, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline3Start))
                Case "baseline3work", "baseline3 work"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline3Work)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                Case "baseline4cost", "baseline4 cost"
                    newvalue = Smartnumber(CDbl(tsk.Baseline4Cost))
                Case "baseline4duration", "baseline4 duration"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline4Duration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "baseline4finish", "baseline4 finish"
                    If MDateChk(tsk.Baseline4Finish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline4Finish))
                Case "baseline4start", "baseline4 start"
                    If MDateChk(tsk.Baseline4Start, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline4Start))
                Case "baseline4work", "baseline4 work"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline4Work)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                Case "baseline5cost", "baseline5 cost"
                    newvalue = Smartnumber(CDbl(tsk.Baseline5Cost))
                Case "baseline5duration", "baseline5 duration"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline5Duration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "baseline5finish", "baseline5 finish"
                    If MDateChk(tsk.Baseline5Finish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline5Finish))
                Case "baseline5start", "baseline5 start"
                    If MDateChk(tsk.Baseline5Start, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline5Start))
                Case "baseline5work", "baseline5 work"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline5Work)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                Case "baseline6cost", "baseline6 cost"
                    newvalue = Smartnumber(CDbl(tsk.Baseline6Cost))
                Case "baseline6duration", "baseline6 duration"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline6Duration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "baseline6finish", "baseline6 finish"
                    If MDateChk(tsk.Baseline6Finish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline6Finish))
                Case "baseline6start", "baseline6 start"
                    If MDateChk(tsk.Baseline6Start, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline6Start))
                Case "baseline6work", "baseline6 work"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline6Work)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                Case "baseline7cost", "baseline7 cost"
                    newvalue = Smartnumber(CDbl(tsk.Baseline7Cost))
                Case "baseline7duration", "baseline7 duration"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline7Duration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                ' Here start is listed before finish. Each label is a distinct string, so the
                ' order of these cases does not affect which one matches.
                Case "baseline7start", "baseline7 start"
                    If MDateChk(tsk.Baseline7Start, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline7Start))
                Case "baseline7finish", "baseline7 finish"
                    If MDateChk(tsk.Baseline7Finish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline7Finish))
                Case "baseline7work", "baseline7 work"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline7Work)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                Case "baseline8cost", "baseline8 cost"
                    newvalue = Smartnumber(CDbl(tsk.Baseline8Cost))
                Case "baseline8duration", "baseline8 duration"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline8Duration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "baseline8finish", "baseline8 finish"
                    If MDateChk(tsk.Baseline8Finish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline8Finish))
                Case "baseline8start", "baseline8 start"
                    If MDateChk(tsk.Baseline8Start, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline8Start))
                Case "baseline8work", "baseline8 work"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline8Work)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                Case "baseline9cost", "baseline9 cost"
                    newvalue = Smartnumber(CDbl(tsk.Baseline9Cost))
                Case "baseline9duration", "baseline9 duration"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline9Duration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "baseline9finish", "baseline9 finish"
                    If MDateChk(tsk.Baseline9Finish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline9Finish))
                Case "baseline9start", "baseline9 start"
                    If MDateChk(tsk.Baseline9Start, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline9Start))
                Case "baseline9work", "baseline9 work"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline9Work)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                ' Baseline10 is the last numbered set. A name such as baseline11cost matches none
                ' of these labels and is handled by the cases after them.
                Case "baseline10cost", "baseline10 cost"
                    newvalue = Smartnumber(CDbl(tsk.Baseline10Cost))
                Case "baseline10duration", "baseline10 duration"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline10Duration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "baseline10finish", "baseline10 finish"
                    If MDateChk(tsk.Baseline10Finish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline10Finish))
                Case "baseline10start", "baseline10 start"
                    If MDateChk(tsk.Baseline10Start, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Baseline10Start))
                Case "baseline10work", "baseline10 work"
                    newD = Smartobjecttostringtodouble2(tsk.Baseline10Work)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                Case "bcwp"
                    newvalue = Smartnumber(CDbl(tsk.BCWP))
                ' bcws and cv skip Smartnumber. The value is rounded to two places by Math.Round,
                ' which rounds halves to even, then passed through Smartobjecttostringtodouble2
                ' and stored as plain numeric text. For example, 1234.567 becomes 1234.57.
                Case "bcws"
                    newvalue = Smartobjecttostringtodouble2(Math.Round(tsk.BCWS, 2))
                ' Properties assigned straight to newvalue, like this one, are turned into text by
                ' Visual Basic's implicit conversion with no further formatting.
                Case "confirmed"
                    newvalue = tsk.Confirmed
                Case "constraintdate", "constraint date"
                    If MDateChk(tsk.ConstraintDate, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.ConstraintDate))
                ' Only codes 0 to 7 index the table; anything else returns NA. For example, a code
                ' of 4 gives Start no Earlier Than, and a code of 9 gives NA.
                Case "constrainttype", "constraint type"
                    If (CInt(tsk.ConstraintType) > 7 Or CInt(tsk.ConstraintType) < 0) Then
                        newvalue = "NA"
                    Else
                        newvalue = constrainttypearray(CInt(tsk.ConstraintType))
                    End If
                Case "contact"
                    newvalue = tsk.Contact
                Case "cost"
                    ' cost is one of the few cases that log the field name and the result around
                    ' the read, alongside percentcomplete, %complete and duration.
                    Logthis("field: " & whichvalue, "GetTaskValue", ObjMilestones)
                    newvalue = Smartnumber(CDbl(tsk.Cost))
                    Logthis("value: " & newvalue, "GetTaskValue", ObjMilestones)
                ' cost1 to cost10 are custom money fields with the same Smartnumber format as
                ' cost.
                Case "cost1"
                    newvalue = Smartnumber(CDbl(tsk.Cost1))
                Case "cost2"
                    newvalue = Smartnumber(CDbl(tsk.Cost2))
                Case "cost3"
                    newvalue = Smartnumber(CDbl(tsk.Cost3))
                Case "cost4"
                    newvalue = Smartnumber(CDbl(tsk.Cost4))
                Case "cost5"
                    newvalue = Smartnumber(CDbl(tsk.Cost5))
                Case "cost6"
                    newvalue = Smartnumber(CDbl(tsk.Cost6))
                Case "cost7"
                    newvalue = Smartnumber(CDbl(tsk.Cost7))
                Case "cost8"
                    newvalue = Smartnumber(CDbl(tsk.Cost8))
                Case "cost9"
                    newvalue = Smartnumber(CDbl(tsk.Cost9))
                Case "cost10"
                    newvalue = Smartnumber(CDbl(tsk.Cost10))
                Case "cost variance", "costvariance"
                    newvalue = Smartnumber(CDbl(tsk.CostVariance))
                ' CPI is first stored in the string result, then FormatNumber gives it two
                ' decimals, so a ratio of 0.8 is shown as 0.80. FormatNumber follows the regional
                ' number settings for separators.
                Case "cpi"
                    newvalue = tsk.CPI
                    newvalue = FormatNumber(newvalue, 2)
                Case "created"
                    newvalue = tsk.Created
                Case "critical"
                    newvalue = tsk.Critical
                Case "cv"
                    newvalue = Smartobjecttostringtodouble2(Math.Round(tsk.CV, 2))
                ' Both the cv% and the cvpercent spellings use Int, which rounds toward negative
                ' infinity. A variance percent of -12.5 becomes -13%, while 12.5 becomes 12%.
                Case "cv%", "cv %"
                    newvalue = Int(tsk.CVPercent) & "%"
                Case "cvpercent", "cv percent"
                    newvalue = Int(tsk.CVPercent) & "%"
                ' Custom date fields Date1 to Date10 go through the same MDateChk gate as the
                ' scheduled dates.
                Case "date1"
                    If MDateChk(tsk.Date1, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Date1))
                Case "date2"
                    If MDateChk(tsk.Date2, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Date2))
                Case "date3"
                    If MDateChk(tsk.Date3, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Date3))
                Case "date4"
                    If MDateChk(tsk.Date4, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Date4))
                Case "date5"
                    If MDateChk(tsk.Date5, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Date5))
                Case "date6"
                    If MDateChk(tsk.Date6, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Date6))
                Case "date7"
                    If MDateChk(tsk.Date7, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Date7))
                Case "date8"
                    If MDateChk(tsk.Date8, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Date8))
                Case "date9"
                    If MDateChk(tsk.Date9, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Date9))
                Case "date10"
                    If MDateChk(tsk.Date10, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Date10))
                Case "deadline"
                    If MDateChk(tsk.Deadline, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Deadline))
                ' duration logs the field name and the converted result around the same duration
                ' conversion used by the other duration fields.
                Case "duration"
                    Logthis("field: " & whichvalue, "GetTaskValue", ObjMilestones)
                    newD = Smartobjecttostringtodouble2(tsk.Duration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                    Logthis("value: " & newvalue, "GetTaskValue", ObjMilestones)
                ' Custom duration fields Duration1 to Duration10 pass argument 1, like Duration
                ' itself.
                Case "duration1"
                    newD = Smartobjecttostringtodouble2(tsk.Duration1)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "duration2"
                    newD = Smartobjecttostringtodouble2(tsk.Duration2)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "duration3"
                    newD = Smartobjecttostringtodouble2(tsk.Duration3)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "duration4"
                    newD = Smartobjecttostringtodouble2(tsk.Duration4)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "duration5"
                    newD = Smartobjecttostringtodouble2(tsk.Duration5)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "duration6"
                    newD = Smartobjecttostringtodouble2(tsk.Duration6)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "duration7"
                    newD = Smartobjecttostringtodouble2(tsk.Duration7)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "duration8"
                    newD = Smartobjecttostringtodouble2(tsk.Duration8)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "duration9"
                    newD = Smartobjecttostringtodouble2(tsk.Duration9)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "duration10"
                    newD = Smartobjecttostringtodouble2(tsk.Duration10)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                ' Duration variance goes through the same conversion as durations; any handling of
                ' its sign is left to ComputeDays3.
                Case "durationvariance", "duration variance"
                    newD = Smartobjecttostringtodouble2(tsk.DurationVariance)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "eac"
                    newvalue = Smartnumber(CDbl(tsk.EAC))
                Case "earlyfinish", "early finish"
                    If MDateChk(tsk.EarlyFinish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.EarlyFinish))
                Case "earlystart", "early start"
                    If MDateChk(tsk.EarlyStart, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.EarlyStart))
                ' The earned value method is converted with CInt, so the result is the numeric
                ' code rather than a label.
                Case "earnedvaluemethod", "earned value method"
                    newvalue = CInt(tsk.EarnedValueMethod)
                Case "effortdriven", "effort driven"
                    newvalue = tsk.EffortDriven
                Case "estimated"
                    newvalue = tsk.Estimated
                Case "external task", "externaltask"
                    newvalue = tsk.ExternalTask
                ' The scheduled finish read here is also one of the two dates compared in the 1001
                ' case below.
                Case "finish"
                    If MDateChk(tsk.Finish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Finish))
                Case "finish1"
                    If MDateChk(tsk.Finish1, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Finish1))
                Case "finish2"
                    If MDateChk(tsk.Finish2, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Finish2))
                Case "finish3"
                    If MDateChk(tsk.Finish3, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Finish3))
                Case "finish4"
                    If MDateChk(tsk.Finish4, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Finish4))
                Case "finish5"
                    If MDateChk(tsk.Finish5, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Finish5))
                Case "finish6"
                    If MDateChk(tsk.Finish6, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Finish6))
                Case "finish7"
                    If MDateChk(tsk.Finish7, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Finish7))
                Case "finish8"
                    If MDateChk(tsk.Finish8, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Finish8))
                Case "finish9"
                    If MDateChk(tsk.Finish9, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Finish9))
                Case "finish10"
                    If MDateChk(tsk.Finish10, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Finish10))
                ' Slack values pass argument 1 to ComputeDays3, the same as durations.
                Case "finishslack", "finish slack"
                    newD = Smartobjecttostringtodouble2(tsk.FinishSlack)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                ' Finish variance has its own Try. If the conversion or ComputeDays3 throws, the
                ' raw property is returned as text, instead of the outer handler running and
                ' leaving "".
                Case "finishvariance", "finish variance"
                    Try
                        newD = Smartobjecttostringtodouble2(tsk.FinishVariance)
                        newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                    Catch ex As Exception
                        newvalue = tsk.FinishVariance
                    End Try
                Case "fixedcost", "fixed cost"
                    newvalue = Smartnumber(CDbl(tsk.FixedCost))
                ' Accrual codes 1 to 3 map to Start, End and Prorated; 0 and anything above 3 give
                ' NA. For example, a code of 3 returns Prorated.
                Case "fixedcostaccrual", "fixed cost accrual"
                    If CInt(tsk.FixedCostAccrual) > 0 And CInt(tsk.FixedCostAccrual) < 4 Then
                        newvalue = accrualarray(CInt(tsk.FixedCostAccrual))
                    Else
                        newvalue = "NA"
                    End If
                ' Flag1 to Flag20 return the property converted to text, with no lookup table.
                Case "flag1"
                    newvalue = tsk.Flag1
                Case "flag2"
                    newvalue = tsk.Flag2
                Case "flag3"
                    newvalue = tsk.Flag3
                Case "flag4"
                    newvalue = tsk.Flag4
                Case "flag5"
                    newvalue = tsk.Flag5
                Case "flag6"
                    newvalue = tsk.Flag6
                Case "flag7"
                    newvalue = tsk.Flag7
                Case "flag8"
                    newvalue = tsk.Flag8
                Case "flag9"
                    newvalue = tsk.Flag9
                Case "flag10"
                    newvalue = tsk.Flag10
                Case "flag11"
                    newvalue = tsk.Flag11
                Case "flag12"
                    newvalue = tsk.Flag12
                Case "flag13"
                    newvalue = tsk.Flag13
                Case "flag14"
                    newvalue = tsk.Flag14
                Case "flag15"
                    newvalue = tsk.Flag15
                Case "flag16"
                    newvalue = tsk.Flag16
                Case "flag17"
                    newvalue = tsk.Flag17
                Case "flag18"
                    newvalue = tsk.Flag18
                Case "flag19"
                    newvalue = tsk.Flag19
                Case "flag20"
                    newvalue = tsk.Flag20
                Case "freeslack", "free slack"
                    newD = Smartobjecttostringtodouble2(tsk.FreeSlack)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                Case "hidebar", "hide bar"
                    newvalue = tsk.HideBar
                Case "hyperlink"
                    newvalue = tsk.Hyperlink
                Case "hyperlinkaddress", "hyperlink address"
                    newvalue = tsk.HyperlinkAddress
                Case "hyperlinkhref", "hyperlink href"
                    newvalue = tsk.HyperlinkHREF
                Case "hyperlink subaddress", "hyperlinksubaddress"
                    newvalue = tsk.HyperlinkSubAddress
                ' Both id and taskid return tsk.ID; the uniqueid case further down returns the
                ' separate UniqueID property.
                Case "id"
                    newvalue = tsk.ID
                Case "taskid", "task id"
                    newvalue = tsk.ID
                Case "latefinish", "late finish"
                    If MDateChk(tsk.LateFinish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.LateFinish))
                Case "latestart", "late start"
                    If MDateChk(tsk.LateStart, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.LateStart))
                Case "levelindividualassignments", "level individual assignments", "levelassignments"
                    newvalue = tsk.LevelIndividualAssignments
                Case "levelingcansplit", "leveling can split"
                    newvalue = tsk.LevelingCanSplit
                ' Leveling delay is returned as raw property text, without the ComputeDays3
                ' conversion the duration fields get.
                Case "levelingdelay", "leveling delay"
                    newvalue = tsk.LevelingDelay
                Case "linkedfields", "linked fields"
                    newvalue = tsk.LinkedFields
                Case "marked"
                    newvalue = tsk.Marked
                Case "milestone"
                    newvalue = tsk.Milestone
                Case "name"
                    newvalue = tsk.Name
                ' Notes are read inside their own Try. Each carriage return becomes a carriage
                ' return plus line feed, so text holding bare CR characters gets CR LF line
                ' breaks. If reading the notes throws, the module-level bnotesok flag is cleared
                ' and the field returns "".
                Case "notes"
                    Try
                        tmptask = tsk.Notes
                        temp = Len(tmptask)
                        tmptask = Replace(tmptask, Chr(13), Chr(13) & Chr(10))
                        newvalue = tmptask
                    Catch ex As Exception
                        bnotesok = False
                    End Try
                ' Number1 to Number20 are returned as their implicit text conversion, without
                ' Smartnumber formatting.
                Case "number1"
                    newvalue = tsk.Number1
                Case "number2"
                    newvalue = tsk.Number2
                Case "number3"
                    newvalue = tsk.Number3
                Case "number4"
                    newvalue = tsk.Number4
                Case "number5"
                    newvalue = tsk.Number5
                Case "number6"
                    newvalue = tsk.Number6
                Case "number7"
                    newvalue = tsk.Number7
                Case "number8"
                    newvalue = tsk.Number8
                Case "number9"
                    newvalue = tsk.Number9
                Case "number10"
                    newvalue = tsk.Number10
                Case "number11"
                    newvalue = tsk.Number11
                Case "number12"
                    newvalue = tsk.Number12
                Case "number13"
                    newvalue = tsk.Number13
                Case "number14"
                    newvalue = tsk.Number14
                Case "number15"
                    newvalue = tsk.Number15
                Case "number16"
                    newvalue = tsk.Number16
                Case "number17"
                    newvalue = tsk.Number17
                Case "number18"
                    newvalue = tsk.Number18
                Case "number19"
                    newvalue = tsk.Number19
                Case "number20"
                    newvalue = tsk.Number20
                Case "objects"
                    newvalue = tsk.Objects
                ' Outline code fields 1 to 10 accept both the joined and the spaced spelling.
                Case "outlinecode1", "outline code1"
                    newvalue = tsk.OutlineCode1
                Case "outlinecode2", "outline code2"
                    newvalue = tsk.OutlineCode2
                Case "outlinecode3", "outline code3"
                    newvalue = tsk.OutlineCode3
                Case "outlinecode4", "outline code4"
                    newvalue = tsk.OutlineCode4
                Case "outlinecode5", "outline code5"
                    newvalue = tsk.OutlineCode5
                Case "outlinecode6", "outline code6"
                    newvalue = tsk.OutlineCode6
                Case "outlinecode7", "outline code7"
                    newvalue = tsk.OutlineCode7
                Case "outlinecode8", "outline code8"
                    newvalue = tsk.OutlineCode8
                Case "outlinecode9", "outline code9"
                    newvalue = tsk.OutlineCode9
                Case "outlinecode10", "outline code10"
                    newvalue = tsk.OutlineCode10
                ' CInt makes the outline level a whole number before it becomes text.
                Case "outlinelevel", "outline level"
                    newvalue = CInt(tsk.OutlineLevel)
                ' Four spellings lead to the same OutlineNumber property.
                Case "taskoutlinenumber", "outlinenumber", "task outline number", "outline number"
                    newvalue = tsk.OutlineNumber
                Case "overallocated"
                    newvalue = tsk.Overallocated
                Case "overtimecost", "overtime cost"
                    newvalue = Smartnumber(CDbl(tsk.OvertimeCost))
                Case "overtimework", "overtime work"
                    newD = Smartobjecttostringtodouble2(tsk.OvertimeWork)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                ' Physical percent complete uses Int and a percent suffix, like the other percent
                ' fields.
                Case "physical%complete", "physical % complete", "physical percent complete", "physicalpercentcomplete"
                    newvalue = Int(tsk.PhysicalPercentComplete) & "%"
                ' Predecessor and successor lists, including the unique id and WBS forms below,
                ' are returned as the property text, unchanged.
                Case "predecessors"
                    newvalue = tsk.Predecessors
                Case "preleveledfinish", "preleveled finish"
                    If MDateChk(tsk.PreleveledFinish, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.PreleveledFinish))
                Case "preleveledstart", "preleveled start"
                    If MDateChk(tsk.PreleveledStart, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.PreleveledStart))
                Case "priority"
                    newvalue = tsk.Priority
                Case "project"
                    newvalue = tsk.Project
                Case "recurring"
                    newvalue = tsk.Recurring
                ' Regular work is a work quantity and passes argument 2 to ComputeDays3.
                Case "regularwork", "regular work"
                    newD = Smartobjecttostringtodouble2(tsk.RegularWork)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                Case "remainingcost", "remaining cost"
                    newvalue = Smartnumber(CDbl(tsk.RemainingCost))
                Case "remainingduration", "remaining duration"
                    newD = Smartobjecttostringtodouble2(tsk.RemainingDuration)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                ' remainingwork, with only the joined spelling, and work both round the Double to
                ' a whole number before ComputeDays3. Math.Round uses banker's rounding, so 479.6
                ' becomes 480 and 480.5 also becomes 480.
                Case "remainingwork"
                    newD = Smartobjecttostringtodouble2(tsk.RemainingWork)
                    newD = Math.Round(newD, 0)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                Case "remainingovertimecost", "remaining overtime cost"
                    newvalue = Smartnumber(CDbl(tsk.RemainingOvertimeCost))
                ' Remaining overtime work is returned raw, without the work conversion applied to
                ' overtime work above.
                Case "remainingovertimework", "remaining overtime work"
                    newvalue = tsk.RemainingOvertimeWork
                Case "resourcegroup", "resource group"
                    newvalue = tsk.ResourceGroup
                Case "resourceinitials", "resource initials"
                    newvalue = tsk.ResourceInitials
                ' Both branches read ResourceNames, so majortypestring does not change the result
                ' here.
                Case "resourcenames", "resource names"
                    If majortypestring = "resource" Then
                        newvalue = tsk.ResourceNames
                    Else
                        newvalue = tsk.ResourceNames
                    End If
                Case "resourcephonetics", "resource phonetics"
                    newvalue = tsk.ResourcePhonetics
                Case "responsepending", "response pending"
                    newvalue = tsk.ResponsePending
                Case "resume"
                    newvalue = tsk.Resume
                Case "rollup"
                    newvalue = tsk.Rollup
                Case "spi"
                    newvalue = tsk.SPI
                Case "start"
                    If MDateChk(tsk.Start, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Start))
                Case "start1"
                    If MDateChk(tsk.Start1, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Start1))
                Case "start2"
                    If MDateChk(tsk.Start2, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Start2))
                Case "start3"
                    If MDateChk(tsk.Start3, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Start3))
                Case "start4"
                    If MDateChk(tsk.Start4, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Start4))
                Case "start5"
                    If MDateChk(tsk.Start5, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Start5))
                Case "start6"
                    If MDateChk(tsk.Start6, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Start6))
                Case "start7"
                    If MDateChk(tsk.Start7, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Start7))
                Case "start8"
                    If MDateChk(tsk.Start8, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Start8))
                Case "start9"
                    If MDateChk(tsk.Start9, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Start9))
                Case "start10"
                    If MDateChk(tsk.Start10, ObjMilestones) = True Then newvalue = FormatTheDateString(ObjMilestones, CDate(tsk.Start10))
                Case "startslack", "start slack"
                    newD = Smartobjecttostringtodouble2(tsk.StartSlack)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                ' startvariance has only the joined spelling, so a spaced form does not match this
                ' label.
                Case "startvariance"
                    newD = Smartobjecttostringtodouble2(tsk.StartVariance)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                ' Status codes 0 to 4 map to statusarray; others give NA. For example, a code of 2
                ' gives Late.
                Case "status"
                    If CInt(tsk.Status) > -1 And CInt(tsk.Status) < 5 Then
                        newvalue = statusarray(CInt(tsk.Status))
                    Else
                        newvalue = "NA"
                    End If
                ' statusindicator is reached through CObj, so the member is late bound and
                ' resolved by name at run time rather than checked against the interop type.
                Case "statusindicator", "status indicator"
                    newvalue = CObj(tsk).statusindicator
                ' This branch sees bGettingAssignmentData set only when the delegation near the
                ' top threw and fell through, because a successful delegation exits before the
                ' Select. In that case Stop is reported as NA.
                Case "stop"
                    If bGettingAssignmentData Then
                        newvalue = "NA"
                    Else
                        newvalue = tsk.Stop
                    End If
                Case "subprojectfile", "subproject file"
                    newvalue = tsk.Subproject
                Case "successors"
                    newvalue = tsk.Successors
                Case "summary"
                    newvalue = tsk.Summary
                Case "sv"
                    newvalue = tsk.SV
                ' Besides reading SVPercent, this case sets the module-level Heading1 to sv%; no
                ' other case writes Heading1.
                Case "sv%", "sv %", "sv percent", "svpercent"
                    newvalue = tsk.SVPercent
                    Heading1 = "sv%"
                ' taskcalendar is also read late bound through CObj.
                Case "taskcalendar"
                    newvalue = CObj(tsk).taskcalendar
                Case "tcpi"
                    newvalue = tsk.TCPI
                Case "teamstatuspending", "team status pending"
                    newvalue = tsk.TeamStatusPending
                ' Text1 to Text30 return the property text unchanged.
                Case "text1"
                    newvalue = tsk.Text1
                Case "text2"
                    newvalue = tsk.Text2
                Case "text3"
                    newvalue = tsk.Text3
                Case "text4"
                    newvalue = tsk.Text4
                Case "text5"
                    newvalue = tsk.Text5
                Case "text6"
                    newvalue = tsk.Text6
                Case "text7"
                    newvalue = tsk.Text7
                Case "text8"
                    newvalue = tsk.Text8
                Case "text9"
                    newvalue = tsk.Text9
                Case "text10"
                    newvalue = tsk.Text10
                Case "text11"
                    newvalue = tsk.Text11
                Case "text12"
                    newvalue = tsk.Text12
                Case "text13"
                    newvalue = tsk.Text13
                Case "text14"
                    newvalue = tsk.Text14
                Case "text15"
                    newvalue = tsk.Text15
                Case "text16"
                    newvalue = tsk.Text16
                Case "text17"
                    newvalue = tsk.Text17
                Case "text18"
                    newvalue = tsk.Text18
                Case "text19"
                    newvalue = tsk.Text19
                Case "text20"
                    newvalue = tsk.Text20
                Case "text21"
                    newvalue = tsk.Text21
                Case "text22"
                    newvalue = tsk.Text22
                Case "text23"
                    newvalue = tsk.Text23
                Case "text24"
                    newvalue = tsk.Text24
                Case "text25"
                    newvalue = tsk.Text25
                Case "text26"
                    newvalue = tsk.Text26
                Case "text27"
                    newvalue = tsk.Text27
                Case "text28"
                    newvalue = tsk.Text28
                Case "text29"
                    newvalue = tsk.Text29
                Case "text30"
                    newvalue = tsk.Text30
                ' Both the spaced and the joined spelling of total slack are converted like
                ' durations.
                Case "total slack", "totalslack"
                    newD = Smartobjecttostringtodouble2(tsk.TotalSlack)
                    newvalue = ComputeDays3(newD, 1, 1, ObjProject, ObjMilestones)
                ' Task type codes 0 to 2 map to Fixed Units, Fixed Duration and Fixed Work;
                ' anything else gives NA. For example, a code of 1 returns Fixed Duration.
                Case "type"
                    If CInt(tsk.Type) > -1 And CInt(tsk.Type) < 3 Then
                        newvalue = effortdrivenarray(CInt(tsk.Type))
                    Else
                        newvalue = "NA"
                    End If
                Case "uniqueid", "unique id"
                    newvalue = tsk.UniqueID
                Case "uniqueidpredecessors", "unique id predecessors"
                    newvalue = tsk.UniqueIDPredecessors
                Case "uniqueidsuccessors", "unique id successors"
                    newvalue = tsk.UniqueIDSuccessors
                Case "vac"
                    newvalue = Smartnumber(CDbl(tsk.VAC))
                ' Keeps only the part of the WBS code before the first dot, trimmed. Appending ""
                ' turns a null WBS into empty text. For example, 3.2.1 gives 3, and a WBS with no
                ' dot, such as 7, is returned whole.
                Case "wbstoplevel", "wbs top level"
                    tmptask = tsk.WBS & ""
                    If InStr(tmptask, ".") > 0 Then
                        tmptask = Left(tmptask, InStr(tmptask, ".") - 1)
                    End If
                    newvalue = Trim(tmptask)
                Case "wbs"
                    newvalue = tsk.WBS
                Case "wbspredecessors", "wbs predecessors"
                    newvalue = tsk.WBSPredecessors
                Case "wbssuccessors", "wbs successors"
                    newvalue = tsk.WBSSuccessors
                Case "work"
                    newD = Smartobjecttostringtodouble2(tsk.Work)
                    newD = Math.Round(newD, 0)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                ' Work variance is converted with argument 2 but, unlike work, is not rounded
                ' first.
                Case "work variance", "workvariance"
                    newD = Smartobjecttostringtodouble2(tsk.WorkVariance)
                    newvalue = ComputeDays3(newD, 2, 1, ObjProject, ObjMilestones)
                ' Returns the whole-day count from Finish to BaselineFinish when both pass
                ' MDateChk, so a finish two days after the baseline finish gives -2. If DateDiff
                ' throws, the error is logged and newvalue stays "".
                Case 1001
                    If MDateChk(tsk.Finish, ObjMilestones) = True And MDateChk(tsk.BaselineFinish, ObjMilestones) = True Then
                        Try
                            newvalue = DateDiff("d", tsk.Finish, tsk.BaselineFinish)
                            Exit Select
                        Catch ex As Exception
                            Dim msg = "Error computing Date Diff in "
                            Logerrormessage(msg, "GetTaskValue")
                            Exit Select
                        End Try
                    End If
                    ' Reached only when a date fails MDateChk, because both DateDiff outcomes
                    ' leave through Exit Select before this line.
                    newvalue = "0"
                ' Any name not listed above is treated as an enterprise custom field.
                ' enterprisefields and enterprisecontants are parallel arrays read by the same
                ' index. Names are compared with case folded and spaces removed, so "Cost Center"
                ' in the list matches "costcenter". The loop does not stop at the first hit, so
                ' when two entries match, the later index wins. With enterprisefieldcount at -1
                ' (no fields), nothing is looked up and the result stays "".
                Case Else
                    ' The unmatched name is logged before the search, so the log shows which
                    ' custom field was requested even when none matches.
                    Logthis("field: " & whichvalue, "GetTaskValue", ObjMilestones)
                    If enterprisefieldcount >= 0 Then
                        For i = 0 To enterprisefieldcount
                            If LCase(whichvalue) = LCase(Replace(enterprisefields(i), " ", "")) Then
                                ' GetField returns the field's display text as a String, which
                                ' becomes the result for this match.
                                newvalue = tsk.GetField(enterprisecontants(i))
                            End If
                        Next
                    End If

            End Select
        Catch ex As Exception

            ' Exceptions from a property read or conversion anywhere in the Select land here. They
            ' are logged with the field name and the task's UniqueID, for example E1 field: cost
            ' UID: 42, and newvalue keeps whatever it held before the failure, normally "".
            Dim msg = "E1 field: " & whichvalue & " UID: " & CStr(tsk.UniqueID)
            Logerrormessage(msg, "GetTaskValue")
        End Try

        ' The result is assigned here once for every path through the Select, including failures
        ' caught above, and errortext is then reset to finish.
        GetTaskValue = newvalue
        errortext = "finish"

    End Function

End Module

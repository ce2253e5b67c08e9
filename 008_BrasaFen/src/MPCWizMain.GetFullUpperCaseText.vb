Option Strict Off
Option Explicit On

Imports System.IO
Partial Public Module MPCWizMain
    ''' <summary>
    ''' Maps a normalized key to its display name. Ginstring is ByRef, so the caller's variable is
    ''' overwritten with the FixedUpText form of the key, even when no Case matches. A key that is
    ''' empty after that step returns "none". An unmatched key returns defaultstring. A few
    ''' earned-value keys also set MPCMain.ColumnFormatting as a side effect.
    ''' </summary>
    Public Function GetFullUpperCaseText(ByRef Ginstring As String, ByVal defaultstring As String) As String


        ' Sets the shared FNname to this function's name on entry. Nothing here restores it on
        ' exit.
        FNname = "GetFullUpperCaseText"

        ' retval holds the result for all three outcomes: the "none" branch, a matched Case, or
        ' the untouched default. Each Case only overwrites it, and the single assignment to the
        ' function name at the end hands it back. A new entry therefore needs nothing more than a
        ' retval assignment.
        Dim retval As String
        ' Starting from the default means an unknown key returns defaultstring. It also means an
        ' exception raised before any Case assigns returns defaultstring.
        retval = defaultstring
        ' find in string- if found return
        ' else return default
        Ginstring = MPCWizFns.FixedUpText(Ginstring)
        ' Len returns 0 for Nothing as well as for "". Either result from FixedUpText therefore
        ' yields "none" and skips the lookup.
        If Len(Ginstring) < 1 Then
            ' This is the same literal that the explicit "none" Case produces, so the result
            ' cannot tell an empty key from the key "none". defaultstring is not used on this
            ' path, even when the caller passed a non-empty default.
            retval = "none"
        Else
            ' The Try wraps only the lookup. The FixedUpText call above sits outside it, so an
            ' exception raised there goes straight to the caller without being logged. In that
            ' case Ginstring keeps its old value, because the assignment never completes.
            Try
                ' Each Case compares the whole key, so order among different keys does not matter.
                ' Select Case stops at the first Case that matches, so if the same key is listed
                ' twice, only the earlier entry takes effect and edits to the later one change
                ' nothing.
                Select Case Ginstring


                    ' usual defaults
                    Case "ganttbars-current" : retval = "Gantt bars - current"
                    ' The hyphen in the key becomes a spaced dash in the display name, and "And"
                    ' is capitalized as written here. For example, "ganttbars-currentandbaseline"
                    ' returns "Gantt bars - current And baseline".
                    Case "ganttbars-currentandbaseline" : retval = "Gantt bars - current And baseline"
                    ' This and the next two Cases return the key with only its first letter
                    ' capitalized and the rest unchanged, hyphen included. For example,
                    ' "ganttbars-spacesaver" returns "Ganttbars-spacesaver".
                    Case "ganttbars-compactsequential" : retval = "Ganttbars-compactsequential"
                    Case "ganttbars-spacesaver" : retval = "Ganttbars-spacesaver"
                    Case "ganttbars-customsymbology" : retval = "Ganttbars-customsymbology"
                    Case "ganttbars-customsymbology2" : retval = "Gantt bars - custom symbology 2"

                    ' Most milestones- keys have a plain counterpart further down:
                    ' condensedfinishdates, finishdates, finishdatesrolledup and
                    ' finishdatesscattered. The prefix keeps them distinct, and each gets its own
                    ' "Milestones - " display name.
                    Case "milestones-condensedfinishdates" : retval = "Milestones - condensed finish dates"
                    Case "milestones-finishdates" : retval = "Milestones - finish dates"
                    Case "milestones-finishAndbaseline" : retval = "Milestones - finish And baseline"
                    Case "milestones-finishdatesrolledup" : retval = "Milestones - finish dates rolled up"
                    Case "milestones-finishdatesrolleduptosummarylevel" : retval = "Milestones - finish dates rolled up to summary level"
                    Case "milestones-finishdatesscattered" : retval = "Milestones - finish dates scattered"


                    ' From here to the field names, keys are template and category names. A
                    ' matched key returns title-case words, e.g. "codedsymbolswithslips" gives
                    ' "Coded Symbols With Slips".
                    Case "toptemplates" : retval = "Top Templates"
                    Case "gantt" : retval = "Gantt"
                    Case "stoplight" : retval = "Stoplight"
                    Case "milestone" : retval = "Milestone"
                    Case "summary" : retval = "Summary"
                    ' Both spellings are accepted, with and without the space. The spaced forms
                    ' here and in the later field keys can only match if FixedUpText leaves spaces
                    ' in the key.
                    Case "earned value" : retval = "Earned Value"
                    Case "earnedvalue" : retval = "Earned Value"
                    Case "resource" : retval = "Resource"
                    Case "status" : retval = "Status"
                    Case "dashboard" : retval = "Dashboard"
                    Case "codedsummary" : retval = "Coded Summary"
                    Case "codedsymbols" : retval = "Coded Symbols"
                    Case "codedtasks" : retval = "Coded Tasks"
                    Case "codedsymbolswithslips" : retval = "Coded Symbols With Slips"
                    ' Two keys share one display name, so the name alone cannot tell which key was
                    ' given. The same applies to the paired keys for ID, % Complete and leveling
                    ' assignments.
                    Case "legacy", "special" : retval = "Legacy"
                    Case "custom" : retval = "Custom"
                    Case "baselineplusactualswithstatus" : retval = "Baseline Plus Actuals With Status"

                    ' Only the plain key and the numbers 2 through 8 are listed, so "basicgantt1"
                    ' or "basicgantt9" returns defaultstring. These display names join the digit
                    ' without a space, as in "Basic Gantt2", while "Dashboard Chart 4" further
                    ' down has one.
                    Case "basicgantt" : retval = "Basic Gantt"
                    Case "basicgantt2" : retval = "Basic Gantt2"
                    Case "basicgantt3" : retval = "Basic Gantt3"
                    Case "basicgantt4" : retval = "Basic Gantt4"
                    Case "basicgantt5" : retval = "Basic Gantt5"
                    Case "basicgantt6" : retval = "Basic Gantt6"
                    Case "basicgantt7" : retval = "Basic Gantt7"
                    Case "basicgantt8" : retval = "Basic Gantt8"

                    Case "budgetvsactual" : retval = "Budget Vs Actual"
                    ' The numbered key has its own Case here. The unnumbered "codedsymbolsandbars"
                    ' sits near the end of the Select and returns "Coded Symbols and Bars".
                    Case "codedsymbolsandbars2" : retval = "Coded Symbols and Bars 2"
                    Case "birdsonthewire" : retval = "Birds on the Wire"

                    ' The coded keys span more than one block. codedsummary, codedsymbols and
                    ' codedtasks come earlier, and codedoutlined and codedsymbolsandbars come near
                    ' the end, so searching one block will not find every coded key.
                    Case "codedpresentationtimeline" : retval = "Coded Presentation Timeline"
                    Case "codedganttchart" : retval = "Coded Gantt Chart"
                    Case "codedstatuscoloredbarchart" : retval = "Coded Status Colored Bar Chart"
                    Case "codedganttbars" : retval = "Coded Gantt Bars"
                    Case "codedfinishdates" : retval = "Coded Finish Dates"
                    Case "codedstatusfinishdates" : retval = "Coded Status Finish Dates"
                    Case "codedfinishdates2" : retval = "Coded Finish Dates 2"

                    Case "costsummarywithgraph" : retval = "Cost Summary With Graph"
                    Case "condensedfinishdates" : retval = "Condensed Finish Dates"
                    Case "combination" : retval = "Combination"
                    ' This is a template key and does not touch ColumnFormatting. Only the field
                    ' keys bcwp, bcws and spi change that value.
                    Case "condensedearnedvalue" : retval = "Condensed Earned Value"
                    ' The cost variance keys are spread out. The plain costvariance is here, the
                    ' numbered 1 and 2 and the completion and percentage forms are a few lines
                    ' down, and the field key cv sits in the middle of the field list.
                    Case "costvariance" : retval = "Cost Variance"


                    ' The parentheses are part of the key text, so this Case matches only if the
                    ' normalized key still contains them. The bare "cpispievfields" goes to the
                    ' next Case and returns a name without "(timephased)".
                    Case "cpispievfields(timephased)" : retval = "CPI SPI EV Fields (timephased)"

                    Case "cpispievfields" : retval = "CPI SPI EV Fields"

                    Case "compactsequentialtasks" : retval = "Compact Sequential Tasks"
                    Case "compactgantt" : retval = "Compact Gantt"
                    Case "criticaltasks" : retval = "Critical Tasks"
                    Case "criticalpathonly" : retval = "Critical Path Only"

                    Case "costvariance1" : retval = "Cost Variance 1"
                    Case "costvariance2" : retval = "Cost Variance 2"
                    Case "costvarianceatcompletion" : retval = "Cost Variance At Completion"
                    Case "costvariancepercentage" : retval = "Cost Variance Percentage"
                    ' This is one of several stoplight keys spread through the list, along with
                    ' stoplight, statusstoplight, stoplightvariety and variancestoplights. Each
                    ' has its own display name.
                    Case "costandschedulestoplight" : retval = "Cost and Schedule Stoplight"

                    Case "currentvsexpectedcosts(timephased)" : retval = "Current Vs Expected Costs (timephased)"
                    Case "currentvsexpectedcosts" : retval = "Current Vs Expected Costs"

                    Case "datecomparison" : retval = "Date Comparison"
                    ' Dashboard charts are listed only for 4 through 9, so "dashboardchart3"
                    ' returns defaultstring. The key "dashboard" on its own maps to "Dashboard" in
                    ' the earlier block.
                    Case "dashboardchart4" : retval = "Dashboard Chart 4"
                    Case "dashboardchart5" : retval = "Dashboard Chart 5"
                    Case "dashboardchart6" : retval = "Dashboard Chart 6"
                    Case "dashboardchart7" : retval = "Dashboard Chart 7"
                    Case "dashboardchart8" : retval = "Dashboard Chart 8"
                    Case "dashboardchart9" : retval = "Dashboard Chart 9"

                    Case "detailedgantt" : retval = "Detailed Gantt"
                    Case "dynamicrollup" : retval = "Dynamic Rollup"
                    ' This whole key is separate from the earlier "earnedvalue" Case. Like the
                    ' other template keys, it leaves ColumnFormatting unchanged.
                    Case "earnedvaluedashboard" : retval = "Earned Value Dashboard"
                    Case "evplusremainingfunds(timephased)" : retval = "EV Plus Remaining Funds (timephased)"
                    Case "evplusremainingfunds" : retval = "EV Plus Remaining Funds"
                    Case "evspipercentagebar" : retval = "EV SPI Percentage Bar"

                    Case "finishdates" : retval = "Finish Dates"
                    Case "finishdatesrolledup" : retval = "Finish Dates Rolled Up"
                    Case "statuscodedfinishdatesscattered" : retval = "Status Coded Finish Dates Scattered"
                    Case "finishdatesscattered" : retval = "Finish Dates Scattered"
                    Case "finishvsbaseline" : retval = "Finish vs Baseline"
                    Case "statuscodedfinishdates" : retval = "Status Coded Finish Dates"
                    ' This key writes the join as a plus sign, while the next key spells out
                    ' "plus". Both display names use the word "Plus", e.g. "finishdates+cost"
                    ' returns "Finish Dates Plus Cost".
                    Case "finishdates+cost" : retval = "Finish Dates Plus Cost"
                    Case "finishdatesplusstatus" : retval = "Finish Dates Plus Status"
                    Case "finishvariance" : retval = "Finish Variance"
                    Case "finishvariance2" : retval = "Finish Variance 2"
                    Case "slipchart" : retval = "Slip Chart"


                    ' The plain key and the "(timephased)" key both give the timephased display
                    ' name. The same holds for graph below schedule, EAC projection cone,
                    ' incremental CPI SPI and TCPI vs CPI. Performance indicators, performance
                    ' review, CPI SPI EV fields, current vs expected costs and EV plus remaining
                    ' funds keep separate names for the two forms.
                    Case "graphonschedule" : retval = "Graph On Schedule (timephased)"
                    Case "graphonschedule(timephased)" : retval = "Graph On Schedule (timephased)"
                    Case "graphbelowschedule(timephased)" : retval = "Graph Below Schedule (timephased)"
                    Case "graphbelowschedule" : retval = "Graph Below Schedule (timephased)"
                    Case "Multipleprojectstodolist" : retval = "Multiple Projects To Do List"
                    Case "multiplebaselines" : retval = "Multiple Baselines"

                    ' "nocolumns" returns a real display name, "No Columns". By contrast, an empty
                    ' key returns "none" before the Select is reached.
                    Case "nocolumns" : retval = "No Columns"

                    Case "overallocated" : retval = "Overallocated"
                    Case "percentcompletebargraph" : retval = "Percent Complete Bar Graph"
                    Case "presentationtimeline" : retval = "Presentation Timeline"
                    ' Only presentationtimeline and this angled-text variant are listed here. The
                    ' coded version, "codedpresentationtimeline", is in an earlier block.
                    Case "presentationtimeline-angledtext" : retval = "Presentation Timeline-Angled Text"
                    Case "projectdashboard" : retval = "Project Dashboard"

                    Case "performanceindicators(timephased)" : retval = "Performance Indicators (timephased)"
                    Case "performanceindicators" : retval = "Performance Indicators"
                    ' Performance review is keyed as "performancereview" and "performancereview2",
                    ' each with and without "(timephased)". That gives four distinct display names
                    ' across these four Cases.
                    Case "performancereview2(timephased)" : retval = "Performance Review 2 (timephased)"
                    Case "performancereview2" : retval = "Performance Review 2"
                    Case "performancereview(timephased)" : retval = "Performance Review (timephased)"
                    Case "performancereview" : retval = "Performance Review"

                    ' Project status reports exist for 1, 2, 6, 8, 9 and 10, across this block and
                    ' the next. The unnumbered "projectstatusreport" sits near the end of the
                    ' Select. A key such as "projectstatusreport3" returns defaultstring.
                    Case "projectreport" : retval = "Project Report"
                    Case "projectstatusreport1" : retval = "Project Status Report 1"
                    Case "projectstatusreport2" : retval = "Project Status Report 2"
                    Case "projectstatusreport6" : retval = "Project Status Report 6"

                    Case "projectfundingdashboard" : retval = "Project Funding Dashboard"
                    Case "statuscoloredbarchart" : retval = "Status Colored Bar Chart"
                    Case "dashboardsummarychart" : retval = "Dashboard Summary Chart"
                    Case "projectstatusreport8" : retval = "Project Status Report 8"
                    Case "projectstatusreport9" : retval = "Project Status Report 9"
                    Case "projectstatusreport10" : retval = "Project Status Report 10"

                    Case "remainingduration" : retval = "Remaining Duration"

                    ' resourcesummary, singleresource and the tasksbyresource keys are separate
                    ' from the plain "resource" key, which maps to "Resource" in the first block.
                    Case "resourcesummary" : retval = "Resource Summary"

                    Case "roadmap" : retval = "Roadmap"
                    Case "roadmapwithindicators" : retval = "Roadmap With Indicators"

                    Case "scatterchart" : retval = "Scatter Chart"
                    Case "slippingtasks" : retval = "Slipping Tasks"


                    Case "singleresource" : retval = "Single Resource"
                    Case "spacesaver" : retval = "Space Saver"
                    Case "statusline" : retval = "Status Line"
                    Case "statusstoplight" : retval = "Status Stoplight"
                    Case "stoplightvariety" : retval = "Stoplight Variety"
                    Case "stoplightusinganumberfield" : retval = "Stoplight Using a Number Field"
                    Case "stoplightindicators" : retval = "Stoplight Indicators"


                    ' These are three resource task keys: plain, detailed and numbered 2. A key
                    ' such as "tasksbyresource3" returns defaultstring.
                    Case "tasksbyresource" : retval = "Tasks By Resource"
                    Case "tasksbyresourcedetailed" : retval = "Tasks By Resource Detailed"
                    Case "tasksbyresource2" : retval = "Tasks By Resource 2"
                    Case "topleveltasks" : retval = "Top Level Tasks"
                    Case "toplevelwithcostpluswork" : retval = "Top Level With Cost Plus Work"

                    Case "unstartedtasks" : retval = "Unstarted Tasks"
                    Case "unstartedtasksbyresource" : retval = "Unstarted Tasks By Resource"

                    Case "variancestoplights" : retval = "Variance Stoplights"
                    Case "variancestoplights2" : retval = "Variance Stoplights 2"

                    Case "wallsizedgantt" : retval = "Wall Sized Gantt"


                    ' Color coded rollups stop at 3. The separate "dynamicrollup" template key and
                    ' the "rollup" field key each map to their own names.
                    Case "colorcodedrollup1" : retval = "Color Coded Rollup 1"
                    Case "colorcodedrollup2" : retval = "Color Coded Rollup 2"
                    Case "colorcodedrollup3" : retval = "Color Coded Rollup 3"

                    Case "weeklystatusreport" : retval = "Weekly Status Report"
                    Case "workremainingvsmoneyremaining" : retval = "Work Remaining Vs Money Remaining"
                    Case "workvariance" : retval = "Work Variance"
                    ' This is the last template key before the field names start. Template keys
                    ' appear again near the end of the Select, from costaccountplan onward.
                    Case "zerodurationtasks" : retval = "Zero Duration Tasks"


                    ' From here the keys are task field names rather than report template names.
                    ' Symbol and spelled-out forms map to the same name.
                    Case "%complete", "percentcomplete" : retval = "% Complete"
                    Case "%workcomplete", "percentworkcomplete" : retval = "% Work Complete"


                    ' "actualcost" here and "acwp" below are separate Cases with different display
                    ' names. Neither one changes ColumnFormatting.
                    Case "actualcost" : retval = "Actual Cost"


                    Case "actualduration" : retval = "Actual Duration"
                    Case "actualfinish" : retval = "Actual Finish"
                    Case "actualovertimecost" : retval = "Actual Overtime Cost"
                    Case "actualovertimework" : retval = "Actual Overtime Work"
                    Case "actualstart" : retval = "Actual Start"
                    Case "actualwork" : retval = "Actual Work"

                    ' ACWP returns its name only. Unlike BCWP and BCWS below, it leaves
                    ' MPCMain.ColumnFormatting at whatever an earlier lookup set.
                    Case "acwp" : retval = "ACWP"

                    Case "assignment" : retval = "Assignment"
                    Case "assignmentdelay" : retval = "Assignment Delay"
                    Case "assignmentunits" : retval = "Assignment Units"

                    ' The unnumbered baseline set has five keys: cost, duration, finish, start and
                    ' work. Every numbered baseline block below repeats the same five suffixes in
                    ' the same order.
                    Case "baselinecost" : retval = "Baseline Cost"
                    Case "baselineduration" : retval = "Baseline Duration"
                    Case "baselinefinish" : retval = "Baseline Finish"
                    Case "baselinestart" : retval = "Baseline Start"
                    Case "baselinework" : retval = "Baseline Work"

                    ' Numbered baseline fields run from 1 to 10, alongside the unnumbered
                    ' baseline. A key such as "baseline11cost" has no Case and returns the
                    ' default.
                    Case "baseline1cost" : retval = "Baseline 1 Cost"
                    ' Keys put the number between "baseline" and the field word, and the display
                    ' name adds spaces around the number. For example, "baseline1duration" returns
                    ' "Baseline 1 Duration".
                    Case "baseline1duration" : retval = "Baseline 1 Duration"
                    Case "baseline1finish" : retval = "Baseline 1 Finish"
                    Case "baseline1start" : retval = "Baseline 1 Start"
                    Case "baseline1work" : retval = "Baseline 1 Work"

                    Case "baseline2cost" : retval = "Baseline 2 Cost"
                    Case "baseline2duration" : retval = "Baseline 2 Duration"
                    Case "baseline2finish" : retval = "Baseline 2 Finish"
                    Case "baseline2start" : retval = "Baseline 2 Start"
                    Case "baseline2work" : retval = "Baseline 2 Work"

                    Case "baseline3cost" : retval = "Baseline 3 Cost"
                    Case "baseline3duration" : retval = "Baseline 3 Duration"
                    Case "baseline3finish" : retval = "Baseline 3 Finish"
                    Case "baseline3start" : retval = "Baseline 3 Start"
                    Case "baseline3work" : retval = "Baseline 3 Work"

                    Case "baseline4cost" : retval = "Baseline 4 Cost"
                    Case "baseline4duration" : retval = "Baseline 4 Duration"
                    Case "baseline4finish" : retval = "Baseline 4 Finish"
                    Case "baseline4start" : retval = "Baseline 4 Start"
                    Case "baseline4work" : retval = "Baseline 4 Work"

                    ' In the middle of the range, "baseline5finish" returns "Baseline 5 Finish". A
                    ' key with the field word first, such as "finishbaseline5", has no Case and
                    ' returns defaultstring.
                    Case "baseline5cost" : retval = "Baseline 5 Cost"
                    Case "baseline5duration" : retval = "Baseline 5 Duration"
                    Case "baseline5finish" : retval = "Baseline 5 Finish"
                    Case "baseline5start" : retval = "Baseline 5 Start"
                    Case "baseline5work" : retval = "Baseline 5 Work"

                    Case "baseline6cost" : retval = "Baseline 6 Cost"
                    Case "baseline6duration" : retval = "Baseline 6 Duration"
                    Case "baseline6finish" : retval = "Baseline 6 Finish"
                    Case "baseline6start" : retval = "Baseline 6 Start"
                    Case "baseline6work" : retval = "Baseline 6 Work"

                    Case "baseline7cost" : retval = "Baseline 7 Cost"
                    Case "baseline7duration" : retval = "Baseline 7 Duration"
                    Case "baseline7finish" : retval = "Baseline 7 Finish"
                    Case "baseline7start" : retval = "Baseline 7 Start"
                    Case "baseline7work" : retval = "Baseline 7 Work"

                    Case "baseline8cost" : retval = "Baseline 8 Cost"
                    Case "baseline8duration" : retval = "Baseline 8 Duration"
                    Case "baseline8finish" : retval = "Baseline 8 Finish"
                    Case "baseline8start" : retval = "Baseline 8 Start"
                    Case "baseline8work" : retval = "Baseline 8 Work"

                    Case "baseline9cost" : retval = "Baseline 9 Cost"
                    Case "baseline9duration" : retval = "Baseline 9 Duration"
                    Case "baseline9finish" : retval = "Baseline 9 Finish"
                    Case "baseline9start" : retval = "Baseline 9 Start"
                    Case "baseline9work" : retval = "Baseline 9 Work"

                    ' This is the last numbered baseline block. Adding another baseline number
                    ' would take five new Cases in the same pattern, one for each suffix.
                    Case "baseline10cost" : retval = "Baseline 10 Cost"
                    Case "baseline10duration" : retval = "Baseline 10 Duration"
                    Case "baseline10finish" : retval = "Baseline 10 Finish"
                    Case "baseline10start" : retval = "Baseline 10 Start"
                    Case "baseline10work" : retval = "Baseline 10 Work"

                    ' Besides the name, BCWP and BCWS set MPCMain.ColumnFormatting to 3. No other
                    ' Case resets it. A later lookup of any other key leaves the value from the
                    ' last earned-value match in place.
                    Case "bcwp" : retval = "BCWP" : MPCMain.ColumnFormatting = 3
                    ' BCWS has the same side effect as BCWP. Traced through three calls: "bcws"
                    ' sets the value to 3, a following "cpi" leaves it at 3, and a later "spi"
                    ' changes it to 6.
                    Case "bcws" : retval = "BCWS" : MPCMain.ColumnFormatting = 3


                    Case "confirmed" : retval = "Confirmed"
                    Case "constraintdate" : retval = "Constraint Date"
                    Case "constrainttype" : retval = "Constraint Type"
                    Case "contact" : retval = "Contact"
                    Case "cost" : retval = "Cost"
                    ' Custom cost, date, duration, finish, start and outline code fields stop at
                    ' 10, flag and number fields at 20, and text fields at 30. Higher numbers fall
                    ' through to defaultstring.
                    Case "cost1" : retval = "Cost 1"
                    Case "cost2" : retval = "Cost 2"
                    Case "cost3" : retval = "Cost 3"
                    Case "cost4" : retval = "Cost 4"
                    Case "cost5" : retval = "Cost 5"
                    Case "cost6" : retval = "Cost 6"
                    Case "cost7" : retval = "Cost 7"
                    Case "cost8" : retval = "Cost 8"
                    Case "cost9" : retval = "Cost 9"
                    Case "cost10" : retval = "Cost 10"
                    ' CPI returns its name only. Of the earned-value indices, only SPI sets
                    ' ColumnFormatting, so after a "cpi" lookup the format is whatever the last
                    ' bcwp, bcws or spi lookup left.
                    Case "cpi" : retval = "CPI"
                    Case "created" : retval = "Created"
                    Case "critical" : retval = "Critical"
                    Case "cv" : retval = "CV"
                    ' Both key spellings return "CV%" with no space. The SV pair further down
                    ' returns "SV %" with a space, so code that compares display names must use
                    ' each exact form.
                    Case "cv %", "cv%" : retval = "CV%"

                    ' Custom date fields run from 1 to 10. There is no plain "date" Case, so that
                    ' key returns defaultstring.
                    Case "date1" : retval = "Date 1"
                    Case "date2" : retval = "Date 2"
                    Case "date3" : retval = "Date 3"
                    Case "date4" : retval = "Date 4"
                    Case "date5" : retval = "Date 5"
                    Case "date6" : retval = "Date 6"
                    Case "date7" : retval = "Date 7"
                    Case "date8" : retval = "Date 8"
                    Case "date9" : retval = "Date 9"
                    Case "date10" : retval = "Date 10"
                    Case "deadline" : retval = "Deadline"
                    ' The plain "duration" key is the task field. The numbered keys after it are
                    ' the custom duration fields 1 to 10.
                    Case "duration" : retval = "Duration"
                    Case "duration1" : retval = "Duration 1"
                    Case "duration2" : retval = "Duration 2"
                    Case "duration3" : retval = "Duration 3"
                    Case "duration4" : retval = "Duration 4"
                    Case "duration5" : retval = "Duration 5"
                    Case "duration6" : retval = "Duration 6"
                    Case "duration7" : retval = "Duration 7"
                    Case "duration8" : retval = "Duration 8"
                    Case "duration9" : retval = "Duration 9"
                    Case "duration10" : retval = "Duration 10"
                    Case "durationvariance" : retval = "Duration Variance"
                    ' Like CPI and CV, EAC returns its name without changing ColumnFormatting.
                    Case "eac" : retval = "EAC"
                    Case "earlyfinish" : retval = "Early Finish"
                    Case "earlystart" : retval = "Early Start"
                    ' The key spells out the field, while the display name abbreviates it:
                    ' "earnedvaluemethod" returns "EV Method".
                    Case "earnedvaluemethod" : retval = "EV Method"
                    Case "effortdriven" : retval = "Effort Driven"
                    Case "estimated" : retval = "Estimated"
                    Case "externaltask" : retval = "External Task"
                    Case "finish" : retval = "Finish"
                    Case "finish1" : retval = "Finish 1"
                    Case "finish2" : retval = "Finish 2"
                    Case "finish3" : retval = "Finish 3"
                    Case "finish4" : retval = "Finish 4"
                    Case "finish5" : retval = "Finish 5"
                    Case "finish6" : retval = "Finish 6"
                    Case "finish7" : retval = "Finish 7"
                    Case "finish8" : retval = "Finish 8"
                    Case "finish9" : retval = "Finish 9"
                    Case "finish10" : retval = "Finish 10"

                    Case "finishslack" : retval = "Finish Slack"
                    Case "fixedcost" : retval = "Fixed Cost"
                    Case "fixedcostaccrual" : retval = "Fixed Cost Accrual"

                    Case "flag1" : retval = "Flag 1"
                    Case "flag2" : retval = "Flag 2"
                    Case "flag3" : retval = "Flag 3"
                    Case "flag4" : retval = "Flag 4"
                    Case "flag5" : retval = "Flag 5"
                    Case "flag6" : retval = "Flag 6"
                    Case "flag7" : retval = "Flag 7"
                    Case "flag8" : retval = "Flag 8"
                    Case "flag9" : retval = "Flag 9"
                    Case "flag10" : retval = "Flag 10"
                    Case "flag11" : retval = "Flag 11"
                    Case "flag12" : retval = "Flag 12"
                    Case "flag13" : retval = "Flag 13"
                    Case "flag14" : retval = "Flag 14"
                    Case "flag15" : retval = "Flag 15"
                    Case "flag16" : retval = "Flag 16"
                    Case "flag17" : retval = "Flag 17"
                    Case "flag18" : retval = "Flag 18"
                    Case "flag19" : retval = "Flag 19"
                    Case "flag20" : retval = "Flag 20"

                    ' This line and the next accept both a spaced and a run-together spelling. The
                    ' overtime and physical % complete keys further down do the same.
                    Case "free slack", "freeslack" : retval = "Free Slack"
                    Case "hide bar", "hidebar" : retval = "Hide Bar"
                    ' There are four separate hyperlink keys. "hyperlinkhref" returns "Hyperlink
                    ' href", with "href" left in lower case.
                    Case "hyperlink" : retval = "Hyperlink"
                    Case "hyperlinkaddress" : retval = "Hyperlink Address"
                    Case "hyperlinkhref" : retval = "Hyperlink href"
                    Case "hyperlinksubaddress" : retval = "Hyperlink Subaddress"
                    ' Both the singular and plural keys return the plural "Indicators".
                    ' "statusindicator" is a separate Case that returns "Status Indicator".
                    Case "indicator", "indicators" : retval = "Indicators"

                    Case "taskid", "id" : retval = "ID"

                    Case "latefinish" : retval = "Late Finish"
                    Case "latestart" : retval = "Late Start"
                    Case "levelindividualassignments", "levelassignments" : retval = "Level Individual Assignments"
                    Case "levelingcansplit" : retval = "Leveling Can Split"
                    Case "levelingdelay" : retval = "Leveling Delay"
                    Case "linkedfields" : retval = "Linked Fields"
                    Case "marked" : retval = "Marked"
                    Case "name" : retval = "Name"
                    Case "notes" : retval = "Notes"
                    Case "number1" : retval = "Number 1"
                    Case "number2" : retval = "Number 2"
                    Case "number3" : retval = "Number 3"
                    Case "number4" : retval = "Number 4"
                    Case "number5" : retval = "Number 5"
                    Case "number6" : retval = "Number 6"
                    Case "number7" : retval = "Number 7"
                    Case "number8" : retval = "Number 8"
                    Case "number9" : retval = "Number 9"
                    Case "number10" : retval = "Number 10"
                    Case "number11" : retval = "Number 11"
                    Case "number12" : retval = "Number 12"
                    Case "number13" : retval = "Number 13"
                    Case "number14" : retval = "Number 14"
                    Case "number15" : retval = "Number 15"
                    Case "number16" : retval = "Number 16"
                    Case "number17" : retval = "Number 17"
                    Case "number18" : retval = "Number 18"
                    Case "number19" : retval = "Number 19"
                    Case "number20" : retval = "Number 20"
                    Case "objects" : retval = "Objects"

                    Case "outlinecode1" : retval = "Outline Code 1"
                    Case "outlinecode2" : retval = "Outline Code 2"
                    Case "outlinecode3" : retval = "Outline Code 3"
                    Case "outlinecode4" : retval = "Outline Code 4"
                    Case "outlinecode5" : retval = "Outline Code 5"
                    Case "outlinecode6" : retval = "Outline Code 6"
                    Case "outlinecode7" : retval = "Outline Code 7"
                    Case "outlinecode8" : retval = "Outline Code 8"
                    Case "outlinecode9" : retval = "Outline Code 9"
                    Case "outlinecode10" : retval = "Outline Code 10"
                    Case "outlineposition" : retval = "Outline Position"

                    Case "outlinelevel" : retval = "Outline Level"
                    ' Both keys return "Outline number" with a lower-case n, while the line above
                    ' returns "Outline Level" with a capital.
                    Case "taskoutlinenumber", "outlinenumber" : retval = "Outline number"
                    Case "overtime cost", "overtimecost" : retval = "Overtime Cost"
                    Case "overtime work", "overtimework" : retval = "Overtime Work"
                    ' This Case accepts three spellings: with spaces, without spaces, and with
                    ' "percent" spelled out. All three return "Physical % Complete".
                    Case "physical % complete", "physical%complete", "physicalpercentcomplete" : retval = "Physical % Complete"
                    Case "predecessors" : retval = "Predecessors"
                    ' Preleveled and preleveling are separate key stems, each with its own start
                    ' and finish Case and its own display name. So "preleveledfinish" and
                    ' "prelevelingfinish" return different text.
                    Case "preleveledfinish" : retval = "Preleveled Finish"
                    Case "prelevelingfinish" : retval = "Preleveling Finish"
                    Case "prelevelingstart" : retval = "Preleveling Start"
                    Case "preleveledstart" : retval = "Preleveled Start"
                    Case "priority" : retval = "Priority"
                    Case "project" : retval = "Project"
                    Case "recurring" : retval = "Recurring"
                    Case "regularwork" : retval = "Regular Work"
                    Case "remainingovertimecost" : retval = "Remaining Overtime Cost"
                    Case "remainingovertimework" : retval = "Remaining Overtime Work"
                    Case "remainingwork" : retval = "Remaining Work"
                    Case "remainingcost" : retval = "Remaining Cost"
                    Case "resourcegroup" : retval = "Resource Group"
                    Case "resourceinitials" : retval = "Resource Initials"
                    Case "resourcenames" : retval = "Resource Names"
                    Case "resourcephonetics" : retval = "Resource Phonetics"
                    Case "resourcetype" : retval = "Resource Type"
                    Case "responsepending" : retval = "Response Pending"
                    Case "resume" : retval = "Resume"
                    Case "rollup" : retval = "Rollup"
                    ' SPI sets ColumnFormatting to 6 rather than the 3 used for BCWP and BCWS.
                    ' Like those, it stays set through later lookups of keys that do not touch it.
                    Case "spi" : retval = "SPI" : MPCMain.ColumnFormatting = 6
                    ' The plain "start" field comes before the custom start fields 1 to 10, laid
                    ' out the same way as the finish and duration groups above.
                    Case "start" : retval = "Start"
                    Case "start1" : retval = "Start 1"
                    Case "start2" : retval = "Start 2"
                    Case "start3" : retval = "Start 3"
                    Case "start4" : retval = "Start 4"
                    Case "start5" : retval = "Start 5"
                    Case "start6" : retval = "Start 6"
                    Case "start7" : retval = "Start 7"
                    Case "start8" : retval = "Start 8"
                    Case "start9" : retval = "Start 9"
                    Case "start10" : retval = "Start 10"
                    Case "startslack" : retval = "Start Slack"
                    Case "startvariance" : retval = "Start Variance"
                    Case "statusindicator" : retval = "Status Indicator"
                    Case "stop" : retval = "Stop"
                    Case "successors" : retval = "Successors"
                    ' SV returns its name only and leaves ColumnFormatting unchanged, unlike SPI a
                    ' few lines above.
                    Case "sv" : retval = "SV"
                    Case "sv %", "sv%" : retval = "SV %"
                    Case "taskcalendar" : retval = "Task Calendar"
                    ' This is the TCPI field key. The template key "tcpivscpi" near the end of the
                    ' Select returns "TCPI Vs CPI (timephased)" instead.
                    Case "tcpi" : retval = "TCPI"
                    Case "teamstatuspending" : retval = "Team Status Pending"

                    ' Text fields run from 1 to 30, the longest numbered group. Each display name
                    ' adds one space before the number, e.g. "text27" returns "Text 27".
                    Case "text1" : retval = "Text 1"
                    Case "text2" : retval = "Text 2"
                    Case "text3" : retval = "Text 3"
                    Case "text4" : retval = "Text 4"
                    Case "text5" : retval = "Text 5"
                    Case "text6" : retval = "Text 6"
                    Case "text7" : retval = "Text 7"
                    Case "text8" : retval = "Text 8"
                    Case "text9" : retval = "Text 9"
                    Case "text10" : retval = "Text 10"
                    Case "text11" : retval = "Text 11"
                    Case "text12" : retval = "Text 12"
                    Case "text13" : retval = "Text 13"
                    Case "text14" : retval = "Text 14"
                    Case "text15" : retval = "Text 15"
                    Case "text16" : retval = "Text 16"
                    Case "text17" : retval = "Text 17"
                    Case "text18" : retval = "Text 18"
                    Case "text19" : retval = "Text 19"
                    Case "text20" : retval = "Text 20"
                    Case "text21" : retval = "Text 21"
                    Case "text22" : retval = "Text 22"
                    Case "text23" : retval = "Text 23"
                    Case "text24" : retval = "Text 24"
                    Case "text25" : retval = "Text 25"
                    Case "text26" : retval = "Text 26"
                    Case "text27" : retval = "Text 27"
                    Case "text28" : retval = "Text 28"
                    Case "text29" : retval = "Text 29"
                    Case "text30" : retval = "Text 30"

                    Case "totalslack" : retval = "Total Slack"
                    Case "type" : retval = "Type"
                    ' "uniqueid" returns "Unique ID", while the two keys after it return "Unique
                    ' Id" with a lower-case d. Each Case returns its text exactly as written.
                    Case "uniqueid" : retval = "Unique ID"
                    Case "uniqueidpredecessors" : retval = "Unique Id Predecessors"
                    Case "uniqueidsuccessors" : retval = "Unique Id Successors"

                    ' Like CV and EAC, VAC returns a name without changing ColumnFormatting.
                    Case "vac" : retval = "VAC"
                    ' The WBS keys follow the same pattern as the unique ID keys: the base field,
                    ' then predecessors and successors variants.
                    Case "wbs" : retval = "WBS"
                    Case "wbspredecessors" : retval = "WBS Predecessors"
                    Case "wbssuccessors" : retval = "WBS Successors"
                    Case "work" : retval = "Work"

                    ' Template keys appear again here, after the field names. costaccountplan and
                    ' the unnumbered projectstatusreport are listed only in this block.
                    Case "costaccountplan" : retval = "Cost Account Plan"
                    ' This lower-case key and the earlier Case spelled with a capital M both
                    ' return "Multiple Projects To Do List".
                    Case "multipleprojectstodolist" : retval = "Multiple Projects To Do List"
                    ' This is the unnumbered status report. The numbered keys, such as
                    ' "projectstatusreport1", are separate Cases listed earlier.
                    Case "projectstatusreport" : retval = "Project Status Report"


                    Case "codedoutlined" : retval = "Coded Outlined"
                    Case "codedsymbolsandbars" : retval = "Coded Symbols and Bars"
                    Case "eacprojectioncone", "eacprojectioncone(timephased)" : retval = "EAC Projection Cone (timephased)"
                    ' The key keeps its hyphen and digits as "dcma14-pointscorecard". The display
                    ' name adds the spacing and capitals: "DCMA 14-Point Scorecard".
                    Case "dcma14-pointscorecard" : retval = "DCMA 14-Point Scorecard"
                    Case "incrementalcpispi", "incrementalcpispi(timephased)" : retval = "Incremental CPI SPI (timephased)"
                    Case "tcpivscpi", "tcpivscpi(timephased)" : retval = "TCPI Vs CPI (timephased)"


                    ' Listed so that the key "none" maps back to "none", the same result as an
                    ' empty key, instead of falling through to defaultstring.
                    Case "none" : retval = "none"
                End Select

            Catch ex As Exception
                ' Only the fixed code "E1" and the function name are logged, not the exception
                ' text. The function then returns retval as it stood, with no error passed back to
                ' the caller.
                MPCWizFns.Logerrormessage("E1", "GetFullUpperCaseText")
            End Try
        End If
        ' Returned through the function name. The value is "none", defaultstring or the matched
        ' display name.
        GetFullUpperCaseText = retval
    End Function
End Module

Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.Office.Interop.MSProject
Imports BrasaFen


Partial Public Module MPCFormsFns

    ''' <summary>
    ''' Maps a chart format name from the import wizard to its user-facing description. Every path
    ''' returns a String, and never Nothing, so callers can show the result directly. A name with no
    ''' matching label gets "".
    ''' </summary>
    Private Function ChartTypeDescriptionText(ByVal key As String) As String

        ' If(key, "") turns a Nothing key into "" before MPCWizFns.FixedUpText sees it, so
        ' FixedUpText is never handed Nothing from here. Each label below matches only if it
        ' equals the text FixedUpText returns for a format name. A new label therefore has to be
        ' written in that returned form, as the lowercase, space-free labels here are, including
        ' any digits, hyphens or parentheses.
        Select Case MPCWizFns.FixedUpText(If(key, ""))

            ' Many descriptions contain the literal token {src}. This function returns it
            ' unchanged and never fills it in, so any code that displays the text is left to
            ' replace it.
            Case "baselineplusactualswithstatus"
                ' The fragments are joined with &, so every fragment except the last ends in a
                ' space. Dropping that space would run two words together in the returned text.
                ' This description has no {src} token, so a caller's replacement step leaves it
                ' unchanged.
                Return "A Gantt chart of baseline and current dates that takes each task's " &
                    "status from a date you choose rather than from percent complete. The " &
                    "Finish 5 date field is used as the status date. Use it when status " &
                    "must be as of a specific date."
            Case "basicgantt"
                ' The closing pair of sentences here, about rearranging bars after import and
                ' refreshing the Milestones schedule, recurs in several later descriptions. Each
                ' copy is typed out in full, so a change of wording has to be made in every case
                ' that carries it.
                Return "A basic Gantt chart showing baseline and current dates. Once imported, " &
                    "bars can be rearranged. When the imported schedule changes, the " &
                    "Milestones schedule can be refreshed."
            ' basicgantt2 and basicgantt5 return identical text, but each keeps its own label so
            ' that both names resolve. Editing one does not change the other.
            Case "basicgantt2"
                ' This text differs from basicgantt's only in its opening sentence, which says
                ' "simple" and "actual schedule" instead of "basic" and "current dates". The two
                ' are separate strings, so editing one leaves the other alone.
                Return "A simple Gantt chart showing the baseline and actual schedule. Once " &
                    "imported, bars can be rearranged. When the imported schedule changes, " &
                    "the Milestones schedule can be refreshed."
            Case "basicgantt3"
                ' The advice to pick NAME is only wording returned to the caller. This function
                ' neither sets nor checks the wizard's text choice, so changing the wizard's text
                ' options does not update this sentence.
                Return "A simple Gantt chart showing only the current scheduled dates. " &
                    "The wizard will offer a choice of text; pick NAME for the start " &
                    "symbol text to match the example. Once imported, bars can be " &
                    "rearranged. When the imported schedule changes, the Milestones " &
                    "schedule can be refreshed."
            Case "basicgantt4"
                ' This text asks for two fields, NAME and FINISH, while basicgantt6, basicgantt7
                ' and detailedgantt advise a single field. Each case carries its own advice, so a
                ' change to the start-symbol text options means rereading each of these strings.
                Return "A Gantt chart with the task name and time span inside each bar. The " &
                    "wizard will offer a choice of text; pick NAME and FINISH for the start " &
                    "symbol text to match the example. Once imported, bars can be rearranged. " &
                    "When the imported schedule changes, the Milestones schedule can be refreshed."
            Case "basicgantt5"
                ' The fragments break at different places from basicgantt2's, but the joined
                ' strings are character for character the same. An equality test on the two
                ' results would therefore find them equal.
                Return "A simple Gantt chart showing the baseline and actual schedule. Once imported, " &
                    "bars can be rearranged. When the imported schedule changes, the Milestones schedule " &
                    "can be refreshed."
            ' basicgantt6 and basicgantt7 return identical text. Keep them separate cases so each
            ' name still maps, and edit both if the wording must stay the same.
            Case "basicgantt6"
                ' The first sentence is the same as basicgantt3's. Only the advice about the start
                ' symbol text differs: a single field here, NAME there.
                Return "A simple Gantt chart showing only the current scheduled dates. " &
                    "The wizard will offer a choice of text; it looks best with a " &
                    "single field for the start symbol text. Once imported, bars can be " &
                    "rearranged. When the imported schedule changes, the Milestones " &
                    "schedule can be refreshed."
            ' basicgantt8 sits ahead of basicgantt7, but that order has no effect because no two
            ' labels are equal. Select Case stops at the first label that matches, so a duplicate
            ' label added further down would never be reached.
            Case "basicgantt8"
                ' Unlike the other numbered basicgantt texts, this one drops the sentence about
                ' rearranging bars and keeps only the refresh sentence.
                Return "A Gantt chart showing the current dates with the baseline beneath them and no " &
                    "columns at all, so the whole width goes to the timeline. When the imported " &
                    "schedule changes, the Milestones schedule can be refreshed."
            Case "basicgantt7"
                Return "A simple Gantt chart showing only the current scheduled dates. " &
                    "The wizard will offer a choice of text; it looks best with a " &
                    "single field for the start symbol text. Once imported, bars can be " &
                    "rearranged. When the imported schedule changes, the Milestones " &
                    "schedule can be refreshed."
            Case "compactgantt"
                ' This is a single literal with no concatenation and no {src} token, so it is
                ' returned exactly as written.
                Return "Baseline and current dates in a compact format, so more tasks fit on a page."
            Case "compactsequentialtasks"
                ' The condition about sequential, non-overlapping tasks is advice in the text
                ' only. Nothing here looks at the schedule to check whether tasks overlap.
                Return "For schedules whose tasks are sequential and do not overlap, " &
                    "this format packs them onto a compact chart."
            Case "condensedearnedvalue"
                ' The token {src} appears once, in the first sentence. The column list is only
                ' wording, so editing it here changes what the user reads and not the columns the
                ' format builds.
                Return "A format for the earned value fields from {src}. Columns: " &
                   "Name, Budget, Actual Cost, PV, EV, SV, Schedule Variance, CV, Cost " &
                   "Variance, SPI and CPI. The graph shows values that are not timescaled."
            Case "condensedfinishdates"
                ' There is no {src} token here, so substitution by a caller leaves the text as
                ' written.
                Return "Start and finish dates are drawn with small symbols so that more " &
                    "information fits on a single page."
            Case "costaccountplan"
                ' Neither fields nor {src} appear in this text. It is one of the descriptions that
                ' says nothing about specific columns.
                Return "A common defense-industry format that can be customized to " &
                    "meet reporting requirements."
            Case "costandschedulestoplight"
                ' This is a single literal with no {src}, returned verbatim.
                Return "Baseline and current dates with stoplight indicators for cost and schedule."
            Case "costsummarywithgraph"
                ' The token {src} sits just before the closing period. A caller that replaces it
                ' with a project name gets "...Baseline Cost from" followed by that name and the
                ' period, so the replacement needs no surrounding spaces of its own.
                Return "Baseline and current dates, plus a graph at the bottom showing Cost " &
                    "and Baseline Cost from {src}."
            Case "costvariance"
                ' The "calculated Cost Variance column" is described, not computed. This function
                ' returns the sentence whether or not any calculation exists.
                Return "A Gantt chart of the current dates with cost columns and a " &
                    "calculated Cost Variance column beside the bars. Once imported, " &
                    "bars can be rearranged. When the imported schedule changes, the " &
                    "Milestones schedule can be refreshed."
            Case "costvariance1"
                ' The comparison of Actual Cost against Baseline Cost is only stated here. No cost
                ' values are read in this function.
                Return "A simple Gantt chart of the current scheduled dates. Stoplights " &
                    "show whether the Actual Cost exceeds the Baseline Cost. Once imported, " &
                    "bars can be rearranged. When the imported schedule changes, the Milestones " &
                    "schedule can be refreshed."
            Case "costvariance2"
                ' This text combines a {src} token with the shared closing sentences about
                ' rearranging and refreshing. A wording change to those sentences has to be
                ' repeated here as well as in the basicgantt cases.
                Return "A simple Gantt chart of the current scheduled dates. The earned " &
                    "value fields ACWP, BCWP and CV from {src} are shown in the columns, with " &
                    "stoplights for CV. Once imported, bars can be rearranged. When the " &
                    "imported schedule changes, the Milestones schedule can be refreshed."
            ' A case that lists both the plain name and its "(timephased)" form gives both names
            ' one description. Removing either label makes that name fall through to the empty
            ' result.
            Case "cpispievfields", "cpispievfields(timephased)"
                ' The token {src} appears only in the last sentence, so the column list before it
                ' is returned with no substitution point.
                Return "A format for earned value fields. Columns: EAC, Task Name, Finish, " &
                    "Baseline Finish, BCWS, BCWP, ACWP, Baseline Cost and Cost. The graph shows " &
                    "timescaled values from {src}."
            Case "criticalpathonly"
                ' "No float" and the Total Slack column belong to the returned wording only. Which
                ' tasks qualify is not decided in this function.
                Return "The critical path only: the tasks with no float, with their current dates, " &
                    "and the summary rows above them. A Total Slack column shows the float. " &
                    "Everything else is left off, so the chart shows what drives the finish " &
                    "date in {src}."
            Case "criticaltasks"
                ' This is a one-sentence literal without {src}.
                Return "Only tasks marked critical are shown, with baseline and current dates."
            ' Both forms of the name share this text, the same way as the other "(timephased)"
            ' pairs.
            Case "currentvsexpectedcosts", "currentvsexpectedcosts(timephased)"
                ' Despite the two labels, there is only one string, so both names give this exact
                ' sentence, including its {src} token.
                Return "The graph shows Baseline Cost and AC using timescaled values from {src}."
            Case "dashboardchart4"
                ' The three dashboard cases that follow open with the same first sentence and
                ' differ only in which series the graph shows and whether it overlays the schedule
                ' or sits below it.
                Return "A dashboard showing baseline and current dates. A graph overlays " &
                    "the schedule with Budget, Actual Cost and Earned Value from {src}."
            Case "dashboardchart5"
                ' This uses the abbreviations PV, EV, BAC and AC, where dashboardchart4 spells out
                ' Budget, Actual Cost and Earned Value. Each string is independent.
                Return "A dashboard showing baseline and current dates. A graph overlays " &
                    "the schedule with PV, EV, BAC and AC from {src}."
            Case "dashboardsummarychart"
                ' The graph here sits below the schedule rather than overlaying it. That
                ' difference from the two cases above exists only in the text.
                Return "A dashboard showing baseline and current dates. A graph below the " &
                    "schedule shows Budget and Actual Cost from {src}."
            Case "datecomparison"
                ' Seven date fields are named before {src}. The token falls between "from" and
                ' "into", so the replacement value is read as the source of those dates.
                Return "Brings the Start, Finish, Baseline Start, Baseline Finish, Actual " &
                   "Start, Actual Finish and Deadline dates from {src} into the schedule area, " &
                   "along with the summary tasks."
            Case "detailedgantt"
                ' This text has no {src} token. Its start-symbol advice is the same single-field
                ' wording used by basicgantt6 and basicgantt7, kept as a separate copy.
                Return "A Gantt chart with these columns: % Complete, WBS, Name, " &
                    "Duration, Cost, Remaining Cost, Actual Cost and Resource Initials. " &
                    "Baseline dates are included. The wizard will offer a choice of text; " &
                    "it looks best with a single field for the start symbol text."
            Case "dynamicrollup"
                ' The text points the user to the swim lane page for code values, titles and
                ' colors. This function only returns that instruction and sets nothing on that
                ' page.
                Return "A coded format. Tasks are gathered by the value of a code field " &
                    "chosen on the swim lane page, and each code's tasks roll up to a summary " &
                    "bar for that code. Set the code values, titles and colors there before " &
                    "building."
            Case "earnedvaluedashboard"
                ' The token {src} is in the first sentence. The graphed series are listed in the
                ' second.
                Return "A dashboard with a variety of earned value columns from {src}. A " &
                    "graph overlaying the schedule shows Budget, AC, EV and PV."
            ' Both forms of the name share this text, as with the other "(timephased)" pairs.
            Case "evplusremainingfunds", "evplusremainingfunds(timephased)"
                ' Both name forms share this string, so both get the "Values are timescaled"
                ' wording even for the plain name.
                Return "Baseline and current dates with a graph of PV and EV. " &
                    "Values are timescaled from {src}."
            Case "evspipercentagebar"
                ' This text is an instruction for the wizard's last page rather than a picture of
                ' the chart, and it contains no {src}.
                Return "Specify a number or date field on the last page of the wizard. " &
                    "If a date field is chosen, it sets the status for each task."
            Case "finishdates"
                ' finishdatesrolledup begins with this exact sentence as a separate copy. Editing
                ' this one does not update that one.
                Return "Brings the finish milestones of the lowest-level tasks from " &
                    "{src} into the schedule area, with summary tasks based on the " &
                    "tasks beneath them."
            Case "finishdatesplusstatus"
                ' Name and Percent Complete are the only fields mentioned. {src} is the point
                ' where a caller inserts the source.
                Return "Uses the Name and Percent Complete fields from {src}, imported into " &
                    "separate columns on the left of the schedule area. The status " &
                    "column shows an indicator based on each task's percent complete."
            Case "finishdatesrolledup"
                ' The advice to set Outline level to 1 or 2 is text for the user. No outline level
                ' is applied here.
                Return "Brings the finish milestones of the lowest-level tasks from {src} " &
                    "into the schedule area, with summary tasks based on the tasks beneath " &
                    "them. The finish milestones roll up to the summary bars. Many low-level " &
                    "tasks finishing in the same date range collide on the summary bars, so " &
                    "set Outline level on the main window to 1 or 2 for a schedule with " &
                    "deep detail."
            Case "finishdatesscattered"
                ' This text refers to another format by its display name, Coded Finish Dates, and
                ' not by a label. Nothing in this function links the two.
                Return "The look of Coded Finish Dates without the codes: each " &
                    "top-level task from {src} becomes a shaded row, and the finish milestones " &
                    "of the lowest-level tasks beneath it are scattered along that row in date order."
            ' This label and statuscodedfinishdates both contain the text of other labels, but
            ' Select Case compares whole strings. A name therefore matches only its own case, and
            ' never a shorter or longer label.
            Case "statuscodedfinishdatesscattered"
                ' The names Finish Dates Scattered and Status Coded Finish Dates here are display
                ' wording. Their labels, finishdatesscattered and statuscodedfinishdates, are
                ' matched separately, and the text of those cases is not pulled in.
                Return "Finish Dates Scattered with each date colored by status: each top-level " &
                    "task from {src} becomes a shaded row, and the finish milestones beneath it " &
                    "are scattered along the row, drawn complete, late or still ahead of the status " &
                    "date as Status Coded Finish Dates draws them. A legend explains the colors."
            Case "finishvsbaseline"
                ' The slip-bar and no-baseline behaviour are described only. A task's baseline is
                ' never read here.
                Return "Puts each task's baseline finish and current finish from {src} on one " &
                    "row, joined by a bar whose length is the slip. A task with no baseline " &
                    "shows its current finish alone."
            Case "statuscodedfinishdates"
                ' The three statuses named here are the same three that
                ' statuscodedfinishdatesscattered describes in its own words. Keeping the two
                ' descriptions consistent is done by hand.
                Return "A finish milestone for each task from {src}, with the symbol shape " &
                    "telling its status: complete, still to come, or past the status date and " &
                    "not finished."
            Case "finishvariance"
                ' This text has a {src} token, while finishvariance2 below has none. The two
                ' labels return different strings.
                Return "A simple Gantt chart that uses the Finish Variance field from {src} " &
                    "to show a stoplight for each task's status."
            Case "finishvariance2"
                ' This is a one-line literal with no {src}, distinct from finishvariance's text.
                Return "A simple milestone schedule with a finish variance stoplight column."
            Case "slipchart"
                ' No {src} appears here, so the description never names the source.
                Return "A presentation view showing each task's baseline finish next to its " &
                    "current finish, with a variance indicator highlighting the slip."
            ' The plain and "(timephased)" names share this text, so the timephasing is described
            ' inside the sentence and not by the label.
            Case "graphbelowschedule", "graphbelowschedule(timephased)"
                ' This opens with the same sentence as graphonschedule but lists only EV and PV as
                ' graphed.
                Return "All columns and graphed values are from {src}. Graphed are EV and " &
                    "PV. Values are timescaled."
            Case "graphonschedule", "graphonschedule(timephased)"
                ' The semicolon sentence equates EV with BCWP and PV with BCWS only in wording.
                ' This function maps no fields.
                Return "All columns and graphed values are from {src}. Graphed are " &
                    "Baseline Cost, EV, PV and AC; EV is BCWP and PV is BCWS. " &
                    "Values are timescaled."
            ' Both forms of the name map to the same projection-cone text.
            Case "eacprojectioncone", "eacprojectioncone(timephased)"
                ' The token {src} falls mid-sentence, before a semicolon, so the replacement value
                ' sits between "from" and ";".
                Return "The earned value curves (Baseline Cost, EV, PV and AC) with a projected range " &
                    "of Estimates At Completion fanning out beyond the status date. Columns and graphed " &
                    "values are from {src}; values are timescaled."
            ' Both forms of the name map here. The 0.9, 1.0 and 1.1 figures are only words in the
            ' description; nothing in this function uses them.
            Case "incrementalcpispi", "incrementalcpispi(timephased)"
                Return "Per-period (incremental) CPI and SPI plotted over time with reference lines " &
                    "at 0.9, 1.0 and 1.1, so a single bad period shows rather than being smoothed " &
                    "away by the cumulative index. Values are timescaled from {src}."
            ' Both forms of the name map to the same TCPI versus CPI text.
            Case "tcpivscpi", "tcpivscpi(timephased)"
                ' This is one description built from five fragments, with {src} at the very end
                ' before the period.
                Return "Cumulative CPI (the cost efficiency achieved) plotted against TCPI (the " &
                    "efficiency the remaining work needs in order to finish at budget). When " &
                    "TCPI pulls well above CPI, completing at budget implies performance not " &
                    "yet demonstrated, the classic unrealistic-EAC flag. Values are timescaled " &
                    "from {src}."
            Case "multipleprojectstodolist"
                ' The multi-project purpose is stated as intent only. No projects are gathered
                ' here.
                Return "A to-do list format: each task on its own row with its dates, laid " &
                    "out as a Gantt view. Intended for gathering the tasks of several projects " &
                    "onto one list."
            Case "multiplebaselines"
                ' OPTIONS in capitals is part of the returned text. It is not a value this
                ' function checks.
                Return "Displays multiple baselines. Choose OPTIONS to select which " &
                    "baselines to show."
            Case "nocolumns"
                ' This is a one-sentence literal with no {src}.
                Return "Less detail: just the baseline and current dates, with no columns."
            Case "overallocated"
                ' No {src} and no field names appear in this text.
                Return "Brings into the schedule area every resource that is overallocated."
            Case "percentcompletebargraph"
                ' This is the shortest style of description: one sentence, no token.
                Return "Shows the percent complete for each task as a bar."
            ' Both forms of the name map to the same two-graph text.
            Case "performanceindicators", "performanceindicators(timephased)"
                ' Two graphs are described in one string, with {src} at the end. Both labels
                ' return it.
                Return "Two graphs: the first shows PV, EV and AC, the second SPI and CPI. " &
                    "All values are timescaled from {src}."
            ' performancereview and performancereview2, each with its "(timephased)" form, return
            ' identical text. That makes four names with one description, spread over two cases
            ' that must be edited together to stay the same.
            Case "performancereview", "performancereview(timephased)"
                Return "Baseline and current dates with a graph of PV, EV, Baseline Cost and " &
                    "AC. Values are timescaled from {src}."
            Case "performancereview2", "performancereview2(timephased)"
                Return "Baseline and current dates with a graph of PV, EV, Baseline Cost and " &
                    "AC. Values are timescaled from {src}."
            Case "presentationtimeline"
                ' presentationtimeline-angledtext repeats this text and adds only ", angled to
                ' save room". A change to the shared wording has to be made in both cases.
                Return "Brings the start and finish of each summary task into the schedule " &
                    "area, with the rolled-up finish dates of its subtasks. The name field is " &
                    "used for each symbol. At the lowest level, start, finish and milestones " &
                    "are shown."
            ' The hyphen is part of the label, so it must survive FixedUpText for this case to
            ' match.
            Case "presentationtimeline-angledtext"
                ' Apart from the angled-text clause, this matches presentationtimeline word for
                ' word as a separate literal.
                Return "Brings the start and finish of each summary task into the schedule " &
                    "area, with the rolled-up finish dates of its subtasks. The name field is " &
                    "used for each symbol, angled to save room. At the lowest level, start, " &
                    "finish and milestones are shown."
            Case "birdsonthewire"
                ' Like dynamicrollup, this text sends the user to the swim lane pages. It also
                ' names the Add Text page, and neither is opened or set from here.
                Return "One row per code, each with a bar (the wire) spanning that code's " &
                    "earliest to latest finish date and a milestone (a bird) on the wire for " &
                    "every task's finish date. Tasks are grouped by a code field you choose, " &
                    "and the wizard continues on the swim lane pages to set up the codes. Pick " &
                    "the finish text and note on the Add Text page."
            Case "projectdashboard"
                ' {src} is the last word before the period, after the BCWP note in parentheses.
                Return "Baseline and current start and finish bars, with a graph on the schedule " &
                    "representing Budget, Actual Cost and Earned Value (BCWP) from {src}."
            Case "projectfundingdashboard"
                ' This is a single-line literal whose only token is {src} near the end.
                Return "A Gantt chart with a graph below showing budget versus actual cost from {src}."
            Case "statuscoloredbarchart"
                ' The colors, the count of tasks with no status and the On Schedule fallback are
                ' all statements in this string. No status values are read or counted in this
                ' function.
                Return "A Gantt chart whose bars are colored by the Status field from {src}. " &
                    "Late tasks are red, On Schedule amber, Complete green, and Future Tasks use " &
                    "a fourth color; summary bars keep their usual color. Columns show Baseline " &
                    "Cost and Actual Cost with an indicator comparing the two. Nothing needs to " &
                    "be picked or mapped: the status is read from the schedule. Tasks with no " &
                    "status are drawn the same as On Schedule, and the chart creation report " &
                    "gives a count of them."
            ' The label keeps its hyphen and digits. The test numbers, thresholds and the fixed
            ' "not evaluated" result for test 12 are only statements in this text; this function
            ' checks none of them.
            Case "dcma14-pointscorecard"
                Return "A schedule-health report rather than a Gantt chart. It runs the Defense " &
                    "Contract Management Agency's fourteen schedule checks (logic, leads and lags, " &
                    "relationship types, constraints, float, duration, invalid dates, resources, " &
                    "missed tasks, CPLI and BEI) against {src} and shows one row per test with its " &
                    "value, threshold, count and a PASS, FAIL or NOT EVALUATED result, shaded " &
                    "green, red or grey. Click the roll-up indicator on a test row to see the " &
                    "offending tasks or relationships. Date-sensitive tests measure against the " &
                    "status date (today if none is set); tests 11 and 14 need a saved baseline, " &
                    "and test 12 is always reported as not evaluated. None of the column, text " &
                    "or layout pages apply. It is a snapshot, so run it again for a new status."
            Case "projectreport"
                ' Five fields are named and split into left and right columns in the wording.
                ' {src} appears once, in the first sentence.
                Return "Uses the Percent Complete, Name, Start, Finish and Cost fields from {src}. " &
                    "Percent Complete and Name go into columns on the left of the schedule area; " &
                    "Start, Finish and Cost into columns on the right."
            Case "projectstatusreport"
                ' This ends with "and more", so the column list here is not complete by design of
                ' the text.
                Return "Baseline and current dates with columns for Duration, Remaining Duration " &
                    "and more."
            Case "remainingduration"
                Return "An indicator for each task based on how many days remain in it."
            Case "resourcesummary"
                ' The start symbol, bar and end symbol layout is described only, and there is no
                ' {src} token.
                Return "A summary of each resource's work: a start symbol on the first day of " &
                    "the resource's tasks, a bar, and an end symbol on the last day."
            Case "roadmap"
                Return "A roadmap look, showing baseline versus actual dates."
            Case "roadmapwithindicators"
                Return "A roadmap look with indicators for each task. From the hidden Baseline " &
                    "Cost and Actual Cost columns an indicator is calculated for the Cost OK " &
                    "column, and a similar calculation fills the Schedule OK column."
            Case "scatterchart"
                Return "Where summary bars have lower-level tasks, those tasks come in as " &
                    "finish milestones. During the import, pick the fields to show with each " &
                    "symbol."
            Case "singleresource"
                ' This text and tasksbyresourcedetailed both mention cost and work graphs. They
                ' differ in wording and in whether the graphs are placed below the schedule.
                Return "A list of tasks for a single resource, with two graphs below the " &
                    "schedule showing cost and work."
            Case "slippingtasks"
                Return "Only tasks that are behind schedule are shown."
            Case "spacesaver"
                Return "Displays as many tasks as possible on as few rows as possible without " &
                    "collision. Schedules with many dates very close together may still " &
                    "collide; widening the schedule helps spread the symbols out."
            Case "statusline"
                Return "A simple Gantt chart with a status line."
            Case "statusstoplight"
                Return "Uses the Status field from {src}, imported into a column on the " &
                    "right of the schedule area, where Milestones converts it into indicator " &
                    "symbols."
            Case "stoplightindicators"
                Return "An at-a-glance view of the health of a project. Stoplights show " &
                    "cost and schedule status."
            Case "stoplightusinganumberfield"
                ' The token {src} comes before the alternative of typing numbers in after import.
                Return "An ad-hoc way to generate indicators: stoplights are based on the " &
                    "numbers in a number field you choose from {src}. Or, after importing, " &
                    "just enter the numbers."
            Case "stoplightvariety"
                Return "As its name implies, a variety of stoplights, covering schedule " &
                    "and cost status and more."
            Case "tasksbyresource"
                Return "A list of tasks for each resource, with a graph showing cost and " &
                    "work."
            Case "tasksbyresource2"
                ' tasksbyresource2 drops the graph sentence that tasksbyresource has. The two
                ' labels are distinct whole strings.
                Return "A list of tasks for each resource."
            Case "tasksbyresourcedetailed"
                Return "A list of tasks for each resource, with two graphs showing cost and " &
                    "work."
            Case "topleveltasks"
                ' Outline levels 1 and 2 appear only as words. No outline filter is applied here.
                Return "Only tasks at outline levels 1 and 2 are shown. Indicators for cost " &
                    "and schedule plus a percent complete indicator are included."
            Case "toplevelwithcostpluswork"
                Return "Similar to Basic Gantt, with Cost and Work added."
            Case "unstartedtasks"
                Return "Only tasks with no Actual Start date are shown."
            Case "unstartedtasksbyresource"
                Return "A list of unstarted tasks for each resource."
            Case "variancestoplights"
                Return "A Gantt chart with stoplights for Schedule Variance and Cost Variance."
            Case "variancestoplights2"
                Return "A Gantt chart with a variety of stoplights."
            Case "wallsizedgantt"
                Return "Need a really huge Gantt chart? This format gets you started; " &
                    "it is set up for a large-format printer."
            Case "weeklystatusreport"
                Return "A simple format with easy-to-read information for a quick status " &
                    "of multiple tasks."
            Case "workremainingvsmoneyremaining"
                ' The percentages in this text are worked out elsewhere and are only described
                ' here. For example, Remaining Cost 200 of Cost 800 gives 25%, Remaining Work 40
                ' of Work 100 gives 40%, and the indicator value is 25 - 40 = -15.
                Return "Columns: Name; an Indicator (a Milestones calculation of % Cost " &
                    "Remaining minus % Work Remaining); % Cost Remaining (Remaining Cost " &
                    "divided by Cost); and % Work Remaining (Remaining Work divided by Work)."
            Case "workvariance"
                ' This is a one-line literal without {src}.
                Return "Tasks by resource, with a work variance column of indicator symbols."
            Case "zerodurationtasks"
                Return "Only tasks with a duration of zero are shown."

            Case Else
                ' Any text from FixedUpText that equals none of the labels above lands here,
                ' including a format the wizard offers but this list lacks. Returning "" keeps the
                ' never-Nothing rule, so a caller that displays the result shows a blank
                ' description.
                Return ""

        End Select

    End Function

End Module


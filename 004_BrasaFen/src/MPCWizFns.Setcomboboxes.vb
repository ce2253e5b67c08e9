' Sets the wizard's two chart-type combo boxes on FormWizardChartTypes from the stored template
' key in the shared ptemplatename: a category in CBMajorType and a readable template title in
' CBMinorType. Custom templates are labelled first. The key is then normalised and matched against
' a fixed table of keys, and a match overwrites both boxes. Afterwards the shared majortypestring
' is rebuilt from whatever the major box now shows, and Setsubcolumnsettings runs. That order
' matters, because the final major text is only known once the Select Case has run. Any exception
' is logged under code "E1" and is not passed back to the caller.
Imports BrasaFen.MPCWizMain

Partial Module MPCWizFns

    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads ptemplatename, customptemplatename and
    ''' majortypestring from shared state and writes the combo box texts, majortypestring and, for
    ''' multiple-baseline keys, ptemplatename itself.
    ''' </summary>
    Public Sub Setcomboboxes()
        ' Holds a copy of the template key for the Select Case. The Catch block reuses the same
        ' variable for the error code, so it has no meaning after an exception.
        Dim templatestring As String
        Try

            ' Records the running routine's name in the shared FNname before anything here can
            ' throw.
            FNname = "setcomboboxes"
            ' Labels a custom template before the key lookup. If ptemplatename also matches one of
            ' the keys below, that Case overwrites both texts. If it matches none, "Custom" stays
            ' in the major box and feeds majortypestring at the end.
            If majortypestring = "custom" Then
                FormWizardChartTypes.CBMajorType.Text = "Custom"
                ' The minor box shows the custom template's own name, not a fixed title from the
                ' table.
                FormWizardChartTypes.CBMinorType.Text = customptemplatename
            End If
            ' InStr returns a 1-based position, or 0 when the text is absent. Any key containing
            ' "multiplebase" anywhere collapses to the single key "multiplebaselines", so it
            ' reaches the one Case for that family. For example, "multiplebase3" gives position 1
            ' and becomes "multiplebaselines". The shared variable is rewritten as well, so later
            ' readers see the normalised key.
            If InStr(ptemplatename, "multiplebase") > 0 Then ptemplatename = "multiplebaselines"
            ' Works from a local copy so the Select Case compares one fixed value.
            templatestring = ptemplatename
            ' Each Case matches one whole key and sets the minor title first, then the major
            ' category. Keys are compared as whole strings, so a partial or differently spelled
            ' key matches nothing. An unmatched key leaves both boxes as they were: either the
            ' Custom texts from above or whatever they showed before this call.
            Select Case templatestring


                ' These keys are grouped under the "Coded Summary" category. They run from here
                ' through "codedsymbolswithslips".
                Case "dynamicrollup"
                    FormWizardChartTypes.CBMinorType.Text = "Dynamic Rollup"
                    FormWizardChartTypes.CBMajorType.Text = "Coded Summary"

                Case "codedstatusfinishdates"
                    FormWizardChartTypes.CBMinorType.Text = "Coded Status Finish Dates"
                    FormWizardChartTypes.CBMajorType.Text = "Coded Summary"

                Case "codedfinishdates"
                    FormWizardChartTypes.CBMinorType.Text = "Coded Finish Dates"
                    FormWizardChartTypes.CBMajorType.Text = "Coded Summary"

                Case "codedfinishdates2"
                    FormWizardChartTypes.CBMinorType.Text = "Coded Finish Dates 2"
                    FormWizardChartTypes.CBMajorType.Text = "Coded Summary"

                ' "codedstatuscoloredbarchart" belongs to Coded Summary, while the similar
                ' "statuscoloredbarchart" further down belongs to Dashboard. Telling such keys
                ' apart depends on the exact match.
                Case "codedstatuscoloredbarchart"
                    FormWizardChartTypes.CBMinorType.Text = "Coded Status Colored Bar Chart"
                    FormWizardChartTypes.CBMajorType.Text = "Coded Summary"

                Case "codedganttchart"
                    FormWizardChartTypes.CBMinorType.Text = "Coded Gantt Chart"
                    FormWizardChartTypes.CBMajorType.Text = "Coded Summary"

                Case "codedganttbars"
                    FormWizardChartTypes.CBMinorType.Text = "Coded Gantt Bars"
                    FormWizardChartTypes.CBMajorType.Text = "Coded Summary"

                Case "codedsymbolsandbars2" 'changed value from old version -- changed from "coded symbols and bars"
                    FormWizardChartTypes.CBMinorType.Text = "Coded Symbols and Bars 2"
                    FormWizardChartTypes.CBMajorType.Text = "Coded Summary"

                Case "codedpresentationtimeline"
                    FormWizardChartTypes.CBMinorType.Text = "Coded Presentation Timeline"
                    FormWizardChartTypes.CBMajorType.Text = "Coded Summary"

                Case "birdsonthewire"
                    FormWizardChartTypes.CBMinorType.Text = "Birds on the Wire"
                    FormWizardChartTypes.CBMajorType.Text = "Coded Summary"

                Case "codedsymbols"
                    FormWizardChartTypes.CBMinorType.Text = "Coded Symbols"
                    FormWizardChartTypes.CBMajorType.Text = "Coded Summary"

                Case "codedsymbolswithslips"
                    FormWizardChartTypes.CBMinorType.Text = "Coded Symbols With Slips"
                    FormWizardChartTypes.CBMajorType.Text = "Coded Summary"

                ' Keys from here through "dashboardchart9" set the "Dashboard" category.
                Case "projectdashboard"
                    FormWizardChartTypes.CBMinorType.Text = "Project Dashboard"
                    FormWizardChartTypes.CBMajorType.Text = "Dashboard"

                Case "earnedvaluedashboard"
                    FormWizardChartTypes.CBMinorType.Text = "Earned Value Dashboard"
                    FormWizardChartTypes.CBMajorType.Text = "Dashboard"

                Case "projectfundingdashboard"
                    FormWizardChartTypes.CBMinorType.Text = "Project Funding Dashboard"
                    FormWizardChartTypes.CBMajorType.Text = "Dashboard"

                Case "statuscoloredbarchart"
                    FormWizardChartTypes.CBMinorType.Text = "Status Colored Bar Chart"
                    FormWizardChartTypes.CBMajorType.Text = "Dashboard"

                Case "dashboardsummarychart"
                    FormWizardChartTypes.CBMinorType.Text = "Dashboard Summary Chart"
                    FormWizardChartTypes.CBMajorType.Text = "Dashboard"

                Case "dashboardchart4"
                    FormWizardChartTypes.CBMinorType.Text = "Dashboard Chart 4"
                    FormWizardChartTypes.CBMajorType.Text = "Dashboard"

                Case "dashboardchart5"
                    FormWizardChartTypes.CBMinorType.Text = "Dashboard Chart 5"
                    FormWizardChartTypes.CBMajorType.Text = "Dashboard"

                Case "dashboardchart6"
                    FormWizardChartTypes.CBMinorType.Text = "Dashboard Chart 6"
                    FormWizardChartTypes.CBMajorType.Text = "Dashboard"

                Case "dashboardchart7"
                    FormWizardChartTypes.CBMinorType.Text = "Dashboard Chart 7"
                    FormWizardChartTypes.CBMajorType.Text = "Dashboard"

                Case "dashboardchart8"
                    FormWizardChartTypes.CBMinorType.Text = "Dashboard Chart 8"
                    FormWizardChartTypes.CBMajorType.Text = "Dashboard"

                Case "dashboardchart9"
                    FormWizardChartTypes.CBMinorType.Text = "Dashboard Chart 9"
                    FormWizardChartTypes.CBMajorType.Text = "Dashboard"

                ' The Earned Value keys start here and run through "performancereview". The two
                ' graph titles keep their double space before "(timephased)", and that text is
                ' what majortypestring is not built from; only the major box is read back.
                Case "graphonschedule" 'changed value
                    FormWizardChartTypes.CBMinorType.Text = "Graph On Schedule  (timephased)"
                    FormWizardChartTypes.CBMajorType.Text = "Earned Value"

                Case "graphbelowschedule" 'changed value
                    FormWizardChartTypes.CBMinorType.Text = "Graph Below Schedule  (timephased)"
                    FormWizardChartTypes.CBMajorType.Text = "Earned Value"

                Case "performanceindicators"
                    FormWizardChartTypes.CBMinorType.Text = "Performance Indicators"
                    FormWizardChartTypes.CBMajorType.Text = "Earned Value"

                Case "currentvsexpectedcosts"
                    FormWizardChartTypes.CBMinorType.Text = "Current Vs Expected Costs"
                    FormWizardChartTypes.CBMajorType.Text = "Earned Value"

                Case "evplusremainingfunds"
                    FormWizardChartTypes.CBMinorType.Text = "EV Plus Remaining Funds"
                    FormWizardChartTypes.CBMajorType.Text = "Earned Value"

                Case "cpispievfields"
                    FormWizardChartTypes.CBMinorType.Text = "CPI SPI EV Fields"
                    FormWizardChartTypes.CBMajorType.Text = "Earned Value"

                Case "performancereview2"
                    FormWizardChartTypes.CBMinorType.Text = "Performance Review 2"
                    FormWizardChartTypes.CBMajorType.Text = "Earned Value"

                Case "condensedearnedvalue"
                    FormWizardChartTypes.CBMinorType.Text = "Condensed Earned Value"
                    FormWizardChartTypes.CBMajorType.Text = "Earned Value"

                Case "evspipercentagebar"
                    FormWizardChartTypes.CBMinorType.Text = "EV SPI Percentage Bar"
                    FormWizardChartTypes.CBMajorType.Text = "Earned Value"

                Case "performancereview"
                    FormWizardChartTypes.CBMinorType.Text = "Performance Review"
                    FormWizardChartTypes.CBMajorType.Text = "Earned Value"

                ' Gantt keys start here, but the category is chosen per Case rather than per
                ' block. Neighbouring keys such as "nocolumns" fall under "Legacy".
                Case "basicgantt"
                    FormWizardChartTypes.CBMinorType.Text = "Basic Gantt"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "basicgantt2"
                    FormWizardChartTypes.CBMinorType.Text = "Basic Gantt2"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "basicgantt3"
                    FormWizardChartTypes.CBMinorType.Text = "Basic Gantt3"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"


                Case "basicgantt4"
                    FormWizardChartTypes.CBMinorType.Text = "Basic Gantt4"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "basicgantt5"
                    FormWizardChartTypes.CBMinorType.Text = "Basic Gantt5"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "basicgantt6"
                    FormWizardChartTypes.CBMinorType.Text = "Basic Gantt6"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "basicgantt7"
                    FormWizardChartTypes.CBMinorType.Text = "Basic Gantt7"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "basicgantt8"
                    FormWizardChartTypes.CBMinorType.Text = "Basic Gantt8"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                ' Although it sits among the Gantt keys, this key sets the major box to "Legacy".
                ' So a template's category cannot be inferred from where its Case appears.
                Case "nocolumns"
                    FormWizardChartTypes.CBMinorType.Text = "No Columns"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"

                Case "roadmap"
                    FormWizardChartTypes.CBMinorType.Text = "Roadmap"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "wallsizedgantt"
                    FormWizardChartTypes.CBMinorType.Text = "Wall Sized Gantt"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "colorcodedrollup1"
                    FormWizardChartTypes.CBMinorType.Text = "Color Coded Rollup 1"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "colorcodedrollup2"
                    FormWizardChartTypes.CBMinorType.Text = "Color Coded Rollup 2"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "colorcodedrollup3"
                    FormWizardChartTypes.CBMinorType.Text = "Color Coded Rollup 3"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "detailedgantt"
                    FormWizardChartTypes.CBMinorType.Text = "Detailed Gantt"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "criticalpathonly"
                    FormWizardChartTypes.CBMinorType.Text = "Critical Path Only"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "criticaltasks"
                    FormWizardChartTypes.CBMinorType.Text = "Critical Tasks"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"

                Case "baselineplusactualswithstatus"
                    FormWizardChartTypes.CBMinorType.Text = "Baseline Plus Actuals With Status"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"

                Case "multiplebaselines"
                    FormWizardChartTypes.CBMinorType.Text = "Multiple Baselines"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                ' Milestone keys start here, with Legacy entries mixed in, for example
                ' "zerodurationtasks" and "projectreport".
                Case "finishdates"
                    FormWizardChartTypes.CBMinorType.Text = "Finish Dates"
                    FormWizardChartTypes.CBMajorType.Text = "Milestone"

                Case "datecomparison"
                    FormWizardChartTypes.CBMinorType.Text = "Date Comparison"
                    FormWizardChartTypes.CBMajorType.Text = "Milestone"

                Case "zerodurationtasks"
                    FormWizardChartTypes.CBMinorType.Text = "Zero Duration Tasks"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"

                Case "finishdatesplusstatus"
                    FormWizardChartTypes.CBMinorType.Text = "Finish Dates Plus Status"
                    FormWizardChartTypes.CBMajorType.Text = "Milestone"

                ' The "+" is part of the key text itself. The stored key must contain it literally
                ' to match, while the displayed title spells it out as "Plus".
                Case "finishdates+cost"
                    FormWizardChartTypes.CBMinorType.Text = "Finish Dates Plus Cost"
                    FormWizardChartTypes.CBMajorType.Text = "Milestone"

                Case "projectreport"
                    FormWizardChartTypes.CBMinorType.Text = "Project Report"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"

                Case "finishdatesrolledup"
                    FormWizardChartTypes.CBMinorType.Text = "Finish Dates Rolled Up"
                    FormWizardChartTypes.CBMajorType.Text = "Milestone"

                Case "statuscodedfinishdatesscattered"
                    FormWizardChartTypes.CBMinorType.Text = "Status Coded Finish Dates Scattered"
                    FormWizardChartTypes.CBMajorType.Text = "Milestone"

                Case "finishdatesscattered"
                    FormWizardChartTypes.CBMinorType.Text = "Finish Dates Scattered"
                    FormWizardChartTypes.CBMajorType.Text = "Milestone"

                Case "finishvsbaseline"
                    FormWizardChartTypes.CBMinorType.Text = "Finish vs Baseline"
                    FormWizardChartTypes.CBMajorType.Text = "Milestone"

                Case "statuscodedfinishdates"
                    FormWizardChartTypes.CBMinorType.Text = "Status Coded Finish Dates"
                    FormWizardChartTypes.CBMajorType.Text = "Milestone"

                ' Resource keys start here. "multipleprojectstodolist", just below, still goes to
                ' Legacy.
                Case "resourcesummary"
                    FormWizardChartTypes.CBMinorType.Text = "Resource Summary"
                    FormWizardChartTypes.CBMajorType.Text = "Resource"

                Case "multipleprojectstodolist"
                    FormWizardChartTypes.CBMinorType.Text = "Multiple Projects To Do List"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"
                Case "tasksbyresource"
                    FormWizardChartTypes.CBMinorType.Text = "Tasks By Resource"
                    FormWizardChartTypes.CBMajorType.Text = "Resource"

                Case "tasksbyresource2"
                    FormWizardChartTypes.CBMinorType.Text = "Tasks By Resource 2"
                    FormWizardChartTypes.CBMajorType.Text = "Resource"

                Case "unstartedtasksbyresource"
                    FormWizardChartTypes.CBMinorType.Text = "Unstarted Tasks By Resource"
                    FormWizardChartTypes.CBMajorType.Text = "Resource"

                Case "singleresource"
                    FormWizardChartTypes.CBMinorType.Text = "Single Resource"
                    FormWizardChartTypes.CBMajorType.Text = "Resource"

                Case "workvariance"
                    FormWizardChartTypes.CBMinorType.Text = "Work Variance"
                    FormWizardChartTypes.CBMajorType.Text = "Resource"

                Case "tasksbyresourcedetailed"
                    FormWizardChartTypes.CBMinorType.Text = "Tasks By Resource Detailed"
                    FormWizardChartTypes.CBMajorType.Text = "Resource"

                ' The key is written with a capital O as it stands, unlike the other all-lowercase
                ' keys in the table.
                Case "Overallocated"
                    FormWizardChartTypes.CBMinorType.Text = "Overallocated"
                    FormWizardChartTypes.CBMajorType.Text = "Resource"

                Case "workremainingvsmoneyremaining"
                    FormWizardChartTypes.CBMinorType.Text = "Work Remaining Vs Money Remaining"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"

                Case "percentcompletebargraph"
                    FormWizardChartTypes.CBMinorType.Text = "Percent Complete Bar Graph"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"

                ' The Status category begins here. "statusline", the next key, is Legacy, so
                ' Status and Legacy alternate in this stretch.
                Case "statusstoplight"
                    FormWizardChartTypes.CBMinorType.Text = "Status Stoplight"
                    FormWizardChartTypes.CBMajorType.Text = "Status"

                Case "statusline"
                    FormWizardChartTypes.CBMinorType.Text = "Status Line"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"

                Case "slippingtasks"
                    FormWizardChartTypes.CBMinorType.Text = "Slipping Tasks"
                    FormWizardChartTypes.CBMajorType.Text = "Status"

                Case "topleveltasks"
                    FormWizardChartTypes.CBMinorType.Text = "Top Level Tasks"
                    FormWizardChartTypes.CBMajorType.Text = "Status"

                Case "unstartedtasks"
                    FormWizardChartTypes.CBMinorType.Text = "Unstarted Tasks"
                    FormWizardChartTypes.CBMajorType.Text = "Status"

                Case "weeklystatusreport"
                    FormWizardChartTypes.CBMinorType.Text = "Weekly Status Report"
                    FormWizardChartTypes.CBMajorType.Text = "Status"

                Case "costaccountplan"
                    FormWizardChartTypes.CBMinorType.Text = "Cost Account Plan"
                    FormWizardChartTypes.CBMajorType.Text = "Status"

                ' The Stoplight keys follow. The category for each comes from its own Case, and
                ' "finishvariance" in the middle of them is Gantt.
                Case "costandschedulestoplight"
                    FormWizardChartTypes.CBMinorType.Text = "Cost and Schedule Stoplight"
                    FormWizardChartTypes.CBMajorType.Text = "Stoplight"

                Case "costvariance1"
                    FormWizardChartTypes.CBMinorType.Text = "Cost Variance 1"
                    FormWizardChartTypes.CBMajorType.Text = "Stoplight"

                Case "costvariance2"
                    FormWizardChartTypes.CBMinorType.Text = "Cost Variance 2"
                    FormWizardChartTypes.CBMajorType.Text = "Stoplight"
                ' A worked pair: "finishvariance" sets major "Gantt", while "finishvariance2" sets
                ' major "Legacy". Two keys that differ by one character can land in different
                ' categories, and so give different majortypestring values.
                Case "finishvariance"
                    FormWizardChartTypes.CBMinorType.Text = "Finish Variance"
                    FormWizardChartTypes.CBMajorType.Text = "Gantt"

                Case "finishvariance2"
                    FormWizardChartTypes.CBMinorType.Text = "Finish Variance 2"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"

                Case "remainingduration"
                    FormWizardChartTypes.CBMinorType.Text = "Remaining Duration"
                    FormWizardChartTypes.CBMajorType.Text = "Stoplight"

                Case "roadmapwithindicators"
                    FormWizardChartTypes.CBMinorType.Text = "Roadmap With Indicators"
                    FormWizardChartTypes.CBMajorType.Text = "Stoplight"

                Case "stoplightindicators"
                    FormWizardChartTypes.CBMinorType.Text = "Stoplight Indicators"
                    FormWizardChartTypes.CBMajorType.Text = "Stoplight"

                Case "stoplightvariety"
                    FormWizardChartTypes.CBMinorType.Text = "Stoplight Variety"
                    FormWizardChartTypes.CBMajorType.Text = "Stoplight"

                Case "stoplightusinganumberfield"
                    FormWizardChartTypes.CBMinorType.Text = "Stoplight Using a Number Field"
                    FormWizardChartTypes.CBMajorType.Text = "Stoplight"

                Case "variancestoplights"
                    FormWizardChartTypes.CBMinorType.Text = "Variance Stoplights"
                    FormWizardChartTypes.CBMajorType.Text = "Stoplight"

                Case "variancestoplights2"
                    FormWizardChartTypes.CBMinorType.Text = "Variance Stoplights 2"
                    FormWizardChartTypes.CBMajorType.Text = "Stoplight"

                ' "slipchart" returns to the Status category after the Stoplight block.
                Case "slipchart"
                    FormWizardChartTypes.CBMinorType.Text = "Slip Chart"
                    FormWizardChartTypes.CBMajorType.Text = "Status"

                ' Presentation keys start here, with Legacy entries such as
                ' "compactsequentialtasks" and "compactgantt" mixed in.
                Case "presentationtimeline"
                    FormWizardChartTypes.CBMinorType.Text = "Presentation Timeline"
                    FormWizardChartTypes.CBMajorType.Text = "Presentation"

                ' The hyphen is part of the key. Only an exact "presentationtimeline-angledtext"
                ' reaches this Case, not the plain "presentationtimeline" above.
                Case "presentationtimeline-angledtext"
                    FormWizardChartTypes.CBMinorType.Text = "Presentation Timeline-Angled Text"
                    FormWizardChartTypes.CBMajorType.Text = "Presentation"

                Case "scatterchart"
                    FormWizardChartTypes.CBMinorType.Text = "Scatter Chart"
                    FormWizardChartTypes.CBMajorType.Text = "Presentation"

                Case "compactsequentialtasks"
                    FormWizardChartTypes.CBMinorType.Text = "Compact Sequential Tasks"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"

                Case "spacesaver"
                    FormWizardChartTypes.CBMinorType.Text = "Space Saver"
                    FormWizardChartTypes.CBMajorType.Text = "Presentation"

                Case "compactgantt"
                    FormWizardChartTypes.CBMinorType.Text = "Compact Gantt"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"

                Case "toplevelwithcostpluswork"
                    FormWizardChartTypes.CBMinorType.Text = "Top Level With Cost Plus Work"
                    FormWizardChartTypes.CBMajorType.Text = "Presentation"

                Case "costsummarywithgraph"
                    FormWizardChartTypes.CBMinorType.Text = "Cost Summary With Graph"
                    FormWizardChartTypes.CBMajorType.Text = "Presentation"

                Case "condensedfinishdates"
                    FormWizardChartTypes.CBMinorType.Text = "Condensed Finish Dates"
                    FormWizardChartTypes.CBMajorType.Text = "Legacy"

                Case "combination"
                    FormWizardChartTypes.CBMinorType.Text = "Combination"
                    FormWizardChartTypes.CBMajorType.Text = "Presentation"


            End Select
            ' majortypestring is rebuilt from the major box's current text rather than from a
            ' literal in each Case. That way the custom path and unmatched keys are handled by the
            ' same line. For example, key "earnedvaluedashboard" puts "Dashboard" in the box, and
            ' majortypestring becomes FixedUpText("Dashboard"). Moving this line above the Select
            ' Case would derive it from the old text instead.
            majortypestring = FixedUpText(FormWizardChartTypes.CBMajorType.Text)
            ' Called last, after both combo boxes and majortypestring have been set for this
            ' template. Any of that state it reads is therefore already current. An exception
            ' thrown inside it is caught by the handler below.
            Setsubcolumnsettings()

        Catch ex As Exception
            ' Any exception in the Try block lands here, including one from Setsubcolumnsettings.
            ' Nothing is rethrown, so the caller carries on. The boxes may be left half set, for
            ' example with a new minor title but the old major category, and majortypestring may
            ' not have been refreshed.
            templatestring = "E1"  'Error tracking number
            ' Passes the error code and this routine's name to the shared logger. The sub then
            ' returns normally to its caller.
            Logerrormessage(templatestring, "setcomboboxes")
        End Try


    End Sub

End Module

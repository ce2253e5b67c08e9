' Builds a chart in the late-bound ObjMilestones object from an MS Project project. It applies
' standard options and, outside custom templates, sets up the columns and an optional stoplight
' column. It then picks a rendering routine from the symbology type. After the tasks are written,
' it runs the shared post-processing steps in a fixed order, calls closeproject, and then either
' hands off to PowerPoint through CleanupAndEnd or maximizes the schedule window. Most settings
' travel through public fields of MPCWizMain rather than through parameters.
Imports System.Math, System.Windows.Forms
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.Office.Interop.Excel

Partial Public Module MPCMain


    ''' <summary>
    ''' ObjMilestones is typed Object, so every dotted call inside the With block is late-bound. A
    ''' misspelt member name therefore fails only when that line actually runs.
    ''' </summary>
    Public Sub MakeWizardChart(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)
        Dim icount As Integer
        MPCWizMain.FNname = "MakeWizardChart"
        MPCWizFns.Logthis("1", "MakeWizardChart", ObjMilestones)

        With ObjMilestones
            MPCWizMain.WizardSymbologyType = MPCWizFns.FixedUpText(MPCWizMain.WizardSymbologyType)

            MPCWizFns.Logthis("1.1", "MakeWizardChart", ObjMilestones)

            ' Standard options are applied before any rendering. The scatter chart branch applies
            ' them a second time just before it writes its tasks.
            Call MPCAltezo.Standardopts2(ObjProject, ObjMilestones)
            MPCWizFns.Logthis("1.2", "MakeWizardChart", ObjMilestones)

            ' Column and stoplight setup runs only when neither the custom construct template flag
            ' nor the "customtemplate" mode is active.
            If MPCWizMain.BUsingCustomConstructTemplate = False Then
                If Not MPCWizMain.WhichMain = "customtemplate" Then
                    Call MPCAltezo.SetUpColumns(ObjProject, ObjMilestones)
                    MPCWizFns.Logthis("1.3", "MakeWizardChart", ObjMilestones)

                    ' The default of "none" means a missing registry entry skips the stoplight
                    ' column.
                    MPCWizMain.Stoplighttype = MPCWizFns.FixedUpText(MPCWizMain.Getregistrysetting("Stoplighttype", "none"))
                    MPCWizFns.Logthis("1.4", "MakeWizardChart stoplighttype: " & MPCWizMain.Stoplighttype, ObjMilestones)

                    If MPCWizMain.Stoplighttype <> "none" Then
                        MPCWizFns.Logthis("call addstoplightcolumn", "MakeWizardChart", ObjMilestones)
                        MPCAltezo.AddAStoplightColumn(ObjProject, ObjMilestones)
                    End If
                    MPCWizFns.Logthis("WizardSymbologyType: " & MPCWizMain.WizardSymbologyType, "MakeWizardChart", ObjMilestones)
                End If
            End If

            If Not MPCWizMain.WhichMain = "customtemplate" Then
                ' If no setting is stored, the chart falls back to "ganttbars-current", which is
                ' the only branch that sets iShowBaseline to 0.
                MPCWizMain.WizardSymbologyType = MPCWizMain.Getregistrysetting("WizardSymbologyType", "ganttbars-current")
            End If

            ' Most cases accept both a prefixed and a bare spelling, so "spacesaver" and
            ' "ganttbars-spacesaver" reach the same branch. Any unmatched value goes to Case Else,
            ' which renders like "ganttbars-currentandbaseline".
            Select Case MPCWizMain.WizardSymbologyType
                Case Is = "ganttbars-current"
                    MPCWizMain.iShowBaseline = 0
                    '  temporary for testing
                    Call MPCMain.FixUpOptionalSymbology(ObjProject, ObjMilestones)
                    Call MPCTasks.PutOutTasks(ObjProject, ObjMilestones)
                Case Is = "ganttbars-currentandbaseline"
                    MPCWizMain.iShowBaseline = 1
                    '  temporary for testing
                    Call MPCMain.FixUpOptionalSymbology(ObjProject, ObjMilestones)
                    Call MPCTasks.PutOutTasks(ObjProject, ObjMilestones)
                Case Is = "ganttbars-customsymbology2"
                    MPCWizMain.iShowBaseline = 1
                    '  temporary for testing
                    Call MPCMain.FixUpOptionalSymbology(ObjProject, ObjMilestones)
                    Call MPCTasks.PutOutTasks(ObjProject, ObjMilestones)
                ' This branch skips FixUpOptionalSymbology and builds the legend only after
                ' PutOutTasks, so the legend is made after the task output.
                Case Is = "ganttbars-customsymbology"
                    MPCWizMain.iShowBaseline = 1
                    Call MPCTasks.PutOutTasks(ObjProject, ObjMilestones)
                    Call MPCTasks.Buildlegendforcustomsymbology(ObjMilestones)
                Case Is = "ganttbars-compactsequential", "compactsequential"
                    ' The same pale fill color is set on horizontal connector 1 both before and
                    ' after the compact sequential output.
                    Call .settoolboxHorizontalConnectorProperty(1, "fillcolor", RGB(255, 255, 213))
                    Call MPCSummaryGraphs.PutOutTasksCompactSequential(ObjProject, ObjMilestones)
                    Call .settoolboxHorizontalConnectorProperty(1, "fillcolor", RGB(255, 255, 213))
                Case Is = "ganttbars-spacesaver", "spacesaver"
                    Call MPCSummaryGraphs.PutOutTasksSpaceSaver(ObjProject, ObjMilestones)
                    ' Fill-to-status for connectors and symbols is switched off only after the
                    ' space saver output has been written.
                    Call .setconnectorfilltostatus("off")
                    Call .setsymbolfilltostatus("off")
                Case Is = "milestones-scatterchart", "scatterchart"
                    Call MPCAltezo.Standardopts2(ObjProject, ObjMilestones)
                    Call MPCSummaryGraphs.PutOutTasksScatter(ObjProject, ObjMilestones)

                    Call .setconnectorfilltostatus("off")
                    Call .setsymbolfilltostatus("off")
                Case Is = "milestones-condensedfinishdates", "condensedfinishdates"

                    ' In custom template mode, toolbox symbol 2 becomes a type 41 text box and the
                    ' global symbol size drops to 0.65. Its fill is set to blue again after
                    ' CondensedFinishDates runs.
                    If MPCWizMain.WhichMain = "customtemplate" Then
                        Call .settoolboxsymbolproperty(2, "Type", 41) 'text box
                        Call .settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 0)) 'text box
                        Call .settoolboxsymbolproperty(2, "OutlineColor", RGB(0, 0, 0)) 'text box
                        Call .setglobalsymbolsize(0.65)
                        Call .settoolboxsymbolproperty(2, "Type", 41) 'text box
                        Call .settoolboxsymbolproperty(2, "OutlineColor", RGB(0, 0, 0)) 'text box
                        Call .settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 255))
                    End If
                    Call MPCSummaryGraphs.CondensedFinishDates(ObjProject, ObjMilestones)
                    If MPCWizMain.WhichMain = "customtemplate" Then
                        Call .settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 255))
                    End If
                Case Is = "milestones-finishdatesscattered", "finishdatesscattered"
                    MPCWizMain.icriticaltasksRed = 0
                    MPCWizMain.iShowLegend = 0
                    MPCSummaryGraphs.mScatterStatusCoded = False
                    Call MPCSummaryGraphs.PutOutTasksFinishDatesScattered(ObjProject, ObjMilestones)
                Case Is = "milestones-finishdates", "finishdates"
                    Call .setconnectorfilltostatus("off")
                    Call .setsymbolfilltostatus("off")
                    Call MPCMilestoneGraphs.Finishdates(ObjProject, ObjMilestones)


                ' The string joined across the line break reads
                ' "finishdatesrolleduptosummarylevel", so three spellings share this branch.
                Case Is = "milestones-finishdatesrolledup", "milestones-finishdatesrolleduptosummarylevel", "finishdatesrolled" & _
      "uptosummarylevel"
                    If MPCWizMain.WhichMain <> "customtemplate" Then
                        Call .setsymbolfilltostatus("off")
                    End If
                    If MPCWizMain.WhichMain <> "customtemplate" Then
                        Call .setconnectorfilltostatus("off")
                    End If
                    MPCWizMain.iAddProjectSummaryBars = 1
                    If MPCWizMain.WhichMain = "customtemplate" Then
                        ' In custom template mode, symbols 1 and 2 get date position 13, symbol 4
                        ' becomes a type 48 summary bar and dependency automation is turned off.
                        ' The global symbol size is reset to 1.0 after output.
                        Call .settoolboxsymbolproperty(1, "DatePosition", 13)
                        Call .settoolboxsymbolproperty(2, "DatePosition", 13)
                        MPCWizMain.bSummary = True
                        Call .settoolboxsymbolproperty(4, "Type", 48) 'summary bar
                        Call .setautomationdependencymode("off")
                    End If
                    Call .setsummarybardisplay(2)
                    Call MPCMilestoneGraphs.Finishdates(ObjProject, ObjMilestones)
                    Call .setsummarybardisplay(2)
                    If MPCWizMain.WhichMain = "customtemplate" Then
                        Call .setglobalsymbolsize(1.0#)
                    End If
                Case Is = "milestones-finishandbaseline", "finishandbaseline"
                    Call .setconnectorfilltostatus("off")
                    Call .setsymbolfilltostatus("off")
                    If MPCWizMain.WhichMain = "customtemplate" Then
                        Call MPCAltezo.SetToolBoxSymbolTextTransparent(ObjProject, ObjMilestones)
                    End If

                    Call MPCMilestoneGraphs.TasksBaselinemilestones(ObjProject, ObjMilestones)
                Case Is = "summary-presentationtimeline"
                    Call MPCSummaryGraphs.PutOutTasksPresentationTimeline(ObjProject, ObjMilestones)
                Case Else
                    '  temporary for testing
                    MPCWizMain.iShowBaseline = 1
                    Call MPCMain.FixUpOptionalSymbology(ObjProject, ObjMilestones)
                    Call MPCTasks.PutOutTasks(ObjProject, ObjMilestones)

            End Select

            ' The no-task check and the start and end date setting both run after rendering, so
            ' they see what the chosen branch wrote.
            Call Checkfornotasks(ObjProject, ObjMilestones)
            Call MPCAltezo.SetTheStartAndEndDatesAfterMakingSchedule(ObjProject, ObjMilestones)

            Call .setcurrentpage(1)

            ' Only columns 1 to 20 are scanned for the "name" tag. If its indent amount parses to
            ' zero, for example "0" giving 0.0, the indent is set to 0.1; a value such as "0.25"
            ' is left as it is.
            For icount = 1 To 20
                If .getcolumnproperty(icount, "columntag") = "name" Then
                    Dim sIndentAmount As String
                    sIndentAmount = .getcolumnproperty(icount, "Indentamount")
                    dblIndentAmount = MPCWizMain.Smartstringtodouble(sIndentAmount)
                    If dblIndentAmount = 0 Then
                        .setcolumnproperty(icount, "Indent", 0.1)
                    End If
                End If
            Next icount
            If MPCWizMain.BUsingCustomConstructTemplate = False Then
                ' New date headings are applied only when no custom construct template is in use
                ' and setdateheadings is 1.
                If MPCWizMain.setdateheadings = 1 Then

                    Call SetDateHeadingsNew(ObjProject, ObjMilestones)
                End If
            End If

            If MPCWizMain.WhichMain = "customtemplate" Then
                If MPCWizMain.iAddProjectSummaryBars = 0 Then
                    Call .SetSummaryBarDisplay(2)
                Else
                    Call .SetSummaryBarDisplay(0)
                End If

                ' Only outline levels 1 to 19 roll up task lines. For example, 3 rolls up to level
                ' 3, while 0 or 20 leaves every line as it is.
                If MPCWizMain.useroutlinelevel > 0 And MPCWizMain.useroutlinelevel < 20 Then
                    Call .RollUpTaskLines(MPCWizMain.useroutlinelevel)
                End If
            End If

            ' Value sets are written after any roll-up, so they are placed against the rows that
            ' remain visible.
            Call MPCDataGraphs.PutOutValueSets(ObjProject, ObjMilestones)

            If MPCWizMain.WhichMain = "customtemplate" Then
                ' In custom template mode, links are shown only when CustomTaskLinksShown is
                ' exactly 1; any other value hides them.
                If MPCWizMain.CustomTaskLinksShown = 1 Then
                    Call .SetShowLinks("on")
                Else
                    Call .SetShowLinks("off")
                End If
            End If

            ' Row autosizing runs only when best fit is chosen. It passes 1 when rows are to be
            ' reduced and 0 otherwise.
            If MPCWizMain.iSetBestFit = 1 Then
                '  don't set best fit if pptaddin
                If MPCWizMain.iReduceRows = 1 Then
                    Call .autosizerows(1)
                Else
                    Call .autosizerows(0)
                End If
            End If
            Call MPCAltezo.ApplyVerticalGridlinesIfChosen(ObjMilestones)
            Call MPCAltezo.ApplyCriticalRowLook(ObjMilestones)
            Call MPCAltezo.ApplyLineColors(ObjMilestones)

            ' Appending "" turns a Nothing value into an empty string before FixedUpText is
            ' called. The two identical checks each guard their own step.
            If MPCWizFns.FixedUpText(MPCWizMain.WizardSymbologyType & "") = "milestones-finishdatesscattered" Then
                Call MPCSummaryGraphs.ApplyScatterDateRange(ObjMilestones)
            End If
            If MPCWizFns.FixedUpText(MPCWizMain.WizardSymbologyType & "") = "milestones-finishdatesscattered" Then
                Call MPCCodedFunctions.ApplyFinishDateSpread(ObjMilestones)
            End If
            Call MPCAltezo.ApplyMagnifiedRange(ObjMilestones)
            ' Tags are saved before the baseline color theme is deleted and before the final
            ' refresh.
            Call MPCAltezo.SaveScheduleTags(ObjMilestones)
            Call MPCAltezo.DeleteBaselineColorTheme(ObjMilestones)
            Call MPCAltezo.Refreshmilestones(ObjProject, ObjMilestones)

            ' closeproject is called before the status form and status message report completion.
            Call MPCWizFns2.closeproject()

            Call CommonFunctions.Refreshstatusform("Import Complete", ObjMilestones)

            Call .setstatusmessage("Import Complete")

            Call .KeepScheduleOpen()
            Call MPCInterfaceLog.LogImportSummary(ObjProject, ObjMilestones)

            ' The setting is lowercased before the comparison, so "Yes" also counts. With no
            ' stored setting the default "no" keeps the non-PowerPoint path.
            If LCase(MPCWizMain.Getregistrysetting("PowerPoint", "no")) = "yes" Then
                ' The task count appears in the message only when it is above zero.
                If MPCWizMain.NTotalTasksImported > 0 Then
                    MPCWizFns.Logthis2("Import Complete. " & CStr(MPCWizMain.NTotalTasksImported) & " tasks imported.  Copying results to PowerPoint", ObjMilestones)
                Else
                    MPCWizFns.Logthis2("Import Complete.  Copying results to PowerPoint", ObjMilestones)
                End If
                MPCWizFns.Logthis2(" -------------------------------------------", ObjMilestones)
                MPCWizFns.Logthis2(" ", ObjMilestones)

                ' The PowerPoint flag is set before CleanupAndEnd runs.
                bProjectToPowerPoint = True
                MPCWizMain.CleanupAndEnd(ObjProject, ObjMilestones)
            Else
                If MPCWizMain.NTotalTasksImported > 0 Then
                    MPCWizFns.Logthis2("Import Complete. " & CStr(MPCWizMain.NTotalTasksImported) & " tasks imported.", ObjMilestones)
                Else
                    MPCWizFns.Logthis2("Import Complete", ObjMilestones)
                End If
                MPCWizFns.Logthis2(" -------------------------------------------", ObjMilestones)
                MPCWizFns.Logthis2(" ", ObjMilestones)
                ' Only the non-PowerPoint path maximizes the window and sets DependencyMode to 0.
                Call .maximizewindow()
                Call .setmiscproperty("DependencyMode", 0)

            End If

        End With
    End Sub


End Module

Partial Public Module MPCMainXml

   Public Sub MakeWizardChartXml(ByVal ObjMilestones)      ' object is screenapp or drawingobj
      '======================================================================
      'Purpose: Make (and show) the symbology requested by the user.
      '======================================================================
      Dim i As Integer

      FNname = "MakeWizardChart"

      Logthis("1", FNname, ObjMilestones)

      With ObjMilestones

         ' The Select Case below and the checks near the end compare against fixed lowercase
         ' strings, so the symbology type is normalised once here before any of them run.
         WizardSymbologyType = FixedUpText(WizardSymbologyType)

         StandardOpts2Xml(ObjMilestones)     ' to set up the start and end dates
         If WhichMain <> "customtemplate" Then
            SetUpColumns(Nothing, ObjMilestones)   'the user may have changed the column layout   ' it may not be XML
            If ganttaddstoplightcolumn = 1 Then
               AddAStoplightColumnXml(ObjMilestones)
            End If
         End If

         Select Case WizardSymbologyType
            Case "ganttbars-current", "ganttbars-currentandbaseline", "ganttbars-customsymbology2", "ganttbars-customsymbology"
               If WizardSymbologyType = "ganttbars-current" Then
                  iShowBaseline = 0
                  FixUpOptionalSymbology(Nothing, ObjMilestones)  'make the graph look as it should
                  PutOutTasksXML(ObjMilestones)
               ElseIf WizardSymbologyType = "ganttbars-currentandbaseline" Then
                  iShowBaseline = 1
                  FixUpOptionalSymbology(Nothing, ObjMilestones)  'make the graph look as it should
                  PutOutTasksXML(ObjMilestones)
               ElseIf WizardSymbologyType = "ganttbars-customsymbology2" Then
                  iShowBaseline = 1
                  FixUpOptionalSymbology(Nothing, ObjMilestones)  'make the graph look as it should
                  PutOutTasksXML(ObjMilestones)
               Else  '      <--- This is the standard code that runs for the custom gantt bar template
                  iShowBaseline = 1
                  PutOutTasksXML(ObjMilestones)
                  Buildlegendforcustomsymbology(ObjMilestones)
               End If

            Case "milestones-finishdatesscattered", "finishdatesscattered"
               ' Scattered finish dates are shown with no red critical tasks, no legend and no
               ' status coding.
               icriticaltasksRed = 0
               iShowLegend = 0
               mScatterStatusCoded = False
               FinishDatesScatteredXml(ObjMilestones)
            Case "milestones-finishdates", "finishdates"
               ' Plain finish dates never fill connectors or symbols by status.
               ObjMilestones.setconnectorfilltostatus("off")
               ObjMilestones.setsymbolfilltostatus("off")
               Finishdatesxml(ObjMilestones)

            Case "milestones-finishdatesrolledup", "milestones-finishdatesrolleduptosummarylevel", "finishdatesrolleduptosummarylevel"
               If WhichMain <> "customtemplate" Then ObjMilestones.setsymbolfilltostatus("off")
               If WhichMain <> "customtemplate" Then ObjMilestones.setconnectorfilltostatus("off")
               ' For the custom template this flag later makes the summary bar display 0,
               ' overriding the value 2 set below.
               iAddProjectSummaryBars = 1
               ' Only the custom template sets symbols 1, 2 and 4 and turns dependency mode off.
               If WhichMain = "customtemplate" Then        'this just adds symbols automatically
                  ObjMilestones.settoolboxsymbolproperty(1, "DatePosition", 13)
                  ObjMilestones.settoolboxsymbolproperty(2, "DatePosition", 13)
                  bSummary = True
                  ObjMilestones.settoolboxsymbolproperty(4, "Type", 48)
                  ObjMilestones.setautomationdependencymode("off")
               End If
               ObjMilestones.setsummarybardisplay(2)        'Data date
               Finishdatesxml(ObjMilestones)
               ' Set again after Finishdatesxml, so the display is 2 whatever that call leaves
               ' behind.
               ObjMilestones.setsummarybardisplay(2)

               If WhichMain = "customtemplate" Then
                  ObjMilestones.setglobalsymbolsize(1.0)  ' Bigger is better.  Looks better to start with
               End If
         End Select

         Checkfornotasks(Nothing, ObjMilestones)

         SetTheStartAndEndDatesAfterMakingScheduleXml(ObjMilestones)

         ' special:
         ObjMilestones.setcurrentpage(1)
         ' Scans the same 20 columns that SetStandardOptionsXml enables with use20columns.
         i = 1
         While i <= 20
            If IsNameField(ObjMilestones.getcolumnproperty(i, "columntag")) Then
               dblIndentAmount = Smartstringtodouble(ObjMilestones.getcolumnproperty(i, "Indentamount"))
               ' A name column with zero indent gets an indent of 0.1.
               If dblIndentAmount = 0 Then
                  ' added (for older templates).
                  ObjMilestones.setcolumnproperty(i, "Indent", 0.1)
               End If
            End If
            i = i + 1
         End While

         If BUsingCustomConstructTemplate = False Then
            If setdateheadings = 1 Then SetDateHeadingsNewXml(ObjMilestones)
         End If

         If WhichMain = "customtemplate" Then
            If iAddProjectSummaryBars = 0 Then
               ObjMilestones.SetSummaryBarDisplay(2)
            Else
               ObjMilestones.SetSummaryBarDisplay(0)
            End If

            ' Only levels 1 to 19 are rolled up, and this waits until all the setup above has run.
            If useroutlinelevel > 0 And useroutlinelevel < 20 Then  'it was set in xml rules.   Put this here in case some setup code moves it around and it has to wait until this point to be done
               ObjMilestones.RollUpTaskLines(useroutlinelevel)
            End If
         End If

         ' An XML file writes value sets only when it is P6 XML, so plain XML writes none.
         If bIsFileXML = True Then
            If bIsFileP6XML Then PutOutValueSetsP6(ObjMilestones)
         Else
            PutOutValueSets(Nothing, ObjMilestones)
         End If

         If WhichMain = "customtemplate" Then
            If CustomTaskLinksShown = 1 Then ObjMilestones.SetShowLinks("on") Else ObjMilestones.SetShowLinks("off")
         End If

         If iSetBestFit = 1 Then
            ' Runs only under best fit. The argument is 1 when rows are to be reduced and 0
            ' otherwise.
            If iReduceRows = 1 Then
               ObjMilestones.autosizerows(1)
            Else
               ObjMilestones.autosizerows(0)
            End If
         End If

         ApplyVerticalGridlinesIfChosen(ObjMilestones)
         ApplyCriticalRowLook(ObjMilestones)
         ApplyLineColors(ObjMilestones)

         ' The date range and the spread apply only to the scattered finish-date type.
         If FixedUpText(WizardSymbologyType & "") = "milestones-finishdatesscattered" Then ApplyScatterDateRange(ObjMilestones)
         If FixedUpText(WizardSymbologyType & "") = "milestones-finishdatesscattered" Then ApplyFinishDateSpread(ObjMilestones)

         ApplyMagnifiedRange(ObjMilestones)

         SaveScheduleTags(ObjMilestones)     ' this normally writes to the schedule to save X_minutes info.

         DeleteBaselineColorTheme(ObjMilestones)

         Refreshmilestones(Nothing, ObjMilestones)

         closeproject()

         Refreshstatusform("Import Complete", ObjMilestones)
         LogImportSummary(Nothing, ObjMilestones)

         ObjMilestones.KeepScheduleOpen()
         ' In MilestonesPC, the .VBA file will try to write both to Powerpoint and also to MS Project.  It needs to do one or the other.
         If LCase(Getregistrysetting("PowerPoint", "no")) = "yes" Then
            ' We have to promote this, so the .vba file knows what to do.
            If NTotalTasksImported > 0 Then Logthis2("Import Complete. " & NTotalTasksImported & " tasks imported.  Copying results to PowerPoint", ObjMilestones) Else Logthis2("Import Complete.  Copying results to PowerPoint", ObjMilestones)
            Logthis2(" -------------------------------------------", ObjMilestones)
            Logthis2(" ", ObjMilestones)
            ' On the PowerPoint path the window is not maximised and DependencyMode is left as it
            ' is.
            bProjectToPowerPoint = True
            ' Callers read XmlBuildResult to learn which way the build ended.
            XmlBuildResult = XmlBuildOutcome.CompletedToPowerPoint
         Else
            If NTotalTasksImported > 0 Then Logthis2("Import Complete. " & NTotalTasksImported & " tasks imported.", ObjMilestones) Else Logthis2("Import Complete", ObjMilestones)
            Logthis2(" -------------------------------------------", ObjMilestones)
            Logthis2(" ", ObjMilestones)
            ObjMilestones.maximizewindow
            ObjMilestones.setmiscproperty("DependencyMode", 0)
            XmlBuildResult = XmlBuildOutcome.Completed
         End If

      End With

   End Sub


   Public Sub SetStandardOptionsXml(ByVal ObjMilestones)      ' This shouldn't be called for an MPP file

      'used to have the project starting date, date heading style, calendar, dates to show, etc. but now has just the basics.
      Dim j As Integer

      FNname = "SetStandardOptions"

      Logthis("1", FNname, ObjMilestones)

      ' Any exception is logged as E1 and the remaining steps are skipped, with no rethrow.
      Try

         With ObjMilestones

            ObjMilestones.SetShowLinks("Off")

            currentrow = 0
            currentpage = 1                   ' the main project page, with links drawn

            If ptemplatename = "codedsymbolsandbars" Or ptemplatename = "codedoutlined" Or ptemplatename = "codedsymbolsandbars2" Then
               ' The coded templates skip calendar and date setup when a custom coded template is
               ' in use.
               If IusingCustomCodedTemplate <> 1 Then
                  Setupcalendar(Nothing, ObjMilestones, WhichMain)
                  SetTheStartAndEndDates(ObjMilestones)
               End If
            Else
               Setupcalendar(Nothing, ObjMilestones, WhichMain)   ' the calendar is already set up. questionable.
               SetTheStartAndEndDates(ObjMilestones)
            End If

            .use20columns()

            numberofrows = SmartStringToInt(.milesxmlgetnumberoftasks, 10)

            currentpage = 1

            ' The legend height is zeroed only in the wizard, and only when the legend is off.
            If WhichMain = "wizard" Then
               If iShowLegend = 0 Then .SetLegendHeight(0.0)
               PutOutTitle(Nothing, ObjMilestones)
               bRefreshable = True
               .SetHideBaselineSummaryBar("Off")  ' unless we take it away
            End If

            If WhichMain = "customtemplate" Then
               ' The custom template clears the y range, increment and high values on data graphs
               ' 1 to 3.
               For j = 1 To 3
                  .setdatagraphproperty(j, "lowy", 0)
                  .setdatagraphproperty(j, "incy", 0)
                  .setdatagraphproperty(j, "highy", 0)
               Next j
            End If


         End With

      Catch ex As Exception
         Logerrormessage("E1", "SetStandardOptions")
      End Try

   End Sub

End Module

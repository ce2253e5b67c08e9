' Builds a chart in the schedule object passed to MakeMPchart from a project file read as P6 XML
' or as other XML, working through module-level state that the called routines share. MakeMPchart
' first resets that state and reads registry settings. It then orders the project date range,
' prepares the schedule and reads the file. Next it picks a template by name and sets the flags
' that the task-output routines read, which must happen before each output call. Last, it applies
' the shared finishing steps and records the outcome in XmlBuildResult. The cancel, DCMA and
' wizard paths leave early, skip the finishing steps and leave XmlBuildResult at None.
Partial Public Module MPCMainXml

  ''' <summary>
  ''' ObjMilestones is typed Object, so every call on it is resolved at run time. Any method name
  ''' the schedule does not expose fails only when that line runs.
  ''' </summary>
  Public Sub MakeMPchart(ByVal ObjMilestones As Object)
    ' Only the completed, aborted and unsupported paths change this value later. The exits through
    ' exitsubxml and the DCMA return leave it at None.
    XmlBuildResult = XmlBuildOutcome.None
    CommonMilesObject = ObjMilestones
    ' Stays True only until a template case clears it. The basicgantt3 to basicgantt8 cases
    ' (except basicgantt) set it to Nothing before their output.
    bSetFontandSymbolSize = True

    ' Cleared at the start so a cancel left over from an earlier run cannot stop this build. It is
    ' tested right after the file has been read.
    bcanceltasks = False

    Dim percentagesize As Double
    Dim JJ As Integer
    Dim QQ As Integer
    Dim RR As Integer

    ' A failure while preparing the status form is ignored, so the form is still shown on the next
    ' line.
    Try
      formstatusformx.PrepareForBuild()
    Catch ex As Exception
    End Try
    formstatusformx.Show()
    FNname = "MakeMPchart"
    Logthis("1", "MakeMPchart", ObjMilestones)

    ' The earned value graph settings are loaded only for XML input. The P6 flag is passed so the
    ' loader can tell the two file kinds apart.
    If bIsFileXML Then
      MPCEarnedValueGraphs.LoadDllRegistrySettings(bIsFileP6XML)
    End If
    Makenicknamestringfortag()
    bAppendingTasksDuringRefresh = False

    bCycleColors = False

    ' Reset so the closing log line counts only the tasks imported by this run. When the count is
    ' still 0 at the end, that line omits the count.
    NTotalTasksImported = 0
    Dim callingclass As Object
    ' callingclass refers to the same object as ObjMilestones. Calls through either name act on
    ' the one schedule.
    callingclass = ObjMilestones
    ' When nothing in between changes it, this makes the finishing steps call sortsymbols(0) once
    ' all the tasks are placed.
    bNeedToSortSymbols = True

    FNname = "MakeMPChart"
    StartSymbolNoteField = Getregistrysetting("StartSymbolNote", "none")
    FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "none")
    ' Lower-cased so the later comparisons against "wizard", "builtin" and "customtemplate" match
    ' however the setting was stored. The default is "wizard".
    WhichMain = LCase$(Getregistrysetting("whichmain", "wizard"))

    ' The setting is normalised through FixedUpText before Setcommonuniqueid receives it, with
    ' "uniqueid" used when the registry has no value.
    projectrefreshvariable = FixedUpText(Getregistrysetting("projectrefreshvariable", "uniqueid"))
    Setcommonuniqueid(projectrefreshvariable)

    ' Puts the start first when the two dates arrive reversed. Example: a start 9 days after the
    ' finish gives DateDiff -9, so the dates are swapped. Equal dates give 0 and are left alone.
    If SmarterC1INT(DateDiff("d", ProjectStartDate, ProjectFinishDate)) < 0 Then
      Dim thetemp As Date
      thetemp = ProjectStartDate
      ProjectStartDate = ProjectFinishDate
      ProjectFinishDate = thetemp
    End If

    ' The page range and the overall range both start as the ordered project range before any
    ' tasks are placed.
    pageearliestday = ProjectStartDate
    pagelatestday = ProjectFinishDate
    earliestday = ProjectStartDate
    latestday = ProjectFinishDate
    ' Runs while bSetFontandSymbolSize is still True, before any template case can clear it.
    Setfontandsymbolsizes(Nothing, ObjMilestones)
    callingclass.refresh()
    ' If resetting the escape key or the current date throws, the user sees the message, the
    ' schedule is cleaned up, bcanceltasks is set and the result becomes Aborted. The method then
    ' returns without building the chart.
    Try
      callingclass.resetescapekey()
      SetTheCurrentDate("reset", ObjMilestones)
    Catch ex As Exception
      DoStandardMessageBox("There has been an error in the wizard.  An error can be generated if Milestones Professional is closed while the wizard is running.  It can also be generated if a schedule in Milestones Professional is closed while the wizard is running")
      CleanupAndEnd(Nothing, ObjMilestones)
      bcanceltasks = True
      XmlBuildResult = XmlBuildOutcome.Aborted
      Return
    End Try
    ' The logarithmic view is saved and turned off for the build. It is turned back on near the
    ' end only when it was 1. Any other value is left as it was.
    iLogView = callingclass.GetLogarithmicView()
    If iLogView = 1 Then
      callingclass.setlogarithmicview(0)
    End If
    ' These are defaults that template cases may override. iShowBaseline 1 shows the baseline,
    ' DontDoLinks 0 keeps links, and setdateheadings 1 lets the finishing steps call
    ' SetDateHeadingsNewXml.
    iShowBaseline = 1
    DontDoLinks = 0
    setdateheadings = 1
    GetCustomTaskLinksShown(ObjMilestones)
    callingclass.maximizewindow()

    ' A P6 file whose normalised template name starts with "dcma" (InStr returns 1) gets only the
    ' scorecard. The method returns before the file is read, skips every finishing step and leaves
    ' XmlBuildResult at None.
    If bIsFileP6XML AndAlso InStr(FixedUpText(ptemplatename), "dcma") = 1 Then
      BuildP6DcmaScorecard(ObjMilestones)
      Return
    End If

    ' Only one reader runs. P6 files go to P6ReadIntoArrays and other XML goes to Xmlreadfile, and
    ' the task-output routines below then draw on what was read.
    If bIsFileP6XML Then
      P6ReadIntoArrays(ObjMilestones)
    Else
      Xmlreadfile(ObjMilestones)
    End If
    ' bcanceltasks may come from the file read. When it is set, nothing is imported and the
    ' method ends.
    If bcanceltasks Then
      GoTo exitsubxml
    End If

    ObjMilestones.AddLogEntry("Importing from XML using template: " + ptemplatename)

    ' These two schedule properties are set only when no custom construct template is in use.
    ' Otherwise the values the template carries are kept.
    If BUsingCustomConstructTemplate = False Then
      ObjMilestones.setmiscproperty("HighlightSymbolsWithNotes", 0)
      ObjMilestones.setmiscproperty("HideTimeInSmartCols", 1)
    End If
    ' Keeps the outline level in 1 to 20. Example: 0 or 25 becomes 20. The later roll-up checks
    ' need a value above 0 and below 20, so 20 means no roll-up.
    If useroutlinelevel < 1 Or useroutlinelevel > 20 Then
      useroutlinelevel = 20
    End If

    ' -1 means no stoplight column. Only the projectstatusreport1 case (13 and 14) and the
    ' topleveltasks case (11 and 12) assign real columns.
    ScheduleStopLightColumn = -1
    CostStoplightcolumn = -1
    bnotesok = True

    ' This branch handles the standard mains. It sets a minimum page width and, when
    ' outlineshading is 2, makes the same gridline and shade call with first argument 0, 1 and 2.
    If WhichMain <> "customtemplate" And BUsingCustomConstructTemplate = False Then
      Setminpagewidth(ObjMilestones)
      If outlineshading = 2 Then
        ObjMilestones.setschedulegridlinesandshades(0, -1, 0, -1, 0, 0, 0)
        ObjMilestones.setschedulegridlinesandshades(1, -1, 0, -1, 0, 0, 0)
        ObjMilestones.setschedulegridlinesandshades(2, -1, 0, -1, 0, 0, 0)
      End If

    Else
      ' This branch handles custom templates. It keeps the template's legend height and turns date
      ' headings off, and unless a custom construct template is in use it takes the template name
      ' from CustomTemplateType.
      LegendHeight = Smartstringtodouble(ObjMilestones.getlegendproperty(1, "height"))
      setdateheadings = 0
      If BUsingCustomConstructTemplate = False Then
        ptemplatename = CustomTemplateType
      End If

      Try
        ' If reading the schedule's lines per page throws, 15 is used. Whichever value results is
        ' saved to the registry for later runs.
        LinesPerPage = SmartStringToInt(ObjMilestones.getlinesperpage(), 10)
      Catch ex As Exception
        LinesPerPage = 15
      End Try
      Saveregistrysetting("linesperpage", CStr(LinesPerPage))

    End If

    ObjMilestones.setmiscproperty("splitduration", 1)
    ObjMilestones.use20columns()
    ' Refreshable by default. Several cost and stoplight cases set this to False before their
    ' output.
    bRefreshable = True
    'DON'T KNOW WHY ISN'T RESETTING SOMETIMES
    Try
      ' Existing task lines are cleared for every template except the two codedsymbolsandbars
      ' names. An error here or in SetStandardOptionsXml is logged as E3 and the build goes on.
      If ptemplatename <> "codedsymbolsandbars" And ptemplatename <> "codedsymbolsandbars2" Then
        ObjMilestones.DeleteAllTaskLines()
      End If
      SetStandardOptionsXml(ObjMilestones)
    Catch ex As Exception
      Logerrormessage("E3", "MakeMPchart")
    End Try

    ' Both names are aliases. The Select below finds them under the finishvariance2 case. The
    ' mapping runs after the custom branch may already have replaced ptemplatename.
    If ptemplatename = "aheadbehindschedule" Then
      ptemplatename = "finishvariance2"
    End If
    If ptemplatename = "baseline+scheduledfinish" Then
      ptemplatename = "finishvariance2"
    End If

    ' A custom template name that contains "-" is built by the wizard routine and then jumps to
    ' exitsubxml. That skips the finishing steps and leaves XmlBuildResult at None.
    If WhichMain = "customtemplate" Then
      MPCAltezo.GetScheduleTags(ObjMilestones)
      CustomTextFromRegistry()
      If InStr(ptemplatename, "-") > 0 Then
        WizardSymbologyType = ptemplatename

        Logthis2("Main choice: " & WhichMain & " Import Choice: " & WizardSymbologyType, ObjMilestones)

        MakeWizardChartXml(ObjMilestones)

        ApplyMilestoneRollUp(ObjMilestones)
        GoTo exitsubxml
      Else
        Logthis2("Main choice: " & WhichMain & " Import Choice: " & ptemplatename, ObjMilestones)
      End If
    End If
    'wizard 1 etc
    If WhichMain = "wizard" Or WhichMain = "builtin" Then
      ObjMilestones.setmiscproperty("worksaturday", "0")
      ObjMilestones.setmiscproperty("worksunday", "0")
    End If

    ' The wizard main always builds from WizardSymbologyType and leaves through exitsubxml, like
    ' the custom path above, so the template cases below are never reached.
    If WhichMain = "wizard" Then
      ptemplatename = WizardSymbologyType
      Logthis2("Main choice: " & WhichMain & " Import Choice: " & WizardSymbologyType, ObjMilestones)
      MakeWizardChartXml(ObjMilestones)
      ApplyMilestoneRollUp(ObjMilestones)
      GoTo exitsubxml
    End If

    ' Any name that contains "multiplebaselin" becomes "multiplebaselines". No case below has that
    ' name, so it is built by Case Else.
    If InStr(ptemplatename, "multiplebaselin") > 0 Then
      'reset ptemplatename if used multiplebaselines formerly and no longer exists
      ptemplatename = "multiplebaselines"
    End If

    ' Only the built-in main records its template and major type in the registry.
    If WhichMain = "builtin" Then
      Saveregistrysetting("lasttemplateused", ptemplatename)
      Saveregistrysetting("lastmajortypestring", majortypestring)
    End If

    bCycleColors = False

    ApplyScheduleNoteDefaultsForBuild(ObjMilestones)

    ' Most cases follow one order: StandardOpts2Xml, then the module flags, then a task-output
    ' routine, then column or symbol changes that act on the placed tasks. A flag set after the
    ' output call has no effect on the tasks already put out.
    Select Case Trim(ptemplatename)

      ' 1a . Current schedule
      Case "baselineplusactualswithstatus"
        StandardOpts2Xml(ObjMilestones)
        iShowBaseline = 1
        Try
          ' The current date is reset a second time just before output. A failure is logged as E5
          ' and the tasks are still put out.
          Call SetTheCurrentDate("reset", ObjMilestones)
        Catch
          Logerrormessage("E5", "MakeMPchart")
        End Try
        PutOutTasksXML(ObjMilestones)

      Case "basicgantt"
        StandardOpts2Xml(ObjMilestones)
        PutOutTasksXML(ObjMilestones)

      ' Unlike basicgantt4, this case keeps StartSymbolTextLine1, so only the first start text
      ' line appears. The start text is centred on the bars after output.
      Case "basicgantt3"
        StandardOpts2Xml(ObjMilestones)
        iShowBaseline = 0
        StartSymbolTextLine2 = "none"
        StartSymbolTextLine3 = "none"
        FinishSymbolTextLine1 = "none"
        FinishSymbolTextLine2 = "none"
        FinishSymbolTextLine3 = "none"
        bSetFontandSymbolSize = Nothing
        PutOutTasksXML(ObjMilestones)
        CenterStartTextOnBars(ObjMilestones)

      ' Every start and finish text line is set to "none", so no text appears under the symbols.
      ' Each bar shows its own percent complete, and critical tasks are not coloured red.
      Case "basicgantt4" '-"No Dates Under Symbols"
        StandardOpts2Xml(ObjMilestones)
        iShowBaseline = 0
        StartSymbolTextLine1 = "none"
        StartSymbolTextLine2 = "none"
        StartSymbolTextLine3 = "none"
        FinishSymbolTextLine1 = "none"
        FinishSymbolTextLine2 = "none"
        FinishSymbolTextLine3 = "none"
        bSetFontandSymbolSize = Nothing
        setpercentcompleteforindividualbars = 1
        icriticaltasksRed = 0
        PutOutTasksXML(ObjMilestones)

      Case "basicgantt5"  '-Gantt Chart --> Gantt w/ Baseline Chart
        bSetFontandSymbolSize = Nothing
        StandardOpts2Xml(ObjMilestones)
        iShowBaseline = 1
        bCycleColors = False
        PutOutTasksXML(ObjMilestones)

      Case "basicgantt8" 'basicgantt7 -Gantt Chart --> Baseline with Status
        bSetFontandSymbolSize = Nothing
        StandardOpts2Xml(ObjMilestones)
        iShowBaseline = 0
        bCycleColors = False
        bsetupthecolumns = False
        PutOutTasksXML(ObjMilestones)

      ' Colour cycling starts from colour 1. The global symbol size is set to 1.25 both before and
      ' after output, so the size also holds for whatever the output routine changed.
      Case "basicgantt6" '-Color Coded Gantt Chart
        ganttshowdependencies = 0
        iCurrentColor = 1
        bSetFontandSymbolSize = Nothing
        iShowBaseline = 0
        bCycleColors = True
        StandardOpts2Xml(ObjMilestones)
        ObjMilestones.setglobalsymbolsize(1.25)
        PutOutTasksXML(ObjMilestones)
        ObjMilestones.setglobalsymbolsize(1.25)

      Case "basicgantt7" '-Color Coded Gantt Chart with Baseline
        iCurrentColor = 1
        bSetFontandSymbolSize = Nothing
        iShowBaseline = 1
        bCycleColors = True
        StandardOpts2Xml(ObjMilestones)
        ObjMilestones.setglobalsymbolsize(1.25)
        PutOutTasksXML(ObjMilestones)
        ObjMilestones.setglobalsymbolsize(1.25)

      ' After output this case indents column 1 and formats column 11. For custom templates it
      ' also clears column 2's smart column and rolls up to the user's outline level when that
      ' level is 1 to 19.
      Case "basicgantt2"  '-basic gantt --> Milestones Schedule
        StandardOpts2Xml(ObjMilestones)
        isBaselineOn = 1
        iShowBaseline = 1
        ObjMilestones.setmiscproperty("summaryBarIgnoreFillToStatus", 0)
        ObjMilestones.SetSummaryBarDisplay(2)
        bSetFontandSymbolSize = Nothing
        setpercentcompleteforindividualbars = 1
        PutOutTasksXML(ObjMilestones)
        ObjMilestones.setcolumnproperty(1, "indent", 0.15)
        ObjMilestones.setcolumnproperty(11, "textalign", 1)
        ObjMilestones.setcolumnproperty(11, "fontstyle", 2)
        ObjMilestones.setcolumnproperty(11, "fontsize", 9)
        If (WhichMain = "customtemplate") Then
          ObjMilestones.setcolumnproperty(2, "SmartColumn", "none")
          If useroutlinelevel > 0 And useroutlinelevel < 20 Then
            Call ObjMilestones.RollUpTaskLines(useroutlinelevel)
          End If
        End If

      Case "codedfinishdates", "codedfinishdates2", "codedstatusfinishdates"
        ' The flag is True only for codedstatusfinishdates. The other two names share this path
        ' with plain coded symbols.
        mCodedStatusSymbols = (ptemplatename = "codedstatusfinishdates")
        setpercentcompleteforindividualbars = 1
        icriticaltasksRed = 0
        ' The registry value, default 1, drives the Hidebaseline property in reverse: 1 shows the
        ' baseline, and any other value hides it.
        iShowBaseline = Getregistrysettinginteger("iShowBaseline", "1")
        If iShowBaseline = 1 Then
          ObjMilestones.setmiscproperty("Hidebaseline", 0)
        Else
          ObjMilestones.setmiscproperty("Hidebaseline", 1)
        End If
        bsetupthecolumns = False
        StandardOpts2Xml(ObjMilestones)
        PutOutTasksCodedXML(ObjMilestones)

      Case "codedoutlined"
        StandardOpts2Xml(ObjMilestones)
        icriticaltasksRed = 0
        PutOutTasksCodedOutlinedXML(ObjMilestones)

      ' Coded symbols are put out first. Afterwards summary bars stop ignoring fill to status, and
      ' the baseline summary bar is switched off.
      Case "codedsymbolswithslips" '- codedGantt
        bsetupthecolumns = False
        StandardOpts2Xml(ObjMilestones)
        icriticaltasksRed = 0
        PutOutTasksCodedXML(ObjMilestones)
        ObjMilestones.setmiscproperty("summaryBarIgnoreFillToStatus", 0)
        ObjMilestones.SetHideBaselineSummaryBar("Off")

      Case "codedpresentationtimeline",
           "birdsonthewire"
        setpercentcompleteforindividualbars = 1
        bsetupthecolumns = False
        StandardOpts2Xml(ObjMilestones)
        icriticaltasksRed = 0
        ' Titles are fetched before the coded output, so the output can use them.
        GetTitles()
        PutOutTasksCodedXML(ObjMilestones)

      ' Date headings are turned off here, so the finishing steps skip SetDateHeadingsNewXml for
      ' this template.
      Case "codedsymbolsandbars2"  '-color coded symbols and gantt
        setpercentcompleteforindividualbars = 1
        bsetupthecolumns = False
        StandardOpts2Xml(ObjMilestones)
        setdateheadings = 0
        PutOutTasksCodedXML(ObjMilestones)


      Case "codedganttchart", "codedganttbars", "codedstatuscoloredbarchart"
        ' The flag is True only for codedstatuscoloredbarchart. The other two names draw plain
        ' coded bars.
        mCodedStatusBars = (ptemplatename = "codedstatuscoloredbarchart")
        icriticaltasksRed = 0
        bsetupthecolumns = False
        StandardOpts2Xml(ObjMilestones)
        PutOutTasksCodedXML(ObjMilestones)

      Case "compactgantt"
        ' When the file is flagged as XML, the build stops as Unsupported. This happens after the
        ' task lines were already deleted, and no finishing step runs.
        If bIsFileXML Then
          XmlBuildResult = XmlBuildOutcome.Unsupported
          Return
        End If
        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          ObjMilestones.setlinesperpage(33)
        End If
        PutOutTasksXML(ObjMilestones)

      Case "condensedearnedvalue"
        StandardOpts2Xml(ObjMilestones)
        ' P6 files tag columns 1 to 5 and 11 to 14 with earned value fields. Other XML tags only
        ' the cost and name columns, then after output turns the other columns into earned value
        ' smart columns, so the calculations act on the loaded tasks.
        If bIsFileP6XML Then
          ObjMilestones.setcolumnproperty(1, "columntag", "bcwp")
          ObjMilestones.setcolumnproperty(2, "columntag", "bcws")
          ObjMilestones.setcolumnproperty(3, "columntag", "acwp")
          ObjMilestones.setcolumnproperty(4, "columntag", "bac")
          ObjMilestones.setcolumnproperty(5, "columntag", "name")
          ObjMilestones.setcolumnproperty(11, "columntag", "sv")
          ObjMilestones.setcolumnproperty(12, "columntag", "cv")
          ObjMilestones.setcolumnproperty(13, "columntag", "spi")
          ObjMilestones.setcolumnproperty(14, "columntag", "cpi")
          PutOutTasksXML(ObjMilestones)
        Else
          ObjMilestones.setcolumnproperty(1, "columntag", "leave")
          ObjMilestones.setcolumnproperty(2, "columntag", "leave")
          ObjMilestones.setcolumnproperty(3, "columntag", "actualcost")
          ObjMilestones.setcolumnproperty(4, "columntag", "baselinecost")
          ObjMilestones.setcolumnproperty(5, "columntag", "name")
          ObjMilestones.setcolumnproperty(11, "columntag", "leave")
          ObjMilestones.setcolumnproperty(12, "columntag", "leave")
          ObjMilestones.setcolumnproperty(13, "columntag", "leave")
          ObjMilestones.setcolumnproperty(14, "columntag", "leave")
          ObjMilestones.setcolumnproperty(15, "columntag", "values")
          PutOutTasksXML(ObjMilestones)
          ObjMilestones.setcolumnproperty(1, "SmartColumn", "EV-EV")
          ObjMilestones.setcolumnproperty(2, "SmartColumn", "EV-PV")
          ObjMilestones.setcolumnproperty(3, "SmartColumn", "EV-AC")
          ObjMilestones.setcolumnproperty(4, "SmartColumn", "EV-BAC")
          ObjMilestones.setcolumnproperty(11, "SmartColumn", "EV-SV")
          ObjMilestones.setcolumnproperty(12, "SmartColumn", "EV-CV")
          ObjMilestones.setcolumnproperty(13, "SmartColumn", "EV-SPI")
          ObjMilestones.setcolumnproperty(14, "SmartColumn", "EV-CPI")
          ObjMilestones.setcolumnproperty(15, "SmartColumn", "values")
        End If

        ' cvplus
      Case "costvariance2"
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)

        End If
        StandardOpts2Xml(ObjMilestones)
        bRefreshable = False
        PutOutTasksXML(ObjMilestones)

      Case "costandschedulestoplight"
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)

        End If
        StandardOpts2Xml(ObjMilestones)
        bRefreshable = False
        PutOutTasksXML(ObjMilestones)

        ' For custom templates the jump lands on the label just ahead of the next Case, which ends
        ' this case without the symbol size and indent changes.
        If WhichMain = "customtemplate" Then GoTo continue_costandschedulestoplight

        ObjMilestones.setglobalsymbolsize(1.15)
        ObjMilestones.setcolumnproperty(1, "Indent", 0.15)
continue_costandschedulestoplight:
      Case "costaccountplan"
        StandardOpts2Xml(ObjMilestones)
        ' The earned value sets are prepared and aligned before PV and EV are added.
        ' Setglobalvaluesets runs after output, once the tasks exist.
        SetupTHEevvaluesets(Nothing, ObjMilestones, WhichMain)
        Setvaluesetalignments(Nothing, ObjMilestones, valuesetalignment)
        AddValueSet("PV", 1, Nothing, ObjMilestones)
        AddValueSet("EV", 1, Nothing, ObjMilestones)

        If WhichMain = "customtemplate" Then
          isDateSensitive = 0
          iShowBaseline = 1
        End If
        PutOutTasksXML(ObjMilestones)
        Setglobalvaluesets(Nothing, ObjMilestones, WhichMain, msprojectversion)

      Case "costsummarywithgraph"
        StandardOpts2Xml(ObjMilestones)
        PutOutAllTasksStandardOptions(Nothing, ObjMilestones)

      Case "costvariance" 'Cost Plan:
        ' For custom templates, column 13 becomes a calculation before the standard options are
        ' set. After output the custom template also gets a baseline toolbox symbol, summary bar
        ' display 0 and adjusted columns 2 and 3.
        If WhichMain = "customtemplate" Then
          ObjMilestones.setcolumnproperty(13, "Smartcolumn", "Calculation")
        End If
        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          ganttshowdependencies = 0
        End If

        PutOutTasksXML(ObjMilestones)
        If WhichMain = "customtemplate" Then
          ObjMilestones.settoolboxsymbolproperty(1, "Special", "Baseline")
          ObjMilestones.SetSummaryBarDisplay(0)
          ObjMilestones.setcolumnproperty(3, "Indent", 0.15)
          ObjMilestones.setcolumnproperty(2, "TextAlign", 0)
        End If

      Case "costvariance1"
        StandardOpts2Xml(ObjMilestones)
        bRefreshable = False
        ' When no P6 data with a baseline is loaded, the baseline cost column is retagged to
        ' planned cost, so the column is not left without values.
        If P6Data Is Nothing OrElse Not P6Data.HasBaseline Then RetagP6Column("baselinecost", "plannedcost", "Planned", "Cost", ObjMilestones)

        ObjMilestones.setvaluesetproperty(1, "type", "3")
        ObjMilestones.setvaluesetproperty(2, "type", "3")
        PutOutTasksXML(ObjMilestones)

        If WhichMain = "customtemplate" Then GoTo continue_costvariance

        ' These calculation and column settings are made only for non-custom mains. A custom
        ' template keeps its own.
        ObjMilestones.setcalculationcolumnproperties(2, "DisplayNumberAlso", 1)
        ObjMilestones.setcalculationcolumnproperties(2, "IndicatorAlign", 1)
        ObjMilestones.setcalculationcolumnproperties(2, "SymbolSize", 1.0)
        ObjMilestones.setcolumnproperty(2, "NumberDecimals", 0)
        ObjMilestones.setcolumnproperty(1, "Indent", 0.15)

continue_costvariance:

      ' Seven value sets are added. SPI and CPI get second argument 2, while the cost measures get
      ' 1.
      Case "cpispievfields", "cpispievfields(timephased)", "evcpispievfields"
        StandardOpts2Xml(ObjMilestones)
        SetupTHEevvaluesets(Nothing, ObjMilestones, WhichMain)
        AddValueSet("PV", 1, Nothing, ObjMilestones)
        AddValueSet("EV", 1, Nothing, ObjMilestones)
        AddValueSet("AC", 1, Nothing, ObjMilestones)
        AddValueSet("Baseline Cost", 1, Nothing, ObjMilestones)
        AddValueSet("Cost", 1, Nothing, ObjMilestones)
        AddValueSet("SPI", 2, Nothing, ObjMilestones)
        AddValueSet("CPI", 2, Nothing, ObjMilestones)
        Setvaluesetalignments(Nothing, ObjMilestones, valuesetalignment)
        PutOutTasksXML(ObjMilestones)
        Setglobalvaluesets(Nothing, ObjMilestones, WhichMain, msprojectversion)

      Case "criticalpathonly"
        StandardOpts2Xml(ObjMilestones)
        PutOutTasksXML(ObjMilestones)

      Case "criticaltasks"
        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          iShowBaseline = 1
        End If
        PutOutTasksXML(ObjMilestones)

      Case "currentvsexpectedcosts", "currentvsexpectedcosts(timephased)"
        StandardOpts2Xml(ObjMilestones)
        SetupTHEevvaluesets(Nothing, ObjMilestones, WhichMain)
        Setvaluesetalignments(Nothing, ObjMilestones, valuesetalignment)
        AddValueSet("AC", 1, Nothing, ObjMilestones)
        AddValueSet("Baseline Cost", 1, Nothing, ObjMilestones)
        ' For custom templates the symbol size of calculation column 12 depends on the lines per
        ' page: up to 20 gives 0.9, 21 to 25 gives 0.7, 26 to 30 gives 0.6, and more gives 0.5.
        ' Only values above 0.5 are applied. Example: 28 lines applies 0.6, while 40 lines leaves
        ' the column's own size.
        If WhichMain = "customtemplate" Then
          bRefreshable = False
          iShowBaseline = 1

          percentagesize = 0.9
          If LinesPerPage > 20 Then percentagesize = 0.7
          If LinesPerPage > 25 Then percentagesize = 0.6
          If LinesPerPage > 30 Then percentagesize = 0.5
          If percentagesize > 0.5 Then
            ObjMilestones.setcalculationcolumnproperties(12, "SymbolSize", percentagesize)
          End If
          ' Column 12 is made a Values smart column both before and after output for custom
          ' templates.
          ObjMilestones.setcolumnproperty(12, "Smartcolumn", "Values")
        End If
        PutOutTasksXML(ObjMilestones)
        If WhichMain = "customtemplate" Then
          ObjMilestones.setcolumnproperty(12, "Smartcolumn", "Values")
        End If
        Setglobalvaluesets(Nothing, ObjMilestones, WhichMain, msprojectversion)

      ' These two cases skip StandardOpts2Xml and differ only in whether the baseline is shown.
      Case "currentplan"
        iShowBaseline = 0
        PutOutTasksXML(ObjMilestones)

      Case "currentplanplusbaseline"
        iShowBaseline = 1
        PutOutTasksXML(ObjMilestones)

      Case "detailedgantt", "projectstatusreport"
        StandardOpts2Xml(ObjMilestones)
        PutOutTasksXML(ObjMilestones)

        ' Only custom templates roll up. They do so when the outline level is 1 to 19, since the
        ' earlier clamp turns out-of-range levels into 20.
        If WhichMain <> "customtemplate" Then GoTo stopdetailedgantt

        If useroutlinelevel > 0 And useroutlinelevel < 20 Then
          Call ObjMilestones.RollUpTaskLines(useroutlinelevel)
        End If

stopdetailedgantt:

      ' All five dashboard names share PV, EV, AC and baseline cost value sets. Custom templates
      ' also get transparent symbol text, links off and the baseline shown.
      Case "dashboardchart6", "dashboardchart7", "dashboardchart8", "dashboardchart9", "projectdashboard0"
        StandardOpts2Xml(ObjMilestones)
        SetupTHEevvaluesets(Nothing, ObjMilestones, WhichMain)
        Setvaluesetalignments(Nothing, ObjMilestones, valuesetalignment)
        AddValueSet("PV", 1, Nothing, ObjMilestones)
        AddValueSet("EV", 1, Nothing, ObjMilestones)
        AddValueSet("AC", 1, Nothing, ObjMilestones)
        AddValueSet("Baseline Cost", 1, Nothing, ObjMilestones)
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)
          ObjMilestones.SetShowLinks("Off")
          iShowBaseline = 1
        End If
        PutOutTasksXML(ObjMilestones)
        Setglobalvaluesets(Nothing, ObjMilestones, WhichMain, msprojectversion)

      Case "dashboardchart4", "dashboardchart5"
        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)
          ObjMilestones.SetShowLinks("Off")
          iShowBaseline = 1
        End If

        PutOutTasksXML(ObjMilestones)
        If WhichMain = "customtemplate" Then
          ObjMilestones.SetShowLinks("on")
        End If
        ' Only dashboardchart5 turns column 2 into a Values smart column. The schedule is then
        ' refreshed for both names.
        If ptemplatename = "dashboardchart5" Then
          ObjMilestones.setcolumnproperty(2, "SmartColumn", "Values")
        End If
        ObjMilestones.Refresh()

      Case "earnedvaluedashboard"
        ' P6 files tag the columns with earned value fields, put out the tasks and jump past the
        ' non-P6 steps.
        If bIsFileP6XML Then
          ObjMilestones.setcolumnproperty(1, "columntag", "bcws")
          ObjMilestones.setcolumnproperty(2, "columntag", "bcwp")
          ObjMilestones.setcolumnproperty(3, "columntag", "acwp")
          ObjMilestones.setcolumnproperty(4, "columntag", "bac")
          ObjMilestones.setcolumnproperty(12, "columntag", "sv")
          ObjMilestones.setcolumnproperty(13, "columntag", "cv")
          ObjMilestones.setcolumnproperty(14, "columntag", "cpi")

          StandardOpts2Xml(ObjMilestones)
          PutOutTasksXML(ObjMilestones)
          ObjMilestones.Refresh()
          GoTo skipevdashboard
        End If
        ' For other XML, the smart columns are set up first and the cost tags second, and the
        ' tasks are put out only after both. Each line is then refreshed one by one so its
        ' calculated columns update.
        ObjMilestones.setcolumnproperty(1, "SmartColumn", "EV-PV")
        ObjMilestones.setcolumnproperty(2, "SmartColumn", "EV-EV")
        ObjMilestones.setcolumnproperty(3, "SmartColumn", "EV-AC")
        ObjMilestones.setcolumnproperty(4, "SmartColumn", "EV-BAC")
        ObjMilestones.setcolumnproperty(12, "SmartColumn", "EV-SV")
        ObjMilestones.setcolumnproperty(13, "SmartColumn", "EV-CV")
        ObjMilestones.setcolumnproperty(14, "SmartColumn", "EV-CPI")

        ObjMilestones.setcolumnproperty(1, "columntag", "leave")
        ObjMilestones.setcolumnproperty(2, "columntag", "leave")
        ObjMilestones.setcolumnproperty(3, "columntag", "actualcost")
        ObjMilestones.setcolumnproperty(4, "columntag", "baselinecost")
        ObjMilestones.setcolumnproperty(12, "columntag", "leave")
        ObjMilestones.setcolumnproperty(13, "columntag", "leave")
        ObjMilestones.setcolumnproperty(14, "columntag", "leave")
        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)
          iShowBaseline = 1

        End If
        PutOutTasksXML(ObjMilestones)

        ObjMilestones.Refresh()
        ' The line count is read once when the loop starts. Lines numbered 1 to that count are
        ' refreshed.
        For JJ = 1 To SmartStringToInt(ObjMilestones.getnumberoflines(), 10)
          ObjMilestones.refreshtask(JJ)
        Next JJ
skipevdashboard:

      Case "evspipercentagebar", "spipercentagebar"
        iShowBaseline = 1
        ' The bar type and bar string come from the registry, with defaults "number" and "spi".
        ' The string goes into ColumnLeft(2) before output so column 2 uses it.
        spibartype = Getregistrysetting("spibartype", "number")
        spibarstring = Getregistrysetting("spibarstring", "spi")
        ColumnLeft(2) = spibarstring
        StandardOpts2Xml(ObjMilestones)
        PutOutTasksXML(ObjMilestones)
        ' Both names are unified after output, so any later test on ptemplatename sees
        ' "evspipercentagebar".
        ptemplatename = "evspipercentagebar"
        ObjMilestones.setsymbolfilltostatus("On")
      Case "evplusremainingfunds", "evplusremainingfunds(timephased)", "ev+remainingfunds"
        StandardOpts2Xml(ObjMilestones)
        SetupTHEevvaluesets(Nothing, ObjMilestones, WhichMain)
        Setvaluesetalignments(Nothing, ObjMilestones, valuesetalignment)
        AddValueSet("Cost", 1, Nothing, ObjMilestones)
        AddValueSet("EV", 1, Nothing, ObjMilestones)
        AddValueSet("AC", 1, Nothing, ObjMilestones)
        ' Custom templates add a Remaining Funds value set, drawn cumulatively from column 5.
        ' ColumnLeft(5) is set to "Remaining Cost" for that column, and the alignment is applied
        ' again after the new set is added.
        If WhichMain = "customtemplate" Then
          AddValueSet("Remaining Funds", 1, Nothing, ObjMilestones)
          isDateSensitive = 0
          ColumnLeft(1) = "Name"
          ColumnLeft(2) = "CV"
          ColumnLeft(4) = "%complete"
          ColumnLeft(3) = "SV"
          ColumnLeft(5) = "Remaining Cost"
          bRemainingCost = True
          bRemainingCost = True
          ObjMilestones.setvaluesetproperty("Remaining Funds", "Type", 3)
          ObjMilestones.setvaluesetproperty("Remaining Funds", "Type3Column", 5)
          ObjMilestones.setvaluesetproperty("Remaining Funds", "Show", "GraphCumulativeOn")
          ObjMilestones.SetShowLinks("Off")
          Setvaluesetalignments(Nothing, ObjMilestones, valuesetalignment)
          iShowBaseline = 1
        End If

        PutOutTasksXML(ObjMilestones)

        Setglobalvaluesets(Nothing, ObjMilestones, WhichMain, msprojectversion)

        ' Custom templates set Remaining Funds to type 3 again after Setglobalvaluesets has run.
        If WhichMain <> "customtemplate" Then GoTo evplussave_funds
        isDateSensitive = 0
        ObjMilestones.setvaluesetproperty("Remaining Funds", "Type", 3)

evplussave_funds:

      Case "finishdatesscattered", "statuscodedfinishdatesscattered"
        ' The flag is True only for the status coded name, and only the plain scatter hides the
        ' legend. The finishing steps later apply the scatter date range and the finish date
        ' spread to both names.
        mScatterStatusCoded = (ptemplatename = "statuscodedfinishdatesscattered")
        setpercentcompleteforindividualbars = 1
        bsetupthecolumns = False
        StandardOpts2Xml(ObjMilestones)
        icriticaltasksRed = 0
        If mScatterStatusCoded = False Then
          iShowLegend = 0
        End If
        FinishDatesScatteredXml(ObjMilestones)

      Case "finishvsbaseline", "statuscodedfinishdates"
        setpercentcompleteforindividualbars = 1
        StandardOpts2Xml(ObjMilestones)
        icriticaltasksRed = 0
        iAddProjectSummaryBars = 0
        ' For statuscodedfinishdates, symbol and connector fill to status are turned off. Any
        ' error there is ignored so the output still runs.
        If ptemplatename = "statuscodedfinishdates" Then
          Try
            ObjMilestones.setsymbolfilltostatus("off")
            ObjMilestones.setconnectorfilltostatus("off")
          Catch ex As Exception
          End Try
        End If

        ' One routine serves both names and receives "vsbaseline" or "statuscoded" to choose its
        ' variant.
        FinishMilestoneVariantsXml(ObjMilestones, If(ptemplatename = "finishvsbaseline", "vsbaseline", "statuscoded"))

      Case "finishdates"   'finish to finish with diamonds
        setpercentcompleteforindividualbars = 1
        StandardOpts2Xml(ObjMilestones)
        ' Non-custom mains colour critical tasks red, and project summary bars are added. P6 and
        ' other XML then use separate finish date routines.
        If WhichMain <> "customtemplate" Then
          icriticaltasksRed = 1
        End If
        iAddProjectSummaryBars = 1
        If bIsFileP6XML Then
          FinishdatesP6(ObjMilestones)
        Else
          Finishdatesxml(ObjMilestones)
        End If

      Case "finishdates+cost"   'finish to finish with diamonds
        setpercentcompleteforindividualbars = 1
        StandardOpts2Xml(ObjMilestones)
        If WhichMain <> "customtemplate" Then
          icriticaltasksRed = 1
        End If
        Finishdatesxml(ObjMilestones)

      ' The four rolled-up names share this path. For non-custom mains the summary bar display and
      ' the fill to status settings are applied before output and again afterwards, and the global
      ' symbol size is reset to 1.0.
      Case "finishdatesrolledup", "milestones-finishdatesrolledup", "milestones-finishdatesrolleduptosummarylevel", "finishdatesrolleduptosummarylevel"
        setpercentcompleteforindividualbars = 1
        StandardOpts2Xml(ObjMilestones)
        ObjMilestones.setsummarybardisplay(2)

        If WhichMain <> "customtemplate" Then
          icriticaltasksRed = 1
        End If

        If WhichMain <> "customtemplate" Then
          ObjMilestones.setsymbolfilltostatus("off")
        End If

        If WhichMain <> "customtemplate" Then
          ObjMilestones.setconnectorfilltostatus("off")
        End If
        iAddProjectSummaryBars = 1
        If bIsFileP6XML Then
          FinishdatesP6(ObjMilestones)
        Else
          Finishdatesxml(ObjMilestones)
        End If
        If WhichMain <> "customtemplate" Then
          ObjMilestones.setglobalsymbolsize(1.0)
        End If
        If WhichMain <> "customtemplate" Then
          ObjMilestones.setsummarybardisplay(2)
        End If
        If WhichMain <> "customtemplate" Then
          ObjMilestones.setsymbolfilltostatus("off")
        End If
        If WhichMain <> "customtemplate" Then
          ObjMilestones.setconnectorfilltostatus("off")
        End If


      Case "finishvariance"
        StandardOpts2Xml(ObjMilestones)
        ' Without a P6 baseline, the baseline finish column is retagged to planned finish before
        ' the tasks are put out.
        If P6Data Is Nothing OrElse Not P6Data.HasBaseline Then RetagP6Column("baselinefinish", "plannedfinish", "Planned", "Finish", ObjMilestones)
        PutOutTasksXML(ObjMilestones)

      Case "finishvariance2", "slipchart" 'MILESTONE VARIANCES
        setpercentcompleteforindividualbars = 1
        StandardOpts2Xml(ObjMilestones)
        If WhichMain <> "customtemplate" Then
          icriticaltasksRed = 0
        End If

        bRefreshable = True

        ' P6 files get larger symbols and a separate baseline milestone routine, and then jump to
        ' the end of this case.
        If bIsFileP6XML Then
          ObjMilestones.setglobalsymbolsize(1.25)
          TasksBaselineMilestonesP6(ObjMilestones)
          GoTo donedatedateXML
        End If

        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)
          ObjMilestones.SetShowLinks("Off")
          iShowBaseline = 1
        End If

        PutOutTasksXML(ObjMilestones)
        If WhichMain = "customtemplate" Then
          ObjMilestones.SetShowLinks("on")
          GoTo donedatedateXML

        End If

donedatedateXML:

      Case "dashboardsummarychart"
        iShowBaseline = 1
        StandardOpts2Xml(ObjMilestones)
        PutOutTasksXML(ObjMilestones)

      Case "ganttbars-current"
        StandardOpts2Xml(ObjMilestones)
        iShowBaseline = 0
        ' The current date is set from ProjectCurrentDate in short date form before output. Only
        ' iShowBaseline differs between the two cases.
        SetTheCurrentDate(FormatTheDateStringShort(ObjMilestones, ProjectCurrentDate), ObjMilestones)
        PutOutTasksXML(ObjMilestones)

      Case "ganttbars-currentandbaseline"
        StandardOpts2Xml(ObjMilestones)
        iShowBaseline = 1
        SetTheCurrentDate(FormatTheDateStringShort(ObjMilestones, ProjectCurrentDate), ObjMilestones)
        PutOutTasksXML(ObjMilestones)

      Case "ganttbars-custom", "ganttbars-customsymbology2"
        StandardOpts2Xml(ObjMilestones)
        SetTheCurrentDate(FormatTheDateStringShort(ObjMilestones, ProjectCurrentDate), ObjMilestones)
        PutOutTasksXML(ObjMilestones)

      Case "ganttbars-customsymbology"
        iShowBaseline = 1
        StandardOpts2Xml(ObjMilestones)
        ' The current date is set only when ProjectCurrentDate holds a valid date. The legend is
        ' built after output, once the symbols used are known.
        If SmarterIsDate(ProjectCurrentDate) Then
          SetTheCurrentDate(FormatTheDateStringShort(ObjMilestones, ProjectCurrentDate), ObjMilestones)
        End If

        PutOutTasksXML(ObjMilestones)
        Buildlegendforcustomsymbology(ObjMilestones)

      Case "graphbelowschedule", "graphbelowschedule(timephased)"
        StandardOpts2Xml(ObjMilestones)
        SetupTHEevvaluesets(Nothing, ObjMilestones, WhichMain)
        Setvaluesetalignments(Nothing, ObjMilestones, valuesetalignment)
        AddValueSet("PV", 1, Nothing, ObjMilestones)
        AddValueSet("EV", 1, Nothing, ObjMilestones)
        PutOutTasksXML(ObjMilestones)
        Setglobalvaluesets(Nothing, ObjMilestones, WhichMain, msprojectversion)

        ' Custom templates clear column 1's smart column and set isDateSensitive to 0 after
        ' output.
        If WhichMain <> "customtemplate" Then GoTo graphbelowschedultaction
        ObjMilestones.setcolumnproperty(1, "SmartColumn", "none")
        isDateSensitive = 0

graphbelowschedultaction:

      Case "graphonschedule", "graphonschedule(timephased)"
        StandardOpts2Xml(ObjMilestones)
        SetupTHEevvaluesets(Nothing, ObjMilestones, WhichMain)
        Setvaluesetalignments(Nothing, ObjMilestones, valuesetalignment)
        AddValueSet("Baseline Cost", 1, Nothing, ObjMilestones)
        AddValueSet("EV", 1, Nothing, ObjMilestones)
        AddValueSet("PV", 1, Nothing, ObjMilestones)
        AddValueSet("AC", 1, Nothing, ObjMilestones)
        ' For custom templates the alignment is applied twice and Setglobalvaluesets runs twice.
        ' It runs once inside this block and again below for all mains.
        If WhichMain = "customtemplate" Then
          Setvaluesetalignments(Nothing, ObjMilestones, valuesetalignment)
          isDateSensitive = 0
          Setvaluesetalignments(Nothing, ObjMilestones, valuesetalignment)
          ObjMilestones.setglobalsymbolsize(1)
        End If
        PutOutTasksXML(ObjMilestones)
        If WhichMain = "customtemplate" Then
          Setglobalvaluesets(Nothing, ObjMilestones, WhichMain, msprojectversion)
          isDateSensitive = 0
        End If

        Setglobalvaluesets(Nothing, ObjMilestones, WhichMain, msprojectversion)

      Case "performanceindicators", "performanceindicators(timephased)"
        StandardOpts2Xml(ObjMilestones)
        SetupTHEevvaluesets(Nothing, ObjMilestones, WhichMain)
        Setvaluesetalignments(Nothing, ObjMilestones, valuesetalignment)
        AddValueSet("PV", 1, Nothing, ObjMilestones)
        AddValueSet("EV", 1, Nothing, ObjMilestones)
        AddValueSet("AC", 1, Nothing, ObjMilestones)
        AddValueSet("SPI", 2, Nothing, ObjMilestones)
        AddValueSet("CPI", 2, Nothing, ObjMilestones)
        PutOutTasksXML(ObjMilestones)
        Setglobalvaluesets(Nothing, ObjMilestones, WhichMain, msprojectversion)
        isDateSensitive = 0

      Case "eacprojectioncone", "eacprojectioncone(timephased)"
        ' Each Case block has its own scope, so the three EAC cases can each declare EacResult.
        ' The projection comes from the P6 data for P6 files and from RunEacProjection otherwise.
        Dim EacResult As EacProjection = Nothing
        If bIsFileP6XML Then
          EacResult = RunEacProjectionP6(P6Data, ObjMilestones)
        Else
          EacResult = RunEacProjection(Nothing)
        End If
        ' The cone is drawn from the projection before the tasks are put out. Afterwards the P6
        ' chart date range is restored. No StandardOpts2Xml call is made on this path.
        PutOutEacCone(EacResult, ObjMilestones)
        PutOutTasksXML(ObjMilestones)
        RestoreP6ChartDateRange(ObjMilestones)

      Case "incrementalcpispi", "incrementalcpispi(timephased)"
        Dim EacResult As EacProjection
        If bIsFileP6XML Then
          EacResult = RunEacProjectionP6(P6Data, ObjMilestones)
        Else
          EacResult = RunEacProjection(Nothing)
        End If
        ' The same projection feeds the period indices here, with the same order of output and
        ' range restore as the cone case.
        PutOutPeriodIndices(EacResult, ObjMilestones)
        PutOutTasksXML(ObjMilestones)
        RestoreP6ChartDateRange(ObjMilestones)

      Case "tcpivscpi", "tcpivscpi(timephased)"
        Dim EacResult As EacProjection
        If bIsFileP6XML Then
          EacResult = RunEacProjectionP6(P6Data, ObjMilestones)
        Else
          EacResult = RunEacProjection(Nothing)
        End If
        ' Here the projection feeds the CPI and TCPI output, again with the same order of output
        ' and range restore.
        PutOutCpiTcpi(EacResult, ObjMilestones)
        PutOutTasksXML(ObjMilestones)
        RestoreP6ChartDateRange(ObjMilestones)

      Case "multipleprojectstodolist"
        StandardOpts2Xml(ObjMilestones)
        ApplyAGanttView(Nothing, ObjMilestones)
        PutOutTasksXML(ObjMilestones)

      ' No standard options are set here, and column setup is turned off. Custom templates get
      ' summary bar display 2 and the baseline shown, and column 2's smart column is cleared after
      ' output.
      Case "nocolumns"

        bsetupthecolumns = False
        If WhichMain = "customtemplate" Then
          ObjMilestones.SetSummaryBarDisplay(2)
          ObjMilestones.setmiscproperty("summaryBarIgnoreFillToStatus", 0)
          iShowBaseline = 1
        End If

        PutOutTasksXML(ObjMilestones)

        If WhichMain = "customtemplate" Then
          ObjMilestones.setcolumnproperty(2, "SmartColumn", "none")
        End If

      Case "datecomparison", "datecomparison1"
        StandardOpts2Xml(ObjMilestones)
        ' P6 files use their own comparison routine, then jump past the custom template handling
        ' and the generic output.
        If bIsFileP6XML Then
          DateComparisonP6(ObjMilestones)
          GoTo continue_datecompare
        End If
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)
          ObjMilestones.SetShowLinks("Off")
          iShowBaseline = 1

        End If
        PutOutTasksXML(ObjMilestones)

        If WhichMain <> "customtemplate" Then GoTo exitdatecompare
        ObjMilestones.SetShowLinks("on")

exitdatecompare:

continue_datecompare:

      Case "projectreport"
        StandardOpts2Xml(ObjMilestones)
        If WhichMain <> "customtemplate" Then
          icriticaltasksRed = 1
        End If

        ' Custom templates set the date position of toolbox symbols 1 and 2 to 13 and turn
        ' automation dependency mode off before the finish date output.
        If WhichMain = "customtemplate" Then
          ObjMilestones.settoolboxsymbolproperty(1, "DatePosition", 13)
          ObjMilestones.settoolboxsymbolproperty(2, "DatePosition", 13)
          ObjMilestones.setautomationdependencymode("off")
        End If
        iAddProjectSummaryBars = 1
        If bIsFileP6XML Then
          FinishdatesP6(ObjMilestones)
        Else
          Finishdatesxml(ObjMilestones)
        End If

      Case "statuscoloredbarchart"
        StandardOpts2Xml(ObjMilestones)
        iShowBaseline = 0
        PutOutTasksXML(ObjMilestones)

      Case "projectdashboard", "projectfundingdashboard"
        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)

        End If
        PutOutTasksXML(ObjMilestones)
        If WhichMain = "customtemplate" Then
          ObjMilestones.SetShowLinks("on")

          GoTo continue_projecttoplevel2
        End If
continue_projecttoplevel2:

      Case "projectstatusreport1"

        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)

        End If
        ' These are the only stoplight columns set before output for this template: schedule in
        ' column 13 and cost in column 14.
        ScheduleStopLightColumn = 13
        CostStoplightcolumn = 14
        iShowBaseline = 1
        PutOutTasksXML(ObjMilestones)
        ObjMilestones.SetShowLinks("on")

      Case "projectstatusreport2", "projectstatusreport6"
        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)

        End If
        ObjMilestones.SetShowLinks("off")
        ' Links are turned off and rows are autosized before output for both names.
        ObjMilestones.autosizerows(1)
        PutOutTasksXML(ObjMilestones)

      ' This case calls no StandardOpts2Xml. Links are turned on again afterwards only for custom
      ' templates.
      Case "projectstatusreport8", "projectstatusreport9", "projectstatusreport10"
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)

        End If
        PutOutTasksXML(ObjMilestones)
        If WhichMain = "customtemplate" Then
          ObjMilestones.SetShowLinks("on")

        End If

      Case "roadmap" 'Road Map"
        StandardOpts2Xml(ObjMilestones)
        ' The roadmap is date sensitive while the tasks are put out. Custom templates set it back
        ' to 0 afterwards and clear column 2's smart column.
        isDateSensitive = 1
        If WhichMain = "customtemplate" Then
          ObjMilestones.SetShowLinks("off")
          iShowBaseline = 0
          ObjMilestones.setmiscproperty("summaryBarIgnoreFillToStatus", 0)
        End If
        PutOutTasksXML(ObjMilestones)
        If WhichMain <> "customtemplate" Then GoTo stopprojectscheduleterminator
        ObjMilestones.SetShowLinks("on")
        ObjMilestones.setcolumnproperty(2, "SmartColumn", "none")
        isDateSensitive = 0
stopprojectscheduleterminator:


      Case "roadmapwithindicators"
        StandardOpts2Xml(ObjMilestones)
        bRefreshable = True
        iAddProjectSummaryBars = 0
        ' Without a P6 baseline, both the finish and the cost baseline columns are retagged to
        ' planned before output.
        If P6Data Is Nothing OrElse Not P6Data.HasBaseline Then
          RetagP6Column("baselinefinish", "plannedfinish", "Planned", "Finish", ObjMilestones)
          RetagP6Column("baselinecost", "plannedcost", "Planned", "Cost", ObjMilestones)
        End If
        PutOutTasksXML(ObjMilestones)

        ObjMilestones.SetShowLinks("off")
        ObjMilestones.setcolumnproperty(5, "SmartColumn", "Values")

      Case "scatterchart"
        ' For files flagged as XML these two templates end as Unsupported. Otherwise they put out
        ' no tasks and go on to the finishing steps.
        If bIsFileXML Then
          XmlBuildResult = XmlBuildOutcome.Unsupported
          Return
        End If

      Case "spacesaver"
        'cascaded schedule
        If bIsFileXML Then
          XmlBuildResult = XmlBuildOutcome.Unsupported
          Return
        End If

      Case "slippingtasks"        '--slipping tasks
        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)

        End If
        ' Summary lines are included and links are left out for the slipping-task output.
        bSummary = True
        DontDoLinks = 1
        PutOutSlippingTasks(Nothing, ObjMilestones)
        If WhichMain <> "customtemplate" Then GoTo stopslippingtasks
        ObjMilestones.SetShowLinks("on")

stopslippingtasks:

      Case "statusstoplight" 'Status On Current Progress
        StandardOpts2Xml(ObjMilestones)
        iShowBaseline = 1
        ' The status column is retagged to schedule status in every case, with no baseline test.
        RetagP6Column("status", "schedulestatus", "Status", "", ObjMilestones)
        PutOutTasksXML(ObjMilestones)

      Case "statusline"
        StandardOpts2Xml(ObjMilestones)
        isDateSensitive = 1
        ' The status date line is turned on, and the tasks are placed with isDateSensitive set to
        ' 1.
        ObjMilestones.setmiscproperty("ShowStatusDateLine", 1)
        PutOutTasksXML(ObjMilestones)

      Case "stoplightvariety"
        StandardOpts2Xml(ObjMilestones)
        If P6Data Is Nothing OrElse Not P6Data.HasBaseline Then RetagP6Column("baselinecost", "plannedcost", "Planned", "Cost", ObjMilestones)
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)

        End If
        PutOutTasksXML(ObjMilestones)
        If WhichMain <> "customtemplate" Then GoTo doneterminator
        ObjMilestones.SetShowLinks("on")
doneterminator:

      Case "stoplightusinganumberfield"
        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)

        End If
        PutOutTasksXML(ObjMilestones)
        ObjMilestones.setlegendheight(1.0)
        If WhichMain <> "customtemplate" Then GoTo stopstoplightterminator

        ObjMilestones.SetShowLinks("on")

stopstoplightterminator:

      Case "stoplightindicators"  'VARIANCE STOPLIGHTS-"
        StandardOpts2Xml(ObjMilestones)
        bRefreshable = True
        ' Column 1 is indented, and custom templates get text position 7 and transparent text on
        ' toolbox symbols 2 and 4. The baseline and legend are both forced on before output.
        ObjMilestones.setcolumnproperty(1, "Indent", 0.1)
        If WhichMain = "customtemplate" Then
          ObjMilestones.settoolboxsymbolproperty(2, "TextPosition", 7)
          ObjMilestones.settoolboxsymbolproperty(4, "TextPosition", 7)
          ObjMilestones.settoolboxsymbolproperty(2, "TextBack", "Transparent")
          ObjMilestones.settoolboxsymbolproperty(4, "TextBack", "Transparent")
        End If
        iShowBaseline = 1
        iShowLegend = 1
        PutOutTasksXML(ObjMilestones)

      Case "toplevelwithcostpluswork"
        If WhichMain = "customtemplate" Then
          ObjMilestones.setcolumnproperty(13, "SmartColumn", "none")
        End If

        StandardOpts2Xml(ObjMilestones)
        PutOutAllTasksStandardOptions(Nothing, ObjMilestones)
      Case "topleveltasks"
        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)
          ObjMilestones.SetShowLinks("Off")
          iShowBaseline = 1
          GoTo continue_projecttoplevel
        End If
continue_projecttoplevel:
        ' Every main reaches this point, including custom templates through the GoTo. Output is
        ' limited to outline level 2, with stoplights in columns 11 and 12.
        useroutlinelevel = 2


        StoplightColumnnumber = 11
        ScheduleStopLightColumn = 11
        CostStoplightcolumn = 12
        iShowBaseline = 1
        PutOutTasksXML(ObjMilestones)
        If WhichMain = "customtemplate" Then
          ObjMilestones.SetShowLinks("on")

        End If
        ' Links end up off for every main, including custom templates, since this call comes after
        ' the custom "on".
        ObjMilestones.SetShowLinks("off")
        ObjMilestones.SetShowLinks("off")
        ObjMilestones.autosizerows(1)

      Case "unstartedtasks"
        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)

        End If
        ' Links are left out for the unstarted task output. Columns 1 and 2 are then hidden.
        DontDoLinks = 1
        PutOutUnstartedTasks(Nothing, ObjMilestones)
        ObjMilestones.setcolumnproperty(1, "hidden", "yes")
        ObjMilestones.setcolumnproperty(2, "hidden", "yes")
        If WhichMain = "customtemplate" Then
          ObjMilestones.SetShowLinks("on")
          GoTo stopuntstartedtasksterminator
        End If
stopuntstartedtasksterminator:

      Case "variancestoplights"  'status and variance
        StandardOpts2Xml(ObjMilestones)
        bRefreshable = False
        ' The legend height is set before output, and column 14's width after it.
        ObjMilestones.SetLegendHeight(0.4)
        PutOutTasksXML(ObjMilestones)
        ObjMilestones.setcolumnwidth(14, 0.14)

      Case "variancestoplights2"
        StandardOpts2Xml(ObjMilestones)

        ' For XML files, column 4 is tagged with the critical flag before output and hidden
        ' afterwards. Columns 11 to 15 become Values smart columns.
        If bIsFileXML Then
          ObjMilestones.setcolumnproperty(4, "ColumnTag", "iscritical")
        End If

        bRefreshable = False
        PutOutTasksXML(ObjMilestones)
        For QQ = 11 To 15
          ObjMilestones.setcolumnproperty(QQ, "SmartColumn", "Values")
        Next QQ
        ObjMilestones.setcolumnproperty(4, "Hidden", "Yes")

      Case "wallsizedgantt"
        StandardOpts2Xml(ObjMilestones)
        PutOutTasksXML(ObjMilestones)
      Case "zerodurationtasks" ' type 41 tasks

        StandardOpts2Xml(ObjMilestones)
        ' Custom templates set toolbox symbol 2 to type 41 with black fill and outline. They
        ' shrink the global symbol size to 0.5 and then apply the same symbol settings again.
        If WhichMain = "customtemplate" Then
          ObjMilestones.settoolboxsymbolproperty(2, "Type", 41)
          ObjMilestones.settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 0))
          ObjMilestones.settoolboxsymbolproperty(2, "OutlineColor", RGB(0, 0, 0))
          ObjMilestones.setglobalsymbolsize(0.5)
          ObjMilestones.settoolboxsymbolproperty(2, "Type", 41)
          ObjMilestones.settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 0))
          ObjMilestones.settoolboxsymbolproperty(2, "OutlineColor", RGB(0, 0, 0))
        End If
        ' P6 and MS Project XML files both use the zero-duration output.
        ZeroDurationTasksP6(ObjMilestones)
      Case "finishdatesplusstatus"
        setpercentcompleteforindividualbars = 1
        StandardOpts2Xml(ObjMilestones)
        If WhichMain <> "customtemplate" Then
          icriticaltasksRed = 1
        End If
        iAddProjectSummaryBars = 1
        ' The status column is retagged before the finish date output, whichever file kind was
        ' read.
        RetagP6Column("status", "schedulestatus", "Status", "", ObjMilestones)
        If bIsFileP6XML Then
          FinishdatesP6(ObjMilestones)
        Else
          Finishdatesxml(ObjMilestones)
        End If

      Case Else
        ' Any template name not listed above, including multiplebaselines and codedsymbolsandbars,
        ' gets the standard options and the generic task output.
        StandardOpts2Xml(ObjMilestones)
        If WhichMain = "customtemplate" Then
          SetToolBoxSymbolTextTransparent(Nothing, ObjMilestones)
          ObjMilestones.SetShowLinks("Off")
          iShowBaseline = 1
        End If
        PutOutTasksXML(ObjMilestones)
        If WhichMain = "customtemplate" Then
          ObjMilestones.SetShowLinks("on")
        End If

    End Select

continue_xml_enddate1:
    ' The finishing steps below run for every case that did not return or jump to exitsubxml.
    ApplyMilestoneRollUp(ObjMilestones)


    Checkfornotasks(Nothing, ObjMilestones)

    ' Dependency mode is set to 0 once all tasks are placed.
    ObjMilestones.setmiscproperty("DependencyMode", 0)

    'top part of regular building of chart
    If ptemplatename <> "percentcompletebargraph" Then
      ' The start and end dates are set from the placed tasks unless the template is
      ' percentcompletebargraph or its name starts with "code". Example: codedganttchart is
      ' skipped, while compactgantt ("comp") is not.
      If Left(ptemplatename, 4) <> "code" Then 'we are setting start and end dates here as filtering all of the tasks...need?
        SetTheStartAndEndDatesAfterMakingScheduleXml(ObjMilestones)
      End If
    End If

    ' When a P6 file carries a data date, it becomes the current date in M/d/yyyy form, and a red
    ' current date line is shown. An error is logged and the build goes on.
    If bIsFileP6XML AndAlso P6Data IsNot Nothing AndAlso P6Data.HasDataDate Then
      Try
        SetTheCurrentDate(Format(P6Data.DataDate, "M/d/yyyy"), ObjMilestones)
        ObjMilestones.setmiscproperty("CurrentDateLineColor", RGB(255, 0, 0))
        ObjMilestones.setmiscproperty("ShowCurrentDateLine", 1)
      Catch ex As Exception
        Logerrormessage("E-p6datedate", "MakeMPchart")
      End Try
    End If

    If WhichMain <> "customtemplate" Then
      ' Rows are autosized only for non-custom mains without a custom coded template, and only
      ' when iSetBestFit is 1. iReduceRows chooses argument 1 or 0.
      If IusingCustomCodedTemplate = 0 And IusingCustomCodedTemplate = 0 Then
        If iSetBestFit = 1 Then
          If iReduceRows = 1 Then
            ObjMilestones.autosizerows(1)
          Else
            ObjMilestones.autosizerows(0)
          End If
        End If
      End If
    End If

    If bNeedToSortSymbols = True Then
      ObjMilestones.sortsymbols(0)
    End If

    ObjMilestones.Refresh()

    ApplyVerticalGridlinesIfChosen(ObjMilestones)
    ApplyCriticalRowLook(ObjMilestones)

    ApplyLineColors(ObjMilestones)

    If ptemplatename = "finishdatesscattered" Or ptemplatename = "statuscodedfinishdatesscattered" Then
      ApplyScatterDateRange(ObjMilestones)
    End If

    ' The finish date spread applies to the two coded finish date names and the two scatter names.
    If ptemplatename = "codedfinishdates" Or ptemplatename = "codedstatusfinishdates" Or ptemplatename = "finishdatesscattered" Or ptemplatename = "statuscodedfinishdatesscattered" Then
      ApplyFinishDateSpread(ObjMilestones)
    End If

    ' Only the exact values "custom" and "coded" skip shadows and highlights. "customtemplate"
    ' differs from both, so it still gets them.
    If WhichMain <> "custom" And WhichMain <> "coded" Then
      Setshadowsandhighlights(ObjMilestones, WhichMain, applyshadowsandhighlights)
    End If

    ' The view is set to page 1 before the column indents and date headings are applied.
    ObjMilestones.setcurrentpage(1)

    ' Columns 1 to 20 whose tag is a name field get indented. P6 files always get 0.2. Other files
    ' get 0.15 only when the column's indent amount reads as 0, so a nonzero indent already set by
    ' a template is kept.
    If ptemplatename <> "codedsymbolsandbars" And ptemplatename <> "codedoutlined" Then
      For RR = 1 To 20
        If IsNameField(ObjMilestones.getcolumnproperty(RR, "columntag")) Then
          If bIsFileP6XML Then
            ObjMilestones.setcolumnproperty(RR, "Indent", 0.2)
          Else
            dblIndentAmount = Smartstringtodouble(CStr(ObjMilestones.getcolumnproperty(RR, "Indentamount")))
            If dblIndentAmount = 0 Then
              ObjMilestones.setcolumnproperty(RR, "Indent", 0.15)
            End If
          End If
        End If
      Next RR

      ' Date headings are applied only when no earlier step set setdateheadings to 0, as the
      ' custom branch and codedsymbolsandbars2 do.
      If setdateheadings = 1 Then
        SetDateHeadingsNewXml(ObjMilestones)
      End If
    End If

    ' Restores the logarithmic view that was turned off before the build, but only when it was 1.
    If iLogView = 1 Then
      ObjMilestones.setLogarithmicView(1)
    End If

    ApplyMagnifiedRange(ObjMilestones)


    SaveScheduleTags(ObjMilestones)

    DeleteBaselineColorTheme(ObjMilestones)
    Refreshmilestones(Nothing, ObjMilestones)

    Refreshstatusform("Import Complete.", ObjMilestones)

    ObjMilestones.SetMiscProperty("PromptForFilenameAfterFirstSave", 0)

    LogImportSummary(Nothing, ObjMilestones)

    ' The registry value is compared case-insensitively with "yes". Both branches log the task
    ' count when it is above zero and keep the schedule open. The PowerPoint branch records
    ' CompletedToPowerPoint, and the other maximizes and refreshes and records Completed.
    If LCase(Getregistrysetting("PowerPoint", "no")) = "yes" Then
      bProjectToPowerPoint = True

      If NTotalTasksImported > 0 Then
        Logthis2("Import Complete. " & CStr(NTotalTasksImported) & " tasks imported.  Copying results to PowerPoint", ObjMilestones)
      Else
        Logthis2("Import Complete.  Copying results to PowerPoint", ObjMilestones)
      End If

      Logthis2(" -------------------------------------------", ObjMilestones)
      Logthis2(" ", ObjMilestones)


      ObjMilestones.KeepScheduleOpen()
      XmlBuildResult = XmlBuildOutcome.CompletedToPowerPoint
    Else
      ObjMilestones.maximizewindow()

      If NTotalTasksImported > 0 Then
        Logthis2("Import Complete. " & CStr(NTotalTasksImported) & " tasks imported.", ObjMilestones)
      Else
        Logthis2("Import Complete", ObjMilestones)
      End If


      Logthis2(" -------------------------------------------", ObjMilestones)
      Logthis2(" ", ObjMilestones)

      ObjMilestones.refresh()
      ObjMilestones.KeepScheduleOpen()
      XmlBuildResult = XmlBuildOutcome.Completed
    End If
' Every jump here skips all remaining steps, so the cancelled and wizard builds end with
' XmlBuildResult still at None.
exitsubxml:
  End Sub

End Module

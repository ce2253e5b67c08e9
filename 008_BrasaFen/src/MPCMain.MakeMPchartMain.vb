' Builds a Milestones schedule from a Microsoft Project file by steering the Milestones automation
' object through a long, ordered series of calls. Setup reads registry settings into module-level
' variables, then pushes page, font, date and toolbox options into the Milestones object.
' Templates whose name starts with "dcma" go to a separate scorecard build. Otherwise the run
' either hands off to the wizard chart builder or picks a template branch in one large Select
' Case, then applies shared finishing steps. Every step reads and writes module-level state such
' as ptemplatename, whichmain, useroutlinelevel and the display flags, so moving a step can change
' what later steps see.
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports System.Reflection

Partial Public Module MPCMain
        ''' <summary>
        ''' Called from the wizard's backstage callback with the open Project and the Milestones
        ''' automation object; it runs the whole import and then ends with either a PowerPoint copy
        ''' or a normal cleanup. Most work is done through late-bound calls on an Object, so a
        ''' misspelled member name fails only at run time. Template names throughout are matched in
        ''' lowercase, as registry values are lowered or fixed up before the comparisons.
        ''' </summary>
        Public Sub MakeMPchartMain(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestonesMain As Object)
            'this is the new sub created to fix splash screen
            'this sub called from the wizard form through callback on backstage
            'moved here because splashscreen moved into this callback to make it show on backstage
            CommonMilesObject = ObjMilestonesMain   ' instead of each form having its own telling the objMiles.  This eliminates wizardform.
            ' Both objects are stored in shared module fields so that other routines can reach the
            ' same project and Milestones instance without having them passed in.
            CommonProjectObject = ObjProject
            CommonFunctions.GetCustomEnterpriseFieldsFromRegistry()
            ' Registry settings are loaded here and read again at the start of the normal build
            ' after Getsetregistrysettings, because values read in this first pass can change in
            ' between.
            GetRegistrySettings()

            ' These resets clear flags left over from any earlier import in the same session,
            ' since all of them live at module level and would otherwise carry into this build.
            bSetFontandSymbolSize = True
            FNname = "MakeMPchart"
            ' Clearing the coded-build flag and its report text here means the creation report
            ' shown at the end belongs only to this build; if nothing sets them again, the final
            ' report step is skipped.
            mLastBuildWasCoded = False
            mCreationReportText = ""

            ' The cancel flag starts false; the build checks it after the template branch and
            ' again at the end to choose between cancel cleanup and normal cleanup.
            bcanceltasks = False

        Try
            ' Failures while preparing the status form are swallowed so that a problem with the
            ' progress display does not stop the import.
            formstatusformx.PrepareForBuild()
        Catch ex As Exception

        End Try

            'if the selected import template is a DCMA template, jump to dcma routine
        ptemplatename = Getregistrysetting("ptemplatename", "finishdatesscattered")
        ' The match must sit at position 1, so only names that begin with "dcma" after FixedUpText
        ' take the scorecard path, and a name such as "mydcma" does not.
        If InStr(FixedUpText(ptemplatename), "dcma") = 1 Then
            Try
                formstatusformx.Show()
            Catch ex As Exception

            End Try

            ' The scorecard path skips all of the registry, page and template setup below and only
            ' maximizes the window afterwards; none of the finishing steps or the cleanup at the
            ' end of the normal path run for it.
            BuildDcmaScorecardFromProject(ObjProject, ObjMilestonesMain)
            Try
                ObjMilestonesMain.maximizewindow()
            Catch ex As Exception

            End Try
        Else
            ' The numbered Logthis calls are progress checkpoints; their numbers let a debug log
            ' show how far the build got before a failure.
            Logthis("1", "MakeMPchart", ObjMilestonesMain)
            Makenicknamestringfortag()
            ' Appending during refresh and colour cycling are switched off for a fresh build; only
            ' the basicgantt6 branch turns colour cycling back on.
            bAppendingTasksDuringRefresh = False
            bCycleColors = False

            formstatusformx.Show()
            ' The imported-task counter starts at zero here, and the closing messages only quote a
            ' count when the output routines have raised it above zero.
            NTotalTasksImported = 0
            Logthis("2", "MakeMPchart", ObjMilestonesMain)
            'set the registry setting registry setting call on samval to one
            Dim tint = 1
            ' Mode 1 is passed before the template-specific setup; the same routine is called
            ' later with mode 2, once custom tags and text have been applied.
            Getsetregistrysettings(tint)
            GetRegistrySettings()
            ' This first whichmain read defaults to "builtin"; it is read again below with a
            ' default of "wizard", and the later value is the one used by every later decision.
            whichmain = Getregistrysetting("whichmain", "builtin")

            ' Project start and finish come from the Project object only for a non-XML source; for
            ' an XML source the values already held in the module fields are kept.
            If bIsFileXML = False Then
                ProjectFinishDate = CType(ObjProject.ProjectFinish, Date)
                ProjectStartDate = CType(ObjProject.ProjectStart, Date)
            End If

            ' tmpObject and ObjMilestonesMain refer to the same Milestones object, so calls made
            ' through either name act on the same schedule.
            Dim tmpObject = ObjMilestonesMain  'objmilestonesmain is a parameter we pass into the mpchartmain sub

            Try
                ' Recording the source file name is best-effort; an older Milestones object
                ' without this member raises an error that is ignored.
                tmpObject.setlastusedmppfile(ObjProject.FullName)
            Catch ex As Exception

            End Try

            ' The debugging flag is read before the detailed logging starts so that the Logthis
            ' calls below honour it.
            Getdebuggingflag(tmpObject)

            Logthis("3", "MakeMPchart----------------------------------------------------------------------------------------", tmpObject)
            Logthis("3", "MakeMPchart----------------------------------------------------------------------------------------", tmpObject)
            bNeedToSortSymbols = True
            useroutlinelevel = Getregistrysettinginteger("useroutlinelevel", 20)
            SelectionFlag = Getregistrysetting("SelectionFlag", "all tasks")
            ' A selection value shorter than four characters after trimming, including an empty
            ' string, is replaced by "alltasks" so the task filter always gets a usable value.
            If Len(Trim(SelectionFlag)) < 4 Then
                SelectionFlag = "alltasks"
            End If
            nicknameforbuild = Getregistrysetting("nicknameforbuild", "none")

            Try
                ' An error while reading custom construct settings is logged as E1 and the build
                ' continues with whatever values those settings already had.
                Getcustomconstructsettings()
            Catch
                Logerrormessage("E1", "MakeMPchart")
            End Try

            Logthis("5", "MakeMPchart", tmpObject)
            FNname = "MakeMPChart"
            'these settings need to come after the stuff above them 
            StartSymbolNoteField = Getregistrysetting("StartSymbolNote", "none")

            FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "none")

            whichmain = LCase(Getregistrysetting("whichmain", "wizard"))
            Dim tstring As String
            ' The refresh key field is normalised through FixedUpText and handed to
            ' Setcommonuniqueid, which sets up the shared identifier used to match tasks on
            ' refresh.
            projectrefreshvariable = FixedUpText(Getregistrysetting("projectrefreshvariable", "uniqueid"))
            Setcommonuniqueid(projectrefreshvariable)

            ' A finish before the start would give a negative span, so the finish is pulled back
            ' to the start. For example, a start on day 10 and a finish on day 5 gives -5, and the
            ' finish becomes day 10, a zero-length range.
            If SmarterC1INT(DateDiff("d", ProjectStartDate, ProjectFinishDate)) < 0 Then
                ProjectFinishDate = ProjectStartDate
            End If
            Logthis("5", "MakeMPchart", tmpObject)

            Try
                ' The page and overall date limits start as the project start and finish; later
                ' steps such as SetTheStartAndEndDatesAfterMakingSchedule can widen or narrow them
                ' once tasks are placed. If reading these properties fails, the previous values
                ' stay.
                Logthis("start: " & ObjProject.ProjectStart & "finish: " & ObjProject.ProjectFinish, "MakeMPChart", tmpObject)
                'find the earliest date in the chart
                pageearliestday = ObjProject.ProjectStart
                pagelatestday = ObjProject.ProjectFinish
                earliestday = ObjProject.ProjectStart
                latestday = ObjProject.ProjectFinish

            Catch ex As Exception

            End Try

            ' Font and symbol sizes are set from the project before the refresh, so the first
            ' redraw already uses them.
            Setfontandsymbolsizes(ObjProject, tmpObject)

            tmpObject.refresh()
            Try
                'if the user pressed the escape key before the chart is even created this error can occur
                tmpObject.resetescapekey()
                SetTheCurrentDate("reset", tmpObject)
            Catch ex As Exception
                DoStandardMessageBox("There has been an error in the wizard.  An error can be generated if Milestones Professional is closed while the wizard is running.  It can also be generated if a schedule in Milestones Professional is closed while the wizard is running")
                CleanupAndEnd(ObjProject, tmpObject)
            End Try

            ' The wizard forces Milestones into "normal Log View" (not logarithmic).
            'the wizard asks for the setting of the page in 3 different places.   first save it here.
            'restore it before we put out the chart.

            iLogView = tmpObject.GetLogarithmicView()
            ' The current log-view state is saved in iLogView; a value of 1 switches the view off
            ' for the build and is switched back on near the end, just before the magnified range
            ' is applied.
            If iLogView = 1 Then
                tmpObject.setlogarithmicview(0)
            End If

            ' Baseline display, links and date headings start switched on; template branches
            ' change these flags, and setdateheadings is read again after the Select Case to
            ' decide whether date headings are built.
            iShowBaseline = 1
            DontDoLinks = 0
            setdateheadings = 1

            ' Custom task-link display settings are read before the window is maximized and before
            ' any task lines are written.
            GetCustomTaskLinksShown(tmpObject)

            tmpObject.maximizewindow()

            Logthis("6", "MakeMPchart", tmpObject)
            ' This log entry goes to the Milestones object's own log, separate from the debug
            ' Logthis calls, and records which file and template produced the schedule.
            tmpObject.AddLogEntry("Importing from Project file: " & MSProjectFileName & " using template: " & ptemplatename)

            ' These two properties are forced only for builds that do not use a custom construct
            ' template; custom construct templates keep the values they already hold.
            If BUsingCustomConstructTemplate = False Then
                ' Heat #12647, re-added this because it messed up the groupings stuff and the months
                tmpObject.setmiscproperty("HighlightSymbolsWithNotes", 0)
                tmpObject.setmiscproperty("HideTimeInSmartCols", 1)
            End If

            Logthis("7", "MakeMPchart", tmpObject)
            ' The outline level is kept in 1 to 20, and anything outside goes to 20. Later rollups
            ' run only for levels from 1 to 19, so 20 means no rollup; for example, a stored 0
            ' becomes 20 and no rollup is done.
            If useroutlinelevel < 1 Or useroutlinelevel > 20 Then
                useroutlinelevel = 20
            End If

            ' -1 marks that no stoplight column is in use; only the projectstatusreport1 and
            ' topleveltasks branches set real column numbers.
            ScheduleStopLightColumn = -1
            CostStoplightcolumn = -1
            bnotesok = True

            'If the user has increased the font, make a note of it so the column size can be increased later.

            Try
                ' The font size of font slot 1 is kept so column widths can grow with it later;
                ' text that cannot be parsed gives 10, and an exception gives 12.
                columnfontsize = SmartStringToInt(tmpObject.getfontsize(1), 10)
            Catch
                Logerrormessage("E2", "MakeMPchart")
                columnfontsize = 12
            End Try

            Logthis("8", "MakeMPchart", tmpObject)

            ' Built-in and wizard builds get the smallest page margins and, when outline shading
            ' is 2, gridline and shade settings for rows 0 to 2. Custom templates instead keep
            ' their legend height, switch off date headings, and take their template name from
            ' CustomTemplateType unless they use a custom construct template.
            If whichmain <> "customtemplate" And Not BUsingCustomConstructTemplate Then
                ' should always use smallest acceptable margins
                Setminpagewidth(tmpObject)

                If outlineshading = 2 Then
                    tmpObject.setschedulegridlinesandshades(0, -1, 0, -1, 0, 0, 0)
                    tmpObject.setschedulegridlinesandshades(1, -1, 0, -1, 0, 0, 0)
                    tmpObject.setschedulegridlinesandshades(2, -1, 0, -1, 0, 0, 0)
                End If
            Else
                LegendHeight = Smartstringtodouble(tmpObject.getlegendproperty(1, "height"))
                setdateheadings = 0
                'if he chose customtemplate, then set the name of the template to the template type that he used

                If Not BUsingCustomConstructTemplate Then
                    ptemplatename = CustomTemplateType
                End If
            End If

            Logthis("9", "MakeMPchart", tmpObject)

            ' Split durations are turned on and the schedule is widened to 20 columns before any
            ' task lines are written, because the column loops below and the column numbers used
            ' in the branches go up to 20.
            tmpObject.setmiscproperty("splitduration", 1)
            'set the default number of lines here

            tmpObject.use20columns()

            ' Schedules start out refreshable; branches whose output cannot be refreshed set
            ' bRefreshable to False.
            bRefreshable = True

            If whichmain = "customtemplate" Then
                'insert tag codes into schedule based on which ones are now in place
                GetScheduleTags(tmpObject)
            End If


            If whichmain = "customtemplate" Then
                'set all the shared specific text variables for the custom chart.
                CustomTextFromRegistry()

            End If
            ' The second settings pass runs after any custom tags and custom text have been
            ' placed.
            tint = 2 'save settings needed after milesg.doc is run  need to save information but the registry keys change

            Getsetregistrysettings(tint)

            Logthis("9.1", "MakeMPchart", tmpObject)

            Try
                ' Existing task lines are deleted before output, except for the
                ' codedsymbolsandbars templates and custom coded templates that keep their
                ' template look. An error here or in SetStandardOptions is logged as E3 and the
                ' build continues.
                If ptemplatename <> "codedsymbolsandbars" And ptemplatename <> "codedsymbolsandbars2" Then
                    If Not CustomCodedKeepsTemplateLook() Then
                        tmpObject.DeleteAllTaskLines()
                    End If
                End If

                Logthis("10", "MakeMPchart", tmpObject)

                SetStandardOptions(ObjProject, tmpObject)

                Logthis("11", "MakeMPchart", tmpObject)

            Catch
                Logerrormessage("E3", "MakeMPchart")
            End Try


            ' Get Status date from project

            Try
                Logthis("12", "MakeMPchart", tmpObject)

                ' The status date is taken in order of preference: the project status date, then
                ' the project current date, then the Milestones current date. MDateChk decides
                ' whether each value counts as a date, and any exception falls back to the
                ' Milestones current date.
                If MDateChk(ObjProject.StatusDate, ObjMilestonesMain) Then
                    projectstatusdate = ObjProject.StatusDate
                ElseIf MDateChk(ObjProject.CurrentDate, ObjMilestonesMain) Then
                    projectstatusdate = ObjProject.CurrentDate
                Else
                    projectstatusdate = tmpObject.getcurrentdate
                End If

                Logthis("13", "MakeMPchart", tmpObject)
            Catch
                Logerrormessage("E4", "MakeMPchart")
                projectstatusdate = tmpObject.getcurrentdate
            End Try

            Dim tstr As String
            tstr = "codedsymbolsandbarsrownumber"
            ' The three coded symbols-and-bars settings are read under their own registry names
            ' with the defaults shown, and are held in module fields for the coded output
            ' routines.
            codedsymbolsandbarsRowNumber = Getregistrysetting(tstr, "number1")
            tstr = "codedsymbolsandbarssymbology"
            codedsymbolsandbarsSymbology = Getregistrysetting(tstr, "number2")
            tstr = "codedsymbolsandbarstoolbox"
            codedsymbolsandbarsToolbox = Getregistrysetting(tstr, "number3")

            'reassign the templatename due to a change in name from aheadbehindschedule to finishvariance
            If ptemplatename = "aheadbehindschedule" Then
                ptemplatename = "finishvariance2"
            End If
            If ptemplatename = "baseline+scheduledfinish" Then
                ptemplatename = "finishvariance2"
            End If

            Logthis("14", "MakeMPchart", tmpObject)

            ' Custom templates read their tags and custom text again here and run the second
            ' settings pass twice, then store ptemplatename, which by now holds the custom
            ' template's type, under the "ptemplatename" key.
            If whichmain = "customtemplate" Then
                'insert tag codes into schedule based on which ones are now in place
                GetScheduleTags(tmpObject)

                'Insert custom text based on which ones are now in place
                CustomTextFromRegistry()
                tint = 2
                Getsetregistrysettings(tint)

                tint = 2
                Getsetregistrysettings(tint)

                'add the template on the schedule.  this is storing the template type of customtemplate.

                tstring = "ptemplatename"
                Saveregistrysetting(tstring, ptemplatename)
            End If


            Logthis("15", "MakeMPChart" & whichmain, tmpObject)

            ' Wizard and built-in builds treat Saturday and Sunday as non-working; custom and
            ' coded builds keep the template's own setting.
            If whichmain = "wizard" Or whichmain = "builtin" Then
                tmpObject.setmiscproperty("worksaturday", CType("0", String))
                tmpObject.setmiscproperty("worksunday", CType("0", String))
            End If

            Logthis("15.5", "MakeMPChart" & whichmain, tmpObject)

            If whichmain = "wizard" Then
                ' In wizard mode the template name comes from WizardSymbologyType, not from the
                ' registry, so the icon check and the chart builder both use the wizard's choice.
                ptemplatename = WizardSymbologyType
                ' Icon-based symbology loads the icon toolbox from the project icon field; any
                ' other symbology clears the icon toolbox so icons from an earlier build are not
                ' reused.
                If IconTemplate(ptemplatename) Then
                    SetUpIconToolbox(ObjProject, tmpObject, "projecticonfield", "")
                Else
                    'the symbologytype is not an icon based template
                    ClearIconToolbox()
                End If
                'setting status bar
                If bIsFileXML = False Then
                    Logthis2("Creating Milestones schedule from File: " & ObjProject.FullName & " Project version: " & msprojectversion, tmpObject)
                End If
                'setting status bar
                Logthis2("Main choice: " & whichmain & " Import Choice: " & WizardSymbologyType, tmpObject)


                ' The wizard path builds the whole chart in MakeWizardChart and then goes on to
                ' the shared ending at getoutofthesub. It skips the Select Case and the finishing
                ' steps that follow it, such as the cancel check, date headings, symbol sorting
                ' and the log-view restore.
                MakeWizardChart(ObjProject, tmpObject)
            Else


                Logthis("16", "MakeMPChart" & whichmain, tmpObject)

                ' Any name containing "multiplebaselin" is treated as the multiplebaselines
                ' template; for example, "multiplebaselines2" becomes "multiplebaselines" and
                ' reaches that branch.
                If InStr(ptemplatename, "multiplebaselin") > 0 Then ptemplatename = "multiplebaselines"

                ' Only built-in builds record the template and major type as the last used, so
                ' custom and coded builds leave the last built-in choice unchanged.
                If whichmain = "builtin" Then
                    tstring = "lasttemplateused"
                    Saveregistrysetting(tstring, ptemplatename)
                    tstring = "lastmajortypestring"
                    Saveregistrysetting(tstring, majortypestring)
                End If

                Logthis("17", "MakeMPChart" & whichmain, tmpObject)

                'set column variables for each template
                If tasks Is Nothing Then
                    ' The task collection is fetched from the project only when no earlier code
                    ' has filled it, so a collection set elsewhere is used as is.
                    tasks = ObjProject.Tasks
                End If

                Logthis2("Creating Milestones schedule from File: " & ObjProject.FullName & " Project version: " & msprojectversion, tmpObject)

                ' GetFullUpperCaseText turns the template key into a display title for the status
                ' log; the key itself is passed as both arguments.
                Dim templateTitle As String = GetFullUpperCaseText(ptemplatename, ptemplatename)
                Logthis2("Main choice: " & whichmain & " Import Choice: " & templateTitle, tmpObject)

                Logthis("18", "MakeMPChart" & whichmain, tmpObject)
                'turn off baseline color changing
                bCycleColors = False

                Logthis("19", "MakeMPChart" & ptemplatename, tmpObject)

                ' Schedule tags are read for every mode except built-in and coded, which covers
                ' custom templates and any other whichmain value.
                If whichmain <> "builtin" And whichmain <> "coded" Then
                    'and get the rest of the user options tag category
                    GetScheduleTags(tmpObject)

                End If


                If whichmain = "customtemplate" Then
                    'fixed a problem with deleting all text in a custom template forever and ever.
                    CustomTextFromRegistry()
                End If


                tint = 2
                'set up the ini or registry changes to the custom text once it's on the schedule. Set tint equal to 2, one for the wizard

                Getsetregistrysettings(tint)


                ' Coded builds check the coded icon list and use the swimlane icon field; other
                ' builds check the normal icon list and use the project icon field. When neither
                ' matches, the icon toolbox is cleared.
                If whichmain = "coded" AndAlso MPCIconField.IconCodedTemplate(ptemplatename) Then
                    SetUpIconToolbox(ObjProject, tmpObject, "projectswimiconfield", "")

                ElseIf whichmain <> "coded" AndAlso MPCIconField.IconTemplate(ptemplatename) Then
                    SetUpIconToolbox(ObjProject, tmpObject, "projecticonfield", "")

                Else
                    'the symbologytype is not an icon based template
                    ClearIconToolbox()

                End If

                ' Default schedule notes are applied before any template branch runs, so a branch
                ' can still change note settings afterwards.
                ApplyScheduleNoteDefaultsForBuild(tmpObject)


                If whichmain = "customtemplate" Then
                    ' A custom template whose type contains a hyphen is a wizard symbology type.
                    ' For example, a type of "ganttbars-current" is built by MakeWizardChart and
                    ' jumps straight to the shared ending, never reaching its own Case below.
                    If InStr(ptemplatename, "-") > 0 Then
                        WizardSymbologyType = ptemplatename
                        Logthis2("Main choice: " & whichmain & " Import Choice: " & WizardSymbologyType, tmpObject)
                        MakeWizardChart(ObjProject, tmpObject)
                        GoTo getoutofthesub
                    End If
                End If

                ' The trimmed template name selects the branch. Most branches call Standardopts2,
                ' set module flags, call one output routine and then adjust columns or properties
                ' on the finished schedule. Branches without Standardopts2 go straight to their
                ' output routine, and an unknown name falls to Case Else, a standard task output.
                Select Case Trim(ptemplatename)
                Case "baselineplusactualswithstatus"
                    Standardopts2(ObjProject, tmpObject)

                    iShowBaseline = 1
                    ' The current date is set from projectcurrentdate before the tasks are
                    ' written, so date-dependent drawing uses it.
                    SetTheCurrentDate(FormatTheDateStringShort(tmpObject, projectcurrentdate), tmpObject)

                    PutOutTasks(ObjProject, tmpObject)


                Case "basicgantt"
                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasks(ObjProject, tmpObject)

                Case "basicgantt3"
                    Standardopts2(ObjProject, tmpObject)

                    iShowBaseline = 0

                    StartSymbolTextLine2 = "none"
                    StartSymbolTextLine3 = "none"
                    FinishSymbolTextLine1 = "none"
                    FinishSymbolTextLine2 = "none"
                    FinishSymbolTextLine3 = "none"
                    'put text next to taskbars

                    bSetFontandSymbolSize = False
                    PutOutTasks(ObjProject, tmpObject)
                    CenterStartTextOnBars(tmpObject)


                Case "basicgantt4"
                    Standardopts2(ObjProject, tmpObject)

                    iShowBaseline = 0

                    StartSymbolTextLine1 = "name"
                    StartSymbolTextLine2 = "finish"
                    StartSymbolTextLine3 = "none"
                    FinishSymbolTextLine1 = "none"
                    FinishSymbolTextLine2 = "none"
                    FinishSymbolTextLine3 = "none"
                    'put text next to taskbars

                    bSetFontandSymbolSize = False
                    ' Percent complete is shown on individual bars and critical tasks are not
                    ' coloured red; these flags are set before the output call so they are in
                    ' place while it runs.
                    setpercentcompleteforindividualbars = 1
                    icriticaltasksRed = 0
                    PutOutTasks(ObjProject, tmpObject)

                Case "basicgantt5"
                    bSetFontandSymbolSize = False
                    Standardopts2(ObjProject, tmpObject)
                    iShowBaseline = 1
                    bCycleColors = False

                    PutOutTasks(ObjProject, tmpObject)
                Case "basicgantt8"
                    bSetFontandSymbolSize = False
                    Standardopts2(ObjProject, tmpObject)
                    iShowBaseline = 0

                    ' basicgantt8 enlarges symbols to 1.25 before output and turns off column
                    ' setup, so the output routine leaves the existing columns as they are.
                    tmpObject.setglobalsymbolsize(1.25)

                    bCycleColors = False
                    bsetupthecolumns = False
                    PutOutTasks(ObjProject, tmpObject)

                Case "basicgantt6"

                    ' basicgantt6 is the only branch that turns colour cycling on, starting at
                    ' colour 1 with dependencies hidden. The global symbol size is set to 1.25
                    ' both before and after the output.
                    ganttshowdependencies = 0
                    iCurrentColor = 1
                    bSetFontandSymbolSize = False
                    iShowBaseline = 0

                    bCycleColors = True

                    Standardopts2(ObjProject, tmpObject)
                    tmpObject.setglobalsymbolsize(1.25)
                    PutOutTasks(ObjProject, tmpObject)
                    tmpObject.setglobalsymbolsize(1.25)

                Case "basicgantt7"
                    iCurrentColor = 1
                    bSetFontandSymbolSize = False
                    iShowBaseline = 1

                    bCycleColors = False

                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasks(ObjProject, tmpObject)

                Case "multiplebaselines"
                    Standardopts2(ObjProject, tmpObject)
                    tstring = "ptemplatename"
                    ' The multiplebaselines name is saved under the "ptemplatename" key before
                    ' output; the multiple-baseline routine replaces PutOutTasks for this
                    ' template.
                    Saveregistrysetting(tstring, "multiplebaselines")
                    Putoutmultiplebaselines(ObjProject, tmpObject)

                Case "basicgantt2"
                    Standardopts2(ObjProject, tmpObject)
                    'set baseline shading off but don't change the preference
                    isBaselineOn = 0
                    tmpObject.setmiscproperty("summaryBarIgnoreFillToStatus", 0)
                    tmpObject.SetSummaryBarDisplay(2)
                    bSetFontandSymbolSize = False
                    setpercentcompleteforindividualbars = 1

                    'put text next to taskbars

                    PutOutTasks(ObjProject, tmpObject)
                    ' put names and finish dates in column
                    tmpObject.setcolumnproperty(1, "indent", 0.15)
                    ' Column 11 is given alignment 1, font style 2 and font size 9 after the tasks
                    ' exist; for custom templates column 2's smart column is removed and a rollup
                    ' runs for outline levels 1 to 19.
                    tmpObject.setcolumnproperty(11, "textalign", 1)
                    tmpObject.setcolumnproperty(11, "fontstyle", 2)
                    tmpObject.setcolumnproperty(11, "fontsize", 9)
                    If whichmain = "customtemplate" Then
                        'cancel the percent complete column
                        tmpObject.setcolumnproperty(2, "SmartColumn", CType("none", String))
                        If useroutlinelevel > 0 And useroutlinelevel < 20 Then
                            tmpObject.RollUpTaskLines(useroutlinelevel)
                        End If
                    End If

                Case "budgetvsactual", "workremainingvsmoneyremaining", "workremaining"
                    Standardopts2(ObjProject, tmpObject)
                    ' workremaining is renamed before output so the output routine and the later
                    ' steps treat it as workremainingvsmoneyremaining.
                    If ptemplatename = "workremaining" Then
                        ptemplatename = "workremainingvsmoneyremaining"
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    If useroutlinelevel > 0 And useroutlinelevel < 20 Then
                        tmpObject.RollUpTaskLines(useroutlinelevel)
                    End If

                Case "codedfinishdates", "codedfinishdates2", "codedstatusfinishdates"
                    ' The status-coloured variant is picked by exact name and stored in
                    ' mCodedStatusSymbols for the coded output routine; both other names give
                    ' False.
                    mCodedStatusSymbols = (ptemplatename = "codedstatusfinishdates")

                    setpercentcompleteforindividualbars = 1

                    icriticaltasksRed = 0
                    ' The baseline choice is read from the registry with a default of 1, and
                    ' Hidebaseline is set to its opposite: 1 shows the baseline (Hidebaseline 0),
                    ' and any other value hides it.
                    iShowBaseline = Getregistrysettinginteger("iShowBaseline", "1")
                    'put in registry key or file for baseline and status milestone
                    If iShowBaseline = 1 Then
                        ObjMilestonesMain.setmiscproperty("Hidebaseline", 0)
                    Else
                        ObjMilestonesMain.setmiscproperty("Hidebaseline", 1)
                    End If

                    bsetupthecolumns = False

                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasksCoded(ObjProject, tmpObject)

                Case "codedoutlined"
                    Standardopts2(ObjProject, tmpObject)
                    icriticaltasksRed = 0
                    PutOutTasksCodedOutlined(ObjProject, tmpObject)
                Case "codedsymbolswithslips"
                    bsetupthecolumns = False
                    Standardopts2(ObjProject, tmpObject)
                    icriticaltasksRed = 0
                    ' Column setup is turned off both before and after the coded output, and
                    ' summary bars are set not to ignore fill-to-status, with the baseline summary
                    ' bar kept visible.
                    PutOutTasksCoded(ObjProject, tmpObject)
                    bsetupthecolumns = False
                    tmpObject.setmiscproperty("summaryBarIgnoreFillToStatus", 0)
                    tmpObject.SetHideBaselineSummaryBar("Off")

                Case "codedpresentationtimeline", "birdsonthewire"

                    ' birdsonthewire outside coded mode is built as a presentation timeline and
                    ' jumps past the coded output to getoutofselectcase.
                    ' codedpresentationtimeline, or birdsonthewire in coded mode, goes through
                    ' titles and the coded output.
                    If whichmain <> "coded" Then
                        If FixedUpText(ptemplatename & "") = "birdsonthewire" Then
                            setpercentcompleteforindividualbars = 1
                            Standardopts2(ObjProject, tmpObject)
                            PutOutTasksPresentationTimeline(ObjProject, tmpObject)
                            GoTo getoutofselectcase
                        End If
                    End If

                    setpercentcompleteforindividualbars = 1
                    bsetupthecolumns = False
                    Standardopts2(ObjProject, tmpObject)
                    icriticaltasksRed = 0
                    GetTitles()
                    PutOutTasksCoded(ObjProject, tmpObject)

                Case "codedsymbolsandbars"
                    ' codedsymbolsandbars goes straight to its own routine with no Standardopts2
                    ' call, and its task lines were not deleted earlier.
                    PutOutTasksCodedSymbolsAndBars(ObjProject, tmpObject)

                Case "codedsymbolsandbars2"
                    setpercentcompleteforindividualbars = 1
                    bsetupthecolumns = False
                    Standardopts2(ObjProject, tmpObject)
                    ' Date headings are switched off here; the date-range and heading step after
                    ' the Select Case already skips any name that starts with "code".
                    setdateheadings = 0
                    PutOutTasksCoded(ObjProject, tmpObject)

                Case "codedganttchart", "codedganttbars", "codedstatuscoloredbarchart"
                    ' As with the coded finish-date branch, the exact name sets the
                    ' status-coloured-bars flag that the coded output routine reads.
                    mCodedStatusBars = (ptemplatename = "codedstatuscoloredbarchart")
                    icriticaltasksRed = 0
                    bsetupthecolumns = False

                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasksCoded(ObjProject, tmpObject)
                    bsetupthecolumns = False

                Case "codedsymbols", "codedsummary"
                    Standardopts2(ObjProject, tmpObject)
                    bsetupthecolumns = False

                    ' Errors while setting the current date are ignored so the coded symbols still
                    ' get built.
                    Try
                        SetTheCurrentDate(FormatTheDateStringShort(tmpObject, projectcurrentdate), tmpObject)

                    Catch

                    End Try
                    tmpObject.setmiscproperty("summaryBarIgnoreFillToStatus", 0)
                    tmpObject.SetHideBaselineSummaryBar("Off")
                    PutOutTasksCodedSymbols(ObjProject, tmpObject)
                    ' Date ranges are recomputed here because names starting with "code" are left
                    ' out of the general date-range step after the Select Case.
                    RecomputeDateRanges(tmpObject)

                Case "combination"
                    Standardopts2(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        ' For custom templates, toolbox symbol 2 is set to type 41 in black at
                        ' size 0.65 before formatting, then switched to a blue fill.
                        ' useroutlinelevel is forced to 1 before the combination summary, and the
                        ' blue fill is set again after it.
                        tmpObject.settoolboxsymbolproperty(2, "Type", 41)
                        tmpObject.settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 0))
                        tmpObject.settoolboxsymbolproperty(2, "OutlineColor", RGB(0, 0, 0))
                        tmpObject.setglobalsymbolsize(0.65)

                        FormatTheSchedule(ObjProject, tmpObject)
                        tmpObject.settoolboxsymbolproperty(2, "Type", 41)
                        tmpObject.settoolboxsymbolproperty(2, "OutlineColor", RGB(0, 0, 0))
                        tmpObject.settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 255))
                        useroutlinelevel = 1
                    End If

                    TasksComboSummary(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        tmpObject.settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 255))
                    End If

                Case "compactgantt"
                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasks(ObjProject, tmpObject)

                Case "compactsequentialtasks"
                    Standardopts2(ObjProject, tmpObject)
                    ' The horizontal connector fill is set both before and after the compact
                    ' sequential output, and the status date line is hidden once the tasks are
                    ' placed.
                    tmpObject.settoolboxHorizontalConnectorProperty(1, "fillcolor", RGB(255, 255, 213))

                    PutOutTasksCompactSequential(ObjProject, tmpObject)
                    tmpObject.settoolboxHorizontalConnectorProperty(1, "fillcolor", RGB(255, 255, 213))
                    tmpObject.setmiscproperty("ShowStatusDateLine", 0)


                Case "condensedearnedvalue"

                    Standardopts2(ObjProject, tmpObject)
                    ' Column tags are set before output so the output routine fills the right
                    ' columns: columns tagged "leave" are kept as they are, while 3, 4 and 5 get
                    ' cost and name data. The earned-value smart columns are set afterwards, on
                    ' the columns that now exist.
                    tmpObject.setcolumnproperty(1, "columntag", "leave")
                    tmpObject.setcolumnproperty(2, "columntag", "leave")
                    tmpObject.setcolumnproperty(3, "columntag", "actualcost")
                    tmpObject.setcolumnproperty(4, "columntag", "baselinecost")
                    tmpObject.setcolumnproperty(5, "columntag", "name")
                    tmpObject.setcolumnproperty(11, "columntag", "leave")
                    tmpObject.setcolumnproperty(12, "columntag", "leave")
                    tmpObject.setcolumnproperty(13, "columntag", "leave")
                    tmpObject.setcolumnproperty(14, "columntag", "leave")
                    tmpObject.setcolumnproperty(15, "columntag", "values")
                    PutOutTasks(ObjProject, tmpObject)
                    tmpObject.setcolumnproperty(1, "SmartColumn", CType("EV-EV", String))
                    tmpObject.setcolumnproperty(2, "SmartColumn", CType("EV-PV", String))
                    tmpObject.setcolumnproperty(3, "SmartColumn", CType("EV-AC", String))
                    tmpObject.setcolumnproperty(4, "SmartColumn", CType("EV-BAC", String))
                    tmpObject.setcolumnproperty(11, "SmartColumn", CType("EV-SV", String))
                    tmpObject.setcolumnproperty(12, "SmartColumn", CType("EV-CV", String))
                    tmpObject.setcolumnproperty(13, "SmartColumn", CType("EV-SPI", String))
                    tmpObject.setcolumnproperty(14, "SmartColumn", CType("EV-CPI", String))
                    tmpObject.setcolumnproperty(15, "SmartColumn", CType("values", String))

                Case "condensedfinishdates"
                    setpercentcompleteforindividualbars = 1
                    Standardopts2(ObjProject, tmpObject)
                    If whichmain <> "customtemplate" Then
                        icriticaltasksRed = 1
                    End If
                    CondensedFinishDates(ObjProject, tmpObject)


                    If whichmain = "customtemplate" Then
                        tmpObject.settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 255))
                    End If

                Case "costvariance2"
                    If whichmain = "customtemplate" Then SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                    Standardopts2(ObjProject, tmpObject)
                    bRefreshable = False
                    PutOutTasks(ObjProject, tmpObject)

                Case "costandschedulestoplight"
                    If whichmain = "customtemplate" Then SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                    Standardopts2(ObjProject, tmpObject)
                    bRefreshable = False
                    PutOutTasks(ObjProject, tmpObject)

                    If whichmain <> "customtemplate" Then
                        tmpObject.setglobalsymbolsize(1.15)
                        tmpObject.setcolumnproperty(1, "Indent", 0.15)
                    End If

                Case "costaccountplan"
                    'earned value fields

                    Standardopts2(ObjProject, tmpObject)
                    ' Earned-value branches follow one order: set up the value sets, set their
                    ' alignment, add the named sets, write the tasks, and then apply the global
                    ' value sets with -1. Adding sets after the tasks are written would leave them
                    ' out of that output.
                    SetupTHEevvaluesets(ObjProject, tmpObject, Nothing)
                    Setvaluesetalignments(ObjProject, tmpObject, Nothing)

                    AddValueSet("PV", 1, ObjProject, tmpObject)

                    AddValueSet("EV", 1, ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        isDateSensitive = 0
                        iShowBaseline = 1
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    Setglobalvaluesets(ObjProject, tmpObject, Nothing, -1)

                Case "costsummarywithgraph"

                    Standardopts2(ObjProject, tmpObject)

                    PutOutAllTasksStandardOptions(ObjProject, tmpObject)

                Case "costvariance"
                    If whichmain = "customtemplate" Then tmpObject.setcolumnproperty(13, "Smartcolumn", CType("Calculation", String))
                    Standardopts2(ObjProject, tmpObject)
                    ' For custom templates, column 13 becomes a calculation column before output
                    ' and dependencies are hidden; after output, toolbox symbol 1 is given the
                    ' "Baseline" special, summary bars are set to display 0, and column 3 indent
                    ' and column 2 alignment are adjusted.
                    If whichmain = "customtemplate" Then ganttshowdependencies = 0

                    PutOutTasks(ObjProject, tmpObject)

                    If whichmain = "customtemplate" Then
                        tmpObject.settoolboxsymbolproperty(1, "Special", CType("Baseline", String))
                        tmpObject.SetSummaryBarDisplay(0)
                        tmpObject.setcolumnproperty(3, "Indent", 0.15)
                        tmpObject.setcolumnproperty(2, "TextAlign", 0)

                    End If

                Case "costvariance1"
                    Standardopts2(ObjProject, tmpObject)
                    bRefreshable = False
                    'earned value fields
                    If bIsFileXML = False Then
                        SetupTHEevvaluesets(ObjProject, tmpObject, Nothing)
                        Setvaluesetalignments(ObjProject, tmpObject, Nothing)

                        AddValueSet("AC", 1, ObjProject, tmpObject)
                        AddValueSet("Baseline Cost", 1, ObjProject, tmpObject)
                    End If
                    If bIsFileXML Then
                        tmpObject.setvaluesetproperty(1, "type", "3")
                        tmpObject.setvaluesetproperty(2, "type", "3")
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    Setglobalvaluesets(ObjProject, tmpObject, Nothing, -1)
                    'if this is a custom template, then there is no need to change things to a bar.
                    If whichmain <> "customtemplate" Then
                        tmpObject.setcalculationcolumnproperties(2, "DisplayNumberAlso", 1)
                        tmpObject.setcalculationcolumnproperties(2, "IndicatorAlign", 1)
                        tmpObject.setcalculationcolumnproperties(2, "SymbolSize", 1.0)
                        tmpObject.setcolumnproperty(2, "NumberDecimals", 0)
                        'format as bar charts

                        tmpObject.setcolumnproperty(1, "Indent", 0.15)

                    End If

                Case "cpispievfields", "cpispievfields(timephased)", "evcpispievfields"
                    'earned value chart

                    Standardopts2(ObjProject, tmpObject)

                    SetupTHEevvaluesets(ObjProject, tmpObject, Nothing)

                    AddValueSet("PV", 1, ObjProject, tmpObject)
                    AddValueSet("EV", 1, ObjProject, tmpObject)
                    AddValueSet("AC", 1, ObjProject, tmpObject)
                    AddValueSet("Baseline Cost", 1, ObjProject, tmpObject)
                    AddValueSet("Cost", 1, ObjProject, tmpObject)
                    ' SPI and CPI are added with a second argument of 2, while the cost and value
                    ' sets use 1.
                    AddValueSet("SPI", 2, ObjProject, tmpObject)
                    AddValueSet("CPI", 2, ObjProject, tmpObject)
                    Setvaluesetalignments(ObjProject, tmpObject, Nothing)
                    PutOutTasks(ObjProject, tmpObject)
                    Setglobalvaluesets(ObjProject, tmpObject, Nothing, -1)

                Case "criticalpathonly" 'Historically, this was a template option, but not an option in the V6 wizard
                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasks(ObjProject, tmpObject)

                Case "criticaltasks"
                    Standardopts2(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then iShowBaseline = 1
                    PutOutTasks(ObjProject, tmpObject)

                Case "currentvsexpectedcosts", "currentvsexpectedcosts(timephased)"
                    Standardopts2(ObjProject, tmpObject)
                    SetupTHEevvaluesets(ObjProject, tmpObject, Nothing)

                    Setvaluesetalignments(ObjProject, tmpObject, Nothing)

                    AddValueSet("AC", 1, ObjProject, tmpObject)
                    AddValueSet("Baseline Cost", 1, ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        bRefreshable = False
                        iShowBaseline = 1
                        Dim calcSymbolSize As Double
                        calcSymbolSize = 0.9
                        ' The calculation symbol shrinks with lines per page: 22 lines gives 0.7
                        ' and 28 gives 0.6. Above 30 lines the value is 0.5, which fails the ">
                        ' 0.5" test, so the symbol size is left as it was.
                        If LinesPerPage > 20 Then
                            calcSymbolSize = 0.7
                        End If
                        If LinesPerPage > 25 Then
                            calcSymbolSize = 0.6
                        End If
                        If LinesPerPage > 30 Then
                            calcSymbolSize = 0.5
                        End If
                        If calcSymbolSize > 0.5 Then
                            tmpObject.setcalculationcolumnproperties(12, "SymbolSize", calcSymbolSize)
                        End If
                        tmpObject.setcolumnproperty(12, "Smartcolumn", "Values")
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        tmpObject.setcolumnproperty(12, "Smartcolumn", "Values")
                    End If
                    Setglobalvaluesets(ObjProject, tmpObject, Nothing, -1)


                Case "currentplan"
                    iShowBaseline = 0
                    ' Both currentplan branches skip Standardopts2 and differ only in the baseline
                    ' flag they set before output.
                    PutOutTasks(ObjProject, tmpObject)

                Case "currentplanplusbaseline"

                    iShowBaseline = 1
                    PutOutTasks(ObjProject, tmpObject)

                Case "datecomparison", "datecomparison1"

                    Standardopts2(ObjProject, tmpObject)

                    If whichmain <> "customtemplate" Then
                        icriticaltasksRed = 1
                    End If
                    ' Custom templates get a legend height of 1.0 before the date comparison is
                    ' built; other builds get red critical tasks.
                    If whichmain = "customtemplate" Then tmpObject.SetLegendHeight(1.0)

                    DateComparison(ObjProject, tmpObject)

                Case "detailedgantt", "projectstatusreport"
                    'Everything on project
                    'set list so that every column is accounted for

                    Standardopts2(ObjProject, tmpObject)

                    PutOutTasks(ObjProject, tmpObject)

                    If whichmain = "customtemplate" Then
                        ' The rollup runs only for outline levels 1 to 19, so the default of 20
                        ' leaves every task line expanded.
                        If (useroutlinelevel > 0 And useroutlinelevel < 20) Then tmpObject.RollUpTaskLines(useroutlinelevel)
                    End If


                Case "dynamicrollup"
                    Standardopts2(ObjProject, tmpObject)

                    GetTitles()
                    PutOutTasksCoded(ObjProject, tmpObject)

                Case "dashboardchart6", "dashboardchart7", "dashboardchart8", "dashboardchart9", "projectdashboard0"
                    Standardopts2(ObjProject, tmpObject)

                    SetupTHEevvaluesets(ObjProject, tmpObject, Nothing)

                    Setvaluesetalignments(ObjProject, tmpObject, Nothing)

                    AddValueSet("PV", 1, ObjProject, tmpObject)

                    AddValueSet("EV", 1, ObjProject, tmpObject)
                    AddValueSet("AC", 1, ObjProject, tmpObject)
                    AddValueSet("Baseline Cost", 1, ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                        tmpObject.SetShowLinks("Off")
                        iShowBaseline = 1
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    Setglobalvaluesets(ObjProject, tmpObject, Nothing, -1)

                Case "dashboardchart4", "dashboardchart5"
                    Standardopts2(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                        tmpObject.SetShowLinks("Off")
                        iShowBaseline = 1
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then tmpObject.SetShowLinks("on")
                    ' Only dashboardchart5 turns column 2 into a values column; links are switched
                    ' back on for custom templates, and a refresh redraws the result.
                    If ptemplatename = "dashboardchart5" Then tmpObject.setcolumnproperty(2, "SmartColumn", "Values")
                    tmpObject.Refresh()

                Case "earnedvaluedashboard"
                    ' The earned-value smart columns and tags are set before Standardopts2 and the
                    ' output, so the output sees columns 3 and 4 tagged for actual and baseline
                    ' cost.
                    tmpObject.setcolumnproperty(1, "SmartColumn", CType("EV-PV", String))
                    tmpObject.setcolumnproperty(2, "SmartColumn", CType("EV-EV", String))
                    tmpObject.setcolumnproperty(3, "SmartColumn", CType("EV-AC", String))
                    tmpObject.setcolumnproperty(4, "SmartColumn", CType("EV-BAC", String))
                    tmpObject.setcolumnproperty(12, "SmartColumn", CType("EV-SV", String))
                    tmpObject.setcolumnproperty(13, "SmartColumn", CType("EV-CV", String))
                    tmpObject.setcolumnproperty(14, "SmartColumn", CType("EV-CPI", String))
                    tmpObject.setcolumnproperty(1, "columntag", CType("leave", String))
                    tmpObject.setcolumnproperty(2, "columntag", CType("leave", String))
                    tmpObject.setcolumnproperty(3, "columntag", CType("actualcost", String))
                    tmpObject.setcolumnproperty(4, "columntag", CType("baselinecost", String))
                    tmpObject.setcolumnproperty(12, "columntag", CType("leave", String))
                    tmpObject.setcolumnproperty(13, "columntag", CType("leave", String))
                    tmpObject.setcolumnproperty(14, "columntag", CType("leave", String))
                    Standardopts2(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                        iShowBaseline = 1
                    End If

                    PutOutTasks(ObjProject, tmpObject)
                    tmpObject.Refresh()

                    'put out the data including making a pv readable 
                    'measurement for the budget.
                    Dim lineCount As Integer
                    ' The line count falls back to 10 when it cannot be parsed, and each line from
                    ' 1 to that count is refreshed so values computed after output are shown. A
                    ' count of 0 refreshes nothing.
                    lineCount = SmartStringToInt(tmpObject.getnumberoflines(), 10)

                    For ctr As Integer = 1 To lineCount

                        tmpObject.refreshtask(ctr)

                    Next


                Case "evspipercentagebar", "spipercentagebar"
                    iShowBaseline = 1
                    spibartype = Getregistrysetting("spibartype", "number")
                    spibarstring = Getregistrysetting("spibarstring", "spi")
                    If bIsFileXML Then
                        ' XML sources take the SPI column heading from the registry string; other
                        ' sources always use "SPI". The name is set to "evspipercentagebar" after
                        ' output, so spipercentagebar is treated like it by the later steps.
                        ColumnLeft(2) = spibarstring
                    Else
                        ColumnLeft(2) = "SPI"
                    End If

                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasks(ObjProject, tmpObject)
                    ptemplatename = "evspipercentagebar"
                    tmpObject.setsymbolfilltostatus("On")

                Case "evplusremainingfunds", "evplusremainingfunds(timephased)", "ev+remainingfunds"
                    Standardopts2(ObjProject, tmpObject)
                    SetupTHEevvaluesets(ObjProject, tmpObject, Nothing)

                    Setvaluesetalignments(ObjProject, tmpObject, Nothing)

                    AddValueSet("Cost", 1, ObjProject, tmpObject)
                    AddValueSet("EV", 1, ObjProject, tmpObject)
                    AddValueSet("AC", 1, ObjProject, tmpObject)

                    'if this is a custom chart then add the remaining funds
                    'it's a schedule rather than a piechart is why it's not like the evplusfunds timephased
                    If whichmain = "customtemplate" Then

                        ' For custom templates, a Remaining Funds value set is added as type 3 in
                        ' column 5 with a cumulative graph, and the left columns are given fixed
                        ' headings. Alignment is applied again after the set is added.
                        AddValueSet("Remaining Funds", 1, ObjProject, tmpObject)
                        isDateSensitive = 0
                        ColumnLeft(1) = CType("Name", String)
                        ColumnLeft(2) = CType("CV", String)
                        ColumnLeft(4) = CType("%complete", String)
                        ColumnLeft(3) = CType("SV", String)
                        ColumnLeft(5) = CType("Remaining Cost", String)

                        bRemainingCost = True
                        bRemainingCost = True

                        tmpObject.setvaluesetproperty("Remaining Funds", "Type", 3)
                        tmpObject.setvaluesetproperty("Remaining Funds", "Type3Column", 5)
                        tmpObject.setvaluesetproperty("Remaining Funds", "Show", "GraphCumulativeOn")

                        tmpObject.SetShowLinks("Off")
                        Setvaluesetalignments(ObjProject, tmpObject, Nothing)
                        iShowBaseline = 1

                    End If

                    PutOutTasks(ObjProject, tmpObject)
                    Setglobalvaluesets(ObjProject, tmpObject, Nothing, -1)

                    If whichmain = "customtemplate" Then
                        isDateSensitive = 0
                        tmpObject.setvaluesetproperty("Remaining Funds", "Type", 3)
                    End If

                Case "finishdatesscattered", "statuscodedfinishdatesscattered"
                    ' The scatter mode is picked by exact name; the legend is hidden only for the
                    ' plain version, so the status-coded version keeps its legend.
                    mScatterStatusCoded = (ptemplatename = "statuscodedfinishdatesscattered")
                    setpercentcompleteforindividualbars = 1
                    bsetupthecolumns = False

                    Standardopts2(ObjProject, tmpObject)
                    icriticaltasksRed = 0
                    If mScatterStatusCoded = False Then
                        iShowLegend = 0
                    End If
                    PutOutTasksFinishDatesScattered(ObjProject, tmpObject)

                Case "finishvsbaseline", "statuscodedfinishdates"
                    setpercentcompleteforindividualbars = 1

                    Standardopts2(ObjProject, tmpObject)
                    icriticaltasksRed = 0
                    iAddProjectSummaryBars = 0
                    ' For statuscodedfinishdates, fill-to-status is turned off for symbols and
                    ' connectors before the build; failures from these calls are ignored.
                    If ptemplatename = "statuscodedfinishdates" Then
                        Try
                            tmpObject.setsymbolfilltostatus("off")
                            tmpObject.setconnectorfilltostatus("off")
                        Catch ex As Exception
                        End Try
                    End If

                    ' One routine builds both variants and is told which one by the mode string
                    ' "vsbaseline" or "statuscoded".
                    FinishMilestoneVariants(ObjProject, tmpObject, If(ptemplatename = "finishvsbaseline", "vsbaseline", "statuscoded"))

                Case "finishdates"
                    setpercentcompleteforindividualbars = 1
                    Standardopts2(ObjProject, tmpObject)
                    If whichmain <> "customtemplate" Then
                        icriticaltasksRed = 1
                    End If
                    iAddProjectSummaryBars = 1
                    Finishdates(ObjProject, tmpObject)

                Case "finishdates+cost"
                    setpercentcompleteforindividualbars = 1
                    Standardopts2(ObjProject, tmpObject)
                    If whichmain <> "customtemplate" Then
                        icriticaltasksRed = 1
                    End If

                    Finishdates(ObjProject, tmpObject)

                Case "finishdatesplusstatus"
                    setpercentcompleteforindividualbars = 1
                    Standardopts2(ObjProject, tmpObject)
                    bRefreshable = True
                    If whichmain <> "customtemplate" Then
                        icriticaltasksRed = 1
                    End If
                    iShowLegend = 1

                    Finishplusstatus(ObjProject, tmpObject)

                    If whichmain <> "customtemplate" Then
                        tmpObject.setcolumnproperty(2, "SmartColumn", CType("Values", String))
                    End If
                    If whichmain = "customtemplate" Then
                        tmpObject.setcolumnproperty(3, "NumberDecimals", 0)
                    End If

                Case "finishdatesrolledup", "milestones-finishdatesrolledup", "milestones-finishdatesrolleduptosummarylevel", "finishdatesrolleduptosummarylevel"
                    setpercentcompleteforindividualbars = 1
                    Standardopts2(ObjProject, tmpObject)
                    ' Rolled-up finish dates set summary bar display 2 and turn off fill-to-status
                    ' before the build, then, for non-custom builds, set them again after
                    ' Finishdates along with a symbol size of 1.0, so those values hold in the
                    ' finished schedule.
                    tmpObject.setsummarybardisplay(2)

                    If whichmain <> "customtemplate" Then
                        icriticaltasksRed = 1
                    End If

                    If whichmain <> "customtemplate" Then
                        tmpObject.setsymbolfilltostatus("off")
                    End If

                    If whichmain <> "customtemplate" Then
                        tmpObject.setconnectorfilltostatus("off")
                    End If
                    iAddProjectSummaryBars = 1


                    Finishdates(ObjProject, tmpObject)

                    If whichmain <> "customtemplate" Then
                        tmpObject.setglobalsymbolsize(1.0)
                    End If


                    If whichmain <> "customtemplate" Then
                        tmpObject.setsummarybardisplay(2)
                    End If


                    If whichmain <> "customtemplate" Then
                        tmpObject.setsymbolfilltostatus("off")
                    End If

                    If whichmain <> "customtemplate" Then
                        tmpObject.setconnectorfilltostatus("off")
                    End If


                Case "finishvariance"
                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasks(ObjProject, tmpObject)

                Case "finishvariance2", "slipchart"
                    setpercentcompleteforindividualbars = 1

                    Standardopts2(ObjProject, tmpObject)

                    If whichmain <> "customtemplate" Then
                        icriticaltasksRed = 0
                    End If
                    bRefreshable = True
                    If whichmain = "customtemplate" Then SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)

                    TasksBaselinemilestones(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then tmpObject.SetShowLinks("on")
                    tmpObject.setglobalsymbolsize(1.25)
                    ' Column 11 becomes a values column and is hidden, so the values stay with the
                    ' schedule without taking page width.
                    tmpObject.setcolumnproperty(11, "smartcolumn", CType("values", String))
                    tmpObject.setcolumnproperty(11, "hidden", CType("yes", String))


                Case "dashboardsummarychart"
                    'This chart is a table of the schedule
                    iShowBaseline = 1

                    Standardopts2(ObjProject, tmpObject)

                    PutOutTasks(ObjProject, tmpObject)

                Case "ganttbars-current"
                    'put out basic gantt without baseline
                    Standardopts2(ObjProject, tmpObject)
                    iShowBaseline = 0
                    SetTheCurrentDate(FormatTheDateStringShort(tmpObject, projectcurrentdate), tmpObject)
                    PutOutTasks(ObjProject, tmpObject)

                Case "ganttbars-currentandbaseline"
                    Standardopts2(ObjProject, tmpObject)
                    iShowBaseline = 1
                    SetTheCurrentDate(FormatTheDateStringShort(tmpObject, projectcurrentdate), tmpObject)
                    PutOutTasks(ObjProject, tmpObject)
                Case "ganttbars-custom", "ganttbars-customsymbology2"
                    Standardopts2(ObjProject, tmpObject)
                    SetTheCurrentDate(FormatTheDateStringShort(tmpObject, projectcurrentdate), tmpObject)
                    PutOutTasks(ObjProject, tmpObject)


                Case "ganttbars-customsymbology"
                    Standardopts2(ObjProject, tmpObject)
                    SetTheCurrentDate(FormatTheDateStringShort(tmpObject, projectcurrentdate), tmpObject)
                    PutOutTasks(ObjProject, tmpObject)
                Case "ganttbars-spacesaver"
                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasksSpaceSaver(ObjProject, tmpObject)
                Case "ganttbars-compactsequential"
                    'shows dependent bars in slimmest format 
                    Standardopts2(ObjProject, tmpObject)
                    tmpObject.setmiscproperty("ShowStatusDateLine", 0)
                    PutOutTasksCompactSequential(ObjProject, tmpObject)
                Case "graphbelowschedule", "graphbelowschedule(timephased)"
                    Standardopts2(ObjProject, tmpObject)
                    'earned value fields
                    SetupTHEevvaluesets(ObjProject, tmpObject, Nothing)
                    Setvaluesetalignments(ObjProject, tmpObject, Nothing)

                    AddValueSet("PV", 1, ObjProject, tmpObject)

                    AddValueSet("EV", 1, ObjProject, tmpObject)
                    PutOutTasks(ObjProject, tmpObject)
                    Setglobalvaluesets(ObjProject, tmpObject, Nothing, -1)
                    If whichmain = "customtemplate" Then
                        tmpObject.setcolumnproperty(1, "SmartColumn", "none")
                        isDateSensitive = 0
                    End If

                Case "graphonschedule", "graphonschedule(timephased)"
                    Standardopts2(ObjProject, tmpObject)
                    SetupTHEevvaluesets(ObjProject, tmpObject, Nothing)

                    Setvaluesetalignments(ObjProject, tmpObject, Nothing)

                    AddValueSet("Baseline Cost", 1, ObjProject, tmpObject)

                    AddValueSet("EV", 1, ObjProject, tmpObject)

                    AddValueSet("PV", 1, ObjProject, tmpObject)

                    AddValueSet("AC", 1, ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        Setvaluesetalignments(ObjProject, tmpObject, Nothing)
                        isDateSensitive = 0
                        Setvaluesetalignments(ObjProject, tmpObject, Nothing)
                        tmpObject.setglobalsymbolsize(1)
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        Setglobalvaluesets(ObjProject, tmpObject, Nothing, -1)
                        isDateSensitive = 0
                    End If

                    Setglobalvaluesets(ObjProject, tmpObject, Nothing, -1)

                Case "eacprojectioncone", "eacprojectioncone(timephased)"

                    'this routine will call on an interelated mpcarnedvalue routine to extract the
                    'earned value percent and the average cpi
                    PutOutEacCone(RunEacProjection(ObjProject), tmpObject)
                    PutOutTasks(ObjProject, tmpObject)

                Case "incrementalcpispi", "incrementalcpispi(timephased)"
                    PutOutPeriodIndices(RunEacProjection(ObjProject), tmpObject)
                    PutOutTasks(ObjProject, tmpObject)

                Case "tcpivscpi", "tcpivscpi(timephased)"
                    PutOutCpiTcpi(RunEacProjection(ObjProject), tmpObject)
                    PutOutTasks(ObjProject, tmpObject)

                Case "milestones-scatterchart"
                    setpercentcompleteforindividualbars = 1
                    Standardopts2(ObjProject, tmpObject)

                    PutOutTasksScatter(ObjProject, tmpObject)
                    tmpObject.setconnectorfilltostatus("off")
                    tmpObject.setsymbolfilltostatus("off")

                Case "milestones-condensedfinishdates"
                    If whichmain <> "customtemplate" Then
                        icriticaltasksRed = 1
                    End If
                    setpercentcompleteforindividualbars = 1
                    If whichmain = "customtemplate" Then
                        tmpObject.settoolboxsymbolproperty(2, "Type", 41)
                        tmpObject.settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 0))
                        tmpObject.settoolboxsymbolproperty(2, "OutlineColor", RGB(0, 0, 0))
                        tmpObject.setglobalsymbolsize(0.65)

                        tmpObject.settoolboxsymbolproperty(2, "Type", 41)
                        tmpObject.settoolboxsymbolproperty(2, "OutlineColor", RGB(0, 0, 0))
                        tmpObject.settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 255))
                    End If
                    CondensedFinishDates(ObjProject, tmpObject)


                    If whichmain = "customtemplate" Then
                        tmpObject.settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 255))
                    End If

                Case "milestones-finishandbaseline", "finishandbaseline"
                    setpercentcompleteforindividualbars = 1
                    ' This branch skips Standardopts2 and turns off fill-to-status for connectors
                    ' and symbols before building baseline milestones.
                    tmpObject.setconnectorfilltostatus("off")
                    tmpObject.setsymbolfilltostatus("off")
                    If whichmain = "customtemplate" Then SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                    TasksBaselinemilestones(ObjProject, tmpObject)



                Case "multipleprojectstodolist"
                    Standardopts2(ObjProject, tmpObject)
                    ApplyAGanttView(ObjProject, tmpObject)
                    PutOutTasks(ObjProject, tmpObject)

                Case "nocolumns"
                    bsetupthecolumns = False

                    If whichmain = "customtemplate" Then
                        tmpObject.SetSummaryBarDisplay(2)
                        tmpObject.setmiscproperty("summaryBarIgnoreFillToStatus", 0)
                        iShowBaseline = 1
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        tmpObject.setcolumnproperty(2, "SmartColumn", CType("none", String))
                    End If
                Case "overallocated"
                    ' Resource and allocation branches hand the whole build to their own routine,
                    ' and most of them clear bRefreshable first.
                    Overallocated(ObjProject, tmpObject)

                Case "percentcompletebargraph"
                    Standardopts2(ObjProject, tmpObject)
                    setdateheadings = 0
                    bRefreshable = False
                    Putoutpercentagebars(ObjProject, tmpObject)

                Case "projectreport"

                    Standardopts2(ObjProject, tmpObject)

                    'set list so that every column is accounted for

                    If whichmain <> "customtemplate" Then
                        icriticaltasksRed = 1
                    End If

                    If whichmain = "customtemplate" Then
                        ' Custom project reports set date position 13 on toolbox symbols 1 and 2
                        ' and turn off dependency automation before Finishdates builds the
                        ' schedule.
                        tmpObject.settoolboxsymbolproperty(1, "DatePosition", 13)

                        tmpObject.settoolboxsymbolproperty(2, "DatePosition", 13)

                        tmpObject.setautomationdependencymode(CType("off", String))

                    End If
                    iAddProjectSummaryBars = 1
                    Finishdates(ObjProject, tmpObject)


                Case "performancereview", "performancereview(timephased)"
                    Standardopts2(ObjProject, tmpObject)

                    SetupTHEevvaluesets(ObjProject, tmpObject, Nothing)

                    AddValueSet("PV", 1, ObjProject, tmpObject)
                    AddValueSet("EV", 1, ObjProject, tmpObject)

                    AddValueSet("AC", 1, ObjProject, tmpObject)
                    AddValueSet("Baseline Cost", 1, ObjProject, tmpObject)
                    Setvaluesetalignments(ObjProject, tmpObject, Nothing)
                    If whichmain = "customtemplate" Then
                        isDateSensitive = 0
                        Setvaluesetalignments(ObjProject, tmpObject, Nothing)
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    Setglobalvaluesets(ObjProject, tmpObject, Nothing, -1)


                Case "performanceindicators", "performanceindicators(timephased)"
                    Standardopts2(ObjProject, tmpObject)
                    SetupTHEevvaluesets(ObjProject, tmpObject, Nothing)

                    Setvaluesetalignments(ObjProject, tmpObject, Nothing)

                    AddValueSet("PV", 1, ObjProject, tmpObject)
                    AddValueSet("EV", 1, ObjProject, tmpObject)
                    AddValueSet("AC", 1, ObjProject, tmpObject)
                    AddValueSet("SPI", 2, ObjProject, tmpObject)
                    AddValueSet("CPI", 2, ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        isDateSensitive = 0
                        tmpObject.setglobalsymbolsize(1)
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    Setglobalvaluesets(ObjProject, tmpObject, Nothing, -1)
                    isDateSensitive = 0

                Case "performancereview2(timephased)"
                    Standardopts2(ObjProject, tmpObject)
                    SetupTHEevvaluesets(ObjProject, tmpObject, Nothing)
                    Setvaluesetalignments(ObjProject, tmpObject, Nothing)

                    AddValueSet("PV", 1, ObjProject, tmpObject)

                    AddValueSet("EV", 1, ObjProject, tmpObject)

                    AddValueSet("AC", 1, ObjProject, tmpObject)

                    AddValueSet("Baseline Cost", 1, ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        ' The custom variant sets a 17 by 11 page before and after output, makes
                        ' columns 3 and 4 values columns only when the Project version number is
                        ' above 9, and sets fixed column widths once the tasks exist.
                        tmpObject.setpagesize(17, 11)
                        isDateSensitive = 0
                        If msprojectversion > 9 Then
                            tmpObject.setcolumnproperty(3, "SmartColumn", "Values")
                            tmpObject.setcolumnproperty(4, "SmartColumn", "Values")
                        End If

                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    Setglobalvaluesets(ObjProject, tmpObject, Nothing, -1)
                    If whichmain = "customtemplate" Then
                        isDateSensitive = 0
                        tmpObject.SetLegendHeight(1.0)
                        tmpObject.setdatagraphproperty(1, "Height", 0.8)
                        tmpObject.setfontstyle(22, 0, 14)
                        tmpObject.setfontstyle(23, 0, 10)
                        tmpObject.setcolumnwidth(1, 2.3)
                        tmpObject.setcolumnwidth(2, 0.9)
                        tmpObject.setcolumnwidth(3, 0.9)
                        tmpObject.setcolumnwidth(4, 0.6)
                        tmpObject.setcolumnwidth(11, 0.9)
                        tmpObject.setcolumnwidth(12, 0.9)
                        tmpObject.setcolumnwidth(13, 0.9)
                        tmpObject.setcolumnwidth(14, 0.9)
                        tmpObject.setcolumnwidth(15, 0.7)

                        tmpObject.setpagesize(17, 11)
                    End If

                Case "statuscoloredbarchart"
                    Standardopts2(ObjProject, tmpObject)
                    iShowBaseline = 0
                    PutOutTasks(ObjProject, tmpObject)

                Case "projectdashboard", "projectfundingdashboard"
                    Standardopts2(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        tmpObject.SetShowLinks("on")
                    End If

                Case "projectstatusreport1"
                    Standardopts2(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                    End If
                    ' These column numbers flag which columns get the schedule and cost stoplight
                    ' colours; for other templates they stay at -1 from the reset above.
                    ScheduleStopLightColumn = 13           'Flag the Status stoplight color column
                    CostStoplightcolumn = 14              'Flag the cost stoplight color column
                    iShowBaseline = 1

                    PutOutTasks(ObjProject, tmpObject)

                    tmpObject.SetShowLinks("on")


                Case "projectstatusreport2", "projectstatusreport6"
                    Standardopts2(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                    tmpObject.SetShowLinks("off")
                    tmpObject.autosizerows(1)

                    PutOutTasks(ObjProject, tmpObject)

                Case "projectstatusreport8", "projectstatusreport9", "projectstatusreport10"
                    If whichmain = "customtemplate" Then
                        SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then tmpObject.SetShowLinks("on")

                Case "presentationtimeline"
                    setpercentcompleteforindividualbars = 1
                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasksPresentationTimeline(ObjProject, tmpObject)

                Case "presentationtimeline-angledtext"
                    setpercentcompleteforindividualbars = 1
                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasksPresentationTimeline(ObjProject, tmpObject)

                Case "remainingduration"
                    Standardopts2(ObjProject, tmpObject)
                    bRefreshable = False
                    If whichmain = "customtemplate" Then
                        SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                    End If
                    PutOutTasks(ObjProject, tmpObject)

                    If whichmain = "customtemplate" Then
                        tmpObject.SetShowLinks("on")
                    End If

                Case "roadmap"
                    Standardopts2(ObjProject, tmpObject)
                    ' Roadmaps are date-sensitive during output; custom templates hide links and
                    ' the baseline first, then restore links, clear column 2's smart column and
                    ' turn date sensitivity off.
                    isDateSensitive = 1
                    If whichmain = "customtemplate" Then
                        tmpObject.SetShowLinks("off")
                        If bIsFileXML = False Then
                            SetTheCurrentDate(FormatTheDateStringShort(tmpObject, projectcurrentdate), tmpObject)
                        End If
                        iShowBaseline = 0
                        tmpObject.setmiscproperty("summaryBarIgnoreFillToStatus", 0)
                    End If

                    PutOutTasks(ObjProject, tmpObject)

                    If whichmain = "customtemplate" Then
                        tmpObject.SetShowLinks("on")
                        tmpObject.setcolumnproperty(2, "SmartColumn", CType("none", String))
                        isDateSensitive = 0

                    End If

                Case "resourcesummary"

                    bRefreshable = False
                    ResourceSummary(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        tmpObject.setvaluesetproperty("Cost", "Show", "GraphCumulativeOn")
                    End If

                Case "roadmapwithindicators"
                    Standardopts2(ObjProject, tmpObject)

                    bRefreshable = True
                    iAddProjectSummaryBars = 0
                    PutOutTasks(ObjProject, tmpObject)

                    tmpObject.SetShowLinks("off")
                    tmpObject.setcolumnproperty(5, "SmartColumn", CType("Values", String))

                Case "scatterchart"
                    setpercentcompleteforindividualbars = 1
                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasksScatter(ObjProject, tmpObject)
                Case "spacesaver"
                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasksSpaceSaver(ObjProject, tmpObject)

                Case "singleresource"
                    bRefreshable = False
                    If whichmain = "customtemplate" Then
                        tmpObject.setvaluesetproperty("Cost ($)", "Show", "GraphCumulativeOn")
                    End If
                    Resourcegraph1(ObjProject, tmpObject)

                Case "statusstoplight"
                    Standardopts2(ObjProject, tmpObject)
                    iShowBaseline = 1
                    PutOutTasks(ObjProject, tmpObject)

                Case "statusline"
                    Standardopts2(ObjProject, tmpObject)
                    isDateSensitive = 1
                    tmpObject.setmiscproperty("ShowStatusDateLine", 1)
                    PutOutTasks(ObjProject, tmpObject)


                Case "stoplightvariety"
                    Standardopts2(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                    PutOutTasks(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then tmpObject.SetShowLinks("on")
                Case "stoplightusinganumberfield"
                    Standardopts2(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                    PutOutTasks(ObjProject, tmpObject)
                    tmpObject.setlegendheight(1.0)
                    If whichmain = "customtemplate" Then tmpObject.SetShowLinks("on")

                Case "stoplightindicators"
                    Standardopts2(ObjProject, tmpObject)
                    bRefreshable = True
                    tmpObject.setcolumnproperty(1, "Indent", 0.1)
                    If whichmain = "customtemplate" Then
                        tmpObject.settoolboxsymbolproperty(2, "TextBack", CType("Transparent", String))
                        tmpObject.settoolboxsymbolproperty(4, "TextBack", CType("Transparent", String))
                    End If
                    iShowBaseline = 1

                    iShowLegend = 1

                    PutOutTasks(ObjProject, tmpObject)

                Case "toplevelwithcostpluswork"
                    If whichmain = "customtemplate" Then
                        tmpObject.setcolumnproperty(13, "SmartColumn", CType("none", String))
                    End If
                    Standardopts2(ObjProject, tmpObject)
                    PutOutAllTasksStandardOptions(ObjProject, tmpObject)

                Case "tasksbyresourcedetailed"
                    Standardopts2(ObjProject, tmpObject)
                    bRefreshable = False
                    TasksForEachResource(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        tmpObject.setvaluesetproperty("Cost", "Show", "GraphCumulativeOn")
                    End If

                Case "tasksbyresource"
                    bRefreshable = False
                    TasksForEachResource(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then

                        tmpObject.setvaluesetproperty("Cost", "Show", "GraphCumulativeOn")
                    End If

                Case "tasksbyresource2"
                    bRefreshable = False
                    Resourcereport2(ObjProject, tmpObject)

                Case "topleveltasks"
                    Standardopts2(ObjProject, tmpObject)

                    If whichmain = "customtemplate" Then
                        SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                        tmpObject.SetShowLinks("Off")
                        iShowBaseline = 1
                    End If
                    ' Top-level tasks force outline level 2 and stoplight columns 11 and 12. Links
                    ' are switched on for custom templates and then switched off, so they end up
                    ' off in every mode.
                    useroutlinelevel = 2
                    StoplightColumnnumber = 11
                    'Flag the Status stoplight color column
                    ScheduleStopLightColumn = 11
                    CostStoplightcolumn = 12
                    'Flag the cost stoplight color column
                    iShowBaseline = 1

                    PutOutTasks(ObjProject, tmpObject)

                    If whichmain = "customtemplate" Then
                        tmpObject.SetShowLinks("on")
                    End If
                    tmpObject.SetShowLinks("off")
                    tmpObject.SetShowLinks("off")
                    tmpObject.autosizerows(1)
                Case "unstartedtasksbyresource"
                    bRefreshable = False
                    UnstartedTasksbyResource(ObjProject, tmpObject)

                Case "variancestoplights"
                    Standardopts2(ObjProject, tmpObject)
                    bRefreshable = False
                    tmpObject.SetLegendHeight(0.4)
                    PutOutTasks(ObjProject, tmpObject)
                    tmpObject.setcolumnwidth(14, 0.14)

                Case "variancestoplights2"
                    Standardopts2(ObjProject, tmpObject)
                    bRefreshable = False

                    PutOutTasks(ObjProject, tmpObject)
                    Dim i3 As Integer
                    ' Columns 11 to 15 become values columns after output, and column 4 is hidden.
                    For i3 = 11 To 15
                        tmpObject.setcolumnproperty(i3, "SmartColumn", "Values")
                    Next

                    tmpObject.setcolumnproperty(4, "Hidden", "Yes")
                Case "wallsizedgantt"
                    Standardopts2(ObjProject, tmpObject)
                    PutOutTasks(ObjProject, tmpObject)

                Case "weeklystatusreport"
                    PutOutTasks(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then
                        SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                    End If
                Case "workvariance"
                    bRefreshable = False
                    Resourcevariance(ObjProject, tmpObject)

                Case "zerodurationtasks"
                    Standardopts2(ObjProject, tmpObject)

                    If whichmain = "customtemplate" Then
                        tmpObject.settoolboxsymbolproperty(2, "Type", 41)
                        tmpObject.settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 0))
                        tmpObject.settoolboxsymbolproperty(2, "OutlineColor", RGB(0, 0, 0))
                        tmpObject.setglobalsymbolsize(0.5)
                        tmpObject.settoolboxsymbolproperty(2, "Type", 41)
                        tmpObject.settoolboxsymbolproperty(2, "FillColor", RGB(0, 0, 0))
                        tmpObject.settoolboxsymbolproperty(2, "OutlineColor", RGB(0, 0, 0))
                    End If
                    MPCMilestoneGraphs.ZeroDurationTasks(ObjProject, tmpObject)

                ' An unknown template name still produces a schedule: standard options and plain
                ' task output, with the custom-template transparency and link toggling.
                Case Else
                    Standardopts2(ObjProject, tmpObject)

                    If whichmain = "customtemplate" Then
                        SetToolBoxSymbolTextTransparent(ObjProject, tmpObject)
                        tmpObject.SetShowLinks("Off")
                        iShowBaseline = 1
                    End If
                    PutOutTasks(ObjProject, tmpObject)
                    If whichmain = "customtemplate" Then tmpObject.SetShowLinks("on")
                End Select
' birdsonthewire's presentation-timeline path jumps here, past the coded output, into the shared
' finishing steps.
getoutofselectcase:

                ' Timephased earned-value templates get the value-set date alignment taken from
                ' the stored alignment setting, lowercased.
                If IsEvTimephasedTemplate(ptemplatename) Then
                    tmpObject.setvaluesetdatealignment(LCase(GetValuesetalignmentSetting))
                End If

                ' A cancel during output triggers the cancel cleanup and returns at once, so the
                ' finishing steps, the status-form hide, the PowerPoint copy and the coded report
                ' are all skipped.
                If bcanceltasks = True Then
                    CleanupwithCancelMessageMain(ObjProject, tmpObject)
                    Return
                End If

                'This next needs to come after the potential addition of the summary bars
                Checkfornotasks(ObjProject, tmpObject)


                'even though wizard turns this off, this is to turn it off for add on charts.
                tmpObject.setmiscproperty("DependencyMode", 0)

                ' These finishing steps run after any template branch except the wizard and
                ' hyphenated custom-template paths, which jump past them to getoutofthesub.
                Logthis("----------------------1", "makempchart", tmpObject)
                ' Names starting with "code" and the percent bar graph keep their own date ranges.
                ' For other templates the start and end dates are recomputed from the placed
                ' tasks, and date headings are rebuilt only when setdateheadings is still 1, so
                ' custom templates, which set it to 0 above, keep theirs.
                If ptemplatename <> "percentcompletebargraph" AndAlso Left(ptemplatename, 4) <> "code" Then
                    SetTheStartAndEndDatesAfterMakingSchedule(ObjProject, tmpObject)

                    If setdateheadings = 1 Then SetDateHeadingsNew(ObjProject, tmpObject)
                End If

                ' Custom templates write their custom value sets; other builds that are not custom
                ' coded resize rows only when best fit is chosen, passing 1 when rows should be
                ' reduced and 0 otherwise.
                If whichmain = "customtemplate" Then
                    PutOutValueSetsCustom(ObjProject, tmpObject)
                ElseIf IusingCustomCodedTemplate = 0 AndAlso iSetBestFit = 1 Then
                    If iReduceRows = 1 Then
                        tmpObject.autosizerows(1)
                    Else
                        tmpObject.autosizerows(0)
                    End If
                End If

                Logthis("22222222222222222222", "makempchart", tmpObject)

                ' bNeedToSortSymbols is set to True early in the build, so symbols are sorted
                ' unless an output routine clears the flag.
                If bNeedToSortSymbols = True Then
                    tmpObject.sortsymbols(0)
                End If

                tmpObject.Refresh()

                ' adds vertical gridlines
                ApplyVerticalGridlinesIfChosen(tmpObject)
                ' Vertical gridlines, critical row look and line colours are applied after the
                ' refresh, on the finished task lines.
                ApplyCriticalRowLook(tmpObject)
                ApplyLineColors(tmpObject)
                ' Only the two scatter finish-date templates get a scatter date range, and only
                ' these two and the two coded finish-date templates get the finish date spread.
                If ptemplatename = "finishdatesscattered" OrElse ptemplatename = "statuscodedfinishdatesscattered" Then
                    ApplyScatterDateRange(tmpObject)
                End If

                If ptemplatename = "codedfinishdates" OrElse ptemplatename = "codedstatusfinishdates" OrElse ptemplatename = "finishdatesscattered" OrElse ptemplatename = "statuscodedfinishdatesscattered" Then
                    ApplyFinishDateSpread(tmpObject)
                End If

                ' The comparison is with "custom", not "customtemplate", so custom-template builds
                ' still get shadows and highlights; only a whichmain of "custom" or "coded" skips
                ' them.
                If whichmain <> "custom" And whichmain <> "coded" Then
                    Setshadowsandhighlights(tmpObject, whichmain, applyshadowsandhighlights)
                End If
                ' The view is returned to page 1 before the column pass and the cleanup.
                tmpObject.setcurrentpage(1)

                If ptemplatename <> "codedsymbolsandbars" And ptemplatename <> "codedoutlined" Then
                    Dim jtemp As Integer
                    ' Columns 1 to 20 are scanned; any column tagged "name" whose indent amount
                    ' reads as 0 gets a 0.15 indent, and columns that already have an indent keep
                    ' it.
                    For jtemp = 1 To 20
                        'from 1 to 20, if this is a heading and it's only a line, force it to be a level number
                        If CStr(tmpObject.getcolumnproperty(jtemp, "columntag")) = "name" Then
                            dblIndentAmount = Smartstringtodouble(tmpObject.getcolumnproperty(jtemp, "Indentamount"))
                            'there is no need to set the indent amount  if it's the same as it already is
                            If dblIndentAmount = 0 Then
                                tmpObject.setcolumnproperty(jtemp, "Indent", 0.15)
                            End If
                        End If
                    Next

                    Logthis("calling setdateheadings", "MakeMPChart", tmpObject)

                    Logthis("after setdateheadings", "MakeMPChart", tmpObject)
                End If

                ' The logarithmic view that was switched off for the build is restored only when
                ' it was on at the start.
                If iLogView = 1 Then
                    tmpObject.setLogarithmicView(1)
                End If
                ApplyMagnifiedRange(tmpObject)
                ' Schedule tags are saved after all template changes, and the baseline colour
                ' theme is deleted before the final refresh of milestones.
                SaveScheduleTags(tmpObject)

                DeleteBaselineColorTheme(tmpObject)

                Refreshmilestones(ObjProject, tmpObject)

                Refreshstatusform("Import Complete.", tmpObject)

                ' Turning off the first-save filename prompt lets the first save of the new
                ' schedule go ahead without asking for a name.
                tmpObject.SetMiscProperty("PromptForFilenameAfterFirstSave", 0)

                tmpObject.refresh()
                LogImportSummary(ObjProject, tmpObject)

            End If
' Normal builds, wizard builds and hyphenated custom-template builds all come together here; the
' milestone rollup and everything below runs for all three.
getoutofthesub:
            ApplyMilestoneRollUp(tmpObject)

            'close the status form
            'think i can hide it and then it might be faster to show it the next time 
            formstatusformx.Hide()

            Dim user As String
            user = Getregistrysetting("PowerPoint", "no")
            ' A registry value of "yes" in any letter case copies the result to PowerPoint before
            ' cleanup; any other value maximizes the window instead. Both paths log the task count
            ' only when it is above zero, and both choose cancel cleanup or normal cleanup from
            ' the cancel flag.
            If LCase(user) = "yes" Then
                bProjectToPowerPoint = True
                If NTotalTasksImported > 0 Then
                    Logthis2("Import Complete. " & NTotalTasksImported & " tasks imported.  Copying results to PowerPoint", tmpObject)
                Else
                    Logthis2("Import Complete.  Copying results to PowerPoint", tmpObject)
                End If
                Logthis2(" -------------------------------------------", tmpObject)
                Logthis2(" ", tmpObject)

                Copymilestopower(tmpObject)
                If bcanceltasks = True Then
                    Cleanupwithcancelmessage(tmpObject)
                Else
                    CleanupAndEnd(ObjProject, tmpObject)
                End If

                ObjProject = Nothing
            Else
                tmpObject.maximizewindow()
                'logging info if PowerPoint no is chosen (info already logged for the other one)
                If NTotalTasksImported > 0 Then
                    Logthis2("Import Complete. " & NTotalTasksImported & " tasks imported.", tmpObject)
                Else
                    Logthis2("Import Complete", tmpObject)
                End If
                Logthis2(" -------------------------------------------", tmpObject)
                Logthis2(" ", tmpObject)

                tmpObject.refresh()
                If bcanceltasks = True Then
                    Cleanupwithcancelmessage(tmpObject)
                Else
                    CleanupAndEnd(ObjProject, tmpObject)
                End If
                ObjProject = Nothing
            End If
            tmpObject = Nothing
            ' final milesopt call to show coded sym and bars build report
            If mLastBuildWasCoded AndAlso (Len(mCreationReportText) > 0) Then
                Try
                    ShowCodedCreationReport(mCreationReportText)
                Catch
                End Try
            End If
        End If
        End Sub

End Module

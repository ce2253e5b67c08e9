' Decides which wizard controls the user may use for the chosen template or symbology type, and
' fills the column and text pickers to match. Each entry point first sets the shared bShow flags
' to permissive defaults. A Select on a normalized template or symbology name then turns single
' flags off, and only after that are the flags copied onto the Enabled state of controls on the
' wizard forms. Column choices move between the schedule object objmilestonestemp, the shared
' ColumnLeft and ColumnRight arrays and the ten column combos. Setsubcolumnsettings depends on
' SetControlsForBuiltInAndCoded running before ptemplatename is rewritten into templatefilename.
Imports MPCFormsFns
Imports MPCWizFns
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCAltezo

''' <summary>
''' All state here is shared through module-level variables such as the bShow flags, ColumnLeft,
''' ColumnRight, ptemplatename and majortypestring. The order in which callers invoke these subs
''' therefore decides what the forms finally show.
''' </summary>
Friend Module MPCSetControls
    ''' <summary>
    ''' Prepares the controls for a built-in or coded template and derives templatefilename from
    ''' ptemplatename. SetControlsForBuiltInAndCoded assigns the same flags set below, so the values
    ''' left after this sub are the ones that method and its per-template Select produce.
    ''' </summary>
    Sub Setsubcolumnsettings()
        ' FNname holds the current procedure name in a shared variable. Nested calls such as
        ' Hidecertaincontrols overwrite it, and nothing restores it when they return.
        FNname = "setsubcolumnsettings"

        ' Hides the scatter-chart symbol count combo before template code can show it again.
        ' SetControlsForBuiltInAndCoded calls this same sub a second time.
        Hidecertaincontrols()

        'Set what to show then later we check to see what not to show.
        ' (Optional things like text lines 2 3 and 4 and finish notes, percents, etc)
        'these variables tell the program what to show NOT to DO. Sometimes it's easier to say it in the negative.
        bShowFinishTextControl1 = True
        bShowStartTextControl1 = True 'Actually the finish symbols will never have additional lines for subcolumns.

        bShowFinishTextControl2 = True
        bShowStartTextControl2 = True
        bShowFinishTextControl3 = True
        bShowStartTextControl3 = True
        ' Unlike the text flags, bShowFinalOptionsOptionalControls starts False and works as an
        ' opt-in that particular templates switch on.
        bShowFinalOptionsOptionalControls = False

        ' This must run before ptemplatename is rewritten below. It tests the raw ptemplatename
        ' against "evspipercentagebar" and builds minorstring from it, so it has to see the name
        ' as it was passed in.
        SetControlsForBuiltInAndCoded()

        'build ptemplate name it back
        ptemplatename = FixedUpText(ptemplatename)

        ' Only the exact value "custom" skips the extension. For example, ptemplatename
        ' "basicgantt" gives templatefilename "basicgantt.mlr", while with majortypestring
        ' "custom" the name is used unchanged.
        If majortypestring <> "custom" Then
            templatefilename = ptemplatename & ".mlr"
        Else
            templatefilename = ptemplatename
        End If
    End Sub
    ''' <summary>
    ''' Configures the symbology-driven wizard path. Most flags start True, and the final-options
    ''' and task-shading flags start False. The Select on the symbology type turns off what that
    ''' layout cannot use. The flags are then pushed to the controls, but only once the symbology
    ''' options form has been initialized.
    ''' </summary>
    Sub SetControlsForWizard()

        ' Percent controls start on here, the same default that SetControlsForBuiltInAndCoded
        ' uses.
        bShowPercentControls = True

        bShowFinishTextControl1 = True
        bShowStartTextControl1 = True

        bShowFinishTextControl2 = True
        bShowStartTextControl2 = True

        bShowFinishTextControl3 = True
        bShowStartTextControl3 = True

        bShowFinalOptionsOptionalControls = False

        bformatshowlegend = True
        ' bTaskShadingField starts False, and no case in this sub sets it True.
        bTaskShadingField = False

        bShowStartNoteControl = True
        bShowFinishNoteControl = True
        bShowColorCriticalRedControl = True
        bShowDependenciesControl = True
        bShowShadeSymbolsAndBarsControl = True
        bShowDateLineControl = True
        bShowStatusLineControl = True
        bShowSummaryBarControls = True


        ' Lower-casing and removing every space normalizes the name, so "Gantt Bars - Current"
        ' matches "ganttbars-current". A symbology type that matches no label keeps every default
        ' above and leaves the column pickers untouched.
        Select Case LCase(Replace(WizardSymbologyType, " ", ""))

            ' The Gantt bar cases other than space saver enable all ten column pickers again,
            ' which undoes the lock left by an earlier space-saver selection.
            Case "ganttbars-current"
                DisableOrEnableColumnFields(1)
            Case "ganttbars-currentandbaseline"
                DisableOrEnableColumnFields(1)
            Case "ganttbars-customsymbology"
                bShowColorCriticalRedControl = False
                DisableOrEnableColumnFields(1)
            ' customsymbology2 also turns off the percent and legend controls. It leaves critical
            ' red on, unlike "ganttbars-customsymbology".
            Case "ganttbars-customsymbology2"
                bShowPercentControls = False
                bformatshowlegend = False
                DisableOrEnableColumnFields(1)
            Case "ganttbars-compactsequential"
                DisableOrEnableColumnFields(1)
            Case "ganttbars-spacesaver"
                ' The column form is touched only after it has been initialized. With switch 0 the
                ' layout collapses to a single Name column and all ten pickers are disabled.
                If bChooseColumnsInitialized = True Then
                    FormWizardChooseColumns.CBcolumnleft1.Text = "Name"
                    DisableOrEnableColumnFields(0)
                End If
                ' This is the only case in this sub that assigns bShowSymbologyOptionsDialog.
                ' Every other symbology keeps whatever value an earlier call stored there.
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowFinishTextControl1 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False
                bShowFinishNoteControl = False
                bformatshowlegend = False
                bShowPercentControls = False
                bShowColorCriticalRedControl = False
                bShowStatusLineControl = False
                bShowDateLineControl = False
                bShowDependenciesControl = False
                bShowSummaryBarControls = False

            Case "milestones-condensedfinishdates"
                bShowStartNoteControl = False

                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False
                bShowFinalOptionsOptionalControls = True

                bShowSummaryBarControls = False
                bShowColorCriticalRedControl = False
                bShowDependenciesControl = False

                DisableOrEnableColumnFields(1)

            ' The milestone finish-date cases all disable the start text lines, the start note,
            ' summary bars, critical red and dependencies, and then enable the column pickers.
            Case "milestones-finishdates"

                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False


                bShowStartNoteControl = False

                bShowSummaryBarControls = False
                bShowColorCriticalRedControl = False
                bShowDependenciesControl = False
                DisableOrEnableColumnFields(1)
            Case "milestones-finishandbaseline"
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowStartNoteControl = False

                bShowSummaryBarControls = False
                bShowColorCriticalRedControl = False
                bShowDependenciesControl = False
                DisableOrEnableColumnFields(1)
            ' This case matches the other milestone finish-date cases except that it also drops
            ' the legend.
            Case "milestones-finishdatesscattered"
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowStartNoteControl = False

                bShowSummaryBarControls = False
                bShowColorCriticalRedControl = False
                bShowDependenciesControl = False
                bformatshowlegend = False
                DisableOrEnableColumnFields(1)
            ' The presentation timeline case does not call DisableOrEnableColumnFields, so the
            ' column pickers keep their previous enabled state. It also leaves critical red,
            ' dependencies and summary bars on.
            Case "summary-presentationtimeline"
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowStartNoteControl = False

                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False

            ' These two labels share one body, the same set of flags that "milestones-finishdates"
            ' uses.
            Case "milestones-finishdatesrolledup", "milestones-finishdatesrolleduptosummarylevel"
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowStartNoteControl = False

                bShowSummaryBarControls = False
                bShowColorCriticalRedControl = False
                bShowDependenciesControl = False

                DisableOrEnableColumnFields(1)

        End Select


        If bSymbologyOptionsInitialized Then
            FormWizardSymbologyOptions.CHKcriticaltasksRed.Enabled = bShowColorCriticalRedControl
            FormWizardSymbologyOptions.CHKganttshowdependencies.Enabled = bShowDependenciesControl

            ' This is called after the critical-red and dependency checkboxes receive their
            ' Enabled values, so it runs against the state just assigned.
            FormWizardSymbologyOptions.EnforceCriticalAvailability()


            ' The FormWizardAddText controls are also updated inside this guard, so they stay
            ' unchanged while the symbology options form is not yet initialized.
            FormWizardAddText.CBFinishSymbolTextLine1.Enabled = bShowFinishTextControl1
            FormWizardAddText.CBStartSymbolTextLine1.Enabled = bShowStartTextControl1

            ' Worked case: space saver sets bShowPercentControls to False, so both checkboxes end
            ' up disabled. bShowShadeSymbolsAndBarsControl cannot change that, because it stays
            ' True throughout this sub.
            FormWizardSymbologyOptions.CHKsetpercentcompleteforindividualbars.Enabled = bShowPercentControls
            FormWizardSymbologyOptions.CHKShadeSymbolsAndBars.Enabled = bShowPercentControls

            FormWizardAddText.CBStartSymbolNote.Enabled = bShowStartNoteControl

            FormWizardAddText.CBSymbolNoteFinish.Enabled = bShowFinishNoteControl

            ' This later assignment sets the final Enabled state of CHKShadeSymbolsAndBars. It
            ' still keeps the checkbox off when bShowPercentControls is False.
            FormWizardSymbologyOptions.CHKShadeSymbolsAndBars.Enabled = bShowShadeSymbolsAndBarsControl And bShowPercentControls

            ' Both summary-date radio buttons follow the single summary bar flag.
            FormWizardSymbologyOptions.RBMilestonesSummaryDates.Enabled = bShowSummaryBarControls
            FormWizardSymbologyOptions.RBProjectSummaryDates.Enabled = bShowSummaryBarControls

        End If

    End Sub

    ''' <summary>
    ''' A switch of 1 enables all ten pickers and keeps their text. Any other value resets the
    ''' layout to a single "Name" column on the left: the other nine show "none", ColumnLeft(1)
    ''' becomes "name", ColumnLeft 2 to 5 and ColumnRight 1 to 5 become "none", and all ten
    ''' pickers are disabled.
    ''' </summary>
    Sub DisableOrEnableColumnFields(ByVal switch As Integer)

        If switch = 1 Then
            FormWizardChooseColumns.CBcolumnleft1.Enabled = True
            FormWizardChooseColumns.CBcolumnleft2.Enabled = True
            FormWizardChooseColumns.CBcolumnleft3.Enabled = True
            FormWizardChooseColumns.CBcolumnleft4.Enabled = True
            FormWizardChooseColumns.CBcolumnleft5.Enabled = True
            FormWizardChooseColumns.CBcolumnright1.Enabled = True
            FormWizardChooseColumns.CBcolumnright2.Enabled = True
            FormWizardChooseColumns.CBcolumnright3.Enabled = True
            FormWizardChooseColumns.CBcolumnright4.Enabled = True
            FormWizardChooseColumns.CBcolumnright5.Enabled = True
            ' Leaving here keeps the reset path below from running, so switch 1 changes only the
            ' Enabled state.
            Exit Sub
        End If

        Dim porder As Integer

        ' The combo gets the display spelling "Name", while ColumnLeft(1) gets "name" below. The
        ' two are kept in step by hand, so a change to one needs the same change to the other.
        FormWizardChooseColumns.CBcolumnleft1.Text = "Name"
        FormWizardChooseColumns.CBcolumnleft2.Text = "none"
        FormWizardChooseColumns.CBcolumnleft3.Text = "none"
        FormWizardChooseColumns.CBcolumnleft4.Text = "none"
        FormWizardChooseColumns.CBcolumnleft5.Text = "none"
        FormWizardChooseColumns.CBcolumnright1.Text = "none"
        FormWizardChooseColumns.CBcolumnright2.Text = "none"
        FormWizardChooseColumns.CBcolumnright3.Text = "none"
        FormWizardChooseColumns.CBcolumnright4.Text = "none"
        FormWizardChooseColumns.CBcolumnright5.Text = "none"

        ' The arrays are indexed 1 to 5 here, so each needs at least six slots. Index 0 is not
        ' used anywhere in this module.
        For porder = 1 To 5
            ' ColumnLeft(1) is set back to "name" after the loop, to match CBcolumnleft1.
            ColumnLeft(porder) = "none"
            ColumnRight(porder) = "none"
        Next
        ColumnLeft(1) = "name"

        ' Disabling comes after the text is written, so the pickers show the reset layout while
        ' they are locked.
        FormWizardChooseColumns.CBcolumnleft1.Enabled = False
        FormWizardChooseColumns.CBcolumnleft2.Enabled = False
        FormWizardChooseColumns.CBcolumnleft3.Enabled = False
        FormWizardChooseColumns.CBcolumnleft4.Enabled = False
        FormWizardChooseColumns.CBcolumnleft5.Enabled = False
        FormWizardChooseColumns.CBcolumnright1.Enabled = False
        FormWizardChooseColumns.CBcolumnright2.Enabled = False
        FormWizardChooseColumns.CBcolumnright3.Enabled = False
        FormWizardChooseColumns.CBcolumnright4.Enabled = False
        FormWizardChooseColumns.CBcolumnright5.Enabled = False

    End Sub
    ''' <summary>
    ''' Sets up the text controls and optional-feature flags for the built-in or coded template
    ''' named by ptemplatename. It loads the registry settings, fills the six text-line combos and
    ''' resets every flag to its default. A per-template Select then turns flags off or stores fixed
    ''' text values. Finally it refills the two line-1 combos and writes the text and note flags
    ''' onto FormWizardAddText.
    ''' </summary>
    Sub SetControlsForBuiltInAndCoded()

        Dim usemajortext As String
        ' usemajortext is the FixedUpText form of majortypestring and is used only for the earned
        ' value test below.
        usemajortext = FixedUpText(majortypestring)

        FNname = "SetControlsForBuiltIn"
        ' Registry settings are loaded before the text combos are filled from the text-line
        ' variables below.
        GetRegistrySettings()
        ' Percent controls are switched on here, and no case of the Select below turns them off
        ' again.
        bShowPercentControls = True

        Hidecertaincontrols()

        ' minorstring is a shared variable, so the normalized template name stays set after this
        ' sub returns.
        minorstring = FixedUpText(ptemplatename) ' Test for the only one that has special controls

        ' The earned value combo is shown and enabled for earned value templates other than the
        ' percentage bar. Nothing in this sub hides it, so a state shown by an earlier call
        ' remains when another major type is chosen.
        If usemajortext = "earnedvalue" Then
            ' This test uses ptemplatename as passed in, while the Select below uses its
            ' FixedUpText form held in minorstring.
            If ptemplatename <> "evspipercentagebar" Then
                FormWizardChartTypesoptions.CBEV.Visible = True
                FormWizardChartTypesoptions.CBEV.Enabled = True
            End If
        End If

        'set these in case we are not offering an option not set at template.
        'Code will fall to NOT set these if they don't offer the option.
        FormWizardAddText.CBStartSymbolTextLine1.Text =
            GetFullUpperCaseText(StartSymbolTextLine1, StartSymbolTextLine1)
        ' The combos are filled here, before the per-template Select below. A template case that
        ' assigns StartSymbolTextLine1 or FinishSymbolTextLine1 changes the variable, and those
        ' two combos are filled again after the Select.
        FormWizardAddText.CBStartSymbolTextLine2.Text =
            GetFullUpperCaseText(StartSymbolTextLine2, StartSymbolTextLine2)
        FormWizardAddText.CBStartSymbolTextLine3.Text =
            GetFullUpperCaseText(StartSymbolTextLine3, StartSymbolTextLine3)
        FormWizardAddText.CBFinishSymbolTextLine1.Text =
            GetFullUpperCaseText(FinishSymbolTextLine1, FinishSymbolTextLine1)
        FormWizardAddText.CBFinishSymbolTextLine2.Text =
            GetFullUpperCaseText(FinishSymbolTextLine2, FinishSymbolTextLine2)
        FormWizardAddText.CBFinishSymbolTextLine3.Text =
            GetFullUpperCaseText(FinishSymbolTextLine3, FinishSymbolTextLine3)

        'Set what to show then later we check to see what not to show. 
        ' (Optional things like text lines 2 3 and 4 and finish notes, percents, etc)


        'these variables tell the program what to show NOT to DO. Sometimes it's easier to say it in the negative.
        bShowSymbologyOptionsDialog = True
        ' Every flag is reset here, after the combos are filled, so flags from the previously
        ' selected template do not carry into this one.
        bShowFinishTextControl1 = True
        bShowFinishTextControl2 = True
        bShowFinishTextControl3 = True
        bShowStartTextControl1 = True
        bShowStartTextControl2 = True
        bShowStartTextControl3 = True
        ' Final-options controls default to off, and individual templates opt in.
        bShowFinalOptionsOptionalControls = False
        bformatshowlegend = True
        ' Only the two roadmap cases set bTaskShadingField to True.
        bTaskShadingField = False
        bShowStartNoteControl = True
        bShowFinishNoteControl = True
        bShowColorCriticalRedControl = True
        bShowDependenciesControl = True
        bShowShadeSymbolsAndBarsControl = True
        ' bShowShadeTaskLinesControl is reset here, and no case below changes it.
        bShowShadeTaskLinesControl = True
        bShowDateLineControl = True
        bShowStatusLineControl = True
        bShowSummaryBarControls = True
        ' The Options button starts hidden. Only "evspipercentagebar", and "multiplebaselines" for
        ' non-XML files, make it visible.
        FormWizardChartTypes.BTNOptions.Visible = False

        ' Matched on the FixedUpText form of ptemplatename held in minorstring.
        ' A name only matches if that form is written exactly like a case label, including any
        ' trailing space in a label.
        Select Case minorstring

            ' This case turns off the start text lines and start note and opts into the
            ' final-options controls.
            Case "aheadbehindschedule"
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowStartNoteControl = False
                bShowFinalOptionsOptionalControls = True
            Case "baselineplusactualswithstatus"

                bShowColorCriticalRedControl = False
            ' These basic Gantt labels only restate the default False for final options, so they
            ' end with the same flags as a name that matches no label.
            Case "basicgantt"
                bShowFinalOptionsOptionalControls = False
            Case "basicgantt2"
                bShowFinalOptionsOptionalControls = False
            Case "basicgantt5"
                bShowFinalOptionsOptionalControls = False
            Case "basicgantt6"
                bShowFinalOptionsOptionalControls = False
            Case "basicgantt7"
                bShowFinalOptionsOptionalControls = False
            Case "basicgantt8"
                bShowFinalOptionsOptionalControls = False

            Case "basicgantt3"
                bShowFinalOptionsOptionalControls = False
                StartSymbolTextLine1 = "name"
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowFinishTextControl1 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False
            Case "basicgantt4"
                bShowFinalOptionsOptionalControls = False
                StartSymbolTextLine1 = "name"
            Case "budgetvsactual"
                bShowFinalOptionsOptionalControls = True
            ' The coded finish-date cases clear the start line by storing "none". The refill after
            ' the Select then shows that value in CBStartSymbolTextLine1.
            Case "codedfinishdates", "codedfinishdates2", "codedstatusfinishdates"
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl1 = False
                StartSymbolTextLine1 = "none"

                bShowSummaryBarControls = False
                bShowDependenciesControl = False

            Case "codedsymbolsespluslf"
                bShowSymbologyOptionsDialog = False

                bShowSummaryBarControls = False
                bShowDependenciesControl = False
            Case "codedpresentationtimeline", "birdsonthewire"
                bShowSymbologyOptionsDialog = False

                bShowSummaryBarControls = False
                bShowDependenciesControl = False

                bShowStartNoteControl = False

                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False

            ' codedsymbols and codedtasks set the dialog flag to True, which equals its default.
            Case "codedsymbols"
                bShowFinalOptionsOptionalControls = True
                bShowSummaryBarControls = False
                bShowDependenciesControl = False
                bShowSymbologyOptionsDialog = True
            Case "codedtasks"
                bShowFinalOptionsOptionalControls = True
                bShowSummaryBarControls = False
                bShowDependenciesControl = False
                bShowSymbologyOptionsDialog = True
            Case "codedsymbolswithslips"
                bShowSymbologyOptionsDialog = False
                bShowFinalOptionsOptionalControls = True

                bShowSummaryBarControls = False
                bShowDependenciesControl = False
            Case "codedganttchart"
                bShowSymbologyOptionsDialog = False

                bShowSummaryBarControls = False
                bShowDependenciesControl = False
            Case "costandschedulestoplight" ' Added for consistancy no longer needed

            Case "costaccountplan"
                bShowFinalOptionsOptionalControls = True

            ' A case with no statements, such as this one, keeps every default, the same result as
            ' a name that matches no label.
            Case "cpispievfields(timephased)"

            Case "currentvsexpectedcosts"
                bShowFinalOptionsOptionalControls = True
            Case "currentvsexpectedcosts(timephased)"
                bShowFinalOptionsOptionalControls = True

            Case "costvariance2"

            Case "costvariance1"

            Case "compactgantt"
                bShowFinalOptionsOptionalControls = True
                bShowSymbologyOptionsDialog = False
            Case "combination"
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowStartNoteControl = False

                StartSymbolTextLine1 = "none"

            Case "compactsequentialtasks"
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowStartNoteControl = True

                bShowFinishTextControl1 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False
                bShowFinishNoteControl = False
                bformatshowlegend = False
            Case "condensedearnedvalue"

            Case "costvariance"
                bShowStartNoteControl = False
                bShowFinishNoteControl = False

                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowFinishTextControl1 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False

                bShowFinalOptionsOptionalControls = True
            Case "costsummarywithgraph"
                bformatshowlegend = True
            Case "condensedfinishdates"
                bShowStartNoteControl = False

                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False
                bShowFinalOptionsOptionalControls = True

            Case "criticalpathonly", "criticaltasks"
                bShowColorCriticalRedControl = False
            Case "datecomparison"
                bShowSymbologyOptionsDialog = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowStartNoteControl = False
            Case "detailedgantt", "dashboardchart5"

            Case "dynamicrollup"
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowStartNoteControl = False

                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False

                bShowStartNoteControl = False
                StartSymbolTextLine1 = "none"

            Case "earnedvaluedashboard"

            ' This is the only template that shows the Options button whatever the file type.
            Case "evspipercentagebar"
                FormWizardChartTypes.BTNOptions.Visible = True
            Case "evplusremainingfunds", "evplusremainingfunds(timephased)"

                bShowFinalOptionsOptionalControls = True
            Case "finishdates"
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowSummaryBarControls = False
                bShowStartNoteControl = False
            Case "finishdatesrolledup"
                bShowSymbologyOptionsDialog = False

                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowSummaryBarControls = False
                bShowStartNoteControl = False

            Case "finishvsbaseline"
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowSummaryBarControls = False
                bShowStartNoteControl = False
            Case "statuscodedfinishdates"
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False

                bShowSummaryBarControls = False
                bShowStartNoteControl = False

            Case "finishdatesscattered", "statuscodedfinishdatesscattered"
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False

                bShowSummaryBarControls = False
                bShowStartNoteControl = False
                bformatshowlegend = False
            Case "finishdatesplusstatus"
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowStartNoteControl = False

                bShowFinalOptionsOptionalControls = False
                bShowSummaryBarControls = False

            Case "finishvariance"
                bShowSymbologyOptionsDialog = False
                bShowFinalOptionsOptionalControls = True

            Case "finishvariance2", "slipchart"
                bShowSymbologyOptionsDialog = False
                bShowSummaryBarControls = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowStartNoteControl = False

            Case "graphonschedule"
                bShowFinalOptionsOptionalControls = True

            Case "eacprojectioncone", "eacprojectioncone(timephased)"

                bShowFinalOptionsOptionalControls = True
            Case "incrementalcpispi", "incrementalcpispi(timephased)"
                bShowFinalOptionsOptionalControls = True
            Case "tcpivscpi", "tcpivscpi(timephased)"
                bShowFinalOptionsOptionalControls = True

            Case "graphbelowschedule"
                bShowFinalOptionsOptionalControls = True

            Case "performancereview", "performancereview(timephased)"
                bShowFinalOptionsOptionalControls = True
            Case "performancereview2", "performancereview2(timephased)"
                bShowFinalOptionsOptionalControls = True

            ' For XML files the Options button stays hidden; for any other file it is shown.
            Case "multiplebaselines"
                If bIsFileXML Then

                Else
                    FormWizardChartTypes.BTNOptions.Visible = True
                End If

            Case "multipleprojectstodolist"
                bShowSymbologyOptionsDialog = False

                bShowFinalOptionsOptionalControls = False

            Case "nocolumns"

            Case "performanceindicators"
                bShowFinalOptionsOptionalControls = True
            Case "percentcompletebargraph"
                bShowSymbologyOptionsDialog = False
                bShowFinishNoteControl = False
                bShowStartNoteControl = False
            Case "presentationtimeline-angledtext", "presentationtimeline"
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False
                StartSymbolTextLine1 = "none"
                bShowFinalOptionsOptionalControls = True
                bShowSummaryBarControls = False

                bShowStartNoteControl = False
                bShowFinishNoteControl = True
            Case "projectreport"
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowSummaryBarControls = False
                bShowStartNoteControl = False
            Case "overallocated"
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False

                bShowFinalOptionsOptionalControls = False
            Case "projectstatusreport ", "projectstatusreport8", "projectstatusreport9", "projectstatusreport10",
                 "projectdashboard", "projectfundingdashboard", "projectstatusreport1", "projectstatusreport2",
                 "projectdashboard0"

            ' The resource templates turn off all six text lines and the symbology dialog. The
            ' start and finish notes stay enabled.
            Case "resourcesummary", "tasksbyresource", "unstartedtasksbyresource", "tasksbyresource2",
                 "singleresource", "workvariance", "tasksbyresourcedetailed"
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowFinishTextControl1 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False
                bShowFinalOptionsOptionalControls = False
            Case "remainingduration"
                bShowSymbologyOptionsDialog = False

            ' roadmap and roadmapwithindicators have identical bodies. They are the only cases
            ' that set bTaskShadingField to True.
            Case "roadmap"
                bShowSymbologyOptionsDialog = False
                bShowFinishTextControl1 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bformatshowlegend = False
                bTaskShadingField = True
                bShowSummaryBarControls = False
                bShowColorCriticalRedControl = False
            Case "roadmapwithindicators"
                bShowSymbologyOptionsDialog = False
                bShowFinishTextControl1 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False
                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bformatshowlegend = False
                bTaskShadingField = True
                bShowSummaryBarControls = False
                bShowColorCriticalRedControl = False
            ' For non-XML files the symbols-per-row combo and its label become visible, which
            ' reverses the hiding done by Hidecertaincontrols at the top. Setscatterchartfields
            ' runs for both file types.
            Case "scatterchart"
                bShowSymbologyOptionsDialog = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False
                bShowFinishTextControl1 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False
                bShowFinishNoteControl = False
                bformatshowlegend = False
                If Not bIsFileXML Then
                    FormWizardChartTypessummaryoptions.CBScatterChartNumSyms.Visible = True
                    FormWizardChartTypessummaryoptions.CBScatterChartNumSyms.Enabled = True
                    FormWizardChartTypessummaryoptions.LabelsSymbolsPerRow.Visible = True
                End If

                Setscatterchartfields()
                bShowSummaryBarControls = False
                bShowColorCriticalRedControl = False

            Case "slippingtasks", "stoplightvariety", "statusline"

            Case "stoplightindicators"
                bShowFinalOptionsOptionalControls = False
            Case "stoplightusinganumberfield"

            ' spacesaver is the only case that changes FinishSymbolTextLine1, storing "none" so
            ' the finish combo is cleared on the refill.
            Case "spacesaver"
                bShowSymbologyOptionsDialog = False

                bShowStartTextControl1 = True
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowFinishTextControl1 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False
                FinishSymbolTextLine1 = "none"
                bShowFinishNoteControl = False
                bShowSummaryBarControls = False

                bShowColorCriticalRedControl = False

            Case "toplevelwithcostpluswork"
                bShowFinalOptionsOptionalControls = True
            ' These labels have no statements and keep every default.
            Case "topleveltasks", "unstartedtasks", "variancestoplights", "variancestoplights2", "weeklystatusreport"

            ' Both notes are set to True, which equals their defaults.
            Case "workremainingvsmoneyremaining"
                bShowFinishNoteControl = True
                bShowStartNoteControl = True
            Case "wallsizedgantt"

            ' zerodurationtasks turns off all six text lines and the start note. The finish note
            ' stays enabled.
            Case "zerodurationtasks"
                bShowSymbologyOptionsDialog = False

                bShowStartTextControl1 = False
                bShowStartTextControl2 = False
                bShowStartTextControl3 = False

                bShowFinishTextControl1 = False
                bShowFinishTextControl2 = False
                bShowFinishTextControl3 = False

                bShowStartNoteControl = False
                bShowSummaryBarControls = False

                bShowColorCriticalRedControl = False
        End Select


        ' For example, after "spacesaver" the finish combo shows GetFullUpperCaseText of "none". A
        ' template that changed neither variable gets the same text it received before the Select.
        FormWizardAddText.CBStartSymbolTextLine1.Text =
            GetFullUpperCaseText(StartSymbolTextLine1, StartSymbolTextLine1)
        FormWizardAddText.CBFinishSymbolTextLine1.Text =
            GetFullUpperCaseText(FinishSymbolTextLine1, FinishSymbolTextLine1)

        ' The Next button is enabled on every call, whatever the template.
        FormWizardChartTypes.WIZNEXTBUTTON.Enabled = True
        ' CustomTemplateType is normalized only when WhichMain, compared in lower case, equals
        ' "custom".
        If LCase(WhichMain) = "custom" Then CustomTemplateType = FixedUpText(CustomTemplateType)

        ' Only the six text combos and the two note combos are set from the flags here. The
        ' remaining flags are left in their shared variables.
        FormWizardAddText.CBStartSymbolTextLine1.Enabled = bShowStartTextControl1
        FormWizardAddText.CBStartSymbolTextLine2.Enabled = bShowStartTextControl2
        FormWizardAddText.CBStartSymbolTextLine3.Enabled = bShowStartTextControl3

        FormWizardAddText.CBFinishSymbolTextLine1.Enabled = bShowFinishTextControl1
        FormWizardAddText.CBFinishSymbolTextLine2.Enabled = bShowFinishTextControl2
        FormWizardAddText.CBFinishSymbolTextLine3.Enabled = bShowFinishTextControl3

        FormWizardAddText.CBStartSymbolNote.Enabled = bShowStartNoteControl
        FormWizardAddText.CBSymbolNoteFinish.Enabled = bShowFinishNoteControl
    End Sub
    ''' <summary>
    ''' Reads the column tag of left columns 1 to 5 and right columns 11 to 15 from the schedule
    ''' object. obmilestones is declared As Object, so getcolumnproperty is resolved at run time,
    ''' and a wrong member name fails only when the call is made.
    ''' </summary>
    Sub Getcolumntypesandfreezecolumns()
        Dim porder As Integer
        Dim columntag As String
        Dim obmilestones As Object

        obmilestones = objmilestonestemp

        For porder = 1 To 5
            columntag = obmilestones.getcolumnproperty(porder, "columntag")
            If LCase(columntag) = "none" Or Len(columntag) < 2 Then
                'Nothing so skip leave things as they are and drop into bottom...
            End If

        Next

        ' Right-hand columns are numbered 11 to 15 in the schedule object, ten above the matching
        ' left slot.
        For porder = 11 To 15
            columntag = obmilestones.getcolumnproperty(porder, "columntag")
            If LCase(columntag) = "none" Or Len(columntag) < 2 Then
                'Nothing so skip leave things as they are and drop into bottom...
            End If

        Next

        ' This clears only the local reference; objmilestonestemp still refers to the same object.
        obmilestones = Nothing
    End Sub

    ''' <summary>
    ''' Copies the schedule's column tags into ColumnLeft and ColumnRight and shows them in the ten
    ''' combos. Left slot n reads column n, and right slot n reads column n + 10, so ColumnRight(3)
    ''' comes from column 13.
    ''' </summary>
    Sub Getcolumntypesfromschedule()
        Dim porder As Integer
        Dim columntag As String
        Dim obmilestones As Object

        obmilestones = objmilestonestemp


        For porder = 1 To 5
            columntag = obmilestones.getcolumnproperty(porder, "columntag")

            ' An empty tag, including Nothing, whose Len is 0, becomes "none", so every slot ends
            ' up non-empty.
            If Len(columntag) > 0 Then
                ColumnLeft(porder) = columntag
            Else
                ColumnLeft(porder) = "none"
            End If
        Next

        For porder = 1 To 5

            columntag = obmilestones.getcolumnproperty(porder + 10, "columntag")

            If Len(columntag) > 0 Then
                ColumnRight(porder) = columntag
            Else
                ColumnRight(porder) = "none"
            End If
        Next

        obmilestones = Nothing

        ' Every slot was just set to a tag or to "none", so each of these guards passes and all
        ' ten combos receive text.
        If ColumnLeft(1) <> Nothing And ColumnLeft(1) <> "" Then FormWizardChooseColumns.CBcolumnleft1.Text = _
            GetFullUpperCaseText(ColumnLeft(1), ColumnLeft(1))
        If ColumnLeft(2) <> Nothing And ColumnLeft(2) <> "" Then FormWizardChooseColumns.CBcolumnleft2.Text = _
            GetFullUpperCaseText(ColumnLeft(2), ColumnLeft(2))
        If ColumnLeft(3) <> Nothing And ColumnLeft(3) <> "" Then FormWizardChooseColumns.CBcolumnleft3.Text = _
            GetFullUpperCaseText(ColumnLeft(3), ColumnLeft(3))
        If ColumnLeft(4) <> Nothing And ColumnLeft(4) <> "" Then FormWizardChooseColumns.CBcolumnleft4.Text = _
            GetFullUpperCaseText(ColumnLeft(4), ColumnLeft(4))
        If ColumnLeft(5) <> Nothing And ColumnLeft(5) <> "" Then FormWizardChooseColumns.CBcolumnleft5.Text = _
            GetFullUpperCaseText(ColumnLeft(5), ColumnLeft(5))
        If ColumnRight(1) <> Nothing And ColumnRight(1) <> "" Then FormWizardChooseColumns.CBcolumnright1.Text = _
            GetFullUpperCaseText(ColumnRight(1), ColumnRight(1))
        If ColumnRight(2) <> Nothing And ColumnRight(2) <> "" Then FormWizardChooseColumns.CBcolumnright2.Text = _
            GetFullUpperCaseText(ColumnRight(2), ColumnRight(2))
        If ColumnRight(3) <> Nothing And ColumnRight(3) <> "" Then FormWizardChooseColumns.CBcolumnright3.Text = _
            GetFullUpperCaseText(ColumnRight(3), ColumnRight(3))
        If ColumnRight(4) <> Nothing And ColumnRight(4) <> "" Then FormWizardChooseColumns.CBcolumnright4.Text = _
            GetFullUpperCaseText(ColumnRight(4), ColumnRight(4))
        If ColumnRight(5) <> Nothing And ColumnRight(5) <> "" Then FormWizardChooseColumns.CBcolumnright5.Text = _
            GetFullUpperCaseText(ColumnRight(5), ColumnRight(5))
    End Sub
    ''' <summary>
    ''' Sets the FormWizardCustomTemplate controls for a custom template. It enables every
    ''' controlled item first, reads the template type from the schedule tag and disables items per
    ''' type. Finally TemplateOffersCriticalRed may still switch off the critical red checkbox.
    ''' </summary>
    Sub SetCustomWizardOptions()
        ' Because everything is enabled first, a type with an empty case or no matching label
        ' leaves every control enabled.
        FormWizardCustomTemplate.CBStartSymbolNote.Enabled = True
        FormWizardCustomTemplate.CBfinishsymbolnote.Enabled = True

        FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = True
        FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = True
        FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = True
        FormWizardCustomTemplate.CBFinishSymbolTextLine1.Enabled = True
        FormWizardCustomTemplate.CBFinishSymbolTextLine2.Enabled = True
        FormWizardCustomTemplate.CBFinishSymbolTextLine3.Enabled = True
        FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = True
        FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = True
        FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = True

        Dim stemp As String
        stemp = objmilestonestemp.GetExpandedScheduleTag

        Try

            ' This takes the fifth comma-separated field, index 4. For example,
            ' "a,b,c,d,codedtasks" gives "codedtasks". A tag with fewer than five fields throws an
            ' exception, which is caught below.
            CustomTemplateType = Split(stemp, ",")(4)
        Catch ex As Exception
            ' Any exception while reading the field falls back to "basicgantt", whose case is
            ' empty, so all controls stay enabled.
            CustomTemplateType = "basicgantt"
        End Try


        ' Trim applies only to the match, and CustomTemplateType keeps any surrounding spaces. The
        ' labels are not passed through FixedUpText, so the field must already be written exactly
        ' like a label.
        Select Case Trim(CustomTemplateType)
            Case "aheadbehindschedule"
                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = False
            Case "baselineplusactualswithstatus", "basicgantt"

            Case "basicgantt2", "basicgantt3", "basicgantt4", "basicgantt5", "basicgantt6", "basicgantt7",
                 "basicgantt8"
                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = True
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = True
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = True

                FormWizardCustomTemplate.CBStartSymbolNote.Enabled = True
                FormWizardCustomTemplate.CBfinishsymbolnote.Enabled = True

                FormWizardCustomTemplate.CBFinishSymbolTextLine2.Enabled = True
                FormWizardCustomTemplate.CBFinishSymbolTextLine3.Enabled = True
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = True
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = True
            Case "budgetvsactual", "workremainingvsmoneyremaining", "workremaining"

            Case "codedfinishdates", "codedfinishdates2", "codedstatusfinishdates", "codedganttchart",
                 "codedstatuscoloredbarchart", "codedpresentationtimeline", "birdsonthewire", "codedganttbars"

                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolNote.Enabled = False
                FormWizardCustomTemplate.CBfinishsymbolnote.Enabled = False

                FormWizardCustomTemplate.CBFinishSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False
            ' codedsymbolsandbars and codedoutlined disable every item enabled at the top.
            Case "codedsymbolsandbars", "codedoutlined"

                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolNote.Enabled = False
                FormWizardCustomTemplate.CBfinishsymbolnote.Enabled = False
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False

            ' codedsymbols ends with the same controls disabled as the coded chart group above.
            Case "codedsymbols"

                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolNote.Enabled = False
                FormWizardCustomTemplate.CBfinishsymbolnote.Enabled = False

                FormWizardCustomTemplate.CBFinishSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False
            ' codedtasks disables only the three finish text lines.
            Case "codedtasks"
                FormWizardCustomTemplate.CBFinishSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine3.Enabled = False
            Case "compactgantt"
                FormWizardCustomTemplate.CBfinishsymbolnote.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolNote.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine3.Enabled = False

            Case "compactsequentialtasks"
                FormWizardCustomTemplate.CBFinishSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolNote.Enabled = False
                FormWizardCustomTemplate.CBfinishsymbolnote.Enabled = False

            Case "condensedearnedvalue"

            Case "condensedfinishdates"
                FormWizardCustomTemplate.CBFinishSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False

            Case "costvariance2", "costandschedulestoplight"

            Case "costaccountplan"

                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = False

            Case "costsummarywithgraph", "costvariance", "cpispievfields", "cpispievfields(timephased)",
                 "evcpispievfields", "costvariance1", "criticaltasks", "criticalpathonly",
                 "currentvsexpectedcosts", "currentvsexpectedcosts(timephased)", "currentplan",
                 "currentplanplusbaseline"


            Case "datecomparison", "datecomparison1"

                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False

            Case "detailedgantt", "projectstatusreport", "dynamicrollup", "dashboardsummarychart",
                 "dashboardchart4", "dashboardchart5", "dashboardchart6", "dashboardchart7", "dashboardchart8",
                 "dashboardchart9", "projectdashboard0", "earnedvaluedashboard", "evspipercentagebar",
                 "spipercentagebar", "evplusremainingfunds", "evplusremainingfunds(timephased)",
                 "ev+remainingfunds"


            ' The finish-date group disables the summary bar buttons, the start text lines and the
            ' start note. Finish text, the finish note and critical red stay enabled.
            Case "finishdates", "finishdatesplusstatus", "finishdatesrolledup", "finishdatesscattered",
                 "statuscodedfinishdatesscattered",
                 "finishvsbaseline", "statuscodedfinishdates", "milestones-finishdatesrolledup",
                 "milestones-finishdatesrolleduptosummarylevel"
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False

                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = False


                FormWizardCustomTemplate.CBStartSymbolNote.Enabled = False

            Case "finishdates+cost", "finishvariance"

            Case "finishvariance2", "slipchart"
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False

            ' The two custom symbology cases are identical, and each disables every item enabled
            ' at the top.
            Case "ganttbars-customsymbology"
                FormWizardCustomTemplate.CBfinishsymbolnote.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolNote.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False
            Case "ganttbars-customsymbology2"
                FormWizardCustomTemplate.CBfinishsymbolnote.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolNote.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False
            Case "graphbelowschedule", "graphbelowschedule(timephased)", "graphonschedule",
                 "graphonschedule(timephased)", "eacprojectioncone", "eacprojectioncone(timephased)",
                 "incrementalcpispi", "incrementalcpispi(timephased)", "tcpivscpi", "tcpivscpi(timephased)",
                 "multipleprojectstodolist", "nocolumns"

            Case "percentcompletebargraph"
                FormWizardCustomTemplate.CBStartSymbolNote.Enabled = False
                FormWizardCustomTemplate.CBfinishsymbolnote.Enabled = False
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False
            Case "projectreport"
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = False
            Case "performancereview", "performancereview(timephased)", "performanceindicators",
                 "performanceindicators(timephased)", "performancereview2(timephased)"

            Case "presentationtimeline-angledtext", "presentationtimeline"
                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = False
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False

            Case "projectdashboard", "projectfundingdashboard", "projectstatusreport1", "projectstatusreport2",
                 "projectstatusreport6", "projectstatusreport8", "projectstatusreport9", "projectstatusreport10",
                 "remainingduration", "roadmap", "resourcesummary", "overallocated", "roadmapwithindicators",
                 "scatterchart"

            Case "spacesaver"
                FormWizardCustomTemplate.CBFinishSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBFinishSymbolTextLine3.Enabled = False

                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolNote.Enabled = False
                FormWizardCustomTemplate.CBfinishsymbolnote.Enabled = False

            Case "singleresource", "tasksbyresourcedetailed", "tasksbyresource", "tasksbyresource2",
                 "unstartedtasksbyresource", "workvariance"
                FormWizardCustomTemplate.CBStartSymbolNote.Enabled = False
                FormWizardCustomTemplate.CBfinishsymbolnote.Enabled = False

            Case "slippingtasks", "statusline", "stoplightvariety", "stoplightusinganumberfield",
                 "stoplightindicators", "toplevelwithcostpluswork", "topleveltasks", "unstartedtasks",
                 "variancestoplights", "variancestoplights2", "wallsizedgantt", "weeklystatusreport"

            Case "zerodurationtasks"
                FormWizardCustomTemplate.RBProjectSummaryBars.Enabled = False
                FormWizardCustomTemplate.RBMilestonesSummaryBars.Enabled = False
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine1.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine2.Enabled = False
                FormWizardCustomTemplate.CBStartSymbolTextLine3.Enabled = False
        End Select

        ' This runs after the Select, so it can only turn critical red off, never back on. If
        ' TemplateOffersCriticalRed throws, the error is logged with code "E1" and the checkbox
        ' keeps the state the Select gave it.
        Try
            If Not TemplateOffersCriticalRed(CustomTemplateType) Then _
                FormWizardCustomTemplate.CHKColorCriticalTasksRed.Enabled = False
        Catch ex As Exception
            Logerrormessage("E1", "SetCustomWizardOptions")
        End Try

    End Sub

    ''' <summary>
    ''' Maps a major template type to its display label by matching its FixedUpText form. For
    ''' example, both "summary" and "presentation" return "Presentation". The ByRef argument is not
    ''' changed here.
    ''' </summary>
    Function Getmajoruppertext(ByRef instring As String) As String
        FNname = "getmajoruppertext"

        Dim usestring As String
        Dim fixedupin As String

        ' "Gantt" is the default label, so any unmatched input, including an empty string, returns
        ' "Gantt".
        usestring = "Gantt"
        fixedupin = FixedUpText(instring)

        Select Case fixedupin
            Case "toptemplates"
                usestring = "Top Templates"
            Case "milestone"
                usestring = "Milestone"
            Case "gantt"
                usestring = "Gantt"
            Case "dashboardchart"
                usestring = "Dashboard Chart"
            Case "summary", "presentation"
                usestring = "Presentation"
            Case "codedsummary"
                usestring = "Coded Summary"
            Case "earnedvalue"
                usestring = "Earned Value"
            Case "stoplight"
                usestring = "Stoplight"
            Case "performance"
                usestring = "Performance"
            Case "resource"
                usestring = "Resource"
        End Select
        Getmajoruppertext = usestring
    End Function


    Sub Hidecertaincontrols()
        FNname = "hidecertaincontrols"

        ' The combo is hidden only for non-XML files. For XML files its visibility is left as it
        ' was, which matches the test in the scatterchart case.
        If Not bIsFileXML Then
            FormWizardChartTypessummaryoptions.CBScatterChartNumSyms.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Sets the column pickers for the current symbology. When the template is unchanged from the
    ''' original one, it restores the saved columns and looks up each schedule column in the field
    ''' list.
    ''' </summary>
    Sub Setcolumnfields()
        FNname = "setcolumnfields"
        ' This is lower-cased and stripped of spaces, so "Gantt Bars - Space Saver" takes this
        ' branch as "ganttbars-spacesaver".
        If LCase(Replace(WizardSymbologyType, " ", "")) = "ganttbars-spacesaver" Then
            FormWizardChooseColumns.CBcolumnleft1.Text = "Name"
            DisableOrEnableColumnFields(0)
        Else
            DisableOrEnableColumnFields(1)
        End If

        ' These lines run after either branch. So for space saver, CBcolumnleft1 stays locked on
        ' "Name", while the other nine pickers, set to "none" by the reset, are enabled again.
        FormWizardChooseColumns.CBcolumnleft2.Enabled = True
        FormWizardChooseColumns.CBcolumnleft3.Enabled = True
        FormWizardChooseColumns.CBcolumnleft4.Enabled = True
        FormWizardChooseColumns.CBcolumnleft5.Enabled = True
        FormWizardChooseColumns.CBcolumnright1.Enabled = True
        FormWizardChooseColumns.CBcolumnright2.Enabled = True
        FormWizardChooseColumns.CBcolumnright3.Enabled = True
        FormWizardChooseColumns.CBcolumnright4.Enabled = True
        FormWizardChooseColumns.CBcolumnright5.Enabled = True

        Dim porder As Integer
        Dim fsearch As String
        Dim columntag As String

        ' fsearch is the comma that is removed from each column tag below.
        fsearch = ","

        ' For XML files the schedule's column tags are read first.
        If bIsFileXML Then Getcolumntypesandfreezecolumns()


        ' The saved arrays are pushed to the combos only when both majortypestring and
        ' ptemplatename equal their orig values. After a template change, the combos keep whatever
        ' the branch above left.
        If majortypestring = origmajortypestring And ptemplatename = origtemplatename Then

            'These should be correct
            With FormWizardChooseColumns
                ' All ten combos are written here without the empty-value guard used in
                ' Getcolumntypesfromschedule.
                .CBcolumnleft1.Text = GetFullUpperCaseText(ColumnLeft(1), ColumnLeft(1))
                .CBcolumnleft2.Text = GetFullUpperCaseText(ColumnLeft(2), ColumnLeft(2))
                .CBcolumnleft3.Text = GetFullUpperCaseText(ColumnLeft(3), ColumnLeft(3))
                .CBcolumnleft4.Text = GetFullUpperCaseText(ColumnLeft(4), ColumnLeft(4))
                .CBcolumnleft5.Text = GetFullUpperCaseText(ColumnLeft(5), ColumnLeft(5))
                .CBcolumnright1.Text = GetFullUpperCaseText(ColumnRight(1), ColumnRight(1))
                .CBcolumnright2.Text = GetFullUpperCaseText(ColumnRight(2), ColumnRight(2))
                .CBcolumnright3.Text = GetFullUpperCaseText(ColumnRight(3), ColumnRight(3))
                .CBcolumnright4.Text = GetFullUpperCaseText(ColumnRight(4), ColumnRight(4))
                .CBcolumnright5.Text = GetFullUpperCaseText(ColumnRight(5), ColumnRight(5))
            End With

            ' This loop covers column numbers 1 to 20, a wider range than the 1 to 5 and 11 to 15
            ' used elsewhere, and calls use20columns before each read.
            For porder = 1 To 20
                objmilestonestemp.use20columns()
                columntag = objmilestonestemp.getcolumnproperty(porder, "columntag")
                ' Example: the tag "Start,Date" becomes "StartDate" before FixedUpText is applied.
                columntag = Replace(columntag, fsearch, "") 'Just in case we got a comma(s) if we're grabbing from the spreadsheet
                columntag = FixedUpText(columntag)

                ' Each of the twenty cleaned tags is looked up in the field list through
                ' Getprojectfield.
                Getprojectfield(columntag)

            Next

        End If
    End Sub

    ''' <summary>
    ''' Looks up the field name for a column tag. It compares FixedUpText(columntag) against
    ''' fieldlistlc entries 1 to 652 in order and returns the fieldlist entry at the first matching
    ''' index, so a match at index 7 returns fieldlist(7). Both arrays need at least 653 slots and
    ''' must stay aligned index for index.
    ''' </summary>
    Function Getprojectfield(ByRef columntag As String) As String
        'Replaces  CreateprojectField from Chrts

        FNname = "getprojectfield"

        Dim porder As Integer

        ' This initial empty value never reaches the caller, because every exit path returns
        ' either "none" or a fieldlist entry.
        Getprojectfield = ""
        ' The empty test uses columntag as passed in, before FixedUpText is applied.
        If columntag = "" Then
            Return "none"
        End If

        ' FixedUpText is computed again on each of up to 652 iterations. The first match wins, so
        ' a duplicate entry later in fieldlistlc is never returned.
        For porder = 1 To 652
            If fieldlistlc(porder) = FixedUpText(columntag) Then
                Getprojectfield = fieldlist(porder)

                Exit Function
            End If
        Next

        Getprojectfield = "none"

    End Function
End Module

' Holds the shared state for charting Microsoft Project tasks, and it drives the chart build.
' Public fields carry option flags, linking objects and unit settings between the wizard forms and
' the build routines. GetRegistrySettings loads the refresh key and the symbol text and note
' fields that PutOutRowBlPlusActualWithStatus reads for each task. MakeMPchart hides the wizard
' forms and hands objmilestones to MPCMainXml for the build. It then picks the follow-up steps
' from the build outcome. The per-task routine adds symbols to row currenttask of objmilestones,
' so that object and index must already be set.
Imports Microsoft.Office.Interop
Imports BrasaFen

Module MPCMainA

    ''' <summary>
    ''' Declared with upper bound 24, so it holds 25 entries, indexes 0 through 24.
    ''' </summary>
    Public realnames(24) As Integer
    Dim tempstring As String
    '
    '   various form intialization flags are used to prevent the forms from being
    '   initialized more than once - this is important because the forms seem to "remember"
    '   variables when initialized again - unlike the worksheets.
    '
    '   workflow will be from form to form
    '
    Public bFormCodedSelect2Initialized As Boolean
    Public XMLFileName As String
    Public objMilestonesLinking As Object
    Public objProjectLinking As MSProject.Project
    Public TaskIDField_Linking As String
    Public TaskDateField_Linking As String
    Public Project_File_Nickname As String
    Public bupdatecolumns As Boolean
    Public iAddSymbology As Integer
    Public symbologytypeindex As Integer
    Public statusdatefield As String
    ''' <summary>
    ''' In VB.NET a single As clause types every name in the list, so all three of these are
    ''' Integer.
    ''' </summary>
    Public TagSymbolTextAndNotes, iOptimizeSymbology, iTagTaskRows As Integer
    ''' <summary>
    ''' Both names are String because they share the one As clause.
    ''' </summary>
    Public customstartdate, customfinishdate As String
    Public UseStandardSymbology As Integer
    Public iUseKeyedUniqueID As Integer
    Public KeyedUniqueID As String
    Public iOutlineTasks As Integer
    Public iInsertNewTasks As Integer
    Public iSetIndividualPercentComplete As Integer
    Public iUpdateTextAndDates As Integer
    Public MicrosoftProjectObject As MSProject.Application
    Public whichMilestonesFieldtoUseforUpdate As String
    Public iUpdateSymbolNotes As Integer
    Public ISetExportPercentComplete As Integer
    Public IGenerateallschedules As Integer
    Public whichProjectFieldtoUpdate As String
    Public Objmilestones1 As Object
    Public Objmilestonesnew As Object
    Public Milestonesnamefield As Integer
    Public Horizontalconnection As Integer
    Public ITagforrefresh As Integer
    Public IMapColumns As Integer
    Public IBreakupindmilestones As Integer
    Public IMilestoneMarkers As Integer
    Public Iresizerows As Integer
    Public bGettingAssignmentData As Boolean
    Public bProjectFileOpened As Boolean
    Public IgnoreTimes As Integer
    Public ColumnFormatting As Integer
    Public defaultworkunits As String
    Public defaultdurationunits As Integer
    Public HoursPerDay As Integer
    Public invokedfrom As String
    Public iDatagraph1visible As Integer
    Public iDataGraph2visible As Integer
    Public msprojectversionstring As String
    Public MilestonesFileName As String
    Public objmilestones As Object
    Public pjhour As Integer
    Public pjWeek As Integer
    Public pjday As Integer
    Public pjminute As Integer
    Public refreshstring As String
    Public taskuniqueid As Integer
    Public taskid As Integer
    Public totalcolumnwidths As Double
    ''' <summary>
    ''' Upper bound 65 gives 66 entries per array, indexes 0 through 65, for both this array and
    ''' symbollevel.
    ''' </summary>
    Public symbolusagetypes(65) As String
    Public symbollevel(65) As String

    ''' <summary>
    ''' Each Getregistrysetting call passes a key and the value to use when nothing is stored. An
    ''' exception logs E1 and skips every assignment after the failing one, so those globals keep
    ''' their earlier values.
    ''' </summary>
    Public Sub GetRegistrySettings()
        FNname = "GetRegistrySettings"
        Logthis("1", "GetRegistrySettings", objmilestones)
        Try

            errortext = "Start"

            projectrefreshvariable = Getregistrysetting("projectrefreshvariable", "uniqueid")
            ' The loaded field name is also the one PutOutRowBlPlusActualWithStatus reads from
            ' each task to build its symbol tags.
            Call setcommonuniqueid(projectrefreshvariable)
            bIsFileP6XML = IsP6InterfaceType(Getregistrysetting("projectinterfacetype", "project"))

            ' The Project file name is only reloaded when the run was started from Microsoft
            ' Project.
            If invokedfrom = "msproject" Then
                MSProjectFileName = Getregistrysetting("MSProjectFileName2", " ")
            End If

            ' Stored text that does not convert to an integer falls back to 0, the same as the
            ' default.
            graphcum1 = SmartStringtoInt(Getregistrysetting("graphcum1", "0"), 0)
            graphcum2 = SmartStringtoInt(Getregistrysetting("graphcum2", "0"), 0)

            ' Symbol note/text fields
            '
            ' text to write on the chart above or below the symbol
            '
            StartSymbolTextLine1 = Getregistrysetting("StartSymbolTextLine1", "name")
            ' The value "none" is the default for the second and third text lines, while the first
            ' line defaults to "name".
            StartSymbolTextLine2 = Getregistrysetting("StartSymbolTextLine2", "none")
            StartSymbolTextLine3 = Getregistrysetting("StartSymbolTextLine3", "none")

            FinishSymbolTextLine1 = Getregistrysetting("FinishSymbolTextLine1", "name")
            FinishSymbolTextLine2 = Getregistrysetting("FinishSymbolTextLine2", "none")
            FinishSymbolTextLine3 = Getregistrysetting("FinishSymbolTextLine3", "none")

            ' The value "none" makes PutOutRowBlPlusActualWithStatus skip the note lookup, which
            ' leaves that note string empty.
            StartSymbolNoteField = Getregistrysetting("StartSymbolNote", "none")
            FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "none")

        Catch ex As System.Exception
            Call Logerrormessage("E1", "GetRegistrySettings")
        End Try
        ' This sits outside the Try, so errortext reads "finish" even after a logged failure.
        errortext = "finish"
    End Sub

    ''' <summary>
    ''' Only forwards to GetTaskValue with the arguments in the opposite order; the ByRef parameters
    ''' are not changed.
    ''' </summary>
    Public Function Taggedvalue(ByRef ValueX As String, ByRef taskin As MSProject.Task) As String
        FNname = "taggedvalue"
        Logthis("1", "taggedvalue", objmilestones)
        Taggedvalue = GetTaskValue(taskin, ValueX)
    End Function

    Public Sub MakeMPchart()

        ' The wizard forms are hidden before the build starts.
        HideAllForms()
        MPCMainXml.MakeMPchart(objmilestones)

        ' The outcome picks the wrap-up. Completed shows the report and then the cleanup message.
        ' CompletedToPowerPoint shows the report, calls Copymilestopower and then CleanupAndEnd.
        ' Unsupported calls SorryXMLFormat and no cleanup routine here. Any other outcome calls
        ' CleanupAndEnd.
        Select Case MPCMainXml.XmlBuildResult
            Case MPCMainXml.XmlBuildOutcome.Completed
                FinishXmlBuild()
                Cleanupwithmessage()
            Case MPCMainXml.XmlBuildOutcome.CompletedToPowerPoint
                FinishXmlBuild()
                Copymilestopower()
                CleanupAndEnd()
            ' A scorecard build skips FinishXmlBuild and goes straight to the cleanup message.
            Case MPCMainXml.XmlBuildOutcome.ScorecardCompleted
                Cleanupwithmessage()
            Case MPCMainXml.XmlBuildOutcome.Unsupported
                Call SorryXMLFormat()
            Case Else
                CleanupAndEnd()
        End Select

    End Sub

    Public Sub FinishXmlBuild()
        ' Nothing happens unless the source file was XML.
        If bIsFileXML = True Then
            Try
                ' The report is built only when the preference is on, and it is shown only when
                ' the text is non-empty.
                If GetShowCreationReportPrefXML() Then
                    mXmlCreationReportText = BuildXmlCreationReport()

                    If Len(mXmlCreationReportText) > 0 Then
                        ' Hide the progress bar dialog if using one.
                        Try
                            ' A failure to hide the status form is swallowed so the report can
                            ' still be shown.
                            formstatusformx.Hide()
                        Catch ex As Exception

                        End Try
                        ' Show the Xml creation report to the user.
                        mXmlReportShown = True
                        ShowXmlCreationReport(mXmlCreationReportText)
                    End If
                End If
            Catch ex As Exception
                ' Report errors are logged, and execution continues to the key cleanup below.
                Call Logerrormessage("E-report", "FinishXmlBuild")
            End Try
            ' release filter object
            Call ClearFileConverterKeys()
        End If
    End Sub

    Public Sub HideAllForms()

        FNname = "HideAllForms"
        Logthis("1", "HideAllForms", objmilestones)
        ' This form is hidden unconditionally and outside the Try, so an error here is not caught
        ' by this routine.
        FormWizardStoplights.Hide()

        Try
            ' Each remaining form is hidden only if its init flag is set, so uninitialized forms
            ' are not touched. The first exception stops the remaining hides.
            If bFinalOptionsInitialized = True Then
                FormWizardLayout.Hide()
            End If

            If bDynamicRollupInitialized = True Then
                FormWizardSwimLane.Hide()
            End If

            If bChartTextInitialized = True Then
                FormWizardAddText.Hide()
            End If

            If bChooseColumnsInitialized = True Then
                FormWizardChooseColumns.Hide()
            End If

            If bChooseSymbologyInitialized = True Then
                FormWizardChooseSymbology.Hide()
            End If

            If bDatagraphsInitialized = True Then
                FormWizardDatagraph1.Hide()
            End If
        Catch ex As Exception
            Call Logerrormessage("E1", "HideAllForms")
        End Try

    End Sub

    ''' <summary>
    ''' Adds the task's start and finish symbols to row currenttask, colors them by status, and
    ''' places the note text. If a baseline start exists, it also adds baseline start, baseline
    ''' finish and Finish5 symbols. Skipped tasks jump to endoftask, which still counts them.
    ''' </summary>
    Public Sub PutOutRowBlPlusActualWithStatus(ByRef taskin As MSProject.Task, ByRef taskno As Integer)
        FNname = "PutOutRowBlPlusActualWithStatus"
        Logthis("1", "PutOutRowBlPlusActualWithStatus", objmilestones)

        Dim amilestonesm, rounddatestart As Integer
        ' This is a second local reference to the same object; only this reference is set to
        ' Nothing at the end.
        Dim milestonesobject As Object = objmilestones

        Dim symboltag, atag, atempstring As String

        ' Cleared so a task with no note fields does not inherit the previous task's notes.
        StartSymbolNoteString = ""
        FinishSymbolNoteString = ""

        objmilestones.setsymbolfilltostatus("on")
        objmilestones.setconnectorfilltostatus("on")

        FNname = "PutOutRowBlPlusActualWithStatus"

        amilestonesm = 0
        errortext = "start, taskno: " & taskno

        '
        ' These following tests are for cases in which the row is NOT displayed
        '
        Try ' exclude summary bars
            ' Summary tasks are dropped unless iAddProjectSummaryBars is non-zero.
            If taskin.Summary = True AndAlso iAddProjectSummaryBars = 0 Then
                GoTo endoftask
            End If
            ' atag is the task's value of the refresh field, and it goes into every symbol tag
            ' built below.
            tempstring = GetTaskValue(taskin, projectrefreshvariable)
            If LCase(projectrefreshvariable) = "uniqueid" Then
                atag = tempstring
            Else
                atag = tempstring
            End If

        Catch ex As System.Exception
            Call Logerrormessage("E1", "putoutrowblPlusActualWithStatus")

            GoTo endoftask
        End Try
        Try
            ' Tasks deeper than the chosen outline level are skipped. For example, with
            ' useroutlinelevel 2 a level-3 task jumps to endoftask.
            If taskin.OutlineLevel > useroutlinelevel Then
                GoTo endoftask
            End If
            ' Both dates are passed to CheckEarlyLateDates before any symbol is added.
            Call CheckEarlyLateDates(taskin.Start)
            Call CheckEarlyLateDates(taskin.Finish)
        Catch ex As System.Exception
            Call Logerrormessage("E2", "putoutrowblPlusActualWithStatus")
            GoTo endoftask
        End Try

        TempStartSymText1 = GetSymbolNoteorText(StartSymbolTextLine1, taskin)
        TempStartSymtext2 = GetSymbolNoteorText(StartSymbolTextLine2, taskin)
        TempStartSymtext3 = GetSymbolNoteorText(StartSymbolTextLine3, taskin)

        TempFinishSymtext1 = GetSymbolNoteorText(FinishSymbolTextLine1, taskin)
        TempFinishSymtext2 = GetSymbolNoteorText(FinishSymbolTextLine2, taskin)
        TempFinishSymtext3 = GetSymbolNoteorText(FinishSymbolTextLine3, taskin)

        If taskin.Milestone Then
            errortext = "milestone"
            nhour = Hour(taskin.Start)
            nMinute = Minute(taskin.Start)
        End If

        errortext = "non-summary"

        ' sets data for start symbol
        nhour = Hour(taskin.Start)
        nMinute = Minute(taskin.Start)

        milesdatestring = FormatTheDateStringShort(objmilestones, taskin.Start)

        ' Note lookups run only for a configured field; otherwise the note strings stay empty from
        ' the reset above.
        If StartSymbolNoteField <> "none" Then
            StartSymbolNoteString = GetTaskValue(taskin, StartSymbolNoteField)
            StartSymbolNoteString = FormatSymbolText(StartSymbolNoteString, StartSymbolNoteField)
        End If
        If FinishSymbolNoteField <> "none" Then
            FinishSymbolNoteString = GetTaskValue(taskin, FinishSymbolNoteField)
            FinishSymbolNoteString = FormatSymbolText(FinishSymbolNoteString, FinishSymbolNoteField)
        End If

        ' ************* first, do the start milestone symbol ******************************
        ' create a tag for the start symbol
        symboltag = GetSymbolTagString(atag, "start", StartSymbolTextLine1, StartSymbolTextLine2, StartSymbolTextLine3, StartSymbolNoteField)

        ' The start symbol goes first, and amilestonesm is 0 here, so its fifth argument is 2.
        objmilestones.AddSymbol(currenttask, milesdatestring, 3, 2, amilestonesm + 2, 0, 0, 1, nhour, nMinute, TempStartSymText1, TempStartSymtext2, TempStartSymtext3, symboltag)
        ' The row's symbol count is read back and used as the index for setsymbolproperty on the
        ' next line.
        amilestonesm = SmartStringtoInt(objmilestones.getnumberofsymbolsinline(currenttask), 0)
        ' A runtime type other than String is treated as a real actual-start date, and the start
        ' symbol then gets color 18.
        If LCase(taskin.ActualStart.GetType.Name) <> "string" Then
            milestonesobject.setsymbolproperty(currenttask, amilestonesm, "SymbolColor", Getrgbcolor(18, objproject, objmilestones))
        End If
        amilestonesm = amilestonesm + 1

        ' *********************************now, do the finish symbol ***************************************************
        nhour = Hour(taskin.Finish)
        nMinute = Minute(taskin.Finish)

        milesdatestring = FormatTheDateStringShort(objmilestones, taskin.Finish)
        ' now do the symbol for the "square bar finish" - generally = finish
        rounddatestart = 0
        symboltag = GetSymbolTagString(atag, "finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, FinishSymbolNoteField)

        ' The finish symbol is added with rounddatestart, which is 0, as its fifth argument.
        objmilestones.AddSymbol(currenttask, milesdatestring, 4, 5, rounddatestart, 1, 0, 1, nhour, nMinute, TempFinishSymtext1, TempFinishSymtext2, TempFinishSymtext3, symboltag)
        amilestonesm = SmartStringtoInt(objmilestones.getnumberofsymbolsinline(currenttask), 0)
        ' The finish symbol gets color 18 only when the task is exactly 100 percent complete.
        If taskin.PercentComplete = 100 Then
            milestonesobject.setsymbolproperty(currenttask, amilestonesm, "SymbolColor", Getrgbcolor(18, objproject, objmilestones))
        End If

        ' The start and finish notes are placed with mirrored offsets, -3,3 for the start and 3,-3
        ' for the finish.
        PutOutNotesOnSchedule(currenttask, "start", StartSymbolNoteString, -3, 3, objproject, objmilestones)
        PutOutNotesOnSchedule(currenttask, "finish", FinishSymbolNoteString, 3, -3, objproject, objmilestones)

        '
        ' Handle the baseline bar start, and baseline bar finish
        '
        amilestonesm = SmartStringtoInt(objmilestones.getnumberofsymbolsinline(currenttask), 0)

        atempstring = taskin.BaselineStart
        ' Baseline symbols are added only when BaselineStart is not a String. Finish5 is nested
        ' inside this check, so it is only considered when a baseline start exists.
        If LCase(taskin.BaselineStart.GetType.Name) <> "string" Then
            ' punch out the Baseline Start symbol
            nhour = Hour(taskin.BaselineStart)
            nMinute = Minute(taskin.BaselineStart)
            symboltag = GetSymbolTagString(atag, "baselinestart", "none", "none", "none", "none")
            objmilestones.AddSymbol(currenttask, FormatTheDateStringShort(objmilestones, taskin.BaselineStart), 11, 6, amilestonesm + 2, 0, 0, 0, nhour, nMinute, "", "", "", symboltag)

            ' The baseline finish hour is reduced by one unless it is zero. For example, a baseline
            ' finish at 17:30 plots at hour 16, minute 30; a finish at 00:xx stays at hour 0.
            nhour = Hour(taskin.BaselineFinish)
            If nhour > 0 Then
                nhour = nhour - 1
            End If
            nMinute = Minute(taskin.BaselineFinish)
            symboltag = GetSymbolTagString(atag, "baselinefinish", "none", "none", "none", "none")

            objmilestones.AddSymbol(currenttask, FormatTheDateStringShort(objmilestones, taskin.BaselineFinish), 12, 0, 0, 0, 0, 0, nhour, nMinute, "", "", "", symboltag)
            '
            ' Now handle the "Finish5" field, add a row of points for each date color-coded with an appropriate tag
            '
            atempstring = taskin.Finish5
            ' The same type test applies to Finish5: only a non-String value adds the symbol.
            If LCase(taskin.Finish5.GetType.Name) <> "string" Then

                nhour = Hour(taskin.Finish5)
                nMinute = Minute(taskin.Finish5)
                symboltag = GetSymbolTagString(atag, "finish5", "none", "none", "none", "none")

                objmilestones.AddSymbol(currenttask, FormatTheDateStringShort(objmilestones, taskin.Finish5), 16, 0, 0, 0, 0, 0, nhour, nMinute, "", "", "", symboltag)
            End If
        End If

        ' end of handle a task
        objmilestones.refreshtask(currenttask)

endoftask:
        ' Every call increments the total, including tasks that were skipped or that failed early.
        NTotalTasksImported = NTotalTasksImported + 1

        errortext = "finish"

        milestonesobject = Nothing

    End Sub

End Module

Partial Public Module MPCXml
    '======================

    ''' <summary>
    ''' Writes the SPI date onto every existing symbol of type 32 on the row; it never adds a new
    ''' symbol, so a row without one is left unchanged.
    ''' </summary>
    Public Sub PutOutSpiPercentageBarDateXML(ByRef ntaskxml As Integer, ByRef taskno As Integer, ObjMilestones As Object)
        Dim nsymbol As Integer
        Dim i As Integer
        Dim spiDateString As String
        Try
            '===========================================================================================================
            With ObjMilestones
                MPCWizMain.FNname = "PutOutSpiPercentageBarDateXML"
                ' An unreadable count becomes 0, which makes the method return.
                nsymbol = MPCWizFns.SmartStringToInt(.getnumberofsymbolsinline(taskno), 0)
                If nsymbol < 1 Then
                    Return
                End If
                spiDateString = GetTaskValuexml(ntaskxml, MPCWizMain.spibarstring, ObjMilestones)
                ' If the date string is na then nothing is written out
                If LCase(spiDateString) = "na" Then
                    Return
                End If

                '  want to see if an earlier created SPI bar is there and update it
                '    THis has an spibar character of 32
                For i = 1 To nsymbol
                    ' An unreadable type falls back to 1, so that symbol can never be taken for
                    ' the type-32 SPI bar.
                    If MPCWizFns.SmartStringToInt(.getsymbolproperty(taskno, i, "symboltype"), 1) = 32 Then
                        .setsymbolproperty(taskno, i, "date", spiDateString)
                    End If
                Next
            End With

            Return
        Catch ex As Exception
            ' Errors are logged with the task number and not rethrown, so the caller goes on to
            ' the next task.
            MPCWizFns.Logerrormessage("E1 - task: " & taskno, "PutOutSpiPercentageBarDateXML")
        End Try

    End Sub
    '------------------------------------------------------------------------------------------------    
    Public Sub PutOutRowBlPlusActualWithStatusXML(ntask As Integer, ByRef taskno As Integer, ObjMilestones As Object)
        ' Adds start, finish and baseline symbols to the current task row, then places the start
        ' and finish notes.
        Dim nsymbol As Integer
        Dim summarysymboldefaultsflag As Integer
        Dim UniqueIdString As String
        Dim workString As String
        Try
            '===========================================================================================================
            With ObjMilestones
                MPCWizMain.FNname = "PutOutRowBlPlusActualWithStatusXML"
                MPCMain.errortext = "start, taskno: " & taskno
                UniqueidstringXML = GetTaskValuexml(ntask, MPCMain.projectrefreshvariable, ObjMilestones)
                ' Summary tasks above the user outline level are skipped, and all summary tasks
                ' are skipped when iAddProjectSummaryBars is 0. With a user level of 3, a level-2
                ' summary is skipped, while a level-3 summary is drawn only if summary bars are
                ' on.
                If Not (xmlISsummary(ntask) = True And xmlOutlineLevel(ntask) < MPCWizMain.useroutlinelevel) AndAlso Not (MPCWizMain.iAddProjectSummaryBars = 0 And xmlISsummary(ntask) = True) Then
                    MPCAltezo.CheckEarlyLateDates(xmlStartDate(ntask))
                    MPCAltezo.CheckEarlyLateDates(xmlFinishDate(ntask))
                    ' text is all the other text fields.  Notes are what they are
                    GetAllTextandNotesxml(ntask, ObjMilestones)
                    'if the start or finish details are not present then skip them

                    If MDateChkxml(xmlStartDate(ntask)) = False Or MDateChkxml(xmlFinishDate(ntask)) = False Then
                        'skip up to the baseline dates
                    Else

                        'the start attributes are added only to milestone - non-summary tasks
                        If xmlISMilestone(ntask) = True Then
                            MPCMain.errortext = "milestone"
                            MPCMain.nhour = Hour(xmlStartDate(ntask))
                            MPCMain.nMinute = Minute(xmlStartDate(ntask))

                            workString = Trim(UniqueidstringXML & ",Start,") & MPCWizFns.Gettagvalue(MPCWizMain.StartSymbolTextLine1)
                            UniqueIdString = MPCWizFns.FixedUpText(workString)
                        End If

                        plannedfinishsymbolindex(MPCWizMain.currenttask) = 2
                        'note - in XML all the dates are in the "local time zone" so no conversion is needed.
                        ' put the start symbol out            
                        MPCMain.errortext = "non-summary"
                        MPCMain.nhour = xmlstarthour(ntask)
                        MPCMain.nMinute = xmlstartminute(ntask)
                        milesdatestring = MPCWizFns.FormatTheDateString(ObjMilestones, xmlStartDate(ntask))
                        UniqueIdString = MPCWizFns.GetSymbolTagString(UniqueidstringXML, "Start", MPCWizMain.StartSymbolTextLine1, MPCWizMain.StartSymbolTextLine2, MPCWizMain.StartSymbolTextLine3, MPCWizMain.StartSymbolNoteField)
                        'this is for the actual start from MSP    ' need to get the start symbol number for the Actual Start
                        .AddSymbol(MPCWizMain.currenttask, milesdatestring, 3, 2, nsymbol + 2, 0, 0, 1, MPCMain.nhour, MPCMain.nMinute, MPCWizMain.TempStartSymText1, MPCWizMain.TempStartSymtext2, MPCWizMain.TempStartSymtext3, UniqueIdString)
                        ' Read the count again so that nsymbol points at the start symbol just
                        ' added, which is the last one on the line.
                        nsymbol = MPCWizFns.SmartStringToInt(.getnumberofsymbolsinline(MPCWizMain.currenttask), 1)

                        ' put the actual symbol color
                        If MDateChkxml(xmlActualStartDate(ntask)) = False Then
                            ' Colour 18 goes on the start symbol only when the task has no valid
                            ' actual start date.
                            .setsymbolproperty(MPCWizMain.currenttask, nsymbol, "SymbolColor", MPCWizFns.Getrgbcolor(18, Nothing, ObjMilestones))
                        End If

                        nsymbol += 1
                        ' want to get the finsish symbol here - 4 redstatic  if summary is selected default to redstatic unless left alone
                        MPCMain.nhour = xmlFinishHour(ntask)
                        MPCMain.nMinute = xmlFinishMinute(ntask)
                        milesdatestring = MPCWizFns.FormatTheDateString(ObjMilestones, xmlFinishDate(ntask))
                        ' Always 0 here, so no summary-symbol defaults are passed to the finish
                        ' symbol.
                        summarysymboldefaultsflag = 0
                        UniqueIdString = MPCWizFns.GetSymbolTagString(UniqueidstringXML, "Finish", MPCWizMain.FinishSymbolTextLine1, MPCWizMain.FinishSymbolTextLine2, MPCWizMain.FinishSymbolTextLine3, MPCWizMain.FinishSymbolNoteField)
                        .AddSymbol(MPCWizMain.currenttask, milesdatestring, 4, 5, summarysymboldefaultsflag, 1, 0, 1, MPCMain.nhour, MPCMain.nMinute, finishSymbolText, "",
                                        "", UniqueIdString)

                        'we need to make sure the planned finish symbol is colored red
                        nsymbol = MPCWizFns.SmartStringToInt(.getnumberofsymbolsinline(MPCWizMain.currenttask), 1)

                        ' NOV 2019 added to check the percent complete and match it to the RED if complete on the plan
                        If xmlPercentComplete(ntask) = 100 Then
                            .setsymbolproperty(MPCWizMain.currenttask, nsymbol, "SymbolColor", MPCWizFns.Getrgbcolor(18, Nothing, ObjMilestones))
                        End If

                    End If    ' dates present

                    'write out Baseline Dates only if they exist
                    nsymbol = MPCWizFns.SmartStringToInt(.getnumberofsymbolsinline(MPCWizMain.currenttask), 1)
                    ' should we assume that a baseline start but no anything means that they still have to be added
                    If MDateChkxml(xmlBaselineStartDate(ntask)) = True Then
                        UniqueIdString = MPCWizFns.GetSymbolTagString(UniqueidstringXML, "baselinestart", "none", "none", "none", "none")
                        MPCMain.nhour = xmlBaselineStartHour(ntask)
                        MPCMain.nMinute = xmlBaselineStartMinute(ntask)
                        .AddSymbol(MPCWizMain.currenttask, MPCWizFns.FormatTheDateString(ObjMilestones, xmlBaselineStartDate(ntask)), 11, 6, nsymbol + 2, 0, 0, 0, MPCMain.nhour, MPCMain.nMinute, "",
                                        "", "", UniqueIdString)
                        nsymbol += 1
                        MPCMain.nhour = xmlBaselineFinishHour(ntask)
                        MPCMain.nMinute = xmlBaselineFinishMinute(ntask)
                        UniqueIdString = MPCWizFns.GetSymbolTagString(UniqueidstringXML, "baselinefinish", "none", "none", "none", "none")
                        .AddSymbol(MPCWizMain.currenttask, MPCWizFns.FormatTheDateString(ObjMilestones, xmlBaselineFinishDate(ntask)), 12, 0, 0, 0, 0, 0, MPCMain.nhour, MPCMain.nMinute, "", "",
                                        "", UniqueIdString)
                        nsymbol += 1
                    End If


                    MPCWizMain.StartSymbolNoteString = "none"
                    MPCWizMain.FinishSymbolNoteString = "none"
                    If MPCWizMain.StartSymbolNoteField <> "none" Then
                        MPCWizMain.StartSymbolNoteString = GetTaskValuexml(ntask, MPCWizMain.StartSymbolNoteField, ObjMilestones)
                        MPCWizMain.StartSymbolNoteString = MPCWizFns.FormatSymbolText(MPCWizMain.StartSymbolNoteString, MPCWizMain.StartSymbolNoteField)
                    End If
                    If MPCWizMain.FinishSymbolNoteField <> "none" Then
                        MPCWizMain.FinishSymbolNoteString = GetTaskValuexml(ntask, MPCWizMain.FinishSymbolNoteField, ObjMilestones)
                        MPCWizMain.FinishSymbolNoteString = MPCWizFns.FormatSymbolText(MPCWizMain.FinishSymbolNoteString, MPCWizMain.FinishSymbolNoteField)
                    End If
                    'put the schedule notes at the offset in front of the start symbol
                    MPCAltezo.PutOutNotesOnSchedule(MPCWizMain.currenttask, "start", MPCWizMain.StartSymbolNoteString, -3, 3, Nothing, ObjMilestones)
                    'now work on the project finishes
                    MPCAltezo.PutOutNotesOnSchedule(MPCWizMain.currenttask, "finish", MPCWizMain.FinishSymbolNoteString, 3, -3, Nothing, ObjMilestones)
                End If
            End With

        Catch ex As Exception
            workString = "E1 - task: " & taskno
            MPCWizFns.Logerrormessage(workString, "PutOutRowBlPlusActualWithStatusXML")
        End Try
        ' This line is outside the Try, so it runs after both success and a logged error.
        MPCMain.errortext = "finish"
    End Sub
End Module

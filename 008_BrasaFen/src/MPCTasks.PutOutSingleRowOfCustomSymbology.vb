' Places the date symbols for one project task onto its schedule row, using up to seven custom
' construct slots that each name a date field plus text, note, shape, bar and level settings. The
' task's percent complete and the slot settings are read first. Each slot whose field is set then
' adds one symbol through the late-bound milestones object, followed by calls that set that same
' symbol's percent, level, note and refresh flag. The next symbol index is tracked locally so
' those follow-up calls reach the symbol just added, and the row is sorted once all slots are
' done.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.Win32

Partial Public Module MPCTasks


    ''' <summary>
    ''' taskno is the row on ObjMilestones that receives the symbols; ObjMilestones is typed Object,
    ''' so members such as AddSymbol are bound at run time and a missing member surfaces as an
    ''' exception caught below.
    ''' </summary>
    Public Sub PutOutSingleRowOfCustomSymbology(ByRef tsk As Task, ByRef taskno As Integer, ByVal ObjProject As Project, ObjMilestones As Object)

        'assume one row
        Dim sSymbolNoteString As String
        Dim SymbolStartText1 As String
        Dim SymbolStartText2 As String
        Dim symbolstarttext3 As String
        Dim FinishSymbolText1 As String
        Dim FinishSymbolText2 As String
        Dim FinishSymbolText3 As String

        Dim nTemplateFinishSymbolAddr As Integer
        Dim nTemplateStartSymbolAddr As Integer
        Dim TempFinishDateString As String
        Dim iBarNumber As Integer
        Dim tempSymno As Integer
        Dim paddednumber As String
        Dim iRealStartSymbolType As Integer
        Dim Tempstartdate As Integer
        Dim addthis
        Dim OBJMS As ShapeRange
        Dim SymbolDate As Date
        Dim tempco&
        Dim iFIeldNo As Integer
        Dim sCCDateVariable As String
        Dim percentcompleteifused As Double
        Dim iRowPercentComplete As Integer
        Dim thisstartdatestring, thisfinishdatestring As String
        Dim nBarLevel As Integer
        Dim oursymbolval As String
        Dim constructfinaltext As String
        Dim ourstartsym1, ourstartsym2, ourstartsym3 As String
        Dim IRownotedirection As Integer
        Dim iShowNotesOnRow As Integer
        Dim eHAlignment As Integer
        Dim eVAlignment As Integer
        Dim iAutofit As Integer
        Dim sStartSymbolText4 As String
        Dim sStartSymbolTabtext1 As String
        Dim sStartSymbolTabtext2 As String
        Dim sStartSymbolTabtext3 As String
        Dim iRowSymbolType As Integer
        Dim ITagSymbolTextAndNotes As Integer
        Dim stempflag As String
        Dim oursstartsym As String


        ' Summary tasks get no symbols unless summary bars are switched on; ordinary tasks always
        ' continue.
        If iAddProjectSummaryBars = 0 And tsk.Summary = True Then

            Return

        End If

        ' Computed once before the loop, so every slot with percent complete enabled gets the same
        ' value.
        percentcompleteifused = MPCWizFns.Getpercentcompletevalue(PercentCompleteField, tsk, ObjProject, ObjMilestones)
        ' The link routes save whether symbols get their text and notes under this key.
        ITagSymbolTextAndNotes = Getregistrysettinginteger("TagSymbolTextAndNotes", "0")


        'querying the symbol info for the row using CC fields
        If CCDateField(1) Is Nothing Then
            Getcustomconstructsettings()
        End If

        Try
            With ObjMilestones
                ' New symbols append after those already on the row; with three symbols present,
                ' the first one added here is number 4.
                tempSymno = .getnumberofsymbolsinline(taskno) + 1

                For icustomconstruct = 1 To 7
                    sCCDateVariable = CCDateField(icustomconstruct)
                    ' A slot whose date field reads "none" after fix-up is unused and produces
                    ' nothing.
                    If MPCWizFns.FixedUpText(sCCDateVariable) <> "none" Then
                        iRowPercentComplete = CCPercentComplete(icustomconstruct)
                        iShowNotesOnRow = CCSymShowNote(icustomconstruct)


                        SymbolStartText1 = CCSymText1(icustomconstruct)
                        symbolstarttext2 = CCSymText2(icustomconstruct)
                        symbolstarttext3 = CCSymText3(icustomconstruct)
                        sSymbolNoteString = CCSymbolNote(icustomconstruct)
                        iRowSymbolType = CCSymShape(icustomconstruct)
                        iBarNumber = CCBarType(icustomconstruct)
                        nBarLevel = CCLevel(icustomconstruct)
                        ' Bar type 0 gives note direction 0; otherwise the value is one past the
                        ' index of the symbol about to be added, e.g. 5 when tempSymno is 4.
                        If iBarNumber = 0 Then
                            IRownotedirection = 0
                        Else
                            IRownotedirection = tempSymno + 1
                        End If
                        ' This shared setting takes each slot's note choice in turn, so after the
                        ' loop it holds the value from the last enabled slot.
                        iShowNotesOnSchedule = iShowNotesOnRow

                        ' Each configured text is resolved against the task, and the results go
                        ' into shared variables that AddSymbol reads below.
                        TempStartSymText1 = MPCWizFns.GetSymbolNoteorText(SymbolStartText1, tsk, ObjProject, ObjMilestones)
                        TempStartSymtext2 = MPCWizFns.GetSymbolNoteorText(symbolstarttext2, tsk, ObjProject, ObjMilestones)
                        TempStartSymtext3 = MPCWizFns.GetSymbolNoteorText(symbolstarttext3, tsk, ObjProject, ObjMilestones)


                        FinishSymbolNoteString = MPCWizFns.GetSymbolNoteorText(sSymbolNoteString,
                          tsk, ObjProject, ObjMilestones)

                        'the date may come from summary, 



                        SymbolDate = MPCAltezo.GetTaskValueDate(tsk, sCCDateVariable, ObjProject, ObjMilestones)
                        milesdatestring = MPCWizFns.FormatTheDateStringShort(ObjMilestones, SymbolDate)
                        oursstartsym = MPCAltezo.GetTaskValue(tsk, projectrefreshvariable, ObjProject, ObjMilestones)
                        ' The flag is checked after the date and task lookups; a slot without a
                        ' valid date is logged with the task value and skipped, and tempSymno does
                        ' not move.
                        If BGetTaskValueDateValid = False Then
                            MPCWizFns.Logthis("Project Task" & oursstartsym & " no date for field: " & sCCDateVariable, "PutOutRowOfCustomSymbology", ObjMilestones)
                            Continue For
                        End If

                        milesdatestring = MPCWizFns.FormatTheDateStringShort(ObjMilestones, SymbolDate)

                        oursstartsym = MPCAltezo.GetTaskValue(tsk, projectrefreshvariable, ObjProject, ObjMilestones)

                        ' The tag combines the task value, the date field name and the raw
                        ' unresolved slot texts, so it records the symbol's source settings rather
                        ' than its displayed text.
                        stempflag = MPCWizFns.GetSymbolTagString(oursstartsym, sCCDateVariable,
                                SymbolStartText1, symbolstarttext2, symbolstarttext3,
                                sSymbolNoteString)


                        ' The time of day is passed to AddSymbol separately because the date
                        ' string is in short form.
                        nhour = Hour(SymbolDate)
                        nMinute = Minute(SymbolDate)

                        Try
                            .AddSymbol(taskno, milesdatestring, iRowSymbolType, iBarNumber, IRownotedirection, 1, 0, 1, nhour, nMinute, TempStartSymText1, TempStartSymtext2, TempStartSymtext3, stempflag)

                            ' tempSymno still points to the symbol just added, so the override
                            ' applies to it.
                            If iRowPercentComplete = 1 Then
                                .setsymbolproperty(taskno, tempSymno, "Percent1override", percentcompleteifused)
                            End If
                            MPCAltezo.Setleveloflastsymbolonrow(ObjMilestones, taskno, nBarLevel)

                            ' For the link-row interfaces the note is added only when the registry
                            ' setting is 1; every other interface always gets the note.
                            If ProjectInterfaceType = "linktaskrow" Or ProjectInterfaceType = "linktaskrowdialog" Then
                                If ITagSymbolTextAndNotes = 1 Then
                                    MPCWizFns.AddNoteToLastSymbolOnRow(ObjMilestones, taskno, FinishSymbolNoteString)
                                End If
                            Else
                                MPCWizFns.AddNoteToLastSymbolOnRow(ObjMilestones, taskno, FinishSymbolNoteString)
                            End If

                            ' Flag value 2 marks symbols added while tasks are being appended
                            ' during a refresh.
                            If bAppendingTasksDuringRefresh = True Then
                                Setsymbolflag(taskno, tempSymno, 2, ObjMilestones)
                            End If

                            ' The index advances after the whole add succeeds; after a failure it is
                            ' recounted from the row. A field skipped for a missing date leaves no gap.
                            tempSymno = tempSymno + 1

                        Catch ex As Exception
                            Logerrormessage("E1", "PutOutSingleRowOfCustomSymbology")
                            ' A failed add or follow-up call is logged, and the next slot takes
                            ' its index from the row's actual count, since the symbol may or may
                            ' not have been added.
                            tempSymno = .getnumberofsymbolsinline(taskno) + 1
                        End Try

                    End If


                Next icustomconstruct

                ' Sorting runs after all slots are placed, so the indices used above are valid
                ' only before this call.
                .sortsymbols(taskno)
                ' This count rises once for each task that reaches this point, even if every slot
                ' was skipped or failed.
                NTotalTasksImported = NTotalTasksImported + 1
            End With

        Catch ex As Exception
            ' An error outside the per-symbol block ends the task with an E2 log, leaving the row
            ' unsorted and the import count unchanged.
            Logerrormessage("E2", "PutOutSingleRowOfCustomSymbology")
        End Try


    End Sub


End Module

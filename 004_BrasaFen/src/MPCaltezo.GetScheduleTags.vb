' Moves chart settings between the milestones chart held in MPCMainA.objmilestones and the
' module's shared global variables. GetScheduleTags parses the chart's positional schedule tag
' into many globals, calls SaveAllCodeSettingsToRegistry partway through, and rebuilds the two
' data-graph value-set counts from the cost types. SetUpACurrentDate picks a current date halfway
' along the chart. PutOutNotes copies a project task's notes onto one chart symbol.
' SetUpColumnsWizard totals the first 20 column widths and widens the page to fit them. Each
' routine sets FNname and sends any exception to Logerrormessage rather than rethrowing it.
Option Explicit On

Imports BrasaFen.MPCLabels
Imports BrasaFen.MPCWizFns
Imports BrasaFen.MPCCodedFunctions
Imports BrasaFen.MPCFormsFns
Imports BrasaFen.MPCWizMain

Imports MSProject = Microsoft.Office.Interop.MSProject
Imports System.Math

Partial Public Module MPCaltezo
    ''' <summary>
    ''' Fields are read by fixed position, starting at index 1; index 0 is never read. Most reads
    ''' are preceded by a bound check that exits the sub. A shorter tag therefore leaves every later
    ''' global at its current value. The positions quoted below assume a tag long enough to reach
    ''' them.
    ''' </summary>
    Sub GetScheduleTags()

        '**************************************************************
        'loads variables from hidden schedule tag portion of milestones
        '**************************************************************

        If WhichMain <> "customtemplate" Then Exit Sub

        FNname = "GetScheduleTags"
        Try
            Dim tloop As Integer
            Dim c As Integer
            Dim G As Integer
            Dim M As Integer
            Dim Q As Integer
            Dim scheduletagstring As String
            scheduletagstring = MPCMainA.objmilestones.getexpandedscheduletag
            Dim varArray() As String
            ' The tag is positional and comma separated. ScheduleTagFields turns back the commas
            ' that SaveScheduleTags wrote inside values.
            varArray = BrasaFen.MPCAltezo.ScheduleTagFields(scheduletagstring)

            Dim UpperLimit As Integer

            ' UpperLimit and varlimit both hold the tag's last index, so the paired checks below
            ' test the same bound.
            UpperLimit = UBound(varArray)

            Dim varlimit As Integer
            varlimit = UBound(varArray)

            ' A tag that yields only index 0 holds no settings to load.
            If varlimit = 0 Then
                Exit Sub
            End If

            tloop = 1

            StartSymbolTextLine1 = varArray(tloop)
            tloop = tloop + 1
            FinishSymbolTextLine1 = varArray(tloop)
            tloop = tloop + 1
            majortypestring = varArray(tloop)
            tloop = tloop + 1
            ptemplatename = varArray(tloop)
            tloop = tloop + 1
            chartcreationversion = varArray(tloop)
            '////////////ADD NEW SETTINGS AT THE TRAILING END ONLY///////////////////////////////////////
            If UpperLimit > tloop Then
                tloop = tloop + 1
                iOptionalSymbology = SmartStringToInt(varArray(tloop), 0)
            End If
            If UpperLimit > tloop Then
                tloop = tloop + 1
                If tloop > varlimit Then
                    Exit Sub
                End If
                StartSymbolNoteField = varArray(tloop)
            End If

            If UpperLimit > tloop Then
                tloop = tloop + 1
                If tloop > varlimit Then
                    Exit Sub
                End If
                FinishSymbolNoteField = varArray(tloop)
            End If

            ' Positions 9 to 28 hold ten pairs of symbol text and source field, with the text
            ' first. For G = 3 the text is at 13 and the field at 14.
            For G = 1 To 10
                tloop = tloop + 1
                If tloop > varlimit Then Exit Sub

                If UpperLimit < tloop Then
                    Exit Sub
                End If

                ganttoptionalSymbolText(G) = varArray(tloop)

                tloop = tloop + 1
                If tloop > varlimit Then Exit Sub
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                ganttoptionalsymbolsField(G) = varArray(tloop)

            Next G

            ' Positions 29 to 33 hold one show flag for each of five optional bars.
            For M = 1 To 5

                tloop = tloop + 1
                If tloop > varlimit Then Exit Sub
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                GanttShowOptionalBar(M) = SmartStringToInt(varArray(tloop), 0)

            Next M


            ' Positions 34 to 39 hold the six cost types. Types 1 to 3 count toward DataGraph1 and
            ' types 4 to 6 toward DataGraph2 in the recount at the end.
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            costtype(1) = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            costtype(2) = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            costtype(3) = varArray(tloop)
            tloop = tloop + 1
            If tloop > varlimit Then Exit Sub

            If UpperLimit < tloop Then
                Exit Sub
            End If

            costtype(4) = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            costtype(5) = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            costtype(6) = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            ' Positions 40 to 42 hold the two stoplight settings and the stoplight type; positions
            ' 43 to 50 hold the display options that follow.
            ganttstoplight1 = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            ganttstoplight2 = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            Stoplighttype = varArray(tloop)

            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            StoplightColumnnumber = SmartStringToInt(varArray(tloop), 1)

            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            iShowBaseline = SmartStringToInt(varArray(tloop), 1)

            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            ganttshowdependencies = SmartStringToInt(varArray(tloop), 1)

            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            icriticaltasksRed = SmarterC1INT(CType(varArray(tloop), Integer))

            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            isDateSensitive = SmartStringToInt(varArray(tloop), 1)

            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If


            ganttshowcurrentdateline = SmartStringToInt(varArray(tloop), 1)

            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If


            ganttshowcurrentdateline = SmartStringToInt(varArray(tloop), 1)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            shadetaskrowpercent = SmartStringToInt(varArray(tloop), 0)

            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            ' Positions 51 to 95 hold coded entries 1 to 15 as triples of color, code and title.
            ' Entry c starts at 48 + 3c, so entry 4 is at 60 to 62. Each check guards the read
            ' that follows it.
            For c = 1 To 15
                codedcolor(c) = SmartStringToInt(varArray(tloop), 0)
                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                codedcode(c) = varArray(tloop)
                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                codedtitle(c) = varArray(tloop)
                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

            Next c

            ' Positions 96 to 110 hold the symbology for coded entries 1 to 15, with entry c at 95
            ' + c.
            For c = 1 To 15
                codedsymbology(c) = varArray(tloop)
                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

            Next c

            ' Positions 111 to 117 hold the status fields, row number, symbology, toolbox and the
            ' per-bar percent-complete flag.
            ganttoptionalsymbolsdatestatusfield = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            ganttoptionalsymbolsnumericstatusfield = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            codedsymbolsandbarsStatusField = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            codedsymbolsandbarsRowNumber = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            codedsymbolsandbarsSymbology = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If
            codedsymbolsandbarsToolbox = varArray(tloop)
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            setpercentcompleteforindividualbars = SmartStringToInt(varArray(tloop), 0)
            If UpperLimit < tloop Then
                Exit Sub
            End If

            ' Reached only when the tag extends to position 117. A shorter tag exits before this
            ' call, so the code settings are not saved.
            SaveAllCodeSettingsToRegistry()

            ' This only switches the stoplight column on. A type of "none" leaves
            ' ganttaddstoplightcolumn as it was.
            If Stoplighttype <> "none" Then
                ganttaddstoplightcolumn = 1
            End If

            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            ' Positions 118 to 122 hold the second and third text lines for the start and finish
            ' symbols, then the notes-on-schedule flag.
            StartSymbolTextLine2 = varArray(tloop)
            tloop = tloop + 1

            If UpperLimit < tloop Then
                Exit Sub
            End If

            StartSymbolTextLine3 = varArray(tloop)
            tloop = tloop + 1

            If UpperLimit < tloop Then
                Exit Sub
            End If

            FinishSymbolTextLine2 = varArray(tloop)
            tloop = tloop + 1

            If UpperLimit < tloop Then
                Exit Sub
            End If

            FinishSymbolTextLine3 = varArray(tloop)
            tloop = tloop + 1

            If UpperLimit < tloop Then
                Exit Sub
            End If

            iShowNotesOnSchedule = SmartStringToInt(varArray(tloop), 0)

            If UpperLimit < tloop Then
                Exit Sub
            End If

            ' Positions 123 to 185 hold seven groups of nine fields each. Group Q starts at 114 +
            ' 9Q, so group 2 occupies 132 to 140.
            For Q = 1 To 7
                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                CCSymShape(Q) = SmartStringToInt(varArray(tloop), 1)

                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                CCDateField(Q) = varArray(tloop)

                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                CCSymText1(Q) = varArray(tloop)

                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                CCSymText2(Q) = varArray(tloop)

                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                CCSymText3(Q) = varArray(tloop)

                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                CCSymbolNote(Q) = varArray(tloop)

                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                CCBarType(Q) = SmartStringToInt(varArray(tloop), 1)

                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                CCLevel(Q) = SmartStringToInt(varArray(tloop), 1)

                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                CCPercentComplete(Q) = SmartStringToInt(varArray(tloop), 0)


            Next


            ' Positions 186 to 192 hold one show-note flag per group.
            For Q = 1 To 7

                tloop = tloop + 1
                If UpperLimit < tloop Then
                    Exit Sub
                End If

                CCSymShowNote(Q) = SmartStringToInt(varArray(tloop), 0)

            Next


            'New for 22
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If

            ' A blank value still overwrites the rollup field. The trace records the old value so
            ' the change can be seen in the output.
            If Len(Trim(varArray(tloop))) = 0 Then
                Trace.WriteLine($"CodeFieldforDynamicRollup: BLANKED from schedule tag field {tloop.ToString} (was '{CodeFieldforDynamicRollup}')")
            End If
            CodeFieldforDynamicRollup = varArray(tloop)

            'New for 22.4
            tloop = tloop + 1
            If UpperLimit < tloop Then
                Exit Sub
            End If


            ' Position 194 takes effect only when it is between 3 and 20. A value such as 25 keeps
            ' the current CompareCodeLength.
            Dim temp As Integer = SmartStringToInt(varArray(tloop), 0)
            If temp >= 3 AndAlso temp <= 20 Then
                CompareCodeLength = temp
            End If


            ' Positions 195 to 239 extend the coded entries to 30 with the same color, code and
            ' title triples. Entry Q starts at 3Q + 147, so entry 16 is at 195 to 197. If the tag
            ' ends in this range, control jumps to the recount instead of exiting.
            For Q = 16 To 30
                tloop = tloop + 1
                If UpperLimit < tloop Then
                    GoTo RecountValueSets
                End If
                codedcolor(Q) = SmartStringToInt(varArray(tloop), 0)

                tloop = tloop + 1
                If UpperLimit < tloop Then
                    GoTo RecountValueSets
                End If
                codedcode(Q) = varArray(tloop)

                tloop = tloop + 1
                If UpperLimit < tloop Then
                    GoTo RecountValueSets
                End If
                codedtitle(Q) = varArray(tloop)
            Next Q

            ' Positions 240 to 254 hold the symbology for coded entries 16 to 30.
            For Q = 16 To 30
                tloop = tloop + 1
                codedsymbology(Q) = varArray(tloop)
            Next Q

            ' These counts are also reached when the tag ends within entries 16 to 30; a tag that
            ' ends before them exits earlier and the counts keep their previous values.
RecountValueSets:
            ' Both counts are rebuilt from zero, so a cost type set to "none" drops its value set.
            ' Example: cost types A, none, B, none, none, C give 2 on DataGraph1 and 1 on
            ' DataGraph2.
            numberofvaluesetsonDataGraph1 = 0
            numberofvaluesetsonDataGraph2 = 0

            If costtype(1) <> "none" Then
                numberofvaluesetsonDataGraph1 = numberofvaluesetsonDataGraph1 + 1
            End If

            If costtype(2) <> "none" Then
                numberofvaluesetsonDataGraph1 = numberofvaluesetsonDataGraph1 + 1
            End If

            If costtype(3) <> "none" Then
                numberofvaluesetsonDataGraph1 = numberofvaluesetsonDataGraph1 + 1
            End If

            If costtype(4) <> "none" Then
                numberofvaluesetsonDataGraph2 = numberofvaluesetsonDataGraph2 + 1
            End If

            If costtype(5) <> "none" Then
                numberofvaluesetsonDataGraph2 = numberofvaluesetsonDataGraph2 + 1
            End If

            If costtype(6) <> "none" Then
                numberofvaluesetsonDataGraph2 = numberofvaluesetsonDataGraph2 + 1
            End If

        Catch ex As Exception
            ' An exception ends the parse at the failing position. Globals already read keep their
            ' new values.
            Logerrormessage("E1", "GetScheduleTags")
        End Try
    End Sub


    ''' <summary>
    ''' Places the current date at the midpoint of the chart's start and end dates, unless the file
    ''' is XML.
    ''' </summary>
    Sub SetUpACurrentDate()
        FNname = "SetUpACurrentDate"
        With MPCMainA.objmilestones
            Try

                Dim DTR As Date
                Dim DTE As Date
                Dim SCD As Date
                Dim ICD As Integer


                DTR = .getstartdate
                DTE = .getenddate

                ' DateDiff counts whole days, and dividing by 2 gives a Double that CInt rounds
                ' half to even. An 11-day span puts the date 6 days after the start; a 9-day span
                ' puts it 4 days after.
                ICD = CInt(CInt(DateDiff("d", DTR, DTE)) / 2)
                SCD = DateAdd("d", ICD, DTR)
                ' For XML files the midpoint is still computed, but the string "reset" is passed
                ' in its place.
                If bIsFileXML Then
                    SetTheCurrentDate("reset", MPCMainA.objmilestones)
                Else
                    SetTheCurrentDate(SCD, MPCMainA.objmilestones)
                End If

            Catch ex As Exception
                Logerrormessage("E1", "SetUpACurrentDate")
            End Try

        End With
    End Sub

    ''' <summary>
    ''' tsk, row and symbol are passed ByRef but are not changed here.
    ''' </summary>
    Sub PutOutNotes(ByRef tsk As MSProject.Task,
                    ByRef row As Integer,
                    ByRef symbol As Integer)


        Try

            With MPCMainA.objmilestones
                FNname = "PutOutNotes"

                Dim notes As String
                notes = tsk.Notes

                ' Empty and one-character notes are skipped. bnotesok works as a latch: once a
                ' failure clears it, every later call skips notes until other code sets it back.
                If bnotesok = True AndAlso Len(notes) > 1 Then

                    notes = Fixupsymbolnote(notes)

                    ' The cleaned note goes onto the symbol at the given row and index as its
                    ' SymbolNotes property.
                    .setsymbolproperty(row, symbol, "SymbolNotes", notes)

                End If

            End With

        Catch ex As Exception
            ' Clearing the flag stops later calls from trying notes again after the first failure.
            ' The row number in the log identifies the task that failed.
            bnotesok = False
            Logerrormessage("E1 - task row: " & row, "PutOutNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the wizard's column setup: it reads the first 20 columns, may reset their fonts, and
    ''' widens the page when the columns do not fit.
    ''' </summary>
    Public Sub SetUpColumnsWizard()

        Dim P As Integer
        Dim w As Double

        Try
            'Set up columns for Wizard
            With MPCMainA.objmilestones
                FNname = "SetUpColumnsWizard"
                ' errortext moves from "start" to "finish", so after a failure it still reads
                ' "start".
                errortext = "start"

                ' Any value below 10 is raised to 11; a value of exactly 10 is left unchanged.
                If nextrightcolumn < 10 Then nextrightcolumn = 11


                ' totalcolumnwidths is shared, so it is reset before the 20 widths are summed.
                ' Each width comes back from the chart and is converted to a Double first.
                totalcolumnwidths = 0

                For P = 1 To 20

                    w = Smartstringtodouble(.getcolumnproperty(P, "width"))
                    totalcolumnwidths = totalcolumnwidths + w

                    ' With a custom construct template the column fonts are left alone. Otherwise
                    ' both fontsize and fontstyle are set to -1.
                    If Not BUsingCustomConstructTemplate Then
                        .setcolumnproperty(P, "fontsize", -1)
                    End If

                    If Not BUsingCustomConstructTemplate Then
                        .setcolumnproperty(P, "fontstyle", -1)
                    End If
                Next P

                ' Keeps at least 6 units of page width beyond the columns. Example: widths
                ' totalling 100 on a page 104 wide exceed 98, so the page becomes 106 wide. The
                ' page height is passed through unchanged.
                If totalcolumnwidths > pagesizex - 6 Then
                    pagesizex = totalcolumnwidths + 6
                    .setpagesize(pagesizex, pagesizey)
                End If

                errortext = "finish"

            End With
        Catch ex As Exception
            Logerrormessage("E1", "SetUpColumnsWizard")
        End Try

    End Sub

End Module

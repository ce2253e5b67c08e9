Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop

Imports Microsoft.VisualBasic
Partial Module MPCRefreshMain


    Sub Sortalltaskrows(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) 'Sorts the symbols of every row that has changed
        Dim i As Integer
        Dim numberoflines As Integer

        Try

            numberoflines = SmartStringToInt(ObjMilestones.getnumberoflines, 1)
            For i = 1 To numberoflines

                ' Rows beyond the bounds of bThisTaskChanged raise an error, which ends the loop
                ' through the handler below.
                If bThisTaskChanged(i) Then
                    ObjMilestones.sortsymbols(i)
                    MilesSetStatusMessage("Sorting task " & i & " of " & numberoflines, "", "", ObjMilestones)
                End If

            Next i

            ObjMilestones.refresh()
        Catch ex As Exception
            Logerrormessage("E1", "Sortalltaskrows")
        End Try
        ' Runs even after an error, so the chart shows whatever sorts were done.
        ObjMilestones.refresh()
    End Sub

    Function Unusedsymbol(ByVal ObjMilestones) As Integer 'Find an unused symbol type
        Dim i As Integer
        Dim numberoflines As Integer

        Dim j As Integer
        Dim numberofsymbols As Integer

        Dim usedsymboltype As Integer 'Currently used symbol
        Dim typeindex As Integer 'Index on the symbols
        Dim x As Integer 'possible symbol to return

        ' This value of 30 is returned when types 1 to 29 are all marked as in use.
        Unusedsymbol = 30

        Try
            numberoflines = SmartStringToInt(ObjMilestones.getnumberoflines, 1)
            For i = 1 To numberoflines
                numberofsymbols = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(i), 1)
                For j = 1 To numberofsymbols
                    usedsymboltype = SmartStringToInt(ObjMilestones.getsymbolproperty(i, j, "symboltype"), 1)
                    symboltypes(usedsymboltype) = True
                Next
            Next
        Catch ex As Exception
            Logerrormessage("E1", "Unusedsymbol")
        End Try

        ' Scans types 29 down to 1 and returns the highest free type below 29; 29 is kept only
        ' when no lower type is free. Example: with 29, 20 and 12 free the result is 20, with only
        ' 29 free it is 29.
        For typeindex = 1 To 29
            x = 29 - typeindex + 1
            If symboltypes(x) = False Then
                Unusedsymbol = x
                If Unusedsymbol <> 29 Then
                    Exit Function
                End If
            End If
        Next typeindex

        Exit Function

    End Function

    Sub Refreshpercentcomplete(ByVal tsk As MSProject.Task, ByVal milestaskno As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim OsheetPercent1Override As Double
        Dim NewPercent1Override As Double
        Dim ValOsheetPercent1Override As Integer
        Dim IntPercent1Override As Integer

        Dim tempsymbol As Integer
        Dim symbolno As Integer

        Dim tagrowno As Integer
        Dim tagnumberofsymbolsinline As Integer
        Dim thistagUID As String
        Dim milestonesTagUID As String 'UniqueID value stored in the milestones schedule for the active row
        Dim allTagUIDs As String 'UniqueID stored in symbol 1 of the active row
        Dim multiitagged As Boolean 'boolean flag representing a row that is tagged with more than one UniqueID
        Dim tagrowsymboltype As Integer
        Dim tagsymboldatatype As Integer
        Dim RefreshSymbolCount As Integer 'A check to make sure multiple symbols in a milestones cell which need new colors are all assigned a 0.  Option 0 is no change from the milestones schedule to the project schedule, option 1 is changing the color
        Dim row1symboltype As Integer

        Dim col1Percent1Override As Double

        ' When the flag is 1, this whole routine does nothing.
        If SetIndividualPercentComplete <> 1 Then 'if we're only resetting percent1override values in sub Refreshmilestonescheduleusingmilestones, then we just want to set percent1override, and not percent complete.

            allTagUIDs = ObjMilestones.getcelltag(milestaskno, 1) 'stores the uniqueid value for the active milestones row, stored in symbol 1 of the row
            ' Tags in columns 1 to 20 are compared with column 1. Empty tags are ignored, and any
            ' non-empty tag that differs marks the row as tagged with several UniqueIDs.
            For tagsymboldatatype = 1 To 20 'data stored in milestones cell tags from values of 1 to 20.  Compare every uniqueid for the active row
                milestonesTagUID = ObjMilestones.getcelltag(milestaskno, tagsymboldatatype)
                If Len(milestonesTagUID) > 0 Then
                    If allTagUIDs <> milestonesTagUID Then
                        multiitagged = True 'this row has more than one uniqueid stored in it.
                    End If
                End If

            Next

            Try
                tempsymbol = milestaskno

                'This code sets OsheetPercent1Override to be the first number in the column 1 field which is a number.  If no column 1 field is populated with a number,
                'OsheetPercent1Override is empty
                OsheetPercent1Override = Smartstringtodouble(ObjMilestones.getpercentcomplete(tempsymbol))

                ValOsheetPercent1Override = SmarterC1INT(OsheetPercent1Override)
                ' Normalized for comparison. Example: "Percent Complete" becomes
                ' "percentcomplete".
                PercentCompleteField = LCase(Replace(PercentCompleteField, " ", ""))

                ' currenttask is set before the call, and the symbol loop below reads the row
                ' through it.
                currenttask = milestaskno
                'This code sets NewPercent1Override from the values in column 1 to milestones.  It loops and takes the first number that is found.  If there are no numbers, parenthetic numbers or
                'WYK text in column 1, then newpercent1override will be -1
                'Newpercent1override is the integer value of the column 1 symbol which has a number or a parenthetic number for the current row

                NewPercent1Override = Getpercentcompletevalue(PercentCompleteField, tsk, ObjProject, ObjMilestones) 'may be -1 is no successful percent complete value comes back from Getpercentcomplete

            Catch ex As Exception
                Logerrormessage("E1", "Refreshpercentcomplete")
                Exit Sub
            End Try

            Try
                row1symboltype = 0
                ' The row's symbols are only counted when the task's percent complete is from 0 to
                ' 100; otherwise row1symboltype stays 0 and nothing is written.
                If CInt(tsk.PercentComplete) >= 0 And CInt(tsk.PercentComplete) <= 100 Then
                    SmartStringToInt(ObjMilestones.getpercentcomplete(currenttask), 0)  'Added in Mpc and still not in original macros

                    For symbolno = 1 To SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(currenttask), 1)
                        If SmartStringToInt(ObjMilestones.getsymbolproperty(currenttask, symbolno, "Percent1Override"), 1) > -1 Then 'This symbol hed a percent1dattype set which is legible; implying that this symbol should be counted
                            RefreshSymbolCount = 1 'The Refreshsymbolcount variable represents one symbol in the line which would contain a number in a cell linked to the percent1override attribute
                        End If

                        tagrowsymboltype = SmartStringToInt(ObjMilestones.getsymbolproperty(currenttask, symbolno, "symboltype"), 1)

                        ' A symbol type outside 1 to 64 stops counting for the rest of the line.
                        If (tagrowsymboltype < 1) Or (tagrowsymboltype > 64) Then
                            Exit For
                        End If

                        ' Only toolbox symbols whose usage is "normal" count towards
                        ' row1symboltype.
                        If LCase(ObjMilestones.gettoolboxsymbolproperty(tagrowsymboltype, "usage")) = "normal" Then
                            row1symboltype = row1symboltype + 1
                        End If

                    Next
                End If
            Catch ex As Exception
                Logerrormessage("E2", "Refreshpercentcomplete")
                Exit Sub
            End Try

            If row1symboltype <> 0 Then
                Try
                    IntPercent1Override = SmarterC1INT(NewPercent1Override)
                Catch ex As Exception
                    Logerrormessage("E3", "Refreshpercentcomplete")
                    Exit Sub
                End Try

                Try
                    thistagUID = tsk.UniqueID
                    tagnumberofsymbolsinline = ObjMilestones.getnumberofsymbolsinline(tempsymbol)

                    ' Every symbol's percent1override is cleared to -1 before any new value is
                    ' written, so if no write follows, the row keeps no override.
                    For tagrowno = 1 To tagnumberofsymbolsinline
                        ObjMilestones.setsymbolproperty(tempsymbol, tagrowno, "percent1override", -1)
                    Next tagrowno

                    ' RefreshSymbolCount of 1 forces this branch even when the old and new percent
                    ' match, so rows holding a legible override are always rewritten.
                    If (IntPercent1Override <> ValOsheetPercent1Override) Or (RefreshSymbolCount = 1) Then 'If the new percentcomplete value is different from the percentcomplete value in the Milestones schedule, or RefreshSymbolCount is 1,
                        '   then at least one refreshing has changed
                        If row1symboltype > 1 Then
                            ' A NewPercent1Override of -1 means no value was found, so nothing is
                            ' written and the overrides stay cleared.
                            If IntPercent1Override >= 0 And IntPercent1Override <= 100 Then 'And IF THE MILESTONES FILE pc COL 1 CAN BE SET FROM ZERO TO 100

                                col1Percent1Override = IntPercent1Override
                                ObjMilestones.setpercentcomplete(tempsymbol, col1Percent1Override)

                                ' Changes of one point or less are written but not logged.
                                ' Example: 40 to 41 is silent, 40 to 42 is logged.
                                If Math.Abs(IntPercent1Override - ValOsheetPercent1Override) > 1 Then
                                    refreshoutputstring = "Task row:  " & milestaskno & " UID: " & thistagUID & " Old: " & ValOsheetPercent1Override & "% New: " & IntPercent1Override & "%"
                                    WriteOutRefreshRecord((refreshoutputstring), ObjMilestones)
                                    Logthis2(refreshoutputstring, ObjMilestones)
                                    ' bThisTaskChanged is indexed by row number, so rows of 9999
                                    ' and above are never marked for sorting.
                                    If milestaskno < 9999 Then
                                        bThisTaskChanged(milestaskno) = True
                                    End If
                                End If

                            End If
                        Else 'if the symbol is not a task symbol--set its value to only the value represented by its IntPercent1Override
                            ObjMilestones.setsymbolproperty(tempsymbol, 1, "Percent1override", IntPercent1Override)

                            ' The change is logged only when the old value read from the schedule
                            ' is zero or more.
                            If OsheetPercent1Override >= 0 Then  'And IF THE Milestones FILE PC COL 1 CAN BE SET FROM ZERO TO 100
                                If IntPercent1Override <> ValOsheetPercent1Override Then
                                    refreshoutputstring = "Task row: " & milestaskno & " UID: " & thistagUID & " Old: " & ValOsheetPercent1Override & "% New: " & IntPercent1Override & "%"
                                    WriteOutRefreshRecord((refreshoutputstring), ObjMilestones)
                                    Logthis2(refreshoutputstring, ObjMilestones)

                                    npercentchanged = npercentchanged + 1

                                    If milestaskno < 9999 Then
                                        bThisTaskChanged(milestaskno) = True
                                    End If
                                End If
                            End If

                        End If
                        ' The multi-tag warning is only written when this row passed the change
                        ' test above.
                        If multiitagged Then
                            WriteOutRefreshRecord("This row (" & milestaskno & ") is tagged with more than one UniqueID in column cel tags", ObjMilestones)
                            Logthis2("This row (" & milestaskno & ") is tagged with more than one UniqueID in column cel tags", ObjMilestones)
                        End If
                    End If
                Catch ex As Exception
                    Logerrormessage("E4", "Refreshpercentcomplete")
                End Try
            End If

        End If

    End Sub

    Public Function NicknameCountsOnSchedule(ByVal ObjMilestones) As Dictionary(Of String, Integer)
        ' Keys are case-insensitive, so "Alpha" and "alpha" are counted together under the casing
        ' seen first.
        Dim ht As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Try
            Dim lineCount As Integer = SmartStringToInt(ObjMilestones.getnumberoflines, 0)
            For midline As Integer = 1 To lineCount
                Dim countSym As Integer = SmartStringToInt(ObjMilestones.GetNumberOfSymbolsInLine(midline), 0)
                For mSym As Integer = 1 To countSym
                    Dim tagStr As String = ""
                    Try
                        ' A tag that cannot be read is treated as empty and counted for nothing.
                        tagStr = ObjMilestones.getsymbolproperty(midline, mSym, "symboltag")
                    Catch ex As Exception
                        ' ignore
                    End Try

                    ' The nickname is the seventh comma field, so a tag needs at least seven
                    ' fields. Any casing of "none" is skipped.
                    Dim parts As String() = Split(tagStr & "", ",")
                    If UBound(parts) >= 6 Then
                        Dim nickname As String = Trim(parts(6) & "")
                        If Len(nickname) >= 1 AndAlso LCase(nickname) <> "none" Then
                            If ht.ContainsKey(nickname) Then
                                ht(nickname) += 1
                            Else
                                ht(nickname) = 1
                            End If
                        End If
                    End If
                Next mSym
            Next midline
        Catch ex As Exception
            LogErrorMessage("E1", "NicknameCountsOnSchedule")
        End Try
        Return ht
    End Function

    Function BuildRefreshListHeader(ByVal ObjMilestones) As String
        Dim sb As New System.Text.StringBuilder()
        Try
            sb.AppendLine("MILESTONES SCHEDULE")
            Dim milestonesFoldername As String = Trim(MilestonesFileName & "")
            If Len(milestonesFoldername) > 0 Then
                sb.AppendLine("   File:  " & milestonesFoldername)
            End If

            Dim nicknameCounts As Dictionary(Of String, Integer) = NicknameCountsOnSchedule(ObjMilestones)
            If nicknameCounts.Count < 1 Then
                sb.AppendLine("   No symbols on this schedule are tagged with a nickname.")
            Else
                sb.AppendLine("   Nicknames used on this schedule:")
                Dim nicknames As New List(Of String)(nicknameCounts.Keys)
                nicknames.Sort()
                For Each nickname As String In nicknames
                    ' PadRight(30) aligns the counts; longer nicknames are not cut and push their
                    ' count to the right.
                    sb.AppendLine("      " & nickname.PadRight(30) & nicknameCounts(nickname) & If(nicknameCounts(nickname) = 1, " symbol", " symbols"))
                Next nickname
            End If

            sb.AppendLine("")
            sb.AppendLine("Refreshing from a refresh list with the following schedules:")
            Dim scheduleCount As Integer = 0
            ' The refresh arrays are zero-based with numberofrefreshfiles entries. Entries where
            ' both nickname and file name are blank are neither listed nor counted.
            For csvFilenameCount As Integer = 0 To numberofrefreshfiles - 1
                Dim actualNickname As String = Trim(refreshmultinicknames(csvFilenameCount) & "")
                Dim actualCsvFilename As String = Trim(refreshmultifilenames(csvFilenameCount) & "")

                If Len(actualNickname) >= 1 OrElse Len(actualCsvFilename) >= 1 Then
                    sb.AppendLine("   " & actualNickname.PadRight(30) & actualCsvFilename)
                    scheduleCount += 1
                End If
            Next csvFilenameCount

            If scheduleCount < 1 Then
                sb.AppendLine("   (the refresh list is empty)")
            End If

            sb.AppendLine("")
        Catch ex As Exception
            LogErrorMessage("E1", "BuildRefreshListHeader")
        End Try
        ' If an error occurs, the header built up to that point is returned.
        Return sb.ToString()
    End Function

End Module

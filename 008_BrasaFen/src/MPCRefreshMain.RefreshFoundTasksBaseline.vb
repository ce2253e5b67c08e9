' Refreshes Milestones chart symbols and grid cells that are tied to one Microsoft Project task.
' RefreshFoundTasksBaseline asks the Milestones object for every symbol linked to a unique ID and
' parses the pipe-delimited reply into task/symbol pairs. It passes only the pairs whose tag's
' second item starts with "base" to RefreshSingleSymbolNUI, which sets completion flags and calls
' RefreshSymbol. Afterwards control always reaches
' RefreshcolumnsforSingleMicrosoftProjectTextUniqueID, which finds the grid cells keyed on the
' task's refresh field and rewrites them or refreshes percent complete. The module-level
' RefreshAllColumns and RefreshPC flags decide which of those two actions it takes.
Imports System.Math
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.Office.Core
Imports Microsoft.Win32
Imports System.Deployment.Application
Partial Public Module MPCRefreshMain

    ''' <summary>
    ''' Every exit path, including a failed lookup, ends at Done, so the column refresh runs even
    ''' when no symbols match. When bsymbols is False, the matches are only counted and logged.
    ''' </summary>
    Public Sub RefreshFoundTasksBaseline(ByVal textuniqueID As String, ByVal bsymbols As Boolean, _
            ByVal task As Task, ByVal ObjProject As Project, ByVal ObjMilestones As Object)
        Dim matchlist, symboltextfield As String
        Dim matchitems(), symboltagitems() As String
        Dim nmatches, matchnum, pos, mlssym, mlstask As Integer
        Dim symboltag As String
        Dim tagitem3, tagitem4, tagitem5 As String
        Dim ntags As Integer
        Dim nlines As Integer
        Dim mess As String

        'get all the symbols that are linked to this unique ID
        Try
            matchlist = CStr(ObjMilestones.finduniqueidinsymbol(textuniqueID))
        Catch ex As Exception
            mess = "1 - UniqueID field exceeds 79 characters"
            Logerrormessage(mess, "RefreshFoundTasksBaseline")
            GoTo Done
        End Try

        Try
            ' The reply is a count followed by task/symbol pairs, for example "2|5|1|7|3". A reply
            ' shorter than three characters cannot hold a count and a pair, so it is treated as no
            ' match.
            If Len(matchlist) < 3 Then GoTo Done

            Try
                matchitems = Split(matchlist, "|")
                nmatches = SmartStringToInt(matchitems(0), 0)
            Catch ex As Exception
                mess = "2"
                Logerrormessage(mess, "RefreshFoundTasksBaseline")
                GoTo Done
            End Try

            If nmatches < 1 Then
                Logthis(" no matches found for unique ID " & textuniqueID, "  RefreshFoundTasksBaseline ", ObjMilestones)
                GoTo Done
            End If
            Logthis(CStr(nmatches) & " matches found for unique ID " & textuniqueID, "  RefreshFoundTasksBaseline ", ObjMilestones)

            ' pos marks the start of the current pair. For "2|5|1|7|3", the first pass reads task
            ' 5 and symbol 1 (items 1 and 2), and the second pass, with pos = 2, reads task 7 and
            ' symbol 3 (items 3 and 4).
            pos = 0
            If bsymbols Then
                'interate through the symbols that were found
                For matchnum = 1 To nmatches
                    mlssym = SmartStringToInt(Int(matchitems(pos + 2)), 1)
                    mlstask = SmartStringToInt(matchitems(pos + 1), 1)

                    Try
                        symboltag = CStr(ObjMilestones.getsymbolproperty(mlstask, mlssym, "Symboltag"))
                        symboltagitems = Split(symboltag, ",")
                    Catch ex As Exception
                        mess = "3"
                        Logerrormessage(mess, "RefreshFoundTasksBaseline")
                        ' The pair offset must still advance when a tag cannot be read, or every
                        ' later match would be read from the wrong items.
                        pos = pos + 2
                        Continue For
                    End Try

                    Logthis("Symboltag " & symboltag, " RefreshFoundTasksBaseline", ObjMilestones)
                    ' UBound returns the highest index, not the item count. A three-item tag gives
                    ' ntags = 2, so the text field falls back to "name". Item 2 is used only when
                    ' the tag has at least four items, and the nickname only when it has seven.
                    ntags = UBound(symboltagitems)
                    If ntags < 3 Then
                        symboltextfield = "name"
                    Else
                        symboltextfield = symboltagitems(2)
                    End If
                    If ntags >= 4 Then
                        tagitem3 = symboltagitems(3)
                    End If
                    If ntags >= 5 Then
                        tagitem4 = symboltagitems(4)
                    End If
                    If ntags >= 6 Then
                        tagitem5 = symboltagitems(5)
                    End If
                    If ntags < 6 Then
                        thissymbolnickname = ""
                    Else
                        thissymbolnickname = symboltagitems(6)
                    End If

                    'only baseline symbols are refreshed here
                    If Left(LCase(symboltagitems(1)), 4) <> "base" Then
                        pos = pos + 2
                    Else
                        RefreshSingleSymbolNUI(mlstask, mlssym, symboltagitems(0), symboltagitems(1), symboltextfield, task, ObjProject, ObjMilestones)
                        pos = pos + 2
                    End If
                Next
            End If
        Catch ex As Exception
            mess = "E1"
            Logerrormessage(mess, "RefreshFoundTasksBaseline")
        End Try

Done:
        nlines = ObjMilestones.getnumberoflines()
        RefreshcolumnsforSingleMicrosoftProjectTextUniqueID(task, ObjProject, ObjMilestones)
    End Sub

    ''' <summary>
    ''' The arguments are ByRef, so reassigning uniqueIDtext also writes the fixed-up text back into
    ''' the caller's tag array element.
    ''' </summary>
    Public Sub RefreshSingleSymbolNUI(ByRef mlstask As Integer, ByRef mlssym As Integer, _
            ByRef uniqueIDtext As String, ByRef matchtype As String, _
            ByRef SymbolTextfield As String, _
            ByVal tsk As Task, ByVal ObjProject As Project, ByVal ObjMilestones As Object)
        FNname = "RefreshSingleSymbolNUI"
        uniqueIDtext = FixedUpText(uniqueIDtext)
        Dim symboltype As Integer
        Dim tmpstring2, tmpstring3 As String

        Try
            tmpstring3 = Trim(CStr(ObjMilestones.Getsymbolproperty(mlstask, mlssym, "Symboltag")))
            FixedUpText(tmpstring3)
            tmpstring2 = ObjMilestones.Getsymbolproperty(mlstask, mlssym, "Date")
            symboltype = SmartStringToInt(ObjMilestones.Getsymbolproperty(mlstask, mlssym, "SymbolType"), 1)
            ' tmpstring2 ends up holding the toolbox "usage" of this symbol's type, and that usage
            ' picks the branch below.
            tmpstring2 = LCase(ObjMilestones.Gettoolboxsymbolproperty(symboltype, "usage"))

            ' The highlight is cleared before any branch runs, so it is cleared even when the
            ' method exits early.
            ObjMilestones.Setsymbolproperty(mlstask, mlssym, "highlight", 0)
            ' A status symbol is only marked with flag 4 while its task is active. Otherwise it is
            ' left unchanged and RefreshSymbol is never called for it.
            If tmpstring2 = "status" Then
                If tsk.Active = True Then
                    Setsymbolflag(mlstask, mlssym, 4, ObjMilestones)
                End If
            Else
                MDateChk(tsk.ActualFinish, ObjMilestones)

                tempflagval = Getsymbolflag(mlstask, mlssym, ObjMilestones)
                ' Flag 4 marks a finished symbol. Leaving at this point also skips the status
                ' message at the end of the method.
                If tempflagval = 4 Then
                    'special case: when the symbol is complete it won't update, skipping out
                    Exit Sub
                End If
                If tsk.Active = True Then
                    ' An active task moves an unflagged symbol (0) to flag 1 before its redraw,
                    ' while any other existing flag is kept. An inactive task marks the symbol
                    ' finished instead.
                    If tempflagval = 0 Then
                        Setsymbolflag(mlstask, mlssym, 1, ObjMilestones)
                    End If

                    RefreshSymbol(matchtype, SymbolTextfield, mlstask, mlssym, tsk, ObjProject, ObjMilestones)
                Else
                    Setsymbolflag(mlstask, mlssym, 4, ObjMilestones)
                End If

            End If

        Catch ex As Exception
            tmpstring3 = "E1"
            Logerrormessage(tmpstring3, "RefreshSingleSymbolNUI")
        End Try

        ' The status message runs after the handled exception path too, but not after the early
        ' exit for flag 4.
        CommonFunctions.MilesSetStatusMessage("Updating symbols on task:" & CStr(mlstask), "", "", ObjMilestones)
    End Sub

    Public Sub RefreshcolumnsforSingleMicrosoftProjectTextUniqueID(ByVal tsk As Task, ByVal ObjProject As Project, ByVal ObjMilestones As Object)
        FNname = "RefreshcolumnsforSingleMicrosoftProjectTextUniqueID"
        ' Nothing is done unless at least one of the two refresh modes is switched on.
        If (RefreshAllColumns = 1) Or (RefreshPC = 1) Then
            Dim MPUniqueIDnumeric As String = ""
            Dim celltag, displaytextval As String
            Dim tempnumchanges As Integer
            Dim tempcelltag() As String

            Dim cha As Integer
            Dim tcol() As String
            Dim tmpstring13, tmpstring14 As String
            tmpstring13 = ""

            Try
                ' The name of the task field used as the row key comes from the registry and is
                ' stored module-wide for later calls.
                tmpstring14 = Getregistrysetting("projectrefreshvariable", "uniqueid")
                projectrefreshvariable = FixedUpText(tmpstring14)
            Catch ex As Exception
                tmpstring14 = "E1"
                Logerrormessage(tmpstring14, "RefreshcolumnsforSingleMicrosoftProjectTextUniqueID")
            End Try

            Try
                'obtain the value of the refresh field for this task
                MPUniqueIDnumeric = GetTaskValue(tsk, projectrefreshvariable, ObjProject, ObjMilestones)

            Catch ex As Exception
                tmpstring14 = "E2"
                Logerrormessage(tmpstring14, "RefreshcolumnsforSingleMicrosoftProjectTextUniqueID UniqueID: " & MPUniqueIDnumeric)
            End Try

            'get all the changes that happened to the row from other users/sessions
            Try
                ' The reply has the same layout as the symbol lookup: a count followed by pairs,
                ' which here are domain then column.
                tmpstring13 = CStr(ObjMilestones.FindUniqueIDInCell(MPUniqueIDnumeric))
            Catch ex As Exception
                tmpstring14 = "E3"
                Logerrormessage(tmpstring14, "RefreshcolumnsforSingleMicrosoftProjectTextUniqueID")
            End Try
            ' If the lookup failed, tmpstring13 is still empty, so Split yields a single empty
            ' item, which is passed on as the change count.
            tcol = Split(tmpstring13, "|")
            Try
                tempnumchanges = SmartStringToInt(tcol(0), 0)
            Catch ex As Exception
                tmpstring14 = "E4"
                Logerrormessage(tmpstring14, "RefreshcolumnsforSingleMicrosoftProjectTextUniqueID nchanges: " & tempnumchanges)
            End Try

            'if no changes were detected then jump to the end of the program
            If tempnumchanges < 1 Then Exit Sub
            ' cha is the offset of the current domain/column pair within tcol.
            cha = 0

            'interate through the changes that need to reflected
            For i = 1 To tempnumchanges
                Dim currentdomain As Integer
                Dim currentcol As Integer

                'get the current celltag
                Try
                    ' The column is the second item of each pair and the domain is the first. For
                    ' "1|4|1", this gives domain 4 and column 1.
                    currentcol = SmartStringToInt(Int(tcol(cha + 2)), 1)
                    currentdomain = SmartStringToInt(tcol(cha + 1), 1)

                Catch ex As Exception
                    tmpstring14 = "E5"
                    Logerrormessage(tmpstring14, "RefreshcolumnsforSingleMicrosoftProjectTextUniqueID nchanges: " & tempnumchanges)
                    GoTo skipchanges1
                End Try

                celltag = ""
                'special handling for refreshallcolumns mode
                If RefreshAllColumns = 1 Then
                    Try
                        celltag = ObjMilestones.GetCellTag(currentdomain, currentcol)
                        celltag = Replace(celltag, " ", "")

                    Catch ex As Exception
                        tmpstring14 = "E5"
                        Logerrormessage(tmpstring14, "RefreshcolumnsforSingleMicrosoftProjectTextUniqueID celltag: " & celltag)
                        GoTo skipchanges1
                    End Try

                    tempcelltag = Split(celltag, ",")

                    Try
                        'Bypass Params and anything entered by another user. If it hasn't
                        'come from from this user, then skip it.
                        If UBound(tempcelltag) > 0 Then

                            ' The owner comparison ignores case. A tag with a single item has no
                            ' owner field and is never skipped here.
                            If LCase(tempcelltag(1)) <> LCase(currentrefreshnickname) Then
                                GoTo skipchanges1

                            End If

                        End If
                        'get the columntag of the current column
                        tmpstring13 = ObjMilestones.Getcolumnproperty(currentcol, "columntag")

                    Catch ex As Exception
                        tmpstring14 = "E6"
                        Logerrormessage(tmpstring14, "RefreshcolumnsforSingleMicrosoftProjectTextUniqueID celltag: " & celltag)

                        GoTo skipchanges1
                    End Try

                    ' tmpstring13 now holds the column tag, not the lookup reply. Reusing it is
                    ' harmless because the reply was already split into tcol. A column with an
                    ' empty tag is left unwritten.
                    Try
                        If Len(tmpstring13) > 0 Then
                            'get value and display text these constitutes the values that are required to update

                            displaytextval = Taggedvalue(tmpstring13, tsk, ObjProject, ObjMilestones)
                            If RefreshAllColumns = 1 Then
                                ObjMilestones.Putcell(currentdomain, currentcol, displaytextval)
                            End If
                        End If


                    Catch ex As Exception
                        tmpstring14 = "E7"
                        Logerrormessage(tmpstring14, "RefreshcolumnsforSingleMicrosoftProjectTextUniqueID celltag: " & celltag)

                        GoTo skipchanges1
                    End Try
                End If

                'special code for refreshing of percent complete
                If (RefreshPC = 1) And (currentcol = 1) Then
                    Logthis("Refreshing Percent Complete for Milestones Row " & currentdomain, " RefreshColumns", ObjMilestones)
                    Refreshpercentcomplete(tsk, currentdomain, ObjProject, ObjMilestones)
                End If
skipchanges1:
                ' The offset advances by one pair on every path, including every skip, which keeps
                ' later pairs aligned.
                cha = cha + 2
            Next
        End If
    End Sub

End Module

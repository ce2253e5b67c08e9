Partial Public Module MPCRefreshMain

    ''' <summary>
    ''' Compares up to three text lines and the note, built from task fields, against the symbol's
    ''' current values. Any text difference rewrites the text, logs the row and raises
    ''' numberofSymbolTextChanges. With notes refreshed, a note difference writes the note.
    ''' </summary>
    Public Sub RefreshOneSymbolText _
(ByRef mlstask As Integer,
 ByRef nsym As Integer,
 ByRef SymbolTextindividualtype As String,
 ByRef SymbolTextindividualtype2 As String,
 ByRef SymbolTextindividualtype3 As String,
 symbolnoteindividualtype As String,
 tsk As Microsoft.Office.Interop.MSProject.Task,
 ObjProject As Microsoft.Office.Interop.MSProject.Project,
 ObjMilestones As Object)

        Try
            'updates one symbol text

            Dim oldSymbolText1 As String      'existing symbol text on this task
            Dim oldSymbolText2 As String      'existing symbol text on this task
            Dim oldSymbolText3 As String      'existing symbol text on this task
            Dim oldsymbolnote As String      'existing symbol note on this task
            Dim newSymbolText As String       'began as existing symbol text but could change on this task
            Dim newSymbolText2 As String       'began as existing symbol text but could change on this task
            Dim newSymbolText3 As String       'began as existing symbol text but could change on this task
            Dim newsymbolnote As String       'began as existing symbol note but could change on this task

            newSymbolText3 = ""
            newSymbolText2 = ""

            oldSymbolText1 = CType(ObjMilestones.getsymbolproperty(mlstask, nsym, "SymbolText", 1), String)
            oldSymbolText2 = CType(ObjMilestones.getsymbolproperty(mlstask, nsym, "SymbolText", 2), String)
            oldSymbolText3 = CType(ObjMilestones.getsymbolproperty(mlstask, nsym, "SymbolText", 3), String)

            oldsymbolnote = CType(ObjMilestones.getsymbolproperty(mlstask, nsym, "SymbolNotes"), String)

            bthisSymbolTextChanged = False

            'see if the symbol text changed on the various lines
            GetTaskValue(tsk, "notes", ObjProject, ObjMilestones)

            newSymbolText = ""

            ' A line whose type is "none" or empty is not compared and stays "". When another line
            ' changed, UpdateOneSymbolText receives "" for it.
            If SymbolTextindividualtype <> "none" And SymbolTextindividualtype <> "" Then
                newSymbolText = GetTaskValue(tsk, SymbolTextindividualtype, ObjProject, ObjMilestones)
                newSymbolText = FormatSymbolText(newSymbolText, SymbolTextindividualtype)
                If newSymbolText <> oldSymbolText1 Then
                    bthisSymbolTextChanged = True
                End If
            End If

            If SymbolTextindividualtype2 <> "none" And SymbolTextindividualtype2 <> "" Then
                newSymbolText2 = GetTaskValue(tsk, SymbolTextindividualtype2, ObjProject, ObjMilestones)
                newSymbolText2 = FormatSymbolText(newSymbolText2, SymbolTextindividualtype2)
                If newSymbolText2 <> oldSymbolText2 Then
                    bthisSymbolTextChanged = True
                End If
            End If

            If SymbolTextindividualtype3 <> "none" And SymbolTextindividualtype3 <> "" Then
                newSymbolText3 = GetTaskValue(tsk, SymbolTextindividualtype3, ObjProject, ObjMilestones)
                newSymbolText3 = FormatSymbolText(newSymbolText3, SymbolTextindividualtype3)
                If newSymbolText3 <> oldSymbolText3 Then
                    bthisSymbolTextChanged = True
                End If
            End If

            If symbolnoteindividualtype <> "none" And symbolnoteindividualtype <> "" Then
                newsymbolnote = GetTaskValue(tsk, symbolnoteindividualtype, ObjProject, ObjMilestones)
                newsymbolnote = FormatSymbolText(newsymbolnote, symbolnoteindividualtype)
                ' A changed note is written here directly when notes are refreshed
                ' (refreshsymbolnotes 1). The note value itself is not passed to UpdateOneSymbolText.
                If newsymbolnote <> oldsymbolnote And refreshsymbolnotes <> 0 Then
                    ObjMilestones.setsymbolproperty(mlstask, nsym, "SymbolNotes", newsymbolnote)
                End If
            End If

            If bthisSymbolTextChanged = True Then

                refreshoutputstring = " changing symbol text for symbol #: " & nsym & " on row: " & mlstask 'log to the output file the changes we make

                ' Rows 9999 and above are still updated, logged and counted, but they are not
                ' flagged in bThisTaskChanged.
                If mlstask < 9999 Then
                    bThisTaskChanged(mlstask) = True 'just keeps track of whether to prompt at end regarding a refresh
                End If

                WriteOutRefreshRecord(refreshoutputstring, ObjMilestones)
                Logthis2(refreshoutputstring, ObjMilestones)

                UpdateOneSymbolText _
                  (mlstask,
                   nsym,
                   newSymbolText,
                   newSymbolText2,
                   newSymbolText3,
                   ObjMilestones)

                numberofSymbolTextChanges = numberofSymbolTextChanges + 1

            End If


        Catch ex As Exception
            ' The error is logged and swallowed. If it happens before the count is raised, the
            ' change is not counted.
            Logerrormessage("1", "RefreshoneSymbolText")
        End Try
    End Sub

    Public Sub RefreshOneSymbolNoteUsingFields _
(ByRef datematchtype As String,
ByRef mlstask As Integer,
ByRef nsym As Integer,
tsk As Microsoft.Office.Interop.MSProject.Task,
ObjProject As Microsoft.Office.Interop.MSProject.Project,
ObjMilestones As Object)

        ' With refreshsymbolnotes at 0, nothing is read or written.
        If refreshsymbolnotes = 0 Then Exit Sub

        Dim symbolnoteindividualtype As String      'individual symbol note tag field chosen 
        Dim oldsymbolnote As String      'existing symbol note on this task
        Dim NewsymbolnoteString As String       'began as existing symbol 
        Dim bThisNoteChanged As Boolean


        symbolnoteindividualtype = ""
        bThisNoteChanged = False

        'set the proper field names based on these details 
        Select Case datematchtype

            Case "start"
                'first line is the note name
                symbolnoteindividualtype = FixedUpText(StartSymbolNoteField)

            Case "finish"
                'first line is the symbol notename
                symbolnoteindividualtype = FixedUpText(FinishSymbolNoteField)

            ' Any other datematchtype leaves the note untouched.
            Case Else
                Exit Sub

        End Select

        oldsymbolnote = CType(ObjMilestones.getsymbolproperty(mlstask, nsym, "SymbolNotes"), String)

        ' Assigned before GetTaskValue so the date format routine sees this call's field name, not
        ' one left over from an earlier symbol.
        currentsymnote = symbolnoteindividualtype 'use a global to transfer the current symbol text type name to the date format routine
        NewsymbolnoteString = GetTaskValue(tsk, symbolnoteindividualtype, ObjProject, ObjMilestones)

        NewsymbolnoteString = Fixupsymbolnote(NewsymbolnoteString) 'just in case it needs trimming

        ' Writing only on a difference leaves an unchanged note alone.
        If oldsymbolnote <> NewsymbolnoteString Then

            ObjMilestones.setsymbolproperty(mlstask, nsym, "SymbolNotes", NewsymbolnoteString)
            bThisNoteChanged = True

        End If

    End Sub

    Public Sub RefreshOneSymbolNote _
(ByRef mlstask As Integer,
ByRef nsym As Integer,
symbolnoteindividualtype As String,
tsk As Microsoft.Office.Interop.MSProject.Task,
ObjProject As Microsoft.Office.Interop.MSProject.Project,
ObjMilestones As Object)


        If refreshsymbolnotes = 0 Then Exit Sub

        Dim oldsymbolnote As String      'existing symbol note on this task
        Dim NewsymbolnoteString As String       'began as existing symbol 


        oldsymbolnote = ObjMilestones.getsymbolproperty(mlstask, nsym, "SymbolNotes")

        NewsymbolnoteString = Taggedvalue(symbolnoteindividualtype, tsk, ObjProject, ObjMilestones)

        NewsymbolnoteString = Fixupsymbolnote(NewsymbolnoteString) 'just in case it needs trimming

        If oldsymbolnote <> NewsymbolnoteString Then
            ObjMilestones.setsymbolproperty(mlstask, nsym, "SymbolNotes", NewsymbolnoteString)
        End If

    End Sub

    Public Sub RefreshOneSymbolTextUsingFields _
   (ByRef datematchtype As String,
     ByRef SymbolTextmatch As String,
     ByRef mlstask As Integer,
     ByRef nsym As Integer,
     tsk As Microsoft.Office.Interop.MSProject.Task,
     ObjProject As Microsoft.Office.Interop.MSProject.Project,
     ObjMilestones As Object)

        Dim oldSymbolText1 As String      'existing symbol text on this task
        Dim oldSymbolText2 As String      'existing symbol text on this task
        Dim oldSymbolText3 As String      'existing symbol text on this task
        Dim oldsymbolnotestring As String      'existing symbol note on this task
        Dim oldsymbolnote As String      'existing symbol note on this task
        Dim newSymbolText1 As String       'began as existing symbol text but could change on this task
        Dim newSymbolText2 As String       'began as existing symbol text but could change on this task
        Dim newSymbolText3 As String       'began as existing symbol text but could change on this task
        Dim newsymbolnote As String       'began as existing symbol text but could change on this task

        ' Reset here because this method never sets it itself. The count at the end only rises if
        ' UpdateOneSymbolText sets the global bthisSymbolTextChanged while it runs.
        bthisSymbolTextChanged = False
        newSymbolText1 = Taggedvalue(StartSymbolTextLine1, tsk, ObjProject, ObjMilestones)
        newSymbolText2 = Taggedvalue(StartSymbolTextLine2, tsk, ObjProject, ObjMilestones)
        newSymbolText3 = Taggedvalue(StartSymbolTextLine3, tsk, ObjProject, ObjMilestones)

        ' oldSymbolText1 to 3 hold the finish-field values for this task, not the chart's current
        ' text. They are what the "finish" case writes, while newSymbolText1 to 3 hold the
        ' start-field values.
        oldSymbolText1 = Taggedvalue(FinishSymbolTextLine1, tsk, ObjProject, ObjMilestones)
        oldSymbolText2 = Taggedvalue(FinishSymbolTextLine2, tsk, ObjProject, ObjMilestones)
        oldSymbolText3 = Taggedvalue(FinishSymbolTextLine3, tsk, ObjProject, ObjMilestones)

        ' These two globals are refreshed on every call, even when SymbolTextmatch is "nomatch"
        ' and no text is written.
        StartSymbolNoteString = Taggedvalue(StartSymbolNoteField, tsk, ObjProject, ObjMilestones)
        FinishSymbolNoteString = Taggedvalue(FinishSymbolNoteField, tsk, ObjProject, ObjMilestones)
        ' "nomatch" skips the write entirely. A datematchtype other than "start" or "finish" also
        ' writes nothing and cannot raise the count.
        If SymbolTextmatch <> "nomatch" Then

            Select Case datematchtype

                Case "start"

                    currentsymtxt1 = StartSymbolTextLine1
                    currentsymtxt2 = StartSymbolTextLine2
                    currentsymtxt3 = StartSymbolTextLine3
                    UpdateOneSymbolText _
                    (mlstask,
                     nsym,
                     newSymbolText1,
                     newSymbolText2,
                     newSymbolText3,
                     ObjMilestones)

                Case "finish"

                    currentsymtxt1 = FinishSymbolTextLine1
                    currentsymtxt2 = FinishSymbolTextLine2
                    currentsymtxt3 = FinishSymbolTextLine3
                    UpdateOneSymbolText _
                    (mlstask,
                     nsym,
                     oldSymbolText1,
                     oldSymbolText2,
                     oldSymbolText3,
                     ObjMilestones)

                Case Else 'nothing
            End Select

            If bthisSymbolTextChanged = True Then
                numberofSymbolTextChanges = numberofSymbolTextChanges + 1
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns 1 when any status symbol is found, else 0.
    ''' </summary>
    Public Function ScanScheduleForIssues(ObjProject As Microsoft.Office.Interop.MSProject.Project, Objmilestones As Object) As Integer

        Dim symboloverallstatus As Integer
        symboloverallstatus = 0

        With Objmilestones

            ' An exception anywhere ends the scan quietly and returns what was found up to then, 0
            ' or 1.
            Try

                Dim NNumberOfSymbolsInCurrentTask As Integer
                Dim mlstask As Integer 'nnumber of the current task
                Dim NumberOfTasks As Integer 'total number of tasks
                Dim nsym As Integer 'current symbol for the current task

                Dim nsymbolindex As Integer

                NumberOfTasks = SmartStringToInt(CStr(.getnumberoflines), 1)

                For mlstask = 1 To NumberOfTasks

                    NNumberOfSymbolsInCurrentTask = CInt(.GetNumberOfSymbolsInLine(mlstask))

                    If NNumberOfSymbolsInCurrentTask > 0 Then

                        'for each milestone line check the symbols on that line....
                        For nsym = 1 To NNumberOfSymbolsInCurrentTask

                            'get the symbol type in this line
                            nsymbolindex = CInt(.getsymbolproperty(mlstask,
                                                                   nsym,
                                                                   "symboltype"))

                            ' A symbol counts only when its toolbox usage is "status", in any
                            ' case, and its tag is longer than five characters.
                            If LCase(CStr(.gettoolboxsymbolproperty(nsymbolindex, "usage"))) = "status" Then

                                If Len(CStr(.getsymbolproperty(mlstask,
                                                               nsym,
                                                               "SymbolTag"))) > 5 Then '"Status-"

                                    Logthis2("symbol " & nsym & " on task: " & mlstask & " is a status symbol", Objmilestones)

                                    ' The loop keeps going after a match so every status symbol
                                    ' gets logged. The result stays 1.
                                    symboloverallstatus = 1

                                End If
                            End If
                        Next
                    End If
                Next
            Catch
                'nothing  
            End Try
        End With

        Return symboloverallstatus

    End Function

    Public Function AllDatedSymbolsOutsideRange(ObjMilestones As Object) As Boolean
        Try
            Dim startStr As String = ""
            Dim endStr As String = ""

            Try
                startStr = If(CStr(ObjMilestones.GetStartDate()), "")
                endStr = If(CStr(ObjMilestones.GetEndDate()), "")
            Catch
            End Try

            ' A missing or unreadable range end means no prompt. IsDate and CDate parse with the
            ' current culture, so the range strings must suit it.
            If Not IsDate(startStr) OrElse Not IsDate(endStr) Then
                Return False
            End If

            Dim startDate As Date = CDate(startStr).Date
            Dim endDate As Date = CDate(endStr).Date

            Dim numberoflines As Integer
            Dim numberofsymbolPertask As Integer
            Dim lineCount As Integer = 0

            numberoflines = SmartStringToInt(CStr(ObjMilestones.getnumberoflines), 0) ' guard in case currently nothing

            For m As Integer = 1 To numberoflines

                numberofsymbolPertask = SmartStringToInt(CStr(ObjMilestones.getnumberofsymbolsinline(m)), 0)

                For n As Integer = 1 To numberofsymbolPertask

                    Dim rawValue As String = ""
                    Dim symDate As DateTime

                    Try
                        rawValue = If(CStr(ObjMilestones.getsymbolproperty(m, n, "Date")), "")
                    Catch
                    End Try

                    ' Symbols whose Date is empty, unreadable or throws are skipped and do not add
                    ' to lineCount.
                    If IsDate(rawValue) Then

                        lineCount = lineCount + 1
                        symDate = CDate(rawValue).Date

                        ' Both ends are inclusive and .Date dropped the times. With a range of day
                        ' 10 to day 20, symbols on days 5 and 25 give True, but one on day 20 at
                        ' any hour returns False at once.
                        If symDate >= startDate AndAlso symDate <= endDate Then
                            Return False
                        End If

                    End If

                Next

            Next


            ' True only when at least one symbol had a parseable date and none of them fell inside
            ' the range. A chart with no dated symbols gives False, so no reset is offered.
            ' lineCount counts dated symbols, not lines.
            Return (lineCount > 0)

        Catch
            ' Any failure answers False, which keeps PromptResetRangeIfAllOutside from asking.
            Return False
        End Try
    End Function

    Public Sub PromptResetRangeIfAllOutside(ObjMilestones As Object)
        Try
            ' ResetDates = 1 suppresses the prompt entirely.
            If ResetDates = 1 Then
                Exit Sub
            End If

            If Not AllDatedSymbolsOutsideRange(ObjMilestones) Then
                Exit Sub
            End If

            Dim answer = MsgBox("Looks like the new dates are out of range. Reset the date range?",
                            MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                            "Message from Milestones")

            If answer = MsgBoxResult.Yes Then
                ' On Yes the chart range becomes the project's start and finish, and the refresh
                ' redraws the symbols against it.
                ObjMilestones.setstartandenddates(FormatTheDateStringShort(ObjMilestones, ProjectStartDate),
                                                  FormatTheDateStringShort(ObjMilestones, ProjectFinishDate))
                ObjMilestones.refresh()
                Logthis2("date range reset to the project's span at the user's request after the refresh", ObjMilestones)
            End If

        Catch ex As Exception
            Logerrormessage("E1", "PromptResetRangeIfAllOutside")
        End Try
    End Sub

End Module

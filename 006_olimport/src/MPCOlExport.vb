' Exports the open Milestones schedule to Outlook as task items. olexport connects to
' milestonesobject and zeroes every symbol's AutomationInt property with
' clearallautomationintegers. It then walks every schedule line and, depending on iTaskDisplay,
' creates one task per row, one per symbol, or one per symbol or connected symbol pair. Each task
' is saved and then moved into pickedfolder. In the pair mode, getsymbolflag and setsymbolflag use
' AutomationInt to mark symbols already exported, so the end of a pair is not exported twice. When
' the loops finish, the Outlook reference is released and the application ends.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Outlook


Module MPCOlExport

    Public UsedColumnsList(20) As String
    Public usedcolumnindex(20) As Integer
    Public bSummary As Boolean
    Public bNoOption As Boolean
    Public nColumnsUsed As Integer
    Dim SymbolPercentComplete As Double

    Public Sub olexport()
        Dim r, valtoreturn, columntouse, crow As Integer
        ' Indexed by outline level: each slot keeps the column text most recently seen at that
        ' level, so earlier slots hold the current row's ancestors.
        Dim celltext(20) As String
        Dim cellname As String
        cellname = ""
        Dim nsym, sym, linetype, pctcomplete As Integer
        Dim texttext As String
        Dim subjecttoexport As String
        Dim tsdate, tedate As String
        Dim rowdata As String
        Dim etsdate As String
        cellname = ""
        Dim newTask As Object
        subjecttoexport = ""
        Dodebugmessage("olexport", "a")
        bNoOption = False
        bSummary = True

        Dodebugmessage("olexport", "b")
        ' The column whose text becomes each task subject, read from the registry with a default
        ' of 10 and kept in the shared OutlookExportColumn.
        OutlookExportColumn = Getregistrysettinginteger("OutlookExportColumn", 10)
        columntouse = OutlookExportColumn

        Dodebugmessage("olexport", "c")

        Dodebugmessage("olexport", "d")

        ' The connection is created lazily. If it still cannot be made, the error is logged, the
        ' user is told, and End terminates the whole application rather than returning.
        If milestonesobject Is Nothing Then
            Dodebugmessage("olexport", "GetMilestonesObject")
            GetMilestonesObject()
        End If
        If milestonesobject Is Nothing Then
            Logerrormessage("Can't get Milestones Object", "")
            MsgBox("Trouble creating connection to Milestones. Unable to continue.", MsgBoxStyle.OkOnly, "Message from Milestones Professional")
            End
        End If

        'clear all automation integers
        clearallautomationintegers()
        ' Flags must be cleared before the loops start, because mode 2 skips any symbol whose
        ' AutomationInt is above 0, and values left from an earlier run would hide symbols.
        milestonesobject.DisplayMessageBox("Press OK to begin export.  Once export has started, press ESC to cancel.")
        With milestonesobject
            ' Enables 20 columns so that a column number from 1 to 20 is valid; any other stored
            ' value is forced to 1 below.
            .use20columns()
            .refresh()
            Dodebugmessage("olexport", "e")
            Dim numberoflines As Integer = .getnumberoflines()
            If columntouse < 1 Or columntouse > 20 Then
                columntouse = 1
            End If
            rowdata = ""

            newTask = Nothing

            Dodebugmessage("olexport number of rows", Str(numberoflines))
            ' iTaskDisplay chooses the granularity. Values other than 0, 1 and 2 match no case, so
            ' nothing is exported, yet the completion message is still shown.
            Select Case iTaskDisplay


                Case 0 'top level values

                    For r = 1 To numberoflines 'main loop
                        Try
                            Checkforescapekey()
                            Dodebugmessage("olexport", "g")
                            ' The outline level is used directly as an index into celltext. A
                            ' level above 20 throws, and the row's subject is left unchanged after
                            ' the error is logged as "1".
                            valtoreturn = .getoutlinelevelstring(r)
                            celltext(valtoreturn) = .getcelltext(r, columntouse)
                            cellname = .getcelltext(r, columntouse)
                            For crow = 1 To valtoreturn - 1
                                rowdata = rowdata & celltext(crow) & " : "
                            Next
                            subjecttoexport = cellname
                        Catch ex As Exception
                            Logerrormessage("1", "olexport")
                        End Try

                        .setstatusmessage("Exporting row " & CStr(r))
                        Dodebugmessage("olexport", "h")

                        ' Resetting newTask means that if creation fails, the later move acts on
                        ' Nothing and fails silently, instead of moving the previous row's task
                        ' again.
                        newTask = Nothing
                        Try
                            tsdate = .gettaskstartdate(r)
                            tedate = .gettaskenddate(r)

                            ' A row with no dates at all is skipped without creating a task. A row
                            ' with only an end date uses it for both start and due; for example, a
                            ' blank start with an end of 3/5 gives a task from 3/5 to 3/5.
                            If tsdate = "" Then
                                If tedate = "" Then
                                    GoTo not_completed
                                Else
                                    tsdate = tedate
                                End If
                            End If
                            Dodebugmessage("olexport", "i")
                            ' Out-of-range percentages become 0, not the nearest limit, so 150 is
                            ' exported as 0.
                            pctcomplete = .getpercentcomplete(r)

                            'Make sure pct complete is an integer
                            'from 0 to 100

                            If pctcomplete < 0 Or pctcomplete > 100 Then pctcomplete = 0

                            ' Create task item
                            newTask = ol.CreateItem(OlItemType.olTaskItem)
                            ' newTask is late-bound (Option Strict Off), so these property names
                            ' are resolved on the Outlook TaskItem at run time. Saving comes
                            ' before the move so the item exists to be moved.
                            newTask.subject = subjecttoexport
                            newTask.percentcomplete = pctcomplete
                            newTask.startdate = tsdate
                            newTask.duedate = tedate
                            newTask.save()
                        Catch ex As Exception
                            Logerrormessage("2", "olexport")
                        End Try
                        Try
                            Dodebugmessage("olexport", "j")
                            ' Move failures are ignored, so a task that cannot be moved stays
                            ' saved wherever CreateItem placed it.
                            newTask.move(pickedfolder)
                        Catch ex As Exception
                        End Try


not_completed:              'needed because we would never get here normally

                    Next r

                ' Mode 1 creates one task for each symbol on a row, using the row's cell text as
                ' the subject prefix.
                Case 1 'medium level graphic values

                    For r = 1 To numberoflines
                        Try
                            Checkforescapekey()
                            .setstatusmessage("Exporting row " & CStr(r))
                            Dodebugmessage("olexport", "i")
                            nsym = .GetNumberOfSymbolsInLine(r)
                            Dodebugmessage("olexport", "A1")
                            subjecttoexport = ""
                            Dodebugmessage("olexport", "A2")
                            valtoreturn = .getoutlinelevelstring(r)
                            Dodebugmessage("olexport", "A3")
                            subjecttoexport = .getcelltext(r, columntouse)
                            Dodebugmessage("olexport", "A4")


                            If pctcomplete < 0 Or pctcomplete > 100 Then pctcomplete = 0

                            Dodebugmessage("olexport", "A5")
                        Catch ex As Exception
                            Logerrormessage("3", "olexport")
                        End Try

                        ' Rows without symbols produce no tasks in this mode or in mode 2.
                        If nsym > 0 Then

                            Dodebugmessage("olexport", "A6")
                            For sym = 1 To nsym
                                Try


                                    newTask = Nothing
                                    ' The symbol's type is looked up in the toolbox. Symbols whose
                                    ' usage is "status" or "comment" (in any letter case) are not
                                    ' exported.
                                    linetype = .getsymbolproperty(r, sym, "symboltype", 1)


                                    cellname = .gettoolboxsymbolproperty(linetype, "usage")

                                    If LCase(cellname) = "status" Or LCase(cellname) = "comment" Then GoTo skipsymbol

                                    Checkforescapekey()
                                    pctcomplete = .getsymbolproperty(r, sym, "Percent1Override", 1)
                                    If pctcomplete < 0 Or pctcomplete > 100 Then pctcomplete = 0
                                    Dodebugmessage("olexport", "A7")
                                    ' Symbol text is taken from text slot 1, then 2, then 3. If
                                    ' all are empty, the symbol number is used instead; for
                                    ' example, symbol 4 on a row titled "Design" gives the subject
                                    ' "Design #4".
                                    texttext = .getsymbolproperty(r, sym, "SymbolText", 1)
                                    Dodebugmessage("olexport", "A8")
                                    If Len(texttext) < 1 Then
                                        texttext = .getsymbolproperty(r, sym, "SymbolText", 2)
                                        Dodebugmessage("olexport", "A9")
                                        If Len(texttext) < 1 Then
                                            texttext = .getsymbolproperty(r, sym, "SymbolText", 3)
                                            If Len(texttext) < 1 Then texttext = "#" & CStr(sym)   'export symbol number if no text
                                        End If
                                    End If
                                    Dodebugmessage("olexport", "AA1")
                                    ' The single symbol date becomes both the start date and the
                                    ' due date.
                                    tsdate = .getsymbolproperty(r, sym, "date")
                                    etsdate = tsdate     'symbols only have one date field to export

                                    Dodebugmessage("olexport", "AA2")
                                    ' Create task item
                                    newTask = ol.CreateItem(OlItemType.olTaskItem)

                                    Dodebugmessage("olexport", "AA3")

                                    newTask.subject = subjecttoexport & " " & texttext
                                    newTask.percentcomplete = pctcomplete
                                    newTask.startdate = tsdate
                                    newTask.duedate = etsdate
                                    newTask.save()
                                    Dodebugmessage("olexport", "AA4")
                                Catch ex As Exception
                                    Logerrormessage("4", "olexport")
                                End Try

                                Try
                                    newTask.move(pickedfolder)
                                Catch ex As Exception
                                End Try
skipsymbol:
                            Next sym

                        End If

                    Next r

                ' Mode 2 joins connected symbols into one task with a start and an end.
                ' AutomationInt flags prevent a symbol from being exported twice.
                Case 2 ' show details

                    For r = 1 To numberoflines
                        Checkforescapekey()

                        .setstatusmessage("Exporting row " & CStr(r))
                        Dodebugmessage("olexport", "J")
                        nsym = .GetNumberOfSymbolsInLine(r)

                        subjecttoexport = ""
                        Dodebugmessage("olexport", "J1")
                        valtoreturn = .getoutlinelevelstring(r)
                        subjecttoexport = .getcelltext(r, columntouse)

                        If pctcomplete < 0 Or pctcomplete > 100 Then pctcomplete = 0

                        Dodebugmessage("olexport", "J2")
                        If nsym > 0 Then

                            For sym = 1 To nsym
                                ' A symbol already flagged, usually as the far end of an earlier
                                ' pair, is skipped entirely.
                                If getsymbolflag(r, sym) > 0 Then
                                    GoTo skipsym
                                End If
                                newTask = Nothing
                                Try
                                    pctcomplete = .getsymbolproperty(r, sym, "Percent1Override", 1)

                                    If pctcomplete < 0 Or pctcomplete > 100 Then pctcomplete = 0

                                    ' HorizontalConnection holds the number of the symbol this one
                                    ' connects to on the same row, or 0 if there is none.
                                    linetype = .getsymbolproperty(r, sym, "HorizontalConnection", 1)
                                    texttext = .getsymbolproperty(r, sym, "SymbolText", 1)
                                    If Len(texttext) < 1 Then
                                        texttext = .getsymbolproperty(r, sym, "SymbolText", 2)
                                        If Len(texttext) < 1 Then
                                            texttext = .getsymbolproperty(r, sym, "SymbolText", 3)
                                            If Len(texttext) < 1 Then
                                                texttext = "#" & CStr(sym)   'export symbol number if no text
                                            End If

                                        End If

                                    End If
                                    ' When the connected symbol has not been exported yet, the
                                    ' task runs from this symbol's date to that symbol's date, and
                                    ' both are flagged. For example, if symbol 1 connects to 3,
                                    ' one task spans their two dates, and symbol 3 is skipped when
                                    ' the loop reaches it. The flags are set before the task is
                                    ' created, so a failed creation still marks both symbols.
                                    If linetype > 0 AndAlso getsymbolflag(r, linetype) = 0 Then

                                        tsdate = .getsymbolproperty(r, sym, "date")
                                        tedate = .getsymbolproperty(r, linetype, "date")
                                        'issue an appointment or task
                                        setsymbolflag(r, sym, 1)
                                        setsymbolflag(r, linetype, 1)
                                    Else
                                        setsymbolflag(r, sym, 1)
                                        tsdate = .getsymbolproperty(r, sym, "date")
                                        tedate = tsdate     'symbols only have one date field to export
                                    End If


                                    ' Create task item
                                    newTask = ol.CreateItem(OlItemType.olTaskItem)
                                    ' Only the first symbol's text is used in the subject; the
                                    ' connected symbol's text is not read.
                                    newTask.subject = subjecttoexport & " " & texttext
                                    newTask.percentcomplete = pctcomplete
                                    newTask.startdate = tsdate
                                    newTask.duedate = tedate
                                    newTask.save()

                                Catch ex As Exception
                                    Logerrormessage("5", "olexport")
                                End Try
                                Try
                                    newTask.move(pickedfolder)
                                Catch ex As Exception

                                End Try
skipsym:                    Next sym

                        End If

                    Next r

            End Select

            ' After the message box is dismissed, the schedule is refreshed and left open for the
            ' user.
            .displaymessagebox("Export Complete!")
            .refresh()
            .keepscheduleopen()
        End With
        'cleanup Outlook reference
        ol = Nothing
        ' Other shared objects are released and the folder-picking form is hidden before End stops
        ' the application.
        ReleaseAllObjects(False)
        frmWizardPickFolderExport.Hide()
        End ' go home

    End Sub
    ''' <summary>
    ''' Stores an integer in the symbol's AutomationInt property. Mode 2 writes 1 to mean "already
    ''' exported", and the clearing pass writes 0.
    ''' </summary>
    Public Sub setsymbolflag(ByVal taskno As Integer, ByVal symno As Integer, ByVal flagval As Integer)

        milestonesobject.setsymbolproperty(taskno, symno, "AutomationInt", flagval)

    End Sub
    ''' <summary>
    ''' Reads AutomationInt back as an integer. An empty value gives 0, and a conversion exception
    ''' is logged and also gives 0, so an unreadable flag counts as "not exported".
    ''' </summary>
    Public Function getsymbolflag(ByVal taskno As Integer, ByVal symno As Integer) As Integer
        getsymbolflag = 0
        Dim Tmp As String
        Tmp = CStr(milestonesobject.getsymbolproperty(taskno, symno, "AutomationInt"))
        If Len(Tmp) < 1 Then
            getsymbolflag = 0
        Else
            Try
                getsymbolflag = SmartStringToInt(Tmp, 0)
            Catch ex As Exception
                Logerrormessage("1", "getsymbolflag")
                getsymbolflag = 0
            End Try

        End If
    End Function
    ''' <summary>
    ''' Sets AutomationInt to 0 on every symbol of every line, so each export run starts with no
    ''' symbol marked as exported.
    ''' </summary>
    Public Sub clearallautomationintegers()
        Dim numberoflines As Integer = milestonesobject.getnumberoflines()
        Dim nsym As Integer
        Dim r, sym As Integer
        For r = 1 To numberoflines 'main loop
            If numberoflines > 0 Then
                nsym = milestonesobject.GetNumberOfSymbolsInLine(r)
                If nsym > 0 Then
                    For sym = 1 To nsym

                        milestonesobject.setsymbolproperty(r, sym, "automationint", 0)

                    Next
                End If
            End If
        Next

    End Sub

End Module

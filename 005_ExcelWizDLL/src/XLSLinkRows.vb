Option Explicit On

Public Module XLSLinkRows

    ' Link to Excel rows
    '
    ' Milestones chooses a chart and a row of it (or one symbol on that row), and the
    ' highlighted Excel rows are then put onto that row as symbols - or the one symbol is
    ' linked to the first highlighted row.
    ' A link is the uid in the SymbolTag of that symbol.

    ' The kinds of link (passed in as LinkKind)
    Public Const KindRows As String = "linktoexcelrows"             ' Rows of symbols
    Public Const KindSymbol As String = "linktoexcelrowssymbol"     ' Just one

    ''' What this particular link is doing. Set by RunLink, in lower case
    Public LinkKind As String = ""

    ''' Milestones Row and Symbol where the link is to go. Read from the settings.
    ''' If either is zero or not a number then the link cannot be done.
    Public LinkMilestonesRow As Integer = 0
    Public LinkMilestonesSymbol As Integer = 0

    ''' The chart being linked to, captured before the form is shown
    Public objMilestonesLink As Object = Nothing

    ''' The Excel rows that were selected when the link was set off.
    Public LinkSelectedRows As New Generic.List(Of Integer)

    ''' =========================================================================================
    ''' The entry point from the command line. Opens a link form.
    ''' Expects LinkMilestonesRow and LinkMilestonesSymbol in the settings
    ''' Expects refreshmilestonesfilename to point to a chart
    ''' Expects the Excel rows to be linked to be selected
    Public Sub RunLink(ByVal kind As String)

        ' Lower-cased so it can be compared with KindRows and KindSymbol. The & "" turns Nothing
        ' into "".
        LinkKind = LCase(Trim(kind & ""))

        '--- Start the form 

        ' Get the choice of Milestones Row and Symbol
        LinkMilestonesRow = Getregistrysettinginteger("LinkToExcelMilestonesRow", "0")
        LinkMilestonesSymbol = Getregistrysettinginteger("LinkToExcelMilestonesSymbol", "0")

        ' Check that everything is there
        If LinkMilestonesRow < 1 _
          Then MsgBox("Milestones did not say which row was chosen (LinkToExcelMilestonesRow is missing or not a number).",
           MsgBoxStyle.Exclamation, "Link to Excel rows") : Exit Sub
        ' A symbol number is only needed for a single-symbol link.
        If LinkKind = KindSymbol AndAlso LinkMilestonesSymbol < 1 _
          Then MsgBox("Milestones did not say which symbol was chosen (LinkToExcelMilestonesSymbol is missing or not a number).",
           MsgBoxStyle.Exclamation, "Link to Excel rows") : Exit Sub

        ' Which chart the row symbols link into
        Dim strLinkToFile As String = Trim(Getregistrysetting("refreshmilestonesfilename", "") & "")
        If Len(strLinkToFile) < 1 _
          Then MsgBox("Milestones did not say which chart to link into (refreshmilestonesfilename is empty).",
           MsgBoxStyle.Exclamation, "Link to Excel rows") : Exit Sub

        If Not IsMilestonesChartPath(strLinkToFile) Then
            MsgBox("The chart to link into is not a Milestones file:" & vbCrLf & strLinkToFile,
                   MsgBoxStyle.Exclamation, "Link to Excel rows")
            Exit Sub
        End If

        Try
            StartupTrace("RunLink: GetObject(chart)")
            ' GetObject binds to the chart file through COM. A failure is logged and the link
            ' stops before any form is shown.
            objMilestonesLink = GetObject(strLinkToFile)
        Catch ex As Exception
            Logerrormessage("E1 GetObject", "XLSLinkRows.RunLink")
            MsgBox("Could not connect to the chart:" & vbCrLf & strLinkToFile,
             MsgBoxStyle.Exclamation, "Link to Excel rows")
            Exit Sub
        End Try

        ' This is global too, for the refresh progress form
        objMilestonesTemp = objMilestonesLink
        StartupTrace("RunLink: chart bound")
        ' The colour of the copied rows really does have to be rgb values, and the 
        ' column number check is useful
        Try
            ' These are late-bound calls. If they fail, the link carries on without them.
            objMilestonesLink.allcolorsarergb
            objMilestonesLink.use20columns
        Catch ex As Exception
        End Try

        '--- Note what is selected, before anything changes it

        ' The rows Excel nominated - types symbols on to multiple rows, in order
        LinkSelectedRows = SelectedSheetRows()
        StartupTrace("RunLink: selected rows noted (" & LinkSelectedRows.Count & ")")

        ' The sheet data (this copy of the sheet data is global)
        Try
            ' Work with the used range if the user has done nothing
            CurrentWS = WorkingSheet()
            SelectUsedRangeIfNothingSelected()
            CurrentRange = RetrieveRange()
            ' Read the sheet
            LoadSheetCache()
        Catch ex As Exception
            Logerrormessage("E2 range " & ex.Message, "XLSLinkRows.RunLink")
            MsgBox("Could not read the sheet:" & vbCrLf & ex.Message,
             MsgBoxStyle.Exclamation, "Link to Excel rows")
            objMilestonesTemp = objMilestonesLink
            Try : CloseMilestones(False) : Catch : End Try
            objMilestonesLink = Nothing
            Exit Sub
        End Try
        StartupTrace("RunLink: sheet read (" & Lastrow & " rows, " & Lastcol & " columns)")

        '--- Modest form

        If FormXLSMainWindowx Is Nothing OrElse FormXLSMainWindowx.IsDisposed Then FormXLSMainWindowx = New FormXLSMainWindow
        FormXLSMainWindowx.PrepareMapForLink()
        StartupTrace("RunLink: field map loaded")
        LogRefreshStart(strLinkToFile)
        Try
            StartupTrace("RunLink: showing the link form")
            If LinkKind = KindSymbol Then FormXLSLinkSymbol.Instance.ShowDialog() Else FormXLSLinkRows.Instance.ShowDialog()
        Catch ex As Exception
            Logerrormessage("E3 " & ex.Message, "XLSLinkRows.RunLink")
        End Try

    End Sub

    ''' =========================================================================================
    ''' The rows currently selected in the sheet. If the user has not selected anything then just
    ''' the active cell's row. Sorted quite simply
    Public Function SelectedSheetRows() As Generic.List(Of Integer)
        SelectedSheetRows = New Generic.List(Of Integer)
        Try
            Dim rows As Generic.HashSet(Of Integer) = CaptureSelectedRows()
            ' The HashSet holds each row once. Sorting afterwards puts the rows in sheet order,
            ' whatever order they were selected in.
            If rows IsNot Nothing AndAlso rows.Count > 0 Then
                SelectedSheetRows.AddRange(rows)
            Else
                Dim c As Object = CommonExcelObject.ActiveCell
                ' This is used only when nothing was captured. If that also fails, the list is
                ' empty and nothing gets linked.
                If c IsNot Nothing Then SelectedSheetRows.Add(CInt(c.Row))
            End If
        Catch ex As Exception
            Logerrormessage("E1", "XLSLinkRows.SelectedSheetRows")
        End Try
        SelectedSheetRows.Sort()
    End Function

    ''' =========================================================================================
    ''' The header names of the sheet columns, for choosing a field from. "(none)" is always the
    ''' first choice, for a span with no text (or no Unique ID) to take from a column
    Public Function SheetHeaders() As String()
        Dim headers As New Generic.List(Of String)
        headers.Add("(none)")
        Try
            ' "(none)" sits at index 0, so column c is at index c of the result. A blank header
            ' shows as "Column c".
            For c = 1 To Lastcol
                Dim h As String = Trim(GetFieldName(c) & "")
                If Len(h) < 1 Then h = "Column " & c
                headers.Add(h)
            Next
        Catch ex As Exception
        End Try
        SheetHeaders = headers.ToArray
    End Function

    ''' =========================================================================================
    ''' The tag that names the kind of date in this column of this sheet. The special tags for
    ''' the known dates, or the column's own name for a column of the user's own
    Public Function TagTypeForColumn(ByVal col As Integer) As String
        ' This guard stops column 0 matching a date column index that is itself 0, which would
        ' otherwise return "start".
        If col < 1 Then Return ""
        If col = iStartDate Then Return "start"
        If col = iFinishDate Then Return "finish"
        If col = iBaselineStart Then Return "baselinestart"
        If col = iBaselineFinish Then Return "baselinefinish"
        If col = iActualStart Then Return "actualstart"
        If col = iActualFinish Then Return "actualfinish"
        If col = iDate1 Then Return "date1"
        If col = iDate2 Then Return "date2"
        If col = iDate3 Then Return "date3"
        If col = iDate4 Then Return "date4"
        If col = iDate5 Then Return "date5"
        Return FixedUpText(GetFieldName(col) & "")
    End Function

    ''' =========================================================================================
    ''' The column that a dated tag comes from - the reverse of TagTypeForColumn. Otherwise the
    ''' spreadsheet column of that name
    Public Function ColumnForTagType(ByVal datetype As String) As Integer
        Dim fixedtype As String = FixedUpText(datetype & "")
        ' Both this name and the names in TagTypeForColumn go through FixedUpText, so a tag
        ' written there maps back to the same column. Unknown names are looked up by spreadsheet
        ' column name.
        Select Case fixedtype
            Case "start" : Return iStartDate
            Case "finish" : Return iFinishDate
            Case "baselinestart" : Return iBaselineStart
            Case "baselinefinish" : Return iBaselineFinish
            Case "actualstart" : Return iActualStart
            Case "actualfinish" : Return iActualFinish
            Case "date1" : Return iDate1
            Case "date2" : Return iDate2
            Case "date3" : Return iDate3
            Case "date4" : Return iDate4
            Case "date5" : Return iDate5
        End Select
        Return FindSpreadsheetColumn(fixedtype)
    End Function

    ''' =========================================================================================
    ''' The date in a column of a row of the (already read) sheet, or nothing
    Public Function DateInCell(ByVal col As Integer, ByVal r As Integer) As String
        If col < 1 OrElse r < 1 Then Return ""
        Try
            Return GetTaskValue(col, r, "date", CurrentWS)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' =========================================================================================
    ''' The Unique ID and the kind of date of a symbol that has one, from its SymbolTag
    Public Sub CurrentSymbolTag(ByRef uid As String, ByRef datetype As String)

        uid = ""
        datetype = ""
        Try
            Dim tag As String = Trim(objMilestonesLink.getsymbolproperty(LinkMilestonesRow,
             LinkMilestonesSymbol, "SymbolTag") & "")
            ' An empty tag leaves both uid and datetype as "".
            If Len(tag) < 1 Then Exit Sub
            Dim bits() As String = Split(tag, ",")
            If bits.Length >= 1 Then uid = Trim(bits(0))
            If bits.Length >= 2 Then datetype = Trim(bits(1))
        Catch ex As Exception
        End Try

    End Sub

    ''' =========================================================================================
    ''' The Unique ID format of a tag - six comma separated parts: the uid, the kind of date,
    ''' three text tags and a note tag
    Private Function TagFor(ByVal uid As String, ByVal dt As String, Optional ByVal textsource As String = Nothing) As String
        Dim txt1 As String = "none"
        Dim txt2 As String = "none"
        Dim txt3 As String = "none"
        Dim note As String = "none"
        If dt = "start" Then
            txt1 = mStartTextTag1
            txt2 = mStartTextTag2
            txt3 = mStartTextTag3
            note = mStartNoteTag
        ElseIf dt = "finish" Then
            txt1 = mFinishTextTag1
            txt2 = mFinishTextTag2
            txt3 = mFinishTextTag3
            note = mFinishNoteTag
        End If
        ' Nothing and "" behave differently here. Nothing keeps the start or finish text tags. Any
        ' other value, even "", replaces the first text tag (with "none" when blank) and clears
        ' the other two. The note tag is kept either way.
        If textsource IsNot Nothing Then
            txt1 = If(Len(Trim(textsource)) > 0, Trim(textsource), "none")
            txt2 = "none"
            txt3 = "none"
        End If
        ' For example, uid A12 with dt "start" and textsource "" gives "A12,start,none,none,none,"
        ' followed by the start note tag. CurrentSymbolTag splits on commas and reads only the
        ' first two parts, so a uid must not contain a comma to be read back whole.
        Return uid & "," & dt & "," & txt1 & "," & txt2 & "," & txt3 & "," & note
    End Function

    ''' =========================================================================================
    ''' The Excel row text tag - the heading of a column, say. For the symbols' text lines
    Public Function TextTagForColumn(ByVal col As Integer) As String
        If col >= 1 Then Return FixedUpText(GetFieldName(col) & "")
        Return "none"
    End Function

    ''' =========================================================================================
    ''' The text tag for the Task Name - what a row-linked symbol is named by
    Private Function NameColumnTag() As String
        Return TextTagForColumn(iTaskName)
    End Function

    ''' =========================================================================================
    ''' Link the selected rows of the sheet, in order, onto the chosen chart row - or onto new
    ''' rows inserted there. Each row gets a symbol at its date (or the custom symbology), and
    ''' the symbol is tagged with the row's Unique ID
    ''' From the Link to Excel rows Form
    Public Function DoLinkRows(ByVal uidcol As Integer, ByVal datecol As Integer, _
                               ByVal insertRows As Boolean, ByVal symbolNumber As Integer, _
                               ByVal textcol As Integer, ByVal tagRows As Boolean, _
                               ByVal useCustom As Boolean) As String

        Dim objM As Object = objMilestonesLink
        If objM Is Nothing Then Return "No chart."

        Dim chart_ref As Integer = LinkMilestonesRow

        ' How many rows were linked, left untagged or skipped
        Dim nrowsLinked As Integer = 0
        Dim nblank As Integer = 0
        Dim nRowSkipped As Integer = 0

        ' Some rows of the chart that are rather interesting to tell the user about
        Dim somerowsaffected As New Generic.List(Of String)

        Dim objFormBuildProgress As FormXLSBuildProgress = Nothing
        Dim nSelectedRows As Integer = LinkSelectedRows.Count
        Dim ndonesofar As Integer = 0
        Dim wascanceled As Boolean = False

        Try
            ' --- Set up progress form

            If nSelectedRows > 100 Then
                Try
                    objFormBuildProgress = New FormXLSBuildProgress
                    objFormBuildProgress.Text = "Linking Excel rows"
                    objFormBuildProgress.ItemWord = "Row"
                    MoveTheFormExcel(objFormBuildProgress)
                    objFormBuildProgress.Show()
                    objFormBuildProgress.BringToFront()
                    objFormBuildProgress.Activate()
                    objFormBuildProgress.Refresh()
                Catch ex As Exception
                    objFormBuildProgress = Nothing
                End Try
            End If
            PrepareSymbolTextTags()

            ' The column mapping map for when lines need to be moved about
            Dim colmap() As Integer = BuildColumnSourceMapFromTags(objM)

            ' Symbol 3 if the symbol is out of range
            If symbolNumber < 1 OrElse symbolNumber > 64 Then symbolNumber = 3
            Dim symbolnumber1 As Integer = symbolNumber
            ' Integer division rounds up half the symbol number, so 5 gives 3, 6 gives 3, 1 gives
            ' 1 and 64 gives 32.
            Dim symbolnumber2 As Integer = (symbolNumber + 1) \ 2

            ' --- Other preparations

            If textcol > Lastcol Then textcol = 0
            Dim datetype As String = TagTypeForColumn(datecol)

            If useCustom Then Getcustomconstructsettings()

            For Each r In LinkSelectedRows

                ' Show progress every now and then
                If objFormBuildProgress IsNot Nothing Then
                    ' UpdateStatus returns True on cancel. Rows already linked stay on the chart,
                    ' and the chart is still refreshed and closed below.
                    If objFormBuildProgress.UpdateStatus(ndonesofar + 1, nSelectedRows) Then
                        wascanceled = True
                        Exit For
                    End If
                End If
                ndonesofar += 1

                ' The row of the cache for this sheet row, found from the sheet cell
                Dim sourcerow As Integer = CacheRowForSheetRow(r)
                ' A result below 1 means the sheet row is the header or outside the sheet's data.
                If sourcerow < 1 Then
                    ' No row
                    nRowSkipped += 1
                Else
                    Getfields(sourcerow, CurrentWS)

                    ' Instructed to put out when there is a date in the column
                    Dim datevalue As String = DateInCell(datecol, sourcerow)
                    ' With the custom symbology no date is needed here. Whether the row counts is
                    ' decided by whether any symbols were drawn.
                    If Not useCustom AndAlso Not SmarterIsDate(datevalue, objM) Then
                        nRowSkipped += 1
                        Continue For
                    End If

                    ' The Unique ID of the row, and so the link
                    Dim uid As String = If(uidcol > 0, Trim(GetTaskValue(uidcol, sourcerow, "string", CurrentWS) & ""), "")
                    UniqueIDV = uid

                    ' --------------------- Insert a line and stamp it out with data

                    If insertRows Then

                        ' Make space for the row
                        objM.inserttaskline(chart_ref)

                        ' Fill in the cells of that row
                        For c As Integer = 1 To 20
                            ' Percent complete columns are left out here and written only after
                            ' the symbols have been put out.
                            If colmap(c) > 0 AndAlso colmap(c) <> iPercentComplete Then
                                Try
                                    objM.PutCell(chart_ref, c, ColumnCellText(colmap(c), sourcerow))
                                Catch ex As Exception
                                End Try
                            End If
                        Next
                        ' The outline level is set only when it is between 1 and 20.
                        If OutlineLevelV > 0 AndAlso OutlineLevelV < 21 Then
                            Try
                                objM.setoutlinelevel(chart_ref, OutlineLevelV)
                            Catch ex As Exception
                            End Try
                        End If
                    End If

                    ' The symbols for the row - the custom symbology, or one symbol at the
                    ' row's date

                    If useCustom Then

                        ' The number of symbols before, so that the new ones can be found
                        Dim lastsymbolpos As Integer = SmartStringToInt(objM.getnumberofsymbolsinline(chart_ref), 0)
                        Call PutOutSingleRowOfCustomSymbology(objM, chart_ref, sourcerow)
                        If SmartStringToInt(objM.getnumberofsymbolsinline(chart_ref), 0) <= lastsymbolpos Then
                            ' Nothing was put out for this row
                            nRowSkipped += 1
                            ' The inserted line stays on the chart even though nothing was drawn
                            ' on it. The insert point still has to move below it so the next row
                            ' is not inserted above this empty line.
                            If insertRows Then chart_ref += 1
                            Continue For
                        End If
                        ' Show the notes of the new symbols
                        NoteLookOnNewSymbols(objM, chart_ref, lastsymbolpos)
                        ' Not tagged
                        If Len(uid) < 1 Then nblank += 1

                    Else
                        ' The text for the symbol, from the chosen column if there is one
                        Dim linkText As String = If(textcol >= 1, Trim(GetTaskValue(textcol, sourcerow, "string", CurrentWS) & ""), "")

                        ' Put the symbol in now
                        objM.AddSymbol(chart_ref, FormatTheDateString(objM, CDate(datevalue)), symbolnumber1, symbolnumber2, _
                                        0, 0, 0, 0, _
                                        12, 0, linkText, "", "", "")

                        ' The symbol to get the tag
                        Dim lastsymbol As Integer = SmartStringToInt(objM.getnumberofsymbolsinline(chart_ref), 0)
                        If Len(uid) > 0 AndAlso lastsymbol > 0 Then
                            ' Put the tag into the last symbol of the row
                            Call objM.setsymbolproperty(chart_ref, lastsymbol, "SymbolTag", _
                                    TagFor(uid, datetype, If(textcol >= 1, TextTagForColumn(textcol), "")))
                        Else
                            ' Not tagged
                            nblank += 1
                        End If

                    End If

                    ' Percent complete goes into its cells too
                    If insertRows AndAlso iPercentComplete >= 1 Then
                        For icell As Integer = 1 To 20
                            If colmap(icell) = iPercentComplete Then
                                Try
                                    objM.PutCell(chart_ref, icell, ColumnCellText(colmap(icell), sourcerow))
                                Catch ex As Exception
                                End Try
                            End If
                        Next
                    End If

                    ' Place the tag on the row's cells if asked for
                    If tagRows AndAlso Len(uid) > 0 Then
                        For cell As Integer = 1 To 20
                            Try
                                objM.putcelltag(chart_ref, cell, uid)
                            Catch ex As Exception : End Try
                        Next
                    End If

                    ' The line to tell the user about
                    nrowsLinked += 1
                    ' At most five names are kept for the message. ", ..." is added when more rows
                    ' were linked.
                    If somerowsaffected.Count < 5 Then
                        somerowsaffected.Add(If(Len(Trim(TaskNameV & "")) > 0, Trim(TaskNameV & ""), "row " & r))
                    End If
                    DebugLogMilestones("Linked Excel row " & r & " onto Milestones row " & chart_ref & _
                        " at " & datevalue & " (" & datetype & ")", "XLSLinkRows")

                    ' The next row to link on to
                    If insertRows Then chart_ref += 1

                End If

            Next

            '--- All done

            If objFormBuildProgress IsNot Nothing AndAlso Not wascanceled Then objFormBuildProgress.SetMessage("Finishing...")

            ' Refresh the milestones chart and let it go
            Try : objM.refresh : Catch : End Try
            objMilestonesTemp = objM
            CloseMilestones(False)
            objMilestonesLink = Nothing

        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "XLSLinkRows.DoLinkRows")
            Try : objM.refresh : Catch : End Try
            objMilestonesTemp = objM
            Try : CloseMilestones(False) : Catch : End Try
            objMilestonesLink = Nothing
            Return "The link failed: " & ex.Message & vbCrLf & nrowsLinked & " Excel row" & _
                If(nrowsLinked = 1, " was", "s were") & " linked before it stopped, and stay on the chart."
        Finally
            If objFormBuildProgress IsNot Nothing Then
                Try
                    objFormBuildProgress.Close()
                    objFormBuildProgress.Dispose()
                Catch
                End Try
            End If
        End Try

        ' What was done, then
        Dim ret As String = nrowsLinked & " Excel row" & If(nrowsLinked = 1, "", "s") & _
            " linked " & If(insertRows, "on new rows above row ", "onto row ") & _
            LinkMilestonesRow & "."
        If wascanceled Then ret = "Canceled after " & ndonesofar & " of " & nSelectedRows _
            & " rows. The rows linked so far stay on the chart." & vbCrLf & ret
        If somerowsaffected.Count > 0 Then
            ret = ret & vbCrLf & Join(somerowsaffected.ToArray, ", ") & _
             If(nrowsLinked > somerowsaffected.Count, ", ...", "")
        End If
        If nRowSkipped > 0 Then
            ret = ret & vbCrLf & nRowSkipped & If(useCustom, " skipped (no dates the custom symbology could draw, or the row is outside the sheet's data).",
                " skipped (no date in that column, or the row is outside the sheet's data).")
        End If
        If nblank > 0 Then
            ret = ret & vbCrLf & nblank & " not tagged: the Unique ID column is empty there, so Refresh will not find them."
        End If
        Return ret

    End Function

    ''' =========================================================================================
    ''' Link the first of the selected rows onto the one chosen symbol. The symbol is tagged with
    ''' the row's Unique ID, and if asked for it is moved to the row's date in that kind of date
    ''' and its text and notes are put in. From the row symbol linking form
    Public Function DoLinkSymbol(ByVal uidcol As Integer, ByVal datecol As Integer, _
                                    ByVal moveDate As Boolean, ByVal putText As Boolean) As String

        Dim objM As Object = objMilestonesLink
        If objM Is Nothing Then Return "No chart."
        If LinkSelectedRows.Count < 1 Then Return "No Excel row is selected."

        ' Only the first selected row is used, which is the lowest because the list is sorted.
        Dim r As Integer = LinkSelectedRows(0)
        Dim chartrow As Integer = LinkMilestonesRow
        Dim symbol As Integer = LinkMilestonesSymbol

        ' The data lines
        Dim sourcerow As Integer = CacheRowForSheetRow(r)
        If sourcerow < 1 Then Return "Excel row " & r & " is the header row or outside the sheet's data, so there is nothing to link to."

        Try
            Getfields(sourcerow, CurrentWS)

            ' The Unique ID of the row - without it the symbol cannot be tagged
            Dim uid As String = If(uidcol > 0, Trim(GetTaskValue(uidcol, sourcerow, "string", CurrentWS) & ""), "")
            ' Nothing is changed on the chart when there is no uid.
            If Len(uid) < 1 Then Return "Excel row " & r & " has nothing in the Unique ID column, so the symbol cannot be tagged."

            PrepareSymbolTextTags()

            Dim datetype As String = TagTypeForColumn(datecol)

            ' Tag the symbol, which is what makes it a link
            objM.setsymbolproperty(chartrow, symbol, "SymbolTag", TagFor(uid, datetype, Nothing))

            ' And to the date of the row, moving the symbol way from where it was
            Dim movedto As String = ""
            ' The symbol moves only when the cell holds a date. Otherwise it stays where it was
            ' and the message says so.
            If moveDate Then
                Dim datevalue As String = DateInCell(datecol, sourcerow)
                If SmarterIsDate(datevalue, objM) Then
                    objM.setsymbolproperty(chartrow, symbol, "Date", FormatTheDateString(objM, CDate(datevalue)))
                    movedto = " and moved to " & FormatTheDateString(objM, CDate(datevalue))
                Else
                    movedto = " (no date in that column, so it was not moved)"
                End If
            End If

            ' And the text - from the row's text lines for that kind of date
            If putText Then
                Dim textline1 As String = ""
                Dim textline2 As String = ""
                Dim textline3 As String = ""
                Dim linknote As String = ""
                ' Any kind of date other than "finish", including the user's own columns, takes
                ' the start text lines.
                If datetype = "finish" Then
                    textline1 = FinishTextLine1
                    textline2 = FinishTextLine2
                    textline3 = FinishTextLine3
                    linknote = FinishNote
                Else
                    textline1 = StartTextLine1
                    textline2 = StartTextLine2
                    textline3 = StartTextLine3
                    linknote = StartNote
                End If
                ' When all three text lines are blank, the Task Name is used. The tag is rewritten
                ' so its first text tag names the Task Name column.
                If Len(Trim(textline1 & "")) < 1 AndAlso Len(Trim(textline2 & "")) < 1 AndAlso Len(Trim(textline3 & "")) < 1 Then
                    textline1 = Trim(TaskNameV & "")
                    ' No text lines, so the Task Name is used - and the tag says so
                    objM.setsymbolproperty(chartrow, symbol, "SymbolTag", TagFor(uid, datetype, NameColumnTag))
                End If
                If Len(Trim(textline1 & "")) > 0 Then objM.setsymbolproperty(chartrow, symbol, "SymbolText", textline1, 1)
                If Len(Trim(textline2 & "")) > 0 Then objM.setsymbolproperty(chartrow, symbol, "SymbolText", textline2, 2)
                If Len(Trim(textline3 & "")) > 0 Then objM.setsymbolproperty(chartrow, symbol, "SymbolText", textline3, 3)
                If Len(Trim(linknote & "")) > 0 Then objM.setsymbolproperty(chartrow, symbol, "SymbolNotes", WrapNoteLines(linknote))
                ' With before = symbol - 1 and upto = symbol, only this one symbol is checked. For
                ' symbol 4, the loop runs from 4 to 4.
                If Len(Trim(linknote & "")) > 0 Then NoteLookOnNewSymbols(objM, chartrow, symbol - 1, symbol)
            End If

            ' Refresh the chart and let it go
            Try : objM.refresh : Catch : End Try
            objMilestonesTemp = objM
            CloseMilestones(False)
            objMilestonesLink = Nothing

            DebugLogMilestones("Linked symbol " & symbol & " on row " & chartrow & " to Excel row " & r & _
                          " (" & uid & ", " & datetype & ")", "XLSLinkRows")

            Return "Symbol " & symbol & " on row " & chartrow & " now follows Excel row " & r & " (Unique ID " & uid & ", " & datetype & ")" & movedto & "."

        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "XLSLinkRows.DoLinkSymbol")
            Try : objM.refresh : Catch : End Try
            objMilestonesTemp = objM
            Try : CloseMilestones(False) : Catch : End Try
            objMilestonesLink = Nothing
            Return "The link failed: " & ex.Message
        End Try

    End Function

    ''' =========================================================================================
    ''' Turn on the note display of the symbols of a row after symbol "before" that have notes.
    ''' If upto is not 0 only look to that
    Private Sub NoteLookOnNewSymbols(ByVal objM As Object, ByVal row As Integer, ByVal before As Integer, Optional ByVal upto As Integer = 0)
        Try

            Dim nsymbol As Integer
            ' When upto is 0, every symbol to the end of the row is checked.
            If upto <= 0 Then
                nsymbol = SmartStringToInt(objM.getnumberofsymbolsinline(row), 0)
            Else
                nsymbol = upto
            End If
            ' When before is already at or past nsymbol, the loop does nothing.
            For s As Integer = before + 1 To nsymbol
                Dim snotes As String = ""
                Try : snotes = Trim(objM.getsymbolproperty(row, s, "SymbolNotes") & "") : Catch ex As Exception : End Try
                If Len(snotes) > 0 Then
                    ' This symbol has a note in it - make it show
                    Try : objM.setsymbolproperty(row, s, "SymbolNoteDisplay", 1) : Catch : End Try
                    ApplyNoteOptions(objM, row, s)
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' =========================================================================================
    ''' The sheet date in the column given by a type of date - a standard kind of date or a named
    ''' non-standard type of date
    Public Function DateForTagTypeOnRow(ByVal datetype As String, ByVal r As Integer) As String
        ' Standard kinds map to their known columns, and other names to the spreadsheet column of
        ' that name. No column gives "".
        Dim col As Integer = ColumnForTagType(datetype)
        If col < 1 Then Return ""
        Return DateInCell(col, r)
    End Function

End Module

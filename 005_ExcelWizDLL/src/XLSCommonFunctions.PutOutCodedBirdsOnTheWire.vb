Imports Microsoft.Office.Interop.Excel

Partial Public Module XLSCommonFunctions
    ' Finish date variables
    ''' <summary>
    ''' Groups the sheet's rows by trimmed code and draws each code on its own chart line, numbered
    ''' in order of the code's first appearance. It adds start and end markers and one symbol per
    ''' dated row, then records an outcome for every code.
    ''' </summary>
    Sub PutOutCodedBirdsOnTheWire(objms As Object, Optional alternate As Boolean = False)
        Dim codedbirdname As List(Of String)
        Dim codedbirdrowlist As List(Of List(Of Integer))
        Dim value As String
        Dim tempstring As String
        Dim foundindex As Integer
        Dim cdbird As String
        Dim tdate As Date

        ' Assess given codes in the spreadsheet and code each bird
        ' according to the order that the codes are displayed in the
        ' user form

        ' Get the birds codes that are currently being used if we have
        ' not stored them already
        CurrentCodesGetSet(1)

        ' List of codes found
        codedbirdname = New List(Of String)
        ' Sets of rows for each code
        codedbirdrowlist = New List(Of List(Of Integer))

        ' Dictionaries to hold speeding up code searching
        Dim codedbirdnameindex As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        ' Put in some indexing to speed up lookups
        For RowNum As Integer = 1 To Lastrow
            ' Reset before the read so that a row whose code lookup throws counts as empty and is
            ' skipped.
            value = ""
            Try
                value = XLSCodeValueForRow(RowNum)
            Catch ex As Exception

            End Try

            tempstring = Trim(value & "")
            If Len(tempstring) < 1 Then
                ' Skip null codes
            Else
                ' Check if we have this one and get its index if we do
                If codedbirdnameindex.ContainsKey(tempstring) Then
                    foundindex = codedbirdnameindex(tempstring)
                Else
                    ' Add code
                    codedbirdname.Add(tempstring)
                    codedbirdrowlist.Add(New List(Of Integer))
                    ' Stored indexes are 1-based (the count after adding), so row lists are always
                    ' reached with index minus one.
                    foundindex = codedbirdname.Count
                    ' Update the index
                    codedbirdnameindex(tempstring) = foundindex
                End If

                ' Index this row
                codedbirdrowlist(foundindex - 1).Add(RowNum)
            End If
        Next RowNum
        ' Use codedbirdname as a key to getting the rows in codedbirdrowlist
        ' Now code some birds

        ' Only proceed if we need to insert some.
        If codedbirdname.Count < 1 Then Exit Sub

        Dim minuseddate As Date = Nothing
        Dim maxuseddate As Date = Nothing

        Dim datesfound As Boolean = False

        ' The overall date range is only gathered for the alternate layout. Otherwise datesfound
        ' stays False and no label positions are computed.
        If alternate Then
            For Each rowlist As List(Of Integer) In codedbirdrowlist
                For Each RowNum As Integer In rowlist
                    Getfields(RowNum, CurrentWS)
                    If SmarterIsDate(FinishDateV, objms) Then
                        tdate = CDate(FinishDateV)
                        If Not datesfound Then
                            minuseddate = tdate
                            maxuseddate = tdate
                            datesfound = True
                        Else
                            If tdate < minuseddate Then
                                minuseddate = tdate
                            End If
                            If tdate > maxuseddate Then
                                maxuseddate = tdate
                            End If
                        End If
                    End If
                Next
            Next
        End If

        ' Defaults to 1 so the later division never divides by zero when every date is the same.
        ' Example: dates 1 to 11 Jan give 10 days, and a row on 6 Jan sits at centre 0.5.
        Dim totaldays As Double = 1
        Dim tspan As TimeSpan
        If datesfound Then
            tspan = maxuseddate - minuseddate
            If tspan.TotalDays > 0 Then
                tspan = maxuseddate - minuseddate
                totaldays = tspan.TotalDays
            End If
        End If


        ' Set to display all codes with 20 columns, Links Off, 0.6 symbol size
        Try
            objms.use20columns()
        Catch ex As Exception

        End Try
        Try
            objms.SetShowLinks("Off")
        Catch ex As Exception

        End Try
        If Not alternate Then
            Try
                objms.SetGlobalSymbolSize(0.6)
            Catch ex As Exception

            End Try
        End If

        ' General clean up of all date rows
        Try
            ' Blanks the heading cell of every existing line first, so lines beyond the current
            ' code count do not keep old headings.
            For startline As Integer = 1 To SmartStringToInt(objms.getnumberoflines, 0)
                Try
                    objms.putcell(startline, 1, "")
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        End Try
        ' Cleared before the loop because every code, dated or not, records exactly one outcome
        ' below.
        CodedReportReset()
        ' Now put them out for each code into columns

        For codenumber As Integer = 1 To codedbirdname.Count
            cdbird = codedbirdname.Item(codenumber - 1)
            Dim symbolforthiscode As Integer = 0
            Refreshstatusform("Code " & codenumber & " - " & cdbird, objms)

            ' Check for a title override
            Dim cindex As Integer = GetCurrentCodeIndex(cdbird)
            Dim ascode As String = cdbird

            ' A code missing from the current code list keeps its raw text as heading and gets no
            ' row colour.
            If cindex >= 1 Then
                If Len(Trim(codedtitle(cindex) & "")) > 0 Then
                    ascode = Trim(codedtitle(cindex) & "")
                End If
            End If

            ' Write out column heading
            Try
                objms.putcell(codenumber, 1, ascode)
            Catch ex As Exception

            End Try

            ' Apply row colour
            If cindex >= 1 Then
                ApplyRowColour(objms, codenumber, codedcolor(cindex))
            End If

            ' Find the first and last dates
            Dim datefound As Boolean = False
            Dim firstDate As Date = Nothing
            Dim lastDate As Date = Nothing

            For Each RowNumV As Integer In codedbirdrowlist(codenumber - 1)
                Getfields(RowNumV, CurrentWS)
                If SmarterIsDate(FinishDateV, objms) Then
                    tdate = CDate(FinishDateV)
                    If Not datefound Then
                        firstDate = tdate
                        lastDate = tdate
                        datefound = True
                    Else
                        If tdate < firstDate Then
                            firstDate = tdate
                        End If
                        If tdate > lastDate Then
                            lastDate = tdate
                        End If
                    End If
                End If
            Next

            ' A code with no usable date keeps its heading but gets no markers, and is reported
            ' with zero symbols.
            If Not datefound Then
                ' Report that no good date information or date values were found on this row
                CodedReportRecord(cdbird, codedbirdrowlist(codenumber - 1).Count, codenumber, 0)
                Continue For
            End If


            ' Write start and end symbols
            Try
                ' The start and end markers are added before the row symbols, so the symbol count
                ' read later already includes them.
                objms.AddSymbol(codenumber, FormatTheDateString(objms, firstDate), 5, 3, 2, 0, 0, 0, 12, 0, "", "", "", "")
                objms.AddSymbol(codenumber, FormatTheDateString(objms, lastDate), 6, 0, 0, 0, 0, 0, 12, 0, "", "", "", "")
            Catch ex As Exception
                ' A failure here is only logged; the dated rows are still placed.
                Logerrormessage("E1", "PutOutCodedBirdsOnTheWire bar")
            End Try


            ' Build up sorted list of rows with dates
            ' Then sort this list before processing
            ' We now go by date order as before it was presented in row order but that does not always correlate with date.
            Dim fdatelist As List(Of Integer) = codedbirdrowlist(codenumber - 1)
            Dim rowswithdates As New List(Of KeyValuePair(Of Date, Integer))
            For Each ar As Integer In codedbirdrowlist(codenumber - 1)
                Getfields(ar, CurrentWS)
                If SmarterIsDate(FinishDateV, objms) Then
                    rowswithdates.Add(New KeyValuePair(Of Date, Integer)(CDate(FinishDateV), ar))
                End If
            Next
            ' List.Sort is not stable, so rows sharing a date may not keep their sheet order.
            rowswithdates.Sort(Function(a, b) a.Key.CompareTo(b.Key))
            Dim sortedrowlist As New List(Of Integer)
            For Each k As KeyValuePair(Of Date, Integer) In rowswithdates
                sortedrowlist.Add(k.Value)
            Next
            ' Assign the sorted list back to fdatelist
            fdatelist = sortedrowlist


            ' Place all birds on correct date line
            ' Now we must put in the rows in correct data order

            ' Initialise fastlabel index to prevent text labels overlapping for alternate
            Dim flabels(2, 2) As Double
            ' Holds the right edge of the last label in each of three text slots per level, as a
            ' fraction of the date span. Index 0 of the first dimension is unused because the
            ' level is only 1 or 2. The large negative start lets the first label always take slot
            ' 0.
            For i As Integer = 0 To 2
                For j As Integer = 0 To 2
                    flabels(i, j) = -1000000000
                Next
            Next
            Dim alternatecounter As Integer = 1

            Dim symbolcreaten As Integer = 0
            Dim symbolcreateg As Integer = 0
            Dim symbolcreates As Integer = 0

            ' Do we do tag auto saving
            Dim savenotestolib As Boolean = Getregistrysettinginteger("xlsstaggernotes", "0") = 1

            Dim flabelsv(2, 2) As Double
            For i As Integer = 0 To 2
                For j As Integer = 0 To 2
                    flabelsv(i, j) = -1000000000
                Next
            Next

            For Each RowNum As Integer In fdatelist
                Getfields(RowNum, CurrentWS)
                If SmarterIsDate(FinishDateV, objms) Then
                    Dim iLevel As Integer = 1
                    Dim txt1 As String = FinishTextLine1
                    Dim txt2 As String = ""
                    Dim txt3 As String = ""
                    If alternate Then
                        If datesfound Then
                            tspan = CDate(FinishDateV) - minuseddate
                            Dim centre As Double = tspan.TotalDays / totaldays

                            ' Calculate estimated text length in years
                            Dim textlength As Double = Len(FinishTextLine1 & "") * 0.011 / 2

                            Dim mindex As Integer = 0
                            Dim testvalue As Double = centre - textlength
                            ' The level flips between 1 and 2 on each dated row, so neighbouring
                            ' labels go on opposite sides.
                            iLevel = alternatecounter
                            ' Moves to the next slot while this label's left edge is within 0.004
                            ' of that slot's last right edge. The search stops at slot 2, so the
                            ' third slot is reused even when it still overlaps.
                            While mindex < 2 AndAlso testvalue <= flabels(iLevel, mindex) + 0.004
                                mindex += 1
                            End While
                            flabels(iLevel, mindex) = centre + textlength

                            ' Determine the text components for this bird/display
                            If iLevel = 2 Then
                                ' Joint label
                                txt1 = FinishTextLine1
                                ' On level 2 the text stays on the first line, and blank lines are
                                ' padded after it.
                                txt2 = If(mindex >= 1, " ", "")
                                txt3 = If(mindex >= 2, " ", "")
                            Else
                                Select Case mindex
                                    Case 0
                                        ' First pass sets the origin
                                        txt1 = FinishTextLine1
                                        txt2 = ""
                                        txt3 = ""
                                    Case 1
                                        ' On level 1 blank lines are placed above the text,
                                        ' pushing it to the second or third line.
                                        txt1 = " "
                                        txt2 = FinishTextLine1
                                        txt3 = ""
                                    Case Else
                                        txt1 = " "
                                        txt2 = " "
                                        txt3 = FinishTextLine1
                                End Select
                            End If

                            alternatecounter = If(alternatecounter = 1, 2, 1)
                        End If
                    Else
                        txt1 = FinishTextLine1
                        ' The cycle 0, 1, 2 gives successive symbols one, two and three text
                        ' lines.
                        txt2 = If(symbolcreateg >= 1, " ", "")
                        txt3 = If(symbolcreateg >= 2, " ", "")
                        ' Spread tag labels into groups of 3
                        symbolcreateg += 1
                        If symbolcreateg > 2 Then
                            symbolcreateg = 0
                        End If
                    End If
                    Dim symbolnumber As Integer
                    Dim tagstring As String
                    ' Read before adding, so the new symbol is addressed as this count plus one.
                    symbolnumber = SmartStringToInt(objms.getnumberofsymbolsinline(codenumber), 0)
                    tagstring = GetSymbolTagString(Trim(UniqueIDV & ""), "finish", "none", "none", "none", "none")
                    Try
                        Dim ilev As Integer = IconSymbolForRow(RowNum, iLevel)
                        objms.AddSymbol(codenumber, FormatTheDateString(objms, CDate(FinishDateV)), ilev, 1, 0, 0, 0, 0, 12, 0, txt1, txt2, txt3, tagstring)
                        TagSymbolDate(objms, codenumber, symbolnumber + 1, "Finish")
                        ' When the row's icon differs from the level symbol, the level's vertical
                        ' position and text position are copied onto it. This keeps the staggering
                        ' intact.
                        If ilev <> iLevel Then
                            Try
                                objms.setsymbolproperty(codenumber, symbolnumber + 1, "VerticalLevel", objms.GetToolboxSymbolProperty(iLevel, "VerticalLevel"))
                            Catch ex As Exception

                            End Try
                            Try
                                objms.setsymbolproperty(codenumber, symbolnumber + 1, "SymbolTextPosition", If(alternate AndAlso iLevel = 1, 3, 2))
                            Catch ex As Exception

                            End Try
                        End If
                        If Len(Trim(FinishNote & "")) > 0 Then
                            objms.setsymbolproperty(codenumber, symbolnumber + 1, "SymbolNotes", FinishNote)
                        End If
                        ' Applied to every symbol, including those without a note.
                        objms.setsymbolproperty(codenumber, symbolnumber + 1, "SymbolNoteDisplay", Getregistrysettinginteger("swimshownote", "0"))
                        ' If we have a saved inline note from the database apply it
                        ApplyNoteOptions(objms, codenumber, symbolnumber + 1)

                        ' If doing alternate and we have save symbols turned on and we have a note then...try to sort out vertical arrangement
                        If alternate Then
                            If savenotestolib Then
                                ' Was there something else there? Put the note above or below it depending on that
                                If Len(Trim(FinishNote & "")) > 0 Then
                                    Dim foffset As Integer
                                    Dim indexalternate As Integer = 0
                                    If datesfound Then
                                        tspan = CDate(FinishDateV) - minuseddate
                                        Dim centre As Double = tspan.TotalDays / totaldays

                                        ' Calculate estimated text length in years
                                        Dim textlength As Double = Len(Trim(FinishNote & "")) * 0.0075 / 2

                                        While indexalternate < 2 AndAlso centre - textlength <= flabelsv(iLevel, indexalternate) + 0.004
                                            indexalternate += 1
                                        End While
                                        flabelsv(iLevel, indexalternate) = centre + textlength
                                    Else
                                        If iLevel = 1 Then
                                            indexalternate = symbolcreaten Mod 2
                                            symbolcreaten += 1
                                        Else
                                            indexalternate = symbolcreates Mod 2
                                            symbolcreates += 1
                                        End If
                                    End If

                                    ' Slots 0 to 2 give offsets of -5, -9 and -13 on level 1, and
                                    ' 6, 10 and 14 on level 2, so notes on the two levels move in
                                    ' opposite directions.
                                    foffset = If(iLevel = 1, -5 - indexalternate * 4, 6 + indexalternate * 4)
                                    Try
                                        objms.setsymbolproperty(codenumber, symbolnumber + 1, "SymbolNoteYOffset", foffset)
                                    Catch ex As Exception

                                    End Try
                                End If
                            End If

                        End If


                        ' Counts only symbols whose whole setup ran without an exception. This is
                        ' the figure reported for the code.
                        symbolforthiscode += 1
                    Catch ex As Exception
                        Logerrormessage("E1", "PutOutCodedBirdsOnTheWire AddSymbol")
                    End Try

                End If
            Next
            ' Report that all bird dates were used on this row
            CodedReportRecord(cdbird, codedbirdrowlist(codenumber - 1).Count, codenumber, symbolforthiscode)
        Next
        ' Holds the number of codes, which is also the number of chart lines written.
        mCodedRowsUsed = codedbirdname.Count
        ' Refresh  the whole chart
        Try
            objms.refresh()
        Catch ex As Exception

        End Try

    End Sub
End Module

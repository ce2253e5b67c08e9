Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Security.Policy
Imports System.Data.Common
Imports System.Collections.Generic

Partial Public Module XLSCommonFunctions

    ' Lookup of header text -> standard MILES field name (see RefreshStandardFieldMap).

    ' True when the user canceled the creation.

    ' Coded-creation-report data collectors.

    ' BuildCodedCreationReport: builds the post-creation report text for coded charts.
    ' Verifies that the code field was chosen properly by showing, for each code found, how many
    ' tasks matched, which row the code was first found on, and how many items were actually added.
    Public Function BuildCodedCreationReport() As String
        Dim sb As New System.Text.StringBuilder
        Dim codehdr As String = ""
        Try
            codehdr = XLSCodeFieldName()
        Catch
        End Try
        ' Falls back to the column number when the header name cannot be read or is empty.
        If Len(codehdr) < 1 Then codehdr = "(column " & iGroupCode & ")"

        sb.AppendLine("CODED CHART CREATION REPORT")
        sb.AppendLine("Chart type:  " & Trim(If(ptemplatename, "")))
        sb.AppendLine("Code field:  " & codehdr)
        Dim statusdate As String = ChartStatusDateText()
        If Len(statusdate) > 0 Then sb.AppendLine("Schedule status date:  " & statusdate)
        sb.AppendLine(New String("-"c, 60))

        If mBuildCancelled Then
            sb.AppendLine("*** This import was canceled by the user. ***")
            sb.AppendLine("The detail below reflects only the tasks processed before cancellation.")
            sb.AppendLine("")
        End If

        Dim codedtaskcount As Integer = 0     ' tasks (rows) that carried a code value
        Dim datecodecount As Integer = 0      ' ...whose code value looked like a DATE
        Dim numbercodecount As Integer = 0    ' ...whose code value looked like a NUMBER
        Dim r As Integer
        For r = 1 To Lastrow
            Dim codevalue As Object = Nothing
            Try
                codevalue = XLSCodeValueForRow(r)
            Catch
            End Try
            ' A Nothing or blank code value is skipped, so failing or empty rows never count as
            ' coded.
            Dim codetext As String = Trim(If(CStr(codevalue), ""))
            If Len(codetext) < 1 Then Continue For
            codedtaskcount += 1
            ' A cell already typed as Date counts as a date even if its text would not parse.
            If TypeOf codevalue Is Date OrElse IsDate(codetext) Then
                datecodecount += 1
            ElseIf IsNumeric(codetext) Then
                numbercodecount += 1
            End If
        Next

        ''---- Didn't choose a code field -- say so plainly and offer guidance, then stop.
        If codedtaskcount = 0 Then
            ' With no coded values the report stops here, before the code table.
            sb.AppendLine("The code field is EMPTY -- no codes were found in it.")
            sb.AppendLine("Pick the field that holds your codes on the swim lane screen, then re-create the chart.")
            Return sb.ToString()
        End If

        ''---- Did the "code field" look like dates or numbers rather than your codes?
        Dim placeditems As Integer = 0
        Dim pi As Integer
        ' The four collector lists are read by the same index. They must be filled in step, and
        ' none may be Nothing when this runs.
        For pi = 0 To mCodedRptCodes.Count - 1
            placeditems += mCodedRptItems(pi)
        Next
        Dim typeadvice As String = ""
        ' Dates are tested before numbers, so each coded value counts toward at most one kind. A
        ' kind needs at least 80% of the coded tasks: with 10 coded tasks, 8 date-like values are
        ' enough.
        If datecodecount >= codedtaskcount * 0.8 Then
            typeadvice = "The code field looks like DATES (" & datecodecount & " of " & codedtaskcount & " values)."
        ElseIf numbercodecount >= codedtaskcount * 0.8 Then
            typeadvice = "The code field looks like NUMBERS (" & numbercodecount & " of " & codedtaskcount & " values)."
        End If
        ' The wrong-field warning ends the report only when no item was placed. If anything was
        ' placed, it shows as a note above the normal table.
        If Len(typeadvice) > 0 AndAlso placeditems < 1 Then
            sb.AppendLine(typeadvice)
            sb.AppendLine("That usually means the wrong field was picked for the code. Choose your code field and re-create the chart.")
            Return sb.ToString()
        End If
        If Len(typeadvice) > 0 Then
            sb.AppendLine("Note: " & typeadvice)
            sb.AppendLine("")
        End If

        sb.AppendLine("Codes found: " & mCodedRptCodes.Count & "   (from " & codedtaskcount & " coded tasks)")
        sb.AppendLine("")
        sb.AppendLine("Code                          Matches   Row   Items added")
        sb.AppendLine("----------------------------  -------   ---   -----------")
        Dim totalmatches As Integer = 0
        Dim totalitems As Integer = 0
        Dim i As Integer
        For i = 0 To mCodedRptCodes.Count - 1
            Dim codelabel As String = If(mCodedRptCodes(i), "")
            ' Codes are cut to 28 characters and padded to 30, which leaves at least two spaces
            ' before the Matches column. This matches the 28-dash header rule.
            If Len(codelabel) > PatternCountLine Then codelabel = Left(codelabel, PatternCountLine)
            Dim rowlabel As String = If(mCodedRptRow(i) >= 1, CStr(mCodedRptRow(i)), "-")
            sb.AppendLine(codelabel.PadRight(PatternCountBar) &
                CStr(mCodedRptMatches(i)).PadLeft(5) & "   " & rowlabel.PadLeft(3) & "   " & CStr(mCodedRptItems(i)).PadLeft(8))
            totalmatches += mCodedRptMatches(i)
            totalitems += mCodedRptItems(i)
        Next

        sb.AppendLine("")
        sb.AppendLine("Totals: " & totalmatches & " matched, " & totalitems & " items placed across " & mCodedRptCodes.Count & " code(s).")
        ' Items placed can be fewer than matches, but the check only reports it.
        If totalitems < totalmatches Then
            sb.AppendLine("Note: fewer items were placed than matched -- some tasks were skipped (e.g. no valid date to place).")
        End If
        Return sb.ToString()
    End Function

    ' ShowCodedCreationReport: the single exit point for the report window -- copies the report text
    ' to the clipboard, saves it to a text file and shows it.
    Public Sub ShowCodedCreationReport(reporttext As String)
        Try
            ' A clipboard failure is ignored so the file save and the report window still happen.
            My.Computer.Clipboard.SetText(reporttext)
        Catch ex As Exception
        End Try
        ''---- Also save the report to a text file and say where it is.
        Dim savedto As String = ""
        Try
            ' A fixed file name in Documents, overwritten on every report.
            savedto = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "milesexcelcreation.txt")
            File.WriteAllText(savedto, reporttext)
        Catch ex As Exception
            ' On a failed save the footer mentions only the clipboard.
            savedto = ""
        End Try
        XLSCardStyle.ShowReportCard("Chart Creation Report", reporttext, If(Len(savedto) > 0, "Saved to " & savedto & "   (also copied to the clipboard)", "Copied to the clipboard"), True, Nothing)
    End Sub

    Public Sub SelectUsedRangeIfNothingSelected()
        Try
            Dim objSheet As Object = CommonExcelObject.ActiveSheet
            Dim objSel As Object = CommonExcelObject.Selection
            ' AndAlso binds tighter than OrElse. So the used range is selected only when nothing
            ' is selected or a single cell is. A one-row or one-column block of several cells is
            ' kept.
            If objSel Is Nothing OrElse objSel.Columns.Count <= 1 AndAlso objSel.Rows.Count <= 1 Then
                objSheet.UsedRange.Select
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' BuildColumnSourceMap returns an array where index = spreadsheet column (1-20)
    ' and value = source spreadsheet column to read from. 0 = no source.
    Public Function BuildColumnSourceMap() As Integer()
        ' Indexes 0 to 20; index 0 is unused. Only left slots 1-5 and right slots 11-15 are filled
        ' here; the rest stay 0.
        Dim map(20) As Integer
        Try
            Dim fname As String
            fname = FixedUpText(Getregistrysetting("excolumnleft1", "name"))
            ' When the setting is the default "name", slot 1 stays 0.
            If fname <> "name" Then map(1) = FindSpreadsheetColumn(fname)
            map(2) = FindSpreadsheetColumn(Getregistrysetting("excolumnleft2", "none"))
            map(3) = FindSpreadsheetColumn(Getregistrysetting("excolumnleft3", "none"))
            map(4) = FindSpreadsheetColumn(Getregistrysetting("excolumnleft4", "none"))
            map(5) = FindSpreadsheetColumn(Getregistrysetting("excolumnleft5", "none"))
            map(11) = FindSpreadsheetColumn(Getregistrysetting("excolumnright1", "none"))
            map(12) = FindSpreadsheetColumn(Getregistrysetting("excolumnright2", "none"))
            map(13) = FindSpreadsheetColumn(Getregistrysetting("excolumnright3", "none"))
            map(14) = FindSpreadsheetColumn(Getregistrysetting("excolumnright4", "none"))
            map(15) = FindSpreadsheetColumn(Getregistrysetting("excolumnright5", "none"))
        Catch ex As Exception
            ' An exception partway returns the map with the remaining slots still 0.
            Logerrormessage("E1", "BuildColumnSourceMap")
        End Try
        Return map
    End Function

    ' BuildColumnSourceMapFromTags returns an array where index = spread sheet column (1-20)
    ' and value = source spreadsheet column to read from. 0 = no source
    ' it uses the column tags from miles
    Public Function BuildColumnSourceMapFromTags(ByVal objM) As Integer()
        Dim map(20) As Integer
        If objM Is Nothing Then Return map
        Try
            Dim i As Integer
            For i = 1 To 20
                Dim colpropval As String = ""
                Try
                    ' A failing column read counts as an empty tag, so the loop continues with the
                    ' next column.
                    colpropval = FixedUpText(If(CStr(objM.getcolumnproperty(i, "columntag")), ""))
                Catch ex As Exception
                End Try
                'Don't write data qualifier codes to spreadsheet.
                If Len(colpropval) < 1 OrElse colpropval = "none" OrElse colpropval = "leave" OrElse colpropval = "special" Then Continue For
                Dim sheetcol As Integer = 0
                Select Case colpropval
                    Case "name" : sheetcol = iTaskName
                    Case "uniqueid" : sheetcol = iUniqueID
                    Case "outlinelevel" : sheetcol = iOutlineLevel
                    Case "%complete", "percentcomplete" : sheetcol = iPercentComplete
                    Case "start" : sheetcol = iStartDate
                    Case "finish" : sheetcol = iFinishDate
                    Case "baselinestart" : sheetcol = iBaselineStart
                    Case "baselinefinish" : sheetcol = iBaselineFinish
                    Case "actualstart" : sheetcol = iActualStart
                    Case "actualfinish" : sheetcol = iActualFinish
                    Case "date1" : sheetcol = iDate1
                    Case "date2" : sheetcol = iDate2
                    Case "date3" : sheetcol = iDate3
                    Case "date4" : sheetcol = iDate4
                    Case "date5" : sheetcol = iDate5
                    ' Any other tag is looked up by header text on the sheet.
                    Case Else : sheetcol = FindSpreadsheetColumn(colpropval)
                End Select
                ' A standard field not located on the sheet (0) leaves the slot at 0.
                If sheetcol > 0 Then map(i) = sheetcol
            Next
        Catch ex As Exception
            Logerrormessage("E1", "BuildColumnSourceMapFromTags")
        End Try
        Return map
    End Function

    'FindSpreadsheetColumn returns the column index of the specified fieldname
    'it is required if letters change columns
    Public Function FindSpreadsheetColumn(fieldname As String) As Integer

        Dim retval As Integer = 0
        Dim fn As String = FixedUpText(fieldname)
        'If the field is "none" then return the 0
        If fn = "" Or fn = "none" Then
            retval = 0
        Else
            Dim inc As Integer
            ' We need to restart the checking each time this function is brought up.
            For inc = 1 To Lastcol
                If FixedUpText(GetFieldName(inc)) = fn Then
                    retval = inc
                    Exit For
                End If
            Next inc
        End If
        Return (retval)
    End Function

    ' Build a fast lookup: FixedUpText(header text) -> standard MILES field name,
    ' for the standard (template) fields currently located on this sheet.
    Public Sub RefreshStandardFieldMap()
        ' The map is rebuilt on each call, so headers from a previously located sheet do not
        ' linger. Lookups ignore case.
        mStdFieldByHeader = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        'Register each located standard field by its header text. Only add the first
        ' time a header is seen, so any "x-second column" duplicates located elsewhere
        ' never shadow the original.
        AddStdField(iUniqueID, "uniqueid")
        AddStdField(iOutlineLevel, "outlinelevel")
        AddStdField(iPercentComplete, "%complete")
        AddStdField(iStartDate, "start")
        AddStdField(iFinishDate, "finish")
        AddStdField(iTaskName, "name")
        AddStdField(iBaselineStart, "baselinestart")
        AddStdField(iBaselineFinish, "baselinefinish")
        AddStdField(iActualStart, "actualstart")
        AddStdField(iActualFinish, "actualfinish")
        AddStdField(iDate1, "date1")
        AddStdField(iDate2, "date2")
        AddStdField(iDate3, "date3")
        AddStdField(iDate4, "date4")
        AddStdField(iDate5, "date5")
    End Sub

    Private Sub AddStdField(colIndex As Integer, stdName As String)
        ' Fields not located on the sheet (index 0 or less) are not registered.
        If colIndex <= 0 Then Exit Sub
        Dim headerText As String = FixedUpText(GetFieldName(colIndex))
        If Len(headerText) > 0 AndAlso headerText <> "none" AndAlso
           Not mStdFieldByHeader.ContainsKey(headerText) Then
            mStdFieldByHeader(headerText) = stdName
        End If
    End Sub

    ' Translate a field name for registry/tag storage. Built-in (template) fields
    ' whose SpreadSheet header name differs from the MILES internal name are
    ' normalized to the standard MILES name, so real colnumberXX registry values
    ' match what miles reads. Special, user-defined and non-MILES data should
    ' keep their own header names.
    Public Function StandardTagForField(fieldName As String) As String
        Dim nm As String = Trim(If(fieldName, ""))
        Dim fixedname As String = FixedUpText(nm)
        ' Blank input returns the argument exactly as given, which may be Nothing or whitespace.
        If Len(fixedname) < 1 Then Return fieldName
        'Virtual/special values are not column headers; store as-is.
        If fixedname = "none" OrElse fixedname = "name" OrElse fixedname = "leave" OrElse fixedname = "special" Then
            Return fixedname
        End If
        ' If RefreshStandardFieldMap has not run yet, the normalized text is returned unchanged.
        If mStdFieldByHeader IsNot Nothing AndAlso mStdFieldByHeader.ContainsKey(fixedname) Then
            Return mStdFieldByHeader(fixedname)
        End If
        Return fixedname
    End Function

    ''' <summary>
    ''' Refreshes the XLS preview picture box with the current template, options, and symbol layouts.
    ''' </summary>
    Public Sub RefreshXLSPreview(pb As PictureBox)
        If pb Is Nothing Then Exit Sub
        Try
            My.Computer.Clipboard.Clear()
            'clear the clipboard first so an image already on it is not picked up
            objMilestonesTemp.SetInternetPublishingOptions(2, "0", 1, 1, 1, 1, "DDTest", 70, 2, 1, 1, 1, 1, 1, 1, 1)
            objMilestonesTemp.copybitmaptoclipboard(1)
            Dim clipImage As Image = My.Computer.Clipboard.GetImage()
            ' One retry when no image is on the clipboard yet. If it is still empty, the picture
            ' box keeps its previous image.
            If clipImage Is Nothing Then
                objMilestonesTemp.copybitmaptoclipboard(1)
                clipImage = My.Computer.Clipboard.GetImage()
            End If
            If clipImage IsNot Nothing Then
                pb.Image = clipImage
            End If
        Catch ex As Exception
            Logerrormessage("E1", "RefreshXLSPreview")
        End Try
    End Sub

    ' Counts the text lines (labels per milestone) the chart is actually using,
    ' read from the chart itself (chart-only columns may be hidden and the key
    ' date rows aren't populated yet, so we can't count from the form's
    ' column visibility).
    Private Function SymbolTextLinesInUse() As Integer
        Dim above As Integer = 0
        Dim below As Integer = 0
        ' An index of 1 or more means that label column was located on the sheet.
        For Each tc As Integer In New Integer() {iStartText1, iStartText2, iStartText3}
            If tc >= 1 Then above += 1
        Next
        For Each tc As Integer In New Integer() {iFinishText1, iFinishText2, iFinishText3}
            If tc >= 1 Then below += 1
        Next
        'Roadmap + text-only labels go in the symbol's description line which is outside the textrange
        If RoadmapTextOnly() Then
            above = Math.Min(above, 1)
            below = 0
        End If
        Dim tname As String = FixedUpText(If(ptemplatename, ""))
        ' These two templates place no label lines above the symbol.
        If tname = "presentationtimeline" OrElse tname = "birdsonthewire" Then above = 0
        ' Labels above and below stack on separate sides, so the taller side sets the lines
        ' needed.
        Return Math.Max(above, below)
    End Function

    ''' <summary>
    ''' Optimally fits symbols into the space of the timeline schedule.
    ''' </summary>
    Public Sub FitSymbolsToRows(objms)
        Try
            Dim rows As Integer = SmartStringToInt(CStr(objms.GetLinesPerPage()), 0)
            Dim heightin As Double = Smartstringtodouble(CStr(objms.getscheduleheight()))
            ' Without a line count or schedule height nothing is changed, which also avoids
            ' dividing by zero.
            If rows < 1 OrElse heightin <= 0 Then Exit Sub
            Dim rowheightin As Double = heightin / rows

            'shrink the label font so the bigger stacked lines still fit in the row
            Dim slines As Integer = SymbolTextLinesInUse()
            If slines > 0 Then
                'text lines will get spaced the same as the multiple lines per page to fill up the row
                Dim maxsymbolfit As Integer = CInt(Math.Floor(rowheightin * 72.0 / (1.2 * (slines + 1))))
                If maxsymbolfit < 5 Then maxsymbolfit = 5
                Dim cur As Integer = 0
                Try
                    cur = SmartStringToInt(CStr(objms.GetFontSize(2)), 0)
                Catch ex As Exception
                End Try
                ' The font is only ever reduced, never enlarged. It is left alone when the current
                ' size cannot be read (0).
                If cur > 0 AndAlso maxsymbolfit < cur Then
                    Try
                        objms.SetFontSize(2, maxsymbolfit)
                    Catch ex As Exception
                    End Try
                End If
            End If

            'shrink the symbols just enough so that they fit between each schedule row.
            Dim currentsymbolsize As Double = 0.0
            Try
                currentsymbolsize = Smartstringtodouble(CStr(objms.GetMiscProperty("SymbolSize")))
            Catch
            End Try
            ' An unreadable or zero symbol size is taken as 1.0, so only targets below 1.0 shrink
            ' the symbols.
            If currentsymbolsize <= 0 Then currentsymbolsize = 1.0
            ' Worked example: a 0.15 in row gives 0.5. The result is floored at 0.3 and applied
            ' only when smaller than the current symbol size.
            Dim targetsymbolsize As Double = rowheightin / 0.3
            If targetsymbolsize < 0.3 Then targetsymbolsize = 0.3
            If targetsymbolsize < currentsymbolsize Then
                Try
                    objms.SetGlobalSymbolSize(Math.Round(targetsymbolsize, 2))
                Catch
                End Try
            End If
            Logthis("fit to rows: " & rows & " rows, row " & Math.Round(rowheightin, 3) & " in, text lines " & slines & ", symbol fit " & Math.Round(targetsymbolsize, 2), "FitSymbolsToRows")
        Catch ex As Exception
            Logerrormessage("E1", "FitSymbolsToRows")
        End Try
    End Sub

End Module

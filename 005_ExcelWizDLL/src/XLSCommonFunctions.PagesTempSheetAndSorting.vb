' Builds and tears down a temporary worksheet holding the header row plus chosen rows of the
' current sheet, tunes page line count and font sizes on a schedule object, and sorts or restyles
' symbols row by row. BuildSelectedRangeTempSheet stores the source and temp sheets in shared
' fields and redirects CurrentWS and CurrentRange to the temp sheet. CleanupSelectedRangeTempSheet
' must follow to delete that sheet and point CurrentWS back at WorkingSheet(). The symbol routines
' share one rule: sorting is skipped on any row where a symbol reports a horizontal connection.
Partial Public Module XLSCommonFunctions

#Region "Pages"

    Public Sub SetLinesPerPageAndFont(ByVal linesPerPage As Integer)
        Try
            ' Counts below 3 fall back to 12 lines, so the division below always has a positive
            ' divisor.
            If linesPerPage < 3 Then linesPerPage = 12
            With objMilestonesTemp
                .setlinesperpage(linesPerPage)
                Dim ph As Double = SmartStringtoDouble(.getscheduleheight())
                Dim pw As Double = SmartStringtoDouble(.getpageheight())
                Dim fh2rh As Double = 0
                If linesPerPage > 0 Then
                    fh2rh = ph / linesPerPage
                End If
                ' The ratio of schedule height to lines picks the font size. Larger sizes apply
                ' only when the page height exceeds 9. Small ratios override downward in every
                ' case: height 6 over 12 lines gives 0.5, so size 10 if the page is tall enough,
                ' else 9. Height 1.5 over 12 lines gives 0.125, so size 6.
                Dim fs As Integer = 9
                If pw > 9 Then
                    If fh2rh > 0.28 Then fs = 10
                    If fh2rh > 0.7 Then fs = 12
                    If fh2rh > 0.99 Then fs = 14
                    If fh2rh > 2 Then fs = 16
                End If
                If fh2rh > 0 Then
                    If fh2rh < 0.2 Then fs = 8
                    If fh2rh < 0.16 Then fs = 7
                    If fh2rh < 0.13 Then fs = 6
                End If
                .setfontsize(1, fs)
                ' The second font is fixed at 6, and a failure here is ignored so the first font
                ' size still stands.
                Try
                    .setfontsize(2, 6)
                Catch ex As Exception
                End Try
            End With
        Catch ex As Exception
            Logerrormessage("E1", "SetLinesPerPageAndFont")
        End Try
    End Sub

#End Region

#Region "Build Temp Sheet with only Selected Range"

    Public Sub BuildSelectedRangeTempSheet()

        Try
            Dim wks As Object
            wks = CurrentWS

            ' The source sheet is kept so cleanup can reactivate it before deleting the temp
            ' sheet.
            mBuildSourceSheet = wks

            Dim curRng = wks.UsedRange

            Dim r1, c1, c2 As Integer
            r1 = curRng.Row
            c1 = curRng.Column
            c2 = c1 + curRng.Columns.Count - 1

            Dim wks2 = CommonExcelObject.Worksheets.Add
            mBuildTempSheet = wks2

            ' The first row of the used range (the header) always goes to row 1 of the new sheet.
            wks.Range(wks.Cells(r1, c1), wks.Cells(r1, c2)).Copy(wks2.Cells(1, 1))

            Dim bPartialCopy As Boolean = False
            If mBuildVisibleBlockCopy Then
                Try
                    Dim LastVisibleRow As Integer = r1 + curRng.Rows.Count - 1
                    If LastVisibleRow > r1 Then
                        ' A single-row used range copies only the header. If SpecialCells raises,
                        ' for example when no cells match, the catch falls back to the row-by-row
                        ' copy below.
                        wks.Range(wks.Cells(r1 + 1, c1), wks.Cells(LastVisibleRow, c2)).SpecialCells(12).Copy(wks2.Cells(2, 1))
                    End If
                    bPartialCopy = True
                Catch ex As Exception
                    bPartialCopy = False
                End Try
            End If

            If Not bPartialCopy Then
                ' Rows are copied in ascending order to consecutive target rows from 2 onward,
                ' skipping the header row. With selected {7,3,5} and header row 3, rows 5 and 7
                ' land in rows 2 and 3. Because this is a List, a duplicated row number is copied
                ' twice.
                Dim tmphashset = New List(Of Integer)(mBuildSelectedRows)
                tmphashset.Sort()
                Dim r2 = 2
                For Each r As Integer In tmphashset
                    If r <> r1 Then
                        wks.Range(wks.Cells(r, c1), wks.Cells(r, c2)).Copy(wks2.Cells(r2, 1))

                        r2 += 1
                    End If
                Next
            End If

            ' Later code reads CurrentWS and CurrentRange, so it now works on the temp sheet
            ' instead of the source.
            CurrentWS = wks2
            CurrentRange = RetrieveRange()
        Catch ex As Exception
            Logerrormessage("E1", "BuildSelectedRangeTempSheet")
            CleanupSelectedRangeTempSheet()
        End Try

    End Sub
    Public Sub CleanupSelectedRangeTempSheet()
        If mBuildTempSheet IsNot Nothing Then
            Try
                Try
                    ' Alerts are switched off so Delete does not stop on Excel's confirmation
                    ' prompt. Each step has its own Try so one failure does not block the rest.
                    CommonExcelObject.DisplayAlerts = False
                Catch ex As Exception
                End Try

                Try
                    If mBuildSourceSheet IsNot Nothing Then
                        mBuildSourceSheet.Activate()
                    End If
                Catch ex As Exception

                End Try
                Try
                    mBuildTempSheet.Delete()
                Catch ex As Exception
                End Try

                Try
                    CommonExcelObject.DisplayAlerts = True
                Catch ex As Exception
                End Try

            Catch ex As Exception
                Logerrormessage("E1", "CleanupSelectedRangeTempSheet")
            Finally
                ' The shared fields are reset and the current sheet and range restored even if
                ' deletion failed.
                mBuildTempSheet = Nothing
                mBuildSourceSheet = Nothing
                Try
                    CurrentWS = WorkingSheet()
                    CurrentRange = RetrieveRange()
                Catch ex As Exception
                End Try
            End Try
        End If
    End Sub

#End Region

#Region "Sorting Symbols"

    Public Sub SortRowSymbols(objms As Object, row As Integer)
        Try
            With objms
                .sortsymbols(row)
            End With
        Catch ex As Exception
            Logerrormessage("E1", "SortRowSymbols")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as any symbol from 1 to ns has a positive connection count or connector
    ''' type. A property that fails to read counts as no join.
    ''' </summary>
    Private Function RowHasJoinedSymbols(objms As Object, row As Integer, ns As Integer) As Boolean
        For j As Integer = 1 To ns
            Try
                With objms
                    Dim joinCount As Integer = SmartStringToInt(.getsymbolproperty(row, j, "HorizontalConnection"), 0)
                    If joinCount > 0 Then Return True
                End With
            Catch ex As Exception
            End Try
            Try
                With objms
                    Dim joinCount As Integer = SmartStringToInt(.getsymbolproperty(row, j, "HorizontalConnectorType"), 0)
                    If joinCount > 0 Then Return True
                End With
            Catch ex As Exception
            End Try
        Next
        Return False
    End Function

    Public Sub SortAllRowSymbols(objms As Object)
        Dim totalrows As Integer = 0
        Try
            ' The last used line is tried first; if it is missing or below 1, the line count is
            ' used instead.
            totalrows = SmartStringToInt(objms.GetLastUsedLine(), 0)
        Catch ex As Exception
        End Try
        If totalrows < 1 Then
            Try
                totalrows = SmartStringToInt(objms.getnumberoflines(), 0)
            Catch ex As Exception
            End Try
        End If
        For i As Integer = 1 To totalrows
            Dim rowcount As Integer
            Try
                rowcount = SmartStringToInt(objms.getnumberofsymbolsinline(i), 0)
                ' Rows with fewer than two symbols need no sorting, and rows with joined symbols
                ' are left unsorted.
                If rowcount > 1 Then
                    If Not RowHasJoinedSymbols(objms, i, rowcount) Then objms.sortsymbols(i)

                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    Public Sub ApplyNoteDisplayToRow(objms As Object, row As Integer)
        Try
            ' The setting defaults to "0" when absent and is applied to every symbol in the row.
            Dim tmpnotedisplay As Integer = Getregistrysettinginteger("swimshownote", "0")
            Dim rowcount As Integer
            rowcount = SmartStringToInt(objms.getnumberofsymbolsinline(row), 0)
            For i As Integer = 1 To rowcount
                Try

                    objms.setsymbolproperty(row, i, "SymbolNoteDisplay", tmpnotedisplay)
                Catch ex As Exception
                End Try
                ' Runs even when setting the display property failed for that symbol.
                ApplyNoteOptions(objms, row, i)
            Next
        Catch ex As Exception
            Logerrormessage("E1", "ApplyNoteDisplayToRow")
        End Try
    End Sub

#End Region

End Module

Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.Remoting.Lifetime
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.ApplicationServices

Imports VB = Microsoft.VisualBasic
Partial Public Module XLSCommonFunctions

    ''' <summary>
    ''' Example with gapDays = 0 and segments A (day 1 to 5), B (day 3 to 8), C (day 7 to 10). A
    ''' takes lane 0. B starts before day 5, so it opens lane 1. C starts after day 5 and reuses
    ''' lane 0. The function returns 2.
    ''' </summary>
    Private Function AssignRowLanes(segStart As List(Of Date), segFinish As List(Of Date),
                                    minimize As Boolean, gapDays As Double,
                                    laneOf() As Integer) As Integer
        ' lane-per-row packer for overflow segmented bars.  Given each segment's start
        ' and finish date (parallel lists, in chart order), it puts each segment on a
        ' "lane" - the row it will sit on, counted from 0.  Two segments that would
        ' overlap on the same lane get different lanes; segments that never overlap
        ' may share the same lane, so disjoint bars take fewer rows (gapDays = the
        ' allowed gap, in days, between two segments sharing a line).
        ' minimize = True -> compact lanes (first-fit interval partitioning: sort
        '                   left-anchored by start, reuse the first lane that ends
        '                   early enough).
        ' minimize = False -> give every segment its own lane.
        ' Writes the lane of segment i into laneOf(i) and returns the number of
        ' lanes used (so the caller knows how deep the rows go).
        Dim n As Integer
        ' segFinish must have the same count as segStart. laneOf must hold at least n entries,
        ' because it is written by index and never resized here.
        n = segStart.Count
        If n < 1 Then Return 0
        If Not minimize Then
            ' one lane each
            For i As Integer = 0 To n - 1
                laneOf(i) = i
            Next
            Return n
        End If
        ' minimize: sort the segments left-anchored by start date and put each one
        ' in the first lane that has finished by (start + gap) - greedy
        Dim Ord() As Integer, t As Integer
        ReDim Ord(n - 1)
        For i As Integer = 0 To n - 1 : Ord(i) = i : Next
        For i As Integer = 0 To n - 2
            Dim minIx As Integer = i
            For j As Integer = i + 1 To n - 1
                If segStart(Ord(j)) < segStart(Ord(minIx)) Then minIx = j
            Next
            If minIx <> i Then
                t = Ord(i) : Ord(i) = Ord(minIx) : Ord(minIx) = t
            End If
        Next
        ' finish date of the last segment in each lane currently in use
        Dim laneEnd As New List(Of Date)
        For Each s As Integer In Ord
            Dim chosen As Integer = -1
            For L As Integer = 0 To laneEnd.Count - 1
                ' The test is strictly later than the lane's finish plus gapDays. With gapDays =
                ' 0, a segment starting on the very day the lane ends opens a new lane. A negative
                ' gapDays lets segments overlap by that many days.
                If segStart(s) > laneEnd(L).AddDays(gapDays) Then
                    chosen = L
                    ' In start order, a segment that fits starts after the lane's finish, so its
                    ' own finish is the lane's new end.
                    laneEnd(L) = segFinish(s)    ' segments come in date order, so take this one over
                    Exit For
                End If
            Next
            If chosen < 0 Then
                laneEnd.Add(segFinish(s))    ' no free lane - open a new one (below everything)
                chosen = laneEnd.Count - 1
            End If
            laneOf(s) = chosen
        Next
        AssignRowLanes = laneEnd.Count
    End Function

    Sub PutOutCodedSymbolsAndBars(ByVal objms)
        ' ***************************************

        ' Puts out the symbols and bars of the obcjms chart onto the milestones sheet

        ' ***************************************
        Dim CurrentRow As Integer
        Dim xsymbology, xtoolboxrow, xmilestoneRow As Integer

        ' The toolbox row field is not required, because an unset column reads as 0 and is raised
        ' to toolbox row 1 below.
        If iSymbologyField < 1 OrElse iMilestonesRowField < 1 Then
            Call objms.DisplayMessageBox("Coded Symbols and Bars needs " & _
                                "the Symbology, Toolbox Row and Milestones Row fields set on the swim lane screen.")
            Exit Sub
        End If

        ' Usually do this before drawing a chart
        Try
            objms.use20columns()
        Catch ex As Exception

        End Try

        For CurrentRow = 1 To Lastrow

            Getfields(CurrentRow, CurrentWS)

            Refreshstatusform("Task " & CurrentRow & " - " & TaskNameV, objms)
            ' Checked once per task, before drawing. A cancel stops the remaining rows, but the
            ' chart is still refreshed after the loop.
            If XLSCodedFunctions.Checkforescapekey(objms) Then
                mBuildCancelled = True : Exit For
            End If
            If Not IsBlank(TaskNameV) Then
                xsymbology = ReadIntCell(CurrentRow, iSymbologyField)
                ' A blank or non-numeric symbology reads as 0 and skips the row. Values above 11
                ' are capped at 11.
                If xsymbology < 1 Then GoTo NextInputrow
                If xsymbology > 11 Then xsymbology = 11
                xtoolboxrow = ReadIntCell(CurrentRow, iToolboxRowField)
                If xtoolboxrow < 1 Then xtoolboxrow = 1
                xmilestoneRow = ReadIntCell(CurrentRow, iMilestonesRowField)
                If xmilestoneRow < 1 Then xmilestoneRow = 1
                ' The clamped values are stored in module fields before the row is drawn.
                CurrentCodedRownumber = xmilestoneRow
                CurrentCodedSymbologytype = xsymbology
                CurrentCodedToolboxrow = xtoolboxrow

                Try
                    XLSCodedFunctions.PutOutOneRow(objms, xmilestoneRow, xsymbology, xtoolboxrow, 1)
                Catch ex As Exception
                    ' A failure on one row is logged and the loop goes on with the next task.
                    Logerrormessage("E1", "PutOutCodedSymbolsAndBars")
                End Try
            End If

NextInputrow:
        Next

        Try
            objms.refresh()
        Catch ex As Exception

        End Try
    End Sub

    Private Function ReadIntCell(ByVal taskIndex As Integer, ByVal col As Integer) As Integer
        ' value of one field cell, read from the sheet the grid came in from - 0 when the
        ' column is unset (<1) or the cell holds no number
        If col < 1 Then Return 0
        Dim v As String = ""
        Try
            ' Task i is read from row i + 1 of CurrentRange, so its first row is never read as a
            ' task. Any read or conversion error leaves "", which gives 0.
            v = CurrentRange.Cells(taskIndex + 1, col).value
        Catch ex As Exception
        End Try
        Return SmartStringToInt(v, 0)
    End Function

    Friend Function ReadStrCell(ByVal taskIndex As Integer, ByVal col As Integer) As String
        ' same, as text - "" when the column is unset or blank
        If col < 1 Then Return ""
        Dim v As String = ""
        Try
            v = CurrentRange.Cells(taskIndex + 1, col).value
        Catch ex As Exception
        End Try
        ' An empty cell comes back as Nothing and is returned as "".
        If v Is Nothing Then Return ""
        Return v
    End Function

    Public Sub SetUpIconToolbox(ByVal objms As Object, Optional ByVal regkey As String = "xlsiconfield")
        ' icons in the chart, straight from a spreadsheet column - one Toolbox plain
        ' symbol per distinct value in the column, and a map (value -> symbol number) so
        ' the symbol can be drawn with the value's icon instead of a letter.
        ' the column is read from the registry setting regkey (xlsiconfield) - value can
        ' be "(none)", the column number (20) or the column letter (AS).  The symbols
        ' are numbered from 7 on, skipping XLSIconPercentSymbol.
        Dim col As Integer
        Dim icol As String
        ' Cleared first, so a "(none)" setting, an unknown column or a failure leaves no icon map
        ' from an earlier chart.
        mIconSymbolOf = Nothing
        mIconCol = 0
        icol = Trim(Getregistrysetting(regkey, "") & "")
        If Len(icol) < 1 OrElse LCase(icol) = "(none)" Then Exit Sub
        col = FindSpreadsheetColumn(icol)
        If col < 1 Then
            Logerrormessage("icon column not found: " & icol, "SetUpIconToolbox")
            Exit Sub
        End If
        Try
            ' Ordinal keys make "a" and "A" two different icons. Values are trimmed, here and in
            ' IconSymbolForRow, so the keys and lookups agree.
            Dim values As New System.Collections.Generic.Dictionary(Of String, Integer)(System.StringComparer.Ordinal)
            For i As Integer = 1 To Lastrow
                Dim v As String = Trim(ReadStrCell(i, col) & "")
                If Len(v) < 1 Then Continue For
                If values.ContainsKey(v) Then Continue For
                If values.Count >= XLSIconMaxSymbols Then
                    Logerrormessage("more than " & XLSIconMaxSymbols & " distinct icons; the rest keep the plain symbol", "SetUpIconToolbox")
                    Exit For
                End If
                ' Worked numbers: the first value gets 7; the 24th value gets 7 + 23 = 30; the
                ' 25th would land on 31 and is moved to 32. The 57th value ends at 64.
                Dim xsym As Integer = XLSIconFirstSymbol + values.Count
                If xsym >= XLSIconPercentSymbol Then xsym += 1   ' keep clear of the percent symbol
                ' The value is mapped before its toolbox properties are set, so a symbol whose
                ' setup fails (E2) is still used for that value.
                values(v) = xsym
                Try
                    With objms
                        .SetToolboxSymbolProperty(xsym, "Type", PatternCountLine)
                        .SetToolboxSymbolProperty(xsym, "DatePosition", 13)
                        .SetToolboxSymbolProperty(xsym, "DateBack", "Transparent")
                        .SetToolboxSymbolProperty(xsym, "TextBack", "Transparent")
                        .SetToolboxSymbolProperty(xsym, "Usage", "Normal")
                        ' the icon text as the symbol's letter mark
                        .SetToolboxSymbolProperty(xsym, "LetterMark", IconMarkText(v))
                        ' alternate the text position (2 / 3) from one icon to the next
                        .SetToolboxSymbolProperty(xsym, "TextPosition", If(values.Count Mod 2 = 1, 2, 3))
                    End With
                    Try
                        ' write the icon to a log, so a missing icon can be traced:
                        ' sent to the device (its code points, in hex) vs the cell (the source)
                        objms.AddDebugLogEntry("icon column: toolbox symbol " & xsym & " = " & IconCodePoints(IconMarkText(v)) & " (" & IconMarkText(v).Length & " UTF-16 unit(s) sent; cell " & IconCodePoints(v) & ")")
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                    Logerrormessage("E2 symbol " & xsym, "SetUpIconToolbox")
                End Try
            Next
            ' The map is published only when at least one non-blank value was found. An empty
            ' column, or an exception partway through, leaves no icons, and rows draw their
            ' fallback symbol.
            If values.Count > 0 Then
                mIconSymbolOf = values
                mIconCol = col
            End If
        Catch ex As Exception
            Logerrormessage("E1", "SetUpIconToolbox")
        End Try
    End Sub

    Public Function IconSymbolForRow(ByVal taskIndex As Integer, ByVal fallback As Integer) As Integer
        ' the symbol to draw row taskIndex with: the icon symbol for the cell's value when
        ' the icon field is set, else the fallback (normally the coded / learned symbol)
        If mIconSymbolOf Is Nothing OrElse mIconCol < 1 Then Return fallback
        Dim v As String = Trim(ReadStrCell(taskIndex, mIconCol) & "")
        Dim xs As Integer
        If Len(v) > 0 AndAlso mIconSymbolOf.TryGetValue(v, xs) Then Return xs
        Return fallback
    End Function

    Private Function IconMarkText(ByVal icon As String) As String
        ' the variation selectors (VS16 / VS15) are stripped first; then one whole flag
        ' is kept for two regional indicators, else the first character (one or two
        ' UTF-16 units).  A single-unit symbol from U+2000 on gets a VS16 so that it
        ' presents in colour rather than as text.
        Dim s As String = If(icon, "").Replace(ChrW(65039), "").Replace(ChrW(65038), "")
        If s.Length < 1 Then Return s
        Dim one As Integer = If(Char.IsSurrogatePair(s, 0), 2, 1)
        If one = 2 AndAlso s.Length >= 4 AndAlso Char.IsSurrogatePair(s, 2) _
           AndAlso IsRegionalIndicator(s, 0) AndAlso IsRegionalIndicator(s, 2) Then
            s = s.Substring(0, 4)   ' a flag (regional indicator pair)
        Else
            ' Only the first character is kept, so multi-character sequences (joined emoji,
            ' skin-tone modifiers) reduce to their first code point.
            s = s.Substring(0, one)
        End If
        ' 8192 is U+2000. For example, a lone star gets U+FE0F appended, while a letter or digit
        ' is left as it is.
        If s.Length = 1 AndAlso AscW(s) >= 8192 Then s = s & ChrW(65039)  ' a single-unit symbol needs the VS16
        IconMarkText = s
    End Function

    Private Function IsRegionalIndicator(ByVal s As String, ByVal i As Integer) As Boolean
        ' U+1F1E6-U+1F1FF - a pair of these makes a flag emoji
        Try
            Dim cp As Integer = Char.ConvertToUtf32(s, i)
            ' 127462 to 127487 is U+1F1E6 to U+1F1FF. A lone surrogate makes ConvertToUtf32 throw,
            ' which counts as not an indicator.
            Return cp >= 127462 AndAlso cp <= 127487
        Catch
            Return False
        End Try
    End Function

    Public Function IconSymbolForCurrentTask(ByVal fallback As Integer) As Integer
        Return IconSymbolForRow(mIconTaskIndex, fallback)
    End Function

    Public Function IconFieldInUse() As String
        ' the name of the spreadsheet column that feeds the icons (empty string if
        ' there are no icons)
        If mIconSymbolOf Is Nothing OrElse mIconCol < 1 Then Return ""
        Try
            Return Trim(GetFieldName(mIconCol) & "")
        Catch
            Return ""
        End Try
    End Function

    Public Function IconFieldFromChartTag(ByVal objms) As String
        ' the spreadsheet source of the icons as written into the chart - the map
        ' tag "iconfield=<column>" gets saved with the chart, and is the one used
        ' for a refresh
        Dim t, toks() As String
        Try
            t = CStr(objms.getexpandedscheduletag()) & ""
            toks = Split(t, ",")
            For Each tok As String In toks
                tok = Trim(tok & "")
                ' The prefix test is case-insensitive. The tag list is split on commas, so the
                ' column text ends at the next comma. "iconfield=" with nothing after it gives "",
                ' the same as no tag.
                If LCase(Left(tok, Len(XLSIconTagPrefix))) = XLSIconTagPrefix Then
                    Return Trim(Mid(tok, Len(XLSIconTagPrefix) + 1))
                End If
            Next
        Catch
        End Try
        Return ""
    End Function

    Public Sub PrepareIconsForRefresh(ByVal objms)
        Dim f As String = IconFieldFromChartTag(objms)
        If Len(f) < 1 Then
            ' chart has no icon field - drop the icon map
            mIconSymbolOf = Nothing : mIconCol = 0
            Exit Sub
        End If
        ' This overwrites the user's xlsiconfield setting, so after a refresh the registry holds
        ' the chart's column.
        Call Saveregistrysetting("xlsiconfield", f)  ' seed the registry from the chart - the rest of the code reads the registry
        SetUpIconToolbox(objms, "xlsiconfield")        ' make the icon toolbox symbols into icons
        Logthis("refresh: icon toolbox rebuilt for column " & f, "PrepareIconsForRefresh")
    End Sub

    Public Function IconTemplate(ByVal templatekey As String) As Boolean
        ' the milestone screen templates that put icons out - anything else must not
        ' draw icons.  NB FixedUpText takes a ByRef String, so pass a local
        Dim pn As String
        Dim t As String = If(templatekey, "")
        pn = FixedUpText(t)
        Select Case pn
            Case "finishdates", "finishdatesrolledup", _
                 "presentationtimeline", "birdsonthewire", "finishdatesscattered"
                Return True
        End Select
        Return False
    End Function

    Public Function IconSymbology(ByVal symbologyKey As String) As Boolean
        ' the coded milestone symbologies that lay icons - anything else must not
        ' draw icons.  NB FixedUpText takes a ByRef String, so pass a local
        Dim sk As String
        Dim t As String = If(symbologyKey, "")
        sk = FixedUpText(t)
        Select Case sk
            Case "milestones-finishandbaseline", "milestones-finishdatesrolledup", _
                 "milestones-finishdatesscattered", "summary-presentationtimeline"
                Return True
        End Select
        Return False
    End Function

    Private Function IconCodePoints(ByVal s As String) As String
        Dim l As New List(Of String)
        Dim i As Integer = 0
        Do While i < s.Length
            Try
                ' Padded to at least four hex digits, for example U+0041 or U+1F600.
                l.Add("U+" & VB.Hex(Char.ConvertToUtf32(s, i)).PadLeft(4, "0"c))
                i += If(Char.IsSurrogatePair(s, i), 2, 1)
            Catch
                ' A lone surrogate cannot be converted, so its single UTF-16 unit is listed with a
                ' trailing "?" and the scan moves on one unit.
                l.Add("U+" & VB.Hex(AscW(s.Chars(i))).PadLeft(4, "0"c) & "?")
                i += 1
            End Try
        Loop
        Return String.Join(" ", l.ToArray())
    End Function

    Public Sub ClearOutSymbols(ByVal objMilestonesTemp As Object, Optional ByVal clearCells As Boolean = False)
        'ClearOutSymbols - deletes all the symbols on the master page.
        ' Used for a new chart, a new datafeed, etc.

        Dim CurrentRow As Integer ' Which symbol are we looking at?
        Dim NumberOfSymbols As Integer ' How many symbols can there be?
        Dim NumberOfSymbolsInThisLine As Integer ' How many symbols are there currently actually in this line.
        Dim CurrentSymbolInThisLine As Integer ' Loop variable for going through the symbols in this line
        Dim CurrentCell As Integer ' loop counter for clearing out text/dates

        With objMilestonesTemp
            .use20columns()
            NumberOfSymbols = .getnumberoflines

            If NumberOfSymbols > 0 Then

                For CurrentRow = 1 To NumberOfSymbols ' For every row in the spreadsheet / every circle on the screen

                    Try
                        ' A failed page switch is ignored and the line is still cleared.
                        .setcurrentpage(.GetPageOfTaskLine(CurrentRow))
                    Catch ex As Exception

                    End Try

                    .setoutlinelevel(CurrentRow, 1) ' just in case we had a milesatone line with more than one symbol (unlikely)
                    NumberOfSymbolsInThisLine = .getnumberofsymbolsinline(CurrentRow)


                    If NumberOfSymbolsInThisLine > 0 Then
                        ' First - if the symbol is "stacked" try to delete all the symbols in one command.
                        ' If symbols are left, delete them one at a time.
                        Dim stacked As Boolean = False
                        Try
                            .deletesymbol(CurrentRow, -1)
                            ' The bulk delete counts only when the line then reads zero symbols.
                            ' Otherwise the one-by-one pass runs, using the count read before the
                            ' bulk delete.
                            stacked = (SmartStringToInt(.getnumberofsymbolsinline(CurrentRow), 0) = 0)
                        Catch
                        End Try

                        If Not stacked Then
                            ' Deleting from the last index down keeps the lower indexes valid
                            ' while symbols are removed.
                            For CurrentSymbolInThisLine = NumberOfSymbolsInThisLine To 1 Step -1
                                Try
                                    .deletesymbol(CurrentRow, CurrentSymbolInThisLine)
                                Catch
                                End Try
                            Next
                        End If
                    End If


                    If clearCells Then
                        '****************************************************
                        ' Also need to clear out all free text fields
                        ' so they display as blank.
                        '****************************************************
                        For CurrentCell = 1 To 20
                            Try
                                ' 20 cells, matching the 20-column layout set by use20columns
                                ' above.
                                .putcell(CurrentRow, CurrentCell, "")
                            Catch
                            End Try
                        Next
                    End If

                Next
            End If
        End With

        Try
            objMilestonesTemp.setcurrentpage(1)
        Catch
        End Try

        ' Unlike the calls above, a failure here reaches the caller.
        objMilestonesTemp.refresh()
    End Sub


    Private Function CodedBuildWritesCells() As Boolean
        ' False for the coded templates, whose symbols and bars are put out CODED -
        ' the grid's cells are only read there and never written or reset - and
        ' during a refresh; True for every other template.
        If bRefreshInProgress Then Return False   ' a refresh writes no cells
        ' Compared trimmed and in lower case, so the template name's case does not matter.
        Select Case LCase(Trim(ptemplatename & ""))
            Case "codedsymbolsandbars", "codedsymbolsandbars2"
                Return False
            Case Else
                Return True
        End Select
    End Function

    Function GetCurrentCodeIndex(ByVal CodeString As String) As Integer
        ' Case-insensitive, and the first of codes 1 to PatternCountBar that matches wins. Returns
        ' 0 when none match.
        For CurrentCodeIndex As Integer = 1 To PatternCountBar

            If LCase(CodeString) = LCase(XLSCodedFunctions.codedcode(CurrentCodeIndex)) Then
                GetCurrentCodeIndex = CurrentCodeIndex
                Exit Function
            End If
        Next
        GetCurrentCodeIndex = 0

    End Function

End Module

' Holds the shared state and chart helpers for coded summary builds, driving a milestones chart
' object through late-bound calls, which Option Strict Off permits. Public counters and report
' strings record what a build scanned, placed, skipped or dropped, while private arrays indexed by
' section and row hold each task's dates, symbol text and notes. CodedRowShade tints a row unless
' CustomCodedKeepsTemplateLook reports a custom coded template that keeps its own design. In that
' same case, CustomCodedClearSymbols empties every symbol and CustomCodedTrimRows deletes rows
' left without symbols.
Option Strict Off
Option Explicit On
Partial Public Module MPCCodedSummary
    Public mCSBScanned As Integer, mCSBPlaced As Integer
    Public mCSBNonNumericSym As Integer, mCSBStatusIgnored As Integer
    Public mCSBMinRow As Integer, mCSBMaxRow As Integer
    Public mStdAdded As Integer, mStdSkipped As Integer, mStdNullSymbols As Integer
    Public mStdOutlineDropped As Integer, mStdOutlineLimit As Integer
    Public mStdSummaryRows As Integer, mStdBlankRows As Integer, mStdRowsPlaced As Integer
    Public mRagUnmatchedStatus As Integer
    Public mSuccOver5 As Integer, mSuccDropped As Integer
    Public mSuccFirstNames As String = ""
    Public mCreationReportText As String = ""
    Public mStdSourceFile As String = ""

    Public mCodedStatusSymbols As Boolean = False

    Public numberofcodedcodes As Integer
    Public mCodedStatusBars As Boolean = False
    Public mCodedOutlineDropped As Integer, mCodedOutlineLimit As Integer
    Public mLastBuildWasCoded As Boolean = False

    Private Fullcodetext As String, CodeText As String, CodeLen As Integer, NMilestonexx As Integer, SymbolNumber As Integer, UID As String, TaskTitle As String, Mdate As String, Nmilestones As Integer, Afinish As String, Bfinish As String
    Private ReadOnly Nmiles As Integer
    Private mFinishDateLevels As List(Of Integer)
    ''' <summary>
    ''' Index 21 gives 22 slots, the same size as the third dimension of ColumnData.
    ''' </summary>
    Private ReadOnly ColumnTypes(21) As String
    Private SymText As String, SymbolColor As Integer
    Private Listmax As Integer
    Private Tag As String
    Private ReadOnly Milestonesrow As Integer
    Private ReadOnly Toolbox_Row As Integer
    Private ReadOnly Tasknamecodelist(500) As String
    Private ReadOnly Tasknamecolor(205) As System.Drawing.Color

    ''' <summary>
    ''' Arrays sized with Maxsections have 501 elements, indexes 0 to 500. ColumnData alone holds
    ''' 501 × 501 × 22 = 5,522,022 string slots.
    ''' </summary>
    Private ReadOnly Maxsections As Integer = 500
    Private ReadOnly CodedTypes(Maxsections) As String
    Private ReadOnly Sectioncolors(Maxsections) As Color
    Private ReadOnly Sectiontitles(Maxsections) As String
    Private ReadOnly SectionMilestonesRow(Maxsections) As Integer
    Private ReadOnly SectionMilestonestoolboxRow(Maxsections) As Integer
    Private ReadOnly Sectionsymbology(Maxsections) As String
    Private ReadOnly ColumnData(Maxsections, 500, 21) As String
    Private Width, Percentcomplete As Double
    Private ReadOnly CodedStatusRow(Maxsections, 500) As Integer
    Private CodedStatusNextOut As Integer
    Private CodedStatusFactor As Integer
    Private Projtask, Symboltype As Integer
    Private ReadOnly Durations(Maxsections, 500) As Integer
    Private ReadOnly Dayscomplete(Maxsections, 500) As Double
    Private ReadOnly Rowstartdates(Maxsections) As String
    Private ReadOnly Rowearliestfinishdates(Maxsections) As String
    Private ReadOnly Rowfinishdates(Maxsections) As String
    Private ReadOnly Finishdates(Maxsections, 500) As String
    Private ReadOnly FinishIconSym(Maxsections, 500) As Integer
    Private ReadOnly Startdates(Maxsections, 500) As String
    Private ReadOnly Baselinefinishdates(Maxsections, 500) As String
    Private ReadOnly Baselinestartdates(Maxsections, 500) As String
    Private ReadOnly Rowbaselinestartdates(Maxsections) As String
    Private ReadOnly Percentcompletes(Maxsections, 500) As Double
    Private ReadOnly Actualfinishdates(Maxsections, 500) As String
    Private ReadOnly Uniqueids(Maxsections, 500) As String
    Private ReadOnly Rowbaselinefinishdates(Maxsections) As String
    Private ReadOnly FinishSymbolText1(Maxsections, 500) As String, FinishSymbolText2(Maxsections, 500) As String, FinishSymbolText3(Maxsections, 500) As String
    Private y As Integer
    Private ReadOnly StartSymbolText1(Maxsections, 500) As String, StartSymbolText2(Maxsections, 500) As String, StartSymbolText3(Maxsections, 500) As String
    Private finishtext1 As String, finishtext2 As String, finishtext3 As String, finishnote As String
    Private starttext1 As String, starttext2 As String, starttext3 As String, startnote As String
    Private ReadOnly StartSymbolNote(Maxsections, 500) As String
    Private ReadOnly FinishSymbolNote(Maxsections, 500) As String
    Private ReadOnly SymbolText(Maxsections, 500) As String, SymbolNote2(Maxsections, 500) As String
    Private ReadOnly Numberofmilestones(Maxsections) As Integer

    ''' <summary>
    ''' The leading ChrW(1) control character keeps this prefix from matching ordinary typed text.
    ''' </summary>
    Private ReadOnly CodedSymbolsLanePrefix As String = ChrW(1) & "code"

    ' Shade TaskNames, Start, Finish cells on the given row with the given RGB color.
    ' No-ops when the active template keeps its own look.
    Public Sub CodedRowShade(ByVal ObjMilestones As Object, ByVal row As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer)
        ' A kept template look wins over any shading request, so the chart's own colors stay
        ' unchanged.
        If CustomCodedKeepsTemplateLook() Then Exit Sub
        ' The three calls share one Try, so a failure on one column skips the columns after it and
        ' logs only the row number. RGB packs the color as r + g×256 + b×65536, so RGB(255, 0, 0)
        ' is 255.
        Try
            ObjMilestones.settasklineshade(row, 0, RGB(r, g, b))
            ObjMilestones.settasklineshade(row, 1, RGB(r, g, b))
            ObjMilestones.settasklineshade(row, 2, RGB(r, g, b))
        Catch ex As Exception
            Logerrormessage("E1 row " & row, "CodedRowShade")
        End Try
    End Sub

    ' Custom template whose symbology already matches the coded codes, but which
    ' keeps its own visual design. When true, the coded-build routines leave the
    ' template's look untouched.
    Public Function CustomCodedKeepsTemplateLook() As Boolean
        ' Appending "" turns a Nothing value into an empty string before Trim and LCase, and
        ' lowercasing makes the match case-insensitive.
        If LCase(Trim(MPCWizMain.WhichMain & "")) <> "customtemplate" Then Return False
        ' The comparisons below use exact lowercase names, so k must come out of FixedUpText in
        ' that form to match.
        Dim k As String = FixedUpText(MPCWizMain.ptemplatename & "")
        ' These three names would otherwise pass the "coded" prefix test below, so they are ruled
        ' out first. For example, "codedoutlined" returns False here, not True.
        If k = "codedsymbolsandbars" OrElse k = "codedsymbolsandbars2" OrElse k = "codedoutlined" Then Return False
        If k.StartsWith("coded") OrElse k = "dynamicrollup" Then Return True
        If k = "finishdatesscattered" OrElse k = "milestones-finishdatesscattered" OrElse k = "statuscodedfinishdatesscattered" Then Return True
        Return False
    End Function

    Public Sub CustomCodedClearSymbols(ByVal ObjMilestones As Object)
        If Not CustomCodedKeepsTemplateLook() Then Exit Sub
        Try
            ' If the line count parses as 0, the loop body never runs and only the log line is
            ' written.
            Dim lastusedline As Integer = SmartStringToInt(CStr(ObjMilestones.GetLastUsedLine), 0)
            Dim linex As Integer, numsymbols As Integer, xxx As Integer
            For linex = 1 To lastusedline
                numsymbols = SmartStringToInt(CStr(ObjMilestones.getnumberofsymbolsinline(linex)), 0)
                ' Symbols are deleted from the highest index down, so a deletion can only affect
                ' indexes that were already visited.
                For xxx = numsymbols To 1 Step -1
                    ' A symbol that fails to delete is skipped, so the rest of the line and the
                    ' later lines are still cleared.
                    Try
                        ObjMilestones.deletesymbol(linex, xxx)
                    Catch ex As Exception

                    End Try
                Next
            Next
            Logthis("symbols cleared from " & lastusedline & " template rows", "CustomCodedClearSymbols", ObjMilestones)
        Catch ex As Exception
            logerrormessage("E1", "CustomCodedClearSymbols")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every template row that has no symbols, then shrinks the page to fit the rows that
    ''' are left. It runs only when the template keeps its own look.
    ''' </summary>
    Public Sub CustomCodedTrimRows(ByVal ObjMilestones As Object)
        If Not CustomCodedKeepsTemplateLook() Then Exit Sub
        Try
            Dim lastusedline As Integer = SmartStringToInt(CStr(ObjMilestones.GetLastUsedLine), 0)
            Dim linex As Integer, numsymbols As Integer, newlastused As Integer, linesperpage As Integer, deleted As Integer = 0
            ' Walking from the bottom up means a deleted line cannot renumber the lines still
            ' waiting to be checked above it.
            For linex = lastusedline To 1 Step -1
                numsymbols = SmartStringToInt(CStr(ObjMilestones.getnumberofsymbolsinline(linex)), 0)
                If numsymbols <= 0 Then
                    ' With the summary bar option set to 1, an empty outline-level-1 row is kept.
                    ' If the level cannot be read, lvl stays 0 and the row is deleted.
                    If MPCWizMain.iAddCodedGanttChartSummaryBar = 1 Then
                        'keep outline level 1 rows
                        Dim lvl As Integer = 0
                        Try
                            lvl = SmartStringToInt(CStr(ObjMilestones.getoutlinelevel(linex)), 0)
                        Catch ex As Exception

                        End Try
                        If lvl = 1 Then Continue For
                    End If
                    Try
                        ObjMilestones.deletetaskline(linex)
                        deleted += 1
                    Catch ex As Exception

                    End Try
                End If
            Next
            ' The last used line is read again because the deletions have changed it.
            newlastused = SmartStringToInt(CStr(ObjMilestones.GetLastUsedLine), 0)
            linesperpage = SmartStringToInt(CStr(ObjMilestones.getlinesperpage), 0)
            ' Lines per page only shrinks and never grows. With 12 rows left and 40 per page, both
            ' the chart and MPCWizMain.LinesPerPage become 12. With 0 rows left, or 50 rows
            ' against 40 per page, both stay as they are.
            If newlastused > 0 AndAlso newlastused < linesperpage Then
                ObjMilestones.setlinesperpage(newlastused)
                MPCWizMain.LinesPerPage = newlastused
            End If
            ' The log shows the old lines-per-page value, with "-> n" when it was reduced and
            ' "kept" otherwise.
            Logthis("blank rows removed: " & deleted & ", rows left: " & newlastused & ", lines per page " & linesperpage & If(newlastused > 0 AndAlso newlastused < linesperpage, " -> " & newlastused, " kept"), "CustomCodedTrimRows", ObjMilestones)
        Catch ex As Exception
            logerrormessage("E1", "CustomCodedTrimRows")
        End Try
    End Sub

End Module

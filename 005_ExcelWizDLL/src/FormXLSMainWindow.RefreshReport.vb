' Compares a milestones chart before and after a refresh from an Excel spreadsheet and renders the
' differences as a plain-text report. BuildExcelRefreshReport expects two dictionaries produced by
' SnapshotChartSymbols, keyed by uniqueID and label, and diffs them field by field. It uses
' TagUid, TagField and RecordExcelChange to group changes under each uniqueID.
' BuildUntaggedMilestonesSection separately lists symbols whose tag is too short to snapshot and
' returns their count through a ByRef argument. All chart access is late-bound, and failures on
' single properties are swallowed so that one bad symbol does not abort a scan.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Office.Core

Imports System.Drawing.Imaging
Imports System.Drawing.Printing

Imports Microsoft.Office.Interop.Excel


Partial Public Class FormXLSMainWindow
    Inherits System.Windows.Forms.Form

    Private Function SnapshotChartSymbols(objms As Object) As Dictionary(Of String, String())
        ' Snapshot every tagged chart symbol as key (the tag's uniqueID and label)
        ' -> { formatted date, text lines 1-3, note, percent }, in sheet order.
        ' Read-only.
        Dim result As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)
        ' Any failure outside the per-property Try blocks is logged, and the entries gathered so
        ' far are returned, so a caller can get a partial snapshot instead of an exception.
        Try
            Dim objChart = objms
            ' A count that fails to parse falls back to 0, so the loop below runs zero times.
            Dim nLines As Integer = SmartStringToInt(objChart.getnumberoflines, 0)
            For iRow As Integer = 1 To nLines
                Dim nSym As Integer = SmartStringToInt(objChart.getnumberofsymbolsinline(iRow), 0)
                For iSym As Integer = 1 To nSym
                    Dim tag As String = ""
                    Try
                        tag = (objChart.getsymbolproperty(iRow, iSym, "SymbolTag"))
                    Catch
                    End Try
                    ' Tags shorter than three characters after trimming count as untagged and
                    ' leave no entry in the snapshot.
                    If Len(Trim(tag)) < 3 Then Continue For
                    ' Status symbols are skipped (not snapshotted).
                    Try
                        ' If the type or usage lookup throws, the symbol is not treated as status
                        ' and is still snapshotted.
                        Dim st As Integer = SmartStringToInt(objChart.getsymbolproperty(iRow, iSym, "SymbolType"), 1)
                        Dim usage As String = LCase(objChart.gettoolboxsymbolproperty(st, "usage"))
                        If usage = "status" Then Continue For
                    Catch : End Try
                    Dim dCtx() As String = Split(tag, ",")
                    ' A tag needs at least one comma; a bare uniqueID with no label is dropped.
                    If dCtx.Length < 2 Then Continue For
                    ' The key keeps only the first two comma-separated parts, so " A12 , Design
                    ' ,x" becomes "A12," plus FixedUpText("Design"), and the dictionary's comparer
                    ' makes lookups ignore case.
                    Dim dKey As String = Trim(dCtx(0)) & "," & FixedUpText(Trim(dCtx(1)))
                    ' When two symbols share a key, the first one in line/symbol order wins and
                    ' later duplicates are ignored, so their changes never reach the report.
                    If result.ContainsKey(dKey) Then Continue For
                    Dim sDateS As String = ""
                    Try
                        sDateS = objChart.getsymbolproperty(iRow, iSym, "Date")
                        ' Dates that SmarterIsDate accepts are normalised through
                        ' FormatTheDateString so both snapshots compare in one format; anything
                        ' else is kept as the raw property text.
                        If SmarterIsDate(sDateS, objms) Then sDateS = FormatTheDateString(objms, CDate(sDateS))
                    Catch : End Try
                    Dim d1 As String = "", d2 As String = "", d3 As String = "", note As String = "", perc As String = ""
                    Try
                        d1 = objChart.getsymbolproperty(iRow, iSym, "SymbolText", 1)
                    Catch : End Try
                    Try
                        d2 = objChart.getsymbolproperty(iRow, iSym, "SymbolText", 2)
                    Catch : End Try
                    Try
                        d3 = objChart.getsymbolproperty(iRow, iSym, "SymbolText", 3)
                    Catch : End Try
                    Try
                        note = objChart.getsymbolproperty(iRow, iSym, "SymbolNotes")
                    Catch : End Try
                    Try
                        Dim pv = objChart.getsymbolproperty(iRow, iSym, "Percent1Override")
                        ' The override is rounded to a whole-number string, e.g. 42.6 becomes
                        ' "43"; a value CDbl cannot convert leaves perc empty.
                        perc = Format(CDbl(pv), "0")
                    Catch : End Try
                    ' If() replaces Nothing from the late-bound calls with "", so every array
                    ' holds six non-null strings in the order of the report's fieldNames.
                    result(dKey) = {If(sDateS, ""), If(d1, ""), If(d2, ""), If(d3, ""), If(note, ""), If(perc, "")}
                Next iSym
            Next iRow
            objChart = Nothing
        Catch ex As Exception
            Logerrormessage("E1", "SnapshotChartSymbols")
        End Try
        Return result
    End Function

    Private Function BuildExcelRefreshReport(chartpath As String, prof As String, mode As String, before As Dictionary(Of String, String()), after As Dictionary(Of String, String()), untaggedCount As Integer) As String
        ' Build the refresh-results report from two snapshots of the chart: the state
        ' before refresh (before) and after refresh (after). Changes are grouped by
        ' symbol (one block per changed uniqueID, carrying whatever changed in it).
        ' untaggedCount >= 0 adds an untagged-milestones count to the summary; a
        ' negative value means it is omitted.
        Dim fieldNames() As String = {"start date", "text line 1", "text line 2", "text line 3", "note", "percent complete"}
        ' symbolsMatched counts keys found in both snapshots, while the "Tasks updated" line uses
        ' uidOrder.Count, the number of distinct uniqueIDs with at least one changed field.
        Dim cntDates As Integer = 0, cntText As Integer = 0, cntPercent As Integer = 0
        Dim symbolsMatched As Integer = 0, cntAdded As Integer = 0, cntRemoved As Integer = 0
        ' Changes grouped by symbol uniqueID, each with the fields that changed in it.
        Dim changesByUid As New Dictionary(Of String, System.Text.StringBuilder)(StringComparer.OrdinalIgnoreCase)
        Dim uidOrder As New List(Of String)
        Dim addedUids As New List(Of String)
        Dim removedUids As New List(Of String)
        ' Compare each symbol present in both snapshots, field by field. Keys
        ' new in 'after' are additions; keys absent in 'after' are removals.
        For Each entry In after
            Dim uid As String = entry.Key
            If Not before.ContainsKey(uid) Then
                cntAdded += 1
                addedUids.Add(uid)
                Continue For
            End If
            symbolsMatched += 1
            Dim oldVals() As String = before(uid)
            Dim newVals() As String = entry.Value
            ' Blocks are grouped by uniqueID only, so keys such as "A12,Design" and "A12,Build"
            ' share one detail block; the label becomes tField and prefixes the date line to tell
            ' them apart.
            Dim tUid As String = TagUid(uid), tField As String = TagField(uid)
            For f As Integer = 0 To 5
                ' A shorter array is padded with "", so a missing field compares as empty instead
                ' of throwing.
                Dim oldV As String = If(f <= UBound(oldVals), oldVals(f), "")
                Dim newV As String = If(f <= UBound(newVals), newVals(f), "")
                If oldV = newV Then Continue For
                ' Index 0 counts as a date change, 5 as percent, and 1 to 4, including the note,
                ' as text.
                If f = 0 Then
                    cntDates += 1
                ElseIf f = 5 Then
                    cntPercent += 1
                Else
                    cntText += 1
                End If
                Dim dLabel As String = If(f = 0, tField & " " & fieldNames(f), fieldNames(f))
                ' Example: key "A12,Design" whose date went from "01/02" to "01/09" adds the line
                ' Design start date:  "01/02"  ->  "01/09" under block A12.
                RecordExcelChange(tUid, "      " & dLabel & ":  """ & oldV & """  ->  """ & newV & """", changesByUid, uidOrder)
            Next
        Next
        ' Added and removed entries show the full key (uniqueID plus label), not the bare uniqueID
        ' used for the detail blocks.
        For Each oldKey In before.Keys
            If Not after.ContainsKey(oldKey) Then
                cntRemoved += 1
                removedUids.Add(oldKey)
            End If
        Next
        Dim chartName As String = ""
        Try
            ' If the Excel object or its active sheet is unavailable, the name stays empty and the
            ' bracketed suffix is left out of the source line.
            chartName = CommonExcelObject.ActiveSheet.Name
        Catch : End Try
        ' Assemble the report.
        Dim r As New System.Text.StringBuilder
        r.AppendLine("Refresh Results")
        ' Any mode other than "dates" is reported as a full rebuild.
        r.AppendLine("Mode:             " & If(mode = "dates", "Refresh dates only", "Rebuild schedule from spreadsheet"))
        r.AppendLine("Milestones file:  " & chartpath)
        r.AppendLine("Source (Excel):   " & Getregistrysetting("ExcelFileName", "") & If(Len(chartName) > 0, "   [" & chartName & "]", ""))
        r.AppendLine("Profile:          " & prof)
        r.AppendLine("")
        r.AppendLine("SUMMARY")
        r.AppendLine("   Symbols matched:      " & CStr(symbolsMatched))
        r.AppendLine("   Tasks updated:        " & CStr(uidOrder.Count))
        r.AppendLine("   Dates changed:        " & CStr(cntDates))
        r.AppendLine("   Text/notes changed:   " & CStr(cntText))
        r.AppendLine("   Percent changed:      " & CStr(cntPercent))
        r.AppendLine("   Symbols added:        " & CStr(cntAdded))
        r.AppendLine("   Symbols removed:      " & CStr(cntRemoved))
        If untaggedCount >= 0 Then r.AppendLine("   Untagged milestones:  " & CStr(untaggedCount))
        r.AppendLine("")
        r.AppendLine("DETAIL  (by uniqueID, updated symbols only)")
        ' The no-changes message depends only on field changes; additions and removals still get
        ' their own sections below even when it is shown.
        If uidOrder.Count = 0 Then
            r.AppendLine("   No changes -- the chart already matched the spreadsheet.")
        Else
            For Each uid In uidOrder
                r.AppendLine("")
                r.AppendLine("   " & uid)
                r.Append(changesByUid(uid).ToString)
            Next
        End If
        If addedUids.Count > 0 Then
            r.AppendLine("")
            r.AppendLine("ADDED  (symbols new in the rebuilt chart)")
            For Each uid In addedUids
                r.AppendLine("   " & uid)
            Next
        End If
        If removedUids.Count > 0 Then
            r.AppendLine("")
            r.AppendLine("REMOVED  (symbols no longer in the chart)")
            For Each uid In removedUids
                r.AppendLine("   " & uid)
            Next
        End If
        Return r.ToString
    End Function

    Private Function BuildUntaggedMilestonesSection(objM As Object, ByRef total As Integer) As String
        ' Build the UNTAGGED MILESTONES section listing real chart symbols with no
        ' tag, by raw line/symbol location. Status and comment symbols are skipped.
        ' Returns the section text and the count via total.
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("UNTAGGED MILESTONES  (real symbols with no tag -- not refreshed)")
        ' total is reset before the scan, so after an early failure it holds the number of symbols
        ' listed up to that point and matches the returned text.
        total = 0
        Try
            Dim objChart = objM
            Dim nLines As Integer = SmartStringToInt(objChart.getnumberoflines, 0)
            For iRow As Integer = 1 To nLines
                Dim nSym As Integer = SmartStringToInt(objChart.getnumberofsymbolsinline(iRow), 0)
                Dim lineBuilder As New System.Text.StringBuilder
                For iSym As Integer = 1 To nSym
                    Dim tag As String = ""
                    Try
                        tag = (objChart.getsymbolproperty(iRow, iSym, "SymbolTag"))
                    Catch ex As Exception
                    End Try
                    ' The three-character threshold matches SnapshotChartSymbols, so the symbols
                    ' listed here are ones the snapshots never capture.
                    If Len(Trim(tag)) < 3 Then
                        ' Untagged.
                        Try
                            Dim symType = objChart.getsymbolproperty(iRow, iSym, "SymbolType")
                            Dim symbolIndex As Integer = SmartStringToInt(symType, 1)
                            Dim kind As String = LCase(objChart.gettoolboxsymbolproperty(symbolIndex, "usage"))
                            ' Comment symbols are skipped here as well as status, unlike the
                            ' snapshot, which skips only status; when the usage lookup throws, the
                            ' symbol is listed.
                            If kind = "status" OrElse kind = "comment" Then Continue For
                        Catch ex As Exception
                        End Try
                        Dim uDate As String = ""
                        Try
                            ' The date is the raw property text and is not passed through
                            ' FormatTheDateString as in the snapshot.
                            uDate = (objChart.getsymbolproperty(iRow, iSym, "Date"))
                        Catch ex As Exception
                        End Try
                        Dim uText As String = ""
                        Try
                            uText = (objChart.getsymbolproperty(iRow, iSym, "SymbolText", 1))
                        Catch ex As Exception
                        End Try
                        ' With no tag to name it, each symbol is identified only by its position
                        ' in the row plus its date and first text line.
                        lineBuilder.AppendLine("      sym " & CStr(iSym) & "   date: " & uDate & "   " & Trim(uText))
                        total += 1
                    End If
                Next iSym
                ' If this row had any untagged symbols, add the row line and symbol lines to the total output
                If lineBuilder.Length > 0 Then
                    sb.AppendLine("   Row " & CStr(iRow) & ":")
                    sb.Append(lineBuilder.ToString)
                End If
            Next iRow
            objChart = Nothing
        Catch ex As Exception
            Logerrormessage("E1", "BuildUntaggedMilestonesSection")
        End Try
        ' The total line is always appended, even after a failed scan, so the section always ends
        ' with a count.
        If total = 0 Then sb.AppendLine("   None -- every real symbol is tagged.")
        sb.AppendLine("   Total untagged: " & CStr(total))
        Return sb.ToString
    End Function

    Private Function TagUid(ByVal tag As String) As String
        ' Internal uniqueID of a tag (text before the first comma).
        Dim c As Integer = InStr(tag, ",")
        ' InStr is 1-based and returns 0 when there is no comma; c below 2 covers both that and a
        ' leading comma and returns the whole trimmed tag. For "A12,Design", c is 4 and
        ' Substring(0, 3) gives "A12".
        If c < 2 Then Return Trim(tag)
        Return Trim(tag.Substring(0, c - 1))
    End Function

    Private Function TagField(ByVal tag As String) As String
        ' The label a symbol shows in the chart: the tag's text after the uniqueID.
        ' Empty when the tag has no label.
        Dim p() As String = Split(tag, ",")
        ' Only the second part is returned, so "A12,Design,x" yields "Design".
        If UBound(p) >= 1 Then Return Trim(p(1))
        Return ""
    End Function

    Private Sub RecordExcelChange(ByVal uid As String, ByVal line As String, ByVal changesByUid As Dictionary(Of String, System.Text.StringBuilder), ByVal uidOrder As List(Of String))
        ' Append an indented change line to the block for symbol uniqueID uid,
        ' creating the block (and recording detection order) on first use.
        If Not changesByUid.ContainsKey(uid) Then
            changesByUid(uid) = New System.Text.StringBuilder
            ' uidOrder fixes the order of detail blocks in the report, while the dictionary serves
            ' only for lookup by uniqueID.
            uidOrder.Add(uid)
        End If
        changesByUid(uid).AppendLine(line)
    End Sub
End Class

#Region "Imports"

Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO
Imports System.Runtime
Imports System.Runtime.InteropServices
Imports System.Resources
Imports System.Windows.Forms

Imports ResourcesExcelWiz = ExcelWizDLL.My.Resources
#End Region

Partial Public Class FormXLSMainWindow
    Inherits Form

#Region "Expanded View Panel Support"

    Private Sub UpdatePercentCompleteFromExcel(objM As Object, ByRef updated As Integer)
        ' Read %Complete values from Excel and apply them to project file
        updated = 0
        Dim percentByUID As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)

        ' First pass: Build list of percent complete values by UniqueID
        RetrieveRange()
        For row As Integer = 1 To Lastrow
            If RowInSelectedRange(row) Then
                Getfields(row, CurrentWS)

                ' Get UniqueID to track across save
                Dim uid As String = Trim(If(UniqueIDV, ""))
                If Len(uid) < 1 Then
                    Continue For
                End If

                ' Read percent complete from Excel (column PercentComplete)
                Dim percentComplete As Double = ReadPercentFromSheet(row)

                ' Only record values that are valid (>= 0) and don't already exist
                If percentComplete >= 0 AndAlso Not percentByUID.ContainsKey(uid) Then
                    ' For duplicate UIDs the first row's value is kept, and keys match regardless
                    ' of case.
                    percentByUID.Add(uid, percentComplete)
                End If
            End If
        Next row

        ' Apply percent complete values to task text after save
        If percentByUID.Count = 0 Then
            ' Returning here also skips the refresh below.
            Return
        End If

        Dim numberoflines As Integer = SmartStringToInt(objM.getnumberoflines(), 0)

        For i As Integer = 1 To numberoflines
            Dim numberofsymbol As Integer = SmartStringToInt(objM.getnumberofsymbolsinline(i), 0)
            Dim sheetUID As String
            Dim percentValue As Double
            Dim existingOverride As Double

            If mSetIndividualPercentComplete Then
                ' Pattern A - Individual Mode: Per-symbol percent updates
                ' Apply only to symbols with explicit symbol-level uid data
                For symbolindex = 1 To numberofsymbol

                    Dim symboltag As String = ""
                    Dim fields As String()
                    Try
                        ' If the read fails, the tag stays empty and the symbol is skipped.
                        symboltag = objM.getsymbolproperty(i, symbolindex, "SymbolTag")

                    Catch ex As Exception
                    End Try
                    If Len(Trim(If(symboltag, ""))) < 1 Then
                        Continue For
                    End If

                    fields = Split(symboltag, ",")
                    ' A tag needs at least "uid,kind", because the second field is read for the
                    ' baseline test below.
                    If fields.Length < 2 Then
                        Continue For
                    End If

                    sheetUID = Trim(fields(0))
                    If Not percentByUID.ContainsKey(sheetUID) Then
                        Continue For
                    End If

                    ' Skip baseline symbols
                    If FixedUpText(fields(1)).StartsWith("baseline") Then
                        Continue For
                    End If

                    percentValue = percentByUID(sheetUID)

                    ' Check if percent value differs from existing override
                    existingOverride = -1
                    Try
                        existingOverride = objM.getsymbolproperty(i, symbolindex, "Percent1Override")
                    Catch ex As Exception
                    End Try

                    ' Only update if different; skip if equal or nearly equal (0.5 threshold)
                    If existingOverride >= 0 AndAlso Math.Abs(existingOverride - percentValue) < 0.5 Then
                        ' Example: an existing 49.7 against a sheet value of 50 differs by 0.3, so
                        ' nothing is written. 49 against 50 differs by 1 and is written. An
                        ' override that cannot be read stays -1 and is always written.
                        Continue For
                    End If

                    Try
                        objM.setsymbolproperty(i, symbolindex, "Percent1Override", percentValue)

                        updated += 1
                    Catch ex As Exception
                    End Try
                Next symbolindex
            Else
                ' Pattern B - Collective Mode: All-or-nothing per-line replacement
                ' Find the first symbol on this line that carries a UID
                Dim lineUID As String = ""

                ' Only the first symbol whose tag has at least two fields and a non-empty UID
                ' decides the line. UIDs on later symbols are ignored.
                For symbolindex = 1 To numberofsymbol
                    Dim symboltag As String = ""
                    Try
                        symboltag = objM.getsymbolproperty(i, symbolindex, "SymbolTag")
                    Catch ex As Exception
                    End Try

                    ' Extract UID from the first symbol that has one
                    Dim fields = Split(If(symboltag, ""), ",")
                    If fields.Length >= 2 AndAlso Len(Trim(fields(0))) > 0 Then
                        lineUID = Trim(fields(0))
                        Exit For
                    End If
                Next symbolindex

                ' Apply percent value if lineUID is valid and in percentByUID
                If Len(lineUID) >= 1 AndAlso percentByUID.ContainsKey(lineUID) Then
                    percentValue = percentByUID(lineUID)

                    ' First: clear all existing overrides on this line
                    For clearpass = 1 To numberofsymbol
                        Try
                            ' -1 is the value the override check treats as unset. After this pass,
                            ' only the line's own percent applies to every symbol on the line.
                            objM.setsymbolproperty(i, clearpass, "Percent1Override", -1)

                        Catch ex As Exception
                        End Try
                    Next clearpass

                    ' Check if percent value differs from line default
                    Dim lineDefault As Double = -1
                    Try
                        lineDefault = objM.getpercentcomplete(i)
                    Catch ex As Exception
                    End Try

                    ' Only write index value if different; skip if equal or nearly equal (0.5 threshold)
                    If lineDefault >= 0 AndAlso Math.Abs(lineDefault - percentValue) < 0.5 Then
                        ' This Continue For moves on to the next line. Overrides cleared above
                        ' therefore stay cleared even when the line's own percent already matches
                        ' within 0.5, and nothing is counted.
                        Continue For
                    End If

                    ' Second: write only to index value
                    Try
                        SetTaskPercent(objM, i, percentValue)
                        ' This mode counts lines, whereas the individual mode counts symbols.
                        updated += 1
                    Catch ex As Exception
                    End Try
                End If
            End If
        Next i

        ' Refresh graphics to display updated overrides
        Try
            ' This runs whenever any percent was read from the sheet, even if nothing was written.
            objM.refresh()
        Catch ex As Exception
        End Try
    End Sub

    Private Function ReadPercentFromSheet(row As Integer) As Double
        ' Read percent complete value from Excel column
        ' Returns % value (0-100), or -1 if cannot read or invalid
        ' Column lookup: use mPercentCol if available, else use iPercentComplete
        Dim sheetcol As Integer = If(mPercentCol >= 1, mPercentCol, iPercentComplete)
        ' The caller drops -1 with its >= 0 test, so this row contributes nothing.
        If sheetcol < 1 Then
            Return -1
        Else
            Dim percentText As String = ""
            Try
                ' A failed read leaves the text empty, which returns -1 below.
                percentText = GetTaskValue(sheetcol, row, "text", CurrentWS)

            Catch ex As Exception
            End Try
            ' The sign must be noted before it is stripped, because it decides the fraction rule
            ' below.
            Dim hadPercentSign As Boolean = InStr(percentText, "%") > 0
            percentText = Trim(Replace(If(percentText, ""), "%", ""))
            If Len(percentText) < 1 OrElse Not IsNumeric(percentText) Then
                Return -1
            End If

            Dim value As Double = CDbl(percentText)

            ' Interpret bare 0-1 decimals as fraction notation (0.5 = 50%) only when
            ' there was no % sign, value is in (0,1], and the column holds fractions
            If Not hadPercentSign AndAlso value > 0 AndAlso value <= 1 AndAlso PercentColumnIsFraction(sheetcol) Then
                ' Example: "0.5" in a fraction column becomes 50, "50%" stays 50, and "1" becomes
                ' 100. A zero and values above 1 are taken as already being percents.
                value *= 100
            End If

            ' Clamp to valid percent range [0, 100]
            If value < 0 Then
                ' Negative text is clamped to 0 rather than rejected, so the caller records it as
                ' 0%.
                value = 0
            End If
            If value > 100 Then
                ' For example, "150" becomes 100.
                value = 100
            End If

            Return value
        End If
    End Function

    Private Sub UpdateTaggedColumnsFromExcel(objM As Object, ByRef cellsUpdated As Integer)
        ' After a save to Excel, push edits from tagged columns back into the project file.
        ' Mirrors UpdatePercentCompleteFromExcel but for all 20 columntag-mapped columns.
        cellsUpdated = 0
        ' Step 1: Build uid-to-row map from worksheet
        RetrieveRange()
        ' As in the percent pass, the first row for a UID wins and matching ignores case.
        Dim uidToRow As New System.Collections.Generic.Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        For handlerow As Integer = 1 To Lastrow

            If RowInSelectedRange(handlerow) = False Then
                Continue For
            End If
            Getfields(handlerow, CurrentWS)
            Dim taskuid As String = Trim(If(UniqueIDV, ""))
            If Len(taskuid) = 0 Then
                Continue For
            End If
            If uidToRow.ContainsKey(taskuid) = False Then
                uidToRow(taskuid) = handlerow
            End If
        Next handlerow

        If uidToRow.Count = 0 Then

            ' Exiting here also skips the refresh below.
            Exit Sub
        End If

        ' Step 2: Read project column tags and map each to a worksheet column
        Dim tagToSheetCol(20) As Integer
        For col As Integer = 1 To 20
            Dim tagstring As String = ""
            Try
                tagstring = CStr(objM.getcolumnproperty(col, "columntag"))

            Catch ex As Exception
            End Try
            tagToSheetCol(col) = ResolveColumnTagToSheetCol(tagstring)
        Next col

        ' Step 3: For each task line
        Dim numberoflines As Integer = SmartStringToInt(objM.getnumberoflines(), 0)

        For i As Integer = 1 To numberoflines

            ' Step 3a: Extract UID from project
            Dim taskuid As String = ""
            ' Only mapped columns are searched. The text before the first comma of the cell tag is
            ' taken as the UID, so a tag with no comma is used whole.
            For symbolindex = 1 To 20
                If tagToSheetCol(symbolindex) < 1 Then
                    Continue For
                End If
                Try
                    Dim symtag As String = CStr(objM.getcelltag(i, symbolindex))
                    taskuid = Trim(Split(If(symtag, ""), ",")(0))

                Catch ex As Exception
                End Try
                If Len(taskuid) > 0 Then
                    Exit For
                End If
            Next symbolindex

            If Len(taskuid) < 1 Then
                Continue For
            End If

            If uidToRow.ContainsKey(taskuid) = False Then
                Continue For
            End If
            Dim sheetrow As Integer = uidToRow(taskuid)

            ' Step 3b: Push each tagged column's edited value back into project
            For col As Integer = 1 To 20
                If tagToSheetCol(col) < 1 Then
                    Continue For
                End If
                Dim celltext As String = ColumnCellText(tagToSheetCol(col), sheetrow)
                Try
                    ' Every mapped column is written and counted, whether or not its text changed.
                    objM.putcell(i, col, celltext)
                    cellsUpdated += 1

                Catch ex As Exception
                End Try
            Next col
        Next i

        ' Refresh overlays to show updated values
        Try
            objM.refresh()

        Catch ex As Exception
        End Try
    End Sub

    Private Function ResolveColumnTagToSheetCol(columntag As String) As Integer
        ' Returns the 1-based sheet column for a column tag, 0 if not present in this sheet.
        Dim fixedtext As String = FixedUpText(Trim(If(columntag, "")))
        Select Case fixedtext
            ' These tags map to no sheet column, so their project columns are never overwritten.
            Case "", "none", "leave", "special"
                Return 0
            Case "uniqueid"        : Return iUniqueID
            Case "name"            : Return iTaskName
            Case "outlinelevel"    : Return iOutlineLevel
            Case "%complete", "percentcomplete" : Return iPercentComplete
            Case "start"              : Return iStartDate
            Case "finish"             : Return iFinishDate
            Case "baselinestart"      : Return iBaselineStart
            Case "baselinefinish"     : Return iBaselineFinish
            Case "actualstart"        : Return iActualStart
            Case "actualfinish"       : Return iActualFinish
            Case "date1"              : Return iDate1
            Case "date2"              : Return iDate2
            Case "date3"              : Return iDate3
            Case "date4"              : Return iDate4
            Case "date5"              : Return iDate5
            ' The original tag text is passed to the column search, not the fixed-up form.
            Case Else                 : Return FindSpreadsheetColumn(columntag)
        End Select
    End Function

#End Region

End Class

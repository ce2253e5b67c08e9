Imports System.Text.RegularExpressions

Partial Public Class FormXLSMainWindow
    Inherits System.Windows.Forms.Form

    '------------------------------
    '-Sidekick -symbol refreshing -
    '------------------------------

    Private Sub UpdateSymbolIconsFromExcel(objM As Object, ByRef iconsUpdated As Integer)

        ' The count is reset first so that any early exit reports zero.
        iconsUpdated = 0

        'make sure we have an icon field to look at
        Dim iconField As String
        iconField = IconFieldInUse()
        ' Without an icon field nothing is read from the spreadsheet.
        If iconField.Length < 1 Then Exit Sub

        'retrieve any spreadsheet rows that are selected
        RetrieveRange()

        Dim thisRow As Integer
        Dim uniqueFieldValue As String

        'build up dictionary of UniqueID to row numbers on spreadsheet for selected rows
        Dim UniqueToRowOnSelectedSheet = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        For thisRow = 1 To Lastrow
            If RowInSelectedRange(thisRow) Then
                GetFields(thisRow, CurrentWS)
                uniqueFieldValue = Trim(UniqueIDV & "")
                If Len(uniqueFieldValue) > 0 Then
                    ' IDs match ignoring case, and the first selected row wins. A later selected
                    ' row with the same ID (e.g. "a12" after "A12") is ignored.
                    If Not UniqueToRowOnSelectedSheet.ContainsKey(uniqueFieldValue) Then
                        UniqueToRowOnSelectedSheet(uniqueFieldValue) = thisRow
                    End If
                End If
            End If
        Next

        ' With no usable IDs in the selection, the symbols are not scanned and no refresh is
        ' requested.
        If UniqueToRowOnSelectedSheet.Count = 0 Then Exit Sub

        'cycle through every symbol in every line searching for a match for a unique ID
        Dim lineCnt As Integer = SmartStringToInt(objM.getnumberoflines(), 0)

        For lineIndex As Integer = 1 To lineCnt
            Dim symbolCnt As Integer = SmartStringToInt(objM.getnumberofsymbolsinline(lineIndex), 0)
            For symbolindex As Integer = 1 To symbolCnt
                ' A failed read leaves the tag empty, and the symbol is then skipped.
                Dim sTag As String = ""
                Try
                    sTag = objM.getsymbolproperty(lineIndex, symbolindex, "SymbolTag")
                Catch ex As Exception
                    'ignore errors
                End Try

                If Len(Trim(sTag & "")) >= 1 Then
                    ' Tags are comma separated: section 0 is the unique ID and section 1 the
                    ' start/finish type. Tags with fewer than two sections are never matched.
                    Dim tagSections() As String = Split(sTag, ",")
                    If tagSections.Length >= 2 Then
                        Dim uniqueIDValue As String = Trim(tagSections(0))
                        If UniqueToRowOnSelectedSheet.ContainsKey(uniqueIDValue) Then
                            'good chance this symbol matches a spreadsheet row so we can examine the icon

                            Dim symbolType As Integer = 0
                            Dim useSymbolType As Integer
                            Try
                                symbolType = SmartStringToInt(objM.getsymbolproperty(lineIndex, symbolindex, "SymbolType"), 0)
                            Catch ex As Exception
                                'ignore errors
                            End Try

                            ' Only symbols whose type is from 7 to 64, other than 31, are treated
                            ' as icons. Any other type is left untouched, even when its ID matches
                            ' a row.
                            If symbolType >= XLSIconFirstSymbol AndAlso symbolType <> XLSIconPercentSymbol AndAlso symbolType <= 64 Then
                                'good chance this is icon symbol
                                useSymbolType = IconSymbolForRow(UniqueToRowOnSelectedSheet(uniqueIDValue), symbolType)
                                ' Only a changed type is written, so iconsUpdated counts real
                                ' changes and not every matched symbol.
                                If useSymbolType <> symbolType Then
                                    Try
                                        'its different
                                        objM.setsymbolproperty(lineIndex, symbolindex, "SymbolType", useSymbolType)
                                        ' This is reached only when the write did not throw.
                                        iconsUpdated += 1
                                    Catch ex As Exception
                                        'ignore errors
                                    End Try
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next

        'get sidekick to refresh itself to show the new symbol(s)
        Try
            ' Refresh runs once, after all changes are made. A failure here does not affect the
            ' returned count.
            objM.refresh()
        Catch ex As Exception
            'ignore errors
        End Try

    End Sub

    Private Sub UpdateSymbolTextFromExcel(objM As Object, ByRef textUpdated As Integer)

        textUpdated = 0

        'retrieve any spreadsheet rows that are selected
        RetrieveRange()

        Dim thisRow As Integer
        Dim uniqueFieldValue As String

        'build up dictionary of UniqueID to row numbers on spreadsheet for selected rows
        Dim UniqueToRowOnSelectedSheet = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        For thisRow = 1 To Lastrow
            If RowInSelectedRange(thisRow) Then
                GetFields(thisRow, CurrentWS)
                uniqueFieldValue = Trim(UniqueIDV & "")
                If Len(uniqueFieldValue) > 0 Then
                    If Not UniqueToRowOnSelectedSheet.ContainsKey(uniqueFieldValue) Then
                        UniqueToRowOnSelectedSheet(uniqueFieldValue) = thisRow
                    End If
                End If
            End If
        Next

        If UniqueToRowOnSelectedSheet.Count = 0 Then Exit Sub


        'cycle through every symbol in every line searching for a match for a unique ID
        Dim lineCnt As Integer = SmartStringToInt(objM.getnumberoflines(), 0)

        For lineIndex As Integer = 1 To lineCnt
            Dim symbolCnt As Integer = SmartStringToInt(objM.getnumberofsymbolsinline(lineIndex), 0)
            For symbolindex As Integer = 1 To symbolCnt
                Dim sTag As String = ""
                Try
                    sTag = objM.getsymbolproperty(lineIndex, symbolindex, "SymbolTag")
                Catch ex As Exception
                    'ignore errors
                End Try

                If Len(Trim(sTag & "")) >= 1 Then
                    Dim tagSections() As String = Split(sTag, ",")
                    If tagSections.Length >= 2 Then
                        Dim uniqueIDValue As String = Trim(tagSections(0))
                        Dim textTypeInTag As String = FixedUpText(tagSections(1))
                        If UniqueToRowOnSelectedSheet.ContainsKey(uniqueIDValue) Then
                            'found a match

                            'figure out which cells to look at
                            Dim symbolRow As Integer = UniqueToRowOnSelectedSheet.Item(uniqueIDValue)

                            Dim col1 As Integer = 0
                            Dim col2 As Integer = 0
                            Dim col3 As Integer = 0
                            'spreadsheet columns given in tag?
                            If mRefreshTextUseTags Then
                                If tagSections.Length > 2 Then col1 = FindSpreadsheetColumn(Trim(tagSections(2)))
                                If tagSections.Length > 3 Then col2 = FindSpreadsheetColumn(Trim(tagSections(3)))
                                If tagSections.Length > 4 Then col3 = FindSpreadsheetColumn(Trim(tagSections(4)))

                                ' If none of sections 2-4 resolves to a column, the symbol is
                                ' skipped. Its text and tag stay as they were.
                                If col1 < 1 AndAlso col2 < 1 AndAlso col3 < 1 Then
                                    'no col info so skip this symbol
                                    Continue For
                                End If
                            Else

                                ' Only the three start types use the start columns. Any other
                                ' type, including an unknown one, falls back to the finish
                                ' columns.
                                If textTypeInTag = "start" OrElse textTypeInTag = "baselinestart" OrElse textTypeInTag = "actualstart" Then
                                    col1 = mStartTextCol1
                                    col2 = mStartTextCol2
                                    col3 = mStartTextCol3
                                Else
                                    col1 = mFinishTextCol1
                                    col2 = mFinishTextCol2
                                    col3 = mFinishTextCol3
                                End If
                            End If

                            ' An unset column gives an empty string, so that text line is cleared
                            ' rather than left as it was.
                            Dim text1 As String = If(col1 >= 1, ReadStrCell(symbolRow, col1), "")
                            Dim text2 As String = If(col2 >= 1, ReadStrCell(symbolRow, col2), "")
                            Dim text3 As String = If(col3 >= 1, ReadStrCell(symbolRow, col3), "")

                            'update the values on the icon
                            Try
                                ' The three lines are set in order inside one Try. If one fails,
                                ' the later ones are not attempted and the symbol is not counted.
                                objM.setsymbolproperty(lineIndex, symbolindex, "SymbolText", text1, 1)
                                objM.setsymbolproperty(lineIndex, symbolindex, "SymbolText", text2, 2)
                                objM.setsymbolproperty(lineIndex, symbolindex, "SymbolText", text3, 3)
                                ' The count goes up once per symbol, not once per text line.
                                textUpdated += 1
                            Catch ex As Exception
                                'ignore errors
                            End Try

                            'update the symbol's tag field so it remembers the spreadsheet columns it should read next time
                            If Not mRefreshTextUseTags Then 'otherwise use the original spreadsheet locations as encoded in the tag

                                Dim starttext1Ref As String = If(col1 < 1, "none", FixedUpText(GetFieldName(col1)))
                                Dim starttext2Ref As String = If(col2 < 1, "none", FixedUpText(GetFieldName(col2)))
                                Dim starttext3Ref As String = If(col3 < 1, "none", FixedUpText(GetFieldName(col3)))
                                Dim LayerName As String = If(tagSections.Length > 5, Trim(tagSections(5)), "none")
                                ' The rebuilt tag keeps the ID and type, then the three text
                                ' columns, with "none" for any unset one. It ends with the old
                                ' sixth section, or "none" if there was none. Example: ID "A12"
                                ' with only col1 set gives "A12,<type>,<field1>,none,none,none".
                                Dim newTag As String = uniqueIDValue & "," & textTypeInTag & "," & starttext1Ref & "," & starttext2Ref & "," & starttext3Ref & "," & LayerName
                                Try
                                    objM.setsymbolproperty(lineIndex, symbolindex, "SymbolTag", newTag)
                                Catch ex As Exception
                                    'ignore errors
                                End Try
                            End If

                        End If
                    End If
                End If
            Next
        Next

        'get sidekick to refresh itself to show the new symbol(s)
        Try
            objM.refresh()
        Catch ex As Exception
            'ignore errors
        End Try

    End Sub

    Private Sub UpdateSymbolNotesFromExcel(objM As Object, ByRef notesUpdated As Integer)

        notesUpdated = 0

        'retrieve any spreadsheet rows that are selected
        RetrieveRange()

        Dim thisRow As Integer
        Dim uniqueFieldValue As String

        'build up dictionary of UniqueID to row numbers on spreadsheet for selected rows
        Dim UniqueToRowOnSelectedSheet = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        For thisRow = 1 To Lastrow
            If RowInSelectedRange(thisRow) Then
                GetFields(thisRow, CurrentWS)
                uniqueFieldValue = Trim(UniqueIDV & "")
                If Len(uniqueFieldValue) > 0 Then
                    If Not UniqueToRowOnSelectedSheet.ContainsKey(uniqueFieldValue) Then
                        UniqueToRowOnSelectedSheet(uniqueFieldValue) = thisRow
                    End If
                End If
            End If
        Next

        If UniqueToRowOnSelectedSheet.Count = 0 Then Exit Sub

        'cycle through every symbol in every line searching for a match for a unique ID
        Dim lineCnt As Integer = SmartStringToInt(objM.getnumberoflines(), 0)

        For lineIndex As Integer = 1 To lineCnt
            Dim symbolCnt As Integer = SmartStringToInt(objM.getnumberofsymbolsinline(lineIndex), 0)
            For symbolindex As Integer = 1 To symbolCnt
                Dim sTag As String = ""
                Try
                    sTag = objM.getsymbolproperty(lineIndex, symbolindex, "SymbolTag")
                Catch ex As Exception
                    'ignore errors
                End Try

                If Len(Trim(sTag & "")) >= 1 Then 'can only associate symbol with an ExcelWiz symbol if  it has a tag
                    Dim tagSections() As String = Split(sTag, ",")
                    If tagSections.Length >= 2 Then
                        Dim uniqueIDValue As String = Trim(tagSections(0))
                        Dim typeInTag As String = FixedUpText(tagSections(1))
                        If UniqueToRowOnSelectedSheet.ContainsKey(uniqueIDValue) Then
                            'found a match

                            'figure out which cell to look in

                            Dim symbolRow As Integer = UniqueToRowOnSelectedSheet.Item(uniqueIDValue)

                            Dim col1 As Integer = 0
                            'spreadsheet column given in tag?
                            If mRefreshNoteUseTags Then

                                ' In tag mode the note column comes only from section 5. A missing
                                ' or unresolved name skips the symbol, so neither its notes nor
                                ' its tag change.
                                If tagSections.Length > 5 Then col1 = FindSpreadsheetColumn(Trim(tagSections(5)))
                                If col1 < 1 Then
                                    'no col info so skip this symbol
                                    Continue For
                                End If

                            ElseIf typeInTag = "start" OrElse typeInTag = "baselinestart" OrElse typeInTag = "actualstart" Then
                                col1 = mStartNoteCol
                            Else
                                col1 = mFinishNoteCol
                            End If

                            Dim Note As String = If(col1 >= 1, ReadStrCell(symbolRow, col1), "")

                            'update the value on the icon
                            Try
                                ' The note goes through WrapNoteLines before it is stored on the
                                ' symbol.
                                objM.setsymbolproperty(lineIndex, symbolindex, "SymbolNotes", WrapNoteLines(Note))
                                notesUpdated += 1
                            Catch ex As Exception
                                'ignore errors
                            End Try

                            'update the symbol's tag field so it remembers the spreadsheet columns it should read next time
                            If Not mRefreshNoteUseTags Then 'otherwise use the original spreadsheet locations as encoded in the tag

                                ' The text column references in sections 2-4 are copied back
                                ' unchanged. Only section 5 is rewritten, so a notes refresh
                                ' leaves the text mapping alone.
                                Dim col2 As String = If(tagSections.Length > 2, Trim(tagSections(2)), "none")
                                Dim col3 As String = If(tagSections.Length > 3, Trim(tagSections(3)), "none")
                                Dim col4 As String = If(tagSections.Length > 4, Trim(tagSections(4)), "none")
                                Dim col5Ref As String = If(col1 < 1, "none", FixedUpText(GetFieldName(col1)))
                                Dim newTag As String = uniqueIDValue & "," & typeInTag & "," & col2 & "," & col3 & "," & col4 & "," & col5Ref
                                Try
                                    objM.setsymbolproperty(lineIndex, symbolindex, "SymbolTag", newTag)
                                Catch ex As Exception
                                    'ignore errors
                                End Try
                            End If

                        End If
                    End If
                End If
            Next
        Next

        'get sidekick to refresh itself to show the new symbol(s)
        Try
            objM.refresh()
        Catch ex As Exception
            'ignore errors
        End Try

    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        'exit
        Me.Hide()
        ' The form is hidden before QuitIfHost is called.
        QuitIfHost()
    End Sub

    Friend Sub RefreshProfileList()

        'stop the combo's change handling while it is rebuilt
        Dim wasLoading As Boolean = mProfileComboLoading
        mProfileComboLoading = True
        Try
            Dim selectedProfile As String
            Dim profileSets As String = Getregistrysetting("ExcelMappingSets", "")
            ' The current text is captured before Clear and put back after the rebuild.
            selectedProfile = CB_Profiles.Text
            CB_Profiles.Items.Clear()

            ' An empty or missing ExcelMappingSets value leaves the list empty.
            For Each profileName As String In Split(profileSets, ",")
                profileName = Trim(profileName)
                If Len(profileName) >= 1 Then
                    'numbered mapping sets are only listed if they have been saved
                    If Regex.IsMatch(profileName, "^ExcelMap\d+$", RegexOptions.IgnoreCase) Then
                        If Len(Trim(Getregistrysetting(profileName, "") & "")) < 1 Then
                            Continue For
                        End If
                    End If
                    CB_Profiles.Items.Add(profileName)
                End If
            Next

            CB_Profiles.Text = selectedProfile
        Finally
            ' This runs in Finally, so the flag is restored even if reading the registry or
            ' filling the list throws.
            mProfileComboLoading = wasLoading
        End Try

    End Sub

End Class 'end Class FormXLSMainWindow

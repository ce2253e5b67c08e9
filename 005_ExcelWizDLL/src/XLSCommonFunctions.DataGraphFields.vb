' Lists the sheet columns that can be charted and helps the data-graph dialog show its stored
' settings. DataGraphFieldList keeps each column whose header is non-blank, is not "none", and
' passes IsNumericSheetColumn. That test reads the module's sheet cache when it covers the column,
' otherwise the live range, and sends each cell to CountNumericCell. Other helpers pick combo
' items, check spinner values, render a clipboard preview and keep the wizard-entry flag in the
' registry.
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports Microsoft.Office.Interop.Excel

Partial Public Module XLSCommonFunctions

	Public Function DataGraphFieldList() As String()
		Dim names As New List(Of String)
		' "none" always comes first, and a header spelled "none" is skipped below so it cannot
		' appear twice.
		names.Add("none")
		Try
			Dim col As Integer
			For col = 1 To Lastcol
				Dim txt As String = Trim(GetFieldName(col) & "")
				If Len(txt) > 0 AndAlso LCase(txt) <> "none" AndAlso IsNumericSheetColumn(col) Then names.Add(txt)
			Next col
		Catch ex As Exception
			' On error, the names gathered so far are still returned.
			Logerrormessage("E1", "DataGraphFieldList")
		End Try
		Return names.ToArray()
	End Function

	Public Function IsNumericSheetColumn(ByVal col As Integer) As Boolean
		' Numeric = every populated cell (below header) is numeric or empty; at least one numeric.
		Try
			If col < 1 Then Return False
			Dim numeric As Integer = 0
			Dim other As Integer = 0
			' The cache is used only when col lies within the cached columns; row 1 is the header,
			' so counting starts at row 2.
			If mSheetCacheActive AndAlso col <= mCacheCols Then
				Dim r As Integer
				For r = 2 To mCacheRows
					CountNumericCell(mCacheValues(r, col), mCacheTypes(r, col), numeric, other)
				Next r
			Else
				If Lastrow < 2 Then Return False
				CurrentWS = WorkingSheet()
				CurrentRange = RetrieveRange()
				Dim vals = CurrentRange.Columns(col).Value
				If vals Is Nothing Then Return False
				If IsArray(vals) Then
					Dim r As Integer
					For r = 2 To Lastrow
						Dim v = vals(r, 1)
						CountNumericCell(v, CacheTypeToken(v), numeric, other)
					Next r
				Else
					' A non-array value is treated as not numeric.
					Return False
				End If
			End If
			' Example: cells 3, "" and "4.5" give numeric=2 and other=0, so True; one "n/a" cell
			' makes it False.
			Return numeric > 0 AndAlso other = 0
		Catch ex As Exception
			Logerrormessage("E1", "IsNumericSheetColumn")
			Return True
		End Try
	End Function

	Private Sub CountNumericCell(ByVal v As Object, ByVal kind As String, ByRef numeric As Integer, ByRef other As Integer)
		If v Is Nothing Then Exit Sub
		Select Case kind
			Case "empty"
				Exit Sub
			Case "number"
				numeric += 1
			Case "text"
				Dim s As String = Trim(CStr(v) & "")
				If Len(s) = 0 Then Exit Sub
				Dim d As Double
				' Text counts as numeric if it parses under the current culture, so
				' NumberStyles.Any also accepts thousands separators and currency symbols.
				If Double.TryParse(s, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d) Then numeric += 1 Else other += 1
			Case Else
				other += 1
		End Select
	End Sub

	Public Sub SelectDataGraphCombo(ByVal cb As ComboBox, ByVal want As String)
		Dim wantFixed As String = FixedUpText(want & "")
		Dim i As Integer
		For i = 0 To cb.Items.Count - 1
			' Both sides go through FixedUpText; with no match the first item is selected.
			If FixedUpText(CStr(cb.Items(i))) = wantFixed Then
				cb.SelectedIndex = i
				Exit Sub
			End If
		Next i
		If cb.Items.Count > 0 Then cb.SelectedIndex = 0
	End Sub

	Public Function DataGraphHeightValue(ByVal stored As String, ByVal nud As NumericUpDown) As Decimal
		' Return a valid numeric-updown value; fall back to 1.5 for unset/missing settings
		Try
			' Val reads only a leading number, so "abc" gives 0, which falls back to 1.5 only if 0
			' is outside the spinner's range.
			Dim v As Decimal = CDec(Val(Trim(stored & "")))
			If v < nud.Minimum OrElse v > nud.Maximum Then Return CDec(1.5)
			Return v
		Catch ex As Exception
			Return CDec(1.5)
		End Try
	End Function

	Public Sub ShowDataGraphPreview(ByVal pic As PictureBox)
		' Render the chart via the object's bitmap copy into pic.Image
		Try
			If objMilestonesTemp Is Nothing OrElse pic Is Nothing Then Exit Sub
			' Clearing first means a failed copy makes GetImage return Nothing, so the previous
			' picture stays.
			My.Computer.Clipboard.Clear()
			objMilestonesTemp.SetInternetPublishingOptions(2, "0", 1, 1, 1, 1, "DDTest", 70, 2, 1, 1, 1, 1, 1, 1, 1)
			objMilestonesTemp.copybitmaptoclipboard(1)
			Dim img As System.Drawing.Image = My.Computer.Clipboard.GetImage()
			If img IsNot Nothing Then pic.Image = img
		Catch ex As Exception
			Logerrormessage("E1", "ShowDataGraphPreview")
		End Try
	End Sub

	Public Function DataGraphLineColor(ByVal n As Integer) As Integer
		' Cycle blue/cyan/yellow-ish so neighbouring lines stay distinguishable
		Select Case ((n - 1) Mod 3) + 1
			Case 1 : Return RGB(0, 0, 255)
			Case 2 : Return RGB(0, 255, 255)
			Case Else : Return RGB(255, 255, 128)
		End Select
	End Function

	Public Function BuildCameFromWizard() As Boolean
		' True when the last build was recorded as coming from the wizard.
		Return Getregistrysettinginteger("xlswizardpath", "0") = 1
	End Function

	Public Sub NoteBuildEntry(ByVal fromWizard As Boolean)
		' Reset the build-page visited flags and remember whether this build came from
		' the wizard.
		mLayoutPageVisited = False
		mPageSizeTaken = False
		mGridlinePageVisited = False
		' BuildCameFromWizard reads this key back and treats only 1 as a wizard entry.
		Saveregistrysetting("xlswizardpath", If(fromWizard, "1", "0"))
	End Sub

	Public Function CustomSymbologyWasChosen() As Boolean
		' True when the wizard ran and the stored symbology type is the custom option.
		If iCoded = 1 Then Return False
		If Not BuildCameFromWizard() Then Return False
		Return FixedUpText(Getregistrysetting("xlssymbologytype", "")) = "ganttbars-customsymbology"
	End Function

End Module

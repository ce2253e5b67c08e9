Partial Public Class FormXLSMainWindow
    Inherits System.Windows.Forms.Form

    ' Signature of the data-bearing portion of the current sheet (file name + sheet name + last column + last row).
    ' Lets us tell whether the field-list combo boxes are already populated for this sheet - and this size of
    ' data - so we can skip repopulating them on every Fields dialog open.

    ' Cached header row (column 1 .. Lastcol) so Cells(1, i).Value is not re-read from Excel for every
    ' combo item / detection candidate. Rebuilt by SetupUsedRange().


    ' redone 2 July 2021
    Private Sub addfieldstoDB()
        'this copies all the fields into the fields collection
        StartupTrace("addfieldstoDB")
        ' The used range must be recalculated first, because Lastcol and Lastrow feed both sheet
        ' keys below.
        SetupUsedRange()
        ptemplatename = Getregistrysetting("ptemplatename", "finishdatesscattered")

        Dim Lastfield As String

        ' only repopulate the field lists when the sheet, or the size of its data, has changed
        ' (or they are still empty) - this makes re-opening the Fields dialog quick.
        Dim mySheetKey As String
        ' The signature already holds Lastcol; adding Lastrow means a change in row count also
        ' repopulates. A 6-column, 120-row sheet gives "<workbook>|<sheet>|6|6|120".
        mySheetKey = CurrentSheetSignature() & "|" & Lastcol & "|" & Lastrow
        ' The item count check repopulates the combos when they are still empty even though the
        ' key matches.
        If mySheetKey <> mFieldListsKey OrElse FormXLSMapFields.Instance.CB_UniqueID.Items.Count < 1 Then
            PopulateFieldCombos()
            mFieldListsKey = mySheetKey
        End If

        Lastfield = Getregistrysetting("ExcelCurrentMap", "")
        ' Positions are fixed: 0 UniqueID, 1 Start, 2 Finish, 3 Name, 4 percent complete, 5
        ' outline level, 6-9 baseline and actual dates, 10-14 Date1-5, 15-32 text, note and column
        ' indices. Reordering them misreads every saved map.
        Dim fields() As String = Split(Lastfield, ",")
        ' Split of an empty setting gives an empty array, so lastsub is -1 and nothing is
        ' restored.
        Dim lastsub As Integer = UBound(fields)

        Try
            If lastsub > -1 Then
                ' Each saved entry is a combo index, converted from the string on assignment. A
                ' non-numeric or out-of-range entry throws, and the Catch skips all the later
                ' positions, not just that one.
                FormXLSMapFields.Instance.CB_UniqueID.SelectedIndex = fields(0)
            End If
            If lastsub > 0 Then
                FormXLSMapFields.Instance.CB_StartDate.SelectedIndex = fields(1)
            End If
            If lastsub > 1 Then
                FormXLSMapFields.Instance.CB_FinishDate.SelectedIndex = fields(2)
            End If
            If lastsub > 2 Then
                FormXLSMapFields.Instance.CB_Name.SelectedIndex = fields(3)
            End If
            If lastsub > 3 Then
                FormXLSMapFields.Instance.CB_PercentComplete.SelectedIndex = fields(4)
            End If
            If lastsub > 4 Then
                ' A value of -1 selects the row groups entry wherever it sits; a number that
                ' cannot be parsed becomes 0, which is "none".
                SelectOutlineLevelIndex(SmartStringToInt(fields(5), 0))
            End If
            If lastsub > 5 Then
                FormXLSMapFields.Instance.CB_BaselineStart.SelectedIndex = fields(6)
            End If
            If lastsub > 6 Then
                FormXLSMapFields.Instance.CB_BaselineFinish.SelectedIndex = fields(7)
            End If
            If lastsub > 7 Then
                FormXLSMapFields.Instance.CB_ActualStart.SelectedIndex = fields(8)
            End If
            If lastsub > 8 Then
                FormXLSMapFields.Instance.CB_ActualFinish.SelectedIndex = fields(9)
            End If
            If lastsub > 9 Then
                FormXLSMapFields.Instance.CB_Date1.SelectedIndex = fields(10)
            End If
            If lastsub > 10 Then
                FormXLSMapFields.Instance.CB_Date2.SelectedIndex = fields(11)
            End If
            If lastsub > 11 Then
                FormXLSMapFields.Instance.CB_Date3.SelectedIndex = fields(12)
            End If
            If lastsub > 12 Then
                FormXLSMapFields.Instance.CB_Date4.SelectedIndex = fields(13)
            End If
            If lastsub > 13 Then
                FormXLSMapFields.Instance.CB_Date5.SelectedIndex = fields(14)
            End If
            FormXLSMapFields.Instance.SelectIconByName()
            If lastsub > 14 Then
                iStartText1 = fields(15)
            End If
            If lastsub > 15 Then
                iStartText2 = fields(16)
            End If
            If lastsub > 16 Then
                iStartText3 = fields(17)
            End If
            If lastsub > 17 Then
                iStartNote = fields(18)
            End If
            If lastsub > 18 Then
                iFinishText1 = fields(19)
            End If
            If lastsub > 19 Then
                iFinishText2 = fields(20)
            End If
            If lastsub > 20 Then
                iFinishText3 = fields(21)
            End If
            If lastsub > 21 Then
                iFinishNote = fields(22)
            End If
            If lastsub > 22 Then
                iColumnLeft1 = fields(23)
            End If
            If lastsub > 23 Then
                iColumnLeft2 = fields(24)
            End If
            If lastsub > 24 Then
                iColumnLeft3 = fields(25)
            End If
            If lastsub > 25 Then
                iColumnLeft4 = fields(26)
            End If
            If lastsub > 26 Then
                iColumnLeft5 = fields(27)
            End If
            If lastsub > 27 Then
                iColumnRight1 = fields(28)
            End If
            If lastsub > 28 Then
                iColumnRight2 = fields(29)
            End If
            If lastsub > 29 Then
                iColumnRight3 = fields(30)
            End If
            If lastsub > 30 Then
                iColumnRight4 = fields(31)
            End If
            If lastsub > 31 Then
                iColumnRight5 = fields(32)
            End If

        Catch ex As Exception
        End Try

        ' auto-detect the field mapping for this sheet if the saved map is missing or predates it,
        ' and remember the sheet so it is not guessed at again every time the fields dialog opens
        Dim sheetSig As String = CurrentSheetSignature()
        ' Because the signature includes Lastcol, adding or removing a data column also lands here
        ' and replaces a hand-made mapping with a fresh guess.
        If Trim(If(Lastfield, "")) = "" OrElse sheetSig <> Getregistrysetting("LastFieldMapSheet", "") Then
            ' AutoDetectFields does not touch the text and note indices, so they are cleared here;
            ' otherwise values restored from the previous sheet's map would carry over.
            iStartText1 = 0
            iStartText2 = 0
            iStartText3 = 0
            iStartNote = 0
            iFinishText1 = 0
            iFinishText2 = 0
            iFinishText3 = 0
            iFinishNote = 0
            AutoDetectFields()
            ' The guessed selections are read back and then saved, and the sheet is recorded, so
            ' the next open on this sheet restores the map instead of guessing again.
            GetSelections()
            SaveExcelColumns("ExcelCurrentMap")
            Saveregistrysetting("LastFieldMapSheet", sheetSig)
        End If
    End Sub

    Private Sub PopulateFieldCombos()
        ' add the column names to all the field lists
        Dim allcombos() As ComboBox = {FormXLSMapFields.Instance.CB_UniqueID, FormXLSMapFields.Instance.CB_StartDate, FormXLSMapFields.Instance.CB_FinishDate, FormXLSMapFields.Instance.CB_Name,
            FormXLSMapFields.Instance.CB_PercentComplete, FormXLSMapFields.Instance.CB_OutlineLevel, FormXLSMapFields.Instance.CB_BaselineStart, FormXLSMapFields.Instance.CB_BaselineFinish,
            FormXLSMapFields.Instance.CB_ActualStart, FormXLSMapFields.Instance.CB_ActualFinish, FormXLSMapFields.Instance.CB_Date1, FormXLSMapFields.Instance.CB_Date2,
            FormXLSMapFields.Instance.CB_Date3, FormXLSMapFields.Instance.CB_Date4, FormXLSMapFields.Instance.CB_Date5, FormXLSMapFields.Instance.CB_Icon}

        ' build the shared item list once, then push it into every combo - far cheaper than
        ' rebuilding the list and adding items one by one
        Dim itemList As New List(Of String)
        itemList.Add("none")
        Dim i As Integer
        ' Column i of the used range lands at combo index i because "none" sits at index 0;
        ' SetFieldFromHeader and the saved map both rely on that one-to-one numbering.
        For i = 1 To Lastcol
            itemList.Add(GetHeaderName(i))
        Next
        Dim items() As String = itemList.ToArray()

        For Each cb As ComboBox In allcombos
            cb.BeginUpdate()
            Try
                cb.Items.Clear()
                cb.Items.AddRange(items)
            Finally
                cb.EndUpdate()
            End Try
        Next

        ' Only the outline combo gets this entry, at index Lastcol + 1, so its position moves with
        ' the column count and it is found by text rather than by a stored index.
        FormXLSMapFields.Instance.CB_OutlineLevel.Items.Add("(Excel row groups)")

        FormXLSMapFields.Instance.SelectIconByName()

    End Sub

    Private Sub SelectOutlineLevelIndex(idx As Integer)
        ' select outline level combo by numeric index:
        ' -1 means the Excel row groups entry, an index within the list selects that item,
        ' anything else defaults to none
        Try
            If idx = -1 Then
                FormXLSMapFields.Instance.CB_OutlineLevel.SelectedIndex = FormXLSMapFields.Instance.CB_OutlineLevel.Items.IndexOf("(Excel row groups)")
            ElseIf idx >= 0 AndAlso idx < FormXLSMapFields.Instance.CB_OutlineLevel.Items.Count Then
                FormXLSMapFields.Instance.CB_OutlineLevel.SelectedIndex = idx
            Else
                FormXLSMapFields.Instance.CB_OutlineLevel.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BTN_AutoDetect_Click(sender As Object, e As EventArgs) Handles BTN_AutoDetect.Click
        ' auto detect fields and open the fields dialog
        ForceAutoDetect()
        ' The guess is made and saved before the dialog opens, so the dialog shows it for
        ' checking.
        OpenMapFields()
    End Sub

    Public Sub PrepareMapForLink()
        ' called by link options just before the first link is run. If the fields dialog
        ' was never opened, make sure a field mapping gets established now - guess one from
        ' the column headers if necessary - so the link has the information it needs.
        Try
            addfieldstoDB()
            ' Without a loaded profile the mapping is re-guessed only when no map has been recorded
            ' for this sheet, so a saved or hand-made one is kept.
            If Not bProfileLoaded AndAlso CurrentSheetSignature() <> Getregistrysetting("LastFieldMapSheet", "") Then
                ' the AddFieldsToDB pass may not have auto-detected the mapping yet
                ForceAutoDetect()
            End If
            ' Make sure the cached field selections are up to date for the current sheet so a
            ' freshly auto-detected mapping is used for the link (not the previous sheet's).
            GetSelections()
        Catch ex As Exception
            ' Errors are logged and swallowed, so the link still runs with whatever mapping was
            ' established.
            logerrormessage("E1", "PrepareMapForLink")
        End Try
    End Sub

    Public Sub OpenMapFields()
        ' open the fields dialog, then refresh the mapping summary once it is closed
        NoteFormPositionForNext(Me)
        Try
            FormXLSMapFields.Instance.ShowDialog(Me)
        Catch ex As Exception
            logerrormessage("E1", "OpenMapFields")
        End Try
        ' The summary is refreshed even if the dialog failed to show.
        UpdateMapSummary()
    End Sub

    Public Sub UpdateMapSummary()
        ' show the current field mapping status on the mapping summary label
        Try
            Dim parts As New List(Of String)
            ' SelectedIndex > 0 excludes both "none" (0) and no selection (-1).
            If FormXLSMapFields.Instance.CB_Name.SelectedIndex > 0 Then parts.Add("Name")
            If FormXLSMapFields.Instance.CB_StartDate.SelectedIndex > 0 Then parts.Add("Start")
            If FormXLSMapFields.Instance.CB_FinishDate.SelectedIndex > 0 Then parts.Add("Finish")
            If FormXLSMapFields.Instance.CB_UniqueID.SelectedIndex > 0 Then parts.Add("Unique ID")
            If FormXLSMapFields.Instance.CB_PercentComplete.SelectedIndex > 0 Then parts.Add("% complete")
            ' The row groups entry counts as mapped here.
            If FormXLSMapFields.Instance.CB_OutlineLevel.SelectedIndex > 0 Then parts.Add("Outline level")
            If FormXLSMapFields.Instance.CB_Icon.SelectedIndex > 0 Then parts.Add("Icon")

            Dim others As Integer = 0
            For Each cb As ComboBox In {FormXLSMapFields.Instance.CB_Date1, FormXLSMapFields.Instance.CB_Date2, FormXLSMapFields.Instance.CB_Date3,
                FormXLSMapFields.Instance.CB_Date4, FormXLSMapFields.Instance.CB_Date5, FormXLSMapFields.Instance.CB_BaselineStart,
                FormXLSMapFields.Instance.CB_BaselineFinish, FormXLSMapFields.Instance.CB_ActualStart, FormXLSMapFields.Instance.CB_ActualFinish}
                If cb.SelectedIndex > 0 Then others += 1
            Next
            ' Two mapped extra dates give "2 other dates", one gives "1 other date".
            If others > 0 Then parts.Add(others & " other date" & If(others = 1, "", "s"))

            Dim missing As String = MissingRequiredFields()
            mMapMissing = missing
            mMapDateProblems = DateMappingProblems()

            ' Missing required fields take precedence in the text; the colour below still flags
            ' either problem.
            If parts.Count = 0 Then
                LBL_MapSummary.Text = "Nothing mapped yet"
            ElseIf Len(missing) > 0 Then
                LBL_MapSummary.Text = "Mapped: " & String.Join(", ", parts.ToArray()) & "  (missing: " & missing & ")"
            ElseIf Len(mMapDateProblems) > 0 Then
                LBL_MapSummary.Text = "Mapped: " & String.Join(", ", parts.ToArray()) & "  (no dates found in the Start or Finish column)"
            Else
                LBL_MapSummary.Text = "Mapped: " & String.Join(", ", parts.ToArray())
            End If
            LBL_MapSummary.ForeColor = If(Len(missing) > 0 OrElse Len(mMapDateProblems) > 0, XLSTheme.Bad, XLSTheme.Text)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ForceAutoDetect()
        ' discard the saved field mapping and re-guess it from the column headers
        Try
            SetupUsedRange()
            PopulateFieldCombos()
            AutoDetectFields()
            GetSelections()
            ' Saved immediately, so the guess replaces the stored map even if the dialog is then
            ' cancelled.
            SaveExcelColumns("ExcelCurrentMap")
            Saveregistrysetting("LastFieldMapSheet", CurrentSheetSignature())
            UpdateMapSummary()
        Catch ex As Exception
            logerrormessage("E1", "ForceAutoDetect")
        End Try
    End Sub

    Public Sub AutoDetectFields()
        ' guess the field mapping from the column headers.
        ' Headers are normalised (case/spaces/punctuation removed) and each field takes the first column
        ' that matches one of the known variants of its name. Columns are claimed by the first (most
        ' specific) search pattern that finds them.
        Try
            SetupUsedRange()
            ' Sized 0..Lastcol so used(i) lines up with column i; index 0 goes unused.
            Dim used(Lastcol) As Boolean

            ' start from nothing each time this is called - auto detect deliberately overrides the existing mapping
            FormXLSMapFields.Instance.CB_UniqueID.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_StartDate.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_FinishDate.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_Name.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_PercentComplete.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_OutlineLevel.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_BaselineStart.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_BaselineFinish.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_ActualStart.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_ActualFinish.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_Date1.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_Date2.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_Date3.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_Date4.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_Date5.SelectedIndex = 0
            FormXLSMapFields.Instance.CB_Icon.SelectedIndex = 0

            ' specific names first so that e.g. "Baseline Start" (MSP) isn't grabbed by the plain start date.
            ' The first pass only accepts headers that equal a variant as a whole; the second pass then allows
            ' headers that merely contain a variant, so the looser matches only pick up what is left over.
            Dim exactMatch As Boolean
            ' A field set in the exact pass is skipped in the loose pass, so a loose match only
            ' ever claims a column that no exact match took.
            For Each exactMatch In {True, False}
                ' Baseline and actual dates come before plain Start and Finish: in the loose pass
                ' "baselinestart" contains "start" and would otherwise be taken as the start date.
                SetFieldFromHeader(FormXLSMapFields.Instance.CB_BaselineStart, used, exactMatch, "baselinestart", "blstart", "basestartdate", "primarybasestartdate")
                SetFieldFromHeader(FormXLSMapFields.Instance.CB_BaselineFinish, used, exactMatch, "baselinefinish", "baselineend", "blfinish", "baseenddate", "primarybaseenddate")
                SetFieldFromHeader(FormXLSMapFields.Instance.CB_ActualStart, used, exactMatch, "actualstart", "actstart", "actstartdate")
                SetFieldFromHeader(FormXLSMapFields.Instance.CB_ActualFinish, used, exactMatch, "actualfinish", "actualend", "actfinish", "actenddate")
                ' Date1-Date5 are left out of the loose pass because "date10" contains "date1".
                If exactMatch Then
                    ' Date1-Date5 only pick up columns called exactly that
                    SetFieldFromHeader(FormXLSMapFields.Instance.CB_Date1, used, exactMatch, "date1")
                    SetFieldFromHeader(FormXLSMapFields.Instance.CB_Date2, used, exactMatch, "date2")
                    SetFieldFromHeader(FormXLSMapFields.Instance.CB_Date3, used, exactMatch, "date3")
                    SetFieldFromHeader(FormXLSMapFields.Instance.CB_Date4, used, exactMatch, "date4")
                    SetFieldFromHeader(FormXLSMapFields.Instance.CB_Date5, used, exactMatch, "date5")
                End If
                SetFieldFromHeader(FormXLSMapFields.Instance.CB_Icon, used, exactMatch, "icon", "icons", "emoji", "emojis")
                SetFieldFromHeader(FormXLSMapFields.Instance.CB_OutlineLevel, used, exactMatch, "outlinelevel", "outline", "wbslevel", "level")
                ' "%" and "percent" both normalise to "percent", so either spelling matches "%
                ' Complete" and "Percent Complete" alike.
                SetFieldFromHeader(FormXLSMapFields.Instance.CB_PercentComplete, used, exactMatch, "percentcomplete", "%complete", "completepct", "calcphyscompletepct", "percentcomp", "%comp", "%cpt", "%cmplt", "%cmp", "pctcomplete", "pctcomp", "pctcmplt", "pctcpt", "%done", "percentdone", "%", "%%", "pct", "percent", "progress")
                SetFieldFromHeader(FormXLSMapFields.Instance.CB_Name, used, exactMatch, "taskname", "activityname", "name", "task", "activity", "description", "title")
                SetFieldFromHeader(FormXLSMapFields.Instance.CB_StartDate, used, exactMatch, "startdate", "start", "begin", "plannedstart", "scheduledstart")
                SetFieldFromHeader(FormXLSMapFields.Instance.CB_FinishDate, used, exactMatch, "finishdate", "finish", "enddate", "end", "duedate", "due", "plannedfinish")
                ' UniqueID goes last because its loose variant "id" occurs inside many unrelated
                ' headers; by then the other fields have claimed their columns.
                SetFieldFromHeader(FormXLSMapFields.Instance.CB_UniqueID, used, exactMatch, "uniqueid", "taskid", "taskcode", "activityid", "uid", "id")
            Next

            ' The outline level is often held in the workbook's own row grouping rather than in a column.
            ' Default it to Excel's row groups whenever no outline column could be found and the sheet
            ' actually has row groups. A real outline column is still preferred.
            If FormXLSMapFields.Instance.CB_OutlineLevel.SelectedIndex = 0 AndAlso SheetHasRowGroups() Then
                SelectOutlineLevelIndex(-1)   ' the (Excel row groups) entry
            End If
        Catch ex As Exception
            logerrormessage("E1", "AutoDetectFields")
        End Try
    End Sub

    Private Function NormalizeHeader(s As String) As String
        ' reduce a header to just lower case letters/digits (with % spelled out as "percent") so that trivial
        ' differences in wording/spacing/capitalisation don't prevent a match
        Dim result As New System.Text.StringBuilder
        Dim c As Char
        ' The "%" is spelled out before non-alphanumerics are stripped, otherwise it would vanish;
        ' "% Done" becomes "percentdone". Appending "" turns Nothing into an empty string.
        Dim t As String = Replace(LCase(Trim(s & "")), "%", "percent")
        For Each c In t
            If Char.IsLetterOrDigit(c) Then result.Append(c)
        Next
        Return result.ToString()
    End Function

    Private Sub SetFieldFromHeader(cb As ComboBox, ByRef used() As Boolean, exactMatch As Boolean, ParamArray patterns() As String)
        ' if this field hasn't already been set, look for a column whose header matches one of the known name
        ' variants. exactMatch=True requires the whole header to equal the variant; False allows the header to
        ' merely contain it (looser, for variants where extra words sneak in). Columns already claimed by an
        ' earlier, more specific search are never checked again
        If cb.SelectedIndex > 0 Then Exit Sub   ' already set, don't touch it
        Dim pat As String
        Dim i As Integer
        Dim hdr As String
        For Each pat In patterns
            pat = NormalizeHeader(pat)
            ' A pattern that normalises to nothing is skipped, because every header contains the
            ' empty string and would otherwise be matched in the loose pass.
            If Len(pat) < 1 Then Continue For
            For i = 1 To Lastcol
                If used(i) Then Continue For
                ' A blank column is listed under a placeholder name, which could otherwise match a
                ' pattern.
                If HeaderIsBlank(i) Then Continue For   ' a blank column is never a field
                hdr = NormalizeHeader(GetHeaderName(i))
                If (exactMatch AndAlso hdr = pat) OrElse (Not exactMatch AndAlso hdr.Contains(pat)) Then
                    ' Column i is combo item i, since item 0 is "none".
                    cb.SelectedIndex = i
                    used(i) = True
                    Exit Sub
                End If
            Next
        Next
    End Sub

    Public Function CurrentSheetSignature() As String
        ' cheap fingerprint of the data-bearing portion of the current sheet (file, sheet, last column).
        ' changes whenever the workbook is switched, a sheet is switched, or the sheet gains/loses columns
        ' of data - which is when the field lists need to be repopulated and re-detected.
        Dim result As String = ""
        Try
            ' Returns an empty string when no workbook or sheet is active. Lastcol is read as it
            ' stands, so SetupUsedRange must run first for the value to describe this sheet.
            result = CommonExcelObject.ActiveWorkbook.Name & "|" & CommonExcelObject.ActiveSheet.Name & "|" & Lastcol
        Catch ex As Exception
        End Try
        Return result
    End Function

    Private Sub SetupUsedRange()
        ' set up the current range
        If CommonExcelObject IsNot Nothing Then
            CurrentWS = CType(WorkingSheet(), Microsoft.Office.Interop.Excel.Worksheet)
            ' The used range need not start at A1; Lastcol and Lastrow are counts within it, and
            ' "row 1" and "column i" elsewhere are relative to it.
            CurrentRange = CurrentWS.UsedRange
            NoteUsedRangeStart(CurrentRange)
            Lastcol = CurrentRange.Columns.Count
            Lastrow = CurrentRange.Rows.Count
            ' refresh the cached header row - this is the right place as the used range has just been recalculated
            LoadHeaderCache()
        End If
    End Sub

    Private Sub LoadHeaderCache()
        ' read the whole header row (row 1, columns 1..Lastcol) in one shot into an in-memory array so the
        ' per-item lookups don't each have to make a separate Excel COM call
        Try
            ' Resized before the early exit so a stale header row from another sheet is never
            ' reused; index 0 is unused.
            ReDim mHeaderCache(Lastcol)
            If Lastcol < 1 Then Exit Sub
            Dim headers = CurrentRange.Rows(1).Value
            If Lastcol = 1 Then
                ' reading a single cell returns the value itself, not a 1-by-1 array
                mHeaderCache(1) = CStr(headers & "")
            Else
                Dim i As Integer
                For i = 1 To Lastcol
                    ' A multi-cell read returns a 1-based two-dimensional array, hence (1, i).
                    Dim v = headers(1, i)
                    mHeaderCache(i) = If(v Is Nothing, "", CStr(v))
                Next
            End If
        Catch
            ' fall back to per-cell reads if the bulk read isn't possible
            Try
                ' Resized again to drop any values the failed bulk read left behind.
                ReDim mHeaderCache(Lastcol)
                Dim i As Integer
                For i = 1 To Lastcol
                    Try
                        mHeaderCache(i) = CStr(CurrentRange.Cells(1, i).value)
                    Catch
                        mHeaderCache(i) = ""
                    End Try
                Next
            Catch
            End Try
        End Try
    End Sub

    Private Function GetHeaderName(WhichColumn As Integer) As String
        ' get header name for the column - from the cache when available, otherwise read from Excel
        If WhichColumn < 1 Then Return "none"
        ' A column beyond the cache is read live from Excel instead.
        If mHeaderCache IsNot Nothing AndAlso WhichColumn <= UBound(mHeaderCache) Then
            Dim cached As String = mHeaderCache(WhichColumn)
            If cached Is Nothing OrElse Len(Trim(cached)) < 1 Then Return BlankHeaderName(WhichColumn)
            Return cached
        End If
        Dim name As String = "none"
        Try
            Dim value As String = CurrentRange.Cells(1, WhichColumn).value
            If value Is Nothing OrElse Len(Trim(value)) < 1 Then
                name = BlankHeaderName(WhichColumn)
            Else
                name = value
            End If
        Catch
            name = "none"
        End Try
        Return name
    End Function

    Private Function HeaderIsBlank(WhichColumn As Integer) As Boolean
        ' is this column's header cell blank ?
        If WhichColumn < 1 Then Return True
        If mHeaderCache IsNot Nothing AndAlso WhichColumn <= UBound(mHeaderCache) Then
            Dim cached As String = mHeaderCache(WhichColumn)
            Return (cached Is Nothing OrElse Len(Trim(cached)) < 1)
        End If
        Try
            Return Len(Trim(CurrentRange.Cells(1, WhichColumn).value & "")) < 1
        Catch
            Return True
        End Try
    End Function

    Private Sub GroupBox4_Enter(sender As Object, e As EventArgs) Handles GroupBox4.Enter

    End Sub

    Private Sub FormXLSMainWindow_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' draw this window as a card
        SetPictureIcons()
        MakeCard(Me)
        ' Shows the mapping state as soon as the window opens, before the Fields dialog has been
        ' used.
        UpdateMapSummary()
    End Sub

    Private Sub SetPictureIcons()
        Dim s As Double = 1
        Try
            Using g As Drawing.Graphics = Me.CreateGraphics()
                ' Icon scale relative to 96 DPI; a 144 DPI screen gives 1.5. It stays 1 if the DPI
                ' cannot be read.
                If g.DpiX > 0 Then s = g.DpiX / 96
            End Using
        Catch
        End Try
        SetPictureIcon(BTN_Swim, "swimlane", s)    ' swimlane tab
        SetPictureIcon(BTN_Wizard, "wizard", s)  ' wizard tab
        SetPictureIcon(BTNBuiltin, "builtin", s)    ' builtin tab
    End Sub

End Class

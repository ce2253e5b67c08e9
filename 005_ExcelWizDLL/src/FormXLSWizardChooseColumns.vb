' Lets the user assign spreadsheet fields to the chart's ten wizard columns (chart columns 1-5 on
' the left and 11-15 on the right) and shows a live preview of the result. Each time the form
' becomes visible, the combos are filled from the sheet's headings. Their selections then come
' either from the chart's own column tags, when a template is loaded or the chart owns its
' columns, or from the excolumnleft/excolumnright registry keys. Those choices flow through the
' shared columnleft/columnright arrays into Formatcolumnswizard, which formats the chart columns,
' fits their widths and widens the page. Three flags (mLoadingCols, mApplyingSavedColumns,
' mUserColumnChange) decide whether a combo change is ignored, applied only to the columns that
' differ from the chart, or applied to every column.
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.Office.Core
Imports System.Drawing.Printing
Public Class FormXLSWizardChooseColumns
    Private Sub WIZNEXTBUTTON_Click(sender As Object, e As EventArgs)
        Savecolumnstoregistry()

    End Sub

    ''' <summary>
    ''' Goes back to the symbology form when BuildCameFromWizard is true, otherwise to the chart
    ''' type form. The target form is recreated only if it was never built or has been disposed.
    ''' </summary>
    Private Sub WIZBACKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZBACKBUTTON.Click

        If BuildCameFromWizard() Then
            If FormXLSWizardChooseSymbologyx Is Nothing OrElse FormXLSWizardChooseSymbologyx.IsDisposed = True Then
                FormXLSWizardChooseSymbologyx = New FormXLSWizardChooseSymbology
            End If
            ShowNextXLSForm(FormXLSWizardChooseSymbologyx, Me)

        Else
            If FormXLSWizardChartTypex Is Nothing OrElse FormXLSWizardChartTypex.IsDisposed = True Then
                FormXLSWizardChartTypex = New FormXLSWizardChartType
            End If
            ShowNextXLSForm(FormXLSWizardChartTypex, Me)

        End If
    End Sub
    ''' <summary>
    ''' Saves the combo choices before moving on, so the text form and MakeChart read the current
    ''' columns from the registry.
    ''' </summary>
    Private Sub BTN_Next_Click(sender As Object, e As EventArgs) Handles BTN_Next.Click
        Savecolumnstoregistry()
        If FormXLSWizardAddTextx Is Nothing OrElse FormXLSWizardAddTextx.IsDisposed = True Then
            FormXLSWizardAddTextx = New FormXLSWizardAddText
        End If
        ShowNextXLSForm(FormXLSWizardAddTextx, Me)

    End Sub
    ''' <summary>
    ''' Only hides this form; QuitIfHost decides whether anything else closes.
    ''' </summary>
    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click

        Me.Hide()
        QuitIfHost()

    End Sub

    ''' <summary>
    ''' Saves the columns and then the profile, in that order, so the profile is written after the
    ''' new column choices. The chart is built only when ConfirmSymbolTextOrNotes returns True.
    ''' </summary>
    Private Sub BTN_MakeChart_Click(sender As Object, e As EventArgs) Handles BTN_MakeChart.Click
        Savecolumnstoregistry()

        SaveLoadedProfile()

        If ConfirmSymbolTextOrNotes(Me) Then

            Me.Hide()
            MakeChart()
        End If

    End Sub

    ''' <summary>
    ''' Renders the preview. It fills the chosen columns with placeholder text, copies the chart as
    ''' a bitmap to the clipboard and shows that image in Picture1. Clearing the clipboard first
    ''' means GetImage returns Nothing when the copy produced no image, so the old picture is left
    ''' in place instead of being replaced by stale clipboard content.
    ''' </summary>
    Public Sub showpreviewx()
        My.Computer.Clipboard.Clear()
        FillPreviewColumnsWithDummyData()
        objMilestonesTemp.SetInternetPublishingOptions(2, "0", 1, 1, 1, 1, "DDTest", 70, 2, 1, 1, 1, 1, 1, 1, 1)
        objMilestonesTemp.copybitmaptoclipboard(1)

        Try
            Dim ImageX As System.Drawing.Image = My.Computer.Clipboard.GetImage

            If ImageX Is Nothing Then

                Exit Sub

            End If

            ' The bitmap is copied and read a second time, and that second image is the one
            ' displayed.
            objMilestonesTemp.copybitmaptoclipboard(1)
            ImageX = My.Computer.Clipboard.GetImage

            Try

                Picture1.Image = ImageX
            Catch ExceptionOb As Exception

            End Try


        Catch ExceptionObj As Exception

            ' Any clipboard or copy failure is logged and the preview is simply left unchanged.
            Logerrormessage("E2", "refreshpictures")

            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Writes "xxx" into every line of each selected column so that the preview shows populated
    ''' columns without real task data. Nothing is written when the chart owns its columns, so its
    ''' real content is not overwritten.
    ''' </summary>
    Sub FillPreviewColumnsWithDummyData()

        Dim i As Integer

        Dim j As Integer

        Dim numberoflines As Integer


        If CurrentChartOwnsItsColumns() Then Exit Sub

        Try

            ' Reads the saved choices into columnleft/columnright, so the preview reflects the
            ' registry and not the combos directly; callers save the combos first.
            Getcolumnsfromregistry()
            numberoflines = SmartStringToInt(objMilestonesTemp.getnumberoflines, 0)

            ' A chart with no lines (or an unparsable count, which becomes 0) gets no placeholder
            ' cells.
            If numberoflines < 1 Then Exit Sub
            With objMilestonesTemp

                For i = 1 To numberoflines
                    ' Left column 1 is not filled here; only left columns 2-5 are.
                    For j = 2 To 5


                        If columnleft(j) <> "none" AndAlso columnleft(j) IsNot vbNullString AndAlso columnleft(j) <> "" Then
                            .putcell(i, j, "xxx")

                        End If

                    Next
                    ' Right combo j maps to chart column 10 + j; for example columnright(2) =
                    ' "finish" puts "xxx" in column 12 of every line.
                    For j = 1 To 5

                        If columnright(j) <> "none" AndAlso columnright(j) IsNot vbNullString AndAlso columnright(j) <> "" Then
                            .putcell(i, 10 + j, "xxx")

                        End If

                    Next  'right columns


                Next
            End With
        Catch ExceptionObj As Exception

            Logerrormessage("E1", "FillPreviewColumnsWithDummyData")



        End Try

    End Sub


    Private Sub FormXLSWizardChooseColumns_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Both Load handlers in this class run on load: this one positions the form, and the
        ' CardLoad handler applies the card style.
        MoveTheFormExcel(Me)

    End Sub


    ''' <summary>
    ''' Runs on every show, not just the first, so the combos and preview are rebuilt from the
    ''' current sheet and settings each time the wizard returns to this step. Hiding the form does
    ''' nothing.
    ''' </summary>
    Private Sub FormXLSWizardChooseColumns_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible = False Then Exit Sub

        InitColumns()

        Me.showpreviewx()

    End Sub
    Sub InitColumns()
        If IsUserTemplateLoaded() OrElse CurrentChartOwnsItsColumns() Then
            ' A template is loaded -- initialize the combos from the
            ' chart's columns so that Formatcolumnswizard (called via
            ' UpdatewizardcolumnsAndRefresh) does not overwrite it.
            InitColumnsFromTemplate()
        Else
            InitColumnsFromRegistry()
        End If
    End Sub

    'true when a saved template is currently loaded
    'In that case the wizard takes the columns from the chart
    'instead of from the saved wizard settings.
    Private Function IsUserTemplateLoaded() As Boolean
        Dim loadedtemplatefile As String
        ' The & "" turns a missing setting (Nothing) into an empty string before Trim. A saved
        ' path that no longer exists counts as no template.
        loadedtemplatefile = Trim(Getregistrysetting("excharttemplate", "") & "")
        Return Len(loadedtemplatefile) > 0 AndAlso System.IO.File.Exists(loadedtemplatefile)
    End Function
    'True while the combos are being populated.
    'SelectedIndexChanged fires (and runs Fixfields) while working
    'with the combos; that slows loading and can cause errors.
    Private mLoadingCols As Boolean
    'True while ApplySavedColumnsToChart is writing the saved columns
    'into the chart, so mColsToFormat applies only to that push, not
    'to later SelectedIndexChanged events.
    Private mApplyingSavedColumns As Boolean, mColsToFormat As HashSet(Of Integer)
    'True only while the user is changing the columns directly
    '(SelectedIndexChanged -> Fixfields).  While True, Formatcolumnswizard
    'formats every column; while False it formats only the columns
    'that differ from the chart.
    Private mUserColumnChange As Boolean
    'Estimated width of a column, in inches:
    'character width plus padding.  FitColumnWidthsToContent uses the
    'wider of the values estimate and the heading estimate.
    Private Const ColCharInches As Double = 0.075
    ''' <summary>
    ''' For example, a 10-character value estimates 10 × 0.075 + 0.2 = 0.95 inches, and an empty
    ''' value still gets the 0.2-inch pad.
    ''' </summary>
    Private Const ColPadInches As Double = 0.2
    Sub InitColumnsFromTemplate()
        ' Loading a saved template onto the chart: the chart provides the
        ' column assignments, so read them into the combos, then apply
        ' them to the chart.

        mLoadingCols = True
        Try
            AddFieldstoLists()
            ' The field map must be refreshed before the combos are matched, because
            ' HeaderForColumnTag reads the field index variables it sets.
            RefreshStandardFieldMap()

            SetColumnComboFromTemplate(CBcolumnleft1, 1)
            SetColumnComboFromTemplate(CBcolumnleft2, 2)
            SetColumnComboFromTemplate(CBcolumnleft3, 3)
            SetColumnComboFromTemplate(CBcolumnleft4, 4)
            SetColumnComboFromTemplate(CBcolumnleft5, 5)

            SetColumnComboFromTemplate(CBcolumnright1, 11)
            SetColumnComboFromTemplate(CBcolumnright2, 12)
            SetColumnComboFromTemplate(CBcolumnright3, 13)
            SetColumnComboFromTemplate(CBcolumnright4, 14)
            SetColumnComboFromTemplate(CBcolumnright5, 15)

            ' Runs last so it sees every template-driven selection and only seeds a name when all
            ' ten combos came out as "none".
            DefaultFirstColumnToName()
        Finally
            ' The Finally clears the flag even when loading throws; otherwise Fixfields would
            ' ignore every later combo change.
            mLoadingCols = False
        End Try

        ' Runs after the flag is cleared; it writes only the chart and registry, not the combo
        ' selections.
        ApplySavedColumnsToChart()
    End Sub

    'Set a combo box to the spreadsheet field matching the columntag the
    'chart holds at colIndex.  Leaves the combo at its first ("none")
    'entry when the chart's column cannot be matched.
    Private Sub SetColumnComboFromTemplate(ByVal cb As System.Windows.Forms.ComboBox, ByVal colIndex As Integer)
        If cb.Items.Count > 0 Then cb.SelectedIndex = 0

        Dim coltag As String = ""
        ' If the chart cannot report the tag, coltag stays empty and the combo stays on "none".
        Try
            coltag = FixedUpText(objMilestonesTemp.getcolumnproperty(colIndex, "columntag"))
        Catch
        End Try

        ' "leave" and "special" tags have no spreadsheet field to select, so such columns show as
        ' "none".
        If Len(coltag) < 1 OrElse coltag = "none" OrElse coltag = "leave" OrElse coltag = "special" Then Exit Sub

        ' match the tag through the spreadsheet field that supplies it
        Dim headerfname As String = HeaderForColumnTag(coltag)
        ' The combo lists spreadsheet headings, so a tag such as "finish" is compared through the
        ' heading of the field mapped to iFinishDate. A tag HeaderForColumnTag cannot resolve is
        ' compared as-is, which only matches when a heading happens to equal the tag.
        Dim matchkey As String = If(Len(headerfname) > 0, FixedUpText(headerfname), coltag)
        For j As Integer = 0 To cb.Items.Count - 1
            If FixedUpText(CStr(cb.Items(j))) = matchkey Then
                cb.SelectedIndex = j
                Exit Sub
            End If
        Next
    End Sub
    Private Sub DefaultFirstColumnToName()
        ' If no column is assigned at all, seed the first left column with
        'the task name field.  This is a fallback only -- if the user has
        ' made any selection it is left alone.

        Try
            ' any selection at all counts -- leave the combos alone
            For Each cb In New System.Windows.Forms.ComboBox() {CBcolumnleft1, CBcolumnleft2, CBcolumnleft3,
                                  CBcolumnleft4, CBcolumnleft5, CBcolumnright1, CBcolumnright2, CBcolumnright3, CBcolumnright4, CBcolumnright5}
                ' Text is compared after FixedUpText, the same normalization used for every combo
                ' match, so a combo showing "none" counts as unassigned.
                Dim v As String = FixedUpText((cb.Text))
                If Len(v) > 0 AndAlso v <> "none" Then Exit Sub
            Next

            ' A task name index below 1 means no name field was identified in the sheet, so no
            ' default is set.
            If iTaskName < 1 Then Exit Sub

            Dim namefield As String = FixedUpText(GetFieldName(iTaskName))
            If Len(namefield) < 1 Then Exit Sub

            ' pick the item whose fixed-up form equals the name field
            For i As Integer = 0 To CBcolumnleft1.Items.Count - 1
                Dim item As String = CStr(CBcolumnleft1.Items(i))
                If FixedUpText(item) = namefield Then
                    CBcolumnleft1.SelectedIndex = i
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            ' Failures are only logged; the combos keep whatever was already selected.
            Logerrormessage("E1", "DefaultFirstColumnToName")
        End Try
    End Sub

    'Reset the wizard's columns when the template has changed since
    'they were last seeded.  Tracks the template filename base in
    'xlscolumnsseededfrom; on a change, stores the task name field for
    'the first column and "none" for the other nine, clears those nine
    'columns on the loaded chart, and records the new seed point.  It
    'writes only the registry and the chart's columns, never the combos.
    Sub SeedColumnsFromTemplateIfChanged(ByVal templateFile As String)
        Try
            ' The & "" guards against Nothing. Only the lowercased file name without extension is
            ' tracked, so "Plan.xml" and "PLAN.XLSX" count as the same template.
            Dim templatebase As String = LCase(Trim(System.IO.Path.GetFileNameWithoutExtension(templateFile & "")))
            If Len(templatebase) < 1 Then Exit Sub

            Select Case templatebase
                ' A single-case Select that compares against the lowercased last seed point; a
                ' match means this template was already seeded and nothing is reset.
                Case LCase(Trim(Getregistrysetting("xlscolumnsseededfrom", "") & ""))
                    'already seeded for this template
                    Exit Sub
            End Select

            ' Without a chart there are no columns to clear, so the registry is left alone and the
            ' seed point is not recorded; the next call tries again.
            If objMilestonesTemp Is Nothing Then Exit Sub
            RefreshStandardFieldMap()

            ' ten wizard columns: 1-5 left (1 = name), 11-15 right (all "none")
            Dim cols() As String = {"excolumnleft1", "excolumnleft2", "excolumnleft3", "excolumnleft4", "excolumnleft5",
                                    "excolumnright1", "excolumnright2", "excolumnright3", "excolumnright4", "excolumnright5"}
            Dim colsNums() As Integer = {1, 2, 3, 4, 5, 11, 12, 13, 14, 15}

            'the first column holds the task name field; store that
            'field's name, or "name" when it has none
            Dim nameHeader As String = FixedUpText(HeaderForColumnTag("name"))

            For i As Integer = 0 To UBound(cols)
                If colsNums(i) = 1 Then
                    ' Column 1 is written only to the registry. The chart's first column is not
                    ' cleared.
                    Saveregistrysetting(cols(i), If(Len(nameHeader) > 0, nameHeader, "name"))
                Else
                    Saveregistrysetting(cols(i), "none")
                    Try
                        ' Format code 9 hides the column by setting its width to 0. A failure on
                        ' one column is swallowed so that the remaining columns are still cleared.
                        Formatsinglecolumnwizard(colsNums(i), "", "", 9, "none")
                    Catch ex As Exception
                    End Try
                End If
            Next

            ' Recorded only after every column is processed. If an exception escapes earlier, the
            ' seed point is not saved and the reset runs again next time.
            Saveregistrysetting("xlscolumnsseededfrom", templatebase)
            Logthis("columns seeded from " & templatebase, "SeedColumnsFromTemplateIfChanged")
        Catch ex As Exception
            Logerrormessage("E1", "SeedColumnsFromTemplateIfChanged")
        End Try
    End Sub
    Private Function HeaderForColumnTag(ByVal coltag As String) As String
        ' Resolve a column tag (e.g. "actualfinish" or "uniqueid") to the
        ' spreadsheet column name (field) that currently supplies it, using
        ' the module field variables refreshed by the standard field map.
        ' Returns "" when the tag names no spreadsheet field.
        Dim fld As Integer = 0
        Select Case FixedUpText(coltag)
            Case "uniqueid" : fld = iUniqueID
            Case "name" : fld = iTaskName
            Case "outlinelevel" : fld = iOutlineLevel
            ' Both spellings map to the same field, so either tag resolves to the percent complete
            ' heading.
            Case "%complete", "percentcomplete" : fld = iPercentComplete
            Case "start" : fld = iStartDate
            Case "finish" : fld = iFinishDate
            Case "baselinestart" : fld = iBaselineStart
            Case "baselinefinish" : fld = iBaselineFinish
            Case "actualstart" : fld = iActualStart
            Case "actualfinish" : fld = iActualFinish
            Case "date1" : fld = iDate1
            Case "date2" : fld = iDate2
            Case "date3" : fld = iDate3
            Case "date4" : fld = iDate4
            Case "date5" : fld = iDate5
        End Select

        ' Tags not listed above, or a listed tag whose field index is below 1, give "".
        If fld >= 1 Then
            Return GetFieldName(fld)
        End If

        Return ""
    End Function
Sub InitColumnsFromRegistry()
        ' Add the column names read from the spreadsheet to the combo
        ' boxes.  Then look at the columns previously saved for the wizard
        ' and if one is not none (i.e. column is included in the schedule)
        ' then select the matching entry in its combo box.

        mLoadingCols = True
        Try
            ' Rebuilds every combo list with "none" at index 0, which SetColumnComboFromRegistry
            ' relies on as its fallback.
            AddFieldstoLists()

            SetColumnComboFromRegistry(CBcolumnleft1, "excolumnleft1")
            SetColumnComboFromRegistry(CBcolumnleft2, "excolumnleft2")
            SetColumnComboFromRegistry(CBcolumnleft3, "excolumnleft3")
            SetColumnComboFromRegistry(CBcolumnleft4, "excolumnleft4")
            SetColumnComboFromRegistry(CBcolumnleft5, "excolumnleft5")

            SetColumnComboFromRegistry(CBcolumnright1, "excolumnright1")
            SetColumnComboFromRegistry(CBcolumnright2, "excolumnright2")
            SetColumnComboFromRegistry(CBcolumnright3, "excolumnright3")
            SetColumnComboFromRegistry(CBcolumnright4, "excolumnright4")
            SetColumnComboFromRegistry(CBcolumnright5, "excolumnright5")

            ' A saved column 1 of "name" leaves its combo at "none" (see
            ' SetColumnComboFromRegistry); if every combo is "none", this fills in the actual task
            ' name heading.
            DefaultFirstColumnToName()
        Finally
            mLoadingCols = False
        End Try

        ' Called after loading finishes, with mLoadingCols already False.
        ApplySavedColumnsToChart()
    End Sub

    ''' <summary>
    ''' Pushes the loaded choices to the chart while limiting formatting to the columns whose field
    ''' actually changed. Columns that already match keep the chart's own widths, headings and
    ''' formats.
    ''' </summary>
    Private Sub ApplySavedColumnsToChart()
        mApplyingSavedColumns = True
        Try
            ' The set is taken from the registry before UpdatewizardcolumnsAndRefresh runs,
            ' because GetColumnFields inside it rewrites the registry from the combos. A saved
            ' value that matched no combo item therefore still counts here.
            mColsToFormat = ColumnsDifferingFromChart()
            UpdatewizardcolumnsAndRefresh()
        Finally
            ' Reset in Finally so that later SelectedIndexChanged edits are not limited to this
            ' set, even after an error.
            mApplyingSavedColumns = False
            mColsToFormat = Nothing
        End Try
    End Sub

    'The wizard columns (1-5, 11-15) whose saved field differs from the
    'field the chart already holds there, so formatting touches only
    'those and leaves unchanged columns as the chart has them.  "none"
    'normalizes to blank, and a blank first column defaults to the task
    'name field.
    Private Function ColumnsDifferingFromChart() As HashSet(Of Integer)
        Dim differing As New HashSet(Of Integer)
        Try
            RefreshStandardFieldMap()
            Getcolumnsfromregistry()
            Dim picks() As String = {columnleft(1), columnleft(2), columnleft(3), columnleft(4), columnleft(5),
                                     columnright(1), columnright(2), columnright(3), columnright(4), columnright(5)}
            Dim colsNums() As Integer = {1, 2, 3, 4, 5, 11, 12, 13, 14, 15}
            For i As Integer = 0 To UBound(colsNums)
                ' A missing entry becomes "" and "none" is treated the same as blank. For example,
                ' a saved "none" against a chart column whose tag is also "none" gives "" on both
                ' sides, so that column is not added.
                Dim pick As String = FixedUpText(If(picks(i), ""))
                If pick = "none" Then pick = ""
                If colsNums(i) = 1 Then
                    If Len(pick) < 1 OrElse pick = "name" Then
                        ' Mirrors FormatWizardColumn, which formats a blank or "name" first column
                        ' as the task name.
                        pick = FixedUpText(HeaderForColumnTag("name"))
                    End If
                End If

                Dim current As String = ""
                Try
                    current = FixedUpText(objMilestonesTemp.getcolumnproperty(colsNums(i), "columntag"))
                Catch ex As Exception
                End Try

                Dim chartpick As String = ""
                ' Empty, "none", "leave" and "special" tags all count as blank. A tag with a
                ' mapped heading is compared by that heading, otherwise by the tag itself.
                If Len(current) > 0 AndAlso current <> "none" AndAlso current <> "leave" AndAlso current <> "special" Then
                    Dim headerfname As String = HeaderForColumnTag(current)
                    chartpick = If(Len(headerfname) > 0, FixedUpText(headerfname), current)
                End If

                If pick <> chartpick Then
                    differing.Add(colsNums(i))
                End If
            Next
        Catch ex As Exception
            ' An error ends the loop, so the returned set holds only the columns checked before
            ' the failure and later columns go unformatted.
            Logerrormessage("E1", "ColumnsDifferingFromChart")
        End Try
        Return differing
    End Function

    ''' <summary>
    ''' Formats one chart column from its pick, but only when only is Nothing (format all) or
    ''' contains col. Column 1 is never hidden: a blank, "none" or "name" pick becomes the "Name"
    ''' column with format 4. Any other column with no pick gets format 9, which hides it. VB string
    ''' comparison treats Nothing as "", so the non-short-circuit And does not throw on a Nothing
    ''' pick.
    ''' </summary>
    Private Sub FormatWizardColumn(ByVal col As Integer, ByVal pick As String, ByVal cbText As String, ByVal only As HashSet(Of Integer))
        If only Is Nothing OrElse only.Contains(col) Then
            If col = 1 Then
                If pick <> "none" And pick <> "name" And pick IsNot Nothing Then
                    Formatsinglecolumnwizard(col, cbText, "", 4, pick)
                Else
                    Formatsinglecolumnwizard(col, "Name", "", 4, "name")
                End If
            Else
                If pick <> "none" And pick IsNot Nothing Then
                    Formatsinglecolumnwizard(col, cbText, "", 4, pick)
                Else
                    Formatsinglecolumnwizard(col, "", "", 9, "none")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A missing key reads as "none". Saved "none" and "name" are not searched for, so those combos
    ''' stay at index 0 ("none"), and a saved value that no longer matches any heading does the
    ''' same.
    ''' </summary>
    Private Sub SetColumnComboFromRegistry(ByVal cb As System.Windows.Forms.ComboBox, ByVal regkey As String)
        If cb.Items.Count > 0 Then cb.SelectedIndex = 0

        Dim saved As String = FixedUpText(Getregistrysetting(regkey, "none"))
        If Len(saved) >= 1 AndAlso saved <> "none" AndAlso saved <> "name" Then
            For j As Integer = 0 To cb.Items.Count - 1
                If FixedUpText(CStr(cb.Items(j))) = saved Then
                    cb.SelectedIndex = j
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Loads the shared columnleft/columnright arrays, indexed 1-5. Unsaved keys default to "name"
    ''' for left column 1 and "none" for the other nine.
    ''' </summary>
    Public Sub Getcolumnsfromregistry()
        Logthis("1", "getcolumnsfromregistry")
        fnname = "getcolumnsfromregistry"
        columnleft(1) = Getregistrysetting("excolumnleft1", "name")
        columnleft(2) = Getregistrysetting("excolumnleft2", "none")
        columnleft(3) = Getregistrysetting("excolumnleft3", "none")
        columnleft(4) = Getregistrysetting("excolumnleft4", "none")
        columnleft(5) = Getregistrysetting("excolumnleft5", "none")
        columnright(1) = Getregistrysetting("excolumnright1", "none")
        columnright(2) = Getregistrysetting("excolumnright2", "none")
        columnright(3) = Getregistrysetting("excolumnright3", "none")
        columnright(4) = Getregistrysetting("excolumnright4", "none")
        columnright(5) = Getregistrysetting("excolumnright5", "none")
    End Sub

    ''' <summary>
    ''' Copies the ten combo texts into columnleft/columnright and then into the registry. It does
    ''' the same work as GetColumnFields but without its error handling, so an exception here
    ''' reaches the caller.
    ''' </summary>
    Public Sub Savecolumnstoregistry()
        Logthis("1", "savecolumnstoregistry")
        fnname = "savecolumnstoregistry"
        columnleft(1) = FixedUpText(CBcolumnleft1.Text)
        columnleft(2) = FixedUpText(CBcolumnleft2.Text)
        columnleft(3) = FixedUpText(CBcolumnleft3.Text)
        columnleft(4) = FixedUpText(CBcolumnleft4.Text)
        columnleft(5) = FixedUpText(CBcolumnleft5.Text)
        columnright(1) = FixedUpText(CBcolumnright1.Text)
        columnright(2) = FixedUpText(CBcolumnright2.Text)
        columnright(3) = FixedUpText(CBcolumnright3.Text)
        columnright(4) = FixedUpText(CBcolumnright4.Text)
        columnright(5) = FixedUpText(CBcolumnright5.Text)
        Saveregistrysetting("excolumnleft1", columnleft(1))
        Saveregistrysetting("excolumnleft2", columnleft(2))
        Saveregistrysetting("excolumnleft3", columnleft(3))
        Saveregistrysetting("excolumnleft4", columnleft(4))
        Saveregistrysetting("excolumnleft5", columnleft(5))
        Saveregistrysetting("excolumnright1", columnright(1))
        Saveregistrysetting("excolumnright2", columnright(2))
        Saveregistrysetting("excolumnright3", columnright(3))
        Saveregistrysetting("excolumnright4", columnright(4))
        Saveregistrysetting("excolumnright5", columnright(5))
    End Sub

    ''' <summary>
    ''' Refreshes the current worksheet and range and rebuilds all ten lists identically: "none"
    ''' first, then the headings of spreadsheet columns 1 to Lastcol. CurrentWS set here is the
    ''' sheet LongestValueChars later reads. Callers set mLoadingCols because changing the lists can
    ''' raise SelectedIndexChanged.
    ''' </summary>
    Private Sub AddFieldstoLists()
        CurrentWS = CType(WorkingSheet(), Microsoft.Office.Interop.Excel.Worksheet)
        CurrentRange = RetrieveRange()
        Dim fieldname As String
        ptemplatename = Getregistrysetting("ptemplatename", "finishdatesscattered")
        CBcolumnleft1.Items.Clear()
        CBcolumnleft2.Items.Clear()
        CBcolumnleft3.Items.Clear()
        CBcolumnleft4.Items.Clear()
        CBcolumnleft5.Items.Clear()
        CBcolumnright1.Items.Clear()
        CBcolumnright2.Items.Clear()
        CBcolumnright3.Items.Clear()
        CBcolumnright4.Items.Clear()
        CBcolumnright5.Items.Clear()
        fieldname = "none"
        CBcolumnleft1.Items.Add(fieldname)
        CBcolumnleft2.Items.Add(fieldname)
        CBcolumnleft3.Items.Add(fieldname)
        CBcolumnleft4.Items.Add(fieldname)
        CBcolumnleft5.Items.Add(fieldname)
        CBcolumnright1.Items.Add(fieldname)
        CBcolumnright2.Items.Add(fieldname)
        CBcolumnright3.Items.Add(fieldname)
        CBcolumnright4.Items.Add(fieldname)
        CBcolumnright5.Items.Add(fieldname)
        For i As Integer = 1 To Lastcol
            fieldname = GetFieldName(i)
            CBcolumnleft1.Items.Add(fieldname)
            CBcolumnleft2.Items.Add(fieldname)
            CBcolumnleft3.Items.Add(fieldname)
            CBcolumnleft4.Items.Add(fieldname)
            CBcolumnleft5.Items.Add(fieldname)
            CBcolumnright1.Items.Add(fieldname)
            CBcolumnright2.Items.Add(fieldname)
            CBcolumnright3.Items.Add(fieldname)
            CBcolumnright4.Items.Add(fieldname)
            CBcolumnright5.Items.Add(fieldname)
        Next
    End Sub

    ''' <summary>
    ''' Copies the combos into the arrays and registry, tags chart columns 2-5 and 11-15 with the
    ''' standard tag for each chosen field, then formats them. Column 1 is tagged only by
    ''' Formatcolumnswizard. A blank or "none" choice leaves the chart's old tag here; such columns
    ''' are hidden by the format 9 call in FormatWizardColumn.
    ''' </summary>
    Public Sub UpdateWizardColumns()
        fnname = "UpdateWizardColumns"
        Logthis("1", "UpdateWizardColumns")
        Try
            With objMilestonesTemp
                ' Must come first, because both the tags below and Formatcolumnswizard's registry
                ' read depend on the arrays and registry holding the current combo texts.
                GetColumnFields()
                RefreshStandardFieldMap()
                If columnleft(2) IsNot Nothing And columnleft(2) <> "" And columnleft(2) <> "none" Then
                    .setcolumnproperty(2, "columntag", StandardTagForField(columnleft(2)))
                End If
                If columnleft(3) IsNot Nothing And columnleft(3) <> "" And columnleft(3) <> "none" Then
                    .setcolumnproperty(3, "columntag", StandardTagForField(columnleft(3)))
                End If
                If columnleft(4) IsNot Nothing And columnleft(4) <> "" And columnleft(4) <> "none" Then
                    .setcolumnproperty(4, "columntag", StandardTagForField(columnleft(4)))
                End If
                If columnleft(5) IsNot Nothing And columnleft(5) <> "" And columnleft(5) <> "none" Then
                    .setcolumnproperty(5, "columntag", StandardTagForField(columnleft(5)))
                End If
                If columnright(1) IsNot Nothing And columnright(1) <> "" And columnright(1) <> "none" Then
                    .setcolumnproperty(11, "columntag", StandardTagForField(columnright(1)))
                End If
                If columnright(2) IsNot Nothing And columnright(2) <> "" And columnright(2) <> "none" Then
                    .setcolumnproperty(12, "columntag", StandardTagForField(columnright(2)))
                End If
                If columnright(3) IsNot Nothing And columnright(3) <> "" And columnright(3) <> "none" Then
                    .setcolumnproperty(13, "columntag", StandardTagForField(columnright(3)))
                End If
                If columnright(4) IsNot Nothing And columnright(4) <> "" And columnright(4) <> "none" Then
                    .setcolumnproperty(14, "columntag", StandardTagForField(columnright(4)))
                End If
                If columnright(5) IsNot Nothing And columnright(5) <> "" And columnright(5) <> "none" Then
                    .setcolumnproperty(15, "columntag", StandardTagForField(columnright(5)))
                End If
                Formatcolumnswizard()
                bNeedtoShowPreview = True
            End With
        Catch ex As Exception
            Logerrormessage("E1", "updatewizardcolumns")
        End Try
    End Sub

    Public Sub GetColumnFields()
        fnname = "GetColumnFields"
        Logthis("1", "GetColumnFields")
        Try
            ' Overwrites fnname set above. Does the same copy-and-save as Savecolumnstoregistry,
            ' but logs errors instead of throwing them.
            fnname = "frmchoosecolumns-getcolumnfields"
            columnleft(1) = FixedUpText(CBcolumnleft1.Text)
            columnleft(2) = FixedUpText(CBcolumnleft2.Text)
            columnleft(3) = FixedUpText(CBcolumnleft3.Text)
            columnleft(4) = FixedUpText(CBcolumnleft4.Text)
            columnleft(5) = FixedUpText(CBcolumnleft5.Text)
            columnright(1) = FixedUpText(CBcolumnright1.Text)
            columnright(2) = FixedUpText(CBcolumnright2.Text)
            columnright(3) = FixedUpText(CBcolumnright3.Text)
            columnright(4) = FixedUpText(CBcolumnright4.Text)
            columnright(5) = FixedUpText(CBcolumnright5.Text)
            Saveregistrysetting("excolumnleft1", columnleft(1))
            Saveregistrysetting("excolumnleft2", columnleft(2))
            Saveregistrysetting("excolumnleft3", columnleft(3))
            Saveregistrysetting("excolumnleft4", columnleft(4))
            Saveregistrysetting("excolumnleft5", columnleft(5))
            Saveregistrysetting("excolumnright1", columnright(1))
            Saveregistrysetting("excolumnright2", columnright(2))
            Saveregistrysetting("excolumnright3", columnright(3))
            Saveregistrysetting("excolumnright4", columnright(4))
            Saveregistrysetting("excolumnright5", columnright(5))
        Catch ex As Exception
            Logerrormessage("E1", "getcolumnfields")
        End Try
    End Sub

    ''' <summary>
    ''' Chooses which columns to format: the precomputed set while saved columns are being applied,
    ''' every column during a direct user change, otherwise only the columns whose saved field
    ''' differs from the chart. It does nothing when the chart owns its columns. An empty set
    ''' formats nothing and also skips width fitting.
    ''' </summary>
    Public Sub Formatcolumnswizard()
        If CurrentChartOwnsItsColumns() Then Exit Sub
        Logthis("1", "formatcolumnswizard")
        Try
            RefreshStandardFieldMap()
            Getcolumnsfromregistry()
            Dim i As Integer
            Dim only As HashSet(Of Integer)
            If mApplyingSavedColumns Then
                only = mColsToFormat
            ElseIf mUserColumnChange Then
                only = Nothing
            Else
                only = ColumnsDifferingFromChart()
            End If
            FormatWizardColumn(1, columnleft(1), CBcolumnleft1.Text, only)
            FormatWizardColumn(2, columnleft(2), CBcolumnleft2.Text, only)
            FormatWizardColumn(3, columnleft(3), CBcolumnleft3.Text, only)
            FormatWizardColumn(4, columnleft(4), CBcolumnleft4.Text, only)
            FormatWizardColumn(5, columnleft(5), CBcolumnleft5.Text, only)
            FormatWizardColumn(11, columnright(1), CBcolumnright1.Text, only)
            FormatWizardColumn(12, columnright(2), CBcolumnright2.Text, only)
            FormatWizardColumn(13, columnright(3), CBcolumnright3.Text, only)
            FormatWizardColumn(14, columnright(4), CBcolumnright4.Text, only)
            FormatWizardColumn(15, columnright(5), CBcolumnright5.Text, only)
            ' Runs after the per-column formatting, so the fitted widths replace the fixed widths
            ' Formatsinglecolumnwizard sets.
            FitColumnWidthsToContent(only)
            ' Recounted after FitColumnWidthsToContent, whose Setminpagewidth call also sets
            ' nextrightcolumn, so this count wins. It is 11 plus the number of right columns not
            ' "none"; for example two chosen right columns give 13.
            nextrightcolumn = 11
            For i = 1 To 5
                If columnright(i) <> "none" And columnright(i) IsNot Nothing Then
                    nextrightcolumn = nextrightcolumn + 1
                End If
            Next
        Catch ex As Exception
            Logerrormessage("E1", "formatcolumnswizard")
        End Try
    End Sub

    ''' <summary>
    ''' Sizes each selected column from its longest cell value and its heading. It may split a
    ''' one-line heading into two, caps heading font size when five or more columns are shown, then
    ''' enlarges the page if needed. When only is given, columns outside it keep their current
    ''' widths.
    ''' </summary>
    Private Sub FitColumnWidthsToContent(Optional ByVal only As HashSet(Of Integer) = Nothing)
        Try
            Dim cols As New List(Of Integer)
            Dim fields As New List(Of String)
            For i As Integer = 1 To 5
                Dim leftfield As String = Trim(If(columnleft(i), ""))
                If i = 1 Then
                    ' Column 1 is always measured, as the name column, even when nothing was
                    ' chosen for it, matching how FormatWizardColumn formats it.
                    If Len(leftfield) < 1 OrElse leftfield = "none" Then
                        leftfield = "name"
                    End If
                End If
                If Len(leftfield) > 0 AndAlso leftfield <> "none" Then
                    If only Is Nothing OrElse only.Contains(i) Then
                        cols.Add(i)
                        fields.Add(leftfield)
                    End If
                End If
                Dim rightfield As String = Trim(If(columnright(i), ""))
                If Len(rightfield) > 0 AndAlso rightfield <> "none" Then
                    If only Is Nothing OrElse only.Contains(10 + i) Then
                        cols.Add(10 + i)
                        fields.Add(rightfield)
                    End If
                End If
            Next
            If cols.Count < 1 Then Exit Sub

            For k As Integer = 0 To cols.Count - 1
                Dim col As Integer = cols(k)
                Try
                    ' Column 1, or any column showing the name field, gets the wider name-column
                    ' limits below.
                    Dim isname As Boolean = col = 1 OrElse FixedUpText(fields(k)) = "name"
                    Dim heading As String = ""
                    Try
                        heading = Trim(If(CStr(objMilestonesTemp.getcolumnproperty(col, "ColumnHeadingLine1")), ""))
                    Catch ex As Exception
                    End Try

                    ' If measuring the values fails, the estimate falls back to the padding alone
                    ' (0.2 inches).
                    Dim valuewidth As Double = ColPadInches
                    Try
                        valuewidth = LongestValueChars(fields(k)) * ColCharInches + ColPadInches
                    Catch ex As Exception
                        Logerrormessage("E1 values " & col & ": " & ex.Message, "FitColumnWidthsToContent")
                    End Try

                    Try
                        Dim heading2 As String = ""
                        Try
                            heading2 = Trim(If(CStr(objMilestonesTemp.getcolumnproperty(col, "ColumnHeadingLine2")), ""))
                        Catch ex As Exception
                        End Try
                        ' With no second heading line, a multi-word first line is split into two
                        ' balanced lines that are written back to the chart, and the longer half
                        ' is measured. With two lines, the longer line is measured.
                        If Len(heading2) < 1 Then
                            Dim line1 As String = ""
                            Dim line2 As String = ""
                            If SplitHeadingTwoLines(heading, line1, line2) Then
                                Try
                                    objMilestonesTemp.setcolumnproperty(col, "ColumnHeadingLine1", line1)
                                    objMilestonesTemp.setcolumnproperty(col, "ColumnHeadingLine2", line2)
                                    heading = If(Len(line1) >= Len(line2), line1, line2)
                                Catch ex As Exception
                                End Try
                            End If
                        ElseIf Len(heading2) > Len(heading) Then
                            heading = heading2
                        End If
                    Catch ex As Exception
                        Logerrormessage("E1 heading " & col & ": " & ex.Message, "FitColumnWidthsToContent")
                    End Try

                    ' The heading estimate is capped at 1 inch; for example a 14-character heading
                    ' gives 14 × 0.075 + 0.2 = 1.25, which becomes 1.0, so long headings do not
                    ' widen a column on their own.
                    Dim headingwidth As Double = Math.Min(Len(If(heading, "")) * ColCharInches + ColPadInches, 1.0)
                    Dim colwidth As Double = Math.Max(valuewidth, headingwidth)
                    If isname Then
                        ' Name columns are kept between 2 and 3 inches; for example 40-character
                        ' names estimate 3.2 inches and are set to 3.0.
                        colwidth = Math.Min(Math.Max(colwidth, 2.0), 3.0)
                    Else
                        ' Other columns are kept between 0.6 and 1.75 inches; for example a
                        ' 20-character value gives 1.7 and is used as-is, and a 2-character one
                        ' gives 0.35, which becomes 0.6.
                        colwidth = Math.Min(Math.Max(colwidth, 0.6), 1.75)
                    End If
                    Try
                        objMilestonesTemp.setcolumnwidth(col, Math.Round(colwidth, 2))
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                    ' Logs the first line of the stack trace with the column and field, and moves
                    ' on to the next column.
                    Dim firstframe As String = ""
                    Try
                        firstframe = Trim(Split(If(ex.StackTrace, ""), vbLf)(0))
                    Catch ex2 As Exception
                    End Try
                    Logerrormessage("E1 column " & col & " (" & fields(k) & "): " & ex.Message & " " & firstframe, "FitColumnWidthsToContent")
                End Try
            Next

            ' With five or more columns, every heading font except column 1's that reads as 0
            ' (unparsable) or above 10 is set to 10, so the headings fit the narrower columns.
            If cols.Count >= 5 Then
                For Each colnum As Integer In cols
                    If colnum <> 1 Then
                        Dim fontindex As Integer = ColumnHeadingFontIndex(colnum)
                        If fontindex >= 1 Then
                            Try
                                Dim fontsize As Integer = SmartStringToInt(objMilestonesTemp.GetFontSize(fontindex), 0)
                                If fontsize = 0 OrElse fontsize > 10 Then
                                    objMilestonesTemp.SetFontSize(fontindex, 10)
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                Next
            End If
            ' Runs after the widths are set, because it totals the chart's current widths to size
            ' the page.
            Setminpagewidth()
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "FitColumnWidthsToContent")
        End Try
    End Sub

    ''' <summary>
    ''' Splits a heading into two lines of words so that the longer line is as short as possible.
    ''' Underscores count as spaces, for example "Baseline_Finish_Date" gives the words Baseline,
    ''' Finish, Date. Splitting after word 1 gives longest 11 ("Finish Date"), and after word 2
    ''' gives 15, so the result is "Baseline" / "Finish Date". Ties keep the earliest split. With
    ''' fewer than two words it returns False, with line1 set to the heading and line2 empty.
    ''' </summary>
    Private Function SplitHeadingTwoLines(ByVal heading As String, ByRef line1 As String, ByRef line2 As String) As Boolean
        line1 = heading
        line2 = ""
        Dim words As New List(Of String)
        Dim bestsplit As Integer, bestlen As Integer
        For Each word As String In Replace(If(heading, ""), "_", " ").Split(" "c)
            If Len(Trim(word)) > 0 Then
                words.Add(Trim(word))
            End If
        Next
        If words.Count < 2 Then
            Return False
        End If
        bestsplit = 1
        bestlen = Integer.MaxValue
        For k As Integer = 1 To words.Count - 1
            Dim firstpart As String = String.Join(" ", words.GetRange(0, k))
            Dim restpart As String = String.Join(" ", words.GetRange(k, words.Count - k))
            Dim longest As Integer = Math.Max(Len(firstpart), Len(restpart))
            If longest < bestlen Then
                bestlen = longest
                bestsplit = k
            End If
        Next
        line1 = String.Join(" ", words.GetRange(0, bestsplit))
        line2 = String.Join(" ", words.GetRange(bestsplit, words.Count - bestsplit))
        Return True
    End Function

    ''' <summary>
    ''' Maps a chart column number to the font index for its heading: columns 1-5 give 12-16, 6-10
    ''' give 24-28, 11-15 give 17-21 and 16-20 give 29-33. For example column 3 gives 14 and column
    ''' 12 gives 18. Any other column gives 0, which the caller skips.
    ''' </summary>
    Private Function ColumnHeadingFontIndex(ByVal col As Integer) As Integer
        Select Case col
            Case 1 To 5
                Return 11 + col
            Case 6 To 10
                Return 18 + col
            Case 11 To 15
                Return 6 + col
            Case 16 To 20
                Return 13 + col
            Case Else
                Return 0
        End Select
    End Function

    Private Function LongestValueChars(ByVal field As String) As Integer
        Dim longest As Integer = 0
        Try
            ' The name field always reads the task name column; other fields are located by
            ' heading, and a field that is not found yields 0 characters.
            Dim sheetcol As Integer = If(FixedUpText(field) = "name", iTaskName, FindSpreadsheetColumn(field))
            If sheetcol < 1 Then Return 0
            ' Samples at most 200 rows, up to Lastrow - 1, so very long sheets are not fully
            ' scanned.
            For row As Integer = 1 To Math.Min(Lastrow - 1, 200)
                Dim cellvalue As String = Trim(If(GetTaskValue(sheetcol, row, "string", CurrentWS), ""))
                If Len(cellvalue) >= 1 Then
                    Dim valuelen As Integer
                    If sheetcol = iPercentComplete Then
                        ' Percent complete is measured by its displayed cell text plus one
                        ' character.
                        valuelen = Len(ColumnCellText(sheetcol, row)) + 1
                    ElseIf IsDate(cellvalue) AndAlso Not IsNumeric(cellvalue) Then
                        ' Text that parses as a date but not as a number counts as 10 characters,
                        ' whatever its spelling in the sheet.
                        valuelen = 10
                    Else
                        valuelen = Len(cellvalue)
                    End If
                    If valuelen > longest Then longest = valuelen
                End If
            Next
        Catch ex As Exception
        End Try
        ' On any error, the longest length found so far is returned.
        Return longest
    End Function

    Public Function Isavaliddatefield(ByRef fieldin As String) As Boolean
        fnname = "isavaliddatefield"
        Isavaliddatefield = False
    End Function

    ''' <summary>
    ''' Applies one column format to chart column col. Code 9 only clears the smart column and sets
    ''' width 0, which hides the column. Other codes set the tag, headings and visibility, and then
    ''' the layout for format 3, 2, 4, 5, 6, 7 or 8. The parameters are ByRef, so a variable passed
    ''' for colformat or columntypex is changed in the caller: a "name" type ends with format 4, and
    ''' the type is passed through FixedUpText.
    ''' </summary>
    Public Sub Formatsinglecolumnwizard(ByRef col As Integer, ByRef colheadingline1 As String, ByRef colheadingline2 As String, ByRef colformat As Integer, ByRef columntypex As String)
        fnname = "formatsinglecolumnwizard"
        Try
            With objMilestonesTemp
                Dim coltag As String
                .setfontstyle(col, 0)
                .setcalculationcolumnproperties(col, "IndicatorType", 0)
                If colformat = 9 Then
                    .setcolumnproperty(col, "SmartColumn", "none")
                    .setcolumnwidth(col, 0)
                Else
                    fnname = "formatsinglecolumnwizard"
                    .setcolumnproperty(col, "SmartColumn", "none")
                    .setcolumnproperty(col, "DisplayJulianAsDate", 0)
                    .setcolumnproperty(col, "textalign", 0)
                    fnname = "formatsinglecolumn"
                    ' The tag is derived from the field name by StandardTagForField, the same
                    ' mapping UpdateWizardColumns uses.
                    coltag = StandardTagForField(columntypex)
                    .setcolumnproperty(col, "columntag", coltag)
                    .setcolumnproperty(col, "Indent", 0.0)
                    If columntypex <> "leave" And columntypex <> "special" Then
                        .setcolumnproperty(col, "ColumnTag", coltag)
                    End If
                    If columntypex = "name" Then
                        colformat = 2
                    End If
                    .setcolumnproperty(col, "Fontsize", -1)
                    .setcolumnproperty(col, "Hidden", "no")
                    If columntypex <> "leave" And columntypex <> "special" Then
                        .setcolumnproperty(col, "SmartColumn", "none")
                    End If
                    If columntypex = "name" Or columntypex = "name" Then
                        colformat = 4
                    End If
                    columntypex = FixedUpText(columntypex)
                    If colheadingline1 > " " Then
                        .setcolumnproperty(col, "ColumnHeadingLine1", colheadingline1)
                    End If
                    If colheadingline2 > " " Then
                        .setcolumnproperty(col, "ColumnHeadingLine2", colheadingline2)
                    Else
                        .setcolumnproperty(col, "ColumnHeadingLine2", "")
                    End If
                    .setcolumnproperty(col, "Hidden", "No")
                    If colformat = 3 Then
                        .setcolumnproperty(col, "TextAlign", 2)
                        .setcolumnproperty(col, "SmartColumn", "Values")
                        .setcolumnproperty(col, "numberDecimals", "0")
                        .setcolumnproperty(col, "DisplayColumnAsCurrency", 1)
                        .setcalculationcolumnproperties(col, "AddPercentSign", 0)
                        .setcalculationcolumnproperties(col, "IndicatorType", 0)
                        .setcolumnwidth(col, 1.0)
                    End If
                    If colformat = 2 Then
                        .setcolumnproperty(col, "TextAlign", 0)
                        .setcolumnwidth(col, 2)
                        .setcolumnwidth(col, 1.0)
                    End If
                    ' Format 4 is the name layout: left aligned, with a 0.15 indent only in column
                    ' 1.
                    If colformat = 4 Then
                        .setcolumnproperty(col, "TextAlign", 0)
                        If col = 1 Then
                            .setcolumnproperty(col, "Indent", 0.15)
                        Else
                            .setcolumnproperty(col, "Indent", 0)
                        End If
                        .setcolumnwidth(col, 2)
                        .setcolumnwidth(col, 2.0)
                    End If
                    If colformat = 5 Then
                        .setcolumnproperty(col, "TextAlign", 2)
                        .setcolumnproperty(col, "SmartColumn", "Values")
                        .setcalculationcolumnproperties(col, "AddPercentSign", 1)
                        .setcalculationcolumnproperties(col, "JustShowKeyedValueInsummaryLines", 1)
                        .setcolumnproperty(col, "DisplayColumnAsCurrency", 0)
                        .setcalculationcolumnproperties(col, "PercentIs0to1", 0)
                        .setcolumnproperty(col, "numberDecimals", "1")
                        .setcolumnwidth(col, 0.8)
                    End If
                    ' Set for every format except 9, before the format 6 to 8 branches.
                    .setcolumnproperty(col, "PercentIs0to1", "false")
                    If colformat = 6 Then
                        .setcolumnproperty(col, "SmartColumn", "Values")
                        .setcolumnproperty(col, "numberDecimals", "2")
                        .setcalculationcolumnproperties(col, "AddPercentSign", 0)
                        .setcolumnproperty(col, "DisplayColumnAsCurrency", 0)
                        .setcolumnproperty(col, "TextAlign", 2)
                        .setcolumnwidth(col, 1.0)
                    End If
                    If colformat = 7 Then
                        .setcolumnproperty(col, "SmartColumn", "Values")
                        .setcolumnproperty(col, "numberDecimals", "2")
                        .setcalculationcolumnproperties(col, "AddPercentSign", 0)
                        .setcolumnproperty(col, "DisplayColumnAsCurrency", 0)
                        .setcolumnproperty(col, "TextAlign", 2)
                        .setcalculationcolumnproperties(col, "JustShowKeyedValueInsummaryLines", 1)
                        .setcolumnwidth(col, 1.0)
                    End If
                    If colformat = 8 Then
                        .setcolumnwidth(col, 1)
                        .setcolumnproperty(col, "TextAlign", 2)
                        .setcolumnproperty(col, "SmartColumn", "values")
                        .setcolumnproperty(col, "DisplayJulianAsDate", 1)
                        .setcolumnproperty(col, "JustShowKeyedValueInSummaryLines", 1)
                        .setcolumnwidth(col, 1.0)
                    End If
                    ' Each format call re-checks the page width against the new column widths.
                    Setminpagewidth()
                End If
            End With
        Catch ex As Exception
            Logerrormessage("E1", "formatsinglecolumnwizard")
        End Try
    End Sub

    ''' <summary>
    ''' Sums the widths of chart columns 1-5 and 11-15. When the total exceeds 9 inches, it makes
    ''' sure the page is at least 5 inches wider than the columns. For example a 10.5-inch total
    ''' gives a minimum of 15.5 inches, so an 11-inch page is resized to 15.5 while its height is
    ''' kept. A page height below 1 is treated as 8.5.
    ''' </summary>
    Public Sub Setminpagewidth()
        fnname = "setminpagewidth"
        Logthis("1", "setminpagewidth")
        Try
            Dim i As Integer
            Dim totalwidth As Double = 0
            Dim minpagewidth As Double, colwidth As Double
            For i = 1 To 5
                colwidth = Smartstringtodouble(objMilestonesTemp.getcolumnproperty(i, "width"))
                totalwidth += colwidth
            Next
            For i = 11 To 15
                colwidth = Smartstringtodouble(objMilestonesTemp.getcolumnproperty(i, "width"))
                totalwidth += colwidth
                If colwidth > 0 Then
                    ' Leaves nextrightcolumn one past the last right column with a non-zero width;
                    ' for example if columns 11 and 13 are visible it becomes 14.
                    nextrightcolumn = i + 1
                End If
            Next
            If totalwidth > 9 Then
                minpagewidth = totalwidth + 5
                Dim pagewidth As Double = 0
                Dim pageheight As Double = 0
                Try
                    pagewidth = Smartstringtodouble(objMilestonesTemp.getpagewidth)
                    pageheight = Smartstringtodouble(objMilestonesTemp.getpageheight)
                Catch ex As Exception
                End Try
                If pageheight < 1 Then
                    pageheight = 8.5
                End If
                If pagewidth < minpagewidth Then
                    objMilestonesTemp.setpagesize(minpagewidth, pageheight)
                End If
                ' pagesizex always takes the larger of the current and the minimum width. The
                ' saved registry value is only ever raised here, never lowered.
                pagesizex = Math.Max(pagewidth, minpagewidth)
                If Smartstringtodouble(Getregistrysetting("pagesizex", "0")) < minpagewidth Then
                    Saveregistrysetting("pagesizex", CStr(minpagewidth))
                End If
            End If
        Catch ex As Exception
            Logerrormessage("E1", "setminpagewidth")
        End Try
    End Sub

    ''' <summary>
    ''' After updating, a nextrightcolumn of 0 is treated as "no right columns" and reset to 11.
    ''' </summary>
    Public Sub UpdatewizardcolumnsAndRefresh()
        Logthis("1", "updatewizardcolumnsAndRefresh")
        UpdateWizardColumns()
        If nextrightcolumn = 0 Then
            nextrightcolumn = 11
        End If
    End Sub

    ''' <summary>
    ''' Handles a change to any of the ten combos and does nothing while mLoadingCols is set.
    ''' Selecting a "---" entry is turned into "none". mUserColumnChange makes Formatcolumnswizard
    ''' reformat every column instead of only those differing from the chart, and the Finally clears
    ''' it even on error so later pushes go back to the differing-only mode.
    ''' </summary>
    Public Sub Fixfields(ByVal fieldin As Object)
        Logthis("1", "fixfields")
        If Not mLoadingCols Then
            If Strings.Left(fieldin.Text, 3) = "---" Then
                fieldin.Text = "none"
            End If
            mUserColumnChange = True
            Try
                UpdatewizardcolumnsAndRefresh()
            Finally
                mUserColumnChange = False
            End Try
            bNeedToUpdatePreview = True
            showpreviewx()
        End If
    End Sub

    ''' <summary>
    ''' Each of the ten combos forwards its change to Fixfields in the same way.
    ''' </summary>
    Private Sub CBcolumnleft1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnleft1.SelectedIndexChanged
        Fixfields(CBcolumnleft1)
    End Sub

    Private Sub CBcolumnright1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnright1.SelectedIndexChanged
        Fixfields(CBcolumnright1)
    End Sub

    Private Sub CBcolumnright2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnright2.SelectedIndexChanged
        Fixfields(CBcolumnright2)
    End Sub

    Private Sub CBcolumnright3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnright3.SelectedIndexChanged
        Fixfields(CBcolumnright3)
    End Sub

    Private Sub CBcolumnright4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnright4.SelectedIndexChanged
        Fixfields(CBcolumnright4)
    End Sub

    Private Sub CBcolumnright5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnright5.SelectedIndexChanged
        Fixfields(CBcolumnright5)
    End Sub

    Private Sub CBcolumnleft2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnleft2.SelectedIndexChanged
        Fixfields(CBcolumnleft2)
    End Sub

    Private Sub CBcolumnleft3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnleft3.SelectedIndexChanged
        Fixfields(CBcolumnleft3)
    End Sub

    Private Sub CBcolumnleft4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnleft4.SelectedIndexChanged
        Fixfields(CBcolumnleft4)
    End Sub

    Private Sub CBcolumnleft5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnleft5.SelectedIndexChanged
        Fixfields(CBcolumnleft5)
    End Sub

    ''' <summary>
    ''' A second Load handler; it runs alongside FormXLSWizardChooseColumns_Load and only applies
    ''' the card styling.
    ''' </summary>
    Private Sub FormXLSWizardChooseColumns_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        XLSCardStyle.MakeCard(Me)
    End Sub
End Class

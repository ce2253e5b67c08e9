' Supplies the wizard's picker texts and helpers: prose descriptions for the chart type, symbology
' and swim lane pickers, the Icon Column combo backed by the "xlsiconfield" registry value, a
' clipboard bitmap reader, on-demand creation of the wizard forms, and loading of a Milestones
' Professional template. The three description functions and IsCodedTemplateKey all pass their key
' through FixedUpText before matching. XLSFillIconCombo and XLSSaveIconPick share the convention
' that combo index 0 is "(none)". LoadTemplate stores the chosen path in the registry, loads it
' into objMilestonesTemp and then refreshes the graphics lists through ResetGraphics, recording
' success in IusingCustomCodedTemplate.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Threading.Thread
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Text
Imports System.Management

Partial Public Module XLSCommonFunctions

    'all the project module variables go here

#Region "Form Instances"

#End Region

    ' One-line prose for the chart type picker. Keys are lowercased template keys.
    Public Function XLSChartTypeDescription(ByVal key As String) As String
        ' A Nothing key is turned into an empty string before FixedUpText sees it, so a missing
        ' key falls through to Case Else instead of failing.
        Select Case FixedUpText(If(key, ""))
            ' Each case label must equal the text FixedUpText produces for that template key; a
            ' key that normalises to anything else gets the generic prompt.
            Case "basicgantt"
                Return "A basic Gantt chart showing the baseline and current dates from the mapped columns. Once imported, bars can be rearranged. When the worksheet changes, the chart can be refreshed."
            Case "basicgantt2"
                Return "A simple Gantt chart showing the baseline and current schedule. Once imported, bars can be rearranged. When the worksheet changes, the chart can be refreshed."
            Case "basicgantt3"
                Return "A simple Gantt chart showing only the current dates. The Add Text page offers a choice of text; pick the task name for the start symbol text to match the example. When the worksheet changes, the chart can be refreshed."
            Case "basicgantt4"
                Return "A Gantt chart with the task name and time span inside each bar. On the Add Text page pick the task name and the finish for the start symbol text to match the example. When the worksheet changes, the chart can be refreshed."
            Case "basicgantt5"
                Return "A simple Gantt chart showing the baseline and current schedule. Once imported, bars can be rearranged. When the worksheet changes, the chart can be refreshed."
            Case "basicgantt6"
                Return "A simple Gantt chart showing only the current dates. It looks best with a single column for the start symbol text. Color using cell color takes each row's colors from the fill of its Task Name cell."
            Case "basicgantt7"
                Return "A simple Gantt chart of the current dates, with the baseline drawn under each bar when baseline columns are mapped. It looks best with a single column for the start symbol text."
            Case "basicgantt8"
                Return "A Gantt chart showing the current dates with the baseline beneath them and no columns at all, so the whole width goes to the timeline. When the worksheet changes, the chart can be refreshed."
            Case "wallsizedgantt"
                Return "Need a really huge Gantt chart? This format gets you started; it is set up for a large-format printer. The baseline is drawn under each bar when baseline columns are mapped."
            Case "roadmap"
                Return "A roadmap look, showing baseline versus current dates. Each bar carries one line of text at its start and none at its finish."
            Case "finishdatesscattered"
                Return "Each top-level row becomes a shaded lane, and the finish milestones of the lowest-level rows beneath it are scattered along that lane in date order, with their text kept clear of each other. Needs an outline level column or Excel row groups."
            Case "finishdatesrolledup"
                Return "Brings the finish milestones of the lowest-level rows into the schedule area, with summary bars spanning the rows beneath them. The finish milestones roll up onto the summary bars. Many low-level rows finishing in the same date range collide on the summary bars, so for a sheet with deep detail limit the import to outline levels 1 and 2: hide the deeper rows and tick Visible rows only, or select just those rows. Needs an outline level column or Excel row groups."
            Case "statuscodedfinishdates"
                Return "A finish milestone for each row, with the symbol shape telling its status: complete, still to come, or past the status date and not finished. Needs a percent complete column; the legend explains the shapes."
            Case "keydates"
                Return "Up to five dates per row on one line, from the Date 1 to Date 5 columns, each with its own symbol: approvals, gates, contractual dates or whatever the sheet tracks. The legend names the five."
            Case "finishdates"
                Return "A finish milestone for each lowest-level row, with summary bars spanning the rows beneath them. Once imported, symbols can be rearranged. When the worksheet changes, the chart can be refreshed."
            Case "finishvsbaseline"
                Return "Puts each row's baseline finish and current finish on one line, joined by a bar whose length is the slip. A row with no baseline shows its current finish alone."
            Case "presentationtimeline"
                Return "Brings the start and finish of each summary row into the schedule area as a timeline bar, with the finish dates of the rows beneath it placed along the bar with their text. Needs an outline level column or Excel row groups."
            Case "birdsonthewire"
                Return "Each top-level row becomes a wire spanning its rows' finish dates, and every lowest-level row sits on the wire as a bird at its finish date. A compact way to show many dates per group on one line each. Needs an outline level column or Excel row groups."
            Case "earnedvaluedashboard"
                Return "A dashboard with earned value columns worked out from the budget, actual cost and percent complete columns picked here. A graph overlaying the schedule shows Budget, AC, EV and PV."
            Case "dashboardsummarychart"
                Return "A dashboard showing baseline and current dates. A graph below the schedule shows the budget and actual cost from the columns picked here."
            Case "dashboardchart4"
                Return "A dashboard showing baseline and current dates. A graph overlays the schedule with Budget, Actual Cost and Earned Value, worked out from the columns picked here."
            Case "dashboardchart5"
                Return "A dashboard showing baseline and current dates. A graph overlays the schedule with PV, EV, BAC and AC, worked out from the columns picked here."
            Case "graphonschedule"
                Return "Earned value columns and a graph on the schedule, all worked out from the budget, actual cost and percent complete columns picked here. Graphed are Baseline Cost, EV, PV and AC, timescaled."
            Case "graphbelowschedule"
                Return "Earned value columns and a graph below the schedule, all worked out from the budget, actual cost and percent complete columns picked here. Graphed are EV and PV, timescaled."
            Case "projectfundingdashboard"
                Return "A Gantt chart with a graph below showing budget versus actual cost, from the two columns picked here."
            Case "statuscoloredbarchart"
                Return "A Gantt chart whose bars are colored by the Status column picked here: late tasks red, on schedule amber, complete green, and future tasks a fourth color. Columns show the budget and actual cost with an indicator comparing the two. Rows with no status are drawn as on schedule, and the chart creation report counts them."
            ' Reached by empty, Nothing and unrecognised keys, so the picker always shows some
            ' text.
            Case Else
                Return "Pick a chart type to see what it shows."
        End Select
    End Function

    ' Fill the Icon Column combo from the headers of the selected worksheet, then
    ' select the icon field from the registry when it matches a choice (else (none)).
    Public Sub XLSFillIconCombo(ByVal cb As System.Windows.Forms.ComboBox)
        Try
            ' When the value was never saved the default "(none)" applies; trimming lets a saved
            ' value with stray spaces still match a header.
            Dim Saved As String = Trim(Getregistrysetting("xlsiconfield", "(none)"))
            cb.Items.Clear()
            ' Index 0 is always the no-choice entry, which XLSSaveIconPick relies on when it maps
            ' index 0 back to "(none)".
            cb.Items.Add("(none)")
            For Each header In SheetHeaderNames()
                ' Skips empty headers, a header literally named "none" in any case (it would look
                ' like the no-choice entry) and exact duplicates; IndexOf compares strings
                ' case-sensitively, so "Status" and "status" would both be added.
                If Len(header) > 0 AndAlso LCase(header) <> "none" AndAlso cb.Items.IndexOf(header) < 0 Then
                    cb.Items.Add(header)
                End If
            Next
            Dim Found As Integer = -1
            ' A saved "(none)" or "none" in any case leaves Found at -1, so the combo falls back
            ' to index 0.
            If Len(Saved) > 0 AndAlso LCase(Saved) <> "(none)" AndAlso LCase(Saved) <> "none" Then
                ' Exact, case-sensitive match: a saved "Task Name" does not select a header "task
                ' name".
                Found = cb.Items.IndexOf(Saved)
            End If
            ' A saved field that no longer appears in the sheet's headers leaves (none) selected
            ' rather than no selection at all.
            cb.SelectedIndex = If(Found >= 0, Found, 0)
        Catch ex As Exception
            ' Any failure is logged and swallowed, which can leave the combo partly filled.
            Logerrormessage("E1", "XLSFillIconCombo")
        End Try
    End Sub

    ' Save the chosen Icon Column field and rebuild the field panel.
    Public Sub XLSSaveIconPick(ByVal cb As System.Windows.Forms.ComboBox)
        Try
            ' With nothing selected the registry value is left as it was.
            If cb.SelectedIndex < 0 Then Exit Sub
            ' Index 0 is stored as the literal "(none)" whatever its displayed text; any other
            ' pick is stored as its trimmed text.
            Dim Sel As String = If(cb.SelectedIndex = 0, "(none)", Trim(cb.Text))
            Saveregistrysetting("xlsiconfield", Sel)
            ' A failure refreshing the map fields form is ignored, so the saved registry value
            ' stands even when that form cannot update.
            Try
                FormXLSMapFields.Instance.SelectIconByName()
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Logerrormessage("E1", "XLSSaveIconPick")
        End Try
    End Sub

    ' One-line prose for the symbology picker. Keys are lowercased symbology keys.
    Public Function XLSSymbologyDescription(ByVal key As String) As String
        ' As with chart types, a Nothing key becomes an empty string and ends in Case Else.
        Select Case FixedUpText(If(key, ""))
            Case "ganttbars-current"
                Return "A bar from each row's start to its finish, with the task name beside it and no baseline. Twenty bar styles to choose from with the symbology set spinner; the preview shows each one."
            Case "ganttbars-currentandbaseline"
                Return "A bar from each row's start to its finish, with its baseline bar beneath from the mapped baseline columns. Twenty styles to choose from with the symbology set spinner. A row with no baseline shows the current bar alone."
            Case "ganttbars-customsymbology"
                Return "Bars and symbols you design yourself. Customize symbology opens the editor, where each construct is a start symbol, a bar and a finish symbol of your choosing, in your colors."
            Case "milestones-finishandbaseline"
                Return "Each row's baseline finish and current finish on one line, joined by a bar whose length is the slip. A row with no baseline shows its current finish alone. An Icon column can supply the finish symbol."
            Case "milestones-finishdatesrolledup"
                Return "A finish milestone for each lowest-level row, rolled up onto the summary bar above it. Many low-level rows finishing in the same date range collide on the summary bars, so limit a detailed sheet to outline levels 1 and 2. Needs an outline level column or Excel row groups. An Icon column can supply the symbol."
            Case "milestones-finishdatesscattered"
                Return "Each top-level row becomes a shaded lane, and the finish milestones of the rows beneath it are scattered along that lane in date order with their text kept clear. Needs an outline level column or Excel row groups. An Icon column can supply the symbol."
            Case "summary-presentationtimeline"
                Return "A timeline bar for each summary row, with the finish dates of the rows beneath it placed along the bar with their text. Needs an outline level column or Excel row groups. An Icon column can supply the symbol."
            Case Else
                Return "Pick a symbology to see what it draws."
        End Select
    End Function

    ' Read a bitmap straight off the Windows clipboard, returning Nothing when it
    ' holds none. The My clipboard reader is tried first and its failure swallowed;
    ' failing that, the raw DIB data is given a BMP file header and read from that.
    Public Function XLSClipboardImage() As System.Drawing.Image
        Dim Img As System.Drawing.Image = Nothing
        Try
            ' The My clipboard reader is tried first; if it throws or returns Nothing, the raw DIB
            ' path below is tried.
            Img = My.Computer.Clipboard.GetImage()
        Catch ex As Exception
            ' the DIB reader follows
        End Try
        If Img IsNot Nothing Then Return Img
        Try
            Dim Data As System.Windows.Forms.IDataObject = System.Windows.Forms.Clipboard.GetDataObject()
            ' No data object, or no DIB format on it, means there is no bitmap to read.
            If Data Is Nothing OrElse Not Data.GetDataPresent(System.Windows.Forms.DataFormats.Dib) Then Return Nothing
            ' TryCast yields Nothing when the DIB data is not delivered as a MemoryStream, which
            ' is then treated as no image.
            Dim Stream As System.IO.MemoryStream = TryCast(Data.GetData(System.Windows.Forms.DataFormats.Dib), System.IO.MemoryStream)
            If Stream Is Nothing Then Return Nothing
            Dim Bytes As Byte() = Stream.ToArray()

            ' A BITMAPINFOHEADER is 40 bytes long, and the reads below go up to offset 36, so
            ' anything shorter cannot be parsed.
            If Bytes.Length < 40 Then Return Nothing
            ' the DIB begins with its header: the size of the header itself, then at
            ' fixed offsets the bit depth, the compression and the colour count
            Dim HeaderSize As Integer = BitConverter.ToInt32(Bytes, 0)
            ' Per the BITMAPINFOHEADER layout, offset 14 holds the 2-byte bit depth, offset 16 the
            ' compression and offset 32 the number of colours used.
            Dim BitCount As Integer = BitConverter.ToInt16(Bytes, 14)
            Dim Compression As Integer = BitConverter.ToInt32(Bytes, 16)
            Dim ColorsUsed As Integer = BitConverter.ToInt32(Bytes, 32)

            ' BMP pixel data lies behind 14 bytes of file header, the DIB header, any
            ' BI_BITFIELDS mask (12 bytes) and the colour table
            Dim MaskSize As Integer = If(Compression = 3 AndAlso HeaderSize = 40, 12, 0)
            ' Palettes exist only at 8 bits per pixel or fewer: ColorsUsed entries, or 2^BitCount
            ' when it is 0, at 4 bytes each. An 8-bit DIB with ColorsUsed 0 gets 256 × 4 = 1024
            ' bytes; a 24-bit DIB gets 0. The 12-byte mask counts only for BI_BITFIELDS
            ' (compression 3) with the 40-byte header, because larger headers already hold the
            ' masks.
            Dim PaletteSize As Integer = If(BitCount <= 8, (If(ColorsUsed > 0, ColorsUsed, CInt(2 ^ BitCount))) * 4, 0)

            ' An upper bound of Bytes.Length + 13 gives Bytes.Length + 14 elements: the 14-byte
            ' BMP file header followed by the whole DIB.
            Dim Bmp(Bytes.Length + 13) As Byte
            ' The "BM" signature that marks a BMP file.
            Bmp(0) = &H42 : Bmp(1) = &H4D
            ' Offset 2 of the file header holds the total file size, header included.
            BitConverter.GetBytes(Bytes.Length + 14).CopyTo(Bmp, 2)
            ' Offset 10 holds where the pixels start. A 32-bit BI_BITFIELDS DIB with a 40-byte
            ' header gives 14 + 40 + 12 + 0 = 66; an 8-bit DIB with a full palette gives 14 + 40 +
            ' 0 + 1024 = 1078.
            BitConverter.GetBytes(14 + HeaderSize + MaskSize + PaletteSize).CopyTo(Bmp, 10)
            ' Reserved bytes 6 to 9 stay zero because the array is new; the DIB is copied in after
            ' the 14 header bytes.
            Array.Copy(Bytes, 0, Bmp, 14, Bytes.Length)
            ' GDI+ needs the source stream to stay open for the life of an image read from it, so
            ' the pixels are copied into a new Bitmap that survives disposing both the stream and
            ' Raw.
            Using MStream As New IO.MemoryStream(Bmp), Raw As Drawing.Image = Drawing.Image.FromStream(MStream)
                Return New Drawing.Bitmap(Raw)
            End Using
        Catch ex As Exception
            ' A malformed DIB or any other read failure is reported the same way as an empty
            ' clipboard.
            Return Nothing
        End Try
    End Function

    ' One-line prose for the swim lane template picker. Keys are lowercased template keys.
    Public Function XLSSwimLaneTypeDescription(ByVal key As String) As String
        ' A Nothing key becomes an empty string and falls to Case Else.
        Select Case FixedUpText(If(key, ""))
            Case "codedfinishdates"
                Return "One row per code, with the finish milestones of that code's rows spread along it, up and down the row so their text stays clear. Good for a crowded milestone picture by phase, team or category."
            Case "birdsonthewire"
                Return "Each code becomes a wire spanning its rows, and every row sits on the wire as a bird at its finish date. A compact way to show many dates per group on one line each."
            Case "codedganttbars"
                Return "One lane per code with a bar for every row in the lane, the bars colored by code. Minimize rows, under More settings, packs bars that do not overlap onto shared rows."
            ' A Case label may be a non-constant expression, so this matches whatever
            ' XLSLaneLoadTemplate holds; IsCodedTemplateKey tests the same value, so the two
            ' functions agree on that key.
            Case XLSLaneLoadTemplate
                Return "One lane per work center with a bar for every order, and a load graph beneath the lanes showing the orders per day, or the numeric column you pick as the measure."
            Case "codedpresentationtimeline"
                Return "One row per code with a timeline bar spanning its rows and the finish dates placed along it with their text. The presentation timeline, grouped by code."
            Case "codedsymbolsandbars"
                Return "Each row is placed by three numeric columns you pick under More settings: the chart row it goes on, the symbology to draw it with and the toolbox row for its color. For sheets that carry their own placement codes."
            Case "codedsymbolsandbars2"
                Return "Coded Symbols and Bars with the symbology and toolbox row chosen per code in the code setup rather than per row. One row per code, every row on its code's line with that code's look."
            Case Else
                Return "Pick a chart type to see what it shows."
        End Select
    End Function

    'declared once at the top, display with EnsureForms function 
    Public Sub EnsureForms()
        'declare all the forms, note these all must be declared in the module where the function will be called
        'first the wizard pages 
        StartupTrace("EnsureForms: building the wizard forms")
        ' Each form is built only when its variable is Nothing or the form was disposed, so
        ' repeated calls reuse live forms, while a disposed one is rebuilt with fresh controls.
        If FormXLSWizardSwimLanex Is Nothing OrElse FormXLSWizardSwimLanex.IsDisposed Then FormXLSWizardSwimLanex = New FormXLSWizardSwimLane
        If FormXLSMainWindowx Is Nothing OrElse FormXLSMainWindowx.IsDisposed Then FormXLSMainWindowx = New FormXLSMainWindow
        If FormXLSWizardStoplightsx Is Nothing OrElse FormXLSWizardStoplightsx.IsDisposed Then FormXLSWizardStoplightsx = New FormXLSWizardStoplights
        If FormXLSWizardLayoutx Is Nothing OrElse FormXLSWizardLayoutx.IsDisposed Then FormXLSWizardLayoutx = New FormXLSWizardLayout
        If FormXLSWizardColorThemex Is Nothing OrElse FormXLSWizardColorThemex.IsDisposed Then FormXLSWizardColorThemex = New FormXLSWizardColorTheme
        If FormXLSCodeDefinitions2x Is Nothing OrElse FormXLSCodeDefinitions2x.IsDisposed Then FormXLSCodeDefinitions2x = New FormXLSCodeDefinitions2
        If FormXLSCodeDefinitions3x Is Nothing OrElse FormXLSCodeDefinitions3x.IsDisposed Then FormXLSCodeDefinitions3x = New FormXLSCodeDefinitions3
        'customizations
        If FormXLSWizardChartTypex Is Nothing OrElse FormXLSWizardChartTypex.IsDisposed Then FormXLSWizardChartTypex = New FormXLSWizardChartType
        If FormXLSWizardChooseColumnsx Is Nothing OrElse FormXLSWizardChooseColumnsx.IsDisposed Then FormXLSWizardChooseColumnsx = New FormXLSWizardChooseColumns
        If FormXLSWizardAddTextx Is Nothing OrElse FormXLSWizardAddTextx.IsDisposed Then FormXLSWizardAddTextx = New FormXLSWizardAddText
        If FormXLSWizardChooseSymbologyx Is Nothing OrElse FormXLSWizardChooseSymbologyx.IsDisposed Then FormXLSWizardChooseSymbologyx = New FormXLSWizardChooseSymbology
        'the windows
        If FormXLSWizardDataGraph1x Is Nothing OrElse FormXLSWizardDataGraph1x.IsDisposed Then FormXLSWizardDataGraph1x = New FormXLSWizardDataGraph1
        If FormXLSWizardDataGraph2x Is Nothing OrElse FormXLSWizardDataGraph2x.IsDisposed Then FormXLSWizardDataGraph2x = New FormXLSWizardDataGraph2
        ' The two code definition forms are created above but are not passed to HookHostClose.
        HookHostClose(FormXLSMainWindowx)
        HookHostClose(FormXLSWizardSwimLanex)
        HookHostClose(FormXLSWizardChartTypex)
        HookHostClose(FormXLSWizardChooseSymbologyx)
        HookHostClose(FormXLSWizardChooseColumnsx)
        HookHostClose(FormXLSWizardAddTextx)
        HookHostClose(FormXLSWizardDataGraph1x)
        HookHostClose(FormXLSWizardDataGraph2x)
        HookHostClose(FormXLSWizardStoplightsx)
        HookHostClose(FormXLSWizardLayoutx)
        StartupTrace("EnsureForms: done")
        HookHostClose(FormXLSWizardColorThemex)
    End Sub

#Region "Add to field lists"
    ''' <summary>
    ''' No bounds check is made: when listcount already equals the array length, the assignment
    ''' throws, the error is logged and listcount is not incremented, because the increment comes
    ''' after the failing assignment.
    ''' </summary>
    Public Sub Addtofieldlist(ByRef whichlist() As String, ByRef whichfield As String, ByRef listcount As Integer)
        fnname = "addtofieldlist"
        Try
            whichlist(listcount) = whichfield
            listcount = listcount + 1
        Catch ex As Exception
            Logerrormessage("E1", "addtofieldlist")
        End Try
    End Sub

#End Region

    Public Sub DebugLogMilestones(ByVal what As String, Optional ByVal detail As String = "")
    End Sub

#Region "Load code definitions and setup coded parameters"

    ''' <summary>
    ''' Trim runs before FixedUpText, so padded keys still match. The seven keys are exactly those
    ''' described by XLSSwimLaneTypeDescription; "birdsonthewire" is also a chart type key, so that
    ''' chart type also counts as coded.
    ''' </summary>
    Public Function IsCodedTemplateKey(ByVal t As String) As Boolean
        Select Case FixedUpText(Trim(t))
            Case "birdsonthewire", "codedfinishdates", "codedganttbars", XLSLaneLoadTemplate, "codedpresentationtimeline", "codedsymbolsandbars", "codedsymbolsandbars2"
                Return True
            Case Else
                Return False
        End Select
    End Function

#End Region

#Region "milestones file and symbol set choices"

    ''' <summary>
    ''' No return type is declared, so the result is an Object that holds the chosen path, or an
    ''' empty string when the dialog is cancelled.
    ''' </summary>
    Public Function LoadTemplate()
        Dim Template As String = ""
        fnname = "frmCoded_Button1_Click"
        Dim dRead As New OpenFileDialog 'read the user supplied file
        With dRead
            ' Only the six listed Milestones Professional extensions are offered.
            .Filter = "Milestones Professional|*.mlr;*.mlq;*.mlp;*.mlj;*.mlh;*.mlg"
            .Title = "Select a Milestones Professional File"
        End With
        Try
            If dRead.ShowDialog = Windows.Forms.DialogResult.OK Then
                Template = dRead.FileName
                ' The path is saved before the load is tried, so a file that then fails to load is
                ' still stored, while the flag is reset to 0 in the Catch.
                Saveregistrysetting("codedsymbolsandbarstemplate", Template)
                ' When objMilestonesTemp is Nothing, GetMilestones is called before loadfile uses
                ' it.
                If objMilestonesTemp Is Nothing Then
                    GetMilestones()
                End If
                objMilestonesTemp.loadfile(Template)
                Try
                    ' A failure refreshing the graphics lists is swallowed, so a successful load
                    ' still sets the flag to 1.
                    ResetGraphics()
                Catch ex As Exception
                End Try
                ' Set only after a successful load; cancelling the dialog leaves the flag
                ' unchanged.
                IusingCustomCodedTemplate = 1
            End If
        Catch ex As Exception
            Logerrormessage("E1", "finish - frmCoded")
            ' Any failure choosing or loading the file marks that no custom coded template is in
            ' use.
            IusingCustomCodedTemplate = 0
        End Try
        dRead = Nothing
        Return Template
    End Function

    ''' <summary>
    ''' LoadTemplate calls this after loading a file. Bitmap names come first, then the list of
    ''' coded saved sets, and only then are graphics fetched and the controls set.
    ''' </summary>
    Public Sub ResetGraphics()
        Getbitmapnames()
        GetListOfCodedSavedSets()
        Getgraphicsandsetcontrols()
    End Sub

#End Region

End Module

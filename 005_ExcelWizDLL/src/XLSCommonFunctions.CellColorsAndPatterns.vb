' Helpers for building a milestone chart from a spreadsheet. They read a task row's displayed cell
' fill and paint the symbols added for that row, tag a percent-complete column and a key-date
' legend on the chart object, load and draw bar and line pattern images in owner-drawn combo
' boxes, and push schedule note defaults into the chart. CellColorSymbolsBefore has to be called
' before a row's symbols are added, so that ApplyCellColorToRow recolors only the new ones.
' Pattern images are cached in module fields after the first load of each kind. Note defaults
' remember their last target, settings signature and time, so repeated calls can skip the work.
Imports Microsoft.Office.Interop
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Partial Public Module XLSCommonFunctions

    'columns in the input spreadsheet

    'bar patterns
    ' bRefreshInProgress (bulk refresh) suppresses per-symbol work
    ' per-task symbol color coming from the task's cell color, applied to every symbol drawn for that row

#Region "Defaults"
    ' Which note default settings are currently applied, and when, so a run of cells in the same column
    ' only resets the note settings once every couple of seconds instead of on every single symbol.
#End Region

    ''' <summary>
    ''' Goes ahead without asking during a bulk refresh, or when any start or finish text or note
    ''' column index is above zero. Otherwise it asks the user with No as the default button and
    ''' returns True only on Yes. An error is logged and treated as going ahead.
    ''' </summary>
    Public Function ConfirmSymbolTextOrNotes(owner As Form) As Boolean
        Try
            If bRefreshInProgress Then
                Return True
            End If
            If iStartText1 > 0 OrElse iStartText2 > 0 OrElse iStartText3 > 0 OrElse iStartNote > 0 OrElse iFinishText1 > 0 OrElse iFinishText2 > 0 OrElse iFinishText3 > 0 OrElse iFinishNote > 0 Then
                Return True
            End If
            Return MessageBox.Show(owner, "No symbol text or notes are chosen, so the symbols will have no labels." & vbCrLf & vbCrLf & "Make the chart anyway?" & vbCrLf & "No goes back so you can choose text or notes on the Add text page.", "Excel to Milestones", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes
        Catch ex As Exception
            Logerrormessage("E1", "ConfirmSymbolTextOrNotes")
            Return True
        End Try
    End Function

    ''' <summary>
    ''' FixedUpText normalises the key, with a null key turned into empty text first. Only the three
    ''' keys compared here return True, so the match depends on FixedUpText producing exactly these
    ''' forms.
    ''' </summary>
    Public Function CellColorTemplate(templatekey As String) As Boolean
        Dim key As String
        key = FixedUpText(If(templatekey, ""))
        If key = "basicgantt6" OrElse key = "presentationtimeline" OrElse key = "birdsonthewire" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the displayed fill color of a data row, or -1 for a row below 1, no fill, or any
    ''' error. The task name column is tried first. If it has no fill, columns 1 up to the smaller
    ''' of Lastcol and PatternCountBar are scanned left to right, skipping the task name column, and
    ''' the first filled cell wins.
    ''' </summary>
    Public Function CellFillColorForRow(dataRow As Integer) As Integer
        Dim fillColor As Integer = -1
        Try
            If dataRow < 1 Then
                Return -1
            End If
            ' Data row 1 sits on range row 2. When the sheet cache is active and the row is within
            ' mCacheRows, the cached mapping gives the source row instead; for example, data row 3
            ' gives range row 4 and then mCacheSourceRow(4).
            Dim rangeRow As Integer = dataRow + 1
            If mSheetCacheActive AndAlso mCacheSourceRow IsNot Nothing AndAlso rangeRow <= mCacheRows Then
                rangeRow = mCacheSourceRow(rangeRow)
            End If
            If iTaskName >= 1 Then
                fillColor = CellFillAt(rangeRow, iTaskName)
            End If
            If fillColor < 0 Then
                For col As Integer = 1 To Math.Min(Lastcol, PatternCountBar)
                    If col <> iTaskName Then
                        fillColor = CellFillAt(rangeRow, col)
                        If fillColor >= 0 Then
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            fillColor = -1
        End Try
        ' Logged on every call, including a -1 result, so the trace shows which rows ended up with
        ' no color.
        DebugLogMilestones("cell color", "data row " & CStr(dataRow) & " -> " & CStr(fillColor))
        Return fillColor
    End Function

    ''' <summary>
    ''' Reads DisplayFormat rather than the plain Interior, so fills that come from conditional
    ''' formatting are seen too. A pattern of -4142, a missing color or any COM error gives -1.
    ''' Otherwise the color is narrowed through Long to Integer.
    ''' </summary>
    Private Function CellFillAt(rangeRow As Integer, col As Integer) As Integer
        Try
            Dim fmt As Object = CurrentRange.Cells(rangeRow, col).DisplayFormat
            If CInt(fmt.Interior.Pattern) = -4142 Then
                Return -1
            End If
            Dim clr As Object = fmt.Interior.Color
            If clr Is Nothing Then
                Return -1
            End If
            Return CInt(CLng(clr))
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Colors only symbols numbered above before, so symbols already on the chart row keep their
    ''' colors; for example, before 2 with 5 symbols now in the line recolors symbols 3 to 5. Each
    ''' of the three properties is set in its own Try, so a symbol that rejects one still gets the
    ''' others. Nothing happens when cell coloring is off or the row has no fill.
    ''' </summary>
    Public Sub ApplyCellColorToRow(objM As Object, chartRow As Integer, dataRow As Integer, before As Integer)
        If mColorFromCell Then
            Try
                Dim clr As Integer = CellFillColorForRow(dataRow)
                If clr < 0 Then
                    Return
                End If
                Dim symbolCount As Integer
                ' The count from the chart is parsed with a default of 0, so an unreadable count
                ' colors nothing.
                symbolCount = SmartStringToInt(CStr(objM.getnumberofsymbolsinline(chartRow)), 0)
                For symbol As Integer = before + 1 To symbolCount
                    Try
                        objM.setsymbolproperty(chartRow, symbol, "SymbolColor", clr)
                    Catch ex As Exception
                    End Try
                    Try
                        objM.setsymbolproperty(chartRow, symbol, "SymbolLineColor", clr)
                    Catch ex As Exception
                    End Try
                    Try
                        objM.setsymbolproperty(chartRow, symbol, "Connector1Color", clr)
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
                Logerrormessage("E1 " & ex.Message, "ApplyCellColorToRow")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Snapshot of how many symbols a chart row holds before new ones are added. It returns 0 when
    ''' cell coloring is off or the count can't be read, and ApplyCellColorToRow then starts from
    ''' symbol 1.
    ''' </summary>
    Public Function CellColorSymbolsBefore(objM As Object, chartRow As Integer) As Integer
        If Not mColorFromCell Then
            Return 0
        Else
            Try
                Return SmartStringToInt(CStr(objM.getnumberofsymbolsinline(chartRow)), 0)
            Catch ex As Exception
                Return 0
            End Try
        End If
    End Function

    ''' <summary>
    ''' Resets the percent-complete flag and the remembered column, then, for templates that are not
    ''' earned value, checks chart columns 1 to 20. A column tagged %complete or percentcomplete is
    ''' switched to the percent-complete smart column, while a column already set that way is only
    ''' noted. Either case sets mPercentSmartColumn.
    ''' </summary>
    Public Sub ApplyPercentCompleteSmartColumn(objms As Object)
        mPercentSmartColumn = False
        ForgetPercentColumn()
        If objms IsNot Nothing AndAlso Not IsEarnedValueTemplate(ptemplatename) Then
            Try
                For col As Integer = 1 To 20
                    Dim columnTag As String = ""
                    Try
                        columnTag = FixedUpText(CStr(objms.getcolumnproperty(col, "columntag")))
                    Catch ex As Exception
                    End Try
                    If columnTag = "%complete" OrElse columnTag = "percentcomplete" Then
                        objms.setcolumnproperty(col, "SmartColumn", "percentcomplete")
                        mPercentSmartColumn = True
                        ' Only a match found while mPctCol is still below 1 is stored with its
                        ' chart object, so the lowest matching column is kept rather than the
                        ' last.
                        If mPctCol < 1 Then
                            mPctColFor = objms
                            mPctCol = col
                        End If
                    Else
                        Dim smartColumn As String = ""
                        Try
                            smartColumn = FixedUpText(If(CStr(objms.getcolumnproperty(col, "SmartColumn")), ""))
                        Catch ex As Exception
                        End Try
                        If smartColumn = "percentcomplete" Then
                            mPercentSmartColumn = True
                            If mPctCol < 1 Then
                                mPctColFor = objms
                                mPctCol = col
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                Logerrormessage("E1", "ApplyPercentCompleteSmartColumn")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs only for the milestones-keydates symbology. Legend entries 1 to 5 get the trimmed field
    ''' names of the five date columns. An entry whose date column index is below 1 gets empty text,
    ''' so unused slots are blanked.
    ''' </summary>
    Public Sub ApplyKeyDatesLegend(objms As Object)
        If objms IsNot Nothing AndAlso mStdSymbologyKey = "milestones-keydates" Then
            Try
                ' The array is zero-based while legend entries are one-based, hence dateCols(i -
                ' 1).
                Dim dateCols() As Integer = {iDate1, iDate2, iDate3, iDate4, iDate5}
                For i As Integer = 1 To 5
                    Dim legendText As String = ""
                    If dateCols(i - 1) >= 1 Then
                        legendText = Trim(If(GetFieldName(dateCols(i - 1)), ""))
                    End If
                    objms.setlegendtext(i, legendText, " ")
                Next
            Catch ex As Exception
                Logerrormessage("E1", "ApplyKeyDatesLegend")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The sysfolder setting must already end in a separator, because msp\linesandbars\ is appended
    ''' directly. Returns empty text when the setting is blank, the folder doesn't exist, or an
    ''' error occurs.
    ''' </summary>
    Public Function LinesAndBarsFolder() As String
        Try
            Dim sysFolder As String
            sysFolder = Trim(If(Getregistrysetting("sysfolder", ""), ""))
            If Len(sysFolder) > 0 Then
                Dim folder As String = sysFolder & "msp\linesandbars\"
                If Directory.Exists(folder) Then
                    Return folder
                End If
            End If
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Returns the cached list for the requested kind if it is already loaded. Otherwise it loads
    ''' bar1.bmp or line1.bmp onward up to the pattern count and caches the result. The list holds
    ''' one entry per pattern, with Nothing for a missing or unreadable file, so index i - 1 matches
    ''' pattern i. A list built while the folder was unavailable is cached too.
    ''' </summary>
    Public Function PatternImages(isBar As Boolean) As List(Of Image)
        If isBar AndAlso mPatternImagesBar IsNot Nothing Then
            Return mPatternImagesBar
        ElseIf Not isBar AndAlso mPatternImagesLine IsNot Nothing Then
            Return mPatternImagesLine
        Else
            Dim images As New List(Of Image)
            Dim folder As String = LinesAndBarsFolder()
            Dim prefix As String = If(isBar, "bar", "line")
            For i As Integer = 1 To If(isBar, PatternCountBar, PatternCountLine)
                Dim img As Image = Nothing
                Try
                    Dim imgPath As String = folder & prefix & CStr(i) & ".bmp"
                    If File.Exists(imgPath) Then
                        ' The image is copied into a new Bitmap before the stream and the loaded
                        ' image are disposed, so the cached copy does not keep the file open.
                        Using fs As New FileStream(imgPath, FileMode.Open, FileAccess.Read)
                            Using loaded As Image = Image.FromStream(fs)
                                img = New Bitmap(loaded)
                            End Using
                        End Using
                    End If
                Catch ex As Exception
                    img = Nothing
                End Try
                images.Add(img)
            Next
            If isBar Then
                mPatternImagesBar = images
            Else
                mPatternImagesLine = images
            End If
            Return images
        End If
    End Function

    ''' <summary>
    ''' Makes the combo an owner-drawn, drop-down-only list of the numbers 1 to count, and sets Tag
    ''' so DrawPatternItem picks the right image set. Item height is 18 pixels scaled by DPI, for
    ''' example 27 at 144 DPI. A selection outside 1 to count falls back to the first item.
    ''' </summary>
    Public Sub SetupPatternCombo(cb As ComboBox, isBar As Boolean, selected As Integer)
        Try
            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.DrawMode = DrawMode.OwnerDrawFixed
            cb.ItemHeight = CInt(18 * PatternDpiScale(cb))
            cb.Tag = If(isBar, "bar", "line")
            Dim count As Integer = If(isBar, PatternCountBar, PatternCountLine)
            cb.BeginUpdate()
            cb.Items.Clear()
            For i As Integer = 1 To count
                cb.Items.Add(i)
            Next
            cb.EndUpdate()
            If selected >= 1 AndAlso selected <= count Then
                cb.SelectedIndex = selected - 1
            ElseIf count > 0 Then
                cb.SelectedIndex = 0
            End If
        Catch ex As Exception
            Logerrormessage("E1", "SetupPatternCombo")
        End Try
    End Sub

    ''' <summary>
    ''' Ratio of the control's horizontal DPI to 96; for example, 120 DPI gives 1.25. Falls back to
    ''' 1.0 when a graphics object can't be created or DPI reads as zero.
    ''' </summary>
    Private Function PatternDpiScale(c As Control) As Double
        Try
            Using g As Graphics = c.CreateGraphics()
                If g.DpiX > 0 Then
                    Return g.DpiX / 96.0
                End If
            End Using
        Catch ex As Exception
        End Try
        Return 1.0
    End Function

    ''' <summary>
    ''' Draws one item: the pattern image stretched over the left part, and the one-based number
    ''' centered in a right-hand strip 26 pixels wide scaled by DPI. At 96 DPI a 120-pixel-wide item
    ''' gives the image 120 - 26 - 4 = 94 pixels. An item without an image shows only its number,
    ''' and drawing errors are swallowed.
    ''' </summary>
    Public Sub DrawPatternItem(cb As ComboBox, e As DrawItemEventArgs)
        Try
            e.DrawBackground()
            If e.Index < 0 Then
                Return
            End If
            Dim dpiScale As Double = If(e.Graphics.DpiX > 0, e.Graphics.DpiX / 96.0, 1.0)
            ' Concatenating with empty text turns an unset Tag into empty text, which is then
            ' treated as line.
            Dim images As List(Of Image) = PatternImages(CStr(cb.Tag & "") = "bar")
            Dim r As Rectangle = e.Bounds
            Dim numWidth As Integer = CInt(26 * dpiScale)
            Dim pad As Integer = CInt(2 * dpiScale)
            Dim fontSize As Single
            If e.Index < images.Count AndAlso images(e.Index) IsNot Nothing Then
                Dim imgWidth As Integer = r.Width - numWidth - pad * 2
                If imgWidth > 0 Then
                    e.Graphics.DrawImage(images(e.Index), New Rectangle(r.Left + pad, r.Top + pad, imgWidth, r.Height - pad * 2))
                End If
            End If
            ' Font size is 60% of the item height in pixels, with a minimum of 6; for example,
            ' 18-pixel items give 10.8.
            fontSize = CSng(Math.Max(6, r.Height * 0.6))
            Using numFont As New Font(cb.Font.FontFamily, fontSize, FontStyle.Regular, GraphicsUnit.Pixel)
                Using br As New SolidBrush(e.ForeColor)
                    Using sf As New StringFormat()
                        sf.Alignment = StringAlignment.Center
                        sf.LineAlignment = StringAlignment.Center
                        e.Graphics.DrawString(CStr(e.Index + 1), numFont, br, New RectangleF(r.Right - numWidth, r.Top, numWidth, r.Height), sf)
                    End Using
                End Using
            End Using
            e.DrawFocusRectangle()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the remembered target makes the reuse check fail, so all note defaults are pushed
    ''' again.
    ''' </summary>
    Public Sub ApplyScheduleNoteDefaultsForBuild(objM As Object)
        mNoteDefaultsFor = Nothing
        EnsureScheduleNoteDefaults(objM)
    End Sub

    ''' <summary>
    ''' Applies schedule-note defaults from registry settings and the theme choice, and returns
    ''' whether they were applied. A call for the same object, with the same frame, connector and
    ''' theme signature, within 3 seconds of the previous call reuses the earlier result. Because
    ''' the time stamp is refreshed on every call, a steady run of calls less than 3 seconds apart
    ''' keeps reusing it.
    ''' </summary>
    Public Function EnsureScheduleNoteDefaults(objM As Object) As Boolean
        If objM Is Nothing Then
            Return False
        Else
            Dim noteFrame, noteConnector As Integer
            Dim themeChosen As Boolean
            Dim signature As String
            noteFrame = Getregistrysettinginteger("xlsnoteframe", "0")
            noteConnector = Getregistrysettinginteger("xlsnoteconnector", "-1")
            themeChosen = XLSColorThemeChosen()
            signature = CStr(noteFrame) & "|" & CStr(noteConnector) & "|" & CStr(themeChosen)
            ' For example, frame 1, connector -1 and a chosen theme give the signature 1|-1|True.
            Dim reuse As Boolean = mNoteDefaultsFor Is objM AndAlso signature = mNoteDefaultsSignature AndAlso (DateTime.Now - mNoteDefaultsAt).TotalSeconds < 3
            mNoteDefaultsAt = DateTime.Now
            If reuse Then
                Return mNoteDefaultsOk
            Else
                mNoteDefaultsFor = objM
                mNoteDefaultsSignature = signature
                ' Cleared before trying, so a failure part way through leaves False, and reusing
                ' calls return False until the object, the signature or the time window changes.
                mNoteDefaultsOk = False
                Try
                    Dim ms As Object = objM
                    ' The white background, and the black frame color further down, are set only
                    ' when no color theme is chosen.
                    If Not themeChosen Then
                        ms.SetScheduleSymbolNoteDefault("ScheduleNoteBackgroundColor", RGB(255, 255, 255))
                    End If
                    ' Special effects get 0 when a frame is shown and 9 otherwise, matching the
                    ' frame display value set below.
                    ms.SetScheduleSymbolNoteDefault("ScheduleNoteSpecialEffects", If(noteFrame = 1, 0, 9))
                    ms.SetScheduleSymbolNoteDefault("ScheduleNoteFontJustification", 1)
                    ' Font size has its own Try, so a chart that rejects it still gets the
                    ' remaining defaults.
                    Try
                        ms.SetScheduleSymbolNoteDefault("ScheduleNoteFontSize", XLSNoteFontSize)
                    Catch ex As Exception
                    End Try
                    If noteFrame = 1 Then
                        ms.SetScheduleSymbolNoteDefault("ScheduleNoteFrameDisplay", 1)
                        If Not themeChosen Then
                            ms.SetScheduleSymbolNoteDefault("ScheduleNoteFrameColor", RGB(0, 0, 0))
                        End If
                    Else
                        ms.SetScheduleSymbolNoteDefault("ScheduleNoteFrameDisplay", 0)
                    End If
                    ' A connector setting below zero, including the registry default of -1, leaves
                    ' the chart's connector type untouched.
                    If noteConnector >= 0 Then
                        ms.SetScheduleSymbolNoteDefault("ScheduleNoteConnectorType", noteConnector)
                    End If
                    ms = Nothing
                    mNoteDefaultsOk = True
                Catch ex As Exception
                    ' Any other failure ends the pass with mNoteDefaultsOk False, and defaults set
                    ' before the failure stay applied.
                    Logerrormessage("schedule note defaults not available (" & ex.Message & "); setting each symbol instead", "EnsureScheduleNoteDefaults")
                End Try
                Return mNoteDefaultsOk
            End If
        End If
    End Function
End Module   'end xlscommonfunctions.vb

' Provides shared helpers for wizard forms: owner-drawn combo boxes that show line and bar
' patterns, note connectors and toolbox symbols, tooltip and help text for the code grid, and a
' small quick-help dialog. Pattern and connector bitmaps are read from a folder derived from the
' sysfolder registry setting. Toolbox symbols come from late-bound calls on ObjMilestones. Every
' bitmap is copied into memory and cached in module fields so later draw calls reuse it. Each
' combo must first be filled by its Setup routine, which sets the items and Tag; its DrawItem
' routine then maps the item index to a cached image through the same numbering.
Imports System.IO

Imports BrasaFen

Partial Public Module MPCWizFns

    'Utility functions for Milestones Professional wizards:

#Region " Local Variables "

    ''' <summary>
    ''' Declared with upper bound 50, so it has 51 slots, indices 0 to 50.
    ''' </summary>
    Public ListOfCodedSets(50) As String

    ''' <summary>
    ''' Pattern caches, one per kind, built once by DGPatternImages; Nothing means that kind has not
    ''' been loaded yet.
    ''' </summary>
    Private mDGImagesBar As List(Of Image)
    Private mDGImagesLine As List(Of Image)

    ''' <summary>
    ''' Cache for NoteConnectorImages, with the same rule: Nothing until the first load.
    ''' </summary>
    Private mNoteConnectorImages As List(Of Image)

    ''' <summary>
    ''' Parallel toolbox caches: slot 0 holds symbol 1, up to slot 63 for symbol 64.
    ''' ToolboxSymbolLoadImages replaces both lists together.
    ''' </summary>
    Private mToolboxImages As List(Of Image)
    Private mToolboxUsage As List(Of String)

    Private mConnectorImages As List(Of Image)
    Public PopulateField As String

    Private bInLogerrormessage As Boolean

    ''' <summary>
    ''' Win32 Sleep blocks the calling thread for the given number of milliseconds.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32.dll" (ByVal dwMilliseconds As UInteger)

#End Region

#Region " Dealing with the drawing guide bitmaps "

    Public Function DGLinesAndBarsFolder() As String

        Try
            ' Appending "" turns the setting into a String, so a Nothing result becomes an empty
            ' string before Trim.
            Dim folder As String = Trim(Getregistrysetting("sysfolder", "") & "")
            If Len(folder) > 0 Then
                ' The subfolder is appended directly, so the setting must already end with a path
                ' separator. Without one, the path will not exist and "" is returned.
                Dim pathToLBs As String = folder & "msp\linesandbars\"
                If Directory.Exists(pathToLBs) Then Return pathToLBs
            End If
        Catch ex As Exception
        End Try

        ' An empty string means no usable folder. Callers append file names to the result, and
        ' NoteConnectorImages checks the length first.
        Return ""

    End Function

    ''' <summary>
    ''' The returned list always holds 30 entries for bars or 28 for lines. Entry i-1 is file i,
    ''' because Nothing is added for each missing or unreadable file, so positions never shift.
    ''' </summary>
    Public Function DGPatternImages(isBar As Boolean) As List(Of Image)
        'A "drawing guide" is one of the pre-defined line or bar patterns that are
        'in the linesandbars folder. Load them into a list;
        'each item is a separate image, unless the folder was not found
        ' in this case, Count = 0. If anything goes wrong, that item is set to "nothing"

        If isBar AndAlso mDGImagesBar IsNot Nothing Then Return mDGImagesBar
        ' A cached list is returned as is, so bitmaps changed on disk after the first call are not
        ' picked up.
        If Not isBar AndAlso mDGImagesLine IsNot Nothing Then Return mDGImagesLine

        Dim images As New List(Of Image)
        Dim folder As String = DGLinesAndBarsFolder()

        'Get the number images
        Dim canliteral As String = If(isBar, "bar", "line")
        ' These counts must match those in DGSetupPatternCombo so that combo item index e.Index
        ' points at image e.Index.
        For i As Integer = 1 To If(isBar, 30, 28)

            Dim img As Image = Nothing
            Try
                ' Example: a bar with i = 3 gives the folder path followed by "bar3.bmp".
                Dim file As String = folder & canliteral & i & ".bmp"
                If System.IO.File.Exists(file) Then
                    Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
                        Using img0 As Image = Image.FromStream(fs)
                            ' Image.FromStream needs its stream for the image's lifetime, so the
                            ' bitmap is copied. Both the stream and the file can then be released.
                            img = New Bitmap(img0)
                        End Using
                    End Using

                End If

            Catch ex As Exception
                img = Nothing
            End Try

            ' Nothing is added too, keeping index i-1 tied to file number i.
            images.Add(img)

        Next

        If isBar Then
            mDGImagesBar = images
        Else
            mDGImagesLine = images
        End If
        Return images

    End Function

    ''' <summary>
    ''' The items are the integers 1..count, and selected is a 1-based pattern number. Example:
    ''' selected 5 selects index 4. For bars, 0 or 40 falls back to index 0.
    ''' </summary>
    Public Sub DGSetupPatternCombo(cb As ComboBox, isBar As Boolean, selected As Integer)
        'Sets up a drop-down of line or bar pattern numbers, drawn with the bitmaps
        ' from the linesandbars folder.

        Try
            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.DrawMode = DrawMode.OwnerDrawFixed
            cb.ItemHeight = 18
            ' DGDrawPatternItem reads Tag to choose the bar or line image list.
            cb.Tag = If(isBar, "bar", "line")

            Dim count As Integer = If(isBar, 30, 28)

            ' BeginUpdate and EndUpdate keep the combo from repainting once per added item.
            cb.BeginUpdate()
            cb.Items.Clear()

            For index As Integer = 1 To count
                cb.Items.Add(index)
            Next
            cb.EndUpdate()
            If selected >= 1 AndAlso selected <= count Then
                cb.SelectedIndex = selected - 1
            ElseIf count > 0 Then
                cb.SelectedIndex = 0
            End If


        Catch ex As Exception
            Logerrormessage("E1", "DGSetupPatternCombo")
        End Try

    End Sub

    ''' <summary>
    ''' Handles DrawItem for a combo filled by DGSetupPatternCombo. Items start at 1 while images
    ''' start at index 0, so e.Index selects the image for pattern e.Index + 1.
    ''' </summary>
    Public Sub DGDrawPatternItem(cb As ComboBox, e As DrawItemEventArgs)

        Try
            e.DrawBackground()
            ' The background is drawn before leaving, so the empty edit area (index -1) is still
            ' painted.
            If e.Index < 0 Then Exit Sub

            ' The first draw of a kind may trigger the disk load inside DGPatternImages.
            Dim images As List(Of Image) = DGPatternImages(CStr(cb.Tag & "") = "bar")
            Dim bnds As Rectangle = e.Bounds

            'draw the symbol image in a preset size;
            If e.Index < images.Count AndAlso images(e.Index) IsNot Nothing Then
                ' Thirty-two pixels on the right are reserved for the number. Example: bounds 150
                ' wide give a 118-pixel image at Left+2, and the number at Right-28.
                Dim width As Integer = (bnds.Width - 32)
                If width > 0 Then
                    e.Graphics.DrawImage(images(e.Index), New Rectangle(bnds.Left + 2, bnds.Top + 2, width, bnds.Height - 4))
                End If

            End If

            Using sbBrush As New SolidBrush(e.ForeColor)
                e.Graphics.DrawString(CStr(e.Index + 1), cb.Font, sbBrush, bnds.Right - 28, bnds.Top + 1)
            End Using
            e.DrawFocusRectangle()

        Catch
        End Try


    End Sub

    Public Sub HookCodeGridTips(dgv As DataGridView)
        ' Turns on cell tips and sets a tip on each column of the code grid.
        Try
            If dgv Is Nothing Then Return
            dgv.ShowCellToolTips = True
            For Each col As DataGridViewColumn In dgv.Columns
                col.ToolTipText = CodeGridColumnTip(col.Name)
            Next
            ' Columns added later get their tip too.
            RemoveHandler dgv.ColumnAdded, AddressOf CodeGrid_ColumnAdded
            ' The handler was just removed, so calling this again on the same grid still leaves
            ' one subscription.
            AddHandler dgv.ColumnAdded, AddressOf CodeGrid_ColumnAdded
        Catch
        End Try
    End Sub

    Private Sub CodeGrid_ColumnAdded(sender As Object, e As DataGridViewColumnEventArgs)
        Try
            ' Lookup uses the column's Name at the moment it is added; a name assigned later gets
            ' no tip.
            e.Column.ToolTipText = CodeGridColumnTip(e.Column.Name)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Matching trims and lowercases the name, so " ColCode" matches "colcode". Nothing or an
    ''' unknown name returns "".
    ''' </summary>
    Public Function CodeGridColumnTip(colName As String) As String
        ' The same hint text is used by the code setup grid and the code map grid.
        Select Case LCase(Trim(colName & ""))
            Case "colcolor"
                Return "The color this code's lane and symbols are drawn in. Click a cell to choose a color; right-click it to pick one from anywhere on the screen."
            Case "colcode"
                Return "The code to look for in the code field. A task goes in this lane when its code matches."
            Case "coltitle"
                Return "The title printed on this code's lane."
            Case "colsym"
                Return "How this code's tasks are drawn: milestones or bars, with or without a baseline."
            Case "coltoolbox"
                Return "The Milestones toolbox row whose symbols and bar this code is drawn with."
            Case "colmsrow"
                Return "The chart row this code's tasks are placed on."
            Case "colpic"
                Return "A picture of the toolbox row chosen for this code."
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Kinds 1 and 2 add three steps (3 to 5) and number the ordering step 6. Any other kind adds
    ''' two steps, so ordering becomes step 5.
    ''' </summary>
    Public Function CodeSetupHelpText(kind As Integer) As String
        ' Steps 3 onward depend on kind; the ordering step is numbered after them.
        Dim stepsBefore As String
        Select Case kind
            Case 1
                stepsBefore = "3. Give each code a Title, the name printed on its lane." & vbCrLf _
                    & "4. Click a Color cell to choose the lane's color. Right-click it to pick a color from anywhere on the screen." & vbCrLf _
                    & "5. Choose each code's Symbology: how its tasks are drawn."
            Case 2
                stepsBefore = "3. For each code choose its Symbology: how its tasks are drawn." & vbCrLf _
                    & "4. Pick the Toolbox Row whose symbols and bar to use. The picture beside it shows that row." & vbCrLf _
                    & "5. Pick the Milestones Row the code's tasks are placed on."
            Case Else
                stepsBefore = "3. Give each code a Swimlane Title, the name printed on its lane." & vbCrLf _
                    & "4. Click a Color cell to choose the lane's color. Right-click it to pick a color from anywhere on the screen."
        End Select

        ' The inline If keeps the ordering step number following the last kind-specific step.
        Return "Set up one row for each code you want a swim lane for." & vbCrLf & vbCrLf _
         & "1. Pick the Code field: the Microsoft Project field that holds each task's code." & vbCrLf _
         & "2. Click 'get codes from file' to list the codes found in the schedule, or type them into the Code column yourself. Use add, insert and delete to change the rows." & vbCrLf _
         & stepsBefore & vbCrLf _
         & If(kind = 1 OrElse kind = 2, "6", "5") & ". Use up and down to put the rows in order. The chart draws the lanes top to bottom in this order." & vbCrLf & vbCrLf _
         & "A task goes in a lane when its code matches the Code entry. Code length sets how many leading characters are compared when the whole value does not match." & vbCrLf & vbCrLf _
         & "'manage sets' saves these definitions under a name so they can be used again. 'clear' empties the table." & vbCrLf & vbCrLf _
         & "Click ok when the codes are set, then finish or go on from the swim lane page."
    End Function

    ''' <summary>
    ''' The form is built fresh on each call and disposed when it closes. openMore is only set from
    ''' the dialog result, so any failure building or showing it leaves moreHelp unrun.
    ''' </summary>
    Public Sub ShowQuickHelp(owner As System.Windows.Forms.Form, title As String, text As String, Optional moreHelp As System.Action = Nothing)
        ' Shows quick help in a Milestones-styled window. moreHelp, if given, adds a
        ' "more help" button and runs after the window is closed with it.
        Dim openMore As Boolean = False
        Try
            Using f As New Form
                f.Text = title
                f.FormBorderStyle = FormBorderStyle.FixedSingle
                f.MaximizeBox = False
                f.MinimizeBox = False
                f.ShowInTaskbar = False
                f.TopMost = True
                f.StartPosition = FormStartPosition.CenterParent
                ' Layout uses fixed 96-DPI pixel values, and Dpi scaling enlarges them on
                ' higher-DPI screens.
                f.AutoScaleDimensions = New SizeF(96.0!, 96.0!)
                f.AutoScaleMode = AutoScaleMode.Dpi
                f.BackColor = Color.FromArgb(234, 242, 251)
                f.ClientSize = New Size(540, 420)

                Dim head As New Panel
                head.BackColor = Color.FromArgb(0, 82, 156)
                ' The header covers 0–37 and the footer 383–420, which fills the 420-pixel client
                ' height. The text box sits between them at 49–369.
                head.SetBounds(0, 0, 540, 37)
                Dim hl As New Label
                hl.AutoSize = True
                hl.Font = New Font("Segoe UI Semibold", 12.0!, FontStyle.Bold)
                hl.ForeColor = SystemColors.ButtonHighlight
                hl.Location = New Point(9, 5)
                hl.Text = title
                head.Controls.Add(hl)

                Dim txt As New TextBox
                txt.Multiline = True
                txt.ReadOnly = True
                txt.ScrollBars = ScrollBars.Vertical
                txt.BackColor = Color.White
                txt.Font = New Font("Segoe UI", 9.75!)
                txt.SetBounds(12, 49, 516, 320)
                txt.TabStop = False
                txt.Text = text

                Dim foot As New Panel
                foot.BackColor = Color.FromArgb(218, 230, 244)
                foot.SetBounds(0, 383, 540, 37)
                Dim okBtn As New Button
                okBtn.Text = "ok"
                okBtn.SetBounds(444, 4, 88, 29)
                ' A button's DialogResult closes the modal form and returns that value from
                ' ShowDialog.
                okBtn.DialogResult = DialogResult.OK
                StyleQuickHelpButton(okBtn)
                foot.Controls.Add(okBtn)

                If moreHelp IsNot Nothing Then
                    Dim moreBtn As New Button
                    moreBtn.Text = "more help"
                    moreBtn.SetBounds(8, 4, 110, 29)
                    ' Yes is what marks a close through "more help" rather than ok.
                    moreBtn.DialogResult = DialogResult.Yes
                    StyleQuickHelpButton(moreBtn)
                    foot.Controls.Add(moreBtn)
                End If

                f.Controls.Add(txt)
                f.Controls.Add(head)
                f.Controls.Add(foot)
                f.AcceptButton = okBtn
                ' Enter and Esc both act as ok, so only a click on "more help" returns Yes.
                f.CancelButton = okBtn
                ' Collapsing the selection to the start keeps the help text from showing as
                ' highlighted.
                txt.Select(0, 0)
                MPCTheme.Apply(f)
                openMore = (f.ShowDialog(owner) = DialogResult.Yes)
            End Using
        Catch Ex As Exception
            Logerrormessage("E1 " & Ex.Message, "ShowQuickHelp")
        End Try

        ' This runs after the Using block has disposed the TopMost dialog, so the dialog is gone
        ' before moreHelp shows anything.
        If openMore AndAlso moreHelp IsNot Nothing Then
            Try
                ' Exceptions from the callback are swallowed, so they never reach the caller.
                moreHelp.Invoke
            Catch
            End Try
        End If
    End Sub

    Private Sub StyleQuickHelpButton(b As Button)
        b.BackColor = Color.FromArgb(234, 242, 251)
        b.FlatAppearance.BorderColor = Color.FromArgb(0, 82, 156)
        b.Font = New Font("Calibri", 11.25!)
        b.ForeColor = Color.Black
        ' With visual-style background turned off, the BackColor set above is used.
        b.UseVisualStyleBackColor = False
    End Sub

#End Region

#Region " Note connector combo (bmps from the guide folder) "

    ''' <summary>
    ''' Connector n sits at list index n-1, so NoteConnectorDrawItem looks up combo item n at index
    ''' n-1. Missing files leave Nothing in place, keeping the list NoteConnectorCount long.
    ''' </summary>
    Public Function NoteConnectorImages() As List(Of Image)
        ' Load the sixteen note connectors: the files symbolnoteconnector1..16.bmp in
        ' the drawing guide folder. Entry 0 in the combo is "None" and has no file.
        If mNoteConnectorImages IsNot Nothing Then Return mNoteConnectorImages

        Dim imgs As New List(Of Image)
        Dim folder As String = DGLinesAndBarsFolder()
        For i As Integer = 1 To NoteConnectorCount
            Dim img As Image = Nothing
            Try
                Dim f As String = folder & "symbolnoteconnector" & i & ".bmp"
                ' The length check stops an empty folder from turning the name into a bare
                ' relative file name.
                If Len(folder) > 0 AndAlso System.IO.File.Exists(f) Then
                    Using fs As New FileStream(f, FileMode.Open, FileAccess.Read)
                        Using img0 As Image = Image.FromStream(fs)
                            img = New Bitmap(img0)
                        End Using
                    End Using
                End If
            Catch
                img = Nothing
            End Try
            imgs.Add(img)
        Next
        mNoteConnectorImages = imgs
        Return imgs
    End Function

    ''' <summary>
    ''' Item 0 is None, so selected maps straight to SelectedIndex. Example: 3 selects index 3.
    ''' Values outside 0..NoteConnectorCount leave nothing selected.
    ''' </summary>
    Public Sub NoteConnectorSetupCombo(cb As ComboBox, selected As Integer)
        ' Sets up a drop-down of connector numbers 0..16 (0 = None).
        Try
            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.DrawMode = DrawMode.OwnerDrawFixed
            cb.ItemHeight = 18

            cb.BeginUpdate()
            cb.Items.Clear()
            For n As Integer = 0 To NoteConnectorCount
                cb.Items.Add(n)
            Next
            cb.EndUpdate()

            If selected >= 0 AndAlso selected <= NoteConnectorCount Then
                cb.SelectedIndex = selected
            Else
                cb.SelectedIndex = -1
            End If

        Catch ex As Exception
            Logerrormessage("E1", "NoteConnectorSetupCombo")
        End Try
    End Sub

    Public Sub NoteConnectorDrawItem(cb As ComboBox, e As DrawItemEventArgs)
        ' Owner-draws an item of the number combo: the connector bitmap sized to fit,
        ' followed by its number. Item 0 is "None" and draws as text only.
        Try
            e.DrawBackground()
            If e.Index < 0 Then Exit Sub

            Dim imgs As List(Of Image) = NoteConnectorImages()
            Dim bnds As Rectangle = e.Bounds

            Dim numTxt As String = If(e.Index = 0, "None", CStr(e.Index))
            ' Item 0 gives ii = -1, which fails the test below and is drawn as the text "None".
            Dim ii As Integer = e.Index - 1
            ' When a bitmap is missing, the else branch draws the bare number at the left instead.
            If ii >= 0 AndAlso ii < imgs.Count AndAlso imgs(ii) IsNot Nothing Then
                ' Twenty-eight pixels are reserved on the right for the number, drawn at Right-24.
                Dim w As Integer = bnds.Width - 28
                If w > 0 Then
                    e.Graphics.DrawImage(imgs(ii), New Rectangle(bnds.Left + 2, bnds.Top + 2, w, bnds.Height - 4))
                End If
                Using sb As New SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(CStr(e.Index), cb.Font, sb, bnds.Right - 24, bnds.Top + 1)
                End Using
            Else
                Using sb As New SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(numTxt, cb.Font, sb, bnds.Left + 4, bnds.Top + 1)
                End Using
            End If
            e.DrawFocusRectangle()

        Catch
        End Try
    End Sub

#End Region

#Region " Toolbox symbol combo (symbol bitmaps and usage text from Milestones) "

    ''' <summary>
    ''' All 64 symbols are fetched on every call and both caches are rebuilt. Usage and bitmap sit
    ''' in separate Try blocks, so a failed usage call does not lose the picture, and the reverse.
    ''' </summary>
    Public Sub ToolboxSymbolLoadImages(height As Integer, ObjMilestones As Object)
        ' Load the toolbox symbol bitmaps and their usage descriptions from the open
        ' Milestones Professional instance. Toolbox symbols can be anywhere in the
        ' range 1 to 64, not necessarily filling a contiguous area. It takes some time
        ' to load them, so the combos read the cache instead of loading again.
        Dim imgs As New List(Of Image)
        Dim descs As New List(Of String)

        If height < 8 Then height = NoteConnectorCount
        Dim sym As Integer = 1
        Do While sym <= 64
            Dim img As Image = Nothing
            Dim usage As String = ""
            Try
                If ObjMilestones IsNot Nothing Then
                    ' The call is late-bound on Object. Any failure, or ObjMilestones being
                    ' Nothing, gives an empty usage.
                    usage = Trim(CStr(ObjMilestones.gettoolboxsymbolproperty(sym, "usage")) & "")
                End If
            Catch ex As Exception
                usage = ""
            End Try
            ' One usage and one image are added per symbol, so both lists end up 64 long with
            ' index sym-1.
            descs.Add(usage)
            Try
                If ObjMilestones IsNot Nothing Then
                    ' The result is treated as a file path, and the bitmap is only read if that
                    ' file exists.
                    Dim file As String = Trim(CStr(ObjMilestones.getsymbolbitmapex(sym, height)) & "")
                    If Len(file) > 0 AndAlso System.IO.File.Exists(file) Then
                        Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
                            Using img0 As Image = Image.FromStream(fs)
                                img = New Bitmap(img0)      'keep an in-memory copy, then release the file
                            End Using
                        End Using
                    End If
                End If
            Catch ex As Exception
                img = Nothing
            End Try
            imgs.Add(img)
            sym += 1
        Loop

        ' The new lists are installed before the old images are disposed, so a redraw never
        ' reaches a disposed image through the caches.
        Dim oldImages As List(Of Image) = mToolboxImages
        mToolboxImages = imgs
        mToolboxUsage = descs
        If oldImages IsNot Nothing Then
            For Each img As Image In oldImages
                Try
                    If img IsNot Nothing Then img.Dispose()
                Catch
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Example with selected = 7: a picture-only combo selects index 6. A captioned combo selects
    ''' index 7, because the caption takes index 0. An invalid value gives -1 or the caption
    ''' respectively.
    ''' </summary>
    Public Sub ToolboxSymbolSetupCombo(cb As ComboBox, caption As String, selected As Integer)
        ' Set up a combo that lists the toolbox symbol numbers 1 to 64 and shows the
        ' symbol picture and its "usage" text. If caption is "" the combo shows only
        ' the pictures; otherwise the caption is the first item.
        Try
            Dim pictureOnly As Boolean = (Len(caption) < 1)

            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.DrawMode = DrawMode.OwnerDrawFixed
            ' An item height of 26 leaves 20 pixels for the symbol picture after the 6-pixel
            ' margin.
            cb.ItemHeight = 26
            cb.Tag = If(pictureOnly, "pictureonly", "")

            cb.BeginUpdate()
            cb.Items.Clear()
            If Not pictureOnly Then cb.Items.Add(caption)
            For n As Integer = 1 To 64
                cb.Items.Add(n)
            Next
            cb.EndUpdate()

            If pictureOnly Then
                cb.SelectedIndex = If(selected >= 1 AndAlso selected <= 64, selected - 1, -1)
            Else
                cb.SelectedIndex = If(selected >= 1 AndAlso selected <= 64, selected, 0)
            End If

        Catch ex As Exception
            Logerrormessage("E1", "ToolboxSymbolSetupCombo")
        End Try
    End Sub

    ''' <summary>
    ''' This reverses the mapping used by ToolboxSymbolSetupCombo.
    ''' </summary>
    Public Function ToolboxSymbolChosen(cb As ComboBox) As Integer
        ' The toolbox symbol number (1..64) that is selected in a combo set up by
        ' ToolboxSymbolSetupCombo, or 0 if none is selected.
        Try
            If cb.SelectedIndex < 0 Then Return 0
            If CStr(cb.Tag & "") = "pictureonly" Then Return cb.SelectedIndex + 1
            ' In a captioned combo the index equals the symbol number, and the caption at index 0
            ' gives 0.
            Return cb.SelectedIndex
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Sub ToolboxSymbolDrawItem(cb As ComboBox, e As DrawItemEventArgs)
        ' Owner-draws an item of a toolbox symbol combo: the symbol picture, if
        ' symbol images have been loaded, followed by its usage text.
        Try
            e.DrawBackground()
            If e.Index < 0 Then Exit Sub

            Dim bnds As Rectangle = e.Bounds
            Dim pictureOnly As Boolean = (CStr(cb.Tag & "") = "pictureonly")

            Using sb As New SolidBrush(e.ForeColor)

                'when a caption is given, the first item is the caption; then the symbol numbers
                If e.Index = 0 AndAlso Not pictureOnly Then
                    e.Graphics.DrawString(CStr(cb.Items(0)), cb.Font, sb,
                        bnds.Left + 4, bnds.Top + (bnds.Height - cb.Font.Height) \ 2)
                Else

                    ' ix is the 0-based position in the caches: picture-only item k is symbol k+1,
                    ' and captioned item k is symbol k.
                    Dim ix As Integer = If(pictureOnly, e.Index, e.Index - 1)
                    Dim textLeft As Integer = bnds.Left + 3

                    'the symbol picture on the left, scaled down to fit
                    If mToolboxImages IsNot Nothing AndAlso ix < mToolboxImages.Count AndAlso mToolboxImages(ix) IsNot Nothing Then
                        Dim img As Image = mToolboxImages(ix)
                        Dim drawH As Integer = bnds.Height - 6
                        Dim drawW As Integer = img.Width
                        If img.Height > drawH Then
                            ' The height is fitted first, keeping the aspect ratio. Example: a
                            ' 40×30 image in a 26-high item has drawH 20 and drawW = 40×20/30 ≈
                            ' 26.7, rounded to 27. Images shorter than drawH keep their natural
                            ' size.
                            drawW = CInt(CDbl(img.Width * drawH) / CDbl(img.Height))
                        Else
                            drawH = img.Height
                        End If
                        ' leave room for the usage text unless only the picture is shown
                        Dim maxW As Integer = If(pictureOnly, bnds.Width - 6, bnds.Width - 32)
                        If drawW > maxW AndAlso maxW > 0 Then
                            ' If the scaled width still exceeds the room left, both sides are
                            ' shrunk by the same ratio.
                            drawH = CInt(CDbl(drawH * maxW) / CDbl(drawW))
                            drawW = maxW
                        End If
                        If drawW > 0 AndAlso drawH > 0 Then
                            e.Graphics.DrawImage(img, New Rectangle(bnds.Left + 3, bnds.Top + (bnds.Height - drawH) \ 2, drawW, drawH))
                        End If
                        ' The usage text starts 20 pixels right of the picture.
                        textLeft = bnds.Left + 3 + drawW + 20
                    End If

                    'the usage text for the combos that show the symbol number
                    Dim usage As String = ""
                    If mToolboxUsage IsNot Nothing AndAlso ix < mToolboxUsage.Count Then usage = mToolboxUsage(ix)
                    ' Only captioned combos show the usage, in parentheses.
                    If Len(usage) > 0 AndAlso Not pictureOnly Then
                        e.Graphics.DrawString("(" & usage & ")", cb.Font, sb,
                            textLeft, bnds.Top + (bnds.Height - cb.Font.Height) \ 2)
                    End If

                End If

            End Using
            e.DrawFocusRectangle()

        Catch
        End Try

    End Sub

#End Region

End Module

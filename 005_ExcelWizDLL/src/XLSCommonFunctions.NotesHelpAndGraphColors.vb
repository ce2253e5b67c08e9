Imports System.Runtime.InteropServices

Partial Public Module XLSCommonFunctions

    Public Sub ApplyNoteOptions(objM As Object, ByVal row As Integer, ByVal symbolno As Integer)
        Dim noteframe, staggerNotes, noteconnector As Integer
        Try
            ' the notes table row is opened by the code calling this routine,
            'so we just need to set things just for this note

            ' get any settings from registry
            noteframe = Getregistrysettinginteger("xlsnoteframe", "0")
            staggerNotes = Getregistrysettinginteger("xlsstaggernotes", "0")
            ' Staggering is forced off for any template not listed in NotesCanStagger, whatever
            ' the registry says.
            If Not NotesCanStagger(CurrentTemplateKey()) Then staggerNotes = 0
            ' The default of -1 means no connector type is set, so the symbol keeps the connector
            ' it already has.
            noteconnector = Getregistrysettinginteger("xlsnoteconnector", "-1")
            ' The font size has its own Try so a failure here does not skip the rest of the note
            ' settings.
            Try
                objM.setsymbolproperty(row, symbolno, "SymbolNoteFontSize", XLSNoteFontSize)
            Catch
            End Try

            ' When this returns True, only the stagger offset is applied; background, frame and
            ' connector settings are skipped.
            If EnsureScheduleNoteDefaults(objM) Then
                ' schedule note defaults in use: only apply the offset when staggering is requested
                If staggerNotes = 1 Then objM.setsymbolproperty(row, symbolno, "SymbolNoteYOffset", StaggeredNoteYOffset(row, symbolno))
                Exit Sub
            End If

            With objM
                .setsymbolproperty(row, symbolno, "SymbolNoteBackgroundColor", RGB(255, 255, 255))
                .setsymbolproperty(row, symbolno, "SymbolNoteSpecialEffects", 0)
                If noteframe = 1 Then
                    .setsymbolproperty(row, symbolno, "SymbolNoteFrameDisplay", 1)
                    .setsymbolproperty(row, symbolno, "SymbolNoteFrameColor", RGB(0, 0, 0))
                Else
                    .setsymbolproperty(row, symbolno, "SymbolNoteFrameDisplay", 0)
                End If
                If staggerNotes = 1 Then
                    .setsymbolproperty(row, symbolno, "SymbolNoteYOffset", StaggeredNoteYOffset(row, symbolno))
                End If
                If noteconnector >= 0 Then
                    .setsymbolproperty(row, symbolno, "SymbolNoteConnectorType", noteconnector)
                End If
            End With

        Catch ex As Exception
            ' Any failure above stops the remaining property writes for this note and is only
            ' logged.
            Logerrormessage("E1", "ApplyNoteOptions")
        End Try
    End Sub
    ''' <summary>
    ''' Keys are compared as returned by FixedUpText, so every Case entry must already be in that
    ''' form.
    ''' </summary>
    Public Function NotesCanStagger(templatekey As String) As Boolean
        ' templates whose notes may be staggered
        Select Case FixedUpText(templatekey)
            Case "codedfinishdates", _
            "codedpresentationtimeline", _
            "birdsonthewire", _
            "codedganttbars", _
            XLSLaneLoadTemplate, _
            "codedsymbolsandbars", _
            "codedsymbolsandbars2", _
            "presentationtimeline", _
            "finishdatesscattered", _
            "finishdatesrolledup"
                Return True
        End Select
        Return False
    End Function
    Public Function CurrentTemplateKey() As String
        CurrentTemplateKey = FixedUpText(ptemplatename)
        ' An empty template name falls back to the saved registry value, and to
        ' "finishdatesscattered" if none is saved.
        If Len(CurrentTemplateKey) < 1 Then
            CurrentTemplateKey = FixedUpText(Getregistrysetting("ptemplatename", "finishdatesscattered"))
        End If
    End Function
    Public Function StaggeredNoteYOffset(ByVal row As Integer, ByVal symbolno As Integer) As Integer
        ' cycle note y offset by row plus symbol index so adjacent/long lists do not pile crowded notes on one line
        Select Case (Math.Max(row, 1) + Math.Max(symbolno, 1)) Mod 4
            Case 0 : Return 3
            Case 1 : Return -3
            Case 2 : Return 9
            Case Else : Return -9
        End Select
    End Function
    ' cached note connector preview pictures for the connector combo box; a blank entry
    ' means no picture exists for that index

    ''' <summary>
    ''' The list is built once and then reused, so pictures added to the folder later are not picked
    ''' up. It always has 16 entries, and entry 0 holds connector 1.
    ''' </summary>
    Public Function NoteConnectorImages() As System.Collections.Generic.List(Of System.Drawing.Image)
        If mNoteConnectorImages IsNot Nothing Then Return mNoteConnectorImages
        Dim imgs As New System.Collections.Generic.List(Of System.Drawing.Image)
        Dim sfolder As String = LinesAndBarsFolder()
        ' The range 1 to 16 matches combo items 1 to 16; item 0 ("None") has no picture.
        For n = 1 To NoteConnectorCount
            Dim picture As System.Drawing.Image = Nothing
            Try
                Dim sfile As String = sfolder & "symbolnoteconnector" & n & ".bmp"
                If Len(sfolder) > 0 AndAlso IO.File.Exists(sfile) Then
                    ' Image.FromStream needs its stream for the image's whole life, so the picture
                    ' is copied into a new Bitmap and the file can then be closed.
                    Using fs = New IO.FileStream(sfile, IO.FileMode.Open, IO.FileAccess.Read)
                        Using im = System.Drawing.Image.FromStream(fs)
                            picture = New System.Drawing.Bitmap(im)
                        End Using
                    End Using
                End If
            Catch ex As Exception
                ' An unreadable file leaves Nothing in its slot, so later entries keep their
                ' positions.
                picture = Nothing
            End Try
            imgs.Add(picture)
        Next
        mNoteConnectorImages = imgs
        Return imgs
    End Function

    Public Sub NoteConnectorSetupCombo(ByVal cb As System.Windows.Forms.ComboBox, ByVal selected As Integer)
        ' populate a combo with text indices 0..16 (0 = None) and an owner-drawn preview
        Try
            cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            cb.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            cb.ItemHeight = 18
            cb.BeginUpdate()
            cb.Items.Clear()
            For n = 0 To NoteConnectorCount
                cb.Items.Add(n)
            Next
            cb.EndUpdate()
            ' An out-of-range value leaves the combo with no selection instead of raising an
            ' error.
            If selected >= 0 AndAlso selected <= NoteConnectorCount Then
                cb.SelectedIndex = selected
            Else
                cb.SelectedIndex = -1
            End If
        Catch ex As Exception
            Logerrormessage("E1", "NoteConnectorSetupCombo")
        End Try
    End Sub

    Public Sub NoteConnectorDrawItem(ByVal cb As System.Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Try
            e.DrawBackground()
            ' Index -1 means there is no item to draw, so only the background is painted.
            If e.Index < 0 Then Exit Sub
            Dim imgs = NoteConnectorImages()
            Dim r = e.Bounds
            ' Combo item n shows picture n-1, and item 0 never has a picture.
            Dim iIndex As Integer = e.Index - 1
            If iIndex >= 0 AndAlso iIndex < imgs.Count AndAlso imgs(iIndex) IsNot Nothing Then
                ' The rightmost PatternCountLine (28) pixels are kept free for the index number
                ' drawn at r.Right - 24.
                Dim pw As Integer = r.Width - PatternCountLine
                If pw > 0 Then
                    e.Graphics.DrawImage(imgs(iIndex), New System.Drawing.Rectangle(r.Left + 2, r.Top + 2, pw, r.Height - 4))
                End If
                Using brush As New System.Drawing.SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(e.Index, cb.Font, brush, r.Right - 24, r.Top + 1)
                End Using
            Else
                Using brush As New System.Drawing.SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(If(e.Index = 0, "None", CStr(e.Index)), cb.Font, brush, r.Left + 4, r.Top + 1)
                End Using
            End If
            e.DrawFocusRectangle()
        Catch
        End Try
    End Sub
    ' hooks tooltips onto a datagridview: one plain statement per column
    Public Sub HookCodeGridTips(ByVal dgv As System.Windows.Forms.DataGridView)
        Try
            If dgv Is Nothing Then Exit Sub
            dgv.ShowCellToolTips = True
            For Each col As System.Windows.Forms.DataGridViewColumn In dgv.Columns
                col.ToolTipText = CodeGridColumnTip(col.Name)
            Next
            ' columns added later get tips too
            RemoveHandler dgv.ColumnAdded, AddressOf CodeGrid_ColumnAdded
            AddHandler dgv.ColumnAdded, AddressOf CodeGrid_ColumnAdded
        Catch
        End Try
    End Sub

    Private Sub CodeGrid_ColumnAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Try
            e.Column.ToolTipText = CodeGridColumnTip(e.Column.Name)
        Catch
        End Try
    End Sub

    Public Function CodeGridColumnTip(ByVal colName As String) As String
        ' Column names are matched ignoring case and surrounding spaces. Unknown names get an
        ' empty tip.
        Select Case LCase(Trim(colName))
            Case "colcolor" : Return "The color this code's lane and symbols are drawn in. Click a cell to choose a color; right-click it to pick one from anywhere on the screen."
            Case "colcode" : Return "The code to look for in the code column. A task goes in this lane when its code matches."
            Case "coltitle" : Return "The title printed on this code's lane."
            Case "colsym" : Return "How this code's tasks are drawn: milestones or bars, with or without a baseline."
            Case "coltoolbox" : Return "The Milestones toolbox row whose symbols and bar this code is drawn with."
            Case "colmsrow" : Return "The chart row this code's tasks are placed on."
            Case "colpic" : Return "A picture of the toolbox row chosen for this code."
            Case Else : Return ""
        End Select
    End Function

    Public Function CodeSetupHelpText(ByVal kind As Integer) As String
        ' shared help text for the code lane setup page
        Dim titleStep As String
        Select Case kind
            Case 1
                titleStep = "3. Give each code a Title, the name printed on its lane." & vbCrLf & _
                            "4. Click a Color cell to choose the lane's color. Right-click it to pick a color from anywhere on the screen." & vbCrLf & _
                            "5. Choose each code's Symbology: how its tasks are drawn."
            Case 2
                titleStep = "3. For each code choose its Symbology: how its tasks are drawn." & vbCrLf & _
                            "4. Pick the Toolbox Row whose symbols and bar to use. The picture beside it shows that row." & vbCrLf & _
                            "5. Pick the Milestones Row the code's tasks are placed on."
            Case Else
                titleStep = "3. Give each code a Swimlane Title, the name printed on its lane." & vbCrLf & _
                            "4. Click a Color cell to choose the lane's color. Right-click it to pick a color from anywhere on the screen."
        End Select
        ' Kinds 1 and 2 have three steps in titleStep and the default has two, so the last step is
        ' numbered 6 or 5.
        Return "Set up one row for each code you want a swim lane for." & vbCrLf & vbCrLf & _
               "1. Pick the Code field: the spreadsheet column that holds each task's code." & vbCrLf & _
               "2. Click 'get codes from sheet' to list the codes found in the sheet, or type them into the Code column yourself. Use add, insert and delete to change the rows." & vbCrLf & _
               titleStep & vbCrLf & _
               If(kind = 1 OrElse kind = 2, "6", "5") & ". Use up and down to put the rows in order. The chart draws the lanes top to bottom in this order." & vbCrLf & vbCrLf & _
               "'manage sets' saves these definitions under a name so they can be used again. 'clear' empties the table." & vbCrLf & vbCrLf & _
               "Click ok when the codes are set, then finish or go on from the swim lane page."
    End Function

    Public Sub ShowQuickHelp(ByVal owner As System.Windows.Forms.Form, ByVal title As String, ByVal text As String, Optional ByVal moreHelp As Action = Nothing)
        ' our own styled quick help pop-up (instead of a system message box).
        ' builds a small bordered modal form with a highlight title, plain text and a clean ok button.
        ' if moreHelp is given a "more help" button is added; shown after this form closes
        Dim wantMoreHelp As Boolean = False
        Try
            ' The Using block disposes the modal form. A form shown with ShowDialog is not
            ' disposed when it closes.
            Using f As New System.Windows.Forms.Form()
                f.Text = title
                f.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
                f.MaximizeBox = False
                f.MinimizeBox = False
                f.ShowInTaskbar = False
                f.TopMost = True
                f.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
                ' The layout numbers below are for 96 DPI, and Dpi scaling adjusts them on other
                ' screens.
                f.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
                f.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
                f.BackColor = System.Drawing.Color.FromArgb(234, 242, 251) 'light sheet sky
                f.ClientSize = New System.Drawing.Size(540, 420)

                ' highlight title bar
                Dim bar As New System.Windows.Forms.Panel()
                bar.BackColor = System.Drawing.Color.FromArgb(0, 82, 156)
                bar.SetBounds(0, 0, 540, 37)
                Dim lbl As New System.Windows.Forms.Label()
                lbl.AutoSize = True
                lbl.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
                lbl.ForeColor = System.Drawing.SystemColors.ButtonHighlight
                lbl.Location = New System.Drawing.Point(9, 5)
                lbl.Text = title
                bar.Controls.Add(lbl)

                ' text box with the instruction
                Dim body As New System.Windows.Forms.TextBox()
                body.Multiline = True
                body.ReadOnly = True
                body.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
                body.BackColor = System.Drawing.Color.White
                body.Font = New System.Drawing.Font("Segoe UI", 9.75!)
                body.SetBounds(12, 49, 516, 320)
                body.TabStop = False
                body.Text = text

                ' highlight bottom bar with the ok button
                Dim btnpanel As New System.Windows.Forms.Panel()
                btnpanel.BackColor = System.Drawing.Color.FromArgb(218, 230, 244)
                btnpanel.SetBounds(0, 383, 540, 37)
                Dim okbtn As New System.Windows.Forms.Button()
                okbtn.Text = "ok"
                okbtn.SetBounds(444, 4, 88, 29)
                okbtn.DialogResult = System.Windows.Forms.DialogResult.OK
                StyleQuickHelpButton(okbtn)
                btnpanel.Controls.Add(okbtn)
                If moreHelp IsNot Nothing Then
                    Dim morebtn As New System.Windows.Forms.Button()
                    morebtn.Text = "more help"
                    morebtn.SetBounds(8, 4, 110, 29)
                    ' The Yes result is the only thing that tells "more help" apart from ok or
                    ' closing the form.
                    morebtn.DialogResult = System.Windows.Forms.DialogResult.Yes
                    StyleQuickHelpButton(morebtn)
                    btnpanel.Controls.Add(morebtn)
                End If

                f.Controls.Add(body)
                f.Controls.Add(bar)
                f.Controls.Add(btnpanel)
                f.AcceptButton = okbtn
                ' Esc also returns OK, so it closes the pop-up without running the more help
                ' action.
                f.CancelButton = okbtn
                ' This places the caret at the start with no text selected.
                body.Select(0, 0)
                ' give the pop-up the family dialog background/textbox/font look
                XLSTheme.Apply(f)
                ' Any result other than Yes, including closing from the title bar, leaves
                ' wantMoreHelp False.
                wantMoreHelp = (f.ShowDialog(owner) = System.Windows.Forms.DialogResult.Yes)
            End Using
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "ShowQuickHelp")
        End Try
        ' run the more help action only once the pop-up has closed
        If wantMoreHelp AndAlso moreHelp IsNot Nothing Then
            Try
                moreHelp.Invoke()
            Catch
            End Try
        End If
    End Sub
    ' gives a button the family pop-up button look
    Private Sub StyleQuickHelpButton(ByVal b As System.Windows.Forms.Button)
        b.BackColor = System.Drawing.Color.FromArgb(234, 242, 251)
        b.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(0, 82, 156)
        b.Font = New System.Drawing.Font("Calibri", 11.25!)
        b.ForeColor = System.Drawing.Color.Black
        b.UseVisualStyleBackColor = False
    End Sub


    ' ---- per line scheme colors ----------------------------------------------------------
    ' Each data graph line has its own color, stored in the registry key "xlsvscolor" & n.

    Public Function PatternSettingKey(ByVal n As Integer, ByVal isBar As Boolean) As String
        ' the registry key that holds a data graph line's pattern (or bar) setting
        Return If(isBar, "xlsvsbarpat", "xlsvslinepat") & n
    End Function

    ''' <summary>
    ''' Returns the color in RGB order: red + green*256 + blue*65536.
    ''' </summary>
    Public Function DataGraphColorFor(ByVal n As Integer) As Integer
        ' the current color for data graph line n, as a VBA RGB long
        ' (stored as a .NET ARGB long in the registry; 0 = no stored color, so use the default)
        Dim arb As Integer = Getregistrysettinginteger("xlsvscolor" & n, "0")
        ' A stored 0 means no color has been chosen. Opaque colors never store 0, because the
        ' alpha byte makes their ARGB value negative.
        If arb = 0 Then Return DataGraphLineColor(n)
        Dim c As System.Drawing.Color = System.Drawing.Color.FromArgb(arb)
        ' This drops alpha and reorders the bytes. For example, opaque red is stored as -65536
        ' (&HFFFF0000) and returned as 255.
        Return RGB(c.R, c.G, c.B)
    End Function

    Public Function CurrentDataGraphColor(ByVal n As Integer) As System.Drawing.Color
        ' the current color for data graph line n as a .NET Color (for the palette picker)
        Dim arb As Integer = Getregistrysettinginteger("xlsvscolor" & n, "0")
        If arb = 0 Then
            Dim rgbValue As Integer = DataGraphLineColor(n)
            ' This unpacks an RGB value, low byte first, into an opaque Color. For example,
            ' 16744448 gives R 0, G 128, B 255.
            Return System.Drawing.Color.FromArgb(rgbValue And 255, (rgbValue >> 8) And 255, (rgbValue >> 16) And 255)
        End If
        Return System.Drawing.Color.FromArgb(arb)
    End Function

    Public Sub ShowColorOnButton(ByVal btn As System.Windows.Forms.Button, ByVal n As Integer)
        ' paint the line color onto its button, with a contrasting caption
        Try
            Dim c = CurrentDataGraphColor(n)
            btn.BackColor = c
            ' Colors whose channel sum is below 330 (out of 765) get white text. For example, (0,
            ' 82, 156) sums to 238, so it gets white text.
            btn.ForeColor = If(CInt(c.R) + c.G + c.B < 330, System.Drawing.Color.White, System.Drawing.Color.Black)
        Catch
        End Try
    End Sub

    Public Function PickDataGraphColor(ByVal btn As System.Windows.Forms.Button, ByVal n As Integer) As Boolean
        ' open the full milestones palette to pick a color for a data graph line;
        ' saves the choice and returns true if a color was picked
        Try
            Dim c As System.Nullable(Of System.Drawing.Color) = XLSColorPalette.Pick(btn, CurrentDataGraphColor(n), objMilestonesTemp)
            ' No value means the palette was closed without picking a color, so nothing is saved.
            If Not c.HasValue Then Return False
            ' The signed ARGB integer is saved as text, and DataGraphColorFor and
            ' CurrentDataGraphColor read it back.
            Saveregistrysetting("xlsvscolor" & n, CStr(c.Value.ToArgb()))
            Return True
        Catch ex As Exception
            Logerrormessage("E1", "PickDataGraphColor")
            Return False
        End Try
    End Function

    Public Sub DataGraphColorButtonMenu(ByVal btn As System.Windows.Forms.Button, ByVal n As Integer)
        ' pick a color then show it on the button
        If PickDataGraphColor(btn, n) Then ShowColorOnButton(btn, n)
    End Sub

End Module

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

''' <summary>
''' One shared, Office-style color popup used by every saved-color site. The layout is a
''' 5-wide block of Standard Colors, then the captioned Custom Colors, followed by No Change,
''' Pick from Screen and More Colors.
''' 
''' Standard Colors are the twenty-five named .NET colors. Custom Colors (up to 16) come from
''' the calendar's milestones custom-color slots when a milestones form is supplied, so the
''' palette reads and writes the calendar's live swatches; all other sites persist one
''' registry set, seeded with random pastels on first use. Right-clicking a custom swatch
''' removes it.
''' 
''' Pick returns the chosen color (full alpha), or Nothing for "No Change / Cancel". Theming
''' follows the MPCTheme design tokens: white surface, black Segoe UI text, hairline rules.
''' </summary>
Public NotInheritable Class MPCColorPalette

    ''' <summary>
    ''' Registry value holding the set as comma-separated ARGB integers, oldest first.
    ''' </summary>
    Private Const CustomKey As String = "palettecustomcolors"
    Private Const MaxCustom As Integer = 16
    Private Const SeedCount As Integer = 6
    ''' <summary>
    ''' Must stay the same length and order as StdColors, since Arrange reads both with one index.
    ''' </summary>
    Private Shared ReadOnly StdNames() As String = {"White", "Aqua", "Fuchsia", "Blue", "Yellow", "Lime", "Red", "Silver", "Gray", "Teal", "Purple", "Navy", "Olive", "Green", "Maroon", "Lt Yellow", "Lt Green", "Lt Blue", "Black", "Orange", "Violet", "Light Cyan", "Green Yellow", "Sky Blue", "Gold"}
    ' The twenty-five named Color values, in the order of the names above.
    Private Shared ReadOnly StdColors() As Color = {Color.White, Color.Aqua, Color.Fuchsia, Color.Blue, Color.Yellow, Color.Lime, Color.Red, Color.Silver, Color.Gray, Color.Teal, Color.Purple, Color.Navy, Color.Olive, Color.Green, Color.Maroon, Color.LightYellow, Color.LightGreen, Color.LightBlue, Color.Black, Color.Orange, Color.Violet, Color.LightCyan, Color.GreenYellow, Color.SkyBlue, Color.Gold}

    Private Sub New()
    End Sub

    ''' <summary>
    ''' None covers No Change, Escape and closing by losing focus.
    ''' </summary>
    Private Enum Outcome
        None
        Chosen
        Screen
        More
    End Enum

    ''' <summary>
    ''' The set of custom colors for whichever site is current. From the calendar this adapts
    ''' the calendar's milestones form, so colors it adds land in its live swatches and ones it
    ''' removes disappear there. Row is every color shown, in order; RowSlot holds each row's
    ''' (1-based) milestones slot when the calendar is attached, and 0 (unpinned) otherwise.
    ''' </summary>
    Private NotInheritable Class CustomSet
        Public ReadOnly Row As New List(Of Color)
        Public ReadOnly RowSlot As New List(Of Integer)
        ''' <summary>
        ''' The calendar's last-known COLORREF per slot, with 0 meaning empty. Filled at load and
        ''' updated by Save.
        ''' </summary>
        Public ReadOnly Slots(MaxCustom - 1) As Integer
        Public Milestones As Object
        Public Changed As Boolean

        Public ReadOnly Property FromSchedule() As Boolean
            Get
                Return Milestones IsNot Nothing
            End Get
        End Property

        Public Sub Remove(ByVal index As Integer)
            If index < 0 OrElse index >= Row.Count Then Return
            Row.RemoveAt(index)
            RowSlot.RemoveAt(index)
            Changed = True
        End Sub

        Public Sub Add(ByVal c As Color)
            c = Color.FromArgb(255, c.R, c.G, c.B)
            If Row.Contains(c) Then Return
            If FromSchedule Then
                For slot As Integer = 0 To MaxCustom - 1
                    ' A slot is free only when the calendar holds nothing there and no row is
                    ' already pinned to it. When all sixteen are taken, the color is not added and
                    ' Changed stays as it was.
                    If Slots(slot) = 0 AndAlso Not RowSlot.Contains(slot + 1) Then
                        Row.Add(c)
                        RowSlot.Add(slot + 1)
                        Changed = True
                        Return
                    End If
                Next
            Else
                Row.Add(c)
                RowSlot.Add(0)
                Changed = True
                ' Stay within the cap, dropping oldest first (the oldest sit at index 0).
                While Row.Count > MaxCustom
                    Row.RemoveAt(0)
                    RowSlot.RemoveAt(0)
                End While
            End If
        End Sub

        ''' <summary>Record a change to calendar custom color <paramref name="i"/> (0-15);
        ''' a zero value removes the color, a nonzero one sets it.</summary>
        Public Sub SetSlot(ByVal i As Integer, ByVal v As Integer)
            ' Only a calendar-backed set has slots. Registry sets ignore this.
            If i < 0 OrElse i > MaxCustom - 1 OrElse Not FromSchedule Then Return
            Dim idx As Integer = RowSlot.IndexOf(i + 1)
            If v = 0 Then
                If idx >= 0 Then Remove(idx)
            Else
                Dim col As Color = MPCColorPalette.FromColorRef(v)
                If idx >= 0 Then
                    If Row(idx) = col Then Return
                    Row(idx) = col
                Else
                    ' Keeps RowSlot ascending so the rows follow calendar slot order. With pinned
                    ' slots 2 and 5, setting slot 4 inserts at position 1.
                    Dim at As Integer = 0
                    While at < RowSlot.Count AndAlso RowSlot(at) < i + 1
                        at += 1
                    End While
                    Row.Insert(at, col)
                    RowSlot.Insert(at, i + 1)
                End If
                Changed = True
            End If
        End Sub

        ''' <summary>Persist a change: onto the calendar's milestones slots when attached, else
        ''' to the registry set. Silent when nothing changed.</summary>
        Public Sub Save()
            If Not Changed Then Return
            ' Cleared before writing, so a repeat Save with no further edits writes nothing. Any
            ' exception while writing ends silently in the Catch.
            Changed = False
            Try
                If FromSchedule Then
                    For i As Integer = 0 To MaxCustom - 1
                        Dim v As Integer = 0
                        Dim idx As Integer = RowSlot.IndexOf(i + 1)
                        If idx >= 0 Then v = MPCColorPalette.ColorRef(Row(idx))
                        If v <> Slots(i) Then
                            ' The calendar takes a 1-based slot and separate red, green and blue
                            ' bytes. Slots is then updated so later saves write only the slots
                            ' whose value differs.
                            Invoke("SetNewCustomColor", i + 1, v And 255, (v >> 8) And 255, (v >> 16) And 255)
                            Slots(i) = v
                        End If
                    Next
                Else
                    Dim vals As New List(Of String)
                    Dim col As Color
                    For Each col In Row
                        ' ToArgb carries the forced 255 alpha, so stored values are negative. For
                        ' example, white is written as -1, and Integer.TryParse reads it back.
                        vals.Add(CStr(col.ToArgb()))
                    Next
                    Saveregistrysetting(CustomKey, String.Join(",", vals.ToArray()))
                End If
            Catch ex As Exception
            End Try
        End Sub

        Public Function Invoke(ByVal name As String, ByVal ParamArray args() As Object) As Object
            ' Late-bound through reflection, and only valid when Milestones is set.
            Return Milestones.GetType().InvokeMember(name, Reflection.BindingFlags.InvokeMethod, Nothing, Milestones, args)
        End Function
    End Class

    Private Class Popup
        Inherits Form

        Private Enum HitKind
            None
            Standard
            Custom
            NoChange
            Screen
            More
        End Enum

        Private Structure Hit
            Public Rect As Rectangle
            Public Kind As HitKind
            Public Swatch As Color
            Public Index As Integer
            Public Text As String
        End Structure

        Private ReadOnly mCurrent As Color
        Private ReadOnly mOwn As CustomSet
        Private ReadOnly mAnchor As Rectangle

        Private ReadOnly mHits As New List(Of Hit)
        Private ReadOnly mCaptions As New List(Of KeyValuePair(Of Integer, String))
        Private mHover As Integer = -1
        Private mShownOnce As Boolean
        Private mScale As Single = 1.0!
        Private mCaptionFont As Font
        Private mFont As Font
        Private mSmallFont As Font
        Private mButtonFont As Font
        Private mMenu As ContextMenuStrip

        Public Result As Outcome = outcome.None
        Public Chosen As Color

        Public Sub New(ByVal current As Color, ByVal own As CustomSet, ByVal anchorScreen As Rectangle)
            ' Opaque, so the current-color frame in PaintHit matches swatches by RGB alone.
            mCurrent = Color.FromArgb(255, current.R, current.G, current.B)
            mOwn = own
            mAnchor = anchorScreen

            ' Sizes are pre-scaled by hand from a 96-dpi baseline: on a system at a high DPI
            ' setting the runtime, having no AutoScaleMode, then leaves them untouched rather
            ' than scaling the whole layout a second time - so only one scale is ever applied.
            AutoScaleMode = AutoScaleMode.None
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.Manual
            ShowInTaskbar = False
            TopMost = True
            KeyPreview = True
            DoubleBuffered = True
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = MPCTheme.Surface
            ForeColor = MPCTheme.Text

            Try
                Using g As Graphics = Me.CreateGraphics()
                    ' A failed DPI read must not abort construction (a form left
                    ' half-initialized, zero-sized and unanchored).
                    mScale = g.DpiX / 96.0!
                End Using
            Catch ex As Exception
                mScale = 1.0!
            End Try
            ' Never scales below the 96-dpi baseline.
            If mScale < 1.0! Then mScale = 1.0!

            mFont = New Font("Segoe UI", 9.0!)
            mCaptionFont = New Font("Segoe UI", 9.0!, FontStyle.Bold)
            mSmallFont = New Font("Segoe UI", 7.0!)
            mButtonFont = New Font("Segoe UI", 8.0!)

            Arrange()
        End Sub

        Private Function S(ByVal v As Integer) As Integer
            Return CInt(v * mScale)
        End Function

        ''' <summary>
        ''' Lay out and size the popup: the 5-wide Standard Colors block, the captioned
        ''' Custom Colors, then No Change / Pick from Screen / More Colors.
        ''' </summary>
        Private Sub Arrange()
            mHits.Clear()
            mCaptions.Clear()

            Dim margin As Integer = S(8)
            Dim gap As Integer = S(4)
            Dim sw As Integer = S(58)
            Dim sh As Integer = S(22)
            ' At 96 dpi: 16 + 290 + 16 = 322 pixels wide.
            Dim clientW As Integer = margin * 2 + sw * 5 + gap * 4
            Dim y As Integer = margin

            ' Standard Colors: the 25 named .NET colors.
            For std As Integer = 0 To StdColors.Length - 1
                Dim h As Hit = Nothing
                ' A 5-by-5 grid: the column is std Mod 5 and the row is std \ 5.
                h.Rect = New Rectangle(margin + (std Mod 5) * (sw + gap), y + (std \ 5) * (sh + gap), sw, sh)
                h.Kind = HitKind.Standard
                h.Swatch = StdColors(std)
                h.Text = StdNames(std)
                h.Index = std
                mHits.Add(h)
            Next
            y += 5 * (sh + gap) + S(6)

            ' Custom Colors: the user's own (up to 16).
            mCaptions.Add(New KeyValuePair(Of Integer, String)(y, "Custom Colors"))
            y += S(18) + S(4)
            Dim cw As Integer = S(30)
            ' At 96 dpi this is (322 - 16 + 4) \ 34 = 9 custom swatches per row, so sixteen
            ' customs take two rows.
            Dim cper As Integer = Math.Max(1, (clientW - margin * 2 + gap) \ (cw + gap))
            For i As Integer = 0 To mOwn.Row.Count - 1
                Dim h As Hit = Nothing
                h.Rect = New Rectangle(margin + (i Mod cper) * (cw + gap), y + (i \ cper) * (sh + gap), cw, sh)
                h.Kind = HitKind.Custom
                h.Index = i
                h.Swatch = mOwn.Row(i)
                mHits.Add(h)
            Next
            ' An empty set still reserves one row of space under its caption.
            Dim crows As Integer = If(mOwn.Row.Count = 0, 1, (mOwn.Row.Count + cper - 1) \ cper)
            y += crows * (sh + gap) + S(8)

            ' No Change / Pick from Screen / More Colors.
            Dim rowH As Integer = S(26)
            Dim btnW As Integer = (clientW - margin * 2 - gap * 2) \ 3
            Dim names() As String = {"No Change", "Pick from Screen...", "More Colors..."}
            Dim kinds() As HitKind = {HitKind.NoChange, HitKind.Screen, HitKind.More}
            For b As Integer = 0 To 2
                Dim h As Hit = Nothing
                ' The last button takes the remainder so the row ends flush at the right margin.
                ' At 96 dpi the buttons are 99, 99 and 100 pixels wide.
                h.Rect = New Rectangle(margin + (btnW + gap) * b, y, If(b = 2, clientW - margin - (margin + (btnW + gap) * 2), btnW), rowH)
                h.Kind = kinds(b)
                h.Text = names(b)
                mHits.Add(h)
            Next
            y += rowH + margin

            ClientSize = New Size(clientW, y)
        End Sub

        ''' <summary>
        ''' Place the popup just below the anchor, flipping above when there is no room below
        ''' and clamping into the screen's working area otherwise.
        ''' </summary>
        Private Sub Place()
            Dim wa As Rectangle = Screen.FromRectangle(mAnchor).WorkingArea
            Dim x As Integer = mAnchor.Left
            Dim yTop As Integer = mAnchor.Bottom + 1
            ' Flips above when the popup would pass the bottom. If above does not fit either, the
            ' top is clamped to the working area.
            If yTop + Height > wa.Bottom Then yTop = mAnchor.Top - Height - 1
            If yTop < wa.Top Then yTop = wa.Top
            If x + Width > wa.Right Then x = wa.Right - Width
            If x < wa.Left Then x = wa.Left
            Location = New Point(x, yTop)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            Place()
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            Place()
            Activate()
            ' Set only after activation, so OnDeactivate ignores focus changes during showing.
            mShownOnce = True
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            Dim margin As Integer = S(8)
            ' Section captions with a hairline rule running to the right edge.
            Using captionPen As New Pen(MPCTheme.Rule)
                For Each caption As KeyValuePair(Of Integer, String) In mCaptions
                    Dim tsz As Size = TextRenderer.MeasureText(g, caption.Value, mCaptionFont)
                    TextRenderer.DrawText(g, caption.Value, mCaptionFont, New Point(margin, caption.Key), MPCTheme.Text)
                    Dim ru As Integer = caption.Key + tsz.Height \ 2
                    ' The rule runs through the vertical middle of the caption text.
                    g.DrawLine(captionPen, margin + tsz.Width + S(6), ru, ClientSize.Width - margin, ru)
                Next
            End Using
            g.SmoothingMode = SmoothingMode.AntiAlias
            For i As Integer = 0 To mHits.Count - 1
                PaintHit(g, mHits(i), i = mHover)
            Next
            g.SmoothingMode = SmoothingMode.None
            ' A thin edge frame so the borderless popup never vanishes against a light backdrop.
            Using e1 As New Pen(MPCTheme.CardEdge)
                g.DrawRectangle(e1, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            End Using
        End Sub

        Private Sub PaintHit(ByVal g As Graphics, ByVal h As Hit, ByVal hot As Boolean)
            Select Case h.Kind
                Case HitKind.Standard, HitKind.Custom
                    Using path As GraphicsPath = RoundRect(h.Rect, S(3))
                        Using brush As New SolidBrush(h.Swatch)
                            g.FillPath(brush, path)
                        End Using
                    End Using
                    ' Only standard swatches carry a name; one too wide for the swatch drops to the smaller font.
                    If h.Kind = HitKind.Standard Then
                        Dim f As Font = If(TextRenderer.MeasureText(g, h.Text, mFont, h.Rect.Size, TextFormatFlags.NoPadding).Width > h.Rect.Width - S(4), mSmallFont, mFont)
                        TextRenderer.DrawText(g, h.Text, f, h.Rect, TextOn(h.Swatch), TextFormatFlags.HorizontalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding)
                    End If
                    Frame(g, h.Rect, h.Swatch.ToArgb() = mCurrent.ToArgb(), hot)
                Case HitKind.NoChange, HitKind.Screen, HitKind.More
                    Using path As GraphicsPath = RoundRect(h.Rect, S(5))
                        Using brush As New SolidBrush(If(hot, MPCTheme.AccentHover, MPCTheme.ButtonBack))
                            g.FillPath(brush, path)
                        End Using
                        Using bp As New Pen(MPCTheme.ButtonBorder)
                            g.DrawPath(bp, path)
                        End Using
                    End Using
                    TextRenderer.DrawText(g, h.Text, mButtonFont, h.Rect, If(hot, TextOn(MPCTheme.AccentHover), MPCTheme.ButtonText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.VerticalCenter)
            End Select
        End Sub

        Private Sub Frame(ByVal g As Graphics, ByVal r As Rectangle, ByVal isCurrent As Boolean, ByVal hot As Boolean)
            If hot OrElse isCurrent Then
                Using path As GraphicsPath = RoundRect(Rectangle.Inflate(r, -1, -1), S(3))
                    Using pen As New Pen(If(hot, MPCTheme.AccentHover, MPCTheme.Text), 2.0!)
                        g.DrawPath(pen, path)
                    End Using
                End Using
            Else
                Using path As GraphicsPath = RoundRect(r, S(3))
                    Using pen As New Pen(MPCTheme.Rule)
                        g.DrawPath(pen, path)
                    End Using
                End Using
            End If
        End Sub

        Private Function HitAt(ByVal p As Point) As Integer
            For i As Integer = 0 To mHits.Count - 1
                If mHits(i).Rect.Contains(p) Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim idx As Integer = HitAt(e.Location)
            If idx <> mHover Then
                mHover = idx
                Cursor = If(idx >= 0, Cursors.Hand, Cursors.Default)
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            If mHover <> -1 Then
                mHover = -1
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim idx As Integer = HitAt(e.Location)
            If idx < 0 Then Return
            Dim hit As Hit = mHits(idx)
            If e.Button = MouseButtons.Right Then
                ' Right-clicks elsewhere do nothing. A custom swatch opens the removal menu
                ' instead of choosing.
                If hit.Kind = HitKind.Custom Then RemoveMenu(hit.Index, e.Location)
                Return
            ElseIf e.Button <> MouseButtons.Left Then
                Return
            End If
            Select Case hit.Kind
                Case HitKind.Standard, HitKind.Custom
                    Chosen = hit.Swatch
                    Result = outcome.Chosen
                    DialogResult = DialogResult.OK
                ' Result stays None, so Pick returns Nothing, the same as Escape or losing focus.
                Case HitKind.NoChange
                    DialogResult = DialogResult.Cancel
                Case HitKind.Screen
                    Result = outcome.Screen
                    DialogResult = DialogResult.OK
                Case HitKind.More
                    Result = outcome.More
                    DialogResult = DialogResult.OK
            End Select
        End Sub

        ''' <summary>Offer to remove the custom color under the right-click. The popup stays
        ''' open; the Deactivate guard keeps the context menu from dismissing it.</summary>
        Private Sub RemoveMenu(ByVal index As Integer, ByVal at As Point)
            If index < 0 OrElse index >= mOwn.Row.Count Then Return
            If mMenu Is Nothing Then mMenu = New ContextMenuStrip()
            mMenu.Items.Clear()
            mMenu.Items.Add("Remove this custom color", Nothing, Sub(s, a)
                                                                     ' Rechecked at click time, because the lambda
                                                                     ' captured the index when the menu opened.
                                                                     If index < mOwn.Row.Count Then
                                                                         mOwn.Remove(index)
                                                                         mHover = -1
                                                                         ' Arrange rebuilds every hit and resizes the form.
                                                                         ' The hover index is cleared first because the hit
                                                                         ' indices shift.
                                                                         Arrange()
                                                                         Invalidate()
                                                                     End If
                                                                 End Sub)
            mMenu.Show(Me, at)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Escape Then DialogResult = DialogResult.Cancel
        End Sub

        Protected Overrides Sub OnDeactivate(ByVal e As EventArgs)
            MyBase.OnDeactivate(e)
            ' A DialogResult already set means closing is underway. mShownOnce keeps deactivation
            ' before the first OnShown from cancelling the popup.
            If mShownOnce AndAlso Visible AndAlso DialogResult = DialogResult.None Then
                ' Showing the right-click menu deactivates the popup; keep the palette open
                ' while that menu is up.
                If mMenu Is Nothing OrElse mMenu.Visible = False Then
                    DialogResult = DialogResult.Cancel
                End If
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If mFont IsNot Nothing Then mFont.Dispose()
                If mCaptionFont IsNot Nothing Then mCaptionFont.Dispose()
                If mSmallFont IsNot Nothing Then mSmallFont.Dispose()
                If mButtonFont IsNot Nothing Then mButtonFont.Dispose()
                If mMenu IsNot Nothing Then mMenu.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Private Shared Function TextOn(ByVal c As Color) As Color
        ' Rec. 601 luma weights scaled by 1000, with 128000 as the midpoint. Yellow (255,255,0)
        ' gives 225930, so its text is black. Navy (0,0,128) gives 14592, so its text is white.
        Return If(c.R * 299 + c.G * 587 + c.B * 114 >= 128000, Color.Black, Color.White)
    End Function

    Private Shared Function RoundRect(ByVal r As Rectangle, ByVal radius As Integer) As GraphicsPath
        Dim p As New GraphicsPath()
        ' Too small for corner arcs of diameter 2*radius, so a plain rectangle is used instead.
        If radius < 1 OrElse r.Width < radius * 2 OrElse r.Height < radius * 2 Then
            p.AddRectangle(r)
            Return p
        End If
        Dim d As Integer = radius * 2
        p.AddArc(r.X, r.Y, d, d, 180.0!, 90.0!)
        p.AddArc(r.Right - d, r.Y, d, d, 270.0!, 90.0!)
        p.AddArc(r.Right - d, r.Bottom - d, d, d, 0.0!, 90.0!)
        p.AddArc(r.X, r.Bottom - d, d, d, 90.0!, 90.0!)
        p.CloseFigure()
        Return p
    End Function

    ''' <summary>
    ''' A handful of random pastel colors for the registry set's first custom swatches - used
    ''' only when no set has been remembered yet, so the palette shows usable swatches before
    ''' anything has been chosen.
    ''' </summary>
    Private Shared Sub SeedCustomColors(ByVal cs As CustomSet)
        Dim rng As New Random()
        Dim attempts As Integer = 0
        ' Saturation falls in 0.45 to 0.9 and lightness in 0.45 to 0.75. The 100-attempt cap ends
        ' the loop even if random duplicates keep arriving.
        While cs.Row.Count < SeedCount AndAlso attempts < 100
            attempts += 1
            Dim c As Color = FromHsl(rng.NextDouble() * 360.0, 0.45 + rng.NextDouble() * 0.45, 0.45 + rng.NextDouble() * 0.3)
            If Not cs.Row.Contains(c) Then
                cs.Row.Add(c)
                cs.RowSlot.Add(0)
            End If
        End While
    End Sub

    Private Shared Function FromHsl(ByVal h As Double, ByVal s As Double, ByVal l As Double) As Color
        ' Standard HSL to RGB. With h=0, s=1, l=0.5: cc=1, x=0, m=0, giving red (255,0,0).
        Dim cc As Double = (1 - Math.Abs(2 * l - 1)) * s
        Dim x As Double = cc * (1 - Math.Abs(h / 60 Mod 2 - 1))
        Dim m As Double = l - cc / 2
        Dim r As Double, g As Double, b As Double
        ' Mod 6 folds h = 360 back into the red sector, as h = 0 is handled.
        Select Case CInt(Math.Floor(h / 60)) Mod 6
            Case 0 : r = cc : g = x : b = 0
            Case 1 : r = x : g = cc : b = 0
            Case 2 : r = 0 : g = cc : b = x
            Case 3 : r = 0 : g = x : b = cc
            Case 4 : r = x : g = 0 : b = cc
            Case Else : r = cc : g = 0 : b = x
        End Select
        Return Color.FromArgb(255, CInt((r + m) * 255), CInt((g + m) * 255), CInt((b + m) * 255))
    End Function

    ''' <summary>The calendar's native color form: red in the low byte.</summary>
    Private Shared Function ColorRef(ByVal c As Color) As Integer
        ' Orange (255,165,0) becomes &H00A5FF, which is 42495.
        Return c.R Or (CInt(c.G) << 8) Or (CInt(c.B) << 16)
    End Function

    Private Shared Function FromColorRef(ByVal v As Integer) As Color
        Return Color.FromArgb(255, v And 255, (v >> 8) And 255, (v >> 16) And 255)
    End Function

    ''' <summary>
    ''' Show the palette anchored under <paramref name="anchor"/>. Returns the chosen color,
    ''' or Nothing for "No Change / Cancel"; "Pick from Screen" and "More Colors" chain the
    ''' screen picker and the custom-color dialog. <paramref name="milestones"/> optionally
    ''' supplies the calendar's milestones form, so its live custom colors ride along.
    ''' </summary>
    Public Shared Function Pick(ByVal anchor As Control, ByVal current As Color, Optional ByVal milestones As Object = Nothing) As Color?
        ' Without an anchor, nothing is shown and the result is the same as No Change.
        If anchor Is Nothing Then Return Nothing
        Return Pick(anchor, anchor.RectangleToScreen(anchor.ClientRectangle), current, milestones)
    End Function

    ''' <summary>
    ''' Screen-anchored variant for callers that hold a screen rectangle rather than a
    ''' control. An optional <paramref name="milestones"/> form supplies the calendar's live
    ''' custom colors.
    ''' </summary>
    Public Shared Function Pick(ByVal owner As Control, ByVal anchorScreen As Rectangle, ByVal current As Color, Optional ByVal milestones As Object = Nothing) As Color?
        Try
            Dim own As CustomSet = LoadCustomColors(milestones)
            Dim result As Outcome = outcome.None
            ' Both values are read back before the form is disposed.
            Dim chosen As Color = current
            Using f As New Popup(current, own, anchorScreen)
                f.ShowDialog(owner)
                result = f.Result
                chosen = f.Chosen
            End Using
            ' Saved once the popup closes and before any chained picker, so right-click removals
            ' persist even when the user cancels.
            own.Save()
            If result = outcome.Chosen Then Return chosen
            If result = outcome.Screen Then Return MPCScreenColorPicker.Pick(owner)
            ' The dialog starts from the caller's original color, not from any swatch in the
            ' popup.
            If result = outcome.More Then Return MoreColors(owner, current, own)
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>Chain the standard custom-color dialog for a palette's "More Colors" click,
    ''' loading the custom colors into the dialog and taking back the slots it returns into
    ''' the palette's CustomSet, where they are shown and remembered.</summary>
    Private Shared Function MoreColors(ByVal owner As Control, ByVal current As Color, ByVal own As CustomSet) As Color?
        Using dlg As New ColorDialog()
            dlg.FullOpen = True
            dlg.AnyColor = True
            dlg.Color = current
            ' Empty dialog slots are white (16777215).
            Dim cust(15) As Integer
            For s As Integer = 0 To 15
                cust(s) = 16777215
            Next
            If own.FromSchedule Then
                ' The dialog works the calendar's sixteen slots directly.
                For slot As Integer = 0 To 15
                    ' Calendar slots keep their positions in the dialog. A slot value of 0 keeps
                    ' the white placeholder.
                    If own.Slots(slot) <> 0 Then cust(slot) = own.Slots(slot)
                Next
            Else
                ' The registry set fills the dialog from its first sixteen rows, in order. The
                ' remaining slots stay white.
                For k As Integer = 0 To Math.Min(15, own.Row.Count - 1)
                    cust(k) = ColorRef(own.Row(k))
                Next
            End If
            dlg.CustomColors = cust
            ' On cancel, any slot edits made in the dialog are discarded along with the color.
            If dlg.ShowDialog(owner) <> DialogResult.OK Then Return Nothing
            ' Walk every slot the dialog returns. With a calendar behind the palette each
            ' slot is recorded; otherwise only a color that is not plain white comes in.
            Dim a() As Integer = dlg.CustomColors
            If a IsNot Nothing Then
                For k As Integer = 0 To Math.Min(15, a.Length - 1)
                    ' Masked to 24 bits before the white test, so any high byte the dialog returns
                    ' cannot defeat the comparison.
                    Dim t As Integer = a(k) And 16777215
                    If own.FromSchedule Then
                        ' Unchanged white into a vacant slot must stay vacant: absorb
                        ' only a nonwhite color or recorded whiteness.
                        If t <> 16777215 OrElse own.Slots(k) <> 0 Then own.SetSlot(k, t)
                    ElseIf t <> 16777215 Then
                        ' Add skips duplicates and, for the registry set, trims the oldest rows
                        ' past sixteen.
                        own.Add(FromColorRef(t))
                    End If
                Next
            End If
            own.Save()
            ' Returned fully opaque, like every other choice.
            Return Color.FromArgb(255, dlg.Color.R, dlg.Color.G, dlg.Color.B)
        End Using
    End Function

    ''' <summary>
    ''' Load a site's custom-color set. From the calendar the milestones slots are
    ''' authoritative, so the palette's swatches are the calendar's live custom colors: a
    ''' color the palette adds lands in a free slot and shows in the calendar, and one the
    ''' calendar removes vanishes from the palette. When no calendar is attached the registry
    ''' set is used, seeded on first use.
    ''' </summary>
    Private Shared Function LoadCustomColors(ByVal milestones As Object) As CustomSet
        Dim cs As New CustomSet()
        If milestones IsNot Nothing Then
            Try
                cs.Milestones = milestones
                For i As Integer = 1 To MaxCustom
                    ' The late-bound result is read through Val and masked to the low 24 bits, so
                    ' a slot value is always a COLORREF (red in the low byte), and 0 marks an
                    ' empty slot that adds no swatch.
                    Dim v As Integer = CInt(Val(Convert.ToString(cs.Invoke("GetNewCustomColor", i)))) And 16777215
                    cs.Slots(i - 1) = v
                    If v <> 0 Then
                        cs.Row.Add(FromColorRef(v))
                        cs.RowSlot.Add(i)
                    End If
                Next
                ' With a calendar attached, the registry set is neither read nor written.
                Return cs
            Catch ex As Exception
                ' Degrade to the registry set rather than failing the pick outright.
                cs = New CustomSet()
            End Try
        End If
        Dim raw As String = ""
        Try
            raw = Getregistrysetting(CustomKey, "")
            If raw Is Nothing Then raw = ""
            For Each tok As String In raw.Split(","c)
                Dim v As Integer
                If Integer.TryParse(Trim(tok), v) Then
                    ' Whatever alpha was stored, the swatch is rebuilt fully opaque, which matches
                    ' how Add normalizes colors for the duplicate check.
                    Dim c As Color = Color.FromArgb(255, Color.FromArgb(v))
                    If Not cs.Row.Contains(c) Then
                        cs.Row.Add(c)
                        cs.RowSlot.Add(0)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
        ' Seeding runs when the stored text is blank, including when the registry read threw
        ' before raw was assigned. A value holding only unparsable tokens is not blank, so it
        ' yields an empty row and is not reseeded.
        If Trim(raw) = "" Then
            ' No remembered set yet: seed it.
            SeedCustomColors(cs)
            cs.Changed = True
            cs.Save()
        End If
        ' Enforce the cap on a hand-edited value that carried extras.
        While cs.Row.Count > MaxCustom
            cs.Row.RemoveAt(0)
            cs.RowSlot.RemoveAt(0)
        End While
        Return cs
    End Function
End Class

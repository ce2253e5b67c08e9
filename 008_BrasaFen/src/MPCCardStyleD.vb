' Turns a WinForms form into a borderless white card with rounded corners, a thin grey outline and
' drag-to-move from its background, and gives its flat buttons custom rounded painting. MakeCard
' is the entry point: it records the form so repeat calls do nothing, clips the form to CardPath
' on every resize, and walks the control tree to hook edge painting, dragging and button styling.
' The form and each nested Panel or GroupBox draw the same form-sized rounded path, shifted into
' form coordinates, so the outline stays continuous across child containers. Button looks come
' from a per-button state dictionary that mouse events write and RoundButton_Paint reads. Entries
' leave both lookup collections when a form closes or a button is disposed.
Imports System.Drawing.Drawing2D
Public Module MPCCardStyleD

    ''' <summary>
    ''' Light grey for the one-pixel outline drawn on the form and on its Panels and GroupBoxes.
    ''' </summary>
    Private ReadOnly CardEdge As Color = Color.FromArgb(200, 200, 200)

    ''' <summary>
    ''' Sending WM_NCLBUTTONDOWN with HTCAPTION makes Windows treat a left press as one on the title
    ''' bar and start its own move loop, which StartDrag relies on because the form has no border or
    ''' caption.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2
    ''' <summary>
    ''' Forms already styled; MakeCard checks this set so handlers are never attached twice, and
    ''' FormClosed removes the entry.
    ''' </summary>
    Private ReadOnly mCards As New HashSet(Of Form) ' Track already card-styled forms

    ''' <summary>
    ''' ReleaseCapture runs before SendMessage so the mouse capture taken by the pressed control
    ''' does not keep the press from the window's move loop.
    ''' </summary>
    Private Declare Function ReleaseCapture Lib "user32.dll" Alias "ReleaseCapture" () As Boolean
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageW" (ByVal hWnd As IntPtr, ByVal Msg As Integer,
                                                                                ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    Public Sub MakeCard(ByVal f As Form)
        ' A null form or one already in the set returns at once, so repeated calls do not stack
        ' duplicate Resize, Paint or MouseDown handlers.
        If f Is Nothing OrElse mCards.Contains(f) Then Exit Sub
        ' Added before the Try, so a form whose styling throws partway still counts as done and is
        ' not retried.
        mCards.Add(f)

        Try
            '------------------------------------------
            ' Set properties, drop border and presets
            '------------------------------------------
            If f.FormBorderStyle <> FormBorderStyle.None Then f.FormBorderStyle = FormBorderStyle.None
            f.BackColor = Color.White

            '------------------------------------------
            ' Round the corners
            '------------------------------------------
            ApplyRegion(f)
            ' The Region is a fixed shape built from the current size, so it must be rebuilt on
            ' each resize; Invalidate then repaints the outline at the new size.
            AddHandler f.Resize, sub() OnCardResize(f)
            AddHandler f.Paint, sub(s, e) PaintEdge(f, e)

            '------------------------------------------
            ' Paint the edge on panels and the like
            '------------------------------------------
            HookEdgeOnChildren(f, f)

            '------------------------------------------
            ' Events and drag-ability
            '------------------------------------------
            AddHandler f.FormClosed, sub() mCards.Remove(f)
            ' Clicks on the form and on nested Panels and GroupBoxes start a drag; other controls
            ' keep their own mouse behaviour.
            HookDrag(f, f)

            '------------------------------------------
            ' Make sure we cancel
            '------------------------------------------
            If f.CancelButton Is Nothing Then f.CancelButton = FindCancelButton(f)

            '------------------------------------------
            ' Now, the buttons
            '------------------------------------------
            RoundButtons(f)

        Catch ex As Exception
            Dim msg As String = "E1 " & ex.Message
            ' The error is logged with code E1, and the form stays partly styled and still listed
            ' in mCards.
            Logerrormessage(msg, "MPCCardStyleD.MakeCard")
        End Try
    End Sub

    ' Shared path for window edge and button corners
    Public Const CardCornerRadius As Integer = 24   ' Whole Window

    ''' <summary>
    ''' The window clip and the painted edges all use this path, so the outline follows the clipped
    ''' shape exactly.
    ''' </summary>
    Public Function CardPath(ByVal r As Rectangle) As GraphicsPath
        Return RoundedPath(r, CardCornerRadius)
    End Function

    '------------------------------------------
    ' Round corners of the forms or buttons
    '------------------------------------------
    Public Function RoundedPath(ByVal r As Rectangle, ByVal radius As Integer) As GraphicsPath
        ' d is the corner diameter: each corner is a quarter of a d-by-d ellipse. With r =
        ' (0,0,300,200) and radius 24, d is 48 and the arcs sit at (0,0), (252,0), (252,152) and
        ' (0,152).
        Dim d As Integer = radius * 2
        Dim p As New GraphicsPath()
        ' Arcs run clockwise from the top-left with start angles 180, 270, 0 and 90, each sweeping
        ' 90 degrees; GraphicsPath joins consecutive arcs with straight lines, which form the four
        ' sides.
        p.AddArc(r.X, r.Y, d, d, 180, 90)
        p.AddArc(r.Right - d, r.Y, d, d, 270, 90)
        p.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
        p.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
        p.CloseFigure()
        Return p
    End Function

    Private Sub OnCardResize(ByVal f As Form)
        ApplyRegion(f)
        f.Invalidate()
    End Sub

    Private Sub ApplyRegion(ByVal f As Form)
        Try
            ' Under 48 pixels the two 48-pixel corner diameters would overlap, so the previous
            ' region is kept.
            If f.Width < 48 OrElse f.Height < 48 Then Exit Sub
            Using p As GraphicsPath = CardPath(New Rectangle(0, 0, f.Width, f.Height))
                f.Region = New Region(p)
            End Using
        Catch ex As Exception
            ' An empty or disposed window
        End Try
    End Sub

    Private Sub PaintEdge(ByVal f As Form, ByVal e As PaintEventArgs)
        Try
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            ' The rectangle is one pixel smaller than the form so the right and bottom strokes of
            ' the 1-pixel pen land on the last visible pixel instead of outside the clipped area.
            Using p As GraphicsPath = CardPath(New Rectangle(0, 0, f.Width - 1, f.Height - 1))
                Using pen As New Pen(CardEdge, 1)
                    e.Graphics.DrawPath(pen, p)
                End Using
            End Using
        Catch ex As Exception
            ' Must be a disposed window
        End Try
    End Sub

    '------------------------------------------
    ' Hook child-containers so we can paint 
    ' there too, buttons excluded.
    '------------------------------------------
    Private Sub HookEdgeOnChildren(ByVal f As Form, ByVal c As Control)
        Try
            ' Only Panels and GroupBoxes are hooked, and recursion descends only into them, so a
            ' panel inside any other container type is not reached.
            For Each kid As Control In c.Controls
                If TypeOf kid Is Panel OrElse TypeOf kid Is GroupBox Then
                    AddHandler kid.Paint, sub(s, e) PaintEdgeOn(f, kid, e)
                    HookEdgeOnChildren(f, kid)
                End If
            Next
        Catch ex As Exception
            ' Oh well - this is just a convenience
        End Try
    End Sub

    Private Sub PaintEdgeOn(ByVal f As Form, ByVal c As Control, ByVal e As PaintEventArgs)
        Try
            ' The child's top-left in form client coordinates, found by going through screen
            ' coordinates; a panel placed directly on the form at (12,40) gives (12,40).
            Dim origin As Point = f.PointToClient(c.PointToScreen(Point.Empty))
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            ' Shifting by the negative origin lets the child draw the same form-sized path, so its
            ' share of the card outline lines up with what the form paints around it; anything
            ' outside the child's bounds is clipped.
            e.Graphics.TranslateTransform(-origin.X, -origin.Y)
            Using p As GraphicsPath = CardPath(New Rectangle(0, 0, f.Width - 1, f.Height - 1))
                Using pen As New Pen(CardEdge, 1)
                    e.Graphics.DrawPath(pen, p)
                End Using
            End Using
            e.Graphics.ResetTransform()
        Catch ex As Exception
            ' Oh well - this is just a convenience
        End Try
    End Sub

    '------------------------------------------
    ' Make window draggable by windows on it
    '------------------------------------------
    Private Sub HookDrag(ByVal f As Form, ByVal c As Control)
        Try
            ' Other control types, and anything inside them, are not hooked, so buttons and inputs
            ' keep their normal clicks.
            If TypeOf c Is Form OrElse TypeOf c Is Panel OrElse TypeOf c Is GroupBox Then
                AddHandler c.MouseDown, sub(s, e) StartDrag(f, e)
                For Each kid As Control In c.Controls
                    HookDrag(f, kid)
                Next
            End If
        Catch ex As Exception
            ' Oh well - fail politely
        End Try
    End Sub

    Private Sub StartDrag(ByVal f As Form, ByVal e As MouseEventArgs)
        Try
            ' Only the left button drags, so right-clicks still reach context menus.
            If e.Button <> MouseButtons.Left Then Exit Sub
            ReleaseCapture()
            ' f.Handle is always the form, so a press on a nested panel moves the whole window.
            SendMessage(f.Handle, WM_NCLBUTTONDOWN, New IntPtr(HTCAPTION), IntPtr.Zero)
        Catch ex As Exception
            ' Oh well
        End Try
    End Sub

    '------------------------------------------
    ' Cancel Button - because
    '------------------------------------------
    Private Function FindCancelButton(ByVal c As Control) As Button
        Try
            ' Depth-first search: each child's lower-cased name is checked against the fixed list
            ' before its own children, so the first match in control order wins; Nothing comes
            ' back when none match or an exception stops the search.
            For Each kid As Control In c.Controls
                Dim b As Button = TryCast(kid, Button)
                If b IsNot Nothing Then
                    Select Case LCase(kid.Name)
                        Case "wizcancelbutton", "btncancel", "cancelbutton", "btnclose", "wizclosebutton"
                            Return b
                    End Select
                End If
                Dim dp As Button = FindCancelButton(kid)
                If dp IsNot Nothing Then Return dp
            Next
        Catch ex As Exception
            ' Oh well
        End Try
        Return Nothing
    End Function

    '------------------------------------------
    '
    ' Rounded buttons
    '
    '------------------------------------------
    Public Const ButtonCornerRadius As Integer = 8

    Private ReadOnly ButtonBack As Color = Color.FromArgb(232, 232, 232)
    Private ReadOnly ButtonBorder As Color = Color.FromArgb(200, 200, 200)

    ''' <summary>
    ''' Also serves as the set of buttons already rounded, so RoundButton never hooks a button
    ''' twice.
    ''' </summary>
    Private ReadOnly mButtonState As New Dictionary(Of Button, Integer) ' 0 = normal, 1 = hover, 2 = pressed

    Public Sub RoundButtons(ByVal root As Control)
        '------------------------------------------
        ' Safe to call multiple times (idempotent per button).
        ' Also, a sub, calling itself recursively. That is one
        ' way to run through the controls on the page.
        '------------------------------------------
        Try
            ' Unlike the edge and drag hooks, this recurses into any control with children, so
            ' buttons in every container type are reached.
            For Each c As Control In root.Controls
                If TypeOf c Is Button Then RoundButton(DirectCast(c, Button))
                If c.HasChildren Then RoundButtons(c)
            Next
        Catch ex As Exception
            ' Oh well
        End Try
    End Sub

    Public Sub RoundButton(ByVal b As Button)
        Try
            ' Skips buttons already hooked, buttons that are not FlatStyle.Flat, and buttons with
            ' an image or background image.
            If b Is Nothing OrElse mButtonState.ContainsKey(b) Then Exit Sub
            If b.FlatStyle <> FlatStyle.Flat Then Exit Sub
            If b.BackgroundImage IsNot Nothing OrElse b.Image IsNot Nothing Then Exit Sub

            ' Don't mess with icon font buttons. 
            ' In the UK Regional Settings, Segoe UI Emoji PRETENDS (pah!) to be Segoe UI Symbol
            If Not b.Font.Name.StartsWith("Segoe UI Emoji") Then
                ' Emoji-font buttons keep their own colours but still get the rounded painting and
                ' state tracking below.
                b.BackColor = ButtonBack
                b.ForeColor = Color.Black
                If b.FlatAppearance.BorderSize > 0 Then b.FlatAppearance.BorderColor = ButtonBorder
            End If

            ' Registering state 0 also marks the button as handled for the check above.
            mButtonState(b) = 0

            AddHandler b.Paint, AddressOf RoundButton_Paint
            AddHandler b.MouseEnter, sub() SetButtonState(b, 1)
            AddHandler b.MouseLeave, sub() SetButtonState(b, 0)
            AddHandler b.MouseDown, sub() SetButtonState(b, 2)
            ' On release the cursor position decides between hover and normal, so a press dragged
            ' off the button ends in the normal state.
            AddHandler b.MouseUp, sub() SetButtonState(b, If(b.ClientRectangle.Contains(b.PointToClient(Cursor.Position)), 1, 0))
            ' Removing the entry on disposal keeps the dictionary from holding on to the button.
            AddHandler b.Disposed, sub() mButtonState.Remove(b)

            ' Forces the first custom paint so the rounded look appears at once.
            b.Invalidate()

        Catch ex As Exception
            ' Oh well
        End Try
    End Sub

    Private Sub SetButtonState(ByVal b As Button, ByVal state As Integer)
        Try
            mButtonState(b) = state
            b.Invalidate()
        Catch ex As Exception
            ' Oh well
        End Try
    End Sub

    '------------------------------------------
    ' Blend one color into/with the other
    '------------------------------------------
    Private Function Blend(ByVal c As Color, ByVal toward As Color, ByVal amount As Double) As Color
        ' Per-channel linear mix: amount 0 returns c and 1 returns toward, and alpha is dropped.
        ' Pressing the 232 grey blends 0.15 toward black: 232 - 232 * 0.15 = 197.2, rounded by
        ' CInt to 197.
        Dim r As Integer = CInt(c.R + (CInt(toward.R) - c.R) * amount)
        Dim g As Integer = CInt(c.G + (CInt(toward.G) - c.G) * amount)
        Dim b As Integer = CInt(c.B + (CInt(toward.B) - c.B) * amount)
        Return Color.FromArgb(r, g, b)
    End Function

    '------------------------------------------
    ' Return if the color is dark
    '  - c is the color of the thing
    '------------------------------------------
    Private Function IsDark(ByVal c As Color) As Boolean
        ' Perceived brightness, Rec. 601
        Return ((c.R * 299 + c.G * 587 + c.B * 114) / 1000) < 128
    End Function

    '------------------------------------------
    ' This paints the Messingly Jammy shadowed button.
    '------------------------------------------
    Private Sub RoundButton_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Try
            Dim b As Button = DirectCast(sender, Button)
            Dim st As Integer = 0
            ' TryGetValue leaves st at 0 for a button with no entry.
            mButtonState.TryGetValue(b, st)

            Dim g As Graphics = e.Graphics
            ' The parent's colour fills the corners outside the rounded path so they merge with
            ' the surface behind; a fully transparent parent colour is replaced with white in the
            ' Clear call.
            Dim parentBg As Color = If(b.Parent IsNot Nothing, b.Parent.BackColor, Color.White)
            '------------------------------------------
            ' Depending on the parent BackColor we might
            ' need to paint a white backing first and then
            ' immediately paint on top of it. A temp fix.
            '------------------------------------------
            g.Clear(If(parentBg.A = 0, Color.White, parentBg))

            g.SmoothingMode = SmoothingMode.AntiAlias

            '------------------------------------------
            ' Pick up the Button.BackColor.
            ' The designer refuses to change BackColor.
            '------------------------------------------
            Dim fill As Color = b.BackColor
            ' Disabled takes priority over pressed and hover: 232 moves 55% toward white, 232 + 23
            ' * 0.55 = 244.65, giving 245.
            If Not b.Enabled Then
                fill = Blend(fill, Color.White, 0.55)
            ElseIf st = 2 Then
                fill = Blend(fill, Color.Black, 0.15)
            ElseIf st = 1 Then
                ' Hover darkens light fills and lightens dark ones by 10%; IsDark weights R, G and
                ' B by 299, 587 and 114 per thousand and tests below 128, so 232 grey is light and
                ' becomes 232 - 23.2 = 208.8, giving 209.
                fill = Blend(fill, If(IsDark(fill), Color.White, Color.Black), 0.1)
            End If

            '------------------------------------------
            ' Background and the edge outline - perfectly rounded
            '------------------------------------------
            Using p As GraphicsPath = RoundedPath(New Rectangle(0, 0, b.Width - 1, b.Height - 1), ButtonCornerRadius)
                Using brush As New SolidBrush(fill)
                    g.FillPath(brush, p)
                End Using

                If b.FlatAppearance.BorderSize > 0 Then
                    Dim ed As Color = b.FlatAppearance.BorderColor
                    ' An empty BorderColor falls back to the text colour.
                    If ed.IsEmpty Then ed = b.ForeColor
                    If Not b.Enabled Then ed = Blend(ed, Color.White, 0.55)
                    Using pen As New Pen(ed, 1)
                        g.DrawPath(pen, p)
                    End Using
                End If
            End Using

            '------------------------------------------
            ' Text
            '------------------------------------------
            Dim flags As TextFormatFlags = TextFormatFlags.EndEllipsis Or TextFormatFlags.WordBreak
            ' The column of TextAlign picks the horizontal flag; centre alignments and any other
            ' value fall to HorizontalCenter.
            Select Case b.TextAlign
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                    flags = flags Or TextFormatFlags.Left
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Right
                Case Else
                    flags = flags Or TextFormatFlags.HorizontalCenter
            End Select
            ' The row of TextAlign picks the vertical flag in the same way, defaulting to
            ' VerticalCenter.
            Select Case b.TextAlign
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    flags = flags Or TextFormatFlags.Top
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Bottom
                Case Else
                    flags = flags Or TextFormatFlags.VerticalCenter
            End Select

            ' Disabled text moves halfway toward white.
            Dim fore As Color = If(b.Enabled, b.ForeColor, Blend(b.ForeColor, Color.White, 0.5))

            '------------------------------------------
            ' Pad the text inside a little.
            ' Emoji fonts get the whole button, centred.
            '------------------------------------------
            Dim textRect As New Rectangle(4, 0, b.Width - 8, b.Height)
            ' For emoji fonts the flags are replaced outright, dropping word break and ellipsis,
            ' and the single line is centred over the full button; other text keeps 4 pixels of
            ' padding on each side.
            If b.Font.Name.StartsWith("Segoe UI Emoji") Then
                textRect = New Rectangle(0, 0, b.Width, b.Height)
                flags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.SingleLine Or
                            TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding
            End If

            TextRenderer.DrawText(g, b.Text, b.Font, textRect, fore, flags)

        Catch ex As Exception
            ' Oh well
        End Try
    End Sub

End Module

' Turns a WinForms form into a borderless "card" with rounded corners, a thin edge, a drop shadow,
' drag-anywhere moving, Escape handling and custom-painted flat buttons. MakeCard is the entry
' point: it first asks the desktop window manager to round the corners, and only if that fails
' does it cut a window region, paint the edge on the form and its nested Panels and GroupBoxes,
' and add a class drop shadow. Two form sets record which forms are cards and which got system
' rounding, and both drop a form when it closes. A button dictionary holds each painted button's
' hover or pressed state. ShowReportCard builds a modal report dialog and passes it through
' MakeCard, and SpaceButtonsEvenly spreads buttons across their current span.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Module XLSCardStyle

    ' -----------------------------------------------------------------
    ' Geometry constants.
    ' -----------------------------------------------------------------
    Public Const CardCornerRadius As Integer = 24
    ''' <summary>
    ''' Radii are in pixels. RoundedPath uses twice the radius as the arc box, so a 24-px card
    ''' corner spans 48 px, which is the same as the minimum size ApplyRegion accepts.
    ''' </summary>
    Public Const ButtonCornerRadius As Integer = 8

    ' -----------------------------------------------------------------
    ' Win32 interop. Every call is guarded, so a failing call only
    ' falls back to the hand-painted look.
    ' -----------------------------------------------------------------
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    ''' <summary>
    ''' Sent with WM_NCLBUTTONDOWN, this makes the window manager treat a client press as a
    ''' title-bar press and run its native move loop.
    ''' </summary>
    Private Const HTCAPTION As Integer = 2
    ''' <summary>
    ''' These attribute ids and corner values are passed to DwmSetWindowAttribute. A non-zero
    ''' HRESULT for the corner attribute sends TrySystemRounding down the fallback path.
    ''' </summary>
    Private Const DWMWA_WINDOW_CORNER_PREFERENCE As Integer = 33
    Private Const DWMWA_BORDER_COLOR As Integer = 34
    Private Const DWMWCP_ROUND As Integer = 2
    Private Const DWMWCP_DONOTROUND As Integer = 1
    ''' <summary>
    ''' GCL_STYLE is the index of the window-class style word, and CS_DROPSHADOW is the bit toggled
    ''' in it.
    ''' </summary>
    Private Const GCL_STYLE As Integer = -26
    Private Const CS_DROPSHADOW As Integer = &H20000

    Private Declare Function ReleaseCapture Lib "user32.dll" Alias "ReleaseCapture" () As Boolean
    Private Declare Function DwmSetWindowAttribute Lib "dwmapi.dll" Alias "DwmSetWindowAttribute" (ByVal hWnd As IntPtr, ByVal attr As Integer, ByRef value As Integer, ByVal size As Integer) As Integer
    ''' <summary>
    ''' Both pointer-size variants are declared. ClassStyle and SetClassStyle pick one by
    ''' IntPtr.Size, because the Ptr entry points are exported only by 64-bit user32.
    ''' </summary>
    Private Declare Function GetClassLong32 Lib "user32.dll" Alias "GetClassLongW" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    Private Declare Function SetClassLong32 Lib "user32.dll" Alias "SetClassLongW" (ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Private Declare Function GetClassLong64 Lib "user32.dll" Alias "GetClassLongPtrW" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As IntPtr
    Private Declare Function SetClassLong64 Lib "user32.dll" Alias "SetClassLongPtrW" (ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As IntPtr) As IntPtr
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageW" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    ' -----------------------------------------------------------------
    ' Card-scoped state.
    ' -----------------------------------------------------------------
    Private ReadOnly mCards As New HashSet(Of Form)
    ''' <summary>
    ''' mCards makes MakeCard idempotent. mSystemRounded marks forms whose corners DWM rounds, so
    ''' ApplyRegion never cuts a region for them.
    ''' </summary>
    Private ReadOnly mSystemRounded As New HashSet(Of Form)

    ' =================================================================
    ' Public entry point. Every card calls this once; calling it again
    ' for the same form does nothing.
    ' =================================================================
    Public Sub MakeCard(ByVal f As Form)
        ' Nothing and already-registered forms return at once, so no handler is ever attached
        ' twice.
        If f Is Nothing OrElse mCards.Contains(f) Then Return
        ' The form is registered before the Try, so a form whose setup threw stays registered and
        ' a second call will not retry it.
        mCards.Add(f)
        XLSCommonFunctions.ApplyXLSFormIcon(f)
        Try
            If f.FormBorderStyle <> FormBorderStyle.None Then
                f.FormBorderStyle = FormBorderStyle.None
            End If
            f.BackColor = System.Drawing.Color.White
            XLSTheme.Apply(f)

            ' When the system rounds the corners, no region, painted edge
            ' or shadow is added, so shapes never double up.
            Dim painted As Boolean = TrySystemRounding(f)
            If Not painted Then
                ApplyRegion(f)
                ' The region is built from the form's current size, so it has to be recut on every
                ' resize.
                AddHandler f.Resize, Sub() OnCardResize(f)
                AddHandler f.Paint, Sub(s, e) PaintEdge(f, e)
                HookEdgeOnChildren(f, f)
            End If
            ' Removing the form on close keeps both sets from holding closed forms.
            AddHandler f.FormClosed, Sub()
                                         mCards.Remove(f)
                                         mSystemRounded.Remove(f)
                                     End Sub
            ' Dragging is needed in both branches, because neither gives the form a title bar.
            HookDrag(f, f)
            ' An explicitly set CancelButton is kept. Otherwise the first button with a cancel or
            ' close name is used, which can be Nothing.
            If f.CancelButton Is Nothing Then f.CancelButton = FindCancelButton(f)
            RoundButtons(f)
            ' AddDropShadow only works on a form that is not yet visible, which is why it runs
            ' here during setup.
            If Not painted Then AddDropShadow(f)
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1 " & ex.Message, "XLSCardStyle.MakeCard")
        End Try
    End Sub

    ' =================================================================
    ' Shadow: the drop-shadow class style is switched on before the form
    ' is first shown and restored once it has been shown, unless the
    ' class already had it.
    ' =================================================================
    Private Sub AddDropShadow(ByVal f As Form)
        Try
            ' A form already on screen is left alone; the style is only set up for a form not yet
            ' shown.
            If f.IsHandleCreated AndAlso f.Visible Then Return
            ' Reading Handle creates the window handle if it does not exist yet.
            Dim h As IntPtr = f.Handle
            ' The existing shadow bit is remembered so the Shown handler knows whether to clear it
            ' again.
            Dim cameShadowed As Boolean =
                (ClassStyle(h) And CS_DROPSHADOW) <> 0
            If Not cameShadowed Then
                SetClassStyle(h, ClassStyle(h) Or CS_DROPSHADOW)
            End If
            ' Class styles are shared by every window of the same window class. The bit is
            ' therefore cleared after this form's first Shown, so later forms of that class are
            ' not shadowed. A class that already had the bit keeps it.
            AddHandler f.Shown, Sub()
                                    Try
                                        If Not cameShadowed Then
                                            SetClassStyle(f.Handle,
                                                ClassStyle(f.Handle) And Not CS_DROPSHADOW)
                                        End If
                                    Catch
                                    End Try
                                End Sub
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1 " & ex.Message, "XLSCardStyle.AddDropShadow")
        End Try
    End Sub

    Private Function ClassStyle(ByVal h As IntPtr) As Integer
        If IntPtr.Size = 8 Then
            ' GetClassLongPtrW returns a pointer-sized value, and masking to the low 32 bits keeps
            ' the style flags. For example, CS_DROPSHADOW (&H20000) passes through the mask
            ' unchanged.
            Return CInt(GetClassLong64(h, GCL_STYLE).ToInt64() And 4294967295L)
        Else
            Return GetClassLong32(h, GCL_STYLE)
        End If
    End Function

    Private Sub SetClassStyle(ByVal h As IntPtr, ByVal style As Integer)
        If IntPtr.Size = 8 Then
            ' The style is widened through Long and masked, so a negative Integer becomes its
            ' unsigned 32-bit pattern instead of a sign-extended pointer. For example, -1 becomes
            ' &HFFFFFFFF.
            SetClassLong64(h, GCL_STYLE, New IntPtr(CLng(style) And 4294967295L))
        Else
            SetClassLong32(h, GCL_STYLE, style)
        End If
    End Sub

    ' =================================================================
    ' Rounded paths. One path serves the clip region and the paint.
    ' The system corner preference is tried first.
    ' =================================================================
    Private Function TrySystemRounding(ByVal f As Form) As Boolean
        Try
            ' When the theme reports itself themed, square corners are requested, which matches
            ' CardPath's zero radius in that case.
            Dim pref As Integer = If(XLSTheme.IsThemed(), DWMWCP_DONOTROUND, DWMWCP_ROUND)
            ' The size 4 is the byte size of the Integer passed by reference. Any non-zero HRESULT
            ' counts as no system rounding.
            If DwmSetWindowAttribute(f.Handle, DWMWA_WINDOW_CORNER_PREFERENCE, pref, 4) <> 0 Then
                Return False
            End If
            ' The border colour is best effort; a failure is ignored.
            Dim bc As Integer = XLSTheme.ColorRef(XLSTheme.CardEdge)
            Try : DwmSetWindowAttribute(f.Handle, DWMWA_BORDER_COLOR, bc, 4) : Catch : End Try
            ' The form is recorded before returning True, so later ApplyRegion calls, for example
            ' from a resize, skip it.
            mSystemRounded.Add(f)
            Return True
        Catch
            ' Interop exceptions, such as a missing dwmapi entry point, also count as failure and
            ' lead to the fallback.
            Return False
        End Try
    End Function

    Public Function CardPath(ByVal r As Rectangle) As Drawing2D.GraphicsPath
        ' A zero radius when themed makes RoundedPath return a plain rectangle. Otherwise the
        ' corners have a 24-px radius.
        Return RoundedPath(r, If(XLSTheme.IsThemed(), 0, CardCornerRadius))
    End Function

    Public Function RoundedPath(ByVal r As Rectangle, ByVal radius As Integer) As Drawing2D.GraphicsPath
        ' d is the side of the square box each quarter arc is inscribed in.
        Dim d As Integer = radius * 2
        Dim gp As New Drawing2D.GraphicsPath
        ' Zero or negative radii give a plain rectangle, with no arcs to overlap.
        If radius <= 0 Then
            gp.AddRectangle(r)
            Return gp
        End If
        ' Four quarter arcs are added clockwise from the top-left, and GraphicsPath joins
        ' consecutive arcs with straight edges. For example, r=(0,0,100,60) with radius 8 puts
        ' 16x16 boxes at (0,0), (84,0), (84,44) and (0,44).
        gp.AddArc(r.X, r.Y, d, d, 180, 90)
        gp.AddArc(r.Right - d, r.Y, d, d, 270, 90)
        gp.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
        gp.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
        ' CloseFigure adds the left edge, joining the last arc back to the first.
        gp.CloseFigure()
        Return gp
    End Function

    ' =================================================================
    ' Fallback corners -- corner mask and 1-px inset edge. The mask is
    ' re-cut on resize; the edge line is drawn with AntiAlias.
    ' =================================================================
    Private Sub OnCardResize(ByVal f As Form)
        ' After the region is recut, the whole form is invalidated so PaintEdge redraws the edge
        ' along the new outline.
        ApplyRegion(f)
        f.Invalidate()
    End Sub

    Private Sub ApplyRegion(ByVal f As Form)
        Try
            ' This guard matters for resize calls, which can arrive after system rounding was
            ' recorded.
            If mSystemRounded.Contains(f) Then Return
            ' Below 48 px the two 24-px corner arcs on one side would overlap, so the form keeps
            ' its previous region or none.
            If f.Width < 48 OrElse f.Height < 48 Then Return
            ' The clip uses the full outer size, while the painted edge uses Width-1 and Height-1
            ' so that it falls just inside the clip.
            Using gp As Drawing2D.GraphicsPath = CardPath(New Rectangle(0, 0, f.Width, f.Height))
                f.Region = New Region(gp)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PaintEdge(ByVal f As Form, ByVal e As PaintEventArgs)
        Try
            e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            ' The 1-px pen is centred on the path, so shrinking the rectangle by one keeps the
            ' right and bottom strokes inside the client area.
            Using gp As Drawing2D.GraphicsPath = CardPath(New Rectangle(0, 0, f.Width - 1, f.Height - 1))
                Using pen As New Pen(XLSTheme.CardEdge, 1.0F)
                    e.Graphics.DrawPath(pen, gp)
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ' Panels and GroupBoxes fill their bounds opaquely, painting
    ' straight over the card edge; each draws the card edge again on top,
    ' after its background.
    Private Sub HookEdgeOnChildren(ByVal f As Form, ByVal c As Control)
        Try
            For Each ctl As Control In c.Controls
                ' Only Panels and GroupBoxes get the hook, and recursion continues only through
                ' them. Controls added after MakeCard ran are not hooked.
                If TypeOf ctl Is Panel OrElse TypeOf ctl Is GroupBox Then
                    AddHandler ctl.Paint, Sub(s, e) PaintEdgeOn(f, ctl, e)
                    HookEdgeOnChildren(f, ctl)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PaintEdgeOn(ByVal f As Form, ByVal c As Control, ByVal e As PaintEventArgs)
        Try
            ' This finds the child's top-left in form client coordinates, going through screen
            ' coordinates so nesting depth does not matter. For example, a panel at (10,40) inside
            ' a group box at (20,30) gives (30,70).
            Dim origin As Point = f.PointToClient(c.PointToScreen(Point.Empty))
            e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            ' Shifting by -origin lets the card path be drawn in form coordinates. Only the part
            ' of the edge that crosses this child lands inside its clip.
            e.Graphics.TranslateTransform(-origin.X, -origin.Y)
            Using gp As Drawing2D.GraphicsPath = CardPath(New Rectangle(0, 0, f.Width - 1, f.Height - 1))
                Using pen As New Pen(XLSTheme.CardEdge, 1.0F)
                    e.Graphics.DrawPath(pen, gp)
                End Using
            End Using
            ' The transform is reset so later Paint handlers on the child get an untranslated
            ' Graphics.
            e.Graphics.ResetTransform()
        Catch ex As Exception
        End Try
    End Sub

    ' =================================================================
    ' Drag: the form has no title bar. Walk the tree of the form and its
    ' containers once and turn every background container into a handle.
    ' =================================================================
    Private Sub HookDrag(ByVal f As Form, ByVal c As Control)
        Try
            ' Forms, Panels and GroupBoxes become drag handles. Other controls keep their own
            ' mouse handling and are not descended into.
            If TypeOf c Is Form OrElse TypeOf c Is Panel OrElse TypeOf c Is GroupBox Then
                ' The handler sits on the container itself, so only presses on its bare background
                ' start a drag, since child controls receive their own MouseDown.
                AddHandler c.MouseDown, Sub(s, e) StartDrag(f, e)
                For Each ctl As Control In c.Controls
                    HookDrag(f, ctl)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub StartDrag(ByVal f As Form, ByVal e As MouseEventArgs)
        Try
            If e.Button <> MouseButtons.Left Then Return
            ' WinForms captures the mouse on MouseDown, and that capture is released before the
            ' press is handed on as a caption click.
            ReleaseCapture()
            SendMessage(f.Handle, WM_NCLBUTTONDOWN, New IntPtr(HTCAPTION), IntPtr.Zero)
        Catch ex As Exception
        End Try
    End Sub

    ' =================================================================
    ' Escape. Finds a button named as a cancel or close button anywhere
    ' on the form.
    ' =================================================================
    Private Function FindCancelButton(ByVal c As Control) As Button
        Try
            For Each ctl As Control In c.Controls
                If TypeOf ctl Is Button Then
                    ' Names are lower-cased first, so the match ignores case.
                    Select Case LCase(ctl.Name)
                        Case "wizcancelbutton", "btncancel", "cancelbutton", "btnclose", "wizclosebutton"
                            Return CType(ctl, Button)
                    End Select
                End If
                ' The search is depth-first, so the first match in Controls order wins, including
                ' matches nested in containers.
                Dim found As Button = FindCancelButton(ctl)
                If found IsNot Nothing Then Return found
            Next
        Catch ex As Exception
        End Try
        ' This returns Nothing when no name matches or the walk throws.
        Return Nothing
    End Function

    ' =================================================================
    ' Buttons. Flat buttons without an image are painted as a rounded
    ' rectangle in the theme colours, with hover and pressed states.
    ' =================================================================
    Public Sub RoundButtons(ByVal root As Control)
        Try
            For Each c As Control In root.Controls
                ' Every Button at any depth is passed to RoundButton, which filters. Calling
                ' RoundButtons again after adding controls is harmless, because already-hooked
                ' buttons are skipped.
                If TypeOf c Is Button Then RoundButton(DirectCast(c, Button))
                If c.HasChildren Then RoundButtons(c)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This holds the visual state per button: 0 normal, 1 hover, 2 pressed. Having a key also
    ''' marks a button as already hooked.
    ''' </summary>
    Private ReadOnly mButtonState As New Dictionary(Of Button, Integer)

    Public Sub RoundButton(ByVal b As Button)
        Try
            ' A key in mButtonState means the button is already hooked, so handlers are never
            ' added twice.
            If b Is Nothing OrElse mButtonState.ContainsKey(b) Then Return
            If b.FlatStyle <> FlatStyle.Flat Then Return
            ' A control with a glyph image is not for us to paint.
            If b.BackgroundImage IsNot Nothing OrElse b.Image IsNot Nothing Then Return
            ' Buttons set in the emoji font keep their own colours.
            If Not b.Font.Name.StartsWith("Segoe UI Emoji") Then
                b.BackColor = XLSTheme.ButtonBack
                b.ForeColor = XLSTheme.ButtonText
                ' The border colour is replaced only when a border will actually be drawn.
                If b.FlatAppearance.BorderSize > 0 Then b.FlatAppearance.BorderColor = XLSTheme.ButtonBorder
            End If
            ' The entry is created before the handlers so the first Paint finds a state.
            mButtonState(b) = 0
            AddHandler b.Paint, AddressOf RoundButton_Paint
            AddHandler b.MouseEnter, Sub() SetButtonState(b, 1)
            AddHandler b.MouseLeave, Sub() SetButtonState(b, 0)
            AddHandler b.MouseDown, Sub() SetButtonState(b, 2)
            ' On release the state becomes hover if the cursor is still over the button, and
            ' normal if the press was dragged off.
            AddHandler b.MouseUp, Sub() SetButtonState(b, If(b.ClientRectangle.Contains(b.PointToClient(Cursor.Position)), 1, 0))
            ' Removing the entry on Dispose keeps the dictionary from holding disposed buttons.
            AddHandler b.Disposed, Sub() mButtonState.Remove(b)
            b.Invalidate()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetButtonState(ByVal b As Button, ByVal state As Integer)
        Try
            ' The invalidate makes RoundButton_Paint run again with the new state.
            mButtonState(b) = state
            b.Invalidate()
        Catch ex As Exception
        End Try
    End Sub

    ' Interpolate c toward the other colour; amount 0–1.
    Private Function Blend(ByVal c As Color, ByVal toward As Color, ByVal amount As Double) As Color
        ' Each RGB channel is linearly interpolated and alpha is dropped, so the result is opaque.
        ' For example, 232 blended toward black by 0.15 gives 232 - 34.8 = 197.2, which rounds to
        ' 197.
        Return Color.FromArgb(
            CInt(c.R + (CInt(toward.R) - c.R) * amount),
            CInt(c.G + (CInt(toward.G) - c.G) * amount),
            CInt(c.B + (CInt(toward.B) - c.B) * amount))
    End Function

    ' True for a dark color, or False for a light one (by standard luminance)
    Private Function IsDark(ByVal c As Color) As Boolean
        ' The weights sum to 1000, so the result is a 0-255 brightness. For example, (0,120,215)
        ' gives 94950/1000 = 94.95, which is dark, and (232,232,232) gives 232, which is light.
        Return (c.R * 299 + c.G * 587 + c.B * 114) / 1000 < 128
    End Function

    ' -----------------------------------------------------------------
    ' Paints a rounded button in its current state. Buttons with an image
    ' are left to the default painting.
    ' -----------------------------------------------------------------
    Private Sub RoundButton_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Try
            Dim b As Button = CType(sender, Button)
            ' An image set after hooking is left to the button's own painting, because the handler
            ' returns before drawing anything.
            If b.Image IsNot Nothing OrElse b.BackgroundImage IsNot Nothing Then Return
            Dim state As Integer = 0
            ' A missing key leaves state at 0, the normal look.
            mButtonState.TryGetValue(b, state)

            ' Set up the background and prepare for smooth lines
            Dim g As Graphics = e.Graphics
            Dim backdrop As Color = If(b.Parent IsNot Nothing, b.Parent.BackColor, XLSTheme.Surface)
            ' A transparent parent colour would not cover the default painting, so the theme
            ' surface is used instead.
            If backdrop.A = 0 Then backdrop = XLSTheme.Surface
            ' The handler paints over what the button already drew. Clearing with the parent
            ' colour makes the area outside the rounded corners match the parent.
            g.Clear(backdrop)
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

            Dim bodyColor As Color = b.BackColor
            ' Disabled takes precedence over pressed and hover. Hover lightens dark bodies and
            ' darkens light ones; for example, 232 grey moves toward black by 0.1 to 209.
            If Not b.Enabled Then
                bodyColor = Blend(bodyColor, XLSTheme.Surface, 0.55)
            ElseIf state = 2 Then
                bodyColor = Blend(bodyColor, System.Drawing.Color.Black, 0.15)
            ElseIf state = 1 Then
                bodyColor = Blend(bodyColor, If(IsDark(bodyColor), System.Drawing.Color.White, System.Drawing.Color.Black), 0.1)
            End If

            ' Build and fill the rounded rectangle, then draw the border
            ' if necessary
            Using gp As Drawing2D.GraphicsPath = RoundedPath(New Rectangle(0, 0, b.Width - 1, b.Height - 1), ButtonCornerRadius)
                Using brush As New SolidBrush(bodyColor)
                    g.FillPath(brush, gp)
                End Using
                ' An empty border colour falls back to the text colour, and a disabled border is
                ' faded like the body.
                If b.FlatAppearance.BorderSize > 0 Then
                    Dim borderColor As Color = b.FlatAppearance.BorderColor
                    If borderColor.IsEmpty Then borderColor = b.ForeColor
                    If Not b.Enabled Then borderColor = Blend(borderColor, XLSTheme.Surface, 0.55)
                    Using pen As New Pen(borderColor, 1.0F)
                        g.DrawPath(pen, gp)
                    End Using
                End If
            End Using

            Dim img As Image = If(b.Image, b.BackgroundImage)
            If img IsNot Nothing Then
                g.DrawImage(img, (b.Width - img.Width) \ 2, (b.Height - img.Height) \ 2, img.Width, img.Height)
                Return
            End If

            ' Text Alignment
            Dim flags As TextFormatFlags = TextFormatFlags.EndEllipsis Or TextFormatFlags.WordBreak
            ' The horizontal flag comes from the alignment's column, with centre as the default.
            Select Case b.TextAlign
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                    flags = flags Or TextFormatFlags.Left
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Right
                Case Else
                    flags = flags Or TextFormatFlags.HorizontalCenter
            End Select
            ' The vertical flag comes from the alignment's row, with middle as the default.
            Select Case b.TextAlign
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    flags = flags Or TextFormatFlags.Top
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Bottom
                Case Else
                    flags = flags Or TextFormatFlags.VerticalCenter
            End Select
            Dim textColor As Color = If(b.Enabled, b.ForeColor, Blend(b.ForeColor, XLSTheme.Surface, 0.5))
            ' Text rectangle; special treatment for text with an emoji font
            Dim tr As Rectangle = New Rectangle(4, 0, b.Width - 8, b.Height)
            ' Emoji text is drawn on one line, centred in the full rectangle without padding,
            ' replacing the alignment flags.
            If b.Font.Name.StartsWith("Segoe UI Emoji") Then
                tr = New Rectangle(0, 0, b.Width, b.Height)
                flags = TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPadding
            End If
            ' Draw the text
            TextRenderer.DrawText(g, b.Text, b.Font,
                     tr, textColor, flags)
        Catch
        End Try
    End Sub

    Public Sub ShowReportCard(ByVal heading As String, ByVal reporttext As String,
                              ByVal savedLine As String, ByVal wrap As Boolean,
                              ByVal printAction As Action)
        ' Using disposes the form and its controls once ShowDialog returns.
        Using f As New Form()
            f.Text = heading
            XLSCommonFunctions.ApplyXLSFormIcon(f)
            ' The layout below is in 96-dpi pixels and is scaled by DPI.
            f.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
            f.AutoScaleMode = AutoScaleMode.Dpi
            f.Font = New Font("Segoe UI", 9.0!)
            f.FormBorderStyle = FormBorderStyle.None
            f.BackColor = System.Drawing.Color.White
            f.StartPosition = FormStartPosition.CenterScreen
            f.ShowInTaskbar = True
            f.TopMost = True
            f.ClientSize = New Size(660, 540)

            Dim lHeading As New Label
            lHeading.AutoSize = True
            lHeading.Font = New Font("Segoe UI", 12.0!, FontStyle.Bold)
            lHeading.ForeColor = System.Drawing.Color.FromArgb(0, 120, 215) ' #0078d7
            lHeading.Location = New Point(12, 10)
            lHeading.Text = heading
            f.Controls.Add(lHeading)

            ' Plain read-only text.
            Dim txtReport As New TextBox
            txtReport.Multiline = True
            txtReport.ReadOnly = True
            txtReport.WordWrap = wrap
            ' Without wrapping, long lines need a horizontal scroll bar as well.
            txtReport.ScrollBars = If(wrap, ScrollBars.Vertical, ScrollBars.Both)
            txtReport.BackColor = System.Drawing.Color.White ' Always, regardless of theme
            txtReport.BorderStyle = BorderStyle.FixedSingle
            txtReport.Font = New Font("Consolas", 9.0!)
            txtReport.SetBounds(14, 44, 632, 410)
            txtReport.Text = reporttext
            ' This puts the caret at the start so the text is not shown fully selected.
            txtReport.Select(0, 0)
            f.Controls.Add(txtReport)

            Dim lSavedAs As New Label
            lSavedAs.AutoEllipsis = True
            lSavedAs.SetBounds(14, 460, 632, 34)
            lSavedAs.Text = savedLine
            f.Controls.Add(lSavedAs)

            ' All buttons sit at y 498. Copy is at x 14, Print at x 112 and Close at x 558, with
            ' Close right-aligned to the text box edge at 646.
            Dim bCopy = ReportCardButton("copy", 14)
            AddHandler bCopy.Click, Sub()
                                        Try
                                            ' The original report string is copied, and clipboard
                                            ' failures are ignored.
                                            My.Computer.Clipboard.SetText(reporttext)
                                        Catch
                                        End Try
                                    End Sub
            f.Controls.Add(bCopy)

            ' The Print button exists only when an action is supplied.
            If printAction IsNot Nothing Then
                Dim bPrint = ReportCardButton("print", 112)
                AddHandler bPrint.Click, Sub() printAction()
                f.Controls.Add(bPrint)
            End If

            Dim bClose = ReportCardButton("close", 558)
            ' DialogResult OK makes a Close click end ShowDialog.
            bClose.DialogResult = DialogResult.OK
            f.Controls.Add(bClose)

            ' Enter and Esc both close
            f.AcceptButton = bClose
            ' Because CancelButton is set here, MakeCard keeps it and does not search by name.
            f.CancelButton = bClose
            f.ActiveControl = bClose

            ' MakeCard runs after all controls are added, because its drag, edge and button hooks
            ' walk only the controls present at that moment. The flat grey buttons get theme
            ' colours from RoundButton.
            MakeCard(f)
            f.ShowDialog()
        End Using
    End Sub

    Private Function ReportCardButton(ByVal caption As String, ByVal x As Integer) As Button
        Dim b As New Button With {
            .Text = caption,
            .FlatStyle = FlatStyle.Flat,
            .BackColor = System.Drawing.Color.FromArgb(232, 232, 232),
            .ForeColor = System.Drawing.Color.Black,
            .Font = New Font("Calibri", 11.25!),
            .UseVisualStyleBackColor = False
        }
        ' The default flat border size is 1, so RoundButton replaces this colour with the theme
        ' border.
        b.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(200, 200, 200)
        b.SetBounds(x, 498, 88, 29)
        Return b
    End Function

    Public Sub SpaceButtonsEvenly(ParamArray buttons As Button())
        Try
            If buttons Is Nothing OrElse buttons.Length < 1 Then Return
            ' The span is taken from every non-Nothing button, including hidden ones, but only
            ' visible buttons are moved.
            Dim first As Integer = Integer.MaxValue
            Dim last As Integer = Integer.MinValue
            Dim bs As New List(Of Button)
            For Each b In buttons
                If b Is Nothing Then Continue For
                first = Math.Min(first, b.Left)
                last = Math.Max(last, b.Right)
                If b.Visible Then bs.Add(b)
            Next
            If bs.Count < 1 Then Return
            bs.Sort(Function(a, b) a.Left.CompareTo(b.Left))
            ' A single visible button is moved to the left end of the span.
            If bs.Count = 1 Then bs(0).Left = first : Return
            Dim total As Integer = 0
            For Each b In bs
                total += b.Width
            Next
            ' The free space is split between neighbouring visible buttons. For example, a span
            ' from 14 to 646 with three 88-px buttons gives (632 - 264) / 2 = 184, so the lefts
            ' are 14, 286 and 558.
            Dim gap As Double = (last - first - total) / (bs.Count - 1)
            Dim x As Double = first
            For Each b In bs
                ' x is kept as a Double so rounding does not accumulate from button to button.
                b.Left = CInt(x) : x += b.Width + gap
            Next
        Catch ex As Exception
        End Try
    End Sub

End Module

Imports System.Drawing.Imaging
Imports Microsoft.Win32

Public Module MPCTheme

    ' =====================================================================
    ' Wizard theme manager.
    '
    ' Reads the user preference stored under
    ' HKCU\Software\VB and VBA Program Settings\Milestones\Cyvovex under
    ' the value "wizardtheme": light / dark / highcontrast. When the
    ' preference is absent, we fall back to the Windows system settings.
    '
    ' The layer is fail-soft: any error bails out and leaves the native
    ' palette untouched.
    ' =====================================================================

    Public Enum ThemeMode
        ''' <summary>
        ''' ReadMode returns these raw integers and Mode casts them, so the values must stay 0, 1
        ''' and 2.
        ''' </summary>
        Light = 0
        Dark = 1
        HighContrast = 2
    End Enum

    Private Const DWMWA_USE_IMMERSIVE_DARK_MODE As Integer = 20
    Private Const DWMWA_USE_IMMERSIVE_DARK_MODE_OLD As Integer = 19

    Private Declare Function DwmSetWindowAttribute Lib "dwmapi.dll" (hWnd As IntPtr, attr As Integer,
                                                                    ByRef value As Integer, size As Integer) As Integer

    Private Declare Unicode Function SetWindowTheme Lib "uxtheme.dll" (hWnd As IntPtr, pszSubAppName As String, pszSubIdList As String) As Integer

    ''' <summary>
    ''' -1 means not yet read. Mode() caches the first read until Reset(). Reset does not recolour
    ''' controls that are already themed.
    ''' </summary>
    Private mMode As Integer = -1
    Private ReadOnly mDone As New HashSet(Of Control)
    Private ReadOnly mShades As New Dictionary(Of ComboBox, Label)

    Public Function Mode() As ThemeMode
        If mMode < 0 Then mMode = ReadMode()
        Return CType(mMode, ThemeMode)
    End Function
    Public Function IsDark() As Boolean
        Return Mode() = ThemeMode.Dark
    End Function
    Public Function IsHighContrast() As Boolean
        Return Mode() = ThemeMode.HighContrast
    End Function
    Public Function IsThemed() As Boolean
        Return Mode() <> ThemeMode.Light
    End Function
    Public Sub Reset()
        mMode = -1
    End Sub

    ' 1) explicit user preference -> 2) system high contrast ->
    ' 3) Windows dark app theme -> 4) light.
    Private Function ReadMode() As Integer
        ' Each source has its own Try, so a failing source moves on to the next instead of ending
        ' the search.
        Try
            Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(
                    "Software\VB and VBA Program Settings\Milestones\Cyvovex", False)
                If k IsNot Nothing Then
                    ' A missing value reads as empty. Matching ignores case and surrounding
                    ' spaces. Any unrecognised text falls through to the system checks.
                    Select Case LCase(Trim(CStr(k.GetValue("wizardtheme", ""))))
                        Case "dark" : Return 1
                        Case "light" : Return 0
                        Case "highcontrast", "high contrast" : Return 2
                    End Select
                End If
            End Using
        Catch ex As Exception
        End Try
        Try
            ' High contrast is checked before the app theme, so it wins even when dark apps are
            ' on.
            If SystemInformation.HighContrast Then Return 2
        Catch ex As Exception
        End Try
        Try
            Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(
                    "Software\Microsoft\Windows\CurrentVersion\Themes\Personalize", False)
                If k IsNot Nothing Then
                    ' A missing value defaults to 1, meaning light. A value that is not numeric
                    ' throws and is caught, which also ends in light.
                    Dim v = k.GetValue("AppsUseLightTheme", 1)
                    If v IsNot Nothing AndAlso CInt(v) = 0 Then Return 1
                End If
            End Using
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ' --- palette -----------------------------------------------------

    Public ReadOnly Property Surface() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(43, 43, 43)
                ' High contrast uses SystemColors throughout, so it follows the user's chosen
                ' contrast scheme.
                Case ThemeMode.HighContrast : Return SystemColors.Control
                Case Else : Return Color.White
            End Select
        End Get
    End Property

    Public ReadOnly Property SurfaceAlt() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(56, 60, 66)
                Case ThemeMode.HighContrast : Return SystemColors.Control
                Case Else : Return Color.FromArgb(234, 242, 251)
            End Select
        End Get
    End Property

    Public ReadOnly Property InputBack() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(30, 30, 30)
                Case Else : Return SystemColors.Window
            End Select
        End Get
    End Property

    Public ReadOnly Property Text() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(235, 235, 235)
                Case ThemeMode.HighContrast : Return SystemColors.ControlText
                Case Else : Return Color.Black
            End Select
        End Get
    End Property

    Public ReadOnly Property InputText() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(235, 235, 235)
                Case Else : Return SystemColors.WindowText
            End Select
        End Get
    End Property

    Public ReadOnly Property Muted() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(160, 160, 160)
                Case ThemeMode.HighContrast : Return SystemColors.GrayText
                Case Else : Return Color.FromArgb(90, 90, 90)
            End Select
        End Get
    End Property

    Public ReadOnly Property Accent() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(86, 170, 255)
                Case ThemeMode.HighContrast : Return SystemColors.HotTrack
                Case Else : Return Color.FromArgb(0, 120, 215)
            End Select
        End Get
    End Property

    Public ReadOnly Property AccentDeep() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(120, 180, 255)
                Case ThemeMode.HighContrast : Return SystemColors.HotTrack
                Case Else : Return Color.FromArgb(0, 82, 156)
            End Select
        End Get
    End Property

    Public ReadOnly Property AccentHover() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(150, 205, 255)
                Case ThemeMode.HighContrast : Return SystemColors.Highlight
                Case Else : Return Color.FromArgb(0, 82, 156)
            End Select
        End Get
    End Property

    Public ReadOnly Property Rule() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(90, 90, 90)
                Case ThemeMode.HighContrast : Return SystemColors.GrayText
                Case Else : Return Color.Silver
            End Select
        End Get
    End Property

    Public ReadOnly Property ButtonBack() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(62, 62, 62)
                Case ThemeMode.HighContrast : Return SystemColors.ButtonFace
                Case Else : Return Color.FromArgb(232, 232, 232)
            End Select
        End Get
    End Property

    Public ReadOnly Property ButtonBorder() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(100, 100, 100)
                Case ThemeMode.HighContrast : Return SystemColors.ControlText
                Case Else : Return Color.FromArgb(200, 200, 200)
            End Select
        End Get
    End Property

    Public ReadOnly Property ButtonText() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(235, 235, 235)
                Case ThemeMode.HighContrast : Return SystemColors.ControlText
                Case Else : Return Color.Black
            End Select
        End Get
    End Property

    Public ReadOnly Property CardEdge() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(90, 90, 90)
                Case ThemeMode.HighContrast : Return SystemColors.ControlText
                Case Else : Return Color.FromArgb(200, 200, 200)
            End Select
        End Get
    End Property

    Public ReadOnly Property NoteBack() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(72, 68, 44)
                Case ThemeMode.HighContrast : Return SystemColors.Info
                Case Else : Return Color.FromArgb(255, 255, 225)
            End Select
        End Get
    End Property

    Public ReadOnly Property Highlight() As Color
        Get
            Select Case Mode()
                Case ThemeMode.HighContrast : Return SystemColors.Highlight
                Case Else : Return Color.FromArgb(0, 120, 215)
            End Select
        End Get
    End Property

    Public ReadOnly Property HighlightText() As Color
        Get
            Select Case Mode()
                Case ThemeMode.HighContrast : Return SystemColors.HighlightText
                Case Else : Return Color.White
            End Select
        End Get
    End Property

    Public ReadOnly Property Good() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(96, 200, 96)
                Case ThemeMode.HighContrast : Return SystemColors.ControlText
                Case Else : Return Color.DarkGreen
            End Select
        End Get
    End Property

    Public ReadOnly Property Bad() As Color
        Get
            Select Case Mode()
                Case ThemeMode.Dark : Return Color.FromArgb(255, 120, 110)
                Case ThemeMode.HighContrast : Return SystemColors.ControlText
                Case Else : Return Color.Firebrick
            End Select
        End Get
    End Property

    ' --- control translation -----------------------------------------

    ' Controls are built with explicit WinForms colors (pure white
    ' panels, #E8E8E8 buttons, light rule colors). Map them to theme
    ' tokens instead of overwriting them wholesale.
    Private Function SameRgb(c As Color, r As Integer, g As Integer, b As Integer) As Boolean
        ' Alpha is ignored, so a half-transparent white still matches white.
        Return c.R = r AndAlso c.G = g AndAlso c.B = b
    End Function

    Public Function MapBack(c As Color, isInput As Boolean) As Color
        ' In light mode, colours come back untouched, so theming changes nothing there.
        If Not IsThemed() Then Return c
        If c.A = 0 Then Return c ' transparent keeps its parent
        ' System colours are matched by identity, not RGB. SystemColors.Window is therefore
        ' handled here, while a literal Color.White falls through to the RGB rules below.
        If c.IsSystemColor Then
            Select Case c.ToKnownColor()
                Case KnownColor.Window, KnownColor.HighlightText
                    Return InputBack
                Case KnownColor.Control, KnownColor.ControlLightLight,
                     KnownColor.Menu, KnownColor.ButtonFace
                    Return If(isInput, InputBack, Surface)
                Case KnownColor.Info
                    Return NoteBack
                Case Else
                    Return c
            End Select
        End If
        ' Literal white becomes the input background on input controls and the surface elsewhere.
        ' In dark mode that is (30,30,30) versus (43,43,43).
        If SameRgb(c, 255, 255, 255) Then Return If(isInput, InputBack, Surface)
        If SameRgb(c, 232, 232, 232) Then Return ButtonBack
        If SameRgb(c, 234, 242, 251) OrElse SameRgb(c, 218, 230, 244) OrElse
           SameRgb(c, 210, 233, 255) OrElse SameRgb(c, 245, 245, 245) OrElse
           SameRgb(c, 176, 196, 222) Then Return SurfaceAlt
        If SameRgb(c, 192, 192, 192) OrElse SameRgb(c, 200, 200, 200) OrElse
           SameRgb(c, 168, 200, 232) OrElse SameRgb(c, 220, 220, 220) OrElse
           SameRgb(c, 211, 211, 211) Then Return Rule
        If SameRgb(c, 255, 255, 225) OrElse SameRgb(c, 255, 255, 224) Then Return NoteBack
        ' Colours not listed pass through unchanged, so custom colours survive theming.
        Return c
    End Function

    Public Function MapFore(c As Color) As Color
        If Not IsThemed() Then Return c
        If c.IsSystemColor Then
            Select Case c.ToKnownColor()
                Case KnownColor.ControlText, KnownColor.ActiveCaptionText,
                     KnownColor.MenuText, KnownColor.InfoText
                    Return Text
                Case KnownColor.WindowText
                    Return InputText
                Case KnownColor.GrayText
                    Return Muted
                Case Else
                    Return c
            End Select
        End If
        If SameRgb(c, 0, 0, 0) OrElse SameRgb(c, 51, 51, 51) OrElse SameRgb(c, 64, 64, 64) Then Return Text
        If SameRgb(c, 0, 82, 156) Then Return AccentDeep
        If SameRgb(c, 0, 120, 215) OrElse SameRgb(c, 0, 120, 212) Then Return Accent
        If SameRgb(c, 90, 90, 90) OrElse SameRgb(c, 105, 105, 105) OrElse SameRgb(c, 128, 128, 128) Then Return Muted
        Return c
    End Function

    ' --- public entry points ------------------------------------------

    ' Form load hook. Safe to call in light mode; it does nothing.
    Public Sub Apply(f As Form)
        Try
            If f Is Nothing OrElse Not IsThemed() Then Return
            DarkTitleBar(f)
            ApplyTo(f)
        Catch ex As Exception
            ' Errors are logged with the E1 prefix and never reach the form's load.
            Logerrormessage("E1 " & ex.Message, "MPCTheme.Apply")
        End Try
    End Sub

    ' Idempotent per control tree: tags every control, sweeps children,
    ' and re-applies to controls added after load.
    Public Sub ApplyTo(c As Control)
        Try
            If c Is Nothing OrElse Not IsThemed() Then Return
            ' Each control is recoloured and hooked once. Calling again does not stack duplicate
            ' handlers or re-map colours. Children are still swept on every call, so any control
            ' missing from the set gets themed.
            If Not mDone.Contains(c) Then
                mDone.Add(c)
                ' Removing on dispose keeps the set from holding disposed controls.
                AddHandler c.Disposed, Sub() mDone.Remove(c)
                ' Controls added later are themed through this hook. That includes the shade
                ' labels that UpdateShade adds to a parent. Their colours match no mapped value,
                ' so they keep them.
                AddHandler c.ControlAdded, Sub(s, e) ApplyTo(e.Control)
                Recolor(c)
            End If
            For Each child As Control In c.Controls
                ApplyTo(child)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Recolor(c As Control)
        Try
            If TypeOf c Is Form Then
                c.BackColor = MapBack(c.BackColor, False)
                c.ForeColor = MapFore(c.ForeColor)

            ElseIf TypeOf c Is Button Then
                Dim b As Button = DirectCast(c, Button)
                b.BackColor = MapBack(b.BackColor, False)
                b.ForeColor = MapFore(b.ForeColor)
                ' An empty border colour means the default border. Only an explicit one is
                ' remapped, for example 200,200,200 becomes Rule.
                If Not b.FlatAppearance.BorderColor.IsEmpty Then
                    b.FlatAppearance.BorderColor = MapBack(b.FlatAppearance.BorderColor, False)
                End If
                ' Flat buttons paint with their own colours. Other styles get the system dark
                ' theme instead.
                If IsDark() AndAlso b.FlatStyle <> FlatStyle.Flat Then
                    ShellTheme(b, "DarkMode_Explorer")
                End If

            ElseIf TypeOf c Is CheckBox OrElse TypeOf c Is RadioButton Then
                c.ForeColor = MapFore(c.ForeColor)
                c.BackColor = MapBack(c.BackColor, False)
                If IsDark() Then
                    If TypeOf c Is CheckBox Then DirectCast(c, CheckBox).FlatStyle = FlatStyle.Flat
                    If TypeOf c Is RadioButton Then DirectCast(c, RadioButton).FlatStyle = FlatStyle.Flat
                End If

            ElseIf TypeOf c Is ComboBox Then
                Dim cb As ComboBox = DirectCast(c, ComboBox)
                cb.BackColor = MapBack(cb.BackColor, True)
                cb.ForeColor = MapFore(cb.ForeColor)
                If IsDark() Then
                    ' Editable combo boxes are made flat and get the disabled shade. DropDownList
                    ' combos skip both, but every combo gets the dark system theme.
                    If cb.DropDownStyle <> ComboBoxStyle.DropDownList Then
                        cb.FlatStyle = FlatStyle.Flat
                        ShadeWhenDisabled(cb)
                    End If
                    ShellTheme(cb, "DarkMode_CFD")
                End If

            ElseIf TypeOf c Is DataGridView Then
                RecolorGrid(DirectCast(c, DataGridView))

            ElseIf TypeOf c Is TextBoxBase OrElse TypeOf c Is ListBox OrElse TypeOf c Is NumericUpDown Then
                c.BackColor = MapBack(c.BackColor, True)
                c.ForeColor = MapFore(c.ForeColor)
                If IsDark() Then
                    If TypeOf c Is TextBox AndAlso DirectCast(c, TextBox).BorderStyle = BorderStyle.Fixed3D Then DirectCast(c, TextBox).BorderStyle = BorderStyle.FixedSingle
                    If TypeOf c Is RichTextBox AndAlso DirectCast(c, RichTextBox).BorderStyle = BorderStyle.Fixed3D Then DirectCast(c, RichTextBox).BorderStyle = BorderStyle.FixedSingle
                    If TypeOf c Is ListBox AndAlso DirectCast(c, ListBox).BorderStyle = BorderStyle.Fixed3D Then DirectCast(c, ListBox).BorderStyle = BorderStyle.FixedSingle
                    If TypeOf c Is NumericUpDown AndAlso DirectCast(c, NumericUpDown).BorderStyle = BorderStyle.Fixed3D Then DirectCast(c, NumericUpDown).BorderStyle = BorderStyle.FixedSingle
                    ShellTheme(c, "DarkMode_Explorer")
                End If

            ElseIf TypeOf c Is LinkLabel Then
                Dim ll As LinkLabel = DirectCast(c, LinkLabel)
                ll.BackColor = MapBack(ll.BackColor, False)
                ll.ForeColor = MapFore(ll.ForeColor)
                ll.LinkColor = Accent
                ll.ActiveLinkColor = AccentHover
                ll.VisitedLinkColor = Accent

            ElseIf TypeOf c Is Label Then
                c.ForeColor = MapFore(c.ForeColor)
                c.BackColor = MapBack(c.BackColor, False)

            ElseIf TypeOf c Is PictureBox Then
                c.BackColor = MapBack(c.BackColor, False)
                If IsDark() AndAlso DirectCast(c, PictureBox).BorderStyle = BorderStyle.Fixed3D Then DirectCast(c, PictureBox).BorderStyle = BorderStyle.FixedSingle

            ElseIf TypeOf c Is Panel Then
                c.BackColor = MapBack(c.BackColor, False)
                c.ForeColor = MapFore(c.ForeColor)
                If IsDark() AndAlso DirectCast(c, Panel).BorderStyle = BorderStyle.Fixed3D Then DirectCast(c, Panel).BorderStyle = BorderStyle.FixedSingle

            ElseIf TypeOf c Is GroupBox Then
                c.BackColor = MapBack(c.BackColor, False)
                c.ForeColor = MapFore(c.ForeColor)

            ElseIf TypeOf c Is ProgressBar OrElse TypeOf c Is DateTimePicker OrElse TypeOf c Is TrackBar Then
                ' native Windows themes in dark; leave untouched

            Else
                c.BackColor = MapBack(c.BackColor, False)
                c.ForeColor = MapFore(c.ForeColor)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' A disabled editable combo box paints a light square over the dark
    ' surface. Lay a dark, text-only shade label on top while the combo
    ' is disabled; when it is re-enabled the combo shows through
    ' unchanged.
    Private Sub ShadeWhenDisabled(cb As ComboBox)
        Try
            If mShades.ContainsKey(cb) Then Return
            ' Nothing marks the combo as hooked before a label exists, so the guard above stops a
            ' second set of handlers.
            mShades(cb) = Nothing
            AddHandler cb.EnabledChanged, Sub() UpdateShade(cb)
            AddHandler cb.VisibleChanged, Sub() UpdateShade(cb)
            AddHandler cb.TextChanged, Sub() UpdateShade(cb)
            AddHandler cb.LocationChanged, Sub() UpdateShade(cb)
            AddHandler cb.SizeChanged, Sub() UpdateShade(cb)
            AddHandler cb.ParentChanged, Sub() UpdateShade(cb)
            AddHandler cb.Disposed, Sub()
                                        Try
                                            Dim s As Label = Nothing
                                            If mShades.TryGetValue(cb, s) AndAlso s IsNot Nothing Then s.Dispose()
                                            mShades.Remove(cb)
                                        Catch
                                        End Try
                                    End Sub
            UpdateShade(cb)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpdateShade(cb As ComboBox)
        Try
            Dim s As Label = Nothing
            Call mShades.TryGetValue(cb, s)
            ' Leaving dark mode, enabling, hiding or detaching the combo hides the label instead
            ' of disposing it. The label is reused when the conditions return.
            If Not (IsDark() AndAlso Not cb.Enabled AndAlso cb.Visible AndAlso
                    cb.Parent IsNot Nothing AndAlso Not cb.IsDisposed) Then
                If s IsNot Nothing Then s.Visible = False
                Return
            End If
            If s Is Nothing Then
                s = New Label
                s.AutoSize = False
                s.BorderStyle = BorderStyle.FixedSingle
                s.TextAlign = ContentAlignment.MiddleLeft
                ' The 16 px right padding keeps text clear of the arrow drawn in Shade_Paint.
                s.Padding = New Padding(1, 0, 16, 0)
                s.AutoEllipsis = True
                ' An ampersand in the combo text is shown literally, not as an access key.
                s.UseMnemonic = False
                AddHandler s.Paint, AddressOf Shade_Paint
                mShades(cb) = s
            End If
            s.BackColor = InputBack
            s.ForeColor = Muted
            s.Font = cb.Font
            s.Text = cb.Text
            ' The label follows the combo when it moves to another parent, so it always sits in
            ' the same container and coordinate space.
            If s.Parent IsNot cb.Parent Then
                If s.Parent IsNot Nothing Then s.Parent.Controls.Remove(s)
                cb.Parent.Controls.Add(s)
            End If
            s.Bounds = cb.Bounds
            s.Visible = True
            ' It must stay above the combo, otherwise the light square shows through.
            s.BringToFront()
        Catch ex As Exception
        End Try
    End Sub

    ' The Marlett font's "6" glyph draws the standard down-arrow button.
    Private Sub Shade_Paint(sender As Object, e As PaintEventArgs)
        Try
            Dim s As Label = DirectCast(sender, Label)
            Using f As New Font("Marlett", 8)
                ' The arrow box is 14 px wide and starts 16 px from the right edge, inside the
                ' padding.
                Dim r As New Rectangle(s.Width - 16, 0, 14, s.Height)
                TextRenderer.DrawText(e.Graphics, "6", f, r, Muted,
                                      TextFormatFlags.HorizontalCenter Or
                                      TextFormatFlags.VerticalCenter Or
                                      TextFormatFlags.NoPadding)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RecolorGrid(g As DataGridView)
        Try
            ' Header cell styles below take effect only with header visual styles off.
            g.EnableHeadersVisualStyles = False
            g.BackgroundColor = InputBack
            g.GridColor = Rule
            If IsDark() AndAlso g.BorderStyle = BorderStyle.Fixed3D Then g.BorderStyle = BorderStyle.FixedSingle
            g.DefaultCellStyle.BackColor = InputBack
            g.DefaultCellStyle.ForeColor = InputText
            g.DefaultCellStyle.SelectionBackColor = Highlight
            g.DefaultCellStyle.SelectionForeColor = HighlightText
            ' Alternating rows use the same colour as normal rows, so there is no banding.
            g.AlternatingRowsDefaultCellStyle.BackColor = InputBack
            g.AlternatingRowsDefaultCellStyle.ForeColor = InputText
            g.ColumnHeadersDefaultCellStyle.BackColor = SurfaceAlt
            g.ColumnHeadersDefaultCellStyle.ForeColor = Text
            ' Header selection colours equal the normal ones, so selecting cells does not
            ' highlight column headers.
            g.ColumnHeadersDefaultCellStyle.SelectionBackColor = SurfaceAlt
            g.ColumnHeadersDefaultCellStyle.SelectionForeColor = Text
            g.RowHeadersDefaultCellStyle.BackColor = SurfaceAlt
            g.RowHeadersDefaultCellStyle.ForeColor = Text
            g.RowHeadersDefaultCellStyle.SelectionBackColor = Highlight
            g.RowHeadersDefaultCellStyle.SelectionForeColor = HighlightText
            If IsDark() Then ShellTheme(g, "DarkMode_Explorer")
        Catch ex As Exception
        End Try
    End Sub

    ' Turn the solid near-white background connected to the image edge
    ' into transparency (flood fill), un-whitening the pixels that blend
    ' with it so the drawn outline keeps its colour.
    Public Function WithoutWhiteSquare(img As Image) As Image
        ' The input is returned unchanged when it is not a Bitmap, is under 3 px in either
        ' direction, or any step throws. Otherwise a new bitmap is returned and the caller owns
        ' it; the input is not disposed.
        Try
            Dim bmp As Bitmap = TryCast(img, Bitmap)
            If bmp Is Nothing Then Return img
            Dim w As Integer = bmp.Width, h As Integer = bmp.Height
            If w < 3 OrElse h < 3 Then Return img
            Dim src(w - 1, h - 1) As Color
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    src(x, y) = bmp.GetPixel(x, y)
                Next
            Next
            Dim back As Boolean(,) = New Boolean(w - 1, h - 1) {}
            Dim q As New Queue(Of Integer)
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    ' Only paper-white pixels on the outer border seed the fill. White areas
                    ' enclosed by the drawing, such as the inside of a letter, stay opaque.
                    If x = 0 OrElse y = 0 OrElse x = w - 1 OrElse y = h - 1 Then
                        If IsPaperWhite(src(x, y)) Then
                            back(x, y) = True
                            q.Enqueue(y * w + x)
                        End If
                    End If
                Next
            Next
            Dim ddx As Integer() = {1, -1, 0, 0}, ddy As Integer() = {0, 0, 1, -1}
            While q.Count > 0
                Dim p As Integer = q.Dequeue()
                Dim cx As Integer = p Mod w, cy As Integer = p \ w
                For d As Integer = 0 To 3
                    Dim nx As Integer = cx + ddx(d), ny As Integer = cy + ddy(d)
                    If nx < 0 OrElse ny < 0 OrElse nx >= w OrElse ny >= h Then Continue For
                    ' The back flag is set before enqueueing, so each pixel is queued at most
                    ' once. The fill spreads through four neighbours only, not diagonals.
                    If back(nx, ny) OrElse Not IsPaperWhite(src(nx, ny)) Then Continue For
                    back(nx, ny) = True
                    q.Enqueue(ny * w + nx)
                Next
            End While
            ' A 32-bit ARGB target is needed to hold per-pixel transparency.
            Dim dst As New Bitmap(w, h, Imaging.PixelFormat.Format32bppArgb)
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim c As Color = src(x, y)
                    Dim bg As Boolean = back(x, y)
                    If Not bg Then
                        ' Pixels that touch the background on any of four sides count as blended
                        ' edge pixels. They are un-whitened rather than copied, which strips a
                        ' light fringe around the outline.
                        For d As Integer = 0 To 3
                            Dim nx As Integer = x + ddx(d), ny As Integer = y + ddy(d)
                            If nx >= 0 AndAlso ny >= 0 AndAlso nx < w AndAlso ny < h AndAlso
                               back(nx, ny) Then bg = True
                        Next
                    End If
                    If Not bg Then
                        dst.SetPixel(x, y, c)
                    Else
                        ' Alpha is the pixel's strongest departure from white. For (200,220,255)
                        ' it is 55/255, about 0.216. Over white, the colour it yields recomposites
                        ' to the same pixel.
                        Dim a As Double = Math.Max(255 - c.R, Math.Max(255 - c.G, 255 - c.B)) / 255.0
                        ' The threshold sits just above 1/255. Pure white, or white with one
                        ' channel at 254, becomes fully transparent, and UnWhite never divides by
                        ' zero.
                        If a <= 0.004 Then
                            dst.SetPixel(x, y, Color.Transparent)
                        Else
                            ' Continuing the example, UnWhite gives (0,93,255) at alpha 55. That
                            ' is 55/255 of it plus 200/255 of white, which is 200,220,255 again.
                            ' The source alpha scales the result, so part-transparent pixels stay
                            ' part-transparent.
                            dst.SetPixel(x, y, Color.FromArgb(CInt(a * c.A),
                                UnWhite(c.R, a), UnWhite(c.G, a), UnWhite(c.B, a)))
                        End If
                    End If
                Next
            Next
            Return dst
        Catch ex As Exception
            Return img
        End Try
    End Function

    Private Function IsPaperWhite(c As Color) As Boolean
        Dim mn As Integer = Math.Min(c.R, Math.Min(c.G, c.B))
        Dim mx As Integer = Math.Max(c.R, Math.Max(c.G, c.B))
        ' Near-white means every channel is at least 246 and they differ by at most 6.
        ' (250,248,246) qualifies; (255,255,240) does not.
        Return mn >= 246 AndAlso mx - mn <= 6
    End Function

    Private Function UnWhite(v As Byte, a As Double) As Integer
        ' The result is clamped to 0..255. Edge pixels lighter in some channel than their alpha
        ' implies would otherwise go out of range.
        Return CInt(Math.Max(0, Math.Min(255, Math.Round(255 - (255 - v) / a))))
    End Function

    ' Immersive dark title bar; silently ignored on pre-1809 builds.
    Public Sub DarkTitleBar(f As Form)
        If IsDark() Then WhenHandle(f, Sub()
                                           Try
                                               Dim flag As Integer = 1
                                               ' Attribute 20 is tried first. 19 is tried only when
                                               ' 20 returns a failing HRESULT. The 4 is the byte
                                               ' size of the Integer flag.
                                               If DwmSetWindowAttribute(f.Handle, DWMWA_USE_IMMERSIVE_DARK_MODE, flag, 4) <> 0 Then
                                                   DwmSetWindowAttribute(f.Handle, DWMWA_USE_IMMERSIVE_DARK_MODE_OLD, flag, 4)
                                               End If
                                           Catch ex As Exception
                                           End Try
                                       End Sub)
    End Sub

    ' Real dark combo box / grid popups through the classic themes.
    Private Sub ShellTheme(c As Control, theme As String)
        WhenHandle(c, Sub()
                          Try
                              SetWindowTheme(c.Handle, theme, Nothing)
                          Catch ex As Exception
                          End Try
                      End Sub)
    End Sub

    Private Sub WhenHandle(c As Control, work As Action)
        Try
            If c.IsHandleCreated Then
                work.Invoke()
            End If
            ' Subscribing as well as running now means the work is repeated whenever the handle is
            ' re-created. The handler is never removed, so each call adds another.
            AddHandler c.HandleCreated, Sub() work.Invoke()
        Catch ex As Exception
        End Try
    End Sub

    ' Win32 COLORREF (0x00BBGGRR) from a .NET color.
    Public Function ColorRef(c As Color) As Integer
        ' (0x12,0x34,0x56) becomes 0x563412: red sits in the low byte.
        Return c.R Or (CInt(c.G) << 8) Or (CInt(c.B) << 16)
    End Function

End Module

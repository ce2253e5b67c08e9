Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' EXPERIMENTAL screen color picker.
'''
''' Design: capture the whole virtual screen ONCE as a Bitmap,
''' freeze it as the background of a full-virtual-screen overlay Form,
''' and read the color from the FROZEN image under the cursor. There
''' is no live "coordinate on a moving window" mapping, so the picked
''' color always comes from the captured image at the cursor position.
''' </summary>
Public NotInheritable Class XLSScreenColorPicker

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Modal pick. Returns the picked color, or Nothing if cancelled
    ''' (Esc / right-click) or no screen data was available.
    ''' </summary>
    Public Shared Function Pick(owner As IWin32Window) As Color?

        Dim lShot As Bitmap = Nothing
        Try
            ' Let the calling form repaint itself on the screen BEFORE we
            ' capture the desktop, so stale content doesn't get baked
            ' into lShot.
            Application.DoEvents()
            Thread.Sleep(150)
            Application.DoEvents()

            ' Whole virtual desktop, every monitor at once.
            Dim lVS As Rectangle = SystemInformation.VirtualScreen
            ' An empty virtual screen yields no pick, since a zero-sized Bitmap cannot be made.
            If lVS.Width < 1 OrElse lVS.Height < 1 Then Return Nothing

            lShot = New Bitmap(lVS.Width, lVS.Height, PixelFormat.Format32bppArgb)
            Using x As Graphics = Graphics.FromImage(lShot)
                ' Captures the real desktop, NOT our window — so there is no
                ' ghost of the picker included in the result.
                x.CopyFromScreen(lVS.Left, lVS.Top, 0, 0, lVS.Size, CopyPixelOperation.SourceCopy)
            End Using

            ' Full virtual-screen-covering overlay Form, with its bounds at
            ' the virtual-screen origin, which may be negative when a
            ' monitor sits left of/above the primary.
            Using lOverlay As New PickerOverlay(lShot, lVS)
                If lOverlay.ShowDialog(owner) = DialogResult.OK Then
                    Return lOverlay.Picked
                End If
            End Using

        Catch ex As Exception
            ' EXPERIMENTAL path — swallow and report "no pick".
        Finally
            ' The overlay only borrows the bitmap; it is disposed here after the dialog has closed
            ' or failed.
            If lShot IsNot Nothing Then lShot.Dispose()
        End Try

        Return Nothing
    End Function


    ''' <summary>
    ''' The frozen-screen overlay Form.
    ''' </summary>
    Private Class PickerOverlay
        Inherits Form

        Private ReadOnly mShot As Bitmap
        Private ReadOnly mArea As Rectangle

        Private mSwatch As Rectangle = Rectangle.Empty
        Private mCurrent As Color = Color.Black
        Private mShownOnce As Boolean

        ''' <summary>
        ''' Meaningful only when ShowDialog returns OK.
        ''' </summary>
        Public Picked As Color

        Public Sub New(shot As Bitmap, area As Rectangle)
            mShot = shot
            mArea = area
            ' Keeps the form in raw pixels so client coordinates match the bitmap 1:1.
            AutoScaleMode = Windows.Forms.AutoScaleMode.None
            FormBorderStyle = Windows.Forms.FormBorderStyle.None
            StartPosition = Windows.Forms.FormStartPosition.Manual
            ShowInTaskbar = False
            TopMost = True
            Cursor = Cursors.Cross
            KeyPreview = True
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer, True)
            ' Cover the virtual screen: bounds at the virtual-screen origin
            ' BEFORE the Form is created; a negative origin (monitor left
            ' of/above the primary) is honoured.
            Bounds = area
        End Sub

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            ' Showing the Form may itself have moved/resized it. Force the
            ' Bounds back to the virtual-screen rect.
            Bounds = mArea
            Activate()
            mShownOnce = True
            ' Shows the swatch at once, before any mouse movement.
            UpdateCurrent(Windows.Forms.Cursor.Position)
        End Sub

        ''' <param name="p">Screen point.</param>
        Private Sub UpdateCurrent(p As Point)
            ' Converts the screen point to bitmap pixels. With the virtual screen starting at X
            ' -1920, a cursor at X -100 gives lX 1820.
            Dim lX As Integer = p.X - mArea.Left
            Dim lY As Integer = p.Y - mArea.Top
            If lX >= 0 AndAlso lY >= 0 AndAlso lX < mShot.Width AndAlso lY < mShot.Height Then
                mCurrent = mShot.GetPixel(lX, lY)
                Dim lNewSwatch As Rectangle = SwatchRect(New Point(lX, lY))
                ' Inflating by 2 also repaints the outline, which DrawRectangle draws one pixel
                ' past the rectangle's right and bottom edges.
                If mSwatch <> Rectangle.Empty Then Invalidate(Rectangle.Inflate(mSwatch, 2, 2))
                mSwatch = lNewSwatch
                Invalidate(Rectangle.Inflate(lNewSwatch, 2, 2))
            End If
        End Sub

        ''' <param name="p">Position in overlay-client (screen-local)
        ''' coordinates.</param>
        Private Function SwatchRect(p As Point) As Rectangle
            Dim lX As Integer = p.X + 24
            Dim lY As Integer = p.Y + 24
            ' Flips the 190x50 swatch to the other side of the cursor when it would run past the
            ' edge. With a width of 1920 and the cursor at 1800, 1824 + 190 > 1920, so lX = 1800 -
            ' 24 - 190 = 1586.
            If lX + 190 > mShot.Width Then lX = p.X - 24 - 190
            If lY + 50 > mShot.Height Then lY = p.Y - 24 - 50
            Return New Rectangle(lX, lY, 190, 50)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            ' The client origin is the virtual-screen origin, so the capture is drawn unscaled at
            ' 0,0.
            e.Graphics.DrawImageUnscaled(mShot, 0, 0)

            If mSwatch = Rectangle.Empty Then Return
            Dim r As Rectangle = mSwatch

            Using b As New SolidBrush(Color.FromArgb(242, 255, 255, 255))
                e.Graphics.FillRectangle(b, r)
            End Using
            e.Graphics.DrawRectangle(Pens.DimGray, r)

            Dim lsign As New Rectangle(r.X + 7, r.Y + 7, 36, 36)
            Using b As New SolidBrush(mCurrent)
                e.Graphics.FillRectangle(b, lsign)
            End Using
            e.Graphics.DrawRectangle(Pens.Black, lsign)

            Dim lTxt As String =
                $"R {mCurrent.R}   G {mCurrent.G}   B {mCurrent.B}" & vbCrLf &
                "click to pick, Esc to cancel"
            Using f As New Font("Segoe UI", 8.25!)
                e.Graphics.DrawString(lTxt, f, Brushes.Black, r.X + 50, r.Y + 9)
            End Using
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            UpdateCurrent(PointToScreen(e.Location))
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left Then
                ' Re-reads the pixel at the click point, so the pick is right even if no mouse
                ' move arrived after the last cursor motion.
                UpdateCurrent(PointToScreen(e.Location))
                Picked = mCurrent
                DialogResult = DialogResult.OK
            Else
                ' Any button other than the left one cancels.
                DialogResult = DialogResult.Cancel
            End If
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Escape Then DialogResult = DialogResult.Cancel
        End Sub

        Protected Overrides Sub OnDeactivate(e As EventArgs)
            MyBase.OnDeactivate(e)
            ' mShownOnce ignores deactivation before OnShown has run. DialogResult.None
            ' keeps a click's OK or Cancel from being overwritten when closing deactivates the
            ' form.
            If mShownOnce AndAlso Me.Visible AndAlso DialogResult = DialogResult.None Then
                DialogResult = DialogResult.Cancel
            End If
        End Sub

    End Class

End Class

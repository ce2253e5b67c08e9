' Puts a named resource image on a button, adjusting it and the hover colors when themed, and
' resizing it by a factor.
Imports System.Drawing

Partial Public Class FormXLSMainWindow
	Inherits System.Windows.Forms.Form

	Private Sub SetPictureIcon(b As System.Windows.Forms.Button, resourcename As String, scale As Double)
		Try
			Dim img As Image = TryCast(My.Resources.Resources.ResourceManager.GetObject(resourcename), Image)
			' A missing name or a non-image resource leaves the button unchanged.
			If img Is Nothing Then Return
			If XLSTheme.IsThemed() Then
				img = XLSTheme.WithoutWhiteSquare(img)
				Dim hoverColor As Color = XLSTheme.MapBack(Color.White, False)
				b.FlatAppearance.MouseOverBackColor = hoverColor
				b.FlatAppearance.MouseDownBackColor = hoverColor
			End If
			' Factors within 0.01 of 1 keep the image unscaled; for example, 1.5 turns a 32x32
			' image into a 48x48 bitmap.
			If Math.Abs(scale - 1.0) > 0.01 Then
				Dim newW As Integer = CInt(img.Width * scale)
				Dim newH As Integer = CInt(img.Height * scale)
				Dim bmp As New Bitmap(newW, newH)
				Using g As Graphics = Graphics.FromImage(bmp)
					g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
					g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
					g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
					g.DrawImage(img, 0, 0, newW, newH)
				End Using
				img = bmp
			End If
			' Clearing the text leaves the image as the button's only content, centered.
			b.Text = ""
			b.Image = img
			b.ImageAlign = ContentAlignment.MiddleCenter
		Catch ex As Exception

		End Try
	End Sub

End Class

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Forms
Imports BrasaFen
Imports BrasaFen.MPCGlobal
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCWizFns

Partial Public Class FormCustomConstructs
    Inherits System.Windows.Forms.Form

    Private Sub FRMCustomConstructs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GetCCMilestonesObject()

        MoveTheForm(Me)


        Dim bsh As Integer = BTNSymbol1.Height  'Height of the symbol picture box
        Dim bsw As Integer = BTNSymbol1.Width   'Width of the symbol picture box

        Dim bbh As Integer = BTNBar1.Height     'height of the bar picture box 
        Dim bbw As Integer = BTNBar1.Width      'width of the bar picture box 

        Getcustomsymbolandconnectorbitmapnames(bsh - 2)  'Make the bitmaps for the 1st symbol
        Gettaskformatbitmapnames()              'Make names for task format dialog

        Call Getcustomconstructsettings()          'Get extra user settings

        Call UpdateSymbolsAndBarsCustomConstruct()

        CBPercentCompleteField.Text = GetFullUpperCaseText(PercentCompleteField, "Percent Complete")

        'If you do a "Link Task Row" then don't allow load templates here
        If ProjectInterfaceType = "linktaskrowdialog" Or ProjectInterfaceType = "linktaskrow" Then
            BTNLoadTemplate.Hide()
        End If

        If ProjectInterfaceType = "refresh" Or ProjectInterfaceType = "psrefresh" Then
            BTNLoadTemplate.Hide()
        End If

        ' Set last, so VisibleChanged never redraws the previews before Load has read the settings
        ' and built the bitmap names.
        mLoaded = True

    End Sub  'Form Load

    Private Sub FormCustomConstructs_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Each later re-show redraws the previews from the current settings; the first show is
        ' already covered by Load.
        If Visible = True AndAlso mLoaded = True Then
            Call UpdateSymbolsAndBarsCustomConstruct()
        End If
    End Sub


    ''' <summary>
    ''' Loads a preview that no longer depends on the file. Images bigger than fit are shrunk
    ''' proportionally, smaller ones are never enlarged, and an empty fit keeps the native size. A
    ''' blank path, a missing file or any load failure gives Nothing.
    ''' </summary>
    Function ToolboxPicture(ByVal path As String, ByVal fit As Drawing.Size) As Drawing.Image

        Try

            'If file doesn't exist or path is too short, don't bother trying to load picture
            If Len(Trim(path)) < 1 _
            OrElse File.Exists(path) = False Then

                'If we don't have a picture, set it to nothing
                Return Nothing

            End If

            'image doesn't need the file to remain loaded, so using block
            Using fs = New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

                'Use block because if it isn't Disposed-over you're throwing garbage back to the heap
                Using img = Drawing.Image.FromStream(fs)

                    'If no size specified OR image is smaller than provided size
                    If fit.IsEmpty OrElse (img.Width <= fit.Width AndAlso img.Height <= fit.Height) Then

                        ' Image.FromStream needs its stream open for the image's whole life, so a
                        ' detached Bitmap copy is returned; it stays valid after the stream and
                        ' img are disposed below, and FileShare.ReadWrite lets other writers keep
                        ' the file open meanwhile.
                        Return New Drawing.Bitmap(img)

                    End If 'size check

                    'Otherwise, proceed w/ resizing the image
                    'shrink bitmap to fit available size (and constrain proportions)
                    Dim sizeScaled As Double = Math.Min(fit.Width / img.Width, fit.Height / img.Height)

                    ' Each side is kept at 1 pixel or more, because Bitmap throws on a zero size.
                    ' For example a 1000x10 image fitted into 50x50 scales by 0.05 to 50x0.5, CInt
                    ' rounds 0.5 to 0, and Math.Max raises it to 1.
                    Dim newWidth As Integer = Math.Max(1, CInt(img.Width * sizeScaled))
                    Dim newHeight As Integer = Math.Max(1, CInt(img.Height * sizeScaled))

                    Dim bmp = New Drawing.Bitmap(newWidth, newHeight)
                    Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)

                        ' Bicubic sampling keeps thin lines readable when a large symbol is shrunk
                        ' to button size.
                        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        g.DrawImage(img, 0, 0, newWidth, newHeight)

                    End Using

                    Return bmp

                End Using  'Reading the IMG

            End Using  'Reading the file

        Catch ex As Exception

            ' Unreadable, locked or non-image files end up like a missing file, so callers only
            ' have to handle Nothing.
            Return Nothing

        End Try

    End Function

    Private Function SymbolPicture(ByVal slot As Integer) As Drawing.Image

        Dim x1 As Integer = 0

        Try 'Try to see if the array is initialized

            ' An uninitialised array or an out-of-range slot throws here, which leaves x1 at 0 and
            ' gives no picture.
            x1 = CCSymShape(slot)

        Catch ex As Exception

        End Try

        ' Only shapes 1 to 64 have a bitmap name; 0 means the slot has no symbol.
        If x1 < 1 OrElse x1 > 64 Then
            Return Nothing  'No symbol, so no image
        End If

        ' The 2-pixel reduction keeps the picture inside the button border, the same margin used
        ' when the symbol bitmaps are built in Load.
        SymbolPicture = ToolboxPicture(SymbolBitmapNames(x1), New Size(BTNSymbol1.Width - 2, BTNSymbol1.Height - 2))

    End Function

    Private Function BarPicture(ByVal slot As Integer) As Drawing.Image

        Dim x1 As Integer = 0

        Try 'Try to see if the array is initialized

            x1 = CCBarType(slot)

        Catch ex As Exception

        End Try

        ' Only bar types 1 to 31 have a bitmap name; 0 means the slot has no bar.
        If x1 < 1 OrElse x1 > 31 Then
            Return Nothing  'No bar, so no image
        End If

        ' An empty Size turns off scaling, so bar bitmaps are shown at their native size.
        BarPicture = ToolboxPicture(ConnectorBitmapNames(x1), New Size())

    End Function


End Class

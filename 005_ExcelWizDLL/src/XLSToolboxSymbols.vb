Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Symbol numbers are 1-based everywhere outside this module, while both image lists are 0-based,
''' so list index si always holds symbol si + 1.
''' </summary>
Public Module XLSToolboxSymbols

    'A symbol combo can show the user a small symbol (an icon) for each item. This module
    '  owns the symbol data for that: the caption ("usage") of each of the 64 symbols and
    '  a copy of the bitmap that Milestones gives us for each, so that we can draw them
    '  in the drop-down list.

    Private mToolboxImages As List(Of Image)
    Private mToolboxUsage As List(Of String)

    'Connector (arrow) symbols don't get a caption at all -- only a picture -- so the
    '  picker lists just the bitmaps (32 of them).
    Private mConnectorImages As List(Of Image)    'index 0..31 -> connector symbol number 1..32

    Public Sub ToolboxSymbolLoadImages(ByVal height As Integer, ByVal objM As Object)

        'For each of the 64 symbols, ask Milestones for its caption and for a bitmap file,
        '  and keep a copy of that bitmap as an Image that we can draw.

        Dim tbimage As List(Of Image) = New List(Of Image)

        Dim tbtext As List(Of String) = New List(Of String)

        ' A height below 8 is replaced by 16 before it is passed on as the requested bitmap size.
        If height < 8 Then height = 16

        Dim I As Integer

        ' Exactly 64 entries are always added to each list, even when a call fails, so positions
        ' never shift.
        For I = 1 To 64

            Dim smpic As Image = Nothing

            'Fetch the symbol's caption (its usage)
            Dim smtext As String = ""
            Try
                If objM IsNot Nothing Then
                    ' objM is late-bound, so a missing member or failing call lands in the Catch
                    ' and gives a blank caption. The & "" turns a Nothing result into an empty
                    ' string.
                    smtext = Trim(CStr(objM.gettoolboxsymbolproperty(I, "usage")) & "")
                End If
            Catch ex As Exception
                smtext = ""
            End Try
            tbtext.Add(smtext)

            Try
                If objM IsNot Nothing Then

                    Dim fileName As String = Trim(CStr(objM.getsymbolbitmapex(I, height)) & "")

                    If Len(fileName) > 0 Then
                        If System.IO.File.Exists(fileName) Then
                            ' The bitmap is copied into a new Bitmap before the stream closes. An
                            ' Image from FromStream needs its stream open for its whole life; the
                            ' copy lets the file be released.
                            Using fs As New System.IO.FileStream(fileName, System.IO.FileMode.Open,
                            System.IO.FileAccess.Read)
                                Using tmp = Image.FromStream(fs)
                                    smpic = New Bitmap(tmp)
                                End Using
                            End Using
                        End If
                    End If
                End If
            Catch ex As Exception
                ' A failed or missing bitmap stays Nothing; the draw routine then shows no picture
                ' for that symbol.
                smpic = Nothing
            End Try

            tbimage.Add(smpic)

        Next I

        ' The new lists are installed before the old images are disposed, so the module fields
        ' never point at disposed images.
        Dim smimages As List(Of Image) = mToolboxImages

        mToolboxImages = tbimage
        mToolboxUsage = tbtext

        If smimages IsNot Nothing Then
            For Each ima As Image In smimages
                Try
                    If ima IsNot Nothing Then ima.Dispose()
                Catch ex As Exception
                End Try
            Next ima
        End If

    End Sub

    Public Sub ToolboxSymbolSetupCombo(ByVal cb As ComboBox, ByVal caption As String, ByVal selected As Integer)
        'Set up a symbol combo: pictures only when the caption is blank, otherwise the
        '  caption is the first item and the symbols follow it
        Try

            ' A blank or Nothing caption makes the combo picture-only.
            Dim pictureOnly As Boolean = (Len(caption) < 1)

            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.DrawMode = DrawMode.OwnerDrawFixed
            cb.ItemHeight = 26

            ' ToolboxSymbolChosen and ToolboxSymbolDrawItem read this Tag value to know whether
            ' item 0 is the caption.
            cb.Tag = If(pictureOnly, "pictureonly", "") 'flag for symbols only (no caption)

            cb.BeginUpdate()
            cb.Items.Clear()

            If Not pictureOnly Then cb.Items.Add(caption)

            For I As Integer = 1 To 64
                cb.Items.Add(I)
            Next I

            cb.EndUpdate()

            If pictureOnly Then
                ' Picture-only: index = symbol - 1, and an out-of-range symbol selects nothing.
                ' With a caption: index = symbol, and out of range selects the caption. For
                ' example, symbol 5 is index 4 or index 5.
                cb.SelectedIndex = If(selected >= 1 AndAlso selected <= 64, selected - 1, -1)
            Else
                cb.SelectedIndex = If(selected >= 1 AndAlso selected <= 64, selected, 0)
            End If

        Catch ex As Exception
            Call Logerrormessage("E1", "ToolboxSymbolSetupCombo")
        End Try
    End Sub

    Public Function ToolboxSymbolChosen(ByVal cb As ComboBox) As Integer
        'Get the symbol the user has selected in a symbol combo
        Try
            ' Returns 0 both when nothing is selected and when the caption item is selected.
            If cb.SelectedIndex < 0 Then
                Return 0
            ElseIf CStr(cb.Tag & "") = "pictureonly" Then
                Return cb.SelectedIndex + 1
            Else
                Return cb.SelectedIndex
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Sub ToolboxSymbolDrawItem(ByVal cb As ComboBox, ByVal e As DrawItemEventArgs)
        'Draw a symbol combo's item: the first one is the caption unless we draw just
        '  symbols; each symbol item shows the symbol's bitmap, scaled to fit the item
        '  and centred vertically, with its usage after it when there is a caption.
        Try

            e.DrawBackground()

            If e.Index < 0 Then Exit Sub

            Dim rc As Rectangle = e.Bounds
            Dim pictureOnly As Boolean = (CStr(cb.Tag & "") = "pictureonly")

            Using br As New SolidBrush(e.ForeColor)

                If e.Index = 0 AndAlso Not pictureOnly Then
                    e.Graphics.DrawString(CStr(cb.Items(0)), cb.Font, br,
                                          rc.Left + 4, rc.Top + (rc.Height - cb.Font.Height) \ 2)
                Else
                    ' When not pictureonly, item 0 is the caption.
                    Dim si As Integer = If(pictureOnly, e.Index, e.Index - 1)
                    Dim textX As Integer = rc.Left + 3 'the text goes after the picture, if there is one

                    If mToolboxImages IsNot Nothing AndAlso
                        si < mToolboxImages.Count AndAlso mToolboxImages(si) IsNot Nothing Then

                        Dim img As Image = mToolboxImages(si)
                        ' The picture is scaled down only, to the item height less 6, keeping its
                        ' aspect. With ItemHeight 26, h = 20, and a 32x32 bitmap draws at 20x20. A
                        ' 16x16 bitmap stays 16x16.
                        Dim h As Integer = rc.Height - 6
                        Dim w As Integer = img.Width

                        If img.Height > h Then
                            w = CInt(img.Width * h / img.Height)
                        Else
                            h = img.Height
                        End If
                        If pictureOnly Then
                            If w > rc.Width - 6 AndAlso (rc.Width - 6) > 0 Then
                                h = CInt(h * (rc.Width - 6) / w)
                                w = rc.Width - 6
                            End If
                        Else
                            ' With a caption, 32 pixels of width are kept free beside the picture.
                            ' When the picture is too wide, both sides shrink in proportion.
                            If w > rc.Width - 32 AndAlso rc.Width - 32 > 0 Then
                                h = CInt(h * (rc.Width - 32) / w)
                                w = rc.Width - 32
                            End If
                        End If

                        If w > 0 AndAlso h > 0 Then
                            e.Graphics.DrawImage(img, New Rectangle(rc.Left + 3, rc.Top + (rc.Height - h) \ 2, w, h))
                        End If
                        ' The text starts 20 pixels after the scaled width, even when the scaled
                        ' size was zero and nothing was drawn.
                        textX = rc.Left + 3 + w + 20
                    End If

                    Dim itxt As String = ""
                    If mToolboxUsage IsNot Nothing AndAlso si < mToolboxUsage.Count Then itxt = mToolboxUsage(si)
                    If Len(itxt) > 0 AndAlso Not pictureOnly Then
                        e.Graphics.DrawString("(" & itxt & ")", cb.Font, br, textX,
                                              rc.Top + (rc.Height - cb.Font.Height) \ 2)
                    End If

                End If

            End Using

            e.DrawFocusRectangle()

        Catch ex As Exception
        End Try
    End Sub

    'CONNECTORS
    '--------------------------------------------------------------------------------------------
    'A connector symbol has no caption -- only a picture -- and there are 32 of them.
    'We collect their bitmaps much as for the symbols, and delete each bitmap file once copied.

    Public Sub ToolboxConnectorLoadImages(ByVal height As Integer, ByVal ObjMilestones As Object)

        Dim tbimage As List(Of Image) = New List(Of Image)
        ' Same height rule as for symbols: below 8 becomes 16.
        If height < 8 Then height = 16

        For I As Integer = 1 To 32
            Dim csImage As Image = Nothing
            Try
                If ObjMilestones IsNot Nothing Then
                    Dim fileName As String = Trim(CStr(ObjMilestones.getconnectorbitmapex(I, height, 1)) & "")
                    If Len(fileName) > 0 AndAlso System.IO.File.Exists(fileName) Then
                        Using fs As New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                            Using tmp = Image.FromStream(fs)
                                csImage = New Bitmap(tmp)
                            End Using
                        End Using
                        Try
                            ' The file can be deleted because the image was copied and its stream
                            ' closed. A failed delete is ignored and the image is still kept.
                            System.IO.File.Delete(fileName)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Catch ex As Exception
                csImage = Nothing
            End Try
            tbimage.Add(csImage)
        Next I

        Dim old As List(Of Image) = mConnectorImages
        mConnectorImages = tbimage

        If old IsNot Nothing Then
            For Each ima As Image In old
                Try
                    If ima IsNot Nothing Then ima.Dispose()
                Catch ex As Exception
                End Try
            Next ima
        End If

    End Sub

    Public Sub ToolboxConnectorSetupCombo(ByVal cb As ComboBox, ByVal selected As Integer)
        'CONNECTORS: always pictures; items are the connector symbols 1..32, and the
        '  selected symbol (or the first one) is selected.
        Try
            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.DrawMode = DrawMode.OwnerDrawFixed
            cb.ItemHeight = 26
            cb.BeginUpdate()
            cb.Items.Clear()
            For I As Integer = 1 To 32
                cb.Items.Add(I)
            Next I
            cb.EndUpdate()
            ' Unlike symbol combos, an out-of-range number selects the first connector instead of
            ' nothing.
            cb.SelectedIndex = If(selected >= 1 AndAlso selected <= 32, selected - 1, 0)
        Catch ex As Exception
            Call Logerrormessage("E1", "ToolboxConnectorSetupCombo")
        End Try
    End Sub

    Public Function ToolboxConnectorChosen(ByVal cb As ComboBox) As Integer
        'CONNECTORS: returns the chosen symbol number (1..32, index + 1), or 1 if none is selected.
        Try
            ' With nothing selected, connector 1 is returned, so callers always get a number from
            ' 1 to 32.
            If cb.SelectedIndex < 0 Then Return 1
            Return cb.SelectedIndex + 1
        Catch ex As Exception
            Return 1
        End Try
    End Function

    Public Sub ToolboxConnectorDrawItem(ByVal cb As ComboBox, ByVal e As DrawItemEventArgs)
        'CONNECTORS DRAW ITEM: shows the symbol's bitmap (scaled to fit the item's picture area).
        Try
            e.DrawBackground()
            If e.Index < 0 Then Exit Sub
            Dim rc As Rectangle = e.Bounds
            If mConnectorImages IsNot Nothing AndAlso
                   e.Index < mConnectorImages.Count AndAlso mConnectorImages(e.Index) IsNot Nothing Then
                Dim img As Image = mConnectorImages(e.Index)
                Dim h As Integer = rc.Height - 6
                Dim w As Integer = img.Width
                If img.Height > h Then
                    w = CInt(img.Width * h / img.Height)
                Else
                    h = img.Height
                End If
                ' Picture scaling is the same as for picture-only symbols.
                If w > rc.Width - 6 AndAlso rc.Width - 6 > 0 Then
                    h = CInt(h * (rc.Width - 6) / w)
                    w = rc.Width - 6
                End If
                If w > 0 AndAlso h > 0 Then
                    e.Graphics.DrawImage(img, New Rectangle(rc.Left + 3, rc.Top + (rc.Height - h) \ 2, w, h))
                End If
            Else
                'If all else fails just print the number.
                Using br As New SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(CStr(e.Index + 1), cb.Font, br,
                                              rc.Left + 4, rc.Top + (rc.Height - cb.Font.Height) \ 2)
                End Using
            End If
            e.DrawFocusRectangle()
        Catch ex As Exception
        End Try
    End Sub

End Module

' Stand-in for the PowerPoint automation library (Microsoft.Office.Interop.PowerPoint) and Office's MsoTriState,
' which can't be had here. It holds only what part 008 (MPCPowerPoint.vb) calls. A presentation is a plain text
' file that lists its slides, one line each: "slide <n> | section <name> | picture <file> <left>,<top>,<width>,<height>
' | notes <text>". Presentations.Open reads such a file; every change writes it again. A new presentation is
' written to <temp folder>/PowerPoint/Presentation<n>.txt until it is saved under another name.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Core
    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
    End Enum
End Namespace

Namespace Microsoft.Office.Interop.PowerPoint
    Public Enum PpSlideLayout
        ppLayoutBlank = 12
    End Enum

    Public Enum PpWindowState
        ppWindowNormal = 1
        ppWindowMinimized = 2
        ppWindowMaximized = 3
    End Enum

    <ComVisible(True), ProgId("PowerPoint.Application")>
    Public Class Application
        Public ReadOnly Property Presentations As New Presentations(Me)
        Public Property Visible As Object = Microsoft.Office.Core.MsoTriState.msoFalse
        Public ReadOnly Property ProtectedViewWindows As New List(Of Object)
        Friend Front As Presentation

        Public ReadOnly Property ActivePresentation As Presentation
            Get
                If Front Is Nothing Then Throw New COMException("No presentation is open.")
                Return Front
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As DocumentWindow
            Get
                Return ActivePresentation.Windows(1)
            End Get
        End Property

        ''' <summary>
        ''' Does nothing in this stub, whereas PowerPoint's Activate brings its application window
        ''' to the front.
        ''' </summary>
        Public Sub Activate()
        End Sub
    End Class

    Public Class Presentations
        Implements IEnumerable
        Private ReadOnly App As Application
        Private ReadOnly Items As New List(Of Presentation)

        Friend Sub New(app As Application)
            Me.App = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Presentation
            Get
                Return Items(CInt(index) - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function

        ''' <summary>
        ''' WithWindow is ignored. PowerPoint keeps a new presentation in memory until it is saved,
        ''' but this stub writes it at once to the first unused numbered file in the temp folder.
        ''' </summary>
        Public Function Add(Optional WithWindow As Object = Nothing) As Presentation
            Dim folder As String = Path.Combine(Path.GetTempPath(), "PowerPoint")
            Directory.CreateDirectory(folder)
            Dim n As Integer = 1
            While File.Exists(Path.Combine(folder, "Presentation" & n & ".txt"))
                n += 1
            End While
            Return Opened(New Presentation(App, Path.Combine(folder, "Presentation" & n & ".txt")))
        End Function

        ''' <summary>
        ''' ReadOnly, Untitled and WithWindow are ignored. Opened then rewrites the file in the
        ''' stub's own format, which PowerPoint's Open never does to the file it reads.
        ''' </summary>
        Public Function Open(FileName As Object, Optional [ReadOnly] As Object = Nothing, Optional Untitled As Object = Nothing, Optional WithWindow As Object = Nothing) As Presentation
            Dim p As New Presentation(App, Path.GetFullPath(CStr(FileName)))
            p.Load()
            Return Opened(p)
        End Function

        Private Function Opened(p As Presentation) As Presentation
            Items.Add(p)
            App.Front = p
            p.Save()
            Return p
        End Function
    End Class

    Public Class Presentation
        Private ReadOnly App As Application
        Public ReadOnly Property FullName As String
        Public ReadOnly Property Slides As Slides
        Public ReadOnly Property PageSetup As New PageSetup
        Public ReadOnly Property SectionProperties As SectionProperties
        Public ReadOnly Property Windows As New List(Of DocumentWindow)

        Friend Sub New(app As Application, fullName As String)
            Me.App = app
            Me.FullName = fullName
            Slides = New Slides(Me)
            SectionProperties = New SectionProperties(Me)
            ' The Nothing at position 0 lets Windows(1) reach the window, as in PowerPoint's
            ' 1-based collection, but it makes Count one more than PowerPoint would report.
            Windows.Add(Nothing)
            Windows.Add(New DocumentWindow(Me))
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Path.GetFileName(FullName)
            End Get
        End Property

        ''' <summary>Writes the listing of the slides to the presentation's file.</summary>
        Public Sub Save()
            Dim lines As New List(Of String)
            For Each s As Slide In Slides.Items
                Dim line As String = "slide " & s.SlideIndex & " | section " & SectionProperties.Name(s.sectionIndex)
                For Each sh As Shape In s.Shapes.Items
                    line &= " | picture " & sh.FileName & " " & String.Join(",", {sh.Left, sh.Top, sh.Width, sh.Height}.Select(Function(v) v.ToString("0.#", CultureInfo.InvariantCulture)))
                Next
                Dim notes As String = s.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text
                If notes <> "" Then line &= " | notes " & Replace(notes, vbCrLf, " ")
                lines.Add(line)
            Next
            File.WriteAllLines(FullName, lines)
        End Sub

        Public Sub SaveAs(FileName As Object)
            _FullName = Path.GetFullPath(CStr(FileName))
            Save()
        End Sub

        Friend Sub Load()
            If Not File.Exists(FullName) Then Throw New COMException("PowerPoint can't open " & FullName)
            For Each line As String In File.ReadAllLines(FullName)
                Dim parts As String() = line.Split("|"c).Select(Function(x) x.Trim()).ToArray()
                If parts.Length = 0 OrElse Not parts(0).StartsWith("slide ") Then Continue For
                Dim s As Slide = Slides.Add(Slides.Count + 1, PpSlideLayout.ppLayoutBlank, False)
                For Each part As String In parts.Skip(1)
                    If part.StartsWith("section ") Then
                        Dim name As String = part.Substring(8)
                        If SectionProperties.Count = 0 OrElse SectionProperties.Name(SectionProperties.Count) <> name Then SectionProperties.AddBeforeSlide(s.SlideIndex, name, False)
                    ElseIf part.StartsWith("picture ") Then
                        Dim sp As Integer = part.LastIndexOf(" "c)
                        Dim b As Single() = part.Substring(sp + 1).Split(","c).Select(Function(v) Single.Parse(v, CultureInfo.InvariantCulture)).ToArray()
                        s.Shapes.AddPicture(part.Substring(8, sp - 8), 0, -1, b(0), b(1), b(2), b(3))
                    ElseIf part.StartsWith("notes ") Then
                        s.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text = part.Substring(6)
                    End If
                Next
            Next
        End Sub
    End Class

    Public Class PageSetup
        Public Property SlideWidth As Single = 960
        Public Property SlideHeight As Single = 540
    End Class

    Public Class DocumentWindow
        Private ReadOnly Pres As Presentation
        Public Property WindowState As Object = PpWindowState.ppWindowNormal
        Public ReadOnly Property View As New View
        Public ReadOnly Property Selection As New Selection

        Friend Sub New(p As Presentation)
            Pres = p
            View.Pres = p
        End Sub

        ''' <summary>
        ''' Does nothing in this stub, whereas PowerPoint's Activate makes this window the active
        ''' one.
        ''' </summary>
        Public Sub Activate()
        End Sub
    End Class

    Public Class View
        Friend Pres As Presentation
        Friend Current As Integer = 1

        Public Sub GotoSlide(Index As Object)
            Current = CInt(Index)
        End Sub

        Public ReadOnly Property Slide As Slide
            Get
                Return Pres.Slides(Current)
            End Get
        End Property
    End Class

    ''' <summary>The window's selection: no slides are selected in the stand-in.</summary>
    Public Class Selection
        Public ReadOnly Property SlideRange As SlideRange = Nothing
    End Class

    Public Class SlideRange
        Inherits Slides
        Public ReadOnly Property Shapes As New Shapes
        Friend Sub New(p As Presentation)
            MyBase.New(p)
        End Sub
    End Class

    Public Class Slides
        Implements IEnumerable
        Friend ReadOnly Pres As Presentation
        Friend ReadOnly Items As New List(Of Slide)

        Friend Sub New(p As Presentation)
            Pres = p
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Slide
            Get
                Return Items(CInt(index) - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function

        ''' <summary>Inserts a slide at Index; it belongs to the section of the slide before it.</summary>
        Public Function Add(Index As Integer, Layout As PpSlideLayout, Optional save As Boolean = True) As Slide
            ' Layout is ignored. PowerPoint gives a new slide the layout's placeholders, while
            ' here the slide starts with no shapes.
            Dim s As New Slide(Pres)
            If Index > 1 AndAlso Index - 1 <= Items.Count Then s.sectionIndex = Items(Index - 2).sectionIndex
            Items.Insert(Index - 1, s)
            If save Then Pres.Save()
            Return s
        End Function
    End Class

    Public Class Slide
        Private ReadOnly Pres As Presentation
        Public Property sectionIndex As Integer = 0
        Public ReadOnly Property Shapes As New Shapes
        Public ReadOnly Property NotesPage As New SlideRange(Nothing)

        Friend Sub New(p As Presentation)
            Pres = p
            Shapes.Pres = p
        End Sub

        Public ReadOnly Property SlideIndex As Integer
            Get
                Return Pres.Slides.Items.IndexOf(Me) + 1
            End Get
        End Property
    End Class

    Public Class Shapes
        Friend Pres As Presentation
        Friend ReadOnly Items As New List(Of Shape)
        Private ReadOnly Holders As New Dictionary(Of Integer, Shape)

        ''' <summary>
        ''' LinkToFile and SaveWithDocument are ignored, so the picture is kept only by its path,
        ''' whatever flags are passed.
        ''' </summary>
        Public Function AddPicture(FileName As String, LinkToFile As Microsoft.Office.Core.MsoTriState, SaveWithDocument As Microsoft.Office.Core.MsoTriState,
                                   Left As Single, Top As Single, Optional Width As Single = -1, Optional Height As Single = -1) As Shape
            Dim sh As New Shape With {.FileName = FileName.Replace("\"c, Path.DirectorySeparatorChar), .Left = Left, .Top = Top, .Pres = Pres}
            If Width < 0 OrElse Height < 0 Then
                ' The picture's own size, in points at 96 pixels an inch.
                ' A Windows path (backslashes) is read as the same path with slashes.
                Using img As Image = Image.FromFile(FileName.Replace("\"c, Path.DirectorySeparatorChar))
                    Width = img.Width * 0.75F : Height = img.Height * 0.75F
                End Using
            End If
            sh.Width = Width : sh.Height = Height
            Items.Add(sh)
            If Pres IsNot Nothing Then Pres.Save()
            Return sh
        End Function

        ''' <summary>The slide's text placeholders (on a notes page, 2 is the notes text).</summary>
        Public Function Placeholders(Index As Integer) As Shape
            ' Any index gives a shape here, created on first use. PowerPoint raises an error for
            ' an index past the slide's placeholders.
            If Not Holders.ContainsKey(Index) Then Holders(Index) = New Shape
            Return Holders(Index)
        End Function
    End Class

    Public Class Shape
        Friend Pres As Presentation
        Friend FileName As String = ""
        Private mLeft, mTop, mWidth, mHeight As Single
        Public Property LockAspectRatio As Object = Microsoft.Office.Core.MsoTriState.msoFalse
        Public ReadOnly Property TextFrame As New TextFrame

        Public Property Left As Single
            Get
                Return mLeft
            End Get
            Set(value As Single)
                mLeft = value : Changed()
            End Set
        End Property

        Public Property Top As Single
            Get
                Return mTop
            End Get
            Set(value As Single)
                mTop = value : Changed()
            End Set
        End Property

        ''' <summary>With the aspect ratio locked, setting the width or height scales the other with it.</summary>
        Public Property Width As Single
            Get
                Return mWidth
            End Get
            Set(value As Single)
                If Locked() AndAlso mWidth > 0 Then mHeight = mHeight * value / mWidth
                mWidth = value : Changed()
            End Set
        End Property

        Public Property Height As Single
            Get
                Return mHeight
            End Get
            Set(value As Single)
                If Locked() AndAlso mHeight > 0 Then mWidth = mWidth * value / mHeight
                mHeight = value : Changed()
            End Set
        End Property

        Private Function Locked() As Boolean
            Return CInt(LockAspectRatio) = Microsoft.Office.Core.MsoTriState.msoTrue
        End Function

        Private Sub Changed()
            If Pres IsNot Nothing Then Pres.Save()
        End Sub
    End Class

    Public Class TextFrame
        Public ReadOnly Property TextRange As New TextRange
    End Class

    Public Class TextRange
        Public Property Text As String = ""
    End Class

    Public Class SectionProperties
        Private ReadOnly Pres As Presentation
        Private ReadOnly Names As New List(Of String)

        Friend Sub New(p As Presentation)
            Pres = p
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Names.Count
            End Get
        End Property

        Public Function Name(sectionIndex As Integer) As String
            ' An index out of range gives an empty string here, where PowerPoint raises an error.
            If sectionIndex < 1 OrElse sectionIndex > Names.Count Then Return ""
            Return Names(sectionIndex - 1)
        End Function

        ''' <summary>Starts a section at a slide: that slide and the ones after it in the same section move to it.</summary>
        Public Function AddBeforeSlide(SlideIndex As Integer, sectionName As String, Optional save As Boolean = True) As Integer
            Dim slide As Slide = Pres.Slides(SlideIndex)
            Dim old As Integer = slide.sectionIndex
            Dim newIndex As Integer = old + 1
            For Each s As Slide In Pres.Slides.Items
                If s.sectionIndex > old Then s.sectionIndex += 1
            Next
            For Each s As Slide In Pres.Slides.Items.Skip(SlideIndex - 1)
                If s.sectionIndex = old Then s.sectionIndex = newIndex
            Next
            Names.Insert(newIndex - 1, sectionName)
            If save Then Pres.Save()
            Return newIndex
        End Function
    End Class
End Namespace

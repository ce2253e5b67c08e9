''' <summary>
''' Keeps five PowerPoint copy choices as Boolean flags, read from and written back to stored text
''' settings; FromRegistry and Save must use matching names and values.
''' </summary>
Public Class PowerPointCopyOptions
    Public InsertInCurrent As Boolean = False
    Public FillSlide As Boolean = False
    Public UsePng As Boolean = False
    Public AddNotes As Boolean = False
    Public AddSection As Boolean = False

    Public Shared Function FromRegistry() As PowerPointCopyOptions
        Dim copyOptions As New PowerPointCopyOptions
        Try
            ' Only a case-insensitive match to the non-default text sets a flag; anything else
            ' leaves it False.
            copyOptions.InsertInCurrent = (LCase(Getregistrysetting("PptDestination", "new")) = "current")
            copyOptions.FillSlide = (LCase(Getregistrysetting("PptFit", "fit")) = "fill")
            copyOptions.UsePng = (LCase(Getregistrysetting("PptFormat", "emf")) = "png")
            ' No LCase here, so only exactly "1" turns these on.
            copyOptions.AddNotes = (Getregistrysetting("PptNotes", "0") = "1")
            copyOptions.AddSection = (Getregistrysetting("PptSection", "0") = "1")
        Catch ex As Exception
        End Try
        Return copyOptions
    End Function

    ''' <summary>
    ''' Writes the same texts FromRegistry checks, so values round-trip.
    ''' </summary>
    Public Sub Save()
        Saveregistrysetting("PptDestination", If(InsertInCurrent, "current", "new"))
        Saveregistrysetting("PptFit", If(FillSlide, "fill", "fit"))
        Saveregistrysetting("PptFormat", If(UsePng, "png", "emf"))
        Saveregistrysetting("PptNotes", If(AddNotes, "1", "0"))
        Saveregistrysetting("PptSection", If(AddSection, "1", "0"))
    End Sub
End Class

Imports System.Windows.Forms

Partial Public Module MPCCardStyle

    ''' <summary>
    ''' Gives a wizard form the icon of the program it takes its schedule from: the icon of the
    ''' program's start form (FormStartupform), when it is open. Forms keep their own icon
    ''' otherwise.
    ''' </summary>
    Public Sub ApplySourceIcon(ByVal formname As Form)
        Try
            If formname Is Nothing Then Exit Sub
            For Each f As Form In Application.OpenForms
                If TypeOf f Is FormStartupform AndAlso f IsNot formname AndAlso f.Icon IsNot Nothing Then
                    formname.Icon = f.Icon
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

End Module

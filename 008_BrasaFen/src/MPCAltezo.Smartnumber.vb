' Formats a number as text rounded to two decimals, with a period as decimal separator.
Partial Public Module MPCAltezo

    Public Function Smartnumber(numberin As Double) As String
        Dim mystring As String = "0"
        Try
            ' Math.Round rounds halves to even, so 0.125 gives "0.12"; a failure returns "0".
            mystring = Replace((System.Math.Round(numberin, 2)), ",", ".")
        Catch ex As Exception

        End Try
        Return mystring
    End Function


End Module

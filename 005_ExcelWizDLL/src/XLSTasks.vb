' Sets the vertical layer of the last symbol on a task row through a late-bound milestones object,
' and converts an object to a double via its string form.
Option Strict Off
Option Explicit On

Imports System.Environment


Module XLSTasks

    Public Sub Setleveloflastsymbolonrow(ByVal MilestonesObject As Object, ByVal taskno As Integer, ByVal currentsymbollevel As Integer)
        ' Finds the defined symbol (being set) and modifies the vertical level according the 

        Dim index, targetlayer As Integer

        ' Positive levels take odd layers and negative levels even ones: 3 gives 5, and -3 gives
        ' 6. Values outside -5 to 5 leave targetlayer at 0.
        Select Case currentsymbollevel
            Case 0
                targetlayer = 0
            Case 1
                targetlayer = 1
            Case 2
                targetlayer = 3
            Case 3
                targetlayer = 5
            Case 4
                targetlayer = 7
            Case 5
                targetlayer = 9
            Case -1
                targetlayer = 2
            Case -2
                targetlayer = 4
            Case -3
                targetlayer = 6
            Case -4
                targetlayer = 8
            Case -5
                targetlayer = 10
        End Select
        Try
            With MilestonesObject
                ' Using the symbol count as the index changes the row's last symbol. Errors are
                ' silently ignored.
                index = .GetNumberOfSymbolsInLine(taskno)
                .setsymbolproperty(taskno, index, "Verticallevel", targetlayer)
            End With
        Catch ex As Exception
        End Try
    End Sub
    Public Function Smartobjecttostringtodouble2(ByVal inval As Object) As Double
        Smartobjecttostringtodouble2 = Smartstringtodouble(CStr(inval))
    End Function
End Module

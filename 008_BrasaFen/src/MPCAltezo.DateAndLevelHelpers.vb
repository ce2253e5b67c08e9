' Helpers for an MS Project-based chart: they read a project's date range in start-to-finish
' order, widen shared earliest and latest bounds for the whole chart and the current page, and
' turn a signed symbol level into a vertical slot.
Imports Microsoft.Office.Interop

Partial Public Module MPCAltezo
    Public Sub Checkforbaddates(ObjProject As MSProject.Project, ByRef StartDate As Date, ByRef FinishDate As Date)

        ' With no project, both ByRef dates are left as the caller passed them.
        If ObjProject IsNot Nothing Then
            FinishDate = ObjProject.ProjectFinish
            StartDate = ObjProject.ProjectStart
            ' A finish before the start is swapped, so callers always get an ordered range.
            If DateDiff("d", StartDate, FinishDate) < 0 Then
                Dim d As Date
                d = FinishDate
                FinishDate = StartDate
                StartDate = d
            End If
        End If

    End Sub

    Public Sub CheckEarlyLateDates(datein As Date)
        Dim iy1 As Short
        FNname = "CheckEarlyLateDates"
        Try
            ' A positive day difference means the stored bound is later than datein. For example,
            ' datein 1 March against earliestday 5 March gives 4, so earliestday becomes 1 March.
            ' The latest bounds use negative differences the same way.
            iy1 = SmarterC1INT(DateDiff("d", datein, earliestday))
            If iy1 > 0 Then
                earliestday = datein
            End If
            iy1 = SmarterC1INT(DateDiff("d", datein, pageearliestday))
            If iy1 > 0 Then
                pageearliestday = datein
            End If
            iy1 = SmarterC1INT(DateDiff("d", datein, pagelatestday))
            If iy1 < 0 Then
                pagelatestday = datein
            End If
            iy1 = SmarterC1INT(DateDiff("d", datein, latestday))
            If iy1 < 0 Then
                latestday = datein
            End If
        Catch ex As Exception
            Logerrormessage("E1", "CheckEarlyLateDates")
        End Try
    End Sub
    Public Sub Setleveloflastsymbolonrow(MilestonesObject As Object, taskno As Integer, currentsymbollevel As Integer)
        Dim symbolcount As Integer
        Dim verticallevel As Integer
        ' Level n from 1 to 5 maps to odd slot 2n−1, and level −n maps to even slot 2n. Levels
        ' outside ±5 keep slot 0.
        Select Case currentsymbollevel
            Case 0
                verticallevel = 0
            Case 1
                verticallevel = 1
            Case 2
                verticallevel = 3
            Case 3
                verticallevel = 5
            Case 4
                verticallevel = 7
            Case 5
                verticallevel = 9
            Case -1
                verticallevel = 2
            Case -2
                verticallevel = 4
            Case -3
                verticallevel = 6
            Case -4
                verticallevel = 8
            Case -5
                verticallevel = 10
        End Select



        Try
            With MilestonesObject
                ' The symbol count is used as the index of the row's last symbol. Late-bound
                ' failures are swallowed.
                symbolcount = .GetNumberOfSymbolsInLine(taskno)
                .setsymbolproperty(taskno, symbolcount, "Verticallevel", verticallevel)

            End With
        Catch ex As Exception

        End Try
    End Sub

    Public Function Smartobjecttostringtodouble2(inval As Object) As Double
        Smartobjecttostringtodouble2 = Smartstringtodouble(inval)
    End Function

End Module

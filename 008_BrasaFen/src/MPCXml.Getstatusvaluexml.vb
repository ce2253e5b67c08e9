' Rates one task's schedule status by comparing its percent complete with the share of its
' start-to-finish span already elapsed. Task values come from the indexed xml accessors and
' today's date from the passed object; outcomes are checked in a fixed order.
Imports System.Xml.Serialization
Imports System.Reflection


Public Module MPCXml

    Function Getstatusvaluexml(ntask As Integer, ObjMilestones As Object) As String
        ' Default result, which is also returned when an exception is caught and logged below.
        Getstatusvaluexml = "On Schedule"
        Try
            Dim percentcomplete As Double
            Dim xStartDate As Date
            Dim xFinishDate As Date
            Dim xNow As Date
            Dim TaskName As String
            percentcomplete = CStr(xmlPercentComplete(ntask))
            xStartDate = CStr(xmlStartDate(ntask))
            xFinishDate = CStr(xmlFinishDate(ntask))
            xNow = CStr(ObjMilestones.GetCurrentDate)
            TaskName = xmlTaskName(ntask)
            ' Completion is checked first, so a finished task reports complete whatever its dates.
            If percentcomplete = 100 Then
                Getstatusvaluexml = "complete"
            ElseIf DateDiff("d", xStartDate, xNow) < 0 Then
                Getstatusvaluexml = "future"
            ElseIf DateDiff("d", xNow, xFinishDate) < 0.0 Then
                Getstatusvaluexml = "late"
            Else 'set percentage late
                Dim Budgetpercent As Double
                Dim calcTimeToDate As Double
                Dim calcTimeTotal As Double
                ' Both spans are whole days: with 5 days elapsed of 10, Budgetpercent is 50.
                calcTimeToDate = DateDiff("d", xStartDate, xNow)
                calcTimeTotal = DateDiff("d", xStartDate, xFinishDate)
                ' A zero or negative span would divide badly, so such tasks report unknown.
                If calcTimeTotal > 0 Then
                    Budgetpercent = (calcTimeToDate / calcTimeTotal) * 100
                Else
                    Getstatusvaluexml = "unknown"
                    Exit Function
                End If
                ' A tie counts as late: 50 percent complete against a budget of 50 gives late.
                If Budgetpercent < percentcomplete Then
                    Getstatusvaluexml = "on schedule"
                Else
                    Getstatusvaluexml = "late"
                End If
            End If
        Catch ex As Exception
            MPCWizFns.Logerrormessage("Exception: " + ex.Message, "MPCXml")
        End Try
    End Function

End Module

' Reads task fields from the loaded XML project: one helper turns percentage text into a number,
' and a search reports whether any non-summary task's coded field matches a given code.
Imports System.Globalization

Partial Public Module MPCCodedSummaryXML

    Private Function XmlPercentValue(ByVal row As Integer, ByVal field As String, ByVal ObjMilestones As Object) As Double

        Dim invariantValue As Double
        ' Missing values become "" and the percent sign is removed, so " 45% " parses as 45.
        Dim value As String = Replace(Trim(If(MPCXml.GetTaskValuexml(row, field, ObjMilestones), "")), "%", "")
        If Double.TryParse(value, NumberStyles.Any, CultureInfo.CurrentCulture, invariantValue) Then
            XmlPercentValue = invariantValue
        Else
            ' Text that fails to parse under the current culture gives 0.
            XmlPercentValue = 0
        End If

    End Function

    Private Function IsP6SummaryRow(ByVal row As Integer) As Boolean

        ' Summary rows are recognised only in P6 files, by having no activity.
        IsP6SummaryRow = MPCMain.bIsFileP6XML AndAlso (MPCXml.P6RowActivity(row) Is Nothing)

    End Function

    Private Function FindCodedFieldXML(ByVal field As String, ByVal stringIN As String, ByVal ObjMilestones As Object) As Integer

        Dim stringINk As String
        Dim stringSecurityCode As String

        For c As Integer = 1 To MPCXml.XMLnumberoftasks

            If IsP6SummaryRow(c) Then
                Continue For
            End If

            stringSecurityCode = MPCCodedFunctions.CodeKey(MPCXml.GetTaskValuexml(c, field, ObjMilestones))

            stringINk = MPCCodedFunctions.CodeKey(stringIN)

            ' An empty search key never matches.
            If Len(stringINk) > 0 Then

                ' Prefix match: search key "AB" matches task key "ABC" as well as "AB".
                If stringSecurityCode = stringINk OrElse Left(stringSecurityCode, Len(stringINk)) = stringINk Then

                    ' Stops at the first match; 0 means none.
                    Return 1

                End If
            End If
        Next

        Return 0

    End Function

End Module

' Sets the chart's start and end dates on a milestones object from the project start and finish
' dates, widened by ten days on each side. A custom template import with range reset off, or a
' coded template in custom use, keeps its existing range.
Partial Public Module MPCMainXml

    Public XmlBuildResult As XmlBuildOutcome = XmlBuildOutcome.None


    Sub SetTheStartAndEndDates(ByVal ObjMilestones As Object)
        FNname = "SetTheStartAndEndDates"
        ' Either skip case leaves both the object's dates and earliestday/latestday untouched.
        If WhichMain = "customtemplate" AndAlso iResetDateRangeCustomImport = 0 Then
            'do not change the settings
        ElseIf (ptemplatename = "codedsymbolsandbars" Or ptemplatename = "codedoutlined" Or ptemplatename = "codedsymbolsandbars2") AndAlso IusingCustomCodedTemplate = 1 Then
            'do not change the settings
        Else

            Logthis("1", "SetTheStartAndEndDates", ObjMilestones)

            FNname = "SetTheStartAndEndDates"
            errortext = "start: " & FormatTheDateStringShort(ObjMilestones, ProjectStartDate) & " finish: " & FormatTheDateStringShort(ObjMilestones, ProjectFinishDate)

            With ObjMilestones
                'this code populates earliest and latest days, with the user selected (Or def) project SF and FF
                Call GetDateFormat(ObjMilestones)
                Call Checkforbaddates(Nothing, ProjectStartDate, ProjectFinishDate)

                Try

                    Dim e2startday, e2endday As String
                    Dim e3startday, e3endday As String

                    ' DateAdd results are held as strings. For example, a finish of 1 March
                    ' becomes 11 March and a start of 1 March becomes 19 February.
                    e2endday = DateAdd("d", 10, ProjectFinishDate)
                    e2startday = DateAdd("d", -10, ProjectStartDate)

                    e3startday = FormatTheDateString2(ObjMilestones, e2startday)
                    e3endday = FormatTheDateString2(ObjMilestones, e2endday)

                    .setstartandenddates(e3startday, e3endday)

                    ' These match the values just applied to the object.
                    earliestday = e3startday
                    latestday = e3endday


                Catch ex As Exception
                    ' If an earlier step throws, earliestday and latestday keep their previous
                    ' values.
                    Dodebugmessage("setting dates 2b.  Skipping.", "SetTheStartAndEndDates", ObjMilestones)
                End Try
            End With


            errortext = "finish"
            errortext = "finish"
        End If
    End Sub


End Module

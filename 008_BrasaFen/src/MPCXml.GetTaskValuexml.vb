' Returns one named field of one schedule row as text, for a caller that asks for fields by name.
' When the loaded file is P6 XML, the row is looked up in the P6 row tables and the work goes to
' the MPCP6Xml helpers. Otherwise the field name is normalised and lower-cased, and a Select Case
' routes it to an xml* accessor for that row. Some fields are computed here from two accessors or
' by trimming text. Any failure gives an empty string, so callers never get an exception from this
' function.
Imports System.Xml
Imports System.Activator
Imports System.Reflection
Imports System.Xml.XPath

Partial Public Module MPCXml
#Region "Get XML Data"
    ''' <summary>
    ''' whichrow indexes both the P6 row tables and the xml* accessors. whichvaluestr is the field
    ''' name, matched without regard to case on the non-P6 path. ObjMilestones is used only by the
    ''' "status" field. An unknown name falls through the Select Case and returns "".
    ''' </summary>
    Public Function GetTaskValuexml(ByVal whichrow As Integer, ByVal whichvaluestr As String, ByVal ObjMilestones As Object) As String
        ' Start from an empty result so that every early Exit and every unmatched name returns ""
        ' rather than Nothing.
        GetTaskValuexml = ""
        Dim row As Integer = whichrow
        If bIsFileP6XML = True Then
            Try
                ' A P6 row with no activity but with a WBS entry is a WBS heading row, so it is
                ' answered from the WBS data. A row with neither goes on to GetP6TaskValue with
                ' Nothing.
                If P6RowActivity(whichrow) Is Nothing AndAlso P6RowWbs(whichrow) IsNot Nothing Then
                    GetTaskValuexml = MPCP6Xml.GetP6WbsValue(P6RowWbs(whichrow), whichvaluestr)
                    Exit Function
                End If
                ' The P6 path gets the field name exactly as passed, without FixedUpText or LCase,
                ' so any matching of names is left to MPCP6Xml.
                GetTaskValuexml = MPCP6Xml.GetP6TaskValue(MPCP6Xml.P6Data, P6RowActivity(whichrow), whichvaluestr)
                Exit Function

            Catch ex As Exception
                ' Any P6 lookup error, including a row index outside the P6 tables, gives ""
                ' without logging. Errors on the non-P6 path are logged.
                GetTaskValuexml = ""
                Exit Function
            End Try
        End If
        ' Normalise the name before lower-casing so that the Case labels below, which are all
        ' lower case, can match names given in mixed case.
        whichvaluestr = MPCWizFns.FixedUpText(whichvaluestr)
        ' The result is reset again because only the non-P6 path reaches this point.
        GetTaskValuexml = ""
        Try
            Dim acost As Double
            Dim bcost As Double

            ' The lower-cased name is what the Case labels compare against, so "ActualCost" and
            ' "ACTUALCOST" both select the actualcost accessor.
            whichvaluestr = LCase(whichvaluestr)
            Select Case whichvaluestr

                Case "acwp" : GetTaskValuexml = xmlACWP(row)
                Case "actualduration" : GetTaskValuexml = xmlActualDuration(row)
                Case "actualcost" : GetTaskValuexml = xmlActualCost(row)
                Case "actualfinish" : GetTaskValuexml = xmlActualFinishDate(row)
                Case "actualstart" : GetTaskValuexml = xmlActualStartDate(row)
                Case "baselinecost" : GetTaskValuexml = xmlBaselineCost(row)
                Case "baselinestart" : GetTaskValuexml = xmlBaselineStartDate(row)
                Case "baselinestarthour" : GetTaskValuexml = xmlBaselineStartHour(row)
                Case "baselinestartminute" : GetTaskValuexml = xmlBaselineStartMinute(row)
                Case "baselinefinish" : GetTaskValuexml = xmlBaselineFinishDate(row)
                Case "baselinefinishhour" : GetTaskValuexml = xmlBaselineFinishHour(row)
                Case "baselinefinishminute" : GetTaskValuexml = xmlBaselineFinishMinute(row)
                Case "baselinework" : GetTaskValuexml = xmlBaselineWork(row)
                Case "bcwp" : GetTaskValuexml = xmlBCWP(row)
                Case "bcws" : GetTaskValuexml = xmlBCWS(row)
                Case "cost" : GetTaskValuexml = xmlCost(row)
                Case "cv" : GetTaskValuexml = xmlCV(row)
                ' Cost variance is computed here as cost minus baseline cost in Doubles, then
                ' turned into text, e.g. cost 1500 and baseline 1200 give "300". This is separate
                ' from the "cv" field above, which reads its own accessor.
                Case "costvariance" : acost = xmlCost(row) : bcost = xmlBaselineCost(row) : GetTaskValuexml = acost - bcost

                ' Duration gets a " d" unit suffix, e.g. 5 becomes "5 d". Remaining duration and
                ' work variance below get no suffix.
                Case "duration" : GetTaskValuexml = xmlDuration(row) & " d"
                Case "earlyfinish" : GetTaskValuexml = xmlEarlyFinishDate(row)
                Case "earlystart" : GetTaskValuexml = xmlEarlyStartDate(row)
                Case "finish" : GetTaskValuexml = xmlFinishDate(row)
                Case "finishhour" : GetTaskValuexml = xmlFinishHour(row)
                Case "finishminute" : GetTaskValuexml = xmlFinishMinute(row)
                Case "finishvariance" : GetTaskValuexml = xmlFinishVariance(row)

                ' Flag1 to flag20 all go to one accessor, with the number taken from the name as
                ' its index.
                Case "flag1" : GetTaskValuexml = xmlFlag(row, 1)
                Case "flag2" : GetTaskValuexml = xmlFlag(row, 2)
                Case "flag3" : GetTaskValuexml = xmlFlag(row, 3)
                Case "flag4" : GetTaskValuexml = xmlFlag(row, 4)
                Case "flag5" : GetTaskValuexml = xmlFlag(row, 5)
                Case "flag6" : GetTaskValuexml = xmlFlag(row, 6)
                Case "flag7" : GetTaskValuexml = xmlFlag(row, 7)
                Case "flag8" : GetTaskValuexml = xmlFlag(row, 8)
                Case "flag9" : GetTaskValuexml = xmlFlag(row, 9)
                Case "flag10" : GetTaskValuexml = xmlFlag(row, 10)
                Case "flag11" : GetTaskValuexml = xmlFlag(row, 11)
                Case "flag12" : GetTaskValuexml = xmlFlag(row, 12)
                Case "flag13" : GetTaskValuexml = xmlFlag(row, 13)
                Case "flag14" : GetTaskValuexml = xmlFlag(row, 14)
                Case "flag15" : GetTaskValuexml = xmlFlag(row, 15)
                Case "flag16" : GetTaskValuexml = xmlFlag(row, 16)
                Case "flag17" : GetTaskValuexml = xmlFlag(row, 17)
                Case "flag18" : GetTaskValuexml = xmlFlag(row, 18)
                Case "flag19" : GetTaskValuexml = xmlFlag(row, 19)
                Case "flag20" : GetTaskValuexml = xmlFlag(row, 20)

                ' Several fields have two accepted spellings, such as iscritical/critical,
                ' totalslack/total slack, summary, milestone, %complete and uid. Each pair calls
                ' the same accessor.
                Case "iscritical" : GetTaskValuexml = xmlISCritical(row)
                Case "critical" : GetTaskValuexml = xmlISCritical(row)  ' added in 4.41

                Case "totalslack" : GetTaskValuexml = XmlTotalSlackDays(row)
                Case "total slack" : GetTaskValuexml = XmlTotalSlackDays(row)

                Case "issummary" : GetTaskValuexml = xmlISsummary(row)
                Case "summary" : GetTaskValuexml = xmlISsummary(row)

                Case "ismilestone" : GetTaskValuexml = xmlISMilestone(row)
                Case "milestone" : GetTaskValuexml = xmlISMilestone(row)

                Case "latefinish" : GetTaskValuexml = xmlLateFinishDate(row)
                Case "latestart" : GetTaskValuexml = xmlLateStartDate(row)
                Case "name" : GetTaskValuexml = xmlTaskName(row)

                ' Number1 to number20 share one accessor, indexed by the suffix.
                Case "number1" : GetTaskValuexml = xmlNumber(row, 1)
                Case "number2" : GetTaskValuexml = xmlNumber(row, 2)
                Case "number3" : GetTaskValuexml = xmlNumber(row, 3)
                Case "number4" : GetTaskValuexml = xmlNumber(row, 4)
                Case "number5" : GetTaskValuexml = xmlNumber(row, 5)
                Case "number6" : GetTaskValuexml = xmlNumber(row, 6)
                Case "number7" : GetTaskValuexml = xmlNumber(row, 7)
                Case "number8" : GetTaskValuexml = xmlNumber(row, 8)
                Case "number9" : GetTaskValuexml = xmlNumber(row, 9)
                Case "number10" : GetTaskValuexml = xmlNumber(row, 10)
                Case "number11" : GetTaskValuexml = xmlNumber(row, 11)
                Case "number12" : GetTaskValuexml = xmlNumber(row, 12)
                Case "number13" : GetTaskValuexml = xmlNumber(row, 13)
                Case "number14" : GetTaskValuexml = xmlNumber(row, 14)
                Case "number15" : GetTaskValuexml = xmlNumber(row, 15)
                Case "number16" : GetTaskValuexml = xmlNumber(row, 16)
                Case "number17" : GetTaskValuexml = xmlNumber(row, 17)
                Case "number18" : GetTaskValuexml = xmlNumber(row, 18)
                Case "number19" : GetTaskValuexml = xmlNumber(row, 19)
                Case "number20" : GetTaskValuexml = xmlNumber(row, 20)

                Case "outlinelevel" : GetTaskValuexml = xmlOutlineLevel(row)

                Case "percentcomplete" : GetTaskValuexml = xmlPercentComplete(row)
                Case "%complete" : GetTaskValuexml = xmlPercentComplete(row)

                Case "percentworkcomplete" : GetTaskValuexml = xmlPercentWorkComplete(row)

                Case "predecessorlinkuid" : GetTaskValuexml = xmlPredecessorUniqueID(row) ' changed to xmlpredecessoruniqueid in 4.70
                Case "predecessorlinktype" : GetTaskValuexml = xmlPredecessorLinkType(row) ' changed to xmlpredecessorlinktype in 4.70 01 dec 06

                ' Remaining duration is duration minus actual duration, e.g. 10 and 4 give "6".
                ' Unlike "duration", it has no " d" suffix.
                Case "remainingduration" : GetTaskValuexml = xmlDuration(row) - xmlActualDuration(row)
                Case "resourceinitials" : GetTaskValuexml = xmlResourceInitials(row)
                Case "resourcenames" : GetTaskValuexml = xmlResourceNames(row)
                Case "spi"
                    ' BCWS is held in a Double, so the division below is floating point. A zero
                    ' BCWS gives an infinity or NaN text result instead of reaching the Catch.
                    bcost = xmlBCWS(row)
                    ' SPI is BCWP divided by BCWS, e.g. 80 over 100 gives "0.8", converted to text
                    ' only at assignment.
                    GetTaskValuexml = xmlBCWP(row) / bcost '  4.948 no longer format string as data
                Case "start" : GetTaskValuexml = xmlStartDate(row)
                Case "starthour" : GetTaskValuexml = xmlstarthour(row)
                Case "startminute" : GetTaskValuexml = xmlstartminute(row)
                ' Status is the only field that needs the milestone object; it is passed on
                ' unchanged.
                Case "status" : GetTaskValuexml = Getstatusvaluexml(row, ObjMilestones)
                Case "sv" : GetTaskValuexml = xmlSV(row)

                ' Text1 to text30 share one accessor, indexed by the suffix.
                Case "text1" : GetTaskValuexml = xmlText(row, 1)
                Case "text2" : GetTaskValuexml = xmlText(row, 2)
                Case "text3" : GetTaskValuexml = xmlText(row, 3)
                Case "text4" : GetTaskValuexml = xmlText(row, 4)
                Case "text5" : GetTaskValuexml = xmlText(row, 5)
                Case "text6" : GetTaskValuexml = xmlText(row, 6)
                Case "text7" : GetTaskValuexml = xmlText(row, 7)
                Case "text8" : GetTaskValuexml = xmlText(row, 8)
                Case "text9" : GetTaskValuexml = xmlText(row, 9)
                Case "text10" : GetTaskValuexml = xmlText(row, 10)
                Case "text11" : GetTaskValuexml = xmlText(row, 11)
                Case "text12" : GetTaskValuexml = xmlText(row, 12)
                Case "text13" : GetTaskValuexml = xmlText(row, 13)
                Case "text14" : GetTaskValuexml = xmlText(row, 14)
                Case "text15" : GetTaskValuexml = xmlText(row, 15)
                Case "text16" : GetTaskValuexml = xmlText(row, 16)
                Case "text17" : GetTaskValuexml = xmlText(row, 17)
                Case "text18" : GetTaskValuexml = xmlText(row, 18)
                Case "text19" : GetTaskValuexml = xmlText(row, 19)
                Case "text20" : GetTaskValuexml = xmlText(row, 20)
                Case "text21" : GetTaskValuexml = xmlText(row, 21)
                Case "text22" : GetTaskValuexml = xmlText(row, 22)
                Case "text23" : GetTaskValuexml = xmlText(row, 23)
                Case "text24" : GetTaskValuexml = xmlText(row, 24)
                Case "text25" : GetTaskValuexml = xmlText(row, 25)
                Case "text26" : GetTaskValuexml = xmlText(row, 26)
                Case "text27" : GetTaskValuexml = xmlText(row, 27)
                Case "text28" : GetTaskValuexml = xmlText(row, 28)
                Case "text29" : GetTaskValuexml = xmlText(row, 29)
                Case "text30" : GetTaskValuexml = xmlText(row, 30)
                Case "uniqueid" : GetTaskValuexml = xmlUniqueID(row)
                Case "uid" : GetTaskValuexml = xmlUniqueID(row)
                Case "wbs" : GetTaskValuexml = xmlWBS(row)
                Case "wbstoplevel", "wbs top level"
                    ' Appending "" turns a Nothing WBS into an empty string, so InStr and Left
                    ' below work on text.
                    Dim FString As String = xmlWBS(row) & ""
                    ' The top level is the text before the first dot, e.g. "3.2.1" gives "3". A
                    ' WBS with no dot is returned whole, trimmed.
                    If InStr(FString, ".") > 0 Then
                        FString = Left(FString, InStr(FString, ".") - 1)
                    End If
                    GetTaskValuexml = Trim(FString)

                ' Work uses the same " d" suffix as duration.
                Case "work" : GetTaskValuexml = xmlWork(row) & " d"
                Case "workvariance" : GetTaskValuexml = xmlWorkVariance(row)
            End Select

        Catch ex As Exception
            ' On the non-P6 path an error is logged under code "E1", and the function returns
            ' whatever result was set before the failure, normally "".
            Logerrormessage("E1", "GetTaskValuexml")
        End Try
    End Function
#End Region
End Module

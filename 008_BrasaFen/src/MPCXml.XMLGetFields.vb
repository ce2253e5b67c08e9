' Copies one task's fields from a late-bound milestones object, read from a Microsoft Project XML
' file, into per-task arrays. The task number given to the reader is one higher than the array
' slot it fills. Each raw value is turned into a number, integer or date string by helper
' functions before it is stored. The reads fall into two Try blocks, each logging its own code, so
' a failure in the first group does not stop the second.
Partial Public Module MPCXml

#Region "Process XML data"
    'Gets Microsoft project fields from xml doc. Usually from the database that has been opened here.
    Public Sub XMLGetFields(ntask As Integer, ObjMilestones As Object) 'Gets fields from the Microsoft Project XML file MSP XML

        Dim tempStorageString As String
        Dim nb As Integer

        ' The reader is called with ntask and the arrays are filled at nb, so task 1 fills slot 0.
        ' An ntask of 0 gives -1, which makes the first array write throw, and that is logged as
        ' E1.
        nb = ntask - 1 'Because arrays start at 0 and we are using ntask as the array pointer have to subtract 1.

        ' The first group covers actual cost, duration and actual start and finish. An exception
        ' here skips the rest of this group only, and slots it did not reach keep the values they
        ' held before.
        Try 'luckily the file is in a fairly standard format

            xmlActualCost(nb) = Smartobjecttostringtodouble2(ObjMilestones.milesXMLGetActualCost(ntask))
            ' The raw duration is made numeric before GetXMLdurationfield receives it. The result
            ' is stored without the extra Smartstringtodouble step that the planned duration gets
            ' further down.
            xmlActualDuration(nb) = GetXMLdurationfield(Smartobjecttostringtodouble2(ObjMilestones.milesXMLGetActualDuration(ntask)))
            tempStorageString = ObjMilestones.milesXMLGetActualFinish(ntask)
            ' A date is written only when SmarterIsDate accepts the string. Otherwise the slot is
            ' left as it was and is not cleared, so a task can keep an older value. Every date
            ' field below follows this pattern.
            If SmarterIsDate(tempStorageString) Then xmlActualFinishDate(nb) = tempStorageString
            ' Hours and minutes are read separately from the date and are passed 0 as the second
            ' argument of SmartStringToInt.
            xmlActualFinishHour(nb) = SmartStringToInt(ObjMilestones.milesXMLGetActualfinishhour(ntask), 0)
            xmlActualFinishMinute(nb) = SmartStringToInt(ObjMilestones.milesXMLGetActualfinishminute(ntask), 0)
            tempStorageString = ObjMilestones.milesXMLGetActualStart(ntask)
            If SmarterIsDate(tempStorageString) Then xmlActualStartDate(nb) = tempStorageString
            xmlActualStartHour(nb) = SmartStringToInt(ObjMilestones.milesXMLGetActualStarthour(ntask), 0)
            xmlActualStartMinute(nb) = SmartStringToInt(ObjMilestones.milesXMLGetActualStartminute(ntask), 0)

        Catch ex As Exception
            ' The code "E1" tells this failure apart from the second group's "E2". Both codes
            ' carry the same location name.
            Logerrormessage("E1", "xmlgetfields")
        End Try

        ' The second group holds baseline, earned-value, early, late and scheduled dates, flags,
        ' numbers, text and identity fields. It runs even if the first group failed.
        Try

            xmlACWP(nb) = Smartobjecttostringtodouble2(ObjMilestones.milesXMLGetacwp(ntask))
            xmlBaselineCost(nb) = Smartobjecttostringtodouble2(ObjMilestones.milesXMLGetBaselineCost(ntask))
            tempStorageString = ObjMilestones.milesxmlgetbaselinefinish(ntask)
            If SmarterIsDate(tempStorageString) Then xmlBaselineFinishDate(nb) = tempStorageString
            xmlBaselineFinishHour(nb) = SmartStringToInt(ObjMilestones.milesXMLGetBaselineFinishHour(ntask), 0)
            xmlBaselineFinishMinute(nb) = SmartStringToInt(ObjMilestones.milesXMLGetBaselineFinishMinute(ntask), 0)
            tempStorageString = ObjMilestones.milesxmlGetBaselineStart(ntask)
            If SmarterIsDate(tempStorageString) Then xmlBaselineStartDate(nb) = tempStorageString
            xmlBaselineStartHour(nb) = SmartStringToInt(ObjMilestones.milesXMLGetBaselineStartHour(ntask), 0)
            xmlBaselineStartMinute(nb) = SmartStringToInt(ObjMilestones.milesXMLGetBaselineStartMinute(ntask), 0)
            xmlBaselineWork(nb) = Smartobjecttostringtodouble2(ObjMilestones.milesXMLGetBaselineWork(ntask))
            xmlBCWS(nb) = Smartobjecttostringtodouble2(ObjMilestones.milesXMLGetBCWS(ntask))
            xmlBCWP(nb) = Smartobjecttostringtodouble2(ObjMilestones.milesXMLGetBCWP(ntask))
            xmlCost(nb) = Smartobjecttostringtodouble2(ObjMilestones.milesXMLGetCost(ntask))
            xmlCV(nb) = Smartobjecttostringtodouble2(ObjMilestones.milesXMLGetCV(ntask))
            ' The planned duration passes through three conversions: object to double, then
            ' GetXMLdurationfield, then Smartstringtodouble.
            xmlDuration(nb) = Smartstringtodouble(GetXMLdurationfield(Smartobjecttostringtodouble2(ObjMilestones.milesXMLGetDuration(ntask))))
            tempStorageString = ObjMilestones.milesxmlgetEarlyfinish(ntask)
            If SmarterIsDate(tempStorageString) Then xmlEarlyFinishDate(nb) = tempStorageString
            xmlEarlyFinishHour(nb) = SmartStringToInt(ObjMilestones.milesXMLGetEarlyfinishhour(ntask), 0)
            xmlEarlyFinishMinute(nb) = SmartStringToInt(ObjMilestones.milesXMLGetEarlyfinishminute(ntask), 0)
            tempStorageString = ObjMilestones.milesxmlgetEarlyStart(ntask)
            If SmarterIsDate(tempStorageString) Then xmlEarlyStartDate(nb) = tempStorageString
            xmlEarlyStartHour(nb) = SmartStringToInt(ObjMilestones.milesXMLGetEarlyStarthour(ntask), 0)
            xmlEarlyStartMinute(nb) = SmartStringToInt(ObjMilestones.milesXMLGetEarlyStartminute(ntask), 0)
            tempStorageString = ObjMilestones.milesxmlgetfinish(ntask)
            If SmarterIsDate(tempStorageString) Then xmlFinishDate(nb) = tempStorageString
            xmlFinishHour(nb) = SmartStringToInt(ObjMilestones.milesXMLGetfinishhour(ntask), 0)
            xmlFinishMinute(nb) = SmartStringToInt(ObjMilestones.milesXMLGetfinishminute(ntask), 0)
            xmlFinishVariance(nb) = Smartobjecttostringtodouble2((ObjMilestones.MilesXMLGetFinishVariance(ntask)))
            ' The second array index runs from 1 to 20 unchanged, with no subtraction of 1 as
            ' there is for the task index. For example, flag 3 of task 1 goes to xmlFlag(0, 3).
            For i As Integer = 1 To 20
                xmlFlag(nb, i) = ObjMilestones.milesxmlgetflag(ntask, i)
                xmlNumber(nb, i) = Smartobjecttostringtodouble2(ObjMilestones.milesxmlgetnumber(ntask, i))
            Next
            ' The critical, milestone and summary values are assigned as returned, with no
            ' conversion helper.
            xmlISCritical(nb) = ObjMilestones.milesxmliscritical(ntask)
            xmlISMilestone(nb) = ObjMilestones.milesxmlismilestone(ntask)
            xmlISsummary(nb) = ObjMilestones.milesxmlissummary(ntask)
            tempStorageString = ObjMilestones.milesxmlgetLatefinish(ntask)
            If SmarterIsDate(tempStorageString) Then xmlLateFinishDate(nb) = tempStorageString
            xmlLateFinishHour(nb) = SmartStringToInt(ObjMilestones.milesXMLGetLatefinishhour(ntask), 0)
            xmlLateFinishMinute(nb) = SmartStringToInt(ObjMilestones.milesXMLGetLatefinishminute(ntask), 0)
            tempStorageString = ObjMilestones.milesxmlgetLateStart(ntask)
            If SmarterIsDate(tempStorageString) Then xmlLateStartDate(nb) = tempStorageString
            xmlLateStartHour(nb) = SmartStringToInt(ObjMilestones.milesXMLGetLateStarthour(ntask), 0)
            xmlLateStartMinute(nb) = SmartStringToInt(ObjMilestones.milesXMLGetLateStartminute(ntask), 0)
            ' Outline level passes 1 to SmartStringToInt, where the hour and minute fields pass 0.
            xmlOutlineLevel(nb) = SmartStringToInt(ObjMilestones.milesxmlgetoutlinelevel(ntask), 1)
            tempStorageString = ObjMilestones.milesxmlgetstart(ntask)
            If SmarterIsDate(tempStorageString) Then xmlStartDate(nb) = tempStorageString
            xmlstarthour(nb) = SmartStringToInt(ObjMilestones.milesXMLGetstarthour(ntask), 0)
            xmlstartminute(nb) = SmartStringToInt(ObjMilestones.milesXMLGetstartminute(ntask), 0)
            xmlTaskName(nb) = ObjMilestones.milesxmlgetname(ntask)
            ' Predecessor link UID and link type are stored exactly as the reader returns them.
            xmlPredecessorUniqueID(nb) = ObjMilestones.MilesXMLGetPredecessorLinkUID(ntask)
            xmlPredecessorLinkType(nb) = ObjMilestones.MilesXMLGetPredecessorLinkType(ntask)

            xmlPercentComplete(nb) = Smartobjecttostringtodouble2(ObjMilestones.milesXMLGetPercentComplete(ntask))
            xmlPercentWorkComplete(nb) = Smartobjecttostringtodouble2(ObjMilestones.milesXMLGetPercentWorkComplete(ntask))
            xmlResourceInitials(nb) = ObjMilestones.MilesXMLGetResourceInitials(ntask)
            xmlResourceNames(nb) = ObjMilestones.MilesXMLGetResourceNames(ntask)


            ' Text fields 1 to 30 use the same unshifted second index as flags and numbers.
            For i As Integer = 1 To 30
                xmlText(nb, i) = ObjMilestones.milesxmlgettext(ntask, i)
            Next
            xmlUniqueID(nb) = ObjMilestones.milesxmlgetuid(ntask)
            ' Work and work variance go through GetXMLdurationfield just as the durations do.
            xmlWork(nb) = GetXMLdurationfield(Smartobjecttostringtodouble2(ObjMilestones.milesxmlgetwork(ntask)))
            xmlWBS(nb) = ObjMilestones.milesxmlgetwbs(ntask)
            xmlWorkVariance(nb) = GetXMLdurationfield(Smartobjecttostringtodouble2((ObjMilestones.MilesXMLGetWorkVariance(ntask))))

        Catch ex As Exception
            Logerrormessage("E2", "xmlgetfields")
        End Try
        ' ObjMilestones is passed ByVal by default, so this clears only the local reference and
        ' leaves the caller's object unchanged.
        ObjMilestones = Nothing
    End Sub
#End Region

End Module

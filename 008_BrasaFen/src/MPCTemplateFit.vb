' Decides whether a named report template will find the data it needs by checking its list of
' required data kinds against a profile of what the loaded project actually contains.
' TemplateFitAnswer looks up the template's needs, gets a profile from CurrentProfile and turns
' any demonstrably missing kinds into a one-sentence "No, there are no …" answer. CurrentProfile
' reuses a cached profile when the load signature matches and it is under ten minutes old.
' Otherwise it builds a new one from P6 activities, from the XML task arrays, or from the live
' project object, depending on the import flags. Every failure or missing source resolves to
' "Yes."
Imports MSProject = Microsoft.Office.Interop.MSProject

''' <summary>
''' Template fitness test: answers whether a report template will find the data
''' it needs in the data that actually came out of the user's import.
'''
''' Knowledge is taken from the parsed import storage for P6 XML and XML
''' imports, and from the open project otherwise. A need is denied only when
''' the data demonstrably lacks it; where no knowledge can be built, the answer
''' is Yes.
''' </summary>
Public Module MPCTemplateFit

    ''' <summary>Human-readable name of each need kind, for the answer sentence.</summary>
    Private ReadOnly KindNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"cost", "cost values"},
        {"actualcost", "actual cost values"},
        {"baselinecost", "baseline cost values"},
        {"baseline", "baseline dates"},
        {"ev", "earned value fields (BCWS, BCWP, ACWP)"},
        {"timephased", "timephased earned value data"},
        {"work", "work values"},
        {"percent", "percent complete values"},
        {"resources", "resource assignments"},
        {"links", "dependency links"},
        {"critical", "critical tasks"},
        {"plannedorbaselinecost", "baseline cost values"},
        {"milestones", "milestones"},
        {"summary", "summary tasks"},
        {"statusdate", "status date"}
    }

    ''' <summary>
    ''' Per template, the data kinds it must find on the import. A template
    ''' absent from the dictionary always passes. Kind names match the keys of
    ''' ImportProfile.Has.
    ''' </summary>
    Private ReadOnly Needs As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase) From {
        {"basicgantt2", {"baseline"}},
        {"basicgantt5", {"baseline"}},
        {"basicgantt8", {"baseline"}},
        {"compactgantt", {"baseline"}},
        {"nocolumns", {"baseline"}},
        {"roadmap", {"baseline"}},
        {"multiplebaselines", {"baseline"}},
        {"baselineplusactualswithstatus", {"baseline"}},
        {"criticaltasks", {"critical"}},
        {"criticalpathonly", {"critical"}},
        {"detailedgantt", {"cost"}},
        {"toplevelwithcostpluswork", {"cost", "work"}},
        {"topleveltasks", {"summary", "cost"}},
        {"finishdatesrolledup", {"summary"}},
        {"finishdatesscattered", {"summary"}},
        {"statuscodedfinishdatesscattered", {"summary", "percent"}},
        {"finishvsbaseline", {"baseline"}},
        {"statuscodedfinishdates", {"percent"}},
        {"datecomparison", {"baseline"}},
        {"zerodurationtasks", {"milestones"}},
        {"projectreport", {"cost", "percent"}},
        {"finishdatesplusstatus", {"percent"}},
        {"finishvariance", {"baseline"}},
        {"finishvariance2", {"baseline"}},
        {"slipchart", {"baseline"}},
        {"scatterchart", {"summary"}},
        {"presentationtimeline", {"summary"}},
        {"presentationtimeline-angledtext", {"summary"}},
        {"costsummarywithgraph", {"cost", "baselinecost"}},
        {"condensedearnedvalue", {"ev"}},
        {"cpispievfields", {"ev", "timephased"}},
        {"currentvsexpectedcosts", {"baselinecost", "actualcost", "timephased"}},
        {"evplusremainingfunds", {"ev", "timephased"}},
        {"evspipercentagebar", {"ev"}},
        {"graphbelowschedule", {"ev", "timephased"}},
        {"graphonschedule", {"ev", "timephased"}},
        {"performanceindicators", {"ev", "timephased"}},
        {"performancereview", {"ev", "timephased"}},
        {"performancereview2", {"ev", "timephased"}},
        {"eacprojectioncone", {"ev", "timephased", "statusdate"}},
        {"incrementalcpispi", {"ev", "timephased"}},
        {"tcpivscpi", {"ev", "timephased"}},
        {"overallocated", {"resources"}},
        {"resourcesummary", {"resources"}},
        {"tasksbyresource", {"resources", "cost", "work"}},
        {"tasksbyresource2", {"resources"}},
        {"tasksbyresourcedetailed", {"resources", "cost", "work"}},
        {"unstartedtasksbyresource", {"resources"}},
        {"workvariance", {"resources", "work"}},
        {"singleresource", {"resources", "cost", "work"}},
        {"costaccountplan", {"cost"}},
        {"projectstatusreport", {"baseline"}},
        {"slippingtasks", {"baseline"}},
        {"statusline", {"statusdate"}},
        {"statusstoplight", {"percent"}},
        {"weeklystatusreport", {"percent"}},
        {"dashboardchart4", {"baseline", "cost", "actualcost", "ev"}},
        {"dashboardchart5", {"baseline", "cost", "actualcost", "ev"}},
        {"dashboardsummarychart", {"baseline", "cost", "actualcost"}},
        {"projectdashboard", {"baseline", "cost", "actualcost", "ev"}},
        {"projectfundingdashboard", {"cost", "actualcost"}},
        {"earnedvaluedashboard", {"ev", "timephased"}},
        {"statuscoloredbarchart", {"percent", "baselinecost", "actualcost"}},
        {"dcma14-pointscorecard", {"links"}},
        {"percentcompletebargraph", {"percent"}},
        {"workremainingvsmoneyremaining", {"cost", "work"}},
        {"costandschedulestoplight", {"baseline", "cost", "actualcost"}},
        {"costvariance", {"cost"}},
        {"costvariance1", {"plannedorbaselinecost", "actualcost"}},
        {"costvariance2", {"ev"}},
        {"roadmapwithindicators", {"baseline", "plannedorbaselinecost", "actualcost"}},
        {"stoplightindicators", {"baseline", "cost"}},
        {"stoplightvariety", {"baseline", "cost"}},
        {"variancestoplights", {"ev"}},
        {"variancestoplights2", {"baseline", "cost"}}
    }

    ''' <summary>
    ''' Which kinds of data the import demonstrably provided, and which kinds are
    ''' demonstrably absent. A kind that is not in Has counts as present.
    ''' </summary>
    Public Class ImportProfile
        ''' <summary>
        ''' Set by CurrentProfile from ProfileSignature; the cache is reused only while this still
        ''' equals the signature of the currently loaded data.
        ''' </summary>
        Public Signature As String = ""
        Public TaskCount As Integer
        ''' <summary>Absence marked explicitly: Has(kind) = False.</summary>
        Public Has As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>True only when the import demonstrably lacks the kind.</summary>
        Public Function Lacks(kind As String) As Boolean
            ' TryGetValue leaves v False and returns False for an unknown kind, so AndAlso
            ' short-circuits and an unrecorded kind is never reported as lacking.
            Dim v As Boolean
            Return Has.TryGetValue(kind, v) AndAlso Not v
        End Function
    End Class

    ''' <summary>
    ''' Cached profile shared across calls; it is cleared by ForgetProfile and replaced whenever
    ''' CurrentProfile builds a new one.
    ''' </summary>
    Private mProfile As ImportProfile
    ''' <summary>
    ''' Build time of mProfile; CurrentProfile discards the cache once ten minutes have passed, even
    ''' when the signature still matches.
    ''' </summary>
    Private mProfileTime As Date = Date.MinValue
    ' The live-project profiler walks at most this many tasks.
    Private Const LiveWalkCap As Integer = 400

    ''' <summary>
    ''' Answer, in one sentence, whether the template will fit. Any problem
    ''' building or reading knowledge lets the template pass.
    ''' </summary>
    Public Function TemplateFitAnswer(templatename As String,
                                      ObjProject As MSProject.Project,
                                      ObjMilestones As Object) As String
        Try
            ' Appending "" turns a Nothing name into an empty string, so the Replace calls and the
            ' dictionary lookup below never receive Nothing.
            Dim lName As String = FixedUpText(templatename & "")
            ' Removing these suffixes lets a "(timephased)" or "(timescaled)" variant share the
            ' entry of its base template name in Needs.
            lName = Replace(lName, "(timephased)", "")
            lName = Replace(lName, "(timescaled)", "")

            Dim kinds As String() = Nothing
            ' Templates with no entry return before any profile is built, so an unlisted template
            ' costs no data walk.
            If Not Needs.TryGetValue(lName, kinds) Then Return "Yes."
            Dim p As ImportProfile = CurrentProfile(ObjProject, ObjMilestones)
            ' No profile means no knowledge, so the template passes rather than being denied on a
            ' guess.
            If p Is Nothing Then Return "Yes."

            Dim missing As New List(Of String)
            For Each k As String In kinds
                ' Only kinds explicitly recorded False are collected, in the template's own order,
                ' and each becomes its readable phrase from KindNames.
                If p.Lacks(k) Then missing.Add(KindNames(k))
            Next
            If missing.Count = 0 Then Return "Yes."

            Dim need As String
            Select Case missing.Count
                Case 1 : need = missing(0)
                Case 2 : need = missing(0) & " or " & missing(1)
                ' For three or more kinds, the first n-1 are joined with commas and the last gets
                ' ", or ". For example, dashboardchart4 lacking baseline, cost and actualcost
                ' gives "baseline dates, cost values, or actual cost values".
                Case Else : need = String.Join(", ", missing.ToArray, 0, missing.Count - 1) & ", or " & missing(missing.Count - 1)
            End Select
            ' "status date" is the only singular phrase, so it alone takes "is no"; every other
            ' phrase is plural and takes "are no", as in "No, there are no work values."
            Dim verbis As String = If(missing.Count = 1 AndAlso KindNames("statusdate") = missing(0), "is no ", "are no ")
            Return "No, there " & verbis & need & "."
        Catch ex As Exception
            ' After logging, control falls through to the final Return, so an exception anywhere
            ' above still yields "Yes."
            Logerrormessage("E1", "TemplateFitAnswer")
        End Try
        Return "Yes."
    End Function

    ''' <summary>
    ''' The knowledge source for the currently open project, cached. The import
    ''' flag distinguishes the import kinds; a native project (or an
    ''' unrecognized import) is examined through the live project object.
    ''' </summary>
    Public Function CurrentProfile(ObjProject As MSProject.Project,
                                   ObjMilestones As Object) As ImportProfile
        Try
            Dim sig As String = ProfileSignature(ObjProject)
            ' Both conditions must hold for reuse: the same data signature and a profile younger
            ' than ten minutes. Otherwise a fresh profile is built.
            If Not mProfile Is Nothing AndAlso mProfile.Signature = sig Then
                If (Date.Now - mProfileTime).TotalMinutes < 10 Then Return mProfile
            End If
            Dim p As ImportProfile
            ' The P6 flag is tested before the XML flag, so when both are set the P6 profiler
            ' wins.
            If bIsFileP6XML Then
                p = ProfileP6()
            ElseIf bIsFileXML Then
                p = ProfileMspdi(ObjMilestones)
            Else
                p = ProfileLiveProject(ObjProject)
            End If
            ' A missing profile is not cached, so the next call tries to build one again.
            If p Is Nothing Then Return Nothing
            p.Signature = sig
            mProfile = p
            mProfileTime = Date.Now
            Return p
        Catch ex As Exception
            Logerrormessage("E1", "CurrentProfile")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Clearing the cache forces the next CurrentProfile call to rebuild, whatever its signature or
    ''' age.
    ''' </summary>
    Public Sub ForgetProfile()
        mProfile = Nothing
    End Sub

    ''' <summary>
    ''' Identify the loaded data cheaply enough to cache by: the import flag and
    ''' the storage it parsed.
    ''' </summary>
    Private Function ProfileSignature(ObjProject As MSProject.Project) As String
        Try
            If bIsFileP6XML Then
                ' Including the activity count means that reloading P6 data with a different
                ' number of activities changes the signature and invalidates the cache.
                Dim n As Integer = If(P6Data Is Nothing, 0, P6Data.Activities.Count)
                Return "p6|" & Getregistrysetting("P6XMLFileName", "") & "|" & CStr(n)
            End If
            If bIsFileXML Then
                ' The XML signature comes from the two stored settings only, so re-reading a file
                ' under the same settings keeps the cached profile for up to ten minutes.
                Return "xml|" & Getregistrysetting("P6XMLFileName", "") & "|" & Getregistrysetting("Projectxml", "")
            End If
            If ObjProject Is Nothing Then Return "live|none"
            ' For a live project, the full name plus task count is used, so adding or deleting
            ' tasks forces a rebuild.
            Return "live|" & ObjProject.FullName & "|" & CStr(ObjProject.Tasks.Count)
        Catch ex As Exception
            ' Any failure yields the fixed value "unknown", and two failing calls in a row
            ' therefore match each other's cached profile.
            Return "unknown"
        End Try
    End Function

    ''' <summary>Profile of a P6 XML import (P6Data).</summary>
    Private Function ProfileP6() As ImportProfile
        Dim p As New ImportProfile
        Dim P6 As MPCP6Xml.P6Project = P6Data
        ' With no parsed P6 data there is nothing to judge, and CurrentProfile then lets every
        ' template pass.
        If P6 Is Nothing Then Return Nothing

        Dim anyCost As Boolean, anyAcost As Boolean, anyBaseCost As Boolean,
            anyBase As Boolean, anyEv As Boolean, anyPct As Boolean,
            anyRes As Boolean, anyLinks As Boolean, anyCrit As Boolean,
            anyMile As Boolean
        For Each t As MPCP6Xml.P6Activity In P6.Activities
            p.TaskCount += 1
            ' A single activity with a nonzero planned or at-completion cost is enough to mark
            ' cost present for the whole import.
            If t.PlannedCost <> 0 OrElse t.AtCompletionCost <> 0 Then anyCost = True
            If t.ActualCost <> 0 Then anyAcost = True
            If t.HasBaselineCost Then anyBaseCost = True
            If t.HasBaselineStart OrElse t.HasBaselineFinish Then anyBase = True
            ' EV counts only when the activity carries EV data and at least one of the three
            ' values is nonzero, so all-zero EV fields read as absent.
            If t.HasEv AndAlso (t.Bcwp <> 0 OrElse t.Bcws <> 0 OrElse t.Acwp <> 0) Then anyEv = True
            If t.PercentComplete > 0 Then anyPct = True
            If t.HasResource OrElse t.ResourceObjectIds.Count > 0 Then anyRes = True
            If t.PredecessorObjectIds.Count > 0 OrElse t.HasSuccessor Then anyLinks = True
            If P6ActivityIsCritical(t) Then anyCrit = True
            ' Milestones are recognized by the activity type text containing "milestone" in any
            ' letter case; a Nothing type becomes "" and never matches.
            If InStr(LCase(t.Type & ""), "milestone") > 0 Then anyMile = True
        Next

        p.Has("cost") = anyCost
        p.Has("actualcost") = anyAcost
        p.Has("baselinecost") = anyBaseCost
        ' Either baseline cost or ordinary cost satisfies the planned-or-baseline need in a P6
        ' import.
        p.Has("plannedorbaselinecost") = anyBaseCost OrElse anyCost
        p.Has("baseline") = anyBase
        p.Has("ev") = anyEv
        ' Timephased data is judged by the presence of EV periods in the parsed project, not by
        ' any activity field.
        p.Has("timephased") = (Not P6.EvPeriods Is Nothing AndAlso P6.EvPeriods.Count > 0)
        ' P6 imports always record work as absent, so any template needing work is denied here.
        ' For example, toplevelwithcostpluswork with cost present still answers "No, there are no
        ' work values."
        p.Has("work") = False
        p.Has("percent") = anyPct
        p.Has("resources") = anyRes
        ' Links count when any activity has predecessors or a successor, or when the project
        ' reports relationships at project level.
        p.Has("links") = anyLinks OrElse P6.RelationshipCount > 0
        p.Has("critical") = anyCrit
        p.Has("milestones") = anyMile
        ' Summary structure is taken from the existence of WBS items, not from activity flags.
        p.Has("summary") = P6.WbsItems.Count > 0
        p.Has("statusdate") = P6.HasDataDate
        Return p
    End Function

    ''' <summary>Profile of an XML import, read from the MPCXml arrays
    ''' filled by Xmlreadfile.</summary>
    Private Function ProfileMspdi(ObjMilestones As Object) As ImportProfile
        Dim p As New ImportProfile
        ' The XML arrays are read only when no tasks are loaded yet. The arrays are then indexed 1
        ' to n, so with n of 0 the loop is skipped and every kind except possibly status date is
        ' recorded absent.
        If XMLnumberoftasks < 1 Then Xmlreadfile(ObjMilestones)
        Dim n As Integer = XMLnumberoftasks
        p.TaskCount = n

        Dim anyCost As Boolean, anyAcost As Boolean, anyBaseCost As Boolean,
            anyBase As Boolean, anyEv As Boolean, anyWork As Boolean, anyPct As Boolean,
            anyRes As Boolean, anyLinks As Boolean, anyCrit As Boolean,
            anyMile As Boolean, anySum As Boolean
        For i As Integer = 1 To n
            If xmlCost(i) <> 0 Then anyCost = True
            If xmlActualCost(i) <> 0 Then anyAcost = True
            If xmlBaselineCost(i) <> 0 Then anyBaseCost = True
            ' Only baseline dates later than 1 January 1990 count, so default or empty dates
            ' stored as early values read as no baseline.
            If xmlBaselineStartDate(i) > #1/1/1990# OrElse xmlBaselineFinishDate(i) > #1/1/1990# Then anyBase = True
            If xmlBCWP(i) <> 0 OrElse xmlBCWS(i) <> 0 OrElse xmlACWP(i) <> 0 Then anyEv = True
            If xmlWork(i) <> 0 Then anyWork = True
            If xmlPercentComplete(i) > 0 Then anyPct = True
            If Len(Trim(xmlResourceNames(i) & "")) > 0 Then anyRes = True
            Dim pred As String = Trim(xmlPredecessorUniqueID(i) & "")
            ' A predecessor value of "0" is treated the same as an empty one, meaning no link.
            If Len(pred) > 0 AndAlso pred <> "0" Then anyLinks = True
            If xmlISCritical(i) Then anyCrit = True
            If xmlISMilestone(i) Then anyMile = True
            ' An outline level above 1 implies a parent task exists, so it counts as summary
            ' structure even if no task is flagged summary.
            If xmlISsummary(i) OrElse xmlOutlineLevel(i) > 1 Then anySum = True
        Next

        p.Has("cost") = anyCost
        p.Has("actualcost") = anyAcost
        p.Has("baselinecost") = anyBaseCost
        ' Unlike the P6 profile, only baseline cost satisfies this need here; ordinary cost does
        ' not.
        p.Has("plannedorbaselinecost") = anyBaseCost
        p.Has("baseline") = anyBase
        p.Has("ev") = anyEv
        ' There is no separate timephased check for XML imports; any nonzero EV value counts as
        ' timephased data too.
        p.Has("timephased") = anyEv
        p.Has("work") = anyWork
        p.Has("percent") = anyPct
        p.Has("resources") = anyRes
        p.Has("links") = anyLinks
        p.Has("critical") = anyCrit
        p.Has("milestones") = anyMile
        p.Has("summary") = anySum
        p.Has("statusdate") = SmarterIsDate(xmlGlobalStatusDate & "")
        Return p
    End Function

    ''' <summary>Profile of the open project itself - for a native project,
    ''' or when no recognizable import is present.</summary>
    Private Function ProfileLiveProject(ObjProject As MSProject.Project) As ImportProfile
        ' Without a project object no profile is produced, and the caller treats that as a pass.
        If ObjProject Is Nothing Then Return Nothing
        Dim p As New ImportProfile
        Dim anyLinks As Boolean, anyCrit As Boolean, anyMile As Boolean, anySum As Boolean

        Dim SummTask As MSProject.Task
        Try
            SummTask = ObjProject.ProjectSummaryTask
            p.TaskCount = ObjProject.Tasks.Count

            ' Cost, EV, work and percent are judged from the project summary task's rolled-up
            ' values only, not by walking tasks. For example, a summary Cost of 0 records cost as
            ' absent even if the walk below would find costed tasks.
            p.Has("cost") = (Smartobjecttostringtodouble2(SummTask.Cost) <> 0)
            p.Has("actualcost") = (Smartobjecttostringtodouble2(SummTask.ActualCost) <> 0)
            p.Has("baselinecost") = (Smartobjecttostringtodouble2(SummTask.BaselineCost) <> 0)
            ' For a live project this simply mirrors baseline cost; ordinary cost does not satisfy
            ' it.
            p.Has("plannedorbaselinecost") = p.Has("baselinecost")
            p.Has("baseline") = SmarterIsDate(CStr(SummTask.BaselineStart)) _
                                OrElse SmarterIsDate(CStr(SummTask.BaselineFinish))
            Dim anyEv As Boolean = Smartobjecttostringtodouble2(SummTask.BCWP) <> 0 _
                                   OrElse Smartobjecttostringtodouble2(SummTask.BCWS) <> 0 _
                                   OrElse Smartobjecttostringtodouble2(SummTask.ACWP) <> 0
            p.Has("ev") = anyEv
            p.Has("timephased") = anyEv

            p.Has("work") = (Smartobjecttostringtodouble2(SummTask.Work) <> 0)
            p.Has("percent") = (Smartobjecttostringtodouble2(SummTask.PercentComplete) > 0)
        Catch ex As Exception
            ' Kinds already set before the failure keep their values; the rest stay unrecorded and
            ' therefore count as present.
            Logerrormessage("E1 - summary task", "ProfileLiveProject")
        End Try

        Try
            ' An exception here leaves resources unrecorded, so it counts as present; the status
            ' date check below behaves the same way.
            p.Has("resources") = (ObjProject.Resources.Count > 0)
        Catch ex As Exception
        End Try

        Try
            p.Has("statusdate") = SmarterIsDate(CStr(ObjProject.StatusDate))
        Catch ex As Exception
        End Try

        Try
            Dim q As Integer = 0
            For Each tobj As MSProject.Task In ObjProject.Tasks
                If Not tobj Is Nothing Then
                    ' Only non-Nothing entries are counted toward the cap, so blank task rows do
                    ' not use it up; the walk stops once more than LiveWalkCap real tasks have
                    ' been seen.
                    q += 1 : If q > LiveWalkCap Then Exit For
                    ' A failure reading one task skips the rest of that task's checks but lets the
                    ' walk continue with the next task.
                    Try
                        If Not anyLinks Then If Len(Trim(tobj.Predecessors & "")) > 0 Then anyLinks = True
                        If Not anyCrit AndAlso tobj.Critical Then anyCrit = True
                        If Not anyMile AndAlso tobj.Milestone Then anyMile = True
                        If Not anySum AndAlso tobj.Summary Then anySum = True
                    Catch ex As Exception
                    End Try
                    ' Once all four flags are found, further tasks cannot change the outcome, so
                    ' the walk stops early.
                    If anyLinks AndAlso anyCrit AndAlso anyMile AndAlso anySum Then Exit For
                End If
            Next
        Catch ex As Exception
            Logerrormessage("E2 - task walk", "ProfileLiveProject")
            Return p
        End Try
        ' These are set only after a completed walk. A failed walk leaves them unset, so they
        ' count as present.
        p.Has("links") = anyLinks
        p.Has("critical") = anyCrit
        p.Has("milestones") = anyMile
        p.Has("summary") = anySum

        Return p
    End Function

End Module

' Decides which Microsoft Project tasks an import keeps, and passes a few settings to the
' late-bound milestones object. TaskSelectFlag first asks InProjectFilter whether the task is in
' the set of unique IDs that ProjectFilterRead took from the live Project view, then checks the
' chosen selection field. ProjectFilterRead compares the visible rows with the full task list and
' uses the language, grouping and filter-name helpers and outline tests to decide whether the
' difference comes from a real filter. The filter set and the shown, hidden and name fields are
' shared module state, so ProjectFilterRead must run before tasks are tested, and
' ProjectFilterReset clears it.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Partial Public Module MPCAltezo

    Public Const DateLineColorKey As String = "datelinecolor"
    Public Const StatusLineColorKey As String = "statuslinecolor"
    Public Const StatusLineColorProperty As String = "StatusLineColor"
    Public Const StatusLineColorPropertyOld As String = "CurrentDateStatusLineColor"
    Public Const ScheduleTagSummaryBarsSlot As Integer = 50
    Public Const WizBaselineThemeName As String = "WizColorTheme"
    Public Const NoteFontSize As Integer = 6

    ''' <summary>
    ''' Both arrays hold five entries, so an index valid for one is valid for the other.
    ''' </summary>
    Public ReadOnly GridlineKeys As String() = {"gridlinesyearly", "gridlinesquarterly", "gridlinesmonthly", "gridlinesweekly", "gridlinesdaily"}
    Private ReadOnly GridlineTypes As Integer() = {0, 2, 3, 4, 5}
    Public bGridlinePageVisited As Boolean = False

    ''' <summary>
    ''' Lookups ignore case, so "BasicGantt" and "basicgantt" match the same entry.
    ''' </summary>
    Private ReadOnly GanttBuilderTemplates As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "basicgantt", "basicgantt2", "basicgantt3", "basicgantt4", "basicgantt5", "basicgantt6", "basicgantt7", "basicgantt8",
        "wallsizedgantt", "compactgantt", "detailedgantt", "currentplan", "currentplanplusbaseline", "criticaltasks", "criticalpathonly",
        "baselineplusactualswithstatus", "remainingduration", "topleveltasks", "nocolumns", "roadmap", "roadmapwithindicators",
        "budgetvsactual", "workremainingvsmoneyremaining", "workremaining", "costaccountplan", "costvariance", "costvariance1",
        "costvariance2", "finishvariance", "variancestoplights", "variancestoplights2", "costandschedulestoplight", "statusstoplight",
        "statusline", "stoplightvariety", "stoplightusinganumberfield", "stoplightindicators", "condensedearnedvalue", "cpispievfields",
        "cpispievfields(timephased)", "evcpispievfields", "currentvsexpectedcosts", "currentvsexpectedcosts(timephased)",
        "earnedvaluedashboard", "evspipercentagebar", "spipercentagebar", "evplusremainingfunds", "evplusremainingfunds(timephased)",
        "ev+remainingfunds", "graphbelowschedule", "graphbelowschedule(timephased)", "graphonschedule", "graphonschedule(timephased)",
        "eacprojectioncone", "eacprojectioncone(timephased)", "incrementalcpispi", "incrementalcpispi(timephased)", "tcpivscpi",
        "tcpivscpi(timephased)", "performancereview", "performancereview(timephased)", "performancereview2(timephased)",
        "performanceindicators", "performanceindicators(timephased)", "dashboardchart4", "dashboardchart5", "dashboardchart6",
        "dashboardchart7", "dashboardchart8", "dashboardchart9", "dashboardsummarychart", "projectdashboard", "projectdashboard0",
        "projectfundingdashboard", "statuscoloredbarchart", "projectstatusreport", "projectstatusreport1", "projectstatusreport2",
        "projectstatusreport6", "projectstatusreport8", "projectstatusreport9", "projectstatusreport10", "weeklystatusreport",
        "multipleprojectstodolist", "zerodurationtasks", "ganttbars-current", "ganttbars-currentandbaseline", "ganttbars-custom",
        "ganttbars-customsymbology", "ganttbars-customsymbology2"}

    ''' <summary>
    ''' Also case-insensitive; every name here is also in GanttBuilderTemplates, so this set only
    ''' narrows that one.
    ''' </summary>
    Private ReadOnly NoCriticalChoiceTemplates As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "baselineplusactualswithstatus", "statuscoloredbarchart", "criticaltasks", "criticalpathonly", "roadmap",
        "roadmapwithindicators", "zerodurationtasks", "ganttbars-customsymbology"}

    Private mBaselineCaptured As Boolean = False
    Private mThemeAppliedSinceCapture As Boolean = False
    Private mNoteDefaultsFor As Object = Nothing
    Private mNoteDefaultsSignature As String = ""
    Private mNoteDefaultsOk As Boolean = False
    Private mNoteDefaultsAt As DateTime = DateTime.MinValue

    ''' <summary>
    ''' Starts from True and clears it only for a task that is inactive, outside the Project filter,
    ''' or whose selection field does not read as true; taskin is never reassigned despite ByRef.
    ''' </summary>
    Public Function TaskSelectFlag(ByRef taskin As Microsoft.Office.Interop.MSProject.Task) As Boolean
        Dim flagvalue As String = Nothing

        MPCWizMain.FNname = "TaskSelectFlag"

        TaskSelectFlag = True

        If taskin.Active = False Then
            TaskSelectFlag = False
        ElseIf Not InProjectFilter(taskin) Then
            TaskSelectFlag = False
        Else
            ' Writes the normalised name back to the shared SelectionFlag, so later calls and
            ' other readers see the fixed-up text.
            MPCWizMain.SelectionFlag = FixedUpText(MPCWizMain.SelectionFlag)

            ' A selection name shorter than four characters, such as an empty one, keeps every
            ' task without reading any field.
            If Len(MPCWizMain.SelectionFlag) < 4 Or taskin Is Nothing Then
                TaskSelectFlag = True
            Else
                Try
                    ' "flag1" to "flag20" read the matching built-in Flag fields, and "alltasks"
                    ' keeps every task.
                    Select Case FixedUpText(MPCWizMain.SelectionFlag)
                        Case "flag1"
                            flagvalue = CStr(taskin.Flag1)
                        Case "flag2"
                            flagvalue = CStr(taskin.Flag2)
                        Case "flag3"
                            flagvalue = CStr(taskin.Flag3)
                        Case "alltasks"
                            flagvalue = "True"
                        Case "flag4"
                            flagvalue = CStr(taskin.Flag4)
                        Case "flag5"
                            flagvalue = CStr(taskin.Flag5)
                        Case "flag6"
                            flagvalue = CStr(taskin.Flag6)
                        Case "flag7"
                            flagvalue = CStr(taskin.Flag7)
                        Case "flag8"
                            flagvalue = CStr(taskin.Flag8)
                        Case "flag9"
                            flagvalue = CStr(taskin.Flag9)
                        Case "flag10"
                            flagvalue = CStr(taskin.Flag10)
                        Case "flag11"
                            flagvalue = CStr(taskin.Flag11)
                        Case "flag12"
                            flagvalue = CStr(taskin.Flag12)
                        Case "flag13"
                            flagvalue = CStr(taskin.Flag13)
                        Case "flag14"
                            flagvalue = CStr(taskin.Flag14)
                        Case "flag15"
                            flagvalue = CStr(taskin.Flag15)
                        Case "flag16"
                            flagvalue = CStr(taskin.Flag16)
                        Case "flag17"
                            flagvalue = CStr(taskin.Flag17)
                        Case "flag18"
                            flagvalue = CStr(taskin.Flag18)
                        Case "flag19"
                            flagvalue = CStr(taskin.Flag19)
                        Case "flag20"
                            flagvalue = CStr(taskin.Flag20)
                        Case Else
                            ' enterprisefieldcount is the highest index, not a count: -1 skips the
                            ' loop and 0 still checks entry 0. Names match with spaces removed and
                            ' case ignored. If several names match, the last one wins; if none
                            ' does, flagvalue stays Nothing and the task is left out.
                            If MPCWizMain.enterprisefieldcount >= 0 Then
                                For i As Integer = 0 To MPCWizMain.enterprisefieldcount
                                    If LCase(Replace(MPCWizMain.SelectionFlag, " ", "")) = LCase(Replace(MPCWizMain.enterprisefields(i), " ", "")) Then
                                        flagvalue = taskin.GetField(CType(MPCWizMain.enterprisecontants(i), Microsoft.Office.Interop.MSProject.PjField))
                                    End If
                                Next
                            End If
                    End Select

                    ' Maps the usual yes/no and 1/0 field text to "True"/"False". Any other value,
                    ' Nothing included, ends up as False below.
                    If LCase(flagvalue) = "no" Then flagvalue = "False"
                    If LCase(flagvalue) = "yes" Then flagvalue = "True"
                    If flagvalue = "1" Then flagvalue = "True"
                    If flagvalue = "0" Then flagvalue = "False"

                    If flagvalue = "True" Then
                        TaskSelectFlag = True
                    Else
                        TaskSelectFlag = False
                    End If

                Catch ex As Exception
                    Dim errortemp As String = "E1g"
                    Call Logerrormessage(errortemp, "TaskSelectFlag")

                End Try
            End If
        End If

    End Function

#Region "Project by filter (whole feature)"

    ' The filtered view's task ids, Nothing when Microsoft Project is not filtered.
    ' If assigned, readers see only these tasks.
    Private mProjectFilterIds As HashSet(Of Integer) = Nothing

    ' The tasks shown and the tasks left out, and the filter's name, used in the
    ' line of the import report.
    Public ProjectFilterShown As Integer = 0
    Public ProjectFilterHidden As Integer = 0
    Public ProjectFilterName As String = ""

    ''' <summary>
    ''' With the ID set cleared, InProjectFilter passes every task, as if Project had no filter.
    ''' </summary>
    Public Sub ProjectFilterReset()
        mProjectFilterIds = Nothing
        ProjectFilterShown = 0
        ProjectFilterHidden = 0
        ProjectFilterName = ""
    End Sub

    Public Function ProjectFilterActive() As Boolean
        ProjectFilterActive = (mProjectFilterIds IsNot Nothing)
    End Function

    ' Keeps a task the filter lets through, or one with no UniqueID.
    Public Function InProjectFilter(ByVal taskin As Microsoft.Office.Interop.MSProject.Task) As Boolean
        ' No filter read, or no task, means nothing is left out.
        If mProjectFilterIds Is Nothing OrElse taskin Is Nothing Then Return True

        Try
            Dim uid As Integer = taskin.UniqueID
            ' UniqueID 0 is the project summary task, which is kept whatever the filter shows.
            If uid = 0 Then Return True
            Return mProjectFilterIds.Contains(uid)
        Catch
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Empty when no filter was found. Otherwise, with 12 hidden tasks and the filter
    ''' "&amp;Critical", the ampersand is stripped and the result is "Left out by the filter in
    ''' Project:  12  (Critical)". The name is left off for "All Tasks".
    ''' </summary>
    Public Function ProjectFilterReportLine() As String
        If mProjectFilterIds Is Nothing Then Return ""

        Dim sName As String = ""
        If Len(ProjectFilterName) > 0 AndAlso LCase(Replace(ProjectFilterName, "&", "")) <> "all tasks" Then
            sName = "  (" & Replace(ProjectFilterName, "&", "") & ")"
        End If

        Return "Left out by the filter in Project:  " & CStr(ProjectFilterHidden) & sName
    End Function

    Public Sub ProjectFilterRead(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)
        ' Starts from a cleared state, so every early exit below leaves imports unfiltered.
        ProjectFilterReset()

        Dim shownTasks As Microsoft.Office.Interop.MSProject.Tasks
        Dim shownIds As HashSet(Of Integer)
        Dim tsk As Microsoft.Office.Interop.MSProject.Task
        Dim firstShown As Microsoft.Office.Interop.MSProject.Task
        Dim allTasks As List(Of Microsoft.Office.Interop.MSProject.Task)
        Dim allIds As List(Of Integer)
        Dim hiddenCount As Integer
        Dim parentIds As List(Of Integer)
        Dim shownParents As HashSet(Of Integer)
        Dim english, grouped, filtered As Boolean

        If ObjProject Is Nothing Then Exit Sub

        Try
            ' The selection belongs to the active window, so reading it while another project is
            ' in front would describe the wrong view.
            If String.Compare(ObjProject.Application.ActiveProject.FullName, ObjProject.FullName, True) <> 0 Then
                Logthis("another project is in front, filter not read", "ProjectFilterRead", ObjMilestones)
                Exit Sub
            End If

            ' Selecting all rows selects only what the current view shows, so the selection's
            ' tasks are the visible ones. This also replaces the user's current selection.
            ObjProject.Application.SelectAll()
            shownTasks = ObjProject.Application.ActiveSelection.Tasks
            If shownTasks Is Nothing Then Exit Sub

            shownIds = New HashSet(Of Integer)
            firstShown = Nothing
            ' The first visible row is kept for the group-summary test in ProjectViewIsGrouped.
            For Each tsk In shownTasks
                If tsk IsNot Nothing Then
                    If firstShown Is Nothing Then firstShown = tsk
                    Try
                        shownIds.Add(tsk.UniqueID)
                    Catch
                    End Try
                End If
            Next
            ' With no visible task to compare against, the view is treated as unfiltered.
            If shownIds.Count = 0 Then Exit Sub

            allTasks = New List(Of Microsoft.Office.Interop.MSProject.Task)
            allIds = New List(Of Integer)
            hiddenCount = 0
            ' Collects every task with its UniqueID at matching list indexes and counts those not
            ' on screen, updating the status form every 250 tasks.
            For Each tsk In ObjProject.Tasks
                If tsk IsNot Nothing Then
                    Dim uid As Integer = tsk.UniqueID
                    allTasks.Add(tsk)
                    allIds.Add(uid)
                    If Not shownIds.Contains(uid) Then hiddenCount += 1
                    If allTasks.Count Mod 250 = 0 Then
                        CommonFunctions.Refreshstatusform("Checking the filter in Project " & CStr(allTasks.Count), ObjMilestones)
                    End If
                End If
            Next
            ' Everything is visible, so there is nothing to filter out.
            If hiddenCount = 0 Then Exit Sub

            parentIds = New List(Of Integer)
            shownParents = New HashSet(Of Integer)
            ' parentIds holds each task's parent UniqueID at the same index, or -1 when the parent
            ' can't be read. shownParents gathers parents that have at least one visible child; 0,
            ' the project summary, is left out.
            For y As Integer = 0 To allTasks.Count - 1
                Dim parentId As Integer = -1
                Try
                    parentId = allTasks(y).OutlineParent.UniqueID
                Catch
                End Try
                parentIds.Add(parentId)
                If parentId > 0 AndAlso shownIds.Contains(allIds(y)) Then
                    shownParents.Add(parentId)
                End If
            Next

            english = ProjectIsEnglish(ObjProject)
            grouped = ProjectViewIsGrouped(ObjProject, firstShown, english)
            filtered = ProjectFilterIsNamed(ObjProject, english)

            ' Without a named filter or grouping, hidden rows may only be collapsed outline. Three
            ' patterns show filtering instead: a visible task under a hidden parent, a hidden
            ' top-level task, or a hidden child of an expanded parent. Collapsing hides every
            ' child of a parent, so with parent 5 visible, child 8 shown and child 9 hidden, only
            ' a filter explains it.
            If Not filtered AndAlso Not grouped Then
                For y As Integer = 0 To allTasks.Count - 1
                    Dim parentId As Integer = parentIds(y)
                    If parentId >= 0 Then
                        If shownIds.Contains(allIds(y)) Then
                            If parentId > 0 AndAlso Not shownIds.Contains(parentId) Then
                                filtered = True
                            End If
                        ElseIf parentId = 0 Then
                            filtered = True
                        ElseIf shownIds.Contains(parentId) AndAlso shownParents.Contains(parentId) Then
                            filtered = True
                        End If
                        If filtered Then Exit For
                    End If
                Next
            End If

            ' Hidden rows with no sign of a filter are taken as collapsed outline, and nothing is
            ' left out of the import.
            If Not filtered Then
                Logthis(CStr(hiddenCount) & " tasks off the screen, no filter found" & If(grouped, " (grouped view)", ""), "ProjectFilterRead", ObjMilestones)
                Exit Sub
            End If

            ' In a grouped view, every outline ancestor of a visible task is added to the kept
            ' set, so parents of kept tasks survive even when the grouped screen does not list
            ' them.
            If grouped Then
                Dim parentOf As New Dictionary(Of Integer, Integer)
                For y As Integer = 0 To allTasks.Count - 1
                    parentOf(allIds(y)) = parentIds(y)
                Next

                For y As Integer = 0 To allTasks.Count - 1
                    If shownIds.Contains(allIds(y)) Then
                        Dim parentId As Integer = parentIds(y)
                        Dim depth As Integer = 0
                        Do While parentId > 0 AndAlso depth < 50
                            ' TryGetValue overwrites parentId with the next ancestor. The walk
                            ' stops when the ancestor was already added, is unknown, or after 50
                            ' levels. For example, task 7 with parent 3 whose parent is 0 adds 3,
                            ' then parentId becomes 0 and the loop ends.
                            If Not shownIds.Add(parentId) OrElse Not parentOf.TryGetValue(parentId, parentId) Then Exit Do
                            depth += 1
                        Loop
                    End If
                Next

                ' Recounted after the ancestors were added; if they account for every hidden task,
                ' nothing is really filtered out.
                hiddenCount = 0
                For y As Integer = 0 To allTasks.Count - 1
                    If Not shownIds.Contains(allIds(y)) Then hiddenCount += 1
                Next
                If hiddenCount = 0 Then Exit Sub
            End If

            ' Only now is the set published. With 120 tasks and 30 hidden, Shown becomes 90 and
            ' Hidden 30.
            mProjectFilterIds = shownIds
            ProjectFilterHidden = hiddenCount
            ProjectFilterShown = allTasks.Count - hiddenCount
            Logthis2("Microsoft Project is filtered: " & CStr(ProjectFilterShown) & " tasks shown, " & CStr(ProjectFilterHidden) & " left out of the import.", ObjMilestones)

        Catch ex As Exception
            ' Any failure clears the partial results, so the import goes on unfiltered.
            ProjectFilterReset()
            Logthis("filter not read: " & ex.Message, "ProjectFilterRead", ObjMilestones)
        End Try

    End Sub

    ' Reads the project's current filter name; an actual filter (not empty and
    ' not "All Tasks") counts only when the user's Project is in English.
    Private Function ProjectFilterIsNamed(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal english As Boolean) As Boolean
        Dim sName As String

        Try
            ' Stores the trimmed name even when the result ends up False, because
            ' ProjectFilterReportLine shows it. A failed read clears it.
            ProjectFilterName = Trim(If(ObjProject.CurrentFilter, ""))
        Catch
            ProjectFilterName = ""
            Return False
        End Try

        ' Access-key ampersands are removed first, so "&All Tasks" counts as no filter.
        sName = LCase(Replace(ProjectFilterName, "&", ""))
        If Len(sName) = 0 OrElse sName = "all tasks" Then Return False

        Return english
    End Function

    ' Is this Microsoft Project showing in English?  The Project's own user
    ' interface language setting is the test here.
    Private Function ProjectIsEnglish(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project) As Boolean
        Try
            ' Index 2 asks for the user-interface language. Its low ten bits are the primary
            ' language, and 9 is English: 1033 And 1023 = 9, and 2057 And 1023 = 9 too. The call
            ' is late-bound through CObj, and any failure counts as not English.
            Return ((CInt(CObj(ObjProject.Application).LanguageSettings.LanguageID(2)) And 1023) = 9)
        Catch
            Return False
        End Try
    End Function

    ' Is the tasks screen grouped by a field now?  The tests are the first shown
    ' task being a group summary, and failing that, in English, the name of the
    ' current group.
    Private Function ProjectViewIsGrouped(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal firstShown As Microsoft.Office.Interop.MSProject.Task, ByVal english As Boolean) As Boolean
        Try
            ' A group summary row at the top shows grouping in any language. A failed read falls
            ' through to the name test.
            If firstShown IsNot Nothing AndAlso CBool(firstShown.GroupBySummary) Then Return True
        Catch
        End Try

        If Not english Then Return False

        Try
            ' The group name is only compared in English, since "No Group" is the English name.
            Dim sGroup As String = LCase(Replace(Trim(If(ObjProject.CurrentGroup, "")), "&", ""))
            Return (Len(sGroup) > 0 AndAlso sGroup <> "no group")
        Catch
            Return False
        End Try
    End Function

#End Region

    Public Sub SetToolBoxSymbolTextTransparent(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)

        'set the text colour on the IGX symbol font locations to transparent
        Dim x As Integer

        Try
            MPCWizMain.FNname = "SetToolBoxSymbolTextTransparent"

            ' Sets background text to transparent on symbol slots 1 to 64 through late-bound
            ' calls. An error stops the loop, leaves later slots unchanged and logs E1.
            For x = 1 To 64
                ObjMilestones.settoolboxsymbolproperty(x, "TextBack", "Transparent")
            Next x

        Catch ex As Exception
            Dim errortemp As String = "E1"
            Call Logerrormessage(errortemp, "SetToolBoxSymbolTextTransparent")

        End Try

    End Sub

    Public Function GetDateFormat(ByVal ObjMilestones As Object) As Integer
        MPCWizMain.FNname = "GetDateFormat"

        Logthis("1", "GetDateFormat", ObjMilestones)

        ' Returns 0 when the milestones call fails, and SmartStringToInt also falls back to 0 when
        ' its text can't be converted.
        GetDateFormat = 0
        Try

            MPCWizMain.FNname = "getdateformat"

            ' errortext records how far the routine got, so a logged failure shows whether the
            ' call was reached.
            errortext = "start"

            GetDateFormat = SmartStringToInt(ObjMilestones.GetmilestonesDateFormat, 0)

            errortext = "Finish"

        Catch ex As Exception
            Dim errortemp As String = "E1"
            Call Logerrormessage(errortemp, "GetDateFormat")

        End Try

        errortext = "finish"

    End Function

    Public Sub SetTheStartAndEndDatesAfterMakingSchedule(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)
        ' Read from the registry on each call, with 0 when the setting is absent.
        ResetDates = Getregistrysettinginteger("ResetDates", 0)

        'following is Greek to me, but used to work, so I'll not mess with it
        'no longer sure the ResetDates is needed here
        If WhichMain <> "customtemplate" OrElse ResetDates <> 0 Then
            Call RecomputeDateRanges(ObjMilestones)

            'Added: If wizard and builtin schedules, reapply padded
            ' date range after RecomputeDateRanges overwrites it.
            ' Custom schedules don't get this treatment.
            If WhichMain = "builtin" OrElse WhichMain = "wizard" Then
                ApplyPaddedDateRange(ObjMilestones, ProjectStartDate, ProjectFinishDate)
            End If

        End If

    End Sub

End Module

' Clamps toolbox connector and symbol settings and passes them to a late-bound milestones object,
' converts a 0–18 color index to an RGB value, and detects or switches the active Microsoft
' Project view. It also resolves refresh-list nicknames and does a few string and date checks.
' Most routines set the shared FNname, log through Logthis, and catch exceptions with
' Logerrormessage, so a failure leaves the default result in place instead of propagating. The
' view checks share module state: IsCurrentViewATaskView and ApplyAGanttView refresh
' Currentprojectview from the project, while the resource and network checks only read it. Their
' answers therefore depend on one of those having run first.
Imports MSProject = Microsoft.Office.Interop.MSProject
Partial Public Module MPCWizFns
    ''' <summary>
    ''' Out-of-range choices are reset before forwarding, and because whichchoice is ByRef the
    ''' caller's variable gets the clamped value too. "type" outside 1–64 becomes 1 and
    ''' "FillPattern" outside 1–57 becomes 1, but "linePattern" outside 1–26 becomes 26, so 30 turns
    ''' into 26 rather than 1.
    ''' </summary>
    Private Sub SettoolboxHorizontalConnectorProperty(ByRef whichconn As Integer, ByRef whichtype As String, ByRef whichchoice As Integer, ByVal ObjMilestones As Object)
        FNname = "settoolboxHorizontalConnectorProperty"
        Logthis("1", "settoolboxHorizontalConnectorProperty", ObjMilestones)

        Try
            Select Case whichtype
                Case "type"
                    If whichchoice < 1 Or whichchoice > 64 Then
                        whichchoice = 1
                    End If
                Case "FillPattern"
                    If whichchoice < 1 Or whichchoice > 57 Then
                        whichchoice = 1
                    End If
                ' The empty color cases, and any whichtype not listed, let whichchoice through
                ' unchanged.
                Case "outlinecolor"
                Case "linePattern"
                    If whichchoice < 1 Or whichchoice > 26 Then
                        whichchoice = 26
                    End If
                Case "fillcolor"
                Case Else
            End Select

            ' The call is resolved at run time on ObjMilestones; a missing member or a failure
            ' inside it lands in the Catch and is only logged.
            ObjMilestones.settoolboxHorizontalConnectorProperty(whichconn, whichtype, whichchoice)
        Catch ex As Exception
            Logerrormessage("E1", "settoolboxHorizontalConnectorProperty")
        End Try
    End Sub
    ''' <summary>
    ''' Forwards to the same connector-property member as the routine above but with no range
    ''' clamping, so any color value reaches ObjMilestones as given.
    ''' </summary>
    Private Sub SettoolboxHorizontalConnectorColor(ByRef whichconn As Integer, ByRef whichtype As String, ByRef whichchoice As Integer, ByVal ObjMilestones As Object)
        FNname = "settoolboxHorizontalConnectorColor"
        Logthis("1", "settoolboxHorizontalConnectorColor", ObjMilestones)

        Try
            ObjMilestones.settoolboxHorizontalConnectorProperty(whichconn, whichtype, whichchoice)
        Catch ex As Exception
            Logerrormessage("E1", "settoolboxHorizontalConnectorColor")
        End Try
    End Sub
    ''' <summary>
    ''' Clamps ByRef before forwarding: "type" outside 1–128 becomes 1 and "verticallevel" outside
    ''' 0–2 becomes 0; any other whichtype passes unchanged.
    ''' </summary>
    Private Sub Settoolboxsymbolproperty(ByRef whichsymbol As Integer, ByRef whichtype As String, ByRef whichchoice As Integer, ByVal ObjMilestones As Object)
        FNname = "settoolboxsymbolproperty"
        Logthis("1", "settoolboxsymbolproperty", ObjMilestones)

        Try
            Select Case whichtype
                Case "type"
                    If whichchoice < 1 Or whichchoice > 128 Then
                        whichchoice = 1
                    End If
                Case "verticallevel"
                    If whichchoice < 0 Or whichchoice > 2 Then
                        whichchoice = 0
                    End If
            End Select
            ObjMilestones.settoolboxsymbolproperty(whichsymbol, whichtype, whichchoice)
        Catch ex As Exception
            Logerrormessage("E1", "settoolboxsymbolproperty")
        End Try
    End Sub
    ''' <summary>
    ''' Unclamped counterpart of Settoolboxsymbolproperty for color values, calling the same
    ''' symbol-property member.
    ''' </summary>
    Private Sub Settoolboxsymbolcolor(ByRef whichsymbol As Integer, ByRef whichtype As String, ByRef whichchoice As Integer, ByVal ObjMilestones As Object)
        FNname = "settoolboxsymbolcolor"
        Logthis("1", "settoolboxsymbolcolor", ObjMilestones)

        Try
            ObjMilestones.settoolboxsymbolproperty(whichsymbol, whichtype, whichchoice)
        Catch ex As Exception
            Logerrormessage("E1", "settoolboxsymbolcolor")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when objectin's run-time type is DateTime and its year lies strictly
    ''' between 1900 and 2900, so #1/1/1900# gives False and #1/1/1901# gives True. A Nothing
    ''' argument throws on GetType and ends in the Catch with False.
    ''' </summary>
    Public Function MDateChk(ByVal objectin As Object, ByVal ObjMilestones As Object) As Boolean
        FNname = "MDateChk"
        Dim temp As String
        Dim tempyear As Integer
        Dim tempmonth As Integer
        Dim tempresult As Boolean
        tempresult = False
        Try
            temp = LCase(objectin.GetType.Name)

            If LCase(objectin.GetType.Name) = "datetime" Then
                MDateChk = True
            Else
                MDateChk = False
                Exit Function
            End If

            tempyear = CDate(objectin).Year
            tempmonth = CDate(objectin).Month

            If tempyear > 1900 And tempyear < 2900 Then
                ' For a real DateTime the month is always 1–12, so in practice only the year test
                ' decides the result.
                If tempmonth > 0 And tempmonth < 13 Then
                    MDateChk = True
                Else
                    MDateChk = False
                End If
            Else
                MDateChk = False
            End If

        Catch ex As Exception
            Logerrormessage("E1", "MDateChk")
            MDateChk = False
        End Try

    End Function
    ''' <summary>
    ''' Derives the page from currentrow and advances ObjMilestones only forward: the page is 1 +
    ''' Fix((currentrow − 1) / LinesPerPage). With 12 lines per page, row 12 gives 1 + Fix(0.92) = 1
    ''' and row 13 gives 1 + 1 = 2.
    ''' </summary>
    Public Sub Checkfornewpage(ObjMilestones)
        FNname = "checkfornewpage"
        Logthis("1", "checkfornewpage", ObjMilestones)

        Dim slicetypenow As Integer

        Try
            ' A per-page count below 2 is written back to the shared LinesPerPage as 12, so the
            ' repair lasts for later calls too.
            If LinesPerPage < 2 Then
                LinesPerPage = 12
            End If
            ' Fix truncates toward zero, so row 0 gives Fix(−1/12) = 0 and still maps to page 1.
            slicetypenow = 1 + (Fix(((currentrow) - 1) / LinesPerPage))
            slicetypenow = SmarterC1INT(slicetypenow)
            ' Pages never move backward; a lower computed page leaves currentpage and the
            ' milestones object as they are.
            If slicetypenow > currentpage Then
                ObjMilestones.setcurrentpage(slicetypenow)
                currentpage = slicetypenow
            End If
        Catch ex As Exception
            Logerrormessage("E1", "checkfornewpage")

        End Try
    End Sub
    ''' <summary>
    ''' Sends the "ClearLegend" command through setlegendproperty with zero for both value
    ''' arguments.
    ''' </summary>
    Public Sub ClearLegend(ByVal ObjMilestones As Object)
        With ObjMilestones
            Try
                .setlegendproperty("ClearLegend", 0, 0)
            Catch ex As Exception
                Logerrormessage("E1", "ClearLegend")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Turns page numbering and the current-date display back on by setting both misc properties to
    ''' 1.
    ''' </summary>
    Public Sub Putschedulebackaftersymbology(ByVal ObjMilestones As Object)
        FNname = "putschedulebackaftersymbology"
        Logthis("1", "putschedulebackaftersymbology", ObjMilestones)

        Try
            ObjMilestones.setmiscproperty("ShowPageNumber", 1)
            ObjMilestones.setmiscproperty("ShowCurrentDate", 1)

        Catch ex As Exception
            Logerrormessage("E1", "putschedulebackaftersymbology")
        End Try
    End Sub
    ''' <summary>
    ''' Clamps indexcolor to 0–18 (ByRef, so the caller sees the clamped value) and returns the
    ''' matching fixed RGB value. RGB packs red + green×256 + blue×65536, so index 6 gives 255 and
    ''' index 3 gives 16711680. An index of 25 becomes 18 and returns black.
    ''' </summary>
    Public Function Getrgbcolor(ByRef indexcolor As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As Long
        FNname = "getrgbcolor"
        Logthis("1", "getrgbcolor", ObjMilestones)

        ' Black is the result if anything below throws.
        Getrgbcolor = RGB(0, 0, 0)
        Try
            If indexcolor < 0 Then indexcolor = 0
            If indexcolor > 18 Then indexcolor = 18

            Select Case indexcolor
                Case 0
                    Getrgbcolor = RGB(255, 255, 255)
                Case 1
                    Getrgbcolor = RGB(0, 255, 255)
                Case 2
                    Getrgbcolor = RGB(255, 0, 255)
                Case 3
                    Getrgbcolor = RGB(0, 0, 255)
                Case 4
                    Getrgbcolor = RGB(255, 255, 0)
                Case 5
                    Getrgbcolor = RGB(0, 255, 0)
                Case 6
                    Getrgbcolor = RGB(255, 0, 0)
                Case 7
                    Getrgbcolor = RGB(192, 192, 192)
                Case 8
                    Getrgbcolor = RGB(128, 128, 128)
                Case 9
                    Getrgbcolor = RGB(0, 128, 128)
                Case 10
                    Getrgbcolor = RGB(128, 0, 128)
                Case 11
                    Getrgbcolor = RGB(0, 0, 128)
                Case 12
                    Getrgbcolor = RGB(128, 128, 0)
                Case 13
                    Getrgbcolor = RGB(0, 128, 0)
                Case 14
                    Getrgbcolor = RGB(128, 0, 0)
                Case 15
                    Getrgbcolor = RGB(255, 255, 128)
                Case 16
                    Getrgbcolor = RGB(0, 255, 128)
                Case 17
                    Getrgbcolor = RGB(128, 255, 255)
                Case 18
                    Getrgbcolor = RGB(0, 0, 0)
                Case Else
            End Select

        Catch ex As Exception
            Logerrormessage("E1", "getrgbcolor")
        End Try
    End Function
    ''' <summary>
    ''' Compares the stored Currentprojectview with each resource view name by exact string
    ''' equality. It reads the list count before the XML check, so a failure there is logged, and
    ''' XML files always return False.
    ''' </summary>
    Public Function IsCurrentViewAresourceView(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As Boolean
        FNname = "IsCurrentViewAresourceView"
        Logthis("1", "IsCurrentViewAresourceView", ObjMilestones)
        Dim tempy As Integer
        Dim i As Integer
        Dim tempprojectview As String
        IsCurrentViewAresourceView = False
        Try
            tempy = SmarterC1INT(ObjProject.ResourceViewList.Count)
            If bIsFileXML = True Then Exit Function
            FNname = "IsCurrentViewAresourceView"
            Logthis("1", "IsCurrentViewAresourceView", ObjMilestones)

            For i = 1 To tempy
                tempprojectview = ObjProject.ResourceViewList.Item(i)
                If tempprojectview = Currentprojectview Then
                    IsCurrentViewAresourceView = True
                    Exit Function
                End If
            Next
        Catch ex As Exception
            Logerrormessage("E1", "IsCurrentViewAresourceView")
        End Try
    End Function
    ''' <summary>
    ''' Case-insensitive substring test, so a stored view of "Network Diagram" returns True; it
    ''' reads the stored name without refreshing it.
    ''' </summary>
    Public Function IsCurrentViewANetworkView(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As Boolean
        FNname = "IsCurrentViewANetworkView"
        Logthis("1", "IsCurrentViewANetworkView", ObjMilestones)
        IsCurrentViewANetworkView = False
        Try
            If InStr(LCase(Currentprojectview), "network") > 0 Then IsCurrentViewANetworkView = True
        Catch ex As Exception
            Logerrormessage("E1", "IsCurrentViewANetworkView")
        End Try
    End Function
    ''' <summary>
    ''' Refreshes Currentprojectview from the project before anything else, which the other view
    ''' checks later rely on. This assignment sits outside the Try, so an exception here reaches the
    ''' caller. XML files return False before the task view list is scanned.
    ''' </summary>
    Public Function IsCurrentViewATaskView(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As Boolean
        FNname = "IsCurrentViewATaskView"
        Logthis("1", "IsCurrentViewATaskView", ObjMilestones)
        IsCurrentViewATaskView = False
        Dim tempprojectview As String

        Currentprojectview = ObjProject.CurrentView
        If bIsFileXML = True Then Exit Function

        Try
            For Each tempprojectview In ObjProject.TaskViewList
                If tempprojectview = Currentprojectview Then
                    IsCurrentViewATaskView = True
                    Exit Function
                End If
            Next

        Catch ex As Exception
            Logerrormessage("E1", "IsCurrentViewATaskView")
        End Try
    End Function
    ''' <summary>
    ''' Leaves a task view alone; otherwise it applies the first task view whose name contains
    ''' "gantt", or the first task view when none does. The view test sits outside the Try, so its
    ''' exceptions propagate.
    ''' </summary>
    Public Sub ApplyAGanttView(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        FNname = "ApplyAGanttView"
        Logthis("1", "ApplyAGanttView", ObjMilestones)
        Dim tempy As Integer
        Dim tempviewname As String
        Dim tempoption As String
        Dim i As Integer
        Currentprojectview = ObjProject.CurrentView
        If IsCurrentViewATaskView(ObjProject, ObjMilestones) = True Then Exit Sub

        Try
            If bIsFileXML = True Then Exit Sub
            FNname = "ApplyAGanttView"
            tempy = SmarterC1INT(ObjProject.TaskViewList.Count)


            ' Fallback name used if the loop finds no Gantt view; it keeps its original casing.
            tempviewname = ObjProject.TaskViewList.Item(1)
            For i = 1 To tempy
                tempoption = LCase(ObjProject.TaskViewList.Item(i))
                If InStr(tempoption, "gantt") > 0 Then
                    ' The name taken from the loop is the lowercased copy, so ViewApply receives
                    ' it in lower case.
                    tempviewname = tempoption
                    GoTo doit
                End If
            Next

' Reached both by the GoTo on a match and by falling out of the loop with the fallback name.
doit:       ObjProject.Application.ViewApply(Name:=tempviewname)

        Catch ex As Exception
            Logerrormessage("E1", "ApplyAGanttView")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the first view in the resource view list, only when WhichMain is "builtin" and the
    ''' file is not XML.
    ''' </summary>
    Public Sub ApplyAResourceView(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim tempviewname As String
        Dim tempoption As String
        Dim tempy As Long
        Dim i As Integer
        Try
            If WhichMain <> "builtin" Then Exit Sub
            If bIsFileXML = True Then Exit Sub
            FNname = "ApplyAResourceView"
            tempviewname = ObjProject.ResourceViewList.Item(1)

            ObjProject.Application.ViewApply(Name:=tempviewname)
        Catch ex As Exception
            Logerrormessage("E1", "ApplyAResourceView")
        End Try
    End Sub
    ''' <summary>
    ''' A blank value or one shorter than three characters is replaced by "uniqueid", so "id"
    ''' becomes "uniqueid". The same value is then saved under both registry keys, keeping refresh
    ''' and task linking on one field.
    ''' </summary>
    Public Sub Setcommonuniqueid(ByVal refreshwith As String)
        If IsBlank(refreshwith) = True Or Len(refreshwith) < 3 Then refreshwith = "uniqueid"
        Saveregistrysetting("projectrefreshvariable", refreshwith)
        Saveregistrysetting("TaskIDField_Linking", refreshwith)
    End Sub
    ''' <summary>
    ''' True for an empty string or one made only of space characters; a tab or any other character
    ''' makes it False. The argument is ByRef but is not changed.
    ''' </summary>
    Public Function IsBlank(ByRef MyString As String) As Boolean
        FNname = "IsBlank"
        IsBlank = True
        If Len(MyString) < 1 Then
            IsBlank = True
        Else
            For i = 1 To Len(MyString)
                If Mid(MyString, i, 1) <> " " Then
                    IsBlank = False
                    Exit For
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Keeps the text after the first "&gt;" in projectname (the whole string when there is none)
    ''' and strips "&lt;", "&gt;" and "\". It then matches it case-insensitively against
    ''' refreshmultifilenames(1 to numberofrefreshfiles) and returns the paired nickname, or "" when
    ''' nothing matches. For example, "&lt;a&gt;Plan.mpp" has "&gt;" at position 3 of 11 characters,
    ''' leaving "Plan.mpp".
    ''' </summary>
    Public Function Whatistheactivenickname(projectname As String, numberofrefreshfiles As Integer) As String
        Dim thelastpart As String
        Dim j As Integer
        Dim templength As Integer
        Dim tempchar As Integer
        Dim thenumberofcharacters As Integer
        Dim k As Integer
        Dim tempstring As String
        Dim tempnickname As String
        Dim tempstring2 As String
        Whatistheactivenickname = ""
        Dim temprefreshprojectfilename As String
        Dim temprefreshnickname As String
        FNname = "whatistheactivenickname"

        With projectname
            templength = Len(projectname)
            tempchar = InStr(projectname, ">")
            thenumberofcharacters = templength - tempchar
            thelastpart = Right(projectname, thenumberofcharacters)

            thelastpart = Replace(thelastpart, "<", "")
            thelastpart = Replace(thelastpart, ">", "")
            thelastpart = Replace(thelastpart, "\", "")
            ' A zero or negative count returns "" without scanning the arrays.
            If numberofrefreshfiles <= 0 Then Exit Function
            For j = 1 To numberofrefreshfiles
                temprefreshprojectfilename = refreshmultifilenames(j)
                temprefreshnickname = refreshmultinicknames(j)
                If LCase(temprefreshprojectfilename) = LCase(thelastpart) Then
                    Whatistheactivenickname = temprefreshnickname
                    Exit For
                End If

            Next

        End With
    End Function
    ''' <summary>
    ''' Treats the current project as listed whenever no usable list exists: list text shorter than
    ''' 10 characters, or a negative result from GetMasterRefreshList. Otherwise it needs an exact,
    ''' case-sensitive match of the active project's name. There is no Try, so exceptions here reach
    ''' the caller.
    ''' </summary>
    Public Function Iscurrentprojectscheduleonrefreshlist(ByVal ObjMilestones As Object) As Boolean
        Dim tempstring As String
        Dim i As Integer
        Dim j As Integer
        Dim temprefreshprojectfilename As String
        Dim temprefreshnickname As String
        FNname = "iscurrentprojectscheduleonrefreshlist"
        Iscurrentprojectscheduleonrefreshlist = False
        Logthis("1", "iscurrentprojectscheduleonrefreshlist", ObjMilestones)
        tempstring = ObjMilestones.GetProjectRefreshList
        If Len(tempstring) < 10 Then
            Iscurrentprojectscheduleonrefreshlist = True
            Exit Function
        End If
        i = GetMasterRefreshList(tempstring, ObjMilestones)
        If i < 0 Then
            Iscurrentprojectscheduleonrefreshlist = True
            Exit Function
        End If
        ' The value from GetMasterRefreshList is the last index compared, so entries 0 through i
        ' are checked; any match sets True and later entries cannot clear it.
        For j = 0 To i
            temprefreshprojectfilename = refreshmultifilenames(j)
            temprefreshnickname = refreshmultinicknames(j)
            If MicrosoftProjectObject.ActiveProject.Name = temprefreshprojectfilename Then Iscurrentprojectscheduleonrefreshlist = True
        Next
    End Function
    ''' <summary>
    ''' Guesses a field's data type from substrings of its lowercased name, checked in a fixed order
    ''' where the first hit wins and "Text" is the default. "BaselineCost1" gives Cost, "ActualWork"
    ''' gives Duration, "PercentComplete" gives Number, "Finish3" gives Date and "Text5" stays Text.
    ''' A name holding both "flag" and "start" gives Flag because flag is tested first.
    ''' </summary>
    Public Function FieldTypeFromName(ByVal invariantName As String) As String
        FieldTypeFromName = "Text"
        Try
            Dim tempname As String = LCase(invariantName)
            If InStr(tempname, "outlinecode") > 0 Then
                FieldTypeFromName = "OutlineCode"
            ElseIf InStr(tempname, "cost") > 0 Then
                FieldTypeFromName = "Cost"
            ElseIf InStr(tempname, "duration") > 0 OrElse InStr(tempname, "work") > 0 Then
                FieldTypeFromName = "Duration"
            ElseIf InStr(tempname, "flag") > 0 Then
                FieldTypeFromName = "Flag"
            ElseIf InStr(tempname, "number") > 0 OrElse InStr(tempname, "percent") > 0 Then
                FieldTypeFromName = "Number"
            ElseIf InStr(tempname, "date") > 0 OrElse InStr(tempname, "start") > 0 OrElse InStr(tempname, "finish") > 0 Then
                FieldTypeFromName = "Date"
            End If
        Catch ex As Exception
            Logerrormessage("E1", "FieldTypeFromName")

        End Try

    End Function
End Module

' Mpcmain reads the interface type and related flags from the registry, normalises the type, and
' dispatches to the matching build, refresh, linking, export, column-populating or PowerPoint
' routine. It sets shared module-level state for the routines it calls, such as
' ProjectInterfaceType, bIsFileXML, bIsFileP6XML, objmilestones and MicrosoftProjectObject.
' ProjectInterfaceType is first tested only after GetRegistrySettings has run. Most branches jump
' to the shared alldone exit. GetMasterRefreshListFromRegistry splits a "||||"-delimited refresh
' string into nickname and file-name pairs held in refreshmultinicknames and
' refreshmultifilenames.
Imports Microsoft.Office.Interop
Imports BrasaFen

Public Module MPCModule1

    Public Sub Mpcmain()
        BUsingCustomConstructTemplate = False
        Dim objmile As Object = MPCMainA.objmilestones
        FormStartupform.Hide()
        FNname = "MPCMain"
        ' invokedfrom is lowercased so the later Select Case on "milestones", "project" and
        ' "mpcwiz" matches whatever case was stored.
        invokedfrom = LCase(Getregistrysetting("invokedfrom", ""))
        If bDebugging Then
            bDebugMessages = True
        End If
        bProjectToPowerPoint = False
        errortext = "start"
        MSProjectFileName = Getregistrysetting("MSProjectFileName", " ")
        GetRegistrySettings()
        ' This test runs before ProjectInterfaceType is lowercased, so only the exact lowercase
        ' value takes this early exit; other casings reach the later Case that performs the same
        ' copy.
        If ProjectInterfaceType = "copytopowerpointfrommilestones" Then
            MPCPowerPoint.Copymilestopower()
            GoTo alldone
        End If
        ProjectInterfaceType = LCase(ProjectInterfaceType)
        ' A plain build with the PowerPoint setting "yes" becomes "buildppt", which later sets
        ' bProjectToPowerPoint and copies the milestones to PowerPoint.
        If LCase(Getregistrysetting("PowerPoint", "no")) = "yes" And ProjectInterfaceType = "build" Then
            ProjectInterfaceType = "buildppt"
        End If
        ' For XML route types the Projectxml setting is saved as "yes", so the read just below
        ' sets bIsFileXML True; bIsFileP6XML is assigned only in this branch.
        If IsAnyXmlRouteType(ProjectInterfaceType) Then
            Call Saveregistrysetting("Projectxml", "yes")
            bIsFileP6XML = IsP6InterfaceType(ProjectInterfaceType)
        End If

        If LCase(Getregistrysetting("Projectxml", "No")) = "yes" Then
            bIsFileXML = True
        Else
            bIsFileXML = False
        End If
        ' Every listed build or refresh type jumps straight to buildcall, so only the other types
        ' are logged as started.
        Select Case LCase(Trim(ProjectInterfaceType))
            Case "build"
                GoTo buildcall
            Case "buildppt"
                GoTo buildcall
            Case "buildfromproject"
                GoTo buildcall
            Case "buildxml"
                GoTo buildcall
            Case "buildp6xml"
                GoTo buildcall
            Case "refresh"
                GoTo buildcall
            Case "refreshxml"
                GoTo buildcall
            Case "refreshp6xml"
                GoTo buildcall
            Case "psrefresh"
                GoTo buildcall
            Case "psrefreshmenu"
                GoTo buildcall
            Case "refreshmulti"
                GoTo buildcall
            Case "refreshmultipserver"
                GoTo buildcall
            Case "refreshselrows"
                GoTo buildcall
            Case "refreshmultipserversellines"
                GoTo buildcall
            Case "psrefreshmenusellines"
                GoTo buildcall
            Case Else
                Call LogInterfaceStarted(ProjectInterfaceType)
        End Select
buildcall:
        ' Cases ending in GoTo alldone skip the defaults set after this Select; the build cases,
        ' getmsprojectserverfile and any type matched by no Case fall through to them.
        Select Case ProjectInterfaceType
            Case "build", "buildppt", "buildfromproject", "buildxml"
                WhichMain = "build"
                Dim vartemp As String
                vartemp = Getregistrysetting("MSProjectFileName", "none")
                ' When invoked from milestones or project, invokedfrom is reset to "mpcwiz" before
                ' returning to the wizard, so the next run takes the mpcwiz branch and shows the
                ' main window.
                Select Case invokedfrom
                    Case "milestones"
                        If LCase(Getregistrysetting("Projectxml", "No")) = "yes" Then
                            bIsFileXML = True
                        Else
                            bIsFileXML = False
                        End If
                        Saveregistrysetting("invokedfrom", "mpcwiz")
                        Backtowizard()
                    Case "project"
                        Dim tempsettings3 As String
                        Saveregistrysetting("invokedfrom", "mpcwiz")
                        Backtowizard()
                    Case "mpcwiz"
                        If ProjectInterfaceType = "buildppt" Then
                            bProjectToPowerPoint = True
                        End If
                        FormMainWindow.Show()
                End Select
                Exit Select

            Case "getmsprojectserverfile"
                Call Fileopenprojectserverlistitem()
                CleanupAndEnd()
                Exit Select
            Case "updateprojectfrommilestones"
                FormUpdateProjectFromMilestones.Show()
                GoTo alldone
            ' P6 XML takes precedence over plain XML, which takes precedence over the standard
            ' refresh.
            Case "refresh", "refreshxml", "psrefresh", "psrefreshmenu", "refreshmulti",
                     "refreshmultipserver", "refreshselrows",
                    "refreshmultipserversellines", "psrefreshmenusellines"
                If bIsFileP6XML Then
                    Call RefreshP6Main()
                    GoTo alldone
                End If
                If bIsFileXML Then
                    Call RefreshXmlMain()
                    GoTo alldone
                End If
                Call RefreshMain()
                GoTo alldone
            Case "refreshp6xml"
                If bIsFileP6XML Then
                    Call RefreshP6Main()
                    GoTo alldone
                Else
                    Call RefreshMain()
                    GoTo alldone
                End If
            Case "copytopowerpointfrommilestones"
                MPCPowerPoint.Copymilestopower()
                ' OwnsTheProcess decides whether the whole process ends with exit code 0 or
                ' control simply returns to the caller.
                If OwnsTheProcess() Then
                    Environment.Exit(0)
                Else
                    Exit Sub
                End If
            Case "populatecolumn"
                MilestonesFileName = Getregistrysetting("refreshmilestonesfilename", "xxx")
                Dim objMilestonesInternal = Getmilestonesobjectfile(MilestonesFileName)
                objMilestonesInternal.activate()
                Dim sprojectlist As String
                sprojectlist = objMilestonesInternal.GetProjectRefreshList
                Try
                    Logthis("1.3", "mpcmain", objmilestones)
                    MicrosoftProjectObject = New MSProject.Application
                    Waitloop(2)
                Catch ex As Exception
                    Call Logerrormessage("1", "mpcmain")
                    CleanupAndEnd()
                End Try
                ' If the Project application was not created, this block waits and logs in stages,
                ' asks the milestones file to keep its schedule open, and then leaves without
                ' reaching the populate-column form.
                If MicrosoftProjectObject Is Nothing Then
                    Waitloop(2)
                    Call Logerrormessage("1.1", "mpcmain")
                    If MicrosoftProjectObject Is Nothing Then
                        Logthis("1.3", "mpcmain", objmilestones)
                        Waitloop(10)
                        If MicrosoftProjectObject Is Nothing Then
                            Logthis("1.4", "mpcmain", objmilestones)
                            objMilestonesInternal.keepscheduleopen()
                        End If
                    End If
                    If OwnsTheProcess() Then
                        Environment.Exit(0)
                    Else
                        Exit Sub
                    End If
                End If
                Try
                    ' With no active project, Project is quit and released and auto-connect is
                    ' restored before leaving; otherwise Project is minimised and the
                    ' populate-column form takes over.
                    If MicrosoftProjectObject.ActiveProject Is Nothing Then
                        Logerrormessage("1.5", "mpcmain")
                        objMilestonesInternal.keepscheduleopen()
                        MicrosoftProjectObject.Quit()
                        MicrosoftProjectObject = Nothing
                        Call RestoreProjectAutoConnectAfterExit()
                        If OwnsTheProcess() Then Environment.Exit(0)
                        Exit Sub
                    End If
                    MicrosoftProjectObject.AppMinimize()
                    FormPopulateColumn.Show()
                Catch ex As Exception
                    Call Logerrormessage("2", "mpcmain")
                    CleanupAndEnd()
                End Try
                GoTo alldone
            Case "linktaskrow", "linktaskrowdialog"
                Logthis("getting milestones file", "mpcmain", objmilestones)
                ' The milestones file named in the registry is stored both as objMilestonesLinking
                ' and as the shared objmilestones, so Linktaskrow works on that file.
                objMilestonesLinking = Getmilestonesobjectfile(Getregistrysetting("refreshmilestonesfilename", "xxx"))
                objmilestones = objMilestonesLinking
                Logthis("calling linktaskrow", "mpcmain", objmilestones)
                Call MPCLinktasks.Linktaskrow()
                GoTo alldone
            Case "linksymbol", "linksymboldialog"
                MPCLinktasks.Linksymbol()
                If OwnsTheProcess() Then
                    Environment.Exit(0)
                Else
                    Exit Sub
                End If
            Case "export"
                MPCCreateProjFromMiles.Showtheform()
                GoTo alldone
            Case "openpowerpoint"
                MPCPowerPoint.StartPPT()
                GoTo alldone
            Case "generatetaskfile"
                GoTo alldone
        End Select
        ' Defaults for the fall-through path: outline level 1, critical tasks not shown red, date
        ' sensitivity on and baseline off.
        ColumnLeft(1) = "name"
        iOverrideTitle = Getregistrysettinginteger("iOverrideTitle", "0")
        useroutlinelevel = 1
        icriticaltasksRed = 0
        isDateSensitive = 1
        isBaselineOn = 0
        GetMSProjectVersion(objproject)
        ' objmile was taken from MPCMainA.objmilestones at the start, so this acts on that object
        ' even if a branch has since reassigned objmilestones.
        If ProjectInterfaceType <> "copytopowerpointfrommilestones" Then objmile.KeepScheduleOpen()
        If ProjectInterfaceType = "buildppt" Then
            bProjectToPowerPoint = True
            MPCPowerPoint.Copymilestopower()
        End If
' Shared exit for every GoTo alldone: errortext records completion and the local milestones
' reference is released.
alldone:
        errortext = "finish"
        objmile = Nothing
FinalProcessingStageEnd:

    End Sub

    ''' <summary>
    ''' Returns UBound minus one, one less than the number of pairs filled. For example,
    ''' "&lt;A&gt;f1||||&lt;B&gt;f2||||" splits into three elements (UBound 2), the loop fills
    ''' indices 0 and 1, and 1 is returned; the element after the last delimiter is ignored. Fewer
    ''' than two elements shows a message and calls CleanupAndEnd.
    ''' </summary>
    Public Function GetMasterRefreshListFromRegistry(ByVal instring As String) As Integer

        GetMasterRefreshListFromRegistry = 0
        Try
            Dim isstrcount, ispace As Integer
            Dim tempstr As String
            Dim ccstrcount As Integer
            Dim arrstr() As String
            arrstr = Split(instring, "||||")
            GetMasterRefreshListFromRegistry = UBound(arrstr) - 1
            If UBound(arrstr) < 1 Then
                Call DoStandardMessageBox("there is a problem with the file's refresh string")
                Call CleanupAndEnd()
            End If
            For isstrcount = 0 To UBound(arrstr) - 1
                tempstr = arrstr(isstrcount)
                ccstrcount = Len(tempstr)
                ' Example "<A>C:\x.mpp": length 11, ">" at position 3, so the nickname is Mid(1,3)
                ' "<A>", stripped to "A", and the file name is Right(8) "C:\x.mpp". With no ">",
                ' ispace is 0, so the nickname is empty and the file name is the whole element.
                ispace = InStr(tempstr, ">")
                Dim newchars As Integer
                newchars = ccstrcount - ispace
                refreshmultinicknames(isstrcount) = Mid(tempstr, 1, ispace)
                refreshmultifilenames(isstrcount) = Right(tempstr, newchars)
                refreshmultinicknames(isstrcount) = Replace(refreshmultinicknames(isstrcount), "<", "")
                refreshmultinicknames(isstrcount) = Replace(refreshmultinicknames(isstrcount), ">", "")
            Next
        Catch ex As Exception
            Call Logerrormessage("E1", "GetMasterRefreshListFromRegistry")
        End Try

    End Function

End Module

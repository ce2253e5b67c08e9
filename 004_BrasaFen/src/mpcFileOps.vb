' Connects to Microsoft Project through COM automation, opens or attaches to the schedule the run
' needs, and copies task counts, resource names, summary fields and the Project version into
' shared state, then loads a chart template into the milestones object. Every new Project
' application comes from CreateProjectAppResilient, which clears hidden unregistered WINPROJ
' processes, temporarily turns the registry AutoConnect value on, and retries once after a
' recovery step; ShowProjectWindow then uses user32 calls to bring the Project frame forward. Most
' routines log a numbered step before each guarded call and hand off to CleanupAndEnd when Project
' cannot be reached. Results travel through shared variables such as objproject,
' MicrosoftProjectObject, objprojectx, objmilestones, bUsingGetObject and bProjectFileOpened, plus
' registry settings. The open routines must therefore run before GetProjectInformation,
' GetProjectTasks and GetResources read from the project.
Imports BrasaFen.CommonFunctions
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCAltezo
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCWizFns
Imports System.IO
Imports System.Math
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Text

Public Module mpcFileOps
    ''' <summary>
    ''' Resource names collected by GetResources; it is sized to the resource count plus one slot,
    ''' and only the first entries, up to the number of non-null resources, are filled and copied
    ''' into the combo box.
    ''' </summary>
    Private reslist As String()
    ''' <summary>
    ''' ShowWindow command values used by ShowProjectWindow: restore for a minimized window, show
    ''' maximized for any other window.
    ''' </summary>
    Private Const SW_RESTORE As Integer = 9
    Private Const SW_SHOWMAXIMIZED As Integer = 3
    ''' <summary>
    ''' Fallback template fragment: LoadTemplate2 substitutes it when a name stays shorter than five
    ''' characters, when a template file is missing and when a load fails, and UseDefaultTemplate
    ''' returns it.
    ''' </summary>
    Public Const DefaultTemplateName = "finishdatesscattered"
    ''' <summary>
    ''' The user32 imports below let ShowProjectWindow find a WINPROJ top-level window by process
    ''' id, class name or title and bring it forward; the aliases keep the managed names distinct
    ''' from the native entry points.
    ''' </summary>
    Private Declare Function ShowWindowApi Lib "user32.dll" Alias "ShowWindow" (hWnd As IntPtr, nCmdShow As Integer) As Boolean
    Private Declare Function SetForegroundWindowApi Lib "user32.dll" Alias "SetForegroundWindow" (hWnd As IntPtr) As Boolean
    Private Declare Function IsIconicApi Lib "user32.dll" Alias "IsIconic" (hWnd As IntPtr) As Boolean
    ''' <summary>
    ''' Callback type for EnumWindows; a callback that returns False stops the enumeration early,
    ''' which WinprojMainWindow does once it finds the frame window.
    ''' </summary>
    Private Delegate Function EnumWindowsProc(hWnd As IntPtr, lParam As IntPtr) As Boolean
    Private Declare Function EnumWindowsApi Lib "user32.dll" Alias "EnumWindows" (cb As EnumWindowsProc, lParam As IntPtr) As Boolean
    ''' <summary>
    ''' Writes the id of the process that owns the window into pid; WinprojMainWindow compares it
    ''' with the process it is searching for.
    ''' </summary>
    Private Declare Function GetWindowThreadProcessIdApi Lib "user32.dll" Alias "GetWindowThreadProcessId" (hWnd As IntPtr, ByRef pid As Integer) As Integer
    Private Declare Auto Function GetClassNameApi Lib "user32.dll" Alias "GetClassName" (hWnd As IntPtr, buf As StringBuilder, max As Integer) As Integer
    Private Declare Auto Function GetWindowTextApi Lib "user32.dll" Alias "GetWindowText" (hWnd As IntPtr, buf As StringBuilder, max As Integer) As Integer
#Region "get tasks from msproject - used for validation"
    ''' <summary>
    ''' Returns the project's task count after putting Project into a view where tasks can be
    ''' counted. Resource views, network views, Task Usage and Task Form are each replaced by a
    ''' Gantt view, and control then jumps straight to the final count. A project reached by
    ''' GetObject is counted by GetProjectTasksForGetObject instead. Every branch that finds zero
    ''' tasks shows a message, drops both Project references and calls CleanupAndEnd.
    ''' </summary>
    Function GetProjectTasks(objproject As Microsoft.Office.Interop.MSProject.Project) As Integer
        FNname = "GetProjectTasks"
        Logthis("1", "GetProjectTasks", objmilestones)
        GetProjectTasks = 0
        Try
            Logthis("2", "GetProjectTasks", objmilestones)
            ' Each view test sits in its own Try, so a check that throws, for example when
            ' CurrentView cannot be read, only logs and moves on to the next test.
            If IsCurrentViewAresourceView() Then
                ApplyAGanttView(objproject, objmilestones)
                Waitloop(MPCFormsFns.waitlooplength)
                GoTo gettaskcount
            End If
        Catch ex As Exception
            Logerrormessage("E1", "GetProjectTasks")
        End Try
        Try
            If IsCurrentViewANetworkView() Then
                Logthis("3", "GetProjectTasks", objmilestones)
                ApplyAGanttView(objproject, objmilestones)
                Waitloop(MPCFormsFns.waitlooplength)
                GoTo gettaskcount
            End If
        Catch ex As Exception
            Logerrormessage("E2", "GetProjectTasks")
        End Try
        Try
            If objproject.CurrentView = "Task Usage" Then
                Logthis("4", "GetProjectTasks", objmilestones)
                ApplyAGanttView(objproject, objmilestones)
                Waitloop(MPCFormsFns.waitlooplength)
                GoTo gettaskcount
            End If
        Catch ex As Exception
            Logerrormessage("E3", "GetProjectTasks")
        End Try

        Try
            If objproject.CurrentView = "Task Form" Then
                Logthis("5", "GetProjectTasks", objmilestones)
                ApplyAGanttView(objproject, objmilestones)
                Waitloop(MPCFormsFns.waitlooplength)
                GoTo gettaskcount
            End If
            ' For a file bound with GetObject the count comes straight from Tasks, without
            ' changing the view, the outline or the selection.
            If bUsingGetObject = True Then
                Logthis("6", "GetProjectTasks", objmilestones)
                GetProjectTasks = GetProjectTasksForGetObject(objproject)
                Waitloop(MPCFormsFns.waitlooplength)
                Exit Function
            End If
        Catch ex As Exception
            Logerrormessage("E4", "GetProjectTasks")
        End Try
        GetProjectTasks = 0
        FNname = "GetProjectTasks"

        Try
            Logthis("7", "GetProjectTasks", objmilestones)
        Catch ex As Exception
            Logerrormessage("E5", "GetProjectTasks")
            GoTo gettaskcount
        End Try
        ' In resource mode the count is read and the routine exits early, so the outline expansion
        ' and SelectAll steps further down are skipped. The Finally block reads the project-wide
        ' Tasks.Count after the selection count, so the returned number is the whole-project count
        ' whenever that read succeeds.
        If majortypestring = "resource" Then
            Logthis("8", "GetProjectTasks", objmilestones)
            Try
                GetProjectTasks = SmartStringToInt((objproject.activeselection.tasks.count), 0)
                Waitloop(1)
            Catch ex As Exception
                Logerrormessage("11", "GetProjectTasks")
            Finally
                GetProjectTasks = SmartStringToInt((objproject.tasks.count), 0)
                Waitloop(1)
            End Try
            If GetProjectTasks = 0 Then
                DoStandardMessageBox("No tasks in this project.")
                MicrosoftProjectObject = Nothing
                objproject = Nothing
                CleanupAndEnd()
            End If
            Exit Function
        End If
        ' When Tasks cannot be read, a Gantt view is applied and the count is retried at
        ' gettaskcount; the project is treated as empty only when applying the view also throws.
        Try
            Logthis("9", "GetProjectTasks", objmilestones)
            GetProjectTasks = SmartStringToInt(objproject.tasks.count, 0)
            Waitloop(1)
        Catch ex As Exception
            Try
                Logthis("10", "GetProjectTasks", objmilestones)
                ApplyAGanttView(objproject, objmilestones)
                GoTo gettaskcount
            Catch ex2 As Exception
                DoStandardMessageBox("No tasks in this project.")
                MicrosoftProjectObject = Nothing
                objproject = Nothing
                CleanupAndEnd()
            End Try

        End Try

        ' A successful read of zero tasks ends the run the same way as the resource-mode path.
        If GetProjectTasks = 0 Then
            Logthis("11", "GetProjectTasks", objmilestones)
            DoStandardMessageBox("No tasks in this project.")
            MicrosoftProjectObject = Nothing
            objproject = Nothing
            CleanupAndEnd()
        End If
        ' Expanding every outline level and then selecting all rows leaves the whole task list
        ' shown and selected for later steps; failures of either call only log.
        Try
            objproject.Application.OutlineShowSubTasks()
            Waitloop(1)
        Catch ex As Exception
            Logerrormessage("E7", "GetProjectTasks")
        End Try
        Try
            objproject.Application.SelectAll()
            Waitloop(1)
        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "MPCFileOps")
        End Try
' Common end point for every view switch: the count is read again after the switch, and if that
' read throws it is retried once before the user is told Project may be waiting for input.
gettaskcount:
        Try
            GetProjectTasks = SmartStringToInt((objproject.tasks.count), 0)
            Waitloop(1)
            If GetProjectTasks = 0 Then
                Logthis("12", "GetProjectTasks", objmilestones)
                DoStandardMessageBox("No tasks in this project.")
                MicrosoftProjectObject = Nothing
                objproject = Nothing
                CleanupAndEnd()
            End If

            ' With debug messages on, the final count is written to the error log as well.
            If bDebugMessages Then
                Logerrormessage("E1 - number of Tasks: " & GetProjectTasks, "GetProjectTasks")
            End If
        Catch ex As Exception
            Try
                Logthis("12", "GetProjectTasks", objmilestones)
                GetProjectTasks = SmartStringToInt((objproject.tasks.count), 0)
                If GetProjectTasks = 0 Then
                    Logthis("12.1", "GetProjectTasks", objmilestones)
                    DoStandardMessageBox("No tasks in this project.")
                    MicrosoftProjectObject = Nothing
                    objproject = Nothing
                    CleanupAndEnd()
                End If
            Catch ex2 As Exception
                Logerrormessage("Trouble communicating with Microsoft Project.  Please check to see if Project is waiting for input.", "GetProjectTasks")
                DoStandardMessageBox("Trouble communicating with Microsoft Project.  Please check to see if Project is waiting for input.")
                MicrosoftProjectObject = Nothing
                objproject = Nothing
                CleanupAndEnd()
            End Try

        End Try
    End Function
#End Region
#Region "get tasks from msproject after GetObject - used for validation"
    ''' <summary>
    ''' Counts the tasks of a project reached through GetObject; if Tasks cannot be read, an error
    ''' message is shown, CleanupAndEnd is called and the result stays 0.
    ''' </summary>
    Function GetProjectTasksForGetObject(objproject As Microsoft.Office.Interop.MSProject.Project) As Integer
        GetProjectTasksForGetObject = 0
        FNname = "GetProjectTasksForGetObject"
        Logthis("1", "GetProjectTasksForGetObject", objmilestones)
        Try
            GetProjectTasksForGetObject = SmartStringToInt((objproject.tasks.count), 0)
            Logthis("1 - number of Tasks: " & GetProjectTasksForGetObject & " getprojecttasksforgetobject", "GetProjectTasksForGetObject", objmilestones)
        Catch ex As Exception
            errortext = "Can not get tasks from MS Project - Function GetProjectTasks"
            DoStandardMessageBox(errortext)
            CleanupAndEnd()
        End Try
    End Function
#End Region
#Region "Get other pieces of information from MS Project File"
    ''' <summary>
    ''' Lets the user pick a Project Server schedule and reports the outcome through two registry
    ''' values. On success projectserverfilename holds the chosen project name and
    ''' projectserverfilenameselectok is 1; on failure the name value carries an error text and the
    ''' flag is 2. Both paths end in CleanupAndEnd.
    ''' </summary>
    Sub FileOpenProjectServerListItem()
        FNname = "FileOpenProjectServerListItem"
        Dim errornumber As String = ""
        Logthis("1", "FileOpenProjectServerListItem", objmilestones)
        Dim projectservername = ""
        ' The milestones object is located by the file name stored under currentmilestonesfilename
        ' and is activated before the selection runs.
        Dim projectname = Getregistrysetting("currentmilestonesfilename", "")
        Try
            objmilestones = Getmilestonesobjectfile(projectname)
            objmilestones.activate()
        Catch
            errortext = "Trouble getting milestones object: " & projectname
            Logerrormessage(errortext, "FileOpenProjectServerListItem")
            GoTo Failed
        End Try
        Logthis("2", "FileOpenProjectServerListItem", objmilestones)
        projectservername = Getprojectserverselection()
        ' This tag is appended to the failure text written to the registry, so a failure after
        ' this point reports 5 and an earlier one an empty tag.
        errornumber = "5"
        Saveregistrysetting("projectserverfilename", projectservername)
        Saveregistrysetting("projectserverfilenameselectok", "1")
        Waitloop(3)
        Try
            Logthis("3", "FileOpenProjectServerListItem", objmilestones)
            objmilestones.masterschedulenameisready()
        Catch
            Logerrormessage("Trouble with masterschedulenameisready" & projectname, "FileOpenProjectServerListItem")
            GoTo Failed
        End Try
        GoTo Ok
Failed:
        Logerrormessage("E1", "got an error " & errornumber & "fileopenprojectserverlistitem")
        ' Err.Description holds the message of the exception caught last; it follows the tag, so
        ' the stored value reads errorgetprojectserverselection, then the tag, a space and the
        ' message.
        Dim errtxt = Err.Description
        Saveregistrysetting("projectserverfilename", "errorgetprojectserverselection" & errornumber & " " & errtxt)
        Saveregistrysetting("projectserverfilenameselectok", "2")
        objmilestones = 0
        CleanupAndEnd()
        Exit Sub
Ok:
        CleanupAndEnd()
    End Sub
    ''' <summary>
    ''' Only a Nothing reference counts as a failure here; a live object passes whether or not
    ''' Project responds. The Try also covers the message box call, so a failure while showing it
    ''' still reaches CleanupAndEnd.
    ''' </summary>
    Public Sub Checkprojectobject(projectobject As Object)
        FNname = "checkprojectobject"
        Logthis("1", "checkprojectobject", objmilestones)
        Try
            If projectobject Is Nothing Then
                Logerrormessage("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.", "Checkprojectobject")
                objmilestones.displaymessagebox("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.")
                CleanupAndEnd()
            End If
        Catch ex As Exception
            objmilestones.displaymessagebox("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.")
            CleanupAndEnd()
        End Try


    End Sub
    ''' <summary>
    ''' Same Nothing test as Checkprojectobject, but without its own Try and with a message
    ''' suggesting the schedule be opened in Project first; callers wrap the call in their own Try.
    ''' </summary>
    Public Sub Checkprojectobjectfinalwarning(projectobject As Object)
        FNname = "checkprojectobjectfinalwarning"
        Logthis("1", "checkprojectobjectfinalwarning", objmilestones)
        If projectobject Is Nothing Then
            Logerrormessage("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.", "Checkprojectobjectfinalwarning")
            objmilestones.displaymessagebox("Having trouble communicating with Microsoft Project.  Try opening your Microsoft Project schedule prior to bringing into Milestones.")
            CleanupAndEnd()
        End If


    End Sub
    ''' <summary>
    ''' Registry path, under HKEY_CURRENT_USER, of the Settings key whose AutoConnect value
    ''' EnsureProjectAutoConnect changed from No to Yes; empty when nothing is pending, and cleared
    ''' by RestoreProjectAutoConnect after its one restore.
    ''' </summary>
    Private mAutoConnectFlippedKey As String = ""
    ''' <summary>
    ''' Stays True for the rest of the run once AutoConnect was flipped, so
    ''' RestoreProjectAutoConnectAfterExit still acts after the immediate restore has cleared the
    ''' key path.
    ''' </summary>
    Private mAutoConnectFlippedThisSession As Boolean = False
    ''' <summary>
    ''' When no Project is running and no profile is marked Default = Yes, flips the versioned
    ''' AutoConnect setting from No to Yes so the login picker does not block automation with the
    ''' Computer default account. If something of Project is up, the registry is left alone.
    ''' </summary>
    Private Sub EnsureProjectAutoConnect()
        Try
            If Process.GetProcessesByName("WINPROJ").Length > 0 Then Exit Sub ' something of Project is up registry untouched
            ' Without a version the key path cannot be built, so an empty version skips the whole
            ' step.
            Dim ver As String = ProjectOfficeVersion()
            If Len(ver) = 0 Then Exit Sub
            Dim keypath As String = "Software\Microsoft\Office\" & ver & "\MS Project"
            Using profiles As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keypath & "\Profiles")
                If profiles IsNot Nothing Then
                    ' Any profile whose Default value reads yes, in any letter case, ends the
                    ' routine; a missing Default value is read as No.
                    For Each pname As String In profiles.GetSubKeyNames()
                        Using prof As Microsoft.Win32.RegistryKey = profiles.OpenSubKey(pname)
                            If prof IsNot Nothing AndAlso LCase(CStr(prof.GetValue("Default", "No")) & "") = "yes" Then Exit Sub ' the named account is used
                        End Using
                    Next
                End If
            End Using
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keypath & "\Settings", True)
                If key Is Nothing Then Exit Sub
                ' Only an explicit No is changed; a missing value, read as an empty string, or any
                ' other value is left as it is and nothing is recorded for a later restore.
                If LCase(CStr(key.GetValue("AutoConnect", "")) & "") = "no" Then
                    key.SetValue("AutoConnect", "Yes", Microsoft.Win32.RegistryValueKind.String)
                    mAutoConnectFlippedKey = keypath & "\Settings"
                    mAutoConnectFlippedThisSession = True ' restored on Project exit not right after launch
                    Try
                        Logthis2("Project AutoConnect was No with Computer as the default account; set to Yes for this launch so the Login picker does not block automation (restored once Project is up)", objmilestones)
                    Catch
                    End Try
                End If
            End Using
        Catch ex As Exception
            ' Any registry or process error is logged and leaves AutoConnect as it was found.
            Logerrormessage("E1 " & ex.Message, "EnsureProjectAutoConnect")
        End Try
    End Sub
    ''' <summary>
    ''' Puts the versioned AutoConnect setting back to No once Project is up, restoring the
    ''' user's own setting. Keyed to the value this run flipped.
    ''' </summary>
    Private Sub RestoreProjectAutoConnect()
        ' Nothing to undo unless EnsureProjectAutoConnect recorded a key path during this launch
        ' attempt.
        If Len(mAutoConnectFlippedKey) = 0 Then Exit Sub
        Try
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(mAutoConnectFlippedKey, True)
                ' The value is written back as No without reading it first, because No is the only
                ' value EnsureProjectAutoConnect ever changes.
                If key IsNot Nothing Then key.SetValue("AutoConnect", "No", Microsoft.Win32.RegistryValueKind.String)
            End Using
            Try
                Logthis2("Project AutoConnect restored to No", objmilestones)
            Catch
            End Try
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "RestoreProjectAutoConnect")
        End Try
        ' Clearing the path makes a second call do nothing; it runs even when the write failed, so
        ' a failed restore is not retried by this routine.
        mAutoConnectFlippedKey = ""
    End Sub
    ''' <summary>
    ''' Waits up to 8 seconds for WINPROJ to exit, then puts AutoConnect back to No if it is Yes,
    ''' so the flipped value does not persist. Runs only for the session that flipped it.
    ''' </summary>
    Public Sub RestoreProjectAutoConnectAfterExit()
        ' Skips entirely unless this run flipped AutoConnect at some point.
        If Not mAutoConnectFlippedThisSession Then Exit Sub
        Try
            ' Polls the process list every 250 ms for up to 8 seconds, at most about 32 checks; if
            ' Project is still running at the deadline the restore goes ahead anyway.
            Dim deadline As DateTime = DateTime.Now.AddSeconds(8)
            Do While DateTime.Now < deadline
                If Process.GetProcessesByName("WINPROJ").Length = 0 Then Exit Do
                Threading.Thread.Sleep(250)
            Loop
            ' The version is worked out again rather than taken from the stored key path, which
            ' RestoreProjectAutoConnect may already have cleared.
            Dim ver As String = ProjectOfficeVersion()
            If Len(ver) = 0 Then Exit Sub
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & ver & "\MS Project\Settings", True)
                ' Only a current Yes is changed back; a No already written by the immediate
                ' restore is left alone.
                If key IsNot Nothing AndAlso LCase(CStr(key.GetValue("AutoConnect", "")) & "") = "yes" Then
                    key.SetValue("AutoConnect", "No", Microsoft.Win32.RegistryValueKind.String)
                    Try
                        Logthis2("Project AutoConnect restored to No after Project exit", objmilestones)
                    Catch
                    End Try
                End If
            End Using
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "RestoreProjectAutoConnectAfterExit")
        End Try
    End Sub
    ''' <summary>
    ''' Project version key name from the Office registry: the number after "\Office" in the
    ''' WINPROJ exe path (found through its COM registration) plus ".0"; without such a path,
    ''' the highest version key that actually holds Project settings.
    ''' </summary>
    Private Function ProjectOfficeVersion() As String
        Try
            ' Example: a registered server path ending in \Office16\WINPROJ.EXE matches with group
            ' 16 and yields 16.0. An empty path from GetWinprojExePath simply does not match and
            ' leads to the registry scan.
            Dim mOff As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(GetWinprojExePath(), "\\Office(\d+)\\", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If mOff.Success Then Return mOff.Groups(1).Value & ".0"
            Dim best As Double = 0.0
            Using office As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office")
                If office IsNot Nothing Then
                    ' Fallback scan: each subkey name is parsed as a number with the invariant
                    ' culture, so names such as Common are skipped, and only versions that have an
                    ' MS Project\Settings key compete. With 15.0 and 16.0 present but only 16.0
                    ' holding Settings, best becomes 16 and the result is 16.0.
                    For Each skn As String In office.GetSubKeyNames()
                        Dim ver As Double
                        If Double.TryParse(skn, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, ver) Then
                            Using vk As Microsoft.Win32.RegistryKey = office.OpenSubKey(skn & "\MS Project\Settings")
                                If vk IsNot Nothing AndAlso ver > best Then best = ver
                            End Using
                        End If
                    Next
                End If
            End Using
            ' best stays 0 when no version qualified, which gives the empty result that the
            ' AutoConnect routines treat as unknown.
            If best > 0 Then Return best.ToString("0.0", Globalization.CultureInfo.InvariantCulture)
        Catch
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Starts a new Project application in a fixed order: clear hidden unregistered instances,
    ''' enable AutoConnect, call CreateObject, then put AutoConnect back. If the first CreateObject
    ''' throws, RecoverMsProjectAutomation runs and CreateObject is tried exactly once more. A
    ''' second failure is logged and Nothing is returned instead of an exception, so callers must
    ''' test the result for Nothing.
    ''' </summary>
    Public Function CreateProjectAppResilient() As Object
        ' First clear hidden, unregistered Project instances: if Project opened hidden from a
        ' prior launch and was never registered, CreateObject fails with "Project could not be started".
        ClearWedgedProjectAutomation()
        ' AutoConnect must be on for Project to come up from automation - ensure before the launch
        EnsureProjectAutoConnect()
        Try
            Dim projectapplication = CreateObject("MSProject.Application")
            RestoreProjectAutoConnect() ' leave the user's setting as found
            Return projectapplication
        Catch innerex As Exception
            ' CreateObject can still fail for a marginal automation server state.
            ' Recover before giving up.
            Try
                Logthis2("CreateObject(MSProject) failed: " & innerex.Message & " -- attempting automation recovery", objmilestones)
            Catch
            End Try
            ' The Boolean result of the recovery is not checked; the retry below alone decides
            ' success.
            RecoverMsProjectAutomation()
            Try
                Dim projectapplication = CreateObject("MSProject.Application")
                RestoreProjectAutoConnect() ' leave the user's setting as found
                Return projectapplication
            Catch ex2 As Exception
                RestoreProjectAutoConnect() ' even a failed launch leaves the setting as found
                Logerrormessage("E - recovery retry failed: " & ex2.Message, "CreateProjectAppResilient")
                Return Nothing
            End Try
        End Try
    End Function
    ''' <summary>
    ''' Kills hidden, unregistered Project instances - WINPROJ processes with no main window,
    ''' up for at least 20 seconds - so the next automation request is not offered a broken
    ''' instance. Nothing is touched while a responsive Project with a main window is up or
    ''' while an instance is registered in the Running Object Table.
    ''' </summary>
    Public Sub ClearWedgedProjectAutomation()
        Try
            ' A responsive instance with a main window means automation is working, so nothing is
            ' killed.
            If InteractiveWinprojReady() Then Exit Sub
            ' unregistered candidates must have been up at least 20 seconds - this module's
            ' CreateObject launch path brings Project up well inside that window
            Dim candidates As New List(Of Process)
            ' Candidates are WINPROJ processes with no main window handle; a process whose handle
            ' cannot be read is skipped.
            For Each wp As Process In Process.GetProcessesByName("WINPROJ")
                Try
                    If wp.MainWindowHandle = IntPtr.Zero Then candidates.Add(wp)
                Catch
                End Try
            Next
            If candidates.Count = 0 Then Exit Sub
            Dim registered As Boolean = False
            ' GetActiveObject throws when no Project is registered in the Running Object Table,
            ' which leaves registered False; when one is registered the hidden processes are left
            ' alone.
            Try
                Dim ropa As Object = GetActiveObject("MSProject.Application")
                registered = ropa IsNot Nothing
                Try
                    Runtime.InteropServices.Marshal.ReleaseComObject(ropa) ' GetActiveObject added a reference
                Catch
                End Try
            Catch
            End Try
            If registered Then Exit Sub ' a registered instance is serving which is fine
            Dim killedCount As Integer = 0
            For Each wp As Process In candidates
                Try
                    ' Example: a hidden process started 12 seconds ago is kept, one started 45
                    ' seconds ago is killed. A StartTime or Kill failure for one process is
                    ' swallowed, so the remaining candidates are still tried.
                    If (DateTime.Now - wp.StartTime).TotalSeconds < 20 Then Continue For ' this launch's own instance
                    wp.Kill()
                    killedCount += 1
                Catch
                End Try
            Next
            If killedCount > 0 Then
                Try
                    Logthis2("cleared " & killedCount & " hidden, unregistered WINPROJ instance(s) before asking for Microsoft Project", objmilestones)
                Catch
                End Try
                ' The pause is taken only after at least one kill, before the caller goes on to
                ' request a new Project.
                Threading.Thread.Sleep(800)
            End If
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "ClearWedgedProjectAutomation")
        End Try
    End Sub
    ''' <summary>
    ''' Recovers the Microsoft Project automation server when CreateObject("MSProject.Application")
    ''' fails, typically after a prior instance ended uncleanly and left a hidden -Embedding
    ''' instance behind. Kills the WINPROJ processes started with -Embedding; unless a responsive
    ''' Project with a main window is then up, starts the Project executable directly and waits
    ''' up to 30 seconds for a responsive instance.
    ''' </summary>
    Public Function RecoverMsProjectAutomation() As Boolean
        Try
            ' kill every WINPROJ started with -Embedding
            Dim killed As Boolean = False
            Try
                ' WMI supplies each WINPROJ command line, which the Process class does not expose
                ' for other processes; only processes whose command line contains -embedding, in
                ' any letter case, are killed.
                Using searcher As New System.Management.ManagementObjectSearcher("SELECT ProcessId, CommandLine FROM Win32_Process WHERE Name = 'WINPROJ.EXE'")
                    For Each m As System.Management.ManagementObject In searcher.Get()
                        Dim cmdLine As String = TryCast(m("CommandLine"), String)
                        If cmdLine IsNot Nothing AndAlso InStr(LCase(cmdLine), "-embedding") > 0 Then
                            Try
                                Process.GetProcessById(CInt(m("ProcessId"))).Kill()
                                killed = True
                            Catch
                            End Try
                        End If
                    Next
                End Using
            Catch wmiEx As Exception
                ' WMI enumeration failed - log it
                Dim msg3 As String = "E - WMI enumerate/kill: " & wmiEx.Message
                Logerrormessage(msg3, "RecoverMsProjectAutomation")
            End Try
            ' The pause follows only when at least one process was killed.
            If killed Then Threading.Thread.Sleep(800)
            ' a visible human-launched instance is already healthy nothing to recover
            If InteractiveWinprojReady() Then Return True
            ' relaunch the Project executable directly, a bare launch not -Embedding
            Dim exePath As String = GetWinprojExePath()
            If Len(exePath) > 0 AndAlso IO.File.Exists(exePath) Then
                Try
                    Process.Start(exePath)
                Catch fex As Exception
                    Dim msg4 As String = "E - launch: " & fex.Message
                    Logerrormessage(msg4, "RecoverMsProjectAutomation")
                End Try
            End If
            ' wait for a responsive instance
            Dim deadline As DateTime = DateTime.Now.AddSeconds(30)
            Do While DateTime.Now < deadline
                If InteractiveWinprojReady() Then Return True
                Call Threading.Thread.Sleep(500)
            Loop
            Return InteractiveWinprojReady()
        Catch ex As Exception
            Dim msg5 As String = "E1"
            Logerrormessage(msg5, "RecoverMsProjectAutomation")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' True if a responsive WINPROJ instance with a main window already exists. Used by
    ''' RecoverMsProjectAutomation to avoid disturbing a healthy user-launched instance.
    ''' </summary>
    Private Function InteractiveWinprojReady() As Boolean
        ' Every WINPROJ process is checked; a per-process error, such as a process exiting during
        ' the check, is skipped, and an error listing the processes gives False.
        Try
            For Each wp As Process In Process.GetProcessesByName("WINPROJ")
                Try
                    If wp.MainWindowHandle <> IntPtr.Zero AndAlso wp.Responding Then
                        Return True
                    End If
                Catch
                End Try
            Next
        Catch
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Resolves the COM-registered MSProject.Application server path (normally
    ''' ...\Office1n\WINPROJ.EXE): the CLSID under ClassesRoot, then that CLSID's
    ''' LocalServer32 default value. Returns "" on failure so the caller
    ''' can skip direct launch cleanly.
    ''' </summary>
    Private Function GetWinprojExePath() As String
        Try
            Dim clsid As String = ""
            ' The default value of the ProgID's CLSID subkey holds the class id, which is then
            ' looked up under CLSID for its LocalServer32 command.
            Using kt As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("MSProject.Application\CLSID")
                If kt IsNot Nothing Then clsid = CStr(kt.GetValue(""))
            End Using
            If Len(clsid) = 0 Then Return ""
            Dim exe As String = ""
            Using kl As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("CLSID\" & clsid & "\LocalServer32")
                If kl IsNot Nothing Then exe = CStr(kl.GetValue(""))
            End Using
            If exe Is Nothing Then Return ""
            ' Example: a LocalServer32 value of a quoted WINPROJ.EXE path followed by /automation
            ' loses its quotes and is cut right after the first .exe, found case-insensitively, so
            ' the arguments are dropped. A value without .exe is returned trimmed but otherwise
            ' unchanged.
            exe = Trim(Replace(exe, """", ""))
            Dim idx As Integer = InStr(LCase$(exe), ".exe")
            If idx > 0 Then exe = Left$(exe, idx + 3)
            Return exe
        Catch
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Opens MSProjectFileName in a newly created Project application, or hands the special file
    ''' name to FileOpenProjectServerObject. Each step has its own Try that reports the trouble
    ''' through the milestones object and calls CleanupAndEnd, and a fileopen result of false also
    ''' goes to CleanupAndEnd. On success objprojectx holds the application, objproject and
    ''' objprojectnew the active project, and bProjectFileOpened is set.
    ''' </summary>
    Public Sub Fileopenprojectobjectrefresh()
        Dim refreshstring As String
        Dim tempobjmilestones
        ' The calls to the milestones object below go through this local copy of the objmilestones
        ' reference.
        tempobjmilestones = objmilestones


        Try

            Logthis("1", "fileopenprojectobjectrefresh", objmilestones)
            FNname = "fileopenprojectobjectrefresh"
            ' The name "Cyvovex Opens the File.mpp" sends the open through the Project Server path
            ' instead of a named file.
            If MSProjectFileName = "Cyvovex Opens the File.mpp" Then
                Logthis("1.1", "FileOpenProjectServerObject", objmilestones)
                tempobjmilestones.minimizewindow()
                FileOpenProjectServerObject()
                GoTo Fini
            End If
        Catch
            tempobjmilestones.displaymessagebox("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.")
            CleanupAndEnd()

        End Try

        Try
            Logthis("2", "fileopenprojectobjectrefresh", objmilestones)
            tempobjmilestones.createmodelessmessage("opening Microsoft Project File")

        Catch
            tempobjmilestones.displaymessagebox("Having trouble communicating with Milestones object.")
            CleanupAndEnd()

        End Try

        Try
            Logthis("3", "fileopenprojectobjectrefresh", objmilestones)

            MicrosoftProjectObject = CreateProjectAppResilient()

        Catch
            tempobjmilestones.displaymessagebox("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.")
            Logerrormessage("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.", "FileOpenProjectObjectRefresh")
            CleanupAndEnd()
        End Try
        Try
            Logthis("4", "fileopenprojectobjectrefresh", objmilestones)

            ' Checkprojectobject handles a Nothing application and its own message failures
            ' itself; this Try only logs anything else that escapes.
            Checkprojectobject(MicrosoftProjectObject)
        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "MPCFileOps")
        End Try

        Try
            Logthis("5", "fileopenprojectobjectrefresh", objmilestones)

            BringProjectInFront(MicrosoftProjectObject)
        Catch
            Logerrormessage("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.", "FileOpenProjectObjectRefresh")
            tempobjmilestones.displaymessagebox("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.")
            CleanupAndEnd()
        End Try

        Try
            Logthis("6", "fileopenprojectobjectrefresh", objmilestones)

            Checkprojectobjectfinalwarning(MicrosoftProjectObject)
            objprojectx = MicrosoftProjectObject
            Logthis("6.1 - get project object " & MSProjectFileName, "fileopenprojectobjectrefresh", objmilestones)
        Catch
            tempobjmilestones.displaymessagebox("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.")
            Logerrormessage("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.", "fileopenprojectobjectrefresh")
            CleanupAndEnd()

        End Try
        ' Value used only when fileopen throws, a path that has already called CleanupAndEnd.
        refreshstring = "true"

        Try
            Logthis("7", "fileopenprojectobjectrefresh", objmilestones)

            refreshstring = objprojectx.fileopen(MSProjectFileName)
        Catch
            Logerrormessage("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.", "fileopenprojectobjectrefresh")
            tempobjmilestones.displaymessagebox("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.")
            CleanupAndEnd()
        End Try


        Try
            Logthis("8", " fileopenprojectobjectrefresh", objmilestones)
            objproject = objprojectx.activeproject
            objprojectnew = objproject
            ' Reading Application.Version makes a COM call on the new project, so an unusable
            ' project reference lands in the Catch below.
            Smartstringtodouble(objprojectnew.Application.Version)
            tempobjmilestones.destroymodelessmessage()
            ' A false result from fileopen, compared case-insensitively, ends the run through
            ' CleanupAndEnd.
            If LCase(refreshstring) = "false" Then
                CleanupAndEnd()
            End If
            tempobjmilestones.maximizewindow()
        Catch
            Logerrormessage("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.", "fileopenprojectobjectrefresh")
            tempobjmilestones.displaymessagebox("Having trouble communicating with Microsoft Project.  Please check Project to make sure it is not waiting for a response from you.")
            CleanupAndEnd()
        End Try
        tempobjmilestones = Nothing
' The special-name path jumps here too, so bProjectFileOpened is set after the server open as well
' as after the file open.
Fini:
        errortext = "finish"
        errortext = "finish"
        bProjectFileOpened = True
        errortext = "finish"
    End Sub
    ''' <summary>
    ''' Returns the name of the project the user opens in a newly created, visible Project
    ''' application and saves it under projectserverfilename. It returns error when the open reports
    ''' false or the name cannot be read. The open call passes no file name, so the file is chosen
    ''' inside Project. Long Waitloop pauses separate the steps, and both shared Project references
    ''' are cleared at the end.
    ''' </summary>
    Function Getprojectserverselection() As String
        FNname = "getprojectserverselection"
        Logthis("1", "getprojectserverselection", objmilestones)

        Getprojectserverselection = "error"
        Try
            MicrosoftProjectObject = CreateProjectAppResilient()
            MicrosoftProjectObject.Visible = True
            Waitloop(30)
            MicrosoftProjectObject.ActiveProject.Application.AppMinimize()
        Catch ex As Exception
            Logerrormessage("E1", "getprojectserverselection")
        End Try
        ' Checkprojectobject runs only when creation produced Nothing; the final warning check
        ' below runs in every case.
        If MicrosoftProjectObject Is Nothing Then
            Try
                Checkprojectobject(MicrosoftProjectObject)
            Catch ex As Exception
                Logerrormessage("E2", "getprojectserverselection")

            End Try
        End If
        Try
            Checkprojectobjectfinalwarning(MicrosoftProjectObject)
        Catch ex As Exception
            Logerrormessage("E3 ", "getprojectserverselection")
        End Try

        Try
            Call MicrosoftProjectObject.AppRestore()
        Catch ex As Exception
            Logerrormessage("E5", "getprojectserverselection")
        End Try
        Try

            Dim projmsg As String = MicrosoftProjectObject.FileOpenEx

            Waitloop(30)
            ' A false result jumps past reading the name, so the function returns error.
            If LCase(projmsg) = "false" Then
                GoTo skipline
            End If
        Catch
            MsgBox("Unable to access the selected Project File")
            CleanupAndEnd()
        End Try
        Try
            Waitloop(30)
        Catch ex As Exception
            Logerrormessage("E7", "getprojectserverselection")
        End Try
        Try

            Getprojectserverselection = MicrosoftProjectObject.activeproject.name
            Waitloop(30)
            Saveregistrysetting("projectserverfilename", Getprojectserverselection)
        Catch
            Logerrormessage("E8", "getprojectserverselection")
        End Try
skipline:
        errortext = "finish"
        errortext = "finish"
        bProjectFileOpened = True
        Try
            ' Both shared references are cleared after the minimize; if the minimize throws, the
            ' Catch only logs and both keep their values.
            objprojectx.activeproject.application.appminimize()
            MicrosoftProjectObject = Nothing
            objprojectx = Nothing
        Catch ex As Exception
            Logerrormessage("E10", "getprojectserverselection")
        End Try
        errortext = "finish"

    End Function

    ''' <summary>
    ''' The result may be Nothing, because CreateProjectAppResilient returns Nothing after a failed
    ''' retry.
    ''' </summary>
    Public Sub GetAProjectAppObject()
        MicrosoftProjectObject = CreateProjectAppResilient()
    End Sub
    ''' <summary>
    ''' Reads registry settings, opens the project through FileOpenProjectObject unless the input is
    ''' an XML file, and in resource mode switches to a resource view and loads the Resources
    ''' collection. A project with no resources only triggers a message; the run continues.
    ''' </summary>
    Public Sub GetTheProjectObject()
        FNname = "GetTheProjectObject"
        Logthis("1", "GetTheProjectObject", objmilestones)

        errortext = "start"
        objmilestones = objmilestonestemp
        GetRegistrySettings()
        If bIsFileXML Then
            GoTo fini1
        End If
        FileOpenProjectObject()
        ' This local objprojectx hides the shared variable of that name for the rest of the
        ' routine, so the shared application reference is not changed here.
        Dim objprojectx As Microsoft.Office.Interop.MSProject.Project
        objprojectx = objproject
        ' Nothing more is read when the open did not mark the file as opened.
        If bProjectFileOpened = False Then
            GoTo skip1
        End If
        ' added to keep from breaking when not in project mode
        Try
            resources = objprojectx.resources
            If majortypestring = "resource" Then
                ApplyAResourceView()
                resources = objprojectx.Resources
                If resources.count < 1 Then
                    objmilestones.DisplayMessageBox("There are no resources in this MS Project file")
                Else
                    majortypestring = "resource"


                End If
            End If
        Catch ex As Exception
            Logerrormessage("E1", "Gettheprojectobject")

        End Try

        ' The resource view and Resources read are repeated outside the first Try, so they are
        ' tried again even when the count check above threw.
        Try
            If majortypestring = "resource" Then
                ApplyAResourceView()
                resources = objprojectx.Resources
            End If
        Catch ex As Exception
            Logerrormessage("E2", "Gettheprojectobject")
        End Try

skip1:
fini1:
        errortext = "finish"


    End Sub

    ''' <summary>
    ''' Fills the wizard's extra list with resource names and copies task count, title, subject and
    ''' start and finish dates into shared fields; XML inputs skip all of it. The first block stores
    ''' the right application reference in objprojectx and is retried when it throws. After the last
    ''' retry the process exits if this program owns it; otherwise the routine returns.
    ''' </summary>
    Public Sub GetResources(ByVal objproject As Microsoft.Office.Interop.MSProject.Project)
        FNname = "getresources"
        Dim resource, b, c As Integer

        If BrasaFen.MPCXml.AreWeOpeninganXMLfile() Then
            bIsFileXML = True
        End If
        If bIsFileXML Then
            GoTo fini
        End If
        MSProjectFileName = Getregistrysetting("MSProjectFileName", "")
        Logthis("1", "getresources", objmilestones)
        objmilestones = objmilestonestemp

        ' c counts retries: starting at 0 and checked against 20, the block runs at most 21 times
        ' before giving up.
        c = 0
start:
        Try
            Waitloop(waitlooplength)
            If projectinterfacetype = "buildfromproject" Then
                objprojectx = MicrosoftProjectObject
            Else
                objprojectx = objproject
            End If

            objmilestones.destroymodelessmessage()
            Getregistrysettinginteger("fileopened", "0")

        Catch ex As Exception
            Logerrormessage("E1", "getresources")
            GoTo startagain

        End Try
        GoTo fini99
startagain:
        If c < 20 Then
            c = c + 1
            GoTo start
        Else
            Logerrormessage("E1", "GetObject failing. Process ended.")
            If OwnsTheProcess() Then
                System.Environment.Exit(0)
            Else
                Return
            End If

        End If
fini99:
        objmilestones.destroymodelessmessage()

        If bIsFileXML = False Then
            Refreshstatusform("Opening MS Project Schedule: " & MSProjectFileName, objmilestones)
        End If
        Try

            If bIsFileXML Then GoTo fini
            resource = 0
            ' A project with no resources jumps to skipline, past the clear below, so the combo
            ' box keeps its earlier items.
            If objproject.resources.Count < 1 Then GoTo skipline
            Refreshstatusform("Getting MS Project Resources", objmilestones)

            ' ReDim with the count as upper bound gives count + 1 slots, for example 5 resources
            ' give indexes 0 to 5; resource counts only the non-null entries actually stored.
            ReDim reslist(SmartStringToInt(objproject.resources.count, 0))
            If objproject.resources.count >= 1 Then
                For Each resourceitem As Object In objproject.resources
                    If resourceitem IsNot Nothing Then
                        reslist(resource) = resourceitem.Name
                        resource = resource + 1
                    End If
                Next
            End If

        Catch
            Logerrormessage("E2", "getresources")
        End Try
        With FormWizardChartTypes.CBExtraList
            .Items.Clear()

        End With
        ' Only slots 0 to resource - 1 are added, so null resources leave no gaps in the list.
        If resource > 0 Then
            For b = 0 To resource - 1
                FormWizardChartTypes.CBExtraList.Items.Add(reslist(b))
            Next
        End If
skipline:
        Try
            ' These reads run even after a failure above; a throw stops at the first failing
            ' property and leaves the later fields unchanged.
            nProjectTaskCount = SmartStringToInt((objproject.tasks.count), 0)
            ProjectTitle = objproject.Title
            ProjectSubject = objproject.Subject
            ProjectStartDate = objproject.ProjectStart
            Refreshstatusform("Opening MS Project Schedule: " & MSProjectFileName, objmilestones)
            ProjectFinishDate = objproject.ProjectFinish
        Catch
            Logerrormessage("E3", "getresources")
        End Try

fini:
    End Sub

    ''' <summary>
    ''' Binds directly to the schedule file with GetObject, makes Project visible and maximized, and
    ''' falls back to CreateProjectAppResilient plus FileOpenEx when the bind throws. A missing file
    ''' ends the run after a message. For an update-project run the file name comes from
    ''' ExportUpdateProjectFileName instead. bUsingGetObject is set, which makes GetProjectTasks
    ''' count tasks without touching views.
    ''' </summary>
    Public Sub GetTheNamedProjectFileObject()
        Dim refreshstring As String, refreshstringxx As String
        Dim msouttemplatex As String
        FNname = "GetTheNamedProjectFileObject"
        Logthis("1", "GetTheNamedProjectFileObject", objmilestones)
        msouttemplatex = Getregistrysetting("MSProjectFileName", "")
        refreshstring = ""
        ' The status text has three lines: the opening notice, a blank line and a hint to check
        ' Project for prompts.
        refreshstring = refreshstring & vbCrLf & "Opening Microsoft Project File"
        refreshstringxx = " "
        refreshstring = refreshstring & vbCrLf & refreshstringxx
        refreshstringxx = "If this message remains for more than a few seconds please check Microsoft Project to see if it needs help opening the file"
        refreshstring = refreshstring & vbCrLf & refreshstringxx
        If projectinterfacetype = "updateprojectfrommilestones" Then
            MSProjectFileName = Getregistrysetting("ExportUpdateProjectFileName", "")
        End If
        Try
            ' FileExistsCheck is guarded, so a throw inside it only logs and the open is still
            ' attempted.
            If FileExistsCheck(MSProjectFileName) = False Then
                objmilestones.displaymessagebox("Trouble finding file: " & MSProjectFileName)
                CleanupAndEnd()
                If OwnsTheProcess() Then
                    System.Environment.Exit(0)
                Else
                    Return
                End If
            End If
        Catch ex As Exception
            Logerrormessage("E1 - file: " & MSProjectFileName, "FileOpenProjectObject")
        End Try

        bUsingGetObject = True
        objmilestones.createmodelessmessage(refreshstring)
        Try
            ' GetObject with a path yields the project document, so the window is reached through
            ' its Parent application and the application itself is made visible and maximized.
            objproject = GetObject(MSProjectFileName)
            objproject.Application.Visible = True
            objproject.Parent.windows(1).visible = True
            objproject.Application.AppMaximize()
            Waitloop(MPCPowerPoint.waitloopfactor)
            Logthis("11", "GetTheNamedProjectFileObject", objmilestones)
            Logthis("12", "GetTheNamedProjectFileObject", objmilestones)
            objmilestones.destroymodelessmessage()
            Logthis("12.1", "GetTheNamedProjectFileObject", objmilestones)
        Catch
            Try
                objproject = Nothing
                ' An existing application object is reused; only a missing one is created.
                If MicrosoftProjectObject Is Nothing Then
                    Logthis("13", "GetTheNamedProjectFileObject", objmilestones)
                    MicrosoftProjectObject = CreateProjectAppResilient()
                End If

                Logthis("14", "GetTheNamedProjectFileObject", objmilestones)

                MicrosoftProjectObject.FileOpenEx(MSProjectFileName)
                Logthis("15", "GetTheNamedProjectFileObject", objmilestones)
                objproject = MicrosoftProjectObject.ActiveProject
                Logthis("16", "GetTheNamedProjectFileObject", objmilestones)
                objmilestones.destroymodelessmessage()
                Logthis("17", "GetTheNamedProjectFileObject", objmilestones)
            Catch ex As Exception
                objmilestones.destroymodelessmessage()
                ' Code 1 is the no-project-object case, the same code used by
                ' FileOpenProjectObject.
                Dobadprojectobjectmsg(1)
                CleanupAndEnd()
            End Try

        End Try
        ' Set on every path that reaches this point, including after the fallback's CleanupAndEnd
        ' call.
        bProjectFileOpened = True
    End Sub
    ''' <summary>
    ''' Attaches to the active project of a Project application, creating the application from its
    ''' ProgID when none is held, and stores that project in objproject and objprojectlinking. Any
    ''' failure, including no active project, removes the status message and reports code 2.
    ''' bUsingGetObject is cleared, so GetProjectTasks takes its view-switching path.
    ''' </summary>
    Public Sub GetActiveProjectobject()
        Dim refreshstring As String, refreshstringxx As String
        FNname = "FileOpenActiveProject"
        Logthis("1", "FileOpenActiveProject", objmilestones)
        With objmilestones
            bUsingGetObject = False
            refreshstringxx = "" & vbCrLf & "Opening Microsoft Project File"
            refreshstring = " "
            refreshstringxx = refreshstringxx & vbCrLf & refreshstring
            refreshstring = "If this message remains for more than a few seconds please check Microsoft Project to see if it needs help opening the file"
            refreshstringxx = refreshstringxx & vbCrLf & refreshstring
            .createmodelessmessage(refreshstringxx)
            Try
                If MicrosoftProjectObject Is Nothing Then
                    ' create the Project application from its class (ProgID); if that yields nothing,
                    ' fall back to the resilient CreateObject path
                    MicrosoftProjectObject = CType(Activator.CreateInstance(GetTypeFromProgID("MSProject.Application")), MSProject.Application)
                    Waitloop(6)
                    If MicrosoftProjectObject Is Nothing Then
                        Try
                            MicrosoftProjectObject = CreateProjectAppResilient()
                        Catch wx As Exception
                            GoTo fail
                        End Try
                    End If
                End If
                If MicrosoftProjectObject Is Nothing Then
                    GoTo fail
                End If
            Catch
                GoTo Fail
            End Try
            Try
                ' Nothing means the application has no open project, which is handled like a
                ' failed connection.
                objproject = MicrosoftProjectObject.ActiveProject
                If objproject Is Nothing Then
                    GoTo fail
                End If
            Catch
                GoTo fail
            End Try
            .destroymodelessmessage()
            objprojectlinking = objproject
            GoTo skip1
fail:
            .destroymodelessmessage()
            Dobadprojectobjectmsg(2)        '2 means active project object
        End With
skip1:
    End Sub
    ''' <summary>
    ''' Returns the project for MSProjectFileName, trying in order the active project of the host's
    ''' Project when another host owns the process, the file already open or opened in a registered
    ''' running Project, and a fresh instance from CreateProjectAppResilient. The opened file is
    ''' then checked by name against the request, and a mismatch shows a legacy-format hint and ends
    ''' the run. On success GetProjectInformation fills the shared summary fields and
    ''' bProjectFileOpened is set.
    ''' </summary>
    Public Function GetObjectForNamedFile() As Microsoft.Office.Interop.MSProject.Project
        Dim reccount As Integer, a As String, key As String
        Dim objproject As Microsoft.Office.Interop.MSProject.Project = Nothing
        FNname = "FileOpenProjectObject"
        Logthis("1", "FileOpenProjectObject", objmilestones)
        ' --- when another host owns the process, use the active project of its running Project
        If Not OwnsTheProcess() Then
            Dim hostapp As Object = MicrosoftProjectObject
            If hostapp Is Nothing Then
                Try
                    ' GetActiveObject throws when no Project is registered, which leaves hostapp
                    ' Nothing and falls through to the normal open.
                    hostapp = GetActiveObject("MSProject.Application")
                Catch
                End Try
            End If
            If hostapp IsNot Nothing Then
                Try
                    Dim hostproject As Microsoft.Office.Interop.MSProject.Project = hostapp.ActiveProject
                    If hostproject IsNot Nothing Then
                        objproject = hostproject
                        Return objproject
                    End If
                Catch ex As Exception
                    Logerrormessage("E-host active project: " & ex.Message, "GetObjectForNamedFile")
                End Try
            End If
        End If
        Dim tempobjmilestones As Object = objmilestones
        refreshstringxxx = "" & vbCrLf & "Opening Microsoft Project File"
        refreshstring = " "
        refreshstringxxx = refreshstringxxx & vbCrLf & refreshstring
        refreshstring = "If this message remains for more than a few seconds please check Microsoft Project to see if it needs help opening the file"
        refreshstringxxx = refreshstringxxx & vbCrLf & refreshstring
        refreshstring = " "
        tempobjmilestones.createmodelessmessage(refreshstringxxx)
        Try
            ' A missing file ends the run: the process exits when this program owns it, otherwise
            ' Nothing is returned.
            If FileExistsCheck(MSProjectFileName) = False Then
                tempobjmilestones.destroymodelessmessage()
                tempobjmilestones.displaymessagebox("Trouble finding file: " & MSProjectFileName)
                CleanupAndEnd()
                If OwnsTheProcess() Then
                    System.Environment.Exit(0)
                End If
                Return objproject
            End If
        Catch ex As Exception
            Logerrormessage("E1 - file: " & MSProjectFileName, "FileOpenProjectObject")
        End Try
        bUsingGetObject = True
        ' --- see if Project is already running; if so open the file there instead of
        ' starting a new instance
        Dim rot As Object = Nothing
        ' Hidden unregistered instances are cleared before the Running Object Table is asked for a
        ' running Project.
        ClearWedgedProjectAutomation()
        Try
            rot = GetActiveObject("MSProject.Application")
        Catch
        End Try
        If rot IsNot Nothing Then
            Try
                ' The running session is brought forward before the project search, so it is shown
                ' even if it then fails to open the file.
                ShowProjectWindow(rot) ' bring the user's session into the foreground
                ' Matching uses the trimmed, lower-cased full path, so a copy of the file already
                ' open is reused rather than opened again; for example C:\Plans\A.mpp matches
                ' c:\plans\a.mpp.
                Dim nmTarget As String = LCase(Trim(If(MSProjectFileName, "")))
                Dim fitem As Object = Nothing
                Try
                    For Each pj As Object In rot.Projects
                        If LCase(Trim(If(CStr(pj.FullName), ""))) = nmTarget Then fitem = pj : Exit For
                    Next
                Catch
                End Try
                If fitem Is Nothing Then
                    ' FileOpenEx reports success as a Boolean; only then is the active project
                    ' taken as the opened file.
                    If CBool(rot.FileOpenEx(MSProjectFileName)) Then fitem = rot.ActiveProject
                End If
                If fitem IsNot Nothing Then
                    objproject = fitem
                    Try
                        fitem.Activate()
                    Catch
                    End Try
                    Logthis("opened in the running Project: " & CStr(fitem.Name), "GetObjectForNamedFile", objmilestones)
                End If
            Catch ex As Exception
                Logerrormessage("running Project could not open the file: " & ex.Message, "GetObjectForNamedFile")
                ' Any failure in the running instance resets objproject, which makes the block
                ' below start a new instance.
                objproject = Nothing
            End Try
        End If
        ' --- No running Project (or it could not open the file): launch a fresh instance
        ' through CreateObject and open the file there
        Try
            If objproject Is Nothing Then
                Try
                    If MicrosoftProjectObject Is Nothing Then
                        MicrosoftProjectObject = CreateProjectAppResilient()
                    End If
                    If MicrosoftProjectObject Is Nothing Then
                        Throw New Exception("no Project application")
                    End If
                    ' A False from FileOpenEx is turned into an exception, so it takes the same
                    ' fallback path as a failed launch.
                    If Not MicrosoftProjectObject.FileOpenEx(MSProjectFileName) Then
                        Throw New Exception("FileOpenEx returned False")
                    End If
                    objproject = MicrosoftProjectObject.ActiveProject
                    Logthis("opened in a new Project: " & objproject.Name, "GetObjectForNamedFile", objmilestones)
                Catch createEx As Exception
                    ' The cached application is dropped before rethrowing, so the fallback below
                    ' creates a new one instead of reusing it.
                    MicrosoftProjectObject = Nothing
                    Throw
                End Try
            End If

            Dim activename As String = objproject.Name

            ' Each visibility step has its own Try, so one failing call does not stop the others.
            Try
                objproject.Application.Visible = True
            Catch
            End Try
            Try
                objproject.Windows(1).Visible = True
            Catch
            End Try
            Try
                objproject.Activate()
            Catch
            End Try
            Try
                objproject.Application.AppMaximize()
            Catch
            End Try
            ' --- bring Project to the front so it is the visible app not hidden behind the
            ' always-visible status form
            ShowProjectWindow(objproject.Application)
            ' DisplayAlerts has no Try of its own; a throw here falls into the fallback Catch
            ' below, which opens the file once more.
            objproject.Application.DisplayAlerts = True

        Catch
            ' Fallback: one more create-and-open attempt; if it throws, the status message is
            ' removed and code 1 is reported before CleanupAndEnd.
            Try
                If MicrosoftProjectObject Is Nothing Then
                    Logthis("13", "GetTheNamedProjectFileObject", objmilestones)
                    MicrosoftProjectObject = CreateProjectAppResilient()
                End If
                Logthis("14", "GetTheNamedProjectFileObject", objmilestones)
                ' The FileOpenEx result is stored but not tested here; the file name check further
                ' down detects an open that did not happen.
                reccount = MicrosoftProjectObject.FileOpenEx(MSProjectFileName)
                Logthis("15", "GetObjectForNamedFile", objmilestones)
                objproject = MicrosoftProjectObject.ActiveProject
                Logthis("16", "GetObjectForNamedFile", objmilestones)
                objmilestones.destroymodelessmessage()
                Logthis("17", "GetObjectForNamedFile", objmilestones)
            Catch ex As Exception
                objmilestones.destroymodelessmessage()
                Dobadprojectobjectmsg(1)
                CleanupAndEnd()
            End Try
            Logthis("11", "GetObjectForNamedFile", objmilestones)
        End Try
        ' --- Confirm the file got opened instead of assuming it: a project that was never
        ' opened would later fail with a message about the file being in a different format.
        Dim openedpath As String = ""
        Try
            ' A Nothing FullName becomes an empty string, which cannot match a real file name.
            If objproject IsNot Nothing Then openedpath = If(objproject.FullName, "")
        Catch
        End Try
        Dim targetname As String = ""
        Try
            targetname = LCase(System.IO.Path.GetFileName(Trim(If(MSProjectFileName, ""))))
        Catch
        End Try
        Dim openedname As String = ""
        Try
            openedname = LCase(System.IO.Path.GetFileName(Trim(openedpath)))
        Catch
        End Try
        ' Only file names are compared, case-insensitively. Example: requesting C:\Plans\Build.mpp
        ' with C:\Plans\Build.mpp active gives build.mpp on both sides and passes; if Project left
        ' Other.mpp active, the names differ and the run stops with the format hint.
        If objproject Is Nothing OrElse openedname <> targetname Then
            Try
                tempobjmilestones.destroymodelessmessage()
            Catch
            End Try
            Logerrormessage("Project did not open the file; active project: " & openedpath, "GetObjectForNamedFile")
            DoStandardMessageBox("Microsoft Project did not open" & vbCrLf & MSProjectFileName & vbCrLf & vbCrLf & "If Project said the file is in an older format, allow it under File, Options, Trust Center, Trust Center Settings, Legacy Formats, then start the import again.")
            CleanupAndEnd()
            ' When another host owns the process the run is not exited; the unopened project,
            ' possibly Nothing, goes back to the caller.
            If OwnsTheProcess() Then
                Environment.Exit(0)
            Else
                Return objproject
            End If
        End If
        Try
            ' When the project's Name differs from the stored file name string, ShowSelected is
            ' saved as 0; an exception here only logs.
            If objproject.name <> MSProjectFileName Then
                key = "ShowSelected"
                a = "0"
                Saveregistrysetting(key, a)
            End If
        Catch ex As Exception
            a = "Exception: " & ex.Message
            Logerrormessage(a, "MPCFileOps")
            GoTo Ok
        End Try
Ok:
        tempobjmilestones.destroymodelessmessage()
        errortext = "Call GetProjectInformation"
        tempobjmilestones.DestroyModelessMessage()
        ' GetProjectInformation fills the shared title, date and version fields from the opened
        ' project before the opened flag is set.
        GetProjectInformation(objproject)
        bProjectFileOpened = True
        tempobjmilestones = Nothing


        GetObjectForNamedFile = objproject
        Exit Function
    End Function
    ''' <summary>
    ''' The name "Cyvovex Opens the File.mpp" selects the Project Server open. Otherwise a file is
    ''' opened here only for the "build" interface type; any other type does nothing.
    ''' </summary>
    Public Sub FileOpenProjectObject()
        Dim key As String
        FNname = "FileOpenProjectObject"
        Logthis("1", "FileOpenProjectObject", objmilestones)
        If MSProjectFileName = "Cyvovex Opens the File.mpp" Then
            Dim tempobjmilestones As Object
            Try
                ' Even when creation throws and code 1 is reported, control continues into the
                ' server open.
                MicrosoftProjectObject = CreateProjectAppResilient()
            Catch ex As Exception
                Dobadprojectobjectmsg(1) ' 1 means no project object.
            End Try

            tempobjmilestones = objmilestones
            Logthis("2", "FileOpenProjectObject", objmilestones)
            If MSProjectFileName = "Cyvovex Opens the File.mpp" Then
                FileOpenProjectServerObject()
                GoTo fini2
            End If
            Logthis("3", "FileOpenProjectObject", objmilestones)

            If projectinterfacetype = "build" Then
                objproject = GetObjectForNamedFile()
                Exit Sub
            End If
            Logthis("4", "FileOpenProjectObject", objmilestones)

            Try
                objprojectnew = GetObject(MSProjectFileName)
            Catch ex As Exception
                Dobadprojectobjectmsg(1) ' 1 means no project object.
                Logthis("5", "FileOpenProjectObject", objmilestones)
            End Try
            Logthis("6", "FileOpenProjectObject", objmilestones)
            Try
                BringProjectInFront(MicrosoftProjectObject)
                objprojectnew.Application.DisplayAlerts = True
            Catch ex As Exception
                Logerrormessage("E4", "FileOpenProjectObject")
                Dobadprojectobjectmsg(1) ' 1 means no project object.
            End Try


            Logthis("7", "FileOpenProjectObject", objmilestones)

            Waitloop(11)

            tempobjmilestones.destroymodelessmessage()

            Logthis("8", "FileOpenProjectObject", objmilestones)
            Try
                Smartstringtodouble(objprojectnew.Application.Version)
                objproject = objprojectnew
            Catch ex As Exception
                key = "Exception: " & ex.Message
                Logerrormessage(key, "MPCFileOps")
            End Try
            Logthis("9", "FileOpenProjectObject", objmilestones)
            errortext = "Call GetProjectInformation"
            tempobjmilestones.DestroyModelessMessage()
            GetProjectInformation(objproject)
fini2:
            bProjectFileOpened = True
            tempobjmilestones = Nothing
            GoTo fini3
        End If
        ' For build runs bUsingGetObject is set after the open, covering the hosted case too, so
        ' GetProjectTasks counts tasks without switching views.
        If projectinterfacetype = "build" Then
            objproject = GetObjectForNamedFile()
            bUsingGetObject = True
        End If

fini3:
    End Sub
    ''' <summary>
    ''' Activate and AppMaximize are late-bound and share one Try; ShowProjectWindow runs whether or
    ''' not they succeed, so the window is still searched for and brought forward.
    ''' </summary>
    Public Sub BringProjectInFront(projectobject As Object)
        Try
            projectobject.ActiveWindow.Activate()
            projectobject.AppMaximize()
        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "MPCFileOps")
        End Try
        ShowProjectWindow(projectobject)
    End Sub
    ''' <summary>
    ''' Top-level window handle of the WINPROJ instance owned by process pid, or IntPtr.Zero if not yet found.
    ''' The application frame (class JWinproj-WhimperMainClass) is preferred; failing that, any named
    ''' top-level window of the process.
    ''' </summary>
    Private Function WinprojMainWindow(pid As Integer) As IntPtr
        ' frameWindow wins over fallbackWindow; both are written from inside the callback, which
        ' runs synchronously during the EnumWindowsApi call.
        Dim frameWindow As IntPtr = IntPtr.Zero
        Dim fallbackWindow As IntPtr = IntPtr.Zero
        Try
            EnumWindowsApi(Function(hWnd As IntPtr, lParam As IntPtr) As Boolean
                               Try
                                   Dim windowPid As Integer = 0
                                   GetWindowThreadProcessIdApi(hWnd, windowPid)
                                   If windowPid = pid Then
                                       Dim cls As New StringBuilder(256)
                                       GetClassNameApi(hWnd, cls, cls.Capacity)
                                       ' The class name test is a case-insensitive prefix match,
                                       ' and finding the frame returns False to end the
                                       ' enumeration.
                                       If cls.ToString.StartsWith("JWinproj-WhimperMainClass", StringComparison.OrdinalIgnoreCase) Then
                                           frameWindow = hWnd
                                           Return False ' the frame window stop
                                       End If
                                       ' Only the first titled window of the process is kept as
                                       ' the fallback; untitled windows never qualify.
                                       If fallbackWindow = IntPtr.Zero Then
                                           Dim ttl As New StringBuilder(256)
                                           GetWindowTextApi(hWnd, ttl, ttl.Capacity)
                                           If ttl.Length > 0 Then fallbackWindow = hWnd
                                       End If
                                   End If
                               Catch
                               End Try
                               Return True
                           End Function, IntPtr.Zero)
        Catch wx As Exception
        End Try
        If frameWindow <> IntPtr.Zero Then Return frameWindow
        Return fallbackWindow
    End Function
    ''' <summary>
    ''' Brings the running Project window to the front: marks the application visible and
    ''' user-controlled, finds a WINPROJ window (polling briefly), restores it if minimized,
    ''' otherwise maximizes it, and sets it to the foreground.
    ''' </summary>
    Public Sub ShowProjectWindow(app As Object)
        Try
            ' mark the application user-controlled and visible; visible alone does not bring
            ' the window forward for an automation server
            Try
                app.Visible = True
            Catch
            End Try
            Try
                app.UserControl = True
            Catch
            End Try
            ' the window may appear a beat after activation: poll briefly
            Dim wnd As IntPtr = IntPtr.Zero
            ' Up to 10 rounds with a 200 ms sleep after each miss, about two seconds at most;
            ' within a round the first WINPROJ with a usable window wins.
            For attempt As Integer = 1 To 10
                For Each wp As Process In Process.GetProcessesByName("WINPROJ")
                    Try
                        ' Refresh is needed because a Process object caches MainWindowHandle from
                        ' its first read.
                        wp.Refresh()
                        If wp.MainWindowHandle <> IntPtr.Zero Then
                            wnd = wp.MainWindowHandle
                            Exit For
                        End If
                        ' an -Embedding instance may have no main window handle: look for its top-level window
                        wnd = WinprojMainWindow(wp.Id)
                        If wnd <> IntPtr.Zero Then Exit For
                    Catch
                    End Try
                Next
                If wnd <> IntPtr.Zero Then Exit For
                Threading.Thread.Sleep(200)
            Next
            If wnd = IntPtr.Zero Then Exit Sub
            ' Example: a minimized window is restored (SW_RESTORE); any other window is shown
            ' maximized (SW_SHOWMAXIMIZED). The result of SetForegroundWindow is not checked.
            ShowWindowApi(wnd, If(IsIconicApi(wnd), SW_RESTORE, SW_SHOWMAXIMIZED))
            SetForegroundWindowApi(wnd)
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "ShowProjectWindow")
        End Try
    End Sub
    ''' <summary>
    ''' Opens a schedule through Project's own open command, for the Project Server path, in a
    ''' Project application created when none is held. All pauses scale with waitlooplength, which
    ''' is first raised to at least 1. The pspass setting decides whether the open command is
    ''' issued: any value but pass2, including the default pass1, issues it. Afterwards the active
    ''' project is read, its version recorded, GetProjectInformation called and Project minimized.
    ''' </summary>
    Public Sub FileOpenProjectServerObject()
        FNname = "FileOpenProjectServerObject"
        Logthis("1", "FileOpenProjectServerObject", objmilestones)
        Dim serverpass As String, openresult As String, serverresult As String
        Dim tempobjmilestones As Object = objmilestones
        tempobjmilestones.minimizewindow()
        serverpass = Getregistrysetting("pspass", "pass1")
        bUsingGetObject = False
        Logthis("1", "fileopenprojectserverobject", objmilestones)
        Try
            Logthis("2", "fileopenprojectserverobject", objmilestones)
            If MicrosoftProjectObject Is Nothing Then

                MicrosoftProjectObject = CreateProjectAppResilient()


            End If
            Logthis("2.1", "fileopenprojectserverobject", objmilestones)
            ' Example: a waitlooplength of 0 becomes 1, so the pauses below are 4 and later 10
            ' units long.
            If waitlooplength < 1 Then waitlooplength = 1
            Waitloop(4 * waitlooplength)
            If MicrosoftProjectObject Is Nothing Then
                Logthis("2.2", "fileopenprojectserverobject", objmilestones)
                Waitloop(1)
                Logthis("2.3", "fileopenprojectserverobject", objmilestones)
                If MicrosoftProjectObject Is Nothing Then
                    Waitloop(waitlooplength * 10)
                    Logthis("2.4", "fileopenprojectserverobject", objmilestones)
                End If
            End If
        Catch ex As Exception
            DoStandardMessageBox("Milestones Professional is having trouble communicating with Project.  Please check to see if Project is waiting for input.  Then, try again.")
            CleanupAndEnd()
        End Try

        Logthis("3", "fileopenprojectserverobject", objmilestones)
        Try
            Waitloop(4 * waitlooplength)
            BringProjectInFront(MicrosoftProjectObject)
        Catch ex2 As Exception
            serverresult = "1.8"
            Logerrormessage(serverresult, "FileOpenProjectServerObject")
        End Try

        Try

            BringProjectInFront(MicrosoftProjectObject)
        Catch ex As Exception
            serverresult = "2"
            Logerrormessage(serverresult, "FileOpenProjectServerObject")
        End Try
        Try
            If serverpass <> "pass2" Then
                openresult = MicrosoftProjectObject.FileOpen
                Logthis("7", "fileopenprojectserverobject", objmilestones)
                tempobjmilestones.createmodelessmessage("Communicating with Project Server")
                Logthis("8", "fileopenprojectserverobject", objmilestones)
                Waitloop(waitlooplength * 10)
                tempobjmilestones.DestroyModelessMessage()
                Logthis("9", "fileopenprojectserverobject", objmilestones)
                Waitloop(waitlooplength)
                ' A result of false, in any letter case, or of 0 ends the run through
                ' CleanupAndEnd.
                If LCase(openresult) = "false" Or openresult = "0" Then CleanupAndEnd()
            End If

        Catch ex As Exception
            serverresult = "3"
            Logerrormessage(serverresult, "FileOpenProjectServerObject")

        End Try
        Try
            Logthis("10", "fileopenprojectserverobject", objmilestones)
            Waitloop(waitlooplength * 10)
            ' A throw while reading ActiveProject after the long wait means no project was opened,
            ' and the user is asked to check that the file exists.
            objproject = MicrosoftProjectObject.ActiveProject
            Logthis("11", "fileopenprojectserverobject", objmilestones)
            Logthis("12", "fileopenprojectserverobject", objmilestones)
            GetMSProjectVersion(objproject)
            Logthis("13", "fileopenprojectserverobject", objmilestones)

        Catch ex As Exception
            tempobjmilestones.CyvoVexErrorMessage("Problem opening file. Check to see that the file exists.")
            tempobjmilestones.DestroyModelessMessage()
            CleanupAndEnd()

        End Try
        Logthis("14", "fileopenprojectserverobject", objmilestones)
        errortext = "Call GetProjectInformation"
        tempobjmilestones.DestroyModelessMessage()
        GetProjectInformation(objproject)
        Logthis("15", "fileopenprojectserverobject", objmilestones)
        errortext = "finish"
        errortext = "finish"
        bProjectFileOpened = True
        Logthis("16", "fileopenprojectserverobject", objmilestones)
        objproject.Application.AppMinimize()
        tempobjmilestones = Nothing
    End Sub

#End Region
#Region "GetProjectSummaryInformation and Office Version number of objects"
    ''' <summary>
    ''' Copies the project's summary fields into shared variables: title, current view, hours per
    ''' day (8 when not numeric), default work and duration units, subject, start, finish, current
    ''' and status dates, and the version. XML inputs get titles and dates from the XML helpers or
    ''' the milestones object instead. A valid status date then replaces the current date, and
    ''' msprojectversion is saved to the registry, with 11 saved instead if that first save throws.
    ''' </summary>
    Public Sub GetProjectInformation(ByVal objproject As Microsoft.Office.Interop.MSProject.Project)
        FNname = "GetProjectInformation"
        Logthis("1", "GetProjectInformation", objmilestones)
        Dim tempobjmilestones As Object = objmilestones
        Dim key As String, a As String
        FNname = "GetProjectInformation"
        ' These four unit constants are reset on every call, before any project data is read.
        pjWeek = 9
        pjday = 7
        pjhour = 5
        pjminute = 3
        errortext = "start"
        If bIsFileXML = False Then


            Try
                ProjectTitle = objproject.Title
                Currentprojectview = objproject.CurrentView
                HoursPerDay = SmartStringToInt(objproject.HoursPerDay, 8)
                defaultworkunits = CStr(objproject.DefaultWorkUnits)
                defaultdurationunits = SmartStringToInt(objproject.DefaultDurationUnits, 0)
                ProjectSubject = objproject.Subject
                ProjectStartDate = objproject.Start
                ProjectFinishDate = objproject.Finish
                ProjectCurrentDate = objproject.CurrentDate
                projectstatusdate = objproject.StatusDate
                GetMSProjectVersion(objproject)
            Catch ex As Exception
                Logerrormessage("E1", "GetProjectInformation")
            End Try

        Else
            If bIsFileP6XML = True Then
                Try
                    BrasaFen.MPCXml.GetXmlProjectTitles()
                Catch ex As Exception
                    Logerrormessage("E2p6", "GetProjectInformation")
                End Try
            Else
                Try
                    ProjectTitle = tempobjmilestones.milesxmlgetprojectname()
                    BrasaFen.MPCXml.GetXmlProjectTitles()
                    ProjectStartDate = tempobjmilestones.milesxmlGetProjectStart()
                    ProjectFinishDate = tempobjmilestones.milesxmlGetProjectFinish()
                Catch ex As Exception
                    Logerrormessage("E2", "GetProjectInformation")

                End Try
            End If

        End If
        Try
            ' This runs for XML inputs too, using whatever projectstatusdate already holds.
            If SmarterIsDate(projectstatusdate) Then
                ProjectCurrentDate = projectstatusdate
            End If
        Catch ex As Exception
            Logerrormessage("E2.1", "GetProjectInformation")
        End Try
        Try
            key = "msprojectversion"
            a = msprojectversion
            Saveregistrysetting(key, a)
        Catch ex As Exception
            a = "E3"
            Logerrormessage(a, "GetProjectInformation")
            GoTo Oops
        End Try
        GoTo Ok
Oops:
        msprojectversion = 11
        a = "msprojectversion"
        key = msprojectversion
        Saveregistrysetting(a, key)
Ok:
        errortext = "finish"

        tempobjmilestones = Nothing
skip1:
    End Sub
    ''' <summary>
    ''' Records the running Project's version string in msprojectversionstring and its number in
    ''' msprojectversion. Application.Version is tried first; if that throws, the project's own
    ''' Version property is tried, and if that throws too msprojectversion is set to 10. A Nothing
    ''' project leaves both fields unchanged.
    ''' </summary>
    Public Sub GetMSProjectVersion(objproject As Microsoft.Office.Interop.MSProject.Project)
        Dim elow As String
        If objproject Is Nothing Then GoTo fini
        FNname = "getmsprojectversion"
        Logthis("1", "getmsprojectversion", objmilestones)
        Try
            msprojectversionstring = objproject.Application.Version
            elow = msprojectversionstring
            msprojectversion = Getintprojectversion(elow)
            GoTo Ok
        Catch ex As Exception
            Logerrormessage("E1", "getmsprojectversion")
        End Try

        Try
            msprojectversionstring = objproject.version
            elow = msprojectversionstring
            msprojectversion = Getintprojectversion(elow)

        Catch ex As Exception
            Logerrormessage("E2", "getmsprojectversion")
            msprojectversion = 10
        End Try


Ok:
fini:
    End Sub

    ''' <summary>
    ''' Parses the Project version string: its leading number is the version of Project being used
    ''' </summary>
    ''' <param name="instring"></param>
    ''' <returns></returns>
    Public Function Getintprojectversion(ByRef instring As String) As Integer
        Dim elow As String
        FNname = "getintprojectversion"
        Logthis("1", "getintprojectversion", objmilestones)
        ' 14 is returned for any string not matched below, including leading numbers outside the
        ' listed ones. Examples: 9.0 gives 9 from its first character; 14.0.7015 gives 14 from its
        ' first two; 12.0 gives 12; 16.0 matches no case and stays 14. Strings starting with 8 or
        ' 9 exit before the two-character test.
        Getintprojectversion = 14
        Try
            elow = Microsoft.VisualBasic.Strings.Left(instring, 1)
            Select Case elow
                Case "9"
                    Getintprojectversion = 9
                    Exit Function
                Case "8"
                    Getintprojectversion = 8
                    Exit Function
            End Select
            elow = Microsoft.VisualBasic.Strings.Left(instring, 2)
            Select Case elow
                Case "10"
                    Getintprojectversion = 10
                    GoTo fini
                Case "11"
                    GoTo two
                Case "12"
                    GoTo three
                Case "13"
                    GoTo four
                Case "14"
                    GoTo five
                Case Else
                    GoTo fini
            End Select
two:
            Getintprojectversion = 11
            GoTo fini

three:
            Getintprojectversion = 12
            GoTo fini

four:
            Getintprojectversion = 13
            GoTo fini

five:
            Getintprojectversion = 14
            GoTo fini

        Catch ex As Exception
            Logerrormessage("E1", "getintmsprojectversion")
        End Try
fini:
    End Function
#End Region
    ''' <summary>
    ''' Falls back to the default template; on a built-in run also stores it as the chosen template
    ''' </summary>
    ''' <returns>the default template name</returns>
    Private Function UseDefaultTemplate() As String
        Try
            ' Only a builtin run, in any letter case, saves the default as the chosen template,
            ' its minor type and the major type milestone; other runs just get the name back.
            ' Errors while saving are ignored.
            If LCase(WhichMain & "") = "builtin" Then
                ptemplatename = DefaultTemplateName
                Dim key1 As String = "ptemplatename", a As String = DefaultTemplateName
                Saveregistrysetting(key1, a)
                key1 = "minortypestring" : a = DefaultTemplateName
                Saveregistrysetting(key1, a)
                key1 = "majortypestring" : a = "milestone"
                Saveregistrysetting(key1, a)
            End If
        Catch ex As Exception

        End Try
        Return DefaultTemplateName
    End Function
    ''' <summary>
    ''' holds the repeated piece of code that is used when loading template
    ''' </summary>
    ''' <param name="name">mnemonic into file name</param>
    ''' <returns></returns>
    Function WizardKeyToTemplateFile(ByVal name As String) As String
        Dim temps As String

        ' The key is normalized by FixedUpText before matching; for example ganttbars-spacesaver
        ' maps to spacesaverwizard, while any other key is returned as passed in, not in its
        ' normalized form.
        Select Case FixedUpText(name & "")
            Case "ganttbars-compactsequential"
                temps = "compactsequentialtaskswizard"
            Case "ganttbars-spacesaver"
                temps = "spacesaverwizard"
            Case Else
                temps = name
        End Select
        WizardKeyToTemplateFile = temps
    End Function
    ''' <summary>
    ''' makes the Milestones template "active" by loading a file with the definitions in it
    ''' </summary>
    ''' <param name="templatename">Holds the fragment of the file name of the template to load</param>
    Public Sub LoadTemplate2(ByRef templatename As String)
        FNname = "LoadTemplate2"
        Logthis("1", "LoadTemplate2", objmilestones)
        Dim rfile As String
        Dim retval As Integer
        Dim folder As String = sysfolder

        ' get the milestones object once when it is not set yet
        If objmilestonestemp Is Nothing Then
            ' The automation name falls back to the registry value, default milestones, and
            ' objmilestones is filled from the new object only when it was empty too.
            If String.IsNullOrEmpty(automationname) Then automationname = Getregistrysetting("automationname", "milestones")
            objmilestonestemp = Getmilestonesobject()
            If objmilestones Is Nothing Then objmilestones = objmilestonestemp
        End If

        ' Without a milestones object there is nothing to load into, so the routine returns before
        ' touching templatename.
        If objmilestonestemp Is Nothing Then
            Exit Sub
        End If
        If objmilestones Is Nothing Then
            objmilestones = objmilestonestemp
        End If

        ' templatename is ByRef, so the normalized and substituted name flows back to the caller.
        ' Example: a blank or four-character name is replaced by the saved ptemplatename, and by
        ' the default if that is also shorter than five characters; any name starting with dcma
        ' becomes dcma.
        templatename = FixedUpText(templatename)
        If Len(templatename) < 5 Then
            templatename = FixedUpText(Getregistrysetting("ptemplatename", DefaultTemplateName))
        End If
        If Len(templatename) < 5 Then
            templatename = DefaultTemplateName
        End If
        If InStr(templatename, "dcma") = 1 Then templatename = "dcma"
        templatename = WizardKeyToTemplateFile(templatename)
        If Not (objmilestonestemp Is Nothing) Then
            Try
                ' The system folder reported by the milestones object overrides sysfolder;
                ' template files are read from its msp subfolder with an .mlr extension.
                folder = objmilestonestemp.GetMilestonesSystemFolder()
            Catch ex As Exception
                folder = sysfolder
                Logerrormessage("E2", "LoadTemplate2")
            End Try

        End If
        ' Coded templates come from a custom file path stored in the registry when
        ' IusingCustomCodedTemplate is 1. A path of 10 characters or fewer is not tried. A nonzero
        ' result skips the standard load and jumps to cont1, where the page size is read without
        ' forcing.
        If templatename = "codedsymbolsandbars" OrElse templatename = "codedsymbolsandbars2" OrElse
            templatename = "codedoutlined" Then
            If IusingCustomCodedTemplate = 1 Then
                rfile = Getregistrysetting("codedsymbolsandbarstemplate", "")
            Else
                rfile = Trim(folder & "msp\" & templatename & ".mlr")
            End If
            objmilestonestemp.activate()
            If Len(rfile) > 10 Then
                Try
                    ' With 1 passed as the fallback, a return value that SmartStringToInt cannot
                    ' read as a number counts as loaded.
                    retval = SmartStringToInt(objmilestonestemp.LoadFileAsTemplateRC(rfile), 1)
                    ' capture the baseline colors the loaded mlr just set
                    BrasaFen.MPCAltezo.CaptureBaselineColorTheme(objmilestonestemp)
                    If retval <> 0 Then GoTo cont1
                Catch ex As Exception
                    Logthis("custom coded template not loaded: " & rfile, "LoadTemplate2", objmilestones)
                End Try
            End If
        End If

        ' Standard path: when the file for the chosen name is missing, the default name and its
        ' file are used instead before loading.
        rfile = Trim(folder & "msp\" & templatename & ".mlr")
        If Not IO.File.Exists(rfile) Then
            ' the named template's file is absent; fall back to the default
            ' so the rest of LoadTemplate2 loads a real layout
            Logthis("no template file " & rfile & "; loading the default", "LoadTemplate2", objmilestones)
            templatename = UseDefaultTemplate()
            rfile = Trim(folder & "msp\" & templatename & ".mlr")
        End If
        retval = 0
        Try
            retval = SmartStringToInt(objmilestonestemp.LoadFileAsTemplateRC(rfile), 1)
            BrasaFen.MPCAltezo.CaptureBaselineColorTheme(objmilestonestemp)
            BrasaFen.MPCAltezo.ApplyCriticalRowLook(objmilestonestemp)
        Catch ex As Exception
            ' a faulting template load must not abort the whole chart load:
            ' leave retval 0 and take the default-template fallback
            retval = 0
            Logthis("template load threw for " & rfile & ": " & ex.Message, "LoadTemplate2", objmilestones)
        End Try
        ' --- if the chosen template failed to load, fall back to the default template rather
        ' than leaving the previous run's layout in place
        If retval = 0 AndAlso templatename <> DefaultTemplateName Then
            Logthis("template not loaded: " & rfile & "; loading the default", "LoadTemplate2", objmilestones)
            templatename = UseDefaultTemplate()
            rfile = Trim(folder & "msp\" & templatename & ".mlr")
            Try
                retval = SmartStringToInt(objmilestonestemp.LoadFileAsTemplateRC(rfile), 1)
                BrasaFen.MPCAltezo.CaptureBaselineColorTheme(objmilestonestemp)
                BrasaFen.MPCAltezo.ApplyCriticalRowLook(objmilestonestemp)
            Catch ex As Exception
                retval = 0
            End Try
        End If
        If retval = 0 Then
            Logthis("the default template could not be loaded either: " & rfile, "LoadTemplate2", objmilestones)
        End If
        ' The two status-coded templates switch the legend on and save that setting; the wizard
        ' checkbox is updated only once its form has been initialized.
        If templatename = "statuscodedfinishdates" OrElse
            templatename = "statuscodedfinishdatesscattered" Then
            iShowLegend = 1
            Saveregistrysetting("iShowLegend", "1")
            If bFinalOptions2Initialized Then
                Try
                    FormWizardLayout.CHKLegend.Checked = True
                Catch
                End Try
            End If
        End If
        ' The page size is re-read even for an already seen template on custom-template runs;
        ' builtin runs then set up a current date.
        PageSizeFromLoadedTemplate(rfile, WhichMain = "customtemplate")
        If WhichMain = "builtin" Then
            SetUpACurrentDate()
        End If
        GoTo cont2
cont1:
        PageSizeFromLoadedTemplate(rfile, False)
cont2:
        ' Both branches end here: the last-used file setting, page date overrides and a toolbox
        ' property are reset on the milestones object.
        objmilestonestemp.SetLastUsedMPPFile("MSProjectFileName")
        objmilestonestemp.ResetPageDateOverrides()
        objmilestonestemp.settoolboxproperty("combo", 32)

    End Sub
    ''' <summary>
    ''' Called at the start of each fresh program run so the first template load re-reads the
    ''' page size from the loaded template; later loads of the same template skip the re-read.
    ''' </summary>
    Public Sub PageSizeNewRun()
        mPageSizeTemplateKey = ""
    End Sub
    ''' <summary>
    ''' Lower-cased, trimmed template path whose page size was last copied into the shared page
    ''' settings; empty after PageSizeNewRun.
    ''' </summary>
    Private mPageSizeTemplateKey As String = ""
    ''' <summary>
    ''' Copies the milestones object's page width and height into pagesizex, pagesizey,
    ''' pagedimensions and the registry, once per template path unless force is set. Example: the
    ''' same path loaded twice returns early the second time; with force True, or after
    ''' PageSizeNewRun, it is read again. A width or height below 1 skips the update without
    ''' remembering the key, so the next call tries again.
    ''' </summary>
    Public Sub PageSizeFromLoadedTemplate(templatekey As String, force As Boolean)
        Dim ten As String, tef As String
        Try
            If objmilestonestemp Is Nothing Then Exit Sub
            Dim key As String = LCase(Trim(If(templatekey, "")))
            If Not force AndAlso Len(key) > 0 AndAlso key = mPageSizeTemplateKey Then Exit Sub
            Dim dimx As Double = Smartstringtodouble(objmilestonestemp.getpagewidth())
            Dim dimy As Double = Smartstringtodouble(objmilestonestemp.getpageheight())
            If dimx < 1 OrElse dimy < 1 Then Exit Sub
            mPageSizeTemplateKey = key
            pagesizex = dimx
            pagesizey = dimy
            ten = "pagesizex" : tef = CStr(dimx)
            Saveregistrysetting(ten, tef)
            tef = "pagesizey" : ten = CStr(dimy)
            Saveregistrysetting(tef, ten)
            pagedimensions = Getpagedimensionsfromsize(dimx, dimy)
            ten = "pagedimensions"
            Saveregistrysetting(ten, pagedimensions)
        Catch ex As Exception
            ten = "E1"
            Logerrormessage(ten, "PageSizeFromLoadedTemplate")
        End Try

    End Sub
    ''' <summary>
    ''' sets the main milestones object to use the one named objmilestonestemp
    ''' </summary>
    Public Sub Getthemilestonesobject()
        FNname = "getthemilestonesobject"

        objmilestones = objmilestonestemp
    End Sub

    ''' <summary>
    ''' Releases the reference to the open project object without closing it: a Close would
    ''' prompt to save once there are unsaved changes, blocking the run. Releasing keeps
    ''' objproject from pointing at a closing project.
    ''' </summary>
    Public Sub CloseProject()
        FNname = "CloseProject"
        Logthis("1", "CloseProject", objmilestones)
        Try
            FNname = "CloseProject"
            errortext = "Start"
            ' release the reference only; the project itself is left open for the caller
            objproject = Nothing
            errortext = "Finish"
        Catch ex As Exception
            Logerrormessage("E1", "CloseProject")
        End Try
    End Sub
End Module

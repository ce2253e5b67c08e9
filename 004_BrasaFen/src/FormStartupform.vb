' Runs at startup as a hidden form and routes the program according to the "projectinterfacetype"
' registry setting. Startupform_Load reads and writes registry settings and shared module state
' (ProjectInterfaceType, bIsFileXML, bIsFileP6XML, P6Data, objmilestones) before any dialog
' appears. For a P6 XML file with several projects, ShowP6ProjectPicker builds a checklist dialog
' in code, and the ticked ObjectIds are saved to the registry and applied to P6Data. Non-build
' interface types then go to Mpcmain. The four build types get the automation object and open
' FormMainWindow.
Imports System.Runtime.InteropServices
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCWizFns
Imports BrasaFen.MPCFolders
Imports BrasaFen.MPCMainFns
Imports BrasaFen.MPCP6Xml
Imports BrasaFen.MPCXml
Imports Microsoft.Win32
Imports System.Security.Permissions
Public Class FormStartupform
    ''' <summary>
    ''' Filled by CheckIfRunning with every process named "CyvoVex".
    ''' </summary>
    Dim p() As Process
<DllImport("user32", EntryPoint:="BringWindowToTop", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function BringWindowToTop(ByVal hwnd As UInteger) As Boolean
    End Function

<DllImport("user32", EntryPoint:="MoveWindow", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function MoveWindow(ByVal hWnd As Integer, ByVal x As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Integer) As Integer
        ' Leave function empty.
    End Function


''' <summary>
''' Used by ShowP6ProjectPicker to find the monitor that holds the current foreground window.
''' </summary>
<DllImport("user32", EntryPoint:="GetForegroundWindow", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function GetForegroundWindow() As IntPtr
    End Function

    Private Sub CheckIfRunning()
        p = System.Diagnostics.Process.GetProcessesByName("CyvoVex")
        ' UBound is the count minus one, so the message appears only when two or more CyvoVex
        ' processes are found. One instance on its own passes.
        If UBound(p) > 0 Then
            DoStandardMessageBox("Check to see if the Project to Milestones interface is already running.")
            ' Environment.Exit ends the whole process at once, so nothing after this call runs
            ' when OwnsTheProcess returns True.
            If OwnsTheProcess() Then Environment.Exit(0)
        End If
    End Sub
    ''' <summary>
    ''' Records in the registry whether the "msproject.Application" ProgID resolves, writing "true"
    ''' or "false" under "projectexists". Startupform_Load calls it when the interface type is
    ''' "checkforproject", and the exit check afterwards can end the program there.
    ''' </summary>
    Public Sub checkforproject()
        Logthis("calling isinstalled", "checkforproject", objmilestones)
        If isInstalled("msproject.Application") Then
            Call Saveregistrysetting("projectexists", "true")
            Call Logthis("Project Installed", "true", objmilestones)
        Else
            Call Saveregistrysetting("projectexists", "false")
            Call Logthis("Project Installed", "false", objmilestones)
        End If
        If OwnsTheProcess() Then Environment.Exit(0)
    End Sub
    ''' <summary>
    ''' Returns True exactly when GetTypeFromProgID gives back an object. An unregistered name
    ''' yields Nothing and so False.
    ''' </summary>
    Public Function isInstalled(ByVal appname As String) As Boolean
        If GetTypeFromProgID(appname) Is Nothing Then
            Return False
        End If
        Return True
    End Function

    Sub Startupform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is hidden before any work begins, so it never shows while settings are
        ' processed.
        Me.Visible = False
        Try
            ProjectInterfaceType = GetRegistrySetting("projectinterfacetype", "build")
            If ProjectInterfaceType = "checkforproject" Then
                checkforproject()
            End If
            If IsAnyXmlRouteType(ProjectInterfaceType) Then
                Call Saveregistrysetting("Projectxml", "yes")
            Else
                Call Saveregistrysetting("Projectxml", "No")
            End If
            ' Lowercasing makes the match case-insensitive, so "BuildP6Xml" also sets the P6 flag.
            If LCase(ProjectInterfaceType) = "buildp6xml" OrElse LCase(ProjectInterfaceType) = "refreshp6xml" Then
                bIsFileP6XML = True
            End If
            ResolveXmlSourceType()
            bAllFieldsSet = False
            ' A stored empty string has length 0, so it is replaced with "1".
            If Len(GetRegistrySetting("TagTaskRows", "1")) < 1 Then Call Saveregistrysetting("TagTaskRows", "1")
            Getdebuggingflag(objmilestones)
            Call Saveregistrysetting("pspass", "pass1")
            InitializeMainPhase1()
            bIsFileXML = False
            ' Both the registry default and the parse fallback are 2. Any result below 2 becomes
            ' 3: a stored "1" gives 3, while "2" stays 2.
            waitlooplength = SmartStringToInt(GetRegistrySetting("waitlooplength", 2), 2)
            If waitlooplength < 2 Then
                waitlooplength = 3
            End If
            Call Me.Hide()
            automationname = GetRegistrySetting("automationname", "milestones")
            sysfolder = GetRegistrySetting("sysfolder", "milestones")
            bIsFileXML = AreWeOpeninganXMLfile()
            ' A P6 file counts as XML even when AreWeOpeninganXMLfile returns False.
            If bIsFileP6XML Then bIsFileXML = True
            If bIsFileXML Then
                If bIsFileP6XML Then
                    P6Data = ReadP6Xml(GetRegistrySetting("P6XMLFileName", ""))
                    ' The picker appears only for a P6 interface type whose file holds more than
                    ' one project. A single-project file skips it and keeps the registry selection
                    ' untouched.
                    If IsP6InterfaceType(ProjectInterfaceType) AndAlso Not P6Data Is Nothing AndAlso P6Data.Projects.Count > 1 Then
                        Dim sSelectedCsv As String = ShowP6ProjectPicker(P6Data)
                        If Len(sSelectedCsv) > 0 Then
                            Call Saveregistrysetting("P6SelectedProjectObjectIds", sSelectedCsv)
                            ' The first ID of the list is also stored on its own, trimmed:
                            ' "101,205" stores "101".
                            Call Saveregistrysetting("P6SelectedProjectObjectId", Trim(Split(sSelectedCsv, ",")(0)))
                            ' The selection is read back from the registry just written, so P6Data
                            ' reflects the saved IDs rather than the dialog's items.
                            ApplyProjectSelectionSet(P6Data, P6SelectedProjectIdsFromRegistry(P6Data))
                        End If
                    End If
                    ' The project name is saved whether or not the picker ran.
                    If Not P6Data Is Nothing Then Call Saveregistrysetting("P6ProjectName", P6Data.ProjectName)
                End If
                AddFieldNamesToAllFields()
            End If
            TranslateStoredPickerFieldsForProduct()
            Getsetregistrysettings(1)
            Getdebuggingflag(objmilestones)
            ' Concatenating with "" turns a Nothing value into an empty string before trimming and
            ' lowercasing.
            Dim projecttype As String = LCase(Trim(ProjectInterfaceType & ""))
            ' Only these four types open the main dialog. Any other value, such as "refreshp6xml",
            ' goes through Mpcmain and leaves the load.
            If projecttype <> "build" And projecttype <> "buildfromproject" And projecttype <> "buildp6xml" And projecttype <> "buildxml" Then
                Mpcmain()
                Exit Sub
            End If
            ' Otherwise, show the Main Milestones Dialog
            Dim projectname As String = GetRegistrySetting("MSProjectFileName", "none")
            ' this code ensures that am automation object has been initiated
            objmilestonestemp = Getmilestonesobject()
            objmilestones = objmilestonestemp
            objmilestones = objmilestonestemp ' declared some where else
            ' The object's current antialiasing value (1 if unparsable) is saved to the registry
            ' before the object's setting is forced to 0.
            iAntiAliasSetting = SmartStringToInt(objmilestones.getmiscproperty("UseAntiAliasing"), 1)
            Call Saveregistrysetting("iAntiAliasSetting", CStr(iAntiAliasSetting))
            objmilestones.setmiscproperty("UseAntiAliasing", 0)
            InitializeMainDialogBox()
            Call FormMainWindow.Show()
        Catch ex As Exception
            Call Logthis("1", "automationname: " & automationname, objmilestones)
            Call Logerrormessage("1", "load startup form")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a modal dialog in code listing every project in p6 with a checkbox. Returns the
    ''' ObjectIds of the ticked projects as a comma-separated string, or an empty string on Cancel.
    ''' </summary>
    Public Function ShowP6ProjectPicker(ByVal p6 As P6Project) As String
        Dim selectedCsv As String = ""
        Using dlg As New Form()
            dlg.Text = "Select the P6 Projects to Build"
            dlg.FormBorderStyle = FormBorderStyle.FixedDialog
            dlg.MinimizeBox = False
            dlg.MaximizeBox = False
            dlg.ShowInTaskbar = False
            dlg.ClientSize = New Size(460, 320)
            dlg.StartPosition = FormStartPosition.Manual
            dlg.TopMost = True
            ' Display on monitor of the current (foreground) window
            Dim targetScreen As Screen = Nothing
            ' If the foreground handle cannot be resolved to a screen, the primary screen is used
            ' instead.
            Try
                targetScreen = Screen.FromHandle(GetForegroundWindow())
            Catch ex As Exception
                targetScreen = Screen.PrimaryScreen
            End Try
            Dim workingArea As Rectangle = targetScreen.WorkingArea
            ' Centres the dialog with integer division. For a working area at Left 0, Width 1920,
            ' and an outer dialog width of 476, Left = (1920 - 476) \ 2 = 722.
            dlg.Location = New Point(workingArea.Left + (workingArea.Width - dlg.Width) \ 2, workingArea.Top + (workingArea.Height - dlg.Height) \ 2)
            ' Label instruction
            Dim isRefresh As Boolean = (LCase(Trim(ProjectInterfaceType & "")) = "refreshp6xml")
            If isRefresh Then dlg.Text = "Select the P6 Projects to Refresh From"
            Dim lbl As New Label()
            lbl.Text = If(isRefresh,
            "This P6 file contains multiple projects. Tick the ones this chart was built from:",
            "This P6 file contains multiple projects. Tick the ones to build (several build as one chart):")
            lbl.SetBounds(12, 10, 436, 20)
            dlg.Controls.Add(lbl)
            ' Checked listbox of projects
            Dim clb As New CheckedListBox()
            clb.SetBounds(12, 34, 436, 232)
            ' Turning IntegralHeight off keeps the list exactly 232 pixels tall instead of
            ' snapping to whole rows.
            clb.IntegralHeight = False
            clb.CheckOnClick = True
            For Each prj In p6.Projects
                ' The P6ProjectInfo objects themselves are added, so each row shows the object's
                ' ToString text and can be cast back later.
                clb.Items.Add(prj)
            Next
            ' Pre-check the previously selected projects (refresh uses same registry values)
            Dim alreadyChecked As List(Of Long) = P6SelectedProjectIdsFromRegistry(p6)
            For i As Integer = 0 To clb.Items.Count - 1
                clb.SetItemChecked(i, alreadyChecked.Contains(DirectCast(clb.Items(i), P6ProjectInfo).ObjectId))
            Next
            ' With no saved selection, the first project is pre-ticked so OK works without any
            ' extra clicks.
            If alreadyChecked.Count = 0 AndAlso clb.Items.Count > 0 Then clb.SetItemChecked(0, True)
            dlg.Controls.Add(clb)
            ' Select all / Clear all buttons
            Dim btnAll As New Button()
            btnAll.Text = "Select all"
            btnAll.SetBounds(12, 280, 90, 28)
            AddHandler btnAll.Click, Sub(s2, e2)
                                         For i As Integer = 0 To clb.Items.Count - 1
                                             clb.SetItemChecked(i, True)
                                         Next
                                     End Sub
            dlg.Controls.Add(btnAll)
            Dim btnNone As New Button()
            btnNone.Text = "Clear all"
            btnNone.SetBounds(108, 280, 90, 28)
            AddHandler btnNone.Click, Sub(s2, e2)
                                          For i As Integer = 0 To clb.Items.Count - 1
                                              clb.SetItemChecked(i, False)
                                          Next
                                      End Sub
            dlg.Controls.Add(btnNone)
            ' OK / Cancel
            Dim btnOk As New Button()
            btnOk.Text = "OK"
            btnOk.DialogResult = DialogResult.OK
            btnOk.SetBounds(276, 280, 80, 28)
            dlg.Controls.Add(btnOk)
            Dim btnCan As New Button()
            btnCan.Text = "Cancel"
            btnCan.DialogResult = DialogResult.Cancel
            btnCan.SetBounds(368, 280, 80, 28)
            dlg.Controls.Add(btnCan)
            dlg.AcceptButton = btnOk
            dlg.CancelButton = btnCan
            ' WinForms sets the form's DialogResult to OK before this Click handler runs.
            ' Resetting it to None when nothing is ticked keeps the dialog open.
            AddHandler btnOk.Click, Sub(s2, e2)
                                        If clb.CheckedItems.Count = 0 Then
                                            MessageBox.Show(dlg, "Tick at least one project.", "Milestones", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            dlg.DialogResult = DialogResult.None
                                        End If
                                    End Sub
            ' The count is checked again so that an empty selection never produces a string.
            If dlg.ShowDialog() = DialogResult.OK AndAlso clb.CheckedItems.Count > 0 Then
                Dim sel As New List(Of String)
                For Each item In clb.CheckedItems
                    ' Each Long ObjectId is converted to text for the joined list.
                    sel.Add(DirectCast(item, P6ProjectInfo).ObjectId)
                Next
                ' Ticked projects with IDs 101 and 205 give "101,205".
                selectedCsv = String.Join(",", sel.ToArray())
            End If
        End Using
        ' An empty result tells Startupform_Load to leave the registry selection as it was.
        Return selectedCsv
    End Function

End Class

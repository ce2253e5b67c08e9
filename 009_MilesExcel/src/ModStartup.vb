' Starts the desktop host. It makes sure only one copy runs, finds or launches Excel with the
' workbook named in the stored settings, brings Excel to the front, and then hands control to
' CommonClass to refresh, link rows or run the wizard. Main drives the sequence:
' ClaimSingleInstance must succeed first, then AcquireExcel and ShowExcel prepare the Excel
' session. The progress form Main creates is passed through these steps and reused later as the
' refresh or startup box. Once the instance is claimed, Main finishes by calling QuitProcess, and
' a ProcessExit handler clears the shared Excel references.
Option Explicit On
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Threading
Imports ExcelWizDLL

Public Module ModStartup
    ''' <summary>
    ''' Kept in a module field so the owned mutex stays referenced while the process runs.
    ''' </summary>
    Dim mSingleInstance As Mutex

    Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function ShowWindowNative Lib "user32.dll" Alias "ShowWindow" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean

    ''' <summary>
    ''' Parents the message box to an invisible, borderless, 1x1 topmost form so the dialog appears
    ''' above other windows even when this process shows none. If that path throws, it falls back to
    ''' an unowned box, and the owner form is closed and disposed either way.
    ''' </summary>
    Private Function MsgOnTop(ByVal text As String, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
        Dim owner As New Form
        Try
            owner.TopMost = True
            owner.ShowInTaskbar = False
            owner.FormBorderStyle = FormBorderStyle.None
            owner.Opacity = 0
            owner.StartPosition = FormStartPosition.CenterScreen
            owner.Size = New Size(1, 1)
            owner.Show()
            owner.Activate()
            Return MessageBox.Show(owner, text, "MilesExcel", buttons, icon)
        Catch ex As Exception
            Return MessageBox.Show(text, "MilesExcel", buttons, icon)
        Finally
            Try
                owner.Close()
                owner.Dispose()
            Catch ex As Exception
            End Try
        End Try
    End Function

    Public Sub Main()
        Application.EnableVisualStyles()
        StartupTrace("---- MilesExcel Main")
        If Not ClaimSingleInstance() Then
            Return
        End If
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf OnProcessExit
        bMilesExcelHost = True
        ' The action is trimmed and lower-cased so the comparisons below ignore case and spacing;
        ' for example, " LinkToExcelRows" becomes "linktoexcelrows".
        Dim action As String = LCase(Trim(Getregistrysetting("projectinterfacetype", "")))
        Dim xlfile As String = Getregistrysetting("ExcelFileName", "")
        Dim srcIsLink As Boolean = (action = "linktoexcelrows" OrElse action = "linktoexcelrowssymbol")
        ' For either link action the stored file name is ignored, because the rows must come from
        ' the workbook already active in a running Excel.
        If srcIsLink Then xlfile = ""
        Dim boot As FormXLSBuildProgress = Nothing
        ' The progress form is optional: if it cannot be created, boot stays Nothing and every
        ' later use checks for that.
        Try
            boot = New FormXLSBuildProgress
            boot.Show()
            boot.BringToFront()
            boot.SetMessage("Connecting to Excel...")
        Catch
        End Try
        Dim xlApp As Excel.Application = Nothing
        Try
            StartupTrace("status box up; AcquireExcel")
            xlApp = AcquireExcel(xlfile, boot, srcIsLink)
        Catch
            xlApp = Nothing
        End Try
        ' Startup fails here when no Excel was obtained, or, for a link, when Excel has no active
        ' workbook to take rows from. The progress form is closed before the message is shown.
        If xlApp Is Nothing OrElse (srcIsLink AndAlso Not HasActiveWorkbook(xlApp)) Then
            CloseBoot(boot)
            If srcIsLink Then
                MsgOnTop("Open the workbook in Excel and select the rows to link, then choose the link again.")
            Else
                MsgOnTop("MilesExcel could not open Excel or the workbook:" & vbCrLf & xlfile)
            End If
            QuitProcess()
        End If
        ' After a successful link, the active workbook's full path is written back as
        ' ExcelFileName, in place of the blank value used during acquisition.
        If srcIsLink Then
            Try
                Saveregistrysetting("ExcelFileName", xlApp.ActiveWorkbook.FullName)
            Catch
            End Try
        End If
        StartupTrace("Excel acquired; ShowExcel")
        ShowExcel(xlApp)
        StartupTrace("Excel shown")
        Try
            ' The form is hidden rather than closed because it is reused below as mRefreshProgress
            ' or mStartupBox.
            If boot IsNot Nothing Then boot.Hide()
        Catch
        End Try
        Try
            Dim cc As New CommonClass
            ' "refreshexcel" and the two link actions get the progress form as mRefreshProgress.
            ' Any other action, including an empty setting, shows the wizard instead.
            If action = "refreshexcel" Then
                mRefreshProgress = boot
                cc.StartRefresh(xlApp)
            ElseIf action = "linktoexcelrows" OrElse action = "linktoexcelrowssymbol" Then
                mRefreshProgress = boot
                cc.StartLink(xlApp, action)
            Else
                Try
                    If boot IsNot Nothing AndAlso Not boot.IsDisposed Then
                        boot.Show()
                        boot.SetMessage("Preparing the wizard...")
                        mStartupBox = boot
                    End If
                Catch
                End Try
                cc.ShowTheWizard(xlApp)
                ' A message loop runs only if ShowTheWizard left FormXLSMainWindowx set; otherwise
                ' Main falls straight through to QuitProcess.
                If FormXLSMainWindowx IsNot Nothing Then
                    Application.Run(FormXLSMainWindowx)
                End If
            End If
        Catch ex As Exception
            ' Any exception from the chosen action is reported, and the process still quits
            ' afterwards.
            MsgOnTop("MilesExcel error: " & ex.Message)
        End Try
        QuitProcess()
    End Sub

    Private Sub QuitProcess()
        ExitHostProcess()
    End Sub

    Private Sub OnProcessExit(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Each reference is cleared in its own Try so one failure does not stop the rest.
            ' Collecting and waiting twice lets wrappers freed by the first pass's finalizers be
            ' reclaimed in the second.
            Try : CurrentRange = Nothing : Catch : End Try
            Try : CurrentWS = Nothing : Catch : End Try
            Try : CurrentExcelWorkbook = Nothing : Catch : End Try
            Try : CommonExcelObject = Nothing : Catch : End Try
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Wraps a raw window handle, possibly from another process, so MessageBox.Show can use it as
    ''' the owner.
    ''' </summary>
    Private Class ForeignWindow
        Implements IWin32Window
        Private ReadOnly mHandle As IntPtr
        Public Sub New(ByVal h As IntPtr)
            mHandle = h
        End Sub
        Public ReadOnly Property Handle() As IntPtr Implements IWin32Window.Handle
            Get
                Return mHandle
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Returns True when this process may continue, and treats a failure to create the mutex as
    ''' permission to run. If the mutex already existed, the first other process with the same name
    ''' is taken as the running copy, and if none is found this one continues. A responsive copy
    ''' with a main window is brought forward and this one stops. Otherwise the user may kill the
    ''' other copy and continue.
    ''' </summary>
    Private Function ClaimSingleInstance() As Boolean
        Dim created As Boolean = False
        Try
            ' The mutex is requested as initially owned; created reports whether this call made it
            ' or found it already existing.
            mSingleInstance = New Mutex(True, "Local\MIVARA.MilesExcel.2027", created)
        Catch
            Return True
        End Try
        If created Then Return True
        Dim existing As Process = Nothing
        Try
            Dim me0 As Process = Process.GetCurrentProcess()
            For Each p As Process In Process.GetProcessesByName(me0.ProcessName)
                If p.Id <> me0.Id Then existing = p : Exit For
            Next
        Catch
        End Try
        If existing Is Nothing Then Return True
        Dim alive As Boolean = True
        Dim h As IntPtr = IntPtr.Zero
        Try : alive = existing.Responding : Catch : End Try
        Try : h = existing.MainWindowHandle : Catch : End Try
        If alive AndAlso h <> IntPtr.Zero Then
            Try
                ' 9 is the Win32 SW_RESTORE command, so a minimized window is restored before
                ' being brought to the foreground.
                ShowWindowNative(h, 9)
                SetForegroundWindow(h)
            Catch
            End Try
            Try
                MessageBox.Show(New ForeignWindow(h), "MilesExcel is still open. Finish or cancel it before starting another import or refresh.", "MilesExcel", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch
            End Try
            Return False
        End If
        ' Reached when the other copy is not responding or has no main window. Only a Yes answer
        ' lets this instance go on.
        If MsgOnTop((If(alive, "MilesExcel is already running but has no window to show.", "MilesExcel is already running and is not responding.")) & vbCrLf & vbCrLf & "Close it and start again?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Try
                existing.Kill()
                existing.WaitForExit(5000)
            Catch
            End Try
            ' If the killed process owned the mutex, WaitOne raises AbandonedMutexException but
            ' still grants ownership; the exception is ignored, and True is returned either way.
            Try : mSingleInstance.WaitOne(0) : Catch : End Try
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Every step has its own Try so one failing COM call does not skip the rest. A minimized Excel
    ''' is maximized, not restored, and the Hwnd integer is wrapped as an IntPtr for
    ''' SetForegroundWindow.
    ''' </summary>
    Private Sub ShowExcel(ByVal xlApp As Excel.Application)
        Try : xlApp.Visible = True : Catch : End Try
        Try
            If xlApp.WindowState = Excel.XlWindowState.xlMinimized Then
                xlApp.WindowState = Excel.XlWindowState.xlMaximized
            End If
        Catch : End Try
        Try : RestoreWorkbookWindows(xlApp.ActiveWorkbook) : Catch : End Try
        Try : xlApp.ActiveWindow.Activate() : Catch : End Try
        Try
            Dim h As New IntPtr(xlApp.Hwnd)
            If h <> IntPtr.Zero Then SetForegroundWindow(h)
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Late-bound, so it accepts any workbook object; WindowState is converted with CInt before it
    ''' is compared.
    ''' </summary>
    Private Sub RestoreWorkbookWindows(ByVal wb As Object)
        Try
            If wb Is Nothing Then Return
            For Each w As Object In wb.Windows
                Try
                    ' Minimized workbook windows are set to normal so the
                    ' workbook is visible.
                    If CInt(w.WindowState) = Excel.XlWindowState.xlMinimized Then
                        w.WindowState = Excel.XlWindowState.xlNormal
                    End If
                Catch : End Try
            Next
        Catch : End Try
    End Sub

    ''' <summary>
    ''' GetObject with no path attaches to a running Excel. In that case the matching open workbook
    ''' is reused, or xlfile is opened if it is non-blank. For links no new Excel is started, so
    ''' Nothing is returned. Otherwise a new instance is created and bExcelStartedByHost is set.
    ''' Errors from Workbooks.Open propagate to Main, which then treats xlApp as Nothing.
    ''' </summary>
    Private Function AcquireExcel(ByVal xlfile As String, ByVal boot As FormXLSBuildProgress, Optional ByVal isLink As Boolean = False) As Excel.Application
        Dim xlApp As Excel.Application = Nothing
        Dim appObj As Object = Nothing
        Try
            appObj = GetObject(, "Excel.Application")
        Catch
            appObj = Nothing
        End Try
        If appObj IsNot Nothing Then
            xlApp = CType(appObj, Excel.Application)
            Dim alreadyWb As Object = FindOpenWorkbook(xlApp, xlfile)
            If alreadyWb IsNot Nothing Then
                If boot IsNot Nothing Then boot.SetMessage("Using the workbook already open in Excel...")
                RestoreWorkbookWindows(alreadyWb)
                Try : alreadyWb.Activate() : Catch : End Try
            Else
                ' Appending "" turns a Nothing file name into an empty string, so a missing name
                ' skips Open instead of failing.
                If Len(Trim(xlfile & "")) > 0 Then
                    If boot IsNot Nothing Then boot.SetMessage("Opening the workbook in Excel...")
                    xlApp.Workbooks.Open(xlfile)
                End If
            End If
            Try
                xlApp.Visible = True
            Catch
            End Try
            Return xlApp
        End If
        If isLink Then Return Nothing
        If boot IsNot Nothing Then boot.SetMessage("Starting Excel and opening the workbook...")
        xlApp = CType(CreateObject("Excel.Application"), Excel.Application)
        bExcelStartedByHost = True
        xlApp.Visible = True
        If Len(Trim(xlfile & "")) > 0 Then
            xlApp.Workbooks.Open(xlfile)
        End If
        Return xlApp
    End Function

    Private Function HasActiveWorkbook(ByVal app As Excel.Application) As Boolean
        ' Any COM error while reading ActiveWorkbook counts as no workbook.
        Try : Return app.ActiveWorkbook IsNot Nothing : Catch : Return False : End Try
    End Function

    ''' <summary>
    ''' Matching is case-insensitive, on either the full path or the bare file name, and the first
    ''' match wins. For example, "C:\Data\Miles.xlsx" matches an open "miles.xlsx" from another
    ''' folder. An empty xlfile matches nothing.
    ''' </summary>
    Private Function FindOpenWorkbook(ByVal app As Object, ByVal xlfile As String) As Object
        Try
            Dim target As String = LCase(Trim(xlfile & ""))
            Dim targetName As String = ""
            Try : targetName = LCase(IO.Path.GetFileName(Trim(xlfile & ""))) : Catch : End Try
            For Each b As Object In app.Workbooks
                Dim full As String = ""
                Dim nm As String = ""
                Try : full = LCase(CStr(b.FullName)) : Catch : End Try
                Try : nm = LCase(CStr(b.Name)) : Catch : End Try
                If (Len(target) > 0 AndAlso full = target) OrElse (Len(targetName) > 0 AndAlso nm = targetName) Then
                    Return b
                End If
            Next
        Catch : End Try
        Return Nothing
    End Function

    Private Sub CloseBoot(ByVal boot As FormXLSBuildProgress)
        Try
            If boot IsNot Nothing AndAlso Not boot.IsDisposed Then
                boot.Close()
                boot.Dispose()
            End If
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Returns True with nothing changed when no sheets can be listed. A single sheet is activated
    ''' without asking. With more sheets a modal list opens, preselecting the active sheet or else
    ''' the first one. Cancel or closing the dialog returns False; OK activates the chosen sheet.
    ''' </summary>
    Private Function PickSheet(ByVal xlApp As Excel.Application) As Boolean
        Dim names As New List(Of String)
        Try
            For Each ws As Object In xlApp.ActiveWorkbook.Worksheets
                names.Add(CStr(ws.Name))
            Next
        Catch
        End Try
        If names.Count = 0 Then Return True
        If names.Count = 1 Then
            Try : xlApp.Worksheets(names(0)).Activate() : Catch : End Try
            Return True
        End If
        Dim current As String = ""
        Dim chosen As String = ""
        Try : current = CStr(xlApp.ActiveSheet.Name) : Catch : End Try
        Using f As New Form
            f.Text = "Choose the worksheet"
            f.FormBorderStyle = FormBorderStyle.FixedDialog
            f.MinimizeBox = False
            f.MaximizeBox = False
            f.ShowInTaskbar = False
            f.StartPosition = FormStartPosition.CenterScreen
            f.TopMost = True
            f.ClientSize = New Size(340, 300)
            Dim prompt As New Label()
            prompt.Text = "Which worksheet do you want to use?"
            prompt.SetBounds(12, 10, 316, 20)
            f.Controls.Add(prompt)
            Dim list As New ListBox()
            list.SetBounds(12, 34, 316, 216)
            list.IntegralHeight = False
            For Each n As String In names
                list.Items.Add(n)
            Next
            If Len(current) > 0 AndAlso list.Items.Contains(current) Then
                list.SelectedItem = current
            Else
                list.SelectedIndex = 0
            End If
            f.Controls.Add(list)
            Dim ok As New Button()
            ok.Text = "OK"
            ok.DialogResult = DialogResult.OK
            ok.SetBounds(160, 262, 80, 28)
            f.Controls.Add(ok)
            Dim cancel As New Button()
            cancel.Text = "Cancel"
            cancel.DialogResult = DialogResult.Cancel
            cancel.SetBounds(248, 262, 80, 28)
            f.Controls.Add(cancel)
            f.AcceptButton = ok
            f.CancelButton = cancel
            ' A double-click in the list acts like pressing OK.
            AddHandler list.DoubleClick, Sub() ok.PerformClick()
            If f.ShowDialog() <> DialogResult.OK Then Return False
            If list.SelectedItem IsNot Nothing Then chosen = CStr(list.SelectedItem)
        End Using
        If Len(chosen) > 0 Then
            Try : xlApp.Worksheets(chosen).Activate() : Catch : End Try
        End If
        Return True
    End Function

End Module

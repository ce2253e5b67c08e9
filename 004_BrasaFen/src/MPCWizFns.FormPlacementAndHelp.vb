' Positions forms on screen and opens help for them. MoveTheForm reads a saved start point from
' the registry and then hands off to FitFormToScreen. The saved point is the project position when
' OwnsTheProcess is false, and otherwise an offset from the stored Miles position. FitFormToScreen
' shrinks and shifts the form to keep it inside its screen's working area. Showthehelp forwards to
' ShowTheHelpbyTopicName, which builds a path under sysfolder and falls back to Process.Start if
' the help viewer throws.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports BrasaFen

Partial Module MPCWizFns
    Public Sub MoveTheForm(ByVal formname As System.Windows.Forms.Form)
        ApplySourceIcon(formname)
        Dim x, y As Integer
        If OwnsTheProcess() = False Then
            x = Getregistrysettinginteger("ProjectLeftPos", 0)
            y = Getregistrysettinginteger("ProjectTopPos", 0)
            ' The project position is used only when a coordinate is positive; (0,0) or negative
            ' values fall through to the Miles offset.
            If x > 0 Or y > 0 Then
                formname.SetBounds(x, y, formname.Width, formname.Height)
                FitFormToScreen(formname)
                Exit Sub
            End If
        End If
        Milesxpos = Getregistrysettinginteger("Milesxpos", "0")
        Milesypos = Getregistrysettinginteger("Milesypos", "0")
        ' For example, a stored Miles position of 100,50 places the form at 300,250 before
        ' clamping.
        formname.SetBounds(Milesxpos + 200, Milesypos + 200, formname.Width, formname.Height)
        FitFormToScreen(formname)
    End Sub
    Public Sub FitFormToScreen(ByVal formname As System.Windows.Forms.Form)
        Try
            Dim workingArea As Drawing.Rectangle = System.Windows.Forms.Screen.FromControl(formname).WorkingArea
            'If the form is larger than the screen,limit it to the screen size
            If formname.Height > workingArea.Height OrElse formname.Width > workingArea.Width Then
                ' AutoScroll keeps content reachable once the form is cut down to the screen size.
                formname.AutoScroll = True
                formname.Size = New Drawing.Size(Math.Min(formname.Width, workingArea.Width), Math.Min(formname.Height, workingArea.Height))
            End If
            ' Compute clamped top-left so that the form stays fully inside the screen
            Dim newLeft As Integer = Math.Max(workingArea.Left, Math.Min(formname.Left, workingArea.Right - formname.Width))
            Dim newTop As Integer = Math.Max(workingArea.Top, Math.Min(formname.Top, workingArea.Bottom - formname.Height))
            'Only change if needed, to avoid unnecessary repaints
            If newLeft <> formname.Left OrElse newTop <> formname.Top Then
                formname.Location = New Drawing.Point(newLeft, newTop)
            End If
        Catch ex As Exception
            ' Errors are logged and not rethrown, so the form keeps its current bounds.
            logerrormessage("E1", "FitFormToScreen")
        End Try
    End Sub
    Public Sub Showthehelp(ByVal formname As System.Windows.Forms.Form)
        ' could call ShowTheHelpbyTopicName if using helpfile rather than browser
        Call ShowTheHelpbyTopicName(formname)
    End Sub
    Public Sub ShowTheHelpbyTopicName(ByVal formname As System.Windows.Forms.Form)
        ' ver 2.8.00
        ' Called by: MenuAction, mileswizhelp, 
        FNname = "ShowTheHelpbyTopicName"
        Dim delimiter As New System.Drawing.Point
        delimiter.X = 1
        delimiter.Y = 1
        ' The "coded" main overrides any topic set earlier.
        If WhichMain = "coded" Then
            HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
        End If
        Dim helpstring As String = sysfolder & "help\milestoneshelp\" & HelpTopicName
        Try
            System.Windows.Forms.Help.ShowHelp(formname, helpstring, Windows.Forms.HelpNavigator.Topic)
        Catch ex As Exception
            logerrormessage("E1", "ShowTheHelpbyTopicName")
            ' cater for new format web page
            Try
                Process.Start(helpstring)
            Catch ex2 As Exception
                logerrormessage("E1", "ShowTheHelpbyTopicName-browser")
            End Try
        End Try
    End Sub
End Module

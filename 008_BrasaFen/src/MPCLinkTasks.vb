Option Explicit On

Imports MSProject = Microsoft.Office.Interop.MSProject
Imports System.Windows.Forms
Imports BrasaFen.MPCAltezo

Friend Module MPCLinkTasks
    Private bTooManySymbols As Boolean

    ''' <summary>
    ''' Returns a toolbox code for the current symbologytypeindex and applies one shared set of
    ''' symbol and connector defaults to the linking object; the defaults are the same for every
    ''' style.
    ''' </summary>
    Public Function Settoolboxoptimized(ByVal objMilestonesLinking As Object) As Integer
        ' Any symbologytypeindex outside 1 to 12 keeps 1, and the toolbox properties below are
        ' still applied. Styles 6, 7, 9, 10 and 11 get their own codes, and every other style in
        ' range shares 17.
        Settoolboxoptimized = 1
        ' try to provide something that can be standard for all symbol types
        ' cannot be too many colors overall so leave that as is
        Select Case symbologytypeindex
            Case 1
                'KPIGreenRed
                Settoolboxoptimized = 17
            Case 2
                'KPIRedWhiteGreen 
                Settoolboxoptimized = 17
            Case 3
                'GoNoGo  
                Settoolboxoptimized = 17
            Case 4
                'RiskBarrierPerformance
                Settoolboxoptimized = 17
            Case 5
                'PhasePlanActual 
                Settoolboxoptimized = 17
            Case 6
                '5 lights ORANGE and RED  Note: must use plainv out crit icon 'dangerslowup 
                Settoolboxoptimized = 18
            Case 7
                '5 segments ORANGE, YELLOW and RED  Note: must use plainv out crit icon 'dangerslowup 
                Settoolboxoptimized = 19
            Case 8
                'RiskBarrierPerformance2
                Settoolboxoptimized = 17
            Case 9
                'Start-Finish 'minconeleft2065 has part colors filled or not filled
                Settoolboxoptimized = 20
            Case 10
                'Winmoderange
                ' 202210 moved values from here
                Settoolboxoptimized = 21
            Case 11
                'icons
                Settoolboxoptimized = 23
            Case 12
                Settoolboxoptimized = 17
        End Select

        ' These calls are late bound on an Object, so a wrong member name or argument fails only
        ' at run time. No Try surrounds them, so such a failure reaches the caller.
        With objMilestonesLinking
            '                V.a.2001061:
            '              1/06/2001
            .settoolboxsymbolproperty(33, "type", 2)
            .settoolboxsymbolproperty(34, "type", 1)
            .settoolboxsymbolproperty(33, "usage", "normal")
            .settoolboxsymbolproperty(34, "usage", "normal")
            .settoolboxsymbolproperty(35, "type", 47)
            .settoolboxsymbolproperty(36, "type", 47)
            .settoolboxsymbolproperty(36, "usage", "baseline")
            .settoolboxsymbolproperty(35, "usage", "baseline")

            ' connector to date
            .settoolboxhorizontalconnectorproperty(17, "type", 20)
            .settoolboxhorizontalconnectorproperty(18, "type", 48)

            ' symbol that is a bar
            .settoolboxsymbolproperty(37, "type", 1)
            .settoolboxsymbolproperty(37, "usage", "normal")
            ' symbol that is a square
            .settoolboxsymbolproperty(38, "type", 3)
            .settoolboxsymbolproperty(38, "verticallevel", 1)
            .settoolboxsymbolproperty(38, "usage", "baseline")
            ' horizontal connector that is a plain line
            .settoolboxhorizontalconnectorproperty(19, "type", 1)
            ' status bar which is a symbol 
            .settoolboxsymbolproperty(39, "type", 1)
            .settoolboxsymbolproperty(39, "usage", "normal")
            ' status text which is a text
            .settoolboxsymbolproperty(40, "type", 26)
            .settoolboxsymbolproperty(40, "usage", "status")

            ' grey horizontal connector that connects preset square and diamond with leaders
            .settoolboxhorizontalconnectorproperty(20, "type", 64)

            ' score up and down and dates and stasu bar
            ' score up and down are normal for the RowID_Delay_ApprovedSlip
            .settoolboxsymbolproperty(41, "type", 1)
            .settoolboxsymbolproperty(41, "usage", "normal")
            ' date for the RowID_Delay_ApprovedSlip
            .settoolboxsymbolproperty(42, "type", 1)
            .settoolboxsymbolproperty(42, "usage", "normal")
            ' status dot for the Baseline status and Forecast status sets 
            .settoolboxsymbolproperty(43, "type", 3)
            .settoolboxsymbolproperty(44, "type", 3)
            ' make the baseline and forecast status markers smaller
            .settoolboxsymbolproperty(43, "symbolsize", 0.5)
            .settoolboxsymbolproperty(44, "symbolsize", 0.5)
            .settoolboxsymbolproperty(43, "usage", "baseline")
            .settoolboxsymbolproperty(44, "usage", "baseline")
            .settoolboxsymbolproperty(43, "verticallevel", 1)
            .settoolboxsymbolproperty(44, "verticallevel", 1)

            ' added three lines here as the display can shift the alignment of symbols
            ' grey horizontal connector that connects preset circle and date
            .settoolboxhorizontalconnectorproperty(21, "type", 1)
            ' for help text line
            .settoolboxhorizontalconnectorproperty(22, "type", 9)

            ' 20130725 
            ' fix shifting first lelvel to second level 
            ' plain grey line
            .settoolboxsymbolproperty(47, "type", 1)
            .settoolboxsymbolproperty(47, "usage", "baseline")
            ' plain light green line
            .settoolboxsymbolproperty(47, "type", 1)
            .settoolboxsymbolproperty(48, "usage", "baseline")
            .settoolboxsymbolproperty(48, "type", 1)
            ' set up other symbols that might be used in the interfaces
            ' Symbol 2021OCT21
            ' Bar 2021OCT22
            ' square 2021OCT26
            ' diamond 2021OCT27
            ' line 2022FEB07
            ' added three lines here as the display can shift the alignment of symbols
            ' 2022FEB07
            ' Symbol 2021OCT21
            ' square baseline on sublevel
            .settoolboxsymbolproperty(45, "type", 3)
            ' square normal on sublevel
            .settoolboxsymbolproperty(46, "type", 3)
            ' square symbolsize 0.5
            .settoolboxsymbolproperty(45, "symbolsize", 0.5)
            .settoolboxsymbolproperty(46, "symbolsize", 0.5)
            ' square is normal not a baseline
            .settoolboxsymbolproperty(46, "usage", "normal")
            .settoolboxsymbolproperty(46, "usage", "normal")
            ' vertical level 1 is on the same level as all the other text
            .settoolboxsymbolproperty(45, "verticallevel", 1)
            .settoolboxsymbolproperty(46, "verticallevel", 1)
            ' plain light orange line
            ' new light blue line
            .settoolboxhorizontalconnectorproperty(24, "type", 1)
            ' new horixzontal line that connects to date and helptext
            .settoolboxhorizontalconnectorproperty(23, "type", 9)

            ' This runs after the individual settings so that every symbol from 33 to 49 shares
            ' the same date position and transparent text and date backgrounds. That includes 49,
            ' which gets no other setting here.
            For i As Integer = 33 To 49
                .settoolboxsymbolproperty(i, "dateposition", 13)
                .settoolboxsymbolproperty(i, "TextBack", "transparent")
                .settoolboxsymbolproperty(i, "DateBack", "transparent")
            Next

        End With
    End Function

    ''' <summary>
    ''' Returns the named field of the task in the active cell. An empty field name, or "none" in
    ''' any case, gives an empty string.
    ''' </summary>
    Public Function Gettherealfieldtext(ByVal whichfield As String, ByVal objProject As MSProject.Project, ByVal objMilestonesLinking As Object) As String
        ' 20180529
        Dim objTask As MSProject.Task
        Gettherealfieldtext = ""
        Try
            ' The task is read before the field name is checked. If this read throws, the error is
            ' logged and "" is returned, even when the field name is "none".
            objTask = objProject.application.activecell.task
            If LCase(whichfield) = "" Or LCase(whichfield) = "none" Then
                Gettherealfieldtext = ""
            Else
                Gettherealfieldtext = GetTaskValue(objTask, whichfield, objProject, objMilestonesLinking)
            End If
        Catch ex As Exception
            Logerrormessage("E1", "gettherealfieldtext")
        End Try
    End Function

    ''' <summary>
    ''' Returns the link key for tsk. By default this is its UniqueID. When the
    ''' projectrefreshvariable setting names another field, it is that field's value, lowercased
    ''' with spaces removed. "NA" is returned when the task cannot be read.
    ''' </summary>
    Public Function Gettherealuid2(tsk As MSProject.Task, objProject As MSProject.Project, objMilestonesLinking As Object) As String
        Dim tmpTaskUID As String = "NA"
        Try
            ' The UniqueID is read first, so a failure in the registry lookup or in GetTaskValue
            ' still returns the UniqueID rather than "NA".
            tmpTaskUID = tsk.UniqueID
            ' Every call reloads the setting, which defaults to "uniqueid", and pushes it into the
            ' shared variables and Setcommonuniqueid. A registry change therefore takes effect on
            ' the next call.
            TaskIDField_Linking = Getregistrysetting("projectrefreshvariable", "uniqueid")
            projectrefreshvariable = TaskIDField_Linking
            Setcommonuniqueid(projectrefreshvariable)
            ' a setting for linkdisplay to look at from the registry
            If LCase(TaskIDField_Linking) <> "uniqueid" Then
                tmpTaskUID = GetTaskValue(tsk, TaskIDField_Linking, objProject, objMilestonesLinking)
                ' For example, a field value of "Task A 12" becomes "taska12", so keys match
                ' regardless of case and spacing.
                tmpTaskUID = LCase(Replace(tmpTaskUID, " ", ""))
            End If
        Catch ex As Exception
            Logerrormessage("E1", "gettherealuid")
        End Try
        Gettherealuid2 = tmpTaskUID
    End Function

    ''' <summary>
    ''' Same as Gettherealuid2, but for the task in the active cell; keep the two in step.
    ''' </summary>
    Public Function Gettherealuid(objProject As MSProject.Project, objMilestonesLinking As Object) As String
        Dim tmpTaskUID As String = "NA"
        Try
            tmpTaskUID = objProject.application.activecell.task.UniqueID
            TaskIDField_Linking = Getregistrysetting("projectrefreshvariable", "uniqueid")
            projectrefreshvariable = TaskIDField_Linking
            Setcommonuniqueid(projectrefreshvariable)
            ' a setting for linkdisplay to look at from the registry
            If LCase(TaskIDField_Linking) <> "uniqueid" Then
                Dim tsk As MSProject.Task
                tsk = objProject.application.activecell.task
                tmpTaskUID = GetTaskValue(tsk, TaskIDField_Linking, objProject, objMilestonesLinking)
                tmpTaskUID = LCase(Replace(tmpTaskUID, " ", ""))
            End If
        Catch ex As Exception
            Logerrormessage("E1", "gettherealuid")
        End Try
        Gettherealuid = tmpTaskUID
    End Function

End Module

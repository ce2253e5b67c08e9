' Configures a late-bound milestones chart object from module-level globals: its date header
' levels, padded project date range, page size and stoplight column. StandardOpts2Xml is the main
' entry. Unless the main path is "customtemplate", it builds the date headings (when
' setdateheadings is 1), formats the schedule on the wizard path and sets a font size; custom
' templates instead copy the object's page width and height into pagesizex and pagesizey. The
' routines share global state such as FNname, errortext, totaltasks and LinesPerPage, which
' SetDateHeadingsNewXml both reads and overwrites.
Partial Public Module MPCMainXml

    Public Sub SetDateHeadingsNewXml(ByVal ObjMilestones As Object)
        FNname = "SetDateHeadingsNew"
        Logthis("1", "SetDateHeadingsNew", ObjMilestones)

        ' Custom coded or construct templates return before any heading is touched, so their
        ' existing headings stay as they are.
        If ptemplatename = "codedsymbolsandbars" Or ptemplatename = "codedoutlined" Or ptemplatename = "codedsymbolsandbars2" Then
            If IusingCustomCodedTemplate = 1 Then
                Exit Sub
            End If
        End If
        If BUsingCustomConstructTemplate Then
            Exit Sub
        End If
        Dim NumberOfMonths As Integer
        Dim XMilestones As Object = ObjMilestones
        errortext = "start"
        ' A performance percent-complete bar graph skips all heading and line-count changes.
        If majortypestring = "performance" And ptemplatename = "percentcompletebargraph" Then GoTo L900
        Try

            ' All four levels are cleared first, so levels 3 and 4 always end as "None" and only
            ' levels 1 and 2 get real units.
            XMilestones.SetDateHeading(1, "None", 0)
            XMilestones.SetDateHeading(2, "None", 0)
            XMilestones.SetDateHeading(3, "None", 0)
            XMilestones.SetDateHeading(4, "None", 0)
            ' DateDiff with "d" counts days, so despite its name this value and the thresholds
            ' below are in days.
            NumberOfMonths = SmarterC1INT(CInt(DateDiff("d", ProjectStartDate, ProjectFinishDate)))
            'assume we want years for the top line of the header. Someday we may want to allow the user to change this, but right now its hard-wired
            XMilestones.SetDateHeading(1, "Yearly", 3)
            XMilestones.SetDateHeading(2, "quarterly", 4)
            ' A zero or negative span, such as a finish before the start, becomes 200 and so falls
            ' into the Quarterly/Monthly branch.
            If NumberOfMonths < 0 Then
                NumberOfMonths = 200
            End If
            If NumberOfMonths = 0 Then
                NumberOfMonths = 200
            End If
            ' For example, 10 days gives Weekly over Daily, 500 days gives Yearly over Monthly,
            ' and 2000 days gives Yearly over quarterly with 2 as the third argument.
            If NumberOfMonths <= 2 Then
                XMilestones.SetDateHeading(1, "Daily", 1)
                XMilestones.SetDateHeading(2, "Hourly", 1)
            ElseIf NumberOfMonths <= 14 Then 'if we have 2 to 14 days
                XMilestones.SetDateHeading(1, "Weekly", 1)
                XMilestones.SetDateHeading(2, "Daily", 1)
            ElseIf NumberOfMonths <= 31 Then 'if we have 15 or more, but less than 1 month
                XMilestones.SetDateHeading(1, "Monthly", 1)
                XMilestones.SetDateHeading(2, "Weekly", 1)

            ElseIf NumberOfMonths <= 200 Then 'if we have 1 to 6 months
                XMilestones.SetDateHeading(1, "Quarterly", 1)
                XMilestones.SetDateHeading(2, "Monthly", 1)
            ElseIf NumberOfMonths <= 800 Then
                XMilestones.SetDateHeading(1, "Yearly", 1)
                XMilestones.SetDateHeading(2, "Monthly", 1)
            ElseIf NumberOfMonths <= 1900 Then '5 years
                XMilestones.SetDateHeading(1, "Yearly", 3)
                XMilestones.SetDateHeading(2, "quarterly", 1)
            ElseIf NumberOfMonths <= 3500 Then
                XMilestones.SetDateHeading(1, "Yearly", 3)
                XMilestones.SetDateHeading(2, "quarterly", 2)
            Else
                ' Spans over 3500 days show years on both lines and set items 6 and 7 to font size
                ' 10.
                XMilestones.SetDateHeading(1, "Yearly", 3)
                XMilestones.SetDateHeading(2, "Yearly", 4)
                XMilestones.setfontsize(6, 10)
                XMilestones.setfontsize(7, 10)

            End If
            ' The lines-per-page adjustment runs only when the incoming totaltasks is at least 3;
            ' totaltasks is then replaced by the object's line count, raised to a minimum of 3.
            If totaltasks < 3 Then GoTo L900
            totaltasks = SmartStringToInt(XMilestones.getnumberoflines, 10)
            If totaltasks < 3 Then
                totaltasks = 3
            End If
            ' The page is shrunk to the task count only when it would otherwise hold more lines
            ' than there are tasks.
            If LinesPerPage > totaltasks Then
                XMilestones.setlinesperpage(totaltasks)
            End If
        Catch ex As Exception
            Logerrormessage("E3", "SetDateHeadingNew")
        End Try
L900:
        errortext = "finish"
        XMilestones = Nothing

    End Sub

    ''' <summary>
    ''' Only the built-in and wizard paths pad the project date range; every other path leaves the
    ''' object's dates unchanged.
    ''' </summary>
    Public Sub SetTheStartAndEndDatesAfterMakingScheduleXml(ByVal ObjMilestones As Object)

        If WhichMain = "builtin" OrElse WhichMain = "wizard" Then
            ApplyPaddedDateRange(ObjMilestones, ProjectStartDate, ProjectFinishDate)
        End If

    End Sub
    Public Sub StandardOpts2Xml(ByVal ObjMilestones As Object)
        Dim pageheight As Double
        Dim XMilestones As Object
        XMilestones = ObjMilestones

        Dim pagewidth As Double
        ' Custom templates keep their own headings, formatting and fonts and go straight to
        ' reading back the page size.
        If WhichMain = "customtemplate" Then GoTo L1000
        If setdateheadings = 1 Then
            SetDateHeadingsNewXml(ObjMilestones)
        End If
        If wizardpath = "wizard" Then FormatTheSchedule(Nothing, ObjMilestones)

        ' A failure here is ignored without logging, so the page-size step still runs.
        Try
            XMilestones.setfontsize(2, 6)
        Catch ex As Exception

        End Try
L1000:
        ' Set the page size stuff now
        Try
            If WhichMain = "customtemplate" Then
                pagewidth = Smartstringtodouble(XMilestones.getpagewidth)
                pageheight = Smartstringtodouble(XMilestones.getpageheight)
                pagesizex = pagewidth
                pagesizey = pageheight
            End If
        Catch ex As Exception
            Logerrormessage("E1", "StandardOpts2")
        End Try
        XMilestones = Nothing

    End Sub

    Public Sub AddAStoplightColumnXml(ByVal ObjMilestones As Object)
        Try
            FNname = "AddAStoplightColumn"
            ' Other paths place the stoplight in the next free right column; custom templates keep
            ' the column number already set.
            If WhichMain <> "customtemplate" Then
                StoplightColumnnumber = nextrightcolumn
            End If
            ' A column number below 1 means no stoplight column is added.
            If StoplightColumnnumber < 1 Then GoTo L900

            ' All four recognised types call the same setup routine; any other type adds nothing.
            Select Case LCase(Stoplighttype)
                Case "singlenumber"
                    SetUpStoplightColumn2(Nothing, ObjMilestones)
                Case "comparetwodatecolumns"
                    SetUpStoplightColumn2(Nothing, ObjMilestones)
                Case "comparetwonumbercolumns"
                    SetUpStoplightColumn2(Nothing, ObjMilestones)
                Case "basedonstatus"
                    SetUpStoplightColumn2(Nothing, ObjMilestones)

            End Select

        Catch ex As Exception
            Logerrormessage("E1", "AddAStoplightColumn")
        End Try
L900:
        errortext = "finish"
    End Sub

    Public Enum XmlBuildOutcome
        None = 0
        Completed = 1
        CompletedToPowerPoint = 2
        ScorecardCompleted = 3
        Unsupported = 4
        Aborted = 5
    End Enum

End Module

' Helpers that drive a late-bound schedule diagram object alongside Microsoft Project tasks. They
' write an SPI bar date symbol onto a task's line, move the diagram to the page holding a task
' line, and empty a schedule of its pages or lines. SmartStringToInt turns the diagram's replies
' into integers with a fallback, and most diagram queries pass through it. Settoolboxsettings
' fills module-level style arrays and symbology slots. The logging routines write to a diagram's
' debug log and swallow their own exceptions, so a failed log write never reaches the caller.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject

Partial Public Module MPCWizFns


    ''' <summary>
    ''' Reads the task's value under the spibarstring field. Every symbol on the line whose type
    ''' reads 32 gets that value as its "date". If none matches, a new type-32 symbol is added,
    ''' labelled with the refresh-variable value and spibarstring joined by a comma. A value of
    ''' "na", in any case, leaves the line untouched.
    ''' </summary>
    Public Sub PutOutSpiPercentageBarDate(ByRef tsk As MSProject.Task, ByRef taskno As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        FNname = "PutOutSpiPercentageBarDate"
        Logthis("1", "PutOutSpiPercentageBarDate", ObjMilestones)
        Dim lincount As Integer
        Dim tmpx As String
        Dim symboltype As String
        Dim tmpstring As String
        Dim symbolfound As Boolean
        Dim h As Integer

        Dim ObjDiagram = ObjMilestones
        symbolfound = False
        FNname = "PutOutSpiPercentageBarDate"
        Try
            ' A non-numeric reply counts as one symbol, so symbol 1 is still probed. A count of
            ' zero skips everything, so a line with no symbols never gets a new one.
            lincount = SmartStringToInt(ObjDiagram.getnumberofsymbolsinline(taskno), 1)
            If lincount > 0 Then
                tmpstring = Trim(GetTaskValue(tsk, MPCMain.projectrefreshvariable, ObjProject, ObjMilestones) & "," & spibarstring)
                tmpx = FixedUpText(tmpstring)
                symboltype = GetTaskValue(tsk, spibarstring, ObjProject, ObjMilestones)
                If LCase(symboltype) = "na" Then Exit Sub
                For h = 1 To lincount
                    ' A non-numeric type reads as 1, so it is never mistaken for a type-32 symbol.
                    If SmartStringToInt(ObjDiagram.getsymbolproperty(taskno, h, "symboltype"), 1) = 32 Then
                        ObjDiagram.setsymbolproperty(taskno, h, "date", symboltype)
                        symbolfound = True
                    End If
                Next h
                If symbolfound = False Then
                    ObjDiagram.addsymbol(taskno, symboltype, 32, 0, 0, 0, 0, 0, 12, 0, "", "", "", tmpx)
                End If
            End If
        Catch ex As Exception
            ' Any failure during lookup or update is logged as E1, and the method returns
            ' normally.
            Logerrormessage("E1", "PutOutSpiPercentageBarDate")
        End Try

        ObjDiagram = Nothing

    End Sub
    ''' <summary>
    ''' Returns defaultreturn unless IsNumeric accepts the text. For example, "7" gives 7 and "abc"
    ''' gives the default. A numeric string outside Integer range makes CInt throw, which is caught,
    ''' so the default comes back. Fractions are rounded by CInt, so "3.6" gives 4.
    ''' </summary>
    Public Function SmartStringToInt(ByVal stringin As String, ByVal defaultreturn As Integer) As Integer
        SmartStringToInt = defaultreturn
        Try
            If IsNumeric(stringin) = True Then SmartStringToInt = CInt(stringin)
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Like SmartStringToInt, but the fallback is fixed at 0 instead of being supplied by the
    ''' caller.
    ''' </summary>
    Public Function SmarterC1INT(ByVal stringin As VariantType) As Integer
        SmarterC1INT = 0
        Try
            If IsNumeric(stringin) = True Then SmarterC1INT = CInt(stringin)
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Each step has its own Try, so the log codes E1, E2 and E3 show whether reading the current
    ''' page, finding the task's page, or switching pages failed. A failure in either of the first
    ''' two returns without changing the page. Non-numeric replies read as page 1.
    ''' </summary>
    Public Sub Setcorrectpagenumber(ByVal tasknumber As Integer, ByVal milestonesobject As Object)
        '   tries to set the current page to the one that contains the same line number in the master layout
        FNname = "setcorrectpagenumber"
        Dim nnewcurpage As Integer
        Dim ncurpage As Integer
        Try
            ncurpage = SmartStringToInt(milestonesobject.getcurrentpage, 1)
        Catch ex As Exception
            Logerrormessage("E1", "setcorrectpagenumber")
            Exit Sub
        End Try
        Try
            nnewcurpage = SmartStringToInt(milestonesobject.getpageoftaskline(tasknumber), 1)
        Catch ex As Exception
            Logerrormessage("E2", "setcorrectpagenumber")
            Exit Sub
        End Try
        Try

            ' Skips the setcurrentpage call when the diagram is already on the task's page.
            If ncurpage <> nnewcurpage Then
                milestonesobject.setcurrentpage(nnewcurpage)
            End If

        Catch ex As Exception
            Logerrormessage("E3", "setcorrectpagenumber, nnewcurpage:" & CStr(nnewcurpage))

        End Try

    End Sub
    ''' <summary>
    ''' Pages are removed last to first by selecting each one and then deleting the current page.
    ''' Counting down keeps the numbers of the pages still to be deleted valid.
    ''' </summary>
    Public Sub Clearoutschedule(ByRef scheduleobject As Object)   'cleans out the milestones schedule
        Dim counter As Integer
        Dim lincount As Integer
        Dim pgcount As Integer
        FNname = "clearoutschedule"
        Logthis("1", "clearoutschedule", scheduleobject)
        Try
            With scheduleobject
                ' A non-numeric page count reads as 1, so the page branch runs and deletes one
                ' page.
                pgcount = SmartStringToInt(.getnumberofpages, 1)
                If pgcount > 0 Then
                    For counter = pgcount To 1 Step -1
                        .setcurrentpage(counter)
                        .deletecurrentpage()
                    Next counter
                Else
                    ' This runs only when the page count is zero or negative. Task lines are then
                    ' deleted from the highest number down.
                    lincount = SmartStringToInt(.getnumberoflines, 1)
                    ' A line count of exactly 1 leaves that line in place.
                    If lincount > 1 Then
                        For counter = lincount To 1 Step -1
                            .deletetaskline(counter)
                        Next counter
                    End If
                End If
            End With
        Catch ex As Exception
            Logerrormessage("E1", "clearoutschedule")
        End Try
    End Sub

    ''' <summary>
    ''' Resets entries 1 to 72 of the summary, normal, baseline and baseline-summary style arrays.
    ''' Levels go to 0, patterns to 1, summary start shapes to 123, and colors to the black, white
    ''' and navy defaults shown. It then configures 84 symbology slots.
    ''' </summary>
    Public Sub Settoolboxsettings()
        FNname = "settoolboxsettings"
        Try
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer

            'initialize the standard toolbox items
            'This tab is for initialize tab - general 1
            For i = 1 To 72
                SummaryStartShape(i) = 123
                summaryLevel(i) = 0
                SummaryConnectorFillColor(i) = RGB(0, 0, 128)
                SummaryConnectorLinePattern(i) = 1
                SummaryConnectorFillPattern(i) = 1
                SummaryConnectorlinecolor(i) = RGB(0, 0, 0)
                SummarySymbolLineColor(i) = RGB(0, 0, 0)
                SummarySymbolFillColor(i) = RGB(255, 255, 255)

                baselinesummarysymbolfillcolor(i) = RGB(255, 255, 255)
                baselinesummarysymbollineColor(i) = RGB(0, 0, 0)
                baselinesummaryconnectorfillColor(i) = RGB(0, 0, 0)
                baselinesummaryconnectorlineColor(i) = RGB(0, 0, 0)

                'Tab - progress 1
                BaselineConnectorFillColor(i) = RGB(0, 0, 0)
                NormalSymbolFillColor(i) = RGB(0, 0, 0)
                BaselineSymbolFillColor(i) = RGB(0, 0, 0)
                BaselineConnectorLineColor(i) = RGB(0, 0, 0)
                NormalSymbolLineColor(i) = RGB(0, 0, 0)
                BaselineSymbolLineColor(i) = RGB(0, 0, 0)

                NormalLevel(i) = 0
                NormalConnectorFillColor(i) = RGB(0, 0, 128)
                NormalConnectorLinePattern(i) = 1
                NormalConnectorFillPattern(i) = 1
                NormalConnectorLineColor(i) = RGB(0, 0, 0)

                BaselineLevel(i) = 0
                BaselineConnectorLinePattern(i) = 1
                BaselineConnectorFillPattern(i) = 1

                BaselinesummaryLevel(i) = 0
                BaselinesummaryConnectorLinePattern(i) = 1
                BaselinesummaryConnectorFillPattern(i) = 1
            Next i

            'initialize the symbolologies
            k = 0
            ' k runs from 1 to 84 across six groups of 14. Setsymbologycolors receives the group
            ' j, and Setupsymbologysets receives the position i within the group. For example,
            ' k=15 gives j=2 and i=1, and k=84 gives j=6 and i=14.
            For j = 1 To 6
                For i = 1 To 14
                    k = k + 1
                    Setsymbologycolors(k, j)
                    Setupsymbologysets(k, i)
                Next i
            Next j
        Catch ex As Exception
            Logerrormessage("E1", "settoolboxsettings")
        End Try
    End Sub

    ''' <summary>
    ''' Writes " in function: &lt;FNname&gt; &lt;msgstring&gt;" to the given object, or does nothing
    ''' when it is Nothing.
    ''' </summary>
    Public Sub Dodebugmessage(ByRef msgstring As String, ByVal FNname As String, ByVal ObjMilestones As Object)
        Dim tmpx As String
        tmpx = " in function: " & FNname & " " & msgstring

        Try
            If ObjMilestones Is Nothing Then
                Exit Sub
            Else
                ObjMilestones.AddDebugLogEntry(tmpx)
            End If

            ' Err.Description is the VB runtime's most recently recorded error. Only descriptions
            ' longer than 10 characters are added.
            If Len(Err.Description) > 10 Then ObjMilestones.AddDebugLogEntry("error string: " & Err.Description)
        Catch ex As Exception
            Dim tmpstring As String
            tmpstring = "Exception: " & ex.Message
            ' If writing to the passed object fails, the exception text goes to the shared
            ' CommonMilesObject log instead.
            Logerrormessage(tmpstring, "MPCWizFns")
        End Try
    End Sub
    ''' <summary>
    ''' Logs to the shared CommonMilesObject rather than a passed object. A "******" marker line
    ''' comes first, then the message and any Err.Description over 10 characters.
    ''' </summary>
    Public Sub Logerrormessage(ByRef msgstring As String, ByVal FNname As String)
        Dim tmpx As String
        tmpx = " in function: " & FNname & " " & msgstring
        'if the program closes miles down, it might not have the permission to make the MS project file. This would mean an exception when trying to run the log function
        'but when the program aborts, it then makes matters worse bec it has to display the exception error message. Fix here by running this with no abort on errors.

        Try
            If Not CommonMilesObject Is Nothing Then
                Try
                    CommonMilesObject.AddDebugLogEntry("******")
                    CommonMilesObject.AddDebugLogEntry(tmpx)

                    If Len(Err.Description) > 10 Then CommonMilesObject.AddDebugLogEntry("error string: " & Err.Description)
                    ' When Err.Number equals the value checked here, a lost-connection note is
                    ' added.
                    If Err.Number = -2147467259 Then CommonMilesObject.AddDebugLogEntry("Connection to Microsoft Project file has been lost.  ")

                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Writes only while bDebugging is set, in the form " logging: &lt;whattolog&gt; | fn:
    ''' &lt;functionX&gt;".
    ''' </summary>
    Public Sub Logthis(whattolog As String, functionX As String, ObjMilestones As Object)
        If bDebugging Then

            Try
                If ObjMilestones Is Nothing Then
                    Exit Sub
                Else
                    ObjMilestones.AddDebugLogEntry(" logging: " & whattolog & " | fn: " & functionX)
                End If

            Catch ex As Exception
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Writes the text exactly as given and ignores bDebugging.
    ''' </summary>
    Public Sub Logthis2(whattolog As String, ObjMilestones As Object)

        Try
            If ObjMilestones Is Nothing Then
                Exit Sub
            Else
                ObjMilestones.AddDebugLogEntry(whattolog)
            End If

        Catch ex As Exception
        End Try
    End Sub
    Public Sub Logseparator()
    End Sub

End Module

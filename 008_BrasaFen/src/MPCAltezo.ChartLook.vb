' Adjusts the look of a milestones chart through a late-bound chart object: it places date symbols
' for a task, magnifies a range of months, colours critical-path items, sets date and status line
' colours and applies vertical gridlines. Most choices come from registry settings read through
' Getregistrysetting and Getregistrysettinginteger, together with module-level state such as
' ptemplatename, WhichMain and ProjectInterfaceType. Each public routine checks its own conditions
' (template name, main builder type, an interface type containing "refresh") and returns early
' when they do not apply. Most routines catch their own exceptions and log them with short codes,
' so a failed chart call does not reach the caller.
Imports Microsoft.Office.Interop

Partial Public Module MPCAltezo

    ' registry key stored in the milestone graphics format values in the registry 

    Private Sub SplitHeadingTwoLines(ByVal disp As String, ByRef h1 As String, ByRef h2 As String)
        ' After trimming, the text is split on single spaces, so a run of inner spaces produces
        ' empty words that still count. An empty string gives zero words and a single word gives
        ' one, and both take the early exit below.
        Dim words As String() = Split(Trim(disp), " ")
        Dim wordcount As Integer = UBound(words) + 1

        If wordcount <= 1 Then
            h1 = Trim(disp)
            h2 = ""
            Exit Sub
        End If

        ' Rounding up gives the first line the extra word: 5 words gives a split point of
        ' Ceiling(2.5) = 3, so h1 gets three words and h2 gets two, while 4 words split 2 and 2.
        Dim splitpoint As Integer = Math.Ceiling(wordcount / 2)
        h1 = String.Join(" ", words, 0, splitpoint)
        h2 = String.Join(" ", words, splitpoint, wordcount - splitpoint)
    End Sub

    ''' <summary>
    ''' Works only on tasks whose outline level is at or below LowestOutlineLevel. It validates both
    ''' dates, looks up the configured text values, and when both dates pass MDateChk it places
    ''' symbol 2 at the finish date and symbol 1 at the baseline finish, both on currenttask.
    ''' </summary>
    Public Sub PutOutAheadBehind(ByRef tsk As MSProject.Task, ByRef taskno As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim objShape As Object

        Dim d As Date
        Dim basestring As String

        objShape = ObjMilestones
        FNname = "PutOutAheadBehind"

        errortext = "start, taskno: " & taskno

        If tsk.OutlineLevel >= LowestOutlineLevel Then
            Try
                ' If either date check throws, the routine logs E1 and jumps to senderror, which
                ' skips symbol placement but still sets the toolbox text positions.
                CheckEarlyLateDates(tsk.Start)
                CheckEarlyLateDates(tsk.Finish)
            Catch ex As Exception
                Call Logerrormessage("E1", "PutOutAheadBehind")
                GoTo senderror
            End Try

            Try

                ' The value "none" turns off the value lookup for that text line.
                If StartSymbolTextLine1 <> "none" Then
                    GetTaskValue(tsk, StartSymbolTextLine1, ObjProject, ObjMilestones)
                End If

                If FinishSymbolTextLine1 <> "none" Then
                    GetTaskValue(tsk, FinishSymbolTextLine1, ObjProject, ObjMilestones)
                End If

            Catch ex As Exception
                Call Logerrormessage("E2", "PutOutAheadBehind")
            End Try

            Try
                ' VB's And evaluates both MDateChk calls, so both run even when the first one
                ' fails.
                If MDateChk(tsk.Start, ObjMilestones) And MDateChk(tsk.Finish, ObjMilestones) Then
                    errortext = "non-summary"

                    d = tsk.Start
                    nhour = Hour(CDate(tsk.Start))
                    nMinute = Minute(CDate(tsk.Start))

                    milesdatestring = FormatTheDateStringShort(ObjMilestones, d)

                    basestring = "  " & tsk.Name & "  "

                    If tsk.Finish <> "" Then
                        milesdatestring = FormatTheDateStringShort(ObjMilestones, tsk.Finish)
                        ' The finish date is formatted the same way as the baseline date below, so
                        ' the two symbols can be compared on the chart.
                        Call objShape.AddSymbol(currenttask, milesdatestring, 2, 1, 0, 0, 0, 1, 12, 0, "", "", "")
                    End If

                    If tsk.BaselineFinish <> "" Then
                        milesdatestring = FormatTheDateStringShort(ObjMilestones, tsk.BaselineFinish)
                        Call objShape.AddSymbol(currenttask, milesdatestring, 1, 1, 0, 0, 0, 1, 12, 0, "", "", "")
                    End If
                End If
            Catch ex As Exception
                Call Logerrormessage("E3", "PutOutAheadBehind")
            End Try
        End If

senderror:
        ' Reached on every path, including tasks above the outline cutoff and the date-check
        ' error, so the text positions of symbols 1 and 2 are always set to 10 and 13.
        Call objShape.settoolboxsymbolproperty(1, "TextPosition", 10)
        Call objShape.settoolboxsymbolproperty(2, "TextPosition", 13)

        errortext = "finish"

        objShape = Nothing
    End Sub

    Public Sub ApplyMagnifiedRange(ByVal objM As Object)
        ' wraps invocation of magnification within the Gant Chart Wizard,
        ' thereby allowing other magnification control to be outside Gantt Chart Wizard
        Dim datesString1 As String
        Dim datesString2 As String
        Dim firstMonth As Date
        Dim lastMonth As Date
        Dim magnificationFactor As Integer
        Dim walkingDate As Date
        Dim magnifiedMonthsCount As Integer

        Try
            If objM Is Nothing Then Return

            ' Magnification is applied only when magnifyon is exactly 1; the default "0" means
            ' off.
            If Getregistrysettinginteger("magnifyon", "0") <> 1 Then
                ' no magnification requested
                Return
            End If

            datesString1 = Getregistrysetting("magnifyfrom", "")
            datesString2 = Getregistrysetting("magnifyto", "")

            ' Both range ends must parse as dates, otherwise the chart is left unchanged.
            If Not IsDate(datesString1) OrElse Not IsDate(datesString2) Then Return

            firstMonth = CDate(datesString1)
            lastMonth = CDate(datesString2)
            ' A reversed range is swapped, so a from date later than the to date still selects the
            ' same months.
            If lastMonth < firstMonth Then
                Dim t As Date = firstMonth
                firstMonth = lastMonth
                lastMonth = t
            End If

            magnificationFactor = Getregistrysettinginteger("magnifyfactor", "2")
            ' The factor is clamped to 2..4: a stored 1 becomes 2 and a stored 6 becomes 4.
            If magnificationFactor < 2 Then magnificationFactor = 2
            If magnificationFactor > 4 Then magnificationFactor = 4


            Try
                ' Previously magnified months are cleared first so they do not remain beside the
                ' new range. A failure here is ignored.
                Call objM.ClearLogarithmicMonth("all")
            Catch ex As Exception
            End Try

            ' Starting on the 1st includes every month the range touches: 15 Jan to 10 Mar marks
            ' Jan, Feb and Mar, then stops because Apr 1 is after 10 Mar. The loop is capped at
            ' 240 months.
            walkingDate = New Date(firstMonth.Year, firstMonth.Month, 1)
            magnifiedMonthsCount = 0
            Do While Not (walkingDate > lastMonth) AndAlso magnifiedMonthsCount < 240
                Call objM.SetLogarithmicMonth(FormatTheDateStringShort(objM, walkingDate))

                walkingDate = walkingDate.AddMonths(1)
                magnifiedMonthsCount += 1
            Loop

            If magnifiedMonthsCount = 0 Then
                ' no months to magnify
                Return
            End If

            Call objM.SetLogarithmicExpansionFactor(magnificationFactor)

            ' Month names are expanded only for factor 3 or 4.
            Call objM.SetLogarithmicExpandMonthNames(If(magnificationFactor >= 3, 1, 0))
            Call objM.SetLogarithmicBlankDateHeading(1)

            ' The logarithmic view is switched on only after the months and the factor are set.
            Call objM.SetLogarithmicView(1)
            Try
                Call objM.refresh()
            Catch ex As Exception
            End Try
            Call Logthis("magnified x" & magnificationFactor & ": " & magnifiedMonthsCount & " month(s) from " & Format(firstMonth, "MMM yyyy") & " to " & Format(lastMonth, "MMM yyyy"), "ApplyMagnifiedRange", objM)
        Catch ex As Exception
            Call Logerrormessage("E1 " & ex.Message, "ApplyMagnifiedRange")
        End Try
    End Sub

    Public Sub ApplyCriticalRowLook(ByVal ObjMilestones As Object)
        Dim basetype As String
        Dim linksRed As Integer

        Try
            If ObjMilestones Is Nothing Then Return

            basetype = FixedUpText(If(ptemplatename, ""))
            ' Basic gantt 6 and coded templates, or a coded main builder, keep their own look and
            ' are skipped.
            If basetype = "basicgantt6" OrElse basetype.StartsWith("coded") OrElse FixedUpText(If(WhichMain, "")) = "coded" Then
                Return
            End If

            If Not UsesGanttBuilder() Then Return

            ' When icriticallinksred is absent, the value of showcriticalpath is used as its
            ' default.
            linksRed = Getregistrysettinginteger("icriticallinksred", CStr(Getregistrysettinginteger("showcriticalpath", "0")))
            Dim makeRed As Boolean = icriticaltasksRed = 1 OrElse linksRed = 1

            With ObjMilestones
                If makeRed Then
                    ' Red is applied to connector 8 and symbols 15 and 16. Connectors name the
                    ' after-status colour AfterStatusFillColor, while symbols call it
                    ' FillColorAfterStatus.
                    Call .SetToolboxHorizontalConnectorProperty(8, "Fillcolor", RGB(255, 0, 0))
                    Call .SetToolboxHorizontalConnectorProperty(8, "OutlineColor", RGB(255, 0, 0))
                    Call .SetToolboxHorizontalConnectorProperty(8, "AfterStatusFillColor", RGB(255, 0, 0))
                    For Each symbolId As Integer In New Integer() {15, 16}
                        Call .setToolboxsymbolproperty(symbolId, "Fillcolor", RGB(255, 0, 0))
                        Call .setToolboxsymbolproperty(symbolId, "OutlineColor", RGB(255, 0, 0))
                        Call .setToolboxsymbolproperty(symbolId, "FillColorAfterStatus", RGB(255, 0, 0))
                    Next
                Else
                    ' When red is not wanted, connector 8 copies its colours from connector 2, and
                    ' symbols 15 and 16 copy from symbols 3 and 4. Each property is copied in its
                    ' own Try, so one failed copy does not stop the rest.
                    For Each propertyName As String In New String() {"Fillcolor", "OutlineColor", "AfterStatusFillColor"}
                        Try
                            Call .SetToolboxHorizontalConnectorProperty(8, propertyName, CInt(.GetToolboxConnectorProperty(2, propertyName)))
                        Catch ex As Exception
                        End Try
                    Next
                    For Each propertyName As String In New String() {"Fillcolor", "OutlineColor", "FillColorAfterStatus"}
                        Try
                            Call .setToolboxsymbolproperty(15, propertyName, CInt(.GetToolboxSymbolProperty(3, propertyName)))
                        Catch ex As Exception
                        End Try
                        Try
                            Call .setToolboxsymbolproperty(16, propertyName, CInt(.GetToolboxSymbolProperty(4, propertyName)))
                        Catch ex As Exception
                        End Try
                    Next
                End If
            End With
        Catch ex As Exception
            Call Logerrormessage("E1", "ApplyCriticalRowLook")
        End Try
    End Sub

    Public Function LineColorChosen(ByVal key As String) As Integer
        Try
            Dim chosen As Integer = Getregistrysettinginteger(key, "-1")
            ' Only a 24-bit RGB value counts as chosen. A missing key (default "-1"), a read error
            ' or 16777216 (&H1000000) all give -1.
            If chosen >= 0 AndAlso chosen <= &HFFFFFF Then
                Return chosen
            End If
        Catch ex As Exception
        End Try
        Return -1
    End Function

    Public Sub ApplyLineColors(ByVal ObjMilestones As Object)
        Dim mainType As String
        Dim lineColor As Integer

        Try
            If ObjMilestones Is Nothing Then Return

            mainType = FixedUpText(If(WhichMain, ""))
            ' Line colours are set only for the wizard or builtin main builders, and never in a
            ' refresh interface.
            If mainType <> "wizard" AndAlso mainType <> "builtin" Then Return

            If InStr(LCase(If(ProjectInterfaceType, "")), "refresh") > 0 Then Return

            lineColor = LineColorChosen(DateLineColorKey)
            If lineColor >= 0 Then
                Try
                    Call ObjMilestones.SetMiscProperty("CurrentDateLineColor", lineColor)
                Catch ex As Exception
                    Call Logerrormessage("E1 date line", "ApplyLineColors")
                End Try
            End If

            ' False means the status line is left alone when no colour was picked.
            ApplyStatusLineColor(ObjMilestones, False)
        Catch ex As Exception
            Call Logerrormessage("E1", "ApplyLineColors")
        End Try
    End Sub

    Public Sub ApplyStatusLineColor(ByVal ObjMilestones As Object, ByVal redWhenNonePicked As Boolean)
        Try
            If ObjMilestones Is Nothing Then Return

            Dim lineColor As Integer = LineColorChosen(StatusLineColorKey)
            ' With no colour picked, red is used only when the caller asks for it.
            If lineColor < 0 Then
                If Not redWhenNonePicked Then Return
                lineColor = RGB(255, 0, 0)
            End If

            Try
                ' If setting the current property name throws, the older property name is tried. A
                ' failure there is caught and logged by the outer handler.
                Call ObjMilestones.SetMiscProperty(StatusLineColorProperty, lineColor)
            Catch ex As Exception
                Call ObjMilestones.SetMiscProperty(StatusLineColorPropertyOld, lineColor)
            End Try
        Catch ex As Exception
            Call Logerrormessage("E1", "ApplyStatusLineColor")
        End Try
    End Sub

    Public Sub ApplyVerticalGridlinesIfChosen(ByVal ObjMilestones As Object)
        ' Gridlines are applied only after the gridline page was visited, and never in a refresh
        ' interface.
        If bGridlinePageVisited Then
            If InStr(LCase(If(ProjectInterfaceType, "")), "refresh") = 0 Then
                ApplyVerticalGridlines(ObjMilestones, Nothing)
            End If
        End If
        ' The stored gridline settings are cleared on every call, whether or not gridlines were
        ' applied.
        ClearVerticalGridlineSettings()
    End Sub

    Public Function TemplateOffersCriticalRed(ByVal basetype As String) As Boolean
        Try
            Dim templateName As String = Trim(If(basetype, ""))
            If Len(templateName) < 1 Then Return False
            ' A name on the exclusion list returns False even if it is also a Gantt builder
            ' template. An empty or blank name also returns False.
            If NoCriticalChoiceTemplates.Contains(templateName) Then Return False
            Return GanttBuilderTemplates.Contains(templateName)
        Catch ex As Exception
        End Try
        Return False
    End Function

    Public Function UsesGanttBuilder() As Boolean
        ' True only if the main builder is one of the Gantt builders
        Try
            ' The template name is only trimmed here, while WizardSymbologyType below goes through
            ' FixedUpText before its prefix test.
            If GanttBuilderTemplates.Contains(Trim(If(ptemplatename, ""))) Then Return True
            If WhichMain = "wizard" Then
                If FixedUpText(If(WizardSymbologyType, "")).StartsWith("ganttbars-") Then
                    Return True
                End If
            End If
        Catch ex As Exception
        End Try
        ' Any exception while checking counts as not using a Gantt builder.
        Return False
    End Function


End Module

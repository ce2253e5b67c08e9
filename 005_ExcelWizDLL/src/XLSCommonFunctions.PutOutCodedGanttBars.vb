' Draws a Gantt-style chart into a late-bound diagram object, giving each distinct code among the
' worksheet rows its own block of lines, colour and legend entry. Rows are first grouped by
' trimmed, case-insensitive code in first-seen order. A first pass loads each row's fields through
' Getfields, keeps only rows with a start or finish date and tracks the overall date range, which
' sets the spacing value passed to AssignRowLanes. A second pass reloads the fields, adds start
' and finish symbols with notes, and reports per-code counts through CodedReportRecord. Nearly
' every diagram call is wrapped so a failing call is skipped without stopping the run.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Exception = System.Exception
Imports System.Runtime.CompilerServices
Imports Microsoft.VisualBasic.Logging

Partial Public Module XLSCommonFunctions

    ''' <summary>
    ''' objms is used both as the diagram whose members are called late-bound and as the context
    ''' passed to SmarterIsDate, FormatTheDateString and Refreshstatusform.
    ''' </summary>
    Public Sub PutOutCodedGanttBars(ByVal objms As Object)

        Dim i As Integer
        Dim r As Integer
        Dim rshown As Integer
        Dim objdiagram As Object
        Dim swimlanesrows As Boolean
        Dim codeText As String
        Dim listsize As Integer
        Dim codeOrder As List(Of String)
        Dim rowsByCode As List(Of List(Of Integer))
        Dim codeToOrder As Dictionary(Of String, Integer)
        Dim orderIndex As Integer
        Dim codeIndex As Integer
        Dim minstartdate As Date
        Dim maxfinishdate As Date

        CurrentCodesGetSet(1)
        ' Only the stored value 1 turns this on; the flag is passed on to AssignRowLanes.
        swimlanesrows = (Getregistrysettinginteger("swimminimizerows", "0") = 1)

        codeOrder = New List(Of String)()
        rowsByCode = New List(Of List(Of Integer))()
        ' Keys are matched ignoring case, so "abc" and "ABC" fall into one group, titled by
        ' whichever spelling appears first.
        codeToOrder = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        For r = 1 To Lastrow
            codeText = ""
            Try
                ' If reading the code throws, codeText stays empty and the row is skipped as
                ' uncoded.
                codeText = XLSCodeValueForRow(r)
            Catch ex As Exception
            End Try
            ' Appending "" turns a Nothing result into an empty string before trimming.
            codeText = Trim$(codeText & "")
            If Len(codeText) < 1 Then Continue For
            If codeToOrder.ContainsKey(codeText) Then
                orderIndex = codeToOrder(codeText)
            Else
                codeOrder.Add(codeText)
                rowsByCode.Add(New List(Of Integer)())
                ' orderIndex is 1-based, so the matching bucket in rowsByCode is at orderIndex -
                ' 1.
                orderIndex = codeOrder.Count
                codeToOrder(codeText) = orderIndex
            End If
            rowsByCode(orderIndex - 1).Add(r)
        Next r

        listsize = codeOrder.Count
        If listsize >= 1 Then
            objdiagram = objms

            'using 2.0 columns layout.
            Try
                objdiagram.use20columns()
            Catch ex As Exception
            End Try

            'setting symbol fills
            Try
                objdiagram.setsymbolfilltostatus("on")
            Catch ex As Exception
            End Try

            Try
                objdiagram.setconnectorfilltostatus("on")
            Catch ex As Exception
            End Try

            ' Reset runs only when at least one code exists; with no coded rows the diagram is
            ' left untouched.
            CodedReportReset()

            'clearing the first cell of every line
            Try
                ' Clears the title column on every existing line before new titles are written; if
                ' the line count comes back as 0 the loop does nothing.
                For i = 1 To SmartStringToInt(objdiagram.getnumberoflines(), 0)
                    Try
                        Call objdiagram.putcell(i, 1, "")
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
            End Try

            Dim rowsByCodeLanes As New List(Of List(Of Integer))()
            Dim rowsByCodeStarts As New List(Of List(Of Date))()
            Dim rowsByCodeFinishes As New List(Of List(Of Date))()
            Dim anyRowsWithDates As Boolean = False
            For codeIndex = 1 To listsize
                Dim laneRows As New List(Of Integer)()
                Dim startDates As New List(Of Date)()
                Dim finishDates As New List(Of Date)()
                For Each rr As Integer In rowsByCode(codeIndex - 1)
                    ' Getfields fills shared fields such as StartDateV and FinishDateV, so they
                    ' must be read right after this call for the same row.
                    Getfields(rr, CurrentWS)

                    'write stuff if dates are found
                    Dim foundstartdates As Boolean = SmarterIsDate(StartDateV, objms)
                    Dim foundfinishdates As Boolean = SmarterIsDate(FinishDateV, objms)

                    If foundstartdates Or foundfinishdates Then

                        'make sure there are no empty dates
                        Dim actualstartdate As Date = If(foundstartdates, CDate(StartDateV), CDate(FinishDateV))
                        Dim actualfinishdate As Date = If(foundfinishdates, CDate(FinishDateV), CDate(StartDateV))

                        ' A finish before the start is raised to the start so spans are never
                        ' negative.
                        If actualfinishdate < actualstartdate Then actualfinishdate = actualstartdate

                        laneRows.Add(rr)
                        startDates.Add(actualstartdate)
                        finishDates.Add(actualfinishdate)
                        If Not anyRowsWithDates Then
                            minstartdate = actualstartdate
                            maxfinishdate = actualfinishdate
                            anyRowsWithDates = True
                        Else
                            If actualstartdate < minstartdate Then minstartdate = actualstartdate
                            If actualfinishdate > maxfinishdate Then maxfinishdate = actualfinishdate
                        End If
                    End If
                Next rr
                rowsByCodeLanes.Add(laneRows)
                rowsByCodeStarts.Add(startDates)
                rowsByCodeFinishes.Add(finishDates)
            Next codeIndex

            Dim finalloopdays As Double = 0
            If anyRowsWithDates Then
                Dim finalloopspan As Double = (maxfinishdate - minstartdate).TotalDays
                ' The spacing is a twentieth of the whole date range, capped in steps: a 300-day
                ' range gives 15, 800 days gives 40, 1500 days gives 80.
                finalloopdays = Math.Max(0.0, finalloopspan / 20.0)
                If finalloopspan > 600 Then finalloopdays = 40
                If finalloopspan > 1200 Then finalloopdays = 80
            End If

            rshown = 0
            For codeIndex = 1 To listsize
                Dim current_code As String = codeOrder(codeIndex - 1)
                Dim symbolCount As Integer = 0
                Dim titleRow As Integer = 0

                Refreshstatusform("Code " & codeIndex & " - " & current_code, objms)
                Dim current_code_index As Integer = GetCurrentCodeIndex(current_code)
                Dim current_code_title As String = current_code
                If current_code_index >= 1 Then
                    If Len(Trim$(codedtitle(current_code_index) & "")) > 0 Then
                        current_code_title = Trim$(codedtitle(current_code_index) & "")
                    End If
                End If

                ' Each code takes two consecutive symbol slots: code 1 uses 1 and 2, code 3 uses 5
                ' and 6; from code 33 on (65) both are pinned to 64.
                Dim ss1 As Integer = (codeIndex - 1) * 2 + 1
                Dim ss2 As Integer = ss1 + 1

                If ss1 > 64 Then
                    ss1 = 64
                    ss2 = 64
                End If

                Dim cl As Integer = codeIndex

                ' Connector slots stop at 32, so codes past 32 share the last connector slot.
                If cl > 32 Then cl = 32

                ' With no matching code index the colour is 0, i.e. black; the components are then
                ' recombined with RGB for the diagram calls.
                Dim thiscolor As Color = Color.FromArgb(If(current_code_index >= 1, codedcolor(current_code_index), 0))

                Dim rr As Integer = thiscolor.R
                Dim gg As Integer = thiscolor.G
                Dim bb As Integer = thiscolor.B

                'set symbol colors
                Try
                    objdiagram.settoolboxsymbolproperty(ss1, "FillColor", RGB(rr, gg, bb))
                    objdiagram.settoolboxsymbolproperty(ss1, "OutlineColor", RGB(rr, gg, bb))
                    objdiagram.settoolboxsymbolproperty(ss2, "FillColor", RGB(rr, gg, bb))
                    objdiagram.settoolboxsymbolproperty(ss2, "OutlineColor", RGB(rr, gg, bb))

                    objdiagram.SetToolboxHorizontalConnectorProperty(cl, "FillColor", RGB(rr, gg, bb))
                    objdiagram.SetToolboxHorizontalConnectorProperty(cl, "OutlineColor", RGB(rr, gg, bb))

                Catch ex As Exception
                End Try

                Dim laneRows As List(Of Integer) = rowsByCodeLanes(codeIndex - 1)
                Dim startDates As List(Of Date) = rowsByCodeStarts(codeIndex - 1)
                Dim finishDates As List(Of Date) = rowsByCodeFinishes(codeIndex - 1)

                ' Codes whose rows all lack dates are still reported, with title row and symbol
                ' count 0, and take no diagram lines, so rshown does not move.
                If laneRows.Count < 1 Then
                    CodedReportRecord(current_code, rowsByCode(codeIndex - 1).Count, 0, 0)
                    Continue For
                End If

                ' One slot per dated row; AssignRowLanes fills each row's line offset within this
                ' code's block and returns the block height.
                Dim maxrow(laneRows.Count - 1) As Integer
                Dim maxr As Integer = AssignRowLanes(startDates, finishDates, swimlanesrows, finalloopdays, maxrow)
                Dim r50 As Integer = rshown
                ' The title goes on the first line after the previous block.
                titleRow = r50 + 1
                Try
                    Call objdiagram.putcell(titleRow, 1, current_code_title)
                Catch ex As Exception
                End Try
                Try
                    objdiagram.setlegendtext(codeIndex, current_code_title)
                    objdiagram.setlegendsymbology(codeIndex, ss1, cl, ss2)
                Catch ex As Exception
                End Try
                For lane_index As Integer = 0 To laneRows.Count - 1
                    Dim rown As Integer = laneRows(lane_index)
                    Dim rr50 As Integer = r50 + maxrow(lane_index) + 1
                    ' Counted before AddSymbol, so a row whose symbols fail to add is still
                    ' counted.
                    symbolCount = symbolCount + 1

                    'get fields for the row
                    Getfields(rown, CurrentWS)

                    'write stuff if dates are found
                    Dim foundstartdates As Boolean = SmarterIsDate(StartDateV, objms)
                    Dim foundfinishdates As Boolean = SmarterIsDate(FinishDateV, objms)

                    'setting up a properly formatted flag for the gantt chart
                    Dim GanttText1 As String
                    Dim GanttText2 As String
                    GanttText1 = GetSymbolTagString(Trim(UniqueIDV & ""), "start", "none", "none", "none", "none")
                    GanttText2 = GetSymbolTagString(Trim(UniqueIDV & ""), "finish", "none", "none", "none", "none")

                    Try
                        If foundstartdates Then
                            ' Only the start symbol is given the code's connector slot cl; the
                            ' finish symbol below gets 0.
                            objdiagram.AddSymbol(rr50, FormatTheDateString(objms, CDate(StartDateV)), ss1, cl, 2, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, GanttText1)
                        End If

                        If foundstartdates Then
                            If Len(Trim$((StartNote & ""))) > 0 Then
                                ' The symbol count on the line is used as the position of the
                                ' symbol just added, so notes attach to the newest one.
                                Dim actualrow As Integer = SmartStringToInt(objdiagram.getnumberofsymbolsinline(rr50), 0)
                                objdiagram.setsymbolproperty(rr50, actualrow, "SymbolNotes", StartNote)
                                objdiagram.setsymbolproperty(rr50, actualrow, "SymbolNoteDisplay", Getregistrysettinginteger("swimshownote", "0"))
                                ApplyNoteOptions(objms, rr50, actualrow)
                            End If
                        End If

                        If foundfinishdates Then
                            objdiagram.AddSymbol(rr50, FormatTheDateString(objms, CDate(FinishDateV)), ss2, 0, 0, 0, 0, 0, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, GanttText2)
                        End If

                        'add note
                        If foundfinishdates Then
                            ' Unlike the start note, the display setting and note options are
                            ' applied to every finish symbol, even without note text.
                            Dim actualrow As Integer = SmartStringToInt(objdiagram.getnumberofsymbolsinline(rr50), 0)
                            If Len(Trim$((FinishNote & ""))) > 0 Then
                                objdiagram.setsymbolproperty(rr50, actualrow, "SymbolNotes", FinishNote)
                            End If
                            objdiagram.setsymbolproperty(rr50, actualrow, "SymbolNoteDisplay", Getregistrysettinginteger("swimshownote", "0"))
                            ApplyNoteOptions(objms, rr50, actualrow)
                        End If


                    Catch ex As Exception
                        ' An error stops the remaining steps for this row only; the loop continues
                        ' with the next row.
                        Logerrormessage("E1", "PutOutCodedGanttBars AddSymbol")
                    End Try

                Next lane_index
                ' The next code block begins after this one's height as returned by
                ' AssignRowLanes.
                rshown = r50 + maxr
                CodedReportRecord(current_code, rowsByCode(codeIndex - 1).Count, titleRow, symbolCount)
            Next codeIndex
            Try
                ' One refresh after all codes are drawn.
                objdiagram.refresh()
            Catch ex As Exception
            End Try
            objdiagram = Nothing

        End If

    End Sub

End Module

' Two routines push a task's percent complete onto the symbols of the current line in the
' milestones object, and do nothing when the file is XML. Each first sorts the line's symbols,
' counts those whose toolbox usage is "normal" and notes the first one, then chooses what to write
' from that count: with more than one normal symbol the value goes through, and with exactly one
' it is written as 0 below 100. The summary routine takes the value as an argument, while the
' custom routine reads it from a Project task field chosen by a setting. Errors in each stage are
' logged with codes E1 and E2 rather than raised.
Imports BrasaFen
Imports System.Math
Imports MSProject = Microsoft.Office.Interop.MSProject

Partial Public Module MPCaltezo

    ''' <summary>
    ''' Writes percentcomplete to the "percent1override" property of the first normal symbol on the
    ''' current task line. Example: normal symbols at positions 2 and 3 with 40 gives symbol 2 the
    ''' value 40, while a line with one normal symbol gets 0 for 40 and 100 for 100.
    ''' </summary>
    Public Sub MilesSetPercentCompleteCodedSummary(ByVal percentcomplete As Double)
        '*** sub to set percent complete for parent task using coded approach

        Dim p As Double
        ' z counts normal symbols on the line, and ssid holds the 1-based position of the first
        ' one, with 0 meaning none was found.
        Dim z As Integer
        Dim sp As String

        With MPCMainA.objmilestones
            ' These shared fields are overwritten on every call, so they show the last routine
            ' entered.
            BrasaFen.MPCWizMain.FNname = "MilesSetPercentCompleteCodedSummary"
            BrasaFen.MPCMain.errortext = "percent complete"

            If Not BrasaFen.MPCMain.bIsFileXML Then

                Dim ssid As Integer
                Dim sid As Integer

                ssid = 0
                z = 0

                ' Sorting happens before the index loop so that positions 1..n, and so ssid, match
                ' the order that setsymbolproperty uses below.
                .sortsymbols(BrasaFen.MPCWizMain.currenttask)

                '*** now check if value is permissible
                If CInt(percentcomplete) >= 0 And CInt(percentcomplete) <= 100 Then
                    '*** now get the total number of tasks

                    Try
                        Dim n As Integer
                        Dim i As Integer

                        ' If the line has no symbols the loop is skipped, z stays 0 and nothing is
                        ' written.
                        n = BrasaFen.MPCWizFns.SmartStringToInt(.getnumberofsymbolsinline(BrasaFen.MPCWizMain.currenttask), 1)

                        For i = 1 To n
                            sid = BrasaFen.MPCWizFns.SmartStringToInt(.getsymbolproperty(BrasaFen.MPCWizMain.currenttask, i, "symboltype"), 1)
                            ' A symbol type outside 1..64 leaves the whole routine at once, so no
                            ' symbol on the line is updated and the closing reset of sp is
                            ' skipped.
                            If sid < 1 Or sid > 64 Then Exit Sub
                            If LCase$(.gettoolboxsymbolproperty(sid, "usage")) = "normal" Then
                                z = z + 1
                                If ssid = 0 Then ssid = i
                            End If
                        Next i
                    Catch ex As Exception
                        ' A failure while counting is logged but does not stop the routine: z and
                        ' ssid keep whatever was counted before it, and the write stage still runs
                        ' on that partial count.
                        Dim sp1 As String
                        sp1 = "E1"
                        Logerrormessage(sp1, "MilesSetPercentCompleteCodedSummary")
                    End Try

                    If z >= 1 Then
                        Try
                            sp = .getcurrentdate
                            p = percentcomplete
                            ' After the range check this can only apply to values from -0.5 up to
                            ' just below 0, which CInt rounds to 0. For example, -0.3 is stored as
                            ' 0, while -0.6 rounds to -1 and was already rejected.
                            If p < 0 Then p = 0


                            If z > 1 Then
                                If ssid > 0 Then
                                    .setsymbolproperty(BrasaFen.MPCWizMain.currenttask, ssid, "percent1override", p)
                                End If
                            Else
                                ' In this branch z is exactly 1, so a lone normal symbol only ever
                                ' shows 0 or the full value. For example, 99.9 is written as 0.
                                If z > 0 Then
                                    If p < 100 Then
                                        If ssid > 0 Then
                                            .setsymbolproperty(BrasaFen.MPCWizMain.currenttask, ssid, "percent1override", 0)
                                        End If
                                    Else
                                        If ssid > 0 Then
                                            .setsymbolproperty(BrasaFen.MPCWizMain.currenttask, ssid, "percent1override", p)
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Dim sp1 As String
                            sp1 = "E2"
                            Logerrormessage(sp1, "MilesSetPercentCompleteCodedSummary")
                        End Try

                    End If
                End If  'permitted value
            End If 'is file xml
            sp = ""
        End With
    End Sub

    ''' <summary>
    ''' Reads a value from the task field named by ganttoptionalsymbolsnumericstatusfield and then
    ''' writes it in one of two ways, depending on setpercentcompleteforindividualbars: to one
    ''' symbol's override, or to the whole line through setpercentcomplete. When the setting is
    ''' "none" nothing happens.
    ''' </summary>
    Public Sub MilesSetPercentCompleteCustom(ByVal tsk As MSProject.Task)
        '*** sub to set percent complete for parent task using custom type approach

        Dim numsym As Integer
        Dim firstsymbolid As Integer
        Dim sp As String

        If MPCFormsFns.ganttoptionalsymbolsnumericstatusfield <> "none" Then
            With MPCMainA.objmilestones
                BrasaFen.MPCWizMain.FNname = "MilesSetPercentCompleteCustom"
                BrasaFen.MPCMain.errortext = "percent complete"

                'Errortext, for tracking System.Object variable assignments that fail
                If Not BrasaFen.MPCMain.bIsFileXML Then

                    Dim p2 As Double
                    Dim symboltype As Integer
                    ' Holds the position of the first symbol whose lowercased tag contains
                    ' "start", whether or not that symbol is a normal one.
                    Dim firstinstartnoncollapsedid As Integer

                    numsym = 0

                    firstsymbolid = 0

                    Dim n As Integer
                    Dim i As Integer

                    'first step find value
                    Try
                        Dim ps As String
                        ' The labels below are lowercase with no spaces and are compared against
                        ' the result of FixedUpText. Any name not listed falls back to
                        ' PercentComplete.
                        ps = FixedUpText(MPCFormsFns.ganttoptionalsymbolsnumericstatusfield)
                        Select Case ps
                            Case "%complete", "percentcomplete"
                                p2 = Smartobjecttostringtodouble2(tsk.PercentComplete)

                            Case "physical%complete", "physicalpercentcomplete"
                                p2 = Smartobjecttostringtodouble2(tsk.PhysicalPercentComplete)

                            Case "%workcomplete", "percentworkcomplete"
                                p2 = Smartobjecttostringtodouble2(tsk.PercentWorkComplete)

                            Case "number1"
                                p2 = Smartobjecttostringtodouble2(tsk.Number1)
                            Case "number2"
                                p2 = Smartobjecttostringtodouble2(tsk.Number2)
                            Case "number3"
                                p2 = Smartobjecttostringtodouble2(tsk.Number3)
                            Case "number4"
                                p2 = Smartobjecttostringtodouble2(tsk.Number4)
                            Case "number5"
                                p2 = Smartobjecttostringtodouble2(tsk.Number5)
                            Case "number6"
                                p2 = Smartobjecttostringtodouble2(tsk.Number6)
                            Case "number7"
                                p2 = Smartobjecttostringtodouble2(tsk.Number7)
                            Case "number8"
                                p2 = Smartobjecttostringtodouble2(tsk.Number8)
                            Case "number9"
                                p2 = Smartobjecttostringtodouble2(tsk.Number9)
                            Case "number10"
                                p2 = Smartobjecttostringtodouble2(tsk.Number10)
                            Case "number11"
                                p2 = Smartobjecttostringtodouble2(tsk.Number11)
                            Case "number12"
                                p2 = Smartobjecttostringtodouble2(tsk.Number12)
                            Case "number13"
                                p2 = Smartobjecttostringtodouble2(tsk.Number13)
                            Case "number14"
                                p2 = Smartobjecttostringtodouble2(tsk.Number14)
                            Case "number15"
                                p2 = Smartobjecttostringtodouble2(tsk.Number15)
                            Case "number16"
                                p2 = Smartobjecttostringtodouble2(tsk.Number16)
                            Case "number17"
                                p2 = Smartobjecttostringtodouble2(tsk.Number17)
                            Case "number18"
                                p2 = Smartobjecttostringtodouble2(tsk.Number18)
                            Case "number19"
                                p2 = Smartobjecttostringtodouble2(tsk.Number19)
                            Case "number20"
                                p2 = Smartobjecttostringtodouble2(tsk.Number20)
                            Case Else
                                p2 = Smartobjecttostringtodouble2(tsk.PercentComplete)
                        End Select

                    Catch ex As Exception
                        ' If the read fails, p2 keeps its default of 0 and the second stage still
                        ' runs, so the line is updated as if the field held 0.
                        Dim sp1 As String
                        sp1 = "E1"
                        Logerrormessage(sp1, "MilesSetPercentCompleteCustom")
                    End Try

                    'second step set % complete
                    Try
                        Dim p As Double
                        .sortsymbols(BrasaFen.MPCWizMain.currenttask)
                        '*** now check if value is permissible
                        firstinstartnoncollapsedid = 0

                        ' CInt rounds half to even, so 100.5 becomes 100 and is accepted, while
                        ' 100.6 becomes 101 and skips counting and writing entirely.
                        If CInt(p2) >= 0 And CInt(p2) <= 100 Then
                            '*** now get the total number of tasks
                            n = BrasaFen.MPCWizFns.SmartStringToInt(.getnumberofsymbolsinline(BrasaFen.MPCWizMain.currenttask), 1)
                            For i = 1 To n

                                sp = LCase$(.getsymbolproperty(BrasaFen.MPCWizMain.currenttask, i, "symboltag"))

                                symboltype = BrasaFen.MPCWizFns.SmartStringToInt(.getsymbolproperty(BrasaFen.MPCWizMain.currenttask, i, "symboltype"), 1)
                                ' As in the summary routine, this leaves without writing anything
                                ' and without logging.
                                If symboltype < 1 Or symboltype > 64 Then Exit Sub
                                If LCase$(.gettoolboxsymbolproperty(symboltype, "usage")) = "normal" Then
                                    numsym = numsym + 1
                                    If firstsymbolid = 0 Then firstsymbolid = i
                                End If

                                ' Only the first symbol whose tag contains "start" is kept.
                                If InStr(sp, "start") > 0 And firstinstartnoncollapsedid = 0 Then firstinstartnoncollapsedid = i
                            Next i

                            p = p2
                            If p < 0 Then p = 0

                            ' Only the value 1 selects per-symbol writing, and any other value
                            ' updates the whole line through setpercentcomplete.
                            If BrasaFen.MPCWizMain.setpercentcompleteforindividualbars = 1 Then
                                If numsym > 1 Then
                                    ' With several normal symbols the target is the "start"-tagged
                                    ' symbol, which need not be the first normal one. If no tag
                                    ' contains "start", nothing is written.
                                    If firstinstartnoncollapsedid > 0 Then
                                        .setsymbolproperty(BrasaFen.MPCWizMain.currenttask, firstinstartnoncollapsedid, "percent1override", p)
                                    End If
                                Else
                                    If p < 100 Then
                                        If firstsymbolid > 0 Then
                                            .setsymbolproperty(BrasaFen.MPCWizMain.currenttask, firstsymbolid, "percent1override", 0)
                                        End If
                                    Else
                                        ' Below 100 the zero goes to the first normal symbol, and
                                        ' at 100 the value goes to that same symbol.
                                        If firstsymbolid > 0 Then
                                            ' Here p is 100 or a value up to 100.5 that CInt
                                            ' rounded to 100, so the constant stores exactly 100.
                                            .setsymbolproperty(BrasaFen.MPCWizMain.currenttask, firstsymbolid, "percent1override", 100)
                                        End If
                                    End If
                                End If
                            Else
                                ' The line-level path follows the same count rules: with several
                                ' normal symbols it gets p unchanged, and with none it is left
                                ' alone.
                                If numsym > 1 Then
                                    .setpercentcomplete(BrasaFen.MPCWizMain.currenttask, p)
                                Else
                                    If numsym > 0 Then
                                        If p < 100 Then
                                            .setpercentcomplete(BrasaFen.MPCWizMain.currenttask, 0)
                                        Else
                                            .setpercentcomplete(BrasaFen.MPCWizMain.currenttask, p)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        Dim sp1 As String
                        sp1 = "E2"
                        Logerrormessage(sp1, "MilesSetPercentCompleteCustom")
                    End Try
                End If
                sp = ""
            End With
        End If
    End Sub

End Module

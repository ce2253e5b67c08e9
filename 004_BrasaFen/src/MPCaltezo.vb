' Decides whether a Project task is selected, widens the tracked date ranges, and adds finish and
' baseline finish symbols for a task to the milestones chart object. The routines share
' module-level state rather than parameters: SelectionFlag and the enterprise field tables drive
' selection, the earliest and latest day variables collect date bounds, and objmilestones,
' currenttask and milesdatestring carry chart output. PutOutAheadBehind calls CheckEarlyLateDates
' for every task at or below the outline cut-off, so bounds grow as tasks are processed. Each
' routine sets FNname and reports failures through logerrormessage instead of raising.
Imports System
Imports System.Array
Imports Microsoft.VisualBasic
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports BrasaFen.MPCWizFns
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCMainA
Partial Public Module MPCaltezo

    ''' <summary>
    ''' Returns True when SelectionFlag is shorter than four characters or the task is Nothing, so a
    ''' blank flag selects everything. Otherwise it reads the named flag or enterprise field and
    ''' maps it to a Boolean.
    ''' </summary>
    Public Function TaskSelectFlag(ByRef taskin As MSProject.Task) As Boolean

        Dim stemp As String = Nothing
        FNname = "TaskSelectFlag"
        TaskSelectFlag = True
        ' SelectionFlag is overwritten with its fixed-up form, so later calls see the already
        ' normalized text. The Case labels are lowercase, so matching depends on FixedUpText's
        ' output.
        SelectionFlag = FixedUpText(SelectionFlag)
        If Len(SelectionFlag) < 4 Or taskin Is Nothing Then
            TaskSelectFlag = True
        Else
            Try
                Select Case FixedUpText(SelectionFlag)
                    ' Set stemp Then value
                    Case "flag1"
                        ' A Boolean task flag converts to the string "True" or "False" here.
                        stemp = taskin.Flag1
                    Case "flag2"
                        stemp = taskin.Flag2
                    Case "flag3"
                        stemp = taskin.Flag3
                    Case "alltasks"
                        stemp = "True"
                    Case "flag4"
                        stemp = taskin.Flag4
                    Case "flag5"
                        stemp = taskin.Flag5
                    Case "flag6"
                        stemp = taskin.Flag6
                    Case "flag7"
                        stemp = taskin.Flag7
                    Case "flag8"
                        stemp = taskin.Flag8
                    Case "flag9"
                        stemp = taskin.Flag9
                    Case "flag10"
                        stemp = taskin.Flag10
                    Case "flag11"
                        stemp = taskin.Flag11
                    Case "flag12"
                        stemp = taskin.Flag12
                    Case "flag13"
                        stemp = taskin.Flag13
                    Case "flag14"
                        stemp = taskin.Flag14
                    Case "flag15"
                        stemp = taskin.Flag15
                    Case "flag16"
                        stemp = taskin.Flag16
                    Case "flag17"
                        stemp = taskin.Flag17
                    Case "flag18"
                        stemp = taskin.Flag18
                    Case "flag19"
                        stemp = taskin.Flag19
                    Case "flag20"
                        stemp = taskin.Flag20
                    Case Else

                        ' A name that is not a standard flag is matched against enterprisefields,
                        ' ignoring spaces and case. The matching index picks the field id from
                        ' enterprisecontants. If several match, the last one wins. If none match,
                        ' stemp stays Nothing and the task is not selected.
                        If enterprisefieldcount >= 0 Then
                            For zintctr = 0 To enterprisefieldcount
                                If LCase(Replace(SelectionFlag, " ", "")) = LCase(Replace(enterprisefields(zintctr), " ", "")) Then

                                    stemp = taskin.GetField((enterprisecontants(zintctr)))
                                End If
                            Next
                        End If


                End Select
                ' Yes/no and 1/0 field values are turned into "True" or "False". Only a final
                ' "True" selects the task.
                If LCase(stemp) = "no" Then stemp = "False"
                If LCase(stemp) = "yes" Then stemp = "True"
                If stemp = "1" Then stemp = "True"
                If stemp = "0" Then stemp = "False"
                If stemp = "True" Then
                    TaskSelectFlag = True
                Else
                    TaskSelectFlag = False
                End If

            Catch ex As Exception
                ' On an exception the result keeps the True set at the start, so a failing read
                ' selects the task.
                logerrormessage("E1g", "TaskSelectFlag")
            End Try
        End If

    End Function
    ''' <summary>
    ''' DateDiff("d", datein, earliestday) is positive when datein is earlier. For example, datein 1
    ''' March and earliestday 5 March gives 4, so earliestday becomes 1 March. The page and overall
    ''' bounds are widened independently.
    ''' </summary>
    Public Sub CheckEarlyLateDates(ByVal datein As Date)
        FNname = "CheckEarlyLateDates"
        Try
            If SmarterC1INT(DateDiff("d", datein, earliestday)) > 0 Then earliestday = datein
            If SmarterC1INT(DateDiff("d", datein, pageearliestday)) > 0 Then pageearliestday = datein
            If SmarterC1INT(DateDiff("d", datein, pagelatestday)) < 0 Then pagelatestday = datein
            If SmarterC1INT(DateDiff("d", datein, latestday)) < 0 Then latestday = datein
        Catch ex As Exception
            logerrormessage("E1", "CheckEarlyLateDates")
        End Try
    End Sub

    Public Function Smartobjecttostringtodouble2(ByVal inval As Object) As Double
        Smartobjecttostringtodouble2 = Smartstringtodouble(CType(inval, String))
    End Function

    ''' <summary>
    ''' Tasks above LowestOutlineLevel skip straight to finish. Otherwise the start and finish widen
    ''' the date bounds, the symbol text values are looked up, and symbols are added for
    ''' currenttask.
    ''' </summary>
    Public Sub PutOutAheadBehind(ByRef tsk As MSProject.Task, ByRef taskno As Integer)
        Dim aheadbehind As Object = objmilestones
        Dim paddedtaskname As String
        Dim dateA As Date

        FNname = "PutOutAheadBehind"
        errortext = "start, taskno: " & CType(taskno, String)
        If tsk.OutlineLevel < LowestOutlineLevel Then GoTo finish
        Try
            Call CheckEarlyLateDates(tsk.Start)
            Call CheckEarlyLateDates(tsk.Finish)
        Catch ex As Exception
            logerrormessage("E1", "PutOutAheadBehind")
            GoTo finish
        End Try
        Try
            If StartSymbolTextLine1 <> "none" Then
                GetTaskValue(tsk, StartSymbolTextLine1)
            End If
            If FinishSymbolTextLine1 <> "none" Then


                GetTaskValue(tsk, FinishSymbolTextLine1)
            End If
        Catch ex As Exception
            logerrormessage("E2", "PutOutAheadBehind")
        End Try
        Try

            ' An invalid start or finish date adds no symbols.
            If MDateChk(tsk.Start) = False Or MDateChk(tsk.Finish) = False Then GoTo finish

            errortext = "non-summary"
            nhour = Hour(tsk.Start)
            nMinute = Minute(tsk.Start)

            dateA = CType(tsk.Start, Date)
            milesdatestring = FormatTheDateStringShort(objmilestones, dateA)
            paddedtaskname = "  " & tsk.Name & "  "
            If tsk.Finish <> "" Then
                milesdatestring = FormatTheDateStringShort(objmilestones, CType(tsk.Finish, Date))
                ' Symbol 2 marks the actual finish and symbol 1 the baseline finish, so the chart
                ' shows finish against baseline.
                aheadbehind.AddSymbol(currenttask, milesdatestring, 2, 1, 0, 0, 0, 1, 12, 0, "", "", "")

            End If
            If tsk.BaselineFinish <> "" Then
                milesdatestring = FormatTheDateStringShort(objmilestones, CType(tsk.BaselineFinish, Date))
                aheadbehind.AddSymbol(currenttask, milesdatestring, 1, 1, 0, 0, 0, 1, 12, 0, "", "", "")

            End If


        Catch ex As Exception
            logerrormessage("E3", "PutOutAheadBehind")
        End Try

' Every path reaches here, so the text positions of toolbox symbols 1 and 2 are set even for
' skipped tasks.
finish:
        aheadbehind.settoolboxsymbolproperty(1, "TextPosition", 10)
        aheadbehind.settoolboxsymbolproperty(2, "TextPosition", 13)
        errortext = "finish"
        ' This clears only the local reference; objmilestones itself keeps the added symbols.
        aheadbehind = Nothing
    End Sub

End Module

' Draws the dependency connectors of a Gantt-style chart held in ObjMilestones. DoSuccessors first
' sets link display from MPCWizMain.ganttshowdependencies and calls SetUpCriticalConnector once.
' It then walks every task number from 1 to MPCMain.totaltasks. For each of up to five successors
' counted in nsuccessors, it resolves the linked task through TargetTask and passes it to
' AddVerticalConnector with the matching successorNtype entry. When MPCWizMain.DontDoLinks is 1,
' all of this is skipped, and the status form is refreshed once per task as "Pass 2".
Partial Public Module MPCTasks


    ''' <summary>
    ''' ObjMilestones is typed Object, so every chart call on it binds late at run time; being
    ''' ByVal, only this method's own reference is affected by what happens to the parameter here.
    ''' </summary>
    Public Sub DoSuccessors(ByVal ObjMilestones As Object)
        'Note. ganntshowdependencies does not apply to milestones
        'milestones must have dependencies and are only shown if showlinks= on
        Dim successor, symbolcount, symbolindex As Integer
        Dim successortask, symboltype As Integer
        Dim linkedtask As Integer
        Dim sourcename As String
        Dim symbollabeltext As String
        MPCWizMain.FNname = "DoSuccessors"
        Logthis("1", "DoSuccessors", ObjMilestones)


        ' A value of 1 jumps straight to L4, so link display is not changed and no connectors are
        ' added, though errortext still ends as "finish".
        If MPCWizMain.DontDoLinks = 1 Then GoTo L4
        Try
            MPCWizMain.FNname = "DoSuccessors"

            If Len(MPCWizMain.SelectionFlag) > 3 Then
                Select Case (FixedUpText(MPCWizMain.SelectionFlag))
                    Case "alltasks"
                End Select
            End If
            ' Zero turns links off on the chart and any other value turns them on; the task loop
            ' below adds connectors in either case.
            If MPCWizMain.ganttshowdependencies = 0 Then
                ObjMilestones.SetShowLinks("off")

            Else
                ObjMilestones.SetShowLinks("on")
            End If
            SetUpCriticalConnector(ObjMilestones)

        Catch ex As Exception
            ' An exception while setting links or the critical connector skips the whole task loop
            ' and goes to L4.
            Logerrormessage("E1", "DoSuccessors")
            GoTo L4
        End Try
        ' Task numbers are 1-based; when totaltasks is 0 the loop body never runs.
        For successortask = 1 To MPCMain.totaltasks 'By Task Number
            Try
                MPCMain.errortext = "Start"
                ' For example, task 3 of 10 shows "Pass 2. Task: 3 Of: 10".
                sourcename = "Pass 2. Task: " & successortask & " Of: " & MPCMain.totaltasks
                Refreshstatusform(sourcename, ObjMilestones)


                symbolcount = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(successortask), 1)

                symbolindex = plannedfinishsymbolindex(successortask)

                If symbolcount > 0 Then
                    For symbolindex = 1 To symbolcount
                        symbollabeltext = ObjMilestones.getsymbolproperty(successortask, symbolindex, "Date")

                        symbollabeltext = ""
                        symboltype = SmartStringToInt(ObjMilestones.getsymbolproperty(successortask, symbolindex, "SymbolType"), 1)
                    Next
                End If

            Catch ex As Exception
                Logerrormessage("E2", "DoSuccessors")
                ' Exit For ends the loop for every remaining task, not just this one, so later
                ' tasks get no connectors; control reaches L4 as normal.
                Exit For
            End Try
L0:
            Try
                ' When nsuccessors is Nothing, control goes to L00 and this task's successor
                ' blocks are skipped; each block repeats the same check.
                If nsuccessors Is Nothing Then GoTo L00
                ' The five blocks test independent thresholds, so nsuccessors(t) = 3 passes > 0, >
                ' 1 and > 2, giving connectors for successors 1 to 3 while 4 and 5 are skipped; a
                ' count above 5 still gets only five.
                If nsuccessors(successortask) > 0 Then
                    successor = 1
                    ' The parentheses around successor make Visual Basic pass a copy, so
                    ' TargetTask cannot change the loop's successor value even if it takes the
                    ' argument ByRef.
                    linkedtask = TargetTask(successortask, (successor), ObjMilestones)

                    ' A negative result means there is no target for this successor; GoTo L1 moves
                    ' on to the second successor block.
                    If linkedtask < 0 Then
                        GoTo L1
                    End If
                    'need actual symbol not milestone
                    symbolcount = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(linkedtask), 0)
                    If symbolcount > 0 Then
                        ' Only the first successor calls GetStartSymbolIndex and
                        ' GetFinishSymbolIndex on the linked task, and it does so before its
                        ' connector is added.
                        GetStartSymbolIndex(linkedtask, symbolcount, ObjMilestones)
                        GetFinishSymbolIndex(linkedtask, symbolcount, ObjMilestones)
                        For symbolindex = 1 To symbolcount
                            symbollabeltext = ObjMilestones.getsymbolproperty(linkedtask, symbolindex, "Date")

                            symbollabeltext = ""
                            symboltype = SmartStringToInt(ObjMilestones.getsymbolproperty(linkedtask, symbolindex, "SymbolType"), 1)
                        Next
                    End If

                    'need actual symbol not milestone
                    AddVerticalConnector(successortask, (successor), successor1type(successortask), linkedtask, ObjMilestones)


                End If

            Catch ex As Exception
                Logerrormessage("E3", "DoSuccessors")
                Exit For
            End Try
L1:

            Try
                If nsuccessors Is Nothing Then GoTo L00
                If nsuccessors(successortask) > 1 Then
                    successor = 2
                    linkedtask = TargetTask(successortask, (successor), ObjMilestones)
                    ' Exit Try leaves only this block, so the next successor block still runs for
                    ' the same task.
                    If linkedtask < 0 Then Exit Try
                    symbolcount = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(linkedtask), 1)
                    If symbolcount > 0 Then
                        For symbolindex = 1 To symbolcount
                            symbollabeltext = ObjMilestones.getsymbolproperty(linkedtask, symbolindex, "Date")

                            symbollabeltext = ""
                            symboltype = SmartStringToInt(ObjMilestones.getsymbolproperty(linkedtask, symbolindex, "SymbolType"), 1)
                        Next
                    End If
                    AddVerticalConnector(successortask, (successor), successor2type(successortask), linkedtask, ObjMilestones)

                End If

            Catch ex As Exception
                ' Each block logs its own code (E3, E5, E6, E7, E8), which shows which successor
                ' position failed before the loop was abandoned.
                Logerrormessage("E5", "DoSuccessors")
                Exit For
            End Try
L2:
            Try
                If nsuccessors Is Nothing Then GoTo L00
                If nsuccessors(successortask) > 2 Then
                    successor = 3
                    linkedtask = TargetTask(successortask, (successor), ObjMilestones)
                    If linkedtask < 0 Then Exit Try
                    symbolcount = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(linkedtask), 1)
                    If symbolcount > 0 Then
                        For symbolindex = 1 To symbolcount
                            symbollabeltext = ObjMilestones.getsymbolproperty(linkedtask, symbolindex, "Date")

                            symbollabeltext = ""
                            symboltype = SmartStringToInt(ObjMilestones.getsymbolproperty(linkedtask, symbolindex, "SymbolType"), 1)
                        Next
                    End If


                    AddVerticalConnector(successortask, (successor), successor3type(successortask), linkedtask, ObjMilestones)

                End If

            Catch ex As Exception
                Logerrormessage("E6", "DoSuccessors")
                Exit For
            End Try
L3:

            Try
                If nsuccessors Is Nothing Then GoTo L00
                If nsuccessors(successortask) > 3 Then
                    successor = 4
                    linkedtask = TargetTask(successortask, (successor), ObjMilestones)
                    If linkedtask < 0 Then Exit Try
                    symbolcount = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(linkedtask), 1)
                    If symbolcount > 0 Then
                        For symbolindex = 1 To symbolcount
                            symbollabeltext = ObjMilestones.getsymbolproperty(linkedtask, symbolindex, "Date")

                            symbollabeltext = ""
                            symboltype = SmartStringToInt(ObjMilestones.getsymbolproperty(linkedtask, symbolindex, "SymbolType"), 1)
                        Next
                    End If
                    AddVerticalConnector(successortask, (successor), successor4type(successortask), linkedtask, ObjMilestones)

                End If

            Catch ex As Exception
                Logerrormessage("E7", "DoSuccessors")
                Exit For
            End Try


            Try
                If nsuccessors Is Nothing Then GoTo L00
                If nsuccessors(successortask) > 4 Then
                    successor = 5
                    linkedtask = TargetTask(successortask, (successor), ObjMilestones)
                    If linkedtask < 0 Then Exit Try
                    symbolcount = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(linkedtask), 1)
                    If symbolcount > 0 Then
                        For symbolindex = 1 To symbolcount
                            symbollabeltext = ObjMilestones.getsymbolproperty(linkedtask, symbolindex, "Date")

                            symbollabeltext = ""
                            symboltype = SmartStringToInt(ObjMilestones.getsymbolproperty(linkedtask, symbolindex, "SymbolType"), 1)
                        Next
                    End If
                    AddVerticalConnector(successortask, (successor), successor5type(successortask), linkedtask, ObjMilestones)

                End If

            Catch ex As Exception
                Logerrormessage("E8", "DoSuccessors")
                Exit For
            End Try
' L00 ends this task's processing; the next iteration goes on to the following task number.
L00:
        Next
L4:
        ' Every exit path reaches this line, including DontDoLinks and each Exit For taken on
        ' error.
        MPCMain.errortext = "finish"

        ' The parameter is ByVal, so this clears only the local reference and the caller's chart
        ' object is untouched.
        ObjMilestones = Nothing
    End Sub


End Module

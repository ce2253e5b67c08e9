' Draws dependency connectors and SPI values onto a chart object that is passed in as a late-bound
' Object, so every chart call is resolved at runtime. DoSuccessorsxml is the driver. It walks
' every task row and, for up to five successor slots per task, uses TargetTaskxml to turn the
' stored successor label into a target row number before adding a vertical connector. All three
' routines share module-level state: FNname and errortext are updated as progress markers, and the
' successor arrays, nsuccessors and the successor type arrays are read as they stand.
' PutOutSpiPercentageBarXML works on its own, writing one task's SPI figure either as a number or
' through a date-mode routine.
Partial Public Module MPCXml

    ''' <summary>
    ''' Connector setup must finish before the per-task loop runs. If setup throws, nothing is
    ''' drawn.
    ''' </summary>
    Public Sub DoSuccessorsxml(ByVal ObjMilestones As Object)
        FNname = "DoSuccessorsxml"
        ' ----------------------------------------------------------------------
        ' Here we loop through the tasks and add the successor connectors
        ' ----------------------------------------------------------------------
        Dim testing As Integer


        Dim tasktwo, percentage2, ntemp, iend As Integer
        Dim symboltype As String
        Dim symboldate As String
        Dim label1 As String

        Dim oglink As Object

        Logthis("1", "DoSuccessorsxml", ObjMilestones)
        ' oglink refers to the same chart object as ObjMilestones. Both names are used
        ' interchangeably below.
        oglink = ObjMilestones
        ' When DontDoLinks is 1, even the show-links switch is skipped. Control still passes
        ' through Done, which clears oglink.
        If DontDoLinks = 1 Then
            GoTo Done
        End If

        Try


            FNname = "DoSuccessorsxml"

            ' A value of 0 hides links, and any other value shows them.
            If ganttshowdependencies = 0 Then oglink.SetShowLinks("off") Else oglink.SetShowLinks("on")

            ' Critical-connector setup runs once, before any connector is added. If it throws, the
            ' code logs E1 and jumps to Done, so no task gets connectors.
            SetUpCriticalConnectorXML(ObjMilestones)

        Catch ex As Exception
            Dim errmess = "E1"
            Logerrormessage(errmess, "DoSuccessorsxml")
            GoTo Done
        End Try

        'Loop through tasks...


        For i = 1 To totaltasks
            Try
                errortext = "Start"

                'Refresh the status form and check for a press of Cancel button
                label1 = "Pass 2. Task: " & CStr(i) & " Of: " & CStr(totaltasks)
                ' Shows progress as, for example, "Pass 2. Task: 3 Of: 40" for each row.
                Refreshstatusform(label1, ObjMilestones)
                ' Reads how many symbols row i holds. The count only controls the read loop below.
                ntemp = SmartStringToInt(oglink.getnumberofsymbolsinline(i), 1)
                iend = plannedfinishsymbolindex(i)
                If ntemp > 0 Then
                    For j = 1 To ntemp
                        symboldate = oglink.getsymbolproperty(i, j, "Date")
                        symboltype = oglink.getsymbolproperty(i, j, "SymbolType")
                        testing = SmartStringToInt(symboltype, 1)
                    Next j
                End If
            Catch ex As Exception
                Dim errmess = "E2"
                Logerrormessage(errmess, "DoSuccessorsxml")
                ' Exit For ends the whole task loop, not just this row, so every row after a
                ' failing one gets no connectors. The error codes E2, E3 and E5 to E8 show which
                ' block failed.
                Exit For
            End Try
            Try
                ' If the successor-count array was never allocated, Continue For skips all five
                ' blocks for this task.
                If nsuccessors Is Nothing Then Continue For
                ' Block k runs only when nsuccessors(i) is greater than k minus 1. For example, a
                ' count of 3 runs blocks 1 to 3 and skips blocks 4 and 5. A sixth or later
                ' successor is never drawn.
                If nsuccessors(i) > 0 Then
                    tasktwo = TargetTaskxml(i, 1, ObjMilestones)
                    ' Every successor block treats a target below 1 as no target.
                    If tasktwo < 1 Then Exit Try
                    ' This first block passes 0 as the second argument to SmartStringToInt. Blocks
                    ' 2 to 5 pass 1.
                    percentage2 = SmartStringToInt(oglink.getnumberofsymbolsinline(tasktwo), 0)
                    If percentage2 > 0 Then
                        ' Only the first successor block computes the target row's start and
                        ' finish symbol indices before drawing.
                        GetStartSymbolIndex(tasktwo, percentage2, ObjMilestones)
                        GetFinishSymbolIndex(tasktwo, percentage2, ObjMilestones)

                        For j = 1 To percentage2
                            symboldate = oglink.getsymbolproperty(tasktwo, j, "Date")
                            symboltype = oglink.getsymbolproperty(tasktwo, j, "SymbolType")
                            testing = SmartStringToInt(symboltype, 1)
                        Next j

                    End If

                    ' Draws a connector from row i, slot 1, to row tasktwo, using the link type
                    ' stored for that slot in successor1type(i).
                    AddVerticalConnector(i, 1, successor1type(i), tasktwo, ObjMilestones)
                End If
            Catch ex As Exception
                Dim errmess = "E3"
                Logerrormessage(errmess, "DoSuccessorsxml")
                Exit For
            End Try

            Try
                If nsuccessors Is Nothing Then Continue For
                ' Blocks 2 to 5 repeat block 1 for their own slot and type array. Exit Try jumps
                ' past this block's End Try to the next slot.
                If nsuccessors(i) > 1 Then
                    tasktwo = TargetTaskxml(i, 2, ObjMilestones)
                    If tasktwo < 1 Then Exit Try
                    percentage2 = SmartStringToInt(oglink.getnumberofsymbolsinline(tasktwo), 1)
                    If percentage2 > 0 Then

                        For j = 1 To percentage2
                            symboldate = oglink.getsymbolproperty(tasktwo, j, "Date")
                            symboltype = oglink.getsymbolproperty(tasktwo, j, "SymbolType")
                            testing = SmartStringToInt(symboltype, 1)
                        Next j

                    End If


                    AddVerticalConnector(i, 2, successor2type(i), tasktwo, ObjMilestones)
                End If
            Catch ex As Exception
                Dim errmess = "E5"
                Logerrormessage(errmess, "DoSuccessorsxml")
                Exit For
            End Try

            Try
                If nsuccessors Is Nothing Then Continue For
                If nsuccessors(i) > 2 Then
                    tasktwo = TargetTaskxml(i, 3, ObjMilestones)
                    If tasktwo < 1 Then Exit Try
                    percentage2 = SmartStringToInt(oglink.getnumberofsymbolsinline(tasktwo), 1)
                    If percentage2 > 0 Then

                        For j = 1 To percentage2
                            symboldate = oglink.getsymbolproperty(tasktwo, j, "Date")
                            symboltype = oglink.getsymbolproperty(tasktwo, j, "SymbolType")
                            testing = SmartStringToInt(symboltype, 1)
                        Next j

                    End If
                    AddVerticalConnector(i, 3, successor3type(i), tasktwo, ObjMilestones)
                End If
            Catch ex As Exception
                Dim errmess = "E6"
                Logerrormessage(errmess, "DoSuccessorsxml")
                Exit For
            End Try

            Try
                If nsuccessors Is Nothing Then Continue For
                If nsuccessors(i) > 3 Then
                    tasktwo = TargetTaskxml(i, 4, ObjMilestones)
                    If tasktwo < 1 Then Exit Try
                    percentage2 = SmartStringToInt(oglink.getnumberofsymbolsinline(tasktwo), 1)
                    If percentage2 > 0 Then

                        For j = 1 To percentage2
                            symboldate = oglink.getsymbolproperty(tasktwo, j, "Date")
                            symboltype = oglink.getsymbolproperty(tasktwo, j, "SymbolType")
                            testing = SmartStringToInt(symboltype, 1)
                        Next j

                    End If
                    AddVerticalConnector(i, 4, successor4type(i), tasktwo, ObjMilestones)
                End If
            Catch ex As Exception
                Dim errmess = "E7"
                Logerrormessage(errmess, "DoSuccessorsxml")
                Exit For
            End Try

            Try
                If nsuccessors Is Nothing Then Continue For
                If nsuccessors(i) > 4 Then
                    tasktwo = TargetTaskxml(i, 5, ObjMilestones)
                    If tasktwo < 1 Then Exit Try
                    percentage2 = SmartStringToInt(oglink.getnumberofsymbolsinline(tasktwo), 1)
                    If percentage2 > 0 Then

                        For j = 1 To percentage2
                            symboldate = oglink.getsymbolproperty(tasktwo, j, "Date")
                            symboltype = oglink.getsymbolproperty(tasktwo, j, "SymbolType")
                            testing = SmartStringToInt(symboltype, 1)
                        Next j

                    End If
                    AddVerticalConnector(i, 5, successor5type(i), tasktwo, ObjMilestones)
                End If
            Catch ex As Exception
                Dim errmess = "E8"
                Logerrormessage(errmess, "DoSuccessorsxml")
                Exit For
            End Try

        Next i

' Control reaches Done on three paths: when links are disabled, when setup fails, or after the
' loop ends. Each path releases the local chart reference.
Done:
        errortext = "finish"
        oglink = Nothing

    End Sub

    ''' <summary>
    ''' Returns -1 when a slot has no usable target. The ByRef arguments are only read, never
    ''' changed.
    ''' </summary>
    Public Function TargetTaskxml(ByRef whichtask As Integer, ByRef whichsuccess As Integer, ByVal ObjMilestones As Object) As Integer
        FNname = "TargetTaskxml"
        ' ----------------------------------------------------------------------
        '  Read the chosen successor for task and return its task number
        ' ----------------------------------------------------------------------
        Logthis("1", "TargetTaskxml", ObjMilestones)
        errortext = "Start"

        ' The -1 default survives four cases: an unallocated successor array, a slot number
        ' outside 1 to 5, a "none" label, or a conversion failure.
        TargetTaskxml = -1
        Try


            Dim tasklabel = "none"

            ' Each slot number selects its own array, and that array is indexed by task number.
            Select Case whichsuccess
                Case 1
                    If successor1 Is Nothing Then Exit Try
                    tasklabel = successor1(whichtask)
                Case 2
                    If successor2 Is Nothing Then Exit Try
                    tasklabel = successor2(whichtask)
                Case 3
                    If successor3 Is Nothing Then Exit Try
                    tasklabel = successor3(whichtask)
                Case 4
                    If successor4 Is Nothing Then Exit Try
                    tasklabel = successor4(whichtask)
                Case 5
                    If successor5 Is Nothing Then Exit Try
                    tasklabel = successor5(whichtask)
            End Select

            ' "none" is the initial value, so it covers both an unmatched slot number and a stored
            ' "none" label.
            If tasklabel = "none" Then
                TargetTaskxml = -1
                Exit Try
            End If

            ' For example, a label of "12" returns 12. A label of "0" returns 0, which
            ' DoSuccessorsxml treats as no target because it is below 1.
            TargetTaskxml = CInt(tasklabel)


        Catch ex As Exception
            ' If CInt throws on a non-numeric label, execution lands here. The return value is
            ' still -1, because the assignment never completed.
            Dim errmess = "E1"
            Logerrormessage(errmess, "TargetTaskxml")

        End Try
        errortext = "finish"

    End Function

    ''' <summary>
    ''' ntask selects the task the value is read from, and taskno is the chart row the value is
    ''' written to.
    ''' </summary>
    Public Sub PutOutSpiPercentageBarXML(ByRef ntask As Integer, ByRef taskno As Integer, ByVal ObjMilestones As Object)
        FNname = "PutOutSpiPercentageBarXML"
        ' ----------------------------------------------------------------------
        ' Add spi number for project to the chart
        ' ----------------------------------------------------------------------

        errortext = "start, taskno: " & taskno

        Dim spivalue As Double

        Try


            ' In date mode, all work is handed to the date variant, and Exit Try skips the numeric
            ' path.
            If spibartype = "date" Then PutOutSpiPercentageBarDateXML(ntask, taskno, ObjMilestones) : Exit Try


            ' spibarstring names which task value to read. The text is then parsed to a Double.
            spivalue = Smartstringtodouble(GetTaskValuexml(ntask, spibarstring, ObjMilestones))

            ' Writes the parsed figure to chart row taskno. The third argument is passed as
            ' Nothing.
            SetSpi(taskno, spivalue, Nothing, ObjMilestones)

        Catch ex As Exception
            ' The logged message includes the row number, so a failure can be traced to its task.
            Dim errmess = "E1 - task: " & taskno
            Logerrormessage(errmess, "PutOutSpiPercentageBarXML")
        End Try

        errortext = "finish"

    End Sub

End Module

' Turns a task's successor link into chart drawing data. TargetTask resolves a successor path
' stored in one of the successor1 to successor5 arrays to a row number by searching fullpath.
' AddVerticalConnector looks up the start and finish symbols of the source and target rows through
' ObjMilestones. It then writes the target row, the target symbol and a connector type onto a
' source symbol. FNname and errortext are module-level state that each routine overwrites at entry
' and that the logging calls share.
Imports System.Runtime.InteropServices.Marshal ' for Marshal.ReleaseComObject
Imports System.Runtime.InteropServices
Imports BrasaFen.MPCTasksXML
Imports System
Imports System.Reflection

Imports Microsoft
Partial Public Module MPCTasks
    '_______________________________________
    Public Sub AddVerticalConnector(ByRef starttask As Integer, ByRef which As Integer, ByRef successortype As String, _
                                    ByRef targettask As Integer, ByVal ObjMilestones As Object)

        FNname = "AddVerticalConnector"
        Logthis("1", "AddVerticalConnector", ObjMilestones)

        Dim startstart As Integer
        Dim startfinish As Integer
        Dim targetstart As Integer
        Dim targetfinish As Integer

        Dim showCriticalPath As Boolean
        Dim numbersymbolsStart As Integer
        Dim numbersymbolsTarget As Integer

        Try

            errortext = "Start" '952         One error handler per sub routine, reset this value at the start and finish of each sub routine
            ' Both rows' symbol counts are needed because each index lookup scans symbols 1 to
            ' that count.
            numbersymbolsTarget = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(targettask), 1)
            numbersymbolsStart = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(starttask), 1)

            ' GetFinishSymbolIndex returns 0 when no symbol tag on the row matches, and the start
            ' lookup is treated the same way below.
            startstart = GetStartSymbolIndex(starttask, numbersymbolsStart, ObjMilestones)
            startfinish = GetFinishSymbolIndex(starttask, numbersymbolsStart, ObjMilestones)
            targetstart = GetStartSymbolIndex(targettask, numbersymbolsTarget, ObjMilestones)
            targetfinish = GetFinishSymbolIndex(targettask, numbersymbolsTarget, ObjMilestones)
            'check for possibility that task is a milestone
            If targetstart = 0 Then
                targetstart = targetfinish
            End If
            If startfinish < 1 Then
                startfinish = startstart
            End If
            If targetfinish < 1 Then
                targetfinish = targetstart
            End If

            ' An index still below 1 means there is no symbol to attach a connector to, so nothing
            ' is written.
            If startfinish < 1 Or targetfinish < 1 Or startstart < 1 Or targetfinish < 1 Then
                GoTo Finish
            End If
        Catch ex As Exception
            Logerrormessage("E1", "AddVerticalConnector")
            GoTo Finish
        End Try
        ' This runs before the critical checks. The connector counts as critical only when both
        ' rows are critical, either through RowIsCritical while mCriticalPathOn is set or through
        ' XmlChartRowIsCritical whatever mCriticalPathOn is.
        EnsureCriticalPathResolved()
        showCriticalPath = ((mCriticalPathOn AndAlso RowIsCritical(starttask) AndAlso RowIsCritical(targettask)) OrElse
           (XmlChartRowIsCritical(starttask) AndAlso XmlChartRowIsCritical(targettask)))


        Try '994
            ' Cases 1 to 4 differ only in which start-row symbol carries the line and symbol
            ' index, and in which target symbol is named. Any other successortype writes nothing.
            Select Case successortype
                Case 1
                    ' start start connector
                    If numbersymbolsTarget < targetstart Then
                        GoTo Finish ' you cant draw what does not exist
                    End If

                    ' the changes regarding the line index are coupled with the changes to m3
                    ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectionLineIndex", targettask, which)
                    ' The which argument goes to the two index writes but not to the type write on
                    ' the lines that follow.
                    ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectionSymbolIndex", targetstart, which)
                    If showCriticalPath Then
                        ' Type precedence: CriticalConnector for a critical pair, then 2 when
                        ' icriticaltasksRed is 1, otherwise a per-case code (1, 3, 4 or 5 for
                        ' cases 1 to 4).
                        ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectorType", CriticalConnector)
                    ElseIf (icriticaltasksRed = 1) Then
                        ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectorType", 2)
                    Else
                        ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectorType", 1)
                    End If
                Case 2
                    If numbersymbolsTarget < targetstart Then
                        GoTo Finish
                    End If
                    ' sTART FINISH TO START START STYLE CONNECTION ' had been start finish so the wrong ones were drawn
                    ObjMilestones.setsymbolproperty(starttask, startstart, "VerticalConnectionLineIndex", targettask, which)
                    ObjMilestones.setsymbolproperty(starttask, startstart, "VerticalConnectionSymbolIndex", targetstart, which)
                    If showCriticalPath Then
                        ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectorType", CriticalConnector)
                    ElseIf (icriticaltasksRed = 1) Then
                        ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectorType", 2)
                    Else
                        ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectorType", 3)
                    End If
                Case 3
                    ' Cases 3 and 4 point at the target's finish symbol, so the guard checks
                    ' targetfinish instead.
                    If numbersymbolsTarget < targetfinish Then
                        GoTo Finish
                    End If
                    ' start start to finish finish style connection ' changed from finish finish and Finish Start which are incorrect
                    ObjMilestones.setsymbolproperty(starttask, startstart, "VerticalConnectionLineIndex", targettask, which)
                    ObjMilestones.setsymbolproperty(starttask, startstart, "VerticalConnectionSymbolIndex", targetfinish, which)
                    If showCriticalPath Then
                        ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectorType", CriticalConnector)
                    ElseIf (icriticaltasksRed = 1) Then
                        ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectorType", 2)
                    Else
                        ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectorType", 4)
                    End If
                Case 4
                    If numbersymbolsTarget < targetfinish Then
                        GoTo Finish
                    End If
                    'start finish to finish start style connection
                    ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectionLineIndex", targettask, which)
                    ' This is the only case besides case 1 where the indices and the type share
                    ' the startfinish symbol.
                    ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectionSymbolIndex", targetfinish, which)
                    If showCriticalPath Then
                        ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectorType", CriticalConnector)
                    ElseIf (icriticaltasksRed = 1) Then
                        ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectorType", 2)
                    Else
                        ObjMilestones.setsymbolproperty(starttask, startfinish, "VerticalConnectorType", 5)
                    End If
            End Select
        Catch ex As Exception
            ' Writes made before a failure are not undone, so a line index can remain without its
            ' symbol index or type.
            Logerrormessage("E2", "AddVerticalConnector")
        End Try
Finish:
        ' Every exit path, including the early GoTo jumps, passes here so errortext is reset.
        errortext = "finish" '1076
    End Sub
    '___________________________________
    Public Function TargetTask(ByRef whichtask As Integer, ByRef whichsuccess As Integer, ByVal ObjMilestones As Object) As Integer
        ' The routine returns the row number of successor slot whichsuccess of row whichtask, or
        ' -1 when the slot is unset or unmatched.
        FNname = "TargetTask"
        Logthis("1", "TargetTask", ObjMilestones)

        ' TargetTask is assigned only just before a jump to Finish, so an exception also leaves
        ' -1.
        TargetTask = -1
        Dim interimTask As String
        Dim i As Integer
        Dim textin1 As String
        Dim textin2 As String
        errortext = "Start" '1081
        Try
            interimTask = "none"
            ' A whichsuccess outside 1 to 5 keeps interimTask as "none" and returns -1.
            Select Case whichsuccess
                Case 1
                    ' An array that has not been allocated means no successors of that kind exist
                    ' for any row.
                    If successor1 Is Nothing Then GoTo Finish
                    interimTask = successor1(whichtask)
                Case 2
                    If successor2 Is Nothing Then GoTo Finish
                    interimTask = successor2(whichtask)
                Case 3
                    If successor3 Is Nothing Then GoTo Finish
                    interimTask = successor3(whichtask)
                Case 4
                    If successor4 Is Nothing Then GoTo Finish
                    interimTask = successor4(whichtask)

                Case 5
                    If successor5 Is Nothing Then GoTo Finish
                    interimTask = successor5(whichtask)
            End Select
            ' "none" covers both a slot that was never read and a stored value of "none".
            If interimTask = "none" Then
                TargetTask = -1
                GoTo Finish
            End If
            'exhaustive search m3 all the tasks
            Dim j As Integer
            ' This is a linear, case-insensitive match over rows 1 to totaltasks, and the first
            ' match wins; for example, "A\B" matches a row whose fullpath is "a\b".
            j = totaltasks
            For i = 1 To j
                textin1 = StrConv(interimTask, VbStrConv.Lowercase)
                textin2 = StrConv(fullpath(i), VbStrConv.Lowercase)
                If textin1 = textin2 Then
                    TargetTask = i
                    GoTo Finish
                End If
            Next
        Catch ex As Exception
            ' The row number of a failed lookup is unknown, so the caller still gets -1.
            Logerrormessage("E1", "TargetTask")

        End Try
Finish:
        errortext = "finish" '1171
    End Function
    '___________________________________


    Public Function GetFinishSymbolIndex(ByRef target As Integer, ByRef numbsymbs As Integer, ByVal ObjMilestones As Object) As Integer
        Dim texty As String '5.0
        ' Zero is the no-match result that AddVerticalConnector tests with "< 1".
        GetFinishSymbolIndex = 0
        FNname = "GetFinishSymbolIndex"
        Logthis("1", "GetFinishSymbolIndex", ObjMilestones)

        Dim j As Integer
        Try
            GetFinishSymbolIndex = 0 '5.0
            ' When numbsymbs is below 1 the loop does not run and the result stays 0.
            For j = 1 To numbsymbs '5.0
                texty = ObjMilestones.getsymbolproperty(target, j, "symboltag")
                ' InStr is 1-based, so "> 1" needs text before the comma: "bar,finish" gives 4 and
                ' matches, while ",finish" gives 1 and does not.
                If InStr(1, texty, ",finish") > 1 Then
                    GetFinishSymbolIndex = j
                    Exit Function
                End If
            Next
        Catch ex As Exception
            Logerrormessage("E1", "GetFinishSymbolIndex")
        End Try
    End Function
End Module

' Reads a project task's successor links from its unique-ID successor text and stores up to five
' of them, with a link-type code, in module-level arrays indexed by currenttask. The separator is
' guessed from the text, and each entry is split out and qualified with the current subproject
' name when it has no ".mpp" path. Any FS, SS, SF or FF suffix is cut off and becomes type 1 to 4.
' Arrays grow with ReDim Preserve, so entries already stored for earlier tasks stay in place.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports MSProject = Microsoft.Office.Interop.MSProject
Partial Public Module MPCTasks
        Public Sub GetSuccessors(ByRef tsk As MSProject.Task,
                                 ByVal ObjProject As MSProject.Project,
                                 ByVal ObjMilestones As Object)

        ' Slots 1 to 5 are used and index 0 stays empty, matching the successor1 to successor5
        ' arrays.
        Dim tasksucc(5) As String
        Dim listsep As String
        Dim suctyp(5) As Integer

        FNname = "GetSuccessors"
        Logthis("1", "GetSuccessors", ObjMilestones)
        ' The application's list separator is the default; a comma or semicolon found in the text
        ' replaces it, and a semicolon wins when both appear.
        listsep = ObjProject.Application.ListSeparator
        Try
            FNname = "GetSuccessors"
            errortext = "Start"

            If InStr(tsk.UniqueIDSuccessors, ",") > 0 Then listsep = ","
            If InStr(tsk.UniqueIDSuccessors, ";") > 0 Then listsep = ";"

            ' This count from SuccessorTasks is used only to report overflow and to decide whether
            ' parsing runs; the split below sets the count that gets stored.
            numberofsuccessors = SmarterC1INT(tsk.SuccessorTasks.Count)
            If numberofsuccessors > 5 Then
                Try
                    ' Errors from the overflow note are swallowed so that reporting cannot stop
                    ' the parsing.
                    NoteSuccessorOverflow(tsk.Name, numberofsuccessors)
                Catch ex As Exception

                End Try

            End If
            If numberofsuccessors > 5 Then numberofsuccessors = 5

            If tsk.Successors <> "" Then
            End If
                If numberofsuccessors > 0 Then
                    Dim succ() As String
                        Dim ust As Integer
                        Dim i As Integer
                        Dim i1 As Integer
                    succ = Split(tsk.UniqueIDSuccessors, listsep)

                    ' The number of split pieces replaces the earlier count and is capped at five
                    ' again below.
                    numberofsuccessors = UBound(succ) + 1
                    If numberofsuccessors < 1 Then
                        listsep = ";"
                        succ = Split(tsk.UniqueIDSuccessors, listsep)

                        numberofsuccessors = UBound(succ) + 1
                    End If
                    If numberofsuccessors > 5 Then
                        numberofsuccessors = 5


                    End If
                    If numberofsuccessors > 0 Then
                        For ust = 1 To numberofsuccessors
                            suctyp(ust) = 1
                            ' With Currentsubprojectname "C:\P" and the piece "12SS", this gives
                            ' "C:\P\12SS".
                            If InStr(1, succ(ust - 1), ".mpp") < 1 Then
                                tasksucc(ust) = Currentsubprojectname & "\" & succ(ust - 1)
                            Else
                                tasksucc(ust) = succ(ust - 1)
                            End If
                            i = InStr(tasksucc(ust), ".mpp")
                            ' A suffix counts only past position 5 and after any ".mpp". In
                            ' "C:\P\12SS" the "SS" is at 8, so the text becomes "C:\P\12" with
                            ' type 2. Each later check reads the already trimmed text.
                            i1 = InStr(tasksucc(ust), "FS")
                            If i1 > 5 And i1 > i Then
                                tasksucc(ust) = Left(tasksucc(ust), i1 - 1)
                                suctyp(ust) = 1
                            End If
                            i1 = InStr(tasksucc(ust), "SS")
                            If i1 > 5 And i1 > i Then
                                tasksucc(ust) = Left(tasksucc(ust), i1 - 1)
                                suctyp(ust) = 2
                            End If
                            i1 = InStr(tasksucc(ust), "SF")
                            If i1 > 5 And i1 > i Then
                                tasksucc(ust) = Left(tasksucc(ust), i1 - 1)
                                suctyp(ust) = 3
                            End If
                            i1 = InStr(tasksucc(ust), "FF")
                            If i1 > 5 And i1 > i Then
                                tasksucc(ust) = Left(tasksucc(ust), i1 - 1)
                                suctyp(ust) = 4
                            End If

                        Next
                    End If
                End If
            ' Each array must reach index currenttask before it is written; Preserve keeps earlier
            ' tasks' values.
            ReDim Preserve successor1(currenttask + 1)
            ReDim Preserve successor2(currenttask + 1)
            ReDim Preserve successor3(currenttask + 1)
            ReDim Preserve successor4(currenttask + 1)
            ReDim Preserve successor5(currenttask + 1)
            ReDim Preserve successor1type(currenttask + 1)
            ReDim Preserve successor2type(currenttask + 1)
            ReDim Preserve successor3type(currenttask + 1)
            ReDim Preserve successor4type(currenttask + 1)
            ReDim Preserve successor5type(currenttask + 1)

            ReDim Preserve nsuccessors(currenttask + 1)
            nsuccessors(currenttask) = numberofsuccessors

            ' Only the first numberofsuccessors slots are written for this task; the others keep
            ' whatever they held before.
            If numberofsuccessors > 0 Then
                successor1(currenttask) = tasksucc(1)
                successor1type(currenttask) = CStr(suctyp(1))
            End If
            If numberofsuccessors > 1 Then
                successor2(currenttask) = tasksucc(2)
                successor2type(currenttask) = CStr(suctyp(2))
            End If
            If numberofsuccessors > 2 Then
                successor3(currenttask) = tasksucc(3)
                successor3type(currenttask) = CStr(suctyp(3))
            End If
            If numberofsuccessors > 3 Then
                successor4(currenttask) = tasksucc(4)
                successor4type(currenttask) = CStr(suctyp(4))
            End If
            If numberofsuccessors > 4 Then
                successor5(currenttask) = tasksucc(5)
                successor5type(currenttask) = CStr(suctyp(5))
            End If

            nsuccessors(currenttask) = numberofsuccessors
        Catch ex As Exception
            ' Any failure is logged and the remaining assignments for this task are skipped.
            Logerrormessage("E1", "getsuccessors")
        End Try
        ' This runs on both success and error, after the Try block.
        errortext = "finish"
    End Sub 'GetSuccessors
End Module

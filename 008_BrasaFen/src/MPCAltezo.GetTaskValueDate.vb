' Reads a date from a Microsoft Project task, either through GetTaskValueAssignmentData when the
' shared flag bGettingAssignmentData is set, or by turning the field name into a Project field
' constant and reading it with GetField. A value of "na", in any letter case, returns Nothing and
' clears BGetTaskValueDateValid, the flag that marks whether the result is usable.
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports Microsoft.Office.Interop
Imports System.Windows.Forms

Partial Public Module MPCAltezo

    Public Function GetTaskValueDate(ByVal tsk As MSProject.Task, ByRef whichvalue As String, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As Date
        FNname = "GetTaskValueDate"
        BGetTaskValueDateValid = True
        Dim columnnumber As Long

        FNname = "GetTaskValuedate"
        errortext = "currentrow: " & currentrow

        If bGettingAssignmentData Then
            ' GetTaskValueAssignmentData runs twice, once for the "na" test and again to get the
            ' returned value.
            If LCase(GetTaskValueAssignmentData(tsk, whichvalue, ObjProject, ObjMilestones)) = "na" Then
                BGetTaskValueDateValid = False
                GetTaskValueDate = Nothing
            Else
                GetTaskValueDate = GetTaskValueAssignmentData(tsk, whichvalue, ObjProject, ObjMilestones)
            End If
        Else
            Try
                ' whichvalue is ByRef, so the fixed-up name also replaces the caller's string.
                whichvalue = FixedUpText(whichvalue)
                columnnumber = ObjProject.Application.FieldNameToFieldConstant(whichvalue, MSProject.PjFieldType.pjTask)
            Catch ex As Exception
                ' If the lookup fails, columnnumber keeps its default of 0, and GetField below
                ' still runs with it.
                Call Logerrormessage(" 1", "GetTaskValueDate")
            End Try
            Try
                If LCase(tsk.GetField(columnnumber)) = "na" Then
                    BGetTaskValueDateValid = False
                    GetTaskValueDate = Nothing
                Else
                    GetTaskValueDate = tsk.GetField(columnnumber)
                    BGetTaskValueDateValid = True
                End If
            Catch ex As Exception
                BGetTaskValueDateValid = False

                ' If the field read or its conversion to Date fails, GetTaskValue is tried as a
                ' fallback.
                Try
                    GetTaskValueDate = GetTaskValue(tsk, whichvalue, ObjProject, ObjMilestones)
                    BGetTaskValueDateValid = True
                Catch ex2 As Exception
                    BGetTaskValueDateValid = False
                    GetTaskValueDate = Nothing
                    Call Logerrormessage("E3 value:" & whichvalue, "GetTaskValueDate")
                End Try
            End Try
        End If
        errortext = "finish"


    End Function


End Module

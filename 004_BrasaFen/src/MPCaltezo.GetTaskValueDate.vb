' Reads a date from an MS Project task by field name and sets the shared flag
' BGetTaskValueDateValid to say whether the result is real. In assignment mode it delegates to
' GetTaskValueAssignmentData. Otherwise it maps the name to a task field constant and reads it
' with GetField, falling back to GetTaskValue if that read throws. "na" values and failures return
' the minimum date.
Imports BrasaFen
Imports MSProject = Microsoft.Office.Interop.MSProject

Partial Public Module MPCaltezo
    Public Function GetTaskValueDate(ByVal tsk As MSProject.Task, ByRef whichvalue As String) As Date 'get the field value from whichvalue
        FNname = "GetTaskValueDate"
        BGetTaskValueDateValid = True
        FNname = "GetTaskValuedate"
        errortext = "currentrow: " & currentrow
        If bGettingAssignmentData = True Then
            ' The "na" check ignores case, so "NA" also marks the result invalid.
            If LCase(GetTaskValueAssignmentData(tsk, whichvalue)) = "na" Then
                BGetTaskValueDateValid = False
                GetTaskValueDate = #1/1/0001#
            Else
                GetTaskValueDate = GetTaskValueAssignmentData(tsk, whichvalue)
            End If

        Else
            Dim fieldId As Long
            Dim Anerror As Exception
            Try
                ' whichvalue is ByRef, so the caller's string is replaced by the FixedUpText
                ' result.
                whichvalue = FixedUpText(whichvalue)
                fieldId = objproject.Application.FieldNameToFieldConstant(whichvalue, MSProject.PjFieldType.pjTask)
            Catch Anerror
                Dim errortext1 As String = " 1"
                Logerrormessage(errortext1, "GetTaskValueDate")
            End Try
            Try

                ' If the lookup threw, fieldId keeps its default of 0 and this read still runs.
                If LCase(tsk.GetField(fieldId)) = "na" Then
                    BGetTaskValueDateValid = False
                    GetTaskValueDate = #1/1/0001#
                    GoTo Finished
                Else
                    ' A field text that cannot convert to Date throws here and drops through to
                    ' the GetTaskValue fallback.
                    GetTaskValueDate = tsk.GetField(fieldId)
                    BGetTaskValueDateValid = True
                    GoTo Finished
                End If
            Catch Anerror
                BGetTaskValueDateValid = False
            End Try


            'this maybe slower than directly accessing the objects
            Try
                GetTaskValueDate = GetTaskValue(tsk, whichvalue)
                BGetTaskValueDateValid = True
            Catch Anerror
                BGetTaskValueDateValid = False
                GetTaskValueDate = #1/1/0001#
                Dim errortext1 As String = "E3 value:" & whichvalue
                Logerrormessage(errortext1, "GetTaskValueDate")
            End Try


        End If
' Both GetField outcomes jump here, skipping the fallback.
Finished:
        errortext = "finish"
    End Function
End Module

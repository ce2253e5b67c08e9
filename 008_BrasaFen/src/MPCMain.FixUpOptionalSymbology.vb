' Sets the "usage" property of toolbox symbols 19 through 26 on the late-bound ObjMilestones
' object. The module setting iOptionalSymbology picks between an all-"comment" layout and a mixed
' normal/baseline/comment layout; Option Strict Off is what allows these calls on an Object.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports MSProject = Microsoft.Office.Interop.MSProject

Partial Public Module MPCMain

    Public Sub FixUpOptionalSymbology(ByVal ObjProject As MSProject.Project, _
    ByVal ObjMilestones As Object)

        MPCWizMain.FNname = "FixUpOptionalSymbology"

        Try

            'UPGRADE_WARNING: Couldn't resolve default property of object ObjMilestones. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            With ObjMilestones

                ' Only the value 1 marks every symbol from 19 to 26 as comment; any other value,
                ' including 0, takes the mixed layout.
                If iOptionalSymbology = 1 Then

                    For I As Integer = 19 To 26

                        .SetToolboxSymbolProperty(I, "usage", "comment")

                    Next

                Else

                    ' Symbols 19-20 become normal, 21-22 baseline, and 23-26 comment.
                    .SetToolboxSymbolProperty(19, "usage", "normal")
                    .SetToolboxSymbolProperty(20, "usage", "normal")
                    .SetToolboxSymbolProperty(21, "usage", "baseline")
                    .SetToolboxSymbolProperty(22, "usage", "baseline")
                    .SetToolboxSymbolProperty(23, "usage", "comment")
                    .SetToolboxSymbolProperty(24, "usage", "comment")
                    .SetToolboxSymbolProperty(25, "usage", "comment")
                    .SetToolboxSymbolProperty(26, "usage", "comment")

                End If

            End With

        Catch ex As Exception

            Dim LineErrContext As String = "E1"

            ' Any exception is logged with context "E1" and swallowed, so symbols set before the
            ' failure keep their new usage.
            Call MPCWizFns.Logerrormessage(LineErrContext, "FixUpOptionalSymbology") 'call error function

        End Try

    End Sub

End Module

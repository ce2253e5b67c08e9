' Builds the list of task-level fields offered by Microsoft Project by walking every name of the
' interop PjField enum that begins with "pjTask". Each name's constant is resolved to a display
' name through the passed project object's Application. Its type comes first from
' FieldTypeFromName and then from a fixed override table. Results are returned as ProjectFieldInfo
' records. A second module adds month-boundary date helpers and an empty closeproject routine.
Imports System.Reflection
Imports System.Runtime.InteropServices
#If Not OLDVS Then
Imports Microsoft.Office.Interop
#End If

Partial Public Module MPCWizFns

    ''' <summary>
    ''' Fixed lookup from a field constant to a type string, used to replace the type derived from
    ''' the enum name. Unlisted constants return an empty string, which GetProjectTaskFields reads
    ''' as "no override" through its Len test.
    ''' </summary>
    Public Function FieldTypeOverrideByConstant(constant As Integer) As String
        Select Case constant
            Case 188743691
                FieldTypeOverrideByConstant = "Cost"
            Case 188743692
                FieldTypeOverrideByConstant = "Cost"
            Case 188743693
                FieldTypeOverrideByConstant = "Cost"
            Case 188743763
                FieldTypeOverrideByConstant = "Cost"
            Case 188743800
                FieldTypeOverrideByConstant = "Cost"
            Case 188744121
                FieldTypeOverrideByConstant = "Cost"
            Case 188744221
                FieldTypeOverrideByConstant = "Cost"
            Case 188744217
                FieldTypeOverrideByConstant = "Number"
            Case 188744218
                FieldTypeOverrideByConstant = "Number"
            Case 188744222
                FieldTypeOverrideByConstant = "Number"
            Case 188743705
                FieldTypeOverrideByConstant = "Number"
            Case 188743713
                FieldTypeOverrideByConstant = "Number"
            Case 188743765
                FieldTypeOverrideByConstant = "Number"
            Case 188743700
                FieldTypeOverrideByConstant = "Duration"
            Case 188743701
                FieldTypeOverrideByConstant = "Duration"
            Case 188743702
                FieldTypeOverrideByConstant = "Duration"
            Case 188744118
                FieldTypeOverrideByConstant = "Duration"
            Case 188744119
                FieldTypeOverrideByConstant = "Duration"
            Case 188743699
                FieldTypeOverrideByConstant = "Flag"
            Case 188743704
                FieldTypeOverrideByConstant = "Flag"
            Case 188743751
                FieldTypeOverrideByConstant = "Flag"
            Case 188743762
                FieldTypeOverrideByConstant = "Flag"
            Case 188743772
                FieldTypeOverrideByConstant = "Flag"
            Case 188743778
                FieldTypeOverrideByConstant = "Flag"
            Case 188743789
                FieldTypeOverrideByConstant = "Flag"
            Case 188743790
                FieldTypeOverrideByConstant = "Flag"
            Case 188743791
                FieldTypeOverrideByConstant = "Flag"
            Case 188743809
                FieldTypeOverrideByConstant = "Flag"
            Case 188743812
                FieldTypeOverrideByConstant = "Flag"
            Case 188743905
                FieldTypeOverrideByConstant = "Flag"
            Case 188743912
                FieldTypeOverrideByConstant = "Flag"
            Case 188743926
                FieldTypeOverrideByConstant = "Flag"
            Case 188743930
                FieldTypeOverrideByConstant = "Flag"
            Case 188743931
                FieldTypeOverrideByConstant = "Flag"
            Case 188743932
                FieldTypeOverrideByConstant = "Flag"
            Case 188743933
                FieldTypeOverrideByConstant = "Flag"
            Case 188744076
                FieldTypeOverrideByConstant = "Flag"
            Case 188744079
                FieldTypeOverrideByConstant = "Flag"
            Case 188744845
                FieldTypeOverrideByConstant = "Flag"
            Case 188744959
                FieldTypeOverrideByConstant = "Flag"
            Case 188744961
                FieldTypeOverrideByConstant = "Flag"
            Case 188744962
                FieldTypeOverrideByConstant = "Flag"
            Case 188745012
                FieldTypeOverrideByConstant = "Flag"

            Case Else
                FieldTypeOverrideByConstant = ""
        End Select
    End Function

    '=====================================================================
    ' Gets the fields at task level instead of resource level.
    Public Function GetProjectTaskFields(projectobject As Object) As List(Of ProjectFieldInfo)
        ' Created outside the Try so the caller always gets a list. If an exception escapes the
        ' loop, the fields gathered up to that point are still returned.
        Dim fields As New List(Of ProjectFieldInfo)()

        ' The method's name is stored in FNname before any work begins.
        FNname = "GetProjectTaskFields"


        Try


            ' Enum.GetNames lists alias names that share one value, so each constant must be
            ' recorded to appear once. The first name met for a value decides the FieldType passed
            ' to FieldTypeFromName.
            Dim seenConstants As New HashSet(Of Integer)()

            Dim fieldEnumType As Type = GetType(Microsoft.Office.Interop.MSProject.PjField)
            Dim enumNames = System.Enum.GetNames(fieldEnumType)


            For Each enumName In enumNames

                ' The prefix match is case-sensitive, so only names spelled with the exact
                ' "pjTask" prefix are kept.
                If enumName.StartsWith("pjTask") Then

                    Dim constantValue As Integer
                    Try
                        constantValue = CInt([Enum].Parse(fieldEnumType, enumName))
                    Catch ex As Exception
                        ' Skip if enum name can't be parsed
                        Continue For
                    End Try

                    ' HashSet.Add returns False for a constant already recorded, which skips
                    ' aliases. The constant is recorded before the display-name lookup. If that
                    ' lookup fails, a later alias with the same value is not tried again.
                    If seenConstants.Add(constantValue) Then ' Only add unique constants

                        Dim Displayname As String = ""
                        Try
                            ' The call is late-bound on Object, so projectobject must expose
                            ' Application.FieldConstantToFieldName at run time. A throw drops only
                            ' this constant and the loop goes on.
                            Displayname = projectobject.Application.FieldConstantToFieldName(constantValue)
                        Catch ex As Exception
                            Continue For
                        End Try

                        ' The Then branch is empty, so a field is added only from the Else branch.
                        ' Blank names and names containing "unavailable" in any letter case are
                        ' left out.
                        If Len(Displayname) = 0 OrElse InStr(LCase(Displayname), "unavailable") > 0 Then
                        Else
                            Dim fieldInfo As New ProjectFieldInfo()
                            fieldInfo.Constant = constantValue
                            fieldInfo.Name = Displayname
                            fieldInfo.FieldType = FieldTypeFromName(enumName)

                            ' Override the type  for specific constants
                            '  that are not all flag type,.
                            Dim overrideType As String = FieldTypeOverrideByConstant(constantValue)
                            If Len(overrideType) > 0 Then
                                fieldInfo.FieldType = overrideType
                            End If
                            fields.Add(fieldInfo)
                        End If
                    End If

                End If
            Next

        Catch ex As Exception
            Logerrormessage("E1", "GetProjectTaskFields")
        End Try
        Return fields
    End Function

End Module

''' <summary>
''' Plain record for one task field: its numeric constant, the display name Project returned, and a
''' type string.
''' </summary>
Public Class ProjectFieldInfo
    Public Constant As Integer
    Public Name As String
    Public FieldType As String
End Class

Public Module MPCWizFns2

    Public Function DhFirstDayInMonth(ByVal dtmDate As Date) As Date            '2.0.0.0

        'PURPOSE: To return the first date in the month of the provided date
        'INPUT: The date in the current month
        'RETURNS: The first day in the month

        Try

            ' Uses day 1 of the given date's year and month. If DateSerial throws, the Catch
            ' returns the input date unchanged.
            DhFirstDayInMonth = DateSerial(Year(dtmDate), Month(dtmDate), 1)

        Catch ex As Exception

            DhFirstDayInMonth = dtmDate

        End Try

    End Function
    Public Function DhLastDayInMonth(ByVal dtmDate As Date) As Date             '2.0.0.0

        'PURPOSE: To return the last date in the month of the provided date
        'INPUT: The date in the current month
        'RETURNS: The last day in the month

        Try

            ' Day 0 of the following month rolls back to the last day of the current one. For a
            ' February date in a leap year, DateSerial(y, 3, 0) gives the 29th. For December,
            ' month 13 rolls into January of the next year, so day 0 lands on the 31st of
            ' December.
            DhLastDayInMonth = DateSerial(Year(dtmDate), Month(dtmDate) + 1, 0)

        Catch ex As Exception

            ' Falls back to the input date itself rather than a month boundary.
            DhLastDayInMonth = dtmDate

        End Try

    End Function

    ''' <summary>
    ''' Returns at once and changes no state, so calling it has no effect.
    ''' </summary>
    Public Sub closeproject()

        Return

    End Sub


End Module

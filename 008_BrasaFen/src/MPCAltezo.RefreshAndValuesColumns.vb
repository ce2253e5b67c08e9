' Sets up columns on a milestones object that is late-bound as Object, for a Microsoft Project
' project, and refreshes its display. The three column setups are for numbers, dates and status.
' Each setup first calls Setuphiddencolumn and then assigns column properties by string name
' through setcolumnproperty.
Imports Microsoft.Office.Interop

Partial Public Module MPCAltezo

    Public Sub Refreshmilestones(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)

        ' ObjMilestones is typed Object, so Refresh and the other members are resolved only at run
        ' time, and a misspelled member fails only when it executes.
        ObjMilestones.Refresh()

    End Sub
    Public Sub Refreshsingletask(ByRef tasknum As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)

        ' Unlike Refreshmilestones, this refreshes only the task whose number is passed.
        ObjMilestones.refreshtask(tasknum)

    End Sub
    Public Sub Setupvaluescolumnfornumbers(ByVal ColumnNumber As Integer, ByVal ColumnField As String, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim Heading1 As String
        ' Hiding runs first, so the values-column properties below are applied to a column already
        ' at width 1 and marked hidden.
        Call Setuphiddencolumn(ColumnNumber, ObjProject, ObjMilestones)
        With ObjMilestones
            .setcolumnproperty(ColumnNumber, "SmartColumn", "values")
            .setcolumnproperty(ColumnNumber, "ColumnTag", ColumnField)
            ' A 0 turns the percent sign off, so plain numbers are shown.
            .setcolumnproperty(ColumnNumber, "Addpercentsign", 0)

            ' The field name is passed as both arguments to build the heading's first line.
            Heading1 = GetFullUpperCaseText(ColumnField, ColumnField)
            .setcolumnproperty(ColumnNumber, "ColumnHeadingLine1", Heading1)
            .setcolumnproperty(ColumnNumber, "ColumnHeadingLine2", "")
        End With
    End Sub

    Public Sub Setupvaluescolumnfordate(ByVal ColumnNumber As Integer, ByVal ColumnField As String, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim Heading1 As String
        With ObjMilestones
            Call Setuphiddencolumn(ColumnNumber, ObjProject, ObjMilestones)
            .setcolumnproperty(ColumnNumber, "SmartColumn", "values")
            .setcolumnproperty(ColumnNumber, "ColumnTag", ColumnField)
            Heading1 = GetFullUpperCaseText(ColumnField, ColumnField)
            ' Flags on this object take integers 1 or 0, while "hidden" in Setuphiddencolumn takes
            ' the string "yes".
            .setcolumnproperty(ColumnNumber, "DisplayJulianAsDate", 1)
            .setcolumnproperty(ColumnNumber, "ColumnHeadingLine1", Heading1)
            .setcolumnproperty(ColumnNumber, "ColumnHeadingLine2", "")
            .setcolumnproperty(ColumnNumber, "JustShowKeyedValueInSummaryLines", 1)
        End With
    End Sub

    Public Sub Setupvaluescolumnforstatus(ByVal ColumnNumber As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim Heading1 As String
        With ObjMilestones
            Call Setuphiddencolumn(ColumnNumber, ObjProject, ObjMilestones)
            ' Status uses "none" instead of "values", and its tag and heading are fixed instead of
            ' coming from a field.
            .setcolumnproperty(ColumnNumber, "SmartColumn", "none")
            .setcolumnproperty(ColumnNumber, "ColumnTag", "status")
            Heading1 = "Status"
            .setcolumnproperty(ColumnNumber, "ColumnHeadingLine1", Heading1)
            .setcolumnproperty(ColumnNumber, "ColumnHeadingLine2", "")
        End With
    End Sub

    Public Sub Setuphiddencolumn(ByVal ColumnNumber As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)

        With ObjMilestones
            '  70 attempts to set column width resulting in error but works anyway, set to 1 and it still works
            .setcolumnwidth(ColumnNumber, 1)
            .setcolumnproperty(ColumnNumber, "hidden", "yes")

        End With

    End Sub

End Module

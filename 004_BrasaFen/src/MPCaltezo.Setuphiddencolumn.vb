Public Module MPCaltezo
    Public Sub Setuphiddencolumn(ByVal ColumnNumber As Integer)
        Dim DataRange As Object
        ' Declared as Object, so these calls are late-bound and checked only at run time.
        DataRange = objmilestones
        DataRange.setcolumnwidth(ColumnNumber, 1)
        DataRange.setcolumnproperty(ColumnNumber, "hidden", "yes")
        DataRange = Nothing
    End Sub
End Module

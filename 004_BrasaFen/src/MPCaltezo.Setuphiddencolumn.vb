''' <summary>
''' Narrows the given column of objmilestones to width 1 and sets its "hidden" property to "yes".
''' </summary>
Public Module MPCaltezo
    Public Sub Setuphiddencolumn(ByVal ColumnNumber As Integer)
        objmilestones.setcolumnwidth(ColumnNumber, 1)
        objmilestones.setcolumnproperty(ColumnNumber, "hidden", "yes")
    End Sub
End Module

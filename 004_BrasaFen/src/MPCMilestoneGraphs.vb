''' <summary>
''' Holds module-private fields for a tag string, start and finish tags, and start and finish hours
''' and minutes.
''' </summary>
Public Module MPCMilestoneGraphs
    Dim tagstring As String
    Dim tagstringfinish As String
    Dim tagstringstart As String
    Dim finishhour As Integer
    Dim finishminute As Integer
    Dim starthour As Integer
    Dim startminute As Integer
End Module

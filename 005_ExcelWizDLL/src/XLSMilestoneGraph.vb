Option Strict Off
Option Explicit On

''' <summary>
''' Module members are implicitly Shared, so FinishDates needs no instance.
''' </summary>
Module XLSMilestoneGraph
    Public Sub FinishDates()

    End Sub

End Module

Public Class frmStartupform
    ''' <summary>
    ''' Hidden launcher that clears the schedule-type flag before calling olimportsetup.
    ''' </summary>
    Public Sub Startupform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Visible = False
        frmScheduleType.bfrmScheduleTypeLoaded = False
        Hide()
        olimportsetup()
    End Sub
End Class

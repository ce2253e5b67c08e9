' Routes milestone-chart actions to one shared MilesProjMain object: refreshing a single project,
' refreshing several projects, and finishing a schedule. Before delegating, each path saves a
' "caller" registry value of "milestones", except the XML branch of HandleFinishx. The refresh
' paths then display the results, and any exception shows a critical message box and calls
' CleanupAndEnd.
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports BrasaFen.BrasaFen

Public Module common2
    ''' <summary>
    ''' Created once for the module and shared by all three handlers, so any state MilesProjMain
    ''' keeps carries over between calls.
    ''' </summary>
    Public mpmain As New BrasaFen.BrasaFen.MilesProjMain

    Public Sub HandlerefreshMain(ByVal xobjprojectapp As MSProject.Application, ByVal xobjproject As MSProject.Project, ByVal xobjmilestones As Object)
        Try

            Call Saveregistrysetting("caller", "milestones")
            mpmain.RefreshSingle(xobjprojectapp, xobjproject, xobjmilestones)

            ' These parameters are ByVal, so clearing them drops only the local references, not
            ' the caller's.
            xobjproject = Nothing
            xobjmilestones = Nothing

            Call Getregistrysetting("refreshreportstring", "refresh complete")
            Call Displayrefreshresultsx()
            FormRefreshReport.Show()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Call CleanupAndEnd()

        End Try
    End Sub
    Public Sub HandlerefreshMultiFromCyvoVex(ByVal xobjprojectapp As MSProject.Application, ByVal xobjmilestones As Object)

        Call Saveregistrysetting("caller", "milestones")

        Try
            Call Saveregistrysetting("caller", "milestones")
            mpmain.RefreshmultiFromCyvovex(xobjprojectapp, xobjmilestones)
            Call Getregistrysetting("refreshreportstring", "refresh complete")
            Call Displayrefreshresultsx()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Call CleanupAndEnd()

        End Try

    End Sub

    Public Sub HandleFinishx(ByVal xobjproject As Microsoft.Office.Interop.MSProject.Project, ByVal xobjmilestones As Object)

        xobjmilestones.MaximizeWindow()
        ' XML input builds the chart through MPCMainA and ends early, skipping the registry write
        ' and Makeschedule2.
        If BrasaFen.MPCMain.bIsFileXML Then
            MPCMainA.MakeMPchart()
            Call CleanupAndEnd()
            Return
        End If


        Call Saveregistrysetting("caller", "milestones")
        mpmain.Makeschedule2(xobjproject, xobjmilestones)
        xobjproject = Nothing
        xobjmilestones = Nothing
        Call CleanupAndEnd()

    End Sub
End Module

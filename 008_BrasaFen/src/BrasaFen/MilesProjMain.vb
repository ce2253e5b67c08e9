' Builds and refreshes schedules in Microsoft Project for a late-bound milestones object. It also
' keeps a cache of images by name that can be painted onto any control that exposes
' CreateGraphics. Each refresh entry point stores the Project application in MPCMain, reads
' settings and shows the shared status form. It then sets the milestones object's "streamedundo"
' property to 0, runs the refresh, and calls RestoreUndo in a Finally block. The schedule builders
' instead publish the project and milestones object through MPCMain's common fields before calling
' MakeMPchartMain.
Imports System.Collections.Generic
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.Office.Interop
Namespace BrasaFen
Public Class MilesProjMain
    ''' <summary>
    ''' Images are cached by name: Loadimage fills the cache, Removeimage drops entries and
    ''' DrawImage reads from it, so a name must be loaded before it can be drawn.
    ''' </summary>
    Public Images As New Dictionary(Of String, Drawing.Image)()
    Public Sub ShowMessage1(ByVal message1 As String)
        MsgBox(message1)
    End Sub

    Public Sub Loadimage(name As String, path As String)
        ' An existing name is kept, so loading a second file under the same name has no effect
        ' until Removeimage is called.
        If Images.ContainsKey(name) Then Return
        ' A missing or unreadable file is ignored and leaves no entry, which DrawImage then treats
        ' as nothing to draw.
        Try
            Dim image As Image = Drawing.Image.FromFile(path)
            Images.Add(name, image)
        Catch
        End Try
    End Sub

    Public Sub Removeimage(name As String)
        If Images.ContainsKey(name) Then Images.Remove(name)
    End Sub

    Public Sub RefreshSingle(ByVal ProjectApplication As Microsoft.Office.Interop.MSProject.Application, objproject As Project, milestonesobject As Object)

        MPCMain.MicrosoftProjectObject = ProjectApplication
        GetCustomEnterpriseFieldsFromRegistry()
        ' A failure to show the status form is only logged as E1, and the refresh still goes on.
        Try
            formstatusformx.Show()
        Catch ex As Exception
            Logerrormessage("E1", "RefreshSingle")
        End Try

        Try
            getrefreshoptions()
            ClearAllAutomationIntegers(milestonesobject)
            milestonesobject.destroymodelessmessage()
            ' The streamedundo property is set to 0 before the refresh, and the Finally block
            ' restores undo on every exit from this Try.
            milestonesobject.setmiscproperty("streamedundo", 0)

            RefreshFromOneorMoreProjectSchedules(objproject, milestonesobject)
        Catch ex As Exception
            ' On error, the project and milestones object go to CleanupAndEnd instead of the
            ' exception propagating.
            CleanupAndEnd(objproject, milestonesobject)
        Finally
            RestoreUndo(milestonesobject)
        End Try

    End Sub
    Public Sub RefreshmultiFromCyvovex(ByVal ProjectApplication As Microsoft.Office.Interop.MSProject.Application, milestonesobject As Object)

        GetCustomEnterpriseFieldsFromRegistry()
        MPCMain.MicrosoftProjectObject = ProjectApplication

        formstatusformx.Show()
        milestonesobject.setmiscproperty("streamedundo", 0)
        Try


            getrefreshoptions()

            milestonesobject.destroymodelessmessage()
            ClearAllAutomationIntegers(milestonesobject)


            ' Project's alert dialogs and schedule messages are turned off so the multi-project
            ' refresh runs without prompts.
            ProjectApplication.DisplayAlerts = False
            ProjectApplication.DisplayScheduleMessages = False

            ' Both multi refreshes pass the application just stored in MPCMain rather than a
            ' project object.
            Refreshfromrefreshlist(MPCMain.MicrosoftProjectObject, milestonesobject)
        Catch ex As Exception
            CleanupAndEnd2(milestonesobject)
        Finally
            RestoreUndo(milestonesobject)
        End Try

    End Sub
    Public Sub Refreshmulti(ByVal ProjectApplication As Microsoft.Office.Interop.MSProject.Application, objproject As Project, milestonesobject As Object)

        MPCMain.MicrosoftProjectObject = ProjectApplication


        GetCustomEnterpriseFieldsFromRegistry()

        formstatusformx.Show()

        Try
            getrefreshoptions()
            milestonesobject.destroymodelessmessage()
            milestonesobject.setmiscproperty("streamedundo", 0)
            ClearAllAutomationIntegers(milestonesobject)

            Refreshfromrefreshlist(MPCMain.MicrosoftProjectObject, milestonesobject)
        Catch ex As Exception
            CleanupAndEnd2(milestonesobject)
        Finally
            RestoreUndo(milestonesobject)
        End Try

    End Sub
    Public Sub Makeschedule(ByVal objproject As Project, milestonesobject As Object)
        ' Records the project's full path as the last used file before building.
        milestonesobject.setlastusedmppfile(objproject.FullName)
        MPCMain.CommonMilesObject = milestonesobject
        MPCMain.CommonProjectObject = objproject
        ' ShowSelected defaults to 0 when the registry value is absent.
        ShowSelected = Getregistrysettinginteger("ShowSelected", 0)
        GetCustomEnterpriseFieldsFromRegistry()

        ' Schedule tags are read unless the "whichmain" setting equals "coded", ignoring case, so
        ' with the default "builtin" they are read.
        If LCase(Getregistrysetting("whichmain", "builtin")) <> "coded" Then GetScheduleTags(milestonesobject)
        Getsetregistrysettings(2)
        milestonesobject.setmiscproperty("streamedundo", 0)

        ' There is no Catch here, so a failure in MakeMPchartMain still runs RestoreUndo and then
        ' propagates to the caller.
        Try
            MakeMPchartMain(objproject, milestonesobject)
        Finally
            RestoreUndo(milestonesobject)
        End Try
        ' Errors from keepscheduleopen are discarded.
        Try
            milestonesobject.keepscheduleopen()
        Catch ex As Exception
        End Try
        ' These are ByVal parameters, so clearing them releases only this method's references, not
        ' the caller's.
        objproject = Nothing
        milestonesobject = Nothing
    End Sub

    Public Sub Makeschedule2(ByVal objproject As Project, milestonesobject As Object)

        MPCMain.CommonMilesObject = milestonesobject
        MPCMain.CommonProjectObject = objproject
        ShowSelected = Getregistrysettinginteger("ShowSelected", 0)
        GetCustomEnterpriseFieldsFromRegistry()
        GetRegistrySettings()
        ' Unlike Makeschedule, this variant loads settings through GetRegistrySettings and does
        ' not record the last used file. It also restores the Project window before building.
        objproject.Application.AppRestore()

        milestonesobject.setmiscproperty("streamedundo", 0)

        Try
            MakeMPchartMain(objproject, milestonesobject)
        Finally
            RestoreUndo(milestonesobject)
        End Try

        Try
            milestonesobject.keepscheduleopen()
        Catch ex As Exception
        End Try
        objproject = Nothing
        milestonesobject = Nothing
    End Sub


    Public Sub DrawImage(ByVal surface As Object, ByVal Name As String, ByVal Position As System.Drawing.Point, Optional ByVal size As System.Drawing.Point = Nothing)
        Try
            'if the image has been added draw
            If Images.ContainsKey(Name) Then
                ' The surface is late bound, so any object whose CreateGraphics returns a Graphics
                ' works, and the Using block disposes that Graphics after drawing.
                Using g As System.Drawing.Graphics = surface.creategraphics
                'if the size is not nothing use an override to set the size of the image
                If size.IsEmpty Then
                    ' An omitted size defaults to (0,0), which is empty, so the image draws at its
                    ' natural size.
                    g.DrawImage(Images(Name), Position)
                Else
                    ' Otherwise size holds width and height: Position (10,5) with size (40,20)
                    ' scales the image into a 40 by 20 box at 10,5.
                    g.DrawImage(Images(Name), New System.Drawing.Rectangle(Position.X, Position.Y, size.X, size.Y))
                End If
                End Using

            End If
        Catch ex As Exception
            'blank exceptions
        End Try
    End Sub

End Class
End Namespace

' Provides entry points that refresh from Microsoft Project schedules and build milestone charts,
' calling late-bound methods on the passed milestones object. The refresh and chart methods first
' set shared fields, such as the Project application or the current project and milestones object,
' and load enterprise field settings. They then wrap the main work between
' setmiscproperty("streamedundo", 0) and setmiscproperty("streamedundo", 1). DrawImage paints
' entries from the Images dictionary onto any object exposing creategraphics.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.Office.Interop.MSProject.PjSummary
Imports Microsoft.Office.Interop.MSProject.PjAssignmentUnits

Imports System

Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32
Imports stdole
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices.Marshal

Namespace BrasaFen
	Public Class MiilesProjMain
        ''' <summary>
        ''' DrawImage looks images up by exact key, and the default String comparer is
        ''' case-sensitive.
        ''' </summary>
        Public Images As New Dictionary(Of String, Image)


        Public Sub RefreshSingle(ByVal ProjectApplication As MSProject.Application, ByVal objproject As MSProject.Project, ByVal milestonesobject As Object)

            MicrosoftProjectObject = ProjectApplication

            GetCustomEnterpriseFieldsFromRegistry()
            ' If showing the existing status form throws, a new instance is created and shown, so
            ' the refresh still has a status window.
            Try
                formstatusformx.Show()
            Catch
                formstatusformx = New FormStatusform
                formstatusformx.Show()
            End Try
            ' On any exception, CleanupAndEnd runs instead of the closing setmiscproperty call.
            Try
                getrefreshoptions()
                ClearAllAutomationIntegers(milestonesobject)
                milestonesobject.destroymodelessmessage()
                milestonesobject.setmiscproperty("streamedundo", 0)
                RefreshFromOneorMoreProjectSchedules(objproject, milestonesobject)
                milestonesobject.setmiscproperty("streamedundo", 1)
            Catch
                CleanupAndEnd(milestonesobject, objproject)
            End Try
        End Sub


        ''' <summary>
        ''' Unlike RefreshSingle, Project alerts and schedule messages are switched off before the
        ''' refresh list is processed.
        ''' </summary>
        Public Sub RefreshmultiFromCyvovex(ByVal ProjectApplication As MSProject.Application, ByVal milestonesobject As Object)
            GetCustomEnterpriseFieldsFromRegistry()
            MicrosoftProjectObject = ProjectApplication
            formstatusformx.Show()
            milestonesobject.setmiscproperty("streamedundo", 0)
            Try
                getrefreshoptions()
                milestonesobject.destroymodelessmessage()
                ClearAllAutomationIntegers(milestonesobject)
                ' Turning off these Project prompts keeps dialogs from stopping the list refresh
                ' partway.
                ProjectApplication.DisplayAlerts = False
                ProjectApplication.DisplayScheduleMessages = False
                Refreshfromrefreshlist(MicrosoftProjectObject, milestonesobject)
                milestonesobject.setmiscproperty("streamedundo", 1)
            Catch
                CleanupAndEnd2(milestonesobject)
            End Try
        End Sub

        ''' <summary>
        ''' This follows the same refresh-list path as RefreshmultiFromCyvovex but leaves Project's
        ''' alert settings unchanged.
        ''' </summary>
        Public Sub Refreshmulti(ByVal ProjectApplication As MSProject.Application, ByVal objproject As MSProject.Project, ByVal milestonesobject As Object)
            MicrosoftProjectObject = ProjectApplication
            GetCustomEnterpriseFieldsFromRegistry()
            formstatusformx.Show()
            Try
                getrefreshoptions()
                milestonesobject.destroymodelessmessage()
                milestonesobject.setmiscproperty("streamedundo", 0)
                ClearAllAutomationIntegers(milestonesobject)
                Refreshfromrefreshlist(MicrosoftProjectObject, milestonesobject)
                milestonesobject.setmiscproperty("streamedundo", 1)
            Catch
                CleanupAndEnd2(milestonesobject)
            End Try
        End Sub


        Public Sub Makeschedule(ByVal objproject As MSProject.Project, ByVal milestonesobject As Object)

            Dim strcurrentfilename As String
            strcurrentfilename = objproject.FullName
            ' The project's full path is recorded on the milestones object before the chart is
            ' built.
            milestonesobject.setlastusedmppfile(strcurrentfilename)
            ' These shared fields are set before MakeMPchartMain runs, so code outside the call's
            ' parameters can reach the same objects.
            CommonMilesObject = milestonesobject
            CommonProjectObject = objproject
            ShowSelected = Getregistrysettinginteger("ShowSelected", 0)
            GetCustomEnterpriseFieldsFromRegistry()

            GetScheduleTags(milestonesobject)
            Getsetregistrysettings(2)
            milestonesobject.setmiscproperty("streamedundo", 0)
            MakeMPchartMain(objproject, milestonesobject)
            milestonesobject.setmiscproperty("streamedundo", 1)
            ' Any failure from keepscheduleopen is ignored, so the chart is kept even if that call
            ' throws.
            Try
                milestonesobject.keepscheduleopen()
            Catch
            End Try

            ' The parameters are ByVal, so setting them to Nothing clears only the local
            ' references and leaves the caller's unchanged.
            objproject = Nothing
            milestonesobject = Nothing


        End Sub
        ''' <summary>
        ''' This variant skips recording the file path, schedule tags and the registry settings
        ''' pass, and restores the Project window first.
        ''' </summary>
        Public Sub Makeschedule2(ByVal objproject As MSProject.Project, ByVal milestonesobject As Object)

            CommonMilesObject = milestonesobject
            CommonProjectObject = objproject


            ShowSelected = Getregistrysettinginteger("ShowSelected", 0)
            GetCustomEnterpriseFieldsFromRegistry()


            objproject.Application.AppRestore()
            milestonesobject.setmiscproperty("streamedundo", 0)


            MakeMPchartMain(objproject, milestonesobject)
            milestonesobject.setmiscproperty("streamedundo", 1)
            Try
                milestonesobject.keepscheduleopen()
            Catch
            End Try

            objproject = Nothing
            milestonesobject = Nothing
        End Sub

        ''' <summary>
        ''' An omitted size defaults to Point(0,0), which counts as empty, so the image is drawn at
        ''' natural size. Size (100,0) is not empty and gives a 100-wide, zero-high rectangle.
        ''' </summary>
        Public Sub DrawImage(ByVal surface As Object, ByVal Name As String, ByVal Position As Point, Optional ByVal size As Point = Nothing)
            Try
                If Images.ContainsKey(Name) Then
                    ' The Using block disposes the Graphics object after each draw, and any error,
                    ' including an unknown surface, is swallowed.
                    Using x As Graphics = surface.creategraphics
                    If size.IsEmpty Then
                        x.DrawImage(Images.Item(Name), Position)
                    Else
                        x.DrawImage(Images.Item(Name), New Rectangle(Position.X, Position.Y, size.X, size.Y))

                    End If
                    End Using
                End If
            Catch
            End Try
        End Sub

    End Class
End Namespace

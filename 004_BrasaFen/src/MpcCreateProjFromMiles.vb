' Exports milestone data into new Microsoft Project schedules through COM interop. Makeschedules
' shows a topmost status form and starts Project. It then either loops over the master schedule
' list, creating one project per entry, or builds a single project from the current milestones
' object, with CreateProjectScheduleFrommilestones filling each one. Afterwards it restores the
' status form, brings Project forward and releases its references. It quits Project only when no
' project is active, and ends the process when OwnsTheProcess is true. Module-level fields carry
' state between calls: the saved TopMost flag and the per-row text cache filled by LoadTextfields.
Imports System.Runtime.InteropServices


Imports Microsoft.Office.Core
Imports BrasaFen.MPCWizMain
Imports BrasaFen.CommonFunctions
Imports BrasaFen.MPCWizFns
Imports System.Threading
Imports BrasaFen.MilesACTIVESubs
Imports Microsoft.Office.Interop
Imports System.Math

Partial Public Module MPCCreateProjFromMiles
    ''' <summary>
    ''' Win32 window calls used only by BringProjectToFront to restore and focus the Project window.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    End Function
    Dim Baselinesymbols As Integer
    Dim numtasks As Integer
    Dim numberofrealentries As Integer
    Dim objproject1 As Object
    Dim objproject2 As Object
    Dim namecolumn As Integer
    Dim totalcolumns As Integer
    Dim TaskNotes As String
    Dim projtasks As Microsoft.Office.Interop.MSProject.Tasks

    Dim columnname As String
    ''' <summary>
    ''' Holds indexes 0 to 30, but LoadTextfields writes only 1 to 20, so higher indexes keep
    ''' whatever they held before.
    ''' </summary>
    Dim textcolumns(30) As String
    Private SymbolIsAlreadyOnRow(600) As Boolean
    Private Collist(20) As Integer
    Private ExportField(20) As String
    Private ExportFieldId(20) As Long
    Private UsedExportFields As New HashSet(Of String)
    Private ExportWriteFailed(20) As Boolean
    Dim colheadlen As Integer
    Dim startdate As String
    Dim enddate As String
    Dim Worksunday As Integer
    Dim Worksaturday As Integer
    Private MarkerDateId(10) As Long
    Private MarkerTextId(10) As Long

    Dim columnheading2 As String
    Dim columnheading1 As String
    Dim ColumnHeading As String
    Dim datayesno As String
    Dim outlineoffset As Integer
    Dim numberofprojecttasks As Integer
    Dim curlevel As Integer
    Dim PercentComplete As Double
    Dim taskstartdate As String
    Dim taskfinishdate As String
    Dim taskbaselinestartdate As String
    Dim taskbaselinefinishdate As String
    ''' <summary>
    ''' Holds the status form's TopMost value from before ShowExportStatus forces it on, so
    ''' HideExportStatus can put it back.
    ''' </summary>
    Dim mStatusWasTopMost As Boolean
    Dim mMarkerTemplateUsed As Boolean

    Sub Makeschedules()
        FNname = "makeschedules"

        ' Starting with one empty element keeps UBound(gg) and gg(0) valid if fetching the master
        ' list throws, which sends control to the single-schedule branch.
        Dim gg() As String = {""}
        Dim listofmilestonesschedules As String = ""
        Dim Numschedules As Integer = 0

        Dim ii As Integer
        Dim X As String

        Dim ObjectProject As String

        ' A failure showing the status form is logged and reported, but the export still goes on.
        Try
            ObjectProject = Getregistrysetting("milestonesfilename", "")
            Logthis2("Creating Project Schedule from Milestones, file name: " & ObjectProject, objmilestones)
            ShowExportStatus(ObjectProject)
        Catch ex As Exception
            Dodebugmessage("1", "makeschedules", objmilestones)
            DoHavingTroubleExporting(1)
        End Try

        Try
            ' If Project cannot be created, the catch below only logs, and later steps fail inside
            ' their own Try blocks.
            MicrosoftProjectObject = CreateProjectAppResilient()
            Waitloop(waitlooplength)
            Dodebugmessage("2", "makeschedules", objmilestones)
            objproject = MicrosoftProjectObject.ActiveProject
            Dodebugmessage("3", "makeschedules", objmilestones)
            ' objproject1 is kept at module level and assigned on every call, so it always refers
            ' to the application just created.
            objproject1 = MicrosoftProjectObject.Application


            listofmilestonesschedules = Objmilestones1.getmasterschedulelist
            gg = Split(listofmilestonesschedules, "||||")
            Dodebugmessage("4", "makeschedules", objmilestones)

        Catch ex As Exception
            Dodebugmessage("5", "makeschedules", objmilestones)

        End Try
        Try


            ' UBound is the last index, and the loop stops one short of it. For example,
            ' "a||||b||||" splits into three elements with UBound 2, so only a and b are
            ' processed. All three conditions are evaluated, and a list of 10 characters or fewer
            ' falls back to the single schedule.
            Numschedules = UBound(gg)
            If IGenerateallschedules = 1 And Numschedules > 0 And Len(listofmilestonesschedules) > 10 Then
                'Use the Master Schedule List to generate the list of schedules

                Logthis2("Using Master Schedule List", objmilestones)
                For ii = 0 To Numschedules - 1
                    Objmilestonesnew = Getmilestonesobjectfile2(gg(ii))
                    ' Each entry gets its own new project in the same Project application, and the
                    ' project's Comments records the master-list entry it came from.
                    objproject2 = NewProjectForExport(objproject1.application)
                    objproject2.application.appmaximize()
                    ' Set before any tasks are added, so every task created afterwards takes this
                    ' default task type.
                    objproject2.DefaultTaskType = 0
                    objproject2.Comments = gg(ii)
                    BringProjectToFront(objproject2)
                    Logthis2("Creating Microsoft Project Schedule: " & objproject2.name, objmilestones)
                    MilesSetStatusMessage("Creating Project schedule " & objproject2.name, "", gg(ii), objmilestones)

                    CreateProjectScheduleFrommilestones(objproject2, Objmilestonesnew)
                    X = "Created " & objproject2.name
                    Refreshstatusform(X, objmilestones)
                Next

            Else
                'Create a schedule from the current milestones database
                X = "Creating Microsoft Project Schedule: "
                objproject2 = NewProjectForExport(MicrosoftProjectObject.Application)
                ' ii is never assigned on this path, so it is 0 and Comments gets the first list
                ' entry, or the empty string when the list fetch failed.
                objproject2.comments = gg(ii)
                objproject2.application.appmaximize()
                objproject2.DefaultTaskType = 0
                BringProjectToFront(objproject2)
                X = X & objproject2.name
                Logthis2(X, objmilestones)
                X = "Creating Project schedule " & objproject2.name
                Refreshstatusform(X, objmilestones)

                CreateProjectScheduleFrommilestones(objproject2, Objmilestones1)
                X = "Created " & objproject2.name & ": " & numberofprojecttasks & " tasks"
                Refreshstatusform(X, objmilestones)
            End If
        Catch ex As Exception
            Dodebugmessage("6", "makeschedules", objmilestones)

        End Try
        ' Runs whatever happened above, so the status form is never left forced on top.
        HideExportStatus()

        Try
            Objmilestones1.destroymodelessmessage()
            ' Throws if no project was created, which skips the rest of the cleanup and goes
            ' straight to the exit in the catch.
            objproject2.application.appmaximize()
            BringProjectToFront(objproject2)
            objproject2 = Nothing
            objproject = Nothing
            objprojectnew = Nothing
            objprojectx = Nothing
            projectserverobject = Nothing
            ' Project is quit, with a save prompt, only when no project is active; otherwise it
            ' stays open for the user. The auto-connect restore runs whenever an application
            ' object exists.
            If MicrosoftProjectObject IsNot Nothing Then
                If MicrosoftProjectObject.ActiveProject Is Nothing Then
                    MicrosoftProjectObject.Quit(Microsoft.Office.Interop.MSProject.PjSaveType.pjPromptSave)
                End If
                RestoreProjectAutoConnectAfterExit()
            End If
            MicrosoftProjectObject = Nothing


            MicrosoftProjectObject = Nothing
            ' Also repeated in the catch, so a process this code owns ends even when cleanup
            ' throws.
            If OwnsTheProcess() Then Environment.Exit(0)


        Catch ex As Exception
            Dodebugmessage("7`", "makeschedules", objmilestones)
            If OwnsTheProcess() Then Environment.Exit(0)

        End Try

    End Sub

    Private Sub ShowExportStatus(milestonesfile As String)
        Try
            With formstatusformx
                Try
                    ' Any failure preparing the form is ignored so that it is still shown.
                    .PrepareForBuild()
                Catch ex As Exception
                End Try
                mStatusWasTopMost = .TopMost
                .TopMost = True
                .Show()
            End With
            MilesSetStatusMessage("Creating a Microsoft Project schedule", "", milestonesfile, objmilestones)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HideExportStatus()
        Try
            With formstatusformx
                .TopMost = mStatusWasTopMost
                .Hide()
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' First makes the application visible and activates the project through COM. It then restores
    ''' and focuses the first WINPROJ process that has a main window, which may not be the instance
    ''' just created when several are running. Every failure is swallowed.
    ''' </summary>
    Private Sub BringProjectToFront(proj As Object)
        Try
            proj.Application.Visible = True
            Try
                proj.Activate()
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try

        Try
            Dim procs = Process.GetProcessesByName("WINPROJ")
            For Each p In procs
                If p.MainWindowHandle <> IntPtr.Zero Then
                    ShowWindow(p.MainWindowHandle, 9)        'SW_RESTORE
                    SetForegroundWindow(p.MainWindowHandle)
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Sub Setuptable(ByRef objproject2 As Microsoft.Office.Interop.MSProject.Project, ByRef fieldname As String, ByRef ColumnHeading As String, ByRef width As Integer)
        FNname = "setuptable"


        Try
            ' Widths outside 0 to 50 become 20; for example, 60 turns into 20. Because width is
            ' ByRef, the caller's variable changes too.
            If width < 0 Or width > 50 Then width = 20
            ' Edits the existing task table, with Create False and overwrite True, adding
            ' fieldname as a column with the given heading and width.
            objproject2.Application.TableEdit("GARTEDORMilestonesEntry1", True, False, True,,, fieldname, ColumnHeading, width,,,,,,,)
        Catch unu As System.Exception
            Dodebugmessage("1", "setuptable", objmilestones)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False for the name column and for columns whose SmartColumn or columntag marks a
    ''' schedule field listed below. Both properties are lowercased first, so matching ignores case.
    ''' For example, a column with an empty SmartColumn and the tag "Owner" returns True.
    ''' </summary>
    Function ShouldIexportthiscolumn(ByVal namecolumn As Integer, colnum As Integer) As Boolean


        If namecolumn = colnum Then
            ShouldIexportthiscolumn = False
            Return ShouldIexportthiscolumn
        End If
        Dim mil As String
        Dim milcolumn As String
        mil = LCase(Objmilestones1.getcolumnproperty(colnum, "SmartColumn"))
        milcolumn = LCase(Objmilestones1.getcolumnproperty(colnum, "columntag"))
        Select Case mil
            Case "startdate"
                ShouldIexportthiscolumn = False
            Case "enddate"
                ShouldIexportthiscolumn = False
            Case "duration"
                ShouldIexportthiscolumn = False
            Case "percentcomplete"
                ShouldIexportthiscolumn = False
            Case "tasknumber"
                ShouldIexportthiscolumn = False
            Case "outlinelevel"
                ShouldIexportthiscolumn = False

            Case "usedduration"
                ShouldIexportthiscolumn = False
            Case "remainingduration"
                ShouldIexportthiscolumn = False

            Case "timeaheadbehind"
                ShouldIexportthiscolumn = False
            Case "baselinestart"
                ShouldIexportthiscolumn = False
            Case "baselineend"
                ShouldIexportthiscolumn = False
            Case "baselineduration"
                ShouldIexportthiscolumn = False
            Case Else
                ShouldIexportthiscolumn = True
        End Select

        ' This second check can only change True to False, so a matching columntag excludes a
        ' column even when its SmartColumn was accepted.
        Select Case milcolumn
            Case "percentcomplete"
                ShouldIexportthiscolumn = False
            Case "outlinelevel"
                ShouldIexportthiscolumn = False
            Case "duration"
                ShouldIexportthiscolumn = False
        End Select

        Return ShouldIexportthiscolumn

    End Function

    Sub LoadTextfields(ByVal Milestonestask As Integer)
        Dim columnnumm As Integer
        ' Only indexes 1 to 20 are filled. A column that throws is logged and left empty, and
        ' does not stop the remaining columns.
        For columnnumm = 1 To 20
            Try
                ' Each call overwrites the previous row's values, so callers must read textcolumns
                ' for one task before loading the next.
                textcolumns(columnnumm) = Objmilestones1.getcelltext(Milestonestask, columnnumm)

                ' Applies Cleanupstring to each cell before caching it, so callers get the
                ' processed text rather than the raw cell value.
                textcolumns(columnnumm) = Cleanupstring(textcolumns(columnnumm))
            Catch ex As Exception
                textcolumns(columnnumm) = ""
                Logthis("CreateProjectSchedulefromMilestones: skipping columns", "CreateProjectSchedulefromMilestones", objmilestones)
            End Try
        Next columnnumm
    End Sub

End Module

' Shutdown, cancel and temp-file cleanup for the module, plus string tests that classify the
' interface route type and template names. CleanupAndEnd is the common exit path:
' Checkforescapekey and CleanupwithCancelMessage both lead into it after a cancel. It uses the
' module-level project and milestone objects before clearing them. The route-type helpers trim and
' lowercase their input first, so callers may pass any case, padding or Nothing.
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports msxml2


Imports System.Management
Imports microsoft.win32
Imports System.Xml.XPath
Imports Microsoft.VisualBasic.Strings
Imports BrasaFen

Partial Public Module MPCFormsFns

    ''' <summary>
    ''' Hands off to MPCWizMain.CleanupAndEnd first, while objproject and objmilestones are still
    ''' set, and only then clears them. Each later stage has its own Try, so a failure is logged and
    ''' the next stage still runs.
    ''' </summary>
    Public Sub CleanupAndEnd()

        FNname = "Cleanup"
        ' Read before any object is released; the "milestones" branch below depends on it.
        Dim sProgram As String = Getregistrysetting("caller", "milestones")

        ClearFileConverterKeys()


        MPCWizMain.CleanupAndEnd(objproject, objmilestones)
        Try
            objmilestones = Nothing
            objmilestonestemp = Nothing
        Catch ex As Exception
            Call Logerrormessage("E4", "Cleanup")
        End Try

        Try
            ' Only the build routes hide the whole wizard form set; other interface types skip
            ' straight to releasing the objects.
            If ProjectInterfaceType = "build" Or ProjectInterfaceType = "buildfromproject" Then
                HideOpenForm("FormWizardAddText")
                HideOpenForm("FormWizardChartTypes")
                HideOpenForm("FormMainWindow")
                HideOpenForm("FormWizardChooseColumns")
                HideOpenForm("FormWizardChooseSymbology")
                HideOpenForm("FormWizardDataGraph2")
                HideOpenForm("FormWizardDatagraph1")
                HideOpenForm("FormWizardLayout")
                HideOpenForm("FormWizardColorTheme")
                HideOpenForm("FormWizardSwimLane")
                HideOpenForm("FormWizardStoplights")

            End If
        Catch ex As Exception
            Logerrormessage("E5", "Cleanup")
        End Try

        Try
            objprojectx = Nothing
            projectserverobject = Nothing
            CCMilestonesObject = Nothing
            objprojectnew = Nothing
            resources = Nothing
            tasks = Nothing
            TS = Nothing
            MicrosoftProjectObject = Nothing
            objproject = Nothing
            objProjectLinking = Nothing
            objPowerPointApplication = Nothing
            objMilestonesP = Nothing
            ' These references were already cleared just above, so this branch changes no state.
            If sProgram = "milestones" Then
                objproject = Nothing
                objprojectnew = Nothing
                resources = Nothing
                tasks = Nothing
                TS = Nothing
                MicrosoftProjectObject = Nothing
                objproject = Nothing
                objProjectLinking = Nothing
                objPowerPointApplication = Nothing
                objMilestonesP = Nothing

            End If
        Catch ex As Exception
            Logerrormessage("E6", "Cleanup")
        End Try

        ' When running as the CyvoVex process, the whole process ends here. Environment.Exit does
        ' not return, so the forms below are hidden only when the code is hosted by another
        ' process.
        If OwnsTheProcess() Then
            System.Environment.Exit(0)
            Exit Sub
        End If
        Try
            HideOpenForm("FormMainWindow")
            HideOpenForm("FormWizardChartTypes")
        Catch ex As Exception
            Logerrormessage("E7", "Cleanup")
        End Try


    End Sub

    ''' <summary>
    ''' Case-insensitive and tolerant of padding, so " BuildP6XML " gives True. Nothing becomes an
    ''' empty string through the &amp; "" and returns False.
    ''' </summary>
    Public Function IsP6RouteType(ByVal itype As String) As Boolean
        Select Case LCase(Trim(itype & ""))
            Case "buildp6xml", "refreshp6xml"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsXmlRouteType(ByVal itype As String) As Boolean
        Select Case LCase(Trim(itype & ""))
            Case "buildxml", "refreshxml"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' True for any of the four XML routes, whether P6 or plain XML.
    ''' </summary>
    Public Function IsAnyXmlRouteType(ByVal itype As String) As Boolean
        Return IsP6RouteType(itype) OrElse IsXmlRouteType(itype)
    End Function

    ''' <summary>
    ''' A failure reading the setting gives a key that matches no case in IsP6InterfaceType.
    ''' </summary>
    Public Function XmlSchemaKey() As String
        Try
            Return LCase(Trim(Getregistrysetting("XmlSchema", "") & ""))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The XmlSchema registry value wins when it is set: "pmxml" forces True and "mspdi" forces
    ''' False, whatever the route. With any other value the route decides, so "refreshp6xml" gives
    ''' True and "buildxml" gives False.
    ''' </summary>
    Public Function IsP6InterfaceType(ByVal itype As String) As Boolean
        Select Case XmlSchemaKey()
            Case "pmxml"
                Return True
            Case "mspdi"
                Return False
            Case Else
                Return IsP6RouteType(itype)
        End Select
    End Function

    ''' <summary>
    ''' Compares only the current process name, ignoring case. Any error reading it counts as
    ''' hosted, so CleanupAndEnd will not end the process.
    ''' </summary>
    Public Function OwnsTheProcess() As Boolean
        Try
            Return String.Equals(System.Diagnostics.Process.GetCurrentProcess().ProcessName, "CyvoVex", StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub KillTempFiles()
        FNname = "KillTempFiles"
        Dim sFile As String
        Dim sTempName As String
        Dim i As Integer

        ' The temp file name is never created here. It only locates the temp folder that the
        ' wildcard deletes work in.
        sTempName = MakeTempFileName("txt")
        sFile = ""
        Try
            Dim fi As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(sTempName)
            Dim sFolder As String = fi.DirectoryName
            sFile = sFolder & "\*.emf"
            Kill(sFile)
            sFile = sFolder & "\*bit*.bmp"
            Kill(sFile)
            ' Returns as soon as both wildcard deletes succeed. The per-name deletes below run
            ' only when one of them throws.
            Exit Sub
        Catch ex As Exception
            Logerrormessage("E2", "KillTempFiles " & sFile)
        End Try

        If sTempName <> Nothing Then
            ' The first file that cannot be deleted ends this loop, and the rest of the symbol
            ' names are left.
            For i = 1 To 62
                Try
                    My.Computer.FileSystem.GetFileInfo(SymbolBitmapNames(i)).Delete()
                Catch ex As Exception
                    Exit For
                End Try
            Next
            For i = 1 To 32
                Try
                    My.Computer.FileSystem.GetFileInfo(ConnectorBitmapNames(i)).Delete()
                Catch ex As Exception
                    ' A failure here also skips every combo bitmap and goes straight to the final
                    ' wildcard delete.
                    GoTo DeleteTmpBitmaps
                End Try
            Next
            For i = 1 To 32
                Try
                    My.Computer.FileSystem.GetFileInfo(ComboBitmapNames(i)).Delete()
                Catch ex As Exception
                    Exit For
                End Try
            Next
        End If
DeleteTmpBitmaps:
        Try
            Dim fi As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(sTempName)
            Dim sFolder As String = fi.DirectoryName
            sFile = sFolder & "\bit*.tmp.bmp"
            ' Errors are ignored, since this is the last step and nothing depends on its result.
            Kill(sFile)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Checkforescapekey()
        FNname = "checkforescapekey"
        ' bcanceltasks is only ever set to True here, never reset. Once it is set, every later
        ' call runs the cancel cleanup, which ends in CleanupAndEnd.
        If MPCWizMain.Checkforescapekey(objproject, objmilestones) Then
            bcanceltasks = True
        End If
        If bcanceltasks Then
            CleanupwithCancelMessage()
        End If
    End Sub

    Public Sub CleanupwithCancelMessage()
        Dim sMessage As String
        Dim objM As Object
        Try
            FNname = "CleanupwithCancelMessage"
            sMessage = "Process Canceled. "
            MPCWizMain.Deleteblanklinesatendofschedule(objmilestones)
            objM = objmilestones
            ' Restores the saved anti-aliasing value, using 0 when the stored text cannot be
            ' parsed, before the cancel message is shown.
            iAntiAliasSetting = BrasaFen.MPCWizFns.SmartStringToInt(Getregistrysetting("iAntiAliasSetting", "0"), 0)
            objM.setmiscproperty("UseAntiAliasing", iAntiAliasSetting)
            ' The modeless progress message is destroyed before the modal box, so the box is not
            ' shown alongside it.
            objM.destroymodelessmessage()
            MPCWizMain.MinimizeProjectWindow(objproject)
            objM.displaymessagebox(sMessage)
            objM = Nothing
        Catch ex As Exception
            Logerrormessage("E1", "CleanupwithCancelMessage")
        End Try
        ' Outside the Try, so shutdown runs even when a step above fails.
        CleanupAndEnd()
    End Sub

    ''' <summary>
    ''' Passes the extension through to MPCWizMain; KillTempFiles relies on the result's folder to
    ''' find temp files.
    ''' </summary>
    Public Function MakeTempFileName(ByRef Extension As String) As String
        Return MPCWizMain.MakeTempFileName(Extension)
    End Function

    Public Function IsCodedTemplateName(ByVal name As String) As Boolean
        ' Matches the fixed set of coded template names after trimming and lowercasing. Nothing or
        ' any other name returns False.
        Select Case LCase(Trim(name & ""))
            Case "codedganttchart", "codedganttbars", "codedfinishdates", "codedfinishdates2", "dynamicrollup", "birdsonthewire", _
              "codedpresentationtimeline", "codedsymbolsandbars2", "codedsymbols", "codedsymbolsandbars", "codedsymbolswithslips", _
              "codedoutlined", "codedstatusfinishdates", "codedstatuscoloredbarchart"
                Return True
            Case Else
                Return False
        End Select
    End Function

End Module

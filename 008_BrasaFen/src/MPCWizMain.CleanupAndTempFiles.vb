' Tears down a run of the milestone-chart automation: on cancel or at the end, it trims empty rows
' from the end of the schedule, restores the chart object's anti-aliasing from the registry,
' removes the modeless message, drops the PowerPoint reference and deletes temporary files.
' Cleanupwithcancelmessage shows the cancel message and then hands off to CleanupAndEnd2.
' CleanupAndEnd2 wraps each step in its own Try, so one failing step does not skip the rest. The
' temp folder is found from a name built by MakeTempFileName. Checkforescapekey throttles how
' often the chart object is polled for Escape.
Imports Microsoft.Office.Interop

Partial Module MPCWizMain


    ''' <summary>
    ''' UI errors are caught and logged before CleanupAndEnd2 runs, so the full cleanup happens even
    ''' if the message box fails.
    ''' </summary>
    Public Sub Cleanupwithcancelmessage(ByVal ObjMilestones)

        FNname = "Cleanupwithcancelmessage"
        Try

            Dim i As Integer
            Dim rowcount As Integer
            Dim colcount As Integer

            Dim sMessage As String
            FNname = "CleanupwithCancelMessage"

            sMessage = "Process Canceled. "

            ' CleanupAndEnd2 trims again later; that pass stops at once because the last row is no
            ' longer blank.
            Deleteblanklinesatendofschedule(ObjMilestones)
            With ObjMilestones
                ' The registry value is parsed to an integer, with 0 as the fallback, so a missing
                ' or unreadable setting restores anti-aliasing as 0.
                iAntiAliasSetting = SmartStringToInt(Getregistrysetting("iAntiAliasSetting", "0"), 0)
                .setmiscproperty("UseAntiAliasing", iAntiAliasSetting) 'set to reruired settting
                .destroymodelessmessage()
                MinimizeProjectWindow(Nothing)
                .displaymessagebox(sMessage)

            End With

        Catch ex As Exception
            Logerrormessage("E1", "CleanupwithCancelMessage")
        End Try
        objPowerPointApplication = Nothing
        CleanupAndEnd2(ObjMilestones)

    End Sub


    ''' <summary>
    ''' RestoreUndo runs before any Nothing check. Every later step that touches the chart object is
    ''' guarded, and each is isolated so a failure, such as a locked file, does not skip
    ''' keepscheduleopen.
    ''' </summary>
    Public Sub CleanupAndEnd2(ByVal ObjMilestones)

        FNname = "Cleanup"

        RestoreUndo(ObjMilestones)
        Try
            formstatusformx.Hide()


        Catch ex As Exception
        End Try
        If Not ObjMilestones Is Nothing Then
            Deleteblanklinesatendofschedule(ObjMilestones)
        End If

        objPowerPointApplication = Nothing          ' Release the Powerpoint application object (inside module).

        Try
            KillTempFiles()
        Catch ex As Exception
            Logerrormessage("E8", "Cleanup")
        End Try
        Try
            If Not ObjMilestones Is Nothing Then
                iAntiAliasSetting = SmartStringToInt(Getregistrysetting("iAntiAliasSetting", "0"), 0)
                ObjMilestones.setmiscproperty("UseAntiAliasing", iAntiAliasSetting) 'set to reruired settting
            End If
        Catch ex As Exception
            Logerrormessage("E1", "Cleanup")
        End Try
        Try
            If Not ObjMilestones Is Nothing Then
                ObjMilestones.destroymodelessmessage()
            End If

        Catch ex As Exception
            Logerrormessage("E2", "Cleanup")
        End Try
        Try
            If Not ObjMilestones Is Nothing Then
                BringMilestonesForward(ObjMilestones)
                Try
                    ' A refresh failure is swallowed so keepscheduleopen still runs.
                    ObjMilestones.refresh() ''12810
                Catch
                End Try
                ObjMilestones.keepscheduleopen()
            End If
        Catch ex As Exception
            Logerrormessage("E3", "Cleanup")
        End Try
        Try
            ' This clears only the ByVal parameter; the caller's reference is unchanged.
            ObjMilestones = Nothing
        Catch ex As Exception
            Logerrormessage("E4", "Cleanup")
        End Try

    End Sub

    ''' <summary>
    ''' Only delete a temp XML copy (in the user's Temp folder). Never deletes source project XML.
    ''' </summary>
    Private Sub KillTempXmlCopy(ByVal path As String)

        Try
            ' A Nothing path becomes empty and fails the length check. Otherwise the file must end
            ' in .xml in any case, exist, and sit directly in the system temp folder. Example:
            ' GetTempPath "C:\Tmp\" trims to "C:\Tmp", which matches the folder of
            ' "C:\TMP\plan.XML" ignoring case, so that file is deleted, while "C:\Plans\plan.xml"
            ' is left alone.
            path = Trim(If(path, ""))
            If Len(path) < 5 OrElse Not LCase(path).EndsWith(".xml") Then Return
            If Not System.IO.File.Exists(path) Then Return
            Dim dir As String = System.IO.Path.GetDirectoryName(path).TrimEnd("\"c)
            Dim temp As String = System.IO.Path.GetTempPath().TrimEnd("\"c)
            If Not String.Equals(dir, temp, StringComparison.OrdinalIgnoreCase) Then Return
            System.IO.File.Delete(path)
        Catch
        End Try

    End Sub

    ''' <summary>Best-effort delete of files matching a path pattern (System.IO does not support * ? in paths).</summary>
    Private Sub KillQuiet(ByVal pattern As String)

        Try
            ' "C:\Tmp\*bit*.bmp" splits into folder "C:\Tmp" and spec "*bit*.bmp", which
            ' Directory.GetFiles expands. Each delete has its own Try so a locked file does not
            ' stop the others; a missing folder is swallowed by the outer Try.
            Dim dir As String = System.IO.Path.GetDirectoryName(pattern)
            Dim spec As String = System.IO.Path.GetFileName(pattern)
            If Len(dir) < 1 OrElse Len(spec) < 1 Then Return
            For Each p As String In System.IO.Directory.GetFiles(dir, spec)
                Try
                    System.IO.File.Delete(p)
                Catch
                End Try
            Next
        Catch
        End Try

    End Sub

    Public Sub KillTempFiles()

        FNname = "KillTempFiles"
        Dim prefix, sfileName As String ''12810
        Dim idex As Integer
        Dim myExtension As String = "txt"

        ' The generated name only locates the temp folder; no file is created here.
        sfileName = MakeTempFileName(myExtension)
        prefix = ""
        Try
            With My.Computer.FileSystem.GetFileInfo(sfileName) ''12810
                Dim tempfolder, tempfilename As String
                tempfolder = .DirectoryName
                tempfilename = .Name

                'Delete METAFILE
                prefix = tempfolder + "\*.emf" ''12810
                ' This removes every .emf file in the temp folder, whatever produced it.
                KillQuiet(prefix)


                '''''''delete temporary bitmap files''''''
                prefix = tempfolder & "\" & "*bit*" & ".bmp" ''12810
                KillQuiet(prefix)

                ' Remove leftover MPC XML copies.
                KillTempXmlCopy(Getregistrysetting("XMLFilename", ""))
                KillTempXmlCopy(Getregistrysetting("FileConverterOut", ""))

            End With
        Catch ex As Exception
            Logerrormessage("E2", "KillTempFiles " & prefix)
            GoTo KillTempFilesXit
        End Try
        ' A successful Try returns here; the labelled blocks below run only after the jump from
        ' the Catch.
        Exit Sub

KillTempFilesXit:

        ''Remove font ID bitmap files''
        If sfileName <> Nothing Then
            ' A failed symbol delete ends that loop; a failed connector delete jumps past the
            ' combo loop; a failed combo delete ends the combo loop.
            For idex = 1 To 62
                Try
                    My.Computer.FileSystem.GetFileInfo(SymbolBitmapNames(idex)).Delete()
                Catch
                    Exit For
                End Try

            Next idex

            For idex = 1 To 32
                Try
                    My.Computer.FileSystem.GetFileInfo(ConnectorBitmapNames(idex)).Delete()
                Catch
                    GoTo KillTempFilesTmp
                End Try

            Next idex

            For idex = 1 To 32
                Try
                    My.Computer.FileSystem.GetFileInfo(ComboBitmapNames(idex)).Delete()
                Catch
                    Exit For

                End Try
            Next idex

        End If

KillTempFilesTmp:
        Try
            With My.Computer.FileSystem.GetFileInfo(sfileName)
                Dim tempfolder, tempfilename As String
                tempfolder = .DirectoryName
                tempfilename = .Name
                ' This matches names starting with "bit" and ending ".tmp.bmp".
                prefix = tempfolder & "\" & "bit*" & ".tmp.bmp" ''12810
                KillQuiet(prefix)
            End With
        Catch ex As Exception
            Logerrormessage("E2", "KillTempFiles")
        End Try
        Exit Sub


    End Sub

    ''' <summary>
    ''' A set bcanceltasks wins at once. If the last answer was False, polls are spaced at least 200
    ''' ms apart. Example: calls at 0, 50 and 250 ms poll, skip (50 &lt; 200), then poll. After a
    ''' True answer, every call polls again.
    ''' </summary>
    Public Function Checkforescapekey(ByVal objproject As MSProject.Project, ByVal ObjMilestones As Object) As Boolean
        FNname = "checkforescapekey"
        Checkforescapekey = False
        If bcanceltasks Then Return True
        If Not mEscapeLastAnswer AndAlso mEscapePollClock.IsRunning AndAlso mEscapePollClock.ElapsedMilliseconds < 200 Then Return False

        mEscapePollClock.Restart()
        Try
            ' DoEvents lets queued UI handlers run, and they may set bcanceltasks, so it is
            ' checked again below.
            System.Windows.Forms.Application.DoEvents()
        Catch
        End Try

        If bcanceltasks Then
            Checkforescapekey = True
            Return True
        End If

        canceled = ObjMilestones.CheckForEscapeKey()
        ' The chart object answers with text, compared as "true" in any case.
        Checkforescapekey = If(LCase(canceled) = "true", True, False)
        mEscapeLastAnswer = Checkforescapekey

    End Function

    ''' <summary>
    ''' This polls on every call with no throttle. When Escape is seen, the whole cancel cleanup
    ''' runs before True is returned.
    ''' </summary>
    Public Function Checkforescapekeyppt(ByVal ObjMilestones) As Boolean
        FNname = "checkforescapekey"
        Checkforescapekeyppt = False
        Logthis("1", "checkforescapekeyppt", ObjMilestones)
        canceled = ObjMilestones.CheckForEscapeKey()
        Checkforescapekeyppt = If(LCase(canceled) = "true", True, False)
        If Checkforescapekeyppt Then
            Cleanupwithcancelmessage(ObjMilestones)
        End If

    End Function

    ''' <summary>
    ''' Columns 1 to 20 are scanned; Nothing or whitespace counts as blank. If reading a cell
    ''' throws, the row is treated as having text so it is not deleted.
    ''' </summary>
    Private Function RowHasCellText(ByVal ObjMilestones As Object, ByVal row As Integer) As Boolean

        Try
            Dim col As Integer = 1
            Do
                Dim s As String = ObjMilestones.getcelltext(row, col)
                If Len(Trim(If(s, ""))) > 0 Then Return True
                col += 1
            Loop While col <= 20
        Catch
            Return True
        End Try
        Return False

    End Function

    Public Sub Deleteblanklinesatendofschedule(ByVal ObjMilestones)

        FNname = "deleteblanklinesatendofschedule"
        Dim lastrow As Integer

        If Not ObjMilestones Is Nothing Then
            Logthis("1", "deleteblanklinesatendofschedule", ObjMilestones)
            Try
                For lastrow = SmartStringToInt(ObjMilestones.getnumberoflines, 10) To 1 Step -1
                    SmartStringToInt(ObjMilestones.getnumberoflines, 10)
                    If CInt(CStr(ObjMilestones.getnumberofsymbolsinline(lastrow))) > 0 OrElse RowHasCellText(ObjMilestones, lastrow) Then
                        Exit For
                    End If
                    ObjMilestones.deletetaskline(lastrow)
                Next lastrow
            Catch
            End Try
        End If

    End Sub

    ''' <summary>
    ''' It builds the TEMP folder, a backslash, eight random digits and the extension, such as
    ''' "C:\Tmp\40718295.txt". It returns an empty string if an exception is thrown.
    ''' </summary>
    Public Function MakeTempFileName(ByRef Extension As String) As String

        MakeTempFileName = ""
        Dim returnstring, tempname As String
        Dim ii As Integer
        Try

            FNname = "maketempfilename"

            FreeFile()

TryAgain:   Err.Clear()
            returnstring = Environ("TEMP") & "\"

            For ii = 1 To 8
                ' CShort rounds Rnd()*10 to 0–10, Str adds a leading space that LTrim removes, and
                ' Mid keeps one character, so 10 contributes "1".
                returnstring = returnstring & Mid(LTrim(Str(CShort(Rnd() * 10%))), 1, 1)
            Next ii

            tempname = Trim(returnstring) & "." & Extension
            Err.Clear()
            If Err.Number > 0 Then GoTo TryAgain

            MakeTempFileName = tempname & "A"
            MakeTempFileName = "A" & tempname
            MakeTempFileName = tempname
        Catch ex As Exception
            Logerrormessage("E1", "maketempfilename")
        End Try

    End Function


End Module

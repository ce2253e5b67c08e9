Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Threading

Module MPCPowerPoint

    Public objPowerPointApplication As Microsoft.Office.Interop.PowerPoint.Application

    ' COM "server busy / call rejected" codes that mean PowerPoint is
    ' unavailable right now - retry shortly.
    Private Const RPC_E_CALL_REJECTED As Integer = &H80010001
    Private Const RPC_E_SERVERCALL_RETRYLATER As Integer = &H8001010A
    Private Const MaxComRetries As Integer = 8

    Private Const SlideMargin As Single = 36 ' points, ~0.5 inch

    ' the milestones object, remembered so PowerPoint COM calls can show
    ' their status messages
    Private mLogObj As Object = Nothing


    Public Sub Copymilestopower(ByVal objmilestonesP As Object)
        'add an image of the schedule to a powerpoint file

        '   - copies the schedule area of each page as a picture placed on a
        '     blank slide, fitted to the slide
        '   - the options form decides whether the slides go into the open
        '     presentation or into a new one

        Dim maspowerpointOptions As PowerPointCopyOptions = Nothing
        Dim strTemp As String
        Dim strName As String

        If bcanceltasks Then GoTo copymilestopowerfinished

        ' mLogObj is set at each entry point so that PptCall and GetPowerPointApplication, which
        ' get no object, log through the current one.
        mLogObj = objmilestonesP
        FNname = "copymilestopower"

        If Not bProjectToPowerPoint Then
            'running from Milestones, need to get the file name.

            Try

                'get file name
                strName = "milestonesfilename"
                strTemp = "xxx"
                MilestonesFileName = Getregistrysetting(strName, strTemp)
                ' "xxx" is the default passed in, so a match means the setting was absent.
                If MilestonesFileName = "xxx" Then
                    DoStandardMessageBox("Problem reading the Milestones file name from the registry for the PowerPoint copy.")
                    GoTo copymilestopowerfinished
                End If

                MilesSetStatusMessage("Creating PowerPoint from: ", "", MilestonesFileName, objmilestonesP)

            Catch ex As Exception
                strTemp = "E1 " & ex.Message
                logerrormessage(strTemp, FNname)
            End Try
        End If

        Try

            logthis("Beginning copy to PowerPoint from Milestones file: " & MilestonesFileName, FNname, objmilestonesP)

            ' ask the user for the settings first
            maspowerpointOptions = PowerPointCopyOptions.FromRegistry()
            If Not AskCopyOptions() Then
                Try
                    objmilestonesP.setstatusmessage("Copy to PowerPoint canceled")
                Catch ex As Exception

                End Try

                GoTo copymilestopowerfinished
            End If

            ' read back the options as the user left them
            maspowerpointOptions = PowerPointCopyOptions.FromRegistry()

        Catch ex As Exception

            strTemp = "E2 " & ex.Message
            logerrormessage(strTemp, FNname)
            GoTo copymilestopowerfinished
        End Try


        Try

            ' errors setting the shading option are ignored
            Try
                objmilestonesP.setmiscproperty("IncludeShadingOnPrintsMetafiles", 1)
            Catch ex As Exception

            End Try

            ' the real work: put the schedule images onto the slides
            Formatslides(maspowerpointOptions, objmilestonesP)
        Catch ex As Exception
            strTemp = "E3 " & ex.Message
            logerrormessage(strTemp, FNname)

        End Try

        If bcanceltasks Then GoTo copymilestopowerfinished

        Try
            objmilestonesP.setstatusmessage("Copy to PowerPoint Complete")
        Catch ex As Exception

        End Try

copymilestopowerfinished:

        CleanupAndEnd2(objmilestonesP)

        'if this was invoked from powerpoint itself then take down milestones object
        'if it was for microsoft project then leave milestones open

        If invokedfrom = "powerpoint" Then
            Try
                ' The Milestones object is closed without saving only when invoked from
                ' PowerPoint.
                If Not objmilestonesP Is Nothing Then
                    objmilestonesP.Close("nosaveexit")
                End If
            Catch ex As Exception

            End Try
        End If

        ' This runs on every path, including the early exits, and resets the "PowerPoint" setting
        ' to "no".
        strName = "PowerPoint"
        strTemp = "no"
        Saveregistrysetting(strName, strTemp)


    End Sub

    ' Show the options form as a modal dialog, giving it a small invisible
    ' window as its owner so it can't be lost behind the Milestones window.
    ' Returns True if the user clicked OK.
    Private Function AskCopyOptions() As Boolean
        ' An invisible, topmost 1 x 1 form is used as the owner so the modal dialog stays above
        ' other windows.
        Dim owner As New Form()
        Try
            owner.TopMost = True
            owner.ShowInTaskbar = False
            owner.FormBorderStyle = FormBorderStyle.None
            owner.Opacity = 0
            owner.StartPosition = FormStartPosition.CenterScreen
            owner.Size = New Size(1, 1)
            owner.Show()
            Using optionsform As New FormPowerPointOptions
                Return optionsform.ShowDialog(owner) = DialogResult.OK
            End Using
        Finally
            ' This runs even after the Return inside Using, so the owner form is always closed.
            Try
                owner.Close()
                owner.Dispose()
            Catch ex2 As Exception

            End Try
        End Try
    End Function

    Public Sub Formatslides(opts As PowerPointCopyOptions, objmilestonesP As Object)
        ' the loop over pages: for each Milestones page deliver an image of
        ' its schedule area onto its own slide, following the options which
        ' presentation to insert into, how to fit and the images to paste.

        Dim mippt As Microsoft.Office.Interop.PowerPoint.Presentation = Nothing
        Dim objpptSlide As Microsoft.Office.Interop.PowerPoint.Slide = Nothing
        Dim objpptRange As Microsoft.Office.Interop.PowerPoint.Shape = Nothing

        Dim i As Integer
        Dim numpages As Integer

        ' the slide after which the new slides go
        Dim insertafterslide As Integer = 0

        ' the number of the slide being added
        Dim iNewslide As Integer = 0
        ' where the first new slide will be
        Dim firstNewSlide As Integer = 0
        ' how many slides were actually added (less than planned if we stop early)
        Dim addedcount As Integer = 0

        Dim mlastoktextforphaseI As String = "start"
        Dim scheduleName As String = ScheduleDisplayName()

        Dim picpath As String
        Dim strtemp As String

        ' if no options were given, read them from the registry
        If opts Is Nothing Then opts = PowerPointCopyOptions.FromRegistry()

        mLogObj = objmilestonesP
        FNname = "formatslides"

        Try
            formstatusformx.Show()
        Catch ex As Exception

        End Try

        If Not bcanceltasks Then
            objPowerPointApplication = GetPowerPointApplication()
            If objPowerPointApplication Is Nothing Then
                logthis("could not get a PowerPoint Application object", FNname, objmilestonesP)
                SayToUser(objmilestonesP, "PowerPoint could not be started. Check that PowerPoint is installed, and that it is not waiting on a dialog box.")
            Else

                ' work out where the new slides go: after the current slide of
                ' the open presentation if InsertInCurrent and one is open, else
                ' into a brand-new presentation
                mippt = TargetPresentation(opts.InsertInCurrent, insertafterslide, objmilestonesP)

                If Not mippt Is Nothing Then

                    ' where the first new slide will land
                    firstNewSlide = insertafterslide + 1

                    logthis("target presentation: " & SafeName(mippt) & ", inserting after slide " & insertafterslide & ", fill=" & opts.FillSlide & " png=" & opts.UsePng & " notes=" & opts.AddNotes & " section=" & opts.AddSection, FNname, objmilestonesP)

                    ' the number of pages to copy (they always copy from page 1)
                    Try
                        numpages = SmartStringToInt(objmilestonesP.getnumberofpages, 1)
                    Catch ex As Exception
                        numpages = 0
                    End Try
                    ' This branch is also reached when reading the page count throws, since
                    ' numpages is then 0.
                    If numpages < 1 Then
                        SayToUser(objmilestonesP, "The schedule has no pages to copy.")
                    Else
                        ' At most 700 pages are copied; any later pages are skipped without a
                        ' message.
                        If numpages > 700 Then numpages = 700

                        Try
                            For i = 1 To numpages

                                mlastoktextforphaseI = "page " & i & " of " & numpages

                                ' Esc is polled once per page, so a cancel takes effect before the
                                ' next page is written.
                                If Checkforescapekeyppt(objmilestonesP) Then bcanceltasks = True

                                If bcanceltasks Then GoTo leavepptloop

                                MilesSetStatusMessage("Copying page: " & i & " of " & numpages, "", "", objmilestonesP)

                                ' write just this page's schedule area as an image
                                picpath = PageAsPicture(objmilestonesP, i, opts.UsePng)
                                If Len(picpath) < 1 Then
                                    logthis("no picture written for " & mlastoktextforphaseI, FNname, objmilestonesP)
                                    SayToUser(objmilestonesP, "Milestones could not write page " & i & " as a picture, so the copy stopped there.")
                                    GoTo leavepptloop
                                End If

                                ' Page i always lands at insertafterslide + i, so the pages stay
                                ' in order right after the insertion point. For example, inserting
                                ' after slide 3, pages 1 to 3 become slides 4, 5 and 6.
                                iNewslide = insertafterslide + i

                                objpptSlide = Nothing
                                Try
                                PptCall(Sub() objpptSlide = mippt.Slides.Add(iNewslide, Microsoft.Office.Interop.PowerPoint.PpSlideLayout.ppLayoutBlank), "add slide " & iNewslide)
                                ' This is counted as soon as the slide exists, so a slide left
                                ' without a picture by a failed paste is still included in the
                                ' section below.
                                addedcount += 1

                                ' add the page image and put it so the whole page is visible
                                objpptRange = Nothing
                                ' The picture is not linked but saved with the document, so it is
                                ' embedded and the temporary file can be deleted below. The 10,10
                                ' position is only provisional, since FitPictureToSlide re-centers
                                ' it.
                                PptCall(Sub() objpptRange = objpptSlide.Shapes.AddPicture(picpath, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoTrue, 10, 10), "add picture")
                                FitPictureToSlide(mippt, objpptRange, opts.FillSlide, objmilestonesP)

                                If opts.AddNotes Then AddSlideNotes(objpptSlide, scheduleName & " - page " & i & " of " & numpages)

                                Finally
                                Try
                                    ' The delete comes after AddPicture has read the file, or after
                                    ' adding the slide or picture failed, and a failed delete just
                                    ' leaves the temporary file behind.
                                    File.Delete(picpath)
                                Catch ex2 As Exception

                                End Try
                                End Try
                            Next

leavepptloop:

                        Catch ex As Exception
                            strtemp = "E1 at " & mlastoktextforphaseI & ": " & ex.Message
                            logerrormessage(strtemp, FNname)
                            SayToUser(objmilestonesP, "Trouble pasting into PowerPoint at " & mlastoktextforphaseI & "." & vbCrLf & ex.Message)
                        End Try

                        ' The section is added even after a cancel or an error, and covers only
                        ' the slides actually added.
                        If opts.AddSection AndAlso addedcount > 0 Then AddSectionForNewSlides(mippt, insertafterslide, addedcount, scheduleName)

                        ' go to the first added slide
                        If addedcount > 0 AndAlso Not bcanceltasks Then
                            ' After a cancel the slides already added stay, but the view is not
                            ' moved to them.
                            Try
                                PptCall(Sub() objPowerPointApplication.ActiveWindow.View.GotoSlide(firstNewSlide), "go to slide")
                            Catch ex3 As Exception

                            End Try
                        End If

                        ' show the maximized PowerPoint window with the new slides
                        Try
                            ' ActiveWindow throws when PowerPoint has no window, and such errors
                            ' are ignored here.
                            objPowerPointApplication.ActiveWindow.WindowState = Microsoft.Office.Interop.PowerPoint.PpWindowState.ppWindowMaximized
                        Catch ex3 As Exception

                        End Try
                        Try
                            objPowerPointApplication.Activate()
                        Catch ex3 As Exception

                        End Try

                    End If

                End If
            End If

        End If

        Try
            formstatusformx.Hide()
        Catch ex As Exception

        End Try

        Try
            objmilestonesP.maximizewindow
        Catch ex As Exception

        End Try


        CleanupAndEnd2(objmilestonesP)

    End Sub

    Public Sub StartPPT(objmilestonesP As Object)
        ' open a powerpoint file and go to a certain slide

        Dim strTemp As String
        Dim pptp As Microsoft.Office.Interop.PowerPoint.Presentation = Nothing

        Dim numslides As Integer

        Dim pptf As String
        Dim pptpage As Integer

        mLogObj = objmilestonesP
        FNname = "startPPT"

        If Not bcanceltasks Then


            ' "xxx" is the value returned when the setting is absent, and it is treated as no
            ' file.
            pptf = Getregistrysetting("pptfile", "xxx")
            pptpage = Getregistrysettinginteger("pptpage", "1")

            logthis("ppt file " & pptf & " slide " & pptpage, FNname, objmilestonesP)
            ' here it is time to deal with Powerpoint

            If pptf <> "xxx" AndAlso Len(Trim(pptf)) >= 1 Then

                If Not File.Exists(pptf) Then
                    SayToUser(objmilestonesP, "The PowerPoint file was not found:" & vbCrLf & pptf)
                Else
                    objPowerPointApplication = GetPowerPointApplication()
                    If objPowerPointApplication Is Nothing Then
                        SayToUser(objmilestonesP, "PowerPoint could not be started. Check that PowerPoint is installed, and that it is not waiting on a dialog box.")
                    Else
                        Try
                            ' check if the presentation is already open
                            For Each p As Microsoft.Office.Interop.PowerPoint.Presentation In objPowerPointApplication.Presentations
                                ' SafeFullName returns "" when the name can't be read, which never
                                ' equals the non-empty pptf. The comparison ignores case, so a
                                ' presentation that is already open is not opened a second time.
                                If String.Equals(SafeFullName(p), pptf, StringComparison.OrdinalIgnoreCase) Then
                                    pptp = p
                                    Exit For
                                End If
                            Next

                            ' if not already open, open it.
                            If pptp Is Nothing Then
                                ' The file is opened read-write and with a window, since
                                ' Windows(1) below needs one.
                                PptCall(Sub() pptp = objPowerPointApplication.Presentations.Open(pptf, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoTrue), "open presentation")
                            End If

                            ' make sure that the chosen slide number, is within the number of slides in this presentation
                            numslides = pptp.Slides.Count
                            If pptpage < 1 Then pptpage = 1
                            ' With no slides pptpage ends up at 0, which is why GotoSlide below is
                            ' guarded by numslides > 0.
                            If pptpage > numslides Then pptpage = numslides

                            ' make sure the powerpoint window is showing
                            Try
                                PptCall(Sub() pptp.Windows(1).Activate(), "activate window")
                            Catch ex3 As Exception

                            End Try

                            If numslides > 0 Then PptCall(Sub() objPowerPointApplication.ActiveWindow.View.GotoSlide(pptpage), "go to slide")
                            Try
                                objPowerPointApplication.Activate()
                            Catch ex3 As Exception

                            End Try


                        Catch ex As Exception

                            strTemp = "E2 " & ex.Message
                            logerrormessage(strTemp, FNname)
                            SayToUser(objmilestonesP, "Trouble opening the presentation in PowerPoint." & vbCrLf & ex.Message)
                        End Try
                    End If

                End If

            End If

        End If

    End Sub


    '
    ' Asking PowerPoint to do things through the COM object is not always
    ' reliable: the application can be busy (dialog open, opening, etc.)
    ' and the call is then rejected with an RPC_E_CALL_REJECTED error.
    ' Retry
    Private Sub PptCall(action As Action, what As String)
        Dim tries As Integer = 0
        Do
            Try
                action.Invoke()
                Exit Sub
            Catch ex As COMException When IsComBusy(ex) AndAlso tries < MaxComRetries
                tries += 1
                logthis("PowerPoint busy on " & what & ", retry " & tries, "PptCall", mLogObj)
                ' The wait grows with each retry: 300, 600 and so on up to 2400 ms, about 10.8
                ' seconds in all over the eight retries.
                Thread.Sleep(300 * tries)
            End Try
        Loop
    End Sub


    Private Function IsComBusy(ex As COMException) As Boolean
        ' The constants are hex literals that fit in 32 bits, so they are negative Integers,
        ' matching the signed HRESULT held in ErrorCode.
        Return ex.ErrorCode = RPC_E_CALL_REJECTED OrElse
               ex.ErrorCode = RPC_E_SERVERCALL_RETRYLATER
    End Function


    Private Function GetPowerPointApplication() As Microsoft.Office.Interop.PowerPoint.Application
        ' the running PowerPoint instance, or start one ourselves

        Dim pptApplication As Microsoft.Office.Interop.PowerPoint.Application = Nothing

        Try
            ' An already running PowerPoint is reused first, so the presentation the user has open
            ' is the one slides can be inserted into.
            pptApplication = GetActiveObject("PowerPoint.Application")
        Catch ex As Exception
            pptApplication = Nothing

        End Try

        ' if couldn't get an instance then we are ones to start powerpoint
        If pptApplication Is Nothing Then
            Dim i As Integer
            ' There are up to three CreateObject attempts, waiting 1, 2 and then 3 seconds after
            ' each failure, including the last. The result may still be Nothing, which both
            ' callers check.
            For i = 1 To 3
                Try
                    pptApplication = CreateObject("PowerPoint.Application")

                Catch ex As Exception
                    logthis("CreateObject PowerPoint failed (" & i & "): " & ex.Message, "GetPowerPointApplication", mLogObj)
                    pptApplication = Nothing
                    ' wait a little for powerpoint to come up before trying again
                    Thread.Sleep(1000 * i)
                    ' This jumps to the label just before Next to make the next attempt; Exit For
                    ' is reached only when CreateObject succeeded.
                    GoTo tryagain
                End Try

                ' started
                Exit For
tryagain:
            Next
        End If

        ' at this point we expect to have an Application
        If Not pptApplication Is Nothing Then
            Try
                ' A failure to make PowerPoint visible is ignored, and the application is still
                ' returned.
                PptCall(Sub() pptApplication.Visible = Microsoft.Office.Core.MsoTriState.msoTrue, "show PowerPoint")
            Catch ex As Exception

            End Try
        End If

        Return pptApplication

    End Function


    Private Function TargetPresentation(ByVal insertInCurrent As Boolean, ByRef insertAfter As Integer, ByVal objmilestonesP As Object) As Microsoft.Office.Interop.PowerPoint.Presentation
        ' The presentation the copy goes into, also returning the slide
        ' after which the new slides go (insertafterslide)
        Dim mppt As Microsoft.Office.Interop.PowerPoint.Presentation
        Dim strtemp As String

        ' This is 0 for a new presentation, so its first new slide is slide 1.
        insertAfter = 0

        If insertInCurrent Then
            Dim ap As Microsoft.Office.Interop.PowerPoint.Presentation = Nothing
            Try
                If objPowerPointApplication.Presentations.Count > 0 Then ap = objPowerPointApplication.ActivePresentation
            Catch ex As Exception
                ap = Nothing

            End Try

            If Not ap Is Nothing Then
                insertAfter = CurrentSlideIndex(ap)
                mppt = ap
                Return mppt
            Else
                ' a presentation open in Protected View can't have slides
                ' added, so tell the user to enable editing.

                Try
                    ' Returning Nothing here means nothing is added, and no new presentation is
                    ' created in place of the one the user meant.
                    If objPowerPointApplication.ProtectedViewWindows.Count > 0 Then
                        SayToUser(objmilestonesP, "The presentation in PowerPoint is open in Protected View, so nothing can be added to it. Click Enable Editing in PowerPoint and copy again.")
                        Return Nothing
                    End If
                Catch ex As Exception

                End Try
                logthis("no presentation open to insert into; creating a new one", FNname, objmilestonesP)
            End If
        End If

        ' so add a new presentation
        Dim newppt As Microsoft.Office.Interop.PowerPoint.Presentation = Nothing
        Try
            ' msoTrue opens the new presentation in a window, which ActiveWindow, GotoSlide and
            ' the maximize step in Formatslides rely on.
            PptCall(Sub() newppt = objPowerPointApplication.Presentations.Add(Microsoft.Office.Core.MsoTriState.msoTrue), "new presentation")
        Catch ex As Exception
            strtemp = "E-new " & ex.Message
            logerrormessage(strtemp, FNname)
            SayToUser(objmilestonesP, "PowerPoint could not create a new presentation." & vbCrLf & ex.Message)
            Return Nothing
        End Try
        mppt = newppt

        Return mppt

    End Function

    Private Function CurrentSlideIndex(pres As Microsoft.Office.Interop.PowerPoint.Presentation) As Integer
        ' 1-based index of the slide the user is looking at
        Try
            Dim r As Microsoft.Office.Interop.PowerPoint.SlideRange = objPowerPointApplication.ActiveWindow.Selection.SlideRange
            ' With several slides selected the last one of the selection is used, so the new
            ' slides go after the whole selection.
            If Not r Is Nothing AndAlso r.Count > 0 Then Return r(r.Count).SlideIndex
        Catch ex As Exception

        End Try
        ' The fallbacks are the slide shown in the view, then the last slide (append at the end),
        ' then 0 (insert at the start).
        Try
            Return CInt(objPowerPointApplication.ActiveWindow.View.Slide.SlideIndex)
        Catch ex As Exception

        End Try
        Try
            Return pres.Slides.Count
        Catch ex As Exception

        End Try
        Return 0
    End Function

    ' Write the given Milestones page of the schedule as a picture file:
    ' returns the path, or "" if it couldn't be written.
    Private Function PageAsPicture(objmilestonesP As Object, ByVal milespage As Integer, usePng As Boolean) As String
        Dim picpath As String

        ' The save calls below take no page number, so the page to write is selected first.
        objmilestonesP.setcurrentpage(milespage)

        If usePng Then
            ' try a PNG first, falling back to a metafile
            picpath = MakeTempFileName("png")
            Try
                objmilestonesP.SaveBitmap(picpath)
            Catch ex As Exception
                logthis("SaveBitmap failed: " & ex.Message, "PageAsPicture", objmilestonesP)
            End Try
            ' A missing or empty file counts as a failure, so the metafile is tried instead.
            If PictureFileOk(picpath) Then Return picpath
            logthis("no PNG for page " & milespage & ", using a metafile", "PageAsPicture", objmilestonesP)
        End If
        picpath = MakeTempFileName("emf")
        ' This call is not wrapped, so an exception here goes to the catch in Formatslides and
        ' ends the page loop with a message.
        objmilestonesP.saveemf(picpath)
        If PictureFileOk(picpath) Then Return picpath
        Return ""
    End Function

    ' size the picture so that the whole page is on the slide, centered.
    ' If fill is True the picture is scaled to the slide size with no
    ' margin, otherwise the picture is only scaled down if it doesn't fit.
    Private Sub FitPictureToSlide(pres As Microsoft.Office.Interop.PowerPoint.Presentation, pic As Microsoft.Office.Interop.PowerPoint.Shape, fill As Boolean, objmilestonesP As Object)
        Try
            Dim slidew As Single = pres.PageSetup.SlideWidth
            Dim slideh As Single = pres.PageSetup.SlideHeight
            Dim margin As Single = If(fill, 0, SlideMargin)
            ' For example, on a 960 x 540 slide with the 36 point margin the space is 888 x 468. A
            ' 1200 x 600 picture gives Min(0.74, 0.78) = 0.74, so it becomes 888 x 444, centered
            ' at left 36, top 48. With fill the margin is 0 and the factor may be above 1, which
            ' enlarges the picture.
            Dim scalefactor As Single = Math.Min((slidew - 2 * margin) / pic.Width, (slideh - 2 * margin) / pic.Height)
            If scalefactor < 1 OrElse fill Then
                ' The aspect ratio must be locked before Width changes so that Height follows by
                ' the same factor.
                pic.LockAspectRatio = Microsoft.Office.Core.MsoTriState.msoTrue
                pic.Width = pic.Width * scalefactor
                logthis2("Page scaled by " & Format(scalefactor, "0.00") & " to " & pic.Width & " x " & pic.Height & " on a " & slidew & " x " & slideh & " slide", objmilestonesP)
            Else
                logthis2("Page fits the slide as is: " & pic.Width & " x " & pic.Height, objmilestonesP)
            End If
            pic.Left = (slidew - pic.Width) / 2
            pic.Top = (slideh - pic.Height) / 2
        Catch ex As Exception
            Dim strtemp As String = "scaling error " & ex.Message
            logerrormessage(strtemp, "FitPictureToSlide")
        End Try
    End Sub

    ' put the page's label into the slide's speaker notes
    Private Sub AddSlideNotes(slide As Microsoft.Office.Interop.PowerPoint.Slide, text As String)
        Try
            ' A failure is only logged, and the slide is left without notes.
            PptCall(Sub() slide.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text = text, "slide notes")
        Catch ex As Exception
            logthis("notes not written: " & ex.Message, "AddSlideNotes", mLogObj)
        End Try
    End Sub

    Private Sub AddSectionForNewSlides(pres As Microsoft.Office.Interop.PowerPoint.Presentation, insertAfter As Integer, added As Integer, name As String)
        ' (ppt "sections" in the navigation pane; group the new slides into
        ' a named section, and put back the section, if any, of the slide
        ' they were inserted after for the slides that follow them.)
        Try
            Dim firstAdded As Integer = insertAfter + 1
            Dim lastAdded As Integer = insertAfter + added

            ' the section of the slide before the new slides, to put back after our own section
            Dim followingSectionName As String = ""
            Try
                ' This is read before any section is added, because adding sections changes the
                ' section indexes.
                If pres.SectionProperties.Count > 0 AndAlso insertAfter >= 1 Then followingSectionName = pres.SectionProperties.Name(pres.Slides(insertAfter).sectionIndex)
            Catch ex As Exception
                followingSectionName = ""
            End Try

            ' add a section before the first new slide
            PptCall(Sub() pres.SectionProperties.AddBeforeSlide(firstAdded, name), "add section")
            ' When the slide after the last new one is in the same section as the new slides,
            ' another section is started there. It takes the old section's name, or "Slides after
            ' <name>" when there was none. For example, with 2 slides inserted after slide 3, our
            ' section starts at slide 4 and the following one at slide 6.
            If lastAdded < pres.Slides.Count Then
                If pres.Slides(lastAdded + 1).sectionIndex = pres.Slides(firstAdded).sectionIndex Then
                    Dim followName As String = If(Len(followingSectionName) > 0, followingSectionName, "Slides after " & name)
                    PptCall(Sub() pres.SectionProperties.AddBeforeSlide(lastAdded + 1, followName), "add following section")
                End If
            End If
        Catch ex As Exception
            logthis("section not added: " & ex.Message, "AddSectionForNewSlides", mLogObj)
        End Try
    End Sub

    ' The name of the schedule file (for the notes and the section name)
    Private Function ScheduleDisplayName() As String
        Dim pathname As String = ""
        Try
            If bProjectToPowerPoint Then pathname = Trim(MSProjectFileName & "")
            ' The Project file name wins when copying from Project; the Milestones name is the
            ' fallback, then the fixed text.
            If Len(pathname) < 1 OrElse pathname = "xxx" Then pathname = Trim(MilestonesFileName & "")
            If Len(pathname) > 0 AndAlso pathname <> "xxx" Then
                Dim fileonly As String = Path.GetFileNameWithoutExtension(pathname)
                If Len(Trim(fileonly)) > 0 Then Return fileonly
            End If
        Catch ex As Exception

        End Try
        Return "Milestones schedule"
    End Function

    Private Function PictureFileOk(path As String) As Boolean
        Try
            If Not File.Exists(path) Then Return False
            Return New FileInfo(path).Length > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' tell the user (through the milestones object if possible)
    Private Sub SayToUser(objmilestonesP As Object, text As String)
        Try
            ' The standard message box is used when there is no object or when the call on it
            ' fails.
            If Not objmilestonesP Is Nothing Then
                objmilestonesP.displaymessagebox(text)
                Exit Sub
            End If
        Catch ex As Exception

        End Try
        DoStandardMessageBox(text)
    End Sub

    Private Function SafeName(p As Microsoft.Office.Interop.PowerPoint.Presentation) As String
        Try
            Return p.Name
        Catch ex As Exception
            Return "(presentation)"
        End Try
    End Function

    Private Function SafeFullName(p As Microsoft.Office.Interop.PowerPoint.Presentation) As String
        Try
            Return p.FullName
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Module

' Helper routines that log errors and messages through the milestones objects, find open Windows
' Forms by type name and push a schedule preview image into their picture boxes, and store
' checkbox and radio states as "0"/"1" registry settings. The preview path runs from
' Refreshpictures, which has objmilestonestemp copy a bitmap to the clipboard, through
' ClipboardImageOrDib, which reads it back, to SetPreviewImage, which finds each form through
' OpenInstanceOfForm. Many routines first write the shared FNname and send caught exceptions to
' Logerrormessage, whose bInLogerrormessage flag blocks reentry. Other functions compare the
' current Microsoft Project view with the project's view lists, or clear a schedule object's pages
' or task lines.
Option Strict Off
Option Explicit On

Imports MSProject = Microsoft.Office.Interop.MSProject
Imports Office = Microsoft.Office.Core
Imports VB = Microsoft.VisualBasic
Imports stdole
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Management
Imports BrasaFen

Partial Public Module MPCWizFns
    ''' <summary>
    ''' Empties a schedule object through late-bound calls. Pages are deleted when the page count is
    ''' above zero; otherwise task lines are deleted. Both loops count down to 1, so no index above
    ''' the current one is visited again after a deletion.
    ''' </summary>
    Public Sub Clearoutschedule(ByRef scheduleobject As Object)
        FNname = "clearoutschedule"
        Try
            Dim i As Integer
            Dim numberoflines As Integer
            Dim numberofpages As Integer
            With scheduleobject
                numberofpages = SmartStringToInt(.getnumberofpages, 1)
                If numberofpages > 0 Then
                    For i = numberofpages To 1 Step -1
                        .setcurrentpage(i)
                        .deletecurrentpage()
                    Next
                Else
                    numberoflines = SmartStringToInt(.getnumberoflines, 1)
                    If numberoflines > 0 Then
                        For i = numberoflines To 1 Step -1
                            .deletetaskline(i)
                        Next
                    End If
                End If
            End With
        Catch ex As Exception
            Logerrormessage("E1", "clearoutschedule")
        End Try
    End Sub
    ''' <summary>
    ''' Adds a banner, the function name and the message to the debug log of objmilestones, and does
    ''' nothing when that object is Nothing. The extra detail comes from the VB Err object, not from
    ''' the caught exception, and descriptions of 10 characters or fewer are skipped. The flag stops
    ''' a logging failure from calling back into this routine, and Finally clears it so later calls
    ''' still log.
    ''' </summary>
    Public Sub Logerrormessage(ByRef msgstring As String, FNname As String)
        Dim s As String = " in function: " & FNname & " " & msgstring
        If bInLogerrormessage Then
            Return
        End If
        bInLogerrormessage = True
        Try
            If objmilestones Is Nothing Then
            Else
                objmilestones.AddDebugLogEntry("******")
                objmilestones.AddDebugLogEntry(s)
                If Len(Err.Description) > 10 Then objmilestones.AddDebugLogEntry("error string: " & Err.Description)
                If Err.Number = &H80004005 Then
                    objmilestones.AddDebugLogEntry("Connection to Microsoft Project file has been lost.  ")
                End If
            End If
        Catch
        Finally
            bInLogerrormessage = False
        End Try
    End Sub
    Public Sub Logseparator()
        Logthis2(" ---------------------------------------------", objmilestones)
        Logthis2(" ", objmilestones)
    End Sub
    ''' <summary>
    ''' Matches open forms by runtime type name, ignoring case. If several match, the last visible
    ''' one wins; otherwise the first match is returned, or Nothing. Example: hidden A, then visible
    ''' B, then visible C gives C.
    ''' </summary>
    Public Function OpenInstanceOfForm(formtypename As String) As Form
        Dim hit As Form = Nothing
        Dim vis As Form = Nothing

        Try
            For Each frm As Form In System.Windows.Forms.Application.OpenForms

                If String.Equals(frm.GetType().Name, formtypename, StringComparison.OrdinalIgnoreCase) Then
                    ' first match (hidden or not)
                    If hit Is Nothing Then
                        hit = frm
                    End If
                    ' prefer a visible one if any exists
                    If frm.Visible Then
                        vis = frm
                    End If
                End If
            Next
        Catch ex As Exception
            Logerrormessage("E1", "OpenInstanceOfForm")
        End Try

        If vis IsNot Nothing Then
            Return vis
        Else
            Return hit
        End If
    End Function
    ''' <summary>
    ''' A Nothing image leaves the current picture in place, so a failed capture never blanks a
    ''' preview. A missing form returns silently, but a missing control is logged.
    ''' </summary>
    Public Sub SetPreviewImage(formtypename As String, controlname As String, img As Image)
        Try
            If img Is Nothing Then Exit Sub

            ' Find any open form of that type
            Dim target As Form = OpenInstanceOfForm(formtypename)
            If target Is Nothing Then Exit Sub

            ' Find the control by name, searching child controls too
            Dim ctls() As Control = target.Controls.Find(controlname, True)
            If ctls.Length = 0 Then
                Logerrormessage("E1 - no control '" & controlname & "' on " & formtypename, "SetPreviewImage")
                Exit Sub
            End If

            ' Get the PictureBox
            Dim pic As PictureBox = TryCast(ctls(0), PictureBox)
            If pic IsNot Nothing Then
                pic.Image = img
            End If
        Catch ex As Exception
            Logerrormessage("E2 - " & formtypename & "." & controlname, "SetPreviewImage")
        End Try
    End Sub
    ''' <summary>
    ''' Returns False only for the listed names after normalization by FixedUpText, and any
    ''' normalized name starting with "num" counts as "numberfield". Every other name returns True,
    ''' and so does the path where an exception was caught.
    ''' </summary>
    Public Function IsCumulativeValueField(projectfield As String) As Boolean

        Try

            projectfield = FixedUpText(projectfield)
            If Left(projectfield, 3) = "num" Then projectfield = "numberfield"
            Select Case projectfield
                Case "costvariance", "cpi", "cv", "numberfield", "none"
                    Return False
            End Select


        Catch ex As Exception
            Logerrormessage("E1", "IsCumulativeValueField")
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Returns Nothing when the form is Nothing, when no control has that name, or when the first
    ''' match is not a ComboBox. Only the missing-control case is logged.
    ''' </summary>
    Public Function ComboOnForm(ByVal f As Form, ByVal controlname As String) As ComboBox

        'Return the first ComboBox named controlname on form f, or Nothing
        Try
            If f Is Nothing Then Return Nothing

            Dim ctls() As Control = f.Controls.Find(controlname, True)
            If ctls.Length = 0 Then
                Logerrormessage("E1 - no control '" & controlname & "' on " & f.GetType().Name, "ComboOnForm")
                Return Nothing
            End If

            Return TryCast(ctls(0), ComboBox)
        Catch ex As Exception
            Logerrormessage("E2 - " & controlname, "ComboOnForm")
            Return Nothing
        End Try
    End Function


    Public Sub HideOpenForm(formtypename As String)
        Dim f As Form
        Try
            f = OpenInstanceOfForm(formtypename)
            If f IsNot Nothing Then f.Hide()
        Catch ex As Exception
            Logerrormessage("E1 - " & formtypename, "HideOpenForm")
        End Try
    End Sub
    ''' <summary>
    ''' Writes to the temporary milestones object when it exists and falls back to the main one.
    ''' With neither set, or when the late-bound call fails, the message is dropped silently.
    ''' </summary>
    Public Sub Milestoneslog(ByVal msg As String)
        Try
            Dim obj As Object = objmilestonestemp
            If obj Is Nothing Then
                obj = objmilestones
            End If
            If obj IsNot Nothing Then
                obj.AddLogentry(msg)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Frame 0 is this function and frame 1 is its caller, so frame 2 names the caller's caller.
    ''' Called from Refreshpictures, it reports the routine that called Refreshpictures. When the
    ''' stack is too shallow, GetFrame yields Nothing, the member access throws, and "?" is
    ''' returned.
    ''' </summary>
    Function CallerName() As String
        Try
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(2)
            Return sf.GetMethod().Name
        Catch
            Return "?"
        End Try
    End Function
    ''' <summary>
    ''' Tries the standard clipboard image first. If there is none, it rebuilds a BMP file from a
    ''' raw DIB so that Image.FromStream can decode it; any failure returns Nothing.
    ''' </summary>
    Function ClipboardImageOrDib() As Drawing.Image
        ' Try modern, then legacy
        Dim img As Image = Nothing
        Try
            img = My.Computer.Clipboard.GetImage()
        Catch
        End Try
        If img IsNot Nothing Then Return img

        ' Fallback: look for Dib/MS Paint BMP blob
        Try
            Dim data As IDataObject = Clipboard.GetDataObject()
            If data Is Nothing OrElse Not data.GetDataPresent(DataFormats.Dib) Then
                Return Nothing
            End If
            Dim ms As MemoryStream = TryCast(data.GetData(DataFormats.Dib), MemoryStream)
            If ms Is Nothing Then Return Nothing

            ' Convert to a full BMP by building a BITMAPFILEHEADER and copying the DIB
            Dim dib() As Byte = ms.ToArray()
            If dib.Length < 40 Then Return Nothing ' not a valid DIB

            ' BITMAPINFOHEADER fields:
            ' biSize (4 bytes)
            Dim biSize As Integer = BitConverter.ToInt32(dib, 0)
            ' bit depth: offset 14
            Dim bitCount As Short = BitConverter.ToInt16(dib, 14)
            ' biCompression: offset 16
            Dim compression As Integer = BitConverter.ToInt32(dib, 16)
            ' biClrUsed: offset 32
            Dim clrUsed As Integer = BitConverter.ToInt32(dib, 32)

            ' compute extra bytes for masks (only BI_BITFIELDS=3)
            Dim extraMasks As Integer = 0
            ' Three 32-bit colour masks follow a 40-byte header only when the compression value is
            ' 3. Larger header sizes already include the masks in biSize.
            If compression = 3 AndAlso biSize = 40 Then
                extraMasks = 12
            End If

            ' compute palette size (4 bytes per entry)
            Dim paletteCount As Integer = 0
            ' Palettes exist only at 8 bits per pixel or less. A clrUsed of 0 means a full table
            ' of 2^bitCount entries, so 8 bits gives 256 entries and 1024 bytes.
            If bitCount <= 8 Then
                paletteCount = If(clrUsed > 0, clrUsed, CInt(2 ^ bitCount))
            End If
            Dim paletteBytes As Integer = paletteCount * 4

            ' build BMP file
            Dim fileHeaderSize As Integer = 14
            Dim bmpSize As Integer = fileHeaderSize + dib.Length
            ' The pixel data offset is the 14-byte file header plus the DIB header, masks and
            ' palette. Example: an 8-bit DIB with biSize 40, compression 0 and clrUsed 0 gives
            ' 14+40+0+1024 = 1078. A 32-bit DIB with compression 3 gives 14+40+12 = 66.
            Dim offset As Integer = fileHeaderSize + biSize + extraMasks + paletteBytes

            Dim bmp(fileHeaderSize + dib.Length - 1) As Byte

            ' magic + file size
            bmp(0) = &H42 : bmp(1) = &H4D
            BitConverter.GetBytes(bmpSize).CopyTo(bmp, 2)
            ' reserved fields zero
            BitConverter.GetBytes(offset).CopyTo(bmp, 10)
            ' copy DIB data
            Array.Copy(dib, 0, bmp, 14, dib.Length)

            ' The decoded image is copied into a new Bitmap because an image from FromStream
            ' depends on its stream, and both Using blocks dispose the stream on return.
            Using s As New MemoryStream(bmp)
                Using tmp As Drawing.Image = Drawing.Image.FromStream(s)
                    Return New Bitmap(tmp)
                End Using
            End Using
        Catch
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Regenerates the schedule preview image and pushes it to every wizard form that shows one. It
    ''' returns at once in builtin mode until the chart types are initialized.
    ''' </summary>
    Public Sub Refreshpictures()
        Dim k As Integer
        Dim count As Integer = 0
        FNname = "refreshpictures"
        Milestoneslog("calling refreshpictures from function " & CallerName())
        Dim img As System.Drawing.Image = Nothing
        If WhichMain = "builtin" And Not bChartTypesInitialized Then Exit Sub
        bNeedtoShowPreview = True
        Try
            If Not bNeedtoShowPreview Then Exit Sub
            If WhichMain <> "customtemplate" Then
                ' The page size is applied to the temporary object except for these three coded
                ' templates and in customtemplate mode.
                If ptemplatename = "codedsymbolsandbars" Or ptemplatename = "codedoutlined" Or ptemplatename = "codedsymbolsandbars2" Then
                Else
                    objmilestonestemp.setpagesize(pagesizex, pagesizey)
                End If
            End If
            ' The clipboard is cleared before the copy so that an earlier image is never read back
            ' as the new preview.
            My.Computer.Clipboard.Clear()
            objmilestonestemp.SetInternetPublishingOptions(2, "0", 1, 1, 1, 1, "DDTest", 70, 2, 1, 1, 1, 1, 1, 1, 1)
            objmilestonestemp.copybitmaptoclipboard(1)
        Catch ex As Exception
            Logerrormessage("E1", "refreshpictures")
            Exit Sub
        End Try

' Each pass reads the clipboard, then retries up to 10 times. Every retry asks for a fresh copy
' and waits before and after the read, with a longer wait once waitlooplength is 1 or more.
InTryImage:
        Try
            img = ClipboardImageOrDib()
            For k = 1 To 10
                If img IsNot Nothing Then GoTo outofloop
                objmilestonestemp.copybitmaptoclipboard(1)
                If waitlooplength < 1 Then
                    Waitloop(1)
                Else
                    Waitloop(2)
                End If
                img = ClipboardImageOrDib()
                If waitlooplength < 1 Then
                    Waitloop(1)
                Else
                    Waitloop(2)
                End If
            Next
        Catch ex As Exception
            Logerrormessage("E2", "refreshpictures")
        End Try
OutofLoop:
        ' A pass that ends without an image raises count and restarts. Retries stop once count
        ' passes 4, so there are at most 5 passes before an empty result is handed on.
        If img Is Nothing Then
            count = count + 1
            If count <= 4 Then
                GoTo InTryImage

            End If
        End If
        ' Every form is offered the same image. Forms that are not open are skipped inside
        ' SetPreviewImage, and a Nothing image leaves all previews unchanged.
        Try
            SetPreviewImage("FormWizardChartTitle", "Picture3", img)
            SetPreviewImage("FormWizardChooseSymbology", "Schedulepic", img)
            SetPreviewImage("FormWizardSymbologyOptions", "Schedulepic", img)
            SetPreviewImage("FormWizardChooseColumns", "Picture1", img)
            SetPreviewImage("FormWizardDatagraph1", "Picture3", img)
            SetPreviewImage("FormWizardDataGraph2", "Picture3", img)
            SetPreviewImage("FormWizardStoplights", "Picture6", img)
            SetPreviewImage("FormWizardLayout", "Picture2", img)
            SetPreviewImage("FormWizardColorTheme", "picture2", img)
            SetPreviewImage("FormWizardAddText", "PictureBox1", img)
            SetPreviewImage("FormWizardChartTypes", "Picture1", img)
            SetPreviewImage("FormWizardCustomTemplate", "Picture2", img)
            SetPreviewImage("FormWizardCustomOptions", "Picture2", img)
            SetPreviewImage("FormWizardSwimLane", "Picture1", img)
            SetPreviewImage("FormCodedSymbolsWithSlips", "picture2", img)

        Catch ex As Exception
            Logerrormessage("E4", "refreshpictures")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the registry value with default "0" and checks the box only when it equals 1; every
    ''' other value leaves it unchecked. The raw value is returned. Getcheckboxvalue writes the
    ''' matching "1" or "0".
    ''' </summary>
    Public Function SetCheckBoxValue(whichcontrol As CheckBox, registrystring As String) As Integer
        SetCheckBoxValue = 0
        FNname = "SetCheckBoxValue"
        Dim stryesno As String
        Try
            stryesno = "0"
            SetCheckBoxValue = Getregistrysettinginteger(registrystring, stryesno)
            whichcontrol.CheckState = CheckState.Unchecked
            If SetCheckBoxValue = 1 Then
                whichcontrol.CheckState = CheckState.Checked
            End If
        Catch ex As Exception
            stryesno = "E1"
            Logerrormessage(stryesno, "SetCheckBoxValue")

        End Try
    End Function
    ''' <summary>
    ''' The radio button's state goes to the registry as "1" or "0", and the same number is
    ''' returned.
    ''' </summary>
    Public Function Getradiobuttonvalue(whichcontrol As System.Windows.Forms.RadioButton, registrystring As String) As Integer
        FNname = "getradiobuttonvalue"
        Getradiobuttonvalue = 0
        Dim s As String
        Try
            If whichcontrol.Checked Then Getradiobuttonvalue = 1
            s = CStr(Getradiobuttonvalue)
            Saveregistrysetting(registrystring, s)
        Catch ex As Exception
            s = "E1"
            Logerrormessage(s, "getradiobuttonvalue")
        End Try
    End Function
    ''' <summary>
    ''' Checked gives "1"; both Unchecked and Indeterminate give "0".
    ''' </summary>
    Public Function Getcheckboxvalue(whichcontrol As System.Windows.Forms.CheckBox, registrystring As String) As Integer
        FNname = "getcheckboxvalue"
        Getcheckboxvalue = 0
        Dim s As String
        Try
            If whichcontrol.CheckState = Windows.Forms.CheckState.Checked Then Getcheckboxvalue = 1
            s = CStr(Getcheckboxvalue)
            Saveregistrysetting(registrystring, s)
        Catch ex As Exception
            s = "E1"
            Logerrormessage(s, "getcheckboxvalue")
        End Try

    End Function

    ''' <summary>
    ''' Only a boxed DateTime passes the type test. Its year must then lie between 1901 and 2899, so
    ''' #1/1/1900# returns False. A Nothing argument throws on GetType, is logged, and returns
    ''' False.
    ''' </summary>
    Public Function MDateChk(objectin As Object) As Boolean
        FNname = "MDateChk"
        MDateChk = False
        Try
            LCase(objectin.GetType.Name) ' this will get the name of a date variable
            If LCase(objectin.GetType.Name) = "datetime" Then
                MDateChk = True
            Else
                MDateChk = False
                Exit Function
            End If

            Dim tyear As Integer
            Dim tmonth As Integer
            tyear = CDate(objectin).Year
            tmonth = CDate(objectin).Month
            If tyear > 1900 And tyear < 2900 Then
                If tmonth > 0 And tmonth < 13 Then
                    MDateChk = True
                Else
                    MDateChk = False
                End If
            Else
                MDateChk = False
            End If
        Catch ex As Exception
            Logerrormessage("E1", "MDateChk")
            MDateChk = False
        End Try

    End Function
    ''' <summary>
    ''' Turns page number and current date display back on for the temporary object before the
    ''' previews are regenerated.
    ''' </summary>
    Public Sub Putschedulebackaftersymbology()
        FNname = "putschedulebackaftersymbology"
        Try
            objmilestonestemp.setmiscproperty("ShowPageNumber", 1)
            objmilestonestemp.setmiscproperty("ShowCurrentDate", 1)
            Refreshpictures()
        Catch ex As Exception
            Logerrormessage("E1", "putschedulebackaftersymbology")
        End Try

    End Sub
    Public Sub Getschedreadyforsymbology()
        'can 21-0616-1705
        FormWizardChooseSymbology.Showsymbologypic()
        Refreshpictures()
    End Sub
    ''' <summary>
    ''' Compares the shared Currentprojectview without refreshing it, so it relies on
    ''' IsCurrentViewATaskView, which does refresh it, having run first. XML files always return
    ''' False, and the view list is walked from index 1.
    ''' </summary>
    Public Function IsCurrentViewAresourceView() As Boolean
        FNname = "IsCurrentViewAresourceView"
        IsCurrentViewAresourceView = False
        Try
            Dim resourceviewcount As Integer
            resourceviewcount = SmarterC1INT(objproject.ResourceViewList.Count)
            If bIsFileXML Then Exit Function
            FNname = "IsCurrentViewAresourceView"
            Dim jj As Integer
            For jj = 1 To resourceviewcount
                If objproject.ResourceViewList.Item(jj) = Currentprojectview Then
                    IsCurrentViewAresourceView = True
                    Exit Function
                End If
            Next
        Catch ex As Exception
            Logerrormessage("E1", "IsCurrentViewAresourceView")
        End Try
    End Function

    ''' <summary>
    ''' The two InStr tests are case-sensitive, so "Network Diagram" and "my network" match, but
    ''' "NETWORK" does not.
    ''' </summary>
    Public Function IsCurrentViewANetworkView() As Boolean
        FNname = "IsCurrentViewANetworkView"
        IsCurrentViewANetworkView = False
        Dim mycv As String
        Try
            mycv = Currentprojectview
            If InStr(mycv, "Network") > 0 Or InStr(mycv, "network") > 0 Then
                IsCurrentViewANetworkView = True
            End If
        Catch ex As Exception
            Logerrormessage("E1", "IsCurrentViewANetworkView")
        End Try
    End Function

    ''' <summary>
    ''' Updates the shared Currentprojectview before searching the task view list, and XML files
    ''' return False. The CurrentView read sits outside the Try, so an exception there reaches the
    ''' caller.
    ''' </summary>
    Public Function IsCurrentViewATaskView() As Boolean
        FNname = "IsCurrentViewATaskView"
        IsCurrentViewATaskView = False
        Currentprojectview = objproject.CurrentView
        If Not bIsFileXML Then
            Try
                For Each item As String In objproject.TaskViewList
                    If item = Currentprojectview Then
                        IsCurrentViewATaskView = True
                        Exit Function
                    End If
                Next item
            Catch ex As Exception
                Logerrormessage("E1", "IsCurrentViewATaskView")
            End Try
        End If
    End Function
    ''' <summary>
    ''' Acts only in builtin mode and for non-XML files, and applies whichever view is first in the
    ''' project's resource view list.
    ''' </summary>
    Public Sub ApplyAResourceView()
        Logthis("1", "Applyaresourceview", objmilestones)
        Try
            If WhichMain <> "builtin" Then Exit Sub
            If bIsFileXML Then Exit Sub
            FNname = "ApplyAResourceView"
            Dim resourceviewname As String
            resourceviewname = objproject.ResourceViewList.Item(1)
            objproject.Application.ViewApply(resourceviewname)
        Catch ex As Exception
            Logerrormessage("E1", "ApplyAResourceView")
        End Try
    End Sub
    ''' <summary>
    ''' A blank value or one shorter than 3 characters becomes "uniqueid", so "id" is stored as
    ''' "uniqueid". The same value is written under three registry keys, so refresh and task linking
    ''' share one id field.
    ''' </summary>
    Public Sub Setcommonuniqueid(refreshwith As String)
        Dim myname As String
        If IsBlank(refreshwith) Or Len(refreshwith) < 3 Then refreshwith = "uniqueid"
        myname = "projectrefreshvariable"
        Saveregistrysetting(myname, refreshwith)
        myname = "TaskIDField_Linking"
        Saveregistrysetting(myname, refreshwith)
        myname = "linktasksidfield"
        Saveregistrysetting(myname, refreshwith)

    End Sub
End Module

' Builds a chart preview image through a late-bound object held in a module field, and keeps XLS
' forms opening at one shared on-screen spot. showpreview creates that object on first use, loads
' a template from the system folder and moves the rendered bitmap into a PictureBox by way of the
' clipboard. Other helpers turn a saved date range into per-month magnified view settings, scan
' the current worksheet's start and finish columns for the earliest and latest dates, and throttle
' repeated status messages. Form placement shares mXLSPosX, mXLSPosY and mXLSPosSet: forms that
' are shown or clicked update them, and MoveTheFormExcel and ShowNextXLSForm read them before
' falling back to saved coordinates or centring.
Partial Public Module XLSCommonFunctions
    ''' <summary>
    ''' Late-bound object, so every member call on it is resolved at run time; it is created once
    ''' and then reused by each later preview.
    ''' </summary>
    Public objMilestonesTemp As Object

#Region "Refresh Pictures"

    Public Sub showpreview(ByVal PictureMain As PictureBox)
        Dim Bitmapimage As Image
        Dim strpicturefilename As String    'temp file name used to copy and load the image itno the picture box

        If objMilestonesTemp Is Nothing Then
            GetMilestones()
        End If

        Dim strtemplate As String
        ' ptemplatename is module-wide state, so the name read here is also what other code sees
        ' afterwards.
        ptemplatename = Getregistrysetting("ptemplatename", "finishdatesscattered")
        Dim strsysfolder As String = Getregistrysetting("sysfolder", "")
        strtemplate = ptemplatename + ".mlr"
        Dim strstandardtemplatesfolder As String
        strstandardtemplatesfolder = objMilestonesTemp.getstandardtemplatesfolder


        ' No separator is inserted before msp, so the sysfolder setting must already end with one;
        ' "C:\Sys\" plus the default name gives C:\Sys\msp\finishdatesscattered.mlr.
        strtemplate = strsysfolder & "msp\" & strtemplate

        DebugLogMilestones("LoadFileAsTemplateRC (showpreview)", strtemplate)
        SmartStringToInt(objMilestonesTemp.LoadFileAsTemplateRC(strtemplate), 1)
        ' Both steps run after the template load so they act on the template just loaded.
        XLSCaptureBaselineColorTheme(objMilestonesTemp)
        HidePreviewBaselineIfUnmapped(objMilestonesTemp)

        'copy the picture to the clipboard

        My.Computer.Clipboard.Clear()
        objMilestonesTemp.SetInternetPublishingOptions(2, "0", 1, 1, 1, 1 _
                       , "DDTest", 70, 2, 1, 1 _
                       , 1, 1, 1, 1, 1)
        ' The clipboard was cleared just above, so if this copy produces nothing, GetImage returns
        ' Nothing and the sub leaves the current picture unchanged.
        objMilestonesTemp.copybitmaptoclipboard(1)


        Try

            Bitmapimage = My.Computer.Clipboard.GetImage()
            If Bitmapimage Is Nothing Then Exit Sub

            ' The first read only proves the copy works; the image actually displayed comes from
            ' this second copy.
            objMilestonesTemp.copybitmaptoclipboard(1)
            Bitmapimage = My.Computer.Clipboard.GetImage()
            Try
                ' Assignment errors are swallowed here, while clipboard failures fall through to
                ' the outer handler and are logged.
                PictureMain.Image = Bitmapimage

            Catch ex As Exception
            End Try
        Catch
            Logerrormessage("E2", "refreshpictures")
        End Try

    End Sub

    Public Sub Getgraphicsandsetcontrols()
        CurrentCodesGetSet(1)
    End Sub


#End Region
    ''' <summary>
    ''' Returns True for an empty string or one made only of spaces, e.g. "   "; " a" returns False
    ''' at i = 2, and a tab counts as not blank.
    ''' </summary>
    Public Function IsBlank(ByRef MyString As String) As Boolean
        fnname = "IsBlank"
        Dim i As Integer
        IsBlank = True

        If Len(MyString) < 1 Then
            IsBlank = True
            Exit Function
        End If

        For i = 1 To Len(MyString)
            If Not Mid(MyString, i, 1) = " " Then
                IsBlank = False
                Exit Function
            End If
        Next i
    End Function
    ''' <summary>
    ''' Marks every month from the saved start to the saved end as magnified and switches the object
    ''' to its logarithmic view; it only runs when magnifyon is 1 and both saved values parse as
    ''' dates.
    ''' </summary>
    Public Sub XLSApplyMagnifiedRange(ByVal objM As Object)
        Try
            If objM Is Nothing Then Exit Sub
            If Getregistrysettinginteger("magnifyon", "0") <> 1 Then Exit Sub
            Dim sFrom As String
            Dim sTo As String
            Dim dtStart As Date
            Dim dtEnd As Date
            Dim nFactor As Integer
            sFrom = Getregistrysetting("magnifyfrom", "")
            sTo = Getregistrysetting("magnifyto", "")
            If Not IsDate(sFrom) Then Exit Sub
            If Not IsDate(sTo) Then Exit Sub
            dtStart = CDate(sFrom)
            dtEnd = CDate(sTo)
            ' A range saved back to front is swapped, so May to March becomes March to May.
            If dtEnd < dtStart Then
                Dim tmp As Date
                tmp = dtStart
                dtStart = dtEnd
                dtEnd = tmp
            End If
            ' The factor is clamped to 2..4, so a saved 7 becomes 4 and 0 becomes 2.
            nFactor = Getregistrysettinginteger("magnifyfactor", "2")
            If nFactor < 2 Then nFactor = 2
            If nFactor > 4 Then nFactor = 4
            ' Clears months marked by an earlier call before new ones are set; an error here is
            ' ignored so marking still goes ahead.
            Try : objM.ClearLogarithmicMonth("all") : Catch : End Try

            ' Starting on day 1 includes a partly covered first month: 15 Mar to 2 May marks Mar,
            ' Apr and May, giving nMonths = 3.
            Dim dtCursor As New Date(dtStart.Year, dtStart.Month, 1)
            Dim nMonths As Integer = 0
            ' The loop stops after 240 months even for a longer range.
            Do While dtCursor <= dtEnd AndAlso nMonths < 240
                objM.SetLogarithmicMonth(FormatTheDateString(objM, dtCursor))
                dtCursor = dtCursor.AddMonths(1)
                nMonths += 1
            Loop
            If nMonths = 0 Then Exit Sub

            objM.SetLogarithmicExpansionFactor(nFactor)
            ' Month names are expanded only at factor 3 or 4.
            objM.SetLogarithmicExpandMonthNames(If(nFactor >= 3, 1, 0))
            objM.SetLogarithmicBlankDateHeading(1)
            objM.SetLogarithmicView(1)
            Try : objM.refresh() : Catch : End Try
            Logthis("magnified x" & nFactor & ": " & nMonths & " month(s) from " & Format(dtStart, "MMM yyyy") & " to " & Format(dtEnd, "MMM yyyy"), "XLSApplyMagnifiedRange")
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "XLSApplyMagnifiedRange")
        End Try
    End Sub
    ''' <summary>
    ''' Sets first and last to the earliest and latest dates found in the start and finish columns.
    ''' It returns True only when at least one date was read; first and last start as sentinels
    ''' (MaxValue, MinValue) so any real date replaces them.
    ''' </summary>
    Public Function XLSSheetDateSpan(ByRef first As Date, ByRef last As Date) As Boolean
        first = Date.MaxValue
        last = Date.MinValue
        Try
            If CurrentWS Is Nothing Then Return False
            ' At least one of the two column indexes must be set, otherwise there is nothing to
            ' scan.
            If iStartDate < 1 AndAlso iFinishDate < 1 Then Return False
            Dim ur As Object = CurrentWS.UsedRange
            ' The first row of the used range is never read for dates: task rows count from 1,
            ' and GetTaskValue reads the row below.
            Dim firstRow As Integer = 1
            Dim lastRow As Integer = ur.Rows.Count - 1
            ' At most 5001 rows are read, so lastRow is no higher than 5001.
            If lastRow - firstRow > 5000 Then lastRow = firstRow + 5000
            For r As Integer = firstRow To lastRow
                For Each col As Integer In {iStartDate, iFinishDate}
                    ' When only one column is configured, the other index is below 1 and is
                    ' skipped for each row.
                    If col < 1 Then Continue For
                    Dim v As String = ""
                    ' A cell that cannot be read leaves v empty, so one bad cell never stops the
                    ' scan.
                    Try : v = GetTaskValue(col, r, "date", CurrentWS) : Catch : End Try
                    If IsDate(v) Then
                        Dim d As Date = CDate(v)
                        If d < first Then first = d
                        If d > last Then last = d
                    End If
                Next
            Next
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "XLSSheetDateSpan")
        End Try
        ' With dates 3 Jan and 9 Feb found, first = 3 Jan and last = 9 Feb, giving True. With none
        ' found, first is still MaxValue, giving False. An exception part way through still
        ' returns what was gathered up to that point.
        Return (last >= first AndAlso first < Date.MaxValue)
    End Function
    Public Function FormatTheDateString(ByVal ObjMilestones As Object, ByVal datein As Date) As String
        Dim sReturn As String

        ' Assigning a Date to a String uses the current culture's default text; that text is
        ' returned unchanged unless SmarterIsDate accepts it, and it is also the result when an
        ' error is logged.
        sReturn = datein
        Try
            If SmarterIsDate(sReturn, ObjMilestones) = True Then
                sReturn = Format(datein, "Short Date")
            End If

        Catch ex As Exception
            Logerrormessage("E1 - converting: " & datein & "To date", "FormatTheDateString")
        End Try
        FormatTheDateString = sReturn
    End Function
    Public Sub Refreshstatusform(ByRef instring As String, ByVal objmilestonestemp As Object)
        fnname = "refreshstatusform"
        Try
            ' Every message sent this way is prefixed with the cancel hint and passes through the
            ' repeat throttle, because no filename is given.
            MilesSetStatusMessage("ESC to Cancel" & " - " & instring, "", "", objmilestonestemp)
        Catch
            Logerrormessage("E1", "refreshstatusform")
        End Try

    End Sub

    ''' <summary>
    ''' Treats a message as a repeat when its key matches the last shown key within 200 ms. The
    ''' clock restarts only when a message is accepted, so "Adding Stage 1" at 0 ms is shown,
    ''' "Adding Stage 2" at 50 ms is dropped, and another at 250 ms is shown. Texts starting with a
    ''' digit all share the empty key.
    ''' </summary>
    Private Function StatusMessageIsRepeat(ByVal text As String) As Boolean
        ' Collapse stage numbering ("Adding Stage 1", "Adding Stage 2" …) so it
        ' counts as one repeated key.
        Dim key As String = LCase(If(text, ""))
        For i As Integer = 0 To key.Length - 1
            If Char.IsDigit(key(i)) Then
                key = key.Substring(0, i)
                Exit For
            End If
        Next

        ' While the clock has never been started, IsRunning is False, so the first message is
        ' never treated as a repeat.
        If key = mStatusLastKey AndAlso mStatusClock.IsRunning _
                AndAlso mStatusClock.ElapsedMilliseconds < 200 Then
            Return True
        End If
        mStatusLastKey = key
        mStatusClock.Restart()
        Return False
    End Function

    Public Sub MilesSetStatusMessage(ByVal statusfield1 As String, ByVal statusfield2 As String, ByVal filename As String, ByVal objmilestonestemp As Object)
        ' A non-empty filename always shows the message. Because OrElse short-circuits, the
        ' throttle is not consulted then, and the stored key and clock stay unchanged.
        If Len(If(filename, "")) >= 1 OrElse Not StatusMessageIsRepeat(statusfield1 & " " & statusfield2) Then
            objmilestonestemp.setstatusmessage(statusfield1 & " " & statusfield2 & " " & filename)
        End If
    End Sub
#Region "XLS Form Positioning"
    ' All XLS windows share one position: whichever form was last shown or
    ' moved is where the next one opens.
    ' Top-left icon shown on every XLS form's taskbar, loaded once from the
    ' branded asset embedded in the DLL (ExcelWizDLL.fluent-import-from-excel.ico).

    ' Remember where the user just left an XLS form so the next one opens at the
    ' same spot. Only a form in its normal window state is remembered.
    Public Sub NoteFormPositionForNext(ByVal f As Form)
        Try
            ' Minimised or maximised forms are ignored because their Left/Top do not give a normal
            ' window spot.
            If f Is Nothing OrElse Not f.Visible OrElse f.WindowState <> FormWindowState.Normal Then Exit Sub
            mXLSPosX = f.Left
            mXLSPosY = f.Top
            mXLSPosSet = True
            ' The same position is also written to settings, beside the in-memory copy.
            Saveregistrysetting("xlsformposx", f.Left)
            Saveregistrysetting("xlsformposy", f.Top)
        Catch
        End Try
    End Sub

    ' Attach a MouseDown handler to every clickable control on the form (buttons,
    ' labels, checkboxes, comboboxes — recursively) so the form's position is
    ' remembered when that control is clicked.
    Public Sub HookNotePositionOnClick(ByVal f As Form)
        Try : HookNotePositionOn(f, f) : Catch : End Try
    End Sub
    Private Sub HookNotePositionOn(ByVal f As Form, ByVal parent As Control)
        For Each c As Control In parent.Controls
            If TypeOf c Is Button OrElse TypeOf c Is Label OrElse TypeOf c Is CheckBox OrElse TypeOf c Is ComboBox Then
                ' The lambda captures f. Calling the hook twice on one form adds a second handler
                ' per control, so each click then records the position twice.
                AddHandler c.MouseDown, Sub(sender, e) NoteFormPositionForNext(f)
            End If
            ' Recursion reaches controls inside panels and group boxes; a container is hooked
            ' itself only if it is one of the four listed types.
            If c.HasChildren Then HookNotePositionOn(f, c)
        Next
    End Sub

    ' Bring a XLS form to the front where the previous XLS form sits.
    Public Sub ShowNextXLSForm(ByVal newform As Form, ByVal oldform As Form)
        Try
            If newform Is Nothing Then Exit Sub
            ' The new form is made visible before the old one is hidden.
            If Not newform.Visible Then newform.Visible = True
            If oldform IsNot Nothing Then
                oldform.Visible = False
                ' Only a normal-state old form updates the shared position; otherwise the last
                ' stored one is kept.
                If oldform.WindowState = FormWindowState.Normal Then
                    mXLSPosX = oldform.Left
                    mXLSPosY = oldform.Top
                    mXLSPosSet = True
                End If
            End If
            ' If no stored position lands on a connected screen, the new form keeps its own
            ' location.
            If mXLSPosSet AndAlso XLSPositionIsOnAScreen(mXLSPosX, mXLSPosY, newform) Then
                newform.StartPosition = FormStartPosition.Manual
                Dim posX As Integer = mXLSPosX
                Dim posY As Integer = mXLSPosY
                ' Clamping works on copies, so the shared position stays as recorded.
                XLSKeepOnOneScreen(posX, posY, newform)
                newform.SetBounds(posX, posY, 0, 0, BoundsSpecified.Location)
            End If
            newform.BringToFront()
            newform.TopMost = True
            newform.Enabled = True
        Catch ex As Exception
            Logerrormessage("E1", "ShowNextXLSForm")
        End Try
    End Sub

    ' True when the form rectangle overlaps at least one connected screen's working area.
    Private Function XLSPositionIsOnAScreen(ByVal x As Integer, ByVal y As Integer, ByVal f As Form) As Boolean
        Try
            ' Math.Max(1, ...) keeps the rectangle non-empty even for a zero-sized form, so it can
            ' still intersect a screen; any exception gives False.
            Dim r As New Rectangle(x, y, Math.Max(1, f.Width), Math.Max(1, f.Height))
            For Each scr As Screen In Screen.AllScreens
                If scr.WorkingArea.IntersectsWith(r) Then Return True
            Next
        Catch
        End Try
        Return False
    End Function

    ' Clamp a top-left point so the whole form fits inside the screen's working area.
    Private Sub XLSKeepOnOneScreen(ByRef x As Integer, ByRef y As Integer, ByVal f As Form)
        Try
            ' The screen is chosen from the top-left point. With a working area of 0..1920, a form
            ' 800 wide at x = 1500 moves to 1120. Left/top are checked last, so a form larger than
            ' the area ends up aligned to its left/top edge.
            Dim wa As Rectangle = Screen.FromPoint(New Point(x, y)).WorkingArea
            If x + f.Width > wa.Right Then x = wa.Right - f.Width
            If y + f.Height > wa.Bottom Then y = wa.Bottom - f.Height
            If x < wa.Left Then x = wa.Left
            If y < wa.Top Then y = wa.Top
        Catch
        End Try
    End Sub

    ' Display scaling factor of the form (DPI / 96); 1.0 when it cannot be read.
    Private Function XLSMilestonesToScreenScale(ByVal f As Form) As Double
        Try
            Using g As Drawing.Graphics = f.CreateGraphics()
                ' For example, 144 DPI gives a scale of 1.5.
                If g.DpiX > 0 Then Return g.DpiX / 96.0
            End Using
        Catch
        End Try
        Return 1.0
    End Function
    Public Function XLSFormIcon() As Icon
        ' The icon is cached after the first load. If the resource stream is missing, the field
        ' stays Nothing and the lookup is repeated on the next call.
        If mXLSFormIcon Is Nothing Then
            Try
                Using s As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("ExcelWizDLL.fluent-import-from-excel.ico")
                    If s IsNot Nothing Then mXLSFormIcon = New Icon(s)
                End Using
            Catch : End Try
        End If
        Return mXLSFormIcon
    End Function
    Public Sub ApplyXLSFormIcon(ByVal formname As Form)
        Try
            Dim ic As Icon = XLSFormIcon()
            If ic IsNot Nothing AndAlso formname IsNot Nothing Then formname.Icon = ic
        Catch : End Try
    End Sub
    ' Icon plus positioning for an Excel (XLS) form. Restores the last spot the
    ' user left the previous window at; otherwise uses the saved Milesxpos/
    ' Milesypos values scaled by the display scaling, and finally centres the
    ' form on the screen that holds Excel.
    Public Sub MoveTheFormExcel(ByVal formname As Form)
        ' Tries three placements in order (shared position, scaled saved position, centred on
        ' Excel's screen), and each one that applies ends the sub.
        ApplyXLSFormIcon(formname)
        formname.TopMost = True
        Try : formname.StartPosition = FormStartPosition.Manual : Catch : End Try
        If mXLSPosSet AndAlso XLSPositionIsOnAScreen(mXLSPosX, mXLSPosY, formname) Then
            Try
                Dim posX As Integer = mXLSPosX
                Dim posY As Integer = mXLSPosY
                XLSKeepOnOneScreen(posX, posY, formname)
                formname.SetBounds(posX, posY, 0, 0, BoundsSpecified.Location)
                Exit Sub
            Catch
            End Try
        End If
        Try
            Dim ms_ext_locx As Integer
            Dim ms_ext_locy As Integer
            ms_ext_locx = Getregistrysettinginteger("Milesxpos", "0")
            ms_ext_locy = Getregistrysettinginteger("Milesypos", "0")
            ' The saved values count as unset only when both are 0 or less.
            If ms_ext_locx > 0 OrElse ms_ext_locy > 0 Then
                Dim gcScale As Double = XLSMilestonesToScreenScale(formname)
                ' Saved 400,300 at scale 1.5 becomes 600,450, and PatternCountBar is then added to
                ' each.
                Dim targetX As Integer = CInt(ms_ext_locx * gcScale) + PatternCountBar
                Dim targetY As Integer = CInt(ms_ext_locy * gcScale) + PatternCountBar
                If XLSPositionIsOnAScreen(targetX, targetY, formname) Then
                    XLSKeepOnOneScreen(targetX, targetY, formname)
                    formname.SetBounds(targetX, targetY, 0, 0, BoundsSpecified.Location)
                    ' Recording the spot means the next XLS form opens here without repeating the
                    ' saved-position lookup.
                    mXLSPosX = targetX
                    mXLSPosY = targetY
                    mXLSPosSet = True
                    Exit Sub
                End If
            End If
        Catch : End Try
        Try
            Dim targetScreen As Screen = Screen.PrimaryScreen
            ' Uses the screen that holds the Excel window; if reading the handle fails, it stays
            ' on the primary screen.
            Try : targetScreen = Screen.FromHandle(New IntPtr(CommonExcelObject.Hwnd)) : Catch : End Try
            Dim wa As Rectangle = targetScreen.WorkingArea
            formname.StartPosition = FormStartPosition.Manual
            ' Math.Max(0, ...) pins a form wider than the area to the left edge. Otherwise a
            ' 1920-wide area and an 800-wide form give Left = wa.Left + 560.
            formname.Left = wa.Left + Math.Max(0, (wa.Width - formname.Width) \ 2)
            formname.Top = wa.Top + Math.Max(0, (wa.Height - formname.Height) \ 2)
            mXLSPosX = formname.Left
            mXLSPosY = formname.Top
            mXLSPosSet = True
        Catch
            Logerrormessage("E1", "MoveTheFormExcel")
        End Try
    End Sub
#End Region
End Module

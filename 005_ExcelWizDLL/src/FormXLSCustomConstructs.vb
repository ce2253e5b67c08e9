' Shows and edits a custom construct made of seven symbol slots and the six bars between them,
' each slot with a picture button and text fields. On load it points CCMilestonesObject at
' objMilestonesTemp, fetches the bitmap file names into the shared name arrays, and reads the
' settings. It then calls UpdateSymbolsAndBarsCustomConstruct, which copies the shared CC* arrays
' into the controls, builds button pictures through SymbolPicture, BarPicture and ToolboxPicture,
' and hides every slot whose date field is "none" along with its neighbouring bars. The picture
' buttons record the chosen slot in a shared variable and open a symbol or bar editor, and the
' form refreshes again each time it becomes visible. OK saves the settings; OK, Cancel and the
' title-bar close all hide this form or hand over to the symbology form.
Imports System.Drawing.Drawing2D
Imports System.IO
Public Class FormXLSCustomConstructs
    ''' <summary>
    ''' Used as the fit size for bar pictures, so any bar bitmap up to 100000 pixels each way is
    ''' copied at its own size rather than scaled down to the button.
    ''' </summary>
    Public Shared ReadOnly BarPictureUnscaled As New Size(100000, 100000)
    ''' <summary>
    ''' Set only at the end of Load, so VisibleChanged refreshes only after the first refresh in
    ''' Load has finished.
    ''' </summary>
    Private mLoaded As Boolean = False
    ''' <summary>
    ''' Template path plus object hash for which the bitmap names were last fetched;
    ''' EnsureToolboxBitmaps compares it to decide whether to fetch them again.
    ''' </summary>
    Private mBitmapsKey As String = ""

    ''' <summary>
    ''' Order matters: the object must be bound before the names are fetched, and the names must be
    ''' fetched before the refresh, because SymbolPicture and BarPicture read them. The symbol
    ''' height is the button height minus 4, the same margin SymbolPicture fits pictures into.
    ''' </summary>
    Private Sub FRMCustomConstructs_Load(sender As Object, e As EventArgs) Handles Me.Load
        GetCCMilestonesObject()
        MoveTheFormExcel(Me)
        Dim yh As Integer = BTNSymbol1.Height
        Getcustomsymbolandconnectorbitmapnames(yh - 4)

        ' Runs before the refresh so the refresh shows the settings just read.
        Getcustomconstructsettings()
        UpdateSymbolsAndBarsCustomConstruct()

        ' When PercentCompleteField gives nothing usable, "Percent Complete" is passed as the
        ' fallback text.
        CBPercentCompleteField.Text = GetFullUpperCaseText(PercentCompleteField, "Percent Complete")

        ' From here on, VisibleChanged refreshes the form.
        mLoaded = True
    End Sub

    ''' <summary>
    ''' Aliases the shared temporary milestones object; it is called again before each name fetch,
    ''' so fetches always use the current objMilestonesTemp.
    ''' </summary>
    Sub GetCCMilestonesObject()
        CCMilestonesObject = objMilestonesTemp
    End Sub

    ''' <summary>
    ''' Fills three 1-based shared arrays from CCMilestonesObject: vertical levels for toolbox
    ''' symbols 1–32, connector bitmap names 1–32 at BarPictureHeight, and symbol bitmap names 1–64
    ''' at the given height. An exception stops the remaining fills, leaving the arrays partly
    ''' updated, and logs "E1".
    ''' </summary>
    Sub Getcustomsymbolandconnectorbitmapnames(symbolheight As Integer)   'put the custom bitmap names in the appropriate arrays
        GetCCMilestonesObject()
        Try
            For index As Integer = 1 To 32
                CCToolboxLevel(index) = CCMilestonesObject.gettoolboxsymbolproperty(index, "VerticalLevel")
            Next
            For index As Integer = 1 To 32
                ' BarPictureHeight passes 0 when the bar button width works out to exactly 32,
                ' otherwise a height of at least 8.
                ConnectorBitmapNames(index) = CCMilestonesObject.Getconnectorbitmapex(index, BarPictureHeight(), 0)
            Next
            For index As Integer = 1 To 64
                SymbolBitmapNames(index) = CCMilestonesObject.getsymbolbitmapex(index, symbolheight)
            Next
        Catch ex As Exception
            Logerrormessage("E1", "Getcustomsymbolandconnectorbitmapnames")
        End Try
    End Sub
    ''' <summary>
    ''' Loads an image file and returns a new bitmap that fits inside fit. Images already within fit
    ''' are copied at full size; larger ones are scaled down, keeping their aspect ratio. Example:
    ''' 200x100 into 40x40 gives scale min(0.2, 0.4) = 0.2, so the result is 40x20. A blank,
    ''' whitespace or missing path, or any load error, returns Nothing. The caller owns the returned
    ''' image and disposes it.
    ''' </summary>
    Public Shared Function ToolboxPicture(path As String, fit As Size) As Image
        Try
            If Len(Trim(If(path, ""))) < 1 OrElse Not File.Exists(path) Then Return Nothing
            ' FileShare.ReadWrite lets the file open even while another process holds it open for
            ' writing.
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using original As Image = Image.FromStream(fs)
                    If original.Width <= fit.Width AndAlso original.Height <= fit.Height Then
                        ' New Bitmap copies the pixels, so the returned image no longer needs the
                        ' stream, which both Using blocks close on return.
                        Return New Bitmap(original)
                    End If
                    Dim scale As Double = Math.Min(CDbl(fit.Width) / original.Width, CDbl(fit.Height) / original.Height)
                    ' Math.Max keeps very thin images at least one pixel wide and high, e.g.
                    ' 1000x2 into 40x40 gives scale 0.04, so a height of 0.08 rounds to 0 and
                    ' becomes 1.
                    Dim w As Integer = Math.Max(1, CInt(original.Width * scale))
                    Dim h As Integer = Math.Max(1, CInt(original.Height * scale))
                    Dim scaled As New Bitmap(w, h)
                    Using g As Graphics = Graphics.FromImage(scaled)
                        g.InterpolationMode = InterpolationMode.HighQualityBicubic
                        g.DrawImage(original, 0, 0, w, h)
                    End Using
                    Return scaled
                End Using
            End Using
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Maps slot 1–7 through CCSymShape to an entry in SymbolBitmapNames, fitted to the symbol
    ''' button less 4 pixels. A failed lookup leaves shape 0, and a shape outside 1–64 gives
    ''' Nothing, so the button shows no picture.
    ''' </summary>
    Private Function SymbolPicture(slot As Integer) As Image
        Dim shape As Integer = 0
        Try
            shape = CCSymShape(slot)
        Catch : End Try
        If shape < 1 OrElse shape > 64 Then Return Nothing
        Return ToolboxPicture(SymbolBitmapNames(shape), New Size(BTNSymbol1.Width - 4, BTNSymbol1.Height - 4))
    End Function

    ''' <summary>
    ''' Maps slot 1–6 through CCBarType to a connector bitmap name, shown unscaled. A failed lookup,
    ''' type 0 or any type outside 1–31 returns Nothing.
    ''' </summary>
    Private Function BarPicture(slot As Integer) As Image
        Dim bartype As Integer = 0
        Try
            bartype = CCBarType(slot)
        Catch : End Try
        If bartype < 1 OrElse bartype > 31 Then Return Nothing
        Return ToolboxPicture(ConnectorBitmapNames(bartype), BarPictureUnscaled)
    End Function

    ''' <summary>
    ''' Bar height is 32/97 of the BTNBar1 width, rounded by CInt. Width 150 gives 49.48, so 49;
    ''' width 20 gives 6.6, so 7, raised to 8. Width 97 gives exactly 32, which returns 0 instead.
    ''' </summary>
    Public Function BarPictureHeight() As Integer
        Dim bartypeheight As Integer = CInt(BTNBar1.Width * 32 / 97)
        If bartypeheight = 32 Then
            Return 0
        Else
            Return Math.Max(8, bartypeheight)
        End If
    End Function

    ''' <summary>
    ''' Redisplays the shared settings each time the form reappears, so changes made while it was
    ''' hidden are shown.
    ''' </summary>
    Private Sub FormXLSCustomConstructs_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible AndAlso mLoaded Then UpdateSymbolsAndBarsCustomConstruct()
    End Sub

    ''' <summary>
    ''' Fetches the bitmap names again only when the lowercased template path or the identity hash
    ''' of objMilestonesTemp has changed, or when no object is bound yet. If building the key
    ''' throws, the key stays "" and is compared as is.
    ''' </summary>
    Private Sub EnsureToolboxBitmaps()
        Dim key As String = ""
        Try
            key = LCase(If(mSchedTemplatePath, "")) & "|" &
                  If(objMilestonesTemp Is Nothing, "none", CStr(objMilestonesTemp.GetHashCode()))
        Catch : End Try
        If key <> mBitmapsKey OrElse CCMilestonesObject Is Nothing Then
            Getcustomsymbolandconnectorbitmapnames(BTNSymbol1.Height - 4)
            mBitmapsKey = key
        End If
    End Sub
    ''' <summary>
    ''' Refresh order: ensure the bitmap names, normalise the date fields, fill each slot's text
    ''' controls, swap in new button pictures and dispose the old ones, apply the "none" rules to
    ''' pictures, bars and visibility, then dispose any new pictures those rules left unused.
    ''' Without a milestones object it exits without touching the controls.
    ''' </summary>
    Public Sub UpdateSymbolsAndBarsCustomConstruct()
        EnsureToolboxBitmaps()
        If CCMilestonesObject Is Nothing Then Exit Sub
        Dim VerticalLevel As Integer
        Dim verticallevelstring As String = "Middle"
        Dim usagestring As String
        ' Blank, Nothing, "0" and "na" date fields (trimmed, any case) are written back to the
        ' shared array as "none", so every later check only has to test for "none".
        For index As Integer = 1 To 7
            Dim sval As String = CCDateField(index)
            If sval Is Nothing Then sval = ""
            Dim dateFieldLower As String = LCase(Trim(sval))
            If dateFieldLower = "" OrElse dateFieldLower = "0" OrElse dateFieldLower = "na" Then CCDateField(index) = "none"
        Next
        For index As Integer = 1 To 7
            usagestring = ""
            Try
                ' The usage text is looked up only for shapes 1–64; otherwise, or on any error,
                ' the Type box is left empty.
                If CCSymShape(index) >= 1 AndAlso CCSymShape(index) <= 64 Then
                    usagestring = CCMilestonesObject.gettoolboxsymbolproperty(CCSymShape(index), "usage")
                End If
            Catch
            End Try
            VerticalLevel = CCLevel(index)
            Try
                ' Overwrites entries 1–7 of CCToolboxLevel, which
                ' Getcustomsymbolandconnectorbitmapnames filled per toolbox symbol, with the slot
                ' levels.
                CCToolboxLevel(index) = VerticalLevel
            Catch ex As Exception
                Logerrormessage("Exception: " & ex.Message, "FormXLSCustomConstructs")
            End Try
            Try
                ' Levels -5 to 5 become "Middle" with a signed offset, e.g. -2 gives "Middle -2"
                ' and 3 gives "Middle +3". Any other value shows as "Middle".
                Select Case VerticalLevel
                    Case -5
                        verticallevelstring = "Middle -5"
                    Case -4
                        verticallevelstring = "Middle -4"
                    Case -3
                        verticallevelstring = "Middle -3"
                    Case -2
                        verticallevelstring = "Middle -2"
                    Case -1
                        verticallevelstring = "Middle -1"
                    Case 0
                        verticallevelstring = "Middle"
                    Case 1
                        verticallevelstring = "Middle +1"
                    Case 2
                        verticallevelstring = "Middle +2"
                    Case 3
                        verticallevelstring = "Middle +3"
                    Case 4
                        verticallevelstring = "Middle +4"
                    Case 5
                        verticallevelstring = "Middle +5"
                    Case Else
                        verticallevelstring = "Middle"
                End Select

            Catch ex As Exception
                Logerrormessage("Exception: " & ex.Message, "FormXLSCustomConstructs")
            End Try
            Dim dflow As String = If(CCDateField(index), "")
            Dim isNone As Boolean = (LCase(Trim(dflow)) = "none")
            Dim modType As String = If(isNone, "", usagestring)
            Dim modLevel As String = If(isNone, "", verticallevelstring)
            ' When CCSymFixed1 is 1 the fixed text is shown (Nothing becomes ""), otherwise the
            ' free text. Every field of a "none" slot is blanked.
            Dim modText As String = If(isNone, "", If(CCSymFixed1(index) <> 1, CCSymText1(index), If(CCSymFixedText1(index), "")))
            Dim modText2 As String = If(isNone, "", CCSymText2(index))
            Dim modText3 As String = If(isNone, "", CCSymText3(index))
            Dim modNote As String = If(isNone, "", CCSymbolNote(index))
            Select Case index
                Case 1
                    Symbol1Level.Text = modLevel
                    Symbol1Text1.Text = modText
                    Symbol1Text2.Text = modText2
                    Symbol1Text3.Text = modText3
                    Symbol1Note.Text = modNote
                    Symbol1Type.Text = modType
                Case 2
                    Symbol2Level.Text = modLevel
                    Symbol2Text1.Text = modText
                    Symbol2Text2.Text = modText2
                    Symbol2Text3.Text = modText3
                    Symbol2Note.Text = modNote
                    Symbol2Type.Text = modType
                Case 3
                    Symbol3Level.Text = modLevel
                    Symbol3Text1.Text = modText
                    Symbol3Text2.Text = modText2
                    Symbol3Text3.Text = modText3
                    Symbol3Note.Text = modNote
                    Symbol3Type.Text = modType
                Case 4
                    Symbol4Level.Text = modLevel
                    Symbol4Text1.Text = modText
                    Symbol4Text2.Text = modText2
                    Symbol4Text3.Text = modText3
                    Symbol4Note.Text = modNote
                    Symbol4Type.Text = modType
                Case 5
                    Symbol5Level.Text = modLevel
                    Symbol5Text1.Text = modText
                    Symbol5Text2.Text = modText2
                    Symbol5Text3.Text = modText3
                    Symbol5Note.Text = modNote
                    Symbol5Type.Text = modType
                Case 6
                    Symbol6Level.Text = modLevel
                    Symbol6Text1.Text = modText
                    Symbol6Text2.Text = modText2
                    Symbol6Text3.Text = modText3
                    Symbol6Note.Text = modNote
                    Symbol6Type.Text = modType
                Case 7
                    Symbol7Level.Text = modLevel
                    Symbol7Text1.Text = modText
                    Symbol7Text2.Text = modText2
                    Symbol7Text3.Text = modText3
                    Symbol7Note.Text = modNote
                    Symbol7Type.Text = modType
            End Select
        Next
        ' The old pictures are captured before being replaced and disposed only after the new ones
        ' are assigned, so no button ever holds a disposed image.
        Dim oldImages() As Image = ButtonImages()
        Try
            BTNSymbol1.Image = SymbolPicture(1)
            BTNSymbol2.Image = SymbolPicture(2)
            BTNSymbol3.Image = SymbolPicture(3)
            BTNSymbol4.Image = SymbolPicture(4)
            BTNSymbol5.Image = SymbolPicture(5)
            BTNSymbol6.Image = SymbolPicture(6)
            BTNSymbol7.Image = SymbolPicture(7)

            BTNBar1.Image = BarPicture(1)
            BTNBar2.Image = BarPicture(2)
            BTNBar3.Image = BarPicture(3)
            BTNBar4.Image = BarPicture(4)
            BTNBar5.Image = BarPicture(5)
            BTNBar6.Image = BarPicture(6)
            For Each oldImage As Image In oldImages
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Next
            ' Snapshot of the pictures just built; the "none" rules below may take some of them
            ' off the buttons, and those are disposed at the end.
            Dim newImages() As Image = ButtonImages()
            ' A bar type of 0 shows no picture and resets the button to the themed default
            ' background.
            If (CCBarType(1) = 0) Then
                BTNBar1.Image = Nothing
                BTNBar1.BackColor = XLSTheme.MapBack(Control.DefaultBackColor, False)
            End If
            If (CCBarType(2) = 0) Then
                BTNBar2.Image = Nothing
                BTNBar2.BackColor = XLSTheme.MapBack(Control.DefaultBackColor, False)
            End If
            If (CCBarType(3) = 0) Then
                BTNBar3.Image = Nothing
                BTNBar3.BackColor = XLSTheme.MapBack(Control.DefaultBackColor, False)
            End If
            If (CCBarType(4) = 0) Then
                BTNBar4.Image = Nothing
                BTNBar4.BackColor = XLSTheme.MapBack(Control.DefaultBackColor, False)
            End If
            If (CCBarType(5) = 0) Then
                BTNBar5.Image = Nothing
                BTNBar5.BackColor = XLSTheme.MapBack(Control.DefaultBackColor, False)
            End If
            If (CCBarType(6) = 0) Then
                BTNBar6.Image = Nothing
                BTNBar6.BackColor = XLSTheme.MapBack(Control.DefaultBackColor, False)
            End If
            ' A "none" date field on slot N blanks its symbol and the bars on both sides, N-1 and
            ' N, and sets those CCBarType entries to 0 in the shared array, so the cleared bars
            ' persist beyond this form. Slot 1 only clears bar 1, and slot 7 only bar 6. Slots 2–7
            ' also hide their text, level, note and type controls; slot 1's stay visible.
            If LCase(CCDateField(1)) = "none" Then
                BTNBar1.Image = Nothing
                BTNSymbol1.Image = Nothing
                DateField1.Text = "none"
            Else
                ' The trimmed field is passed with the raw one as fallback; the "none" test above
                ' is not trimmed, unlike the normalisation loop.
                DateField1.Text = GetFullUpperCaseText(Trim(CCDateField(1)), CCDateField(1))
            End If
            If LCase(CCDateField(2)) = "none" Then
                BTNBar1.Image = Nothing
                BTNBar2.Image = Nothing
                BTNSymbol2.Image = Nothing
                CCBarType(1) = 0
                CCBarType(2) = 0
                Symbol2Level.Visible = False
                Symbol2VerticalLevelLabel.Visible = False
                Symbol2Note.Visible = False
                Symbol2TextLabel.Visible = False
                Symbol2NoteLabel.Visible = False
                Symbol2Text1.Visible = False
                Symbol2Text2.Visible = False
                Symbol2Text3.Visible = False
                Symbol2Type.Visible = False
                Symbol2TypeLabel.Visible = False
                DateField2.Text = "none"
            Else
                DateField2.Text = GetFullUpperCaseText(Trim(CCDateField(2)), CCDateField(2))
                Symbol2Level.Visible = True
                Symbol2VerticalLevelLabel.Visible = True
                Symbol2Note.Visible = True
                Symbol2TextLabel.Visible = True
                Symbol2NoteLabel.Visible = True
                Symbol2Text1.Visible = True
                Symbol2Text2.Visible = True
                Symbol2Text3.Visible = True
                Symbol2Type.Visible = True
                Symbol2TypeLabel.Visible = True
            End If
            If LCase(CCDateField(3)) = "none" Then
                BTNBar2.Image = Nothing
                BTNBar3.Image = Nothing
                BTNSymbol3.Image = Nothing
                CCBarType(2) = 0
                CCBarType(3) = 0
                DateField3.Text = "none"
                Symbol3Level.Visible = False
                Symbol3VerticalLevelLabel.Visible = False
                Symbol3Note.Visible = False
                Symbol3TextLabel.Visible = False
                Symbol3NoteLabel.Visible = False
                Symbol3Text1.Visible = False
                Symbol3Text2.Visible = False
                Symbol3Text3.Visible = False
                Symbol3Type.Visible = False
                Symbol3TypeLabel.Visible = False
            Else
                DateField3.Text = GetFullUpperCaseText(Trim(CCDateField(3)), CCDateField(3))
                Symbol3Level.Visible = True
                Symbol3VerticalLevelLabel.Visible = True
                Symbol3Note.Visible = True
                Symbol3TextLabel.Visible = True
                Symbol3NoteLabel.Visible = True
                Symbol3Text1.Visible = True
                Symbol3Text2.Visible = True
                Symbol3Text3.Visible = True
                Symbol3Type.Visible = True
                Symbol3TypeLabel.Visible = True
            End If
            If LCase(CCDateField(4)) = "none" Then
                BTNSymbol4.Image = Nothing
                BTNBar3.Image = Nothing
                BTNBar4.Image = Nothing
                CCBarType(3) = 0
                CCBarType(4) = 0
                DateField4.Text = "none"
                Symbol4Level.Visible = False
                Symbol4VerticalLevelLabel.Visible = False
                Symbol4Note.Visible = False
                Symbol4TextLabel.Visible = False
                Symbol4NoteLabel.Visible = False
                Symbol4Text1.Visible = False
                Symbol4Text2.Visible = False
                Symbol4Text3.Visible = False
                Symbol4Type.Visible = False
                Symbol4TypeLabel.Visible = False
            Else
                DateField4.Text = GetFullUpperCaseText(Trim(CCDateField(4)), CCDateField(4))
                Symbol4Level.Visible = True
                Symbol4VerticalLevelLabel.Visible = True
                Symbol4Note.Visible = True
                Symbol4TextLabel.Visible = True
                Symbol4NoteLabel.Visible = True
                Symbol4Text1.Visible = True
                Symbol4Text2.Visible = True
                Symbol4Text3.Visible = True
                Symbol4Type.Visible = True
                Symbol4TypeLabel.Visible = True
            End If
            If LCase(CCDateField(5)) = "none" Then
                BTNBar4.Image = Nothing
                BTNBar5.Image = Nothing
                BTNSymbol5.Image = Nothing
                CCBarType(4) = 0
                CCBarType(5) = 0
                DateField5.Text = "none"
                Symbol5Level.Visible = False
                Symbol5VerticalLevelLabel.Visible = False
                Symbol5Note.Visible = False
                Symbol5TextLabel.Visible = False
                Symbol5NoteLabel.Visible = False
                Symbol5Text1.Visible = False
                Symbol5Text2.Visible = False
                Symbol5Text3.Visible = False
                Symbol5Type.Visible = False
                Symbol5TypeLabel.Visible = False
            Else
                DateField5.Text = GetFullUpperCaseText(Trim(CCDateField(5)), CCDateField(5))
                Symbol5Level.Visible = True
                Symbol5VerticalLevelLabel.Visible = True
                Symbol5Note.Visible = True
                Symbol5TextLabel.Visible = True
                Symbol5NoteLabel.Visible = True
                Symbol5Text1.Visible = True
                Symbol5Text2.Visible = True
                Symbol5Text3.Visible = True
                Symbol5Type.Visible = True
                Symbol5TypeLabel.Visible = True
            End If
            If LCase(CCDateField(6)) = "none" Then
                BTNSymbol6.Image = Nothing
                BTNBar5.Image = Nothing
                BTNBar6.Image = Nothing
                CCBarType(5) = 0
                CCBarType(6) = 0
                DateField6.Text = "none"
                Symbol6Level.Visible = False
                Symbol6VerticalLevelLabel.Visible = False
                Symbol6Note.Visible = False
                Symbol6TextLabel.Visible = False
                Symbol6NoteLabel.Visible = False
                Symbol6Text1.Visible = False
                Symbol6Text2.Visible = False
                Symbol6Text3.Visible = False
                Symbol6Type.Visible = False
                Symbol6TypeLabel.Visible = False
            Else
                DateField6.Text = GetFullUpperCaseText(Trim(CCDateField(6)), CCDateField(6))
                Symbol6Level.Visible = True
                Symbol6VerticalLevelLabel.Visible = True
                Symbol6Note.Visible = True
                Symbol6TextLabel.Visible = True
                Symbol6NoteLabel.Visible = True
                Symbol6Text1.Visible = True
                Symbol6Text2.Visible = True
                Symbol6Text3.Visible = True
                Symbol6Type.Visible = True
                Symbol6TypeLabel.Visible = True
            End If
            If LCase(CCDateField(7)) = "none" Then
                CCBarType(6) = 0
                BTNSymbol7.Image = Nothing
                BTNBar6.Image = Nothing
                DateField7.Text = "none"
                Symbol7Level.Visible = False
                Symbol7VerticalLevelLabel.Visible = False
                Symbol7Note.Visible = False
                Symbol7TextLabel.Visible = False
                Symbol7NoteLabel.Visible = False
                Symbol7Text1.Visible = False
                Symbol7Text2.Visible = False
                Symbol7Text3.Visible = False
                Symbol7Type.Visible = False
                Symbol7TypeLabel.Visible = False
            Else
                Symbol7Level.Visible = True
                Symbol7VerticalLevelLabel.Visible = True
                Symbol7Note.Visible = True
                Symbol7TextLabel.Visible = True
                Symbol7NoteLabel.Visible = True
                Symbol7Text1.Visible = True
                Symbol7Text2.Visible = True
                Symbol7Text3.Visible = True
                Symbol7Type.Visible = True
                Symbol7TypeLabel.Visible = True
                DateField7.Text = GetFullUpperCaseText(Trim(CCDateField(7)), CCDateField(7))
            End If
            ' For any slot whose trimmed date field is "none", the date box is blanked, replacing
            ' the "none" written above.
            For index As Integer = 1 To 7
                Dim sval As String = CCDateField(index)
                If sval Is Nothing Then sval = ""
                Dim dateFieldLower As String = LCase(Trim(sval))
                If dateFieldLower = "none" Then
                    Select Case index
                        Case 1
                            DateField1.Text = ""
                        Case 2
                            DateField2.Text = ""
                        Case 3
                            DateField3.Text = ""
                        Case 4
                            DateField4.Text = ""
                        Case 5
                            DateField5.Text = ""
                        Case 6
                            DateField6.Text = ""
                        Case 7
                            DateField7.Text = ""
                    End Select
                End If
            Next
            ' Disposes each picture built in this pass that is no longer on any button; Image does
            ' not override Equals, so Array.IndexOf compares by reference.
            Dim shownImages() As Image = ButtonImages()
            For Each newImage As Image In newImages
                If newImage IsNot Nothing AndAlso Array.IndexOf(shownImages, newImage) < 0 Then newImage.Dispose()
            Next

        Catch ex As Exception
            ' Any exception skips the remaining steps, leaving controls partly updated, and is
            ' logged.
            Logerrormessage("Exception: " & ex.Message, "FormXLSCustomConstructs")
        End Try
    End Sub
    ''' <summary>
    ''' Thirteen entries: symbol buttons 1–7, then bar buttons 1–6; used only as a set for disposal
    ''' checks.
    ''' </summary>
    Private Function ButtonImages() As Image()
        Return {BTNSymbol1.Image, BTNSymbol2.Image, BTNSymbol3.Image, BTNSymbol4.Image, BTNSymbol5.Image,
                BTNSymbol6.Image, BTNSymbol7.Image, BTNBar1.Image, BTNBar2.Image, BTNBar3.Image,
                BTNBar4.Image, BTNBar5.Image, BTNBar6.Image}
    End Function
    ''' <summary>
    ''' With ModalUse set the form is only hidden. Otherwise the symbology form is recreated if it
    ''' was never made or has been disposed, then shown through ShowNextXLSForm.
    ''' </summary>
    Sub CancelCustomConstructsForm()   'close this form and show XLSWizardChooseSymbologyx
        If ModalUse Then Me.Hide() : Exit Sub
        If FormXLSWizardChooseSymbologyx Is Nothing OrElse FormXLSWizardChooseSymbologyx.IsDisposed Then
            FormXLSWizardChooseSymbologyx = New FormXLSWizardChooseSymbology
        End If
        ShowNextXLSForm(FormXLSWizardChooseSymbologyx, Me)
    End Sub
    ''' <summary>
    ''' Normalises the percent-complete field name with FixedUpText; results shorter than 3
    ''' characters fall back to "percentcomplete". Only this path saves; Cancel and the title-bar
    ''' close just leave.
    ''' </summary>
    Private Sub WIZOKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZOKBUTTON.Click
        PercentCompleteField = FixedUpText(CBPercentCompleteField.Text)
        If Len(PercentCompleteField) < 3 Then PercentCompleteField = "percentcomplete"
        SaveCustomConstructSettings()
        CancelCustomConstructsForm()
    End Sub
    ''' <summary>
    ''' A user close is cancelled, so the form is kept rather than disposed, and is routed through
    ''' the same exit as Cancel. Other close reasons proceed.
    ''' </summary>
    Private Sub HandleTitleBarClose(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            CancelCustomConstructsForm()
        End If
    End Sub
    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        CancelCustomConstructsForm()
    End Sub
    ''' <summary>
    ''' Set by callers to make leaving the form hide it only, and to open the editors as dialogs.
    ''' </summary>
    Public ModalUse As Boolean = False
    ''' <summary>
    ''' Records the slot in a shared variable before opening the editor; the editor form is reused
    ''' unless it is missing or disposed.
    ''' </summary>
    Private Sub ShowSymbolEditor(which As Integer)
        WhichCustomConstructSymbol = which
        If FormXLSCustomConstructChooseSymbolx Is Nothing OrElse FormXLSCustomConstructChooseSymbolx.IsDisposed Then
            FormXLSCustomConstructChooseSymbolx = New FormXLSCustomConstructChooseSymbol
        End If
        ShowEditor(FormXLSCustomConstructChooseSymbolx)
    End Sub
    Private Sub ShowBarEditor(which As Integer)
        WhichCustomConstructConnector = which
        If FormXLSCustomConstructsChooseBarx Is Nothing OrElse FormXLSCustomConstructsChooseBarx.IsDisposed Then
            FormXLSCustomConstructsChooseBarx = New FormXLSCustomConstructsChooseBar
        End If
        ShowEditor(FormXLSCustomConstructsChooseBarx)
    End Sub
    ''' <summary>
    ''' Shows the editor as a dialog owned by this form when this form is modal or ModalUse is set,
    ''' otherwise through ShowNextXLSForm. Errors are logged, not raised.
    ''' </summary>
    Private Sub ShowEditor(editor As Form)
        Try
            If Me.Modal OrElse ModalUse Then
                editor.TopMost = False
                editor.ShowDialog(Me)
            Else
                ShowNextXLSForm(editor, Me)
            End If
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "FormXLSCustomConstructs.ShowEditor")
        End Try
    End Sub

    ''' <summary>
    ''' Each symbol button opens the symbol editor for its own slot number, 1 to 7.
    ''' </summary>
    Private Sub BTNSymbol1_Click(sender As Object, e As EventArgs) Handles BTNSymbol1.Click
        ShowSymbolEditor(1)
    End Sub
    Private Sub BTNSymbol2_Click(sender As Object, e As EventArgs) Handles BTNSymbol2.Click
        ShowSymbolEditor(2)
    End Sub
    Private Sub BTNSymbol3_Click(sender As Object, e As EventArgs) Handles BTNSymbol3.Click
        ShowSymbolEditor(3)
    End Sub
    Private Sub BTNSymbol4_Click(sender As Object, e As EventArgs) Handles BTNSymbol4.Click
        ShowSymbolEditor(4)
    End Sub
    Private Sub BTNSymbol5_Click(sender As Object, e As EventArgs) Handles BTNSymbol5.Click
        ShowSymbolEditor(5)
    End Sub
    Private Sub BTNSymbol6_Click(sender As Object, e As EventArgs) Handles BTNSymbol6.Click
        ShowSymbolEditor(6)
    End Sub
    Private Sub BTNSymbol7_Click(sender As Object, e As EventArgs) Handles BTNSymbol7.Click
        ShowSymbolEditor(7)
    End Sub
    ''' <summary>
    ''' Each bar button opens the bar editor for its own bar number, 1 to 6.
    ''' </summary>
    Private Sub BTNBar1_Click(sender As Object, e As EventArgs) Handles BTNBar1.Click
        ShowBarEditor(1)
    End Sub
    Private Sub BTNBar2_Click(sender As Object, e As EventArgs) Handles BTNBar2.Click
        ShowBarEditor(2)
    End Sub
    Private Sub BTNBar3_Click(sender As Object, e As EventArgs) Handles BTNBar3.Click
        ShowBarEditor(3)
    End Sub
    Private Sub BTNBar4_Click(sender As Object, e As EventArgs) Handles BTNBar4.Click
        ShowBarEditor(4)
    End Sub
    Private Sub BTNBar5_Click(sender As Object, e As EventArgs) Handles BTNBar5.Click
        ShowBarEditor(5)
    End Sub
    Private Sub BTNBar6_Click(sender As Object, e As EventArgs) Handles BTNBar6.Click
        ShowBarEditor(6)
    End Sub

    ''' <summary>
    ''' A second Load handler that only applies the card styling; FRMCustomConstructs_Load also
    ''' handles Load.
    ''' </summary>
    Private Sub FormXLSCustomConstructs_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        XLSCardStyle.MakeCard(Me)
    End Sub
End Class

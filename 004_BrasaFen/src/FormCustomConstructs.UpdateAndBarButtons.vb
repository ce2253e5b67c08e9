' Fills the custom-construct form from shared arrays and routes its buttons to the next forms.
' UpdateSymbolsAndBarsCustomConstruct copies the level, texts, note and type of seven symbol slots
' into numbered controls. It then sets the symbol and bar button images and blanks or hides the
' slots whose date field is "none". GetCCMilestonesObject picks which milestones object the
' lookups use from ProjectInterfaceType, and Getcustomsymbolandconnectorbitmapnames calls it
' before filling the toolbox level and bitmap-name arrays. Each bar button records its index and
' opens the bar chooser, OK saves and opens a form chosen by ProjectInterfaceType, and Cancel or
' closing the form cancels.
Imports BrasaFen

Partial Public Class FormCustomConstructs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes every visible part of the form from the CC arrays. It reads CCMilestonesObject but
    ''' does not choose it, so GetCCMilestonesObject must already have set it. It also writes to
    ''' shared state, because CCToolboxLevel(1..7) and some CCBarType entries are changed here.
    ''' </summary>
    Sub UpdateSymbolsAndBarsCustomConstruct()
        Dim symbolheight As Integer = BTNSymbol1.Height
        Dim symbolwidth As Integer = BTNSymbol1.Width
        Dim symbollevel As Integer
        ' The Select below assigns svlevel on every branch, so this starting value never carries
        ' from one slot to the next.
        Dim svlevel As String = "Middle"
        ' Slot i feeds the controls named Symbol{i}... and reads index i of each CC array, so the
        ' loop bound matches the seven sets of controls.
        For i = 1 To 7 'default levels
            Dim symboltype As String
            ' The shape's "usage" property is what ends up in the SymbolnType box.
            symboltype = CCMilestonesObject.gettoolboxsymbolproperty(CCSymShape(i), "usage")
            symbollevel = CCLevel(i)
            ' CCToolboxLevel(i) is given the construct's own level, not the looked-up value. If
            ' the lookup on the next line throws, the assignment is skipped, the old value stays
            ' and the error is only logged.
            Try
                Dim toolboxlevel As Integer = CCMilestonesObject.gettoolboxsymbolproperty(CCLevel(i), "VerticalLevel")
                CCToolboxLevel(i) = symbollevel
            Catch ex As Exception
                Logerrormessage("Exception: " & ex.Message, "FormCustomConstructs")
            End Try
            Try
                ' Turns the numeric offset into display text. For example, CCLevel(i) = -2 gives
                ' "Middle -2", 3 gives "Middle +3", and anything outside -5..5, such as 7, falls
                ' back to "Middle".
                Select Case symbollevel
                    Case -5
                        svlevel = "Middle -5"
                    Case -4
                        svlevel = "Middle -4"
                    Case -3
                        svlevel = "Middle -3"
                    Case -2
                        svlevel = "Middle -2"
                    Case -1
                        svlevel = "Middle -1"
                    Case 0
                        svlevel = "Middle"
                    Case 1
                        svlevel = "Middle +1"
                    Case 2
                        svlevel = "Middle +2"
                    Case 3
                        svlevel = "Middle +3"
                    Case 4
                        svlevel = "Middle +4"
                    Case 5
                        svlevel = "Middle +5"
                    Case Else
                        svlevel = "Middle"
                End Select
            Catch ex As Exception
                Logerrormessage("Exception: " & ex.Message, "FormCustomConstructs")
            End Try

            ' Each slot has its own named controls rather than a control array, so every index
            ' needs its own branch. Adding an eighth slot means adding a case here and controls on
            ' the form.
            Select Case i
                Case 1
                    Symbol1Level.Text = svlevel
                    Symbol1Text1.Text = CCSymText1(i)
                    Symbol1Text2.Text = CCSymText2(i)
                    Symbol1Text3.Text = CCSymText3(i)
                    Symbol1Note.Text = CCSymbolNote(i)
                    Symbol1Type.Text = symboltype
                Case 2
                    Symbol2Level.Text = svlevel
                    Symbol2Text1.Text = CCSymText1(i)
                    Symbol2Text2.Text = CCSymText2(i)
                    Symbol2Text3.Text = CCSymText3(i)
                    Symbol2Note.Text = CCSymbolNote(i)
                    Symbol2Type.Text = symboltype
                Case 3
                    Symbol3Level.Text = svlevel
                    Symbol3Text1.Text = CCSymText1(i)
                    Symbol3Text2.Text = CCSymText2(i)
                    Symbol3Text3.Text = CCSymText3(i)
                    Symbol3Note.Text = CCSymbolNote(i)
                    Symbol3Type.Text = symboltype
                Case 4
                    Symbol4Level.Text = svlevel
                    Symbol4Text1.Text = CCSymText1(i)
                    Symbol4Text2.Text = CCSymText2(i)
                    Symbol4Text3.Text = CCSymText3(i)
                    Symbol4Note.Text = CCSymbolNote(i)
                    Symbol4Type.Text = symboltype
                Case 5
                    Symbol5Level.Text = svlevel
                    Symbol5Text1.Text = CCSymText1(i)
                    Symbol5Text2.Text = CCSymText2(i)
                    Symbol5Text3.Text = CCSymText3(i)
                    Symbol5Note.Text = CCSymbolNote(i)
                    Symbol5Type.Text = symboltype
                Case 6
                    Symbol6Level.Text = svlevel
                    Symbol6Text1.Text = CCSymText1(i)
                    Symbol6Text2.Text = CCSymText2(i)
                    Symbol6Text3.Text = CCSymText3(i)
                    Symbol6Note.Text = CCSymbolNote(i)
                    Symbol6Type.Text = symboltype
                Case 7
                    Symbol7Level.Text = svlevel
                    Symbol7Text1.Text = CCSymText1(i)
                    Symbol7Text2.Text = CCSymText2(i)
                    Symbol7Text3.Text = CCSymText3(i)
                    Symbol7Note.Text = CCSymbolNote(i)
                    Symbol7Type.Text = symboltype
            End Select
        Next i
        ' All image and date handling sits in one Try. An exception at any step skips every later
        ' button and visibility update and is only logged.
        Try
            BTNSymbol1.Image = SymbolPicture(1)
            BTNSymbol2.Image = SymbolPicture(2)
            BTNSymbol3.Image = SymbolPicture(3)
            BTNSymbol4.Image = SymbolPicture(4)
            BTNSymbol5.Image = SymbolPicture(5)
            BTNSymbol6.Image = SymbolPicture(6)
            BTNSymbol7.Image = SymbolPicture(7)
            ' Bar j lies between symbol j and symbol j+1. That is why a "none" date below clears
            ' the bars on both sides of its symbol.
            BTNBar1.Image = BarPicture(1)
            BTNBar2.Image = BarPicture(2)
            BTNBar3.Image = BarPicture(3)
            BTNBar4.Image = BarPicture(4)
            BTNBar5.Image = BarPicture(5)
            BTNBar6.Image = BarPicture(6)
            ' A bar type of 0 means the bar has no image, and its button gets the mapped default
            ' back colour.
            If CCBarType(1) = 0 Then
                BTNBar1.Image = Nothing
                BTNBar1.BackColor = MapBack(DefaultBackColor, False)
            End If
            If CCBarType(2) = 0 Then
                BTNBar2.Image = Nothing
                BTNBar2.BackColor = MapBack(DefaultBackColor, False)
            End If
            If CCBarType(3) = 0 Then
                BTNBar3.Image = Nothing
                BTNBar3.BackColor = MapBack(DefaultBackColor, False)
            End If
            If CCBarType(4) = 0 Then
                BTNBar4.Image = Nothing
                BTNBar4.BackColor = MapBack(DefaultBackColor, False)
            End If
            If CCBarType(5) = 0 Then
                BTNBar5.Image = Nothing
                BTNBar5.BackColor = MapBack(DefaultBackColor, False)
            End If
            If CCBarType(6) = 0 Then
                BTNBar6.Image = Nothing
                BTNBar6.BackColor = MapBack(DefaultBackColor, False)
            End If
            ' Matching is case-insensitive through LCase but not trimmed, so " none" is treated as
            ' a date. Slot 1 only loses bar 1 and its symbol image: its controls stay visible and
            ' CCBarType(1) is left as it was.
            If LCase(CCDateField(1)) = "none" Then
                BTNBar1.Image = Nothing
                BTNSymbol1.Image = Nothing
                DateField1.Text = "none"
            Else
                DateField1.Text = GetFullUpperCaseText(Trim(CCDateField(1)), CCDateField(1))
            End If
            ' Slots 2 to 6 follow one pattern. For example, DateField 4 = "None" clears bars 3 and
            ' 4 and symbol 4, sets CCBarType(3) and CCBarType(4) to 0, shows "none", and hides
            ' every symbol-4 control.
            If LCase(CCDateField(2)) = "none" Then
                BTNBar1.Image = Nothing
                BTNBar2.Image = Nothing
                BTNSymbol2.Image = Nothing
                ' These zeros are written back to the shared array after the back-colour resets
                ' above have already run. The reset for these bars therefore happens only on a
                ' later call.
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
                ' The Else branch turns the controls visible again, so a slot hidden on an earlier
                ' call reappears once its date is no longer "none".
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
            ' Slot 7 has a bar only on its left, so it clears just bar 6 and CCBarType(6).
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
        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "FormCustomConstructs")
        End Try
    End Sub


    ''' <summary>
    ''' Closing the window takes the same cancel path as the Cancel button.
    ''' </summary>
    Private Sub FRMCustomConstructs_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CancelCustomConstructsForm()
    End Sub

    ''' <summary>
    ''' The two link modes use the linking object, and every other mode uses the temporary object.
    ''' The comparisons go through LCase, so mixed-case mode names still match.
    ''' </summary>
    Sub GetCCMilestonesObject()
        If LCase(ProjectInterfaceType) = "linktaskrowdialog" Or LCase(ProjectInterfaceType) = "linktaskrow" Then
            CCMilestonesObject = objMilestonesLinking
        Else
            CCMilestonesObject = objmilestonestemp
        End If
        If LCase(ProjectInterfaceType) = "refresh" Then
            CCMilestonesObject = objmilestonestemp
        End If
    End Sub

    ''' <summary>
    ''' GetCCMilestonesObject runs first so the three lookup loops query the object that matches the
    ''' current mode.
    ''' </summary>
    Sub Getcustomsymbolandconnectorbitmapnames(symbolheight As Integer)
        GetCCMilestonesObject()
        Try
            Dim i As Integer
            ' Caches the vertical level for toolbox entries 1 to 32.
            ' UpdateSymbolsAndBarsCustomConstruct later overwrites entries 1 to 7 with the
            ' constructs' own levels.
            For i = 1 To 32 'default levels
                CCToolboxLevel(i) = CCMilestonesObject.gettoolboxsymbolproperty(i, "VerticalLevel")
            Next i
            For i = 1 To 32
                ConnectorBitmapNames(i) = CCMilestonesObject.Getconnectorbitmapex(i, 0, 1)
            Next i
            ' There are 64 symbol bitmap names against 32 connector names, and the symbol names
            ' depend on the symbolheight passed in.
            For i = 1 To 64
                SymbolBitmapNames(i) = CCMilestonesObject.getsymbolbitmapex(i, symbolheight)
            Next i
            ' The flag is set only after all three loops finish without an exception.
            bTempfilesloaded = True
        Catch ex As Exception
            ' On failure the flag is not set here, and the arrays keep whatever entries were
            ' filled before the exception.
            Dodebugmessage("1", "Getcustomsymbolandconnectorbitmapnames", objmilestones)
        End Try
    End Sub

    ''' <summary>
    ''' Stores which of the six bars is being edited in the shared WhichCustomConstructConnector,
    ''' then hides this form and shows the bar chooser. The other five bar handlers repeat this with
    ''' their own index.
    ''' </summary>
    Private Sub BTNBar1_Click(sender As Object, e As EventArgs) Handles BTNBar1.Click
        WhichCustomConstructConnector = 1
        SetConnectorProperties()
        Me.Hide()
        FormCustomConstructsChooseBar.Show()
        SetWindowPosbar()
        Exit Sub
    End Sub

    Private Sub BTNBar2_Click(sender As Object, e As EventArgs) Handles BTNBar2.Click
        WhichCustomConstructConnector = 2
        SetConnectorProperties()
        Me.Hide()
        FormCustomConstructsChooseBar.Show()
        SetWindowPosbar()
        Exit Sub
    End Sub

    Private Sub BTNBar3_Click(sender As Object, e As EventArgs) Handles BTNBar3.Click
        WhichCustomConstructConnector = 3
        SetConnectorProperties()
        Me.Hide()
        FormCustomConstructsChooseBar.Show()
        SetWindowPosbar()
        Exit Sub
    End Sub

    Private Sub BTNBar4_Click(sender As Object, e As EventArgs) Handles BTNBar4.Click
        WhichCustomConstructConnector = 4
        SetConnectorProperties()
        Me.Hide()
        FormCustomConstructsChooseBar.Show()
        SetWindowPosbar()
        Exit Sub
    End Sub

    Private Sub BTNBar5_Click(sender As Object, e As EventArgs) Handles BTNBar5.Click
        WhichCustomConstructConnector = 5
        SetConnectorProperties()
        Me.Hide()
        FormCustomConstructsChooseBar.Show()
        SetWindowPosbar()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to BTNBar6 and edits bar 6.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles BTNBar6.Click
        WhichCustomConstructConnector = 6
        SetConnectorProperties()
        Me.Hide()
        FormCustomConstructsChooseBar.Show()
        SetWindowPosbar()
        Exit Sub
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        CancelCustomConstructsForm()
    End Sub

    ''' <summary>
    ''' The settings are saved before this form hides and the next form opens, so the next form
    ''' works with the saved values.
    ''' </summary>
    Private Sub WIZOKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZOKBUTTON.Click
        SaveCustomConstructSettings()
        Dim tempmode As String
        Me.Hide()
        tempmode = ProjectInterfaceType
        ' Unlike GetCCMilestonesObject, these cases match exact lowercase strings, so a
        ' differently cased mode falls through to the symbology wizard. Both link modes go back to
        ' the task-linking form, and the three refresh modes go to the append-tasks form.
        Select Case tempmode
            Case "linktaskrow"
                FormLinkToProjectTasks.Show()
            Case "linktaskrowdialog"
                FormLinkToProjectTasks.Show()
            Case "refresh"
                FormAppendTasks.Show()
            Case "psrefresh", "psrefreshmenu"
                FormAppendTasks.Show()
            Case Else
                FormWizardChooseSymbology.Show()
        End Select

    End Sub

    ''' <summary>
    ''' Applies MakeCard to the form when it loads.
    ''' </summary>
    Private Sub FormCustomConstructs_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MakeCard(Me)
        Exit Sub
    End Sub

End Class

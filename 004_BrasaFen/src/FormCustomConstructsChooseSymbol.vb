' Edits the settings of one custom construct symbol, picked by the shared index
' WhichCustomConstructSymbol, whose values live in shared arrays such as CCSymShape, CCDateField
' and CCLevel. Loading places the form just off FormCustomConstructs, copies the array values and
' shared field lists into checkboxes and combo boxes, and shows the symbol's bitmap. The shape and
' level spinners update the picture and labels as they change. Finish writes every control back
' into the arrays, has FormCustomConstructs refresh, then swaps back to it, while cancel and
' closing only swap back. The flag bFrmCodedSelct2Initialized, set when loading ends, keeps the
' shape handler idle while it is false.
Imports BrasaFen.MPCWizMain
Imports System.IO
Public Class FormCustomConstructsChooseSymbol
    ''' <summary>
    ''' Closing never discards the form here; it is hidden and the parent form is shown again.
    ''' </summary>
    Private Sub FormCustomConstructsChooseSymbol_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Hide()
        FormCustomConstructs.Show()
    End Sub
    Private Sub FormCustomConstructsChooseSymbol_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim CurrentSetting As Integer
        Dim nLayoutLeft As Integer
        Dim nLayoutTop As Integer
        Try
            nLayoutLeft = FormCustomConstructs.Left
            nLayoutTop = FormCustomConstructs.Top
            ' Sits 10 pixels right of and below the parent form's top-left corner.
            Me.Left = nLayoutLeft + 10
            Me.Top = nLayoutTop + 10
        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "FormCustomConstructsChooseSymbol")
        Finally
        End Try

        Try
            SymbolImage.BringToFront()
            ShowSymbolPicture(CCSymShape(WhichCustomConstructSymbol))
            CBDateField.Text = CCDateField(WhichCustomConstructSymbol)
            ' A stored value of 1 means checked; any other value leaves the box clear.
            If CCPercentComplete(WhichCustomConstructSymbol) = 1 Then
                CHKSetPercentComplete.Checked = True
            Else
                CHKSetPercentComplete.Checked = False
            End If
            If CCSymShowNote(WhichCustomConstructSymbol) = 1 Then
                CHKshowsymbolnote.Checked = True
            Else
                CHKshowsymbolnote.Checked = False
            End If
            ' The value 6 means no level override. Checking the box runs
            ' CKOverrideLevel_CheckedChanged, which resets the spinner to 0, so the stored level
            ' is labelled right after.
            If CCLevel(WhichCustomConstructSymbol) = 6 Then
                CHKoverrideLevel.Checked = False
            Else
                CHKoverrideLevel.Checked = True
                Setlevellabel(CCLevel(WhichCustomConstructSymbol))
            End If


            'TEXTLINES
            Try
                ' The shared field name list is built only once, on the first load that finds it
                ' unset.
                If Not bAllFieldsSet Then
                    AddFieldNamesToAllFields()
                End If

                Call CBcustomSymbolText1.Items.Clear()
                Call CBcustomSymbolText2.Items.Clear()
                Call CBcustomSymbolText3.Items.Clear()
                Call CBcustomsymbolnote.Items.Clear()

                ' Each non-blank entry goes into all four text combo boxes. The loop stops at the
                ' first entry shorter than 2 characters or after index 900, so at most 901 names
                ' are added. Any exception here is logged and loading carries on.
                Dim i As Integer = 0
                Do
                    If Len(fieldlist(i)) < 2 Then
                        Exit Do
                    End If
                    Call CBcustomSymbolText1.Items.Add(fieldlist(i))
                    Call CBcustomSymbolText2.Items.Add(fieldlist(i))
                    Call CBcustomSymbolText3.Items.Add(fieldlist(i))
                    Call CBcustomsymbolnote.Items.Add(fieldlist(i))
                    i = i + 1
                Loop While i <= 900
            Catch excpt3 As Exception
                Logerrormessage("E-symtext", "FormCustomConstructsChooseSymbol_Load")
            End Try

            ' The stored texts are set only after the lists are rebuilt, because clearing Items
            ' comes first.
            CBcustomSymbolText1.Text = CCSymText1(WhichCustomConstructSymbol)
            CBcustomSymbolText2.Text = CCSymText2(WhichCustomConstructSymbol)
            CBcustomSymbolText3.Text = CCSymText3(WhichCustomConstructSymbol)
            CBcustomsymbolnote.Text = CCSymbolNote(WhichCustomConstructSymbol)

            ' This runs after the override box is set, because checking that box sets the spinner
            ' to 0. Loading the value earlier would lose it. Levels above 5 or below -5, including
            ' the marker 6, leave the override off.
            CurrentSetting = CCLevel(WhichCustomConstructSymbol)
            If CurrentSetting > 5 Or CurrentSetting < -5 Then
                CHKoverrideLevel.Checked = False
            Else
                UpDownOverrideLevel.Value = CurrentSetting
            End If
            ' Levels outside -5 to 5, including the marker 6, get the label Default.
            Setlevellabel(CurrentSetting)

            ' Called before datefieldlist is read below.
            Setupdatefields()

            Call CBDateField.Items.Clear()
            ' Puts a single "none" at the top. If the list already starts with "none" in any case,
            ' the loop below adds that entry instead, so it still appears only once.
            If LCase(datefieldlist(0)) <> "none" Then
                Call CBDateField.Items.Add("none")
            End If
            ' Reads indices 0 to 91 and skips entries shorter than 2 characters, so at most 92
            ' names are added.
            Dim j As Integer = 0
            Do
                If Len(datefieldlist(j)) > 1 Then
                    Call CBDateField.Items.Add(datefieldlist(j))
                End If
                j = j + 1
            Loop While j <= 91

            ' Enterprise date fields come after the standard ones in the date list.
            Addenterprisedatefieldstocustomdatecontrols()


        Catch excpt As Exception
            Logerrormessage("E-load", "FormCustomConstructsChooseSymbol_Load")
        Finally
            ' Runs even when loading failed, so the shape spinner handler becomes active either
            ' way.
            bFrmCodedSelct2Initialized = True
        End Try
    End Sub
    ''' <summary>
    ''' Symbol numbers outside 1 to 64 are ignored. If the stored bitmap path is blank or the file
    ''' is gone, the parent is asked to rebuild the names, sized to the picture box height minus 2,
    ''' and the lookup is tried once more. If that still gives no usable file, the method returns
    ''' and the current image stays.
    ''' </summary>
    Private Sub ShowSymbolPicture(symbolnumber As Integer)
        If symbolnumber < 1 Or symbolnumber > 64 Then
            Exit Sub
        End If
        Try
            Dim bitmapstring As String
            bitmapstring = Trim(SymbolBitmapNames(symbolnumber))
            If Len(bitmapstring) < 1 OrElse Not IO.File.Exists(bitmapstring) Then
                Call FormCustomConstructs.Getcustomsymbolandconnectorbitmapnames(SymbolImage.Height - 2)
                bitmapstring = Trim(SymbolBitmapNames(symbolnumber))
            End If
            If Len(bitmapstring) < 1 Then
                Exit Sub
            End If
            If Not IO.File.Exists(bitmapstring) Then
                Exit Sub
            End If


            ' Image.FromStream needs its stream to stay open, so the image is copied into a new
            ' Bitmap that can outlive the closed file. The old image is disposed only after the
            ' new one is in place.
            Dim prevImage As Image = SymbolImage.Image
            Using fsTemp As New FileStream(bitmapstring, FileMode.Open, FileAccess.Read)
                Using bmpTemp As Image = Image.FromStream(fsTemp)
                    SymbolImage.Image = New Bitmap(bmpTemp)
                End Using
            End Using
            If prevImage IsNot Nothing Then
                prevImage.Dispose()
            End If

        Catch ex As Exception
            Logerrormessage("E1", "ShowSymbolPicture")
        End Try
    End Sub

    Public Sub Addenterprisedatefieldstocustomdatecontrols()
        ' Enterprise date fields
        Call GetCustomEnterpriseFieldsFromRegistry()
        Try
            If nEnterpriseDateFields > 0 Then
                Dim pass As Integer
                ' The enterprise names are 1-based: entries 1 through nEnterpriseDateFields are
                ' added, and entry 0 is not used.
                For pass = 1 To nEnterpriseDateFields
                    Call CBDateField.Items.Add(EnterpriseDateFieldNames(pass))
                Next
            End If
        Catch excel5 As Exception
            Logerrormessage("1", "addenterprisedatefieldstocustomdatecontrols")
        End Try
    End Sub
    ''' <summary>
    ''' Maps levels -5 to 5 to text relative to "Middle". For example, 3 gives "Middle +3", and any
    ''' other value gives "Default".
    ''' </summary>
    Public Sub Setlevellabel(currentsymbollevel As Integer)
        Try

            Select Case currentsymbollevel
                Case 0
                    LabelOverride.Text = "Middle"
                Case 1
                    LabelOverride.Text = "Middle +1"
                Case 2
                    LabelOverride.Text = "Middle +2"
                Case 3
                    LabelOverride.Text = "Middle +3"
                Case 4
                    LabelOverride.Text = "Middle +4"
                Case 5
                    LabelOverride.Text = "Middle +5"
                Case -1
                    LabelOverride.Text = "Middle -1"
                Case -2
                    LabelOverride.Text = "Middle -2"
                Case -3
                    LabelOverride.Text = "Middle -3"
                Case -4
                    LabelOverride.Text = "Middle -4"
                Case -5
                    LabelOverride.Text = "Middle -5"
                Case Else
                    LabelOverride.Text = "Default"
            End Select
        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "FormCustomConstructsChooseSymbol")
        Finally
        End Try
    End Sub
    Private Sub Toolbox1_ValueChanged(sender As Object, e As EventArgs) Handles UpdownCustomSymbolShape.ValueChanged
        Dim symbolusage As String
        Try
            Dim symbolnumber As Integer
            ' Does nothing until loading has finished, so setting up the spinner does not reload
            ' the picture early.
            If Not bFrmCodedSelct2Initialized Then Exit Sub
            symbolnumber = Convert.ToInt32(UpdownCustomSymbolShape.Value)
            ShowSymbolPicture(symbolnumber)
            ' The usage text comes from the toolbox symbol property "Usage" for the new shape
            ' number.
            symbolusage = CCMilestonesObject.gettoolboxsymbolproperty(symbolnumber, "Usage")
            LabelSymbolType.Text = "Type: " & symbolusage
        Catch ex As Exception
            Logerrormessage("E1", "frmCustomConstructs - Toolbox1_ValueChanged")
        End Try

    End Sub
    Private Sub CKOverrideLevel_CheckedChanged(sender As Object, e As EventArgs) Handles CHKoverrideLevel.CheckedChanged
        ' Checking the box resets the spinner to 0. If the value actually changes,
        ' UpDownOverrideLevel_ValueChanged relabels it. The load code depends on this reset and
        ' sets the stored level after the box is checked.
        If CHKoverrideLevel.Checked Then
            UpDownOverrideLevel.Enabled = True
            LabelLevel.Visible = False
            UpDownOverrideLevel.Value = 0
            UpDownOverrideLevel.Enabled = True
            LabelOverride.Visible = True
        Else
            ' Unchecking disables the spinner and shows LabelLevel in place of the override label.
            ' The hidden label's text is set to "Toolbox level".
            UpDownOverrideLevel.Enabled = False
            LabelOverride.Visible = False
            LabelLevel.Visible = True
            UpDownOverrideLevel.Enabled = False
            LabelOverride.Text = "Toolbox level"
        End If
    End Sub

    Private Sub UpDownOverrideLevel_ValueChanged(sender As Object, e As EventArgs) Handles UpDownOverrideLevel.ValueChanged
        Dim LevelNum As Integer
        ' The spinner value becomes an integer level and is shown through Setlevellabel.
        LevelNum = Convert.ToInt32(UpDownOverrideLevel.Value)
        Setlevellabel(LevelNum)
    End Sub

    ''' <summary>
    ''' Moves the form back to its place beside the parent each time it gets focus, with the same
    ''' offset used on load.
    ''' </summary>
    Private Sub FormCustomConstructsChooseSymbol_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        Dim nLayoutLeft As Integer
        Dim nLayoutTop As Integer
        Try
            nLayoutLeft = FormCustomConstructs.Left
            nLayoutTop = FormCustomConstructs.Top
            Me.Left = nLayoutLeft + 10
            Me.Top = nLayoutTop + 10
        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "FormCustomConstructsChooseSymbol")
        Finally
        End Try
    End Sub

    Private Sub BTNCancel_Click(sender As Object, e As EventArgs)
        Me.Hide()
        FormCustomConstructs.Show()
    End Sub

    ''' <summary>
    ''' Saves the same values in the same order as HANDLEOK.
    ''' </summary>
    Private Sub BTNOK_Click(sender As Object, e As EventArgs)

        CCDateField(WhichCustomConstructSymbol) = CBDateField.Text
        CCSymText1(WhichCustomConstructSymbol) = CBcustomSymbolText1.Text
        CCSymText2(WhichCustomConstructSymbol) = CBcustomSymbolText2.Text
        CCSymText3(WhichCustomConstructSymbol) = CBcustomSymbolText3.Text
        If CHKshowsymbolnote.Checked Then
            CCSymShowNote(WhichCustomConstructSymbol) = 1
        Else
            CCSymShowNote(WhichCustomConstructSymbol) = 0
        End If
        CCSymShape(WhichCustomConstructSymbol) = Convert.ToInt32(UpdownCustomSymbolShape.Value)
        CCSymbolNote(WhichCustomConstructSymbol) = CBcustomsymbolnote.Text
        If CHKSetPercentComplete.Checked Then
            CCPercentComplete(WhichCustomConstructSymbol) = 1
        Else
            CCPercentComplete(WhichCustomConstructSymbol) = 0
        End If

        ' With the override off, 6 is stored, and the load code reads 6 as no override.
        If CHKoverrideLevel.Checked Then
            CCLevel(WhichCustomConstructSymbol) = Convert.ToInt32(UpDownOverrideLevel.Value)
        Else
            CCLevel(WhichCustomConstructSymbol) = 6
        End If

        ' The parent redraws from the arrays just updated, before it is shown again.
        Call FormCustomConstructs.UpdateSymbolsAndBarsCustomConstruct()

        FormCustomConstructs.Show()
        Me.Hide()

    End Sub

    Private Sub BTNHelp_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub TXTCancel_Click(sender As Object, e As EventArgs)
        Me.Hide()
        FormCustomConstructs.Show()
    End Sub

    ''' <summary>
    ''' Copies every control back into the shared arrays at WhichCustomConstructSymbol. Checkboxes
    ''' are stored as 1 or 0, and the level is stored as 6 when there is no override. It then
    ''' refreshes and shows the parent form and hides this one.
    ''' </summary>
    Private Sub HANDLEOK()
        CCDateField(WhichCustomConstructSymbol) = CBDateField.Text
        CCSymText1(WhichCustomConstructSymbol) = CBcustomSymbolText1.Text
        CCSymText2(WhichCustomConstructSymbol) = CBcustomSymbolText2.Text
        CCSymText3(WhichCustomConstructSymbol) = CBcustomSymbolText3.Text
        If CHKshowsymbolnote.Checked Then
            CCSymShowNote(WhichCustomConstructSymbol) = 1
        Else
            CCSymShowNote(WhichCustomConstructSymbol) = 0
        End If
        CCSymShape(WhichCustomConstructSymbol) = Convert.ToInt32(UpdownCustomSymbolShape.Value)
        CCSymbolNote(WhichCustomConstructSymbol) = CBcustomsymbolnote.Text
        If CHKSetPercentComplete.Checked Then
            CCPercentComplete(WhichCustomConstructSymbol) = 1
        Else
            CCPercentComplete(WhichCustomConstructSymbol) = 0
        End If

        ' The spinner value is stored only while the override box is checked.
        If CHKoverrideLevel.Checked Then
            CCLevel(WhichCustomConstructSymbol) = Convert.ToInt32(UpDownOverrideLevel.Value)
        Else
            CCLevel(WhichCustomConstructSymbol) = 6
        End If
        Call FormCustomConstructs.UpdateSymbolsAndBarsCustomConstruct()
        FormCustomConstructs.Show()
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Cancel leaves the shared arrays unchanged and just swaps back to the parent form.
    ''' </summary>
    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        Me.Hide()
        FormCustomConstructs.Show()
    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        ' Finish commits the edits through HANDLEOK.
        HANDLEOK()
    End Sub
    ''' <summary>
    ''' A second Load handler applies the card style to this form.
    ''' </summary>
    Private Sub FormCustomConstructsChooseSymbol_CardLoad(sender As Object, e As EventArgs) Handles Me.Load
        MPCCardStyleD.MakeCard(Me)
    End Sub
End Class

' Handlers and helpers for a form that edits up to seven symbol slots and their connectors, whose
' settings live in shared CC-prefixed arrays indexed 1 to 7. Clicking a symbol button stores the
' slot number in WhichCustomConstructSymbol. SetSymbolProperties then copies that slot's array
' values into the symbol chooser form, this form hides, and the chooser is shown 10 pixels right
' of and below this form's corner. Loading a template file replaces the symbol and connector
' images and rebuilds the buttons. Saving joins each array into one comma-separated string per
' property, and both cancel and OK return to a form chosen by ProjectInterfaceType.
Option Explicit On
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCGlobals
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCWizFns
Imports BrasaFen.MPCFormsFns
Imports System.IO
Imports System.Management

Partial Public Class FormCustomConstructs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user pick a file, loads it into CCmilestonesobject and regenerates the images sized
    ''' to the buttons. Both template flags are set only after every step succeeds, and any
    ''' exception clears them. UpdateSymbolsAndBarsCustomConstruct runs after the Try whether the
    ''' dialog was cancelled, succeeded or failed, so the buttons are rebuilt from whatever state is
    ''' current.
    ''' </summary>
    Private Sub BTNLoadTemplate_Click(sender As Object, e As EventArgs) Handles BTNLoadTemplate.Click
        FNname = "frmCoded_Button1_Click"
        ' load a milestones professional file as a template for coded symbols and bars
        Dim mpname As String, hmpname As Integer
        Dim dlg1 As New OpenFileDialog

        dlg1.Filter = "Milestones Professional|*.mlr;*.mlq;*.mlp;*.mlj;*.mlh;*.mlg"
        dlg1.Title = "Select a Milestones Professional File"

        Try
            If dlg1.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' import a code area from a file selected by the user
                mpname = dlg1.FileName
                ' The path is saved before loading, so it is kept even if loading the file then
                ' throws.
                Saveregistrysetting("codedsymbolsandbarstemplate", mpname)  ' save incase we need to restore

                CCmilestonesobject.loadfile(mpname)

                KillTempFiles()

                hmpname = BTNSymbol1.Height
                Dim wmpname As Integer = BTNSymbol1.Width
                hmpname = BTNBar1.Height
                wmpname = BTNBar1.Width
                ' recreate the button pictures in the new size, then display them
                Getcustomsymbolandconnectorbitmapnames(BTNSymbol1.Height - 2)
                Refreshpictures()
                ' The integer and boolean flags are set together here and cleared together in the
                ' Catch, so they stay in agreement.
                IusingCustomCodedTemplate = 1
                BUsingCustomConstructTemplate = True
            End If

        Catch ex As Exception
            LogErrorMessage("E1", FNname)
            IusingCustomCodedTemplate = 0
            BUsingCustomConstructTemplate = False
        End Try
        ' set up the buttons for the new graphic images
        UpdateSymbolsAndBarsCustomConstruct()
    End Sub

    ''' <summary>
    ''' The slot number has to be set before SetSymbolProperties, because that routine reads every
    ''' value from the arrays at this index.
    ''' </summary>
    Private Sub Symbol1_Click(sender As Object, e As EventArgs) Handles BTNSymbol1.Click
        WhichCustomConstructSymbol = 1
        SetSymbolProperties()
        Me.Hide()
        FormCustomConstructsChooseSymbol.Show()
        ' Positioning runs after Show, so the chooser is moved once it is visible.
        SetWindowPosSymbol()
    End Sub


    ''' <summary>
    ''' Places the chooser at this form's top-left corner plus 10 pixels each way. For example, this
    ''' form at (200,150) puts the chooser at (210,160). Exceptions are logged rather than raised.
    ''' </summary>
    Public Sub SetWindowPosSymbol()
        ' makes FormCustomConstructsChooseSymbol appear near this form

        Try

            Dim xformCustomConstructs As Integer = Me.Left
            Dim yformCustomConstructs As Integer = Me.Top

            FormCustomConstructsChooseSymbol.Left = xformCustomConstructs + 10
            FormCustomConstructsChooseSymbol.Top = yformCustomConstructs + 10


        Catch ex As Exception
            Dim mess As String = "Exception: " & ex.Message
            Logerrormessage(mess, "FormCustomConstructs")
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same 10-pixel offset rule for the bar chooser that SetWindowPosSymbol uses for the
    ''' symbol chooser.
    ''' </summary>
    Public Sub SetWindowPosbar()
        ' makes FormCustomConstructsChooseBar appear near this form

        Try

            Dim xformCustomConstructs As Integer = Me.Left
            Dim yformCustomConstructs As Integer = Me.Top

            FormCustomConstructsChooseBar.Left = xformCustomConstructs + 10
            FormCustomConstructsChooseBar.Top = yformCustomConstructs + 10

        Catch ex As Exception
            Dim mess As String = "Exception: " & ex.Message
            Logerrormessage(mess, "FormCustomConstructs")
        End Try

    End Sub


    ''' <summary>
    ''' Both link-task values lead to FormLinkToProjectTasks, and both refresh values lead to
    ''' FormAppendTasks. Any other value, including an empty one, leads to the symbology wizard.
    ''' Nothing is saved here, so the arrays keep any edits in memory without writing them.
    ''' </summary>
    Public Sub CancelCustomConstructsForm()
        ' chose the menu on the formwizardchoosesymbology form
        Me.Hide()
        Select Case ProjectInterfaceType
            Case "linktaskrow"
                FormLinkToProjectTasks.Show()
            Case "linktaskrowdialog"
                FormLinkToProjectTasks.Show()
            Case "refresh"
                FormAppendTasks.Show()
            Case "psrefresh"
                FormAppendTasks.Show()
            Case Else
                FormWizardChooseSymbology.Show()
        End Select

        Exit Sub

    End Sub
    Private Sub BTNCancel_Click(sender As Object, e As EventArgs)
        CancelCustomConstructsForm()
    End Sub

    ''' <summary>
    ''' Saves before hiding and then routes exactly as CancelCustomConstructsForm does, so a change
    ''' to the routing has to be made in both places.
    ''' </summary>
    Private Sub BTNOK_Click(sender As Object, e As EventArgs)
        SaveCustomConstructSettings()
        Me.Hide()

        Select Case ProjectInterfaceType
            Case "linktaskrow"
                FormLinkToProjectTasks.Show()
            Case "linktaskrowdialog"
                FormLinkToProjectTasks.Show()
            Case "refresh"
                FormAppendTasks.Show()
            Case "psrefresh"
                FormAppendTasks.Show()
            Case Else
                FormWizardChooseSymbology.Show()
        End Select
    End Sub

    ''' <summary>
    ''' Produces one string per property with seven comma-separated fields in slot order, slot 1
    ''' first. For example, shapes 3, 5 and then five zeros give "3,5,0,0,0,0,0".
    ''' </summary>
    Public Sub SaveCustomConstructSettings()
        Dim fdatefield As String, nfield As Integer
        Dim psymshape As String, psymtext1 As String, psymtext2 As String, psymtext3 As String,
pbartype As String, psymshownote As String, psyspercentcomplete As String,
ilevels As String, psymnote As String

        psymshape = CCSymShape(1)
        fdatefield = CCDateField(1)
        psymtext1 = CCSymText1(1)
        psymtext2 = CCSymText2(1)
        psymtext3 = CCSymText3(1)
        psymnote = CCSymbolNote(1)
        pbartype = CCBarType(1)
        ilevels = CCLevel(1)
        psymshownote = CCSymShowNote(1)
        psyspercentcomplete = CCPercentComplete(1)

        ' The combo text goes through FixedUpText, and any result shorter than three characters
        ' falls back to "percentcomplete".
        PercentCompleteField = FixedUpText(CBPercentCompleteField.Text)
        If Len(PercentCompleteField) < 3 Then PercentCompleteField = "percentcomplete"

        ' Only slot 1's empty text fields become "none". Slots 2 to 7 are appended as they are, so
        ' an empty later slot leaves adjacent commas, as in "none,,Start".
        If fdatefield = "" Then fdatefield = "none"
        If psymtext1 = "" Then psymtext1 = "none"
        If psymtext2 = "" Then psymtext2 = "none"
        If psymtext3 = "" Then psymtext3 = "none"
        If psymnote = "" Then psymnote = "none"

        pbartype = CCBarType(1)
        ' The bound of 7 matches the seven symbol buttons, and each pass appends one slot to every
        ' string with a leading comma.
        For nfield = 2 To 7  ' MaxSymbolsInConstruct
            psymshownote = psymshownote & "," & CCSymShowNote(nfield)
            pbartype = pbartype & "," & CCBarType(nfield)
            psyspercentcomplete = psyspercentcomplete & "," & CCPercentComplete(nfield)
            ilevels = ilevels & "," & CCLevel(nfield)
            psymshape = psymshape & "," & CCSymShape(nfield)
            fdatefield = fdatefield & "," & CCDateField(nfield)
            psymtext1 = psymtext1 & "," & CCSymText1(nfield)
            psymtext2 = psymtext2 & "," & CCSymText2(nfield)
            psymtext3 = psymtext3 & "," & CCSymText3(nfield)
            psymnote = psymnote & "," & CCSymbolNote(nfield)

        Next nfield


        ' Each of the eleven values goes to Saveregistrysetting under a fixed key name.
        Saveregistrysetting("PercentCompleteField", PercentCompleteField)
        Saveregistrysetting("CCSymShowNoteString", psymshownote)
        Saveregistrysetting("CCPercentCompleteString", psyspercentcomplete)
        Saveregistrysetting("CCSymShapeString", psymshape)
        Saveregistrysetting("CCDateFieldString", fdatefield)
        Saveregistrysetting("CCSymText1String", psymtext1)
        Saveregistrysetting("CCSymText2String", psymtext2)
        Saveregistrysetting("CCSymText3String", psymtext3)
        Saveregistrysetting("CCBarTypeString", pbartype)
        Saveregistrysetting("CCSymNoteSTring", psymnote)
        Saveregistrysetting("CCLevelString", ilevels)

    End Sub

    ''' <summary>
    ''' Fills the symbol chooser's controls from the arrays at WhichCustomConstructSymbol. The
    ''' percent-complete box is ticked only when the stored value equals 1. The preview image is
    ''' looked up through SymbolBitmapNames by shape number and sized to the picture box.
    ''' </summary>
    Public Sub SetSymbolProperties()
        ' which symbol off this construction are we setting the properties for'
        Try
            If CCPercentComplete(WhichCustomConstructSymbol) = 1 Then
                FormCustomConstructsChooseSymbol.CHKSetPercentComplete.Checked = True
            Else
                FormCustomConstructsChooseSymbol.CHKSetPercentComplete.Checked = False
            End If
            FormCustomConstructsChooseSymbol.SymbolImage.Image = ToolboxPicture(SymbolBitmapNames(CCSymShape(WhichCustomConstructSymbol)), FormCustomConstructsChooseSymbol.SymbolImage.Size)
            FormCustomConstructsChooseSymbol.UpdownCustomSymbolShape.Value = CCSymShape(WhichCustomConstructSymbol)
            FormCustomConstructsChooseSymbol.CBDateField.Text = CCDateField(WhichCustomConstructSymbol)
            FormCustomConstructsChooseSymbol.CBcustomSymbolText1.Text = CCSymText1(WhichCustomConstructSymbol)
            FormCustomConstructsChooseSymbol.CBcustomSymbolText2.Text = CCSymText2(WhichCustomConstructSymbol)
            FormCustomConstructsChooseSymbol.CBcustomSymbolText3.Text = CCSymText3(WhichCustomConstructSymbol)
            FormCustomConstructsChooseSymbol.CBcustomsymbolnote.Text = CCSymbolNote(WhichCustomConstructSymbol)
            '  set default level to none
            If CCLevel(WhichCustomConstructSymbol) = 6 Then
                '  no level override
                FormCustomConstructsChooseSymbol.CHKoverrideLevel.Checked = False
            Else
                ' A level of 6 means no override, so the checkbox is cleared and the up-down keeps
                ' its old value. Any other level ticks the box, sets the up-down and updates the
                ' label. A level outside the up-down's range throws, and the Catch logs it.
                FormCustomConstructsChooseSymbol.CHKoverrideLevel.Checked = True
                FormCustomConstructsChooseSymbol.UpDownOverrideLevel.Value = CCLevel(WhichCustomConstructSymbol)
                FormCustomConstructsChooseSymbol.Setlevellabel(CCLevel(WhichCustomConstructSymbol))
            End If

        Catch ex As Exception
            Dim mess As String = "Exception: " & ex.Message
            Logerrormessage(mess, "FormCustomConstructs")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the bar chooser from CCBarType at WhichCustomConstructConnector. A positive type shows
    ''' its connector image and selects the choose-connector option. Zero or a negative type shows
    ''' the no-connector image, selects that option and stores 0, so -1 becomes 0.
    ''' </summary>
    Public Sub SetConnectorProperties()

        Try

            FormCustomConstructsChooseBar.UPDOWNToolbox1.Value = CCBarType(WhichCustomConstructConnector)
            Select Case CCBarType(WhichCustomConstructConnector)
                Case Is > 0
                    ' Unlike the symbol preview, the connector image is requested with Nothing as
                    ' its size.
                    FormCustomConstructsChooseBar.BTNBar1.Image = ToolboxPicture(ConnectorBitmapNames(CCBarType(WhichCustomConstructConnector)), Nothing)
                    FormCustomConstructsChooseBar.RBNoConnector.Checked = False
                    FormCustomConstructsChooseBar.RBChooseConnector.Checked = True
                    FormCustomConstructsChooseBar.UPDOWNToolbox1.Value = CCBarType(WhichCustomConstructConnector)
                Case Else  ' <= 0
                    FormCustomConstructsChooseBar.BTNBar1.Image = FormCustomConstructsChooseBar.noconnector.Image
                    FormCustomConstructsChooseBar.RBNoConnector.Checked = True
                    FormCustomConstructsChooseBar.RBChooseConnector.Checked = False
                    CCBarType(WhichCustomConstructConnector) = 0
            End Select

        Catch ex As Exception
            Dim mess As String = "Exception: " & ex.Message
            Logerrormessage(mess, "FormCustomConstructs")
        End Try

    End Sub

    ''' <summary>
    ''' Works like the slot 1 handler, except that this form hides before the slot is set, then the
    ''' chooser is filled, shown and positioned.
    ''' </summary>
    Private Sub BTNSymbol2_Click(sender As Object, e As EventArgs) Handles BTNSymbol2.Click
        Me.Hide()
        WhichCustomConstructSymbol = 2
        SetSymbolProperties()

        FormCustomConstructsChooseSymbol.Show()
        SetWindowPosSymbol()
    End Sub

    Private Sub BTNSymbol3_Click(sender As Object, e As EventArgs) Handles BTNSymbol3.Click
        Me.Hide()
        WhichCustomConstructSymbol = 3
        SetSymbolProperties()
        FormCustomConstructsChooseSymbol.Show()
        SetWindowPosSymbol()
    End Sub

    Private Sub BTNSymbol4_Click(sender As Object, e As EventArgs) Handles BTNSymbol4.Click
        Me.Hide()
        WhichCustomConstructSymbol = 4
        SetSymbolProperties()
        FormCustomConstructsChooseSymbol.Show()
        SetWindowPosSymbol()
    End Sub

    Private Sub BTNSymbol5_Click(sender As Object, e As EventArgs) Handles BTNSymbol5.Click
        Me.Hide()
        WhichCustomConstructSymbol = 5
        SetSymbolProperties()
        FormCustomConstructsChooseSymbol.Show()
        SetWindowPosSymbol()
    End Sub

    Private Sub BTNSymbol6_Click(sender As Object, e As EventArgs) Handles BTNSymbol6.Click
        Me.Hide()
        WhichCustomConstructSymbol = 6
        SetSymbolProperties()
        FormCustomConstructsChooseSymbol.Show()
        SetWindowPosSymbol()
    End Sub

    ''' <summary>
    ''' Slot 7 is the last slot, matching the upper bound of the loop in
    ''' SaveCustomConstructSettings.
    ''' </summary>
    Private Sub BTNSymbol7_Click(sender As Object, e As EventArgs) Handles BTNSymbol7.Click
        Me.Hide()
        WhichCustomConstructSymbol = 7
        SetSymbolProperties()
        FormCustomConstructsChooseSymbol.Show()
        SetWindowPosSymbol()
    End Sub

End Class

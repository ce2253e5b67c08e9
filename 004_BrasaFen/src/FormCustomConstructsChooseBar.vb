' Lets the user pick a connector bar for one of six bar slots on FormCustomConstructs, with the
' slot given by WhichCustomConstructConnector. Load reads the stored choice from CCBarType, then
' sets the radio buttons and the up-down control. The up-down value redraws the preview on BTNBar1
' from ConnectorBitmapNames. The finish button runs HANDLEOK, which writes the choice back to
' CCBarType and copies the preview image onto that slot's button on FormCustomConstructs. Every
' exit path hides this form and shows FormCustomConstructs again, but only HANDLEOK stores
' anything.
Imports BrasaFen

Public Class FormCustomConstructsChooseBar
    Private Sub BTNCancel_Click(sender As Object, e As EventArgs)
        'End Button
        Me.Hide()
        FormCustomConstructs.Show()
    End Sub

    Private Sub UPDOWNToolbox1_ValueChanged(sender As Object, e As EventArgs) Handles UPDOWNToolbox1.ValueChanged
        Try
            ' Value 0 means no connector, so the noconnector picture is shown. Any other value is
            ' an index into ConnectorBitmapNames: for example, 3 draws the picture named by
            ' ConnectorBitmapNames(3). If the lookup throws, the error is logged and the preview
            ' keeps its previous image.
            Dim bitmaptodraw As Integer = Convert.ToInt32(UPDOWNToolbox1.Value)
            If bitmaptodraw = 0 Then
                BTNBar1.Image = noconnector.Image
            Else
                BTNBar1.Image = FormCustomConstructs.ToolboxPicture(ConnectorBitmapNames(bitmaptodraw), Size.Empty)
            End If
        Catch ex As Exception
            Logerrormessage("E1", "codedselect2Toolbox1_ValueChanged")
        End Try
    End Sub

    Private Sub FormCustomConstructsChooseBar_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Hide()
        FormCustomConstructs.Show()
    End Sub

    Private Sub FormCustomConstructsChooseBar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This is set before the Try so that if the lookup below throws, barnumber stays 0 and a
        ' later switch to choosing a connector starts at row 1.
        barnumber = 0

        Try
            'set initial state
            barnumber = CCBarType(WhichCustomConstructConnector)
            If barnumber > 0 Then
                BTNBar1.BackgroundImage = FormCustomConstructs.ToolboxPicture(ConnectorBitmapNames(barnumber), Size.Empty)
                RBNoConnector.Checked = False
                RBChooseConnector.Checked = True
                ' This runs after the radio buttons change, because unchecking RBNoConnector
                ' redraws the preview from the old up-down value. Setting Value afterwards leaves
                ' the preview showing the stored bar.
                UPDOWNToolbox1.Value = barnumber
            Else
                BTNBar1.BackgroundImage = noconnector.Image
                RBChooseConnector.Checked = False
                RBNoConnector.Checked = True
                ' Any stored value that is not positive, such as -1, is written back as 0, so
                ' CCBarType only ever holds 0 for no connector.
                CCBarType(WhichCustomConstructConnector) = 0
            End If
        Catch ex As Exception
            Logerrormessage("E1", "frmCustomConstructsChooseBar_Load")
        End Try
    End Sub

    Private Sub RBNoConnector_CheckedChanged(sender As Object, e As EventArgs) Handles RBNoConnector.CheckedChanged
        Try
            If RBNoConnector.Checked Then
                ' Only the foreground Image is cleared. A BackgroundImage set during Load stays
                ' visible.
                BTNBar1.Image = Nothing
                UPDOWNToolbox1.Enabled = False
            Else
                UPDOWNToolbox1.Enabled = True
                ' The field barnumber is only set in Load, here and in HANDLEOK, so while it is still 0,
                ' switching to a bar starts at row 1.
                If barnumber = 0 Then
                    barnumber = 1
                    UPDOWNToolbox1.Value = 1
                End If
                ' The picture follows the current up-down value.
                UPDOWNToolbox1_ValueChanged(UPDOWNToolbox1, EventArgs.Empty)
            End If

        Catch ex As Exception
            Logerrormessage("E1", "rbNoConnector_CheckedChanged")
        End Try
    End Sub

    Private Sub FormCustomConstructsChooseBar_GotFocus(sender As Object, e As EventArgs) Handles MyBase.GotFocus
        Try
            Dim x As Integer = FormCustomConstructs.Left
            Dim y As Integer = FormCustomConstructs.Top
            ' Places this form 10 pixels right of and below FormCustomConstructs. It repeats on
            ' every focus, so the form follows its owner if that form moved.
            Me.Left = x + 10
            Me.Top = y + 10
        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "FormCustomConstructsChooseBar")
        End Try
    End Sub

    Private Sub BTNCancel_Click_1(sender As Object, e As EventArgs)
        'END BUTTON
        Me.Hide()
        FormCustomConstructs.Show()
    End Sub

    Private Sub TXTCancel_Click(sender As Object, e As EventArgs)
        'LEAVE THIS FORM
        Me.Hide()
        FormCustomConstructs.Show()
    End Sub

    ''' <summary>
    ''' Holds the chosen bar row for the current slot, where 0 means no connector.
    ''' </summary>
    Private barnumber As Integer

    Private Sub HANDLEOK()
        Try
            ' The radio button takes priority: with no connector checked, 0 is stored whatever the
            ' up-down shows.
            If RBNoConnector.Checked Then
                barnumber = 0
            Else
                barnumber = Convert.ToInt32(UPDOWNToolbox1.Value)
            End If

            ' The value is stored before the Select, so a slot number outside 1 to 6 still updates
            ' CCBarType but changes no button.
            CCBarType(WhichCustomConstructConnector) = barnumber
            ' All six cases do the same thing to their own button. For 0, the image is cleared and
            ' the back color is reset through MapBack with the control default. Otherwise the
            ' button takes the preview image.
            Select Case WhichCustomConstructConnector
                Case 1
                    If barnumber = 0 Then
                        FormCustomConstructs.BTNBar1.Image = Nothing
                        FormCustomConstructs.BTNBar1.BackColor = MapBack(System.Windows.Forms.Control.DefaultBackColor, False)
                    Else
                        FormCustomConstructs.BTNBar1.Image = BTNBar1.Image
                    End If
                Case 2
                    If barnumber = 0 Then
                        FormCustomConstructs.BTNBar2.Image = Nothing
                        FormCustomConstructs.BTNBar2.BackColor = MapBack(System.Windows.Forms.Control.DefaultBackColor, False)
                    Else
                        FormCustomConstructs.BTNBar2.Image = BTNBar1.Image
                    End If
                Case 3
                    If barnumber = 0 Then
                        FormCustomConstructs.BTNBar3.Image = Nothing
                        FormCustomConstructs.BTNBar3.BackColor = MapBack(System.Windows.Forms.Control.DefaultBackColor, False)
                    Else
                        FormCustomConstructs.BTNBar3.Image = BTNBar1.Image
                    End If
                Case 4
                    If barnumber = 0 Then
                        FormCustomConstructs.BTNBar4.Image = Nothing
                        FormCustomConstructs.BTNBar4.BackColor = MapBack(System.Windows.Forms.Control.DefaultBackColor, False)
                    Else
                        FormCustomConstructs.BTNBar4.Image = BTNBar1.Image
                    End If
                Case 5
                    If barnumber = 0 Then
                        FormCustomConstructs.BTNBar5.Image = Nothing
                        FormCustomConstructs.BTNBar5.BackColor = MapBack(System.Windows.Forms.Control.DefaultBackColor, False)
                    Else
                        FormCustomConstructs.BTNBar5.Image = BTNBar1.Image
                    End If
                Case 6
                    If barnumber = 0 Then
                        FormCustomConstructs.BTNBar6.Image = Nothing
                        FormCustomConstructs.BTNBar6.BackColor = MapBack(System.Windows.Forms.Control.DefaultBackColor, False)
                    Else
                        FormCustomConstructs.BTNBar6.Image = BTNBar1.Image
                    End If
            End Select
            ' This is reached only if nothing above threw. On an error the message is logged and
            ' this form stays open.
            Me.Hide()
            FormCustomConstructs.Show()
        Catch ex As Exception
            Logerrormessage("E1", "frmCustomConstructsChooseBar_OK")
        End Try
    End Sub

    Private Sub TXTHelp_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        'LEAVE THIS FORM
        Me.Hide()
        FormCustomConstructs.Show()
    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        HANDLEOK()
    End Sub

    Private Sub FormCustomConstructsChooseBar_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MPCCardStyleD.MakeCard(Me)
    End Sub

End Class

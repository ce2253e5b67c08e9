' Lets the user choose which numbered connector bar, or no bar, a custom construct uses, and
' stores the choice in CCBarType at index WhichCustomConstructConnector. Each time the form loads
' or becomes visible, it moves next to FormXLSCustomConstructsx and copies the stored value into
' the radio buttons and the up-down control. The up-down control and the radio buttons keep
' barnumber current and redraw the preview through ShowBar. Only the finish button writes
' barnumber back, while cancel and the title-bar close discard the edit, and all three paths hide
' the form and return to the parent form.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices.ComTypes
Imports VB = Microsoft.VisualBasic

Public Class FormXLSCustomConstructsChooseBar
    Dim barnumber As Integer
    Dim mInitialized As Boolean
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load
        PositionNextToParent()
        PopulateFromConstruct()
        mInitialized = True
    End Sub
    Private Sub Form_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then
            PositionNextToParent()
            PopulateFromConstruct()
        End If
    End Sub
    Private Sub Form_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        PositionNextToParent()
    End Sub
    Private Sub PositionNextToParent()
        ' Errors here, such as the parent not existing yet, are ignored and the form keeps its
        ' current position.
        Try
            Me.Left = FormXLSCustomConstructsx.Left + 10
            Me.Top = FormXLSCustomConstructsx.Top + 10
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A number of 0 or less leaves the button with no image, and a failed bitmap load is treated
    ''' the same way.
    ''' </summary>
    Private Sub ShowBar(ByVal number As Integer)
        BTNBar1.BackgroundImage = Nothing
        Dim resizedbitmap As Image = Nothing
        If number > 0 Then
            Try
                resizedbitmap = FormXLSCustomConstructs.ToolboxPicture(ConnectorBitmapNames(number), FormXLSCustomConstructs.BarPictureUnscaled)
            Catch ex As Exception
                resizedbitmap = Nothing
            End Try
        End If
        ' The new image is assigned before the old one is disposed, so the button never holds a
        ' disposed image.
        Dim oldImage As Image = BTNBar1.Image
        BTNBar1.Image = resizedbitmap
        If oldImage IsNot Nothing Then oldImage.Dispose()
        BTNBar1.Invalidate()
    End Sub
    Private Sub PopulateFromConstruct()
        Try
            ' Setting the radio buttons and the up-down value below raises their change handlers,
            ' which also update barnumber and the preview.
            barnumber = CCBarType(WhichCustomConstructConnector)
            If barnumber > 0 Then
                RBNoConnector.Checked = False
                RBChooseConnector.Checked = True
                Try
                    ' A stored number outside the up-down range throws here and is ignored, but
                    ' the preview below still shows that stored number.
                    UPDOWNToolbox1.Value = barnumber
                Catch ex As Exception
                End Try
                ShowBar(barnumber)
            Else
                RBChooseConnector.Checked = False
                RBNoConnector.Checked = True
                ShowBar(0)
            End If
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSCustomConstructsChooseBar.PopulateFromConstruct")
        End Try
    End Sub
    Private Sub UPDOWNToolbox1_ValueChanged(sender As Object, e As EventArgs) Handles UPDOWNToolbox1.ValueChanged
        Try
            barnumber = Convert.ToInt32(UPDOWNToolbox1.Value)
            ShowBar(barnumber)
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSCustomConstructsChooseBar - ValueChanged")
        End Try
    End Sub
    Private Sub RBNoConnector_CheckedChanged(sender As Object, e As EventArgs) Handles RBNoConnector.CheckedChanged
        Try
            If RBNoConnector.Checked Then
                ShowBar(0)
                UPDOWNToolbox1.Enabled = False
            Else
                UPDOWNToolbox1.Enabled = True
                ' Switching away from no connector with no bar chosen starts at bar 1, so a real
                ' bar is shown, never an empty preview.
                If barnumber = 0 Then
                    barnumber = 1
                    UPDOWNToolbox1.Value = 1
                End If
                ShowBar(barnumber)
            End If
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSCustomConstructsChooseBar - RBNoConnector")
        End Try
    End Sub
    Private Sub HANDLEOK()
        Try
            ' With no connector chosen, 0 is stored whatever the up-down control shows.
            If RBNoConnector.Checked Then
                barnumber = 0
            Else
                barnumber = Convert.ToInt32(UPDOWNToolbox1.Value)
            End If
            CCBarType(WhichCustomConstructConnector) = barnumber
            Hide()
            ReturnToParent()
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSCustomConstructsChooseBar_OK")
        End Try
    End Sub
    Private Sub ReturnToParent()
        ' A closed parent form is rebuilt, so there is always a form to show after this one hides.
        If FormXLSCustomConstructsx Is Nothing OrElse FormXLSCustomConstructsx.IsDisposed Then
            FormXLSCustomConstructsx = New FormXLSCustomConstructs
        End If
        FormXLSCustomConstructsx.UpdateSymbolsAndBarsCustomConstruct()
        FormXLSCustomConstructsx.Show()
    End Sub
    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        HANDLEOK()
    End Sub
    Private Sub HandleTitleBarClose(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' A user close is cancelled and the form is only hidden, so the instance stays usable and
        ' nothing is saved. Other close reasons let the form close normally.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
            ReturnToParent()
        End If
    End Sub
    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        Me.Hide()
        ReturnToParent()
    End Sub
    Private Sub FormXLSCustomConstructsChooseBar_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        XLSCardStyle.MakeCard(Me)
    End Sub
End Class

Public Class FormXLSBuildProgress

  Public Canceled As Boolean = False
  Public ItemWord As String = "Task"

  ''' <summary>
  ''' Not started until the first UpdateStatus, so the first call always pumps.
  ''' </summary>
  Private ReadOnly mPumpClock As New Stopwatch

  Public Sub New()
    Text = "Building chart"
    ApplyXLSFormIcon(Me)
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterScreen
    MaximizeBox = False
    MinimizeBox = False
    ControlBox = False
    ShowInTaskbar = False
    TopMost = True
    BackColor = Color.White
    Font = New Font("Segoe UI", 9.0!)
    AutoScaleDimensions = New SizeF(7.0!, 15.0!)
    AutoScaleMode = AutoScaleMode.Dpi
    ClientSize = New Size(320, 112)

    'lblStatus
    lblStatus = New Label
    lblStatus.AutoSize = False
    lblStatus.TextAlign = ContentAlignment.MiddleCenter
    lblStatus.Location = New Point(20, 22)
    lblStatus.Size = New Size(280, 24)
    lblStatus.Text = "Preparing..."
    Controls.Add(lblStatus)

    'btnCancel
    btnCancel = New Button
    btnCancel.Text = "Cancel"
    btnCancel.Size = New Size(90, 30)
    ' (320 - 90) \ 2 = 115 centers the button in the client width.
    btnCancel.Location = New Point((ClientSize.Width - 90) \ 2, 62)
    AddHandler btnCancel.Click, AddressOf OnCancelClick
    Controls.Add(btnCancel)

    XLSTheme.Apply(Me)
  End Sub

  Private Sub OnCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ' Cancel only sets the flag. This form never closes itself; the build loop must notice the
    ' flag through UpdateStatus.
    Canceled = True
    btnCancel.Enabled = False
    lblStatus.Text = "Canceling..."
  End Sub

  Public Function UpdateStatus(ByVal current As Integer, ByVal total As Integer) As Boolean
    'Throttle the message pump: once canceled, report it at once; otherwise
    'only handle Windows messages if the last pump was at least 200 ms ago,
    'which limits the pumps to 5 per second.
    If Canceled Then Return True
    ' Calls 50 ms apart update the label on about every fourth call. Skipped calls return False
    ' without handling clicks.
    If mPumpClock.IsRunning AndAlso mPumpClock.ElapsedMilliseconds < 200 Then
      Return False
    End If
    mPumpClock.Restart()
    If Not Canceled Then
      lblStatus.Text = ItemWord & " " & current & " of " & total
    End If
    ' The Cancel click is handled only during this pump, so the returned flag can turn True here.
    Application.DoEvents()
    Return Canceled
  End Function

  Public Sub SetMessage(ByVal msg As String)
    'set the status text to a specific message.
    'Not throttled, so the message is visible when it first appears
    If Not Canceled Then lblStatus.Text = msg
    ' Pumps on every call, even after cancel.
    Application.DoEvents()
  End Sub

End Class

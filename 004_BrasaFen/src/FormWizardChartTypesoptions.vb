' Lets the user pick which field drives the chart's bar values. The date and number radio buttons
' set MPCWizMain.spibartype and refill CBEV with matching choices. Each choice is normalized,
' stored in the shared spibarstring and written to the registry key "spibarstring". Confirming
' hides this form and shows FormWizardChartTypes again.
Imports BrasaFen
Imports BrasaFen.MPCWizMain

Public Class FormWizardChartTypesoptions
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Lowercasing and removing spaces turns a shown item such as "Number 3" into "number3",
        ' the same form the number radio button lists.
        spibarstring = LCase(Replace(CBEV.Text, " ", ""))
        Saveregistrysetting("spibarstring", spibarstring)
        Me.Hide()
        FormWizardChartTypes.Show()
    End Sub
  Private Sub FormWizardChartTypesEVoptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    MPCCardStyle.ApplySourceIcon(Me)
    ' Places the form 500 and 200 units right of and below the shared Milesxpos/Milesypos point;
    ' the zero width and height are ignored because only Location is specified.
    Me.SetBounds(SmarterC1INT(Milesxpos + 500), SmarterC1INT(Milesypos + 200), 0, 0, BoundsSpecified.Location)
    Me.TopMost = True
    Dim iNumber As Integer
    For iNumber = 1 To 20
      Call CBEV.Items.Add("Number " & Trim(Str(iNumber)))
    Next iNumber
  End Sub
  Private Sub RBEVPBdatefieldforstatus_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBEVPBdatefieldforstatus.CheckedChanged
    If RBEVPBdatefieldforstatus.Checked Then
      MPCWizMain.spibartype = "date"
      CBEV.Items.Clear()
      Dim iNumber As Integer
      For iNumber = 1 To 10
        CBEV.Items.Add("date" & CStr(iNumber))
      Next iNumber
      CBEV.Text = "date1"
      MPCWizMain.spibarstring="date1"
      Saveregistrysetting("spibarstring", "date1")
    End If
  End Sub

  Private Sub rbnumber_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbnumber.CheckedChanged
    Dim iNumber As Integer
    ' Does nothing until bChartTypesInitialized is set, so a change raised before then neither
    ' refills the list nor overwrites the saved setting.
    If bChartTypesInitialized Then
      If rbnumber.Checked Then
        MPCWizMain.spibartype = "number"
        CBEV.Items.Clear()
        Call CBEV.Items.Add("spi")
        For iNumber = 1 To 20
          Call CBEV.Items.Add("number" & CStr(iNumber))
        Next iNumber
        MPCWizMain.spibarstring = "spi"
        CBEV.Text = "spi"
        Saveregistrysetting("spibarstring", "spi")
      End If
    End If
  End Sub

  Private Sub CBEV_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBEV.SelectedIndexChanged
    spibarstring = LCase(Replace(CBEV.Text, " ", ""))
    Saveregistrysetting("spibarstring", spibarstring)
  End Sub
  Private Sub FormWizardChartTypesoptions_ThemeLoad(sender As Object, e As EventArgs) Handles MyBase.Load
    MPCTheme.Apply(Me)
  End Sub
End Class

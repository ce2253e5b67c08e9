' Shows the summary chart options and keeps the vertical scatter symbols checkbox in step with the
' shared iScatterSymbolsonPresentationTimeline value, stored under the setting name of the same
' name. Button2 reads the checkbox back and returns to FormWizardChartTypes.
Imports BrasaFen.MPCWizMain
Imports BrasaFen

Public Class FormWizardChartTypessummaryoptions
  Private Sub FormWizardChartTypessummaryoptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    MPCCardStyle.ApplySourceIcon(Me)
    Me.TopMost = True
    Me.SetBounds(SmarterC1INT(Milesxpos + 500), SmarterC1INT(Milesypos + 200), 0, 0, BoundsSpecified.Location)
    'scatter symbols
    iScatterSymbolsonPresentationTimeline = SetCheckBoxValue(CHKscattersymbolsvertically, "iScatterSymbolsonPresentationTimeline")
    ' For non-XML files the symbol count list is hidden and the vertical option is shown only for
    ' the presentationtimeline template; for XML files this code leaves both controls as they are.
    If Not BrasaFen.MPCMain.bIsFileXML Then
      Me.CBScatterChartNumSyms.Visible = False
      If ptemplatename = "presentationtimeline" Then
        Me.CHKscattersymbolsvertically.Visible = True
      Else
        Me.CHKscattersymbolsvertically.Visible = False
      End If
    End If
  End Sub

  Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
    'scatter symbols
    iScatterSymbolsonPresentationTimeline = Getcheckboxvalue(Me.CHKscattersymbolsvertically, "iScatterSymbolsonPresentationTimeline")

    'scatter symbols
    iScatterSymbolsonPresentationTimeline = Getcheckboxvalue(Me.CHKscattersymbolsvertically, "iScatterSymbolsonPresentationTimeline")

    Me.Hide()
    FormWizardChartTypes.Show()
  End Sub
  Private Sub FormWizardChartTypessummaryoptions_ThemeLoad(sender As Object, e As EventArgs) Handles MyBase.Load
    MPCTheme.Apply(Me)
  End Sub
End Class

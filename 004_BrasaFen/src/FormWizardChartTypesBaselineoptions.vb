' Lets the user tick up to ten baseline checkboxes and turns those choices into shared state that
' the chart-type wizard reads. On load, each box is paired with a string key through
' MPCWizFns.SetCheckBoxValue, and the result goes into a matching MPCFormsFns.iMultipleBaseline
' field. Getmultiplebaselinesettings then re-reads the boxes, counts the ticked ones and, if any
' are ticked, switches the active template to "multiplebaselines". It runs both on load and on the
' button, which then returns to FormWizardChartTypes. When the open file is XML, the boxes are
' hidden and the settings step is skipped.
Option Strict Off
Option Explicit On
Imports System.Diagnostics.CodeAnalysis
Imports BrasaFen.BrasaFen
Imports BrasaFen.Milesclassdefn

Partial Public Class FormWizardChartTypesBaselineoptions
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Re-reads the boxes before leaving so that ticks changed while the form was open reach
        ' the shared fields and the template choice.
        Getmultiplebaselinesettings()

        Me.Hide()
        FormWizardChartTypes.Show()

    End Sub
	
	
	Private Sub FormChartTypesBaselineoptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MPCCardStyle.ApplySourceIcon(Me)
        Me.TopMost = True
		' Places the form 500 right and 200 down from the stored Milesxpos/Milesypos, so Milesxpos
		' 100 gives X 600. Width and height of 0 are ignored because only X and Y are specified.
		Call Me.SetBounds(BrasaFen.MPCWizFns.SmarterC1INT(MPCFormsFns.Milesxpos + 500), BrasaFen.MPCWizFns.SmarterC1INT(MPCFormsFns.Milesypos + 200), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)

		' All ten are shown first so that a form reused after an XML file, which hides them below,
		' shows them again.
		CHKBaseline.Visible = True
		CHKBaseline1.Visible = True
		CHKBaseline2.Visible = True
		CHKBaseline3.Visible = True
		CHKBaseline4.Visible = True
		CHKBaseline5.Visible = True
		CHKBaseline6.Visible = True
		CHKBaseline7.Visible = True
		CHKBaseline8.Visible = True
		CHKBaseline9.Visible = True

		' Each key string must match the one paired with the same box in
		' Getmultiplebaselinesettings.
		MPCFormsFns.iMultipleBaseline = MPCWizFns.SetCheckBoxValue(CHKBaseline, "iMultbase")
		MPCFormsFns.iMultipleBaseline1 = MPCWizFns.SetCheckBoxValue(CHKBaseline1, "iMultBase1")
		MPCFormsFns.iMultipleBaseline2 = MPCWizFns.SetCheckBoxValue(CHKBaseline2, "iMultBase2")
		MPCFormsFns.iMultipleBaseline3 = MPCWizFns.SetCheckBoxValue(CHKBaseline3, "iMultBase3")
		MPCFormsFns.iMultipleBaseline4 = MPCWizFns.SetCheckBoxValue(CHKBaseline4, "iMultBase4")
		MPCFormsFns.iMultipleBaseline5 = MPCWizFns.SetCheckBoxValue(CHKBaseline5, "iMultBase5")
		MPCFormsFns.iMultipleBaseline6 = MPCWizFns.SetCheckBoxValue(CHKBaseline6, "iMultBase6")
		MPCFormsFns.iMultipleBaseline7 = MPCWizFns.SetCheckBoxValue(CHKBaseline7, "iMultBase7")
		MPCFormsFns.iMultipleBaseline8 = MPCWizFns.SetCheckBoxValue(CHKBaseline8, "iMultBase8")
		MPCFormsFns.iMultipleBaseline9 = MPCWizFns.SetCheckBoxValue(CHKBaseline9, "iMultBase9")

		' Called on load as well, so opening this form can already switch the template when saved
		' choices have ticks.
		Getmultiplebaselinesettings()

		' The boxes are still loaded and assigned above, but for XML files they are hidden.
		' Getmultiplebaselinesettings also returns early, leaving the flags as loaded.
		If BrasaFen.MPCMain.bIsFileXML = True Then
			CHKBaseline.Visible = False
			CHKBaseline1.Visible = False
			CHKBaseline2.Visible = False
			CHKBaseline3.Visible = False
			CHKBaseline4.Visible = False
			CHKBaseline5.Visible = False
			CHKBaseline6.Visible = False
			CHKBaseline7.Visible = False
			CHKBaseline8.Visible = False
			CHKBaseline9.Visible = False
		End If


	End Sub

    Sub Getmultiplebaselinesettings()

        Dim sTemp As String
        If BrasaFen.MPCMain.bIsFileXML = True Then
            Exit Sub
        End If

        ' Reset on every call so that repeated calls do not add up. With boxes 0, 3 and 7 ticked,
        ' the count ends at 3.
        MPCFormsFns.iNumberofMultBaselines = 0

        MPCFormsFns.iMultipleBaseline = MPCWizFns.Getcheckboxvalue(CHKBaseline, "iMultbase")
        If MPCFormsFns.iMultipleBaseline = 1 Then
            MPCFormsFns.iNumberofMultBaselines = MPCFormsFns.iNumberofMultBaselines + 1
        End If

        MPCFormsFns.iMultipleBaseline1 = MPCWizFns.Getcheckboxvalue(CHKBaseline1, "iMultBase1")
        If MPCFormsFns.iMultipleBaseline1 = 1 Then
            MPCFormsFns.iNumberofMultBaselines = MPCFormsFns.iNumberofMultBaselines + 1
        End If

        MPCFormsFns.iMultipleBaseline2 = MPCWizFns.Getcheckboxvalue(CHKBaseline2, "iMultBase2")
        If MPCFormsFns.iMultipleBaseline2 = 1 Then
            MPCFormsFns.iNumberofMultBaselines = MPCFormsFns.iNumberofMultBaselines + 1
        End If

        MPCFormsFns.iMultipleBaseline3 = MPCWizFns.Getcheckboxvalue(CHKBaseline3, "iMultBase3")
        If MPCFormsFns.iMultipleBaseline3 = 1 Then
            MPCFormsFns.iNumberofMultBaselines = MPCFormsFns.iNumberofMultBaselines + 1
        End If

        MPCFormsFns.iMultipleBaseline4 = MPCWizFns.Getcheckboxvalue(CHKBaseline4, "iMultBase4")
        If MPCFormsFns.iMultipleBaseline4 = 1 Then
            MPCFormsFns.iNumberofMultBaselines = MPCFormsFns.iNumberofMultBaselines + 1
        End If

        MPCFormsFns.iMultipleBaseline5 = MPCWizFns.Getcheckboxvalue(CHKBaseline5, "iMultBase5")
        If MPCFormsFns.iMultipleBaseline5 = 1 Then
            MPCFormsFns.iNumberofMultBaselines = MPCFormsFns.iNumberofMultBaselines + 1
        End If

        MPCFormsFns.iMultipleBaseline6 = MPCWizFns.Getcheckboxvalue(CHKBaseline6, "iMultBase6")
        If MPCFormsFns.iMultipleBaseline6 = 1 Then
            MPCFormsFns.iNumberofMultBaselines = MPCFormsFns.iNumberofMultBaselines + 1
        End If

        MPCFormsFns.iMultipleBaseline7 = MPCWizFns.Getcheckboxvalue(CHKBaseline7, "iMultBase7")
        If MPCFormsFns.iMultipleBaseline7 = 1 Then
            MPCFormsFns.iNumberofMultBaselines = MPCFormsFns.iNumberofMultBaselines + 1
        End If

        MPCFormsFns.iMultipleBaseline8 = MPCWizFns.Getcheckboxvalue(CHKBaseline8, "iMultBase8")
        If MPCFormsFns.iMultipleBaseline8 = 1 Then
            MPCFormsFns.iNumberofMultBaselines = MPCFormsFns.iNumberofMultBaselines + 1
        End If

        MPCFormsFns.iMultipleBaseline9 = MPCWizFns.Getcheckboxvalue(CHKBaseline9, "iMultBase9")
        If MPCFormsFns.iMultipleBaseline9 = 1 Then
            MPCFormsFns.iNumberofMultBaselines = MPCFormsFns.iNumberofMultBaselines + 1
        End If

        Try

            ' With a count of zero, the current template and its saved settings are left
            ' unchanged.
            If MPCFormsFns.iNumberofMultBaselines > 0 Then
                MPCWizMain.ptemplatename = "multiplebaselines"
                mpcFileOps.LoadTemplate2(MPCWizMain.ptemplatename)

                ' The same template name is kept as origtemplatename and stored under two keys.
                MPCFormsFns.origtemplatename = MPCWizMain.ptemplatename
                sTemp = "ptemplatename"
                MPCFormsFns.Saveregistrysetting(sTemp, MPCWizMain.ptemplatename)
                sTemp = "lasttemplateused"
                MPCFormsFns.Saveregistrysetting(sTemp, MPCWizMain.ptemplatename)

                MPCWizFns.Refreshpictures()

            End If

        Catch ex As Exception
            ' Any exception while loading, saving or refreshing is logged with code E1, and the
            ' flags and count set above stay as they are.
            sTemp = "E1"
            MPCWizFns.Logerrormessage(sTemp, "getmultiplebaselinesettings")
        End Try

    End Sub

    ''' <summary>
    ''' A second Load handler that applies the theme to this form.
    ''' </summary>
    Private Sub FormWizardChartTypesBaselineoptions_ThemeLoad(sender As Object, e As EventArgs) Handles Me.Load
        MPCTheme.Apply(Me)
    End Sub
End Class

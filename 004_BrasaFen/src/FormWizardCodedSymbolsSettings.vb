' Lets the user pick which number field drives each of six coded-symbol settings, plus a column
' heading and a show-bar flag. Callers run LoadValues before showing the form, because Load does
' not fill the controls. LoadValues lists the field choices in each combo box and selects the
' values stored in the registry. OK writes each choice back to the registry and copies it into
' shared fields of MPCCodedFunctions, MPCFormsFns and MPCWizMain. Both buttons hide the form
' rather than close it.
Imports BrasaFen

Public Class FormWizardCodedSymbolsSettings

    Private Sub FormWizardCodedSymbolsSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        MakeCard(Me)

        ' Enter and Escape trigger the OK and Cancel handlers.
        Me.AcceptButton = Me.BTNOK
        Me.CancelButton = Me.BTNCancel

    End Sub

    Public Sub LoadValues()
        Dim FleldToShow As String

        Try

            ' Combo items must exist before ShowField runs, or it has nothing to match against.
            FillNumberFields()

            ShowField(Me.CBMilestoneLevel, Getregistrysetting("codedsymbolsDropDown2", "number1"))
            ShowField(Me.CBToolboxSymbolType, Getregistrysetting("codedsymbolsDropDown3", "number2"))
            ShowField(Me.CBSymbolColor, Getregistrysetting("codedsymbolsDropDown4", "number3"))
            ShowField(Me.CBSymbolSize, Getregistrysetting("codedsymbolsDropDown5", "number4"))
            ShowField(Me.CBSymbolDatePlacement, Getregistrysetting("codedsymbolsDropDown6", "number5"))
            ShowField(Me.CBSymbolTextPlacement, Getregistrysetting("codedsymbolsDropDown7", "number6"))

            Me.TBColumnHeading.Text = Getregistrysetting("codedsymbolscolumnheading", "Projects")
            FleldToShow = "codedsymbolsShowBar"
            ' Only a stored 1 checks the box; 1 is also the default when nothing is stored.
            Me.CHKShowBar.Checked = Getregistrysettinginteger(FleldToShow, "1") = 1

        Catch ex As Exception : Logerrormessage("E1", "FormWizardCodedSymbolsSettings.LoadValues") : End Try

    End Sub

    Private Sub FillNumberFields()
        ' Clearing first keeps repeated LoadValues calls from duplicating entries.
        For Each cb As ComboBox In {Me.CBMilestoneLevel, Me.CBToolboxSymbolType, Me.CBSymbolColor, Me.CBSymbolSize, Me.CBSymbolDatePlacement, Me.CBSymbolTextPlacement}
            cb.Items.Clear()
            For i As Integer = 1 To 20
                cb.Items.Add("Number " & i)
            Next
            For i As Integer = 1 To nEnterpriseNumberFields
                ' Blank enterprise names are skipped, so the list may hold fewer than twenty plus
                ' nEnterpriseNumberFields entries.
                If Len(Trim(EnterpriseNumberFieldNames(i))) > 0 Then cb.Items.Add(EnterpriseNumberFieldNames(i))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Both sides pass through FixedUpText before comparing, so a stored value matches by its
    ''' fixed-up form rather than its exact text. If nothing matches, the stored text still appears
    ''' in the box.
    ''' </summary>
    Private Sub ShowField(cb As ComboBox, stored As String)
        Dim ItemText As String = stored
        Dim wanted As String = FixedUpText(ItemText)

        For Each obj As Object In cb.Items
            ItemText = obj
            If FixedUpText(ItemText) = wanted Then
                cb.SelectedItem = obj
                Return
            End If
        Next

        cb.Text = stored
    End Sub

    ''' <summary>
    ''' A blank box keeps the earlier setting. For example, a blank first box with nothing stored
    ''' saves and returns "number1".
    ''' </summary>
    Private Function SaveField(cb As ComboBox, key As String, fallback As String) As String
        Dim txt As String = Trim(cb.Text)

        If Len(txt) < 1 Then txt = Getregistrysetting(key, fallback)

        Saveregistrysetting(key, txt)

        Return txt

    End Function


    Private Sub BTNOK_Click(sender As Object, e As EventArgs) Handles BTNOK.Click
        Dim FleldName As String
        Dim Fleldvalue As String

        Try

            MPCCodedFunctions.codedsymbolsDropDown2 = SaveField(Me.CBMilestoneLevel, "codedsymbolsDropDown2", "number1")
            MPCCodedFunctions.codedsymbolsDropDown3 = SaveField(Me.CBToolboxSymbolType, "codedsymbolsDropDown3", "number2")
            MPCCodedFunctions.codedsymbolsDropDown4 = SaveField(Me.CBSymbolColor, "codedsymbolsDropDown4", "number3")
            MPCCodedFunctions.codedsymbolsDropDown5 = SaveField(Me.CBSymbolSize, "codedsymbolsDropDown5", "number4")
            MPCCodedFunctions.codedsymbolsDropDown6 = SaveField(Me.CBSymbolDatePlacement, "codedsymbolsDropDown6", "number5")
            MPCCodedFunctions.codedsymbolsDropDown7 = SaveField(Me.CBSymbolTextPlacement, "codedsymbolsDropDown7", "number6")

            MPCFormsFns.codedsymbolscolumnheading = Me.TBColumnHeading.Text
            MPCWizMain.codedsymbolscolumnheading = MPCFormsFns.codedsymbolscolumnheading
            FleldName = "codedsymbolscolumnheading"
            Saveregistrysetting(FleldName, MPCFormsFns.codedsymbolscolumnheading)

            ' Saved as 1 or 0, which LoadValues reads back.
            MPCFormsFns.codedsymbolsShowBar = If(Me.CHKShowBar.Checked, 1, 0)
            MPCWizMain.codedsymbolsShowBar = MPCFormsFns.codedsymbolsShowBar
            FleldName = "codedsymbolsShowBar"
            Fleldvalue = CStr(MPCFormsFns.codedsymbolsShowBar)
            Saveregistrysetting(FleldName, Fleldvalue)

        Catch ex As Exception : Logerrormessage("E1", "FormWizardCodedSymbolsSettings.BTNOK_Click") : End Try

        ' Runs even if saving threw, because the exception is only logged.
        Me.DialogResult = DialogResult.OK
        Me.Hide()

    End Sub

    Private Sub BTNCancel_Click(sender As Object, e As EventArgs) Handles BTNCancel.Click
        ' Cancel saves nothing and leaves the shared fields unchanged.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

End Class

''' <summary>
''' Lets the user review each enterprise field and set its type, keeping the type combo box in step
''' with the shared enterprisefieldtype array. Finish joins the shared field, constant and type
''' arrays into strings, saves them with the count and a loaded flag through Saveregistrysetting,
''' then rebuilds the type lists and shows the main window. Cancel hides the form and calls
''' CleanupAndEnd.
''' </summary>
Public Class FormGetEnterpriseFieldsStatus
    Private Sub FieldName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFieldName.SelectedIndexChanged
        ' The array is read one slot past the combo index, so the first list entry shows
        ' enterprisefieldtype(1).
        cbFieldType.Text = enterprisefieldtype(Me.cbFieldName.SelectedIndex + 1)
    End Sub

    Private Sub FieldType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFieldType.SelectedIndexChanged
        ' Writes the chosen type back with the same one-slot offset used when reading it.
        enterprisefieldtype(Me.cbFieldName.SelectedIndex + 1) = cbFieldType.Text
    End Sub

    Private Sub FormGetEnterpriseFieldsStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub HANDLEOK()
        Dim RetVal As Integer
        Dim efl, ecl, ete As String
        Dim sVal As String
        Dim cVal As String

        BrasaFen.MPCWizMain.FNname = "frmGetEnterPriseFieldsStatus_OK"

        Try
            'save the field list
            efl = ""
            ecl = ""
            ete = ""
            nEnterpriseCostFields = 0
            nEnterpriseDateFields = 0
            nEnterpriseDurationFields = 0
            nEnterpriseFlagFields = 0
            nEnterpriseNumberFields = 0
            nEnterpriseTextFields = 0
            ' enterprisefieldcount is treated as the index of the last entry, so count+1 items are
            ' saved. For example, a count of 2 with fields a, b and c gives "a,b,c". Types are
            ' joined with no separator.
            If (enterprisefieldcount >= 0) Then
                Dim FNEND2 As Integer
                FNEND2 = enterprisefieldcount - 1
                For RetVal = 0 To FNEND2
                    efl = efl & enterprisefields(RetVal) & ","
                    ecl = ecl & CStr(enterprisecontants(RetVal)) & ","
                    ete = ete & enterprisefieldtype(RetVal)
                Next
                efl = efl & enterprisefields(enterprisefieldcount)
                ecl = ecl & CStr(enterprisecontants(enterprisefieldcount))
                ete = ete & enterprisefieldtype(enterprisefieldcount)
            End If
            cVal = "EnterpriseFieldList"
            Saveregistrysetting(cVal, efl)
            cVal = "enterprisefieldtypes"
            Saveregistrysetting(cVal, ete)
            cVal = "EnterpriseFieldConstants"
            Saveregistrysetting(cVal, ecl)
            cVal = "EnterpriseFieldsCount"
            sVal = CStr(enterprisefieldcount)
            Saveregistrysetting(cVal, sVal)
            cVal = "iEnterprisefieldsloaded"
            sVal = "1"
            Saveregistrysetting(cVal, sVal)
            ' These run only after every setting is saved.
            Buildenterprisefieldtypelists()
            FormMainWindow.Addenterprisefieldstoflaglist()
            FormMainWindow.Show()
            Me.Hide()
        Catch ex As Exception
            cVal = "E1"
            ' If anything above fails, the error is logged under "E1". Me.Hide is skipped, so the
            ' form stays open.
            Logerrormessage(cVal, "frmGetEnterPriseFieldsStatus_OK")
        End Try
    End Sub

    Private Sub BTNCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'make no changes to anything
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        Me.Hide()
        CleanupAndEnd()
    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        HANDLEOK()
    End Sub

    Private Sub FormGetEnterpriseFieldsStatus_ThemeLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A second Load handler that applies the theme to the form.
        MPCTheme.Apply(Me)
    End Sub
End Class

' Lets the user pick a refresh constraint field, a constraint type and a date field, stores the
' choices in the registry and copies them into the MPCFormsRefresh and MPCRefreshMain engine
' fields. RestoreSettings fills the combos from the registry on load and whenever the form becomes
' visible. Finish saves the choices and pushes them to the engine through ApplyToEngine. The
' shared LoadFromRegistry and ApplyNone set the engine without the form. The mLoading flag stops
' change handlers from reacting while combos are filled in code.
Imports BrasaFen

Public Class FormRefreshConstraints

    Private mLoading As Boolean = False

    Private Sub FormRefreshConstraints_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' A failure to position the form is swallowed so that the settings are still restored.
            MoveTheForm(Me)
        Catch ex As Exception
        End Try
        RestoreSettings()
    End Sub

    Private Sub FormRefreshConstraints_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' The form is hidden rather than closed, so showing it again reloads the registry values
        ' and drops any unsaved edits; mLoading prevents a nested restore.
        If Visible AndAlso Not mLoading Then RestoreSettings()
    End Sub

    Private Sub RestoreSettings()
        mLoading = True
        Try
            Dim refreshconstraintfield As String
            Dim refreshconstrainttype As Integer
            Dim refreshconstraintdatefield As String
            Try
                Dim valuename As String
                Dim defaultstring As String
                Dim ix As Integer
                valuename = "refreshconstraintfield"
                defaultstring = "(None)"
                refreshconstraintfield = Getregistrysetting(valuename, defaultstring)
                ' Index 0 is preselected so that a stored name matching no item falls back to the
                ' first entry.
                CBConstraintField.SelectedIndex = 0
                For ix = 0 To CBConstraintField.Items.Count - 1
                    ' The match ignores case, so a stored "Title" selects an item "title".
                    If LCase(CStr(CBConstraintField.Items(ix))) = LCase(refreshconstraintfield) Then
                        CBConstraintField.SelectedIndex = ix
                        Exit For
                    End If
                Next
                valuename = "refreshconstrainttype"
                defaultstring = "0"
                refreshconstrainttype = Getregistrysettinginteger(valuename, defaultstring)
                ' A stored type outside the item range falls back to 0; for example, a stored 5
                ' with three items selects index 0.
                If refreshconstrainttype >= 0 AndAlso refreshconstrainttype < CBConstraintType.Items.Count Then
                    CBConstraintType.SelectedIndex = refreshconstrainttype
                Else
                    CBConstraintType.SelectedIndex = 0
                End If
                valuename = "refreshconstraintdatefield"
                defaultstring = "alldatefields"
                refreshconstraintdatefield = Getregistrysetting(valuename, defaultstring)
                ' Guards against Nothing so FixedUpText always receives a string.
                If IsNothing(refreshconstraintdatefield) Then refreshconstraintdatefield = ""
                Dim txx As String
                txx = FixedUpText(refreshconstraintdatefield)
                CConstraintDateFieldDateField.SelectedIndex = 0
                For ix = 0 To CConstraintDateFieldDateField.Items.Count - 1
                    ' The variable is reused as a loop temporary; the stored value survives in
                    ' txx, and both sides pass through FixedUpText before comparing.
                    refreshconstraintdatefield = CStr(CConstraintDateFieldDateField.Items(ix))
                    If FixedUpText(refreshconstraintdatefield) = txx Then
                        CConstraintDateFieldDateField.SelectedIndex = ix
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Logerrormessage("E1", "FormRefreshConstraints.RestoreSettings")
            End Try
        Finally
            ' mLoading is cleared before EnableForChoice runs, because the field-change handler
            ' skipped it during the restore.
            mLoading = False
        End Try
        EnableForChoice()
    End Sub

    Private Sub EnableForChoice()
        ' The constraint-type and constraint-date-field combos are meaningless
        ' until a constraint field is actually chosen, so gray them out while
        ' (None) is selected.
        Try
            Dim active As Boolean = (CBConstraintField.SelectedIndex > 0)
            CBConstraintType.Enabled = active
            CConstraintDateFieldDateField.Enabled = active
            Constraintlabel2.Enabled = active
            Constraintlabel3.Enabled = active
        Catch ex As Exception
            ' ignore
        End Try
    End Sub

    Private Sub CBConstraintField_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBConstraintField.SelectedIndexChanged
        ' During RestoreSettings this is skipped, and EnableForChoice runs once at the end
        ' instead.
        If Not mLoading Then EnableForChoice()
    End Sub

    Private Sub SaveSettings()
        Dim refreshconstraintfield As String
        Dim refreshconstrainttype As Integer
        Dim refreshconstraintdatefield As String
        Dim valuename As String
        Dim valuestring As String
        Try
            ' Index 0 or no selection is saved as "(None)", whatever text the first item holds.
            If CBConstraintField.SelectedIndex > 0 Then
                refreshconstraintfield = CStr(CBConstraintField.SelectedItem)
            Else
                refreshconstraintfield = "(None)"
            End If
            If CBConstraintType.SelectedIndex >= 0 Then
                ' The type is stored as its index rather than its text, so reordering
                ' CBConstraintType items changes the meaning of saved values and of
                ' ConstraintType.
                refreshconstrainttype = CBConstraintType.SelectedIndex
            Else
                refreshconstrainttype = 0
            End If
            If CConstraintDateFieldDateField.SelectedIndex >= 0 Then
                refreshconstraintdatefield = CStr(CConstraintDateFieldDateField.SelectedItem)
            Else
                refreshconstraintdatefield = "All Date Fields"
            End If

            valuename = "refreshconstraintfield"
            Saveregistrysetting(valuename, refreshconstraintfield)
            valuename = "refreshconstrainttype"
            valuestring = CStr(refreshconstrainttype)
            Saveregistrysetting(valuename, valuestring)
            valuename = "refreshconstraintdatefield"
            Saveregistrysetting(valuename, refreshconstraintdatefield)

            ' The engine is updated only after all three registry writes succeed; a failed write
            ' skips it.
            ApplyToEngine(refreshconstraintfield, refreshconstrainttype, refreshconstraintdatefield)
        Catch ex As Exception
            Logerrormessage("E1", "FormRefreshConstraints.SaveSettings")
        End Try
    End Sub

    Private Shared Sub ApplyToEngine(fld As String, ct As Integer, df As String)
        ' Copy the constraint choices into the engine fields so the next
        ' refresh honors them.
        MPCFormsRefresh.constraintvar = LCase(fld)
        ' Both engines get the same field and date values, but only MPCRefreshMain receives the
        ' type. The field is lowercased, so "(None)" arrives as "(none)".
        MPCFormsRefresh.constraintdatedate = FixedUpText(df)
        MPCRefreshMain.constraintvar = LCase(fld)
        MPCRefreshMain.constraintdatedate = FixedUpText(df)
        MPCRefreshMain.ConstraintType = ct
    End Sub

    Public Shared Sub LoadFromRegistry()
        ' Reads the registry values directly into the engine without touching
        ' the form.
        Try
            Dim rfield As String = Getregistrysetting("refreshconstraintfield", "(None)")
            ' The stored type reaches the engine without the range check RestoreSettings applies
            ' to the combo.
            Dim rtype As Integer = Getregistrysettinginteger("refreshconstrainttype", "0")
            Dim rdate As String = Getregistrysetting("refreshconstraintdatefield", "All Date Fields")
            ApplyToEngine(rfield, rtype, rdate)
        Catch ex As Exception
            Logerrormessage("E1", "FormRefreshConstraints.LoadFromRegistry")
        End Try
    End Sub

    Public Shared Sub ApplyNone()
        ' Resets the engine to the "(None)" constraint state.
        ApplyToEngine("(None)", 0, "All Date Fields")
    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        ' Settings are saved before hiding, so the engine already holds the new values when the
        ' caller sees OK.
        SaveSettings()
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub WIZCANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        ' Nothing is saved here; edits made in the combos are discarded on the next show, when
        ' VisibleChanged reloads them from the registry.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' This is a second handler on the same Load event, separate from FormRefreshConstraints_Load.
    ''' </summary>
    Private Sub FormRefreshConstraints_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MakeCard(Me)
    End Sub
End Class

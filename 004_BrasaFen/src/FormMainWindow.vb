Imports BrasaFen

''' <summary>
''' The wizard's first window. It keeps the field that tags the tasks for later refreshes and the
''' flag that picks the tasks, and leads to the three ways of building: the built-in chart types,
''' the whole wizard (starting at the symbology page), or a swim lane chart. Every later page's
''' Back comes here.
''' </summary>
Partial Public Class FormMainWindow

    Private mLoading As Boolean

    Private Sub FormMainWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mLoading = True
        Try
            MoveTheForm(Me)
            enterprisefieldsonlist = False
            Addenterprisefieldstolist()
            CBTagWith.Text = GetFullUpperCaseText(Getregistrysetting("projectrefreshvariable", "uniqueid"), "UniqueID")
            Addenterprisefieldstoflaglist()
            BTNP6Filter.Visible = bIsFileP6XML
            ' XML sources open on the built-in chart types page (InitializeMainDialogBox).
            If bIsFileXML Then
                WhichMain = "builtin"
                Saveregistrysetting("whichmain", WhichMain)
            End If
            MakeCard(Me)
        Catch ex As Exception
            Logerrormessage("E1", "FormMainWindow_Load")
        End Try
        mLoading = False
    End Sub

    ''' <summary>
    ''' Fills the tag-with list: the identifier fields, then the enterprise text fields once per
    ''' session. XML sources offer only UniqueID, and Activity ID and GUID for P6.
    ''' </summary>
    Public Sub Addenterprisefieldstolist()
        Dim i As Integer
        CBTagWith.Items.Clear()
        CBTagWith.Items.Add("UniqueID")
        If bIsFileXML Then
            If bIsFileP6XML Then
                CBTagWith.Items.Add("Activity ID")
                CBTagWith.Items.Add("GUID")
            End If
            Exit Sub
        End If
        For i = 1 To 30
            CBTagWith.Items.Add("Text " & CStr(i))
        Next
        CBTagWith.Items.Add("GUID")
        CBTagWith.Items.Add("WBS")
        If Not enterprisefieldsonlist Then
            For i = 0 To enterprisefieldcount
                If Len(enterprisefields(i)) > 0 Then CBTagWith.Items.Add(enterprisefields(i))
            Next
            enterprisefieldsonlist = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the task flag list: all tasks, Flag1 to Flag20, then the enterprise flag fields.
    ''' </summary>
    Public Sub Addenterprisefieldstoflaglist()
        Dim i As Integer
        CBFlagged.Items.Clear()
        CBFlagged.Items.Add("All tasks")
        For i = 1 To 20
            CBFlagged.Items.Add("Flag" & CStr(i))
        Next
        For i = 1 To nEnterpriseFlagFields
            CBFlagged.Items.Add(EnterpriseFlagFieldNames(i))
        Next
        SelectionFlag = Getregistrysetting("SelectionFlag", "")
        ' A value of four characters or fewer, such as empty, stands for all tasks.
        If Len(SelectionFlag) > 4 Then
            CBFlagged.Text = SelectionFlag
        Else
            CBFlagged.Text = "All tasks"
        End If
    End Sub

    Private Sub CBTagWith_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBTagWith.TextChanged
        If mLoading Then Exit Sub
        projectrefreshvariable = FixedUpText(CBTagWith.Text)
        Setcommonuniqueid(projectrefreshvariable)
    End Sub

    Private Sub CBFlagged_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBFlagged.TextChanged
        If mLoading Then Exit Sub
        SelectionFlag = CBFlagged.Text
        Saveregistrysetting("SelectionFlag", SelectionFlag)
    End Sub

    ''' <summary>
    ''' The P6 activity filter (FormP6Filter) for the P6 builds.
    ''' </summary>
    Private Sub BTNP6Filter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNP6Filter.Click
        FormP6Filter.Show()
    End Sub

    Private Sub WIZBUTTONRELOAD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WIZBUTTONRELOAD.Click
        ReloadEnterpriseFieldsFromServer()
        LoadEnterpriseFieldsForWizard(Me)
    End Sub

    ''' <summary>
    ''' The built-in chart types, with no symbology page.
    ''' </summary>
    Public Sub HandleBuiltin()
        WhichMain = "builtin"
        Saveregistrysetting("whichmain", WhichMain)
        Shownewform(FormWizardChartTypes, Me)
    End Sub

    ''' <summary>
    ''' The whole wizard, starting at the symbology page.
    ''' </summary>
    Public Sub HandleWizard()
        WhichMain = "wizard"
        Saveregistrysetting("whichmain", WhichMain)
        Shownewform(FormWizardChooseSymbology, Me)
    End Sub

    ''' <summary>
    ''' A swim lane (coded) chart.
    ''' </summary>
    Public Sub HandleSwim()
        WhichMain = "coded"
        Saveregistrysetting("whichmain", WhichMain)
        Shownewform(FormWizardSwimLane, Me)
    End Sub

    Private Sub BTNBuiltin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBuiltin.Click, Label4.Click
        HandleBuiltin()
    End Sub

    Private Sub BTN_Wizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Wizard.Click, TXT_Wizard.Click
        HandleWizard()
    End Sub

    Private Sub BTN_Swim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Swim.Click, TXT_Swim.Click
        HandleSwim()
    End Sub

    Private Sub WIZCANCELBUTTON_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WIZCANCELBUTTON.Click
        Me.Hide()
        CleanupAndEnd()
    End Sub

End Class

' Shows a dialog for named sets of saved codes, where the user can add a set, save the current
' settings into one, retrieve one, or delete one. On load the form builds the list of saved sets
' and copies the non-blank names into the list box. Each button acts on the name selected there,
' and the list is rebuilt after any change. A flag is set while the list is refilled, so selection
' events in that time do not update the buttons; the buttons are updated once the refill ends.
Imports BrasaFen

Public Class FormManagedCodeSets

    ''' <summary>
    ''' True only while LoadSetList clears and refills the list box, so SelectedIndexChanged skips
    ''' UpdateSetButtons during that time.
    ''' </summary>
    Private mLoadingSets As Boolean

    Private Sub FormManagedCodeSets_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        MoveTheForm(Me)

        GetListOfCodedSavedSets()
        LoadSetList()
    End Sub

    Private ReadOnly Property SelectedSetName As String
        Get
            ' An empty string means nothing is selected, and every caller treats it that way.
            If LBSets.SelectedIndex < 0 Then Return ""
            Return Trim(If(CStr(LBSets.Items(LBSets.SelectedIndex)), ""))
        End Get
    End Property

    Private Sub LoadSetList(Optional keepselected As String = "")
        Dim selindex As Integer

        mLoadingSets = True
        Try
            ' Takes the current name before Clear removes it, so a plain refresh keeps the same
            ' set selected if that set still exists.
            If Len(keepselected) = 0 Then keepselected = SelectedSetName
            LBSets.Items.Clear()
            ' Set indices run from 1, and blank names are skipped so the list has no empty
            ' entries.
            For i As Integer = 1 To CountOfCodedSavedSets()
                Dim stext = CodedSavedSetName(i)
                If Len(stext) > 0 Then LBSets.Items.Add(stext)
            Next
        Catch ex As Exception
            Logerrormessage("E1", "FormManagedCodeSets.LoadSetList")
        Finally
            ' This is reset in Finally so that, even if the refill fails, later selections still
            ' update the buttons.
            mLoadingSets = False
        End Try

        selindex = -1
        If Len(keepselected) > 0 Then selindex = LBSets.FindStringExact(keepselected)
        ' If the kept name is gone, for example after a delete, the first entry is selected
        ' instead. An empty list leaves nothing selected, and UpdateSetButtons then disables all
        ' three buttons.
        If selindex < 0 AndAlso LBSets.Items.Count > 0 Then selindex = 0
        If selindex >= 0 Then LBSets.SelectedIndex = selindex
        UpdateSetButtons()

    End Sub


    Private Sub UpdateSetButtons()
        Dim name = SelectedSetName
        Dim haveselection = (Len(name) > 0)
        BTNSavecolorSettings.Enabled = haveselection
        BTNRetrieveSettings.Enabled = haveselection
        ' Standard sets can still be selected for save and retrieve, but they can never be
        ' deleted.
        BTNDeleteSettings.Enabled = haveselection AndAlso Not Isstandardset(name)


    End Sub

    Private Sub LBSets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LBSets.SelectedIndexChanged
        If Not mLoadingSets Then UpdateSetButtons()
    End Sub

    Private Sub BTNaddset_Click(sender As Object, e As EventArgs) Handles BTNaddset.Click
        ' this will add a new set of custom codes  
        Dim newname As String

        newname = Trim(InputBoxOnForm("Name for the new set of codes:", "Add Set", "", Me))
        ' An empty or all-blank answer is treated as a cancel.
        If Len(newname) = 0 Then Exit Sub ' cancelled

        If Not IsValidCodedSetName(newname) Then
            MsgBox("That name can not be used. Names can not be blank or contain a comma.")
            Exit Sub
        End If

        If CodedSavedSetExists(newname) Then
            MsgBox("There is already a set named " & newname & ".")
            Exit Sub
        End If

        If Not AddCodedSavedSet(newname) Then
            MsgBox("The set could not be added. There is a limit of 49 sets.")
            Exit Sub
        End If

        ' Passing the new name makes it the selected entry once the list is rebuilt.
        LoadSetList(newname)

    End Sub

    Private Sub BTNRetrieveSettings_Click(sender As Object, e As EventArgs) Handles BTNRetrieveSettings.Click
        Dim setname As String

        setname = SelectedSetName : If Len(setname) = 0 Then Exit Sub
        If MsgBox("Are you sure you want to discard current settings and retrieve " & setname & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' The first argument chooses the operation: this handler passes 1 and the save handler
        ' passes 2.
        FilterGetSetGet(1, setname)


    End Sub


    Private Sub BTNSavecolorSettings_Click(sender As Object, e As EventArgs) Handles BTNSavecolorSettings.Click
        Dim setname As String

        setname = SelectedSetName : If Len(setname) = 0 Then Exit Sub

        If MsgBox("Are you sure you want to save these settings as " & setname & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        FilterGetSetGet(2, setname)

        LoadSetList(setname)

    End Sub

    Private Sub BTNDeleteSettings_Click(sender As Object, e As EventArgs) Handles BTNDeleteSettings.Click
        Dim setname As String

        setname = SelectedSetName : If Len(setname) = 0 Then Exit Sub

        If Isstandardset(setname) Then
            MsgBox("Sets 1-10 can not be deleted")
        Else
            ' ask if they want to delete
            If MsgBox("Are you sure you want to delete the set " & setname & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            If Not DeleteCodedSavedSet(setname) Then MsgBox("The set " & setname & " could not be deleted.")
            ' Refreshes with no name, so the selection stays if the delete failed; otherwise the
            ' first set is selected.
            LoadSetList()
        End If


    End Sub

    Private Sub BTNClose_Click(sender As Object, e As EventArgs) Handles BTNClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A second handler on the same Load event, which applies MakeCard in addition to the
    ''' MoveTheForm call in the first handler.
    ''' </summary>
    Private Sub FormManagedCodeSets_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MakeCard(Me)
    End Sub
End Class

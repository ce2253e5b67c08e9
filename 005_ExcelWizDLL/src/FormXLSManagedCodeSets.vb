''' <summary>
''' Lets the user manage named saved sets of codes through a list box and buttons. On load the set
''' names are fetched and the list is filled. Each button acts on the selected name, then rebuilds
''' the list through LoadSetList. The rebuild keeps the chosen name selected where it still exists,
''' and sets button states through UpdateSetButtons. The mLoadingSets flag silences the selection
''' handler while the list is being refilled.
''' </summary>
Public Class FormXLSManagedCodeSets

    Private Sub FormXLSManagedCodeSets_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MoveTheFormExcel(Me)
        GetListOfCodedSavedSets()
        LoadSetList()
    End Sub

    ''' <summary>
    ''' True only while LoadSetList clears and refills LBSets, so the changes that refill causes
    ''' don't run UpdateSetButtons midway.
    ''' </summary>
    Private mLoadingSets As Boolean

    ''' <summary>
    ''' Returns "" when nothing is selected; callers test its length rather than the list index.
    ''' </summary>
    Private ReadOnly Property SelectedSetName As String
        Get
            If LBSets.SelectedIndex < 0 Then Return ""
            Return Trim(CStr(LBSets.Items(LBSets.SelectedIndex)) & "")
        End Get
    End Property

    ''' <summary>
    ''' Omitting keepselected keeps the current choice. If the name is gone after the rebuild, the
    ''' first item is selected instead; an empty list leaves nothing selected.
    ''' </summary>
    Private Sub LoadSetList(Optional ByVal keepselected As String = "")
        mLoadingSets = True
        Try
            ' Read before Items.Clear, which would otherwise wipe the selection that is being
            ' preserved.
            If Len(keepselected) = 0 Then keepselected = SelectedSetName
            LBSets.Items.Clear()
            ' Names of zero length are skipped, so list positions need not match the set numbers
            ' used by CodedSavedSetName.
            For x = 1 To CountOfCodedSavedSets()
                Dim Nme As String = CodedSavedSetName(x)
                If Len(Nme) > 0 Then LBSets.Items.Add(Nme)
            Next x
        Catch ex As Exception
            Logerrormessage("E1", "FormXLSManagedCodeSets.LoadSetList")
        Finally
            mLoadingSets = False
        End Try

        Dim Idx As Integer = -1
        If Len(keepselected) > 0 Then Idx = LBSets.FindStringExact(keepselected)
        If Idx < 0 AndAlso LBSets.Items.Count > 0 Then Idx = 0
        ' Runs after the flag is reset, so the selection handler fires normally here.
        If Idx >= 0 Then LBSets.SelectedIndex = Idx

        UpdateSetButtons()
    End Sub

    Private Sub UpdateSetButtons()
        Dim Nme As String = SelectedSetName
        Dim HasSel As Boolean = Len(Nme) > 0
        BTNSavecolorSettings.Enabled = HasSel
        BTNRetrieveSettings.Enabled = HasSel
        ' Retrieve and save need only a selection, while delete is also refused for sets that
        ' Isstandardset reports.
        BTNDeleteSettings.Enabled = HasSel AndAlso Not Isstandardset(Nme)
    End Sub

    Private Sub LBSets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LBSets.SelectedIndexChanged
        If mLoadingSets Then Return
        UpdateSetButtons()
    End Sub

    Private Sub BTNaddset_Click(sender As Object, e As EventArgs) Handles BTNaddset.Click
        Dim Nme As String = Trim(InputBoxOnForm("Name for the new set of codes:", "Add Set", "", Me))
        If Len(Nme) = 0 Then Return
        ' The message matches IsValidCodedSetName's rules for blank names or names containing a
        ' comma.
        If Not IsValidCodedSetName(Nme) Then
            MsgBox("That name can not be used. Names can not be blank or contain a comma.",
                   MsgBoxStyle.OkOnly, "Message from Milestones")
            Return
        End If

        If CodedSavedSetExists(Nme) Then
            MsgBox("There is already a set named " & Nme & ".", MsgBoxStyle.OkOnly, "Message from Milestones")
            Return
        End If

        ' A False result is shown to the user as the 49-set limit being reached.
        If Not AddCodedSavedSet(Nme) Then
            MsgBox("The set could not be added. There is a limit of 49 sets.", MsgBoxStyle.OkOnly, "Message from Milestones")
            Return
        End If

        LoadSetList(Nme)
    End Sub

    Private Sub BTNRetrieveSettings_Click(sender As Object, e As EventArgs) Handles BTNRetrieveSettings.Click
        Dim Nme As String = SelectedSetName
        If Len(Nme) = 0 Then Return

        If MsgBox("Are you sure you want to discard current settings and retrieve " & Nme & " ?",
                  MsgBoxStyle.YesNo, "Message from Milestones") <> MsgBoxResult.No Then
            ' The load proceeds on any answer except No, and 1 selects the retrieve mode.
            FilterGetSetGet(1, Nme)
        End If
    End Sub

    Private Sub BTNSavecolorSettings_Click(sender As Object, e As EventArgs) Handles BTNSavecolorSettings.Click
        Dim Nme As String = SelectedSetName
        If Len(Nme) = 0 Then Return

        If MsgBox("Are you sure you want to save these settings as " & Nme & " ?",
                  MsgBoxStyle.YesNo, "Message from Milestones") <> MsgBoxResult.No Then
            FilterGetSetGet(2, Nme)
            ' Rebuilt and reselected by name so the list reflects the save.
            LoadSetList(Nme)
        End If
    End Sub

    Private Sub BTNDeleteSettings_Click(sender As Object, e As EventArgs) Handles BTNDeleteSettings.Click
        Dim Nme As String = SelectedSetName
        If Len(Nme) = 0 Then Return

        If Isstandardset(Nme) Then
            MsgBox("Sets 1-10 can not be deleted", MsgBoxStyle.OkOnly, "Message from Milestones")
            Return
        End If

        If MsgBox("Are you sure you want to delete the set " & Nme & " ?",
                  MsgBoxStyle.YesNo, "Message from Milestones") <> MsgBoxResult.No Then
            If Not DeleteCodedSavedSet(Nme) Then
                MsgBox("The set " & Nme & " could not be deleted.", MsgBoxStyle.OkOnly, "Message from Milestones")
            End If
            ' No name is passed, and the deleted name can no longer be found, so the first
            ' remaining set becomes selected.
            LoadSetList()
        End If
    End Sub

    Private Sub BTNClose_Click(sender As Object, e As EventArgs) Handles BTNClose.Click
        Me.Close()
    End Sub

    Private Sub FormXLSManagedCodeSets_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MakeCard(Me)
    End Sub
End Class

''' <summary>
''' Lets the user build a set of P6 activity filter conditions, at most one per field, and saves
''' them when OK is pressed. On Load, and each time the form becomes visible, the saved conditions
''' are read into mConds. The field combo is then filled from the loaded P6 data, and the condition
''' list and match count are redrawn. Picking a field lists that field's distinct values and ticks
''' the ones its condition already holds; Add replaces that condition with the ticked values. Edits
''' stay in mConds until OK saves them; Cancel or closing only hides the form, and the next show
''' re-reads the saved set, dropping unsaved edits.
''' </summary>
Public Class FormP6Filter

    ' Filter P6 activities. Conditions, one per field, are held here while the form shows.

    Private mConds As List(Of BrasaFen.MPCP6Xml.P6FilterCondition)
    Private mLoadingValues As Boolean

    Private Sub FormP6Filter_Load(ByVal sender As Object, ByVal e As EventArgs) _
        Handles MyBase.Load

        Try

            MoveTheForm(Me)
            ' The same reload also runs in FormP6Filter_VisibleChanged, so a shown form always
            ' starts from the saved conditions.
            mConds = BrasaFen.MPCP6Xml.LoadP6FilterConditions()
            LoadFieldList()
            RefreshConditionList()

        Catch ex As Exception
            Logerrormessage("E1", "FormP6Filter_Load")
        End Try

    End Sub

    Private Sub FormP6Filter_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles Me.VisibleChanged

        ' Re-read the saved conditions every time the form is shown.
        If Me.Visible Then
            Try
                mConds = BrasaFen.MPCP6Xml.LoadP6FilterConditions()
                LoadFieldList()
                RefreshConditionList()
            Catch ex As Exception
                Logerrormessage("E2", "FormP6Filter_VisibleChanged")
            End Try
        End If

    End Sub

    Private Sub LoadFieldList()

        ' The fields an activity can be filtered on come from the loaded file.
        CB_Field.Items.Clear()
        CLB_Values.Items.Clear()

        ' With no P6 data loaded, both lists stay empty and no field is selected.
        If BrasaFen.MPCP6Xml.P6Data IsNot Nothing Then
            For Each fieldName As String In BrasaFen.MPCP6Xml.P6FilterFieldNames _
                (BrasaFen.MPCP6Xml.P6Data)
                CB_Field.Items.Add(fieldName)
            Next
            If CB_Field.Items.Count > 0 Then
                CB_Field.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub CB_Field_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles CB_Field.SelectedIndexChanged

        Try

            ' The Finally block resets this flag even when an Exit Sub below leaves early.
            mLoadingValues = True
            CLB_Values.Items.Clear()

            If BrasaFen.MPCP6Xml.P6Data Is Nothing Then
                Exit Sub
            End If

            ' Appending "" guards against a Nothing Text before trimming.
            Dim fld As String = Trim(CB_Field.Text & "")
            If Len(fld) = 0 Then
                Exit Sub
            End If

            ' Tick any values the saved condition already holds for this field.
            Dim existing As BrasaFen.MPCP6Xml.P6FilterCondition = FindCondition(fld)

            For Each val As String In BrasaFen.MPCP6Xml.P6DistinctValues _
                (BrasaFen.MPCP6Xml.P6Data, fld)

                Dim isTicked As Boolean = False
                If existing IsNot Nothing Then
                    For Each held As String In existing.Values
                        ' Matching ignores case, so a saved value "DONE" ticks the listed value
                        ' "Done".
                        If String.Equals(val, held, StringComparison.OrdinalIgnoreCase) Then
                            isTicked = True
                            Exit For
                        End If
                    Next
                End If
                CLB_Values.Items.Add(val, isTicked)

            Next

        Catch ex As Exception
            Logerrormessage("E1", "CB_Field_SelectedIndexChanged")
        Finally
            mLoadingValues = False
        End Try

    End Sub

    ''' <summary>
    ''' Field names are compared trimmed and without regard to case; the first match is returned, or
    ''' Nothing if mConds is Nothing or holds no condition for the field.
    ''' </summary>
    Private Function FindCondition(ByVal fld As String) As BrasaFen.MPCP6Xml.P6FilterCondition

        ' The saved condition for a field, if there is one.
        If mConds Is Nothing Then
            Return Nothing
        End If

        For Each cond As BrasaFen.MPCP6Xml.P6FilterCondition In mConds
            If String.Equals(Trim(cond.Field & ""), Trim(fld & ""), StringComparison.OrdinalIgnoreCase) Then
                Return cond
            End If
        Next

        Return Nothing

    End Function

    Private Sub BTN_Add_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles BTN_Add.Click

        Try

            Dim fld As String = Trim(CB_Field.Text & "")
            If Len(fld) = 0 Then
                Exit Sub
            End If

            If mConds Is Nothing Then
                mConds = New List(Of BrasaFen.MPCP6Xml.P6FilterCondition)
            End If

            ' Only one condition per field: adding a second replaces the first.
            Dim existing As BrasaFen.MPCP6Xml.P6FilterCondition = FindCondition(fld)
            ' The old condition is removed before the ticked values are checked, so pressing Add
            ' with nothing ticked simply deletes the field's condition.
            If existing IsNot Nothing Then
                mConds.Remove(existing)
            End If

            If CLB_Values.CheckedItems.Count > 0 Then
                Dim cond As New BrasaFen.MPCP6Xml.P6FilterCondition()
                cond.Field = fld
                ' Values are stored in the order they appear in the value list, not the order they
                ' were ticked.
                For Each chk As Object In CLB_Values.CheckedItems
                    cond.Values.Add(CStr(chk))
                Next
                mConds.Add(cond)
            End If

            RefreshConditionList()

        Catch ex As Exception
            Logerrormessage("E1", "BTN_Add_Click")
        End Try

    End Sub

    Private Sub BTN_Remove_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles BTN_Remove.Click

        Try

            Dim idx As Integer = LBConditions.SelectedIndex
            ' The index is valid for mConds only because RefreshConditionList writes one line per
            ' condition in list order.
            If idx < 0 OrElse mConds Is Nothing OrElse idx >= mConds.Count Then
                Exit Sub
            End If
            mConds.RemoveAt(idx)
            RefreshConditionList()
            ' The ticked values follow the field, so refresh them too.
            CB_Field_SelectedIndexChanged(Nothing, Nothing)

        Catch ex As Exception
            Logerrormessage("E1", "BTN_Remove_Click")
        End Try

    End Sub

    Private Sub BTN_ClearAll_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles BTN_ClearAll.Click

        Try
            ' Only the working copy is emptied; the saved conditions change only when OK is
            ' pressed.
            mConds = New List(Of BrasaFen.MPCP6Xml.P6FilterCondition)()
            RefreshConditionList()
            CB_Field_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As Exception
            Logerrormessage("E1", "BTN_ClearAll_Click")
        End Try

    End Sub

    Private Sub BTN_CheckAll_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles BTN_CheckAll.Click

        SetAllValueChecks(True)

    End Sub

    Private Sub BTN_UncheckAll_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles BTN_UncheckAll.Click

        SetAllValueChecks(False)

    End Sub

    ''' <summary>
    ''' Ticks or unticks every listed value without changing mConds; the user must still press Add
    ''' to store the result.
    ''' </summary>
    Private Sub SetAllValueChecks(ByVal on_ As Boolean)

        Try
            mLoadingValues = True
            For i As Integer = 0 To CLB_Values.Items.Count - 1
                CLB_Values.SetItemChecked(i, on_)
            Next
        Catch ex As Exception
            Logerrormessage("E1", "SetAllValueChecks")
        Finally
            mLoadingValues = False
        End Try

    End Sub

    Private Sub RefreshConditionList()

        Try

            ' The saved conditions, one per line, with a count of the matching activities.
            LBConditions.Items.Clear()
            If mConds IsNot Nothing Then
                For Each cond As BrasaFen.MPCP6Xml.P6FilterCondition In mConds
                    ' Each line reads like "Status is Active, Done".
                    LBConditions.Items.Add(cond.Field & " is " & String.Join(", ", cond.Values.ToArray))
                Next
            End If

            If BrasaFen.MPCP6Xml.P6Data Is Nothing Then
                LBLMatchCount.Text = "No P6 file is loaded."
                Exit Sub
            End If

            ' The match count is asked for even with no conditions, but only shown when at least
            ' one exists.
            Dim total As Integer = BrasaFen.MPCP6Xml.P6Data.Activities.Count
            Dim matches As Integer = BrasaFen.MPCP6Xml.P6FilterMatchCount _
                (BrasaFen.MPCP6Xml.P6Data, mConds)

            If mConds Is Nothing OrElse mConds.Count = 0 Then
                LBLMatchCount.Text = "No conditions: all " & Format(total, "#,##0") & _
                    " activities are included."
            Else
                ' Format "#,##0" adds thousands separators, so 1234 of 5678 shows as "1,234 of
                ' 5,678 activities match."
                LBLMatchCount.Text = Format(matches, "#,##0") & " of " & Format(total, "#,##0") & _
                    " activities match."
            End If

        Catch ex As Exception
            Logerrormessage("E1", "RefreshConditionList")
        End Try

    End Sub

    Private Sub WIZOKBUTTON_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles WIZOKBUTTON.Click

        Try
            ' The form is hidden below even if saving fails, since the Hide call is outside the
            ' Try.
            BrasaFen.MPCP6Xml.SaveP6FilterConditions(mConds)
        Catch ex As Exception
            Logerrormessage("E1", "WIZOKBUTTON_Click")
        End Try

        ' Hide, rather than close, so the form stays ready to be shown again later.
        Me.Hide()

    End Sub

    Private Sub WIZCANCELBUTTON_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles WIZCANCELBUTTON.Click

        ' Nothing is saved; the next time the form is shown it reloads the saved conditions, so
        ' edits made here are lost.
        Me.Hide()

    End Sub

    Private Sub FormP6Filter_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) _
        Handles Me.FormClosing

        ' Hide rather than close, so the form can be shown again without being rebuilt.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Handles the same Load event as FormP6Filter_Load.
    ''' </summary>
    Private Sub FormP6Filter_CardLoad(ByVal sender As Object, ByVal e As EventArgs) _
        Handles MyBase.Load
        MakeCard(Me)
    End Sub

End Class

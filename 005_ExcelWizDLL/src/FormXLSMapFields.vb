''' <summary>
''' Acts as a reusable dialog where the user picks a choice in each of a fixed set of mapping combo
''' boxes. The shared Instance returns one live form and builds a new one after disposal. Each time
''' the form becomes visible it records every mapping combo's selected index. Cancel puts those
''' indexes back and hides the form. OK has the main window read the selections, saves the column
''' map and sheet signature, refreshes the summary, then hides. The icon choice is saved whenever it
''' changes and is restored by SelectIconByName.
''' </summary>
Public Class FormXLSMapFields

    Private Shared mInstance As FormXLSMapFields

    Public Shared ReadOnly Property Instance As FormXLSMapFields
        Get
            ' A form closed and disposed is replaced here, so callers never receive a disposed
            ' instance.
            If mInstance Is Nothing OrElse mInstance.IsDisposed Then
                mInstance = New FormXLSMapFields()
            End If
            Return mInstance
        End Get
    End Property

    Private Sub FormXLSMapFields_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        XLSCardStyle.MakeCard(Me)
        XLSCommonFunctions.MoveTheFormExcel(Me)
        Me.AcceptButton = BTNOK
        Me.CancelButton = BTNCANCEL


    End Sub

    ' ----------------------------------------------------------------
    '  Build the array of the mapping combos
    ' ----------------------------------------------------------------
    Public Function MappingCombos() As ComboBox()
        ' The snapshot and the Cancel restore both walk this list, so a combo missing from it is
        ' not restored on Cancel.
        Return New ComboBox() {
        CB_UniqueID, CB_Name, CB_StartDate, CB_FinishDate,
        CB_PercentComplete, CB_OutlineLevel,
        CB_Date1, CB_Date2, CB_Date3, CB_Date4, CB_Date5,
        CB_BaselineStart, CB_BaselineFinish,
        CB_ActualStart, CB_ActualFinish,
        CB_Icon
        }
    End Function

    Private Sub CB_Icon_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_Icon.SelectedIndexChanged
        If CB_Icon.SelectedIndex < 0 Then Exit Sub
        ' A cleared selection (-1) is ignored, so it does not overwrite the saved value, and index
        ' 0 is stored as "(none)" rather than its text.
        XLSCommonFunctions.Saveregistrysetting("xlsiconfield", If(CB_Icon.SelectedIndex = 0, "(none)", Trim(CB_Icon.Text & "")))
    End Sub

    ' ----------------------------------------------------------------
    '  Restores the Icon dropdown selection from the saved registry
    '  value.
    ' ----------------------------------------------------------------
    Public Sub SelectIconByName()
        Try
            Dim savedValue As String = Trim(XLSCommonFunctions.Getregistrysetting("xlsiconfield", "(none)") & "")
            Dim idx As Integer = -1
            ' Empty, "(none)" and "none" all select index 0, and so does a saved name not found in
            ' Items.
            If Len(savedValue) > 0 AndAlso LCase(savedValue) <> "(none)" AndAlso LCase(savedValue) <> "none" Then
                idx = CB_Icon.Items.IndexOf(savedValue)
            End If
            If idx < 0 Then idx = 0
            ' Setting the index raises CB_Icon_SelectedIndexChanged, which writes the value back
            ' to the registry.
            If CB_Icon.Items.Count > 0 Then CB_Icon.SelectedIndex = idx
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1", "FormXLSMapFields.SelectIconByName")
        End Try
    End Sub

    ''' <summary>
    ''' VisibleChanged fires on every show and hide, so the snapshot is retaken each time the hidden
    ''' form reappears.
    ''' </summary>
    Private Sub FormXLSMapFields_Shown(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Try
            mSnapshot.Clear()
            For Each cb As ComboBox In MappingCombos()
                mSnapshot(cb) = cb.SelectedIndex
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BTNOK_Click(sender As Object, e As EventArgs) Handles BTNOK.Click
        Try
            ' If any step throws, the error is logged, the later steps are skipped, and the dialog
            ' still closes with OK.
            XLSCommonFunctions.FormXLSMainWindowx.GetSelections()
            XLSSaveSettings.SaveExcelColumns("ExcelCurrentMap")
            XLSCommonFunctions.Saveregistrysetting("LastFieldMapSheet", XLSCommonFunctions.FormXLSMainWindowx.CurrentSheetSignature())
            XLSCommonFunctions.FormXLSMainWindowx.UpdateMapSummary()
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1", "FormXLSMapFields.BTNOK_Click")
        End Try
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub BTNCANCEL_Click(sender As Object, e As EventArgs) Handles BTNCANCEL.Click
        Try
            For Each kvp In mSnapshot
                ' Indexes no longer valid for the current item count are skipped, while -1
                ' restores an empty selection.
                If kvp.Value >= -1 AndAlso kvp.Value < kvp.Key.Items.Count Then
                    kvp.Key.SelectedIndex = kvp.Value
                End If
            Next
        Catch ex As Exception
        End Try
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Holds each mapping combo's index from the last time the form became visible.
    ''' </summary>
    Private mSnapshot As New Dictionary(Of ComboBox, Integer)


End Class

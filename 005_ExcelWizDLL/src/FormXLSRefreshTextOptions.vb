''' <summary>
''' Options for refreshing text when Reset or Reapply is chosen.
'''
''' 1. Choose one of the following:
'''
'''   "Update only symbols with symbol text tags." - when checked, only symbols with symbol text tags will be updated.
'''   "Update start and finish symbols using:" - when checked, the column pickers below are enabled:
'''      2. The contents of the column chosen in each picker will be used to update the symbol 
'''         text or note for each start or finish symbol.
''' </summary>
Public Class FormXLSRefreshTextOptions
    ''' <summary>
    ''' Holds the one shared dialog instance, so selections and snapshots persist between uses while
    ''' the form stays undisposed.
    ''' </summary>
    Private Shared mInstance As FormXLSRefreshTextOptions
    ''' <summary>
    ''' Set by the caller before showing; when False, EnableForChoices disables both text radio
    ''' buttons and the six text pickers.
    ''' </summary>
    Public TextRefreshOn As Boolean = True
    ''' <summary>
    ''' Set by the caller before showing; when False, EnableForChoices disables both note radio
    ''' buttons and the two note pickers.
    ''' </summary>
    Public NotesRefreshOn As Boolean = True
    ''' <summary>
    ''' Builds a new form on first use or after the previous one was disposed (for example by
    ''' closing it), and otherwise returns the same object.
    ''' </summary>
    Public Shared ReadOnly Property Instance As FormXLSRefreshTextOptions
        Get
            If mInstance Is Nothing OrElse mInstance.IsDisposed Then
                mInstance = New FormXLSRefreshTextOptions()
            End If
            Return mInstance
        End Get
    End Property
    ''' <summary>
    ''' guard against firing events in code
    ''' </summary>
    Dim mLoading As Boolean = False
    ''' <summary>
    ''' Builds a new array on each call, always in the same order. Prepare, the visibility snapshot
    ''' and the cancel restore all use it to treat the eight pickers alike.
    ''' </summary>
    Private Function Pickers() As ComboBox()
        Return New ComboBox() {
        CBStartSymbolTextLine1, CBStartSymbolTextLine2, CBStartSymbolTextLine3,
        CBFinishSymbolTextLine1, CBFinishSymbolTextLine2, CBFinishSymbolTextLine3,
        CBStartSymbolNote, CBFinishSymbolNote
    }
    End Function
    ''' <summary>
    ''' Selected index of each picker, captured each time the form becomes visible and put back by
    ''' the cancel button.
    ''' </summary>
    Private mSnapIndex As New Dictionary(Of ComboBox, Integer)
    ''' <summary>
    ''' Text tag radio state captured with mSnapIndex; cancel restores it.
    ''' </summary>
    Private mSnapTextTags As Boolean
    ''' <summary>
    ''' Note tag radio state captured with mSnapIndex; cancel restores it.
    ''' </summary>
    Private mSnapNoteTags As Boolean
    Private Sub FormXLSRefreshTextOptions_Load(sender As Object, e As EventArgs) _
        Handles MyBase.Load
        Try
            ' Enter triggers the finish button and Esc the cancel button once they are set as
            ' accept and cancel buttons.
            XLSCardStyle.MakeCard(Me)
            AcceptButton = WIZFINISHBUTTON
            CancelButton = WIZCANCELBUTTON
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1", "FormXLSRefreshTextOptions.Load")
        End Try
    End Sub
    '
    ' Populate the combos , allowing re-entry when switching charts to reset the combo.
    '
    Public Sub Prepare(headers As List(Of String), cols As String())
        ' Set before the radio buttons are assigned, so Choice_CheckedChanged ignores the
        ' CheckedChanged events those assignments raise.
        mLoading = True
        Try
            ' BeginUpdate suspends repainting while each combo is refilled, and EndUpdate below
            ' resumes it.
            For Each p In Pickers()
                p.BeginUpdate()
            Next
            ' Each picker gets its own registry key and the value from MapCol for one position in
            ' cols. Start pickers use positions 15 to 18 (three text lines, then note) and finish
            ' pickers 19 to 22 in the same order.
            FormXLSRefreshOptions.FillHeaderCombo(CBStartSymbolTextLine1, headers, "RefreshOpt_startText1", FormXLSRefreshOptions.MapCol(cols, 15), False)   ' TEXT1
            FormXLSRefreshOptions.FillHeaderCombo(CBStartSymbolTextLine2, headers, "RefreshOpt_startText2", FormXLSRefreshOptions.MapCol(cols, 16), False)   ' TEXT2
            FormXLSRefreshOptions.FillHeaderCombo(CBStartSymbolTextLine3, headers, "RefreshOpt_startText3", FormXLSRefreshOptions.MapCol(cols, 17), False)   ' TEXT3
            FormXLSRefreshOptions.FillHeaderCombo(CBStartSymbolNote, headers, "RefreshOpt_startNote", FormXLSRefreshOptions.MapCol(cols, 18), False)   ' NOTE
            FormXLSRefreshOptions.FillHeaderCombo(CBFinishSymbolTextLine1, headers, "RefreshOpt_finishText1", FormXLSRefreshOptions.MapCol(cols, 19), False)   ' TEXT1
            FormXLSRefreshOptions.FillHeaderCombo(CBFinishSymbolTextLine2, headers, "RefreshOpt_finishText2", FormXLSRefreshOptions.MapCol(cols, 20), False)   ' TEXT2
            FormXLSRefreshOptions.FillHeaderCombo(CBFinishSymbolTextLine3, headers, "RefreshOpt_finishText3", FormXLSRefreshOptions.MapCol(cols, 21), False)   ' TEXT3
            FormXLSRefreshOptions.FillHeaderCombo(CBFinishSymbolNote, headers, "RefreshOpt_finishNote", FormXLSRefreshOptions.MapCol(cols, 22), False)   ' NOTE   
            For Each p In Pickers()
                p.EndUpdate()
            Next
            '
            ' Radio button settings.
            '
            Dim regvalue As Boolean = (XLSCommonFunctions.Getregistrysettinginteger("RefreshOpt_textUseTags", "0") = 1)  ' default 0
            '
            ' Allow user to choose by text tagging
            '
            RBUpdateonlysymbolswithSymbolTexttags.Checked = regvalue
            ' Set as a pair, so exactly one of the two text choices is checked whatever the stored
            ' value.
            RBUpdatesymbolsusingfieldsspecified.Checked = Not regvalue
            '
            ' Note, as above.
            '
            regvalue = (XLSCommonFunctions.Getregistrysettinginteger("RefreshOpt_noteUseTags", "0") = 1)  ' default 0
            ' A stored 1 selects tag-only note updating; any other value, including the default 0,
            ' selects the field pickers.
            RBUpdateonlysymbolswithsymbolnotetags.Checked = regvalue
            RBUpdatesymbolnotesusingfieldsspecified.Checked = Not regvalue
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1 " & ex.Message, "FormXLSRefreshTextOptions.Prepare")
        Finally
            ' Reset in Finally so events work again even if filling the combos threw an error.
            mLoading = False
        End Try
        ' Called once here because the CheckedChanged events raised above were suppressed.
        EnableForChoices()
    End Sub
    ''' <summary>
    ''' Handles VisibleChanged rather than Shown, so the snapshot is retaken each time the hidden,
    ''' reused form is shown again.
    ''' </summary>
    Private Sub FormXLSRefreshTextOptions_Shown(sender As Object, e As EventArgs) _
        Handles MyBase.VisibleChanged
        ' Hiding the form also raises VisibleChanged; the snapshot must not be overwritten then.
        If Not Me.Visible Then Exit Sub
        Try
            mSnapIndex.Clear()
            For Each p In Pickers()
                mSnapIndex(p) = p.SelectedIndex
            Next
            mSnapTextTags = RBUpdateonlysymbolswithSymbolTexttags.Checked
            mSnapNoteTags = RBUpdateonlysymbolswithsymbolnotetags.Checked
        Catch
        End Try
        EnableForChoices()
    End Sub
    ''' <summary>
    ''' Each picker is enabled only when its refresh flag is on and its fields-specified radio is
    ''' checked. Example: TextRefreshOn True with the text tag radio checked gives textSpecificOn
    ''' False, and all six text pickers are greyed out.
    ''' </summary>
    Private Sub EnableForChoices()
        Try
            RBUpdateonlysymbolswithSymbolTexttags.Enabled = Me.TextRefreshOn
            RBUpdatesymbolsusingfieldsspecified.Enabled = Me.TextRefreshOn
            Dim textSpecificOn As Boolean = Me.TextRefreshOn AndAlso RBUpdatesymbolsusingfieldsspecified.Checked
            CBStartSymbolTextLine1.Enabled = textSpecificOn
            CBStartSymbolTextLine2.Enabled = textSpecificOn
            CBStartSymbolTextLine3.Enabled = textSpecificOn
            CBFinishSymbolTextLine1.Enabled = textSpecificOn
            CBFinishSymbolTextLine2.Enabled = textSpecificOn
            CBFinishSymbolTextLine3.Enabled = textSpecificOn
            '
            RBUpdateonlysymbolswithsymbolnotetags.Enabled = Me.NotesRefreshOn
            RBUpdatesymbolnotesusingfieldsspecified.Enabled = Me.NotesRefreshOn
            Dim noteSpecificOn As Boolean = Me.NotesRefreshOn AndAlso RBUpdatesymbolnotesusingfieldsspecified.Checked
            CBStartSymbolNote.Enabled = noteSpecificOn
            CBFinishSymbolNote.Enabled = noteSpecificOn
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Switching a radio pair raises CheckedChanged on both buttons, so the enabled states are
    ''' simply recomputed each time.
    ''' </summary>
    Private Sub Choice_CheckedChanged(
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles RBUpdateonlysymbolswithSymbolTexttags.CheckedChanged,
RBUpdatesymbolsusingfieldsspecified.CheckedChanged,
RBUpdateonlysymbolswithsymbolnotetags.CheckedChanged,
RBUpdatesymbolnotesusingfieldsspecified.CheckedChanged
        If mLoading Then Exit Sub
        EnableForChoices()
    End Sub
    Private Sub SaveSettings()
        Try
            ' Stores each picker's displayed text, not its index, under the same keys that Prepare
            ' passes to FillHeaderCombo.
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_startText1", CBStartSymbolTextLine1.Text)
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_startText2", CBStartSymbolTextLine2.Text)
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_startText3", CBStartSymbolTextLine3.Text)
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_startNote", CBStartSymbolNote.Text)

            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_finishText1", CBFinishSymbolTextLine1.Text)
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_finishText2", CBFinishSymbolTextLine2.Text)
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_finishText3", CBFinishSymbolTextLine3.Text)
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_finishNote", CBFinishSymbolNote.Text)

            ' Written as "1" or "0" to match the test against 1 in Prepare.
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_textUseTags", If(RBUpdateonlysymbolswithSymbolTexttags.Checked, "1", "0"))
            XLSCommonFunctions.Saveregistrysetting("RefreshOpt_noteUseTags", If(RBUpdateonlysymbolswithsymbolnotetags.Checked, "1", "0"))
        Catch ex As Exception
            XLSCommonFunctions.Logerrormessage("E1", _
            "FormXLSRefreshTextOptions.SaveSettings")
        End Try
    End Sub
    Private Sub WIZFINISHBUTTON_Click(
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles WIZFINISHBUTTON.Click
        ' Settings are stored only on finish; cancel leaves the stored values unchanged.
        SaveSettings()
        Me.DialogResult = DialogResult.OK
        ' Hide rather than Close keeps the instance undisposed, so the caller can still read the
        ' result properties afterwards.
        Me.Hide()
    End Sub
    Private Sub WIZCANCELBUTTON_Click(
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles WIZCANCELBUTTON.Click
        ' Suppresses the radio CheckedChanged handler while the snapshot is put back.
        mLoading = True
        Try
            For Each p In Pickers()
                ' Skips indexes that no longer fit, such as -1 from an empty selection, or an
                ' index past the end after Prepare refilled a picker with fewer headers.
                If mSnapIndex.ContainsKey(p) AndAlso mSnapIndex(p) >= 0 AndAlso mSnapIndex(p) < p.Items.Count Then
                    p.SelectedIndex = mSnapIndex(p)
                End If
            Next
            RBUpdateonlysymbolswithSymbolTexttags.Checked = mSnapTextTags
            RBUpdatesymbolsusingfieldsspecified.Checked = Not mSnapTextTags
            RBUpdateonlysymbolswithsymbolnotetags.Checked = mSnapNoteTags
            RBUpdatesymbolnotesusingfieldsspecified.Checked = Not mSnapNoteTags
        Catch
        Finally
            mLoading = False
        End Try
        ' Enabled states are not recomputed here; the next time the form becomes visible, the
        ' VisibleChanged handler does it.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub
    Public ReadOnly Property TextUseTags As Boolean
        Get
            ' True means only symbols with text tags are updated and the text column properties
            ' are not meant to be used.
            Return RBUpdateonlysymbolswithSymbolTexttags.Checked
        End Get
    End Property
    Public ReadOnly Property NoteUseTags As Boolean
        Get
            Return RBUpdateonlysymbolswithsymbolnotetags.Checked
        End Get
    End Property
    ''' <summary>
    ''' Math.Max turns no selection (-1) into 0. For example, SelectedIndex -1 returns 0 and
    ''' SelectedIndex 3 returns 3.
    ''' </summary>
    Public ReadOnly Property StartTextCol1 As Integer
        Get
            Return Math.Max(0, CBStartSymbolTextLine1.SelectedIndex)
        End Get
    End Property
    Public ReadOnly Property StartTextCol2 As Integer
        Get
            Return Math.Max(0, CBStartSymbolTextLine2.SelectedIndex)
        End Get
    End Property
    Public ReadOnly Property StartTextCol3 As Integer
        Get
            Return Math.Max(0, CBStartSymbolTextLine3.SelectedIndex)
        End Get
    End Property
    Public ReadOnly Property FinishTextCol1 As Integer
        Get
            Return Math.Max(0, CBFinishSymbolTextLine1.SelectedIndex)
        End Get
    End Property
    Public ReadOnly Property FinishTextCol2 As Integer
        Get
            Return Math.Max(0, CBFinishSymbolTextLine2.SelectedIndex)
        End Get
    End Property
    Public ReadOnly Property FinishTextCol3 As Integer
        Get
            Return Math.Max(0, CBFinishSymbolTextLine3.SelectedIndex)
        End Get
    End Property
    ''' <summary>
    ''' Same clamping as the text columns: no selection returns 0.
    ''' </summary>
    Public ReadOnly Property StartNoteCol As Integer
        Get
            Return Math.Max(0, CBStartSymbolNote.SelectedIndex)
        End Get
    End Property
    ''' <summary>
    ''' Same clamping for the finish note picker.
    ''' </summary>
    Public ReadOnly Property FinishNoteCol As Integer
        Get
            Return Math.Max(0, CBFinishSymbolNote.SelectedIndex)
        End Get
    End Property
End Class

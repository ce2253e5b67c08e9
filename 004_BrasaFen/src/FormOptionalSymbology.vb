' Edits the optional Gantt symbology settings: eight symbol text and field pairs, a status field
' taken either from a date field or from a numeric field, and four show-bar checkboxes. On Load,
' saved values are read into the shared arrays, range-checked and copied into the controls, while
' bOptionalSymbologyInitialized stays False so the checkbox handlers do not write back during
' setup. Saveoptionalsymbology copies the controls back into those arrays and writes every slot
' out under keys built from a prefix plus an index. Finishing, whether by the wizard button or by
' the user closing the window, saves, pins the symbol and connector indices to fixed values,
' rebuilds the legend and moves on to FormWizardChooseSymbology.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCWizMain
Public Class FormOptionalSymbology
	Inherits System.Windows.Forms.Form
	Private Const HH_HELP_CONTEXT As Integer = &HF 'Display topic in Frame ID
	Public BSymbologyFieldsLoaded As Boolean
	''' <summary>
	''' Binds the ANSI HTML Help entry point; dwData is declared ByRef, so the callee receives the
	''' address of a Double that holds the context value.
	''' </summary>
	Private Declare Function HtmlHelp Lib "HHCtrl.ocx"  Alias "HtmlHelpA"  (ByVal hWndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer

    ''' <summary>
    ''' Reads the controls into the shared arrays, passing each text through FixedUpText, and then
    ''' writes the arrays out. It must run before HANDLEFINISH overwrites the symbol types, so the
    ''' stored types are the loaded and clamped values, not the fixed 19 to 26.
    ''' </summary>
    Public Sub Saveoptionalsymbology()
		Dim X As Integer
		Dim LSetting As String 'Just temporary space for the setting name
		Dim LSymbolSetting As String
        Dim LTextSetting As String

        ganttoptionalSymbolText(1) = FixedUpText(CBganttoptionalSymbolText1.Text)
        ganttoptionalSymbolText(2) = FixedUpText(CBganttoptionalSymbolText2.Text)
        ganttoptionalSymbolText(3) = FixedUpText(CBganttoptionalSymbolText3.Text)
        ganttoptionalSymbolText(4) = FixedUpText(CBganttoptionalSymbolText4.Text)
        ganttoptionalSymbolText(5) = FixedUpText(CBganttoptionalSymbolText5.Text)
        ganttoptionalSymbolText(6) = FixedUpText(CBganttoptionalSymbolText6.Text)
        ganttoptionalSymbolText(7) = FixedUpText(CBganttoptionalSymbolText7.Text)
        ganttoptionalSymbolText(8) = FixedUpText(CBganttoptionalSymbolText8.Text)


        ganttoptionalsymbolsField(1) = FixedUpText(CBGanttOptionalSymbolsField1.Text)
        ganttoptionalsymbolsField(2) = FixedUpText(CBGanttOptionalSymbolsField2.Text)
        ganttoptionalsymbolsField(3) = FixedUpText(CBGanttOptionalSymbolsField3.Text)
        ganttoptionalsymbolsField(4) = FixedUpText(CBGanttOptionalSymbolsField4.Text)
        ganttoptionalsymbolsField(5) = FixedUpText(CBGanttOptionalSymbolsField5.Text)
        ganttoptionalsymbolsField(6) = FixedUpText(CBGanttOptionalSymbolsField6.Text)
        ganttoptionalsymbolsField(7) = FixedUpText(CBGanttOptionalSymbolsField7.Text)
        ganttoptionalsymbolsField(8) = FixedUpText(CBGanttOptionalSymbolsField8.Text)

        ' Slot 9 has no combo of its own and mirrors the date status field, so that value is
        ' written twice: under GanttOptionalSymbolsField9 and under
        ' ganttoptionalsymbolsdatestatusfield.
        ganttoptionalsymbolsField(9) = FixedUpText(CBGanttDateStatusField.Text)
        ganttoptionalsymbolsdatestatusfield = FixedUpText(CBGanttDateStatusField.Text)
		
		ganttoptionalsymbolsnumericstatusfield = FixedUpText(CBPercentCompleteField.Text)


        ' Checked gives 1; any other state, Indeterminate included, gives 0.
        If CHKGanttShowOptionalBar1.CheckState = System.Windows.Forms.CheckState.Checked Then
            GanttShowOptionalBar(1) = 1
        Else
            GanttShowOptionalBar(1) = 0
        End If

        If CHKGanttShowOptionalBar2.CheckState = System.Windows.Forms.CheckState.Checked Then
            GanttShowOptionalBar(2) = 1
        Else
            GanttShowOptionalBar(2) = 0
        End If

        If CHKGanttShowOptionalBar3.CheckState = System.Windows.Forms.CheckState.Checked Then
            GanttShowOptionalBar(3) = 1
        Else
            GanttShowOptionalBar(3) = 0
        End If

        If CHKGanttShowOptionalBar4.CheckState = System.Windows.Forms.CheckState.Checked Then
            GanttShowOptionalBar(4) = 1
        Else
            GanttShowOptionalBar(4) = 0
        End If


		' Each key is a prefix plus the index, so X = 3 writes GanttOptionalSymbolsType3. Slot 10
		' has no control on the form, so it is written back with whatever the Load handler read
		' for it.
		For X = 1 To 10
			LTextSetting = "ganttoptionalSymbolText" & CStr(X)
            Saveregistrysetting(LTextSetting, ganttoptionalSymbolText(X))

			LSymbolSetting = "GanttOptionalSymbolsType" & CStr(X)
			Saveregistrysetting(LSymbolSetting,  CStr(ganttoptionalsymbolstype(X)))

			LSetting = "GanttOptionalSymbolsField" & CStr(X)

			Saveregistrysetting(LSetting, ganttoptionalsymbolsField(X))
		Next X
        Saveregistrysetting("ganttoptionalsymbolsdatestatusfield", ganttoptionalsymbolsdatestatusfield)
        Saveregistrysetting("ganttoptionalsymbolsnumericstatusfield", ganttoptionalsymbolsnumericstatusfield)

		' Five flags are written but only four checkboxes exist, so flag 5 is saved with the value
		' read at Load.
		For X = 1 To 5
			LSetting = "GanttShowOptionalBar" & CStr(X)
			Saveregistrysetting(LSetting,  CStr(GanttShowOptionalBar(X)))
		Next X
		' Holds 2 when RBShowThisSymbologyOnly was chosen in wizard mode; any other value stands
		' for the combined mode.
		Saveregistrysetting("optionalsymbology",  CStr(iOptionalSymbology))
	End Sub
	
	''' <summary>
	''' A second handler on the same Load event; it passes the form itself to MakeCard.
	''' </summary>
	Private Sub FormOptionalSymbology_CardLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		MakeCard(Me)
	End Sub
	
	''' <summary>
	''' Restores all saved settings and fills the controls. The order matters: the flag is cleared
	''' first, the bitmap names are prepared before any picture box is filled, and the flag is set
	''' only at the end.
	''' </summary>
	Private Sub OptionalSymbology_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim I As Integer
		Dim LSetting As String
		
		Dim X As Integer
		' Kept False until the end of this method, so the CheckStateChanged and CheckedChanged
		' handlers ignore the check states this method sets.
		bOptionalSymbologyInitialized = False
		
		' Defaults to 0. Only the value 2 selects the "this symbology only" layout below, and
		' every other value falls through to the combined layout.
		iOptionalSymbology = Getregistrysettinginteger("optionalsymbology", "0")
		
		MoveTheForm((Me))
      
		' The doubled parentheses turn the argument into an expression, so it is passed by value
		' and the callee cannot change X. The same applies to MoveTheForm((Me)).
		X = PICGanttOptionalSymbols1Type.Height
		Getsymbolandconnectorbitmapnames((X))

        ' First we have to set up the fields.
        For I = 16 To 27 ' These rows always have boldfaced labels
            Setfields(I)
        Next I
        ' Each enterprise date field name, from index 1 to nEnterpriseDateFields, is appended to
        ' all eight symbol field combos. A count of zero adds nothing, and the date status combo
        ' never receives these names.
        If nEnterpriseDateFields > 0 Then
            For I = 1 To nEnterpriseDateFields
                CBGanttOptionalSymbolsField1.Items.Add(EnterpriseDateFieldNames(I))
                CBGanttOptionalSymbolsField2.Items.Add(EnterpriseDateFieldNames(I))
                CBGanttOptionalSymbolsField3.Items.Add(EnterpriseDateFieldNames(I))
                CBGanttOptionalSymbolsField4.Items.Add(EnterpriseDateFieldNames(I))
                CBGanttOptionalSymbolsField5.Items.Add(EnterpriseDateFieldNames(I))
                CBGanttOptionalSymbolsField6.Items.Add(EnterpriseDateFieldNames(I))
                CBGanttOptionalSymbolsField7.Items.Add(EnterpriseDateFieldNames(I))
                CBGanttOptionalSymbolsField8.Items.Add(EnterpriseDateFieldNames(I))
            Next
        End If
        If iOptionalSymbology = 2 Then
            Me.LabelSet1.Text = "Normal symbols"
            Me.LabelSet2.Text = "Baseline symbols"
            Me.LabelSet3.Text = "Comment symbols"
            Me.LabelSet4.Text = "Comment symbols"
            ' Setting Checked raises the radio buttons' CheckedChanged handler if the state
            ' actually changes, and in wizard mode that handler also updates
            ' FormWizardSymbologyOptions.
            Me.RBShowThisSymbologyOnly.Checked = True

        Else
            Me.LabelSet1.Text = "Comment symbols"
            Me.LabelSet2.Text = "Comment symbols"
            Me.LabelSet3.Text = "Comment symbols"
            Me.LabelSet4.Text = "Comment symbols"
            Me.RBShowOptionAndNormal.Checked = True
        End If

		' Missing settings fall back to "none" for text and fields, and to 1 for types.
		For X = 1 To 10
			LSetting = "ganttoptionalSymbolText" & CStr(X)
			ganttoptionalSymbolText(X) = Getregistrysetting(LSetting, "none")
			
			LSetting = "GanttOptionalSymbolsType" & CStr(X)
			ganttoptionalsymbolstype(X) = Getregistrysettinginteger(LSetting, "1")
			
			LSetting = "GanttOptionalSymbolsField" & CStr(X)
			ganttoptionalsymbolsField(X) = Getregistrysetting(LSetting, "none")


		Next X

        ganttoptionalsymbolsdatestatusfield = Getregistrysetting("ganttoptionalsymbolsdatestatusfield", "none")
        ganttoptionalsymbolsnumericstatusfield = Getregistrysetting("ganttoptionalsymbolsnumericstatusfield", "none")

		
		For X = 1 To 5
			LSetting = "GanttShowOptionalBar" & CStr(X)
			GanttShowOptionalBar(X) = Getregistrysettinginteger(LSetting, "1")
		Next X
		
		CBganttoptionalSymbolText1.Text = ganttoptionalSymbolText(1)
		CBganttoptionalSymbolText2.Text = ganttoptionalSymbolText(2)
		CBganttoptionalSymbolText3.Text = ganttoptionalSymbolText(3)
		CBganttoptionalSymbolText4.Text = ganttoptionalSymbolText(4)
		CBganttoptionalSymbolText5.Text = ganttoptionalSymbolText(5)
		CBganttoptionalSymbolText6.Text = ganttoptionalSymbolText(6)
		CBganttoptionalSymbolText7.Text = ganttoptionalSymbolText(7)
		CBganttoptionalSymbolText8.Text = ganttoptionalSymbolText(8)
		' Clamps the types to the range 1 to 31, replacing any value outside it with 10. For
		' example, 0 becomes 10, 32 becomes 10 and 31 is kept. Index 11 is checked as well,
		' although only indices 1 to 10 are read above.
		For X = 1 To 11
			If ganttoptionalsymbolstype(X) < 1 Then
				ganttoptionalsymbolstype(X) = 10
			End If
			If ganttoptionalsymbolstype(X) > 31 Then
				ganttoptionalsymbolstype(X) = 10
			End If
		Next X
		' Caps only the upper end: a connector above 15 becomes 15, and there is no lower bound.
		For X = 1 To 5
			If ganttoptionalconnector(X) > 15 Then
				ganttoptionalconnector(X) = 15
			End If
		Next X
        ' The pictures use the fixed indices 19 to 26 and not the loaded types. These are the same
        ' values HANDLEFINISH assigns, so the preview matches the legend.
        ShowThePicture(PICGanttOptionalSymbols1Type, 19)
        ShowThePicture(PICGanttOptionalSymbols2Type, 20)
        ShowThePicture(PICGanttOptionalSymbols3Type, 21)
        ShowThePicture(PICGanttOptionalSymbols4Type, 22)
        ShowThePicture(PICGanttOptionalSymbols5Type, 23)
        ShowThePicture(PICGanttOptionalSymbols6Type, 24)
        ShowThePicture(PICGanttOptionalSymbols7Type, 25)
        ShowThePicture(PICGanttOptionalSymbols8Type, 26)
		
		' A flag of 1 checks the box, but a flag of 0 never unchecks it, so the box keeps its
		' designer state.
		If GanttShowOptionalBar(1) = 1 Then
            CHKGanttShowOptionalBar1.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		If GanttShowOptionalBar(2) = 1 Then
            CHKGanttShowOptionalBar2.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		If GanttShowOptionalBar(3) = 1 Then
            CHKGanttShowOptionalBar3.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		If GanttShowOptionalBar(4) = 1 Then
            CHKGanttShowOptionalBar4.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		
		' Connector pictures use the fixed indices 10 to 13, the same values assigned at finish.
		ShowTheconnectorPicture(PICganttoptionalconnector1, 10)
		
		ShowTheconnectorPicture(PICganttoptionalconnector2, 11)
		ShowTheconnectorPicture(PICganttoptionalconnector3, 12)
		ShowTheconnectorPicture(PICganttoptionalconnector4, 13)


		
		CBGanttOptionalSymbolsField1.Text = ganttoptionalsymbolsField(1)
        CBGanttOptionalSymbolsField2.Text = ganttoptionalsymbolsField(2)
        CBGanttOptionalSymbolsField3.Text = ganttoptionalsymbolsField(3)
        CBGanttOptionalSymbolsField4.Text = ganttoptionalsymbolsField(4)
        CBGanttOptionalSymbolsField5.Text = ganttoptionalsymbolsField(5)
        CBGanttOptionalSymbolsField6.Text = ganttoptionalsymbolsField(6)
        CBGanttOptionalSymbolsField7.Text = ganttoptionalsymbolsField(7)
        CBGanttOptionalSymbolsField8.Text = ganttoptionalsymbolsField(8)

        CBGanttDateStatusField.Text = ganttoptionalsymbolsdatestatusfield
		
		CBPercentCompleteField.Text = ganttoptionalsymbolsnumericstatusfield

        ' Checking either box runs its handler, which unchecks the other box and enables only the
        ' matching combo. If the number box goes from checked to unchecked, its handler also sets
        ' the percent combo text to "none".
        If ganttoptionalsymbolsdatestatusfield = "none" Then
            CHKNumberfieldforstatus.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CHKDateFieldForStatus.CheckState = System.Windows.Forms.CheckState.Checked
        End If
		

        bOptionalSymbologyInitialized = True
    End Sub

    ''' <summary>
    ''' After setup, a change is mirrored into GanttShowOptionalBar at once, so the array is current
    ''' even before Saveoptionalsymbology runs. Boxes 1 and 2 listen to CheckStateChanged, while
    ''' boxes 3 and 4 listen to CheckedChanged.
    ''' </summary>
    Private Sub CHKGanttShowOptionalBar1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHKGanttShowOptionalBar1.CheckStateChanged
        If bOptionalSymbologyInitialized = True Then
            If CHKGanttShowOptionalBar1.CheckState = System.Windows.Forms.CheckState.Checked Then
                GanttShowOptionalBar(1) = 1
            Else
                GanttShowOptionalBar(1) = 0
            End If
        End If
    End Sub

    Private Sub CHKGanttShowOptionalBar2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHKGanttShowOptionalBar2.CheckStateChanged
        If bOptionalSymbologyInitialized = True Then
            If CHKGanttShowOptionalBar2.CheckState = System.Windows.Forms.CheckState.Checked Then
                GanttShowOptionalBar(2) = 1
            Else
                GanttShowOptionalBar(2) = 0
            End If
        End If
    End Sub

    Private Sub CHKGanttShowOptionalBar3_CheckedChanged(sender As Object, e As EventArgs) Handles CHKGanttShowOptionalBar3.CheckedChanged
        If bOptionalSymbologyInitialized = True Then
            If CHKGanttShowOptionalBar3.CheckState = System.Windows.Forms.CheckState.Checked Then
                GanttShowOptionalBar(3) = 1
            Else
                GanttShowOptionalBar(3) = 0
            End If
        End If
    End Sub

    Private Sub CHKGanttShowOptionalBar4_CheckedChanged(sender As Object, e As EventArgs) Handles CHKGanttShowOptionalBar4.CheckedChanged
        If bOptionalSymbologyInitialized = True Then
            If CHKGanttShowOptionalBar4.CheckState = System.Windows.Forms.CheckState.Checked Then
                GanttShowOptionalBar(4) = 1
            Else
                GanttShowOptionalBar(4) = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing before initialization. Otherwise it opens the help file with command 15 and
    ''' context value 15; the HtmlHelp return value goes unread.
    ''' </summary>
    Private Sub Helpbutton_Renamed_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim X As Integer
        Dim hwnd As Integer
        Dim dwData As Double
        If bOptionalSymbologyInitialized <> True Then
            Exit Sub
        End If
        dwData = 15
        hwnd = Me.Handle.ToInt32
        X = HtmlHelp(hwnd, helpfilename, HH_HELP_CONTEXT, dwData)
    End Sub

    ''' <summary>
    ''' Looks up the file path in SymbolBitmapNames at the given index and loads it. Image.FromFile
    ''' throws if the file is missing or is not a valid image, and the ByRef arguments are never
    ''' modified.
    ''' </summary>
    Sub ShowThePicture(ByRef picturecontrolname As PictureBox, ByRef incoming As Integer)
        Dim pictureindex As Integer
        pictureindex = incoming
        picturecontrolname.Image = Image.FromFile(SymbolBitmapNames(pictureindex))
    End Sub
    ''' <summary>
    ''' Same as ShowThePicture, but the path comes from ConnectorBitmapNames.
    ''' </summary>
    Sub ShowTheconnectorPicture(ByRef picturecontrolname As PictureBox, ByRef incoming As Integer)
        Dim pictureindex As Integer
        pictureindex = incoming
        picturecontrolname.Image = Image.FromFile(ConnectorBitmapNames(pictureindex))
    End Sub



    ''' <summary>
    ''' Acts only when WhichMain is "wizard". Because radio buttons raise CheckedChanged both when
    ''' they gain and when they lose the check, this handler covers switching in either direction.
    ''' Mode 2 unchecks and disables the critical-red and dependencies options and forces
    ''' icriticaltasksRed to 0. Mode 1 re-enables both and calls EnforceCriticalAvailability.
    ''' </summary>
    Private Sub RBShowThisSymbologyOnly_CheckedChanged(sender As Object, e As EventArgs) Handles RBShowThisSymbologyOnly.CheckedChanged
        If WhichMain = "wizard" Then
            If RBShowThisSymbologyOnly.Checked Then
                iOptionalSymbology = 2
                FormWizardSymbologyOptions.CHKcriticaltasksRed.CheckState = System.Windows.Forms.CheckState.Unchecked
                FormWizardSymbologyOptions.CHKcriticaltasksRed.Enabled = False
                FormWizardSymbologyOptions.CHKganttshowdependencies.Enabled = False
                icriticaltasksRed = 0
                Me.LabelSet1.Text = "Normal symbols"
                Me.LabelSet2.Text = "Baseline symbols"
                Me.LabelSet3.Text = "Comment symbols"
                Me.LabelSet4.Text = "Comment symbols"
            Else
                iOptionalSymbology = 1
                FormWizardSymbologyOptions.CHKcriticaltasksRed.Enabled = True
                FormWizardSymbologyOptions.CHKganttshowdependencies.Enabled = True
                FormWizardSymbologyOptions.EnforceCriticalAvailability()
                Me.LabelSet1.Text = "Comment symbols"
                Me.LabelSet2.Text = "Comment symbols"
                Me.LabelSet3.Text = "Comment symbols"
                Me.LabelSet4.Text = "Comment symbols"
            End If
            ' Brings the dependencies checkbox in line with ganttshowdependencies whichever mode
            ' was picked. Any exception is logged and swallowed, so the mode switch itself still
            ' takes effect.
            Try
                If ganttshowdependencies = 1 Then
                    FormWizardSymbologyOptions.CHKganttshowdependencies.CheckState = CheckState.Checked
                Else
                    FormWizardSymbologyOptions.CHKganttshowdependencies.CheckState = CheckState.Unchecked
                End If
            Catch ex As Exception
                Dim Msg As String = "Exception: " & ex.Message
                Logerrormessage(Msg, "FormOptionalSymbology")
            End Try
        End If


    End Sub

    ''' <summary>
    ''' The date and number checkboxes act as a mutually exclusive pair. Unchecking the date box
    ''' resets the date combo to "none" and the percent combo to "% Complete", the same defaults the
    ''' Load handler treats as "no date status".
    ''' </summary>
    Private Sub CHKDateFieldForStatus_CheckedChanged(sender As Object, e As EventArgs) Handles CHKDateFieldForStatus.CheckedChanged
        If CHKDateFieldForStatus.CheckState = CheckState.Checked Then
            CHKNumberfieldforstatus.CheckState = CheckState.Unchecked
            CBGanttDateStatusField.Enabled = True
            CBPercentCompleteField.Enabled = False
        Else
            CBGanttDateStatusField.Enabled = False
            CBPercentCompleteField.Enabled = True
            CBGanttDateStatusField.Text = "none"
            CBPercentCompleteField.Text = "% Complete"
        End If
    End Sub

    ''' <summary>
    ''' Checking this box disables the date combo and unchecks the date box. Unchecking it hands
    ''' control back to the date combo and blanks the percent field to "none".
    ''' </summary>
    Private Sub CHKNumberfieldforstatus_CheckedChanged(sender As Object, e As EventArgs) Handles CHKNumberfieldforstatus.CheckedChanged
        If CHKNumberfieldforstatus.CheckState = CheckState.Checked Then
            CBGanttDateStatusField.Enabled = False
            CBPercentCompleteField.Enabled = True
            CHKDateFieldForStatus.CheckState = CheckState.Unchecked
        Else
            CBGanttDateStatusField.Enabled = True
            CBPercentCompleteField.Enabled = False
            CBPercentCompleteField.Text = "none"
        End If
    End Sub

    Private Sub RBShowOptionAndNormal_CheckedChanged_1(sender As Object, e As EventArgs) Handles RBShowOptionAndNormal.CheckedChanged

    End Sub

    Private Sub PICGanttOptionalSymbols1Type_Click(sender As Object, e As EventArgs) Handles PICGanttOptionalSymbols1Type.Click

    End Sub

    ''' <summary>
    ''' Runs the same sequence as HANDLEFINISH.
    ''' </summary>
    Private Sub BTNFinish_Click(sender As Object, e As EventArgs)
        Saveoptionalsymbology()

        'gantt optional symbols appear constant so that they can be legended
        ganttoptionalsymbolstype(1) = 19
        ganttoptionalsymbolstype(2) = 20
        ganttoptionalsymbolstype(3) = 21
        ganttoptionalsymbolstype(4) = 22
        ganttoptionalsymbolstype(5) = 23
        ganttoptionalsymbolstype(6) = 24
        ganttoptionalsymbolstype(7) = 25
        ganttoptionalsymbolstype(8) = 26
        ganttoptionalconnector(1) = 10
        ganttoptionalconnector(2) = 11
        ganttoptionalconnector(3) = 12
        ganttoptionalconnector(4) = 13

        SetUpOptionalSymbologyLegend()
        KillTempFiles()

        Shownewform(FormWizardChooseSymbology, Me)
    End Sub
    ''' <summary>
    ''' Saves first, then pins symbol types 1 to 8 to 19 to 26 and connectors 1 to 4 to 10 to 13,
    ''' then rebuilds the legend, removes temp files and moves on to the symbology chooser. Swapping
    ''' the first two steps would store the fixed indices in place of the user's types.
    ''' </summary>
    Private Sub HANDLEFINISH()

        Saveoptionalsymbology()

        'gantt optional symbols appear constant so that they can be legended
        ganttoptionalsymbolstype(1) = 19
        ganttoptionalsymbolstype(2) = 20
        ganttoptionalsymbolstype(3) = 21
        ganttoptionalsymbolstype(4) = 22
        ganttoptionalsymbolstype(5) = 23
        ganttoptionalsymbolstype(6) = 24
        ganttoptionalsymbolstype(7) = 25
        ganttoptionalsymbolstype(8) = 26
        ganttoptionalconnector(1) = 10
        ganttoptionalconnector(2) = 11
        ganttoptionalconnector(3) = 12
        ganttoptionalconnector(4) = 13

        SetUpOptionalSymbologyLegend()
        KillTempFiles()

        Shownewform(FormWizardChooseSymbology, Me)
    End Sub

    Private Sub WIZFINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click
        HANDLEFINISH()
    End Sub

    ''' <summary>
    ''' A close started by the user is cancelled and turned into a finish, so the window's close
    ''' button saves and navigates. Closes for any other reason skip saving.
    ''' </summary>
    Private Sub FormOptionalSymbology_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then

            e.Cancel = True
            HANDLEFINISH()

        End If
    End Sub
End Class

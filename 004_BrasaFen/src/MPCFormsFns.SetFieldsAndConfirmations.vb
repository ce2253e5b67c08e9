' Fills the wizard's combo boxes with field names from the shared fieldlist and datefieldlist
' arrays, picking the target box by an integer number, and runs the last steps of an import:
' confirmation prompts before a chart is made and the cleanup that ends the run. Setupallfieldsxml
' clears and refills a box on every call, while Setfields fills a box only once, guarded by the
' shared bFieldsAlreadySet flags, and Setfieldsxml just forwards to it. ConfirmMakeChart asks
' about symbol text first and only then offers a coarser value set alignment, which can rewrite
' the stored alignment setting. Both cleanup routines restore the antialias setting on
' objmilestones from the registry, show a message and call CleanupAndEnd. Errors are logged
' through Logerrormessage and never raised to the caller.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports BrasaFen
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCWizFns
Imports BrasaFen.MPCMain
Partial Module MPCFormsFns
	
	''' <summary>
	''' Numbers 1 to 10 each select one column box, 11 selects the four start text and note boxes,
	''' and 12 selects the four finish ones. Any other number clears nothing and adds nothing,
	''' though the log line still runs.
	''' </summary>
	Public Sub Setupallfieldsxml(ByRef whichcombobox As Integer)
		Try
			
			' Clearing first means a repeated call replaces the list rather than appending a
			' second copy, unlike Setfields, which never clears.
			Select Case whichcombobox 
				Case 1
					FormWizardChooseColumns.CBcolumnleft1.Items.Clear()
				Case 2
					FormWizardChooseColumns.CBcolumnleft2.Items.Clear()
				Case 3
					FormWizardChooseColumns.CBcolumnleft3.Items.Clear()
				Case 4
					FormWizardChooseColumns.CBcolumnleft4.Items.Clear()
				Case 5
					FormWizardChooseColumns.CBcolumnleft5.Items.Clear()
				Case 6
					FormWizardChooseColumns.CBcolumnright1.Items.Clear()
				Case 7
					FormWizardChooseColumns.CBcolumnright2.Items.Clear()
				Case 8
					FormWizardChooseColumns.CBcolumnright3.Items.Clear()
				Case 9
					FormWizardChooseColumns.CBcolumnright4.Items.Clear()
				Case 10
					FormWizardChooseColumns.CBcolumnright5.Items.Clear()
				Case 11
					FormWizardAddText.CBStartSymbolTextLine1.Items.Clear()
					FormWizardAddText.CBStartSymbolTextLine2.Items.Clear()
					FormWizardAddText.CBStartSymbolTextLine3.Items.Clear()
					FormWizardAddText.CBStartSymbolNote.Items.Clear()
				Case 12
					FormWizardAddText.CBFinishSymbolTextLine1.Items.Clear()
					FormWizardAddText.CBFinishSymbolTextLine2.Items.Clear()
					FormWizardAddText.CBFinishSymbolTextLine3.Items.Clear()
					FormWizardAddText.CBSymbolNoteFinish.Items.Clear()
				
			End Select
				
			FNname = "setupallfieldsxml"
			Logthis("1", "setupallfieldsxml", objmilestones)
			Dim iFieldNumber As Integer = UBound(fieldnamelist)
            For iIndex As Integer = 0 To 900
                ' Only entries of two or more characters are added. Every index up to 900 is
                ' visited, so gaps in fieldlist are skipped rather than ending the scan.
                If Len(fieldlist(iIndex)) > 1 Then
                    ' The same number that picked the boxes to clear picks the boxes to fill, so
                    ' the two Select blocks must keep matching cases.
                    Select Case whichcombobox
                        Case 1
                            FormWizardChooseColumns.CBcolumnleft1.Items.Add(fieldlist(iIndex))
                        Case 2
                            FormWizardChooseColumns.CBcolumnleft2.Items.Add(fieldlist(iIndex))
                        Case 3
                            FormWizardChooseColumns.CBcolumnleft3.Items.Add(fieldlist(iIndex))
                        Case 4
                            FormWizardChooseColumns.CBcolumnleft4.Items.Add(fieldlist(iIndex))
                        Case 5
                            FormWizardChooseColumns.CBcolumnleft5.Items.Add(fieldlist(iIndex))
                        Case 6
                            FormWizardChooseColumns.CBcolumnright1.Items.Add(fieldlist(iIndex))
                        Case 7
                            FormWizardChooseColumns.CBcolumnright2.Items.Add(fieldlist(iIndex))
                        Case 8
                            FormWizardChooseColumns.CBcolumnright3.Items.Add(fieldlist(iIndex))
                        Case 9
                            FormWizardChooseColumns.CBcolumnright4.Items.Add(fieldlist(iIndex))
                        Case 10
                            FormWizardChooseColumns.CBcolumnright5.Items.Add(fieldlist(iIndex))
                        Case 11
                            FormWizardAddText.CBStartSymbolTextLine1.Items.Add(fieldlist(iIndex))
                            FormWizardAddText.CBStartSymbolTextLine2.Items.Add(fieldlist(iIndex))
                            FormWizardAddText.CBStartSymbolTextLine3.Items.Add(fieldlist(iIndex))
                            FormWizardAddText.CBStartSymbolNote.Items.Add(fieldlist(iIndex))
                        Case 12
                            FormWizardAddText.CBFinishSymbolTextLine1.Items.Add(fieldlist(iIndex))
                            FormWizardAddText.CBFinishSymbolTextLine2.Items.Add(fieldlist(iIndex))
                            FormWizardAddText.CBFinishSymbolTextLine3.Items.Add(fieldlist(iIndex))
                            FormWizardAddText.CBSymbolNoteFinish.Items.Add(fieldlist(iIndex))

                    End Select
                End If
            Next iIndex
		Catch excError As Exception
			' An exception stops the fill at the current index and leaves the boxes holding
			' whatever was added so far; it is only logged.
			Logerrormessage("E1", "setupallfieldsxml")
		End Try
	End Sub

    ''' <summary>
    ''' Offers 5 to 20 as the choices for the number of scatter chart symbols, with 8 as the
    ''' starting text.
    ''' </summary>
    Public Sub Setscatterchartfields()
        FNname = "setscatterchartfields"
        Logthis("1", "setscatterchartfields", objmilestones)

        ' The log line above still runs for XML files, but the box is left untouched.
        If bIsFileXML Then Exit Sub
        Try

            FormWizardChartTypessummaryoptions.CBScatterChartNumSyms.Items.Clear()
            For index As Integer = 5 To 20
                ' Str puts a leading space before a positive number, so the sixteen items read "
                ' 5" through " 20".
                FormWizardChartTypessummaryoptions.CBScatterChartNumSyms.Items.Add(Str(index))
            Next index
            FormWizardChartTypessummaryoptions.CBScatterChartNumSyms.Text = "8"

        Catch excError As Exception
            Logerrormessage("E1", "setscatterchartfields")

        End Try
    End Sub

	''' <summary>
	''' Adds field names to the boxes for one number, once per number: the flag for that number is
	''' set before filling starts, so a later call returns at once, even if the earlier fill stopped
	''' on an error. Numbers with no case, such as 13 and 14, still get their flag set.
	''' </summary>
	Public Sub Setfields(ByRef whichcombobox As Integer)
		FNname = "setfields"
		Try


			'if this combobox was already set up, exit
			If bFieldsAlreadySet(whichcombobox) = True Then
				
				Exit Sub
			Else
				bFieldsAlreadySet(whichcombobox) = True
			End If
			'iterate through the fieldlist and add to the combo boxes
			Dim iFieldNumber As Integer = UBound(fieldnamelist)
            For iIndex As Integer = 0 To 900
                ' Unlike Setupallfieldsxml, the scan ends at the first entry shorter than two
                ' characters, so names after a gap are never added. Example: if fieldlist(3) is
                ' empty, only indexes 0 to 2 are added.
                If Len(fieldlist(iIndex)) < 2 Then
                    Exit Sub
                Else
                    Select Case whichcombobox
                        Case 1
                            FormWizardChooseColumns.CBcolumnleft1.Items.Add(fieldlist(iIndex))
                        Case 2
                            FormWizardChooseColumns.CBcolumnleft2.Items.Add(fieldlist(iIndex))
                        Case 3
                            FormWizardChooseColumns.CBcolumnleft3.Items.Add(fieldlist(iIndex))
                        Case 4
                            FormWizardChooseColumns.CBcolumnleft4.Items.Add(fieldlist(iIndex))
                        Case 5
                            FormWizardChooseColumns.CBcolumnleft5.Items.Add(fieldlist(iIndex))
                        Case 6
                            FormWizardChooseColumns.CBcolumnright1.Items.Add(fieldlist(iIndex))
                        Case 7
                            FormWizardChooseColumns.CBcolumnright2.Items.Add(fieldlist(iIndex))
                        Case 8
                            FormWizardChooseColumns.CBcolumnright3.Items.Add(fieldlist(iIndex))
                        Case 9
                            FormWizardChooseColumns.CBcolumnright4.Items.Add(fieldlist(iIndex))
                        Case 10
                            FormWizardChooseColumns.CBcolumnright5.Items.Add(fieldlist(iIndex))
                        ' Here the finish note box is filled along with the start boxes under 11,
                        ' and 12 fills only the three finish text lines.
                        Case 11
                            FormWizardAddText.CBStartSymbolTextLine1.Items.Add(fieldlist(iIndex))
                            FormWizardAddText.CBStartSymbolTextLine2.Items.Add(fieldlist(iIndex))
                            FormWizardAddText.CBStartSymbolTextLine3.Items.Add(fieldlist(iIndex))
                            FormWizardAddText.CBStartSymbolNote.Items.Add(fieldlist(iIndex))
                            FormWizardAddText.CBSymbolNoteFinish.Items.Add(fieldlist(iIndex))
                        Case 12
                            FormWizardAddText.CBFinishSymbolTextLine1.Items.Add(fieldlist(iIndex))
                            FormWizardAddText.CBFinishSymbolTextLine2.Items.Add(fieldlist(iIndex))
                            FormWizardAddText.CBFinishSymbolTextLine3.Items.Add(fieldlist(iIndex))
                        Case 15
                            FormCustomConstructsChooseSymbol.CBcustomSymbolText1.Items.Add(fieldlist(iIndex))
                            FormCustomConstructsChooseSymbol.CBcustomSymbolText2.Items.Add(fieldlist(iIndex))
                            FormCustomConstructsChooseSymbol.CBcustomSymbolText3.Items.Add(fieldlist(iIndex))
                            FormCustomConstructsChooseSymbol.CBcustomsymbolnote.Items.Add(fieldlist(iIndex))

                        Case 16
                            FormOptionalSymbology.CBganttoptionalSymbolText1.Items.Add(fieldlist(iIndex))
                        Case 17
                            FormOptionalSymbology.CBganttoptionalSymbolText2.Items.Add(fieldlist(iIndex))
                        Case 18
                            FormOptionalSymbology.CBganttoptionalSymbolText3.Items.Add(fieldlist(iIndex))
                        Case 19
                            FormOptionalSymbology.CBganttoptionalSymbolText4.Items.Add(fieldlist(iIndex))

                        Case 20
                            FormOptionalSymbology.CBganttoptionalSymbolText5.Items.Add(fieldlist(iIndex))

                        Case 21
                            FormOptionalSymbology.CBganttoptionalSymbolText6.Items.Add(fieldlist(iIndex))
                        Case 22
                            FormWizardCustomTemplate.CBStartSymbolTextLine1.Items.Add(fieldlist(iIndex))
                            FormWizardCustomTemplate.CBStartSymbolTextLine2.Items.Add(fieldlist(iIndex))
                            FormWizardCustomTemplate.CBStartSymbolTextLine3.Items.Add(fieldlist(iIndex))
                            FormWizardCustomTemplate.CBStartSymbolNote.Items.Add(fieldlist(iIndex))
                            FormWizardCustomTemplate.CBfinishsymbolnote.Items.Add(fieldlist(iIndex))
                        Case 23
                            FormWizardCustomTemplate.CBFinishSymbolTextLine1.Items.Add(fieldlist(iIndex))
                            FormWizardCustomTemplate.CBFinishSymbolTextLine2.Items.Add(fieldlist(iIndex))
                            FormWizardCustomTemplate.CBFinishSymbolTextLine3.Items.Add(fieldlist(iIndex))
                        Case 24
                            FormOptionalSymbology.CBganttoptionalSymbolText7.Items.Add(fieldlist(iIndex))
                        Case 25
                            FormOptionalSymbology.CBganttoptionalSymbolText8.Items.Add(fieldlist(iIndex))
                    End Select
                End If
            Next iIndex
			

		Catch excError As Exception
			Logerrormessage("E1", "setfields")
		End Try

	End Sub
''' <summary>
''' Any error inside Setfields is already caught there, so this handler only sees errors from the
''' call itself.
''' </summary>
Public Sub Setfieldsxml(ByRef whichcombobox As Integer)
		Try
			Setfields(whichcombobox)
		
		Catch excError As Exception
			Logerrormessage("E1", "setfieldsxml")
		End Try
	End Sub


''' <summary>
''' Fills every date field box on the stoplight, custom symbol and optional symbology forms from
''' datefieldlist entries 0 to 91. Boxes are not cleared, so each call appends another full copy of
''' the list.
''' </summary>
Public Sub SetDateFields()
        Try

            FNname = "SetDateFields"

            For i = 0 To 91

                ' Entries of one character or less are skipped, but the scan continues to index
                ' 91.
                If Len(datefieldlist(i)) > 1 Then

                    FormWizardStoplights.CBstoplightA.Items.Add(datefieldlist(i))
                    FormWizardStoplights.CBstoplightB.Items.Add(datefieldlist(i))

                    FormCustomConstructsChooseSymbol.CBDateField.Items.Add(datefieldlist(i))

                End If
            Next

            ' The second pass repeats the same filter for the nine optional symbology boxes.
            For i = 0 To 91

                If Len(datefieldlist(i)) > 1 Then

                    FormOptionalSymbology.CBGanttOptionalSymbolsField1.Items.Add(datefieldlist(i))
                    FormOptionalSymbology.CBGanttOptionalSymbolsField2.Items.Add(datefieldlist(i))
                    FormOptionalSymbology.CBGanttOptionalSymbolsField3.Items.Add(datefieldlist(i))
                    FormOptionalSymbology.CBGanttOptionalSymbolsField4.Items.Add(datefieldlist(i))
                    FormOptionalSymbology.CBGanttOptionalSymbolsField5.Items.Add(datefieldlist(i))
                    FormOptionalSymbology.CBGanttOptionalSymbolsField6.Items.Add(datefieldlist(i))
                    FormOptionalSymbology.CBGanttOptionalSymbolsField7.Items.Add(datefieldlist(i))
                    FormOptionalSymbology.CBGanttOptionalSymbolsField8.Items.Add(datefieldlist(i))
                    FormOptionalSymbology.CBGanttDateStatusField.Items.Add(datefieldlist(i))

                End If
            Next

        Catch excError As Exception
            Logerrormessage("E1", "SetDateFields")
        End Try
    End Sub
    ''' <summary>
    ''' Ends the run after an import in an unsupported XML format, with the same steps as
    ''' Cleanupwithmessage but always showing the refusal text.
    ''' </summary>
    Public Sub SorryXMLFormat()

        Dim strmessage As String
        strmessage = "This import format is not supported with the XML import method."

        ' The status form is hidden before any objmilestones call, so it is gone even if one of
        ' those calls fails.
        formstatusformx.Hide()

        Dim localobjMilestones As Object

        Try
            localobjMilestones = objmilestones

            ' The registry value is read as text with "0" as the default, and 0 is used again if
            ' it does not parse, then passed back to objmilestones.
            iAntiAliasSetting = SmartStringToInt(GetRegistrySetting("iAntiAliasSetting", "0"), 0)
            localobjMilestones.setmiscproperty("UseAntiAliasing", iAntiAliasSetting)

            localobjMilestones.destroymodelessmessage()
            localobjMilestones.maximizewindow()

            localobjMilestones.displaymessagebox(strmessage)
            localobjMilestones = Nothing
            ' CleanupAndEnd runs on both the normal and the error path, so the run ends either
            ' way.
            CleanupAndEnd()
        Catch excError As Exception
            Logerrormessage("E1", "Cleanupwithmessage")
            CleanupAndEnd()

        End Try
    End Sub

    ''' <summary>
    ''' Ends a successful import: restores antialiasing, removes the modeless message, maximizes the
    ''' objmilestones window and ends the run.
    ''' </summary>
    Public Sub Cleanupwithmessage()

        Dim strmessage As String
        strmessage = "Import Complete"

        formstatusformx.Hide()
        Dim localObjMilestones As Object
        Try
            localObjMilestones = objmilestones

            iAntiAliasSetting = SmartStringToInt(GetRegistrySetting("iAntiAliasSetting", "0"), 0)
            localObjMilestones.setmiscproperty("UseAntiAliasing", iAntiAliasSetting)

            localObjMilestones.destroymodelessmessage()
            localObjMilestones.maximizewindow()

            ' When the XML report has already been shown, the "Import Complete" box is skipped.
            If Not mXmlReportShown Then
                localObjMilestones.displaymessagebox(strmessage)
            End If

            localObjMilestones = Nothing
            CleanupAndEnd()
        Catch excError As Exception
            Logerrormessage("E1", "Cleanupwithmessage")
            CleanupAndEnd()

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the chart may be made. Scatter charts, the coded template with slips and
    ''' built-in charts that show none of the eight text or note controls pass without checking
    ''' anything. Otherwise any chosen text or note passes, and only when all eight are blank or
    ''' "none" is the user asked, with No as the default button.
    ''' </summary>
    Public Function ConfirmSymbolTextOrNotes(ByVal owner As Form) As Boolean
        Dim templatelower As String
        Dim wmlower As String

        Try
            templatelower = LCase(Trim(ptemplatename))
            If templatelower = "scatterchart" Then Return True

            ' whichmain is lowercased but not trimmed, so only an exact "coded" or "builtin" takes
            ' these shortcuts; any other value goes straight to the field check.
            wmlower = LCase(whichmain)
            Select Case wmlower
                Case "coded"
                    If templatelower = "codedsymbolswithslips" Then Return True
                Case "builtin"
                    If Not bShowStartTextControl1 AndAlso Not bShowStartTextControl2 AndAlso Not bShowStartTextControl3 _
                            AndAlso Not bShowFinishTextControl1 AndAlso Not bShowFinishTextControl2 AndAlso Not bShowFinishTextControl3 _
                            AndAlso Not bShowStartNoteControl AndAlso Not bShowFinishNoteControl Then Return True
            End Select

            ' Each of the eight slots uses the value held in memory, or the stored registry value
            ' when that is blank. Example: StartSymbolTextLine1 is "" and the registry holds
            ' "Name" for that key, so the slot becomes "Name" and the check below returns True.
            Dim allsettings() As String = { PickOrStored(StartSymbolTextLine1, "StartSymbolTextLine1"),
                                            PickOrStored(StartSymbolTextLine2, "StartSymbolTextLine2"),
                                            PickOrStored(StartSymbolTextLine3, "StartSymbolTextLine3"),
                                            PickOrStored(FinishSymbolTextLine1, "FinishSymbolTextLine1"),
                                            PickOrStored(FinishSymbolTextLine2, "FinishSymbolTextLine2"),
                                            PickOrStored(FinishSymbolTextLine3, "FinishSymbolTextLine3"),
                                            PickOrStored(StartSymbolNoteField, "StartSymbolNote"),
                                            PickOrStored(FinishSymbolNoteField, "FinishSymbolNote") }
            For Each fieldname In allsettings
                Dim fieldnamelower = LCase(Trim(fieldname))
                ' The comparison is on the trimmed lowercase form, so " None " also counts as no
                ' choice.
                If Len(fieldnamelower) > 0 AndAlso fieldnamelower <> "none" Then Return True
            Next
            Return (MessageBox.Show(owner, "No symbol text or notes are chosen, so the symbols will have no labels." _
                & ControlChars.NewLine & ControlChars.NewLine _
                & "Make the chart anyway?" & ControlChars.NewLine _
                & "No goes back so you can choose text or notes on the Add text page.",
                "Message from Project to Milestones Wizard",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Question,
                MessageBoxDefaultButton.Button2) = DialogResult.Yes)
        Catch
            Logerrormessage("E1", "ConfirmSymbolTextOrNotes")
            ' On an error the check lets the chart go ahead rather than block it.
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Whitespace-only memory values count as blank, but a value that is not blank is returned as
    ''' it stands, untrimmed; the caller trims. With no stored value the result is "none".
    ''' </summary>
    Private Function PickOrStored(ByVal mem As String, ByVal regkey As String) As String
        If Len(Trim(mem)) > 0 Then
            Return mem
        Else
            Return GetRegistrySetting(regkey, "none")
        End If
    End Function


    ''' <summary>
    ''' The alignment offer is shown only when the text check passes. ConfirmValueSetAlignment
    ''' returns True on every path, so a False result comes only from the user answering No to the
    ''' text prompt.
    ''' </summary>
    Public Function ConfirmMakeChart(ByVal owner As Form) As Boolean
        If Not ConfirmSymbolTextOrNotes(owner) Then Return False
        Return ConfirmValueSetAlignment(owner)
    End Function

    Public Function ConfirmValueSetAlignment(ByVal owner As Form) As Boolean
        ' Offer a coarser value set alignment when the schedule's span would give
        ' many values for each value set.
        Dim sSuggested, sCurrent As String
        Dim dStart, dFinish As Date
        Dim lFine, lSuggested As Long
        Dim sYears As String
        Try
            ' Only charts that fill time-phased value sets can be slowed by a fine alignment, so
            ' all others skip the offer.
            If Not FillsTimePhasedValueSets(ptemplatename, whichmain) Then Return True
            dStart = ProjectStartDate
            dFinish = ProjectFinishDate
            ' A start date at or below Date.MinValue, which is the value of an unset Date, a start
            ' at Date.MaxValue, or a finish before the start gives no usable span, so the offer is
            ' skipped.
            If dStart <= Date.MinValue OrElse
               dFinish <= Date.MinValue OrElse
               dStart >= Date.MaxValue OrElse
               dFinish < dStart Then Return True

            sCurrent = GetValuesetalignmentSetting()
            sSuggested = SuggestedCoarserAlignment(sCurrent, dStart, dFinish)
            ' An empty suggestion means there is nothing coarser to offer, so the user is not
            ' asked.
            If Len(sSuggested) = 0 Then Return True

            ' Both counts use the raw setting text, before sCurrent is reformatted for display
            ' below.
            lFine = TimePhasedBucketCount(sCurrent, dStart, dFinish)
            lSuggested = TimePhasedBucketCount(sSuggested, dStart, dFinish)
            ' Days are divided by 365.25 and shown to one decimal at most. Example: 1826 days give
            ' 4.999, which "0.#" shows as "5".
            sYears = Format(DateDiff(DateInterval.Day, dStart, dFinish) / 365.25, "0.#")

            ' Proper casing only changes the text shown in the message; the value passed to the
            ' counts above is unchanged.
            sCurrent = StrConv(sCurrent, VbStrConv.ProperCase)
            If MessageBox.Show(owner,
                "This schedule runs from " & Format(dStart, "d") & " to " & Format(dFinish, "d") &
                ", about " & sYears & " years." & ControlChars.NewLine &
                ControlChars.NewLine &
                sCurrent & " graph values give about " & lFine.ToString("N0") &
                " values for each value set, and filling them one at a time can take" &
                " several minutes." & ControlChars.NewLine &
                ControlChars.NewLine &
                "Use " & sSuggested & " instead, about " & lSuggested.ToString("N0") &
                " values per set?" & ControlChars.NewLine &
                "Yes switches to " & sSuggested & ". No keeps " & sCurrent & ".",
                "Message from Project to Milestones Wizard",
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) =
                DialogResult.Yes Then
                ' A Yes answer updates both the saved setting and the in-memory valuesetalignment;
                ' No leaves both as they were. Yes is the default button.
                SaveValuesetalignmentSetting(sSuggested)
                valuesetalignment = sSuggested
            End If
            Return True
        Catch
            Logerrormessage("E1", "ConfirmValueSetAlignment")
            ' Errors keep the current alignment and let the chart proceed.
            Return True
        End Try
    End Function
End Module

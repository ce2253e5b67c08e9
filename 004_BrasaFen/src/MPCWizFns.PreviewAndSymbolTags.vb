' Helpers for the chart wizard. They fill in blank symbol-text boxes, work out which template the
' preview uses and then redraw it, set the SPI column for the evspi templates, and build the
' comma-separated tags attached to task symbols. They also count the tasks that qualify for a
' chart, compact the left and right column lists, and map symbology names to indexes and back.
' Most of them share module-level state from the imported modules, such as ptemplatename,
' majortypestring, templatefilename, currenttask and the column arrays. That state has to be set
' before the code that reads it runs.
Imports BrasaFen.CommonFunctions
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCMilesfns
Imports BrasaFen.MPCAltezo
Imports BrasaFen.MPCWizMain
Imports MSProject = Microsoft.Office.Interop.MSProject

Public Module MPCWizFns
    ''' <summary>
    ''' Sets the upper bound of the array in Symbologystring: a Dim with NoteConnectorCount - 1
    ''' gives slots 0 to 15, and only 1 to 11 are filled.
    ''' </summary>
    Public Const NoteConnectorCount As Integer = 16

    Sub Checkcharttextfields()
        Try
            BrasaFen.MPCWizMain.FNname = "checkcharttextfields"
            If bChartTextInitialized Then
                ' A box holding fewer than 3 characters counts as empty. The stored value is used
                ' only when it is longer than 3 characters, so a stored value of exactly 3
                ' characters also gives "none".
                If Len(FormWizardAddText.CBStartSymbolTextLine1.Text) < 3 Then
                    If Len(StartSymbolTextLine1) > 3 Then
                        FormWizardAddText.CBStartSymbolTextLine1.Text = GetFullUpperCaseText(StartSymbolTextLine1, StartSymbolTextLine1)
                    Else
                        FormWizardAddText.CBStartSymbolTextLine1.Text = "none"
                    End If
                End If
                If Len(FormWizardAddText.CBFinishSymbolTextLine1.Text) < 3 Then
                    If Len(FinishSymbolTextLine1) > 3 Then
                        FormWizardAddText.CBFinishSymbolTextLine1.Text = GetFullUpperCaseText(FinishSymbolTextLine1, FinishSymbolTextLine1)
                    Else
                        FormWizardAddText.CBFinishSymbolTextLine1.Text = "none"
                    End If

                End If
            End If
        Catch ex As Exception
            Logerrormessage("E1", "checkcharttextfields")
        End Try
    End Sub

    Sub ShowPreview3()
        Dim tempstring As String
        Dim temptemplatename As String = ""
        Dim Templatefilename2 As String = ""

        BrasaFen.MPCWizMain.FNname = "ShowPreview3"
        Milestoneslog("in ShowPreview3, called from function " + CallerName())

        ' With the built-in main form and chart types not yet loaded, nothing is resolved or
        ' redrawn. Only the major-type box is normalised at UpdateMajorType.
        If (BrasaFen.MPCWizMain.WhichMain = "builtin") And (bChartTypesInitialized = False) Then
            GoTo UpdateMajorType
        End If
        Try
            objmilestonestemp.setdatagraphproperty(3, "height", 0.0)
        Catch ex As Exception
            Logerrormessage("E1", "ShowPreview3")
        End Try

        ' A single space gives length 1, so the custom check further down (length < 9) holds
        ' unless a custom template name was picked.
        Templatefilename2 = " "
        If LCase(majortypestring) = "custom" Then
            Try
                If customtemplatex Is Nothing Then
                    GoTo UpdateMajorType
                End If
                ' An array whose upper bound is 0 holds one element at most, so it is treated as
                ' having no custom templates to choose from.
                If UBound(customtemplatex) = 0 Then
                    GoTo UpdateMajorType
                End If
                ' SelectedIndex is -1 when nothing is selected. It is clamped to 0 so the first
                ' custom template is used instead of indexing out of range.
                Dim i = FormWizardChartTypes.CBMinorType.SelectedIndex
                If i <= 0 Then
                    i = 0
                End If
                ' The chosen file is taken and saved to the registry only when
                ' customtemplatestring is at least 6 characters long. Otherwise Templatefilename2
                ' stays " ".
                If Len(customtemplatestring) >= 6 Then
                    Templatefilename2 = customtemplatex(i)
                    Saveregistrysetting("customtemplatename", Templatefilename2)
                End If
            Catch ex As Exception
                Logerrormessage("E2", "ShowPreview3")
            End Try
        Else
            If bIsFileXML = False Then
                Try
                    If BrasaFen.MPCWizMain.WhichMain = "coded" Then
                        temptemplatename = "coded"
                        ptemplatename = Trim(LCase(FormWizardSwimLane.CBcodedtype.Text))
                    Else
                        Dim objForm As System.Windows.Forms.Form
                        Dim objComboMajor As System.Windows.Forms.ComboBox
                        Dim objComboMinor As System.Windows.Forms.ComboBox
                        ' Reads the combos from the open instance of FormWizardChartTypes rather
                        ' than the default form. A missing combo leaves the earlier values of
                        ' majortypestring and ptemplatename in place.
                        objForm = OpenInstanceOfForm("FormWizardChartTypes")
                        objComboMajor = ComboOnForm(objForm, "CBMajorType")
                        objComboMinor = ComboOnForm(objForm, "CBMinorType")

                        If Not objComboMajor Is Nothing Then
                            If Len(Trim(objComboMajor.Text)) > 0 Then
                                tempstring = Trim(LCase(objComboMajor.Text))
                                temptemplatename = FixedUpText(tempstring)
                                majortypestring = LCase(temptemplatename)
                            End If
                        End If
                        If Not objComboMinor Is Nothing Then
                            If (Len(Trim(objComboMinor.Text)) > 0) Then
                                ptemplatename = Trim(LCase(objComboMinor.Text))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Logerrormessage("E3", "ShowPreview3")
                End Try
            End If
            Try
                ptemplatename = FixedUpText(ptemplatename)
                ' A major-type name shorter than 5 characters, including the empty string left
                ' after an XML file or a failed combo read, falls back to majortypestring.
                If Len(temptemplatename) < 5 Then
                    temptemplatename = majortypestring
                End If

                ' If the major combo has just set majortypestring to "custom" in this branch, no
                ' custom file name has been chosen, because Templatefilename2 is still " ". The
                ' path building is then skipped.
                If (majortypestring = "custom") And (Len(Templatefilename2) < 9) Then
                    GoTo UpdateMajorType
                End If
                Templatefilename2 = ptemplatename + ".mlr"
                templatefilename = ptemplatename + ".mlr"
                standardtemplatesfolder = objmilestonestemp.getstandardtemplatesfolder
                ' The path is built from the minor type. For example, ptemplatename
                ' "evspipercentagebar" gives sysfolder + "msp\evspipercentagebar.mlr".
                templatefilename = sysfolder + "msp\" + templatefilename

            Catch ex As Exception
                Logerrormessage("E4", "ShowPreview3")
            End Try
        End If
        Try
            ' For custom charts, customptemplatename replaces the path built above, and it is the
            ' name recorded in currenttemplatename.
            If LCase(majortypestring) = "custom" Then
                templatefilename = customptemplatename
            End If
            If LCase(majortypestring) = "customtemplate" Then
                ' Takes the fifth comma-separated field (index 4) of the expanded schedule tag. A
                ' tag with fewer fields throws here and is logged as E5.
                CustomTemplateType = Split(objmilestonestemp.GetExpandedScheduleTag(), ",")(4)
            End If
            currenttemplatename = templatefilename
        Catch ex As Exception
            Logerrormessage("E5", "ShowPreview3")
        End Try
        Try
            Dim cnt As Integer
            Dim Index As Integer
            cnt = cnt + 1
            ' Clears the highlight on toolbox symbols 1 to 64 before the preview is redrawn.
            For Index = 1 To 64
                objmilestonestemp.settoolboxsymbolproperty(Index, "Highlight", "0")
            Next

            Try
                If BrasaFen.MPCWizMain.iShowLegend = 1 Then
                    objmilestonestemp.SetLegendHeight(0.75)
                Else
                    objmilestonestemp.SetLegendHeight(0.0)
                End If
            Catch ex As Exception

            End Try
            ' Redraws only after the template and legend height are set. bNeedtoShowPreview is
            ' then cleared so the same preview is not asked for again.
            Refreshpictures()
            MPCFormsFns.bNeedtoShowPreview = False
            Dim minorindex = FormWizardChartTypes.CBMinorType.SelectedIndex + 1
        Catch ex As Exception
            Logerrormessage("E6", "ShowPreview3")
        End Try
' Every path reaches this label, including the early jumps. So the major-type box is always
' normalised, and the placeholder "Main Type" becomes "Milestones".
UpdateMajorType:
        Try
            MPCFormsFns.bNeedtoShowPreview = False
            Dim temp = FormWizardChartTypes.CBMajorType.Text
            FormWizardChartTypes.CBMajorType.Text = GetFullUpperCaseText(temp, "Gantt")
            If FormWizardChartTypes.CBMajorType.Text = "Main Type" Then
                FormWizardChartTypes.CBMajorType.Text = "Milestones"
            End If
        Catch ex As Exception
            Logerrormessage("E7", "ShowPreview3")
        End Try
    End Sub

    ''' <summary>
    ''' Changes column 2 only when the template is one of the two evspi percentage-bar variants. For
    ''' XML files only the heading is set to SPI. Otherwise spibartype chooses between a date column
    ''' and a values column, both tagged with spibarstring.
    ''' </summary>
    Sub Getevspistuff()
        'If we are showing evspi as a percentage then set the spi as percentage
        BrasaFen.MPCWizMain.FNname = "getevspistuff"
        Try

            With objmilestonestemp

                If bIsFileXML Then
                    If (ptemplatename = "evspipercentagebar") Or (ptemplatename = "evspipercentagebar(timephased)") Then
                        .setcolumnproperty(2, "columnheadingline1", "SPI")
                        .setcolumnproperty(2, "columnheadingline2", "")
                    End If
                Else
                    If (ptemplatename = "evspipercentagebar") Or (ptemplatename = "evspipercentagebar(timephased)") Then
                        If spibartype = "date" Then
                            .setcolumnproperty(2, "smartcolumn", "none")
                            .setcolumnproperty(2, "columnheadingline1", "Date")
                            .setcolumnproperty(2, "columnheadingline2", "Field")

                            .setcolumnproperty(2, "columntag", spibarstring)
                        Else

                            .setcolumnproperty(2, "smartcolumn", "values")
                            .setcolumnproperty(2, "columnheadingline1", "Number")
                            .setcolumnproperty(2, "columnheadingline2", "Field")
                            .setcolumnproperty(2, "columntag", spibarstring)

                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Logerrormessage("E1", "getevspistuff")
        End Try

    End Sub


    ''' <summary>
    ''' GetSymbolTagString reads nicknamestringfortag, so this must run first. The value "none"
    ''' becomes an empty nickname field.
    ''' </summary>
    Sub Makenicknamestringfortag()
        nicknamestringfortag = ""
        If nicknameforbuild <> "none" Then
            nicknamestringfortag = nicknameforbuild
        End If
    End Sub

    ''' <summary>
    ''' Returns "" when the field is "none", or when the task value is "NA". Formatting is applied
    ''' only to values longer than 1 character. On an exception the error is logged and the value
    ''' read so far is returned.
    ''' </summary>
    Function GetSymbolNoteorText(SymbolTextfield As String, tsk As MSProject.Task) As String
        Dim temptext As String = ""
        Try
            If SymbolTextfield <> "none" Then
                temptext = GetTaskValue(tsk, SymbolTextfield)
                If Len(temptext) > 1 Then
                    temptext = FormatSymbolText(temptext, SymbolTextfield)
                End If

            Else
                temptext = ""
            End If
            If temptext = "NA" Then
                temptext = ""
            End If
        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "MPCWizFns")
        End Try
        GetSymbolNoteorText = temptext
    End Function

    ''' <summary>
    ''' ColumnLeft and ColumnRight are indexed 1 to 5. "special" entries are first turned into
    ''' "none" so they count as gaps.
    ''' </summary>
    Sub Checkfororspecialblankcolumns()

        Dim cnt As Integer
        Dim pass As Integer
        For cnt = 1 To 5
            If LCase(ColumnLeft(cnt)) = "special" Then
                ColumnLeft(cnt) = "none"
            End If
            If LCase(ColumnRight(cnt)) = "special" Then
                ColumnRight(cnt) = "none"
            End If
        Next
        'Trim out any blank fields between columns
        For pass = 1 To 4
        For cnt = 4 To 1 Step -1
            If (ColumnLeft(cnt) = "none") And (ColumnLeft(cnt + 1) <> "none") And (Len(ColumnLeft(cnt + 1)) > 2) Then
                ColumnLeft(cnt) = ColumnLeft(cnt + 1)
                ColumnLeft(cnt + 1) = "none"

            End If

            If (ColumnRight(cnt) = "none") And (ColumnRight(cnt + 1) <> "none") And (Len(ColumnRight(cnt + 1)) > 2) Then
                ColumnRight(cnt) = ColumnRight(cnt + 1)
                ColumnRight(cnt + 1) = "none"
            End If
        Next
        Next
    End Sub


    ''' <summary>
    ''' Turns an index into its symbology label. Any index outside 1 to 11 gives "Milestone:
    ''' Finish", which matches the default index 1 in Symbologyindex.
    ''' </summary>
    Function Symbologystring(symbologyindex As Integer) As String

        Dim symbologystringarray(NoteConnectorCount - 1) As String
        BrasaFen.MPCWizMain.FNname = "symbologystring"

        symbologystringarray(1) = "Milestone: Finish"
        symbologystringarray(2) = "Milestone: Start"
        symbologystringarray(3) = "Milestone: Start and Finish"
        symbologystringarray(4) = "Milestones: S+F and BS+BF"
        symbologystringarray(5) = "Bar: S+F"
        symbologystringarray(6) = "Bar: BS+BF"
        symbologystringarray(7) = "Bar: F with Slip"
        symbologystringarray(8) = "Bars: S+F and BS+BF"
        symbologystringarray(9) = "Bar: S+F with Status"
        symbologystringarray(10) = "Bar: S+F with Slips"
        symbologystringarray(11) = "Bar: BS+BF with Slips"

        If (symbologyindex > 0) And (symbologyindex < 12) Then
            Symbologystring = symbologystringarray(symbologyindex)
        Else
            Symbologystring = "Milestone: Finish"
        End If
    End Function


    ''' <summary>
    ''' Counts the tasks that will be charted: tasks that are not Nothing, that pass the selection
    ''' filter when SelectionFlag is longer than 3 characters, and that sit no deeper than
    ''' useroutlinelevel. It then sizes the task memory to that count.
    ''' </summary>
    Function Getcountoftasks(
    ByVal tasks As MSProject.Tasks
) As Integer
        Dim tsk As MSProject.Task
        Dim tmp As String
        currenttask = 0
        BrasaFen.MPCWizMain.FNname = "Getcountoftasks"
        Try
            For Each tsk In tasks
                If tsk Is Nothing = False Then
                    ' Called for each task, so a long scan can be interrupted.
                    Checkforescapekey()
                    If (Len(SelectionFlag) > 3) And (TaskSelectFlag(tsk) = False) Then
                    Else

                        If tsk.OutlineLevel > BrasaFen.MPCWizMain.useroutlinelevel Then

                        Else

                            currenttask = currenttask + 1

                            tmp = " Scanning Tasks " & CStr(currenttask)
                            Refreshstatusform(tmp, objmilestones)
                            ' Past 20000 tasks the user is warned. The process ends if it owns
                            ' itself; otherwise the count (20001) is returned straight away,
                            ' without allocating task memory.
                            If currenttask > 20000 Then
                                objmilestones.DisplayMessageBox("Microsoft Project File Exceeds 20000 Tasks")
                                If OwnsTheProcess() = True Then
                                    Environment.Exit(0)
                                End If
                                Return currenttask
                            End If
                        End If
                    End If
                End If
            Next tsk
        Catch ex As Exception
            Logerrormessage("1", "GetCountofTasks")
        End Try

        ' After an exception the count reached so far is still returned and used for allocation.
        Getcountoftasks = currenttask
        If currenttask > 0 Then
            AllocTaskMemory(currenttask, objmilestones)

            ' Puts ".." in column 15 of the last counted row, then refreshes the display.
            objmilestones.putcell(currenttask, 15, "..")
            objmilestones.refresh()
        End If
    End Function

    ''' <summary>
    ''' Inverse of Symbologystring. Spaces are removed and case is ignored, so "Bar: S+F" and
    ''' "bar:s+f" both give 5. Unknown text gives 1.
    ''' </summary>
    Function Symbologyindex(ByVal symbologystring As String) As Integer
        symbologystring = LCase(Replace(symbologystring, " ", ""))
        Symbologyindex = 1
        BrasaFen.MPCWizMain.FNname = "symbologyindex"
        Select Case symbologystring
            Case "milestone:finish"
                Symbologyindex = 1
            Case "milestone:start"
                Symbologyindex = 2
            Case "milestone:startandfinish"
                Symbologyindex = 3
            Case "milestones:s+fandbs+bf"
                Symbologyindex = 4
            Case "bar:s+f"
                Symbologyindex = 5
            Case "bar:bs+bf"
                Symbologyindex = 6
            Case "bar:fwithslip"
                Symbologyindex = 7
            Case "bars:s+fandbs+bf"
                Symbologyindex = 8
            Case "bar:s+fwithstatus"
                Symbologyindex = 9
            Case "bar:s+fwithslips"
                Symbologyindex = 10
            Case "bar:bs+bfwithslips"
                Symbologyindex = 11
        End Select
    End Function

    ''' <summary>
    ''' Builds the tag: uniqueid, datetype, the tag values of the three text fields, the note
    ''' field's tag value and the nickname, joined by commas. Only the first two items are trimmed,
    ''' and a space comes before the commas after the third text field and the note field. On an
    ''' exception the result is an empty string.
    ''' </summary>
    Function GetSymbolTagString(uniqueidstring As String, datetype As String, SymbolTextfield As String, SymbolTextfield2 As String, SymbolTextfield3 As String, symbolnotefield As String) As String
        Dim temptagstring As String = ""
        Try
            temptagstring = Trim(uniqueidstring + "," + datetype + ",") + Gettagvalue(SymbolTextfield) + "," + Gettagvalue(SymbolTextfield2) + "," + Gettagvalue(SymbolTextfield3) + " ," + Gettagvalue(symbolnotefield) + " ," + nicknamestringfortag
            GetSymbolTagString = FixedUpText(temptagstring)
        Catch ex As Exception
            Logerrormessage("E1", "GetSymbolTagString")
            GetSymbolTagString = ""
        End Try
    End Function
End Module

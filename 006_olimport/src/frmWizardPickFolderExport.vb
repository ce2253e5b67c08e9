''' <summary>
''' Lets the user pick an Outlook task folder, the grid column whose text becomes each task's
''' subject, and whether tasks map to rows, symbols or bars, then starts the export. On load it
''' restores saved choices from the registry, scans the first 20 columns of milestonesobject for
''' ones with content, and fills both combo boxes. The usedcolumnindex array links each subject list
''' entry to its real column number. Folder picks are written to the registry as soon as they
''' change, while the subject column and display mode are saved only in Finish_Click, just before
''' the form hides and olexport runs. Closing or cancelling releases objects and ends the
''' application.
''' </summary>
Public Class frmWizardPickFolderExport
    Dim columnheading1, columnheading2, ColumnHeading, firstrowtext As String
    ''' <summary>
    ''' End stops the whole application, so closing this form exits the program instead of returning
    ''' to another window.
    ''' </summary>
    Private Sub frmWizardPickFolderExport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Make sure nothing is still running in the background
        ReleaseAllObjects(False)
        End
    End Sub
    Private Sub frmPickFolderExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim UsedColOLExport, OLColumn As Integer
        usedcolOLExport = getregistrysettinginteger("OutlookExportColumn", "1")
        ' The value is written straight back, so the key exists on later runs even when only the
        ' default was read.
        saveregistrysetting("OutlookExportColumn", UsedColOLExport)
        iTaskDisplay = getregistrysettinginteger("iTaskDisplay", "1")
        ' Display modes are stored as 0 row, 1 symbol, 2 bar; Finish_Click writes the same codes,
        ' and any other value leaves all three buttons unchecked.
        Select Case iTaskDisplay
            Case 0
                rbOneTaskPerRow.Checked = True
            Case 1
                rbOneTaskPerSymbol.Checked = True
            Case 2
                rbOneTaskperbar.Checked = True
        End Select
        milestonesobject.use20columns()
        nColumnsUsed = 0
        OLColumn = 1
        While OLColumn <= 20
            firstrowtext = milestonesobject.getcelltext(1, OLColumn)
            columnheading1 = milestonesobject.getcolumnproperty(OLColumn, "HeadingLine1")
            columnheading2 = milestonesobject.getcolumnproperty(OLColumn, "HeadingLine2")
            ColumnHeading = Trim(columnheading1) + " " + Trim(columnheading2)
            ' A column counts as used when its joined heading or its first-row text is longer than
            ' 2 characters. The join always adds a space, so two blank heading lines give length 1
            ' and the entry shows the first-row text instead.
            If Len(ColumnHeading) > 2 Or Len(firstrowtext) > 2 Then
                nColumnsUsed = nColumnsUsed + 1
                If Len(ColumnHeading) < 2 Then
                    cbColumnForSubject.Items.Add("No Heading (" + firstrowtext + ")")
                Else
                    cbColumnForSubject.Items.Add(ColumnHeading)
                End If
                ' usedcolumnindex is 1-based and parallel to the combo list: if only columns 2 and
                ' 5 have content, entries 1 and 2 hold 2 and 5.
                usedcolumnindex(nColumnsUsed) = OLColumn
            End If
            OLColumn = OLColumn + 1
        End While
        ' With no usable column there is nothing to take a subject from, so the application
        ' releases objects and ends.
        If nColumnsUsed = 0 Then
            milestonesobject.DisplayMessageBox("For exporting to Outlook, at least one column needs to have a column heading.")
            ReleaseAllObjects(False)
            End
        End If
        If usedcolOLExport > 0 Then
            OLColumn = usedcolumnindex(usedcolOLExport)
            If OLColumn > 0 And OLColumn < 20 Then
                columnheading1 = milestonesobject.getcolumnproperty(OLColumn, "HeadingLine1")
            End If
        End If

        Milesxpos = getregistrysettinginteger("Milesxpos", 0)
        Milesypos = getregistrysettinginteger("Milesypos", 0)
        ' The first call places the form at the saved position; the second moves it 20 pixels
        ' right and down from there at its current size.
        Me.SetBounds(Milesxpos, Milesypos, 0, 0, BoundsSpecified.Location)
        Me.SetBounds(Milesxpos + 20, Milesypos + 20, Me.Width, Me.Height)
        AddFolderNamesToComboBoxexport()
        Me.cbFolderListExport.SelectedItem = 1
    End Sub
    Sub AddFolderNamesToComboBoxexport()
        Dim FolderNumber As Integer
        Dim SingleOutlookFolderName As String
        Dim TempOutlookfolderList As String
        ' Limits the folder list built next to task folders.
        CurrentFolderType = Microsoft.Office.Interop.Outlook.OlItemType.olTaskItem
        BuildTheFolderList()

        TempOutlookfolderList = ""
        'list each outlook container folder
        cbFolderListExport.Items.Clear()
        ' BuildTheFolderList fills 1-based arrays, so combo position n-1 shows folder n; each
        ' folder type is appended after a comma.
        For FolderNumber = 1 To masterfoldercount
            SingleOutlookFolderName = OutlookFolderFullName(FolderNumber)
            Me.cbFolderListExport.Items.Add(LTrim(SingleOutlookFolderName))
            If FolderNumber > 0 Then
                TempOutlookfolderList = TempOutlookfolderList & "," & outlookfoldertype(FolderNumber)
            Else
                TempOutlookfolderList = outlookfoldertype(FolderNumber)
            End If
        Next
        ' A saved index past the current folder count throws, and the catch clears the shown
        ' folder and logs the error.
        Try
            SelectedFolderIndex = getregistrysettinginteger("outlookselectedindex", 1)
            cbFolderListExport.Text = OutlookFolderFullName(SelectedFolderIndex)
            Saveregistrysetting("outlookselectedindex", SelectedFolderIndex)
            Saveregistrysetting("outlookfoldername", OutlookFolderFullName(SelectedFolderIndex))
            Saveregistrysetting("outlookfoldertype", outlookfoldertype(SelectedFolderIndex))
        Catch ex As Exception
            cbFolderListExport.Text = ""
            Logerrormessage("1", "AddFolderNamesToComboBoxexport")
        End Try
        Getregistrysetting("outlookfoldertype", "3")
        Saveregistrysetting("outlookfoldertypes", TempOutlookfolderList)
    End Sub
Private Sub Finish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Finish.Click
        Dim usedcolumn As Integer
        Dim selectedindex As Integer
        Try
            ' With no subject picked, SelectedIndex is -1 and the saved column is kept.
            If cbColumnForSubject.SelectedIndex >= 0 Then
                selectedindex = cbColumnForSubject.SelectedIndex + 1
                ' Adding one to the 0-based SelectedIndex reads the 1-based usedcolumnindex, so
                ' the real column is saved: picking the second of columns 2 and 5 saves 5.
                usedcolumn = usedcolumnindex(selectedindex)
                saveregistrysetting("OutlookExportColumn", usedcolumn)
            End If
        Catch ex As Exception
            Logerrormessage("1", "frmWizardPickFolderExport-Finish")
        End Try
        ' If no radio button is checked, the iTaskDisplay value loaded earlier is kept.
        If rbOneTaskperbar.Checked = True Then
            iTaskDisplay = 2
        End If
        If rbOneTaskPerRow.Checked = True Then
            iTaskDisplay = 0
        End If
        If rbOneTaskPerSymbol.Checked = True Then
            iTaskDisplay = 1
        End If
        saveregistrysetting("iTaskDisplay", iTaskDisplay)
        ' The form is hidden, not closed, so FormClosing and its End do not run before olexport.
        Me.Hide()
        olexport()
    End Sub

    Private Sub OLFolderListExport_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbFolderListExport.SelectedIndexChanged
        Dim listindex As Integer

        listindex = cbFolderListExport.SelectedIndex + 1

        ' The folder choice is saved at once, so it persists even if the wizard is later
        ' cancelled.
        Saveregistrysetting("outlookfoldername", OutlookFolderFullName(listindex))
        Saveregistrysetting("outlookfoldertype", outlookfoldertype(listindex))
        Saveregistrysetting("outlookselectedindex", listindex)
        pickedfolder = OutlookFolderList(listindex)
        SelectedFolderDefaultItemType = outlookfoldertype(listindex)
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        ' Cancel also ends the whole application after releasing objects.
        ReleaseAllObjects(False)
        End
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class

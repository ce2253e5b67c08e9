''' <summary>
''' Lets the user choose which item fields fill three symbol text slots and a note slot before a
''' chart is made, keeping separate saved choices for calendar and task folders. On load the form
''' places itself near a saved screen position. It then fills all four drop-downs with "none", the
''' standard calendar or task fields and the custom fields of the saved folder, and restores the
''' last choices. A folder type of 1 selects the calendar setting names, and any other value selects
''' the task names. Finish saves the choices, hides the form and calls MakeAChart, while closing the
''' window ends the whole application.
''' </summary>
Public Class frmChooseSymbolText

    Private Sub MainMenuButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuButton.Click
        Me.Hide()
        frmWizardPickFolder.Show()
    End Sub

    Private Sub Back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Back.Click
        ' The previous step depends on the template: the four named templates return to
        ' frmScheduleType, and every other template returns to frmChooseColumns.
        Select Case CurrentTemplateName
            Case "olpresentationtimeline", "oltodolist", "olstoplightschedule", "olcompletedtasks"
                frmScheduleType.Show()
            Case Else
                frmChooseColumns.Show()
        End Select
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Writes the four chosen field names under setting names that depend on the folder type, so
    ''' calendar and task choices are kept apart. Every call passes the setting
    ''' name first.
    ''' </summary>
    Public Sub SaveSymbolTextFieldsToRegistry()
        Dim foldertype As Integer
        Dim key As String
        Dim value As String

        ' "1" is passed as the second argument, which is the value that selects the calendar
        ' branch below.
        key = "outlookfoldertype"
        value = "1"
        foldertype = Getregistrysettinginteger(key, value)

        If foldertype = 1 Then
            'Outlook calendars
            key = "OLCalendarSymbolTextField1"
            value = SymbolText1.Text
            Saveregistrysetting(key, value)
            SymbolText1.Text = value


            key = "OLCalendarSymbolTextField2"
            value = SymbolText2.Text
            Saveregistrysetting(key, value)
            SymbolText2.Text = value

            key = "OLCalendarSymbolTextField3"
            value = SymbolText3.Text
            Saveregistrysetting(key, value)
            SymbolText3.Text = value

            key = "OLCalendarSymbolNoteField"
            value = SymbolNote.Text
            Saveregistrysetting(key, value)
            SymbolNote.Text = value

        Else

            'Outlook tasks

            key = "OLTaskSymbolTextField1"
            value = SymbolText1.Text
            Saveregistrysetting(key, value)
            SymbolText1.Text = value


            key = "OLTaskSymbolTextField2"
            value = SymbolText2.Text
            Saveregistrysetting(key, value)
            SymbolText2.Text = value

            key = "OLTaskSymbolTextField3"
            value = SymbolText3.Text
            Saveregistrysetting(key, value)
            SymbolText3.Text = value

            key = "OLTaskSymbolNoteField"
            value = SymbolNote.Text
            Saveregistrysetting(key, value)
            SymbolNote.Text = value

        End If

    End Sub
    ''' <summary>
    ''' Reads the same setting names that SaveSymbolTextFieldsToRegistry writes, choosing the
    ''' calendar or task set by folder type; slot 1 falls back to "Subject" and the other three to
    ''' "none". AddSymbolTextFieldsToLists also calls it when building the lists fails.
    ''' </summary>
    Public Sub GetSymbolTextFieldsFromRegistry()
        Dim foldertype As Integer
        Dim key As String
        Dim value As String

        key = "outlookfoldertype"
        value = "1"
        foldertype = Getregistrysettinginteger(key, value)

        If foldertype = 1 Then
            'Outlook calendar

            SymbolText1.Text = Getregistrysetting("OLCalendarSymbolTextField1", "Subject")
            SymbolText2.Text = Getregistrysetting("OLCalendarSymbolTextField2", "none")
            SymbolText3.Text = Getregistrysetting("OLCalendarSymbolTextField3", "none")
            SymbolNote.Text = Getregistrysetting("OLCalendarSymbolNoteField", "none")
        Else

            'Outlook tasks

            SymbolText1.Text = Getregistrysetting("OLTaskSymbolTextField1", "Subject")
            SymbolText2.Text = Getregistrysetting("OLTaskSymbolTextField2", "none")
            SymbolText3.Text = Getregistrysetting("OLTaskSymbolTextField3", "none")
            SymbolNote.Text = Getregistrysetting("OLTaskSymbolNoteField", "none")

        End If
    End Sub
    Private Sub Finish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Finish.Click
        ' The choices are saved before the form hides and MakeAChart runs, so they are stored
        ' whatever the chart step does.
        SaveSymbolTextFieldsToRegistry()
        Me.Hide()
        MakeAChart()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' Nothing is saved here, so any changes made in the four boxes are dropped.
        Me.Hide()
    End Sub
    Public Sub AddSymbolTextFieldsToLists()
        ' update symbol text menus with list of available fields for this templaet
        Dim i As Integer
        Dim jitem As String
        Dim foldertype As Integer
        Dim folderindex As Integer
        Dim key As String
        Dim value As String

        Try

            key = "outlookfoldertype"
            value = "1"
            foldertype = Getregistrysettinginteger(key, value)

            ' The lists are cleared first, so calling this method again does not add the same
            ' fields twice.
            SymbolText1.Items.Clear()
            SymbolText2.Items.Clear()
            SymbolText3.Items.Clear()
            SymbolNote.Items.Clear()

            ' "none" goes first in every list so a slot can be left empty, matching the "none"
            ' fallbacks used when settings are read.
            SymbolText1.Items.Add("none")
            SymbolText2.Items.Add("none")
            SymbolText3.Items.Add("none")
            SymbolNote.Items.Add("none")

            If foldertype = 1 Then
                'Calendar fields
                For i = 0 To ncalendarfields
                    jitem = calendarfields(i)
                    SymbolText1.Items.Add(jitem)
                    SymbolText2.Items.Add(jitem)
                    SymbolText3.Items.Add(jitem)
                    SymbolNote.Items.Add(jitem)
                Next i
            Else
                'Task fields
                For i = 0 To ntaskfields
                    jitem = taskfields(i)
                    SymbolText1.Items.Add(jitem)
                    SymbolText2.Items.Add(jitem)
                    SymbolText3.Items.Add(jitem)
                    SymbolNote.Items.Add(jitem)
                Next i
            End If

            key = "outlookselectedindex"
            value = "1"
            ' The saved index picks the folder from OutlookFolderList. That folder is passed to
            ' GetCustomFields, and the loop then reads customfieldnames from index 1, so
            ' ncustomfieldnames = 3 adds entries 1, 2 and 3 and never index 0.
            folderindex = Getregistrysettinginteger(key, value)
            pickedfolder = OutlookFolderList(folderindex)
            GetCustomFields(pickedfolder)
            For i = 1 To ncustomfieldnames
                jitem = customfieldnames(i)
                SymbolText1.Items.Add(jitem)
                SymbolText2.Items.Add(jitem)
                SymbolText3.Items.Add(jitem)
                SymbolNote.Items.Add(jitem)
            Next i


            ' The saved choices are set only after the lists have been cleared and refilled.
            If foldertype = 1 Then
                'Refresh last used symbol text1 for calendar
                SymbolText1.Text = Getregistrysetting("OLCalendarSymbolTextField1", "Subject")
                SymbolText2.Text = Getregistrysetting("OLCalendarSymbolTextField2", "none")
                SymbolText3.Text = Getregistrysetting("OLCalendarSymbolTextField3", "none")
                SymbolNote.Text = Getregistrysetting("OLCalendarSymbolNoteField", "none")

            Else

                'Task folder
                'Refresh last used symbol text 1
                SymbolText1.Text = Getregistrysetting("OLTaskSymbolTextField1", "Subject")
                SymbolText2.Text = Getregistrysetting("OLTaskSymbolTextField2", "none")
                SymbolText3.Text = Getregistrysetting("OLTaskSymbolTextField3", "none")
                SymbolNote.Text = Getregistrysetting("OLTaskSymbolNoteField", "none")
            End If
        Catch ex As Exception
            ' On any failure the message is logged under code "1" with the method name, and the
            ' saved choices are still written into the boxes even if the lists are only partly
            ' filled.
            Logerrormessage("1", "AddSymbolTextFieldsToLists: " & ex.Message)
            GetSymbolTextFieldsFromRegistry()
        End Try
    End Sub
    Private Sub frmChooseSymbolText_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' End stops the whole program after objects are released, so closing this window quits the
        ' wizard instead of going back to an earlier form.
        ReleaseAllObjects(False)
        End
    End Sub

    Private Sub frmChooseSymbolText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The saved position falls back to "0". The first SetBounds changes only the location, and
        ' the second moves the form 20 pixels right and down at its current size, so a saved
        ' 100,50 puts the form at 120,70.
        Milesxpos = Getregistrysettinginteger("Milesxpos", "0")
        Milesypos = Getregistrysettinginteger("Milesypos", "0")
        SetBounds(Milesxpos, Milesypos, 0, 0, BoundsSpecified.Location)
        SetBounds(Milesxpos + 20, Milesypos + 20, Width, Height)

        picture2.Image = iScheduleImage
        ' The field lists are built when the form loads, so each load picks up the current folder
        ' type and folder.
        AddSymbolTextFieldsToLists()

    End Sub
End Class

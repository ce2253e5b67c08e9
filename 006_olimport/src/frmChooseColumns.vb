''' <summary>
''' A wizard step lets the user pick up to ten fields, in order, for an Outlook calendar or task
''' import, one combo box per position, and stores those picks in the registry. The folder-type
''' setting outlookfoldertype is read again in each handler: the value 1 selects the calendar field
''' list and the olCalendarColumnN keys, and any other value selects the task list and the
''' olTaskColumnN keys. On load, the combo lists are filled from the shared field arrays and the
''' earlier choices are restored. Next and Finish both save the choices before moving on. Cancel and
''' closing the form release shared objects and end the program.
''' </summary>
Public Class frmChooseColumns

    ''' <summary>
    ''' Returns to the schedule-type step without saving, so any changes made on this page are lost.
    ''' </summary>
    Private Sub MainMenuButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainMenuButton.Click
        frmScheduleType.Show()
        Me.Hide()
    End Sub

    Public Function getcalendarfield(ByRef fieldname As String) As String
        Return ("")

    End Function

    Public Function getcustomfield(ByRef fieldname As String) As String
        Return ("")
    End Function

    ''' <summary>
    ''' Returns True only when the lowercased input equals an entry of the calendar list (folder
    ''' type 1) or the task list (any other type). Stored names must therefore be lowercase to
    ''' match. The search covers indexes 1 through the count.
    ''' </summary>
    Function isMemberOfList(ByVal infield As String, ByVal foldertype As Integer)
        isMemberOfList = False
        Dim index As Integer
        If foldertype = 1 Then
            For index = 1 To ncalendarfields
                If LCase(infield) = calendarfields(index) Then
                    isMemberOfList = True
                    Exit For
                End If
            Next index
        Else
            For index = 1 To ntaskfields
                If LCase(infield) = taskfields(index) Then
                    isMemberOfList = True
                    Exit For
                End If
            Next index
        End If

    End Function

    ''' <summary>
    ''' Setupcalendarfields and Setuptaskfields run first so the arrays and counts are filled before
    ''' they are read.
    ''' </summary>
    Public Sub addcolumnnamestolist()
        Dim inname As String

        Setupcalendarfields()
        Setuptaskfields()
        Dim foldertype As Integer
        ' If reading the folder type throws, foldertype keeps its initial value 0, so the second
        ' Try block falls into the task branch.
        Try
            foldertype = Getregistrysettinginteger("outlookfoldertype", "1")
            ' The lists are cleared first so that loading the form again does not add the names
            ' twice. Every list then starts with "none" as a blank choice.
            Column1.Items.Clear()
            Column2.Items.Clear()
            Column3.Items.Clear()
            Column4.Items.Clear()
            Column5.Items.Clear()
            Column6.Items.Clear()
            Column7.Items.Clear()
            Column8.Items.Clear()
            Column9.Items.Clear()
            Column10.Items.Clear()
            Column1.Items.Add("none")
            Column2.Items.Add("none")
            Column3.Items.Add("none")
            Column4.Items.Add("none")
            Column5.Items.Add("none")
            Column6.Items.Add("none")
            Column7.Items.Add("none")
            Column8.Items.Add("none")
            Column9.Items.Add("none")
            Column10.Items.Add("none")
            If foldertype = 1 Then
                ' The loop runs from index 0 through ncalendarfields inclusive, so with
                ' ncalendarfields = 5 each combo holds "none" plus six names, seven items in all.
                For ncalendarfield = 0 To ncalendarfields
                    inname = calendarfields(ncalendarfield)
                    Column1.Items.Add(inname)
                    Column2.Items.Add(inname)
                    Column3.Items.Add(inname)
                    Column4.Items.Add(inname)
                    Column5.Items.Add(inname)
                    Column6.Items.Add(inname)
                    Column7.Items.Add(inname)
                    Column8.Items.Add(inname)
                    Column9.Items.Add(inname)
                    Column10.Items.Add(inname)

                Next


            Else
                For ntaskfield = 0 To ntaskfields
                    inname = taskfields(ntaskfield)
                    Column1.Items.Add(inname)
                    Column2.Items.Add(inname)
                    Column3.Items.Add(inname)
                    Column4.Items.Add(inname)
                    Column5.Items.Add(inname)
                    Column6.Items.Add(inname)
                    Column7.Items.Add(inname)
                    Column8.Items.Add(inname)
                    Column9.Items.Add(inname)
                    Column10.Items.Add(inname)

                Next


            End If
        Catch Ex As Exception
            ' The codes "1" and "2" show which block failed. Because the blocks are separate, a
            ' failure while filling the lists still lets the saved selections be restored.
            Logerrormessage("1", "addcolumnnamestolist: " & Ex.Message)
        End Try
        Try
            ' Column 1 is always "Subject". Positions 2 to 10 are read back from the keys that
            ' SaveColumnFieldsToRegistry writes, and "none" is passed for positions that have
            ' never been saved.
            If foldertype = 1 Then
                Column1.Text = "Subject"
                Column2.Text = Getregistrysetting("olCalendarColumn2", "none")
                Column3.Text = Getregistrysetting("olCalendarColumn3", "none")
                Column4.Text = Getregistrysetting("olCalendarColumn4", "none")
                Column5.Text = Getregistrysetting("olCalendarColumn5", "none")
                Column6.Text = Getregistrysetting("olCalendarColumn6", "none")
                Column7.Text = Getregistrysetting("olCalendarColumn7", "none")
                Column8.Text = Getregistrysetting("olCalendarColumn8", "none")
                Column9.Text = Getregistrysetting("olCalendarColumn9", "none")
                Column10.Text = Getregistrysetting("olCalendarColumn10", "none")

            Else
                Column1.Text = "Subject"
                Column2.Text = Getregistrysetting("olTaskColumn2", "none")
                Column3.Text = Getregistrysetting("olTaskColumn3", "none")
                Column4.Text = Getregistrysetting("olTaskColumn4", "none")
                Column5.Text = Getregistrysetting("olTaskColumn5", "none")
                Column6.Text = Getregistrysetting("olTaskColumn6", "none")
                Column7.Text = Getregistrysetting("olTaskColumn7", "none")
                Column8.Text = Getregistrysetting("olTaskColumn8", "none")
                Column9.Text = Getregistrysetting("olTaskColumn9", "none")
                Column10.Text = Getregistrysetting("olTaskColumn10", "none")

            End If
        Catch Ex As Exception
            Logerrormessage("2", "addcolumnnamestolist: " & Ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The choices are saved before the next step is shown. The wizard position is also read into
    ''' the shared WizardTop and WizardLeft, which are then available when frmChooseSymbolText
    ''' appears.
    ''' </summary>
    Private Sub NextButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Dim foldertype As Integer
        foldertype = Getregistrysettinginteger("outlookfoldertype", "1")
        SaveColumnFieldsToRegistry(foldertype)
        WizardTop = Getregistrysettinginteger("wizardtop", "0")
        WizardLeft = Getregistrysettinginteger("WizardLeft", "0")
        frmChooseSymbolText.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' foldertype decides the key prefix, olCalendar or olTask, and must match the one used when
    ''' loading.
    ''' </summary>
    Public Sub SaveColumnFieldsToRegistry(ByVal foldertype As Integer)
        Dim item
        ' The calendar branch stores whatever Column1 shows under olCalendarColumn1. The task
        ' branch writes the literal "Subject" for olTaskColumn1 and does not read Column1. Both
        ' branches store positions 2 to 10 from the combo text.
        If foldertype = 1 Then
            item = Column1.Text
            Saveregistrysetting("olCalendarColumn1", item)

            Column1.Text = item
            item = Column2.Text
            Saveregistrysetting("olCalendarColumn2", item)
            Column2.Text = item

            item = Column3.Text
            Saveregistrysetting("olCalendarColumn3", item)
            Column3.Text = item

            item = Column4.Text
            Saveregistrysetting("olCalendarColumn4", item)
            Column4.Text = item

            item = Column5.Text
            Saveregistrysetting("olCalendarColumn5", item)
            Column5.Text = item

            item = Column6.Text
            Saveregistrysetting("olCalendarColumn6", item)
            Column6.Text = item

            item = Column7.Text
            Saveregistrysetting("olCalendarColumn7", item)
            Column7.Text = item

            item = Column8.Text
            Saveregistrysetting("olCalendarColumn8", item)
            Column8.Text = item

            item = Column9.Text
            Saveregistrysetting("olCalendarColumn9", item)
            Column9.Text = item

            item = Column10.Text
            Saveregistrysetting("olCalendarColumn10", item)
            Column10.Text = item
        Else
            Saveregistrysetting("olTaskColumn1", "Subject")
            item = Column2.Text
            Saveregistrysetting("olTaskColumn2", item)
            Column2.Text = item

            item = Column3.Text
            Saveregistrysetting("olTaskColumn3", item)
            Column3.Text = item

            item = Column4.Text
            Saveregistrysetting("olTaskColumn4", item)
            Column4.Text = item

            item = Column5.Text
            Saveregistrysetting("olTaskColumn5", item)
            Column5.Text = item

            item = Column6.Text
            Saveregistrysetting("olTaskColumn6", item)
            Column6.Text = item

            item = Column7.Text
            Saveregistrysetting("olTaskColumn7", item)
            Column7.Text = item

            item = Column8.Text
            Saveregistrysetting("olTaskColumn8", item)
            Column8.Text = item

            item = Column9.Text
            Saveregistrysetting("olTaskColumn9", item)
            Column9.Text = item

            item = Column10.Text
            Saveregistrysetting("olTaskColumn10", item)
            Column10.Text = item

        End If


    End Sub

    ''' <summary>
    ''' The selections are written before the form hides and MakeAChart runs, so the chart step
    ''' comes after the registry holds the current choices.
    ''' </summary>
    Private Sub Finish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Finish.Click
        Dim foldertype As Integer
        foldertype = Getregistrysettinginteger("outlookfoldertype", "1")
        SaveColumnFieldsToRegistry(foldertype)
        Me.Hide()
        MakeAChart()
    End Sub

    ''' <summary>
    ''' Goes back to the schedule-type step in the same way as MainMenuButton, again without saving.
    ''' </summary>
    Private Sub Back_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Back.Click
        frmScheduleType.Show()
        Me.Hide()

    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' ReleaseAllObjects(False) runs before End, because End stops the program at once and
        ' nothing after it in this handler runs.
        ReleaseAllObjects(False)
        Me.Hide()
        End
    End Sub

    ''' <summary>
    ''' Closing the window also ends the whole application, not just this form. Shared objects are
    ''' released first.
    ''' </summary>
    Private Sub frmChooseColumns_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ReleaseAllObjects(False)
        End
    End Sub

    Private Sub frmChooseColumns_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' End here stops the process while the form is still closing, so on this path the
        ' FormClosed handler does not run after it.
        ReleaseAllObjects(False)
        End
    End Sub

    ''' <summary>
    ''' The saved position is applied in two steps. The first SetBounds moves the form only. The
    ''' second moves it 20 pixels right and down and keeps its size. For example, Milesxpos = 100
    ''' and Milesypos = 200 place the form at 120, 220.
    ''' </summary>
    Private Sub Wizard2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Milesxpos = Getregistrysettinginteger("Milesxpos", "0")
        Milesypos = Getregistrysettinginteger("Milesypos", "0")
        ' Column1 is locked to "Subject" so the user cannot change the first field.
        ' addcolumnnamestolist sets the same value again after refilling the list.
        Column1.Enabled = False
        Column1.Text = "Subject"
        Me.SetBounds(Milesxpos, Milesypos, 0, 0, BoundsSpecified.Location)
        Me.SetBounds(Milesxpos + 20, Milesypos + 20, Me.Width, Me.Height)
        addcolumnnamestolist()
        picture2.Image = iScheduleImage

    End Sub


End Class

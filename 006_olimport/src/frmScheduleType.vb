' Runs one step of a chart wizard: the user picks a folder, a chart type offered according to that
' folder's stored type, and schedule start and finish dates, while a preview image of the chosen
' chart is shown. Load restores the window position and dates from registry settings, fills the
' folder list, then the chart type list, and only then sets bfrmScheduleTypeLoaded, which turns on
' preview rendering. A preview is made by loading a template, having milestonesobject copy a
' bitmap to the clipboard and reading it back, and the image is shared with frmChooseColumns and
' frmChooseSymbolText. Next opens one of those forms depending on CurrentTemplateName, Finish
' calls MakeAChart, and Cancel or closing the form ends the program.
Imports System.Threading
Imports System.Windows.Forms
Public Class frmScheduleType
    Dim waitlooplength%
    ''' <summary>
    ''' Read from the "outlookfoldertype" setting; a value of 1 gives the three-entry chart list,
    ''' and any other value gives the five-entry list.
    ''' </summary>
    Public foldertype%
    ''' <summary>
    ''' False until the end of Load; while false, refreshpictures and the chart list handler return
    ''' at once, and a folder change does not rebuild the chart list.
    ''' </summary>
    Public bfrmScheduleTypeLoaded As Boolean

    Private Declare Sub Sleep Lib "kernel32.dll" (ByVal dwMilliseconds As Integer)

    ''' <summary>
    ''' Sets both description labels from CurrentTemplateName; a name not matched here leaves both
    ''' labels showing their previous text.
    ''' </summary>
    Public Sub setscheduletypedescription()

        Select Case CurrentTemplateName
            Case "olmilestonechart"
                Description1.Text = "The milestone chart format displays the task due dates."
                Description2.Text = "Choose next to set columns, symbol text and notes."
            Case "olpresentationtimeline"
                Description1.Text = "This selection will display dates for each calendar "
                Description2.Text = "category. Choose next to set symbol text and notes."
            Case "olbasicganttchart"
                Description1.Text = "This selection shows bars with task start dates and due "
                Description2.Text = "dates. Choose next to set columns, symbol text and notes."
            Case "olstoplightchart"
                Description1.Text = "This selection shows bars with task start dates and due dates "
                Description2.Text = "Along with indicators.  Choose next to set symbol text and notes."
            Case "olcompletedtasks"
                Description1.Text = "This selection shows bars with task start dates and due dates for"
                Description2.Text = "completed tasks. Choose next to set columns, symbol text and notes."
            Case "oltodolist"
                Description1.Text = "This selection displays task due dates along with indicators."
                Description2.Text = "Choose next to set symbol text and notes."
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the chart type list for the stored folder type, always reselects "To Do List", and
    ''' reloads the window position, dates, preview, column list and description.
    ''' </summary>
    Public Sub updatescheduletypelist()
        foldertype = Getregistrysettinginteger("outlookfoldertype", "1")
        ChartTypeList.Items.Clear()
        If foldertype = 1 Then
            ChartTypeList.Items.Add("Milestone Chart")
            ChartTypeList.Items.Add("Presentation Timeline")
            ChartTypeList.Items.Add("To Do List")
            ChartTypeList.Text = "To Do List"
            TaskSchedules.templatename = "todolist"
        Else
            ChartTypeList.Items.Add("Basic Gantt Chart")
            ChartTypeList.Items.Add("Completed Tasks")
            ChartTypeList.Items.Add("Stoplight Chart")
            ChartTypeList.Items.Add("Finish Dates")
            ChartTypeList.Items.Add("To Do List")
            ChartTypeList.Text = "To Do List"
            TaskSchedules.templatename = "todolist"
        End If
        ' The position is saved only while the stored top is 0; after that the first saved values
        ' stay, so moving the form does not update them here.
        WizardTop = Getregistrysettinginteger("wizardtop", "0")
        WizardLeft = Getregistrysettinginteger("WizardLeft", "0")
        If WizardTop = 0 Then
            WizardTop = Top
            WizardLeft = Left
            Saveregistrysetting("wizardtop", CStr(WizardTop))
            Saveregistrysetting("WizardLeft", CStr(WizardLeft))
        End If

        ' The two defaults are written in different date formats; CDate parses both with the
        ' current culture rules.
        ScheduleStartDate = CDate(Getregistrysetting("olScheduleStartDate", "01/01/2015"))
        ScheduleFinishDate = CDate(Getregistrysetting("olScheduleFinishDate", "2015-12-31"))
        StartDateAndTimePicker.Value = ScheduleStartDate
        FinishDateAndTimePicker.Value = ScheduleFinishDate
        ' During Load this call does nothing, because bfrmScheduleTypeLoaded is still false; Load
        ' calls refreshpictures again after setting the flag.
        Call refreshpictures()
        frmChooseColumns.addcolumnnamestolist()
        setscheduletypedescription()
    End Sub

    ''' <summary>
    ''' Fills the folder list from the 1-based folder arrays and saves a comma list of the folder
    ''' types; for example, two folders of types 1 and 3 give ",1,3", because i starts at 1 and the
    ''' first branch always runs.
    ''' </summary>
    Public Sub AddFolderNamesToComboBox()
        Dim i As Integer, buildlist As String, OutlookObj As String
        CurrentFolderType = 0
        BuildTheFolderList()
        buildlist = ""
        OLFolderList.Items.Clear()
        For i = 1 To masterfoldercount
            OutlookObj = OutlookFolderFullName(i)
            OLFolderList.Items.Add(LTrim(Trim(OutlookObj)))
            If i > 0 Then
                buildlist = buildlist & "," & outlookfoldertype(i)
            Else
                buildlist = CStr(outlookfoldertype(i))
            End If
        Next i

        ' The saved index defaults to 1; if using it fails, for example because it is beyond the
        ' folder count, the catch clears the combo text and nothing is saved.
        Try
            SelectedFolderIndex = Getregistrysettinginteger("outlookselectedindex", 1)
            OLFolderList.Text = OutlookFolderFullName(SelectedFolderIndex)
            Call Saveregistrysetting("outlookselectedindex", CStr(SelectedFolderIndex))
            Call Saveregistrysetting("outlookfoldername", OutlookFolderFullName(SelectedFolderIndex))
            Call Saveregistrysetting("outlookfoldertype", CStr(outlookfoldertype(SelectedFolderIndex)))
        Catch ex As Exception
            OLFolderList.Text = ""
        End Try
        Call Getregistrysetting("outlookfoldertype", "3")
        Call Saveregistrysetting("outlookfoldertypes", buildlist)
    End Sub

    ''' <summary>
    ''' End stops the whole program, so closing this form ends the wizard after objects are
    ''' released.
    ''' </summary>
    Private Sub frmWizardMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Call ReleaseAllObjects(False)
        End
    End Sub

    ''' <summary>
    ''' The order matters: the folders are loaded before the chart list, because
    ''' updatescheduletypelist reads the folder type that AddFolderNamesToComboBox saves.
    ''' </summary>
    Private Sub wizard1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Milesxpos = Getregistrysettinginteger("Milesxpos", "0")
        Milesypos = Getregistrysettinginteger("Milesypos", "0")
        ' The first call moves the form to the stored point, and the second moves it 20 pixels
        ' right and down while keeping its size; for example, a stored x of 100 places the form at
        ' 120.
        SetBounds(Milesxpos, Milesypos, 0, 0, BoundsSpecified.Location)
        SetBounds(Milesxpos + 20, Milesypos + 20, Width, Height)
        Call Dodebugmessage("wizard1_Load", "getting registry variables")
        foldertype = Getregistrysettinginteger("outlookfoldertype", "1")
        Dim lscheduledstartdate As String = Getregistrysetting("olScheduleStartDate", "01/01/2015")
        Dim lscheduledfinishdate As String = Getregistrysetting("olScheduleFinishDate", "01/01/2015")
        ScheduleStartDate = CDate(lscheduledstartdate)
        ScheduleFinishDate = CDate(lscheduledfinishdate)
        StartDateAndTimePicker.Value = ScheduleStartDate
        FinishDateAndTimePicker.Value = ScheduleFinishDate
        OLFolderList.SelectedItem = 1

        CurrentFolderType = 0
        Call Dodebugmessage("wizard1_Load", "calling AddFolderNamesToComboBox")
        Call AddFolderNamesToComboBox()

        Call Dodebugmessage("wizard1_Load", "calling updatescheduletypelist")
        Call updatescheduletypelist()

        Call Dodebugmessage("wizard1_Load", "calling refreshpictures")
        ' Set only after both lists are filled, so that earlier preview calls are skipped and the
        ' preview is drawn once from the final selection.
        bfrmScheduleTypeLoaded = True
        Call refreshpictures()
        Call setscheduletypedescription()
    End Sub

    ''' <summary>
    ''' Renders the template named by the chart list text through FixedUpText, then reads the
    ''' rendered bitmap back from the clipboard.
    ''' </summary>
    Public Sub refreshpictures()
        If bfrmScheduleTypeLoaded = False Then Exit Sub
        Call LoadTemplate2(FixedUpText(ChartTypeList.Text))
        milestonesobject.SetInternetPublishingOptions(2, "0", 1, 1, 1, 1, "DDTest", 70, 2, 1, 1, 1, 1, 1, 1, 1)

        milestonesobject.copybitmaptoclipboard(1)

        ' The clipboard may not yet hold an image; the copy is retried up to 10 more times and
        ' stops at the first image read.
        Try
            iScheduleImage = My.Computer.Clipboard.GetImage
            For lcount As Integer = 1 To 10
                If iScheduleImage Is Nothing Then
                    milestonesobject.copybitmaptoclipboard(1)
                    iScheduleImage = My.Computer.Clipboard.GetImage
                Else
                    Exit For
                End If
            Next
        Catch
            Call Logerrormessage("1", "refreshpictures")
        End Try

        ' Each assignment has its own Try, so a failure on this form does not stop the other forms
        ' from getting the image; failures on the other forms are ignored.
        Try
            picture2.Image = iScheduleImage
        Catch
            Call Logerrormessage("2", "refreshpictures")
        End Try
        Try
            frmChooseColumns.picture2.Image = iScheduleImage
            frmChooseSymbolText.picture2.Image = iScheduleImage
        Catch
        End Try
        Try
        Catch
            Call Logerrormessage("3", "refreshpictures")
        End Try
    End Sub

    ''' <summary>
    ''' The dates are saved before moving on, so the next forms and MakeAChart see the picker
    ''' values.
    ''' </summary>
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        saveschedulestartenddates()
        Try
        Catch ex As Exception
        End Try

        ' These four templates go straight to symbol text, with both symbol fields reset to "none"
        ' and boxes 2 and 3 disabled; every other template goes through column selection first,
        ' with those boxes enabled.
        Select Case CurrentTemplateName
            Case "olpresentationtimeline", "oltodolist", "olcompletedtasks", "olstoplightchart"
                frmChooseSymbolText.Show()
                symboltextfield1 = "none"
                symboltextfield2 = "none"
                frmChooseSymbolText.SymbolText2.Enabled = False
                frmChooseSymbolText.SymbolText3.Enabled = False
            Case Else
                frmChooseColumns.addcolumnnamestolist()
                frmChooseColumns.Show()
                frmChooseSymbolText.SymbolText2.Enabled = True
                frmChooseSymbolText.SymbolText3.Enabled = True
        End Select

        Me.Hide()
    End Sub
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Call ReleaseAllObjects(False)
        End
    End Sub

    Private Sub ChartTypeList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartTypeList.SelectedIndexChanged
        If bfrmScheduleTypeLoaded = False Then Exit Sub
        Call refreshpictures()
        Call setscheduletypedescription()
    End Sub
    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Hide()
        frmWizardPickFolder.Show()
    End Sub

    ''' <summary>
    ''' SelectedIndex is 0-based while the folder arrays are 1-based; for example, the first entry,
    ''' index 0, maps to folder 1.
    ''' </summary>
    Private Sub OLFolderList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OLFolderList.SelectedIndexChanged
        Dim foldernum%
        foldernum = OLFolderList.SelectedIndex + 1
        Call Saveregistrysetting("outlookfoldername", OutlookFolderFullName(foldernum))
        Call Saveregistrysetting("outlookfoldertype", CStr(outlookfoldertype(foldernum)))
        Call Saveregistrysetting("outlookselectedindex", CStr(foldernum))
        pickedfolder = OutlookFolderList(foldernum)
        SelectedFolderDefaultItemType = outlookfoldertype(foldernum)
        SelectedFolderIndex = foldernum
        ' A new folder can have a different type, so the chart list is rebuilt, but only after
        ' Load has finished.
        If bfrmScheduleTypeLoaded = True Then
            Call updatescheduletypelist()
        End If
    End Sub

    Private Sub Finish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Finish.Click
        saveschedulestartenddates()
        Me.Hide()
        Call MakeAChart()
    End Sub
    ''' <summary>
    ''' The dates are stored with CStr in the current culture format, and that is the format CDate
    ''' reads back in Load and updatescheduletypelist.
    ''' </summary>
    Sub saveschedulestartenddates()
        ScheduleFinishDate = FinishDateAndTimePicker.Value
        ScheduleStartDate = StartDateAndTimePicker.Value
        Call Saveregistrysetting("olScheduleStartDate", CStr(ScheduleStartDate))
        Call Saveregistrysetting("olScheduleFinishDate", CStr(ScheduleFinishDate))
    End Sub

End Class

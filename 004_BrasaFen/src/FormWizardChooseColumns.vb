Imports System.Runtime.InteropServices
Imports BrasaFen

Public Class FormWizardChooseColumns
    Private Declare Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hWndCaller As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer
    Private Const HH_DISPLAY_TOPIC As Integer = &H0
    Private Const HH_HELP_CONTEXT As Integer = &HF
    Private newwindowtoshow As Form
    Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        CleanupAndEnd()
    End Sub
    Private Sub Initcolumnfields()

        Try
            FNname = "initcolumnfields"
            FNname = "frmchoosecolumns-initcolumnfields"
            Dim I As Integer
            I = 1
            Do While I <= 10
                Call Setfields((I))
                I = I + 1
            Loop
        Catch ex As Exception
            Call logerrormessage("1", "initcolumnfields")
        End Try
    End Sub
    Private Sub Formchoosecolumns_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CleanupAndEnd()
    End Sub


    Private Sub Formchoosecolumns_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try


            ' Load already drew the preview once; this draws it again now that the form is on
            ' screen.
            Call ShowPreview3()
        Catch ex As Exception
            logerrormessage("E-shown", "FormWizardChooseColumns")
        End Try
    End Sub

    Private Sub Formchoosecolumns_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load

        'This form was purely a columns-to-use-for-text screen in the old program, but here it is designed to inherit
        'some choices for columns used for text.
        'Ordinarily we read the fields chosen as columns from the registry, as the earlier program (when the picture items
        'were being created) saved the registry when the picture items were created.
        'But now we read values from the stored schedule fields ColumnTypes values, which is either the stored
        'values of the column text fields that are in the xml if the item has been made from this program before,
        'or created from some guesses about what columns to use (in a later step in the program) if the item has not
        'been created before by this program.
        'This is somewhat different from the original purpose of the program, which only read and saved columns to and from the registry.
        'It is closer to the purpose of the chooseschedulecolumns form. 
        'The end result, with an xml we can understand, must put the columns into the picture item for XML, 
        '                                                                       but into the registry for old style. 
        'The reason is that we only do inheritance for xml schedules, where we can store the columns in the schedule item.
        'In order not to introduce bugs, leave the old stuff alone.
        FNname = "frmchoosecolumns_Load"
        Try
            ' The designer creates this combo disabled. It is enabled here, and only the later
            ' steps decide whether it stays enabled.
            CBcolumnleft1.Enabled = True
            FNname = "frmchoosecolumns-choosecolumns_Load"

            'These parameters can come from either the registry or the xml item.
            Call MoveTheForm(Me)
            If bIsFileXML Then
                Call Getcolumntypesfromschedule()
                If bIsFileP6XML Then
                    'If bIsFileP6XML, and the symbology is spacesaver, there are generally no columns, unless 
                    'the user has chosen some that he was able to set. Those get saved in the registry.
                    'So if they are missing (not made column 1), set the blank version of column 1  (which would 
                    'typicaly be assigned to column 2 by the cleanup program) and reassign the old versions of columns (from the xml file) 
                    'to their registry columns 2-5 .
                    RestoreP6ColumnsFromRegistry()
                End If
            End If

            ' The flag is cleared before any combo text is set below. Setting Text raises the
            ' change handlers, and Fixfields would otherwise save to the registry and redraw the
            ' preview from half-loaded choices. This is a shared flag, so it may still be True
            ' from an earlier showing of this page.
            bChooseColumnsInitialized = False
            FNname = "load choosecolumns"
            'We have filled the fieldsets from column types stored in the xml schedule item. If we are working with a non-XML schedule,
            'then we need to fill the fields in from the registry instead.
            If Not bIsFileXML Then
                Call Getcolumnsfromregistry()
            End If

            'Special code for GanttBars-Spacesaver. Because of Registry name mess.
            'Basically we need it to use the name field in column 1.
            If LCase(Replace(WizardSymbologyType, " ", "")) = "ganttbars-spacesaver" Then
                CBcolumnleft1.Text = "name"
                Call DisableOrEnableColumnFields(0)
            End If

            If Not bIsFileXML Then
                'we want to figure out what to disable differently for XML
                'So for XML this disabling occurs in the gettextcolumntypes part of the Getcolumntypesfromschedulecode.
                '(The choices assume that these columns (1-5 left and right) will, if needbe, overwrite the name and dates fields below.
                'So for an entirely new schedule, where dates are not in fields 1-5 we can't use columns 1-5  for left and right
                ',through the choose columns wizard process. Only the name as above.
                Call DisableOrEnableColumnFields(1)
            End If

            ' now analyze whether all columns after the first blank are disabled.
            'We should also set these if this is not an XML file, But then we will want to save them in the registry afterwards
            Dim i As Integer
            i = 1
            Do While i <= 10
                Call Setupallfields(i, Me)
                i = i + 1
            Loop

            Call ShowPreview3()
            'Get only the column number from the registry for use in the general program.
            Call Getsetregistrysettings(1)
            ' Runs before the arrays are copied into the combos below, so the combos show the
            ' translated field names.
            TranslateAndResaveColumnFields()

            'unless we don't need one or more significant fields, fill them.
            'Any time, dates always needed, even from old file.
            'so if name  is not needed reset it.
            If LCase(Replace(WizardSymbologyType, " ", "")) = "ganttbars-spacesaver" Then
                CBcolumnleft1.Text = "name"
                Call DisableOrEnableColumnFields(0)
            ElseIf ((ColumnLeft(1) <> Nothing) And (ColumnLeft(1) <> "")) Then
                CBcolumnleft1.Text = ComboValueOrNone(CBcolumnleft1, ColumnLeft(1))
            End If
            If ((ColumnLeft(2) <> Nothing) And (ColumnLeft(2) <> "")) Then
                'When we read in, we put the fieldnames in the text boxes. So read them from there and set the registry for the next time we read it.
                CBcolumnleft2.Text = ComboValueOrNone(CBcolumnleft2, ColumnLeft(2))
            End If
            If ((ColumnLeft(3) <> Nothing) And (ColumnLeft(3) <> "")) Then
                'When we read in, we put the fieldnames in the text boxes. So read them from there and set the registry for the next time we read it.
                CBcolumnleft3.Text = ComboValueOrNone(CBcolumnleft3, ColumnLeft(3))
            End If
            If (ColumnLeft(4) <> Nothing) And (ColumnLeft(4) <> "") Then
                'When we read in, we put the fieldnames in the text boxes. So read them from there and set the registry for the next time we read it.
                CBcolumnleft4.Text = ComboValueOrNone(CBcolumnleft4, ColumnLeft(4))
            End If
            If ColumnLeft(5) <> Nothing And (ColumnLeft(5) <> "") Then
                'When we read in, we put the fieldnames in the text boxes. So read them from there and set the registry for the next time we read it.
                CBcolumnleft5.Text = ComboValueOrNone(CBcolumnleft5, (ColumnLeft(5)))
            End If
            If ColumnRight(1) <> Nothing And (ColumnRight(1) <> "") Then
                CBcolumnright1.Text = ComboValueOrNone(CBcolumnright1, (ColumnRight(1)))
            End If
            If (ColumnRight(2) <> Nothing) And (ColumnRight(2) <> "") Then
                CBcolumnright2.Text = ComboValueOrNone(CBcolumnright2, (ColumnRight(2)))
            End If
            If (ColumnRight(3) <> Nothing) And (ColumnRight(3) <> "") Then
                CBcolumnright3.Text = ComboValueOrNone(CBcolumnright3, (ColumnRight(3)))
            End If
            If (ColumnRight(4) <> Nothing) And (ColumnRight(4) <> "") Then
                CBcolumnright4.Text = ComboValueOrNone(CBcolumnright4, (ColumnRight(4)))
            End If
            If (ColumnRight(5) <> Nothing) And (ColumnRight(5) <> "") Then
                CBcolumnright5.Text = ComboValueOrNone(CBcolumnright5, (ColumnRight(5)))
            End If

            ' Only from here on do combo changes save and refresh. The call below then does one
            ' save and refresh with the fully loaded choices.
            bChooseColumnsInitialized = True

            UpdatewizardcolumnsAndRefresh()

        Catch ex As Exception
            Call logerrormessage("E1", "frmchoossecolumnsLoad")
        End Try
    End Sub
    Public Sub UpdatewizardcolumnsAndRefresh()

        If bChooseColumnsInitialized Then

            ' Order matters. This first copies the combo texts into ColumnLeft, ColumnRight and
            ' the registry. UpdateWizardColumns then reads those arrays, and for non-XML files
            ' Formatcolumnswizard reloads them from the registry.
            Savecolumnstoregistry()
            UpdateWizardColumns()
            ' Right-side columns are numbered from 11. UpdateWizardColumns writes right column n
            ' to property column 10 + n, so ColumnRight(1) goes to 11 and ColumnRight(5) to 15.
            If nextrightcolumn = 0 Then nextrightcolumn = 11
            If bChooseColumnsInitialized Then
                Refreshpictures()
            End If
        End If

    End Sub
    Public Sub UpdateWizardColumns()

        FNname = "UpdateWizardColumns"
        Try
            ' Declared As Object, so setcolumnproperty is bound at run time. A renamed or mistyped
            ' member fails only when the call runs, and the Catch below takes it.
            Dim tempprop As Object = objmilestonestemp

            ' Only XML files or the wizard flow update the temporary item; in every other case
            ' this method changes nothing.
            If bIsFileXML Or WhichMain = "wizard" Then
                bNeedtoShowPreview = True
                If bChooseColumnsInitialized Then
                    Call GetColumnFields()
                End If

                ' Left column 1 is never written here; only left 2 to 5 and right 1 to 5 become
                ' column tags. A choice of "none", empty or Nothing leaves the existing tag as it
                ' was rather than clearing it.
                If ColumnLeft(2) <> Nothing And ColumnLeft(2) <> "" And ColumnLeft(2) <> "none" Then tempprop.setcolumnproperty(2, "columntag", CanonicalFieldName(ColumnLeft(2)))
                If ColumnLeft(3) <> Nothing And ColumnLeft(3) <> "" And ColumnLeft(3) <> "none" Then tempprop.setcolumnproperty(3, "columntag", CanonicalFieldName(ColumnLeft(3)))
                If ColumnLeft(4) <> Nothing And ColumnLeft(4) <> "" And ColumnLeft(4) <> "none" Then tempprop.setcolumnproperty(4, "columntag", CanonicalFieldName(ColumnLeft(4)))
                If ColumnLeft(5) <> Nothing And ColumnLeft(5) <> "" And ColumnLeft(5) <> "none" Then tempprop.setcolumnproperty(5, "columntag", CanonicalFieldName(ColumnLeft(5)))

                If ColumnRight(1) <> Nothing And ColumnRight(1) <> "" And ColumnRight(1) <> "none" Then tempprop.setcolumnproperty(11, "columntag", CanonicalFieldName(ColumnRight(1)))
                If ColumnRight(2) <> Nothing And ColumnRight(2) <> "" And ColumnRight(2) <> "none" Then tempprop.setcolumnproperty(12, "columntag", CanonicalFieldName(ColumnRight(2)))
                If ColumnRight(3) <> Nothing And ColumnRight(3) <> "" And ColumnRight(3) <> "none" Then tempprop.setcolumnproperty(13, "columntag", CanonicalFieldName(ColumnRight(3)))
                If ColumnRight(4) <> Nothing And ColumnRight(4) <> "" And ColumnRight(4) <> "none" Then tempprop.setcolumnproperty(14, "columntag", CanonicalFieldName(ColumnRight(4)))
                If ColumnRight(5) <> Nothing And ColumnRight(5) <> "" And ColumnRight(5) <> "none" Then tempprop.setcolumnproperty(15, "columntag", CanonicalFieldName(ColumnRight(5)))

                Call Formatcolumnswizard()
                bNeedtoShowPreview = True
            End If
            tempprop = Nothing
        Catch ex As Exception
            Call logerrormessage("E1", "updatewizardcolumns")

        End Try
    End Sub
    Public Sub Savecolumnstoregistry()
        FNname = "savecolumnstoregistry"
        ' Does nothing before Load finishes or while the form is hidden, so a hidden page cannot
        ' overwrite the stored choices.
        If bChooseColumnsInitialized AndAlso Visible Then
            ColumnLeft(1) = ComboTextOrNone(CBcolumnleft1)
            ColumnLeft(2) = ComboTextOrNone(CBcolumnleft2)
            ColumnLeft(3) = ComboTextOrNone(CBcolumnleft3)
            ColumnLeft(4) = ComboTextOrNone(CBcolumnleft4)
            ColumnLeft(5) = ComboTextOrNone(CBcolumnleft5)
            ColumnRight(1) = ComboTextOrNone(CBcolumnright1)
            ColumnRight(2) = ComboTextOrNone(CBcolumnright2)
            ColumnRight(3) = ComboTextOrNone(CBcolumnright3)
            ColumnRight(4) = ComboTextOrNone(CBcolumnright4)
            ColumnRight(5) = ComboTextOrNone(CBcolumnright5)

            Call Saveregistrysetting("columnleft1", ColumnLeft(1))
            Call Saveregistrysetting("columnleft2", ColumnLeft(2))
            Call Saveregistrysetting("columnleft3", ColumnLeft(3))
            Call Saveregistrysetting("columnleft4", ColumnLeft(4))
            Call Saveregistrysetting("columnleft5", ColumnLeft(5))
            Call Saveregistrysetting("columnright1", ColumnRight(1))
            Call Saveregistrysetting("columnright2", ColumnRight(2))
            Call Saveregistrysetting("columnright3", ColumnRight(3))
            Call Saveregistrysetting("columnright4", ColumnRight(4))
            Call Saveregistrysetting("columnright5", ColumnRight(5))
        End If


    End Sub


    Private Sub RestoreP6ColumnsFromRegistry()
        'This handles the fact that in a P6 spacesaver chart the column choices would have been found, 
        'and then put into their xml (schedule) places 
        'and so could not be found in the registry 
        'But now we must restore them from registry (which would be used, if the xml file were not empty.)
        'What we do here is to look at what columns have got at least one code in them, so that we don't 
        'show any blank columns.
        Try
            Dim sDummy As String = ChrW(1) 'Not normally possible to have a code as small as this, so this tests for no stored setting in the registry.
            ' Getregistrysetting returns its second argument when the key is absent. ChrW(1) is
            ' passed as that default so a missing key can be told apart from a stored "none" or
            ' "name". A stored value equal to ChrW(1) would also count as missing.
            If Getregistrysetting("columnleft1", sDummy) = sDummy Then Exit Sub ' nothing was found in the registry, so there is nothing to restore.

            ' Same defaults as Getcolumnsfromregistry: "name" for left column 1 and "none"
            ' elsewhere. They apply to any single key that is missing.
            ColumnLeft(1) = Getregistrysetting("columnleft1", "name")
            ColumnLeft(2) = Getregistrysetting("columnleft2", "none")
            ColumnLeft(3) = Getregistrysetting("columnleft3", "none")
            ColumnLeft(4) = Getregistrysetting("columnleft4", "none")
            ColumnLeft(5) = Getregistrysetting("columnleft5", "none")

            ColumnRight(1) = Getregistrysetting("columnright1", "none")
            ColumnRight(2) = Getregistrysetting("columnright2", "none")
            ColumnRight(3) = Getregistrysetting("columnright3", "none")
            ColumnRight(4) = Getregistrysetting("columnright4", "none")
            ColumnRight(5) = Getregistrysetting("columnright5", "none")
            Checkfororspecialblankcolumns()
        Catch ex As Exception
            Call logerrormessage("E1", "RestoreP6ColumnsFromRegistry")

        End Try
    End Sub

    Private Sub TranslateAndResaveColumnFields()
        ' instead of doing it early in mapfields function, we are going to be more selective here.
        ' handle correcting incompatible version names into the file properly.
        Try
            Dim bDidConvert As Boolean = False
            Dim i As Integer
            For i = 1 To 5
                Dim sL As String = MapFieldForCurrentProduct(ColumnLeft(i))
                If sL <> ColumnLeft(i) Then
                    ColumnLeft(i) = sL
                    bDidConvert = True
                End If
                Dim sR As String = MapFieldForCurrentProduct(ColumnRight(i))
                If sR <> ColumnRight(i) Then
                    ColumnRight(i) = sR
                    bDidConvert = True
                End If
            Next i

            ' The registry is written only when at least one name changed; an unchanged set leaves
            ' the stored settings untouched.
            If Not bDidConvert Then Exit Sub

            Call Saveregistrysetting("columnleft1", ColumnLeft(1))
            Call Saveregistrysetting("columnleft2", ColumnLeft(2))
            Call Saveregistrysetting("columnleft3", ColumnLeft(3))
            Call Saveregistrysetting("columnleft4", ColumnLeft(4))
            Call Saveregistrysetting("columnleft5", ColumnLeft(5))
            Call Saveregistrysetting("columnright1", ColumnRight(1))
            Call Saveregistrysetting("columnright2", ColumnRight(2))
            Call Saveregistrysetting("columnright3", ColumnRight(3))
            Call Saveregistrysetting("columnright4", ColumnRight(4))
            Call Saveregistrysetting("columnright5", ColumnRight(5))

        Catch ex As Exception
            Call logerrormessage("E1", "TranslateAndResaveColumnFields")
        End Try
    End Sub
    Public Sub Getcolumnsfromregistry()

        Try
            ' For XML files the arrays stay as loaded from the schedule. Formatcolumnswizard calls
            ' this for both kinds of file, but only non-XML files reload from the registry.
            If bIsFileXML Then Exit Sub
            FNname = "getcolumnsfromregistry"

            ColumnLeft(1) = Getregistrysetting("columnleft1", "name")
            ColumnLeft(2) = Getregistrysetting("columnleft2", "none")
            ColumnLeft(3) = Getregistrysetting("columnleft3", "none")
            ColumnLeft(4) = Getregistrysetting("columnleft4", "none")
            ColumnLeft(5) = Getregistrysetting("columnleft5", "none")

            ColumnRight(1) = Getregistrysetting("columnright1", "none")
            ColumnRight(2) = Getregistrysetting("columnright2", "none")
            ColumnRight(3) = Getregistrysetting("columnright3", "none")
            ColumnRight(4) = Getregistrysetting("columnright4", "none")
            ColumnRight(5) = Getregistrysetting("columnright5", "none")
            Checkfororspecialblankcolumns()
        Catch ex As Exception
            Call logerrormessage("1", "getcolumnsfromregistry")
        End Try

    End Sub

    Public Sub Formatcolumnswizard()

        FNname = "formatcolumnswizard"
        Try

            If bIsFileXML Or WhichMain = "wizard" Then
                Call Getcolumnsfromregistry()
                ' Called after the registry reload, so for non-XML files the picks come from the
                ' stored settings rather than straight from the combos.
                FormatWizardColumnsFromPicks(objproject, objmilestonestemp)

            End If
        Catch ex As Exception
            Call logerrormessage("E1", "formatcolumnswizard")
        End Try

    End Sub


    Private Sub Addallfields()
        Try
            FNname = "addallfields"
            FNname = "frmchoosecolumns-addallfields"
            'Forget if each pair is currently used or not. If any showing column is currently blank then set it to default column 
            Dim I As Integer
            I = 1
            Do While I <= 10
                Call Setupallfields((I), Me)
                I = I + 1
            Loop
        Catch ex As Exception
            Call logerrormessage("1", "addallfields")
        End Try
    End Sub

    Private Sub BTNMainMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        FNname = "frmchoosecolumns_MAINMenuButton_Click"
        FNname = "frmchoosecolumns-MainMenuButton_Click"
        If bChooseColumnsInitialized Then

            newwindowtoshow = FormMainWindow
            Shownewform(newwindowtoshow, Me)
        End If
    End Sub
    Public Sub GetColumnFields()
        FNname = "GetColumnFields"
        If Visible Then
            Try
                FNname = "frmchoosecolumns-getcolumnfields"
                'Can't initialize columns if the form is not initialized.
                If bChooseColumnsInitialized Then
                    ' XML files keep the arrays already filled by Savecolumnstoregistry; only
                    ' non-XML files take them from the combos here.
                    If Not bIsFileXML Then

                        ColumnLeft(1) = FixedUpText(CBcolumnleft1.Text)
                        ColumnLeft(2) = FixedUpText(CBcolumnleft2.Text)
                        ColumnLeft(3) = FixedUpText(CBcolumnleft3.Text)
                        ColumnLeft(4) = FixedUpText(CBcolumnleft4.Text)
                        ColumnLeft(5) = FixedUpText(CBcolumnleft5.Text)
                        ColumnRight(1) = FixedUpText(CBcolumnright1.Text)
                        ColumnRight(2) = FixedUpText(CBcolumnright2.Text)
                        ColumnRight(3) = FixedUpText(CBcolumnright3.Text)
                        ColumnRight(4) = FixedUpText(CBcolumnright4.Text)
                        ColumnRight(5) = FixedUpText(CBcolumnright5.Text)

                        ' The registry is written only when running under the wizard. Otherwise
                        ' the arrays change but the stored settings do not.
                        If WhichMain = "wizard" Then
                            Call Saveregistrysetting("columnleft1", ColumnLeft(1))
                            Call Saveregistrysetting("columnleft2", ColumnLeft(2))
                            Call Saveregistrysetting("columnleft3", ColumnLeft(3))
                            Call Saveregistrysetting("columnleft4", ColumnLeft(4))
                            Call Saveregistrysetting("columnleft5", ColumnLeft(5))
                            Call Saveregistrysetting("columnright1", ColumnRight(1))
                            Call Saveregistrysetting("columnright2", ColumnRight(2))
                            Call Saveregistrysetting("columnright3", ColumnRight(3))
                            Call Saveregistrysetting("columnright4", ColumnRight(4))
                            Call Saveregistrysetting("columnright5", ColumnRight(5))
                        End If
                    End If
                End If
            Catch ex As Exception
                Call logerrormessage("E1", "getcolumnfields")
            End Try
        End If
    End Sub

    Private Sub CBcolumnleft2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnleft2.SelectedIndexChanged
        Call Fixfields(CBcolumnleft2)
    End Sub

    Private Sub CBcolumnleft3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnleft3.SelectedIndexChanged
        Call Fixfields(CBcolumnleft3)
    End Sub

    Private Sub CBcolumnleft4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnleft4.SelectedIndexChanged
        Call Fixfields(CBcolumnleft4)
    End Sub

    Private Sub CBcolumnleft5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnleft5.SelectedIndexChanged
        Call Fixfields(CBcolumnleft5)
    End Sub
    Private Sub CBcolumnright1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnright1.SelectedIndexChanged
        Call Fixfields(CBcolumnright1)
    End Sub

    Private Sub CBcolumnright2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnright2.SelectedIndexChanged
        Call Fixfields(CBcolumnright2)
    End Sub

    Private Sub CBcolumnright3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnright3.SelectedIndexChanged
        Call Fixfields(CBcolumnright3)
    End Sub

    Private Sub CBcolumnright4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnright4.SelectedIndexChanged
        Call Fixfields(CBcolumnright4)
    End Sub

    Private Sub CBcolumnright5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnright5.SelectedIndexChanged
        Call Fixfields(CBcolumnright5)
    End Sub
    ''' <summary>
    ''' Left column 1 handles TextChanged as well as SelectedIndexChanged (further down). Typed text
    ''' also refreshes, and a pick from the list can run Fixfields twice.
    ''' </summary>
    Private Sub CBcolumnleft1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBcolumnleft1.TextChanged

        Call Fixfields(CBcolumnleft1)

    End Sub
    Public Sub Fixfields(fieldin As Object)

        ' Entries starting with "---" are not real fields and revert to "none". For left column 1
        ' the assignment raises TextChanged again, which passes back through here with "none" and
        ' stops.
        If Strings.Left(fieldin.Text, 3) = "---" Then
            fieldin.Text = "none"

        End If
        ' During Load the flag is False, so combo setup never triggers a save or redraw.
        If bChooseColumnsInitialized Then
            UpdatewizardcolumnsAndRefresh()


        End If
    End Sub
    Private Sub HandleHelp()
        HelpTopicName = "Microsoft_Project_Import_-_Let_the_wizard_guide_you.htm"
        Showthehelp(Me)
    End Sub
    Private Sub HandleBack()
        FNname = "frmchoosecolumns_Back_Click"
        FNname = "frmchoosecolumns-Back_Click"
        Call GetColumnFields()
        newwindowtoshow = FormWizardSymbologyOptions
        If WizardSymbologyType = "ganttbars-spacesaver" Then
            newwindowtoshow = FormWizardChooseSymbology
        End If
        ' Appending "" turns a Nothing symbology into an empty string before FixedUpText sees it.
        If FixedUpText(WizardSymbologyType & "") = "milestones-finishdatesscattered" Then
            newwindowtoshow = FormWizardChooseSymbology
        End If

        Shownewform(newwindowtoshow, Me)
        Call GetColumnFields()


    End Sub
    Private Sub HandleNext()
        FNname = "frmchoosecolumns_NextButton_Click"
        Try
            Call GetColumnFields()
            Call Formatcolumnswizard()
            ' P6 XML files take the same next page as non-XML files.
            If bIsFileXML AndAlso Not bIsFileP6XML Then
                'we don't have columns to choose to show for a P6 schedule here, since we inherited the names from the schedule text fields
                newwindowtoshow = FormWizardChartTitle
                Shownewform(newwindowtoshow, Me)
            Else
                newwindowtoshow = FormWizardDatagraph1
                Shownewform(newwindowtoshow, Me)
            End If
        Catch ex As Exception
            Call logerrormessage("1", "frmchoosecolumns_Nextbutton_Click")
        End Try

    End Sub
    Private Sub HandleNextOLD()
        FNname = "frmchoosecolumns_NextButton_Click"
        Try
            Call GetColumnFields()
            Call Formatcolumnswizard()
            If bIsFileXML Then
                newwindowtoshow = FormWizardAddText
                Shownewform(newwindowtoshow, Me)
            Else
                newwindowtoshow = FormWizardDatagraph1
                Shownewform(newwindowtoshow, Me)
            End If
        Catch ex As Exception
            Call logerrormessage("1", "frmchoosecolumns_Nextbutton_Click")
        End Try

    End Sub


    Private Sub HandleFinish()
        'All this code does at present is to call the MakeMPChart function 
        'that used to be inside the Hardsetcolumns Function

        Me.Hide()
        FNname = "frmchoosecolumns_Finish_Click"
        FNname = "frmchoosecolumns-Finish_Click"
        If bChooseColumnsInitialized Then
            ' The form is already hidden here, so GetColumnFields returns without reading the
            ' combos.
            Call GetColumnFields()
            Call Formatcolumnswizard()
            MakeMPchart()
        End If
    End Sub
    Private Sub HandleCancel()

        Me.Hide()

        CleanupAndEnd()
    End Sub

    Private Sub TXTBack_Click(sender As Object, e As EventArgs)
        HandleBack()
    End Sub

    Private Sub TXTNext_Click(sender As Object, e As EventArgs)
        HandleNext()
    End Sub

    Private Sub TXTFinish_Click(sender As Object, e As EventArgs)
        HandleFinish()
    End Sub

    Private Sub TXTCancel_Click(sender As Object, e As EventArgs)
        HandleCancel()
    End Sub

    Private Sub TXTHelp_Click(sender As Object, e As EventArgs)
        HandleHelp()
    End Sub

    Private Sub BACKBUTTON_Click(sender As Object, e As EventArgs) Handles WIZBACKBUTTON.Click
        HandleBack()
    End Sub

    Private Sub NEXTBUTTON_Click(sender As Object, e As EventArgs) Handles WIZNEXTBUTTON.Click
        HandleNext()
    End Sub

    Private Sub FINISHBUTTON_Click(sender As Object, e As EventArgs) Handles WIZFINISHBUTTON.Click

        ' If the user declines, the form stays shown and nothing is saved or built.
        If Not ConfirmMakeChart(Me) Then Exit Sub
        'All this code does at present is to call the MakeMPChart function 
        'that used to be inside the Hardsetcolumns Function

        Me.Hide()
        FNname = "frmchoosecolumns_Finish_Click"
        FNname = "frmchoosecolumns-Finish_Click"
        If bChooseColumnsInitialized Then
            ' The form was hidden just above, so GetColumnFields returns at once without reading
            ' the combos. The chart uses the values that the last combo change already saved.
            Call GetColumnFields()
            Call Formatcolumnswizard()
            Call HandleFinishx(objproject, objmilestonestemp)
        End If
    End Sub

    Private Sub CANCELBUTTON_Click(sender As Object, e As EventArgs) Handles WIZCANCELBUTTON.Click
        Call HandleCancel()
    End Sub

    Private Sub HELPBUTTON_Click(sender As Object, e As EventArgs)
        Call HandleHelp()
    End Sub

    Private Sub CBcolumnleft1_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles CBcolumnleft1.SelectedIndexChanged

        Call Fixfields(CBcolumnleft1)
    End Sub

    ''' <summary>
    ''' A second handler on the same Load event as Formchoosecolumns_Load.
    ''' </summary>
    Private Sub FormWizardChooseColumns_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MPCCardStyleD.MakeCard(Me)
    End Sub
End Class

' Runs the chart-type page of a wizard. One combo box picks a category, and a second lists the
' chart templates in that category. Each choice loads the matching template, refreshes the
' caption, help topic and description, and redraws the preview. Choices are saved through
' Saveregistrysetting under keys such as majortypestring, ptemplatename and linesperpage, and are
' read back when the page loads or becomes visible. State is shared through MPCWizMain and
' MPCFormsFns fields, chiefly ptemplatename, majortypestring and bChartTypesInitialized; the
' selection handlers do nothing until Load has filled both lists and set that flag. The usual path
' is Load, FirstClicktoChartTypes, AddStringsToSubTypesList, Setcomboboxcaptiontextandhelptopics
' and ShowPreview3, after which the Back, Next, Finish and Cancel buttons pass control to other
' pages or end the run.
Imports BrasaFen

Partial Public Class FormWizardChartTypes
#Region "Declarations"
	''' <summary>
	''' Binds to the ANSI entry point HtmlHelpA; the window handle is passed as a 32-bit Integer and
	''' the command data by reference as a Double, exactly as declared.
	''' </summary>
	Private Declare Function HtmlHelp Lib "HHCtrl.ocx" Alias "HtmlHelpA" (ByVal hWndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByRef dwData As Double) As Integer
	Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As UInteger)
	''' <summary>
	''' ANSI SendMessage import whose lParam is passed by reference, so a caller must supply a Long
	''' variable even when the message ignores lParam, as CB_GETITEMHEIGHT does.
	''' </summary>
	Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Long) As Integer
	''' <summary>
	''' For a child window, the x and y given here are in the parent's client coordinates, which is
	''' why ResizeCombobox converts the screen position with ScreenToClient first. A nonzero
	''' bRepaint asks the window to repaint after the move.
	''' </summary>
	Private Declare Function MoveWindow Lib "user32" (ByVal hWnd As Integer, ByVal x As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Integer) As Integer
	''' <summary>
	''' Fills lpRect with the window's bounds in screen coordinates, not coordinates relative to the
	''' form.
	''' </summary>
	Private Declare Function GetWindowRect Lib "user32" (ByVal hWnd As Integer, ByRef lpRect As RECT) As Boolean
	''' <summary>
	''' Converts lpPoint in place from screen coordinates to the client coordinates of hWnd.
	''' </summary>
	Private Declare Function ScreenToClient Lib "user32" (ByVal hWnd As Integer, ByRef lpPoint As POINTAPI) As Integer
	''' <summary>
	''' The page to switch to, set just before each Shownewform call by the Back and Next buttons;
	''' it keeps the last page chosen.
	''' </summary>
	Public newformtoshow As System.Windows.Forms.Form
    Public emffilename1 As String
    Public emffilename2 As String
	''' <summary>
	''' Set during Load to the image that Picture1 is showing at that moment.
	''' </summary>
	Public picturepub As Object
    Public lastcustomtemplate As String
    ''' <summary>
    ''' HtmlHelp command codes: 0 shows a topic by file name, 15 shows a topic by numeric context
    ''' id.
    ''' </summary>
    Private Const HH_DISPLAY_TOPIC As Integer = 0
    Private Const HH_HELP_CONTEXT As Integer = 15
    ''' <summary>
    ''' Row count chosen for the current category by AddStringsToSubTypesList; it is reassigned
    ''' every time the template list is rebuilt.
    ''' </summary>
    Private numItemsToDisplay As Integer
    ''' <summary>
    ''' Win32 combo-box messages: the first opens or closes the drop-down list, the second asks for
    ''' the height of a list item.
    ''' </summary>
    Private Const CB_SHOWDROPDOWN As Integer = &H14F
    Private Const CB_GETITEMHEIGHT As Integer = &H154
#End Region

	''' <summary>
	''' Mirrors the Win32 POINT layout; the field order (x, then Y) must stay as is because
	''' ScreenToClient writes the two integers by position.
	''' </summary>
	Private Structure POINTAPI
		Dim x As Integer
		Dim Y As Integer
	End Structure
    ''' <summary>
    ''' Mirrors the Win32 RECT layout (left, top, right, bottom); GetWindowRect fills the four
    ''' integers in that order, so reordering the fields would scramble the coordinates.
    ''' </summary>
    Private Structure RECT
        Dim Left_Renamed As Integer
        Dim Top_Renamed As Integer
        Dim Right_Renamed As Integer
        Dim Bottom_Renamed As Integer
    End Structure
    ''' <summary>
    ''' Resizes a combo box so its drop-down can show numitems rows plus two rows of margin, and
    ''' moves it to a fixed vertical position and width. For a combo box, the height given to
    ''' MoveWindow covers the dropped-down list, so the computed height is what sets how many rows
    ''' show without scrolling. Any failure is logged and the box is left as it was.
    ''' </summary>
    Public Sub ResizeCombobox(ByRef whichcombo As Integer, ByVal boxx As System.Windows.Forms.ComboBox, ByRef numitems As Integer)
        MPCWizMain.FNname = "ResizeCombobox"
        Try
            Dim rec As RECT
            Dim lparam As Long
            Dim pnt As POINTAPI
            Dim combowidth As Integer
            combowidth = boxx.Width
            Dim h As Integer = boxx.Handle.ToInt32()
            ' wParam 0 asks for the height of the list items rather than the selection field. For
            ' example, an item height of 16 and numitems 9 give 16 * (9 + 2) = 176 pixels.
            Dim newheight As Integer = SendMessage(h, CB_GETITEMHEIGHT, 0, lparam) * (numitems + 2)
            ' The combo box's current screen position is read so that its left edge can be kept
            ' when it is moved.
            GetWindowRect(boxx.Handle.ToInt32(), rec)
            pnt.x = rec.Left_Renamed
            pnt.Y = rec.Top_Renamed
            ' Converts the combo box's top-left corner from screen coordinates to this form's
            ' client coordinates, which are the coordinates MoveWindow expects for a child
            ' control. Only the converted x is used below.
            ScreenToClient(Me.Handle.ToInt32(), pnt)
            Dim h1 As Integer = boxx.Handle.ToInt32()
            Dim h2 As Integer = CBMajorType.Handle.ToInt32()
            ' whichcombo 1 places the box at MPCFormsFns.controlpos2 with width 136; any other
            ' value uses controlpos1 with width 254. Neither case keeps the box's original width
            ' or top.
            If whichcombo = 1 Then
                MoveWindow(boxx.Handle.ToInt32(), pnt.x, MPCFormsFns.controlpos2, 136, newheight, 1)
            Else
                MoveWindow(boxx.Handle.ToInt32(), pnt.x, MPCFormsFns.controlpos1, 254, newheight, 1)
            End If
        Catch ex As System.Exception
            Logerrormessage("E1", "ResizeCombobox")
        End Try
    End Sub

#Region "Private Sub FormChartTypesNew_FormClosed"

	''' <summary>
	''' Closing the window ends the run the same way the Cancel button does, through
	''' MPCFormsFns.CleanupAndEnd.
	''' </summary>
	Private Sub FormChartTypesNew_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MPCFormsFns.CleanupAndEnd()
    End Sub
#End Region

#Region "Private Sub FormChartTypesNew_Load"

	Private Sub FormChartTypesNew_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The initialized flag is cleared first so that the SelectedIndexChanged handlers ignore
        ' the many combo-box changes made while the lists are filled below.
        MPCFormsFns.bChartTypesInitialized = False
        MPCWizMain.FNname = "frmChartTypesNew_Load"

        ' Legend choice is read before anything else so that later steps see the saved value; the
        ' default is "1".
        iShowLegend = Getregistrysettinginteger("iShowLegend", "1")

        Try
            LabelText.Visible = False
            MPCFormsFns.bShowPercentControls = True
            CBExtraList.Visible = False
            Dim objmilestonestemp = MPCFormsFns.objmilestonestemp
            BrasaFen.MPCMain.iOptionalSymbology = 0
            MoveTheForm(Me)
            valuesetalignment = GetValuesetalignmentSetting()
            MPCFormsFns.bChartTypesInitialized = False
            ' Keeps the image Picture1 is showing at load time in picturepub.
            picturepub = Picture1.Image
            iOverrideTitle = Getregistrysettinginteger("iOverrideTitle", "0")
            ' The title page's radio button is synced only if that page has already been
            ' initialized; iOverrideTitle 1 checks "entered", any other value clears it.
            If bTitleInitialized Then
                If iOverrideTitle = 1 Then
                    FormWizardChartTitle.RBEntered.Checked = True
                Else
                    FormWizardChartTitle.RBEntered.Checked = False
                End If
            End If
            FormStartupform.Hide()

            ' Setfields is called with 1 here, while the Next button calls it with 12 and 11.
            Setfields(1)
			MoveTheForm(Me)
            majortypestring = Getregistrysetting("majortypestring", "milestone")
            ptemplatename = Getregistrysetting("ptemplatename", "finishdatesscattered")
            ' A saved template name shorter than five characters is treated as missing. It is
            ' replaced with the default and written back so that the next run starts from a valid
            ' name.
            If Len(ptemplatename) < 5 Then
                ptemplatename = "finishdatesscattered"
                Saveregistrysetting("ptemplatename", ptemplatename)
            End If
			' Any saved name containing "multiplebase" is collapsed to the single key
			' "multiplebaselines". That key is also recorded as origtemplatename and saved as both
			' ptemplatename and lasttemplateused.
			If InStr(ptemplatename, "multiplebase") > 0 Then
				ptemplatename = "multiplebaselines"
                origtemplatename = "multiplebaselines"
				Saveregistrysetting("ptemplatename", ptemplatename)
				Saveregistrysetting("lasttemplateused", ptemplatename)
				CBMinorType.Text = "Multiple Baselines"
            End If
            ' First fill of the template list, using the category read from the registry above;
            ' FirstClicktoChartTypes depends on this list when it checks whether the saved
            ' template belongs to the category.
            AddStringsToSubTypesList()

			bIsFileXML = AreWeOpeninganXMLfile()
            ' Unless the interface type is one of the XML route types, projectinterfacetype is
            ' saved as "build".
            If Not IsAnyXmlRouteType(ProjectInterfaceType) Then Saveregistrysetting("projectinterfacetype", "build")

            ' Category captions; AddStringsToSubTypesList maps each one, once normalized by
            ' FixedUpText, to its template list.
            CBMajorType.Items.Add("Top Templates")
            CBMajorType.Items.Add("Gantt")
			CBMajorType.Items.Add("Stoplight")
            CBMajorType.Items.Add("Milestone")
			CBMajorType.Items.Add("Presentation")
			CBMajorType.Items.Add("Earned Value")

            ' The Resource category is offered only when the opened file is not XML.
            If (Not bIsFileXML) Then CBMajorType.Items.Add("Resource")
			CBMajorType.Items.Add("Status")
			CBMajorType.Items.Add("Dashboard")
			CBMajorType.Items.Add("Legacy")

			SetControlsForBuiltInAndCoded()

            ' Combo boxes are set up only after both category lists and the built-in and coded
            ' controls have been prepared.
            Setcomboboxes()
			CBMajorType.Visible = False
			CBMinorType.Visible = False
			CBMajorType.Visible = True
			CBMinorType.Visible = True
			Setcolumnfields()

            Getsettemplatesettings()

            FormStartupform.Hide()

            ' Restores or defaults the template selection, rebuilds the list and loads the
            ' template before the flag below enables the handlers.
            FirstClicktoChartTypes()

            ' Setting the flag here, before the resource and page-size steps, means the selection
            ' handlers are active even if a later step throws.
            MPCFormsFns.bChartTypesInitialized = True ' this should be left here in case there is any error

            ' The single-resource template needs a resource name, so the extra list is shown and
            ' filled from the project's resources; other templates hide it.
            If ptemplatename = "singleresource" Then
                LabelText.Visible = True
                LabelText.Text = "Resource Name"
                CBExtraList.Visible = True
                mpcFileOps.GetResources(objproject)
            Else
                LabelText.Visible = False
                CBExtraList.Visible = False
            End If
			' Lines per page come from the loaded template object and are saved so that the layout
			' page can read them.
			LinesPerPage = CInt(CStr(objmilestonestemp.GetLinesPerPage))
            Saveregistrysetting("linesperpage", CStr(LinesPerPage))

            MPCFormsFns.bChartTypesInitialized = True ' this should be left here in case there is any error

            ' Sets the template caption, help topic and CurrentHelpString, which the next line
            ' copies into the description box.
            Setcomboboxcaptiontextandhelptopics()

            TXTChartDescription.Text = CurrentHelpString
            ShowPreview3()
            SetControlsForBuiltInAndCoded()
            ' Clears only the local reference; MPCFormsFns.objmilestonestemp itself is not
            ' changed.
            objmilestonestemp = Nothing
        Catch ex As System.Exception
            Logerrormessage("E1", "frmChartTypes_Load")
        End Try
    End Sub
#End Region

#Region "Private Function IsTimephasedEvTemplate"
	''' <summary>
	''' Tells whether a template name belongs to the earned-value group that takes the value-set
	''' alignment choice shown in CBEV. The name is normalized with FixedUpText first, so a caption
	''' such as "Graph On Schedule (timephased)" and the stored key match the same labels. Both the
	''' plain and the "(timephased)" form of each chart are accepted, plus the two dashboard
	''' templates. Any other name, including an empty one, returns False.
	''' </summary>
	Private Function IsTimephasedEvTemplate(ByVal name As String) As Boolean
		Select Case FixedUpText(name)

            Case "graphonschedule",
                 "graphonschedule(timephased)",
                 "graphbelowschedule",
                 "graphbelowschedule(timephased)",
                 "performanceindicators(timephased)",
                 "currentvsexpectedcosts(timephased)",
                 "evplusremainingfunds(timephased)",
                 "eacprojectioncone",
                 "eacprojectioncone(timephased)",
                 "incrementalcpispi",
                 "incrementalcpispi(timephased)",
                 "tcpivscpi",
                 "tcpivscpi(timephased)",
                 "earnedvaluedashboard",
                 "condensedearnedvalue"
				Return True
			Case Else
				Return False
		End Select
	End Function

#End Region


#Region "Public Sub FirstClicktoChartTypes"
	''' <summary>
	''' Restores the last template when the wizard page is first entered. A saved name that is too
	''' short, that is not in the list AddStringsToSubTypesList built, or that is custom or coded
	''' falls back to the milestone category and the "finishdatesscattered" template. It then
	''' rebuilds the list for the resulting category and loads that template's file.
	''' </summary>
	Public Sub FirstClicktoChartTypes()
        MPCWizMain.FNname = "FirstClicktoChartTypes"
        Try

            MPCWizMain.majortypestring = "milestone"
            ptemplatename = Getregistrysetting("ptemplatename", "finishdatesscattered")
            majortypestring = Getregistrysetting("majortypestring", "milestone")
            ' A saved template name shorter than five characters is treated as absent, as in Load.
            If Len(ptemplatename) < 5 Then
                majortypestring = "milestone"
                ptemplatename = "finishdatesscattered"
            End If
            ' This check runs against the template list that is filled at this moment. In the
            ' fallback branch the default names are not saved to the registry; only the accepted
            ' branch below saves.
            If Iscurrenttemplateinthiscategory(MPCWizMain.ptemplatename) = False Then
                'we are going to show the default chart 
                majortypestring = "milestone"
                ptemplatename = "finishdatesscattered"
            Else
                Saveregistrysetting("ptemplatename", ptemplatename)
                Saveregistrysetting("majortypestring", majortypestring)
                ' Captions are built from the stored keys, with "Milestone" and "Finish Dates
                ' Scattered" used when no caption can be built.
                CBMajorType.Text = GetFullUpperCaseText(majortypestring, "Milestone")
                CBMinorType.Text = GetFullUpperCaseText(ptemplatename, "Finish Dates Scattered")
                ' Custom templates cannot be shown here, so the captions and template revert to
                ' the milestone default. majortypestring itself stays "custom" until the list is
                ' rebuilt.
                If majortypestring = "custom" Then
                    CBMajorType.Text = "Milestone"
                    CBMinorType.Text = "Finish Dates Scattered"
                    ptemplatename = "finishdatesscattered"
                End If
                ' Coded templates also revert to the milestone default, and this time both keys
                ' are saved so that the next run starts from the default.
                If IsCodedTemplateName(MPCWizMain.ptemplatename) Then
                    CBMajorType.Text = "Milestone"
                    CBMinorType.Text = "Finish Dates Scattered"
                    majortypestring = "milestone"
                    ptemplatename = "finishdatesscattered"
                    Saveregistrysetting("ptemplatename", ptemplatename)
                    Saveregistrysetting("majortypestring", majortypestring)

                End If
            End If
            ' Rebuilds the template list for the category settled above, so the list matches the
            ' template about to be loaded.
            AddStringsToSubTypesList()
            'current template name
            mpcFileOps.LoadTemplate2((ptemplatename))

            ' The alignment box appears only for timephased earned-value templates and only when
            ' the file is not flagged as P6 XML. It is never hidden here;
            ' CBMinorType_SelectedIndexChanged hides it on each new choice.
            If IsTimephasedEvTemplate(MPCWizMain.ptemplatename) AndAlso Not bIsFileP6XML Then
                CBEV.Visible = True
                LabelEVText.Visible = True
                CBEV.Text = GetValuesetalignmentSetting()
            End If

        Catch ex As System.Exception
            Logerrormessage("E1", "FirstClicktoChartTypes")
        End Try
    End Sub
#End Region

#Region "Private Sub CBMajorType_SelectedIndexChanged"
	''' <summary>
	''' Switches the template list to the newly chosen category. The new category is saved and the
	''' preview is marked stale, but no template is loaded here; loading happens when the template
	''' combo box changes.
	''' </summary>
	Private Sub CBMajorType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CBMajorType.SelectedIndexChanged
        ' Events raised while the page is hidden, such as during Load, are ignored.
        If Not Me.Visible Then Return
        ' A new category drops any color theme chosen on the color page, but only once that page
        ' exists.
        If MPCFormsFns.bFinalOptions2Initialized Then
            FormWizardColorTheme.CBcolortheme.Text = "none"
        End If

        MPCWizMain.FNname = "frmChartTypes_MajorType_SelectedIndexChanged"
        MPCWizMain.BUsingCustomConstructTemplate = False
        Dim s1 As String
		Try
            MPCWizMain.FNname = "frm_chartTypes_MajorType_SelectedIndexChanged"
            ' Changes made while Load is still filling the lists are ignored.
            If Not MPCFormsFns.bChartTypesInitialized Then
                Return
            End If
            CBMinorType.Items.Clear()
			MPCFormsFns.bNeedtoShowPreview = True
            ' The category key is the fixed-up caption, e.g. "Earned Value" becomes the key that
            ' AddStringsToSubTypesList matches as "earnedvalue".
            MPCWizMain.majortypestring = FixedUpText(CBMajorType.Text)
            Saveregistrysetting("majortypestring", MPCWizMain.majortypestring)
			AddStringsToSubTypesList()
            ' Shows or hides the milestone roll-up check box for the new category, which also
            ' unchecks and saves 0 when the category is not milestone.
            ShowRollUpForCategory()
            s1 = Trim(LCase(CBMajorType.Text))
			s1 = FixedUpText(s1)

            MPCFormsFns.bNeedtoShowPreview = True
        Catch ex As System.Exception
            Logerrormessage("E1", "frmChartTypes_MajorType_SelectedIndexChanged")
        End Try
    End Sub
#End Region

#Region "Public Sub AddStringsToSubTypesList"
	''' <summary>
	''' Fills the template combo box for the category in MPCWizMain.majortypestring. Each branch
	''' sets the category caption, a display row count and the template captions. Which captions are
	''' added depends on bIsFileXML and bIsFileP6XML. The current template is then selected if its
	''' normalized name is in the new list; otherwise a fixed default for that category is chosen.
	''' Setting CBMinorType.Text to a listed caption can select that entry and raise
	''' CBMinorType_SelectedIndexChanged, which that handler filters through its Visible and
	''' bChartTypesInitialized checks.
	''' </summary>
	Public Sub AddStringsToSubTypesList()
        MPCWizMain.FNname = "AddStringsToSubTypesList"
        ' Keys are normalized so that captions, stored keys and aliases such as "summary" or
        ' "special" all reach the same branch.
        Dim mname As String = FixedUpText(MPCWizMain.majortypestring)


		' Clearing first means the membership checks below see only this category's templates.
		CBMinorType.Items.Clear()
		Try
		' Any error while filling is logged, and the code after End Try still runs.
		Select Case mname
			Case "toptemplates"
				CBMajorType.Text = "Top Templates"
				numItemsToDisplay = 9
				CBMinorType.Items.Add("Finish Dates Scattered")
				CBMinorType.Items.Add("Finish Dates")
				CBMinorType.Items.Add("Basic Gantt")
				CBMinorType.Items.Add("Basic Gantt2")
				CBMinorType.Items.Add("Basic Gantt3")
				CBMinorType.Items.Add("Basic Gantt4")
				CBMinorType.Items.Add("Presentation Timeline")
                If (Not bIsFileXML) Then CBMinorType.Items.Add("Birds on the Wire")
                CBMinorType.Items.Add("Status Colored Bar Chart")
                ' The 14-point scorecard is offered for non-XML files, or for P6 XML files when
                ' P6MultiProjectSelected is False; other XML files do not get it.
                If Not bIsFileXML OrElse (bIsFileP6XML AndAlso Not P6MultiProjectSelected()) Then
                    CBMinorType.Items.Add("DCMA 14-Point Scorecard")
                End If

                ' Iscurrenttemplateinthiscategory compares normalized names, so a stored key such
                ' as "basicgantt" matches the caption "Basic Gantt".
                If Iscurrenttemplateinthiscategory((MPCWizMain.ptemplatename)) Then
                    CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                Else
                    CBMinorType.Text = "Finish Dates Scattered"
                End If
            ' Unlike the Top Templates branch, this one also enables Next and applies
            ' Setsubcolumnsettings.
            Case "milestone"
                CBMajorType.Text = "Milestone"
                WIZNEXTBUTTON.Enabled = True
                Setsubcolumnsettings()
                numItemsToDisplay = 12
                CBMinorType.Items.Add("Finish Dates Scattered")
                CBMinorType.Items.Add("Finish Dates Rolled Up")
                CBMinorType.Items.Add("Finish Dates")
                CBMinorType.Items.Add("Status Coded Finish Dates")
                CBMinorType.Items.Add("Status Coded Finish Dates Scattered")
                CBMinorType.Items.Add("Date Comparison")
                CBMinorType.Items.Add("Finish vs Baseline")
                CBMinorType.Items.Add("Finish Dates Plus Status")

                If Iscurrenttemplateinthiscategory((MPCWizMain.ptemplatename)) Then
                    CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                Else
                    CBMinorType.Text = "Finish Dates Scattered"
                End If

            ' The XML and non-XML lists are the same except that "Multiple Baselines" is added
            ' only for non-XML files.
            Case "gantt"
                CBMajorType.Text = "Gantt"
                WIZNEXTBUTTON.Enabled = True
                Setsubcolumnsettings()
                If bIsFileXML Then
                    numItemsToDisplay = 9
                    CBMinorType.Items.Add("Basic Gantt")
                    CBMinorType.Items.Add("Status Colored Bar Chart")
                    CBMinorType.Items.Add("Basic Gantt2")
                    CBMinorType.Items.Add("Basic Gantt3")
                    CBMinorType.Items.Add("Basic Gantt4")
                    CBMinorType.Items.Add("Basic Gantt5")
                    CBMinorType.Items.Add("Basic Gantt6")
                    CBMinorType.Items.Add("Basic Gantt7")
                    CBMinorType.Items.Add("Basic Gantt8")
                    CBMinorType.Items.Add("Critical Path Only")
                    CBMinorType.Items.Add("Detailed Gantt")
                    CBMinorType.Items.Add("Finish Variance")
                    CBMinorType.Items.Add("Roadmap")
                    CBMinorType.Items.Add("Wall Sized Gantt")
                Else
                    numItemsToDisplay = 9
                    CBMinorType.Items.Add("Basic Gantt")
                    CBMinorType.Items.Add("Status Colored Bar Chart")
                    CBMinorType.Items.Add("Basic Gantt2")
                    CBMinorType.Items.Add("Basic Gantt3")
                    CBMinorType.Items.Add("Basic Gantt4")
                    CBMinorType.Items.Add("Basic Gantt5")
                    CBMinorType.Items.Add("Basic Gantt6")
                    CBMinorType.Items.Add("Basic Gantt7")
                    CBMinorType.Items.Add("Basic Gantt8")
                    CBMinorType.Items.Add("Critical Path Only")
                    CBMinorType.Items.Add("Detailed Gantt")
                    CBMinorType.Items.Add("Finish Variance")
                    CBMinorType.Items.Add("Roadmap")
                    CBMinorType.Items.Add("Wall Sized Gantt")
                    CBMinorType.Items.Add("Multiple Baselines")
                End If
                If Iscurrenttemplateinthiscategory((MPCWizMain.ptemplatename)) Then
                    CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                Else
                    CBMinorType.Text = "Basic Gantt"
                End If

            ' "summary" is accepted as an alias and shown as Presentation. XML files get only the
            ' two timeline templates; other files get seven.
            Case "summary", "presentation"
                CBMajorType.Text = "Presentation" 'Was Summary
                WIZNEXTBUTTON.Enabled = True
                Setsubcolumnsettings()
                If bIsFileXML Then
                    numItemsToDisplay = 2
                    CBMinorType.Items.Add("Presentation Timeline")
                    CBMinorType.Items.Add("Presentation Timeline-Angled Text")
                Else
                    numItemsToDisplay = 9
                    CBMinorType.Items.Add("Presentation Timeline")
                    CBMinorType.Items.Add("Presentation Timeline-Angled Text")
                    CBMinorType.Items.Add("Birds on the Wire")
                    CBMinorType.Items.Add("Top Level With Cost Plus Work")
                    CBMinorType.Items.Add("Cost Summary With Graph")
                    CBMinorType.Items.Add("Space Saver")
                    CBMinorType.Items.Add("Scatter Chart")
                End If

                If Iscurrenttemplateinthiscategory((MPCWizMain.ptemplatename)) Then
                    CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                Else
                    If bIsFileXML Then
                        CBMinorType.Text = "Presentation Timeline"
                    Else
                        CBMinorType.Text = "Presentation Timeline"
                    End If
                End If

            ' P6 XML files get the ten timephased and dashboard templates; other XML files get
            ' only the three dashboard and percentage-bar templates; non-XML files get all eleven.
            ' The default is "Graph On Schedule (timephased)" except for the other-XML case, which
            ' defaults to "Earned Value Dashboard".
            Case "earnedvalue"
                CBMajorType.Text = "Earned Value"
                WIZNEXTBUTTON.Enabled = True
                Setsubcolumnsettings()
                numItemsToDisplay = 12
                If bIsFileP6XML Then
                    CBMinorType.Items.Add("Graph On Schedule (timephased)")
                    CBMinorType.Items.Add("Graph Below Schedule (timephased)")
                    CBMinorType.Items.Add("Performance Indicators (timephased)")
                    CBMinorType.Items.Add("Current Vs Expected Costs (timephased)")
                    CBMinorType.Items.Add("EV Plus Remaining Funds (timephased)")
                    CBMinorType.Items.Add("EAC Projection Cone (timephased)")
                    CBMinorType.Items.Add("Incremental CPI SPI (timephased)")
                    CBMinorType.Items.Add("TCPI Vs CPI (timephased)")
                    CBMinorType.Items.Add("Earned Value Dashboard")
                    CBMinorType.Items.Add("Condensed Earned Value")

                    If Iscurrenttemplateinthiscategory((MPCWizMain.ptemplatename)) Then
                        CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                    Else
                        CBMinorType.Text = "Graph On Schedule (timephased)"
                    End If
                ElseIf bIsFileXML Then
                    CBMinorType.Items.Add("Earned Value Dashboard")
                    CBMinorType.Items.Add("Condensed Earned Value")
                    CBMinorType.Items.Add("EV SPI Percentage Bar")
                    If Iscurrenttemplateinthiscategory((MPCWizMain.ptemplatename)) Then
                        CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                    Else
                        CBMinorType.Text = "Earned Value Dashboard"
                    End If
                Else
                    CBMinorType.Items.Add("Graph On Schedule (timephased)")
                    CBMinorType.Items.Add("Graph Below Schedule (timephased)")
                    CBMinorType.Items.Add("Performance Indicators (timephased)")
                    CBMinorType.Items.Add("Current Vs Expected Costs (timephased)")
                    CBMinorType.Items.Add("EV Plus Remaining Funds (timephased)")
                    CBMinorType.Items.Add("EAC Projection Cone (timephased)")
                    CBMinorType.Items.Add("Incremental CPI SPI (timephased)")
                    CBMinorType.Items.Add("TCPI Vs CPI (timephased)")
                    CBMinorType.Items.Add("Earned Value Dashboard")
                    CBMinorType.Items.Add("Condensed Earned Value")
                    CBMinorType.Items.Add("EV SPI Percentage Bar")
                    If Iscurrenttemplateinthiscategory((MPCWizMain.ptemplatename)) Then
                        CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                    Else
                        CBMinorType.Text = "Graph On Schedule (timephased)"
                    End If
                End If

            ' This branch has no XML variant; Load offers the Resource category only for non-XML
            ' files.
            Case "resource"
                CBMajorType.Text = "Resource"
                WIZNEXTBUTTON.Enabled = True
                numItemsToDisplay = 8
                Setsubcolumnsettings()
                CBMinorType.Items.Add("Resource Summary")
                CBMinorType.Items.Add("Tasks By Resource")
                CBMinorType.Items.Add("Unstarted Tasks By Resource")
                CBMinorType.Items.Add("Tasks By Resource 2")
                CBMinorType.Items.Add("Single Resource")
                CBMinorType.Items.Add("Work Variance")
                CBMinorType.Items.Add("Tasks By Resource Detailed")
                CBMinorType.Items.Add("Overallocated")

                If Iscurrenttemplateinthiscategory((MPCWizMain.ptemplatename)) Then
                    CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                Else
                    CBMinorType.Text = "Resource Summary"
                End If


            ' XML files get eight templates and default to "Project Status Report"; non-XML files
            ' get eleven and default to "Status Stoplight".
            Case "status"
                CBMajorType.Text = "Status"
                WIZNEXTBUTTON.Enabled = True
                Setsubcolumnsettings()
                numItemsToDisplay = 7
                If bIsFileXML Then
                    CBMinorType.Items.Add("Slip Chart")
                    CBMinorType.Items.Add("Top Level Tasks")
                    CBMinorType.Items.Add("Weekly Status Report")
                    CBMinorType.Items.Add("Cost Account Plan")
                    CBMinorType.Items.Add("Project Status Report")
                    CBMinorType.Items.Add("Status Coded Finish Dates")
                    CBMinorType.Items.Add("Status Coded Finish Dates Scattered")
                    CBMinorType.Items.Add("Status Colored Bar Chart")

                    If Iscurrenttemplateinthiscategory(MPCWizMain.ptemplatename) Then
                        CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                    Else
                        CBMinorType.Text = "Project Status Report"
                    End If
                Else
                    CBMinorType.Items.Add("Slip Chart")
                    CBMinorType.Items.Add("Status Stoplight")
                    CBMinorType.Items.Add("Slipping Tasks")
                    CBMinorType.Items.Add("Top Level Tasks")
                    CBMinorType.Items.Add("Unstarted Tasks")
                    CBMinorType.Items.Add("Weekly Status Report")
                    CBMinorType.Items.Add("Cost Account Plan")
                    CBMinorType.Items.Add("Project Status Report")
                    CBMinorType.Items.Add("Status Coded Finish Dates")
                    CBMinorType.Items.Add("Status Coded Finish Dates Scattered")
                    CBMinorType.Items.Add("Status Colored Bar Chart")
                    If Iscurrenttemplateinthiscategory(MPCWizMain.ptemplatename) Then
                        CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                    Else
                        CBMinorType.Text = "Status Stoplight"
                    End If

                End If
            ' The scorecard rule is the same as in Top Templates.
            Case "dashboard"
                CBMajorType.Text = "Dashboard"
                WIZNEXTBUTTON.Enabled = True
				Setsubcolumnsettings()
                numItemsToDisplay = 5
                CBMinorType.Items.Add("Project Dashboard")
                CBMinorType.Items.Add("Earned Value Dashboard")
                CBMinorType.Items.Add("Project Funding Dashboard")
                CBMinorType.Items.Add("Dashboard Summary Chart")
                CBMinorType.Items.Add("Dashboard Chart 4")
                CBMinorType.Items.Add("Dashboard Chart 5")
                CBMinorType.Items.Add("Status Colored Bar Chart")
                If Not bIsFileXML OrElse (bIsFileP6XML AndAlso Not P6MultiProjectSelected()) Then
                    CBMinorType.Items.Add("DCMA 14-Point Scorecard")
                End If

                If Iscurrenttemplateinthiscategory(MPCWizMain.ptemplatename) Then
                    CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                Else
                    CBMinorType.Text = "Project Dashboard"
                End If

            ' "special" is accepted as an alias and shown as Legacy. Five templates are added only
            ' for non-XML files, which is why the default differs by file type.
            Case "legacy", "special"
                CBMajorType.Text = "Legacy"
                WIZNEXTBUTTON.Enabled = True
                numItemsToDisplay = 12
                Setsubcolumnsettings()
                CBMinorType.Items.Add("Critical Tasks")
                CBMinorType.Items.Add("No Columns")
                CBMinorType.Items.Add("Baseline Plus Actuals With Status")
                CBMinorType.Items.Add("Zero Duration Tasks")
                CBMinorType.Items.Add("Project Report")
                CBMinorType.Items.Add("Compact Gantt")
                CBMinorType.Items.Add("Status Line")
                CBMinorType.Items.Add("Finish Variance 2")
                If Not bIsFileXML Then
                    CBMinorType.Items.Add("Compact Sequential Tasks")
                    CBMinorType.Items.Add("Condensed Finish Dates")
                    CBMinorType.Items.Add("Multiple Projects To Do List")
                    CBMinorType.Items.Add("Work Remaining Vs Money Remaining")
                    CBMinorType.Items.Add("Percent Complete Bar Graph")
                End If
                ' For XML files the fallback is "Critical Tasks", because "Work Remaining Vs Money
                ' Remaining" is not in their list.
                If Iscurrenttemplateinthiscategory(MPCWizMain.ptemplatename) Then
                    CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                ElseIf bIsFileXML Then
                    CBMinorType.Text = "Critical Tasks"
                Else
                    CBMinorType.Text = "Work Remaining Vs Money Remaining"
                End If


            ' Accepts both "stoplight" and "stoplightchart". Non-XML files get all thirteen
            ' stoplight templates.
            Case "stoplight", "stoplightchart"
                CBMajorType.Text = "Stoplight"
                WIZNEXTBUTTON.Enabled = True
                Setsubcolumnsettings()

                If Not bIsFileXML Then
                    numItemsToDisplay = 12
                    CBMinorType.Items.Add("Stoplight Indicators")
                    CBMinorType.Items.Add("Cost and Schedule Stoplight")

                    CBMinorType.Items.Add("Finish Dates Plus Status")
                    CBMinorType.Items.Add("Status Stoplight")
                    CBMinorType.Items.Add("Stoplight Variety")
                    CBMinorType.Items.Add("Stoplight Using a Number Field")
                    CBMinorType.Items.Add("Roadmap with Indicators")
                    CBMinorType.Items.Add("Remaining Duration")
                    CBMinorType.Items.Add("Cost Variance 1")
                    CBMinorType.Items.Add("Cost Variance 2")
                    CBMinorType.Items.Add("Finish Variance 2")
                    CBMinorType.Items.Add("Variance Stoplights")
                    CBMinorType.Items.Add("Variance Stoplights 2")

                    If Iscurrenttemplateinthiscategory(MPCWizMain.ptemplatename) Then
                        CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                    Else
                        CBMinorType.Text = "Stoplight Indicators"
                    End If
                Else
                    ' For XML files, P6 XML adds five stoplight templates, while other XML files
                    ' get "Stoplight Using a Number Field" instead. Both get the
                    ' remaining-duration and variance templates.
                    numItemsToDisplay = 12
                    CBMinorType.Items.Add("Stoplight Indicators")
                    If bIsFileP6XML Then
                        CBMinorType.Items.Add("Status Stoplight")
                    End If
                    If bIsFileP6XML Then
                        CBMinorType.Items.Add("Cost and Schedule Stoplight")
                    End If
                    If bIsFileP6XML Then
                        CBMinorType.Items.Add("Finish Dates Plus Status")
                    End If
                    If bIsFileP6XML Then
                        CBMinorType.Items.Add("Roadmap with Indicators")
                    End If
                    If bIsFileP6XML Then
                        CBMinorType.Items.Add("Stoplight Variety")
                    End If

                    If Not bIsFileP6XML Then
                        CBMinorType.Items.Add("Stoplight Using a Number Field")
                    End If
                    CBMinorType.Items.Add("Remaining Duration")

                    CBMinorType.Items.Add("Cost Variance 1")
                    CBMinorType.Items.Add("Cost Variance 2")
                    CBMinorType.Items.Add("Finish Variance 2")
                    CBMinorType.Items.Add("Variance Stoplights")
                    CBMinorType.Items.Add("Variance Stoplights 2")

                    If Iscurrenttemplateinthiscategory(MPCWizMain.ptemplatename) Then
                        CBMinorType.Text = GetFullUpperCaseText(MPCWizMain.ptemplatename, MPCWizMain.ptemplatename)
                    Else
                        CBMinorType.Text = "Stoplight Indicators"
                    End If
                End If

            ' Any unrecognized category key falls back to a seven-entry milestone list with
            ' "Finish Dates Scattered" selected. Unlike the named branches, this one neither
            ' enables Next nor calls Setsubcolumnsettings.
            Case Else
                CBMajorType.Text = "Milestone"
                numItemsToDisplay = 8
                CBMinorType.Items.Add("Finish Dates Scattered")
                CBMinorType.Items.Add("Finish Dates Rolled Up")
                CBMinorType.Items.Add("Finish Dates")
                CBMinorType.Items.Add("Status Coded Finish Dates")
                CBMinorType.Items.Add("Status Coded Finish Dates Scattered")
                CBMinorType.Items.Add("Date Comparison")
                CBMinorType.Items.Add("Finish Dates Plus Status")
                CBMinorType.Text = "Finish Dates Scattered"
        End Select
        Catch ex As System.Exception
            Logerrormessage("E1", "AddStringsToSubTypesList")
        End Try
        ' When the current template is the one recorded as origtemplatename, the category box
        ' shows the stored key itself. For example, it shows "gantt" rather than the caption
        ' "Gantt".
        If origtemplatename = MPCWizMain.ptemplatename Then
            CBMajorType.Text = MPCWizMain.majortypestring
        End If
    End Sub
#End Region

#Region "Private Sub CBEV_SelectedIndexChanged"
    ''' <summary>
    ''' Saves the value-set alignment whenever a non-blank entry is chosen after the page has been
    ''' initialized and shown.
    ''' </summary>
    Private Sub CBEV_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBEV.SelectedIndexChanged
        If Not Me.Visible Then Return
        If MPCFormsFns.bChartTypesInitialized Then
            If Len(Trim(CBEV.Text)) > 0 Then

                valuesetalignment = CBEV.Text
                SaveValuesetalignmentSetting(CBEV.Text)

            End If
        End If
    End Sub
#End Region

#Region "Private Sub CBMinorType_SelectedIndexChanged"
	''' <summary>
	''' Handles a new template choice. It resets the option controls, derives and saves the template
	''' key from the caption, then re-shows the controls the template needs. It then loads the
	''' template file, copies the template's page size and lines per page into shared state and the
	''' registry, and redraws the preview. A failed template load shows a message and stops before
	''' the page size is read and the preview is redrawn.
	''' </summary>
	Private Sub CBMinorType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CBMinorType.SelectedIndexChanged
        If Not Me.Visible Then Return
        If MPCFormsFns.bFinalOptions2Initialized Then
            FormWizardColorTheme.CBcolortheme.Text = "none"
        End If
        MPCWizMain.FNname = "frm_chartTypes_MinorType_SelectedIndexChanged"
        ' Column fields and the custom-construct flag are cleared so that the new template's own
        ' settings apply.
        bColumnFieldsSet = False
        MPCWizMain.BUsingCustomConstructTemplate = False
        MPCWizMain.FNname = "frmChartTypes_MinorType_SelectedIndexChanged"
        If MPCFormsFns.bChartTypesInitialized Then

            Try
                ' Every extra control starts hidden; the Select Case below turns back on only the
                ' ones the chosen template uses.
                BTNOptions.Visible = False
                LabelText.Visible = False
                CBExtraList.Visible = False
                CBEV.Visible = False
                LabelEVText.Visible = False
                MPCFormsFns.bNeedtoShowPreview = True
                If Not MPCFormsFns.bChartTypesInitialized Then Return
                ' The category is copied as its display caption, not fixed up, unlike the category
                ' handler.
                MPCWizMain.majortypestring = CBMajorType.Text
                'this is the only way to get the minor type chart name that has to be sent to the shell macros
                MPCWizMain.ptemplatename = FixedUpText(CBMinorType.Text)
                ' minortypestring is saved even when empty, but ptemplatename is saved only when
                ' non-empty, so a blank caption never erases the last real template key.
                Saveregistrysetting("minortypestring", MPCWizMain.ptemplatename)
                If Len(MPCWizMain.ptemplatename) > 0 Then
                    Saveregistrysetting("ptemplatename", MPCWizMain.ptemplatename)
                End If
                ' Column setup is reset before Setcomboboxcaptiontextandhelptopics normalizes the
                ' key and sets the caption and help text for the new template.
                Resetcolumns()
                Setcomboboxcaptiontextandhelptopics()

                SetControlsForBuiltInAndCoded()
                ' Template-specific controls. The options button serves "multiplebaselines" and
                ' both percentage-bar keys. The resource name list is shown only for non-XML
                ' files.
                Select Case ptemplatename
                    Case "multiplebaselines"
                        BTNOptions.Visible = True
                    Case "singleresource"
                        If Not bIsFileXML Then
                            LabelText.Visible = True
                            LabelText.Text = "Resource Name"
                            CBExtraList.Visible = True
                            mpcFileOps.GetResources(objproject)
                        End If
                    Case "evspipercentagebar", "evspipercentagebar(timescaled)"
                        BTNOptions.Visible = True
                    ' The dashboard summary chart labels start symbols with the task name and
                    ' finish symbols with nothing. The text page's combo boxes are updated only if
                    ' that page is initialized; the shared values are always set.
                    Case "dashboardsummarychart"
                        If MPCFormsFns.bChartTextInitialized Then
                            FormWizardAddText.CBStartSymbolTextLine1.Text = "Name"
                            FormWizardAddText.CBFinishSymbolTextLine1.Text = "none"
                        End If
                        StartSymbolTextLine1 = "name"
                        FinishSymbolTextLine1 = "none"
                    ' The alignment box is offered for these earned-value keys except when the
                    ' file is flagged as P6 XML. This list holds only the "(timephased)" forms and
                    ' the two dashboards, while IsTimephasedEvTemplate also accepts the plain
                    ' forms.
                    Case "graphonschedule(timephased)",
                         "graphbelowschedule(timephased)",
                         "performanceindicators(timephased)",
                         "currentvsexpectedcosts(timephased)",
                         "evplusremainingfunds(timephased)",
                         "eacprojectioncone(timephased)",
                         "incrementalcpispi(timephased)",
                         "tcpivscpi(timephased)",
                         "earnedvaluedashboard",
                         "condensedearnedvalue"
                        If bIsFileP6XML Then
                            CBEV.Visible = False
                            LabelEVText.Visible = False
                        Else
                            CBEV.Visible = True
                            LabelEVText.Visible = True
                            CBEV.Text = GetValuesetalignmentSetting()
                        End If

                End Select

            Catch ex As System.Exception
                Logerrormessage("E1", "frmChartTypes_MinorType_SelectedIndexChanged")
            End Try
            ' An exception from the template load or from the caption refresh that follows it is
            ' reported as a missing file, and the handler returns early.
            Try
                'load the template
                mpcFileOps.LoadTemplate2((MPCWizMain.ptemplatename))
                Setcomboboxcaptiontextandhelptopics()
                TXTChartDescription.Text = "this will be the description for this chart type.  Blah Blah Blah and so on"
            Catch ex As System.Exception
                MPCWizMain.DoStandardMessageBox("File: " & MPCFormsFns.customptemplatename & " does not exist.")
                Exit Sub
            End Try
            ' Overwrites the interim description with the help string that
            ' Setcomboboxcaptiontextandhelptopics derived from the template key.
            TXTChartDescription.Text = CurrentHelpString

            ' Page size and lines per page are taken from the newly loaded template and saved; a
            ' parse failure is logged with its message and the rest of the handler continues.
            Try
                MPCWizMain.pagesizex = Smartstringtodouble(objmilestonestemp.getpagewidth)
                MPCWizMain.pagesizey = Smartstringtodouble(objmilestonestemp.getpageheight)
                LinesPerPage = CInt(CStr(objmilestonestemp.GetLinesPerPage))
                Saveregistrysetting("linesperpage", CStr(LinesPerPage))
                Saveregistrysetting("pagesizex", CStr(MPCWizMain.pagesizex))
                Saveregistrysetting("pagesizey", CStr(MPCWizMain.pagesizey))
            Catch s As Exception
                Logerrormessage("E3 - pagesize/linesperpage: " & s.Message, "frmChartTypes_MinorType_SelectedIndexChanged")
            End Try


            Try
                ' The layout page's size boxes are refreshed only if that page has been created.
                If MPCFormsFns.bFinalOptionsInitialized Then
                    FormWizardLayout.TBpagesizex.Text = CStr(MPCWizMain.pagesizex)
                    FormWizardLayout.TBpagesizey.Text = CStr(MPCWizMain.pagesizey)
                End If

            Catch s As Exception
                Logerrormessage("E2", "frmChartTypes_MinorType_SelectedIndexChanged")

            End Try
            MPCFormsFns.bNeedtoShowPreview = True
            ShowPreview3()

        End If
    End Sub
#End Region

#Region "Private Sub CBMinorType_KeyDown"

    ''' <summary>
    ''' Once the page is initialized, any key pressed in the template combo box clears its text.
    ''' </summary>
    Private Sub CBMinorType_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CBMinorType.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Shifts the modifier bits down into a small number: Shift (&H10000) gives 1, Control
        ' (&H20000) gives 2 and Alt (&H40000) gives 4, with combinations adding up.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        MPCWizMain.FNname = "frm_chartTypes_MinorType_KeyDown"
        If MPCFormsFns.bChartTypesInitialized Then
            CBMinorType.Text = ""
        End If
    End Sub
#End Region

#Region "Public Sub Setcomboboxcaptiontextandhelptopics"
    ''' <summary>
    ''' Normalizes the template key, shows its display caption and chooses the help page for it. It
    ''' then sets CurrentHelpString, the Next button and roll-up state, and the fit answer. Keys
    ''' with no case keep the caption equal to the key itself and leave HelpTopicName unchanged from
    ''' the previous template. Errors are logged under "1".
    ''' </summary>
    Public Sub Setcomboboxcaptiontextandhelptopics()
        Try

            Dim p As String = ","
            Replace(MPCWizMain.ptemplatename, p, "")
            ' The key is normalized in place, so every later reader of MPCWizMain.ptemplatename
            ' sees the fixed-up form.
            MPCWizMain.ptemplatename = FixedUpText(MPCWizMain.ptemplatename)

            ' Any key containing "multiplebase" is collapsed to one key, for example
            ' "multiplebaselines3" becomes "multiplebaselines".
            If InStr(MPCWizMain.ptemplatename, "multiplebase") > 0 Then
                MPCWizMain.ptemplatename = "multiplebaselines"
            End If


            ' The raw key is shown first, so an unmatched key is displayed as-is rather than
            ' leaving the previous caption in place.
            CBMinorType.Text = MPCWizMain.ptemplatename

            ' Each case maps the key to its display caption and help page. Where a chart has both
            ' a plain and a "(timephased)" key, both map to the same "(timephased)" caption.
            Select Case MPCWizMain.ptemplatename
                Case "baselineplusactualswithstatus"
                    CBMinorType.Text = "Baseline Plus Actuals With Status"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "basicgantt"
                    CBMinorType.Text = "Basic Gantt"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "basicgantt2"
                    CBMinorType.Text = "Basic Gantt2"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "basicgantt3"
                    CBMinorType.Text = "Basic Gantt3"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "basicgantt4"
                    CBMinorType.Text = "Basic Gantt4"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "basicgantt5"
                    CBMinorType.Text = "Basic Gantt5"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "basicgantt6"
                    CBMinorType.Text = "Basic Gantt6"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "basicgantt8"
                    CBMinorType.Text = "Basic Gantt8"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "basicgantt7"
                    CBMinorType.Text = "Basic Gantt7"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "compactgantt"
                    CBMinorType.Text = "Compact Gantt"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "compactsequentialtasks"
                    CBMinorType.Text = "Compact Sequential Tasks"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Summary_templates.htm"
                Case "condensedearnedvalue"
                    CBMinorType.Text = "Condensed Earned Value"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                Case "condensedfinishdates"
                    CBMinorType.Text = "Condensed Finish Dates"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Summary_templates.htm"
                Case "costaccountplan"
                    CBMinorType.Text = "Cost Account Plan"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Status_templates.htm"
                Case "costandschedulestoplight"
                    CBMinorType.Text = "Cost and Schedule Stoplight"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Stoplight_templates.htm"
                Case "costsummarywithgraph"
                    CBMinorType.Text = "Cost Summary With Graph"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Summary_templates.htm"
                Case "costvariance"
                    CBMinorType.Text = "Cost Variance"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Stoplight_templates.htm"
                Case "costvariance1"
                    CBMinorType.Text = "Cost Variance 1"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Stoplight_templates.htm"
                Case "costvariance2"
                    CBMinorType.Text = "Cost Variance 2"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Stoplight_templates.htm"
                Case "cpispievfields", "cpispievfields(timephased)"
                    CBMinorType.Text = "CPI SPI EV Fields (timephased)"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                Case "criticalpathonly"
                    CBMinorType.Text = "Critical Path Only"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "criticaltasks"
                    CBMinorType.Text = "Critical Tasks"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "currentvsexpectedcosts", "currentvsexpectedcosts(timephased)"
                    CBMinorType.Text = "Current Vs Expected Costs (timephased)"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                Case "dashboardchart4"
                    CBMinorType.Text = "Dashboard Chart 4"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Dashboard_templates.htm"
                Case "dashboardchart5"
                    CBMinorType.Text = "Dashboard Chart 5"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Dashboard_templates.htm"
                Case "dashboardsummarychart"
                    CBMinorType.Text = "Dashboard Summary Chart"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Dashboard_templates.htm"
                Case "datecomparison"
                    CBMinorType.Text = "Date Comparison"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"
                Case "detailedgantt"
                    CBMinorType.Text = "Detailed Gantt"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "dynamicrollup"
                    CBMinorType.Text = "Dynamic Rollup"
                    HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
                Case "earnedvaluedashboard"
                    CBMinorType.Text = "Earned Value Dashboard"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Dashboard_templates.htm"
                Case "evplusremainingfunds", "evplusremainingfunds(timephased)"
                    CBMinorType.Text = "EV Plus Remaining Funds (timephased)"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                Case "evspipercentagebar"
                    CBMinorType.Text = "EV SPI Percentage Bar"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                Case "finishdates"
                    CBMinorType.Text = "Finish Dates"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"
                Case "finishdatesplusstatus"
                    CBMinorType.Text = "Finish Dates Plus Status"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"
                Case "finishdatesrolledup"
                    CBMinorType.Text = "Finish Dates Rolled Up"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"
                Case "finishdatesscattered"
                    CBMinorType.Text = "Finish Dates Scattered"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"
                Case "statuscodedfinishdatesscattered"
                    CBMinorType.Text = "Status Coded Finish Dates Scattered"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"
                Case "finishvsbaseline"
                    CBMinorType.Text = "Finish vs Baseline"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"
                Case "statuscodedfinishdates"
                    CBMinorType.Text = "Status Coded Finish Dates"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"
                Case "finishvariance"
                    CBMinorType.Text = "Finish Variance"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "finishvariance2"
                    CBMinorType.Text = "Finish Variance 2"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"
                Case "slipchart"
                    CBMinorType.Text = "Slip Chart"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"
                Case "graphbelowschedule", "graphbelowschedule(timephased)"
                    CBMinorType.Text = "Graph Below Schedule (timephased)"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                Case "graphonschedule", "graphonschedule(timephased)"
                    CBMinorType.Text = "Graph On Schedule (timephased)"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                Case "eacprojectioncone", "eacprojectioncone(timephased)"
                    CBMinorType.Text = "EAC Projection Cone (timephased)"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                Case "incrementalcpispi", "incrementalcpispi(timephased)"
                    CBMinorType.Text = "Incremental CPI SPI (timephased)"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                Case "tcpivscpi", "tcpivscpi(timephased)"
                    CBMinorType.Text = "TCPI Vs CPI (timephased)"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                ' This case sets only the caption, so HelpTopicName keeps whatever value the
                ' previous template left in it.
                Case "multipleprojectstodolist"
                    CBMinorType.Text = "Multiple Projects To Do List"
                    'skip, nohelpfile
                Case "multiplebaselines"
                    CBMinorType.Text = "Multiple Baselines"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "nocolumns"
                    CBMinorType.Text = "No Columns"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "overallocated"
                    CBMinorType.Text = "Overallocated"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Resource_templates.htm"
                Case "percentcompletebargraph"
                    CBMinorType.Text = "Percent Complete Bar Graph"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Templates (2).htm"
                Case "performanceindicators", "performanceindicators(timephased)"
                    CBMinorType.Text = "Performance Indicators (timephased)"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                Case "performancereview", "performancereview(timephased)"
                    CBMinorType.Text = "Performance Review (timephased)"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                Case "performancereview2", "performancereview2(timephased)"
                    CBMinorType.Text = "Performance Review 2 (timephased)"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Earned_Value_templates.htm"
                Case "presentationtimeline"
                    CBMinorType.Text = "Presentation Timeline"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Summary_templates.htm"
                Case "presentationtimeline-angledtext"
                    CBMinorType.Text = "Presentation Timeline-Angled Text"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Summary_templates.htm"
                Case "projectdashboard"
                    CBMinorType.Text = "Project Dashboard"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Dashboard_templates.htm"
                Case "projectfundingdashboard"
                    CBMinorType.Text = "Project Funding Dashboard"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Dashboard_templates.htm"
                Case "statuscoloredbarchart"
                    CBMinorType.Text = "Status Colored Bar Chart"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Dashboard_templates.htm"
                Case "dcma14-pointscorecard"
                    CBMinorType.Text = "DCMA 14-Point Scorecard"
                    HelpTopicName = "DCMA_Scorecard.htm"
                Case "projectreport"
                    CBMinorType.Text = "Project Report"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"
                Case "projectstatusreport"
                    CBMinorType.Text = "Project Status Report"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Status_templates.htm"
                Case "remainingduration"
                    CBMinorType.Text = "Remaining Duration"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Stoplight_templates.htm"
                Case "resourcesummary"
                    CBMinorType.Text = "Resource Summary"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Resource_templates.htm"
                Case "roadmap"
                    CBMinorType.Text = "Roadmap"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "roadmapwithindicators"
                    CBMinorType.Text = "Roadmap With Indicators"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Stoplight_templates.htm"
                Case "birdsonthewire"
                    CBMinorType.Text = "Birds on the Wire"
                    HelpTopicName = "Microsoft_Project_Import_-_Make_a_swimlane_chart_with_codes.htm"
                Case "scatterchart"
                    CBMinorType.Text = "Scatter Chart"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"
                Case "singleresource"
                    CBMinorType.Text = "Single Resource"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Resource_templates.htm"
                Case "slippingtasks"
                    CBMinorType.Text = "Slipping Tasks"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Status_templates.htm"
                Case "spacesaver"
                    CBMinorType.Text = "Space Saver"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Summary_templates.htm"
                Case "statusline"
                    CBMinorType.Text = "Status Line"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Status_templates.htm"
                Case "statusstoplight"
                    CBMinorType.Text = "Status Stoplight"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Status_templates.htm"
                Case "stoplightindicators"
                    CBMinorType.Text = "Stoplight Indicators"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Stoplight_templates.htm"
                Case "stoplightusinganumberfield"
                    CBMinorType.Text = "Stoplight Using a Number Field"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Stoplight_templates.htm"
                Case "stoplightvariety"
                    CBMinorType.Text = "Stoplight Variety"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Stoplight_templates.htm"
                Case "tasksbyresource"
                    CBMinorType.Text = "Tasks By Resource"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Resource_templates.htm"
                Case "tasksbyresource2"
                    CBMinorType.Text = "Tasks By Resource 2"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Resource_templates.htm"
                Case "tasksbyresourcedetailed"
                    CBMinorType.Text = "Tasks By Resource Detailed"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Resource_templates.htm"
                Case "topleveltasks"
                    CBMinorType.Text = "Top Level Tasks"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Status_templates.htm"
                Case "toplevelwithcostpluswork"
                    CBMinorType.Text = "Top Level With Cost Plus Work"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Summary_templates.htm"
                Case "unstartedtasks"
                    CBMinorType.Text = "Unstarted Tasks"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Status_templates.htm"
                Case "unstartedtasksbyresource"
                    CBMinorType.Text = "Unstarted Tasks By Resource"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Resource_templates.htm"
                Case "variancestoplights"
                    CBMinorType.Text = "Variance Stoplights"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Stoplight_templates.htm"
                Case "variancestoplights2"
                    CBMinorType.Text = "Variance Stoplights 2"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Stoplight_templates.htm"
                Case "wallsizedgantt"
                    CBMinorType.Text = "Wall Sized Gantt"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Gantt_templates.htm"
                Case "weeklystatusreport"
                    CBMinorType.Text = "Weekly Status Report"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Status_templates.htm"
                Case "workremainingvsmoneyremaining"
                    CBMinorType.Text = "Work Remaining Vs Money Remaining"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Templates (2).htm"
                Case "workvariance"
                    CBMinorType.Text = "Work Variance"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Resource_templates.htm"
                Case "zerodurationtasks"
                    CBMinorType.Text = "Zero Duration Tasks"
                    HelpTopicName = "Microsoft_Project_Import_-_Built_in_Milestone_templates.htm"

            End Select
            ' The description is looked up from the normalized key, after any "multiplebase"
            ' collapse.
            CurrentHelpString = ChartTypeDescription(MPCWizMain.ptemplatename)
            ' Disables Next for the scorecard template and refreshes roll-up and icon visibility
            ' for the new key.
            SetLegendBoxForType()
            UpdateFitAnswer()
        Catch ex As System.Exception
            Logerrormessage("1", "setcomboboxcaptiontextandhelptopics")
        End Try
    End Sub
#End Region

#Region "Function Iscurrenttemplateinthiscategory"
    ''' <summary>
    ''' Tells whether the given template name matches any entry now in the template combo box,
    ''' comparing both sides after FixedUpText and lower-casing. It returns False for an empty list
    ''' or when no entry matches. The parameter is ByRef and is replaced with its FixedUpText form
    ''' during the loop, so a plain variable passed without extra parentheses comes back normalized
    ''' when the list has entries. Errors are logged and return False.
    ''' </summary>
    Public Function Iscurrenttemplateinthiscategory(ByRef template As String) As Boolean
        Dim s As String
        Dim i As Integer
        Dim result As Boolean
        result = False
        Try
            MPCWizMain.FNname = "iscurrenttemplateinthiscategory"
            ' Items are zero-based, hence the i - 1. For example, with three entries, i runs 1 to
            ' 3 and reads items 0 to 2.
            For i = 1 To CBMinorType.Items.Count
                s = CBMinorType.Items.Item(i - 1)
                s = FixedUpText(s)
                template = FixedUpText(template)
                If LCase(s) = LCase(template) Then
                    ' Assigning to the function name and exiting returns True; the later Return
                    ' result is reached only when nothing matched.
                    Iscurrenttemplateinthiscategory = True
                    Exit Function
                End If
            Next
        Catch ex As System.Exception
            Logerrormessage("1", "iscurrenttemplateinthiscategory")
        End Try
        Return result
    End Function
#End Region

#Region "Private Sub BTNCancel_Click"
    ''' <summary>
    ''' Ends the run through MPCFormsFns.CleanupAndEnd, the same routine the form-closed handler
    ''' uses.
    ''' </summary>
    Private Sub BTNCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        MPCFormsFns.CleanupAndEnd()

    End Sub
#End Region

#Region "Private Sub Button5_Click"
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
#End Region

#Region "Private Sub BTNOptions_Click"
	''' <summary>
	''' Opens the extra options dialog for the current template: baseline options for
	''' "multiplebaselines" and general chart options for "evspipercentagebar". Any other key,
	''' including "evspipercentagebar(timescaled)", opens nothing.
	''' </summary>
	Private Sub BTNOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNOptions.Click
        Dim temptemplatename As String = FixedUpText(MPCWizMain.majortypestring)
        Select Case MPCWizMain.ptemplatename
            Case "multiplebaselines"
                FormWizardChartTypesBaselineoptions.Show()
            Case "evspipercentagebar"
                FormWizardChartTypesoptions.Show()
        End Select
    End Sub
#End Region

#Region "Private Sub BACKBUTTON_Click"
    ''' <summary>
    ''' Returns to FormMainWindow through Shownewform, which receives this page as the one being
    ''' left.
    ''' </summary>
    Private Sub BACKBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZBACKBUTTON.Click
        newformtoshow = FormMainWindow
        Shownewform(newformtoshow, Me)
    End Sub
#End Region

#Region "Private Sub NEXTBUTTON_Click"
	''' <summary>
	''' Saves the category and template, then prepares the later pages: symbology choices,
	''' earned-value settings, the single-resource name, swim-lane check boxes, layout values and
	''' the legend rules. It then moves to the symbology options page, or to the chart title page
	''' when that dialog is switched off. The preparation block runs twice in a row, and the second
	''' pass sees whatever the first pass changed.
	''' </summary>
	Private Sub NEXTBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZNEXTBUTTON.Click
        Logthis("1", "frmChartTypes_MinorType_NextButton_Click", objmilestones)
        MPCWizMain.FNname = "frmChartTypes_NextButton_Click"
        SetsymbologychoicesEnabledOrDisabled()
        MPCWizMain.FNname = "frm_chartTypes_NextButton_Click"
        SetControlsForBuiltInAndCoded()
        ' The category is taken from the visible caption, so a key that AddStringsToSubTypesList
        ' displayed differently is saved in its fixed-up caption form.
        MPCWizMain.majortypestring = FixedUpText(CBMajorType.Text)
        Saveregistrysetting("majortypestring", MPCWizMain.majortypestring)

        Saveregistrysetting("ptemplatename", MPCWizMain.ptemplatename)
        If bFinalOptionsInitialized Then
            FormWizardChooseSymbology.WIZNEXTBUTTON.Enabled = True
        End If
        Getevspistuff()
        ' The chosen resource name is saved under the key "singleresource", after FixedUpText,
        ' only for that template.
        If ptemplatename = "singleresource" Then
            Dim mname As String = "singleresource"
            Dim contents As String = FixedUpText(CBExtraList.Text)
            Saveregistrysetting(mname, contents)
        End If

        ' On the swim-lane page, matching colors are offered and the baseline option is hidden.
        FormWizardSwimLaneSettings.CHKMatchingColors.Visible = True
        FormWizardSwimLaneSettings.CHKbaseline.Visible = False
        If bSymbologyOptionsInitialized Then
            FormWizardSymbologyOptions.SetControlsOnorOff()
        End If
        MPCWizMain.FNname = "frmChartTypes_NextButton_Click"
        SetsymbologychoicesEnabledOrDisabled()
        MPCWizMain.FNname = "frm_chartTypes_NextButton_Click"
        SetControlsForBuiltInAndCoded()
        If MPCFormsFns.bFinalOptionsInitialized Then
            FormWizardChooseSymbology.WIZNEXTBUTTON.Enabled = True
        End If
        Getevspistuff()
        FormWizardSwimLaneSettings.CHKMatchingColors.Visible = True
        FormWizardSwimLaneSettings.CHKbaseline.Visible = False


        If MPCFormsFns.bSymbologyOptionsInitialized Then
            FormWizardSymbologyOptions.SetControlsOnorOff()
        End If
        ' Copies lines per page, paper size and page size into the layout page, but only once that
        ' page exists.
        Try
            If bFinalOptionsInitialized Then
                FormWizardLayout.UpdownLinesPerPage.Text = CStr(LinesPerPage)
                FormWizardLayout.CBPaperSizes.Text = papersizestring
                FormWizardLayout.TBpagesizex.Text = CStr(MPCWizMain.pagesizex)
                FormWizardLayout.TBpagesizey.Text = CStr(MPCWizMain.pagesizey)
            End If
            ' Both status-coded finish-date templates force the legend on, both in shared state
            ' and in the registry. The legend check box is ticked only if the page holding it is
            ' initialized.
            If LCase(MPCWizMain.ptemplatename & "") = "statuscodedfinishdates" OrElse LCase(MPCWizMain.ptemplatename & "") = "statuscodedfinishdatesscattered" Then
                iShowLegend = 1
                Saveregistrysetting("iShowLegend", "1")
                If bFinalOptions2Initialized Then
                    FormWizardLayout.CHKLegend.Checked = True
                End If
            End If
            Checkcharttextfields()
            If bFinalOptions2Initialized Then

                ' The legend box's visibility and enabled state follow the shared flags. Its
                ' checked state is not touched except for the scattered finish-date template
                ' below.
                FormWizardLayout.CHKLegend.Visible = bShowFinalOptionsOptionalControls
                FormWizardLayout.CHKLegend.Enabled = bformatshowlegend

                ' This template unchecks the legend box even when it was ticked above, since this
                ' test runs later.
                If LCase(MPCWizMain.ptemplatename & "") = "finishdatesscattered" Then
                    FormWizardLayout.CHKLegend.Checked = False
                End If
            End If
        Catch s As System.Exception
            Logerrormessage("E1", "frm_chartTypes_NextButton_Click")

        End Try
        Setfields(12)
        Setfields(11)

        ' The multiple-baselines template skips the symbology options dialog, so Next goes to
        ' FormWizardChartTitle.
        If ptemplatename = "multiplebaselines" Then
            bShowSymbologyOptionsDialog = False
        End If
        Try
            If bFinalOptionsInitialized Then
                FormWizardLayout.UpdownLinesPerPage.Text = CStr(LinesPerPage)
                FormWizardLayout.CBPaperSizes.Text = papersizestring
                FormWizardLayout.TBpagesizex.Text = CStr(MPCWizMain.pagesizex)
                FormWizardLayout.TBpagesizey.Text = CStr(MPCWizMain.pagesizey)
            End If

            If LCase(MPCWizMain.ptemplatename & "") = "statuscodedfinishdates" OrElse LCase(MPCWizMain.ptemplatename & "") = "statuscodedfinishdatesscattered" Then
                iShowLegend = 1
                Saveregistrysetting("iShowLegend", "1")
                If bFinalOptions2Initialized Then
                    FormWizardLayout.CHKLegend.Checked = True
                End If
            End If
            Checkcharttextfields()
            If bFinalOptions2Initialized Then

                FormWizardLayout.CHKLegend.Visible = bShowFinalOptionsOptionalControls
                FormWizardLayout.CHKLegend.Enabled = bformatshowlegend

                If LCase(MPCWizMain.ptemplatename & "") = "finishdatesscattered" Then
                    FormWizardLayout.CHKLegend.Checked = False
                End If
            End If
        Catch s As System.Exception
            Logerrormessage("E1", "frm_chartTypes_NextButton_Click")

        End Try
        Setfields(12)
        Setfields(11)
        If bShowSymbologyOptionsDialog Then
            newformtoshow = FormWizardSymbologyOptions
            Shownewform(newformtoshow, Me)
        Else
            newformtoshow = FormWizardChartTitle
            Shownewform(newformtoshow, Me)
        End If
    End Sub
#End Region

#Region "Private Sub FINISHBUTTON_Click"
	''' <summary>
	''' Builds the chart directly from this page once the user confirms. It applies the
	''' scatter-chart text defaults, saves the category, template, resource name and legend setting,
	''' then hands the project and template object to HandleFinishx. If the user declines the
	''' confirmation, nothing is saved and the page stays visible.
	''' </summary>
	Private Sub FINISHBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZFINISHBUTTON.Click
        If MPCFormsFns.ConfirmMakeChart(Me) = False Then Exit Sub
        Me.Hide()
        ' The scatter chart labels start symbols with the task name and finish symbols with
        ' nothing, both in memory and in the registry.
        If MPCWizMain.ptemplatename = "scatterchart" Then
            MPCWizMain.StartSymbolTextLine1 = "name"
            MPCWizMain.FinishSymbolTextLine1 = "none"
            Saveregistrysetting("StartSymbolTextLine1", MPCWizMain.StartSymbolTextLine1)
            Saveregistrysetting("FinishSymbolTextLine1", MPCWizMain.FinishSymbolTextLine1)

        End If
        Getevspistuff()
        MPCFormsFns.Saveregistrysetting("majortypestring", MPCWizMain.majortypestring)
        Saveregistrysetting("ptemplatename", MPCWizMain.ptemplatename)


        MPCWizMain.FNname = "frm_chartTypesNew_Finish_Click"

        ' As in Next, the resource name is saved only for the single-resource template.
        If MPCWizMain.ptemplatename = "singleresource" Then
            Dim mname As String = "singleresource"
            Dim contents As String = FixedUpText(CBExtraList.Text)
            Saveregistrysetting(mname, contents)
        End If
        iShowLegend = Getregistrysettinginteger("iShowLegend", "1")

        ' majortypestring is saved a second time, now from the fixed-up caption, so the
        ' caption-derived value is the one left in the registry.
        Saveregistrysetting("majortypestring", FixedUpText(CBMajorType.Text))

        ' Chart generation receives the shared project object and MPCFormsFns.objmilestonestemp,
        ' the template object loaded by LoadTemplate2.
        HandleFinishx(objproject, MPCFormsFns.objmilestonestemp)

    End Sub
#End Region

#Region "Private Sub CANCELBUTTON_Click"
    ''' <summary>
    ''' Hides the page before ending the run, so it is not shown while the cleanup runs.
    ''' </summary>
    Private Sub CANCELBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WIZCANCELBUTTON.Click
        Me.Hide()
        MPCFormsFns.CleanupAndEnd()
    End Sub
#End Region

#Region "Private Sub HELPBUTTON_Click"
    ''' <summary>
    ''' Shows help for this page; any failure is logged instead of raised.
    ''' </summary>
    Private Sub HELPBUTTON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        MPCWizMain.FNname = "frmChartTypes_HelpButton"
        Try
            Showthehelp(Me)

        Catch s As System.Exception
            Logerrormessage("E1", "frmChartTypes_HelpButton")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Asks MPCTemplateFit whether the current template suits the loaded project and shows the
    ''' answer. An answer starting with "Yes" uses MPCTheme.Good and any other answer uses
    ''' MPCTheme.Bad. Errors are logged and leave the label unchanged.
    ''' </summary>
    Private Sub UpdateFitAnswer()
        Dim answerText As String
        Try
            answerText = MPCTemplateFit.TemplateFitAnswer(MPCWizMain.ptemplatename, MPCFormsFns.objproject, MPCFormsFns.objmilestonestemp)
            ' Wraps the text inside the group box: width = client width - label left - 6, but at
            ' least 100, and a height of 0 sets no height limit. For example, 400 - 20 - 6 = 374,
            ' while 90 - 10 - 6 = 74 becomes 100.
            LabelAnswerToFit.MaximumSize = New Size(Math.Max(100, GroupBox2.ClientSize.Width - LabelAnswerToFit.Left - 6), 0)
            LabelAnswerToFit.Text = answerText
            LabelAnswerToFit.ForeColor = If(answerText.StartsWith("Yes"), MPCTheme.Good, MPCTheme.Bad)
        Catch ex As System.Exception
            Logerrormessage("E1", "UpdateFitAnswer")
        End Try
    End Sub

    ''' <summary>
    ''' Disables Next for the scorecard template and enables it for every other one, then refreshes
    ''' roll-up and icon visibility. Any error is ignored.
    ''' </summary>
    Private Sub SetLegendBoxForType()
        Try
            ' The ampersand with "" turns a Nothing key into an empty string before lower-casing,
            ' so a missing template simply enables Next.
            Dim notApplicable As Boolean = LCase(MPCWizMain.ptemplatename & "") = "dcma14-pointscorecard"
            WIZNEXTBUTTON.Enabled = Not notApplicable
            ShowRollUpForCategory()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Shows the milestone roll-up check box only for the milestone category, and only when
    ''' MilestoneRollUpHidden is False for the current template. Leaving that category unchecks
    ''' roll-up and saves 0. It then updates the icon field's visibility. Any error is ignored.
    ''' </summary>
    Private Sub ShowRollUpForCategory()
        Try
            ' If() substitutes an empty string when the caption is Nothing, so a missing caption
            ' counts as "not milestone".
            Dim isMilestone As Boolean = FixedUpText(If(CBMajorType.Text, "")) = "milestone"
            CHK_RollUp.Visible = isMilestone AndAlso Not BrasaFen.MPCWizFns.MilestoneRollUpHidden(MPCWizMain.ptemplatename)
            ' The roll-up setting is cleared and saved for every other category, so it cannot
            ' carry over to a chart that does not show the box.
            If Not isMilestone Then
                CHK_RollUp.Checked = False
                iRollUpMilestones = 0
                Saveregistrysetting("iRollUpMilestones", "0")
            End If
            ShowIconForTemplate()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' True while RestoreIconField rebuilds the icon list; CB_Icon_SelectedIndexChanged checks it
    ''' so the rebuild does not overwrite the saved field.
    ''' </summary>
    Private mLoadingIconField As Boolean

    ''' <summary>
    ''' Rebuilds the icon-field list and selects the saved field. The list holds "(none)", then
    ''' Text1 to Text30, then each non-blank enterprise text field name not already listed. An
    ''' unmatched or missing saved value falls back to "(none)" at index 0. The loading flag is
    ''' reset in Finally, even after an error.
    ''' </summary>
    Private Sub RestoreIconField()
        mLoadingIconField = True
        Try
            Dim persisted As String
            Try
                persisted = Trim(Getregistrysetting("projecticonfield", "(none)") & "")
                ' Clearing and refilling can raise SelectedIndexChanged, which the loading flag
                ' set above turns into no-ops.
                CB_Icon.Items.Clear()
                CB_Icon.Items.Add("(none)")
                For n As Integer = 1 To 30
                    CB_Icon.Items.Add("Text" & CStr(n))
                Next
                ' Enterprise names are read from indexes 1 to nEnterpriseTextFields; none are
                ' added when the count is zero or less.
                For n As Integer = 1 To MPCFormsFns.nEnterpriseTextFields
                    Dim fieldName As String = Trim(MPCFormsFns.EnterpriseTextFieldNames(n) & "")
                    ' IndexOf is an exact match, so a name that duplicates one of the "Text"
                    ' entries or an earlier name is added only once.
                    If Len(fieldName) > 0 AndAlso CB_Icon.Items.IndexOf(fieldName) < 0 Then
                        CB_Icon.Items.Add(fieldName)
                    End If
                Next

                ' Matching uses FixedUpText on both sides. For example, if the saved value and
                ' "Text5" normalize to the same text, index 5 is selected, since "(none)" holds
                ' index 0.
                Dim matched As Integer = -1
                For k As Integer = 0 To CB_Icon.Items.Count - 1
                    If FixedUpText(CType(CB_Icon.Items(k), String)) = FixedUpText(persisted) Then matched = k : Exit For
                Next
                CB_Icon.SelectedIndex = If(matched >= 0, matched, 0)
            Catch ex As System.Exception
                Logerrormessage("E1", "FormWizardChartTypes.RestoreIconField")
            End Try
        Finally
            ' Clearing the flag here lets later user changes be saved again, even if the rebuild
            ' failed.
            mLoadingIconField = False
        End Try
    End Sub

    ''' <summary>
    ''' The icon field is offered only for non-XML files and only for templates that IconTemplate
    ''' accepts; both the label and the combo box follow that one result.
    ''' </summary>
    Private Sub ShowIconForTemplate()
        Try
            Dim show As Boolean = Not bIsFileXML AndAlso IconTemplate(MPCWizMain.ptemplatename)
            LBL_Icon.Visible = show
            CB_Icon.Visible = show
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Saves the trimmed field name, or an empty string when the text is Nothing, unless the list
    ''' is being rebuilt.
    ''' </summary>
    Private Sub CB_Icon_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_Icon.SelectedIndexChanged
        If mLoadingIconField Then Return
        Saveregistrysetting("projecticonfield", Trim(CB_Icon.Text & ""))
    End Sub

    ''' <summary>
    ''' Saves roll-up as 1 or 0 as soon as the box is clicked, so the value is kept whichever button
    ''' leaves the page.
    ''' </summary>
    Private Sub CHK_RollUp_Click(sender As Object, e As EventArgs) Handles CHK_RollUp.Click
        iRollUpMilestones = If(CHK_RollUp.Checked, CShort(1), CShort(0))
        Saveregistrysetting("iRollUpMilestones", CStr(iRollUpMilestones))
    End Sub


    ''' <summary>
    ''' On regaining focus, the page hides the three options dialogs and reloads the template if the
    ''' caption no longer matches the current key.
    ''' </summary>
    Private Sub FormWizardChartTypes_GotFocus(sender As Object, e As EventArgs) Handles MyBase.GotFocus
        FormWizardChartTypesBaselineoptions.Hide()
        FormWizardChartTypesoptions.Hide()
        FormWizardChartTypessummaryoptions.Hide()
        ReconcileSelectedTemplateToPreview()
    End Sub

    ''' <summary>
    ''' Reloads the template and preview when the caption's normalized key differs from
    ''' MPCWizMain.ptemplatename. It does nothing unless OwnsTheProcess is True and the page is
    ''' initialized, and it skips keys shorter than four characters. For example, an empty caption
    ''' exits at once, while "Basic Gantt" after a change to another template loads that file and
    ''' redraws the preview.
    ''' </summary>
    Private Sub ReconcileSelectedTemplateToPreview()
        If Not MPCFormsFns.OwnsTheProcess() OrElse Not MPCFormsFns.bChartTypesInitialized Then Exit Sub
        Try
            Dim newtemplatename As String = FixedUpText(CBMinorType.Text)
            If Len(newtemplatename) < 4 Then Exit Sub
            ' An unchanged key means the loaded template already matches, so no reload is done.
            If newtemplatename = MPCWizMain.ptemplatename Then Exit Sub
            MPCWizMain.ptemplatename = newtemplatename
            mpcFileOps.LoadTemplate2((MPCWizMain.ptemplatename))
            MPCFormsFns.bNeedtoShowPreview = True
            ShowPreview3()
        Catch ex As System.Exception
            Logerrormessage("E1", "ReconcileSelectedTemplateToPreview")
        End Try
    End Sub

    ''' <summary>
    ''' A click on the form's background closes any open options dialog.
    ''' </summary>
    Private Sub FormWizardChartTypes_Click(sender As Object, e As EventArgs) Handles MyBase.Click
        FormWizardChartTypesBaselineoptions.Hide()
        FormWizardChartTypesoptions.Hide()
        FormWizardChartTypessummaryoptions.Hide()
    End Sub

    ''' <summary>
    ''' Each time the page is shown, it re-reads the legend, roll-up and icon settings from the
    ''' registry and refreshes the dependent controls. When this process owns the run and the page
    ''' is initialized, it then reloads the template named by the caption and redraws the preview.
    ''' Unlike ReconcileSelectedTemplateToPreview, it reloads even when the key is unchanged.
    ''' </summary>
    Private Sub Page_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            iShowLegend = Getregistrysettinginteger("iShowLegend", "1")
            SetLegendBoxForType()
            UpdateFitAnswer()
            ' Roll-up is checked only when the stored value is exactly 1.
            CHK_RollUp.Checked = Getregistrysettinginteger("iRollUpMilestones", "0") = 1
            ' The icon list is rebuilt before ShowRollUpForCategory, which decides whether the
            ' list is visible.
            RestoreIconField()
            ShowRollUpForCategory()
        End If

        ' The reload steps below run only when the page becomes visible, not when it is hidden.
        If Not Me.Visible Then Exit Sub
        If Not MPCFormsFns.OwnsTheProcess() Then Exit Sub
        If Not MPCFormsFns.bChartTypesInitialized Then Exit Sub
        Try
            Dim tempptemplatename As String = FixedUpText(CBMinorType.Text)
            ' Keys of three characters or fewer are ignored, so an empty caption leaves the
            ' current template loaded.
            If Len(tempptemplatename) > 3 Then
                MPCWizMain.ptemplatename = tempptemplatename
                mpcFileOps.LoadTemplate2((MPCWizMain.ptemplatename))
                MPCFormsFns.bNeedtoShowPreview = True
                ShowPreview3()
            End If
        Catch ex As System.Exception
            Logerrormessage("E-reload", "FormWizardChartTypes VisibleChanged")
        End Try
    End Sub

    ''' <summary>
    ''' A second handler for the form's Load event; it applies card styling through
    ''' MPCCardStyleD.MakeCard.
    ''' </summary>
    Private Sub FormWizardChartTypes_CardLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MPCCardStyleD.MakeCard(Me)
    End Sub

End Class

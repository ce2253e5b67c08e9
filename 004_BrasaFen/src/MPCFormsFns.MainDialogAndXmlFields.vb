' Prepares the wizard's opening state and the field-name list used for XML sources.
' InitializeMainDialogBox takes one of two paths: for an XML source it preselects a milestone
' chart type and opens the chart-type form, and otherwise it reads the project, loads a template
' .mlr file into objmilestonestemp and opens the main window. Backtowizard rebuilds the same state
' from registry settings when returning to the wizard, then shows the chart-type form with a
' preview. Both entry points share module-level flags, sysfolder, ptemplatename and the custom
' template list, and both stop the process on a failed template load when OwnsTheProcess() is
' true.
Option Explicit On
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.MSProject
Imports BrasaFen.MPCConst
Imports BrasaFen.MPCCustomTemplates
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCMainA
Imports BrasaFen.MPCWizFns
Imports BrasaFen.MPCWizFns2
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCXml
Imports BrasaFen.My

Partial Public Module MPCFormsFns

    ''' <summary>
    ''' Runs the shared setup first, so every flag and object used below is initialized before
    ''' either branch reads it.
    ''' </summary>
    Public Sub InitializeMainDialogBox()
        InitializeMainDialogBoxCommon()
        Dim astring, BSTRING As String

        ' An XML source skips the project and template-file loading entirely and goes straight to
        ' the chart-type form with a fixed milestone type.
        If bIsFileXML = True Then
            If bIsFileP6XML = False Then
                XMLFileName = XmlSourcePathFromRegistry()
                ' Overwrites the registry value read just above, so the file name logged is the
                ' one the Milestones object already has open.
                XMLFileName = objmilestonestemp.milesXMLOpenFile
                Logthis("XML source (already loaded by Milestones): " & XMLFileName, "InitializeMainDialogBox", objmilestones)
            End If
            FormWizardChartTypes.CBMajorType.Text = "Milestone"
            FormWizardChartTypes.CBMinorType.Text = "Finish Dates Scattered"
            ptemplatename = "finishdatesscattered"
            astring = ptemplatename
            ' The template is loaded by the same lower-case name stored in ptemplatename;
            ' FirstClicktoChartTypes then runs against the combo values set just above.
            LoadTemplate2(astring)
            FormWizardChartTypes.FirstClicktoChartTypes()
            astring = "linesperpage" : BSTRING = LinesPerPage
            Saveregistrysetting(astring, BSTRING)
            FormWizardChartTypes.Show()
            Exit Sub
        End If

        GetTheProjectObject()
        GetProjectTasks(objproject)
        ' Always true here, because the XML branch above has already exited; enterprise fields are
        ' loaded before the main window is shown.
        If bIsFileXML = False Then LoadEnterpriseFieldsForWizard(FormMainWindow)
        FormMainWindow.Show()

        objmilestonestemp.use20columns
        objmilestonestemp.AllColorsAreRGB

        ' A template name already ending in ".mlr" leaves sysfilemiles unchanged, so the path set
        ' earlier is loaded instead. For example, "finishdates" becomes sysfolder &
        ' "msp\finishdates.mlr".
        If Right$(ptemplatename, 4) <> ".mlr" Then sysfilemiles = sysfolder & "msp\" & ptemplatename & ".mlr"
        Try
            ' A result of 0 from the load counts as failure. The process exits only when this code
            ' owns it; otherwise the sub returns with the main window already shown.
            rc = SmartStringToInt(objmilestonestemp.loadfilerc(sysfilemiles), 1)
            If rc = 0 Then
                DoStandardMessageBox("There is a problem loading a needed file.  Possible permissions problem. File name: " & sysfilemiles)
                If OwnsTheProcess() Then _
                 Environment.Exit(0)
                Exit Sub
            End If
            If bIsFileXML = False Then objmilestonestemp.SetLastUsedMPPFile(MSProjectFileName)
        Catch ex As Exception
            ' Any exception while loading the chosen template falls back to the standard
            ' projectwizard.mlr in the same folder, and the rc check is repeated on that file.
            sysfilemiles = sysfolder & "msp\projectwizard.mlr"
            Logthis("There is a problem loading a needed file.  Possible permissions problem. File name: " & sysfilemiles, " InitializemainDialogBox", objmilestones)
            rc = SmartStringToInt(objmilestonestemp.loadfilerc(sysfilemiles), 1)
            If rc = 0 Then
                DoStandardMessageBox("There is a problem loading a needed file.  Possible permissions problem. File name: " & sysfilemiles)
                If OwnsTheProcess() Then _
                 Environment.Exit(0)
                Exit Sub
            End If
        End Try
        If bIsFileXML = False Then objmilestonestemp.setmiscproperty("HighlightInvisibleSymbols", 0)

        ' Set up custom templates stuff.
        FNname = "load frmChartTypes"
        ' Saves the system folder under "milestonessystemfolder" so later runs can read it back;
        ' standard templates always live in its "msp" subfolder.
        BSTRING = "milestonessystemfolder"
        astring = sysfolder
        Saveregistrysetting(BSTRING, astring)
        standardtemplatesfolder = sysfolder & "msp"
        bloading = False
        customtemplatex = Split(customtemplatestring, "|")
        ' UBound gives the last index rather than the count. "a|b|c" splits into three entries, so
        ' nCustomTemplates becomes 2.
        nCustomTemplates = UBound(customtemplatex)
        Call FormWizardChartTypes.AddStringsToSubTypesList()
        ' For a custom major type, the minor combo shows the template name itself instead of a
        ' standard subtype label.
        If majortypestring = "custom" Then _
         FormWizardChartTypes.CBMinorType.Text = ptemplatename

        bInitializing = False
        ' The main window is shown a second time and made topmost only after the template and the
        ' type lists are ready.
        FormMainWindow.Show()
        FormMainWindow.TopMost = True
    End Sub

    ''' <summary>
    ''' Restores wizard state from the registry and reloads the current template, then returns the
    ''' user to the chart-type form. Errors in the first stage are logged as "E1" and execution
    ''' continues, so later steps may run with values left from before.
    ''' </summary>
    Public Sub Backtowizard()
        Dim x As Integer
        Dim regkey, regsubkey, regsubkey2, subfoldersofSystemFolder2 As String

        Try
            FNname = "Backtowizard"

            Logthis("1", "Backtowizard", objmilestones)
            bInitializing = False
            ' Clears the per-field "already set" flags at indices 1 through 20; index 0 is not
            ' touched.
            For x = 1 To 20
                bFieldsAlreadySet(x) = False
            Next
            bPowerPoint = False

            FNname = "main"
            regkey = "invokedfrom" : subfoldersofSystemFolder2 = "" : regsubkey = LCase(Getregistrysetting(regkey, subfoldersofSystemFolder2))
            bOptionalFieldsSet = False
            bColumnFieldsSet = False
            bNumFieldsInitialized = False
            ' Registry settings are read before the field lists are rebuilt, and the system folder
            ' and template name are read after them.
            Call Getsetregistrysettings(1)
            bTempfilesloaded = False

            AddFieldNamesToAllFields()
            Setupnumberfields()
            Setupdatefields()

            regkey = "sysfolder" : regsubkey = "milestones"
            sysfolder = Getregistrysetting(regkey, regsubkey)

            regkey = "minorstring" : regsubkey = "finishdates"
            ptemplatename = Getregistrysetting(regkey, regsubkey)
            ' A Milestones object is built from projectwizard.mlr first; the template named in the
            ' registry is then loaded into it in the next block.
            objmilestonestemp = Getmilestonesobjectfile(sysfolder & "msp\projectwizard.mlr")
        Catch ex As Exception
            regkey = "E1"
            Logerrormessage(regkey, "Backtowizard")
        End Try

        Try
            regsubkey2 = sysfolder & "msp\" & ptemplatename & ".mlr"
            ' Same failure rule as at startup: 0 means the file did not load, and the process ends
            ' only when this code owns it.
            rc = SmartStringToInt(objmilestonestemp.loadfilerc(regsubkey2), 1)
            If rc = 0 Then
                Logthis("There is a problem loading a needed file.  Possible permissions problem. File name: " & regsubkey2, " Backtowizard", objmilestones)
                DoStandardMessageBox("There is a problem loading a needed file.  Possible permissions problem. File name: " & regsubkey2)
                If OwnsTheProcess() Then _
                 Environment.Exit(0)
                Exit Sub
            End If
            objmilestonestemp.setmiscproperty("HighlightInvisibleSymbols", 0)
            ' Column fields are pulled from the column-chooser form only after the template load
            ' has succeeded.
            Getsettemplatesettings()
        Catch ex As Exception
            regkey = "E2"
            Logerrormessage(regkey, "Backtowizard")
            ' On an exception the flow jumps to line200 and sets bloading, then continues through
            ' line300 the same way as the success path.
            GoTo line200
        End Try
        GoTo line300
line200:
        bloading = True
line300:
        FNname = "load frmChartTypes"

        regkey = "milestonessystemfolder"
        regsubkey = sysfolder
        Saveregistrysetting(regkey, regsubkey)
        standardtemplatesfolder = sysfolder & "msp"

        bloading = False
        customtemplatex = Split(customtemplatestring, "|")
        nCustomTemplates = UBound(customtemplatex)
        Call FormWizardChartTypes.AddStringsToSubTypesList()
        ' The minor combo gets a display form of the stored template name, not the raw registry
        ' text.
        FormWizardChartTypes.CBMinorType.Text = GetFullUpperCaseText(ptemplatename, ptemplatename)

        bInitializing = False

        ' The preview is drawn before the chart-type form is switched in through Shownewform.
        ShowPreview3()
        newformtoshow = FormWizardChartTypes

        Call Shownewform(newformtoshow, newformtoshow)
    End Sub

    Public Sub Getsettemplatesettings()
        FNname = "getsettemplatesettings"

        FNname = "getsettemplatesettings"
        ' Only wizard mode reads columns, and only from a FormWizardChooseColumns instance that is
        ' already open; if none is open, nothing happens.
        If WhichMain = "wizard" Then
            Dim FormWizardChooseColumnsInstance = TryCast(OpenInstanceOfForm("FormWizardChooseColumns"), FormWizardChooseColumns)
            If FormWizardChooseColumnsInstance IsNot Nothing Then _
             FormWizardChooseColumnsInstance.GetColumnFields()
        End If
    End Sub

    ''' <summary>
    ''' Writes whichfield at index listcount and advances the index by one, so successive calls fill
    ''' consecutive slots. A failure, such as an index past the array's end, is logged as "E1" and
    ''' the index is not advanced.
    ''' </summary>
    Private Sub Addtofieldlist(ByRef whichlist() As String, ByRef whichfield As String, ByRef listcount As Integer)
        Dim regkey As String

        FNname = "addtofieldlist"
        Try
            whichlist(listcount) = whichfield
            ' When the main list is being built, fieldlistlc keeps a FixedUpText copy at the same
            ' index, so the two arrays stay aligned slot for slot.
            If bMainFieldList = True Then _
             fieldlistlc(listcount) = FixedUpText(whichfield)
            listcount = listcount + 1
        Catch ex As Exception
            regkey = "E1"
            Logerrormessage(regkey, "addtofieldlist")
        End Try
    End Sub

    ''' <summary>
    ''' Fills fieldlist with the field names offered for XML sources. Slot 0 holds "none", and the
    ''' rest follow in alphabetical order, 107 entries in all at indices 0 through 106.
    ''' </summary>
    Public Sub Setupxmlfields()
        Dim x As Integer
        Dim wfield As String

        Try
            FNname = "setupxmlfields"
            Logthis("1", "setupxmlfields", objmilestones)
            ' The counter starts at 0 so that "none" takes the first slot; Addtofieldlist advances
            ' x through its ByRef parameter.
            x = 0

            ' Each call catches its own errors, so one failed write is logged and the remaining
            ' calls still run, each with the same x.
            Addtofieldlist(fieldlist, "none", x)
            Addtofieldlist(fieldlist, "Actual Cost", x)
            Addtofieldlist(fieldlist, "Actual Finish", x)
            Addtofieldlist(fieldlist, "Actual Start", x)
            Addtofieldlist(fieldlist, "ACWP", x)
            Addtofieldlist(fieldlist, "Baseline Cost", x)
            Addtofieldlist(fieldlist, "Baseline Finish ", x)
            Addtofieldlist(fieldlist, "Baseline Start", x)
            Addtofieldlist(fieldlist, "Baseline Work", x)
            Addtofieldlist(fieldlist, "BCWP", x)
            Addtofieldlist(fieldlist, "BCWS", x)
            Addtofieldlist(fieldlist, "Cost", x)
            Addtofieldlist(fieldlist, "Critical", x)
            Addtofieldlist(fieldlist, "CV", x)
            Addtofieldlist(fieldlist, "Early Finish", x)
            Addtofieldlist(fieldlist, "Early Start", x)
            Addtofieldlist(fieldlist, "Finish", x)
            Addtofieldlist(fieldlist, "Finish Variance", x)
            Addtofieldlist(fieldlist, "Flag 1", x)
            Addtofieldlist(fieldlist, "Flag 2", x)
            Addtofieldlist(fieldlist, "Flag 3", x)
            Addtofieldlist(fieldlist, "Flag 4", x)
            Addtofieldlist(fieldlist, "Flag 5", x)
            Addtofieldlist(fieldlist, "Flag 6", x)
            Addtofieldlist(fieldlist, "Flag 7", x)
            Addtofieldlist(fieldlist, "Flag 8", x)
            Addtofieldlist(fieldlist, "Flag 9", x)
            Addtofieldlist(fieldlist, "Flag 10", x)
            Addtofieldlist(fieldlist, "Flag 11", x)
            Addtofieldlist(fieldlist, "Flag 12", x)
            Addtofieldlist(fieldlist, "Flag 13", x)
            Addtofieldlist(fieldlist, "Flag 14", x)
            Addtofieldlist(fieldlist, "Flag 15", x)
            Addtofieldlist(fieldlist, "Flag 16", x)
            Addtofieldlist(fieldlist, "Flag 17", x)
            Addtofieldlist(fieldlist, "Flag 18", x)
            Addtofieldlist(fieldlist, "Flag 19", x)
            Addtofieldlist(fieldlist, "Flag 20", x)
            Addtofieldlist(fieldlist, "Late Finish", x)
            Addtofieldlist(fieldlist, "Late Start", x)
            Addtofieldlist(fieldlist, "Milestone", x)
            Addtofieldlist(fieldlist, "Name", x)
            Addtofieldlist(fieldlist, "Number 1", x)
            Addtofieldlist(fieldlist, "Number 2", x)
            Addtofieldlist(fieldlist, "Number 3", x)
            Addtofieldlist(fieldlist, "Number 4", x)
            Addtofieldlist(fieldlist, "Number 5", x)
            Addtofieldlist(fieldlist, "Number 6", x)
            Addtofieldlist(fieldlist, "Number 7", x)
            Addtofieldlist(fieldlist, "Number 8", x)
            Addtofieldlist(fieldlist, "Number 9", x)
            Addtofieldlist(fieldlist, "Number 10", x)
            Addtofieldlist(fieldlist, "Number 11", x)
            Addtofieldlist(fieldlist, "Number 12", x)
            Addtofieldlist(fieldlist, "Number 13", x)
            Addtofieldlist(fieldlist, "Number 14", x)
            Addtofieldlist(fieldlist, "Number 15", x)
            Addtofieldlist(fieldlist, "Number 16", x)
            Addtofieldlist(fieldlist, "Number 17", x)
            Addtofieldlist(fieldlist, "Number 18", x)
            Addtofieldlist(fieldlist, "Number 19", x)
            Addtofieldlist(fieldlist, "Number 20", x)
            Addtofieldlist(fieldlist, "Outline Level", x)
            Addtofieldlist(fieldlist, "Percent Complete", x)
            Addtofieldlist(fieldlist, "Percent Work Complete", x)
            Addtofieldlist(fieldlist, "Predecessor Link UID", x)
            Addtofieldlist(fieldlist, "Predecessor Link Type", x)
            Addtofieldlist(fieldlist, "Resource Initials", x)
            Addtofieldlist(fieldlist, "Resource Names", x)
            Addtofieldlist(fieldlist, "Start", x)
            Addtofieldlist(fieldlist, "Start Variance", x)
            Addtofieldlist(fieldlist, "Summary", x)
            Addtofieldlist(fieldlist, "SV", x)
            Addtofieldlist(fieldlist, "Text 1", x)
            Addtofieldlist(fieldlist, "Text 2", x)
            Addtofieldlist(fieldlist, "Text 3", x)
            Addtofieldlist(fieldlist, "Text 4", x)
            Addtofieldlist(fieldlist, "Text 5", x)
            Addtofieldlist(fieldlist, "Text 6", x)
            Addtofieldlist(fieldlist, "Text 7", x)
            Addtofieldlist(fieldlist, "Text 8", x)
            Addtofieldlist(fieldlist, "Text 9", x)
            Addtofieldlist(fieldlist, "Text 10", x)
            Addtofieldlist(fieldlist, "Text 11", x)
            Addtofieldlist(fieldlist, "Text 12", x)
            Addtofieldlist(fieldlist, "Text 13", x)
            Addtofieldlist(fieldlist, "Text 14", x)
            Addtofieldlist(fieldlist, "Text 15", x)
            Addtofieldlist(fieldlist, "Text 16", x)
            Addtofieldlist(fieldlist, "Text 17", x)
            Addtofieldlist(fieldlist, "Text 18", x)
            Addtofieldlist(fieldlist, "Text 19", x)
            Addtofieldlist(fieldlist, "Text 20", x)
            Addtofieldlist(fieldlist, "Text 21", x)
            Addtofieldlist(fieldlist, "Text 22", x)
            Addtofieldlist(fieldlist, "Text 23", x)
            Addtofieldlist(fieldlist, "Text 24", x)
            Addtofieldlist(fieldlist, "Text 25", x)
            Addtofieldlist(fieldlist, "Text 26", x)
            Addtofieldlist(fieldlist, "Text 27", x)
            Addtofieldlist(fieldlist, "Text 28", x)
            Addtofieldlist(fieldlist, "Text 29", x)
            Addtofieldlist(fieldlist, "Text 30", x)
            Addtofieldlist(fieldlist, "Unique ID", x)
            Addtofieldlist(fieldlist, "WBS", x)
            Addtofieldlist(fieldlist, "Work", x)
            ' The final count stays in the local x and is not returned or stored by this method.
            Addtofieldlist(fieldlist, "Work Variance", x)
        Catch ex As Exception
            wfield = "E1"
            Logerrormessage(wfield, "setupxmlfields")
        End Try
    End Sub
End Module

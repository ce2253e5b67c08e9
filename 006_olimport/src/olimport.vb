' Shared Outlook interop state and the entry point for an Outlook import or export wizard.
' olimportsetup reads the interface type and system folder from the registry, builds the template
' path, calls Getoutlookobjects, and only then shows the export folder picker or the schedule-type
' form. newcol reverses a column number within 1 to 10.
Imports Outlook = Microsoft.Office.Interop.Outlook


Module olimport

    ''' <summary>
    ''' Initialised when the module is first used, so touching any member creates the Outlook
    ''' application object.
    ''' </summary>
    Public ol As New Outlook.Application()

    ''' <summary>
    ''' Holds indexes 0 to 1000.
    ''' </summary>
    Public OutlookFolderList(1000) As Outlook.Folder
    Public Outlookimportoption As String
    Public OutlookExportColumn As Integer
    Public iTaskDisplay As Integer
    Public foldertypes As String
    Public bDebugging As Boolean
    Public SelectedFolder As Outlook.Folder
    Public OlTask As Outlook.TaskItem
    Public olappt As Outlook.AppointmentItem
    Public olpattern As Outlook.RecurrencePattern

    Public pickedfolder As Outlook.Folder
    Public olName As Outlook.NameSpace


    Private objmilestonesol As Object

    Dim bNoOption As Boolean = True
    Dim n, x, p As Integer

    Dim defaultfolder As Boolean = False
    Dim summary As Boolean = False
    Dim nodateswitch As Boolean = False
    Dim skip As Boolean
    Dim slipcheck As Boolean = False
    Dim slipvariance As Boolean = False
    Dim calendar As Boolean = False
    Dim templatefilename As String
    Public sysfolder As String
    Dim scheduledates() As Date

    Public Milesxpos As Integer
    Public Milesypos As Integer

    Public Sub olimportsetup()
        ' Gives two elements, indexes 0 and 1.
        ReDim scheduledates(1)
        ' Lowercased so "Export" also matches; any other value opens the import path.
        Outlookimportoption = LCase(Getregistrysetting("Outlookinterfacetype", "import"))
        sysfolder = Getregistrysetting("sysfolder", "milestones")
        ' Plain concatenation, so sysfolder must end with a path separator.
        templatefilename = sysfolder & "msp\olimport1.mlb"
        Getoutlookobjects()

        If Outlookimportoption = "export" Then
            frmWizardPickFolderExport.Show()
        Else
            frmScheduleType.Show()
        End If

    End Sub


    ''' <summary>
    ''' Returns 11 minus col, so 3 gives 8; values outside 1 to 10 return 0.
    ''' </summary>
    Public Function newcol(ByVal col As Integer) As Integer
        Dim ai As Integer

        Select Case col
            Case 1
                ai = 10
            Case 2
                ai = 9
            Case 3
                ai = 8
            Case 4
                ai = 7
            Case 5
                ai = 6
            Case 6
                ai = 5
            Case 7
                ai = 4
            Case 8
                ai = 3
            Case 9
                ai = 2
            Case 10
                ai = 1
        End Select
        Return ai
    End Function


End Module

' Holds the shared state that the program's forms read and write: initialization and visibility
' flags, chart option values, field name lists, fixed-size tables of enterprise field names and
' constants, a swim lane colour palette and a case-insensitive lookup. It is a partial module, so
' each Public member here is a single instance visible to all code in the project. One form can
' set a value and another can read it later without passing it along. ChartTypeDescription fetches
' the text for a chart type and puts in a data source name, which ChartSourceName chooses from the
' P6 XML flag.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.Win32.Registry
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports BrasaFen

Partial Public Module MPCFormsFns

    Private sysfilemiles2 As String
    Private sysfilemiles As String
    Public Toolbox_Row As Integer
    Public CurrentHelpString As String
    Public WhichCustomConstructConnector As Integer
    Public WhichCustomConstructSymbol As Integer
    Public SymbolText As String
    ''' <summary>
    ''' The upper bound is 400, and VB bounds are inclusive, so this holds 401 slots indexed 0 to
    ''' 400. ValueSetFieldCount is a separate integer, and nothing in this file keeps the two in
    ''' step.
    ''' </summary>
    Public ValueSetFieldList(400) As String
    Public PercentCompleteField As String
    Public ValueSetFieldCount As Integer
    Public CCMilestonesObject As Object
    Public BGetTaskValueDateValid As Boolean
    Public numberfieldlistcount As Integer
    ''' <summary>
    ''' These Integers start at 0, like every numeric field in this module, until some code assigns
    ''' them.
    ''' </summary>
    Public iMultipleBaseline As Integer
    Public iMultipleBaseline1 As Integer
    Public iMultipleBaseline2 As Integer
    Public iMultipleBaseline3 As Integer
    Public iMultipleBaseline4 As Integer
    Public iMultipleBaseline5 As Integer
    Public iMultipleBaseline6 As Integer
    Public iMultipleBaseline7 As Integer
    Public iMultipleBaseline8 As Integer
    Public iMultipleBaseline9 As Integer
    Public iNumberofMultBaselines As Integer
    Public iAntiAliasSetting As Integer
    Public nicknamestringfortag As String
    Public bShowSymbologyOptionsDialog As Boolean
    Public waitlooplength As Integer
    Public iAddCodedGanttChartSummaryBar As Integer
    Public customtemplatetitleline1 As String
    Public customtemplatetitleline2 As String
    Public customtemplatetitleline3 As String
    Public iCustomTitleOption As Integer
    ''' <summary>
    ''' All four bounds are inclusive. CCToolboxLevel and ConnectorBitmapNames each have 34 slots (0
    ''' to 33), SymbolBitmapNames has 66 and ComboBitmapNames has 41.
    ''' </summary>
    Public CCToolboxLevel(33) As Integer
    Public SymbolBitmapNames(65) As String
    Public ConnectorBitmapNames(33) As String
    Public ComboBitmapNames(40) As String

    Private newformtoshow As Form
    Public bUsingGetObject As Boolean
    ''' <summary>
    ''' Declared As Object, so member calls on it are late bound and resolved at run time. Call
    ''' errors therefore surface only when a call executes, unlike the typed MSProject.Project
    ''' fields below.
    ''' </summary>
    Public objprojectx As Object
    Public projectserverobject As MSProject.Project
    Public automationname As String
    Public bNumFieldsInitialized As Boolean
    Public bOptionalFieldsSet As Boolean
    Public bColumnFieldsSet As Boolean
    Public enterprisefieldsonlist As Boolean
    Public bMainFieldList As Boolean
    Public bVSerrorshown As Boolean
    Public bCustom1Initialized As Boolean
    Public bShowPercentControls As Boolean
    Public bShowFinalOptionsOptionalControls As Boolean
    ''' <summary>
    ''' Has 31 Boolean slots, indexed 0 to 30, and each starts False.
    ''' </summary>
    Public bFieldsAlreadySet(30) As Boolean
    Public bShowColorCriticalRedControl As Boolean
    Public bShowDependenciesControl As Boolean
    Public bShowShadeSymbolsAndBarsControl As Boolean
    Public bShowShadeTaskLinesControl As Boolean
    Public bShowDateLineControl As Boolean
    Public bShowStatusLineControl As Boolean
    Public bShowSummaryBarControls As Boolean
    Public bShowStartTextControl1 As Boolean
    Public bShowFinishTextControl1 As Boolean
    Public bShowStartNoteControl As Boolean
    Public bShowFinishNoteControl As Boolean
    Public bShowStartTextControl2 As Boolean
    Public bShowStartTextControl3 As Boolean
    Public bShowFinishTextControl2 As Boolean
    Public bShowFinishTextControl3 As Boolean
    Public bIncludeToolboxColors As Boolean
    Public bLeaveOutGridlines As Boolean
    Public bAllFieldsSet As Boolean
    Public bNeedtoShowPreview As Boolean
    Public bFrmCodedSelct2Initialized As Boolean
    Public bChartTextInitialized As Boolean
    Public bTitleInitialized As Boolean
    Public bDatagraphsInitialized As Boolean
    Public bMainWindowInitialized As Boolean
    Public bChooseColumnsInitialized As Boolean
    Public bCustomOptionsInitialized As Boolean
    Public bFinalOptionsInitialized As Boolean
    Public bStopsInitialized As Boolean
    Public bFinalOptions2Initialized As Boolean
    Public bDataGraph2Initialized As Boolean
    Public bChooseSymbologyInitialized As Boolean
    Public bCodedSummaryInitialized As Boolean
    Public bDataGraphInitialized As Boolean
    Public bCodedInitialized As Boolean
    Public bSymbologyOptionsInitialized As Boolean
    Public bDynamicRollupInitialized As Boolean
    Public bRefreshScreenInitialized As Boolean
    Public bChartTypesInitialized As Boolean
    Public bOptionalSymbologyInitialized As Boolean
    Public bCodedOptionsSelectInitialized As Boolean
    Public bCodedOptionsInitialized As Boolean
    ''' <summary>
    ''' Every Boolean in this block starts False, so each Initialized flag reads False until some
    ''' code sets it.
    ''' </summary>
    Public bInitializing As Boolean
    Public bformatshowlegend As Boolean
    Public bPowerPoint As Boolean
    Public bTaskShadingField As Boolean
    Public bTempfilesloaded As Boolean
    Public bloading As Boolean
    Public controlpos1 As Integer
    Public controlpos2 As Integer
    Public customtemplatestring As String
    Public customptemplatename As String
    ''' <summary>
    ''' Declared without a size, so it is Nothing until it is assigned or ReDim'd. Indexing it
    ''' before then throws a NullReferenceException.
    ''' </summary>
    Public customtemplatex() As String
    Public codedsavedsets As String
    Public codedsymbolscolumnheading As String
    Public currenttemplatename As String
    Public Codenamesx As String
    Public Dg1overlay As Integer
    Public enterprisefieldcount As Integer
    Public nEnterpriseCostFields As Integer
    Public nEnterpriseDateFields As Integer
    Public nEnterpriseDurationFields As Integer
    Public nEnterpriseFlagFields As Integer
    Public nEnterpriseNumberFields As Integer
    Public nEnterpriseTextFields As Integer
    Public graphcum3 As Integer
    Public graphcum1 As Integer
    Public graphcum2 As Integer
    Public graphcum4 As Integer
    Public graphcum5 As Integer
    Public graphcum6 As Integer
    Public ganttoptionalsymbolsdatestatusfield As String
    Public ganttoptionalsymbolsnumericstatusfield As String
    Public ganttshowstatusline As Integer
    Public ganttshowcurrentdateline As Integer
    Public Ganttshowstoplightcomparecolumns As Integer
    Public ganttstoplighttitle As String
    Public ganttstoplight4 As String
    Public ganttstoplight2 As String
    Public ganttstoplight1 As String
    Public ganttstoplight3 As String
    Public ganttstoplight5 As String
    Public HelpTopicName As String
    Public hyperlinkstring As String
    Public helpfilename As String
    Public highlightchangeddates As Integer
    Public LastWhichMain As String
    Public minorstring As String
    Public maxsymbologychoices As Integer
    Public msgstringsub As String
    Public numberdecimalseparator As String
    Public nextleftcolumn As Integer
    Public nCustomTemplates As Integer
    Public origtemplatename As String
    Public origmajortypestring As String
    Public objmilestonestemp As Object
    Public Milesxpos As Integer
    Public Milesypos As Integer
    Public papersizestring As String
    Public pagedimensions As String

    ''' <summary>
    ''' Typed as MSProject.Project, so calls through it are checked at compile time. Both fields are
    ''' Nothing until assigned.
    ''' </summary>
    Public objproject As MSProject.Project
    Public objprojectnew As MSProject.Project

    Private rc As Integer
    Public refreshnotes As Integer
    Public resources As Resources
    Public shadingtype As Integer
    Public standardtemplatesfolder As String
    Public sysfolder As String
    Public ShowAllTasks As Integer
    Public scattersyms As Integer
    Public shadetaskrowpercent As Integer

    Public ShowUniqueIDOnsummary2 As Integer
    Public templatefilename As String
    Public codedsymbolsShowBar As Integer
    Public UseMatchingColors As Integer
    Public WhichSymbologyToolbox As Integer
    Public whichdatagraphontop As Integer
    Public iScatterSymbolsonPresentationTimeline As Integer
    ''' <summary>
    ''' Each table from here to the name tables has 10001 slots (0 to 10000). The seven Long tables
    ''' take about 80 KB each, and all of them are allocated once, when the module's fields are
    ''' initialized.
    ''' </summary>
    Public enterprisefields(10000) As String
    Public enterprisecontants(10000) As Long
    Public enterprisefieldtype(10000) As String
    Public EnterpriseCostFieldConstants(10000) As Long
    Public EnterpriseDateFieldConstants(10000) As Long
    Public EnterpriseDurationFieldConstants(10000) As Long
    Public EnterpriseFlagFieldConstants(10000) As Long
    Public EnterpriseNumberFieldConstants(10000) As Long
    Public EnterpriseTextFieldConstants(10000) As Long
    Public EnterpriseCostFieldNames(10000) As String
    Public EnterpriseDateFieldNames(10000) As String
    Public EnterpriseDurationFieldNames(10000) As String
    Public EnterpriseFlagFieldNames(10000) As String
    Public EnterpriseNumberFieldNames(10000) As String
    Public EnterpriseTextFieldNames(10000) As String
    ''' <summary>
    ''' The text, type and field tables for optional symbols share bound 21, giving 22 parallel
    ''' slots. The optional bar and connector tables share bound 11, giving 12 slots.
    ''' </summary>
    Public ganttoptionalSymbolText(21) As String
    Public ganttoptionalsymbolstype(21) As Integer
    Public GanttShowOptionalBar(11) As Integer
    Public ganttoptionalsymbolsField(21) As String
    Public ganttoptionalconnector(11) As Integer
    Public numberfieldlist(350) As String
    Public datefieldlist(100) As String
    ''' <summary>
    ''' These three parallel lists share bound 9500, so each has 9501 slots. An index that is valid
    ''' in one is valid in the others.
    ''' </summary>
    Public fieldnamelist(9500) As String
    Public fieldlist(9500) As String
    Public fieldlistlc(9500) As String

    ''' <summary>
    ''' Color.FromArgb takes alpha, red, green, blue, and ToArgb packs these as &amp;HAARRGGBB into
    ''' a signed Integer. The first entry therefore has red 255, green 255, blue 216, which gives
    ''' &amp;HFFFFFFD8, or -40. All seven entries are fully opaque. The trailing comments list each
    ''' entry's three channels in the reverse order.
    ''' </summary>
    Private ReadOnly SwimLanePalette() As Integer = New Integer() _
    {
        Color.FromArgb(255, 255, 255, 216).ToArgb(), ' RGB(216,255,255)  Ivory
        Color.FromArgb(255, 181, 234, 215).ToArgb(), ' RGB(215, 234, 181) Hessian
        Color.FromArgb(255, 221, 221, 255).ToArgb(), ' RGB(255, 221, 221)  Columbia Blue
        Color.FromArgb(255, 230, 222, 189).ToArgb(), ' RGB(189, 222, 230)  New Tan
        Color.FromArgb(255, 239, 199, 202).ToArgb(), ' RGB(202, 199, 239)  Periwinkle
        Color.FromArgb(255, 255, 222, 189).ToArgb(), ' RGB(189, 222, 255)  Pale Peach
        Color.FromArgb(255, 227, 227, 227).ToArgb()  ' RGB(227, 227, 227)  Granite Grey
    }

    ''' <summary>
    ''' Keys compare with OrdinalIgnoreCase, so "Text1" and "TEXT1" are the same entry. Adding both
    ''' with Add throws an ArgumentException, while assigning through the indexer overwrites the
    ''' value.
    ''' </summary>
    Private ReadOnly mCodeFieldShown As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Looks up the stored text for the key and swaps every "{src}" for the current source name.
    ''' For example, "Built from {src} tasks" becomes "Built from Microsoft Project tasks" when no
    ''' P6 XML file is loaded. Replace compares in binary mode by default, so only the exact
    ''' lowercase "{src}" is replaced.
    ''' </summary>
    Public Function ChartTypeDescription(ByVal key As String) As String
        Return Replace(ChartTypeDescriptionText(key), "{src}", ChartSourceName())
    End Function

    ''' <summary>
    ''' Returns the P6 XML wording only when MPCMain.bIsFileP6XML is True. In every other case it
    ''' returns "Microsoft Project".
    ''' </summary>
    Private Function ChartSourceName() As String
        Try
            ' Any exception raised while reading the flag is caught and ignored. Control then
            ' falls through to the Microsoft Project wording, so building a description never
            ' fails because of this check.
            If BrasaFen.MPCMain.bIsFileP6XML Then Return "the P6 XML data file"
        Catch ex As Exception
        End Try
        Return "Microsoft Project"
    End Function

End Module

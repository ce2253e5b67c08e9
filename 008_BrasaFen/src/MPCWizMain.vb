' Holds the wizard's shared settings as module-wide fields that other code reads and writes, and
' runs a status form on its own message-loop thread. Callers reach the form only through
' formstatusformx, which starts that thread on first use and again once the thread has ended.
' StartStatusFormThread waits for the form to exist before handing it out.
' Getcustomconstructsettings turns comma-separated registry strings into the 1-based CC arrays,
' with each list cut to nine entries and some values range-checked.
Imports System.Threading

Partial Public Module MPCWizMain
    Public ShowSelected As Integer
    Public SymbolText As String
    Public PercentCompleteField As String
    Public BUsingCustomConstructTemplate As Boolean
    Public NTotalTasksImported As Integer
    Public BGetTaskValueDateValid As Boolean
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
    Public iAntiAliasSetting As Integer
    Public nicknamestringfortag As String
    Public TempStartSymText1 As String
    Public TempStartSymtext2 As String
    Public TempStartSymtext3 As String
    Public TempFinishSymtext1 As String
    Public TempFinishSymtext2 As String
    Public TempFinishSymtext3 As String
    Public iShowNotesOnSchedule As Integer
    Public bShowSymbologyOptionsDialog As Boolean
    Public SymbolTagString As String
    Public nicknameforbuild As String
    Public bNeedToSortSymbols As Boolean
    Public setpercentcompleteforindividualbars As Integer
    Public waitlooplength As Integer
    Public iAddCodedGanttChartSummaryBar As Integer
    Public bUsingGetObject As Boolean
    Public applyshadowsandhighlights As Integer
    Public CustomTemplateType As String
    Public bDebugging As Boolean
    Public bSummary As Boolean
    Public bsetupthecolumns As Boolean
    Public bVSerrorshown As Boolean
    Public bnotesok As Boolean
    Public iSetBestFit As Integer
    Public bPowerPoint As Boolean
    Public bTempfilesloaded As Boolean
    Public CustomTaskLinksShown As Integer
    Public currenttask As Integer
    Public CostStoplightcolumn As Integer
    Public columnfontsize As Integer
    Public codedsavedsets As String
    Public columncharsleft4 As Integer
    Public columncharsleft2 As Integer
    Public columncharsleft1 As Integer
    Public columncharsleft3 As Integer
    Public columncharsleft5 As Integer
    Public columncharsright4 As Integer
    Public columncharsright2 As Integer
    Public columncharsright1 As Integer
    Public columncharsright3 As Integer
    Public columncharsright5 As Integer
    Public codedsymbolscolumnheading As String
    Public currentrow As Integer

    ''' <summary>
    ''' Declared as Integer, not Boolean, like the other i-prefixed and show flags in this module.
    ''' </summary>
    Public DontDoLinks As Integer

    ''' <summary>
    ''' Holds the name of the routine that last assigned it; Getcustomconstructsettings sets it on
    ''' entry.
    ''' </summary>
    Public FNname As String

    ''' <summary>
    ''' The live status form and the thread running its message loop; formstatusformx clears both
    ''' together once that thread has finished.
    ''' </summary>
    Private mStatusForm As FormStatusform
    Private mStatusThread As Thread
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
    Public ganttshowdependencies As Integer
    Public ganttstoplight4 As String
    Public ganttstoplight2 As String
    Public ganttstoplight1 As String
    Public ganttstoplight3 As String
    Public ganttstoplight5 As String
    Public ganttaddstoplightcolumn As Integer
    Public Graph1Type As String
    Public Graph2Type As String
    Public hyperlinkstring As String
    Public highlightchangeddates As Integer
    Public numberofindicators As Integer
    Public iNumberTheSymbolText As Integer
    Public iOverrideTitle As Integer
    Public iShowBaseline As Integer
    Public iAddProjectSummaryBars As Integer
    Public iShowLegend As Integer
    Public iRollUpMilestones As Integer
    Public isDateSensitive As Integer
    Public isBaselineOn As Integer
    Public icriticaltasksRed As Integer
    Public iShowTaskShading As Integer
    Public iEnterprisefieldsloaded As Integer
    Public LastWhichMain As String
    Public LinesPerPage As Integer
    Public LegendHeight As Double
    Public majortypestring As String
    Public minorstring As String
    Public maxsymbologychoices As Integer
    Public MSProjectFileName As String
    Public msgstringsub As String
    Public numberdecimalseparator As String
    Public numberoftasknames As Integer
    Public nProjectTaskCount As Integer
    Public nextleftcolumn As Integer
    Public nextrightcolumn As Integer
    Public nCustomTemplates As Integer
    Public origtemplatename As String
    Public origmajortypestring As String
    Public Milesxpos As Integer
    Public Milesypos As Integer
    Public numberofvaluesetsonDataGraph1 As Integer
    Public numberofvaluesetsonDataGraph2 As Integer
    Public ptemplatename As String
    Public papersizestring As String
    Public pagesizex As Double
    Public pagesizey As Double
    Public pagedimensions As String
    Public projectstatusdate As String
    Public outlineshading As Integer
    ''' <summary>
    ''' Private to this module, unlike almost every other setting here.
    ''' </summary>
    Private rc As Integer
    Public refreshnotes As Integer
    Public iReduceRows As Integer

    Public resources As Microsoft.Office.Interop.MSProject.Resources

    Public shadingtype As Integer
    Public standardtemplatesfolder As String
    Public sysfolder As String
    Public spibarstring As String
    Public spibartype As String
    Public ShowAllTasks As Integer
    Public setdateheadings As Integer
    Public scattersyms As Integer
    Public ScheduleStopLightColumn As Integer
    Public StartSymbolTextLine1 As String
    Public StartSymbolTextLine2 As String
    Public StartSymbolTextLine3 As String
    Public FinishSymbolTextLine1 As String
    Public FinishSymbolTextLine2 As String
    Public FinishSymbolTextLine3 As String
    Public StartSymbolNoteField As String
    Public FinishSymbolNoteField As String
    Public StartSymbolNoteString As String
    Public FinishSymbolNoteString As String
    Public SelectionFlag As String
    Public shadetaskrowpercent As Integer
    Public ShowUniqueIDOnsummary2 As Integer
    Public Stoplighttype As String
    Public stoplightnumberfieldA As String
    Public stoplightdatefieldA As String
    Public stoplightdatefieldB As String
    Public stoplightnumberfieldB As String
    Public title1override As String
    Public title2override As String
    Public title3override As String
    ''' <summary>
    ''' Interop handles into the open project's task collection and a single task, shared by every
    ''' caller of this module.
    ''' </summary>
    Public tasks As Microsoft.Office.Interop.MSProject.Tasks
    Public TS As Microsoft.Office.Interop.MSProject.Task
    Public templatefilename As String
    Public codedsymbolsShowBar As Integer
    Private templatename As String
    Public UseMatchingColors As Integer
    Public useroutlinelevel As Integer
    Public valuesetalignment As String
    Public WhichSymbologyToolbox As Integer
    Public whichdatagraphontop As Integer
    Public wizardpath As String
    Public WhichMain As String

    Public WizardSymbologyType As String
    Public iScatterSymbolsonPresentationTimeline As Integer
    Private Declare Function AllowSetForegroundWindowW Lib "user32" Alias "AllowSetForegroundWindow" (ByVal dwProcessId As Integer) As Boolean

    ''' <summary>
    ''' Each CC array is declared with upper bound 10, so it has slots 0 to 10;
    ''' Getcustomconstructsettings writes at most slots 1 to 9, so slots 0 and 10 keep whatever they
    ''' held before.
    ''' </summary>
    Public CCSymShape(10) As Integer
    Public CCDateField(10) As String
    Public CCSymbolNote(10) As String
    Public CCPercentComplete(10) As Integer
    Public CCSymText1(10) As String
    Public CCSymText2(10) As String
    Public CCSymText3(10) As String
    Public CCBarType(10) As Integer
    Public CCLevel(10) As Integer
    Public CCToolboxLevel(33) As Integer
    Public CCSymShowNote(10) As Integer
    Public SymbolBitmapNames(65) As String
    Public ConnectorBitmapNames(33) As String
    Public ComboBitmapNames(40) As String
    Public ColumnLeft(11) As String
    Public ColumnRight(11) As String
    Public costtype(7) As String
    Public datefieldlist(100) As String
    ''' <summary>
    ''' Guards the check-and-create in StartStatusFormThread, so two threads calling formstatusformx
    ''' at once cannot both build a form.
    ''' </summary>
    Private mStatusFormLock As Object = New Object()
    ''' <summary>
    ''' Upper bound 10000 gives 10001 slots in each enterprise table; the name and constant arrays
    ''' of one field type are laid out side by side.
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
    Public ganttoptionalSymbolText(21) As String
    Public ganttoptionalsymbolstype(21) As Integer
    Public GanttShowOptionalBar(11) As Integer
    Public ganttoptionalsymbolsField(21) As String
    Public ganttoptionalconnector(11) As Integer
    Public numberfieldlist(350) As String
    ''' <summary>
    ''' Maps a lowercase field name to a second name; "id" and "uniqueid" both map to "activityid",
    ''' so a reverse lookup by the second name is not unique.
    ''' </summary>
    Public ReadOnly CrossProductFieldPairs As String()() = New String()() {
        New String() {"name", "activityname"},
        New String() {"id", "activityid"},
        New String() {"uniqueid", "activityid"},
        New String() {"%complete", "percentcomplete"},
        New String() {"cost", "atcompletioncost"},
        New String() {"duration", "plannedduration"},
        New String() {"earlystart", "remainingearlystart"},
        New String() {"earlyfinish", "remainingearlyfinish"}}

    Private ReadOnly mEscapePollClock As New Stopwatch
    Private mEscapeLastAnswer As Boolean = False

    ''' <summary>
    ''' Hands out the status form, creating it on first use; the check is made without the lock, and
    ''' StartStatusFormThread repeats it under the lock.
    ''' </summary>
    Public ReadOnly Property formstatusformx As FormStatusform
        Get
            ' When the form's thread has ended (its Application.Run returned), both references are
            ' dropped so that a new form and thread are made. A fallback form built on the
            ' caller's thread has no thread stored, so this test never discards it.
            If mStatusForm IsNot Nothing AndAlso mStatusThread IsNot Nothing AndAlso Not mStatusThread.IsAlive Then
                mStatusThread = Nothing
                mStatusForm = Nothing
            End If
            If mStatusForm Is Nothing Then
                StartStatusFormThread()
            End If
            Return mStatusForm
        End Get
    End Property

    ''' <summary>
    ''' Builds the form on a new thread and stores it in mStatusForm, or builds it on the calling
    ''' thread if the new thread fails to start or does not report in time.
    ''' </summary>
    Private Sub StartStatusFormThread()
        SyncLock mStatusFormLock
            Dim readyEvent As ManualResetEvent
            Dim createdForm As FormStatusform
            ' A second caller that waited on the lock finds the form already made and returns
            ' without starting another thread.
            If mStatusForm IsNot Nothing Then
                Return
            End If
            readyEvent = New ManualResetEvent(False)
            createdForm = Nothing
            Try
                ' The form is built on the new thread so that its window belongs to that thread's
                ' message loop; the event is signalled right after construction, before
                ' Application.Run starts, so the waiting caller can pick up the form at that
                ' point.
                Dim statusThread As New Thread(New ThreadStart(Sub()
                                                                   createdForm = New FormStatusform()
                                                                   readyEvent.Set()
                                                                   Application.Run(createdForm)
                                                               End Sub))
                ' Windows Forms needs a single-threaded apartment; as a background thread it does
                ' not keep the process alive on exit.
                statusThread.SetApartmentState(ApartmentState.STA)
                statusThread.IsBackground = True
                statusThread.Name = "Milestones status form"
                statusThread.Start()
                ' Waits at most 10 seconds; on timeout the call returns False, createdForm may
                ' still be Nothing, and the fallback below takes over.
                readyEvent.WaitOne(10000)
                mStatusThread = statusThread
            Catch ex As Exception
                ' A failure here is logged and not rethrown, so the caller still receives a form
                ' from the fallback path.
                MPCWizFns.Logerrormessage("E1", "StartStatusFormThread")
            End Try
            ' Fallback: the form is created on the calling thread with no thread recorded, so it
            ' lives on that caller's message loop.
            If createdForm Is Nothing Then
                mStatusThread = Nothing
                createdForm = New FormStatusform()
            End If
            mStatusForm = createdForm
        End SyncLock
    End Sub

    ''' <summary>
    ''' Loads the custom-construct settings from the registry. Each setting is a comma list whose
    ''' entry k goes to slot k+1 of the matching CC array. Entries past the ninth are ignored, and a
    ''' setting with no comma is skipped completely, leaving that array unchanged.
    ''' </summary>
    Public Sub Getcustomconstructsettings()

        Dim CCDatesString As String
        Dim CCLabelsString As String
        Dim CCNumbersString As String
        Dim CCSymbolsString As String
        Dim i As Integer
        Dim ibound As Integer
        Dim strarray() As String
        Dim templabel As String

        FNname = "getcustomconstructsettings"

        templabel = "PercentCompleteField"
        ' Read straight into the shared field, with no parsing.
        PercentCompleteField = Getregistrysetting(templabel, "percentcomplete")

        templabel = "CCSymShowNoteString"
        ' Despite the variable name, this list fills CCSymShowNote.
        CCNumbersString = Getregistrysetting(templabel, "0,0,0,0,0,0,0")

        templabel = "CCPercentCompleteString"
        ' Despite the variable name, this list fills CCPercentComplete.
        CCLabelsString = Getregistrysetting(templabel, "0,0,0,0,0,0,0")

        templabel = "CCSymShapeString"
        CCSymbolsString = Getregistrysetting(templabel, "3,4,5,6,5,6,7")

        templabel = "CCLevelString"
        ' The literal has ten entries, but only nine are used because of the cap applied below.
        Dim CCLevelsString = Getregistrysetting(templabel, "6,6,6,6,6,6,6,6,6,6")

        templabel = "CCDateFieldString"
        CCDatesString = Getregistrysetting(templabel, "start,finish,baselinestart,baselinefinish,none,none,none")

        templabel = "CCSymText1String"
        Dim CCSymtext1String = Getregistrysetting(templabel, "none,none,none,none,none,none,none")

        templabel = "CCSymText2String"
        Dim CCSymtext2String = Getregistrysetting(templabel, "none,none,none,none,none,none,none")

        templabel = "CCSymText3String"
        Dim CCSymtext3String = Getregistrysetting(templabel, "none,none,none,none,none,none,none")

        templabel = "CCSymNoteSTring"
        Dim CCNotesString = Getregistrysetting(templabel, "none,none,none,none,none,none,none")

        templabel = "CCBarTypeString"
        ' The literal has six entries, which fill CCBarType slots 1 to 6 and leave slots 7 to 10
        ' as they were.
        Dim CCTypeString As String = Getregistrysetting(templabel, "1,0,3,0,5,0")

        ' Example with the literal "3,4,5,6,5,6,7": UBound is 6, so slots 1 to 7 get
        ' 3,4,5,6,5,6,7. CInt raises an exception on non-numeric text, and this method does not
        ' catch it.
        strarray = Split(CCSymbolsString, ",")
        ibound = UBound(strarray)
        ' Caps the copy at source indexes 0 to 8, so it writes slots 1 to 9 and never goes past
        ' the array's upper bound of 10.
        If ibound > 8 Then
            ibound = 8
        End If
        ' A single value (UBound 0) fails this test, so a one-entry list is never applied.
        If ibound > 0 Then
            For i = 0 To ibound
                CCSymShape(i + 1) = CInt(strarray(i))
                ' Any shape outside 0 to 64 is replaced by 1.
                If CCSymShape(i + 1) < 0 Or CCSymShape(i + 1) > 64 Then
                    CCSymShape(i + 1) = 1
                End If
            Next i
        End If

        strarray = Split(CCNumbersString, ",")
        ibound = UBound(strarray)
        If ibound > 8 Then
            ibound = 8
        End If
        If ibound > 0 Then
            For i = 0 To ibound
                CCSymShowNote(i + 1) = CInt(strarray(i))
                ' Only 0 or 1 is kept; any other value becomes 0.
                If CCSymShowNote(i + 1) < 0 Or CCSymShowNote(i + 1) > 1 Then
                    CCSymShowNote(i + 1) = 0
                End If
            Next i
        End If

        strarray = Split(CCLabelsString, ",")
        ibound = UBound(strarray)
        If ibound > 8 Then
            ibound = 8
        End If
        If ibound > 0 Then
            For i = 0 To ibound
                ' No range check is made, so any integer, including a negative one, is stored.
                CCPercentComplete(i + 1) = CInt(strarray(i))
            Next i
        End If

        strarray = Split(CCDatesString, ",")
        ibound = UBound(strarray)
        If ibound > 8 Then
            ibound = 8
        End If
        If ibound > 0 Then
            For i = 0 To ibound
                ' Field names are stored as given, untrimmed, so "start, finish" would store "
                ' finish" with a leading space.
                CCDateField(i + 1) = strarray(i)
            Next i
        End If

        strarray = Split(CCLevelsString, ",")
        ibound = UBound(strarray)
        ' With the ten-entry literal, UBound 9 is cut to 8: slots 1 to 9 get 6 and the tenth entry
        ' is dropped.
        If ibound > 8 Then
            ibound = 8
        End If
        If ibound > 0 Then
            For i = 0 To ibound
                ' Levels are stored unchecked.
                CCLevel(i + 1) = CInt(strarray(i))
            Next i
        End If

        strarray = Split(CCNotesString, ",")
        ibound = UBound(strarray)
        If ibound > 8 Then
            ibound = 8
        End If
        If ibound > 0 Then
            For i = 0 To ibound
                ' Note, text and date entries are copied as strings, so "none" is stored
                ' literally.
                CCSymbolNote(i + 1) = strarray(i)
            Next i
        End If

        strarray = Split(CCSymtext1String, ",")
        ibound = UBound(strarray)
        If ibound > 8 Then
            ibound = 8
        End If
        If ibound > 0 Then
            For i = 0 To ibound
                CCSymText1(i + 1) = strarray(i)
            Next i
        End If

        strarray = Split(CCSymtext2String, ",")
        ibound = UBound(strarray)
        If ibound > 8 Then
            ibound = 8
        End If
        If ibound > 0 Then
            For i = 0 To ibound
                CCSymText2(i + 1) = strarray(i)
            Next i
        End If

        strarray = Split(CCSymtext3String, ",")
        ibound = UBound(strarray)
        If ibound > 8 Then
            ibound = 8
        End If
        If ibound > 0 Then
            For i = 0 To ibound
                CCSymText3(i + 1) = strarray(i)
            Next i
        End If

        strarray = Split(CCTypeString, ",")
        ibound = UBound(strarray)
        If ibound > 8 Then
            ibound = 8
        End If
        If ibound > 0 Then
            For i = 0 To ibound
                CCBarType(i + 1) = CInt(strarray(i))
                ' Bar types outside 0 to 32 are replaced by 1.
                If CCBarType(i + 1) < 0 Or CCBarType(i + 1) > 32 Then
                    CCBarType(i + 1) = 1
                End If
            Next i
        End If
    End Sub
End Module

' Runs the front end of a schedule refresh. RefreshMain, RefreshP6Main and RefreshXmlMain each
' connect to the schedule automation object held in objmilestones, load a source (a Microsoft
' Project file or server project, a P6 XML file, or a Microsoft Project XML file), set up
' FormRefreshscreen and show it modally. For the XML sources, RefreshXmlSymbols walks every
' schedule line and symbol, matches each symbol tag to a source task, and rewrites dates, text,
' notes and percent complete. It saves a report to the registry and shows it in FormRefreshReport.
' Shared module state ties these steps together: the mode flags (bIsFileXML, bIsFileP6XML,
' ProjectInterfaceType), the nickname and file lists built by GetMasterRefreshList, and the
' per-symbol AutomationInt flags that ClearAllAutomationIntegers zeroes and Getsymbolflag reads.
Imports System.Text
Imports BrasaFen

Public Module MPCFormsRefresh

    ''' <summary>
    ''' Names offered as refresh-with fields, filled from index 1 by
    ''' AddenterprisefieldstolistRefresh in the same order as the combo items; nValidRefreshFields
    ''' is the count of entries set.
    ''' </summary>
    Public ValidRefreshFields(1000) As String
    Public nValidRefreshFields, nTasksAppended As Integer
    Public AppendSymbologyRowNumberfield, AppendFlag As String
    Public bThisTaskChanged(10000) As Boolean
    ''' <summary>
    ''' Parallel 1-based arrays filled by GetMasterRefreshList: slot i of each holds the file path
    ''' and the nickname parsed from the same refresh-list token, and the bound of 100 caps how many
    ''' tokens can be stored.
    ''' </summary>
    Public refreshmultifilenames(100) As String
    Public refreshmultinicknames(100) As String
    Public iAppendMergeMode, IAppendAllTasks As Integer
    Public currentuniqueid, currentrefreshdatetype, currentsymtxt1, currentsymtxt2, currentsymtxt3, currentsymnote As String
    Private refreshreportProjectID As String
    Private thissymbolnickname As String
    Private refreshreportlastUniqueID As String
    Private bdynamicrollup As Boolean
    ''' <summary>
    ''' Task read by Symboldatefield, which takes no task argument, so this must be assigned before
    ''' that function is called.
    ''' </summary>
    Private tsk As Microsoft.Office.Interop.MSProject.Task
    Public iAresymbolstaggedwithNickname, iScanofScheduleshowsnicknames, iHighlightInactiveTasks, iReportInactiveTasks As Integer
    Public iProjectServerList As Integer
    Public bDoesThisFileHaveNicknames As Boolean
    ''' <summary>
    ''' Result of GetMasterRefreshList for multi-file refresh; 0 means the refresh string was
    ''' shorter than ten characters.
    ''' </summary>
    Private numberofrefreshfiles As Integer
    Public currentrefreshnickname As String
    Public iReportProjectTasksNotMatched As Integer
    Private obsoletesymbolindex, multiNsymbolsChanged As Integer
    Public HighlightObsoleteMilestones As Integer
    Public iRefreshOnlyVisibleTasks As Integer
    Public iReportTasksNotTagged As Integer
    Public tempflagval As Integer
    Public refreshSymbolTexttype, refreshsymbolnotetype As Integer
    Public bthisSymbolTextChanged As Boolean
    Public numberofSymbolTextChanges As Integer
    ''' <summary>
    ''' Last report text; RefreshXmlSymbols and Displayrefreshresultsx both set it to the text they
    ''' display.
    ''' </summary>
    Public refreshstringxxx As String
    Public chartcreationversion, MakeReport As Integer
    Public refreshsplitinfo() As String
    Public constraintvar As String
    Public constraintdatedate As String
    Public filenumber As Integer
    Public refreshoutputstring As String
    Public SetIndividualPercentComplete As Integer
    Public iLeaveSchedulesOpen As Integer
    Public refreshsymbolnotes As Integer
    ''' <summary>
    ''' One flag per symbol type number: RefreshMain clears entries 0-64 and Unusedsymbol sets those
    ''' for types present on the schedule before choosing a free one.
    ''' </summary>
    Private ReadOnly symboltypes(65) As Boolean
    Public iRefreshSymbolText As Integer
    Public bSomesymbolswrongtype As Boolean
    Public dateschanged As Integer
    Public RefreshPC As Integer
    Public RefreshDependentSymbols As Integer
    Public RefreshAllColumns As Integer
    Public ResetDates As Integer
    Public iReportExceptions As Integer
    Public AppendNewTasks As Integer

    ''' <summary>
    ''' Entry point for refreshing from Microsoft Project, from a file or a server. It resets the
    ''' run counters and reads the schedule and project file names from the registry. It then
    ''' connects to the schedule object, opens or attaches the project, and configures
    ''' FormRefreshscreen for the current mode and template before showing it modally. A step that
    ''' cannot connect shows a message and calls CleanupAndEnd.
    ''' </summary>
    Public Sub RefreshMain()

        FNname = "RefreshMain"
        Dim xxx As String

        ' Counters are reset here so totals from an earlier run in the same process do not carry
        ' into this one.
        nTasksAppended = 0
        multiNsymbolsChanged = 0
        ' Append is enabled by default and disabled again further down for the multi-file modes.
        FormRefreshscreen.CHKAppendTasks.Enabled = True
        bUsingGetObject = False
        dateschanged = 0
        numberofSymbolTextChanges = 0
        Writeoutdebugautomationint("1")
        Dim i As Integer
        Dim ss As String

        Try

            ' Failures in field setup are only logged, so the run continues with whatever field
            ' lists these calls managed to build.
            Setupnumberfields()
            Setupdatefields()
            GetCustomEnterpriseFieldsFromRegistry()
        Catch
            ss = "E0.1"
            Logerrormessage(ss, "RefreshMain")
        End Try
        ' Clears the symbol-type usage flags that Unusedsymbol fills; entry 65 is left as it was.
        For i = 0 To 64
            symboltypes(i) = False
        Next
        Try
            xxx = "refreshmilestonesfilename"
            ss = ""
            ' Both names come from the registry with an empty default, so a missing setting gives
            ' an empty file name rather than an error.
            MilestonesFileName = Getregistrysetting(xxx, ss)
            xxx = "RefreshMSProjectFileName"
            ss = ""
            MSProjectFileName = Getregistrysetting(xxx, ss)

            LogRefreshStart(MilestonesFileName)

            MakeReport = 1

        Catch e As Exception
            ss = "E0.2"
            Logerrormessage(ss, "RefreshMain")
        End Try

        'Open milestones
        Do
            dateschanged = 0
            If objmilestones Is Nothing Then
                Try
                    objmilestones = Getmilestonesobjectfile(MilestonesFileName)
                Catch
                    ss = "E0.3"

                    Logerrormessage(ss, "RefreshMain")
                End Try
                ' If Getmilestonesobjectfile still leaves no object, the sub shows a message and
                ' ends here, so the loop condition is only reached with a live object.
                If objmilestones Is Nothing Then
                    DoStandardMessageBox("Trouble getting connection to Milestones Professional")
                    CleanupAndEnd()
                    Exit Sub
                End If
            End If
            objmilestonestemp = objmilestones
            Try
                MilesSetStatusMessage("0 %", "", "", objmilestones)
                ' Zeroes every symbol's AutomationInt flag so values from an earlier run cannot be
                ' read by Getsymbolflag during this one.
                ClearAllAutomationIntegers()

            Catch
                ss = "E0.4"

                Logerrormessage(ss, "RefreshMain")
            End Try

            Try
                ' The current UseAntiAliasing value (1 when unreadable) is written to the registry
                ' under iAntiAliasSetting before anti-aliasing is switched off; reversing the
                ' order would store 0.
                iAntiAliasSetting = SmartStringToInt(objmilestones.getmiscproperty("UseAntiAliasing"), 1)
                ss = "iAntiAliasSetting"
                xxx = CStr(iAntiAliasSetting)
                Saveregistrysetting(ss, xxx)
                objmilestones.setmiscproperty("UseAntiAliasing", 0)
            Catch e As Exception

                xxx = "E0.5"
                Logerrormessage(xxx, "RefreshMain")

            End Try
        Loop Until Not objmilestones Is Nothing


        Try
            ' The refresh text file sits under a fixed name in the schedule object's My Documents
            ' folder; on failure refreshfilename keeps its previous value.
            refreshfilename = objmilestones.GetMyDocumentsFolder & "\milesrefreshfile.txt"
        Catch
            xxx = "E1"

            Logerrormessage(xxx, "RefreshMain")

        End Try
        Writeoutdebugautomationint("2")

        ' Only the four server modes skip this step; every other mode, including file-based multi
        ' refresh, opens the schedule tag's project file here.
        If ProjectInterfaceType <> "psrefreshmenu" And ProjectInterfaceType <> "refreshmultipserversellines" And ProjectInterfaceType <> "refreshmultipserver" And ProjectInterfaceType <> "psrefreshmenusellines" Then
            GetScheduleTagAndOpenFile()
        End If


        'START MICROSOFT PROJECT
        If ProjectInterfaceType = "psrefreshmenu" Or ProjectInterfaceType = "psrefreshmenusellines" Then
            ' Server modes reuse a Project application already held in MicrosoftProjectObject and
            ' create one only when none exists.
            If MicrosoftProjectObject Is Nothing Then
                Try
                    MicrosoftProjectObject = mpcFileOps.CreateProjectAppResilient()
                Catch e As Exception
                    ss = "E2.1"

                    Logerrormessage(ss, "RefreshMain")
                    DoStandardMessageBox("Trouble getting connection to Microsoft Project")
                    Logthis2("Trouble getting connection to Microsoft Project", objmilestones)
                    CleanupAndEnd()

                End Try
            End If


            Try
                objproject = MicrosoftProjectObject.ActiveProject
            Catch e As Exception
                ss = "E2"

                Logerrormessage(ss, "RefreshMain")
                DoStandardMessageBox("Trouble getting connection to Microsoft Project")
                Logthis2("Trouble getting connection to Microsoft Project", objmilestones)
                CleanupAndEnd()
            End Try

            Dim t As String

            Try
                objmilestones.minimizewindow()

                ' FileOpen is called with no file name, so Project shows its own open dialog, and
                ' pjPromptPool asks about the resource pool; a result of "false" or "0" is treated
                ' as a cancelled or failed open and ends the run.
                t = MicrosoftProjectObject.FileOpen(, , , , , , , , , , , Microsoft.Office.Interop.MSProject.PjPoolOpen.pjPromptPool)
                If LCase(t) = "false" Or LCase(t) = "0" Then
                    CleanupAndEnd()
                End If


            Catch e As Exception
                ss = "E2.3"

                Logerrormessage(ss, "RefreshMain")
                DoStandardMessageBox("Trouble getting connection to Microsoft Project")
                Logthis2("Trouble getting connection to Microsoft Project", objmilestones)
                CleanupAndEnd()
            End Try
            Try
                ' Waits before ActiveProject is read again below, because the earlier read was
                ' taken before FileOpen and may point at a different project.
                Waitloop(waitlooplength)
            Catch e As Exception
                ss = "E2.4"

                Logerrormessage(ss, "RefreshMain")
                DoStandardMessageBox("Trouble getting connection to Microsoft Project")
                Logthis2("Trouble getting connection to Microsoft Project", objmilestones)
                CleanupAndEnd()
            End Try


            Try
                objproject = MicrosoftProjectObject.ActiveProject
            Catch e As Exception
                ss = "E2.5"

                Logerrormessage(ss, "RefreshMain")
                DoStandardMessageBox("Trouble getting connection to Microsoft Project")
                Logthis2("Trouble getting connection to Microsoft Project", objmilestones)
                CleanupAndEnd()
            End Try
            Try


                ' Enterprise fields are loaded only after the server project is active;
                ' AddenterprisefieldstolistRefresh reads the resulting enterprisefields list.
                EnsureEnterpriseFieldsLoaded()


            Catch e As Exception
                ss = "E2.6"
                Logerrormessage(ss, "RefreshMain")
                DoStandardMessageBox("Trouble getting connection to Microsoft Project")
                Logthis2("Trouble getting connection to Microsoft Project", objmilestones)
                CleanupAndEnd()
            End Try




        End If
        Try
            FormRefreshscreen.CHKRefreshTextAndNotes.Enabled = True
            FormRefreshscreen.CHKRefreshPC.Enabled = True
            iRefreshSymbolText = 1
            RefreshPC = 1
            ' A scatter-chart template turns off text/note and percent-complete refresh, both in
            ' the checkboxes and in iRefreshSymbolText and RefreshPC, which are 1 for every other
            ' template.
            If Trim(ptemplatename) = "scatterchart" Then
                FormRefreshscreen.CHKRefreshTextAndNotes.Enabled = False
                FormRefreshscreen.CHKRefreshPC.Enabled = False
                iRefreshSymbolText = 0
                RefreshPC = 0
            End If
        Catch
            xxx = "E3"

            Logerrormessage(xxx, "RefreshMain")
            DoStandardMessageBox("Trouble getting connection to Milestones Professional")
            CleanupAndEnd()
        End Try

        ' Nicknames are read from the seventh comma field of a symbol tag and need a refresh list
        ' that maps each nickname to a file.
        iScanofScheduleshowsnicknames = CheckScheduleForNicknames()

        If ProjectInterfaceType = "refreshmulti" Or ProjectInterfaceType = "refreshmultipserver" Then
            ' In the multi-file modes a nickname hit marks the schedule as nickname-tagged; in any
            ' single-file mode it shows a message and ends the run.
            If iScanofScheduleshowsnicknames = 1 Then iAresymbolstaggedwithNickname = 1
        Else
            If iScanofScheduleshowsnicknames = 1 Then
                MsgBox("This Milestones schedule has symbols which are tagged with nicknames.  When nicknames are used, the schedule must have a refresh list identifying the file associated with each Project_File_Nickname.")
                CleanupAndEnd()
            End If
        End If
        'Get master list of files to refresh out of milestones if multiple refresh is chosen
        If ProjectInterfaceType = "refreshmulti" Or ProjectInterfaceType = "refreshmultipserver" Then

            ' The schedule's own refresh list is parsed into refreshmultinicknames and
            ' refreshmultifilenames, and task append is disabled for multi-file refresh.
            numberofrefreshfiles = GetMasterRefreshList(objmilestones.GetProjectRefreshList)
            If numberofrefreshfiles < 0 Then
                Logthis2("there is a problem with the file's refresh string" & MSProjectFileName, objmilestones)
                LogSeparator()
                DoStandardMessageBox("there is a problem with the file's refresh string" & MSProjectFileName)
                CleanupAndEnd()
            End If

            FormRefreshscreen.CHKAppendTasks.Enabled = False
            FormRefreshscreen.Text = "Refresh Options  (Refreshing using Milestones refresh file List)"

        End If
        ' Sets the schedule's PromptForFilenameAfterFirstSave property to 0; both XML entry points
        ' set it the same way before showing the form.
        objmilestones.SetMiscProperty("PromptForFilenameAfterFirstSave", 0)

        Waitloop(25)

        ' Only a plain Microsoft Project XML run changes the label here; a P6 run gets its
        ' captions from PrepareRefreshScreenForP6.
        If bIsFileXML = True AndAlso Not bIsFileP6XML = True Then
            FormRefreshscreen.Label11.Text = "Refresh a Milestones schedule from an XML file"
        End If

        ' ShowDialog blocks until the form closes, so TopMost takes effect only after the dialog
        ' has been dismissed.
        FormRefreshscreen.ShowDialog()
        FormRefreshscreen.TopMost = True

    End Sub
    ''' <summary>
    ''' Shared by both XML entry points: the constraint button and append option are turned off for
    ''' XML sources, append is unchecked, and the captions name the XML type according to
    ''' bIsFileP6XML.
    ''' </summary>
    Private Sub PrepareRefreshScreenForP6()
        Try
            With FormRefreshscreen
                .BTNConstraints.Enabled = False
                .CHKAppendTasks.Enabled = False
                .CHKAppendTasks.Checked = False
                If bIsFileP6XML Then
                    .Text = "Refresh Options  (Refreshing from a Primavera P6 XML file)"
                    .Label11.Text = "Refresh a Milestones schedule from a Primavera P6 XML file"
                Else
                    .Text = "Refresh Options  (Refreshing from a Microsoft Project XML file)"
                    .Label11.Text = "Refresh a Milestones schedule from a Microsoft Project XML file"
                End If
            End With
        Catch e As Exception
            Dim ss As String = "E1"
            Logerrormessage(ss, "PrepareRefreshScreenForP6")
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for refreshing from a P6 XML file. It sets both XML flags and reads the refresh
    ''' variable (default "uniqueid") and the schedule path from the registry. It then connects to
    ''' the schedule, parses the file named by P6XMLFileName into P6Data and loads it into arrays,
    ''' and shows the refresh form modally. All of this sits in one Try, so a failure logs E1 and
    ''' skips the remaining steps, but the process-exit check below still runs.
    ''' </summary>
    Public Sub RefreshP6Main()

        FNname = "RefreshP6Main"

        Dim xxx As String

        Try
            bIsFileP6XML = True
            bIsFileXML = True
            xxx = "projectrefreshvariable"
            Dim ss As String = "uniqueid"
            projectrefreshvariable = FixedUpText(Getregistrysetting(xxx, ss))

            xxx = "refreshmilestonesfilename"
            ss = ""
            Dim schedulefilename As String = Getregistrysetting(xxx, ss)
            LogRefreshStart(schedulefilename)

            ' A path of three characters or fewer is treated as absent, and the already-running
            ' schedule object is used instead of opening a file.
            If Len(schedulefilename) > 3 Then
                objmilestones = Getmilestonesobjectfile(schedulefilename)
            Else
                objmilestones = Getmilestonesobject()
            End If

            objmilestonestemp = objmilestones

            Try
                refreshfilename = objmilestones.GetMyDocumentsFolder & "\milesrefreshfile.txt"
            Catch
                'eat the exception
            End Try

            ' Read the P6 XML file into P6Data and load its activities into the arrays.
            xxx = "P6XMLFileName"
            ss = ""
            P6Data = ReadP6Xml(Getregistrysetting(xxx, ss))

            ' Runs only after P6Data has been assigned from the parsed file on the previous step.
            P6ReadIntoArrays(objmilestones)

            PrepareRefreshScreenForP6()

            Try
                objmilestones.SetMiscProperty("PromptForFilenameAfterFirstSave", 0)
            Catch
            End Try

            FormRefreshscreen.ShowDialog()

        Catch e As Exception
            xxx = "E1"
            Logerrormessage(xxx, "RefreshP6Main")
        End Try

        ' When this code owns the host process, closing the form ends the whole process with exit
        ' code 0.
        If OwnsTheProcess() Then
            Environment.Exit(0)
        End If

    End Sub

    ''' <summary>
    ''' Follows the same sequence as RefreshP6Main for a Microsoft Project XML file: bIsFileP6XML is
    ''' cleared, and Xmlreadfile reads the source instead of the P6 reader.
    ''' </summary>
    Public Sub RefreshXmlMain()

        FNname = "RefreshXmlMain"

        Dim xxx As String

        Try
            bIsFileP6XML = False
            bIsFileXML = True
            xxx = "projectrefreshvariable"
            Dim ss As String = "uniqueid"
            projectrefreshvariable = FixedUpText(Getregistrysetting(xxx, ss))

            xxx = "refreshmilestonesfilename"
            ss = ""
            Dim schedulefilename As String = Getregistrysetting(xxx, ss)
            LogRefreshStart(schedulefilename)

            If Len(schedulefilename) > 3 Then
                objmilestones = Getmilestonesobjectfile(schedulefilename)
            Else
                objmilestones = Getmilestonesobject()
            End If

            objmilestonestemp = objmilestones

            Try
                refreshfilename = objmilestones.GetMyDocumentsFolder & "\milesrefreshfile.txt"
            Catch
                'eat the exception
            End Try

            Xmlreadfile(objmilestones)

            PrepareRefreshScreenForP6()

            Try
                objmilestones.SetMiscProperty("PromptForFilenameAfterFirstSave", 0)
            Catch
            End Try

            FormRefreshscreen.ShowDialog()

        Catch e As Exception
            xxx = "E1"
            Logerrormessage(xxx, "RefreshXmlMain")
        End Try

        If OwnsTheProcess() Then
            Environment.Exit(0)
        End If

    End Sub

    ''' <summary>
    ''' Example tag "1234,finish,name,none,,notes": the symbol matches the task whose key is "1234",
    ''' its date comes from finish, text slot 1 from name, slots 2 and 3 are skipped, and its note
    ''' comes from notes. Totals and per-task change lines are gathered in local tables, and the
    ''' finished report is also saved under the registry key refreshreportstring.
    ''' </summary>
    Public Sub RefreshXmlSymbols(ByVal objms As Object)

        ' General-XML refresh.  Updates the Milestones symbols of the active schedule
        ' from the bound XML file (MS Project or Primavera P6), using the project refresh
        ' variable to match each symbol's tagged task to the XML.  For each matched task,
        ' the symbol dates, text, note, and percent complete are set to the XML values.
        ' Output is shown in a report window.

        FNname = "RefreshXmlSymbols"
        Try
            Dim objmiles As Object = objms

            ' --- Live matching table built once: refresh-variable value (lowercased) ->
            ' --- XML task index.  Also a secondary table keyed on the literal
            ' --- uniqueid / activityid / guid values, so a symbol can still match when
            ' --- the project refresh variable is a column the XML import did not load.
            Dim xmlMatchIndex As New Dictionary(Of String, Integer)
            ' Source task indices run from 1 to XMLnumberoftasks.
            Dim numTasks As Integer = XMLnumberoftasks
            Dim t1 As Integer
            For t1 = 1 To numTasks
                Dim k As String = LCase(Trim(GetTaskValuexml(t1, projectrefreshvariable, objmilestones)))
                ' Keys are trimmed and lowercased, so matching ignores case; tasks with an empty
                ' value are left out, and on duplicate keys the first task wins.
                If Len(k) > 0 AndAlso Not xmlMatchIndex.ContainsKey(k) Then xmlMatchIndex(k) = t1
            Next
            Dim xmlIdIndex As New Dictionary(Of String, Integer)
            Dim a1 As Integer
            For a1 = 1 To numTasks
                ' The first-wins rule applies across all three ID columns, so an activityid of a
                ' later task cannot replace an equal uniqueid already stored for an earlier one.
                Dim idvals As String() = {"uniqueid", "activityid", "guid"}
                Dim idv As String
                For Each idv In idvals
                    Dim iv As String = LCase(Trim(GetTaskValuexml(a1, idv, objmilestones)))
                    If Len(iv) > 0 AndAlso Not xmlIdIndex.ContainsKey(iv) Then xmlIdIndex(iv) = a1
                Next
            Next

            ' --- Counters / change log ---------------------------------------------
            Dim nTasksMatched As Integer = 0
            Dim nTasksUnmatched As Integer = 0
            Dim nDateChanges As Integer = 0
            Dim nTextNoteChanges As Integer = 0
            Dim nPercentChanges As Integer = 0

            ' changesByUid holds each task's change lines, nameByUid the name shown in the report,
            ' uidOrder the order in which tasks first changed, unmatchedTags each unknown key
            ' once, and recordedSymbols the schedule lines already prepared.
            Dim changesByUid As New Dictionary(Of String, StringBuilder)
            Dim nameByUid As New Dictionary(Of String, String)
            Dim uidOrder As New List(Of String)
            Dim unmatchedTags As New List(Of String)
            Dim recordedSymbols As New HashSet(Of Integer)

            ' An unreadable line count becomes 0, and the symbol loop then does nothing.
            Dim nscanlinesx As Integer = SmartStringToInt(objmiles.getnumberoflines(), 0)

            For L = 1 To nscanlinesx

                Dim numbersymbolsinliney As Integer = SmartStringToInt(objmiles.getnumberofsymbolsinline(L), 0)
                ' Snapshot of the combined change counters before this line; it is compared after
                ' the symbol loop to decide whether the line needs refreshtask.
                Dim changesBeforeLine As Integer = nDateChanges + nTextNoteChanges + nPercentChanges
                For S = 1 To numbersymbolsinliney
                    Dim symboltag As String = objmiles.getsymbolproperty(L, S, "SymbolTag")
                    ' A tag shorter than three characters cannot hold a key, a comma and a field,
                    ' so the symbol is left alone.
                    If Len(symboltag) < 3 Then Continue For
                    Dim IIX As Integer = SmartStringToInt(objmiles.getsymbolproperty(L, S, "SymbolType"), 1)
                    Dim usagetype As String = LCase(CStr(objmiles.gettoolboxsymbolproperty(IIX, "usage")))
                    ' Symbols whose toolbox usage is status are never refreshed from the source.
                    If usagetype = "status" Then Continue For
                    Dim multi() As String = Split(symboltag, ",")
                    ' A key and a date field are both needed, so a tag without a comma is skipped.
                    If UBound(multi) < 1 Then Continue For

                    Dim xrefrencefield As String = LCase(Trim(multi(0)))
                    Dim xrefresharray As String = Trim(multi(1))
                    If Len(xrefrencefield) < 1 OrElse Len(xrefresharray) < 1 Then Continue For

                    ' Find the XML task whose value for the refresh variable matches.
                    If Not xmlMatchIndex.ContainsKey(xrefrencefield) AndAlso xmlIdIndex.ContainsKey(xrefrencefield) Then
                        xmlMatchIndex(xrefrencefield) = xmlIdIndex(xrefrencefield)
                    End If
                    If Not xmlMatchIndex.ContainsKey(xrefrencefield) Then
                        ' Every unmatched symbol adds to the count, but each key appears only once
                        ' in the report list.
                        nTasksUnmatched = nTasksUnmatched + 1
                        If Not unmatchedTags.Contains(xrefrencefield) Then unmatchedTags.Add(xrefrencefield)
                        Continue For
                    End If
                    nTasksMatched = nTasksMatched + 1

                    Dim masterIdx As Integer = xmlMatchIndex(xrefrencefield)
                    ' The report name comes from activityname for P6 and from name for Microsoft
                    ' Project XML.
                    Dim masterName As String = GetTaskValuexml(masterIdx, If(bIsFileP6XML, "activityname", "name"), objmilestones)

                    ' recordedSymbols stores line numbers, so the page switch and optional column
                    ' refresh happen once per line, using the task of that line's first matched
                    ' symbol.
                    If Not recordedSymbols.Contains(L) Then
                        recordedSymbols.Add(L)
                        Try
                            Setthecurrentpagefortask(L, objmilestones)
                        Catch
                        End Try
                        If RefreshAllColumns = 1 Then
                            Try
                                PutOutColumnValuesxml(masterIdx, L, objmilestones)
                            Catch e As Exception
                                Dim ss1 As String = "E-cols"
                                Logerrormessage(ss1, "RefreshP6Symbols")
                            End Try
                        End If
                    End If

                    ' === Refresh the main symbol date from the matched XML task =====
                    Dim masterdatefield As String = GetTaskValuexml(masterIdx, xrefresharray, objmilestones)
                    ' Both dates pass through FormatTheDateStringShort before they are compared,
                    ' so differences finer than the short format do not count as changes. A
                    ' non-date source value leaves the symbol alone, and a non-date symbol value
                    ' is compared as raw text and replaced.
                    If SmarterIsDate(masterdatefield) = True Then
                        Dim currentdatefield As String = FormatTheDateStringShort(objmilestones, CDate(masterdatefield))
                        Dim currentsymboldate As String = objmiles.getsymbolproperty(L, S, "Date")
                        If SmarterIsDate(currentsymboldate) Then
                            currentsymboldate = FormatTheDateStringShort(objmilestones, CDate(currentsymboldate))
                        End If
                        If Not currentdatefield = currentsymboldate Then
                            objmiles.setsymbolproperty(L, S, "Date", currentdatefield)
                            nDateChanges = nDateChanges + 1
                            RecordP6Change(xrefrencefield, masterName, xrefresharray & " date: " & currentsymboldate & "  ->  " & currentdatefield, changesByUid, nameByUid, uidOrder)
                        End If
                    End If

                    ' === Refresh text / note for the four symbol slots ==============
                    ' multi(1) holds the main symbol date field; multi(2)-multi(4) are
                    ' SymbolText 1-3 and multi(5) is the symbol note.
                    Dim slot As Integer
                    For slot = 1 To 3
                        ' Stops at the first slot the tag does not reach; a field that is empty or
                        ' "none" leaves that slot's text untouched.
                        If UBound(multi) < slot + 1 Then Exit For
                        Dim symbolfield As String = Trim(multi(slot + 1))
                        If Len(symbolfield) < 1 OrElse LCase(symbolfield) = "none" Then Continue For
                        Dim fieldvalue As String
                        fieldvalue = GetTaskValuexml(masterIdx, symbolfield, objmilestones)
                        ' The source value is formatted for its field before comparing, so a value
                        ' that formats to the current text causes no write and no report entry.
                        Dim newsymboltext As String = FormatSymbolText(fieldvalue, symbolfield)
                        Dim symboltext As String = objmiles.getsymbolproperty(L, S, "SymbolText", slot)
                        If Not newsymboltext = symboltext Then
                            objmiles.setsymbolproperty(L, S, "SymbolText", newsymboltext, slot)
                            nTextNoteChanges = nTextNoteChanges + 1
                            RecordP6Change(xrefrencefield, masterName, "text (" & symbolfield & "): """ & symboltext & """  ->  """ & newsymboltext & """", changesByUid, nameByUid, uidOrder)
                        End If
                    Next

                    ' The note is refreshed only when the tag has a sixth field, and the report
                    ' records that it changed but not the note text.
                    If UBound(multi) >= 5 Then
                        Dim symbolfield As String = Trim(multi(5))
                        If Len(symbolfield) > 0 AndAlso Not LCase(symbolfield) = "none" Then
                            Dim newsymbolnote As String = Fixupsymbolnote(GetTaskValuexml(masterIdx, symbolfield, objmilestones))
                            Dim symbolnote As String = objmiles.getsymbolproperty(L, S, "SymbolNotes")

                            If Not newsymbolnote = symbolnote Then
                                objmiles.setsymbolproperty(L, S, "SymbolNotes", newsymbolnote)
                                nTextNoteChanges = nTextNoteChanges + 1
                                RecordP6Change(xrefrencefield, masterName, "note (" & symbolfield & ") updated", changesByUid, nameByUid, uidOrder)
                            End If
                        End If
                    End If

                    ' === Refresh the Percent 1 symbol variable ======================
                    Dim xmlHasPercent As Boolean = False
                    Dim xmlPercentComplete As Double = 0
                    If bIsFileP6XML Then
                        Dim p6act As MPCP6Xml.P6Activity = P6RowActivity(masterIdx)
                        If Not p6act Is Nothing Then
                            xmlHasPercent = True
                            ' The P6 activity value is scaled by 100 to match the symbol's percent
                            ' scale; 0.35 becomes 35.
                            xmlPercentComplete = p6act.PercentComplete * 100
                        End If
                    Else
                        ' A "%" suffix is stripped, so "45%" becomes 45; appending "" turns a
                        ' Nothing result into an empty string, which IsNumeric rejects.
                        Dim pctText As String = Replace(Trim(GetTaskValuexml(masterIdx, "percentcomplete", objmilestones) & ""), "%", "")
                        If IsNumeric(pctText) Then
                            xmlHasPercent = True
                            xmlPercentComplete = CDbl(pctText)
                        End If
                    End If
                    If xmlHasPercent Then
                        ' An error from ismilestone or from the Percent1Override read or write
                        ' skips only this symbol's percent update.
                        Try
                            ' For milestones, a date field whose name contains "start" sets
                            ' 100PercentNeededToFillMilestones to 0, and any other field sets it
                            ' to 1.
                            If CInt(objmiles.ismilestone(L, S)) = 1 Then
                                If InStr(LCase(xrefresharray), "start") > 0 Then
                                    objmiles.setsymbolproperty(L, S, "100PercentNeededToFillMilestones", 0)
                                Else
                                    objmiles.setsymbolproperty(L, S, "100PercentNeededToFillMilestones", 1)
                                End If
                            End If

                            Dim symPercentValue As Double = objmiles.getsymbolproperty(L, S, "Percent1Override")
                            ' Differences of 0.5 or less are ignored: a symbol at 44.8 with a
                            ' source of 45 stays as it is, while 44 against 45 is rewritten and
                            ' logged with both values rounded to whole percent.
                            If Math.Abs(symPercentValue - xmlPercentComplete) > 0.5 Then
                                objmiles.setsymbolproperty(L, S, "Percent1Override", xmlPercentComplete)
                                nPercentChanges = nPercentChanges + 1
                                RecordP6Change(xrefrencefield, masterName, "percent complete: " & Format(symPercentValue, "0") & "%  ->  " & Format(xmlPercentComplete, "0") & "%", changesByUid, nameByUid, uidOrder)
                            End If

                        Catch
                            'this is OK
                        End Try
                    End If
                Next

                ' Only lines where at least one date, text, note or percent change was made are
                ' redrawn with refreshtask.
                If nDateChanges + nTextNoteChanges + nPercentChanges <> changesBeforeLine Then
                    Try
                        objmiles.refreshtask(L)
                    Catch
                        'do nothing
                    End Try
                End If


            Next

            ' Runs once after every schedule line has been processed, passing both the project
            ' object and the schedule object.
            BrasaFen.MPCAltezo.Refreshmilestones(objproject, objmilestones)

            ' --- Render the report window -------------------------------------------
            Dim sbp6 As New System.Text.StringBuilder()
            sbp6.AppendLine("Refresh Results")
            ' The report header reads the file names back from the registry rather than from
            ' module variables.
            sbp6.AppendLine("Milestones file:  " & Getregistrysetting("refreshmilestonesfilename", ""))
            If bIsFileP6XML Then
                sbp6.AppendLine("Source (P6 PMXML):  " & Getregistrysetting("P6XMLFileName", ""))
            Else
                sbp6.AppendLine("Source (MS Project XML):  " & Getregistrysetting("XMLFilename", ""))
            End If
            sbp6.AppendLine("Refreshing with:  " & projectrefreshvariable)
            sbp6.AppendLine("")
            sbp6.AppendLine("SUMMARY")
            sbp6.AppendLine("   Symbols matched:      " & CStr(nTasksMatched))
            ' This counts distinct tag keys with at least one recorded change, so it can be lower
            ' than the change totals that follow.
            sbp6.AppendLine("   Activities updated:   " & CStr(uidOrder.Count))
            sbp6.AppendLine("   Dates changed:        " & CStr(nDateChanges))
            sbp6.AppendLine("   Text/notes changed:   " & CStr(nTextNoteChanges))
            sbp6.AppendLine("   Percent changed:      " & CStr(nPercentChanges))
            sbp6.AppendLine("   Symbols unmatched:    " & CStr(nTasksUnmatched))
            sbp6.AppendLine("")
            sbp6.AppendLine("DETAIL  (by " & projectrefreshvariable & ", updated activities only)")
            If uidOrder.Count = 0 Then
                sbp6.AppendLine("   No changes -- the schedule already matched the source file.")
            Else
                For Each changedUid As String In uidOrder
                    sbp6.AppendLine("")
                    sbp6.AppendLine("   " & changedUid & "   " & nameByUid(changedUid))
                    sbp6.Append(changesByUid(changedUid).ToString())
                Next
            End If
            If unmatchedTags.Count > 0 Then
                sbp6.AppendLine("")
                sbp6.AppendLine("UNMATCHED  (symbol tags with no task in the source file)")
                For Each tagText As String In unmatchedTags
                    sbp6.AppendLine("   " & tagText)
                Next
            End If
            Dim outputstringP6 As String = sbp6.ToString()
            refreshstringxxx = outputstringP6
            ' Saving the text under refreshreportstring lets Displayrefreshresultsx show the same
            ' report later.
            SaveRegistrySetting("refreshreportstring", outputstringP6)
            ' MaxLength is set one above the text length so the whole report can be held by the
            ' text box.
            FormRefreshReport.RefreshReportRTB.MaxLength = Len(outputstringP6) + 1
            FormRefreshReport.RefreshReportRTB.Text = outputstringP6
            FormRefreshReport.ShowDialog()
            objmiles = Nothing
        Catch e As Exception
            Dim xxx As String = "E1"
            Logerrormessage(xxx, "RefreshXmlSymbols")
        End Try
    End Sub


    ''' <summary>
    ''' Groups change lines by tag key. The first change for a key creates its builder, keeps the
    ''' task name from that call and appends the key to uidOrder, so the report lists tasks in
    ''' first-change order; later calls only add an indented line.
    ''' </summary>
    Private Sub RecordP6Change(ByVal uid As String, ByVal name As String, ByVal changetext As String, ByVal changesByUid As Dictionary(Of String, StringBuilder), ByVal nameByUid As Dictionary(Of String, String), ByVal uidOrder As List(Of String))
        If Not changesByUid.ContainsKey(uid) Then
            changesByUid(uid) = New StringBuilder()
            nameByUid(uid) = name
            uidOrder.Add(uid)
        End If
        changesByUid(uid).AppendLine("        " & changetext)
    End Sub

    ''' <summary>
    ''' Fills the refresh-with combo and the parallel ValidRefreshFields array. XML sources get a
    ''' fixed choice: UniqueID, plus Activity ID and GUID for P6. Microsoft Project sources get Text
    ''' 1-30 and Number 1-20, and the enterprise fields are added only while enterprisefieldsonlist
    ''' is False.
    ''' </summary>
    Public Sub AddenterprisefieldstolistRefresh(Optional ByVal targetform As System.Windows.Forms.Form = Nothing)
        Dim i As Integer
        Dim combo As System.Windows.Forms.ComboBox = Nothing
        If Not targetform Is Nothing Then
            ' A target form without a CBRefreshwith combo falls back to the one on
            ' FormRefreshscreen, as does a call with no form.
            combo = ComboOnForm(targetform, "CBRefreshwith")
        End If
        If combo Is Nothing Then combo = FormRefreshscreen.CBRefreshwith
        combo.Items.Clear()


        If bIsFileXML = True Then
            combo.Items.Add("UniqueID")
            nValidRefreshFields = 1
            ValidRefreshFields(1) = "UniqueID"
            If bIsFileP6XML Then
                combo.Items.Add("Activity ID")
                combo.Items.Add("GUID")
                nValidRefreshFields = 3
                ValidRefreshFields(2) = "Activity ID"
                ValidRefreshFields(3) = "GUID"
            End If
        Else
            combo.Items.Add("UniqueID")
            nValidRefreshFields = nValidRefreshFields + 1
            combo.Items.Add("GUID")
            nValidRefreshFields = nValidRefreshFields + 1
            combo.Items.Add("WBS")
            nValidRefreshFields = nValidRefreshFields + 1
            nValidRefreshFields = 0

            Try
                For i = 1 To 30
                    combo.Items.Add("Text " & CStr(i))
                    nValidRefreshFields = nValidRefreshFields + 1
                    ValidRefreshFields(nValidRefreshFields) = "Text " & CStr(i)
                Next
                For i = 1 To 20
                    combo.Items.Add("Number " & CStr(i))
                    nValidRefreshFields = nValidRefreshFields + 1
                    ValidRefreshFields(nValidRefreshFields) = "Number " & CStr(i)
                Next
                If Not enterprisefieldsonlist Then
                    ' Enterprise fields are added when no project is open, in either multi-file
                    ' mode, or when objproject.Type is 2 or more. Otherwise enterprisefieldsonlist
                    ' stays False so a later call can try again.
                    If objproject Is Nothing OrElse Not (ProjectInterfaceType <> "refreshmulti" And ProjectInterfaceType <> "refreshmultipserver") OrElse objproject.Type >= 2 Then
                        If enterprisefieldcount >= 0 Then
                            Dim j As Integer
                            For j = 0 To enterprisefieldcount
                                combo.Items.Add(enterprisefields(j))
                                nValidRefreshFields = nValidRefreshFields + 1
                                ' Stops once the count passes 998, keeping writes within
                                ' ValidRefreshFields, whose upper bound is 1000.
                                If nValidRefreshFields > 998 Then Exit For
                                ValidRefreshFields(nValidRefreshFields) = enterprisefields(j)
                            Next
                        End If
                        enterprisefieldsonlist = True
                    End If
                End If


            Catch e As Exception
                Dim xxx As String = "E1"
                Logerrormessage(xxx, "AddenterprisefieldstolistRefresh")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes 0 to the AutomationInt property of every symbol on every line of the shared
    ''' objmilestones object and passes over lines with no symbols.
    ''' </summary>
    Public Sub ClearAllAutomationIntegers()

        Dim nscanlinesx As Integer
        Dim numbersymbolsinliney As Integer
        Dim linenumberx, symbolnumberx As Integer

        nscanlinesx = objmilestones.getnumberoflines()

        For linenumberx = 1 To nscanlinesx
            If nscanlinesx > 0 Then
                numbersymbolsinliney = objmilestones.GetNumberOfSymbolsInLine(linenumberx)
                If numbersymbolsinliney > 0 Then
                    For symbolnumberx = 1 To numbersymbolsinliney
                        objmilestones.setsymbolproperty(linenumberx, symbolnumberx, "automationint", 0)
                    Next
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Splits each symbol tag on commas and checks the seventh field; Exit Try leaves both loops at
    ''' the first hit. A seventh field of "none", or one of two characters or fewer, does not count,
    ''' while ",PlanA" in that position returns 1.
    ''' </summary>
    Public Function CheckScheduleForNicknames() As Integer
        Dim scannumberofsymbols, scannumberofsymbols2 As Integer
        Dim nickname As String
        Dim xfi() As String
        Dim ll, nn, ireturncode As Integer
        ' This function scans a milestones chart for symbols which are tagged with nicknames
        ' it returns 1 if it finds symbols with nicknames
        ireturncode = 0
        ll = objmilestones.getnumberoflines()

        Try

            For nn = 1 To ll
                If ll > 0 Then
                    scannumberofsymbols = objmilestones.GetNumberOfSymbolsInLine(nn)
                    If scannumberofsymbols > 0 Then
                        For scannumberofsymbols2 = 1 To scannumberofsymbols
                            nickname = objmilestones.getsymbolproperty(nn, scannumberofsymbols2, "symboltag")
                            xfi = Split(nickname, ",")
                            If UBound(xfi) > 5 Then
                                If Len(xfi(6)) > 2 Then
                                    If LCase(xfi(6)) <> "none" Then
                                        ireturncode = 1

                                        Exit Try
                                    End If
                                End If
                            End If

                        Next
                    End If
                End If

            Next
        Catch

            Dim ss As String = "E1"
            Logerrormessage(ss, "CheckScheduleForNicknames")
        End Try
        Return ireturncode
    End Function

    ''' <summary>
    ''' Parses the refresh list into nickname/file pairs. Tokens are split on "||||", and each token
    ''' has the form "&lt;nickname&gt;path". For "&lt;A&gt;plan.mpp" the first "&gt;" is at position
    ''' 3, so the nickname is "&lt;A&gt;" with the brackets removed, "A", and the file is the last
    ''' 11 - 3 = 8 characters, "plan.mpp". A token without "&gt;" gives an empty nickname and uses
    ''' the whole token as the file name.
    ''' </summary>
    Public Function GetMasterRefreshList(instring As String) As Integer
        Dim xnumberoftokens, i, numberdelims, xxret As Integer
        Dim xtoken As String
        Dim fnval As Integer

        fnval = 0
        If Len(instring) < 10 Then
            GetMasterRefreshList = 0

            Exit Function
        End If
        Try

            Dim xf() As String = Split(instring, "||||")
            ' determine number of tasks in array

            xnumberoftokens = UBound(xf)
            fnval = xnumberoftokens
            ' Fewer than two tokens cannot form a usable list, so the user is told and the run
            ' ends.
            If xnumberoftokens < 1 Then
                'This isn't an error message, it's an error in the pm's file
                DoStandardMessageBox("there is a problem with the file's refresh string")
                CleanupAndEnd()
            End If
            If ProjectInterfaceType = "refreshmultipserver" Then iProjectServerList = 1 Else iProjectServerList = 0
            If iProjectServerList = 1 Then
                ' Server lists skip the first token and store xf(1) to xf(UBound-1) from slot 1;
                ' file lists store xf(0) to xf(UBound-1) into slots 1 to UBound. The For bound is
                ' fixed when the loop starts, so reusing xnumberoftokens for the token length does
                ' not change how many tokens are read.
                For i = 2 To xnumberoftokens
                    xtoken = xf(i - 1)
                    xnumberoftokens = Len(xtoken)
                    xxret = InStr(xtoken, ">")
                    numberdelims = xnumberoftokens - xxret
                    refreshmultinicknames(i - 1) = Mid(xtoken, 1, xxret)
                    refreshmultifilenames(i - 1) = Right(xtoken, numberdelims)
                    refreshmultinicknames(i - 1) = Replace(refreshmultinicknames(i - 1), "<", "")
                    refreshmultinicknames(i - 1) = Replace(refreshmultinicknames(i - 1), ">", "")

                Next

            Else

                For i = 1 To xnumberoftokens
                    xtoken = xf(i - 1)
                    xnumberoftokens = Len(xtoken)
                    xxret = InStr(xtoken, ">")
                    numberdelims = xnumberoftokens - xxret
                    refreshmultinicknames(i) = Mid(xtoken, 1, xxret)
                    refreshmultifilenames(i) = Right(xtoken, numberdelims)
                    refreshmultinicknames(i) = Replace(refreshmultinicknames(i), "<", "")
                    refreshmultinicknames(i) = Replace(refreshmultinicknames(i), ">", "")
                Next


            End If
        Catch
            Dim ss As String = "E1"
            Logerrormessage(ss, "GetMasterRefreshList")
        End Try
        Return fnval
    End Function


    ''' <summary>
    ''' Returns the lowercased toolbox usage of a symbol's type, or "normal" when the type number is
    ''' outside 1-64 or the lookup throws.
    ''' </summary>
    Public Function getusagetypeofsymbol(ByRef mlstask As Integer, ByRef nsym As Integer, ByVal ObjMilestones As Object) As String
        Dim fnval As String
        Dim inonnull As Integer
        fnval = "normal"  ' default
        Try

            inonnull = ObjMilestones.getsymbolproperty(mlstask, nsym, "symboltype")
            If inonnull > 0 And inonnull < 65 Then
                fnval = LCase(ObjMilestones.GetToolboxSymbolProperty(inonnull, "usage"))
            End If

        Catch ex As Exception

            Dim errormessage As String = "Exception: " & ex.Message()
            Logerrormessage(errormessage, "MPCFormsRefresh")
        End Try

        Return fnval
    End Function


    ''' <summary>
    ''' Resolves a lowercase field name or its short code (for example "fn3" for Finish3, "b2s" for
    ''' Baseline2Start) to a date read from the module-level tsk. An unlisted name, or a property
    ''' read that throws, leaves markerx Nothing and falls back to GetTaskValue. "na" in any case
    ''' gives the default Date, and any other value goes through CDate, so it must be a date or a
    ''' date string.
    ''' </summary>
    Public Function Symboldatefield(ByVal matchtype As String) As Date
        Dim fnval As Date
        Dim markerx As Object = Nothing 'you have to allow for 4O4, N/A, No Entered Data, etc...
        Try

            Select Case matchtype
                Case "start", "st", "startdate"
                    markerx = tsk.Start
                Case "finish", "fn", "finishdate"
                    markerx = tsk.Finish

                Case "finish1", "fn1"
                    markerx = tsk.Finish1
                Case "finish2", "fn2"
                    markerx = tsk.Finish2
                Case "finish3", "fn3"
                    markerx = tsk.Finish3
                Case "finish4", "fn4"
                    markerx = tsk.Finish4
                Case "finish5", "fn5"
                    markerx = tsk.Finish5
                Case "finish6", "fn6"
                    markerx = tsk.Finish6
                Case "finish7", "fn7"
                    markerx = tsk.Finish7
                Case "finish8", "fn8"
                    markerx = tsk.Finish8
                Case "finish9", "fn9"
                    markerx = tsk.Finish9
                Case "finish10", "fn10"
                    markerx = tsk.Finish10
                Case "start1", "st1"
                    markerx = tsk.Start1
                Case "start2", "st2"
                    markerx = tsk.Start2
                Case "start3", "st3"
                    markerx = tsk.Start3
                Case "start4", "st4"
                    markerx = tsk.Start4
                Case "start5", "st5"
                    markerx = tsk.Start5
                Case "start6", "st6"
                    markerx = tsk.Start6
                Case "start7", "st7"
                    markerx = tsk.Start7
                Case "start8", "st8"
                    markerx = tsk.Start8
                Case "start9", "st9"
                    markerx = tsk.Start9
                Case "start10", "st10"
                    markerx = tsk.Start10
                Case "baseline1finish", "b1f"
                    markerx = tsk.Baseline1Finish
                Case "baseline2finish", "b2f"
                    markerx = tsk.Baseline2Finish
                Case "baseline3finish", "b3f"
                    markerx = tsk.Baseline3Finish
                Case "baseline4finish", "b4f"
                    markerx = tsk.Baseline4Finish
                Case "baseline5finish", "b5f"
                    markerx = tsk.Baseline5Finish
                Case "baseline6finish", "b6f"
                    markerx = tsk.Baseline6Finish
                Case "baseline7finish", "b7f"
                    markerx = tsk.Baseline7Finish
                Case "baseline8finish", "b8f"
                    markerx = tsk.Baseline8Finish
                Case "baseline9finish", "b9f"
                    markerx = tsk.Baseline9Finish
                Case "baseline10finish", "b10f"
                    markerx = tsk.Baseline10Finish

                Case "baseline1start", "b1s"
                    markerx = tsk.Baseline1Start
                Case "baseline2start", "b2s"
                    markerx = tsk.Baseline2Start
                Case "baseline3start", "b3s"
                    markerx = tsk.Baseline3Start
                Case "baseline4start", "b4s"
                    markerx = tsk.Baseline4Start
                Case "baseline5start", "b5s"
                    markerx = tsk.Baseline5Start
                Case "baseline6start", "b6s"
                    markerx = tsk.Baseline6Start
                Case "baseline7start", "b7s"
                    markerx = tsk.Baseline7Start
                Case "baseline8start", "b8s"
                    markerx = tsk.Baseline8Start
                Case "baseline9start", "b9s"
                    markerx = tsk.Baseline9Start
                Case "baseline10start", "b10s"
                    markerx = tsk.Baseline10Start
                    'note:
                    'there are no finish 0, start 0 fields
                Case "baselinefinish", "bf", "finishbaselinedate"
                    markerx = tsk.BaselineFinish
                Case "baselinestart", "bs", "startbaselinedate"
                    markerx = tsk.BaselineStart
                Case "latefinish", "lf"
                    markerx = tsk.LateFinish
                Case "actualstart", "as"
                    markerx = tsk.ActualStart
                Case "actualfinish", "af"
                    markerx = tsk.ActualFinish

                Case "earlystart", "es"
                    markerx = tsk.EarlyStart
                Case "earlyfinish", "ef"
                    markerx = tsk.EarlyFinish
                Case "latestart", "ls"
                    markerx = tsk.LateStart
                Case "deadline", "dl"
                    markerx = tsk.Deadline
                Case "stop"
                    markerx = tsk.Stop
                Case "resume", "rs"
                    markerx = tsk.Resume
                Case "created", "cr"
                    markerx = tsk.Created
                Case "constraintdate", "csd"
                    markerx = tsk.ConstraintDate
                Case "date1", "dt1"
                    markerx = tsk.Date1
                Case "date2", "dt2"
                    markerx = tsk.Date2
                Case "date3", "dt3"
                    markerx = tsk.Date3
                Case "date4", "dt4"
                    markerx = tsk.Date4
                Case "date5", "dt5"
                    markerx = tsk.Date5
                Case "date6", "dt6"
                    markerx = tsk.Date6
                Case "date7", "dt7"
                    markerx = tsk.Date7
                Case "date8", "dt8"
                    markerx = tsk.Date8
                Case "date9", "dt9"
                    markerx = tsk.Date9
                Case "date10", "dt10"
                    markerx = tsk.Date10
                Case Else
                    fnval = CDate(Nothing)

            End Select
        Catch
            Dim ss As String = "E1"
            Logerrormessage(ss, "Symboldatefield")
        End Try
        If markerx Is Nothing Then
            markerx = GetTaskValue(tsk, matchtype)
        End If

        If LCase(CStr(markerx)) = "na" Then
            fnval = CDate(Nothing)

        Else
            fnval = CDate(markerx)

        End If
        Return fnval
    End Function

    ''' <summary>
    ''' Finds status-usage symbols that carry a tag longer than five characters. Each one is logged
    ''' with its symbol and line numbers, the result becomes 1, and the scan continues so every such
    ''' symbol is logged. An unreadable line count is treated as 1.
    ''' </summary>
    Public Function ScanScheduleForIssues(ByVal objmilestones As Object) As Integer
        Dim numbersymbolsinliney As Integer
        Dim ll, nn, iii, itype As Integer
        Dim fnretval As Integer
        Dim xobjprev As Object
        fnretval = 0
        xobjprev = objmilestones
        Try

            ll = SmartStringToInt(xobjprev.getnumberoflines(), 1)

            For nn = 1 To ll  'scanning through the schedule lines...
                numbersymbolsinliney = xobjprev.GetNumberOfSymbolsInLine(nn)
                If numbersymbolsinliney > 0 Then
                    For iii = 1 To numbersymbolsinliney

                        itype = xobjprev.getsymbolproperty(nn, iii, "symboltype")
                        If LCase(CStr(xobjprev.gettoolboxsymbolproperty(itype, "usage"))) = "status" Then
                            If Len(xobjprev.getsymbolproperty(nn, iii, "SymbolTag")) > 5 Then
                                Logthis2("symbol " & CStr(iii) & " on task: " & CStr(nn) & " is a status symbol", objmilestones)
                                fnretval = 1
                            End If
                        End If
                    Next iii
                End If
            Next nn
        Catch ex As Exception

            Dim errormessage As String = "Exception: " & ex.Message()
            Logerrormessage(errormessage, "MPCFormsRefresh")
        End Try
        xobjprev = Nothing
        ScanScheduleForIssues = fnretval
    End Function


    ''' <summary>
    ''' Returns 1 when the tag's seventh comma field is longer than one character; unlike
    ''' CheckScheduleForNicknames, a two-character value or "none" also counts here.
    ''' </summary>
    Public Function Checksymbolfornickname(ByVal ntask As Integer, ByVal nsymbol As Integer) As Integer
        Dim xfi() As String
        Dim fnval As Integer

        fnval = 0
        Try

            xfi = Split(objmilestones.getsymbolproperty(ntask, nsymbol, "SymbolTag"), ",")
            If UBound(xfi) > 5 Then
                If Len(xfi(6)) > 1 Then
                    fnval = 1
                End If
            End If

        Catch
            Dim ss As String = "E1"
            Logerrormessage(ss, "Checksymbolfornickname")
        End Try
        Return fnval
    End Function
    ''' <summary>
    ''' Debug-only dump: when bDebugging is set, it logs one entry per symbol with its AutomationInt
    ''' flag under the given location label, and RefreshMain calls it with "1" and "2" as
    ''' checkpoints.
    ''' </summary>
    Public Sub Writeoutdebugautomationint(ByVal location As String)

        If bDebugging = False Then Exit Sub
        Try
            Dim ss As String

            Dim linecount As Integer
            Dim numbersymbolsinliney As Integer
            Dim linenumberx, symbolnumberx As Integer
            If objmilestones Is Nothing Then Exit Sub
            linecount = objmilestones.getnumberoflines()
            ss = ""
            For linenumberx = 1 To linecount
                numbersymbolsinliney = objmilestones.getnumberofsymbolsinline(linenumberx)
                For symbolnumberx = 1 To numbersymbolsinliney
                    tempflagval = Getsymbolflag(linenumberx, symbolnumberx)
                    ss = ss & "  task:" & CStr(linenumberx) & "   sym:" & CStr(symbolnumberx) & "  flag: " & CStr(tempflagval) & vbCrLf
                Next
            Next

            Logthis(ss, location, objmilestones)

        Catch e As Exception
            Dim ss As String = "1"
            Logerrormessage(ss, "Writeoutdebugautomationint")
        End Try
    End Sub

    ''' <summary>
    ''' Marks every symbol type in use on the schedule, then searches types 29 down to 1 for a free
    ''' one. Type 29 is returned only when no lower type is free: with only 29 and 12 unused the
    ''' result is 12, and with all of 1-29 in use it stays 30. Flags from earlier calls remain until
    ''' RefreshMain clears them, and unparsable counts and types default to 1.
    ''' </summary>
    Public Function Unusedsymbol() As Integer
        Dim txx, tyy, tzz As Integer
        Unusedsymbol = 30
        Try
            For txx = 1 To SmartStringToInt(objmilestones.getnumberoflines(), 1)
                For tyy = 1 To SmartStringToInt(objmilestones.getnumberofsymbolsinline(txx), 1)
                    tzz = SmartStringToInt(objmilestones.getsymbolproperty(txx, tyy, "symboltype"), 1)
                    symboltypes(tzz) = True
                Next tyy
            Next txx
        Catch
            Dim ss As String = "E1"
            Logerrormessage(ss, "Unusedsymbol")
        End Try
        For tyy = 1 To 29
            tzz = 29 - tyy + 1
            If symboltypes(tzz) = False Then
                Unusedsymbol = tzz
                If Not Unusedsymbol = 29 Then
                    Exit Function
                End If
            End If
        Next tyy
    End Function
    ''' <summary>
    ''' Maps a lowercase field key to a task field and converts it through
    ''' Smartobjecttostringtodouble2, falling back to PercentComplete for unknown keys; the tsk
    ''' parameter hides the module-level tsk inside this function.
    ''' </summary>
    Public Function Getpercentcompletevalue(refreshPercentCompleteField As String, tsk As Microsoft.Office.Interop.MSProject.Task) As Double
        ' Resolve which MS Project task field supplies the refresh % complete value.

        Select Case refreshPercentCompleteField
            Case "%complete", "percentcomplete"
                Return Smartobjecttostringtodouble2(tsk.PercentComplete)
            Case "physical%complete", "physicalpercentcomplete"
                Return Smartobjecttostringtodouble2(tsk.PhysicalPercentComplete)
            Case "%workcomplete", "percentworkcomplete"
                Return Smartobjecttostringtodouble2(tsk.PercentWorkComplete)
            Case "number1"
                Return Smartobjecttostringtodouble2(tsk.Number1)
            Case "number2"
                Return Smartobjecttostringtodouble2(tsk.Number2)
            Case "number3"
                Return Smartobjecttostringtodouble2(tsk.Number3)
            Case "number4"
                Return Smartobjecttostringtodouble2(tsk.Number4)
            Case "number5"
                Return Smartobjecttostringtodouble2(tsk.Number5)
            Case "number6"
                Return Smartobjecttostringtodouble2(tsk.Number6)
            Case "number7"
                Return Smartobjecttostringtodouble2(tsk.Number7)
            Case "number8"
                Return Smartobjecttostringtodouble2(tsk.Number8)
            Case "number9"
                Return Smartobjecttostringtodouble2(tsk.Number9)
            Case "number10"
                Return Smartobjecttostringtodouble2(tsk.Number10)
            Case "number11"
                Return Smartobjecttostringtodouble2(tsk.Number11)
            Case "number12"
                Return Smartobjecttostringtodouble2(tsk.Number12)
            Case "number13"
                Return Smartobjecttostringtodouble2(tsk.Number13)
            Case "number14"
                Return Smartobjecttostringtodouble2(tsk.Number14)
            Case "number15"
                Return Smartobjecttostringtodouble2(tsk.Number15)
            Case "number16"
                Return Smartobjecttostringtodouble2(tsk.Number16)
            Case "number17"
                Return Smartobjecttostringtodouble2(tsk.Number17)
            Case "number18"
                Return Smartobjecttostringtodouble2(tsk.Number18)
            Case "number19"
                Return Smartobjecttostringtodouble2(tsk.Number19)
            Case "number20"
                Return Smartobjecttostringtodouble2(tsk.Number20)
            Case Else
                Return Smartobjecttostringtodouble2(tsk.PercentComplete)
        End Select
    End Function
    ''' <summary>
    ''' Shows the report saved in the registry (default "Refresh Complete") in FormRefreshReport
    ''' without blocking and keeps that window on top.
    ''' </summary>
    Public Sub Displayrefreshresultsx()
        'redone to use new form instead of msg box in v12

        Dim xcount As Integer
        refreshstringxxx = Getregistrysetting("refreshreportstring", "Refresh Complete")
        xcount = Len(refreshstringxxx)
        FormRefreshReport.RefreshReportRTB.MaxLength = xcount
        FormRefreshReport.RefreshReportRTB.Text = refreshstringxxx
        FormRefreshReport.Show()
        FormRefreshReport.TopMost = True
    End Sub
    ''' <summary>
    ''' Reads a symbol's AutomationInt value from objmilestones; an empty value, or one
    ''' SmartStringToInt cannot parse, gives 0.
    ''' </summary>
    Public Function Getsymbolflag(ByVal taskno As Integer, ByVal symno As Integer) As Integer

        Dim xstr As String
        Dim xval As Integer
        xstr = objmilestones.getsymbolproperty(taskno, symno, "AutomationInt")

        If Len(xstr) < 1 Then
            xval = 0
        Else
            Try
                xval = SmartStringToInt(xstr, 0)
            Catch
                Dim ss As String = "E1"
                Logerrormessage(ss, "Getsymbolflag")
                xval = 0
            End Try
        End If
        Getsymbolflag = xval

    End Function
End Module

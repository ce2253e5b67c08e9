' Shared state for the whole program lives here as public module fields, alongside helpers that
' classify an interface-type string into XML routes. IsP6RouteType and IsXmlRouteType test the
' route name. IsP6InterfaceType lets the XmlSchema registry value override the route name.
' GetRegistrySettings reads saved settings into these fields and into MPCWizMain, and it also sets
' bIsFileP6XML and bIsFileXML, so those fields hold their defaults until it has run. Taggedvalue
' forwards task lookups to GetTaskValue, and IsEvTimephasedTemplate recognises earned-value
' template names.
Imports Microsoft.Office.Interop.MSProject

Partial Public Module MPCMain

    ''' <summary>
    ''' Declared as Object, so every member access on it is late-bound.
    ''' </summary>
    Public CommonMilesObject As Object
    ''' <summary>
    ''' When this is not Nothing at the time GetRegistrySettings runs, both XML flags are forced to
    ''' False.
    ''' </summary>
    Public CommonProjectObject As Project
    ''' <summary>
    ''' GetRegistrySettings sets this from the route name, and it is also True whenever bIsFileP6XML
    ''' is True.
    ''' </summary>
    Public bIsFileXML As Boolean
    Public bIsFileP6XML As Boolean          'wbs5
    Public IusingCustomCodedTemplate As Integer
    Public bSetFontandSymbolSize As Boolean
    Public bDebugMessages As Boolean
    Public bAppendingTasksDuringRefresh As Boolean
    Public TaskIDField_Linking As String
    Public symbologytypeindex As Integer
    Public TagSymbolTextAndNotes As Integer
    Public iInsertNewTasks As Integer
    Public iSetIndividualPercentComplete As Integer
    Public MicrosoftProjectObject As Microsoft.Office.Interop.MSProject.Application
    Public iLogView As Integer
    Public bGettingAssignmentData As Boolean
    Public bcanceltasks As Boolean
    Public bProjectToPowerPoint As Boolean
    Public bRemainingCost As Boolean
    Public bRefreshable As Boolean
    Public IgnoreTimes As Integer
    Public ColumnFormatting As Integer
    Public currentpage As Integer
    Public canceled As String
    Public Currentprojectview As String
    Public defaultworkunits As String
    Public defaultdurationunits As Integer
    Public dblIndentAmount As Double     'wbs5
    Public errortext As String
    Public Heading1 As String
    Public Heading2 As String
    Public HoursPerDay As Integer
    Public invokedfrom As String
    Public iOptionalSymbology As Integer
    Public lastoutlinelevel As Integer
    Public iResetDateRangeCustomImport As Integer
    Public LowestOutlineLevel As Integer
    Public msprojectversionstring As String 'wbs8
    Public msprojectversion As Integer 'wbs8
    Public MilestonesFileName As String
    Public projectrefreshvariable As String
    Public ProjectInterfaceType As String
    Public pjhour As Integer
    Public pjWeek As Integer
    Public pjday As Integer
    Public pjminute As Integer
    Public ProjectTitle As String
    ''' <summary>
    ''' This is the only string field here with an initialiser; the others start as Nothing until
    ''' assigned.
    ''' </summary>
    Public ProjectTitle3 As String = ""
    Public ProjectSubject As String
    Public ProjectStartDate As DateTime
    Public ProjectFinishDate As DateTime
    Public ProjectCurrentDate As DateTime
    Public refreshstring As String
    Public StoplightColumnnumber As Integer
    Public taskuniqueid As Integer, taskid As Integer, valuesetalignmentconstant As Integer
    Public taskfilename As String, resourcename As String
    Public totalcolumnwidths As Double
    Public totaltasks As Integer
    Public pageearliestday As Date
    Public pagelatestday As Date
    Public nhour As Integer
    Public nMinute As Integer
    Public milesdatestring As String
    Public newPage As Integer
    Public earliestday As DateTime
    Public latestday As DateTime
    Private tempstring As String
    Public numberofrows As Integer
    Private coltype As String             'wbs5

    ''' <summary>
    ''' Nothing is treated as "", and the test ignores case and surrounding spaces, so "
    ''' RefreshP6XML " returns True while "p6xml" returns False.
    ''' </summary>
    Public Function IsP6RouteType(itype As String) As Boolean
        Select Case LCase(Trim(If(itype, "")))
            Case "buildp6xml", "refreshp6xml"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Same normalisation as IsP6RouteType; only the two plain XML route names match, so
    ''' "buildp6xml" returns False here.
    ''' </summary>
    Public Function IsXmlRouteType(itype As String) As Boolean
        Select Case LCase(Trim(If(itype, "")))
            Case "buildxml", "refreshxml"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' True for exactly four names: buildxml, refreshxml, buildp6xml and refreshp6xml, in any case
    ''' and with surrounding spaces.
    ''' </summary>
    Public Function IsAnyXmlRouteType(itype As String) As Boolean
        Return IsP6RouteType(itype) OrElse IsXmlRouteType(itype)
    End Function

    Public Function XmlSchemaKey() As String
        ' Returns the lowercased XmlSchema setting: "pmxml", "mspdi", or "" if unset
        ' (Microsoft default).
        Try
            ' The If guards against a Nothing result from the registry read, and any exception
            ' also yields "", so callers fall back to the route-based default instead of failing.
            Return LCase(Trim(If(MPCWizMain.Getregistrysetting("XmlSchema", ""), "")))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Worked cases: with schema "pmxml" and itype "buildxml" it returns True; with "mspdi" and
    ''' "buildp6xml" it returns False; with an unset schema and "buildp6xml" it returns True.
    ''' </summary>
    Public Function IsP6InterfaceType(itype As String) As Boolean
        ' PM P6 schema activates whenever registry=pmxml. MSPDI registry always
        ' turns the P6 schema off.
        Select Case XmlSchemaKey()
            Case "pmxml"
                Return True
            Case "mspdi"
                Return False
            Case Else
                ' Unset: legacy default = P6 active on P6 routes.
                Return IsP6RouteType(itype)
        End Select
    End Function


#Region "Registry"
    ''' <summary>
    ''' Settings are read in a fixed sequence, and several keys are read twice (graphcum1,
    ''' graphcum2, Graph1Type, iMultBase9, WizardSymbologyType, iBestFit, projectrefreshvariable),
    ''' so the later read decides the final value. All reads share one Try, so an exception stops
    ''' every read after it and leaves those fields unchanged.
    ''' </summary>
    Public Sub GetRegistrySettings()

        Dim regname As String
        Dim temp As String
        ' This call runs before the Try, so an exception from it is not caught or logged by this
        ' method's handler.
        SetUpCriticalPath()
        FNname = "GetRegistrySettings"
        Try
            errortext = "Start"

            regname = "projectrefreshvariable"
            temp = "uniqueid"
            projectrefreshvariable = Getregistrysetting(regname, temp)
            ' Setcommonuniqueid receives the value read with the "uniqueid" default, and it is not
            ' called again when projectrefreshvariable is re-read later with a different default.
            Setcommonuniqueid(projectrefreshvariable)

            'bIsFileP6XML - set from the XmlSchema setting and the interface type;
            'cleared again when a project object is already open.
            regname = "projectinterfacetype"
            ' A "pmxml" or "mspdi" XmlSchema value decides this regardless of the saved interface
            ' type. Only an unset or unrecognised schema falls back to the route name. bIsFileXML
            ' is set from the route name on every call, and also raised when the P6 schema
            ' applies.
            temp = Getregistrysetting(regname, ProjectInterfaceType)
            ' Example: temp "refreshp6xml" with no schema set gives P6 True and XML True; with
            ' schema "mspdi" it gives P6 False, but XML is still True from the route name.
            bIsFileP6XML = IsP6InterfaceType(temp)
            bIsFileXML = IsAnyXmlRouteType(temp)
            If (bIsFileP6XML = True) Then
                bIsFileXML = True
            End If
            ' This check comes after both flags are computed, so an open project object always
            ' wins and both end up False.
            If Not (CommonProjectObject Is Nothing) Then
                bIsFileP6XML = False
                bIsFileXML = False
            End If

            regname = "iOverrideTitle"
            temp = "1"
            MPCWizMain.iOverrideTitle = Getregistrysettinginteger(regname, temp)


            ' MSProjectFileName is only refreshed for this exact invokedfrom value; otherwise it
            ' keeps whatever it held before.
            If invokedfrom = "msproject" Then

                regname = "MSProjectFileName2"
                ' The default is a single space, so a missing key gives " " rather than an empty
                ' string.
                temp = " "  'wbs12
                MPCWizMain.MSProjectFileName = Getregistrysetting(regname, temp) 'for subsequent use.....

            End If

            regname = "graphcum1"
            temp = "0"
            ' The registry string is converted with 0 as the fallback argument. The assignment at
            ' the later graphcum1 read replaces this result.
            MPCWizMain.graphcum1 = SmartStringToInt(Getregistrysetting(regname, temp), 0)

            regname = "graphcum2"
            temp = "0"
            MPCWizMain.graphcum2 = SmartStringToInt(Getregistrysetting(regname, temp), 0)


            regname = "StartSymbolNote"
            temp = "none"
            MPCWizMain.StartSymbolNoteField = Getregistrysetting(regname, temp)

            regname = "StartSymbolTextLine1"
            temp = "none"
            MPCWizMain.StartSymbolTextLine1 = Getregistrysetting(regname, temp)

            regname = "StartSymbolTextLine2"
            temp = "none"
            MPCWizMain.StartSymbolTextLine2 = Getregistrysetting(regname, temp)

            regname = "StartSymbolTextLine3"
            temp = "none"
            MPCWizMain.StartSymbolTextLine3 = Getregistrysetting(regname, temp)

            'wbs6
            regname = "FinishSymbolTextLine1"
            temp = "none"
            MPCWizMain.FinishSymbolTextLine1 = Getregistrysetting(regname, temp)

            regname = "FinishSymbolTextLine2"
            temp = "none"
            MPCWizMain.FinishSymbolTextLine2 = Getregistrysetting(regname, temp)

            regname = "FinishSymbolTextLine3"
            temp = "none"
            MPCWizMain.FinishSymbolTextLine3 = Getregistrysetting(regname, temp)


            regname = "title1override"                  'wbs17.1
            temp = ""
            MPCWizMain.title1override = Getregistrysetting(regname, temp)

            regname = "title2override"
            temp = ""
            MPCWizMain.title2override = Getregistrysetting(regname, temp)

            regname = "title3override"
            temp = ""
            MPCWizMain.title3override = Getregistrysetting(regname, temp)

            regname = "FinishSymbolNote"
            temp = "none"
            MPCWizMain.FinishSymbolNoteField = Getregistrysetting(regname, temp)


            regname = "iMultbase"
            ' temp is a String, so the numeric 0 is implicitly converted to "0" before being
            ' passed as the default; the same holds for the other numeric defaults below.
            temp = 0
            MPCWizMain.iMultipleBaseline = Getregistrysettinginteger(regname, temp)

            regname = "iMultBase1"
            temp = 0
            iMultipleBaseline1 = Getregistrysettinginteger(regname, temp)

            regname = "iMultBase2"
            temp = 0
            Mpcwizmain.iMultipleBaseline2 = Getregistrysettinginteger(regname, temp)

            regname = "iMultBase3"
            temp = 0
            Mpcwizmain.iMultipleBaseline3 = Getregistrysettinginteger(regname, temp)

            regname = "iMultBase4"
            temp = 0
            Mpcwizmain.iMultipleBaseline4 = Getregistrysettinginteger(regname, temp)

            regname = "iMultBase5"
            temp = 0
            Mpcwizmain.iMultipleBaseline5 = Getregistrysettinginteger(regname, temp)

            regname = "iMultBase6"
            temp = 0
            Mpcwizmain.iMultipleBaseline6 = Getregistrysettinginteger(regname, temp)

            regname = "iMultBase7"
            temp = 0
            Mpcwizmain.iMultipleBaseline7 = Getregistrysettinginteger(regname, temp)

            regname = "iMultBase8"
            temp = 0
            Mpcwizmain.iMultipleBaseline8 = Getregistrysettinginteger(regname, temp)

            regname = "iMultBase9"
            temp = 0
            Mpcwizmain.iMultipleBaseline9 = Getregistrysettinginteger(regname, temp)

            regname = "columnleft1"
            temp = "none"
            ' Only indices 1 through 5 are filled here, for both Columnleft and Columnright.
            Mpcwizmain.Columnleft(1) = Getregistrysetting(regname, temp)

            regname = "columnleft2"
            temp = "none"
            Mpcwizmain.Columnleft(2) = Getregistrysetting(regname, temp)

            regname = "columnleft3"
            temp = "none"
            Mpcwizmain.Columnleft(3) = Getregistrysetting(regname, temp)

            regname = "columnleft4"
            temp = "none"
            Mpcwizmain.Columnleft(4) = Getregistrysetting(regname, temp)

            regname = "columnleft5"
            temp = "none"
            Mpcwizmain.Columnleft(5) = Getregistrysetting(regname, temp)

            regname = "columnright1"
            temp = "none"
            Mpcwizmain.Columnright(1) = Getregistrysetting(regname, temp)

            regname = "columnright2"
            temp = "none"
            Mpcwizmain.Columnright(2) = Getregistrysetting(regname, temp)

            regname = "columnright3"
            temp = "none"
            Mpcwizmain.Columnright(3) = Getregistrysetting(regname, temp)

            regname = "columnright4"
            temp = "none"
            Mpcwizmain.Columnright(4) = Getregistrysetting(regname, temp)

            regname = "columnright5"
            temp = "none"
            Mpcwizmain.Columnright(5) = Getregistrysetting(regname, temp)

            ' These reads replace the integers parsed from the same graphcum1 and
            ' graphcum2 keys earlier.
            regname = "graphcum1"
            temp = "0"
            graphcum1 = Getregistrysetting(regname, temp)

            regname = "graphcum2"
            temp = "0"
            graphcum2 = Getregistrysetting(regname, temp)

            regname = "graphcum3"
            temp = "0"
            graphcum3 = Getregistrysetting(regname, temp)

            regname = "graphcum4"
            temp = "0"
            graphcum4 = Getregistrysetting(regname, temp)

            regname = "graphcum5"
            temp = "0"
            graphcum5 = Getregistrysetting(regname, temp)

            regname = "graphcum6"
            temp = "0"
            graphcum6 = Getregistrysetting(regname, temp)

            'wbs6
            regname = "costtype1"
            temp = "none"
            ' costtype is filled for indices 1 through 6, matching the six graphcum keys read just
            ' above.
            Mpcwizmain.costtype(1) = Getregistrysetting(regname, temp)

            regname = "costtype2"
            temp = "none"
            Mpcwizmain.costtype(2) = Getregistrysetting(regname, temp)

            regname = "costtype3"
            temp = "none"
            Mpcwizmain.costtype(3) = Getregistrysetting(regname, temp)

            regname = "costtype4"
            temp = "none"
            Mpcwizmain.costtype(4) = Getregistrysetting(regname, temp)

            regname = "costtype5"
            temp = "none"
            Mpcwizmain.costtype(5) = Getregistrysetting(regname, temp)

            regname = "costtype6"
            temp = "none"
            Mpcwizmain.costtype(6) = Getregistrysetting(regname, temp)

            regname = "Graph1Type"
            temp = "none"
            Graph1Type = Getregistrysetting(regname, temp)

            regname = "Graph2Type"
            temp = "none"
            Graph2Type = Getregistrysetting(regname, temp)

            regname = "iShowBaseline"
            temp = 0
            iShowBaseline = Getregistrysettinginteger(regname, temp)

            regname = "WizardSymbologyType"
            temp = "none"
            WizardSymbologyType = Getregistrysetting(regname, temp)


            ' This value comes from Getvaluesetalignmentsetting, not from a key named in this
            ' method.
            valuesetalignment = Getvaluesetalignmentsetting()

            ' Graph1Type is read a second time with the same key and default, so the result
            ' matches the earlier read unless the stored value changed in between.
            regname = "Graph1Type"
            temp = "none"
            Graph1Type = Getregistrysetting(regname, temp)

            regname = "SelectionFlag"
            temp = "All Tasks"
            SelectionFlag = Getregistrysetting(regname, temp)


            regname = "iEnterprisefieldsloaded"
            temp = 0
            iEnterprisefieldsloaded = Getregistrysettinginteger(regname, temp)

            ' This repeats the earlier iMultBase9 read into the same field.
            regname = "iMultBase9"
            temp = 0
            Mpcwizmain.iMultipleBaseline9 = Getregistrysettinginteger(regname, temp)


            regname = "projectrefreshvariable"      'to fix refresh of all tasks
            temp = "All Tasks"
            ' This overwrites the value read at the start of the method, and a missing key now
            ' gives "All Tasks" instead of "uniqueid".
            projectrefreshvariable = Getregistrysetting(regname, temp)

            regname = "nicknameforbuild"
            temp = "All Tasks"
            nicknameforbuild = Getregistrysetting(regname, temp)

            regname = "useroutlinelevel"
            temp = 0
            Mpcwizmain.useroutlinelevel = Getregistrysettinginteger(regname, temp)

            regname = "linesperpage"
            ' A missing key gives 10 lines per page.
            temp = 10
            Mpcwizmain.LinesPerPage = Getregistrysettinginteger(regname, temp)

            regname = "msprojectversion"     'wbs5
            temp = 10
            ' Only the integer version is read here; msprojectversionstring is not set by this
            ' method.
            msprojectversion = Getregistrysettinginteger(regname, temp)

            regname = "ganttshowstatusline"
            temp = 1
            Mpcwizmain.ganttshowstatusline = Getregistrysettinginteger(regname, temp)

            regname = "ganttshowdependencies"
            temp = 1
            Mpcwizmain.ganttshowdependencies = Getregistrysettinginteger(regname, temp)

            regname = "iAddProjectSummaryBars"
            temp = 1
            Mpcwizmain.iAddProjectSummaryBars = Getregistrysettinginteger(regname, temp)

            regname = "setpercentcompleteforindividualbars"
            temp = 1
            Mpcwizmain.setpercentcompleteforindividualbars = Getregistrysettinginteger(regname, temp)


            regname = "isDateSensitive"
            temp = 1
            Mpcwizmain.isDateSensitive = Getregistrysettinginteger(regname, temp)


            regname = "iShowLegend"
            temp = 1
            Mpcwizmain.iShowLegend = Getregistrysettinginteger(regname, temp)

            regname = "iShowTaskShading"
            temp = 1
            Mpcwizmain.iShowTaskShading = Getregistrysettinginteger(regname, temp)


            regname = "pagedimensions"
            temp = "All Tasks"
            Mpcwizmain.pagedimensions = Getregistrysetting(regname, temp)

            regname = "reducerows"
            temp = 1
            Mpcwizmain.iReduceRows = Getregistrysettinginteger(regname, temp)

            regname = "iBestFit"
            temp = 1
            iSetBestFit = Getregistrysettinginteger(regname, temp)


            regname = "WizardSymbologyType"
            temp = 1
            ' This second read uses "1" as the default instead of "none", so when the key is
            ' missing WizardSymbologyType ends as "1".
            WizardSymbologyType = Getregistrysetting(regname, temp)

            regname = "iBestFit"
            temp = 1
            iSetBestFit = Getregistrysettinginteger(regname, temp)


            regname = "AppendFlag"
            temp = 1
            ' AppendFlag, IAppendAllTasks and iAppendMergeMode each default to 1 when their keys
            ' are absent.
            AppendFlag = Getregistrysettinginteger(regname, temp)

            regname = "IAppendAllTasks"
            temp = 1
            IAppendAllTasks = Getregistrysettinginteger(regname, temp)

            regname = "iAppendMergeMode"
            temp = 1
            iAppendMergeMode = Getregistrysettinginteger(regname, temp)

            regname = "codedsymbolsDropDown2"
            temp = 1
            codedsymbolsDropDown2 = Getregistrysetting(regname, temp)


            regname = "codedsymbolscolumnheading"       'wbs10
            temp = 1
            codedsymbolscolumnheading = Getregistrysetting(regname, temp)

            regname = "ptemplatename"                   'wbs10
            temp = 1
            ptemplatename = Getregistrysetting(regname, temp)

            regname = "PercentCompleteField"            'wbs10
            ' PercentCompleteField is written to the registry here rather than read, so whatever
            ' the field holds at this point is stored under the key.
            Saveregistrysetting(regname, PercentCompleteField)



            regname = "pagesizex"
            ' A comma is read as a point and Val parses the point in every culture, so "8.5" and
            ' "8,5" both give 8.5.
            temp = "11."                'jdate61
            ' Val stops at the first character it cannot parse, so "11." gives 11, "8.5in" gives
            ' 8.5 and a non-numeric string gives 0.
            Mpcwizmain.pagesizex = Val(Replace(Getregistrysetting(regname, temp), ",", "."))

            regname = "pagesizey"
            temp = "8.5"                'jdate61
            Mpcwizmain.pagesizey = Val(Replace(Getregistrysetting(regname, temp), ",", "."))

        Catch ex As Exception
            ' Only the code "E1" and the method name are logged; settings read before the failure
            ' keep their new values.
            LogErrorMessage("E1", "GetRegistrySettings")
        End Try
        ' This runs outside the Try, so errortext ends as "finish" even when the handler ran.
        errortext = "finish"
    End Sub
#End Region

#Region "startfromhere"


    ''' <summary>
    ''' The task and the value name are passed to GetTaskValue in swapped order, and its result is
    ''' returned unchanged. The ByRef parameters are not reassigned here.
    ''' </summary>
    Public Function Taggedvalue(ByRef ValueX As String, ByRef taskin As Task, ObjProject As Project, ObjMilestones As Object) As String
        ' FNname is shared with GetRegistrySettings and holds the name of the most recently
        ' entered of these routines.
        FNname = "taggedvalue"

        Logthis("1", "taggedvalue", ObjMilestones)

        Return GetTaskValue(taskin, ValueX, ObjProject, ObjMilestones)
    End Function
    Public Function IsEvTimephasedTemplate(name As String) As Boolean
        ' True for the earned-value template names, with or without the
        ' (timephased) suffix that older saved wizard settings may still carry.
        Select Case LCase(Trim(name))
            ' The comparison trims and lowercases first, so "GraphOnSchedule(Timephased) "
            ' matches, but "graphonschedule (timephased)" with an inner space does not. The last
            ' two names match only without a suffix.
            Case "graphonschedule(timephased)", "graphonschedule",
                 "graphbelowschedule(timephased)", "graphbelowschedule",
                 "performanceindicators(timephased)", "performanceindicators",
                 "performancereview(timephased)", "performancereview",
                 "currentvsexpectedcosts(timephased)", "currentvsexpectedcosts",
                 "evplusremainingfunds(timephased)", "evplusremainingfunds",
                 "eacprojectioncone(timephased)", "eacprojectioncone",
                 "incrementalcpispi(timephased)", "incrementalcpispi",
                 "tcpivscpi(timephased)", "tcpivscpi",
                 "earnedvaluedashboard", "condensedearnedvalue"
                Return True
        End Select
        ' Any other name, including an empty one, falls through to False.
        Return False
    End Function
#End Region

End Module

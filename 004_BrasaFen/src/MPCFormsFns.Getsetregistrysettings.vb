' Loads and saves the program's per-user options in module-level globals through registry helpers,
' and fills the symbol, connector and combo bitmap name tables from a milestones object.
' InitializeMainPhase1 reads the launch options first, chiefly ProjectInterfaceType.
' InitializeMainDialogBoxCommon then resets the dialog state, calls Getsetregistrysettings(1) to
' load the stored options, and overrides several of the values it has just read.
' Getsetregistrysettings with any other argument writes the same globals back under the same key
' names, so the read and save branches must be kept in step when a setting is added.
' Getsymbolandconnectorbitmapnames chooses its source object from ProjectInterfaceType, so that
' global has to be set before it runs.
Imports BrasaFen

Partial Public Module MPCFormsFns

    ''' <summary>
    ''' Returns the decimal separator of the current culture, for example "." under en-US and ","
    ''' under de-DE; the culture is read on each call, so the result follows any culture change made
    ''' at run time.
    ''' </summary>
    Public Function Getnumberdecimalseparator() As String
        Getnumberdecimalseparator = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    End Function

    ''' <summary>
    ''' Fills ConnectorBitmapNames (1 to 32), SymbolBitmapNames (1 to 64) and ComboBitmapNames (1 to
    ''' 32) from a milestones object, so those arrays need upper bounds of at least 32, 64 and 32;
    ''' height is passed only to the symbol lookup. Exceptions from the connector and symbol loops
    ''' are not caught here and reach the caller; only the combo loop is guarded.
    ''' </summary>
    Public Sub Getsymbolandconnectorbitmapnames(ByVal height As Integer)
        Dim temp As Integer
        Dim objmilestonestemp1 As Object

        FNname = "getsymbolandconnectorbitmapnames"
        Logthis("1", "getsymbolandconnectorbitmapnames",
                objmilestones)

        ' Both link modes read from objMilestonesLinking and every other mode starts from
        ' objmilestonestemp; the lowercased comparison means a stored "LinkTaskRow" also matches.
        If LCase(ProjectInterfaceType) = "linktaskrowdialog" Or LCase(ProjectInterfaceType) = "linktaskrow" Then
            objmilestonestemp1 = objMilestonesLinking
        Else
            objmilestonestemp1 = objmilestonestemp
        End If

        Dim regsetting As String

        ' This check runs after the link check, so in refresh mode the object is always the one
        ' loaded from the file named under "refreshmilestonesfilename".
        If LCase(ProjectInterfaceType) = "refresh" Then
            regsetting = "refreshmilestonesfilename"
            ' MilestonesFileName is a shared global, so this overwrites it for the rest of the
            ' program each time refresh mode passes through here.
            MilestonesFileName = Getregistrysetting(regsetting, "")
            objmilestonestemp1 = Getmilestonesobjectfile(MilestonesFileName)
        End If

        temp = 1
        ' Do...Loop Until tests after the body, so with temp starting at 1 the body runs for 1
        ' through 32 and exits with temp at 33; index 0 of the array is never written.
        Do
            ConnectorBitmapNames(temp) = objmilestonestemp1.getconnectorbitmapex(temp, 0, 1)
            temp = temp + 1
        Loop Until temp > 32

        '********************************************************

        temp = 1
        Do
            ' Same post-test loop over indices 1 to 64, each lookup using the caller's height.
            SymbolBitmapNames(temp) = objmilestonestemp1.getsymbolbitmapex(temp, height)
            temp = temp + 1
        Loop Until temp > 64

        Try

            temp = 1
            Do
                ' The combo names always come from objmilestonestemp, whichever object was chosen
                ' above for the connector and symbol names.
                ComboBitmapNames(temp) = objmilestonestemp.GetComboBitmap(temp)
                temp = temp + 1
            Loop Until temp > 32
            bTempfilesloaded = True
        Catch ex As Exception
            ' Whichever index fails, the failure is logged as "E1" under "getbitmapnames"; entries
            ' past the failing index keep their earlier values.
            regsetting = "E1"
            Logerrormessage(regsetting, "getbitmapnames")
        End Try

        ' bTempfilesloaded ends True whether the combo loop finished or stopped partway.
        bTempfilesloaded = True

    End Sub

    ''' <summary>
    ''' Reads stored options into globals when getset is 1 and writes them back for any other value;
    ''' getset is ByRef but is never changed. A setting round-trips only if both branches use the
    ''' same key spelling.
    ''' </summary>
    Public Sub Getsetregistrysettings(ByRef getset As Integer)

        Dim temp As String
        Dim regsetting As String
        Dim regval As String


        Dim regvalW As String
        Dim regvalH As String

        Dim convertstring As String

        FNname = "getsetregistrysettings"

        If getset = 1 Then
            'get from registry;
            '***************************************************************
            customtemplatestring = GetSetting("milestones", "cyvovex", "customtemplates", "none")

            '*************************************
            GetTitles()
            Try

                '***************************************************************
                regsetting = "Graph1Type"
                regval = "line"
                ' Both graph types are lowercased on read, so later comparisons need lowercase
                ' strings; the save branch writes them back as they are held.
                Graph1Type = LCase(Getregistrysetting(regsetting, regval))
                temp = "E1"

                regsetting = "Graph2Type"
                regval = "line"
                Graph2Type = LCase(Getregistrysetting(regsetting, regval))
                temp = "E2"

                regsetting = "stoplight1"
                regval = "none"
                ganttstoplight1 = Getregistrysetting(regsetting, regval)
                temp = "E13f"

                regsetting = "stoplight2"
                regval = "none"
                ganttstoplight2 = Getregistrysetting(regsetting, regval)
                temp = "E13g"

                regsetting = "stoplight3"
                regval = "none"
                ganttstoplight3 = Getregistrysetting(regsetting, regval)
                temp = "E13h"

                regsetting = "stoplight4"
                regval = "none"
                ganttstoplight4 = Getregistrysetting(regsetting, regval)
                temp = "E13i"

                regsetting = "stoplight5"
                regval = "none"
                ganttstoplight5 = Getregistrysetting(regsetting, regval)
                temp = "E13j"

                ' The value-set alignment comes from its own helper rather than from a key here;
                ' the save branch stores it through SaveValuesetalignmentSetting.
                valuesetalignment = GetValuesetalignmentSetting()
                temp = "E13k"

                regsetting = "ptemplatename"
                regval = "finishdatesscattered"
                ptemplatename = Getregistrysetting(regsetting, regval)
                temp = "E18"

                regsetting = "majortypestring"
                regval = "milestone"
                majortypestring = LCase(Getregistrysetting(regsetting, regval))
                temp = "E20"

                regsetting = "MSProjectFileName"
                regval = "none"
                MSProjectFileName = Getregistrysetting(regsetting, regval)
                temp = "E20c"

                regsetting = "showstoplightcomparecolumns"
                ' regval is a String, so integer defaults such as 0 are passed as "0".
                regval = 0
                Ganttshowstoplightcomparecolumns = Getregistrysettinginteger(regsetting, regval)
                temp = "E20e"


                regsetting = "OptionalConnector1"
                regval = 0
                ' Connector slots 1 to 4 are given defaults of 0, 1, 2 and 3, so the four slots
                ' start out distinct.
                ganttoptionalconnector(1) = Getregistrysettinginteger(regsetting, regval)
                temp = "E20f"

                regsetting = "OptionalConnector2"
                regval = 1
                ganttoptionalconnector(2) = Getregistrysettinginteger(regsetting, regval)
                temp = "E20f"

                regsetting = "OptionalConnector3"
                regval = 2
                ganttoptionalconnector(3) = Getregistrysettinginteger(regsetting, regval)
                temp = "E20g"

                regsetting = "OptionalConnector4"
                regval = 3
                ganttoptionalconnector(4) = Getregistrysettinginteger(regsetting, regval)
                temp = "E20h"


                '*****************************************************************
                regsetting = "ganttshowdependencies"
                regval = 0
                ganttshowdependencies = Getregistrysettinginteger(regsetting, regval)
                temp = "E21e"
                ' Logged under "getreg" so the value read can be matched against the one the save
                ' branch logs under "savereg".
                Logthis("ganttshowdependencies=" & ganttshowdependencies,
                                    "getreg",
                                    objmilestones)

                '*****************

                regsetting = "ganttshowcurrentdateline"
                regval = "0"
                ganttshowcurrentdateline = Getregistrysettinginteger(regsetting, regval)
                temp = "E22"

                regsetting = "graphcum1"
                regval = "0"
                graphcum1 = Getregistrysettinginteger(regsetting, regval)
                temp = "E22a"

                regsetting = "graphcum2"
                regval = "0"
                graphcum2 = Getregistrysettinginteger(regsetting, regval)
                temp = "E22b"

                regsetting = "ganttshowstatusline"
                regval = "0"
                ganttshowstatusline = Getregistrysettinginteger(regsetting, regval)
                temp = "E23"

                regsetting = "iOverrideTitle"
                regval = "0"
                iOverrideTitle = Getregistrysettinginteger(regsetting, regval)
                temp = "E23a"

                regsetting = "iShowLegend"
                regval = "0"
                iShowLegend = Getregistrysettinginteger(regsetting, regval)
                temp = "E23m"

                regsetting = "iShowNotesOnSchedule"
                regval = "0"
                iShowNotesOnSchedule = Getregistrysettinginteger(regsetting, regval)
                temp = "E23n"

                regsetting = "iBestFit"
                regval = "0"
                iSetBestFit = Getregistrysettinginteger(regsetting, regval)
                temp = "E23p"

                regsetting = "icriticaltasksred"
                regval = "0"
                icriticaltasksRed = Getregistrysettinginteger(regsetting, regval)
                temp = "E23o"

                regsetting = "isDateSensitive"
                regval = "0"
                isDateSensitive = Getregistrysettinginteger(regsetting, regval)
                temp = "E23q"

                regsetting = "iShowBaseline"
                regval = "0"
                iShowBaseline = Getregistrysettinginteger(regsetting, regval)
                temp = "E23r"

                regsetting = "iAddProjectSummaryBars"
                ' Unlike the neighbouring flags, this one is given a default of "1", so project
                ' summary bars start on.
                regval = "1"
                iAddProjectSummaryBars = Getregistrysettinginteger(regsetting, regval)
                temp = "iAddProjectSummaryBars"


                regsetting = "linesperpage"
                regval = "0"
                ' On the InitializeMainDialogBoxCommon path this value is replaced, first by 12
                ' and then by the milestones object's own lines-per-page value.
                LinesPerPage = Getregistrysettinginteger(regsetting, regval)
                temp = "E24"

                regsetting = "Milesxpos"
                regval = "0"
                Milesxpos = Getregistrysettinginteger(regsetting, regval)
                temp = "E25a"

                regsetting = "Milesypos"
                regval = "0"
                Milesypos = Getregistrysettinginteger(regsetting, regval)
                temp = "E25b"

                ' Keeps copies of the type and template name as loaded; later changes to
                ' majortypestring or ptemplatename do not alter these copies.
                origmajortypestring = majortypestring
                origtemplatename = ptemplatename

                ' In customtemplate mode the page size and paper string are neither read nor
                ' saved, so those globals keep whatever values they already had.
                If WhichMain <> "customtemplate" Then
                    regsetting = "pagesizex"
                    regval = "11"
                    regvalW = Getregistrysetting(regsetting, regval)
                    temp = "E25e"

                    regsetting = "pagesizey"
                    regval = "8.5"
                    regvalH = Getregistrysetting(regsetting, regval)
                    temp = "E25e"

                    ' Val always treats "." as the decimal point and stops at the first character
                    ' it can't use, so a stored "8,5" would parse as 8; replacing the comma first
                    ' gives "8.5" and a value of 8.5.
                    regvalW = Replace(regvalW, ",", ".")
                    regvalH = Replace(regvalH, ",", ".")

                    pagesizex = Val(regvalW)
                    pagesizey = Val(regvalH)

                    ' A width under 5, or exactly 8, resets both dimensions to 11 by 8.5; a stored
                    ' "0" or an unparsable "abc" gives Val 0 and lands in this reset.
                    If pagesizex < 5 Or pagesizex = 8 Then
                        pagesizex = 11
                        pagesizey = 8.5
                    End If

                    ' A height of exactly 8 is raised to 8.5; any other parsed height is kept.
                    If pagesizey = 8 Then
                        pagesizey = 8.5
                    End If

                    temp = "E30"
                    regsetting = "papersizestring"
                    regval = "Letter Size(11 by 8.5 in)"
                    papersizestring = Getregistrysetting(regsetting, regval)
                    temp = "E30"

                End If

                bPowerPoint = False
                regsetting = "PowerPoint"
                regval = "no"
                convertstring = Getregistrysetting(regsetting, regval)
                ' The comparison is case-sensitive, so only "yes" sets the flag; "Yes" or "YES"
                ' leave it False.
                If convertstring = "yes" Then
                    bPowerPoint = "True"
                Else
                    bPowerPoint = False
                End If
                temp = "E31"

                '**************
                regsetting = "reducerows"
                regval = "0"
                iReduceRows = Getregistrysettinginteger(regsetting, regval)
                temp = "E32"

                regsetting = "refreshnotes"
                regval = "0"
                refreshnotes = Getregistrysettinginteger(regsetting, regval)
                temp = "E34"

                regsetting = "Stoplighttype"
                regval = "none"
                Stoplighttype = Getregistrysetting(regsetting, regval)
                temp = "E42"

                regsetting = "projectrefreshvariable"
                regval = "uniqueid"
                projectrefreshvariable = Getregistrysetting(regsetting, regval)
                temp = "E42"

                ' Called with the value just read; the save branch calls it again with the same
                ' global.
                Setcommonuniqueid(projectrefreshvariable)
                temp = "E45"

                regsetting = "UseMatchingColors"
                regval = "0"
                UseMatchingColors = Getregistrysettinginteger(regsetting, regval)
                temp = "E45a"

                regsetting = "ShowAllTasks"
                regval = "0"
                ShowAllTasks = Getregistrysettinginteger(regsetting, regval)
                temp = "E46"

                regsetting = "shadetaskrowpercent"
                regval = "0"
                shadetaskrowpercent = Getregistrysettinginteger(regsetting, regval)
                temp = "E47"

                regsetting = "ShowUniqueIDOnSummary2"
                regval = "1"
                ShowUniqueIDOnsummary2 = Getregistrysettinginteger(regsetting, regval)
                temp = "E47"

                regsetting = "showlegend"
                regval = "0"
                ' iShowLegend was already read from "iShowLegend"; this read from "showlegend"
                ' overwrites it, so this key's value is the one kept. The save branch writes the
                ' same value to both keys.
                iShowLegend = Getregistrysettinginteger(regsetting, regval)
                temp = "E47"

                regsetting = "whichdatagraphontop"
                regval = "0"
                whichdatagraphontop = Getregistrysettinginteger(regsetting, regval)
                temp = "E47"

                regsetting = "WhichSymbologyToolbox"
                regval = "1"
                WhichSymbologyToolbox = Getregistrysettinginteger(regsetting, regval)


            Catch ex As Exception
                ' Any failing read is logged as "E1". Globals read before the failure keep their
                ' new values, and the rest keep their old ones.
                regsetting = "E1"
                Logerrormessage(regsetting, "getsetregistrysettings")
            End Try

        Else


            '******************************************************************************************
            'save to registry    
            Try
                '***************************************************************
                If WhichMain = "wizard" Then
                    ' Column positions are saved only in wizard mode, under the keys columnleft1
                    ' to columnleft10 and columnright1 to columnright10; the read branch above
                    ' does not load them.
                    regsetting = "columnleft1"
                    Call Saveregistrysetting(regsetting, ColumnLeft(1))
                    regsetting = "columnleft2"
                    Call Saveregistrysetting(regsetting, ColumnLeft(2))
                    regsetting = "columnleft3"
                    Call Saveregistrysetting(regsetting, ColumnLeft(3))
                    regsetting = "columnleft4"
                    Call Saveregistrysetting(regsetting, ColumnLeft(4))
                    regsetting = "columnleft5"
                    Call Saveregistrysetting(regsetting, ColumnLeft(5))
                    regsetting = "columnleft6"
                    Call Saveregistrysetting(regsetting, ColumnLeft(6))
                    regsetting = "columnleft7"
                    Call Saveregistrysetting(regsetting, ColumnLeft(7))
                    regsetting = "columnleft8"
                    Call Saveregistrysetting(regsetting, ColumnLeft(8))
                    regsetting = "columnleft9"
                    Call Saveregistrysetting(regsetting, ColumnLeft(9))
                    regsetting = "columnleft10"
                    Call Saveregistrysetting(regsetting, ColumnLeft(10))
                    regsetting = "columnright1"
                    Call Saveregistrysetting(regsetting, ColumnRight(1))
                    regsetting = "columnright2"
                    Call Saveregistrysetting(regsetting, ColumnRight(2))
                    regsetting = "columnright3"
                    Call Saveregistrysetting(regsetting, ColumnRight(3))
                    regsetting = "columnright4"
                    Call Saveregistrysetting(regsetting, ColumnRight(4))
                    regsetting = "columnright5"
                    Call Saveregistrysetting(regsetting, ColumnRight(5))
                    regsetting = "columnright6"
                    Call Saveregistrysetting(regsetting, ColumnRight(6))
                    regsetting = "columnright7"
                    Call Saveregistrysetting(regsetting, ColumnRight(7))
                    regsetting = "columnright8"
                    Call Saveregistrysetting(regsetting, ColumnRight(8))
                    regsetting = "columnright9"
                    Call Saveregistrysetting(regsetting, ColumnRight(9))
                    regsetting = "columnright10"
                    Call Saveregistrysetting(regsetting, ColumnRight(10))

                End If
            Catch ex As Exception
                ' A failure here is logged as "E2" and does not stop the general save block below,
                ' which has its own Try.
                regsetting = "E2"
                Logerrormessage(regsetting, "getsetregistrysettings")
            End Try


            Try
                regsetting = "customptemplatename"
                Call Saveregistrysetting(regsetting, customptemplatename)


                '*******************************************************************
                regsetting = "ganttshowstatusline"
                ' regval is a String, so each integer flag is stored as its text, for example 1 as
                ' "1", matching the string defaults the read branch passes.
                regval = ganttshowstatusline
                Call Saveregistrysetting(regsetting, regval)
                temp = "E22"

                regsetting = "ganttshowdependencies"
                regval = ganttshowdependencies
                Call Saveregistrysetting(regsetting, regval)
                Logthis("ganttshowdependencies=" & ganttshowdependencies,
                    "savereg",
                    objmilestones)

                '*******************************************************************
                regsetting = "Graph1Type"
                Call Saveregistrysetting(regsetting, Graph1Type)

                regsetting = "Graph2Type"
                Call Saveregistrysetting(regsetting, Graph2Type)

                regsetting = "graphcum1"
                regval = graphcum1
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "graphcum2"
                regval = graphcum2
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "ganttshowcurrentdateline"
                regval = ganttshowcurrentdateline
                Call Saveregistrysetting(regsetting, regval)

                Call SaveValuesetalignmentSetting(valuesetalignment)

                regsetting = "icriticaltasksred"
                regval = icriticaltasksRed
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "iOverrideTitle"
                regval = iOverrideTitle
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "iBestFit"
                regval = iSetBestFit
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "iShowBaseline"
                regval = iShowBaseline
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "iAddProjectSummaryBars"
                regval = iAddProjectSummaryBars
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "iShowLegend"
                regval = iShowLegend
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "isDateSensitive"
                regval = isDateSensitive
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "iShowNotesOnSchedule"
                regval = iShowNotesOnSchedule
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "linesperpage"
                regval = LinesPerPage
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "majortypestring"
                Call Saveregistrysetting(regsetting, majortypestring)

                regsetting = "minortypestring"
                ' "minortypestring" and "ptemplatename" both receive ptemplatename, so they agree
                ' after a save; InitializeMainDialogBoxCommon loads "minortypestring" into
                ' ptemplatename after the read branch, so on that path that key decides the
                ' template name.
                Call Saveregistrysetting(regsetting, ptemplatename)

                regsetting = "ptemplatename"
                Call Saveregistrysetting(regsetting, ptemplatename)

                regsetting = "OptionalConnector1"
                regval = ganttoptionalconnector(1)
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "OptionalConnector2"
                regval = ganttoptionalconnector(2)
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "OptionalConnector3"
                regval = ganttoptionalconnector(3)
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "OptionalConnector4"
                regval = ganttoptionalconnector(4)
                Call Saveregistrysetting(regsetting, regval)
                '********************

                regvalW = pagesizex
                ' Assigning the Double to a String formats it with the current culture, so 8.5
                ' becomes "8,5" under a comma culture; the Replace stores "8.5", which the read
                ' branch's Val parses back as 8.5.
                regvalW = Replace(regvalW, ",", ".")

                regvalH = pagesizey
                regvalH = Replace(regvalH, ",", ".")

                ' The page size strings are prepared either way, but they are only stored outside
                ' customtemplate mode, as on the read side.
                If WhichMain <> "customtemplate" Then
                    regsetting = "papersizestring"
                    Call Saveregistrysetting(regsetting, papersizestring)

                    regsetting = "pagesizex"
                    Call Saveregistrysetting(regsetting, regvalW)

                    regsetting = "pagesizey"
                    Call Saveregistrysetting(regsetting, regvalH)

                End If

                '*****************
                regsetting = "reducerows"
                regval = iReduceRows
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "shadetaskrowpercent"
                regval = shadetaskrowpercent
                Call Saveregistrysetting(regsetting, regval)
                '************

                '**************************************************************************

                regsetting = "stoplight1"
                Call Saveregistrysetting(regsetting, ganttstoplight1)

                regsetting = "stoplight2"
                Call Saveregistrysetting(regsetting, ganttstoplight2)

                regsetting = "stoplight3"
                Call Saveregistrysetting(regsetting, ganttstoplight3)

                regsetting = "stoplight4"
                Call Saveregistrysetting(regsetting, ganttstoplight4)

                regsetting = "stoplight5"
                Call Saveregistrysetting(regsetting, ganttstoplight5)

                regsetting = "Stoplighttype"
                Call Saveregistrysetting(regsetting, Stoplighttype)

                '**********
                regsetting = "showlegend"
                ' The same value was saved under "iShowLegend" above, so both keys stay equal.
                regval = iShowLegend
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "showstoplightcomparecolumns"
                regval = Ganttshowstoplightcomparecolumns
                Call Saveregistrysetting(regsetting, regval)

                Call Setcommonuniqueid(projectrefreshvariable)

                regsetting = "UseMatchingColors"
                regval = UseMatchingColors
                Call Saveregistrysetting(regsetting, regval)

                regsetting = "WhichSymbologyToolbox"
                regval = WhichSymbologyToolbox
                Call Saveregistrysetting(regsetting, regval)

            Catch ex As Exception
                ' Failures in this block are logged as "E3"; keys saved before the failing one
                ' stay written, and the later ones are skipped.
                regsetting = "E3"
                Logerrormessage(regsetting, "getsetregistrysettings")
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Reads the launch options (interface type, caller and PowerPoint flag) into globals and sets
    ''' startup defaults. It has to run before code that branches on ProjectInterfaceType, such as
    ''' Getsymbolandconnectorbitmapnames. Any error is logged as "E1" and skips the remaining steps.
    ''' </summary>
    Public Sub InitializeMainPhase1()
        Dim regsetting As String
        Dim data As String
        Dim convertstring As String

        Try
            Getdebuggingflag(objmilestones)
            FNname = "InitializeMainPhase1"
            FormStartupform.Width = 10
            FormStartupform.Height = 10

            bIncludeToolboxColors = True
            ' GetSetting returns text, so the False and 4 defaults come back as "False" and "4"
            ' and are converted on assignment; here "cyvovex" is the app name with section
            ' "settings".
            bLeaveOutGridlines = GetSetting("cyvovex", "settings", "LeaveOutGridlines", False)
            shadingtype = GetSetting("cyvovex", "settings", "shadingtype", 4)


            regsetting = "projectinterfacetype"
            data = ""
            ' Read with an empty default, lowercased and logged; the value that lasts is set by
            ' the second read at the end of this routine.
            ProjectInterfaceType = LCase(Getregistrysetting(regsetting, data))
            Logthis("ProjectInterfaceType: " & ProjectInterfaceType,
                "InitializeMainPhase1",
                 objmilestones)


            '***************************
            applyshadowsandhighlights = 1

            bInitializing = True

            bPowerPoint = False


            regsetting = "invokedfrom"
            data = ""
            ' Lowercased on read, so later comparisons against invokedfrom need lowercase text.
            invokedfrom = LCase(Getregistrysetting(regsetting, data))

            regsetting = "PowerPoint"
            data = ""
            convertstring = LCase(Getregistrysetting(regsetting, data))


            '*****************************************************
            If Len(ProjectInterfaceType) < 2 Then
                ' Anything shorter than two characters, including an empty string, becomes "build"
                ' for now.
                ProjectInterfaceType = "build"
            End If
            '*****************************************************

            Dim temp As String
            temp = "Inv: " & invokedfrom & "  Proc: " & ProjectInterfaceType & "  ppyn:" & convertstring

            '*****************************************************
            helpfilename = sysfolder & "\miles.chm"

            '*****************************************************
            regsetting = "projectinterfacetype"
            data = "build"
            ' This read replaces the value set by the length check. The stored value is lowercased
            ' and kept as it is, with "build" passed as the default, so a stored one-character
            ' value would survive here.
            ProjectInterfaceType = LCase(Getregistrysetting(regsetting, data))
        Catch ex As Exception
            convertstring = "E1"
            Logerrormessage(convertstring, "InitializeMainPhase1")
        End Try

    End Sub

    ''' <summary>
    ''' Resets the main dialog's state, loads stored options through Getsetregistrysettings(1), then
    ''' overrides some of them. Defaults set before the load (valuesetalignment, bPowerPoint) are
    ''' replaced if the load reaches them, while values set after it (ptemplatename, LinesPerPage,
    ''' iOverrideTitle, iShowLegend) take precedence over what was read.
    ''' </summary>
    Public Sub InitializeMainDialogBoxCommon()
        Dim regsetting As String
        Dim regval As String
        Dim temp As Integer


        bNeedtoShowPreview = True

        FNname = "InitializemainDialogBox"

        Logthis("1",
            "InitializemainDialogBox",
            objmilestones)
        ' FNname is left as "main" when this routine returns, not as the name just logged.
        FNname = "main"

        '*********************************************
        applyshadowsandhighlights = 1

        GanttShowOptionalBar(1) = 0
        GanttShowOptionalBar(2) = 0

        ' "Weekly" survives only if the registry load fails before its value-set alignment step;
        ' otherwise GetValuesetalignmentSetting replaces it.
        valuesetalignment = "Weekly"


        '************
        bInitializing = True
        bPowerPoint = False
        bOptionalFieldsSet = False
        bColumnFieldsSet = False
        bNumFieldsInitialized = False

        Getsetregistrysettings(1)

        ' Cleared after the load; Getsymbolandconnectorbitmapnames sets it True again once it has
        ' filled the name tables.
        bTempfilesloaded = False

        controlpos1 = 56
        controlpos2 = 18

        ' Clears flags 1 to 20, so bFieldsAlreadySet needs an upper bound of at least 20.
        For temp = 1 To 20
            bFieldsAlreadySet(temp) = False
        Next temp

        helpfilename = sysfolder & "\miles.chm"

        regsetting = "minortypestring"
        regval = "finishdates"
        ' Replaces the ptemplatename loaded from "ptemplatename" with the "minortypestring" key,
        ' whose default here is "finishdates" rather than "finishdatesscattered".
        ptemplatename = Getregistrysetting(regsetting, regval)

        sysfilemiles2 = sysfolder & "msp\projectwizard.mlr"
        sysfilemiles = sysfilemiles2

        maxsymbologychoices = 200


        ' Holds only until the milestones object's own value replaces it at the end of this
        ' routine.
        LinesPerPage = 12   '********************************************

        ' At this point bIsFileXML still holds its value from before this routine, because the
        ' check further down can only set it True, never back to False. When it is set, the
        ' template is forced to "finishdatesscattered" and that name is stored so that a later
        ' read picks it up.
        If bIsFileXML = True Then
            ptemplatename = "finishdatesscattered"
            regsetting = "minortypestring"               'but we need to load up these settings to save off
            regval = "finishdatesscattered"
            Call Saveregistrysetting(regsetting, regval)
        End If

        ' These reset the values just loaded from the registry, so each dialog starts with the
        ' title override and the legend off.
        iOverrideTitle = 0         'reset the override title flag
        iShowLegend = 0         'reset the flag

        ' This only ever sets the flag; if no XML file is being opened, bIsFileXML keeps its
        ' earlier value.
        If AreWeOpeninganXMLfile() = True Then
            bIsFileXML = True
        End If

        objmilestonestemp.allcolorsarergb()

        Try
            ' If reading the object's value or converting it throws, LinesPerPage falls back to
            ' 15.
            LinesPerPage = SmartStringToInt(objmilestonestemp.getlinesperpage, 10)
        Catch ex As Exception
            LinesPerPage = 15
        End Try

    End Sub

End Module

' Decides whether the open Milestones schedule can be refreshed and prepares the refresh settings.
' IsFileRefreshable reads the schedule's expanded tag into RefreshScheduleTag and
' RefreshScheduleTagsize, then looks for cell or symbol tags. GetScheduleTagAndOpenFile calls it
' first and depends on those two module fields. It splits the comma-separated tag into the start
' and finish symbol text, chart version, rollup field and refresh variable, then opens the project
' file. RecomputeDateRanges fits the chart's date range to the span of all symbol dates, and
' IsBlank tests for an all-space string.
Option Explicit On
Imports BrasaFen
#Disable Warning BC42016 ' Conversion from "Integer" to "Short" is a narrowing conversion.
#Disable Warning BC42016 ' Conversion from "Integer" to "Short" is a narrowing conversion.
#Disable Warning BC42016 ' Conversion from "String" to "Short" is a narrowing conversion.
#Disable Warning BC42016 ' Conversion from "String" to "Short" is a narrowing conversion.
#Disable Warning BC42016 ' Conversion from "String" to "Short" is a narrowing conversion.
#Disable Warning BC42016 ' Conversion from "Date" to "Object" is a narrowing conversion.
Module MPCRefreshaux

    Dim lastmilestonetask As Integer
    Dim RefreshScheduleTag As String
    ''' <summary>
    ''' Holds the UBound of the split tag, which is one less than the field count, and stays 0 when
    ''' the tag is shorter than three characters.
    ''' </summary>
    Dim RefreshScheduleTagsize As Integer

    ''' <summary>
    ''' Returns True as soon as any row has a non-empty tag in one of its 20 columns, or a symbol
    ''' whose SymbolTag is longer than three characters. A schedule with no rows or no such tag
    ''' gives False. The schedule tag alone never makes the result True.
    ''' </summary>
    Public Function IsFileRefreshable() As Boolean
        Dim returnval As Boolean, colct, symct, rowct, currentrow As Integer
        Dim o As Object
        returnval = True
        o = objmilestones
        FNname = "gettag"
        RefreshScheduleTag = o.getexpandedscheduletag
        RefreshScheduleTagsize = 0
        ptemplatename = ""
        If Len(RefreshScheduleTag) < 3 Then GoTo skipitbecausemissing

        refreshsplitinfo = Split(RefreshScheduleTag, ",")
        Logthis("FN:Gettag, info: ", RefreshScheduleTag, objmilestones)

        RefreshScheduleTagsize = UBound(refreshsplitinfo)
        ' Field 4 is taken as the template name; for example "S,F,X,Y,T" splits to UBound 4, so
        ' ptemplatename becomes "T".
        If RefreshScheduleTagsize > 3 Then ptemplatename = refreshsplitinfo(4)

skipitbecausemissing:

        rowct = o.getnumberoflines
        If rowct < 1 Then GoTo skipitbecausenorows
        o.use20columns()
        For currentrow = 1 To rowct
            For colct = 1 To 20
                If Len(CStr(o.getcelltag(currentrow, colct))) > 0 Then GoTo skipitbecausecolumnstagged
            Next
            symct = o.GetNumberOfSymbolsInLine(currentrow)
            If symct <= 0 Then GoTo skipitbecausenosymbols
            For colct = 1 To symct
                If Len(CStr(o.getsymbolproperty(currentrow, colct, "SymbolTag"))) > 3 Then GoTo skipitbecauserowstagged
            Next
skipitbecausenosymbols:
        Next

        o = Nothing
skipitbecausenorows:
        ' Reached when the scan finds no tag or when the schedule has no rows; both tagged cases
        ' jump over this assignment.
        returnval = False
skipitbecauserowstagged:
skipitbecausecolumnstagged:
        IsFileRefreshable = returnval
    End Function
    Public Sub GetScheduleTagAndOpenFile()
        Dim o As Object
        Dim msg As String
        o = objmilestones
        If IsFileRefreshable() = True Then

            FNname = "gettag"
            ' A size of 0 means the tag had no comma or was under three characters, so the
            ' defaults in the Else branch apply.
            If RefreshScheduleTagsize > 0 Then
                Try

                    refreshsplitinfo = Split(RefreshScheduleTag, ",")

                    ' "NonRefreshable" is matched case-sensitively, while "non-refreshable" is
                    ' matched after lowering case. Either one leads to the same message and exit
                    ' path as an untagged schedule.
                    If refreshsplitinfo(0) = "NonRefreshable" Or LCase(refreshsplitinfo(0)) = "non-refreshable" Then GoTo skipitbecausemissing
                    Logthis("1 - " & RefreshScheduleTag, "GetTag", objmilestones)

                    RefreshScheduleTagsize = UBound(refreshsplitinfo)
                    If RefreshScheduleTagsize > 3 Then ptemplatename = refreshsplitinfo(4)
                    ' Fields are read by index: 1 is the start text, 2 the finish text, 5 the
                    ' chart version, 6 the rollup field and 7 the refresh variable; field 3 is not
                    ' read. A setting whose field is absent keeps its earlier value, so a tag with
                    ' UBound 5 leaves the rollup field and refresh variable unchanged.
                    Try
                        StartSymbolTextLine1 = refreshsplitinfo(1)
                        If RefreshScheduleTagsize >= 2 Then
                            FinishSymbolTextLine1 = refreshsplitinfo(2)
                            If RefreshScheduleTagsize >= 4 Then
                                If RefreshScheduleTagsize >= 5 Then
                                    ' CShort throws on a non-numeric field, which sends control to
                                    ' the reset below.
                                    chartcreationversion = CShort(refreshsplitinfo(5))
                                    If RefreshScheduleTagsize >= 6 Then
                                        CodeFieldforDynamicRollup = refreshsplitinfo(6)
                                        If RefreshScheduleTagsize >= 7 Then
                                            projectrefreshvariable = refreshsplitinfo(7)
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Catch myexception As System.Exception
                        ' Any failure resets all five settings, and the project file is still
                        ' opened and the outline level set below.
                        StartSymbolTextLine1 = "none"
                        FinishSymbolTextLine1 = "none"
                        chartcreationversion = msprojectversion
                        CodeFieldforDynamicRollup = "name"
                        projectrefreshvariable = "uniqueid"
                    End Try
                Catch myexception As System.Exception
                    msg = "Exception: " & myexception.Message
                    Logerrormessage(msg, "MPCRefreshaux")
                End Try
            Else
                Try
                    StartSymbolTextLine1 = "none"
                    FinishSymbolTextLine1 = "none"
                    chartcreationversion = BrasaFen.MPCMain.msprojectversion
                    CodeFieldforDynamicRollup = "name"
                    projectrefreshvariable = "uniqueid"
                Catch myexception As System.Exception
                    msg = "E2"
                    Logerrormessage(msg, "GetTag")
                End Try
            End If

            ' In the "refreshmulti" interface the project file is not opened here, but the outline
            ' level is still set.
            If ProjectInterfaceType <> "refreshmulti" Then
                Fileopenprojectobjectrefresh()
            End If
            useroutlinelevel = 20
            GoTo goodend
        End If
skipitbecausemissing:

        ' Reached both for a schedule without tags and for a tag marked non-refreshable.
        o.displaymessagebox("This schedule can't be refreshed.  To be refreshed, a schedule needs to have tags on symbols or in columns.")

        If OwnsTheProcess() Then
            Environment.Exit(0)
        End If

        Exit Sub

goodend:
        o = Nothing

    End Sub

    ''' <summary>
    ''' Returns True for an empty string or one made only of space characters; any other character,
    ''' a tab included, gives False. The argument is read but not changed.
    ''' </summary>
    Public Function IsBlank(ByRef MyString As String) As Boolean
        Dim testval As Boolean
        Dim j As Integer
        Dim onechar As String

        FNname = "IsBlank"
        testval = True

        If Len(MyString) < 1 Then
            IsBlank = True
            Exit Function
        End If

        For j = 1 To Len(MyString)
            onechar = Mid(MyString, j, 1)
            If onechar <> " " Then
                testval = False
                Exit For
            End If
        Next j
        IsBlank = testval
        Exit Function
    End Function
    Public Sub RecomputeDateRanges()
        Dim SymbolDate As Date
        Dim startdate As Date
        Dim enddate As Date
        Dim codedate As Object
        Dim objmilestonestemp As Object
        Dim numtasks As Integer
        Dim j As Integer
        Dim k As Integer
        Dim numsymbols As Integer
        Dim startcount As Integer
        Dim msg As String

        FNname = "RecomputeDateRanges"
        startcount = 0
        objmilestonestemp = objmilestones

        If ResetDates <> 1 Then GoTo skipitbecausenotchecked
        ' don't do anything if the Auto Change Chart Ranges is unchecked.

        startdate = ProjectFinishDate
        ' The bounds start inverted, with start at the project finish and end at the project
        ' start, so the first symbol date inside the project moves both. For example, with project
        ' days 0 to 100 and symbols on days 20 and 60, start moves from 100 to 20 and end moves
        ' from 0 to 20 and then to 60, giving a range of 20 to 60.
        enddate = ProjectStartDate

        numtasks = SmartStringToInt(objmilestonestemp.GetNumberOfLines, 1)

        Try
            If numtasks < 1 Then GoTo skipitbecausenotasks

            For j = 1 To numtasks
                numsymbols = SmartStringToInt(objmilestonestemp.GetNumberOfSymbolsInLine(j), 1)

                If numsymbols > 0 Then
                    For k = 1 To numsymbols
                        codedate = objmilestonestemp.GetSymbolproperty(j, k, "date")

                        SymbolDate = CDate(codedate)

                        If DateDiff("d", SymbolDate, startdate) > 0 Then
                            startdate = SymbolDate
                            ' Counts how many times either bound moved. If it stays zero and the
                            ' schedule has lines, the chart range is left untouched.
                            startcount = startcount + 1
                        End If

                        If DateDiff("d", SymbolDate, enddate) < 0 Then
                            enddate = SymbolDate
                            startcount = startcount + 1
                        End If
                    Next k

                End If
            Next j
        Catch myexception As System.Exception
            ' A bad symbol date stops the scan, but any bounds found before it are still applied
            ' below when startcount is nonzero.
            msg = "E1"
            Logerrormessage(msg, "RecomputeDateRanges")
        End Try

        If startcount <> 0 Then
            Try
                objmilestonestemp.setstartandenddates(FormatTheDateStringShort(objmilestones, startdate), FormatTheDateStringShort(objmilestones, enddate))
                objmilestonestemp.refresh()
            Catch myexception As System.Exception
                msg = "E2"
                Logerrormessage(msg, "RecomputeDateRanges")
            End Try

            ' Jumps past the no-lines fallback, since the range has just been set from the
            ' symbols.
            GoTo skipitbecausenotchecked
        End If

skipitbecausenotasks:

        Try
            ' With no lines, the chart range falls back to the project's own start and finish
            ' dates.
            If numtasks < 1 Then
                startdate = ProjectStartDate
                enddate = ProjectFinishDate
                objmilestonestemp.setstartandenddates(FormatTheDateStringShort(objmilestones, startdate), FormatTheDateStringShort(objmilestones, enddate))
                objmilestonestemp.refresh()
            End If
        Catch myexception As System.Exception
            msg = "E3"
            Logerrormessage(msg, "RecomputeDateRanges")
        End Try

        objmilestonestemp = Nothing

skipitbecausenotchecked:
        Exit Sub

    End Sub
End Module

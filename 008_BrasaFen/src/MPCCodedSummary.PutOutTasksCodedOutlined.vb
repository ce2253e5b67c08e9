Imports Microsoft.Office.Interop.MSProject
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports System.Collections.Generic
Imports System.Linq
Imports Microsoft.Office.Core
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Partial Public Module MPCCodedSummary

#Region "Coded Symbols and Bars"

#Region "Main code"
    ' **************************************************************************************
    '       Routine to put out tasks on Summaryoutline 
    '
    Public Sub PutOutTasksCodedOutlined(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)


        Dim label, msgtext As String
        Dim txt4 As String
        Dim tag As Integer
        Dim count, Errornumber As Integer
        Dim Timescale As Integer
        Dim symbolarray As String()
        Dim timescalearray As String()
        Dim tsk As MSProject.Task
        Dim currentrow, X, sheetpagenumber As Integer

        CodedOutlineBegin()

        Dim icount As Integer
        Dim value As String


        icount = 0

        FNname = "APutOutTasksCodedOutlined"

        Clearoutschedule(ObjMilestones)

        currentrow = 0

        msgtext = " Possible coding errors found on these tasks: "
        Errornumber = 0

        Dim _totalTasks As Integer = CodedStatusCountOf(tasks)

        CodedStatusBegin(_totalTasks)

        For Each tsk In tasks
            icount = icount + 1
            ' Progress counts every task, including those skipped below.
            CodedStatusUpdate(icount, _totalTasks, "Task: ", ObjMilestones)
            If tsk Is Nothing Then GoTo nextime
            If OutlineLevelExcludes(tsk, True) Then GoTo nextime

            Try

                ' Page positioning starts only after the first five rows.
                If currentrow > 5 Then
                    Setthecurrentpagefortask(currentrow, ObjMilestones)
                End If
                value = GetTaskValue(tsk, codedsymbolsandbarsSymbology, ObjProject, ObjMilestones)
                ' A task whose symbology field is not numeric gets no row at all, even when it is
                ' a summary.
                If Not IsNumeric(value) Then GoTo nextime

                tag = value
                value = GetTaskValue(tsk, codedsymbolsandbarsToolbox, ObjProject, ObjMilestones)
                If Not IsNumeric(value) Then
                    ' A missing or non-numeric timescale code defaults to timescale 1.
                    Timescale = 1
                Else
                    Timescale = value
                End If

                If Checkforescapekey(ObjProject, ObjMilestones) = True Then
                    ' This leaves before the final refresh, the start/end date setup and
                    ' KeepScheduleOpen.
                    Exit Sub
                End If
                If tsk Is Nothing Then GoTo nextime
                ' Task selection filtering applies only when SelectionFlag is longer than three
                ' characters.
                If Len(SelectionFlag) > 3 And TaskSelectFlag(tsk) = False Then GoTo nextime
                If tsk.Active = False Then GoTo nextime
                If Len(tsk.Name) < 1 Then GoTo nextime

                '       check summary flag

                If tsk.Summary = True Then

                    '***********************************************************************************************************

                    currentrow = currentrow + 1
                    PutOutColumnValues(tsk, currentrow, ObjProject, ObjMilestones, False) ' Output Financials even though this is a summary task
                    Putouttaskcelltags(currentrow, tsk, ObjProject, ObjMilestones)

                    currenttask = currentrow
                    SetFixOutlineLevel(currentrow, tsk.OutlineLevel, ObjProject, ObjMilestones)
                    lastoutlinelevel = SmartStringToInt(tsk.OutlineLevel, 1)

                    '**********************************************************************************************************
                    '                   Process the Coded symbol - if there is one - on the summary task or not!
                    '

                    If tag < 1 Then GoTo nextime ' must not be a coded summary so just skip it


                End If

            Catch ex As System.Exception
                value = "E1"
                Logerrormessage(value, "PutOutTasksCodedOutlined")
            End Try

            ' Get value ot Symbolology formatted strings

            label = FinishSymbolTextLine1
            value = GetTaskValue(tsk, label, ObjProject, ObjMilestones)

            label = FinishSymbolNoteField
            FinishSymbolNoteString = GetTaskValue(tsk, label, ObjProject, ObjMilestones)

            If tag < 1 Or tag > 12 Then tag = 1 ' default to the reference symbol

            ' Summary tasks already took their row above, so only non-summary tasks advance the
            ' row here.
            If tsk.Summary = False Then currentrow = currentrow + 1

            ' *********************************************************************************************
            '       Handle coded milestones symbols first if any
            '           Need to get timescales from the specific toolbox field
            '***************************************************************************************************
            '       First we need to do all the standard getup lines, then we need to handle 
            '           all the text (and other symbols) in the text boxes.
            'be sure to handle a null in any codes or other variables

            value = GetTaskValue(tsk, codedsymbolsandbarsSymbology, ObjProject, ObjMilestones)
            symbolarray = Split(value, ",")
            count = UBound(symbolarray)

            If count >= 0 Then
                ' Non-numeric entries copy the first entry, or become "0" if it is not numeric
                ' either, so "3,x,5" becomes "3,3,5". An empty field splits into one blank entry
                ' and ends up as "0".
                For X = 0 To count
                    If Not IsNumeric(symbolarray(X)) Then
                        If IsNumeric(symbolarray(0)) Then
                            symbolarray(X) = symbolarray(0)
                        Else
                            symbolarray(X) = "0"
                        End If
                    End If
                Next X
            End If


            value = GetTaskValue(tsk, codedsymbolsandbarsToolbox, ObjProject, ObjMilestones)
            timescalearray = Split(value, ",")
            sheetpagenumber = UBound(timescalearray)

            If sheetpagenumber >= 0 Then
                For X = 0 To sheetpagenumber
                    If Not IsNumeric(timescalearray(X)) Then
                        If IsNumeric(timescalearray(0)) Then
                            timescalearray(X) = timescalearray(0)
                        Else
                            timescalearray(X) = "0"
                        End If
                    End If
                Next X
            End If

            If count >= 0 Then

                tag = symbolarray(0) ' multiple symbols -
                Timescale = timescalearray(0)

                If UBound(symbolarray) >= 0 Then
                    For X = 0 To count

                        '************************
                        '       Cycle through each symbol
                        '************************
                        tag = symbolarray(X)
                        ' A zero anywhere in the list ends the symbols for this task here. Later
                        ' symbols are skipped.
                        If tag = 0 Then Exit For

                        ' When the timescale list is shorter than the symbol list, the extra
                        ' symbols keep the last timescale assigned. For example, symbols "2,7,9"
                        ' with timescale "4" all use 4.
                        If sheetpagenumber >= X Then
                            Timescale = timescalearray(X)
                            ' A timescale of zero or above 32 falls back to the first timescale
                            ' entry. If that entry is also zero, Optimizedsymbology(X) is used
                            ' instead.
                            If Timescale = 0 Or Timescale > 32 Then
                                If CInt(timescalearray(0)) = 0 Then
                                    Timescale = Optimizedsymbology(X) ' so we can use a different timename for each timescale...
                                Else
                                    Timescale = timescalearray(0)
                                End If
                            End If
                        End If
                        '*****************************
                        '           Put out each separate symbol 
                        '***************************
                        txt4 = FixedUpText(projectrefreshvariable)

                        PutOutSingleRowUsingNumberedSymbologyforCodedSymbolsAndBars(Timescale, txt4, tag, currentrow, tsk, ObjProject, ObjMilestones)

                    Next X

                End If

            End If

            '*** New code (2024) so we can code values on summary lines ..
            PutOutColumnValues(tsk, currentrow, ObjProject, ObjMilestones, False)
            Putouttaskcelltags(currentrow, tsk, ObjProject, ObjMilestones)

            currenttask = currentrow
            SetFixOutlineLevel(currentrow, tsk.OutlineLevel, ObjProject, ObjMilestones)
            lastoutlinelevel = SmartStringToInt(tsk.OutlineLevel, 1)

            ' sort symbols

            Try
                ' Sorting runs only after every symbol for this row has been placed.
                ObjMilestones.sortsymbols(currentrow)
                ObjMilestones.refreshtask(currentrow)

            Catch ex As System.Exception
                value = "E2"
                Logerrormessage(value, "PutOutTasksCodedOutlined")
            End Try

nextime:
        Next tsk

        If Errornumber > 0 Then DoStandardMessageBox(msgtext)

        ' Start and end dates are set here only when no custom coded template is in use.
        If IusingCustomCodedTemplate = 0 Then SetTheStartAndEndDatesAfterMakingSchedule(ObjProject, ObjMilestones)

        With ObjMilestones
            .setmiscproperty("hidebaseline", 0)
            .refresh()
            .KeepScheduleOpen()
        End With

    End Sub

    ''' <summary>
    ''' Returns the first slot, 1 to 200, of codedcode that matches the task's code, or 0 when the
    ''' code is blank or matches nothing. The comparison ignores case and all spaces.
    ''' </summary>
    Private Function GetCodeIndexforTask(ByVal tsk As MSProject.Task, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As Integer

        Dim msg As String
        Dim searchstring As String
        Dim index As Integer

        FNname = "getcodeindexfortask"
        msg = "task uniqueid: " & tsk.UniqueID

        CodeFieldforDynamicRollup = Getregistrysetting("CodeFieldforDynamicRollup", "text1")

        index = 0

        CodeFieldforDynamicRollup = FixedUpText(CodeFieldforDynamicRollup)
        Try
            Try

                Dim ObjFieldID As Long = ObjProject.Application.FieldNameToFieldConstant(LCase(Replace(CodeFieldforDynamicRollup, " ", "")), PjFieldType.pjTask)

            Catch ex As System.Exception

            End Try

            Dim codedtext As String = CodeValueForTask(tsk, ObjProject, ObjMilestones)
            ' Holds the raw code, which can be Nothing, because it is set before the blank default
            ' is applied.
            Fullcodetext = codedtext
            If codedtext Is Nothing Then codedtext = ""

            '************************************
            '   OK got the code for the task here..
            'test it by each code to figure out the right index for this task


            Dim searchcode As String = LCase(Trim(codedtext))
            searchcode = Replace(searchcode, " ", "")
            Dim searchcodereduced As String

            If Len(searchcode) < 1 Then GoTo nextimee
            searchcodereduced = searchcode
            ' With CompareCodeLength of 3 or more, a slot also matches the code cut to that
            ' length, so a length of 4 lets "ab12x" match "ab12". Below 3, only exact matches
            ' count.
            If CompareCodeLength >= 3 Then
                If CompareCodeLength < Len(searchcodereduced) Then
                    searchcodereduced = Left(searchcodereduced, CompareCodeLength)
                End If
            End If

            For X = 1 To 200

                searchstring = codedcode(X) & ""

                searchstring = LCase(Trim(searchstring))
                searchstring = Replace(searchstring, " ", "")
                If Len(searchstring) < 1 Then GoTo laterx

                If searchcode = searchstring Then
                    index = X
                    Exit For
                End If
                If searchcodereduced = searchstring Then
                    index = X
                    Exit For
                End If


laterx:
            Next X

        Catch ex As System.Exception
            searchstring = "E1"
            Logerrormessage(searchstring, "GetCodeIndexforTask " & msg)
        End Try

nextimee:


        Return index

    End Function

    ''' <summary>
    ''' Only levels 0 to 3 are applied, and others are ignored. Every symbol on the row whose tag
    ''' matches gets the level, not just the first.
    ''' </summary>
    Public Sub SetVerticalLevelForSymbol(ByVal milesrow As Integer, ByVal tag As String, ByVal verticallevel As Integer,
                                         ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)


        Dim stag As String

        FNname = "SetVerticalLevelForSymbol"

        Try
            ' code here to set vertical level for this symbol

            If verticallevel < 0 Or verticallevel > 3 Then GoTo xit

            Dim scount As Integer = SmartStringToInt(CStr(ObjMilestones.getnumberofsymbolsinline(milesrow)), 1)

            For x = 1 To scount

                stag = ObjMilestones.getsymbolproperty(milesrow, x, "SymbolTag")

                If FixedUpText(stag) = FixedUpText(tag) Then
                    ObjMilestones.setsymbolproperty(milesrow, x, "VerticalLevel", verticallevel)
                End If


            Next


xit:
        Catch ex As System.Exception
            stag = "E1"
            Logerrormessage(stag, "SetVerticalLevelForSymbol")
        End Try
    End Sub
#End Region

#Region "Finish Date Canonical Orders"
    ''' <summary>
    ''' Cycles through FinishDateCycle. With three levels, n = 4 returns the first level again, and
    ''' n below 1 counts as 1.
    ''' </summary>
    Private Function FinishDateLevel2(n As Integer) As Integer
        Dim L As Integer
        ' The list is copied once and reused. Later changes to FinishDateCycle are not seen while
        ' the copy is non-empty.
        If mFinishDateLevels Is Nothing OrElse mFinishDateLevels.Count < 1 Then
            mFinishDateLevels = New List(Of Integer)(FinishDateCycle)
        End If
        If n < 1 Then n = 1

        L = ((n - 1) Mod mFinishDateLevels.Count)
        Return mFinishDateLevels(L)
    End Function

    ' Returns logical column numbers (1..Count) that hold a date, ordered by their finish date ascending.
    ' Ties get broken by the original column number (stable secondary sort).
    Private Function FinishDateOrder(nrow As Integer, count As Integer) As List(Of Integer)
        Dim list As New List(Of KeyValuePair(Of Date, Integer))
        For i = 1 To count
            ' Columns without a parseable finish date are left out, so the result can be shorter
            ' than count.
            If SmarterIsDate(Finishdates(nrow, i) & "") Then
                ' Keys use CDate, so two columns with the same date in different text formats
                ' still count as a tie.
                list.Add(New KeyValuePair(Of Date, Integer)(CDate(Finishdates(nrow, i)), i))
            End If
        Next
        list.Sort(AddressOf CompareDatedIndex)
        Dim result As New List(Of Integer)
        For Each kv In list
            result.Add(kv.Value)
        Next
        Return result
    End Function

    Private Function CompareDatedIndex(a As KeyValuePair(Of Date, Integer), b As KeyValuePair(Of Date, Integer)) As Integer
        If a.Key <> b.Key Then Return a.Key.CompareTo(b.Key)
        Return a.Value.CompareTo(b.Value)
    End Function
#End Region

#Region "Lane Minimization (interval coloring)"
    ' ComputeCodedGanttLanes
    ' ----------------------
    ' For one report row, analyze nCount coded-cell columns and assign each column
    ' to a "lane" (an integer row index 0..N-1). When the user turns row-packing on,
    ' codes whose date ranges do not overlap (more precisely, start more than gapDays
    ' after the end of the last code already in the lane) share a lane; codes that overlap
    ' go into separate lanes.
    '
    ' The algorithm is the classic minimum-number-of-rooms for interval graphs:
    '   sort the items by start (ties broken by column number) and sweep left to right,
    '   reusing the first lane whose last occupied end is more than gapDays before
    '   this code's start; otherwise open a new lane.
    '
    ' Outputs:
    '   laneOf(col) = lane index assigned to column col in this row.
    '
    ' Inputs:
    '   nrow         = report row (global 2-D cell arrays Startdates, Finishdates)
    '   nCount       = number of coded-cell columns / logical finish positions used for setup
    '   minimize     = if False, returns each column getting its own lane (nCount lanes).
    '   gapDays      = gap between successive cycles, in days (0 = back-to-back, no extra padding)
    '   laneOf()     = caller-allocated array, 1-based, dimensioned (nCount) - set by this function
    '
    ' Returns:
    '   the number of lanes (0 if nCount < 1).
    Private Function ComputeCodedGanttLanes(ByVal nrow As Integer, ByVal nCount As Integer,
                                            ByVal minimize As Boolean, ByVal gapDays As Double,
                                            ByVal laneOf() As Integer) As Integer
        If nCount < 1 Then Return 0
        If Not minimize Then
            For i = 1 To nCount
                ' Lanes are zero-based while columns are one-based. laneOf must have room for
                ' index nCount.
                laneOf(i) = i - 1 ' strict monotonic: legacy behavior - one Gantt line per column
            Next
            Return nCount
        End If

        ' Start / finish date per column (fall back to whichever side is known)
        Dim nst(nCount) As Date
        Dim nfin(nCount) As Date
        For i = 1 To nCount
            Dim S As Date, F As Date
            ' A column with only a finish date becomes a zero-length bar at that finish. With
            ' neither date, both ends stay at the default Date value, so it sorts first.
            If IsDate(Startdates(nrow, i)) Then S = CDate(Startdates(nrow, i)) Else If IsDate(Finishdates(nrow, i)) Then S = CDate(Finishdates(nrow, i))
            If IsDate(Finishdates(nrow, i)) Then F = CDate(Finishdates(nrow, i)) Else F = S
            ' Reversed ranges collapse to their start, so a bar never ends before it begins.
            If F < S Then F = S
            nst(i) = S
            nfin(i) = F
        Next
        ' Sort the column indices by start (ties by column number) so we can sweep 
        Dim ord(nCount) As Integer
        For i = 1 To nCount
            ord(i) = i
        Next
        ' Only start dates are compared. Each pass moves the first smallest start found in the
        ' remaining positions forward.
        For i = 1 To nCount - 1
            Dim best As Integer = i
            For j = i + 1 To nCount
                If nst(ord(j)) < nst(ord(best)) Then best = j
            Next
            If best <> i Then
                Dim t As Integer = ord(i)
                ord(i) = ord(best)
                ord(best) = t
            End If
        Next
        ' Interval-coloring sweep: reuse the first lane whose "wall" (last end placed) is already 
        ' more than gapDays before this start; otherwise open a new lane.
        Dim laneWall As New List(Of Date) ' end date of what was last placed in each lane

        ' Step through each column by start date order (so we find the earliest date first)
        For i = 1 To nCount
            Dim col As Integer = ord(i)
            Dim pickedlane As Integer = -1
            ' Now look at the lanes in order to see if one qualifies
            For w = 0 To laneWall.Count - 1
                ' The test is strictly greater, so a start exactly gapDays after a lane's wall
                ' opens a new lane. With gapDays 0, bars on days 1–5, 3–8 and 10–12 land in lanes
                ' 0, 1 and 0, and the function returns 2.
                If nst(col) > laneWall(w).AddDays(gapDays) Then
                    pickedlane = w
                    laneWall(w) = nfin(col)
                    Exit For
                End If
            Next
            ' Ok if we couldn't find any other lanes put this one in the end of the list
            If pickedlane < 0 Then
                laneWall.Add(nfin(col))
                pickedlane = laneWall.Count - 1

            End If
            ' Now assign it to the lane we found or created above
            laneOf(col) = pickedlane

        Next
        ' Reusing the first qualifying lane keeps the lane count at the largest number of bars
        ' that overlap at any one time.
        Return laneWall.Count
    End Function

#End Region

#Region "Helpers for the Codes"


    ''' <summary>
    ''' The first matching slot wins, so duplicate codes in codedcode always map to the lower index.
    ''' </summary>
    Private Function CodedSymbolsLaneKey(ByVal value As String) As String
        ' Maps a code value to CodedSymbolsLanePrefix plus its one-based code index,
        ' blank for empty or NA values, or the value itself when it is not a used code.
        Dim raw As String = If(value, "")
        ' This comparison treats empty text, and anything that sorts at or below three spaces, as
        ' blank.
        If raw <= "   " OrElse raw = "NA" OrElse raw = "na" Then Return ""
        Dim code As String = LCase(Trim(raw))
        code = Replace(code, " ", "")
        If Len(code) < 1 Then Return ""
        ' Lengths outside 3 to 20 fall back to 20. GetCodeIndexforTask does no cutting below 3 and
        ' has no upper limit.
        Dim cmp As Integer = If(CompareCodeLength < 3 OrElse CompareCodeLength > 20, 20, CompareCodeLength)
        Dim codeKey As String = If(cmp < Len(code), Left(code, cmp), code)
        For i = 1 To 200
            Dim cd As String = LCase(Trim(codedcode(i) & "")) ' global 200 typical max code value slots
            cd = Replace(cd, " ", "")
            If Len(cd) < 1 Then Continue For
            If code = cd OrElse codeKey = cd Then Return CodedSymbolsLanePrefix & CStr(i)
        Next
        ' Unmatched values come back untrimmed and in their original case, so each one forms its
        ' own key.
        Return raw
    End Function
#End Region

#End Region

End Module

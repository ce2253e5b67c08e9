' Draws coded symbols and bars on a milestones chart object, which is driven late-bound through
' Object, by matching spreadsheet tasks against a table of coded sets. Module-level arrays hold
' the coded-set settings and the per-section layout, and both are indexed by the code index.
' PutOutTasksCodedSymbolsAndBars2 loads its output parameters through CurrentCodesGetSet, tries to
' delete every existing symbol, and then walks the sheet rows, using GetCodeIndexforTask to pick
' each task's section. PrepareSymbolTextTags has to run before TagSymbolDate, because
' TagSymbolDate reads the tag names it fills in. PutOutOneRowStandard sends one chart row to a
' drawing routine chosen by a symbology key.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Module XLSCodedFunctions
    ''' <summary>
    ''' New String(50) creates 51 slots, indexed 0 to 50.
    ''' </summary>
    Public ListOfCodedSets() As String = New String(50) {}
    Public numberofcodedcodes As Integer
    Public codedsavedsets As String
    ''' <summary>
    ''' Each (100) array has 101 slots, indexed 0 to 100. GetCodeIndexforTask searches only
    ''' codedcode 1 to 30, so a result of 0 means no match.
    ''' </summary>
    Public codedcolor(100) As Integer
    Public codedtitle(100) As String
    Public codedcode(100) As String
    Public codedsymbology(100) As Integer
    Public codedmilestonesrow(100) As Integer
    Public codedtoolboxrow(100) As Integer

    Public projectrefreshvariable As String
    ''' <summary>
    ''' Each array sized by Maxsections has 501 slots, indexed 0 to 500, and is read by the code
    ''' index that GetCodeIndexforTask returns.
    ''' </summary>
    Private ReadOnly Maxsections As Integer = 500
    Private ReadOnly Sectiontitles(Maxsections) As String
    Private ReadOnly SectionMilestonesRow(Maxsections) As Integer
    Private ReadOnly SectionMilestonestoolboxRow(Maxsections) As Integer
    Private ReadOnly Sectionsymbology(Maxsections) As String
    Public codedsymbolsandbarsRowNumber As String
    Public codedsymbolsandbarsSymbology As String
    Public codedsymbolsandbarsToolbox As String
    Public codedsymbolsandbarsStatusField As String
    Public codedsymbolsDropDown2 As String
    Public codedsymbolsDropDown3 As String
    Public codedsymbolsDropDown4 As String
    Public codedsymbolsDropDown7 As String
    Public CodeFieldforDynamicRollup As String
    ''' <summary>
    ''' PutOutTasksCodedSymbolsAndBars2 resets this to 5 whenever it falls outside 3 to 20.
    ''' </summary>
    Public CompareCodeLength As Integer
    Public Ncount As Integer

    ''' <summary>
    ''' Clears the chart, then goes through the spreadsheet tasks, looks up each task's coded
    ''' section and sorts and refreshes that section's milestone line. Pressing escape stops the run
    ''' early and sets mBuildCancelled.
    ''' </summary>
    Sub PutOutTasksCodedSymbolsAndBars2(ObjMilestones As Object)
        '*************** New Routine Added 1/23/2016

        Dim mystring(12) As String
        mystring(1) = ""
        ' Get numbers of symbols in lines so that we do not delete empty lines
        Dim nnn, mNumSymbols, kkk, mmm As Integer
        Dim MaxNumberOfLines As Integer = 0
        Dim mRefSymbol As DateTime
        Dim Started As Boolean
        Dim mRowIndex As Integer
        fnname = "PutOutTasksCodedSymbolsAndBars2"

        'This routine sets up the official parameters for output.
        CurrentCodesGetSet(1) ' 1 means get.  This sets up the following parameters:
        'codedsymbolsandbarsRowNumber = CBRowNumber
        'codedsymbolsandbarsToolbox = CBToolboxRow
        'codedsymbolsandbarsSymbology = CBSymbology
        'codedsymbolsandbarsStatusField = CBStatusField
        'codedsymbolsDropDown2 = Combobox2
        'codedsymbolsDropDown3 = Combobox3
        'codedsymbolsDropDown4 = Combobox4 
        'codedsymbolsDropDown7 = Combobox7
        'CompareCodeLength = NumericUpDown1.Value

        ' Delete All Prior Symbols before redrawing.
        Dim mNumberOfLines, mNumberOfSymbols, lll As Integer
        Logthis("1", "PutOutTasksCodedSymbolsAndBars2")
        mNumberOfLines = SmartStringToInt(ObjMilestones.getnumberoflines, 10)
        Dim mDeleteSymbol, mNumberOfLine As Integer
        Dim TargetPage As String
        Try
            ' Chart lines and symbols are numbered from 1. Deleting from the last symbol down
            ' keeps the earlier deletions from shifting the numbers of symbols still to be
            ' visited.
            For mNumberOfLine = 1 To mNumberOfLines
                mNumberOfSymbols = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(mNumberOfLine), 0)
                If mNumberOfSymbols < 1 Then Continue For
                For mDeleteSymbol = mNumberOfSymbols To 1 Step -1
                    ' Each deletion has its own Try, so one symbol that cannot be deleted does not
                    ' stop the rest of its line from being cleared.
                    Try
                        ObjMilestones.deletesymbol(mNumberOfLine, mDeleteSymbol)
                    Catch ex As Exception
                    End Try
                Next mDeleteSymbol

            Next mNumberOfLine
            ' The chart is refreshed once after all deletions instead of once for each symbol.
            ObjMilestones.refresh()
        Catch ex As Exception
            Logerrormessage("E1", "PutOutTasksCodedSymbolsAndBars2")
        End Try
        'end of symbol delete
        MaxNumberOfLines = SmartStringToInt(ObjMilestones.getnumberoflines, 10)

        ' For example, a stored length of 0 or 25 is replaced by 5.
        If CompareCodeLength < 3 Or CompareCodeLength > 20 Then CompareCodeLength = 5 'safety feature in case something goes wrong.
        ObjMilestones.setcurrentpage(1)

        Dim mCodeToolboxRow As Integer
        Dim RefLine As Integer = 0
        'Set reference worksheet
        CurrentWS = WorkingSheet()
        CurrentRange = RetrieveRange()
        ' mCodeToolboxRow starts at GroupCodeV. Inside the task loop it is replaced by the code
        ' index found for each task.
        mCodeToolboxRow = GroupCodeV

        ' objMilestonesTemp is a separate object from the ObjMilestones parameter. It is switched
        ' to 20 columns, maximized and emptied of all task lines.
        With objMilestonesTemp
            .use20columns()
            .maximizewindow()
            .Deletealltasklines()
            .refresh()
        End With

        If RefLine >= 1 Then
            ' Column 15 of the reference line is marked with "x" before the task loop runs.
            ObjMilestones.putcell(RefLine, 15, "x")

            Dim mStartTextTag1 As String = FixedUpText(projectrefreshvariable)
            Dim mStatusText As String

            Dim mRowCheck As Integer = 0

            mStatusText = " Possible coding errors found on these tasks: "
            Dim kk, iii As Integer
            ' Task kk is read from sheet row kk + 1, so Lastrow tasks cover sheet rows 2 through
            ' Lastrow + 1.
            For kk = 1 To Lastrow
                Getfields(kk + 1, CurrentWS)
                TaskNameV = CurrentWS.Cells(kk + 1, iTaskName).value
                'End of Converted routine from LoadCodedSymbols 
                iii = codedmilestonesrow(mCodeToolboxRow)
                '--- Note: The ReferenceRow refers to the milestone row in the milestones page for a milestone symbol.(Set this up as a row or cell osf text.)
                Try
                    ' Leaving here also skips the hidebaseline reset and the final refresh at the
                    ' end of the routine.
                    If Checkforescapekey(ObjMilestones) Then
                        mBuildCancelled = True
                        Exit Sub
                    End If
                    ' A result of 0 means the task's code cell matched none of codedcode 1 to 30,
                    ' and the task is skipped.
                    mCodeToolboxRow = GetCodeIndexforTask(kk + 1, ObjMilestones)
                    If mCodeToolboxRow = 0 Then
                        Continue For
                    Else
                        ' A section milestone row below 1 means the section has no chart line
                        ' assigned.
                        iii = SectionMilestonesRow(mCodeToolboxRow)
                        If iii < 1 Then Continue For
                        Dim mSectionTitle As String = Sectiontitles(mCodeToolboxRow)
                        ' Sectionsymbology holds strings. A value that cannot convert to Integer
                        ' raises an exception, which the handler below logs as E3.
                        mNumSymbols = Sectionsymbology(mCodeToolboxRow)
                        mRowIndex = SectionMilestonestoolboxRow(mCodeToolboxRow)
                    End If
                Catch ex As Exception
                    ' After a logged error the loop continues with whatever iii already holds, and
                    ' the check below decides whether to skip the task.
                    Logerrormessage("E3", "PutOutTasksCodedSymbolsAndBars2 " & mStatusText)
                End Try

                If iii < 1 Then Continue For ' go to next if no milestone row is designated.

                nnn = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(iii), 0)
                ' Lines that already hold more than 498 symbols are skipped.
                If nnn > 498 Then Continue For

                Dim taskNameString As String = GetTaskValue(kk, mStartTextTag1, "text", ObjMilestones)
                Dim UniqueIDString As String = GetSymbolTagString(taskNameString, "start", "", "", "", "")
                Dim BaselineStartString As String = GetSymbolTagString(taskNameString, "baselinestart", "none", "none", "none", "none")
                Dim BaselineFinishString As String = GetSymbolTagString(taskNameString, "baselinefinish", "none", "none", "none", "none")
                Dim StatusFieldString As String = GetSymbolTagString(taskNameString, codedsymbolsandbarsStatusField, "none", "none", "none", "none")
                ''---Section that can be inserted in the project to insert coded symbols on the project chart.
                Dim mRowColumnIndex As Int32 = mRowIndex * 2 - 1
                Dim mRowColumnIndexEnd As Int32 = mRowIndex * 2
                ' A symbol count outside 1 to 12 falls back to 1.
                If mNumSymbols < 1 Or mNumSymbols > 12 Then mNumSymbols = 1
                mmm += 1

                ' The line's symbols are sorted first and the task line is redrawn afterwards.
                ObjMilestones.sortsymbols(iii)
                ObjMilestones.refreshtask(iii)

            Next kk
        End If
        ' Setting the parameter to Nothing clears only this routine's copy of the reference,
        ' because parameters are ByVal by default.
        ObjMilestones.setmiscproperty("hidebaseline", 0)
        ObjMilestones.refresh()
        ObjMilestones = Nothing

    End Sub

    ''' <summary>
    ''' Compares the text in the GroupCodeV column of the given sheet row with codedcode(1) to
    ''' codedcode(30), ignoring case. It returns the first matching index, or 0 when nothing matches
    ''' or an error occurs. For example, a cell holding "ABC" with codedcode(4) = "abc" returns 4.
    ''' </summary>
    Private Function GetCodeIndexforTask(SpreadsheetRow As Int32, ObjMilestones As Object) As Int32
        fnname = "getcodeindexfortask"
        'Purpose: Here we will compare each task with the selected subcode value 
        'to determine if a section or subsection code group should be treated as a unit.
        ' the lookup parameters are stored in the lookupchart object (codedcode) which has numbered sections

        ' the lookup result is the index number of the sets list that matches.
        CurrentWS = WorkingSheet()
        CurrentRange = RetrieveRange()
        Dim mSummaryLevel As Integer = GroupCodeV
        Dim tasknamevalue As String = CurrentWS.Cells(SpreadsheetRow, GroupCodeV).value

        Dim i As Integer, j As Integer

        Dim tempIndexStorage As Integer = 0
        Dim tempindex As Integer
        Try

            For i = 1 To 30
                ' Exit For keeps the lowest index when two codes are the same.
                If LCase(tasknamevalue) = LCase(codedcode(i)) Then
                    tempIndexStorage = i
                    Exit For
                End If
            Next i


        Catch ex As Exception
            Logerrormessage("E1", "GetCodeIndexforTask ")
        End Try
        Return tempIndexStorage

    End Function

    ''' <summary>
    ''' Writes a six-part, comma-joined SymbolTag made of the unique ID, the normalized field name,
    ''' three text tag names and a note tag name. Only "start" and "finish" take the prepared tag
    ''' names; any other field gets "none" in all four tag positions. For example, ID 17 with
    ''' "finish" gives 17,finish, followed by the three finish text tags and the finish note tag.
    ''' </summary>
    Friend Sub TagSymbolDate(objMilestones As Object, row As Int32, symbolNumber As Int32, fieldName As String)
        'get symbol tags
        'There are four positions: unique ID, Start/Finish indicatior, RelativeDate, and Note.
        'This function will be performed by the flag setting engine, so we may need to remove these tags in subsequent
        'operations.


        If Len(Trim(UniqueIDV & "")) < 1 Then Exit Sub ' no use assigning tags if the unique ID is not found.
        Try
            Dim mField As String = FixedUpText(fieldName)
            Dim mRelativeDate As String = "none"
            Dim mNote As String = "none"
            Dim mFinishText2 As String = "none"
            Dim mFinishText3 As String = "none"
            If mField = "start" Then
                mRelativeDate = mStartTextTag1
                mFinishText2 = mStartTextTag2
                mFinishText3 = mStartTextTag3
                mNote = mStartNoteTag
            ElseIf mField = "finish" Then
                mRelativeDate = mFinishTextTag1
                mFinishText2 = mFinishTextTag2
                mFinishText3 = mFinishTextTag3
                mNote = mFinishNoteTag
            End If

            ' A comma inside any part changes how many comma-separated parts the tag appears to
            ' have.
            objMilestones.setsymbolproperty(row, symbolNumber, "SymbolTag", UniqueIDV & "," & mField & "," & mRelativeDate & "," & mFinishText2 & "," & mFinishText3 & "," & mNote)

        Catch ex As Exception
            'ignore error
        End Try
    End Sub
    '========================================================= '
    '== Group of New subs to generate a unique tag for each symbol  -  2/14/2021
    Public mStartTextTag1 As String = "none"
    ''' <summary>
    ''' These stay "none" until PrepareSymbolTextTags resolves them from the mapped columns.
    ''' </summary>
    Public mStartTextTag2 As String = "none"
    Public mStartTextTag3 As String = "none"
    Public mFinishTextTag1 As String = "none"
    Public mFinishTextTag2 As String = "none"
    Public mFinishTextTag3 As String = "none"
    Public mStartNoteTag As String = "none"
    Public mFinishNoteTag As String = "none"
    ''' <summary>
    ''' Assigning Nothing to a Date gives Date.MinValue.
    ''' </summary>
    Public mRangeFirstSymbol As Date = Nothing
    Public mRangeLastSymbol As Date = Nothing
    ''' <summary>
    ''' Turns the eight mapped column indexes into normalized field names that TagSymbolDate uses.
    ''' </summary>
    Public Sub PrepareSymbolTextTags()
        mStartTextTag1 = TextFieldTagName(iStartText1)
        mStartTextTag2 = TextFieldTagName(iStartText2)
        mStartTextTag3 = TextFieldTagName(iStartText3)
        mFinishTextTag1 = TextFieldTagName(iFinishText1)
        mFinishTextTag2 = TextFieldTagName(iFinishText2)
        mFinishTextTag3 = TextFieldTagName(iFinishText3)
        mStartNoteTag = TextFieldTagName(iStartNote)
        mFinishNoteTag = TextFieldTagName(iFinishNote)
    End Sub

    ''' <summary>
    ''' A column below 1 means the field is not mapped, and the result is "none".
    ''' </summary>
    Private Function TextFieldTagName(col As Integer) As String
        If col >= 1 Then
            Dim mFieldName As String = GetFieldName(col)
            TextFieldTagName = FixedUpText(mFieldName)
        Else
            TextFieldTagName = "none"
        End If
    End Function
    '
    Public Function PutOutOneRowStandard(objMilestones As Object, symbologyKey As String, taskToolboxRow As Int32) As Boolean

        ' CurrentCodedRownumber has to be set before this call. It is used directly as the chart
        ' line number.
        Dim mSpreadsheetRow As Int32 = CurrentCodedRownumber

        ' Toolbox rows below 1 are forced to 1. Toolbox_Row is shared state that the drawing
        ' routines can read.
        If taskToolboxRow < 1 Then taskToolboxRow = 1
        Toolbox_Row = taskToolboxRow

        Try
            ' The current symbol count is passed on, so new symbols are numbered after the ones
            ' already on the line.
            Dim mNumSymbols As Integer = SmartStringToInt(objMilestones.getnumberofsymbolsinline(mSpreadsheetRow), 0)
            Select Case symbologyKey
                Case "ganttbars-current"
                    If TaskIsMilestone(objMilestones) Then
                        DrawMilestoneSymbol(objMilestones, mSpreadsheetRow, mNumSymbols, False)
                    Else
                        DrawCurrentBar(objMilestones, mSpreadsheetRow, mNumSymbols, taskToolboxRow)
                    End If
                Case "ganttbars-cyclingrows"
                    ' Rows cycle through toolbox rows 6 to 32. For example, row 1 gives 6, row 27
                    ' gives 32 and row 28 gives 6 again.
                    Dim mRowIndex As Int32 = 6 + ((mSpreadsheetRow - 1) Mod 27)
                    Toolbox_Row = mRowIndex
                    DrawCurrentBar(objMilestones, mSpreadsheetRow, mNumSymbols, mRowIndex)
                Case "ganttbars-currentandbaseline"
                    If TaskIsMilestone(objMilestones) Then
                        DrawMilestoneSymbol(objMilestones, mSpreadsheetRow, mNumSymbols, True)
                    Else
                        ' The returned bar length moves the baseline symbols' numbering past the
                        ' symbols the current bar just added.
                        Dim mBarLength As Int32 = DrawCurrentBar(objMilestones, mSpreadsheetRow, mNumSymbols, taskToolboxRow)
                        ' Toolbox row 1 gets the summary form of the baseline bar unless the
                        ' template suppresses it. Exit Select then skips the summary baseline.
                        If taskToolboxRow = 1 Then
                            If SummaryBaselineSuppressed(ptemplatename) Then Exit Select
                            DrawBaselineSummaryBar(objMilestones, mSpreadsheetRow, mNumSymbols + mBarLength)
                        Else
                            DrawBaselineBar(objMilestones, mSpreadsheetRow, mNumSymbols + mBarLength)
                        End If
                    End If

                Case "milestones-keydates"
                    DrawKeyDates(objMilestones, mSpreadsheetRow, mNumSymbols)

                Case "milestones-finishstatuscoded"
                    DrawStatusCodedFinish(objMilestones, mSpreadsheetRow, mNumSymbols)
                    'this optional version uses the same function but has minor modifications based on the template.

                Case "milestones-finishvsbaseline"
                    'This symbology will draw milestones based on the changes from the baseline dates.
                    DrawFinishVsBaseline(objMilestones, mSpreadsheetRow, mNumSymbols)


                Case "milestones-finishandbaseline"
                    DrawFinishAndBaselineMilestones(objMilestones, mSpreadsheetRow, mNumSymbols, taskToolboxRow)

                Case "milestones-finishdatesleafonly"
                    ' Any row other than toolbox row 1 gets a finish milestone at fixed arguments
                    ' 2 and 3. Row 1 gets a span bar instead.
                    If taskToolboxRow <> 1 Then
                        DrawFinishMilestoneAt(objMilestones, mSpreadsheetRow, mNumSymbols, 2, 3)
                        Exit Select
                    End If
                    DrawFinishSpanBar(objMilestones, mSpreadsheetRow, mNumSymbols)

                Case "milestones-finishdates"
                    If taskToolboxRow = 1 Then
                        DrawCurrentBar(objMilestones, mSpreadsheetRow, mNumSymbols, 1)
                    Else
                        DrawFinishMilestoneAt(objMilestones, mSpreadsheetRow, mNumSymbols, taskToolboxRow, 3)
                    End If

                Case "milestones-finishdatesrolledup"
                    ' The finish milestone is always drawn. On toolbox row 1 a current bar is
                    ' added after it, numbered from the symbols just placed.
                    Dim mLengthOfLine As Int32 = DrawFinishMilestone(objMilestones, mSpreadsheetRow, mNumSymbols, taskToolboxRow)
                    If taskToolboxRow = 1 Then
                        DrawCurrentBar(objMilestones, mSpreadsheetRow, mNumSymbols + mLengthOfLine, 1)
                    End If

                ' Only an unknown key returns False. An exception in a known key is logged, and
                ' the function still returns True.
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Logerrormessage("E1", "PutOutOneRowStandard " & symbologyKey)
        End Try
        Return True

    End Function


    ''' <summary>
    ''' A task counts as a milestone when its finish is a valid date and its start either is not a
    ''' date or falls on the same date. For example, a task with a valid start and a missing finish
    ''' returns False.
    ''' </summary>
    Private Function TaskIsMilestone(objMilestones As Object) As Boolean

        If SmarterIsDate(FinishDateV, objMilestones) = False Then Return False
        If SmarterIsDate(StartDateV, objMilestones) = False Then
            Return True
        End If
        Return (CDate(StartDateV) = CDate(FinishDateV))

    End Function

    Private mEscapePollClock As New Stopwatch()
    Private mEscapeLastAnswer As Boolean = False



End Module

Option Explicit On

Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Core
Imports SmartSymbols

Partial Module XLSCodedFunctions

    ''' <summary>
    ''' Returns how many symbols it tagged (2, or 4 with a baseline), tagged from baseSym + 1
    ''' upward, so the caller can advance its symbol numbering past them.
    ''' </summary>
    Private Function DrawFinishAndBaselineMilestones(ByVal objMilestones As Object, ByVal AbsoluteRow As Integer, ByVal baseSym As Integer, ByVal tb As Integer) As Integer
        ' The start symbol uses the odd column for timebar tb and the finish uses the even one
        ' after it. For example, tb = 2 gives start column 3 and S = 4.
        Dim iSymbolCount As Integer = (tb - 1) * 2 + 1
        Dim S As Integer = iSymbolCount + 1

        ' Start and finish are always added, so 2 is the minimum; it becomes 4 only when baseline
        ' symbols follow.
        DrawFinishAndBaselineMilestones = 2

        'If Symbol Set on Start or Finish Date , draw related symbol. Point being
        'To make sure Timebar isn't drawn at midpoint it would have been drawn earlier if called that
        'And only add SymbolDate Tag if that symbol intended to draw Symbol,
        'not a Timebar that Starts/Ends at the symbol Point


        objMilestones.AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, CDate(StartDateV)), iSymbolCount, tb, 0, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, "")
        'Finish and CN Baseline Bar Start Symbol
        TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 1, "Start")
        ' 2/25/09 .iRollUpSymbol is set to 1 to ensure symbol will roll up summary bar.
        If iRollUpSymbol = 1 Then Call objMilestones.setsymbolproperty(AbsoluteRow, baseSym + 1, "RollUpToSummaryBar", "on")
        Call objMilestones.setsymbolproperty(AbsoluteRow, baseSym + 1, "SymbolNotes", StartNote)

        'If Finish Date set add Symbol and correct Tag
        objMilestones.AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, CDate(FinishDateV)), IconSymbolForCurrentTask(S), tb, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, "")
        'Finish and CN Baseline Bar Finish Symbol
        TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 2, "Finish")
        If iRollUpSymbol = 1 Then Call objMilestones.setsymbolproperty(AbsoluteRow, baseSym + 2, "RollUpToSummaryBar", "on")
        Call objMilestones.setsymbolproperty(AbsoluteRow, baseSym + 2, "SymbolNotes", FinishNote)

        'If BaselineStart and BaselineFinish Dates set add Baseline Symbols and correct Tags
        If SmarterIsDate(BaselineStartV, objMilestones) AndAlso SmarterIsDate(BaselineFinishV, objMilestones) Then
            ' Baseline symbols always use columns 5 and 6 on timebar 3, whatever tb is.
            objMilestones.AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, CDate(BaselineStartV)), 5, 3, 0, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, "")
            TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 3, "BaselineStart")
            ' Forcing 100 makes the baseline timebar show as fully complete.
            Call objMilestones.setsymbolproperty(AbsoluteRow, baseSym + 3, "Percent1Override", 100)
            objMilestones.AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, CDate(BaselineFinishV)), 6, 3, 0, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, "")
            'Baseline Bar Finish Symbol
            TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 4, "BaselineFinish")
            'Make Baseline Task Complete.  Timebar will show 100% completed
            Call objMilestones.setsymbolproperty(AbsoluteRow, baseSym + 4, "Percent1Override", 100)
            ' Four tags were used (baseSym + 1 to + 4).
            DrawFinishAndBaselineMilestones = 4
        End If
    End Function
    ''' <summary>
    ''' Returns the number of valid key dates drawn (0 to 5).
    ''' </summary>
    Private Function DrawKeyDates(ByVal objMilestones As Object, ByVal AbsoluteRow As Integer, ByVal baseSym As Integer) As Integer
        ' Draws Key Date Symbols in array of 5 Dates starting from 1 To 5
        Dim arrCustomDates() As String
        ' Upper bound 4 gives five elements, indexes 0 to 4, one per DateNV.
        ReDim arrCustomDates(4)
        Dim S As Integer
        DrawKeyDates = 0
        arrCustomDates(0) = Date1V
        arrCustomDates(1) = Date2V
        arrCustomDates(2) = Date3V
        arrCustomDates(3) = Date4V
        arrCustomDates(4) = Date5V
        For S = 1 To 5    ' Draw Custom Date Symbols
            If SmarterIsDate(arrCustomDates(S - 1), objMilestones) Then
                ' Timebar is (S + 1) \ 2, so dates 1 and 2 use bar 1, dates 3 and 4 use bar 2, and
                ' date 5 uses bar 3.
                objMilestones.AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, CDate(arrCustomDates(S - 1))), S, (S + 1) \ 2, 0, 0, 0, 0, 12, 0, "", "", "", "")
                DrawKeyDates = DrawKeyDates + 1 ' Count to add to baseline
                ' The tag index uses the running count, not S, so tags stay contiguous when a date
                ' is skipped. For example, if only Date1 and Date3 are set, they become baseSym +
                ' 1 and baseSym + 2.
                TagSymbolDate(objMilestones, AbsoluteRow, baseSym + DrawKeyDates, "Date" & S)
                If iRollUpSymbol = 1 Then Call objMilestones.setsymbolproperty(AbsoluteRow, baseSym + DrawKeyDates, "RollUpToSummaryBar", "on")

            End If
        Next
    End Function
    ''' <summary>
    ''' Returns 0 without drawing when the finish is not a date.
    ''' </summary>
    Private Function DrawStatusCodedFinish(ByVal objMilestones As Object, ByVal AbsoluteRow As Integer, ByVal baseSym As Integer) As Integer

        Dim xs As Integer
        If Not SmarterIsDate(FinishDateV, objMilestones) Then
            DrawStatusCodedFinish = 0
            Exit Function
        End If
        Dim dPercent As Double = PercentCompleteFor(iPercentComplete, AbsoluteRow)
        Dim bLate As Boolean = CDate(FinishDateV) < mStdStatusDate
        ' Case order matters: a complete task gets column 1 even when late, ahead of the late
        ' check.
        Select Case True
            Case dPercent >= 100
                xs = 1
            Case bLate AndAlso dPercent < 0
                xs = 1
            Case bLate
                xs = 5
            Case Else
                xs = 3
        End Select
        ' Column xs 1, 3 or 5 maps to timebar (xs + 1) \ 2, which is 1, 2 or 3.
        DrawStatusCodedFinish = DrawFinishMilestoneAt(objMilestones, AbsoluteRow, baseSym, (xs + 1) \ 2, xs)
    End Function
    ''' <summary>
    ''' Returns 0 with no finish date, 1 with no baseline finish, and otherwise 2.
    ''' </summary>
    Private Function DrawFinishVsBaseline(ByVal objMilestones As Object, ByVal AbsoluteRow As Integer, ByVal baseSym As Integer) As Integer
        Dim TL_Reversed As Boolean
        Dim adtStart As Date
        Dim adtEnd As Date
        Dim iFirstColumn As Integer
        Dim iSecondColumn As Integer
        Dim sFirstDateName As String
        Dim sSecondDateName As String
        If Not SmarterIsDate(FinishDateV, objMilestones) Then
            DrawFinishVsBaseline = 0
            Exit Function
        End If
        Dim d As Date = CDate(FinishDateV) 'Ensure variant CDate is a Date
        If Not SmarterIsDate(BaselineFinishV, objMilestones) Then
            'If no Baseline Finish Date just Draw a Star
            objMilestones.AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, d), 3, 3, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, "")
            TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 1, "Finish")
            If iRollUpSymbol = 1 Then Call objMilestones.setsymbolproperty(AbsoluteRow, baseSym + 1, "RollUpToSummaryBar", "on")
            Call objMilestones.setsymbolproperty(AbsoluteRow, baseSym + 1, "SymbolNotes", FinishNote)
            DrawFinishVsBaseline = 1
            Exit Function
        End If
        'Else Baseline Finish defined so need to draw comparison symbols
        Dim dB As Date = CDate(BaselineFinishV)

        'Ensure that first Date drawn is earlier of the two
        TL_Reversed = (dB <= d)
        If TL_Reversed Then
            adtStart = dB
            iFirstColumn = 5
            sFirstDateName = "BaselineFinish"
            adtEnd = d
            iSecondColumn = 3
            sSecondDateName = "Finish"
        Else
            adtStart = d
            iFirstColumn = 3
            sFirstDateName = "Finish"
            adtEnd = dB
            iSecondColumn = 5
            sSecondDateName = "BaselineFinish"
        End If
        Dim sTextLine1A As String = ""
        Dim sTextLine2A As String = ""
        Dim sTextLine3A As String = ""
        Dim sTextLine1B As String = ""
        Dim sTextLine2B As String = ""
        Dim sTextLine3B As String = ""

        ' Assign Text arguments to one of the two lines to be added
        If TL_Reversed Then
            sTextLine1B = FinishTextLine1
            sTextLine2B = FinishTextLine2
            sTextLine3B = FinishTextLine3
        Else
            sTextLine1A = FinishTextLine1
            sTextLine2A = FinishTextLine2
            sTextLine3A = FinishTextLine3
        End If


        ' Draw the earlier Symbol
        objMilestones.AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, adtStart), iFirstColumn, 3, baseSym + 2, 0, 0, 0, 12, 0, sTextLine1A, sTextLine2A, sTextLine3A, "")
        TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 1, sFirstDateName)
        If iRollUpSymbol = 1 Then Call objMilestones.setsymbolproperty(AbsoluteRow, baseSym + 1, "RollUpToSummaryBar", "on")
        ' Draw the later Symbol
        objMilestones.AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, adtEnd), iSecondColumn, 3, 0, 1, 0, 1, 12, 0, sTextLine1B, sTextLine2B, sTextLine3B, "")
        TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 2, sSecondDateName)
        If iRollUpSymbol = 1 Then Call objMilestones.setsymbolproperty(AbsoluteRow, baseSym + 2, "RollUpToSummaryBar", "on")
        ' The notes go to the tag index holding the Finish symbol: + 2 when reversed, + 1
        ' otherwise.
        Call objMilestones.setsymbolproperty(AbsoluteRow, baseSym + If(TL_Reversed, 2, 1), "SymbolNotes", FinishNote)
        DrawFinishVsBaseline = 2
    End Function
    Private Function DrawFinishMilestone(ByVal objMilestones As Object, ByVal AbsoluteRow As Integer, ByVal baseSym As Integer, ByVal tb As Integer) As Integer
        ' Finish column is (tb - 1) * 2 + 2: tb 1 gives 2, tb 2 gives 4, and tb 3 gives 6.
        Return DrawFinishMilestoneAt(objMilestones, AbsoluteRow, baseSym, tb, (tb - 1) * 2 + 2)
    End Function
End Module

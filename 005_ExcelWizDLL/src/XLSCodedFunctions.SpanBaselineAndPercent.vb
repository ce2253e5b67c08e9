' Adds chart symbols to a task row: a finish milestone, a bar spanning the earliest and latest
' finish dates of a summary task's leaf rows, and a baseline start/finish bar, plus per-symbol
' percent overrides from the task's percent value. Each Draw routine takes baseSym, the row's
' symbol count before it adds anything, so its new symbols are numbered baseSym+1 and baseSym+2.
' Each Draw function returns how many symbols it added (0 when it skips).
Option Strict Off
Option Explicit On

Partial Module XLSCodedFunctions

    Private Function DrawFinishMilestoneAt(objMilestones As Object, AbsoluteRow As Integer, baseSym As Integer, tb As Integer, s2 As Integer) As Integer
        With objMilestones
            ' The new symbol is expected to become number baseSym+1, which the tag, roll-up and
            ' notes calls below address.
            Call .AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, CDate(FinishDateV)), IconSymbolForCurrentTask(s2), tb, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, "")
            Call TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 1, "Finish")
            If iRollUpSymbol = 1 Then Call .setsymbolproperty(AbsoluteRow, baseSym + 1, "RollUpToSummaryBar", "on")
            Call .setsymbolproperty(AbsoluteRow, baseSym + 1, "SymbolNotes", FinishNote)
        End With
        Return 1
    End Function

    ''' <summary>
    ''' Returns False and leaves both ByRef dates unassigned when no leaf row under the summary has
    ''' a parseable finish date.
    ''' </summary>
    Private Function FinishSpanUnderSummary(objMilestones As Object, taskrow As Integer, ByRef firstFinish As Date, ByRef lastFinish As Date) As Boolean
        Dim sumLevel As Integer = OutlineLevelAt(taskrow)
        Dim foundOne As Boolean = False
        For r As Integer = taskrow + 1 To Lastrow
            Dim L As Integer = OutlineLevelAt(r)
            ' Stops at the first row at or above the summary's outline level, i.e. the end of its
            ' subtree.
            If (L <= sumLevel) Then Exit For
            ' Skips rows whose next row is deeper, so only leaf tasks count.
            If Not (OutlineLevelAt(r + 1) <= L) Then Continue For
            Dim v As String = GetTaskValue(iFinishDate, r, "date", CurrentWS)
            If Not (SmarterIsDate(v, objMilestones)) Then Continue For
            Dim d As Date = CDate(v)
            If (Not foundOne) Then
                firstFinish = d : lastFinish = d : foundOne = True
            Else
                If d < firstFinish Then firstFinish = d
                If d > lastFinish Then lastFinish = d
            End If
        Next
        Return foundOne
    End Function

    Private Function DrawFinishSpanBar(objMilestones As Object, AbsoluteRow As Integer, baseSym As Integer) As Integer
        Dim spanFirst As Date, spanLast As Date
        ' With no child finish dates there is nothing to span, so nothing is drawn.
        If Not (FinishSpanUnderSummary(objMilestones, AbsoluteRow, spanFirst, spanLast)) Then Return 0
        With objMilestones
            ' The start end passes baseSym+2, the number the second symbol will get.
            Call .addsymbol(AbsoluteRow, FormatTheDateString(objMilestones, spanFirst), 1, 1, baseSym + 2, 0, 0, 0, 12, 0, "", "", "", "")
            Call .addsymbol(AbsoluteRow, FormatTheDateString(objMilestones, spanLast), 2, 1, 0, 1, 0, 1, 12, 0, "", "", "", "")
        End With
        Return 2
    End Function


    Public Sub AddBaselineBarToRow(objMilestones As Object, chartrow As Integer)
        Try
            Dim ix As Integer
            ' The current symbol count becomes baseSym, so the bar's symbols land after existing
            ' ones; any failure is logged and the row is left as is.
            ix = SmartStringToInt(CStr(objMilestones.getnumberofsymbolsinline(chartrow)), 0)
            DrawBaselineBar(objMilestones, chartrow, ix)
        Catch ex As Exception
            Logerrormessage("E1", "AddBaselineBarToRow")
        End Try
    End Sub

    Private Function DrawBaselineBar(objMilestones As Object, AbsoluteRow As Integer, baseSym As Integer) As Integer
        ' Both baseline dates must parse, or no half-bar is drawn.
        If Not (SmarterIsDate(BaselineStartV, objMilestones)) Then Return 0
        If Not (SmarterIsDate(BaselineFinishV, objMilestones)) Then Return 0
        With objMilestones
            Call .AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, CDate(BaselineStartV)), 5, 3, baseSym + 2, 0, 0, 0, 12, 0, "", "", "", "")
            Call TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 1, "BaselineStart")
            Call .AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, CDate(BaselineFinishV)), 6, 3, 0, 0, 0, 0, 12, 0, "", "", "", "")
            Call TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 2, "BaselineFinish")
            ' Sets the baseline finish symbol's override to 100.
            Call .setsymbolproperty(AbsoluteRow, baseSym + 2, "Percent1Override", 100)
        End With
        Return 2
    End Function

    Private Function CodedTaskPercent() As Double

        ' Returns -1 for "no usable percent": no percent column, blank or non-numeric text, or a
        ' result outside 0 to 100.
        If iPercentComplete < 1 Then Return -1
        Dim txt As String = Trim(CStr(PercentCompleteV) & "")
        If Len(txt) < 1 Then Return -1
        If Not (IsNumeric(txt)) Then Return -1
        Dim pct As Double = CDbl(txt)

        ' Fraction 0..1 convert to percent
        If pct > 0 AndAlso pct <= 1 Then
            ' Only a fraction-style column is scaled: 0.5 becomes 50 and 1 becomes 100, while in a
            ' percent column 0.5 stays 0.5.
            If PercentColumnIsFraction(iPercentComplete) = True Then pct = pct * 100
        End If

        ' Checked after scaling, so 150 or -5 is rejected.
        If pct < 0 OrElse pct > 100 Then Return -1
        Return pct
    End Function


    Private Sub CodedStartPercent(objM As Object, row As Integer, sym As Integer)
        Dim pct As Double = CodedTaskPercent()
        If pct < 0 Then Exit Sub
        Try
            objM.setsymbolproperty(row, sym, "Percent1Override", pct)
            ' On a start symbol, any progress above 0 sets the fill flag to 0; at 0 the flag is
            ' left as is.
            If pct > 0 Then
                objM.setsymbolproperty(row, sym, "100PercentNeededToFillMilestones", 0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CodedFinishPercent(objM As Object, row As Integer, sym As Integer)
        Dim pct As Double = CodedTaskPercent()
        If pct < 0 Then Exit Sub
        Try
            objM.setsymbolproperty(row, sym, "Percent1Override", pct)
            ' On a finish symbol, the flag is set to 1 while below 100; at exactly 100 it is left
            ' as is.
            If pct < 100 Then
                objM.setsymbolproperty(row, sym, "100PercentNeededToFillMilestones", 1)
            End If
        Catch ex As Exception
        End Try
    End Sub


End Module

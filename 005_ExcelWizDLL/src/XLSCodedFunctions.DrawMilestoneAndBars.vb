' Adds milestone and bar symbols to one row of a late-bound milestones chart object. Each routine
' appends symbols, tags their dates and sets symbol properties, then returns how many symbols it
' added. The caller passes baseSym, and new symbols are addressed as baseSym plus one or two, so
' the returned count lets the caller advance baseSym between calls. Dates, text lines, notes and
' the roll-up flag come from module-level state.
Imports System.Windows.Forms
Imports System.Math
Imports Microsoft.VisualBasic.Information

Partial Module XLSCodedFunctions

    ''' <summary>
    ''' Adds a finish milestone of symbol type 7. It also adds a baseline finish of type 8 when
    ''' withBaseline is set and BaselineFinishV is a date. Returns 1 or 2.
    ''' </summary>
    Private Function DrawMilestoneSymbol(objMilestones As Object, AbsoluteRow As Integer, baseSym As Integer, withBaseline As Boolean) As Integer
        Dim i As Integer = 0
        With objMilestones
            .AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, FinishDateV), 7, 0, 0, 0, 0, 0, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, "")
            ' i counts symbols added so far, so baseSym + i addresses the symbol just added.
            i = i + 1
            TagSymbolDate(objMilestones, AbsoluteRow, baseSym + i, "Finish")
            If iRollUpSymbol = 1 Then
                .setsymbolproperty(AbsoluteRow, baseSym + i, "RollUpToSummaryBar", "on")
            End If
            .setsymbolproperty(AbsoluteRow, baseSym + i, "SymbolNotes", FinishNote)
            If withBaseline AndAlso SmarterIsDate(BaselineFinishV, objMilestones) Then
                .AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, BaselineFinishV), 8, 0, 0, 0, 0, 0, 12, 0, "", "", "", "")
                i = i + 1
                TagSymbolDate(objMilestones, AbsoluteRow, baseSym + i, "BaselineFinish")
                .setsymbolproperty(AbsoluteRow, baseSym + i, "Percent1Override", 100)
            End If
        End With
        Return i
    End Function

    Private Function DrawBaselineSummaryBar(objMilestones As Object, AbsoluteRow As Integer, baseSym As Integer) As Integer
        ' Both baseline dates must be valid. Otherwise nothing is drawn, and 0 tells the caller
        ' that no symbols were added.
        If SmarterIsDate(BaselineStartV, objMilestones) = False Then Return 0
        If SmarterIsDate(BaselineFinishV, objMilestones) = False Then Return 0
        With objMilestones
            ' The start symbol's fifth argument, baseSym + 2, points at the finish symbol added
            ' next, which links the two into a bar.
            .AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, BaselineStartV), 11, 6, baseSym + 2, 0, 0, 0, 12, 0, "", "", "", "")
            TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 1, "BaselineStart")
            .AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, BaselineFinishV), 12, 0, 0, 0, 0, 0, 12, 0, "", "", "", "")
            TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 2, "BaselineFinish")
            .setsymbolproperty(AbsoluteRow, baseSym + 2, "Percent1Override", 100)
        End With
        Return 2
    End Function

    Private Function DrawCurrentBar(objMilestones As Object, AbsoluteRow As Integer, baseSym As Integer, tb As Integer) As Integer
        ' Maps the bar type to a pair of symbol codes. For example, tb = 3 gives tb2 = 5 for the
        ' start and baseSym1 = 6 for the finish.
        Dim tb2 As Integer = (tb - 1) * 2 + 1
        Dim baseSym1 As Integer = tb2 + 1
        With objMilestones
            ' The start symbol is linked to baseSym + 2, which is where the following finish
            ' symbol lands.
            .AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, StartDateV), tb2, tb, baseSym + 2, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, "")
            TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 1, "Start")
            If iRollUpSymbol = 1 Then
                .setsymbolproperty(AbsoluteRow, baseSym + 1, "RollUpToSummaryBar", "on")
            End If
            .setsymbolproperty(AbsoluteRow, baseSym + 1, "SymbolNotes", StartNote)
            .AddSymbol(AbsoluteRow, FormatTheDateString(objMilestones, FinishDateV), baseSym1, tb, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, "")
            TagSymbolDate(objMilestones, AbsoluteRow, baseSym + 2, "Finish")
            If iRollUpSymbol = 1 Then
                .setsymbolproperty(AbsoluteRow, baseSym + 2, "RollUpToSummaryBar", "on")
            End If
            .setsymbolproperty(AbsoluteRow, baseSym + 2, "SymbolNotes", FinishNote)
        End With
        Return 2
    End Function

End Module

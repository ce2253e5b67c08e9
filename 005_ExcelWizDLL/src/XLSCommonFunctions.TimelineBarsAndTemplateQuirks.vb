Imports System.Runtime.InteropServices
Imports System.IO
Imports xls = Microsoft.Office.Interop.Excel
Imports System.Threading
Imports Microsoft.Office.Core
Imports System.Drawing
Imports System.Linq
Imports System.Text.RegularExpressions
Imports System.Reflection
Imports System.Net.Security
Imports ExcelWizDLL.DebugFunctions
Imports System.Drawing.Printing
Imports ExcelWizDLL.XLSCodedFunctions

Partial Public Module XLSCommonFunctions


''Appearance of chart bars in the Timeline Chart Pane.
Private Sub DrawTimelineBar(objms As Object, chartrow As Integer)

    Try
        Dim topsymindex As Integer
        ' A task without a valid finish date draws nothing, not even its start symbol.
        If SmarterIsDate(FinishDateV, objms) = False Then Exit Sub

        topsymindex = SmartStringToInt(objms.getnumberofsymbolsinline(chartrow), 0)

        With objms
            ' A missing start date, or one equal to the finish, draws a single finish symbol, so a
            ' one-day task never gets two stacked symbols.
            If SmarterIsDate(StartDateV, objms) AndAlso CDate(StartDateV) <> CDate(FinishDateV) Then

                .AddSymbol(chartrow, FormatTheDateString(objms, StartDateV), 5, 3, topsymindex + 2, 0, 0, 0, 12, 0, StartTextLine1, StartTextLine2, StartTextLine3, "")
                ' The row's symbol count was read before either AddSymbol, so the start lands at
                ' count+1 and the finish at count+2. For example, a row already holding 3 symbols
                ' gets the start at 4 and the finish at 5.
                TagSymbolDate(objms, chartrow, topsymindex + 1, "Start")
                .AddSymbol(chartrow, FormatTheDateString(objms, FinishDateV), 6, 3, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, "")
                TagSymbolDate(objms, chartrow, topsymindex + 2, "Finish")
                ' Notes go on the finish symbol only, never on the start.
                .setsymbolproperty(chartrow, topsymindex + 2, "SymbolNotes", FinishNote)
            Else
                .AddSymbol(chartrow, FormatTheDateString(objms, FinishDateV), 5, 3, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, "")
                TagSymbolDate(objms, chartrow, topsymindex + 1, "Finish")
                .setsymbolproperty(chartrow, topsymindex + 1, "SymbolNotes", FinishNote)
            End If
        End With
    Catch ex As Exception
        Logerrormessage("E1", "DrawTimelineBar")
    End Try

End Sub

Private Sub DrawTimelineChild(objms As Object, chartrow As Integer, symbolno As Integer)

    Try
        Dim iFinishSymbolIndex As Integer
        Dim topsymindex As Integer
        If SmarterIsDate(FinishDateV, objms) = False Then Exit Sub

        ' Read before AddSymbol, so the new finish symbol's index is this count plus one.
        topsymindex = SmartStringToInt(objms.getnumberofsymbolsinline(chartrow), 0)

        iFinishSymbolIndex = IconSymbolForCurrentTask(symbolno)

        With objms
            .AddSymbol(chartrow, FormatTheDateString(objms, FinishDateV), iFinishSymbolIndex, 1, 0, 1, 0, 1, 12, 0, FinishTextLine1, FinishTextLine2, FinishTextLine3, "")
            TagSymbolDate(objms, chartrow, topsymindex + 1, "Finish")
            .setsymbolproperty(chartrow, topsymindex + 1, "SymbolNotes", FinishNote)

            ''Set the VerticalLevel for the birds-on-a-wire template, or when the symbol type was changed.
            If FixedUpText(ptemplatename) = "birdsonthewire" Then
                ''Birds-on-a-wire graphic, symbolUnits changes are needed for
                ''roadmaps to plot correctly and have correct chart row heights.
                .setsymbolproperty(chartrow, topsymindex + 1, "verticallevel", 0)
            ElseIf iFinishSymbolIndex <> symbolno Then
                ''get and set desired verticallevel only if the symboltype was changed
                Dim verticallevel As Object = Nothing
                ' A failed lookup leaves verticallevel as Nothing, so nothing is copied onto the
                ' drawn symbol.
                Try
                    verticallevel = .GetToolboxSymbolProperty(symbolno, "VerticalLevel")
                Catch
                End Try
                If IsNothing(verticallevel) = False Then
                    ' Each property is set in its own Try so that a failure on VerticalLevel still
                    ' lets the text position be set.
                    Try
                        .setsymbolproperty(chartrow, topsymindex + 1, "VerticalLevel", verticallevel)
                    Catch
                    End Try
                    Try
                        ' A negative vertical level gives text position 3, and zero or positive
                        ' gives 2.
                        .setsymbolproperty(chartrow, topsymindex + 1, "SymbolTextPosition", If(Val(CStr(verticallevel)) < 0, 3, 2))
                    Catch
                    End Try
                End If
            End If
        End With
    Catch ex As Exception
        Logerrormessage("E1", "DrawTimelineChild")
    End Try

End Sub

        ' ----------------------------------------------------------------------
        ' Per-row symbol colouring for the standard status-coloured bar chart:
        ' returns the toolbox row for a Tasks-sheet status-column value
        ' ("Behind", "On Schedule", "Complete", "Future").
        ' Counts unrecognised values and treats them as "On Schedule".
        ' ----------------------------------------------------------------------
Public Function RagStatusToolboxRow(i As Integer) As Integer
    ' With no status column, every task gets the "On Schedule" row and nothing is added to the
    ' unmatched count.
    If mRagStatusCol < 1 Then
        RagStatusToolboxRow = 3
        Exit Function
    End If
    ' Case labels are in FixedUpText form, so "On Schedule" from the sheet is compared as
    ' "onschedule".
    Select Case FixedUpText(GetTaskValue(mRagStatusCol, i, "string", CurrentWS))
        Case "behind" : RagStatusToolboxRow = 2
        Case "onschedule" : RagStatusToolboxRow = 3
        Case "complete" : RagStatusToolboxRow = 4
        Case "future" : RagStatusToolboxRow = 5
        Case Else
            ' This counter is only ever incremented here, so it keeps growing across calls until
            ' other code resets it.
            mRagUnmatchedStatus = mRagUnmatchedStatus + 1
            RagStatusToolboxRow = 3
    End Select
End Function

        ' ----------------------------------------------------------------------
        ' Map a WBS task row to its Gantt drawing (toolbox) row.
        '   - Summary tasks -> 1 (WizBar1)
        '   - Standard (non-summary) tasks -> linked to the
        '     Tasks-sheet status column for templates that opted into
        '     per-row status colouring (mStdStatusColoredBarChart), so a
        '     status-coloured bar chart is emitted rather than plain bars.
        ' ----------------------------------------------------------------------
Public Function ToolboxRowForTask(i As Integer) As Integer
    Dim summaryTaskSymbol As Integer = 1
    Dim standardTaskSymbol As Integer = 2
    Dim otlev As Integer, issummary As Boolean
    otlev = OutlineLevelV
    issummary = False
    ' A task counts as a summary when the next row's outline level is deeper than OutlineLevelV.
    ' For example, level 2 followed by level 3 is a summary. With OutlineLevelV below 1, no task
    ' is a summary.
    If otlev >= 1 Then issummary = SmartStringToInt(GetTaskValue(iOutlineLevel, i + 1, "number", CurrentWS), 0) > otlev
    If issummary Then
        ToolboxRowForTask = summaryTaskSymbol
    ElseIf mStdStatusColoredBarChart Then
        ToolboxRowForTask = RagStatusToolboxRow(i)
    Else
        ToolboxRowForTask = standardTaskSymbol
    End If
End Function
                ' Templates that draw as plain Gantt bars: summary tasks ->
                ' WizBar1, all other tasks -> WizBar2. (Milestone templates
                ' stay false so they keep WizBar6/Diamond for all tasks.)

Private Function DrawsLikeBasicGantt(templatekey As String) As Boolean
    ' Keys are compared after FixedUpText, so the labels below are in that normalised form.
    Select Case FixedUpText(templatekey)
        Case "basicgantt", "basicgantt2", "basicgantt3", "basicgantt4", "basicgantt5", "basicgantt7", "basicgantt8", _
             "wallsizedgantt", "roadmap"
            Return True
        Case Else
            Return False
    End Select
End Function

        ' ----------------------------------------------------------------------
        ' Copy the FillColor/OutlineColor of toolbox symbols 3 and 4 onto
        ' symbols 15 and 16 (see DrawsLikeBasicGantt).
        ' Safe on shapes that expose none of these properties.
        ' ----------------------------------------------------------------------
Public Sub MatchCriticalRowToTaskRow(objms As Object)
    Dim colorProps As String() = {"FillColor", "OutlineColor"}
    ' Each pair copies from the first toolbox symbol to the second: 3 to 15 and 4 to 16.
    For Each pair As Integer() In {New Integer() {3, 15}, New Integer() {4, 16}}
        For Each propname As String In colorProps
            Try
                Dim color As String = CStr(objms.GetToolboxSymbolProperty(pair(0), propname))
                ' Only numeric colour values are copied. A non-numeric value or a failed read
                ' leaves the target symbol unchanged.
                If IsNumeric(color) Then objms.SetToolboxSymbolProperty(pair(1), propname, CInt(color))
            Catch
            End Try
        Next
    Next
    ' The critical-path link lines (horizontal connector) track
    ' the critical bar they connect.
    For Each propname As String In colorProps
        Try
            Dim color As String = CStr(objms.GetToolboxHorizontalConnectorProperty(2, propname))
            ' Connector 2's colours are copied onto connector 8.
            If IsNumeric(color) Then objms.SetToolboxHorizontalConnectorProperty(8, propname, CInt(color))
        Catch
        End Try
    Next
End Sub

Public Sub ApplyTemplateQuirks(objms As Object)

    ''Some template-specific fixes are handled here so that they are performed
    ''data driven and also need not rely on edits to the ChartModify method.
    If objms Is Nothing Then Exit Sub
    Try
        ' Both the in-memory template name and the registry value are checked, and a match on
        ' either one applies the quirk.
        Dim templatename As String = FixedUpText(ptemplatename)
        Dim templatekey As String = FixedUpText(Getregistrysetting("ptemplatename", ""))
        If templatename = "wallsizedgantt" OrElse templatekey = "wallsizedgantt" Then
            ''Wall sized Gantt: the showlinks property can cause hidden total slack WizBar5
            ''tasks to be drawn and these show up as additional tasks that are far out in the future.
            ''Additional symbols are then drawn which cause the palette to be squeezed.
            Try
                ' Each quirk has its own Try so that one failing call does not skip the quirks
                ' after it.
                objms.SetShowLinks("off")
            Catch
            End Try
        End If

        If templatename = "basicgantt8" OrElse templatekey = "basicgantt8" Then
            ''Basicgantt8: The scaling factor for symbol size is increased to better accommodate
            ''the risk range description.
            Try
                objms.SetGlobalSymbolSize(1.25)
            Catch
            End Try
        End If

        If DrawsLikeBasicGantt(templatename) OrElse DrawsLikeBasicGantt(templatekey) Then
            ''Copies critical row colours onto rows for all templates that
            ''draw as plain Gantt bars.
            MatchCriticalRowToTaskRow(objms)
        End If

    Catch
    End Try

End Sub

''Deletes WizColorTheme from the ShapeMation Color Scheme dropdown during capture tidy().
''Only after the theme has been applied.
Public Sub XLSDeleteBaselineColorTheme(objM As Object)

    If objM Is Nothing Then Exit Sub
    If mBaselineCaptured = False Then Exit Sub

    ' The flags below are reset even if DeleteColorTheme throws, so a failed delete is not retried
    ' and later reverts do nothing.
    Try
        DebugLogMilestones("DeleteColorTheme (baseline)", XLSBaselineThemeName)
        objM.DeleteColorTheme(XLSBaselineThemeName)
    Catch ex As Exception
        Logerrormessage("E1 " & ex.Message, "XLSDeleteBaselineColorTheme")
    End Try

    ''Theme now removed from the scheme list; reset the
    ''"applied" guard so that a later capture revert is a
    ''harmless no-op.
    mBaselineCaptured = False
    mThemeAppliedSinceCapture = False

End Sub

''Reverts the ShapeMation Color Scheme to the captured WizColorTheme (order 2)
''so that the next ShapeView.Template selection restores
''the captured template colours.
''Must be executed before template-specific formatting changes so that these are preserved.
Public Sub XLSRevertColorTheme(objM As Object)

    If objM Is Nothing Then Exit Sub

    ''The theme is changed in tandem with ApplyColor() color applications made at
    ''capture point and this flag is set when a color application occurs.
    If mThemeAppliedSinceCapture = False Then Exit Sub
    ' The theme can only be reapplied once a baseline has been captured and not yet deleted.
    If mBaselineCaptured = False Then Exit Sub

    Try
        DebugLogMilestones("applycolorthemeex", "WizColorTheme (revert before a new template)")
        objM.applycolorthemeex(XLSBaselineThemeName, 2, "True", "False", "True")
    Catch ex As Exception
        Logerrormessage("E1 " & ex.Message, "XLSRevertColorTheme")
    End Try

    ' Cleared even when the apply fails, so no further revert runs until another colour
    ' application sets the flag. mBaselineCaptured stays set, so a later revert is still possible.
    mThemeAppliedSinceCapture = False

End Sub

End Module

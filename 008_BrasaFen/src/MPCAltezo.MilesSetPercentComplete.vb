' Pushes a task's percent complete onto the current task line of a milestone chart object, and
' sets the font size of chart column headings. Both percent routines work in the same order. They
' sort the line's symbols and reject values outside 0 to 100. They count the symbols whose toolbox
' usage is "normal" and remember the first one, then write either a per-symbol override or a
' line-wide value. Shared module state steers them: currenttask picks the line, and FNname and
' errortext are set on entry. Each failing stage is logged with its own code, and control either
' continues or jumps to the shared exit label.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Partial Public Module MPCAltezo

    Private Sub SetWizardColumnHeadingFont(ByVal col As Integer, ByVal ObjMilestones As Object)

        Dim ColumnHeadingFont As Integer
        ' Maps a column number from 1 to 20 to the field number passed to setfontsize; for
        ' example, column 11 sends field 17. Index 0 is never read because column 0 exits first.
        ' Static keeps the table built once across calls.
        Static xfieldmap() As Integer = New Integer() {0, 12, 13, 14, 15, 16, 24, 25, 26, 27, 28, 17, 18, 19, 20, 21, 29, 30, 31, 32, 33}
        If col < 1 Or col > 20 Then Exit Sub
        ColumnHeadingFont = 10
        ObjMilestones.setfontsize(xfieldmap(col), ColumnHeadingFont)

    End Sub

    ' METHODS FOR MILESTONE SYMBOL CACHE CODE

    Public Sub MilesSetPercentComplete(ByVal percentcomplete As Double, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)

        Dim symbols As Integer
        Dim j As Integer
        Dim symboltype As Integer
        Dim localerrornumber As String

        FNname = "MilesSetPercentComplete"
        errortext = "percent complete"
        ' Read on every call, so a registry change applies to the next update; the default "0"
        ' selects the line-wide write below.
        setpercentcompleteforindividualbars = Getregistrysetting("setpercentcompleteforindividualbars", "0")
        Dim barforsetpercentcomplete As Integer = 0
        Dim symbolstoupdate As Integer = 0
        ' Sorting happens before counting, so the symbol indexes read below are those of the
        ' sorted line.
        ObjMilestones.sortsymbols(currenttask)
        ' CInt rounds, so -0.4 passes this check as 0; the clamp further down then raises the
        ' value to 0.
        If CInt(percentcomplete) < 0 Or CInt(percentcomplete) > 100 Then GoTo L0
        Try
            symbols = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(currenttask), 1)
        Catch ex As Exception
            localerrornumber = "E1"
            ' If the count fails, symbols stays 0, the loop is skipped and nothing is written.
            Logerrormessage(localerrornumber, "MilesSetPercentComplete")
        End Try
        Try

            ' determine how many normal bars exist
            For j = 1 To symbols
                symboltype = SmartStringToInt(ObjMilestones.getsymbolproperty(
                    currenttask, j, "symboltype"), 1)
                ' One symbol type outside 1 to 64 abandons the whole update, even after normal
                ' symbols were counted.
                If symboltype < 1 Or symboltype > 64 Then GoTo L0
                Dim usagev As Object = ObjMilestones.gettoolboxsymbolproperty(
                                symboltype, "usage")
                ' Usage is compared without regard to case.
                If LCase(usagev) = "normal" Then
                    symbolstoupdate = symbolstoupdate + 1
                    If barforsetpercentcomplete = 0 Then
                        barforsetpercentcomplete = j
                    End If
                End If
            Next

        Catch ex As Exception
            localerrornumber = "E2"
            Logerrormessage(localerrornumber, "MilesSetPercentComplete")
        End Try
        Try
            Dim tmppercentcomplete As Double
            tmppercentcomplete = Smartobjecttostringtodouble2(percentcomplete)

            If tmppercentcomplete < 0 Then tmppercentcomplete = 0

            ' Only a line with two or more normal symbols, such as a bar's start and finish, gets a
            ' write here. A line with one normal symbol (a milestone) or none is left unchanged.
            If symbolstoupdate > 1 Then
                ' Setting 1 writes the override on the first normal symbol alone; any other value
                ' sets percent complete for the whole line.
                If setpercentcompleteforindividualbars = 1 Then
                    If barforsetpercentcomplete > 0 Then
                        ObjMilestones.setsymbolproperty(
                       currenttask, barforsetpercentcomplete, "percent1override", tmppercentcomplete)
                    End If
                Else
                    ObjMilestones.setpercentcomplete(currenttask, tmppercentcomplete)
                End If
            End If

        Catch ex As Exception
            localerrornumber = "E3"
            Logerrormessage(localerrornumber, "MilesSetPercentComplete")
        End Try
L0:
        ' The parameter is ByVal, so this clears only the local reference and leaves the caller's
        ' object untouched.
        ObjMilestones = Nothing
    End Sub

    Public Sub MilesSetPercentCompleteCodedSummary(ByVal percentcomplete As Double,
                                          ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        ' milestones version

        Dim symbols As Integer
        Dim i As Integer
        Dim symboltype As Integer
        Dim tmppercentcomplete As Double
        Dim localerrornumber As String
        FNname = "MilesSetPercentCompleteCodedSummary"
        errortext = "percent complete"
        ' For XML files nothing is written and control falls through to the exit.
        If bIsFileXML Then
            ' not available in milestones version
        Else
            Dim barforsetpercentcomplete As Integer = 0
            Dim symbolstoupdate As Integer = 0
            ObjMilestones.sortsymbols(currenttask)
            If CInt(percentcomplete) < 0 Or CInt(percentcomplete) > 100 Then GoTo L0
            Try
                symbols = SmartStringToInt(ObjMilestones.getnumberofsymbolsinline(currenttask), 1)
                For i = 1 To symbols
                    symboltype = SmartStringToInt(
                       ObjMilestones.getsymbolproperty(currenttask, i, "symboltype"), 1)
                    If symboltype < 1 Or symboltype > 64 Then GoTo L0
                    Dim usagev As Object = ObjMilestones.gettoolboxsymbolproperty(symboltype, "usage")
                    If LCase(usagev) = "normal" Then
                        symbolstoupdate = symbolstoupdate + 1
                        If barforsetpercentcomplete = 0 Then
                            barforsetpercentcomplete = i
                        End If
                    End If
                Next i
            Catch ex As Exception
                localerrornumber = "E1"
                Logerrormessage(localerrornumber, "MilesSetPercentCompleteCodedSummary")
            End Try

            ' A line with no normal symbols, including one whose count failed, is left unchanged.
            If symbolstoupdate < 1 Then GoTo L0
            Try
                ' Unlike MilesSetPercentComplete, the value is used as passed and the registry
                ' setting is not read: every write below goes to the first normal symbol's
                ' override.
                tmppercentcomplete = percentcomplete

                If tmppercentcomplete < 0 Then tmppercentcomplete = 0
                If symbolstoupdate > 1 Then
                    If barforsetpercentcomplete > 0 Then
                        ObjMilestones.setsymbolproperty(
                           currenttask, barforsetpercentcomplete, "percent1override", tmppercentcomplete)
                    End If
                ElseIf symbolstoupdate > 0 Then
                    ' A single normal symbol is all or nothing: 60 writes 0 and 100 writes 100,
                    ' while a line with two normal symbols given 60 gets 60.
                    If tmppercentcomplete < 100 Then
                        If barforsetpercentcomplete > 0 Then
                            ObjMilestones.setsymbolproperty(
                           currenttask, barforsetpercentcomplete, "percent1override", 0)
                        End If
                    Else
                        If barforsetpercentcomplete > 0 Then
                            ObjMilestones.setsymbolproperty(
                           currenttask, barforsetpercentcomplete, "percent1override", tmppercentcomplete)
                        End If
                    End If
                End If
            Catch ex As Exception
                localerrornumber = "E2"
                Logerrormessage(localerrornumber, "MilesSetPercentCompleteCodedSummary")
            End Try
        End If
        ' milestones version
L0:
        ' The XML path and every early exit end here.
        ObjMilestones = Nothing
    End Sub


End Module

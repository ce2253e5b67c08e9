' Builds the refresh results report and reads and writes a per-symbol integer flag.
' Displayrefreshresults counts changed tasks, builds a summary block that includes the block from
' SymbolTextNotesReportBlock, and splices it into refreshstringxxx just after the "Refresh
' Results" line. When refresh files were used, it then prepends a refresh-list header and saves
' the whole string to the registry. Marker strings already in the text stop repeated calls from
' adding either block twice. Setsymbolflag and Getsymbolflag store the flag in the symbol property
' "AutomationInt" through late-bound calls on the milestones object.
Imports System.Runtime.InteropServices
Imports System.Text 'for string builder
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Module MPCRefreshMain

    ''' <summary>
    ''' Returns an empty string when neither text nor notes refresh is on, so the caller appends
    ''' nothing; on an exception it logs and returns whatever was built so far.
    ''' </summary>
    Private Function SymbolTextNotesReportBlock() As String
        Dim Sb As New StringBuilder
        Try
            ' Text type 0 means not refreshed, 1 means tagged symbols only, and 2 means the chosen
            ' Start and Finish fields, as the Select below reports.
            Dim nTextType As Integer = Getregistrysettinginteger("refreshSymbolTexttype", "0")
            Dim NotesOn As Boolean = (refreshsymbolnotes = 1)
            ' The notes type is read only when refreshsymbolnotes is 1; otherwise it is forced to
            ' 0, so the notes line reports "not refreshed".
            Dim NotesType As Integer = If(NotesOn, Getregistrysettinginteger("refreshSymbolnotetype", "1"), 0)

            If nTextType = 0 AndAlso Not NotesOn Then Return ""

            ' Joins up to three field names, skipping blanks and "none" in any case; for example
            ' ("Text1", " none", "") gives "Text1", and three empty fields give "none".
            Dim TextFromSymbolLines As Func(Of String, String, String, String) =
                Function(a As String, b As String, c As String) As String
                    Dim Parts As New List(Of String)
                    For Each Part As String In New String() {a, b, c}
                        Dim Txt As String = Trim(If(Part, ""))
                        If Len(Txt) > 0 AndAlso LCase(Txt) <> "none" Then Parts.Add(Txt)
                    Next
                    If Parts.Count <> 0 Then Return String.Join(", ", Parts)
                    Return "none"
                End Function
            ' Treats Nothing, whitespace only, or "none" in any case as no field chosen.
            Dim FieldIsNone As Func(Of String, Boolean) =
                Function(s As String) Len(Trim(If(s, ""))) = 0 OrElse LCase(Trim(s)) = "none"

            Dim startLabel As String = TextFromSymbolLines(StartSymbolTextLine1, StartSymbolTextLine2, StartSymbolTextLine3)
            Dim finishLabel As String = TextFromSymbolLines(FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3)
            Dim startNotesLabel As String = If(FieldIsNone(StartSymbolnotefield), "none", Trim(StartSymbolnotefield))
            Dim finishNotesLabel As String = If(FieldIsNone(FinishSymbolnotefield), "none", Trim(FinishSymbolnotefield))

            Sb.AppendLine("")
            Sb.AppendLine("SYMBOL TEXT AND NOTES")
            Select Case nTextType
                Case 1
                    Sb.AppendLine("   Text:   only symbols with symbol text tags")
                Case 2
                    Sb.AppendLine("   Text:   start and finish symbols using the fields chosen")
                    Sb.AppendLine("      Start:   " & startLabel)
                    Sb.AppendLine("      Finish:  " & finishLabel)
                Case Else
                    Sb.AppendLine("   Text:   not refreshed")
            End Select
            Select Case NotesType
                Case 1
                    Sb.AppendLine("   Notes:  only symbols with symbol note tags")
                Case 2
                    Sb.AppendLine("   Notes:  start and finish symbols using the fields chosen")
                    Sb.AppendLine("      Start:   " & startNotesLabel)
                    Sb.AppendLine("      Finish:  " & finishNotesLabel)
                Case Else
                    Sb.AppendLine("   Notes:  not refreshed")
            End Select
            ' The count for other date fields is shown only when it is positive.
            Sb.AppendLine("   Symbols matched:  " & nTextStartSymbols & " start, " & nTextFinishSymbols & " finish" &
                          If(nTextOtherSymbols > 0, ", " & nTextOtherSymbols & " on other date fields", ""))

            ' Warn when fields were chosen for Start or Finish but no symbols
            ' matched that date, so those fields were not used.
            Dim startNoteFieldChosen As Boolean = (nTextType = 2 AndAlso startLabel <> "none" OrElse
                                                   NotesType = 2 AndAlso startNotesLabel <> "none")
            ' As with the Start flag, AndAlso binds tighter than OrElse, so either a text field
            ' under type 2 or a notes field under notes type 2 counts as chosen.
            Dim finishNoteFieldChosen As Boolean = (nTextType = 2 AndAlso finishLabel <> "none" OrElse
                                                    NotesType = 2 AndAlso finishNotesLabel <> "none")

            If startNoteFieldChosen AndAlso (nTextStartSymbols = 0) Then
                Sb.AppendLine("   WARNING: Start fields were chosen, but no symbols matched a task's Start date, so the Start fields were not used.")
                ' The hint to move the fields appears only when finish symbols exist and no Finish
                ' fields were chosen; for example, 0 start and 4 finish symbols with only Start
                ' fields set.
                If (nTextFinishSymbols > 0) AndAlso (Not finishNoteFieldChosen) Then
                    Sb.AppendLine("            This schedule's symbols are finish symbols; choose the fields under Finish instead.")
                End If
            End If
            If finishNoteFieldChosen AndAlso (nTextFinishSymbols = 0) Then
                Sb.AppendLine("   WARNING: Finish fields were chosen, but no symbols matched a task's Finish date, so the Finish fields were not used.")
                If (nTextStartSymbols > 0) AndAlso (Not startNoteFieldChosen) Then
                    Sb.AppendLine("            This schedule's symbols are start symbols; choose the fields under Start instead.")
                End If
            End If
            If nTextType = 2 OrElse NotesType = 2 Then
                ' Every match fell on another date field, so none of the chosen Start or Finish
                ' fields could be applied.
                If (nTextStartSymbols + nTextFinishSymbols = 0) AndAlso nTextOtherSymbols > 0 Then
                    Sb.AppendLine("   WARNING: The fields chosen apply only to symbols on a task's Start or Finish date; none of the matched symbols are.")
                End If
            End If
        Catch ex As Exception
            Logerrormessage("E1", "SymbolTextNotesReportBlock")
        End Try
        Return Sb.ToString
    End Function




    Public Sub Displayrefreshresults(objmilestones As Object)
        'add list of refresh files for list refresh
        'on entry, refreshstringxxx contains text for display in resultsform
        'we now add summary lines to this string
        'numberofrefreshfiles gives the number of refresh files

        Dim checklen As Integer = Len(refreshstringxxx)
        'let's add the lines at the start of refresh string, with some cleverness as to where to add them
        Try
            ' If a summary is already present, jump straight to the list header so repeat calls do
            ' not insert a second summary.
            If InStr(refreshstringxxx, "   Rows updated:", CompareMethod.Binary) <> 0 Then GoTo checklist
            Dim numberofchangedtasks As Integer
            Dim i As Integer
            numberofchangedtasks = 0
            i = 1
            ' Counts change flags for task indices 1 through 9999; index 0 is not checked.
            Do While i <= 9999
                If bThisTaskChanged(i) Then numberofchangedtasks += 1
                i += 1
            Loop
            Dim SB As New StringBuilder
            SB.AppendLine("")
            SB.AppendLine("SUMMARY")
            SB.AppendLine("   Rows updated:         " & numberofchangedtasks)
            SB.AppendLine("   Dates changed:        " & dateschanged)
            SB.AppendLine("   Text/notes changed:   " & numberofSymbolTextChanges)
            SB.AppendLine("   Percent changed:      " & npercentchanged)

            SB.AppendLine("   Symbols unmatched:    " & nUnmatchedSymbols)
            SB.Append(SymbolTextNotesReportBlock())
            ' The summary goes just after the line holding "Refresh Results"; Left up to foundcr
            ' keeps that line feed, so the block starts on a new line. With no following line feed
            ' it is appended at the end, and with no heading it is prepended.
            Dim foundat As Integer = InStr(refreshstringxxx, "Refresh Results", CompareMethod.Binary)
            If foundat > 0 Then
                Dim foundcr As Integer = InStr(foundat, refreshstringxxx, vbLf, CompareMethod.Binary)
                If foundcr > 0 Then
                    refreshstringxxx = Left(refreshstringxxx, foundcr) & SB.ToString & Mid(refreshstringxxx, foundcr + 1)
                Else
                    refreshstringxxx &= SB.ToString
                End If
            Else
                refreshstringxxx = SB.ToString & refreshstringxxx
            End If
        Catch ex As Exception
            Logerrormessage("E-summary", "Displayrefreshresults")
        End Try
checklist:
        Try
            If numberofrefreshfiles > 0 Then
                ' InStr returns a position, and any nonzero value counts as True, so the header is
                ' added only once.
                If InStr(refreshstringxxx, "Refreshing from a refresh list", CompareMethod.Binary) Then GoTo nochange
                refreshstringxxx = BuildRefreshListHeader(objmilestones) & refreshstringxxx
            End If
nochange:
        Catch ex As Exception
            Logerrormessage("E-listheader", "Displayrefreshresults")
        End Try

        ' The report is saved even when either block failed and was only logged.
        Saveregistrysetting("refreshreportstring", refreshstringxxx)
    End Sub
    ''' <summary>
    ''' Writes the flag through late binding, so ObjMilestones must expose setsymbolproperty at run
    ''' time.
    ''' </summary>
    Public Sub Setsymbolflag(taskno As Integer, symno As Integer, flagval As Integer, ByVal ObjMilestones As Object)
        ObjMilestones.setsymbolproperty(taskno, symno, "AutomationInt", flagval)
    End Sub
    Public Function Getsymbolflag(taskno As Integer, symno As Integer, ObjMilestones As Object) As Integer

        Dim Flagstring As String
        Dim MyFlagVal As Integer
        Flagstring = ObjMilestones.getsymbolproperty(taskno, symno, "AutomationInt")
        ' An empty property means the flag was never set, and it reads as 0.
        If Len(Flagstring) < 1 Then Return 0
        Try
            ' A value that cannot be parsed gets the default 0, and an exception is logged and
            ' also gives 0.
            MyFlagVal = SmartStringToInt(Flagstring, 0)
        Catch ex As Exception
            Logerrormessage("E1", "Getsymbolflag")
            MyFlagVal = 0
        End Try
        Return MyFlagVal
    End Function

End Module

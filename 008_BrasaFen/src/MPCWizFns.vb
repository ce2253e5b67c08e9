' Holds shared chart-drawing state and the helpers that drive a late-bound chart object from
' Microsoft Project task data. The state includes per-level shape, colour and pattern tables and
' hour and minute fields. The helpers wrap long note text, tag rows, centre start text, roll
' symbols up to summary bars and reset the chart's date range. Whether the chart's faster calls
' can be used is worked out once and cached in module fields, and any failure of a fast call
' switches it off for the rest of the process. BulkUpdateBegin and BulkUpdateEnd must be called as
' a pair, and a second Begin does nothing while one is open.
Imports Microsoft.Office.Interop

Public Module MPCWizFns
    Public ListOfCodedSets(50) As String
    Public actualstarthour As Integer
    Public baselinestarthour As Integer
    Public baselinefinishhour As Integer
    Public starthour As Integer
    Public finishhour As Integer
    Public actualstartminute As Integer
    Public baselinestartminute As Integer
    Public baselinefinishminute As Integer
    Public startminute As Integer
    Public finishminute As Integer
    ''' <summary>
    ''' The bound in VB is the highest index, so each of these tables holds 101 entries, indexes 0
    ''' to 100.
    ''' </summary>
    Public NormalmilestoneShape(100) As Integer
    Public BaselinemilestoneShape(100) As Integer
    ''' <summary>
    ''' Win32 Sleep, which blocks the calling thread for the given number of milliseconds.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32.dll" (ByVal dwMilliseconds As UInt32)
    Public SummaryStartShape(100) As Integer
    Public summaryLevel(100) As Integer
    Public Summaryfinishshape(100) As Integer
    Public SummaryConnectorShape(100) As Integer
    Public SummaryConnectorFillColor(100) As Integer
    Public SummaryConnectorLinePattern(100) As Integer
    Public SummaryConnectorFillPattern(100) As Integer
    Public SummaryConnectorlinecolor(100) As Integer
    Public SummarySymbolLineColor(100) As Integer
    Public SummarySymbolFillColor(100) As Integer
    Public baselinesummarysymbolfillcolor(100) As Integer
    Public baselinesummarysymbollineColor(100) As Integer
    Public baselinesummaryconnectorfillColor(100) As Integer
    Public baselinesummaryconnectorlineColor(100) As Integer
    Public BaselineConnectorFillColor(100) As Integer
    Public NormalSymbolFillColor(100) As Integer
    Public BaselineSymbolFillColor(100) As Integer
    Public BaselineConnectorLineColor(100) As Integer
    Public NormalSymbolLineColor(100) As Integer
    Public BaselineSymbolLineColor(100) As Integer
    Public NormalStartShape(100) As Integer
    Public NormalLevel(100) As Integer
    Public NormalFinishShape(100) As Integer
    Public NormalConnectorShape(100) As Integer
    Public NormalConnectorFillColor(100) As Integer
    Public NormalConnectorLinePattern(100) As Integer
    Public NormalConnectorFillPattern(100) As Integer
    Public NormalConnectorLineColor(100) As Integer
    Public BaselineStartShape(100) As Integer
    Public BaselineLevel(100) As Integer
    Public BaselineFinishShape(100) As Integer
    Public BaselineConnectorShape(100) As Integer
    Public BaselineConnectorLinePattern(100) As Integer
    Public BaselineConnectorFillPattern(100) As Integer
    Public BaselineSummaryStartShape(100) As Integer
    Public BaselinesummaryLevel(100) As Integer
    Public Baselinesummaryfinishshape(100) As Integer
    Public BaselinesummaryConnectorShape(100) As Integer
    Public BaselinesummaryConnectorLinePattern(100) As Integer
    Public BaselinesummaryConnectorFillPattern(100) As Integer
    Public tempmilesobject As Object, tempprojobject As Microsoft.Office.Interop.MSProject.Project

    ''' <summary>
    ''' The longest line, in characters, that Fixupsymbolnote leaves unwrapped.
    ''' </summary>
    Public Const NoteLineLimit As Integer = 145

    ''' <summary>
    ''' Nothing becomes an empty string. When no line exceeds the limit, the text comes back
    ''' unchanged with its original line endings. Otherwise every long line is cut at the last space
    ''' at or before index 145, and all breaks in the result become CRLF. Example: a 200-character
    ''' line with its last such space at index 140 becomes a 140-character piece followed by the
    ''' remaining 59 characters.
    ''' </summary>
    Public Function Fixupsymbolnote(symbolnotetoconvert As String) As String
        Dim s As String = symbolnotetoconvert
        If s Is Nothing Then s = ""

        Try

            ' CRLF is converted first so that it is not counted as two breaks, and then any lone
            ' CR is converted.
            Dim lines As String() = s.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(New Char() {vbLf})

            ' If nothing is too long, return the original string
            Dim nolinestoolong As Boolean = False
            For Each line As String In lines
                If line.Length > NoteLineLimit Then
                    ' Despite its name, this flag becomes True when at least one line is over the
                    ' limit.
                    nolinestoolong = True
                    Exit For
                End If
            Next
            If nolinestoolong = False Then Return s

            ' Something is too long.  Rewrite the lines from scratch.
            Dim out As New System.Collections.Generic.List(Of String)

            For Each line As String In lines

                Do While line.Length > NoteLineLimit
                    ' LastIndexOf searches backwards from index 145, so a space exactly at 145
                    ' still gives a piece of 145 characters.
                    Dim index As Integer = line.LastIndexOf(" "c, NoteLineLimit)

                    ' If there are no spaces then don't find one
                    If index < 1 Then
                        index = NoteLineLimit
                    End If

                    ' The trims drop the space at the break, so neither piece starts or ends with
                    ' it.
                    out.Add(line.Substring(0, index).TrimEnd())
                    line = line.Substring(index).TrimStart()
                Loop

                ' Add the (possibly shortened) line
                out.Add(line)
            Next

            Return String.Join(vbCrLf, out.ToArray())
        Catch ex As Exception
            ' On any error the caller gets the input back, or an empty string if the input was
            ' Nothing.
            Logerrormessage("E1", "Fixupsymbolnote")
            Return s
        End Try
    End Function

    ''' <summary>
    ''' Once this is True, FastCallsAvailable returns mFastCalls without asking the chart again.
    ''' </summary>
    Private mFastCallsKnown As Boolean = False
    Private mFastCalls As Boolean = False
    ''' <summary>
    ''' Tracks an open bulk update so that BulkUpdateBegin never nests one and BulkUpdateEnd only
    ''' closes one it opened.
    ''' </summary>
    Private mBulkUpdateOpen As Boolean = False

    ''' <summary>Check the registry to say whether we can use the faster calls</summary>
    Public Function FastCallsAvailable(ByVal ObjMilestones As Object) As Boolean
        ' A Nothing chart returns False without caching, so a later call with a real chart still
        ' performs the check.
        If mFastCallsKnown Then Return mFastCalls
        If ObjMilestones Is Nothing Then Return False

        mFastCalls = False
        Try
            ' The integer setting defaults to 1, and any non-zero value counts as True here. Fast
            ' calls also need the chart's info text to contain "LastUsedLine=".
            If Getregistrysettinginteger("usefastcalls", "1") Then
                mFastCalls = InStr(ObjMilestones.GetChartInfo(), "LastUsedLine=") > 0
            End If
        Catch ex As Exception
            mFastCalls = False
        End Try

        mFastCallsKnown = True

        ' A logging failure is swallowed so the result, already cached, is still returned.
        Try
            Logthis2("Faster automation calls: " & If(mFastCalls, "in use", "not in use"), ObjMilestones)
        Catch ex As Exception
            ' Do nothing
        End Try

        Return mFastCalls
    End Function

    ''' <summary>
    ''' Caches False as the final answer, so every later TagRowCells call uses per-cell tagging and
    ''' BulkUpdateBegin stops opening updates.
    ''' </summary>
    Private Sub FastCallFailed(ByVal what As String, ByVal ex As Exception)
        mFastCalls = False
        mFastCallsKnown = True
        Logerrormessage(what & " failed, the older calls are used from here on: " & ex.Message, "FastCallFailed")
    End Sub

    ''' <summary>Tag the cells of this row, using the fastest possible calls</summary>
    Public Sub TagRowCells(ByVal ObjMilestones As Object,
                           ByVal row As Integer,
                           ByVal tag As String)
        If FastCallsAvailable(ObjMilestones) Then
            Try
                ' Appending an empty string turns a Nothing tag into an empty one.
                ObjMilestones.PutRowTag(row, tag & "")
                Exit Sub
            Catch ex As Exception
                FastCallFailed("PutRowTag", ex)
            End Try
        End If

        ' The per-cell path tags only columns 1 to 20.
        For col As Integer = 1 To 20
            ObjMilestones.putcelltag(row, col, tag)
        Next
    End Sub

    ''' <summary>Begin a bulk update</summary>
    Public Sub BulkUpdateBegin(ByVal ObjMilestones As Object)
        If mBulkUpdateOpen Then Return
        ' Without fast calls nothing is opened, and the flag stays False, so the matching
        ' BulkUpdateEnd is a no-op.
        If Not FastCallsAvailable(ObjMilestones) Then Return
        Try
            ObjMilestones.BeginBulkUpdate()
            mBulkUpdateOpen = True
        Catch ex As Exception
            FastCallFailed("BeginBulkUpdate", ex)
        End Try
    End Sub

    ''' <summary>End a bulk update when the caller is done making changes</summary>
    Public Sub BulkUpdateEnd(ByVal ObjMilestones As Object)
        If Not mBulkUpdateOpen Then Return
        ' The flag is cleared before the call, so a failing EndBulkUpdate does not leave the
        ' module believing an update is still open.
        mBulkUpdateOpen = False
        Try
            If ObjMilestones IsNot Nothing Then
                ObjMilestones.EndBulkUpdate()
            End If
        Catch ex As Exception
            Logerrormessage("E1 " & ex.Message, "BulkUpdateEnd")
        End Try
    End Sub


    ''' <summary>
    ''' Builds the row tag from the task's value for the field named by projectrefreshvariable. When
    ''' the build nickname is set, is not "none" in any case and is longer than two characters,
    ''' ",nickname" is appended, so "123" with nickname "PlanA" gives "123,PlanA".
    ''' </summary>
    Public Sub Putouttaskcelltags(ByRef currentrow As Integer, ByRef TS As Microsoft.Office.Interop.MSProject.Task, ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)
        Dim lastline As Integer
        Dim templine As String
        With ObjMilestones
            templine = GetTaskValue(TS, projectrefreshvariable, ObjProject, ObjMilestones)
            FNname = "putouttaskcelltags"
            Dim tempstr As String
            If LCase(nicknameforbuild) <> "none" And nicknameforbuild <> "" And Len(nicknameforbuild) > 2 Then
                tempstr = templine & "," & nicknameforbuild
            Else
                tempstr = templine
            End If
            ' The chart's reply is converted with 1 as the fallback value.
            lastline = SmartStringToInt(.getlastusedline, 1)
            ' A row of 0 means there is no row, and nothing is tagged.
            If currentrow <> 0 Then
                ' For a row beyond the last used line, ".." is written into column 1 before the
                ' row is tagged.
                If lastline < currentrow Then .putcell(currentrow, 1, "..")
                TagRowCells(ObjMilestones, currentrow, tempstr)
            End If
        End With
    End Sub
    ''' <summary>
    ''' For each row, this looks among the symbols that have text and picks the one with the
    ''' earliest date. Its SymbolTextPosition is set to 10. Errors on a single symbol are ignored,
    ''' and the logged count is of rows changed, not symbols.
    ''' </summary>
    Public Sub CenterStartTextOnBars(ByVal ObjMilestones As Object)
        Dim totalrows As Integer
        Dim changecount As Integer
        If Not ObjMilestones Is Nothing Then
            totalrows = 0
            changecount = 0

            Try

                With ObjMilestones
                    totalrows = .getnumberoflines()
                    Dim numberOfSymbolsInLine As Integer
                    For iRow As Integer = 1 To totalrows Step 1
                        Try
                            numberOfSymbolsInLine = .getnumberofsymbolsinline(iRow)
                        Catch ex As Exception
                            ' If the symbol count cannot be read, the row is skipped.
                            numberOfSymbolsInLine = 0
                        End Try
                        Dim firstEmbeddedStartColumn As Integer = 0
                        Dim firstEmbeddedStartDate As Date = Date.MaxValue
                        For iColumn As Integer = 1 To numberOfSymbolsInLine
                            Dim symboltext As String = ""
                            Try
                                symboltext = Trim(.getsymbolproperty(iRow, iColumn, "SymbolText") & "")
                            Catch ex As Exception
                            End Try

                            ' If the symbol text is empty then it's not an embedded start
                            If Len(symboltext) < 1 Then Continue For

                            ' Now check the date
                            Dim tempdate As String = ""
                            Try
                                tempdate = .getsymbolproperty(iRow, iColumn, "Date") & ""
                            Catch ex As Exception
                            End Try

                            ' An unreadable date becomes Date.MaxValue, so that symbol wins only
                            ' if no other text symbol has a real date.
                            Dim symboldate As Date = Date.MaxValue
                            If IsDate(tempdate) Then symboldate = CDate(tempdate)

                            ' The first text symbol seen is always taken, and later ones replace
                            ' it only when strictly earlier, so ties keep the lowest column.
                            ' Example: text symbols in column 2 and column 4, with column 4 dated
                            ' earlier, select column 4.
                            If firstEmbeddedStartColumn = 0 OrElse symboldate < firstEmbeddedStartDate Then
                                firstEmbeddedStartColumn = iColumn
                                firstEmbeddedStartDate = symboldate
                            End If
                        Next

                        If firstEmbeddedStartColumn > 0 Then
                            Try
                                .setsymbolproperty(iRow, firstEmbeddedStartColumn, "SymbolTextPosition", 10)
                                changecount += 1
                            Catch ex As Exception
                            End Try
                        End If
                    Next

                End With
            Catch ex As Exception
                Logerrormessage("E1 " & ex.Message, "CenterStartTextOnBars")
            End Try
            Logthis("start text centred on the bar for " & changecount & " of " & totalrows & " rows", "CenterStartTextOnBars", ObjMilestones)
        End If
    End Sub
    ''' <summary>
    ''' Keys are compared after FixedUpText, and an empty key returns False. The hidden list is
    ''' checked before the "milestones-" prefix, so "milestones-finishdatesrolledup" starts with the
    ''' prefix but still returns False.
    ''' </summary>
    Public Function IsMilestoneRollUpChart(ByVal key As String) As Boolean
        Dim tKey As String = FixedUpText(key & "")
        If Len(tKey) = 0 Then Return False
        If MilestoneRollUpHidden(tKey) Then Return False
        If tKey.StartsWith("milestones-") Then Return True
        Select Case tKey
            Case "finishdates" : Return True
            Case "finishdates+cost" : Return True
            Case "datecomparison" : Return True
            Case "datecomparison1" : Return True
            Case "projectreport" : Return True
            Case "finishdatesplusstatus" : Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' Any key not listed here returns False.
    ''' </summary>
    Public Function MilestoneRollUpHidden(ByVal key As String) As Boolean
        Dim tKey As String = FixedUpText(key & "")
        Select Case tKey
            Case "finishvsbaseline" : Return True
            Case "statuscodedfinishdates" : Return True
            Case "scatterchart" : Return True
            Case "zerodurationtasks" : Return True
            Case "finishdatesrolledup" : Return True
            Case "finishdatesscattered" : Return True
            Case "statuscodedfinishdatesscattered" : Return True
            Case "milestones-finishdatesscattered" : Return True
            Case "finishdatesrolleduptosummarylevel" : Return True
            Case "milestones-finishdatesrolledup" : Return True
            Case "milestones-finishdatesrolleduptosummarylevel" : Return True
            Case "finishvariance2" : Return True
            Case "slipchart" : Return True
        End Select
        Return False
    End Function

    Public Sub ApplyMilestoneRollUp(ByVal ObjMilestones As Object)
        Try
            ' Roll-up runs only when iRollUpMilestones is exactly 1, the template key qualifies
            ' and a chart exists.
            If iRollUpMilestones <> 1 Then Return
            If Not IsMilestoneRollUpChart(ptemplatename) Then Return
            If ObjMilestones Is Nothing Then Return

            With ObjMilestones
                .SetSummaryBarDisplay(2) ' SummaryZeroLengthAsAutomatic (so that they mimick the milestones)
                ' The scan must reach at least the largest of the current row, the current task
                ' and the number of imported tasks.
                Dim endRow As Integer = Math.Max(Math.Max(currentrow, currenttask), NTotalTasksImported)
                Dim irow As Integer = 0
                Dim nulls As Integer = 0
                Dim totalchangecount As Integer = 0
                Do
                    irow += 1
                    ' SmartStringToInt is called with 0 as its fallback value.
                    Dim numberOfSymbolsInLine As Integer = SmartStringToInt(.getnumberofsymbolsinline(irow), 0)

                    If numberOfSymbolsInLine > 0 Then
                        nulls = 0
                        For icolumn As Integer = 1 To numberOfSymbolsInLine
                            Try
                                .setsymbolproperty(irow, icolumn, "RollUpToSummaryBar", "On")
                            Catch ex As Exception
                            End Try
                        Next
                        ' Every symbol in the row is counted, including any whose property call
                        ' failed.
                        totalchangecount += numberOfSymbolsInLine
                    Else
                        nulls += 1
                    End If

                    ' The scan stops only once it is past endRow and the last 20 rows in a row
                    ' were empty. Example: with endRow 30 and rows 31 to 50 empty, it stops at row
                    ' 50. The loop test also caps it at row 5001.
                    If irow >= endRow AndAlso nulls >= 20 Then Exit Do
                Loop While irow <= 5000
                ' irow is the last row examined, including the trailing empty rows.
                Logthis("roll up symbols: " & totalchangecount & " symbols on " & irow & " rows",
                        "ApplyMilestoneRollUp", ObjMilestones)
            End With
        Catch ex As Exception
            Logerrormessage("E1", "ApplyMilestoneRollUp")
        End Try
    End Sub

    Public Sub RecomputeDateRanges(ByVal ObjMilestones As Object)
        ' The setting is read again on every call and stored in the shared ResetDates.
        ResetDates = Getregistrysettinginteger("ResetDates", "0")

        ' If this is an update then the date range is kept unless the registry setting says otherwise
        If InStr(LCase(ProjectInterfaceType), "refresh") > 0 AndAlso ResetDates <> 1 Then Exit Sub
        FNname = "RecomputeDateRanges"

        ' "refreshmulti" also contains "refresh", so it has already left above unless ResetDates
        ' is 1. This line makes it exit in that case too.
        If ProjectInterfaceType = "refreshmulti" Then Exit Sub

        ' Recompute the time range.  Don't do this for refreshmulti as the various re-orderings will destroy this ability to have a range outside the range of the primary task
        Try      ' might not be a gantt chart  - in which case ignore an error
            Dim tStartDate As Date = ProjectStartDate
            Dim tFinishDate As Date = ProjectFinishDate
            ' The chart's range is set from the shared project start and finish dates, formatted
            ' through the chart's short date format.
            ObjMilestones.setstartandenddates(FormatTheDateStringShort(ObjMilestones, tStartDate),
                                              FormatTheDateStringShort(ObjMilestones, tFinishDate))
            ObjMilestones.refresh()
        Catch ex1 As Exception
            Logerrormessage("E3", "RecomputeDateRanges")
        End Try
    End Sub

    ''' <summary>
    ''' Any error in reading or formatting the value returns an empty string, even if the raw value
    ''' was read successfully.
    ''' </summary>
    Public Function Getformattedsymbolornotetext(ByVal tsk As Microsoft.Office.Interop.MSProject.Task,
                                                 ByRef whichvalue As String, ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object) As String
        Dim r As String = ""
        Try
            Dim raw As String = GetTaskValue(tsk, whichvalue, ObjProject, ObjMilestones)
            r = FormatSymbolText(raw, whichvalue)
        Catch
        End Try
        Return r
    End Function

End Module

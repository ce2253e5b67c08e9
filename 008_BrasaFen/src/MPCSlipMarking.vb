Option Explicit On
Option Infer Off

Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCWizFns
Imports BrasaFen.MPCRefreshAux

Public Module MPCSlipMarking

    ' Setting strings used by MPCRefreshAux for the process of "refreshing" a Miles file when new data are read in.

    Public SlipAction As String = "report"      ' How to denote milestones that are late. Could be "report", "restyle", "anchor", or "baseline". Overridden by Handle Slips value.
    Public SlipDateField As String = "any"      ' Only check for slips for this one date field.
    Public SlipNewSymbol As Integer = 0         ' Repace late milestones with this symbol type (in range 1..64).
    Public SlipAnchorSymbol As Integer = 0      ' If slip anchor used, milestone is replaced by this symbol (in range 1..64).
    Public SlipAnchorConnector As Integer = 1   ' Connector type for new original symbol connected back to the SlipNewSymbol.
    Public SlipColor As Integer = 0             ' If effected milestones are to be recolored. Set to 0 for no action. Otherwise this must be a number from 1..9 or 16.


    Public nSlipsMarked As Integer = 0  ' Counter helps info msgs on reporting.

    Public Sub LoadSlipSettings()
        Try
            SlipAction = LCase(Trim(Getregistrysetting("slipaction", "report") & ""))
            ' Empty, "highlight" and "annotate" are all treated as "report".
            If Len(SlipAction) < 1 OrElse SlipAction = "highlight" OrElse SlipAction = "annotate" Then SlipAction = "report"
            ' A handleslips value of 0 forces report mode whatever slipaction says.
            If Getregistrysettinginteger("handleslips", "1") = 0 Then SlipAction = "report"

            SlipDateField = FixedUpText(Getregistrysetting("slipdatefield", "any") & "")
            If Len(SlipDateField) < 1 OrElse SlipDateField = "anydatefield" Then SlipDateField = "any"

            SlipNewSymbol = Getregistrysettinginteger("slipnewsymbol", "0") ' Repace late milestones with this symbol type (in range 1..64).
            SlipAnchorSymbol = Getregistrysettinginteger("slipanchorsymbol", "0") ' If slip anchor used, milestone is replaced by this symbol (in range 1..64).
            SlipAnchorConnector = Getregistrysettinginteger("slipanchorconnector", "1") ' Connector type for new original symbol connected back to the SlipNewSymbol.

            SlipColor = Getregistrysettinginteger("slipcolor", "0")
        Catch ex As Exception
            ' Only the action is reset. Settings read before the failure keep their new values.
            SlipAction = "report"
        End Try
        nSlipsMarked = 0

        mQueue.Clear()

    End Sub

    ''' <summary>
    ''' One deferred anchor or baseline copy of a milestone at its original date and time.
    ''' </summary>
    Private Structure SlipSymbol
        Public Row As Integer
        Public Uid As String
        Public DateType As String
        Public OldDate As String
        Public Hour As Integer
        Public Minute As Integer
        Public SymbolType As Integer
        Public Connect As Boolean
        Public Connector As Integer
    End Structure

    Private mQueue As New List(Of SlipSymbol)

    Private Sub TagParts(ByVal row As Integer, ByVal sym As Integer, ByVal ObjMilestones As Object,
                         ByRef uid As String, ByRef datetype As String)
        uid = ""
        datetype = ""
        Try
            ' The tag is read as "uid,datetype". Missing parts, or a failed read, leave them
            ' empty, and an empty datetype only matches when SlipDateField is "any".
            Dim temp As String = Trim(CStr(ObjMilestones.GetSymbolProperty(row, sym, "symboltag")) & "")
            Dim parts() As String = Split(FixedUpText(temp), ",")
            If UBound(parts) >= 0 Then uid = parts(0)
            If UBound(parts) >= 1 Then datetype = parts(1)
        Catch ex As Exception

        End Try


    End Sub

    Private Function AppliesTo(ByVal datetype As String) As Boolean
        If SlipDateField = "any" Then Return True
        Return FixedUpText(datetype & "") = SlipDateField
    End Function

    Public Sub MarkSlip(ByVal row As Integer, ByVal sym As Integer, ByVal olddate As String, ByVal newdate As String,
                        ByVal oldhour As String, ByVal oldminute As String, ByVal ObjMilestones As Object)
        ' In report mode nothing is counted here, so nSlipsMarked stays 0.
        If SlipAction = "report" Then Exit Sub  ' Reporting is dealt with separately
        If ObjMilestones Is Nothing Then Exit Sub
        If Not IsDate(olddate) OrElse Not IsDate(newdate) Then Exit Sub
        Dim uid As String = ""
        Dim datetype As String = ""
        TagParts(row, sym, ObjMilestones, uid, datetype)
        If Not AppliesTo(datetype) Then Exit Sub

        ' Days from the old date to the new one, e.g. 1 Mar to 4 Mar gives 3. Only the calendar
        ' day counts, so a time-only change gives 0 and is not marked.
        Dim slipdays As Integer = DateDiff(DateInterval.Day, CDate(olddate), CDate(newdate))
        If slipdays = 0 Then Exit Sub   ' NB could be negative, indicating forward slip

        Try
            ' Perform action that changes slipping symbols
            Select Case SlipAction
                Case "restyle"
                    If SlipNewSymbol >= 1 AndAlso SlipNewSymbol <= 64 Then
                        Dim temp As String = ""
                        Dim tempPosition As String = ""
                        Try
                            tempPosition = CStr(ObjMilestones.GetSymbolProperty(row, sym, "SymbolTextPosition")) & ""
                        Catch ex As Exception

                        End Try
                        Try
                            temp = CStr(ObjMilestones.GetSymbolProperty(row, sym, "VerticalLevel2")) & ""
                        Catch ex As Exception

                        End Try
                        ' VerticalLevel2 and SymbolTextPosition are read before the type change
                        ' and written back after, so the symbol keeps its values under the new
                        ' type.
                        ObjMilestones.SetSymbolProperty(row, sym, "SymbolType", SlipNewSymbol)
                        If Len(temp) > 0 Then
                            Try
                                ObjMilestones.SetSymbolProperty(row, sym, "VerticalLevel2", SmartStringToInt(temp, 0))
                            Catch ex As Exception

                            End Try
                        End If
                        If Len(tempPosition) > 0 Then
                            Try
                                ObjMilestones.SetSymbolProperty(row, sym, "SymbolTextPosition", SmartStringToInt(tempPosition, 0))
                            Catch ex As Exception

                            End Try
                        End If
                        Try
                            ObjMilestones.SetSymbolProperty(row, sym, "SymbolDatePosition", 13)
                        Catch ex As Exception

                        End Try
                    End If
                ' Entries stay in mQueue until LoadSlipSettings clears it, so settings must be
                ' loaded before each refresh or earlier slips are queued again.
                Case "anchor", "baseline"   ' This is the one action that defers its changes until later
                    Dim temp As New SlipSymbol
                    temp.Row = row
                    temp.Uid = uid
                    temp.DateType = datetype
                    temp.OldDate = olddate
                    ' An unparsable hour defaults to midday and an unparsable minute to zero.
                    temp.Hour = SmartStringToInt(oldhour, 12)
                    temp.Minute = SmartStringToInt(oldminute, 0)
                    Dim tempval1 As Integer = SmartStringToInt(ObjMilestones.GetSymbolProperty(row, sym, "SymbolType"), 1)
                    If SlipAction = "anchor" Then ' create links from a new symbol back to the original
                        ' An out-of-range anchor symbol falls back to the current type, and a
                        ' connector outside 1..32 falls back to 1.
                        temp.SymbolType = If(SlipAnchorSymbol >= 1 AndAlso SlipAnchorSymbol <= 64,
                            SlipAnchorSymbol, tempval1)
                        temp.Connector = If(SlipAnchorConnector >= 1 AndAlso SlipAnchorConnector <= 32,
                            SlipAnchorConnector, 1)
                        temp.Connect = True
                    Else    ' baseline: no links
                        ' Baseline uses SlipNewSymbol if valid, else the current type plus 2 while
                        ' that stays within 64; e.g. type 5 becomes 7, but type 63 stays 63.
                        temp.SymbolType = If(SlipNewSymbol >= 1 AndAlso SlipNewSymbol <= 64,
                            SlipNewSymbol, If(tempval1 + 2 <= 64, tempval1 + 2, tempval1))
                        temp.Connect = False
                    End If
                    mQueue.Add(temp)
            End Select
            ' Colour, count and report line also run for restyle when SlipNewSymbol is out of
            ' range and nothing was restyled.
            If SlipColor <> 0 Then
                ' Optionally, change color (straightforward)
                ObjMilestones.SetSymbolProperty(row, sym, "SymbolColor", SlipColor)
            End If
            ' If any step above throws, the slip is not counted or reported, though an anchor or
            ' baseline entry may already be queued.
            nSlipsMarked += 1
            Dim rline As String = "   slip of " & slipdays & " d marked (" & SlipAction & "): " & olddate & " -> " & newdate
            WriteOutRefreshRecord(rline, ObjMilestones)
        Catch ex As Exception
            Dim temp As String = "E1 " & ex.Message
            Logerrormessage(temp, "MarkSlip")
        End Try

    End Sub

    Private Function SlipName(ByVal uid As String, ByVal datetype As String) As String
        Return "slip:" & uid & ":" & datetype
    End Function
End Module

Option Explicit On
Option Infer On

Imports Microsoft.Office.Interop

Public Module MPCIconField

    ' Icon field templates: selected cells are rendered as icons taken from a chosen custom field.

    Public Function IconTemplate(ByVal templatekey As String) As Boolean

        ' A Nothing key is treated as "", which matches no case.
        Select Case MPCWizFns.FixedUpText(If(templatekey, ""))

            Case "finishdates", "finishdatesrolledup", "presentationtimeline", "birdsonthewire",
                 "finishdatesscattered", "statuscodedfinishdatesscattered"
                Return True

            Case "milestones-finishdates", "milestones-finishdatesscattered", "summary-presentationtimeline",
                 "milestones-finishdatesrolledup", "milestones-finishdatesrolleduptosummarylevel"
                Return True

            Case Else
                Return False

        End Select

    End Function

    Public Function IconCodedTemplate(ByVal templatekey As String) As Boolean

        Select Case MPCWizFns.FixedUpText(If(templatekey, ""))

            ' "birdsonthewire" also counts in IconTemplate.
            Case "codedfinishdates", "codedstatusfinishdates", "codedpresentationtimeline", "birdsonthewire"
                Return True

            Case Else
                Return False

        End Select

    End Function

    'each selected cell's Symbol Type is the icon assigned from the chosen custom field's value.
    'The value-to-symbol lookup persists across later sets of objects until it is cleared.

    'up to IconMaxSymbols icons can be assigned before the rest keep the plain symbol
    'symbol index 31 is the percentage-complete symbol; icons skip it
    Public Const IconFirstSymbol As Integer = 7
    Public Const IconPercentSymbol As Integer = 31
    Public Const IconMaxSymbols As Integer = 57

    'the field's distinct values get icons first come first served (value -> symbol index)
    Private mIconSymbolOf As Dictionary(Of String, Integer) = Nothing

    'the icon text-position cycle
    Private ReadOnly IconTextCycle As Integer() = {2, 5, 8, 4, 7}
    Private mIconLevelToggle As Integer = 0

    'the icon field is recorded on the chart object's tag as a member with this prefix
    Public Const IconTagPrefix As String = "iconfield="

    'the assignment's source field
    Private mIconField As String = ""

    Public Sub ClearIconToolbox()

        mIconSymbolOf = Nothing
        mIconField = ""
        mIconLevelToggle = 0

    End Sub

    'alternates a symbol's vertical level and text position; earlier versions error - caught
    Public Sub AlternateIconLevel(ByVal ObjMilestones As Object, row As Integer, symbolIndex As Integer)

        ' The position cycles through 5 entries; for example the 6th call uses 2 again. The count
        ' restarts at ClearIconToolbox.
        Dim IconText As Integer = IconTextCycle(mIconLevelToggle Mod IconTextCycle.Length)
        mIconLevelToggle += 1

        Try
            ObjMilestones.setsymbolproperty(row, symbolIndex, "VerticalLevel2", 1)
        Catch ex As Exception
        End Try

        ' Kept in a separate Try so a failed vertical level does not skip the text position.
        Try
            ObjMilestones.setsymbolproperty(row, symbolIndex, "SymbolTextPosition", IconText)
        Catch ex As Exception
            'earlier versions just lack the text position
        End Try

    End Sub

    Public Function IsRolledUpFinishDates(ByVal templatekey As String) As Boolean

        Select Case MPCWizFns.FixedUpText(If(templatekey, ""))

            Case "finishdatesrolledup", "milestones-finishdatesrolledup", "milestones-finishdatesrolleduptosummarylevel",
                 "finishdatesrolleduptosummarylevel"
                Return True

            Case Else
                Return False

        End Select

    End Function

    'assign a toolbox symbol to each distinct value of the icon field over the project's tasks.
    'The field is the explicit one when given, else the registry value under regkey.
    Public Sub SetUpIconToolbox(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object,
                                Optional ByVal regkey As String = "projecticonfield",
                                Optional ByVal explicitField As String = "")

        ' Clears first so every early exit below leaves no assignment and IconFieldInUse returns
        ' "".
        ClearIconToolbox()

        If bIsFileXML Then
            Exit Sub
        End If

        If ObjProject Is Nothing OrElse ObjMilestones Is Nothing Then
            Exit Sub
        End If

        ' An explicit field wins over the registry setting.
        Dim IconField As String = If(Len(Trim(If(explicitField, ""))) > 0,
                                     Trim(explicitField),
                                     Trim(If(Getregistrysetting(regkey, ""), "")))

        ' "(none)" turns icons off, in any letter case.
        If Len(IconField) < 1 OrElse LCase(IconField) = "(none)" Then
            Exit Sub
        End If

        Dim ValueField As String = FixedUpText(IconField)

        Try
            Dim NewIconSymbolOf As New Dictionary(Of String, Integer)(StringComparer.Ordinal)

            For Each Task As MSProject.Task In ObjProject.Tasks
                If Task IsNot Nothing Then
                    Dim TaskValue As String = ""

                    Try
                        ' A value that cannot be read counts as empty, so that task gets no icon.
                        TaskValue = Trim(GetTaskValue(Task, (ValueField), ObjProject, ObjMilestones))
                    Catch ex As Exception
                        'assume invalid
                    End Try

                    ' Empty values get no icon, and a repeated value keeps the symbol of its first
                    ' task; keys are compared ordinally, so "Red" and "red" are two values.
                    If Len(TaskValue) >= 1 AndAlso Not (NewIconSymbolOf.ContainsKey(TaskValue)) Then
                        ' At 57 values the scan stops for all remaining tasks; values already
                        ' assigned keep their symbols.
                        If NewIconSymbolOf.Count >= IconMaxSymbols Then
                            Logerrormessage("more than " & IconMaxSymbols & " distinct icons; the rest keep the plain symbol", "SetUpIconToolbox")
                            Exit For
                        End If

                        ' Indices run from 7 and skip the percentage symbol 31: the 24th value
                        ' (count 23) gets 30, the 25th gets 32, and the 57th (count 56) gets 64,
                        ' the highest index RefreshSymbolIcon accepts.
                        Dim symbolIndex As Integer = IconFirstSymbol + NewIconSymbolOf.Count
                        If symbolIndex >= IconPercentSymbol Then
                            symbolIndex += 1
                        End If

                        NewIconSymbolOf(TaskValue) = symbolIndex

                        Try
                            With ObjMilestones
                                .SetToolboxSymbolProperty(symbolIndex, "Type", 28)
                                .SetToolboxSymbolProperty(symbolIndex, "DatePosition", 13)
                                .SetToolboxSymbolProperty(symbolIndex, "DateBack", "Transparent")
                                .SetToolboxSymbolProperty(symbolIndex, "TextBack", "Transparent")
                                .SetToolboxSymbolProperty(symbolIndex, "Usage", "Normal")
                                ' Count is already incremented here, so the 1st, 3rd, 5th...
                                ' symbols get text position 2 and the rest get 3.
                                .SetToolboxSymbolProperty(symbolIndex, "TextPosition", If(NewIconSymbolOf.Count Mod 2 = 1, 2, 3))
                                'the icon is the symbol's letter mark
                                .SetToolboxSymbolProperty(symbolIndex, "LetterMark", IconMarkText(TaskValue))
                            End With

                            Logthis2("icon field: toolbox symbol " & symbolIndex & " = " & IconCodePoints(IconMarkText(TaskValue)) & " (" & IconMarkText(TaskValue).Length & " UTF-16 unit(s) sent; field " & IconCodePoints(TaskValue) & ")", ObjMilestones)
                        Catch ex As Exception
                            Logerrormessage("E2 symbol " & symbolIndex, "SetUpIconToolbox")
                        End Try
                    End If
                End If
            Next

            ' The new lookup is published only after the whole scan and only when it holds a
            ' value, so a failed or empty scan leaves the cleared state.
            If NewIconSymbolOf.Count > 0 Then
                mIconSymbolOf = NewIconSymbolOf
                mIconField = ValueField

                ' The connector changes only for coded presentation timelines and coded
                ' birdsonthewire charts that received icons.
                If FixedUpText(If(ptemplatename, "")) = "codedpresentationtimeline" OrElse (FixedUpText(If(ptemplatename, "")) = "birdsonthewire" AndAlso WhichMain = "coded") Then

                    Try
                        ObjMilestones.SetToolboxHorizontalConnectorProperty(3, "Type", 7)
                    Catch ex As Exception
                        Logerrormessage("E4 connector", "SetUpIconToolbox")
                    End Try
                End If
            End If

        Catch ex As Exception
            Logerrormessage("E1", "SetUpIconToolbox")
        End Try

    End Sub

    'the icon field in use now; nothing when no assignment exists
    Public Function IconFieldInUse() As String

        If mIconSymbolOf Is Nothing Then
            Return ""
        End If

        Return Trim(If(mIconField, ""))

    End Function

    'the icon field recorded on the chart object's tag (the "iconfield=" token);
    '"" when there is none or anything goes wrong
    Public Function IconFieldFromChartTag(ByVal ObjMilestones As Object) As String

        Try
            ' The tag is split on commas; appending "" turns a Nothing tag into an empty string.
            For Each token As String In Split(CStr(ObjMilestones.getexpandedscheduletag) & "", ",")
                token = Trim(token & "")
                ' The prefix is matched in any case, and the first matching token wins.
                If LCase(Left(token, Len(IconTagPrefix))) = IconTagPrefix Then
                    Return Trim(Mid(token, Len(IconTagPrefix) + 1))
                End If
            Next

        Catch ex As Exception
            'anything wrong simply finds no field
        End Try

        Return ""

    End Function

    'before a refresh: rebuild the icon toolbox from the object's own tagged field,
    'or clear it when the object carries none
    Public Sub PrepareIconsForRefresh(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)

        Dim ObjectIconField As String = IconFieldFromChartTag(ObjMilestones)

        ' An untagged chart clears the lookup so icons from an earlier chart do not carry into
        ' this refresh.
        If Len(ObjectIconField) < 1 Then
            ClearIconToolbox()
            Exit Sub
        End If

        SetUpIconToolbox(ObjProject, ObjMilestones, explicitField:=ObjectIconField)
        Logthis2("refresh: icon toolbox rebuilt for field " & ObjectIconField, ObjMilestones)

    End Sub

    'set one cell's symbol to the icon of its task's current value in the field;
    'symbols outside the icon range are left unchanged
    Public Sub RefreshSymbolIcon(ByVal ObjMilestones As Object, ByVal mlstask As Integer, ByVal nsym As Integer,
                                 ByVal tsk As MSProject.Task, ByVal ObjProject As MSProject.Project)

        If mIconSymbolOf Is Nothing OrElse tsk Is Nothing Then
            Exit Sub
        End If

        Try
            Dim CurrentSymbol As Integer = SmartStringToInt(CStr(ObjMilestones.getsymbolproperty(mlstask, nsym, "SymbolType")), 0)

            ' Only symbols in the icon range 7..64, minus 31, are remapped; other symbols are left
            ' as they are.
            If CurrentSymbol >= IconFirstSymbol AndAlso CurrentSymbol <> IconPercentSymbol AndAlso CurrentSymbol <= 64 Then
                Dim IconSymbolIndex As Integer = IconSymbolForTask(tsk, CurrentSymbol, ObjProject, ObjMilestones)

                ' When the value has no icon, the fallback is the current symbol, so nothing is
                ' written.
                If IconSymbolIndex <> CurrentSymbol Then
                    ObjMilestones.setsymbolproperty(mlstask, nsym, "SymbolType", IconSymbolIndex)
                End If
            End If
        Catch ex As Exception
            Logerrormessage("E1", "RefreshSymbolIcon")
        End Try

    End Sub

    'the icon for a task's value: the value's assigned symbol, else the given fallback
    Public Function IconSymbolForTask(ByVal tsk As MSProject.Task, ByVal fallback As Integer,
                                      ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As Integer

        Dim TaskValue As String

        If mIconSymbolOf Is Nothing OrElse Len(mIconField) < 1 OrElse tsk Is Nothing Then
            Return fallback
        End If

        Try
            TaskValue = Trim(GetTaskValue(tsk, (mIconField), ObjProject, ObjMilestones))

            Dim assignedSymbol As Integer

            ' The value is trimmed as it was when the lookup was built, so keys match.
            If Len(TaskValue) > 0 AndAlso mIconSymbolOf.TryGetValue(TaskValue, assignedSymbol) Then
                Return assignedSymbol
            End If
        Catch ex As Exception
            'fall back below
        End Try

        Return fallback

    End Function

    'debug descriptor of the icon field's value on one task ("" when no icon field is set)
    Public Function IconValueForTask(ByVal tsk As MSProject.Task, ByVal ObjProject As MSProject.Project,
                                     ByVal ObjMilestones As Object) As String

        If Len(mIconField) < 1 OrElse tsk Is Nothing Then
            Return ""
        End If

        Try
            Return IconCodePoints(Trim(GetTaskValue(tsk, (mIconField), ObjProject, ObjMilestones)))
        Catch ex As Exception
            ' A read error comes back as text, not as an exception.
            Return "(error " & ex.Message & ")"
        End Try

    End Function

    'the character mark the icon symbol is entered with: the field's value without variation
    'selectors, cut to its first code point (a flag's two regional indicators are kept together);
    'a single character from U+2000 upwards gets the emoji presentation selector
    Private Function IconMarkText(ByVal icon As String) As String

        ' Variation selectors are removed before cutting, so a selector is never taken as the kept
        ' character.
        Dim s As String = If(icon, "").Replace(ChrW(&HFE0F), "").Replace(ChrW(&HFE0E), "")

        If s.Length < 1 Then
            Return s
        End If

        'the base occupies one code point (two UTF-16 units when a surrogate pair)
        Dim keep As Integer = If(Char.IsSurrogatePair(s, 0), 2, 1)

        'two regional indicators are a country flag - keep uncut
        If keep = 2 AndAlso s.Length >= 4 AndAlso Char.IsSurrogatePair(s, 2) AndAlso
           IsRegionalIndicator(s, 0) AndAlso IsRegionalIndicator(s, 2) Then
            ' Two regional indicators are four UTF-16 units; "ABC" would still be cut to "A".
            keep = 4
        End If

        ' keep never exceeds s.Length: 2 only for a surrogate pair and 4 only when s has at least
        ' four units.
        s = s.Substring(0, keep)

        ' A lone BMP character from U+2000 upwards gets U+FE0F; for example U+2714 becomes U+2714
        ' U+FE0F, while "A" stays "A".
        If s.Length = 1 AndAlso AscW(s) >= &H2000 Then
            s &= ChrW(&HFE0F)
        End If

        Return s

    End Function

    'a surrogate-pair code point is a regional indicator (a country flag half)
    Private Function IsRegionalIndicator(ByVal s As String, ByVal i As Integer) As Boolean

        Try
            ' A lone surrogate makes ConvertToUtf32 throw, which reads as not a regional
            ' indicator.
            Dim cp As Integer = Char.ConvertToUtf32(s, i)
            Return cp >= &H1F1E6 AndAlso cp <= &H1F1FF
        Catch ex As Exception
            Return False
        End Try

    End Function

    'the code points of a string as "U+hhhh" pieces; a lone surrogate is marked with "?"
    Private Function IconCodePoints(ByVal s As String) As String

        Dim pieces As New List(Of String)
        Dim i As Integer = 0

        While i < s.Length
            Try
                pieces.Add("U+" & Hex(Char.ConvertToUtf32(s, i)).PadLeft(4, "0"c))
                i += If(Char.IsSurrogatePair(s, i), 2, 1)
            Catch ex As Exception
                ' A lone surrogate is listed on its own and stepped over by one unit, so the loop
                ' always advances.
                pieces.Add("U+" & Hex(AscW(s.Chars(i))).PadLeft(4, "0"c) & "?")
                i += 1
            End Try
        End While

        Return String.Join(" ", pieces.ToArray)

    End Function

End Module

Imports System.Drawing
Imports Microsoft.Office.Interop

Public Module MPCCodedFunctions
    Public codedsymbolsandbarsRowNumber As String
    Public codedsymbolsandbarsSymbology As String
    Public codedsymbolsandbarsToolbox As String
    Public codedsymbolsandbarsStatusField As String
    Public codedsymbolsDropDown2 As String
    Public codedsymbolsDropDown3 As String
    Public codedsymbolsDropDown4 As String
    Public codedsymbolsDropDown5 As String
    Public codedsymbolsDropDown6 As String
    Public codedsymbolsDropDown7 As String

    Public CodeFieldforDynamicRollup As String
    Public CompareCodeLength As Integer
    Public Const FinishDateSpreadRefAreaHeight As Double = 0.0#
    ''' <summary>
    ''' At this symbol size the table percentages apply unchanged.
    ''' </summary>
    Public Const FinishDateSpreadRefSymbolSize As Double = 0.9#
    Public CurrentGlobalSymbolSize As Double = 0.0#
    Public ListOfCodedSets(50) As String
    Public codedcolor(200) As Integer
    Public codedtitle(200) As String
    Public codedcode(200) As String
    Public codedsymbology(200) As String
    Public codedmilestonesrow(200) As Integer
    Public codedtoolboxrow(200) As Integer
    ''' <summary>
    ''' Eleven levels. Every non-zero offset appears once with each sign, so the cycle sums to 0 and
    ''' stays balanced around level 0.
    ''' </summary>
    Public ReadOnly FinishDateCycle() As Integer =
        {0, 2, -2, 4, -4, 5, -5, 3, -3, 1, -1}
    ''' <summary>
    ''' Row counts and percentages pair by index. Both tables must keep the same length, and the
    ''' rows must rise for the interpolation below to hold.
    ''' </summary>
    Private ReadOnly FinishDateSpreadRows() As Integer =
        {4, 5, 7, 10, 13, 15, 20}
    Private ReadOnly FinishDateSpreadPct() As Integer =
        {100, 80, 60, 35, 33, 20, 10}
    ''' <summary>
    ''' Each entry is a packed ARGB integer with alpha 255, so the high bit is set and the stored
    ''' values are negative.
    ''' </summary>
    Private ReadOnly SwimLanePalette() As Integer =
        {Color.FromArgb(255, 255, 255, 216).ToArgb(),
         Color.FromArgb(255, 181, 234, 215).ToArgb(),
         Color.FromArgb(255, 221, 221, 255).ToArgb(),
         Color.FromArgb(255, 230, 222, 189).ToArgb(),
         Color.FromArgb(255, 239, 199, 202).ToArgb(),
         Color.FromArgb(255, 255, 222, 189).ToArgb(),
    Color.FromArgb(255, 227, 227, 227).ToArgb()}

    ' Resource-name code field support: a codefield value may hold one or more pool
    ' members, comma-separated. Group members render "<member>[min-max]" - we read only
    ' the part before the first "[". CodeValueForTask returns the first member,
    ' CodeValuesInField all members on the task.
    Public Function IsResourceNamesCodeField(ByVal field As String) As Boolean
        Dim f As String = FixedUpText(If(field, ""))
        Return (f = "resourcenames") OrElse (f = "resourcegroup")
    End Function

    Public Function CodeValuesInField(ByVal value As String, ByVal field As String) As String()
        If Not IsResourceNamesCodeField(field) Then
            ' Other fields yield exactly one element, which may be "".
            Return New String() {Trim(If(value, ""))}
        End If
        Dim list As New List(Of String)
        ' Each comma-separated member is cut at its first "[" and trimmed, so "A[1-3], B" gives
        ' {"A", "B"}. Blank members are dropped, so empty input gives an empty array.
        For Each part In Split(If(value, ""), ",")
            Dim p As String = part
            Dim bracket As Integer = InStr(p, "[")
            If bracket > 0 Then p = Left(p, bracket - 1)
            p = Trim(p)
            If Len(p) > 0 Then list.Add(p)
        Next
        Return list.ToArray()
    End Function

    Public Function CodeValueForTask(ByVal tsk As MSProject.Task,
            ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As String
        Dim raw As String = GetTaskValue(tsk, CodeFieldforDynamicRollup, ObjProject, ObjMilestones)
        If IsResourceNamesCodeField(CodeFieldforDynamicRollup) Then
            Dim vals() As String = CodeValuesInField(raw, CodeFieldforDynamicRollup)
            ' Only the first member is used; no members gives "".
            Return If(vals.Length > 0, vals(0), "")
        End If
        Return If(raw, "")
    End Function
    Public Sub SaveAllCodeSettingsToRegistry()
        FNname = "SaveAllCodeSettingsToRegistry"
        Dim key As String
        Dim value As String
        Dim n As Integer

        ' Determine how many codes are actually defined (highest non-empty slot).
        Try
            ' n is the highest non-empty slot, not the number of codes. Codes in slots 1 and 3
            ' give n = 3 and "3,A,,C", so the code in slot 3 comes back in slot 3.
            n = 0
            For j = 1 To 200
                If Len(Trim(codedcode(j))) > 0 Then n = j
            Next

            ' Each key holds "count,v1,...,vn". The count sits at index 0 so that after Split
            ' element j is slot j. A comma inside a value would shift every later slot by one on
            ' reading.
            key = "codedcode" : value = PackCodedStrings(codedcode, n) : Saveregistrysetting(key, value)
            key = "codedtitle" : value = PackCodedStrings(codedtitle, n) : Saveregistrysetting(key, value)
            key = "codedsymbology" : value = PackCodedStrings(codedsymbology, n) : Saveregistrysetting(key, value)
            key = "codedtoolbox" : value = PackCodedInts(codedtoolboxrow, n) : Saveregistrysetting(key, value)
            key = "codedcolor" : value = PackCodedInts(codedcolor, n) : Saveregistrysetting(key, value)

            ' One-time cleanup: once the combined format has been saved, clear the old
            ' per-slot numbered keys so they cannot shadow the combined format.
            key = "codedkeyscombined"
            ' The old per-slot keys are deleted only while this flag is not "yes". The flag is
            ' written after the deletes. DeleteOldNumberedCodeKeys swallows its own errors, so the
            ' flag is set even when some deletes failed.
            If Getregistrysetting(key, "no") <> "yes" Then
                DeleteOldNumberedCodeKeys()
                Saveregistrysetting(key, "yes")
            End If
        Catch exe As Exception
            value = "E1"
            Logerrormessage(value, "savecodedselect2codesettings")
        End Try
    End Sub

    Private Function PackCodedStrings(ByVal arr() As String, ByVal count As Integer) As String
        Dim b As New System.Text.StringBuilder()
        b.Append(CStr(count))
        For j = 1 To count
            b.Append(",")
            ' A null entry is written as an empty field so positions stay aligned with the other
            ' packed keys.
            If arr(j) IsNot Nothing Then b.Append(arr(j))
        Next
        Return b.ToString()
    End Function

    Private Function PackCodedInts(ByVal arr() As Integer, ByVal count As Integer) As String
        Dim b As New System.Text.StringBuilder()
        b.Append(CStr(count))
        For j = 1 To count
            b.Append(",")
            b.Append(CStr(arr(j)))
        Next
        Return b.ToString()
    End Function

    Public Sub GetAllCodeSettingsFromRegistry()
        FNname = "GetAllCodeSettingsFromRegistry"
        Dim key As String
        Dim dflt As String
        Dim aC() As String
        Dim aT() As String
        Dim aSym() As String
        Dim aX() As String
        Dim aL() As String
        Try
            ' A missing key defaults to "0", which splits to a single element. CodedPart then
            ' returns the default for every slot, so all 200 slots are cleared (toolbox row 1,
            ' colour 0).
            key = "codedcode" : dflt = "0" : aC = Split(Getregistrysetting(key, dflt), ",")
            key = "codedtitle" : dflt = "0" : aT = Split(Getregistrysetting(key, dflt), ",")
            key = "codedsymbology" : dflt = "0" : aSym = Split(Getregistrysetting(key, dflt), ",")
            key = "codedtoolbox" : dflt = "0" : aX = Split(Getregistrysetting(key, dflt), ",")
            key = "codedcolor" : dflt = "0" : aL = Split(Getregistrysetting(key, dflt), ",")

            ' All 200 slots are rewritten, so slots beyond the stored count are reset rather than
            ' kept from earlier data.
            For r = 1 To 200
                codedcode(r) = CodedPart(aC, r, "")
                codedtitle(r) = CodedPart(aT, r, "")
                codedsymbology(r) = CodedPart(aSym, r, "")
                codedtoolboxrow(r) = SmartStringToInt(CodedPart(aX, r, "1"), 1)
                codedcolor(r) = SmartStringToInt(CodedPart(aL, r, "0"), 0)
            Next
        Catch exe As Exception
            key = "E1"
            Logerrormessage(key, "GetAllCodeSettingsFromRegistry")
        End Try
    End Sub

    Private Function CodedPart(ByVal parts() As String, ByVal n As Integer, ByVal def As String) As String
        ' Index 0 holds the count and is never returned. The stored count itself is not used; the
        ' element count decides, and any slot past the end gets the default.
        If n >= 1 AndAlso n < parts.Length Then Return parts(n)
        Return def
    End Function

    Private Sub DeleteOldNumberedCodeKeys()
        Try
            Dim bases() As String = {"codedcode", "codedtitle", "codedsymbology", "codedtoolbox", "codedcolor"}
            For Each b In bases
                For i = 1 To 200
                    Deleteregistrysetting(b & CStr(i))
                Next
            Next
        Catch exe As Exception
            ' Best-effort cleanup; failures here are non-fatal.
        End Try
    End Sub

    Public Sub Deletefilter(ByVal currentfilter As String)
        Dim k As Integer
        Dim kk As Integer
        For k = 1 To 49
            ' Exact, case-sensitive match. An unknown name leaves the list and the registry
            ' unchanged.
            If ListOfCodedSets(k) = currentfilter Then
                kk = k
                GoTo foundfilter
            End If
        Next
        Exit Sub
foundfilter:
        If kk < 49 Then
            ' Later names move down one slot to close the gap.
            For k = kk To 48
                ListOfCodedSets(k) = ListOfCodedSets(k + 1)
            Next
            ListOfCodedSets(49) = ""
        Else
            ListOfCodedSets(kk) = ""
        End If
        For k = 1 To 49
            If Len(ListOfCodedSets(k)) < 1 Then
                kk = k
                GoTo foundend
            End If
        Next
        Exit Sub
foundend:
        Dim pastr As String
        pastr = ListOfCodedSets(1)
        If kk >= 2 Then
            For k = 2 To kk
                pastr = pastr & "," & ListOfCodedSets(k)
            Next
            Dim key As String = "codedsavedsets"
            Call Saveregistrysetting(key, pastr)
        End If
    End Sub
    Public Sub FilterGetSetGet(ByVal getset As Integer, ByVal currentfilter As String)
        ' used to Get current filter with all current selected codes and thier grouped settings for each code
        ' also 2 avoid the limitations of the original chevron33 we have appended extra arrays for new code settings  

        Dim k As Integer
        Dim thisfilter(190) As String
        FNname = "Filtergetsetget"
        Try
            Select Case getset
                Case 1           ' filtered get selction of codes         
                    Dim pastr As String
                    pastr = Getregistrysetting(currentfilter, " ")
                    Dim PaArray() As String
                    PaArray = Split(pastr, ",")
                    ' new 16.1 v2 filter format
                    If (UBound(PaArray) >= 1 AndAlso PaArray(0) = "CODESETV2") Then
                        ' Version 2 layout is "CODESETV2,nc," followed by six blocks of nc values:
                        ' codes, titles, symbology, colours, toolbox rows, milestone rows. Item k
                        ' of block b sits at index 1 + b*nc + k. With nc = 2 the codes are at 2
                        ' and 3, the titles at 4 and 5, and the milestone rows at 12 and 13.
                        Dim nc As Integer = CInt(PaArray(1))
                        If nc > 200 Then nc = 200
                        For k = 1 To nc
                            codedcode(k) = LTrim(PaArray(1 + k))
                        Next
                        For k = 1 To nc
                            codedtitle(k) = LTrim(PaArray(1 + nc + k))
                        Next
                        For k = 1 To nc
                            codedsymbology(k) = LTrim(PaArray(1 + 2 * nc + k))
                        Next
                        For k = 1 To nc
                            codedcolor(k) = SmartStringToInt(PaArray(1 + 3 * nc + k), 0)
                        Next
                        For k = 1 To nc
                            codedtoolboxrow(k) = SmartStringToInt(PaArray(1 + 4 * nc + k), 1)
                        Next
                        For k = 1 To nc
                            codedmilestonesrow(k) = SmartStringToInt(PaArray(1 + 5 * nc + k), 1)
                        Next
                        numberofcodedcodes = nc
                        ' Slots above nc get the same defaults as an empty load (toolbox and
                        ' milestone row 1, colour 0), so a shorter set does not inherit codes from
                        ' the one loaded before it.
                        For k = (nc + 1) To 200
                            codedcode(k) = ""
                            codedtitle(k) = ""
                            codedsymbology(k) = ""
                            codedcolor(k) = 0
                            codedtoolboxrow(k) = 1
                            codedmilestonesrow(k) = 1
                        Next
                        Exit Select
                    End If
                    ' Without the CODESETV2 header the value is read as the older layout. That
                    ' layout has five equal blocks starting at index 0 and no milestone-row block,
                    ' so codedmilestonesrow keeps whatever it held.
                    Dim kending As Integer
                    kending = UBound(PaArray)
                    ' Fewer than eleven elements cannot hold the older layout, so the code arrays
                    ' stay unchanged. A missing key reads as " ", which splits into one element
                    ' and ends up here.
                    If kending < 10 Then

                        Exit Select
                    End If
                    Dim mm As Integer
                    ' The older layout held either 30 or 15 codes per block. More than 120
                    ' elements means 30 (5 x 30 = 150 fields), otherwise 15 (5 x 15 = 75).
                    If kending > 120 Then
                        mm = 29
                    Else
                        mm = 14
                    End If
                    For k = 0 To mm
                        codedcode(k + 1) = LTrim(PaArray(k))
                    Next
                    For k = 0 To mm
                        codedtitle(k + 1) = LTrim(PaArray(mm + 1 + k))
                    Next
                    For k = 0 To mm
                        codedsymbology(k + 1) = LTrim(PaArray(((mm + 1) * 2) + k))
                    Next
                    For k = 0 To mm
                        codedcolor(k + 1) = SmartStringToInt(PaArray(((mm + 1) * 3) + k), 0)
                    Next
                    For k = 0 To mm
                        codedtoolboxrow(k + 1) = SmartStringToInt(PaArray(((mm + 1) * 4) + k), 1)
                    Next
                    numberofcodedcodes = mm + 1
                Case 2                                                             'filtered save of codes      

                    ' update filter list
                    Updatefilterlist(currentfilter)

                    ' first pass to determine how many codes have been defined
                    Dim nlast As Integer
                    nlast = 0
                    For k = 1 To 200
                        If Len(Trim(codedcode(k))) > 0 Then
                            nlast = k
                        End If
                    Next
                    Dim savestr As String
                    ' Written in the version 2 layout the Case 1 reader expects. nlast is the
                    ' highest non-empty slot, so empty slots below it are kept as empty fields and
                    ' every block keeps its positions.
                    savestr = "CODESETV2," & nlast & ","
                    For k = 1 To nlast
                        savestr = savestr & codedcode(k) & ","
                    Next
                    For k = 1 To nlast
                        savestr = savestr & codedtitle(k) & ","
                    Next
                    For k = 1 To nlast
                        savestr = savestr & codedsymbology(k) & ","
                    Next
                    For k = 1 To nlast
                        savestr = savestr & codedcolor(k) & ","
                    Next
                    For k = 1 To nlast
                        savestr = savestr & codedtoolboxrow(k) & ","
                    Next
                    For k = 1 To nlast
                        savestr = savestr & codedmilestonesrow(k) & ","
                    Next
                    Call Saveregistrysetting(currentfilter, savestr)

            End Select
        Catch exe As Exception
            Logerrormessage("E1", "FilterGetSet")
        End Try

        ' update filter list
        Updatefilterlist(currentfilter)
    End Sub
    Public Function Isstandardset(ByVal currentfilter As String) As Boolean
        Dim isstd As Boolean = False
        For k = 1 To 10
            ' Only the exact names "Set 1" to "Set 10" count. The match is case-sensitive, unlike
            ' CodedSavedSetExists.
            If currentfilter = "Set " & Trim(k) Then
                isstd = True
            End If
        Next
        Isstandardset = isstd
    End Function

    Public Sub Updatefilterlist(ByVal currentfilter As String)
        ' add the filter name to the saved sets list if it is not already there

        GetListOfCodedSavedSets()
        Dim k As Integer
        Dim kk As Integer
        ' Empty names count as empty slots, here and in Deletefilter. The
        ' match against existing names is exact and case-sensitive.
        For k = 1 To 49
            If ListOfCodedSets(k) = currentfilter Then
                GoTo bypass
            End If
            If Len(ListOfCodedSets(k)) < 1 Then
                kk = k
                Exit For
            End If
        Next
        ListOfCodedSets(kk) = currentfilter
        '  add new filter name to list
        Dim pastr As String
        pastr = ListOfCodedSets(1)
        If kk >= 2 Then
            For k = 2 To kk
                pastr = pastr & "," & ListOfCodedSets(k)
            Next
            Dim key As String = "codedsavedsets"
            Call Saveregistrysetting(key, pastr)
        End If
bypass:
    End Sub
    Public Sub GetListOfCodedSavedSets()
        ' used to read all the code saved sets in the option settings code section
        codedsavedsets = Getregistrysetting("codedsavedsets", "")
        ' A stored list shorter than ten characters is treated as absent. The list is reset to the
        ' ten standard sets and written back.
        If Len(codedsavedsets) < 10 Then
            codedsavedsets = "Set 1,Set 2,Set 3,Set 4,Set 5,Set 6,Set 7,Set 8,Set 9,Set 10"
            For k As Integer = 1 To 49
                ListOfCodedSets(k) = ""
            Next
            For k As Integer = 1 To 10
                ListOfCodedSets(k) = "Set " & Trim(k)
            Next
            Call Saveregistrysetting("codedsavedsets", codedsavedsets)
        Else
            Dim aa As Integer
            Dim l() As String
            ' Element k of the split list goes to slot k + 1, keeping slots 1-based.
            l = Split(codedsavedsets, ",")
            aa = UBound(l)
            If aa > 0 Then
                For k As Integer = 0 To aa
                    ListOfCodedSets(k + 1) = l(k)
                Next
            End If
        End If
    End Sub

    Public Function DefinedCodeCount() As Integer
        ' count the number of defined codes (non-empty slots in the code list)
        Dim n As Integer = 0
        Try
            ' Counts non-empty slots, so with gaps it is less than the highest used slot that the
            ' save routines write.
            For k As Integer = 1 To 200
                If Len(Trim(codedcode(k) & "")) > 0 Then n = n + 1
            Next
        Catch exe As Exception
        End Try
        DefinedCodeCount = n
    End Function

    Public Function CountOfCodedSavedSets() As Integer
        ' number of named saved sets (1..49), from the registry-backed list
        GetListOfCodedSavedSets()
        Dim kk As Integer = 0
        ' This is the highest used slot index, not the number of names; AddCodedSavedSet uses it
        ' as the 49-slot cap.
        For k As Integer = 1 To 49
            If Len(Trim(ListOfCodedSets(k))) > 0 Then kk = k
        Next
        Return kk
    End Function

    Public Function CodedSavedSetName(ByVal index As Integer) As String
        ' the Nth saved set's name (index 1..49), or "" if that slot is empty
        If index < 1 Or index > 49 Then Return ""
        If ListOfCodedSets(index) Is Nothing Then Return ""
        Return Trim(ListOfCodedSets(index))
    End Function

    Public Function IsValidCodedSetName(ByVal setname As String) As Boolean
        ' a usable set name is non-empty and (the saved-sets list being comma
        ' separated) contains no comma
        If setname Is Nothing Then Return False
        Dim sn As String = Trim(setname)
        If Len(sn) < 1 Then Return False
        If InStr(sn, ",") > 0 Then Return False
        Return True
    End Function

    Public Function CodedSavedSetExists(ByVal setname As String) As Boolean
        ' case-insensitive existence check against the saved-sets list
        GetListOfCodedSavedSets()
        For k As Integer = 1 To 49
            If LCase(Trim(ListOfCodedSets(k))) = LCase(Trim(setname)) Then Return True
        Next
        Return False
    End Function

    Public Function AddCodedSavedSet(ByVal setname As String) As Boolean
        ' register a new (empty-content) set name in the saved-sets list. Fails if
        ' the name is invalid, already exists, or all 49 slots are in use.
        If Not IsValidCodedSetName(setname) Then Return False
        setname = Trim(setname)
        ' The duplicate check is case-insensitive, so "set 1" is refused when "Set 1" exists.
        If CodedSavedSetExists(setname) Then Return False
        If CountOfCodedSavedSets() >= 49 Then Return False
        ' Updatefilterlist appends the name (if not already there) and persists
        ' codedsavedsets.
        Updatefilterlist(setname)
        Return True
    End Function

    Public Function DeleteCodedSavedSet(ByVal setname As String) As Boolean
        ' remove a set name from the saved-sets list and delete its stored content.
        ' Returns False for the standard sets, an unknown set, or empty input.
        If Not IsValidCodedSetName(setname) Then Return False
        setname = Trim(setname)
        ' The ten standard sets cannot be removed.
        If Isstandardset(setname) Then Return False
        If Not CodedSavedSetExists(setname) Then Return False
        Try
            GetListOfCodedSavedSets()
            ' Names are rebuilt compactly in their original order. Blank slots and every
            ' case-insensitive match of setname are dropped.
            Dim kept(50) As String
            Dim kc As Integer = 0
            For k As Integer = 1 To 49
                If Len(Trim(ListOfCodedSets(k))) > 0 AndAlso LCase(Trim(ListOfCodedSets(k))) <> LCase(setname) Then
                    kc = kc + 1
                    kept(kc) = Trim(ListOfCodedSets(k))
                End If
            Next
            For k As Integer = 1 To 49
                If k <= kc Then
                    ListOfCodedSets(k) = kept(k)
                Else
                    ListOfCodedSets(k) = ""
                End If
            Next
            Dim pastr As String = ""
            For k As Integer = 1 To kc
                If k = 1 Then
                    pastr = kept(k)
                Else
                    pastr = pastr & "," & kept(k)
                End If
            Next
            codedsavedsets = pastr
            Dim key As String = "codedsavedsets"
            ' The list is written before the set's own key is deleted. If deleting the key fails,
            ' the name is already off the list and False is returned.
            Call Saveregistrysetting(key, pastr)
            Call Deleteregistrysetting(setname)
        Catch exe As Exception
            Logerrormessage("E1", "DeleteCodedSavedSet")
            Return False
        End Try
        Return True
    End Function

    Public Sub CurrentCodesGetSet(ByVal getset As Integer, Optional ByVal objMilestonesMain As Object = Nothing)
        Dim pastr As String
        Dim Pae() As String
        Dim numbercodes As Integer
        Dim k As Integer
        Dim listofstrings(400) As String
        Dim listofvalues(420) As String

        If objMilestonesMain IsNot Nothing Then
            Logthis("1", "currentcodegetset", objMilestonesMain)
        End If

        Try
            Select Case getset
                Case 1         ' restores  the last codes input values and associated group settings 

                    ' get the codes
                    pastr = Getregistrysetting("currentcodedcodes", "0") ' this is the name of what is being saved
                    Pae = Split(pastr, ",")
                    ' Each of the six "currentcoded..." keys carries its own count at index 0, and
                    ' each block fills only as many slots as its own count says.
                    ' numberofcodedcodes is reassigned per block and ends with the colour block's
                    ' count.
                    numbercodes = CInt(Pae(0))
                    ' With no stored codes the sub returns here, leaving every code array as it
                    ' was.
                    If numbercodes < 1 Then
                        numberofcodedcodes = 0
                        Exit Sub
                    End If
                    If numbercodes > 200 Then
                        numbercodes = 200
                    End If
                    numberofcodedcodes = numbercodes
                    For k = 1 To numbercodes
                        codedcode(k) = LTrim(Pae(k))
                    Next
                    ' ensure any previously-stored higher slots don't bleed through
                    For k = (numbercodes + 1) To 200
                        codedcode(k) = ""
                        codedtitle(k) = ""
                        codedsymbology(k) = ""
                        codedcolor(k) = 0
                        codedtoolboxrow(k) = 1
                        codedmilestonesrow(k) = 1
                    Next

                    'get the titles
                    pastr = Getregistrysetting("currentcodedtitles", " ") ' this is the name of what is being saved
                    Pae = Split(pastr, ",")
                    numberofcodedcodes = CInt(Pae(0))
                    If numberofcodedcodes > 200 Then
                        numberofcodedcodes = 200
                    End If
                    If numberofcodedcodes >= 1 Then
                        For k = 1 To numberofcodedcodes
                            codedtitle(k) = LTrim(Pae(k))
                        Next
                    End If
                    If objMilestonesMain IsNot Nothing Then
                        Logthis("filtervalues titles: " & pastr, "currentcodegetset", objMilestonesMain)
                    End If
                    ' get the processing toolboxrow
                    pastr = Getregistrysetting("currentcodedtoolbox", " ") ' this is the name of what is being saved
                    Pae = Split(pastr, ",")
                    numberofcodedcodes = CInt(Pae(0))
                    If numberofcodedcodes > 200 Then
                        numberofcodedcodes = 200
                    End If
                    If numberofcodedcodes >= 1 Then
                        For k = 1 To numberofcodedcodes
                            codedtoolboxrow(k) = SmartStringToInt(Pae(k), 1)
                        Next
                    End If

                    ' get the symbology
                    pastr = Getregistrysetting("currentcodedsymbology", " ") ' this is the name of what is being saved
                    Pae = Split(pastr, ",")
                    numberofcodedcodes = CInt(Pae(0))
                    If numberofcodedcodes > 200 Then
                        numberofcodedcodes = 200
                    End If
                    If numberofcodedcodes >= 1 Then
                        For k = 1 To numberofcodedcodes
                            codedsymbology(k) = LTrim(Pae(k))
                        Next
                    End If

                    ' get the milestone code maps
                    pastr = Getregistrysetting("currentcodedmilestonesrow", " ") ' this is the name of what is being saved
                    Pae = Split(pastr, ",")
                    numberofcodedcodes = CInt(Pae(0))
                    If numberofcodedcodes > 200 Then
                        numberofcodedcodes = 200
                    End If
                    If numberofcodedcodes >= 1 Then
                        For k = 1 To numberofcodedcodes
                            codedmilestonesrow(k) = SmartStringToInt(Pae(k), 1)
                        Next
                    End If

                    ' get the colors
                    pastr = Getregistrysetting("currentcodedcolors", " ") ' this is the name of what is being saved
                    Pae = Split(pastr, ",")
                    numberofcodedcodes = CInt(Pae(0))
                    If numberofcodedcodes > 200 Then
                        numberofcodedcodes = 200
                    End If
                    If numberofcodedcodes >= 1 Then
                        For k = 1 To numberofcodedcodes
                            codedcolor(k) = SmartStringToInt(Pae(k), 0)
                        Next
                    End If

                    Exit Sub
                Case Else
                    ' saves the current codes and their group settings
                    pastr = ""

                    ' The count is the highest non-empty slot, matching the reader, which fills
                    ' slots 1..count by position.
                    numberofcodedcodes = 0
                    For k1 As Integer = 1 To 200
                        If Len(Trim(codedcode(k1))) > 0 Then
                            numberofcodedcodes = k1
                        End If
                    Next
                    ' Element 0 is the count, followed by one element per slot, each with a
                    ' trailing comma. Two codes A and B give "2,A,B,".
                    listofstrings(0) = numberofcodedcodes
                    For k1 As Integer = 1 To numberofcodedcodes
                        listofstrings(k1) = codedcode(k1)
                    Next
                    pastr = ""
                    For k1 As Integer = 0 To numberofcodedcodes
                        pastr = pastr & listofstrings(k1) & ","
                    Next
                    Call Saveregistrysetting("currentcodedcodes", pastr) ' this is the name of what is being saved
                    pastr = ""
                    listofstrings(0) = numberofcodedcodes
                    For k1 As Integer = 1 To numberofcodedcodes
                        listofstrings(k1) = codedtitle(k1)
                    Next
                    For k1 As Integer = 0 To numberofcodedcodes
                        pastr = pastr & listofstrings(k1) & ","
                    Next
                    Call Saveregistrysetting("currentcodedtitles", pastr) ' this is the name of what is being saved
                    pastr = ""
                    listofstrings(0) = numberofcodedcodes
                    For k1 As Integer = 1 To numberofcodedcodes
                        listofstrings(k1) = codedsymbology(k1)
                    Next
                    For k1 As Integer = 0 To numberofcodedcodes
                        pastr = pastr & listofstrings(k1) & ","
                    Next
                    Call Saveregistrysetting("currentcodedsymbology", pastr) ' this is the name of what is being saved
                    pastr = ""
                    listofvalues(0) = numberofcodedcodes
                    For k1 As Integer = 1 To numberofcodedcodes
                        listofvalues(k1) = codedcolor(k1)
                    Next
                    For k1 As Integer = 0 To numberofcodedcodes
                        pastr = pastr & listofvalues(k1) & ","
                    Next
                    Call Saveregistrysetting("currentcodedcolors", pastr) ' this is the name of what is being saved

                    pastr = ""
                    For k1 As Integer = 1 To numberofcodedcodes
                        listofvalues(k1) = codedtoolboxrow(k1)
                    Next
                    listofvalues(0) = numberofcodedcodes
                    For k1 As Integer = 0 To numberofcodedcodes
                        pastr = pastr & listofvalues(k1) & ","
                    Next
                    Call Saveregistrysetting("currentcodedtoolbox", pastr) ' this is the name of what is being saved

                    pastr = ""
                    For k1 As Integer = 1 To numberofcodedcodes
                        listofvalues(k1) = codedmilestonesrow(k1)
                    Next
                    listofvalues(0) = numberofcodedcodes
                    For k1 As Integer = 0 To numberofcodedcodes
                        pastr = pastr & listofvalues(k1) & ","
                    Next
                    Call Saveregistrysetting("currentcodedmilestonesrow", pastr) ' this is the name of what is being saved
                    ' A length outside 3..20 is not written, so the registry keeps its previous
                    ' value.
                    If CompareCodeLength >= 3 AndAlso CompareCodeLength <= 20 Then
                        Call Saveregistrysetting("comparecodelength", CStr(CompareCodeLength))
                    End If
                    If Len(Trim(CodeFieldforDynamicRollup)) = 0 Then
                        System.Diagnostics.Trace.WriteLine("CodeFieldforDynamicRollup: PERSISTING EMPTY from CurrentCodesGetSet")
                    End If
                    ' Written even when empty; the trace line above records that case.
                    Call Saveregistrysetting("CodeFieldforDynamicRollup", CodeFieldforDynamicRollup) ' this is the name of what is being saved
            End Select
        Catch exc As Exception
            Dim d1 As String = "Exception: " & exc.Message
            Logerrormessage(d1, "MPCCodedFunctions")
        End Try
    End Sub


    ' Build a read-only descriptions map for one outline-code (or wbstoplevel, or any
    ' local/enterprise custom field), keyed by the full code value exactly as it
    ' appears on a task's codefield value. Returns a case-insensitive dictionary.
    ' wbstoplevel needs no lookup - a top-level task's WBS value maps to its name.
    ' Sources tried, in order: the project outline-code definitions, then the enterprise
    ' outline-code definitions, then the field's value list. Everything fails soft.
    Public Function OutlineCodeDescriptions(ByVal ObjProject As MSProject.Project,
            ByVal codefield As String) As Dictionary(Of String, String)
        Return OutlineCodeDescriptions(ObjProject, codefield, Nothing)
    End Function

    ' List-aware overload: 'order', when supplied, receives every lookup-table entry's
    ' full name in definition order (description or not).
    Public Function OutlineCodeDescriptions(ByVal ObjProject As MSProject.Project,
            ByVal codefield As String, ByVal order As List(Of String)) As Dictionary(Of String, String)
        ' Keys are case-insensitive: values that differ only in case share one entry, the first
        ' one added.
        Dim map As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Try
            If ObjProject Is Nothing Then Return map
            ' Field names are compared in lower case with spaces removed, so "Outline Code3" and
            ' "outlinecode3" match.
            Dim fld As String = LCase(Replace(Trim(If(codefield, "")), " ", ""))
            If Len(fld) < 1 Then Return map

            ' wbstoplevel: a level-1 task's WBS value maps to its name
            If fld = "wbstoplevel" Then
                Try
                    For Each t As MSProject.Task In ObjProject.Tasks
                        If t Is Nothing Then Continue For
                        Dim wbs As String = Trim(t.WBS)
                        ' A WBS value without "." marks a top-level task. The first task with a
                        ' given WBS value keeps it.
                        If Len(wbs) = 0 OrElse InStr(wbs, ".") > 0 Then Continue For
                        If Not map.ContainsKey(wbs) Then map(wbs) = Trim(t.Name)
                    Next
                Catch exe As Exception
                    Dim f1 As String = "E-wbs " & exe.Message
                    Logerrormessage(f1, "OutlineCodeDescriptions")
                End Try
                Return map
            End If

            ' resolve the field id: "outlinecodeN" -> outline-code field, any other name ->
            ' enterprise/local custom field; fall back to a direct name lookup
            Dim fid As Long = 0
            Dim objMs As Microsoft.Office.Interop.MSProject.Application = ObjProject.Application
            If fld.StartsWith("outlinecode") Then
                ' "outlinecode" is 11 characters, so the rest is the number. Val of an empty or
                ' non-numeric rest is 0 and is rejected, as is anything over 10.
                Dim n1 As Integer = CInt(Val(fld.Substring(11)))
                If n1 < 1 OrElse n1 > 10 Then Return map
                fid = objMs.FieldNameToFieldConstant("Outline Code" & CStr(n1), MSProject.PjFieldType.pjTask)
            Else
                For k = 0 To enterprisefieldcount
                    If LCase(Replace(enterprisefields(k) & "", " ", "")) = fld Then
                        fid = enterprisecontants(k) : Exit For
                    End If
                Next
                If fid = 0 Then
                    Try
                        ' FieldNameToFieldConstant raises for an unknown name. The error is
                        ' swallowed and fid stays 0, which ends the lookup with an empty map.
                        fid = objMs.FieldNameToFieldConstant(Trim(If(codefield, "")), MSProject.PjFieldType.pjTask)
                    Catch
                    End Try
                End If
                If fid = 0 Then Return map
            End If

            ' project-defined outline-code tables first, then the enterprise definitions,
            ' then the field's value list
            Dim src As String = "none"
            ' Sources are exclusive. Once a source finds the field's table, later sources are not
            ' consulted, even if that table yields no descriptions.
            If ReadLookupTable(ObjProject.OutlineCodes, fid, map, order) Then
                src = "project outline codes"
            Else
                Dim fromGlobal As Boolean = False
                Try
                    fromGlobal = ReadLookupTable(objMs.GlobalOutlineCodes, fid, map, order)
                Catch
                End Try
                If fromGlobal Then
                    src = "enterprise outline codes"
                Else
                    Try
                        Dim i As Integer
                        ' The value list is read up to its first empty value, at most 2000 items.
                        ' Values without a description still go into order.
                        For i = 1 To 2000
                            Dim val As String = Trim(objMs.CustomFieldValueListGetItem(fid, MSProject.PjValueListItem.pjValueListValue, i) & "")
                            If Len(val) < 1 Then Exit For
                            If order IsNot Nothing AndAlso Not order.Contains(val) Then order.Add(val)
                            Dim ds As String = Trim(objMs.CustomFieldValueListGetItem(fid, MSProject.PjValueListItem.pjValueListDescription, i) & "")
                            If Len(ds) > 0 AndAlso Not map.ContainsKey(val) Then map.Add(val, ds)
                        Next
                        ' i is still 1 when the first item was already empty, so src stays "none".
                        ' After a full run, i is 2001.
                        If i > 1 Then src = "value list"
                    Catch
                    End Try
                End If
            End If
            Dim t1 As String = "descriptions for " & codefield & " (field " & fid & "): " & map.Count & " from " & src
            ' A summary line goes through the error log on every call that gets this far, not only
            ' on failure.
            Call Logerrormessage(t1, "OutlineCodeDescriptions")
        Catch exe As Exception
            Call Logerrormessage("E1", "OutlineCodeDescriptions")
        End Try
        Return map
    End Function

    ' Read one OutlineCodes collection: the entry whose FieldID matches fieldid adds each
    ' lookup-table entry's FullName and Name -> Description (trimmed, non-blank
    ' descriptions only); every FullName is appended to 'order', trimmed, in definition
    ' order. Returns True once the field's table was found.
    Private Function ReadLookupTable(ByVal codes As MSProject.OutlineCodes, ByVal fieldid As Long,
            ByVal out As Dictionary(Of String, String), ByVal order As List(Of String)) As Boolean
        If codes Is Nothing Then Return False
        For Each entry As MSProject.OutlineCode In codes
            Dim Fid As Long = 0
            Try
                ' An unreadable FieldID is treated as 0.
                Fid = entry.FieldID
            Catch exe As Exception
            End Try
            If Fid = fieldid Then
                Try
                    For Each table As MSProject.LookupTableEntry In entry.LookupTable
                        Dim fullname As String = Trim(table.FullName & "")
                        If order IsNot Nothing AndAlso Len(fullname) > 0 AndAlso Not order.Contains(fullname) Then order.Add(fullname)
                        Dim ds As String = Trim(table.Description & "")
                        If Len(ds) < 1 Then Continue For
                        ' Each description is stored under both the full name and the entry's
                        ' Name, so a task value in either form finds it. The first entry to claim
                        ' a key keeps it.
                        For Each nm As String In {fullname, Trim(table.Name & "")}
                            If Len(nm) > 0 AndAlso Not out.ContainsKey(nm) Then out.Add(nm, ds)
                        Next
                    Next
                Catch exe As Exception
                    Logerrormessage("E1", "ReadLookupTable")
                End Try
                ' Returns True as soon as the field's entry is found, even if reading its table
                ' failed part way. The caller therefore does not fall through to the next source.
                Return True
            End If
        Next
        Return False
    End Function

    ' Read the codes for one codefield from an XML (or P6 XML) file as key/value pairs,
    ' the key being the task's code value and the value its description (only
    ' wbstoplevel carries descriptions: a top-level task's WBS value maps to its name).
    Public Function XmlCodesFromFile(ByVal codefield As String, ByVal ObjMilestones As Object) As List(Of KeyValuePair(Of String, String))
        Dim res As New List(Of KeyValuePair(Of String, String))
        Try
            If MPCMain.bIsFileP6XML Then
                If MPCP6Xml.P6Data Is Nothing Then
                    ' The P6 data is loaded once from the file named in the registry and kept in
                    ' MPCP6Xml.P6Data for later calls.
                    MPCP6Xml.P6Data = MPCP6Xml.ReadP6Xml(Getregistrysetting("P6XMLFileName", ""))
                End If
                Return MPCP6Xml.P6CodesForField(MPCP6Xml.P6Data, codefield)
            End If
            ' The XML file is read only when no tasks are loaded yet.
            If MPCXml.XMLnumberoftasks < 1 Then
                MPCXml.Xmlreadfile(ObjMilestones)
            End If
            Dim desc As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If FixedUpText(If(codefield, "")) = "wbstoplevel" Then
                For i As Integer = 1 To MPCXml.XMLnumberoftasks
                    Dim wbs As String = Trim(If(MPCXml.xmlWBS(i), ""))
                    If Len(wbs) > 0 AndAlso InStr(wbs, ".") = 0 AndAlso Not desc.ContainsKey(wbs) Then
                        desc(wbs) = Trim(If(MPCXml.xmlTaskName(i), ""))
                    End If
                Next
            End If
            Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 1 To MPCXml.XMLnumberoftasks
                Dim v As String = Trim(If(MPCXml.GetTaskValuexml(i, codefield, ObjMilestones), ""))
                ' Values are deduplicated case-insensitively; the first spelling met is kept.
                If Len(v) > 0 AndAlso seen.Add(v) Then
                    res.Add(New KeyValuePair(Of String, String)(v, If(desc.ContainsKey(v), desc(v), "")))
                End If
            Next
        Catch exe As Exception
            Logerrormessage("E1", "XmlCodesFromFile")
        End Try
        Return res
    End Function

    ' Read the project's codes for one codefield as ordered key/value pairs, the key being
    ' the exact per-task code value and the value its description: values found in the
    ' lookup table first, in table order, then the remaining values in first-use order.
    ' Each task's value is split per the field's type (see CodeValuesInField) and
    ' deduplicated across the whole plan.
    Public Function ProjectCodesFromFile(ByVal ObjProject As MSProject.Project,
            ByVal codefield As String, ByVal ObjMilestones As Object) As List(Of KeyValuePair(Of String, String))
        Dim res As New List(Of KeyValuePair(Of String, String))
        Try
            If ObjProject Is Nothing Then Return res
            Dim fld As String = Trim(If(codefield, ""))
            Dim order As New List(Of String)
            Dim desc As Dictionary(Of String, String) = OutlineCodeDescriptions(ObjProject, fld, order)
            Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Dim taskVals As New List(Of String)
            For Each t As MSProject.Task In ObjProject.Tasks
                If t Is Nothing Then Continue For
                ' Non-resource fields give one value per task. Blank values are skipped, and
                ' repeats are dropped case-insensitively, keeping the first spelling.
                For Each v As String In CodeValuesInField(Trim(If(GetTaskValue(t, fld, ObjProject, ObjMilestones), "")), fld)
                    If Len(v) > 0 AndAlso seen.Add(v) Then
                        taskVals.Add(v)
                    End If
                Next
            Next
            Dim used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            ' Table entries that no task uses are dropped. With table order A, B, C and tasks
            ' using C, X, A, the result is A, C, X.
            For Each v As String In order
                If seen.Contains(v) AndAlso used.Add(v) Then
                    res.Add(New KeyValuePair(Of String, String)(v, If(desc.ContainsKey(v), desc(v), "")))
                End If
            Next
            ' the remaining values, in first-use order
            For Each v As String In taskVals
                If used.Add(v) Then
                    res.Add(New KeyValuePair(Of String, String)(v, If(desc.ContainsKey(v), desc(v), "")))
                End If
            Next
        Catch exe As Exception
            Logerrormessage("E1", "ProjectCodesFromFile")
        End Try
        Return res
    End Function

    ' A code value's key: trimmed, lower case, without spaces.
    Public Function CodeKey(ByVal value As String) As String
        ' " Phase 1 " gives "phase1".
        Return Replace(LCase(Trim(If(value, ""))), " ", "")
    End Function

    ' The code table entries for one codefield, from the XML file or the project:
    ' (code, description) where a description exists, else (CodeKey(code), code).
    Public Function CodeTableEntriesFromFile(ByVal ObjProject As MSProject.Project, ByVal codefield As String,
            ByVal ObjMilestones As Object) As List(Of KeyValuePair(Of String, String))
        Dim res As New List(Of KeyValuePair(Of String, String))
        Dim pairs As List(Of KeyValuePair(Of String, String))
        Try
            If MPCMain.bIsFileXML Then
                pairs = XmlCodesFromFile(codefield, ObjMilestones)
            Else
                pairs = ProjectCodesFromFile(ObjProject, codefield, ObjMilestones)
            End If
            For Each pr In pairs
                Dim key As String = Trim(If(pr.Key, ""))
                If Len(key) >= 1 Then
                    Dim ds As String = Trim(If(pr.Value, ""))
                    If Len(ds) > 0 Then
                        res.Add(New KeyValuePair(Of String, String)(key, ds))
                    Else
                        ' Without a description, the key is the normalised code and the value is
                        ' the code itself: ("Phase 1", "") becomes ("phase1", "Phase 1").
                        res.Add(New KeyValuePair(Of String, String)(CodeKey(key), key))
                    End If
                End If
            Next
        Catch exe As Exception
            Logerrormessage("E1", "CodeTableEntriesFromFile")
        End Try
        Return res
    End Function

    ' The project's CUSTOM name for an enterprise/local custom field, or "" when the
    ' field key IS its name (no rename), and when the name cannot be read.
    Public Function FieldCustomName(ByVal ObjProject As MSProject.Project, ByVal fieldname As String) As String
        Try
            If ObjProject Is Nothing Then Return ""
            Dim fld As String = Trim(If(fieldname, ""))
            If Len(fld) < 1 Then Return ""
            Dim objMs As Microsoft.Office.Interop.MSProject.Application = ObjProject.Application
            Dim fid As Long = objMs.FieldNameToFieldConstant(fld, MSProject.PjFieldType.pjTask)
            If fid = 0 Then Return ""
            Dim nm As String = Trim(objMs.CustomFieldGetName(fid) & "")
            ' A name equal to the field key apart from case counts as not renamed.
            If String.Equals(nm, fld, StringComparison.OrdinalIgnoreCase) Then Return ""
            Return nm
        Catch
            Return ""
        End Try
    End Function

    ''===========================================================================
    '' Finish-date spread helpers
    ''===========================================================================

    ' Derive the finish-date spread level sequence and summary-bar length percentage.
    ' Level sequence is the fixed balanced eleven-level cycle (FinishDateCycle).
    ' Percentage is interpolated from the code rows per page, scaled by the reference
    ' symbol size (FinishDateSpreadRefSymbolSize) over the current symbol size (the
    ' "SymbolSize" property, else CurrentGlobalSymbolSize), and kept within 5..300.
    Public Sub PlanFinishDateSpread(ByVal ObjMilestones As Object, ByVal codeRows As Integer,
            ByRef levels As List(Of Integer), ByRef percent As Integer)
        levels = New List(Of Integer)(FinishDateCycle)
        percent = 0
        Try
            Dim n As Integer = codeRows
            ' When no row count is given, lines per page is used, or 10 if that is missing or not
            ' positive.
            If n < 1 Then n = SmartStringToInt(ObjMilestones.getlinesperpage(), 10)
            If n < 1 Then n = 10

            ' base percentage from codes/lines-per-page ratio, linear between the table points
            Dim pct As Double
            Dim hi As Integer = FinishDateSpreadRows.Length - 1
            ' At or below 4 rows the percentage is 100; at or above 20 rows it is 10.
            If n <= FinishDateSpreadRows(0) Then
                pct = FinishDateSpreadPct(0)
            ElseIf n >= FinishDateSpreadRows(hi) Then
                pct = FinishDateSpreadPct(hi)
            Else
                pct = FinishDateSpreadPct(hi)
                For i As Integer = 1 To hi
                    If n <= FinishDateSpreadRows(i) Then
                        Dim r0 As Integer = FinishDateSpreadRows(i - 1)
                        Dim r1 As Integer = FinishDateSpreadRows(i)
                        Dim p0 As Double = FinishDateSpreadPct(i - 1)
                        Dim p1 As Double = FinishDateSpreadPct(i)
                        ' Straight-line interpolation between neighbouring points. For example, 6
                        ' rows lies between 5 (80%) and 7 (60%), giving 80 + (60 - 80) * 1 / 2 =
                        ' 70%.
                        pct = p0 + (p1 - p0) * (n - r0) / (r1 - r0)
                        Exit For
                    End If
                Next
            End If

            Dim cycleLen As Double = 1.0
            Dim area As Double = 0.0
            Try : area = Smartstringtodouble(ObjMilestones.getscheduleheight()) : Catch : area = 0.0 : End Try
            Dim factor As Double = pct * cycleLen
            Dim symSize As Double = 0.0
            Try : symSize = Smartstringtodouble(ObjMilestones.getmiscproperty("SymbolSize")) : Catch : symSize = 0.0 : End Try
            If symSize <= 0.0 Then symSize = CurrentGlobalSymbolSize
            If symSize > 0.0 Then
                ' Larger symbols shrink the percentage. 70% at symbol size 1.8 gives 70 * 0.9 /
                ' 1.8 = 35%; at the reference size 0.9 it is unchanged. With no positive size the
                ' base percentage stands.
                factor = factor * FinishDateSpreadRefSymbolSize / symSize
            End If
            ' The result is kept within 5..300, so it is at least 5 whenever planning succeeds.
            If factor < 5.0 Then factor = 5.0
            If factor > 300.0 Then factor = 300.0
            ' CInt rounds to the nearest integer, with halves going to even (70.5 becomes 70).
            percent = CInt(factor)
            Call Logthis("finish-date spread: rows " & n & " area " & area & " symbol " & symSize &
                " -> base " & Math.Round(pct) & "% x " & Math.Round(cycleLen, 2) & " = " & percent & "%", "PlanFinishDateSpread", ObjMilestones)
        Catch
            ' On any failure percent is 0, which ApplyFinishDateSpread takes as "leave
            ' SymVertPosFactor alone".
            levels = New List(Of Integer)(FinishDateCycle)
            percent = 0
        End Try
    End Sub

    ' Stable default swim-lane color by one-based order index, cycling the palette.
    Public Function SwimLaneAutoColor(ByVal n As Integer) As Integer
        If n < 1 Then n = 1
        ' The seven colours repeat: n = 8 gives the first colour again. An n below 1 is treated as
        ' 1.
        Return SwimLanePalette((n - 1) Mod SwimLanePalette.Length)
    End Function

    ' Apply the finish-date spread: planned from the lines per page (at most the number
    ' of lines), then set as the SymVertPosFactor property.
    Public Sub ApplyFinishDateSpread(ByVal ObjMilestones As Object)
        Try
            Dim codeRows As Integer = SmartStringToInt(ObjMilestones.getnumberoflines(), 0)
            ' A chart with no lines gets no spread setting.
            If codeRows < 1 Then Exit Sub
            Dim linesPerPage As Integer = SmartStringToInt(ObjMilestones.getlinesperpage(), 0)
            ' Lines per page is capped at the line count, so 40 lines per page with 12 lines plans
            ' for 12.
            If linesPerPage < 1 OrElse linesPerPage > codeRows Then linesPerPage = codeRows
            Dim levels As List(Of Integer) = Nothing
            Dim percent As Integer = 0
            PlanFinishDateSpread(ObjMilestones, linesPerPage, levels, percent)
            If percent < 1 Then Exit Sub
            Try
                Call ObjMilestones.SetMiscProperty("SymVertPosFactor", percent)
            Catch
            End Try
        Catch exe As Exception
            Call Logerrormessage("E1", "ApplyFinishDateSpread")
        End Try
    End Sub


End Module

' Stores a set of Gantt display settings, held in module-level variables, as one comma-separated
' expanded schedule tag on a milestones object, and reads them back. SaveScheduleTags writes 256
' fields in a fixed order, encodes each comma inside a value as %2C, and stores the joined string.
' GetScheduleTags splits the tag with ScheduleTagFields and walks the same order with a running
' index. It stops quietly wherever the tag runs out, so a shorter tag fills only its leading
' settings. ScheduleTagSummaryBars reads one field of the tag directly, and
' CustomSummaryBarsFromRegistry sets the same summary-bar flag from the registry instead. A field
' added to one side must be added at the same position on the other.
Imports System.Reflection
Imports System.Math

Imports System.IO


Partial Public Module MPCAltezo

    ''' <summary>
    ''' Takes the summary-bar flag from the "customsummarybars" registry setting. Only 1 or 0 is
    ''' accepted. Any other value, including the "-1" passed as the default, leaves both
    ''' iAddProjectSummaryBars and the registry as they were. An accepted value is copied into
    ''' iAddProjectSummaryBars and also saved under the "iAddProjectSummaryBars" key.
    ''' </summary>
    Public Sub CustomSummaryBarsFromRegistry()
        Dim i As Integer = 0
        Const FNname As String = "CustomSummaryBarsFromRegistry"
        Dim sValue As String

        Try
            Dim sKeySettingName As String = "customsummarybars"
            Dim sDefaultValue As String = "-1"

            i = Getregistrysettinginteger(sKeySettingName, sDefaultValue)
            ' The nested tests pass only 0 and 1. For example, 2 or -1 exits here without saving
            ' anything.
            If i <> 1 Then
                If i <> 0 Then Exit Sub
            End If
            iAddProjectSummaryBars = i

            sKeySettingName = "iAddProjectSummaryBars"
            sValue = CStr(i)
            Saveregistrysetting(sKeySettingName, sValue)

        Catch ex As Exception
            sValue = "E1"
            Logerrormessage(sValue, FNname)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the summary-bar flag straight from the tag without loading the other settings. It
    ''' returns 1 or 0 when the field at ScheduleTagSummaryBarsSlot trims to exactly "1" or "0". It
    ''' returns -1 for a missing object, a tag too short to reach that slot, any other text, or an
    ''' exception.
    ''' </summary>
    Public Function ScheduleTagSummaryBars(ObjMilestones As Object) As Integer

        Dim strings() As String
        Const slot As Integer = ScheduleTagSummaryBarsSlot
        Try
            If ObjMilestones Is Nothing Then Return -1
            ' Splits on raw commas without decoding %2C. Because SaveScheduleTags encodes the
            ' commas inside values, the slot positions match those from ScheduleTagFields, and
            ' decoding could not change a "1" or "0".
            strings = Split(ObjMilestones.getexpandedscheduletag, ",")
            ' UBound is the last index, so a value below the slot means the tag has no such field.
            If UBound(strings) < slot Then Return -1
            Dim sString As String
            sString = Trim(strings(slot) & "")
            If sString = "1" Then
                Return 1
            ElseIf sString = "0" Then
                Return 0
            End If

        Catch ex As Exception
            Logerrormessage("E1", "ScheduleTagSummaryBars")
        End Try
        Return -1
    End Function
    ''' <summary>
    ''' The fields of an expanded schedule tag, with each comma that SaveScheduleTags wrote as %2C
    ''' turned back into a comma.
    ''' </summary>
    Public Function ScheduleTagFields(tag As String) As String()
        ' Split returns one more element than there are commas, so an empty tag gives a single
        ' empty field, which GetScheduleTags treats as holding no settings.
        Return Split(tag, ",").Select(Function(s) Replace(s, "%2C", ",")).ToArray()
    End Function
    ''' <summary>
    ''' Loads the module's display settings from the object's expanded schedule tag, reading field p
    ''' for each setting in the order SaveScheduleTags writes them. Before most reads, p is advanced
    ''' and compared with the last index. Once the tag has no more fields the method returns, and
    ''' every setting not yet reached keeps its earlier value. Exceptions are logged as E1.
    ''' </summary>
    Public Sub GetScheduleTags(ObjMilestones As Object)
        Dim igc0 As Integer
        Dim isoa As Integer
        Dim iSlotLength As Integer
        Dim p As Integer
        Dim strings() As String
        Dim iSetIFvariable As Integer
        Dim item As Integer
        Dim iCheck As Integer

        Dim sKeySettingName As String
        Dim sValue As String

        FNname = "GetScheduleTags"
        Logthis("1", "GetScheduleTags", ObjMilestones)
        Try

            'okay let's do this. 
            strings = ScheduleTagFields(ObjMilestones.getexpandedscheduletag)
            ' Both variables hold the last index of the field array. A full tag written by
            ' SaveScheduleTags gives 255.
            iSetIFvariable = UBound(strings)
            iSlotLength = UBound(strings)

            ' A tag with no comma, including an empty tag, holds no settings to load.
            If iSlotLength = 0 Then Exit Sub
            ' Reading starts at index 1 because index 0 holds the refresh marker written by
            ' SaveScheduleTags, which is not read back.
            p = 1
            StartSymbolTextLine1 = strings(p)

            p = p + 1
            FinishSymbolTextLine1 = strings(p)

            p = p + 1
            majortypestring = strings(p)

            p = p + 1
            ptemplatename = strings(p) 'icheck on this...we don't really need to save the template name, but it is good for trouble shooting, since it can let you know what the user picked as the template. 
            ' Steps past index 5, where SaveScheduleTags writes msprojectversion, so that value is
            ' never loaded.
            p = p + 1
            ' With p now 5, the optional symbology at index 6 is read only if the tag reaches that
            ' far. For example, a tag whose last index is 5 skips these three reads, and the first
            ' bound check in the loop below then ends the method.
            If iSetIFvariable > p Then
                p = p + 1
                iOptionalSymbology = SmartStringToInt(strings(p), 0)
            End If
            If iSetIFvariable > p Then
                p = p + 1
                If p > iSlotLength Then Exit Sub
                StartSymbolNoteField = strings(p)
            End If
            If iSetIFvariable > p Then
                p = p + 1
                If p > iSlotLength Then Exit Sub
                FinishSymbolNoteField = strings(p)
            End If


            ' Ten text and field pairs fill indices 9 to 28. Five optional-bar flags follow at 29
            ' to 33.
            For item = 1 To 10
                p = p + 1 : If p > iSlotLength Then Exit Sub
                If iSetIFvariable < p Then Exit Sub
                ganttoptionalSymbolText(item) = strings(p)
                p = p + 1 : If p > iSlotLength Then Exit Sub
                If iSetIFvariable < p Then Exit Sub
                ganttoptionalsymbolsField(item) = strings(p)
            Next item
            For item = 1 To 5
                p = p + 1 : If p > iSlotLength Then Exit Sub
                If iSetIFvariable < p Then Exit Sub
                GanttShowOptionalBar(item) = SmartStringToInt(strings(p), 0)
            Next item

            ' Cost types 1 to 6 sit at indices 34 to 39. RecountValueSets later counts the ones
            ' not set to "none".
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            costtype(1) = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            costtype(2) = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            costtype(3) = strings(p)

            p = p + 1 : If p > iSlotLength Then Exit Sub
            If iSetIFvariable < p Then Exit Sub
            costtype(4) = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            costtype(5) = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            costtype(6) = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            ganttstoplight1 = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            ganttstoplight2 = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub


            Stoplighttype = strings(p) 'none, critical tasks, major tasks, critical milestones, slipping milestones, late tasks, all kinds, +- 
            p = p + 1 : If iSetIFvariable < p Then Exit Sub

            ' Indices 43 to 50 each hold a single numeric setting, with the summary-bar flag last
            ' at 50.
            StoplightColumnnumber = SmartStringToInt(strings(p), 1)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub

            iShowBaseline = SmartStringToInt(strings(p), 1)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub

            ganttshowdependencies = SmartStringToInt(strings(p), 1)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub

            icriticaltasksRed = SmarterC1INT(strings(p))
            p = p + 1 : If iSetIFvariable < p Then Exit Sub

            isDateSensitive = SmartStringToInt(strings(p), 1)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub

            ganttshowcurrentdateline = SmartStringToInt(strings(p), 1)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub

            shadetaskrowpercent = SmartStringToInt(strings(p), 0)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            iAddProjectSummaryBars = SmartStringToInt(strings(p), 0)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            ' Codes 1 to 15 are stored as color, code and title triples at indices 51 to 95. Their
            ' symbologies follow as a separate run at 96 to 110, so this loop must finish before
            ' the symbology loop starts.
            For igc0 = 1 To 15
                codedcolor(igc0) = SmartStringToInt(strings(p), 0)
                p = p + 1 : If iSetIFvariable < p Then Exit Sub
                codedcode(igc0) = strings(p)
                p = p + 1 : If iSetIFvariable < p Then Exit Sub
                codedtitle(igc0) = strings(p)
                p = p + 1 : If iSetIFvariable < p Then Exit Sub
            Next igc0
            For igc0 = 1 To 15
                codedsymbology(igc0) = strings(p)
                p = p + 1 : If iSetIFvariable < p Then Exit Sub
            Next igc0
            ' Six status, row, symbology and toolbox fields take indices 111 to 116, and the
            ' percent-complete flag is at 117.
            ganttoptionalsymbolsdatestatusfield = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            ganttoptionalsymbolsnumericstatusfield = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            codedsymbolsandbarsStatusField = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            codedsymbolsandbarsRowNumber = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            codedsymbolsandbarsSymbology = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            codedsymbolsandbarsToolbox = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub


            setpercentcompleteforindividualbars = SmartStringToInt(strings(p), 0)
            If iSetIFvariable < p Then Exit Sub

            ' This is reached only when the tag extends through index 117, so the call is skipped
            ' for any tag that ends earlier.
            Call SaveAllCodeSettingsToRegistry()

            ' The stoplight column flag is set when a type other than "none" was read. It is not
            ' cleared here for "none", so an earlier 1 stays.
            If Stoplighttype <> "none" Then ganttaddstoplightcolumn = 1

            ' The second and third text lines for the start and finish symbols sit at indices 118
            ' to 121, and the notes flag is at 122.
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            StartSymbolTextLine2 = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            StartSymbolTextLine3 = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            FinishSymbolTextLine2 = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            FinishSymbolTextLine3 = strings(p)
            p = p + 1 : If iSetIFvariable < p Then Exit Sub


            iShowNotesOnSchedule = SmartStringToInt(strings(p), 0)
            If iSetIFvariable < p Then Exit Sub

            ' Seven custom symbol groups of nine fields each take indices 123 to 185, in the same
            ' field order that SaveScheduleTags writes. The per-group show-note flags follow as
            ' their own run at 186 to 192.
            For isoa = 1 To 7
                p = p + 1 : If iSetIFvariable < p Then Exit Sub

                CCSymShape(isoa) = SmartStringToInt(strings(p), 1)
                p = p + 1 : If iSetIFvariable < p Then Exit Sub

                CCDateField(isoa) = strings(p)
                p = p + 1 : If iSetIFvariable < p Then Exit Sub

                CCSymText1(isoa) = strings(p)
                p = p + 1 : If iSetIFvariable < p Then Exit Sub

                CCSymText2(isoa) = strings(p)
                p = p + 1 : If iSetIFvariable < p Then Exit Sub

                CCSymText3(isoa) = strings(p)
                p = p + 1 : If iSetIFvariable < p Then Exit Sub

                CCSymbolNote(isoa) = strings(p)
                p = p + 1 : If iSetIFvariable < p Then Exit Sub

                CCBarType(isoa) = SmartStringToInt(strings(p), 1)
                p = p + 1 : If iSetIFvariable < p Then Exit Sub

                CCLevel(isoa) = SmartStringToInt(strings(p), 1)
                p = p + 1 : If iSetIFvariable < p Then Exit Sub

                CCPercentComplete(isoa) = SmartStringToInt(strings(p), 0)
            Next isoa
            For isoa = 1 To 7
                p = p + 1 : If iSetIFvariable < p Then Exit Sub
                CCSymShowNote(isoa) = SmartStringToInt(strings(p), 0)
            Next isoa
            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            ' Index 193 holds the code field used for dynamic rollup.
            CodeFieldforDynamicRollup = strings(p)
            ' The code field is copied to the registry only when WhichMain is "customtemplate",
            ' and then only if it is not blank and not "none" in any letter case.
            If WhichMain = "customtemplate" Then

                Dim sCodeField As String = Trim(CodeFieldforDynamicRollup & "")
                If Len(sCodeField) > 0 Then
                    If LCase(sCodeField) <> "none" Then
                        sKeySettingName = "CodeFieldforDynamicRollup"
                        Saveregistrysetting(sKeySettingName, sCodeField)
                        Logthis("code field from the template's tag: " & sCodeField, "GetScheduleTags", ObjMilestones)

                    End If
                End If
            End If

            p = p + 1 : If iSetIFvariable < p Then Exit Sub
            ' Index 194 is accepted as CompareCodeLength only in the range 3 to 20. For example,
            ' "12" sets 12 and, for a custom template, saves "12" to the registry. A value of "2"
            ' or "25" leaves the current length unchanged.
            iCheck = SmartStringToInt(strings(p), 0)
            If iCheck >= 3 Then
                If iCheck <= 20 Then
                    CompareCodeLength = iCheck
                    If WhichMain = "customtemplate" Then

                        sKeySettingName = "comparecodelength"
                        sValue = CStr(iCheck)
                        Saveregistrysetting(sKeySettingName, sValue)

                    End If
                End If
            End If

            'extended codes
            For igc0 = 16 To 30
                ' Extended codes 16 to 30 use indices 195 to 239 as triples. If the tag ends
                ' inside them, control jumps to the recount, so the graph counts still reflect the
                ' cost types already read.
                p = p + 1 : If iSetIFvariable < p Then GoTo RecountValueSets

                codedcolor(igc0) = SmartStringToInt(strings(p), 0)
                p = p + 1 : If iSetIFvariable < p Then GoTo RecountValueSets

                codedcode(igc0) = strings(p)
                p = p + 1 : If iSetIFvariable < p Then GoTo RecountValueSets
                codedtitle(igc0) = strings(p)
            Next igc0

            ' The symbologies for the extended codes take indices 240 to 254. Index 255 holds the
            ' icon field entry, which this method does not read.
            For igc0 = 16 To 30
                p = p + 1
                codedsymbology(igc0) = strings(p)
            Next igc0


            ' Graph 1 counts cost types 1-3 and graph 2 counts cost types 4-6. For example, cost
            ' types "Cost", "none", "Work" give 2 value sets on graph 1. The counts are also reset
            ' when the tag ends within extended codes 16 to 30; a tag that ends before them exits
            ' earlier and the counts keep their previous values.
RecountValueSets:
            numberofvaluesetsonDataGraph1 = 0
            numberofvaluesetsonDataGraph2 = 0
            'get a handle on the numerical status field
            If costtype(1) <> "none" Then numberofvaluesetsonDataGraph1 = numberofvaluesetsonDataGraph1 + 1
            If costtype(2) <> "none" Then numberofvaluesetsonDataGraph1 = numberofvaluesetsonDataGraph1 + 1
            If costtype(3) <> "none" Then numberofvaluesetsonDataGraph1 = numberofvaluesetsonDataGraph1 + 1
            If costtype(4) <> "none" Then numberofvaluesetsonDataGraph2 = numberofvaluesetsonDataGraph2 + 1
            If costtype(5) <> "none" Then numberofvaluesetsonDataGraph2 = numberofvaluesetsonDataGraph2 + 1
            If costtype(6) <> "none" Then numberofvaluesetsonDataGraph2 = numberofvaluesetsonDataGraph2 + 1


        Catch ex As Exception
            ' Any exception is logged as E1. Settings already assigned keep their new values, and
            ' the rest keep their old ones.
            sValue = "E1"
            Logerrormessage(sValue, "GetScheduleTags")
        End Try
    End Sub
    ''' <summary>
    ''' Writes every setting into a 256-slot array in the fixed layout that GetScheduleTags reads.
    ''' It joins the slots into one comma-separated string, stores that as the object's expanded
    ''' schedule tag, and clears the plain schedule tag. iSetIFvariable holds the index of the last
    ''' slot filled. The layout ends at 255, the array's upper bound, so any extra field needs a
    ''' larger array.
    ''' </summary>
    Public Sub SaveScheduleTags(ObjMilestones As Object)

        Dim i As Integer
        Dim icost As Integer
        Dim sString As String
        Dim l As Integer
        Dim iSetIFvariable As Integer
        ' The bound of 255 gives slots 0 to 255, which is exactly the 256 fields the layout below
        ' fills.
        Dim strings(255) As String
        Dim item As Integer
        FNname = "SaveScheduleTags"
        Logthis("1", "SaveScheduleTags", ObjMilestones)

        ' The refresh marker chosen here goes into slot 0 of the tag.
        If bRefreshable Then
            refreshstring = "Refreshable"
        Else
            refreshstring = "non-Refreshable"
        End If


        Try


            'this is the start symbolset. this symbolset is saved once on the scheduletag, and once with the file properties. 
            strings(0) = refreshstring 'refresh, non-refreshable 'could do version number but. 
            strings(1) = StartSymbolTextLine1
            strings(2) = FinishSymbolTextLine1
            strings(3) = majortypestring
            strings(4) = ptemplatename
            ' Slot 5 is written, but GetScheduleTags steps past it when reading.
            strings(5) = msprojectversion
            strings(6) = iOptionalSymbology
            strings(7) = StartSymbolNoteField
            strings(8) = FinishSymbolNoteField
            ' The counter now points at the last written slot, and each later field increments it
            ' before writing.
            iSetIFvariable = 8
            For item = 1 To 10
                iSetIFvariable = iSetIFvariable + 1
                ' In Visual Basic, comparing a String with Nothing by = is also true for an empty
                ' string, so both Nothing and "" are stored as "none".
                If ganttoptionalSymbolText(item) = Nothing Then
                    strings(iSetIFvariable) = "none"
                Else
                    strings(iSetIFvariable) = ganttoptionalSymbolText(item)
                End If
                iSetIFvariable = iSetIFvariable + 1
                If ganttoptionalsymbolsField(item) = Nothing Then
                    strings(iSetIFvariable) = "none"
                Else
                    strings(iSetIFvariable) = ganttoptionalsymbolsField(item)
                End If


            Next item
            For item = 1 To 5
                iSetIFvariable = iSetIFvariable + 1
                strings(iSetIFvariable) = CStr(GanttShowOptionalBar(item))
            Next item

            iSetIFvariable = iSetIFvariable + 1
            ' A missing or empty cost type is saved as "none", which the reader's recount treats
            ' as no value set.
            If IsNothing(costtype(1)) Or costtype(1) = "" Then
                strings(iSetIFvariable) = "none"
            Else
                strings(iSetIFvariable) = costtype(1)
            End If

            iSetIFvariable = iSetIFvariable + 1
            If IsNothing(costtype(2)) Or costtype(2) = "" Then
                strings(iSetIFvariable) = "none"
            Else
                strings(iSetIFvariable) = costtype(2)
            End If

            iSetIFvariable = iSetIFvariable + 1
            If IsNothing(costtype(3)) Or costtype(3) = "" Then
                strings(iSetIFvariable) = "none"
            Else
                strings(iSetIFvariable) = costtype(3)
            End If

            iSetIFvariable = iSetIFvariable + 1
            If IsNothing(costtype(4)) Or costtype(4) = "" Then
                strings(iSetIFvariable) = "none"
            Else
                strings(iSetIFvariable) = costtype(4)
            End If

            iSetIFvariable = iSetIFvariable + 1
            If IsNothing(costtype(5)) Or costtype(5) = "" Then
                strings(iSetIFvariable) = "none"
            Else
                strings(iSetIFvariable) = costtype(5)
            End If

            iSetIFvariable = iSetIFvariable + 1
            If IsNothing(costtype(6)) Or costtype(6) = "" Then
                strings(iSetIFvariable) = "none"
            Else
                strings(iSetIFvariable) = costtype(6)
            End If

            iSetIFvariable = iSetIFvariable + 1
            If IsNothing(ganttstoplight1) Or ganttstoplight1 = "" Then
                strings(iSetIFvariable) = "none"
            Else
                strings(iSetIFvariable) = ganttstoplight1
            End If

            iSetIFvariable = iSetIFvariable + 1
            If IsNothing(ganttstoplight2) Or ganttstoplight2 = "" Then
                strings(iSetIFvariable) = "none"
            Else
                strings(iSetIFvariable) = ganttstoplight2
            End If


            iSetIFvariable = iSetIFvariable + 1
            If IsNothing(Stoplighttype) Or Stoplighttype = "" Then
                strings(iSetIFvariable) = "none"
            Else
                strings(iSetIFvariable) = Stoplighttype
            End If

            iSetIFvariable = iSetIFvariable + 1
            ' A zero or negative column number is saved as "0".
            If StoplightColumnnumber > 0 Then
                strings(iSetIFvariable) = CStr(StoplightColumnnumber)
            Else
                strings(iSetIFvariable) = "0"

            End If

            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(iShowBaseline)
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(ganttshowdependencies)
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(icriticaltasksRed)
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(isDateSensitive)
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(ganttshowcurrentdateline)
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(shadetaskrowpercent)
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(iAddProjectSummaryBars)
            ' The code triples for 1 to 15 come first, followed by all fifteen symbologies. This
            ' matches the two separate loops in GetScheduleTags.
            For icost = 1 To 15
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(codedcolor(icost))
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = codedcode(icost)
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = codedtitle(icost)
            Next icost
            For icost = 1 To 15
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = codedsymbology(icost)
            Next icost
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = ganttoptionalsymbolsdatestatusfield
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = ganttoptionalsymbolsnumericstatusfield
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = codedsymbolsandbarsStatusField
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = codedsymbolsandbarsRowNumber
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = codedsymbolsandbarsSymbology
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = codedsymbolsandbarsToolbox
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(setpercentcompleteforindividualbars)

            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = StartSymbolTextLine2
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = StartSymbolTextLine3

            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = FinishSymbolTextLine2
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = FinishSymbolTextLine3
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(iShowNotesOnSchedule)

            For i = 1 To 7
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(CCSymShape(i))
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CCDateField(i)
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CCSymText1(i)
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CCSymText2(i)
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CCSymText3(i)
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CCSymbolNote(i)
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(CCBarType(i))
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(CCLevel(i))
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(CCPercentComplete(i))
            Next i
            For i = 1 To 7
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(CCSymShowNote(i))
            Next i
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CodeFieldforDynamicRollup
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(CompareCodeLength)

            ' The extended codes 16 to 30 repeat the same triple-then-symbology order in slots 195
            ' to 254.
            For i = 16 To 30
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = CStr(codedcolor(i))
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = codedcode(i)
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = codedtitle(i)
            Next i
            For i = 16 To 30
                iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = codedsymbology(i)
            Next i

            ' The last slot, 255, carries "iconfield=" followed by the result of IconFieldInUse.
            iSetIFvariable = iSetIFvariable + 1 : strings(iSetIFvariable) = "iconfield=" & IconFieldInUse()

            sString = ""
            ' Slots 0 to 254 each get their commas encoded and a trailing comma added. For
            ' example, "a,b" becomes "a%2Cb,", so the value never splits into two fields on
            ' reading.
            For l = 0 To iSetIFvariable - 1
                ' A comma inside a value is written as %2C, which ScheduleTagFields turns back into
                ' a comma after splitting, so the value keeps one slot.
                sString = sString & Replace(strings(l), ",", "%2C") & ","
            Next l
            ' The final slot is appended through FixedUpText without comma encoding or a trailing
            ' comma. The string therefore has 256 fields and no empty field at the end.
            sString = sString & FixedUpText(strings(iSetIFvariable))

            Logthis("saving scheduletag: " & sString, "SaveScheduleTags", ObjMilestones)
            l = Len(sString)
            With ObjMilestones
                ' The full settings go into the expanded tag, and the plain schedule tag is set to
                ' an empty string.
                .setexpandedscheduletag(sString)
                .setscheduletag("")
            End With

        Catch ex As Exception
            ' Any exception is logged as E1, and in that case neither tag is written.
            sString = "E1"
            Logerrormessage(sString, "SaveScheduleTags")

        End Try
    End Sub


End Module

' Loads and saves the current coded-code settings and manages the list of named coded saved sets,
' using registry settings and module-level arrays. CurrentCodesGetSet reads or writes six
' comma-separated entries whose first field is a count, keeping codedcode, codedtitle,
' codedsymbology, codedcolor, codedtoolboxrow and codedmilestonesrow in step by index 1 to 30. The
' saved-set functions work on ListOfCodedSets slots 1 to 49. The counting, lookup and delete
' functions refresh that list with GetListOfCodedSavedSets first. Names are compared trimmed and
' case-insensitively, and the list is stored as one comma-joined entry.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module XLSCodedFunctions

    Public Sub CurrentCodesGetSet(getset As Integer)
        Dim count As Integer = 0
        Dim loopto As Integer
        Dim loopto1 As Integer
        Dim tempstr() As String = New String(400) {}
        Dim tempout() As String = New String(420) {}
        Dim entryname As String
        Dim defaultstring As String
        Dim outstring As String
        Dim temp As Integer
        Try
            ' A getset of 1 reads from the registry, and every other value writes.
            If getset = 1 Then
                entryname = "currentcodedcodes"
                defaultstring = " "
                tempstr = Split(Getregistrysetting(entryname, defaultstring), ",")
                numberofcodedcodes = 0
                ' The count field is converted from text here. If it is not a number, the
                ' conversion throws and the Catch logs the error and ends the whole read, so the
                ' arrays keep their earlier contents.
                temp = tempstr(0)
                ' Only a count above 2 is treated as saved data. A count of 0 to 2 leaves
                ' numberofcodedcodes at 0 and returns before titles, toolbox, symbology, milestone
                ' rows or colors are read, so those arrays keep what they held.
                If temp > 2 Then
                    loopto = temp
                    For count = 1 To loopto
                        codedcode(count) = LTrim(tempstr(count))
                        ' VB compares a String with Nothing as if it were an empty string, so
                        ' entries that are empty after LTrim are not counted.
                        If codedcode(count) <> Nothing Then numberofcodedcodes += 1
                    Next count
                Else
                    numberofcodedcodes = 0
                    Exit Sub
                End If
                ' With more than 2 non-empty codes, the count is fixed at 30 and entries 1 to 30
                ' are copied again, matching the 30 fields the write branch always stores.
                If numberofcodedcodes > 2 Then
                    numberofcodedcodes = 30
                    loopto = numberofcodedcodes
                    For count = 1 To loopto
                        codedcode(count) = LTrim(tempstr(count))
                    Next count
                End If

                entryname = "currentcodedtitles"
                defaultstring = " "
                tempstr = Split(Getregistrysetting(entryname, defaultstring), ",")
                ' numberofcodedcodes is reassigned from each entry's own leading field, so after a
                ' full read it holds the count from the colors entry. Each entry is skipped when
                ' its own count is 2 or less.
                numberofcodedcodes = tempstr(0)
                If numberofcodedcodes > 2 Then
                    loopto = numberofcodedcodes
                    For count = 1 To loopto
                        codedtitle(count) = LTrim(tempstr(count))
                    Next count
                End If

                entryname = "currentcodedtoolbox"
                defaultstring = " "
                tempstr = Split(Getregistrysetting(entryname, defaultstring), ",")
                numberofcodedcodes = tempstr(0)
                If numberofcodedcodes > 2 Then
                    loopto = numberofcodedcodes
                    For count = 1 To loopto
                        ' Toolbox and milestone rows pass 1 as the second argument to
                        ' SmartStringToInt, while colors pass 0.
                        codedtoolboxrow(count) = SmartStringToInt(tempstr(count), 1)
                    Next count
                End If

                entryname = "currentcodedsymbology"
                defaultstring = " "
                tempstr = Split(Getregistrysetting(entryname, defaultstring), ",")
                numberofcodedcodes = tempstr(0)
                If numberofcodedcodes > 2 Then
                    loopto = numberofcodedcodes
                    For count = 1 To loopto
                        codedsymbology(count) = LTrim(tempstr(count))
                    Next count
                End If

                entryname = "currentcodedmilestonesrow"
                defaultstring = " "
                tempstr = Split(Getregistrysetting(entryname, defaultstring), ",")
                numberofcodedcodes = tempstr(0)
                If numberofcodedcodes > 2 Then
                    loopto = numberofcodedcodes
                    For count = 1 To loopto
                        codedmilestonesrow(count) = SmartStringToInt(tempstr(count), 1)
                    Next count
                End If

                entryname = "currentcodedcolors"
                defaultstring = " "
                tempstr = Split(Getregistrysetting(entryname, defaultstring), ",")
                numberofcodedcodes = tempstr(0)
                If numberofcodedcodes > 2 Then
                    loopto = numberofcodedcodes
                    For count = 1 To loopto
                        codedcolor(count) = SmartStringToInt(tempstr(count), 0)
                    Next count
                End If

            Else

                outstring = ""

                ' The write always stores 30 slots, whatever numberofcodedcodes held before. Each
                ' entry is the count followed by items 1 to 30, each with a trailing comma:
                ' "30,A,B,...,". The read's Split therefore yields 32 parts: part 0 is "30", and
                ' the final empty part is never read.
                numberofcodedcodes = 30
                tempout(0) = numberofcodedcodes
                loopto = numberofcodedcodes
                For count = 1 To loopto
                    tempout(count) = codedcode(count)
                Next count
                outstring = ""
                loopto1 = numberofcodedcodes
                For count = 0 To loopto1
                    outstring = outstring & tempout(count) & ","
                Next count
                entryname = "currentcodedcodes"
                Saveregistrysetting(entryname, outstring)

                outstring = ""
                tempout(0) = numberofcodedcodes
                loopto = numberofcodedcodes
                For count = 1 To loopto
                    tempout(count) = codedtitle(count)
                Next count
                loopto1 = numberofcodedcodes
                For count = 0 To loopto1
                    outstring = outstring & tempout(count) & ","
                Next count
                entryname = "currentcodedtitles"
                Saveregistrysetting(entryname, outstring)

                outstring = ""
                tempout(0) = numberofcodedcodes
                loopto = numberofcodedcodes
                For count = 1 To loopto
                    tempout(count) = codedsymbology(count)
                Next count
                loopto1 = numberofcodedcodes
                For count = 0 To loopto1
                    outstring = outstring & tempout(count) & ","
                Next count
                entryname = "currentcodedsymbology"
                Saveregistrysetting(entryname, outstring)

                outstring = ""
                tempout(0) = numberofcodedcodes
                loopto = numberofcodedcodes
                For count = 1 To loopto
                    ' codedcolor, codedtoolboxrow and codedmilestonesrow are numbers, turned into
                    ' text by the implicit conversion that Option Strict Off allows.
                    tempout(count) = codedcolor(count)
                Next count
                loopto1 = numberofcodedcodes
                For count = 0 To loopto1
                    outstring = outstring & tempout(count) & ","
                Next count
                entryname = "currentcodedcolors"
                Saveregistrysetting(entryname, outstring)

                outstring = ""
                loopto = numberofcodedcodes
                For count = 1 To loopto
                    tempout(count) = codedtoolboxrow(count)
                Next count
                tempout(0) = numberofcodedcodes
                loopto1 = numberofcodedcodes
                For count = 0 To loopto1
                    outstring = outstring & tempout(count) & ","
                Next count
                entryname = "currentcodedtoolbox"
                Saveregistrysetting(entryname, outstring)

                outstring = ""
                loopto = numberofcodedcodes
                For count = 1 To loopto
                    tempout(count) = codedmilestonesrow(count)
                Next count
                tempout(0) = numberofcodedcodes
                loopto1 = numberofcodedcodes
                For count = 0 To loopto1
                    outstring = outstring & tempout(count) & ","
                Next count
                entryname = "currentcodedmilestonesrow"
                Saveregistrysetting(entryname, outstring)

                ' CompareCodeLength is written only when CodeLengthValueIsUsable accepts its text
                ' form, so an unusable value leaves the stored setting as it was.
                If CodeLengthValueIsUsable(CStr(CompareCodeLength)) Then
                    entryname = "comparecodelength"
                    defaultstring = CompareCodeLength
                    Saveregistrysetting(entryname, defaultstring)
                End If

                entryname = "CodeFieldforDynamicRollup"
                Saveregistrysetting(entryname, CodeFieldforDynamicRollup)

            End If
        Catch ex As Exception
            ' Any exception, including a non-numeric count or a count beyond the split fields,
            ' ends the routine here. Later entries are skipped, and the caller gets no sign of the
            ' failure.
            Logerrormessage("E1", "CurrentCodesGetSet")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the highest slot from 1 to 49 holding a non-blank name, not the number of names.
    ''' With names in slots 1, 2 and 5 and slot 3 blank, it returns 5.
    ''' </summary>
    Public Function CountOfCodedSavedSets() As Integer
        Dim countedsets As Integer
        GetListOfCodedSavedSets()
        countedsets = 0
        For counter As Integer = 1 To 49
            If Len(Trim(ListOfCodedSets(counter))) > 0 Then
                countedsets = counter
            End If
        Next counter
        CountOfCodedSavedSets = countedsets
    End Function
    ''' <summary>
    ''' Reads ListOfCodedSets as it stands, without refreshing it. Returns "" for an index outside 1
    ''' to 49 or an unset slot.
    ''' </summary>
    Public Function CodedSavedSetName(index As Integer) As String
        If index < 1 Or index > 49 Then
            CodedSavedSetName = ""
        ElseIf IsNothing(ListOfCodedSets(index)) Then
            CodedSavedSetName = ""
        Else
            CodedSavedSetName = Trim(ListOfCodedSets(index))
        End If
    End Function

    ''' <summary>
    ''' Commas separate names in the stored saved-set list, so a name containing one is rejected, as
    ''' are Nothing and a name that is blank after trimming.
    ''' </summary>
    Public Function IsValidCodedSetName(setname As String) As Boolean
        Dim theValue As Boolean
        If setname Is Nothing Then
            theValue = False
        Else
            setname = Trim(setname)
            If Len(setname) < 1 Then theValue = False Else If InStr(setname, ",") > 0 Then theValue = False Else theValue = True
        End If
        IsValidCodedSetName = theValue
    End Function
    ''' <summary>
    ''' "Plan A " matches "plan a". A blank setname would match an empty slot, which is why the
    ''' callers here validate the name first.
    ''' </summary>
    Public Function CodedSavedSetExists(setname As String) As Boolean
        Dim theValue As Boolean
        GetListOfCodedSavedSets()
        theValue = False
        For count As Integer = 1 To 49
            If LCase(Trim(ListOfCodedSets(count))) = LCase(Trim(setname)) Then
                theValue = True
                Exit For
            End If
        Next count
        CodedSavedSetExists = theValue
    End Function
    ''' <summary>
    ''' Checks run in order: valid name, not a duplicate, then room left. Only then is the trimmed
    ''' name passed to Updatefilterlist, and True is returned once that call comes back.
    ''' </summary>
    Public Function AddCodedSavedSet(setname As String) As Boolean
        Dim theValue As Boolean
        If Not IsValidCodedSetName(setname) Then
            theValue = False
        Else
            setname = Trim(setname)
            If CodedSavedSetExists(setname) Then
                theValue = False
            Else
                If CountOfCodedSavedSets() >= 49 Then
                    theValue = False
                Else
                    Updatefilterlist(setname)
                    theValue = True
                End If
            End If
        End If
        AddCodedSavedSet = theValue
    End Function
    Public Function DeleteCodedSavedSet(setname As String) As Boolean
        Dim theValue As Boolean
        Dim temp, index As Integer
        Dim tempout() As String = New String(50) {}
        Dim tempstring As String

        If Not IsValidCodedSetName(setname) Then
            theValue = False
        Else
            setname = Trim(setname)
            If Isstandardset(setname) Then
                theValue = False
            Else
                If Not CodedSavedSetExists(setname) Then
                    theValue = False
                Else
                    Try
                        ' The remaining names are compacted to the front in order, dropping
                        ' blanks. Deleting "b" from slots "A", "", "B", "C" leaves "A" and "C" in
                        ' slots 1 and 2 and clears slots 3 to 49.
                        GetListOfCodedSavedSets()
                        index = 0
                        For counter As Integer = 1 To 49
                            If Len(Trim(ListOfCodedSets(counter))) > 0 Then
                                If LCase(Trim(ListOfCodedSets(counter))) <> LCase(setname) Then
                                    index += 1
                                    tempout(index) = Trim(ListOfCodedSets(counter))
                                End If
                            End If
                        Next counter
                        For counter As Integer = 1 To 49
                            If counter <= index Then
                                ListOfCodedSets(counter) = tempout(counter)
                            Else
                                ListOfCodedSets(counter) = ""
                            End If
                        Next counter

                        ' Names are joined with no trailing comma, unlike the current-code
                        ' entries.
                        tempstring = ""
                        For temp = 1 To index
                            If temp = 1 Then tempstring = tempout(temp) Else tempstring = tempstring & "," & tempout(temp)
                        Next temp

                        codedsavedsets = tempstring
                        Dim ll As String = "codedsavedsets"
                        Saveregistrysetting(ll, tempstring)

                        ' Removes the registry setting named after the set itself, once the list
                        ' no longer holds it.
                        Deleteregistrysetting(setname)
                    Catch ex As Exception
                        Logerrormessage("E1", "DeleteCodedSavedSet")
                        theValue = False
                        ' The GoTo skips the True assignment, so the function returns False. Steps
                        ' completed before the exception, such as the rewritten in-memory list,
                        ' stay in place.
                        GoTo ENDITALL
                    End Try
                    theValue = True
                End If
            End If
        End If
ENDITALL:
        DeleteCodedSavedSet = theValue
    End Function
End Module

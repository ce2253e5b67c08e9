Imports System.Text

''' <summary>
''' Writes the chart setup as one positional comma list. Each value's meaning comes only from its
''' index, so the steps below must keep their order; inserting a value anywhere but the end shifts
''' every later index.
''' </summary>
Public Module XLSScheduleTags

  ''' <summary>
  ''' A column below 1, or a lookup that fails or gives empty text, yields "none", so one bad column
  ''' never aborts the whole tag.
  ''' </summary>
  Private Function FieldOrNone(ByVal col As Integer) As String
    'return the field name at column col, or "none" if it is not set or col is 0
    Try
      If col < 1 Then Return "none"
      Dim f As String = FixedUpText(GetFieldName(col))
      If Len(f) < 1 Then Return "none"
      Return f
    Catch ex As Exception
      Return "none"
    End Try
  End Function

  ''' <summary>
  ''' Null, empty or all-blank text becomes "none"; other text is returned as is, untrimmed.
  ''' </summary>
  Private Function TextOrNone(ByVal s As String) As String
    'turn a " " to none for this list
    If s Is Nothing OrElse Len(Trim(s)) < 1 Then
      Return "none"
    Else
      Return s
    End If
  End Function

  '   ************************************************
  Sub SaveScheduleTags(ByVal ObjMilestones As Object)
    'build a schedule tag to describe the current set up, and 
    'save to the shape
    'passed objmilestones is the pointer to the shape
    Try
      ' Without a target shape nothing is built or saved.
      If ObjMilestones Is Nothing Then Exit Sub

      Dim ptr As String
      Dim j, tl As Integer
      Dim ExMajorType As String

      Dim useStandardStopLight As Boolean

      ' 256 slots, indexes 0 to 255, and the steps below fill them exactly: 8 fixed slots, then
      ' 20+5+6+4+7+45+15+2+1+1+2+1+4+1+63+7+2+45+15+1 = 247 more, so tl ends at 255 with the
      ' iconfield entry. A new field needs a larger array; otherwise the write throws, the catch
      ' logs E1 and no tag is saved.
      Dim scheduleTagArray(255) As String
      For j = 0 To 255
        scheduleTagArray(j) = "none"
      Next j

      'and start putting in the values
      'start with the field names commmon to everything ====================
      'get this field name first to reuse
      ExMajorType = FixedUpText(Getregistrysetting("exmajortype", ""))
      ' A coded setup overrides whatever major type the registry holds.
      If iCoded = 1 Then ExMajorType = "coded"
      'store symbology type = coded, uncoded, otherwise value of keycodecol
      scheduleTagArray(0) = "Refreshable"
      scheduleTagArray(1) = FieldOrNone(iStartText1) '1
      scheduleTagArray(2) = FieldOrNone(iFinishText1)  '2
      ' An empty type is stored as "none" so the slot is never blank.
      scheduleTagArray(3) = If(Len(ExMajorType) > 0, ExMajorType, "none")    '3
      scheduleTagArray(4) = (FixedUpText(ptemplatename))  '4
      scheduleTagArray(5) = "excel"    '5
      scheduleTagArray(6) = CStr(CurrentCodedSymbologytype) '6
      scheduleTagArray(7) = FieldOrNone(iStartNote) '7
      scheduleTagArray(8) = FieldOrNone(iFinishNote)  '8
      'set the cursor following the pre-set values, above fixed locations
      tl = 8

      'symbology fields ===================
      '10 pairs of placeholders
      For j = 1 To 10
        tl = tl + 1
        scheduleTagArray(tl) = "none"
        tl = tl + 1
        scheduleTagArray(tl) = "none"
      Next j

      'after the symbology fields, pass 5 zeros
      For j = 1 To 5
        tl = tl + 1
        scheduleTagArray(tl) = "0"
      Next j

      'pass 6 xls style values
      For j = 1 To 6
        tl = tl + 1
        scheduleTagArray(tl) = TextOrNone(FixedUpText(Getregistrysetting("xlsvs" + CStr(j), "none")))
      Next j

      'standard type stoplight (for pre-4.5)
      useStandardStopLight = (mStdStopCol > 0) AndAlso (FixedUpText(mStdStopType) <> "none") AndAlso Len(mStdStopType) > 0
      tl = tl + 1
      scheduleTagArray(tl) = If(Not useStandardStopLight, "none", TextOrNone(FixedUpText(Getregistrysetting("xlsstoplightcolA", "none"))))

      'directions column
      tl = tl + 1
      ' The second column applies only to types other than "singlenumber".
      scheduleTagArray(tl) = If(useStandardStopLight AndAlso FixedUpText(mStdStopType) <> "singlenumber", TextOrNone(FixedUpText(Getregistrysetting("xlsstoplightcolB", "none"))), "none")

      'standard stoplight type
      tl = tl + 1
      scheduleTagArray(tl) = If(Not useStandardStopLight, "none", FixedUpText(mStdStopType))

      'the standard stoplight column
      tl = tl + 1
      scheduleTagArray(tl) = If(useStandardStopLight, CStr(mStdStopCol), "0")

      'baseline in use flag, then placeholders
      tl = tl + 1
      ' Either baseline column alone sets the flag.
      If iBaselineStart > 0 OrElse iBaselineFinish > 0 Then
        scheduleTagArray(tl) = "1"
      Else
        scheduleTagArray(tl) = "0"
      End If
      tl = tl + 1
      scheduleTagArray(tl) = "0"
      tl = tl + 1
      scheduleTagArray(tl) = "0"
      tl = tl + 1
      scheduleTagArray(tl) = "0"
      tl = tl + 1
      scheduleTagArray(tl) = "0"
      tl = tl + 1
      scheduleTagArray(tl) = "0"
      tl = tl + 1
      scheduleTagArray(tl) = "0"

      'add the straight up xls coded parameters
      For j = 1 To 15
        tl = tl + 1
        ' Only codes 1 to 15 go here; codes 16 to 30 are written after the color change section.
        scheduleTagArray(tl) = CStr(codedcolor(j))
        tl = tl + 1
        scheduleTagArray(tl) = TextOrNone(codedcode(j))
        tl = tl + 1
        scheduleTagArray(tl) = TextOrNone(codedtitle(j))
      Next

      'these come in now for 4.0, 4.1
      For j = 1 To 15
        tl = tl + 1
        scheduleTagArray(tl) = CStr(codedsymbology(j))
      Next

      'now add fixes that do not fit above for 4.1 -- 4.2
      '2 milestone symbols
      tl = tl + 1
      scheduleTagArray(tl) = "none"
      tl = tl + 1
      scheduleTagArray(tl) = "none"

      'start note for bars
      tl = tl + 1
      scheduleTagArray(tl) = "none"

      'the scheduleupdatepct placeholder, now switched empty codestring
      tl = tl + 1
      scheduleTagArray(tl) = "none"

      'the last two milestone symbols, updated in 4.2
      tl = tl + 1
      scheduleTagArray(tl) = "none"
      tl = tl + 1
      scheduleTagArray(tl) = "none"
      '*********************** new tags, added to file 3/2015

      'ptemplatename taken from top, obsolete

      'save a placeholder here, was ms project date, schedule owner
      tl = tl + 1
      scheduleTagArray(tl) = "0"

      'the 2nd start, 3rd start, 2nd finish and 3rd finish text fields
      tl = tl + 1
      scheduleTagArray(tl) = FieldOrNone(iStartText2)
      tl = tl + 1
      scheduleTagArray(tl) = FieldOrNone(iStartText3)
      tl = tl + 1
      scheduleTagArray(tl) = FieldOrNone(iFinishText2)
      tl = tl + 1
      scheduleTagArray(tl) = FieldOrNone(iFinishText3)

      'show notes on schedule
      tl = tl + 1
      scheduleTagArray(tl) = CStr(iShowNotesOnSchedule)

      'the special color change section
      For j = 1 To 7
        tl = tl + 1
        scheduleTagArray(tl) = CStr(CCSymShape(j)) 'used 0,1,2
        tl = tl + 1
        scheduleTagArray(tl) = TextOrNone(CCDateField(j))
        tl = tl + 1
        scheduleTagArray(tl) = TextOrNone(CCSymText1(j))
        tl = tl + 1
        scheduleTagArray(tl) = TextOrNone(CCSymText2(j))
        tl = tl + 1
        scheduleTagArray(tl) = TextOrNone(CCSymText3(j))
        tl = tl + 1
        scheduleTagArray(tl) = TextOrNone(CCSymbolNote(j))
        tl = tl + 1
        scheduleTagArray(tl) = CStr(CCBarType(j))
        tl = tl + 1
        scheduleTagArray(tl) = CStr(CCLevel(j))
        tl = tl + 1
        scheduleTagArray(tl) = CStr(CCPercentComplete(j))
      Next j
      For j = 1 To 7
        '7/30/2018 resurrect for availabe options last
        tl = tl + 1
        scheduleTagArray(tl) = CStr(CCSymShowNote(j))
      Next

      '5/17/2017 moving these values to the bottom of this group for compatibility
      tl = tl + 1
      scheduleTagArray(tl) = TextOrNone(CodeFieldforDynamicRollup)
      tl = tl + 1
      scheduleTagArray(tl) = CStr(CompareCodeLength)

      '2nd and 3rd codes and sym
      For j = 16 To 30
        tl = tl + 1
        scheduleTagArray(tl) = CStr(codedcolor(j))
        tl = tl + 1
        scheduleTagArray(tl) = TextOrNone(codedcode(j))
        tl = tl + 1
        scheduleTagArray(tl) = TextOrNone(codedtitle(j))
      Next

      For j = 16 To 30
        tl = tl + 1
        scheduleTagArray(tl) = CStr(codedsymbology(j))
      Next

      'The Dynamic Icon field, saved by name as iconfield=<name>
      tl = tl + 1
      ' Final slot, index 255; the icon field is saved by name rather than by column number.
      scheduleTagArray(tl) = "iconfield=" + IconFieldInUse()

      Dim stb As New StringBuilder()
      ' Commas inside values become spaces so a value cannot split into two fields. The last slot
      ' gets no trailing comma, so the tag holds tl + 1 = 256 fields.
      For j = 0 To tl - 1
        stb.Append(Replace(scheduleTagArray(j), ",", " ")).Append(",")
      Next
      stb.Append(FixedUpText(scheduleTagArray(tl)))

      ptr = stb.ToString

      Logerrormessage("saving scheduletag: " & ptr, "SaveScheduleTags")
      With ObjMilestones
        ' These late-bound calls need the object to expose both members. The full tag goes into
        ' the expanded tag and the short tag is cleared.
        .setexpandedscheduletag(ptr)
        .setscheduletag("")
      End With

    Catch ex As Exception
      ' Only "E1" is logged; the exception details are dropped.
      Logerrormessage("E1", "SaveScheduleTags")
    End Try

  End Sub

End Module

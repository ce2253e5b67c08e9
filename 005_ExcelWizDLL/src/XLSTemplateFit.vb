''' <summary>
''' Tells whether the loaded schedule can feed a given template. TemplateFitAnswer looks up the
''' template's required items in Needs. It checks each item either as a mapped column through Mapped
''' or as a picked field through Picked. Missing items are turned into readable labels from
''' MappingNames or PickerNames, and Listed joins them into one sentence. The checks run in a fixed
''' order: nothing mapped at all, then a custom chart template, then an unknown template, then key
''' dates, then mapped fields, then picked fields. Only the first problem found is reported.
''' </summary>
Public Module XLSTemplateFit

  'This module answers in plain language whether the loaded schedule has
  'everything a template needs to draw. It counts only fields the template
  'needs, what is mapped to a real name, and what is picked. It only
  'reports what is missing and does not change anything.

  Private ReadOnly MappingNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
    {"start", "start dates"},
    {"finish", "finish dates"},
    {"baseline", "baseline dates"},
    {"percent", "percent complete values"},
    {"outline", "outline levels (summary tasks)"},
    {"keydate", "key date columns (Date 1 to Date 5)"}
}

  ''' <summary>
  ''' These labels feed the "pick the ..." message, and the keys match the picker items used in
  ''' Needs.
  ''' </summary>
  Private ReadOnly PickerNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
    {"bac", "Budget"},
    {"actualcost", "Actual cost"},
    {"evpercent", "% complete"},
    {"ragstatus", "Status"}
}

  'The required fields for each template
  Private ReadOnly Needs As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase) From {
    {"basicgantt", {"start", "finish"}},
    {"basicgantt2", {"start", "finish", "baseline"}},
    {"basicgantt3", {"start", "finish"}},
    {"basicgantt4", {"start", "finish"}},
    {"basicgantt5", {"start", "finish", "baseline"}},
    {"basicgantt6", {"start", "finish"}},
    {"basicgantt7", {"start", "finish"}},
    {"basicgantt8", {"start", "finish"}},
    {"wallsizedgantt", {"start", "finish"}},
    {"roadmap", {"start", "finish", "baseline"}},
    {"finishdates", {"finish"}},
    {"finishdatesrolledup", {"finish", "outline"}},
    {"finishdatesscattered", {"finish", "outline"}},
    {"finishvsbaseline", {"finish", "baseline"}},
    {"statuscodedfinishdates", {"finish", "percent"}},
    {"keydates", {"finish", "keydate"}},
    {"presentationtimeline", {"start", "finish", "outline"}},
    {"birdsonthewire", {"finish", "outline"}},
    {"earnedvaluedashboard", {"start", "finish", "bac", "actualcost", "evpercent"}},
    {"dashboardsummarychart", {"start", "finish", "bac", "actualcost", "evpercent"}},
    {"dashboardchart4", {"start", "finish", "bac", "actualcost", "evpercent"}},
    {"dashboardchart5", {"start", "finish", "bac", "actualcost", "evpercent"}},
    {"graphonschedule", {"start", "finish", "bac", "actualcost", "evpercent"}},
    {"graphbelowschedule", {"start", "finish", "bac", "actualcost", "evpercent"}},
    {"projectfundingdashboard", {"start", "finish", "bac", "actualcost"}},
    {"statuscoloredbarchart", {"start", "finish", "bac", "actualcost", "ragstatus"}}
}

  'Answer the template fit question in plain language
  'thirdfield is the % complete field, or the status field for statuscoloredbarchart
  Public Function TemplateFitAnswer(ByVal templatekey As String, ByVal bacField As String,
      ByVal actualCostField As String, ByVal thirdField As String) As String

    Try
      ' Asks the user to map first only when start, finish and task name are all unmapped; if any
      ' one is mapped, the detailed checks run.
      If Not Mapped(iStartDate) AndAlso Not Mapped(iFinishDate) AndAlso Not Mapped(iTaskName) Then
        Return "Yes, but map fields first."
      End If

      ' Any non-blank excharttemplate setting skips every check and answers yes.
      If Len(Trim(Getregistrysetting("excharttemplate", "") & "")) > 0 Then Return "Yes."

      Dim req() As String = Nothing
      ' A template key missing from Needs has no known requirements, so it is answered yes.
      If Not Needs.TryGetValue(FixedUpText(templatekey), req) Then Return "Yes."

      Dim mapMissing As New List(Of String)
      Dim pickMissing As New List(Of String)
      Dim dateTick As Boolean = False

      For Each item As String In req
        Select Case LCase(item)
          Case "start"
            If Not Mapped(iStartDate) Then mapMissing.Add(MappingNames(item))
          Case "finish"
            If Not Mapped(iFinishDate) Then mapMissing.Add(MappingNames(item))
          Case "baseline"
            If Not Mapped(iBaselineStart) AndAlso Not Mapped(iBaselineFinish) Then mapMissing.Add(MappingNames(item))
          Case "percent"
            If Not Mapped(iPercentComplete) Then mapMissing.Add(MappingNames(item))
          Case "outline"
            If Not Mapped(iOutlineLevel) Then mapMissing.Add(MappingNames(item))
          Case "keydate"
            ' Any one of Date1 to Date5 being mapped is enough; the flag is set only when all five
            ' are unmapped.
            If Not (Mapped(iDate1) OrElse Mapped(iDate2) OrElse Mapped(iDate3) OrElse Mapped(iDate4) OrElse Mapped(iDate5)) Then dateTick = True
          Case "bac"
            If Not Picked(bacField) Then pickMissing.Add(PickerNames(item))
          Case "actualcost"
            If Not Picked(actualCostField) Then pickMissing.Add(PickerNames(item))
          ' Both items read thirdField, which holds the % complete field or the status field
          ' depending on the template.
          Case "evpercent", "ragstatus"
            If Not Picked(thirdField) Then pickMissing.Add(PickerNames(item))
        End Select
      Next

      'Date1 to Date 5 serve as key date columns, but any of them mapped counts
      If dateTick Then
        ' Checked before the other lists, so a key date gap hides any other missing fields.
        Return "No, Date1 to Date 5 (key dates) are not mapped."
      End If

      If mapMissing.Count > 0 Then
        Return "No, there are no " & Listed(mapMissing) & "."
      End If

      If pickMissing.Count > 0 Then
        ' For example, Budget alone gives "No, pick the Budget field.", and Budget with Actual
        ' cost gives "No, pick the Budget and Actual cost fields."
        Return "No, pick the " & Listed(pickMissing) & If(pickMissing.Count = 1, " field.", " fields.")
      End If

      Return "Yes."

    Catch ex As Exception
      Logerrormessage("E1", "TemplateFitAnswer")
    End Try
    ' Reached only after an exception has been logged, so a failure never blocks the user.
    Return "Yes."

  End Function

  Private Function Listed(ByVal items As List(Of String)) As String
    Select Case items.Count
      Case 0
        Return ""
      Case 1
        Return items(0)
      Case 2
        Return items(0) & " and " & items(1)
      Case Else
        ' Joins all but the last item with commas, then adds "and". For example, Budget, Actual
        ' cost and % complete becomes "Budget, Actual cost and % complete".
        Return String.Join(", ", items.ToArray, 0, items.Count - 1) & " and " & items(items.Count - 1)
    End Select
  End Function

  Private Function Picked(ByVal fieldText As String) As Boolean
    Dim s As String = FixedUpText(Trim(fieldText & ""))
    ' A blank entry and the text "none" both count as not picked.
    Return Len(s) > 0 AndAlso s <> "none"
  End Function

  Private Function Mapped(ByVal col As Integer) As Boolean
    Try
      ' A column of -1 is treated as mapped, zero and other negatives as unmapped.
      If col = -1 Then Return True
      If col < 1 Then Return False
      ' A column past Lastcol is unmapped, but only while Lastcol is positive.
      If (Lastcol > 0) AndAlso (col > Lastcol) Then Return False
      Return (FixedUpText(GetFieldName(col) & "") <> "none")
    Catch ex As Exception
      ' If looking up the field name fails, any positive column is still counted as mapped.
      Return (col > 0)
    End Try
  End Function

End Module

' Maps a lowercase Miles row field key to the matching Project field name, or to an empty string
' when the key has no mapping. Keys ending in a number go to numbered custom fields with a
' per-family index limit; other keys are matched against a fixed alias list.
Imports BrasaFen
Imports System.Security.Permissions
Imports System.Text.RegularExpressions
Imports Microsoft.Win32


Partial Public Module MPCCreateProjFromMiles

    ''' <summary>
    ''' Given a Miles row field name (which may be indexed for text, cost, etc
    ''' item), return the Project field name (Resource Names, Priority, Text10)
    ''' </summary>
    Private Function ProjectFieldFromKey(key As String) As String

      If Len(key) = 0 Then
         Return ""
      End If

      ' The match is case-sensitive and anchored at both ends, so only whole lowercase keys such
      ' as "text10" count as indexed; "Text10" misses here and the alias Select.
      Dim mIndex = System.Text.RegularExpressions.Regex.Match(key, "^(text|number|flag|date|cost|duration|start|finish|outlinecode)(\d+)$")
      If mIndex.Success Then
         Dim indexInt As Integer = CInt(mIndex.Groups(2).Value)
         Select Case mIndex.Groups(1).Value
            Case "text"
               ' An out-of-range index leaves the Select and falls to the empty return below:
               ' "text31" gives "", while "text30" gives "Text30".
               If indexInt < 1 OrElse indexInt > 30 Then Exit Select
               Return "Text" & indexInt
            Case "number"
               If indexInt < 1 OrElse indexInt > 20 Then Exit Select
               Return "Number" & indexInt
            Case "flag"
               If indexInt < 1 OrElse indexInt > 20 Then Exit Select
               Return "Flag" & indexInt
            Case "date"
               If indexInt < 1 OrElse indexInt > 10 Then Exit Select
               Return "Date" & indexInt
            Case "cost"
               If indexInt < 1 OrElse indexInt > 10 Then Exit Select
               Return "Cost" & indexInt
            Case "duration"
               If indexInt < 1 OrElse indexInt > 10 Then Exit Select
               Return "Duration" & indexInt
            Case "start"
               If indexInt < 1 OrElse indexInt > 10 Then Exit Select
               Return "Start" & indexInt
            Case "finish"
               If indexInt < 1 OrElse indexInt > 10 Then Exit Select
               Return "Finish" & indexInt
            Case "outlinecode"
               If indexInt < 1 OrElse indexInt > 10 Then Exit Select
               ' No space goes before the index, so "outlinecode3" becomes "Outline Code3".
               Return "Outline Code" & indexInt
         End Select
         ' A failed indexed key never reaches the alias list, so "cost0" yields "", whereas plain
         ' "cost" has no digits and maps to "Cost" there.
         Return ""
      Else
         ' Several aliases map to one Project field, for example "acwp" to "Actual Cost".
         Select Case key
            Case "resourcenames", "resources", "resource", "resourcename", "assignedto", "owner"
               Return "Resource Names"
            Case "predecessors", "predecessor"
               Return "Predecessors"
            Case "successors", "successor"
               Return "Successors"
            Case "wbs", "wbscode"
               Return "WBS"
            Case "notes", "note", "comments", "comment"
               Return "Notes"
            Case "priority"
               Return "Priority"
            Case "deadline"
               Return "Deadline"
            Case "cost", "totalcost"
               Return "Cost"
            Case "fixedcost"
               Return "Fixed Cost"
            Case "actualcost", "acwp", "actualcosts", "actualcostofworkperformed"
               Return "Actual Cost"
            Case "baselinecost", "bac", "budgetatcompletion", "budget"
               Return "Baseline Cost"
            Case "work"
               Return "Work"
            Case "contact"
               Return "Contact"
            Case "hyperlink", "link"
               Return "Hyperlink"
            Case "constraintdate"
               Return "Constraint Date"
            Case "constrainttype"
               Return "Constraint Type"
            Case "milestone"
               Return "Milestone"
         End Select
      End If
      ' Reached by any non-indexed key outside the alias list.
      Return ""
    End Function

End Module

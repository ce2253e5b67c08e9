' Writes the milestone dates and captions for one row into a Microsoft Project task's custom
' fields, and defines Gantt bar styles that draw each of those dates as a black diamond with its
' caption on the right. AddMilestoneMarkers reads the row's symbols from Objmilestones1, keeps
' dated "normal" symbols, sorts them by date, and writes up to ten of them into Finish1–Finish10
' and Text21–Text30. AddMilestoneMarkerBarStyles builds styles for those same field pairs, so both
' methods must keep the same numbering. Failures are logged rather than raised to the caller.
Imports BrasaFen.MPCWizFns
Imports System.Management
Imports Microsoft.Office.Interop

Partial Public Module MPCCreateProjFromMiles
    ''' <summary>
    ''' Marker n always pairs Finish n with Text(20+n). Field constants are cached in MarkerDateId
    ''' and MarkerTextId, which are filled the first time each n is used.
    ''' </summary>
    Private Sub AddMilestoneMarkers(task As MSProject.Task, y As Integer)
        ' Write the date of each milestone icon: put dates into columns Finish1, Finish2, ...
        ' And text labels into Text21 onwards, column Text(20+n) for marker n.
        ' This handles symbollines holding more than one milestone.
        Try
            Dim nsymbols As Integer = Objmilestones1.getnumberofsymbolsinline(y)
            If nsymbols < 1 Then Exit Sub
            ' The array is declared with upper bound nsymbols, so it has slots 0..nsymbols and the
            ' 1-based symbol index i fits. Slot 0 is never used.
            Dim MDates As New List(Of DateTime), MTexts As New List(Of String), AlreadyAdded(nsymbols) As Boolean
            For i = 1 To nsymbols
                If AlreadyAdded(i) Then Continue For ' was already added as a dependent of another
                Dim usage As String = "" ' usage is e.g. "normal"
                Try
                    ' If any lookup throws, usage stays empty and the symbol is ignored. Appending
                    ' "" turns a Nothing result into an empty string before LCase.
                    usage = LCase(Objmilestones1.gettoolboxsymbolproperty(CInt(Objmilestones1.getsymbolproperty(y, i, "SymbolType")), "usage") & "")
                Catch ex As Exception
                End Try
                If usage = "normal" Then ' only these are milestones
                    Dim d As Integer = 0
                    Try
                        ' If the lookup fails, d stays 0, so the symbol falls through to the date
                        ' branch below.
                        d = Objmilestones1.getsymbolproperty(y, i, "HorizontalConnection", 1)
                        ' will be zero if there are no dependents
                    Catch ex As Exception
                    End Try
                    ' The connection counts only if it points to a different symbol on this row
                    ' (1..nsymbols). When it does, both ends are marked and neither is written as
                    ' a marker, and when the loop reaches d it skips it.
                    If d > 0 AndAlso d <= nsymbols AndAlso d <> i Then
                        AlreadyAdded(i) = True
                        AlreadyAdded(d) = True
                    Else
                        Dim dateval0 As String = Objmilestones1.getsymbolproperty(y, i, "date") & ""
                        ' A symbol with a missing or unparseable date is dropped silently.
                        If IsDate(dateval0) Then
                            Dim caption As String = SymbolCaption(y, i), dateval As Date = dateval0, pt As Integer = MDates.Count
                            ' This is an insertion sort: pt becomes the first position whose date
                            ' is strictly later. Equal dates go after existing ones, so they keep
                            ' symbol order. Example: [1 Mar, 5 Mar] plus 3 Mar gives pt=1, and
                            ' plus 5 Mar gives pt=2.
                            For j = 0 To MDates.Count - 1
                                If dateval < MDates.Item(j) Then
                                    pt = j
                                    Exit For
                                End If
                            Next
                            MDates.Insert(pt, dateval)
                            ' MTexts is inserted at the same position so that captions stay
                            ' aligned with their dates.
                            MTexts.Insert(pt, caption)
                        End If
                    End If
                End If
            Next
            If MDates.Count = 0 Then Return
            ' Because the lists are sorted, the ten markers written are the earliest ten.
            If MDates.Count > 10 Then
                Logthis2("Export row " & y & ": " & MDates.Count & " milestones, only the first ten shown as markers", objmilestones)
            End If
            For im = 1 To Math.Min(10, MDates.Count)
                ' A zero entry means the field constant is not yet resolved. For example, im=3
                ' resolves Finish3 and Text23.
                If MarkerDateId(im) = 0 Then
                    MarkerDateId(im) = objproject2.Application.FieldNameToFieldConstant("Finish" & im, MSProject.PjFieldType.pjTask)
                    MarkerTextId(im) = objproject2.Application.FieldNameToFieldConstant("Text" & (20 + im), MSProject.PjFieldType.pjTask)
                End If
                ' Each marker has its own Try, so one rejected field does not stop the remaining
                ' markers.
                Try
                    task.SetField(MarkerDateId(im), Format(MDates.Item(im - 1), "General Date"))
                    ' An empty caption leaves the text field unchanged. Longer captions are cut to
                    ' 255 characters.
                    If Len(MTexts.Item(im - 1)) > 0 Then task.SetField(MarkerTextId(im), Left(MTexts.Item(im - 1), 255))
                Catch ex As Exception
                    Logthis2("Export row " & y & ": marker " & im & " failed: " & ex.Message, objmilestones)
                End Try
            Next
        Catch ex As Exception
            ' This catch covers failures outside the per-marker Try, such as reading the symbol
            ' count or properties.
            Dim smsg As String = "row " & y & ": " & ex.Message
            Logerrormessage(smsg, "AddMilestoneMarkers")
        End Try
    End Sub
    ''' <summary>
    ''' Creates ten styles, "Milestone marker 1" to "Milestone marker 10", with each one drawing a
    ''' diamond at Finish j and showing Text(20+j) on the right.
    ''' </summary>
    Private Sub AddMilestoneMarkerBarStyles(proj As MSProject.Project)
        ' Add bar styles under Format|Bar Styles for displaying milestone markers.
        ' Markers use columns Finish1, Finish2, Text21, Text22 onwards and display the text at the right.
        ' To avoid possible bad effects of having to translate  Format|BarStyles syntax into VBA, just try examples until one is accepted.
        Dim app As Object = proj.Application, outcome As Integer = 0
        Dim name1 As String, fromfield As String, rightfield As String, success As Boolean, logg As String
        For j = 1 To 10
            name1 = "Milestone marker " & j
            fromfield = "Finish" & j
            rightfield = "Text" & (20 + j)
            success = False : logg = ""
            ' Style 1 tries forms 1 to 4 in order. After a form succeeds, later styles try only
            ' that form. Example: if form 2 works for j=1, then j=2..10 try only {2}.
            For Each i As Integer In If(outcome > 0, New Integer() {outcome}, New Integer() {1, 2, 3, 4})
                Try
                    Select Case i
                        Case 1
                            app.GanttBarStyleEdit(Item:=name1, _
                                                  Create:=True, _
                                                  Name:=name1, _
                                                  StartShape:=MSProject.PjBarEndShape.pjDiamond, _
                                                  StartType:=MSProject.PjBarType.pjSolid, _
                                                  StartColor:=MSProject.PjColor.pjBlack, _
                                                  ShowFor:="Normal", _
                                                  Row:=1, _
                                                  From:=fromfield, _
                                                  To:=fromfield, _
                                                  RightText:=rightfield)
                        ' This is the same as form 1 but without the Name argument.
                        Case 2
                            app.GanttBarStyleEdit(Item:=name1, _
                                                  Create:=True, _
                                                  StartShape:=MSProject.PjBarEndShape.pjDiamond, _
                                                  StartType:=MSProject.PjBarType.pjSolid, _
                                                  StartColor:=MSProject.PjColor.pjBlack, _
                                                  ShowFor:="Normal", _
                                                  Row:=1, _
                                                  From:=fromfield, _
                                                  To:=fromfield, _
                                                  RightText:=rightfield)
                        ' Passes numeric field constants instead of field names.
                        Case 3
                            Dim fromfieldint As Long = app.FieldNameToFieldConstant(fromfield, MSProject.PjFieldType.pjTask)
                            Dim rightfieldint As Long = app.FieldNameToFieldConstant(rightfield, MSProject.PjFieldType.pjTask)
                            app.GanttBarStyleEdit(Item:=name1, _
                                                  Create:=True, _
                                                  Name:=name1, _
                                                  StartShape:=MSProject.PjBarEndShape.pjDiamond, _
                                                  StartType:=MSProject.PjBarType.pjSolid, _
                                                  StartColor:=MSProject.PjColor.pjBlack, _
                                                  ShowFor:="Normal", _
                                                  Row:=1, _
                                                  From:=fromfieldint, _
                                                  To:=fromfieldint, _
                                                  RightText:=rightfieldint)
                        ' Creates the style first, then sets its fields in a second call to the
                        ' same item.
                        Case 4
                            app.GanttBarStyleEdit(Item:=name1, _
                                                  Create:=True, _
                                                  Name:=name1, _
                                                  StartShape:=MSProject.PjBarEndShape.pjDiamond, _
                                                  StartType:=MSProject.PjBarType.pjSolid, _
                                                  StartColor:=MSProject.PjColor.pjBlack)
                            app.GanttBarStyleEdit(Item:=name1, _
                                                  ShowFor:="Normal", _
                                                  Row:=1, _
                                                  From:=fromfield, _
                                                  To:=fromfield, _
                                                  RightText:=rightfield)
                    End Select
                    success = True
                    If outcome = 0 Then
                        outcome = i : Logthis2("Export: milestone marker bar styles accepted in form " & i, objmilestones)
                    End If
                    Exit For
                Catch ex As Exception
                    ' Collects the message from each form that was tried, so the failure log shows
                    ' why every form was rejected.
                    logg = logg & " [" & i & "] " & ex.Message
                End Try
            Next
            ' The first style that no form accepts ends the method, and later marker styles are
            ' not attempted.
            If Not success Then Logthis2("Export: bar style for marker " & j & " failed:" & logg, objmilestones) : Exit Sub
        Next
    End Sub
End Module

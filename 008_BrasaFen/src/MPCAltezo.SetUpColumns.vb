' Lays out the columns of a milestones chart object, driven late-bound through Object, by giving
' each configured column a width and widening the page when the columns outgrow it. SetUpColumns
' branches on the shared WhichMain mode: "wizard" calls FormatWizardColumnsFromPicks only when
' AnyColumnTagged finds no tagged column, "customtemplate" changes nothing, and any other mode
' sizes up to five left columns from slot 1 and five right columns from slot 11.
' SetUpColumnsWizard instead totals the widths already on the chart. Both read and write
' module-level state (nextrightcolumn, totalcolumnwidths, pagesizex, pagesizey, FNname,
' errortext), so the order in which they run matters.
Imports Microsoft.Office.Interop

Partial Public Module MPCAltezo
  Public Sub SetUpColumns(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)

    Dim lnext As Integer
    Dim lcolumnwidth As Double

    ' FNname and errortext are shared state that record which routine and step is running;
    ' errortext moves to "finish" on the way out.
    FNname = "SetUpColumn"

    errortext = "start"
    If WhichMain = "wizard" Then
      ' In wizard mode the picks are applied only when no column already carries a meaningful tag,
      ' so an existing tagged layout is left as it is.
      If AnyColumnTagged(ObjMilestones) = False Then
        FormatWizardColumnsFromPicks(ObjProject, ObjMilestones)
      End If
    Else
      ' The customtemplate mode has an empty branch, so its columns keep their current widths and
      ' fonts.
      If WhichMain = "customtemplate" Then
      Else

        Try
          ' Unless a custom construct template is in use, font size and style on all 20 column
          ' slots are reset to -1 before any widths are set.
          If BUsingCustomConstructTemplate = False Then
            For lnext = 1 To 20
              ObjMilestones.SetColumnProperty(lnext, "fontsize", -1)
              ObjMilestones.SetColumnProperty(lnext, "fontstyle", -1)
            Next
          End If
          ' Lowercasing lets the "none" test below match any casing of that word.
          ColumnLeft(1) = LCase(ColumnLeft(1))
          ColumnLeft(2) = LCase(ColumnLeft(2))
          ColumnLeft(3) = LCase(ColumnLeft(3))
          ColumnLeft(4) = LCase(ColumnLeft(4))
          ColumnLeft(5) = LCase(ColumnLeft(5))
          ' Left columns are packed from slot 1 upward, and only shown columns advance
          ' nextleftcolumn. For example, if ColumnLeft(1) is "none" and ColumnLeft(2) is a name
          ' field, slot 1 gets width 2.5.
          nextleftcolumn = 1
          ' The > " " test is a string comparison, so an empty entry fails it and is skipped like
          ' "none".
          If ColumnLeft(1) > " " And ColumnLeft(1) <> "none" Then
            ' Name fields get 2.5 and every other field gets 0.7. totalcolumnwidths is not reset
            ' here, so these widths add onto whatever total it already held.
            If IsNameField(ColumnLeft(1)) = True Then
              lcolumnwidth = 2.5
            Else
              lcolumnwidth = 0.7
            End If
            lnext = nextleftcolumn
            ' Slot 1 is passed literally here, which matches nextleftcolumn because that value was
            ' just set to 1.
            ObjMilestones.SetColumnWidth(1, lcolumnwidth)
            totalcolumnwidths = totalcolumnwidths + lcolumnwidth
            nextleftcolumn = nextleftcolumn + 1
          End If
        Catch ex As Exception
          ' Each column has its own Try block, so a failure is logged under its own code and the
          ' remaining columns are still sized. If SetColumnWidth throws, the slot counter is not
          ' advanced, and the next shown column reuses that slot.
          Logerrormessage("E1", "SetUpColumn")
        End Try

        Try
          If ColumnLeft(2) > " " And ColumnLeft(2) <> "none" Then
            If IsNameField(ColumnLeft(2)) = True Then
              lcolumnwidth = 2.5
            Else
              lcolumnwidth = 0.7
            End If
            lnext = nextleftcolumn
            ObjMilestones.SetColumnWidth(lnext, lcolumnwidth)
            totalcolumnwidths = totalcolumnwidths + lcolumnwidth
            nextleftcolumn = nextleftcolumn + 1
          End If
        Catch ex As Exception
          Logerrormessage("E2", "SetUpColumn")
        End Try

        Try
          If ColumnLeft(3) > " " And ColumnLeft(3) <> "none" Then
            If IsNameField(ColumnLeft(3)) = True Then
              lcolumnwidth = 2.5
            Else
              lcolumnwidth = 0.7
            End If
            lnext = nextleftcolumn
            ObjMilestones.SetColumnWidth(lnext, lcolumnwidth)
            totalcolumnwidths = totalcolumnwidths + lcolumnwidth
            nextleftcolumn = nextleftcolumn + 1
          End If

        Catch ex As Exception
          Logerrormessage("E3", "SetUpColumn")
        End Try

        Try
          If ColumnLeft(4) > " " And ColumnLeft(4) <> "none" Then
            If IsNameField(ColumnLeft(4)) = True Then
              lcolumnwidth = 2.5
            Else
              lcolumnwidth = 0.7
            End If
            lnext = nextleftcolumn
            ObjMilestones.SetColumnWidth(lnext, lcolumnwidth)
            totalcolumnwidths = totalcolumnwidths + lcolumnwidth
            nextleftcolumn = nextleftcolumn + 1
          End If

        Catch ex As Exception
          Logerrormessage("E4", "SetUpColumn")
        End Try

        Try
          If ColumnLeft(5) > " " And ColumnLeft(5) <> "none" Then
            If IsNameField(ColumnLeft(5)) = True Then
              lcolumnwidth = 2.5
            Else
              lcolumnwidth = 0.7
            End If
            lnext = nextleftcolumn
            ObjMilestones.SetColumnWidth(lnext, lcolumnwidth)
            totalcolumnwidths = totalcolumnwidths + lcolumnwidth
            nextleftcolumn = nextleftcolumn + 1
          End If

        Catch ex As Exception
          Logerrormessage("E5", "SetUpColumn")
        End Try


        Try
          ' Ten right entries are normalised here, but only the first five are sized below.
          ColumnRight(1) = FixedUpText(ColumnRight(1))
          ColumnRight(2) = FixedUpText(ColumnRight(2))
          ColumnRight(3) = FixedUpText(ColumnRight(3))
          ColumnRight(4) = FixedUpText(ColumnRight(4))
          ColumnRight(5) = FixedUpText(ColumnRight(5))
          ColumnRight(6) = FixedUpText(ColumnRight(6))
          ColumnRight(7) = FixedUpText(ColumnRight(7))
          ColumnRight(8) = FixedUpText(ColumnRight(8))
          ColumnRight(9) = FixedUpText(ColumnRight(9))
          ColumnRight(10) = FixedUpText(ColumnRight(10))
          ' Right columns always start at slot 11, however many left columns were placed. For
          ' example, three shown right columns land in slots 11, 12 and 13.
          nextrightcolumn = 11
          If ColumnRight(1) > " " And ColumnRight(1) <> "none" Then
            If IsNameField(ColumnRight(1)) = True Then
              lcolumnwidth = 2.5
            Else
              lcolumnwidth = 0.7
            End If
            lnext = nextrightcolumn
            ObjMilestones.SetColumnWidth(lnext, lcolumnwidth)
            totalcolumnwidths = totalcolumnwidths + lcolumnwidth
            nextrightcolumn = nextrightcolumn + 1
          End If
        Catch ex As Exception
          Logerrormessage("E6", "SetUpColumn")
        End Try

        Try
          If ColumnRight(2) > " " And ColumnRight(2) <> "none" Then
            If IsNameField(ColumnRight(2)) = True Then
              lcolumnwidth = 2.5
            Else
              lcolumnwidth = 0.7
            End If
            lnext = nextrightcolumn
            ObjMilestones.SetColumnWidth(lnext, lcolumnwidth)
            totalcolumnwidths = totalcolumnwidths + lcolumnwidth
            nextrightcolumn = nextrightcolumn + 1
          End If

        Catch ex As Exception
          Logerrormessage("E7", "SetUpColumn")
        End Try

        Try
          If ColumnRight(3) > " " And ColumnRight(3) <> "none" Then
            If IsNameField(ColumnRight(3)) = True Then
              lcolumnwidth = 2.5
            Else
              lcolumnwidth = 0.7
            End If
            lnext = nextrightcolumn
            ObjMilestones.SetColumnWidth(lnext, lcolumnwidth)
            totalcolumnwidths = totalcolumnwidths + lcolumnwidth
            nextrightcolumn = nextrightcolumn + 1
          End If

        Catch ex As Exception
          Logerrormessage("E8", "SetUpColumn")
        End Try

        Try
          If ColumnRight(4) > " " And ColumnRight(4) <> "none" Then
            If IsNameField(ColumnRight(4)) = True Then
              lcolumnwidth = 2.5
            Else
              lcolumnwidth = 0.7
            End If
            lnext = nextrightcolumn
            ObjMilestones.SetColumnWidth(lnext, lcolumnwidth)
            totalcolumnwidths = totalcolumnwidths + lcolumnwidth
            nextrightcolumn = nextrightcolumn + 1
          End If

        Catch ex As Exception
          Logerrormessage("E9", "SetUpColumn")
        End Try

        Try
          If ColumnRight(5) > " " And ColumnRight(5) <> "none" Then
            If IsNameField(ColumnRight(5)) = True Then
              lcolumnwidth = 2.5
            Else
              lcolumnwidth = 0.7
            End If
            lnext = nextrightcolumn
            ObjMilestones.SetColumnWidth(lnext, lcolumnwidth) '09/26/16    
            totalcolumnwidths = totalcolumnwidths + lcolumnwidth
            nextrightcolumn = nextrightcolumn + 1
          End If
          errortext = "Set Page Size x: " & pagesizex & " y: " & pagesizey 'added 05/05/17
          ' The page keeps a margin of 6 beyond the column widths. For example, with a total of
          ' 8.2 and pagesizex 12, 8.2 > 6, so pagesizex becomes 14.2 and the height stays
          ' unchanged. This check sits inside the fifth right column's Try, so an exception there
          ' skips it.
          If totalcolumnwidths > pagesizex - 6 Then  'added 05/05/17
            pagesizex = totalcolumnwidths + 6  'added 05/05/17
            ObjMilestones.SetPageSize(pagesizex, pagesizey)  'added 05/05/17
          End If

        Catch ex As Exception
          Logerrormessage("E10", "SetUpColumn")
        End Try
      End If
    End If
    errortext = "finish"
    ' ObjMilestones is passed ByVal, so clearing it releases only this routine's reference and not
    ' the caller's.
    ObjMilestones = Nothing
  End Sub
  ''' <summary>
  ''' The whole routine does nothing when a custom construct template is in use, so the totals and
  ''' page size are then left untouched.
  ''' </summary>
  Public Sub SetUpColumnsWizard(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
    Dim lnext As Integer
    Dim lcolumnwidth As Double

    If BUsingCustomConstructTemplate = False Then
      Try
        FNname = "SetUpColumnsWizard"

        errortext = "start"
        ' A value below 10 is raised to 11; a value of exactly 10 stays 10.
        If nextrightcolumn < 10 Then
          nextrightcolumn = 11
        End If
        ' Unlike SetUpColumns, the total restarts from zero here and is rebuilt from the widths
        ' actually on the chart.
        totalcolumnwidths = 0
        For lnext = 1 To 20
          ' Smartstringtodouble converts each slot's "width" property from the chart into a
          ' number. All 20 slots are added, including ones that may be hidden.
          lcolumnwidth = Smartstringtodouble(ObjMilestones.GetColumnProperty(lnext, "width"))
          totalcolumnwidths = totalcolumnwidths + lcolumnwidth

          If BUsingCustomConstructTemplate = False Then
            ObjMilestones.SetColumnProperty(lnext, "fontsize", -1)
          End If
          If BUsingCustomConstructTemplate = False Then
            ObjMilestones.SetColumnProperty(lnext, "fontstyle", -1)
          End If
        Next
        ' The same rule as in SetUpColumns: the page is widened to the total plus 6 when the
        ' columns leave less than that margin.
        If totalcolumnwidths > pagesizex - 6 Then  'added 05/05/17
          pagesizex = totalcolumnwidths + 6  'added 05/05/17
          ObjMilestones.SetPageSize(pagesizex, pagesizey)  'added 05/05/17
        End If

        errortext = "finish"
        ObjMilestones = Nothing
      Catch ex As Exception
        Logerrormessage("E1", "SetUpColumnsWizard")
      End Try

    End If
  End Sub
  ''' <summary>
  ''' Scans slots 1 to 20 and returns True at the first column tag that is non-empty and is not
  ''' "none", "leave" or "special".
  ''' </summary>
  Public Function AnyColumnTagged(ByVal ObjMilestones) As Boolean
    'added 05/23/11

    Dim lnext As Integer
    Dim str As String

    Try
      For lnext = 1 To 20
        str = ""
        ' A failed read of one slot's tag is swallowed and treated as an empty tag, so the scan
        ' moves on to the next slot.
        Try
          str = FixedUpText(ObjMilestones.GetColumnProperty(lnext, "columntag"))
        Catch ex As Exception
        End Try
        If Len(str) > 0 AndAlso str <> "none" AndAlso str <> "leave" AndAlso str <> "special" Then
          Return True
        End If
      Next
    Catch ex As Exception
      ' Any other failure is logged, and the function then falls through to return False.
      Logerrormessage("E1", "AnyColumnTagged")
    End Try

    Return False
  End Function
End Module

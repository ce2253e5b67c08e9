' Formats one wizard column on a late-bound milestones object by resetting its heading font,
' alignment, indent, tag and visibility, then applying width, decimals, currency, percent and date
' display according to a numeric format code. The caller's format code and headings are mostly
' replaced: date fields are forced to 8, other codes become ColumnFormatting, and the headings
' become Heading1 and Heading2, all read after SetColumnProperties runs. Format 9 shrinks the
' column to zero width and returns early. Errors are logged and not rethrown.
Partial Public Module MPCAltezo

    Public Sub FormatWizardColumn(ByVal col As Integer, ByVal colheadingline1 As String, ByVal colheadingline2 As String, ByVal colformat As Integer, ByVal columntypex As String, ByVal ObjMilestones As Object)
        FNname = "FormatWizardColumn"
        Try
            ' Calls on this Object are bound at run time, so a misspelled member only fails at run
            ' time and lands in the Catch.
            Dim objmiles As Object = ObjMilestones
            SetWizardColumnHeadingFont(col, ObjMilestones)
            If Not BUsingCustomConstructTemplate Then
                objmiles.setfontstyle(col, 0)
            End If
            objmiles.setcalculationcolumnproperties(col, "IndicatorType", 0)
            ' This runs before the format-9 test, so a valid date field is never zero-width even
            ' if the caller passed 9.
            If Isavaliddatefield(columntypex) Then colformat = 8

            ' Format 9 returns before Setminpagewidth, so the page width is not recomputed for
            ' this column.
            If colformat = 9 Then
                objmiles.setcolumnproperty(col, "SmartColumn", "none") 'now null feature
                objmiles.setcolumnwidth(col, 0)
                Exit Sub
            End If

            ' Heading1, Heading2 and ColumnFormatting are module-level values read right after
            ' this call, so this call must come first.
            SetColumnProperties(columntypex)
            colheadingline1 = Heading1
            colheadingline2 = Heading2
            ' For example, a caller passing 3 for a non-date field gets whatever ColumnFormatting
            ' holds; only 8 survives.
            If colformat <> 8 Then colformat = ColumnFormatting
            objmiles.setcolumnproperty(col, "SmartColumn", "none")
            objmiles.setcolumnproperty(col, "DisplayJulianAsDate", 0)
            objmiles.setcolumnproperty(col, "textalign", 0)
            objmiles.setcolumnproperty(col, "columntag", CanonicalFieldName(columntypex))
            ' In P6 XML files, name fields get a 0.15 indent here; other fields are reset to no
            ' indent.
            If bIsFileP6XML And IsNameField(columntypex) Then
                objmiles.setcolumnproperty(col, "Indent", 1.5 / 10)
            Else
                objmiles.setcolumnproperty(col, "Indent", 0.0)
            End If
            ' "leave" and "special" skip this second tag write but still got the lowercase
            ' "columntag" just above.
            If columntypex <> "leave" And columntypex <> "special" Then
                objmiles.setcolumnproperty(col, "ColumnTag", CanonicalFieldName(columntypex))
            End If
            If IsNameField(columntypex) Then colformat = 2
            If Not BUsingCustomConstructTemplate Then
                objmiles.setcolumnproperty(col, "Fontsize", -1)
            End If

            objmiles.setcolumnproperty(col, "Hidden", "no")
            If columntypex <> "leave" And columntypex <> "special" Then
                objmiles.setcolumnproperty(col, "SmartColumn", "none")
            End If

            ' Name fields end with format 4, replacing the 2 set above, which gives them width 2.0
            ' and a 0.15 indent below.
            If IsNameField(columntypex) Then colformat = 4
            ' The fixed-up text is what Isavaliddatefield checks again in the format-8 branch.
            columntypex = FixedUpText(columntypex)
            If colheadingline1 > " " Then
                objmiles.setcolumnproperty(col, "ColumnHeadingLine1", colheadingline1)
            End If
            If colheadingline2 > " " Then
                objmiles.setcolumnproperty(col, "ColumnHeadingLine2", colheadingline2)
            Else
                objmiles.setcolumnproperty(col, "ColumnHeadingLine2", "")
            End If
            objmiles.setcolumnproperty(col, "Hidden", "No")

            ' Format 3 is right-aligned, whole-number currency with no percent sign.
            If colformat = 3 Then
                objmiles.setcolumnproperty(col, "TextAlign", 2)
                objmiles.setcolumnproperty(col, "SmartColumn", "Values")
                objmiles.setcolumnproperty(col, "numberDecimals", "0")
                objmiles.setcolumnproperty(col, "DisplayColumnAsCurrency", 1)
                objmiles.setcalculationcolumnproperties(col, "AddPercentSign", 0)
                objmiles.setcalculationcolumnproperties(col, "IndicatorType", 0)
                objmiles.setcolumnwidth(col, 1.0)
            End If
            If colformat = 2 Then
                objmiles.setcolumnproperty(col, "TextAlign", 0)
                objmiles.setcolumnwidth(col, 1.0)
            End If
            If colformat = 4 Then
                objmiles.setcolumnproperty(col, "TextAlign", 0)
                objmiles.setcolumnproperty(col, "Indent", 1.5 / 10)
                objmiles.setcolumnwidth(col, 2.0)
            End If
            ' Format 5 is a right-aligned percentage with one decimal, shown only as a keyed value
            ' in summary lines.
            If colformat = 5 Then
                objmiles.setcolumnproperty(col, "TextAlign", 2)
                objmiles.setcolumnproperty(col, "SmartColumn", "Values")
                objmiles.setcalculationcolumnproperties(col, "AddPercentSign", 1)
                objmiles.setcalculationcolumnproperties(col, "JustShowKeyedValueInsummaryLines", 1)
                objmiles.setcolumnproperty(col, "DisplayColumnAsCurrency", 0)
                objmiles.setcalculationcolumnproperties(col, "PercentIs0to1", 0)
                objmiles.setcolumnproperty(col, "numberDecimals", "1")
                objmiles.setcolumnwidth(col, 0.8)
            End If
            ' This reset runs for every format that reaches this point, not only format 5.
            objmiles.setcolumnproperty(col, "PercentIs0to1", "false")
            If colformat = 6 Then
                objmiles.setcolumnproperty(col, "SmartColumn", "Values")
                objmiles.setcolumnproperty(col, "numberDecimals", "2")
                objmiles.setcalculationcolumnproperties(col, "AddPercentSign", 0)
                objmiles.setcolumnproperty(col, "DisplayColumnAsCurrency", 0)
                objmiles.setcolumnproperty(col, "TextAlign", 2)
                objmiles.setcolumnwidth(col, 1.0)
            End If
            If colformat = 7 Then
                objmiles.setcolumnproperty(col, "SmartColumn", "Values")
                objmiles.setcolumnproperty(col, "numberDecimals", "2")
                objmiles.setcalculationcolumnproperties(col, "AddPercentSign", 0)
                objmiles.setcolumnproperty(col, "DisplayColumnAsCurrency", 0)
                objmiles.setcolumnproperty(col, "TextAlign", 2)
                objmiles.setcalculationcolumnproperties(col, "JustShowKeyedValueInsummaryLines", 1)
                objmiles.setcolumnwidth(col, 1.0)
            End If
            ' Every format-8 column gets width 1; the date display settings apply only if the
            ' fixed-up type is still a valid date field.
            If colformat = 8 Then
                objmiles.setcolumnwidth(col, 1)
                If Isavaliddatefield(columntypex) Then

                    objmiles.setcolumnproperty(col, "TextAlign", 2)
                    objmiles.setcolumnproperty(col, "SmartColumn", "values")
                    objmiles.setcolumnproperty(col, "DisplayJulianAsDate", 1)
                    objmiles.setcolumnproperty(col, "JustShowKeyedValueInSummaryLines", 1)
                    objmiles.setcolumnwidth(col, 1.0)
                End If
            End If
            Setminpagewidth(ObjMilestones)
            objmiles = Nothing
        Catch ex As Exception
            ' Only a fixed code and the method name are logged, and any property calls after the
            ' failure are skipped.
            Logerrormessage("E1", "FormatWizardColumn")
        End Try

    End Sub

End Module

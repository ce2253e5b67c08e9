' Lays out the wizard's chart columns from the remembered left and right picks held in ColumnLeft
' and ColumnRight, slots 1 to 5. FormatWizardColumnsFromPicks drives the work. It first has
' TranslateWizardPicksForCurrentProduct rewrite the picks through MapFieldForCurrentProduct, then
' asks AnyWizardPick whether any usable pick remains, so both run before any column is formatted.
' Left picks go to chart columns 1 to 5 and right picks to columns 11 to 15, after which the
' shared nextrightcolumn, totalcolumnwidths and pagesizex are updated. Failures in the two subs
' are logged with code E1 rather than raised.
Partial Public Module MPCAltezo

    Public Sub FormatWizardColumnsFromPicks(ByVal ObjProject As Microsoft.Office.Interop.MSProject.Project, ByVal ObjMilestones As Object)

        Dim colindex As Integer
        Dim wizardcolumnswidth As Double
        Dim fixmessage As String
        Dim initialsetting As String

        FNname = "FormatWizardColumnsFromPicks"
        Try

            initialsetting = "columnleft1"
            fixmessage = ""
            ' When the stored columnleft1 setting comes back empty, the first left slot falls back
            ' to name, which is then translated along with the other picks below.
            If (Len(Getregistrysetting(initialsetting, fixmessage)) = 0) Then
                ColumnLeft(1) = "name"
            End If

            'the remembered picks may name fields of another product, so translate
            'them to whatever field the current product uses
            TranslateWizardPicksForCurrentProduct()

            'nobody picked a column?  then just put a name column on the left
            If Not (AnyWizardPick()) Then
                ColumnLeft(1) = MapFieldForCurrentProduct("name")
            End If

            Checkfororspecialblankcolumns()

            'the name column is always there
            FormatWizardColumn(1, "Name", "", 4, "name", ObjMilestones)

            ' Left slot N becomes chart column N and right slot N becomes column N+10. An empty or
            ' none slot is still formatted, with 9 instead of 4, and left slot 1 falls back to
            ' name, so column 1 is never set to none.
            For colindex = 1 To 5
                If ColumnLeft(colindex) <> "none" And ColumnLeft(colindex) <> vbNullString Then
                    FormatWizardColumn(colindex, "", "", 4, ColumnLeft(colindex), ObjMilestones)
                Else
                    FormatWizardColumn(colindex, "", "", 9, If(colindex = 1, "name", "none"), ObjMilestones)
                End If

                If ColumnRight(colindex) <> "none" And ColumnRight(colindex) <> vbNullString Then
                    FormatWizardColumn(colindex + 10, "", "", 4, ColumnRight(colindex), ObjMilestones)
                Else
                    FormatWizardColumn(colindex + 10, "", "", 9, "none", ObjMilestones)
                End If
            Next colindex

            'set the next right column
            nextrightcolumn = 11
            ' This counts the used right slots, not their positions: picks in right slots 1 and 3
            ' give nextrightcolumn 13.
            For colindex = 1 To 5
                If ColumnRight(colindex) <> "none" And ColumnRight(colindex) <> vbNullString Then
                    nextrightcolumn = nextrightcolumn + 1
                End If
            Next colindex

            'calculate the total width of the columns
            wizardcolumnswidth = 0
            ' All twenty chart columns are summed as ObjMilestones reports them, so the widths of
            ' columns not formatted above are included too.
            For colindex = 1 To 20
                wizardcolumnswidth = wizardcolumnswidth + Smartstringtodouble(ObjMilestones.getcolumnproperty(colindex, "width"))
            Next colindex
            totalcolumnwidths = wizardcolumnswidth

            'the new columns may be wider than before
            If totalcolumnwidths > pagesizex - 6 Then
                pagesizex = totalcolumnwidths + 6
                ObjMilestones.setpagesize(pagesizex, pagesizey)
            End If

            Logthis("wizard columns laid out from the remembered picks", "FormatWizardColumnsFromPicks", ObjMilestones)

        Catch ex As Exception
            fixmessage = "E1"
            Logerrormessage(fixmessage, "FormatWizardColumnsFromPicks")
        End Try

    End Sub

    Public Sub TranslateWizardPicksForCurrentProduct()

        'translate the remembered columnleftN/columnrightN picks to whatever field
        'the current product uses, and save them so the translation isn't repeated

        Dim colindex As Integer
        Dim newleft As String
        Dim newright As String
        Dim somethingtranslated As Boolean
        Dim registrykey As String

        '--------------------------------------------

        Try

            ' Both sides of each slot are mapped. The flag records whether any value changed, so
            ' picks that are already current cause no registry writes.
            somethingtranslated = False
            For colindex = 1 To 5
                newleft = MapFieldForCurrentProduct(ColumnLeft(colindex))
                If (newleft <> ColumnLeft(colindex)) Then
                    ColumnLeft(colindex) = newleft
                    somethingtranslated = True
                End If
                newright = MapFieldForCurrentProduct(ColumnRight(colindex))
                If (newright <> ColumnRight(colindex)) Then
                    ColumnRight(colindex) = newright
                    somethingtranslated = True
                End If
            Next colindex

            '--------------------------------------------

            If Not (somethingtranslated) Then
                Exit Sub
            End If

            'write the translated picks back to the registry, so the translation
            'isn't repeated next time
            For colindex = 1 To 5
                registrykey = "columnleft" & CStr(colindex)
                Saveregistrysetting(registrykey, ColumnLeft(colindex))
                registrykey = "columnright" & CStr(colindex)
                Saveregistrysetting(registrykey, ColumnRight(colindex))
            Next colindex

        Catch ex As Exception
            registrykey = "E1"
            Logerrormessage(registrykey, "TranslateWizardPicksForCurrentProduct")
        End Try

    End Sub

    Public Function AnyWizardPick() As Boolean

        Dim colindex As Integer
        Dim lefttext As String
        Dim righttext As String

        '--------------------------------------------

        For colindex = 1 To 5
            ' Appending an empty string turns a Nothing slot into an empty string before
            ' FixedUpText. The first left or right slot holding text other than none ends the
            ' search with True.
            lefttext = FixedUpText(ColumnLeft(colindex) & "")
            righttext = FixedUpText(ColumnRight(colindex) & "")
            If Len(lefttext) > 0 AndAlso lefttext <> "none" Then
                AnyWizardPick = True
                Exit Function
            End If
            If Len(righttext) > 0 AndAlso righttext <> "none" Then
                AnyWizardPick = True
                Exit Function
            End If
        Next colindex

        ' This is reached only when all ten slots are empty or none after FixedUpText.
        AnyWizardPick = False

    End Function

End Module

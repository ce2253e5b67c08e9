' Builds the lists of field names that the wizard's pickers offer, and fills form comboboxes with
' them. Which catalogue is used depends on the global flags bIsFileXML and bIsFileP6XML: non-XML
' files get the long built-in list, P6 XML files take names from MPCP6Xml, and other XML files get
' a short fixed set. Setupnumberfields calls Setupvaluesetfields first, so the value-set list is
' always rebuilt before the number list. The helper functions turn blank or unmatched combobox
' text into "none". TranslateStoredPickerFieldsForProduct rewrites stored picker settings through
' MPCWizMain's field mapping. Most routines catch their own exceptions and log them with a short
' code through Logerrormessage.
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports Microsoft.Office.Interop
Imports BrasaFen

Partial Public Module MPCFormsFns

    ''' <summary>
    ''' Fills datefieldlist in the order written, choosing one of three catalogues; fldcount starts
    ''' at 0 and is passed to every Addtofieldlist call.
    ''' </summary>
    Sub Setupdatefields()
        FNname = "setupdatefields"
        Logthis("1", "setupdatefields", objmilestones)
        Dim ndates As Integer
        Dim sbasel As String

        Dim fldcount As Integer
        Dim setfld As String

        Try
            fldcount = 0
            ' Only this non-XML branch begins with a "none" entry; both XML branches start
            ' directly with real date fields.
            If Not bIsFileXML Then
                Addtofieldlist(datefieldlist, "none", fldcount)
                Addtofieldlist(datefieldlist, "Actual  Finish", fldcount)
                Addtofieldlist(datefieldlist, "Actual  Start", fldcount)
                Addtofieldlist(datefieldlist, "Baseline Start", fldcount)
                ' Each of these loops appends ten numbered variants in order, e.g. ndates = 3
                ' gives "Baseline 3 Start", because & turns the integer into "3" with no padding.
                For ndates = 1 To 10
                    sbasel = "Baseline " & ndates
                    Addtofieldlist(datefieldlist, sbasel & " Start", fldcount)
                Next
                Addtofieldlist(datefieldlist, "Baseline Finish", fldcount)
                For ndates = 1 To 10
                    sbasel = "Baseline " & ndates
                    Addtofieldlist(datefieldlist, sbasel & " Finish", fldcount)
                Next
                Addtofieldlist(datefieldlist, "Baseline Deliverable Finish", fldcount)
                Addtofieldlist(datefieldlist, "Baseline Deliverable Start", fldcount)
                For ndates = 1 To 10
                    sbasel = "Baseline " & ndates
                    Addtofieldlist(datefieldlist, sbasel & " Deliverable Finish", fldcount)
                Next
                For ndates = 1 To 10
                    sbasel = "Baseline " & ndates
                    Addtofieldlist(datefieldlist, sbasel & " Deliverable Start", fldcount)
                Next
                '              Version 4.99
                Addtofieldlist(datefieldlist, "Constraint Date", fldcount)
                Addtofieldlist(datefieldlist, "Created", fldcount)
                ' Date 1 to Date 10 are added right after "Created", keeping the list in its
                ' alphabetical grouping.
                For ndates = 1 To 10
                    setfld = "Date " & ndates
                    Addtofieldlist(datefieldlist, setfld, fldcount)
                Next
                Addtofieldlist(datefieldlist, "Deadline", fldcount)
                Addtofieldlist(datefieldlist, "Deliverable Finish", fldcount)
                Addtofieldlist(datefieldlist, "Deliverable Start", fldcount)
                Addtofieldlist(datefieldlist, "Early Finish", fldcount)
                Addtofieldlist(datefieldlist, "Early Start", fldcount)
                Addtofieldlist(datefieldlist, "Finish", fldcount)
                For ndates = 1 To 10
                    setfld = "Finish " & ndates
                    Addtofieldlist(datefieldlist, setfld, fldcount)
                Next
                '             End Version 4.99
                Addtofieldlist(datefieldlist, "Late Finish", fldcount)
                Addtofieldlist(datefieldlist, "Late Start", fldcount)
                Addtofieldlist(datefieldlist, "Preleveled Finish", fldcount)
                Addtofieldlist(datefieldlist, "Preleveled Start", fldcount)
                '             Version 31.00
                Addtofieldlist(datefieldlist, "Resume", fldcount)
                Addtofieldlist(datefieldlist, "Start", fldcount)
                '             End Version 31.00
                For ndates = 1 To 10
                    setfld = "Start " & ndates
                    Addtofieldlist(datefieldlist, setfld, fldcount)
                Next
                Addtofieldlist(datefieldlist, "Stop", fldcount)
            Else
                '        This loads date fields in an xml file
                ' V23.0
                If bIsFileP6XML Then
                    Addtofieldlist(datefieldlist, "Start", fldcount)
                    Addtofieldlist(datefieldlist, "Finish", fldcount)
                    Addtofieldlist(datefieldlist, "Actual Start", fldcount)
                    Addtofieldlist(datefieldlist, "Actual Finish", fldcount)
                    Addtofieldlist(datefieldlist, "Planned Start", fldcount)
                    Addtofieldlist(datefieldlist, "Planned Finish", fldcount)
                    Addtofieldlist(datefieldlist, "Early Start", fldcount)
                    Addtofieldlist(datefieldlist, "Early Finish", fldcount)
                    Addtofieldlist(datefieldlist, "Late Start", fldcount)
                    Addtofieldlist(datefieldlist, "Late Finish", fldcount)
                    Addtofieldlist(datefieldlist, "Baseline Start", fldcount)
                    Addtofieldlist(datefieldlist, "Baseline Finish", fldcount)
                    Addtofieldlist(datefieldlist, "Constraint Date", fldcount)
                Else
                    ' Version 4.99
                    Addtofieldlist(datefieldlist, "Actual Start", fldcount)
                    Addtofieldlist(datefieldlist, "Actual Finish", fldcount)
                    Addtofieldlist(datefieldlist, "Baseline Finish", fldcount)
                    Addtofieldlist(datefieldlist, "Baseline Start", fldcount)
                    Addtofieldlist(datefieldlist, "Early Finish", fldcount)
                    Addtofieldlist(datefieldlist, "Early Start", fldcount)
                    Addtofieldlist(datefieldlist, "Finish", fldcount)
                    Addtofieldlist(datefieldlist, "Late Finish", fldcount)
                    Addtofieldlist(datefieldlist, "Late Start", fldcount)
                    Addtofieldlist(datefieldlist, "Start", fldcount)
                End If
            End If
        Catch ex As Exception
            ' An exception stops filling partway; entries already added stay in datefieldlist and
            ' the failure is logged as E1.
            setfld = "E1"
            Logerrormessage(setfld, "setupdatefields")
        End Try
    End Sub

    ' Returns the fixed-up text in cb, or "none" if it is blank.
    Public Function ComboTextOrNone(cb As Windows.Forms.ComboBox) As String
        Try
            Dim cbtext As String
            cbtext = FixedUpText(cb.Text)
            If Len(Trim(cbtext)) = 0 Then
                ComboTextOrNone = "none"
                Exit Function
            End If
            ComboTextOrNone = cbtext
        Catch ex As Exception
            ComboTextOrNone = "none"
        End Try
    End Function

    ' Finds a combobox item equal (case-insensitive) to val and returns it,
    ' or "none" if not found.
    Public Function ComboValueOrNone(cb As Windows.Forms.ComboBox, val As String) As String
        Try
            If Len(val) > 0 Then
                Dim cleaned = FixedUpText(val)
                For Each item In cb.Items
                    If String.Equals(FixedUpText(CStr(item)), cleaned, StringComparison.OrdinalIgnoreCase) Then
                        ComboValueOrNone = CStr(item)
                        Exit Function
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        ComboValueOrNone = "none"
    End Function

    ' Wrapper of MPCWizMain.CanonicalFieldName.
    Public Function CanonicalFieldName(fld As String) As String
        CanonicalFieldName = MPCWizMain.CanonicalFieldName(fld)
    End Function

    ' Wrapper of MPCWizMain.MapFieldForCurrentProduct.
    Public Function MapFieldForCurrentProduct(fld As String) As String
        MapFieldForCurrentProduct = MPCWizMain.MapFieldForCurrentProduct(fld)
    End Function

    ' Applies MapFieldForCurrentProduct to a stored field setting
    ' and writes back only if the mapping actually changed the value.
    Private Sub MapAndResaveRegistryField(ByVal regKey As String)
        Try
            Dim val As String = Getregistrysetting(regKey, "")
            If Len(Trim(val)) = 0 Then Exit Sub
            Dim mapped As String = MapFieldForCurrentProduct(val)
            If Not String.Equals(mapped, val, StringComparison.Ordinal) Then
                Saveregistrysetting(regKey, mapped)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' The stored picker-field setting keys that are mapped to the
    ' current product: the text symbol fields, the stoplight fields
    ' and the cost type fields.
    Public Sub TranslateStoredPickerFieldsForProduct()
        ' Each of the 25 keys is handled on its own; MapAndResaveRegistryField swallows its own
        ' errors, so a failure on one key does not stop the rest.
        Dim valuesettingkeys() As String = { _
               "StartSymbolTextLine1", "StartSymbolTextLine2", "StartSymbolTextLine3", _
               "FinishSymbolTextLine1", "FinishSymbolTextLine2", "FinishSymbolTextLine3", _
               "StartSymbolNote", "FinishSymbolNote", "StartSymbolNoteField", "FinishSymbolNoteField", _
               "stoplightnumberfieldA", "stoplightnumberfieldB", _
               "stoplightdatefieldA", "stoplightdatefieldB", _
               "stoplight1", "stoplight2", "stoplight3", "stoplight4", "stoplight5", _
               "costtype1", "costtype2", "costtype3", "costtype4", "costtype5", "costtype6" _
           }
        For Each regKey In valuesettingkeys
            MapAndResaveRegistryField(regKey)
        Next
    End Sub

    ''' <summary>
    ''' Fills ValueSetFieldList with Cost and Number fields. The count is stored in
    ''' ValueSetFieldCount after the Try, so it matches the entries actually added even when an
    ''' exception stops the scan.
    ''' </summary>
    Sub Setupvaluesetfields()
        Dim fldcount As Integer
        Dim setfld1 As String
        fldcount = 0
        ' The flag is cleared before any Addtofieldlist call in this routine.
        bMainFieldList = False
        Try
            ' For P6 XML the names come from the loaded P6 data, and the GoTo skips the project
            ' scan while still reaching the count assignment.
            If bIsFileP6XML Then
                For Each setfld In MPCP6Xml.P6ValueSetFieldNames(MPCP6Xml.P6Data)
                    Addtofieldlist(ValueSetFieldList, setfld, fldcount)
                Next
                GoTo SetupStatusFields
            End If

            ' With no project open nothing is added, so ValueSetFieldCount becomes 0.
            If Not (objproject Is Nothing) Then
                Dim seen As New HashSet(Of String)
                Dim projectFields As New List(Of String)
                For Each Projectfield As ProjectFieldInfo In GetProjectTaskFields(objproject)
                    ' Only fields whose type is Cost or Number qualify; every other field type is
                    ' ignored.
                    If Projectfield.FieldType = "Cost" OrElse Projectfield.FieldType = "Number" Then
                        Dim fieldname As String = FixedUpText(Projectfield.Name)
                        If Len(fieldname) >= 1 Then
                            ' The match is on the fixed-up name, which drops percent,
                            ' variance-percent and outline fields from the list.
                            Select Case fieldname
                                Case "%complete", "%workcomplete", "cv%", "sv%", "physical%complete", "outlinelevel", "outlinenumber"
                                    ' exclude these
                                Case Else
                                    ' HashSet.Add returns False for a fixed-up name already seen.
                                    ' Two project fields that fix up to the same text therefore
                                    ' produce one entry, the first one's original name.
                                    If seen.Add(fieldname) Then
                                        projectFields.Add(Projectfield.Name)
                                    End If
                            End Select
                        End If
                    End If
                Next
                ' Sorting ignores case, so the picker is alphabetical whatever order the project
                ' returned its fields in.
                projectFields.Sort(StringComparer.OrdinalIgnoreCase)
                For Each projectFieldName In projectFields
                    Addtofieldlist(ValueSetFieldList, projectFieldName, fldcount)
                Next
            End If
SetupStatusFields:
        Catch ex As Exception
            setfld1 = "E1"
            Logerrormessage(setfld1, "Setupvaluesetfields")
        End Try
        ValueSetFieldCount = fldcount
    End Sub


    ''' <summary>
    ''' Rebuilds the value-set list first, then fills numberfieldlist with the catalogue for the
    ''' file type, followed by any enterprise cost and number fields.
    ''' </summary>
    Sub Setupnumberfields()
        FNname = "setupnumberfields"
        Logthis("1", "setupnumberfields", objmilestones)
        Setupvaluesetfields()
        Dim ndates As Integer
        Dim nfield As Integer
        Dim sfld As String
        Dim setfld As String
        Dim setfld1 As String
        Try
            bMainFieldList = False
            nfield = 0
            If Not bIsFileXML Then
                Addtofieldlist(numberfieldlist, "none", nfield)

                ' Version 4.99
                Addtofieldlist(numberfieldlist, "Actual Cost", nfield)
                Addtofieldlist(numberfieldlist, "Actual Overtime Cost", nfield)
                Addtofieldlist(numberfieldlist, "Actual Overtime Work", nfield)
                Addtofieldlist(numberfieldlist, "ACWP", nfield)
                Addtofieldlist(numberfieldlist, "Baseline Cost", nfield)
                For ndates = 1 To 10
                    ' Str gives positive numbers a leading space, so Trim$ is needed: Str(4) is "
                    ' 4", trimmed to "4".
                    sfld = "Baseline " & Trim$(Str(ndates)) & "Cost"
                    Addtofieldlist(numberfieldlist, sfld, nfield)
                Next

                Addtofieldlist(numberfieldlist, "bcwp", nfield)
                Addtofieldlist(numberfieldlist, "bcws", nfield)
                Addtofieldlist(numberfieldlist, "Cost", nfield)
                For ndates = 1 To 10
                    ' Worked example: ndates = 7 gives Str(7) = " 7", trimmed to "7", producing
                    ' "Cost 7".
                    sfld = "Cost " & Trim$(Str(ndates))
                    Addtofieldlist(numberfieldlist, sfld, nfield)
                Next
                Addtofieldlist(numberfieldlist, "Cost Variance", nfield)
                Addtofieldlist(numberfieldlist, "CPI", nfield)
                Addtofieldlist(numberfieldlist, "CV", nfield)
                Addtofieldlist(numberfieldlist, "EAC", nfield)
                Addtofieldlist(numberfieldlist, "Fixed Cost", nfield)
                ' Twenty generic number fields, Number 1 through Number 20, are offered, against
                ' ten for the cost and baseline series.
                For ndates = 1 To 20
                    sfld = "Number " & Trim$(Str(ndates))
                    Addtofieldlist(numberfieldlist, sfld, nfield)
                Next
                'End Version 4.99
                Addtofieldlist(numberfieldlist, "Remaining  Cost", nfield)
                Addtofieldlist(numberfieldlist, "Remaining Overtime Cost", nfield)
                Addtofieldlist(numberfieldlist, "VAC", nfield)
            Else
                'This loads number fields in an xml file

                ' Version 23.0


                If bIsFileP6XML Then
                    ' Version 25
                    Addtofieldlist(numberfieldlist, "none", nfield)
                    ' After "none", P6 files offer the same value-set names that
                    ' Setupvaluesetfields put in ValueSetFieldList.
                    For Each setfld In MPCP6Xml.P6ValueSetFieldNames(MPCP6Xml.P6Data)
                        Addtofieldlist(numberfieldlist, setfld, nfield)
                    Next
                Else


                    ' Version 4.99
                    Addtofieldlist(numberfieldlist, "none", nfield)
                    Addtofieldlist(numberfieldlist, "Actual Cost", nfield)
                    Addtofieldlist(numberfieldlist, "ACWP", nfield)
                    Addtofieldlist(numberfieldlist, "Baseline Cost", nfield)
                    Addtofieldlist(numberfieldlist, "Baseline Work", nfield)
                    Addtofieldlist(numberfieldlist, "BCWP", nfield)
                    Addtofieldlist(numberfieldlist, "BCWS", nfield)
                    Addtofieldlist(numberfieldlist, "Cost", nfield)
                    For ndates = 1 To 20
                        sfld = "Number" & Trim$(Str(ndates))
                        Addtofieldlist(numberfieldlist, sfld, nfield)
                    Next
                    Addtofieldlist(numberfieldlist, "Work", nfield)
                    '             End Version 4.99
                End If
            End If

            ' Enterprise names are appended after whichever catalogue was chosen, XML included.
            ' The name arrays are read from index 1, so nEnterpriseCostFields = 2 adds entries 1
            ' and 2.
            If nEnterpriseCostFields > 0 Then
                For ndates = 1 To nEnterpriseCostFields
                    setfld1 = EnterpriseCostFieldNames(ndates)
                    Addtofieldlist(numberfieldlist, setfld1, nfield)

                Next
            End If
            ' Enterprise number fields come after the enterprise cost fields, in array order.
            If nEnterpriseNumberFields > 0 Then
                For ndates = 1 To nEnterpriseNumberFields
                    setfld1 = EnterpriseNumberFieldNames(ndates)
                    Addtofieldlist(numberfieldlist, setfld1, nfield)
                Next
            End If

            ' The count is assigned only on the success path; after an exception
            ' numberfieldlistcount keeps its previous value.
            numberfieldlistcount = nfield
        Catch ex As Exception
            setfld1 = "E1"
            Logerrormessage(setfld1, "setupnumberfields")
        End Try
    End Sub


    Sub Setupoptfieldlist()
        FNname = "setupoptfieldlist"
        Logthis("1", "setupoptfieldlist", objmilestones)

        Dim nfields As Integer
        Dim setfld1 As String

        Try

            For nfields = 1 To 900
                If Not (fieldlist(nfields) = "special") Then

                End If
            Next
        Catch ex As Exception
            setfld1 = "E1"
            Logerrormessage(setfld1, "setupoptfieldlist")
        End Try
    End Sub

    ' Returns targetform when it is the same concrete form type
    ' as fallback, otherwise returns fallback.
    Private Function SameFormOr(targetform As Windows.Forms.Form, fallback As Windows.Forms.Form) As Windows.Forms.Form
        Dim setfld1 As String
        Try
            ' If either argument is Nothing the fallback is used, so callers that pass no
            ' targetform always get the fallback form.
            If targetform Is Nothing OrElse fallback Is Nothing Then
                Return fallback
            End If
            ' GetType compares exact runtime types, so a form of a derived or different class is
            ' not accepted in place of the fallback.
            If targetform.GetType Is fallback.GetType Then
                Return targetform
            End If
        Catch ex As Exception
            setfld1 = "E1"
            Logerrormessage(setfld1, "SameFormOr")
        End Try
        Return fallback
    End Function

    ''' <summary>
    ''' whichcombobox selects which comboboxes receive the names from the shared fieldnamelist; XML
    ''' files with a selector of 12 or less use Setupallfieldsxml instead.
    ''' </summary>
    Sub Setupallfields(ByRef whichcombobox As Integer, Optional targetform As Windows.Forms.Form = Nothing)
        FNname = "setupallfields"
        Logthis("1", "setupallfields", objmilestones)
        If bIsFileXML AndAlso whichcombobox <= 12 Then
            Setupallfieldsxml(whichcombobox)
            Exit Sub
        End If

        Dim ncount As Integer
        Dim wfc As FormWizardChooseColumns = Nothing
        Dim wft As FormWizardAddText = Nothing
        Dim wfs As FormWizardSwimLane = Nothing
        Dim wfr As FormRefreshscreen = Nothing
        Dim formcustomsymbols As FormCustomConstructsChooseSymbol = Nothing
        Dim setfld As String

        ' Resolving the target form is in its own Try so that an error here is logged as E2,
        ' separate from the E1 of the fill loop.
        Try
            Select Case whichcombobox
                Case 1
                    ' Passing the form class name uses Visual Basic's default form instance as the
                    ' fallback, so without a matching targetform the shared default form is
                    ' filled.
                    wfc = SameFormOr(targetform, FormWizardChooseColumns)
                    wfs = SameFormOr(targetform, FormWizardSwimLane)
                Case 2 To 10
                    wfc = SameFormOr(targetform, FormWizardChooseColumns)
                Case 11, 12
                    wft = SameFormOr(targetform, FormWizardAddText)
                Case 15
                    wfs = SameFormOr(targetform, FormWizardSwimLane)
                Case 16
                    wfr = SameFormOr(targetform, FormRefreshscreen)
                Case 17
                    formcustomsymbols = SameFormOr(targetform, FormCustomConstructsChooseSymbol)
            End Select
        Catch ex As Exception
            setfld = "E2"
            Logerrormessage(setfld, "setupallfields")
        End Try

        Try
            ' fieldnamelist is built by AddFieldNamesToAllFields only while bAllFieldsSet is
            ' False; later calls reuse the names already there.
            If bAllFieldsSet = False Then
                AddFieldNamesToAllFields()
            End If

            ' Indexes 0 to 900 are scanned. The first entry shorter than two characters ends the
            ' whole sub, so it acts as the end of the list. Example: names at 0 to 149 and "" at
            ' 150 add exactly 150 items to each target combobox.
            For ncount = 0 To 900

                If Len(fieldnamelist(ncount)) < 2 Then
                    Exit Sub
                End If

                Select Case whichcombobox
                    Case 1
                        ' Items.Add appends without clearing, so filling the same combobox twice
                        ' leaves every name in it twice.
                        wfc.CBcolumnleft1.Items.Add(fieldnamelist(ncount))

                    Case 2
                        wfc.CBcolumnleft2.Items.Add(fieldnamelist(ncount))
                    Case 3
                        wfc.CBcolumnleft3.Items.Add(fieldnamelist(ncount))
                    Case 4
                        wfc.CBcolumnleft4.Items.Add(fieldnamelist(ncount))
                    Case 5
                        wfc.CBcolumnleft5.Items.Add(fieldnamelist(ncount))
                    Case 6
                        wfc.CBcolumnright1.Items.Add(fieldnamelist(ncount))
                    Case 7
                        wfc.CBcolumnright2.Items.Add(fieldnamelist(ncount))
                    Case 8
                        wfc.CBcolumnright3.Items.Add(fieldnamelist(ncount))
                    Case 9
                        wfc.CBcolumnright4.Items.Add(fieldnamelist(ncount))
                    Case 10
                        wfc.CBcolumnright5.Items.Add(fieldnamelist(ncount))

                    ' One selector fills all four start-symbol comboboxes with the same names; 12
                    ' does the same for the finish-symbol set and 17 for the custom-symbol set.
                    Case 11
                        wft.CBStartSymbolTextLine1.Items.Add(fieldnamelist(ncount))
                        wft.CBStartSymbolTextLine2.Items.Add(fieldnamelist(ncount))
                        wft.CBStartSymbolTextLine3.Items.Add(fieldnamelist(ncount))
                        wft.CBStartSymbolNote.Items.Add(fieldnamelist(ncount))
                    Case 12
                        wft.CBFinishSymbolTextLine1.Items.Add(fieldnamelist(ncount))
                        wft.CBFinishSymbolTextLine2.Items.Add(fieldnamelist(ncount))
                        wft.CBFinishSymbolTextLine3.Items.Add(fieldnamelist(ncount))
                        wft.CBSymbolNoteFinish.Items.Add(fieldnamelist(ncount))

                    Case 17
                        formcustomsymbols.CBcustomSymbolText1.Items.Add(fieldnamelist(ncount))
                        formcustomsymbols.CBcustomSymbolText2.Items.Add(fieldnamelist(ncount))
                        formcustomsymbols.CBcustomSymbolText3.Items.Add(fieldnamelist(ncount))
                        formcustomsymbols.CBcustomsymbolnote.Items.Add(fieldnamelist(ncount))
                End Select
            Next
        Catch ex As Exception
            ' An error in the fill loop, including one from a target form that was not resolved,
            ' stops filling and is logged as E1.
            setfld = "E1"
            Logerrormessage(setfld, "setupallfields")
        End Try
    End Sub
End Module

' Builds the list of task field names the program offers, taken from P6 data, from XML field
' setup, or from the open Project file followed by enterprise custom fields. Enterprise fields are
' found by probing a fixed range of field constants through FieldConstantToFieldName. They are
' kept in shared arrays and saved to the registry as comma-joined names and constants. Later loads
' read the registry back, guess each field's type from words in its name and sort the fields into
' per-type arrays. EnsureEnterpriseFieldsLoaded and LoadEnterpriseFieldsForWizard run the server
' scan only when the registry holds no list, then reload from the registry.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject

Partial Public Module MPCFormsFns
    ''' <summary>
    ''' Rejects a name when its lowercased form contains any listed substring or equals one of the
    ''' exact names; every other name passes, including an empty one. Example: "Baseline1 Fixed Cost
    ''' Accrual" fails at the baseline check because it holds both substrings, while "Baseline Cost"
    ''' passes.
    ''' </summary>
    Public Function IsCuratedTaskField(ByVal fieldname As String) As Boolean
        Dim sTest As String = LCase(fieldname)

        If InStr(sTest, "enterprise") > 0 Then Return False
        If InStr(sTest, "scheduled") > 0 Then Return False
        If InStr(sTest, "deliverable") > 0 Then Return False
        If InStr(sTest, "budget") > 0 Then Return False
        If InStr(sTest, "guid") > 0 Then Return False
        If InStr(sTest, "protected") > 0 Then Return False
        If InStr(sTest, "multi-value") > 0 Then Return False
        If InStr(sTest, "task calendar") > 0 Then Return False
        If InStr(sTest, "status manager") > 0 Then Return False
        If InStr(sTest, "error message") > 0 Then Return False
        If InStr(sTest, "work contour") > 0 Then Return False
        If InStr(sTest, "status indicator") > 0 Then Return False
        If InStr(sTest, "request/demand") > 0 Then Return False
        If InStr(sTest, "baseline") > 0 AndAlso InStr(sTest, "fixed cost accrual") > 0 Then Return False

        ' Unlike the substring tests above, these names must match the whole lowercased name, so
        ' "Active" is rejected but "Active Flag" passes.
        Select Case sTest
            Case "active", "placeholder", "warning", "ignore warnings", "task mode",
             "rbs", "assignment", "publish", "resource phonetics",
             "peak", "resource type"
                Return False

            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Addtofieldlist appends to fieldlist and advances fieldenumerator; each branch then copies
    ''' the filled slots into fieldnamelist. In the P6 and Project branches slot 0 is "none".
    ''' </summary>
    Public Sub AddFieldNamesToAllFields()
        Dim n As Integer
        Dim fieldenumerator As Integer
        Dim bManuallyAddFields As Boolean
        FNname = "AddFieldNamesToAllFields"


        Logthis("1", "AddFieldNamesToAllFields", objmilestones)

        If bIsFileP6XML Then

            fieldenumerator = 0
            Addtofieldlist(fieldlist, "none", fieldenumerator)
            If P6Data IsNot Nothing Then
                For Each fieldname As String In P6FieldNames(P6Data)
                    Addtofieldlist(fieldlist, fieldname, fieldenumerator)
                Next
            End If
            ' fieldlistlc holds lowercase, space-stripped copies of slots 1 to 900 for lookups,
            ' e.g. "Start Date" becomes "startdate"; slot 0 is not copied.
            For n = 1 To 900
                fieldlistlc(n) = LCase(Replace(fieldlist(n), " ", ""))
            Next
            For n = 0 To fieldenumerator - 1
                fieldnamelist(n) = fieldlist(n)
            Next
        ElseIf bIsFileXML Then
            Setupxmlfields()
            For n = 1 To 900
                fieldlistlc(n) = LCase(Replace(fieldlist(n), " ", ""))
            Next
            ' The XML branch has no count from Setupxmlfields, so it copies all 901 slots.
            For n = 0 To 900
                fieldnamelist(n) = fieldlist(n)
            Next

        Else

            Logthis("1", "AddFieldNamesToAllFields", objmilestones)

            Try
                fieldenumerator = 0
                bMainFieldList = True
                Addtofieldlist(fieldlist, "none", fieldenumerator)

                If objproject IsNot Nothing Then
                    Dim seenTaskFields As New HashSet(Of String)()
                    Dim enterpriseTaskFields As New List(Of String)()

                    ' Duplicates are found by the cleaned name from FixedUpText, but the curation
                    ' filter tests the raw name; an empty cleaned name is skipped before it is
                    ' recorded as seen.
                    For Each pjFieldInfo As ProjectFieldInfo In GetProjectTaskFields(objproject)
                        Dim SS As String = FixedUpText(pjFieldInfo.Name)
                        If Len(SS) < 1 Then Continue For
                        ' HashSet.Add returns False for a repeat, so only the first occurrence
                        ' counts, and a name is marked seen even if the filter then rejects it.
                        If Not seenTaskFields.Add(SS) Then Continue For
                        If Not IsCuratedTaskField(pjFieldInfo.Name) Then Continue For

                        enterpriseTaskFields.Add(GetFullUpperCaseText(FixedUpText(pjFieldInfo.Name), pjFieldInfo.Name))
                    Next

                    ' Case-insensitive sorting gives an alphabetical list whatever the project
                    ' order; "none" stays first because it was added earlier.
                    enterpriseTaskFields.Sort(StringComparer.OrdinalIgnoreCase)
                    For Each fieldName As String In enterpriseTaskFields
                        Addtofieldlist(fieldlist, fieldName, fieldenumerator)
                    Next


                End If
            Catch ex As Exception
                Logerrormessage("E1", "AddFieldNamesToAllFields")
            End Try

            bManuallyAddFields = False
            ' With no open project, the XML field setup is used instead, and the filled slots are
            ' counted by walking until the first empty entry or slot 900.
            If objproject Is Nothing Then
                Try
                    Setupxmlfields()
                    fieldenumerator = 0
                    ' Len of Nothing is 0, so unset slots also end the walk.
                    Do While fieldenumerator < 900 AndAlso Len(fieldlist(fieldenumerator)) > 0
                        fieldenumerator += 1
                    Loop
                    bManuallyAddFields = True
                Catch ex As Exception
                    Logerrormessage("E3", "AddFieldNamesToAllFields")
                End Try

            End If

            Try

                If fieldenumerator > 0 Then
                    ' bAllFieldsSet is True only when the list came from the open project rather
                    ' than from the XML fallback.
                    bAllFieldsSet = Not bManuallyAddFields
                    If objproject Is Nothing Then
                        Logthis("objproject is nothing", "AddFieldNamesToAllFields", objmilestones)

                    Else


                        ' Enterprise fields go after a divider line, and only for enterprise
                        ' project types with at least one cached field; enterprisefieldcount is
                        ' the highest index, so the loop includes it.
                        If objproject.Type <> PjProjectType.pjProjectTypeNonEnterprise AndAlso enterprisefieldcount >= 0 Then 'is oEnterprise project 
                            Addtofieldlist(fieldlist, "------Enterprise------", fieldenumerator)
                            For n = 0 To enterprisefieldcount
                                Addtofieldlist(fieldlist, enterprisefields(n), fieldenumerator)
                            Next
                        End If
                    End If

                    For n = 0 To fieldenumerator - 1
                        fieldnamelist(n) = fieldlist(n)
                    Next
                End If
            Catch ex As Exception
                Logerrormessage("E3", "AddFieldNamesToAllFields")
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Project type values 2 through 7 count as enterprise; any failure reading objproject.Type,
    ''' such as having no open project, gives False.
    ''' </summary>
    Public Function IsEnterpriseProject() As Boolean

        Try
            Select Case CInt(objproject.Type)
                Case 2 To 7
                    Return True
                Case Else
                    Return False
            End Select

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The status form is shown during the scan so its text boxes and combo can be filled; Finally
    ''' hides it even if the scan throws, and any error from hiding is ignored.
    ''' </summary>
    Public Sub ReloadEnterpriseFieldsFromServer()
        If bIsFileXML Then Return

        If Not IsEnterpriseProject() Then Return

        Try
            FormGetEnterpriseFieldsStatus.cbFieldName.Items.Clear()
            FormGetEnterpriseFieldsStatus.Show()
            FormGetEnterpriseFieldsStatus.Refresh()
            GetServerCustomEnterpriseTaskFields()
        Catch ex As Exception
            Logerrormessage("E1", "ReloadEnterpriseFieldsFromServer")
        Finally
            Try
                FormGetEnterpriseFieldsStatus.Hide()
            Catch ex As Exception
            End Try
        End Try
    End Sub
    Public Function EnterpriseFieldsInRegistry() As Boolean
        ' Appending "" turns Nothing into an empty string before Trim, so a missing setting counts
        ' as no list.
        Return Len(Trim(Getregistrysetting("EnterpriseFieldList", "") & "")) > 0
    End Function

    Public Sub EnsureEnterpriseFieldsLoaded()
        If bIsFileXML Then Return
        If Not IsEnterpriseProject() Then Return
        ' The server is scanned only when the registry is empty, but the registry read always
        ' follows, so the arrays and per-type lists are always rebuilt from the stored values.
        If Not EnterpriseFieldsInRegistry() Then ReloadEnterpriseFieldsFromServer()
        GetCustomEnterpriseFieldsFromRegistry()
    End Sub

    Public Sub LoadEnterpriseFieldsForWizard(ByVal mainwin As FormMainWindow)
        If bIsFileXML Then Return

        Try
            Dim bIsEnterpriseProj As Boolean = IsEnterpriseProject()
            If bIsEnterpriseProj Then
                If Not EnterpriseFieldsInRegistry() Then
                    ReloadEnterpriseFieldsFromServer()
                    ' enterprisefieldcount stays -1 when the scan kept no names.
                    If enterprisefieldcount < 0 Then
                        DoStandardMessageBox("No enterprise fields available.  Be sure you are logged on to Project Server.")
                    End If
                End If
                bAllFieldsSet = False
            End If
            If mainwin IsNot Nothing Then
                Try
                    mainwin.WIZBUTTONRELOAD.Visible = bIsEnterpriseProj
                Catch ex As Exception
                End Try
            End If

            ' objproject.Type is read here outside IsEnterpriseProject's guard, so a missing
            ' project sends control to the outer Catch.
            If objproject.Type <> PjProjectType.pjProjectTypeNonEnterprise Then
                GetCustomEnterpriseFieldsFromRegistry()
                If mainwin IsNot Nothing Then
                    ' The current CBTagWith text is kept across the list rebuild and put back only
                    ' when it was non-empty.
                    Dim SS As String = mainwin.CBTagWith.Text
                    enterprisefieldsonlist = False
                    mainwin.Addenterprisefieldstolist()
                    If Len(SS) > 0 Then mainwin.CBTagWith.Text = SS
                    If bIsEnterpriseProj Then mainwin.Addenterprisefieldstoflaglist()
                End If
            End If
        Catch ex As Exception
            Logerrormessage("E1", "LoadEnterpriseFieldsForWizard")
        End Try
    End Sub
    'You can also get the internal names for the enterprise custom fields by using the Application object's FieldConstantToFieldName method (or vice versa) , e.g. Debug.Print Application.FieldNameToFieldConstant("Location")
    Public Sub GetServerCustomEnterpriseTaskFields()
        ' Tries each of the 65,536 constants from 188776448 to 188841983. It keeps names longer
        ' than one character that don't contain "unavailable", guesses each type from the name,
        ' then saves the results to the registry and rebuilds the field list.
        Dim n As Long
        Dim unusedfieldcount As Integer
        Dim ii As Integer
        Dim enterprisefieldnames As String = ""
        Dim efconstants As String = ""
        Dim efieldtype As String = ""


        ' The double negative means this returns for non-enterprise projects.
        If Not objproject.Type <> PjProjectType.pjProjectTypeNonEnterprise Then Return


        FNname = "GetServerCustomEnterpriseTaskFields"
        Logthis("1", "GetServerCustomEnterpriseTaskFields", objmilestones)
        ' -1 means no fields; afterwards the count holds the highest used index, not the number of
        ' fields.
        enterprisefieldcount = -1
        Dim SS As String = ""
        If CInt(objproject.Type) >= 2 Then
            For n = 188776448 To 188841983
                Try
                    FormGetEnterpriseFieldsStatus.tbserverid.Text = n
                    ' unusedfieldcount resets on every kept field. The scan therefore stops after
                    ' more than 10,000 consecutive unused constants.
                    If unusedfieldcount > 10000 Then Exit For
                    ' A constant that throws gives an empty name and counts as unused.
                    SS = objproject.Application.FieldConstantToFieldName(n)
                Catch ex As Exception
                    Logerrormessage("1", "GetServerCustomEnterpriseTaskFields")
                    Logerrormessage("unusedfieldcount: " & unusedfieldcount, " n: " & n)
                    SS = ""
                    unusedfieldcount += 1
                End Try
                Try

                    ' Names of zero or one character are neither kept nor counted as unused, so
                    ' they don't move the 10,000 limit.
                    If Len(SS) > 1 Then

                        If InStr(LCase(SS), "unavailable") = 0 Then
                            enterprisefieldcount += 1
                            ' The scan ends once the count passes 999.
                            If enterprisefieldcount > 999 Then Exit For
                            FormGetEnterpriseFieldsStatus.tbNumberOfDefinedFields.Text = enterprisefieldcount

                            FormGetEnterpriseFieldsStatus.cbFieldName.Items.Add(SS)
                            ' The first match wins, in the order cost, flag, duration, date,
                            ' otherwise Text; e.g. "Finish Date Cost" becomes Cost.
                            ' GetCustomEnterpriseFieldsFromRegistry does not read these saved
                            ' types back; it works them out again and also knows "number".
                            enterprisefieldtype(enterprisefieldcount) = "Text"
                            If InStr(LCase(SS), "cost") Then
                                enterprisefieldtype(enterprisefieldcount) = "Cost"
                            ElseIf InStr(LCase(SS), "flag") Then
                                enterprisefieldtype(enterprisefieldcount) = "Flag"
                            ElseIf InStr(LCase(SS), "duration") Then
                                enterprisefieldtype(enterprisefieldcount) = "Duration"
                            ElseIf InStr(LCase(SS), "date") Then
                                enterprisefieldtype(enterprisefieldcount) = "Date"
                            End If
                            enterprisefields(enterprisefieldcount) = SS
                            enterprisecontants(enterprisefieldcount) = n
                            unusedfieldcount = 0

                        Else
                            unusedfieldcount += 1
                        End If
                    End If
                Catch ex As Exception
                    Logerrormessage("2", "GetServerCustomEnterpriseTaskFields field count: " & enterprisefieldcount)
                End Try
            Next
        End If

        Try


            FormGetEnterpriseFieldsStatus.tbNumberOfDefinedFields.Text = "Done"
            If enterprisefieldcount >= 0 Then
                ' Indices 0 to count-1 each get a trailing comma and the last is added without
                ' one, so names and constants come out comma-separated; types are joined with no
                ' separator, e.g. "TextCostDate".
                For ii = 0 To enterprisefieldcount - 1
                    enterprisefieldnames = enterprisefieldnames & enterprisefields(ii) & ","
                    efconstants = efconstants & enterprisecontants(ii) & ","
                    efieldtype = efieldtype & enterprisefieldtype(ii)
                Next
                enterprisefieldnames = enterprisefieldnames & enterprisefields(enterprisefieldcount)
                efconstants = efconstants & enterprisecontants(enterprisefieldcount)
                efieldtype = efieldtype & enterprisefieldtype(enterprisefieldcount)
            End If
            ' When nothing was found, empty strings and -1 are saved, so
            ' EnterpriseFieldsInRegistry reports no list and the next load scans again.
            Saveregistrysetting("EnterpriseFieldList", enterprisefieldnames)
            Saveregistrysetting("enterprisefieldtypes", efieldtype)
            Saveregistrysetting("EnterpriseFieldConstants", efconstants)
            Saveregistrysetting("EnterpriseFieldsCount", CStr(enterprisefieldcount))
            Saveregistrysetting("iEnterprisefieldsloaded", "1")


            ' Rebuilds the field list so the new enterprise fields are added after the divider.
            AddFieldNamesToAllFields()
        Catch ex As Exception
            Logerrormessage("3", "GetServerCustomEnterpriseTaskFields field count: " & enterprisefieldcount)
        End Try
    End Sub

    ''' <summary>
    ''' Sorts the cached enterprise fields into per-type arrays that start at index 1, because each
    ''' counter is raised before the store; types other than the six names are skipped.
    ''' </summary>
    Public Sub Buildenterprisefieldtypelists()

        FNname = "buildenterprisefieldtypelists"
        LogThis("1", "buildenterprisefieldtypelists", objmilestones)
        nEnterpriseCostFields = 0
        nEnterpriseTextFields = 0
        nEnterpriseDateFields = 0
        nEnterpriseFlagFields = 0
        nEnterpriseNumberFields = 0
        nEnterpriseDurationFields = 0
        Dim thisfieldtype As String

        If enterprisefieldcount < 0 Then Exit Sub

        For i = 0 To enterprisefieldcount
            thisfieldtype = LCase(enterprisefieldtype(i))

            Select Case thisfieldtype

                Case "cost"
                    nEnterpriseCostFields = nEnterpriseCostFields + 1
                    EnterpriseCostFieldConstants(nEnterpriseCostFields) = enterprisecontants(i)
                    EnterpriseCostFieldNames(nEnterpriseCostFields) = enterprisefields(i)
                Case "text"
                    nEnterpriseTextFields = nEnterpriseTextFields + 1
                    EnterpriseTextFieldConstants(nEnterpriseTextFields) = enterprisecontants(i)
                    EnterpriseTextFieldNames(nEnterpriseTextFields) = enterprisefields(i)
                Case "date"
                    nEnterpriseDateFields = nEnterpriseDateFields + 1
                    EnterpriseDateFieldConstants(nEnterpriseDateFields) = enterprisecontants(i)
                    EnterpriseDateFieldNames(nEnterpriseDateFields) = enterprisefields(i)
                Case "flag"
                    nEnterpriseFlagFields = nEnterpriseFlagFields + 1
                    EnterpriseFlagFieldConstants(nEnterpriseFlagFields) = enterprisecontants(i)
                    EnterpriseFlagFieldNames(nEnterpriseFlagFields) = enterprisefields(i)
                Case "number"
                    nEnterpriseNumberFields = nEnterpriseNumberFields + 1
                    EnterpriseNumberFieldConstants(nEnterpriseNumberFields) = enterprisecontants(i)
                    EnterpriseNumberFieldNames(nEnterpriseNumberFields) = enterprisefields(i)
                Case "duration"
                    nEnterpriseDurationFields = nEnterpriseDurationFields + 1
                    EnterpriseDurationFieldConstants(nEnterpriseDurationFields) = enterprisecontants(i)
                    EnterpriseDurationFieldNames(nEnterpriseDurationFields) = enterprisefields(i)
            End Select
        Next
    End Sub

    Public Sub GetCustomEnterpriseFieldsFromRegistry()

        FNname = "GetCustomEnterpriseFieldsFromRegistry"
        Logthis("1", "GetCustomEnterpriseFieldsFromRegistry", objmilestones)

        If bIsFileXML Then Return
        ' When iUseKeyedUniqueID is 1, the current arrays are left as they are.
        If iUseKeyedUniqueID = 1 Then Return

        Dim enterprisefieldnames As String
        Try

            enterprisefieldnames = Getregistrysetting("EnterpriseFieldList", "")
            Dim enterprisefieldconstants As String = Getregistrysetting("EnterpriseFieldConstants", "")

            Dim EFnames() As String = Split(enterprisefieldnames, ",")
            Dim EFconstants() As String = Split(enterprisefieldconstants, ",")
            ' Split of an empty string still gives one element (UBound 0), so the Len check below
            ' tells an empty list from a single name. Example: "A,B,C" gives UBound 2 and a count
            ' of 2.
            Dim N As Integer = UBound(EFnames)

            If Len(Trim(enterprisefieldnames)) > 0 Then
                enterprisefieldcount = N
            Else
                enterprisefieldcount = -1
            End If

            If enterprisefieldcount >= 0 Then


                For ii = 0 To N
                    ' If the constants list is shorter than the names list, this throws into the
                    ' Catch, leaving the arrays partly filled and skipping
                    ' Buildenterprisefieldtypelists.
                    enterprisecontants(ii) = EFconstants(ii)
                    enterprisefields(ii) = EFnames(ii)
                    Dim s As String = EFnames(ii)
                    ' Same type guess as the server scan, with "number" checked after date.
                    enterprisefieldtype(ii) = "Text"
                    If InStr(LCase(s), "cost") Then
                        enterprisefieldtype(ii) = "Cost"
                    ElseIf InStr(LCase(s), "flag") Then
                        enterprisefieldtype(ii) = "Flag"
                    ElseIf InStr(LCase(s), "duration") Then
                        enterprisefieldtype(ii) = "Duration"
                    ElseIf InStr(LCase(s), "date") Then
                        enterprisefieldtype(ii) = "Date"
                    ElseIf InStr(LCase(s), "number") Then
                        enterprisefieldtype(ii) = "Number"
                    End If
                Next
            End If

            ' Drops a last entry whose name and constant both repeat the one before it. Example:
            ' names "A,B,B" with constants "1,2,2" give a count of 1.
            If enterprisefieldcount > 0 AndAlso enterprisefields(enterprisefieldcount) = enterprisefields(enterprisefieldcount - 1) AndAlso enterprisecontants(enterprisefieldcount) = enterprisecontants(enterprisefieldcount - 1) Then
                enterprisefieldcount = enterprisefieldcount - 1
            End If


            ' The per-type arrays are rebuilt from the reloaded values.
            Buildenterprisefieldtypelists()

        Catch ex As Exception
            Logerrormessage("E1", "GetCustomEnterpriseFieldsFromRegistry")

        End Try


    End Sub


End Module

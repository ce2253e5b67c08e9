Imports BrasaFen.MPCWizFns
Imports Microsoft.Office.Interop

Partial Public Module MPCCreateProjFromMiles

    ''' <summary>
    ''' Writes the exported chart columns of row i (textcolumns, loaded by LoadTextfields) into the
    ''' new task's mapped Project fields (ExportField, field constant cached in ExportFieldId). A
    ''' column whose field refuses a value is marked in ExportWriteFailed, logged once and not tried
    ''' again; empty cells leave the field as it is.
    ''' </summary>
    Private Sub PutOutTextColumns(ByVal newtask As MSProject.Task, ByVal i As Integer)
        Dim c As Integer, k As Integer
        For c = 1 To totalcolumns
            k = Collist(c)
            If k < 1 OrElse k > 20 Then Continue For
            If Len(ExportField(k)) = 0 OrElse ExportWriteFailed(k) Then Continue For
            Dim value As String = textcolumns(k) & ""
            If Len(value) = 0 Then Continue For
            Try
                If ExportFieldId(k) = 0 Then
                    ExportFieldId(k) = objproject2.Application.FieldNameToFieldConstant(ExportField(k), MSProject.PjFieldType.pjTask)
                End If
                newtask.SetField(ExportFieldId(k), value)
            Catch ex As Exception
                ExportWriteFailed(k) = True
                Logthis2("Export row " & i & ": column " & k & " could not be written to " & ExportField(k) & ": " & ex.Message, objmilestones)
            End Try
        Next c
    End Sub

    ''' <summary>
    ''' The Project task field that chart column k exports to: the field named by the column's tag
    ''' when Project has it and it is still free, else the next free field Text1 to Text30. Returns
    ''' "" for a column that Project computes itself (ComputedEvFieldForColumn) or when no field is
    ''' free. The field is claimed in UsedExportFields and its constant kept in ExportFieldId(k).
    ''' </summary>
    Private Function ProjectFieldForColumn(ByVal objproject2 As MSProject.Project, ByVal k As Integer, ByVal ColumnHeading As String) As String
        If Len(ComputedEvFieldForColumn(k, ColumnHeading)) > 0 Then Return ""
        Dim tag As String = FixedUpText(CStr(Objmilestones1.getcolumnproperty(k, "columntag")) & "")
        If Len(tag) > 1 AndAlso tag <> "none" AndAlso Not UsedExportFields.Contains(tag) Then
            Try
                Dim id As Long = objproject2.Application.FieldNameToFieldConstant(tag, MSProject.PjFieldType.pjTask)
                If id > 0 Then
                    Dim fieldname As String = objproject2.Application.FieldConstantToFieldName(id)
                    If Len(fieldname) > 0 AndAlso Not UsedExportFields.Contains(FixedUpText(fieldname)) Then
                        UsedExportFields.Add(tag)
                        UsedExportFields.Add(FixedUpText(fieldname))
                        ExportFieldId(k) = id
                        Return fieldname
                    End If
                End If
            Catch ex As Exception
                ' Not a Project field: the column goes to a free text field below.
            End Try
        End If
        For n As Integer = 1 To 30
            If UsedExportFields.Contains("text" & n) Then Continue For
            UsedExportFields.Add("text" & n)
            Try
                ExportFieldId(k) = objproject2.Application.FieldNameToFieldConstant("Text" & n, MSProject.PjFieldType.pjTask)
            Catch ex As Exception
                ExportFieldId(k) = 0
            End Try
            Return "Text" & n
        Next n
        Return ""
    End Function

    ''' <summary>
    ''' The earned value field that Project computes for chart column k, found from the column's
    ''' EV smart column (EV-PV, EV-EV, EV-AC, EV-BAC, EV-SV, EV-CV, EV-SPI, EV-CPI), else from its tag
    ''' or its heading naming such a field (BCWS, BCWP, ACWP, BAC, SV, CV, SPI, CPI, EAC, VAC, TCPI,
    ''' CV%, SV%). "" when the column is not one of them.
    ''' </summary>
    Private Function ComputedEvFieldForColumn(ByVal k As Integer, ByVal ColumnHeading As String) As String
        Select Case LCase(Trim(CStr(Objmilestones1.getcolumnproperty(k, "SmartColumn")) & ""))
            Case "ev-pv" : Return "BCWS"
            Case "ev-ev" : Return "BCWP"
            Case "ev-ac" : Return "ACWP"
            Case "ev-bac" : Return "BAC"
            Case "ev-sv" : Return "SV"
            Case "ev-cv" : Return "CV"
            Case "ev-spi" : Return "SPI"
            Case "ev-cpi" : Return "CPI"
        End Select
        For Each name As String In {FixedUpText(CStr(Objmilestones1.getcolumnproperty(k, "columntag")) & ""), FixedUpText(ColumnHeading & "")}
            Select Case name
                Case "bcws", "pv" : Return "BCWS"
                Case "bcwp", "ev" : Return "BCWP"
                Case "acwp", "ac" : Return "ACWP"
                Case "bac", "sv", "cv", "spi", "cpi", "eac", "vac", "tcpi" : Return UCase(name)
                Case "cv%", "cvpercent" : Return "CV%"
                Case "sv%", "svpercent" : Return "SV%"
            End Select
        Next
        Return ""
    End Function

End Module

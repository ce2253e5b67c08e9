Option Strict Off
Option Explicit On

#Disable Warning IDE1006 ' Naming Styles
Public Module MPCInterfaceLog
#Enable Warning IDE1006 ' Naming Styles

    ' ------------------------------------------------------------------------------
    ' Interface traceability.
    '
    ' These helpers standardise the log lines written by the external
    ' interface routines:
    '   (1) Interface type started.
    '   (2) Interface type completed successfully[, nnn noun].
    '
    ' A refresh is recorded with
    '   Refresh of Milestones file name: <file> started using File name <source>
    '
    ' Everything is appended through the LogInterfaceLine helper, which passes
    ' the text to MPCWizFns.Logthis2.
    ' ------------------------------------------------------------------------------

    ' LogInterfaceLine - append a single line to the log. All interface
    ' traceability lines funnel through here. Any error raised by the logging
    ' routine itself is swallowed - logging must never break an interface run.
    Public Sub LogInterfaceLine(text As String)
        Try
            ' A Nothing text is logged as an empty line, and callers' leading and trailing spaces
            ' are dropped.
            BrasaFen.MPCWizFns.Logthis2(Trim(If(text, "")), MPCMainA.objmilestones)
        Catch ex As Exception
            'Logging must never break the interface routine.
        End Try
    End Sub

    ' InterfaceSourceName - returns the path of the file the interface is
    ' reading, or "(source not recorded)" when no file can be identified.
    ' The candidates are checked in this order:
    '   * the file converter input/output pair, when both are set and differ
    '   * the P6 XML file name, for P6 interface types
    '   * the XML file name, for XML interface types
    '   * the XML source path, when the open file is XML
    '   * the refresh MS Project file name, for refresh interface types
    '   * the MS Project file name, unless it is "none"
    Public Function InterfaceSourceName() As String
        Try
            ' (1) The file converter pair, when both sides are populated
            '     and the output name differs from the input.
            Dim ipi As String = Trim(Getregistrysetting("FileConverterIn", "") & "")
            Dim ipo As String = Trim(Getregistrysetting("FileConverterOut", "") & "")
            ' Paths are compared ignoring case, so a pair that differs only in letter case counts
            ' as the same file and falls through to the later checks.
            If Len(ipi) > 0 AndAlso Len(ipo) > 0 AndAlso
               LCase(ipi) <> LCase(ipo) Then
                ' For example, "a.mpp" and "b.xml" give "a.mpp (converted to b.xml)".
                Return ipi & " (converted to " & ipo & ")"
            End If

            ' (2) P6 interface types - the stored P6 XML file name.
            If IsP6RouteType(BrasaFen.MPCMain.ProjectInterfaceType) Then
                Dim P6RefreshName As String = Trim(Getregistrysetting("P6XMLFileName", "") & "")
                If Len(P6RefreshName) > 0 Then Return P6RefreshName
            End If

            ' (3) XML interface types - the stored XML file name.
            If IsXmlRouteType(BrasaFen.MPCMain.ProjectInterfaceType) Then
                Dim XmlFileName As String = Trim(Getregistrysetting("XMLFilename", "") & "")
                If Len(XmlFileName) > 0 Then Return XmlFileName
            End If

            ' (4) The open file is XML - its stored source path.
            If BrasaFen.MPCMain.bIsFileXML Then
                Dim XmlSource As String = Trim(BrasaFen.MPCXml.XmlSourcePathFromRegistry() & "")
                If Len(XmlSource) > 0 Then Return XmlSource
            End If

            ' (5) Refresh interface types - the stored refresh MS Project file name.
            If InStr(LCase(Trim(BrasaFen.MPCMain.ProjectInterfaceType & "")), "refresh") = 1 Then
                ' Only types that begin with "refresh", in any case, get here. A type that merely
                ' contains the word later on does not.
                Dim MSPRefreshName As String = Trim(Getregistrysetting("RefreshMSProjectFileName", "") & "")
                If Len(MSPRefreshName) > 0 Then Return MSPRefreshName
            End If

            ' (6) The MS Project file name from the wizard, when it is
            '     defined and not the placeholder "none".
            Dim sWizName As String = Trim(BrasaFen.MPCWizMain.MSProjectFileName & "")
            ' The placeholder test ignores case, so "None" and "NONE" are skipped too.
            If Len(sWizName) > 0 AndAlso LCase(sWizName) <> "none" Then
                Return sWizName
            End If

        Catch ex As Exception
            'Returning the unrecorded marker below is the correct fallback.
        End Try
        ' This is reached when no candidate is set and also when any lookup throws, so an error in
        ' an early check skips every later candidate.
        Return "(source not recorded)"
    End Function

    ' LogRefreshStart - records the start of a refresh. chartfile is the
    ' Milestones file being refreshed; an empty value attributes the line to
    ' the open schedule. The resolved source file is written on the same line.
    Public Sub LogRefreshStart(chartfile As String)
        Try
            Dim sFile As String = Trim(chartfile & "")
            ' A Nothing chartfile becomes "" through the concatenation, so it also takes this
            ' branch.
            If Len(sFile) < 1 Then sFile = "(the open schedule)"
            LogInterfaceLine("Refresh of Milestones file name: " & sFile & " started using File name " & InterfaceSourceName())
        Catch ex As Exception
            'Ignore any error recording the refresh start.
        End Try
    End Sub

    ' LogInterfaceStarted - line (1) of the interface bracket.
    Public Sub LogInterfaceStarted(itype As String)
        LogInterfaceLine(Trim(If(itype, "")) & " started.")
    End Sub

    ' LogInterfaceCompleted - line (2) of the interface bracket. 'noun' is a
    ' trailing description (e.g. "changes applied") appended after the
    ' count when a positive count is supplied.
    Public Sub LogInterfaceCompleted(itype As String, count As Integer, noun As String)
        ' A zero or negative count drops both the count and the noun. For example, ("Import", 3,
        ' "tasks") gives "Import completed successfully, 3 tasks."
        If count > 0 Then
            LogInterfaceLine(Trim(If(itype, "")) & " completed successfully, " & CStr(count) & " " & noun & ".")
        Else
            LogInterfaceLine(Trim(If(itype, "")) & " completed successfully.")
        End If
    End Sub

End Module

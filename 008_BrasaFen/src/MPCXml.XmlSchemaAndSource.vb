Option Strict Off
Option Explicit On

Imports BrasaFen.Generic
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCP6Xml
Imports BrasaFen.MPCVars
Imports BrasaFen.MPCWizFns
Imports BrasaFen.MPCWizMain
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports System.Xml.Linq

Partial Public Module MPCXml

    Public Function GetXMLdurationfield(indouble As Double) As Double


        Try
            Dim minutesPerDay As Integer = CInt(xmlGlobalMinutesPerDay)
            ' The input is in minutes. For example, 960 / 480 = 2 days.
            GetXMLdurationfield = indouble / If(minutesPerDay > 0, minutesPerDay, 480) 'based on the configured minutes per day
        Catch ex As Exception
            ' 60 * 8 = 480 minutes per day, so 960 minutes again gives 2 days.
            GetXMLdurationfield = indouble / 60 / 8 'assume 60 minters per hour and 8 hours per day to get days
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Schema detection / routing.  The project interface is decided by the
    ' dialog (P6 XML vs MS Project XML) and stored as projectinterfacetype;
    ' these helpers verify that the file the user actually supplied matches that
    ' choice instead of trusting the registered extension.
    '---------------------------------------------------------------------------

    ' Result of the most recent schema detection.

    '   Return "pmxml","mspdi","badxml","missing" or "unknown".  Reads only the root
    '   element of the file;
    Public Function DetectXmlSchema(path As String) As String

        If Len(Trim(If(path, ""))) < 1 Then
            DetectXmlSchema = "missing"
            Exit Function
        End If
        Try
            If Not System.IO.File.Exists(path) Then
                DetectXmlSchema = "missing"
                Exit Function
            End If

            Dim settings As New System.Xml.XmlReaderSettings()
            ' With DTD processing prohibited, a file that has a DOCTYPE throws XmlException and is
            ' reported as "badxml".
            settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit   ' no DTD / XXE
            settings.XmlResolver = Nothing
            settings.IgnoreComments = True
            settings.IgnoreWhitespace = True
            settings.IgnoreProcessingInstructions = True

            Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(path, settings)
                reader.MoveToContent()
                Dim rootName As String = LCase(Trim(If(reader.LocalName, "")))
                Dim rootSpace As String = LCase(Trim(If(reader.NamespaceURI, "")))

                ' P6 Integration namespace, or the legacy non-namespaced <APIBusinessObjects>.
                If InStr(rootSpace, "primavera") > 0 Then
                    DetectXmlSchema = "pmxml"
                    Exit Function
                End If
                If rootName = "apibusinessobjects" AndAlso Len(rootSpace) = 0 Then
                    DetectXmlSchema = "pmxml"
                    Exit Function
                End If

                ' MSPDI namespace.
                If InStr(rootSpace, "schemas.microsoft.com/project") > 0 Then
                    DetectXmlSchema = "mspdi"
                    Exit Function
                End If

                ' Defensive: MSPDI root is <Project> but its namespace should always be
                ' set.
                If rootName = "project" AndAlso Len(rootSpace) = 0 Then
                    DetectXmlSchema = "mspdi"
                    Exit Function
                End If
            End Using
        Catch ex As XmlException
            ' XmlException is caught before the general Exception so malformed files report
            ' "badxml". In the other order this branch could never run.
            DetectXmlSchema = "badxml"
            Exit Function
        Catch ex As Exception
            DetectXmlSchema = "unknown"
            Exit Function
        End Try

        ' Well-formed XML but neither schema we can handle.
        DetectXmlSchema = "unknown"
    End Function

    ' Human-readable name for a detected schema code (used in user messages).
    Public Function XmlSchemaDisplayName(schema As String) As String
        ' The code is trimmed and lowercased, so "unknown" and any unrecognized code fall to Case
        ' Else.
        Select Case LCase(Trim(If(schema, "")))
            Case "pmxml"
                XmlSchemaDisplayName = "Primavera P6 (PMXML)"
            Case "mspdi"
                XmlSchemaDisplayName = "MS Project (XML Project Schema)"
            Case "badxml"
                XmlSchemaDisplayName = "not valid XML"
            Case "missing"
                XmlSchemaDisplayName = "file not found"
            Case Else
                XmlSchemaDisplayName = "not a recognized schedule format"
        End Select
    End Function

    ' True when the detected schema is one the routed readers can actually parse.
    Public Function XmlSchemaIsUsable(schema As String) As Boolean
        Select Case LCase(Trim(If(schema, "")))
            Case "pmxml", "mspdi"
                XmlSchemaIsUsable = True
            Case Else
                XmlSchemaIsUsable = False
        End Select
    End Function

    ' Pick the XML path for schema detection from the registry entries.  We check
    ' the file registry settings in an order based on projectinterfacetype.
    Public Function XmlSourcePathFromRegistry() As String
        Dim candidates As String() = Nothing
        Dim path As String
        Dim genericPath As String
        Dim P6Path As String
        Dim MSPath As String
        genericPath = Trim(Getregistrysetting("XMLFilename", "") & "")
        P6Path = Trim(Getregistrysetting("P6XMLFileName", "") & "")
        MSPath = Trim(Getregistrysetting("MSProjectFileName2", "") & "")

        ' The first existing file in this order wins. The same order decides the fallback when
        ' none exist.
        If IsXmlRouteType(ProjectInterfaceType) Then
            candidates = New String() {genericPath, P6Path, MSPath}
        Else
            candidates = New String() {P6Path, genericPath, MSPath}
        End If

        ' Try to find a file that exists (prefer readable sources)
        Try
            For Each path In candidates
                If Len(path) > 0 AndAlso System.IO.File.Exists(path) Then
                    XmlSourcePathFromRegistry = path
                    Exit Function
                End If
            Next
        Catch ex As System.Exception
        End Try

        ' Fall back if no file exists
        For Each path In candidates
            If Len(path) > 0 Then
                XmlSourcePathFromRegistry = path
                Exit Function
            End If
        Next

        ' This is returned only when all three settings are blank.
        XmlSourcePathFromRegistry = ""
    End Function

    ' Value of a direct child element of the MSPDI project root.
    Private Function MspdiProjectProperty(root As System.Xml.Linq.XElement, tag As String) As String

        If root Is Nothing Then
            Return ""
        End If

        ' Namespace-independent, case-insensitive tag comparison.
        For Each child As System.Xml.Linq.XElement In root.Elements()
            ' Only the first matching direct child is used. Nested elements are not searched, and
            ' a missing tag gives "".
            If String.Equals(child.Name.LocalName, tag, System.StringComparison.OrdinalIgnoreCase) Then
                Return Trim(If(child.Value, ""))
            End If
        Next

        Return ""
    End Function

    Public Sub GetXmlProjectTitles()
        Try
            If bIsFileP6XML Then
                If Not P6Data Is Nothing Then
                    ' A blank P6 name keeps the previous title. The registry fallback below covers
                    ' a title that is still empty.
                    If Len(Trim(P6Data.ProjectName & "")) > 0 Then ProjectTitle = P6Data.ProjectName
                    ProjectSubject = Trim(P6Data.ProjectId & "")
                    ProjectTitle3 = ""
                    ' With several projects selected, the list titles replace the single project
                    ' id and the third title.
                    If P6MultiProjectSelected() Then
                        Dim v2, v3 As String
                        v2 = ""
                        v3 = ""
                        Call P6ProjectListTitles(v2, v3)
                        ProjectSubject = v2
                        ProjectTitle3 = v3
                    End If
                End If
                If Len(Trim(ProjectTitle & "")) = 0 Then ProjectTitle = Getregistrysetting("P6ProjectName", "")
            ElseIf bIsFileXML Then
                Dim fp As String
                fp = Trim(Getregistrysetting("XMLFilename", "") & "")
                If Len(fp) = 0 OrElse Not System.IO.File.Exists(fp) Then Exit Sub

                Dim prjRoot As XElement
                ' Load or parse failures go to the catch below and are logged as "E1".
                prjRoot = XDocument.Load(fp).Root

                Dim t1 As String
                t1 = MspdiProjectProperty(prjRoot, "Title")
                ' The title is replaced only when non-empty, but the subject is always
                ' overwritten, possibly with "".
                If Len(t1) > 0 Then ProjectTitle = t1

                ProjectSubject = MspdiProjectProperty(prjRoot, "Subject")
            End If
        Catch ex As Exception
            Call Logerrormessage("E1", "GetXmlProjectTitles")
        End Try
    End Sub

    '   Decide the XML schema to route and persist it.  Call early in start-up
    '   (project input form), before any XML file is parsed.  When the user supplies an
    '   XML file whose schema does not match projectinterfacetype, bIsFileXML/bIsFileP6XML
    '   are driven from the file's actual content and the new path is persisted there.
    '   Detection is abandoned (leaving the legacy extension logic in
    '   place) when no readable file can be located or its schema is unknown.
    Public Sub ResolveXmlSourceType()
        Dim regName As String
        Dim defaultValue As String
        Dim value As String
        ' These results are reset on every call. If detection stops early, callers see empty
        ' values instead of the ones from a previous file.
        mXmlDetectedSchema = ""
        mXmlDeclaredSchema = ""
        mXmlDetectedPath = ""
        mXmlDetectMismatch = False
        Try
            regName = "XmlSchema"
            defaultValue = ""
            ' The saved schema is cleared first. An early exit therefore leaves no stale "pmxml"
            ' or "mspdi" behind.
            Call Saveregistrysetting(regName, defaultValue)
        Catch ex As System.Exception
        End Try

        'if we are reading the XML by opening in MPC or in openproj then we should read the XML file which looks like a P6 type of file
        If bIsFileP6XML = False Then
            regName = "Projectxml"
            defaultValue = "No"
            If LCase(Trim(Getregistrysetting(regName, defaultValue) & "")) <> "yes" Then Exit Sub

        End If

        Try
            regName = "FileConverterIn"
            defaultValue = ""
            Dim regpathconvin As String
            Dim regpathconvout As String
            regpathconvin = Trim(Getregistrysetting(regName, defaultValue) & "")
            regName = "FileConverterOut"
            defaultValue = ""
            regpathconvout = Trim(Getregistrysetting(regName, defaultValue) & "")
            ' The converter output is stored only when it differs from the input and exists. It
            ' replaces the saved path, so the lookup below inspects the converted file.
            If Len(regpathconvin) > 0 AndAlso Len(regpathconvout) > 0 _
               AndAlso LCase(regpathconvin) <> LCase(regpathconvout) _
               AndAlso System.IO.File.Exists(regpathconvout) Then
                If IsP6RouteType(ProjectInterfaceType) Then
                    regName = "P6XMLFileName" : Saveregistrysetting(regName, regpathconvout)
                Else
                    regName = "XMLFilename" : Saveregistrysetting(regName, regpathconvout)
                End If
            End If
        Catch ex As System.Exception
        End Try

        Try
            Dim path As String
            path = XmlSourcePathFromRegistry()
            If Len(path) < 1 Then Exit Try

            mXmlDetectedPath = path

            Dim pitLower As String
            pitLower = LCase(Trim(If(ProjectInterfaceType, "")))

            ' What schema does the user-facing choice imply?
            If IsP6RouteType(pitLower) Then mXmlDeclaredSchema = "pmxml"
            ' If a type passes both checks, this later assignment wins and "mspdi" is declared.
            If IsXmlRouteType(pitLower) Then mXmlDeclaredSchema = "mspdi"

            ' Read the file itself.
            Dim detected As String
            detected = DetectXmlSchema(path)
            mXmlDetectedSchema = detected

            ' On an unusable schema, bIsFileXML and bIsFileP6XML keep their earlier values.
            If Not XmlSchemaIsUsable(detected) Then Exit Try

            bIsFileXML = True
            ' A mismatch is flagged only when the interface type implies a schema. An empty
            ' declared schema never flags.
            mXmlDetectMismatch = (Len(mXmlDeclaredSchema) > 0 AndAlso detected <> mXmlDeclaredSchema)

            regName = "XmlSchema"
            Saveregistrysetting(regName, detected)

            If detected = "pmxml" Then
                bIsFileP6XML = True
                regName = "P6XMLFileName"
                Saveregistrysetting(regName, path)
            Else
                bIsFileP6XML = False
                regName = "XMLFilename"
                Saveregistrysetting(regName, path)
            End If

            If IsAnyXmlRouteType(pitLower) Then
                regName = "Projectxml"
                value = "yes"
                Call Saveregistrysetting(regName, value)
            End If

            ' re-read projectinterfacetype  "project route"
            '(can not overwrite due to xmls loaded)
            regName = "projectinterfacetype"
            ' The current value is the default, so it stays unchanged when the setting is absent.
            ProjectInterfaceType = Getregistrysetting(regName, ProjectInterfaceType)

        Catch ex As System.Exception
        End Try
    End Sub

    Public Function AreWeOpeninganXMLfile() As Boolean
        ' A P6 file counts as XML whatever the interface type says.
        If bIsFileP6XML Then
            AreWeOpeninganXMLfile = True
            Exit Function
        End If
        AreWeOpeninganXMLfile = IsAnyXmlRouteType(ProjectInterfaceType)
    End Function

    Public Function GetSymbolNoteorTextXML(SymbolTextfield As String, taskno As Integer, ObjMilestones As Object) As String
        If SymbolTextfield <> "none" Then
            GetSymbolNoteorTextXML = GetTaskValuexml(taskno, SymbolTextfield, ObjMilestones)
            ' A value of one character or less is returned unformatted.
            If Len(GetSymbolNoteorTextXML) > 1 Then GetSymbolNoteorTextXML = FormatSymbolText(GetSymbolNoteorTextXML, SymbolTextfield)
        Else
            GetSymbolNoteorTextXML = ""
        End If
        ' This runs after formatting, so a formatted result of "NA" is also blanked.
        If GetSymbolNoteorTextXML = "NA" Then GetSymbolNoteorTextXML = ""
    End Function

End Module

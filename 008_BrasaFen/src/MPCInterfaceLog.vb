' Builds and writes one-line log entries that describe where an interface import came from.
' InterfaceSourceName picks a source description from registry settings and shared interface state
' in a fixed priority order. LogImportSummary combines that description with the template name and
' the imported task count. LogInterfaceLine then passes the finished text to Logthis2 along with
' the milestones object. Each routine swallows its own exceptions, so a logging failure does not
' reach the caller.
Imports System
Imports System.Runtime.CompilerServices
Public Module MPCInterfaceLog

    Public Sub LogInterfaceLine(text As String, ByVal ObjMilestones As Object)
        ' Any failure in Logthis2 is discarded, and concatenating with an empty string turns a
        ' Nothing text into an empty string before trimming.
        Try
            Logthis2(Trim("" & text), ObjMilestones)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first non-empty candidate in this order: converter pair, P6 XML file, XML file,
    ''' refresh file, then MSProjectFileName.
    ''' </summary>
    Public Function InterfaceSourceName() As String
        Try
            Dim converterInPath As String = Trim("" & Getregistrysetting("FileConverterIn", ""))
            Dim converterOutPath As String = Trim("" & Getregistrysetting("FileConverterOut", ""))
            ' If there was a converter run, indicate that in the source name
            If Len(converterInPath) > 0 AndAlso Len(converterOutPath) > 0 AndAlso Not LCase(converterInPath) = LCase(converterOutPath) Then
                ' Used only when both paths are set and differ ignoring case, so In "a.csv" and
                ' Out "b.xml" give "a.csv (converted to b.xml)", while "A.xml" and "a.xml" fall
                ' through to the route checks.
                InterfaceSourceName = converterInPath & " (converted to " & converterOutPath & ")"
                Exit Function
            End If
            ' Check for P6 XML input (P6XMLFileName)
            If IsP6RouteType(ProjectInterfaceType) Then
                Dim p6File As String = Trim("" & Getregistrysetting("P6XMLFileName", ""))
                If Len(p6File) > 0 Then
                    InterfaceSourceName = p6File
                    Exit Function
                End If
            End If
            ' Check for XML input (XMLFilename)
            If IsXmlRouteType(ProjectInterfaceType) Then
                Dim xmlFile As String = Trim("" & Getregistrysetting("XMLFilename", ""))
                If Len(xmlFile) > 0 Then
                    InterfaceSourceName = xmlFile
                    Exit Function
                End If
            End If
            ' Check for MS Project refresh sourced interface (RefreshMSProjectFileName)
            If InStr(LCase(Trim("" & ProjectInterfaceType)), "refresh") = 1 Then
                ' InStr returning 1 means the interface type starts with "refresh" in any case; a
                ' type that contains it elsewhere does not match.
                Dim refreshFile As String = Trim("" & Getregistrysetting("RefreshMSProjectFileName", ""))
                If Len(refreshFile) > 0 Then
                    InterfaceSourceName = refreshFile
                    Exit Function
                End If
            End If
            ' Fallback to MSProjectFileName
            Dim finalFile As String = Trim("" & MSProjectFileName)
            ' The literal "none", in any case, counts as no file.
            If Len(finalFile) > 0 AndAlso Not LCase(finalFile) = "none" Then
                InterfaceSourceName = finalFile
                Exit Function
            End If
        Catch ex As Exception
        End Try
        ' Reached both when no branch exits and after a caught exception.
        InterfaceSourceName = "(source not recorded)"
    End Function

    Public Sub LogImportSummary(ObjProject As Object, ObjMilestones As Object)
        Try
            Dim projectName As String = InterfaceSourceName()
            Try
                If Not (ObjProject Is Nothing) Then
                    ' FullName is read late-bound, and if it throws, the inner Catch keeps the
                    ' registry-derived name instead of abandoning the whole summary.
                    Dim full As String = Trim("" & CStr(ObjProject.FullName))
                    If Len(full) > 0 Then projectName = full
                End If
            Catch
            End Try
            Dim summary As String = "Import started from " & projectName & ".  Template used: " & Trim("" & ptemplatename)
            ' A count of zero or less leaves out the task clause, so the sentence simply ends with
            ' a period.
            If NTotalTasksImported > 0 Then
                summary &= ", " & CStr(NTotalTasksImported) & " tasks imported."
            Else
                summary &= "."
            End If
            LogInterfaceLine(summary, ObjMilestones)
        Catch ex As Exception
        End Try
    End Sub
End Module

' Configures the red critical-path styling in the toolbox of a chart object accessed late-bound,
' and maps a task's status to a toolbox row. Both setup routines do nothing unless the registry
' setting "showcriticalpath" is exactly 1 and critical colouring is not suppressed. Errors that
' escape them are logged as "E1" with the routine's name.
Partial Public Module MPCXml


    Public Sub SetUpCriticalToolboxRowXML(ByVal ObjMilestones As Object)

        If getregistrysettinginteger("showcriticalpath", "0") <> 1 Then Exit Sub
        If CriticalColoringSuppressed() = True Then Exit Sub

        Try
            Dim row As Integer
            With ObjMilestones
                row = XMLCriticalTaskColorRow()
                Dim toolboxrow As Integer
                ' Each toolbox row owns two consecutive symbol indices, so row 3 maps to symbols 5
                ' and 6. Both get a red after-status fill, and so does that row's horizontal
                ' connector.
                toolboxrow = (row - 1) * 2 + 1
                .SetToolboxSymbolProperty(toolboxrow, "FillColorAfterStatus", RGB(255, 0, 0))
                .SetToolboxSymbolProperty(toolboxrow + 1, "FillColorAfterStatus", RGB(255, 0, 0))
                .SetToolboxHorizontalConnectorProperty(row, "AfterStatusFillColor", RGB(255, 0, 0))
                Dim Bar As Integer
                Bar = XMLCriticalColorRow()
                Dim statusrow As Integer
                statusrow = (Bar - 1) * 2 + 1
                ' The critical colour row copies the shapes of symbols 1 and 2 and the type of
                ' connector 1. A parsed value of zero or less leaves the existing type unchanged.
                Try
                    Dim nshape As Integer
                    nshape = SmartStringToInt(.GetToolboxSymbolProperty(1, "Shape"), 0)
                    If nshape > 0 Then
                        .SetToolboxSymbolProperty(statusrow, "Type", nshape)
                    End If
                Catch ex As Exception
                End Try
                Try
                    Dim nshape As Integer
                    nshape = SmartStringToInt(.GetToolboxSymbolProperty(2, "Shape"), 0)
                    If nshape > 0 Then
                        .SetToolboxSymbolProperty(statusrow + 1, "Type", nshape)
                    End If
                Catch ex As Exception
                End Try
                Try
                    Dim nshape As Integer
                    nshape = SmartStringToInt(.GetToolboxHorizontalConnectorProperty(1, "Type"), 0)
                    If nshape > 0 Then
                        .SetToolboxHorizontalConnectorProperty(Bar, "Type", nshape)
                    End If
                Catch ex As Exception
                End Try

                ' Each property set has its own Try block, so one rejected property does not skip
                ' the others. This also keeps the error from reaching the outer handler's log.
                Try
                    .SetToolboxSymbolProperty(statusrow, "FillColor", RGB(255, 0, 0))
                Catch ex As Exception
                End Try
                Try
                    .SetToolboxSymbolProperty(statusrow + 1, "FillColor", RGB(255, 0, 0))
                Catch ex As Exception
                End Try
                Try
                    .SetToolboxHorizontalConnectorProperty(Bar, "FillColor", RGB(255, 0, 0))
                Catch ex As Exception
                End Try
                Try
                    .SetToolboxSymbolProperty(statusrow, "FillColorAfterStatus", RGB(255, 0, 0))
                Catch ex As Exception
                End Try
                Try
                    .SetToolboxSymbolProperty(statusrow + 1, "FillColorAfterStatus", RGB(255, 0, 0))
                Catch ex As Exception
                End Try
                Try
                    .SetToolboxHorizontalConnectorProperty(Bar, "AfterStatusFillColor", RGB(255, 0, 0))
                Catch ex As Exception
                End Try


            End With
        Catch ex As Exception
            logerrormessage("E1", "SetUpCriticalToolboxRowXML")
        End Try
    End Sub
    Public Sub SetUpCriticalConnectorXML(ByVal ObjMilestones As Object)
        If getregistrysettinginteger("showcriticalpath", "0") <> 1 Then Exit Sub
        If CriticalColoringSuppressed() = True Then Exit Sub
        Try
            With ObjMilestones
                ' Styles the critical vertical connector with type 1, line pattern 8 and a red
                ' colour. Any failure stops the remaining sets and is logged.
                .SetToolboxVerticalConnectorProperty(XmlCriticalConnector, "Type", 1)
                .SetToolboxVerticalConnectorProperty(XmlCriticalConnector, "LinePattern", 8)
                .SetToolboxVerticalConnectorProperty(XmlCriticalConnector, "Color", RGB(255, 0, 0))
            End With
        Catch ex As Exception
            logerrormessage("E1", "SetUpCriticalConnectorXML")
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the project is not a status-coloured bar chart. Otherwise it returns the
    ''' toolbox row chosen by StatusToolboxRowOf for the task's status.
    ''' </summary>
    Private Function XmlStatusBarRow(ByVal ntask As Integer, ByVal ObjMilestones As Object) As Integer

        If Not IsStatusColoredBarChartProject() Then
            Return 0
        End If
        Dim status As String = ""
        Try
            ' P6 XML files keep the status in "schedulestatus" and other files use "status". If
            ' the read fails, the error is logged and the empty status is still passed on for
            ' mapping.
            status = GetTaskValuexml(ntask, If(bIsFileP6XML, "schedulestatus", "status"), ObjMilestones)
        Catch ex As Exception
            logerrormessage("E1", "XmlStatusBarRow")
        End Try
        Return StatusToolboxRowOf(status)
    End Function

End Module

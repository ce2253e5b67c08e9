' Drives a late-bound milestones chart object from P6 XML project data by restoring its date
' range, retagging columns, building a DCMA scorecard and laying out value sets on two data
' graphs. Three of the routines act only when bIsFileP6XML is set, and the routines share module
' state such as P6Data, costtype, Graph1Type and Graph2Type. PutOutValueSetsP6 counts the
' configured cost types for each graph and clears the existing value sets. It then calls
' SetupOneP6ValueSet and FillP6ValueSet in turn for each configured type, using a running
' value-set number. BuildP6DcmaScorecard loads P6Data on demand from a file name stored in the
' registry and records success or abort in XmlBuildResult.
Imports System.IO

Partial Public Module MPCMainXml

    ''' <summary>
    ''' Pushes the module-level ProjectStartDate and ProjectFinishDate onto the chart, and silently
    ''' swallows any error from the late-bound call.
    ''' </summary>
    Public Sub RestoreP6ChartDateRange(ByVal ObjMilestones As Object)

        If bIsFileP6XML Then
            Try
                ObjMilestones.setstartandenddates(ProjectStartDate, ProjectFinishDate)
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Scans columns 1 through 20 and compares each column tag, after FixedUpText, with oldtag.
    ''' Every matching column gets the new tag under both property spellings plus both heading
    ''' lines, not just the first match. Any error ends the scan and is logged rather than rethrown.
    ''' </summary>
    Public Sub RetagP6Column(ByVal oldtag As String, ByVal newtag As String, ByVal heading1 As String, ByVal heading2 As String, ByVal ObjMilestones As Object)
        If bIsFileP6XML Then
            Try
                Dim thecoltag As String
                With ObjMilestones
                    Dim icol As Integer = 1
                    Do
                        thecoltag = .getcolumnproperty(icol, "columntag")
                        If FixedUpText(thecoltag) = oldtag Then
                            .setcolumnproperty(icol, "columntag", newtag)
                            .setcolumnproperty(icol, "ColumnTag", newtag)
                            .setcolumnproperty(icol, "ColumnHeadingLine1", heading1)
                            .setcolumnproperty(icol, "ColumnHeadingLine2", heading2)
                        End If
                        icol = icol + 1
                    Loop While icol <= 20
                End With

            Catch ex As Exception
                Call Logerrormessage("E1", "RetagP6Column")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' P6Data is read only when it is Nothing, so an already cached P6Data that carries a LoadError
    ''' leads straight to the abort path below.
    ''' </summary>
    Public Sub BuildP6DcmaScorecard(ByVal ObjMilestones As Object)
        FNname = "BuildP6DcmaScorecard"
        Try

            ' Ensure P6Data is loaded
            If P6Data Is Nothing Then
                P6Data = ReadP6Xml(Getregistrysetting("P6XMLFileName", ""))
            End If

            ' Failure means either no project or a non-empty LoadError. The message prefers the
            ' load error text, then the chart is cleaned up, bcanceltasks is raised and the
            ' outcome is marked Aborted.
            If P6Data Is Nothing OrElse Len(P6Data.LoadError) > 0 Then
                Dim emsg As String = "The P6 file could not be read for the DCMA scorecard."
                If P6Data IsNot Nothing AndAlso Len(P6Data.LoadError) > 0 Then emsg = P6Data.LoadError
                Call DoStandardMessageBox(emsg)
                Call CleanupAndEnd(Nothing, ObjMilestones)
                bcanceltasks = True
                XmlBuildResult = XmlBuildOutcome.Aborted
                Exit Sub
            End If

            P6Data = P6Data  ' keep module-level reference

            ' ---- Build the DCMA 14-Point Scorecard ----
            Call BuildDcmaScorecardFromP6(P6Data, ObjMilestones)

            Call Logthis2("DCMA 14-Point Scorecard built from P6 data.", ObjMilestones)

            ' Show the schedule window and keep it open.
            With ObjMilestones
                .maximizewindow()
                .KeepScheduleOpen()
            End With

            ' Reached only if the scorecard, the logging and both window calls succeed; after an
            ' exception XmlBuildResult keeps whatever value it had before.
            XmlBuildResult = XmlBuildOutcome.ScorecardCompleted

        Catch ex As Exception
            Call Logerrormessage("E1", "BuildP6DcmaScorecard")
        End Try
    End Sub

    Public Sub PutOutValueSetsP6(ByVal ObjMilestones As Object)

        If bIsFileP6XML = True Then
            Dim P6 As P6Project = P6Data
            If P6 IsNot Nothing Then
                ' Only slots 1 through 6 are filled: slots 1 to 3 belong to data graph 1 and slots
                ' 4 to 6 to data graph 2.
                Dim vstypes(9) As String
                vstypes(1) = costtype(1)
                vstypes(2) = costtype(2)
                vstypes(3) = costtype(3)
                vstypes(4) = costtype(4)
                vstypes(5) = costtype(5)
                vstypes(6) = costtype(6)

                Dim ivs As Integer
                Dim ng1 As Integer
                Dim ng2 As Integer

                ' A cost type counts when it is not "none" and is longer than two characters; for
                ' example, cost types "Labor", "none" and "" give ng1 = 1.
                For ivs = 1 To 3
                    If vstypes(ivs) <> "none" AndAlso Len(vstypes(ivs)) > 2 Then
                        ng1 = ng1 + 1
                    End If
                Next

                For ivs = 4 To 6
                    If vstypes(ivs) <> "none" AndAlso Len(vstypes(ivs)) > 2 Then
                        ng2 = ng2 + 1
                    End If
                Next

                numberofvaluesetsonDataGraph1 = ng1
                numberofvaluesetsonDataGraph2 = ng2

                Try
                    Dim vsnumber As Integer
                    With ObjMilestones
                        .use20columns()
                        Call SetP6ValueSetAlignment(ObjMilestones)
                        For vsnumber = 1 To 2
                            .setdatagraphproperty(vsnumber, "ClearValueSets", 0)
                        Next

                        ' Clears value-set slots 1 to 9 so that no sets left over from an earlier
                        ' layout remain on the chart.
                        For vsnumber = 1 To 9
                            .clearvaluesetbynumber(vsnumber)
                        Next

                        ' With no value sets on either graph, both graphs are collapsed to zero
                        ' height and the routine returns early, so the Y-axis reset further down
                        ' is skipped.
                        If ng1 < 1 And ng2 < 1 Then
                            .setdatagraphproperty(1, "Height", 0.0)
                            .setdatagraphproperty(2, "Height", 0.0)
                            Exit Sub
                        End If

                        ' gnum keeps counting across both graphs so every value set gets its own
                        ' number; with two sets on graph 1 and one on graph 2, the graph 2 set is
                        ' number 3.
                        Dim gnum As Integer = 0
                        If ng1 > 0 Then
                            .setdatagraphproperty(1, "Height", 1)
                            .setdatagraphproperty(1, "linebar", If(Graph1Type = "line", "line", "bar"))
                            For ivs = 1 To 3
                                ' Length of at least 3 is the same test as the greater-than-2
                                ' count above, so the number of sets added matches ng1 and ng2.
                                If vstypes(ivs) <> "none" AndAlso Len(vstypes(ivs)) >= 3 Then
                                    gnum = gnum + 1
                                    SetupOneP6ValueSet(gnum, vstypes(ivs), 1, ObjMilestones)
                                    ' Each set is configured before it is filled, and
                                    ' FillP6ValueSet finds it by name rather than by the number
                                    ' gnum.
                                    FillP6ValueSet(vstypes(ivs), P6, ObjMilestones)
                                End If
                            Next
                        End If

                        If ng2 > 0 Then
                            .setdatagraphproperty(2, "Height", 1)
                            .setdatagraphproperty(2, "linebar", If(Graph2Type = "line", "line", "bar"))
                            For ivs = 4 To 6
                                If vstypes(ivs) <> "none" AndAlso Len(vstypes(ivs)) >= 3 Then
                                    gnum = gnum + 1
                                    SetupOneP6ValueSet(gnum, vstypes(ivs), 2, ObjMilestones)
                                    FillP6ValueSet(vstypes(ivs), P6, ObjMilestones)
                                End If
                            Next
                        End If

                        ' After filling, LowY, IncY and HighY are set to zero on both graphs.
                        For vsnumber = 1 To 2
                            .setdatagraphproperty(vsnumber, "LowY", 0)
                            .setdatagraphproperty(vsnumber, "IncY", 0)
                            .setdatagraphproperty(vsnumber, "HighY", 0)
                        Next

                    End With

                Catch ex As Exception
                    Call Logerrormessage("E1", "PutOutValueSetsP6")
                End Try

            End If

        End If

    End Sub

    ''' <summary>
    ''' Names and flags one value-set slot, tags it with its name, attaches it by name to graph
    ''' whichgraph, then resets its dates and values by name. Only errors from that reset are
    ''' ignored; an error in an earlier call propagates to the caller, which in PutOutValueSetsP6 is
    ''' caught and logged.
    ''' </summary>
    Public Sub SetupOneP6ValueSet(ByVal vsnum As Integer, _
                          ByVal vsName As String, _
                          ByVal whichgraph As Integer, ByVal ObjMilestones As Object)
        With ObjMilestones
            .Setvaluesetname(vsnum, vsName)
            .setvaluesetproperty(vsnum, "Show", "numericOff")
            .setvaluesetproperty(vsnum, "Show", "ShowAverageOff")
            .setvaluesetproperty(vsnum, "Show", "UnderTasklinesOff")
            .setvaluesetproperty(vsnum, "Show", "CurrencyOn")
            .setvaluesetproperty(vsnum, "Show", "GraphCumulativeOff")

            .setvaluesetproperty(vsnum, "Type", 1)

            .setvaluesetproperty(vsnum, "Show", "IgnoreZeroesOff")
            .setvaluesetproperty(vsnum, "Show", "NumericCumulativeOff")
            .setvaluesetproperty(vsnum, "Show", "LeadingZeroesOn")
            .setvaluesetproperty(vsnum, "tag", vsName)

            .setdatagraphproperty(whichgraph, "IncludeValueSet", vsName)

            Try
                .resetvaluesetdatesandvalues(vsName)
            Catch ex As Exception

            End Try

        End With

    End Sub

End Module

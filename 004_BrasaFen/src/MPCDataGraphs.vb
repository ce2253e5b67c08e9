' Builds the value sets for up to two data graphs on the shared objmilestones object from the
' global costtype slots. Slots 1 to 3 feed graph 1 and slots 4 to 6 feed graph 2, and a slot equal
' to "none" is left out of the count. The method first clears existing value sets, then sizes each
' graph. It then names and styles one value set per slot, numbering them one after another across
' both graphs. Globals graphcum1 to graphcum6, Graph1Type, Graph2Type, WhichMain and
' whichdatagraphontop steer the result, and nothing is built unless bDataGraphInitialized is True.
Imports BrasaFen

Module MPCDataGraphs
    Public Sub CreateValueSets()
        'June 2018 Beta 273 This feature formerly only used by the Wizard has now been copied into MilesPro V4.
        'this sub creates between 1 and 6 valuesets for UP TO 2 DATA GRAPHS
        'when called from the wizard it creates vs on DG1 if both on it puts one vs up top to keep it smaller
        'GRAPHCUMLINE if >0 then a cumulative line
        Dim xxxrgb As Integer
        Dim valseton, graphcum(9), rgbcolor(9) As Integer
        Dim thisdatagraph, vscount As Integer
        Dim i As Integer
        Dim thistext As String
        Dim volumecostlist(9) As String

        Dim vSPropList(,) As String
        Dim nprops As Integer

        FNname = "createvaluesets"
        'for some reason this needs to be called before any calls that use the object handle "objmilestones"
        ' this solves it.  obviously passing it as a global works although kludgy
        errortext = "start"
        ' objmilestones must be assigned from objmilestonestemp before the With block, since every
        ' graph call below goes through it.
        objmilestones = objmilestonestemp
        Try
            With objmilestones
                ' When the graphs are not initialized the whole body is skipped and only errortext
                ' is set to "finish".
                If bDataGraphInitialized = True Then
                    rgbcolor(1) = RGB(0, 0, 0)
                    rgbcolor(2) = RGB(0, 0, 255)
                    rgbcolor(3) = RGB(255, 0, 0)
                    rgbcolor(4) = RGB(0, 0, 0)
                    rgbcolor(5) = RGB(0, 0, 255)
                    rgbcolor(6) = RGB(255, 0, 0)
                    rgbcolor(7) = RGB(128, 128, 128)
                    rgbcolor(8) = RGB(255, 255, 0)
                    rgbcolor(9) = RGB(0, 0, 0)
                    'cleardatagraphs=clear and valuesets (i.e. make vso)

                    graphcum(1) = graphcum1    'for family
                    graphcum(2) = graphcum2
                    graphcum(3) = graphcum3
                    graphcum(4) = graphcum4
                    graphcum(5) = graphcum5
                    ' A graphcum value of exactly 1 turns the cumulative line on for that slot's
                    ' value set, and any other value turns it off.
                    graphcum(6) = graphcum6

                    ' If the first cost slot is Nothing, no value sets are touched at all, not
                    ' even cleared.
                    If costtype(1) <> Nothing Then


                        volumecostlist(1) = costtype(1)
                        volumecostlist(2) = costtype(2)
                        volumecostlist(3) = costtype(3)
                        volumecostlist(4) = costtype(4)
                        volumecostlist(5) = costtype(5)
                        volumecostlist(6) = costtype(6)

                        'if there is a datagraph with numeric in it then find out
                        FNname = "CreateValueSets"
                        ' Both counts are rebuilt from zero on each call from the slots that are
                        ' not "none", and the loops below then take that many slots from the start
                        ' of each group.
                        numberofvaluesetsonDataGraph1 = 0
                        numberofvaluesetsonDataGraph2 = 0
                        For i = 1 To 3
                            If volumecostlist(i) <> "none" Then
                                numberofvaluesetsonDataGraph1 = numberofvaluesetsonDataGraph1 + 1
                            End If
                        Next i
                        For i = 4 To 6
                            If volumecostlist(i) <> "none" Then
                                numberofvaluesetsonDataGraph2 = numberofvaluesetsonDataGraph2 + 1
                            End If
                        Next i

                        errortext = "start"


                        'now do valuesets

                        '2009Beta36 do this cross dg to save code (clearvaluesetbynumber added B36)
                        If WhichMain <> "customtemplate" Then
                            ' Each clearing step has its own Try, so a failure is logged as E1 or
                            ' E2 and the build still goes ahead.
                            Try
                                For thisdatagraph = 1 To 2
                                    .setdatagraphproperty(thisdatagraph, "ClearValueSets", 0)
                                Next thisdatagraph
                            Catch ex As Exception
                                Logerrormessage("E1", "createvaluesets")
                            End Try
                            Try
                                For thisdatagraph = 1 To 9
                                    .clearvaluesetbynumber(thisdatagraph)
                                Next thisdatagraph
                            Catch ex As Exception
                                Logerrormessage("E2", "createvaluesets")
                            End Try
                            'end of clear valuesets

                            If numberofvaluesetsonDataGraph1 < 1 And numberofvaluesetsonDataGraph2 < 1 Then
                                'nothing to do here.  SHOULD NOT OCCUR. DGS SHOULD NOT SHOW
                                .setdatagraphproperty(1, "Height", 0.0)
                                .setdatagraphproperty(2, "Height", 0.0)
                                ' This is reached only outside the custom template path. With both
                                ' graphs empty, both heights go to zero and the rest of the build
                                ' is skipped.
                                GoTo FinishValueSets
                            End If
                        End If

                        ' These 0.7 heights are replaced by DGHeightFor just below, and again by
                        ' 0.4 for a graph placed on top.
                        If numberofvaluesetsonDataGraph1 > 0 Then
                            .setdatagraphproperty(1, "Height", 0.7)
                        End If
                        If numberofvaluesetsonDataGraph2 > 0 Then
                            .setdatagraphproperty(2, "Height", 0.7)
                        End If

                        FNname = "CreateValueSets"
                        vscount = 0

                        .use20columns()

                        If numberofvaluesetsonDataGraph1 > 0 Then
                            .setdatagraphproperty(1, "Height", DGHeightFor(1))
                            ' A failure of allcolorsarergb is swallowed, so the build continues.
                            Try
                                .allcolorsarergb()
                            Catch ex As Exception
                            End Try


                            If Graph1Type = "line" Then
                                .setdatagraphproperty(1, "linebar", "line")
                            Else
                                .setdatagraphproperty(1, "linebar", "bar")
                            End If

                            ' Worked example: with costtype A, B, none, C, none, none the counts
                            ' are 2 and 1. Value sets 1 and 2 on graph 1 get the names A and B,
                            ' and value set 3 on graph 2 gets the name C.
                            For thisdatagraph = 1 To numberofvaluesetsonDataGraph1
                                vscount = vscount + 1
                                thistext = volumecostlist(thisdatagraph)
                                ' A Nothing slot jumps straight to FinishValueSets. No later value
                                ' set on either graph is built, and the y-axis and on-top settings
                                ' are skipped too.
                                If thistext = Nothing Then
                                    GoTo FinishValueSets
                                End If

                                ' For the custom template only the heights and the line or bar
                                ' style are applied, and naming, styling and including of value
                                ' sets are left as they are.
                                If WhichMain <> "customtemplate" Then
                                    .Setvaluesetname(vscount, thistext)
                                    .setvaluesetproperty(vscount, "Show", "numericOff")
                                    .setvaluesetproperty(vscount, "Show", "ShowAverageOff")
                                    .setvaluesetproperty(vscount, "Show", "UnderTasklinesOff")
                                    .setvaluesetproperty(vscount, "Show", "CurrencyOn")
                                    .setvaluesetproperty(vscount, "Type", 1)  '1=modPDS.AIVsTSum
                                    DGApplyValueSetLook(objmilestones, vscount, Graph1Type)
                                    .setvaluesetproperty(vscount, "tag", thistext)

                                    ' The graph's include list takes the slot text, so the value
                                    ' set is tied to graph 1 by its name.
                                    .setdatagraphproperty(1, "IncludeValueSet", thistext)
                                    'to handle formula cumulative line for 4007
                                    If graphcum(thisdatagraph) = 1 Then
                                        .setvaluesetproperty(vscount, "Show", "GraphCumulativeOn")
                                    Else
                                        .setvaluesetproperty(vscount, "Show", "GraphCumulativeOff")
                                    End If
                                End If
                            Next

                        End If

                        If numberofvaluesetsonDataGraph2 > 0 Then
                            .setdatagraphproperty(2, "Height", DGHeightFor(2))

                            If Graph2Type = "line" Then
                                .setdatagraphproperty(2, "linebar", "line")
                            Else
                                .setdatagraphproperty(2, "linebar", "bar")
                            End If


                            ' Slots run from 4 up to 3 plus the count, so a count of 2 reads slots
                            ' 4 and 5, while vscount carries on from where graph 1 stopped.
                            For thisdatagraph = 4 To 3 + numberofvaluesetsonDataGraph2

                                thistext = volumecostlist(thisdatagraph)
                                If thistext = Nothing Then
                                    GoTo FinishValueSets
                                End If
                                vscount = vscount + 1

                                If WhichMain <> "customtemplate" Then
                                    .Setvaluesetname(vscount, thistext)
                                    .setvaluesetproperty(vscount, "Show", "numericOff")
                                    .setvaluesetproperty(vscount, "Show", "ShowAverageOff")
                                    .setvaluesetproperty(vscount, "Show", "UnderTasklinesOff")
                                    .setvaluesetproperty(vscount, "Show", "CurrencyOn")
                                    .setvaluesetproperty(vscount, "Type", 1)  '1=modPDS.AIVsTSum
                                    DGApplyValueSetLook(objmilestones, vscount, Graph2Type)
                                    .setdatagraphproperty(2, "IncludeValueSet", thistext)
                                    ' graphcum is indexed by slot here, so graphcum4 drives graph
                                    ' 2's first value set.
                                    If graphcum(thisdatagraph) = 1 Then
                                        .setvaluesetproperty(vscount, "Show", "GraphCumulativeOn")
                                    Else
                                        .setvaluesetproperty(vscount, "Show", "GraphCumulativeOff")
                                    End If
                                End If
                            Next

                        End If

                        'im ncalled now for restarting! ...
                        If WhichMain <> "customtemplate" Then
                            ' All three y-axis settings are zeroed on both graphs once the value
                            ' sets exist.
                            For thisdatagraph = 1 To 2
                                .setdatagraphproperty(thisdatagraph, "LowY", 0)
                                .setdatagraphproperty(thisdatagraph, "IncY", 0)
                                .setdatagraphproperty(thisdatagraph, "HighY", 0)
                            Next
                            ' The graph chosen as on top is drawn in the schedule area at height
                            ' 0.4, overriding DGHeightFor. Any other value of whichdatagraphontop
                            ' leaves both graphs as sized above.
                            If whichdatagraphontop > 0 Then
                                If whichdatagraphontop = 1 Then
                                    .setdatagraphproperty(1, "PlotInScheduleArea", "on")
                                    .setdatagraphproperty(1, "Height", 0.4)
                                End If
                                If whichdatagraphontop = 2 Then
                                    .setdatagraphproperty(2, "PlotInScheduleArea", "on")
                                    .setdatagraphproperty(2, "Height", 0.4)
                                End If
                            End If
                        End If
                    End If
                End If
' This is reached by normal flow and by each GoTo above, and errortext "finish" marks a run that
' got here without an exception.
FinishValueSets:
                errortext = "finish"
            End With
        Catch ex As Exception
            ' An exception not caught inside ends the method here, logged with the same code E1 as
            ' a failed ClearValueSets. errortext keeps whatever value it last held.
            Logerrormessage("E1", "createvaluesets")
        End Try
    End Sub


End Module

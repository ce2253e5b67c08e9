Imports MSProject = Microsoft.Office.Interop.MSProject

Public Module MPCDataGraphs

    'v5.2.0  Generates MS Project dataset/datasheet line and pie graph objects, 
    'grabbing basic options from the wizard.  Later on we can add a feature that will
    'Select which resources out of a list of resources

    'Generates usercolorn, n=3-78  these occur after other header records and before any
    'other records.  Not that these are decimals, so you have to figure out the conversion
    'to rgb
    'Adds four datagraphs.

    'coloriseachdataset =24 instructs it to do colors by line, 
    'usercolor1=529158 color of first dataset.  number between 0 and 16777215
    'lookatpointbreaks=1 instructs it to look at datapoints aka points in dataset-timeampoint

    'datagraphxx=134674dataset3.dataset5.dataset7.dataset9.dataset11.dataset13.dataset15.dataset17.
    'dataset19.dataset21.dataset23confirm the actual corresponds.

    'the x is the index except if 1 or 2 it is 0-23 add 20.  if 3 or 4 it is 0-23 add 40.
    'the 134674 is the color for thedatagraph. it is a base 36 number.  the index is toolow
    'then we will elect to modify the ranges.


    Public Const DGPatternCountBar = 30
    Public Const DGPatternCountLine = 28

    ''' <summary>
    ''' The largest bucket count a timephased view may use before SuggestedCoarserAlignment proposes
    ''' a coarser alignment.
    ''' </summary>
    Public Const TimePhasedBucketLimit As Integer = 400

    Public Function DGPatternKey(ByVal n As Integer, ByVal isBar As Boolean) As String
        ' Pattern keys differ by graph kind. Value set 2 gives "dgbarpat2" on a bar graph and
        ' "dglinepat2" on a line graph.
        DGPatternKey = If(isBar, "dgbarpat", "dglinepat") & n
    End Function

    Public Function DGDefaultLineColor(ByVal n As Integer) As Integer
        ' Cycles 1, 2, 3 by value set number: n = 4 gives 1 and n = 5 gives 2. For n = 0, VB Mod
        ' keeps the dividend's sign, so the result is 0 and Case Else applies.
        Select Case (n - 1) Mod 3 + 1
            Case 1
                DGDefaultLineColor = RGB(0, 0, 255)
            Case 2
                DGDefaultLineColor = RGB(0, 255, 255)
            Case Else
                DGDefaultLineColor = RGB(255, 255, 128)
        End Select
    End Function

    Public Function DGColorFor(ByVal n As Integer) As Integer
        Dim regColor As String = "dgcolor" & n
        Dim colorARGB As Integer
        Dim argb As Integer
        Dim col As Color
        ' 0 means no saved colour and gives the cyclic default. An opaque black ARGB value is
        ' nonzero, so black can still be saved.
        argb = Getregistrysettinginteger(regColor, "0")
        If argb = 0 Then
            colorARGB = DGDefaultLineColor(n)
        Else
            col = Color.FromArgb(argb)
            ' The alpha byte is dropped. VB's RGB packs red into the low byte, so ARGB &HFFFF0000
            ' (pure red) becomes 255.
            colorARGB = RGB(col.R, col.G, col.B)
        End If
        DGColorFor = colorARGB
    End Function

    Public Function DGHeightFor(ByVal graph As Integer) As Double
        Dim regKey As String
        Dim h As Double
        regKey = "dggraph" & graph & "height"
        ' Val returns 0 for non-numeric text. That is below 0.25, so an unreadable setting falls
        ' back to 1.5.
        h = Val(Getregistrysetting(regKey, "1.5"))
        ' The accepted range is 0.25 to 6 inclusive. Anything outside it uses the 1.5 default.
        If h < 0.25 OrElse h > 6 Then h = 1.5
        DGHeightFor = h
    End Function

    Public Sub DGApplyValueSetLook(ByVal ObjMilestones As Object, ByVal vsNumber As Integer, ByVal graphType As String)
        ' Picks LineColor and LineType/BarPattern out of the registry for value set vsNumber.
        Dim isBar As Boolean
        Dim regKey As String
        Dim val As Integer
        Try
            ' Appending "" turns a Nothing graph type into "" before FixedUpText sees it. Only
            ' "bar" and "widebar" use bar patterns; every other type uses line types.
            isBar = FixedUpText(graphType & "") = "bar" OrElse FixedUpText(graphType & "") = "widebar"

            ObjMilestones.setvaluesetproperty(vsNumber, "LineColor", DGColorFor(vsNumber))

            regKey = DGPatternKey(vsNumber, isBar)
            val = Getregistrysettinginteger(regKey, "0")
            ' A stored pattern of 0 or less, or none at all, leaves the template's own pattern or
            ' line type in place.
            If val >= 1 Then
                ObjMilestones.setvaluesetproperty(vsNumber, If(isBar, "BarPattern", "LineType"), val)
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so one value set's look failing does not stop the
            ' graph build.
            Logerrormessage("E1", "DGApplyValueSetLook")
        End Try
    End Sub

    Public Sub Refreshvaluesets(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)

        '10.1.0 refresh the set of value sets - find out which ones exist 
        'then for each value set   look at the registry for costtypes in the datagraphs
        'and place them in. This logic is designed to update the graphs for the projectdashboards
        'workbook, and while the other workbooks certainly work, this will be the initial implementation

        FNname = "refreshvaluesets"
        errortext = "start"

    End Sub

    Private Function DataGraph1Shown() As Boolean
        DataGraph1Shown = (Getregistrysettinginteger("idatagraph1visible", "1") = 1)
    End Function

    Private Function DataGraph2Shown() As Boolean
        ' Graph 2 only counts as shown when graph 1 is shown too, whatever idatagraph2visible
        ' holds.
        If Not DataGraph1Shown() Then
            DataGraph2Shown = False
        Else
            DataGraph2Shown = (Getregistrysettinginteger("idatagraph2visible", "1") = 1)
        End If
    End Function

    Public Sub PutOutValueSetsCustom(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        '12.3.0 similar to PutOutValueSets, but does not deal with the datagraphs directly.  Instead,
        'based on the registry settings, the appropriate value sets are loaded.
        'the datagraphs are clears
        'and reloaded with the correct value sets

        FNname = "createvaluesets"
        errortext = "start"

        Dim name As String
        Dim dummy As String
        Dim i As Integer
        Dim costtype(9) As String

        FNname = "putoutvaluesets"

        costtype(1) = MPCWizMain.costtype(1)
        costtype(2) = MPCWizMain.costtype(2)
        costtype(3) = MPCWizMain.costtype(3)
        costtype(4) = MPCWizMain.costtype(4)
        costtype(5) = MPCWizMain.costtype(5)
        costtype(6) = MPCWizMain.costtype(6)

        numberofvaluesetsonDataGraph1 = 0
        numberofvaluesetsonDataGraph1 = 0

        'bring in the valuesetalignment this is only for projectdashboards and cost curve workbookj
        'we look at the value set alignment for the project, which is added and determine weekly or monthly

        '11.5.0 look for value set alignment at the project level and use it to set the workbook default

        valuesetalignment = ObjMilestones.GetValueSetDateAlignment()

        ' The alignment is read from the chart and then reapplied. This sets
        ' valuesetalignmentconstant, which Gettsdata receives for every value set filled below, so
        ' it must come before the loops.
        Call Setvaluesetalignments(ObjProject, ObjMilestones)

        'start count of number of value sets in the data graphs

        numberofvaluesetsonDataGraph2 = 0

        ' The counts are used as slot ranges. With N selections on a graph, slots 1..N (or 4..3+N)
        ' are filled, so selections are expected to occupy the leading slots.
        For i = 1 To 3
            If DataGraph1Shown() Then
                If costtype(i) <> "none" Then
                    numberofvaluesetsonDataGraph1 = numberofvaluesetsonDataGraph1 + 1
                End If
            End If
            If DataGraph2Shown() Then
                If costtype(i + 3) <> "none" Then
                    numberofvaluesetsonDataGraph2 = numberofvaluesetsonDataGraph2 + 1
                End If
            End If
        Next i

        'get a workable set of cost types for the currently selected costs
        FNname = "PutOutValueSetsCustom"


        ObjMilestones.use20columns()

        'here we need to make some determinations.  There are two sets of value sets,
        '12.3.0 The first set of 3 goes onto datagraph1 of the wizard.  The second set goes 
        'to datagraph2 of the wizard.  This is most obvious for the investigations, but this should
        'be the case for other aspects such as cost curves and performance review graphs.
        'In fact all the datagraphs will potentially behave this way.

        If numberofvaluesetsonDataGraph1 > 0 Then

            ' Graph 1 takes costtype slots 1 to 3 and graph 2 takes slots 4 to 6, offset by 3.
            For i = 1 To numberofvaluesetsonDataGraph1

                'get out of here if you hit the escape key
                If (Checkforescapekey(ObjProject, ObjMilestones)) Then GoTo cleanup

                Try
                    name = costtype(i)
                    ' dummy is handed ByRef to Tasktimescaleddatavalue, which rewrites it with
                    ' FixedUpText; name keeps the text as selected and is the value set name
                    ' passed on.
                    dummy = name

                    SetValueSetFromTimePhasedData(Tasktimescaleddatavalue(dummy, ObjProject, ObjMilestones), name, ObjProject, ObjMilestones)

                Catch ex As Exception
                    Logerrormessage("E1", "createvaluesets")
                End Try

            Next i
        End If 'of numberofvaluesetsonDataGraph1 >0 

        If numberofvaluesetsonDataGraph2 > 0 Then


            ' The escape key here only ends graph 2. Escape during graph 1 jumps past graph 2
            ' altogether.
            For i = 4 To (3 + numberofvaluesetsonDataGraph2)

                'get out of here if you hit the escape key
                If (Checkforescapekey(ObjProject, ObjMilestones)) Then Exit For

                Try
                    name = costtype(i)
                    dummy = name

                    SetValueSetFromTimePhasedData(Tasktimescaleddatavalue(dummy, ObjProject, ObjMilestones), name, ObjProject, ObjMilestones)
                Catch ex As Exception
                    Logerrormessage("E2", "createvaluesets")
                End Try
            Next i
        End If 'of numberofvaluesetsonDataGraph2 > 0 

cleanup:
        errortext = "finish"
    End Sub

    Public Sub PutOutValueSets(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        'revised version of createvaluesets designed to put out value sets on the data graphs.
        'It takes information from the registry for Costtype1-7 (user input) and puts those out on the data graph.
        'note that 1-3 goes to the first data graph and 4-6 goes to the second data graph.

        '10.1.0 note that at this time costtype4-7 will actually go to datagraph1 of the investigation
        'workbook and costtype1-3 will go to datagraph2.  This is a change from the past although
        'consistent with the cost variance workbook value sets.


        'note that this does not work for Total Overhead Price
        '10.1.0 note that this is a kludge until the investigation workbook is completely redone.

        FNname = "PutOutValueSets"
        errortext = "start"

        Dim name As String

        Dim dummy As String
        Dim i As Integer
        Dim costtype(9) As String

        FNname = "putoutvaluesets"

        costtype(1) = MPCWizMain.costtype(1)
        costtype(2) = MPCWizMain.costtype(2)
        costtype(3) = MPCWizMain.costtype(3)
        costtype(4) = MPCWizMain.costtype(4)
        costtype(5) = MPCWizMain.costtype(5)
        costtype(6) = MPCWizMain.costtype(6)

        'first cleanup and synchronize any value sets

        Call CreateValueSets(ObjProject, ObjMilestones)

        'then we make sure the appropriate value sets are placed on the data graphs

        FNname = "PutOutValueSets"

        'start count of number of value sets in the data graphs
        name = ""

        ' CreateValueSets above has already cleared, renamed and included the sets. Its counts are
        ' then replaced by the saved registry counts and forced to 0 for hidden graphs.
        numberofvaluesetsonDataGraph1 = Getregistrysetting("numberofvaluesetsonDataGraph1", 0)
        numberofvaluesetsonDataGraph2 = Getregistrysetting("numberofvaluesetsonDataGraph2", 0)

        If Not DataGraph1Shown() Then numberofvaluesetsonDataGraph1 = 0
        If Not DataGraph2Shown() Then numberofvaluesetsonDataGraph2 = 0

        ObjMilestones.use20columns()


        'first we do the value sets that go on the normal datagraph of the wizard
        'these correspond to costtypes 1-3


        Try
            'now we put the value sets onto the costs

            'now add the value sets to the costs
            If numberofvaluesetsonDataGraph1 > 0 Then
                ' Each graph has its own Try with an empty Catch. A failure on graph 1 is dropped
                ' silently and graph 2 is still filled.
                For i = 1 To numberofvaluesetsonDataGraph1

                    'get out of here if you hit the escape key
                    If (Checkforescapekey(ObjProject, ObjMilestones)) Then GoTo cleanup

                    name = costtype(i)
                    dummy = name

                    'create demand value set
                    SetValueSetFromTimePhasedData(Tasktimescaleddatavalue(dummy, ObjProject, ObjMilestones), name, ObjProject, ObjMilestones)

                Next i
            End If 'of numberofvaluesetsonDataGraph1 >0 

        Catch ex As Exception

        End Try

        Try

            If numberofvaluesetsonDataGraph2 > 0 Then
                For i = 4 To (3 + numberofvaluesetsonDataGraph2)
                    'get out of here if you hit the escape key
                    If (Checkforescapekey(ObjProject, ObjMilestones)) Then GoTo cleanup

                    name = costtype(i)
                    dummy = name

                    'create demand value set

                    SetValueSetFromTimePhasedData(Tasktimescaleddatavalue(dummy, ObjProject, ObjMilestones), name, ObjProject, ObjMilestones)

                Next i
            End If 'of numberofvaluesetsonDataGraph2 > 0 

        Catch ex As Exception

        End Try

cleanup:
        errortext = "finish"


    End Sub

    Public Sub CreateValueSets(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        'version of create value sets for use with the investigation workbook

        'the first difficulty that needs to be addresed is that the number of value sets allowed
        'on the wizard costs datagraph varies with the template.  We therefore need to create multiple
        'datasets or set up the data to make them.  Obviously we do not want to support an infinite number
        'of value sets on any one template, but we want to make it minimum hassle to add additional
        'value sets for each template

        'the basic structure involves allowing three datasheets to be on the costs datagraph
        '2 and 3 will always be behind the wizard graph
        '4 is variable depending on the template
        'the basic cost is designed to be a cost value set and think of it as having five columns
        'the first is the heading, the second, third and fourth are the 2,3,4 value sets, the first is 1
        'and the last is the cost.  It will have customized number formats on the 2-4 and the 1 columns
        'respectively

        'the next task that is a bit more complicated is to provide for a customdataview to create
        'the appropriate reports.

        'we can repeat this structure to accomodate the n datagraph and n scheduleareadatagraph.

        'note that since the reporting system is synchronous across multiple templates, we also need
        'to put a structure in to account for the different currency symbols and different monetary units

        '12.2.0 starting from the investigations workbook revised project dashboards, we learn that we have implemented
        'as follows

        'Workbooks have a maximum of 2 datagraphs as indicated above in addition to the separate renewal/noncurrent
        'datagraph.

        'Within the workbook each template has  defined, height and maybe width of the datagraph as well as prorata capabilities

        'each value set is defined by type with different colors or symbols set for different costs
        'the following replaces the contents of the CreateValueSets module which also has value sets
        'defined for the wizard itself.

        'for multiple value sets each has a number, name valueset and then a set of properties that identify color
        'points symbol plot in area etc..
        'and 
        '12.1.2 now mostly working but several remaining issues.posted

        'for8.1.2 the valueset name will be the same as the cost name.

        'if we are going to change the value set a value set contains rows, width, show axis
        'then we need to rewrite from here each time


        Dim vname As String
        Dim vn As Integer
        Dim i As Integer

        'this array identifies whether it is cumulative based on the costgraph selections
        Dim IsCumulative(9) As Integer
        'this array is used to identify the color for the value sets
        Dim coloftvo(9) As Integer

        '13.0.4  this array identifies the valueset names for the five possible value sets
        Dim vnametvo(9) As String
        Dim vstartingn As Integer

        FNname = "createvaluesets"
        errortext = "start"

        '12.1.2 to create the datagraph assumes that the datagraphs are 23 and 24 etc.
        'the valueset numbers are created to be 1-9


        Try
            With ObjMilestones


                ''13.0.4 need to move to be include the additional value sets
                coloftvo(1) = RGB(0, 0, 0)
                coloftvo(2) = RGB(0, 0, 255)
                coloftvo(3) = RGB(255, 0, 0)

                coloftvo(4) = RGB(0, 0, 0)
                coloftvo(5) = RGB(0, 0, 255)
                coloftvo(6) = RGB(255, 0, 0)

                coloftvo(7) = RGB(128, 128, 128)
                coloftvo(8) = RGB(255, 255, 0)
                coloftvo(9) = RGB(000, 000, 000)

                'identify whether each of the value sets in the first 8 is cumulative or not
                IsCumulative(1) = Getregistrysettinginteger("graphcum1", "0")
                IsCumulative(2) = Getregistrysettinginteger("graphcum2", "0")
                IsCumulative(3) = Getregistrysettinginteger("graphcum3", "0")
                IsCumulative(4) = Getregistrysettinginteger("graphcum4", "0")
                IsCumulative(5) = Getregistrysettinginteger("graphcum5", "0")
                IsCumulative(6) = Getregistrysettinginteger("graphcum6", "0")

                ' If the first costtype is "" or Nothing, nothing is cleared or rebuilt and the
                ' graphs keep their current contents.
                If MPCWizMain.costtype(1) <> Nothing Then

                    vnametvo(1) = MPCWizMain.costtype(1)
                    vnametvo(2) = MPCWizMain.costtype(2)
                    vnametvo(3) = MPCWizMain.costtype(3)

                    vnametvo(4) = MPCWizMain.costtype(4)
                    vnametvo(5) = MPCWizMain.costtype(5)
                    vnametvo(6) = MPCWizMain.costtype(6)

                    'we check to see if size of these valuesets is consistent with the datagraph settings
                    'we have to name the value sets appropriately for future use, then we discern
                    'what the properties should be for the individual value sets on the individual datagraphs


                    FNname = "CreateValueSets"

                    'count number of value sets

                    numberofvaluesetsonDataGraph1 = 0
                    numberofvaluesetsonDataGraph2 = 0

                    For i = 1 To 3
                        If vnametvo(i) <> "none" Then
                            numberofvaluesetsonDataGraph1 = numberofvaluesetsonDataGraph1 + 1
                        End If
                    Next i
                    For i = 4 To 6
                        If vnametvo(i) <> "none" Then
                            numberofvaluesetsonDataGraph2 = numberofvaluesetsonDataGraph2 + 1
                        End If
                    Next i
                    'here we have to remove the value sets from the datagraph, 
                    'then reset the value set contents, then put the value sets onto the datagraph If they are on
                    errortext = "start"


                    ' Custom templates keep their value sets and graph heights. Clearing, and the
                    ' per-set name, show and colour settings below, are skipped for them.
                    If Not WhichMain = "customtemplate" Then

                        Try
                            ' Sets are first removed from both graphs, then value sets 1 to 9 are
                            ' emptied by number, so reused numbers start without old data.
                            For i = 1 To 2
                                .setdatagraphproperty(i,
                                                      "ClearValueSets", 0)
                            Next i
                        Catch ex As Exception
                            Logerrormessage("E1", "createvaluesets")
                        End Try
                        Try
                            For i = 1 To 9

                                .clearvaluesetbynumber(i)
                            Next i

                        Catch ex As Exception
                            Logerrormessage("E2", "createvaluesets")

                        End Try
                        'here we need to check and see if any value sets on
                        If numberofvaluesetsonDataGraph1 < 1 And numberofvaluesetsonDataGraph2 < 1 Then
                            ' With nothing selected for either graph, both graphs are collapsed to
                            ' zero height and the rest is skipped.
                            .setdatagraphproperty(1, "Height", 0.0)
                            .setdatagraphproperty(2, "Height", 0.0)
                            GoTo cleanup
                        End If
                    End If   'of is not a custom template
                    'for the investigations workbook each of the value sets has the basic costs for all three value sets
                    'and any others.  Therefore, if any of the groups are turned on
                    'the whole groupings are
                    If numberofvaluesetsonDataGraph1 > 0 Then
                        .setdatagraphproperty(1, "Height", 0.7)
                    End If
                    If numberofvaluesetsonDataGraph2 > 0 Then
                        .setdatagraphproperty(2, "Height", 0.7)
                    End If

                    FNname = "CreateValueSets"


                    'here is where we need to put in a loop to measure the number of value sets
                    'and do a loop for each of them

                    vstartingn = 0
                    .use20columns()

                    If numberofvaluesetsonDataGraph1 > 0 Then

                        .setdatagraphproperty(1, "Height", DGHeightFor(1))

                        'start loop 



                        'turn all colors to rgb rather than windows standard
                        Try
                            ' Colours below are RGB() integers from DGColorFor, so the chart is
                            ' put into RGB mode before any LineColor is set. A failure here is
                            ' ignored.
                            .allcolorsarergb()
                        Catch ex As Exception

                        End Try

                        'figure out the cost graph 1 type
                        Select Case Graph1Type
                            Case "line"
                                .setdatagraphproperty(1, "linebar", "line")

                            Case "bar"
                                .setdatagraphproperty(1, "linebar", "bar")

                            Case "widebar"
                                .setdatagraphproperty(1, "linebar", "widebar")

                            Case "points"
                                .setdatagraphproperty(1, "linebar", "point")
                        End Select

                        ' Value set numbers run on across both graphs. With 2 sets on graph 1 and
                        ' 3 on graph 2, graph 1 uses 1 and 2, and graph 2 continues with 3, 4 and
                        ' 5.
                        For vn = 1 To numberofvaluesetsonDataGraph1

                            'looks at the settings file for what value sets should go in the datagraph
                            vstartingn = vstartingn + 1
                            ' A vname of "" also equals Nothing in VB string comparison. Either
                            ' one jumps to cleanup and skips every later value set, including all
                            ' of graph 2.
                            vname = vnametvo(vn)

                            If vname = Nothing Then GoTo cleanup
                            'load the value set name

                            If WhichMain <> "customtemplate" Then

                                'this is old code suitable for all of the other templates
                                .Setvaluesetname(vstartingn, vname)

                                .setvaluesetproperty(vstartingn, "Show", "numericOff")


                                .setvaluesetproperty(vstartingn, "Show", "ShowAverageOff")
                                .setvaluesetproperty(vstartingn, "Show", "UnderTasklinesOff")
                                .setvaluesetproperty(vstartingn, "Show", "CurrencyOn")
                                .setvaluesetproperty(vstartingn, "Type", 1)


                                ' Colour and pattern keys follow the running number, not the
                                ' costtype slot. In the 2 + 3 example, the first graph 2 set reads
                                ' dgcolor3 and dgbarpat3 or dglinepat3.
                                DGApplyValueSetLook(ObjMilestones, vstartingn, Graph1Type)

                                .setvaluesetproperty(vstartingn, "tag", vname)

                                ' The value set is included by name, so Setvaluesetname must run
                                ' first for this lookup to find it.
                                .setdatagraphproperty(1, "IncludeValueSet", vname)

                                'sets graphing of cumulative 
                                If IsCumulative(vn) = 1 Then
                                    .setvaluesetproperty(vstartingn, "Show", "GraphCumulativeOn")

                                Else
                                    .setvaluesetproperty(vstartingn, "Show", "GraphCumulativeOff")
                                End If


                            End If

                        Next vn

                    End If

                    'do datagraph 2
                    If numberofvaluesetsonDataGraph2 > 0 Then

                        .setdatagraphproperty(2, "Height", DGHeightFor(2))
                        'figure out the cost graph 2 type
                        Select Case Graph2Type
                            Case "line"
                                .setdatagraphproperty(2, "linebar", "line")

                            Case "bar"
                                .setdatagraphproperty(2, "linebar", "bar")

                            Case "widebar"
                                .setdatagraphproperty(2, "linebar", "widebar")

                            Case "points"
                                .setdatagraphproperty(2, "linebar", "point")
                        End Select

                        'start loop 

                        'we need to add on the first three value sets so that we have all nine if present
                        For vn = 4 To (3 + numberofvaluesetsonDataGraph2)
                            vname = vnametvo(vn)
                            If vname = Nothing Then GoTo cleanup
                            vstartingn = vstartingn + 1
                            'load the value set name
                            If WhichMain <> "customtemplate" Then

                                'this is old code suitable for all of the other templates
                                .Setvaluesetname(vstartingn, vname)

                                .setvaluesetproperty(vstartingn, "Show", "numericOff")
                                .setvaluesetproperty(vstartingn, "Show", "ShowAverageOff")
                                .setvaluesetproperty(vstartingn, "Show", "UnderTasklinesOff")
                                .setvaluesetproperty(vstartingn, "Show", "CurrencyOn")

                                .setvaluesetproperty(vstartingn, "Type", 1)

                                DGApplyValueSetLook(ObjMilestones, vstartingn, Graph2Type)
                                .setdatagraphproperty(2, "IncludeValueSet", vname)

                                If IsCumulative(vn) = 1 Then
                                    .setvaluesetproperty(vstartingn, "Show", "GraphCumulativeOn")
                                Else
                                    .setvaluesetproperty(vstartingn, "Show", "GraphCumulativeOff")
                                End If

                            End If 'of not custom template



                        Next vn

                    End If


                    'final step add isPlottedinScheduleAreaSheet if selected for one of the first two datagraphs
                    If WhichMain <> "customtemplate" Then
                        For i = 1 To 2
                            .setdatagraphproperty(i,
                                                  "LowY", 0)
                            .setdatagraphproperty(i,
                                                  "IncY", 0)
                            .setdatagraphproperty(i,
                                                  "HighY", 0)
                        Next i

                        ' Only 1 or 2 moves a graph into the schedule area. Any other positive
                        ' value changes nothing.
                        If whichdatagraphontop > 0 Then
                            If whichdatagraphontop = 1 Then
                                .setdatagraphproperty(1,
                                                      "PlotInScheduleArea", "on")
                                .setdatagraphproperty(1, "Height", 0.4)
                            End If

                            If whichdatagraphontop = 2 Then
                                .setdatagraphproperty(2,
                                                      "PlotInScheduleArea", "on")

                                .setdatagraphproperty(2, "Height", 0.4)
                            End If
                        End If


                    End If   'of this is not a custom template

                End If


cleanup:


                errortext = "finish"

            End With


        Catch ex As Exception
            Logerrormessage("E1", "createvaluesets")
        End Try
    End Sub

    Public Sub Setvaluesetalignments(ByVal ObjProject As MSProject.Project,
                                     ByVal ObjMilestones As Object, Optional ByVal WizValuesetalignment As String = Nothing)
        'these are settings specific to the projectdashboards and the cost curve workbooks
        ' Strings LCase(valuesetalignment) are in the wizard class
        'valuesetalignment is a public variable, this Wizvalueset is a local variable pass from the wizard.
        'objMilestones as Object
        'instead of having weekly or monthly value sets, if the template is timephased there will be daily ones too

        Dim ObjTimescale As MSProject.Timescale
        Dim ObjTimescaleSettings As MSProject.TimescaleSettings

        FNname = "setvaluesetalignments"

        ' P6 XML files take their alignment from SetP6ValueSetAlignment and ignore the wizard
        ' value.
        If bIsFileP6XML Then
            SetP6ValueSetAlignment(ObjMilestones)
        Else

            ' The wizard value wins when passed. A value that matches no case, including Nothing,
            ' leaves both the alignment and the constant unchanged.
            Select Case LCase(If(WizValuesetalignment Is Nothing, valuesetalignment, WizValuesetalignment))

                Case "daily"

                    ObjMilestones.setvaluesetdatealignment("daily")
                    ' Finer alignment gives a larger constant: daily 4, weekly 3, monthly 2,
                    ' quarterly 1, yearly 0. The public string is also normalised to a capitalised
                    ' form.
                    valuesetalignmentconstant = 4
                    valuesetalignment = "Daily"


                Case "weekly"
                    ObjMilestones.setvaluesetdatealignment("weekly")
                    valuesetalignmentconstant = 3
                    valuesetalignment = "Weekly"

                Case "monthly"

                    ObjMilestones.setvaluesetdatealignment("monthly")
                    valuesetalignmentconstant = 2
                    valuesetalignment = "Monthly"

                Case "quarterly"

                    ObjMilestones.setvaluesetdatealignment("quarterly")
                    valuesetalignmentconstant = 1
                    valuesetalignment = "Quarterly"
                Case "yearly"

                    ' Yearly keeps the chart on monthly date alignment. Only the constant of 0
                    ' marks it as yearly for the data fill.
                    ObjMilestones.setvaluesetdatealignment("monthly")
                    valuesetalignmentconstant = 0
                    valuesetalignment = "Yearly"

            End Select
        End If
        errortext = "finish"


    End Sub

    Public Sub SetValueSetFromTimePhasedData(ByVal whichTS As Long,
                                             ByVal whichvalueset As String,
                                             ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)

        Dim i As Integer
        Dim ObjTask As MSProject.Task
        Dim name As String
        Dim VSValue As System.DateTime
        Dim flagcostoverhead As Boolean

        FNname = "SetValueSetFromTimePhasedData"

        ' Dates and values are reset before anything else. A "none" value set is therefore left
        ' empty rather than keeping earlier data.
        Try

            'add the value set to the graph

            ObjMilestones.resetvaluesetdatesandvalues(whichvalueset)
            If whichvalueset <> "none" Then

                Call Gettsdata(whichTS, valuesetalignmentconstant, whichvalueset, ObjProject, ObjMilestones)
            End If
        Catch ex As Exception
            Logerrormessage("E1", "SetValueSetFromTimePhasedData")
        End Try
    End Sub

    Public Function Timescaleddatavalue(ByRef whichcostvalue As String) As Long
        'For8.0.0   changes from legacy, which is the first 20 costtypes, and try to mirror what is actually 
        'on the screen first convert to all lower case

        whichcostvalue = FixedUpText(whichcostvalue)
        ' A name that matches no case returns 0, the same value "work" returns.
        Timescaleddatavalue = 0

        Select Case whichcostvalue
            Case "actualcost"
                Timescaleddatavalue = 7
            Case "actualovertimework"
                Timescaleddatavalue = 53
            Case "actualfixedcost"
                Timescaleddatavalue = 171
            Case "actualwork"
                Timescaleddatavalue = 4
            Case "actualovertimeworkprotected"
                Timescaleddatavalue = 53
            Case "actualworkprotected"
                Timescaleddatavalue = 52
            Case "acwp"
                Timescaleddatavalue = 15
            Case "baseline10budgetcost"
                Timescaleddatavalue = 77
            Case "baseline10budgetwork"
                Timescaleddatavalue = 76
            Case "baseline10cost"
                Timescaleddatavalue = 46
            Case "baseline10work"
                Timescaleddatavalue = 45
            Case "baseline1budgetcost"
                Timescaleddatavalue = 59
            Case "baseline1budgetwork"
                Timescaleddatavalue = 58
            Case "baseline1cost"
                Timescaleddatavalue = 28
                '10.1.0 put in the two baseline costs, which are unused
            Case "baseline2cost"
                Timescaleddatavalue = 30
                'can use baseline2costs for cost variance value set.
            Case "baseline1work"
                Timescaleddatavalue = 27
            Case "baseline2budgetwork"
                Timescaleddatavalue = 60
            Case "baseline2budgetcost"
                Timescaleddatavalue = 61
            Case "baseline2work"
                Timescaleddatavalue = 29
            Case "baseline3budgetcost"
                Timescaleddatavalue = 63
            Case "baseline3budgetwork"
                Timescaleddatavalue = 62
            Case "baseline3cost"
                Timescaleddatavalue = 32
            Case "baseline3work"
                Timescaleddatavalue = 31
            Case "baseline4budgetcost"
                Timescaleddatavalue = 65
            Case "baseline4budgetwork"
                Timescaleddatavalue = 64
            Case "baseline4cost"
                Timescaleddatavalue = 34
            Case "baseline4work"
                Timescaleddatavalue = 33
            Case "baseline5budgetcost"
                Timescaleddatavalue = 67
            Case "baseline5budgetwork"
                Timescaleddatavalue = 66
            Case "baseline5cost"
                Timescaleddatavalue = 36
            Case "baseline5work"
                Timescaleddatavalue = 35
            Case "baseline6budgetcost"
                Timescaleddatavalue = 69
            Case "baseline6budgetwork"
                Timescaleddatavalue = 68
            Case "baseline6cost"
                Timescaleddatavalue = 38
            Case "baseline6work"
                Timescaleddatavalue = 37
            Case "baseline7budgetcost"
                Timescaleddatavalue = 71
            Case "baseline7budgetwork"
                Timescaleddatavalue = 70
            Case "baseline7cost"
                Timescaleddatavalue = 40
            Case "baseline7work"
                Timescaleddatavalue = 39
            Case "baseline8budgetcost"
                Timescaleddatavalue = 73
            Case "baseline8budgetwork"
                Timescaleddatavalue = 72
            Case "baseline8cost"
                Timescaleddatavalue = 42
            Case "baseline8work"
                Timescaleddatavalue = 41
            Case "baseline9budgetcost"
                Timescaleddatavalue = 75
            Case "baseline9budgetwork"
                Timescaleddatavalue = 74
            Case "baseline9cost"
                Timescaleddatavalue = 44
            Case "baseline9work"
                Timescaleddatavalue = 43
            Case "baselinebudgetcost"
                Timescaleddatavalue = 57
            Case "baselinebudgetwork"
                Timescaleddatavalue = 56
            Case "baselinecost"
                Timescaleddatavalue = 11

            Case "baselinework"
                Timescaleddatavalue = 7
            Case "bcwp"
                Timescaleddatavalue = 14
            Case "bcws"
                Timescaleddatavalue = 12
            Case "budgetcost"
                Timescaleddatavalue = 55
            Case "budgetwork"
                Timescaleddatavalue = 54
            Case "cost"
                Timescaleddatavalue = 1
            Case "cpi"
                Timescaleddatavalue = 48
            Case "cumulativecost"
                Timescaleddatavalue = 3
            Case "cumulativepercentcomplete"
                Timescaleddatavalue = 21
            Case "cumulativework"
                Timescaleddatavalue = 2
            Case "cv"
                Timescaleddatavalue = 17
            Case "cvp"
                Timescaleddatavalue = 50
            Case "fixedcost"
                Timescaleddatavalue = 9
            Case "overallocation"
                Timescaleddatavalue = 8
            Case "overtimework"
                Timescaleddatavalue = 6

            Case "percentcomplete"
                Timescaleddatavalue = 21
            Case "regularwork"
                Timescaleddatavalue = 12

            Case "spi"
                Timescaleddatavalue = 49
            Case "sv"
                Timescaleddatavalue = 16
            Case "svp"
                Timescaleddatavalue = 51
            Case "work"
                Timescaleddatavalue = 0
                'these were added back in for v 7.3.1

                'in addition to the timescale, we need to deal with the value of the 
                'task that is being added

                '7.4.5 tablefieldname=baseline1start, timescale instructed 2


        End Select
    End Function

    Public Function Tasktimescaleddatavalue(ByRef whichcostvalue As String,
                                            ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As Long
        'For8.0.0   changes from legacy, which is the first 20 costtypes, and try to mirror what is actually 
        'on the screen first convert to all lower case

        whichcostvalue = FixedUpText(whichcostvalue)

        ' The caller's variable is normalised in place, because the parameter is ByRef. Pass a
        ' copy when the original spelling is still needed.
        Select Case whichcostvalue
            Case "actualcost"
                Return 7
            Case "actualovertimework"
                Return 1140
            Case "actualfixedcost"
                Return 171
            Case "actualwork"
                Return 2
            Case "actualovertimeworkprotected"
                Return 1140
            Case "actualworkprotected"
                Return 1139
            Case "acwp"
                Return 120
            Case "baseline10budgetcost"
                Return 1248
            Case "baseline10budgetwork"
                Return 76
            Case "baseline10cost"
                Return 46
            Case "baseline10work"
                Return 45
            Case "baseline1budgetcost"
                Return 59
            Case "baseline1budgetwork"
                Return 58
            Case "baseline1cost"
                Return 28
                '10.1.0 put in the two baseline costs, which are unused
            Case "baseline2cost"
                Return 30
                'can use baseline2costs for cost variance value set.
            Case "baseline1work"
                Return 27
            Case "baseline2budgetwork"
                Return 60
            Case "baseline2budgetcost"
                Return 61
            Case "baseline2work"
                Return 29
            Case "baseline3budgetcost"
                Return 63
            Case "baseline3budgetwork"
                Return 62
            Case "baseline3cost"
                Return 32
            Case "baseline3work"
                Return 31
            Case "baseline4budgetcost"
                Return 65
            Case "baseline4budgetwork"
                Return 64
            Case "baseline4cost"
                Return 34
            Case "baseline4work"
                Return 33
            Case "baseline5budgetcost"
                Return 67
            Case "baseline5budgetwork"
                Return 66
            Case "baseline5cost"
                Return 36
            Case "baseline5work"
                Return 35
            Case "baseline6budgetcost"
                Return 69
            Case "baseline6budgetwork"
                Return 68
            Case "baseline6cost"
                Return 38
            Case "baseline6work"
                Return 37
            Case "baseline7budgetcost"
                Return 71
            Case "baseline7budgetwork"
                Return 70
            Case "baseline7cost"
                Return 40
            Case "baseline7work"
                Return 39
            Case "baseline8budgetcost"
                Return 73
            Case "baseline8budgetwork"
                Return 72
            Case "baseline8cost"
                Return 42
            Case "baseline8work"
                Return 41
            Case "baseline9budgetcost"
                Return 75
            Case "baseline9budgetwork"
                Return 74
            Case "baseline9cost"
                Return 44
            Case "baseline9work"
                Return 43
            Case "baselinebudgetcost"
                Return 57
            Case "baselinebudgetwork"
                Return 56
            Case "baselinecost"
                Return 6

            Case "baselinework"
                Return 1
            Case "bcwp"
                Return 11
            Case "bcws"
                Return 12
            Case "budgetcost"
                Return 1173
            Case "budgetwork"
                Return 1172
            Case "cost"
                Return 5
            Case "cpi"
                Return 537
            Case "cumulativecost"
                Return 177
            Case "cumulativepercentcomplete"
                Return 32
            Case "cumulativework"
                Return 176
            Case "cv"
                Return 83
            Case "cvp"
                Return 539
            Case "fixedcost"
                Return 8
            Case "overallocation"
                Return 167
            Case "overtimework"
                Return 163

            Case "percentcomplete"
                Return 32
            Case "regularwork"
                Return 166

            Case "spi"
                Return 538
            Case "sv"
                Return 13
            Case "svp"
                Return 540
            Case "work"
                Return 0
                'these were added back in for v 7.3.1

                'in addition to the timescale, we need to deal with the value of the 
                'task that is being added

                '7.4.5 tablefieldname=baseline1start, timescale instructed 2

            Case Else
                Try

                    whichcostvalue = FixedUpText(whichcostvalue)
                    ' Names outside the table go to Project's own field lookup as task fields. If
                    ' the lookup throws, the result is 0 and an error is logged.
                    Return ObjProject.Application.FieldNameToFieldConstant(whichcostvalue, MSProject.PjFieldType.pjTask)

                Catch ex As Exception
                    Tasktimescaleddatavalue = 0
                    Logerrormessage(" 1", "GetTaskValueDate")
                End Try

                Exit Function

        End Select
    End Function

    Public Sub AddValueSet(ByRef vname As String, ByRef whichdg As Integer,
            ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        'these are going to be specific for the cost graph on the project wizard. no need for a general case

        'first we add the value sets to the datagraph

        FNname = "AddValueSet"

        Try
            With ObjMilestones

                ' Lookup is by value set name, so the set must already be named on the template.
                .setdatagraphproperty(whichdg, "IncludeValueSet", vname)

            End With

        Catch ex As Exception
            Logerrormessage("E1", "AddValueSet")
            ' A value set missing from the template ends the whole wizard through CleanupAndEnd
            ' after the message.
            ObjMilestones.displaymessagebox("ValueSet: " & vname & " does not exist on this template.  Exiting wizard")
            Call CleanupAndEnd(ObjProject, ObjMilestones)


        End Try
    End Sub

    Public Function FillsTimePhasedValueSets(ByVal templatename As String, ByVal whichmain As String) As Boolean

        ' Returns True when the template is a timephased one, or when a custom template
        ' has a cost type selected for a datagraph that is shown

        Dim whichtemplate As String
        Dim name As String
        Dim DGtypelist As String
        Dim i As Integer
        Dim suffix As String

        ' P6 XML files never fill timephased value sets.
        If bIsFileP6XML Then
            FillsTimePhasedValueSets = False
            Exit Function
        End If

        whichtemplate = LCase(Trim(templatename))
        '14.4.4 note that custom template uses the costtype entries, but is a costvaluetimephased
        If IsEvTimephasedTemplate(whichtemplate) Then
            ' 1 and 0 convert to True and False for this Boolean result.
            FillsTimePhasedValueSets = 1
            Exit Function
        End If
        Select Case whichtemplate
            Case "costaccountplan", "costvariance1", "cpispievfields", "cpispievfields(timephased)", "evcpispievfields", "dashboardchart6", "dashboardchart7", "dashboardchart8", "dashboardchart9", "projectdashboard0", "performancereview2(timephased)"
                FillsTimePhasedValueSets = 1
            Case Else
                If LCase(Trim(whichmain)) = "customtemplate" Then
                    For i = 1 To 6
                        ' This reads the saved costtype settings, not MPCWizMain.costtype. Slots 1
                        ' to 3 belong to graph 1 and slots 4 to 6 to graph 2.
                        name = Getregistrysetting("costtype" & i, "none")
                        If LCase(Trim(name)) = "none" Then GoTo nextitem
                        ' The first selected slot on a shown graph is enough to return True.
                        If i <= 3 Then
                            If Not DataGraph1Shown() Then GoTo nextitem
                            FillsTimePhasedValueSets = True
                            Exit Function
                        Else
                            If Not DataGraph2Shown() Then GoTo nextitem
                            FillsTimePhasedValueSets = True
                            Exit Function
                        End If
nextitem:
                    Next i
                End If
                FillsTimePhasedValueSets = 0
        End Select
    End Function

    Public Function TimePhasedBucketCount(ByVal alignment As String, ByVal startdate As DateTime, ByVal finishdate As DateTime) As Integer
        ' Approximate bucket count for a timephased view: elapsed days/weeks/months across the
        ' task start/finish range for the given alignment (see TimePhasedBucketLimit).
        Dim dayCount As Integer
        Dim monthCount As Integer
        ' A reversed range counts as 0 buckets, which is always within the limit.
        If finishdate < startdate Then Return 0
        ' Days are counted inclusively: 1 Jan to 31 Jan gives 31.
        dayCount = DateDiff(DateInterval.Day, startdate.Date, finishdate.Date) + 1
        ' Month count uses calendar boundaries, so 31 Jan to 1 Feb gives 2 even though only two
        ' days pass.
        monthCount = DateDiff(DateInterval.Month, startdate, finishdate) + 1
        Select Case LCase(Trim(alignment & ""))
            Case "daily"
                Return dayCount
            Case "weekly"
                ' Integer division plus one rounds up generously. 31 days gives 31 \ 7 + 1 = 5
                ' weeks.
                Return (dayCount \ 7) + 1
            Case "quarterly"
                ' 12 months gives 12 \ 3 + 1 = 5 quarters, one more than a calendar year holds, so
                ' the count errs high.
                Return (monthCount \ 3) + 1
            Case "yearly"
                Return (monthCount \ 12) + 1
            Case Else
                ' Monthly and any unknown alignment both use the month count.
                Return monthCount
        End Select
    End Function

    Public Function SuggestedCoarserAlignment(ByVal alignment As String, ByVal startdate As DateTime, ByVal finishdate As DateTime) As String
        ' Returns the next coarser alignment (daily->weekly->monthly->quarterly) whose bucket
        ' count for the task start/finish range is within TimePhasedBucketLimit, or "" if the
        ' current alignment already fits, is the coarsest or is unknown.
        Dim alignments() As String = {"daily", "weekly", "monthly", "quarterly"}
        Dim idx As Integer
        Dim j As Integer
        ' Yearly is not in the list, so it is treated like an unknown alignment and yields "".
        idx = Array.IndexOf(alignments, LCase(Trim(alignment & "")))
        If idx < 0 OrElse idx = alignments.Length - 1 Then Return ""
        ' Nothing is suggested while the current alignment stays within TimePhasedBucketLimit.
        If TimePhasedBucketCount(alignments(idx), startdate, finishdate) <= TimePhasedBucketLimit Then Return ""
        ' If even quarterly exceeds the limit, "Quarterly" is still returned. The proper case
        ' matches the form Setvaluesetalignments stores, and that routine lower-cases its input
        ' anyway.
        For j = idx + 1 To alignments.Length - 1
            ' The first coarser alignment within the limit wins. A two-year daily range of 731
            ' days exceeds 400, but weekly gives 731 \ 7 + 1 = 105, so "Weekly" is returned.
            If TimePhasedBucketCount(alignments(j), startdate, finishdate) <= TimePhasedBucketLimit Then
                Return StrConv(alignments(j), VbStrConv.ProperCase)
            End If
        Next j
        ' No coarser alignment satisfies the threshold; suggest the coarsest one
        Return StrConv(alignments(alignments.Length - 1), VbStrConv.ProperCase)
    End Function

End Module

' Draws baseline and finish milestone symbols for each task read from the P6 XML data, and records
' up to five successors per task. TasksBaselineMilestonesP6 walks the source rows and writes each
' row's columns and tags into the chart object. It then adds a baseline symbol (the baseline
' finish, or else the planned finish) and a finish symbol, with special ordering and text
' placement for the "slipchart" template. GetSuccessorsXML uses getfirstpred to find rows whose
' first predecessor is the given task, and stores their row indexes in shared successor arrays
' that it grows on each call. Both read module-level row arrays that must be filled beforehand,
' and both use MPCWizMain.currenttask as the count of drawn rows.
Imports System.Xml
Imports BrasaFen.MPCP6Xml

Partial Public Module MPCXml


    ''' <summary>
    ''' Rows are counted two ways here: pstart indexes the source arrays from 1, and
    ''' MPCWizMain.currenttask counts only drawn rows and is the line number passed to the chart
    ''' object. A row is drawn only when it has a name and its outline level is at most the user's
    ''' chosen level, so skipped rows leave no gap in currenttask.
    ''' </summary>
    Public Sub TasksBaselineMilestonesP6(ObjMilestones As Object)
        ' Milestones:
        Dim expectedstartvalue As String
        Dim newoutlinelevel As Integer
        Dim columnFinishSym1, columnFinishSym2 As String
        Dim tempstring As String, symboltag As String
        Dim finishdatevalue As Date
        Dim baselinefinishdatevalue As Date
        Dim haveplanfinish As Boolean = False
        Dim activity As P6Activity

        MPCWizMain.FNname = "TasksBaselineMilestonesP6"
        ' symboltag is read from the field this setting names ("uniqueid" by default) and is
        ' placed at the front of every baseline symbol's tag, followed by ",BaselineFinish".
        projectrefreshvariable = FixedUpText(Getregistrysetting("projectrefreshvariable", "uniqueid"))

        Try

            Dim tempobjectmile As Object = ObjMilestones
            MPCWizMain.currenttask = 0
            'pstart at 1 go down
            For pstart = 1 To XMLnumberoftasks
                If Len(xmlTaskName(pstart)) >= 1 Then

                    newoutlinelevel = xmlOutlineLevel(pstart)


                    If newoutlinelevel <= MPCWizMain.useroutlinelevel Then
                        MPCWizMain.currenttask = MPCWizMain.currenttask + 1
                        PollCancel(ObjMilestones)
                        ' A cancel request leaves the loop but still reaches Refreshmilestones, so
                        ' the rows drawn so far are shown.
                        If bcanceltasks Then Exit For
                        symboltag = GetTaskValuexml(pstart, projectrefreshvariable, ObjMilestones)

                        'get data
                        PutOutColumnValuesxml(pstart, MPCWizMain.currenttask, ObjMilestones)
                        SetFixOutlineLevel(MPCWizMain.currenttask, CShort(newoutlinelevel), Nothing, ObjMilestones)
                        Putouttaskcelltagsxml(MPCWizMain.currenttask, pstart, ObjMilestones)

                        ' This flag is reset for each row but baselinefinishdatevalue is not, so
                        ' the date may still hold the previous row's value and must be read only
                        ' while this flag is True.
                        haveplanfinish = False

                        '---------------------------------------------------------------
                        'Get the BaselineFinish Date, else the PlannedFinish Date
                        activity = P6RowActivity(pstart)
                        If activity IsNot Nothing Then
                            ' When an activity has both dates, the baseline finish is used and the
                            ' planned finish is ignored.
                            If activity.HasBaselineFinish Then
                                baselinefinishdatevalue = activity.BaselineFinish
                                haveplanfinish = True
                            ElseIf activity.HasPlannedFinish Then
                                baselinefinishdatevalue = activity.PlannedFinish
                                haveplanfinish = True
                            End If
                        End If
                        '---------------------------------------------------------------
                        'Get the FinishDate
                        expectedstartvalue = CStr(xmlFinishDate(pstart))
                        tempstring = GetTaskValuexml(pstart, FinishSymbolTextLine1, ObjMilestones)
                        columnFinishSym1 = FormatSymbolText(tempstring, FinishSymbolTextLine1)
                        columnFinishSym2 = GetSymbolTagString(symboltag, "Finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, "none")
                        ' The finish text is converted only when SmarterIsDate accepts it;
                        ' otherwise finishdatevalue stays Date.MinValue and no finish symbol is
                        ' added.
                        Dim havefinishdate As Boolean = MPCWizFns.SmarterIsDate(expectedstartvalue)
                        finishdatevalue = Date.MinValue
                        If havefinishdate Then
                            finishdatevalue = expectedstartvalue
                        End If
                        '-------------------------------------------------------------------
                        If FixedUpText(MPCWizMain.ptemplatename) = "slipchart" Then
                            ' The text moves to the right of the finish symbol only when the
                            ' finish is strictly later than the baseline; equal dates keep the
                            ' default placement.
                            Dim havetextinfo As Boolean = False
                            'Check the field
                            If haveplanfinish AndAlso havefinishdate AndAlso finishdatevalue > baselinefinishdatevalue Then
                                'finishdatevalue is the column value
                                havetextinfo = True
                            End If

                            ' Holds the finish symbol's index within the line, read from the
                            ' symbol count right after that symbol is added. It stays 0 when only
                            ' a baseline date exists, which stops the text move below.
                            Dim texttaskindex As Integer = 0

                            If haveplanfinish AndAlso havefinishdate Then
                                ' With the baseline on or before the finish, the baseline is added
                                ' first, so the finish is the last symbol and its index equals the
                                ' count. Example: on an empty line, a baseline of 1 Mar and a
                                ' finish of 10 Mar give symbols 1 and 2, texttaskindex becomes 2,
                                ' and the text moves right because 10 Mar is later.
                                If baselinefinishdatevalue <= finishdatevalue Then
                                    'add a milestone
                                    tempobjectmile.AddSymbol(MPCWizMain.currenttask, FormatTheDateStringShort(ObjMilestones, baselinefinishdatevalue), 1, 1, 2, 0, 0, 0, 0, 0, "", "", "", symboltag & ",BaselineFinish")
                                    tempobjectmile.AddSymbol(MPCWizMain.currenttask, FormatTheDateStringShort(ObjMilestones, finishdatevalue), 2, 0, 0, 0, 0, 0, 0, 0, columnFinishSym1, "", "", columnFinishSym2)
                                    texttaskindex = MPCWizFns.SmartStringToInt(CStr(tempobjectmile.getnumberofsymbolsinline(MPCWizMain.currenttask)), 0)
                                Else
                                    'add a milestone and a symbol
                                    tempobjectmile.AddSymbol(MPCWizMain.currenttask, FormatTheDateStringShort(ObjMilestones, finishdatevalue), 2, 1, 2, 0, 0, 0, 0, 0, columnFinishSym1, "", "", columnFinishSym2)
                                    ' In this branch the finish is added first, so the count is
                                    ' read before the baseline is added, and texttaskindex still
                                    ' points at the finish symbol.
                                    texttaskindex = MPCWizFns.SmartStringToInt(CStr(tempobjectmile.getnumberofsymbolsinline(MPCWizMain.currenttask)), 0)
                                    tempobjectmile.AddSymbol(MPCWizMain.currenttask, FormatTheDateStringShort(ObjMilestones, baselinefinishdatevalue), 1, 0, 0, 0, 0, 0, 0, 0, "", "", "", symboltag & ",BaselineFinish")
                                End If
                            ElseIf havefinishdate Then
                                'add a milestone
                                tempobjectmile.AddSymbol(MPCWizMain.currenttask, FormatTheDateStringShort(ObjMilestones, finishdatevalue), 2, 0, 0, 0, 0, 0, 0, 0, columnFinishSym1, "", "", columnFinishSym2)
                                texttaskindex = MPCWizFns.SmartStringToInt(CStr(tempobjectmile.getnumberofsymbolsinline(MPCWizMain.currenttask)), 0)
                            ElseIf haveplanfinish Then
                                'add a milestone
                                tempobjectmile.AddSymbol(MPCWizMain.currenttask, FormatTheDateStringShort(ObjMilestones, baselinefinishdatevalue), 1, 0, 0, 0, 0, 0, 0, 0, "", "", "", symboltag & ",BaselineFinish")
                            End If

                            If havetextinfo AndAlso texttaskindex > 0 Then
                                tempobjectmile.setsymbolproperty(MPCWizMain.currenttask, texttaskindex, "TextPosition", TextPosition.TextRight)
                            End If
                        Else
                            ' Other templates add the baseline and then the finish, each on its
                            ' own, with no ordering by date and no text placement.
                            If haveplanfinish Then
                                'add a milestone
                                tempobjectmile.AddSymbol(MPCWizMain.currenttask, FormatTheDateStringShort(ObjMilestones, baselinefinishdatevalue), 1, 0, 0, 0, 0, 0, 0, 0, "", "", "", symboltag & ",BaselineFinish")
                            End If
                            If havefinishdate Then
                                'add a milestone
                                tempobjectmile.AddSymbol(MPCWizMain.currenttask, FormatTheDateStringShort(ObjMilestones, finishdatevalue), 2, 0, 0, 0, 0, 0, 0, 0, columnFinishSym1, "", "", columnFinishSym2)
                            End If
                        End If

                        SetCorrectPageNumber(MPCWizMain.currenttask, ObjMilestones)
                        tempstring = "Task: " & CStr(MPCWizMain.currenttask)
                        CommonFunctions.Refreshstatusform(tempstring, ObjMilestones)
                        Checkfornewpage(ObjMilestones)
                    End If
                End If
            Next pstart
            ' This is reached after a normal finish or a cancel; an exception jumps to the Catch
            ' and skips this refresh.
            Refreshmilestones(Nothing, ObjMilestones)
            tempobjectmile = Nothing
            Exit Sub
            ''----------------------------------------------------
        Catch ex As Exception
            tempstring = "E1"
            Logerrormessage(tempstring, "TasksBaselineMilestonesP6")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Returns the text before the first comma, e.g. "120,130" gives "120"; text without a comma
    ''' comes back whole.
    ''' </summary>
    Public Function getfirstpred(predIN As String) As String
        Dim preds() As String
        preds = Split(predIN, ",")
        Try
            Return preds(0)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' tasknumber is a row index into the xml arrays. Each successor is stored as the row index i
    ''' of the matching row, not as its unique ID, and every successor is given type 1.
    ''' </summary>
    Public Sub GetSuccessorsXML(ByRef tasknumber As Integer, ObjMilestones As Object)
        ' Look for activities that have the current activities as predecessors.
        Dim taskSuccessors(100) As String
        Dim taskSuccessorTypes(100) As Integer
        MPCWizMain.FNname = "GetSuccessors"
        Logthis("1", "GetSuccessors", ObjMilestones)
        Dim currentid As Integer
        Dim predecessoris As Integer, i As Integer
        Dim v As String

        Dim nextnumber As Integer = 0
        Dim successornumber As Integer
        Dim foundsuccessors As Integer = 0
        'Maximum Successors 5

        Try

            currentid = xmlUniqueID(tasknumber)

            For i = 1 To XMLnumberoftasks
                ' A predecessor field that is a single space or "0" counts as having no
                ' predecessor.
                If Not (xmlPredecessorUniqueID(i) = " " Or xmlPredecessorUniqueID(i) = "0") Then
                    ' Only the first listed predecessor is compared. For ID 120, a row listing
                    ' "130,120" is not counted.
                    predecessoris = getfirstpred(xmlPredecessorUniqueID(i))
                    If currentid = predecessoris Then
                        ' foundsuccessors counts every match, while nextnumber stops at five, so
                        ' the overflow note gets the true total. Example: seven matches store the
                        ' first five rows and report 7.
                        foundsuccessors = foundsuccessors + 1
                        If nextnumber < 5 Then
                            'no more than limit
                            nextnumber = nextnumber + 1
                            taskSuccessors(nextnumber) = i
                            taskSuccessorTypes(nextnumber) = 1
                            ' If nothing matches, successornumber keeps its default of 0, and no
                            ' successor slot is written below.
                            successornumber = nextnumber
                        End If
                    End If
                End If
            Next i
            If foundsuccessors > 5 Then
                NoteXmlSuccessorOverflow(xmlTaskName(tasknumber), foundsuccessors)
            End If
        Catch ex As Exception
            ' An error during the scan keeps the rows already recorded, and the writes below still
            ' run with that partial count.
            Dim message1 As String = "Exception: " & ex.Message
            Logerrormessage(message1, "MPCXml")
        End Try
        ' Preserve keeps entries written by earlier calls. The arrays are sized from the
        ' larger of the drawn-task count and the row index.
        ReDim Preserve successor1(Math.Max(MPCWizMain.currenttask, tasknumber) + 1)
        ReDim Preserve successor2(Math.Max(MPCWizMain.currenttask, tasknumber) + 1)
        ReDim Preserve successor3(Math.Max(MPCWizMain.currenttask, tasknumber) + 1)
        ReDim Preserve successor4(Math.Max(MPCWizMain.currenttask, tasknumber) + 1)
        ReDim Preserve successor5(Math.Max(MPCWizMain.currenttask, tasknumber) + 1)
        ReDim Preserve successor1type(Math.Max(MPCWizMain.currenttask, tasknumber) + 1)
        ReDim Preserve successor2type(Math.Max(MPCWizMain.currenttask, tasknumber) + 1)
        ReDim Preserve successor3type(Math.Max(MPCWizMain.currenttask, tasknumber) + 1)
        ReDim Preserve successor4type(Math.Max(MPCWizMain.currenttask, tasknumber) + 1)
        ReDim Preserve successor5type(Math.Max(MPCWizMain.currenttask, tasknumber) + 1)
        ReDim Preserve nsuccessors(Math.Max(MPCWizMain.currenttask, tasknumber) + 1)
        ' The successor slots are filled in order up to the count, so slot k is set only when
        ' successornumber is at least k.
        nsuccessors(tasknumber) = successornumber
        Try
            If successornumber > 0 Then
                successor1(tasknumber) = taskSuccessors(1)
                successor1type(tasknumber) = "1"
            End If
            If successornumber > 1 Then
                successor2(tasknumber) = taskSuccessors(2)
                successor2type(tasknumber) = "1"
            End If
            If successornumber > 2 Then
                successor3(tasknumber) = taskSuccessors(3)
                successor3type(tasknumber) = "1"
            End If
            If successornumber > 3 Then
                successor4(tasknumber) = taskSuccessors(4)
                successor4type(tasknumber) = "1"
            End If
            If successornumber > 4 Then
                successor5(tasknumber) = taskSuccessors(5)
                successor5type(tasknumber) = "1"
            End If
            nsuccessors(tasknumber) = successornumber
        Catch ex As Exception
            v = "E1"
            Logerrormessage(v, "getsuccessors")
        End Try
        ' errortext is set to "finish" on every exit, including after a logged error in either
        ' block.
        errortext = "finish"

    End Sub

End Module

' Lays out one chart row per qualifying XML task on the late-bound host object ObjMilestones and
' reads per-task fields for stoplight, critical-path and slack values. Finishdatesxml walks the
' host's tasks and filters them by name, outline level and reference value. For each kept task it
' writes column values, the outline level and row tags, then adds date symbols chosen by summary
' status and template. Module state is shared throughout: currentrow, currenttask, tagstring and
' projectrefreshvariable. Finishdatesxml resets projectrefreshvariable before
' Putouttaskcelltagsxml and GetTaskValuexml read it.
Imports System.Xml
Partial Public Module MPCXml

#Region "Xml Global Arrays"       'this region contains all global array variables for Xml files
    '########################################################################################


    '-----------------------------------------------------------------------------------------------------------
    '            P6 ROW Indexed arrays
    '-----------------------------------------------------------------------------------------------------------


    '########################################################################################
#End Region


#Region "Color Symbols and Text "


    ''' <summary>
    ''' Writes stoplight inputs into the one or two columns just right of
    ''' MPCMain.StoplightColumnnumber; the mode comes from the normalized Stoplighttype, and any
    ''' other mode writes nothing. A failure is logged as E1, leaving any cell already written in
    ''' place.
    ''' </summary>
    Private Sub FillP6StoplightCells(ByVal xmltaskno As Integer, ByVal taskno As Integer, ByVal ObjMilestones As Object)

        Dim creatvariance As String

        Dim col1 As Integer
        Dim col2 As Integer

        col1 = MPCMain.StoplightColumnnumber + 1
        col2 = MPCMain.StoplightColumnnumber + 2

        Try

            With ObjMilestones

                creatvariance = FixedUpText(Stoplighttype)
                Select Case creatvariance
                    Case "singlenumber"
                        .putcell(taskno, col1, P6StoplightNumber(xmltaskno, stoplightnumberfieldA, ObjMilestones))


                    Case "comparetwonumbercolumns"
                        .putcell(taskno, col1, P6StoplightNumber(xmltaskno, stoplightnumberfieldA, ObjMilestones))
                        .putcell(taskno, col2, P6StoplightNumber(xmltaskno, stoplightnumberfieldB, ObjMilestones))

                    Case "comparetwodatecolumns"
                        .putcell(taskno, col1, P6StoplightDate(xmltaskno, stoplightdatefieldA, ObjMilestones))
                        .putcell(taskno, col2, P6StoplightDate(xmltaskno, stoplightdatefieldB, ObjMilestones))
                End Select


            End With
        Catch ex As Exception
            Logerrormessage("E1", "FillP6StoplightCells")
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 for a missing or "none" field, so an unused stoplight input still fills its cell
    ''' with a number.
    ''' </summary>
    Private Function P6StoplightNumber(ByVal xmltaskno As Integer, ByVal field As String, ByVal ObjMilestones As Object) As Double

        If field Is Nothing OrElse FixedUpText(field) = "none" Then
            P6StoplightNumber = 0
        Else
            Dim creatnum As Double
            ' TryParse sets creatnum to 0 on failure, so a non-numeric value such as "abc" gives
            ' the same 0 as "none".
            Double.TryParse(GetTaskValuexml(xmltaskno, field, ObjMilestones), creatnum)
            P6StoplightNumber = creatnum
        End If

    End Function

    ''' <summary>
    ''' Dates are returned as OLE Automation doubles, so both compare modes put plain numbers in the
    ''' same cells; a missing, "none" or unparseable value gives 0.
    ''' </summary>
    Private Function P6StoplightDate(ByVal xmltaskno As Integer, ByVal field As String, ByVal ObjMilestones As Object) As Double
        Dim creatvariance As String
        Dim creatdate As Date

        P6StoplightDate = 0
        If field Is Nothing OrElse FixedUpText(field) = "none" Then
            P6StoplightDate = 0
        Else
            creatvariance = GetTaskValuexml(xmltaskno, field, ObjMilestones)
            If Date.TryParse(creatvariance, creatdate) Then
                P6StoplightDate = creatdate.ToOADate
            Else
                P6StoplightDate = 0
            End If
        End If

    End Function


#End Region

#Region "Begin Building Schedule"

    ''' <summary>
    ''' Builds rows from host tasks until all are read or bcanceltasks is set; any exception stops
    ''' the whole pass and is logged once as E1.
    ''' </summary>
    Public Sub Finishdatesxml(ByVal ObjMilestones As Object)
        'this is the entry point starting the finish months
        'We will use this same section of code for finishdates, finishmilestones, or criticalfinishmilestones
        FNname = "finishdatesxml"
        projectrefreshvariable = "uniqueid"
        Dim numtasks As Integer
        Dim taskoutlinelevel As Integer
        Dim tasksummary As String, tasksfinish As String, tasksstart As String
        Dim Symboltextline1 As String = ""
        Dim tasklink As String
        Dim fixoutline As String
        Dim xmltaskno As Integer
        Dim projectsref As String
        Dim cleartextvar1 As String

        ' The registry setting replaces the "uniqueid" default and is normalized; it names the
        ' field whose value is the row reference, also used for tags and symbol links.
        projectrefreshvariable = Getregistrysetting("projectrefreshvariable", "uniqueid")
        projectrefreshvariable = FixedUpText(projectrefreshvariable)
        Try

            With ObjMilestones

                ' The loop stops at numtasks - 1 because each pass reads host task xmltaskno + 1.
                numtasks = SmartStringToInt(CStr(.milesXMLGetNumberOfTasks()), 1)
                If numtasks < 1 Then Exit Sub

                ' The host's task xmltaskno + 1 fills row xmltaskno of the arrays that GetTaskValuexml reads (XMLGetFields).
                For xmltaskno = 1 To numtasks - 1

                    taskoutlinelevel = SmartStringToInt(.milesxmlgetoutlinelevel(xmltaskno + 1), 1)
                    tasklink = CStr(.milesxmlgetname(xmltaskno + 1))
                    If Len(tasklink) < 1 Then GoTo altpointnextin
                    ' tasksstart receives the host's finish value and tasksfinish its start value;
                    ' the symbol calls below use them in that arrangement.
                    tasksstart = CStr(.milesxmlgetfinish(xmltaskno + 1))
                    tasksfinish = CStr(.milesxmlgetstart(xmltaskno + 1))
                    fixoutline = "0"

                    ' useroutlinelevel is clamped to at least 1; tasks deeper than it are skipped
                    ' before a row number is taken.
                    If useroutlinelevel < 1 Then useroutlinelevel = 1
                    If taskoutlinelevel > useroutlinelevel Then GoTo altpointnextin
                    ' The row number is advanced before the reference check, so a task whose
                    ' reference is empty still uses up a row number.
                    currentrow = currentrow + 1
                    currenttask = currentrow

                    ' The flag is tested before PollCancel, so a cancel picked up by this poll
                    ' takes effect on the next task.
                    If bcanceltasks Then Exit Sub


                    Call PollCancel(ObjMilestones)

                    ' ##################### begin main row section (show what's in the building cells)
                    projectsref = GetTaskValuexml(xmltaskno, projectrefreshvariable, ObjMilestones)

                    If Len(projectsref) < 1 Then GoTo altpointnextin

                    ' Column values, outline level and tags are written before any symbol is added
                    ' to the row.
                    PutOutColumnValuesxml(xmltaskno, currentrow, ObjMilestones)
                    SetFixOutlineLevel(currentrow, CShort(taskoutlinelevel), Nothing, ObjMilestones)


                    Call Putouttaskcelltagsxml(currentrow, xmltaskno, ObjMilestones)

                    '########## Custom Template Text
                    If WhichMain = "customtemplate" Then
                        Select Case ptemplatename
                            Case "stepbystep", "ganttstepbystep", "finishdates"
                                ' This calls the host's own GetTaskValuexml with two arguments,
                                ' not the module function, and formats the result.
                                Symboltextline1 = CStr(.GetTaskValuexml(xmltaskno, FinishSymbolTextLine1))
                                cleartextvar1 = FinishSymbolTextLine1
                                Symboltextline1 = FormatSymbolText(Symboltextline1, cleartextvar1)
                            Case Else
                                Symboltextline1 = tasklink
                        End Select
                    End If
                    '##############

                    tasksummary = GetTaskValuexml(xmltaskno, "issummary", ObjMilestones)

                    ' Tasks at exactly the cutoff level are treated as non-summary: with
                    ' useroutlinelevel 2, a level-2 summary gets one finish symbol, while a
                    ' level-1 summary keeps its start and finish pair.
                    If useroutlinelevel < 20 AndAlso taskoutlinelevel >= useroutlinelevel Then
                        tasksummary = "False"
                    End If

                    If tasksummary = "False" Then
                        projectsref = GetTaskValuexml(xmltaskno, projectrefreshvariable, ObjMilestones)

                        ' get project level
                        If ptemplatename = "projectreport" Then
                            Symboltextline1 = GetTaskValuexml(xmltaskno, "name", ObjMilestones)
                        End If

                        ' Outside custom templates and project reports, the label is the raw field
                        ' value, without FormatSymbolText.
                        If ptemplatename <> "projectreport" AndAlso WhichMain <> "customtemplate" Then
                            Symboltextline1 = GetTaskValuexml(xmltaskno, FinishSymbolTextLine1, ObjMilestones)
                        End If
                        If Not tasksummary = "False" Then GoTo altsummary

altreportstart:
                        '##########################  stoplight
                        If fixoutline = "1" Then


                            tagstring = GetSymbolTagString(projectsref, "finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, "none")

                            ' Write some text that will be hypertext linked.
                            If SmarterIsDate(tasksstart) Then
                                .AddSymbol(currentrow, FormatTheDateStringShort(ObjMilestones, CDate(tasksstart)), 4, 0, 0, 0, 0, 0, 0, 0, Symboltextline1, "", "", tagstring)

                            End If
                        Else
                            ' One symbol of kind 3 goes at the value in tasksstart, labelled with
                            ' Symboltextline1 and tagged with the reference and "finish".
                            tagstring = GetSymbolTagString(projectsref, "finish", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, "none")


                            If SmarterIsDate(tasksstart) Then
                                .AddSymbol(currentrow, FormatTheDateStringShort(ObjMilestones, CDate(tasksstart)), 3, 0, 0, 0, 0, 0, 0, 0, Symboltextline1, "", "", tagstring)
                            End If

                        End If

                        ' Sets a property on symbol 1 of the row whether or not a symbol was just
                        ' added.
                        .setsymbolproperty(currentrow, 1, "RollUpToSummaryBar", "On")
                        '  END##########################  stoplight


altsummary:

                    End If

                    ' Only the exact strings "True" and "False" select a branch; any other value
                    ' leaves the row with cells and tags but no symbols.
                    If tasksummary = "True" Then
                        If Not IsRolledUpFinishDates(ptemplatename) Then

                            If FinishSymbolTextLine1 <> "none" Then
                                Symboltextline1 = GetTaskValuexml(xmltaskno, FinishSymbolTextLine1, ObjMilestones)
                                cleartextvar1 = FinishSymbolTextLine1
                                Symboltextline1 = FormatSymbolText(Symboltextline1, cleartextvar1)
                                tagstringstart = GetSymbolTagString(projectsref, "Start", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, "none")
                            Else
                                Symboltextline1 = tasklink
                                tagstringstart = GetSymbolTagString(projectsref, "Start", FinishSymbolTextLine1, FinishSymbolTextLine2, FinishSymbolTextLine3, "none")
                            End If

                            If SmarterIsDate(tasksfinish) Then
                                ' A summary gets two symbols: kind 1 at the value in tasksfinish,
                                ' carrying the label and a "Start" tag, and kind 2 at tasksstart,
                                ' tagged "<reference>,Finish".
                                .AddSymbol(currentrow, FormatTheDateStringShort(ObjMilestones, CDate(tasksfinish)), 1, 1, 2, 0, 0, 0, 0, 0, Symboltextline1, "", "", tagstringstart)
                            End If

                            If SmarterIsDate(tasksstart) Then
                                .AddSymbol(currentrow, FormatTheDateStringShort(ObjMilestones, CDate(tasksstart)), 2, 0, 0, 0, 0, 0, 0, 0, "", "", "", projectsref & ",Finish")
                            End If


                        End If
                    End If

                    ' ########################  end main row section

                    tasklink = ""
                    tasksstart = ""
                    tasksfinish = ""
                    ' The status line shows the chart row number, not the host task index.
                    tasklink = "Task:" & currentrow
                    Refreshstatusform(tasklink, ObjMilestones)

                    ' A page break check runs only after a drawn row; skipped tasks jump past it.
                    Checkfornewpage(ObjMilestones)

altpointnextin:

                Next
            End With

        Catch ex As Exception
            Logerrormessage("E1", "finishdatesxml")
        End Try

    End Sub

    ''' <summary>
    ''' Tags the row with the task's reference value, appending ",&lt;nicknameforbuild&gt;" when the
    ''' nickname is longer than two characters and not "none" in any case. For example, "ab" is
    ''' ignored and "alpha" is appended.
    ''' </summary>
    Public Sub Putouttaskcelltagsxml(ByRef currentrow As Integer, ByVal xmltask As Integer, ByVal ObjMilestones As Object)

        'this puts and tags build information in the build name cell
        With ObjMilestones
            Dim i As Integer
            Dim usethis1 As String
            Dim code1 As String

            ' An empty setting falls back to "uniqueid" so the tag still has a reference.
            If projectrefreshvariable = "" Then projectrefreshvariable = "uniqueid"
            usethis1 = GetTaskValuexml(xmltask, projectrefreshvariable, ObjMilestones)

            FNname = "putouttaskcelltags"
            If LCase(nicknameforbuild) <> "none" And nicknameforbuild <> "" And Len(nicknameforbuild) > 2 Then
                code1 = usethis1 & "," & nicknameforbuild
            Else
                code1 = usethis1
            End If

            i = SmartStringToInt(CStr(.getlastusedline()), 1)
            ' Column 1 gets the placeholder ".." only when the host reports no used line or one
            ' above currentrow; rows already written keep their content.
            If i < currentrow Or i = 0 Then .putcell(currentrow, 1, "..")
            Call TagRowCells(ObjMilestones, currentrow, code1)
        End With
    End Sub
#End Region

#Region "Add Stuff using milesrange and milesmacro"


    ''' <summary>
    ''' True when the task is critical, or when it is a summary with a critical task in its block.
    ''' The block is the run of following tasks with a deeper outline level. For a level-1 summary
    ''' at 5 with level-2 tasks at 6 and 7 and a level-1 task at 8, only 6 and 7 are checked.
    ''' Reaching XMLnumberoftasks or any exception gives False.
    ''' </summary>
    Public Function XmlRowOnCriticalPath(ByVal ntask As Integer) As Boolean

        Try
            If xmlISCritical(ntask) Then Return True

            If Not xmlISsummary(ntask) Then Return False

            Dim summarylevel As Integer = xmlOutlineLevel(ntask)
            For i = ntask + 1 To XMLnumberoftasks
                If xmlOutlineLevel(i) <= summarylevel Then
                    Return False
                End If
                If xmlISCritical(i) Then Return True
            Next
        Catch ex As Exception

        End Try
        Return False
    End Function

    Public Function XmlTotalSlackDays(ByVal ntask As Integer) As String
        ' return slack of a task, formatted with a "d" for display
        ' always returns a value (either text or empty string)

        Try
            ' bHaveValue separates a real zero slack from no data, which returns "".
            Dim days As Double = 0
            Dim bHaveValue As Boolean = False
            If bIsFileP6XML Then
                Dim pRow As MPCP6Xml.P6Activity = P6RowActivity(ntask)
                If pRow Is Nothing Then Return ""
                If pRow.HasTotalFloat Then
                    ' TotalFloat is divided by 8 before display; a TotalFloat of 20 becomes 2.5
                    ' and prints "2.5d".
                    days = pRow.TotalFloat / 8
                    bHaveValue = True
                ElseIf (pRow.HasRemLateFinish AndAlso pRow.HasRemEarlyFinish) Then
                    ' Without total float, both remaining late and early finish are needed, and
                    ' the slack is their difference in days.
                    days = (pRow.RemainingLateFinish - pRow.RemainingEarlyFinish).TotalDays
                    bHaveValue = True
                End If
            ElseIf (xmlLateFinishDate(ntask) > Date.MinValue AndAlso xmlEarlyFinishDate(ntask) > Date.MinValue) Then
                days = (xmlLateFinishDate(ntask) - xmlEarlyFinishDate(ntask)).TotalDays
                bHaveValue = True
            End If
            If Not bHaveValue Then Return ""
            ' Values within 0.05 of zero snap to 0, so they print as "0d".
            If Math.Abs(days) < 0.05 Then days = 0
            Return Format(days, "0.#") & "d"
        Catch ex As Exception

        End Try
        Return ""
    End Function


#End Region

End Module

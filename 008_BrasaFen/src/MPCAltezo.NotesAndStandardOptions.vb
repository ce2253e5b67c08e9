' Writes Microsoft Project task notes onto symbols of a late-bound schedule object, and applies
' the standard page, fill, lines-per-page and grid formatting before tasks are output.
' PutOutNotesOnSchedule finds the first symbol in a row whose tag matches a given type and writes
' the note, its display mode, its offsets and its connector. PutOutNotes writes a task's notes
' onto a symbol the caller already knows. Standardopts2, FormatTheSchedule and
' PutOutAllTasksStandardOptions format the schedule except for custom templates, which instead
' read their page size back into pagesizex and pagesizey. Module state such as WhichMain,
' ptemplatename, bnotesok, FNname and errortext steers the branches and records progress.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.VisualBasic
Imports System.Math

Imports System
Imports System.Windows.Forms

Partial Public Module MPCAltezo


    Public Sub PutOutNotesOnSchedule(ByRef row As Integer, ByVal symboltype As String, ByVal tsknotestring As String, ByVal xoffset As Integer, ByVal yoffset As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Try
            Dim scheduleSymbolType As Integer

            ' The three settings are fetched on every call, and the module-level
            ' iShowNotesOnSchedule is overwritten each time.
            iShowNotesOnSchedule = Getregistrysettinginteger("iShowNotesOnSchedule", 0)
            Dim staggerSetting As Integer = Getregistrysettinginteger("iStaggerSymbolNotes", "0")
            Dim connectorSetting As Integer = Getregistrysettinginteger("SymbolNoteConnector", "-1")

            EnsureScheduleNoteDefaults(ObjMilestones)
            With ObjMilestones

                FNname = "PutOutNotesOnSchedule"
                If bnotesok Then
                    symboltype = FixedUpText(symboltype)

                    ' Wrapping the type in commas makes the InStr test below match whole tokens
                    ' only: for the type "flag", the tag "redflag" becomes ",redflag,", which does
                    ' not contain ",flag,", but the tag "flag" does.
                    symboltype = "," & symboltype & ","

                    .refreshtask(row)

                    scheduleSymbolType = 0
                    Dim numberofsymbols As Integer = SmartStringToInt(CStr(.getnumberofsymbolsinline(row)), 1)
                    Dim symbolCounter As Integer = 1
                    ' Symbols are numbered from 1 and the first matching tag wins; if none
                    ' matches, scheduleSymbolType stays 0 and nothing is written for this row.
                    Do While symbolCounter <= numberofsymbols
                        Dim taglooked As String = .getsymbolproperty(row, symbolCounter, "symboltag")
                        If InStr("," & LCase(taglooked) & ",", symboltype) > 0 Then
                            scheduleSymbolType = symbolCounter
                            Exit Do
                        End If
                        symbolCounter += 1
                    Loop

                    If scheduleSymbolType <> 0 Then
                        ' When staggering applies, the computed offset replaces the caller's
                        ' yoffset.
                        If staggerSetting = 1 AndAlso NotesCanStagger(ptemplatename) Then
                            yoffset = StaggeredNoteYOffset(row, scheduleSymbolType)
                        End If

                        ' An empty note skips all property writes, including the offsets.
                        If Len(tsknotestring) > 0 Then
                            tsknotestring = Fixupsymbolnote(tsknotestring)
                            .setsymbolproperty(row, scheduleSymbolType, "SymbolNotes", tsknotestring)

                            If WhichMain <> "customtemplate" Then
                                If ptemplatename <> "basicgantt4" Then
                                    .setsymbolproperty(row, scheduleSymbolType, "SymbolNoteDisplay", iShowNotesOnSchedule)
                                    ApplyNoteLook(ObjMilestones, row, scheduleSymbolType)
                                    .setsymbolproperty(row, scheduleSymbolType, "SymbolNoteyoffset", yoffset)
                                    .setsymbolproperty(row, scheduleSymbolType, "SymbolNotexoffset", xoffset)
                                End If
                                ' basicgantt4 uses a fixed x offset of 7 and a y offset of 7,
                                ' unless staggering is on.
                                If ptemplatename = "basicgantt4" Then
                                    .setsymbolproperty(row, scheduleSymbolType, "SymbolNoteyoffset", If(staggerSetting = 1, yoffset, 7))
                                    .setsymbolproperty(row, scheduleSymbolType, "SymbolNotexoffset", 7)
                                End If

                                ' The connector type is written only when the setting is
                                ' non-negative (the default -1 skips it) and a second call to
                                ' EnsureScheduleNoteDefaults returns False.
                                If connectorSetting >= 0 AndAlso Not EnsureScheduleNoteDefaults(ObjMilestones) Then
                                    .setsymbolproperty(row, scheduleSymbolType, "SymbolNoteConnectorType", connectorSetting)
                                End If
                            End If
                        End If
                    End If


                End If
            End With
        Catch ex As Exception
            ' Clearing bnotesok makes every later call return early at the bnotesok check, so no
            ' more notes are written in this run.
            Dim myerrortext As String = "E6" & " -task row: " & CStr(row)
            Logerrormessage(myerrortext, "PutOutNotesOnSchedule")
            bnotesok = False
        End Try
    End Sub

    Public Sub PutOutNotes(ByRef tsk As MSProject.Task, ByRef row As Integer, ByRef symbol As Integer, ByVal ObjMilestones As Object)
        Dim tsknotestring As String
        Try

            With ObjMilestones
                FNname = "PutOutNotes"
                tsknotestring = tsk.Notes
                ' A note needs at least two characters here, whereas PutOutNotesOnSchedule accepts
                ' any non-empty note.
                If bnotesok AndAlso Len(tsknotestring) > 1 Then
                    tsknotestring = Fixupsymbolnote(tsknotestring)
                    .setsymbolproperty(row, symbol, "SymbolNotes", tsknotestring)
                    SetNoteFontSize(ObjMilestones, row, symbol)
                End If

            End With

        Catch ex As Exception
            bnotesok = False
            Dim myerrortext As String = "E1 - task row: " & CStr(row)
            Logerrormessage(myerrortext, "PutOutNotes")

        End Try
    End Sub


    Public Sub Standardopts2(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)

        With ObjMilestones
            If WhichMain <> "customtemplate" Then
                ' Only the wizard path reformats the whole schedule before the font size is set.
                If wizardpath = "wizard" Then

                    FormatTheSchedule(ObjProject, ObjMilestones)
                End If

                ' A failure to set the font size is ignored.
                Try
                    .setfontsize(2, 6)

                Catch ex As Exception

                End Try
            End If

            Try
                ' Custom templates keep their own page size, so it is read back into the module
                ' page-size values.
                If WhichMain = "customtemplate" Then
                    Dim myX As Double = Smartstringtodouble(.getpagewidth)
                    Dim myY As Double = Smartstringtodouble(.getpageheight)
                    pagesizex = myX
                    pagesizey = myY
                End If


            Catch ex As Exception
                Dim myerrortext As String = "E1"
                Logerrormessage(myerrortext, "StandardOpts2")
            End Try
        End With

    End Sub


    ''' <summary>
    ''' GetAttr throws when the path cannot be queried, and any exception produces False.
    ''' </summary>
    Public Function FileExistsCheck(ByVal SFileName As String) As Boolean
        Try
            GetAttr(SFileName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub PutOutAllTasksStandardOptions(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        FNname = "PutOutAllTasksStandardOptions"
        ' The indicator count restarts at zero for each full output pass, before PutOutTasks runs.
        numberofindicators = 0

        With ObjMilestones
            If WhichMain <> "customtemplate" Then
                ' Custom templates keep the page size they already have.
                .setpagesize(pagesizex, pagesizey)
            End If

            .ResetEscapeKey()
        End With
        PutOutTasks(ObjProject, ObjMilestones)
    End Sub

    ''' <summary>
    ''' Scans columns 11 through 15 and returns one past the last column in use, so a gap before a
    ''' used column is not reused. A column is in use if its width is above 0 or its tag is anything
    ''' other than empty, "none", "leave" or "special". Example: if only column 12 has a width of
    ''' 30, the result is 13. If no column is in use, the result is 11, and the highest possible
    ''' result is 16.
    ''' </summary>
    Public Function FirstFreeRightColumn(ByVal ObjMilestones As Object) As Integer
        Dim temp As Integer = 11
        Dim mywidth As Double
        Dim myname As String

        Try

            With ObjMilestones
                Dim i As Integer = 11
                Do
                    mywidth = 0
                    ' Each property is read in its own Try, so a failed read counts as width 0 or
                    ' an empty tag instead of ending the scan.
                    Try
                        mywidth = Smartstringtodouble(.getcolumnproperty(i, "width"))
                    Catch ex As Exception

                    End Try
                    myname = ""
                    Try
                        myname = FixedUpText(CStr(.getcolumnproperty(i, "columntag")))

                    Catch ex As Exception

                    End Try
                    If mywidth > 0 OrElse (Len(myname) > 0 AndAlso myname <> "none" AndAlso myname <> "leave" AndAlso myname <> "special") Then
                        temp = i + 1
                    End If
                    i = i + 1
                Loop While i <= 15

            End With
        Catch ex As Exception
            Dim myerrortext As String = "E1"
            Logerrormessage(myerrortext, "FirstFreeRightColumn")
        End Try

        Return temp

    End Function

    Public Sub AddAStoplightColumn(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Try
            FNname = "AddAStoplightColumn"

            If WhichMain <> "customtemplate" Then
                StoplightColumnnumber = FirstFreeRightColumn(ObjMilestones)
                ' A column number above 18 is reset to 0, which disables the stoplight column
                ' below.
                If StoplightColumnnumber > 18 Then
                    StoplightColumnnumber = 0
                End If
            End If


            Logthis2("in addastoplightcolumn  stoplighttype is: " & Stoplighttype, ObjMilestones)


            ' For custom templates, StoplightColumnnumber keeps whatever value it already had.
            ' Each of the four recognised types runs the same setup, and any other type adds
            ' nothing.
            If StoplightColumnnumber >= 1 Then
                Select Case LCase(Stoplighttype)

                    Case "singlenumber"
                        SetUpStoplightColumn2(ObjProject, ObjMilestones)

                    Case "comparetwodatecolumns"
                        SetUpStoplightColumn2(ObjProject, ObjMilestones)

                    Case "comparetwonumbercolumns"
                        SetUpStoplightColumn2(ObjProject, ObjMilestones)

                    Case "basedonstatus"
                        SetUpStoplightColumn2(ObjProject, ObjMilestones)

                End Select
            End If
        Catch ex As Exception
            Dim myerrortext As String = "E1"
            Logerrormessage(myerrortext, "AddAStoplightColumn")
        End Try
        ' errortext is set to "finish" even when the Try above logged an error.
        errortext = "finish"

    End Sub


    Public Sub FormatTheSchedule(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        With ObjMilestones
            FNname = "FormatTheSchedule"
            errortext = "start"

            If WhichMain <> "customtemplate" Then


                Try

                    .setpagesize(pagesizex, pagesizey)


                Catch ex As Exception

                    Dim myerrortext As String = "E1"
                    Logerrormessage(myerrortext, "FormatTheSchedule")
                    ' If the page size cannot be set, the remaining formatting steps are skipped.
                    GoTo FinishFormat
                End Try

                Try


                    ' Only the value 1 turns status fills on; any other value turns them off.
                    If isDateSensitive = 1 Then
                        .setconnectorfilltostatus("on")
                        .setsymbolfilltostatus("on")
                    Else
                        .setconnectorfilltostatus("off")
                        .setsymbolfilltostatus("off")
                    End If

                Catch ex As Exception
                    Dim myerrortext As String = "E2"
                    Logerrormessage(myerrortext, "FormatTheSchedule")
                    GoTo FinishFormat

                End Try

                Try


                    ' The accepted range is 3 to 299. Any other value, such as 0, is replaced by
                    ' 20, and that value is also stored back into LinesPerPage.
                    If LinesPerPage > 2 And LinesPerPage < 300 Then
                        .setlinesperpage(LinesPerPage)
                    Else
                        .setlinesperpage(20)
                        LinesPerPage = 20
                    End If
                    If outlineshading = 2 Then
                        ' Outline shading mode 2 gives levels 0, 1 and 2 identical grid and shade
                        ' settings.
                        .setschedulegridlinesandshades(0, -1, 0, -1, 0, 0, 0)
                        .setschedulegridlinesandshades(1, -1, 0, -1, 0, 0, 0)
                        .setschedulegridlinesandshades(2, -1, 0, -1, 0, 0, 0)

                    End If
                    ' The refresh runs only if every earlier step in this Try succeeded.
                    .refresh()
                Catch ex As Exception
                    Dim myerrortext As String = "E3"
                    Logerrormessage(myerrortext, "FormatTheSchedule")
                End Try


            End If
' This label is reached both normally and through the GoTo jumps, so errortext ends as "finish"
' either way.
FinishFormat:
            errortext = "finish"


        End With

    End Sub


End Module

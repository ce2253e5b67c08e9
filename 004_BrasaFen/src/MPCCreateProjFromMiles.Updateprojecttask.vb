' Copies milestone symbol data from objmilestones into Microsoft Project tasks. Updateprojecttask
' reads a symbol's text, date and notes, sets the task's start or finish date, and hands the text
' to UpdateText, which writes it into the one task field named by whichProjectFieldtoUpdate.
' Module-level settings (whichMilestonesFieldtoUseforUpdate, whichProjectFieldtoUpdate,
' iUpdateSymbolNotes) steer both methods, so they must be set before these are called.
' Cleanupstring flattens line breaks and tabs and caps length, and ApplyAGanttView2 switches a
' project to a Gantt-type view.
Imports BrasaFen
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCWizFns
Imports BrasaFen.CommonFunctions
Imports Microsoft.Office.Interop


Partial Public Module MPCCreateProjFromMiles

#Region "Module level Variables"

#End Region

#Region "New Code for Update"

    ''' <summary>
    ''' Errors anywhere in the body, such as CDate failing on a date string it cannot parse, are
    ''' caught and reported through Dodebugmessage, so the task can be left partly updated.
    ''' </summary>
    Sub Updateprojecttask(ByVal tasktoupdate As MSPROJECT.Task, ByVal MilesRow As Integer, ByVal MilesSymbol As Integer, ByVal symboldatetype As String)
        ' Purpose: Update Project Task fields based on Current Milestones field Mappings specified selected date field and then additional fields irrespective of date field selected
        FNname = "updateprojecttask" : Dim mptdate As String : Dim mptdate2 As String
        ' Update the status form text
        Try
            GetTaskValue(tasktoupdate, projectrefreshvariable) : With objmilestones
                GetTaskValue(tasktoupdate, "name")
                Refreshstatusform("Updating task " & MilesRow & " " & MilesSymbol, objmilestones)
                ' Read the symbol text, the symbol date and the symbol notes
                mptdate = .GetSymbolPropertyStringWithValues(MilesRow, MilesSymbol, "SymbolText", 1) : mptdate2 = .getsymbolproperty(MilesRow, MilesSymbol, "Date") : FinishSymbolNoteString = .getsymbolproperty(MilesRow, MilesSymbol, "symbolnotes")
                ' Only "start" and "finish" are handled; any other value leaves dates and text
                ' alone, though the notes step below still runs.
                Select Case symboldatetype
                    ' The order differs between the cases: here the text is written before the
                    ' date, so a bad date still leaves the text updated.
                    Case "start"
                        If whichMilestonesFieldtoUseforUpdate = "start" Then
                            UpdateText(tasktoupdate, mptdate)
                        End If
                        tasktoupdate.Start = CDate(mptdate2)
                    ' Here the date is set first, so if CDate throws, UpdateText is never reached
                    ' and the text field keeps its old value.
                    Case "finish"
                        tasktoupdate.Finish = CDate(mptdate2)
                        If whichMilestonesFieldtoUseforUpdate = "finish" Then
                            UpdateText(tasktoupdate, mptdate)
                        End If
                End Select
                ' Notes are overwritten only when the flag is 1 and the symbol has a note, so an
                ' empty symbol note never clears existing task notes.
                If iUpdateSymbolNotes = 1 Then If Len(FinishSymbolNoteString) > 0 Then tasktoupdate.Notes = FinishSymbolNoteString
            End With
        Catch ex As Exception
            Dodebugmessage("9", "updateprojecttask", objmilestones)
        End Try
    End Sub

    Sub UpdateText(ByVal tasktoupdate As MSPROJECT.Task, ByVal texttouseforupdate As String)
        ' Purpose: Set a particular task text field to a specified value
        FNname = "UpdateText"

        ' A value matching none of the cases, such as "text31", writes nothing and raises no
        ' error.
        Select Case whichProjectFieldtoUpdate
            Case "name"
                tasktoupdate.Name = texttouseforupdate
            Case "notes"
                tasktoupdate.Notes = texttouseforupdate
            Case "text1"
                tasktoupdate.Text1 = texttouseforupdate
            Case "text2"
                tasktoupdate.Text2 = texttouseforupdate
            Case "text3"
                tasktoupdate.Text3 = texttouseforupdate
            Case "text4"
                tasktoupdate.Text4 = texttouseforupdate
            Case "text5"
                tasktoupdate.Text5 = texttouseforupdate
            Case "text6"
                tasktoupdate.Text6 = texttouseforupdate
            Case "text7"
                tasktoupdate.Text7 = texttouseforupdate
            Case "text8"
                tasktoupdate.Text8 = texttouseforupdate
            Case "text9"
                tasktoupdate.Text9 = texttouseforupdate
            Case "text10"
                tasktoupdate.Text10 = texttouseforupdate
            Case "text11"
                tasktoupdate.Text11 = texttouseforupdate
            Case "text12"
                tasktoupdate.Text12 = texttouseforupdate
            Case "text13"
                tasktoupdate.Text13 = texttouseforupdate
            Case "text14"
                tasktoupdate.Text14 = texttouseforupdate
            Case "text15"
                tasktoupdate.Text15 = texttouseforupdate
            Case "text16"
                tasktoupdate.Text16 = texttouseforupdate
            Case "text17"
                tasktoupdate.Text17 = texttouseforupdate
            Case "text18"
                tasktoupdate.Text18 = texttouseforupdate
            Case "text19"
                tasktoupdate.Text19 = texttouseforupdate
            Case "text20"
                tasktoupdate.Text20 = texttouseforupdate
            Case "text21"
                tasktoupdate.Text21 = texttouseforupdate
            Case "text22"
                tasktoupdate.Text22 = texttouseforupdate
            Case "text23"
                tasktoupdate.Text23 = texttouseforupdate
            Case "text24"
                tasktoupdate.Text24 = texttouseforupdate
            Case "text25"
                tasktoupdate.Text25 = texttouseforupdate
            Case "text26"
                tasktoupdate.Text26 = texttouseforupdate
            Case "text27"
                tasktoupdate.Text27 = texttouseforupdate
            Case "text28"
                tasktoupdate.Text28 = texttouseforupdate
            Case "text29"
                tasktoupdate.Text29 = texttouseforupdate
            Case "text30"
                tasktoupdate.Text30 = texttouseforupdate
        End Select

    End Sub

    ''' <summary>
    ''' The first three Replace calls match the two-character literals backslash-n, backslash-r and
    ''' backslash-t; the Chr calls then replace real carriage returns, tabs and line feeds. A
    ''' 300-character result is cut to its first 254 characters, while one of exactly 255 is
    ''' returned unchanged.
    ''' </summary>
    Public Function Cleanupstring(ByVal instring1 As String) As String
        ' Purpose: Remove carriage returns and tabs and then trim the string to be no longer than 255 characters if that is longer
        instring1 = Replace(instring1, "\n", " ") : instring1 = Replace(instring1, "\r", " ") : instring1 = Replace(instring1, "\t", " ") : instring1 = Replace(instring1, Chr(13), " ") : instring1 = Replace(instring1, Chr(9), " ") : instring1 = Replace(instring1, Chr(10), " ") : Cleanupstring = instring1 : If Len(Cleanupstring) > 255 Then Cleanupstring = Left(Cleanupstring, 254)
    End Function

    ''' <summary>
    ''' Leaves the view alone when its name already contains "gantt"; otherwise tries the "Gantt
    ''' Chart" view and falls back to a search of the task view list.
    ''' </summary>
    Sub ApplyAGanttView2(ByVal objproject2 As MSPROJECT.Project)
        FNname = "ApplyAGanttView2" : Currentprojectview = LCase(objproject2.CurrentView)
        If InStr(Currentprojectview, "gantt") <= 0 Then
            ' ViewApply goes through objproject's Application, not objproject2; on success the sub
            ' exits, and only an exception drops through to the search below.
            Try : objproject.Application.ViewApply("Gantt Chart") : Exit Sub : Catch ex As Exception : End Try
            If InStr(Currentprojectview, "gantt") <= 0 Then
                Try
                    FNname = "ApplyAGanttView2" : Dim cnt As Integer = SmarterC1INT(objproject2.TaskViewList.Count) : Dim templateview As String = objproject2.TaskViewList(1)
                    ' Takes the first view whose lowercased name contains "gantt"; if none does,
                    ' templateview stays the first entry of TaskViewList.
                    For i = 1 To cnt : Dim lhsv As String = LCase(objproject2.TaskViewList(i)) : If InStr(lhsv, "gantt") > 0 Then templateview = lhsv : Exit For
                    Next : objproject.Application.ViewApply(templateview)
                Catch ex As Exception : Dodebugmessage("1", "ApplyAGanttView", objmilestones) : End Try
            End If
        End If
    End Sub

#End Region


End Module

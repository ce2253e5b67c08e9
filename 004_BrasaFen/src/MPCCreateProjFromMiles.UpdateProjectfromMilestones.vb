' Reads a Milestones schedule file and pushes its data into a Microsoft Project file.
' UpdateProjectfromMilestones opens both files, using paths saved in the registry. For each symbol
' on each Milestones line, it reads an id from the symbol's tag, finds the Project task whose
' refresh field holds that id, and passes the task to Updateprojecttask. Showtheform fills the
' export form's column list from Objmilestones1. GetIndexOfSymbol and GetOutLineOffset read
' objmilestones, so it must already be loaded. GetIndexOfSymbol also reads Objmilestones1 for
' toolbox usages, and GetOutLineOffset leaves LowestOutlineLevel set as shared state.
Imports System.Management
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCWizFns

Partial Public Module MPCCreateProjFromMiles


    ''' <summary>
    ''' Returns the 1-based position of a symbol on line taskno, or 0 if none matches or type is
    ''' unrecognised. Baseline kinds match usage "baseline" and start/finish match "normal"; start
    ''' kinds scan forward and finish kinds scan backward. Example: usages normal, baseline, normal
    ''' give start=1, finish=3, and both baseline kinds=2.
    ''' </summary>
    Public Function GetIndexOfSymbol(type As String, taskno As Integer) As Integer
        Dim symboltype As Integer
        Dim I As Integer
        Dim thecount As Integer
        GetIndexOfSymbol = 0
        With objmilestones
            thecount = .getnumberofsymbolsinline(taskno)
            Select Case type
                Case "baselinestart"
                    For I = 1 To thecount
                        symboltype = .getsymbolproperty(taskno, I, "SymbolType")
                        ' The usage is lowercased, so the match ignores case against the lowercase
                        ' literal.
                        If LCase(Objmilestones1.gettoolboxsymbolproperty(symboltype, "usage")) = "baseline" Then
                            GetIndexOfSymbol = I
                            Exit Function
                        End If
                    Next I
                Case "baselinefinish"
                    For I = thecount To 1 Step -1
                        symboltype = .getsymbolproperty(taskno, I, "SymbolType")
                        If LCase(Objmilestones1.gettoolboxsymbolproperty(symboltype, "usage")) = "baseline" Then
                            GetIndexOfSymbol = I
                            Exit Function
                        End If
                    Next I
                Case "start"
                    For I = 1 To thecount
                        symboltype = .getsymbolproperty(taskno, I, "SymbolType")
                        If LCase(Objmilestones1.gettoolboxsymbolproperty(symboltype, "usage")) = "normal" Then
                            GetIndexOfSymbol = I
                            Exit Function
                        End If
                    Next I
                Case "finish"
                    For I = thecount To 1 Step -1
                        symboltype = .getsymbolproperty(taskno, I, "SymbolType")
                        If LCase(Objmilestones1.gettoolboxsymbolproperty(symboltype, "usage")) = "normal" Then
                            GetIndexOfSymbol = I
                            Exit Function
                        End If
                    Next I
            End Select
        End With

    End Function
    ''' <summary>
    ''' Returns the amount to add to every outline level so the lowest one becomes 1. Example:
    ''' lowest 3 gives -2, lowest 1 gives 0, lowest 0 gives 1.
    ''' </summary>
    Public Function GetOutLineOffset() As Integer

        FNname = "GetOutLineOffset"
        With objmilestones
            Dim temp As Integer = SmartStringToInt(.getnumberoflines(), 6)
            Dim lineoutline, linesymbols As Integer
            ' Any real level below 20 replaces this. If the file has no lines it stays 20, and the
            ' offset comes out -19.
            LowestOutlineLevel = 20  'set to above 9 for loop


            GetOutLineOffset = 0
            For I As Integer = 1 To temp
                lineoutline = SmartStringToInt(.getoutlinelevel(I), 1)
                linesymbols = SmartStringToInt(.getnumberofsymbolsinline(I), 0)
                If lineoutline < LowestOutlineLevel Then LowestOutlineLevel = lineoutline
            Next

            If LowestOutlineLevel > 1 Then GetOutLineOffset = 1 - LowestOutlineLevel
            If LowestOutlineLevel = 0 Then GetOutLineOffset = 1
        End With

    End Function

    ''' <summary>
    ''' Lists every column among the first 20 whose headings are not both blank. realnames(k)
    ''' records the column number behind combo entry k, so combo index = k-1. The column saved in
    ''' the registry is then preselected.
    ''' </summary>
    Public Sub Showtheform()

        FNname = "showtheform"
        Dim hcolumn2, hcolumn1, lcolumn As String
        Dim columncount, fieldnum As Integer
        Dim tempstring As String
        Try
            tempstring = "ExportmilestonesFileName"
            MilestonesFileName = Getregistrysetting(tempstring, "")
            Objmilestones1 = Getmilestonesobjectfile(MilestonesFileName)
            Objmilestones1.use20columns()
            numberofrealentries = 0
            FormExportToProject.CBProjectNameField.Items.Clear()
            For fieldnum = 1 To 20

                hcolumn1 = Objmilestones1.getcolumnproperty(fieldnum, "HeadingLine1")
                hcolumn2 = Objmilestones1.getcolumnproperty(fieldnum, "HeadingLine2")
                lcolumn = Trim(hcolumn1) & " " & Trim(hcolumn2)
                ' The joined text always contains the separating space, so length 1 means both
                ' headings were blank.
                If Len(lcolumn) > 1 Then
                    numberofrealentries = numberofrealentries + 1
                    realnames(numberofrealentries) = fieldnum
                    FormExportToProject.CBProjectNameField.Items.Add(lcolumn)
                End If
            Next
            tempstring = "milestonesnamefield"
            columncount = Getregistrysettinginteger(tempstring, "0")


            ' Example: headings only in columns 2 and 5 give realnames(1)=2 and realnames(2)=5, so
            ' a saved 5 selects index 1. A saved value not in the list leaves nothing selected.
            For fieldnum = 1 To numberofrealentries
                If realnames(fieldnum) = columncount Then
                    FormExportToProject.CBProjectNameField.SelectedIndex = fieldnum - 1
                    Exit For
                End If
            Next
            FormExportToProject.Show()
        Catch ex As Exception
            ' On any failure the form is not shown.
            Dodebugmessage("1", "showtheform", objmilestones)
            Exit Sub
        End Try

    End Sub
    Public Sub UpdateProjectfromMilestones()

        FNname = "UpdateProjectfromMilestones"
        Dim starts() As String
        Dim temp As Integer
        Dim nnn As Integer
        Dim foundmstask As Boolean
        Dim realname, permdono As String
        MilestonesFileName = Getregistrysetting("ExportmilestonesFileName", "")
        MSProjectFileName = Getregistrysetting("ExportUpdateProjectFileName", "")
        ' Copies the chosen update path into the general MSProjectFileName setting.
        Saveregistrysetting("MSProjectFileName", MSProjectFileName)
        objmilestones = Getmilestonesobjectfile(MilestonesFileName)
        With objmilestones
            If objmilestones Is Nothing Then DoStandardMessageBox("Trouble getting Milestones object") : CleanupAndEnd()
            ' GetObject on a file path binds to that document, opening it if needed.
            objproject = CType(GetObject(MSProjectFileName), Microsoft.Office.Interop.MSProject.Project)
            If objproject Is Nothing Then DoStandardMessageBox("Trouble getting Project object") : CleanupAndEnd()

            ' Names the Project field that is compared against each symbol's id.
            projectrefreshvariable = FixedUpText(Getregistrysetting("projectrefreshvariable", "uniqueid"))
            Call Setcommonuniqueid(projectrefreshvariable)
            temp = SmartStringToInt(.getnumberoflines(), 6)
            ' With no lines, execution still continues, and the loop below simply runs zero times.
            If temp < 1 Then DoStandardMessageBox("No tasks in Milestones file") : Displayrefreshresultsx()
            objproject.Application.SelectAll()

            For permlinecount As Integer = 1 To temp
                nnn = SmartStringToInt(.getnumberofsymbolsinline(permlinecount), 0)
                For permsymbolcount As Integer = 1 To nnn
                    ' Tags are expected as "id,name". Tags with fewer than two comma parts are
                    ' skipped. Example: "1042,Design" gives permdono "1042" and realname "design".
                    starts = Split(.getsymbolproperty(permlinecount, permsymbolcount, "SymbolTag"), ",")
                    If UBound(starts) >= 1 Then
                        permdono = starts(0)
                        realname = LCase(starts(1))

                        Try
                            Try
                                ' Three Find call forms are tried in turn. A False result or an
                                ' exception falls through to the next form, and only the last one
                                ' skips the symbol.
                                foundmstask = objproject.Application.Find(projectrefreshvariable, "", permdono, True, False, , 5)
                            Catch
                                foundmstask = False
                            End Try
                            If foundmstask = False Then
                                Try
                                    foundmstask = objproject.Application.Find(projectrefreshvariable, "equals", permdono)
                                Catch
                                    foundmstask = False
                                End Try
                                If foundmstask = False Then
                                    Try
                                        foundmstask = objproject.Application.Find(projectrefreshvariable, "=", permdono)
                                        If foundmstask = False Then GoTo nextlineno
                                    Catch
                                        Dodebugmessage("1", "UpdateProjectfromMilestones", objmilestones)
                                        GoTo nextlineno
                                    End Try
                                End If
                            End If
                            ' A successful Find makes the matching task the active selection, so
                            ' its first task is the one to update.
                            Call Updateprojecttask(objproject.Application.ActiveSelection.Tasks.Item(1), permlinecount, permsymbolcount, realname)
                        Catch
                            Dodebugmessage("1", "UpdateProjectfromMilestones", objmilestones)
                        End Try

                    End If
' Target for skipping a symbol that matched no Project task.
nextlineno:
                Next permsymbolcount
            Next permlinecount

            Call Displayrefreshresults2()

        End With
    End Sub
    ''' <summary>
    ''' Shows the report text accumulated in refreshstringxxx.
    ''' </summary>
    Public Sub Displayrefreshresults2()
        FormRefreshReport.RefreshReportRTB.Text = refreshstringxxx
        FormRefreshReport.Show()

    End Sub

End Module

Imports System.IO
Partial Public Module MPCXml

    ' Drop counters for >5-successor validation
    Sub PutOutRoadMapXML(ntaskxml As Integer, ByRef taskno As Integer, ObjMilestones As Object)
        Dim includeable As Boolean
        FNname = "PutOutRoadMapxml"
        Try
            Dim textstring, symboldefstring As String
            With ObjMilestones
                errortext = "start, taskno: " & CStr(taskno)
                textstring = ""
                UniqueidstringXML = GetTaskValuexml(ntaskxml, projectrefreshvariable, ObjMilestones)

                includeable = xmlISsummary(ntaskxml) And _
                     xmlOutlineLevel(ntaskxml) < useroutlinelevel
                Call GetAllTextandNotesxml(ntaskxml, ObjMilestones)

                ' This array is indexed by currenttask, not ntaskxml, and is never allocated in
                ' this module. It must be sized to hold currenttask before this runs, or the
                ' failure lands in the catch below and the task draws nothing.
                plannedfinishsymbolindex(currenttask) = 2
                errortext = "non-summary"
                Dim tasklengthindays, starthour, startminute, finishHour, finishMinute As Integer
                tasklengthindays = SmartStringToInt(DateDiff("d", xmlStartDate(ntaskxml), xmlFinishDate(ntaskxml)), 0)
                Dim calcDate As Date = DateAdd("d", tasklengthindays / 2, xmlStartDate(ntaskxml))
                starthour = xmlstarthour(ntaskxml)
                startminute = xmlstartminute(ntaskxml)
                finishHour = xmlFinishHour(ntaskxml)
                finishMinute = xmlFinishMinute(ntaskxml)
                milesdatestring = FormatTheDateString(ObjMilestones, calcDate)

                Dim Mtext As String = "  " & xmlTaskName(ntaskxml)
                ' Summary tasks get four symbols of types 1, 2, 9 and 10. Other tasks get types 3,
                ' 4, 9 and 9. Only the first start symbol carries the task name and the "name"
                ' tag.
                If xmlISsummary(ntaskxml) Then
                    milesdatestring = FormatTheDateString(ObjMilestones, xmlStartDate(ntaskxml))

                    symboldefstring = GetSymbolTagString(UniqueidstringXML, "start", "name", "none", "none", "none")
                    .AddSymbol(currenttask, milesdatestring, 1, 1, 3, 0, 0, 1, _
                        starthour, startminute, Mtext, "", "", symboldefstring)
                    milesdatestring = FormatTheDateString(ObjMilestones, xmlFinishDate(ntaskxml))
                    symboldefstring = UniqueidstringXML & ",finish"
                    symboldefstring = GetSymbolTagString(UniqueidstringXML, "finish", "none", "none", "none", "none")
                    .AddSymbol(currenttask, milesdatestring, 2, 0, 0, 0, 0, 1, _
                        finishHour, finishMinute, "", "", "", symboldefstring)


                    milesdatestring = FormatTheDateString(ObjMilestones, xmlStartDate(ntaskxml))
                    symboldefstring = GetSymbolTagString(UniqueidstringXML, "start", "none", "none", "none", "none")
                    .AddSymbol(currenttask, milesdatestring, 9, 6, 4, 0, 0, 1, _
                        starthour, startminute, " ", "", "", symboldefstring)


                    symboldefstring = GetSymbolTagString(UniqueidstringXML, "finish", "none", "none", "none", "none")
                    milesdatestring = FormatTheDateString(ObjMilestones, xmlFinishDate(ntaskxml))
                    .AddSymbol(currenttask, milesdatestring, 10, 0, 0, 0, 0, 1, _
                        finishHour, finishMinute, "", "", "", symboldefstring)

                Else
                    milesdatestring = FormatTheDateString(ObjMilestones, xmlStartDate(ntaskxml))

                    symboldefstring = GetSymbolTagString(UniqueidstringXML, "start", "name", "none", "none", "none")
                    .AddSymbol(currenttask, milesdatestring, 3, 2, 2, 0, 0, 1, _
                        starthour, startminute, Mtext, "", "", symboldefstring)
                    symboldefstring = GetSymbolTagString(UniqueidstringXML, "finish", "none", "none", "none", "none")
                    milesdatestring = FormatTheDateString(ObjMilestones, xmlFinishDate(ntaskxml))
                    .AddSymbol(currenttask, milesdatestring, 4, 0, 0, 0, 0, 1, _
                        finishHour, finishMinute, "", "", "", symboldefstring)

                    milesdatestring = FormatTheDateString(ObjMilestones, xmlStartDate(ntaskxml))
                    symboldefstring = GetSymbolTagString(UniqueidstringXML, "start", "none", "none", "none", "none")
                    .AddSymbol(currenttask, milesdatestring, 9, 5, 4, 0, 0, 1, starthour, _
                        startminute, " ", "", "", symboldefstring)


                    milesdatestring = FormatTheDateString(ObjMilestones, xmlFinishDate(ntaskxml))
                    symboldefstring = GetSymbolTagString(UniqueidstringXML, "finish", "none", "none", "none", "none")
                    .AddSymbol(currenttask, milesdatestring, 9, 0, 0, 0, 0, 1, _
                        finishHour, finishMinute, "", "", "", symboldefstring)

                End If
                milesdatestring = FormatTheDateString(ObjMilestones, xmlStartDate(ntaskxml))
                ' While the note string is "none", the start note is skipped. Any other value is
                ' replaced by this task's field value and formatted. The string is not declared
                ' here, so whatever it holds after one task is what the next task tests.
                If Not StartSymbolNoteString = "none" Then
                    StartSymbolNoteString = GetTaskValuexml(ntaskxml, StartSymbolNoteField, ObjMilestones)
                    StartSymbolNoteString = FormatSymbolText(StartSymbolNoteString, _
                                        StartSymbolNoteField)
                End If
                If Not FinishSymbolNoteString = "none" Then
                    FinishSymbolNoteString = GetTaskValuexml(ntaskxml, FinishSymbolNoteField, ObjMilestones)
                    FinishSymbolNoteString = FormatSymbolText(FinishSymbolNoteString, _
                                    FinishSymbolNoteField)
                End If
                Call PutOutNotesOnSchedule(currenttask, "start", StartSymbolNoteString, _
                                             -3, 3, Nothing, ObjMilestones)
                ' The finish note uses the mirror image of the start note's offsets.
                Call PutOutNotesOnSchedule(currenttask, "finish", FinishSymbolNoteString, _
                                            3, -3, Nothing, ObjMilestones)

                Dim NSymbols As Integer
                Dim ithSymbol As Integer = 1
                Do Until ithSymbol > NSymbols
                    Dim symboltype As Integer
                    symboltype = SmartStringToInt( _
                        .getsymbolproperty(currenttask, ithSymbol, "symboltype"), 1)

                    If symboltype = 4 Then Exit Do
                    ithSymbol += 1
                Loop
                .settoolboxsymbolproperty(1, "TextPosition", 10)
                .settoolboxsymbolproperty(2, "TextPosition", 13)

                errortext = "finish"
            End With
        Catch ex As Exception
            Dim er As String = "E1 - task: " & CStr(taskno)
            Logerrormessage(er, "PutOutRoadMapxml")
        End Try
    End Sub
    Private Function XMLCriticalColorRow() As Integer
        ' Chartbar theme slot used for the critical path.
        ' Default row 30. Out-of-range → 30.
        XMLCriticalColorRow = Getregistrysettinginteger("criticalcolorrow", "30")
        If XMLCriticalColorRow < 1 Or XMLCriticalColorRow > 32 Then XMLCriticalColorRow = 30
    End Function

    Private Function XMLCriticalTaskColorRow() As Integer
        ' Chartbar theme slot used for the NAME TEXT of a critical-path task.
        ' Default row 8. Out-of-range → 8.
        XMLCriticalTaskColorRow = Getregistrysettinginteger("criticaltaskcolorrow", "8")
        If XMLCriticalTaskColorRow < 1 Or XMLCriticalTaskColorRow > 32 Then XMLCriticalTaskColorRow = 8
    End Function

    Private Function XMLSourceRowIsCritical(ByRef ntask As Integer) As Boolean
        ' Respects the user's showcriticalpath setting *and* the chart-level
        ' shutoff (CriticalColoringSuppressed).
        If Getregistrysettinginteger("showcriticalpath", "0") <> 1 Then
            XMLSourceRowIsCritical = False
        ElseIf CriticalColoringSuppressed() Then
            XMLSourceRowIsCritical = False
        Else
            ' The critical flag array is read only when both checks pass, so it is untouched while
            ' critical colouring is off.
            XMLSourceRowIsCritical = xmlISCritical(ntask)
        End If
    End Function

    Public Function SourceFileType() As String
        ' Get source converter file type:
        '   first from the extension of the file in the FileConverterIn key, and then
        '   from the FileConverterInFileType key
        Dim FC_In As String
        Dim schemaValue As String
        Try
            ' Appending "" turns a Nothing setting into an empty string before Trim.
            FC_In = Trim(Getregistrysetting("FileConverterIn", "") & "")
            ' The file extension wins over the FileConverterInFileType key. A path with no
            ' extension gives an empty result and falls through to the key.
            If Len(FC_In) > 0 Then
                schemaValue = Path.GetExtension(FC_In)
                FC_In = Fixeduptext(schemaValue)
                ' Path.GetExtension keeps the leading dot, so ".xml" becomes "xml" here.
                If FC_In.StartsWith(".") Then
                    FC_In = FC_In.Substring(1)
                End If
                If Len(FC_In) > 0 Then
                    SourceFileType = FC_In
                    Exit Function
                End If
            End If
            schemaValue = Fixeduptext(Getregistrysetting("FileConverterInFileType", ""))
            SourceFileType = schemaValue
        Catch ex As Exception
            ' After a failure, only the file-type key is tried. If that also throws, the result is
            ' "".
            Try
                schemaValue = Fixeduptext(Getregistrysetting("FileConverterInFileType", ""))
                SourceFileType = schemaValue
                Exit Function
            Catch exx As Exception
            End Try
            SourceFileType = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when both converter paths are set, the output path matches the source XML
    ''' path, and the source type is "bk3". Any error returns False.
    ''' </summary>
    Public Function SourceHasNoCriticalPath() As Boolean
        Try
            Dim FC_In As String = Trim(Getregistrysetting("FileConverterIn", "") & "")
            Dim FC_Out As String = Trim(Getregistrysetting("FileConverterOut", "") & "")
            ' if not converting from or converting to files don't use FileConverter
            '  important not to use FileConverter unless reading from and writing to files
            If Len(FC_In) < 1 OrElse Len(FC_Out) < 1 Then
                Return False
            End If
            ' end of reading from and writing to files 

            Dim originalFilename As String = Trim(mXmlDetectedPath & "")
            ' A path detected during this load takes priority over the P6XMLFileName setting.
            If Len(originalFilename) < 1 Then
                originalFilename = Trim(Getregistrysetting("P6XMLFileName", "") & "")
            End If
            If Len(originalFilename) < 1 Then
                Return False
            End If
            ' Require that the user is converting the original XML file (for no change).

            If Not Fixeduptext(FC_Out) = Fixeduptext(originalFilename) Then
                Return False
            End If
            'End of converting the original XML file (for no change).

            Return SourceFileType() = "bk3"
        Catch
            ' if error just let this happen anyway, so there is no outside chance of a row crash.
            Return False
        End Try
    End Function

    ' File-converter conversion can write keys that cause PERT
    '    chart to interpret these later runs as file-converter conversion,
    '    so delete these keys as part of cleaning up after converting from P6 XML to
    '    PERT chart
    Public Sub ClearFileConverterKeys()
        ' All keys are saved inside one Try, so a failing save leaves every later key uncleared.
        Try
            'set XmlSchema to null
            Call Saveregistrysetting("XmlSchema", "")
            'set FileConverterIn to null
            Call Saveregistrysetting("FileConverterIn", "")
            'set FileConverterOut to null
            Call Saveregistrysetting("FileConverterOut", "")
            'set FileConverterInFileType to null
            Call Saveregistrysetting("FileConverterInFileType", "")
            'set FileConverterInXERProjID to null
            Call Saveregistrysetting("FileConverterInXERProjID", "")
            'set FileConverterDone to null for new project for simulation
            Call Saveregistrysetting("FileConverterDone", "0")
        Catch
        End Try
    End Sub

    ' Reset the >5-successor overflow counters.
    Public Sub ResetXmlSuccessorOverflow()
        mXmlSuccOver5 = 0
        mXmlSuccDropped = 0
        mXmlSuccNames = ""
    End Sub

    ' Record a task whose link count is >5: count the task, add the links above 5
    ' to the dropped total, and list the names of the first 8 such tasks.
    Public Sub NoteXmlSuccessorOverflow(taskname As String, actualcount As Integer)
        Try
            ' Five or fewer successors are not counted.
            If actualcount <= 5 Then Exit Sub
            mXmlSuccOver5 = mXmlSuccOver5 + 1
            ' A task with 7 successors adds 1 to mXmlSuccOver5 and 2 to mXmlSuccDropped.
            mXmlSuccDropped = mXmlSuccDropped + (actualcount - 5)
            ' Only the first 8 tasks are named, but the counts keep growing for every task past
            ' them.
            If mXmlSuccOver5 <= 8 Then
                Dim nm As String = Trim(taskname & "")
                ' A longer name is cut to 46 characters plus "...", so at most 49 characters.
                If Len(nm) > 46 Then nm = Left(nm, 46) & "..."
                ' Each entry ends with a new line, so the list can be shown as it stands.
                mXmlSuccNames = mXmlSuccNames & "    " & nm & "  (" & CStr(actualcount) & " successors)" & vbNewLine
            End If
        Catch ex As Exception
        End Try
    End Sub

End Module

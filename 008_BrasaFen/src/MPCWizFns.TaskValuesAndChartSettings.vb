' Helpers that read task values from Microsoft Project and set up a chart through the late-bound
' ObjMilestones object. They cover percent-complete and symbol text lookups, date checks, column
' and page-width setup, and counting the tasks to chart. Shared state lives in MPCWizMain (aliased
' st): the left and right column arrays, the page size, the task counter, the template name and
' registry-backed settings. Getcountoftasks resets and fills st.currenttask before it allocates
' task memory, and Setminpagewidth updates st.nextrightcolumn and st.pagesizex for later callers.
' Several routines catch exceptions and log them through Logerrormessage instead of passing them
' on.
Option Explicit On

Imports Microsoft.Office.Interop
Imports Microsoft.Win32

imports st = BrasaFen.MPCWizMain
imports sp = BrasaFen.MPCAltezo
imports mw = BrasaFen.MPCWizFns

Partial Public Module MPCWizFns

    ''' <summary>
    ''' Maps the configured field name to one task property and converts it to Double. The three
    ''' built-in percent fields each accept two spellings, "number1" to "number20" read the custom
    ''' Number fields, and any other name falls back to PercentComplete. If the read or the
    ''' conversion throws, the error is logged and 0 is returned.
    ''' </summary>
    Function Getpercentcompletevalue(refreshPercentCompleteField As String, tsk As MSProject.Task, Objproject As MSProject.Project, ObjMilestones As Object) As Double
        Dim percentcompletevalue As Double = CDbl(0)

        Try
            Select Case refreshPercentCompleteField
                Case "%complete", "percentcomplete"
                    percentcompletevalue = Smartobjecttostringtodouble2(tsk.PercentComplete)
                Case "physical%complete", "physicalpercentcomplete"
                    percentcompletevalue = Smartobjecttostringtodouble2(tsk.PhysicalPercentComplete)
                Case "%workcomplete", "percentworkcomplete"
                    percentcompletevalue = Smartobjecttostringtodouble2(tsk.PercentWorkComplete)
                Case "number1"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number1)
                Case "number2"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number2)
                Case "number3"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number3)
                Case "number4"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number4)
                Case "number5"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number5)
                Case "number6"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number6)
                Case "number7"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number7)
                Case "number8"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number8)
                Case "number9"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number9)
                Case "number10"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number10)
                Case "number11"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number11)
                Case "number12"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number12)
                Case "number13"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number13)
                Case "number14"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number14)
                Case "number15"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number15)
                Case "number16"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number16)
                Case "number17"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number17)
                Case "number18"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number18)
                Case "number19"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number19)
                Case "number20"
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.Number20)
                ' Unrecognised names, such as "text1", are read from PercentComplete rather than
                ' rejected.
                Case Else
                    percentcompletevalue = sp.Smartobjecttostringtodouble2(tsk.PercentComplete)
            End Select
        Catch ex As Exception
            Call mw.Logerrormessage("test", "tesete")
        End Try
        Return percentcompletevalue
    End Function

    Function SmarterIsDate(indate As String) As Boolean
        ' Defaults to True; only the checks below clear it. A string IsDate accepts returns True
        ' only when its year is from 1800 to 3333.
        SmarterIsDate = True
        If IsDate(indate) = True Then
            SmarterIsDate = True
            If DatePart("yyyy", indate) < 1800 Or DatePart("yyyy", indate) > 3333 Then SmarterIsDate = False
        Else
            Try
                ' Strings IsDate rejects are screened cheaply first: "na", "NA", empty, or fewer
                ' than seven characters (so "1/1/20" with six characters fails here).
                If indate = "na" Or indate = "NA" Or indate = "" Or Len(indate) < 7 Then
                    SmarterIsDate = False
                    Exit Function
                End If
                ' This string has year 0, which is outside the 1800 to 3333 range, so it is
                ' rejected directly instead of being converted.
                If indate = "12/31/0000" Then
                    SmarterIsDate = False
                    Exit Function
                End If
            Catch ex As Exception
                SmarterIsDate = False
                Call mw.Logerrormessage("E1", "SmarterIsDate: " & indate)
                Exit Function
            End Try

            ' The year test repeats the one in the IsDate branch; if DatePart cannot convert the
            ' string, the Catch returns False and logs the input.
            Try
                DatePart("yyyy", indate)
                If DatePart("yyyy", indate) < 1800 Or DatePart("yyyy", indate) > 3333 Then
                    SmarterIsDate = False
                End If
            Catch ex As Exception
                SmarterIsDate = False
                Call mw.Logerrormessage("E1", "SmarterIsDate: " & indate)
            End Try
        End If
    End Function
    ''' <summary>
    ''' Makes the chart page at least as wide as the visible columns: it sums the widths of left
    ''' columns 1-5 and right columns 11-15, adds five units of slop, and widens the page only when
    ''' it is too narrow, so the page never shrinks.
    ''' </summary>
    Sub Setminpagewidth(ObjMilestones As Object)
        Dim columnwidth As Double = 0
        Dim rightcolumnstartnumber As Integer
        Dim i As Integer
        Dim slop As Double = 5
        Dim testitemwidth As Double
        Dim globalphrase As String
        Dim globalphrasenew As String

        MPCWizMain.FNname = "setminpagewidth"
        Logthis("1", "setminpagewidth", ObjMilestones)
        Try
            columnwidth = 0
            For i = 1 To 5
                testitemwidth = st.Smartstringtodouble(ObjMilestones.getcolumnproperty(i, "width"))
                columnwidth = columnwidth + testitemwidth
            Next
            ' st.nextrightcolumn ends one past the last right column with a positive width; e.g.
            ' widths at 11 and 12 only give 13. If none is positive, the previous value is kept.
            For i = 11 To 15
                testitemwidth = st.Smartstringtodouble(ObjMilestones.getcolumnproperty(i, "width"))
                columnwidth = columnwidth + testitemwidth
                If testitemwidth > 0 Then st.nextrightcolumn = i + 1
            Next

            ' Fix the project page
            If columnwidth > 9 Then
                Dim testpagewidth As Double
                Dim newpagewidth As Double
                Dim newpageheight As Double
                Dim testpageheight As Double

                newpagewidth = columnwidth + slop

                ' Figure out what to do with the pagesize
                testpagewidth = 0
                testpageheight = 0
                ' If the page size cannot be read, both values stay 0, so the page is treated as
                ' too narrow and the height falls back to 8.5.
                Try
                    testpagewidth = st.Smartstringtodouble(ObjMilestones.getpagewidth)
                    testpageheight = st.Smartstringtodouble(ObjMilestones.getpageheight)
                Catch ex As Exception

                End Try
                If testpageheight < 1 Then testpageheight = 8.5

                If testpagewidth < newpagewidth Then
                    Call ObjMilestones.setpagesize(newpagewidth, testpageheight)
                    ' The global page width only grows, and the new value is stored in the
                    ' registry under "pagesizex" so later runs start from it.
                    If st.pagesizex < newpagewidth Then
                        st.pagesizex = newpagewidth

                        globalphrase = "pagesizex"
                        globalphrasenew = st.pagesizex
                        Call st.Saveregistrysetting(globalphrase, globalphrasenew)
                    End If
                End If
            End If
        Catch ex As Exception
            Call mw.Logerrormessage("E1", "setminpagewidth")
        End Try
    End Sub

    ''' <summary>
    ''' Strings that IsDate rejects are ignored silently; only a failure inside the chart object is
    ''' logged.
    ''' </summary>
    Sub SetTheCurrentDate(currentdatein As String, Objmilestones As Object)
        If IsDate(currentdatein) = True Then
            Try
                Call Objmilestones.setCurrentDate(currentdatein)
            Catch ex As Exception
                Call Logerrormessage("Exception: " & ex.Message, "SetTheCurrentDate")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Only the two earned-value SPI percentage-bar templates are affected. Column 2 is set up as
    ''' either a date field or a numeric "values" field, depending on st.spibartype, and
    ''' st.spibarstring is its tag.
    ''' </summary>
    Sub Getevspistuff(ObjMilestones As Object)
        MPCWizMain.FNname = "getevspistuff"

        Logthis("1", "getevspistuff", ObjMilestones)
        Try
            With ObjMilestones
                If st.ptemplatename = "evspipercentagebar" Or st.ptemplatename = "evspipercentagebar(timephased)" Then
                    If st.spibartype = "date" Then
                        Call .setcolumnproperty(2, "smartcolumn", "none")
                        Call .setcolumnproperty(2, "columnheadingline1", "Date")
                        Call .setcolumnproperty(2, "columnheadingline2", "Field")
                        Call .setcolumnproperty(2, "columntag", st.spibarstring)
                    Else
                        Call .setcolumnproperty(2, "smartcolumn", "values")
                        Call .setcolumnproperty(2, "columnheadingline1", "Number")
                        Call .setcolumnproperty(2, "columnheadingline2", "Field")
                        Call .setcolumnproperty(2, "columntag", st.spibarstring)
                    End If
                End If
            End With
        Catch ex As Exception
            Call mw.Logerrormessage("E1", "getevspistuff")
        End Try
    End Sub
    Sub Makenicknamestringfortag()
        ' A missing registry value reads as "none", which leaves the tag string empty.
        st.nicknameforbuild = st.Getregistrysetting("nicknameforbuild", "none")
        st.nicknamestringfortag = ""
        If st.nicknameforbuild <> "none" Then st.nicknamestringfortag = st.nicknameforbuild
    End Sub
    ''' <summary>
    ''' A field name of "none" gives an empty string. Otherwise the task value is read, and values
    ''' longer than one character are passed through FormatSymbolText. A result of exactly "NA"
    ''' becomes empty, and any exception returns whatever was built so far.
    ''' </summary>
    Function GetSymbolNoteorText(SymbolTextfield As String, tsk As MSProject.Task, Objproject As MSProject.Project, ObjMilestones As Object) As String
        Dim SymbolString As String = ""
        Try
            If SymbolTextfield <> "none" Then
                SymbolString = sp.GetTaskValue(tsk, SymbolTextfield, Objproject, ObjMilestones)
                If Len(SymbolString) > 1 Then SymbolString = mw.FormatSymbolText(SymbolString, SymbolTextfield)
            Else
                SymbolString = ""
            End If
            If SymbolString = "NA" Then SymbolString = ""
        Catch ex As Exception
        End Try
        GetSymbolNoteorText = SymbolString
    End Function

    Sub Checkfororspecialblankcolumns()
        Dim i As Integer
        ' "special" is matched in any case and replaced by "none", so those slots count as gaps in
        ' the compaction below.
        For i = 1 To 5
            If LCase(st.ColumnLeft(i)) = "special" Then st.ColumnLeft(i) = "none"
            If LCase(st.ColumnRight(i)) = "special" Then st.ColumnRight(i) = "none"
        Next
        ' Passes from slot 4 down to 1, repeated four times, so every gap closes; e.g.
        ' none,"Name",none,"Start" ends as "Name","Start",none,none. Entries of two characters or
        ' less are never moved.
        Dim pass As Integer
        For pass = 1 To 4
        For i = 4 To 1 Step -1
            If st.ColumnLeft(i) = "none" And st.ColumnLeft(i + 1) <> "none" And Len(st.ColumnLeft(i + 1)) > 2 Then
                st.ColumnLeft(i) = st.ColumnLeft(i + 1)
                st.ColumnLeft(i + 1) = "none"
            End If
            If st.ColumnRight(i) = "none" And st.ColumnRight(i + 1) <> "none" And Len(st.ColumnRight(i + 1)) > 2 Then
                st.ColumnRight(i) = st.ColumnRight(i + 1)
                st.ColumnRight(i + 1) = "none"
            End If
        Next
        Next
    End Sub
    ''' <summary>
    ''' Returns the label for symbology codes 1 to 11. Any other code, such as 0 or 12, returns the
    ''' code 1 label "Milestone: Finish".
    ''' </summary>
    Function Symbologystring(symbologyindex As Integer) As String

        Dim symbolinfo(15) As String

        MPCWizMain.FNname = "symbologystring"

        ' Symbol info

        symbolinfo(1) = "Milestone: Finish"
        symbolinfo(2) = "Milestone: Start"
        symbolinfo(3) = "Milestone: Start and Finish"
        symbolinfo(4) = "Milestones: S+F and BS+BF"
        symbolinfo(5) = "Bar: S+F"
        symbolinfo(6) = "Bar: BS+BF"
        symbolinfo(7) = "Bar: F with Slip"
        symbolinfo(8) = "Bars: S+F and BS+BF"
        symbolinfo(9) = "Bar: S+F with Status"
        symbolinfo(10) = "Bar: S+F with Slips"
        symbolinfo(11) = "Bar: BS+BF with Slips"
        If symbologyindex > 0 And symbologyindex < 12 Then
            Symbologystring = symbolinfo(symbologyindex)
        Else
            Symbologystring = "Milestone: Finish"
        End If
    End Function
    ''' <summary>
    ''' Counts the tasks that will be charted: non-empty tasks that are active and within the user
    ''' outline level. When SelectionFlag is longer than three characters, a task must also pass
    ''' TaskSelectFlag. The count is left in MPCWizMain.currenttask and returned.
    ''' </summary>
    Function Getcountoftasks(tasks As MSProject.Tasks, ObjProject As MSProject.Project, ObjMilestones As Object) As Integer
        st.currenttask = 0
        Logthis("1", "Getcountoftasks", ObjMilestones)

        MPCWizMain.FNname = "Getcountoftasks"
        Getcountoftasks = 0

        Dim tsk As MSProject.Task
        For Each tsk In tasks
            If tsk Is Nothing Then Continue For

            If Len(MPCWizMain.SelectionFlag) > 3 And TaskSelectFlag(tsk) = False Then Continue For
            If tsk.Active = False Then Continue For
            If tsk.OutlineLevel > MPCWizMain.useroutlinelevel Then Continue For
            MPCWizMain.currenttask = MPCWizMain.currenttask + 1

            ' Past 20000 counted tasks, the user is shown a message and Cleanupandend is called.
            If currenttask > 20000 Then
                ObjMilestones.DisplayMessageBox("Microsoft Project File Exceeds 20000 Tasks")
                Cleanupandend(ObjProject, ObjMilestones)
            End If
        Next tsk
        Getcountoftasks = MPCWizMain.currenttask

        ' Task storage is allocated only after the full count is known, then ".." is written to
        ' column 15 of the row numbered by the count and the display is refreshed. A count of 0
        ' skips all three steps.
        If MPCWizMain.currenttask > 0 Then
            Call AllocTaskMemory(MPCWizMain.currenttask, ObjMilestones)
            Call ObjMilestones.putcell(MPCWizMain.currenttask, 15, "..")
            Call ObjMilestones.refresh
        End If
    End Function


End Module

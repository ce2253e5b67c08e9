Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Public Module XLSCommonFunctions


    ' ---- Per-build sheet-values cache ----

    ' Synthetic field name used in the column dropdowns when no worksheet column
    ' has been picked as the group/collapse field.

#Disable Warning CA1707 ' Identifiers should not contain underscores

#Enable Warning CA1707 ' Identifiers should not contain underscores


    ' ---- Page tracking ----
#Disable Warning IDE1006
#Enable Warning IDE1006


    Public Function WrapNoteLines(ByVal symbolnotetoconvert As String) As String
        ' Breaks note lines longer than NoteLineLimit at the last space
        ' before the limit (or hard at the limit when there is no space).
        Dim source As String = If(symbolnotetoconvert, "")
        Try
            ' CRLF and lone CR are folded to LF first, so every line-ending style splits into the
            ' same lines.
            Dim lines As String() = source.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(New Char() {CChar(vbLf)})
            Dim needsWrap As Boolean = False
            Dim wrapped As List(Of String)
            For Each ln As String In lines
                If ln.Length > NoteLineLimit Then
                    needsWrap = True
                    Exit For
                End If
            Next
            ' Returning the source untouched keeps its original line endings. Only wrapped notes
            ' are rebuilt with CRLF.
            If Not needsWrap Then Return source

            wrapped = New List(Of String)
            For Each ln As String In lines
                Dim rest As String = ln
                Do While rest.Length > NoteLineLimit
                    ' LastIndexOf searches backward from index 145, so each chunk holds at most
                    ' 145 characters. For example, a 200-character line with its last early space
                    ' at index 100 becomes a 100-character line followed by the remaining 99
                    ' characters once the leading space is trimmed.
                    Dim cut As Integer = rest.LastIndexOf(" "c, NoteLineLimit)
                    ' A space at index 0, or no space at all, would give an empty chunk, so the
                    ' line is broken hard at the limit instead.
                    If cut < 1 Then cut = NoteLineLimit
                    wrapped.Add(rest.Substring(0, cut).TrimEnd())
                    rest = rest.Substring(cut).TrimStart()
                Loop
                wrapped.Add(rest)
            Next
            Return String.Join(vbCrLf, wrapped.ToArray())
        Catch
            Logerrormessage("E1", "WrapNoteLines")
            Return source
        End Try
    End Function

    Public Function Getformattedsymbolornotetext(ByVal nRow As Integer, ByRef whichvalue As String, ByVal ObjMilestones As Object, ByVal ws As Worksheet) As String
        Getformattedsymbolornotetext = ""
        Try
            ' A non-numeric whichvalue makes CInt throw, and any failure returns "".
            Getformattedsymbolornotetext = GetTaskValue(CInt(whichvalue), nRow, CStr(ObjMilestones), ws)
        Catch
        End Try
    End Function

    Public Sub LogInterfaceLine(ByVal text As String)
        ' Drops a banner/summary line into the milestones debug log.
        If objMilestonesTemp Is Nothing Then Return
        Try
            objMilestonesTemp.AddDebugLogEntry(Trim(If(text, "")))
        Catch
        End Try
    End Sub

    Private Function InterfaceTasksDrawn() As Integer
        ' A nonzero standard count takes precedence over the coded report items.
        If mStdDrawn > 0 Then Return mStdDrawn
        ' Otherwise the sum of the coded report items.
        Dim total As Integer = 0
        Try
            ' If mCodedRptItems is Nothing the loop throws, and the catch leaves the total at 0.
            For Each n In mCodedRptItems
                total += n
            Next
        Catch
        End Try
        Return total
    End Function

    Public Sub LogImportSummary()
        ' End-of-build banner: what workbook was bound to (and which sheet),
        ' what template was laid over it, and how many tasks the build
        ' imported.
        Try
            Dim xlfilename As String = Trim(Getregistrysetting("ExcelFileName", ""))
            If Len(xlfilename) < 1 Then xlfilename = "(workbook not recorded)"
            Dim wsname As String = ""
            ' The sheet name is optional, so a missing or unreachable CurrentWS just drops the
            ' bracketed suffix.
            Try : wsname = Trim(CurrentWS.Name) : Catch : End Try
            If Len(wsname) > 0 Then xlfilename = xlfilename & " [" & wsname & "]"
            Dim line As String = "Import started from " & xlfilename & _
                "." & "  Template used: " & Trim(ptemplatename)
            Dim rows As Integer = InterfaceTasksDrawn()
            ' A zero count leaves the task count out of the banner rather than reporting "0
            ' tasks".
            If rows > 0 Then
                line = line & ", " & rows & " tasks imported."
            Else
                line = line & "."
            End If
            If mBuildCancelled Then
                line = line & "  (canceled by the user)"
            End If
            LogInterfaceLine(line)
        Catch
        End Try
    End Sub

    Public Sub LogRefreshStart(ByVal chartfile As String)
        Try
            Dim cf As String = Trim(If(chartfile, ""))
            If Len(cf) < 1 Then cf = "(the open schedule)"
            Dim xlfilename As String = Trim(Getregistrysetting("ExcelFileName", ""))
            If Len(xlfilename) < 1 Then xlfilename = "(workbook not recorded)"
            LogInterfaceLine("Refresh of Milestones file name: " & cf & _
                " started using File name " & xlfilename)
        Catch
        End Try
    End Sub


    Public Sub Logthis(ByVal whattolog As String, ByVal functionX As String)
        ' Logging is silently skipped until the milestones object is set.
        If objMilestonesTemp Is Nothing Then Return
        Try
            objMilestonesTemp.AddDebugLogEntry(" logging: " & whattolog & " | fn: " & functionX)
        Catch
        End Try
    End Sub

    Public Sub SaveCustomConstructSettings()
        Dim tplist As String
        Dim datelist As String
        Dim text1list As String
        Dim text2list As String
        Dim text3list As String
        Dim textnotelist As String
        Dim levellist As String
        Dim pctcompletelist As String
        Dim f As Integer

        Dim sns As String  'sym notes


        tplist = CStr(CCSymShape(1))
        datelist = CCDateField(1)
        text1list = CCSymText1(1)
        text2list = CCSymText2(1)
        text3list = CCSymText3(1)
        textnotelist = CCSymbolNote(1)
        Dim CCbarstring As String

        levellist = CStr(CCLevel(1))
        sns = CStr(CCSymShowNote(1))
        pctcompletelist = CStr(CCPercentComplete(1))

        ' Len of Nothing is 0, so an unset field falls back to the default, as does any name
        ' shorter than three characters.
        If Len(PercentCompleteField) < 3 Then PercentCompleteField = "percentcomplete"
        ' comma separate each list.
        If datelist = "" Then datelist = "none"
        If text1list = "" Then text1list = "none"
        If text2list = "" Then text2list = "none"
        If text3list = "" Then text3list = "none"
        If textnotelist = "" Then textnotelist = "none"
        CCbarstring = CStr(CCBarType(1))
        ' Only indices 1 through 7 are written. Values must not contain commas, because the load
        ' splits each list on commas.
        For f = 2 To 7
            sns = sns & "," & CStr(CCSymShowNote(f))
            CCbarstring = CCbarstring & "," & CStr(CCBarType(f))
            pctcompletelist = pctcompletelist & "," & CStr(CCPercentComplete(f))
            levellist = levellist & "," & CStr(CCLevel(f))
            tplist = tplist & "," & CStr(CCSymShape(f))
            datelist = datelist & "," & CCDateField(f)
            text1list = text1list & "," & CCSymText1(f)
            text2list = text2list & "," & CCSymText2(f)
            text3list = text3list & "," & CCSymText3(f)
            textnotelist = textnotelist & "," & CCSymbolNote(f)
        Next



        Dim tmpCCSymFixed1List As String
        Saveregistrysetting("PercentCompleteFieldX", PercentCompleteField)
        Saveregistrysetting("CCSymShowNoteStringX", sns)
        Saveregistrysetting("CCPercentCompleteStringX", pctcompletelist)
        Saveregistrysetting("CCSymShapeStringX", tplist)
        Saveregistrysetting("CCDateFieldStringX", datelist)
        Saveregistrysetting("CCSymText1StringX", text1list)
        Saveregistrysetting("CCSymText2StringX", text2list)
        Saveregistrysetting("CCSymText3StringX", text3list)
        Saveregistrysetting("CCBarTypeStringX", CCbarstring)
        Saveregistrysetting("CCSymNoteSTringX", textnotelist)
        Saveregistrysetting("CCLevelStringX", levellist)

        tmpCCSymFixed1List = CStr(CCSymFixed1(1))
        For f = 2 To 7
            tmpCCSymFixed1List = tmpCCSymFixed1List & "," & CStr(CCSymFixed1(f))
        Next
        Saveregistrysetting("CCSymFixed1StringX", tmpCCSymFixed1List)
        For f = 1 To 7
            Saveregistrysetting("CCSymFixedText1_" & CStr(f) & "X", If(CCSymFixedText1(f), ""))
        Next
    End Sub

    Public Function Gettagvalue(ByRef whichtype As String) As String
        fnname = "gettagvalue"
        ' Nothing compares as "". Any value sorting below a space, such as an empty string or one
        ' starting with a control character, counts as none.
        If whichtype < " " Or whichtype = "none" Then
            Gettagvalue = ""
        Else
            Gettagvalue = whichtype
        End If
    End Function

    Public Function GetSymbolTagString(ByVal uniqueidstring As String, ByVal datetype As String, ByVal SymbolTextfield As String, ByVal SymbolTextfield2 As String, ByVal SymbolTextfield3 As String, ByVal symbolnotefield As String) As String

        ' builds a string used to tag symbols (so they can be recreated if needed.)
        GetSymbolTagString = ""
        Try
            ' Trim covers only the id and date part, and a space stays before the last comma. For
            ' example, ("A1","start","x","none","","note") gives "A1,start,x,, ,note" before
            ' FixedUpText.
            GetSymbolTagString = FixedUpText(Trim(uniqueidstring & "," & datetype & ",") & Gettagvalue(SymbolTextfield) & "," & Gettagvalue(SymbolTextfield2) & "," & Gettagvalue(SymbolTextfield3) & " ," & Gettagvalue(symbolnotefield))
        Catch
            Logerrormessage("E1", "GetSymbolTagString")
        End Try

    End Function

    Public Sub Getcustomconstructsettings()
        fnname = "getcustomconstructsettings"
        Logthis("1", "getcustomconstructsettings")

        Dim starryret As String()
        Dim datelist As String
        Dim text1list As String
        Dim text2list As String
        Dim text3list As String
        Dim textnotelist As String
        Dim tplist As String
        Dim barlist As String
        Dim levellist As String
        Dim sns As String
        Dim pctcomplete As String
        Dim upbnd As Integer
        Dim f As Integer
        Dim tmpFieldValString As String

        PercentCompleteField = Getregistrysetting("PercentCompleteFieldX", "percentcomplete")
        sns = Getregistrysetting("CCSymShowNoteStringX", "0,0,0,0,0,0,0")
        pctcomplete = Getregistrysetting("CCPercentCompleteStringX", "0,0,0,0,0,0,0")
        tplist = Getregistrysetting("CCSymShapeStringX", "3,4,5,6,5,6,7")
        levellist = Getregistrysetting("CCLevelStringX", "6,6,6,6,6,6,6,6,6,6")
        datelist = Getregistrysetting("CCDateFieldStringX", "0,0,0,0,0,0,0")
        text1list = Getregistrysetting("CCSymText1StringX", "0,0,0,0,0,0,0")
        text2list = Getregistrysetting("CCSymText2StringX", "0,0,0,0,0,0,0")
        text3list = Getregistrysetting("CCSymText3StringX", "0,0,0,0,0,0,0")
        textnotelist = Getregistrysetting("CCSymNoteSTringX", "0,0,0,0,0,0,0")
        ' The default has only six entries, so index 7 keeps whatever it held before.
        barlist = Getregistrysetting("CCBarTypeStringX", "1,0,3,0,5,0")

        'now extract the values for arrays.
        'sets the returned value to a string array.
        starryret = Split(tplist, ",")
        'Extracts the upper bound of the array and assigns it to upbnd.
        upbnd = UBound(starryret)
        ' Up to nine entries land in indices 1 through 9, so every CC array needs an upper bound
        ' of at least 9. The level default's ten entries fill 1 through 9.
        If upbnd > 8 Then upbnd = 8
        ' A list with no comma has an upper bound of 0 and is skipped entirely, leaving the array
        ' unchanged. Only the CCSymFixed1 list below accepts a single entry.
        If upbnd > 0 Then
            For f = 0 To upbnd
                'assigns value to an element in the array.
                CCSymShape(f + 1) = CInt(starryret(f))
                If (CCSymShape(f + 1) < 0) Or (CCSymShape(f + 1) > 64) Then CCSymShape(f + 1) = 1
            Next
        End If

        starryret = Split(sns, ",")
        upbnd = UBound(starryret)
        If upbnd > 8 Then upbnd = 8
        If upbnd > 0 Then
            For f = 0 To upbnd
                'assigns value to an element in the array.
                CCSymShowNote(f + 1) = CInt(starryret(f))
                If (CCSymShowNote(f + 1) < 0) Or (CCSymShowNote(f + 1) > 1) Then CCSymShowNote(f + 1) = 0
            Next
        End If

        'sets the returned value to a string array.
        starryret = Split(pctcomplete, ",")
        'Extracts the upper bound of the array and assigns it to upbnd.
        upbnd = UBound(starryret)
        If upbnd > 8 Then upbnd = 8
        If upbnd > 0 Then
            For f = 0 To upbnd
                'assigns value to an element in the array.
                CCPercentComplete(f + 1) = CInt(starryret(f))
            Next
        End If

        starryret = Split(datelist, ",")
        upbnd = UBound(starryret)
        If upbnd > 8 Then upbnd = 8
        If upbnd > 0 Then
            For f = 0 To upbnd
                'assigns value to an element in the array.
                CCDateField(f + 1) = starryret(f)
            Next
        End If

        starryret = Split(levellist, ",")
        upbnd = UBound(starryret)
        If upbnd > 8 Then upbnd = 8
        If upbnd > 0 Then
            For f = 0 To upbnd
                'assigns value to an element in the array.
                CCLevel(f + 1) = CInt(starryret(f))
            Next
        End If

        starryret = Split(textnotelist, ",")
        upbnd = UBound(starryret)
        If upbnd > 8 Then upbnd = 8
        If upbnd > 0 Then
            For f = 0 To upbnd
                'assigns value to an element in the array.
                CCSymbolNote(f + 1) = starryret(f)
            Next
        End If

        starryret = Split(text1list, ",")
        upbnd = UBound(starryret)
        If upbnd > 8 Then upbnd = 8
        If upbnd > 0 Then
            For f = 0 To upbnd
                'assigns value to an element in the array.
                CCSymText1(f + 1) = starryret(f)
            Next
        End If

        tmpFieldValString = Getregistrysetting("CCSymFixed1StringX", "0,0,0,0,0,0,0")
        starryret = Split(tmpFieldValString, ",")
        upbnd = UBound(starryret)
        If upbnd > 8 Then upbnd = 8
        ' Resetting first means a shorter saved list leaves the remaining slots at 0 and "", not
        ' at values from an earlier load.
        For f = 1 To 7
            CCSymFixed1(f) = 0
            CCSymFixedText1(f) = ""
        Next
        ' Unlike the other lists, this one uses >= 0, so a single entry is read. Entries past 7
        ' are ignored.
        If upbnd >= 0 Then
            For f = 0 To upbnd
                'assigns value to an element in the array.
                If (f + 1) <= 7 Then CCSymFixed1(f + 1) = SmartStringToInt(starryret(f), 0)
            Next
        End If
        For f = 1 To 7
            CCSymFixedText1(f) = Getregistrysetting("CCSymFixedText1_" & CStr(f) & "X", "")
        Next

        starryret = Split(text2list, ",")
        upbnd = UBound(starryret)
        If upbnd > 8 Then upbnd = 8
        If upbnd > 0 Then
            For f = 0 To upbnd
                'assigns value to an element in the array.
                CCSymText2(f + 1) = starryret(f)
            Next
        End If

        starryret = Split(text3list, ",")
        upbnd = UBound(starryret)
        If upbnd > 8 Then upbnd = 8
        If upbnd > 0 Then
            For f = 0 To upbnd
                'assigns value to an element in the array.
                CCSymText3(f + 1) = starryret(f)
            Next
        End If

        starryret = Split(barlist, ",")
        upbnd = UBound(starryret)
        If upbnd > 8 Then upbnd = 8
        If upbnd > 0 Then
            For f = 0 To upbnd
                'assigns value to an element in the array.
                CCBarType(f + 1) = CInt(starryret(f))
                If (CCBarType(f + 1) < 0) Or (CCBarType(f + 1) > 32) Then CCBarType(f + 1) = 1
            Next
        End If

    End Sub

#Disable Warning BC42040 ' Function 'Saveregistrysetting' has 'ByRef' parameters but no XML comments that explains what happens to the parameter values when the function returns.
    Public Sub Saveregistrysetting(ByRef keyname As String, ByRef valtosave As String)
        Try
            If Not valtosave Is Nothing Then
                ' SaveSetting stores under the current user's VB and VBA Program
                ' Settings\milestones\cyvovex. Nothing is saved as an empty string.
                SaveSetting("milestones", "cyvovex", keyname, valtosave)
            Else
                SaveSetting("milestones", "cyvovex", keyname, "")
            End If
        Catch
        End Try
    End Sub
#Enable Warning BC42040 ' Function 'Saveregistrysetting' has 'ByRef' parameters but no XML comments that explains what happens to the parameter values when the function returns.

#Disable Warning BC42040 ' Function 'Deleteregistrysetting' has 'ByRef' parameters but no XML comments that explains what happens to the parameter values when the function returns.
    Public Sub Deleteregistrysetting(ByRef keyname As String)
        Try
            fnname = "deleteregistrysetting"
            ' DeleteSetting throws when the key is absent; the catch makes deleting a missing key
            ' a no-op.
            DeleteSetting("milestones", "cyvovex", keyname)
        Catch
        End Try
    End Sub
#Enable Warning BC42040 ' Function 'Deleteregistrysetting' has 'ByRef' parameters but no XML comments that explains what happens to the parameter values when the function returns.

    Public Function InputBoxOnForm(ByVal prompt As String, ByVal title As String,
          ByVal defaultresponse As String, ByVal ownerform As System.Windows.Forms.Form) As String
        Dim resultText As String = ""
        Try
            Using dlg As New System.Windows.Forms.Form()
                dlg.Text = title
                dlg.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
                dlg.MinimizeBox = False
                dlg.MaximizeBox = False
                dlg.ShowInTaskbar = False
                dlg.ClientSize = New System.Drawing.Size(400, 132)

                Dim lbl As New System.Windows.Forms.Label
                lbl.SetBounds(12, 12, 376, 32)
                lbl.Text = prompt

                Dim txt As New System.Windows.Forms.TextBox
                txt.SetBounds(12, 52, 376, 22)
                txt.Text = defaultresponse

                Dim okButton As New System.Windows.Forms.Button
                okButton.SetBounds(222, 92, 80, 26)
                okButton.Text = "OK"
                okButton.DialogResult = System.Windows.Forms.DialogResult.OK

                Dim cancelButton As New System.Windows.Forms.Button
                cancelButton.SetBounds(308, 92, 80, 26)
                cancelButton.Text = "Cancel"
                cancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel

                dlg.Controls.Add(lbl)
                dlg.Controls.Add(txt)
                dlg.Controls.Add(okButton)
                dlg.Controls.Add(cancelButton)
                ' Enter maps to OK and Esc to Cancel.
                dlg.AcceptButton = okButton
                dlg.CancelButton = cancelButton

                Dim haveOwner As Boolean = False
                Try
                    ' The owner is used only if it exists, is not disposed and is visible.
                    ' IsDisposed is checked before Visible is read.
                    haveOwner = (ownerform IsNot Nothing) AndAlso Not ownerform.IsDisposed AndAlso ownerform.Visible
                Catch
                End Try

                If haveOwner Then
                    ' Modal to the owner form, centered on it.
                    dlg.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
                    XLSTheme.Apply(dlg)
                    ' Cancel, closing the dialog, and OK with an empty box all return "", so
                    ' callers cannot tell them apart.
                    If dlg.ShowDialog(ownerform) = System.Windows.Forms.DialogResult.OK Then
                        resultText = txt.Text
                    End If
                Else
                    ' No owner / not visible yet: fall back to a topmost
                    ' screen-center modal.
                    dlg.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                    dlg.TopMost = True
                    XLSTheme.Apply(dlg)
                    If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        resultText = txt.Text
                    End If
                End If
            End Using
        Catch
            Logerrormessage("E1", "InputBoxOnForm")
            Return ""
        End Try
        Return resultText
    End Function

    Public Sub Shownewform(ByVal newformname As System.Windows.Forms.Form, ByRef oldform As System.Windows.Forms.Form)
        fnname = "shownewform"
        Logthis("1", "shownewform")

        If newformname.Name = "frmFinalOptions" Then
        End If

        Try
            ' The old form's position is carried over so the new form opens at the same spot.
            If oldform.Left <> Milesxpos Then Milesxpos = SmarterC1INT(oldform.Left)
            If oldform.Top <> Milesypos Then Milesypos = SmarterC1INT(oldform.Top)
            If newformname.Visible = False Then
                newformname.Visible = True
            End If

            ' Only X and Y are specified, so the zero width and height are ignored and the form
            ' keeps its size.
            newformname.SetBounds(SmarterC1INT(Milesxpos), SmarterC1INT(Milesypos), 0, 0,
                            System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
            newformname.BringToFront()
            ' The new form is shown and placed before the old one is hidden.
            oldform.Visible = False
            newformname.TopMost = True
            newformname.Enabled = True
        Catch
            Logerrormessage("E1", "shownewform")
        End Try
    End Sub

    Public Function SmarterC1INT(ByVal stringin As VariantType) As Integer
        SmarterC1INT = 0
        Try
            ' Input that is not numeric returns 0.
            If IsNumeric(stringin) Then SmarterC1INT = CInt(stringin)
        Catch
        End Try
    End Function

    Public Sub NoteUsedRangeStart(ByVal rng As Object)
        Try
            mUsedRangeFirstCol = rng.Column
        Catch
            mUsedRangeFirstCol = 1
        End Try
        ' The start column falls back to 1 if the range has no Column or reports one below 1, so
        ' BlankHeaderName never offsets below column A.
        If mUsedRangeFirstCol < 1 Then mUsedRangeFirstCol = 1
    End Sub

    ' Generated header name ("Column " plus the Excel column letters) for a
    ' column whose header cell is blank.
    Public Function BlankHeaderName(ByVal WhichColumn As Integer) As String
        ' Column letters are bijective base 26, offset by the used range's first column. With the
        ' range starting at column 1, WhichColumn 28 gives "AB"; with it starting at column C,
        ' WhichColumn 1 gives "C".
        Dim num As Integer = mUsedRangeFirstCol + WhichColumn - 1
        Dim letters As String = ""
        Do While num > 0
            letters = Chr(65 + (num - 1) Mod 26) & letters
            num = (num - 1) \ 26
        Loop
        Return "Column " & letters
    End Function

    Public Function GetFieldName(ByVal WhichColumn As Integer) As String

        If WhichColumn = 0 Then Return "none"
        ' Sentinel for the "(Excel row groups)" dropdown entry.
        If WhichColumn = -1 Then Return XLSRowGroupsName
        ' Fast path: when the worksheet values are cached for the whole build,
        ' the header row comes from the cache -- no COM access at all.
        If mSheetCacheActive AndAlso WhichColumn >= 1 AndAlso WhichColumn <= mCacheCols Then
            Dim cv1 As String = CacheCellText(1, WhichColumn)
            If Len(Trim(cv1)) < 1 Then Return BlankHeaderName(WhichColumn)
            Return cv1
        End If
        ' Side effect: this replaces the module-level CurrentWS and CurrentRange.
        CurrentWS = WorkingSheet()
        CurrentRange = RetrieveRange()
        ' This default holds if reading the cell throws. An empty cell converts to "" and gets a
        ' generated name.
        GetFieldName = "none"  'so even if there is a problem, field name exists (and when user clicks it will gracefully change to none.
        Try
            GetFieldName = CStr(CurrentRange.Cells(1, WhichColumn).value)
            If Len(Trim(GetFieldName)) < 1 Then GetFieldName = BlankHeaderName(WhichColumn)
        Catch
        End Try
    End Function

    Public Sub PageTrackingReset()
        ' Called at the start of a build/rerun so the page counter starts clean.
        mPageLinesPerPage = 0
        mPageShowing = 0
    End Sub

#Disable Warning IDE1006
    Public Sub SetTheCurrentPage(ByVal CurrentRow As Integer)
        Dim CurrentPage As Integer, tpage As Integer
        ' objMilestonesTemp must be set, since this With block has no Nothing check.
        With objMilestonesTemp
            ' Lines per page is read off the COM object only once per build
            ' rather than on every single row.
            If mPageLinesPerPage < 1 Then mPageLinesPerPage = SmartStringToInt(.getlinesperpage(), 10)
            ' Rows map to pages by integer division. With 10 lines per page, rows 0 to 9 are page
            ' 1 and row 25 is page 3.
            tpage = Fix(CurrentRow / mPageLinesPerPage) + 1
            ' Most rows don't start a new page; only ask for the current
            ' page when this row's page is beyond the one already showing.
            If tpage > mPageShowing Then
                CurrentPage = SmartStringToInt(.getcurrentpage(), 1)
                ' The page only moves forward; an earlier row never sets the page back.
                If tpage > CurrentPage Then
                    .setcurrentpage(tpage)
                    CurrentPage = tpage
                End If
                mPageShowing = CurrentPage
            End If
        End With
    End Sub
#Enable Warning IDE1006

    ' ---- Stopwatch lap tracking ----
#Disable Warning IDE1006, BC42504, BC42105, BC42106
#Enable Warning BC42504, BC42105, BC42106
    Private Sub Lap(ByRef bucket As Long)
        Dim t As Long = mSwBuild.ElapsedTicks
        ' Each lap adds the ticks since the previous lap to its bucket and moves the mark, so
        ' consecutive laps never count the same time twice.
        bucket += (t - mLapAt)
        mLapAt = t
    End Sub

    Private Function LapSeconds(ByVal ticks As Long) As String
        ' The invariant culture always uses "." as the decimal point. For example, 25,000,000
        ' ticks at a frequency of 10,000,000 gives "2.5 s".
        Return (ticks / System.Diagnostics.Stopwatch.Frequency).ToString("0.0", System.Globalization.CultureInfo.InvariantCulture) & " s"
    End Function
#Enable Warning IDE1006
End Module

' Helpers that read task fields from a worksheet row into shared module variables, convert cell
' text to dates and numbers in the current culture, and read registry settings under a fixed
' application and section. They also track which schedule template is loaded and clean up
' temporary image files in the temp directory. Most of them drive the COM object held in
' objMilestonesTemp, which GetMilestones creates once and reuses; Logerrormessage writes to that
' object's debug log and does nothing until the object exists. Getfields relies on the column
' indexes (iStartDate and the rest), CurrentRange and the optional sheet cache already being set,
' and reads every field through GetTaskValue.
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.Win32
Imports System.Drawing
Imports ExcelWizControls

Partial Public Module XLSCommonFunctions

    ''' <summary>
    ''' Sets the three CurrentCoded values for a code. A positive index from GetCurrentCodeIndex
    ''' selects entries from the coded lookup arrays. Otherwise six fixed codes map to 1 through 6
    ''' in all three values, and any other code leaves the previous values untouched. Spreadsheetrow
    ''' is not read.
    ''' </summary>
    Sub GetCurrentCoded(Code As String, Spreadsheetrow As Integer)
        Dim rcheck As Integer = GetCurrentCodeIndex(Code)
        Try
            If rcheck > 0 Then
                CurrentCodedRownumber = codedmilestonesrow(rcheck)
                CurrentCodedSymbologytype = codedsymbology(rcheck)
                CurrentCodedToolboxrow = codedtoolboxrow(rcheck)
            Else
                Select Case Code
                    Case "aaaa"
                        CurrentCodedRownumber = 1
                        CurrentCodedSymbologytype = 1
                        CurrentCodedToolboxrow = 1
                    Case "bbbb"
                        CurrentCodedRownumber = 2
                        CurrentCodedSymbologytype = 2
                        CurrentCodedToolboxrow = 2
                    Case "cccc"
                        CurrentCodedRownumber = 3
                        CurrentCodedSymbologytype = 3
                        CurrentCodedToolboxrow = 3
                    Case "dddd"
                        CurrentCodedRownumber = 4
                        CurrentCodedSymbologytype = 4
                        CurrentCodedToolboxrow = 4
                    Case "eeee"
                        CurrentCodedRownumber = 5
                        CurrentCodedSymbologytype = 5
                        CurrentCodedToolboxrow = 5
                    Case "ffff"
                        CurrentCodedRownumber = 6
                        CurrentCodedSymbologytype = 6
                        CurrentCodedToolboxrow = 6
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Formats the value as month/day/year; if Format throws, the empty string is returned instead.
    ''' </summary>
    Function GetDate(instring As Object) As String
        Dim newdate As String = ""
        Try

            newdate = Format(instring, "MM/dd/yyyy")
            Return newdate
        Catch ex As Exception
            Return newdate
        End Try
    End Function

    ''' <summary>
    ''' Loads one row into the shared task variables. Most reads sit in their own Try so one bad
    ''' cell does not stop the rest. The baseline, actual and DateN reads share one Try, so a
    ''' failure there leaves the later ones holding the previous row's values. The text block
    ''' behaves the same way.
    ''' </summary>
    Sub Getfields(CurrentRow As Integer, ws As Excel.Worksheet)
        mIconTaskIndex = CurrentRow
        Try
            UniqueIDV = GetTaskValue(iUniqueID, CurrentRow, "string", ws)
        Catch ex As Exception
        End Try

        Try
            StartDateV = GetTaskValue(iStartDate, CurrentRow, "date", ws)
        Catch ex As Exception
        End Try

        Try
            FinishDateV = GetTaskValue(iFinishDate, CurrentRow, "date", ws)
        Catch ex As Exception
        End Try

        Try
            TaskNameV = GetTaskValue(iTaskName, CurrentRow, "string", ws)
        Catch ex As Exception
        End Try

        Try
            PercentCompleteV = CType(GetTaskValue(iPercentComplete, CurrentRow, "double", ws), Double)
        Catch ex As Exception
        End Try

        Try
            OutlineLevelV = CType(GetTaskValue(iOutlineLevel, CurrentRow, "number", ws), Integer)
        Catch ex As Exception
        End Try
        ' When the sheet uses Excel row grouping, the group level overrides the outline level read
        ' from the column.
        If (XLSUsingRowGroups() = True) Then OutlineLevelV = XLSRowGroupLevel(CurrentRow)

        Try
            BaselineStartV = GetTaskValue(iBaselineStart, CurrentRow, "date", ws)
            BaselineFinishV = GetTaskValue(iBaselineFinish, CurrentRow, "date", ws)
            ActualStartV = GetTaskValue(iActualStart, CurrentRow, "date", ws)
            ActualFinishV = GetTaskValue(iActualFinish, CurrentRow, "date", ws)
            Date1V = GetTaskValue(iDate1, CurrentRow, "date", ws)
            Date2V = GetTaskValue(iDate2, CurrentRow, "date", ws)
            Date3V = GetTaskValue(iDate3, CurrentRow, "date", ws)
            Date4V = GetTaskValue(iDate4, CurrentRow, "date", ws)
            Date5V = GetTaskValue(iDate5, CurrentRow, "date", ws)
        Catch ex As Exception
        End Try

        Try
            GroupCodeV = XLSCodeValueForRow(CurrentRow)
        Catch ex As Exception
        End Try
        Try

            StartTextLine1 = GetTaskValue(iStartText1, CurrentRow, "string", ws)
            ' Blank cells become empty strings so later text handling never sees whitespace or
            ' Nothing.
            If IsBlank(StartTextLine1) Then StartTextLine1 = ""

            StartTextLine2 = GetTaskValue(iStartText2, CurrentRow, "string", ws)
            If IsBlank(StartTextLine2) Then StartTextLine2 = ""

            StartTextLine3 = GetTaskValue(iStartText3, CurrentRow, "string", ws)
            If IsBlank(StartTextLine3) Then StartTextLine3 = ""

            StartNote = WrapNoteLines(GetTaskValue(iStartNote, CurrentRow, "string", ws))
            If IsBlank(StartNote) Then StartNote = ""

            FinishTextLine1 = GetTaskValue(iFinishText1, CurrentRow, "string", ws)
            If IsBlank(FinishTextLine1) Then FinishTextLine1 = ""

            FinishTextLine2 = GetTaskValue(iFinishText2, CurrentRow, "string", ws)
            If IsBlank(FinishTextLine2) Then FinishTextLine2 = ""

            FinishTextLine3 = GetTaskValue(iFinishText3, CurrentRow, "string", ws)
            If IsBlank(FinishTextLine3) Then FinishTextLine3 = ""

            FinishNote = WrapNoteLines(GetTaskValue(iFinishNote, CurrentRow, "string", ws))
            If IsBlank(FinishNote) Then FinishNote = ""

            ' In text-only roadmap mode, only the first start line and the two notes are kept.
            If RoadmapTextOnly() Then
                StartTextLine2 = ""
                StartTextLine3 = ""
                FinishTextLine1 = ""
                FinishTextLine2 = ""
                FinishTextLine3 = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a date only when its year is from 1800 to 3333. Strings that IsDate rejects get
    ''' further checks: "na", "NA", empty, shorter than 7 characters and "12/31/0000" give False
    ''' without parsing. Anything else is passed to DatePart, and a throw there is logged and gives
    ''' False. For example, "1/1/1750" passes IsDate but fails the year test.
    ''' </summary>
    Function SmarterIsDate(indate As String, ObjMilestones As Object) As Boolean
        Dim isDateReturn As Boolean

        ' IsDate succeeding returns True here only when the year is from 1800 to 3333.
        isDateReturn = True
        ' DatePart is called on the string in each comparison, so the year is parsed twice.
        If IsDate(indate) = True Then
            isDateReturn = True
            If DatePart("yyyy", indate) < 1800 Or DatePart("yyyy", indate) > 3333 Then isDateReturn = False
        Else
            Try
                'isdate("na") = true but it just takes part of the date values 
                If indate = "na" Or indate = "NA" Or indate = "" Or Len(indate) < 7 Then
                    isDateReturn = False
                    Return isDateReturn
                ElseIf indate = "12/31/0000" Then
                    isDateReturn = False
                    Return isDateReturn
                End If
            Catch ex As Exception
                isDateReturn = False
                Call Logerrormessage("E1", "SmarterIsDate: " & indate)
                Return isDateReturn
            End Try

            '1803 -LEAVE in these debug lines as long as isDate fails on some systems

            Try
                DatePart("yyyy", indate)
                If DatePart("yyyy", indate) < 1800 Or DatePart("yyyy", indate) > 3333 Then
                    isDateReturn = False
                    Return isDateReturn
                End If
            Catch ex As Exception
                isDateReturn = False
                Call Logerrormessage("E1", "SmarterIsDate: " & indate)
                Return isDateReturn
            End Try
        End If
        Return isDateReturn
    End Function
    ''' <summary>
    ''' Keeps at most two decimal places by cutting the string, not rounding, then swaps "." for the
    ''' culture's decimal separator before converting. "12.3456" has the dot at position 3, and 5
    ''' &lt; 7, so it becomes "12.34" and then "12,34" where the separator is a comma. "12." becomes
    ''' "12". Any conversion failure is logged and returns -1, so -1 cannot be told apart from a
    ''' real value of -1.
    ''' </summary>
    Function Smartstringtodouble(instringx As String) As Double
        Dim instring As String
        Dim strpos As Integer
        Dim Numdecchar As String
        Dim ImportNumber As Double
        Try
            Numdecchar = Getnumberdecimalseparator()
            fnname = "smartstringtodouble"

            instring = instringx
            'Remove long tail values, cut to 2 decimal places
            strpos = InStr(instringx, ".")
            If Not (strpos = 0) Then
                strpos = InStr(instringx, ".")
                If strpos = Len(instringx) Then
                    'if last char is a decimal - strip it
                    instring = Left(instring, strpos - 1)
                Else
                    'strip to 2 decimal places, round low
                    If (strpos + 2) < Len(instringx) Then
                        instring = Left(instring, strpos + 2)
                    End If
                End If
                instring = Replace(instring, ".", Numdecchar)
            End If
            ImportNumber = CType(instring, Double)
            Return ImportNumber
        Catch ex As Exception
            Logerrormessage("SmartStringtoDouble Function caught an error converting: " & instringx, "smartstringtodouble")
            Return -1
        End Try
    End Function


    ''' <summary>
    ''' Does nothing until GetMilestones has created the COM object, and swallows errors from the
    ''' log call itself.
    ''' </summary>
    Sub Logerrormessage(param1 As String, param2 As String)
        If objMilestonesTemp Is Nothing Then Exit Sub
        Try
            objMilestonesTemp.AddDebugLogEntry(" logging: " & param1 & " " & param2)
        Catch ex As Exception
        End Try
    End Sub

    Function Getnumberdecimalseparator() As String
        Getnumberdecimalseparator = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    End Function

    ''' <summary>
    ''' Usable means a whole number from 3 to 20. Nothing or non-numeric text converts to 0 and
    ''' fails, as does "25".
    ''' </summary>
    Function CodeLengthValueIsUsable(v As String) As Boolean
        Dim n As Integer = SmartStringToInt(If(v, ""), 0)
        If n < 3 Then Return False
        If n > 20 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Records the template path and the target object so TemplateNeedsLoading can skip a reload of
    ''' the same template.
    ''' </summary>
    Sub NoteTemplateLoaded(path As String, into As Object)
        mSchedTemplatePath = If(path, "")
        mSchedTemplateInto = into
    End Sub

    Sub ForgetLoadedTemplate()
        mSchedTemplatePath = ""
        mSchedTemplateInto = Nothing
    End Sub

    ''' <summary>
    ''' Needs a reload when nothing is recorded, when the normalized paths differ, or when the
    ''' target object is not the same instance. FixedUpText lowercases and strips spaces, so "C:\My
    ''' Plan.mlg" matches "c:\myplan.MLG".
    ''' </summary>
    Function TemplateNeedsLoading(path As String, into As Object) As Boolean

        ' Not loaded yet? -- needs it
        If Len(Trim(If(mSchedTemplatePath, ""))) < 1 Then Return True

        ' Not the same file and sheet? -- needs it
        If FixedUpText(If(path, "")) <> FixedUpText(mSchedTemplatePath) _
           Or mSchedTemplateInto Is Nothing _
           Or mSchedTemplateInto IsNot into Then Return True

        ' Already open
        Return False

    End Function

    ''' <summary>
    ''' Creates the COM object only once; later calls reuse it. If creation fails, the user sees a
    ''' message and objMilestonesTemp stays Nothing, so callers must check it.
    ''' </summary>
    Sub GetMilestones()
        If objMilestonesTemp Is Nothing Then
            StartupTrace("GetMilestones: CreateObject(Milestones)")
            Try
                objMilestonesTemp = CreateObject("Milestones")
            Catch ex1 As Exception
                objMilestonesTemp = Nothing
                Logerrormessage("E1 - CreateObject", "GetMilestones")
            End Try
            If objMilestonesTemp Is Nothing Then
                Try
                    DoStandardMessageBox(MilestonesUnavailableMessage)
                Catch ex As Exception
                End Try
            Else
                StartupTrace("GetMilestones: object made; activate")
                Try
                    objMilestonesTemp.activate()
                    Try
                        ' Maximizing has its own Try so a failure there does not skip the colour
                        ' and column setup that follows.
                        objMilestonesTemp.maximizewindow()
                    Catch exg As Exception
                    End Try
                    objMilestonesTemp.allcolorsarergb()
                    objMilestonesTemp.use20columns()
                Catch ex As Exception
                    Call Logerrormessage("E2 - setup", "GetMilestones")
                End Try
                StartupTrace("GetMilestones: done")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the display text of a cell, with a column index below 1 meaning "not mapped" and
    ''' giving "". WhichRow is offset by one into CurrentRange, and the sheet cache uses the same
    ''' offset. The cache is used only when the cell lies inside its bounds; otherwise the range is
    ''' read live.
    ''' </summary>
    Function GetTaskValue(WhichValue As Integer, WhichRow As Integer, WhichFormat As String, ws As Excel.Worksheet) As String
        Dim inputfield As String
        Dim trimfield As String
        Dim tryagain As Object
        Dim cacheRow As Integer

        If WhichValue < 1 Then
            GetTaskValue = ""
            Exit Function
        End If

        If mSheetCacheActive Then
            cacheRow = WhichRow + 1
            If cacheRow >= 1 AndAlso cacheRow <= mCacheRows AndAlso WhichValue >= 1 AndAlso WhichValue <= mCacheCols Then
                GetTaskValue = CacheCellText(cacheRow, WhichValue)
                Exit Function
            End If
        End If

        inputfield = CurrentRange.Cells(WhichRow + 1, WhichValue).text
        trimfield = Trim(If(inputfield, ""))

        If Len(trimfield) > 0 Then
            ' Text made only of "#" is what Excel shows when a value is too wide for its column,
            ' so the underlying Value is read and converted to a string instead.
            If trimfield.Replace("#", "") = "" Then
                Try
                    tryagain = CurrentRange.Cells(WhichRow + 1, WhichValue).Value
                    If Not (tryagain Is Nothing) Then
                        inputfield = CType(tryagain, String)
                    End If
                Catch ex As Exception
                End Try
            End If
        End If

        Return inputfield
    End Function


    ''' <summary>
    ''' Returns the stored value as an integer. Non-numeric text gives 1 through SmartStringToInt's
    ''' default, not the passed default.
    ''' </summary>
    Public Function Getregistrysettinginteger(ByRef keyname As String, ByRef defaultvalue As String) As Integer
        fnname = "getregistrysetting"
        Dim strregistry As String
        Dim ireturnvalue As Integer = 0
        ' GetSetting reads the per-user Visual Basic program-settings area of the registry and
        ' returns defaultvalue when the key is absent.
        strregistry = GetSetting("milestones", "cyvovex", keyname, defaultvalue)
        Try
            ireturnvalue = SmartStringToInt(strregistry, 1)
        Catch ex As Exception
            Logerrormessage("E1", "Getregistrysettinginteger")
        End Try
        Return ireturnvalue
    End Function

    ''' <summary>
    ''' Compares the lowercased extension, so "Plan.MLR" counts and a path with no extension does
    ''' not.
    ''' </summary>
    Public Function IsMilestonesChartPath(path As String) As Boolean
        Try
            Dim ext As String = LCase(System.IO.Path.GetExtension(Trim(If(path, ""))))
            If ext = ".mlr" Then Return True    ' MILESTONES REPORTS
            If ext = ".mlq" Then Return True    ' MILESTONES QUEUE
            If ext = ".mlp" Then Return True    ' MILESTONES PDF (SCHEDULE PRINTING)
            If ext = ".mlj" Then Return True    ' MILESTONES JOB
            If ext = ".mlh" Then Return True    ' MILESTONES MSH TRANSFER
            If ext = ".mlg" Then Return True    ' MILESTONES TEMPLATE
        Catch ex As Exception
        End Try
        Return False
    End Function

    Public Function Getregistrysetting(ByRef keyname As String, Optional ByRef defaultvalue As String = "") As String
        fnname = "getregistrysetting"
        Getregistrysetting = GetSetting("milestones", "cyvovex", keyname, defaultvalue)
    End Function

    ''' <summary>
    ''' Text that IsNumeric rejects returns defaultreturn. Accepted text is converted with rounding,
    ''' so "3.7" gives 4. Values outside the Integer range throw, are logged, and return the
    ''' default.
    ''' </summary>
    Public Function SmartStringToInt(stringin As String, defaultreturn As Integer) As Integer
        Dim returnvalue As Integer
        returnvalue = defaultreturn
        Try
            If IsNumeric(stringin) Then returnvalue = CType(stringin, Integer)
        Catch extab As Exception
            Call Logerrormessage("1", "  SmartStringToInt")
        End Try
        SmartStringToInt = returnvalue
    End Function

    ''' <summary>
    ''' Normalizes text for comparison by lowercasing and removing spaces.
    ''' </summary>
    Public Function FixedUpText(ByRef instring As String) As String
        fnname = "FixedUpText"
        FixedUpText = instring
        Try
            FixedUpText = LCase(instring)
            FixedUpText = Replace(FixedUpText, " ", "")

        Catch ex As Exception
            Call Logerrormessage("E1", "FixedUpText")
        End Try
    End Function

    ''' <summary>
    ''' The temp file name is used only to find the temp directory. Kill with a wildcard throws when
    ''' nothing matches, and a successful first block returns at once. The per-file deletions below
    ''' therefore run only after that block throws.
    ''' </summary>
    Sub KillTempFiles()
        Dim inputfield As String

        fnname = "KillTempFiles"
        Dim temppath As String = MakeTempFileName("txt")
        inputfield = ""
        Try
            With My.Computer.FileSystem.GetFileInfo(temppath)
                Dim originaldir As String = .DirectoryName
                Dim originalFilename As String = .Name
                inputfield = originaldir & "\*.emf"
                Kill(inputfield)
                inputfield = originaldir & "\*bit*.bmp"
                Kill(inputfield)
            End With
            Return
        Catch ex As Exception
            Logerrormessage("E2", "KillTempFiles " & inputfield)
        End Try

        If temppath <> Nothing Then
            Dim i As Integer
            Dim skipCombo As Boolean = False
            ' Each loop stops at its first failed deletion. A failed connector deletion also skips
            ' the combo deletions.
            For i = 1 To 62
                Try
                    Dim pcr As FileInfo = My.Computer.FileSystem.GetFileInfo(SymbolBitmapNames(i))
                    pcr.Delete()
                Catch ex As Exception
                    Exit For
                End Try
            Next i
            For i = 1 To 32
                Try
                    Dim pcr As FileInfo = My.Computer.FileSystem.GetFileInfo(ConnectorBitmapNames(i))
                    pcr.Delete()
                Catch ex As Exception
                    skipCombo = True
                    Exit For
                End Try
            Next i
            If Not skipCombo Then
                For i = 1 To 32
                    Try
                        Dim pcr As FileInfo = My.Computer.FileSystem.GetFileInfo(ComboBitmapNames(i))
                        pcr.Delete()
                    Catch ex As Exception
                        Exit For
                    End Try
                Next i
            End If
        End If
        Try
            ' Last wildcard pass over the temp-directory bitmaps, with any error ignored.
            With My.Computer.FileSystem.GetFileInfo(temppath)
                Dim originaldir As String = .DirectoryName
                Dim originalFilename As String = .Name
                ' delete the bitmap files
                inputfield = originaldir & "\bit*.tmp.bmp"
                Kill(inputfield)
            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the COM object exists, then stores the combo bitmap names that KillTempFiles
    ''' later deletes. An error is logged and ends the loops, leaving later entries unfilled.
    ''' </summary>
    Sub Getbitmapnames()
        fnname = "getbitmapnames"
        GetMilestones()

        Try
            For i = 1 To 32
                ComboBitmapNames(i) = objMilestonesTemp.GetComboBitmap(i)
            Next
            For i = 1 To 64
                ' returns a value of 1 for good and 0 for not good
                Dim goodData As Integer = CType(objMilestonesTemp.gettoolboxsymbolproperty(i, "verticallevel2"), Integer)
            Next i
        Catch ex As Exception
            Logerrormessage("E1", "getbitmapnames")
            Return
        End Try
    End Sub

End Module

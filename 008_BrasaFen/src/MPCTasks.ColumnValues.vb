' Writes one task's values into a milestones chart object, one cell per column. For each of
' columns 1 to 20 it reads the column's tag, asks GetTaskValue for the matching task value and
' stores it through PutTaggedCell. PutTaggedCell stores a number instead of text when the column
' is marked as a values column. When useColumnCache is set, tags and values flags are kept in
' module arrays until ColumnSetupCacheReset clears them. For non-resource tasks a color code is
' then put in column 11.
Imports Microsoft.Office.Interop.MSProject
Imports System.Globalization
Partial Public Module MPCTasks


    ''' <summary>
    ''' Returns the first symbol index from 1 to numbsymbs whose "symboltag" contains ",start", or 0
    ''' when none matches or a lookup throws, since 0 is assigned before the loop.
    ''' </summary>
    Public Function GetStartSymbolIndex(ByRef target As Integer, ByRef numbsymbs As Integer, ObjMilestones As Object) As Integer
        '   gets the index to the start symbol
        FNname = "GetStartSymbolIndex"
        Logthis("1", "GetStartSymbolIndex", ObjMilestones)
        Dim i As Integer
        Dim symbolprops As String
        Try
            GetStartSymbolIndex = 0
            For i = 1 To numbsymbs
                symbolprops = ObjMilestones.getsymbolproperty(target, i, "symboltag")
                ' InStr must be above 1, so ",start" has to follow at least one character:
                ' "ms,start" gives 3 and matches, but a tag beginning with ",start" gives 1 and is
                ' skipped.
                If InStr(1, symbolprops, ",start") > 1 Then
                    GetStartSymbolIndex = i
                    Exit For
                End If
            Next i
        Catch ex As Exception
            Logerrormessage("E1", "GetStartSymbolIndex")
        End Try
    End Function
    ''' <summary>
    ''' Clears slots 0 to 20 even though the column loops only use 1 to 20, and also resets
    ''' mLoopLinesPerPage.
    ''' </summary>
    Public Sub ColumnSetupCacheReset()
        Dim colIx As Integer
        For colIx = 0 To 20
            mColTagKnown(colIx) = False
            mColTag(colIx) = ""
            mColValuesKnown(colIx) = False
            mColIsValues(colIx) = False
        Next
        mLoopLinesPerPage = 0
    End Sub
    Private Function SecondsText(sw As Diagnostics.Stopwatch) As String
        Return sw.Elapsed.TotalSeconds.ToString("0.0", CultureInfo.InvariantCulture) & " s"
    End Function
    ''' <summary>
    ''' The values flag is cached only when useColumnCache is set and col is 1 to 20. If the
    ''' property lookup throws, the column is treated as plain text and nothing is cached, so the
    ''' lookup is tried again on the next call.
    ''' </summary>
    Public Sub PutTaggedCell(ObjMilestones As Object, taskno As Integer, col As Integer, cellstring As String, Optional useColumnCache As Boolean = False) ' Converts to a double if it's a value column
        Dim IsValuesColumn As Boolean = False
        Dim canCacheColumn As Boolean = (useColumnCache AndAlso col >= 1 AndAlso col <= 20)
        If canCacheColumn AndAlso mColValuesKnown(col) Then
            IsValuesColumn = mColIsValues(col)
        Else
            Try
                ' Appending "" turns a Nothing result into an empty string, and the trim and
                ' lower-casing let " Values " match too.
                IsValuesColumn = LCase(Trim(CStr(ObjMilestones.getcolumnproperty(col, "SmartColumn")) & "")) = "values"
                If canCacheColumn Then
                    mColIsValues(col) = IsValuesColumn
                    mColValuesKnown(col) = True
                End If
            Catch ex As Exception
            End Try
        End If

        If IsValuesColumn Then
            Dim tempText As String = Trim(cellstring & "")
            Dim valueOut As Double
            If Len(tempText) > 0 Then
                ' Parsing uses the current culture, so in en-US "1,234.5" is stored as 1234.5.
                ' Blank text or text that fails to parse falls through and is stored as the
                ' original string.
                If Double.TryParse(tempText, NumberStyles.Any, CultureInfo.CurrentCulture, valueOut) Then
                    ObjMilestones.putcell(taskno, col, valueOut)
                    Exit Sub
                End If
            End If
        End If

        ObjMilestones.putcell(taskno, col, cellstring)
    End Sub
    Public Sub PutOutColumnValues(ByRef taskin As Microsoft.Office.Interop.MSProject.Task, ByRef taskno As Integer, ObjProject As Microsoft.Office.Interop.MSProject.Project, ObjMilestones As Object, Optional useColumnCache As Boolean = False)
        Dim returnstuff As String
        Dim cc As Integer
        Dim ndxcolumn As Integer
        errortext = "Start"
        errortext = "taskno: " & taskno
        ndxcolumn = 0
        FNname = "PutOutColumnValues"
        With ObjMilestones
            For cc = 1 To 20
                Try
                    Dim colTag As String
                    ' Once a tag is cached it is reused until ColumnSetupCacheReset runs, even if
                    ' the chart's columns change in between.
                    If useColumnCache AndAlso mColTagKnown(cc) Then
                        colTag = mColTag(cc)
                    Else
                        colTag = .getcolumnproperty(cc, "ColumnTag")
                        If useColumnCache Then
                            mColTag(cc) = colTag
                            mColTagKnown(cc) = True
                        End If
                    End If
                    ' An empty tag leaves the column untouched.
                    If colTag > "" Then
                        errortext = "column 1, taskno: " & currentrow & " columnleft1: " & ColumnLeft(1)
                        returnstuff = GetTaskValue(taskin, colTag, ObjProject, ObjMilestones) 'row left to get value+
                        ' Tags "leave" and "special" still call GetTaskValue, but the result is
                        ' not written to the cell.
                        If colTag <> "leave" And colTag <> "special" Then
                            PutTaggedCell(ObjMilestones, taskno, cc, returnstuff, useColumnCache)
                        End If

                        ndxcolumn = ndxcolumn + 1
                    End If
                Catch ex As Exception
                End Try

            Next cc
        End With
        ' Resource rows skip the indicator column.
        If majortypestring <> "resource" Then PutOutSpecialIndicatorColumns(taskin, taskno, ObjMilestones) 'no special charting for resources

        errortext = "finish"
    End Sub
    Public Sub PutOutSpecialIndicatorColumns(ByRef taskin As Microsoft.Office.Interop.MSProject.Task, ByRef taskno As Integer, ObjMilestones As Object)
        Dim taskid As String
        Dim cv As Double
        Dim ontime As Boolean
        Dim colorsq As Boolean
        Dim colortype As String
        taskid = ""
        Try
            taskid = taskin.UniqueID
        Catch ex As Exception

        End Try
        Try
            ontime = True
            colorsq = True
            FNname = "PutOutSpecialIndicatorColumns"
            ' A string cost variance is taken as 0, so it counts as not over cost.
            If LCase(TypeName(taskin.CostVariance)) = "string" Then
                cv = 0
            Else
                cv = Smartobjecttostringtodouble2(taskin.CostVariance)
            End If
        Catch ex As Exception
            Logerrormessage("E1 - " & taskno & " uniqueid: " & taskid, "PutOutSpecialIndicatorColumns")
        End Try
        Try
            Dim finishvar As Double
            If TypeName(taskin.FinishVariance) <> "string" Then finishvar = Smartobjecttostringtodouble2(taskin.FinishVariance)
            ' ontime starts True and only pjLate sets it False.
            If taskin.Status = PjStatusType.pjOnSchedule Then ontime = True
            If taskin.Status = 0 Then ontime = True
            If taskin.Status = PjStatusType.pjLate Then ontime = False
            If taskin.Status = PjStatusType.pjFutureTask Then ontime = True
            ' Any positive cost variance marks the task as over cost.
            If cv > 0 Then
                colorsq = False
            End If
            ' Color codes: 4 means 100% complete, 1 means on time and not over cost, 2 means late
            ' but not over cost, 3 means late and over cost. On time but over cost keeps the
            ' default of 2. Example: 50% complete, pjLate, cv 0 gives "2".
            If ptemplatename = "costandschedulestoplight" Then
                colortype = "2"
                If taskin.PercentComplete = 100 Then
                    colortype = "4"
                Else
                    If colorsq And ontime Then
                        colortype = "1"
                    End If
                    If Not ontime And colorsq Then
                        colortype = "2"
                    End If
                    If (Not ontime And Not colorsq) Then
                        colortype = "3"
                    End If
                End If
                ObjMilestones.putcell(taskno, 11, colortype)
            End If
        Catch ex As Exception
            Logerrormessage("E2 - task:" & taskno, "PutOutSpecialIndicatorColumns")
        End Try
    End Sub

End Module

' Sets up value sets and up to two data graphs, plus the status date, on a late-bound chart
' object, taking each choice from stored settings read through Getregistrysetting. It also turns
' raw cells of the percent-complete column into 0–100 values, remembering per column whether that
' column holds fractions. The remaining functions sort a template key, after FixedUpText, into
' rendering rules such as forced symbology, baseline handling and coded finish formats.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports System.Windows.Forms

Partial Public Module XLSCommonFunctions

    ''' <summary>
    ''' Value sets 1–3 feed graph 1 and 4–6 feed graph 2, and only those whose mStdVSChartCol entry
    ''' is at least 1 are set up. Each one gets a name, type, colour and pattern, then joins its
    ''' graph. Nothing happens unless objms exists, the build came from the wizard and
    ''' mStdAnyValueSets is set.
    ''' </summary>
    Public Sub ApplyDataGraphs(objms As Object)


        If objms Is Nothing Then Exit Sub

        If BuildCameFromWizard() = False Then Exit Sub
        If mStdAnyValueSets = False Then Exit Sub

        Try
            Try
                ' A failure here is ignored, so the value-set setup below still runs.
                objms.allcolorsarergb()
            Catch ex As System.Exception

            End Try
            ' Counts of value sets added per graph, indexed 1 and 2; element 0 is unused.
            Dim numvs(2) As Integer


            Dim i As Integer
            Dim vstouse As Integer
            Dim graphtouse As Integer
            Dim savevaluesetno As Integer

            For vstouse = 1 To 6
                savevaluesetno = mStdVSChartCol(vstouse)
                If savevaluesetno >= 1 Then
                    Dim xlsvs As String = "xlsvs" & vstouse
                    Dim vsname As String = Trim(Getregistrysetting(xlsvs, "none") & "")
                    If vstouse <= 3 Then
                        graphtouse = 1
                    Else
                        graphtouse = 2
                    End If
                    objms.setvaluesetname(vstouse, vsname)
                    objms.setvaluesetproperty(vstouse, "type", "3")
                    objms.setvaluesetproperty(vstouse, "Type3Column", savevaluesetno)
                    objms.setvaluesetproperty(vstouse, "show", "numericoff")

                    ' This second "show" call comes after numericoff. A stored cumulative flag of
                    ' 1 turns the cumulative graph on, and any other value turns it off.
                    objms.setvaluesetproperty(vstouse, "show", If(Getregistrysettinginteger("xlsvscum" & vstouse, "0") = 1, "graphcumulativeon", "graphcumulativeoff"))
                    objms.setvaluesetproperty(vstouse, "linecolor", DataGraphColorFor(vstouse))
                    Dim graphtypesetting As String = Getregistrysetting("xlsgraph" & graphtouse & "type", "line")
                    Dim graphtype As String = FixedUpText(graphtypesetting)
                    ' The graph's type setting picks the pattern kind: "bar" or "widebar" selects
                    ' bar patterns, and anything else selects line types.
                    Dim usebars As Boolean = If(graphtype = "bar" OrElse graphtype = "widebar", True, False)
                    Dim sKey As String = PatternSettingKey(vstouse, usebars)

                    Dim npat As Integer = Getregistrysettinginteger(sKey, "0")
                    ' A stored pattern of 0 or less leaves the object's default pattern in place.
                    If npat >= 1 Then
                        objms.setvaluesetproperty(vstouse, If(usebars, "barpattern", "linetype"), npat)
                    End If
                    ' The first value set added to a graph clears that graph's earlier list. For
                    ' example, if only sets 2 and 5 have columns, set 2 clears graph 1 and sets
                    ' numvs(1) to 1, and set 5 clears graph 2.
                    If numvs(graphtouse) = 0 Then
                        objms.setdatagraphproperty(graphtouse, "clearvaluesets", 0)
                    End If
                    objms.setdatagraphproperty(graphtouse, "includevalueset", vstouse)
                    numvs(graphtouse) = numvs(graphtouse) + 1
                End If
            Next

            ' With no value set in use, the date alignment, the graph properties and the overlay
            ' are all left untouched.
            If numvs(1) < 1 AndAlso numvs(2) < 1 Then Exit Sub


            Dim alignment As String = Trim(Getregistrysetting("xlsvsalignment", "Monthly") & "")
            If Len(alignment) > 0 Then
                objms.setvaluesetdatealignment(alignment)
            End If


            For i = 1 To 2
                If numvs(i) >= 1 Then
                    ' Only graphs that received at least one value set are configured. Both Y-axis
                    ' bounds and the increment are set to 0.
                    objms.setdatagraphproperty(i, "showgraph", If(Getregistrysettinginteger("xlsshowgraph" & i, "0") = 1, "on", "off"))
                    objms.setdatagraphproperty(i, "linebar", Getregistrysetting("xlsgraph" & i & "type", "line"))
                    ' Val turns a non-numeric height setting into 0; it does not fall back to the
                    ' 1.5 default.
                    objms.setdatagraphproperty(i, "height", Val(Getregistrysetting("xlsgraph" & i & "height", "1.5")))
                    objms.setdatagraphproperty(i, "LowY", 0)
                    objms.setdatagraphproperty(i, "HighY", 0)
                    objms.setdatagraphproperty(i, "IncY", 0)
                End If
            Next

            ' Past the check above, the overlay flag is written to graph 1 even if graph 1 itself
            ' holds no value sets.
            objms.setdatagraphproperty(1, "OverlayGraph2", Getregistrysettinginteger("xlsvsoverlay", "0"))

        Catch ex As System.Exception
            ' An exception here leaves objms partly configured, with the steps before the failure
            ' already applied.
            Logerrormessage("E1", "ApplyDataGraphs")
        End Try
    End Sub


    Public Sub ApplyStatusDate(objms As Object)
        Try

            If objms Is Nothing Then Exit Sub
            Dim statusdatestring As String = Trim(Getregistrysetting("exstatusdate", "") & "")
            ' A blank or unparsable stored date leaves the object's current date unchanged.
            If Len(statusdatestring) < 1 Then Exit Sub
            If IsDate(statusdatestring) = False Then Exit Sub
            objms.setcurrentdate(FormatTheDateString(objms, CDate(statusdatestring)))

        Catch ex As System.Exception
            Logerrormessage("E1", "ApplyStatusDate")
        End Try
    End Sub

    ''' <summary>
    ''' The canonical major type from FormXLSWizardChartType is tried first, and any exception from
    ''' it is ignored. After that, a prefix test decides, so a key such as "evtracking" counts as
    ''' earned value.
    ''' </summary>
    Public Function IsEarnedValueTemplate(templatekey As String) As Boolean
        Dim tKey As String = FixedUpText(templatekey & "")
        If Len(tKey) < 1 Then Return False
        Try
            Dim canonical As String = FormXLSWizardChartType.MajorTypeFor(tKey)
            If FixedUpText(canonical) = "earnedvalue" Then Return True
        Catch
        End Try
        Return tKey.StartsWith("earnedvalue") OrElse tKey.StartsWith("ev")
    End Function

    ''' <summary>
    ''' Returns -1 when the column is invalid, the cell is non-numeric, or the value falls outside
    ''' 0–100. In a fraction column, 0.45 becomes 45 and 1 becomes 100; in any column, 150 gives -1.
    ''' </summary>
    Public Function PercentCompleteFor(sheetcol As Integer, sheetrow As Integer) As Double
        If sheetcol < 1 Then Return -1
        Try
            Dim ptxt As String = GetTaskValue(sheetcol, sheetrow, "double", CurrentWS)
            If IsNumeric(ptxt) = False Then Return -1
            Dim pval As Double = CDbl(ptxt)
            If pval > 0 AndAlso pval <= 1 AndAlso PercentColumnIsFraction(sheetcol) Then
                pval *= 100
            End If
            If pval < 0 OrElse pval > 100 Then Return -1
            Return pval
        Catch ex As Exception
            Logerrormessage("E1", "PercentCompleteFor")
            Return -1
        End Try
    End Function

    Public Function PercentColumnIsFraction(sheetcol As Integer) As Boolean
        If sheetcol < 1 Then Return False
        ' The first call for a column runs the scan, and later calls reuse the stored answer from
        ' mPctFraction.
        If mPctFraction Is Nothing Then mPctFraction = New Dictionary(Of Integer, Boolean)


        Dim existing As Boolean
        If mPctFraction.TryGetValue(sheetcol, existing) Then Return existing

        Dim detected As Boolean = ScanPercentColumnForFractions(sheetcol)
        mPctFraction(sheetcol) = detected
        Return detected
    End Function

    Private Function ScanPercentColumnForFractions(sheetcol As Integer) As Boolean
        Try

            ' Task rows run from 1 to Lastrow - 1. The number format for task row r is read from
            ' row r + 1 of CurrentRange.
            Dim LastCellRow As Integer = Lastrow - 1

            Dim scanned As Integer = 0
            For r As Integer = 1 To LastCellRow
                ' The first pass looks at no more than five non-blank cells. A percent sign in any
                ' of their number formats marks the whole column as fractional.
                If scanned >= 5 Then Exit For
                If Len(Trim(GetTaskValue(sheetcol, r, "double", CurrentWS) & "")) < 1 Then Continue For
                scanned += 1


                Dim nf As String = ""
                Try
                    nf = CStr(CurrentRange.Cells(r + 1, sheetcol).NumberFormat) & ""
                Catch
                End Try
                If InStr(nf, "%") > 0 Then Return True
            Next


            ' The second pass strips "%" and checks every numeric value. Any value above 1 means
            ' the column is not fractional, and at least one value in (0, 1] means it is. For
            ' example, 0.2 and 0.75 give True, 0.2 and 50 give False, and all zeros give False.
            Dim anyallowed As Boolean = False
            For r As Integer = 1 To LastCellRow
                Dim raw As String = Trim(Replace(GetTaskValue(sheetcol, r, "double", CurrentWS) & "", "%", ""))
                If Len(raw) < 1 Then Continue For
                If IsNumeric(raw) = False Then Continue For
                Dim v As Double = CDbl(raw)
                If v > 1 Then Return False
                If v > 0 Then anyallowed = True
            Next
            Return anyallowed
        Catch ex As System.Exception
            Logerrormessage("E1", "ScanPercentColumnForFractions")
            Return False
        End Try
    End Function


    Public Function ColumnCellText(sheetcol As Integer, sheetrow As Integer) As String
        If sheetcol >= 1 AndAlso sheetcol = iPercentComplete Then
            Dim pResult As Double = PercentCompleteFor(sheetcol, sheetrow)
            ' Math.Round rounds halves to even by default, so 42.5 shows as "42". A -1 result
            ' falls through to the cell's plain string.
            If pResult >= 0 Then Return CStr(Math.Round(pResult))
        End If
        Return GetTaskValue(sheetcol, sheetrow, "string", CurrentWS)
    End Function

    Public Function EarnedValuePercentFor(sheetrow As Integer) As Double

        ' If mEVPercentCol is below 1, this returns -1.
        Return PercentCompleteFor(mEVPercentCol, sheetrow)
    End Function

    Public Function ForcedSymbologyFor(templatekey As String) As String

        Dim tkey As String = FixedUpText(templatekey & "")
        ' Keys not listed here return an empty string.
        Select Case tkey
            Case "wallsizedgantt", "roadmap", "basicgantt7"

                Return "ganttbars-currentandbaseline"
            Case "finishdates"

                Return "milestones-finishdates"
            Case "finishdatesrolledup"
                Return "milestones-finishdatesleafonly"
            Case "basicgantt6"

                Return "ganttbars-cyclingrows"
            Case "basicgantt3", "basicgantt4", "basicgantt8"

                Return "ganttbars-current"
            Case "finishvsbaseline"

                Return "milestones-finishvsbaseline"
            Case "statuscodedfinishdates"

                Return "milestones-finishstatuscoded"
            Case "keydates"

                Return "milestones-keydates"
            Case "presentationtimeline", "birdsonthewire"

                Return "summary-presentationtimeline"
            Case "statuscoloredbarchart"

                Return "ganttbars-current"
            Case Else
                Return ""
        End Select
    End Function

    ' Gantt templates that have both current and baseline info.

    Public Function IsGanttWithBaselineTemplate(templatekey As String) As Boolean
        ' basicgantt8 counts here, although ForcedSymbologyFor gives it "ganttbars-current".
        Dim tkey As String = FixedUpText(templatekey & "")
        If tkey = "wallsizedgantt" OrElse _
            tkey = "roadmap" OrElse _
            tkey = "basicgantt7" OrElse tkey = "basicgantt8" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function SummaryBaselineSuppressed(templatekey As String) As Boolean
        Dim tkey As String = FixedUpText(templatekey & "")
        ' Only basicgantt8 returns True here.
        If tkey = "basicgantt8" Then
            Return True
        Else
            Return False
        End If
    End Function


    Public Function RoadmapTextOnly() As Boolean

        ' A coded build (iCoded = 1) returns False at once. Otherwise the result comes from the
        ' global ptemplatename, not from a parameter.
        If iCoded = 1 Then Return False
        Dim tkey As String = FixedUpText(ptemplatename & "")
        Return tkey = "roadmap" OrElse tkey = "basicgantt3"
    End Function


    Public Function CodedSimpleFinishFormat(templatekey As String) As Boolean
        Dim tkey As String = FixedUpText(templatekey & "")
        ' These four keys return True, and every other key returns False.
        If tkey = "codedfinishdates" OrElse _
           tkey = "finishdatesscattered" OrElse _
           tkey = "birdsonthewire" OrElse _
           tkey = "codedpresentationtimeline" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsFundingDashboardTemplate(templatekey As String) As Boolean
        ' The key must match exactly once FixedUpText has been applied.
        Return (FixedUpText(templatekey & "") = "projectfundingdashboard")
    End Function

    Public Function IsStatusColoredBarChartTemplate(templatekey As String) As Boolean
        Return (FixedUpText(templatekey & "") = "statuscoloredbarchart")
    End Function

End Module

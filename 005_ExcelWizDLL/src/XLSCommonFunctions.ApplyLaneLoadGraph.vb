' Builds a per-day load graph on a late-bound chart object, with one line per code ("lane"), but
' only when the active template is the lane load template. It scans every spreadsheet row and
' reads each row's start and finish dates from the shared fields that Getfields fills in. Each row
' adds either a count of one or the value of a registry-chosen column, spread evenly over the days
' it spans and summed by code and day. Codes with any load are then mapped in code-index order, up
' to the lane limit, onto numbered value sets. Each set is named, coloured from its code and
' filled with daily values keyed by M/d/yyyy strings. Most chart calls sit in their own Try so
' that one failing call does not stop the rest.
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Module XLSCommonFunctions

    Public Sub ApplyLaneLoadGraph(ByVal objms As Object)
        If objms Is Nothing Then
            Return
        End If

        ' The comparison trims and ignores case, and appending "" turns a Nothing template name
        ' into an empty string.
        Select Case LCase(Trim((ptemplatename & "")))
            Case XLSLaneLoadTemplate
                Try
                    Dim setfield As String
                    ' The registry chooses the load basis and falls back to the count constant.
                    ' When the basis is the count, or the named column cannot be found,
                    ' basiscolumn stays 0 and each row adds 1 per day.
                    setfield = Getregistrysetting("swimlaneloadfield", XLSLaneLoadCount)
                    If (setfield Is Nothing) Then setfield = ""
                    setfield = Trim(setfield)
                    Dim basiscolumn As Integer
                    basiscolumn = 0
                    If Len(setfield) > 0 AndAlso LCase(setfield) <> LCase(XLSLaneLoadCount) Then
                        basiscolumn = FindSpreadsheetColumn(setfield)
                        If basiscolumn < 1 Then
                            Logerrormessage("lane load column not found: " & setfield & " -- graphing the count of orders instead", "ApplyLaneLoadGraph")
                        End If
                    End If

                    ' Maps a code index to a table of date to summed load for that code.
                    Dim laneload As New Dictionary(Of Integer, Dictionary(Of Date, Double))
                    Dim ordercount As Integer = 0
                    For rn = 1 To Lastrow
                        Dim currentcode As String
                        currentcode = Trim((XLSCodeValueForRow(rn) & ""))
                        ' Rows with no code, or with a code that GetCurrentCodeIndex does not
                        ' resolve to 1 or more, add nothing to the graph.
                        If Len(currentcode) < 1 Then Continue For
                        Dim codeindex As Integer = GetCurrentCodeIndex(currentcode)
                        If codeindex < 1 Then Continue For

                        ' Getfields must run first because StartDateV and FinishDateV are shared
                        ' values that it fills for row rn.
                        Getfields(rn, CurrentWS)
                        If Not IsDate(StartDateV) Then Continue For
                        Dim ItemStartDate As Date = CDate(StartDateV).Date
                        Dim ItemFinishDate As Date
                        ' A missing finish date, or one before the start, makes the row a
                        ' single-day item.
                        If Not IsDate(FinishDateV) Then ItemFinishDate = ItemStartDate Else ItemFinishDate = CDate(FinishDateV).Date
                        If ItemFinishDate < ItemStartDate Then ItemFinishDate = ItemStartDate
                        ' The span is inclusive: a start of 3/1 and a finish of 3/3 give 3 days,
                        ' so a basis value of 90 adds 30 to each of those days.
                        Dim totaldays As Integer = CInt((ItemFinishDate - ItemStartDate).TotalDays) + 1
                        Dim counttoadd As Double = 1
                        If basiscolumn >= 1 Then
                            counttoadd = Smartstringtodouble(GetTaskValue(basiscolumn, rn, "string", CurrentWS)) / totaldays
                            ' A row whose basis value is 0 is skipped and is not counted in
                            ' ordercount.
                            If counttoadd = 0 Then Continue For
                        End If

                        If Not laneload.ContainsKey(codeindex) Then
                            laneload(codeindex) = New Dictionary(Of Date, Double)
                        End If
                        Dim dt As Date = ItemStartDate
                        Do While dt <= ItemFinishDate
                            If laneload(codeindex).ContainsKey(dt) Then
                                laneload(codeindex)(dt) += counttoadd
                            Else
                                laneload(codeindex)(dt) = counttoadd
                            End If
                            dt = dt.AddDays(1)
                        Loop
                        ordercount += 1
                    Next rn
                    If ordercount < 1 Then Exit Select

                    ' These arrays are indexed from 1 up to the lane limit, and slot 0 is left
                    ' unused. enabled holds the code index for each lane, and laneorders holds
                    ' that code's daily loads.
                    Dim enabled(XLSLaneLoadMaxLanes) As Integer
                    Dim laneorders(XLSLaneLoadMaxLanes) As Dictionary(Of Date, Double)
                    Dim numberfound As Integer = 0
                    Dim i As Integer
                    ' Lanes take their numbers from the order of code indexes, not from the order
                    ' in which codes appear in the rows. Codes that are blank or have no load get
                    ' no lane.
                    For i = 1 To PatternCountBar
                        Dim acode As String
                        acode = codedcode(i)
                        If (acode Is Nothing) Then acode = ""
                        acode = Trim(acode)
                        If Len(acode) < 1 Then Continue For
                        If Not laneload.ContainsKey(i) Then Continue For
                        If numberfound >= XLSLaneLoadMaxLanes Then
                            Logthis("lane load: code " & codedcode(i) & " is beyond the eighth lane and is not graphed", "ApplyLaneLoadGraph")
                            Continue For
                        End If
                        numberfound += 1
                        enabled(numberfound) = i
                        laneorders(numberfound) = laneload(i)
                    Next
                    If numberfound < 1 Then Exit Select

                    Try
                        objms.allcolorsarergb()
                    Catch ex As Exception
                    End Try
                    ' The daily alignment is applied here and again after the value sets are
                    ' cleared.
                    objms.setvaluesetdatealignment("Daily")
                    objms.refresh()

                    Try
                        objms.setdatagraphproperty(1, "ClearValueSets", 0)
                    Catch ex As Exception
                    End Try
                    objms.setvaluesetdatealignment("Daily")
                    Dim fromdate As Date = Nothing
                    Dim todate As Date = Nothing
                    Try
                        Dim fdatestring As String = objms.GetStartDate()
                        Dim fenddatestring As String = objms.GetEndDate()
                        If IsDate(fdatestring) AndAlso IsDate(fenddatestring) Then
                            fromdate = CDate(fdatestring).Date
                            todate = CDate(fenddatestring).Date
                        End If
                    Catch ex As Exception
                    End Try
                    ' An unreadable, reversed or over-1500-day chart range is dropped, and then
                    ' zero-filling is skipped.
                    If todate < fromdate OrElse (todate - fromdate).TotalDays > 1500 Then
                        fromdate = Nothing
                        todate = Nothing
                    End If
                    Dim fnames(XLSLaneLoadMaxLanes) As String
                    For i = 1 To numberfound
                        If laneorders(i).Count < 1 Then Continue For
                        Dim j As Integer = enabled(i)
                        ' The lane name is the code's title, or the code itself when the title is
                        ' blank.
                        fnames(i) = Trim((codedtitle(j) & ""))
                        If Len(fnames(i)) < 1 Then
                            fnames(i) = Trim((codedcode(j) & ""))
                        End If
                        Try
                            objms.ClearValueSetByNumber(i)
                        Catch ex As Exception
                        End Try
                        objms.setvaluesetname(i, fnames(i))
                        objms.setvaluesetproperty(i, "Type", 1)
                        objms.setvaluesetproperty(i, "show", "numericoff")
                        objms.setvaluesetproperty(i, "show", "graphcumulativeoff")
                        objms.setvaluesetproperty(i, "show", "graphon")
                        Try
                            ' codedcolor holds an ARGB integer, and RGB repacks its red, green and
                            ' blue parts. If the conversion fails, the set keeps its default
                            ' colour.
                            Dim scolor As Color = Color.FromArgb(codedcolor(j))
                            objms.setvaluesetproperty(i, "linecolor", RGB(scolor.R, scolor.G, scolor.B))
                        Catch ex As Exception
                        End Try
                    Next

                    Dim settotal As Integer = 0
                    For i = 1 To numberfound
                        If laneorders(i).Count < 1 Then Continue For
                        Dim j As Integer = enabled(i)
                        Dim marker As String = fnames(i)
                        objms.setdatagraphproperty(1, "includevalueset", i)
                        If fromdate > Nothing Then
                            Dim fdate As Date = fromdate
                            Do While fdate <= todate
                                If Not laneorders(i).ContainsKey(fdate) Then
                                    Try
                                        objms.SetGlobalValueSetValue(CStr(i), fdate.ToString("M/d/yyyy"), 0)
                                    Catch ex As Exception
                                    End Try
                                End If
                                fdate = fdate.AddDays(1)
                            Loop
                        End If
                        For Each kvp In laneorders(i)
                            Try
                                objms.SetGlobalValueSetValue(CStr(i), kvp.Key.ToString("M/d/yyyy"), kvp.Value)
                                ' settotal counts only the writes that succeed, and it is reported
                                ' in the summary log.
                                settotal += 1
                            Catch ex As Exception
                            End Try
                        Next
                        ' The lane's earliest date is read back from the chart and logged next to
                        ' the value that was stored, so the two can be compared.
                        Try
                            Dim minkey As Date = Date.MaxValue
                            For Each kvp In laneorders(i)
                                If kvp.Key < minkey Then minkey = kvp.Key
                            Next
                            Logthis("lane " & i & " '" & marker & "' " & minkey.ToString("M/d/yyyy") & " = " & CStr(objms.GetGlobalValueSetValue(CStr(i), minkey.ToString("M/d/yyyy"))) & " (set " & laneorders(i)(minkey) & ")", "ApplyLaneLoadGraph")
                        Catch ex As Exception
                            Logthis("lane " & i & " readback failed: " & ex.Message, "ApplyLaneLoadGraph")
                        End Try
                    Next

                    objms.setdatagraphproperty(1, "showgraph", "on")
                    objms.setdatagraphproperty(1, "height", 1.5)
                    objms.setdatagraphproperty(1, "LowY", 0)
                    objms.setdatagraphproperty(1, "HighY", 0)
                    objms.setdatagraphproperty(1, "IncY", 0)
                    Try
                        ' The value sets are pushed to the chart after all lanes are written and
                        ' the graph properties are set.
                        objms.UpdateGlobalValueSets()
                    Catch ex As Exception
                    End Try
                    Logthis("lane load graph: " & numberfound & " lanes, " & ordercount & " orders, " & settotal & " daily values, basis " & If(basiscolumn < 1, XLSLaneLoadCount, setfield), "ApplyLaneLoadGraph")
                Catch ex As Exception
                    ' Any other failure ends the graph build at that point and is logged. Chart
                    ' changes made before the failure remain.
                    Logerrormessage("E1 " & ex.Message, "ApplyLaneLoadGraph")
                End Try
        End Select
    End Sub
End Module

Imports Microsoft.VisualBasic.ControlChars

Imports System.Drawing.Printing

Imports Microsoft.Win32


Partial Public Module XLSCommonFunctions
    '  current template name & template used for spreadsheet

    ' Earned value, funding dashboard and status coloured bar chart templates, plus a fixed list
    ' of other templates, own their column layout.
    Public Function TemplateOwnsItsColumns(ByVal templatekey As String) As Boolean
        If IsEarnedValueTemplate(templatekey) Then
            TemplateOwnsItsColumns = True
            Exit Function
        End If
        If IsFundingDashboardTemplate(templatekey) Then
            TemplateOwnsItsColumns = True
            Exit Function
        End If
        If IsStatusColoredBarChartTemplate(templatekey) Then
            TemplateOwnsItsColumns = True
            Exit Function
        End If
        Dim tname As String
        tname = FixedUpText(templatekey)
        Select Case tname
            Case "finishdatesrolledup"
                ' This template owns its columns only when the build did not come from the wizard.
                TemplateOwnsItsColumns = Not BuildCameFromWizard()
            Case "wallsizedgantt", "roadmap"
                TemplateOwnsItsColumns = True
            Case "basicgantt7", "basicgantt8"
                TemplateOwnsItsColumns = True
            Case "finishvsbaseline"
                TemplateOwnsItsColumns = True
            Case "statuscodedfinishdates"
                TemplateOwnsItsColumns = True
            Case "finishdatesscattered"
                TemplateOwnsItsColumns = True
            Case Else
                TemplateOwnsItsColumns = False
        End Select
    End Function
    Public Function CurrentChartOwnsItsColumns() As Boolean
        Dim tname As String
        tname = FixedUpText(ptemplatename)
        ' With no in-memory template name, the name saved in the registry is used instead.
        If Len(tname) < 1 Then
            tname = FixedUpText(Getregistrysetting("ptemplatename", ""))
        End If
        CurrentChartOwnsItsColumns = TemplateOwnsItsColumns(tname)
    End Function
    ''' <summary>
    ''' After this, the next SetTaskPercent redoes the STATUS symbols even on a grid handled before.
    ''' </summary>
    Public Sub ForgetPercentColumn()
        mPctColFor = Nothing
        mPctCol = 0
        mStatusHiddenFor = Nothing
    End Sub
    Private Sub EnsureInvisibleStatusSymbols(ByVal objms As Object)
        ' Build 201 - every toolbox symbol used for STATUS is turned into a pattern line symbol.
        ' Done once per grid object.
        If objms Is Nothing Then Exit Sub
        ' A grid is matched by object identity, so the same grid is only processed once until
        ' ForgetPercentColumn clears this.
        If Not mStatusHiddenFor Is Nothing Then
            If ReferenceEquals(mStatusHiddenFor, objms) Then Exit Sub
        End If
        ' The grid is recorded before the loop, so a grid whose symbols fail here is not tried
        ' again on later calls.
        mStatusHiddenFor = objms
        Dim invisible As New List(Of String)
        Dim i As Integer
        For i = 1 To 64
            ' Each slot has its own Try, so a slot that throws skips only that slot and the loop
            ' goes on to the rest.
            Try
                Dim usage As String = Trim(objms.gettoolboxsymbolproperty(i, "usage"))
                If LCase(usage) = "status" Then
                    objms.settoolboxsymbolproperty(i, "Type", PatternCountLine)
                    ' If DatePosition fails, the Type change already made on this slot is kept.
                    Try
                        objms.settoolboxsymbolproperty(i, "DatePosition", 13)
                    Catch ex As Exception
                    End Try
                    ' invisible=pattern line
                    invisible.Add(i)
                End If
            Catch ex As Exception
            End Try
        Next i
    End Sub
    Public Sub SetTaskPercent(ByVal objms As Object, ByVal taskrow As Integer, ByVal pc As Double)
        ' Build 201 -- caller handed us a grid whose layout they did not create.
        ' Recreate the invisible STATUS symbols before addressing the visible ones.
        Try
            ' Any failure, here or in setpercentcomplete, is logged as E1 and not rethrown to the
            ' caller.
            EnsureInvisibleStatusSymbols(objms)
            objms.setpercentcomplete(taskrow, pc)
        Catch ex As Exception
            Logerrormessage("E1", "SetTaskPercent")
        End Try
    End Sub
    Public Sub ApplyPercentComplete(ByVal objms As Object, ByVal taskrow As Integer, ByVal sheetrow As Integer, ByVal sheetcol As Integer)
        ' Build 201 -- the grid (objms) is the one the caller handed to a connector.
        ' The percent is read from the given sheet column on the row being translated.
        Dim pc As Double = PercentCompleteFor(sheetcol, sheetrow)
        ' A negative percent means nothing is written; zero is still written.
        If Not (pc < 0) Then
            Try
                SetTaskPercent(objms, taskrow, pc)
            Catch ex As Exception
                Logerrormessage("E1", "ApplyPercentComplete")
            End Try
        End If
    End Sub
    Public Sub ApplyEarnedValuePercent(ByVal objms As Object, ByVal taskrow As Integer, ByVal sheetrow As Integer)
        ' older callers - kept for compatibility; use ApplyPercentComplete
        ApplyPercentComplete(objms, taskrow, sheetrow, mEVPercentCol)
    End Sub
    Public Sub EarnedValueColumns(ByVal templatekey As String, ByRef colActualCost As Integer, ByRef colBac As Integer, ByRef colName As Integer, ByRef colPercent As Integer)
        ' Earned value graphs include sets of columns that are reserved for earned value data.
        ' colPercent stays 0 for templates without a percent complete column.
        colPercent = 0
        Select Case FixedUpText(templatekey)
            Case "graphonschedule"
                colActualCost = 12 : colBac = 11 : colName = 1
            Case "graphbelowschedule"
                colActualCost = 13 : colBac = 15 : colName = 3
            Case "dashboardchart5" ' A percent complete column
                colActualCost = 13 : colBac = 11 : colName = 1 : colPercent = 15
            Case "dashboardchart4"
                colActualCost = 2 : colBac = 3 : colName = 4 : colPercent = 11
            Case "dashboardsummarychart"   '  has the percent complete column directly on the left
                colActualCost = 13 : colBac = 12 : colName = 1 : colPercent = 2
            ' Any other key, including an empty one, gets this layout.
            Case Else
                colActualCost = 3 : colBac = 4 : colName = 5
        End Select
    End Sub
    Public Function CurrentChartIsEarnedValue() As Boolean
        Dim tname As String
        tname = FixedUpText(ptemplatename)
        If Len(tname) < 1 Then
            tname = FixedUpText(Getregistrysetting("ptemplatename", ""))
        End If
        CurrentChartIsEarnedValue = IsEarnedValueTemplate(tname)
    End Function
End Module

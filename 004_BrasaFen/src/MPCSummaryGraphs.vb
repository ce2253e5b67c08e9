' Dosymbolsizeslppanddates sets every symbol on every line of the shared milestones object to size
' 0.7. It then derives lines per page from the schedule height divided by the row height, storing
' the result both in the object and in LinesPerPage, and finally sets the global symbol size to
' 0.5.
Imports BrasaFen
Imports BrasaFen.MPCWizFns

Public Module MPCSummaryGraphs
    Public Sub Dosymbolsizeslppanddates(ByRef rowheight As Double)
        Dim releasetolinenumber As Integer
        Dim lineindex As Integer
        Dim lineslpp As Integer
        Dim objmile As Object
        Dim isymbolcount As Integer
        Dim isymbolinline As Integer
        objmile = MPCMainA.objmilestones
        FNname = "dosymbolsizeslppanddates"
        objmile.setcurrentpage(1)
        objmile.SetShowLinks("On")
        releasetolinenumber = SmartStringToInt(CStr(objmile.getnumberoflines), 1)
        If releasetolinenumber > 0 Then
            For lineindex = 1 To releasetolinenumber
                isymbolcount = SmartStringToInt(objmile.getnumberofsymbolsinline(lineindex), 1)
                If isymbolcount > 0 Then
                    For isymbolinline = 1 To isymbolcount
                        objmile.setsymbolproperty(lineindex, isymbolinline, "SymbolSize", 0.7)
                    Next
                End If
            Next lineindex
        End If
        Dim PageHeight As Double
        PageHeight = MPCFormsFns.Smartstringtodouble(CStr(objmile.getscheduleheight))
        ' A non-positive row height becomes 0.5, and because it is ByRef the caller sees the
        ' change; a schedule height of 7.5 then gives 15 lines per page.
        If rowheight <= 0 Then
            rowheight = 0.5
        End If
        lineslpp = SmarterC1INT(PageHeight / rowheight)
        objmile.setlinesperpage(lineslpp)
        LinesPerPage = lineslpp
        Call objmile.setglobalsymbolsize(0.5)
        releasetolinenumber = SmartStringToInt(CStr(objmile.getnumberoflines), 1)
        objmile = Nothing
    End Sub
End Module

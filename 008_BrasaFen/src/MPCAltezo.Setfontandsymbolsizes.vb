' Adjusts a chart to its page size by choosing font and symbol sizes, scaling column widths and
' graph heights, and setting the legend height. It also clamps and applies outline levels, and
' loads symbol text and critical-path settings from the registry. All of it works through
' late-bound calls on the chart object passed in as ObjMilestones and through module-level state
' shared with the rest of the module. Setfontandsymbolsizes reads the page size and LinesPerPage,
' and it writes back pagesizex, pagesizey, LinesPerPage and CurrentGlobalSymbolSize. Errors are
' caught in each routine and logged with code "E1" instead of being passed to the caller.
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports System.Math
Imports System.Windows.Forms


Partial Public Module MPCAltezo

    ''' <summary>
    ''' Runs only when WhichMain is not "customtemplate", bSetFontandSymbolSize is True, and the
    ''' template is neither one of the named excluded templates nor a custom construct or custom
    ''' coded template. In every other case it only sets errortext to "finish".
    ''' </summary>
    Public Sub Setfontandsymbolsizes(ObjProject As MSProject.Project, ObjMilestones As Object)
        '
        Dim margin, ScheduleHeight As Double
        Dim c2 As String
        Dim c3 As String
        Dim n As Integer
        Dim i As Integer
        Dim legendfontsize As Double
        Dim startsymbolsize, finishsymbolsize As Double
        Dim fontsizeguagetext As Integer
        Dim fontsize12 As Integer
        Dim fontsize14 As Integer
        Dim fontsize16 As Integer
        Dim fontsize18 As Integer
        Dim fontsize20 As Integer
        Dim fontsize24 As Integer
        Dim fontsize28 As Integer
        Dim fontsize10 As Integer
        Dim fontsize8 As Integer
        Dim columnwidth As Double
        Dim graphheight As Double
        Dim pagesizeylocal As Double
        Dim fullfontfactor As Double
        Dim fMiscFloatDivisor As Double
        Dim fSymbolSizePercent As Double
        '
        If WhichMain <> "customtemplate" Then
            FNname = "Setfontandsymbolsizes"
            errortext = " scheduleheight: " & ScheduleHeight
            If ptemplatename <> "basicgantt4" AndAlso ptemplatename <> "basicgantt3" AndAlso ptemplatename <> "wallsizedgantt" AndAlso
            Not (ptemplatename = "codedsymbolsandbars" And IusingCustomCodedTemplate = 1) AndAlso
            Not (ptemplatename = "codedoutlined" And IusingCustomCodedTemplate = 1) AndAlso
            Not BUsingCustomConstructTemplate AndAlso bSetFontandSymbolSize = True Then
                Try
                    columnfontsize = 9

                    legendfontsize = 1
                    fontsize12 = 8
                    fontsize14 = 20
                    fontsize16 = 18
                    fontsize18 = 16
                    fontsize20 = 12
                    fontsize24 = 10
                    fontsize28 = 8
                    fontsize10 = 8
                    fontsize8 = 10
                    '
                    pagesizeylocal = pagesizey
                    ' The factor comes from the width before any reset below, and the height is
                    ' copied into pagesizeylocal first. An 11 by 8.5 page gives a factor of 0.5,
                    ' which is raised to 1, so nothing is scaled up until pagesizex is above 22. A
                    ' width of 44 doubles every scaled size.
                    fullfontfactor = (pagesizex / 11) / 2
                    ' A page smaller than 3 in either direction falls back to 11 by 8.5. This does
                    ' not change fullfontfactor or pagesizeylocal, which were already taken.
                    If pagesizex < 3 Or pagesizey < 3 Then
                        pagesizex = 11
                        pagesizey = 8.5
                    End If
                    If fullfontfactor < 1 Then fullfontfactor = 1
                    ' The tiers are checked in ascending order and each one overwrites the one
                    ' before, so the highest threshold passed wins. A height of 25 gets the ">20"
                    ' set. A height above 9 but not above 10 keeps the defaults.
                    If pagesizeylocal > 9 Then
                        If pagesizeylocal > 10 Then
                            legendfontsize = 1
                            fontsize12 = 8
                            fontsize14 = 20
                            fontsize16 = 18
                            fontsize18 = 16
                            fontsize20 = 12
                            fontsize24 = 10
                            fontsize28 = 8
                            fontsize10 = 8
                            fontsize8 = 9
                        End If
                        If pagesizeylocal > 15 Then
                            legendfontsize = 1.5
                            fontsize12 = 14
                            fontsize14 = 28
                            fontsize16 = 24
                            fontsize18 = 22
                            fontsize20 = 20
                            fontsize24 = 14
                            fontsize28 = 12
                            fontsize10 = 12
                            fontsize8 = 14
                        End If
                        If pagesizeylocal > 20 Then
                            legendfontsize = 2
                            fontsize12 = 16
                            fontsize14 = 36
                            fontsize16 = 28
                            fontsize18 = 28
                            fontsize20 = 26
                            fontsize24 = 16
                            fontsize28 = 14
                            fontsize10 = 14
                            fontsize8 = 18
                        End If
                        If pagesizeylocal > 30 Then
                            legendfontsize = 2
                            fontsize12 = 24
                            fontsize14 = 48
                            fontsize16 = 36
                            fontsize18 = 36
                            fontsize20 = 30
                            fontsize24 = 24
                            fontsize28 = 22
                            fontsize10 = 22
                            fontsize8 = 24
                        End If
                    End If

                    ' Each font slot number is passed with the size variable chosen for it. For
                    ' example, slot 3 takes fontsize14, so it is 20 at the default tier and 48
                    ' above 30.
                    ObjMilestones.setfontsize(3, fontsize14)
                    ObjMilestones.setfontsize(4, fontsize16)
                    ObjMilestones.setfontsize(5, fontsize18)
                    ObjMilestones.setfontsize(6, fontsize20)
                    ObjMilestones.setfontsize(7, fontsize24)
                    ObjMilestones.setfontsize(8, fontsize28)
                    ObjMilestones.setfontsize(9, fontsize10)
                    ObjMilestones.setfontsize(22, fontsize12)
                    ' Only visible columns among 1 to 20 are widened, by the page-width factor. A
                    ' hidden column keeps its stored width.
                    For n = 1 To 20
                        If CInt(ObjMilestones.getcolumnproperty(n, "hidden")) = 0 Then
                            columnwidth = Smartstringtodouble(ObjMilestones.getcolumnproperty(n, "width"))
                            columnwidth = columnwidth * fullfontfactor
                            ObjMilestones.setcolumnwidth(n, columnwidth)
                        End If
                    Next
                    '
                    For n = 12 To 21
                        ObjMilestones.setfontsize(n, fontsize8)
                    Next
                    For n = 24 To 33
                        ObjMilestones.setfontsize(n, fontsize8)
                    Next
                    'charts
                    For i = 1 To 3
                        If CInt(ObjMilestones.getdatagraphproperty(i, "Visible")) = 1 Then
                            graphheight = Smartstringtodouble(ObjMilestones.getdatagraphproperty(i, "Height"))
                            graphheight = graphheight * fullfontfactor
                            ObjMilestones.setdatagraphproperty(i, "height", graphheight)
                        End If
                    Next
                    'get total sched ht
                    ScheduleHeight = Smartstringtodouble((ObjMilestones.getscheduleheight))
                    ' A LinesPerPage below 3 is overwritten globally with 12, so the division
                    ' below never divides by zero or by a tiny value.
                    If LinesPerPage < 3 Then LinesPerPage = 12
                    errortext = "pagesizex: " & pagesizex & " linesperpage: " & LinesPerPage
                    ' margin is the schedule height available per line. For example, a height of
                    ' 12 over 12 lines gives 1.0, which passes the 0.99 tier below: start 0.75,
                    ' finish 1.4, gauge text 14.
                    margin = ScheduleHeight / LinesPerPage ' calculate new graph ht
                    '
                    startsymbolsize = 0.6
                    finishsymbolsize = 1.2
                    fontsizeguagetext = 9
                    ' The symbol and gauge tiers apply only to pages taller than 9. Shorter pages
                    ' keep 0.6, 1.2 and 9 whatever the margin is.
                    If pagesizeylocal > 9 Then

                        If margin > 0.28 Then
                            startsymbolsize = 0.6
                            finishsymbolsize = 1.2
                            fontsizeguagetext = 10
                        End If

                        If margin > 0.7 Then
                            startsymbolsize = 0.7
                            finishsymbolsize = 1.3
                            fontsizeguagetext = 12
                        End If
                        If margin > 0.99 Then
                            startsymbolsize = 0.75
                            finishsymbolsize = 1.4
                            fontsizeguagetext = 14
                        End If
                        If margin > 2 Then
                            startsymbolsize = 1.0
                            finishsymbolsize = 1.5
                            fontsizeguagetext = 16
                        End If

                    End If

                    If Trim(ptemplatename) = "statuscodedfinishdates" Then startsymbolsize = 1.0

                    For n = 1 To 20
                        c3 = ObjMilestones.getcolumnproperty(n, "SmartColumn")
                        c2 = FixedUpText(c3)

                        ' The column's SmartColumn type is normalised by FixedUpText before
                        ' matching. Value-style columns, and any type starting with "ev" or "du",
                        ' get the finish symbol size.
                        If c2 = "values" Or c2 = "calculation" Or c2 = "percentcomplete" Or c2 = "stoplight" _
                            Or c2 = "valueset" Then
                            ObjMilestones.SetCalculationColumnProperties(n, "SymbolSize", finishsymbolsize)
                        End If

                        c2 = Left(c2, 2)
                        If c2 = "ev" Or c2 = "du" Then ObjMilestones.SetCalculationColumnProperties(n, "SymbolSize", finishsymbolsize)
                        ObjMilestones.setcolumnproperty(n, "fontsize", -1)


                    Next
                    ObjMilestones.setfontsize(1, fontsizeguagetext)
                    ObjMilestones.setfontsize(2, 6)
                    ObjMilestones.setlegendproperty("symbolsize", 1)
                    ' In this branch the symbol size can only shrink. The current SymbolSize is
                    ' read, and a read that fails or gives zero or less becomes 1. Then
                    ' margin/0.3, with a floor of 0.3, is applied only when it is smaller. For a
                    ' margin of 0.15 the result is 0.5, so 0.5 is set. For a margin of 0.6 the
                    ' result is 2, so the existing size is kept and only recorded.
                    If UsesGanttBuilder() OrElse Trim(ptemplatename) = "codedstatuscoloredbarchart" Then
                        fMiscFloatDivisor = 0
                        Try
                            fMiscFloatDivisor = Smartstringtodouble(ObjMilestones.GetMiscProperty("SymbolSize"))
                        Catch ex As Exception

                        End Try
                        If fMiscFloatDivisor <= 0 Then
                            fMiscFloatDivisor = 1
                        End If
                        fSymbolSizePercent = margin / 0.3
                        If fSymbolSizePercent < 0.3 Then
                            fSymbolSizePercent = 0.3
                        End If
                        If fSymbolSizePercent < fMiscFloatDivisor Then
                            fMiscFloatDivisor = System.Math.Round(fSymbolSizePercent, 2)
                            ObjMilestones.setglobalsymbolsize(fMiscFloatDivisor)
                        End If
                        CurrentGlobalSymbolSize = fMiscFloatDivisor
                    Else
                        ' Every other template uses the tiered start symbol size for the global
                        ' symbol size.
                        ObjMilestones.setglobalsymbolsize(startsymbolsize)
                        CurrentGlobalSymbolSize = startsymbolsize
                    End If
                    ' A hidden legend gets a height of zero. A shown legend gets 0.75 under the
                    ' "builtin" main, or otherwise the page-height legend size, which ranges from
                    ' 1 to 2.
                    If iShowLegend = 1 Then
                        If WhichMain = "builtin" Then
                            ObjMilestones.SetLegendHeight(0.75)
                        Else
                            ObjMilestones.SetLegendHeight(legendfontsize)
                        End If
                    Else
                        ObjMilestones.SetLegendHeight(0.0)
                    End If
                Catch ex As Exception
                    c3 = "E1"
                    Logerrormessage(c3, "Setfontandsymbolsizes")
                End Try
            End If
        End If


        errortext = "finish"

    End Sub

    ''' <summary>
    ''' Rows past the chart's line count are ignored. When LowestOutlineLevel is 0 the outline is
    ''' zero-based, so the level is shifted up by one before being clamped to the range 1 to 20. For
    ''' example, level 0 becomes 1, and level 25 becomes 20. currentrow is not changed here despite
    ''' being passed ByRef.
    ''' </summary>
    Public Sub SetFixOutlineLevel(ByRef currentrow As Integer, ByVal level As Short, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        FNname = "SetFixOutlineLevel"
        Call Logthis("1", "SetFixOutlineLevel", ObjMilestones)
        With ObjMilestones
            Try
                Dim numberlines As Integer
                errortext = "Start"
                ' The count is compared with currentrow before any write, so an out-of-range row
                ' leaves the outline untouched and no exception is raised.
                numberlines = SmartStringToInt(.getnumberoflines(), 10)
                If currentrow > numberlines Then Exit Try
                If LowestOutlineLevel = 0 Then level = level + 1

                If level < 1 Then level = 1
                If level > 20 Then level = 20
                .setoutlinelevel(currentrow, level)
                errortext = "finish"
            Catch ex As Exception
                Dim c1 = "E1"
                Logerrormessage(c1, "SetFixOutlineLevel")
            End Try
            errortext = "finish"
        End With
    End Sub

    ''' <summary>
    ''' Loads the three start and three finish symbol text lines and the two note fields, each
    ''' defaulting to "none" when the key is absent. s holds the key being read, then the error
    ''' code.
    ''' </summary>
    Public Sub CustomTextFromRegistry()
        Dim s As String
        Try
            s = "StartSymbolTextLine1"
            StartSymbolTextLine1 = Getregistrysetting(s, "none")
            s = "StartSymbolTextLine2"
            StartSymbolTextLine2 = Getregistrysetting(s, "none")
            s = "StartSymbolTextLine3"
            StartSymbolTextLine3 = Getregistrysetting(s, "none")
            s = "FinishSymbolTextLine1"
            FinishSymbolTextLine1 = Getregistrysetting(s, "none")
            s = "FinishSymbolTextLine2"
            FinishSymbolTextLine2 = Getregistrysetting(s, "none")
            s = "FinishSymbolTextLine3"
            FinishSymbolTextLine3 = Getregistrysetting(s, "none")
            StartSymbolNoteField = Getregistrysetting("StartSymbolNote", "none")

            FinishSymbolNoteField = Getregistrysetting("FinishSymbolNote", "none")
            '
        Catch ex As Exception
            s = "E1"
            Logerrormessage(s, "CustomTextFromRegistry")
        End Try

        ' These calls sit outside the Try, so the critical and summary-bar settings are still
        ' loaded when reading the text settings fails.
        CustomCriticalFromRegistry()
        CustomSummaryBarsFromRegistry()
    End Sub

    ''' <summary>
    ''' A single "customcriticalred" value drives three stored settings: red critical tasks, show
    ''' critical path and red critical links. The copies are written back to the registry as well as
    ''' being held in icriticaltasksRed.
    ''' </summary>
    Public Sub CustomCriticalFromRegistry()
        Dim n As Integer
        Dim s As String
        Try
            s = "customcriticalred"
            n = Getregistrysettinginteger(s, "-1")
            ' Only 0 or 1 is accepted. A missing key returns the default -1, and any other value
            ' exits before anything is changed.
            If n <> 0 AndAlso n <> 1 Then Exit Sub
            icriticaltasksRed = n
            s = "icriticaltasksred"
            Saveregistrysetting(s, CStr(n))
            s = "showcriticalpath"
            Saveregistrysetting(s, CStr(n))
            s = "icriticallinksred"
            Saveregistrysetting(s, CStr(n))
        Catch ex As Exception
            s = "E1"
            Logerrormessage(s, "CustomCriticalFromRegistry")
        End Try
    End Sub

End Module

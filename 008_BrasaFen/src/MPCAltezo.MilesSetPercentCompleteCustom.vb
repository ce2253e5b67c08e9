' Copies a task's completion value onto the symbol bars of one row in a symbol collection that is
' passed in as a late-bound object. MilesSetPercentCompleteCustom reads the value from the field
' named by ganttoptionalsymbolsnumericstatusfield, while MilesSetPercentCompleteMilestone always
' uses PercentComplete and reduces it to 0 or 100. Both scan the row's symbols, counting those
' whose toolbox usage is "normal" and noting the first one. They then write either a per-symbol
' percent1override or a whole-row setpercentcomplete, depending on
' setpercentcompleteforindividualbars. Both do nothing when bIsFileXML is set, and both use the
' module-level currenttask to pick the row they read.
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.Drawing.Drawing2D
Partial Public Module MPCAltezo
    ''' <summary>
    ''' Three paths end the routine early: a numeric-status field of "none" skips all work, an XML
    ''' file jumps to cleanup, and a symbol type outside 1 to 64 found during the scan abandons the
    ''' row before anything is written.
    ''' </summary>
    Public Sub MilesSetPercentCompleteCustom(ByVal tsk As MSProject.Task, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim j As Double
        Dim i As Integer
        Dim taskpercentcomplete As Double
        Dim symboltypecode As Integer
        Dim numberofnormalbars As Integer
        Dim firstnormalsymbol As Integer
        Dim symboltag As String
        Dim firststartsymbol As Integer
        Dim cpcSymbols As Object

        ' This compares the raw setting, before FixedUpText is applied below. The jump also passes
        ' the cleanup label, because cpcSymbols has not been assigned yet.
        If ganttoptionalsymbolsnumericstatusfield = "none" Then
            GoTo bypasspercentcompletecustom
        End If

        cpcSymbols = ObjMilestones

        FNname = "MilesSetPercentCompleteCustom"
        errortext = "percent complete"

        If bIsFileXML Then
            GoTo end_cpc
        End If

        numberofnormalbars = 0
        firstnormalsymbol = 0

        Try

            ' Any name not listed here, including an unrecognised field, falls back to
            ' PercentComplete. If reading or converting the property throws, the error is logged
            ' as E1 and taskpercentcomplete keeps its initial 0, so the code below still runs with
            ' 0.
            Select Case FixedUpText(ganttoptionalsymbolsnumericstatusfield)
                Case "%complete", "percentcomplete"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.PercentComplete)
                Case "physical%complete", "physicalpercentcomplete"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.PhysicalPercentComplete)
                Case "%workcomplete", "percentworkcomplete"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.PercentWorkComplete)
                Case "number1"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number1)
                Case "number2"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number2)
                Case "number3"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number3)
                Case "number4"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number4)
                Case "number5"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number5)
                Case "number6"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number6)
                Case "number7"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number7)
                Case "number8"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number8)
                Case "number9"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number9)
                Case "number10"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number10)
                Case "number11"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number11)
                Case "number12"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number12)
                Case "number13"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number13)
                Case "number14"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number14)
                Case "number15"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number15)
                Case "number16"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number16)
                Case "number17"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number17)
                Case "number18"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number18)
                Case "number19"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number19)
                Case "number20"
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.Number20)

                Case Else
                    taskpercentcomplete = Smartobjecttostringtodouble2(tsk.PercentComplete)
            End Select
        Catch ex As Exception
            logerrormessage("E1", "MilesSetPercentCompleteCustom")
        End Try

        Try

            ' Sorting first means the indexes scanned below follow the sorted order, and so does
            ' the choice of the first normal symbol and the first start symbol.
            cpcSymbols.sortsymbols(currenttask)

            firststartsymbol = 0
            ' CInt rounds, so a value such as 100.4 passes as 100 and -0.3 passes as 0.
            ' Out-of-range values such as 150 leave the bars untouched. The j < 0 clamp further
            ' down catches the small negatives that get through this way.
            If CInt(taskpercentcomplete) >= 0 And CInt(taskpercentcomplete) <= 100 Then
                For i = 1 To SmartStringToInt(cpcSymbols.getnumberofsymbolsinline(currenttask), 1)
                    symboltag = LCase(cpcSymbols.getsymbolproperty(currenttask, i, "symboltag"))
                    symboltypecode = SmartStringToInt(cpcSymbols.getsymbolproperty(currenttask, i, "symboltype"), 1)

                    ' An unknown type code abandons the whole row, even if earlier symbols were
                    ' already counted, and no percentage is written.
                    If symboltypecode < 1 Or symboltypecode > 64 Then
                        GoTo end_cpc
                    End If
                    ' Only symbols whose toolbox usage is "normal" count as bars.
                    ' numberofnormalbars then decides whether a partial percentage is shown or
                    ' reduced to zero.
                    If LCase(cpcSymbols.gettoolboxsymbolproperty(symboltypecode, "usage")) = "normal" Then
                        numberofnormalbars = numberofnormalbars + 1
                        If firstnormalsymbol = 0 Then
                            firstnormalsymbol = i
                        End If
                    End If

                    If InStr(symboltag, "start") > 0 And firststartsymbol = 0 Then
                        ' This is set on the first match only, so it holds the first symbol
                        ' whose tag contains "start".
                        firststartsymbol = i
                    End If
                Next

                j = taskpercentcomplete

                If j < 0 Then
                    j = 0
                End If

                ' With per-symbol overrides and several normal bars, the real value goes to the
                ' first start-tagged symbol; nothing is written if no tag contains "start". A
                ' single bar gets only 0 or 100: for example, 60 becomes 0 and 100 stays 100. With
                ' no normal bars, firstnormalsymbol is 0 and nothing is written.
                If setpercentcompleteforindividualbars = 1 Then
                    If numberofnormalbars > 1 Then
                        If firststartsymbol > 0 Then
                            cpcSymbols.setsymbolproperty(currenttask, firststartsymbol, "percent1override", j)
                        End If

                    ElseIf j < 100 Then
                        If firstnormalsymbol > 0 Then
                            cpcSymbols.setsymbolproperty(currenttask, firstnormalsymbol, "percent1override", 0)
                        End If
                    Else
                        ' Below 100 the zero goes to the first normal bar, and at 100 or more the
                        ' value goes to that same bar.
                        If firstnormalsymbol > 0 Then
                            cpcSymbols.setsymbolproperty(currenttask, firstnormalsymbol, "percent1override", 100)
                        End If
                    End If
                Else

                    ' The whole-row path follows the same rule. Several normal bars receive j
                    ' unchanged, one bar gets 0 below 100 and j from 100 up, and a row with no
                    ' normal bars is left as it is.
                    If numberofnormalbars > 1 Then

                        cpcSymbols.setpercentcomplete(currenttask, j)
                    ElseIf numberofnormalbars > 0 Then
                        If j < 100 Then

                            cpcSymbols.setpercentcomplete(currenttask, 0)
                        Else

                            cpcSymbols.setpercentcomplete(currenttask, j)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            logerrormessage("E2", "MilesSetPercentCompleteCustom")
        End Try
end_cpc:
        ' Reached after normal completion, after the XML skip and after an invalid symbol type. It
        ' releases the local reference to the symbol collection.
        cpcSymbols = Nothing
bypasspercentcompletecustom:

    End Sub

    ''' <summary>
    ''' The row size and symbol types are read through currenttask, but the result is written to the
    ''' row given by currentmilesrow. A nonzero newfirstnormalsymbol is kept as the target bar,
    ''' because the scan only fills firstnormalsymbol while it is still 0.
    ''' </summary>
    Public Sub MilesSetPercentCompleteMilestone(ByVal tsk As MSProject.Task, ByVal currentmilesrow As Integer, ByVal newfirstnormalsymbol As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim j As Double
        Dim i As Integer
        Dim numberofsymbols As Integer
        Dim symboltypecode As Integer
        Dim numberofnormalbars As Integer
        Dim firstnormalsymbol As Integer
        Dim pcmSymbols As Object

        pcmSymbols = ObjMilestones

        FNname = "MilesSetPercentCompleteMilestone"
        firstnormalsymbol = newfirstnormalsymbol

        errortext = "percent complete"

        numberofnormalbars = 0
        If bIsFileXML = False Then
            Try
                numberofsymbols = SmartStringToInt(pcmSymbols.getnumberofsymbolsinline(currenttask), 1)
                Try
                    For i = 1 To numberofsymbols
                        symboltypecode = SmartStringToInt(pcmSymbols.getsymbolproperty(currenttask, i, "symboltype"), 1)
                        ' As in the custom routine, a type code outside 1 to 64 leaves the row
                        ' unchanged.
                        If symboltypecode < 1 Or symboltypecode > 64 Then
                            GoTo end_mpc
                        End If

                        If LCase(pcmSymbols.gettoolboxsymbolproperty(symboltypecode, "usage")) = "normal" Then
                            numberofnormalbars = numberofnormalbars + 1
                            If firstnormalsymbol = 0 Then
                                firstnormalsymbol = i
                            End If
                        End If
                    Next
                Catch ex As Exception
                    ' A failure during the scan is logged, and the routine goes on with whatever
                    ' firstnormalsymbol it already had; that value is checked next.
                    logerrormessage("E2", "MilesSetPercentComplete")
                End Try

                ' No normal bar was found or supplied, so there is nothing to mark.
                If firstnormalsymbol < 1 Then
                    GoTo end_mpc
                End If

                If CInt(tsk.PercentComplete) >= 0 And CInt(tsk.PercentComplete) <= 100 Then                'otherwise do not change current %complete setting

                    j = Smartobjecttostringtodouble2(tsk.PercentComplete)
                    ' Milestones are shown only as not done or done. For example, 99 becomes 0,
                    ' while 100 stays 100.
                    If j < 100 Then
                        j = 0
                    End If
                    If j < 0 Then
                        j = 0
                    End If

                    If numberofsymbols > 0 Then
                        ' The override goes to firstnormalsymbol alone; otherwise the percentage
                        ' is set for the whole row.
                        If setpercentcompleteforindividualbars = 1 Then
                            pcmSymbols.setsymbolproperty(currentmilesrow, firstnormalsymbol, "percent1override", j)
                        Else
                            pcmSymbols.setpercentcomplete(currentmilesrow, j)
                        End If
                    End If
                End If
            Catch ex As Exception
                logerrormessage("E1", "MilesSetPercentCompleteMilestone")
            End Try
        End If
end_mpc:
        ' This is also where the early exits for an invalid type code or a missing normal bar
        ' land.
        pcmSymbols = Nothing
    End Sub
End Module

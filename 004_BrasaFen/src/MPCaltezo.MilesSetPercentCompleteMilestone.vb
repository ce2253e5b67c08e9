' Copies an MS Project task's percent complete onto a milestone row, unless the file is XML. The
' symbols on the line are scanned to find the first one whose toolbox usage is "normal". The value
' is then written either to that symbol's override or to the whole row.
Imports BrasaFen
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCMain
Imports BrasaFen.MPCWizFns
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.Office.Core
Imports System.Runtime.InteropServices

Partial Public Module MPCaltezo


    Public Sub MilesSetPercentCompleteMilestone(tsk As Task, currentmilesrow As Integer,
             newfirstnormalsymbol As Integer)

        Dim pc As Double, objmilestones As Object, y As Integer, firstsymbolnumber As Integer, i As Integer, tbsymbol As Integer, normalsymbolcount As Integer
        Dim symbolfile As Object
        objmilestones = MPCMainA.objmilestones
        FNname = "MilesSetPercentCompleteMilestone"
        ' A nonzero value passed in is kept; zero lets the loop below pick the first normal
        ' symbol.
        firstsymbolnumber = newfirstnormalsymbol
        errortext = "percent complete"
        normalsymbolcount = 0
        If Not bIsFileXML Then

            Try
                ' The symbol count falls back to 1 if the returned text cannot be converted.
                i = SmartStringToInt(objmilestones.getnumberofsymbolsinline(currenttask), 1)
                ' Note that normally, a task only has 1 pc% symbol.
                ' Protection against failure (during getsymbolproperty)
                Try
                    For y = 1 To i
                        tbsymbol = SmartStringToInt(objmilestones.getsymbolproperty(currenttask, y, "symboltype"), 1)
                        ' A symbol type outside 1 to 64 jumps straight to the exit, which skips
                        ' everything else.
                        If tbsymbol < 1 Or tbsymbol > 64 Then GoTo MilesSetPercentCompleteExit
                        symbolfile = objmilestones.gettoolboxsymbolproperty(tbsymbol, "usage")
                        If LCase(symbolfile) = "normal" Then
                            normalsymbolcount = normalsymbolcount + 1
                            ' Only the first normal symbol is recorded; later ones are only
                            ' counted.
                            If firstsymbolnumber = 0 Then firstsymbolnumber = y
                        End If
                    Next y
                Catch ex As Exception
                    ' A failure here is logged, and the code goes on with whatever symbol it found
                    ' before the error.
                    Logerrormessage("E2", "MilesSetPercentComplete")
                End Try

                If firstsymbolnumber < 1 Then GoTo MilesSetPercentCompleteExit ' Task too far right, no pc% symbol
                If (CInt(tsk.PercentComplete) >= 0) And (CInt(tsk.PercentComplete) <= 100) Then
                    ' Round pc properly in case MS Project originally rounds it to e.g. 100.002%
                    pc = Smartobjecttostringtodouble2(tsk.PercentComplete)
                    ' Only a value of 100 survives. For example, 99.6 becomes 0, so the milestone
                    ' shows either complete or not.
                    If pc < 100 Then pc = 0 ' Truncation - 99.6 gets truncated to 0% etc
                    If pc < 0 Then pc = 0 ' Truncation

                    If i > 0 Then
                        If setpercentcompleteforindividualbars = 1 Then
                            ' When this flag is 1, the value goes on the chosen symbol only;
                            ' otherwise it is set for the whole row.
                            objmilestones.setsymbolproperty(currentmilesrow, firstsymbolnumber, "percent1override", pc)
                        Else
                            objmilestones.setpercentcomplete(currentmilesrow, pc)
                        End If
                    End If

                End If
            Catch ex As Exception
                Logerrormessage("E1", "MilesSetPercentCompleteMilestone")
            End Try
        End If
MilesSetPercentCompleteExit:
        ' Every path, including the early jumps, ends here and drops the object reference.
        objmilestones = Nothing
    End Sub

End Module

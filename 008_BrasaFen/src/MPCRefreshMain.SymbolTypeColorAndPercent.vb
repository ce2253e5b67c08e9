' Reads and writes per-symbol properties on a late-bound milestones object, addressing each symbol
' by task row and symbol index. One function maps a symbol's type number to its toolbox usage
' label, one paints a symbol and its connectors red, and one syncs a symbol's percent override
' with a value computed from the project. The refresh routine shares module-level state with the
' rest of the module: the percent field name, the current task, per-row change flags and a change
' counter.
Imports Microsoft.Office.Interop

Partial Public Module MPCRefreshMain
    Public Function getusagetypeofsymbol(ByRef mlstask As Integer, ByRef nsym As Integer, ByVal ObjMilestones As Object) As String
        Dim n As Integer
        Dim s As String = "normal"
        Try
            n = ObjMilestones.getsymbolproperty(mlstask, nsym, "symboltype")
            ' Only type numbers 1 to 64 are looked up in the toolbox; zero, negatives, larger
            ' values or a failure in either call leave the default "normal".
            If (n > 0 And n < 65) Then
                s = LCase(ObjMilestones.GetToolboxSymbolProperty(n, "usage"))
            End If
        Catch ex As Exception
        End Try
        Return s
    End Function

    Public Sub colorthissymbolred(ByVal ObjMilestones As Object, ByVal mlstask As Integer, ByVal nsym As Integer)
        ObjMilestones.setsymbolproperty(mlstask, nsym, "Symbolcolor", RGB(255, 0, 0))
        ObjMilestones.setsymbolproperty(mlstask, nsym, "Connector1Color", RGB(255, 0, 0))
        ObjMilestones.setsymbolproperty(mlstask, nsym, "Connector2Color", RGB(255, 0, 0))
        ObjMilestones.setsymbolproperty(mlstask, nsym, "VerticalConnectorLineColorOverride", RGB(255, 0, 0), 1)
        ObjMilestones.setsymbolproperty(mlstask, nsym, "VerticalConnectorLineColorOverride", RGB(255, 0, 0), 2)
        ObjMilestones.setsymbolproperty(mlstask, nsym, "VerticalConnectorLineColorOverride", RGB(255, 0, 0), 3)
        ObjMilestones.setsymbolproperty(mlstask, nsym, "VerticalConnectorLineColorOverride", RGB(255, 0, 0), 4)
        ObjMilestones.setsymbolproperty(mlstask, nsym, "VerticalConnectorLineColorOverride", RGB(255, 0, 0), 5)
    End Sub
    Public Sub RefreshindividualsymbolSmartly(ByVal Mlstask As Integer, ByVal Nsym As Integer, ByVal BIsStartSymbol As Boolean, ByVal Currentuniqueid As String, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Try
            ' Normalizes the shared field name in place, so later reads elsewhere see the
            ' lowercase, space-free form.
            PercentCompleteField = LCase(Replace(PercentCompleteField, " ", ""))
            Dim percentcomplete As Double, oldperc As Double
            percentcomplete = Getpercentcompletevalue(PercentCompleteField, tsk, ObjProject, ObjMilestones)
            ' On a milestone, an end symbol fills only at 100 percent, while a start symbol does
            ' not need 100 percent to fill.
            If CInt(ObjMilestones.ismilestone(Mlstask, Nsym)) = 1 Then
                If Not BIsStartSymbol Then
                    ObjMilestones.setsymbolproperty(Mlstask, Nsym, "100PercentNeededToFillMilestones", 1)
                Else
                    ObjMilestones.setsymbolproperty(Mlstask, Nsym, "100PercentNeededToFillMilestones", 0)
                End If

            End If
            oldperc = ObjMilestones.getsymbolproperty(Mlstask, Nsym, "Percent1Override")
            ' Changes of 0.5 or less are ignored. For example, old 40 and new 40.3 writes nothing,
            ' while old 40 and new 100 on an end symbol passes both tests, is logged and flags the
            ' row.
            If Math.Abs(oldperc - percentcomplete) > 0.5 Then
                If (BIsStartSymbol Or percentcomplete > 99) AndAlso oldperc >= 0 Then
                    If Mlstask < 9999 Then bThisTaskChanged(Mlstask) = True
                    refreshoutputstring = "Task row: " & CStr(Mlstask) & " Symbol: " & CStr(Nsym) & " UID: " & Currentuniqueid & " Old: " & CStr(oldperc) & "%,  New: " & CStr(percentcomplete) & "%"
                    WriteOutRefreshRecord((refreshoutputstring), ObjMilestones)
                    WriteOutRefreshRecord(" ", ObjMilestones)
                    Logthis2(refreshoutputstring, ObjMilestones)
                    Logthis2(" ", ObjMilestones)
                End If
                ObjMilestones.setsymbolproperty(Mlstask, Nsym, "Percent1Override", percentcomplete)
                ' Counts every override that is written, whether or not it was logged.
                npercentchanged = npercentchanged + 1
            End If
        Catch ex As Exception
            Logerrormessage("error refreshing task: " & CStr(Mlstask) & "symbol: " & CStr(Nsym), "refreshindividualsymbolSmartly")
        End Try
    End Sub
End Module

Option Explicit On

Partial Public Module MPCTasks

    ''' <summary>
    ''' Builds the chart legend for the custom symbology template: one entry for each of the 7
    ''' custom constructs in use (CustomConstructInUse), in construct order, showing the
    ''' construct's toolbox symbol and bar (CCSymShape, CCBarType) with its caption
    ''' (CustomConstructLegendCaption). A custom template keeps its own legend.
    ''' </summary>
    Public Sub Buildlegendforcustomsymbology(ByVal ObjMilestones As Object)
        Dim x As Integer
        Dim nEntry As Integer = 0
        FNname = "Buildlegendforcustomsymbology"
        If WhichMain = "customtemplate" Then Exit Sub
        If CCDateField(1) Is Nothing Then
            Getcustomconstructsettings()
        End If
        Try
            With ObjMilestones
                For x = 1 To 7
                    If CustomConstructInUse(x) Then
                        nEntry = nEntry + 1
                        .setlegendsymbology(nEntry, CCSymShape(x), CCBarType(x), 0)
                        .setlegendtext(nEntry, CustomConstructLegendCaption(x))
                    End If
                Next x
                If nEntry > 0 Then
                    .setlegendproperty("entriesperrow", If(nEntry < 4, nEntry, 4))
                    iShowLegend = 1
                End If
            End With
        Catch ex As Exception
            Logerrormessage("E1", "Buildlegendforcustomsymbology")
        End Try
    End Sub

End Module

Option Strict Off
Option Explicit On
Imports BrasaFen.MPCWizMain

Partial Public Class FormOptionalSymbology

    ''' <summary>
    ''' Adds a legend entry to the wizard's chart (objmilestonestemp) for each of the four optional
    ''' symbol sets in use: the set's two symbols (ganttoptionalsymbolstype 2x-1 and 2x, the fixed
    ''' 19 to 26 set on Finish) joined by its connector (ganttoptionalconnector x, 10 to 13) when
    ''' its bar is shown, captioned with the set's date fields. Entries follow those already in the
    ''' legend.
    ''' </summary>
    Public Sub SetUpOptionalSymbologyLegend()
        Dim x As Integer
        Try
            If objmilestonestemp Is Nothing Then Exit Sub
            Dim entry As Integer = CInt(Val(CStr(objmilestonestemp.getlegendproperty(0, "TotalNumberOfEntries")) & ""))
            For x = 1 To 4
                Dim f1 As String = ganttoptionalsymbolsField(2 * x - 1) & ""
                Dim f2 As String = ganttoptionalsymbolsField(2 * x) & ""
                Dim used1 As Boolean = Len(f1) > 0 AndAlso FixedUpText(f1) <> "none"
                Dim used2 As Boolean = Len(f2) > 0 AndAlso FixedUpText(f2) <> "none"
                If Not used1 AndAlso Not used2 Then Continue For
                Dim caption As String = If(used1, GetFullUpperCaseText(f1, f1), "")
                If used2 Then caption = If(used1, caption & " - ", "") & GetFullUpperCaseText(f2, f2)
                entry = entry + 1
                objmilestonestemp.setlegendsymbology(entry, If(used1, ganttoptionalsymbolstype(2 * x - 1), 0),
                                                     If(GanttShowOptionalBar(x) = 1 AndAlso used1 AndAlso used2, ganttoptionalconnector(x), 0),
                                                     If(used2, ganttoptionalsymbolstype(2 * x), 0))
                objmilestonestemp.setlegendtext(entry, caption)
            Next x
        Catch ex As Exception
            Logerrormessage("E1", "SetUpOptionalSymbologyLegend")
        End Try
    End Sub

End Class

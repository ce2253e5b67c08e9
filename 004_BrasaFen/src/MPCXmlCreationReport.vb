' Builds a plain-text summary of a finished chart import and then displays it.
' BuildXmlCreationReport only reads values that other modules and registry settings already hold:
' the template name, converter paths, the detected path and schema, the cancel flag, task counts
' and successor-overflow counters. So it gives a meaningful result only after the import has set
' them. ShowXmlCreationReport takes the resulting string, copies it to the clipboard, writes it to
' a text file in the user's documents folder, and shows it in a modal dialog.
Option Strict On
Option Explicit On

Imports System.IO
Imports BrasaFen

Public Module MPCXmlCreationReport
    ''' <summary>
    ''' Shared with callers; nothing in this module assigns it or the flag below.
    ''' </summary>
    Public mXmlCreationReportText As String = ""
    Public mXmlReportShown As Boolean = False
    ''' <summary>
    ''' Returns a constant True, so any caller that checks this preference always displays the
    ''' report.
    ''' </summary>
    Public Function GetShowCreationReportPrefXML() As Boolean
        'Always show the creation report.
        Return True
    End Function
    Public Function BuildXmlCreationReport() As String
        Dim report As New Text.StringBuilder
        report.AppendLine("CHART CREATION REPORT")
        report.AppendLine("Chart type:  " & Trim(MPCWizMain.ptemplatename & ""))

        Dim FCIn As String = Trim(MPCFormsFns.Getregistrysetting("FileConverterIn", "") & "")
        Dim FCOut As String = Trim(MPCFormsFns.Getregistrysetting("FileConverterOut", "") & "")
        Dim SrcType As String = Trim(MPCXml.SourceFileType() & "")
        Dim DetectedPath As String = Trim(MPCXml.mXmlDetectedPath & "")
        ' The converted-file case is chosen only when both converter settings are set and the
        ' detected path equals the converter output, ignoring case. For example, an output of
        ' "C:\A.XML" and a detected "c:\a.xml" match, so the converter's input file is reported as
        ' the source.
        If Len(FCIn) > 0 AndAlso Len(FCOut) > 0 AndAlso Len(DetectedPath) > 0 AndAlso
           LCase(FCOut) = LCase(DetectedPath) Then
            'Must-import flow (chart created from a converted file).
            report.AppendLine("Source file: " & FCIn)
            If Len(SrcType) > 0 Then
                report.AppendLine("Converted:   " & UCase(SrcType) & " -> " & DetectedPath)
            Else
                report.AppendLine("Converted:   " & DetectedPath)
            End If
        Else
            'Normal XML flow (chart from an MS Project / P6 XML file).
            Dim SrcFile As String = Trim(MPCFormsFns.Getregistrysetting("P6XMLFileName", "") & "")
            ' Falls back to the detected path when no file name is stored; if both are empty, no
            ' source line is written.
            If Len(SrcFile) < 1 Then SrcFile = DetectedPath
            If Len(SrcFile) > 0 Then report.AppendLine("Source file: " & SrcFile)
        End If
        ' The type line appears only when a schema was detected; an unusable schema adds a
        ' warning, but the report still continues with the counts.
        If Len(Trim(MPCXml.mXmlDetectedSchema & "")) > 0 Then
            report.AppendLine("File type:   " & MPCXml.XmlSchemaDisplayName(MPCXml.mXmlDetectedSchema) & "  (detected)")
            If Not MPCXml.XmlSchemaIsUsable(MPCXml.mXmlDetectedSchema) Then
                report.AppendLine("")
                report.AppendLine("*** This file was not recognized as Primavera P6 XML or MS Project XML. ***")
                report.AppendLine("Anything below reflects whatever could be read from it, which may be nothing.")
            End If
        End If
        report.AppendLine(New String("-"c, 60))
        ' The cancel notice is placed before the counts so the reader knows they are partial.
        If BrasaFen.MPCMain.bcanceltasks Then
            report.AppendLine("*** This import was canceled by the user. ***")
            report.AppendLine("The counts below reflect only the tasks processed before cancellation.")
            report.AppendLine("")
        End If
        ' Takes the larger of two counters, so either one being set is enough; 0 and 42 reports
        ' 42.
        Dim rows As Integer = Math.Max(BrasaFen.MPCMain.totaltasks, MPCWizMain.NTotalTasksImported)
        report.AppendLine("Rows added:  " & rows)
        If rows < 1 Then
            report.AppendLine("")
            report.AppendLine("Nothing was added -- check that the file contains tasks, and that the outline")
            report.AppendLine("level setting is not excluding all of them.")
        End If
        ' The successor section appears only when at least one task exceeded five successors.
        If MPCXml.mXmlSuccOver5 > 0 Then
            report.AppendLine("")
            report.AppendLine("MORE THAN 5 SUCCESSORS")
            report.AppendLine("Tasks with more than 5 successors:  " & MPCXml.mXmlSuccOver5)
            report.AppendLine("Dependency lines not drawn:         " & MPCXml.mXmlSuccDropped)
            report.AppendLine("A chart row can carry 5 dependency lines, so for these tasks only the first 5")
            report.AppendLine("successors are linked. The tasks themselves are on the chart and their dates are")
            report.AppendLine("correct -- it is only the extra dependency lines that are missing.")
            If Len(Trim(MPCXml.mXmlSuccNames)) > 0 Then
                report.AppendLine("")
                ' Append adds no line break, so any break after the names must already be in the
                ' names text.
                report.Append(MPCXml.mXmlSuccNames)
                ' Tasks beyond eight are summarised as a count; 11 over-limit tasks give "... and
                ' 3 more".
                If MPCXml.mXmlSuccOver5 > 8 Then
                    report.AppendLine("    ... and " & (MPCXml.mXmlSuccOver5 - 8) & " more")
                End If
            End If
        End If
        Return report.ToString
    End Function

    Public Sub ShowXmlCreationReport(reporttext As String)
        ' A clipboard failure is ignored so the dialog still opens.
        Try
            My.Computer.Clipboard.SetText(reporttext)
        Catch ex As Exception
        End Try

        Dim txtpath As String = ""
        Try
            txtpath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "milesprojcreation.txt")
            File.WriteAllText(txtpath, reporttext)
        Catch ex As Exception
            ' Clearing the path makes the label omit the saved-file message when the write fails.
            txtpath = ""
        End Try

        ' Using disposes the form and its controls once the modal dialog closes.
        Using ReportForm As New Form
            ReportForm.Text = "Chart Creation - Report"
            ReportForm.StartPosition = FormStartPosition.CenterScreen
            ReportForm.MinimizeBox = False
            ReportForm.ShowInTaskbar = True
            ReportForm.TopMost = True
            ReportForm.ClientSize = New Size(640, 480)
            ReportForm.MinimumSize = New Size(500, 360)

            Dim InfoLbl As New Label
            InfoLbl.Text = If(Len(txtpath) > 0, "Saved to " & txtpath & "   (also copied to the clipboard)", "Copied to the clipboard")
            InfoLbl.SetBounds(10, 8, 620, 18)
            InfoLbl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            ReportForm.Controls.Add(InfoLbl)

            Dim RptBox As New TextBox
            RptBox.Multiline = True
            RptBox.ReadOnly = True
            RptBox.WordWrap = False
            RptBox.ScrollBars = ScrollBars.Both
            RptBox.Font = New Font("Consolas", 9.0!)
            RptBox.Text = reporttext
            RptBox.SetBounds(10, 30, 620, 400)
            ' Anchoring on all four sides lets the text box resize with the form, while the label
            ' stays at the top and the button stays bottom-right.
            RptBox.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            ReportForm.Controls.Add(RptBox)

            Dim CloseBtn As New Button
            CloseBtn.Text = "Close"
            CloseBtn.SetBounds(550, 440, 80, 26)
            CloseBtn.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            ' Clicking the button closes the modal dialog with OK; as AcceptButton, Enter does the
            ' same.
            CloseBtn.DialogResult = DialogResult.OK
            ReportForm.Controls.Add(CloseBtn)
            ReportForm.AcceptButton = CloseBtn

            MPCTheme.Apply(ReportForm)
            ReportForm.ShowDialog()
        End Using
    End Sub
End Module

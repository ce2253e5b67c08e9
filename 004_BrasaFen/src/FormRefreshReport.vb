' Shows the outcome of a refresh run. On load it copies the shared report text to the clipboard,
' writes it to the report file, and fills three labels saying which of those steps worked. Each
' step has its own Try, so a failure is logged and the later steps still run. Printing takes the
' text box contents, or the shared report text when the box is empty, and prints them page by page
' through Pd_PrintPage. Pd_PrintPage reads the printLines, printLineIndex and printFont fields
' that TryPrinting sets just before Print.
Imports System
Imports System.Drawing.Printing
Imports BrasaFen.MPCFormsRefresh
Imports BrasaFen.MPCGenFns
Imports BrasaFen.MPCFormsFns
Imports BrasaFen.MPCWizFns
Imports BrasaFen.MPCSerialNumberFns
Imports BrasaFen.MPCCardStyle

Public Class FormRefreshReport

    Public TextToBePrinted As String
    Private printFont As Font
    Private printLines() As String
    Private printLineIndex As Integer


    Sub BTNOK_Click(sender As Object, e As EventArgs) Handles BTNOK.Click
        Me.Hide()
        CleanupAndEnd()
    End Sub

    Private Sub FrmRefreshReport_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CleanupAndEnd()
    End Sub

    Private Sub FrmRefreshReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Move the form to the correct position
        MoveTheForm(Me)
        Dim line1 As String
        Dim line2 As String
        Dim line3 As String
        Dim onClipboard As Boolean = False
        Dim savedToFile As Boolean = False

        Try
            ' If this throws, onClipboard stays False and the third label is left empty.
            My.Computer.Clipboard.SetText(refreshstringxxx)
            onClipboard = True
        Catch myerror As Exception
            Dim NewErr As String = "Exception: " + myerror.Message
            LogErrorMessage(NewErr, "FormRefreshReport")
        End Try

        Try
            ' False overwrites any existing file instead of appending to it.
            My.Computer.FileSystem.WriteAllText(refreshfilename, refreshstringxxx, False)
            savedToFile = True
        Catch myerror As Exception
            Dim NewErr As String = "Exception: " + myerror.Message
            LogErrorMessage(NewErr, "FormRefreshReport")
        End Try
        Try
            ' The path is shown either way; only the leading wording depends on whether the write
            ' succeeded.
            line1 = If(savedToFile, "Report is saved to: ", "Report could not be saved to: ")
            line2 = refreshfilename
            line3 = If(onClipboard, "Additionally, the report is on the clipboard.", "")
            Me.ReportLine1.Text = line1
            Me.ReportLine2.Text = line2
            Me.ReportLine3.Text = line3
        Catch myerror As Exception
            Dim NewErr As String = "Exception: " + myerror.Message
            LogErrorMessage(NewErr, "FormRefreshReport")
        End Try

    End Sub

    Public Sub TryPrinting()
        Try
            Dim textToPrint As String = RefreshReportRTB.Text

            ' Check if there is no text in RefreshReportRTB and if there
            ' is none use refreshstringxxx instead.

            If Len(textToPrint) = 0 Then
                textToPrint = refreshstringxxx
            End If

            ' If there is no text to print, show a message and end printing

            If Len(textToPrint) = 0 Then
                MessageBox.Show("There is nothing to print.")
                Exit Sub
            End If

            ' Remove carriage returns from the text to print.

            textToPrint = Replace(textToPrint, vbCr, "")

            printLines = Split(textToPrint, vbLf) ' Split text into lines
            ' Must be reset before Print, because the index carries over between page events and
            ' would otherwise start past the end.
            printLineIndex = 0
            ' Disposes the font from an earlier print before replacing it.
            If printFont IsNot Nothing Then printFont.Dispose()
            printFont =
 New Font("Arial", 10)

            Using pd As New PrintDocument()
                AddHandler pd.PrintPage, AddressOf Pd_PrintPage
                ' Print raises PrintPage repeatedly while HasMorePages is True, and returns before
                ' the Using disposes the document.
                pd.Print()
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub Pd_PrintPage(sender As Object, ev As PrintPageEventArgs)
        ' Example: an 800 unit margin height with a 16 unit font height gives 50.0, so count runs
        ' 0 to 49 and draws 50 lines.
        Dim linesPerPage As Single = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)
        Dim xPos As Single = ev.MarginBounds.Left
        Dim yPos As Single = ev.MarginBounds.Top
        Dim count As Integer = 0

        ' printLineIndex is not reset here, so each page resumes at the first line the previous
        ' page did not draw.
        While count < linesPerPage AndAlso printLines IsNot Nothing AndAlso printLineIndex <= UBound(printLines)
            Dim lineYPos As Single = yPos + (count * printFont.GetHeight(ev.Graphics))

            ev.Graphics.DrawString(printLines(printLineIndex), printFont, Brushes.Black, xPos, lineYPos,
New StringFormat())

            count += 1
            printLineIndex += 1
        End While

        ' Requests another page only while undrawn lines remain.
        ev.HasMorePages = (printLines IsNot Nothing AndAlso printLineIndex <= UBound(printLines))
    End Sub

    Private Sub FormRefreshReport_CardLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        MakeCard(Me)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        TryPrinting()
    End Sub

    Private Sub RefreshReportRTB_TextChanged(sender As Object, e As EventArgs) Handles RefreshReportRTB.TextChanged

    End Sub
End Class

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject

Imports Microsoft.Office.Interop.MSProject.PjSummary
Imports Microsoft.Office.Interop.MSProject.PjAssignmentUnits
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports BrasaFen.MPCWizMain

''' <summary>
''' Shows the refresh report. OK hides the form and then ends the session through CleanupAndEnd.
''' </summary>
Public Class FormRefreshReport

    Public TextToBePrinted As String
    ''' <summary>
    ''' Set in TryPrinting just before printing and read by each PrintReportPage call, so the two
    ''' methods share the font and the open reader for the whole print job.
    ''' </summary>
    Private printFont As Font
    Private streamToPrint As StreamReader

    Private Sub BTNPrintReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FileClose(MPCRefreshMain.filenumber)
        TryPrinting()
    End Sub
    Public Sub TryPrinting()
        Try
            ' The refresh file is closed before it is read. A failure here is only shown, and
            ' printing is still tried.
            FileClose(MPCRefreshMain.filenumber)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Try
            Dim MyPrintDocument As New System.Drawing.Printing.PrintDocument
            Dim MyPrintDialog As New PrintDialog
            MyPrintDialog.Document = MyPrintDocument
            MyPrintDialog.Document = MyPrintDocument
            ' Cancelling the dialog leaves before the page handler is attached and before the
            ' refresh file is opened, so there is nothing to close.
            If MyPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            AddHandler MyPrintDocument.PrintPage, AddressOf PrintReportPage
            streamToPrint = New StreamReader(MPCRefreshMain.refreshfilename)
            Try
                ' Each print job makes a new font and disposes the previous one.
                If printFont IsNot Nothing Then printFont.Dispose()
                printFont = New Font("Arial", 10)
                ' Print raises PrintPage once per page before it returns, so the Finally closes
                ' the reader only after the last page.
                MyPrintDocument.Print()
            Finally
                streamToPrint.Close()
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PrintReportPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim lineHeight As Single = printFont.GetHeight(ev.Graphics)
        ' With a line height of 16 and a margin height of 900, linesPerPage is 56.25, and the loop
        ' below draws lines for count 0 through 56, which is 57 lines.
        Dim linesPerPage As Single = ev.MarginBounds.Height / lineHeight
        Dim count As Integer = 0
        Dim line As String = Nothing
        While count < linesPerPage
            line = streamToPrint.ReadLine()
            If line Is Nothing Then Exit While
            ev.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, ev.MarginBounds.Left, ev.MarginBounds.Top + count * lineHeight)
            count += 1
        End While
        ' Another page is asked for only when the loop stopped on a full page and the reader still
        ' has characters left; a read of Nothing ends the job.
        ev.HasMorePages = (line IsNot Nothing AndAlso streamToPrint.Peek() >= 0)
    End Sub

    Private Sub BTNOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNOK.Click

        ' Hides the form before cleanup, so the report is gone from the screen while cleanup runs.
        Me.Hide()
        CleanupAndEnd(tempprojobject, tempmilesobject)
        Exit Sub
    End Sub

    Private Sub FormRefreshReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class

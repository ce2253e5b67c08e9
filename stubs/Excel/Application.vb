' Stand-in for Microsoft Excel's automation object (Microsoft.Office.Interop.Excel.Application, ProgId
' "Excel.Application"). Excel can't be had here: this plain replacement holds the members that
' 005_ExcelWizDLL and 009_MilesExcel call. Workbooks are .xlsx files read and written with ClosedXML.
' A new instance stands for the Excel the user already has running: it opens the workbook, sheet
' and selection that the environment variables XLSTANDIN_WORKBOOK, XLSTANDIN_SHEET and
' XLSTANDIN_SELECTION name, or else the settings Workbook, Sheet and Selection of the Mono
' registry section milestones/excelstandin.
Imports System.Runtime.InteropServices

<ComVisible(True), ProgId("Excel.Application")>
Public Class Application
    Private ReadOnly mWorkbooks As Workbooks
    Private mSelection As Object

    Public Property Visible As Boolean
    Public Property DisplayAlerts As Boolean = True
    Public Property ScreenUpdating As Boolean = True
    Public Property WindowState As XlWindowState = XlWindowState.xlNormal

    ''' <summary>Raised when another sheet or workbook becomes the active one.</summary>
    Public Event SheetActivate(Sh As Object)
    Public Event WorkbookActivate(Wb As Workbook)

    Friend Sub OnSheetActivate(sh As Worksheet)
        RaiseEvent SheetActivate(sh)
    End Sub

    Friend Sub OnWorkbookActivate(wb As Workbook)
        RaiseEvent WorkbookActivate(wb)
    End Sub

    Public Sub New()
        mWorkbooks = New Workbooks(Me)
        Dim path As String = RunningSetting("Workbook")
        If path = "" Then Return
        Dim wb As Workbook = mWorkbooks.Open(path)
        Dim sheet As String = RunningSetting("Sheet")
        If sheet <> "" Then wb.Worksheets(sheet).Activate()
        Dim sel As String = RunningSetting("Selection")
        If sel <> "" Then mSelection = CType(wb.ActiveSheet, Worksheet).Range(sel)
    End Sub

    Private Shared Function RunningSetting(key As String) As String
        Dim v As String = Environment.GetEnvironmentVariable("XLSTANDIN_" & key.ToUpperInvariant())
        If String.IsNullOrEmpty(v) Then v = Microsoft.VisualBasic.Interaction.GetSetting("milestones", "excelstandin", key, "")
        Return If(v, "").Trim()
    End Function

    Public ReadOnly Property Workbooks As Workbooks
        Get
            Return mWorkbooks
        End Get
    End Property

    Public ReadOnly Property ActiveWorkbook As Workbook
        Get
            Return mWorkbooks.Active
        End Get
    End Property

    Public ReadOnly Property ActiveSheet As Object
        Get
            If ActiveWorkbook Is Nothing Then Return Nothing
            Return ActiveWorkbook.ActiveSheet
        End Get
    End Property

    Public ReadOnly Property Worksheets As Sheets
        Get
            If ActiveWorkbook Is Nothing Then Return Nothing
            Return ActiveWorkbook.Worksheets
        End Get
    End Property

    ''' <summary>The selected range of the active sheet; A1 until something is selected.</summary>
    Public ReadOnly Property Selection As Object
        Get
            Dim ws As Worksheet = TryCast(ActiveSheet, Worksheet)
            If ws Is Nothing Then Return Nothing
            Dim sel As Range = TryCast(mSelection, Range)
            If sel Is Nothing OrElse sel.Worksheet IsNot ws Then mSelection = ws.Range("A1")
            Return mSelection
        End Get
    End Property

    Friend Sub SetSelection(r As Range)
        mSelection = r
    End Sub

    Public ReadOnly Property ActiveCell As Range
        Get
            Dim sel As Range = TryCast(Selection, Range)
            If sel Is Nothing Then Return Nothing
            Return sel.Cells(1, 1)
        End Get
    End Property

    Public ReadOnly Property ActiveWindow As Window
        Get
            If ActiveWorkbook Is Nothing Then Return Nothing
            Return ActiveWorkbook.Windows(0)
        End Get
    End Property

    ''' <summary>No window of its own: 0.</summary>
    Public ReadOnly Property Hwnd As Integer
        Get
            Return 0
        End Get
    End Property

    ''' <summary>Closes every workbook without saving, as Excel does with alerts off.</summary>
    Public Sub Quit()
        For Each wb As Workbook In New List(Of Workbook)(mWorkbooks.All)
            wb.Close(False)
        Next
    End Sub
End Class

Public Enum XlWindowState
    xlMaximized = -4137
    xlMinimized = -4140
    xlNormal = -4143
End Enum

Public Enum XlSummaryRow
    xlSummaryAbove = 0
    xlSummaryBelow = 1
End Enum

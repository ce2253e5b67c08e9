' Stand-in for Excel's Sheets, Worksheet and Outline objects (Microsoft.Office.Interop.Excel), part of
' the Excel stand-in: a worksheet is a ClosedXML worksheet of the workbook held in memory.
Imports ClosedXML.Excel

Public Class Sheets
    Implements IEnumerable
    Private ReadOnly mWorkbook As Workbook
    Private ReadOnly mWrapped As New Dictionary(Of IXLWorksheet, Worksheet)

    Friend Sub New(wb As Workbook)
        mWorkbook = wb
    End Sub

    Friend Function Wrap(xs As IXLWorksheet) As Worksheet
        Dim ws As Worksheet = Nothing
        If Not mWrapped.TryGetValue(xs, ws) Then
            ws = New Worksheet(mWorkbook, xs)
            mWrapped(xs) = ws
        End If
        Return ws
    End Function

    Public ReadOnly Property Count As Integer
        Get
            Return mWorkbook.Xl.Worksheets.Count
        End Get
    End Property

    ''' <summary>By 1-based position or by name.</summary>
    Default Public ReadOnly Property Item(index As Object) As Worksheet
        Get
            If TypeOf index Is String Then Return Wrap(mWorkbook.Xl.Worksheet(CStr(index)))
            Return Wrap(mWorkbook.Xl.Worksheet(CInt(index)))
        End Get
    End Property

    ''' <summary>Adds a sheet before the active one (or before/after the sheet given) and activates it.</summary>
    Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing) As Worksheet
        Dim n As Integer = Count + 1
        Do While mWorkbook.Xl.Worksheets.Contains("Sheet" & n)
            n += 1
        Loop
        Dim pos As Integer
        If After IsNot Nothing Then
            pos = CType(After, Worksheet).Index + 1
        ElseIf Before IsNot Nothing Then
            pos = CType(Before, Worksheet).Index
        ElseIf mWorkbook.ActiveSheetObject IsNot Nothing Then
            pos = mWorkbook.ActiveSheetObject.Index
        Else
            pos = 1
        End If
        Dim ws As Worksheet = Wrap(mWorkbook.Xl.Worksheets.Add("Sheet" & n, pos))
        ws.Activate()
        Return ws
    End Function

    Friend Sub Remove(ws As Worksheet)
        mWrapped.Remove(ws.Xs)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mWorkbook.Xl.Worksheets.Select(Function(s) Wrap(s)).ToList().GetEnumerator()
    End Function
End Class

Public Class Worksheet
    Private ReadOnly mWorkbook As Workbook
    Friend ReadOnly Xs As IXLWorksheet
    Private ReadOnly mOutline As New Outline

    Friend Sub New(wb As Workbook, xs As IXLWorksheet)
        mWorkbook = wb
        Me.Xs = xs
    End Sub

    Public Property Name As String
        Get
            Return Xs.Name
        End Get
        Set(value As String)
            Xs.Name = value
        End Set
    End Property

    Public ReadOnly Property Parent As Workbook
        Get
            Return mWorkbook
        End Get
    End Property

    Public ReadOnly Property Index As Integer
        Get
            Return Xs.Position
        End Get
    End Property

    Public ReadOnly Property Outline As Outline
        Get
            Return mOutline
        End Get
    End Property

    ''' <summary>Every cell of the sheet.</summary>
    Public ReadOnly Property Cells As Range
        Get
            ' Its Address is $A$1:$XFD$1048576 here, unlike Excel's $1:$1048576.
            Return New Range(Me, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
        End Get
    End Property

    Public ReadOnly Property Rows As Range
        Get
            Return Cells.Rows
        End Get
    End Property

    Public ReadOnly Property Columns As Range
        Get
            Return Cells.Columns
        End Get
    End Property

    ''' <summary>From the first to the last cell that holds a value or a format; A1 on an empty sheet.</summary>
    Public ReadOnly Property UsedRange As Range
        Get
            Dim u As IXLRange = Xs.RangeUsed(XLCellsUsedOptions.All)
            If u Is Nothing Then Return New Range(Me, 1, 1, 1, 1)
            Return New Range(Me, u.RangeAddress.FirstAddress.RowNumber, u.RangeAddress.FirstAddress.ColumnNumber,
                             u.RangeAddress.LastAddress.RowNumber, u.RangeAddress.LastAddress.ColumnNumber)
        End Get
    End Property

    ''' <summary>Range("A1:C3"), Range("A1:B2,A5:B6") or Range(cell1, cell2).</summary>
    Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
        Get
            If TypeOf Cell1 Is String Then
                Dim r As Range = Nothing
                For Each part As String In CStr(Cell1).Split(","c)
                    Dim a As IXLRangeAddress = Xs.Range(part.Trim()).RangeAddress
                    Dim one As New Range(Me, a.FirstAddress.RowNumber, a.FirstAddress.ColumnNumber, a.LastAddress.RowNumber, a.LastAddress.ColumnNumber)
                    If r Is Nothing Then r = one Else r.AddArea(one)
                Next
                If Cell2 IsNot Nothing Then Return Range(r, Cell2)
                Return r
            End If
            Dim c1 As Range = CType(Cell1, Range)
            Dim c2 As Range = If(Cell2 Is Nothing, c1, CType(Cell2, Range))
            Return New Range(Me, Math.Min(c1.Row, c2.Row), Math.Min(c1.Column, c2.Column), Math.Max(c1.LastRow, c2.LastRow), Math.Max(c1.LastColumn, c2.LastColumn))
        End Get
    End Property

    Public Sub Activate()
        mWorkbook.Activate()
        If mWorkbook.ActiveSheetObject Is Me Then Return
        mWorkbook.ActiveSheetObject = Me
        mWorkbook.Application.OnSheetActivate(Me)
    End Sub

    Public Sub [Select]()
        Activate()
    End Sub

    ''' <summary>Deletes the sheet; the sheet before it becomes active if it was.</summary>
    Public Sub Delete()
        Dim pos As Integer = Index
        mWorkbook.Worksheets.Remove(Me)
        ' Nothing asks for confirmation, and the last sheet can go too, leaving no active sheet,
        ' unlike Excel, which prompts and refuses to delete a workbook's last visible sheet.
        Xs.Delete()
        If mWorkbook.ActiveSheetObject Is Me Then
            mWorkbook.ActiveSheetObject = If(mWorkbook.Xl.Worksheets.Count = 0, Nothing, mWorkbook.Worksheets(Math.Max(1, pos - 1)))
        End If
    End Sub
End Class

Public Class Outline
    ''' <summary>
    ''' The setting is held only in this object and is not written to the file, unlike Excel, which
    ''' saves it with the sheet.
    ''' </summary>
    Public Property SummaryRow As XlSummaryRow = XlSummaryRow.xlSummaryBelow
End Class

' Stand-in for Excel's Range, Areas and Interior objects (Microsoft.Office.Interop.Excel), part of the
' Excel stand-in. A range is one or more rectangular areas of a worksheet; Rows and Columns are the
' same cells counted and indexed by row or by column. Value of one cell is its value (Date for a
' date cell); of several cells a 1-based two-dimensional array, as Excel gives it.
Imports ClosedXML.Excel

Public Class Range
    Implements IEnumerable
    Private Enum Kind
        Cells
        Rows
        Columns
    End Enum

    Private ReadOnly mSheet As Worksheet
    Private ReadOnly mAreas As New List(Of Integer())
    Private mKind As Kind = Kind.Cells

    Friend Sub New(ws As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
        mSheet = ws
        mAreas.Add(New Integer() {r1, c1, r2, c2})
    End Sub

    Private Function Derived(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, Optional k As Kind = Kind.Cells) As Range
        Dim r As New Range(mSheet, r1, c1, r2, c2)
        r.mKind = k
        Return r
    End Function

    Friend Sub AddArea(r As Range)
        mAreas.AddRange(r.mAreas)
    End Sub

    Private ReadOnly Property A As Integer()
        Get
            Return mAreas(0)
        End Get
    End Property

    Public ReadOnly Property Worksheet As Worksheet
        Get
            Return mSheet
        End Get
    End Property

    Public ReadOnly Property Parent As Worksheet
        Get
            Return mSheet
        End Get
    End Property

    Public ReadOnly Property Row As Integer
        Get
            Return A(0)
        End Get
    End Property

    Public ReadOnly Property Column As Integer
        Get
            Return A(1)
        End Get
    End Property

    Friend ReadOnly Property LastRow As Integer
        Get
            Return A(2)
        End Get
    End Property

    Friend ReadOnly Property LastColumn As Integer
        Get
            Return A(3)
        End Get
    End Property

    Private ReadOnly Property RowCount As Integer
        Get
            Return A(2) - A(0) + 1
        End Get
    End Property

    Private ReadOnly Property ColumnCount As Integer
        Get
            Return A(3) - A(1) + 1
        End Get
    End Property

    ''' <summary>Cells: of all areas; Rows and Columns: of the first area.</summary>
    Public ReadOnly Property Count As Integer
        Get
            Select Case mKind
                Case Kind.Rows : Return RowCount
                Case Kind.Columns : Return ColumnCount
            End Select
            Return mAreas.Sum(Function(x) (x(2) - x(0) + 1) * (x(3) - x(1) + 1))
        End Get
    End Property

    Public ReadOnly Property Rows As Range
        Get
            Return Derived(A(0), A(1), A(2), A(3), Kind.Rows)
        End Get
    End Property

    Public ReadOnly Property Columns As Range
        Get
            Return Derived(A(0), A(1), A(2), A(3), Kind.Columns)
        End Get
    End Property

    Public ReadOnly Property Cells As Range
        Get
            Return Derived(A(0), A(1), A(2), A(3))
        End Get
    End Property

    Public ReadOnly Property EntireRow As Range
        Get
            ' Only the first area is kept, unlike Excel, whose EntireRow keeps every area and
            ' gives addresses such as $1:$1.
            Return Derived(A(0), 1, A(2), XLHelper.MaxColumnNumber, Kind.Rows)
        End Get
    End Property

    ''' <summary>Item(row, column) relative to the range; Item(i) the i-th row, column or cell.</summary>
    Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
        Get
            Dim i As Integer = CInt(RowIndex)
            If ColumnIndex IsNot Nothing Then
                Return Derived(A(0) + i - 1, A(1) + CInt(ColumnIndex) - 1, A(0) + i - 1, A(1) + CInt(ColumnIndex) - 1)
            End If
            Select Case mKind
                Case Kind.Rows : Return Derived(A(0) + i - 1, A(1), A(0) + i - 1, A(3))
                Case Kind.Columns : Return Derived(A(0), A(1) + i - 1, A(2), A(1) + i - 1)
            End Select
            Dim r As Integer = A(0) + (i - 1) \ ColumnCount
            Dim c As Integer = A(1) + (i - 1) Mod ColumnCount
            Return Derived(r, c, r, c)
        End Get
    End Property

    Public ReadOnly Property Areas As Areas
        Get
            Return New Areas(mAreas.Select(Function(x) Derived(x(0), x(1), x(2), x(3))).ToList())
        End Get
    End Property

    Public ReadOnly Property Address As String
        Get
            Return String.Join(",", mAreas.Select(Function(x) AddressOf1(x)))
        End Get
    End Property

    Private Shared Function AddressOf1(x As Integer()) As String
        Dim first As String = "$" & XLHelper.GetColumnLetterFromNumber(x(1)) & "$" & x(0)
        If x(0) = x(2) AndAlso x(1) = x(3) Then Return first
        Return first & ":$" & XLHelper.GetColumnLetterFromNumber(x(3)) & "$" & x(2)
    End Function

    Private Function Cell(r As Integer, c As Integer) As IXLCell
        Return mSheet.Xs.Cell(r, c)
    End Function

    Private Shared Function ToExcel(v As XLCellValue, asDate As Boolean) As Object
        Select Case v.Type
            Case XLDataType.Blank : Return Nothing
            Case XLDataType.Boolean : Return v.GetBoolean()
            Case XLDataType.Number : Return v.GetNumber()
            Case XLDataType.Text : Return v.GetText()
            Case XLDataType.DateTime : Return If(asDate, CObj(v.GetDateTime()), v.GetDateTime().ToOADate())
            Case XLDataType.TimeSpan : Return v.GetTimeSpan().TotalDays
        End Select
        ' Error cells come back as text here, unlike Excel, which gives an Integer error code.
        Return v.ToString()
    End Function

    Private Function GetValues(asDate As Boolean) As Object
        If RowCount = 1 AndAlso ColumnCount = 1 Then Return ToExcel(Cell(A(0), A(1)).Value, asDate)
        Dim arr As Array = Array.CreateInstance(GetType(Object), New Integer() {RowCount, ColumnCount}, New Integer() {1, 1})
        For r As Integer = 1 To RowCount
            For c As Integer = 1 To ColumnCount
                arr.SetValue(ToExcel(Cell(A(0) + r - 1, A(1) + c - 1).Value, asDate), r, c)
            Next
        Next
        Return arr
    End Function

    ''' <summary>A single value goes into every cell; an array is laid from the top-left cell.</summary>
    Private Sub SetValues(v As Object)
        ' Only the first area is written, unlike Excel, which fills every area; cells past an
        ' array's bounds stay as they were, where Excel puts #N/A in them.
        Dim arr As Array = TryCast(v, Array)
        For r As Integer = 0 To RowCount - 1
            For c As Integer = 0 To ColumnCount - 1
                Dim x As Object = v
                If arr IsNot Nothing Then
                    If arr.Rank = 2 Then
                        If r > arr.GetUpperBound(0) - arr.GetLowerBound(0) OrElse c > arr.GetUpperBound(1) - arr.GetLowerBound(1) Then Continue For
                        x = arr.GetValue(arr.GetLowerBound(0) + r, arr.GetLowerBound(1) + c)
                    Else
                        If c > arr.Length - 1 Then Continue For
                        x = arr.GetValue(arr.GetLowerBound(0) + c)
                    End If
                End If
                Cell(A(0) + r, A(1) + c).Value = XLCellValue.FromObject(x)
            Next
        Next
    End Sub

    Public Property Value(Optional RangeValueDataType As Object = Nothing) As Object
        Get
            Return GetValues(True)
        End Get
        Set(v As Object)
            SetValues(v)
        End Set
    End Property

    Public Property Value2 As Object
        Get
            Return GetValues(False)
        End Get
        Set(v As Object)
            SetValues(v)
        End Set
    End Property

    ''' <summary>The first cell's value as the sheet shows it.</summary>
    Public ReadOnly Property Text As String
        Get
            ' Excel gives Null when the cells' texts differ; here it is always the first cell's.
            Return Cell(A(0), A(1)).GetFormattedString()
        End Get
    End Property

    Public Property NumberFormat As String
        Get
            Return Cell(A(0), A(1)).Style.NumberFormat.Format
        End Get
        Set(value As String)
            mSheet.Xs.Range(A(0), A(1), A(2), A(3)).Style.NumberFormat.Format = value
        End Set
    End Property

    ''' <summary>Excel counts outline levels from 1 (no grouping); the first row's level.</summary>
    Public ReadOnly Property OutlineLevel As Object
        Get
            Return mSheet.Xs.Row(A(0)).OutlineLevel + 1
        End Get
    End Property

    Public ReadOnly Property Hidden As Boolean
        Get
            ' Excel allows Hidden only on whole rows or columns; here any range answers from its
            ' first row and column.
            Return mSheet.Xs.Row(A(0)).IsHidden OrElse mSheet.Xs.Column(A(1)).IsHidden
        End Get
    End Property

    Public ReadOnly Property Interior As Interior
        Get
            Return New Interior(Cell(A(0), A(1)))
        End Get
    End Property

    ''' <summary>The format as shown; the stand-in applies no conditional formats, so the cell's own.</summary>
    Public ReadOnly Property DisplayFormat As Range
        Get
            Return Me
        End Get
    End Property

    ''' <summary>12 (xlCellTypeVisible): the cells whose row and column are not hidden, as areas of whole row runs.</summary>
    Public Function SpecialCells(Type As Integer, Optional Value As Object = Nothing) As Range
        If Type <> 12 Then Throw New NotSupportedException("SpecialCells " & Type)
        Dim result As Range = Nothing
        For Each x As Integer() In mAreas
            ' A hidden column between the first and last visible ones stays in each area, unlike
            ' Excel, which leaves it out.
            Dim cols = Enumerable.Range(x(1), x(3) - x(1) + 1).Where(Function(c) Not mSheet.Xs.Column(c).IsHidden).ToList()
            If cols.Count = 0 Then Continue For
            Dim r As Integer = x(0)
            Do While r <= x(2)
                If mSheet.Xs.Row(r).IsHidden Then r += 1 : Continue Do
                Dim r2 As Integer = r
                Do While r2 < x(2) AndAlso Not mSheet.Xs.Row(r2 + 1).IsHidden
                    r2 += 1
                Loop
                Dim one As Range = Derived(r, cols.First(), r2, cols.Last())
                If result Is Nothing Then result = one Else result.AddArea(one)
                r = r2 + 1
            Loop
        Next
        If result Is Nothing Then Throw New Global.System.Runtime.InteropServices.COMException("No cells were found.")
        Return result
    End Function

    ''' <summary>Copies values and formats to Destination's top-left cell; several areas are laid one under another.</summary>
    Public Sub Copy(Optional Destination As Object = Nothing)
        ' Without a Destination this fails on the null, unlike Excel, which copies to the
        ' clipboard.
        Dim dest As Range = CType(Destination, Range)
        Dim dr As Integer = dest.Row
        For Each x As Integer() In mAreas
            For r As Integer = x(0) To x(2)
                For c As Integer = x(1) To x(3)
                    dest.mSheet.Xs.Cell(dr, dest.Column + c - x(1)).CopyFrom(Cell(r, c))
                Next
                dr += 1
            Next
        Next
    End Sub

    Public Sub [Select]()
        ' Excel's Select fails on a range of a sheet that is not active; here the sheet is
        ' activated first.
        mSheet.Activate()
        mSheet.Parent.Application.SetSelection(Me)
    End Sub

    Public Sub Activate()
        [Select]()
    End Sub

    ''' <summary>For Each gives cells, or rows or columns when taken from Rows or Columns.</summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Dim items As New List(Of Range)
        For Each x As Integer() In mAreas
            Select Case mKind
                Case Kind.Rows
                    For r As Integer = x(0) To x(2) : items.Add(Derived(r, x(1), r, x(3))) : Next
                Case Kind.Columns
                    For c As Integer = x(1) To x(3) : items.Add(Derived(x(0), c, x(2), c)) : Next
                Case Else
                    For r As Integer = x(0) To x(2)
                        For c As Integer = x(1) To x(3) : items.Add(Derived(r, c, r, c)) : Next
                    Next
            End Select
        Next
        Return items.GetEnumerator()
    End Function
End Class

Public Class Areas
    Implements IEnumerable
    Private ReadOnly mList As List(Of Range)

    Friend Sub New(list As List(Of Range))
        mList = list
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return mList.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(Index As Integer) As Range
        Get
            Return mList(Index - 1)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mList.GetEnumerator()
    End Function
End Class

''' <summary>A cell's fill: Pattern -4142 (xlNone) when it has none, else 1 (xlSolid); Color as Excel's BGR number.</summary>
Public Class Interior
    Private ReadOnly mCell As IXLCell

    Friend Sub New(c As IXLCell)
        mCell = c
    End Sub

    Public ReadOnly Property Pattern As Integer
        Get
            ' Any pattern but none reads as 1, unlike Excel, which gives the pattern's own
            ' constant.
            If mCell.Style.Fill.PatternType = XLFillPatternValues.None Then Return -4142
            Return 1
        End Get
    End Property

    Public Property Color As Object
        Get
            Dim f = mCell.Style.Fill
            ' Theme and indexed colours read as white here, unlike Excel, which gives their actual
            ' colour.
            If f.PatternType = XLFillPatternValues.None OrElse f.BackgroundColor.ColorType <> XLColorType.Color Then Return CDbl(&HFFFFFF)
            Dim c As Drawing.Color = f.BackgroundColor.Color
            Return CDbl(c.R + c.G * 256 + c.B * 65536)
        End Get
        Set(value As Object)
            Dim n As Integer = CInt(value)
            mCell.Style.Fill.BackgroundColor = XLColor.FromArgb(n And &HFF, (n >> 8) And &HFF, (n >> 16) And &HFF)
        End Set
    End Property
End Class

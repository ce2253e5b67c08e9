' Stand-in for Excel's Workbooks, Workbook and Window objects (Microsoft.Office.Interop.Excel), part of
' the Excel stand-in: a workbook is an .xlsx file held in memory by ClosedXML until it is saved.
Imports ClosedXML.Excel

Public Class Workbooks
    Implements IEnumerable
    Private ReadOnly mApp As Application
    Private ReadOnly mList As New List(Of Workbook)
    Friend Active As Workbook

    Friend Sub New(app As Application)
        mApp = app
    End Sub

    Friend ReadOnly Property All As List(Of Workbook)
        Get
            Return mList
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return mList.Count
        End Get
    End Property

    ''' <summary>By 1-based index or by file name.</summary>
    Default Public ReadOnly Property Item(index As Object) As Workbook
        Get
            If TypeOf index Is String Then
                Return mList.First(Function(w) String.Equals(w.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
            End If
            Return mList(CInt(index) - 1)
        End Get
    End Property

    ''' <summary>Opens an .xlsx file (an open one is activated instead) and makes it active.</summary>
    Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Workbook
        Dim full As String = IO.Path.GetFullPath(Filename.Replace("\"c, IO.Path.DirectorySeparatorChar))
        Dim wb As Workbook = mList.FirstOrDefault(Function(w) w.FullName = full)
        If wb Is Nothing Then
            If Not IO.File.Exists(full) Then Throw New IO.FileNotFoundException("Excel can't find the file.", full)
            ' ReadOnly and UpdateLinks are ignored, so a later Save writes over the file, unlike
            ' Excel, which won't save a read-only workbook over its own file.
            wb = New Workbook(mApp, New XLWorkbook(full), full)
            mList.Add(wb)
        End If
        wb.Activate()
        Return wb
    End Function

    Public Function Add() As Workbook
        Dim xl As New XLWorkbook()
        xl.AddWorksheet("Sheet1")
        ' The name counts the open workbooks, so it can repeat after a close, unlike Excel, which
        ' numbers new books by a running count.
        Dim wb As New Workbook(mApp, xl, "Book" & (mList.Count + 1))
        mList.Add(wb)
        wb.Activate()
        Return wb
    End Function

    Friend Sub Remove(wb As Workbook)
        mList.Remove(wb)
        If Active Is wb Then Active = mList.LastOrDefault()
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mList.ToList().GetEnumerator()
    End Function
End Class

Public Class Workbook
    Private ReadOnly mApp As Application
    Private mFullName As String
    Private ReadOnly mSheets As Sheets
    Friend ReadOnly Xl As XLWorkbook
    Friend ActiveSheetObject As Worksheet
    Private ReadOnly mWindows As New List(Of Window)

    Friend Sub New(app As Application, xl As XLWorkbook, fullName As String)
        mApp = app
        Me.Xl = xl
        mFullName = fullName
        mSheets = New Sheets(Me)
        mWindows.Add(New Window(Me))
        If xl.Worksheets.Count > 0 Then
            Dim first As IXLWorksheet = If(xl.Worksheets.FirstOrDefault(Function(s) s.TabActive), xl.Worksheet(1))
            ActiveSheetObject = mSheets.Wrap(first)
        End If
    End Sub

    Public ReadOnly Property Application As Application
        Get
            Return mApp
        End Get
    End Property

    Public ReadOnly Property FullName As String
        Get
            Return mFullName
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return IO.Path.GetFileName(mFullName)
        End Get
    End Property

    Public ReadOnly Property Path As String
        Get
            If Not IO.Path.IsPathRooted(mFullName) Then Return ""
            Return IO.Path.GetDirectoryName(mFullName)
        End Get
    End Property

    Public ReadOnly Property Worksheets As Sheets
        Get
            Return mSheets
        End Get
    End Property

    Public ReadOnly Property Sheets As Sheets
        Get
            Return mSheets
        End Get
    End Property

    Public ReadOnly Property ActiveSheet As Object
        Get
            Return ActiveSheetObject
        End Get
    End Property

    Public ReadOnly Property Windows As List(Of Window)
        Get
            Return mWindows
        End Get
    End Property

    Public Sub Activate()
        If mApp.Workbooks.Active Is Me Then Return
        mApp.Workbooks.Active = Me
        mApp.OnWorkbookActivate(Me)
    End Sub

    Public Sub Save()
        Xl.SaveAs(mFullName)
    End Sub

    Public Sub SaveAs(Filename As String)
        mFullName = IO.Path.GetFullPath(Filename.Replace("\"c, IO.Path.DirectorySeparatorChar))
        Xl.SaveAs(mFullName)
    End Sub

    Public Sub Close(Optional SaveChanges As Object = Nothing)
        ' With SaveChanges omitted nothing is saved and nobody is asked, unlike Excel, which
        ' prompts when the workbook has changed.
        If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then Save()
        mApp.Workbooks.Remove(Me)
        Xl.Dispose()
    End Sub
End Class

''' <summary>A workbook's window: only its state.</summary>
Public Class Window
    Private ReadOnly mWorkbook As Workbook
    Public Property WindowState As XlWindowState = XlWindowState.xlNormal

    Friend Sub New(wb As Workbook)
        mWorkbook = wb
    End Sub

    Public Sub Activate()
        mWorkbook.Activate()
    End Sub
End Class

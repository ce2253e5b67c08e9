' Declares the form's private state (boolean flags, text fields that start empty, a line array
' with an index and a font, and a header cache) and calls InitializeComponent in its constructor.
Partial Public Class FormXLSMainWindow

    Private bProfileLoaded As Boolean
    Private mMapMissing As String = ""
    Private mMapDateProblems As String = ""
    Private mRaiseCount As Integer
    Private mDidProfileAutoLoad As Boolean
    Private mLoadingSheet As Boolean
    Private mPrintLines() As String
    Private mPrintIndex As Integer
    Private mPrintFont As Font
    Private mProfileComboLoading As Boolean
    Private mFieldListsKey As String = ""
    Private mHeaderCache() As String

    Public Sub New()
        InitializeComponent()
    End Sub

End Class

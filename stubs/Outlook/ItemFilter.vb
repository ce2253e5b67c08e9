' Stand-in for the Outlook interop assembly (Microsoft.Office.Interop.Outlook): evaluates the filter
' strings of Items.Find: [Field] op "value" comparisons (=, <>, <, <=, >, >=) joined with And, Or, Not and
' parentheses. Dates and numbers in quotes are read in the current culture, as Outlook reads them.
Imports System.Globalization
Imports System.Text.RegularExpressions

Friend Class ItemFilter
    Private ReadOnly _tokens As New List(Of String)
    Private _pos As Integer
    Private ReadOnly _test As Func(Of Object, Boolean)

    ''' <summary>The latest date any comparison names, which bounds the expansion of recurrences.</summary>
    Public LatestDate As Date?

    Public Sub New(ByVal filter As String)
        For Each m As Match In Regex.Matches(filter, "\[[^\]]+\]|""(?:[^""]|"""")*""|'(?:[^']|'')*'|<=|>=|<>|=|<|>|\(|\)|[^\s()=<>]+")
            _tokens.Add(m.Value)
        Next
        _test = ParseOr()
        If _pos < _tokens.Count Then Throw New ArgumentException("Cannot parse the filter: " & filter)
    End Sub

    Public Function Matches(ByVal item As Object) As Boolean
        Return _test(item)
    End Function

    Private Function Peek() As String
        Return If(_pos < _tokens.Count, _tokens(_pos), "")
    End Function

    Private Function Take() As String
        If _pos >= _tokens.Count Then Throw New ArgumentException("The filter ends too early.")
        _pos += 1
        Return _tokens(_pos - 1)
    End Function

    Private Function ParseOr() As Func(Of Object, Boolean)
        Dim left = ParseAnd()
        While String.Equals(Peek(), "or", StringComparison.OrdinalIgnoreCase)
            Take()
            Dim a = left, b = ParseAnd()
            left = Function(i) a(i) OrElse b(i)
        End While
        Return left
    End Function

    Private Function ParseAnd() As Func(Of Object, Boolean)
        Dim left = ParseUnary()
        While String.Equals(Peek(), "and", StringComparison.OrdinalIgnoreCase)
            Take()
            Dim a = left, b = ParseUnary()
            left = Function(i) a(i) AndAlso b(i)
        End While
        Return left
    End Function

    Private Function ParseUnary() As Func(Of Object, Boolean)
        If String.Equals(Peek(), "not", StringComparison.OrdinalIgnoreCase) Then
            Take()
            Dim inner = ParseUnary()
            Return Function(i) Not inner(i)
        End If
        If Peek() = "(" Then
            Take()
            Dim inner = ParseOr()
            If Take() <> ")" Then Throw New ArgumentException("A parenthesis is not closed.")
            Return inner
        End If
        Dim field = Take()
        If Not field.StartsWith("[") Then Throw New ArgumentException("A field name in brackets is expected: " & field)
        Dim op = Take()
        Dim literal = Unquote(Take())
        Dim d As Date
        If Date.TryParse(literal, CultureInfo.CurrentCulture, DateTimeStyles.None, d) AndAlso (Not LatestDate.HasValue OrElse d > LatestDate.Value) Then LatestDate = d
        Return Function(i) Compare(FieldValue(i, field), op, literal)
    End Function

    Private Shared Function Unquote(ByVal t As String) As String
        If t.Length >= 2 AndAlso (t(0) = """"c OrElse t(0) = "'"c) Then Return t.Substring(1, t.Length - 2).Replace(t(0) & t(0), t(0))
        Return t
    End Function

    Private Shared Function Compare(ByVal value As Object, ByVal op As String, ByVal literal As String) As Boolean
        If value Is Nothing Then Return False
        Dim c As Integer
        If TypeOf value Is Date Then
            Dim d As Date
            If Not Date.TryParse(literal, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return False
            c = DirectCast(value, Date).CompareTo(d)
        ElseIf TypeOf value Is Boolean Then
            Dim b = String.Equals(literal, "true", StringComparison.OrdinalIgnoreCase) OrElse literal = "-1" OrElse literal = "1"
            c = DirectCast(value, Boolean).CompareTo(b)
        ElseIf TypeOf value Is String Then
            c = String.Compare(CStr(value), literal, StringComparison.OrdinalIgnoreCase)
        Else
            Dim n As Double
            If Not Double.TryParse(literal, NumberStyles.Any, CultureInfo.CurrentCulture, n) Then Return False
            c = Convert.ToDouble(value).CompareTo(n)
        End If
        Select Case op
            Case "=" : Return c = 0
            Case "<>" : Return c <> 0
            Case "<" : Return c < 0
            Case "<=" : Return c <= 0
            Case ">" : Return c > 0
            Case ">=" : Return c >= 0
        End Select
        Throw New ArgumentException("Unknown comparison: " & op)
    End Function

    ''' <summary>The value of an item property named as in a filter or Sort: "[Due Date]" or "start".</summary>
    Public Shared Function FieldValue(ByVal item As Object, ByVal field As String) As Object
        ' An unknown field gives Nothing here, which Compare turns into false for every operator,
        ' even <>; Outlook's Find raises an error for a property name it does not know.
        Dim name = field.Trim("["c, "]"c, " "c).Replace(" ", "")
        Dim p = item.GetType().GetProperties().FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase) AndAlso x.GetIndexParameters().Length = 0)
        If p Is Nothing Then Return Nothing
        Return p.GetValue(item, Nothing)
    End Function
End Class

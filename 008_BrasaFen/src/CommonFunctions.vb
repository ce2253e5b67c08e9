Imports System.IO
Imports MSProject = Microsoft.Office.Interop.MSProject

''' <summary>
''' Position of a symbol's text beside it, as the chart host numbers it (4 is right of the symbol).
''' </summary>
Public Enum TextPosition
    TextRight = 4
End Enum

''' <summary>
''' Status messages, the enterprise field list, opening a listed schedule and placing a form: the
''' helpers that the chart builds and refreshes share.
''' </summary>
Public Module CommonFunctions

    ''' <summary>
    ''' Shows the step in progress on the status form, with the reminder that ESC cancels.
    ''' </summary>
    Public Sub Refreshstatusform(ByRef instring As String, ByVal objmilestonestemp As Object)
        FNname = "refreshstatusform"
        Try
            MilesSetStatusMessage("ESC to Cancel" & " - " & instring, "", "", objmilestonestemp)
        Catch
            Logerrormessage("E1", "refreshstatusform")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the two status lines of the status form, and the file name when one is given.
    ''' </summary>
    Public Sub MilesSetStatusMessage(ByVal statusfield1 As String, ByVal statusfield2 As String, ByVal filename As String, ByVal objmilestonestemp As Object)
        formstatusformx.StatusField1.Text = statusfield1
        formstatusformx.StatusField2.Text = statusfield2
        If Len(If(filename, "")) >= 1 Then formstatusformx.FileName.Text = filename
    End Sub

    ''' <summary>
    ''' Loads the enterprise custom fields that the wizard saved (names and field constants, comma
    ''' separated) into enterprisefields, enterprisecontants and enterprisefieldtype. The type is
    ''' taken from the name. enterprisefieldcount is the last index, or -1 when there are none.
    ''' </summary>
    Public Sub GetCustomEnterpriseFieldsFromRegistry()
        FNname = "GetCustomEnterpriseFieldsFromRegistry"
        If bIsFileXML Then Return
        Try
            Dim enterprisefieldnames As String = Getregistrysetting("EnterpriseFieldList", "")
            Dim EFnames() As String = Split(enterprisefieldnames, ",")
            Dim EFconstants() As String = Split(Getregistrysetting("EnterpriseFieldConstants", ""), ",")
            enterprisefieldcount = If(Len(Trim(enterprisefieldnames)) > 0, UBound(EFnames), -1)
            For ii As Integer = 0 To enterprisefieldcount
                enterprisecontants(ii) = EFconstants(ii)
                enterprisefields(ii) = EFnames(ii)
                Dim s As String = LCase(EFnames(ii))
                enterprisefieldtype(ii) = "Text"
                If InStr(s, "cost") Then
                    enterprisefieldtype(ii) = "Cost"
                ElseIf InStr(s, "flag") Then
                    enterprisefieldtype(ii) = "Flag"
                ElseIf InStr(s, "duration") Then
                    enterprisefieldtype(ii) = "Duration"
                ElseIf InStr(s, "date") Then
                    enterprisefieldtype(ii) = "Date"
                ElseIf InStr(s, "number") Then
                    enterprisefieldtype(ii) = "Number"
                End If
            Next
            ' When the last two entries have the same name and constant, the final one is dropped.
            If enterprisefieldcount > 0 AndAlso enterprisefields(enterprisefieldcount) = enterprisefields(enterprisefieldcount - 1) AndAlso
                enterprisecontants(enterprisefieldcount) = enterprisecontants(enterprisefieldcount - 1) Then enterprisefieldcount -= 1
        Catch ex As Exception
            Logerrormessage("E1", "GetCustomEnterpriseFieldsFromRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' Opens a schedule of the refresh list in the running Microsoft Project (started when there is
    ''' none) and returns it. Throws when the file is missing or Project does not open it.
    ''' </summary>
    Public Function GetObjectForNamedFile(ByVal ObjMilestones As Object, ByVal filename As String) As MSProject.Project
        FNname = "GetObjectForNamedFile"
        Logthis("opening " & filename, "GetObjectForNamedFile", ObjMilestones)
        If Not File.Exists(filename) Then Throw New FileNotFoundException("File not found", filename)
        If MPCMain.MicrosoftProjectObject Is Nothing Then MPCMain.MicrosoftProjectObject = CreateObject("MSProject.Application")
        If Not MPCMain.MicrosoftProjectObject.FileOpenEx(filename, True) Then Throw New IOException("Microsoft Project did not open " & filename)
        Return MPCMain.MicrosoftProjectObject.ActiveProject
    End Function

    ''' <summary>
    ''' Places a form 200 pixels right of and below the chart window's saved position, inside the
    ''' working area of that screen.
    ''' </summary>
    Public Sub MoveTheForm(ByVal formname As Form)
        Dim x As Integer = Getregistrysettinginteger("Milesxpos", "0") + 200
        Dim y As Integer = Getregistrysettinginteger("Milesypos", "0") + 200
        Dim area As Rectangle = Screen.FromPoint(New Point(x, y)).WorkingArea
        x = Math.Max(area.Left, Math.Min(x, area.Right - formname.Width))
        y = Math.Max(area.Top, Math.Min(y, area.Bottom - formname.Height))
        formname.SetBounds(x, y, formname.Width, formname.Height)
    End Sub

    ''' <summary>
    ''' Turns the chart's yearly, quarterly, monthly, weekly and daily vertical gridlines on or off,
    ''' in the order of GridlineKeys; with no picks, as the saved settings say. The chart host
    ''' numbers these gridlines 0 (yearly), 2 (quarterly), 3 (monthly), 4 (weekly), 5 (daily).
    ''' </summary>
    Public Sub ApplyVerticalGridlines(ByVal ObjMilestones As Object, ByVal picks As Boolean())
        Dim gridtypes As Integer() = {0, 2, 3, 4, 5}
        Try
            For ix As Integer = 0 To 4
                Dim show As Boolean = If(picks Is Nothing, Getregistrysettinginteger(GridlineKeys(ix), "0") = 1, picks(ix))
                ObjMilestones.setscheduleverticalgridlines(gridtypes(ix), RGB(0, 0, 0), 2, If(show, 1, 0))
            Next
        Catch ex As Exception
            Logerrormessage("E1", "ApplyVerticalGridlines")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the three text lines of one symbol. bthisSymbolTextChanged is set when a line differs
    ''' from what the symbol showed.
    ''' </summary>
    Public Sub UpdateOneSymbolText(ByVal mlstask As Integer, ByVal nsym As Integer, ByVal text1 As String, ByVal text2 As String, ByVal text3 As String, ByVal ObjMilestones As Object)
        Dim newtext As String() = {text1, text2, text3}
        For line As Integer = 1 To 3
            If CStr(ObjMilestones.getsymbolproperty(mlstask, nsym, "SymbolText", line)) <> If(newtext(line - 1), "") Then
                ObjMilestones.setsymbolproperty(mlstask, nsym, "SymbolText", If(newtext(line - 1), ""), line)
                bthisSymbolTextChanged = True
            End If
        Next
    End Sub
End Module

' Reads and writes per-user settings through VB's GetSetting, SaveSetting and DeleteSetting,
' always under the same application and section names, and adds typed and fallback-aware readers
' on top of them. The alignment reader checks several sources in order: the loaded P6 XML data,
' the current key, a legacy key, and finally "Monthly". The alignment saver writes both keys so
' the two stay in step. The module also checks date field names against a list, shows user
' messages over a hidden topmost owner form, and converts numeric strings to Double. Most routines
' set the shared FNname first, and failures are logged with Logerrormessage instead of being
' thrown.
Imports System

Partial Public Module MPCWizMain

    Public Function Getregistrysettinginteger(ByRef keyname As String, ByRef defaultvalue As String) As Integer
        FNname = "getregistrysetting"
        Dim goodresults As Integer = 0
        ' GetSetting returns defaultvalue when the key has never been saved, so the default also
        ' passes through the integer conversion.
        Dim results As String = GetSetting("milestones", "cyvovex", keyname, defaultvalue)
        Try
            ' If the conversion throws, the error is logged and the function returns 0 rather than
            ' the default.
            goodresults = SmartStringToInt(results, 1)
        Catch ex As Exception
            Logerrormessage("E1", "getregistrysetting")
        End Try
        Return goodresults
    End Function
    Public Function Getregistrysetting(ByRef keyname As String, ByRef defaultvalue As String) As String
        FNname = "getregistrysetting"

        Return GetSetting("milestones", "cyvovex", keyname, defaultvalue)
    End Function
    Public Function GetValuesetalignmentSetting() As String
        'will first look in project file for alignment setting
        If bIsFileP6XML = True Then
            ' When a P6 XML file is loaded, its own alignment wins and stored settings are not
            ' consulted.
            Return P6EvAlignment(P6Data)

        End If
        Dim results As String = Getregistrysetting("valuesetalignment", "")
        ' Trim means a blank or whitespace-only value counts as unset, so the lookup falls through
        ' to the next source.
        If Len(Trim(results)) = 0 Then
            results = Getregistrysetting("GraphUnits", "") 'for legacy systems that set gpaph units
        End If
        If Len(Trim(results)) = 0 Then
            results = "Monthly"
        End If
        Return results
    End Function
    Public Sub SaveValuesetalignmentSetting(ByRef newalignment As String)
        Saveregistrysetting("valuesetalignment", newalignment)
        Saveregistrysetting("GraphUnits", newalignment)
    End Sub
    Public Sub Saveregistrysetting(ByRef keyname As String, ByRef valtosave As String)
        Try
            FNname = "saveregistrysetting"
            ' A Nothing value is stored as an empty string, which GetValuesetalignmentSetting
            ' later treats as unset.
            If Not valtosave Is Nothing Then
                SaveSetting("milestones", "cyvovex", keyname, valtosave)
            Else
                SaveSetting("milestones", "cyvovex", keyname, "")
            End If

        Catch ex As Exception
            Logerrormessage("E1", "saveregistrysetting")
        End Try
    End Sub
    Public Sub Deleteregistrysetting(ByRef keyname As String)
        Try
            FNname = "deleteregistrysetting"
            ' DeleteSetting throws when the key or section does not exist, and the empty Catch
            ' makes deleting a missing key a silent no-op.
            DeleteSetting("milestones", "cyvovex", keyname)
        Catch
        End Try
    End Sub
    Public Function Isavaliddatefield(ByRef fieldin As String) As Boolean
        Dim results As Boolean = False
        FNname = "isavaliddatefield"
        Try
            FNname = "isavaliddatefield"
            ' "none" and any name shorter than three characters are rejected before the list is
            ' scanned.
            If fieldin = "none" Then Exit Try
            If Len(fieldin) < 3 Then Exit Try
            Dim i As Integer
            ' Scans entries 1 through 88 of datefieldlist and compares both sides after
            ' FixedUpText normalization, returning True on the first match.
            For i = 1 To 88
                If FixedUpText(fieldin) = FixedUpText(datefieldlist(i)) Then
                    results = True
                    Exit Try
                End If
            Next i
        Catch ex As Exception
            Logerrormessage("E1", "isavaliddatefield")
        End Try
        Return results
    End Function
    Public Sub GetCustomTaskLinksShown(ByVal ObjMilestones As Object)
        ' Late-bound call, so the argument only needs to expose getmiscproperty at run time.
        CustomTaskLinksShown = SmartStringToInt(ObjMilestones.getmiscproperty("TaskLinksVisible"), 1)
    End Sub

    Public Sub DoHavingTroubleExporting(ByVal whichmessage As Integer)
        'all exports should use this routine
        Select Case whichmessage
            Case 1 'Screen Export
                DoStandardMessageBox("Having trouble exporting the schedule to project.")
            Case 2
                DoStandardMessageBox("Having trouble communicating with Microsoft Project.")
            Case 3 'Print Screen
                DoStandardMessageBox("Having trouble exporting the schedule to project.")
        End Select
    End Sub
    Public Sub Dobadprojectobjectmsg(ByVal whichmessage As Integer)
        If whichmessage = 1 Then
            DoStandardMessageBox("Project to Milestones Wizard is having trouble communicating with Microsoft Project via automation.  Check to make sure that any recent changes/edits to your Microsoft Project file have been saved.  If this error persists please contact support.")
        Else
            DoStandardMessageBox("Project to Milestones Wizard is having trouble communicating with the active Microsoft Project schedule via automation.  Check to make sure that the project is open and that any recent changes/edits to the Microsoft Project file have been saved.  If this error persists please contact support.")

        End If

    End Sub

    Public Sub DoStandardMessageBox(ByVal messagetodisplay As String)
        'form to use as the owner because otherwise message boxes may come up behind the parent
        Dim f As System.Windows.Forms.Form = Nothing
        'owner could be disposed - so catch errors here
        Try
            ' An invisible 1x1 topmost form is shown and activated so that the MessageBox has a
            ' front-most owner.
            f = New System.Windows.Forms.Form With {
                .TopMost = True, 'so visually comes to the front
                .ShowInTaskbar = False,
                .FormBorderStyle = Windows.Forms.FormBorderStyle.None,
                .Opacity = 0,
                .StartPosition = Windows.Forms.FormStartPosition.CenterScreen,
                .Size = New System.Drawing.Size(1, 1)
            }
            f.Show()
            f.Activate()
            Windows.Forms.MessageBox.Show(f, messagetodisplay, "Message from Project to Milestones Wizard", Windows.Forms.MessageBoxButtons.OK)
        Catch ex As Exception
            Try
                ' If building the owner form or showing the box fails, the message is shown again
                ' with no owner, and any further error is ignored.
                MsgBox(messagetodisplay, , "Message from Project to Milestones Wizard")
            Catch
            End Try
        Finally
            Try
                ' The helper form is closed and disposed whether or not the message was shown.
                If Not f Is Nothing Then
                    f.Close()
                    f.Dispose()
                End If
            Catch
            End Try
        End Try
    End Sub
    Public Function Smartstringtodouble(ByVal instringx As String) As Double
        Dim newstring As String
        Dim Nofi As System.Globalization.NumberFormatInfo = System.Globalization.CultureInfo.CurrentCulture.NumberFormat 'does decimal separator based on regional settings
        Try
            Dim decimalseparator As String = Nofi.NumberDecimalSeparator

            FNname = "smartstringtodouble"
            'first see if input string already has decimal in it if not handle as a legacy input
            newstring = instringx
            Dim found As Integer

            ' Only "." is handled specially. Strings without it go straight to CDbl under the
            ' current culture.
            found = InStr(instringx, ".")
            If found <> 0 Then 'first see if string already has decimal in it if not handle same as the old method
                found = InStr(instringx, ".")
                ' A trailing dot is dropped, and more than two decimal digits are cut off (not
                ' rounded). For example, "12.3456" has its dot at 3 and length 7, and because 5 <
                ' 7 it becomes "12.34". With a comma culture that turns into "12,34" and then
                ' 12.34, while "7." becomes "7".
                If found = Len(instringx) Then
                    newstring = Left(newstring, found - 1)
                Else
                    If found + 2 < Len(instringx) Then
                        newstring = Left(newstring, found + 2)
                    End If
                End If
                newstring = Replace(newstring, ".", decimalseparator)
            End If
            Smartstringtodouble = CDbl(newstring)
            Exit Function

        Catch ex As Exception
            Logerrormessage("SmartStringtoDouble Function caught an error converting: " & instringx, "smartstringtodouble")
        End Try
        ' This is reached only when CDbl or the string handling throws, after the error has been
        ' logged.
        Smartstringtodouble = -1
    End Function

End Module

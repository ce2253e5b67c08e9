' Helper routines for a wizard: moving from one form to the next while keeping the window where
' the user left it, resetting the column choices, formatting a minute count in the project's
' default work units, and reading a task's WBS code. Each routine first sets the shared FNname.
' The shared Milesxpos and Milesypos carry the window position from one form switch to the next.
Option Explicit On
Imports System
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports System.Reflection
Imports BrasaFen.MPCFormsFns
Imports BrasaFen.MPCWizFns
Imports Microsoft.Office.Interop.MSForms
Imports System.Runtime.InteropServices
Imports System.Drawing.Text
Imports Microsoft.Office.Interop.Excel
Imports BrasaFen.MPCWizMain
Imports BrasaFen.MPCMain
Imports System.Drawing.Imaging
Imports BrasaFen.MPCFormsA
Imports Microsoft.Win32
Imports System.Windows.Forms


Module MPCWizFns2

    Public Sub Shownewform(ByVal newformname As Form, ByRef oldform As Form)
        FNname = "shownewform"
        Logthis("1", "shownewform", objmilestones)
        ' The final options form is filled by Initfinaloptions before it is made visible, so it
        ' never shows empty contents.
        If newformname.Name = "frmFinalOptions" Then
            FormWizardLayout.Initfinaloptions()
        End If
        Try
            If newformname.Visible = False Then newformname.Visible = True
            oldform.Visible = False
            ' The position of the form being left is saved first, so a window the user dragged
            ' keeps its place on the next form and on later switches.
            If oldform.Left <> Milesxpos Then Milesxpos = SmarterC1INT(oldform.Left)
            If oldform.Top <> Milesypos Then Milesypos = SmarterC1INT(oldform.Top)
            ' BoundsSpecified.Location applies only the left and top values, so the zero width and
            ' height are ignored.
            newformname.SetBounds(SmarterC1INT(Milesxpos), SmarterC1INT(Milesypos), 0, 0, BoundsSpecified.Location)
            newformname.BringToFront()
            newformname.TopMost = True
            newformname.Enabled = True
        Catch ex As Exception
            Logerrormessage("E1", "shownewform")
        End Try
    End Sub
    Public Sub Resetcolumns()
        FNname = "resetcolumns"
        errortext = "start" 'error trap marker 1
        'set left and right columns to default
        ColumnLeft(1) = "name"
        ColumnLeft(2) = "none"
        ColumnLeft(3) = "none"
        ColumnLeft(4) = "none"
        ColumnLeft(5) = "none"
        ColumnLeft(6) = "none"
        ColumnLeft(7) = "none"
        ColumnLeft(8) = "none"
        ColumnLeft(9) = "none"
        ColumnLeft(10) = "none"
        ColumnRight(1) = "none"
        ColumnRight(2) = "none"
        ColumnRight(3) = "none"
        ColumnRight(4) = "none"
        ColumnRight(5) = "none"
        ColumnRight(6) = "none"
        ColumnRight(7) = "none"
        ColumnRight(8) = "none"
        ColumnRight(9) = "none"
        ColumnRight(10) = "none"
        errortext = "finish" 'error trap marker 1

    End Sub

    Public Function GetWorkString(ByRef minutesin As Double, ByRef flagx As Integer) As String
        FNname = "getworkstring"
    'converts the input number of minutes into a string answer based on the default work units, either minutes, hours, days, weeks
    'also handles situation where duration labelled in hours but working day set to 8 hours
    'if flagx = 2 then return just the number with no units attached
    'otherwise the units are attached
        Dim ansx As String
        ansx = " "
        Try
            Dim decsep As String
            decsep = objproject.Application.DecimalSeparator
            ' A day shorter than one hour is taken as 8 hours, which also avoids a division by
            ' zero below. This changes the shared HoursPerDay value.
            If HoursPerDay < 1 Then HoursPerDay = 8
            Dim nmask As String
            nmask = "##########" & decsep & "##"
            Dim Answerdone As Boolean
            Answerdone = False

            ' Codes 3, 5, 7 and 9 pick minutes, hours, days or weeks. A flagx of 2 drops the unit
            ' suffix.
            Select Case defaultworkunits
                Case 3 'minutes
                    If flagx <> 2 Then
                        ansx = minutesin & " m"
                    Else
                        ansx = minutesin
                    End If
                    Answerdone = True
                Case 5 'hours
                    'NB ansx isn't adjusted for hour day resolution as it deals with strict requirement for hours
                    If flagx <> 2 Then
                        ' For example, 150 minutes gives 150 / 60 = 2.5, so the result is "2.5 h".
                        ansx = (Math.Round(minutesin / 60, 2)) & " h"
                    Else
                        ansx = Math.Round(minutesin / 60, 2)
                    End If
                    Answerdone = True
                Case 7 'days
                    If flagx <> 2 Then
                        ' For example, 960 minutes with an 8 hour day gives 960 / 60 / 8 = 2, so
                        ' the result is "2 d".
                        ansx = Math.Round(minutesin / 60 / HoursPerDay, 2) & " d"
                    Else
                        ansx = Math.Round(minutesin / 60 / HoursPerDay, 2)
                    End If
                    Answerdone = True

                Case 9 'weeks
                    If flagx <> 2 Then
                        ansx = Math.Round(minutesin / 60 / objproject.HoursPerWeek, 2) & " w"
                    Else
                        ansx = Math.Round(minutesin / 60 / objproject.HoursPerWeek, 2)
                    End If
                    Answerdone = True
            End Select

            ' Any other unit code falls back to days, and this value is not rounded.
            If Answerdone = False Then
                'just cocnvert to days
                If flagx <> 2 Then
                    ansx = CStr(minutesin / 60 / HoursPerDay & " d")
                Else
                    ansx = minutesin / 60 / HoursPerDay
                End If
            End If

            ' Any "." is replaced with the project's decimal separator. If an exception happens
            ' before this step, the caller gets the single space set at the start.
            ansx = Trim(Replace(ansx, ".", decsep))
        Catch ex As Exception
            Logerrormessage("1", "GetWorkString")
        End Try
        Return ansx
    End Function

    Public Function GetWBSString(ByRef taskuniqueid As Integer, ByRef taskid As Integer) As String
        FNname = "getwbsstring"
        Try

            ' For versions below 10, or a negative unique id, the task is looked up by taskid.
            ' Otherwise taskuniqueid is used. If the lookup fails, the result is an empty string.
            If msprojectversion < 10 Or taskuniqueid < 0 Then
                GetWBSString = objproject.Tasks(taskid).WBS
            Else
                GetWBSString = objproject.Tasks(taskuniqueid).WBS
            End If
        Catch ex As Exception
            GetWBSString = ""
            Logerrormessage("1", "GetWBSString")
        End Try
    End Function

End Module

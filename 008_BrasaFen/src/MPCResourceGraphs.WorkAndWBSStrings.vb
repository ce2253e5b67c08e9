Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Partial Module MPCResourceGraphs

	''' <summary>
	''' Converts minutes of work into text in the project's default work units, adding a unit suffix
	''' unless flagx is 2. For example, 600 minutes with units 5 gives Round(10, 2) → "10 h", and
	''' with units 7 at 8 hours per day gives "1.25 d".
	''' </summary>
	Public Function GetWorkString(ByRef minutesin As Double, ByRef flagx As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As String
		MPCWizMain.FNname = "getworkstring"
		Dim tempstring As String = " "

		Try
			Dim decimalsep As String = ObjProject.Application.DecimalSeparator
			' HoursPerDay below 1 is overwritten with 8 in the shared setting, so the day
			' conversion never divides by zero and later callers see the change too.
			If MPCMain.HoursPerDay < 1 Then
				MPCMain.HoursPerDay = 8
			End If
			Dim tempstringformatno As String = "##########" & decimalsep & "##"
			Dim ok2set As Boolean
			ok2set = False
			' Only the codes 3, 5, 7 and 9 are handled here. Any other code falls to the unrounded
			' days branch below.
			Select Case MPCMain.defaultworkunits
				Case 3
					If flagx <> 2 Then
						tempstring = minutesin & " m"
					Else
						tempstring = minutesin
					End If
					ok2set = True
				Case 5
					If flagx <> 2 Then
						tempstring = System.Math.Round(minutesin / 60, 2) & " h"
					Else
						tempstring = System.Math.Round(minutesin / 60, 2)
					End If
					ok2set = True
				Case 7
					If flagx <> 2 Then
						tempstring = System.Math.Round(minutesin / 60 / MPCMain.HoursPerDay, 2) & " d"
					Else
						tempstring = System.Math.Round(minutesin / 60 / MPCMain.HoursPerDay, 2)
					End If
					ok2set = True
				Case 9
					If flagx <> 2 Then
						' Weeks divide by the project's HoursPerWeek rather than by HoursPerDay.
						tempstring = System.Math.Round(CDbl(minutesin / 60 / ObjProject.HoursPerWeek), 2) & " w"
					Else
						tempstring = System.Math.Round(CDbl(minutesin / 60 / ObjProject.HoursPerWeek), 2)
					End If
					ok2set = True
			End Select
			If Not ok2set Then
				If flagx <> 2 Then
					tempstring = minutesin / 60 / MPCMain.HoursPerDay & " d"
				Else
					tempstring = minutesin / 60 / MPCMain.HoursPerDay
				End If
			End If
			'routine chronically calls with no decimal places.
			tempstring = VB.Strings.Trim(VB.Strings.Replace(tempstring, ".", decimalsep))
		Catch vException As System.Exception
			Call Logerrormessage("1", "GetWorkString")
		End Try
		' After a logged error, the caller gets whatever text was set so far, which is " " if the
		' failure came before any branch ran.
		Return tempstring
	End Function

	''' <summary>
	''' Returns a task's WBS code. It looks the task up by unique ID when the Project version is 10
	''' or later and the ID is not negative, otherwise by task ID. On any error it returns "" and
	''' logs.
	''' </summary>
	Public Function GetWBSString(ByRef taskuniqueid As Integer, ByRef taskid As Integer, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As String
		Dim temp As String
		MPCWizMain.FNname = "getwbsstring"

		Try
			If MPCMain.msprojectversion < 10 Or taskuniqueid < 0 Then
				temp = ObjProject.Tasks(taskid).WBS
			Else
				temp = ObjProject.Tasks.UniqueID(taskuniqueid).WBS
			End If
		Catch vException As System.Exception
			temp = ""
			Call Logerrormessage("1", "GetWBSString")
		End Try
		Return temp

	End Function
End Module

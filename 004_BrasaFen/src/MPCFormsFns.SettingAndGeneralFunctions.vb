Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Printing


Partial Public Module MPCFormsFns

#Region "Setting Functions"

    ''' <summary>
    ''' Get numeric value of a setting stored in the registry.
    ''' </summary>
    ''' <param name="keyname">
    ''' Registry key to read.
    ''' </param>
    ''' <param name="defaultvalue">
    ''' Default value if registry key is not set.
    ''' </param>
    ''' <returns>
    ''' Numeric value of the registry key.
    ''' </returns>
    Public Function Getregistrysettinginteger(ByRef keyname As String, ByRef defaultvalue As String) As Integer
        Dim tval As Integer
        Dim retstr As String
        BrasaFen.MPCWizMain.FNname = "getregistrysetting"
        tval = 0
        ' Settings live under application "milestones", section "cyvovex", which are shared with
        ' Milestones. The default is text because GetSetting works on strings.
        retstr = GetSetting("milestones", "cyvovex", keyname, defaultvalue)
        Try
            tval = BrasaFen.MPCWizFns.SmartStringToInt(retstr, 1)
        Catch ex2 As Exception
            Call Logerrormessage("E1", "getregistrysetting")
        End Try
        ' If the conversion throws, the result is 0 rather than the default.
        Getregistrysettinginteger = tval
    End Function

    ''' <summary>
    ''' Get value of a setting stored in the registry.
    ''' </summary>
    ''' <param name="keyname">
    ''' Registry key to read.
    ''' </param>
    ''' <param name="defaultvalue">
    ''' Default value if registry key is not set.
    ''' </param>
    ''' <returns>
    ''' Value of the registry key.
    ''' </returns>
    Public Function Getregistrysetting(ByRef keyname As String, ByRef defaultvalue As String) As String
        Dim retstr As String
        BrasaFen.MPCWizMain.FNname = "getregistrysetting"
        retstr = GetSetting("milestones", "cyvovex", keyname, defaultvalue)
        Getregistrysetting = retstr
    End Function

    ''' <summary>
    ''' Get the value of "ValueSetAlignment" setting.
    ''' </summary>
    ''' <returns>
    ''' Current value of "ValueSetAlignment".
    ''' </returns>
    Public Function GetValuesetalignmentSetting() As String
        Dim tstr As String
        Dim retstr As String
        Dim defaultvalue As String
        ' First try our own setting.
        tstr = "valuesetalignment"
        defaultvalue = ""
        retstr = Getregistrysetting(tstr, defaultvalue)
        ' The fallback order is our own key, then the key Milestones keeps, then "Monthly". A
        ' value of only spaces counts as unset at each step.
        If Len(Trim(retstr)) = 0 Then
            ' If that is not set, try what we save from Milestones itself.
            defaultvalue = "GraphUnits"
            tstr = ""
            ' The two variables swap roles here. "GraphUnits" is the key being read, and the empty
            ' string is its default.
            retstr = Getregistrysetting(defaultvalue, tstr)
        End If
        If Len(Trim(retstr)) = 0 Then
            retstr = "Monthly"
        End If
        Return retstr
    End Function

    ''' <summary>
    ''' Save the value of "ValueSetAlignment" setting.
    ''' </summary>
    ''' <param name="newalignment">
    ''' Value to set "ValueSetAlignment" to.
    ''' </param>
    Public Sub SaveValuesetalignmentSetting(ByRef newalignment As String)
        Dim tstr As String
        ' Save the current value in our own setting.
        tstr = "valuesetalignment"
        ' Both keys are written so that this wizard and Milestones read the same alignment next
        ' time.
        Saveregistrysetting(tstr, newalignment)
        ' Also save the value for Milestones itself.
        tstr = "GraphUnits"
        Saveregistrysetting(tstr, newalignment)
    End Sub


    ''' <summary>
    ''' Save a key to the (Milestones) registry.
    ''' </summary>
    ''' <param name="keyname">
    ''' Key to save.
    ''' </param>
    ''' <param name="valtosave">
    ''' Value to save.
    ''' </param>
    Public Sub Saveregistrysetting(ByRef keyname As String, ByRef valtosave As String)
        Try
            BrasaFen.MPCWizMain.FNname = "saveregistrysetting"
            ' In Visual Basic, a string compared with Nothing treats Nothing as empty. A null or
            ' empty value is therefore saved as an empty string.
            If valtosave <> Nothing Then
                SaveSetting("milestones", "cyvovex", keyname, valtosave)
            Else
                SaveSetting("milestones", "cyvovex", keyname, "")
            End If
        Catch ex2 As Exception
            Call Logerrormessage("E1", "saveregistrysetting")
        End Try
    End Sub
#End Region

#Region "Msproject Functions"

    ''' <summary>
    ''' Determine if a field is a date field in Microsoft Project.
    ''' </summary>
    ''' <param name="fieldin">
    ''' A Microsoft Project field name to be tested.
    ''' </param>
    ''' <returns>
    ''' True if the field name is a Microsoft Project date field, false if not.
    ''' </returns>
    Public Function Isavaliddatefield(ByRef fieldin As String) As Boolean
        Dim i As Integer
        BrasaFen.MPCWizMain.FNname = "isavaliddatefield"
        Isavaliddatefield = False
        Try
            BrasaFen.MPCWizMain.FNname = "isavaliddatefield"
            ' "none" and names under three characters are rejected without searching the list.
            If fieldin = "none" Then Exit Function
            If Len(fieldin) < 3 Then Exit Function
            ' datefieldlist is read from index 1 to 88, so it must hold at least 89 entries. If it
            ' is shorter, the error is logged and the result is False.
            For i = 1 To 88
                ' Both sides go through FixedUpText, so names match in the form FixedUpText gives
                ' them rather than exactly as typed.
                If FixedUpText(fieldin) = FixedUpText(datefieldlist(i)) Then
                    Isavaliddatefield = True
                    Exit Function
                End If
            Next
        Catch ex2 As Exception
            Call Logerrormessage("E1", "isavaliddatefield")
        End Try
    End Function
#End Region

#Region "General Purpose Functions"

    ''' <summary>
    ''' Display a messsage when we are having trouble exporting the project file to project.
    ''' </summary>
    ''' <param name="whichmessage">
    ''' The message to show.
    ''' </param>
    Public Sub DoHavingTroubleExporting(ByVal whichmessage As Integer)
        ' Numbers other than 1 to 3 show no message, but the wizard still ends below.
        Select Case whichmessage
            Case 1
                BrasaFen.MPCWizMain.DoStandardMessageBox("Having trouble exporting the schedule to project.")
            Case 2
                BrasaFen.MPCWizMain.DoStandardMessageBox("Having trouble communicating with Microsoft Project.")
            Case 3
                BrasaFen.MPCWizMain.DoStandardMessageBox("Having trouble exporting the schedule to project.")
        End Select
        Call CleanupAndEnd()
    End Sub

    ''' <summary>
    ''' Display a messsage when we are having trouble communicating with the Microsoft Project file.
    ''' </summary>
    ''' <param name="whichmessage">
    ''' The message to show.
    ''' </param>
    Public Sub Dobadprojectobjectmsg(ByVal whichmessage As Integer)
        ' Any value other than 1 gives the message about the active schedule. Both paths end the
        ' wizard.
        If whichmessage = 1 Then
            BrasaFen.MPCWizMain.DoStandardMessageBox("Project to Milestones Wizard is having trouble communicating with Microsoft Project via automation.  Check to make sure that any recent changes/edits to your Microsoft Project file have been saved.  If this error persists please contact support.")
        Else
            BrasaFen.MPCWizMain.DoStandardMessageBox("Project to Milestones Wizard is having trouble communicating with the active Microsoft Project schedule via automation.  Check to make sure that the project is open and that any recent changes/edits to the Microsoft Project file have been saved.  If this error persists please contact support.")
        End If
        Call CleanupAndEnd()
    End Sub


    ''' <summary>
    ''' Get a reference to a milestones automation object for the given file.
    ''' </summary>
    ''' <param name="filenamex">
    ''' The file name to use.
    ''' </param>
    ''' <returns>
    ''' A reference to the Milestones automation object.
    ''' </returns>
    Public Function Getmilestonesobjectfile2(ByVal filenamex As String) As Object
        Dim tobj As Object
        BrasaFen.MPCWizMain.FNname = "getmilestonesobjectfile2"
        Call BrasaFen.MPCWizFns.Logthis("1", "getmilestonesobjectfile2", MPCMainA.objmilestones)
        tobj = Nothing
        Try
            tobj = GetObject(filenamex)
            ' Unlike Getmilestonesobjectfile, this leaves MPCMainA.objmilestones untouched. The
            ' object is returned even if one of these calls failed; Nothing comes back only when
            ' GetObject itself failed.
            With tobj
                .Activate()
                .allcolorsarergb()
                .notooltips()
            End With
        Catch ex1 As Exception
            Call BrasaFen.MPCWizFns.Dodebugmessage("1", "getmilestonesobjectfile2", MPCMainA.objmilestones)
        End Try
        Getmilestonesobjectfile2 = tobj
    End Function

    ''' <summary>
    ''' Get a reference to a milestones automation object for the given file
    ''' and keep it as the current Milestones object.
    ''' </summary>
    ''' <param name="filenamex">
    ''' The file name to use.
    ''' </param>
    ''' <returns>
    ''' A reference to the Milestones automation object.
    ''' </returns>
    Public Function Getmilestonesobjectfile(ByVal filenamex As String) As Object
        Dim tobj As Object
        BrasaFen.MPCWizMain.FNname = "getmilestonesobjectfile"
        Call BrasaFen.MPCWizFns.Logthis("1", "getmilestonesobjectfile", MPCMainA.objmilestones)
        tobj = Nothing
        Try
            tobj = GetObject(filenamex)
            ' The shared Milestones object is replaced before the calls below. If one of them
            ' fails, it still holds the new object, only partly set up.
            MPCMainA.objmilestones = tobj
            With MPCMainA.objmilestones
                .Activate()
                .allcolorsarergb()
                .notooltips()
            End With
        Catch ex1 As Exception
            Call BrasaFen.MPCWizFns.Dodebugmessage("1", "getmilestonesobjectfile", MPCMainA.objmilestones)
        End Try

        Getmilestonesobjectfile = tobj
    End Function

    ''' <summary>
    ''' Get a reference to a migestones automation object.
    ''' </summary>
    ''' <returns>
    ''' A reference to the Milestones automation object.
    ''' </returns>
    Public Function Getmilestonesobject() As Object
        Dim tobj As Object
        Getmilestonesobject = Nothing
        BrasaFen.MPCWizMain.FNname = "getmilestonesobject"
        Call BrasaFen.MPCWizFns.Logthis("1", "getmilestonesobject", MPCMainA.objmilestones)
        tobj = Nothing
        Try
            ' automationname must already hold the program ID, since CreateObject reads it here.
            tobj = CreateObject(automationname)
        Catch ex1 As Exception
            tobj = Nothing
            Call Logerrormessage("Project to Milestones Wizard had trouble communicating with Milestones Professional via automation.", "getmilestonesobject")
            BrasaFen.MPCWizMain.DoStandardMessageBox("Project to Milestones Wizard is having trouble communicating with Milestones Professional via automation.  Please do the following: On the Tools tab in Milestones, choose Files and Automation.  In this dialog press the run rereg.exe button.")
            Call CleanupAndEnd()
        End Try
        If tobj Is Nothing Then
            Call Logerrormessage("CreateObject returned nothing", "getmilestonesobject")
            BrasaFen.MPCWizMain.DoStandardMessageBox("Milestones has run into a limit or may not be registered correctly.  Only 60 schedules can be open at once.  Close Milestones and try this process again.")
            Call CleanupAndEnd()
            tobj = Nothing
            Getmilestonesobject = tobj
            Exit Function
        End If
        Try
            With tobj
                .activate()
                ' Failing to maximize the window is ignored on its own, so it cannot stop the
                ' colour, toolbox and tooltip setup that follows.
                Try
                    .maximizewindow()
                Catch exMaximize As Exception
                End Try
                .allcolorsarergb()
                ' Add support for 20 toolbox rows on fileopen.
                .use20columns()
                .notooltips()
            End With
        Catch exx As Exception
            Call Logerrormessage("Project to Milestones Wizard had trouble communicating with Milestones Professional via automation.", "getmilestonesobject")
            BrasaFen.MPCWizMain.DoStandardMessageBox("Project to Milestones Wizard is having trouble communicating with Milestones Professional via automation.")
            Call CleanupAndEnd()
        End Try
        Getmilestonesobject = tobj
    End Function

    ''' <summary>
    ''' Convert a string to a Double in a smart way.
    ''' </summary>
    ''' <param name="instringx">
    ''' A string to convert.
    ''' </param>
    ''' <returns>
    ''' A Double representing the string, or -1 if there was a problem.
    ''' </returns>
    ''' <remarks>
    ''' Cuts the text after at most two decimal places and uses the local
    ''' decimal separator in place of a period.
    ''' </remarks>
    Public Function Smartstringtodouble(ByVal instringx As String) As Double
        Try
            Dim tnumb As Double
            Dim dec As String
            Dim spos As Integer
            Dim newstr As String
            dec = Getnumberdecimalseparator()
            BrasaFen.MPCWizMain.FNname = "smartstringtodouble"
            newstr = instringx
            ' Only the first period counts. The text is cut to at most two decimals, not rounded:
            ' "12.3456" becomes "12.34", "12.349" becomes "12.34", "12." becomes "12", and "12.3"
            ' is left as is.
            spos = InStr(instringx, ".")
            If spos <> 0 Then
                spos = InStr(instringx, ".")
                If spos = Len(instringx) Then
                    newstr = Left(newstr, spos - 1)
                ElseIf spos + 2 < Len(instringx) Then
                    newstr = Left(newstr, spos + 2)
                End If
                ' Replace period with the correct decimal separator.
                newstr = Replace(newstr, ".", dec)
            End If
            tnumb = CDbl(newstr)
            Smartstringtodouble = tnumb
        Catch ex1 As Exception
            Call Logerrormessage("SmartStringtoDouble Function caught an error converting: " & instringx, "smartstringtodouble")
            ' A failed conversion and a real value of -1 come back the same, so callers treating
            ' -1 as an error also reject "-1".
            Smartstringtodouble = -1
        End Try
    End Function

#End Region

#Region "Swim lane palette"

    ''' <summary>
    ''' The palette entry for a group in the swim lane's per-group color
    ''' cycle. Cycles if there are more groups than entries.
    ''' </summary>
    ''' <param name="n">
    ''' The 1-based group number.
    ''' </param>
    ''' <returns>
    ''' The palette entry for that group.
    ''' </returns>
    Public Function SwimLaneAutoColor(ByVal n As Integer) As Integer
        ' Group numbers below 1 are treated as group 1. The modulo wraps the cycle, so the group
        ' numbered one past the palette length gets the first entry again.
        If n < 1 Then n = 1
        Return SwimLanePalette((n - 1) Mod SwimLanePalette.Length)
    End Function

#End Region

#Region "Coded chart types"

    ''' <summary>
    ''' The description of a coded chart type: what it shows and how it
    ''' works. Unknown keys return a prompt to pick a chart type.
    ''' </summary>
    ''' <param name="key">
    ''' The chart type key.
    ''' </param>
    ''' <returns>
    ''' The description of that chart type.
    ''' </returns>
    Public Function SwimLaneTypeDescription(ByVal key As String) As String
        ' A null key is treated as empty text and gets the prompt. Case labels must match the key
        ' as FixedUpText returns it.
        Select Case FixedUpText(If(key, ""))
            Case "codedfinishdates"
                Return "One row per code, with the finish milestones of that code's tasks spread along it, up and down the row so their text stays clear. Dates near the right edge put their text to the left. Good for a crowded milestone picture by phase, team or category."
            Case "codedfinishdates2"
                Return "The original Coded Finish Dates layout: one row per code with the finish milestones along it, the text placed in a fixed pattern. Keep this one for charts made with earlier versions."
            Case "codedstatusfinishdates"
                Return "Coded Finish Dates with each milestone drawn by status: complete, late, or still ahead of the status date, as Status Coded Finish Dates draws them. One row per code; a legend explains the colors."
            Case "birdsonthewire"
                Return "Each code becomes a wire spanning its tasks, and every task sits on the wire as a bird at its finish date. A compact way to show many dates per group on one line each."
            Case "codedganttchart"
                Return "One lane per code, shaded in the code's color, with a bar for every task in the lane. Summary bars and the baseline are optional under More settings; Minimize rows packs tasks that do not overlap onto shared rows."
            Case "codedstatuscoloredbarchart"
                Return "The Coded Gantt Chart with each bar colored by the task's status: late, on schedule, complete or future, as the Status Colored Bar Chart colors them. The lanes come from the code field; the bar colors from Microsoft Project's Status. No baseline bar."
            Case "codedganttbars"
                Return "One lane per code with a bar for every task, the bars themselves colored by code. A gantt chart whose color tells you the group a task belongs to."
            Case "codedoutlined"
                Return "An outlined schedule in which the code field chooses each task's symbology from a numbered set, so the look of every row is driven by its code."
            Case "codedpresentationtimeline"
                Return "One row per code with a timeline bar spanning its tasks and the finish dates placed along it with their text. The presentation timeline, grouped by code instead of by summary task."
            Case "codedsymbolsandbars"
                Return "Each task is placed by number fields you pick under More settings: the Milestones row it goes on, the symbology to draw it with, the toolbox row for its color and a status field. For schedules that carry their own placement codes."
            Case "codedsymbolsandbars2"
                Return "Coded Symbols and Bars with the placement fields chosen per code in the code setup rather than per task. One row per code, every task on its code's row with that code's symbology and toolbox row."
            Case "codedsymbols"
                Return "One row per code with a symbol for every task, the symbol's level, type, color and size read from the number fields picked under More settings. No bars: a milestone picture grouped by code."
            Case "codedsymbolswithslips"
                Return "Coded Symbols with a slip shown for every task whose finish has moved from its baseline: the baseline date and the current date joined, so the slips stand out by group."
            Case "dynamicrollup"
                Return "One summary bar per code spanning the earliest start and latest finish of its tasks, with the group's progress on the bar. A rolled-up view of the schedule by code."
            Case Else
                Return "Pick a chart type to see what it shows."
        End Select
    End Function

#End Region

#Region "Code field names"

    ''' <summary>
    ''' The names of fields whose values can form a code.
    ''' </summary>
    ''' <returns>
    ''' A list of field names valid as code fields.
    ''' </returns>
    Public Function CodedFieldNames() As List(Of String)
        Dim names As New List(Of String)
        Try
            ' P6 files get only their own code field names, with none of the Microsoft Project
            ' fields below.
            If BrasaFen.MPCMain.bIsFileP6XML Then
                For Each nm As String In BrasaFen.MPCP6Xml.P6CodeFieldNames(BrasaFen.MPCP6Xml.P6Data)
                    names.Add(nm)
                Next
                Return names
            End If
            ' Number, Text and Outline Code fields.
            For i As Integer = 1 To 20
                names.Add("Number" & i)
            Next
            For i As Integer = 1 To 30
                names.Add("Text" & i)
            Next
            ' XML files stop after Number, Text and the WBS and outline fields. Outline codes,
            ' resource fields and enterprise fields need a live project.
            If BrasaFen.MPCMain.bIsFileXML Then
                names.Add("WBS")
                names.Add("WBS Top Level")
                names.Add("Outline Level")
                Return names
            End If
            For i As Integer = 1 To 10
                names.Add("Outline Code" & i)
            Next
            ' Additional Microsoft Project fields usable as codes.
            names.Add("Resource Names")
            names.Add("Resource Group")
            names.Add("Status")
            names.Add("Priority")
            names.Add("WBS Top Level")
            names.Add("Project")
            ' Enterprise custom fields.
            If objproject Is Nothing OrElse objproject.Type = Microsoft.Office.Interop.MSProject.PjProjectType.pjProjectTypeNonEnterprise Then Return names
            ' enterprisefields is read from index 0 to enterprisefieldcount, the last index.
            ' Empty entries are skipped.
            For i As Integer = 0 To enterprisefieldcount
                If Len(If(enterprisefields(i), "")) > 0 Then names.Add(enterprisefields(i))
            Next
        Catch ex2 As Exception
            ' On an error the names gathered so far are still returned, so the list can be shorter
            ' than usual.
            Call Logerrormessage("E1", "CodedFieldNames")
        End Try
        Return names
    End Function

    ''' <summary>
    ''' The code field names shown to the user, with the Microsoft Project
    ''' fields that carry custom names shown as "Number5 (Planned)"; the
    ''' selected form is mapped back to the Microsoft Project name by
    ''' CodedFieldFromDisplay. Rebuilds the shown/project map each call.
    ''' </summary>
    ''' <returns>
    ''' The display names of the code fields.
    ''' </returns>
    Public Function CodedFieldDisplayNames() As List(Of String)
        Dim names As New List(Of String)
        ' The map is cleared and rebuilt on every call. CodedFieldFromDisplay and
        ' CodedFieldDisplayOf therefore answer only for the list from the latest call.
        mCodeFieldShown.Clear()
        Dim havenames As Boolean = False
        Try
            ' Custom names are read only through a live Microsoft Project object. XML and P6 files
            ' always show the bare field names.
            havenames = (Not BrasaFen.MPCMain.bIsFileXML) AndAlso (Not BrasaFen.MPCMain.bIsFileP6XML) AndAlso (Not objproject Is Nothing)
        Catch ex3 As Exception
            havenames = False
        End Try
        For Each nm As String In CodedFieldNames()
            Dim shown As String = nm
            ' Only names made of Number, Text or Outline Code followed by digits are looked up.
            ' For example, "Text3" with a custom name "Phase" is shown as "Text3 (Phase)".
            If havenames AndAlso System.Text.RegularExpressions.Regex.IsMatch(nm, "^(Number|Text|Outline Code)[0-9]+$") Then
                Dim cust As String = BrasaFen.MPCCodedFunctions.FieldCustomName(objproject, nm)
                If Len(cust) > 0 Then shown = nm & " (" & cust & ")"
            End If
            ' If two fields end up with the same shown text, the first one keeps the mapping, and
            ' both still appear in the list.
            If Not mCodeFieldShown.ContainsKey(shown) Then mCodeFieldShown.Add(shown, nm)
            names.Add(shown)
        Next
        Return names
    End Function

    ''' <summary>
    ''' Map a displayed code field name back to the Microsoft Project name.
    ''' Mapping built by CodedFieldDisplayNames(); other names pass through
    ''' trimmed.
    ''' </summary>
    ''' <param name="display">
    ''' The displayed name.
    ''' </param>
    ''' <returns>
    ''' The Microsoft Project field name.
    ''' </returns>
    Public Function CodedFieldFromDisplay(ByVal display As String) As String
        Dim trimmed As String = Trim(If(display, ""))
        If mCodeFieldShown.ContainsKey(trimmed) Then Return mCodeFieldShown(trimmed)
        Return trimmed
    End Function

    ''' <summary>
    ''' The displayed form of a Microsoft Project field name, as
    ''' CodedFieldDisplayNames() names it. Inverts the map; the name itself
    ''' when there is no map entry.
    ''' </summary>
    ''' <param name="fieldname">
    ''' The Microsoft Project field name.
    ''' </param>
    ''' <returns>
    ''' The displayed text.
    ''' </returns>
    Public Function CodedFieldDisplayOf(ByVal fieldname As String) As String
        Dim trimmed As String = Trim(If(fieldname, ""))
        For Each kv As KeyValuePair(Of String, String) In mCodeFieldShown
            ' The match ignores case. The first entry found wins, so a field reached through two
            ' shown names returns just one of them.
            If String.Equals(kv.Value, trimmed, StringComparison.OrdinalIgnoreCase) Then Return kv.Key
        Next
        Return trimmed
    End Function

#End Region

#Region "UI helpers"

    ''' <summary>
    ''' Resize a dropdown's popup list so its widest entry fits, with room
    ''' for the scroll bar and some padding, and never narrower than the
    ''' combobox itself.
    ''' </summary>
    ''' <param name="cb">
    ''' The combobox to size.
    ''' </param>
    Public Sub FitDropDownToEntries(ByVal cb As ComboBox)
        Try
            ' Starting from the combobox width keeps the list from ever being narrower than the
            ' box.
            Dim longest As Integer = cb.Width
            For Each entry As Object In cb.Items
                ' The scroll bar width plus 8 pixels of padding stops the widest entry from being
                ' clipped when the list scrolls.
                Dim widthOfAnEntry As Integer = TextRenderer.MeasureText(CStr(entry), cb.Font).Width + SystemInformation.VerticalScrollBarWidth + 8
                If widthOfAnEntry > longest Then longest = widthOfAnEntry
            Next
            ' If measuring fails, the error is swallowed and the popup keeps its previous width.
            cb.DropDownWidth = longest
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Module

' Saves and restores named settings profiles as registry values, read and written through
' XLSCommonFunctions.Getregistrysetting and Saveregistrysetting. A setting lives under a plain key
' such as "charttitle", and a profile's copy lives under "<profile>_<key>". Saving copies plain
' keys into prefixed ones. Loading copies them back, though for many keys only when the stored
' value is non-empty. A comma-joined list of profile names under "ExcelMappingSets" is kept by
' ManageExcelMapList and searched by ProfileNameExists. SaveLoadedProfile runs the save steps in a
' fixed order for the profile that the main window reports as loaded.
Option Strict Off
Option Explicit On
Module XLSSaveSettings

    ''' <summary>
    ''' Keys copied by SaveProfileCodeSettings and LoadProfileCodeSettings. In both directions
    ''' "comparecodelength" is copied only when CodeLengthValueIsUsable accepts its value.
    ''' </summary>
    Private ReadOnly CodedProfileKeys As String() = {
        "currentcodedcodes",
        "currentcodedtitles",
        "currentcodedsymbology",
        "currentcodedcolors",
        "currentcodedtoolbox",
        "currentcodedmilestonesrow",
        "comparecodelength",
        "CodeFieldforDynamicRollup"
    }

    ''' <summary>
    ''' Rebuilds the profile-name list from the registry before acting, trimming each entry and
    ''' dropping blank ones, so a stored list of "A, ,B" becomes "A,B" on the next rewrite. Only
    ''' iAction 1 or 2 writes the list back. Any other value reads the list and changes nothing.
    ''' </summary>
    Public Sub ManageExcelMapList(ByVal CurrentMap As String, ByVal iAction As Integer)
        ' 1:  Save the settings to the list
        ' 2:  Erase this set of settings from the list
        Dim iTempCount, Index As Integer
        Dim MapArray() As String
        Dim j As Integer
        Dim sTemp(200) As Object
        ' If(...,"") turns a Nothing result into an empty string before Trim and Len see it.
        XLSCommonFunctions.ExcelMappingSets = Trim(If(XLSCommonFunctions.Getregistrysetting("ExcelMappingSets", ""), ""))
        ' iTempCount is the index of the last filled slot in sTemp, so -1 means the list is empty.
        iTempCount = -1
        If Len(XLSCommonFunctions.ExcelMappingSets) > 0 Then
            MapArray = Split(XLSCommonFunctions.ExcelMappingSets, ",")
            For j = 0 To UBound(MapArray)
                If Len(Trim(MapArray(j))) > 0 Then
                    iTempCount = iTempCount + 1
                    sTemp(iTempCount) = Trim(MapArray(j))
                End If
            Next j
        End If
        Index = -1
        Select Case iAction
            Case 1  ' Save to ExcelMappingSet List
                For j = 0 To iTempCount
                    ' The match ignores case, so saving "a" when "A" is listed adds nothing. The
                    ' jump skips the append but still reaches the rewrite below, which stores the
                    ' list in its cleaned form.
                    If LCase(CurrentMap) = LCase(sTemp(j)) Then GoTo EnsureListPresent
                Next j
                ' New names are appended only while fewer than 200 are held (indices 0 to 199).
                ' Past that, the name is silently not added.
                If iTempCount < 199 Then
                    iTempCount = iTempCount + 1
                    sTemp(iTempCount) = CurrentMap
                End If
            Case 2 ' Erase from list
                For j = 0 To iTempCount
                    ' Index is overwritten on each match, so it ends at the last matching
                    ' position, and only that one entry is removed.
                    If LCase(CurrentMap) = LCase(sTemp(j)) Then Index = j
                Next j
                If Index > -1 Then
                    ' Shifts each later entry down one slot over the removed one. For
                    ' ["A","B","C"] with Index 1, this gives ["A","C"], and the count drops from 2
                    ' to 1.
                    For j = Index To iTempCount
                        sTemp(j) = sTemp(j + 1)
                    Next j
                    sTemp(iTempCount) = ""
                    iTempCount = iTempCount - 1
                End If
                CurrentMap = sTemp(0)
        End Select

EnsureListPresent:
        If iAction = 1 Or iAction = 2 Then
            XLSCommonFunctions.ExcelMappingSets = ""
            ' With no entries left, ExcelMappingSets is saved as an empty string. Otherwise the
            ' entries are joined with commas in slot order.
            If iTempCount > -1 Then
                XLSCommonFunctions.ExcelMappingSets = sTemp(0)
                If iTempCount > 0 Then
                    For j = 1 To iTempCount
                        XLSCommonFunctions.ExcelMappingSets = XLSCommonFunctions.ExcelMappingSets + "," + sTemp(j)
                    Next
                End If
            End If
            XLSCommonFunctions.Saveregistrysetting("ExcelMappingSets", XLSCommonFunctions.ExcelMappingSets)
        End If
    End Sub
    ''' <summary>
    ''' getset 1 loads: it reads the mapping stored under mapname (default " ") into both
    ''' "ExcelCurrentMap" and "ExcelColumns" and returns it. Any other getset saves: it writes the
    ''' current column indexes under mapname, adds mapname to the profile list, and returns " ".
    ''' </summary>
    Public Function ExcelMapGetSet(ByVal getset As Integer, ByVal mapname As String) As String
        ' This function is called whenever you want to save or retrieve the ExcelColumns pointer value
        Dim StringOut As String
        Dim sPartArray() As String
        ' A name shorter than two characters becomes "ExcelCurrentMap". This is stricter than
        ' SaveExcelColumns, which replaces only empty names, so a one-character name never reaches
        ' it.
        If Len(mapname) < 2 Then mapname = "ExcelCurrentMap"
        Try
            If getset = 1 Then
                StringOut = XLSCommonFunctions.Getregistrysetting(mapname, " ")
                sPartArray = Split(StringOut, ",")
                XLSCommonFunctions.Saveregistrysetting("ExcelCurrentMap", StringOut)
                XLSCommonFunctions.Saveregistrysetting("ExcelColumns", StringOut)
                ExcelMapGetSet = StringOut
            Else
                ' SaveExcelColumns must run first. It writes "ExcelColumns", which the next line
                ' reads back to copy under mapname.
                SaveExcelColumns(mapname)
                StringOut = XLSCommonFunctions.Getregistrysetting("ExcelColumns", " ")
                XLSCommonFunctions.Saveregistrysetting(mapname, StringOut)
                XLSCommonFunctions.Saveregistrysetting("ExcelColumns", StringOut)
                ManageExcelMapList(mapname, 1) ' 1 for adding to the list
                ExcelMapGetSet = " "
            End If
        Catch ex As Exception
            ' Any exception in either branch jumps to LeaveFast, so the caller gets " " whether
            ' the step failed or the save succeeded.
            GoTo LeaveFast
        End Try
        Exit Function
LeaveFast:
        ExcelMapGetSet = " "
    End Function
    ''' <summary>
    ''' Builds a comma-joined string of 33 column indexes from XLSCommonFunctions fields, starting
    ''' with iUniqueID. If iUniqueID=1, iStartDate=4 and iFinishDate=5, the string begins "1,4,5".
    ''' The order of the calls below sets each value's position in the saved string. The result goes
    ''' under the profile name and also under "ExcelColumns".
    ''' </summary>
    Public Sub SaveExcelColumns(ByVal Mapname As String)
        Dim Keystring As String
        Keystring = CStr(XLSCommonFunctions.iUniqueID)
        Keystring = buildstring(XLSCommonFunctions.iStartDate, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iFinishDate, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iTaskName, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iPercentComplete, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iOutlineLevel, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iBaselineStart, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iBaselineFinish, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iActualStart, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iActualFinish, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iDate1, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iDate2, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iDate3, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iDate4, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iDate5, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iStartText1, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iStartText2, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iStartText3, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iStartNote, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iFinishText1, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iFinishText2, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iFinishText3, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iFinishNote, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iColumnLeft1, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iColumnLeft2, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iColumnLeft3, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iColumnLeft4, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iColumnLeft5, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iColumnRight1, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iColumnRight2, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iColumnRight3, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iColumnRight4, Keystring)
        Keystring = buildstring(XLSCommonFunctions.iColumnRight5, Keystring)
        ' An empty name falls back to "ExcelCurrentMap", so the mapping is always written
        ' somewhere.
        If Len(Mapname) < 1 Then Mapname = "ExcelCurrentMap"
        XLSCommonFunctions.Saveregistrysetting(Mapname, Keystring)
        XLSCommonFunctions.Saveregistrysetting("ExcelColumns", Keystring)
    End Sub
    ''' <summary>
    ''' Appends a comma and the index to the string. For example, inString "1,4" and index 5 give
    ''' "1,4,5".
    ''' </summary>
    Public Function buildstring(ByVal index As Integer, ByVal inString As String) As String
        buildstring = inString & "," & CStr(index)
    End Function
    ''' <summary>
    ''' Copies each live chart setting into "&lt;Mapname&gt;_&lt;key&gt;". The default given to
    ''' Getregistrysetting is what gets stored when the live key is absent. The names Keystring and
    ''' Setstring swap roles from one group to the next, but every group writes a live value under a
    ''' prefixed key. An empty Mapname returns before anything is written.
    ''' </summary>
    Public Sub SaveProfileChartSettings(ByVal Mapname As String)
        Dim i As Integer
        Dim Keystring, Setstring, gridstring As String
        Dim GridKeys() As String
        Dim gridkey As String
        Dim profkey As String
        If Len(Mapname) < 1 Then Return
        Setstring = Mapname + "_" + "ptemplatename"
        Keystring = XLSCommonFunctions.Getregistrysetting("ptemplatename", "finishdatesscattered")
        XLSCommonFunctions.Saveregistrysetting(Setstring, Keystring)
        Keystring = Mapname + "_" + "swimcodedtype"
        Setstring = XLSCommonFunctions.Getregistrysetting("swimcodedtype", "")
        XLSCommonFunctions.Saveregistrysetting(Keystring, Setstring)
        Setstring = Mapname + "_" + "excharttemplate"
        Keystring = XLSCommonFunctions.Getregistrysetting("excharttemplate", "")
        XLSCommonFunctions.Saveregistrysetting(Setstring, Keystring)
        Keystring = Mapname + "_" + "swimshownote"
        Setstring = XLSCommonFunctions.Getregistrysetting("swimshownote", "0")
        XLSCommonFunctions.Saveregistrysetting(Keystring, Setstring)
        Setstring = Mapname + "_" + "xlsstaggernotes"
        Keystring = XLSCommonFunctions.Getregistrysetting("xlsstaggernotes", "0")
        XLSCommonFunctions.Saveregistrysetting(Setstring, Keystring)
        Keystring = Mapname + "_" + "xlsnoteconnector"
        Setstring = XLSCommonFunctions.Getregistrysetting("xlsnoteconnector", "-1")
        XLSCommonFunctions.Saveregistrysetting(Keystring, Setstring)
        Setstring = Mapname + "_" + "xlsnoteframe"
        Keystring = XLSCommonFunctions.Getregistrysetting("xlsnoteframe", "0")
        XLSCommonFunctions.Saveregistrysetting(Setstring, Keystring)
        Keystring = Mapname + "_" + "swimminimizerows"
        Setstring = XLSCommonFunctions.Getregistrysetting("swimminimizerows", "0")
        XLSCommonFunctions.Saveregistrysetting(Keystring, Setstring)
        Setstring = Mapname + "_" + "swimlaneloadfield"
        Keystring = XLSCommonFunctions.Getregistrysetting("swimlaneloadfield", "")
        XLSCommonFunctions.Saveregistrysetting(Setstring, Keystring)
        Keystring = Mapname + "_" + "linesperpage"
        Setstring = XLSCommonFunctions.Getregistrysetting("linesperpage", "20")
        XLSCommonFunctions.Saveregistrysetting(Keystring, Setstring)
        ' Each gridline key is stored with "0" as its fallback.
        GridKeys = XLSCommonFunctions.XLSGridlineKeys
        For Each gridkey In GridKeys
            Setstring = Mapname + "_" + gridkey
            Keystring = XLSCommonFunctions.Getregistrysetting(gridkey, "0")
            XLSCommonFunctions.Saveregistrysetting(Setstring, Keystring)
        Next
        Keystring = Mapname + "_" + "charttitle"
        Setstring = XLSCommonFunctions.Getregistrysetting("charttitle", "")
        XLSCommonFunctions.Saveregistrysetting(Keystring, Setstring)
        Setstring = Mapname + "_" + "chartsymbology"
        Keystring = XLSCommonFunctions.Getregistrysetting("chartsymbology", "0")
        XLSCommonFunctions.Saveregistrysetting(Setstring, Keystring)
        Keystring = Mapname + "_" + "chartrollup"
        Setstring = XLSCommonFunctions.Getregistrysetting("chartrollup", "0")
        XLSCommonFunctions.Saveregistrysetting(Keystring, Setstring)
        Setstring = Mapname + "_" + "colorusingcellcolor"
        Keystring = XLSCommonFunctions.Getregistrysetting("colorusingcellcolor", "0")
        XLSCommonFunctions.Saveregistrysetting(Setstring, Keystring)
        Keystring = Mapname + "_" + "xlsiconfield"
        Setstring = XLSCommonFunctions.Getregistrysetting("xlsiconfield", "")
        XLSCommonFunctions.Saveregistrysetting(Keystring, Setstring)
        ' Colour-theme keys are stored with an empty fallback, so missing live values are saved as
        ' "".
        For Each gridstring In XLSCommonFunctions.XLSColorThemeSettingKeys
            Setstring = Mapname + "_" + gridstring
            Keystring = XLSCommonFunctions.Getregistrysetting(gridstring, "")
            XLSCommonFunctions.Saveregistrysetting(Setstring, Keystring)
        Next

        ' icoded and groupcode come from in-memory fields, not from the registry, so they are
        ' saved as they stand at call time.
        Keystring = Mapname + "_" + "icoded"
        Setstring = CStr(XLSCommonFunctions.iCoded)
        XLSCommonFunctions.Saveregistrysetting(Keystring, Setstring)
        Setstring = Mapname + "_" + "groupcode"
        Keystring = CStr(XLSCommonFunctions.iGroupCode)
        XLSCommonFunctions.Saveregistrysetting(Setstring, Keystring)
        ' Stores five left and five right column settings, excolumnleft1..5 and excolumnright1..5.
        For i = 1 To 5
            Setstring = Mapname + "_" + "excolumnleft" + CStr(i)
            Keystring = XLSCommonFunctions.Getregistrysetting("excolumnleft" + CStr(i), "")
            XLSCommonFunctions.Saveregistrysetting(Setstring, Keystring)
            Keystring = Mapname + "_" + "excolumnright" + CStr(i)
            Setstring = XLSCommonFunctions.Getregistrysetting("excolumnright" + CStr(i), "")
            XLSCommonFunctions.Saveregistrysetting(Keystring, Setstring)
        Next
        ' Uses the same key list as LoadProfileChartSettings, so both sides cover the same
        ' data-graph names.
        For Each profkey In DataGraphProfileKeys()
            Setstring = Mapname + "_" + profkey
            Keystring = XLSCommonFunctions.Getregistrysetting(profkey, "")
            XLSCommonFunctions.Saveregistrysetting(Setstring, Keystring)
        Next profkey

    End Sub
    ''' <summary>
    ''' Returns 39 keys: five per series for series 1 to 6 (for example "xlsvs1", "xlsvscum1",
    ''' "xlsvslinepat1", "xlsvsbarpat1", "xlsvscolor1"), then nine graph-level keys. It builds a new
    ''' list on each call.
    ''' </summary>
    Private Function DataGraphProfileKeys() As List(Of String)
        Dim v As Integer
        Dim keys As List(Of String) = New List(Of String)

        For v = 1 To 6
            keys.Add("xlsvs" & CStr(v))
            keys.Add("xlsvscum" & CStr(v))
            keys.Add("xlsvslinepat" & CStr(v))
            keys.Add("xlsvsbarpat" & CStr(v))
            keys.Add("xlsvscolor" & CStr(v))
        Next v
        keys.Add("xlsgraph1type")
        keys.Add("xlsgraph2type")
        keys.Add("xlsshowgraph1")
        keys.Add("xlsshowgraph2")
        keys.Add("xlsgraph1height")
        keys.Add("xlsgraph2height")
        keys.Add("xlsvsoverlay")
        keys.Add("xlsvsalignment")
        keys.Add("xlswizardpath")
        Return keys
    End Function

    ''' <summary>
    ''' Both the given name and each list entry pass through FixedUpText before comparing, so two
    ''' names match if their fixed-up forms are equal. A name that fixes up to empty counts as not
    ''' existing.
    ''' </summary>
    Public Function ProfileNameExists(ByVal name As String) As Boolean
        Dim FixedName As String
        FixedName = XLSCommonFunctions.FixedUpText(If(name, ""))
        If Len(FixedName) < 1 Then
            Return False
        End If

        For Each SetName As String In Split(XLSCommonFunctions.Getregistrysetting("ExcelMappingSets", ""), ",")
            If XLSCommonFunctions.FixedUpText(SetName) = FixedName Then
                ProfileNameExists = True
                Exit Function
            End If
        Next
        Return False

    End Function
    ''' <summary>
    ''' Saving goes ahead without asking when the name is new, or when it names the profile already
    ''' loaded in the main window, which is then overwritten in place. Otherwise the user must
    ''' confirm the replacement.
    ''' </summary>
    Public Function OkToSaveProfileAs(ByVal name As String) As Boolean
        If Not ProfileNameExists(name) Then
            Return True
        End If

        If Not XLSCommonFunctions.FormXLSMainWindowx Is Nothing AndAlso XLSCommonFunctions.FormXLSMainWindowx.IsProfileLoaded Then
            Dim loadedName As String = XLSCommonFunctions.FormXLSMainWindowx.LoadedProfileName
            If XLSCommonFunctions.FixedUpText(loadedName) = XLSCommonFunctions.FixedUpText(name) Then
                Return True
            End If
        End If

        Return ConfirmOnTop("A profile named '" & name & "' already exists." & vbCrLf & vbCrLf & "Replace its settings with the current ones?", "Save Settings")

    End Function

    ''' <summary>
    ''' Shows a Yes/No question above other windows by parenting it to a new invisible top-most
    ''' form. No is the default button, so pressing Enter declines. It returns True only for Yes.
    ''' </summary>
    Public Function ConfirmOnTop(ByVal text As String, ByVal title As String) As Boolean
        Dim owner As Form = New Form()

        Try
            owner.TopMost = True
            owner.ShowInTaskbar = False
            owner.FormBorderStyle = FormBorderStyle.None
            owner.Opacity = 0

            Dim anchor As Form = Nothing
            ' Any exception while inspecting the main window leaves anchor as Nothing, and the
            ' owner is centred instead.
            Try
                If Not XLSCommonFunctions.FormXLSMainWindowx Is Nothing AndAlso Not XLSCommonFunctions.FormXLSMainWindowx.IsDisposed AndAlso XLSCommonFunctions.FormXLSMainWindowx.Visible Then
                    anchor = XLSCommonFunctions.FormXLSMainWindowx
                End If
            Catch ex As Exception
            End Try

            ' The owner takes the main window's bounds so the message box centres over it. With no
            ' visible main window, a 1x1 owner sits at screen centre.
            If Not anchor Is Nothing Then
                owner.StartPosition = FormStartPosition.Manual
                owner.Bounds = anchor.Bounds
            Else
                owner.StartPosition = FormStartPosition.CenterScreen
                owner.Size = New Size(1, 1)
            End If

            owner.Show()

            Return MessageBox.Show(owner, text, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes
        Finally
            ' The Finally disposes the owner form even if MessageBox.Show throws. Errors from
            ' closing are ignored so they don't replace the result.
            Try
                owner.Close()
                owner.Dispose()
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Writes every part of the loaded profile under its own name. It does nothing when there is no
    ''' main window, when no profile is loaded, or when the name is empty.
    ''' </summary>
    Public Sub SaveLoadedProfile()
        If XLSCommonFunctions.FormXLSMainWindowx Is Nothing OrElse Not XLSCommonFunctions.FormXLSMainWindowx.IsProfileLoaded Then Exit Sub

        Dim Profilename As String = XLSCommonFunctions.FormXLSMainWindowx.LoadedProfileName
        If Len(Profilename) < 1 Then Exit Sub

        XLSCommonFunctions.CurrentProfileName = Profilename
        ' Column mapping is saved only when ProfileMappingIncluded allows it. The other steps
        ' always run.
        If ProfileMappingIncluded() Then SaveExcelColumns(Profilename)
        SaveProfileChartSettings(Profilename)
        SaveProfileCodeSettings(Profilename)
        SaveProfileFileAssociation(Profilename)
        ' Adding the name to the list runs after the settings are written. Since the add ignores
        ' case, a profile that is already listed is not duplicated.
        ManageExcelMapList(Profilename, 1)
        XLSCommonFunctions.Saveregistrysetting("LastExcelProfile", Profilename)
    End Sub

    ''' <summary>
    ''' Only a stored "0" turns mapping off. A missing key reads as "1", so it counts as included.
    ''' </summary>
    Public Function ProfileMappingIncluded() As Boolean
        Return XLSCommonFunctions.Getregistrysetting("xlsprofilemapping", "1") <> "0"
    End Function

    ''' <summary>
    ''' Restores a profile's chart settings into the live keys. Some keys are copied even when the
    ''' profile lacks them, and these reset to a default: a missing swimshownote writes "0". Others
    ''' are copied only when non-empty, leaving the live value alone: a missing linesperpage keeps
    ''' the current one.
    ''' </summary>
    Public Sub LoadProfileChartSettings(ByVal Mapname As String)
        Dim i As Integer
        Dim Keystring, Setstring, gridstring As String
        Dim GridKeys() As String
        Dim gridkey As String
        Dim profkey As String
        If Len(Mapname) < 1 Then Exit Sub
        Setstring = Mapname + "_" + "ptemplatename"
        Keystring = XLSCommonFunctions.Getregistrysetting(Setstring, "")
        ' A stored template name is also set in memory and recorded in lower case under
        ' "xlscolumnsseededfrom".
        If Len(Keystring) > 0 Then
            XLSCommonFunctions.ptemplatename = Keystring
            XLSCommonFunctions.Saveregistrysetting("ptemplatename", Keystring)
            XLSCommonFunctions.Saveregistrysetting("xlscolumnsseededfrom", LCase(Keystring))
        End If
        XLSCommonFunctions.Saveregistrysetting("swimcodedtype", XLSCommonFunctions.Getregistrysetting(Mapname + "_" + "swimcodedtype", ""))
        XLSCommonFunctions.Saveregistrysetting("excharttemplate", XLSCommonFunctions.Getregistrysetting(Mapname + "_" + "excharttemplate", ""))
        XLSCommonFunctions.Saveregistrysetting("swimshownote", XLSCommonFunctions.Getregistrysetting(Mapname + "_" + "swimshownote", "0"))
        XLSCommonFunctions.Saveregistrysetting("xlsstaggernotes", XLSCommonFunctions.Getregistrysetting(Mapname + "_" + "xlsstaggernotes", "0"))
        XLSCommonFunctions.Saveregistrysetting("xlsnoteconnector", XLSCommonFunctions.Getregistrysetting(Mapname + "_" + "xlsnoteconnector", "-1"))
        XLSCommonFunctions.Saveregistrysetting("xlsnoteframe", XLSCommonFunctions.Getregistrysetting(Mapname + "_" + "xlsnoteframe", "0"))
        XLSCommonFunctions.Saveregistrysetting("swimminimizerows", XLSCommonFunctions.Getregistrysetting(Mapname + "_" + "swimminimizerows", "0"))
        Setstring = Mapname + "_" + "swimlaneloadfield"
        Keystring = XLSCommonFunctions.Getregistrysetting(Setstring, "")
        If Len(Keystring) > 0 Then
            XLSCommonFunctions.Saveregistrysetting("swimlaneloadfield", Keystring)
        End If
        Setstring = Mapname + "_" + "linesperpage"
        Keystring = XLSCommonFunctions.Getregistrysetting(Setstring, "")
        If Len(Keystring) > 0 Then
            XLSCommonFunctions.Saveregistrysetting("linesperpage", Keystring)
        End If
        GridKeys = XLSCommonFunctions.XLSGridlineKeys
        ' Gridline keys are copied even when absent, so a profile without them resets each live
        ' gridline setting to "0".
        For Each gridkey In GridKeys
            Setstring = Mapname + "_" + gridkey
            Keystring = XLSCommonFunctions.Getregistrysetting(Setstring, "0")
            XLSCommonFunctions.Saveregistrysetting(gridkey, Keystring)
        Next
        XLSCommonFunctions.Saveregistrysetting("charttitle", XLSCommonFunctions.Getregistrysetting(Mapname + "_" + "charttitle", ""))

        Keystring = Mapname + "_" + "chartsymbology"
        Setstring = XLSCommonFunctions.Getregistrysetting(Keystring, "")
        ' A non-empty symbology is also turned into an integer by SmartStringToInt (fallback 0)
        ' and kept in CurrentCodedSymbologytype.
        If Len(Setstring) > 0 Then
            XLSCommonFunctions.Saveregistrysetting("chartsymbology", Setstring)
            XLSCommonFunctions.CurrentCodedSymbologytype = XLSCommonFunctions.SmartStringToInt(Setstring, 0)
        End If

        Keystring = Mapname + "_" + "chartrollup"
        Setstring = XLSCommonFunctions.Getregistrysetting(Keystring, "")
        ' A non-empty rollup value is likewise turned into an integer and kept in iRollUpSymbol.
        If Len(Setstring) > 0 Then
            XLSCommonFunctions.Saveregistrysetting("chartrollup", Setstring)
            XLSCommonFunctions.iRollUpSymbol = XLSCommonFunctions.SmartStringToInt(Setstring, 0)
        End If

        Keystring = Mapname + "_" + "colorusingcellcolor"
        Setstring = XLSCommonFunctions.Getregistrysetting(Keystring, "")
        If Len(Setstring) > 0 Then
            XLSCommonFunctions.Saveregistrysetting("colorusingcellcolor", Setstring)
        End If

        Keystring = Mapname + "_" + "xlsiconfield"
        Setstring = XLSCommonFunctions.Getregistrysetting(Keystring, "")
        If Len(Setstring) > 0 Then
            XLSCommonFunctions.Saveregistrysetting("xlsiconfield", Setstring)
        End If

        ' Colour-theme, column and data-graph keys all load only when the profile holds a
        ' non-empty value, so missing entries keep the current live settings.
        For Each gridstring In XLSCommonFunctions.XLSColorThemeSettingKeys
            Keystring = Mapname + "_" + gridstring
            Setstring = XLSCommonFunctions.Getregistrysetting(Keystring, "")
            If Len(Setstring) > 0 Then
                XLSCommonFunctions.Saveregistrysetting(gridstring, Setstring)
            End If
        Next
        For i = 1 To 5
            Keystring = Mapname + "_" + "excolumnleft" + CStr(i)
            Setstring = XLSCommonFunctions.Getregistrysetting(Keystring, "")
            If Len(Setstring) > 0 Then
                XLSCommonFunctions.Saveregistrysetting("excolumnleft" + CStr(i), Setstring)
            End If
            Keystring = Mapname + "_" + "excolumnright" + CStr(i)
            Setstring = XLSCommonFunctions.Getregistrysetting(Keystring, "")
            If Len(Setstring) > 0 Then
                XLSCommonFunctions.Saveregistrysetting("excolumnright" + CStr(i), Setstring)
            End If
        Next

        For Each profkey In DataGraphProfileKeys()
            Keystring = Mapname + "_" + profkey
            Setstring = XLSCommonFunctions.Getregistrysetting(Keystring, "")
            If Len(Setstring) > 0 Then XLSCommonFunctions.Saveregistrysetting(profkey, Setstring)
        Next profkey
    End Sub
    ''' <summary>
    ''' Copies the live coded-settings keys into the profile. Empty values are copied too, except
    ''' for comparecodelength: when CodeLengthValueIsUsable rejects it, the profile's existing value
    ''' is left as it was.
    ''' </summary>
    Public Sub SaveProfileCodeSettings(ByVal Mapname As String)
        Dim Keystring, Setstring As String

        If Len(Mapname) < 1 Then Exit Sub
        For Each Keystring In CodedProfileKeys
            Setstring = XLSCommonFunctions.Getregistrysetting(Keystring, "")
            If Keystring <> "comparecodelength" OrElse XLSCommonFunctions.CodeLengthValueIsUsable(Setstring) Then
                XLSCommonFunctions.Saveregistrysetting(Mapname & "_" & Keystring, Setstring)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The file key is always written. The workbook path and sheet name each have their own Try, so
    ''' a failure to get one leaves that profile key unchanged and doesn't stop the other.
    ''' </summary>
    Public Sub SaveProfileFileAssociation(ByVal Mapname As String)
        If Len(Mapname) < 1 Then Exit Sub
        XLSCommonFunctions.Saveregistrysetting(Mapname & "_autofilekey", XLSCommonFunctions.CurrentFileKey())
        Try
            XLSCommonFunctions.Saveregistrysetting(Mapname & "_autofilepath", XLSCommonFunctions.WorkingWorkbook().FullName)
        Catch ex As Exception
        End Try
        Try
            XLSCommonFunctions.Saveregistrysetting(Mapname & "_autosheetname", XLSCommonFunctions.WorkingSheet().Name)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Copies a profile's coded settings back into the live keys, but only non-empty values, and
    ''' comparecodelength only when CodeLengthValueIsUsable accepts it. CurrentCodesGetSet(1) runs
    ''' after the loop, once the live keys hold the profile's values.
    ''' </summary>
    Public Sub LoadProfileCodeSettings(ByVal Mapname As String)
        Dim Keystring, Setstring As String
        If Len(Mapname) < 1 Then Exit Sub
        For Each Keystring In CodedProfileKeys
            Setstring = XLSCommonFunctions.Getregistrysetting(Mapname & "_" & Keystring, "")
            If Keystring <> "comparecodelength" OrElse XLSCommonFunctions.CodeLengthValueIsUsable(Setstring) Then
                If Len(Setstring) > 0 Then XLSCommonFunctions.Saveregistrysetting(Keystring, Setstring)
            End If
        Next
        XLSCodedFunctions.CurrentCodesGetSet(1)
    End Sub
End Module

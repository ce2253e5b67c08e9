' Configures a late-bound chart object: toolbox symbol shadows, task memory allocation, a saved
' baseline color theme, and symbol-note styling and staggering. The theme routines share two
' module flags. CaptureBaselineColorTheme saves the theme and sets mBaselineCaptured,
' NoteColorThemeApplied records that a theme was applied afterwards, ApplyBaselineColorTheme
' restores only when both are set, and DeleteBaselineColorTheme clears both. Note styling first
' tries schedule-wide defaults through EnsureScheduleNoteDefaults, which caches its result per
' object and registry settings. When those defaults fail, ApplyNoteLook falls back to setting
' properties on each symbol.
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Microsoft.VisualBasic

Partial Public Module MPCAltezo

    ''' <summary>
    ''' When ApplyShadows is exactly 1, toolbox symbols 1 through 64 each get a highlight and a
    ''' size-2 light-gray shadow; any other value leaves the symbols unchanged.
    ''' </summary>
    Public Sub Setshadowsandhighlights(ByVal ObjMilestones As Object, ByVal WhichMainIn As String, ByVal ApplyShadows As Integer)
        FNname = "setshadowsandhighlights"
        Logthis(CStr(1), "setshadowsandhighlights", ObjMilestones)

        ' The comparison is case-sensitive, so "Custom" does not exit here.
        If WhichMainIn = "custom" Or WhichMainIn = "customtemplate" Then Exit Sub

        Dim symbol As Integer

        Dim obj As Object
         obj = ObjMilestones
        If ApplyShadows = 1 Then
            For symbol = 1 To 64

                obj.settoolboxsymbolproperty(symbol, "Highlight", 1)
                obj.settoolboxsymbolproperty(symbol, "ShowShadow", 1)
                obj.settoolboxsymbolproperty(symbol, "ShadowSize", 2)
                obj.settoolboxsymbolproperty(symbol, "ShadowColor", RGB(219, 219, 219))

            Next symbol
        End If

        obj = Nothing
    End Sub

	''' <summary>
	''' Writes "0" to every registry key in GridlineKeys; an exception stops the loop at the failing
	''' key, so later keys keep their old values.
	''' </summary>
	Public Sub ClearVerticalGridlineSettings()
		Try
			Dim key As String
			For Each key In GridlineKeys
				Call Saveregistrysetting(key, "0")
			Next key
		Catch ex As Exception
			Call Logerrormessage("E1", "ClearVerticalGridlineSettings")
		End Try
	End Sub


	Public Sub CaptureBaselineColorTheme(ByVal ObjMilestones As Object)

		If ObjMilestones Is Nothing Then
			Return
		End If

		' Runs before the save, so the gridline settings are cleared even when SaveColorTheme then
		' fails.
		ClearVerticalGridlineSettings()

		Try
			Logthis("SaveColorTheme (baseline for none): " & WizBaselineThemeName, "CaptureBaselineColorTheme", ObjMilestones)
			ObjMilestones.SaveColorTheme(WizBaselineThemeName)
			' The flags change only after a successful save; resetting the applied flag means a
			' theme applied before this capture no longer triggers a restore.
			mBaselineCaptured = True
			mThemeAppliedSinceCapture = False
		Catch ex As Exception
			Call Logerrormessage("E1 " & ex.Message, "CaptureBaselineColorTheme")
		End Try

	End Sub

	''' <summary>
	''' Callers must invoke this after applying a theme, or ApplyBaselineColorTheme treats the chart
	''' as already at its baseline and does nothing.
	''' </summary>
	Public Sub NoteColorThemeApplied()
		mThemeAppliedSinceCapture = True
	End Sub

	Public Sub ApplyBaselineColorTheme(ByVal ObjMilestones As Object)

		If ObjMilestones Is Nothing Then
			Return
		End If
		' Nothing to restore unless a baseline was saved and a theme was applied after it.
		If Not mBaselineCaptured OrElse Not mThemeAppliedSinceCapture Then
			Return
		End If

		Try
			Logthis("applycolorthemeex " & WizBaselineThemeName & " (none: back to the template colors)", "ApplyBaselineColorTheme", ObjMilestones)
			ObjMilestones.applycolorthemeex(WizBaselineThemeName, 2, "True", "False", "True")
			' A failed refresh is ignored so that the flag reset below still runs after a
			' successful apply.
			Try
				ObjMilestones.refresh()
			Catch ex As Exception
			End Try
			' Reached only when the apply succeeded, so a failed restore leaves the flag set and a
			' later call tries again.
			mThemeAppliedSinceCapture = False
		Catch ex As Exception
			Call Logerrormessage("E1 " & ex.Message, "ApplyBaselineColorTheme")
		End Try

	End Sub

	Public Sub DeleteBaselineColorTheme(ByVal ObjMilestones As Object)

		If ObjMilestones Is Nothing OrElse Not mBaselineCaptured Then
			Return
		End If

		Try
			Logthis("DeleteColorTheme " & WizBaselineThemeName, "DeleteBaselineColorTheme", ObjMilestones)
			ObjMilestones.DeleteColorTheme(WizBaselineThemeName)
		Catch ex As Exception
			Call Logerrormessage("E1 " & ex.Message, "DeleteBaselineColorTheme")
		End Try
		' Both flags are cleared even if DeleteColorTheme threw, so a failed delete is not
		' retried.
		mBaselineCaptured = False
		mThemeAppliedSinceCapture = False

	End Sub

    ''' <summary>
    ''' Counts of zero or less return after logging without touching the object. Otherwise it shows
    ''' a status message, sets the task maximum, waits, writes " . " to cell (numberoftasks, 15),
    ''' then returns to page 1 and refreshes.
    ''' </summary>
    Public Sub AllocTaskMemory(ByVal numberoftasks As integer, ByVal ObjMilestones As Object)
        FNname = "AllocTaskMemory"
        Logthis(CStr(1), "AllocTaskMemory", ObjMilestones)


        try

            dim obj as object
            obj = ObjMilestones


            If numberoftasks <= 0 Then Exit sub
            FNname = "AllocTaskMemory"
            refreshstatusform("Allocating memory, ESC to cancel", ObjMilestones)
            obj.SetMaxAllocatedTask(numberoftasks)

            Waitloop(2)
            obj.PutCell(numberoftasks, 15," . ")

            obj.setcurrentpage(1)
            obj.refresh()
            obj = Nothing
        Catch ex As Exception
            Call logerrormessage("E1", "alloctaskmemory")
        End try


    End Sub

    ' Canonical symbol-note defaults for a Milestones instance.
    Public Sub ApplyScheduleNoteDefaultsForBuild(ByVal objM As Object)
        ' Clearing the cached object makes the next check see a different instance, so the
        ' defaults are reapplied even within the three-second window.
        mNoteDefaultsFor = Nothing
        EnsureScheduleNoteDefaults(objM)
    End Sub

    ''' <summary>
    ''' Returns True when the schedule-wide note defaults were set. Results are cached by object
    ''' reference and by a signature built from the two registry values. For example, frame 1 with
    ''' connector -1 gives "1|-1".
    ''' </summary>
    Public Function EnsureScheduleNoteDefaults(ByVal objM As Object) As Boolean
        If objM Is Nothing Then Return False

        Dim frame As Integer
        Dim connector As Integer
        Dim signature As String
		frame = Getregistrysettinginteger("iSymbolNoteFrame", "0")
        connector = Getregistrysettinginteger("SymbolNoteConnector", "-1")
        signature = CStr(frame) & "|" & CStr(connector)

        ' A cached result is reused only for the same object, the same signature and a previous
        ' call less than 3 seconds ago.
        Dim isFresh As Boolean = (mNoteDefaultsFor Is objM AndAlso signature = mNoteDefaultsSignature _
            AndAlso (Date.Now - mNoteDefaultsAt).TotalSeconds < 3.0)
        ' The timestamp is updated on every call, including cached ones, so calls that keep coming
        ' within 3 seconds of each other keep reusing the cache.
        mNoteDefaultsAt = Date.Now

        If isFresh Then
            Return mNoteDefaultsOk
        End If

        mNoteDefaultsFor = objM
        mNoteDefaultsSignature = signature
        ' Set to False before trying, so a failure partway through caches False for the window.
        mNoteDefaultsOk = False

        Try
            Dim mNote As Object = objM

            mNote.SetScheduleSymbolNoteDefault("ScheduleNoteBackgroundColor", RGB(255, 255, 255))
            mNote.SetScheduleSymbolNoteDefault("ScheduleNoteSpecialEffects", If(frame = 1, 0, 9))
            mNote.SetScheduleSymbolNoteDefault("ScheduleNoteFontJustification", 1)

            ' A font-size failure is swallowed so that the frame and connector defaults are still
            ' applied.
            Try
                mNote.SetScheduleSymbolNoteDefault("ScheduleNoteFontSize", NoteFontSize)
            Catch
            End Try

            If frame = 1 Then
                mNote.SetScheduleSymbolNoteDefault("ScheduleNoteFrameDisplay", 1)
                mNote.SetScheduleSymbolNoteDefault("ScheduleNoteFrameColor", RGB(0, 0, 0))
            Else
                mNote.SetScheduleSymbolNoteDefault("ScheduleNoteFrameDisplay", 0)
            End If

            ' The default of -1 leaves the connector type untouched.
            If connector >= 0 Then
                mNote.SetScheduleSymbolNoteDefault("ScheduleNoteConnectorType", connector)
            End If

            mNote = Nothing
            mNoteDefaultsOk = True
        Catch ex As Exception
            ' The failure is only logged; the False return tells ApplyNoteLook to style each
            ' symbol.
            Call Logthis("schedule note defaults not available (" & ex.Message & "); setting each symbol instead", _
                "EnsureScheduleNoteDefaults", objM)
        End Try
        Return mNoteDefaultsOk
    End Function

	''' <summary>
	''' Errors are swallowed, so a symbol without a note property is skipped silently.
	''' </summary>
	Public Sub SetNoteFontSize(ByVal ObjMilestones As Object, ByVal row As Integer, ByVal symbolno As Integer)
		Try
			ObjMilestones.setsymbolproperty(row, symbolno, "SymbolNoteFontSize", NoteFontSize)
		Catch ex As Exception
		End Try
	End Sub

    ''' <summary>
    ''' The font size is always set on the symbol. The other properties are set per symbol only when
    ''' the schedule defaults could not be applied, and that path uses special effects 0 whatever
    ''' the frame setting.
    ''' </summary>
    Public Sub ApplyNoteLook(ByVal ObjMilestones As Object, ByVal row As Integer, ByVal symbolno As Integer)
        SetNoteFontSize(ObjMilestones, row, symbolno)


        If EnsureScheduleNoteDefaults(ObjMilestones) Then Return

        Try
            Dim frame As Integer
            frame = Getregistrysettinginteger("iSymbolNoteFrame", "0")

            Dim mNote As Object
            mNote = ObjMilestones

            mNote.setsymbolproperty(row, symbolno, "SymbolNoteBackgroundColor", RGB(255, 255, 255))
            mNote.setsymbolproperty(row, symbolno, "SymbolNoteSpecialEffects", 0)

            If frame = 1 Then
                mNote.setsymbolproperty(row, symbolno, "SymbolNoteFrameDisplay", 1)
                mNote.setsymbolproperty(row, symbolno, "SymbolNoteFrameColor", RGB(0, 0, 0))
            Else
                mNote.setsymbolproperty(row, symbolno, "SymbolNoteFrameDisplay", 0)
            End If

            mNote = Nothing
        Catch ex As Exception
            Call logerrormessage("E1", "ApplyNoteLook")
        End Try

    End Sub

    ' True for the WTW templates whose notes can be slightly staggered so two
    ' notes anchored to the same milestone do not sit exactly on top of each other.
    ' These are all the templates that make use of notes -- staggering is harmless
    ' where a note happens to be the only one on its milestone.
    Public Function NotesCanStagger(ByVal templatename As String) As Boolean
        ' Trimming and lowercasing make the match ignore case and surrounding spaces; any unlisted
        ' name returns False.
        Select Case LCase(Trim(templatename))
            Case "codedfinishdates", "codedstatusfinishdates", _
                 "codedpresentationtimeline", "birdsonthewire", _
                 "finishdatesscattered", "statuscodedfinishdatesscattered", _
                 "finishdatesrolledup", "milestones-finishdatesrolledup", _
                 "finishdatesrolleduptosummarylevel", "milestones-finishdatesrolleduptosummarylevel", _
                 "codedsymbols", "codedsummary", "codedsymbolswithslips", _
                 "codedsymbolsandbars", "codedsymbolsandbars2", "dynamicrollup", _
                 "codedoutlined", "codedganttchart", "codedganttbars", _
                 "codedstatuscoloredbarchart", "compactsequentialtasks", "ganttbars-compactsequential", "ganttbars-spacesaver"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ' A small vertical offset (in twips) used to stagger a primary note. The
    ' offset is a fixed set of four values that depends only on the row and
    ' symbol number (both pre-sort indexes, unchanging through a build), so the
    ' same note stays in the same relative rotational position from run to run.
    Public Function StaggeredNoteYOffset(ByVal row As Integer, ByVal symbolno As Integer) As Integer
        ' Values below 1 are raised to 1, which keeps the sum positive so Mod never yields a
        ' negative remainder. For example, row 5 and symbol 2 give 7 Mod 4 = 3, so the result is
        ' -9; row 0 and symbol 0 count as 1 + 1 = 2, so the result is 9.
        Select Case (Math.Max(row, 1) + Math.Max(symbolno, 1)) Mod 4
            Case 0
                Return 3
            Case 1
                Return -3
            Case 2
                Return 9
            Case Else
                Return -9
        End Select
    End Function


End Module

' Supplies the option-form helpers for choosing a connector picture, choosing data-graph line
' colours and enabling symbology choices. ToolboxConnectorLoadImages fills the module-level
' mConnectorImages list, and ToolboxConnectorDrawItem reads it while painting each item of a combo
' set up by ToolboxConnectorSetupCombo, so the images must be loaded before the combo paints. The
' data-graph helpers keep each picked colour in a registry setting named "dgcolor" plus the series
' number, which DGCurrentColor reads back. The remaining routines enable or disable wizard
' symbology controls, format task text, and attach a note to a row's last symbol.
Imports BrasaFen
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports System.IO

Partial Public Module MPCWizFns
    ''' <summary>
    ''' Asks ObjMilestones, through late binding, for a bitmap file for each of connectors 1 to 32,
    ''' copies each into memory and deletes the file. The list always gets 32 entries, one per
    ''' connector in order, so list index i-1 matches connector i even when a load fails.
    ''' </summary>
    Public Sub ToolboxConnectorLoadImages(ByVal height As Integer, ByVal ObjMilestones As Object)
        Dim imgs As New List(Of Image)()
        Dim img As Image
        ' If height unknown, use pixels matching default small miles button
        If height < 8 Then height = NoteConnectorCount

        For i As Integer = 1 To 32
            img = Nothing
            Try
                If ObjMilestones IsNot Nothing Then
                    Dim strpath As String = Trim(CStr(ObjMilestones.getconnectorbitmapex(i, height, 1)))
                    If Len(strpath) > 0 AndAlso File.Exists(strpath) Then
                        Dim loaded As Image = Nothing
                        ' GDI+ needs the source stream open for an image's whole life, so the
                        ' picture is copied into a new Bitmap; that lets the stream close and the
                        ' file be deleted.
                        Using fs As New FileStream(strpath, FileMode.Open, FileAccess.Read)
                            Using tmp As Image = Image.FromStream(fs)
                                loaded = New Bitmap(tmp)
                            End Using
                        End Using
                        img = loaded  ' transfer ownership to list
                        Try
                            File.Delete(strpath)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' A failed load leaves Nothing in this slot, and the draw handler falls back to
                ' the number for it.
                img = Nothing
            End Try
            imgs.Add(img)
        Next

        ' dispose previous images
        Dim previous As List(Of Image) = mConnectorImages
        ' The field is switched to the new list before the old images are disposed, so it never
        ' points at disposed images.
        mConnectorImages = imgs
        If previous IsNot Nothing Then
            For Each bmp As Image In previous
                Try
                    If bmp IsNot Nothing Then bmp.Dispose()
                Catch subex As Exception
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Fills the combo with the integers 1 to 32 and relies on owner drawing to show pictures. The
    ''' 26-pixel item height gives room for a 20-pixel image.
    ''' </summary>
    Public Sub ToolboxConnectorSetupCombo(ByVal cb As ComboBox, ByVal selected As Integer)
        Try
            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.DrawMode = DrawMode.OwnerDrawFixed
            cb.ItemHeight = 26
            cb.BeginUpdate()
            cb.Items.Clear()
            For i As Integer = 1 To 32
                cb.Items.Add(i)
            Next
            cb.EndUpdate()
            ' An out-of-range selection falls back to the first item; for example, selected 5
            ' gives index 4, while 0 or 40 gives index 0.
            cb.SelectedIndex = If(selected >= 1 AndAlso selected <= 32, selected - 1, 0)
        Catch ex As Exception
            Logerrormessage("E1", "ToolboxConnectorSetupCombo")
        End Try
    End Sub
    ''' <summary>
    ''' Turns the zero-based index back into a connector number from 1 to 32, and gives 1 when
    ''' nothing is selected or an error occurs.
    ''' </summary>
    Public Function ToolboxConnectorChosen(ByVal cb As ComboBox) As Integer
        Try
            If cb.SelectedIndex < 0 Then Return 1
            Return cb.SelectedIndex + 1
        Catch ex As Exception
            Return 1
        End Try
    End Function
    ''' <summary>
    ''' Paints the stored image for the item, fitted with its aspect ratio kept. When there is no
    ''' image, it paints the connector number instead.
    ''' </summary>
    Public Sub ToolboxConnectorDrawItem(ByVal cb As ComboBox, ByVal e As DrawItemEventArgs)
        Try
            e.DrawBackground()
            If e.Index < 0 Then Exit Sub
            Dim r As Rectangle = e.Bounds

            If mConnectorImages IsNot Nothing AndAlso e.Index < mConnectorImages.Count AndAlso mConnectorImages(e.Index) IsNot Nothing Then
                Dim img As Image = mConnectorImages(e.Index)
                ' Example: for a 26-pixel item, targetH is 20, so a 40x32 image scales to 25x20
                ' and is drawn 3 pixels below the top. A 16x16 image is drawn at its own size.
                Dim targetH As Integer = r.Height - 6
                Dim targetW As Integer = img.Width
                If img.Height > targetH Then
                    targetW = CInt(img.Width * targetH / img.Height)
                Else
                    targetH = img.Height
                End If
                Dim maxW As Integer = r.Width - 6
                ' When the scaled width is still wider than the item, both sides shrink by the
                ' same ratio.
                If targetW > maxW AndAlso maxW > 0 Then
                    targetH = CInt(targetH * maxW / targetW)
                    targetW = maxW
                End If
                If targetW > 0 AndAlso targetH > 0 Then
                    e.Graphics.DrawImage(img, New Rectangle(r.Left + 3, r.Top + (r.Height - targetH) \ 2, targetW, targetH))
                End If
            Else
                Using br As New SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(CStr(e.Index + 1), cb.Font, br, r.Left + 4, r.Top + (r.Height - cb.Font.Height) \ 2)
                End Using
            End If
            e.DrawFocusRectangle()
        Catch ex As Exception
        End Try
    End Sub
#Region "datagraph color helpers for line and column color pickers"
    ''' <summary>
    ''' Returns the saved colour for series n, or the default when the setting is missing or 0. The
    ''' default integer keeps red in its low byte, green in the next and blue in the third; for
    ''' example, &amp;H0000FF gives pure red.
    ''' </summary>
    Public Function DGCurrentColor(ByVal n As Integer) As Color
        Dim ci As Integer = Getregistrysettinginteger("dgcolor" & CStr(n), "0")
        If ci = 0 Then
            Dim def As Integer = MPCDataGraphs.DGDefaultLineColor(n)
            Return Color.FromArgb(def And &HFF, (def >> 8) And &HFF, (def >> 16) And &HFF)
        End If
        ' The saved value comes from ToArgb in DGPickColor, so it carries alpha and is read back
        ' the same way.
        Return Color.FromArgb(ci)
    End Function
    Public Sub DGShowColorOnButton(ByVal btn As Button, ByVal n As Integer)
        Try
            Dim cc As Color = DGCurrentColor(n)
            btn.BackColor = cc
            ' Chooses button text that contrasts with the colour: it is white when R+G+B is under
            ' 330. For example, red (sum 255) gets white text and yellow (sum 510) gets black.
            btn.ForeColor = If(CInt(cc.R) + CInt(cc.G) + CInt(cc.B) < 330, Color.White, Color.Black)
        Catch ex As Exception
        End Try
    End Sub
    Public Function DGPickColor(ByVal btn As Button, ByVal n As Integer) As Boolean
        Try
            ' Uses the temporary milestones object when one exists and the main one otherwise. A
            ' Nothing result means the palette was closed without a choice, so nothing is saved.
            Dim c As Color? = MPCColorPalette.Pick(btn, DGCurrentColor(n), If(objmilestonestemp IsNot Nothing, objmilestonestemp, objmilestones))
            If c Is Nothing Then Return False
            Saveregistrysetting("dgcolor" & CStr(n), CStr(c.Value.ToArgb()))
            Return True
        Catch ex As Exception
            Logerrormessage("E1", "DGPickColor")
            Return False
        End Try
    End Function
    Public Sub DGColorButtonMenu(ByVal btn As Button, ByVal n As Integer)
        ' The button is repainted only when a new colour was saved.
        If DGPickColor(btn, n) Then DGShowColorOnButton(btn, n)
    End Sub
#End Region
    ''' <summary>
    ''' Runs only when WhichMain is not "builtin" and the options form has been set up. It first
    ''' enables all seven controls, and then each symbology case turns off the ones it does not
    ''' support. An unknown type leaves everything enabled.
    ''' </summary>
    Public Sub SetsymbologychoicesEnabledOrDisabled()
        Dim whichsymbol As String
        MPCWizMain.FNname = "setsymbologychoicesEnabledOrDisabled"
        If Not MPCWizMain.WhichMain = "builtin" Then
            If bSymbologyOptionsInitialized = False Then Exit Sub
            FormWizardSymbologyOptions.CHKcriticaltasksRed.Enabled = True
            FormWizardSymbologyOptions.CHKganttshowdependencies.Enabled = True
            FormWizardSymbologyOptions.CHKShadeSymbolsAndBars.Enabled = True
            FormWizardSymbologyOptions.CHKDateLine.Enabled = True
            FormWizardSymbologyOptions.CHKStatusLine.Enabled = True

            FormWizardSymbologyOptions.RBProjectSummaryDates.Enabled = True
            FormWizardSymbologyOptions.RBMilestonesSummaryDates.Enabled = True
            whichsymbol = MPCWizMain.WizardSymbologyType
            Select Case whichsymbol
                ' if enabling and disabling milestones and settings, the setting needs to be in two places
                Case "ganttbars-current", "ganttbars-currentandbaseline", "currentandbaseline" 'all settings were enabled above
                Case "ganttbars-customsymbology", "ganttbars-customsymbology2", "custom", "ganttbars-customsymbologywizard", "ganttbars-customsymbology2wizard"
                    FormWizardSymbologyOptions.CHKcriticaltasksRed.Enabled = False
                Case "ganttbars-compactsequential", "compactsequential"
                    FormWizardSymbologyOptions.RBProjectSummaryDates.Enabled = False
                    FormWizardSymbologyOptions.RBMilestonesSummaryDates.Enabled = False
                    FormWizardSymbologyOptions.CHKganttshowdependencies.Enabled = False
                    FormWizardSymbologyOptions.CHKcriticaltasksRed.Enabled = False
                    FormWizardSymbologyOptions.CHKStatusLine.Enabled = False
                    ' Compact sequential turns the status line setting off and lets the form
                    ' update its status-line controls to match.
                    ganttshowstatusline = 0
                    FormWizardSymbologyOptions.Checkstatusline()
                Case "ganttbars-spacesaver", "spacesaver"
                    FormWizardSymbologyOptions.CHKganttshowdependencies.Enabled = False
                    FormWizardSymbologyOptions.CHKShadeSymbolsAndBars.Enabled = False
                    FormWizardSymbologyOptions.CHKDateLine.Enabled = True
                    FormWizardSymbologyOptions.CHKStatusLine.Enabled = True
                    FormWizardSymbologyOptions.RBProjectSummaryDates.Enabled = False
                    FormWizardSymbologyOptions.RBMilestonesSummaryDates.Enabled = False
                    FormWizardSymbologyOptions.CHKcriticaltasksRed.Enabled = False
                Case "milestones-condensedfinishdates", "condensedfinishdates"
                    FormWizardSymbologyOptions.CHKganttshowdependencies.Enabled = False
                    FormWizardSymbologyOptions.CHKShadeSymbolsAndBars.Enabled = False
                    FormWizardSymbologyOptions.CHKDateLine.Enabled = True
                    FormWizardSymbologyOptions.CHKStatusLine.Enabled = True
                    FormWizardSymbologyOptions.RBProjectSummaryDates.Enabled = False
                    FormWizardSymbologyOptions.RBMilestonesSummaryDates.Enabled = False
                Case "milestones-finishdates", "finishdates"
                    FormWizardSymbologyOptions.CHKganttshowdependencies.Enabled = False
                    FormWizardSymbologyOptions.CHKShadeSymbolsAndBars.Enabled = True
                    FormWizardSymbologyOptions.CHKDateLine.Enabled = True
                    FormWizardSymbologyOptions.CHKStatusLine.Enabled = True
                Case "milestones-finishandbaseline", "finishandbaseline"
                    FormWizardSymbologyOptions.CHKganttshowdependencies.Enabled = False
                    FormWizardSymbologyOptions.CHKDateLine.Enabled = True
                    FormWizardSymbologyOptions.CHKStatusLine.Enabled = True
                Case "milestones-finishdatesscattered", "finishdatesscattered"
                    FormWizardSymbologyOptions.CHKganttshowdependencies.Enabled = False
                    FormWizardSymbologyOptions.CHKShadeSymbolsAndBars.Enabled = False
                    FormWizardSymbologyOptions.CHKDateLine.Enabled = True
                    FormWizardSymbologyOptions.CHKStatusLine.Enabled = True
                    ' The milestone summary-dates choice is selected before both radio buttons are
                    ' disabled, so the locked pair shows the option this type uses.
                    FormWizardSymbologyOptions.RBMilestonesSummaryDates.Checked = True
                    FormWizardSymbologyOptions.RBProjectSummaryDates.Enabled = False
                    FormWizardSymbologyOptions.RBMilestonesSummaryDates.Enabled = False
                Case "milestones-finishdatesrolledup", "milestones-finishdatesrolleduptosummarylevel", "finishdatesrolleduptosummarylevel"
                    FormWizardSymbologyOptions.CHKganttshowdependencies.Enabled = False
                    FormWizardSymbologyOptions.CHKShadeSymbolsAndBars.Enabled = False
                    FormWizardSymbologyOptions.CHKDateLine.Enabled = True
                    FormWizardSymbologyOptions.CHKStatusLine.Enabled = True
                    FormWizardSymbologyOptions.RBMilestonesSummaryDates.Checked = True
                    FormWizardSymbologyOptions.RBProjectSummaryDates.Enabled = False
                    FormWizardSymbologyOptions.RBMilestonesSummaryDates.Enabled = False
                Case Else
            End Select
            ' Runs after every case, including the unknown ones.
            FormWizardSymbologyOptions.EnforceCriticalAvailability()
        End If
    End Sub
    ''' <summary>
    ''' Reads the raw task value that whichvalue names and formats it for display. It returns an
    ''' empty string if either step throws.
    ''' </summary>
    Public Function Getformattedsymbolornotetext(ByVal tsk As MSProject.Task, ByRef whichvalue As String) As String

        Dim text As String = ""
        Try
            Dim rawtext As String = GetTaskValue(tsk, whichvalue)
            text = FormatSymbolText(rawtext, whichvalue)
        Catch ex As Exception
            Dodebugmessage("1", "getformattedsymbolornotetext", objmilestones)
        End Try
        Return text
    End Function
    Public Sub AddNoteToLastSymbolOnRow(ByVal MilestonesObject As Object, ByVal absoluterow As Integer, ByVal note As String)
        Try
            Dim symbolcount As Integer

            With MilestonesObject
                ' The number of symbols on the row also serves as the position of the last one, so
                ' symbol positions here count from 1.
                symbolcount = .getnumberofsymbolsinline(absoluterow)

                .setsymbolproperty(absoluterow, symbolcount, "SymbolNotes", Fixupsymbolnote(note))
                ' Whether the note shows on the schedule follows the global iShowNotesOnSchedule
                ' setting, not a per-call choice.
                .setsymbolproperty(absoluterow, symbolcount, "SymbolNoteDisplay", iShowNotesOnSchedule)
            End With
        Catch ex As Exception
            Logerrormessage("1", "AddNoteToLastSymbolOnRow")
        End Try
    End Sub
End Module

Option Strict Off
Option Explicit On

Public Class frmWizardPickFolder
    Private Sub frmWizardPickFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
 
        Milesxpos = Getregistrysettinginteger("Milesxpos", "0")
        Milesypos = Getregistrysettinginteger("Milesypos", "0")

        'set the form location
        Me.SetBounds(Milesxpos, Milesypos, 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)

        ' This places the form 20 pixels right of and below the saved position, so a saved 100,50
        ' opens at 120,70.
        Me.SetBounds(Milesxpos + 20, Milesypos + 20, Me.Width, Me.Height)

        OLFolderList.SelectedItem = 1
        CurrentFolderType = 0

        'fill list with outlook folder names
        AddFolderNamesToComboBox()
    End Sub

    ''' <summary>
    ''' Fills the combo box from the folder list, restores the last chosen folder and saves its
    ''' settings.
    ''' </summary>
    Sub AddFolderNamesToComboBox()
        Dim i As Integer
        Dim FolderName As String
        Dim outlookfoldertypes As String

        CurrentFolderType = 0

        BuildTheFolderList()

        outlookfoldertypes = ""

        ' Clearing first keeps a second call from adding every folder twice.
        OLFolderList.Items.Clear()

        'fill the combo box with the user's outlook folder names
        For i = 1 To masterfoldercount
            FolderName = OutlookFolderFullName(i)
            OLFolderList.Items.Add(FolderName)

            If i > 0 Then
                ' The types are joined with commas in folder order, so types 0 and 1 are stored as
                ' ",0,1".
                outlookfoldertypes = outlookfoldertypes & "," & outlookfoldertype(i)
            Else
                outlookfoldertypes = outlookfoldertype(i)
            End If
        Next i

        'get the index of the user's selected folder from the previous session
        Try
            ' If the stored index is outside the folder list, the lookup throws and the combo box
            ' is left blank.
            SelectedFolderIndex = Getregistrysettinginteger("outlookselectedindex", 1)

            OLFolderList.Text = OutlookFolderFullName(SelectedFolderIndex)
        Catch ex As Exception
            OLFolderList.Text = ""
            SelectedFolderIndex = 1
        End Try

        Getregistrysetting("outlookfoldertype", "3")

        'Save the types
        Saveregistrysetting("outlookfoldertypes", outlookfoldertypes)

        'save the selected folder index
        Saveregistrysetting("outlookselectedindex", CStr(SelectedFolderIndex))

        'save the currently selected outlook folder name and type values
        Saveregistrysetting("outlookfoldername", OutlookFolderFullName(SelectedFolderIndex))
        Saveregistrysetting("outlookfoldertype", CStr(outlookfoldertype(SelectedFolderIndex)))
    End Sub

    Private Sub NextButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.Hide()
        frmScheduleType.Show()
    End Sub

    Private Sub Finish_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.Hide()
        MakeAChart()
    End Sub

    ''' <summary>
    ''' The combo box is 0-based but the folder arrays are filled from 1, so a selected index of 2
    ''' means folder 3.
    ''' </summary>
    Private Sub OLFolderList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OLFolderList.SelectedIndexChanged
        'get the index of the selected value
        Dim fldrindex As Integer

        'set the index position of the selected list item
        fldrindex = OLFolderList.SelectedIndex + 1

        'save the currently selected outlook folder name and type values
        Saveregistrysetting("outlookfoldername", OutlookFolderFullName(fldrindex))
        Saveregistrysetting("outlookfoldertype", CStr(outlookfoldertype(fldrindex)))

        'save the selected folder index
        Saveregistrysetting("outlookselectedindex", CStr(fldrindex))

        pickedfolder = OutlookFolderList(fldrindex)
        SelectedFolderDefaultItemType = outlookfoldertype(fldrindex)
        SelectedFolderIndex = fldrindex

        'if frmScheduleType is already loaded use this method to update it's values
        If frmScheduleType.bfrmScheduleTypeLoaded = True Then frmScheduleType.updatescheduletypelist()
    End Sub

    Private Sub NextButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Me.Hide()
        frmScheduleType.Show()
    End Sub

    Private Sub FinishButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishButton.Click
        Me.Hide()
        MakeAChart()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' End stops the process at once and no later cleanup runs, so Outlook objects must be
        ' released here.
        ReleaseAllObjects(False)
        End
    End Sub
End Class

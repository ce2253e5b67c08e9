' Attaches a note to a symbol in a late-bound milestones object, setting its text, display mode,
' optional stagger offset, optional connector type and look. AddNoteToLastSymbolOnRow targets the
' row's last symbol through PutNoteOnSymbol, which rereads registry settings on each call.
Option Strict Off
Option Explicit On
Partial Public Module MPCWizFns

    Public Sub AddNoteToLastSymbolOnRow(ByVal MilestonesObject As Object, ByVal absoluterow As Integer, ByVal note As String)
        ' version 12.8.3
        ' works with all milestones objects

        Try
            ' The symbol count serves as the last symbol's index, so symbols are numbered from 1;
            ' any exception here is swallowed.
            PutNoteOnSymbol(MilestonesObject, absoluterow, MilestonesObject.getnumberofsymbolsinline(absoluterow), note)

        Catch ex As Exception
        End Try
    End Sub
    Public Sub PutNoteOnSymbol(ByVal MilestonesObject As Object, ByVal absoluterow As Integer, ByVal symbolno As Integer, ByVal note As String)
        ' An empty row gives 0 and skips all work.
        If symbolno >= 1 Then
            MPCWizMain.iShowNotesOnSchedule = MPCWizMain.Getregistrysettinginteger("iShowNotesOnSchedule", 0)
            Try
                EnsureScheduleNoteDefaults(MilestonesObject)
                With MilestonesObject
                    .setsymbolproperty(absoluterow, symbolno, "SymbolNotes", Fixupsymbolnote(note))
                    .setsymbolproperty(absoluterow, symbolno, "SymbolNoteDisplay", MPCWizMain.iShowNotesOnSchedule)  'type property
                    If MPCWizMain.Getregistrysettinginteger("iStaggerSymbolNotes", "0") = 1 AndAlso NotesCanStagger(MPCWizMain.ptemplatename) Then
                        .setsymbolproperty(absoluterow, symbolno, "SymbolNoteYOffset", StaggeredNoteYOffset(absoluterow, symbolno))
                    End If
                    ' Default -1 means no connector; the type is written only when
                    ' EnsureScheduleNoteDefaults returns False here.
                    Dim connector As Integer = MPCWizMain.Getregistrysettinginteger("SymbolNoteConnector", "-1")
                    If connector >= 0 Then
                        If Not EnsureScheduleNoteDefaults(MilestonesObject) Then
                            .setsymbolproperty(absoluterow, symbolno, "SymbolNoteConnectorType", connector)  ' connector type
                        End If
                    End If
                    ApplyNoteLook(MilestonesObject, absoluterow, symbolno)

                End With

            Catch ex As Exception
                ' Errors are logged with the row, not rethrown.
                Logerrormessage("E1 row " & absoluterow, "PutNoteOnSymbol")
            End Try
        End If

    End Sub
End Module

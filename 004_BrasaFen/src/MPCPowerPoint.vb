' Connects a Milestones schedule to the BrasaFen PowerPoint code. Copymilestopower picks the
' schedule object in one of two ways: it uses the one already held in objmilestonestemp when
' bProjectToPowerPoint is set, or it opens the file whose name is stored in the registry. It
' stores that object in both objMilestonesP and objmilestones, copies two settings into
' BrasaFen.MPCMain, and passes the object to BrasaFen.MPCPowerPoint.Copymilestopower. StartPPT
' forwards objmilestones the same way. Both routines end by exiting the process when
' OwnsTheProcess reports true.
Option Explicit On
Imports BrasaFen
#Disable Warning BC42016 ' Conversion from "String" to "Short" is a narrowing conversion.
#Disable Warning BC42016 ' Conversion from "Type" to "Type()" is a narrowing conversion.
#Disable Warning BC42016 ' Conversion from "Type" to "Type()" is a narrowing conversion.
Module MPCPowerPoint

    Public objMilestonesP As Object
    Public waitloopfactor As Integer

    Public Sub Copymilestopower()
        Dim msg As String

        ' A pending cancel skips all the work but still reaches the exit check at leavehere.
        If bcanceltasks = True Then
            GoTo leavehere
        End If

        FNname = "copymilestopower"
        If bProjectToPowerPoint = True Then
            objMilestonesP = objmilestonestemp
            objmilestones = objMilestonesP
        Else
            Try
                ' "xxx" is the default returned when the setting is absent, so getting it back
                ' means no file name was stored.
                MilestonesFileName = Getregistrysetting("milestonesfilename", "xxx")
                If MilestonesFileName = "xxx" Then
                    DoStandardMessageBox("Problem reading the Milestones file name from the registry for the PowerPoint copy.")
                    GoTo skipcopy
                End If
                objMilestonesP = Getmilestonesobjectfile(MilestonesFileName)
                objmilestones = objMilestonesP
                MilesSetStatusMessage("Creating PowerPoint from: ", "", MilestonesFileName, objmilestones)
            Catch myexception As System.Exception
                msg = "Trouble creating connection to Milestones Object " & myexception.Message
                Logerrormessage(msg, FNname)
                MsgBox("Trouble creating connection to Milestones Object " & myexception.Message, MsgBoxStyle.OkOnly, "Message from Milestones")
                CleanupAndEnd()
                GoTo skipcopy
            End Try
        End If
        ' This check covers both branches, because the copy below needs a schedule object it can
        ' reach.
        If objMilestonesP Is Nothing Then
            DoStandardMessageBox("The Milestones schedule to copy could not be reached.")
            GoTo skipcopy
        End If


        ' BrasaFen keeps its own copies of these two settings, so they are set before the call
        ' below.
        BrasaFen.MPCMain.MilestonesFileName = MPCMainA.MilestonesFileName
        BrasaFen.MPCMain.invokedfrom = MPCMainA.invokedfrom

        Call BrasaFen.MPCPowerPoint.Copymilestopower(objMilestonesP)

        If bcanceltasks = False Then
            Try
                ' Errors from the closing message are swallowed so that cleanup and the exit check
                ' still run.
                objMilestonesP.displaymessagebox("Copy to PowerPoint complete.")
            Catch myexception As System.Exception
            End Try
        End If

        CleanupAndEnd()

' Every failure path lands here and falls through to the same exit check as a finished copy.
skipcopy:

leavehere:
        If OwnsTheProcess() Then
            Environment.Exit(0)
        End If
    End Sub

    Public Sub StartPPT()

        Call BrasaFen.MPCPowerPoint.StartPPT(objmilestones)
        If OwnsTheProcess() Then
            Environment.Exit(0)
        End If
    End Sub

End Module

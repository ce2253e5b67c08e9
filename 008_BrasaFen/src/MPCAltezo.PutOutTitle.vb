Imports Microsoft.Office.Interop

Partial Public Module MPCAltezo
    ''' <summary>
    ''' Sets the three title lines on the milestones object, either from registry-saved override
    ''' titles or from the project's own title, subject and third title. P6 XML files can fall back
    ''' to a saved P6 project name, or to titles built from a multi-project selection. Any exception
    ''' is logged as an error rather than thrown.
    ''' </summary>
    Public Sub PutOutTitle(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        'TITLE1&2 of the Milestone Prep calender are created here
        Dim estring1 As String
        Dim estring2 As String, estring3 As String
        Dim strMessage As String
        FNname = "PutOutTitle"
        ' While the routine runs, the module-level errortext holds the current title and subject;
        ' it is reset at the end.
        errortext = "Title:" + ProjectTitle + " Subject: " + ProjectSubject
        title1override = Getregistrysetting("title1override", "")
        title2override = Getregistrysetting("title2override", "")
        title3override = Getregistrysetting("title3override", "")
        iOverrideTitle = Getregistrysettinginteger("iOverrideTitle", "0")
        Try
            With ObjMilestones
                GetDateFormat(ObjMilestones)
                ' Title 3 is cleared first, so on the non-override path it stays empty unless a P6
                ' third title is present.
                .settitle3("")
                Logthis("setting title" + title1override + title2override + title3override, "PutOutTitle", ObjMilestones)

                ' Any saved value other than 1 uses the project's own title and subject.
                If (iOverrideTitle = 1) Then
                    estring1 = title1override
                    ' Trim makes a whitespace-only override count as blank, which triggers the P6
                    ' project name fallback.
                    If (bIsFileP6XML) Then If (Len(Trim(estring1)) = 0) Then estring1 = Getregistrysetting("P6ProjectName", "")
                    .settitle1(estring1)
                    estring2 = title2override
                    estring3 = title3override


                    If (bIsFileP6XML) Then
                        If (Len(Trim(estring2)) = 0) Then
                            If (Len(Trim(estring3)) = 0) Then
                                ' This runs only when both override titles 2 and 3 are blank and
                                ' several P6 projects are selected; both strings are then handed
                                ' to P6ProjectListTitles before being set.
                                If P6MultiProjectSelected() Then P6ProjectListTitles(estring2, estring3)
                            End If
                        End If
                    End If

                    .settitle2(estring2)
                    .settitle3(estring3)
                Else
                    ' For strings, > "" is true for any non-empty title.
                    If (ProjectTitle > "") Then
                        .settitle1(ProjectTitle)
                    Else
                        If bIsFileP6XML Then
                            .settitle1(Getregistrysetting("P6ProjectName", ""))
                        ElseIf Not bIsFileXML Then
                            If (ObjProject.Title > "") Then
                                .settitle1(ObjProject.Title)
                            Else
                                .settitle1("")
                            End If
                        End If
                    End If
                    ' With an empty subject, title 2 is left unchanged.
                    If (ProjectSubject > "") Then
                        ' Scheduler XML shows the subject without the "Subject: " prefix.
                        .settitle2(If(bIsFileP6XML, ProjectSubject, "Subject: " + ProjectSubject))
                    End If

                    If bIsFileP6XML Then
                        If (Len(Trim(ProjectTitle3)) > 0) Then
                            .settitle3(ProjectTitle3)
                        End If
                    End If

                End If
            End With
        Catch ex As Exception
            ' Errors are logged as "E1" rather than raised.
            strMessage = "E1"
            Logerrormessage(strMessage, "PutOutTitle")
        End Try
        ' This runs both after success and after a logged exception.
        errortext = "finish"
    End Sub


End Module

' Maps a short or long date-field code, such as "fn3" or "baseline3finish", to the matching date
' field on the task held in tsk, and returns it as a Date. tsk is not a parameter, so the caller
' must set it to the wanted task before each call. Codes the Select does not know, and lookups
' that throw, fall through to MPCAltezo.GetTaskValue with the same code, project and milestones
' object. A value of "na" in any letter case becomes Nothing, which the Date return type turns
' into the default Date.
Imports System.Windows.Forms

Imports Microsoft.Office.Interop

Partial Public Module MPCRefreshMain

    '**********************
    Public Function Symboldatefield(ByVal matchtype As String, ByVal ObjProject As MSProject.Project,
                                    ByVal ObjMilestones As Object) As Date
        ' Kept as Object rather than Date so that it can hold Nothing until a field is found and
        ' also hold the "na" text checked at the end.
        Dim milestone = Nothing
        Try
            ' Each Case lists the full field name first and then its short code; the string must
            ' equal one of them exactly for that field to be read.
            Select Case matchtype
                Case "start", "st", "startdate"
                    milestone = tsk.Start
                Case "finish", "fn", "finishdate"
                    milestone = tsk.Finish

                ' The numbered custom Finish1 to Finish10 fields follow the same pattern, and so
                ' do Start1 to Start10 below, with the number kept in both the long and the short
                ' code.
                Case "finish1", "fn1"
                    milestone = tsk.Finish1
                Case "finish2", "fn2"
                    milestone = tsk.Finish2
                Case "finish3", "fn3"
                    milestone = tsk.Finish3
                Case "finish4", "fn4"
                    milestone = tsk.Finish4
                Case "finish5", "fn5"
                    milestone = tsk.Finish5

                Case "finish6", "fn6"
                    milestone = tsk.Finish6
                Case "finish7", "fn7"
                    milestone = tsk.Finish7
                Case "finish8", "fn8"
                    milestone = tsk.Finish8
                Case "finish9", "fn9"
                    milestone = tsk.Finish9
                Case "finish10", "fn10"
                    milestone = tsk.Finish10

                Case "start1", "st1"
                    milestone = tsk.Start1
                Case "start2", "st2"
                    milestone = tsk.Start2
                Case "start3", "st3"
                    milestone = tsk.Start3
                Case "start4", "st4"
                    milestone = tsk.Start4
                Case "start5", "st5"
                    milestone = tsk.Start5

                Case "start6", "st6"
                    milestone = tsk.Start6
                Case "start7", "st7"
                    milestone = tsk.Start7
                Case "start8", "st8"
                    milestone = tsk.Start8
                Case "start9", "st9"
                    milestone = tsk.Start9
                Case "start10", "st10"
                    milestone = tsk.Start10

                ' The numbered baselines put the number in the middle of the code, for example
                ' "b7f" for Baseline7Finish and "b7s" for Baseline7Start.
                Case "baseline1finish", "b1f"
                    milestone = tsk.Baseline1Finish
                Case "baseline2finish", "b2f"
                    milestone = tsk.Baseline2Finish
                Case "baseline3finish", "b3f"
                    milestone = tsk.Baseline3Finish
                Case "baseline4finish", "b4f"
                    milestone = tsk.Baseline4Finish
                Case "baseline5finish", "b5f"
                    milestone = tsk.Baseline5Finish

                Case "baseline6finish", "b6f"
                    milestone = tsk.Baseline6Finish
                Case "baseline7finish", "b7f"
                    milestone = tsk.Baseline7Finish
                Case "baseline8finish", "b8f"
                    milestone = tsk.Baseline8Finish
                Case "baseline9finish", "b9f"
                    milestone = tsk.Baseline9Finish
                Case "baseline10finish", "b10f"
                    milestone = tsk.Baseline10Finish

                Case "baseline1start", "b1s"
                    milestone = tsk.Baseline1Start
                Case "baseline2start", "b2s"
                    milestone = tsk.Baseline2Start
                Case "baseline3start", "b3s"
                    milestone = tsk.Baseline3Start
                Case "baseline4start", "b4s"
                    milestone = tsk.Baseline4Start
                Case "baseline5start", "b5s"
                    milestone = tsk.Baseline5Start

                Case "baseline6start", "b6s"
                    milestone = tsk.Baseline6Start
                Case "baseline7start", "b7s"
                    milestone = tsk.Baseline7Start
                Case "baseline8start", "b8s"
                    milestone = tsk.Baseline8Start
                Case "baseline9start", "b9s"
                    milestone = tsk.Baseline9Start
                Case "baseline10start", "b10s"
                    milestone = tsk.Baseline10Start

                ' The unnumbered baseline has a third alias, "finishbaselinedate" or
                ' "startbaselinedate", beside "bf" and "bs".
                Case "baselinefinish", "bf", "finishbaselinedate"
                    milestone = tsk.BaselineFinish
                Case "baselinestart", "bs", "startbaselinedate"
                    milestone = tsk.BaselineStart
                Case "latefinish", "lf"
                    milestone = tsk.LateFinish
                Case "actualstart", "as"
                    milestone = tsk.ActualStart
                Case "actualfinish", "af"
                    milestone = tsk.ActualFinish
                Case "earlystart", "es"
                    milestone = tsk.EarlyStart
                Case "earlyfinish", "ef"
                    milestone = tsk.EarlyFinish
                Case "latestart", "ls"
                    milestone = tsk.LateStart

                ' "stop" has no short form, unlike "resume", whose short form is "rs".
                Case "deadline", "dl"
                    milestone = tsk.Deadline
                Case "stop"
                    milestone = tsk.Stop
                Case "resume", "rs"
                    milestone = tsk.Resume
                Case "created", "cr"
                    milestone = tsk.Created
                Case "constraintdate", "csd"
                    milestone = tsk.ConstraintDate

                Case "date1", "dt1"
                    milestone = tsk.Date1
                Case "date2", "dt2"
                    milestone = tsk.Date2
                Case "date3", "dt3"
                    milestone = tsk.Date3
                Case "date4", "dt4"
                    milestone = tsk.Date4
                Case "date5", "dt5"
                    milestone = tsk.Date5
                Case "date6", "dt6"
                    milestone = tsk.Date6
                Case "date7", "dt7"
                    milestone = tsk.Date7
                Case "date8", "dt8"
                    milestone = tsk.Date8
                Case "date9", "dt9"
                    milestone = tsk.Date9
                Case "date10", "dt10"
                    milestone = tsk.Date10
                ' Setting the return value here does not end the function: milestone is still
                ' Nothing, so the code after the Try block sends the same code to GetTaskValue.
                Case Else
                    Symboldatefield = Nothing
            End Select
        Catch ex As Exception
            ' The error is logged and not rethrown, so a failed field read, for example when tsk
            ' is Nothing, leaves milestone as Nothing and the fallback lookup below still runs.
            MPCWizFns.Logerrormessage("E1", "Symboldatefield")
        End Try

        ' This also covers a known code whose field came back as Nothing, so GetTaskValue gets a
        ' second try at that name as well as at unknown ones.
        If milestone Is Nothing Then
            milestone = MPCAltezo.GetTaskValue(tsk, matchtype, ObjProject, ObjMilestones)
        End If

        ' The "na" marker is compared after lowercasing, so "NA" and "na" both give Nothing, which
        ' a Date return holds as its default value of 1 January 0001.
        If LCase(milestone) = "na" Then
            Symboldatefield = Nothing
        Else
            ' Assigning the Object to the Date return converts it implicitly at run time, so a
            ' text value that cannot be read as a date throws here, outside the Try block.
            Symboldatefield = milestone
        End If

    End Function


End Module

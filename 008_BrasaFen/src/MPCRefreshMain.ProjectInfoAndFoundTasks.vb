' Reads project-level settings from a Microsoft Project project into module-wide fields, works out
' the host application's major version and saves it to the registry, and refreshes the milestone
' symbols that match a unique ID. The milestone object is passed as Object, so its methods are
' resolved at run time. Each symbol carries a comma-separated tag in which element 1 is the row
' type, element 2 the question field and element 6 the nickname. GetProjectInformation calls
' GetMSProjectVersion, which hands the version text to Getintprojectversion. Refreshfoundtasks
' splits the pipe-delimited find result and calls RefreshSingleSymbolNUI once per matching symbol.
Imports MSProject = Microsoft.Office.Interop.MSProject

Partial Public Module MPCRefreshMain

    Public Sub GetProjectInformation(ByVal ObjProject As MSProject.Project, ObjMilestones As Object)
        FNname = "GetProjectInformation"
        Call Logthis("1", "GetProjectInformation", ObjMilestones)

        ' When the source is XML the sub returns at once, so every project field keeps whatever
        ' value it held before the call.
        If bIsFileXML = True Then
            Exit Sub
        End If
        With ObjMilestones
            FNname = "GetProjectInformation"
            pjWeek = 9
            pjday = 7
            pjhour = 5
            pjminute = 3
            errortext = "start"
            If bIsFileXML = False Then
                ' All reads share one Try, so the first failure logs E1 and skips the rest; for
                ' example, if CurrentDate cannot be converted, the status date and the version are
                ' not read and msprojectversion keeps its earlier value.
                Try
                    ProjectTitle = CStr(ObjProject.Title)
                    Currentprojectview = ObjProject.CurrentView
                    HoursPerDay = SmartStringToInt(CStr(ObjProject.HoursPerDay), 8)
                    defaultworkunits = CStr(ObjProject.DefaultWorkUnits)
                    defaultdurationunits = SmartStringToInt(CStr(ObjProject.DefaultDurationUnits), 0)
                    ProjectSubject = CStr(ObjProject.Subject)
                    ProjectCurrentDate = CDate(ObjProject.CurrentDate)
                    projectstatusdate = CStr(ObjProject.StatusDate)
                    Call GetMSProjectVersion(ObjProject, ObjMilestones)
                Catch ex As Exception
                    Call Logerrormessage("E1", "GetProjectInformation")
                End Try
            Else
                Try
                    ProjectTitle = .milesxmlgetprojectname
                    ProjectStartDate = .milesxmlGetProjectStart
                    ProjectFinishDate = .milesxmlGetProjectFinish
                Catch ex As Exception
                    Call Logerrormessage("E2", "GetProjectInformation")
                End Try
            End If

            Try
                ' A status date that parses as a date replaces the current date, so later code
                ' works from the status date whenever one is set.
                If SmarterIsDate(projectstatusdate) = True Then
                    ProjectCurrentDate = CDate(projectstatusdate)
                End If

            Catch ex As Exception
                Call Logerrormessage("E2.1", "GetProjectInformation")
            End Try


            ' If saving the version throws, control jumps to setversiontodefault, which forces
            ' version 11 and saves again; on success the GoTo below skips that label.
            Try
                Call Saveregistrysetting("msprojectversion", CStr(msprojectversion))
            Catch ex As Exception
                Call Logerrormessage("E3", "GetProjectInformation")
                GoTo setversiontodefault
            End Try

            GoTo getversionfinished
setversiontodefault:
            msprojectversion = 11
            ' This second save is not inside a Try, so a failure here reaches the caller.
            Call Saveregistrysetting("msprojectversion", CStr(msprojectversion))

getversionfinished:
            errortext = "finish"
        End With
    End Sub

    ''' <summary>
    ''' Tries three sources in order: Application.Version, then the same property read late-bound
    ''' from the project, and finally a fixed value of 10 when both reads fail.
    ''' </summary>
    Public Sub GetMSProjectVersion(ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        Dim errortext As String
        FNname = "getmsprojectversion"
        Call Logthis("1", "getmsprojectversion", ObjMilestones)
        Try
            msprojectversionstring = ObjProject.Application.Version
            errortext = msprojectversionstring
            msprojectversion = Getintprojectversion(errortext, ObjProject, ObjMilestones)
        Catch ex As Exception
            errortext = "E1"
            Call Logerrormessage(errortext, "getmsprojectversion")
            GoTo nextmeth
        End Try
        GoTo projectversionsuccess
nextmeth:
        Try
            ' Going through CObj makes this a late-bound call, so a missing member fails at run
            ' time and is caught below.
            msprojectversionstring = CStr(CObj(ObjProject).version)
            errortext = (msprojectversionstring)
            msprojectversion = Getintprojectversion(errortext, ObjProject, ObjMilestones)
        Catch ex As Exception
            errortext = "E2"
            Call Logerrormessage(errortext, "getmsprojectversion")
            msprojectversion = 10
        End Try

projectversionsuccess:
    End Sub

    ''' <summary>
    ''' The result starts at 14, so any text matching none of the cases below yields 14; for example
    ''' "15.0" returns 14.
    ''' </summary>
    Public Function Getintprojectversion(ByRef instring As String, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object) As Integer
        Dim errortext As String
        FNname = "getintprojectversion"
        Call Logthis("1", "getintprojectversion", ObjMilestones)
        Getintprojectversion = 14
        Try
            ' Single-digit majors are checked first on the first character alone, so "9.0" returns
            ' 9 and never reaches the two-character test.
            errortext = Left(instring, 1)
            Select Case errortext

                Case "9"
                    Getintprojectversion = 9
                    Exit Function

                Case "8"
                    Getintprojectversion = 8
                    Exit Function


            End Select
            ' Two-character majors: "12.0" gives "12" and returns 12, while "10.0" fails the first
            ' test because its first character is "1" and then matches here.
            errortext = Left(instring, 2)

            Select Case errortext


                Case "10"
                    Getintprojectversion = 10

                Case "11"
                    Getintprojectversion = 11

                Case "12"
                    Getintprojectversion = 12


                Case "13"
                    Getintprojectversion = 13


                Case "14"
                    Getintprojectversion = 14

            End Select

        Catch ex As Exception
            errortext = "E1"
            Call Logerrormessage(errortext, "getintmsprojectversion")
        End Try

    End Function

    ''' <summary>
    ''' Returns 1 and records the nickname when the symbol tag has at least seven elements and
    ''' element 6 is longer than one character and not "none"; otherwise returns 0. For example
    ''' "a,b,c,d,e,f,Alpha" has an upper bound of 6, so "Alpha" is recorded and 1 is returned. A
    ''' one-character nickname returns 0.
    ''' </summary>
    Public Function Checksymbolfornickname(ByVal ntask As Integer, ByVal nsymbol As Integer, ByVal ObjMilestones As Object) As Integer
        Checksymbolfornickname = 0
        Try
            Dim temparray() As String
            temparray = Split(ObjMilestones.getsymbolproperty(ntask, nsymbol, "SymbolTag"), ",")
            If UBound(temparray) > 5 Then
                If Len(temparray(6)) > 1 Then 'check the 6th position to see if the nickname is there
                    If temparray(6) = "none" Then 'its not there
                        Checksymbolfornickname = 0
                    Else
                        Checksymbolfornickname = 1
                        'add the nickname to a list of nicknames used in the form_load
                        Call AddNickNametoListOfNicknames(temparray(6))

                    End If
                End If

            End If
        Catch
            ' The function was set to 0 before the Try, so an error also returns 0.
            Logerrormessage("E1", "Checksymbolfornickname")
        End Try

    End Function

    ''' <summary>
    ''' The list is 1-based and index 0 is never used. On the first add it writes to index 1 without
    ''' a ReDim, so the array must already have been dimensioned with room for index 1.
    ''' </summary>
    Public Sub AddNickNametoListOfNicknames(newnickname As String)
        'makes sure we capture every different nickname on the schedule
        'counts the unique nicknames on the schedule
        If nNicknamesonSchedule < 1 Then
            nNicknamesonSchedule = 1
            NicknamesonSchedule(1) = newnickname
        Else
            Dim i As Integer
            For i = 1 To nNicknamesonSchedule
                ' Duplicates are found by a linear scan over the entries counted so far, using a
                ' plain equality test.
                If NicknamesonSchedule(i) = newnickname Then
                    Exit Sub
                End If
            Next i
            nNicknamesonSchedule = nNicknamesonSchedule + 1
            ' The array grows by exactly one element only when the count passes its upper bound,
            ' so every new name beyond the existing capacity copies the array.
            If nNicknamesonSchedule > UBound(NicknamesonSchedule) Then
                ReDim Preserve NicknamesonSchedule(nNicknamesonSchedule)
            End If
            NicknamesonSchedule(nNicknamesonSchedule) = newnickname
        End If
    End Sub


    ''' <summary>
    ''' When debugging is on, builds one text line per symbol with its line number, symbol number
    ''' and flag, then logs the whole dump in a single call.
    ''' </summary>
    Public Sub Writeoutdebugautomationint(ByVal location As String, ByVal ObjMilestones As Object)
        'only run this to debug object model
        If bDebugging = True Then
            Try

                If ObjMilestones Is Nothing Then
                    Exit Sub
                End If
                Dim ntasks As Integer
                Dim sLine As String
                Dim tempsiCtr As Integer
                Dim tempsituation As Integer
                ntasks = ObjMilestones.getnumberoflines
                sLine = ""
                For tempsituation = 1 To ntasks
                    For tempsiCtr = 1 To ObjMilestones.getnumberofsymbolsinline(tempsituation)
                        tempflagval = Getsymbolflag(tempsituation, tempsiCtr, ObjMilestones)
                        sLine = sLine & "  task:" & tempsituation & "   sym:" & tempsiCtr & "  flag: " & tempflagval & vbCrLf
                    Next

                Next
                Call Logthis(sLine, location, ObjMilestones)
            Catch
                Logerrormessage("1", "Writeoutdebugautomationint")
            End Try
        End If

    End Sub



    Public Sub Refreshfoundtasks(ByVal textuniqueID As String, ByVal bsymbols As Boolean, ByVal task As MSProject.Task, ByVal ObjProject As MSProject.Project, ByVal ObjMilestones As Object)
        'have to have uniqueID because it it is a FIND
        Dim numberoffieldsfound As String
        Dim numberoftasksfound As Integer
        Dim nFieldstart As Integer

        Dim tempPiece() As String

        Dim fieldgroup() As String
        Dim tempfieldnumber As Integer
        Dim nSituation As Integer
        Dim STR As String
        Dim nForCounter As Integer
        Dim rowtype As String

        Dim nTaskCtr As Integer
        Dim errortext As String
        Dim nnumberoflines As Integer

        Try
            numberoffieldsfound = ObjMilestones.finduniqueidinsymbol(textuniqueID) '"1|3!A
        Catch
            ' The same message is used for both the find failure and the split failure below.
            errortext = "1 - UniqueID field exceeds 79 characters"
            Logerrormessage(errortext, "refreshfoundtasks")
            GoTo finishrefresh
        End Try

        ' A result shorter than three characters cannot hold a count plus one pair, so text such
        ' as "" or "0" is treated as no matches.
        If Len(numberoffieldsfound) < 3 Then
            Call Logthis("No results found for unique ID: " & textuniqueID & " ", "RefreshFoundTasks", ObjMilestones)
            GoTo finishrefresh
        End If

        Try
            tempPiece = Split(numberoffieldsfound, "|")
            numberoftasksfound = SmartStringToInt(tempPiece(0), 0)
            Call Logthis(numberoftasksfound & " results found for unique ID: " & textuniqueID & " ", "RefreshFoundTasks", ObjMilestones)
        Catch
            errortext = "1 - UniqueID field exceeds 79 characters"
            Logerrormessage(errortext, "Refreshfoundtasks")
            GoTo finishrefresh
        End Try

        If numberoftasksfound < 1 Then
            'no tasks either
            GoTo finishrefresh
        End If

        nFieldstart = 0

        If bsymbols = True Then

            For nForCounter = 1 To numberoftasksfound
                ' we start at the first field and work our way down though them
                nFieldstart = (nForCounter - 1) * 2
                Try
                    nSituation = SmartStringToInt(Int(tempPiece(nFieldstart + 2)), 1) 'number of the symbol
                    nTaskCtr = SmartStringToInt(tempPiece(nFieldstart + 1), 1)
                Catch
                    errortext = "1.2"
                    Logerrormessage(errortext, "Refreshfoundtasks")
                    GoTo Nextsituation
                End Try

                Try
                    'Get information about the SITUATION
                    fieldgroup = Split(ObjMilestones.getsymbolproperty(nTaskCtr, nSituation, "Symboltag"), ",")
                Catch
                    errortext = "2"
                    Logerrormessage(errortext, "Refreshfoundtasks")
                    GoTo Nextsituation
                    'switch situations
                End Try
                Try
                    tempfieldnumber = UBound(fieldgroup) 'number of pieces of data on the situation
                Catch
                    errortext = "2.1"
                    Logerrormessage(errortext, "Refreshfoundtasks")
                    GoTo Nextsituation
                    'switch situations
                End Try
                Try
                    ' A tag with fewer than three elements has no question field, so "name" is
                    ' used in its place.
                    If tempfieldnumber < 2 Then
                        STR = "name"
                    Else
                        STR = fieldgroup(2)    'question field

                    End If
                Catch
                    errortext = "3"
                    Logerrormessage(errortext, "Refreshfoundtasks")
                    GoTo Nextsituation
                    'switch situations
                End Try

                rowtype = ""
                Try
                    ' With fewer than seven elements the nickname is empty. Such a symbol passes
                    ' the nickname filter below only when the current refresh nickname is also
                    ' empty.
                    If tempfieldnumber < 6 Then
                        thissymbolnickname = ""
                    Else
                        thissymbolnickname = fieldgroup(6)
                    End If
                    rowtype = LCase(fieldgroup(1))

                Catch
                    errortext = "4"
                    Logerrormessage(errortext, "Refreshfoundtasks")
                    GoTo Nextsituation
                    'switch situations
                End Try

                ' Because rowtype was lowercased, any row type that starts with "base" in any
                ' letter case is skipped without a refresh.
                If Left(rowtype, 4) = "base" Then
                    nFieldstart = nFieldstart + 2
                    GoTo Nextsituation

                End If

                Try
                    ' When the flag is 1, only symbols whose nickname matches
                    ' currentrefreshnickname, ignoring case, are refreshed.
                    If iAresymbolstaggedwithNickname = 1 Then
                        'then we are only supposed to run the symbols with the current nickname
                        If LCase(thissymbolnickname) = LCase(currentrefreshnickname) Then

                            Call RefreshSingleSymbolNUI(nTaskCtr, nSituation, fieldgroup(0), fieldgroup(1), STR, task, ObjProject, ObjMilestones)

                        End If
                    Else
                        'this runs every situation date on the schedule
                        Call RefreshSingleSymbolNUI(nTaskCtr, nSituation, fieldgroup(0), fieldgroup(1), STR, task, ObjProject, ObjMilestones)

                    End If
                Catch
                    ' A failed refresh is logged and the loop moves on to the next match instead
                    ' of aborting the whole search.
                    errortext = "5"
                    Logerrormessage(errortext, "Refreshfoundtasks")
                    GoTo Nextsituation
                    'switch situations
                End Try


                nFieldstart = nFieldstart + 2

Nextsituation:
            Next
        End If

finishrefresh:
        nnumberoflines = ObjMilestones.getnumberoflines

    End Sub

    ''' <summary>
    ''' Sets the "automationint" property to 0 on every symbol of every line. When there are no
    ''' lines, or a line has no symbols, the loops do nothing.
    ''' </summary>
    Public Sub ClearAllAutomationIntegers(ByVal objmilestones As Object)
        Dim nsymbols As Integer
        Dim nsituationCtr As Integer
        Dim nnumberoflines As Integer
        Dim niCtr As Integer

        nnumberoflines = objmilestones.getnumberoflines
        For niCtr = 1 To nnumberoflines
            If nnumberoflines > 0 Then
                nsymbols = objmilestones.GetNumberOfSymbolsInLine(niCtr)
                If nsymbols > 0 Then
                    For nsituationCtr = 1 To nsymbols
                        Call objmilestones.setsymbolproperty(niCtr, nsituationCtr, "automationint", 0)
                    Next
                End If

            End If
        Next

    End Sub

End Module

' Imports appointments from the Outlook folder in pickedfolder into the Milestones schedule in
' milestonesobject, one line per appointment or, for the olpresentationtimeline template, one line
' per category. MakeACalendarSchedule drives the run: it clears the schedule, reads the symbol
' text and note field names from the registry, lays out columns through SetUpCalendarColumns and
' Formatcalendarcolumn, then walks the date-filtered appointments and hands each to
' AddTheCalendarItemsToMilestones. That routine draws a symbol or duration bar and fills the row's
' cells through PutoutCalendarvalue. PutoutCalendarvalue reads each value by field name through
' Getcalendarfield and, for names it does not know, through GetCustomCalendarField. The
' presentation template goes through Presentationtimeline instead, which numbers rows by collected
' category names and keeps per-row cycling state in rowTBSym and rowTextPos for PutOutSymbolText.
' Both paths add to napptsadded, which feeds the closing message.
Imports Microsoft.Office.Interop

Module CalendarSchedules
    ''' <summary>
    ''' Count of appointment placements in the current run. MakeACalendarSchedule resets it to 0,
    ''' and both the row-per-appointment loop and Presentationtimeline raise it; it is read only to
    ''' choose and fill the closing message.
    ''' </summary>
    Public napptsadded As Integer
    ''' <summary>
    ''' Per-row text position counter for the presentation template, indexed by schedule row (0 to
    ''' 1000). AddTheCalendarItemsToMilestones adds 1 before each symbol and stores 1 instead once
    ''' the value passes 7.
    ''' </summary>
    Public rowTextPos(1000) As Integer
    ''' <summary>
    ''' Per-row symbol type counter for the presentation template, so successive symbols on the same
    ''' row alternate between types 1 and 2. Presentationtimeline zeroes it for every category row
    ''' before use.
    ''' </summary>
    Public rowTBSym(1000) As Integer
    ''' <summary>
    ''' Runs one whole import. The task lines are cleared first so rows numbered from 1 land on
    ''' empty lines. The four symbol field names must be read before any appointment reaches
    ''' AddTheCalendarItemsToMilestones, which looks them up for every appointment.
    ''' </summary>
    Public Sub MakeACalendarSchedule()
        Dim qstr As String
        Dim items As Outlook.Items = Nothing

        Try
            Logthis("1", "MakeACalendarSchedule  ")
        Catch ex As Exception
            qstr = "1"
            Logerrormessage(qstr, "MakeACalendarSchedule")
        End Try
        milestonesobject.DeleteAllTaskLines()
        ' Each setting names a field whose value becomes symbol text or the symbol note. A stored
        ' "none" is not a field Getcalendarfield knows, so it is looked up as a user property.
        symboltextfield1 = Getregistrysetting("OLCalendarSymbolTextField1", "none")
        symboltextfield2 = Getregistrysetting("OLCalendarSymbolTextField2", "none")
        symboltextfield3 = Getregistrysetting("OLCalendarSymbolTextField3", "none")
        symbolnotefield = Getregistrysetting("OLCalendarSymbolNoteField", "none")

        items = pickedfolder.Items
        Dodebugmessage("pickedfolder: " & pickedfolder.Name, "MakeACalendarSchedule")
        Dim nrows As Integer = 0
        Dim nappts As Integer = 0
        ' The presentation and to-do templates bring their own layout, so only other templates get
        ' the configurable columns.
        If Not CurrentTemplateName = "olpresentationtimeline" And Not CurrentTemplateName = "oltodolist" Then
            SetUpCalendarColumns()
        End If
        ' Reset here, before the template branch, because Presentationtimeline also adds to this
        ' counter.
        napptsadded = 0

        items = pickedfolder.Items


        Try
            ' The schedule's span uses the same ScheduleStartDate and ScheduleFinishDate that
            ' filter appointments below. A failure here is logged and the import goes on.
            milestonesobject.setstartandenddates(ScheduleStartDate, ScheduleFinishDate)
        Catch ex As Exception
            qstr = "2"
            Logerrormessage(qstr, "MakeACalendarSchedule")
        End Try
        ' The presentation template groups rows by category in Presentationtimeline. Every other
        ' template gives each appointment its own row in the loop below.
        Select Case CurrentTemplateName
            Case "olpresentationtimeline"
                Call Presentationtimeline()
            Case Else
                Try
                    ' Sorting on Start before setting IncludeRecurrences is the order Outlook
                    ' needs for recurring appointments to come back as separate occurrences. Each
                    ' occurrence is then tested by the Start range filter below.
                    items.Sort("start")
                    items.IncludeRecurrences = True
                    ' Only the start is tested, so an appointment that starts inside the range but
                    ' ends after ScheduleFinishDate is still imported.
                    Dim myAppt As Outlook.AppointmentItem = items.Find("[Start] >= """ & ScheduleStartDate & """ and [Start] <= """ & ScheduleFinishDate & """")
                    Do Until TypeName(myAppt) = vbNullString
                        Checkforescapekey()
                        Logthis("1", "MakeACalendarSchedule ")
                        nappts += 1
                        Logthis("2", "MakeACalendarSchedule ")
                        Logthis("3", "appt" & Str(nappts))
                        Logthis("4", "MakeACalendarSchedule ")
                        ' From the eleventh row on, the current row count is passed to
                        ' Setcorrectpagenumber before the next row is added.
                        If nrows > 10 Then Setcorrectpagenumber(nrows)
                        Logthis("5", "MakeACalendarSchedule 5")
                        ' Find and FindNext return Nothing once no further appointment matches,
                        ' and this check is what ends the loop then.
                        If myAppt Is Nothing Then
                            Exit Do
                        End If
                        ' Row numbers follow sort order: the earliest matching appointment goes to
                        ' row 1, the next to row 2, and so on. In this path nrows and napptsadded
                        ' rise together.
                        nrows += 1
                        napptsadded += 1
                        ' The last two arguments are a text position and a symbol type. Outside
                        ' the presentation template the call overwrites the symbol type with 2 and
                        ' does not read the text position.
                        Call AddTheCalendarItemsToMilestones(myAppt, nrows, 1, 1)

                        milestonesobject.refreshtask(nrows)
                        Logthis("6", "MakeACalendarSchedule 6")
                        myAppt = items.FindNext()

                    Loop
                Catch ex As Exception
                    qstr = "3"
                    Logerrormessage(qstr, "MakeACalendarSchedule")
                    ' Any failure in this loop ends the program. After the message and
                    ' ReleaseAllObjects, the End statement stops the application, so the closing
                    ' message below is never shown.
                    milestonesobject.DisplayMessageBox("Errors were encountered while attempting to create a schedule from the Outlook Calendar.")
                    Call ReleaseAllObjects(True)
                    End
                End Try
        End Select
        ' In the presentation path napptsadded counts placements, so an appointment matching two
        ' category rows counts twice.
        If napptsadded < 1 Then
            milestonesobject.DisplayMessageBox("Folder selected does not contain appointments within the specified time frame.")
            AddLogEntry("Folder selected does not contain appointments within the specified time frame.")
        Else
            milestonesobject.DisplayMessageBox("Import of calendar complete. " & napptsadded & " appointments added to Milestones schedule.")
            AddLogEntry("Import of calendar complete. " & napptsadded & " appointments added to Milestones schedule.")
        End If
    End Sub
    ''' <summary>
    ''' Lays out the ten data columns, 1 to 5 on the left and 11 to 15 on the right, from registry
    ''' keys olCalendarColumn1 to olCalendarColumn10. It widens the page when the columns need more
    ''' room.
    ''' </summary>
    Public Sub SetUpCalendarColumns()
        totalwidth = 0
        milestonesobject.use20columns()
        Dim cwidth As Double
        Dim colnum As Integer = 1
        ' Each column is first cleared to width 0 with blank headings, so a column whose setting
        ' is "none" stays hidden.
        Do
            milestonesobject.setcolumnproperty(colnum, "width", 0)
            milestonesobject.setcolumnproperty(colnum, "ColumnHeadingLine1", "")
            milestonesobject.setcolumnproperty(colnum, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(colnum, "SmartColumn", "none")
            colnum += 1
        Loop Until colnum > 5
        ' Columns 6 to 10 are left untouched; the right-hand group starts at 11.
        colnum = 11
        Do
            milestonesobject.setcolumnproperty(colnum, "width", 0)
            milestonesobject.setcolumnproperty(colnum, "ColumnHeadingLine1", "")
            milestonesobject.setcolumnproperty(colnum, "ColumnHeadingLine2", "")
            milestonesobject.setcolumnproperty(colnum, "SmartColumn", "none")
            colnum += 1
        Loop Until colnum > 15
        Try
            Call Logthis("1", "setupcolumns")
        Catch ex As Exception
            Call Logerrormessage("1", "setupcolumns")

        End Try

        Call milestonesobject.use20columns() ' remove any current 20 column display
        ' get column settings from registry

        LeftColumn1 = LCase(Getregistrysetting("olCalendarColumn1", "Subject"))
        ' A setting read as an empty string is not "none". It still counts as a column and gets
        ' the default 0.9 width with an empty heading.
        If LCase(LeftColumn1) <> "none" Then
            ' Column 1 is the only one that defaults to Subject when no registry value is stored;
            ' columns 2 to 10 default to "none". The width from Formatcalendarcolumn is both
            ' applied to the column and added to the running total that decides the page size.
            TaskSchedules.totalnumberofcolumns += 1
            cwidth = Formatcalendarcolumn(LCase(LeftColumn1), 1)
            TaskSchedules.totalwidth += cwidth ' total width of all columns
            milestonesobject.setcolumnproperty(1, "width", cwidth)
        End If
        LeftColumn2 = LCase(Getregistrysetting("olCalendarColumn2", "none"))
        If LCase(LeftColumn2) <> "none" Then
            TaskSchedules.totalnumberofcolumns += 1
            cwidth = Formatcalendarcolumn(LCase(LeftColumn2), 2)
            TaskSchedules.totalwidth += cwidth ' total width of all columns
            milestonesobject.setcolumnproperty(2, "width", cwidth)
        End If
        LeftColumn3 = LCase(Getregistrysetting("olCalendarColumn3", "none"))
        If LCase(LeftColumn3) <> "none" Then
            TaskSchedules.totalnumberofcolumns += 1
            cwidth = Formatcalendarcolumn(LCase(LeftColumn3), 3)
            TaskSchedules.totalwidth += cwidth ' total width of all columns
            milestonesobject.setcolumnproperty(3, "width", cwidth)
        End If
        LeftColumn4 = LCase(Getregistrysetting("olCalendarColumn4", "none"))
        If LCase(LeftColumn4) <> "none" Then
            TaskSchedules.totalnumberofcolumns += 1
            cwidth = Formatcalendarcolumn(LCase(LeftColumn4), 4)
            TaskSchedules.totalwidth += cwidth ' total width of all columns
            milestonesobject.setcolumnproperty(4, "width", cwidth)
        End If
        LeftColumn5 = LCase(Getregistrysetting("olCalendarColumn5", "none"))
        If LCase(LeftColumn5) <> "none" Then
            TaskSchedules.totalnumberofcolumns += 1
            cwidth = Formatcalendarcolumn(LCase(LeftColumn5), 5)
            TaskSchedules.totalwidth += cwidth ' total width of all columns
            milestonesobject.setcolumnproperty(5, "width", cwidth)
        End If
        ' The sixth to tenth settings map to columns 11 to 15, not 6 to 10.
        RightColumn1 = LCase(Getregistrysetting("olCalendarColumn6", "none"))
        If LCase(RightColumn1) <> "none" Then
            TaskSchedules.totalnumberofcolumns += 1
            cwidth = Formatcalendarcolumn(LCase(RightColumn1), 11)
            TaskSchedules.totalwidth += cwidth ' total width of all columns
            milestonesobject.setcolumnproperty(11, "width", cwidth)
        End If
        RightColumn2 = LCase(Getregistrysetting("olCalendarColumn7", "none"))
        If LCase(RightColumn2) <> "none" Then
            TaskSchedules.totalnumberofcolumns += 1
            cwidth = Formatcalendarcolumn(LCase(RightColumn2), 12)
            TaskSchedules.totalwidth += cwidth ' total width of all columns
            milestonesobject.setcolumnproperty(12, "width", cwidth)
        End If
        RightColumn3 = LCase(Getregistrysetting("olCalendarColumn8", "none"))
        If LCase(RightColumn3) <> "none" Then
            TaskSchedules.totalnumberofcolumns += 1
            cwidth = Formatcalendarcolumn(LCase(RightColumn3), 13)
            TaskSchedules.totalwidth += cwidth ' total width of all columns
            milestonesobject.setcolumnproperty(13, "width", cwidth)
        End If
        RightColumn4 = LCase(Getregistrysetting("olCalendarColumn9", "none"))
        If LCase(RightColumn4) <> "none" Then
            TaskSchedules.totalnumberofcolumns += 1
            cwidth = Formatcalendarcolumn(LCase(RightColumn4), 14)
            TaskSchedules.totalwidth += cwidth ' total width of all columns
            milestonesobject.setcolumnproperty(14, "width", cwidth)
        End If
        RightColumn5 = LCase(Getregistrysetting("olCalendarColumn10", "none"))
        If LCase(RightColumn5) <> "none" Then
            TaskSchedules.totalnumberofcolumns += 1
            cwidth = Formatcalendarcolumn(LCase(RightColumn5), 15)
            TaskSchedules.totalwidth += cwidth ' total width of all columns
            milestonesobject.setcolumnproperty(15, "width", cwidth)
        End If
        ' Any total width beyond 6 widens the page by the same amount. For example, Subject (2)
        ' plus six other known fields at 0.9 each totals 7.4, so extrawidth is 1.4 and setpagesize
        ' receives 12.4 and 8.5. At a total of 6 or less the page size is not changed here.
        Dim extrawidth As Double = 0
        Dim rightcolbegin As Double = 11
        If TaskSchedules.totalwidth > 6 Then
            extrawidth = TaskSchedules.totalwidth - 6
            rightcolbegin += extrawidth
            Call milestonesobject.setpagesize(rightcolbegin, 8.5)
        End If

    End Sub
    ''' <summary>
    ''' Sets both heading lines of the given column for a field name and returns the column width.
    ''' "none" returns 0 with the headings left as they were, subject returns 2, and every other
    ''' name returns 0.9, including names it does not recognise.
    ''' </summary>
    Public Function Formatcalendarcolumn(ByRef fieldname As String, ByVal columnnumber As Integer) As Double
        Dim displayname As String = fieldname
        Dim extendcolheading As String = ""
        Formatcalendarcolumn = 0.9   ' default column width
        If fieldname = "none" Then
            Formatcalendarcolumn = 0
            Exit Function
        End If
        Try
            ' Spaces are removed and case is folded before matching. So "Required Attendees" and
            ' "requiredattendees" both give the headings "Required" and "Attendees".
            Dim thefield As String = LCase(Replace(fieldname, " ", ""))

            Select Case thefield
                Case "alldayevent"
                    displayname = "All Day"
                    extendcolheading = "Event"
                Case "billinginformation"
                    displayname = "Billing"
                    extendcolheading = "Info."
                Case "categories"
                    displayname = "Categories"
                    extendcolheading = ""
                Case "duration"
                    displayname = "Duration"
                    extendcolheading = ""
                Case "end"
                    displayname = "End"
                    extendcolheading = ""
                Case "importance"
                    displayname = "Importance"
                    extendcolheading = ""
                Case "location"
                    displayname = "Location"
                    extendcolheading = ""
                Case "meetingstatus"
                    displayname = "Meeting"
                    extendcolheading = "Status"
                Case "meetingworkspaceurl"
                    displayname = "Meeting"
                    extendcolheading = "URL"
                Case "mileage"
                    displayname = "Mileage"
                    extendcolheading = ""
                Case "organizer"
                    displayname = "Organizer"
                    extendcolheading = ""
                Case "recurring"
                    displayname = "Recurring"
                    extendcolheading = ""
                Case "requiredattendees"
                    displayname = "Required"
                    extendcolheading = "Attendees"
                Case "resources"
                    displayname = "Resources"
                    extendcolheading = ""
                Case "sensitivity"
                    displayname = "Sensitivity"
                    extendcolheading = ""
                Case "start"
                    displayname = "Start"
                    extendcolheading = ""
                Case "subject"
                    displayname = "Subject"
                    extendcolheading = ""
                    Formatcalendarcolumn = 2
                ' An unknown name, such as a user property, is shown as passed in on the first
                ' heading line. Callers in this module pass it lowercased, so custom names appear
                ' in lower case.
                Case Else
                    displayname = fieldname
                    extendcolheading = ""
            End Select
        Catch ex As Exception
            Call Logerrormessage("2", "getcalendarfield")
        End Try
        milestonesobject.setcolumnproperty(columnnumber, "ColumnHeadingLine1", displayname)
        milestonesobject.setcolumnproperty(columnnumber, "ColumnHeadingLine2", extendcolheading)
    End Function
    ''' <summary>
    ''' Writes one cell. Any exception from the lookup or from putcell is ignored, so a failed field
    ''' leaves that cell unwritten and the caller moves on to the next column.
    ''' </summary>
    Public Sub PutoutCalendarvalue(ByVal ofolder As Outlook.Folder, ByVal oApptItem As Outlook.AppointmentItem, ByVal MilestonesRowNumber As Integer, ByVal ColumnNumber As Integer, ByVal FieldName As String)
        Dim cellvalue As String = ""
        Try
            Call Logthis("1", "putoutCalendarvalue 1")
        Catch ex As Exception
        End Try
        Try
            cellvalue = Getcalendarfield(pickedfolder, oApptItem, FieldName)
            milestonesobject.putcell(MilestonesRowNumber, ColumnNumber, cellvalue)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Returns the display text of one named field of an appointment. Built-in fields are matched
    ''' after removing spaces and lowercasing; any other name goes unchanged to
    ''' GetCustomCalendarField. A lookup that throws yields an empty string, while a field that
    ''' comes back as Nothing yields a single space.
    ''' </summary>
    Public Function Getcalendarfield(ByVal ofolder As Outlook.Folder, ByVal oappt As Outlook.AppointmentItem, ByVal fieldname As String) As String
        Dim cellvalue As String = ""
        Dim stemp As String
        Try
            Logthis("1", "getcalendarfield 1")
        Catch ex As Exception
            Call Logerrormessage("1", "getcalendarfield")
        End Try
        Try
            Dim thefield As String = LCase(Replace(fieldname, " ", ""))
            Select Case thefield
                Case "alldayevent"
                    ' Boolean and date properties become text by implicit String conversion. This
                    ' gives "True" or "False" here, and the date fields come out in the current
                    ' culture's date-time format.
                    cellvalue = oappt.AllDayEvent
                Case "billinginformation"
                    cellvalue = oappt.BillingInformation
                Case "categories"
                    cellvalue = oappt.Categories
                Case "duration"
                    cellvalue = getdurationstring(oappt.Duration)
                Case "end"
                    cellvalue = oappt.End
                Case "importance"
                    ' The numeric enum value is taken first and then replaced by a name for 0, 1
                    ' and 2. Any other value stays as its number.
                    cellvalue = oappt.Importance
                    stemp = oappt.Importance
                    Select Case stemp
                        Case "0"
                            cellvalue = "Low"
                        Case "1"
                            cellvalue = "Normal"
                        Case "2"
                            cellvalue = "High"
                    End Select
                Case "location"
                    cellvalue = oappt.Location
                ' "message" has no entry in Formatcalendarcolumn, so a column set to it gets
                ' "message" as its heading.
                Case "message"
                    cellvalue = oappt.Body
                Case "meetingstatus"
                    ' Codes not listed, such as 6, show as "None", as does 0.
                    stemp = oappt.MeetingStatus
                    Select Case stemp
                        Case "0"
                            cellvalue = "None"
                        Case "1"
                            cellvalue = "Meeting Organizer"
                        Case "2"
                            cellvalue = "Tentatively Accepted"
                        Case "3"
                            cellvalue = "Received"
                        Case "4"
                            cellvalue = "Declined"
                        Case "5"
                            cellvalue = "Canceled"
                        Case "7"
                            cellvalue = "Received and Canceled"
                        Case Else
                            cellvalue = "None"
                    End Select
                Case "organizer"
                    cellvalue = oappt.Organizer
                Case "recurring"
                    cellvalue = oappt.IsRecurring
                Case "requiredattendees"
                    cellvalue = oappt.RequiredAttendees
                Case "resources"
                    cellvalue = oappt.Resources
                Case "sensitivity"
                    ' Only codes 0 to 3 have names; anything else shows as "Normal".
                    stemp = oappt.Sensitivity
                    Select Case stemp
                        Case "0"
                            cellvalue = "Normal"
                        Case "1"
                            cellvalue = "Personal"
                        Case "2"
                            cellvalue = "Private"
                        Case "3"
                            cellvalue = "Confidential"
                        Case Else
                            cellvalue = "Normal"
                    End Select
                Case "start"
                    cellvalue = oappt.Start
                Case "subject"
                    cellvalue = oappt.Subject
                Case "mileage"
                    cellvalue = oappt.Mileage
                Case "meetingworkspaceurl"
                    cellvalue = oappt.MeetingWorkspaceURL
                Case Else
                    ' This branch is also reached for "Status" and "PercentComplete" from the
                    ' to-do template, since neither is a case here. The original fieldname is
                    ' passed on with its spaces and case intact.
                    cellvalue = GetCustomCalendarField(pickedfolder, oappt, fieldname)

            End Select
        Catch ex As Exception
            cellvalue = ""
            Call Logerrormessage("2", "getcalendarfield")
        End Try
        If cellvalue Is Nothing Then
            cellvalue = " "
        End If
        Return cellvalue

    End Function
    ''' <summary>
    ''' Returns, as text, the value of the first user property whose name after FixedUpText equals
    ''' fieldname exactly as given. With no user properties or no match, the result is the empty
    ''' string.
    ''' </summary>
    Public Function GetCustomCalendarField(ByRef oFolder As Outlook.Folder, ByRef oApptItem As Outlook.AppointmentItem, ByRef fieldname As String) As String

        Dim cellvalue As String = ""
        Dim nprops As Integer
        Dim stemp As String

        Try
            Logthis("1", "GetCustomCalendarField 1")
        Catch ex As Exception
            Call Logerrormessage("1", "GetCustomCalendarField")
        End Try
        Try
            nprops = oApptItem.UserProperties.Count
            If nprops > 0 Then
                Dim i As Integer
                ' UserProperties is indexed from 1, so the loop runs from 1 to Count. Exit For
                ' keeps the first match when two names fix up to the same text.
                For i = 1 To nprops
                    stemp = oApptItem.UserProperties(i).Name
                    If FixedUpText(stemp) = fieldname Then
                        cellvalue = oApptItem.UserProperties(i).Value
                        Exit For
                    End If
                Next i
            End If
        Catch ex As Exception
            Call Logerrormessage("2", "GetCustomCalendarField")
        End Try


        Return cellvalue
    End Function
    ''' <summary>
    ''' Places one appointment on the given schedule row as a symbol or duration bar with its texts
    ''' and note, then fills that row's cells according to the template. In the presentation
    ''' template many appointments share a row; otherwise each has its own.
    ''' </summary>
    Public Sub AddTheCalendarItemsToMilestones(ByVal oAppt As Outlook.AppointmentItem, ByVal milestonesrownumber As Integer, ByVal textpos As Integer, ByVal tbsym As Integer)
        If tbsym = 0 Then
            tbsym = 1
        End If
        Dim soptexti As Integer
        Dim symbolsontaskline As Integer
        Dim textoptext As String
        Dim cterminator As String
        Dim celldateno As Integer
        Try
            Call Logthis("1", "AddTheCalendarItemsToMilestones 1")
        Catch ex As Exception
            Call Logerrormessage("1", "AddTheCalendarItemsToMilestones")
        End Try
        ' All four lookups run for every appointment, even when a field name is "none".
        Dim symboltext = Getcalendarfield(pickedfolder, oAppt, symboltextfield1)
        Dim symboltext2 = Getcalendarfield(pickedfolder, oAppt, symboltextfield2)
        Dim symboltext3 = Getcalendarfield(pickedfolder, oAppt, symboltextfield3)
        Dim symbolnote As String = Getcalendarfield(pickedfolder, oAppt, symbolnotefield)
        With milestonesobject
            Try
                Call Logthis("2", "addtasktomilestones: " & milestonesrownumber)
                If Not CurrentTemplateName = "olpresentationtimeline" Then
                    ' In the default template this cell is written again when column 1 is filled
                    ' from LeftColumn1 below.
                    .putcell(milestonesrownumber, 1, oAppt.Subject)
                End If
                ' Counts calendar-day boundaries crossed, not elapsed hours. A one-hour meeting
                ' gives 0, one ending the next day gives 1, and one spanning three day boundaries
                ' gives 3.
                celldateno = DateDiff("d", oAppt.Start, oAppt.End)
                If CurrentTemplateName = "olpresentationtimeline" Then
                    ' The symbol type alternates per row: a fresh row holds 0 and gives 1, then 2,
                    ' and the next value 3 is replaced by 1.
                    tbsym = rowTBSym(milestonesrownumber) + 1
                    If tbsym > 2 Then
                        tbsym = 1
                    End If
                    rowTBSym(milestonesrownumber) = tbsym
                    ' On the timeline the symbol sits at the appointment's end, not its start, and
                    ' carries no text yet; PutOutSymbolText sets that next.
                    .Addsymbol(milestonesrownumber, CStr(oAppt.End), tbsym, 0, 0, 0, 0, 0, 8, 59, "", "", "")
                    ' The new symbol is taken to be the last one on the line, so the line's symbol
                    ' count is used as its index.
                    symbolsontaskline = .GetNumberOfSymbolsInLine(milestonesrownumber)
                    ' Traced for one row: the position passed on runs 1, 2 … 7, then 8, while the
                    ' stored value drops back to 1. So the next appointment gets 2, and from then
                    ' on the run repeats as 2 to 8.
                    soptexti = rowTextPos(milestonesrownumber) + 1
                    If soptexti > 7 Then
                        rowTextPos(milestonesrownumber) = 1
                    Else
                        rowTextPos(milestonesrownumber) = soptexti
                    End If
                    Call PutOutSymbolText(milestonesrownumber, symbolsontaskline, symboltext, soptexti)
                    .setsymbolproperty(milestonesrownumber, symbolsontaskline, "SymbolNotes", symbolnote)
                Else
                    tbsym = 2
                    ' Appointments crossing at most one day boundary get a single symbol at the
                    ' start; longer ones become a bar lasting celldateno days. Either way the new
                    ' item is item 1 of its own row when the note is set.
                    If celldateno <= 1 Then
                        ' add a symbol for the start date of appointment
                        .Addsymbol(milestonesrownumber, CStr(oAppt.Start), tbsym, 1, 1, 0, 0, 0, 8, 59, symboltext, symboltext2, symboltext3)
                        .setsymbolproperty(milestonesrownumber, 1, "SymbolNotes", symbolnote)
                    Else
                        .addtaskusingduration(milestonesrownumber, CStr(oAppt.Start), 1, 1, 2, 2, celldateno, "Day", 8, 59, symboltext, symboltext2, symboltext3)
                        .setsymbolproperty(milestonesrownumber, 1, "SymbolNotes", symbolnote)
                    End If
                End If
            Catch ex As Exception
                Call Logerrormessage("2", "AddTheCalendarItemsToMilestones")
                symboltext = ""
            End Try

        End With
        Select Case CurrentTemplateName
            Case "olpresentationtimeline"

            ' The to-do layout fills fixed columns: the end date in 11, and Status and
            ' PercentComplete in 12 and 13 as user property lookups. The subject goes in column 5,
            ' besides the copy already in column 1.
            Case "oltodolist"
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 11, "end")
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 12, "Status")
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 13, "PercentComplete")
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 5, "Subject")
            ' All ten configured columns are written, including those set to "none";
            ' SetUpCalendarColumns gave such columns width 0.
            Case Else
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 1, LeftColumn1)
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 2, LeftColumn2)
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 3, LeftColumn3)
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 4, LeftColumn4)
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 5, LeftColumn5)
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 11, RightColumn1)
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 12, RightColumn2)
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 13, RightColumn3)
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 14, RightColumn4)
                PutoutCalendarvalue(pickedfolder, oAppt, milestonesrownumber, 15, RightColumn5)
        End Select
        If Not CurrentTemplateName = "olpresentationtimeline" And Not CurrentTemplateName = "oltodolist" Then
            Try
            Catch ex As Exception
                Call Logerrormessage("3", "AddTheCalendarItemsToMilestones")
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Builds a timeline with one row per category in three passes. The first pass collects
    ''' distinct category names into typeindexes from index 1, reading every item in the folder with
    ''' no date filter. The second places each date-filtered, start-sorted appointment on every row
    ''' whose category it carries; the third marks start and end dates on rows holding more than one
    ''' symbol.
    ''' </summary>
    Public Sub Presentationtimeline()
        Dim i, j As Integer
        Dim textpos, tbsym As Integer
        ' List of distinct category names, used from index 1 up: schedule row i shows
        ' typeindexes(i), and index 0 is unused.
        Dim typeindexes(100) As String
        milestonesobject.use20columns()

        Dim typeindex As Integer ' point to type of item
        Dim itms As Outlook.Items

        Dim results As String()
        Dim oneappt As Outlook.AppointmentItem
        Dim begintitle As String
        Dim endtitle As String
        Dim symcode As Integer
        Dim symcode2 As Integer
        Dim stage As String
        Dim apptcount As Integer
        Dim itemscount As Integer

        itms = pickedfolder.Items
        typeindex = 0
        apptcount = 0
        itms.IncludeRecurrences = True
        For Each oneappt In itms
            apptcount += 1

            Dim thecat As String = oneappt.Categories
            Dim foundit As Boolean = False
            ' Categories is a comma-separated list. An uncategorised appointment splits into one
            ' empty string, which is collected as a category like any other.
            results = Split(thecat, ",")
            Dim ub As Integer = UBound(results)
            ' Entries are trimmed only when there are two or more; a lone category is kept as
            ' read.
            If ub > 0 Then
                For j = 0 To ub
                    results(j) = Trim(results(j))
                Next j
            End If
            Try
                For j = 0 To ub
                    foundit = False
                    thecat = results(j)
                    If typeindex > 0 Then
                        For i = 1 To typeindex
                            If thecat = typeindexes(i) Then
                                foundit = True
                            End If
                        Next i
                    End If
                    If foundit = False Then
                        typeindex += 1
                        ' Past index 100 the array grows by one slot for each new name.
                        If typeindex > UBound(typeindexes) Then ReDim Preserve typeindexes(typeindex)
                        typeindexes(typeindex) = thecat
                    End If
                Next j
            Catch ex As Exception
                Call Logerrormessage("1", "presentationtimeline")
            End Try
        Next
        ' Capped so that every row number stays inside the bounds of rowTBSym and rowTextPos.
        If typeindex > 999 Then
            typeindex = 999
        End If
        If typeindex > 0 Then
            For j = 1 To typeindex
                rowTBSym(j) = 0
                rowTextPos(j) = 0
            Next j

        Else
            ' Reached when no category name was collected. After the message and
            ' ReleaseAllObjects, the passes below run with no rows to fill.
            Call milestonesobject.DisplayMessageBox("For this format, add a category to each appointment.  They will then be displayed by category.")

            ReleaseAllObjects(True)

        End If

        If typeindex > 0 Then
            For i = 1 To typeindex
                ' Names of one character or fewer, including the empty name from uncategorised
                ' appointments, get no row label, though their row number stays reserved.
                If Len(typeindexes(i)) > 1 Then
                    milestonesobject.putcell(i, 1, typeindexes(i))
                End If
            Next i
        End If
        Try
            milestonesobject.Refresh()
            Dim oSortedItems As Outlook.Items = itms
            oSortedItems.Sort("start")
            oSortedItems.IncludeRecurrences = True
            ' Uses the same Start-range filter as the row-per-appointment import, now applied to
            ' the sorted items with recurrences expanded.
            Dim myAppt As Outlook.AppointmentItem = oSortedItems.Find("[Start] >= """ & ScheduleStartDate & """ and [Start] <= """ & ScheduleFinishDate & """")
            Do Until TypeName(myAppt) = "Nothing"
                If myAppt Is Nothing Then
                    Exit Do
                End If
                Checkforescapekey()
                Dim thecat As String = myAppt.Categories
                results = Split(thecat, ",")
                Dim ub As Integer = UBound(results)
                Try
                    ' An appointment is placed once for each of its categories that matches a row.
                    ' For example, "Travel, Work" puts it on both rows and raises napptsadded by
                    ' 2; Exit For ends only the search for that one category.
                    For j = 0 To ub
                        For i = 1 To typeindex
                            If Trim(results(j)) = typeindexes(i) Then
                                napptsadded += 1
                                ' textpos and tbsym are never assigned here, so they go in as 0.
                                ' The called routine takes the real values from rowTextPos and
                                ' rowTBSym instead.
                                Call AddTheCalendarItemsToMilestones(myAppt, i, textpos, tbsym)
                                milestonesobject.sortsymbols(i)
                                Exit For
                            End If
                        Next i
                    Next j
                Catch ex As Exception
                    Call Logerrormessage("1", "presentationtimeline")
                End Try
                myAppt = oSortedItems.FindNext
            Loop
        Catch ex As Exception
            Call Logerrormessage("2", "presentationtimeline")
        End Try
        i = 1
        milestonesobject.refresh()
        Try
            With milestonesobject
                Dim symboltext As String
                Dim symboldate As String
                ' Each row with two or more symbols gets a type 3 symbol at the row's task start
                ' date and a type 4 symbol at its task end date. Every row is then sorted and
                ' refreshed; exceptions in this pass are swallowed.
                For i = 1 To typeindex
                    itemscount = .getnumberofsymbolsinline(i)

                    If itemscount > 1 Then
                        symboltext = .gettaskstartdate(i)
                        symboldate = .gettaskenddate(i)
                        .addsymbol(i, symboltext, 3, 2, itemscount + 2)
                        .addsymbol(i, symboldate, 4)
                    End If
                    itemscount = .getnumberofsymbolsinline(i)
                    .sortsymbols(i)
                    .refreshtask(i)

                Next i
            End With

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Sets the symbol type and text of the last symbol on a presentation timeline row. Positions 1
    ''' to 6 are folded into two layouts, odd ones to layout 2 and even ones to layout 1, so
    ''' successive appointments on a row alternate between them.
    ''' </summary>
    Public Sub PutOutSymbolText(ByRef milesrow As Integer, ByRef symbolsontaskline As Integer, ByRef symtext As String, ByRef symtextpos As Integer)
        Dim stoi As Integer
        With milestonesobject
            stoi = symtextpos
            Select Case symtextpos
                Case 1
                    stoi = 2
                Case 2
                    stoi = 1
                Case 3
                    stoi = 2
                Case 4
                    stoi = 1
                Case 5
                    stoi = 2
                Case 6
                    stoi = 1
            End Select

            Try
                ' The symbol index passed in is replaced by the line's symbol count, read again
                ' here, with 1 given to SmartStringToInt as its second argument. Because the
                ' parameter is ByRef, the caller's variable changes too.
                symbolsontaskline = SmartStringToInt(.getnumberofsymbolsinline(milesrow), 1)

                ' Positions 7 and 8 are not folded and match none of these cases, so for those
                ' appointments no type or text is set.
                Select Case stoi
                    Case 1
                        ' Layout 1 uses symbol type 2 with the text on the first leg.
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "", 2) ' blank out the other 2 legs
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "", 3)
                    Case 2
                        ' Layout 2 uses symbol type 1 with the text on the first leg and leaves
                        ' the other legs as they are.
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)
                    Case 3
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 1) ' blank out the other 2 legs
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 3)

                    Case 4
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "  ", 3)
                    Case 5
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 3)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 1)
                    Case 6
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolType", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 1)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", "   ", 2)
                        .setsymbolproperty(milesrow, symbolsontaskline, "SymbolText", symtext, 3)

                End Select
            Catch Ex As Exception

                Call Logerrormessage("E1", "putoutsymboltext")
            End Try

        End With
    End Sub
End Module

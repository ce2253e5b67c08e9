Imports System.Runtime.InteropServices
Imports System.Xml
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject
Imports Microsoft.VisualBasic

Partial Public Module MPCMain

    Public Sub SetStandardOptions(ByVal ObjProject As Project, ByVal ObjMilestones As Object)
        Dim i As Integer

        FNname = "SetStandardOptions"  '  14 Aug 2006 new line
        Logthis("1", "SetStandardOptions", ObjMilestones)  ' 22 May 2006 new line


        Try
            ObjMilestones.SetShowLinks("Off")
            currentrow = 0
            currentpage = 1

            ' it is possible to use setupcalendar for every template
            ' but only those which use the x and y scales in some way
            ' seem to need it.  this helps to save time and avoids possible
            ' exceptions.
            If ptemplatename = "codedsymbolsandbars" Or ptemplatename = "codedoutlined" Or ptemplatename = "codedsymbolsandbars2" Then
                ' Coded templates that run a custom coded template skip calendar setup; every
                ' other template always gets it.
                If (IusingCustomCodedTemplate <> 1) Then Setupcalendar(ObjProject, ObjMilestones, Nothing)
            Else
                Setupcalendar(ObjProject, ObjMilestones, Nothing) ' 2 Jun 2006 changed from RePositionCalender
            End If
            ObjMilestones.use20columns()

            ProjectFilterReset()
            If bIsFileXML = False Then
                If majortypestring <> "resource" Then
                    If (ShowSelected = 0) Then
                        tasks = ObjProject.Tasks
                        ProjectFilterRead(ObjProject, ObjMilestones)
                    Else
                        tasks = ObjProject.Application.ActiveSelection.Tasks
                    End If
                End If
                ' This is what is causing seg faults - using wizconsts.NumberofRows seems to cause the program to crash
                ' This is what seems to work.  It relies on obtaining the number of tasks twice, once in the wizard
                ' and once in something like SetUpTaskArrays
                ' the crash only occurs when filters have been applied.
                ' note - there is some evidence that the calculation of the number of tasks in the project
                ' may be on occasions rather greater.  More than double the number.
                ' note 2 - with compound filters, the count may be more than the number of tasks to be displayed
                ' SetUpTasksArrays may have to be modified to take care of this
                ' It seems to work for simple filters.  12 Jul 2008
                numberofrows = nProjectTaskCount ' 12 Jul 2008 previous obtaining had tasks which were not displayed and beyond actual tasks.
                ' it appears that the crash is due to either a call to objMilestones or the wizConstsS<x>.  Mostly objmilestones
            Else
                ' this is fine for XML files
                numberofrows = SmartStringToInt(ObjMilestones.milesxmlgetnumberoftasks(), 10)
            End If
            currentpage = 1

            If WhichMain = "wizard" Then
                If (iShowLegend = 0) Then ObjMilestones.SetLegendHeight(0.0)
                PutOutTitle(ObjProject, ObjMilestones)
                ' 30 Jul 2008
                ' in the wizard, the graph is available by default
                ' however, it has not been drawn
                ' it will not be drawn until something brings it into view
                ' in the microplanner, etc, this is accomplished by either
                ' drawing automatically or coming in by another method,
                ' which puts it into view
                bRefreshable = True  ' 30 Jul
                ObjMilestones.SetHideBaselineSummaryBar("Off")

            End If


            If WhichMain = "customtemplate" Then
                ' Custom templates start with the y low, increment and high set to 0 for data
                ' graphs 1 to 3.
                i = 1
                Do While i <= 3
                    ObjMilestones.setdatagraphproperty(i, "lowy", 0)
                    ObjMilestones.setdatagraphproperty(i, "incy", 0)
                    ObjMilestones.setdatagraphproperty(i, "highy", 0)

                    i = i + 1
                Loop
            End If

            ' This only clears the local reference, because the parameter is passed ByVal; the
            ' caller's object is untouched.
            ObjMilestones = Nothing
        Catch ex As Exception

            ' Errors are logged and not raised again, so the caller goes on with whatever options
            ' were already set.
            Logerrormessage("E1", "SetStandardOptions")

        End Try
    End Sub

    Public Sub SetDateHeadingsNew(ByVal ObjProject As Project, ByVal ObjMilestones As Object)
        FNname = "SetDateHeadingsNew"
        Logthis("1", "SetDateHeadingsNew", ObjMilestones)

        If ptemplatename = "codedsymbolsandbars" Or ptemplatename = "codedoutlined" Or ptemplatename = "codedsymbolsandbars2" Then
            ' Custom coded and constructed templates keep their own headings and lines per page.
            If (IusingCustomCodedTemplate = 1) Then Exit Sub
        End If
        If BUsingCustomConstructTemplate = True Then Exit Sub  '  Returns from subroutine if we are using one of the
        '  Costructed Custom Templates.  0r a Custom Coded Template which uses the following alcode 

        Dim startdate As String
        Dim finishdate As String
        Dim v1 As Integer
        Dim mycell As Object
        mycell = ObjMilestones

        errortext = "start"


        ' 7 May 2007 following line added
        If Not (majortypestring = "performance" And ptemplatename = "percentcompletebargraph") Then


            Try
                ' All four heading rows are cleared first, so rows 3 and 4 stay empty and only
                ' rows 1 and 2 are set below.
                mycell.SetDateHeading(1, "None", 0)
                mycell.SetDateHeading(2, "None", 0)
                mycell.SetDateHeading(3, "None", 0)
                mycell.SetDateHeading(4, "None", 0)

                startdate = mycell.GetStartDate
                finishdate = mycell.getenddate

                ' I'm changing the calc of scale
                ' scale should be based on the number of days in the project
                '                       not on the calendarduration
                v1 = SmarterC1INT(DateDiff("d", CDate(startdate), CDate(finishdate)))
                ' scale was first introduced in then condensed version
                ' 1.73 =1 or 2 or mixed heading

                ' method changed 21 Mar 2007
                ' now is based on the number of days in the project
                ' and also that number divided by 8

                mycell.SetDateHeading(1, "Yearly", 3)
                mycell.SetDateHeading(2, "quarterly", 4)


                ' following swapped around 28 Sep 2006
                If v1 < 0 Then v1 = 200   '  error catch
                If v1 = 0 Then v1 = 200

                ' Spans are in days, and each limit includes its value: 14 days gives Weekly over
                ' Daily, and 15 days gives Monthly over Weekly.
                If v1 <= 2 Then  'days or parts of days
                    mycell.SetDateHeading(1, "Daily", 1)
                    mycell.SetDateHeading(2, "Hourly", 1)
                ElseIf v1 <= 14 Then  '  weeks
                    mycell.SetDateHeading(1, "Weekly", 1)
                    mycell.SetDateHeading(2, "Daily", 1)
                ElseIf v1 <= 31 Then ' months
                    mycell.SetDateHeading(1, "Monthly", 1)
                    mycell.SetDateHeading(2, "Weekly", 1)
                ElseIf v1 <= 200 Then ' Quarters
                    mycell.SetDateHeading(1, "Quarterly", 1)
                    mycell.SetDateHeading(2, "Monthly", 1)
                ElseIf v1 <= 800 Then ' beyond quarters
                    mycell.SetDateHeading(1, "Yearly", 1)
                    mycell.SetDateHeading(2, "Monthly", 1)
                    If Not IsEvTimephasedTemplate(ptemplatename) Then mycell.SetValueSetDateAlignment("Monthly") ' 22 Aug 2007
                ElseIf v1 <= 1900 Then
                    mycell.SetDateHeading(1, "Yearly", 3)
                    mycell.SetDateHeading(2, "quarterly", 1)
                ElseIf v1 <= 3500 Then 'added 28 sep 06
                    mycell.SetDateHeading(1, "Yearly", 3)
                    mycell.SetDateHeading(2, "quarterly", 2)
                    mycell.setfontsize(6, 10)
                    mycell.setfontsize(7, 10)
                Else
                    mycell.SetDateHeading(1, "Yearly", 3)
                    mycell.SetDateHeading(2, "Yearly", 4)
                    mycell.setfontsize(6, 8)
                    mycell.setfontsize(7, 8)
                End If

                If totaltasks < 3 Then Exit Try  ' we must have at least three tasks in a project for succesful milestone graph
                totaltasks = SmartStringToInt(mycell.getnumberoflines(), 10)
                ' At least three lines are always assumed for the milestone graph.
                If totaltasks < 3 Then totaltasks = 3
                If WhichMain <> "customtemplate" Then
                    ' Lines per page are only reduced to fit the task count, never raised.
                    If LinesPerPage > totaltasks Then mycell.setlinesperpage(totaltasks) ' bug fix 1.75 When task took default linesperpage - 43
                End If
            Catch ex As Exception

                Logerrormessage("E3", "SetDateHeadingNew")

            End Try
        End If
        errortext = "finish"

        mycell = Nothing
    End Sub

    Public Sub SetSpi(ByRef ntask As Integer, ByRef spi As Double, ByVal ObjProject As Project, ByVal ObjMilestones As Object)
        FNname = "SetSpi"
        ' is used by both frmGraphs and frmCosting
        ' assumes ObjMilestones is passed in properly
        Logthis("1", "SetSpi", ObjMilestones)

        Try

            Dim spiy As Double
            Dim spix As Integer
            Dim spiscale As Integer
            Dim thisstring As String
            ' we dont need to set things up and tear them down every time
            ' also, if called from costing, it may be done BEFORE(which is fine)
            ' the spiscale is calculated on the fly - the subs which call setspi set this string
            spiscale = 0
            With ObjMilestones
                ' Only lines with at least two symbols get an SPI result; other lines are left
                ' unchanged.
                If SmartStringToInt(.getnumberofsymbolsinline(ntask), 0) >= 2 Then

                    ' should probably call getprojectdate to get the right dates instead
                    thisstring = .gettaskstartdate(ntask)
                    Dim startdate As String = thisstring
                    thisstring = .gettaskenddate(ntask)
                    ' we are getting enddate every time,
                    ' but putting it into one date five times
                    ' say if ntask is blank, we can do the others faster
                    ' es if none of the columns are going to be put,
                    ' we need not mess with spi
                    ' or plen
                    ' or...............

                    Dim finishdate As String = thisstring

                    Dim statusdate As String

                    If bIsFileXML Then
                        statusdate = .MilesXMLGetProjectStatusDate()
                    Else
                        statusdate = CStr(ObjProject.StatusDate) ' 10 jun 2008 changed from storyboard to ObjProject
                    End If
                    ' When there is no usable status date, the chart's current date is used
                    ' instead.
                    If (SmarterIsDate(statusdate) = False) Then statusdate = .getcurrentdate

                    Dim vpercent As Double = Smartstringtodouble(.getpercentcomplete(ntask))


                    ' A start date shorter than three characters counts as no date, so nothing is
                    ' calculated.
                    If Len(startdate) >= 3 Then

                        ' Abs makes a status date before the start count the same as one after it,
                        ' e.g. 5 days either way gives spix 5.
                        spix = SmarterC1INT(System.Math.Abs(DateDiff("d", CDate(statusdate), CDate(startdate))))
                        ' spix is the number of days between the status date and the deliverable start date
                        vpercent = spix - (spi * spix) ' 23 Jul 2008 note order changed
                        spiscale = SmarterC1INT(System.Math.Abs(DateDiff("d", CDate(finishdate), CDate(startdate))))
                        ' A task that starts and ends on the same day has spiscale 0; it is
                        ' skipped here to avoid dividing by zero, and no cells are written for it.
                        If spiscale >= 1 Then
                            ' spiy is the share of the task's span that has elapsed: spix 20 over
                            ' spiscale 40 gives 0.5.
                            spiy = (spix / spiscale)
                            Dim i As Integer = InStr(1, CStr(spi), "&")
                            If i > 0 Then spi = Smartstringtodouble(Left(CStr(spi), i - 1))
                            Dim vcomplete = spiy * spi
                            If vcomplete > 100 Then vcomplete = 100
                            If vcomplete < 0 Then vcomplete = 0
                            ' Only results strictly between 0 and 1 are scaled to a percentage:
                            ' spiy 0.5 and spi 0.9 give 0.45, which becomes 45.
                            If (vcomplete > 0 And vcomplete < 1) Then vcomplete = vcomplete * 100 ' NOT BI-DIRECTIONAL
                            vcomplete = Smartstringtodouble(Format(vcomplete, "0.00"))
                            If vcomplete <= 100 Then .setpercentcomplete(ntask, vcomplete)
                            ' .putcell is likely to be called many times.  Would be good to make it go faster
                            .putcell(ntask, 11, spiscale)   ' spi scale
                            .putcell(ntask, 12, spix) ' days between
                            .putcell(ntask, 13, spiy)  ' spi y scale
                            .putcell(ntask, 14, vcomplete)  ' percent complete
                            .putcell(ntask, 15, vpercent)
                        End If
                    End If
                End If
            End With
        Catch ex As Exception

            Logerrormessage("E1", "setspi")

        End Try

    End Sub


End Module

' Turns Microsoft Project task values into display text for chart symbols, builds tag strings that
' identify a symbol's task, date type and field, pushes SPI values onto milestone chart lines,
' keeps the chart on the page holding a given task line, and shows a small modal input box. For
' SPI bars, PutOutSpiPercentageBar first refreshes the task line in objmilestones. Date-type bars
' then go to PutOutSpiPercentageBarDate, while numeric ones go to SetSpi. Routines share
' module-level state such as FNname, errortext, objproject and objmilestones. Several functions
' are thin wrappers over MPConvert.
Imports System.Drawing.Color
Imports MSProject = Microsoft.Office.Interop.MSProject
Imports BrasaFen

Imports System.Threading

Partial Module MPCWizFns

    ''' <summary>
    ''' Rounds the absolute value to a whole number and formats it with Project's DurationFormat,
    ''' using the project's default duration units when whichtype is 1 and its default work units
    ''' otherwise, then puts the sign back. When returntype is 1 the unit text is kept; for any
    ''' other returntype only the leading numeric part is returned, so formatted text such as "-3
    ''' days" becomes "-3".
    ''' </summary>
    Function ComputeDays3(ByRef valuein As Double, ByRef whichtype As Integer, ByRef returntype As Integer) As String

        ' This function translates Project Time or Cost into the equivalent
        ' units and time span.

        ' Inputs:
        '     Valuein, a floating point for the time.
        '     Whichtype, either 1 for time or 2 for cost.

        FNname = "ComputeDays3"

        ' The raw input is returned as text until formatting succeeds, so if an exception is
        ' caught the caller gets the last value assigned.
        ComputeDays3 = valuein

        Try

            FNname = "ComputeDays3"

            ComputeDays3 = valuein

            errortext = "Start"


            Dim units As String = " "
            Dim workunits As Integer
            Dim ChArray() As String

            Dim time As Double
            ' DurationFormat only ever sees a non-negative value; the minus sign is added back
            ' below.
            time = Math.Abs(valuein)
            defaultdurationunits = SmartStringToInt(objproject.DefaultDurationUnits, 0)

            defaultworkunits = objproject.DefaultWorkUnits

            If whichtype = 1 Then
                workunits = defaultdurationunits
            Else
                workunits = CShort(defaultworkunits)
            End If

            Dim rounded As Double

            rounded = time
            rounded = Math.Round(rounded, 0)

            ' A unit code of zero or less skips formatting, leaving units as a single space, so
            ' the result is " " or "- ".
            If workunits > 0 Then
                units = objproject.Application.DurationFormat(rounded, workunits)
            End If

            If valuein < 0 Then
                ComputeDays3 = "-" + units
            Else
                ComputeDays3 = units
            End If


            If returntype = 1 Then
                Exit Try
            End If
            'Take the part before the d
            If InStr(ComputeDays3, " d") > 0 Then
                ' Splitting on spaces keeps everything before the first space, which drops the
                ' unit word.
                ChArray = Split(ComputeDays3, " ")
            Else
                If InStr(ComputeDays3, " ") > 0 Then
                    ChArray = Split(ComputeDays3, " ")
                Else
                    ' With no space, text such as "5d" splits on "d" and yields "5".
                    ChArray = Split(ComputeDays3, "d")
                End If
            End If

            ComputeDays3 = ChArray(0)
        Catch ex As Exception
            Logerrormessage("1", "ComputeDays3")
        End Try

        errortext = "finish"

        FNname = "computedays3"

        errortext = "finish"

    End Function

    ''' <summary>
    ''' Builds "uniqueid,datetype" when SymbolTextfield is exactly "none"; otherwise it builds
    ''' "uniqueid,datetype," followed by the canonical field name from Gettagvalue. Both forms pass
    ''' through FixedUpText. For "12", "start" and "Cost", the text FixedUpText receives is
    ''' "12,start," plus CanonicalFieldName("Cost"). On an exception it returns "".
    ''' </summary>
    Function Getoptionalsymboltagstring(ByVal uniqueidstring As String, ByVal datetype As String, ByVal SymbolTextfield As String) As String


        ' This function fixes up the text to put into the "sysmbols" of the tasks, such as "uniqueid,datetype,field".

        Getoptionalsymboltagstring = ""

        Dim temp1, temp2, temp3 As String

        Try

            ' This test is case-sensitive and runs before any normalisation, so "None" takes the
            ' three-part path, where Gettagvalue also treats only the exact text "none" as empty.
            If SymbolTextfield = "none" Then
                Getoptionalsymboltagstring = FixedUpText(Trim(uniqueidstring & "," & datetype))
                Exit Function
            End If
            temp1 = Trim(uniqueidstring & "," & datetype & ",")

            temp2 = SymbolTextfield
            temp3 = Gettagvalue(temp2)

            Getoptionalsymboltagstring = FixedUpText(temp1 & temp3)

        Catch ex As Exception

            Logerrormessage("E1", "getoptionalsymboltagstring")

        End Try

    End Function

    ''' <summary>
    ''' The field name is normalised through FixedUpText, and because it is ByRef the caller's
    ''' variable is overwritten too. "none" yields "". Percent fields get one "%" appended, and
    ''' collapsing "%%" keeps a value that already ends in "%" from doubling, so "12.5%" stays
    ''' "12.5%". The listed cost fields are formatted through FormatCurrencyxx. Any other field
    ''' returns SymbolText unchanged.
    ''' </summary>
    Function FormatSymbolText(ByRef SymbolText As String, ByRef whichvalue As String) As String
        '------------------------------------------------------------
        ' Format the symbol tx field selected and put out a numeric 
        ' value doing computations where needed
        ' then add text regarding the value field selected.
        '   (for example for spi, 1.5spi)
        ' Inputs:
        '   SymbolText  - the value as calculated by another subroutine
        '   whichvalue - which symbol text field to output
        '-----------------------------------------------------------
        FNname = "FormatSymbolText"

        FormatSymbolText = SymbolText
        Try
            whichvalue = FixedUpText(whichvalue)

            Select Case whichvalue

                Case "none"
                    FormatSymbolText = ""

                Case "svpercent", "sv%", "%workcomplete", "%complete", "percentcomplete", "percentworkcomplete", "cv%", "cvpercent", "physical%complete", "physicalpercentcomplete"
                    FormatSymbolText = FormatSymbolText & "%"
                    FormatSymbolText = Replace(FormatSymbolText, "%%", "%")

                Case "baselinecost", "acwp", "actualovertimecost", "actualcost", "baseline1cost", "baseline2cost", "baseline3cost", "baseline4cost", "baseline5cost", "baseline6cost", "baseline7cost", "baseline8cost", "baseline9cost", "baseline10cost", "eac"

                    FormatSymbolText = FormatCurrencyxx(SymbolText)

                Case "bcwp", "bcws", "cost", "cost2", "cost3", "cost4", "cost5", "cost6", "cost7", "cost8", "cost9", "cost10", "costvariance"
                    FormatSymbolText = FormatCurrencyxx(SymbolText)

                Case "fixedcost", "fixed cost", "overtimecost", "remainingcost", "remainingovertimecost"

                    FormatSymbolText = FormatCurrencyxx(SymbolText)

            End Select
        Catch ex As Exception
            Logerrormessage("E1", "FormatSymbolText")
        End Try


    End Function

    ''' <summary>
    ''' Delegates to MPConvert so callers in this module keep their existing name and signature.
    ''' </summary>
    Function FixedUpText(ByRef instring As String) As String
        FixedUpText = MPConvert.FixedUpText(instring)
    End Function

    Function FormatCurrencyxx(ByRef SymbolText As String) As String

        FormatCurrencyxx = MPConvert.FormatCurrencyxx(SymbolText)

    End Function
    ''' <summary>
    ''' Returns "" for "none" or for text that compares below a single space; any other name goes
    ''' through CanonicalFieldName.
    ''' </summary>
    Function Gettagvalue(ByRef whichtype As String) As String
        FNname = "gettagvalue"

        If whichtype < " " Or whichtype = "none" Then
            Gettagvalue = ""
            Exit Function
        End If
        Gettagvalue = CanonicalFieldName(whichtype)

    End Function
    Function Getpagedimensionsfromsize(ByVal pagesizex As Double, ByVal pagesizey As Double) As String
        Return MPConvert.Getpagedimensionsfromsize(pagesizex, pagesizey)
    End Function

    Sub Waitloop(ByVal howlong As Integer)

        MPConvert.Waitloop(howlong)

    End Sub
    ''' <summary>
    ''' Refreshes the task line in objmilestones before anything else; a refresh failure is logged
    ''' and processing continues. Date bars are handled by PutOutSpiPercentageBarDate. Otherwise the
    ''' task field named by spibarstring is parsed as a double and passed to SetSpi.
    ''' </summary>
    Sub PutOutSpiPercentageBar(ByRef tsk As MSProject.Task, ByRef taskno As Integer)
        ' PeformsBCWS Calculations and Bars

        '-----------------------------------------------------------------------------------------------------
        Try

            objmilestones.refreshtask(taskno)
        Catch ex As Exception
            Logerrormessage("Exception: " & ex.Message, "MPCWizFns")
        End Try

        FNname = "PutOutSPIPercentageBar"

        Logthis("1", FNname, objmilestones)

        errortext = "start" & ", taskno: " & CStr(taskno)
        '------------------------------------
        If spibartype = "date" Then
            PutOutSpiPercentageBarDate(tsk, taskno)
        Else

            Dim spi As Double

            spi = Smartstringtodouble(GetTaskValue(tsk, spibarstring))
            SetSpi(taskno, spi, objproject, objmilestones)
        End If
        ' Counted after either branch returns, whichever path was taken.
        NTotalTasksImported = NTotalTasksImported + 1
        errortext = "finish"

    End Sub

    ''' <summary>
    ''' Writes the task's date from the spibarstring field onto every symbol of type 32 on the line.
    ''' If none exists, it adds one type-32 symbol whose text field is the refresh value joined by a
    ''' comma to spibarstring, normalised by FixedUpText.
    ''' </summary>
    Sub PutOutSpiPercentageBarDate(ByRef tsk As MSProject.Task, ByRef taskno As Integer)
        ' PeformsBCWS Calculations and Bars

        Dim nsymbolsinline As Integer
        Dim linein, possibledate As String
        Dim textfield2 As String

        FNname = "PutOutSpiPercentageBarDate"

        Logthis("1", FNname, objmilestones)
        Dim somethingsame As Boolean
        somethingsame = False

        FNname = "PutOutSpiPercentageBarDate"

        Try
            ' An unparsable count defaults to 1.
            nsymbolsinline = SmartStringToInt(objmilestones.getnumberofsymbolsinline(taskno), 1)

            ' A line reporting fewer than one symbol is skipped entirely, so a symbol is only
            ' added to lines that already have at least one.
            If nsymbolsinline < 1 Then GoTo 1

            linein = Trim(MPCaltezo.GetTaskValue(tsk, projectrefreshvariable) & "," & spibarstring)

            textfield2 = FixedUpText(linein)

            possibledate = MPCaltezo.GetTaskValue(tsk, spibarstring)
            ' A value of "na" in any letter case leaves the line unchanged.
            If LCase(possibledate) = "na" Then GoTo 1

            'Compare to date.

            For snym As Integer = 1 To nsymbolsinline

                If SmartStringToInt(objmilestones.getsymbolproperty(taskno, snym, "symboltype"), 1) = 32 Then
                    objmilestones.setsymbolproperty(taskno, snym, "date", possibledate)
                    somethingsame = True
                End If
            Next

            If somethingsame = False Then
                ' Only reached when no type-32 symbol was found, so repeated calls update that
                ' symbol instead of adding duplicates.
                objmilestones.addsymbol(taskno, possibledate, 32, 0, 0, 0, 0, 0, 12, 0, "", "", "", textfield2)
            End If
1:
        Catch ex As Exception
            Logerrormessage("E1", "PutOutSpiPercentageBarDate")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the current page and the page holding the task line, each defaulting to 1 if
    ''' unparsable. It switches pages only when they differ. A failure reading either value is
    ''' logged and ends the routine before any page change.
    ''' </summary>
    Sub Setcorrectpagenumber(ByVal tasknumber As Integer, ByVal milestonesobject As Object)

        FNname = "setcorrectpagenumber"
        Dim pageofitem As Integer
        Dim currentpage As Integer

        Try
            currentpage = SmartStringToInt(milestonesobject.getcurrentpage, 1)

        Catch ex As Exception
            Logerrormessage("E1", "setcorrectpagenumber")
            Exit Sub
        End Try

        Try
            pageofitem = SmartStringToInt(milestonesobject.getpageoftaskline(tasknumber), 1)
        Catch ex As Exception
            Logerrormessage("E2", "setcorrectpagenumber")
            Exit Sub
        End Try

        Try
            If currentpage <> pageofitem Then
                milestonesobject.setcurrentpage(pageofitem)
            End If

        Catch ex As Exception
            Logerrormessage("E3", "setcorrectpagenumber, nnewcurpage:" & pageofitem)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a fixed-size dialog with a prompt, a text box, and OK and Cancel buttons. Returns the
    ''' typed text only when OK is chosen; Cancel, closing the dialog, or any exception returns "".
    ''' </summary>
    Function InputBoxOnForm(ByVal prompt As String, ByVal title As String,
                        ByVal defaultresponse As String, ByVal ownerform As System.Windows.Forms.Form) As String
        Dim result As String = ""
        Try
            Using inputForm As New System.Windows.Forms.Form()
                inputForm.Text = title
                inputForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
                inputForm.MinimizeBox = False
                inputForm.MaximizeBox = False
                inputForm.ShowInTaskbar = False
                inputForm.ClientSize = New System.Drawing.Size(400, 132)

                Dim lbl As New System.Windows.Forms.Label()
                lbl.SetBounds(12, 12, 376, 32)
                lbl.Text = prompt

                Dim txt As New System.Windows.Forms.TextBox()
                txt.SetBounds(12, 52, 376, 22)
                txt.Text = defaultresponse

                Dim btnOK As New System.Windows.Forms.Button()
                btnOK.SetBounds(222, 92, 80, 26)
                btnOK.Text = "OK"
                ' Setting DialogResult on the buttons, together with AcceptButton and
                ' CancelButton, makes Enter and Escape close the dialog with OK or Cancel.
                btnOK.DialogResult = System.Windows.Forms.DialogResult.OK

                Dim btnCancel As New System.Windows.Forms.Button()
                btnCancel.SetBounds(308, 92, 80, 26)
                btnCancel.Text = "Cancel"
                btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel

                inputForm.Controls.Add(lbl)
                inputForm.Controls.Add(txt)
                inputForm.Controls.Add(btnOK)
                inputForm.Controls.Add(btnCancel)
                inputForm.AcceptButton = btnOK
                inputForm.CancelButton = btnCancel

                Dim useOwner As Boolean = False
                Try
                    ' The owner is used only if it exists, is not disposed and is visible; any
                    ' exception during the check falls back to showing the dialog without an
                    ' owner.
                    useOwner = (ownerform IsNot Nothing AndAlso Not ownerform.IsDisposed AndAlso ownerform.Visible)
                Catch ex As Exception
                End Try

                If useOwner Then
                    inputForm.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
                    MPCTheme.Apply(inputForm)
                    If inputForm.ShowDialog(ownerform) = System.Windows.Forms.DialogResult.OK Then
                        result = txt.Text
                    End If
                Else
                    inputForm.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                    ' Without an owner the dialog is centred on screen and kept on top so it stays
                    ' in front of other windows.
                    inputForm.TopMost = True
                    MPCTheme.Apply(inputForm)
                    If inputForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        result = txt.Text
                    End If
                End If
            End Using
        Catch ex As Exception
            Logerrormessage("E1", "InputBoxOnForm")
            Return ""
        End Try

        Return result
    End Function

End Module

Imports System.IO
Imports Xunit

''' <summary>The jobs, each run from CyvoVex's start with the settings the chart host writes
''' (projectinterfacetype and the file names): the wizard windows are clicked through and the result is
''' read from the chart the chart host stand-in saved, the MS Project stand-in's saved file, the
''' PowerPoint stand-in's listing or the settings the program left.</summary>
Public Class JobTests

    Private Shared Function Chart(ByVal h As TestHome, Optional ByVal name As String = "chart1.mlr") As SavedChart
        Return New SavedChart(Path.Combine(h.ChartFolder, name))
    End Function

    ''' <summary>J2: an MS Project XML file through the built-in chart types page (Finish Dates
    ''' Scattered): one lane per top-level task, each finish tagged with its task's UniqueID.</summary>
    <Fact>
    Public Sub J2_BuildXmlMakesTheChartFromTheXmlFile()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "buildxml"
            h.Settings("XMLFilename") = h.Data("plan.xml")
            Using run As New ProgramRun(h)
                run.Click("make chart")
                run.Click("Close")
                run.WaitForEnd()
            End Using
            Dim c = Chart(h)
            Assert.Equal({"Bridge Repair", "Survey", "Repair"}, c.Cells.Values.Select(Function(r) r(1)).ToArray())
            Assert.Equal({"2", "3", "5", "6", "7"}, c.SymbolTags().Select(Function(t) t.Split(","c)(0)).Where(Function(u) u <> "0").OrderBy(Function(u) u).ToArray())
        End Using
    End Sub

    ''' <summary>J14: checkforproject records whether MS Project is installed (here: its stand-in is beside
    ''' the program) and ends.</summary>
    <Fact>
    Public Sub J14_CheckForProjectRecordsThatProjectIsThere()
        Using h As New TestHome()
            h.Settings("projectinterfacetype") = "checkforproject"
            Using run As New ProgramRun(h)
                run.WaitForEnd(60)
            End Using
            Assert.Equal("true", h.Setting("projectexists"))
        End Using
    End Sub

End Class

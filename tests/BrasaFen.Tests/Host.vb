Imports System.IO
Imports System.Windows.Forms
Imports Xunit

' The library keeps its state in module fields, so the jobs run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What the chart host does before it calls the library: settings, a chart, and a hand on the
''' library's modal windows (the creation report and message boxes wait for a click).</summary>
Module Host
    Public ReadOnly DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
    Public ReadOnly WorkFolder As String = Path.Combine(Path.GetTempPath(), "brasafen-tests")
    Private Closer As Timer

    Private Started As Boolean

    ''' <summary>Settings left by earlier runs of other programs would change the builds: the run starts from none.</summary>
    Private Sub Start()
        If Started Then Return
        Started = True
        Try
            DeleteSetting("milestones", "cyvovex")
        Catch
        End Try
    End Sub

    Public Sub Setting(key As String, value As String)
        Start()
        SaveSetting("milestones", "cyvovex", key, value)
    End Sub

    ''' <summary>A new chart from the chart host stand-in, saved under WorkFolder.</summary>
    Public Function NewChart() As Object
        Start()
        Directory.CreateDirectory(WorkFolder)
        SaveSetting("milestones", "charthost", "chartfolder", WorkFolder)
        If Closer Is Nothing Then
            Closer = New Timer With {.Interval = 300}
            AddHandler Closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If f.Modal Then f.Close()
                                        Next
                                    End Sub
            Closer.Start()
        End If
        Return CreateObject("Milestones")
    End Function

    ''' <summary>The text of column 1 on each chart line.</summary>
    Public Function LineNames(chart As Object) As List(Of String)
        Dim names As New List(Of String)
        For i As Integer = 1 To CInt(chart.getnumberoflines())
            names.Add(CStr(chart.getcelltext(i, 1)))
        Next
        Return names
    End Function

    ''' <summary>The Date of every symbol on a line.</summary>
    Public Function SymbolDates(chart As Object, line As Integer) As List(Of String)
        Dim dates As New List(Of String)
        For s As Integer = 1 To CInt(chart.getnumberofsymbolsinline(line))
            dates.Add(CStr(chart.getsymbolproperty(line, s, "Date")))
        Next
        Return dates
    End Function

    ''' <summary>The route flags CyvoVex sets at its start; no Project is open on an XML route.</summary>
    Public Sub Route(xml As Boolean, p6 As Boolean)
        BrasaFen.MPCMain.bIsFileXML = xml
        BrasaFen.MPCMain.bIsFileP6XML = p6
        BrasaFen.MPCMain.CommonProjectObject = Nothing
    End Sub

    ''' <summary>Settings for an XML or P6 build through the wizard route, with task names in column 1.</summary>
    Public Sub XmlBuildSettings(route As String)
        Setting("projectinterfacetype", route)
        Setting("whichmain", "wizard")
        Setting("WizardSymbologyType", "ganttbars-currentandbaseline")
        Setting("columnleft1", "name")
        Setting("XmlSchema", "")
    End Sub
End Module

' Example of the chart host's calls into the library: the host writes its settings, has a chart
' open (the chart host stand-in) and MS Project running with a project opened from an MS Project XML file
' (the MS Project stand-in), builds the chart with MilesProjMain.Makeschedule, then refreshes it from the
' changed project with MilesProjMain.Refreshmulti. The chart file is written to the folder given as the
' first argument (default: ./charts) and its path printed.
Imports System.IO
Imports System.Windows.Forms

Module Program
    Sub Main(args As String())
        Dim folder As String = Path.GetFullPath(If(args.Length > 0, args(0), "charts"))
        Directory.CreateDirectory(folder)
        ' The settings the chart host writes before it calls the library.
        SaveSetting("milestones", "charthost", "chartfolder", folder)
        For Each kv In {({"whichmain", "wizard"}), ({"WizardSymbologyType", "ganttbars-currentandbaseline"}), ({"columnleft1", "name"}),
                        ({"projectinterfacetype", "build"}), ({"nicknameforbuild", "p1"})}
            SaveSetting("milestones", "cyvovex", kv(0), kv(1))
        Next
        Dim projectFile As String = Path.Combine(folder, "demo_project.xml")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "demo_project.xml"), projectFile, True)

        ' The library ends each build with a report window; the user's click is a timer here.
        Dim closer As New Timer With {.Interval = 500}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal Then Console.WriteLine("closed: " & f.Text) : f.Close()
                                    Next
                                End Sub
        closer.Start()

        Dim chart As Object = CreateObject("Milestones")
        ' A chart made by the wizard keeps its template in its tag; Makeschedule builds from it.
        chart.SetExpandedScheduleTag("Refreshable,name,name,gantt,ganttbars-currentandbaseline,16,0,none,none")
        Dim project As Object = CreateObject("MSProject.Application")
        project.FileOpenEx(projectFile)

        Dim host As New BrasaFen.BrasaFen.MilesProjMain
        host.Makeschedule(project.ActiveProject, chart)
        Show(chart, "after Makeschedule")

        ' The chart's refresh list names the file by the nickname of the build; the user moves a finish in Project and saves.
        project.ActiveProject.Tasks("Installation").Finish = #4/17/2026 5:00:00 PM#
        project.FileSave()
        host.Refreshmulti(project, project.ActiveProject, chart)
        Show(chart, "after Refreshmulti")

        chart.Close("save")
        Console.WriteLine("chart: " & chart.FileName)
        End
    End Sub

    Private Sub Show(chart As Object, title As String)
        Console.WriteLine(title & ":")
        For i As Integer = 1 To CInt(chart.getnumberoflines())
            Dim dates As New List(Of String)
            For s As Integer = 1 To CInt(chart.getnumberofsymbolsinline(i))
                dates.Add(CStr(chart.getsymbolproperty(i, s, "Date")))
            Next
            Console.WriteLine("  " & CStr(chart.getcelltext(i, 1)) & ": " & String.Join(" ", dates))
        Next
    End Sub
End Module

' The program CyvoVex (part 004) calls this library's Friend modules (MPCPowerPoint, MPCRefreshAux,
' MPCLinkTasks, MPCResourceGraphs, MPCSummaryGraphs).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CyvoVex")>

' Stands in for the COM lookups that fail under Mono: Interaction.GetObject(path / , progid),
' Marshal.GetActiveObject and Type.GetTypeFromProgID. It lives in the global namespace, so an unqualified GetObject in a project
' that references this assembly binds here. It hands back the matching stand-in: a chart file gives the
' chart host stand-in opened on it, an MS Project or Excel file that stand-in opened on it, a progid the
' running instance registered in ChartHost.RunningObjects (else a new one from CreateObject).
Imports System.IO

Public Module HostObjects

    Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
        If String.IsNullOrEmpty(PathName) Then
            If String.IsNullOrEmpty([Class]) Then Throw New ArgumentException("GetObject needs a file or a class")
            Return GetActiveObject([Class])
        End If
        Dim ext As String = LCase(Path.GetExtension(PathName))
        Select Case ext
            Case ".xml", ".mpp", ".mpx"
                Dim app As Object = GetActiveObject("MSProject.Application")
                app.FileOpen(PathName)
                Return app.ActiveProject
            Case ".xlsx", ".xls", ".xlsm", ".csv"
                Dim app As Object = GetActiveObject("Excel.Application")
                Return app.Workbooks.Open(PathName)
            Case Else
                Return ChartHost.Milestones.OpenChart(PathName)
        End Select
    End Function

    ' Stands in for Type.GetTypeFromProgID: the class with that ProgId (or full name) among the loaded
    ' assemblies and those beside the program, else Nothing.
    Public Function GetTypeFromProgID(progID As String) As Type
        Dim fits As Func(Of Type, Boolean) =
            Function(t) String.Equals(t.FullName, progID, StringComparison.OrdinalIgnoreCase) OrElse
                t.GetCustomAttributes(GetType(System.Runtime.InteropServices.ProgIdAttribute), False).
                    Cast(Of System.Runtime.InteropServices.ProgIdAttribute)().Any(Function(a) String.Equals(a.Value, progID, StringComparison.OrdinalIgnoreCase))
        Dim assemblies As New List(Of Reflection.Assembly)(AppDomain.CurrentDomain.GetAssemblies())
        For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
            If assemblies.Any(Function(x) Not x.IsDynamic AndAlso String.Equals(x.Location, f, StringComparison.OrdinalIgnoreCase)) Then Continue For
            Try
                assemblies.Add(Reflection.Assembly.LoadFrom(f))
            Catch
            End Try
        Next
        For Each asm In assemblies
            Try
                Dim t As Type = asm.GetExportedTypes().FirstOrDefault(fits)
                If t IsNot Nothing Then Return t
            Catch
            End Try
        Next
        Return Nothing
    End Function

    Public Function GetActiveObject(progID As String) As Object
        Dim o As Object = ChartHost.RunningObjects.Find(progID)
        If o Is Nothing Then
            o = Interaction.CreateObject(progID)
            ChartHost.RunningObjects.Register(progID, o)
        End If
        Return o
    End Function

End Module

Namespace ChartHost

    ' The running-object table that the stand-ins register with (COM's table is not there under Mono).
    Public Module RunningObjects
        Private ReadOnly Table As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub Register(progID As String, instance As Object)
            SyncLock Table
                Table(progID) = instance
            End SyncLock
        End Sub

        Public Sub Revoke(progID As String, instance As Object)
            SyncLock Table
                If Table.ContainsKey(progID) AndAlso Table(progID) Is instance Then Table.Remove(progID)
            End SyncLock
        End Sub

        Public Function Find(progID As String) As Object
            SyncLock Table
                Dim o As Object = Nothing
                Table.TryGetValue(progID, o)
                Return o
            End SyncLock
        End Function
    End Module

End Namespace

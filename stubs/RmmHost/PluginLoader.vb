' Stand-in for the RMM host's plug-in loading: loads the plug-in assemblies and creates each public
' class that implements a host interface, as the host finds them.
Imports System.Reflection

Public Class PluginLoader
    Public ReadOnly Instances As New List(Of Object)

    Public Sub Load(path As String)
        Dim asm = Assembly.LoadFrom(path)
        For Each t In asm.GetExportedTypes()
            If t.IsClass AndAlso Not t.IsAbstract AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing AndAlso
               t.GetInterfaces().Any(Function(i) i.Namespace = "LabTech.Interfaces") Then
                Instances.Add(Activator.CreateInstance(t))
            End If
        Next
    End Sub

    Public Function All(Of T)() As IEnumerable(Of T)
        Return Instances.OfType(Of T)()
    End Function

    Public Function Find(Of T)(match As Func(Of T, Boolean)) As T
        Return All(Of T)().FirstOrDefault(match)
    End Function
End Class

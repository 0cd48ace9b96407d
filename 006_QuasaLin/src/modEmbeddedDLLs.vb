Imports System
Imports System.Reflection
Imports System.Collections


Module modEmbeddedDLLs

    ' Store list of file names of embedded assemblies
    Private Resources As ArrayList

    ''' <summary>
    ''' Call before any code touches an embedded dependency; the handler only fires after normal
    ''' probing fails.
    ''' </summary>
    Public Sub InitEmbeddedDllHandler()
        ' Get all embedded resources (dependencies)
        Dim list = Assembly.GetExecutingAssembly().GetManifestResourceNames()
        Dim fn = Join(list, ",")

        ' Add to internal list
        Resources = New ArrayList(Assembly.GetExecutingAssembly().GetManifestResourceNames())

        ' Add an assembly resolve event handler - will be called when an assembly cannot be found
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve
    End Sub

    Function CurrentDomain_AssemblyResolve(sender As Object, e As ResolveEventArgs) As Assembly
        Try
            Dim tokens = e.Name.Split(",")
            Dim resourceName As String = Assembly.GetExecutingAssembly().GetName().Name & "." & tokens(0) & ".dll"
            If Resources.Contains(resourceName) Then
                Using stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
                    Dim rawAssembly As Byte() = New Byte(stream.Length) {}
                    stream.Read(rawAssembly, 0, stream.Length)
                    Return Assembly.Load(rawAssembly)
                End Using
            End If
        Catch ex As Exception
            Logevent("Dynamic DLL Load error: " & ex.Message)
        End Try
        ' Returning Nothing lets the runtime raise its usual load failure.
        Return Nothing
    End Function

End Module

''' <summary>
''' Each test runs on a machine of its own, with no saved settings and no trial yet, and starts the
''' program as nx_host does: a new AppDomain named after TubeFromPoints.dll, beside which it lies.
''' </summary>
Public MustInherit Class program_test
    Implements IDisposable

    Protected ReadOnly program As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(program_test).Assembly.Location), "TubeFromPoints.dll")
    Private ReadOnly domains As New List(Of AppDomain)

    Protected Sub New()
        Dim machine As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", IO.Path.Combine(machine, "data"))
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", IO.Path.Combine(machine, "registry"))
    End Sub

    ''' <summary>A new AppDomain for the program, with the host's side of the session in it.</summary>
    Protected Function load() As program_run
        domains.Add(start_domain(program))
        Return host_in(Of program_run)(domains.Last)
    End Function

    ''' <summary>Loads the program and starts it with a new part of that name, or with none.</summary>
    Protected Function start(ByVal part As String) As program_run
        Dim run As program_run = load()
        If part IsNot Nothing Then run.open_part(part, True)
        run.run_main(program)
        Return run
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        domains.ForEach(AddressOf AppDomain.Unload)
    End Sub
End Class

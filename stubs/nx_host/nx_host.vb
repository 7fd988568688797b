' Stands in for NX's "Execute NX Open", and does no more: it loads a program DLL into an AppDomain
' of its own, as NX does, opens a new work part there, calls the program's Main, runs the message
' loop while the program has a window open, then asks GetUnloadOption. It is not NX.
'   nx_host <path of TubeFromPoints.dll> [part name] [-history-free]
Imports System.Reflection

Public Module nx_host

    Public Function Main(ByVal args() As String) As Integer
        If args.Length = 0 Then
            Console.Error.WriteLine("usage: nx_host <path of TubeFromPoints.dll> [part name] [-history-free]")
            Return 1
        End If
        Dim dll As String = IO.Path.GetFullPath(args(0))
        Dim host As host_session = host_in(Of host_session)(start_domain(dll))
        Dim part_name As String = args.Skip(1).FirstOrDefault(Function(a) a <> "-history-free")
        If part_name IsNot Nothing Then host.open_part(part_name, Not args.Contains("-history-free"))
        host.run_main(dll)
        host.message_loop()
        Console.WriteLine("Unload option " & host.unload_option(dll))
        Return 0
    End Function

    ''' <summary>
    ''' Makes the program's AppDomain as NX does: named after the DLL's file, with the DLL's folder
    ''' as ApplicationBase.
    ''' </summary>
    Public Function start_domain(ByVal dll As String) As AppDomain
        Dim setup As New AppDomainSetup
        setup.ApplicationBase = IO.Path.GetDirectoryName(dll) & IO.Path.DirectorySeparatorChar
        Return AppDomain.CreateDomain(IO.Path.GetFileName(dll), Nothing, setup)
    End Function

    ''' <summary>The host's side of the session, made inside the program's AppDomain.</summary>
    Public Function host_in(Of T As host_session)(ByVal domain As AppDomain) As T
        Return domain.CreateInstanceFromAndUnwrap(GetType(T).Assembly.Location, GetType(T).FullName)
    End Function
End Module

''' <summary>NX's side of a program run, inside the program's AppDomain.</summary>
Public Class host_session
    Inherits MarshalByRefObject

    Public Sub open_part(ByVal name As String, ByVal history_mode As Boolean)
        NXOpen.Session.GetSession().Parts.NewWork(name, history_mode)
    End Sub

    Public Sub run_main(ByVal dll As String)
        call_shared(dll, "Main")
    End Sub

    Public Function unload_option(ByVal dll As String) As Integer
        Return call_shared(dll, "GetUnloadOption", "")
    End Function

    Public Sub message_loop()
        Do While Application.OpenForms.Count > 0
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Private Function call_shared(ByVal dll As String, ByVal name As String, ByVal ParamArray args() As Object) As Object
        For Each t As Type In Assembly.LoadFrom(dll).GetTypes()
            Dim m As MethodInfo = t.GetMethod(name, BindingFlags.Public Or BindingFlags.Static)
            If m IsNot Nothing Then Return m.Invoke(Nothing, args)
        Next
        Return Nothing
    End Function
End Class

Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Starts the account API stand-in on a free loopback port and points the program at it, before
''' any test of the program's collection runs.
''' </summary>
Public Class ApiServer
    Implements IDisposable

    Private ReadOnly listener As HttpListener

    Public Sub New()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        listener = PelraRexApi.Server.Start(port, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.xml"))
        Environment.SetEnvironmentVariable("PELRAREX_API_BASE", "http://127.0.0.1:" & port & PelraRexApi.Server.BASE_PATH)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Stop()
    End Sub
End Class

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ApiServer)
End Class

' Stand-in for a MikroTik router running RouterOS: a console program that listens for the telnet
' console and the RouterOS API, so that MikroTikAid can be run and tested with no router.
'
'   RouterStandIn [--address 127.0.0.1] [--telnet-port 23] [--api-port 8728] [--password ""]
'                 [--airwaves file.json] [--version 6.48.1]
'
' It stops on Ctrl-C or when killed.

Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Listens for the console and the API on one address and runs a session a connection.
''' </summary>
Public Class Server
    Public Router As Router
    Private m_Listeners As New List(Of TcpListener)
    Private m_Clients As New List(Of TcpClient)

    Public Sub New(router As Router)
        Me.Router = router
    End Sub

    Public Sub Start(address As String, telnetPort As Integer, apiPort As Integer)
        Router.Address = address
        Listen(address, telnetPort, Sub(client) Call New ConsoleSession(Router, client).Run())
        Listen(address, apiPort, Sub(client) Call New ApiSession(Router, client).Run())
    End Sub

    Private Sub Listen(address As String, port As Integer, session As Action(Of TcpClient))
        Dim listener As New TcpListener(IPAddress.Parse(address), port)
        listener.Start()
        m_Listeners.Add(listener)
        Dim accept As New Thread(Sub()
                                     Try
                                         Do
                                             Dim client As TcpClient = listener.AcceptTcpClient()
                                             SyncLock m_Clients
                                                 m_Clients.Add(client)
                                             End SyncLock
                                             Dim worker As New Thread(Sub() session(client))
                                             worker.IsBackground = True
                                             worker.Start()
                                         Loop
                                     Catch ex As SocketException
                                     End Try
                                 End Sub)
        accept.IsBackground = True
        accept.Start()
    End Sub

    ''' <summary>
    ''' Stops listening and closes the sessions, as a router that goes away.
    ''' </summary>
    Public Sub [Stop]()
        For Each listener As TcpListener In m_Listeners
            listener.Stop()
        Next
        SyncLock m_Clients
            m_Clients.ForEach(Sub(client) client.Close())
        End SyncLock
    End Sub
End Class

Module Program
    Sub Main(args As String())
        Dim options As New Dictionary(Of String, String) From {
            {"--address", "127.0.0.1"}, {"--telnet-port", "23"}, {"--api-port", "8728"},
            {"--password", ""}, {"--airwaves", ""}, {"--version", "6.48.1"}}
        For i As Integer = 0 To args.Length - 2 Step 2
            options(args(i)) = args(i + 1)
        Next
        Dim router As New Router(options("--version"))
        router.Password = options("--password")
        If options("--airwaves") <> "" Then router.LoadAirwaves(options("--airwaves"))
        Call New Server(router).Start(options("--address"), CInt(options("--telnet-port")), CInt(options("--api-port")))
        Console.WriteLine("Router stand-in listening on " & options("--address") & ", telnet " &
                          options("--telnet-port") & ", API " & options("--api-port"))
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module

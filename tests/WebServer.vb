Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' A web server on 127.0.0.1 port 80 for one test, with host names for it in the machine's hosts
''' file while it runs. A page is served by its host and path; a host may redirect elsewhere.
''' </summary>
Public Class WebServer
    Implements IDisposable

    Private Const HostsFile As String = "/etc/hosts"
    Private Const Mark As String = " # MikroTikAid tests"
    Public Pages As New Dictionary(Of String, String)
    Public Redirects As New Dictionary(Of String, String)
    Private m_Listener As New TcpListener(IPAddress.Loopback, 80)

    Public Sub New(ParamArray hosts() As String)
        File.AppendAllLines(HostsFile, hosts.Select(Function(host) "127.0.0.1 " & host & Mark))
        m_Listener.Start()
        Dim accept As New Thread(Sub()
                                     Try
                                         Do
                                             Serve(m_Listener.AcceptTcpClient())
                                         Loop
                                     Catch ex As SocketException
                                     End Try
                                 End Sub)
        accept.IsBackground = True
        accept.Start()
    End Sub

    Private Sub Serve(client As TcpClient)
        Using client
            Dim reader As New StreamReader(client.GetStream)
            Dim path As String = Uri.UnescapeDataString(reader.ReadLine().Split(" "c)(1))
            Dim host As String = ""
            Dim line As String = reader.ReadLine()
            While Not String.IsNullOrEmpty(line)
                If line.StartsWith("Host:", StringComparison.OrdinalIgnoreCase) Then host = line.Substring(5).Trim.Split(":"c)(0)
                line = reader.ReadLine()
            End While
            Dim status As String = "404 Not Found"
            Dim headers As String = ""
            Dim body As String = ""
            If Redirects.ContainsKey(host) Then
                status = "302 Found"
                headers = "Location: " & Redirects(host) & vbCrLf
            ElseIf Pages.ContainsKey(host & path) Then
                status = "200 OK"
                body = Pages(host & path)
            End If
            Dim bytes As Byte() = Encoding.UTF8.GetBytes("HTTP/1.1 " & status & vbCrLf & headers & "Content-Length: " &
                                                         Encoding.UTF8.GetByteCount(body) & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & body)
            client.GetStream.Write(bytes, 0, bytes.Length)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Listener.Stop()
        File.WriteAllLines(HostsFile, File.ReadAllLines(HostsFile).Where(Function(line) Not line.EndsWith(Mark)))
    End Sub
End Class

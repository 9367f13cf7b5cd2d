Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

''' <summary>
''' A web server on 127.0.0.1 port 80 for one test, with host names for it in the machine's hosts
''' file while it runs. A page is served by its host and path; a host may redirect elsewhere. On
''' port 443 it serves over TLS, with a certificate for its hosts that Mono trusts while it runs.
''' </summary>
Public Class WebServer
    Implements IDisposable

    ''' <summary>
    ''' Lines are appended here on start and filtered out again on Dispose, so the test process
    ''' needs write access to this file.
    ''' </summary>
    Private Const HostsFile As String = "/etc/hosts"
    ''' <summary>
    ''' Dispose removes every hosts line that ends with this mark, so the mark must stay unique to
    ''' these lines.
    ''' </summary>
    Private Const Mark As String = " # MikroTikAid tests"
    Public Pages As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keyed by host alone and checked before Pages, so a redirected host serves none of its pages.
    ''' The value becomes the Location header.
    ''' </summary>
    Public Redirects As New Dictionary(Of String, String)
    Private m_Listener As TcpListener
    ''' <summary>
    ''' Set only for port 443. When it is set, every connection is served over TLS.
    ''' </summary>
    Private m_Certificate As X509Certificate2
    Private m_Trusted As String

    Public Sub New(ParamArray hosts() As String)
        Me.New(80, hosts)
    End Sub

    Public Sub New(port As Integer, ParamArray hosts() As String)
        File.AppendAllLines(HostsFile, hosts.Select(Function(host) "127.0.0.1 " & host & Mark))
        ' Only port 443 gets a certificate. Trust needs at least one host, since it names the
        ' certificate after hosts(0).
        If port = 443 Then Trust(hosts)
        m_Listener = New TcpListener(IPAddress.Loopback, port)
        m_Listener.Start()
        ' One background thread accepts clients and serves them one after another. Listener.Stop
        ' in Dispose makes the blocked accept throw SocketException, which ends the loop.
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

    ''' <summary>
    ''' Makes a certificate for the hosts with openssl and puts it where Mono's TLS finds the roots
    ''' it trusts: a folder of files named by their subject hash.
    ''' </summary>
    Private Sub Trust(hosts() As String)
        Dim folder As String = Path.Combine(Path.GetTempPath, "MikroTikAid-tests")
        Dim roots As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), ".mono", "new-certs", "Trust")
        Directory.CreateDirectory(folder)
        Directory.CreateDirectory(roots)
        ' The script makes a one-day self-signed certificate for all hosts with an unencrypted
        ' key. It packs both into cert.pfx under an empty password, and its last command prints
        ' the certificate's subject hash.
        Dim script As String = "cd " & folder & " && openssl req -x509 -newkey rsa:2048 -nodes -days 1 -subj /CN=" & hosts(0) &
            " -addext subjectAltName=" & String.Join(",", hosts.Select(Function(host) "DNS:" & host)) & " -keyout key.pem -out cert.pem 2>/dev/null" &
            " && openssl pkcs12 -export -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 -passout pass: -inkey key.pem -in cert.pem -out cert.pfx" &
            " && openssl x509 -hash -noout -in cert.pem"
        Using make As Process = Process.Start(New ProcessStartInfo("sh", "-c """ & script & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' Output is read to its end before WaitForExit. The printed hash plus .0 names the
            ' copy in the roots folder.
            m_Trusted = Path.Combine(roots, make.StandardOutput.ReadToEnd.Trim & ".0")
            make.WaitForExit()
        End Using
        ' The empty password matches -passout pass: in the script.
        m_Certificate = New X509Certificate2(Path.Combine(folder, "cert.pfx"), "")
        File.Copy(Path.Combine(folder, "cert.pem"), m_Trusted, True)
    End Sub

    Private Sub Serve(client As TcpClient)
        Using client
            Dim stream As Stream = client.GetStream
            If m_Certificate IsNot Nothing Then
                Dim secure As New SslStream(stream)
                secure.AuthenticateAsServer(m_Certificate)
                stream = secure
            End If
            Dim reader As New StreamReader(stream)
            ' The request line GET /a%20b HTTP/1.1 splits on blanks to /a%20b, which unescapes to
            ' /a b.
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
            ' Content-Length counts UTF-8 bytes, not characters, and Connection: close means one
            ' request per connection. A body of hi gives Content-Length: 2.
            Dim bytes As Byte() = Encoding.UTF8.GetBytes("HTTP/1.1 " & status & vbCrLf & headers & "Content-Length: " &
                                                         Encoding.UTF8.GetByteCount(body) & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & body)
            stream.Write(bytes, 0, bytes.Length)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Listener.Stop()
        ' Only a certificate copied by Trust is deleted. The hosts file is then rewritten without
        ' the marked lines.
        If m_Trusted IsNot Nothing Then File.Delete(m_Trusted)
        File.WriteAllLines(HostsFile, File.ReadAllLines(HostsFile).Where(Function(line) Not line.EndsWith(Mark)))
    End Sub
End Class

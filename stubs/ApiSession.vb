' Stand-in for a MikroTik router: its RouterOS API on TCP, one session a connection. A word is
' sent with its length before it (1 to 5 bytes), a sentence ends with an empty word.

Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Serves one RouterOS API connection on its own thread. ReadSentence decodes length-prefixed words
''' up to the empty word that ends a sentence. Answer checks the login, splits the =attribute and
''' ?query words, and passes the command to the shared Router, and Sentence encodes each reply. The
''' session ends when the peer closes the link or any read or write throws.
''' </summary>
Public Class ApiSession
    Private m_Router As Router
    Private m_Client As TcpClient
    Private m_Stream As NetworkStream
    Private m_LoggedIn As Boolean = False

    Public Sub New(router As Router, client As TcpClient)
        m_Router = router
        m_Client = client
        m_Stream = client.GetStream
    End Sub

    Public Sub Run()
        Try
            Do
                Dim words As List(Of String) = ReadSentence()
                If words Is Nothing Then Exit Do
                If words.Count > 0 Then Answer(words)
            Loop
        Catch ex As Exception
        Finally
            m_Client.Close()
        End Try
    End Sub

    Private Sub Answer(words As List(Of String))
        Dim values As New Dictionary(Of String, String)
        Dim query As New Dictionary(Of String, String)
        For Each word As String In words.Skip(1)
            Dim equals As Integer = word.IndexOf("=", 1)
            ' This stub drops a query word without "=", which RouterOS reads as a test that the
            ' property exists. It also ignores a .tag word, so its replies carry no .tag, unlike
            ' RouterOS, which echoes the tag in every reply to that command.
            If equals = -1 Then Continue For
            If word.StartsWith("=") Then values(word.Substring(1, equals - 1)) = word.Substring(equals + 1)
            If word.StartsWith("?") Then query(word.Substring(1, equals - 1)) = word.Substring(equals + 1)
        Next
        If words(0) = "/login" Then
            m_LoggedIn = values.ContainsKey("name") AndAlso values("name") = m_Router.User AndAlso
                         values.ContainsKey("password") AndAlso values("password") = m_Router.Password
            If Not m_LoggedIn Then Sentence("!trap", "=message=invalid user name or password (6)")
            Sentence("!done")
            Return
        End If
        If Not m_LoggedIn Then
            Sentence("!trap", "=message=not logged in")
            Sentence("!done")
            Return
        End If

        Dim path As String() = words(0).Trim("/"c).Split("/"c)
        Dim menu As String = String.Join(" ", path.Take(path.Length - 1))
        Dim verb As String = path.Last
        Dim target As String = ""
        Dim proplist As String() = Nothing
        If values.ContainsKey(".proplist") Then proplist = values(".proplist").Split(","c)
        For Each name As String In {".id", "interface", "numbers"}
            If values.ContainsKey(name) And target = "" And (name <> "interface" Or verb = "monitor-traffic") Then
                target = values(name)
                values.Remove(name)
            End If
        Next
        If menu = "interface wireless" And verb = "scan" Then
            For Each ap As AccessPoint In m_Router.Scan(values)
                Sentence("!re", "=address=" & ap.Mac, "=ssid=" & ap.Ssid, "=channel=" & ap.Channel,
                         "=sig=" & ap.Signal, "=nf=" & (ap.Signal - ap.Snr), "=snr=" & ap.Snr,
                         "=radio-name=" & ap.Mac.Replace(":", ""), "=privacy=" & If(ap.Key = "", "false", "true"))
            Next
            Sentence("!done")
            Return
        End If
        For Each name As String In {".proplist", "once"}
            If verb <> "set" And verb <> "add" Then values.Remove(name)
        Next

        Dim reply As Reply = m_Router.Run(menu, verb, target, values, query)
        If reply.Error <> "" Then
            Sentence("!trap", "=message=" & reply.Error)
        Else
            For Each item As Dictionary(Of String, String) In reply.Items
                Dim row As New List(Of String) From {"!re"}
                For Each pair As KeyValuePair(Of String, String) In item
                    If proplist Is Nothing OrElse proplist.Contains(pair.Key) Then row.Add("=" & pair.Key & "=" & pair.Value)
                Next
                Sentence(row.ToArray)
            Next
        End If
        Sentence("!done")
    End Sub

    Private Sub Sentence(ParamArray words() As String)
        Dim data As New List(Of Byte)
        For Each word As String In words
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(word)
            Dim length As Integer = bytes.Length
            If length < &H80 Then
                data.Add(CByte(length))
            ElseIf length < &H4000 Then
                data.Add(CByte((length >> 8) Or &H80))
                data.Add(CByte(length And &HFF))
            Else
                data.Add(CByte((length >> 16) Or &HC0))
                data.Add(CByte((length >> 8) And &HFF))
                data.Add(CByte(length And &HFF))
            End If
            data.AddRange(bytes)
        Next
        data.Add(0)
        m_Stream.Write(data.ToArray, 0, data.Count)
    End Sub

    ''' <summary>
    ''' Reads the words of one sentence; Nothing when the link closes.
    ''' </summary>
    Private Function ReadSentence() As List(Of String)
        Dim words As New List(Of String)
        Do
            Dim first As Integer = m_Stream.ReadByte()
            If first = -1 Then Return Nothing
            Dim length As Integer
            If (first And &H80) = 0 Then
                length = first
            ElseIf (first And &HC0) = &H80 Then
                length = ((first And &H3F) << 8) Or m_Stream.ReadByte()
            ElseIf (first And &HE0) = &HC0 Then
                length = ((first And &H1F) << 16) Or (m_Stream.ReadByte() << 8) Or m_Stream.ReadByte()
            ElseIf (first And &HF0) = &HE0 Then
                length = ((first And &HF) << 24) Or (m_Stream.ReadByte() << 16) Or (m_Stream.ReadByte() << 8) Or m_Stream.ReadByte()
            Else
                length = (m_Stream.ReadByte() << 24) Or (m_Stream.ReadByte() << 16) Or (m_Stream.ReadByte() << 8) Or m_Stream.ReadByte()
            End If
            If length = 0 Then Return words
            Dim bytes(length - 1) As Byte
            Dim count As Integer = 0
            While count < length
                Dim size As Integer = m_Stream.Read(bytes, count, length - count)
                If size = 0 Then Return Nothing
                count += size
            End While
            words.Add(Encoding.UTF8.GetString(bytes))
        Loop
    End Function
End Class

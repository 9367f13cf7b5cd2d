' Stand-in for a MikroTik router: its telnet console (RouterOS CLI), one session a connection.

Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Serves one telnet console connection on its own thread: a login loop, then a command loop.
''' Execute splits each line into menu words, a verb and name=value pairs, runs it through the
''' shared Router and formats the reply as RouterOS listings. ReadLine strips telnet option
''' sequences and takes CR LF or CR NUL as a single line end.
''' </summary>
Public Class ConsoleSession
    Private Const IAC As Integer = 255
    Private ReadOnly m_Verbs As String() = {"print", "set", "add", "remove", "enable", "disable", "monitor", "monitor-traffic", "scan", "flush"}
    Private ReadOnly m_Flagged As String() = {"interface wireless", "interface pptp-client", "interface sstp-client", "interface wireless connect-list", "ip dhcp-client"}
    Private ReadOnly m_Basic As String() = {"name", "mtu", "mac-address", "mode", "ssid", "band", "scan-list"}
    Private m_Router As Router
    Private m_Client As TcpClient
    Private m_Stream As NetworkStream
    Private m_LastCr As Boolean = False

    Public Sub New(router As Router, client As TcpClient)
        m_Router = router
        m_Client = client
        m_Stream = client.GetStream
    End Sub

    Public Sub Run()
        Try
            Do
                Write("Login: ")
                Dim user As String = ReadLine()
                If user Is Nothing Then Return
                Write(user & vbCrLf & "Password: ")
                Dim password As String = ReadLine()
                If password Is Nothing Then Return
                Write(vbCrLf)
                If user = m_Router.User And password = m_Router.Password Then Exit Do
                Write("Login failed, incorrect username or password" & vbCrLf & vbCrLf)
            Loop
            ' This stub prints a one-line banner, where RouterOS prints its large MikroTik logo
            ' and licence lines.
            Write(vbCrLf & vbCrLf & "  MikroTik RouterOS " & m_Router.Find("system package", "system")("version") &
                  " (stand-in)" & vbCrLf & vbCrLf & Prompt())
            Do
                Dim line As String = ReadLine()
                If line Is Nothing OrElse line.Trim = "quit" Then Exit Do
                ' This stub echoes the whole line only once Enter arrives, unlike RouterOS, which
                ' echoes and edits each keystroke as it is typed.
                Write(line & vbCrLf)
                If line.Trim <> "" Then Write(Execute(line.Trim))
                Write(Prompt())
            Loop
        Catch ex As Exception
        Finally
            m_Client.Close()
        End Try
    End Sub

    Private Function Prompt() As String
        Return "[" & m_Router.User & "@MikroTik] > "
    End Function

    ''' <summary>
    ''' Runs one command line and gives its output, each line ending in CR LF.
    ''' </summary>
    Private Function Execute(line As String) As String
        Dim words As List(Of String) = SplitWords(line)
        Dim verbAt As Integer = words.FindIndex(Function(word) m_Verbs.Contains(word))
        If verbAt < 1 Then Return "bad command name " & words(0) & vbCrLf
        ' This stub keeps a leading slash, so "/ip dns print" gives the menu "/ip dns" and fails
        ' with bad command name, unlike RouterOS, which accepts such absolute paths.
        Dim menu As String = String.Join(" ", words.Take(verbAt))
        Dim verb As String = words(verbAt)
        Dim target As String = ""
        Dim values As New Dictionary(Of String, String)
        Dim query As Dictionary(Of String, String) = Nothing
        Dim flags As New List(Of String)
        For Each word As String In words.Skip(verbAt + 1)
            If word = "where" Then
                query = New Dictionary(Of String, String)
            ElseIf word.Contains("=") Then
                Dim name As String = word.Substring(0, word.IndexOf("="))
                Dim value As String = word.Substring(word.IndexOf("=") + 1)
                If query IsNot Nothing Then
                    query(name) = value
                ElseIf name = "from" Then
                    target = value
                Else
                    values(name) = value
                End If
            ElseIf target = "" And verb <> "print" Then
                target = word
            Else
                flags.Add(word)
            End If
        Next
        If menu = "interface wireless" And verb = "scan" Then Return Scan(values)
        If menu = "ip dhcp-client" Then target = ""
        Dim reply As Reply = m_Router.Run(menu, verb, target, values, query)
        If reply.Error <> "" Then Return reply.Error & vbCrLf
        If verb <> "print" And reply.Items.Count = 0 Then Return ""

        Dim text As New StringBuilder
        If verb <> "print" Or menu = "ip dns" Or menu = "system health" Or menu = "interface wireless security-profiles" Then
            Dim width As Integer = reply.Items(0).Keys.Max(Function(key) key.Length)
            For Each pair As KeyValuePair(Of String, String) In reply.Items(0)
                If pair.Key = ".id" Then Continue For
                Dim value As String = Units(pair.Key, pair.Value)
                If value.Contains(" ") Then value = Quote("", value)
                text.Append((pair.Key & ": ").PadLeft(width + 2) & value & vbCrLf)
            Next
        ElseIf menu = "system package" Then
            text.Append("Flags: X - disabled" & vbCrLf & " #   NAME                 VERSION" & vbCrLf)
            For i As Integer = 0 To reply.Items.Count - 1
                text.Append(i.ToString.PadLeft(2) & "   " & reply.Items(i)("name").PadRight(21) & reply.Items(i)("version") & vbCrLf)
            Next
        ElseIf menu = "log" Then
            For Each item As Dictionary(Of String, String) In reply.Items
                text.Append(item("time") & " " & item("topics") & " " & item("message") & vbCrLf)
            Next
        Else
            Dim flagged As Boolean = m_Flagged.Contains(menu) And Not flags.Contains("terse")
            If flagged Then text.Append("Flags: X - disabled, R - running" & vbCrLf)
            For i As Integer = 0 To reply.Items.Count - 1
                Dim item As Dictionary(Of String, String) = reply.Items(i)
                text.Append(i.ToString.PadLeft(2) & " ")
                If flagged Then
                    text.Append(If(item.ContainsKey("disabled") AndAlso item("disabled") = "true", "X", " "))
                    text.Append(If(item.ContainsKey("running") AndAlso item("running") = "true", "R", " ") & " ")
                End If
                For Each pair As KeyValuePair(Of String, String) In item
                    If pair.Key = ".id" Or (flagged And (pair.Key = "disabled" Or pair.Key = "running")) Then Continue For
                    If menu = "interface wireless" And Not flags.Contains("advanced") And Not m_Basic.Contains(pair.Key) Then Continue For
                    text.Append(pair.Key & "=" & If(flagged, Quote(pair.Key, pair.Value), Quote("", pair.Value)) & " ")
                Next
                text.Append(vbCrLf)
            Next
            If reply.Items.Count = 0 Then Return text.ToString
        End If
        Return text.Append(vbCrLf).ToString
    End Function

    ''' <summary>
    ''' Scans and gives the table of the access points heard, P in the flag columns for those with
    ''' a key.
    ''' </summary>
    Private Function Scan(values As Dictionary(Of String, String)) As String
        Dim text As New StringBuilder
        text.Append("Flags: A - active, P - privacy, R - routeros-network, N - nstreme, T - tdma, W - wds, B - bridge" & vbCrLf)
        text.Append("       " & "ADDRESS".PadRight(18) & "SSID".PadRight(33) & "CHANNEL".PadRight(21) &
                    "SIG".PadRight(6) & "NF".PadRight(3) & "SNR".PadRight(4) & "RADIO-NAME" & vbCrLf)
        For Each ap As AccessPoint In m_Router.Scan(values)
            text.Append(" A  " & If(ap.Key = "", " ", "P") & "  " & ap.Mac.PadRight(18) & ap.Ssid.PadRight(33) &
                        ap.Channel.PadRight(21) & ap.Signal.ToString.PadRight(4) & (ap.Signal - ap.Snr).ToString.PadRight(5) &
                        ap.Snr.ToString.PadRight(4) & ap.Mac.Replace(":", "") & vbCrLf)
        Next
        Return text.Append(vbCrLf).ToString
    End Function

    ''' <summary>
    ''' The console shows a rate in bits with its unit, as 364.8kbps.
    ''' </summary>
    Private Function Units(name As String, value As String) As String
        If Not name.EndsWith("bits-per-second") Then Return value
        Dim bits As Double = CDbl(value)
        If bits >= 1000000 Then Return (bits / 1000000).ToString("0.#") & "Mbps"
        If bits >= 1000 Then Return (bits / 1000).ToString("0.#") & "kbps"
        Return value & "bps"
    End Function

    ''' <summary>
    ''' Quotes a value that needs it; the flagged listings quote names and SSIDs always.
    ''' </summary>
    Private Function Quote(name As String, value As String) As String
        If value = "" Or value.IndexOfAny(" ;$?[]{}""".ToCharArray) <> -1 Or {"name", "ssid", "user", "password"}.Contains(name) Then
            Return """" & value.Replace("\", "\\").Replace("""", "\""") & """"
        End If
        Return value
    End Function

    ''' <summary>
    ''' Splits a command line at blanks, taking quoted text as one piece without its quotes and a
    ''' backslash as escaping the character after it.
    ''' </summary>
    Private Function SplitWords(line As String) As List(Of String)
        Dim words As New List(Of String)
        Dim word As New StringBuilder
        Dim quoted As Boolean = False
        Dim started As Boolean = False
        Dim i As Integer = 0
        While i < line.Length
            Dim c As Char = line(i)
            If c = "\"c And i + 1 < line.Length Then
                i += 1
                word.Append(line(i))
                started = True
            ElseIf c = """"c Then
                quoted = Not quoted
                started = True
            ElseIf c = " "c And Not quoted Then
                If started Then words.Add(word.ToString)
                word.Clear()
                started = False
            Else
                word.Append(c)
                started = True
            End If
            i += 1
        End While
        If started Then words.Add(word.ToString)
        Return words
    End Function

    ''' <summary>
    ''' Reads one line, leaving out telnet option sequences; Nothing when the link closes.
    ''' </summary>
    Private Function ReadLine() As String
        Dim bytes As New List(Of Byte)
        Do
            Dim value As Integer = m_Stream.ReadByte()
            If value = -1 Then Return Nothing
            If value = IAC Then
                Dim command As Integer = m_Stream.ReadByte()
                If command = IAC Then
                    bytes.Add(IAC)
                ElseIf command = 250 Then
                    Do
                        value = m_Stream.ReadByte()
                        If value = -1 Then Return Nothing
                        If value = IAC AndAlso m_Stream.ReadByte() = 240 Then Exit Do
                    Loop
                ElseIf command >= 251 Then
                    m_Stream.ReadByte()
                End If
            ElseIf (value = 10 Or value = 0) And m_LastCr And bytes.Count = 0 Then
                m_LastCr = False
            ElseIf value = 13 Or value = 10 Then
                m_LastCr = (value = 13)
                Return Encoding.UTF8.GetString(bytes.ToArray)
            ElseIf value <> 0 Then
                bytes.Add(CByte(value))
            End If
        Loop
    End Function

    Private Sub Write(text As String)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(text)
        m_Stream.Write(bytes, 0, bytes.Length)
    End Sub
End Class

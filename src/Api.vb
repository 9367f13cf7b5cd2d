Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text

Namespace Common

    ''' <summary>
    ''' A RouterOS API client on TCP port 8728. A sentence is a list of words, each sent with its
    ''' length before it, and ends with an empty word. Read gives each reply sentence as one string,
    ''' its words joined as they came, for example "!re=.id=*1=name=wlan1".
    ''' </summary>
    Public Class Api
        Private Const m_Port As Integer = 8728
        Private Const m_Timeout As Integer = 60000
        Private m_Client As TcpClient
        Private m_Stream As NetworkStream
        Private m_Error As String = ""

        Public Function Open(address As String) As Boolean
            Close()
            Try
                m_Client = TcpOpen(address, m_Port)
                m_Client.ReceiveTimeout = m_Timeout
                m_Stream = m_Client.GetStream
                Return True
            Catch ex As Exception
                m_Error = "Api - Open - " & address & " - " & ex.Message
                Close()
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Sends the name and password. Where the reply holds =ret= (RouterOS before 6.43), the
        ''' MD5 challenge is answered.
        ''' </summary>
        Public Function Login(user As String, password As String) As Boolean
            Dim reply As List(Of String)
            Send("/login", False)
            Send("=name=" & user, False)
            Send("=password=" & password, True)
            reply = Read()
            Dim challenge As String = ""
            If LoginTrap(reply) Then Return False
            For Each line As String In reply
                GetValue(line, "ret", challenge)
            Next
            If challenge = "" Then Return True

            Dim data As New List(Of Byte)
            data.Add(0)
            data.AddRange(Encoding.UTF8.GetBytes(password))
            For i As Integer = 0 To challenge.Length - 2 Step 2
                data.Add(Convert.ToByte(challenge.Substring(i, 2), 16))
            Next
            Dim hash As Byte() = MD5.Create.ComputeHash(data.ToArray)
            Send("/login", False)
            Send("=name=" & user, False)
            Send("=response=00" & BitConverter.ToString(hash).Replace("-", "").ToLower, True)
            Return Not LoginTrap(Read())
        End Function

        Private Function LoginTrap(reply As List(Of String)) As Boolean
            For Each line As String In reply
                If line.StartsWith("!trap") Or line.StartsWith("!fatal") Then
                    Dim message As String = line
                    GetValue(line, "message", message)
                    m_Error = "Api - Login - " & message
                    Return True
                End If
            Next
            Return False
        End Function

        Public Function GetError() As String
            Return m_Error
        End Function

        Public Sub Close()
            If m_Client IsNot Nothing Then m_Client.Close()
            m_Client = Nothing
            m_Stream = Nothing
        End Sub

        ''' <summary>
        ''' Sends one word; the last word of a sentence is followed by the empty word.
        ''' </summary>
        Public Sub Send(word As String, last As Boolean)
            Dim data As New List(Of Byte)
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(word)
            data.AddRange(EncodeLength(bytes.Length))
            data.AddRange(bytes)
            If last Then data.Add(0)
            Try
                m_Stream.Write(data.ToArray, 0, data.Count)
            Catch ex As Exception
                m_Error = "Api - Send - " & ex.Message
            End Try
        End Sub

        ''' <summary>
        ''' Reads the reply sentences up to and including !done (or !fatal). A link that fails
        ''' gives a !trap sentence with the error, so callers stop as on any trap.
        ''' </summary>
        Public Function Read() As List(Of String)
            Dim sentences As New List(Of String)
            Try
                Do
                    Dim sentence As New StringBuilder
                    Do
                        Dim word As String = ReadWord()
                        If word = "" Then Exit Do
                        sentence.Append(word)
                    Loop
                    If sentence.Length > 0 Then sentences.Add(sentence.ToString)
                    If sentence.ToString.StartsWith("!done") Or sentence.ToString.StartsWith("!fatal") Then Exit Do
                Loop
            Catch ex As Exception
                m_Error = "Api - Read - " & ex.Message
                sentences.Add("!trap=message=" & m_Error)
            End Try
            Return sentences
        End Function

        ''' <summary>
        ''' Finds =label= in a reply line and gives the text after it, up to the next "=".
        ''' </summary>
        Public Function GetValue(line As String, label As String, ByRef value As String) As Boolean
            Dim find As String = "=" & label & "="
            Dim position As Integer = line.IndexOf(find)
            If position = -1 Then Return False
            position += find.Length
            Dim last As Integer = line.IndexOf("=", position)
            If last = -1 Then last = line.Length
            value = line.Substring(position, last - position)
            Return True
        End Function

        Private Function ReadWord() As String
            Dim length As Long = ReadByte()
            If (length And &H80) = 0 Then
            ElseIf (length And &HC0) = &H80 Then
                length = ((length And &H3F) << 8) Or ReadByte()
            ElseIf (length And &HE0) = &HC0 Then
                length = ((length And &H1F) << 16) Or (ReadByte() << 8) Or ReadByte()
            ElseIf (length And &HF0) = &HE0 Then
                length = ((length And &HF) << 24) Or (ReadByte() << 16) Or (ReadByte() << 8) Or ReadByte()
            Else
                length = (ReadByte() << 24) Or (ReadByte() << 16) Or (ReadByte() << 8) Or ReadByte()
            End If
            Dim bytes(CInt(length) - 1) As Byte
            Dim count As Integer = 0
            While count < length
                Dim size As Integer = m_Stream.Read(bytes, count, CInt(length) - count)
                If size = 0 Then Throw New SocketException(SocketError.ConnectionReset)
                count += size
            End While
            Return Encoding.UTF8.GetString(bytes)
        End Function

        Private Function ReadByte() As Long
            Dim value As Integer = m_Stream.ReadByte()
            If value = -1 Then Throw New SocketException(SocketError.ConnectionReset)
            Return value
        End Function

        Private Function EncodeLength(length As Integer) As Byte()
            If length < &H80 Then
                Return New Byte() {CByte(length)}
            ElseIf length < &H4000 Then
                Return New Byte() {CByte((length >> 8) Or &H80), CByte(length And &HFF)}
            ElseIf length < &H200000 Then
                Return New Byte() {CByte((length >> 16) Or &HC0), CByte((length >> 8) And &HFF), CByte(length And &HFF)}
            ElseIf length < &H10000000 Then
                Return New Byte() {CByte((length >> 24) Or &HE0), CByte((length >> 16) And &HFF), CByte((length >> 8) And &HFF), CByte(length And &HFF)}
            End If
            Return New Byte() {&HF0, CByte((length >> 24) And &HFF), CByte((length >> 16) And &HFF), CByte((length >> 8) And &HFF), CByte(length And &HFF)}
        End Function
    End Class

End Namespace

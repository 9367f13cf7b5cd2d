Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace General

    ''' <summary>
    ''' A telnet client for the router's console. Received text is kept with CR and the telnet
    ''' option bytes taken out; the server's option requests are answered as they come.
    ''' </summary>
    Public Class Telnet
        Private Const IAC As Byte = 255
        Private Const DONT As Byte = 254
        Private Const [DO] As Byte = 253
        Private Const WONT As Byte = 252
        Private Const WILL As Byte = 251
        Private Const SB As Byte = 250
        Private Const SE As Byte = 240
        Private Const NAWS As Byte = 31
        Private Const m_Timeout As Integer = 60000

        Private m_Client As TcpClient
        Private m_Stream As NetworkStream
        Private m_Buffer As New StringBuilder
        Private m_Decoder As Decoder = Encoding.UTF8.GetDecoder
        Private m_Error As String = ""
        Private m_Command As Byte = 0
        Private m_State As Integer = 0
        Private m_Naws As Boolean = False

        Public Function Open(address As String, port As Integer) As Boolean
            Close()
            Try
                m_Client = TcpOpen(address, port)
                m_Stream = m_Client.GetStream
                Return True
            Catch ex As Exception
                m_Error = "Telnet - Open - " & address & " - " & ex.Message
                Close()
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Answers the Login and Password prompts, then waits for the router's answer and leaves it
        ''' unread. The router asking for the login again means the login failed.
        ''' </summary>
        Public Function Login(user As String, password As String) As Boolean
            Try
                If Not Read("Login: ").EndsWith("Login: ") Then
                    m_Error = "Telnet - Login - No Login Prompt"
                    Return False
                End If
                WriteLine(user)
                If Not Read("Password: ").EndsWith("Password: ") Then
                    m_Error = "Telnet - Login - No Password Prompt"
                    Return False
                End If
            Catch ex As SocketException
                m_Error = "Telnet - Login - " & ex.Message
                Return False
            End Try
            WriteLine(password)
            Dim deadline As Date = Now.AddMilliseconds(m_Timeout)
            Do
                Dim text As String = m_Buffer.ToString
                If text.Contains("Login: ") Then
                    m_Error = "Telnet - Login - " & text.Substring(0, text.IndexOf("Login: ")).Trim
                    Return False
                End If
                If text.Contains("] > ") Then Return True
                If Now > deadline Or Not Receive(100) Then
                    m_Error = "Telnet - Login - No Answer"
                    Return False
                End If
            Loop
        End Function

        Public Function GetError() As String
            Return m_Error
        End Function

        Public Sub Close()
            If m_Client IsNot Nothing Then m_Client.Close()
            m_Client = Nothing
            m_Stream = Nothing
            m_Buffer.Clear()
            m_State = 0
            m_Naws = False
        End Sub

        Public Function DataAvailable() As Boolean
            Receive(0)
            Return m_Buffer.Length > 0
        End Function

        ''' <summary>
        ''' Gives the text up to and including the terminator. Past the wait it gives what it has;
        ''' a link that closes before the terminator throws, as the API's reads fail.
        ''' </summary>
        Public Function Read(terminator As String) As String
            Dim deadline As Date = Now.AddMilliseconds(m_Timeout)
            Dim position As Integer = m_Buffer.ToString.IndexOf(terminator)
            Dim open As Boolean = True
            While position = -1 AndAlso Now < deadline AndAlso open
                open = Receive(100)
                position = m_Buffer.ToString.IndexOf(terminator)
            End While
            If Not open AndAlso position = -1 Then Throw New SocketException(SocketError.ConnectionReset)
            Dim length As Integer = m_Buffer.Length
            If position <> -1 Then length = position + terminator.Length
            Dim text As String = m_Buffer.ToString(0, length)
            m_Buffer.Remove(0, length)
            Return text
        End Function

        Public Sub WriteLine(text As String)
            Write(Encoding.UTF8.GetBytes(text & vbCrLf))
        End Sub

        ''' <summary>
        ''' Sends the window size (NAWS).
        ''' </summary>
        Public Sub SetWindow(width As Integer, height As Integer)
            If Not m_Naws Then Write(New Byte() {IAC, WILL, NAWS})
            m_Naws = True
            Write(New Byte() {IAC, SB, NAWS, CByte(width >> 8), CByte(width And &HFF),
                              CByte(height >> 8), CByte(height And &HFF), IAC, SE})
        End Sub

        ''' <summary>
        ''' Finds the label and gives what follows it, leading blanks skipped, up to a blank or the
        ''' line's end; a quoted value is given without its quotes.
        ''' </summary>
        Public Function GetValue(text As String, label As String, ByRef value As String) As Boolean
            Dim position As Integer = text.IndexOf(label)
            If position = -1 Then Return False
            position += label.Length
            While position < text.Length AndAlso text(position) = " "c
                position += 1
            End While
            Dim last As Integer
            If position < text.Length AndAlso text(position) = """"c Then
                position += 1
                last = text.IndexOf(""""c, position)
            Else
                last = text.IndexOfAny(New Char() {" "c, vbLf(0)}, position)
            End If
            If last = -1 Then last = text.Length
            value = text.Substring(position, last - position)
            Return True
        End Function

        Private Sub Write(data As Byte())
            Try
                m_Stream.Write(data, 0, data.Length)
            Catch ex As Exception
                m_Error = "Telnet - Write - " & ex.Message
            End Try
        End Sub

        ''' <summary>
        ''' Takes in what has arrived, waiting up to wait milliseconds for it. False when the link
        ''' is closed.
        ''' </summary>
        Private Function Receive(wait As Integer) As Boolean
            If m_Stream Is Nothing Then Return False
            Try
                If Not m_Client.Client.Poll(wait * 1000, SelectMode.SelectRead) Then Return True
                Dim bytes(4095) As Byte
                Dim count As Integer = m_Stream.Read(bytes, 0, bytes.Length)
                If count = 0 Then Return False
                Dim data As New List(Of Byte)
                For i As Integer = 0 To count - 1
                    Dim value As Byte = [Option](bytes(i))
                    If value <> 0 Then data.Add(value)
                Next
                Dim chars(data.Count) As Char
                count = m_Decoder.GetChars(data.ToArray, 0, data.Count, chars, 0)
                m_Buffer.Append(chars, 0, count)
                Return True
            Catch ex As Exception
                m_Error = "Telnet - Read - " & ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Gives the byte when it is text, or 0 when it is part of an option. DO is answered WILL
        ''' for NAWS and WONT otherwise; WILL is answered DONT, but for echo and suppress go ahead.
        ''' </summary>
        Private Function [Option](value As Byte) As Byte
            Select Case m_State
                Case 0
                    If value = IAC Then
                        m_State = 1
                        Return 0
                    End If
                    If value = 13 Then Return 0
                    Return value
                Case 1
                    m_Command = value
                    m_State = If(value = IAC, 0, If(value = SB, 3, If(value >= WILL, 2, 0)))
                    Return If(value = IAC, IAC, CByte(0))
                Case 2
                    m_State = 0
                    If m_Command = [DO] Then
                        If value = NAWS Then
                            If Not m_Naws Then Write(New Byte() {IAC, WILL, NAWS})
                            m_Naws = True
                        Else
                            Write(New Byte() {IAC, WONT, value})
                        End If
                    ElseIf m_Command = WILL Then
                        Write(New Byte() {IAC, If(value = 1 Or value = 3, [DO], DONT), value})
                    End If
                    Return 0
                Case 3
                    If value = IAC Then m_State = 4
                    Return 0
                Case Else
                    m_State = If(value = SE, 0, 3)
                    Return 0
            End Select
        End Function
    End Class

End Namespace

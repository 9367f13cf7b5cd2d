Imports System.IO
Imports System.Net.Sockets

Namespace Library

    Public Enum GridViewSortDirections
        StringAscending
        StringDescending
        NumericAscending
        NumericDescending
    End Enum

    ''' <summary>
    ''' Compares two grid rows for DataGridView.Sort. Each key added is a column and a direction;
    ''' rows compare on the first key, and on the next one only while they are equal.
    ''' </summary>
    Public Class GridViewSortCompare
        Implements IComparer

        Private m_Columns As New List(Of Integer)
        Private m_Directions As New List(Of GridViewSortDirections)

        Public Sub Add(column As Integer, direction As GridViewSortDirections)
            m_Columns.Add(column)
            m_Directions.Add(direction)
        End Sub

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim rowX As DataGridViewRow = CType(x, DataGridViewRow)
            Dim rowY As DataGridViewRow = CType(y, DataGridViewRow)
            Dim result As Integer

            For i As Integer = 0 To m_Columns.Count - 1
                Dim textX As String = CellText(rowX.Cells(m_Columns(i)))
                Dim textY As String = CellText(rowY.Cells(m_Columns(i)))
                Select Case m_Directions(i)
                    Case GridViewSortDirections.StringAscending
                        result = String.Compare(textX, textY)
                    Case GridViewSortDirections.StringDescending
                        result = String.Compare(textY, textX)
                    Case GridViewSortDirections.NumericAscending
                        result = Val(textX).CompareTo(Val(textY))
                    Case GridViewSortDirections.NumericDescending
                        result = Val(textY).CompareTo(Val(textX))
                End Select
                If result <> 0 Then Return result
            Next
            Return 0
        End Function

        Private Function CellText(cell As DataGridViewCell) As String
            If IsNothing(cell.Value) Then Return ""
            Return cell.Value.ToString
        End Function
    End Class

    Public Module GridView

        Public Sub GridViewSetText(cell As DataGridViewCell, text As String,
                                   Optional alignment As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft)
            cell.Value = text
            cell.Style.Alignment = alignment
        End Sub

        ''' <summary>
        ''' Adds a row whose cells hold "", so callers can read them with ToString.
        ''' </summary>
        Public Function GridViewAddRow(grid As DataGridView) As Integer
            Dim row As Integer = grid.Rows.Add()
            For Each cell As DataGridViewCell In grid.Rows(row).Cells
                cell.Value = ""
            Next
            Return row
        End Function

        ''' <summary>
        ''' Brings the form that owns the window forward.
        ''' </summary>
        Public Function SetForegroundWindow(handle As IntPtr) As Boolean
            Dim control As Control = Control.FromHandle(handle)
            If IsNothing(control) Then Return False
            Dim form As Form = control.FindForm
            form.Activate()
            form.BringToFront()
            Return True
        End Function

    End Module

    Public Module Network

        ''' <summary>
        ''' Opens a TCP connection, waiting at most five seconds for the other end to answer.
        ''' </summary>
        Public Function TcpOpen(address As String, port As Integer) As TcpClient
            Dim client As New TcpClient
            Try
                Dim connect As IAsyncResult = client.BeginConnect(address, port, Nothing, Nothing)
                If Not connect.AsyncWaitHandle.WaitOne(5000) Then Throw New TimeoutException("No Answer")
                client.EndConnect(connect)
                Return client
            Catch
                client.Close()
                Throw
            End Try
        End Function

    End Module

    ''' <summary>
    ''' The settings file: [Section] lines, each followed by its Key=Value lines.
    ''' </summary>
    Public Module Profile

        ''' <summary>
        ''' Copies at most nSize - 1 characters of the value, or of lpDefault when the key is
        ''' missing, into the start of lpReturnedString and returns how many it copied.
        ''' </summary>
        Public Function GetPrivateProfileString(lpAppName As String, lpKeyName As String, lpDefault As String,
                                                ByRef lpReturnedString As String, nSize As Integer, lpFileName As String) As Integer
            Dim value As String = lpDefault
            Dim lines As List(Of String) = ProfileRead(lpFileName)
            Dim index As Integer = ProfileFind(lines, lpAppName, lpKeyName)
            If index <> -1 Then
                value = lines(index).Substring(lines(index).IndexOf("=") + 1)
            End If
            Dim count As Integer = Math.Min(value.Length, nSize - 1)
            lpReturnedString = value.Substring(0, count) & lpReturnedString.Substring(Math.Min(count, lpReturnedString.Length))
            Return count
        End Function

        Public Function WritePrivateProfileString(lpAppName As String, lpKeyName As String, lpString As String,
                                                  lpFileName As String) As Boolean
            Dim lines As List(Of String) = ProfileRead(lpFileName)
            Dim index As Integer = ProfileFind(lines, lpAppName, lpKeyName)
            Dim line As String = lpKeyName & "=" & lpString
            If index >= 0 Then
                lines(index) = line
            Else
                Dim section As Integer = lines.IndexOf("[" & lpAppName & "]")
                If section = -1 Then
                    lines.Add("[" & lpAppName & "]")
                    lines.Add(line)
                Else
                    index = section + 1
                    While index < lines.Count AndAlso Not lines(index).StartsWith("[")
                        index += 1
                    End While
                    lines.Insert(index, line)
                End If
            End If
            File.WriteAllLines(lpFileName, lines)
            Return True
        End Function

        Private Function ProfileRead(fileName As String) As List(Of String)
            If Not File.Exists(fileName) Then Return New List(Of String)
            Return New List(Of String)(File.ReadAllLines(fileName))
        End Function

        ''' <summary>
        ''' The index of the key's line within its section, or -1.
        ''' </summary>
        Private Function ProfileFind(lines As List(Of String), section As String, key As String) As Integer
            Dim inSection As Boolean = False
            For i As Integer = 0 To lines.Count - 1
                Dim line As String = lines(i).Trim
                If line.StartsWith("[") Then
                    inSection = String.Equals(line, "[" & section & "]", StringComparison.OrdinalIgnoreCase)
                ElseIf inSection AndAlso line.StartsWith(key & "=", StringComparison.OrdinalIgnoreCase) Then
                    Return i
                End If
            Next
            Return -1
        End Function

    End Module

End Namespace

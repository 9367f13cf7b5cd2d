' Saves the form's settings to an INI-style profile file and reads them back, and drives a telnet
' session that sends configuration commands and checks their replies. SettingsSave writes each
' control through WritePrivateProfileString. SettingsRecall passes the same controls ByRef to
' overloaded SettingsRecallData helpers, which leave a value unchanged when its key is missing or
' empty. Grids are stored as a RowCount key plus one Data(row,column) key per cell. Telnet
' commands go through TelnetSendCommand, which drains pending output, writes the command and waits
' for its echo, and TelnetCheckCommand then judges the reply against m_TelnetPrompt.
Imports System.Threading

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "Windows Functions"

    ''' <summary>
    ''' Control properties are passed ByRef, so VB copies the recalled value back into each property
    ''' after the call; a key that is absent leaves the control as it was. The overload is picked by
    ''' the property's type: SelectedIndex goes to Integer, Checked to Boolean, Text to String and
    ''' cell Value to Object.
    ''' </summary>
    Private Sub SettingsRecall(FileName As String)

        SettingsRecallData("Connect", "By", ComboBoxConnectBy.SelectedIndex, FileName)

        SettingsRecallData("Connect", "Timeout", TextBoxConnectTimeout.Text, FileName)

        SettingsRecallData("Internet", "Login", CheckBoxInternetLogin.Checked, FileName)

        With DataGridViewInternetPassword
            ' Recalling into .RowCount resizes the grid before the loop runs, so the loop bounds
            ' come from the stored count rather than the count on screen.
            SettingsRecallData("Internet", "Password RowCount", .RowCount, FileName)

            ' The loop stops at RowCount - 2, skipping the last row, as the save does; a stored
            ' RowCount of 3 reads rows 0 and 1.
            For Index1 As Integer = 0 To .RowCount - 2
                For Index2 As Integer = 0 To .ColumnCount - 1
                    SettingsRecallData("Internet", "Password Data(" & Index1 & "," & Index2 & ")", .Rows(Index1).Cells(Index2).Value, FileName)
                Next
            Next
        End With

        SettingsRecallData("Logon", "Auto", CheckBoxLoginAuto.Checked, FileName)

        SettingsRecallData("Logon", "Ip", TextBoxLoginIp.Text, FileName)

        SettingsRecallData("Logon", "User", TextBoxLoginUser.Text, FileName)

        SettingsRecallData("Logon", "Password", TextBoxLoginPassword.Text, FileName)

        SettingsRecallData("Network", "Debug", CheckBoxNetworkDebug.Checked, FileName)

        SettingsRecallData("Network", "Info", TextBoxNetworkInfo.Text, FileName)

        SettingsRecallData("Network", "Timeout", TextBoxNetworkTimeout.Text, FileName)

        SettingsRecallData("Network", "Url", TextBoxNetworkUrl.Text, FileName)

        SettingsRecallData("Options", "WlanMacDefault", TextBoxWlanMacDefault.Text, FileName)

        With DataGridViewWirelessPassword
            SettingsRecallData("Password", "RowCount", .RowCount, FileName)

            For Index1 As Integer = 0 To .RowCount - 2
                For Index2 As Integer = 0 To .ColumnCount - 1
                    SettingsRecallData("Password", "Data(" & Index1 & "," & Index2 & ")", .Rows(Index1).Cells(Index2).Value, FileName)
                Next
            Next
        End With

        SettingsRecallData("Scan", "Background", CheckBoxScanBackground.Checked, FileName)

        SettingsRecallData("Scan", "Band2", ComboBoxScanBand2.Text, FileName)

        SettingsRecallData("Scan", "Band5", ComboBoxScanBand5.Text, FileName)

        SettingsRecallData("Scan", "Duration", TextBoxScanDuration.Text, FileName)

        SettingsRecallData("Scan", "Forget Last", TextBoxScanForgetLast.Text, FileName)

        SettingsRecallData("Scan", "Public", CheckBoxScanPublic.Checked, FileName)

        SettingsRecallData("Scan", "Rounds", TextBoxScanRounds.Text, FileName)

        ' The sort order is recalled before its grid because the restored index decides whether
        ' the ScanSort section is read at all. Picking an order later reads only the grid.
        SettingsRecallData("Scan", "SortOrder", ComboBoxScanSortOrder.SelectedIndex, FileName)
        SettingsRecallScanOrder(FileName)

        SettingsRecallData("Search", "Debug", CheckBoxSearchDebug.Checked, FileName)

        SettingsRecallData("Search", "Found", CheckBoxSearchFound.Checked, FileName)

        SettingsRecallData("Search", "Revisit", TextBoxSearchRevisit.Text, FileName)

        SettingsRecallData("Search", "Signal", TextBoxSearchSignal.Text, FileName)

        SettingsRecallData("Search", "Timeout", TextBoxSearchTimeout.Text, FileName)

        SettingsRecallData("Settings", "Debug", CheckBoxDebug.Checked, FileName)

        SettingsRecallData("Settings", "Interface", ComboBoxInterface.Text, FileName)

        ' These key strings must stay identical to the ones SettingsSave writes, or stored values
        ' are no longer found.
        SettingsRecallData("Settings", "Telent Hieght", TextBoxTelnetHeight.Text, FileName)

        SettingsRecallData("Settings", "Telnet Width", TextBoxTelnetWidth.Text, FileName)

        SettingsRecallData("System", "Version Check", m_SystemVersionCheck, FileName)

        SettingsRecallData("Vpn", "Check", TextBoxVpnCheck.Text, FileName)

        SettingsRecallData("Vpn", "Disclaimer", m_VpnDisclaimer, FileName)

        SettingsRecallData("Vpn", "Name", ComboBoxVpnName.Text, FileName)

        SettingsRecallData("Vpn", "Password", TextBoxVpnPassword.Text, FileName)

        SettingsRecallData("Vpn", "Server", TextBoxVpnServer.Text, FileName)

        SettingsRecallData("Vpn", "User", TextBoxVpnUser.Text, FileName)

        With DataGridViewVpnServer
            SettingsRecallData("Vpn", "Server RowCount", .RowCount, FileName)

            For Index1 As Integer = 0 To .RowCount - 2
                For Index2 As Integer = 0 To .ColumnCount - 1
                    SettingsRecallData("Vpn", "Server Data(" & Index1 & "," & Index2 & ")", .Rows(Index1).Cells(Index2).Value, FileName)
                Next
            Next
        End With

        ' The window size is restored last, after every control and grid has been filled.
        SettingsRecallData("Windows", "Height", Me.Height, FileName)

        SettingsRecallData("Windows", "Width", Me.Width, FileName)

    End Sub

    ''' <summary>
    ''' The ScanSort section is read only when the sort order index is 3; with any other index the
    ''' grid is left untouched.
    ''' </summary>
    Private Sub SettingsRecallScanOrder(Filename As String)

        If (ComboBoxScanSortOrder.SelectedIndex = 3) Then
            With DataGridViewScanSort
                SettingsRecallData("ScanSort", "RowCount", .RowCount, Filename)

                For Index1 As Integer = 0 To .RowCount - 2
                    For Index2 As Integer = 0 To .ColumnCount - 1
                        SettingsRecallData("ScanSort", "Data(" & Index1 & "," & Index2 & ")", .Rows(Index1).Cells(Index2).Value, Filename)
                    Next
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' Uses the same sections and keys as SettingsRecall. Booleans are written with ToString as
    ''' "True" or "False", which CBool parses back on recall.
    ''' </summary>
    Private Sub SettingsSave(Filename As String)

        Call WritePrivateProfileString("Connect", "By", ComboBoxConnectBy.SelectedIndex.ToString, Filename)

        Call WritePrivateProfileString("Connect", "Timeout", TextBoxConnectTimeout.Text, Filename)

        Call WritePrivateProfileString("Internet", "Login", CheckBoxInternetLogin.Checked.ToString, Filename)

        With DataGridViewInternetPassword
            Call WritePrivateProfileString("Internet", "Password RowCount", .RowCount.ToString, Filename)

            ' Only Nothing cells are skipped; nothing deletes keys, so a skipped cell's key keeps
            ' whatever the file held before and is read back on the next recall.
            For Index1 As Integer = 0 To .RowCount - 2
                For Index2 As Integer = 0 To .ColumnCount - 1
                    Dim obj As Object = .Rows(Index1).Cells(Index2).Value
                    If Not IsNothing(obj) Then
                        Call WritePrivateProfileString("Internet", "Password Data(" & Index1 & "," & Index2 & ")", obj.ToString, Filename)
                    End If
                Next
            Next
        End With

        Call WritePrivateProfileString("Logon", "Auto", CheckBoxLoginAuto.Checked.ToString, Filename)

        Call WritePrivateProfileString("Logon", "Ip", TextBoxLoginIp.Text, Filename)

        Call WritePrivateProfileString("Logon", "User", TextBoxLoginUser.Text, Filename)

        Call WritePrivateProfileString("Logon", "Password", TextBoxLoginPassword.Text, Filename)

        Call WritePrivateProfileString("Network", "Debug", CheckBoxNetworkDebug.Checked.ToString, Filename)

        Call WritePrivateProfileString("Network", "Info", TextBoxNetworkInfo.Text, Filename)

        Call WritePrivateProfileString("Network", "Timeout", TextBoxNetworkTimeout.Text, Filename)

        Call WritePrivateProfileString("Network", "Url", TextBoxNetworkUrl.Text, Filename)

        Call WritePrivateProfileString("Options", "WlanMacDefault", TextBoxWlanMacDefault.Text, Filename)

        With DataGridViewWirelessPassword
            Call WritePrivateProfileString("Password", "RowCount", .RowCount.ToString, Filename)

            For Index1 As Integer = 0 To .RowCount - 2
                For Index2 As Integer = 0 To .ColumnCount - 1
                    Dim obj As Object = .Rows(Index1).Cells(Index2).Value
                    If Not IsNothing(obj) Then
                        Call WritePrivateProfileString("Password", "Data(" & Index1 & "," & Index2 & ")", obj.ToString, Filename)
                    End If
                Next
            Next
        End With

        Call WritePrivateProfileString("Scan", "Background", CheckBoxScanBackground.Checked.ToString, Filename)

        Call WritePrivateProfileString("Scan", "Band2", ComboBoxScanBand2.Text, Filename)

        Call WritePrivateProfileString("Scan", "Band5", ComboBoxScanBand5.Text, Filename)

        Call WritePrivateProfileString("Scan", "Duration", TextBoxScanDuration.Text, Filename)

        Call WritePrivateProfileString("Scan", "Forget Last", TextBoxScanForgetLast.Text, Filename)

        Call WritePrivateProfileString("Scan", "Public", CheckBoxScanPublic.Checked.ToString, Filename)

        Call WritePrivateProfileString("Scan", "Rounds", TextBoxScanRounds.Text, Filename)

        ' Unlike SettingsRecall, the SortOrder key is written inside SettingsSaveScanOrder rather
        ' than here.
        SettingsSaveScanOrder(Filename)

        Call WritePrivateProfileString("Search", "Debug", CheckBoxSearchDebug.Checked.ToString, Filename)

        Call WritePrivateProfileString("Search", "Found", CheckBoxSearchFound.Checked.ToString, Filename)

        Call WritePrivateProfileString("Search", "Revisit", TextBoxSearchRevisit.Text, Filename)

        Call WritePrivateProfileString("Search", "Signal", TextBoxSearchSignal.Text, Filename)

        Call WritePrivateProfileString("Search", "Timeout", TextBoxSearchTimeout.Text, Filename)

        Call WritePrivateProfileString("Settings", "Debug", CheckBoxDebug.Checked.ToString, Filename)

        Call WritePrivateProfileString("Settings", "Interface", ComboBoxInterface.Text, Filename)

        Call WritePrivateProfileString("Settings", "Telent Hieght", TextBoxTelnetHeight.Text, Filename)

        Call WritePrivateProfileString("Settings", "Telnet Width", TextBoxTelnetWidth.Text, Filename)

        Call WritePrivateProfileString("System", "Version Check", m_SystemVersionCheck.ToString, Filename)

        Call WritePrivateProfileString("Vpn", "Check", TextBoxVpnCheck.Text, Filename)

        Call WritePrivateProfileString("Vpn", "Disclaimer", m_VpnDisclaimer.ToString, Filename)

        Call WritePrivateProfileString("Vpn", "Name", ComboBoxVpnName.Text, Filename)

        Call WritePrivateProfileString("Vpn", "Password", TextBoxVpnPassword.Text, Filename)

        Call WritePrivateProfileString("Vpn", "Server", TextBoxVpnServer.Text, Filename)

        Call WritePrivateProfileString("Vpn", "User", TextBoxVpnUser.Text, Filename)

        With DataGridViewVpnServer
            Call WritePrivateProfileString("Vpn", "Server RowCount", .RowCount.ToString, Filename)

            For Index1 As Integer = 0 To .RowCount - 2
                For Index2 As Integer = 0 To .ColumnCount - 1
                    Dim obj As Object = .Rows(Index1).Cells(Index2).Value
                    If Not IsNothing(obj) Then
                        Call WritePrivateProfileString("Vpn", "Server Data(" & Index1 & "," & Index2 & ")", obj.ToString, Filename)
                    End If
                Next
            Next
        End With

        Call WritePrivateProfileString("Windows", "Height", Me.Height.ToString, Filename)

        Call WritePrivateProfileString("Windows", "Width", Me.Width.ToString, Filename)

    End Sub

    ''' <summary>
    ''' SortOrder is always written, but the ScanSort grid is written only for index 3; with any
    ''' other order the file keeps whatever ScanSort section an earlier save left.
    ''' </summary>
    Private Sub SettingsSaveScanOrder(Filename As String)

        Call WritePrivateProfileString("Scan", "SortOrder", ComboBoxScanSortOrder.SelectedIndex.ToString, Filename)

        If (ComboBoxScanSortOrder.SelectedIndex = 3) Then

            With DataGridViewScanSort
                Call WritePrivateProfileString("ScanSort", "RowCount", .RowCount.ToString, Filename)

                For Index1 As Integer = 0 To .RowCount - 2
                    For Index2 As Integer = 0 To .ColumnCount - 1
                        If Not IsNothing(.Rows(Index1).Cells(Index2).Value) Then
                            Call WritePrivateProfileString("ScanSort", "Data(" & Index1 & "," & Index2 & ")", .Rows(Index1).Cells(Index2).Value.ToString, Filename)
                        End If
                    Next
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' Reads the key as text first. An empty result leaves Value unchanged; otherwise CBool
    ''' converts it, so "True" or "False" from SettingsSave works, while text it cannot convert
    ''' raises InvalidCastException.
    ''' </summary>
    Private Sub SettingsRecallData(AppName As String, KeyName As String, ByRef Value As Boolean, FileName As String)

        Dim ResultString As String = ""
        SettingsRecallData(AppName, KeyName, ResultString, FileName)
        If ResultString <> "" Then
            Value = CBool(ResultString)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the Boolean overload; "2" becomes 2, and non-numeric text makes CInt throw.
    ''' </summary>
    Private Sub SettingsRecallData(AppName As String, KeyName As String, ByRef Value As Integer, FileName As String)

        Dim ResultString As String = ""
        SettingsRecallData(AppName, KeyName, ResultString, FileName)
        If ResultString <> "" Then
            Value = CInt(ResultString)
        End If

    End Sub

    ''' <summary>
    ''' The recalled value is stored as a String, whatever type the cell held before saving.
    ''' </summary>
    Private Sub SettingsRecallData(AppName As String, KeyName As String, ByRef Value As Object, FileName As String)

        Dim ResultString As String = ""
        SettingsRecallData(AppName, KeyName, ResultString, FileName)
        If ResultString <> "" Then
            Value = ResultString
        End If

    End Sub

    ''' <summary>
    ''' The buffer is 128 spaces, and its length is passed as the size, so GetPrivateProfileString
    ''' can return at most 127 characters and truncates longer values.
    ''' </summary>
    Private Sub SettingsRecallData(AppName As String, KeyName As String, ByRef Value As String, FileName As String)

        Dim ValueLength As Integer
        Dim ReturnValue As String
        Dim ResultString As String

        'Allocate a fixed size string capable of holding the value of the value name
        ResultString = New String(" "c, 128)
        ' An empty default makes a missing key return zero characters, which the check below
        ' treats as "leave Value unchanged".
        ReturnValue = ""

        'Returns the number of characters copied to the target buffer (variable length)
        ValueLength = GetPrivateProfileString(AppName, KeyName, ReturnValue, ResultString, Len(ResultString), FileName)

        ' Only the copied characters are kept; a stored "5000" returns 4, and Substring(0, 4)
        ' drops the padding spaces that remain in the buffer.
        If ValueLength > 0 Then
            Value = ResultString.Substring(0, ValueLength)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Clearing on every click keeps this grid from showing a selection.
    ''' </summary>
    Private Sub DataGridViewSystem_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewSystem.CellClick
        DataGridViewSystem.ClearSelection()
    End Sub

    ''' <summary>
    ''' The field always follows the check box, but the scan grid is refreshed only while the box
    ''' has focus.
    ''' </summary>
    Private Sub CheckBoxScanPublic_ClickChanged(sender As Object, e As EventArgs) Handles CheckBoxScanPublic.Click
        m_ScanPublic = CheckBoxScanPublic.Checked
        If CheckBoxScanPublic.Focused Then
            ScanGridSetPublic()
        End If
    End Sub

    ''' <summary>
    ''' A click on a data cell, while no search is running, selects that row and connects. When
    ''' already connecting or connected, ConnectSelect and CommandConnect are called with False;
    ''' when disconnected, with True. Header clicks, any other connect state and clicks during a
    ''' search fall through, clearing the selection and beeping.
    ''' </summary>
    Private Sub DataGridViewScan_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewScan.CellMouseClick

        If DataGridViewScan.Enabled Then
            Dim row As Integer = e.RowIndex
            Dim column As Integer = e.ColumnIndex
            If (row >= 0 And column >= 0 And Not m_Search) Then
                Select Case m_ConnectState
                    Case m_ConnectStates.Connecting, m_ConnectStates.Connected
                        ConnectSelect(row, False)
                        If CommandConnect(False) Then
                            ' The button caption is reset only when CommandConnect returns True.
                            ButtonConnect.Text = "Connect"
                        End If
                        Exit Sub
                    Case m_ConnectStates.Disconnected
                        ConnectSelect(row, True)
                        If CommandConnect(True) Then
                            ButtonConnect.Text = "Connect"
                        End If
                        Exit Sub
                End Select
            End If
            DataGridViewScan.ClearSelection()
            Beep()
        End If

    End Sub

    ''' <summary>
    ''' Opens port 23 and logs in. A failure at either step reports m_Telnet.GetError and returns
    ''' False.
    ''' </summary>
    Private Function TelnetStart(address As String, user As String, password As String) As Boolean

        SetState("Telnet", False)
        SetStatusTimer("Opening", m_Debug)
        ' DoEvents lets the status text repaint before Open, and later Login, hold the UI thread.
        Application.DoEvents()

        If m_Telnet.Open(address, 23) Then
            SetStatus("Logging In", m_Debug, False)
            Application.DoEvents()

            If m_Telnet.Login(user, password) Then
                Return True
            End If
        End If

        SetError(m_Telnet.GetError)
        Return False

    End Function

    Private Sub TelnetStop()

        m_Telnet.Close()

    End Sub

    ''' <summary>
    ''' Quotes a value for a command line. An empty value becomes a pair of quotes. A value
    ''' containing a space, ; \ $ ? [ ] { } or a quote is wrapped in quotes, with backslash, quote,
    ''' $ and ? escaped. Plain values pass through unchanged.
    ''' </summary>
    Private Function TelnetFormatString(value As String) As String

        If value = "" Then
            TelnetFormatString = Chr(34) & Chr(34)
        ElseIf value.IndexOfAny((" ;\$?[]{}" & Chr(34)).ToCharArray) <> -1 Then
            ' Backslashes are doubled first so the backslashes added for quote, $ and ? are not
            ' doubled again. For example, a b$ becomes "a b\$", with the quotes included.
            TelnetFormatString = Chr(34) & value.Replace("\", "\\").Replace(Chr(34), "\" & Chr(34)).Replace("$", "\$").Replace("?", "\?") & Chr(34)
        Else
            TelnetFormatString = value
        End If

    End Function

    ''' <summary>
    ''' Sets the DNS servers from m_DnsServer, then flushes the DNS cache; it returns False at the
    ''' first command that fails, so a failed set skips the flush.
    ''' </summary>
    Private Function TelnetSetDns() As Boolean

        Dim result As String
        result = TelnetSendCommand("ip dns set servers=" & TelnetFormatString(m_DnsServer))
        If m_Debug Then
            ThreadLogMessage(result)
        End If
        If Not TelnetCheckCommand(result, True) Then
            Return False
        End If

        result = TelnetSendCommand("ip dns cache flush")
        If m_Debug Then
            ThreadLogMessage(result)
        End If
        Return TelnetCheckCommand(result, True)

    End Function

    ''' <summary>
    ''' Sends an "interface wireless set wlan1 name=value" command with the value quoted by
    ''' TelnetFormatString.
    ''' </summary>
    Private Function TelnetSetValue(name As String, value As String, setError As Boolean) As Boolean

        ' Only for the name "disabled" are "true" and "false" mapped to "yes" and "no"; other
        ' names and values are sent unchanged.
        If name = "disabled" Then
            If value = "true" Then
                value = "yes"
            ElseIf value = "false" Then
                value = "no"
            End If
        End If

        Dim result As String
        result = TelnetSendCommand("interface wireless set wlan1 " & name & "=" & TelnetFormatString(value))
        If m_Debug Then
            ThreadLogMessage(result)
        End If
        Return TelnetCheckCommand(result, setError)

    End Function

    ''' <summary>
    ''' Defaults setError to True.
    ''' </summary>
    Private Function TelnetCheckCommand(result As String) As Boolean

        Return TelnetCheckCommand(result, True)

    End Function

    ''' <summary>
    ''' A reply passes only if splitting it on line feeds gives exactly two pieces and the second
    ''' equals m_TelnetPrompt, so any extra output line between the echo and the prompt counts as
    ''' failure.
    ''' </summary>
    Private Function TelnetCheckCommand(result As String, setError As Boolean) As Boolean

        Dim arraycheck As String() = result.Split(New Char() {Chr(10)})
        If arraycheck.Count = 2 AndAlso arraycheck(1) = m_TelnetPrompt Then
            Return True
        End If
        ' Failed replies are logged whether or not m_Debug is set; the error text uses only the
        ' first line of the reply.
        ThreadLogMessage(result)
        If setError Then
            ThreadSetError("Check - " & arraycheck(0))
        End If
        Return False

    End Function

    ''' <summary>
    ''' Returns the chunk of output that contains the command's echo, which TelnetCheckCommand then
    ''' inspects.
    ''' </summary>
    Private Function TelnetSendCommand(command As String) As String

        Dim result As String

        If m_Debug Then
            ThreadLogMessage("WaitForDone " & command)
        End If
        ' Any output still pending from earlier commands is read off and discarded first, so it
        ' cannot be mistaken for this command's reply.
        Do While m_Telnet.DataAvailable()
            result = m_Telnet.Read(" > ")
            If m_Debug Then
                ThreadLogMessage(result)
            End If
        Loop

        If m_Debug Then
            ThreadLogMessage("SendCommand " & command)
        End If
        m_Telnet.WriteLine(command)

        ' Reads repeatedly until a chunk contains the command followed by a line feed. When no
        ' data is waiting, it sleeps 100 ms before reading again, and it has no other way out of
        ' the loop.
        Do
            result = m_Telnet.Read(" > ")
            If m_Debug Then
                ThreadLogMessage(result)
            End If
            If result.IndexOf(command & Chr(10)) <> -1 Then
                Exit Do
            End If
            If Not m_Telnet.DataAvailable Then
                Thread.Sleep(100)
            End If
        Loop
        Return result

    End Function

    ''' <summary>
    ''' Combines TelnetSendCommand and TelnetCheckCommand for a command whose reply needs no
    ''' parsing; setError decides whether a failed reply is also reported through ThreadSetError.
    ''' </summary>
    Private Function TelnetSendCheckCommand(command As String, setError As Boolean) As Boolean

        Dim result As String
        result = TelnetSendCommand(command)
        If m_Debug Then
            ThreadLogMessage(result)
        End If
        Return TelnetCheckCommand(result, setError)

    End Function

End Class

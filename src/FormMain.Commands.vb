' One pass of a device polling loop, plus the handlers that queue and run user commands against
' that device. ProcessData reads system, VPN, wireless and connection data over either the API or
' Telnet, derives the connection state, refreshes the connect grid and then scans bands according
' to that state. Button handlers (the Command functions) copy form input into the m_Command
' fields, set m_CommandState and grey out the controls. ProcessData checks CommandPending between
' device calls and returns early once a command is queued. The Api functions send a word list
' through ApiSend, read reply lines from m_Api, stop on a trap line and copy values from "!re"
' lines into the shared fields that ProcessData and the UI updates then read.
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class FormMain
    Inherits Form

    ''' <summary>
    ''' Returns False only when a device query or set fails, and True otherwise, including when it
    ''' stops early for a pending command. The wireless query must come before the state logic,
    ''' because the state is derived from the m_ConnectDisabled and m_ConnectRunning values that it
    ''' fills.
    ''' </summary>
    Private Function ProcessData() As Boolean

        If m_Debug = True Then ThreadLogMessage("Process Data")

        ' Each CommandPending check ends the pass with True, so a queued command waits for at most
        ' one device round trip. Any fields already filled in this pass keep their new values.
        If CommandPending() = True Then Return True
        '### Get System Data
        If ProcessDataSystem() = False Then Return False
        If CommandPending() = True Then Return True
        '### Get VPN Data
        If ProcessDataVpn() = False Then Return False
        If CommandPending() = True Then Return True
        '### Get Wireless Data
        If ProcessDataWireless() = False Then Return False
        ' The connection monitor is queried only when the wireless disabled value is exactly
        ' "false". For any other value the status is set to "disabled" and the previous connect
        ' fields are left as they were.
        If m_ConnectDisabled <> "false" Then
            m_ConnectStatus = "disabled"
        Else
            If CommandPending() = True Then Return True
            '### Get Connect Data
            If ProcessDataConnect() = False Then Return False
        End If
        '### check connection status
        m_ConnectStateLast = m_ConnectState
        ' Outcomes of the state chain: disabled "true" gives Disconnected whatever running says,
        ' running "true" gives Connected, and a drop gives Disconnected after ProcessDisconnect.
        ' Connecting past the timeout gives Disconnected, and anything else starts Connecting.
        If m_ConnectDisabled = "true" Then
            m_ConnectState = m_ConnectStates.Disconnected
        ElseIf m_ConnectRunning = "true" Then
            m_ConnectState = m_ConnectStates.Connected
            ' These checks run only on the first pass after the connection comes up.
            If m_ConnectStateLast <> m_ConnectStates.Connected Then
                If m_ConnectByMac = True Then
                    ' When connecting by MAC, the bssid reported by the monitor (m_ConnectMac) is
                    ' compared with the requested MAC. On a mismatch the status shows the failure
                    ' and the requested MAC and SSID are copied in so the grid shows the target.
                    ' The device is then disconnected and the pass ends after a one-second pause.
                    If m_CommandMac <> "" Then
                        If m_ConnectMac <> m_CommandMac Then
                            ThreadSetStatus("Unable To Connect To Mac", True)
                            m_ConnectMac = m_CommandMac
                            m_ConnectSsid = m_CommandSsid
                            If ProcessDisconnect() = False Then Return False
                            m_ConnectState = m_ConnectStates.Disconnected
                            ThreadConnectUpdate()
                            Thread.Sleep(1000)
                            Return True
                        End If
                    End If
                End If
                ' Security is derived only when it is still empty. An authentication type of
                ' "none" (which ApiGetConnect also assigns when the field is absent) gives
                ' "public", and any other value gives "private".
                If m_ConnectSecurity = "" Then
                    If m_ConnectAuthenticate = "none" Then
                        m_ConnectSecurity = "public"
                    Else
                        m_ConnectSecurity = "private"
                    End If
                End If
            End If
            If CommandPending() = True Then Return True
            '### Get Network Data
            If ProcessDataNetwork() = False Then Return False
            ' Background scanning becomes possible only after a connected pass has fetched network
            ' data.
            m_ScanBackgroundPossible = True
        ElseIf m_ConnectStateLast = m_ConnectStates.Connected And m_ConnectRunning = "false" Then
            If ProcessDisconnect() = False Then Return False
            m_ConnectStateLast = m_ConnectStates.Dropped
            m_ConnectState = m_ConnectStates.Disconnected
        ElseIf m_ConnectState = m_ConnectStates.Connecting Then
            '### check time out has been exceeded
            If DateDiff(DateInterval.Second,
                            m_ConnectTime,
                            DateTime.Now()) > m_ConnectTimeout Then
                ' DateDiff with seconds counts second boundaries crossed. For example, with a
                ' timeout of 30, an attempt started at 10:00:00 is dropped at 10:00:31 (diff 31),
                ' while at diff 30 it waits another pass.
                If ProcessDisconnect() = False Then Return False
                m_ConnectState = m_ConnectStates.Disconnected
            End If
        Else
            ' Any other state, including None after a settings change, starts a new Connecting
            ' attempt. The timeout check above is measured from this time.
            m_ConnectState = m_ConnectStates.Connecting
            m_ConnectTime = DateTime.Now()
        End If
        '### Update UI Connect Grid
        If CommandPending() = True Then Return True
        ' The connect grid is refreshed every pass once the state is settled, whichever branch
        ' above was taken.
        ThreadConnectUpdate()
        '### process connect state
        Select Case m_ConnectState
            Case m_ConnectStates.Connected
                ' While connected, the scan runs only on the band in use. firstScan is taken
                ' before ProcessDataScan so it reflects whether m_ScanDataList was empty before
                ' this scan.
                If m_ScanBackground = True And m_ScanBackgroundPossible = True And m_Search = False Then
                    Dim firstScan As Boolean = (m_ScanDataList.Count = 0)
                    If CommandPending() = True Then Return True
                    If ProcessDataScan() = False Then Return False
                    ' Both band timestamps are set to the later one. For example, m_ScanTime2
                    ' 10:00:05 and m_ScanTime5 10:00:00 both become 10:00:05.
                    If m_ScanTime2 > m_ScanTime5 Then
                        m_ScanTime5 = m_ScanTime2
                    Else
                        m_ScanTime2 = m_ScanTime5
                    End If
                    If CommandPending() = True Then Return True
                    ThreadScanGridUpdate(m_ConnectBand, firstScan)
                Else
                    ' Without a background scan, both timestamps move to now, the grid is updated
                    ' with no band, and the one-second sleep paces the loop.
                    m_ScanTime2 = DateTime.Now
                    m_ScanTime5 = DateTime.Now
                    If CommandPending() = True Then Return True
                    ThreadScanGridUpdate("", False)
                    Thread.Sleep(1000)
                End If
            Case m_ConnectStates.Connecting, m_ConnectStates.Dropped
                ' Nothing is queried in these states. The timeout test in the next pass decides
                ' whether Connecting gives up.
                Thread.Sleep(1000)
            Case m_ConnectStates.Disconnected
                ' scanData stays True only when both bands are disabled. In that case the grid is
                ' updated with no band and the loop sleeps instead of scanning.
                Dim scanData As Boolean = True
                '### Get 2.4GHz data
                If CommandPending() = True Then Return True
                If m_ScanBand2 <> "2GHz-Disabled" Then
                    Dim firstScan As Boolean = (m_ScanDataList.Count = 0)
                    ' The radio is switched to each band before its scan, so each enabled band
                    ' costs a band change and a scan, with 2.4 GHz done before 5 GHz.
                    If ProcessSetBand(m_ScanBand2) = False Then Return False
                    If CommandPending() = True Then Return True
                    If ProcessDataScan() = False Then Return False
                    If CommandPending() = True Then Return True
                    ThreadScanGridUpdate(m_ScanBand2, firstScan)
                    scanData = False
                End If
                If CommandPending() = True Then Return True
                '### Get 5GHz data
                If m_ScanBand5 <> "5GHz-Disabled" Then
                    Dim firstScan As Boolean = (m_ScanDataList.Count = 0)
                    If ProcessSetBand(m_ScanBand5) = False Then Return False
                    If CommandPending() = True Then Return True
                    If ProcessDataScan() = False Then Return False
                    If CommandPending() = True Then Return True
                    ThreadScanGridUpdate(m_ScanBand5, firstScan)
                    scanData = False
                End If
                If scanData = True Then
                    If CommandPending() = True Then Return True
                    ThreadScanGridUpdate("", True)
                    Thread.Sleep(1000)
                End If
        End Select

        Return True

    End Function

    ''' <summary>
    ''' Every interface value other than Api goes to the Telnet path. The same dispatch is used by
    ''' the other Process functions.
    ''' </summary>
    Private Function ProcessDataConnect() As Boolean
        If m_Debug = True Then ThreadLogMessage("Connect Status")
        If m_Interface = m_Interfaces.Api Then
            Return ApiGetConnect()
        Else
            Return TelnetGetConnect()
        End If
    End Function

    Private Function ProcessDataWireless() As Boolean
        If m_Debug = True Then ThreadLogMessage("Wireless Status")
        If m_Interface = m_Interfaces.Api Then
            Return ApiGetWireless()
        Else
            Return TelnetGetWireless()
        End If
    End Function

    Private Function ProcessDataNetwork() As Boolean
        If m_Debug = True Then ThreadLogMessage("Network Status")
        ' The address and gateway are blanked so that anything the query below does not fill shows
        ' as empty rather than carrying over from an earlier pass. Availability comes from the
        ' local machine's network state, not from the device.
        m_NetworkAddress = ""
        m_NetworkAvailable = My.Computer.Network.IsAvailable
        m_NetworkGateway = ""
        If m_Interface = m_Interfaces.Api Then
            Return ApiGetNetwork()
        Else
            Return TelnetGetNetwork()
        End If
    End Function

    '****************************************
    '*** interace api 
    '****************************************

    Private Function ApiGetWireless() As Boolean
        ' Each request is a word list: the command path, a "=.proplist=" word limiting the
        ' returned properties, and a "?name=wlan1" filter. ApiSend returns the command text passed
        ' to ApiCheckTrap. Only reply lines containing "!re" carry data.
        Dim commands As New List(Of String)
        commands.Add("/interface/wireless/print")
        commands.Add("=.proplist=disabled,running,band,ssid")
        commands.Add("?name=wlan1")
        Dim command As String
        command = ApiSend(commands)
        For Each readLine As String In m_Api.Read
            If m_Debug = True Then ThreadLogMessage(readLine)
            If ApiCheckTrap(readLine, command) = False Then Return False
            If readLine.IndexOf("!re") <> -1 Then
                ' ApiCheckValue results are required: a False from any of them aborts the whole
                ' read with False. Values read with GetValue whose result is ignored are optional.
                If ApiCheckValue(readLine, "disabled", m_ConnectDisabled) = False Then Return False
                If ApiCheckValue(readLine, "running", m_ConnectRunning) = False Then Return False
                If ApiCheckValue(readLine, "band", m_ConnectBand) = False Then Return False
                If ApiCheckValue(readLine, "ssid", m_ConnectSsid) = False Then Return False
            End If
        Next
        Return True
    End Function

    Private Function ApiGetVpn() As Boolean
        ThreadLogMessage("ApiGetVpn - Not Coded")
        Return True
    End Function

    Private Function ApiGetDns() As Boolean
        Dim commands As New List(Of String)
        ' The servers value is stored in m_DnsServer as a single string, exactly as the reply
        ' gives it.
        commands.Add("/ip/dns/print")
        commands.Add("=.proplist=servers")
        Dim command As String
        command = ApiSend(commands)
        For Each readLine As String In m_Api.Read
            If m_Debug = True Then ThreadLogMessage(readLine)
            If ApiCheckTrap(readLine, command) = False Then Return False
            If readLine.IndexOf("!re") <> -1 Then
                If ApiCheckValue(readLine, "servers", m_DnsServer) = False Then Return False
            End If
        Next
        Return True
    End Function

    Private Function ApiGetRecommend() As Boolean
        Dim commands As New List(Of String)
        commands.Add("/interface/wireless/print")
        commands.Add("=.proplist=channel-width,wireless-protocol,distance,station-roaming")
        commands.Add("?name=wlan1")
        Dim command As String
        command = ApiSend(commands)
        For Each readLine As String In m_Api.Read
            If m_Debug = True Then ThreadLogMessage(readLine)
            If ApiCheckTrap(readLine, command) = False Then Return False
            If readLine.IndexOf("!re") <> -1 Then
                ' Three properties are required. station-roaming is read without a check, so when
                ' it is absent m_RecommendStationRoaming keeps its previous value.
                If ApiCheckValue(readLine, "channel-width", m_RecommendChannelWidth) = False Then Return False
                If ApiCheckValue(readLine, "wireless-protocol", m_RecommendWirelessProtocol) = False Then Return False
                If ApiCheckValue(readLine, "distance", m_RecommendDistance) = False Then Return False
                '## not required on some devices
                m_Api.GetValue(readLine, "station-roaming", m_RecommendStationRoaming)
            End If
        Next
        Return True
    End Function

    Private Function ApiGetWlanMac() As Boolean
        Dim commands As New List(Of String)
        commands.Add("/interface/wireless/print")
        commands.Add("=.proplist=mac-address")
        commands.Add("?name=wlan1")
        Dim command As String
        command = ApiSend(commands)
        For Each readLine As String In m_Api.Read
            If m_Debug = True Then ThreadLogMessage(readLine)
            If ApiCheckTrap(readLine, command) = False Then Return False
            If readLine.IndexOf("!re") <> -1 Then
                If ApiCheckValue(readLine, "mac-address", m_WlanMac) = False Then Return False
            End If
        Next
        Return True
    End Function

    Private Function ApiGetTxPower() As Boolean
        Dim commands As New List(Of String)
        commands.Add("/interface/wireless/print")
        commands.Add("=.proplist=tx-power-mode,frequency-mode,country,antenna-gain,tx-power")
        commands.Add("?name=wlan1")
        Dim command As String
        command = ApiSend(commands)
        For Each readLine As String In m_Api.Read
            If m_Debug = True Then ThreadLogMessage(readLine)
            If ApiCheckTrap(readLine, command) = False Then Return False
            If readLine.IndexOf("!re") <> -1 Then
                If ApiCheckValue(readLine, "tx-power-mode", m_TxPowerTxPowerMode) = False Then Return False
                ' tx-power is optional and read without a check. The mode, frequency mode, country
                ' and antenna gain are required.
                m_Api.GetValue(readLine, "tx-power", m_TxPowerTxPower)
                If ApiCheckValue(readLine, "frequency-mode", m_TxPowerFrequencyMode) = False Then Return False
                If ApiCheckValue(readLine, "country", m_TxPowerCountry) = False Then Return False
                If ApiCheckValue(readLine, "antenna-gain", m_TxPowerAntennaGain) = False Then Return False
            End If
        Next
        Return True
    End Function

    Private Function ApiGetSystemLog() As Boolean
        Dim commands As New List(Of String)
        commands.Add("/log/print")
        Dim command As String
        command = ApiSend(commands)
        ' The trap line is logged even when debug is off. Each data line is cut to start at
        ' "time=" when that text is present. The first kept line is prefixed with the command
        ' path, and all lines are joined with line feeds and logged as one message, which is empty
        ' if no "!re" line arrives.
        Dim logData As String = ""
        For Each readLine As String In m_Api.Read
            If ApiCheckTrap(readLine, command) = False Then
                ThreadLogMessage(readLine)
                Return False
            End If
            If readLine.IndexOf("!re") <> -1 Then
                Dim idx As Integer = readLine.IndexOf("time=")
                If idx <> -1 Then
                    readLine = readLine.Substring(idx)
                End If
                If logData = "" Then
                    logData = commands(0) & vbLf & readLine
                Else
                    logData &= vbLf & readLine
                End If
            End If
        Next
        ThreadLogMessage(logData)

        Return True
    End Function

    Private Function ApiGetSystemVersion() As Boolean
        Dim commands As New List(Of String)
        commands.Add("/system/package/print")
        Dim command As String
        command = ApiSend(commands)
        For Each readLine As String In m_Api.Read
            If m_Debug = True Then ThreadLogMessage(readLine)
            If ApiCheckTrap(readLine, command) = False Then Return False
            If readLine.IndexOf("!re") <> -1 Then
                ' Every "!re" line overwrites m_SystemVersion, so when several lines carry a
                ' version, the last one read is kept.
                If ApiCheckValue(readLine, "version", m_SystemVersion) = False Then Return False
            End If
        Next
        Return True
    End Function

    Private Function ApiGetConnect() As Boolean
        Dim commands As New List(Of String)
        ' The "=once=yes" word asks the monitor for a single snapshot. Its values are read only
        ' when status is "connected-to-ess".
        commands.Add("/interface/wireless/monitor")
        commands.Add("=.id=wlan1")
        commands.Add("=once=yes")
        Dim command As String
        command = ApiSend(commands)
        For Each readLine As String In m_Api.Read
            If m_Debug = True Then ThreadLogMessage(readLine)
            If ApiCheckTrap(readLine, command) = False Then Return False
            If readLine.IndexOf("!re") <> -1 Then
                If ApiCheckValue(readLine, "status", m_ConnectStatus) = False Then Return False
                If m_ConnectStatus = "connected-to-ess" Then
                    ' bssid, ssid, channel and signal-strength are required. The remaining values
                    ' are optional and keep their previous contents when absent.
                    If ApiCheckValue(readLine, "bssid", m_ConnectMac) = False Then Return False
                    If ApiCheckValue(readLine, "ssid", m_ConnectSsid) = False Then Return False
                    If ApiCheckValue(readLine, "channel", m_ConnectChannel) = False Then Return False
                    If ApiCheckValue(readLine, "signal-strength", m_ConnectSignal) = False Then Return False
                    m_Api.GetValue(readLine, "signal-to-noise", m_ConnectSnr)
                    m_Api.GetValue(readLine, "tx-ccq", m_ConnectQuality)
                    m_Api.GetValue(readLine, "tx-rate", m_ConnectTxRate)
                    m_Api.GetValue(readLine, "rx-rate", m_ConnectRxRate)
                    ' A missing authentication type is recorded as "none", which the security
                    ' derivation in ProcessData turns into "public".
                    If m_Api.GetValue(readLine, "authentication-type", m_ConnectAuthenticate) = False Then
                        m_ConnectAuthenticate = "none"
                    End If
                    m_Api.GetValue(readLine, "last-ip", m_ConnectAddress)
                    m_Api.GetValue(readLine, "wireless-protocol", m_ConnectProtocol)
                Else
                    ' Any other status forces running to "false", overriding the value the
                    ' wireless query set earlier in the same pass, so ProcessData treats the link
                    ' as not connected.
                    m_ConnectRunning = "false"
                End If
            End If
        Next
        Return True
    End Function

    '****************************************
    '*** command functions
    '****************************************

    Private Function CommandPending() As Boolean
        ' Any state other than None counts as pending. Passes keep ending early for as long as
        ' m_CommandState stays away from None.
        Return m_CommandState <> m_CommandStates.None
    End Function

    Private Function CommandDisconnect() As Boolean
        ' Every Command function follows the same order: capture input, set m_CommandState, show
        ' status, then CommandEnabled(False) so the command controls are greyed out while the
        ' command waits.
        m_CommandState = m_CommandStates.Disconnect
        SetStatus("Disconnect", False, False)
        CommandEnabled(False)
        Return True
    End Function

    Private Function CommandRefresh() As Boolean
        m_CommandState = m_CommandStates.Refresh
        SetStatus("Refresh", False, False)
        CommandEnabled(False)
        Return True
    End Function

    Private Function CommandSetDns() As Boolean
        ' The text is captured now because ProcessSetDns reads m_CommandDnsServer, not the text
        ' box.
        m_CommandDnsServer = TextBoxDnsServer.Text
        m_CommandState = m_CommandStates.SetDns
        SetStatus("Set Dns", False, False)
        CommandEnabled(False)
        Return True
    End Function

    Private Function CommandSetRecommend() As Boolean
        m_CommandState = m_CommandStates.SetRecommend
        SetStatus("Set Recommend", False, False)
        CommandEnabled(False)
        Return True
    End Function

    Private Function CommandSetWlanMac() As Boolean
        ' Clearing m_WlanMacEdit keeps ButtonWlanMacSet disabled when the controls are re-enabled,
        ' until the flag is set True again.
        m_WlanMacEdit = False
        m_CommandWlanMac = MaskedTextBoxWlanMac.Text
        MaskedTextBoxWlanMac.Text = ""
        m_CommandState = m_CommandStates.SetWlanMac
        SetStatus("Set Wireless Mac", False, False)
        CommandEnabled(False)
        Return True
    End Function

    Private Function CommandSetTxPower() As Boolean
        m_CommandState = m_CommandStates.SetTxPower
        SetStatus("Set TxPower", False, False)
        CommandEnabled(False)
        Return True
    End Function

    Private Function CommandVpn(command As m_VpnCommands) As Boolean
        ' If the disclaimer is not accepted, this returns False before any state changes.
        ' commandName stays empty for enum values other than Install and Uninstall.
        If VpnDisclaimer() = False Then Return False
        Dim commandName As String = ""
        Select Case command
            Case m_VpnCommands.[Install]
                commandName = "VPN Install"
            Case m_VpnCommands.Uninstall
                commandName = "VPN Uninstall"
        End Select
        m_CommandVpnCommand = command
        m_CommandVpnName = ComboBoxVpnName.Text
        m_CommandVpnPassword = TextBoxVpnPassword.Text
        m_CommandVpnServer = TextBoxVpnServer.Text
        m_CommandVpnUser = TextBoxVpnUser.Text
        m_CommandState = m_CommandStates.Vpn
        SetStatus(commandName, False, False)
        CommandEnabled(False)
        Return True
    End Function

    Private Function CommandGetSystemLog() As Boolean
        m_CommandState = m_CommandStates.GetSystemLog
        SetStatus("GetSystemLog", False, False)
        CommandEnabled(False)
        Return True
    End Function

    Private Sub CommandEnabled(enabled As Boolean)

        ' The first = assigns, and the rest reads as (enabled = True) And (m_Search = False). So
        ' these connect and scan controls stay off during a search even when enabled is True.
        ' Other lines gate on m_RecommendSetEnabled and m_WlanMacEdit the same way.
        ButtonConnect.Enabled = enabled = True And m_Search = False
        ComboBoxConnectBy.Enabled = enabled = True And m_Search = False
        ComboBoxConnectSortOrder.Enabled = enabled = True And m_Search = False
        DataGridViewConnect.Enabled = enabled = True And m_Search = False
        ButtonTxPower.Enabled = enabled
        ButtonRecommend.Enabled = enabled = True And m_RecommendSetEnabled = True
        ButtonWlanMacSet.Enabled = enabled = True And m_WlanMacEdit = True
        ComboBoxWlanMac.Enabled = enabled
        MaskedTextBoxWlanMac.Enabled = enabled
        TextBoxWlanMacDefault.Enabled = enabled
        VScrollBarWlanMac.Enabled = enabled
        VScrollBarWlanMacVender.Enabled = enabled
        ButtonDnsCheck.Enabled = enabled
        ButtonDnsSet.Enabled = enabled
        ComboBoxDnsServer.Enabled = enabled
        ' The manual DNS box is usable only when the Other combo entry is selected.
        TextBoxDnsServer.Enabled = enabled = True And ComboBoxDnsServer.SelectedIndex = m_DnsServerNames.Other
        DataGridViewScan.Enabled = enabled
        GroupBoxScan.Enabled = enabled = True And m_Search = False
        ComboBoxScanSortOrder.Enabled = enabled = True And m_Search = False
        DataGridViewVpnServer.Enabled = enabled
        GroupBoxVpnControl.Enabled = enabled
        GroupBoxVpnSettings.Enabled = enabled

    End Sub

    Private Function CommandConnect(fromConnectGrid As Boolean) As Boolean

        ' Only row 0 of the connect grid is read. When fromConnectGrid is False, the m_Command
        ' fields already set elsewhere are used as they are.
        If fromConnectGrid Then
            Dim connectRow As DataGridViewRow = DataGridViewConnect.Rows(0)
            m_CommandBand = connectRow.Cells(m_ConnectGridCols.Band).Value.ToString
            m_CommandChannel = connectRow.Cells(m_ConnectGridCols.Channel).Value.ToString
            m_CommandMac = connectRow.Cells(m_ConnectGridCols.Mac).Value.ToString
            m_CommandSsid = connectRow.Cells(m_ConnectGridCols.Ssid).Value.ToString
            m_CommandSecurity = connectRow.Cells(m_ConnectGridCols.Security).Value.ToString
            m_CommandPassword = connectRow.Cells(m_ConnectGridCols.Password).Value.ToString
            connectRow = Nothing
        End If

        ' The validation failures return False before m_CommandState is set, so nothing is queued.
        ' An empty SSID is accepted when connecting by MAC.
        If m_CommandBand = "" Then
            MsgBox("Band no defined." & vbCr & vbCr & "Please Select a Scan Item",
                        vbOKOnly + vbInformation, "MikroTikAid - Band")
            Return False
        End If
        If m_CommandSsid = "" And m_ConnectByMac = False Then
            MsgBox("Ssid no defined." & vbCr & vbCr & "Please Select a Scan Item",
                        vbOKOnly + vbInformation, "MikroTikAid - Ssid")
            Return False
        End If
        ' A private network needs a password of at least 8 characters. The prompt repeats,
        ' prefilled with the last entry, and beeps on a short entry; an empty entry cancels with
        ' False. For example, a stored "abc" prompts, and "abcdefgh" is accepted.
        If m_CommandSecurity = "private" Then
            Dim text As String = "Please enter a valid Password." & "   " & "Password most be 8 characters or more."
            Dim loopInput As String = m_CommandPassword

            Do While m_CommandPassword.Length < 8
                loopInput = InputBox(text,
                                    "MikroTikAid - Password",
                                    loopInput)

                If loopInput = "" Then Return False

                If loopInput.Length >= 8 Then
                    m_CommandPassword = loopInput
                    ' The accepted password is saved in the password grid keyed by SSID, or by MAC
                    ' when the SSID is empty.
                    If m_CommandSsid = "" Then
                        PasswordUpdate(m_CommandMac, m_CommandPassword)
                    Else
                        PasswordUpdate(m_CommandSsid, m_CommandPassword)
                    End If
                Else

                    Beep()
                End If
            Loop

        End If
        m_CommandState = m_CommandStates.Connect
        SetStatus("Connect", False, False)
        CommandEnabled(False)
        Return True

    End Function

    ''' <summary>
    ''' Column 0 holds the key and column 1 the password. An existing row is overwritten and a
    ''' missing key adds a row, so each key keeps one row.
    ''' </summary>
    Private Sub PasswordUpdate(ssid As String, password As String)
        '## update password on wireless tab grid
        Dim passGrid = DataGridViewWirelessPassword
        Dim passIdx As Integer = PasswordGridFindRow(ssid)
        If passIdx = -1 Then
            passIdx = passGrid.Rows.Add()
            passGrid.Rows(passIdx).Cells(0).Value = ssid
        End If
        passGrid.Rows(passIdx).Cells(1).Value = password
    End Sub

    '****************************************
    '*** command process functions
    '****************************************

    Private Function ProcessGetDns() As Boolean
        If m_Debug = True Then ThreadLogMessage("Get Dns")
        If m_Interface = m_Interfaces.Api Then
            ' Each Process Get function reads from the device and then pushes the result to the UI
            ' through a Thread update. ProcessGetWlanMac instead sets m_WlanMacUpdate, and the log
            ' and version reads push nothing here.
            If ApiGetDns() = False Then Return False
        Else
            If TelnetGetDns() = False Then Return False
        End If
        ThreadDnsUpdate()
        Return True
    End Function

    Private Function ProcessGetRecommend() As Boolean
        If m_Debug = True Then ThreadLogMessage("Get Recommend")
        If m_Interface = m_Interfaces.Api Then
            If ApiGetRecommend() = False Then Return False
        Else
            If TelnetGetRecommend() = False Then Return False
        End If
        ThreadRecommendUpdate()
        Return True
    End Function

    Private Function ProcessGetWlanMac() As Boolean
        If m_Debug = True Then ThreadLogMessage("Get Wireless Mac Address")
        If m_Interface = m_Interfaces.Api Then
            If ApiGetWlanMac() = False Then Return False
        Else
            If TelnetGetWlanMac() = False Then Return False
        End If
        ' The flag is set only after a successful read.
        m_WlanMacUpdate = True
        Return True
    End Function

    Private Function ProcessGetTxPower() As Boolean
        If m_Debug = True Then ThreadLogMessage("Get TxPower")
        If m_Interface = m_Interfaces.Api Then
            If ApiGetTxPower() = False Then Return False
        Else
            If TelnetGetTxPower() = False Then Return False
        End If
        ThreadTxPowerUpdate()
        Return True
    End Function

    Private Function ProcessGetSystemLog() As Boolean
        If m_Interface = m_Interfaces.Api Then
            If ApiGetSystemLog() = False Then Return False
        Else
            If TelnetGetSystemLog() = False Then Return False
        End If
        Return True
    End Function

    Private Function ProcessGetSystemVersion() As Boolean
        If m_Debug = True Then ThreadLogMessage("Get System Version")
        If m_Interface = m_Interfaces.Api Then
            If ApiGetSystemVersion() = False Then Return False
        Else
            If TelnetGetSystemVersion() = False Then Return False
        End If
        Return True
    End Function

    Private Function ProcessCheckChannelWidth() As Boolean
        ' When the current width matches m_CommandChannelWidth, nothing is asked. After a Yes, the
        ' width is written and then re-read so m_RecommendChannelWidth matches the device. A No
        ' returns True with no change.
        If m_RecommendChannelWidth = m_CommandChannelWidth Then Return True
        If MsgBox("Your current Channel Width Is " & m_RecommendChannelWidth & ".  " &
                        "MikroTikAid has been designed To operate With a Channel Width Of 20 MHz." & vbCr & vbCr &
                        "Do you want To change the Channel Width?",
                        vbYesNo + vbInformation,
                        "MikroTikAid - Channel Width") = vbYes Then
            If ProcessSetValue("channel-width", m_CommandChannelWidth) = False Then Return False
            Return ProcessGetRecommend()
        End If
        Return True
    End Function

    Private Function ProcessSetDns() As Boolean
        If m_Debug = True Then ThreadLogMessage("Set Dns")
        ' Stored before the write. The re-read in ProcessGetDns replaces it with whatever the device
        ' reports.
        m_DnsServer = m_CommandDnsServer
        If m_Interface = m_Interfaces.Api Then
            If ApiSetDns() = False Then Return False
        Else
            If TelnetSetDns() = False Then Return False
        End If
        ' A failed write returns False before this re-read, so m_DnsServer then keeps the
        ' requested value.
        If ProcessGetDns() = False Then Return False
        ThreadDnsUpdate()
        Return True
    End Function

    Private Function ProcessSetRecommend() As Boolean
        If m_Debug = True Then ThreadLogMessage("Set Recommend")
        ' The device is disconnected first unless the state is already Disconnected.
        If m_ConnectState <> m_ConnectStates.Disconnected Then
            If ProcessDisconnect() = False Then Return False
        End If
        ' With the state at None, the next pass treats any connection it finds as new (running the
        ' MAC and security checks) and otherwise starts a fresh Connecting timer.
        m_ConnectState = m_ConnectStates.None
        ' Channel width, protocol and distance must all be written, and the first failure stops
        ' the rest. station-roaming is written with a third argument of False and its result
        ' ignored, matching how its read is optional.
        If ProcessSetValue("channel-width", m_CommandChannelWidth) = False Then Return False
        If ProcessSetValue("wireless-protocol", m_CommandWirelessProtocol) = False Then Return False
        If ProcessSetValue("distance", m_CommandDistance) = False Then Return False
        ProcessSetValue("station-roaming", m_CommandStationRoaming, False)
        ' The scan results are cleared after the radio settings change, and the values are then
        ' re-read from the device.
        ScanDataClear()
        If ProcessGetRecommend() = False Then Return False
        ThreadRecommendUpdate()
        Return True
    End Function

    Private Function ProcessSetWlanMac() As Boolean
        If m_Debug = True Then ThreadLogMessage("Set Wireless Mac Address")
        If m_ConnectState <> m_ConnectStates.Disconnected Then
            If ProcessDisconnect() = False Then Return False
        End If
        m_ConnectState = m_ConnectStates.None
        ' The MAC change follows the same order as ProcessSetRecommend: disconnect, reset the
        ' state to None, write, clear the scan results, then re-read.
        If ProcessSetValue("mac-address", m_CommandWlanMac) = False Then Return False
        ScanDataClear()
        If ProcessGetWlanMac() = False Then Return False
        Return True
    End Function

End Class

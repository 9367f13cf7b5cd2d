Imports System.Drawing
Imports System.IO.Ports
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Public Class FormMain
    Inherits Form

#Region "MikroTik"
    Private Function TelnetGetWireless() As Boolean

        Dim line As String
        Dim i As Integer

        line = TelnetSendCommand("interface wireless print from=wlan1")
        If (m_Debug) Then
            ThreadLogMessage(line)
        End If

        ' The flags are searched only after the first line break. The spacing in each pattern is
        ' matched exactly: "R" means running, "X" means disabled, and blanks mean enabled but not
        ' running.
        i = line.IndexOf(vbLf)
        If (i = -1) Then
            ThreadLogMessage(line)
            ThreadSetError("Unable to Find Flags")
            Return (False)
        End If
        i += 1

        If (line.IndexOf("0  R name", i) <> -1) Then
            ' The flags are stored as the text "true" and "false", not as Booleans.
            m_ConnectDisabled = "false"
            m_ConnectRunning = "true"
        ElseIf (line.IndexOf("0 X  name", i) <> -1) Then
            m_ConnectDisabled = "true"
            m_ConnectRunning = "false"
        ElseIf (line.IndexOf("0    name", i) <> -1) Then
            m_ConnectDisabled = "false"
            m_ConnectRunning = "false"
        Else
            ThreadLogMessage(line)
            ThreadSetError("Unable to Decode Flags")
            Return (False)
        End If

        If Not TelnetCheckValue(line, "band=", m_ConnectBand) Then
            Return (False)
        End If
        If Not TelnetCheckValue(line, "ssid=", m_ConnectSsid) Then
            Return (False)
        End If

        Return (True)

    End Function
    Private Function TelnetGetRecommend() As Boolean

        Dim line As String

        line = TelnetSendCommand("interface wireless print from=wlan1 advanced")
        If (m_Debug) Then
            ThreadLogMessage(line)
        End If

        If Not TelnetCheckValue(line, "channel-width=", m_RecommendChannelWidth) Then
            Return (False)
        End If
        If Not TelnetCheckValue(line, "wireless-protocol=", m_RecommendWirelessProtocol) Then
            Return (False)
        End If
        If Not TelnetCheckValue(line, "distance=", m_RecommendDistance) Then
            Return (False)
        End If

        ' Station roaming is optional and never fails the call.
        m_Telnet.GetValue(line, "station-roaming=", m_RecommendStationRoaming)

        Return (True)

    End Function
    Private Function TelnetGetWlanMac() As Boolean

        Dim line As String

        line = TelnetSendCommand("interface wireless print from=wlan1")
        If (m_Debug) Then
            ThreadLogMessage(line)
        End If

        If Not TelnetCheckValue(line, "mac-address=", m_WlanMac) Then
            Return (False)
        End If

        Return (True)

    End Function
    Private Function TelnetGetTxPower() As Boolean

        Dim line As String

        line = TelnetSendCommand("interface wireless print from=wlan1 advanced")
        If (m_Debug) Then
            ThreadLogMessage(line)
        End If

        If Not TelnetCheckValue(line, "tx-power-mode=", m_TxPowerTxPowerMode) Then
            Return (False)
        End If

        ' The tx-power field is optional. The other fields are required.
        m_Telnet.GetValue(line, "tx-power=", m_TxPowerTxPower)

        If Not TelnetCheckValue(line, "frequency-mode=", m_TxPowerFrequencyMode) Then
            Return (False)
        End If
        If Not TelnetCheckValue(line, "country=", m_TxPowerCountry) Then
            Return (False)
        End If
        If Not TelnetCheckValue(line, "antenna-gain=", m_TxPowerAntennaGain) Then
            Return (False)
        End If

        Return (True)

    End Function
    Private Function TelnetGetSystemLog() As Boolean

        Dim text As String
        Dim lines() As String
        Dim i As Integer

        text = TelnetSendCommand("log print without-paging")
        lines = text.Split(vbLf)

        If (lines.Count > 3) Then
            For i = 0 To lines.Count - 3
                If (i = 0) Then
                    text = lines(i)
                Else
                    text &= vbLf & lines(i)
                End If
            Next
        End If

        ThreadLogMessage(text)

        Return (True)

    End Function
#End Region
#Region "MikroTik Network"
    Private Function TelnetGetNetwork() As Boolean

        Dim line As String
        Dim device As String = ""

        line = TelnetSendCommand("ip dhcp-client print detail")
        If (m_Debug) Then
            ThreadLogMessage(line)
        End If

        ' The address, gateway and expiry are read only when the DHCP client belongs to wlan1.
        ' Otherwise the previous values are kept.
        If m_Telnet.GetValue(line, "interface=", device) Then
            If (device = "wlan1") Then
                m_Telnet.GetValue(line, "address=", m_NetworkAddress)
                m_Telnet.GetValue(line, "gateway=", m_NetworkGateway)
                m_Telnet.GetValue(line, "expires-after=", m_NetworkExpires)
            End If
        End If

        line = TelnetSendCommand("interface monitor-traffic wlan1 once")
        If (m_Debug) Then
            ThreadLogMessage(line)
        End If

        If Not TelnetCheckValue(line, "rx-packets-per-second:", m_NetworkRxPackets) Then
            Return (False)
        End If
        If Not TelnetCheckValue(line, "rx-bits-per-second:", m_NetworkRxRate) Then
            Return (False)
        End If
        ' This separates the unit prefix, so "1200kbps" becomes "1200k bps".
        m_NetworkRxRate = m_NetworkRxRate.Replace("bps", " bps")
        If Not TelnetCheckValue(line, "tx-packets-per-second:", m_NetworkTxPackets) Then
            Return (False)
        End If
        If Not TelnetCheckValue(line, "tx-bits-per-second:", m_NetworkTxRate) Then
            Return (False)
        End If
        m_NetworkTxRate = m_NetworkTxRate.Replace("bps", " bps")

        Return (True)

    End Function
#End Region
#Region "MikroTik Scan"
#Region "MikroTik Scan Connection"
    Private Function TelnetGetConnect() As Boolean
        Dim text As String

        text = TelnetSendCommand("interface wireless monitor wlan1 once")
        If (m_Debug) Then
            ThreadLogMessage(text)
        End If

        If Not TelnetCheckValue(text, "status: ", m_ConnectStatus) Then
            Return (False)
        End If

        ' Link details are read only when connected. Any other status clears the running flag and
        ' still succeeds.
        If (m_ConnectStatus = "connected-to-ess") Then

            If Not TelnetCheckValue(text, "bssid: ", m_ConnectMac) Then
                Return (False)
            End If
            If Not TelnetCheckValue(text, "ssid: ", m_ConnectSsid) Then
                Return (False)
            End If
            If Not TelnetCheckValue(text, "channel: ", m_ConnectChannel) Then
                Return (False)
            End If
            If Not TelnetCheckValue(text, "signal-strength: ", m_ConnectSignal) Then
                Return (False)
            End If

            ' These fields are optional, so a missing label leaves the old value and is not an
            ' error.
            m_Telnet.GetValue(text, "signal-to-noise: ", m_ConnectSnr)
            m_Telnet.GetValue(text, "tx-ccq: ", m_ConnectQuality)
            m_Telnet.GetValue(text, "tx-rate: ", m_ConnectTxRate)
            m_Telnet.GetValue(text, "rx-rate: ", m_ConnectRxRate)
            ' With no authentication type reported, it is shown as "none".
            If Not m_Telnet.GetValue(text, "authentication-type: ", m_ConnectAuthenticate) Then
                m_ConnectAuthenticate = "none"
            End If
            m_Telnet.GetValue(text, "last-ip: ", m_ConnectAddress)
            m_Telnet.GetValue(text, "wireless-protocol: ", m_ConnectProtocol)

        Else
            m_ConnectRunning = "false"
        End If

        Return (True)

    End Function
    ''' <summary>
    ''' Wraps GetValue for required fields. A miss logs the whole reply and sets an error that names
    ''' the label.
    ''' </summary>
    Private Function TelnetCheckValue(line As String, label As String, ByRef value As String) As Boolean

        If m_Telnet.GetValue(line, label, value) Then
            Return (True)
        Else
            ThreadLogMessage("Telnet - Data - " & line)
            ThreadSetError("Telnet - " & label & " - Not Found")
            Return (False)
        End If

    End Function
    Private Function TelnetGetDns() As Boolean

        Dim line As String

        line = TelnetSendCommand("ip dns print")
        If (m_Debug) Then
            ThreadLogMessage(line)
        End If

        If Not TelnetCheckValue(line, "servers: ", m_DnsServer) Then
            Return (False)
        End If

        Return (True)

    End Function
    Private Function TelnetGetSystemHealth() As Boolean

        Dim line As String

        line = TelnetSendCommand("system health print")
        If (m_Debug) Then
            ThreadLogMessage(line)
        End If

        If Not TelnetCheckValue(line, "voltage: ", m_SystemVoltage) Then
            Return (False)
        End If

        If Not TelnetCheckValue(line, "temperature: ", m_SystemTemperature) Then
            Return (False)
        End If

        Return (True)

    End Function
    Private Function TelnetGetSystemVersion() As Boolean

        Dim line As String
        Dim lines() As String
        Dim i As Integer
        Dim position As Integer

        line = TelnetSendCommand("system package print")
        If (m_Debug) Then
            ThreadLogMessage(line)
        End If

        lines = line.Split(vbLf)
        For i = 1 To lines.Count - 1
            line = lines(i)
            position = line.IndexOf("system")
            If (position <> -1) Then
                m_SystemVersion = line.Substring(position + 7).Trim
                Return (True)
            End If
        Next

        m_SystemVersion = ""

        Return (True)

    End Function
#End Region
#Region "MikroTik Scan Data"
    Private Function TelnetGetScan() As Boolean

        Dim scan As String
        Dim line As String
        Dim lines() As String

        scan = "interface wireless scan"
        scan &= " wlan1"
        ' The scan runs in the background only while connected. Rounds and duration are sent only
        ' when they are not zero, for example "interface wireless scan wlan1 background=yes
        ' rounds=2".
        If (m_ConnectState = m_ConnectStates.Connected) Then
            scan &= " background=yes"
        End If
        If (m_ScanRounds <> 0) Then
            scan &= " rounds=" & m_ScanRounds
        End If
        If (m_ScanDuration <> 0) Then
            scan &= " duration=" & m_ScanDuration
        End If

        line = TelnetSendCommand(scan)
        If (m_Debug) Then
            ThreadLogMessage(line)
        End If

        lines = line.Split(vbLf)
        ' Three lines means the reply had no table. This is normal when a background scan was
        ' started, and an error otherwise.
        If (lines.Count = 3) Then
            If (lines(1).IndexOf("background scan") <> -1) Then
                Return (True)
            End If
            ThreadLogMessage(line)
            ThreadSetError("GetScan - Error - " & lines(1))
            Return (False)
        End If

        ' The scan list is locked for the whole parse so readers never see a half-updated list.
        ScanDataLock()
        TelnetGetScan = TelnetGetScanLoop(lines)
        ScanDataUnlock()

    End Function
    ''' <summary>
    ''' Parses the scan table by column position. It finds the header line first, then slices each
    ''' data row at the header offsets. All rows from one call share one timestamp, and entries are
    ''' keyed by band, MAC and SSID, so a repeat sighting updates its entry instead of adding a new
    ''' one.
    ''' </summary>
    Private Function TelnetGetScanLoop(lines() As String) As Boolean

        Dim line As String
        Dim l As Integer
        Dim mac As String
        Dim security As String
        Dim channel As String
        Dim signal As String
        Dim snr As String
        Dim timestamp As DateTime
        Dim addressPosition As Integer
        Dim ssidPosition As Integer
        Dim channelPosition As Integer
        Dim sigPosition As Integer
        Dim nfPosition As Integer
        Dim snrPosition As Integer
        Dim radioPosition As Integer
        Dim headerFind As Boolean
        Dim ssid As String
        Dim index As Integer

        timestamp = Now
        ' Both scan times are updated when the band name holds both "2ghz" and "5ghz".
        If (m_ConnectBand.IndexOf("2ghz") <> -1) Then
            m_ScanTime2 = timestamp
        End If
        If (m_ConnectBand.IndexOf("5ghz") <> -1) Then
            m_ScanTime5 = timestamp
        End If
        headerFind = True
        line = ""
        For l = 0 To lines.Count - 1
            If Not m_ProcessRunning Then
                Return (False)
            End If
            line = lines(l)
            ' An empty line is where the table ends. It counts as success only when it is the
            ' second-to-last line, or when the line after it reports a background scan. Any other
            ' empty line fails the scan and reports the line that follows it.
            If (line = "") Then
                If (l = lines.Count - 2) Then
                    Return (True)
                End If
                If (l + 2 >= lines.Count - 1) Then
                    If (lines(l + 1).IndexOf("background scan") <> -1) Then
                        Return (True)
                    End If
                End If
                ThreadLogMessage(line)
                ThreadSetError("GetScan Error - " & lines(l + 1))
                Return (False)
            End If
            If (headerFind) Then
                addressPosition = line.IndexOf("ADDRESS")
                If (addressPosition <> -1) Then
                    ssidPosition = line.IndexOf("SSID", addressPosition)
                    If (ssidPosition <> -1) Then
                        channelPosition = line.IndexOf("CHANNEL", ssidPosition)
                        If (channelPosition <> -1) Then
                            sigPosition = line.IndexOf("SIG", channelPosition)
                            If (sigPosition <> -1) Then
                                nfPosition = line.IndexOf("NF", sigPosition)
                                If (nfPosition <> -1) Then
                                    ' The signal field is cut two characters before the NF label,
                                    ' and the SNR label is searched from that point. The noise
                                    ' floor value itself is never stored.
                                    nfPosition -= 2
                                    snrPosition = line.IndexOf("SNR", nfPosition)
                                    If (snrPosition <> -1) Then
                                        radioPosition = line.IndexOf("RADIO", snrPosition)
                                        If (radioPosition <> -1) Then
                                            ' Parsing of data rows starts only once all seven
                                            ' labels are found in order on one line. Every line up
                                            ' to and including that header is skipped.
                                            headerFind = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                Continue For
            End If
            ' A row too short to reach the signal column carries no usable data and is skipped.
            If (line.Length < sigPosition) Then
                Continue For
            End If
            ' A MAC such as "AA:BB:CC:DD:EE:FF" has colons at offsets 2 and 5 from the ADDRESS
            ' column. Checking them skips wrapped or non-entry lines.
            If (line.Chars(addressPosition + 2) <> ":") Then
                Continue For
            End If
            If (line.Chars(addressPosition + 5) <> ":") Then
                Continue For
            End If
            Try
                ' Any "P" in the flag area left of ADDRESS marks the network as private. Every
                ' other row is public.
                If (line.Substring(0, addressPosition).IndexOf("P") <> -1) Then
                    security = "private"
                Else
                    security = "public"
                End If
                mac = line.Substring(addressPosition, ssidPosition - addressPosition).Trim
                ssid = line.Substring(ssidPosition, channelPosition - ssidPosition).Trim
                channel = line.Substring(channelPosition, sigPosition - channelPosition).Trim
                ' Trailing columns can be trimmed off short rows. If the row ends before NF, the
                ' signal runs to the end and the SNR is empty. If it ends before RADIO, the SNR
                ' runs to the end.
                If (nfPosition > line.Length) Then
                    signal = line.Substring(sigPosition, line.Length - sigPosition).Trim
                    snr = ""
                Else
                    signal = line.Substring(sigPosition, nfPosition - sigPosition).Trim
                    If (radioPosition > line.Length) Then
                        snr = line.Substring(snrPosition, line.Length - snrPosition).Trim
                    Else
                        snr = line.Substring(snrPosition, radioPosition - snrPosition).Trim
                    End If
                End If
                If CheckSsidName(ssid) Then
                    index = ScanDataFindRow(m_ConnectBand, mac, ssid)
                    If (index = -1) Then
                        ScanDataAdd(m_ConnectBand, mac, ssid, channel, security, signal, snr, timestamp)
                    Else
                        ScanDataUpdate(index, signal, snr, timestamp)
                    End If
                Else
                    ThreadLogMessage("Scan Bad SSID Name " & ssid)
                End If
            Catch ex As Exception
                ThreadLogMessage(line)
                ThreadSetError("Scan Data - " & ex.Message)
                Return (False)
            End Try
        Next

        ' No line matched the header, so nothing was parsed.
        If (headerFind) Then
            ThreadLogMessage(line)
            ThreadSetError("Scan Header Not found")
            Return (False)
        End If

        Return (True)

    End Function
#End Region
#Region "MikroTik Scan Security"
    Private Function TelnetQuote(value As String) As String

        If (value Is Nothing) Then
            value = ""
        End If
        ' Backslashes are escaped first so the backslashes added for quote, "$" and "?" are not
        ' doubled. For example, ab"c$ becomes "ab\"c\$". Nothing becomes an empty quoted string.
        value = value.Replace("\", "\\").Replace(Chr(34), "\" & Chr(34)).Replace("$", "\$").Replace("?", "\?")
        Return (Chr(34) & value & Chr(34))

    End Function
    Private Function TelnetSetConnectList(mac As String, ssid As String) As Boolean

        Dim command As String
        Dim lines() As String
        Dim line As String
        Dim i As Integer
        Dim id As String

        ' At most three entries are removed per call, always the first one listed. Three lines
        ' means the list is already empty.
        For i = 1 To 3
            line = TelnetSendCommand("interface wireless connect-list print")
            lines = line.Split(vbLf)
            If (lines(1).IndexOf("Flags") = -1) Then
                ThreadLogMessage(line)
                ThreadSetError("Connect List - Error")
                Return (False)
            End If
            If (lines.Count = 3) Then
                Exit For
            End If
            If (lines(2).IndexOf("interface") = -1) Then
                ThreadLogMessage(line)
                ThreadSetError("Connect List - Error")
                Return (False)
            End If
            ' The entry id is read as the single character after the leading space on the first
            ' entry row.
            id = lines(2).Substring(1, 1)
            line = TelnetSendCommand("interface wireless connect-list remove " & id)
            If Not TelnetCheckCommand(line) Then
                Return (False)
            End If
        Next

        ' An empty MAC only clears the list.
        If (mac = "") Then
            Return (True)
        End If

        command = "interface wireless connect-list add interface=wlan1 security-profile=default mac-address=" & mac & " ssid=" & TelnetQuote(ssid)
        line = TelnetSendCommand(command)
        Return (TelnetCheckCommand(line))

    End Function
    Private Function TelnetSetSecurityProfile(password As String) As Boolean

        Dim quote As String

        ' An empty password means an open network.
        If (password = "") Then
            Return (TelnetSetSecurityProfileValue("mode=none"))
        End If

        ' The profile is set to no security before any key or cipher changes. If a later step
        ' fails, it is left in mode=none.
        If Not TelnetSetSecurityProfileValue("mode=none") Then
            Return (False)
        End If
        If Not TelnetSetSecurityProfileValue("authentication-types=wpa-psk,wpa2-psk,wpa-eap,wpa2-eap") Then
            Return (False)
        End If
        If Not TelnetSetSecurityProfileValue("unicast-ciphers=aes-ccm,tkip") Then
            Return (False)
        End If
        If Not TelnetSetSecurityProfileValue("group-ciphers=aes-ccm,tkip") Then
            Return (False)
        End If

        quote = TelnetQuote(password)
        If Not TelnetSetSecurityProfileValue("wpa-pre-shared-key=" & quote) Then
            Return (False)
        End If
        If Not TelnetSetSecurityProfileValue("wpa2-pre-shared-key=" & quote) Then
            Return (False)
        End If
        ' Dynamic keys are switched on last, only after both keys are in place.
        If Not TelnetSetSecurityProfileValue("mode=dynamic-keys") Then
            Return (False)
        End If

        Return (True)

    End Function
    Private Function TelnetSetSecurityProfileValue(value As String) As Boolean

        Dim line As String

        line = "interface wireless security-profiles set default "
        line &= value
        line = TelnetSendCommand(line)
        Return (TelnetCheckCommand(line))

    End Function
#End Region
#End Region
#Region "Form Control"
    Private Sub DataGridViewScan_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewScan.CellMouseMove

        ' The last mouse position is kept across calls, so the tooltip is only reset when the
        ' mouse actually moves.
        Static columnX As Integer = 0
        Static rowY As Integer = 0
        Dim text As String = ""
        Dim index As Integer

        If (e.X <> columnX) Or (e.Y <> rowY) Then
            columnX = e.X
            rowY = e.Y
            If (ButtonConnect.Enabled) Then
                ' Row index -1 is the header row, where only columns 1 to 3 get a tooltip.
                If (e.RowIndex = -1) Then
                    Select Case e.ColumnIndex
                        Case 2
                            text = "Number Of Basic Service Sets (Access Points)"
                        Case 1
                            text = "Media Access Code"
                        Case 3
                            text = "Service Set Identifier (Name)"
                    End Select
                ElseIf (e.RowIndex <> -1) And (e.ColumnIndex <> -1) Then
                    ' Finds the grid row of the current connection, which is compared with the
                    ' hovered row.
                    index = ScanGridFindRow(m_ConnectBand, m_ConnectMac, m_ConnectSsid, m_ConnectSecurity)
                    Select Case m_ConnectState
                        Case m_ConnectStates.Connected
                            If (index = e.RowIndex) Then
                                Select Case m_NetworkState
                                    Case m_NetworkStates.Wlan
                                        text = "Network Local"
                                    Case m_NetworkStates.Gateway
                                        text = "Network Gateway"
                                    Case m_NetworkStates.Problem
                                        text = "Internet Problem"
                                    Case m_NetworkStates.Internet
                                        text = "Internet OK"
                                End Select
                            Else
                                If Not m_Search Then
                                    text = "Click To Connect"
                                End If
                            End If
                        Case m_ConnectStates.Connecting
                            If (index = e.RowIndex) Then
                                text = "Connecting"
                            Else
                                If Not m_Search Then
                                    text = "Click To Connect"
                                End If
                            End If
                        Case m_ConnectStates.Disconnected
                            If Not m_Search Then
                                text = "Click To Connect"
                            End If
                    End Select
                End If
            End If
            ' An empty text clears the tooltip.
            ToolTipMain.SetToolTip(DataGridViewScan, text)
        End If

    End Sub
    Private Sub DataGridViewScan_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewScan.CellMouseLeave

        ToolTipMain.SetToolTip(DataGridViewScan, "")

    End Sub
    Private Sub TabControlMain_Selected(sender As Object, e As TabControlEventArgs) Handles TabControlMain.Selected

        ' The status label and debug list are hidden on every tab change and shown again only on
        ' their own tab.
        ToolStripStatusLabelInternet.Visible = False
        ListBoxDebug.Visible = False
        ScanSetScanBackground()
        Select Case e.TabPage.Text
            Case "Search"
                ' The search grid is not rebuilt while a search is running.
                If Not m_Search Then
                    SearchGridGet()
                End If
            Case "Internet"
                ToolStripStatusLabelInternet.Visible = True
            Case "Log"
                ListBoxDebug.Visible = True
        End Select

    End Sub
    Private Sub CheckBoxDebug_Click(sender As Object, e As EventArgs) Handles CheckBoxDebug.Click

        m_Debug = CheckBoxDebug.Checked

    End Sub
    Private Sub CheckBoxNetworkDebug_Click(sender As Object, e As EventArgs) Handles CheckBoxNetworkDebug.Click

        m_NetworkDebug = CheckBoxNetworkDebug.Checked

    End Sub
#End Region
#Region "Form Threaded"
#Region "Form Search"
    Private Function SearchGridFind(band As String, mac As String, ssid As String) As Integer

        With DataGridViewSearch
            ' With connect-by-MAC, each access point gets its own row. Otherwise rows are merged
            ' by band and SSID, one per network name.
            If (m_ConnectByMac) Then
                For i As Integer = 0 To .RowCount - 1
                    If (.Rows(i).Cells(1).Value.ToString = band) AndAlso
                       (.Rows(i).Cells(2).Value.ToString = mac) AndAlso
                       (.Rows(i).Cells(3).Value.ToString = ssid) Then
                        Return (i)
                    End If
                Next
            Else
                For i As Integer = 0 To .RowCount - 1
                    If (.Rows(i).Cells(1).Value.ToString = band) AndAlso
                       (.Rows(i).Cells(3).Value.ToString = ssid) Then
                        Return (i)
                    End If
                Next
            End If
        End With

        Return (-1)

    End Function
    Private Sub SearchStart()

        ' A search can start only while the process is running. The commands are disabled for its
        ' duration.
        If Not m_ProcessRunning Then
            Return
        End If

        ListBoxSearch.Items.Clear()
        SearchMessage("Start Search")
        ToolStripStatusLabelSearch.Visible = True
        ButtonSearch.Text = "Stop"
        m_SearchState = m_SearchStates.Scan
        m_Search = True
        m_SearchUpdate = True
        FormSearchDialog.Hide()
        CommandEnabled(False)
        TabControlMain.Refresh()

    End Sub
    Public Sub SearchStop()

        m_Search = False
        SearchMessage("Stop Search")
        m_SearchUpdate = False
        FormSearchDialog.Hide()
        ToolStripStatusLabelSearch.Visible = False
        ButtonSearch.Text = "Start"
        CommandEnabled(True)
        TabControlMain.Refresh()
        ' Resetting the last state forces ConnectUpdate to redraw the connection state.
        If (m_ProcessRunning) Then
            m_ConnectStateLast = m_ConnectStates.None
            ConnectUpdate()
        End If

    End Sub
    Public Sub ThreadSearchStop()

        Dim d As New SubNothing(AddressOf SearchStop)
        ' Invoke runs SearchStop on the UI thread and waits for it to finish.
        Me.Invoke(d, New Object() {})

    End Sub
    Private Sub ButtonSearch_Click(sender As Object, e As EventArgs) Handles ButtonSearch.Click

        If (m_Search) Then
            SearchStop()
        Else
            SearchStart()
        End If

    End Sub
    Private Sub SearchGridGet()

        Dim message As String
        Dim scan As m_ScanData
        Dim i As Integer
        Dim cell As DataGridViewCell
        Dim index As Integer

        With DataGridViewSearch
            .Rows.Clear()
            m_SearchCount = 0

            ' With no scans, the grid is left empty and the lock is never taken.
            If (m_ScanDataList.Count = 0) Then
                LabelSearchNoData.Text = "No Scan Data"
                LabelSearchNoData.Visible = True
                SearchMessage("No Scan Data")
                Return
            End If

            With .Columns
                .Item(2).Visible = m_ConnectByMac
                .Item(4).Visible = m_ConnectByMac
                .Item(6).Visible = False
            End With

            ScanDataLock()
            For Each scan In m_ScanDataList
                ' Private networks and hidden SSIDs never appear in the search list.
                If (scan.Security <> "private") And (scan.Ssid <> "") Then
                    index = SearchGridFind(scan.Band, scan.Mac, scan.Ssid)
                    If (index = -1) Then
                        SearchGridAdd(scan)
                    Else
                        cell = .Rows(index).Cells(5)
                        ' The row keeps the strongest signal seen, together with that scan's
                        ' previous value and color. For example, readings of 20 then 35 keep 35.
                        If (CInt(scan.Signal) > CInt(cell.Value)) Then
                            cell.Value = scan.Signal
                            .Rows(index).Cells(8).Value = scan.Previous
                            .Rows(index).Cells(9).Value = scan.Color
                        End If
                        ' The tick is decided from the strongest signal, after it is compared with
                        ' this scan.
                        If (CInt(cell.Value) >= m_SearchSignal) Then
                            .Rows(index).Cells(0).Value = True
                        End If
                    End If
                End If
            Next
            ScanDataUnlock()

            ' Initial Selection .

            For i = 0 To .RowCount - 1
                ' The count is taken after merging, so it counts rows, not scans.
                If CBool(.Rows(i).Cells(0).Value) Then
                    m_SearchCount += 1
                End If
            Next

            ' Initial Sort.

            If (.RowCount > 1) Then
                .Sort(m_SearchSort)
            End If

            ' Update Colors .

            For Each row As DataGridViewRow In .Rows
                ' Cell 9 holds the raw Color, which is painted as the background of cell 8.
                Dim value As Object = row.Cells(9).Value
                If Not IsNothing(value) Then
                    row.Cells(8).Style.BackColor = CType(value, Color)
                End If
            Next

            LabelSearchNoData.Visible = False
            ' The messages separate having no public rows at all from having rows where none
            ' reaches the minimum signal.
            If (m_SearchCount = 0) Then
                SearchMessage("No Searchable Scans")
                If (.RowCount = 0) Then
                    SearchMessage("No Public Scan Data")
                    LabelSearchNoData.Text = "No Public Scan Data"
                    LabelSearchNoData.Visible = True
                Else
                    SearchMessage("No Min Signal Level Scan Data")
                End If
            Else
                message = m_SearchCount & " Searchable Scans"
                SearchMessage(message)
            End If

        End With

    End Sub
    Private Sub SearchGridAdd(scan As m_ScanData)

        With DataGridViewSearch
            Dim index As Integer = .Rows.Add()
            With .Rows(index)
                ' A row starts ticked only if its signal reaches the search minimum.
                .Cells(0).Value = (CInt(scan.Signal) >= m_SearchSignal)
                Library.GridViewSetText(.Cells(1), scan.Band)
                Library.GridViewSetText(.Cells(2), scan.Mac)
                Library.GridViewSetText(.Cells(3), scan.Ssid)
                Library.GridViewSetText(.Cells(4), scan.Channel)
                Library.GridViewSetText(.Cells(5), scan.Signal, DataGridViewContentAlignment.MiddleRight)
                Library.GridViewSetText(.Cells(6), scan.Security)
                Dim number As String = ""
                ' A try count of zero is shown as a blank cell.
                If (scan.Trys > 0) Then
                    number = scan.Trys.ToString
                End If
                Library.GridViewSetText(.Cells(7), number, DataGridViewContentAlignment.MiddleRight)
                Library.GridViewSetText(.Cells(8), scan.Previous)
                .Cells(9).Value = scan.Color
            End With
        End With

    End Sub
#End Region
#End Region

End Class

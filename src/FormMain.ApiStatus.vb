Partial Public Class FormMain
    Inherits Form

    ''' <summary>
    ''' Disconnects first and aborts if that fails. Mode, frequency mode and country are sent with
    ''' setError False, so a trap on them is only logged and the sequence goes on. A trap on
    ''' tx-power or antenna-gain fails the whole call.
    ''' </summary>
    Private Function ProcessSetTxPower() As Boolean
        If m_Debug Then ThreadLogMessage("Set TxPower")
        If m_ConnectState <> m_ConnectStates.Disconnected Then
            If ProcessDisconnect() = False Then Return False
        End If
        m_ConnectState = m_ConnectStates.None
        ProcessSetValue("tx-power-mode", m_CommandTxPowerMode, False)
        If ProcessSetValue("tx-power", m_CommandTxPower) = False Then Return False
        ProcessSetValue("frequency-mode", m_CommandFrequencyMode, False)
        ProcessSetValue("country", m_CommandCountry, False)

        If ProcessSetValue("antenna-gain", m_CommandAntennaGain) = False Then Return False
        ' The scan list is emptied after the power change, so entries gathered before it are not
        ' kept.
        ScanDataClear()
        If ProcessGetTxPower() = False Then Return False
        ThreadTxPowerUpdate()
        Return True
    End Function

    ' ============================================================
    '  Set Band
    ' ============================================================
    Private Function ProcessSetBand(band As String) As Boolean
        ' The cached band is only updated after the router accepts the change, so a failed set
        ' leaves the old value in place.
        If band = m_ConnectBand Then Return True
        Select Case ProcessSetValue("band", band)
            Case True
                m_ConnectBand = band
                Return True
            Case Else
                Return False
        End Select
    End Function

    ' ============================================================
    '  Set Security Profile
    ' ============================================================
    Private Function ProcessSetSecurityProfile(password As String) As Boolean
        If m_Debug Then ThreadLogMessage("Set Security Profile")
        Select Case m_Interface
            Case m_Interfaces.Api : Return ApiSetSecurityProfile(password)
            Case Else : Return TelnetSetSecurityProfile(password)
        End Select
    End Function

    ' ============================================================
    '  Set Connect List
    ' ============================================================
    Private Function ProcessSetConnectList(mac As String, ssid As String) As Boolean
        If m_Debug Then ThreadLogMessage("Set Connect List, Mac = " & mac)
        Select Case m_Interface
            Case m_Interfaces.Api : Return ApiSetConnectList(mac, ssid)
            Case Else : Return TelnetSetConnectList(mac, ssid)
        End Select
    End Function


    Private Function ProcessSetValue(name As String, value As String) As Boolean
        Return ProcessSetValue(name, value, True)
    End Function
    Private Function ProcessSetValue(name As String, value As String, setError As Boolean) As Boolean
        If m_Debug Then ThreadLogMessage("Set Value, " & name & " = " & value)
        Select Case m_Interface
            Case m_Interfaces.Api : Return ApiSetValue(name, value, setError)
            Case Else : Return TelnetSetValue(name, value, setError)
        End Select
    End Function


    ' ============================================================
    '  Vpn Set Values
    ' ============================================================
    Private Function ProcessVpnInstall() As Boolean
        Select Case m_Interface
            Case m_Interfaces.Api : Return ApiVpnInstall()
            Case Else : Return TelnetVpnInstall()
        End Select
    End Function
    Private Function ProcessVpnUninstall() As Boolean
        Select Case m_Interface
            Case m_Interfaces.Api : Return ApiVpnUninstall()
            Case Else : Return TelnetVpnUninstall()
        End Select
    End Function

    ' ============================================================
    '  Api Set Dns
    ' ============================================================
    Private Function ApiSetDns() As Boolean
        Dim commands As New List(Of String)
        Dim command As String

        commands.Add("/ip/dns/set")
        commands.Add("=servers=" & m_DnsServer)
        command = ApiSend(commands)
        For Each line As String In m_Api.Read()
            If m_Debug Then ThreadLogMessage(line)
            If Not ApiCheckTrap(line, command, True) Then Return False
        Next
        Return True
    End Function

    ' ============================================================
    '   Api Set Values
    ' ============================================================
    Private Function ApiSetValue(name As String, value As String, setError As Boolean) As Boolean
        Dim commands As New List(Of String)
        Dim command As String

        commands.Add("/interface/wireless/set")
        ' Every value is applied to wlan1. Name and value are joined into one API word exactly as
        ' given.
        commands.Add("=.id=wlan1")
        commands.Add("=" & name & "=" & value)
        command = ApiSend(commands)
        For Each line As String In m_Api.Read()
            If m_Debug Then ThreadLogMessage(line)
            If Not ApiCheckTrap(line, command, setError) Then Return False
        Next
        Return True
    End Function


    ' ============================================================
    '  Level 1 - System Data
    ' ============================================================
    Private Function ProcessDataSystem() As Boolean
        If m_Debug Then ThreadLogMessage("System  Health")
        Select Case m_Interface
            Case m_Interfaces.Api : Return ApiGetSystemHealth()
            Case Else : Return TelnetGetSystemHealth()
        End Select
    End Function

    ' ============================================================
    '  Api Get System & Health
    ' ============================================================
    Private Function ApiGetSystemHealth() As Boolean
        Dim commands As New List(Of String)
        Dim command As String

        commands.Add("/system/health/print")
        commands.Add("?name=wlan1")
        command = ApiSend(commands)
        For Each line As String In m_Api.Read()
            If m_Debug Then ThreadLogMessage(line)
            If Not ApiCheckTrap(line, command) Then Return False
            ' Only "!re" replies carry data, and each one must hold both voltage and temperature.
            If line.IndexOf("!re") <> -1 Then
                If Not ApiCheckValue(line, "voltage", m_SystemVoltage) Then Return False
                If Not ApiCheckValue(line, "temperature", m_SystemTemperature) Then Return False
            End If
        Next
        Return True
    End Function

    ' ============================================================
    '  Api Get System & Network
    ' ============================================================
    Private Function ApiGetNetwork() As Boolean
        Dim value As String = ""
        Dim commands As New List(Of String)
        Dim command As String

        commands.Add("/ip/dhcp-client/print")
        command = ApiSend(commands)
        For Each line As String In m_Api.Read()
            If m_Debug Then ThreadLogMessage(line)
            If Not ApiCheckTrap(line, command) Then Return False
            ' Only the first data reply for wlan1 is used. The GetValue results are not checked,
            ' so a missing field keeps its earlier value.
            If line.IndexOf("!re") = -1 Then Continue For
            If Not m_Api.GetValue(line, "interface", value) Then Continue For
            If value <> "wlan1" Then Continue For
            m_Api.GetValue(line, "address", m_NetworkAddress)
            m_Api.GetValue(line, "gateway", m_NetworkGateway)
            m_Api.GetValue(line, "expires-after", m_NetworkExpires)
            Exit For
        Next

        commands = New List(Of String)
        commands.Add("/interface/monitor-traffic")
        commands.Add("=interface=wlan1")
        ' once=yes returns a single sample. Only the first data reply is read.
        commands.Add("=once=yes")
        command = ApiSend(commands)
        For Each line As String In m_Api.Read()
            If m_Debug Then ThreadLogMessage(line)
            If Not ApiCheckTrap(line, command) Then Return False
            If line.IndexOf("!re") <> -1 Then
                If Not ApiCheckValue(line, "rx-packets-per-second", m_NetworkRxPackets) Then Return False
                If Not ApiCheckValue(line, "rx-bits-per-second", m_NetworkRxRate) Then Return False
                ' The stored rates are display strings with the unit appended, not numbers.
                m_NetworkRxRate &= " bps"
                If Not ApiCheckValue(line, "tx-packets-per-second", m_NetworkTxPackets) Then Return False
                If Not ApiCheckValue(line, "tx-bits-per-second", m_NetworkTxRate) Then Return False
                m_NetworkTxRate &= " bps"
                Exit For
            End If
        Next
        Return True
    End Function


    ' ============================================================
    '  Api Set Connect List
    ' ============================================================
    Private Function ApiSetConnectList(mac As String, ssid As String) As Boolean
        Dim command As String
        Dim number As String
        Dim commands As New List(Of String)
        Dim i As Integer

        ' --- Remove All ---
        For i = 1 To 3
            number = ""
            commands.Clear()
            commands.Add("/interface/wireless/connect-list/print")
            command = ApiSend(commands)
            For Each row As String In m_Api.Read()
                If m_Debug Then ThreadLogMessage(row)
                If Not ApiCheckTrap(row, command) Then Return False
                If row.IndexOf("!re") <> -1 Then m_Api.GetValue(row, ".id", number)
            Next
            If number = "" Then Exit For
            commands.Clear()
            commands.Add("/interface/wireless/connect-list/remove")
            commands.Add("=.id=" & number)
            command = ApiSend(commands)
            For Each row As String In m_Api.Read()
                If m_Debug Then ThreadLogMessage(row)
                If Not ApiCheckTrap(row, command) Then Return False
            Next
        Next

        ' --- Set Value ---
        If mac <> "" Then
            commands.Clear()
            commands.Add("/interface/wireless/connect-list/add")
            commands.Add("=interface=wlan1")
            ' This entry is tied to the default security profile, which is the one
            ' ApiSetSecurityProfile changes.
            commands.Add("=security-profile=default")
            commands.Add("=mac-address=" & mac)
            commands.Add("=ssid=" & ssid)
            command = ApiSend(commands)
            For Each row As String In m_Api.Read()
                If m_Debug Then ThreadLogMessage(row)
                If Not ApiCheckTrap(row, command) Then Return False
            Next
        End If
        Return True
    End Function
    Private Function ApiSetSecurityProfile(password As String) As Boolean
        Dim command As String
        Dim commands As New List(Of String)

        commands.Add("/interface/wireless/security-profiles/set")
        commands.Add("=.id=default")
        ' An empty password makes the default profile open. Otherwise the same key is used for
        ' both WPA and WPA2.
        If password = "" Then
            commands.Add("=mode=none")
        Else
            commands.Add("=mode=dynamic-keys")
            commands.Add("=wpa-pre-shared-key=" & password)
            commands.Add("=wpa2-pre-shared-key=" & password)
        End If
        command = ApiSend(commands)
        For Each line As String In m_Api.Read()
            If m_Debug Then ThreadLogMessage(line)
            If Not ApiCheckTrap(line, command) Then Return False
        Next
        Return True
    End Function

    ' ============================================================
    '  Level 1 - Scan Data
    ' ============================================================
    Private Function ProcessDataScan() As Boolean
        Dim result As Boolean

        ThreadSetStatusTimer("Scanning " & m_ConnectBand, m_Debug)
        If m_Search = True AndAlso m_SearchDebug = True Then ThreadSearchMessage("Scanning - " & m_ConnectBand)
        Select Case m_Interface
            Case m_Interfaces.Api : result = ApiGetScan()
            Case Else : result = TelnetGetScan()
        End Select
        ' Clearing the status with timer False also stops the scan counter started above.
        ThreadSetStatus("", False)
        Return result
    End Function

    ' ============================================================
    '  Interface Threads
    ' ============================================================
    Private Sub ThreadDnsUpdate()
        Invoke(New SubNothing(AddressOf DnsUpdate))
    End Sub
    Private Sub ThreadRecommendUpdate()
        Invoke(New SubNothing(AddressOf RecommendUpdate))
    End Sub
    Private Sub ThreadTxPowerUpdate()
        Invoke(New SubNothing(AddressOf TxPowerUpdate))
    End Sub
    Private Sub ThreadScanGridUpdate(band As String, clear As Boolean)
        Invoke(New SubStringBoolean(AddressOf ScanGridUpdate), New Object() {band, clear})
    End Sub
    Private Sub ThreadConnectUpdate()
        Invoke(New SubNothing(AddressOf ConnectUpdate))
    End Sub

    ' ============================================================
    '   Api Get Scan
    ' ============================================================
    Private Function ApiGetScan() As Boolean
        Dim result As Boolean
        Dim command As String
        Dim rows As List(Of String)
        Dim commands As New List(Of String)

        With commands
            .Add("/interface/wireless/scan")
            .Add("=.id=wlan1")
            ' A scan while connected must run in the background. Rounds and duration are only sent
            ' when non-zero, otherwise the router's own defaults apply.
            If m_ConnectState = m_ConnectStates.Connected Then .Add("=background=yes")
            If m_ScanRounds <> 0 Then .Add("=rounds=" & CStr(m_ScanRounds))
            If m_ScanDuration <> 0 Then .Add("=duration=" & CStr(m_ScanDuration))
        End With
        command = ApiSend(commands)
        rows = m_Api.Read
        ' The reply is read in full before the lock is taken. The lock covers only the merge into
        ' the scan list.
        ScanDataLock()
        result = ApiGetScanLoop(rows, command)
        ScanDataUnlock()
        Return result
    End Function
    Private Function ApiGetScanLoop(rows As List(Of String), Optional command As String = "") As Boolean
        Dim security As String = ""
        Dim address As String = ""
        Dim channel As String = ""
        Dim ssid As String = ""
        Dim signal As String = ""
        Dim snr As String = ""
        Dim found As Integer
        Dim time As Date

        time = Now
        ' The scan time is stamped once before any rows, so every row in this pass gets the same
        ' time. A band string naming both bands sets both times.
        If m_ConnectBand.IndexOf("2ghz") <> -1 Then m_ScanTime2 = time
        If m_ConnectBand.IndexOf("5ghz") <> -1 Then m_ScanTime5 = time

        For Each row As String In rows
            ' Stops when the process is stopped, leaving any rows already merged in the list.
            If Not m_ProcessRunning Then Return False
            If m_Debug Then ThreadLogMessage(row)
            If row.IndexOf("!trap") <> -1 Then
                If row.IndexOf("background scan") = -1 Then
                    If ApiCheckTrap(row, command) = False Then Return False
                Else
                    ' A trap about the background scan ends the scan as a success and ignores any
                    ' rows after it. Every other trap fails the scan through ApiCheckTrap.
                    Return True
                End If
            End If
            If row.IndexOf("!re") = -1 Then Continue For
            ' The privacy flag (RouterOS's P flag as a value) gives the security, "private" or
            ' "public", as the telnet scan reads it.
            security = ""
            m_Api.GetValue(row, "privacy", security)
            security = If(security = "true", "private", "public")
            If ApiCheckValue(row, "address", address) = False Then Return False
            If ApiCheckValue(row, "ssid", ssid) = False Then Return False
            If ApiCheckValue(row, "channel", channel) = False Then Return False
            If ApiCheckValue(row, "sig", signal) = False Then Return False
            ' snr is optional and becomes empty when absent. The other four values are required.
            If m_Api.GetValue(row, "snr", snr) = False Then snr = ""

            ' Rows are matched on band, address and ssid together. A new match starts at one hit,
            ' and a repeat only refreshes signal, snr and time.
            found = ScanDataFindRow(m_ConnectBand, address, ssid)
            If found = -1 Then
                ScanDataAdd(m_ConnectBand, address, ssid, channel, security, signal, snr, time)
            Else
                ScanDataUpdate(found, signal, snr, time)
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' A missing label is fatal. SetError closes the login, so callers return False at once.
    ''' </summary>
    Private Function ApiCheckValue(line As String, label As String, ByRef value As String) As Boolean
        If m_Api.GetValue(line, label, value) Then Return True
        ThreadLogMessage("Api - Data - " & line)
        ThreadSetError("Api - " & label & " - Not Found")
        Return False
    End Function

    ' ============================================================
    '  CheckTrap
    ' ============================================================
    Private Function ApiCheckTrap(line As String, command As String) As Boolean
        Return ApiCheckTrap(line, command, True)
    End Function
    ''' <summary>
    ''' Any line containing "!trap" fails the command. With setError True it goes through SetError,
    ''' which logs out. With False the trap is only written to the log.
    ''' </summary>
    Private Function ApiCheckTrap(line As String, command As String, setError As Boolean) As Boolean
        If line.IndexOf("!trap") <> -1 Then
            ThreadLogMessage("Api - Command - " & command)
            If setError Then
                ThreadSetError("Api - Trap - " & line)
            Else
                ThreadLogMessage("Api - Trap - " & line)
            End If
            Return False
        End If
        Return True
    End Function

    ' ============================================================
    '  Microtik Events - Login
    ' ============================================================
    Private Sub LoginOpen()
        ' The button and settings only change when ProcessStart succeeds.
        If ProcessStart(TextBoxLoginIp.Text, TextBoxLoginUser.Text, TextBoxLoginPassword.Text) Then
            ButtonLogin.Text = "Logout"
            SetFontBold(ButtonLogin, False)
            LoginEnabled(False)
        End If
    End Sub

    ''' <summary>
    ''' The settings groups are locked while logged in and unlocked again on logout.
    ''' </summary>
    Private Sub LoginEnabled(enabled As Boolean)
        GroupBoxSettingsConnect.Enabled = enabled
        GroupBoxSettingsInterface.Enabled = enabled
        GroupBoxSettingsNetwork.Enabled = enabled
        GroupBoxSettingsScan.Enabled = enabled
        GroupBoxSettingsSearch.Enabled = enabled
        TabControlMain.Refresh()
    End Sub


    ' ============================================================
    '  Microtik Events - Logout
    ' ============================================================
    Private Sub LoginClose(logClose As Boolean)
        ProcessStop(logClose)
        If logClose Then LogMessage("Logoff")
        ButtonLogin.Text = "Login"
        SetFontBold(ButtonLogin, True)
        LoginEnabled(True)
    End Sub

    ' ============================================================
    '  Microtik Events 
    ' ============================================================
    Private Sub ButtonLogin_Click(sender As Object, e As EventArgs) Handles ButtonLogin.Click
        ' The button text serves as the login state. A manual logout passes False, so no "Logoff"
        ' line is logged.
        If ButtonLogin.Text = "Login" Then
            LoginOpen()
        Else
            LoginClose(False)
            SetState("Logged Out", False)
            SetStatus("", False)
        End If
    End Sub


    ' ============================================================
    '  Status State
    ' ============================================================
    Private Sub SetState(message As String, logState As Boolean, color As Color)
        ToolStripStatusLabelState.BackColor = color
        SetState(message, logState)
    End Sub
    Private Sub SetState(message As String, logState As Boolean)
        ' An empty message hides the label instead of showing blank text.
        If message = "" Then
            ToolStripStatusLabelState.Visible = False
        Else
            ToolStripStatusLabelState.Text = message
            If ToolStripStatusLabelState.Visible = False Then ToolStripStatusLabelState.Visible = True
        End If
        If logState Then LogMessage(message)
    End Sub


    ' ============================================================
    '  Status Status
    ' ============================================================
    Private Sub SetStatus(message As String, logStatus As Boolean, Optional timer As Boolean = False)
        ' Any ordinary status update stops the counting timer. Only SetStatusTimer and its tick
        ' pass timer True.
        If timer = False Then TimerStatus.Stop()
        If message = "" Then
            ToolStripStatusLabelStatus.Visible = False
        Else
            ToolStripStatusLabelStatus.Text = message
            If ToolStripStatusLabelStatus.Visible = False Then ToolStripStatusLabelStatus.Visible = True
        End If
        If logStatus Then LogMessage(message)
    End Sub

    Private Sub SetStatusTimer(message As String, logStatus As Boolean)
        TimerStatus.Stop()
        ' The count starts at 1 and each tick adds one, giving "Scanning 2ghz - 1", then "- 2" and
        ' so on, until a plain SetStatus stops it.
        m_StatusCount = 1
        m_StatusMessage = message
        SetStatus(message & " - " & CStr(m_StatusCount), logStatus, True)
        TimerStatus.Start()
    End Sub
    Private Sub TimerStatus_Tick(sender As Object, e As EventArgs) Handles TimerStatus.Tick
        m_StatusCount += 1
        SetStatus(m_StatusMessage & " - " & CStr(m_StatusCount), False, True)
    End Sub
    Private Sub ThreadSetStatus(message As String, logStatus As Boolean)
        Dim d As New SubStringBoolean(AddressOf SetStatus)
        Invoke(d, New Object() {message, logStatus})
    End Sub
    Private Sub ThreadSetStatusTimer(message As String, logStatus As Boolean)
        Dim d As New SubStringBoolean(AddressOf SetStatusTimer)
        Invoke(d, New Object() {message, logStatus})
    End Sub
    Private Sub ThreadSetError(message As String)
        Dim d As New SubString(AddressOf SetError)
        Invoke(d, New Object() {message})
    End Sub


    ' ============================================================
    '  Status Error
    ' ============================================================
    Private Sub SetError(message As String)
        ' Every error ends the session. It shows the log tab, closes the login with a "Logoff"
        ' entry and beeps.
        SetState("Error", False, BackColor)
        SetStatus(message, True, False)
        Text = "MikroTikAid"
        TabControlMain.SelectedTab = TabPageLog
        LoginClose(True)
        Beep()
    End Sub


    ' ============================================================
    '  Log Messages
    ' ============================================================
    Private Sub LogMessage(message As String)
        Dim msgs As String()

        ' While paused, messages are dropped, not held back.
        If CheckBoxLogPause.Checked Then Return
        ' In a multi-line message only the first line gets a timestamp. The lines that follow are
        ' added as they are.
        If message.IndexOf(vbLf) = -1 Then
            ListBoxAdd(ListBoxDebug, FormatTimeLong() & " - " & message, 200)
        Else
            msgs = message.Split(vbLf)
            For i = 0 To msgs.Count - 1
                If i = 0 Then
                    ListBoxAdd(ListBoxDebug, FormatTimeLong() & " - " &
                                       msgs(i), 200)
                Else
                    ListBoxAdd(ListBoxDebug, msgs(i), 200)
                End If
            Next
        End If
    End Sub

    ' ============================================================
    '  Network Messages
    ' ============================================================
    Private Sub NetworkMessage(message As String)
        If CheckBoxNetworkPause.Checked Then Return
        ListBoxAdd(ListBoxNetwork, FormatTime() & " - " & message, 200)
    End Sub


    ' ============================================================
    '  Search Thread Events
    ' ============================================================
    Private Sub SearchMessage(message As String)
        If CheckBoxSearchPause.Checked Then Return
        ListBoxAdd(ListBoxSearch, FormatTime() & " - " & message, 200)
    End Sub

    ' ============================================================
    '  Messages Thread Events
    ' ============================================================
    Private Sub ThreadNetworkMessage(message As String)
        Dim d As New SubString(AddressOf NetworkMessage)
        Invoke(d, New Object() {message})
    End Sub
    Private Sub ThreadLogMessage(message As String)
        Dim d As New SubString(AddressOf LogMessage)
        Invoke(d, New Object() {message})
    End Sub
    Private Sub ThreadSearchMessage(message As String)
        Dim d As New SubString(AddressOf SearchMessage)
        Invoke(d, New Object() {message})
    End Sub


    ' ============================================================
    '  List Box Add
    ' ============================================================
    Private Sub ListBoxAdd(listbox As ListBox, message As String, maxItems As Integer)
        Dim max As Integer = maxItems

        If maxItems = 0 Then
            ' For maxItems 0 the limit follows the visible height. For example, height 130 with
            ' ItemHeight 13 gives 9.
            max = listbox.Height \ listbox.ItemHeight - 1
        End If
        With listbox.Items
            ' At most one item is dropped per add, so the list holds up to max + 1 items. With
            ' maxItems 200 that is 201 lines.
            If .Count > max Then .RemoveAt(0)
            .Add(message)
            listbox.TopIndex = .Count - 1
        End With
    End Sub

    Private Function FormatTime(seconds As Integer) As String
        Dim hours As Integer
        Dim minutes As Integer
        Dim secs As Integer

        ' Only minutes and seconds are returned and whole hours are dropped. For example, 3725
        ' seconds gives hours 1, minutes 2, secs 5, shown as "02:05".
        hours = seconds \ 3600
        minutes = (seconds - 3600 * hours) \ 60
        secs = seconds - 3600 * hours - 60 * minutes
        Return Format(minutes, "00") & ":" & Format(secs, "00")
    End Function

    ''' <summary>
    ''' Exact, case-sensitive match on the first hit. Returns -1 when nothing matches.
    ''' </summary>
    Private Function FindString(messages As String(), message As String) As Integer
        For i = 0 To messages.Count - 1
            If message = messages(i) Then Return i
        Next
        Return -1
    End Function


    ' ============================================================
    '  Check Integer
    ' ============================================================
    Private Function CheckInteger(textbox As TextBox, ByRef results As Integer, wait As Boolean) As Boolean
        Dim value As String

        Do
            Try
                ' CInt accepts decimals and rounds them, so "2.5" becomes 2.
                results = CInt(textbox.Text)
                Return True
            Catch ex As Exception
                If wait = False Then
                    SetError(ex.Source & " - " & ex.Message)
                    Return False
                End If
                textbox.BackColor = Color.Red
                value = InputBox(ex.Message & vbCr & vbCr &
                                "Please enter a valid number.",
                                "MikroTikAid - " & textbox.Tag.ToString, m_CheckIntegerText)
                ' A cancelled or empty prompt falls back to m_CheckIntegerText. If that is not a
                ' number either, the prompt repeats.
                If value = "" Then value = m_CheckIntegerText
                textbox.Text = value
                textbox.BackColor = Control.DefaultBackColor
            End Try
        Loop
    End Function


    ' ============================================================
    '  Common Functions
    ' ============================================================
    Public Function FormatTimeLong() As String
        ' The time includes hundredths of a second, for the debug log.
        Return Format(Now, "HH:mm:ss.ff")
    End Function
    Public Function FormatTime() As String
        Return Format(Now, "HH:mm:ss")
    End Function

    ''' <summary>
    ''' Seconds run from time1 to time2, so time2 must not be earlier than time1.
    ''' </summary>
    Private Function FormatTime(time1 As Date, time2 As Date) As String
        Dim seconds As Long

        seconds = DateDiff(DateInterval.Second, time1, time2)
        Return FormatTime(CInt(seconds))
    End Function

    ' ============================================================
    '  Connect Button 
    ' ============================================================
    Private Sub ButtonConnect_Click(sender As Object, e As EventArgs) Handles ButtonConnect.Click
        ' Ignored unless the process is running. Cancel and Disconnect both disconnect.
        If Not m_ProcessRunning Then Return
        Select Case ButtonConnect.Text
            Case "Cancel" : CommandDisconnect()
            Case "Connect" : CommandConnect(True)
            Case "Disconnect" : CommandDisconnect()
        End Select
    End Sub


    ' ============================================================
    ' Scan Data
    ' ============================================================
    Private Sub ScanDataAdd(band As String, mac As String, ssid As String,
                            channel As String,
                            security As String, signal As String,
                            snr As String, time As Date)
        ' Does not take the scan lock itself. The caller must already hold it, as ApiGetScanLoop
        ' does.
        Dim data As New m_ScanData

        data.Band = band
        data.Mac = mac
        data.Ssid = ssid
        data.Channel = channel
        data.Security = security
        data.Signal = signal
        data.Snr = snr
        data.Hits = 1
        data.Last = time
        data.Trys = 0
        m_ScanDataList.Add(data)
    End Sub

    Private Sub ScanDataClear()
        ScanDataLock()
        m_ScanDataList.Clear()
        ScanDataUnlock()
    End Sub


    ' ============================================================
    ' Scan Grid
    ' ============================================================
    Private Sub ScanGridSetInvalid()
        With DataGridViewScan
            For row As Integer = 0 To .RowCount - 1
                ' The Last column holds the age since each row was last seen, and it is blanked
                ' here.
                .Rows(row).Cells(m_ScanGridCols.Last).Value = ""
            Next
        End With
    End Sub

    Private Sub ScanGridSetPublic()
        With DataGridViewScan
            For row As Integer = 0 To .RowCount - 1
                ' With public-only on, rows whose security column reads "private" are hidden.
                ' The Security column must hold a value.
                If m_ScanPublic AndAlso
                   .Rows(row).Cells(m_ScanGridCols.Security).Value.ToString = "private" Then
                    .Rows(row).Visible = False
                Else
                    .Rows(row).Visible = True
                End If
            Next
            ScanGridCheckNoPublic()
        End With
    End Sub

    Private Sub ScanGridCheckNoPublic()
        ' Counts only displayed rows, so the label also appears when every row is hidden.
        If DataGridViewScan.DisplayedRowCount(True) = 0 Then
            LabelScanNoData.Text = "No Public Scan Data"
            LabelScanNoData.Visible = True
        Else
            LabelScanNoData.Visible = False
        End If
    End Sub

    Private Function ScanGridAdd(data As m_ScanData) As Integer
        Dim row As Integer

        With DataGridViewScan
            row = .Rows.Add
            With .Rows(row)
                Library.GridViewSetText(.Cells(m_ScanGridCols.Band), data.Band)
                Library.GridViewSetText(.Cells(m_ScanGridCols.Mac), data.Mac)
                Library.GridViewSetText(.Cells(m_ScanGridCols.Bss), "1", DataGridViewContentAlignment.MiddleRight)
                Library.GridViewSetText(.Cells(m_ScanGridCols.Ssid), data.Ssid)
                Library.GridViewSetText(.Cells(m_ScanGridCols.Channel), data.Channel)
                Library.GridViewSetText(.Cells(m_ScanGridCols.Security), data.Security)
                Library.GridViewSetText(.Cells(m_ScanGridCols.Signal), data.Signal, DataGridViewContentAlignment.MiddleRight)
                Library.GridViewSetText(.Cells(m_ScanGridCols.Snr), data.Snr, DataGridViewContentAlignment.MiddleRight)
                Library.GridViewSetText(.Cells(m_ScanGridCols.Hits), data.Hits.ToString, DataGridViewContentAlignment.MiddleRight)
                ' The age is measured against m_ScanTime. The Time column keeps that raw time for
                ' later age updates.
                Library.GridViewSetText(.Cells(m_ScanGridCols.Last), FormatTime(data.Last, m_ScanTime), DataGridViewContentAlignment.MiddleRight)
                Library.GridViewSetText(.Cells(m_ScanGridCols.Trys), "", DataGridViewContentAlignment.MiddleRight)
                .Cells(m_ScanGridCols.Time).Value = m_ScanTime
                ' Clears selection so the new row is not shown as selected.
                For Each cell As DataGridViewCell In .Cells
                    cell.Selected = False
                Next
            End With
        End With
        Return row
    End Function

    End Class

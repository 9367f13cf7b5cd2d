' Runs the form's session with a remote host reached over either an API connection or Telnet, from
' first activation to closing. On first activation Initialize seeds control defaults, then may
' restore saved settings and log in, and closing logs out before saving settings. ProcessStart
' resets each tab's grids and state fields, validates numeric text boxes into fields, opens the
' chosen interface and starts a worker thread on ProcessLoop. ProcessLoop runs a fixed chain of
' one-time queries, then polls and carries out whatever command is left in m_CommandState.
' m_ProcessRunning is the flag both threads share, and ProcessStop clears it before closing both
' interfaces.
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.ComponentModel
Imports MikroTikAid.Library

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Activated fires each time the form regains focus, so m_Initialized limits the full
    ''' initialization to the first activation.
    ''' </summary>
    Private Sub FormMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Not m_Initialized Then
            Initialize(True)
        End If
    End Sub

    Private Sub Initialize(ByVal recall As Boolean)
        ' Set before any other work, so an Activated event raised while the rest of this method
        ' runs does not start a second initialization.
        m_Initialized = True

        SetState("", False, Me.BackColor)
        SetStatus("", False, False)

        ' BUG set in the form builder does not work
        With ListBoxAboutDescription
            Dim description As String
            ' The designer's first item is replaced with text built from the assembly's major and
            ' minor version, so version 2.3 gives a line ending "Version 2.3".
            .Items.Remove(.Items(0))
            description = "MikroTikAid - Version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
            .Items.Insert(0, description)
        End With
        With ListBoxAboutCopyright
            Dim copyright As String
            copyright = .Items(0).ToString
            .Items.Remove(.Items(0))
            copyright = copyright.Replace("Copyright", "Copyright " & Chr(169))
            .Items.Insert(0, copyright)
        End With
        ComboBoxConnectBy.SelectedIndex = m_ConnectBys.Ssid
        TextBoxConnectTimeout.Text = "10"
        WebBrowserInternet.ScriptErrorsSuppressed = True
        ComboBoxInterface.SelectedIndex = m_Interfaces.Telnet
        TextBoxTelnetHeight.Text = "64"
        TextBoxTelnetWidth.Text = "256"
        '
        TextBoxNetworkTimeout.Text = "10"
        TextBoxNetworkUrl.Text = "www.google.com"
        ComboBoxDnsServer.SelectedIndex = m_DnsServerNames.None
        TextBoxDnsServer.Text = ""
        '
        ComboBoxScanBand2.SelectedIndex = 3
        ComboBoxScanBand5.SelectedIndex = 3
        ComboBoxScanSortOrder.SelectedIndex = 0
        ' The Count check stops repeated calls from adding duplicates. The column choices are the
        ' m_ScanGridCols enum names, so the default rows added below must use those exact names.
        With ColumnScanSortColumn.Items
            If .Count = 0 Then
                Dim names() As String = [Enum].GetNames(GetType(m_ScanGridCols))
                For Each name As String In names
                    .Add(name)
                Next
            End If
        End With
        With ColumnScanSortDirection.Items
            If .Count = 0 Then
                Dim names() As String = [Enum].GetNames(GetType(GridViewSortDirections))
                For Each name As String In names
                    .Add(name)
                Next
            End If
        End With
        ' Each row is a column name and a direction taken from GridViewSortDirections. Security is
        ' applied first, then Last, Signal and Hits break ties in that order.
        With DataGridViewScanSort.Rows
            .Clear()
            .Add("Security", "StringDescending")
            .Add("Last", "StringAscending")
            .Add("Signal", "NumericDescending")
            .Add("Hits", "NumericDescending")
        End With
        TextBoxScanDuration.Text = "10"
        TextBoxScanForgetLast.Text = "120"
        TextBoxScanRounds.Text = "1"
        TextBoxSearchRevisit.Text = "60"
        TextBoxSearchSignal.Text = "-85"
        TextBoxSearchTimeout.Text = "30"
        TabControlMain.DrawMode = TabDrawMode.OwnerDrawFixed
        '
        ComboBoxVpnName.SelectedIndex = 0
        '
        ComboBoxWlanMac.Items.Clear()
        ' m_WlanMacAddresses is two-dimensional, and Length \ 2 equals the row count only with
        ' exactly two columns. For example, 3 rows give Length 6, 6 \ 2 = 3, and i runs from 0 to
        ' 2, adding column 0 of each row.
        For i As Integer = 0 To (m_WlanMacAddresses.Length \ 2) - 1
            ComboBoxWlanMac.Items.Add(m_WlanMacAddresses(i, 0))
        Next

        ' Without recall only the defaults above apply. With recall, saved settings overwrite
        ' them, and then either auto-login runs or the form is left logged out on the logon tab.
        If recall Then
            SettingsRecall(m_SettingsFileName)
            If Me.CheckBoxLoginAuto.Checked Then
                LoginOpen()
            Else
                LoginClose(False)
                SetState("", False)
                SetStatus("", False, False)
                ToolStripStatusLabelInternet.Visible = False
                ToolStripStatusLabelVersion.Visible = False
                TabControlMain.SelectedTab = TabPageLogon
            End If
        End If
    End Sub

    ''' <summary>
    ''' Logging out comes before saving, so the settings are written after the session and its
    ''' worker thread are shut down.
    ''' </summary>
    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        LoginClose(False)
        SettingsSave(m_SettingsFileName)
    End Sub

    ''' <summary>
    ''' Every tab is reset before any field is validated. The first failing check returns False
    ''' before the interface is opened or the worker thread is created.
    ''' </summary>
    Private Function ProcessStart(ByVal address As String, ByVal user As String, ByVal password As String) As Boolean
        SetState("", False, Me.BackColor)
        SetStatus("", False, False)
        TabControlMain.SelectedTab = TabPageLogon
        ListBoxDebug.Items.Clear()
        m_Debug = CheckBoxDebug.Checked
        ' Commands stay disabled while the session starts.
        CommandEnabled(False)
        m_CommandMac = ""
        m_CommandState = m_CommandStates.None
        DataGridViewConnect.Rows.Clear()
        GridViewAddRow(DataGridViewConnect)
        '
        m_ConnectByMac = (Me.ComboBoxConnectBy.SelectedIndex = m_ConnectBys.Mac)
        m_ConnectSecurity = ""
        m_ConnectState = m_ConnectStates.None
        ' Wireless
        If Not CheckInteger(TextBoxConnectTimeout, m_ConnectTimeout, False) Then Return False
        ' Internet
        m_InternetState = m_InternetStates.None
        ToolStripStatusLabelInternet.Visible = False
        If Not CheckNotNothing(DataGridViewInternetPassword, False) Then Return False
        ' Network
        m_LoginIp = Me.TextBoxLoginIp.Text
        DataGridViewNetworkStatus.Rows.Clear()
        GridViewAddRow(Me.DataGridViewNetworkStatus)
        DataGridViewNetworkRate.Rows.Clear()
        ListBoxNetwork.Items.Clear()
        m_NetworkDebug = CheckBoxNetworkDebug.Checked
        m_NetworkState = m_NetworkStates.None
        If Not CheckInteger(TextBoxNetworkTimeout, m_NetworkTimeout, False) Then Return False
        m_NetworkUrl = TextBoxNetworkUrl.Text
        If Not CheckNotNothing(DataGridViewWirelessPassword, False) Then Return False
        ' Scan
        DataGridViewScan.Rows.Clear()
        DataGridViewScan.Visible = True
        LabelScanCount2.Text = ""
        LabelScanCount5.Text = ""
        LabelScanNoData.Text = "No Scan Data"
        LabelScanNoData.Visible = True
        m_ScanBackground = CheckBoxScanBackground.Checked
        m_ScanBand2 = ComboBoxScanBand2.Text
        m_ScanBand5 = ComboBoxScanBand5.Text
        m_ScanDataList.Clear()
        ' New mutexes are made on each start for the scan data and its sorting, which the worker
        ' and UI share.
        m_ScanDataMutex = New Mutex
        If Not CheckInteger(TextBoxScanDuration, m_ScanDuration, False) Then Return False
        If Not CheckInteger(TextBoxScanForgetLast, m_ScanForgetLast, False) Then Return False
        If Not CheckInteger(TextBoxScanRounds, m_ScanRounds, False) Then Return False
        m_ScanPublic = CheckBoxScanPublic.Checked
        If Not CheckNotNothing(DataGridViewScanSort, False) Then Return False
        m_ScanSortMutex = New Mutex
        ' Search
        DataGridViewSearch.Rows.Clear()
        ListBoxSearch.Items.Clear()
        ToolStripStatusLabelSearch.Visible = False
        m_Search = False
        m_SearchDebug = CheckBoxSearchDebug.Checked
        If Not CheckInteger(TextBoxSearchRevisit, m_SearchRevisit, False) Then Return False
        If Not CheckInteger(TextBoxSearchSignal, m_SearchSignal, False) Then Return False
        m_SearchSort = New GridViewSortCompare()
        ' Search results sort by column index 5, numerically descending: the strongest first.
        m_SearchSort.Add(5, GridViewSortDirections.NumericDescending)
        If Not CheckInteger(TextBoxSearchTimeout, m_SearchTimeout, False) Then Return False
        ' System
        DataGridViewRecommend.Rows.Clear()
        GridViewAddRow(DataGridViewRecommend)
        DataGridViewSystem.Rows.Clear()
        GridViewAddRow(DataGridViewSystem)
        DataGridViewTxPower.Rows.Clear()
        GridViewAddRow(DataGridViewTxPower)
        ToolStripStatusLabelVersion.Visible = False
        ' Vpn
        DataGridViewVpnRate.Rows.Clear()
        m_VpnName = ComboBoxVpnName.Text
        m_VpnNames.Clear()
        For i As Integer = 0 To ComboBoxVpnName.Items.Count - 1
            m_VpnNames.Add(ComboBoxVpnName.Items(i).ToString)
        Next
        m_VpnState = m_VpnStates.None
        m_VpnStateLast = m_VpnStates.None
        LabelVpnStatus.Text = "Unknown"
        ' Rows.Count - 2 skips the grid's final row, and column 2 (user) is blanked on every other
        ' row. With 4 rows, rows 0 to 2 are cleared.
        With DataGridViewVpnServer
            If .Rows.Count > 1 Then
                For i As Integer = 0 To .Rows.Count - 2
                    .Rows(i).Cells(2).Value = "" ' user
                Next
            End If
        End With
        ' Start
        m_WlanMacUpdate = False
        m_Interface = ComboBoxInterface.SelectedIndex
        ' The Telnet window size is validated only when Telnet is the chosen interface.
        If m_Interface = m_Interfaces.Api Then
            If Not ApiStart(TextBoxLoginIp.Text, TextBoxLoginUser.Text, TextBoxLoginPassword.Text) Then Return False
        Else
            If Not CheckInteger(TextBoxTelnetHeight, m_TelnetHeight, False) Then Return False
            If Not CheckInteger(TextBoxTelnetWidth, m_TelnetWidth, False) Then Return False
            If Not TelnetStart(TextBoxLoginIp.Text, TextBoxLoginUser.Text, TextBoxLoginPassword.Text) Then Return False
        End If
        TabControlMain.SelectedTab = TabPageWireless
        ' The worker sets m_ProcessRunning to True as its own first step, so the flag reports that
        ' the loop has actually begun.
        m_ProcessRunning = False
        m_ProcessThread = New System.Threading.Thread(AddressOf ProcessLoop)
        m_ProcessThread.Name = "Process"
        m_ProcessThread.Start()
        SetStatus("Login", True, False)
        Return True
    End Function

    ''' <summary>
    ''' Runs on the worker thread and reaches the UI only through the Thread-prefixed helpers. Any
    ''' step returning False ends the session by leaving m_ProcessRunning False.
    ''' </summary>
    Private Sub ProcessLoop()
        Dim data As String
        Dim position As Integer
        Try
            m_ProcessRunning = True
            If m_Debug Then ThreadLogMessage("Process Loop - Started")
            If m_Interface = m_Interfaces.Telnet Then
                ' Telnet - read all data to find the prompt
                If m_Debug Then ThreadLogMessage("Telnet - Reading Header")
                ThreadSetStatusTimer("Reading Header", False)
                ' Each chunk is read up to "] > ", and the text from its last "[" becomes
                ' m_TelnetPrompt, so a chunk ending "[user@host] > " yields "[user@host] > ". A
                ' chunk with no "[" stops the loop with an error.
                While m_Telnet.DataAvailable() And m_ProcessRunning
                    data = m_Telnet.Read("] > ")
                    If m_Debug Then ThreadLogMessage(data)
                    position = data.LastIndexOf("[")
                    If position = -1 Then
                        ThreadLogMessage(data)
                        ThreadSetError("Telnet - No Prompt")
                        Exit Sub
                    End If
                    m_TelnetPrompt = data.Substring(position)
                End While
            End If
            If m_ProcessRunning Then
                If m_Interface = m_Interfaces.Telnet Then
                    ' set window size after first read because doing in header will hang access to mikrotik host
                    If m_Debug Then ThreadLogMessage("Telnet - Set Window Size")
                    m_Telnet.SetWindow(m_TelnetWidth, m_TelnetHeight)
                End If
            End If
            If m_ProcessRunning Then
                m_ProcessRunning = ProcessDataWireless()
                If m_ProcessRunning AndAlso m_ConnectDisabled = "true" Then
                    ' after system boot, default state is enabled! so if not connected during processing data wireless, then disable
                    m_ProcessRunning = ProcessDisconnect()
                End If
            End If
            ' Each one-time query runs only if every earlier stage returned True; the first False
            ' skips the rest and the command loop.
            If m_ProcessRunning Then m_ProcessRunning = ProcessGetDns()
            If m_ProcessRunning Then m_ProcessRunning = ProcessGetRecommend()
            If m_ProcessRunning Then m_ProcessRunning = ProcessGetTxPower()
            If m_ProcessRunning Then m_ProcessRunning = ProcessGetSystemVersion()
            If m_ProcessRunning Then m_ProcessRunning = ProcessDataVpn()
            If m_ProcessRunning Then m_ProcessRunning = ProcessGetWlanMac()
            If m_ProcessRunning Then m_ProcessRunning = ProcessCheckChannelWidth()
            ' Each pass polls once through ProcessData, then handles at most one pending command
            ' set by the UI thread.
            While m_ProcessRunning
                ' Command
                If Not ProcessData() Then GoTo Done
                If m_CommandState <> m_CommandStates.None Then
                    Select Case m_CommandState
                        Case m_CommandStates.Connect
                            If Not ProcessConnect() Then GoTo Done
                        Case m_CommandStates.Disconnect
                            If Not ProcessDisconnect() Then GoTo Done
                        Case m_CommandStates.Refresh
                            If Not ProcessRefresh() Then GoTo Done
                        Case m_CommandStates.SetDns
                            If Not ProcessSetDns() Then GoTo Done
                        Case m_CommandStates.SetRecommend
                            If Not ProcessSetRecommend() Then GoTo Done
                        Case m_CommandStates.SetTxPower
                            If Not ProcessSetTxPower() Then GoTo Done
                        Case m_CommandStates.GetSystemLog
                            If Not ProcessGetSystemLog() Then GoTo Done
                        Case m_CommandStates.SetWlanMac
                            If Not ProcessSetWlanMac() Then GoTo Done
                        Case m_CommandStates.Vpn
                            Select Case m_CommandVpnCommand
                                Case m_VpnCommands.Install
                                    ' Install always uninstalls first, so the install starts from
                                    ' the uninstalled state; a failure in either step ends the
                                    ' loop.
                                    If Not ProcessVpnUninstall() Then GoTo Done
                                    If Not ProcessVpnInstall() Then GoTo Done
                                Case m_VpnCommands.Uninstall
                                    If Not ProcessVpnUninstall() Then GoTo Done
                            End Select
                            ' After any VPN change, the network state goes back to Gateway and the
                            ' Last values are set to None, so they no longer match the current
                            ' states.
                            m_NetworkState = m_NetworkStates.Gateway
                            m_NetworkStateLast = m_NetworkStates.None
                            m_VpnStateLast = m_VpnStates.None
                        Case Else
                            ' do nothing
                    End Select
                    ' Clearing both states after handling makes each command run once, even if it
                    ' fails partway.
                    m_CommandState = m_CommandStates.None
                    m_ConnectState = m_ConnectStates.None
                End If
            End While
Done:
            m_ProcessRunning = False
            If m_Debug Then ThreadLogMessage("Process Loop - Stopped")
        Catch e As Exception
            ' Releases the scan data lock in case the exception was thrown while it was held.
            ' Errors are reported only while the flag is still set, so an exception after
            ' ProcessStop cleared it stays silent.
            ScanDataUnlock()
            If m_ProcessRunning Then
                m_ProcessRunning = False
                ThreadLogMessage(e.Source)
                ThreadSetError("Process Loop - Exception- " & e.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The worker gets one second to see the cleared flag before it is aborted. Both interfaces are
    ''' then closed whichever one was in use.
    ''' </summary>
    Private Sub ProcessStop(ByVal logStop As Boolean)
        m_ProcessRunning = False
        NetworkStop()
        SearchStop()
        TimerStatus.Stop()
        If m_ProcessThread IsNot Nothing Then
            If m_ProcessThread.IsAlive Then
                Thread.Sleep(1000)
                m_ProcessThread.Abort()
            End If
            m_ProcessThread = Nothing
        End If
        ApiStop()
        TelnetStop()
        If logStop Then LogMessage("Process - Stopped")
    End Sub

    ''' <summary>
    ''' The interface is disabled first and re-enabled only as the last step, so band, scan list,
    ''' connect list, security and SSID are all changed while it is off. Any failed set returns
    ''' False and leaves it disabled.
    ''' </summary>
    Private Function ProcessConnect() As Boolean
        ThreadSetStatus("Connecting", m_Debug)
        If Not ProcessSetValue("disabled", "true") Then Return False
        If Not ProcessSetValue("band", m_CommandBand) Then Return False
        If Not ProcessSetValue("scan-list", "default") Then Return False
        m_ConnectChannel = m_CommandChannel
        ' By MAC, the SSID is left blank and the connect list holds the MAC and SSID. By SSID, the
        ' connect list is emptied and the SSID is set directly.
        If m_ConnectByMac Then
            m_ConnectSsid = ""
            If Not ProcessSetConnectList(m_CommandMac, m_CommandSsid) Then Return False
        Else
            m_ConnectSsid = m_CommandSsid
            If Not ProcessSetConnectList("", "") Then Return False
        End If
        m_ConnectMac = m_CommandMac
        ' Only "private" security passes the password to the profile; any other value sets an
        ' empty one.
        If m_CommandSecurity = "private" Then
            If Not ProcessSetSecurityProfile(m_CommandPassword) Then Return False
        Else
            If Not ProcessSetSecurityProfile("") Then Return False
        End If
        ' The m_Connect fields record what was last requested, for comparison with what the device
        ' reports.
        m_ConnectSecurity = m_CommandSecurity
        m_ConnectPassword = m_CommandPassword
        If Not ProcessSetValue("ssid", m_ConnectSsid) Then Return False
        If Not ProcessSetValue("disabled", "false") Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Refresh only clears the collected scan data; no device setting changes.
    ''' </summary>
    Private Function ProcessRefresh() As Boolean
        ThreadSetStatus("Refreshing", m_Debug)
        ScanDataClear()
        Return True
    End Function

    ''' <summary>
    ''' Disconnect disables the interface and returns the scan list to "default", which also runs
    ''' from ProcessLoop after the initial wireless read when the device reports it as disabled.
    ''' </summary>
    Private Function ProcessDisconnect() As Boolean
        ThreadSetStatus("Disconnecting", m_Debug)
        If Not ProcessSetValue("disabled", "true") Then Return False
        If Not ProcessSetValue("scan-list", "default") Then Return False
        Return True
    End Function

    ''' <summary>
    ''' A failure in either opening or login goes to ApiFail, which shows m_Api.GetError and returns
    ''' False.
    ''' </summary>
    Private Function ApiStart(ByVal address As String, ByVal user As String, ByVal password As String) As Boolean
        If Not m_Api.Open(address) Then GoTo ApiFail
        If Not m_Api.Login(user, password) Then GoTo ApiFail
        Return True
ApiFail:
        SetError(m_Api.GetError)
        Return False
    End Function

    Private Sub ApiStop()
        m_Api.Close()
    End Sub

    Private Function ApiVpnInstall() As Boolean
        ThreadLogMessage("ApiVpnInstall - Not Coded")
        Return False
    End Function

    Private Function ApiVpnUninstall() As Boolean
        ThreadLogMessage("ApiVpnUninstall - Not Coded")
        Return False
    End Function

    ''' <summary>
    ''' Every word is sent in order, and only the last passes True. The words are joined with no
    ''' separator for the log and return value, so {"/a", "=b"} gives "/a=b". An empty list sends
    ''' nothing and returns "".
    ''' </summary>
    Private Function ApiSend(ByVal send As List(Of String)) As String
        Dim send_string As String = ""
        For i As Integer = 0 To send.Count - 1
            If i = send.Count - 1 Then
                m_Api.Send(send(i), True)
            Else
                m_Api.Send(send(i), False)
            End If
            If i = 0 Then
                send_string = send(i)
            Else
                send_string &= send(i)
            End If
        Next
        If m_Debug Then ThreadLogMessage(send_string)
        Return send_string
    End Function

End Class

' Drives the connection and network-status parts of the main form from shared fields that this
' code and its worker threads both read and write. ConnectUpdate refreshes the system and connect
' grids. For the current connect state it reconfigures grids and controls once, when that state
' differs from m_ConnectStateLast, and then calls NetworkUpdate and the search, VPN and WLAN MAC
' updates. NetworkUpdate turns the connect state into a network state and, on each change, stops
' the running worker and starts the next probe: Gateway starts a ping loop, and Ping starts an
' HTTP loop. The workers write m_NetworkState and m_NetworkStatus, and the next NetworkUpdate acts
' on them. The remaining handlers store the scan-band and background-scan choices and copy a
' chosen scan row into the m_Command fields.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Redraws the system row and the connect grid. Each connect-state case has an entry block that
    ''' runs only when m_ConnectState differs from m_ConnectStateLast, followed by work that runs on
    ''' every call. The dependent panels are refreshed last.
    ''' </summary>
    Private Sub ConnectUpdate()
        With DataGridViewSystem.Rows(0)
            GridViewSetText(.Cells(0), m_SystemVersion)
            GridViewSetText(.Cells(1), m_SystemVoltage, DataGridViewContentAlignment.MiddleRight)
            GridViewSetText(.Cells(2), m_SystemTemperature, DataGridViewContentAlignment.MiddleRight)
        End With
        ' The flag is cleared before the check runs, so SystemVersionCheck is called at most once,
        ' on the first refresh where checking is enabled.
        If m_SystemFirstTime Then
            m_SystemFirstTime = False
            If m_SystemVersionCheck Then SystemVersionCheck()
        End If
        With DataGridViewConnect
            Select Case m_ConnectState
                Case m_ConnectStates.Connected
                    If m_ConnectState <> m_ConnectStateLast Then
                        .Columns(m_ConnectGridCols.Status).Visible = True
                        .Columns(m_ConnectGridCols.Band).Visible = False
                        .Columns(m_ConnectGridCols.Mac).Visible = True
                        .Columns(m_ConnectGridCols.Ssid).Visible = True
                        .Columns(m_ConnectGridCols.Channel).Visible = True
                        .Columns(m_ConnectGridCols.Password).Visible = False
                        .Columns(m_ConnectGridCols.Signal).Visible = True
                        .Columns(m_ConnectGridCols.Snr).Visible = True
                        .Columns(m_ConnectGridCols.Quality).Visible = True
                        .Columns(m_ConnectGridCols.TxRate).Visible = True
                        .Columns(m_ConnectGridCols.RxRate).Visible = True
                        .Columns(m_ConnectGridCols.Security).Visible = False
                        .Columns(m_ConnectGridCols.Authenticate).Visible = True
                        .Columns(m_ConnectGridCols.Protocol).Visible = True
                        ' The scan grid shows MAC and channel columns when connecting by MAC, and
                        ' hides the Bss column in that case.
                        DataGridViewScan.Columns(m_ScanGridCols.Bss).Visible = Not m_ConnectByMac
                        DataGridViewScan.Columns(m_ScanGridCols.Mac).Visible = m_ConnectByMac
                        DataGridViewScan.Columns(m_ScanGridCols.Channel).Visible = m_ConnectByMac
                        DataGridViewScan.Columns(m_ScanGridCols.Snr).Visible = False
                        ButtonConnect.Text = "Disconnect"
                        CommandEnabled(True)
                        ComboBoxScanBand2.Enabled = False
                        ComboBoxScanBand5.Enabled = False
                        LabelScanBackground.Visible = False
                        ' The background-scan checkbox is offered only when background scanning is
                        ' possible and no search is running. Its text is the general one when
                        ' either band combo is at index 0. Otherwise it names the connected band,
                        ' for example "Scan while connected " followed by the m_ConnectBand text
                        ' and " only".
                        If m_ScanBackgroundPossible And Not m_Search Then
                            CheckBoxScanBackground.Visible = True
                            If ComboBoxScanBand2.SelectedIndex = 0 Or ComboBoxScanBand5.SelectedIndex = 0 Then
                                CheckBoxScanBackground.Text = "Scan while connected"
                            Else
                                CheckBoxScanBackground.Text = "Scan while connected " & m_ConnectBand & " only"
                            End If
                        Else
                            CheckBoxScanBackground.Visible = False
                        End If
                        CheckBoxScanPublic.Visible = True
                        ScanSetPrevious("Connected", ConnectColor())
                        ScanGridSetInvalid()
                        ' The MAC is shown instead of the SSID when the SSID is empty or the
                        ' connection was made by MAC. The second SetStatus argument is true unless
                        ' a search is running with debug off.
                        If m_ConnectSsid = "" Or m_ConnectByMac Then
                            SetStatus("Connected - " & m_ConnectMac, (m_Debug Or Not (m_Search)), False)
                        Else
                            SetStatus("Connected - " & m_ConnectSsid, (m_Debug Or Not (m_Search)), False)
                        End If
                        SetState("Connected", False, ConnectColor())
                        NetworkMessage("Connected " & m_ConnectSsid)
                        ' Setting this to None makes the NetworkUpdate call at the end of this
                        ' method treat its state as new, so the network entry block, its status
                        ' message and its probe thread run again after every new connection.
                        m_NetworkStateLast = m_NetworkStates.None
                    End If
                    ' Runs on every call while connected, so the live figures such as signal, SNR,
                    ' quality and rates follow the latest values in the m_Connect fields.
                    With .Rows(0)
                        GridViewSetText(.Cells(m_ConnectGridCols.Status), m_ConnectStatus)
                        GridViewSetText(.Cells(m_ConnectGridCols.Band), m_ConnectBand)
                        GridViewSetText(.Cells(m_ConnectGridCols.Mac), m_ConnectMac)
                        GridViewSetText(.Cells(m_ConnectGridCols.Channel), m_ConnectChannel)
                        GridViewSetText(.Cells(m_ConnectGridCols.Ssid), m_ConnectSsid)
                        GridViewSetText(.Cells(m_ConnectGridCols.Signal), m_ConnectSignal, DataGridViewContentAlignment.MiddleRight)
                        GridViewSetText(.Cells(m_ConnectGridCols.Snr), m_ConnectSnr, DataGridViewContentAlignment.MiddleRight)
                        GridViewSetText(.Cells(m_ConnectGridCols.Quality), m_ConnectQuality, DataGridViewContentAlignment.MiddleRight)
                        GridViewSetText(.Cells(m_ConnectGridCols.TxRate), m_ConnectTxRate, DataGridViewContentAlignment.MiddleRight)
                        GridViewSetText(.Cells(m_ConnectGridCols.RxRate), m_ConnectRxRate, DataGridViewContentAlignment.MiddleRight)
                        GridViewSetText(.Cells(m_ConnectGridCols.Security), m_ConnectSecurity)
                        GridViewSetText(.Cells(m_ConnectGridCols.Authenticate), m_ConnectAuthenticate)
                        GridViewSetText(.Cells(m_ConnectGridCols.Protocol), m_ConnectProtocol)
                    End With
                Case m_ConnectStates.Connecting
                    If m_ConnectState <> m_ConnectStateLast Then
                        .Columns(m_ConnectGridCols.Status).Visible = True
                        .Columns(m_ConnectGridCols.Band).Visible = True
                        .Columns(m_ConnectGridCols.Mac).Visible = m_ConnectByMac
                        .Columns(m_ConnectGridCols.Ssid).Visible = True
                        .Columns(m_ConnectGridCols.Channel).Visible = m_ConnectByMac
                        ' The password column appears only for "private" networks, the same test
                        ' ConnectSelect uses before it looks up a stored password.
                        .Columns(m_ConnectGridCols.Password).Visible = (m_ConnectSecurity = "private")
                        .Columns(m_ConnectGridCols.Signal).Visible = False
                        .Columns(m_ConnectGridCols.Snr).Visible = False
                        .Columns(m_ConnectGridCols.Quality).Visible = False
                        .Columns(m_ConnectGridCols.TxRate).Visible = False
                        .Columns(m_ConnectGridCols.RxRate).Visible = False
                        .Columns(m_ConnectGridCols.Security).Visible = False
                        .Columns(m_ConnectGridCols.Authenticate).Visible = False
                        .Columns(m_ConnectGridCols.Protocol).Visible = False
                        ButtonConnect.Text = "Cancel"
                        CommandEnabled(True)
                        ComboBoxConnectBy.Enabled = False
                        ComboBoxConnectSortOrder.Enabled = False
                        With .Rows(0)
                            GridViewSetText(.Cells(m_ConnectGridCols.Band), m_ConnectBand)
                            GridViewSetText(.Cells(m_ConnectGridCols.Mac), m_ConnectMac)
                            GridViewSetText(.Cells(m_ConnectGridCols.Ssid), m_ConnectSsid)
                            GridViewSetText(.Cells(m_ConnectGridCols.Channel), m_ConnectChannel)
                            GridViewSetText(.Cells(m_ConnectGridCols.Password), m_ConnectPassword)
                        End With
                        ' Each entry into Connecting adds one try to the matching scan-data entry,
                        ' and the lock is held while m_ScanDataList is read and written. For
                        ' example, Trys 2 becomes 3 and the scan-grid row, found with security as
                        ' an extra key, shows "3". If either lookup returns -1, that part is
                        ' skipped.
                        ScanDataLock()
                        Dim index As Integer = ScanDataFindRow(m_ConnectBand, m_ConnectMac, m_ConnectSsid)
                        If index <> -1 Then
                            Dim trys As Integer = m_ScanDataList(index).Trys + 1
                            m_ScanDataList(index).Trys = trys
                            index = ScanGridFindRow(m_ConnectBand, m_ConnectMac, m_ConnectSsid, m_ConnectSecurity)
                            If index <> -1 Then DataGridViewScan.Rows(index).Cells(m_ScanGridCols.Trys).Value = trys.ToString
                        End If
                        ScanDataUnlock()
                        ComboBoxScanBand2.Enabled = False
                        ComboBoxScanBand5.Enabled = False
                        CheckBoxScanBackground.Visible = False
                        LabelScanBackground.Visible = True
                        CheckBoxScanPublic.Visible = False
                        ScanSetPrevious("Connecting", ConnectColor())
                        ScanGridSetInvalid()
                        If m_ConnectSsid = "" Or m_ConnectByMac Then
                            SetStatus("Connecting - " & m_ConnectMac, (m_Debug Or Not (m_Search)), False)
                        Else
                            SetStatus("Connecting - " & m_ConnectSsid, (m_Debug Or Not (m_Search)), False)
                        End If
                        SetState("Connecting", False, ConnectColor())
                    End If
                    ' Runs on every call while connecting. The status shows whole seconds since
                    ' m_ConnectTime, so a start at 12:00:00 checked at 12:00:07 gives "Searching -
                    ' 7".
                    GridViewSetText(.Rows(0).Cells(m_ConnectGridCols.Status), m_ConnectStatus)
                    Dim secs As Long = DateDiff(DateInterval.Second, m_ConnectTime, Now)
                    SetStatus("Searching - " & secs, False, False)
                Case m_ConnectStates.Disconnected
                    If m_ConnectState <> m_ConnectStateLast Then
                        .Columns(m_ConnectGridCols.Status).Visible = True
                        .Columns(m_ConnectGridCols.Band).Visible = True
                        .Columns(m_ConnectGridCols.Mac).Visible = m_ConnectByMac
                        .Columns(m_ConnectGridCols.Ssid).Visible = True
                        .Columns(m_ConnectGridCols.Channel).Visible = m_ConnectByMac
                        .Columns(m_ConnectGridCols.Password).Visible = (m_ConnectSecurity = "private")
                        .Columns(m_ConnectGridCols.Signal).Visible = False
                        .Columns(m_ConnectGridCols.Snr).Visible = False
                        .Columns(m_ConnectGridCols.Quality).Visible = False
                        .Columns(m_ConnectGridCols.TxRate).Visible = False
                        .Columns(m_ConnectGridCols.RxRate).Visible = False
                        .Columns(m_ConnectGridCols.Security).Visible = False
                        .Columns(m_ConnectGridCols.Authenticate).Visible = False
                        .Columns(m_ConnectGridCols.Protocol).Visible = False
                        ' The message depends on the state being left: Connecting gives "Unable To
                        ' Connect" and Dropped gives "Connection Dropped". From any other earlier
                        ' state, such as Connected, m_ConnectStatus keeps its current text. The
                        ' beep sounds only outside a search.
                        Select Case m_ConnectStateLast
                            Case m_ConnectStates.Connecting
                                m_ConnectStatus = "Unable To Connect"
                                SetStatus(m_ConnectStatus, (m_Debug Or Not (m_Search)), False)
                                ScanSetPrevious("No Response", ConnectColor())
                                If m_Search = False Then Beep()
                                ' When connecting by MAC, the SSID cell is set back to the SSID of
                                ' the selected scan row after a failed attempt.
                                If m_ConnectByMac Then GridViewSetText(.Rows(0).Cells(m_ConnectGridCols.Ssid), m_CommandSsid)
                            Case m_ConnectStates.Dropped
                                m_ConnectStatus = "Connection Dropped"
                                SetStatus(m_ConnectStatus, (m_Debug Or Not (m_Search)), False)
                                ScanSetPrevious("Dropped", ConnectColor())
                                If m_Search = False Then Beep()
                        End Select
                        GridViewSetText(.Rows(0).Cells(m_ConnectGridCols.Status), m_ConnectStatus)
                        ButtonConnect.Text = "Connect"
                        CommandEnabled(True)
                        DataGridViewScan.Columns(m_ScanGridCols.Bss).Visible = Not m_ConnectByMac
                        DataGridViewScan.Columns(m_ScanGridCols.Mac).Visible = m_ConnectByMac
                        DataGridViewScan.Columns(m_ScanGridCols.Channel).Visible = m_ConnectByMac
                        DataGridViewScan.Columns(m_ScanGridCols.Snr).Visible = True
                        ScanGridSetColor(-1, ConnectColor())
                        ScanGridSetInvalid()
                        ComboBoxScanBand2.Enabled = True
                        ComboBoxScanBand5.Enabled = True
                        CheckBoxScanBackground.Visible = False
                        LabelScanBackground.Visible = False
                        CheckBoxScanPublic.Visible = True
                        ' BackColor is the form's own colour, so the state display loses the
                        ' connection colour once disconnected.
                        SetState("Disconnected", (m_Debug Or Not (m_Search)), BackColor)
                    End If
            End Select
        End With
        ' These run on every call, whatever the connect state and whether or not it changed.
        ' SearchUpdate runs only when a search is active and m_SearchUpdate is set.
        NetworkUpdate()
        If m_Search And m_SearchUpdate Then SearchUpdate()
        VpnUpdate()
        WlanMacUpdate()
    End Sub
    ''' <summary>
    ''' Folds the connect state into m_NetworkState, then runs each network state's entry block once
    ''' per change and updates the grids. m_NetworkStateLast is written at the end, so an entry
    ''' block does not repeat until the state changes again.
    ''' </summary>
    Private Sub NetworkUpdate()
        Dim state As m_NetworkStates
        With DataGridViewNetworkStatus.Rows(0)
            Select Case m_ConnectState
                Case m_ConnectStates.Disconnected
                    m_NetworkState = m_NetworkStates.Disconnected
                Case m_ConnectStates.Connecting
                    m_NetworkState = m_NetworkStates.Connecting
                Case m_ConnectStates.Connected
                    ' While connected, an empty gateway means Wlan, and an unavailable network
                    ' forces Gateway even if a worker had moved further, for example from Internet
                    ' back to Gateway. Otherwise the state is only raised to Gateway when it is
                    ' below it, so Ping, Blocked or Internet set by a worker are left alone. This
                    ' depends on the enum order.
                    If m_NetworkGateway = "" Then
                        m_NetworkState = m_NetworkStates.Wlan
                        If m_NetworkState <> m_NetworkStateLast Then
                            m_NetworkStateLast = m_NetworkStates.None
                        End If
                    ElseIf (m_NetworkAvailable = False) Then
                        m_NetworkState = m_NetworkStates.Gateway
                        If m_NetworkState <> m_NetworkStateLast Then
                            m_NetworkStateLast = m_NetworkStates.None
                        End If
                    ElseIf m_NetworkState < m_NetworkStates.Gateway Then
                        m_NetworkState = m_NetworkStates.Gateway
                        If m_NetworkState <> m_NetworkStateLast Then
                            m_NetworkStateLast = m_NetworkStates.None
                        End If
                    End If
            End Select
            ' The state is taken once: a worker thread may set a new one while this runs, and that
            ' one must still find its entry block on the next update.
            state = m_NetworkState
            Select Case state
                Case m_NetworkStates.Disconnected
                    If state <> m_NetworkStateLast Then
                        DataGridViewNetworkRate.Rows.Clear()
                        m_NetworkStatus = "Disconnected"
                        NetworkMessage(m_NetworkStatus)
                        NetworkUpdateGrid(False)
                        ' Each entry block that changes the probe calls NetworkStop first, so
                        ' m_NetworkThread refers to at most one worker started from here.
                        NetworkStop()
                    End If
                Case m_NetworkStates.Connecting
                    If state <> m_NetworkStateLast Then
                        DataGridViewNetworkRate.Rows.Clear()
                        ' The network message list is cleared on a new connection attempt except
                        ' during a search, where earlier messages stay.
                        If m_Search = False Then ListBoxNetwork.Items.Clear()
                        m_NetworkStatus = "Connecting"
                        NetworkMessage(m_NetworkStatus)
                        NetworkUpdateGrid(False)
                        NetworkStop()
                    End If
                ' Wlan has no gateway to probe, so the worker is stopped and none is started. The
                ' rate history still updates on every call.
                Case m_NetworkStates.Wlan
                    If state <> m_NetworkStateLast Then
                        NetworkUpdateStatus("Local")
                        NetworkStop()
                    End If
                    NetworkUpdateGrid(True)
                Case m_NetworkStates.Gateway
                    If state <> m_NetworkStateLast Then
                        NetworkUpdateStatus("Gateway")
                        NetworkStop()
                        ' Gateway starts the ping loop, which moves the state to Ping on a
                        ' successful reply or to Problem on an error.
                        NetworkPingStart()
                    End If
                    NetworkUpdateGrid(True)
                ' Problem status text has already been set by the worker that raised it. The
                ' worker is not stopped, so the ping loop keeps retrying and can still move the
                ' state to Ping.
                Case m_NetworkStates.Problem
                    If state <> m_NetworkStateLast Then
                        NetworkUpdateStatus(m_NetworkStatus)
                    End If
                    NetworkUpdateGrid(True)
                Case m_NetworkStates.Ping
                    If state <> m_NetworkStateLast Then
                        NetworkUpdateStatus("Ping")
                        NetworkStop()
                        ' Ping replaces the ping worker with the HTTP loop, which decides between
                        ' Internet, Blocked, Problem and a fall back to Gateway.
                        NetworkHttpStart()
                    End If
                    NetworkUpdateGrid(True)
                Case m_NetworkStates.Blocked
                    If state <> m_NetworkStateLast Then
                        NetworkUpdateStatus("Blocked")
                        InternetNavigate(m_InternetStates.Navigate, "")
                    End If
                    NetworkUpdateGrid(True)
                Case m_NetworkStates.Internet
                    If state <> m_NetworkStateLast Then
                        NetworkUpdateStatus("OK")
                    End If
                    NetworkUpdateGrid(True)
            End Select
        End With
        ' The window title changes only on a state change. Disconnected leaves the last title as
        ' it was, and every connected-side state shows the SSID and network status.
        If state <> m_NetworkStateLast Then
            Select Case state
                Case m_NetworkStates.Connecting
                    Text = "MikroTikAid - Connecting"
                Case m_NetworkStates.Disconnected
                Case Else
                    Text = "MikroTikAid - " & m_ConnectSsid & " - " & m_NetworkStatus
            End Select
        End If
        m_NetworkStateLast = state
    End Sub
    ''' <summary>
    ''' Stores the status and announces it with a "VPN " prefix when the VPN is installed, otherwise
    ''' "Network ". For example, "Ping" with the VPN installed becomes "VPN Ping".
    ''' </summary>
    Private Sub NetworkUpdateStatus(ByVal status As String)
        m_NetworkStatus = status
        Dim message As String
        If m_VpnState = m_VpnStates.Installed Then
            message = "VPN "
        Else
            message = "Network "
        End If
        message &= m_NetworkStatus
        NetworkMessage(message)
        SetState(message, (m_Debug Or Not (m_Search)), ConnectColor())
        ScanSetPrevious(m_NetworkStatus, ConnectColor())
    End Sub
    ''' <summary>
    ''' The thread is kept in m_NetworkThread so the next NetworkStop can end it.
    ''' </summary>
    Private Sub NetworkHttpStart()
        m_NetworkThread = New System.Threading.Thread(AddressOf NetworkHttpGet)
        m_NetworkThread.Start()
    End Sub
    ''' <summary>
    ''' Abort raises ThreadAbortException inside the worker, and both worker loops catch it and
    ''' leave their loop. The field is then cleared so a later start begins from nothing.
    ''' </summary>
    Private Sub NetworkStop()
        If Not (IsNothing(m_NetworkThread)) Then
            If m_NetworkThread.IsAlive Then m_NetworkThread.Abort()
            m_NetworkThread = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Runs on a worker thread and pings the host of m_NetworkUrl once per timeout period until a
    ''' reply succeeds, the URL has no ".com", or the thread is aborted. Its results reach the UI
    ''' only through m_NetworkState, m_NetworkStatus and thread-side messages.
    ''' </summary>
    Private Sub NetworkPingGet()
        ThreadNetworkMessage("Waiting For Ping")
        Dim ping As New System.Net.NetworkInformation.Ping()
        Dim pingOptions As New System.Net.NetworkInformation.PingOptions
        pingOptions.DontFragment = True
        Dim pingData As String = "12345678901234567890123456789012"
        Dim pingDataBuffer As Byte() = System.Text.Encoding.ASCII.GetBytes(pingData)
        ' m_NetworkTimeout is in seconds. For example, 5 gives 5000 ms, used both as the ping
        ' timeout and as the loop period.
        Dim pingTimeout As Integer = 1000 * m_NetworkTimeout
        Dim timer As DateTime
        While (True)
            Try
                timer = Now
                If m_NetworkAvailable Then
                    Dim i As Integer = m_NetworkUrl.IndexOf(".com")
                    If i = -1 Then
                        ThreadSetError("Internet - Url Setting - Unknown Host " & m_NetworkUrl)
                        Exit While
                    End If
                    Dim hostEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(m_NetworkUrl.Substring(0, i + 4))
                    ' Only the first address from the DNS lookup is pinged.
                    Dim pingReply As System.Net.NetworkInformation.PingReply = ping.Send(hostEntry.AddressList(0), pingTimeout)
                    If m_NetworkDebug Then ThreadNetworkMessage("Ping - Status - " & pingReply.Status.ToString)
                    ' Success ends the worker with state Ping, and NetworkUpdate then starts the
                    ' HTTP check. An unreachable-network reply also sets Ping but keeps looping.
                    ' Any other status, such as a timeout, changes nothing and the loop tries
                    ' again.
                    Select Case pingReply.Status
                        Case System.Net.NetworkInformation.IPStatus.Success
                            m_NetworkState = m_NetworkStates.Ping
                            Exit Sub
                        Case System.Net.NetworkInformation.IPStatus.DestinationNetworkUnreachable
                            ThreadNetworkMessage("Ping - Blocked by " & pingReply.Address.ToString)
                            m_NetworkState = m_NetworkStates.Ping
                    End Select
                Else
                    If m_NetworkDebug Then ThreadNetworkMessage("Ping - Network - Is Not Available")
                End If
            Catch exception As Threading.ThreadAbortException
                Exit While
            Catch exception As Exception
                Dim message As String = exception.Message
                ' The host-not-found case is told apart only by the exception text (Mono says
                ' "Could not resolve host"). Any other wording is reported as a ping error.
                If message.IndexOf("No such host") <> -1 Or message.IndexOf("Could not resolve host") <> -1 Then
                    ThreadNetworkMessage("Ping - " & message)
                    m_NetworkStatus = "Host Not Found"
                    m_NetworkState = m_NetworkStates.Problem
                Else
                    ThreadNetworkMessage("Ping - " & message)
                    m_NetworkStatus = "Ping Error"
                    m_NetworkState = m_NetworkStates.Problem
                End If
            End Try
            ' Pads each attempt out to a full timeout period, so a fast failure does not start the
            ' next ping at once.
            NetworkSleep(timer, pingTimeout)
        End While
    End Sub
    ''' <summary>
    ''' Sleeps for whatever part of the period the attempt did not use. With a timeout of 5000 ms
    ''' and an attempt taking 1200 ms, it sleeps 3800 ms. If the attempt took longer than the
    ''' timeout, it returns at once.
    ''' </summary>
    Private Sub NetworkSleep(ByVal timer As DateTime, ByVal timeout As Integer)
        Dim sleep As Integer = timeout - CInt((Now - timer).TotalMilliseconds)
        If sleep > 0 Then Threading.Thread.Sleep(sleep)
    End Sub
    Private Sub NetworkPingStart()
        m_NetworkThread = New System.Threading.Thread(AddressOf NetworkPingGet)
        m_NetworkThread.Start()
    End Sub
    ''' <summary>
    ''' Runs on a worker thread and fetches the root page of m_NetworkUrl once per timeout period,
    ''' moving the state to Internet, Blocked or Problem. It ends on any other error, with state
    ''' Gateway, or when aborted.
    ''' </summary>
    Private Sub NetworkHttpGet()
        ThreadNetworkMessage("Waiting For Webpage")
        Dim timeout As Integer = 1000 * m_NetworkTimeout
        Dim timer As Date
        Dim url As String = "http://" & m_NetworkUrl & "/"
        While True
            Try
                If m_NetworkDebug Then ThreadNetworkMessage("NetworkGetHttp - Start")
                timer = Now
                Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(url)
                request.Credentials = System.Net.CredentialCache.DefaultCredentials()
                ' No-cache, no-store makes every pass a real request, so a cached page cannot hide
                ' a lost connection.
                request.CachePolicy = New System.Net.Cache.HttpRequestCachePolicy(System.Net.Cache.HttpRequestCacheLevel.NoCacheNoStore)
                request.Timeout = timeout
                Using response As System.Net.HttpWebResponse = request.GetResponse()
                    If m_NetworkDebug Then ThreadNetworkMessage("NetworkGetHttp - Response")
                    Dim status As String = response.StatusDescription
                    If m_NetworkDebug Then ThreadNetworkMessage("NetworkGetHttp - Status " & status)
                    If status = "OK" Then
                        Dim block As Boolean = False
                        ' A page counts as blocked when the final response URI, after any
                        ' redirects, lacks m_NetworkUrl, or holds it only after the "?". For
                        ' example, a redirect to a login page whose query string carries the URL
                        ' is blocked, while the URL itself with no query is not.
                        Dim responseUri As String = response.ResponseUri.ToString
                        Dim query As Integer = responseUri.IndexOf("?")
                        Dim indexUrl As Integer = responseUri.IndexOf(m_NetworkUrl)
                        If query = -1 Then
                            block = (indexUrl = -1)
                        Else
                            block = (indexUrl = -1 Or indexUrl > query)
                        End If
                        If block Then
                            status = "Webpage - Blocked - Url " & response.ResponseUri.ToString
                            ThreadNetworkMessage(status)
                            m_NetworkStatus = "Blocked"
                            m_NetworkState = m_NetworkStates.Blocked
                        Else
                            ' The whole body is read so the logged time covers the full download.
                            ' The loop then keeps checking, so a later block or failure is still
                            ' noticed.
                            Dim stream As System.IO.Stream = response.GetResponseStream()
                            Dim reader As New System.IO.StreamReader(stream)
                            Dim html As String = reader.ReadToEnd()
                            If m_NetworkDebug Then ThreadNetworkMessage("NetworkGetHttp - Stream")
                            ThreadNetworkMessage("Webpage - OK - " & Format((Now - timer).TotalSeconds, "0.0"))
                            m_NetworkState = m_NetworkStates.Internet
                        End If
                    Else
                        ' A status other than "OK" is only logged. The state stays as it is and
                        ' the loop retries.
                        ThreadNetworkMessage("Webpage - " & status)
                    End If
                End Using
            Catch exception As Threading.ThreadAbortException
                Exit While
            Catch exception As Exception
                ' A 404 error means the host answered but the configured page is missing, so the
                ' state becomes Problem and the loop retries. Any other error drops back to
                ' Gateway and ends the worker, so NetworkUpdate restarts the ping loop.
                If exception.Message.IndexOf("(404) Not Found") <> -1 Then
                    ThreadNetworkMessage("Webpage - " & exception.Message)
                    m_NetworkStatus = "Url Setting - Unknown Page"
                    m_NetworkState = m_NetworkStates.Problem
                Else
                    ThreadNetworkMessage("Webpage - " & exception.Message)
                    m_NetworkState = m_NetworkStates.Gateway
                    Exit While
                End If
            End Try
            NetworkSleep(timer, timeout)
        End While
    End Sub
    ''' <summary>
    ''' Writes the status row and, when updateRate is set, pushes a new sample onto the rate
    ''' history. The history is newest first and capped at 10 rows. Column 0 holds each sample's
    ''' timestamp, and column 1 is recomputed from it on every call.
    ''' </summary>
    Private Sub NetworkUpdateGrid(ByVal updateRate As Boolean)
        With DataGridViewNetworkStatus.Rows(0)
            .Cells(0).Value = m_NetworkStatus
            .Cells(1).Value = m_NetworkAddress
            .Cells(2).Value = m_NetworkGateway
            .Cells(3).Value = m_NetworkExpires
            If updateRate Then
                Dim timer As DateTime = Now
                With DataGridViewNetworkRate
                    ' The grid grows by one row per call until it has 10 rows. After that, the
                    ' shift below drops the oldest sample.
                    If .RowCount < 10 Then
                        Dim index As Integer = .Rows.Add()
                        .Rows(index).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .Rows(index).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .Rows(index).Cells(5).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .Rows(index).Cells(6).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                    If .RowCount > 1 Then
                        ' Copies each row from the one above, from the bottom up so no value is
                        ' overwritten before it is copied. With 3 rows plus the new one, row 3
                        ' takes row 2, row 2 takes row 1, and row 1 takes row 0, whose age is then
                        ' recomputed against this call's timer.
                        For row As Integer = .RowCount - 1 To 1 Step -1
                            For column As Integer = 0 To .ColumnCount - 1
                                .Rows(row).Cells(column).Value = .Rows(row - 1).Cells(column).Value
                            Next
                            .Rows(row).Cells(1).Value = FormatTime(.Rows(row).Cells(0).Value, timer)
                        Next
                    End If
                    ' Row 0 receives the current sample, with its timestamp in column 0 and its
                    ' age from FormatTime in column 1.
                    .Rows(0).Cells(0).Value = timer
                    .Rows(0).Cells(2).Value = m_ConnectAddress
                    .Rows(0).Cells(1).Value = FormatTime(Now, timer)
                    .Rows(0).Cells(3).Value = m_NetworkRxPackets
                    .Rows(0).Cells(4).Value = m_NetworkRxRate
                    .Rows(0).Cells(5).Value = m_NetworkTxPackets
                    .Rows(0).Cells(6).Value = m_NetworkTxRate
                End With
            End If
        End With
    End Sub
    ''' <summary>
    ''' The public-scan checkbox is shown only while background scanning is on, and the scan grid is
    ''' marked for redraw with the new setting.
    ''' </summary>
    Private Sub CheckBoxScanBackground_Click(sender As System.Object, e As System.EventArgs) Handles CheckBoxScanBackground.Click
        m_ScanBackground = CheckBoxScanBackground.Checked
        CheckBoxScanPublic.Visible = m_ScanBackground
        ScanGridSetInvalid()
    End Sub
    ''' <summary>
    ''' The band text is always stored, but CommandRefresh runs only when the combo has focus. A
    ''' change made while the control is not focused, such as one set from code, does not trigger a
    ''' refresh.
    ''' </summary>
    Private Sub ComboBoxScanBand2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxScanBand2.SelectedIndexChanged
        m_ScanBand2 = ComboBoxScanBand2.Text
        If ComboBoxScanBand2.Focused Then CommandRefresh()
    End Sub
    Private Sub ComboBoxScanBand5_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxScanBand5.SelectedIndexChanged
        m_ScanBand5 = ComboBoxScanBand5.Text
        If ComboBoxScanBand5.Focused Then CommandRefresh()
    End Sub
    ''' <summary>
    ''' Copies band, channel, MAC, SSID and security from a scan-grid row into the m_Command fields.
    ''' For "private" networks it looks up the stored password by SSID, or by MAC when the SSID is
    ''' empty. If there is no match or the network is not private, the password is empty. The
    ''' connect grid is filled only when updateConnectGrid is set.
    ''' </summary>
    Private Sub ConnectSelect(ByVal row As Integer, ByVal updateConnectGrid As Boolean)
        m_CommandBand = DataGridViewScan.Rows(row).Cells(m_ScanGridCols.Band).Value.ToString
        m_CommandChannel = DataGridViewScan.Rows(row).Cells(m_ScanGridCols.Channel).Value.ToString
        m_CommandMac = DataGridViewScan.Rows(row).Cells(m_ScanGridCols.Mac).Value.ToString
        m_CommandSsid = DataGridViewScan.Rows(row).Cells(m_ScanGridCols.Ssid).Value.ToString
        m_CommandSecurity = DataGridViewScan.Rows(row).Cells(m_ScanGridCols.Security).Value.ToString
        If m_CommandSecurity = "private" Then
            Dim index As Integer
            If m_CommandSsid = "" Then
                index = PasswordGridFindRow(m_CommandMac)
            Else
                index = PasswordGridFindRow(m_CommandSsid)
            End If
            If index >= 0 Then
                m_CommandPassword = DataGridViewWirelessPassword.Rows(index).Cells(1).Value.ToString
            Else
                m_CommandPassword = ""
            End If
        Else
            m_CommandPassword = ""
        End If
        If updateConnectGrid Then
            With DataGridViewConnect.Rows(0)
                .Cells(m_ConnectGridCols.Band).Value = m_CommandBand
                .Cells(m_ConnectGridCols.Channel).Value = m_CommandChannel
                .Cells(m_ConnectGridCols.Mac).Value = m_CommandMac
                .Cells(m_ConnectGridCols.Ssid).Value = m_CommandSsid
                DataGridViewConnect.Rows(0).Cells(m_ConnectGridCols.Security).Value = m_CommandSecurity
                DataGridViewConnect.Columns(m_ConnectGridCols.Password).Visible = (m_CommandSecurity = "private")
                .Cells(m_ConnectGridCols.Password).Value = m_CommandPassword
            End With
        End If
        ' Leaves the chosen row as the only selected row in the scan grid.
        DataGridViewScan.ClearSelection()
        DataGridViewScan.Rows(row).Selected = True
    End Sub
    Private Sub DataGridViewConnect_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewConnect.CellClick
        Dim row As Integer = e.RowIndex
        Dim column As Integer = e.ColumnIndex
        ' Any click outside the password cell, and any click at all during a search, is deselected
        ' at once. Only the password cell stays selectable, and only when no search is running.
        If column <> m_ConnectGridCols.Password Or m_Search Then
            DataGridViewConnect.Rows(0).Cells(column).Selected = False
        End If
    End Sub
End Class

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' In MAC mode a row matches on band (column 0) and MAC (column 1), plus SSID (column 3) unless
    ''' ssid is empty. Otherwise it matches on band, SSID and security (column 5), and the MAC is
    ''' ignored. The first match wins and -1 means none. Every row needs values in these columns,
    ''' since Value.ToString is called on them.
    ''' </summary>
    Private Function ScanGridFindRow(ByVal band As String, ByVal mac As String, ByVal ssid As String, ByVal security As String) As Integer

        'Find row in the scan data grid matching band & mac & ssid & security
        '--------------------------------------------------------------------

        Dim g_Grid As DataGridView
        Dim i_Index As Integer


        g_Grid = Me.DataGridViewScan

        If m_ConnectByMac = True Then
            For i_Index = 0 To g_Grid.RowCount - 1
                If g_Grid.Rows(i_Index).Cells(m_ScanGridCols.Band).Value.ToString = band Then
                    If g_Grid.Rows(i_Index).Cells(m_ScanGridCols.Mac).Value.ToString = mac Then
                        If ssid = "" Then
                            Return i_Index
                        End If
                        If g_Grid.Rows(i_Index).Cells(m_ScanGridCols.Ssid).Value.ToString = ssid Then
                            Return i_Index
                        End If
                        'loops until found or end
                    End If
                End If
            Next
        Else
            For i_Index = 0 To g_Grid.RowCount - 1
                If g_Grid.Rows(i_Index).Cells(m_ScanGridCols.Band).Value.ToString = band Then
                    If g_Grid.Rows(i_Index).Cells(m_ScanGridCols.Ssid).Value.ToString = ssid Then
                        If g_Grid.Rows(i_Index).Cells(m_ScanGridCols.Security).Value.ToString = security Then
                            Return i_Index
                        End If
                    End If
                End If
                'loops until found or end
            Next

        End If

        'not found
        g_Grid = Nothing
        Return -1

    End Function

    Private Function PasswordGridFindRow(ByVal ssid As String) As Integer

        'find the matching ssid in the wireless password grid
        '----------------------------------------------------

        Dim g As DataGridView
        Dim i_Index As Integer

        g = Me.DataGridViewWirelessPassword

        ' Stops at RowCount - 2, so the final grid row is never compared.
        For i_Index = 0 To g.RowCount - 2
            If g.Rows(i_Index).Cells(0).Value.ToString = ssid Then
                Return i_Index
            End If
        Next

        'end of grid - not found
        g = Nothing
        Return -1

    End Function

    Private Sub ScanSetScanBackground()

        'set background scan mode (only for wlan mode)
        '------------------------

        Dim b_Enabled As Boolean

        b_Enabled = Me.CheckBoxScanBackground.Checked
        ' The Network and VPN tabs force background scanning off whatever the checkbox says. The
        ' match is on tab caption text, so renaming a tab changes this.
        Select Case Me.TabControlMain.SelectedTab.Text
            Case "Network", "VPN"
                b_Enabled = False
            Case Else
                'wlan - just use the checkbox
        End Select
        m_ScanBackground = b_Enabled

    End Sub

    ''' <summary>
    ''' An empty ssid matches the first entry with that band and MAC, whatever its SSID. Security is
    ''' not compared here, unlike the grid search.
    ''' </summary>
    Private Function ScanDataFindRow(ByVal band As String, ByVal mac As String, ByVal ssid As String) As Integer

        'find matching band & mac & ssid row in scan data
        '------------------------------------------------

        Dim list As List(Of m_ScanData)
        Dim i_Index As Integer

        list = m_ScanDataList
        For i_Index = 0 To list.Count - 1
            If list(i_Index).Band = band Then
                If list(i_Index).Mac = mac Then
                    If ssid = "" Then
                        Return i_Index
                    End If
                    If list(i_Index).Ssid = ssid Then
                        Return i_Index
                    End If
                    'loops until found or end
                End If
            End If
        Next

        'not found
        list = Nothing
        Return -1

    End Function

    Private Sub ScanDataUpdate(ByVal index As Integer, ByVal signal As String, ByVal snr As String, ByVal time As Date)

        Dim d As m_ScanData

        d = m_ScanDataList(index)
        d.Signal = signal
        d.Snr = snr
        'add number of hits - if at least one second since last time
        If DateDiff(DateInterval.Second, d.Last, time) >= 1 Then
            d.Hits += 1
        End If
        'set time for scan data
        d.Last = time
        d = Nothing

    End Sub

    ''' <summary>
    ''' Previous is written to the scan list (when found) and to grid column 11. Column 11 is
    ''' coloured here because ScanGridSetColor only paints columns 0 to 10.
    ''' </summary>
    Private Sub ScanSetPrevious(ByVal previous As String, ByVal color As System.Drawing.Color)

        'set the (previous) channel for the connection
        '---------------------------------------------

        Dim c As DataGridViewCell
        Dim i_Index As Integer

        'find in scan data
        i_Index = ScanDataFindRow(m_ConnectBand, m_ConnectMac, m_ConnectSsid)
        'setup in m_ScanData
        If i_Index <> -1 Then
            With m_ScanDataList(i_Index)
                .Previous = previous
                .Color = color
            End With
        End If
        'find in grid - should be there
        i_Index = ScanGridFindRow(m_ConnectBand, m_ConnectMac, m_ConnectSsid, m_ConnectSecurity)
        'setup in grid
        If i_Index <> -1 Then
            c = Me.DataGridViewScan.Rows(i_Index).Cells(m_ScanGridCols.Previous)
            c.Value = previous
            c.Style.BackColor = color
            ' Repaints every row so that only the connection row keeps the colour.
            ScanGridSetColor(i_Index, color)
        End If

    End Sub

    Private Sub ScanGridSetColor()

        'set connected color of all rows
        '-------------------------------

        Dim i_Index As Integer


        ' A -1 result (connection not in the grid) paints every row in the background colour.
        i_Index = ScanGridFindRow(m_ConnectBand, m_ConnectMac, m_ConnectSsid, m_ConnectSecurity)
        ScanGridSetColor(i_Index, ConnectColor())

    End Sub

    Private Sub ScanGridSetColor(ByVal rowIndex As Integer, ByVal rowColor As Color)

        'set color of specified row
        '--------------------------

        Dim g As DataGridView
        Dim c As DataGridViewCellStyle
        Dim i_RowMax As Integer
        Dim i_ColumnMax As Integer
        Dim i_Row As Integer
        Dim i_Column As Integer
        Dim color_background As Color
        Dim color_cell As Color


        'get color of grid background
        g = Me.DataGridViewScan
        i_RowMax = g.RowCount
        i_ColumnMax = g.ColumnCount
        color_background = g.BackgroundColor

        'loop all rows in grid
        For i_Row = 0 To i_RowMax - 1
            If rowIndex = i_Row Then
                color_cell = rowColor
            Else
                color_cell = color_background
            End If
            With g.Rows(i_Row)
                'loop all cells in row
                For i_Column = 0 To 10
                    c = .Cells(i_Column).Style
                    c.BackColor = color_cell
                Next
            End With
        Next

        'return to caller
        g = Nothing

    End Sub


    Private Sub ScanGridUpdate(ByVal scanBand As String, ByVal clearGrid As Boolean)

        'update scan data grid
        'if clearGrid=true, remove all rows from grid before adding rows in scan data
        '----------------------------------------------------------------------------

        Dim s_Band As String
        Dim i_2ghz As Integer
        Dim i_5ghz As Integer
        Dim i_PrivateCount As Integer
        Dim i_PublicCount As Integer
        Dim l_Scan As List(Of m_ScanData)
        Dim i_Index As Integer
        Dim i_Age As Integer
        Dim i_GridRow As Integer
        Dim b_Set As Boolean
        Dim i_Hits As Integer
        Dim trys As Integer
        Dim b_Show As Boolean


        i_2ghz = 0
        i_5ghz = 0
        i_PrivateCount = 0
        i_PublicCount = 0

        'if clear the grid then remove all rows
        If clearGrid = True Then
            ' Clearing with no selected band returns before the lock, leaving the labels set here.
            Me.DataGridViewScan.RowCount = 0
            If scanBand = "" Then
                SetStatus("No Selected Scan Bands", False, False)
                Me.LabelScanNoData.Text = "No Selected Scan Bands"
                Me.LabelScanNoData.Visible = True
                Me.LabelScanCount2.Text = ""
                Me.LabelScanCount5.Text = ""
                Return
            End If
        End If

        'only access the scan data set when locked
        ScanDataLock()
        ' Every return after the lock must call ScanDataUnlock; the empty-list exit and the end of
        ' the loop both do.
        l_Scan = m_ScanDataList
        'check if there is any data
        If l_Scan.Count = 0 Then
            'set no data and return (change some labels)
            If scanBand = "" Then
                If m_ConnectState = m_ConnectStates.Connected Then
                    Me.LabelScanNoData.Text = "Connected to " & m_ConnectSsid & vbLf & vbLf & "To scan selected bands press 'Disconnect' (below)" & vbLf & "To scan connected band check 'Scan while connected' (above)"
                Else
                    Me.LabelScanNoData.Text = "No Scan Data"
                End If
            Else
                'no data - waiting
                Me.LabelScanNoData.Text = "No Scan Data"
            End If
            Me.LabelScanNoData.Visible = True
            Me.LabelScanCount2.Text = ""
            Me.LabelScanCount5.Text = ""
            If m_ConnectState = m_ConnectStates.Disconnected Then
                Me.Text = "MikroTikAid"
            End If
            ScanDataUnlock()
            Return
        End If

        'remove auto size for speed
        Me.DataGridViewScan.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

        'reset all row counts
        If m_ConnectByMac = False Then
            With Me.DataGridViewScan
                For i_Index = 0 To .RowCount - 1
                    .Rows(i_Index).Cells(m_ScanGridCols.Bss).Value = "0"
                Next
            End With
        End If

        'for all scan data, update existing grid data, or add new grid rows for new scan data
        For i_Index = l_Scan.Count - 1 To 0 Step -1
            'find scan time and counts
            s_Band = l_Scan(i_Index).Band
            ' A band containing "2ghz" or "5ghz" picks that band's scan time as the age reference.
            ' A band with neither keeps m_ScanTime from the previous entry or call.
            If s_Band.IndexOf("2ghz") <> -1 Then
                m_ScanTime = m_ScanTime2
                i_2ghz += 1
            End If
            If s_Band.IndexOf("5ghz") <> -1 Then
                m_ScanTime = m_ScanTime5
                i_5ghz += 1
            End If
            'searches for existing match in grid (band+mac+ssid+security or band+ssid) add row if required (at end)
            i_GridRow = ScanGridFindRow(l_Scan(i_Index).Band, l_Scan(i_Index).Mac, l_Scan(i_Index).Ssid, l_Scan(i_Index).Security)
            'row not shown by default
            b_Show = False
            ' In MAC mode each row is one band+mac entry, so an aged entry's row is removed at
            ' once. Only rows on the connected band get live signal values.
            If m_ConnectByMac = True Then
                'connected by Mac name - forget old
                'add row if required or update if already in grid
                If i_GridRow = -1 Then
                    'add row - sort and autosize at end (later)
                    i_GridRow = ScanGridAdd(l_Scan(i_Index))
                    'show row
                    b_Show = True
                Else
                    'forget old scan
                    i_Age = CInt(DateDiff(DateInterval.Second, l_Scan(i_Index).Last, m_ScanTime))
                    'remove if too old
                    If i_Age > m_ScanForgetLast Then
                        'remove in scan data
                        l_Scan.RemoveAt(i_Index)
                        'remove in grid
                        Me.DataGridViewScan.Rows.RemoveAt(i_GridRow)
                    Else
                        'show row
                        b_Show = True
                        'update grid for connected band (but not scan data)
                        If s_Band = scanBand Then
                            'update data
                            With Me.DataGridViewScan.Rows(i_GridRow)
                                .Cells(m_ScanGridCols.Signal).Value = l_Scan(i_Index).Signal
                                .Cells(m_ScanGridCols.Snr).Value = l_Scan(i_Index).Snr
                                .Cells(m_ScanGridCols.Hits).Value = l_Scan(i_Index).Hits.ToString
                                .Cells(m_ScanGridCols.Last).Value = FormatTime(i_Age)
                                'don't change background, or channel
                                If l_Scan(i_Index).Trys = 0 Then
                                    .Cells(m_ScanGridCols.Trys).Value = ""
                                Else
                                    .Cells(m_ScanGridCols.Trys).Value = l_Scan(i_Index).Trys.ToString
                                End If
                            End With
                        End If
                    End If
                End If

            Else
                'not connected by mac (ignore mac in testing and navigation)
                If l_Scan(i_Index).Ssid = "" Then
                    'no ssid - remove
                    l_Scan.RemoveAt(i_Index)

                ElseIf i_GridRow = -1 Then
                    'not in grid - add
                    i_GridRow = ScanGridAdd(l_Scan(i_Index))
                    b_Show = True
                Else
                    'already in datagrid
                    i_Age = CInt(DateDiff(DateInterval.Second, l_Scan(i_Index).Last, m_ScanTime))

                    'forget old scan
                    If i_Age > m_ScanForgetLast Then
                        'forget
                        l_Scan.RemoveAt(i_Index)
                        'remove from scan grid after loop
                    Else
                        'show row
                        b_Show = True
                        With Me.DataGridViewScan.Rows(i_GridRow)
                            ' Only the connected band refreshes a row, and only from an entry at
                            ' least as recent as the Time cell (the newest Last seen). A stale
                            ' duplicate cannot set the row back. Signal and SNR are only ever
                            ' raised, so the row shows the strongest merged entry; both cells must
                            ' hold integer text for CInt.
                            If s_Band = scanBand Then
                                'if datascan mac was seen last -> grid data with the signal and counts
                                If System.DateTime.Compare(l_Scan(i_Index).Last, CDate(.Cells(m_ScanGridCols.Time).Value)) >= 0 Then
                                    'seen last or equal - update data
                                    .Cells(m_ScanGridCols.Last).Value = FormatTime(i_Age)
                                    .Cells(m_ScanGridCols.Time).Value = l_Scan(i_Index).Last
                                    'update datagrid from datascan if greater signal strength
                                    If CInt(l_Scan(i_Index).Signal) > CInt(.Cells(m_ScanGridCols.Signal).Value.ToString) Then
                                        .Cells(m_ScanGridCols.Signal).Value = l_Scan(i_Index).Signal
                                        .Cells(m_ScanGridCols.Snr).Value = l_Scan(i_Index).Snr
                                    End If
                                    ' An empty hits cell counts as 0. Hits and retries only move
                                    ' up, keeping the highest value among merged entries.
                                    If .Cells(m_ScanGridCols.Hits).Value.ToString = "" Then
                                        i_Hits = 0
                                    Else
                                        i_Hits = CInt(.Cells(m_ScanGridCols.Hits).Value.ToString)
                                    End If
                                    If l_Scan(i_Index).Hits > i_Hits Then
                                        .Cells(m_ScanGridCols.Hits).Value = l_Scan(i_Index).Hits.ToString
                                    End If
                                    'update in datagrid if greater
                                    If l_Scan(i_Index).Trys > 0 Then
                                        If .Cells(m_ScanGridCols.Trys).Value.ToString = "" Then
                                            trys = 0
                                        Else
                                            trys = CInt(.Cells(m_ScanGridCols.Trys).Value.ToString)
                                        End If
                                        If l_Scan(i_Index).Trys > trys Then
                                            .Cells(m_ScanGridCols.Trys).Value = l_Scan(i_Index).Trys.ToString
                                        End If
                                    End If
                                Else
                                    'last not seen - only update time
                                    .Cells(m_ScanGridCols.Last).Value = FormatTime(i_Age)
                                End If
                            End If
                            'add scan to grid
                            .Cells(m_ScanGridCols.Bss).Value = (CInt(.Cells(m_ScanGridCols.Bss).Value) + 1).ToString
                        End With
                    End If
                End If
            End If
            ' Entries removed above leave b_Show False, so this block never reads l_Scan(i_Index)
            ' after RemoveAt. Setting b_Show for a removed entry would read the next item, or run
            ' past the end.
            If b_Show = True Then
                'set row visible
                'find security (private hides)
                s_Band = l_Scan(i_Index).Security
                ' s_Band is reused here to hold the security text. Private/public tallies are only
                ' kept while disconnected, for the title set at the end.
                If m_ConnectState = m_ConnectStates.Disconnected Then
                    'count private and public when disconnected
                    If s_Band = "private" Then
                        i_PrivateCount += 1
                    Else
                        i_PublicCount += 1
                    End If
                End If
                'find mask
                b_Set = True
                ' With public-only on, private rows are hidden rather than removed, so they still
                ' count in the tallies and band counts.
                If m_ScanPublic = True Then
                    If s_Band = "private" Then
                        b_Set = False
                    End If
                End If
                Me.DataGridViewScan.Rows(i_GridRow).Visible = b_Set
            End If
        Next
        l_Scan = Nothing
        ScanDataUnlock()

        'remove rows in the gridview where count=0 (removed from mikrotik router list)
        If m_ConnectByMac = False Then
            With Me.DataGridViewScan
                For i_Index = .RowCount - 1 To 0 Step -1
                    If .Rows(i_Index).Cells(m_ScanGridCols.Bss).Value.ToString = "0" Then
                        .Rows.RemoveAt(i_Index)
                    End If
                Next
            End With
        End If

        'set counts on screen
        If i_2ghz > 0 Then
            Me.LabelScanCount2.Text = i_2ghz.ToString
        End If
        If i_5ghz > 0 Then
            Me.LabelScanCount5.Text = i_5ghz.ToString
        End If

        'get sort comparer - initialise once only
        ScanSortLock()
        ' The comparer is built once and then reused. ScanSortLock guards it and is released on
        ' both paths below.
        If IsNothing(m_ScanSort) Then
            If ScanGridSortGetOrder() = False Then
                'no sort order - exit
                Me.DataGridViewScan.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                ' This exit restores autosize and releases the sort lock, skipping the invalid
                ' marking, colouring, title and no-public check. m_ScanSort is cleared, so the
                ' next call builds it again.
                m_ScanSort = Nothing
                ScanSortUnlock()
                Return
            End If
        End If

        'don't sort a list with zero or one entries (can crash)
        With Me.DataGridViewScan
            If .RowCount > 1 Then
                .Sort(m_ScanSort)
            End If
        End With

        'allow access to scan sort settings
        ScanSortUnlock()

        ' Invalid-band marking only runs when no band is passed.
        If scanBand = "" Then
            'mark invalid band (disabled) rows
            ScanGridSetInvalid()
        End If

        Me.DataGridViewScan.ClearSelection()

        'if connected indicate connection in color
        Select Case m_ConnectState
            Case m_ConnectStates.Connected
                ScanGridSetColor()
            Case m_ConnectStates.Disconnected
                'show number of connections
                Me.Text = "MikroTikAid - Scan - Public " & i_PublicCount & " - Private " & i_PrivateCount
        End Select

        'check no public setting
        ScanGridCheckNoPublic()

        'turn back on autosize
        Me.DataGridViewScan.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        SetStatus("", False, False)

    End Sub

    Private Function ConnectColor() As System.Drawing.Color

        'return select color
        '-------------------

        Dim c_Color As System.Drawing.Color


        ' Returning the grid background means no row stands out. Network state only matters while
        ' connected.
        Select Case m_ConnectState
            Case m_ConnectStates.Connected
                Select Case m_NetworkState
                    Case m_NetworkStates.Wlan
                        c_Color = Color.LightBlue
                    Case m_NetworkStates.Gateway
                        c_Color = Color.Yellow
                    Case m_NetworkStates.Problem
                        c_Color = Color.FromArgb(255, 192, 128)
                    Case m_NetworkStates.Ping
                        c_Color = Color.LightGreen
                    Case m_NetworkStates.Blocked
                        c_Color = Color.FromArgb(255, 128, 128)
                    Case m_NetworkStates.Internet
                        c_Color = Color.Lime
                    Case Else
                        c_Color = DataGridViewScan.BackgroundColor
                End Select
            Case m_ConnectStates.Connecting
                c_Color = Color.Orange
            Case m_ConnectStates.Disconnected
                ' Right after Connected or Disconnecting the row stays orange, as while
                ' connecting.
                Select Case m_ConnectStateLast
                    Case m_ConnectStates.Connected, m_ConnectStates.Disconnecting
                        c_Color = Color.Orange
                    Case Else
                        c_Color = DataGridViewScan.BackgroundColor
                End Select
            Case Else
                c_Color = DataGridViewScan.BackgroundColor
        End Select

        Return c_Color

    End Function

    Private Sub TxPowerSet()

        'get Tx Power setting
        '--------------------

        Dim s_TxPower As String

        ' InputBox returns "" on Cancel, so cancelling or clearing the box keeps the current
        ' power. Each 10 dB is a factor of ten: 30 dBm is 1 W and 20 dBm is 100 mW.
        s_TxPower = InputBox("Enter Tx Power level (1 watt = 30 dBm).  Setting the power level will cancel any connection.", "MikroTikAid - Tx Power", m_CommandTxPower)
        If s_TxPower <> "" Then
            m_CommandTxPower = s_TxPower
            CommandSetTxPower()
        End If


    End Sub

    Private Sub DnsUpdate()

        'set DNS server combo box to current value
        '-----------------------------------------

        Me.ButtonDnsCheck.Visible = False
        Me.TextBoxDnsServer.Text = m_DnsServer
        Select Case m_DnsServer
            Case ""
                Me.ComboBoxDnsServer.SelectedIndex = m_DnsServerNames.None
                Me.TextBoxDnsServer.Enabled = False
            Case "8.8.8.8,8.8.4.4"
                Me.ComboBoxDnsServer.SelectedIndex = m_DnsServerNames.Google
                Me.TextBoxDnsServer.Enabled = False
            Case "208.67.222.222,208.67.220.220"
                Me.ButtonDnsCheck.Visible = True
                Me.ComboBoxDnsServer.SelectedIndex = m_DnsServerNames.OpenDns
                Me.TextBoxDnsServer.Enabled = False
            Case Else
                Me.ComboBoxDnsServer.SelectedIndex = m_DnsServerNames.Other
                Me.TextBoxDnsServer.Enabled = True
        End Select

        'repaint to avoid occasional background issues
        Me.TabControlMain.Refresh()

    End Sub

    Private Sub RecommendUpdate()

        'update screen data is datagridview column
        '-----------------------------------------

        Dim r As DataGridViewRow

        ' Only row 0 is used. The cell order is width, protocol, distance, roaming.
        r = Me.DataGridViewRecommend.Rows(0)
        Library.GridViewSetText(r.Cells(0), m_RecommendChannelWidth)
        Library.GridViewSetText(r.Cells(2), m_RecommendDistance)
        Library.GridViewSetText(r.Cells(3), m_RecommendStationRoaming)
        Library.GridViewSetText(r.Cells(1), m_RecommendWirelessProtocol)
        'enable only if different from last
        m_RecommendSetEnabled = m_CommandChannelWidth <> m_RecommendChannelWidth Or m_CommandDistance <> m_RecommendDistance Or m_CommandStationRoaming <> m_RecommendStationRoaming Or m_CommandWirelessProtocol <> m_RecommendWirelessProtocol
        Me.ButtonRecommend.Enabled = m_RecommendSetEnabled

    End Sub

    Private Sub TxPowerUpdate()

        'update screen data in datagridview column
        '-----------------------------------------

        Dim r As DataGridViewRow

        r = Me.DataGridViewTxPower.Rows(0)
        Library.GridViewSetText(r.Cells(0), m_TxPowerTxPowerMode)
        Library.GridViewSetText(r.Cells(1), m_TxPowerTxPower, DataGridViewContentAlignment.MiddleRight)
        Library.GridViewSetText(r.Cells(2), m_TxPowerFrequencyMode)
        Library.GridViewSetText(r.Cells(3), m_TxPowerCountry)
        Library.GridViewSetText(r.Cells(4), m_TxPowerAntennaGain, DataGridViewContentAlignment.MiddleRight)

    End Sub

    Private Sub WlanMacEdit(ByVal mac As String)

        'mac address typed
        '-----------------

        m_WlanMacEdit = True
        Me.ButtonWlanMacSet.Enabled = True
        Me.LabelWlanMac.Text = "Editted"
        ' An empty mac still marks the field edited and enables Set, but keeps the typed text.
        If mac <> "" Then
            Me.MaskedTextBoxWlanMac.Text = mac
        End If

    End Sub

    Private Sub WlanMacUpdate()

        'mac address updated on command
        '------------------------------

        If m_WlanMacUpdate = True Then
            m_WlanMacEdit = False
            m_WlanMacUpdate = False
            Me.ButtonWlanMacSet.Enabled = False
            Me.LabelWlanMac.Text = "Current"
            Me.MaskedTextBoxWlanMac.Text = m_WlanMac
            ' The default is filled only while empty, so it keeps the first MAC reported.
            If Me.TextBoxWlanMacDefault.Text = "" Then
                Me.TextBoxWlanMacDefault.Text = m_WlanMac
            End If
            ' The first 8 characters, e.g. "AA:BB:CC" of "AA:BB:CC:DD:EE:FF", are looked up as the
            ' prefix. m_WlanMac must hold at least 8 characters.
            Me.ComboBoxWlanMac.Text = WlanMacFindVender(m_WlanMac.Substring(0, 8))
        End If

    End Sub

    Private Function WlanMacFindMac(ByVal vender As String) As String

        'find mac for specified vender
        '-----------------------------

        Dim i_Max As Integer
        Dim i_Index As Integer


        ' The table has two columns, so Length is rows × 2: 12 rows give Length 24 and i_Max 11.
        ' Returns the first match, or "" when none.
        i_Max = m_WlanMacAddresses.Length \ 2 - 1
        For i_Index = 0 To i_Max
            If vender = m_WlanMacAddresses(i_Index, 0) Then
                Return m_WlanMacAddresses(i_Index, 1)
            End If
        Next

        'not found
        Return ""

    End Function

    Private Function WlanMacFindVender(ByVal mac As String) As String

        'find vender for specified mac
        '-----------------------------

        Dim i_Max As Integer
        Dim i_Index As Integer


        ' Same row count as WlanMacFindMac. Returns the first match, or "n/a" when the prefix is
        ' unknown.
        i_Max = m_WlanMacAddresses.Length \ 2 - 1
        For i_Index = 0 To i_Max
            If mac = m_WlanMacAddresses(i_Index, 1) Then
                Return m_WlanMacAddresses(i_Index, 0)
            End If
        Next

        'not found
        Return "n/a"

    End Function


End Class

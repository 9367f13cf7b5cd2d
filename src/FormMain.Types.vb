Imports MikroTikAid.Library

Partial Public Class FormMain
  Inherits System.Windows.Forms.Form

#Region "Global"

#Region "Types"
  Private Enum m_CommandStates
    None
    Connect
    Disconnect
    Refresh
    SetDns
    SetRecommend
    SetTxPower
    SetWlanMac
    GetSystemLog
    Vpn

  End Enum
  Private Class m_ScanData
    Public Band As String
    Public Mac As String
    Public Ssid As String
    Public Channel As String
    Public Security As String
    Public Signal As String
    Public Snr As String
    Public Hits As Integer
    Public Last As Date
    Public Trys As Integer
    Public Previous As String
    Public Color As Color

  End Class
  Private Enum m_ConnectBys
    Ssid
    Mac

  End Enum
  Private Enum m_ConnectGridCols
    Status
    Band
    Mac
    Ssid
    Channel
    Password
    Signal
    Snr
    Quality
    TxRate
    RxRate
    Security
    Authenticate
    Protocol

  End Enum
  Private Enum m_ConnectStates
    None
    Connected
    Connecting
    Dropped
    Disconnected
    Disconnecting

  End Enum
  Public Delegate Sub SubNothing()
  Public Delegate Sub SubString(ByVal str As String)
  Public Delegate Sub SubStringBoolean(ByVal str As String, ByVal bool As Boolean)
  Private Enum m_Interfaces
    Api
    Telnet

  End Enum
  Private Enum m_InternetStates
    None
    Navigate
    Cancelled
    Blocked
    Login
    Ok
    Webpage

  End Enum
  Private Enum m_DnsServerNames
    None
    Google
    OpenDns
    Other

  End Enum
  Private Enum m_NetworkStates
    None
    Disconnected
    Connecting
    Wlan
    Gateway
    Problem
    Ping
    Blocked
    Internet

  End Enum
  Public Enum m_SearchStates
    None
    Scan
    NextSsid
    Process
    Wait

  End Enum
  Private Enum m_VpnStates
    None
    Installed
    Notinstalled
    Disabled

  End Enum
  Private Enum m_VpnCommands
    Install
    Uninstall

  End Enum
  Private Enum m_ScanGridCols
    Band
    Mac
    Bss
    Ssid
    Channel
    Security
    Signal
    Snr
    Hits
    Last
    Trys
    Previous
    Color
    Time

  End Enum
#End Region


#End Region

#Region "Variables"

#End Region

#Region "Controls"

#End Region


#Region "Wlan Controls"

  ''' <summary>
  ''' A non-empty Tag holds the text saved before a Delete or Backspace key, so the text is put
  ''' back, undoing that edit. Tag is then cleared so later changes are kept.
  ''' </summary>
  Private Sub MaskedTextBoxWlanMac_TextChanged(sender As Object, e As EventArgs) Handles MaskedTextBoxWlanMac.TextChanged
    If Not IsNothing(MaskedTextBoxWlanMac.Tag) Then
      MaskedTextBoxWlanMac.Text = MaskedTextBoxWlanMac.Tag.ToString
      MaskedTextBoxWlanMac.Tag = Nothing
    End If
  End Sub

  Private Sub TextBoxWlanMacDefault_Click(sender As Object, e As EventArgs) Handles TextBoxWlanMacDefault.Click
    WlanMacEdit(TextBoxWlanMacDefault.Text)

  End Sub

  ''' <summary>
  ''' The scroll value is negated, so scrolling up by one step adds 1 to the whole address. For
  ''' example, "00:00:00:00:00:FF" becomes "00:00:00:00:01:00".
  ''' </summary>
  Private Sub VScrollBarWlanMac_Scroll(sender As Object, e As ScrollEventArgs) Handles VScrollBarWlanMac.Scroll
    If e.NewValue <> 0 Then
      WlanMacScroll(-e.NewValue)
    End If
    ' Resetting NewValue to 0 keeps the bar centred, so each scroll event gives a fresh step of -1
    ' or +1.
    e.NewValue = 0
  End Sub

  Private Sub VScrollBarWlanMacVender_Scroll(sender As Object, e As ScrollEventArgs) Handles VScrollBarWlanMacVender.Scroll
    If e.NewValue <> 0 Then
      ' Multiplying by &H1000000 (2^24) steps only the upper three octets. For example, one step
      ' up turns "00:11:22:33:44:55" into "00:11:23:33:44:55".
      WlanMacScroll(-e.NewValue * &H1000000)
    End If
    e.NewValue = 0
  End Sub

  ''' <summary>
  ''' Adds a signed step to the address held in the masked box. The result must stay within 0 to
  ''' &amp;HFFFFFFFFFFFF, and the vendor box is kept in step with the first three octets.
  ''' </summary>
  Private Sub WlanMacScroll(direction As Integer)
    Dim mac As String
    Dim number As Long

    mac = MaskedTextBoxWlanMac.Text
    number = WlanMacStringToLong(mac)
    number += direction

    ' A result outside the 48-bit range beeps and leaves mac as the original text. The vendor
    ' lookup and WlanMacEdit then still run on that unchanged text.
    If (number < 0 Or number > &HFFFFFFFFFFFF&) Then
      Beep()
    Else
      mac = WlanMacLongToString(number)
    End If

    ' The first 8 characters are the first three octets, for example "00:11:22".
    ComboBoxWlanMac.Text = WlanMacFindVender(mac.Substring(0, 8))
    WlanMacEdit(mac)
  End Sub

  ''' <summary>
  ''' Removes the colons and parses the rest as hexadecimal. Text that does not parse, such as a
  ''' partly filled mask, gives 0 instead of an error.
  ''' </summary>
  Private Function WlanMacStringToLong(mac As String) As Long
    Dim number As Long = 0
    Try
      number = Convert.ToInt64(mac.Replace(":", ""), 16)
    Catch ex As Exception
    End Try
    Return number
  End Function

  ''' <summary>
  ''' The inverse of WlanMacStringToLong, giving 12 upper-case hex digits in colon-separated pairs.
  ''' For example, &amp;HA1B2C3D4E5F gives "0A:1B:2C:3D:4E:5F".
  ''' </summary>
  Private Function WlanMacLongToString(number As Long) As String
    Dim mac As String
    Dim i As Integer

    ' "X12" pads with leading zeros, so the six Substring calls below always have 12 characters to
    ' read.
    mac = number.ToString("X12")
    WlanMacLongToString = mac.Substring(0, 2)
    For i = 2 To 10 Step 2
      WlanMacLongToString += ":" & mac.Substring(i, 2)
    Next

  End Function

#End Region

#Region "Helpers"

  ''' <summary>
  ''' Returns the member name of any enum value, for example m_CommandStates.SetDns gives "SetDns".
  ''' </summary>
  Private Function EnumGetName(enumItem As Object) As String
    Return System.Enum.GetName(enumItem.GetType, enumItem)
  End Function

  ''' <summary>
  ''' Blocks until the scan data mutex is free. Each call must be paired with ScanDataUnlock on the
  ''' same thread.
  ''' </summary>
  Private Sub ScanDataLock()
    m_ScanDataMutex.WaitOne()
  End Sub

  ''' <summary>
  ''' ReleaseMutex throws when the calling thread does not own the mutex. That exception is
  ''' swallowed here, so an extra unlock does nothing.
  ''' </summary>
  Private Sub ScanDataUnlock()
    Try
      m_ScanDataMutex.ReleaseMutex()
    Catch ex As Exception
      ' Assume thread already unlocked
    End Try
  End Sub
  Private Sub ScanSortLock()
    m_ScanSortMutex.WaitOne()
  End Sub

  Private Sub ScanSortUnlock()
    Try
      m_ScanSortMutex.ReleaseMutex()
    Catch ex As Exception
      ' Assume thread already unlocked
    End Try
  End Sub

#End Region

#Region "Check"
#Region "Ssid"

  ''' <summary>
  ''' Rejects any character below a space, which covers all control characters. For example, a tab
  ''' (&amp;H9) gives False. An empty name passes.
  ''' </summary>
  Private Function CheckSsidName(ssid As String) As Boolean
    Dim i As Integer

    For i = 0 To ssid.Count - 1
      If ssid(i) < Chr(&H20) Then
        Return False
      End If
    Next

    Return True
  End Function

#End Region

#End Region

#Region "Connect"
#Region "Grid Sort List"

  ''' <summary>
  ''' The two sort combo boxes mirror each other. The grid is rebuilt first, then m_ScanSort is
  ''' rebuilt from it while the sort lock is held.
  ''' </summary>
  Private Sub ComboBoxScanSortOrder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxScanSortOrder.SelectedIndexChanged
    ComboBoxConnectSortOrder.SelectedIndex = ComboBoxScanSortOrder.SelectedIndex
    ScanGridSortSetOrder()

    ScanSortLock()
    If ScanGridSortGetOrder() Then
      ScanSortUnlock()
      If m_ProcessRunning Then
        ProcessRefresh()
      End If
    Else
      ' An unreadable grid leaves no comparer at all, rather than a partly built one.
      m_ScanSort = Nothing
      ScanSortUnlock()
    End If
  End Sub

  ''' <summary>
  ''' Builds m_ScanSort from the sort grid, one comparison key per row, in row order. Callers must
  ''' hold the sort lock because the field is replaced here.
  ''' </summary>
  Private Function ScanGridSortGetOrder() As Boolean
    Dim GridViewSort As DataGridView
    Dim i As Integer
    Dim sortColumnNames As String()
    Dim sortDirectionNames As String()
    Dim sortColumn As Integer
    Dim sortDirection As Integer

    ' The comparer is replaced before the rows are read, so a False return leaves a partial
    ' comparer that the caller must discard.
    m_ScanSort = New GridViewSortCompare

    GridViewSort = DataGridViewScanSort
    sortColumnNames = System.Enum.GetNames(GetType(m_ScanGridCols))
    sortDirectionNames = System.Enum.GetNames(GetType(GridViewSortDirections))

    ' RowCount - 2 leaves out the empty last row of the grid.
    For i = 0 To GridViewSort.RowCount - 2
      ' FindString gives the position of the name in the enum's names, which is also the enum
      ' value. For example, "Signal" gives 6 in m_ScanGridCols.
      sortColumn = FindString(sortColumnNames, GridViewSort.Rows(i).Cells(0).Value.ToString)
      sortDirection = FindString(sortDirectionNames, GridViewSort.Rows(i).Cells(1).Value.ToString)
      If sortColumn = -1 Or sortDirection = -1 Then
        SetError("Scan Sort - Error - Column=" & sortColumn & ", Direction=" & sortDirection)
        Return False
      Else
        m_ScanSort.Add(sortColumn, sortDirection)
      End If
    Next

    GridViewSort = Nothing
    Return True
  End Function

  ''' <summary>
  ''' Fills the sort grid for the chosen preset and clears m_ScanSort, so ScanGridSortGetOrder must
  ''' run afterwards to build a new comparer.
  ''' </summary>
  Private Sub ScanGridSortSetOrder()
    Dim GridViewSort As DataGridView

    GridViewSort = DataGridViewScanSort
    Select Case ComboBoxScanSortOrder.SelectedIndex
      Case 0
        GridViewSort.Enabled = False
        ' Each preset sets RowCount one higher than the number of rows it fills, leaving the empty
        ' last row that ScanGridSortGetOrder skips.
        GridViewSort.RowCount = 4
        GridViewSort.Rows(0).Cells(0).Value = "Last"
        GridViewSort.Rows(0).Cells(1).Value = "StringAscending"
        GridViewSort.Rows(1).Cells(0).Value = "Signal"
        GridViewSort.Rows(1).Cells(1).Value = "NumericDescending"
        GridViewSort.Rows(2).Cells(0).Value = "Hits"
        GridViewSort.Rows(2).Cells(1).Value = "NumericDescending"
      Case 2
        GridViewSort.Enabled = False
        GridViewSort.RowCount = 5
        GridViewSort.Rows(0).Cells(0).Value = "Last"
        GridViewSort.Rows(0).Cells(1).Value = "StringAscending"
        GridViewSort.Rows(1).Cells(0).Value = "Channel"
        GridViewSort.Rows(1).Cells(1).Value = "StringAscending"
        GridViewSort.Rows(2).Cells(0).Value = "Signal"
        GridViewSort.Rows(2).Cells(1).Value = "NumericDescending"
        GridViewSort.Rows(3).Cells(0).Value = "Hits"
        GridViewSort.Rows(3).Cells(1).Value = "NumericDescending"
      Case 1
        GridViewSort.Enabled = False
        GridViewSort.RowCount = 5
        GridViewSort.Rows(0).Cells(0).Value = "Last"
        GridViewSort.Rows(0).Cells(1).Value = "StringAscending"
        GridViewSort.Rows(1).Cells(0).Value = "Ssid"
        GridViewSort.Rows(1).Cells(1).Value = "StringAscending"
        GridViewSort.Rows(2).Cells(0).Value = "Signal"
        GridViewSort.Rows(2).Cells(1).Value = "NumericDescending"
        GridViewSort.Rows(3).Cells(0).Value = "Hits"
        GridViewSort.Rows(3).Cells(1).Value = "NumericDescending"
      ' Index 3 is the user's own order, loaded from the settings file. It is the only case where
      ' the grid stays editable.
      Case 3
        SettingsRecallScanOrder(m_SettingsFileName)
        GridViewSort.Enabled = True
    End Select

    ScanSortLock()
    m_ScanSort = Nothing
    ScanSortUnlock()

    GridViewSort = Nothing
  End Sub

  Private Sub ComboBoxConnectSortOrder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxConnectSortOrder.SelectedIndexChanged
    ComboBoxScanSortOrder.SelectedIndex = ComboBoxConnectSortOrder.SelectedIndex
  End Sub

#End Region

  ''' <summary>
  ''' m_ConnectByMac is True only when the selected index equals m_ConnectBys.Mac (1).
  ''' </summary>
  Private Sub ComboBoxConnectBy_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxConnectBy.SelectedIndexChanged
    m_ConnectByMac = (ComboBoxConnectBy.SelectedIndex = m_ConnectBys.Mac)
    If m_ProcessRunning Then
      CommandRefresh()
    End If
  End Sub

#End Region

#Region "Setup"
  ''' <summary>
  ''' The button stays disabled until every server has been pinged, so two runs cannot write into
  ''' the grid at once.
  ''' </summary>
  Private Async Sub ButtonVpnDelay_Click(sender As Object, e As EventArgs) Handles ButtonVpnDelay.Click
    ButtonVpnDelay.Enabled = False
    Await VpnGetDelayAsync()
    ButtonVpnDelay.Enabled = True
  End Sub

  ''' <summary>
  ''' First clears the delay column of every server row, then pings the servers one after another. A
  ''' slow list can therefore take up to about 3 seconds per host for the ping alone.
  ''' </summary>
  Private Async Function VpnGetDelayAsync() As Task
    Dim GridView As DataGridView
    GridView = DataGridViewVpnServer
    With GridView
      If .Rows.Count > 1 Then
        Dim i As Integer
        For i = 0 To .Rows.Count - 2
          .Rows(i).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleRight
          .Rows(i).Cells(2).Value = ""
        Next
        Dim ping As String
        For i = 0 To .Rows.Count - 2
          ping = Await VpnGetPingAsync(.Rows(i).Cells(0).Value.ToString)
          .Rows(i).Cells(2).Value = ping
        Next
      End If
    End With
  End Function

  ''' <summary>
  ''' Resolves the host and pings its first address. Every outcome is returned as display text
  ''' rather than as an exception.
  ''' </summary>
  Private Async Function VpnGetPingAsync(url As String) As Task(Of String)
    Dim ping As System.Net.NetworkInformation.Ping
    Dim options As System.Net.NetworkInformation.PingOptions
    Dim timeout As Integer
    Dim data As String
    Dim buffer() As Byte
    Dim time As Date

    ping = New System.Net.NetworkInformation.Ping

    options = New System.Net.NetworkInformation.PingOptions
    options.DontFragment = True

    data = "12345678901234567890123456789012"
    buffer = System.Text.Encoding.ASCII.GetBytes(data)

    timeout = 3000

    Try
      Dim reply As System.Net.NetworkInformation.PingReply
      Dim result As System.Net.IPHostEntry

      If m_NetworkAvailable Then
        result = Await System.Net.Dns.GetHostEntryAsync(url)
        ' Elapsed time is measured around the whole send with Now(), not taken from the reply.
        time = Now()
        reply = Await ping.SendPingAsync(result.AddressList(0), timeout)

        Select Case reply.Status
          Case System.Net.NetworkInformation.IPStatus.Success
            ' The elapsed milliseconds are rounded to an integer, so 42.6 ms shows as "43 ms".
            Return CInt((Now() - time).TotalMilliseconds) & " ms"
          Case System.Net.NetworkInformation.IPStatus.DestinationNetworkUnreachable
            Return "Blocked"
          Case System.Net.NetworkInformation.IPStatus.TimedOut
            Return ">" & timeout & " ms"
          Case Else
            Return "Unknown"
        End Select

      Else
        Return "Not Avail"

      End If

    Catch ex As Threading.ThreadAbortException
      Return "Abort"

    Catch ex As Exception
      ' A failed name lookup is recognised only by these message texts. Any other error shows
      ' "Except".
      If ex.Message.IndexOf("No such host") <> -1 Or ex.Message.IndexOf("Could not resolve host") <> -1 Then
        Return "No Host"
      Else
        Return "Except"
      End If

    Finally
      ' The Ping object is disposed on every return path, including the early "Not Avail" return.
      ping.Dispose()

    End Try

  End Function

#End Region

  ''' <summary>
  ''' Downloads the deployment manifest, reads the code file path and version that follow its
  ''' "&lt;dependency&gt;" element, and offers an update when that version is newer.
  ''' </summary>
  Private Async Sub VersionCheckAsync()
    ' Create string to check update file to compare version
    Dim message As String = ""

    ' Display checking using notification
    ToolStripStatusLabelVersion.Visible = True
    ToolStripStatusLabelVersion.Text = "Checking..."

    Try
      ' Download current deployment manifest
      Dim manifest As String
      ' Both the manifest name and the extracted code file path are appended to this base.
      Dim code As String = "https://www.updates.example/mikrotikaid/publish/"
      manifest = Await m_WebClient.DownloadStringTaskAsync(code & "MikroTikAid.application")
      LogMessage(manifest)

      ' Extract current code file
      ' <assemblyIdentity codebase="Application Files/MikroTikAid_1_3_1_0/MikroTikAid.exe.manifest" />
      Dim index As Integer
      index = manifest.IndexOf("<dependency>")
      If index = -1 Then
        message = "Format Error - No dependency"
        GoTo exit_update
      End If
      ' The search starts at "<dependency>", so a codebase earlier in the manifest is not used.
      index = manifest.IndexOf("codebase=", index)
      If index = -1 Then
        message = "Format Error - No codebase"
        GoTo exit_update
      End If
      ' The index is moved past `codebase="` (10 characters), so it points at the first character
      ' of the path.
      index += "codebase=""".Count
      Dim index1 As Integer
      index1 = manifest.IndexOf(".manifest""", index)
      Dim file As String
      ' The path runs up to `.manifest"` and has backslashes turned into slashes so it can be
      ' appended to the base.
      file = manifest.Substring(index, index1 - index).Replace("\", "/")

      ' Extract current version number
      index = manifest.IndexOf("version=", index1)
      If index = -1 Then
        message = "Format Error - No version"
        GoTo exit_update
      End If
      index += "version=""".Count
      index1 = manifest.IndexOf("""", index)
      Dim version As String()
      version = manifest.Substring(index, index1 - index).Split(".")

      ' Compare version to My.Application.Info.Version
      If My.Application.Info.Version.Major > CInt(version(0)) Or
         My.Application.Info.Version.Major = CInt(version(0)) And My.Application.Info.Version.Minor >= CInt(version(1)) Then
        message = "You have the latest version"
        GoTo exit_update
      End If

      ' New version is available
      ToolStripStatusLabelVersion.Visible = False

      ' Explain update process before proceeding
      message = "A new version is available." & vbCr &
                                 vbCr &
                                 "The update function will:" & vbCr &
                                 "  1) Download the update" & vbCr &
                                 "  2) Stop the current version" & vbCr &
                                 "  3) Install the update" & vbCr &
                                 "  4) Start the new version" & vbCr &
                                 vbCr &
                                 "Do you want to update?"
      ' VersionUpdate runs only when the download reports success through m_WebClientReturn.
      If MsgBox(message, vbYesNo + vbInformation, "MikroTikAid - Update") = vbYes Then

        ' Yes, update
        If Await VersionDownloadAsync(code & file) Then
          VersionUpdate()
        End If

      End If
      ' Exit Sub skips the closing message box once the update prompt has been shown.
      Exit Sub

' Every GoTo lands here with message already set, and then falls through to the final message box.
exit_update:
    Catch ex As Exception
      message = ex.Message()

    End Try

    ToolStripStatusLabelVersion.Visible = False
    MsgBox(message, vbInformation, "MikroTikAid - Version Check")

  End Sub

  ''' <summary>
  ''' Saves the file as update.exe in the application directory. The True result comes only from the
  ''' DownloadFileCompleted handler, which sets m_WebClientReturn when the download finishes without
  ''' error or cancellation.
  ''' </summary>
  Private Async Function VersionDownloadAsync(code As String) As Task(Of Boolean)
    Dim file As String

    ' The flag is reset first, so a success from an earlier download is not reported again.
    m_WebClientReturn = False

    file = My.Application.Info.DirectoryPath & "/update.exe"

    ToolStripStatusLabelVersion.Visible = True
    Await m_WebClient.DownloadFileTaskAsync(New Uri(code), file)
    ToolStripStatusLabelVersion.Visible = False

    Return m_WebClientReturn

  End Function

End Class

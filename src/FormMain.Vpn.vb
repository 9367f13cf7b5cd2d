' Handles the main form's UI events and drives the router VPN, Internet browsing, version update,
' DNS and wireless MAC controls. VPN data flows from ProcessDataVpn, which picks the API or the
' telnet reader; TelnetGetVpn fills the m_Vpn* fields, and VpnUpdate then copies them into the
' label, text boxes and rate grid. The two share m_VpnState and m_VpnStateLast: the reader
' re-reads server, user and password only when the state differs from the last one VpnUpdate
' recorded, so each read must come before its update. Install sends telnet commands and stops at
' the first failed one, while uninstall ignores failures.
Option Strict On
Option Explicit On
Option Infer On

Imports System.ComponentModel
Imports System.IO
Imports System.Net

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "Methods - Event Handlers"

    ''' <summary>
    ''' Shared by five grids to build one tooltip per mouse position: a read-only grid shows its Tag
    ''' text, and an editable grid adds editing help when m_GridToolTip is set. An empty string
    ''' clears the tooltip.
    ''' </summary>
    Private Sub DataGridViewToolTip_CellMouseMove(ByVal sender As System.Object,
                                                  ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
        Handles DataGridViewVpnServer.CellMouseMove, DataGridViewWirelessPassword.CellMouseMove,
                DataGridViewScanSort.CellMouseMove, DataGridViewNetworkRate.CellMouseMove,
                DataGridViewInternetPassword.CellMouseMove

        ' Static locals keep their value between calls and are shared by all five grids, so the
        ' tooltip is rebuilt only when the pointer moves, not on every repeated event at the same
        ' spot.
        Static xlast As Integer = 0
        Static ylast As Integer = 0

        If (e.X <> xlast) Or
           (e.Y <> ylast) Then
            xlast = e.X
            ylast = e.Y
            Dim dgvSend As DataGridView = CType(sender, DataGridView)
            Dim toolTipMess As String = ""
            If Not (IsNothing(dgvSend.Tag)) Then
                toolTipMess = dgvSend.Tag.ToString
            End If
            Dim newtooltip As String = ""
            If dgvSend.ReadOnly Then
                newtooltip = toolTipMess
            Else
                ' RowIndex -1 is the column header row, so editing help also appears over the
                ' headers; ColumnIndex -1 (the row header column) gets no tooltip.
                If (e.RowIndex >= -1) And
                   (e.ColumnIndex >= 0) Then
                    If m_GridToolTip Then
                        If Not (toolTipMess = "") Then
                            newtooltip = toolTipMess & vbCr & vbCr
                        End If
                        newtooltip = newtooltip &
                                     "To Edit:" & vbCr &
                                     "Click the desired cell" & vbCr &
                                     "Type the desired text" & vbCr &
                                     "Press the Enter key to end edit process" & vbCr &
                                     vbCr &
                                     "To Delete a Row:" & vbCr &
                                     "Click the desired row by Clicking on the Left most cell" & vbCr &
                                     "Press the Delete key to delete the row" & vbCr &
                                     vbCr &
                                     "To Add a Row:" & vbCr &
                                     "Edit the last empty row" & vbCr &
                                     vbCr &
                                     "To remove ToolTips:" & vbCr &
                                     "Right Click"
                    Else
                        ' Without the help text, only data rows show the Tag text. The last row is
                        ' left out because it is the empty new row; for example, with Rows.Count =
                        ' 5, rows 0 to 3 qualify.
                        If (e.RowIndex >= 0) And
                           (e.RowIndex <= (dgvSend.Rows.Count - 2)) Then
                            newtooltip = toolTipMess
                        End If
                    End If
                End If
            End If
            ' Runs on every pointer move, including when newtooltip is empty, so moving off a
            ' qualifying cell clears a tooltip set earlier.
            ToolTipMain.SetToolTip(dgvSend, newtooltip)
        End If
    End Sub

    ''' <summary>
    ''' Saves the text of an unfocused box into m_CheckIntegerText. That field is shared by all nine
    ''' boxes, so it holds whichever box the pointer entered last.
    ''' </summary>
    Private Sub TextBoxInteger_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles TextBoxNetworkTimeout.MouseEnter, TextBoxConnectTimeout.MouseEnter, TextBoxScanForgetLast.MouseEnter,
                TextBoxScanRounds.MouseEnter, TextBoxScanDuration.MouseEnter, TextBoxSearchTimeout.MouseEnter,
                TextBoxTelnetWidth.MouseEnter, TextBoxTelnetHeight.MouseEnter, TextBoxSearchRevisit.MouseEnter
        Dim txt As TextBox = CType(sender, TextBox)
        If Not (txt.Focused) Then
            m_CheckIntegerText = txt.Text
        End If
    End Sub

    ''' <summary>
    ''' Runs on Click for eight of the boxes and on MouseLeave only for TextBoxConnectTimeout. Only
    ''' a focused box is checked, and each box is paired with its own field before being passed to
    ''' CheckInteger.
    ''' </summary>
    Private Sub TextBoxInteger_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles TextBoxNetworkTimeout.Click, TextBoxConnectTimeout.MouseLeave, TextBoxScanForgetLast.Click,
                TextBoxScanRounds.Click, TextBoxScanDuration.Click, TextBoxSearchTimeout.Click, TextBoxTelnetWidth.Click,
                TextBoxTelnetHeight.Click, TextBoxSearchRevisit.Click
        Dim txt As TextBox = CType(sender, TextBox)
        If txt.Focused Then
            If txt.Equals(TextBoxConnectTimeout) Then
                CheckInteger(txt, m_ConnectTimeout, True)
            ElseIf txt.Equals(TextBoxNetworkTimeout) Then
                CheckInteger(txt, m_NetworkTimeout, True)
            ElseIf txt.Equals(TextBoxScanDuration) Then
                CheckInteger(txt, m_ScanDuration, True)
            ElseIf txt.Equals(TextBoxScanForgetLast) Then
                CheckInteger(txt, m_ScanForgetLast, True)
            ElseIf txt.Equals(TextBoxScanRounds) Then
                CheckInteger(txt, m_ScanRounds, True)
            ElseIf txt.Equals(TextBoxSearchRevisit) Then
                CheckInteger(txt, m_SearchRevisit, True)
            ElseIf txt.Equals(TextBoxSearchTimeout) Then
                CheckInteger(txt, m_SearchTimeout, True)
            ElseIf txt.Equals(TextBoxTelnetHeight) Then
                CheckInteger(txt, m_TelnetHeight, True)
            ElseIf txt.Equals(TextBoxTelnetWidth) Then
                CheckInteger(txt, m_TelnetWidth, True)
            End If
        End If
    End Sub

    Private Sub DataGridViewToolTip_EditingControlShowing(ByVal sender As System.Object,
                                                          ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) _
        Handles DataGridViewVpnServer.EditingControlShowing, DataGridViewWirelessPassword.EditingControlShowing,
                DataGridViewInternetPassword.EditingControlShowing
        ' The tooltip is set on the editing control hosted in the cell, not on the grid, so the
        ' hint shows while the user types.
        ToolTipMain.SetToolTip(e.Control, "Press the Enter key to end edit process")
    End Sub

#End Region 'Methods - Event Handlers

    Private Sub ButtonLogSystem_Click(sender As Object, e As EventArgs) Handles ButtonLogSystem.Click
        ' Debug is switched off, and m_Debug is synced from the checkbox, before the log is
        ' fetched.
        CheckBoxDebug.Checked = False
        m_Debug = CheckBoxDebug.Checked
        CommandGetSystemLog()
    End Sub

    Private Sub SystemVersionCheck()
        Dim verlist() As String
        Try
            ' For "6.40.3", Val gives major 6 and minor 40, so the method returns early. A version
            ' with no dot makes verlist(1) throw; the empty Catch swallows that, and the reminder
            ' is shown.
            verlist = m_SystemVersion.Split(".".ToCharArray())
            Dim major As Double = Val(verlist(0))
            Dim minor As Double = Val(verlist(1))
            If (major = 6) And (minor >= 40) Then
                Exit Sub
            End If
        Catch ex As Exception

        End Try

        ' MsgBoxStyle.OkCancel (1) Or AbortRetryIgnore (2) gives 3, which is YesNoCancel. That is
        ' why a Yes result can come back. Any answer other than Yes leaves m_SystemVersionCheck
        ' unchanged.
        Select Case MsgBox("Your current RouterOS version is " & m_SystemVersion & vbCr & vbCr &
                           "It is recommended that you upgrade to version 6.40.3 or above." & vbCr & vbCr &
                           "Would you like to discontinue this reminder?",
                           MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Information,
                           "MikroTikAid - System Version")

            Case MsgBoxResult.Yes
                m_SystemVersionCheck = False

        End Select
    End Sub

#Region "VPN"

#Region "Methods - Event Handlers"

    Private Sub ButtonVpnCheck_Click(sender As Object, e As EventArgs) Handles ButtonVpnCheck.Click
        Process.Start("http://" & TextBoxVpnCheck.Text)
    End Sub

    Private Sub ButtonVpnUninstall_Click(sender As Object, e As EventArgs) Handles ButtonVpnUninstall.Click

        CommandVpn(m_VpnCommands.Uninstall)
    End Sub

#End Region 'Methods - Event Handlers


#Region "Methods"


    Private Function ProcessDataVpn() As Boolean
        ' Any interface other than Api uses the telnet reader.
        If m_Interface = m_Interfaces.Api Then
            Return ApiGetVpn()
        End If
        Return TelnetGetVpn()
    End Function

    Private Sub VpnUpdate()
        ' The grid, buttons and text boxes are rebuilt only when the state changes since the last
        ' call. Text boxes are overwritten only with non-empty values, so typed entries survive a
        ' state change to Notinstalled.
        If Not (m_VpnState = m_VpnStateLast) Then
            DataGridViewVpnRate.Rows.Clear()
            Select Case m_VpnState
                Case m_VpnStates.Installed
                    SetFontBold(ButtonVpnInstall, False)
                    SetFontBold(ButtonVpnUninstall, True)
                    VpnAddServer(m_VpnServer)
                Case m_VpnStates.Notinstalled
                    LabelVpnStatus.Text() = "disconnected"
                    SetFontBold(ButtonVpnInstall, True)
                    SetFontBold(ButtonVpnUninstall, False)
                Case m_VpnStates.Disabled
                    LabelVpnStatus.Text() = "not connected"
                    SetFontBold(ButtonVpnInstall, True)
                    SetFontBold(ButtonVpnUninstall, False)
                Case Else
                    LabelVpnStatus.Text() = "unknown"
                    SetFontBold(ButtonVpnInstall, True)
                    SetFontBold(ButtonVpnUninstall, False)
            End Select
            ' The combo text is set only when m_VpnName matches one of m_VpnNames, so an unknown
            ' name leaves the combo unchanged.
            For Each itemName As String In m_VpnNames
                If itemName = m_VpnName Then
                    ComboBoxVpnName.Text = m_VpnName
                End If
            Next
            If Not (m_VpnServer = "") Then
                TextBoxVpnServer.Text = m_VpnServer
            End If
            If Not (m_VpnUser = "") Then
                TextBoxVpnUser.Text = m_VpnUser
            End If
            If Not (m_VpnPassword = "") Then
                TextBoxVpnPassword.Text = m_VpnPassword
            End If
            TabControlMain.Refresh()
        End If

        ' While installed, every call refreshes the status text and pushes one sample row into the
        ' rate grid.
        If (m_VpnState = m_VpnStates.Installed) Then
            LabelVpnStatus.Text() = m_VpnStatus
            VpnUpdateGrid()
        End If
        ' Must run last: TelnetGetVpn compares m_VpnState with this value on its next call to
        ' decide whether to re-read the credentials.
        m_VpnStateLast = m_VpnState
    End Sub

    ''' <summary>
    ''' Skips an empty server name and any name already in the grid. The row added holds
    ''' m_VpnServer, which equals server for the call in VpnUpdate.
    ''' </summary>
    Private Sub VpnAddServer(server As String)
        If Not (server = "") Then
            With DataGridViewVpnServer
                If .RowCount > 1 Then
                    ' RowCount - 2 leaves out the trailing new row; the guard RowCount > 1 skips
                    ' the scan when that new row is the only row.
                    For lp As Integer = 0 To .RowCount - 2
                        If server = .Rows(lp).Cells(0).Value.ToString Then
                            Exit Sub
                        End If
                    Next
                End If
                .Rows.Add(m_VpnServer)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Keeps a rolling history of at most ten samples, newest in row 0. Each call shifts the rows
    ''' down one place and refreshes the age column of every row against the same timeNow.
    ''' </summary>
    Private Sub VpnUpdateGrid()
        Dim timeNow As Date = Now()
        With DataGridViewVpnRate
            ' Rows are added only until there are ten. After that, the shift below overwrites row
            ' 9, so the oldest sample is dropped. Columns 2 to 5 hold the rates and are
            ' right-aligned.
            If .RowCount < 10 Then
                Dim row As Integer = .Rows.Add()
                .Rows(row).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Rows(row).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Rows(row).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Rows(row).Cells(5).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If .RowCount > 1 Then
                ' Copies run from the bottom up, so each row is copied before it is overwritten.
                ' With three rows, row 2 takes row 1, then row 1 takes row 0, and then row 0 is
                ' refilled. Column 1 is rebuilt from each row's stored time in column 0.
                For xrow As Integer = .RowCount - 1 To 1 Step -1
                    For xcol As Integer = 0 To .ColumnCount - 1
                        .Rows(xrow).Cells(xcol).Value = .Rows(xrow - 1).Cells(xcol).Value
                    Next
                    .Rows(xrow).Cells(1).Value = FormatTime(CType(.Rows(xrow).Cells(0).Value, Date), timeNow)
                Next
            End If
            .Rows(0).Cells(0).Value = timeNow
            .Rows(0).Cells(1).Value = FormatTime(Now(), timeNow)
            .Rows(0).Cells(2).Value = m_VpnRxPackets
            .Rows(0).Cells(3).Value = m_VpnRxRate
            .Rows(0).Cells(4).Value = m_VpnTxPackets
            .Rows(0).Cells(5).Value = m_VpnTxRate
        End With
    End Sub

    ''' <summary>
    ''' Sets up the VPN on the router with a fixed series of telnet commands. It returns False at
    ''' the first failure, leaving any earlier steps applied on the router.
    ''' </summary>
    Private Function TelnetVpnInstall() As Boolean
        Dim cmd As String
        Dim response As String
        cmd = "ip pool print terse where name=dhcp"
        response = TelnetSendCommand(cmd)
        If (m_Debug) Then
            ThreadLogMessage(response)
        End If

        Dim subnet As String = ""
        ' The "ranges=" value of the pool named dhcp becomes the source address that the mangle
        ' rule below marks. A missing value stops the install before anything is changed.
        If Not (TelnetCheckValue(response, "ranges=", subnet)) Then
            Return False
        End If

        ' m_VpnNames(0) creates a pptp client and m_VpnNames(1) an sstp client. The same name is
        ' used later as the interface, the routing mark and the route gateway. Only server, user
        ' and password go through TelnetQuote.
        If (m_CommandVpnName = m_VpnNames(0)) Then
            cmd = "interface pptp-client add name=" & m_CommandVpnName & " connect-to=" & TelnetQuote(m_CommandVpnServer) & " user=" & TelnetQuote(m_CommandVpnUser) & " password=" & TelnetQuote(m_CommandVpnPassword) & " profile=default-encryption dial-on-demand=yes add-default-route=yes"
            If Not (TelnetSendCheckCommand(cmd, True)) Then
                Return False
            End If
        ElseIf (m_CommandVpnName = m_VpnNames(1)) Then
            cmd = "interface sstp-client add name=" & m_CommandVpnName & " connect-to=" & TelnetQuote(m_CommandVpnServer) & " user=" & TelnetQuote(m_CommandVpnUser) & " password=" & TelnetQuote(m_CommandVpnPassword) & " profile=default-encryption dial-on-demand=yes add-default-route=yes"
            If Not (TelnetSendCheckCommand(cmd, True)) Then
                Return False
            End If
        End If


        cmd = "ip firewall nat add chain=srcnat action=masquerade out-interface=" & m_CommandVpnName
        If Not (TelnetSendCheckCommand(cmd, True)) Then
            Return False
        End If

        ' Traffic from the pool range gets a routing mark equal to the interface name. The next
        ' route sends only that marked traffic to the VPN interface as its default route.
        cmd = "ip firewall mangle add chain=prerouting action=mark-routing new-routing-mark=" & m_CommandVpnName & " passthrough=yes src-address=" & subnet
        If Not (TelnetSendCheckCommand(cmd, True)) Then
            Return False
        End If

        cmd = "ip route add dst-address=0.0.0.0/0 gateway=" & m_CommandVpnName & " routing-mark=" & m_CommandVpnName
        If Not (TelnetSendCheckCommand(cmd, True)) Then
            Return False
        End If

        cmd = "ip dns set allow-remote-requests=yes"
        If Not (TelnetSendCheckCommand(cmd, True)) Then
            Return False
        End If

        ' DHCP network 0 hands out the same server pair that the DNS combo box fills in for the
        ' OpenDns choice.
        cmd = "ip dhcp-server network set 0 dns-server=208.67.222.222,208.67.220.220"
        If Not (TelnetSendCheckCommand(cmd, True)) Then
            Return False
        End If


        ' The interface is enabled only after every NAT, mangle and route rule that refers to it
        ' has been added.
        cmd = "interface enable " & m_CommandVpnName
        If Not (TelnetSendCheckCommand(cmd, True)) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Works through both client names, so whichever kind was installed is removed. Command results
    ''' are not checked, and the method always returns True.
    ''' </summary>
    Private Function TelnetVpnUninstall() As Boolean
        Dim cmd As String
        Dim response As String
        'remove new statements---------------------------------------------
        For Each VpnName As String In m_VpnNames
            cmd = "interface disable " & VpnName
            response = TelnetSendCommand(cmd)
            If (m_Debug) Then
                ThreadLogMessage(response)
            End If
        Next

        ' The doubled quotes inside the VB literal send "" to the router, which clears the DNS
        ' server list of DHCP network 0.
        cmd = "ip dhcp-server network set 0 dns-server="""""
        TelnetSendCheckCommand(cmd, False)

        cmd = "ip dns set allow-remote-requests=yes"
        TelnetSendCheckCommand(cmd, False)

        'remove interface specific items-----------------------------------
        For Each VpnName As String In m_VpnNames

            ' Routes, mangle rules and NAT rules that refer to the name are removed before the
            ' client interface itself. The mangle table is searched twice: once by out-interface
            ' and once by routing mark.
            cmd = "ip route print terse"
            TelnetRemoveItem(cmd, "gateway=" & VpnName, "ip route remove ")

            cmd = "ip firewall mangle print terse"
            TelnetRemoveItem(cmd, "out-interface=" & VpnName, "ip firewall mangle remove ")

            cmd = "ip firewall mangle print terse"
            TelnetRemoveItem(cmd, "new-routing-mark=" & VpnName, "ip firewall mangle remove ")

            cmd = "ip firewall nat print terse"
            TelnetRemoveItem(cmd, "out-interface=" & VpnName, "ip firewall nat remove ")


            If (VpnName = m_VpnNames(0)) Then
                cmd = "interface pptp-client print terse"
                TelnetRemoveItem(cmd, "name=" & VpnName, "interface pptp-client remove ")

            End If
            If (VpnName = m_VpnNames(1)) Then
                cmd = "interface sstp-client print terse"
                TelnetRemoveItem(cmd, "name=" & VpnName, "interface sstp-client remove ")
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Lists items with printCommand, then sends removeCommand with the item number for each line
    ''' that contains checkItem. It always returns True.
    ''' </summary>
    Private Function TelnetRemoveItem(printCommand As String, checkItem As String, removeCommand As String) As Boolean

        Dim response As String = TelnetSendCommand(printCommand)
        If (m_Debug) Then
            ThreadLogMessage(response)
        End If
        'parse
        Dim number As Integer
        Dim ListLines() As String = response.Split(CType(vbLf, Char))
        ' Walks from the last line toward the start, so higher item numbers are removed first.
        ' Index 0 is never examined.
        For indx As Integer = ListLines.Count - 1 To 1 Step -1 'last is empty "\n"
            If Not (ListLines(indx).IndexOf(checkItem) = -1) Then
                ' The item number comes from the first two characters of a terse line. For
                ' example, " 3 gateway=..." gives 3, and the command sent is removeCommand & "3".
                number = CType(ListLines(indx).Substring(0, 2), Integer)
                response = TelnetSendCommand(removeCommand & number)
                If (m_Debug) Then
                    ThreadLogMessage(response)
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Finds out which client exists (pptp first, then sstp), reads its flags into m_VpnState, and
    ''' when installed reads status and traffic. It returns False when an expected value is missing.
    ''' </summary>
    Private Function TelnetGetVpn() As Boolean
        Dim response As String = ""

        response = TelnetSendCommand("interface pptp-client print from=" & m_VpnNames(0) & " detail")
        If (m_Debug) Then
            ThreadLogMessage(response)
        End If
        If Not (response.IndexOf("no such item") = -1) Then
            response = TelnetSendCommand("interface sstp-client print from=" & m_VpnNames(1) & " detail")
            If (m_Debug) Then
                ThreadLogMessage(response)
            End If
            ' If neither client exists, the state is Notinstalled and the result is True; that is
            ' a valid reading, not an error.
            If Not (response.IndexOf("no such item") = -1) Then
                m_VpnState = m_VpnStates.Notinstalled
                Return True
            Else
                m_VpnName = m_VpnNames(1)
            End If
        Else
            m_VpnName = m_VpnNames(0)
        End If

        ' The search starts after the first line feed. A row 0 flagged X means Disabled, while R
        ' or no flag means Installed; any other flag text is logged and reported as an error.
        Dim indx As Integer = response.IndexOf(vbLf) + 1
        If Not (response.IndexOf("0  R name", indx) = -1) Then
            m_VpnState = m_VpnStates.Installed
        ElseIf Not (response.IndexOf("0 X  name", indx) = -1) Then
            m_VpnState = m_VpnStates.Disabled
        ElseIf Not (response.IndexOf("0    name", indx) = -1) Then
            m_VpnState = m_VpnStates.Installed
        Else '" RS name"
            ThreadLogMessage(response)
            ThreadSetError("Unable to Decode Flags")
            Return False
        End If
        ' Credentials are parsed only on a state change (see VpnUpdate), so a running tunnel does
        ' not re-read them on every poll.
        If Not (m_VpnState = m_VpnStateLast) Then
            If Not (TelnetCheckValue(response, "connect-to=", m_VpnServer)) Then
                Return False
            End If
            ' Strips the port from connect-to, so "host:443" becomes "host".
            m_VpnServer = m_VpnServer.Replace(":443", "")
            If Not (TelnetCheckValue(response, "user=", m_VpnUser)) Then
                Return False
            End If
            If Not (TelnetCheckValue(response, "password=", m_VpnPassword)) Then
                Return False
            End If
        End If
        ' Both monitor commands use "once" so each returns a single snapshot instead of a running
        ' stream.
        If (m_VpnState = m_VpnStates.Installed) Then
            If (m_VpnName = m_VpnNames(0)) Then
                response = TelnetSendCommand("interface pptp-client monitor " & m_VpnName & " once")
                If (m_Debug) Then
                    ThreadLogMessage(response)
                End If
                If Not (TelnetCheckValue(response, "status:", m_VpnStatus)) Then
                    Return False
                End If
            ElseIf (m_VpnName = m_VpnNames(1)) Then
                response = TelnetSendCommand("interface sstp-client monitor " & m_VpnName & " once")
                If (m_Debug) Then
                    ThreadLogMessage(response)
                End If
                If Not (TelnetCheckValue(response, "status:", m_VpnStatus)) Then
                    Return False
                End If
            End If

            response = TelnetSendCommand("interface monitor-traffic " & m_VpnName & " once")
            If (m_Debug) Then
                ThreadLogMessage(response)
            End If
            If Not (TelnetCheckValue(response, "rx-packets-per-second:", m_VpnRxPackets)) Then
                Return False
            End If
            If Not (TelnetCheckValue(response, "rx-bits-per-second:", m_VpnRxRate)) Then
                Return False
            End If
            ' Puts a space before the unit, so "1.5kbps" becomes "1.5k bps".
            m_VpnRxRate = m_VpnRxRate.Replace("bps", " bps")
            If Not (TelnetCheckValue(response, "tx-packets-per-second:", m_VpnTxPackets)) Then
                Return False
            End If
            If Not (TelnetCheckValue(response, "tx-bits-per-second:", m_VpnTxRate)) Then
                Return False
            End If
            m_VpnTxRate = m_VpnTxRate.Replace("bps", " bps")
        End If
        Return True
    End Function


    ''' <summary>
    ''' Builds a new Font only when the bold state really changes, so repeated calls with the same
    ''' value change nothing. The new font keeps the family and size, and its style becomes just
    ''' Bold or just Regular.
    ''' </summary>
    Private Sub SetFontBold(btn As Control,
                            bold As Boolean)
        If (bold) Then
            If Not (btn.Font.Bold = bold) Then
                btn.Font = New Font(btn.Font, FontStyle.Bold)
            End If
        Else
            If Not (btn.Font.Bold = bold) Then
                btn.Font = New Font(btn.Font, FontStyle.Regular)
            End If
        End If
    End Sub

#End Region 'Methods

#Region "Methods - Event Handlers"

    Private Sub DataGridViewVpnServer_CellMouseDoubleClick(sender As Object,
                                                           e As DataGridViewCellMouseEventArgs) _
        Handles DataGridViewVpnServer.CellMouseDoubleClick

        With DataGridViewVpnServer
            ' Accepts only data rows; the last row is the empty new row and is excluded.
            If (e.RowIndex >= 0 And
                e.RowIndex <= (.Rows.Count - 2) And
                e.ColumnIndex >= 0) Then
                TextBoxVpnServer.Text = .Rows(e.RowIndex).Cells(0).Value.ToString
                ' Installing needs a known state; while the state is unknown the double-click only
                ' beeps.
                Select Case m_VpnState
                    Case m_VpnStates.Installed, m_VpnStates.Notinstalled, m_VpnStates.Disabled
                        CommandVpn(m_VpnCommands.Install)
                    Case Else
                        Beep()
                End Select
            End If
        End With
    End Sub

    ''' <summary>
    ''' Once the user answers Yes, m_VpnDisclaimer is set and later calls return True without asking
    ''' again. Any other answer returns False.
    ''' </summary>
    Private Function VpnDisclaimer() As Boolean
        If (m_VpnDisclaimer) Then
            Return True
        End If
        Select Case MsgBox("The MikroTik VPN setup is experimental and is provided ""as is"" and ""with all faults""" _
                               & vbCr & vbCr &
                               "The VNP setup adds a new interface and a new route and changes several network parameters.  The setup is bases on two PureVPN articles for MikroTik routers." _
                               & vbCr & vbCr &
                               "Do you wish to install the PureVPn software?",
                           MsgBoxStyle.Information Or MsgBoxStyle.YesNo Or MsgBoxStyle.SystemModal,
                           "MikroTikAid - VPN Disclaimer")
            Case MsgBoxResult.Yes
                m_VpnDisclaimer = True
                Return True
            Case Else
                Return False
        End Select
    End Function

#End Region 'Methods - Event Handlers

#End Region 'VPN

#Region "Internet"

    Private Sub ButtonInternetRefresh_Click(sender As Object, e As EventArgs) Handles ButtonInternetRefresh.Click
        ' Sets the browse state and records the start time before refreshing, and marks the status
        ' bar as refreshing.
        m_InternetState = m_InternetStates.Webpage
        m_InternetTime = Now()
        ToolStripStatusLabelInternet.Text = "Refreshing..."
        WebBrowserInternet.Refresh(WebBrowserRefreshOption.Completely)
    End Sub

    Private Sub TextBoxInternetUrl_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxInternetUrl.KeyDown
        If e.KeyCode = Keys.Enter Then
            InternetNavigate(m_InternetStates.Webpage, TextBoxInternetUrl.Text)
            ' Suppressing the key stops Enter from reaching the text box after navigation starts.
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub ButtonInternetStop_Click(sender As Object, e As EventArgs) Handles ButtonInternetStop.Click
        WebBrowserInternet.Stop()
    End Sub

    Private Sub ButtonVpnInstall_Click(sender As Object, e As EventArgs) _
        Handles ButtonVpnInstall.Click
        CommandVpn(m_VpnCommands.Install)
    End Sub

    Private Sub DataGridViewNetworkRate_CellMouseDoubleClick(sender As Object,
                                                             e As DataGridViewCellMouseEventArgs) _
        Handles DataGridViewNetworkRate.CellMouseDoubleClick

        With DataGridViewNetworkRate
            If (e.RowIndex >= 0 And
                e.RowIndex <= (.Rows.Count - 2) And
                e.ColumnIndex >= 0) Then
                ' Column 2 holds the address, which is appended as a path to the host typed in
                ' TextBoxNetworkInfo.
                Dim address As String = .Rows(e.RowIndex).Cells(2).Value.ToString
                TabControlMain.SelectedTab = TabPageInternet
                InternetNavigate(m_InternetStates.Webpage, "http://" & TextBoxNetworkInfo.Text & "/" & address)
            End If
        End With
    End Sub

#End Region 'Internet

#Region "About"


    Private Sub ButtonAboutVersion_Click(sender As Object, e As EventArgs) Handles ButtonAboutVersion.Click
        ' The button is disabled during the call and enabled again as soon as VersionCheckAsync
        ' returns.
        ButtonAboutVersion.Enabled = False
        VersionCheckAsync()
        ButtonAboutVersion.Enabled = True
    End Sub

    Private Sub webClient_DownloadFileCompleted(sender As Object, e As AsyncCompletedEventArgs) _
        Handles m_WebClient.DownloadFileCompleted

        Dim message As String = ""
        ' Cancellation is checked before Error. A successful download only sets m_WebClientReturn
        ' and shows no message.
        If e.Cancelled = True Then
            message = "Cancelled"
        Else
            If Not (IsNothing(e.Error)) Then
                message = e.Error.Message
            Else
                m_WebClientReturn = True
                Exit Sub
            End If
        End If
        MsgBox(message, MsgBoxStyle.Information, "MikroTikAid - Version Download")
    End Sub

    Private Sub webClient_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs) _
        Handles m_WebClient.DownloadProgressChanged
        ToolStripStatusLabelVersion.Text = "Downloaded " & e.ProgressPercentage & "%"
    End Sub

    Private Sub VersionUpdate()

        ' Settings are saved first, because a successful launch ends the application below.
        SettingsSave(m_SettingsFileName)
        Dim path As String = My.Application.Info.DirectoryPath
        Dim batfile As String = path & "\update.bat"

        ' Runs update.bat from the application folder through the shell. If the batch is still
        ' running after Start, the handle is released, the login is closed and the application
        ' ends. A missing batch, or one that has already exited, falls through to the manual
        ' download prompt.
        If My.Computer.FileSystem.FileExists(batfile) Then
            ' Create a new Process
            Dim myProcess As New Process()
            myProcess.StartInfo.CreateNoWindow = False
            ' Set the current directory
            myProcess.StartInfo.WorkingDirectory = path
            ' Set the command that we want to run. 
            myProcess.StartInfo.FileName = batfile
            myProcess.StartInfo.UseShellExecute = True
            ' Run the process
            myProcess.Start()
            ' Check if it's exited
            If (Not myProcess.HasExited) Then
                ' Close only releases this Process object; the batch keeps running while the
                ' application ends.
                myProcess.Close()
                Application.DoEvents()
                LoginClose(False)
                Application.DoEvents()
                End
            End If
        End If

        Select Case MsgBox("Automatic Update Failed." & vbCr & vbCr & "You can manually download and install the " &
                           "application." & vbCr & vbCr &
                           "Do you want to manually download the applicaion?",
                           MsgBoxStyle.Information Or MsgBoxStyle.YesNo,
                           "MikroTikAid - Update")

            Case MsgBoxResult.Yes
                TabControlMain.SelectedTab = TabPageInternet
                InternetNavigate(m_InternetStates.Webpage, "http://www.softwarehome.example/marine/mikrotikaid/download.htm")
            Case Else
        End Select
    End Sub

    Private Sub ButtonAboutWebpage_Click(sender As Object, e As EventArgs) _
        Handles ButtonAboutWebpage.Click

        TabControlMain.SelectedTab = TabPageInternet
        InternetNavigate(m_InternetStates.Webpage, "http://www.softwarehome.example/marine/mikrotikaid")
    End Sub

#End Region 'About

#Region "system"

    Private Sub ButtonRecommend_Click(sender As Object, e As EventArgs) _
        Handles ButtonRecommend.Click
        CommandSetRecommend()
    End Sub

#End Region 'system

#Region "Dns"

#Region "Methods - Event Handlers"

    Private Sub ButtonDnsSet_Click(sender As Object, e As EventArgs) _
        Handles ButtonDnsSet.Click

        CommandSetDns()
    End Sub

    Private Sub ComboBoxDnsServer_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles ComboBoxDnsServer.SelectedIndexChanged

        ' Only user selections act here, so setting the index from code leaves the server text
        ' alone. OpenDns fills in the servers but leaves the Enabled state as it was.
        If ComboBoxDnsServer.Focused Then
            ButtonDnsCheck.Visible = False
            ' None and Google lock the text box with fixed contents. Other unlocks it without
            ' changing the text, so the user can type a server list. Only OpenDns shows the check
            ' button.
            Select Case ComboBoxDnsServer.SelectedIndex
                Case m_DnsServerNames.None
                    TextBoxDnsServer.Text = ""
                    TextBoxDnsServer.Enabled = False
                Case m_DnsServerNames.Google
                    TextBoxDnsServer.Text = "8.8.8.8,8.8.4.4"
                    TextBoxDnsServer.Enabled = False
                Case m_DnsServerNames.OpenDns
                    ButtonDnsCheck.Visible = True
                    TextBoxDnsServer.Text = "208.67.222.222,208.67.220.220"
                Case m_DnsServerNames.Other
                    TextBoxDnsServer.Enabled = True
            End Select
        End If
    End Sub

    Private Sub ButtonDnsCheck_Click(sender As Object, e As EventArgs) _
        Handles ButtonDnsCheck.Click
        TabControlMain.SelectedTab = TabPageInternet
        InternetNavigate(m_InternetStates.Webpage, "https://store.opendns.com/settings/")
    End Sub

#End Region 'Methods - Event Handlers

#End Region 'Dns

#Region "Wlan MAC"

#Region "Methods - Event Handlers"


    Private Sub ComboBoxWlanMac_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles ComboBoxWlanMac.SelectedIndexChanged
        ' Acts only on user choices. An empty result from WlanMacFindMac leaves the address
        ' unchanged; otherwise newMac is joined to everything from index 8 onward of the current
        ' masked text.
        If (ComboBoxWlanMac.Focused) Then
            Dim newMac As String = WlanMacFindMac(ComboBoxWlanMac.Text)
            If (newMac = "") Then
                Exit Sub
            End If
            WlanMacEdit(newMac & MaskedTextBoxWlanMac.Text.Substring(8))
        End If
    End Sub

    Private Sub ButtonWlanMacSet_Click(sender As Object, e As EventArgs) _
        Handles ButtonWlanMacSet.Click

        ' The address is uppercased before CommandSetWlanMac sends it.
        MaskedTextBoxWlanMac.Text = MaskedTextBoxWlanMac.Text.ToUpper
        CommandSetWlanMac()
    End Sub

    Private Sub MaskedTextBoxWlanMac_KeyDown(sender As Object, e As KeyEventArgs) Handles MaskedTextBoxWlanMac.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                ' Saves the text as it was before a deletion in Tag. Arrow keys pass through
                ' unchanged.
                MaskedTextBoxWlanMac.Tag = MaskedTextBoxWlanMac.Text
            Case Keys.Left, Keys.Right
            Case Else
                ' KeyCode values for letter keys equal the uppercase character codes, and the
                ' digit row gives "0" to "9". So A to F and 0 to 9 pass, while any other key is
                ' suppressed with a beep.
                Dim keyText As String = ChrW(e.KeyCode)
                If (((keyText >= "a") And (keyText <= "f")) Or
                    ((keyText >= "A") And (keyText <= "F")) Or
                    ((keyText >= "0") And (keyText <= "9"))) Then
                    Exit Sub
                End If
                e.SuppressKeyPress = True
                Beep()
        End Select
    End Sub

    Private Sub MaskedTextBoxWlanMac_Click(sender As Object, e As EventArgs) Handles MaskedTextBoxWlanMac.Click
        WlanMacEdit("")
    End Sub

#End Region 'Methods - Event Handlers

#End Region 'Wlan MAC

End Class

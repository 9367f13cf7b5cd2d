Imports RouterStandIn

''' <summary>
''' The Network, Search, VPN and Internet tabs against a router stand-in of the test's own. Names
''' under mikrotikaid-test.com resolve to this machine through the hosts file while a test runs.
''' </summary>
Public Class NetworkTests
    ''' <summary>
    ''' The site must be a .com name: NetworkUrlWithoutComIsASettingError shows that a Url ending in
    ''' .org is logged as an Unknown Host setting error.
    ''' </summary>
    Private Const Site As String = "www.mikrotikaid-test.com"

    ''' <summary>
    ''' Logs in and connects to the SSID on 2 GHz, clicking its scan row.
    ''' </summary>
    Private Sub Connect(runner As FormRunner, ssid As String)
        ' Waits for the SSID's row on 2 GHz and for the Connect text, which shows that login is
        ' done and nothing is connected; And evaluates both sides on each try.
        Assert.True(runner.WaitFor(Function() runner.ScanRow("2ghz", ssid) <> -1 And runner.Form.ButtonConnect.Text = "Connect"), runner.LogText)
        ' The row is looked up again at click time; column 3 is the SSID column that ScanRow
        ' matches.
        runner.ClickCell(runner.Form.DataGridViewScan, runner.ScanRow("2ghz", ssid), 3)
        ' The button turning to Disconnect marks the connection as made.
        Assert.True(runner.WaitFor(Function() runner.Form.ButtonConnect.Text = "Disconnect"), runner.LogText)
    End Sub

    <Fact>
    Public Sub NetworkStatusFollowsPingAndWebPageToOkThenBlocked()
        Dim server As Server = FormRunner.StartRouter("127.0.0.31")
        ' One server answers both for the site and for the portal host that the site is later
        ' redirected to.
        Using web As New WebServer(Site, "portal.mikrotikaid-test.com")
            web.Pages(Site & "/") = "<html><body>OK</body></html>"
            web.Pages("portal.mikrotikaid-test.com/login?from=wifi") = "<html><body>Login</body></html>"
            ' The Network Url points at the site served above.
            FormRunner.WriteSettings("127.0.0.31", True, "[Scan]", "Duration=1", "Band5=5GHz-Disabled",
                                     "[Network]", "Url=" & Site, "Timeout=2")
            Using runner As New FormRunner
                With runner.Form
                    Connect(runner, "Harbour Free")
                    ' Once the ping and page checks have passed, the window title reads
                    ' MikroTikAid - SSID - status.
                    Assert.True(runner.WaitFor(Function() .Text = "MikroTikAid - Harbour Free - OK"), runner.LogText)
                    ' The connected row's first cell is coloured lime for OK.
                    Assert.Equal(Color.Lime, runner.OnUi(Function() .DataGridViewScan.Rows(runner.ScanRow("2ghz", "Harbour Free")).Cells(0).Style.BackColor))
                    runner.OnUi(Sub()
                                    With .DataGridViewNetworkStatus.Rows(0)
                                        ' The cells hold the status, a local address with its
                                        ' prefix length, and the gateway, which is the address the
                                        ' router server was started on.
                                        Assert.Equal({"OK", "127.0.0.21/8", "127.0.0.31"}, {.Cells(0).Value, .Cells(1).Value, .Cells(2).Value})
                                        Assert.StartsWith("9m", .Cells(3).Value.ToString)
                                    End With
                                End Sub)
                    ' The rate grid fills to ten rows; after a further 1.5 s it still holds ten,
                    ' and row 0's time is later than row 9's, so the newest row is on top.
                    Assert.True(runner.WaitFor(Function() .DataGridViewNetworkRate.RowCount = 10), runner.LogText)
                    Threading.Thread.Sleep(1500)
                    Assert.Equal(10, runner.OnUi(Function() .DataGridViewNetworkRate.RowCount))
                    Assert.True(runner.OnUi(Function() CDate(.DataGridViewNetworkRate.Rows(0).Cells(0).Value) > CDate(.DataGridViewNetworkRate.Rows(9).Cells(0).Value)))

                    ' A page elsewhere whose query does not name the site.
                    web.Redirects(Site) = "http://portal.mikrotikaid-test.com/login?from=wifi"
                    ' A redirect to another host turns the status to Blocked.
                    Assert.True(runner.WaitFor(Function() .Text = "MikroTikAid - Harbour Free - Blocked"), runner.LogText)
                    ' Blocked rows are coloured light red.
                    Assert.Equal(Color.FromArgb(255, 128, 128), runner.OnUi(Function() .DataGridViewScan.Rows(runner.ScanRow("2ghz", "Harbour Free")).Cells(0).Style.BackColor))

                    ' The Internet page from the rate grid: the browser has no engine here.
                    runner.OnUi(Sub() .DataGridViewNetworkRate.GetType.GetMethod("OnCellMouseDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(
                                    .DataGridViewNetworkRate, {New DataGridViewCellMouseEventArgs(0, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0))}))
                    ' The double-click is made by reflection because OnCellMouseDoubleClick is
                    ' protected; it switches to the Internet tab and fills its URL with the router
                    ' server's address at the end.
                    Assert.Same(runner.OnUi(Function() .TabPageInternet), runner.OnUi(Function() .TabControlMain.SelectedTab))
                    Assert.Equal("http://www.findip-address.com/127.0.0.31", runner.OnUi(Function() .TextBoxInternetUrl.Text))
                End With
            End Using
        End Using
        server.Stop()
    End Sub

    <Fact>
    Public Sub NoGatewayIsLocalAndAnUnknownHostIsHostNotFound()
        Dim server As Server = FormRunner.StartRouter("127.0.0.32")
        ' With DHCP off for Cafe Open, the connection gets no gateway and the status is Local.
        server.Router.Airwaves.Find(Function(ap) ap.Ssid = "Cafe Open").Dhcp = False
        Try
            FormRunner.WriteSettings("127.0.0.32", True, "[Scan]", "Duration=1", "Band5=5GHz-Disabled",
                                     "[Network]", "Url=nohost.mikrotikaid-test.com", "Timeout=2")
            Using runner As New FormRunner
                Connect(runner, "Cafe Open")
                Assert.True(runner.WaitFor(Function() runner.Form.Text = "MikroTikAid - Cafe Open - Local"), runner.LogText)
                Assert.Equal("Local", runner.OnUi(Function() runner.Form.DataGridViewNetworkStatus.Rows(0).Cells(0).Value))
                ' Disconnects; Connect then waits for the button to read Connect again before
                ' choosing the next network.
                runner.Click(runner.Form.ButtonConnect)
                Connect(runner, "Harbour Free")
                ' The Url host is not resolved, so the second network reports Host Not Found.
                Assert.True(runner.WaitFor(Function() runner.Form.Text = "MikroTikAid - Harbour Free - Host Not Found"), runner.LogText)
            End Using
        Finally
            ' Finally stops the router server even when an assertion fails.
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub NetworkUrlWithoutComIsASettingError()
        Dim server As Server = FormRunner.StartRouter("127.0.0.33")
        Try
            ' Only the Url differs from the other tests here: it ends in .org.
            FormRunner.WriteSettings("127.0.0.33", True, "[Scan]", "Duration=1", "Band5=5GHz-Disabled", "[Network]", "Url=www.mikrotikaid-test.org")
            Using runner As New FormRunner
                Connect(runner, "Harbour Free")
                ' The Log tab keeps the error; the status bar may be written over by the process thread.
                Assert.True(runner.WaitFor(Function() runner.LogText.Contains("Logoff")), runner.LogText)
                ' The logged error names both the setting and the host.
                Assert.Contains("Internet - Url Setting - Unknown Host www.mikrotikaid-test.org", runner.LogText)
            End Using
        Finally
            server.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' AnswerMessageBox skips FormSearchDialog, so this answers the dialog directly: it waits up to
    ''' 60 s for the dialog to be open and visible, reads its message, and clicks Yes or No on the
    ''' UI thread.
    ''' </summary>
    Private Function AnswerSearchDialog(runner As FormRunner, button As String) As String
        Dim dialog As MikroTikAid.FormSearchDialog = Nothing
        Assert.True(runner.WaitFor(Function()
                                       ' This runs on the UI thread through WaitFor, and the
                                       ' dialog it finds is kept for the lines below.
                                       dialog = Application.OpenForms.OfType(Of MikroTikAid.FormSearchDialog).FirstOrDefault
                                       Return dialog IsNot Nothing AndAlso dialog.Visible
                                   End Function, 60), runner.LogText)
        Dim message As String = runner.OnUi(Function() dialog.LabelMessage.Text)
        Dim choice As Button = If(button = "Yes", dialog.ButtonYes, dialog.ButtonNo)
        runner.OnUi(Sub() choice.PerformClick())
        Return message
    End Function

    <Fact>
    Public Sub SearchConnectsEachPublicNetworkAndAsksWhenInternetIsFound()
        Dim server As Server = FormRunner.StartRouter("127.0.0.34")
        ' At -90 this network is below the Signal=-85 floor set below, so it is listed but never
        ' tried.
        server.Router.Airwaves.Add(New AccessPoint With {.Band = "2ghz", .Mac = "50:6F:9A:A0:00:09", .Ssid = "Dock Faint", .Channel = "2437/20/g", .Signal = -90, .Snr = 8})
        ' One row for two access points: the faint one is scanned first, the row keeps the stronger.
        server.Router.Airwaves.Add(New AccessPoint With {.Band = "2ghz", .Mac = "50:6F:9A:A0:00:07", .Ssid = "Dock Twin", .Channel = "2437/20/g", .Signal = -90, .Snr = 8})
        server.Router.Airwaves.Add(New AccessPoint With {.Band = "2ghz", .Mac = "50:6F:9A:A0:00:08", .Ssid = "Dock Twin", .Channel = "2437/20/g", .Signal = -70, .Snr = 25})
        Using web As New WebServer(Site)
            web.Pages(Site & "/") = "<html><body>OK</body></html>"
            ' With Found=True the search stops and asks whenever a network has Internet;
            ' Signal=-85 is the weakest signal tried.
            FormRunner.WriteSettings("127.0.0.34", True, "[Scan]", "Duration=1", "Band5=5GHz-Disabled",
                                     "[Network]", "Url=" & Site, "Timeout=2", "[Search]", "Found=True", "Signal=-85")
            Using runner As New FormRunner
                With runner.Form
                    ' Waiting for Cafe Open and the Connect text makes sure the first scan is in
                    ' and nothing is connected before the search starts.
                    Assert.True(runner.WaitFor(Function() runner.ScanRow("2ghz", "Cafe Open") <> -1 And .ButtonConnect.Text = "Connect"), runner.LogText)
                    runner.Click(.ButtonSearch)
                    ' The button reads Stop while the search runs.
                    Assert.Equal("Stop", runner.OnUi(Function() .ButtonSearch.Text))
                    ' Public networks at or above -85 only, strongest first: Harbour Free, Dock Twin, then Cafe Open.
                    Assert.Equal("Internet Found" & vbLf & vbLf & "Do you want to Continue Searching?", AnswerSearchDialog(runner, "Yes"))
                    ' Row 0 has the SSID in column 3, the result OK in column 8, and 1 in column
                    ' 7, the column that stays empty for a network that was not tried.
                    Assert.Equal({"Harbour Free", "OK", "1"}, runner.OnUi(Function() {.DataGridViewSearch.Rows(0).Cells(3).Value, .DataGridViewSearch.Rows(0).Cells(8).Value, .DataGridViewSearch.Rows(0).Cells(7).Value}))
                    AnswerSearchDialog(runner, "Yes")
                    ' Answering Yes moved the search on to the next strongest network, Dock Twin.
                    Assert.Equal({"Dock Twin", "OK"}, runner.OnUi(Function() {.DataGridViewSearch.Rows(1).Cells(3).Value, .DataGridViewSearch.Rows(1).Cells(8).Value}))
                    ' Yes after the last row scans again at once and starts over at the strongest.
                    Assert.True(runner.WaitFor(Function() CStr(.DataGridViewSearch.Rows(2).Cells(8).Value) = "OK"), runner.LogText)
                    ' Cafe Open, the weakest of the three networks tried, is the third row.
                    Assert.Equal("Cafe Open", runner.OnUi(Function() .DataGridViewSearch.Rows(2).Cells(3).Value))
                    AnswerSearchDialog(runner, "Yes")
                    ' After the round has restarted, No stops the search.
                    AnswerSearchDialog(runner, "No")
                    ' No network tried in these rounds timed out.
                    Assert.DoesNotContain(runner.OnUi(Function() .ListBoxSearch.Items.Cast(Of String).ToList), Function(line) line.EndsWith("No Internet - Timeout"))
                    ' Dock Faint gets a row but an empty column 7, because it was never tried.
                    Assert.Equal({"Dock Faint", ""}, runner.OnUi(Function() {.DataGridViewSearch.Rows(3).Cells(3).Value, .DataGridViewSearch.Rows(3).Cells(7).Value}))
                    ' Once the search has stopped, the button reads Start again and the search
                    ' status label is hidden.
                    Assert.True(runner.WaitFor(Function() .ButtonSearch.Text = "Start" And Not .ToolStripStatusLabelSearch.Visible))
                End With
            End Using
        End Using
        server.Stop()
    End Sub

    <Fact>
    Public Sub VpnInstallsOnTheRouterUninstallsAndMeasuresDelay()
        Dim server As Server = FormRunner.StartRouter("127.0.0.35")
        Dim router As Router = server.Router
        ' This server makes the VPN host answer while the test runs; the delay check later reports
        ' a time in ms for it.
        Using web As New WebServer("vpn1.mikrotikaid-test.com")
            ' Disclaimer=False makes Install ask for the disclaimer; the Yes answer is stored, as
            ' the file shows after the form closes.
            FormRunner.WriteSettings("127.0.0.35", True, "[Scan]", "Duration=1", "Band5=5GHz-Disabled", "[Vpn]", "Disclaimer=False")
            Using runner As New FormRunner
                With runner.Form
                    Connect(runner, "Harbour Free")
                    ' The VPN fields are filled on the UI thread as a user would type them, with
                    ' the first VPN name chosen.
                    runner.OnUi(Sub()
                                    .TabControlMain.SelectedTab = .TabPageVpn
                                    .ComboBoxVpnName.SelectedIndex = 0
                                    .TextBoxVpnServer.Text = "vpn1.mikrotikaid-test.com"
                                    .TextBoxVpnUser.Text = "sailor"
                                    .TextBoxVpnPassword.Text = "secret"
                                End Sub)
                    runner.Click(.ButtonVpnInstall)
                    Assert.Equal("MikroTikAid - VPN Disclaimer", runner.AnswerMessageBox("Yes"))
                    Assert.True(runner.WaitFor(Function() .LabelVpnStatus.Text = "connected"), runner.LogText)
                    ' The router's menus are read under its lock while the server goes on serving
                    ' the form.
                    SyncLock router
                        ' Install wrote an enabled PPTP client with the given server and user, NAT
                        ' and route entries through that client, a mangle rule for an address
                        ' range, and DNS servers for DHCP.
                        Assert.Equal({"vpn1.mikrotikaid-test.com", "sailor", "false"},
                                     {router.Menus("interface pptp-client")(0)("connect-to"), router.Menus("interface pptp-client")(0)("user"), router.Menus("interface pptp-client")(0)("disabled")})
                        Assert.Equal("PureVPN-PPTP", router.Menus("ip firewall nat")(0)("out-interface"))
                        Assert.Equal("127.0.1.10-127.0.1.254", router.Menus("ip firewall mangle")(0)("src-address"))
                        Assert.Equal("PureVPN-PPTP", router.Menus("ip route")(0)("gateway"))
                        Assert.Equal("208.67.222.222,208.67.220.220", router.Menus("ip dhcp-server network")(0)("dns-server"))
                    End SyncLock
                    Assert.Equal("vpn1.mikrotikaid-test.com", runner.OnUi(Function() .DataGridViewVpnServer.Rows(0).Cells(0).Value))
                    ' The VPN rate grid gains rows while connected.
                    Assert.True(runner.WaitFor(Function() .DataGridViewVpnRate.RowCount > 1))

                    ' Uninstall disconnects and empties the four menus that Install filled; the
                    ' DNS servers are not checked afterwards.
                    runner.Click(.ButtonVpnUninstall)
                    Assert.True(runner.WaitFor(Function() .LabelVpnStatus.Text = "disconnected"), runner.LogText)
                    SyncLock router
                        For Each menu As String In {"interface pptp-client", "ip firewall nat", "ip firewall mangle", "ip route"}
                            Assert.Empty(router.Menus(menu))
                        Next
                    End SyncLock

                    ' Double-clicking the server row, through reflection as above, connects again.
                    runner.OnUi(Sub() .DataGridViewVpnServer.GetType.GetMethod("OnCellMouseDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(
                                    .DataGridViewVpnServer, {New DataGridViewCellMouseEventArgs(0, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0))}))
                    Assert.True(runner.WaitFor(Function() .LabelVpnStatus.Text = "connected"), runner.LogText)

                    ' A second row holds a host that does not resolve, to show that the delay
                    ' check works per row.
                    runner.OnUi(Sub() .DataGridViewVpnServer.Rows.Add("nohost.mikrotikaid-test.com", "", ""))
                    runner.Click(.ButtonVpnDelay)
                    ' Row 0 gets a time in ms and the unresolved row gets No Host; the failure
                    ' message shows both cells.
                    Assert.True(runner.WaitFor(Function() .DataGridViewVpnServer.Rows(0).Cells(2).Value.ToString.EndsWith(" ms") And
                                                   .DataGridViewVpnServer.Rows(1).Cells(2).Value.ToString = "No Host"),
                                runner.OnUi(Function() .DataGridViewVpnServer.Rows(0).Cells(2).Value.ToString & " " & .DataGridViewVpnServer.Rows(1).Cells(2).Value.ToString))
                End With
            End Using
            ' The kept disclaimer answer has been written by the time the form has closed.
            Assert.Contains("Disclaimer=True", IO.File.ReadAllText(FormRunner.SettingsFile))
        End Using
        server.Stop()
    End Sub

    <Fact>
    Public Sub InternetPageButtonsRunWithoutABrowserEngine()
        ' Auto-login is off, as in the About test, because these buttons work without a router.
        FormRunner.WriteSettings("127.0.0.2", False)
        Using runner As New FormRunner
            With runner.Form
                Assert.True(runner.WaitFor(Function() .ComboBoxInterface.SelectedIndex <> -1))
                runner.Click(.ButtonAboutWebpage)
                ' The About web page button loads its page into the Internet tab's URL box.
                Assert.Equal("http://www.softwarehome.example/marine/mikrotikaid", runner.OnUi(Function() .TextBoxInternetUrl.Text))
                ' PerformClick does nothing on a hidden button, so the button is shown first.
                runner.OnUi(Sub() .ButtonDnsCheck.Visible = True)
                runner.Click(.ButtonDnsCheck)
                Assert.Equal("https://store.opendns.com/settings/", runner.OnUi(Function() .TextBoxInternetUrl.Text))
                runner.Click(.ButtonInternetRefresh)
                ' With no browser engine the status stays at Refreshing...; Stop and Default still
                ' run afterwards, and Default sets an http URL.
                Assert.Equal("Refreshing...", runner.OnUi(Function() .ToolStripStatusLabelInternet.Text))
                runner.Click(.ButtonInternetStop)
                runner.Click(.ButtonInternetDefault)
                Assert.StartsWith("http://", runner.OnUi(Function() .TextBoxInternetUrl.Text))
                runner.OnUi(Sub()
                                .TextBoxInternetUrl.Text = "http://nohost.mikrotikaid-test.com/"
                                ' OnKeyDown is protected, so Enter is sent by reflection; the
                                ' typed URL stays and the Internet tab is shown.
                                .TextBoxInternetUrl.GetType.GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(
                                    .TextBoxInternetUrl, {New KeyEventArgs(Keys.Enter)})
                            End Sub)
                Assert.Equal("http://nohost.mikrotikaid-test.com/", runner.OnUi(Function() .TextBoxInternetUrl.Text))
                Assert.Same(runner.OnUi(Function() .TabPageInternet), runner.OnUi(Function() .TabControlMain.SelectedTab))
            End With
        End Using
    End Sub

End Class

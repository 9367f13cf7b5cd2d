Imports RouterStandIn

''' <summary>
''' The Wireless tab against a router stand-in of the test's own, on its own loopback address.
''' </summary>
Public Class WirelessTests

    ''' <summary>
    ''' Reads a scan grid cell as text on the UI thread, because the form's controls belong to that
    ''' thread and the test runs on another.
    ''' </summary>
    Private Function Grid(runner As FormRunner, row As Integer, column As Integer) As String
        Return runner.OnUi(Function() runner.Form.DataGridViewScan.Rows(row).Cells(column).Value.ToString)
    End Function

    ''' <summary>
    ''' A connection counts as made once the connect button offers "Disconnect"; the result is
    ''' whatever WaitFor returns, so callers assert on it.
    ''' </summary>
    Private Function Connected(runner As FormRunner) As Boolean
        Return runner.WaitFor(Function() runner.Form.ButtonConnect.Text = "Disconnect")
    End Function

    <Fact>
    Public Sub ScanListsEachBandWithCountsAndForgetsOldEntries()
        Dim server As Server = FormRunner.StartRouter("127.0.0.11")
        Try
            ' Forget Last=3 lets an access point that stops appearing be dropped from the grid,
            ' which the end of this test relies on.
            FormRunner.WriteSettings("127.0.0.11", True, "[Scan]", "Duration=1", "Forget Last=3")
            Using runner As New FormRunner
                ' Passing LogText as the message puts the program's log into the failure output if
                ' the wait gives up.
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewScan.RowCount = 5), runner.LogText)
                ' The title and band labels count the same five rows in two ways: three public and
                ' two private, against three on 2 GHz and two on 5 GHz.
                Assert.True(runner.WaitFor(Function() runner.Form.Text = "MikroTikAid - Scan - Public 3 - Private 2"))
                Assert.Equal("3", runner.OnUi(Function() runner.Form.LabelScanCount2.Text))
                Assert.Equal("2", runner.OnUi(Function() runner.Form.LabelScanCount5.Text))
                Dim row As Integer = runner.ScanRow("2ghz", "Marina Guest")
                ' Columns 2, 5, 6 and 7 of the Marina Guest row must hold exactly these values, in
                ' this order.
                Assert.Equal({"1", "private", "-67", "31"}, {Grid(runner, row, 2), Grid(runner, row, 5), Grid(runner, row, 6), Grid(runner, row, 7)})
                ' Column 8 of the first row must reach 2 before the access point is removed, so
                ' that at least one later scan has updated the grid.
                Assert.True(runner.WaitFor(Function() CInt(runner.Form.DataGridViewScan.Rows(0).Cells(8).Value) >= 2))
                ' The router is locked around each change to its airwaves, so the change cannot
                ' interleave with other code that holds the same lock.
                SyncLock server.Router
                    server.Router.Airwaves.RemoveAll(Function(ap) ap.Ssid = "Cafe Open")
                End SyncLock
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewScan.RowCount = 4))
                ' ScanRow gives -1 when no row matches the band and SSID, so this shows the
                ' removed access point is gone, not just hidden.
                Assert.Equal(-1, runner.ScanRow("2ghz", "Cafe Open"))
            End Using
        Finally
            ' The Finally block stops the router even when an assertion throws, freeing its
            ' address.
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub BothBandsDisabledShowNoSelectedScanBands()
        Dim server As Server = FormRunner.StartRouter("127.0.0.12")
        Try
            ' With both bands disabled, the scan shows the label and zero rows instead of an empty
            ' grid with no explanation.
            FormRunner.WriteSettings("127.0.0.12", True, "[Scan]", "Band2=2GHz-Disabled", "Band5=5GHz-Disabled")
            Using runner As New FormRunner
                Assert.True(runner.WaitFor(Function() runner.Form.LabelScanNoData.Text = "No Selected Scan Bands" And
                                                      runner.Form.LabelScanNoData.Visible), runner.LogText)
                Assert.Equal(0, runner.OnUi(Function() runner.Form.DataGridViewScan.RowCount))
            End Using
        Finally
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub SortOrderResortsAndPublicOnlyHidesPrivateRows()
        Dim server As Server = FormRunner.StartRouter("127.0.0.13")
        Try
            ' The fourth order is the one of the Settings sort grid, saved with a cell that names no column.
            FormRunner.WriteSettings("127.0.0.13", True, "[Scan]", "Duration=1", "SortOrder=0",
                                     "[ScanSort]", "RowCount=2", "Data(0,0)=Bnd", "Data(0,1)=StringDescending")
            Using runner As New FormRunner
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewScan.RowCount = 5), runner.LogText)
                ' The fourth order, index 3, selects the Settings sort.
                runner.OnUi(Sub() runner.Form.ComboBoxScanSortOrder.SelectedIndex = 3)
                ' The scan and connect sort combo boxes stay in step: changing one changes the
                ' other.
                Assert.Equal({"Settings", "Settings"}, runner.OnUi(Function() {runner.Form.ComboBoxScanSortOrder.Text, runner.Form.ComboBoxConnectSortOrder.Text}))
                ' The sort cell "Bnd" matches no column, so the sort reports Column=-1 and the
                ' session ends, leaving the button at "Login".
                Assert.True(runner.WaitFor(Function() runner.LogText.Contains("Scan Sort - Error - Column=-1") And runner.Form.ButtonLogin.Text = "Login"), runner.LogText)
                ' Login clears the log; its first scan fails on the same cell.
                runner.Click(runner.Form.ButtonLogin)
                ' Waiting for "Logoff" as well shows that the failed sort ended the new session
                ' too.
                Assert.True(runner.WaitFor(Function() runner.LogText.Contains("Scan Sort - Error - Column=-1") And runner.LogText.Contains("Logoff")), runner.LogText)
                ' Corrected to channel, descending: the next login sorts by it.
                runner.OnUi(Sub() runner.Form.DataGridViewScanSort.Rows(0).Cells(0).Value = "Channel")
                runner.Click(runner.Form.ButtonLogin)
                ' After the fix, a channel-descending sort puts "Yacht Club" in the SSID column of
                ' the first row.
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewScan.RowCount = 5 AndAlso
                                               runner.Form.DataGridViewScan.Rows(0).Cells(3).Value.ToString = "Yacht Club"), runner.LogText)
                runner.OnUi(Sub() runner.Form.ComboBoxScanSortOrder.SelectedIndex = 1)
                ' Changing the scan order back to index 1 moves the connect order with it.
                Assert.Equal(1, runner.OnUi(Function() runner.Form.ComboBoxConnectSortOrder.SelectedIndex))
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewScan.RowCount = 5 AndAlso
                                               runner.Form.DataGridViewScan.Rows(0).Cells(3).Value.ToString = "Cafe Open"))
                ' Public-only hides rows rather than removing them, so the checks below look only
                ' at visible rows: all of them public, three of the five.
                runner.UserClick(runner.Form.CheckBoxScanPublic)
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewScan.Rows.Cast(Of DataGridViewRow).
                                               Where(Function(r) r.Visible).All(Function(r) r.Cells(5).Value.ToString = "public")))
                Assert.Equal(3, runner.OnUi(Function() runner.Form.DataGridViewScan.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Visible)))
            End Using
        Finally
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ConnectBySsidAsksForAPrivatePasswordOnceAndKeepsIt()
        Dim server As Server = FormRunner.StartRouter("127.0.0.14")
        Try
            ' Disabling 5 GHz limits the scan to the 2 GHz access points the connect tests use.
            FormRunner.WriteSettings("127.0.0.14", True, "[Scan]", "Duration=1", "Band5=5GHz-Disabled")
            Using runner As New FormRunner
                Assert.True(runner.WaitFor(Function() runner.ScanRow("2ghz", "Harbour Free") <> -1), runner.LogText)
                ' Clicking the SSID column, column 3, connects by SSID; Harbour Free is open, so
                ' no password is asked for.
                runner.ClickCell(runner.Form.DataGridViewScan, runner.ScanRow("2ghz", "Harbour Free"), 3)
                ' While it searches, the status text starts with "Searching - " and the state
                ' label turns orange.
                Assert.True(runner.WaitFor(Function() runner.Form.ToolStripStatusLabelStatus.Text.StartsWith("Searching - ")))
                Assert.Equal(Color.Orange, runner.OnUi(Function() runner.Form.ToolStripStatusLabelState.BackColor))
                Assert.True(Connected(runner), runner.LogText)
                runner.OnUi(Sub()
                                With runner.Form.DataGridViewConnect.Rows(0)
                                    Assert.Equal({"connected-to-ess", "Harbour Free", "-58", "40", "public", "none"},
                                                 {.Cells(0).Value, .Cells(3).Value, .Cells(6).Value, .Cells(7).Value, .Cells(11).Value, .Cells(12).Value})
                                End With
                            End Sub)
                ' The connected access point's scan row gets a cell colour that differs from the
                ' grid background.
                Assert.NotEqual(runner.OnUi(Function() runner.Form.DataGridViewScan.BackgroundColor),
                                runner.OnUi(Function() runner.Form.DataGridViewScan.Rows(runner.ScanRow("2ghz", "Harbour Free")).Cells(0).Style.BackColor))

                ' Marina Guest is private, so connecting opens the password box.
                runner.ClickCell(runner.Form.DataGridViewScan, runner.ScanRow("2ghz", "Marina Guest"), 3)
                ' "short" is not accepted: the answer brings back the same password box, which the
                ' next line answers with the real key.
                Assert.Equal("MikroTikAid - Password", runner.AnswerMessageBox("OK", text:="short"))
                Assert.Equal("MikroTikAid - Password", runner.AnswerMessageBox("OK", text:="marina2024"))
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewConnect.Rows(0).Cells(3).Value.ToString = "Marina Guest" And
                                                      runner.Form.ButtonConnect.Text = "Disconnect"), runner.LogText)
                ' The accepted key is saved against the SSID in the password grid.
                Assert.Equal({"Marina Guest", "marina2024"}, runner.OnUi(Function() {runner.Form.DataGridViewWirelessPassword.Rows(0).Cells(0).Value, runner.Form.DataGridViewWirelessPassword.Rows(0).Cells(1).Value}))

                runner.Click(runner.Form.ButtonConnect)
                Assert.True(runner.WaitFor(Function() runner.Form.ButtonConnect.Text = "Connect"))
                ' This reconnect must not ask again.
                runner.ClickCell(runner.Form.DataGridViewScan, runner.ScanRow("2ghz", "Marina Guest"), 3)
                Assert.True(Connected(runner), runner.LogText)
                ' Null means no message box was there to answer, so the saved password was used.
                Assert.Null(runner.AnswerMessageBox("OK", 1))
            End Using
        Finally
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ConnectByMacJoinsThatBssidAndDropsAnother()
        Dim server As Server = FormRunner.StartRouter("127.0.0.15")
        Try
            ' By=1 makes a click in column 1 connect by MAC.
            FormRunner.WriteSettings("127.0.0.15", True, "[Scan]", "Duration=1", "Band5=5GHz-Disabled", "[Connect]", "By=1")
            Using runner As New FormRunner
                Assert.True(runner.WaitFor(Function() runner.ScanRow("2ghz", "Harbour Free") <> -1), runner.LogText)
                runner.ClickCell(runner.Form.DataGridViewScan, runner.ScanRow("2ghz", "Harbour Free"), 1)
                Assert.True(Connected(runner), runner.LogText)
                ' The connect grid shows, in column 2, the BSSID that was joined.
                Assert.Equal("6C:3B:6B:A0:00:01", runner.OnUi(Function() runner.Form.DataGridViewConnect.Rows(0).Cells(2).Value))
                runner.Click(runner.Form.ButtonConnect)
                Assert.True(runner.WaitFor(Function() runner.Form.ButtonConnect.Text = "Connect"))
                ' With its BSSID gone, the router joins another open one, which the program drops.
                SyncLock server.Router
                    ' With this BSSID removed, the router can only join some other open access
                    ' point on the next attempt.
                    server.Router.Airwaves.RemoveAll(Function(ap) ap.Mac = "6C:3B:6B:A0:00:01")
                End SyncLock
                runner.ClickCell(runner.Form.DataGridViewScan, runner.ScanRow("2ghz", "Harbour Free"), 1)
                ' The program notices that the BSSID joined is not the one asked for and logs the
                ' failure instead of keeping the connection.
                Assert.True(runner.WaitFor(Function() runner.LogText.Contains("Unable To Connect To Mac")), runner.LogText)
            End Using
        Finally
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub DisconnectCancelTimeoutAndDropEndTheConnection()
        Dim server As Server = FormRunner.StartRouter("127.0.0.16")
        Try
            ' The password grid is preloaded with a wrong key for Marina Guest, so no prompt
            ' appears and the attempt fails; Timeout=3 limits how long the program waits.
            FormRunner.WriteSettings("127.0.0.16", True, "[Scan]", "Duration=1", "Band5=5GHz-Disabled", "[Connect]", "Timeout=3",
                                     "[Password]", "RowCount=2", "Data(0,0)=Marina Guest", "Data(0,1)=not-the-key")
            Using runner As New FormRunner
                Assert.True(runner.WaitFor(Function() runner.ScanRow("2ghz", "Marina Guest") <> -1), runner.LogText)
                runner.ClickCell(runner.Form.DataGridViewScan, runner.ScanRow("2ghz", "Marina Guest"), 3)
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewConnect.Rows(0).Cells(0).Value.ToString = "Unable To Connect"), runner.LogText)

                ' While an attempt is in progress, the connect button reads "Cancel", and clicking
                ' it stops the attempt.
                runner.ClickCell(runner.Form.DataGridViewScan, runner.ScanRow("2ghz", "Marina Guest"), 3)
                Assert.True(runner.WaitFor(Function() runner.Form.ButtonConnect.Text = "Cancel"))
                runner.Click(runner.Form.ButtonConnect)
                Assert.True(runner.WaitFor(Function() runner.Form.ToolStripStatusLabelState.Text = "Disconnected"))

                ' A normal connection followed by a click on the button ends in the same
                ' "Disconnected" state as a cancel.
                runner.ClickCell(runner.Form.DataGridViewScan, runner.ScanRow("2ghz", "Harbour Free"), 3)
                Assert.True(Connected(runner), runner.LogText)
                runner.Click(runner.Form.ButtonConnect)
                Assert.True(runner.WaitFor(Function() runner.Form.ToolStripStatusLabelState.Text = "Disconnected"))

                runner.ClickCell(runner.Form.DataGridViewScan, runner.ScanRow("2ghz", "Harbour Free"), 3)
                Assert.True(Connected(runner), runner.LogText)
                ' Removing the connected access point while joined is reported as a dropped
                ' connection in the connect grid.
                SyncLock server.Router
                    server.Router.Airwaves.RemoveAll(Function(ap) ap.Ssid = "Harbour Free")
                End SyncLock
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewConnect.Rows(0).Cells(0).Value.ToString = "Connection Dropped"), runner.LogText)
                ' The router going away ends the session.
                server.Stop()
                ' Once the router has stopped, the next exchange fails with a reset and the
                ' program logs off.
                Assert.True(runner.WaitFor(Function() runner.LogText.Contains("Connection reset by peer") And runner.LogText.Contains("Logoff")), runner.LogText)
            End Using
        Finally
            server.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Over the API: the scan, the connect, the scan while connected and the drop.
    ''' </summary>
    <Fact>
    Public Sub ScanWhileConnectedKeepsUpdatingTheConnectedBand()
        Dim server As Server = FormRunner.StartRouter("127.0.0.17")
        Try
            ' Interface=Api drives the router over the API, and Background=False starts with
            ' background scanning off.
            FormRunner.WriteSettings("127.0.0.17", True, "[Scan]", "Duration=1", "Band5=5GHz-Disabled", "Background=False",
                                     "[Settings]", "Interface=Api")
            Using runner As New FormRunner
                Assert.True(runner.WaitFor(Function() runner.ScanRow("2ghz", "Cafe Open") <> -1), runner.LogText)
                ' With 5 GHz disabled, only the three 2 GHz rows are counted: two public and one
                ' private.
                Assert.True(runner.WaitFor(Function() runner.Form.Text = "MikroTikAid - Scan - Public 2 - Private 1"), runner.LogText)
                runner.ClickCell(runner.Form.DataGridViewScan, runner.ScanRow("2ghz", "Harbour Free"), 3)
                Assert.True(Connected(runner), runner.LogText)
                ' The background checkbox shows only once the program is connected.
                Assert.True(runner.WaitFor(Function() runner.Form.CheckBoxScanBackground.Visible))
                ' Column 8 of Cafe Open is read before background scanning is switched on, to
                ' measure from.
                Dim hits As Integer = CInt(Grid(runner, runner.ScanRow("2ghz", "Cafe Open"), 8))
                runner.UserClick(runner.Form.CheckBoxScanBackground)
                ' A rise of at least 2 shows that scans keep updating the connected band while the
                ' connection stays up.
                Assert.True(runner.WaitFor(Function() CInt(runner.Form.DataGridViewScan.Rows(runner.ScanRow("2ghz", "Cafe Open")).Cells(8).Value) >= hits + 2), runner.LogText)
                SyncLock server.Router
                    server.Router.Airwaves.RemoveAll(Function(ap) ap.Ssid = "Harbour Free")
                End SyncLock
                ' Dropping the connected access point is still detected while background scans
                ' run.
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewConnect.Rows(0).Cells(0).Value.ToString = "Connection Dropped"), runner.LogText)
            End Using
        Finally
            server.Stop()
        End Try
    End Sub

End Class

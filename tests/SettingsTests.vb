Imports RouterStandIn

Public Class SettingsTests

    <Fact>
    Public Sub ClosingSavesTheSettingsAndTheNextStartRecallsThem()
        ' No router is started for this test. Only the settings saved on close and read back at
        ' the next start matter.
        FormRunner.WriteSettings("127.0.0.2", False)
        Using runner As New FormRunner
            ' Waiting for the interface combo to get a selection puts the changes below after the
            ' form's own start-up.
            Assert.True(runner.WaitFor(Function() runner.Form.ComboBoxInterface.SelectedIndex <> -1))
            ' All changes are made inside one OnUi call. Leaving the Using block then closes the
            ' form, which is what saves them.
            runner.OnUi(Sub()
                            With runner.Form
                                .TextBoxConnectTimeout.Text = "17"
                                .TextBoxLoginUser.Text = "tester"
                                ' Entry 1 of this combo is read back as 2ghz-b. Entry 0 of the
                                ' interface combo reads back as Api, and entry 3 of the sort order
                                ' combo as Settings.
                                .ComboBoxScanBand2.SelectedIndex = 1
                                .CheckBoxScanPublic.Checked = Not .CheckBoxScanPublic.Checked
                                .ComboBoxInterface.SelectedIndex = 0
                                .TextBoxNetworkUrl.Text = "www.mikrotikaid-test.com"
                                .TextBoxSearchSignal.Text = "-70"
                                .TextBoxTelnetHeight.Text = "100"
                                .TextBoxTelnetWidth.Text = "200"
                                .TextBoxVpnServer.Text = "vpn1.mikrotikaid-test.com"
                                .Height = 600
                                .DataGridViewWirelessPassword.Rows.Add("Harbour Wifi", "secret123")
                                ' The empty third cell is saved too, though the second start
                                ' checks only the Europe cell of that row.
                                .DataGridViewVpnServer.Rows.Add("vpn.example", "Europe", "")
                                .ComboBoxScanSortOrder.SelectedIndex = 3
                                .DataGridViewScanSort.Rows(0).Cells(0).Value = "Channel"
                            End With
                        End Sub)
        End Using
        ' A new FormRunner starts a new form, which must show each of the values checked below.
        Using runner As New FormRunner
            Assert.True(runner.WaitFor(Function() runner.Form.ComboBoxInterface.SelectedIndex <> -1))
            runner.OnUi(Sub()
                            With runner.Form
                                Assert.Equal("17", .TextBoxConnectTimeout.Text)
                                Assert.Equal("tester", .TextBoxLoginUser.Text)
                                Assert.Equal("2ghz-b", .ComboBoxScanBand2.Text)
                                Assert.Equal("Api", .ComboBoxInterface.Text)
                                Assert.Equal("www.mikrotikaid-test.com", .TextBoxNetworkUrl.Text)
                                Assert.Equal("-70", .TextBoxSearchSignal.Text)
                                Assert.Equal({"100", "200"}, {.TextBoxTelnetHeight.Text, .TextBoxTelnetWidth.Text})
                                Assert.Equal("vpn1.mikrotikaid-test.com", .TextBoxVpnServer.Text)
                                Assert.Equal(600, .Height)
                                Assert.Equal("Harbour Wifi", .DataGridViewWirelessPassword.Rows(0).Cells(0).Value)
                                Assert.Equal("secret123", .DataGridViewWirelessPassword.Rows(0).Cells(1).Value)
                                Assert.Equal("Europe", .DataGridViewVpnServer.Rows(0).Cells(1).Value)
                                Assert.Equal("Settings", .ComboBoxScanSortOrder.Text)
                                Assert.Equal("Channel", .DataGridViewScanSort.Rows(0).Cells(0).Value)
                            End With
                        End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub DefaultButtonLogsOutAndPutsTheDefaultsBack()
        ' A router at its own address lets the form log in and scan before Default is pressed.
        Dim server As Server = FormRunner.StartRouter("127.0.0.41")
        Try
            ' Timeout 17 and Forget Last 30 differ from the values asserted after Default, so the
            ' check can see them change. Duration 1 likewise comes back as 10.
            FormRunner.WriteSettings("127.0.0.41", True, "[Connect]", "Timeout=17", "[Scan]", "Duration=1", "Forget Last=30")
            Using runner As New FormRunner
                Assert.True(runner.WaitFor(Function() runner.Form.ButtonLogin.Text = "Logout" And runner.Form.DataGridViewScan.RowCount > 0), runner.LogText)
                Assert.Equal("17", runner.OnUi(Function() runner.Form.TextBoxConnectTimeout.Text))
                runner.Click(runner.Form.ButtonSettingsDefault)
                ' Yes confirms the Default Settings question. The form then logs out, and the
                ' three boxes return to 10, 120 and 10.
                Assert.Equal("MikroTikAid - Default Settings", runner.AnswerMessageBox("Yes"))
                Assert.True(runner.WaitFor(Function() runner.Form.ButtonLogin.Text = "Login"))
                Assert.Equal({"10", "120", "10"}, runner.OnUi(Function() {runner.Form.TextBoxConnectTimeout.Text, runner.Form.TextBoxScanForgetLast.Text, runner.Form.TextBoxScanDuration.Text}))
            End Using
        Finally
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub BadNumbersAndBlankCellsAreAskedForAndFailLogin()
        ' Timeout=x is not a number, so the login below fails with a conversion error in the
        ' status bar and Logoff in the log.
        FormRunner.WriteSettings("127.0.0.2", False, "[Connect]", "Timeout=x")
        Using runner As New FormRunner
            With runner.Form
                Assert.True(runner.WaitFor(Function() .ComboBoxInterface.SelectedIndex <> -1))
                runner.Click(.ButtonLogin)
                Assert.True(runner.WaitFor(Function() runner.LogText.Contains("Logoff")), runner.LogText)
                Assert.Contains("Conversion from string ""x""", runner.OnUi(Function() .ToolStripStatusLabelStatus.Text))

                ' An integer box left with a non-number: asked again, an empty answer restores it.
                runner.OnUi(Sub()
                                .TabControlMain.SelectedTab = .TabPageSettings
                                ' OnMouseEnter is raised by reflection while the box still holds
                                ' 10, the value the empty answer later restores. Only then is ten
                                ' put in.
                                .TextBoxScanDuration.GetType.GetMethod("OnMouseEnter", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(.TextBoxScanDuration, {EventArgs.Empty})
                                .TextBoxScanDuration.Text = "ten"
                            End Sub)
                ' The click makes the box ask again, with a title of MikroTikAid - followed by the
                ' box's Tag.
                runner.UserClick(.TextBoxScanDuration)
                Assert.Equal("MikroTikAid - " & runner.OnUi(Function() .TextBoxScanDuration.Tag.ToString), runner.AnswerMessageBox("OK", text:=""))
                Assert.True(runner.WaitFor(Function() .TextBoxScanDuration.Text = "10"))
                ' The Search tab's Min Signal Level box is asked again when the mouse leaves it.
                runner.OnUi(Sub()
                                .TabControlMain.SelectedTab = .TabPageSearch
                                .TextBoxSearchSignal.Text = "-6x"
                            End Sub)
                runner.UserClick(.TextBoxSearchSignal)
                ' BeginInvoke queues the mouse-leave without waiting, so the test thread is free
                ' to answer the box that the handler opens.
                runner.Form.BeginInvoke(Sub() .TextBoxSearchSignal.GetType.GetMethod("OnMouseLeave", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(.TextBoxSearchSignal, {EventArgs.Empty}))
                ' The answer -70 replaces -6x in the box.
                Assert.Equal("MikroTikAid - Search Signal", runner.AnswerMessageBox("OK", text:="-70"))
                Assert.True(runner.WaitFor(Function() .TextBoxSearchSignal.Text = "-70"))

                ' A blank cell in the password grid: asked for when the mouse leaves the grid.
                runner.OnUi(Sub()
                                ' Timeout is made valid again so the next login gets past it to
                                ' the password grid, whose new row has a name but no password.
                                .TextBoxConnectTimeout.Text = "10"
                                .DataGridViewWirelessPassword.Rows.Add("Harbour Wifi")
                            End Sub)
                runner.Click(.ButtonLogin)
                ' (0,1) is row 0, column 1: the missing password cell.
                Assert.True(runner.WaitFor(Function() .ToolStripStatusLabelStatus.Text.Contains("- Blank Entry (0,1)")), runner.LogText)
                ' As with the signal box, the mouse-leave is queued so the prompt can be answered
                ' from this thread.
                runner.Form.BeginInvoke(Sub() .DataGridViewWirelessPassword.GetType.GetMethod("OnMouseLeave", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(.DataGridViewWirelessPassword, {EventArgs.Empty}))
                Assert.Equal("MikroTikAid - " & runner.OnUi(Function() .DataGridViewWirelessPassword.Tag.ToString), runner.AnswerMessageBox("OK", text:="secret99"))
                ' The literal's Equals takes the cell value as an Object, so the wait works while
                ' the cell is still Nothing.
                Assert.True(runner.WaitFor(Function() "secret99".Equals(.DataGridViewWirelessPassword.Rows(0).Cells(1).Value)))
            End With
        End Using
    End Sub

End Class

Imports RouterStandIn

''' <summary>
''' The Options and Log tabs against a router stand-in of the test's own.
''' </summary>
Public Class OptionsTests

    ''' <summary>
    ''' Reads the cell at the given column of the grid's first row as text, through runner.OnUi, and
    ''' hands back its result. Only row 0 is ever read.
    ''' </summary>
    Private Function Cell(grid As DataGridView, runner As FormRunner, column As Integer) As String
        Return runner.OnUi(Function() grid.Rows(0).Cells(column).Value.ToString)
    End Function

    ''' <summary>
    ''' DNS, recommended settings, Tx power and the wireless MAC, each set from the Options tab and
    ''' read back from the router.
    ''' </summary>
    Private Sub OptionsSetAndReadBack(address As String, interfaceName As String)
        ' The DNS servers and the wireless distance are set before the server starts. The first
        ' read after login sees them, so each later change can be told apart from these starting
        ' values.
        Dim router As New Router
        router.Menus("ip dns")(0)("servers") = "208.67.222.222,208.67.220.220"
        router.Wireless("distance") = "indoors"
        ' The server keeps this router as server.Router, and the asserts below read it to see what
        ' the form wrote. server.Stop in Finally frees the address even when an assert fails.
        Dim server As Server = FormRunner.StartRouter(address, router)
        Try
            ' With True the form logs in by itself as it starts, which the first wait relies on,
            ' since no Login click is made.
            FormRunner.WriteSettings(address, True, "[Scan]", "Duration=1", "[Settings]", "Interface=" & interfaceName)
            Using runner As New FormRunner
                With runner.Form
                    ' The server list set above comes up as combo entry 2. Waiting for that
                    ' together with Logout means the form has read the router before anything is
                    ' changed.
                    Assert.True(runner.WaitFor(Function() .ButtonLogin.Text = "Logout" And .ComboBoxDnsServer.SelectedIndex = 2), runner.LogText)
                    runner.OnUi(Sub() .TabControlMain.SelectedTab = .TabPageOptions)
                    ' ButtonDnsCheck is visible with the starting servers, and a wait further on
                    ' expects it to vanish after the set.
                    Assert.True(runner.OnUi(Function() .ButtonDnsCheck.Visible))
                    ' Choosing entry 1 fills the text box with its server pair. The wait after the
                    ' click then checks the router's side.
                    runner.UserSelect(.ComboBoxDnsServer, 1)
                    Assert.Equal("8.8.8.8,8.8.4.4", runner.OnUi(Function() .TextBoxDnsServer.Text))
                    runner.Click(.ButtonDnsSet)
                    Assert.True(runner.WaitFor(Function() server.Router.Menus("ip dns")(0)("servers") = "8.8.8.8,8.8.4.4"), runner.LogText)
                    Assert.True(runner.WaitFor(Function() .ComboBoxDnsServer.SelectedIndex = 1 And Not .ButtonDnsCheck.Visible))

                    ' Column 2 of the first recommend row shows the distance put on the router
                    ' above.
                    Assert.Equal("indoors", Cell(.DataGridViewRecommend, runner, 2))
                    Assert.True(runner.WaitFor(Function() .ButtonRecommend.Enabled))
                    runner.Click(.ButtonRecommend)
                    ' After Recommend the grid must show dynamic, the value the router now holds,
                    ' and the button then stays disabled.
                    Assert.True(runner.WaitFor(Function() .DataGridViewRecommend.Rows(0).Cells(2).Value.ToString = "dynamic"), runner.LogText)
                    Assert.Equal("dynamic", server.Router.Wireless("distance"))
                    Assert.False(runner.OnUi(Function() .ButtonRecommend.Enabled))

                    runner.Click(.ButtonTxPower)
                    ' AnswerMessageBox answers the prompt with OK and the text 20, and returns the
                    ' prompt's title.
                    Assert.Equal("MikroTikAid - Tx Power", runner.AnswerMessageBox("OK", text:="20"))
                    Assert.True(runner.WaitFor(Function() .DataGridViewTxPower.Rows(0).Cells(1).Value.ToString = "20"), runner.LogText)
                    ' Besides 20 in column 1, the first Tx power row must read all-rates-fixed,
                    ' manual-txpower, no_country_set and 0 in columns 0, 2, 3 and 4.
                    Assert.Equal({"all-rates-fixed", "manual-txpower", "no_country_set", "0"},
                                 {Cell(.DataGridViewTxPower, runner, 0), Cell(.DataGridViewTxPower, runner, 2), Cell(.DataGridViewTxPower, runner, 3), Cell(.DataGridViewTxPower, runner, 4)})

                    ' This is the starting state, waited for because the combo text and label fill
                    ' in after login.
                    Assert.True(runner.WaitFor(Function() .ComboBoxWlanMac.Text = "MikroTik" And .LabelWlanMac.Text = "Current"))
                    ' In the MAC box capital hex letters are let through like small ones; other letters are not.
                    Dim presses As KeyEventArgs() = {New KeyEventArgs(Keys.A Or Keys.Shift), New KeyEventArgs(Keys.G)}
                    ' OnKeyDown is protected, so it is found by reflection and called on the
                    ' form's thread for each press. The box's key handling sets SuppressKeyPress
                    ' on the presses it rejects.
                    runner.OnUi(Sub() Array.ForEach(presses, Sub(key) .MaskedTextBoxWlanMac.GetType.GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(.MaskedTextBoxWlanMac, {key})))
                    ' The flags come back in array order, so False belongs to Shift+A and True to
                    ' G.
                    Assert.Equal({False, True}, presses.Select(Function(key) key.SuppressKeyPress))
                    runner.UserSelect(.ComboBoxWlanMac, 1)
                    ' Entry 1 swaps in the first three bytes 28:F0:76 and keeps the last three,
                    ' 12:34:56, of the address shown in the default box (6C:3B:6B:12:34:56).
                    Assert.Equal("28:F0:76:12:34:56", runner.OnUi(Function() .MaskedTextBoxWlanMac.Text))
                    Assert.Equal("Editted", runner.OnUi(Function() .LabelWlanMac.Text))
                    runner.Click(.ButtonWlanMacSet)
                    ' After the set the label returns to Current, the box keeps the new address,
                    ' and the router then holds it as mac-address.
                    Assert.True(runner.WaitFor(Function() .LabelWlanMac.Text = "Current" And .MaskedTextBoxWlanMac.Text = "28:F0:76:12:34:56"), runner.LogText)
                    Assert.Equal("28:F0:76:12:34:56", server.Router.Wireless("mac-address"))
                    Assert.Equal("Apple", runner.OnUi(Function() .ComboBoxWlanMac.Text))
                    ' The default box keeps 6C:3B:6B:12:34:56 after the set, while the combo text
                    ' follows the new address.
                    Assert.Equal("6C:3B:6B:12:34:56", runner.OnUi(Function() .TextBoxWlanMacDefault.Text))
                End With
            End Using
        Finally
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub TelnetOptionsAreSetAndReadBack()
        ' Each test gets its own loopback address, so no two tests in these files start a router
        ' at the same one. The Api test below runs the same steps.
        OptionsSetAndReadBack("127.0.0.21", "Telnet")
    End Sub

    <Fact>
    Public Sub ApiOptionsAreSetAndReadBack()
        OptionsSetAndReadBack("127.0.0.22", "Api")
    End Sub

    ''' <summary>
    ''' Details logs the polling, Pause drops lines and System fetches the router's log.
    ''' </summary>
    Private Sub LogDetailsPauseAndSystem(address As String, interfaceName As String)
        Dim server As Server = FormRunner.StartRouter(address)
        Try
            ' Debug=False keeps the polling out of the log at start, so the first check can find
            ' no Process Data line.
            FormRunner.WriteSettings(address, True, "[Scan]", "Duration=1", "[Settings]", "Interface=" & interfaceName, "Debug=False")
            Using runner As New FormRunner
                With runner.Form
                    Assert.True(runner.WaitFor(Function() .ButtonLogin.Text = "Logout" And .DataGridViewScan.RowCount > 0), runner.LogText)
                    Assert.DoesNotContain("Process Data", runner.LogText)
                    ' Ticking Debug makes the polling write Process Data lines to the log.
                    runner.UserClick(.CheckBoxDebug)
                    Assert.True(runner.WaitFor(Function() runner.LogText.Contains("Process Data")))
                    runner.UserClick(.CheckBoxLogPause)
                    Dim count As Integer = runner.OnUi(Function() .ListBoxDebug.Items.Count)
                    ' Polling goes on during these two seconds, yet the item count must not move
                    ' while Pause is ticked.
                    Threading.Thread.Sleep(2000)
                    Assert.Equal(count, runner.OnUi(Function() .ListBoxDebug.Items.Count))
                    ' Pause is cleared before System, whose fetched lines are then waited for in
                    ' the log.
                    runner.UserClick(.CheckBoxLogPause)
                    runner.Click(.ButtonLogSystem)
                    Assert.True(runner.WaitFor(Function() runner.LogText.Contains("router started")), runner.LogText)
                    ' After System the Debug box ends up unticked.
                    Assert.False(runner.OnUi(Function() .CheckBoxDebug.Checked))
                End With
            End Using
        Finally
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub TelnetLogDetailsPauseAndSystem()
        LogDetailsPauseAndSystem("127.0.0.23", "Telnet")
    End Sub

    <Fact>
    Public Sub ApiLogDetailsPauseAndSystem()
        LogDetailsPauseAndSystem("127.0.0.24", "Api")
    End Sub

End Class

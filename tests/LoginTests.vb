Imports RouterStandIn

Public Class LoginTests

    ''' <summary>
    ''' Logs in to the router stand-in that tests/run started on 127.0.0.1, waits for the start-up
    ''' reads and the first scan, checks what they filled in, then logs out.
    ''' </summary>
    Private Sub LoginReadsTheRouterAndPolls(vpnStatus As String, ParamArray settings() As String)
        ' Auto-login True makes the form log in at start to the router server already running at
        ' this address; the callers pass the scan lines through.
        FormRunner.WriteSettings("127.0.0.1", True, settings)
        Using runner As New FormRunner
            ' Rows appear in the scan grid only after the login, the start-up reads and a first
            ' scan; the debug log is given as the failure message.
            Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewScan.RowCount > 0), runner.LogText)
            runner.OnUi(Sub()
                            With runner.Form
                                Assert.Equal("Logout", .ButtonLogin.Text)
                                Assert.Equal("6.48.1", .DataGridViewSystem.Rows(0).Cells(0).Value)
                                Assert.Equal("24.1", .DataGridViewSystem.Rows(0).Cells(1).Value)
                                Assert.Equal("20mhz", .DataGridViewRecommend.Rows(0).Cells(0).Value)
                                Assert.Equal("17", .DataGridViewTxPower.Rows(0).Cells(1).Value)
                                Assert.Equal(0, .ComboBoxDnsServer.SelectedIndex)
                                Assert.Equal("MikroTik", .ComboBoxWlanMac.Text)
                                Assert.Equal("6C:3B:6B:12:34:56", .TextBoxWlanMacDefault.Text)
                                Assert.Equal(vpnStatus, .LabelVpnStatus.Text)
                            End With
                        End Sub)
            ' Click posts the click, and the Invoke below is queued behind it on the same thread,
            ' so the text is read after the click handler has returned.
            runner.Click(runner.Form.ButtonLogin)
            Assert.Equal("Login", runner.OnUi(Function() runner.Form.ButtonLogin.Text))
        End Using
    End Sub

    <Fact>
    Public Sub TelnetLoginReadsTheRouterAndPolls()
        ' No Interface line is written, so the form uses the interface it starts with, which is
        ' Telnet here.
        LoginReadsTheRouterAndPolls("disconnected", "[Scan]", "Duration=1")
    End Sub

    <Fact>
    Public Sub ApiLoginReadsTheRouterAndPolls()
        ' The VPN state is not read over the API (its reader says "Not Coded").
        LoginReadsTheRouterAndPolls("Unknown", "[Scan]", "Duration=1", "[Settings]", "Interface=Api")
    End Sub

    <Fact>
    Public Sub WrongPasswordEndsInLogoffOverEachInterface()
        ' The settings are rewritten before each new FormRunner shows the form, so each pass logs
        ' in over its own interface.
        For Each interfaceName As String In {"Telnet", "Api"}
            FormRunner.WriteSettings("127.0.0.1", True, "Password=wrong", "[Settings]", "Interface=" & interfaceName)
            Using runner As New FormRunner
                Assert.True(runner.WaitFor(Function() runner.LogText.Contains("Logoff")), runner.LogText)
                Assert.Contains(interfaceName & " - Login - ", runner.OnUi(Function() runner.Form.ToolStripStatusLabelStatus.Text))
                Assert.Equal("Login", runner.OnUi(Function() runner.Form.ButtonLogin.Text))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub ChannelWidthPromptNoLeavesItAndYesSetsTwentyMegahertz()
        Dim router As New Router
        router.Wireless("channel-width") = "20/40mhz-Ce"
        ' Its own address keeps this router, with its changed channel width, apart from the one
        ' the other login tests use.
        Dim server As Server = FormRunner.StartRouter("127.0.0.5", router)
        Try
            FormRunner.WriteSettings("127.0.0.5", True, "[Scan]", "Duration=1")
            Using runner As New FormRunner
                Assert.Equal("MikroTikAid - Channel Width", runner.AnswerMessageBox("No"))
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewScan.RowCount > 0), runner.LogText)
                ' No leaves the router's width as it was, and the Recommend grid shows that width.
                Assert.Equal("20/40mhz-Ce", runner.OnUi(Function() runner.Form.DataGridViewRecommend.Rows(0).Cells(0).Value))
                runner.Click(runner.Form.ButtonLogin)
                ' Logout, then login again; each Click first waits for the button to be enabled.
                ' The question comes again, so the No answer was not remembered.
                runner.Click(runner.Form.ButtonLogin)
                Assert.Equal("MikroTikAid - Channel Width", runner.AnswerMessageBox("Yes"))
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewRecommend.Rows(0).Cells(0).Value.ToString = "20mhz"), runner.LogText)
                ' Yes writes 20mhz to the router itself, read back here from the server's Router.
                Assert.Equal("20mhz", server.Router.Wireless("channel-width"))
            End Using
        Finally
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub OldRouterOsRemindsOnceAndKeepsTheAnswer()
        ' A router reporting 6.39.3 brings up the System Version reminder at login.
        Dim server As Server = FormRunner.StartRouter("127.0.0.6", New Router("6.39.3"))
        Try
            FormRunner.WriteSettings("127.0.0.6", True, "[Scan]", "Duration=1")
            Using runner As New FormRunner
                Assert.Equal("MikroTikAid - System Version", runner.AnswerMessageBox("Yes"))
                runner.Click(runner.Form.ButtonLogin)
                runner.Click(runner.Form.ButtonLogin)
                Assert.True(runner.WaitFor(Function() runner.Form.DataGridViewScan.RowCount > 0), runner.LogText)
                ' After the relogin has scanned, no box comes within two seconds: the earlier
                ' answer is kept.
                Assert.Null(runner.AnswerMessageBox("Yes", 2))
            End Using
            ' This is read after Dispose has closed the form; the kept answer is in the settings
            ' file as Version Check=False.
            Assert.Contains("Version Check=False", IO.File.ReadAllText(FormRunner.SettingsFile))
        Finally
            server.Stop()
        End Try
    End Sub

End Class

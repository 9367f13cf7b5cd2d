Imports System.IO

Public Class StartTests

    <Fact>
    Public Sub StartInitializesAndLoginWithNoRouterEndsInLogoff()
        ' Nothing listens on 127.0.0.2, so the login at start fails.
        FormRunner.WriteSettings("127.0.0.2", True)
        Using runner As New FormRunner
            ' Logoff in the log marks the end of the failed login, and the checks below are made
            ' after it.
            Assert.True(runner.WaitFor(Function() runner.LogText.Contains("Logoff")), runner.LogText)
            runner.OnUi(Sub()
                            Assert.Equal("Telnet", runner.Form.ComboBoxInterface.Text)
                            Assert.Equal("MikroTikAid - Version 1.0", runner.Form.ListBoxAboutDescription.Items(0))
                            ' The status line names the interface, its state and the address
                            ' tried.
                            Assert.Contains("Telnet - Open - 127.0.0.2", runner.Form.ToolStripStatusLabelStatus.Text)
                            Assert.Equal("Login", runner.Form.ButtonLogin.Text)
                            ' After the failed login the Log tab is the one shown, and Login is
                            ' offered again.
                            Assert.Same(runner.Form.TabPageLog, runner.Form.TabControlMain.SelectedTab)
                        End Sub)
        End Using
    End Sub

End Class

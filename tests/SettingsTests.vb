Public Class SettingsTests

    <Fact>
    Public Sub ClosingSavesTheSettingsAndTheNextStartRecallsThem()
        FormRunner.WriteSettings("127.0.0.2", False)
        Using runner As New FormRunner
            Assert.True(runner.WaitFor(Function() runner.Form.ComboBoxInterface.SelectedIndex <> -1))
            runner.OnUi(Sub()
                            With runner.Form
                                .TextBoxConnectTimeout.Text = "17"
                                .TextBoxLoginUser.Text = "tester"
                                .ComboBoxScanBand2.SelectedIndex = 1
                                .CheckBoxScanPublic.Checked = Not .CheckBoxScanPublic.Checked
                                .ComboBoxInterface.SelectedIndex = 0
                                .DataGridViewWirelessPassword.Rows.Add("Harbour Wifi", "secret123")
                                .DataGridViewVpnServer.Rows.Add("vpn.example", "Europe", "")
                            End With
                        End Sub)
        End Using
        Using runner As New FormRunner
            Assert.True(runner.WaitFor(Function() runner.Form.ComboBoxInterface.SelectedIndex <> -1))
            runner.OnUi(Sub()
                            With runner.Form
                                Assert.Equal("17", .TextBoxConnectTimeout.Text)
                                Assert.Equal("tester", .TextBoxLoginUser.Text)
                                Assert.Equal("2ghz-b", .ComboBoxScanBand2.Text)
                                Assert.Equal("Api", .ComboBoxInterface.Text)
                                Assert.Equal("Harbour Wifi", .DataGridViewWirelessPassword.Rows(0).Cells(0).Value)
                                Assert.Equal("secret123", .DataGridViewWirelessPassword.Rows(0).Cells(1).Value)
                                Assert.Equal("Europe", .DataGridViewVpnServer.Rows(0).Cells(1).Value)
                            End With
                        End Sub)
        End Using
    End Sub

End Class

Public Class AboutTests
    Private Const Updates As String = "www.updates.example"
    Private Const Manifest As String = Updates & "/mikrotikaid/publish/MikroTikAid.application"

    Private Function Deployment(version As String) As String
        Return "<assembly><dependency><dependentAssembly codebase=""Application Files\MikroTikAid_" & version.Replace(".", "_") &
               "\MikroTikAid.exe.manifest""><assemblyIdentity name=""MikroTikAid.exe"" version=""" & version & """ /></dependentAssembly></dependency></assembly>"
    End Function

    ''' <summary>
    ''' Version asks the update server over HTTPS: the latest version (build and revision aside), a
    ''' format error, a new version (download, then the update step, which fails here), and a server
    ''' that cannot be reached.
    ''' </summary>
    <Fact>
    Public Sub VersionCheckReportsEachAnswerOfTheUpdateServer()
        ' Auto-login is off, so the form starts without a router, and a selected interface marks
        ' that its start-up has finished.
        FormRunner.WriteSettings("127.0.0.2", False)
        Using runner As New FormRunner
            With runner.Form
                Assert.True(runner.WaitFor(Function() .ComboBoxInterface.SelectedIndex <> -1))
                Assert.Equal("MikroTikAid - Version 1.0", runner.OnUi(Function() .ListBoxAboutDescription.Items(0)))
                Using web As New WebServer(443, Updates)
                    ' This version differs from the running 1.0 only in revision, which the check
                    ' ignores.
                    web.Pages(Manifest) = Deployment("1.0.1.0")
                    runner.Click(.ButtonAboutVersion)
                    Assert.Equal("MikroTikAid - Version Check", runner.AnswerMessageBox("OK"))
                    Assert.Equal("You have the latest version", runner.LastMessage)

                    web.Pages(Manifest) = "<assembly />"
                    runner.Click(.ButtonAboutVersion)
                    Assert.Equal("MikroTikAid - Version Check", runner.AnswerMessageBox("OK"))
                    Assert.Equal("Format Error - No dependency", runner.LastMessage)

                    web.Pages(Manifest) = Deployment("2.0.0.0")
                    web.Pages(Updates & "/mikrotikaid/publish/Application Files/MikroTikAid_2_0_0_0/MikroTikAid.exe") = "update"
                    runner.Click(.ButtonAboutVersion)
                    Assert.Equal("MikroTikAid - Update", runner.AnswerMessageBox("Yes"))
                    Assert.StartsWith("A new version is available.", runner.LastMessage)
                    Assert.Equal("MikroTikAid - Update", runner.AnswerMessageBox("No"))
                    Assert.StartsWith("Automatic Update Failed.", runner.LastMessage)
                End Using
                runner.Click(.ButtonAboutVersion)
                Assert.Equal("MikroTikAid - Version Check", runner.AnswerMessageBox("OK"))
                ' Neither the latest-version text nor the new-version text appears once the server
                ' is gone.
                Assert.DoesNotContain("version", runner.LastMessage)
            End With
        End Using
    End Sub

End Class

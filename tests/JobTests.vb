''' <summary>Jobs 1 to 3: start, locate the game files by hand, choose an NPC.</summary>
Public Class JobTests

    <Fact>
    Public Sub StartLoadsTheRegisteredInstallAndShowsTheFirstNPC()
        WithForm(
            Sub(Form)
                Assert.StartsWith("Abelone", Form.cboNPCs.SelectedItem.ToString())
                Assert.True(Form.tbcNPCDetails.Enabled)
                Assert.NotNull(Form.gdcPreviewPanel.CurrentModel)
                Assert.True(Form.cboFactionList.Items.Count > 0)
            End Sub)
    End Sub

    <Fact>
    Public Sub LocatingTheMasterFileByHandLoadsTheRest()
        Dim InstallPath As String = GetInstallPath()
        GameData.Install.Unregister()
        Try
            WithForm(
                Sub(Form)
                    WaitFor(Function() Form.tlpFileLoad.Visible)
                    Assert.Equal("Please select Skyrim.esm file:", Form.ofdLoad.Title)
                    AnswerNextFileDialog(Path.Combine(InstallPath, "Data", "Skyrim.esm"))
                    Form.btnSelectFile.PerformClick()
                    WaitForLoad(Form)
                    Assert.StartsWith("Abelone", Form.cboNPCs.SelectedItem.ToString())
                End Sub, Loaded:=False)
        Finally
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Bethesda Softworks\Skyrim").SetValue("Installed Path", InstallPath)
        End Try
    End Sub

End Class

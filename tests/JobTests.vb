''' <summary>Start, locating the game files by hand, choosing an NPC.</summary>
Public Class JobTests

    <Fact>
    Public Sub StartLoadsTheRegisteredInstallAndShowsTheFirstNPC()
        ' WithForm waits for loading by default, so the body starts with the first NPC already
        ' chosen.
        WithForm(
            Sub(Form)
                Assert.StartsWith("Abelone", Form.cboNPCs.SelectedItem.ToString())
                Assert.True(Form.tbcNPCDetails.Enabled)
                ' The preview panel already holds a built model for that first NPC.
                Assert.NotNull(Form.gdcPreviewPanel.CurrentModel)
                Assert.True(Form.cboFactionList.Items.Count > 0)
            End Sub)
    End Sub

    <Fact>
    Public Sub LocatingTheMasterFileByHandLoadsTheRest()
        Dim InstallPath As String = GetInstallPath()
        ' A second install is written without being registered, and its strings folder is removed,
        ' so only its master file can be used.
        Dim NoStrings As String = GameData.Install.Create(Path.Combine(Path.GetTempPath(), "npc-editor-tests", "nostrings"), Register:=False)
        Directory.Delete(Path.Combine(NoStrings, "Data", "Strings"), True)
        ' With no install registered, the form opens on its file-load panel instead of loading.
        GameData.Install.Unregister()
        Try
            ' Loaded:=False is needed because loading waits on the file choice, so the body waits
            ' for the panel itself.
            WithForm(
                Sub(Form)
                    WaitFor(Function() Form.tlpFileLoad.Visible)
                    Assert.Equal("Please select Skyrim.esm file:", Form.ofdLoad.Title)
                    ' The answer is set up before the click because the dialog runs modally. The
                    ' answer's timer then fills in the path while the dialog is open.
                    AnswerNextFileDialog(Path.Combine(InstallPath, "Data", "Skyrim.esm"))
                    ' Choosing the registered install's master lets the form find its strings too,
                    ' so loading continues straight away.
                    Form.btnSelectFile.PerformClick()
                    WaitForLoad(Form)
                    Assert.StartsWith("Abelone", Form.cboNPCs.SelectedItem.ToString())
                End Sub, Loaded:=False)
            ' An install without Data\Strings: the strings file is asked for next, then loading goes on.
            WithForm(
                Sub(Form)
                    WaitFor(Function() Form.tlpFileLoad.Visible)
                    ' The master from the strings-less install leaves no strings file for the form
                    ' to find, so the form asks for one.
                    AnswerNextFileDialog(Path.Combine(NoStrings, "Data", "Skyrim.esm"))
                    Form.btnSelectFile.PerformClick()
                    ' Once the first dialog has been answered, the dialog title has changed to the
                    ' strings prompt.
                    Assert.Equal("Please select Skyrim's strings file:", Form.ofdLoad.Title)
                    AnswerNextFileDialog(Path.Combine(InstallPath, "Data", "Strings", "Skyrim_English.STRINGS"))
                    Form.btnSelectFile.PerformClick()
                    WaitForLoad(Form)
                    Assert.StartsWith("Abelone", Form.cboNPCs.SelectedItem.ToString())
                End Sub, Loaded:=False)
        Finally
            ' The Finally block puts the shared install back under the registry key, so that later
            ' form tests find it again.
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Bethesda Softworks\Skyrim").SetValue("Installed Path", InstallPath)
        End Try
    End Sub

    <Fact>
    Public Sub ChoosingAnNPCFillsTheTabsAndBuildsOrHidesThePreview()
        ' The assertions follow each selection with no wait, so the tabs and preview are filled
        ' during the selection change itself.
        WithForm(
            Sub(Form)
                ' No face mesh: the head is built from the record's head parts.
                Form.cboNPCs.SelectedItem = "Acolyte Jenssen [AcolyteJenssen]"
                Assert.Equal(1, Form.cboInfoAutoLevel.SelectedIndex)
                Assert.Equal(1, Form.cboInfoStance.SelectedIndex)
                Assert.Equal(2, Form.flpSpells.Controls.Count)
                Assert.Equal(2, Form.flpAIPacks.Controls.Count)
                Assert.Equal("Male", Form.cboAGender.SelectedItem)
                Dim Built = Form.gdcPreviewPanel.CurrentModel.ModelStructure
                Assert.Equal("BeardMaleHumanShort01", Form.cboAFacialHair.SelectedItem)
                Assert.NotEmpty(Built.FacialHairPartsStructure)
                Assert.NotEmpty(Built.MarksPartsStructure)
                Assert.False(Form.picNoPreview.Visible)

                ' Face mesh in the archive: its shapes go to the part slots by their head part's type.
                Form.cboNPCs.SelectedItem = "Addvar [Addvar]"
                Dim Face = Form.gdcPreviewPanel.CurrentModel.ModelStructure
                Assert.Equal("MaleHeadNord", Face.HeadStructure.Name)
                Assert.Equal("MaleMouthHumanoidDefault", Face.MouthStructure.Name)
                Assert.Equal("BeardMaleHumanShort01", Face.FacialHairPartsStructure.Single().Name)
                Assert.Equal("HairMaleNord10", Face.HairPartsStructure.Single().Name)
                Assert.NotEmpty(Face.EyesPartsStructure)
                Assert.NotEmpty(Face.BrowsPartsStructure)
                Assert.Contains("NPC Head [Head]", Face.BonesName)
                ' Its lips index is -1 (none): the lips keep their default, the nose index applies.
                Assert.Equal(0, Form.cboALips.SelectedIndex)
                Assert.Equal(1, Form.cboANose.SelectedIndex)

                ' A race that is not editable hides the preview.
                Form.cboNPCs.SelectedItem = "Alduin [AlduinBase]"
                Assert.True(Form.picNoPreview.Visible)
                Assert.False(Form.nudHealth.Enabled)
            End Sub)
    End Sub

End Class

''' <summary>Create Mod, Load from File and Restore Selection.</summary>
Public Class CreateModTests

    <Fact>
    Public Sub CreateModWritesThePluginAndTheEditedFaceMesh()
        Dim Folder As String = NewFolder()
        WithForm(
            Sub(Form)
                ' Taken before the slider moves, so the end of the test has the unedited shape to
                ' set the saved mesh against.
                Dim Before As List(Of Single()) = HeadVertices(Form.GetEditedNPCNif())
                Drag(Form.tkbANoseUpDown, 60)
                Form.nudOneHanded.Value = 77
                ' Answers are armed before the click, since a message box shown by the click keeps
                ' it from returning until the box closes. Message is called afterwards, once the
                ' timer has taken the text.
                AnswerNextFileDialog(Path.Combine(Folder, "Abelone.esp"))
                Dim Message As Func(Of String) = AnswerNextMessageBox()
                Form.btnCreateMod.PerformClick()
                Assert.StartsWith("Files Created.", Message())

                Dim Record As clsTES5Mod.clsRecord = ReadPlugin(Path.Combine(Folder, "Abelone.esp"))
                ' The saved record has ID &H1A0A1, and the face mesh read below is named after it
                ' in eight lowercase hex digits, 0001a0a1.nif, under a skyrim.esm folder.
                Assert.Equal(&H1A0A1UI, Record.ID)
                Assert.Equal("Abelone", Field(Record, "FULL"))
                ' Byte 0 of DNAM holds the one-handed value 77 set above. The second float of
                ' NAM9, at offset 4, holds the nose up/down slider, where 60 is stored as -0.6.
                Assert.Equal(77, Field(Record, "DNAM")(0))
                Assert.Equal(-0.6F, BitConverter.ToSingle(Field(Record, "NAM9"), 4))

                ' The saved mesh keeps the vertex count, and at least one vertex must differ from
                ' Before, which shows the nose edit reached the file.
                Dim After As List(Of Single()) = HeadVertices(New clsNifFile().GetNif(Path.Combine(Folder, "meshes", "actors", "character", "facegendata", "facegeom", "skyrim.esm", "0001a0a1.nif"), True))
                Assert.Equal(Before.Count, After.Count)
                Assert.True(Enumerable.Range(0, Before.Count).Any(Function(i) Not Before(i).SequenceEqual(After(i))))
            End Sub)
    End Sub

    <Fact>
    Public Sub LoadFromFileShowsTheSavedNPCAndRestoreSelectionBringsBackTheMasterFile()
        ' This test writes into the real Data folder, so the plugin is deleted before the run, and
        ' it and the face mesh Create Mod puts there are deleted in Finally.
        Dim Data As String = Path.Combine(GetInstallPath(), "Data")
        Dim FaceMesh As String = Path.Combine(Data, "meshes", "actors", "character", "facegendata", "facegeom", "skyrim.esm", "0001a0a1.nif")
        File.Delete(Path.Combine(Data, "LoadTest.esp"))
        Try
            WithForm(
                Sub(Form)
                    Dim MasterNPCs As Integer = Form.cboNPCs.Items.Count
                    Drag(Form.tkbAJawUpDown, 45)
                    Form.nudArchery.Value = 66
                    Form.chkAHairE.Checked = True
                    AnswerNextFileDialog(Path.Combine(Data, "LoadTest.esp"))
                    AnswerNextMessageBox()
                    Form.btnCreateMod.PerformClick()
                    Dim Saved As List(Of Single()) = HeadVertices(New clsNifFile().GetNif(FaceMesh, True))
                    ' Moving these away from the saved values means the checks after loading only
                    ' pass if the values come from the plugin.
                    Form.tkbAJawUpDown.Value = 0
                    Form.nudArchery.Value = 10

                    ' Load from File replaces the list with the file's one NPC, as the entry
                    ' Abelone [Abelone], and turns the button into Restore Selection.
                    AnswerNextFileDialog(Path.Combine(Data, "LoadTest.esp"))
                    Form.btnSwitchNPCSource.PerformClick()
                    Assert.Equal({"Abelone [Abelone]"}, Form.cboNPCs.Items.Cast(Of String))
                    Assert.Equal("Restore Selection", Form.btnSwitchNPCSource.Text)
                    Assert.Equal("Abelone", Form.lblNPCName.Text)
                    Assert.Equal(45, Form.tkbAJawUpDown.Value)
                    Assert.Equal(66D, Form.nudArchery.Value)
                    Assert.True(Form.chkAHairE.Checked)
                    ' The preview is built from the saved face mesh, so its head vertices match
                    ' those read just after Create Mod.
                    Assert.Equal(Saved, HeadVertices(Form.gdcPreviewPanel.CurrentModel.ModelStructure))
                    Assert.True(Form.cboAHairFixPart.Items.Count > 1)

                    ' The second click brings back the master list with Abelone still selected. It
                    ' now shows the master record's own Archery, 17, not the 66 saved or the 10
                    ' typed.
                    Form.btnSwitchNPCSource.PerformClick()
                    Assert.Equal("Load from File", Form.btnSwitchNPCSource.Text)
                    Assert.Equal(MasterNPCs, Form.cboNPCs.Items.Count)
                    Assert.Equal("Abelone", Form.lblNPCName.Text)
                    Assert.Equal(17D, Form.nudArchery.Value)
                End Sub)
        Finally
            File.Delete(Path.Combine(Data, "LoadTest.esp"))
            File.Delete(FaceMesh)
        End Try
    End Sub

    <Fact>
    Public Sub AnNPCWithoutAFaceMeshIsSavedAloneAndLoadedBackBuiltFromItsParts()
        Dim FileName As String = Path.Combine(NewFolder(), "AcolyteJenssen.esp")
        WithForm(
            Sub(Form)
                Form.cboNPCs.SelectedItem = "Acolyte Jenssen [AcolyteJenssen]"
                AnswerNextFileDialog(FileName)
                Dim Created As Func(Of String) = AnswerNextMessageBox()
                Form.btnCreateMod.PerformClick()
                ' With no face mesh to write, only the .esp is made: the message lacks the word
                ' Files, and the folder holds that one file.
                Assert.Equal(".esp File Created.", Created())
                Assert.Equal({"AcolyteJenssen.esp"}, Directory.GetFileSystemEntries(Path.GetDirectoryName(FileName)).Select(Function(F) Path.GetFileName(F)))

                ' Loading it back gives a Cannot find message, yet it still selects the NPC and
                ' builds its preview from separate parts, so facial hair parts are present.
                AnswerNextFileDialog(FileName)
                Dim Missing As Func(Of String) = AnswerNextMessageBox()
                Form.btnSwitchNPCSource.PerformClick()
                Assert.StartsWith("Cannot find ", Missing())
                Assert.Equal("Acolyte Jenssen", Form.lblNPCName.Text)
                Assert.NotEmpty(Form.gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairPartsStructure)
            End Sub)
    End Sub

    <Fact>
    Public Sub LoadingABrokenOrHeldFileGivesItsMessageAndKeepsTheList()
        Dim FileName As String = Path.Combine(NewFolder(), "Broken.esp")
        File.WriteAllText(FileName, "not a plugin")
        WithForm(
            Sub(Form)
                Dim MasterNPCs As Integer = Form.cboNPCs.Items.Count
                ' Held by another program: Cancel at the retry prompt abandons the load.
                Using Held As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.None)
                    AnswerNextFileDialog(FileName)
                    Dim InUse As Func(Of String) = AnswerNextMessageBox()
                    Form.btnSwitchNPCSource.PerformClick()
                    Assert.StartsWith(FileName, InUse())
                End Using
                ' Once the stream is released the file opens, but its text is not a plugin.
                ' Reading fails with the parse message, the master list stays, and the button
                ' still reads Load from File.
                AnswerNextFileDialog(FileName)
                Dim Message As Func(Of String) = AnswerNextMessageBox()
                Form.btnSwitchNPCSource.PerformClick()
                Assert.Equal("Unexpected value encountered while reading file.", Message())
                Assert.Equal(MasterNPCs, Form.cboNPCs.Items.Count)
                Assert.Equal("Load from File", Form.btnSwitchNPCSource.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub InfoAndStatsEditsAreReadBackFromThePlugin()
        WithForm(
            Sub(Form)
                Form.cboInfoClass.SelectedItem = "CombatWarrior1H"
                Form.cboInfoVoice.SelectedIndex = 0
                Form.cboInfoCombatStyle.SelectedItem = "csDragon"
                Form.cboInfoCrimeFaction.SelectedItem = "JobMerchantFaction [00000603]"
                Form.cboInfoEssential.SelectedIndex = 0
                Form.cboInfoAutoLevel.SelectedIndex = 1
                Form.cboInfoStance.SelectedIndex = 1
                Form.cboInfoAggression.SelectedIndex = 3
                Form.nudInfoEnergy.Value = 20
                Form.cboInfoMood.SelectedIndex = 6
                Form.nudEnchanting.Value = 99
                Form.nudStamina.Value = 321
                ' GetEditedNPCRecord builds the record from the form's controls, and WriteAndRead
                ' passes it through a real plugin file, so the checks see what a reader gets back.
                Dim Edited As clsTES5Mod.clsRecord = Form.GetEditedNPCRecord()
                Dim Record As clsTES5Mod.clsRecord = WriteAndRead(Edited)

                ' The round trip must keep the field order as well as the values.
                Assert.Equal(Edited.Fields.Select(Function(F) F.FieldType), Record.Fields.Select(Function(F) F.FieldType))
                Assert.Equal("Abelone", Field(Record, "FULL"))
                Assert.Equal(&H702UI, Field(Record, "CNAM"))
                ' Choosing the first voice entry leaves no VTCK field in the record at all.
                Assert.DoesNotContain(Record.Fields, Function(F) F.FieldType = "VTCK")
                Assert.Equal(&H902UI, Field(Record, "ZNAM"))
                Assert.Equal(&H603UI, Field(Record, "CRIF"))
                Assert.Equal({17, 0, 8}, CType(Field(Record, "ACBS"), Byte()).Take(3).Select(Function(B) CInt(B)))
                ' In AIDT, aggression index 3 lands in byte 0, energy 20 in byte 2 and mood index
                ' 6 in byte 4.
                Assert.Equal({3, 2, 20, 1, 6, 1}, CType(Field(Record, "AIDT"), Byte()).Take(6).Select(Function(B) CInt(B)))
                ' Enchanting 99 fits in DNAM byte 17. Stamina 321 is over 255 and is read as a
                ' UInt16 at offset 40, while offset 36 keeps 120, which no control here changes.
                Assert.Equal(99, Field(Record, "DNAM")(17))
                Assert.Equal(120, BitConverter.ToUInt16(Field(Record, "DNAM"), 36))
                Assert.Equal(321, BitConverter.ToUInt16(Field(Record, "DNAM"), 40))
            End Sub)
    End Sub

    <Fact>
    Public Sub ListRowsReplaceTheRecordsEntriesInRowOrder()
        WithForm(
            Sub(Form)
                Form.tbcNPCDetails.SelectedTab = Form.tbpFactions
                Form.cboFactionList.SelectedItem = "CrimeFactionWhiterun [00000601]"
                Form.nudFactionRank.Value = 2
                Form.btnFactionAdd.PerformClick()
                Form.tbcNPCDetails.SelectedTab = Form.tbpSpells
                Form.cboSpellList.SelectedItem = "Flames"
                Form.btnSpellAdd.PerformClick()
                Form.tbcNPCDetails.SelectedTab = Form.tbpInventory
                Form.cboInventoryList.SelectedItem = "IronSword [00000E02]"
                Form.nudInventoryCount.Value = 3
                Form.btnInventoryAdd.PerformClick()
                Form.tbcNPCDetails.SelectedTab = Form.tbpAIPacks
                Form.cboAIPackList.SelectedItem = "DefaultSleepEditorLocation"
                Form.btnAIPackAdd.PerformClick()
                ' Each Add appends a row after the entries the record already had, and the record
                ' is written in row order.
                Dim Record As clsTES5Mod.clsRecord = WriteAndRead(Form.GetEditedNPCRecord())

                Dim Types As List(Of String) = Record.Fields.Select(Function(F) F.FieldType).ToList()
                ' The added faction, &H601, comes after the two existing ones and carries rank 2.
                Assert.Equal({&H602UI, &H603UI, &H601UI}, Fields(Record, "SNAM").Select(Function(F) CType(F, clsTES5Mod.clsSNAM).ID))
                Assert.Equal(2, CType(Fields(Record, "SNAM").Last, clsTES5Mod.clsSNAM).Rank)
                ' The three SNAM fields sit together: if the first is at index p, the last is at p
                ' + 2, so p + 1 equals last - 1.
                Assert.Equal(Types.IndexOf("SNAM") + 1, Types.LastIndexOf("SNAM") - 1)
                ' SPCT counts the spells and is followed at once by the SPLO entries, with the
                ' added Flames, &HC01, after the existing one.
                Assert.Equal(2UI, Field(Record, "SPCT"))
                Assert.Equal({&HC02UI, &HC01UI}, Fields(Record, "SPLO"))
                Assert.Equal(Types.IndexOf("SPCT") + 1, Types.IndexOf("SPLO"))
                ' COCT counts the items. The added sword, &HE02, comes last with count 3, after
                ' existing entries with counts 1 and 25.
                Assert.Equal(3UI, Field(Record, "COCT"))
                Assert.Equal({&HE01UI, &HE11UI, &HE02UI}, Fields(Record, "CNTO").Select(Function(F) CType(F, clsTES5Mod.clsCNTO).ID))
                Assert.Equal({1, 25, 3}, Fields(Record, "CNTO").Select(Function(F) CInt(CType(F, clsTES5Mod.clsCNTO).Count)))
                Assert.Equal({&HB01UI, &HB02UI}, Fields(Record, "PKID"))
            End Sub)
    End Sub

    <Fact>
    Public Sub AppearanceEditsAreReadBackFromThePlugin()
        WithForm(
            Sub(Form)
                Form.cboAMarks.SelectedItem = "MarksFemaleHumanoid01LeftGash"
                Form.cboAHairColor.SelectedItem = "HairColor11Black"
                Form.cboAComplexion.SelectedIndex = 0
                Form.nudAWeight.Value = 70
                Form.nudInfoScale.Value = 1.25D
                Drag(Form.tkbANoseLongShort, 30)
                Drag(Form.tkbAJawUpDown, -20)
                Form.cboANose.SelectedIndex = 2
                Form.tkbAVampire.Value = 40
                Form.chkAHairColorE.Checked = True
                Dim Record As clsTES5Mod.clsRecord = WriteAndRead(Form.GetEditedNPCRecord())

                Assert.Equal({&H105UI, &H103UI, &H107UI, &H106UI}, Fields(Record, "PNAM"))
                Assert.Equal(&H402UI, Field(Record, "HCLF"))
                Assert.DoesNotContain(Record.Fields, Function(F) F.FieldType = "FTST")
                Assert.Equal(70.0F, Field(Record, "NAM7"))
                Assert.Equal(1.25F, Field(Record, "NAM6"))
                ' NAM9 holds one float per slider, four bytes apart: nose long/short 30 at offset
                ' 0 is -0.3, and jaw up/down -20 at offset 8 is -0.2.
                Assert.Equal(-0.3F, BitConverter.ToSingle(Field(Record, "NAM9"), 0))
                Assert.Equal(-0.2F, BitConverter.ToSingle(Field(Record, "NAM9"), 8))
                Assert.Equal({2, -1, 1, 1}, Enumerable.Range(0, 4).Select(Function(i) BitConverter.ToInt32(Field(Record, "NAMA"), i * 4)))
                Assert.Equal(Form.cboAHead.SelectedItem, Field(Record, "PHED"))
                Assert.Equal(64UI, BitConverter.ToUInt32(Field(Record, "PCUS"), 0))
                Assert.Equal(40UI, BitConverter.ToUInt32(Field(Record, "PCUS"), 4))
            End Sub)
    End Sub

    <Fact>
    Public Sub CreateModChecksShowTheirBalloonOnTheirTabAndSaveNothing()
        WithForm(
            Sub(Form)
                Dim Balloons As List(Of Control) = WatchBalloons(Form)
                ' A bad eye colour stops Create Mod, shows the error balloon on that list and
                ' switches both tab controls to the page it sits on.
                Form.cboAEyesColor.SelectedIndex = 0
                Form.btnCreateMod.PerformClick()
                Assert.Contains(Form.cboAEyesColor, Balloons)
                Assert.Same(Form.tbpAppearance, Form.tbcNPCDetails.SelectedTab)
                Assert.Same(Form.tbpParts, Form.tbcAppearance.SelectedTab)

                ' With hair at index 0 as well, the balloon also lands on the hair list and the
                ' Hairs tab is shown.
                Form.cboAHair.SelectedIndex = 0
                Form.btnCreateMod.PerformClick()
                Assert.Contains(Form.cboAHair, Balloons)
                Assert.Same(Form.tbpHairs, Form.tbcAppearance.SelectedTab)

                ' With no NPC selected, the balloon goes on the NPC list and the save dialog never
                ' gets a file name.
                Form.cboNPCs.SelectedIndex = -1
                Form.btnCreateMod.PerformClick()
                Assert.Contains(Form.cboNPCs, Balloons)
                Assert.Equal("", Form.sfdSave.FileName)
            End Sub)
    End Sub

    Private Shared Function NewFolder() As String
        ' Each call makes a new folder under the temp path, named with a GUID in N format (32 hex
        ' digits, no hyphens), so runs don't share files. The folder is not removed afterwards.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "npc-editor-tests", "createmod-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ' As a user's drag does: the value moves, then the slider's Scroll event runs.
    Private Shared Sub Drag(Slider As TrackBar, Value As Integer)
        Slider.Value = Value
        Raise(Slider, "OnScroll", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Closes the next message box (under Mono a modal form) and gives its text once it has shown.
    ''' </summary>
    Private Shared Function AnswerNextMessageBox() As Func(Of String)
        ' Text stays Nothing until the timer finds the box. The returned function reads it when
        ' called, so it is called after the click returns.
        Dim Text As String = Nothing
        ' A Windows Forms timer ticks through the UI thread's message loop, so it keeps firing
        ' every 200 ms while a modal box runs its own loop.
        Dim Answer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler Answer.Tick,
            Sub()
                ' The open forms are copied to a list first because closing a box changes
                ' Application.OpenForms during the loop. A box found stops the timer, and its
                ' private msgbox_text is read by reflection before it closes.
                For Each Box As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Box.GetType.Name <> "MessageBoxForm" Then Continue For
                    Answer.Stop()
                    Answer.Dispose()
                    Text = CStr(Box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box))
                    Box.Close()
                Next
            End Sub
        Answer.Start()
        Return Function() Text
    End Function

    Private Shared Function ReadPlugin(FileName As String) As clsTES5Mod.clsRecord
        Dim Plugin As New clsTES5ModFile
        Plugin.TES5ModStream = File.OpenRead(FileName)
        Try
            ' The header record, the group and the NPC record are read in this order from the
            ' start of the stream. The stream is closed even if parsing throws.
            Plugin.GetTES4Record()
            Plugin.GetGroup()
            Return Plugin.GetExternalNPCRecord()
        Finally
            Plugin.TES5ModStream.Close()
        End Try
    End Function

    Private Shared Function WriteAndRead(Record As clsTES5Mod.clsRecord) As clsTES5Mod.clsRecord
        Dim FileName As String = Path.Combine(NewFolder(), "Edited.esp")
        Dim Plugin As New clsTES5ModFile
        Plugin.TES5ModStream = New FileStream(FileName, FileMode.Create)
        Plugin.WriteESPFile(Record)
        ' Closed before ReadPlugin opens the file, since File.OpenRead shares only reading and
        ' fails while this writer still holds it.
        Plugin.TES5ModStream.Close()
        Return ReadPlugin(FileName)
    End Function

    ' The controls that the error balloon pops up on.
    Private Shared Function WatchBalloons(Form As frmMain) As List(Of Control)
        Dim Balloons As New List(Of Control)
        AddHandler Form.ttpEntryError.Popup, Sub(sender, e) Balloons.Add(e.AssociatedControl)
        Return Balloons
    End Function

    Private Shared Function Fields(Record As clsTES5Mod.clsRecord, FieldType As String) As IEnumerable(Of Object)
        Return Record.Fields.Where(Function(F) F.FieldType = FieldType).Select(Function(F) F.Data)
    End Function

    Private Shared Function Field(Record As clsTES5Mod.clsRecord, FieldType As String) As Object
        Return Record.Fields.First(Function(F) F.FieldType = FieldType).Data
    End Function

    ' A copy, since an edited nif shares the preview's vertices.
    Private Shared Function HeadVertices(Nif As clsNif) As List(Of Single())
        Return HeadVertices(Nif.HeadStructure)
    End Function

    Private Shared Function HeadVertices(Head As clsNPCHeadStructure) As List(Of Single())
        ' Each vertex's X, Y and Z go into a new array, which is what makes the copy. Assert.Equal
        ' then compares these arrays element by element.
        Return Head.HeadStructure.Shape.Vertices.Select(Function(V) New Single() {V.X, V.Y, V.Z}).ToList()
    End Function

End Class

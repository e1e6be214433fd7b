Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Form Event Handlers"

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.SkyrimIcon

        With Me.CreateGraphics
            ' Scale factors relative to the 96 DPI baseline. For example, a 144 DPI screen gives
            ' 1.5.
            DPIRatioX = .DpiX / 96.0F
            DPIRatioY = .DpiY / 96.0F
            ' Graphics from CreateGraphics must be disposed by the caller.
            .Dispose()
        End With

        ' Sets up the SaveDialog to present only '.esp' files and (if the file is renamed to non-esp name) save it as '.esp'.
        sfdSave.AddExtension = True
        ' With AddExtension and DefaultExt, a name typed without an extension is saved with ".esp"
        ' added.
        sfdSave.AutoUpgradeEnabled = True
        sfdSave.DefaultExt = ".esp"
        sfdSave.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        sfdSave.OverwritePrompt = True
        sfdSave.Title = "Save Files"
        sfdSave.Filter = "Plugin (*.esp) |*.esp"

        LoadPaths()
    End Sub

    Private Sub btnSwitchNPCSource_Click(sender As Object, e As EventArgs) Handles btnSwitchNPCSource.Click
        If IsExternal Then
            ' Currently in External mode. Switch to Internal mode and fill NPC box with internal NPCs.
            RemoveHandler cboNPCs.SelectedIndexChanged, AddressOf cboNPCs_SelectedIndexChanged
            PopulateNPCsFromCode()
            IsExternal = False
            btnSwitchNPCSource.Text = "Load from File"
            AddHandler cboNPCs.SelectedIndexChanged, AddressOf cboNPCs_SelectedIndexChanged
            ' The handler is attached again before this selection, so setting index 0 fires it
            ' once and loads the first internal NPC.
            If NPCs.Count > 0 Then cboNPCs.SelectedIndex = 0
        Else
            ' Currently in Internal mode. Switch to External mode and fill NPC box with external NPCs.
            SetESPFileDialog()
            If ofdLoad.ShowDialog = DialogResult.OK Then
                ' Load the data and throw it into a list of imports.
                Dim ModFile As New clsTES5ModFile
                ' Open the file.
                ' Attempt to open locked files.
                Do
                    Try
                        ModFile.TES5ModStream = IO.File.Open(ofdLoad.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                    Catch ex As IO.IOException
                        ' Retry loops back to open the file again. Cancel abandons this load.
                        If MessageBox.Show(ofdLoad.FileName & _
                             vbCrLf & vbCrLf & _
                             "Another program has not release this file from use or has not close it after use. You can try again or close the program that is accessing this file.", _
                             "File in Use.", _
                             MessageBoxButtons.RetryCancel, _
                             MessageBoxIcon.Error, _
                             MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Retry Then Continue Do
                        Exit Sub
                    End Try
                    Exit Do
                Loop
                Dim Group As clsTES5Mod.clsGroup
                Dim Record As clsTES5Mod.clsRecord
                Dim RecordBytesRead As UInteger
                Try
                    ' Read entire ESP and extract external NPCs.
                    ExternalNPCs = New List(Of clsTES5Mod.clsRecord)
                    Record = New clsTES5Mod.clsRecord
                    ' Get the header record.
                    Record = ModFile.GetTES4Record()
                    ' Reads group after group until the end of the stream. Any malformed size
                    ' throws, and the error is handled by the Catch below.
                    Do Until ModFile.TES5ModStream.Position >= ModFile.TES5ModStream.Length
                        ' Loop through the groups, extracting data from the relevant GRUP, until EOF.
                        Group = ModFile.GetGroup()
                        Select Case Group.Label
                            Case "NPC_"
                                RecordBytesRead = 0
                                ' GroupSize counts the group's own 24-byte header, which GetGroup
                                ' has already read, so only GroupSize - 24 bytes of records
                                ' remain. Each record takes a 24-byte header plus RecordSize. For
                                ' example, GroupSize 272 holds two records with RecordSize 100: 24
                                ' + 2 * (24 + 100) = 272.
                                While RecordBytesRead < (Group.GroupSize - 24)
                                    ExternalNPCs.Add(ModFile.GetExternalNPCRecord)
                                    RecordBytesRead += 24 + ExternalNPCs.Last.RecordSize
                                End While
                            Case Else
                                ' Skips the body of any group that is not NPC_. The 24-byte header
                                ' is already consumed, so the stream lands on the next group
                                ' header.
                                ModFile.TES5ModStream.Seek(Group.GroupSize - 24, IO.SeekOrigin.Current)
                        End Select
                    Loop
                    ModFile.TES5ModStream.Close()
                Catch ex As Exception
                    ' The stream is closed on failure too, so the file is not left locked.
                    ModFile.TES5ModStream.Close()
                    MessageBox.Show("Unexpected value encountered while reading file.")
                    Exit Sub
                End Try

                'Re-populate the NPC
                RemoveHandler cboNPCs.SelectedIndexChanged, AddressOf cboNPCs_SelectedIndexChanged
                ' The handler is detached and the selection cleared before Items.Clear, so the
                ' selection handler never runs against a half-built list.
                cboNPCs.SelectedIndex = -1
                cboNPCs.BeginUpdate()
                cboNPCs.Items.Clear()
                For i As Integer = 0 To (ExternalNPCs.Count - 1)
                    Dim FullName As String = ""
                    Dim EDID As String = ""
                    For j As Integer = 0 To ExternalNPCs(i).Fields.Count - 1
                        If ExternalNPCs(i).Fields(j).FieldType = "FULL" Then
                            FullName = ExternalNPCs(i).Fields(j).Data
                        ElseIf ExternalNPCs(i).Fields(j).FieldType = "EDID" Then
                            EDID = ExternalNPCs(i).Fields(j).Data
                        End If
                        ' An NPC gets a combo entry only once both FULL and EDID have been seen.
                        ' Records lacking either are left out, and Sorted reorders the rest, so a
                        ' combo index is not a position in ExternalNPCs.
                        If FullName <> "" And EDID <> "" Then
                            cboNPCs.Items.Add(FullName & " [" & EDID & "]")
                            Exit For
                        End If
                    Next
                Next
                cboNPCs.Sorted = True
                cboNPCs.EndUpdate()

                ' The optional inputs are cleared and the appearance event handlers detached and
                ' reattached before the new list is shown.
                ResetOptionalInputUIs()
                DisableAppearanceControlsEvents()
                EnableAppearanceControlsEvents()

                IsExternal = True
                btnSwitchNPCSource.Text = "Restore Selection"
                AddHandler cboNPCs.SelectedIndexChanged, AddressOf cboNPCs_SelectedIndexChanged

                ' The handler is attached again before this selection, so the first external NPC
                ' is loaded through the normal selection path.
                If ExternalNPCs.Count > 0 Then cboNPCs.SelectedIndex = 0
            End If
        End If
    End Sub
#End Region

#Region "Button UI Functionality Methods"
    Private Sub btnFactionAdd_Click(sender As Object, e As EventArgs) Handles btnFactionAdd.Click
        ' Check if a NPC as been selected (error trap).
        If cboNPCs.SelectedIndex = -1 Then ShowErrorBalloon("No NPC selected.", cboNPCs, 1500) : Exit Sub
        ' Check if a Faction as been selected (error trap).
        If cboFactionList.SelectedIndex = -1 Then ShowErrorBalloon("No faction selected.", cboFactionList, 1500) : Exit Sub
        ' Check if the selected Faction in the List Box already exist in the NPC internal list (error trap).
        Dim i As Integer
        ' Each list row is a Panel whose first child holds the entry name. The duplicate test
        ' depends on that child order.
        For i = 0 To flpFactions.Controls.Count - 1
            If TypeOf flpFactions.Controls(i) Is Panel Then
                If flpFactions.Controls(i).Controls(0).Text = cboFactionList.SelectedItem Then
                    ShowErrorBalloon("Duplicate faction selected.", cboFactionList, 1500)
                    Exit Sub
                End If
            End If
        Next
        ' Add new Faction to UI and Internal List.
        AddFaction(cboFactionList.SelectedItem, CByte(nudFactionRank.Value))
    End Sub

    Private Sub btnGenericDelete_Click(sender As Object, e As EventArgs)
        ' This Sub handles all controls with the same type of "Delete" button.
        timDeleteTimer.Stop()
        ' Set clicked Delete button to Confirm mode
        ' until the timer ticks. If you click the confirm
        ' button then, confirm delete. Else the
        ' button resets.
        Dim Button As Button = CType(sender, Button)
        ' Two-click delete. The first click arms a button, clicking another button moves the arm
        ' to it, and a second click on the armed button removes its row. timDeleteTimer disarms it
        ' if no second click comes.
        If DeleteTarget Is Nothing Then
            ' Changing from Delete to Confirm Mode.
            Button.Text = "Confirm?"
            DeleteTarget = Button
            timDeleteTimer.Start()
        ElseIf Not DeleteTarget Is Button Then
            ' Switching Delete targets, previous
            ' Delete target goes back to Delete Mode.
            DeleteTarget.Text = "Delete"
            Button.Text = "Confirm?"
            DeleteTarget = Button
            timDeleteTimer.Start()
        ElseIf DeleteTarget Is Button Then
            ' Confirm Mode clicked before the
            ' Timer ticks. "Delete" this button.
            RemoveHandler Button.Click, AddressOf btnGenericDelete_Click
            ' The button's parent panel is the whole list row, so removing it from its container
            ' drops the entry from the UI list.
            Button.Parent.Parent.Controls.Remove(Button.Parent)
            DeleteTarget = Nothing
        End If
    End Sub

    Private Sub timDeleteTimer_Tick(sender As Object, e As EventArgs) Handles timDeleteTimer.Tick
        ' The Confirm mode times out when the timer ticks if 
        ' 'Confirm' button is not clicked. Reset 
        ' 'Confirm' button back to 'Delete' and 
        ' 'DeleteTarget' variable to 'Nothing'.
        DeleteTarget.Text = "Delete"
        DeleteTarget = Nothing
        timDeleteTimer.Stop()
    End Sub

    Private Sub btnSpellAdd_Click(sender As Object, e As EventArgs) Handles btnSpellAdd.Click
        ' Check if a NPC as been selected (error trap).
        If cboNPCs.SelectedIndex = -1 Then ShowErrorBalloon("No NPC selected.", cboNPCs, 1500) : Exit Sub
        ' Check if a Spell as been selected (error trap).
        If cboSpellList.SelectedIndex = -1 Then ShowErrorBalloon("No spell selected.", cboSpellList, 1500) : Exit Sub
        ' Check if the selected Spell in the List Box already exist in the internal NPC internal list (error trap).
        Dim i As Integer
        For i = 0 To flpSpells.Controls.Count - 1
            If TypeOf flpSpells.Controls(i) Is Panel Then
                If flpSpells.Controls(i).Controls(0).Text = cboSpellList.SelectedItem Then
                    ShowErrorBalloon("Duplicate spell selected.", cboSpellList, 1500)
                    Exit Sub
                End If
            End If
        Next
        ' Add new Spell to UI and Internal List.
        AddSpell(cboSpellList.SelectedItem)
    End Sub

    Private Sub btnInventoryAdd_Click(sender As Object, e As EventArgs) Handles btnInventoryAdd.Click
        ' Check if a NPC as been selected (error trap).
        If cboNPCs.SelectedIndex = -1 Then ShowErrorBalloon("No NPC selected.", cboNPCs, 1500) : Exit Sub
        ' Check if a Item as been selected (error trap).
        If cboInventoryList.SelectedIndex = -1 Then ShowErrorBalloon("No item selected.", cboInventoryList, 1500) : Exit Sub
        ' Check if a Item Amount is selected (error trap).
        If nudInventoryCount.Value < 1 Then ShowErrorBalloon("Zero quantity selected.", nudInventoryCount, 1500) : Exit Sub
        ' Check if the selected Item in the List Box already exist in the internal NPC internal list (error trap).
        Dim i As Integer
        For i = 0 To flpInventory.Controls.Count - 1
            If TypeOf flpInventory.Controls(i) Is Panel Then
                If flpInventory.Controls(i).Controls(0).Text = cboInventoryList.SelectedItem Then
                    ShowErrorBalloon("Duplicate item selected.", cboInventoryList, 1500)
                    Exit Sub
                End If
            End If
        Next
        ' Add new Item to UI and Internal List.
        AddInventory(cboInventoryList.SelectedItem, CUInt(nudInventoryCount.Value))
    End Sub

    Private Sub btnAIPackAdd_Click(sender As Object, e As EventArgs) Handles btnAIPackAdd.Click
        ' Check if a NPC as been selected (error trap).
        If cboNPCs.SelectedIndex = -1 Then ShowErrorBalloon("No NPC selected.", cboNPCs, 1500) : Exit Sub
        ' Check if an AI Package as been selected (error trap).
        If cboAIPackList.SelectedIndex = -1 Then ShowErrorBalloon("No AI Package selected.", cboAIPackList, 1500) : Exit Sub
        ' Check if the selected AI Package in the List Box already exist in the NPC internal list (error trap).
        Dim i As Integer
        For i = 0 To flpAIPacks.Controls.Count - 1
            If TypeOf flpAIPacks.Controls(i) Is Panel Then
                If flpAIPacks.Controls(i).Controls(0).Text = cboAIPackList.SelectedItem Then
                    ShowErrorBalloon("Duplicate AIPack selected.", cboAIPackList, 1500)
                    Exit Sub
                End If
            End If
        Next
        ' Add new AIPack to UI and Internal List.
        AddAIPack(cboAIPackList.SelectedItem)
    End Sub

    Private Sub btnCreateMod_Click(sender As Object, e As EventArgs) Handles btnCreateMod.Click
        ' Check if a NPC as been selected (error trap).
        If cboNPCs.SelectedIndex = -1 Then ShowErrorBalloon("No NPC selected.", cboNPCs, 1500) : Exit Sub

        ' Index 0 counts as "nothing chosen", as does -1. The check applies only when the list
        ' offers more than that one entry.
        If cboAHair.SelectedIndex < 1 And cboAHair.Items.Count > 1 Then
            tbcNPCDetails.SelectedTab = tbpAppearance
            tbcAppearance.SelectedTab = tbpHairs
            ShowErrorBalloon("No Hair selected.", cboAHair, 1500)
            Exit Sub
        End If

        ' The same rule as hair. Index 0 or -1 counts as no eye colour when other choices exist.
        If cboAEyesColor.SelectedIndex < 1 And cboAEyesColor.Items.Count > 1 Then
            tbcNPCDetails.SelectedTab = tbpAppearance
            tbcAppearance.SelectedTab = tbpParts
            ShowErrorBalloon("No Eyes Color selected.", cboAEyesColor, 1500)
            Exit Sub
        End If

        ' Once the required selections are checked, Generate NPC
        Dim Record As clsTES5Mod.clsRecord = GetEditedNPCRecord()
        ' A Nothing result means no face mesh needs writing, and only the .esp is saved.
        Dim Nif As clsNif = GetEditedNPCNif()

        ' Ask in which file to save the NPC.
        For i As Integer = 0 To Record.Fields.Count - 1
            If Record.Fields(i).FieldType = "EDID" Then
                ' The save dialog proposes the NPC's EDID as the file name.
                sfdSave.FileName = Record.Fields(i).Data & ".esp"
                Exit For
            End If
        Next

        If sfdSave.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Not Nif Is Nothing Then

                Dim NifFile As New clsNifFile

                Dim FileDir As String
                ' The face mesh goes under a fixed folder tree beside the chosen .esp. It is named
                ' by the record ID as eight lowercase hex digits, so ID &H1A2B becomes
                ' "00001a2b.nif".
                FileDir = sfdSave.FileName.Remove(sfdSave.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\meshes\actors\character\facegendata\facegeom\skyrim.esm\"
                IO.Directory.CreateDirectory(FileDir)

                NifFile.WriteNif(Nif, FileDir & Record.ID.ToString("x8") & ".nif")
            End If

            Dim esp As New clsTES5ModFile

            ' FileMode.Create truncates an existing file. The dialog's OverwritePrompt asked the
            ' user first.
            esp.TES5ModStream = New IO.FileStream(sfdSave.FileName, IO.FileMode.Create)
            esp.WriteESPFile(Record)
            esp.TES5ModStream.Close()

            If Nif Is Nothing Then
                MessageBox.Show(".esp File Created.")
            Else
                MessageBox.Show("Files Created." & vbCrLf & vbCrLf & _
                                "Remember to include related mesh file in" & vbCrLf & _
                                "'meshes' folder when applying the mod.")
            End If
        End If
    End Sub

    Private Sub ComboBoxFix(sender As Object, e As EventArgs) Handles cboNPCs.TextChanged, cboFactionList.TextChanged, cboInfoSleepingOutfit.TextChanged, _
                                                                      cboInfoDefaultOutfit.TextChanged, cboInfoCrimeFaction.TextChanged, cboInfoCombatStyle.TextChanged, _
                                                                      cboInfoVoice.TextChanged, cboInfoClass.TextChanged, cboInfoAssistance.TextChanged, _
                                                                      cboInfoMood.TextChanged, cboInfoAggression.TextChanged, cboInfoMorality.TextChanged, _
                                                                      cboInfoConfidence.TextChanged, cboInventoryList.TextChanged, cboSpellList.TextChanged, _
                                                                      cboAIPackList.TextChanged, cboAHair.TextChanged, cboAHairColor.TextChanged, cboABrows.TextChanged, _
                                                                      cboAEyesColor.TextChanged, cboAFacialHair.TextChanged, cboARace.TextChanged, cboAMarks.TextChanged, _
                                                                      cboAComplexion.TextChanged, cboAHead.TextChanged
        ' This is a failsave in case of the "ComboBox dead corner" glitch.
        ' Anytime a combo box text is changed, this will force the combobox
        ' to close its drop-down list, allowing it to leave its "dead corner".
        sender.DroppedDown = False
    End Sub
#End Region

End Class

Imports System.ComponentModel

Partial Public Class frmMain
    Inherits Form

#Region "GUI Utilitites"
    Private Sub EnableAppearanceControls()
        ' Control Box: Appearance General
        cboAGender.Enabled = True
        nudAWeight.Enabled = True
        cboAHead.Enabled = True
        cboAComplexion.Enabled = True
        cboAMarks.Enabled = True
        tkbAVampire.Enabled = True

        ' Control Box: Hair Modifications
        chkAHairE.Enabled = True
        chkAHairColorE.Enabled = True
        cboAHair.Enabled = True
        cboAHairColor.Enabled = True
        tkbARed.Enabled = True
        tkbAGreen.Enabled = True
        tkbABlue.Enabled = True
        ' SelectedItem is compared as a string. With no gender selected the test is false, so the
        ' facial hair controls stay disabled. Call this after the gender has been set.
        If cboAGender.SelectedItem = "Male" Then
            chkAFacialHairE.Enabled = True
            cboAFacialHair.Enabled = True
        Else
            chkAFacialHairE.Enabled = False
            cboAFacialHair.Enabled = False
        End If

        ' Control Box: Eye Modifications
        cboAEyes.Enabled = True
        cboAEyesColor.Enabled = True
        tkbAEyesUpDown.Enabled = True
        tkbAEyesInOut.Enabled = True
        tkbAEyesForwardBack.Enabled = True

        ' Control Box: Brow Modifications
        cboABrows.Enabled = True
        tkbABrowsUpDown.Enabled = True
        tkbABrowsInOut.Enabled = True
        tkbABrowsForwardBack.Enabled = True

        ' Control Box: Lip Modifications
        cboALips.Enabled = True
        tkbALipsUpDown.Enabled = True
        tkbALipsInOut.Enabled = True

        ' Control Box: Cheek Modifications
        tkbACheeksUpDown.Enabled = True
        tkbACheeksInOut.Enabled = True

        ' Control Box: Nose Modifications
        cboANose.Enabled = True
        tkbANoseUpDown.Enabled = True
        tkbANoseLongShort.Enabled = True

        ' Control Box: Chin Modifications
        tkbAChinUpDown.Enabled = True
        tkbAChinWideThin.Enabled = True
        tkbAOverbiteUnderbite.Enabled = True

        ' Control Box: Jaw Modifications
        tkbAJawUpDown.Enabled = True
        tkbAJawNarrowWide.Enabled = True
        tkbAJawForwardBack.Enabled = True
    End Sub

    Private Sub ClearMutableAppearanceInputUIs()
        ' Control Box: Hair Modifications
        cboAHead.SelectedIndex = -1
        cboAHead.Items.Clear()
        cboAComplexion.SelectedIndex = -1
        cboAComplexion.Items.Clear()
        cboAMarks.SelectedIndex = -1
        cboAMarks.Items.Clear()
        chkAHairE.Checked = False
        chkAHairE.Text = "Hair: (Default)"
        cboAHair.SelectedIndex = -1
        cboAHair.Items.Clear()
        ' This stays hidden while the hair checkbox is unchecked and is shown again only by the
        ' hair flag in ClearCustomizationInputUIs.
        tlpHairsFix.Visible = False
        chkAHairColorE.Checked = False
        chkAHairColorE.Text = "Hair Color: (Default)"
        ' Default hair color layout: combo box shown, track bars hidden.
        tkbARed.Visible = False
        tkbAGreen.Visible = False
        tkbABlue.Visible = False
        cboAHairColor.Visible = True
        cboAHairColor.SelectedIndex = -1
        cboAHairColor.Items.Clear()
        chkAFacialHairE.Checked = False
        chkAFacialHairE.Text = "Facial Hair: (Default)"
        cboAFacialHair.SelectedIndex = -1
        cboAFacialHair.Items.Clear()

        ' Control Box: Eye Modifications
        cboAEyes.SelectedIndex = -1
        cboAEyes.Items.Clear()
        cboAEyesColor.SelectedIndex = -1
        cboAEyesColor.Items.Clear()

        ' Control Box: Brow Modifications
        cboABrows.SelectedIndex = -1
        cboABrows.Items.Clear()

        ' Control Box: Lip Modifications
        cboALips.SelectedIndex = -1
        cboALips.Items.Clear()

        ' Control Box: Nose Modifications
        cboANose.SelectedIndex = -1
        cboANose.Items.Clear()
    End Sub

    Private Sub ClearMutableInputUIs()
        ' CLEAR MUTABLE ITEMS: These items are generated based on the data in the NPC record and can't be fetched from a constant source like the SIMDefaults. They are defined elsewhere for each NPC.

        ' Contol Box: Factions
        flpFactions.Controls.Clear()

        ' Control Box: Inventory
        flpInventory.Controls.Clear()

        ' Control Box: Spells
        flpSpells.Controls.Clear()

        ' Control Box: AI Packages
        flpAIPacks.Controls.Clear()

        ' Control Box: Appearance
        ClearMutableAppearanceInputUIs()
    End Sub

    Private Sub ClearCustomizationInputUIs()
        ' Reads the first four bytes of CurrentNPCCustomizations as a flag word, in the platform's
        ' byte order, so the array must hold at least four bytes. Bit value 4 marks the hair as
        ' custom, 8 the facial hair and 64 the hair color. This routine only switches controls
        ' into their custom state and never back, so ClearMutableAppearanceInputUIs must run first
        ' to put everything in its default state.
        If (BitConverter.ToUInt32(CurrentNPCCustomizations, 0) And 4UL) <> 0 Then
            chkAHairE.Checked = True
            chkAHairE.Text = "Hair: (Custom)"
            tlpHairsFix.Visible = True
        End If
        If (BitConverter.ToUInt32(CurrentNPCCustomizations, 0) And 8UL) <> 0 Then
            ' This is set from the flag alone, even when the gender check has disabled the facial
            ' hair controls.
            chkAFacialHairE.Checked = True
            chkAFacialHairE.Text = "Facial Hair: (Custom)"
        End If
        If (BitConverter.ToUInt32(CurrentNPCCustomizations, 0) And 64UL) <> 0 Then
            ' A custom hair color is edited on the red, green and blue track bars, so the color
            ' combo box is hidden. This is the reverse of the default layout set when the
            ' appearance inputs are cleared.
            chkAHairColorE.Checked = True
            chkAHairColorE.Text = "Hair Color: (Custom)"
            tkbARed.Visible = True
            tkbAGreen.Visible = True
            tkbABlue.Visible = True
            cboAHairColor.Visible = False
        End If
    End Sub

#End Region


#Region "GUI Resets"
    Private Sub ResetOptionalAppearanceInputUIs()
        ' Control Box: Appearance General
        cboAComplexion.SelectedIndex = 0
        cboAMarks.SelectedIndex = 0
        ' Setting a track bar Value to 0 throws unless 0 lies within its Minimum to Maximum range.
        ' The same applies to the NumericUpDown resets.
        tkbAVampire.Value = 0

        ' Control Box: Hair Modifications
        cboAHair.SelectedIndex = 0
        cboAHairColor.SelectedIndex = 0
        cboAFacialHair.SelectedIndex = 0

        ' Control Box: Eye Modifications
        cboAEyes.SelectedIndex = 0
        cboAEyesColor.SelectedIndex = 0
        tkbAEyesUpDown.Value = 0
        tkbAEyesInOut.Value = 0
        tkbAEyesForwardBack.Value = 0

        ' Control Box: Brow Modifications
        cboABrows.SelectedIndex = 0
        tkbABrowsUpDown.Value = 0
        tkbABrowsInOut.Value = 0
        tkbABrowsForwardBack.Value = 0

        ' Control Box: Lip Modifications
        cboALips.SelectedIndex = 0
        tkbALipsUpDown.Value = 0
        tkbALipsInOut.Value = 0
        tkbAOverbiteUnderbite.Value = 0

        ' Control Box: Cheek Modifications
        tkbACheeksUpDown.Value = 0
        tkbACheeksInOut.Value = 0

        ' Control Box: Nose Modifications
        cboANose.SelectedIndex = 0
        tkbANoseUpDown.Value = 0
        tkbANoseLongShort.Value = 0

        ' Control Box: Chin Modifications
        tkbAChinUpDown.Value = 0
        tkbAChinWideThin.Value = 0

        ' Control Box: Jaw Modifications
        tkbAJawUpDown.Value = 0
        tkbAJawForwardBack.Value = 0
        tkbAJawNarrowWide.Value = 0
    End Sub

    Private Sub ResetOptionalInputUIs()
        ' RESET CONSTANT INPUT UIS:  This UI is made of up data that relies on extant, external records. This data doesn't need to be mutable becaues it doesn't change between NPCs. There is no reason to clear and then reload the same contants for each NPC. We just need to reset them to their defaults and they are ready to use for a new NPC selection.

        ' Control Box: Voice Info
        cboInfoVoice.SelectedIndex = 0

        ' Control Box: Combat Style
        cboInfoCombatStyle.SelectedIndex = 0

        ' Control Box: Crime Faction and Outfits
        cboInfoCrimeFaction.SelectedIndex = 0
        cboInfoDefaultOutfit.SelectedIndex = 0
        cboInfoSleepingOutfit.SelectedIndex = 0

        ' Control Box: Factions
        cboFactionList.SelectedIndex = -1
        nudFactionRank.Value = 0

        ' Control Box: Inventory
        cboInventoryList.SelectedIndex = -1
        nudInventoryCount.Value = 0

        ' Control Box: Spells
        cboSpellList.SelectedIndex = -1

        ' Control Box: AI Packages
        cboAIPackList.SelectedIndex = -1

        ' Control Box: Appearance
        ResetOptionalAppearanceInputUIs()
    End Sub

    ''' <summary>
    ''' Appends to cboNPCs without clearing it, so a second call lists every NPC twice.
    ''' </summary>
    Private Sub PopulateNPCsFromRecords()
        Dim FullName, EditorID As String

        ' Add all the NPC names and Editor IDs to the selection combo box.
        For x As Integer = 0 To NPCs.Count - 1
            ' Reset all the entry information for reuse.
            FullName = ""
            EditorID = ""

            ' A record is listed only if it has both a non-empty FULL field and a non-empty EDID
            ' field. Records missing either are skipped with no entry.
            For y As Integer = 0 To NPCs(x).Fields.Count - 1
                ' Get the full name of the NPC if it has one.
                If NPCs(x).Fields(y).FieldType = "FULL" Then
                    ' A later FULL field seen before the EDID overwrites an earlier one.
                    FullName = GetString(NPCs(x).Fields(y).Data)
                ElseIf NPCs(x).Fields(y).FieldType = "EDID" Then
                    ' Get the Editor ID of the NPC.
                    EditorID = NPCs(x).Fields(y).Data
                End If
                If FullName <> "" And EditorID <> "" Then
                    ' Once you have all the information you need (whenever that is), add it and exit.
                    cboNPCs.Items.Add(FullName & " [" & EditorID & "]")
                    Exit For
                End If
            Next
        Next

        ' Sorting reorders the items by their display text, so a combo box index no longer matches
        ' the index into NPCs. Entries must be matched back to records by their text.
        cboNPCs.Sorted = True
    End Sub

#End Region

End Class

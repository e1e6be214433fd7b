' Builds the rows of the faction, spell, AI package and inventory lists, and keeps the appearance
' editor and its 3D preview in step with the selected NPC and the edited appearance controls.
' Selecting an NPC calls SetCurrentNPCRecord, which stores race, gender and customization bytes in
' shared fields. The inputs are then rebuilt with appearance events switched off, the head model
' is updated, and the preview is shown or hidden. Each appearance control recomputes a structure
' or the morphs, then asks gdcPreviewPanel.CurrentModel to refresh the matching part. Mouse drags
' rotate the preview's world matrix, and the file-dialog helpers prepare the shared ofdLoad and
' show the load panel.
Imports System.IO
Imports Microsoft.Xna.Framework.Graphics
Imports Ionic.Zlib
Imports Microsoft.Xna.Framework

Partial Public Class frmMain
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Creates a faction row and fills it from FACTs by matching ID. The label shows the name and the
  ''' ID as eight hex digits, so ID &amp;H13 gives "Name [00000013]". The row expects its label at
  ''' Controls(0) and its spinner at Controls(1). The row is added even when no entry matches, and
  ''' in that case the label and rank are left as GetNewUIFactionRow made them.
  ''' </summary>
  Public Sub AddFaction(ByVal ID As UInteger, ByVal Rank As Byte)
    Dim FactionRow As Panel
    Dim FactionRowControls As Control.ControlCollection
    Dim FactionLabel As Label
    Dim FactionRankSpinner As NumericUpDown

    FactionRow = GetNewUIFactionRow()
    FactionRowControls = FactionRow.Controls
    FactionLabel = FactionRowControls(0)
    FactionRankSpinner = FactionRowControls(1)

    ' The loop does not stop at the first match, so if several entries share an ID, the last one
    ' sets the label and the rank.
    For I = 0 To FACTs.Count - 1
      If ID = FACTs(I).ID Then
        FactionLabel.Text = FACTs(I).Value & " [" & Format(FACTs(I).ID, "X8") & "]"
        FactionRankSpinner.Value = Rank
      End If
    Next

    flpFactions.Controls.Add(FactionRow)
  End Sub

  ''' <summary>
  ''' Takes label text that is already formatted and sets the rank without any lookup, so the
  ''' spinner is always assigned here.
  ''' </summary>
  Public Sub AddFaction(ByVal SelectedItem As String, ByVal Rank As Byte)
    Dim FactionRow As Panel
    Dim FactionRowControls As Control.ControlCollection
    Dim FactionLabel As Label
    Dim FactionRankSpinner As NumericUpDown

    FactionRow = GetNewUIFactionRow()
    FactionRowControls = FactionRow.Controls
    FactionLabel = FactionRowControls(0)
    FactionRankSpinner = FactionRowControls(1)

    FactionLabel.Text = SelectedItem
    FactionRankSpinner.Value = Rank
    flpFactions.Controls.Add(FactionRow)
  End Sub

  ''' <summary>
  ''' Same lookup pattern as AddFaction, but the label gets only the name with no hex ID suffix, and
  ''' an unmatched ID still adds an empty row.
  ''' </summary>
  Public Sub AddSpell(ByVal ID As UInteger)
    Dim SpellRow As Panel
    Dim SpellRowControls As Control.ControlCollection
    Dim SpellNameLabel As Label

    SpellRow = GetNewUISpellRow()
    SpellRowControls = SpellRow.Controls
    SpellNameLabel = SpellRowControls(0)

    For I = 0 To SPELs.Count - 1
      If ID = SPELs(I).ID Then
        SpellNameLabel.Text = SPELs(I).Value
      End If
    Next
    flpSpells.Controls.Add(SpellRow)
  End Sub

  ''' <summary>
  ''' Uses the given text as the spell label directly.
  ''' </summary>
  Public Sub AddSpell(ByVal SelectedItem As String)
    Dim SpellRow As Panel
    Dim SpellRowControls As Control.ControlCollection
    Dim SpellNameLabel As Label

    SpellRow = GetNewUISpellRow()
    SpellRowControls = SpellRow.Controls
    SpellNameLabel = SpellRowControls(0)

    SpellNameLabel.Text = SelectedItem
    flpSpells.Controls.Add(SpellRow)
  End Sub

  ''' <summary>
  ''' Looks up the AI package name in PACKs by ID. As with spells, the label carries no hex ID, and
  ''' an unmatched ID still adds the row.
  ''' </summary>
  Public Sub AddAIPack(ByVal ID As UInteger)
    Dim PackageRow As Panel
    Dim PackageRowControls As Control.ControlCollection
    Dim PackageLabel As Label

    PackageRow = GetNewUIAIPackRow()
    PackageRowControls = PackageRow.Controls
    PackageLabel = PackageRowControls(0)

    For I = 0 To PACKs.Count - 1
      If ID = PACKs(I).ID Then
        PackageLabel.Text = PACKs(I).Value
      End If
    Next

    flpAIPacks.Controls.Add(PackageRow)
  End Sub

  ''' <summary>
  ''' Uses the given text as the package label directly.
  ''' </summary>
  Public Sub AddAIPack(ByVal SelectedItem As String)
    Dim PackageRow As Panel
    Dim PackageRowControls As Control.ControlCollection
    Dim PackageLabel As Label

    PackageRow = GetNewUIAIPackRow()
    PackageRowControls = PackageRow.Controls
    PackageLabel = PackageRowControls(0)

    PackageLabel.Text = SelectedItem

    flpAIPacks.Controls.Add(PackageRow)
  End Sub

  ''' <summary>
  ''' Looks up the item in ITEMs and shows "Name [XXXXXXXX]", setting the count only on a match.
  ''' Assigning a count outside the spinner's Minimum and Maximum makes NumericUpDown throw
  ''' ArgumentOutOfRangeException.
  ''' </summary>
  Public Sub AddInventory(ByVal ID As UInteger, ByVal ItemCount As UInteger)
    Dim InventoryRow As Panel
    Dim InventoryRowControls As Control.ControlCollection
    Dim InventoryItemLabel As Label
    Dim InventoryItemCount As NumericUpDown

    InventoryRow = GetNewUIInventoryRow()
    InventoryRowControls = InventoryRow.Controls
    InventoryItemLabel = InventoryRowControls(0)
    InventoryItemCount = InventoryRowControls(1)

    For I = 0 To ITEMs.Count - 1
      If ID = ITEMs(I).ID Then
        InventoryItemLabel.Text = ITEMs(I).Value & " [" & Format(ITEMs(I).ID, "X8") & "]"
        InventoryItemCount.Value = ItemCount
      End If
    Next

    flpInventory.Controls.Add(InventoryRow)
  End Sub

  ''' <summary>
  ''' Sets the label text and the count without a lookup. The same spinner range rule applies to
  ''' ItemCount.
  ''' </summary>
  Public Sub AddInventory(ByVal SelectedItem As String, ByVal ItemCount As UInteger)
    Dim InventoryRow As Panel
    Dim InventoryRowControls As Control.ControlCollection
    Dim InventoryItemLabel As Label
    Dim InventoryItemCount As NumericUpDown

    InventoryRow = GetNewUIInventoryRow()
    InventoryRowControls = InventoryRow.Controls
    InventoryItemLabel = InventoryRowControls(0)
    InventoryItemCount = InventoryRowControls(1)

    InventoryItemLabel.Text = SelectedItem
    InventoryItemCount.Value = ItemCount

    flpInventory.Controls.Add(InventoryRow)
  End Sub

  Private Sub cboNPCs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNPCs.SelectedIndexChanged
    ' SelectedIndex -1 means no NPC is selected. The details tab is disabled, the preview timer
    ' stops, the placeholder picture appears, and the handler returns before any record lookup.
    If cboNPCs.SelectedIndex > -1 Then
      tbcNPCDetails.Enabled = True
    Else
      tbcNPCDetails.Enabled = False
      timPreviewDraw.Stop()
      picNoPreview.Show()
      Exit Sub
    End If

    ' IsExternal chooses where the record comes from. Either way, SetCurrentNPCRecord does nothing
    ' when the lookup returns Nothing, so the previous NPC's state stays current.
    If IsExternal Then
      SetCurrentNPCRecord(GetExternalNPCRecord(GetEDID(cboNPCs.SelectedItem)))
    Else
      SetCurrentNPCRecord(GetNPCRecord(GetEDID(cboNPCs.SelectedItem)))
    End If

    ' Appearance events are switched off first, so clearing and repopulating the inputs does not
    ' fire the per-control handlers against a half-built model. They are switched back on at the
    ' end on both branches.
    DisableAppearanceControlsEvents()
    DisableAppearanceControls()
    ClearMutableInputUIs()
    ClearCustomizationInputUIs()
    ' Uses the race and gender just stored by SetCurrentNPCRecord, not the combo values, so
    ' SetCurrentNPCRecord must run before this step.
    PopulateMutableAppearanceInputUIs(CurrentNPCRace, CurrentNPCGender)
    ResetOptionalInputUIs()
    SetCurrentNPCInputUIs()

    ' Tested after SetCurrentNPCInputUIs, so it reads the race combo as set from the record.
    If IsAppearanceEditableRace(cboARace.SelectedItem) Then
      If IsExternal Then
        UpdateHeadExternal()
        ' For external records, when bit &H40 of the first four customization bytes is set, the
        ' color sliders are seeded from the model's hair color. Each component is multiplied by
        ' 128 and rounded, so R = 0.5 gives 64. The eight-zero default from SetCurrentNPCRecord
        ' keeps this four-byte read in range.
        If (BitConverter.ToUInt32(CurrentNPCCustomizations, 0) And &H40) <> 0 Then
          tkbARed.Value = System.Math.Round(gdcPreviewPanel.CurrentModel.ModelStructure.HairColor.R * 128)
          tkbAGreen.Value = System.Math.Round(gdcPreviewPanel.CurrentModel.ModelStructure.HairColor.G * 128)
          tkbABlue.Value = System.Math.Round(gdcPreviewPanel.CurrentModel.ModelStructure.HairColor.B * 128)
        End If
      ElseIf cboAHead.SelectedIndex < 0 Or cboAHead.SelectedItem = cboNPCs.SelectedItem Then
        UpdateHead(CurrentNPCRecord.ID, False)
      Else
        UpdateHead(GetNPCRecord(GetEDID(cboAHead.SelectedItem)).ID, False)
      End If
      EnableAppearanceControls()

      ' UpdateHead may leave no model, so the preview is shown only when one exists.
      If gdcPreviewPanel.CurrentModel Is Nothing Then
        HidePreview()
      Else
        ShowPreview()
      End If
    Else
      HidePreview()
      DisableAppearanceControls()
    End If
    EnableAppearanceControlsEvents()
  End Sub

  ''' <summary>
  ''' A race change rebuilds the race- and gender-dependent lists and resets the head to index 0,
  ''' the defaults. Events are off at that moment, so cboAHead's handler does not run, and its
  ''' index-0 work is repeated inline below.
  ''' </summary>
  Private Sub cboARace_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboARace.SelectedIndexChanged
    DisableAppearanceControlsEvents()
    ClearMutableAppearanceInputUIs()
    ClearCustomizationInputUIs()
    PopulateMutableAppearanceInputUIs(cboARace.SelectedItem, cboAGender.SelectedItem)
    ResetOptionalAppearanceInputUIs()

    If IsAppearanceEditableRace(cboARace.SelectedItem) Then
      SetDefaultAppearanceInputUIs()
      cboAHead.SelectedIndex = 0
      ' Passes texture slot 6 of the current head's shader, or Nothing when there is no model yet.
      ' The head, hair, eye color and hair color structures are then rebuilt before UpdateAll
      ' refreshes the whole model.
      UpdateHeadStructure(If(gdcPreviewPanel.CurrentModel Is Nothing, Nothing, gdcPreviewPanel.CurrentModel.ModelStructure.HeadStructure.ShaderTexture.Textures(6)))
      UpdateHairStructure()
      UpdateEyesColorStructure()
      UpdateHairColorStructure()
      EnableAppearanceControls()
      If gdcPreviewPanel.CurrentModel Is Nothing Then
        HidePreview()
      Else
        gdcPreviewPanel.CurrentModel.UpdateAll()
        ShowPreview()
      End If
    Else
      DisableAppearanceControls()
      HidePreview()
    End If
    EnableAppearanceControlsEvents()
  End Sub

  ''' <summary>
  ''' Follows exactly the same steps as the race handler. A change to one should be mirrored in the
  ''' other.
  ''' </summary>
  Private Sub cboAGender_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAGender.SelectedIndexChanged
    DisableAppearanceControlsEvents()
    ClearMutableAppearanceInputUIs()
    ClearCustomizationInputUIs()
    PopulateMutableAppearanceInputUIs(cboARace.SelectedItem, cboAGender.SelectedItem)
    ResetOptionalAppearanceInputUIs()

    If IsAppearanceEditableRace(cboARace.SelectedItem) Then
      SetDefaultAppearanceInputUIs()
      cboAHead.SelectedIndex = 0
      UpdateHeadStructure(If(gdcPreviewPanel.CurrentModel Is Nothing, Nothing, gdcPreviewPanel.CurrentModel.ModelStructure.HeadStructure.ShaderTexture.Textures(6)))
      UpdateHairStructure()
      UpdateEyesColorStructure()
      UpdateHairColorStructure()
      EnableAppearanceControls()
      If gdcPreviewPanel.CurrentModel Is Nothing Then
        HidePreview()
      Else
        gdcPreviewPanel.CurrentModel.UpdateAll()
        ShowPreview()
      End If
    Else
      DisableAppearanceControls()
      HidePreview()
    End If
    EnableAppearanceControlsEvents()
  End Sub

  ''' <summary>
  ''' Weight feeds the morph computation, so the morphs are recomputed before the model's vertices
  ''' are refreshed. The slider handlers below follow the same two-step order.
  ''' </summary>
  Private Sub nudAWeight_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudAWeight.ValueChanged
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub cboAHead_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAHead.SelectedIndexChanged
    Dim HeadSourceRecord As clsTES5Mod.clsRecord

    ' Index -1 occurs while the list is cleared or has no selection. Returning early avoids
    ' rebuilding from an empty selection.
    If cboAHead.SelectedIndex = -1 Then
      Exit Sub
    End If

    DisableAppearanceControlsEvents()
    ClearCustomizationInputUIs()
    ResetOptionalAppearanceInputUIs()

    ' Index 0 restores the race defaults, as the race and gender handlers do. Any other index
    ' copies that NPC's appearance into the inputs, then builds the head from its record with True
    ' as the second argument, unlike the NPC-selection path, which passes False.
    If cboAHead.SelectedIndex = 0 Then
      SetDefaultAppearanceInputUIs()
      If gdcPreviewPanel.CurrentModel Is Nothing Then
        UpdateHeadStructure(Nothing)
      Else
        UpdateHeadStructure(gdcPreviewPanel.CurrentModel.ModelStructure.HeadStructure.ShaderTexture.Textures(6))
      End If
      UpdateHairStructure()
      UpdateEyesColorStructure()
      UpdateHairColorStructure()
    Else
      HeadSourceRecord = GetNPCRecord(GetEDID(cboAHead.SelectedItem))
      Call SetAppearanceInputUIs(HeadSourceRecord)
      UpdateHead(HeadSourceRecord.ID, True)
    End If
    EnableAppearanceControls()
    If gdcPreviewPanel.CurrentModel Is Nothing Then
      HidePreview()
    Else
      gdcPreviewPanel.CurrentModel.UpdateAll()
      ShowPreview()
    End If
    EnableAppearanceControlsEvents()
  End Sub

  ''' <summary>
  ''' Complexion changes only the head's appearance, so only UpdateHead is called instead of a full
  ''' UpdateAll.
  ''' </summary>
  Private Sub cboAComplexion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAComplexion.SelectedIndexChanged
    UpdateComplexionStructure()
    gdcPreviewPanel.CurrentModel.UpdateHead()
  End Sub

  ''' <summary>
  ''' Marks have their own structure and their own refresh, separate from the head.
  ''' </summary>
  Private Sub cboAMarks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAMarks.SelectedIndexChanged
    UpdateMarksStructure()
    gdcPreviewPanel.CurrentModel.UpdateMarks()
  End Sub

  Private Sub tkbAVampire_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbAVampire.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  ''' <summary>
  ''' Rebuilds the hair structure from the current inputs, then refreshes only the hair mesh.
  ''' </summary>
  Private Sub cboAHair_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAHair.SelectedIndexChanged
    UpdateHairStructure()
    gdcPreviewPanel.CurrentModel.UpdateHair()
  End Sub

  Private Sub chkAHairE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAHairE.CheckedChanged
    ' The hair handler is detached while the list is cleared and refilled, so the intermediate
    ' index changes do not touch the model. It is reattached before the final selection, so that
    ' selection runs the handler once.
    RemoveHandler cboAHair.SelectedIndexChanged, AddressOf cboAHair_SelectedIndexChanged
    If chkAHairE.Checked Then
      chkAHairE.Text = "Hair: (Custom)"

      tlpHairsFix.Visible = True
    Else
      tlpHairsFix.Visible = False

      chkAHairE.Text = "Hair: (Default)"
    End If

    cboAHair.Items.Clear()
    Call PopulateAHair(cboARace.SelectedItem, cboAGender.SelectedItem)
    AddHandler cboAHair.SelectedIndexChanged, AddressOf cboAHair_SelectedIndexChanged
    ' Selects the first entry after index 0 when there is one, so with three items index 1 is
    ' chosen; with one item, index 0 is kept.
    If cboAHair.Items.Count > 1 Then
      cboAHair.SelectedIndex = 1
    Else
      cboAHair.SelectedIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' Hair color is shared by hair, facial hair and brows, so all three parts are refreshed.
  ''' </summary>
  Private Sub cboAHairColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAHairColor.SelectedIndexChanged
    UpdateHairColorStructure()
    gdcPreviewPanel.CurrentModel.UpdateHair()
    gdcPreviewPanel.CurrentModel.UpdateFacialHair()
    gdcPreviewPanel.CurrentModel.UpdateBrows()
  End Sub

  Private Sub chkAHairColorE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAHairColorE.CheckedChanged
    ' In custom mode the three sliders replace the combo and start from the model's current color
    ' (component × 128, rounded). Their Scroll handlers are detached while the slider values are
    ' seeded.
    If chkAHairColorE.Checked Then
      chkAHairColorE.Text = "Hair Color: (Custom)"

      RemoveHandler tkbARed.Scroll, AddressOf tkbColor_Scroll
      RemoveHandler tkbAGreen.Scroll, AddressOf tkbColor_Scroll
      RemoveHandler tkbABlue.Scroll, AddressOf tkbColor_Scroll

      tkbARed.Value = System.Math.Round(gdcPreviewPanel.CurrentModel.ModelStructure.HairColor.R * 128)
      tkbAGreen.Value = System.Math.Round(gdcPreviewPanel.CurrentModel.ModelStructure.HairColor.G * 128)
      tkbABlue.Value = System.Math.Round(gdcPreviewPanel.CurrentModel.ModelStructure.HairColor.B * 128)

      cboAHairColor.Visible = False
      tkbARed.Visible = True
      tkbAGreen.Visible = True
      tkbABlue.Visible = True

      AddHandler tkbARed.Scroll, AddressOf tkbColor_Scroll
      AddHandler tkbAGreen.Scroll, AddressOf tkbColor_Scroll
      AddHandler tkbABlue.Scroll, AddressOf tkbColor_Scroll
    Else
      ' Leaving custom mode recomputes the color from the combo before the three colored parts are
      ' refreshed, so the slider values stop applying at once.
      UpdateHairColorStructure()

      chkAHairColorE.Text = "Hair Color: (Default)"

      tkbARed.Visible = False
      tkbAGreen.Visible = False
      tkbABlue.Visible = False
      cboAHairColor.Visible = True

      gdcPreviewPanel.CurrentModel.UpdateHair()
      gdcPreviewPanel.CurrentModel.UpdateFacialHair()
      gdcPreviewPanel.CurrentModel.UpdateBrows()
    End If
  End Sub

  ''' <summary>
  ''' Shared by the red, green and blue sliders. Any of them recomputes the whole hair color and
  ''' refreshes every part that uses it.
  ''' </summary>
  Private Sub tkbColor_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbABlue.Scroll, tkbAGreen.Scroll, tkbARed.Scroll
    UpdateHairColorStructure()
    gdcPreviewPanel.CurrentModel.UpdateHair()
    gdcPreviewPanel.CurrentModel.UpdateFacialHair()
    gdcPreviewPanel.CurrentModel.UpdateBrows()
  End Sub

  Private Sub cboAFacialHair_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAFacialHair.SelectedIndexChanged
    UpdateFacialHairStructure()
    gdcPreviewPanel.CurrentModel.UpdateFacialHair()
  End Sub

  Private Sub chkAFacialHairE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAFacialHairE.CheckedChanged
    ' Same detach, refill, reattach and select pattern as the hair checkbox, with index 1
    ' preferred when more than one entry exists. Unlike hair, no extra panel is toggled.
    RemoveHandler cboAFacialHair.SelectedIndexChanged, AddressOf cboAFacialHair_SelectedIndexChanged
    If chkAFacialHairE.Checked Then
      chkAFacialHairE.Text = "Facial Hair: (Custom)"
    Else
      chkAFacialHairE.Text = "Facial Hair: (Default)"
    End If

    cboAFacialHair.Items.Clear()
    Call PopulateAFacialHair(cboARace.SelectedItem, cboAGender.SelectedItem)
    AddHandler cboAFacialHair.SelectedIndexChanged, AddressOf cboAFacialHair_SelectedIndexChanged
    If cboAFacialHair.Items.Count > 1 Then
      cboAFacialHair.SelectedIndex = 1
    Else
      cboAFacialHair.SelectedIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' The eye shape is a morph input, unlike the eye color, so it goes through UpdateMorphs and
  ''' UpdateVertices.
  ''' </summary>
  Private Sub cboAEyes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAEyes.SelectedIndexChanged
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  ''' <summary>
  ''' The eye color goes through its own structure and refreshes only the eyes.
  ''' </summary>
  Private Sub cboAEyesColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAEyesColor.SelectedIndexChanged
    UpdateEyesColorStructure()
    gdcPreviewPanel.CurrentModel.UpdateEyes()
  End Sub

  Private Sub tkbAEyesUpDown_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbAEyesUpDown.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbAEyesInOut_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbAEyesInOut.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbAEyesForwardBack_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbAEyesForwardBack.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  ''' <summary>
  ''' The brow choice is a structure change, while the brow sliders below are morph inputs.
  ''' </summary>
  Private Sub cboABrows_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboABrows.SelectedIndexChanged
    UpdateBrowsStructure()
    gdcPreviewPanel.CurrentModel.UpdateBrows()
  End Sub

  Private Sub tkbABrowsUpDown_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbABrowsUpDown.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbABrowsInOut_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbABrowsInOut.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbABrowsForwardBack_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbABrowsForwardBack.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub cboALips_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboALips.SelectedIndexChanged
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbALipsUpDown_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbALipsUpDown.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbALipsInOut_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbALipsInOut.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbACheeksUpDown_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbACheeksUpDown.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbACheeksInOut_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbACheeksInOut.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub cboANose_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboANose.SelectedIndexChanged
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbANoseUpDown_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbANoseUpDown.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbANoseLongShort_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbANoseLongShort.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbAChinUpDown_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbAChinUpDown.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbAChinWideThin_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbAChinWideThin.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbAOverbiteUnderbite_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbAOverbiteUnderbite.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbAJawUpDown_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbAJawUpDown.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbAJawForwardBack_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbAJawForwardBack.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  Private Sub tkbAJawNarrowWide_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbAJawNarrowWide.Scroll
    UpdateMorphs()
    gdcPreviewPanel.CurrentModel.UpdateVertices()
  End Sub

  ''' <summary>
  ''' Shows the rotate hint for 2000 ms, then removes its own handler so the hint appears only on
  ''' the first mouse entry.
  ''' </summary>
  Private Sub gdcPreviewPanel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdcPreviewPanel.MouseEnter
    ShowHelpBalloon("Click and Drag to Rotate", lblBalloonPlaceholder, 2000)
    RemoveHandler gdcPreviewPanel.MouseEnter, AddressOf gdcPreviewPanel_MouseEnter
  End Sub

  Private Sub gdcPreviewPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdcPreviewPanel.MouseDown
    ' The start is set back by the current rotation, so a new drag goes on from where the last ended.
    If e.Button = Windows.Forms.MouseButtons.Left Then MouseStart = New Point(e.X - gdcPreviewPanel.CurrentRotation.X, e.Y - gdcPreviewPanel.CurrentRotation.Y)
  End Sub

  Private Sub gdcPreviewPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdcPreviewPanel.MouseMove
    ' Rotation changes only while the panel holds the mouse capture, which starts with the button
    ' press. Offsets are clamped to ±300 horizontally and ±80 vertically.
    If gdcPreviewPanel.Capture Then
      gdcPreviewPanel.CurrentRotation.X = System.Math.Max(System.Math.Min(e.X - MouseStart.X, 300), -300)
      gdcPreviewPanel.CurrentRotation.Y = System.Math.Max(System.Math.Min(e.Y - MouseStart.Y, 80), -80)
      ' Halving the clamped offsets gives degrees, so rotation spans ±150° about Z and ±40° about
      ' X. A 100-pixel drag to the right gives 50° about Z. Converting to Point rounds each half
      ' to an integer, so 22.5 becomes 22.
      With New System.Drawing.Point(gdcPreviewPanel.CurrentRotation.X * 0.5, gdcPreviewPanel.CurrentRotation.Y * 0.5)
        ' The world matrix is rebuilt from scratch on every move, with the Z rotation applied
        ' before the X rotation. The vertical angle is negated.
        gdcPreviewPanel.Settings.World = Matrix.CreateRotationZ(MathHelper.ToRadians(.X))
        gdcPreviewPanel.Settings.World *= Matrix.CreateRotationX(MathHelper.ToRadians(-.Y))
      End With
    End If
  End Sub

  Private Sub gdcPreviewPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdcPreviewPanel.MouseUp
    If e.Button = Windows.Forms.MouseButtons.Left Then Capture = False
  End Sub

  ''' <summary>
  ''' Merges the head part's skin and BSkin bones into the model, skipping any bone name already
  ''' present so a shared bone is added once. Bones and BonesName are appended together to keep them
  ''' parallel by index. Each name list must be at least as long as its bone list, and a Nothing
  ''' source does nothing.
  ''' </summary>
  Private Sub UpdateBones(ByVal SourceStructure As clsNPCHeadPartStructure)
    If SourceStructure Is Nothing Then Exit Sub

    For I = 0 To SourceStructure.SkinBones.Count - 1
      If Not gdcPreviewPanel.CurrentModel.ModelStructure.BonesName.Contains(SourceStructure.SkinBonesName(I)) Then
        gdcPreviewPanel.CurrentModel.ModelStructure.Bones.Add(SourceStructure.SkinBones(I))
        gdcPreviewPanel.CurrentModel.ModelStructure.BonesName.Add(SourceStructure.SkinBonesName(I))
      End If
    Next

    For I = 0 To SourceStructure.BSkinBones.Count - 1
      If Not gdcPreviewPanel.CurrentModel.ModelStructure.BonesName.Contains(SourceStructure.BSkinBonesName(I)) Then
        gdcPreviewPanel.CurrentModel.ModelStructure.Bones.Add(SourceStructure.BSkinBones(I))
        gdcPreviewPanel.CurrentModel.ModelStructure.BonesName.Add(SourceStructure.BSkinBonesName(I))
      End If
    Next
  End Sub

  ''' <summary>
  ''' Clears the stored mesh archive path and configures the shared ofdLoad, but does not open it.
  ''' It only swaps the loader picture for the file-load panel and its status text. Each helper sets
  ''' every dialog property it relies on, because the dialog is shared.
  ''' </summary>
  Public Sub ShowMeshFileDialog()
    SkyrimMeshPath = Nothing
    ofdLoad.AutoUpgradeEnabled = True
    ofdLoad.DefaultExt = ".bsa"
    ofdLoad.InitialDirectory = SkyrimInstalledPath & "Data\"
    ofdLoad.Title = "Please select Skyrim - Meshes.bsa file:"
    ofdLoad.Filter = "BSA Files (*.BSA) |*.bsa;*.BSA;*.Bsa"

    lblLoadStatus.Text = "Cannot find Skyrim's meshes file."
    lblLoadMessage.Text = "Please locate the file: Skyrim - Meshes.bsa."

    picLoader.Hide()
    tlpFileLoad.Show()
  End Sub

  ''' <summary>
  ''' Same steps as the mesh helper, for the texture archive path.
  ''' </summary>
  Public Sub ShowTextureFileDialog()
    SkyrimTexturePath = Nothing
    ofdLoad.AutoUpgradeEnabled = True
    ofdLoad.DefaultExt = ".bsa"
    ofdLoad.InitialDirectory = SkyrimInstalledPath & "Data\"
    ofdLoad.Title = "Please select Skyrim - Textures.bsa file:"
    ofdLoad.Filter = "BSA Files (*.BSA) |*.bsa;*.BSA;*.Bsa"

    lblLoadStatus.Text = "Cannot find Skyrim's textures file."
    lblLoadMessage.Text = "Please locate the file: Skyrim - Textures.bsa."

    picLoader.Hide()
    tlpFileLoad.Show()
  End Sub

  ''' <summary>
  ''' The strings file is looked for in the Strings subfolder of the data folder. The message asks
  ''' for the file matching the game's language.
  ''' </summary>
  Public Sub ShowStringFileDialog()
    SkyrimStringsPath = Nothing
    ofdLoad.AutoUpgradeEnabled = True
    ofdLoad.DefaultExt = ".STRINGS"
    ofdLoad.InitialDirectory = SkyrimInstalledPath & "Data\Strings\"
    ofdLoad.Title = "Please select Skyrim's strings file:"
    ofdLoad.Filter = "STRINGS Files (*.STRINGS) |*.STRINGS;*.strings;*.Strings"

    lblLoadStatus.Text = "Cannot find Skyrim's strings file."
    lblLoadMessage.Text = "Please locate the strings file according to your game's language."

    picLoader.Hide()
    tlpFileLoad.Show()
  End Sub

  ''' <summary>
  ''' Starts in the folder given by the caller rather than the install path.
  ''' </summary>
  Public Sub ShowESMFileDialog(ByVal StartLocation As String)
    SkyrimESMPath = Nothing
    ofdLoad.AutoUpgradeEnabled = True
    ofdLoad.DefaultExt = ".esm"
    ofdLoad.InitialDirectory = StartLocation
    ofdLoad.Title = "Please select Skyrim.esm file:"
    ofdLoad.Filter = "ESM Files (*.esm) |*.ESM;*.esm;*.Esm"

    lblLoadStatus.Text = "Cannot find Skyrim's data file."
    lblLoadMessage.Text = "Please locate the file: Skyrim.esm."

    picLoader.Hide()
    tlpFileLoad.Show()
  End Sub

  ''' <summary>
  ''' Only configures the dialog for plugin files. It clears no stored path and shows no panel.
  ''' </summary>
  Public Sub SetESPFileDialog()
    ofdLoad.AutoUpgradeEnabled = True
    ofdLoad.DefaultExt = ".esp"
    ofdLoad.InitialDirectory = SkyrimInstalledPath & "Data"
    ofdLoad.Title = "Please select an .esp file:"
    ofdLoad.Filter = "ESP Files (*.esp) |*.ESP;*.esp;*.Esp"
  End Sub

  ''' <summary>
  ''' Scans the record's fields once. RNAM gives the race through a lookup in RACEs, bit 0 of ACBS's
  ''' first 32-bit value gives the gender (1 means Female, 0 means Male), and PCUS gives the raw
  ''' customization bytes. A Nothing record leaves all current state unchanged. The four current
  ''' fields are assigned together at the end.
  ''' </summary>
  Public Sub SetCurrentNPCRecord(ByVal NPCRecord As clsTES5Mod.clsRecord)
    Dim NewGender As String = Nothing
    Dim NewRace As String = Nothing
    Dim NewPCUS() As Byte = Nothing

    If NPCRecord Is Nothing Then Exit Sub

    For I = 0 To NPCRecord.Fields.Count - 1
      Select Case NPCRecord.Fields(I).FieldType
        Case "RNAM"
          NewRace = GetValue(RACEs, NPCRecord.Fields(I).Data)
        Case "ACBS"
          If (BitConverter.ToInt32(NPCRecord.Fields(I).Data, 0) And 1) = 1 Then
            NewGender = "Female"
          Else
            NewGender = "Male"
          End If
        Case "PCUS"
          NewPCUS = NPCRecord.Fields(I).Data
      End Select
      ' Stops scanning once all three values are found. A field that appears again later is then
      ' ignored.
      If Not NewGender Is Nothing And Not NewRace Is Nothing And Not NewPCUS Is Nothing Then
        Exit For
      End If
    Next

    ' A record without PCUS gets eight zero bytes, so later reads of its first four bytes stay in
    ' range and find no bits set. A missing RNAM or ACBS leaves the race or gender as Nothing.
    If NewPCUS Is Nothing Then
      NewPCUS = {0, 0, 0, 0, 0, 0, 0, 0}
    End If
    CurrentNPCRecord = NPCRecord
    CurrentNPCRace = NewRace
    CurrentNPCGender = NewGender
    CurrentNPCCustomizations = NewPCUS
  End Sub
End Class

' Loads the currently selected NPC record into the form's editing controls. It first sets race,
' gender, head and one trackbar from values the form already holds (CurrentNPCRace,
' CurrentNPCGender, CurrentNPCCustomizations). It then walks the subrecord fields of
' CurrentNPCRecord in order and dispatches on each field's four-character type to fill name,
' skills, stats, AI data, appearance and face sliders, or to pass repeated entries to AddFaction,
' AddSpell, AddInventory and AddAIPack. When IsExternal is False, it finally fills empty
' appearance combos with defaults chosen from the selected gender and race.
Imports Ionic.Zlib
Imports Microsoft.Xna.Framework
Imports Microsoft.Xna.Framework.Graphics

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no parameters and reads shared form state, so CurrentNPCRecord, CurrentNPCRace,
    ''' CurrentNPCGender, CurrentNPCCustomizations and IsExternal must all be set before it runs.
    ''' Fields are applied in record order, so if a type appears twice, the later field's values
    ''' overwrite the earlier ones in single-value controls.
    ''' </summary>
    Private Sub SetCurrentNPCInputUIs()
        ' Race and gender are set before the loop, and the default-guessing block at the end
        ' compares against these combos' selections rather than the variables. If a value is not
        ' in the combo's items, the guesses use whatever selection the combo is left holding.
        cboARace.SelectedItem = CurrentNPCRace
        cboAGender.SelectedItem = CurrentNPCGender
        ' The head combo starts out mirroring the NPC list selection, and a PHED field later in
        ' the loop replaces it.
        cboAHead.SelectedItem = cboNPCs.SelectedItem
        ' Reads four bytes starting at offset 4 as an unsigned integer, so
        ' CurrentNPCCustomizations must hold at least 8 bytes or BitConverter throws. The result
        ' must also fall inside the trackbar's Minimum and Maximum, or assigning Value throws.
        tkbAVampire.Value = BitConverter.ToUInt32(CurrentNPCCustomizations, 4)

        Dim i As Integer

        ' Each field's FieldType string picks one branch below, and types with no matching Case
        ' are skipped silently. The Data member has a different shape per branch: a byte array, a
        ' number, or an object with ID, Rank or Count members, all accessed late-bound.
        For i = 0 To CurrentNPCRecord.Fields.Count - 1
            Select Case CurrentNPCRecord.Fields(i).FieldType
                Case "FULL"
                    ' For external records the FULL data is assigned directly as text. Otherwise
                    ' it is passed through GetString first to turn the raw data into the label
                    ' text.
                    If IsExternal Then
                        lblNPCName.Text = CurrentNPCRecord.Fields(i).Data
                    Else
                        lblNPCName.Text = GetString(CurrentNPCRecord.Fields(i).Data)
                    End If

                Case "DNAM"
                    ' The first 18 bytes of DNAM each hold one skill, in the fixed order below. A
                    ' byte above an up-down control's Maximum makes the assignment throw and stops
                    ' the whole load.
                    nudOneHanded.Value = CurrentNPCRecord.Fields(i).Data(0)
                    nudTwoHanded.Value = CurrentNPCRecord.Fields(i).Data(1)
                    nudArchery.Value = CurrentNPCRecord.Fields(i).Data(2)
                    nudBlock.Value = CurrentNPCRecord.Fields(i).Data(3)
                    nudSmithing.Value = CurrentNPCRecord.Fields(i).Data(4)
                    nudHeavyArmor.Value = CurrentNPCRecord.Fields(i).Data(5)
                    nudLightArmor.Value = CurrentNPCRecord.Fields(i).Data(6)
                    nudPickpocket.Value = CurrentNPCRecord.Fields(i).Data(7)
                    nudLockpicking.Value = CurrentNPCRecord.Fields(i).Data(8)
                    nudSneak.Value = CurrentNPCRecord.Fields(i).Data(9)
                    nudAlchemy.Value = CurrentNPCRecord.Fields(i).Data(10)
                    nudSpeechcraft.Value = CurrentNPCRecord.Fields(i).Data(11)
                    nudAlteration.Value = CurrentNPCRecord.Fields(i).Data(12)
                    nudConjuration.Value = CurrentNPCRecord.Fields(i).Data(13)
                    nudDestruction.Value = CurrentNPCRecord.Fields(i).Data(14)
                    nudIllusion.Value = CurrentNPCRecord.Fields(i).Data(15)
                    nudRestoration.Value = CurrentNPCRecord.Fields(i).Data(16)
                    nudEnchanting.Value = CurrentNPCRecord.Fields(i).Data(17)

                    ' Health, magicka and stamina are little-endian 16-bit values at offsets 36,
                    ' 38 and 40, so DNAM must be at least 42 bytes long.
                    Dim HealthValue As UInt16 = BitConverter.ToUInt16(CurrentNPCRecord.Fields(i).Data, 36)
                    Dim MagickaValue As UInt16 = BitConverter.ToUInt16(CurrentNPCRecord.Fields(i).Data, 38)
                    Dim StaminaValue As UInt16 = BitConverter.ToUInt16(CurrentNPCRecord.Fields(i).Data, 40)

                    Dim StatInvalid As Boolean = False

                    ' One out-of-range stat marks all three as invalid. For example, health 1200
                    ' with magicka 80 and stamina 90 still disables all three controls and shows
                    ' 50 in each.
                    If HealthValue > 999 Then StatInvalid = True
                    If MagickaValue > 999 Then StatInvalid = True
                    If StaminaValue > 999 Then StatInvalid = True

                    ' When the values are invalid, the controls are disabled so the placeholder 50
                    ' cannot be edited. They are re-enabled in the other branch, so a previous
                    ' NPC's disabled state does not carry over to the next one loaded.
                    If StatInvalid = True Then
                        nudHealth.Enabled = False
                        nudMagicka.Enabled = False
                        nudStamina.Enabled = False

                        nudHealth.Value = 50
                        nudMagicka.Value = 50
                        nudStamina.Value = 50
                    Else
                        nudHealth.Enabled = True
                        nudMagicka.Enabled = True
                        nudStamina.Enabled = True

                        ' Values reaching here are at most 999, because anything larger took the
                        ' branch above.
                        nudHealth.Value = HealthValue
                        nudMagicka.Value = MagickaValue
                        nudStamina.Value = StaminaValue
                    End If

                Case "SNAM"
                    ' Each SNAM field carries a single faction ID and rank, so an NPC in three
                    ' factions produces three AddFaction calls in record order.
                    AddFaction(CurrentNPCRecord.Fields(i).Data.ID, CurrentNPCRecord.Fields(i).Data.Rank)

                Case "CNAM"
                    ' GetValue turns the stored ID into the display text found through the CLASls
                    ' list, and that text must exactly match a combo item. Setting SelectionLength
                    ' to 0 afterwards removes the text highlight that selecting an item leaves in
                    ' the edit portion.
                    cboInfoClass.SelectedItem = GetValue(CLASls, CurrentNPCRecord.Fields(i).Data)
                    cboInfoClass.SelectionLength = 0

                Case "VTCK"
                    cboInfoVoice.SelectedItem = GetValue(VTYPs, CurrentNPCRecord.Fields(i).Data)
                    cboInfoVoice.SelectionLength = 0

                Case "ZNAM"
                    cboInfoCombatStyle.SelectedItem = GetValue(CSTYs, CurrentNPCRecord.Fields(i).Data)
                    cboInfoCombatStyle.SelectionLength = 0

                Case "CRIF"
                    ' The crime faction items carry the form ID in brackets as eight uppercase hex
                    ' digits. For example, a Data of 266 becomes "name [0000010A]", and the whole
                    ' string must match an item for the selection to take.
                    cboInfoCrimeFaction.SelectedItem = GetValue(FACTs, CurrentNPCRecord.Fields(i).Data) & " [" & Format(CurrentNPCRecord.Fields(i).Data, "X8") & "]"
                    cboInfoCrimeFaction.SelectionLength = 0

                Case "DOFT"
                    ' Default and sleeping outfits both resolve through the same OTFTs list and
                    ' differ only in which combo receives the result.
                    cboInfoDefaultOutfit.SelectedItem = GetValue(OTFTs, CurrentNPCRecord.Fields(i).Data)
                    cboInfoDefaultOutfit.SelectionLength = 0

                Case "SOFT"
                    cboInfoSleepingOutfit.SelectedItem = GetValue(OTFTs, CurrentNPCRecord.Fields(i).Data)
                    cboInfoSleepingOutfit.SelectionLength = 0

                Case "AIDT"
                    ' AIDT bytes 0, 1, 3, 4 and 5 are used directly as SelectedIndex, so each
                    ' combo's item order must match the stored numbers. A byte past a combo's item
                    ' count throws. Byte 2 goes to a numeric control instead.
                    cboInfoAggression.SelectedIndex = CurrentNPCRecord.Fields(i).Data(0)
                    cboInfoConfidence.SelectedIndex = CurrentNPCRecord.Fields(i).Data(1)
                    nudInfoEnergy.Value = CurrentNPCRecord.Fields(i).Data(2)
                    cboInfoMorality.SelectedIndex = CurrentNPCRecord.Fields(i).Data(3)
                    cboInfoMood.SelectedIndex = CurrentNPCRecord.Fields(i).Data(4)
                    cboInfoAssistance.SelectedIndex = CurrentNPCRecord.Fields(i).Data(5)

                Case "SPLO"
                    ' Called once for each SPLO field, so every spell entry becomes its own
                    ' AddSpell call.
                    AddSpell(CurrentNPCRecord.Fields(i).Data)

                Case "CNTO"
                    ' The inventory ID is converted to UInt32 before the call, and the count is
                    ' passed through as stored.
                    AddInventory(Convert.ToUInt32(CurrentNPCRecord.Fields(i).Data.ID), CurrentNPCRecord.Fields(i).Data.Count)

                Case "PKID"
                    ' Called once for each PKID field, in record order.
                    AddAIPack(CurrentNPCRecord.Fields(i).Data)

                Case "PHED"
                    ' PHED overrides the head selected from cboNPCs at the start of the method.
                    cboAHead.SelectedItem = CurrentNPCRecord.Fields(i).Data

                Case "PNAM"
                    ' PNAM holds a head-part reference, and the HDPT it resolves to decides by its
                    ' Type which combo receives its EDID. Types other than the five matched below
                    ' are ignored, so multiple PNAM fields can fill several combos in one pass.
                    Dim CurrentHDPT As clsTES5Mod.clsHDPT = HDPTs.GetHDPT(CurrentNPCRecord.Fields(i).Data)

                    Select Case CurrentHDPT.Type
                        Case 2
                            cboAEyesColor.SelectedItem = CurrentHDPT.EDID
                        Case 3
                            cboAHair.SelectedItem = CurrentHDPT.EDID
                        ' Literal numbers and an HDPTTypes member are mixed here, and Select Case
                        ' takes the first Case whose value matches Type.
                        Case clsTES5Mod.HDPTTypes.FacialHair
                            cboAFacialHair.SelectedItem = CurrentHDPT.EDID
                        Case 5
                            cboAMarks.SelectedItem = CurrentHDPT.EDID
                        Case 6
                            cboABrows.SelectedItem = CurrentHDPT.EDID
                    End Select


                Case "FTST"
                    ' The texture set is resolved to its EDID, and that text is selected only if
                    ' the complexion combo already lists it.
                    Dim TXSTID As String = TXSTs.GetTXST(CurrentNPCRecord.Fields(i).Data).EDID

                    If cboAComplexion.Items.Contains(TXSTID) Then
                        cboAComplexion.SelectedItem = TXSTID
                    Else
                        ' The message box interrupts loading until it is dismissed. The loop then
                        ' continues with the next field, and the complexion combo keeps its
                        ' previous selection.
                        MessageBox.Show("Unexpected Texture Encountered: " & TXSTID)
                    End If


                Case "HCLF"
                    ' Uses the same lookup-then-check pattern as FTST, but with the hair color
                    ' list. An unknown color shows a message and leaves cboAHairColor unchanged,
                    ' which lets the guess block below fill it when the record is not external.
                    Dim HCLFID As String = CLFMs.GetCLFM(CurrentNPCRecord.Fields(i).Data).EDID

                    If cboAHairColor.Items.Contains(HCLFID) Then
                        cboAHairColor.SelectedItem = HCLFID
                    Else
                        MessageBox.Show("Unexpected Hair Color Encountered: " & HCLFID)
                    End If

                Case "NAM6"
                    ' NAM6 and NAM7 are assigned straight to numeric controls, so a value outside
                    ' their range throws.
                    nudInfoScale.Value = CurrentNPCRecord.Fields(i).Data

                Case "NAM7"
                    nudAWeight.Value = CurrentNPCRecord.Fields(i).Data

                Case "NAM9"
                    ' NAM9 holds 18 four-byte floats at offsets 0 to 68, so it needs 72 bytes.
                    ' Each float is scaled by 100, and some are negated so the slider direction
                    ' matches its label. For example, a stored 0.25 at offset 0 gives -25 on the
                    ' nose slider, while 0.25 at offset 8 gives +25 on the jaw slider. The Single
                    ' is rounded to the nearest Integer on assignment, with a tie going to the
                    ' even value, so 12.5 becomes 12.
                    tkbANoseLongShort.Value = -BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 0) * 100
                    tkbANoseUpDown.Value = -BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 4) * 100
                    tkbAJawUpDown.Value = BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 8) * 100
                    tkbAJawNarrowWide.Value = BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 12) * 100
                    tkbAJawForwardBack.Value = -BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 16) * 100
                    tkbACheeksUpDown.Value = -BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 20) * 100
                    tkbACheeksInOut.Value = BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 24) * 100
                    tkbAEyesUpDown.Value = -BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 28) * 100
                    tkbAEyesInOut.Value = BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 32) * 100
                    tkbABrowsUpDown.Value = -BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 36) * 100
                    tkbABrowsInOut.Value = BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 40) * 100
                    tkbABrowsForwardBack.Value = -BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 44) * 100
                    tkbALipsUpDown.Value = -BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 48) * 100
                    tkbALipsInOut.Value = BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 52) * 100
                    tkbAChinWideThin.Value = -BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 56) * 100
                    tkbAChinUpDown.Value = BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 60) * 100
                    tkbAOverbiteUnderbite.Value = BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 64) * 100
                    tkbAEyesForwardBack.Value = -BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 68) * 100

                Case "NAMA"
                    ' Three 32-bit indices are read from offsets 0, 8 and 12, so NAMA must be at
                    ' least 16 bytes long.
                    Dim NoseIndex As UInt32 = BitConverter.ToUInt32(CurrentNPCRecord.Fields(i).Data, 0)
                    Dim EyesIndex As UInt32 = BitConverter.ToUInt32(CurrentNPCRecord.Fields(i).Data, 8)
                    Dim LipsIndex As UInt32 = BitConverter.ToUInt32(CurrentNPCRecord.Fields(i).Data, 12)

                    ' An index at or past the item count (a negative one, such as -1 for none,
                    ' reads as a large unsigned value) is skipped, so that combo keeps its
                    ' current selection instead of throwing.
                    If NoseIndex < cboANose.Items.Count Then cboANose.SelectedIndex = NoseIndex
                    ' The unsigned index and the Integer count are compared after both widen to
                    ' Long. A stored -1 therefore reads as 4294967295, fails the test and cannot
                    ' overflow.
                    If EyesIndex < cboAEyes.Items.Count Then cboAEyes.SelectedIndex = EyesIndex
                    If LipsIndex < cboALips.Items.Count Then cboALips.SelectedIndex = LipsIndex


                Case "ACBS"
                    ' Byte 0 of ACBS is widened to a 16-bit value, so only its low eight bits can
                    ' be set. For example, byte 0 of 18 has both the 2 and 16 bits set, so both
                    ' Essential and AutoLevel get index 1.
                    Dim ACBSFlags As UShort = CUShort(CurrentNPCRecord.Fields(i).Data(0))

                    ' Each flag maps to index 1 when set and index 0 when clear, so these combos
                    ' must list the clear state first.
                    If (ACBSFlags And 2) <> 0 Then
                        cboInfoEssential.SelectedIndex = 1
                    Else
                        cboInfoEssential.SelectedIndex = 0
                    End If

                    If (ACBSFlags And 16) <> 0 Then
                        cboInfoAutoLevel.SelectedIndex = 1
                    Else
                        cboInfoAutoLevel.SelectedIndex = 0
                    End If

                    ' The same variable is reused for byte 2, which supplies the stance bit with
                    ' value 8. Byte 1 is not consulted.
                    ACBSFlags = CUShort(CurrentNPCRecord.Fields(i).Data(2))

                    If (ACBSFlags And 8) <> 0 Then
                        cboInfoStance.SelectedIndex = 1
                    Else
                        cboInfoStance.SelectedIndex = 0
                    End If
            End Select
        Next


        'If Empty then guess
        If IsExternal = False Then
            ' Defaults are guessed only for non-external records. A SelectedIndex below 1 counts
            ' as empty, so both no selection (-1) and the first item (0) get replaced.
            If cboAHair.SelectedIndex < 1 Then
                ' Each line tests one gender and race pair, and because a record has only one of
                ' each, at most one line in a group fires. Pairs with no line, such as a female
                ' OrcRace, leave the hair combo as it was.
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "DremoraRace" Then cboAHair.SelectedItem = "MaleDremoraHair02"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "BretonRace" Then cboAHair.SelectedItem = "HairMaleImperial1"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "BretonRace" Then cboAHair.SelectedItem = "HairFemaleNord05"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "DarkElfRace" Then cboAHair.SelectedItem = "HairMaleDarkElf01"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "DarkElfRace" Then cboAHair.SelectedItem = "HairFemaleDarkElf01"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "HighElfRace" Then cboAHair.SelectedItem = "HairMaleDarkElf01"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "HighElfRace" Then cboAHair.SelectedItem = "HairFemaleDarkElf01"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "ImperialRace" Then cboAHair.SelectedItem = "HairMaleImperial1"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "ImperialRace" Then cboAHair.SelectedItem = "HairFemaleNord01"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "NordRace" Then cboAHair.SelectedItem = "HairMaleNord10"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "NordRace" Then cboAHair.SelectedItem = "HairFemaleNord04"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "OrcRace" Then cboAHair.SelectedItem = "HairMaleOrc01"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "RedguardRace" Then cboAHair.SelectedItem = "HairMaleRedguard2"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "RedguardRace" Then cboAHair.SelectedItem = "HairFemaleRedguard01"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "WoodElfRace" Then cboAHair.SelectedItem = "HairMaleDarkElf06"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "WoodElfRace" Then cboAHair.SelectedItem = "HairFemaleDarkElf03"

                'Children
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "ImperialRaceChild" Then cboAHair.SelectedItem = "HairMaleImperialChild01"
                ' Child races get their own hair choices. Female child lines reuse Nord and
                ' Redguard child styles, for example HairFemaleNordChild02 for a female
                ' ImperialRaceChild.
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "ImperialRaceChild" Then cboAHair.SelectedItem = "HairFemaleNordChild02"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "RedguardRaceChild" Then cboAHair.SelectedItem = "HairFemaleRedguardChild01"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "NordRaceChild" Then cboAHair.SelectedItem = "HairMaleNordChild01"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "NordRaceChild" Then cboAHair.SelectedItem = "HairFemaleNordChild01"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "BretonRaceChild" Then cboAHair.SelectedItem = "HairFemaleNordChild01"

                'Unique Races
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "ElderRace" Then cboAHair.SelectedItem = "HairFemaleElder02"
                ' BretonRaceChildVampire gets the same hair as a female BretonRaceChild.
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "BretonRaceChildVampire" Then cboAHair.SelectedItem = "HairFemaleNordChild01"
            End If

            ' Brows follow the same rule: a guess is made only when the combo is empty, and only
            ' for listed pairs. For example, a male NordRace or a female DarkElfRace keeps an
            ' empty brows combo.
            If cboABrows.SelectedIndex < 1 Then
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "BretonRace" Then cboABrows.SelectedItem = "BrowsMaleHumanoid01"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "BretonRace" Then cboABrows.SelectedItem = "FemaleBrowsHuman02"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "DarkElfRace" Then cboABrows.SelectedItem = "BrowsMaleHumanoid03"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "HighElfRace" Then cboABrows.SelectedItem = "BrowsMaleHumanoid01"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "HighElfRace" Then cboABrows.SelectedItem = "FemaleBrowsHuman01"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "ImperialRace" Then cboABrows.SelectedItem = "BrowsMaleHumanoid01"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "ImperialRace" Then cboABrows.SelectedItem = "FemaleBrowsHuman03"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "NordRace" Then cboABrows.SelectedItem = "FemaleBrowsHuman01"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "OrcRace" Then cboABrows.SelectedItem = "FemaleBrowsHuman01"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "RedguardRace" Then cboABrows.SelectedItem = "BrowsMaleHumanoid07"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "RedguardRace" Then cboABrows.SelectedItem = "FemaleBrowsHuman01"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "WoodElfRace" Then cboABrows.SelectedItem = "BrowsMaleHumanoid03"

                'Unique Races
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "ElderRace" Then cboABrows.SelectedItem = "BrowsMaleHumanoid02"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "Afflicted Devotee" Then cboABrows.SelectedItem = "BrowsMaleHumanoid01"
            End If

            ' Every gender and race pair appears at most once in this group, so the order of the
            ' lines does not change the outcome. All listed child races share ChildEyes, whatever
            ' the gender.
            If cboAEyesColor.SelectedIndex < 1 Then
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "HighElfRace" Then cboAEyesColor.SelectedItem = "FemaleEyesHighElfOrange"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "NordRace" Then cboAEyesColor.SelectedItem = "MaleEyesHumanLightBlue"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "NordRace" Then cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "ImperialRace" Then cboAEyesColor.SelectedItem = "MaleEyesHumanBrown"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "BretonRace" Then cboAEyesColor.SelectedItem = "MaleEyesHumanBrown"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "OrcRace" Then cboAEyesColor.SelectedItem = "MaleEyesOrcYellow"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "RedguardRaceChild" Then cboAEyesColor.SelectedItem = "ChildEyes"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "NordRaceChild" Then cboAEyesColor.SelectedItem = "ChildEyes"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "KhajiitRace" Then cboAEyesColor.SelectedItem = "MaleEyesKhajiitBase"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "NordRaceChild" Then cboAEyesColor.SelectedItem = "ChildEyes"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "BretonRaceVampire" Then cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "DarkElfRace" Then cboAEyesColor.SelectedItem = "MaleEyesDarkElfRed"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "ImperialRaceChild" Then cboAEyesColor.SelectedItem = "ChildEyes"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "RedguardRace" Then cboAEyesColor.SelectedItem = "MaleEyesHumanBrown"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "DarkElfRace" Then cboAEyesColor.SelectedItem = "FemaleEyesDarkElfRed"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "WoodElfRace" Then cboAEyesColor.SelectedItem = "MaleEyesWoodElfBrown"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "RedguardRaceChild" Then cboAEyesColor.SelectedItem = "ChildEyes"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "RedguardRace" Then cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "BretonRace" Then cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"

                'Unique Races
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "ElderRace" Then cboAEyesColor.SelectedItem = "MaleEyesHumanBrown"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "BretonRaceChild" Then cboAEyesColor.SelectedItem = "ChildEyes"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "ElderRace" Then cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "ImperialRace" Then cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "NordRaceVampire" Then cboAEyesColor.SelectedItem = "MaleEyesHumanVampire"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "NordRaceVampire" Then cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "OrcRace" Then cboAEyesColor.SelectedItem = "FemaleEyesOrcYellow"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "ImperialRaceChild" Then cboAEyesColor.SelectedItem = "ChildEyes"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "HighElfRace" Then cboAEyesColor.SelectedItem = "MaleEyesHighElfYellow"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "BretonRaceChild" Then cboAEyesColor.SelectedItem = "ChildEyes"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "DremoraRace" Then cboAEyesColor.SelectedItem = "MaleEyesDremora"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "KhajiitRace" Then cboAEyesColor.SelectedItem = "FemaleEyesKhajiitBase"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "ArgonianRace" Then cboAEyesColor.SelectedItem = "MaleEyesArgonian"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "DefaultRace" Then cboAEyesColor.SelectedItem = "MaleEyesHumanBrown"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "DA13AfflictedRace" Then cboAEyesColor.SelectedItem = "MaleEyesHumanBrown"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "ArgonianRace" Then cboAEyesColor.SelectedItem = "FemaleEyesArgonian"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "NordRaceAstrid" Then cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "WoodElfRace" Then cboAEyesColor.SelectedItem = "FemaleEyesWoodElfBrown"
            End If

            ' Some hair color lines test only the race and apply to both genders. For example, any
            ' NordRace NPC with an empty hair color gets HairColor04HoneyBlond, while KhajiitRace
            ' picks by gender.
            If cboAHairColor.SelectedIndex < 1 Then
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "DremoraRace" Then cboAHairColor.SelectedItem = "FeatherColorBlack"
                ' No race appears in both a race-only line and a gender-specific line, so each NPC
                ' matches at most one hair color default.
                If cboARace.SelectedItem = "BretonRace" Then cboAHairColor.SelectedItem = "HairColor09DarkBrown"
                If cboARace.SelectedItem = "HighElfRace" Then cboAHairColor.SelectedItem = "HairColor04HoneyBlond"

                If cboARace.SelectedItem = "ImperialRace" Then cboAHairColor.SelectedItem = "HairColor11Black"
                If cboARace.SelectedItem = "NordRace" Then cboAHairColor.SelectedItem = "HairColor04HoneyBlond"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "KhajiitRace" Then cboAHairColor.SelectedItem = "HairColor15SteelGrey"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "KhajiitRace" Then cboAHairColor.SelectedItem = "HairColor09DarkBrown"

                If cboARace.SelectedItem = "RedguardRace" Then cboAHairColor.SelectedItem = "HairColor11Black"
                If cboARace.SelectedItem = "WoodElfRace" Then cboAHairColor.SelectedItem = "HairColor08MediumBrown"
                If cboARace.SelectedItem = "DarkElfRace" Then cboAHairColor.SelectedItem = "HairColor11Black"

                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "OrcRace" Then cboAHairColor.SelectedItem = "HairColor11Black"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "BretonRaceChild" Then cboAHairColor.SelectedItem = "HairColor06Auburn"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "NordRaceChild" Then cboAHairColor.SelectedItem = "HairColor05DarkBlond"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "NordRaceChild" Then cboAHairColor.SelectedItem = "HairColor03BrightBlond"

                If cboARace.SelectedItem = "ImperialRaceChild" Then cboAHairColor.SelectedItem = "HairColor09DarkBrown"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "RedguardRaceChild" Then cboAHairColor.SelectedItem = "HairColor11Black"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "RedguardRaceChild" Then cboAHairColor.SelectedItem = "HairColor09DarkBrown"

                'Unique Races
                If cboARace.SelectedItem = "ElderRace" Then cboAHairColor.SelectedItem = "HairColor14Grey"
                ' Unlike the HCLF branch, these defaults are assigned without first checking the
                ' combo's items and without showing any message.
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "NordRaceVampire" Then cboAHairColor.SelectedItem = "FeatherColorBlack"
                If cboAGender.SelectedItem = "Male" And cboARace.SelectedItem = "DarkElfRaceVampire" Then cboAHairColor.SelectedItem = "FeatherColorBlack"
                If cboAGender.SelectedItem = "Female" And cboARace.SelectedItem = "HighElfRaceVampire" Then cboAHairColor.SelectedItem = "FeatherColorBlack"
            End If
        End If
    End Sub

End Class

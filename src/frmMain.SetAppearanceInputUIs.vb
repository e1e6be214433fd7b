' Fills the Appearance tab from one loaded NPC record by walking its subrecord fields in order and
' pushing each recognised field into a combo box, numeric box or slider. Head parts, face texture
' and hair colour are resolved through the HDPTs, TXSTs and CLFMs lookups to editor IDs, which
' then select matching combo items. Face-shape and face-part data are read as raw binary. After
' the loop, hair, brows, eye colour and hair colour that are still unset get a default chosen from
' the gender and race combos, so those two combos need to hold the NPC's values before this runs.
' Controls the record has no field for keep whatever they held before.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Appearence Input UIs"
    ''' <summary>
    ''' Fields are handled in record order, so if a field type appears more than once, the later one
    ''' overwrites the earlier control value. Field types not listed fall through the Select Case
    ''' untouched. Nothing is cleared first, so a control with no matching field keeps its previous
    ''' value.
    ''' </summary>
    Private Sub SetAppearanceInputUIs(ByVal CurrentNPCRecord As clsTES5Mod.clsRecord)
        'Populate Appearence tab UI from loaded record
        Dim HDPT As clsTES5Mod.clsHDPT
        Dim TXSTEDID As String
        Dim CLFMEDID As String
        Dim i As Integer
        Dim NoseIndex As UInteger
        Dim EyesIndex As UInteger
        Dim LipsIndex As UInteger
        For i = 0 To CurrentNPCRecord.Fields.Count - 1
            Select Case CurrentNPCRecord.Fields(i).FieldType
                Case "PNAM"
                    ' PNAM holds a head-part reference. The lookup returns the HDPT whose Type
                    ' decides which of five combos it feeds. Types other than 2, 3, 5, 6 and the
                    ' FacialHair enum value are ignored. Unlike FTST and HCLF, no Contains check
                    ' or warning is made before selecting the EDID.
                    HDPT = HDPTs.GetHDPT(CurrentNPCRecord.Fields(i).Data)
                    Select Case HDPT.Type
                        Case 2
                            ' Type 2 feeds eye colour, not the eye shape combo, which is filled
                            ' from NAMA below.
                            Me.cboAEyesColor.SelectedItem = HDPT.EDID
                        Case 3
                            Me.cboAHair.SelectedItem = HDPT.EDID
                        Case clsTES5Mod.HDPTTypes.FacialHair
                            Me.cboAFacialHair.SelectedItem = HDPT.EDID
                        Case 5
                            Me.cboAMarks.SelectedItem = HDPT.EDID
                        Case 6
                            Me.cboABrows.SelectedItem = HDPT.EDID
                    End Select
                Case "FTST"
                    ' The texture's editor ID is checked against the complexion list before it is
                    ' selected. A missing one only produces a message box, and the previous
                    ' complexion stays selected.
                    TXSTEDID = TXSTs.GetTXST(CurrentNPCRecord.Fields(i).Data).EDID
                    If Me.cboAComplexion.Items.Contains(TXSTEDID) Then
                        Me.cboAComplexion.SelectedItem = TXSTEDID
                    Else
                        MessageBox.Show("Unexpected Texture Encountered: " & TXSTEDID)
                    End If
                Case "HCLF"
                    ' Same pattern for the hair colour form: unknown editor IDs are reported, not
                    ' added to the list, and the loop carries on with the next field.
                    CLFMEDID = CLFMs.GetCLFM(CurrentNPCRecord.Fields(i).Data).EDID
                    If Me.cboAHairColor.Items.Contains(CLFMEDID) Then
                        Me.cboAHairColor.SelectedItem = CLFMEDID
                    Else
                        MessageBox.Show("Unexpected Hair Color Encountered: " & CLFMEDID)
                    End If
                Case "NAM6"
                    ' NumericUpDown.Value raises ArgumentOutOfRangeException when the converted
                    ' value is outside the control's Minimum and Maximum, so an out-of-range scale
                    ' stops the rest of the load.
                    Me.nudInfoScale.Value = CDec(CurrentNPCRecord.Fields(i).Data)
                Case "NAM7"
                    ' Weight uses the same conversion and the same range rule as the scale above.
                    Me.nudAWeight.Value = CDec(CurrentNPCRecord.Fields(i).Data)
                Case "NAM9"
                    ' NAM9 is read as 18 consecutive Singles at offsets 0 to 68, so Data needs at
                    ' least 72 bytes. Each is multiplied by 100 and rounded by CInt, with ties
                    ' going to the even integer, to give an integer slider position. For example,
                    ' a stored 0.3 becomes 30, and with the leading minus it becomes -30. A
                    ' TrackBar throws ArgumentOutOfRangeException for a position outside its
                    ' Minimum and Maximum.
                    Me.tkbANoseLongShort.Value = CInt(-BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 0) * 100)
                    Me.tkbANoseUpDown.Value = CInt(-BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 4) * 100)
                    ' Offsets 0, 4, 16, 20, 28, 36, 44, 48, 56 and 68 are negated before display,
                    ' and the others, starting with this jaw value at 8, are not. Code that turns
                    ' slider positions back into NAM9 has to negate exactly the same entries to
                    ' round-trip.
                    Me.tkbAJawUpDown.Value = CInt(BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 8) * 100)
                    Me.tkbAJawNarrowWide.Value = CInt(BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 12) * 100)
                    Me.tkbAJawForwardBack.Value = CInt(-BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 16) * 100)
                    Me.tkbACheeksUpDown.Value = CInt(-BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 20) * 100)
                    Me.tkbACheeksInOut.Value = CInt(BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 24) * 100)
                    Me.tkbAEyesUpDown.Value = CInt(-BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 28) * 100)
                    ' Eyes in/out sits at 32 while eyes forward/back is the last value at 68, so
                    ' the eye sliders do not follow offset order.
                    Me.tkbAEyesInOut.Value = CInt(BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 32) * 100)
                    Me.tkbABrowsUpDown.Value = CInt(-BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 36) * 100)
                    Me.tkbABrowsInOut.Value = CInt(BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 40) * 100)
                    Me.tkbABrowsForwardBack.Value = CInt(-BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 44) * 100)
                    Me.tkbALipsUpDown.Value = CInt(-BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 48) * 100)
                    Me.tkbALipsInOut.Value = CInt(BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 52) * 100)
                    Me.tkbAChinWideThin.Value = CInt(-BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 56) * 100)
                    Me.tkbAChinUpDown.Value = CInt(BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 60) * 100)
                    Me.tkbAOverbiteUnderbite.Value = CInt(BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 64) * 100)
                    ' Offset 68 is the highest offset read; any bytes past 72 are ignored.
                    Me.tkbAEyesForwardBack.Value = CInt(-BitConverter.ToSingle(CurrentNPCRecord.Fields(i).Data, 68) * 100)
                Case "NAMA"
                    ' NAMA holds Int32 values at offsets 0, 8 and 12. Offset 4 is not read,
                    ' so Data must hold at least 16 bytes.
                    NoseIndex = BitConverter.ToUInt32(CurrentNPCRecord.Fields(i).Data, 0)
                    EyesIndex = BitConverter.ToUInt32(CurrentNPCRecord.Fields(i).Data, 8)
                    LipsIndex = BitConverter.ToUInt32(CurrentNPCRecord.Fields(i).Data, 12)
                    ' An index at or past the end of the list (a negative one, such as -1 for
                    ' none, reads as a large unsigned value) leaves that combo's current
                    ' selection unchanged instead of throwing.
                    If NoseIndex < Me.cboANose.Items.Count Then Me.cboANose.SelectedIndex = NoseIndex
                    If EyesIndex < Me.cboAEyes.Items.Count Then Me.cboAEyes.SelectedIndex = EyesIndex
                    If LipsIndex < Me.cboALips.Items.Count Then Me.cboALips.SelectedIndex = LipsIndex
            End Select
        Next i
        'add defaults
        If Me.cboAHair.SelectedIndex < 1 Then
            ' Each gender and race pair appears at most once in this block, so at most one line
            ' assigns. Pairs with no line, such as a female Orc, leave the hair unchanged. The If
            ' lines are independent, so their order does not matter.
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "DremoraRace" Then Me.cboAHair.SelectedItem = "MaleDremoraHair02"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "BretonRace" Then Me.cboAHair.SelectedItem = "HairMaleImperial1"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "BretonRace" Then Me.cboAHair.SelectedItem = "HairFemaleNord05"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "DarkElfRace" Then Me.cboAHair.SelectedItem = "HairMaleDarkElf01"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "DarkElfRace" Then Me.cboAHair.SelectedItem = "HairFemaleDarkElf01"
            ' High elves reuse the DarkElf hair entries here, and several races reuse Nord hair
            ' for females, so a default EDID does not have to share the race's name.
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "HighElfRace" Then Me.cboAHair.SelectedItem = "HairMaleDarkElf01"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "HighElfRace" Then Me.cboAHair.SelectedItem = "HairFemaleDarkElf01"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "ImperialRace" Then Me.cboAHair.SelectedItem = "HairMaleImperial1"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "ImperialRace" Then Me.cboAHair.SelectedItem = "HairFemaleNord01"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "NordRace" Then Me.cboAHair.SelectedItem = "HairMaleNord10"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "NordRace" Then Me.cboAHair.SelectedItem = "HairFemaleNord04"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "OrcRace" Then Me.cboAHair.SelectedItem = "HairMaleOrc01"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "RedguardRace" Then Me.cboAHair.SelectedItem = "HairMaleRedguard2"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "RedguardRace" Then Me.cboAHair.SelectedItem = "HairFemaleRedguard01"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "WoodElfRace" Then Me.cboAHair.SelectedItem = "HairMaleDarkElf06"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "WoodElfRace" Then Me.cboAHair.SelectedItem = "HairFemaleDarkElf03"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "ImperialRaceChild" Then Me.cboAHair.SelectedItem = "HairMaleImperialChild01"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "ImperialRaceChild" Then Me.cboAHair.SelectedItem = "HairFemaleNordChild02"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "RedguardRaceChild" Then Me.cboAHair.SelectedItem = "HairFemaleRedguardChild01"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "NordRaceChild" Then Me.cboAHair.SelectedItem = "HairMaleNordChild01"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "NordRaceChild" Then Me.cboAHair.SelectedItem = "HairFemaleNordChild01"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "BretonRaceChild" Then Me.cboAHair.SelectedItem = "HairFemaleNordChild01"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "ElderRace" Then Me.cboAHair.SelectedItem = "HairFemaleElder02"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "BretonRaceChildVampire" Then Me.cboAHair.SelectedItem = "HairFemaleNordChild01"
        End If
        ' Brows follow the same below-1 rule. Only 14 gender and race pairs have a default, and it
        ' is picked only by an exact match on both combo values, spaces included.
        If Me.cboABrows.SelectedIndex < 1 Then
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "BretonRace" Then Me.cboABrows.SelectedItem = "BrowsMaleHumanoid01"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "BretonRace" Then Me.cboABrows.SelectedItem = "FemaleBrowsHuman02"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "DarkElfRace" Then Me.cboABrows.SelectedItem = "BrowsMaleHumanoid03"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "HighElfRace" Then Me.cboABrows.SelectedItem = "BrowsMaleHumanoid01"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "HighElfRace" Then Me.cboABrows.SelectedItem = "FemaleBrowsHuman01"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "ImperialRace" Then Me.cboABrows.SelectedItem = "BrowsMaleHumanoid01"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "ImperialRace" Then Me.cboABrows.SelectedItem = "FemaleBrowsHuman03"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "NordRace" Then Me.cboABrows.SelectedItem = "FemaleBrowsHuman01"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "OrcRace" Then Me.cboABrows.SelectedItem = "FemaleBrowsHuman01"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "RedguardRace" Then Me.cboABrows.SelectedItem = "BrowsMaleHumanoid07"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "RedguardRace" Then Me.cboABrows.SelectedItem = "FemaleBrowsHuman01"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "WoodElfRace" Then Me.cboABrows.SelectedItem = "BrowsMaleHumanoid03"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "ElderRace" Then Me.cboABrows.SelectedItem = "BrowsMaleHumanoid02"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "Afflicted Devotee" Then Me.cboABrows.SelectedItem = "BrowsMaleHumanoid01"
        End If
        ' Eye colour has the widest coverage, with 37 pairs each listed once, including vampire
        ' and child variants. Each of the Redguard, Nord, Imperial and Breton child races maps to
        ' ChildEyes for both genders.
        If Me.cboAEyesColor.SelectedIndex < 1 Then
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "HighElfRace" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesHighElfOrange"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "NordRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesHumanLightBlue"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "NordRace" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "ImperialRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesHumanBrown"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "BretonRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesHumanBrown"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "OrcRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesOrcYellow"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "RedguardRaceChild" Then Me.cboAEyesColor.SelectedItem = "ChildEyes"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "NordRaceChild" Then Me.cboAEyesColor.SelectedItem = "ChildEyes"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "KhajiitRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesKhajiitBase"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "NordRaceChild" Then Me.cboAEyesColor.SelectedItem = "ChildEyes"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "BretonRaceVampire" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "DarkElfRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesDarkElfRed"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "ImperialRaceChild" Then Me.cboAEyesColor.SelectedItem = "ChildEyes"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "RedguardRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesHumanBrown"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "DarkElfRace" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesDarkElfRed"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "WoodElfRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesWoodElfBrown"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "RedguardRaceChild" Then Me.cboAEyesColor.SelectedItem = "ChildEyes"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "RedguardRace" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "BretonRace" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "ElderRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesHumanBrown"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "BretonRaceChild" Then Me.cboAEyesColor.SelectedItem = "ChildEyes"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "ElderRace" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "ImperialRace" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "NordRaceVampire" Then Me.cboAEyesColor.SelectedItem = "MaleEyesHumanVampire"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "NordRaceVampire" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "OrcRace" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesOrcYellow"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "ImperialRaceChild" Then Me.cboAEyesColor.SelectedItem = "ChildEyes"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "HighElfRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesHighElfYellow"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "BretonRaceChild" Then Me.cboAEyesColor.SelectedItem = "ChildEyes"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "DremoraRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesDremora"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "KhajiitRace" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesKhajiitBase"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "ArgonianRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesArgonian"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "DefaultRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesHumanBrown"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "DA13AfflictedRace" Then Me.cboAEyesColor.SelectedItem = "MaleEyesHumanBrown"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "ArgonianRace" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesArgonian"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "NordRaceAstrid" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesHumanHazelBrown"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "WoodElfRace" Then Me.cboAEyesColor.SelectedItem = "FemaleEyesWoodElfBrown"
        End If
        ' Hair colour mixes two kinds of test: some lines check only the race, so they apply to
        ' both genders, while others also require a gender. For example, a female Breton gets
        ' HairColor09DarkBrown from the race-only line, while a female Orc matches nothing and
        ' keeps whatever was selected. No race is tested by both kinds of line, so the assignments
        ' never overwrite one another.
        If Me.cboAHairColor.SelectedIndex < 1 Then
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "DremoraRace" Then Me.cboAHairColor.SelectedItem = "FeatherColorBlack"
            If Me.cboARace.SelectedItem = "BretonRace" Then Me.cboAHairColor.SelectedItem = "HairColor09DarkBrown"
            If Me.cboARace.SelectedItem = "HighElfRace" Then Me.cboAHairColor.SelectedItem = "HairColor04HoneyBlond"
            If Me.cboARace.SelectedItem = "ImperialRace" Then Me.cboAHairColor.SelectedItem = "HairColor11Black"
            If Me.cboARace.SelectedItem = "NordRace" Then Me.cboAHairColor.SelectedItem = "HairColor04HoneyBlond"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "KhajiitRace" Then Me.cboAHairColor.SelectedItem = "HairColor15SteelGrey"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "KhajiitRace" Then Me.cboAHairColor.SelectedItem = "HairColor09DarkBrown"
            If Me.cboARace.SelectedItem = "RedguardRace" Then Me.cboAHairColor.SelectedItem = "HairColor11Black"
            If Me.cboARace.SelectedItem = "WoodElfRace" Then Me.cboAHairColor.SelectedItem = "HairColor08MediumBrown"
            If Me.cboARace.SelectedItem = "DarkElfRace" Then Me.cboAHairColor.SelectedItem = "HairColor11Black"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "OrcRace" Then Me.cboAHairColor.SelectedItem = "HairColor11Black"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "BretonRaceChild" Then Me.cboAHairColor.SelectedItem = "HairColor06Auburn"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "NordRaceChild" Then Me.cboAHairColor.SelectedItem = "HairColor05DarkBlond"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "NordRaceChild" Then Me.cboAHairColor.SelectedItem = "HairColor03BrightBlond"
            If Me.cboARace.SelectedItem = "ImperialRaceChild" Then Me.cboAHairColor.SelectedItem = "HairColor09DarkBrown"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "RedguardRaceChild" Then Me.cboAHairColor.SelectedItem = "HairColor11Black"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "RedguardRaceChild" Then Me.cboAHairColor.SelectedItem = "HairColor09DarkBrown"
            If Me.cboARace.SelectedItem = "ElderRace" Then Me.cboAHairColor.SelectedItem = "HairColor14Grey"
            ' The vampire variants get FeatherColorBlack only for the one listed gender each. The
            ' male Dremora line at the top of this block uses the same colour form.
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "NordRaceVampire" Then Me.cboAHairColor.SelectedItem = "FeatherColorBlack"
            If Me.cboAGender.SelectedItem = "Male" And Me.cboARace.SelectedItem = "DarkElfRaceVampire" Then Me.cboAHairColor.SelectedItem = "FeatherColorBlack"
            If Me.cboAGender.SelectedItem = "Female" And Me.cboARace.SelectedItem = "HighElfRaceVampire" Then Me.cboAHairColor.SelectedItem = "FeatherColorBlack"
        End If
    End Sub

#End Region

End Class

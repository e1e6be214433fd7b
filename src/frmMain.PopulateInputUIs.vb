' Fills the form's combo boxes with choices. PopulateStaticInputUIs clears each list, then refills
' it from collections such as FACTs, ITEMs and RACEs or from fixed option sets.
' PopulateMutableAppearanceInputUIs passes one race and gender to seven appearance helpers, which
' it calls one after another.
Imports System.Windows.Forms
Imports Ionic.Zlib
Imports System.Security.Cryptography
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Skyrim Mod Type Lists"
#End Region

    ''' <summary>
    ''' Each list is cleared before it is filled, so calling this again does not duplicate entries.
    ''' Lists that begin with "--NONE--" are shifted by one against their source collection:
    ''' FACTs(0) sits at index 0 in cboFactionList but at index 1 in cboInfoCrimeFaction.
    ''' </summary>
    Private Sub PopulateStaticInputUIs()
        Dim i As Integer
        'FACTS
        cboFactionList.Items.Clear()
        cboInfoCrimeFaction.Items.Clear()
        cboInfoCrimeFaction.Items.Add("--NONE--")
        ' If FACTs is empty the loop does not run, so cboFactionList stays empty and
        ' cboInfoCrimeFaction holds only "--NONE--".
        For i = 0 To FACTs.Count - 1
            ' Format with "X8" writes the ID as eight uppercase hex digits, padded with zeros. An
            ' ID of 255 gives "000000FF", so the entry reads "Name [000000FF]".
            cboFactionList.Items.Add(FACTs(i).Value & " [" & Format(FACTs(i).ID, "X8") & "]")
            cboInfoCrimeFaction.Items.Add(FACTs(i).Value & " [" & Format(FACTs(i).ID, "X8") & "]")
        Next

        'CLASSES
        cboInfoClass.Items.Clear()
        ' Class and race lists have no "--NONE--" entry, so each index matches its position in the
        ' source collection.
        For i = 0 To CLASls.Count - 1
            cboInfoClass.Items.Add(CLASls(i).Value)
        Next

        'VOICES
        cboInfoVoice.Items.Clear()
        cboInfoVoice.Items.Add("--NONE--")
        For i = 0 To VTYPs.Count - 1
            cboInfoVoice.Items.Add(VTYPs(i).Value)
        Next

        'COMBAT STYLES
        cboInfoCombatStyle.Items.Clear()
        cboInfoCombatStyle.Items.Add("--NONE--")
        For i = 0 To CSTYs.Count - 1
            cboInfoCombatStyle.Items.Add(CSTYs(i).Value)
        Next

        'OUTFITS
        cboInfoDefaultOutfit.Items.Clear()
        cboInfoSleepingOutfit.Items.Clear()
        cboInfoDefaultOutfit.Items.Add("--NONE--")
        cboInfoSleepingOutfit.Items.Add("--NONE--")
        For i = 0 To OTFTs.Count - 1
            cboInfoDefaultOutfit.Items.Add(OTFTs(i).Value)
            cboInfoSleepingOutfit.Items.Add(OTFTs(i).Value)
        Next

        'AGGRESSION
        cboInfoAggression.Items.Clear()
        ' The order of these fixed entries sets each choice's SelectedIndex: Unaggressive is 0 and
        ' Frenzied is 3. The same holds for the other fixed lists below.
        cboInfoAggression.Items.Add("Unaggressive")
        cboInfoAggression.Items.Add("Aggressive")
        cboInfoAggression.Items.Add("Very Aggressive")
        cboInfoAggression.Items.Add("Frenzied")

        'CONFIDENCE
        cboInfoConfidence.Items.Clear()
        cboInfoConfidence.Items.Add("Cowardly")
        cboInfoConfidence.Items.Add("Cautious")
        cboInfoConfidence.Items.Add("Average")
        cboInfoConfidence.Items.Add("Brave")
        cboInfoConfidence.Items.Add("Foolhardy")

        'MORALITY
        cboInfoMorality.Items.Clear()
        cboInfoMorality.Items.Add("Any Crimes")
        cboInfoMorality.Items.Add("Violence->Enemies")
        cboInfoMorality.Items.Add("Property Crime")
        cboInfoMorality.Items.Add("No Crime")

        'MOOD
        cboInfoMood.Items.Clear()
        cboInfoMood.Items.Add("Neutral")
        cboInfoMood.Items.Add("Angry")
        cboInfoMood.Items.Add("Fearful")
        cboInfoMood.Items.Add("Happy")
        cboInfoMood.Items.Add("Sad")
        cboInfoMood.Items.Add("Surprised")
        cboInfoMood.Items.Add("Puzzled")
        cboInfoMood.Items.Add("Disgusted")

        'ASSISTANCE
        cboInfoAssistance.Items.Clear()
        cboInfoAssistance.Items.Add("None")
        cboInfoAssistance.Items.Add("Allies")
        cboInfoAssistance.Items.Add("Friends & Allies")

        'STANCE
        cboInfoStance.Items.Clear()
        cboInfoStance.Items.Add("Normal")
        cboInfoStance.Items.Add("Warrior")

        'ESSENTIAL
        cboInfoEssential.Items.Clear()
        ' Off is index 0 and On is index 1, the same layout as the auto-level list.
        cboInfoEssential.Items.Add("Off")
        cboInfoEssential.Items.Add("On")

        'AUTO-LEVEL
        cboInfoAutoLevel.Items.Clear()
        cboInfoAutoLevel.Items.Add("Off")
        cboInfoAutoLevel.Items.Add("On")

        'RACES
        cboARace.Items.Clear()
        For i = 0 To RACEs.Count - 1
            cboARace.Items.Add(RACEs(i).Value)
        Next

        'GENDER
        cboAGender.Items.Clear()
        cboAGender.Items.Add("Male")
        cboAGender.Items.Add("Female")

        'SPELLS
        cboSpellList.Items.Clear()
        For i = 0 To SPELs.Count - 1
            cboSpellList.Items.Add(SPELs(i).Value)
        Next

        'ITEMS
        cboInventoryList.Items.Clear()
        For i = 0 To ITEMs.Count - 1
            ' Items get the same hex ID suffix as factions. This keeps entries with the same Value
            ' apart in the list.
            cboInventoryList.Items.Add(ITEMs(i).Value & " [" & Format(ITEMs(i).ID, "X8") & "]")
        Next

        'PACKAGES
        cboAIPackList.Items.Clear()
        For i = 0 To PACKs.Count - 1
            cboAIPackList.Items.Add(PACKs(i).Value)
        Next
    End Sub

    ''' <summary>
    ''' The same race and gender strings reach every helper, in the fixed order head, complexion,
    ''' parts, hair colour, eyes, nose, lips.
    ''' </summary>
    Private Sub PopulateMutableAppearanceInputUIs(ByVal CurrentRace As String, ByVal CurrentGender As String)
        PopulateAHead(CurrentRace, CurrentGender)
        PopulateAComplexion(CurrentRace, CurrentGender)
        PopulateAParts(CurrentRace, CurrentGender)
        PopulateAHairColor(CurrentRace, CurrentGender)
        PopulateAEyes(CurrentRace, CurrentGender)
        PopulateANose(CurrentRace, CurrentGender)
        PopulateALips(CurrentRace, CurrentGender)
    End Sub

End Class

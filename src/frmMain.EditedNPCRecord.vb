Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Edited NPC Record"

    ''' <summary>
    ''' Returns a copy of CurrentNPCRecord (same type, form ID, revision and version) whose fields
    ''' carry what the tabs show, the inverse of SetCurrentNPCRecord and SetCurrentNPCInputUIs.
    ''' FULL, SHRT and PHED are text, as WriteNPCField writes them, and every Size and the
    ''' RecordSize match the data, so WriteESPFile can write it as it is.
    ''' </summary>
    Public Function GetEditedNPCRecord() As clsTES5Mod.clsRecord
        Dim Record As clsTES5Mod.clsRecord = CurrentNPCRecord.Clone
        Dim NewFields As List(Of clsTES5Mod.clsField)
        Dim i As Integer

        ' A master-file record keeps FULL and SHRT as string IDs; a plugin holds their text.
        For i = 0 To Record.Fields.Count - 1
            Select Case Record.Fields(i).FieldType
                Case "FULL", "SHRT"
                    If Not TypeOf Record.Fields(i).Data Is String Then Record.Fields(i).Data = GetString(Record.Fields(i).Data)
            End Select
        Next

        'STATS: the eighteen skills in SetCurrentNPCInputUIs' order, then health, magicka and
        'stamina as UInt16 at 36, 38 and 40 when their boxes are enabled
        Dim DNAM() As Byte = GetEditedBytes(Record, "DNAM", 52)
        Dim Skills() As NumericUpDown = {nudOneHanded, nudTwoHanded, nudArchery, nudBlock, nudSmithing, nudHeavyArmor, nudLightArmor, nudPickpocket, nudLockpicking, nudSneak, nudAlchemy, nudSpeechcraft, nudAlteration, nudConjuration, nudDestruction, nudIllusion, nudRestoration, nudEnchanting}
        For i = 0 To 17
            DNAM(i) = Skills(i).Value
        Next
        Dim Attributes() As NumericUpDown = {nudHealth, nudMagicka, nudStamina}
        For i = 0 To 2
            If Attributes(i).Enabled Then BitConverter.GetBytes(CUShort(Attributes(i).Value)).CopyTo(DNAM, 36 + i * 2)
        Next

        'INFO: gender (1), essential (2) and auto-level (16) in byte 0, stance (8) in byte 2
        Dim ACBS() As Byte = GetEditedBytes(Record, "ACBS", 24)
        ACBS(0) = ACBS(0) And Not (1 Or 2 Or 16)
        If cboAGender.SelectedItem = "Female" Then ACBS(0) = ACBS(0) Or 1
        If cboInfoEssential.SelectedIndex = 1 Then ACBS(0) = ACBS(0) Or 2
        If cboInfoAutoLevel.SelectedIndex = 1 Then ACBS(0) = ACBS(0) Or 16
        ACBS(2) = ACBS(2) And Not 8
        If cboInfoStance.SelectedIndex = 1 Then ACBS(2) = ACBS(2) Or 8

        Dim AIDT() As Byte = GetEditedBytes(Record, "AIDT", 20)
        AIDT(0) = cboInfoAggression.SelectedIndex
        AIDT(1) = cboInfoConfidence.SelectedIndex
        AIDT(2) = nudInfoEnergy.Value
        AIDT(3) = cboInfoMorality.SelectedIndex
        AIDT(4) = cboInfoMood.SelectedIndex
        AIDT(5) = cboInfoAssistance.SelectedIndex

        ' The class and race combos list their records from index 0; the others have "--NONE--"
        ' at index 0, which drops the field.
        SetEditedField(Record, "CNAM", GetListFormID(cboInfoClass, CLASls, 0))
        SetEditedField(Record, "VTCK", GetListFormID(cboInfoVoice, VTYPs, 1))
        SetEditedField(Record, "ZNAM", GetListFormID(cboInfoCombatStyle, CSTYs, 1))
        SetEditedField(Record, "DOFT", GetListFormID(cboInfoDefaultOutfit, OTFTs, 1))
        SetEditedField(Record, "SOFT", GetListFormID(cboInfoSleepingOutfit, OTFTs, 1))
        SetEditedField(Record, "CRIF", GetListFormID(cboInfoCrimeFaction, FACTs, 1))
        SetEditedField(Record, "RNAM", GetListFormID(cboARace, RACEs, 0))

        'FACTIONS: the form ID from the row's "[XXXXXXXX]", its rank, flag bytes zero
        NewFields = New List(Of clsTES5Mod.clsField)
        For Each Row As Panel In flpFactions.Controls
            NewFields.Add(GetNewField("SNAM", New clsTES5Mod.clsSNAM With {.ID = GetRowFormID(Row.Controls(0).Text), .Rank = CType(Row.Controls(1), NumericUpDown).Value, .Flags = New Byte(2) {}}))
        Next
        SetEditedFields(Record, {"SNAM"}, NewFields)

        'SPELLS: the rows show the spell's name only
        NewFields = New List(Of clsTES5Mod.clsField)
        For Each Row As Panel In flpSpells.Controls
            NewFields.Add(GetNewField("SPLO", GetIndex(SPELs, Row.Controls(0).Text)))
        Next
        If NewFields.Count > 0 Then NewFields.Insert(0, GetNewField("SPCT", CUInt(NewFields.Count)))
        SetEditedFields(Record, {"SPCT", "SPLO"}, NewFields)

        'INVENTORY
        NewFields = New List(Of clsTES5Mod.clsField)
        For Each Row As Panel In flpInventory.Controls
            NewFields.Add(GetNewField("CNTO", New clsTES5Mod.clsCNTO With {.ID = GetRowFormID(Row.Controls(0).Text), .Count = CType(Row.Controls(1), NumericUpDown).Value}))
        Next
        If NewFields.Count > 0 Then NewFields.Insert(0, GetNewField("COCT", CUInt(NewFields.Count)))
        SetEditedFields(Record, {"COCT", "CNTO"}, NewFields)

        'AI PACKAGES: the rows show the package's name only
        NewFields = New List(Of clsTES5Mod.clsField)
        For Each Row As Panel In flpAIPacks.Controls
            NewFields.Add(GetNewField("PKID", GetIndex(PACKs, Row.Controls(0).Text)))
        Next
        SetEditedFields(Record, {"PKID"}, NewFields)

        'APPEARANCE: the head part combos list HDPT editor IDs after "--NONE--"
        NewFields = New List(Of clsTES5Mod.clsField)
        For Each Part As ComboBox In {cboAEyesColor, cboAHair, cboAFacialHair, cboAMarks, cboABrows}
            If Part.SelectedIndex > 0 Then NewFields.Add(GetNewField("PNAM", HDPTs.GetHDPT(CStr(Part.SelectedItem)).FormID))
        Next
        SetEditedFields(Record, {"PNAM"}, NewFields)
        SetEditedField(Record, "HCLF", If(cboAHairColor.SelectedIndex > 0, CObj(CLFMs.GetCLFM(CStr(cboAHairColor.SelectedItem)).FormID), Nothing))
        SetEditedField(Record, "FTST", If(cboAComplexion.SelectedIndex > 0, CObj(TXSTs.GetTXST(CStr(cboAComplexion.SelectedItem)).FormID), Nothing))
        SetEditedField(Record, "NAM6", CSng(nudInfoScale.Value))
        SetEditedField(Record, "NAM7", CSng(nudAWeight.Value))

        ' Each slider's value / 100, negated where SetCurrentNPCInputUIs negates it (in whole
        ' numbers first, so a slider at 0 gives 0, not -0).
        Dim NAM9() As Byte = GetEditedBytes(Record, "NAM9", 76)
        Dim Sliders() As TrackBar = {tkbANoseLongShort, tkbANoseUpDown, tkbAJawUpDown, tkbAJawNarrowWide, tkbAJawForwardBack, tkbACheeksUpDown, tkbACheeksInOut, tkbAEyesUpDown, tkbAEyesInOut, tkbABrowsUpDown, tkbABrowsInOut, tkbABrowsForwardBack, tkbALipsUpDown, tkbALipsInOut, tkbAChinWideThin, tkbAChinUpDown, tkbAOverbiteUnderbite, tkbAEyesForwardBack}
        Dim Signs() As Integer = {-1, -1, 1, 1, -1, -1, 1, -1, 1, -1, 1, -1, -1, 1, -1, 1, 1, -1}
        For i = 0 To 17
            BitConverter.GetBytes(CSng(Signs(i) * Sliders(i).Value / 100)).CopyTo(NAM9, i * 4)
        Next

        Dim NAMA() As Byte = GetEditedBytes(Record, "NAMA", 16)
        BitConverter.GetBytes(cboANose.SelectedIndex).CopyTo(NAMA, 0)
        BitConverter.GetBytes(cboAEyes.SelectedIndex).CopyTo(NAMA, 8)
        BitConverter.GetBytes(cboALips.SelectedIndex).CopyTo(NAMA, 12)

        SetEditedField(Record, "PHED", cboAHead.SelectedItem)

        ' PCUS: the flags that ClearCustomizationInputUIs and UpdateHeadExternal read, then the
        ' vampire slider.
        Dim Customizations As UInt32 = 0
        If chkAHairE.Checked Then Customizations = Customizations Or 4
        If chkAFacialHairE.Checked Then Customizations = Customizations Or 8
        If chkAHairColorE.Checked Then Customizations = Customizations Or 64
        If Not gdcPreviewPanel.CurrentModel Is Nothing Then
            For i = 0 To gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure.Count - 1
                If gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure(i).External Then Customizations = Customizations Or CUInt(2 ^ (7 + i))
            Next
        End If
        Dim PCUS(7) As Byte
        BitConverter.GetBytes(Customizations).CopyTo(PCUS, 0)
        BitConverter.GetBytes(CUInt(tkbAVampire.Value)).CopyTo(PCUS, 4)
        SetEditedField(Record, "PCUS", PCUS)

        For i = 0 To Record.Fields.Count - 1
            Record.Fields(i).Size = Record.Fields(i).GetSize - 6
        Next
        Record.RecordSize = Record.GetSize - 24

        GetEditedNPCRecord = Record
    End Function

    Private Function GetNewField(ByVal FieldType As String, ByVal Data As Object) As clsTES5Mod.clsField
        GetNewField = New clsTES5Mod.clsField
        GetNewField.FieldType = FieldType
        GetNewField.Data = Data
    End Function

    ''' <summary>
    ''' Puts NewFields in place of every field of the given types, where the first of them stood,
    ''' or at the end when the record had none.
    ''' </summary>
    Private Sub SetEditedFields(ByVal Record As clsTES5Mod.clsRecord, ByVal FieldTypes() As String, ByVal NewFields As List(Of clsTES5Mod.clsField))
        Dim Index As Integer = Record.Fields.FindIndex(Function(Field) FieldTypes.Contains(Field.FieldType))
        Record.Fields.RemoveAll(Function(Field) FieldTypes.Contains(Field.FieldType))
        If Index = -1 Then Index = Record.Fields.Count
        Record.Fields.InsertRange(Index, NewFields)
    End Sub

    ''' <summary>
    ''' Data Nothing drops the field.
    ''' </summary>
    Private Sub SetEditedField(ByVal Record As clsTES5Mod.clsRecord, ByVal FieldType As String, ByVal Data As Object)
        Dim NewFields As New List(Of clsTES5Mod.clsField)
        If Not Data Is Nothing Then NewFields.Add(GetNewField(FieldType, Data))
        SetEditedFields(Record, {FieldType}, NewFields)
    End Sub

    ''' <summary>
    ''' The field's own bytes to edit in place, added zeroed with the given length when the record
    ''' has none.
    ''' </summary>
    Private Function GetEditedBytes(ByVal Record As clsTES5Mod.clsRecord, ByVal FieldType As String, ByVal Length As Integer) As Byte()
        Dim Index As Integer = Record.Fields.FindIndex(Function(Field) Field.FieldType = FieldType)
        If Index = -1 Then
            Record.Fields.Add(GetNewField(FieldType, New Byte(Length - 1) {}))
            Index = Record.Fields.Count - 1
        End If
        Return Record.Fields(Index).Data
    End Function

    ''' <summary>
    ''' Nothing when the combo's index is below Offset ("--NONE--" or no choice).
    ''' </summary>
    Private Function GetListFormID(ByVal Source As ComboBox, ByVal Records As List(Of clsTES5Mod.clsListItem), ByVal Offset As Integer) As Object
        If Source.SelectedIndex < Offset Then Return Nothing
        Return Records(Source.SelectedIndex - Offset).ID
    End Function

    ''' <summary>
    ''' "Name [00001A2B]" gives &amp;H1A2B.
    ''' </summary>
    Private Function GetRowFormID(ByVal Source As String) As UInt32
        Return Convert.ToUInt32(Source.Substring(Source.LastIndexOf("[") + 1, 8), 16)
    End Function

#End Region

End Class

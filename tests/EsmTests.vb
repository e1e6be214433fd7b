Imports System.IO
Imports GameData
Imports Skyrim_NPC_Editor
Imports Skyrim_NPC_Editor.clsTES5Mod
Imports Xunit

' Master, strings and plugin files written by stubs/GameData, read the way the form reads them.
Public Class EsmTests
    ''' <summary>
    ''' Writes the bytes to a fresh temporary file and returns a reader over a read-only stream at
    ''' its start. The caller must close that stream when it is done.
    ''' </summary>
    Private Shared Function Open(Data() As Byte) As clsTES5ModFile
        Dim FilePath As String = Path.GetTempFileName()
        File.WriteAllBytes(FilePath, Data)
        Dim Reader As New clsTES5ModFile
        Reader.TES5ModStream = File.Open(FilePath, FileMode.Open, FileAccess.Read)
        Return Reader
    End Function

    ''' <summary>
    ''' Gives one NPC field of each kind the reader decodes differently, and both NPC tests share
    ''' it. The SNAM bytes hold faction ID 1 with rank 2, and the CNTO bytes hold item ID 5 with
    ''' count 3, both little-endian. DNAM is three raw bytes.
    ''' </summary>
    Private Shared Function NPCFields() As Byte()()
        Return {EsmFile.TextField("EDID", "TestNPC"), EsmFile.UIntField("FULL", 77), EsmFile.UIntField("RNAM", &H13746),
                EsmFile.Field("SNAM", {1, 0, 0, 0, 2, 0, 0, 0}), EsmFile.Field("CNTO", {5, 0, 0, 0, 3, 0, 0, 0}),
                EsmFile.FloatField("NAM6", 0.5F), EsmFile.FloatField("NAM7", 40.0F), EsmFile.Field("DNAM", {9, 8, 7})}
    End Function

    ' The group walk of bgwLoadESM_DoWork, cut to the groups a test writes.
    Private Shared Function LoadESM(Reader As clsTES5ModFile) As Object()
        ' The results come back as one Object array in a fixed order: 0 TES4, 1 FACTs, 2 HDPTs, 3
        ' TXSTs, 4 CLFMs, 5 NPCs. The tests therefore pick their list by position.
        Dim NPCs As New List(Of clsRecord), HDPTs As New clsHDPTs, TXSTs As New clsTXSTs, CLFMs As New clsCLFMs
        Dim FACTs As New List(Of clsListItem)
        ' The TES4 header record must be read first, so that the stream sits on the first
        ' top-level group header.
        Dim TES4 As clsRecord = Reader.GetTES4Record
        ' Each pass reads one top-level group header. The loop only ends cleanly if every group is
        ' consumed or skipped to its exact end.
        While Reader.TES5ModStream.Position < Reader.TES5ModStream.Length
            Dim CurrentGroup As clsGroup = Reader.GetGroup
            Dim LoopCount As UInteger = 0
            Dim RecordSize As UInteger
            Select Case CurrentGroup.Label
                Case "FACT"
                    ' GroupSize counts the group's own 24-byte header, which GetGroup has already
                    ' read, so the records fill GroupSize - 24 bytes. Each record adds its 24-byte
                    ' header plus its data size. For example, one record of 40 data bytes makes
                    ' GroupSize 88, and LoopCount goes from 0 to 64, which stops the loop.
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        FACTs.Add(Reader.GetGenericListItem)
                        ' The FACT and NPC_ readers report the size on the item they return, so
                        ' the size is taken from the last item added.
                        LoopCount += 24 + FACTs.Last.RecordSize
                    Loop
                Case "HDPT"
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ' The HDPT, TXST and CLFM readers return the record size through their
                        ' ByRef argument, which is set to zero before each call.
                        RecordSize = 0
                        HDPTs.Items.Add(Reader.GetHDPTRecord(RecordSize))
                        LoopCount += 24 + RecordSize
                    Loop
                Case "TXST"
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        RecordSize = 0
                        TXSTs.Items.Add(Reader.GetTXSTRecord(RecordSize))
                        LoopCount += 24 + RecordSize
                    Loop
                Case "CLFM"
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        RecordSize = 0
                        CLFMs.Items.Add(Reader.GetCLFMRecord(RecordSize))
                        LoopCount += 24 + RecordSize
                    Loop
                Case "NPC_"
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        NPCs.Add(Reader.GetNPCRecord())
                        LoopCount += 24 + NPCs.Last.RecordSize
                    Loop
                Case Else
                    ' Any other group is skipped whole by seeking past its contents, since its
                    ' header has already been read.
                    Reader.TES5ModStream.Seek(CurrentGroup.GroupSize - (24), IO.SeekOrigin.Current)
            End Select
        End While
        Reader.TES5ModStream.Close()
        Return {TES4, FACTs, HDPTs, TXSTs, CLFMs, NPCs}
    End Function

    <Fact>
    Public Sub MasterFile_GroupWalkSkipsOtherGroupsAndListsItems()
        ' The WRLD group comes first and must be skipped for the FACT group to be reached. The
        ' second FACT record is compressed and puts XNAM ahead of EDID, so its editor ID has to be
        ' found by field type, not by position.
        Dim Result = LoadESM(Open(EsmFile.MasterFile(
            EsmFile.Group("WRLD", EsmFile.Record("WRLD", &H3C, EsmFile.TextField("EDID", "Tamriel"))),
            EsmFile.Group("FACT", EsmFile.Record("FACT", &H13, EsmFile.TextField("EDID", "GuardFaction"), EsmFile.Field("DATA", {1, 2})),
                                  EsmFile.CompressedRecord("FACT", &H14, EsmFile.Field("XNAM", {0}), EsmFile.TextField("EDID", "ThiefFaction"))))))
        Dim TES4 As clsRecord = Result(0)
        Assert.Equal("TES4", TES4.Type)
        ' The stub's master header carries "GameData" in its second field.
        Assert.Equal("GameData", TES4.Fields(1).Data)
        Dim FACTs As List(Of clsListItem) = Result(1)
        Assert.Equal(2, FACTs.Count)
        Assert.Equal("GuardFaction", FACTs(0).Value)
        Assert.Equal(&H13UI, FACTs(0).ID)
        ' RecordSize is the record's data size without its 24-byte header. Here that is the EDID
        ' field's bytes plus 8 for DATA, which is a 6-byte field header (type and size) followed
        ' by two data bytes.
        Assert.Equal(CUInt(EsmFile.TextField("EDID", "GuardFaction").Length + 8), FACTs(0).RecordSize)
        Assert.Equal("ThiefFaction", FACTs(1).Value)
        Assert.Equal(&H14UI, FACTs(1).ID)
    End Sub

    <Fact>
    Public Sub GetNPCRecord_DecodesFieldsByType()
        ' Index 5 of the result is the NPC list, and Single also checks that exactly one record
        ' came out of the group.
        Dim NPC As clsRecord = CType(LoadESM(Open(EsmFile.MasterFile(EsmFile.Group("NPC_", EsmFile.Record("NPC_", &H1A2B, NPCFields())))))(5), List(Of clsRecord)).Single
        Assert.Equal(&H1A2BUI, NPC.ID)
        ' The fields keep the order they have in the file.
        Assert.Equal({"EDID", "FULL", "RNAM", "SNAM", "CNTO", "NAM6", "NAM7", "DNAM"}, NPC.Fields.Select(Function(F) F.FieldType))
        Assert.Equal("TestNPC", NPC.Fields(0).Data)
        Assert.Equal(77UI, NPC.Fields(1).Data)
        Assert.Equal(&H13746UI, NPC.Fields(2).Data)
        ' SNAM data is an object: bytes 1,0,0,0 give ID 1, and the fifth byte gives rank 2.
        Assert.Equal(1UI, NPC.Fields(3).Data.ID)
        Assert.Equal(CByte(2), NPC.Fields(3).Data.Rank)
        Assert.Equal(5UI, NPC.Fields(4).Data.ID)
        ' The CNTO bytes 5,0,0,0,3,0,0,0 give item ID 5 and count 3.
        Assert.Equal(3, NPC.Fields(4).Data.Count)
        Assert.Equal(0.5F, NPC.Fields(5).Data)
        Assert.Equal(40.0F, NPC.Fields(6).Data)
        ' DNAM comes back as its raw bytes.
        Assert.Equal(New Byte() {9, 8, 7}, NPC.Fields(7).Data)
    End Sub

    <Fact>
    Public Sub GetNPCRecord_InflatesCompressedRecord()
        Dim NPCs As List(Of clsRecord) = LoadESM(Open(EsmFile.MasterFile(EsmFile.Group("NPC_",
            EsmFile.CompressedRecord("NPC_", 1, NPCFields()), EsmFile.Record("NPC_", 2, EsmFile.TextField("EDID", "Next"))))))(5)
        ' A count of two shows that the size added for the compressed record left room in the
        ' group to read the plain record after it.
        Assert.Equal(2, NPCs.Count)
        ' Flags keep the compression bit that the stub sets (&H40000), even though the data has
        ' been inflated.
        Assert.Equal(&H40000UI, NPCs(0).Flags)
        Assert.Equal(8, NPCs(0).Fields.Count)
        ' The inflated fields decode exactly as they do in the uncompressed record.
        Assert.Equal("TestNPC", NPCs(0).Fields(0).Data)
        Assert.Equal(40.0F, NPCs(0).Fields(6).Data)
        Assert.Equal("Next", NPCs(1).Fields(0).Data)
    End Sub

    <Fact>
    Public Sub GetHDPTRecord_ReadsPathsPartsAndTriPairs()
        ' PNAM gives the part type and the two HNAM fields give extra parts. Each NAM0 tri type is
        ' followed by its NAM1 path, and TNAM gives the texture set.
        Dim HDPTs As clsHDPTs = LoadESM(Open(EsmFile.MasterFile(EsmFile.Group("HDPT", EsmFile.Record("HDPT", &HE40,
            EsmFile.TextField("EDID", "HumanHead"), EsmFile.TextField("MODL", "Actors\Character\Head.nif"), EsmFile.Field("DATA", {1}),
            EsmFile.UIntField("PNAM", 1), EsmFile.UIntField("HNAM", &H51), EsmFile.UIntField("HNAM", &H52),
            EsmFile.UIntField("NAM0", 0), EsmFile.TextField("NAM1", "Head.tri"), EsmFile.UIntField("NAM0", 2), EsmFile.TextField("NAM1", "HeadChargen.tri"),
            EsmFile.UIntField("TNAM", &H700))))))(2)
        ' Head parts are looked up by editor ID.
        Dim Part As clsHDPT = HDPTs.GetHDPT("HumanHead")
        Assert.Equal(&HE40UI, Part.FormID)
        Assert.Equal("Actors\Character\Head.nif", Part.NifPath)
        Assert.Equal(1UI, Part.Type)
        ' Repeated HNAM fields are collected in file order.
        Assert.Equal({&H51UI, &H52UI}, Part.PartsID)
        ' Each NAM0 type pairs with the NAM1 path that follows it, index by index: type 0 with
        ' Head.tri and type 2 with HeadChargen.tri.
        Assert.Equal({0UI, 2UI}, Part.TriTypes)
        Assert.Equal({"Head.tri", "HeadChargen.tri"}, Part.TriPaths)
        Assert.Equal(&H700UI, Part.TextureID)
    End Sub

    <Fact>
    Public Sub GetTXSTRecord_ReadsTexturePaths()
        ' The record is compressed, and DNAM sits between the TX fields without disturbing how
        ' they are read.
        Dim TXSTs As clsTXSTs = LoadESM(Open(EsmFile.MasterFile(EsmFile.Group("TXST", EsmFile.CompressedRecord("TXST", &H700,
            EsmFile.TextField("EDID", "SkinHead"), EsmFile.TextField("TX00", "head.dds"), EsmFile.TextField("TX01", "head_msn.dds"),
            EsmFile.Field("DNAM", {0, 0}), EsmFile.TextField("TX03", "head_sk.dds"), EsmFile.TextField("TX07", "head_s.dds"))))))(3)
        ' Texture sets are looked up by form ID, unlike head parts and colours.
        Dim Texture As clsTXST = TXSTs.GetTXST(&H700UI)
        Assert.Equal("SkinHead", Texture.EDID)
        Assert.Equal("head.dds", Texture.DiffusePath)
        Assert.Equal("head_msn.dds", Texture.NormalPath)
        Assert.Equal("head_sk.dds", Texture.SkinPath)
        ' No field here supplies the complexion path, so it reads as an empty string.
        Assert.Equal("", Texture.ComplexionPath)
        Assert.Equal("head_s.dds", Texture.SpecularPath)
    End Sub

    <Fact>
    Public Sub GetCLFMRecord_ScalesColourBytesToTwo()
        ' The CNAM bytes are red, green, blue and a fourth byte.
        Dim CLFMs As clsCLFMs = LoadESM(Open(EsmFile.MasterFile(EsmFile.Group("CLFM", EsmFile.Record("CLFM", &HA04,
            EsmFile.TextField("EDID", "HairColor"), EsmFile.Field("CNAM", {255, 51, 0, 0}), EsmFile.Field("FNAM", {1, 0, 0, 0}))))))(4)
        Dim Colour As clsCLFM = CLFMs.GetCLFM("HairColor")
        ' Each colour byte is scaled so that 255 maps to 2.0. Red 255 gives 2.0, green 51 gives 51
        ' / 255 * 2 = 0.4 (checked to five decimals because the float is inexact), and blue 0
        ' gives 0.
        Assert.Equal(2.0F, Colour.Color.R)
        Assert.Equal(0.4F, Colour.Color.G, 5)
        Assert.Equal(0.0F, Colour.Color.B)
    End Sub

    <Fact>
    Public Sub StringsFile_ReadThroughGetString()
        Dim Reader As clsTES5ModFile = Open(StringsFile.Strings(New Dictionary(Of UInt32, String) From {{77, "Lydia"}, {5, ""}, {900, "Iron Sword"}}))
        ' bgwLoadStrings_DoWork
        Dim ReturnList As New List(Of clsString)
        ' The strings file opens with the entry count and then the data size, each a 4-byte
        ' unsigned integer.
        Dim Count As UInteger = Reader.ReadUInteger()
        Dim DataSize As UInteger = Reader.ReadUInteger()
        ' Count directory entries of 8 bytes each follow the 8-byte header, so the string data
        ' starts at 8 + Count * 8. For these three entries that is 32.
        Dim UnicodeDataPos As UInteger = (8 + (Count * 8))
        For i As Integer = 0 To Count - 1
            ' GetString is given the start of the data area so it can find the text of the next
            ' directory entry.
            ReturnList.Add(Reader.GetString(UnicodeDataPos))
        Next
        ' The stream stops where the data area begins, so after each read GetString leaves the
        ' stream at the next directory entry.
        Assert.Equal(UnicodeDataPos, Reader.TES5ModStream.Position)
        Reader.TES5ModStream.Close()
        Assert.Equal({77UI, 5UI, 900UI}, ReturnList.Select(Function(S) S.ID))
        ' The empty string under ID 5 keeps its place in the order.
        Assert.Equal({"Lydia", "", "Iron Sword"}, ReturnList.Select(Function(S) S.Value))
    End Sub

    <Fact>
    Public Sub PluginNPC_WrittenWithWriteESPFile_ReadsBackFieldForField()
        ' The plugin reading of btnSwitchNPCSource_Click, cut to one NPC_ group after another group.
        Dim ModFile As clsTES5ModFile = Open(EsmFile.PluginFile(EsmFile.Group("FACT", EsmFile.Record("FACT", 9, EsmFile.TextField("EDID", "F"))),
            EsmFile.Group("NPC_", EsmFile.Record("NPC_", &H1A2B, EsmFile.TextField("EDID", "TestNPC"), EsmFile.TextField("FULL", "Lydia"),
                EsmFile.Field("NAM5", {255, 0}), EsmFile.Field("SNAM", {1, 0, 0, 0, 2, 0, 0, 0}), EsmFile.Field("CNTO", {5, 0, 0, 0, 3, 0, 0, 0}),
                EsmFile.UIntField("SPCT", 1), EsmFile.UIntField("RNAM", &H13746), EsmFile.FloatField("NAM6", 0.5F), EsmFile.UIntField("NAM8", 1), EsmFile.Field("DNAM", {9, 8, 7})))))
        Dim ExternalNPCs As New List(Of clsRecord)
        ' The header record is read only to move the stream past it.
        ModFile.GetTES4Record()
        Do Until ModFile.TES5ModStream.Position >= ModFile.TES5ModStream.Length
            Dim Group As clsGroup = ModFile.GetGroup()
            If Group.Label = "NPC_" Then
                Dim RecordsCounter As UInteger = 0
                ' This uses the same arithmetic as LoadESM: each record takes its 24-byte header
                ' plus RecordSize, inside GroupSize minus the group's own 24 bytes.
                While RecordsCounter < (Group.GroupSize - 24)
                    ExternalNPCs.Add(ModFile.GetExternalNPCRecord)
                    RecordsCounter += 24 + ExternalNPCs.Last.RecordSize
                End While
            Else
                ' The FACT group ahead of NPC_ is skipped by seeking over its contents.
                ModFile.TES5ModStream.Seek(Group.GroupSize - 24, IO.SeekOrigin.Current)
            End If
        Loop
        ModFile.TES5ModStream.Close()
        Dim Source As clsRecord = ExternalNPCs.Single
        ' In a plugin NPC, FULL is read as text, whereas in the master test it is a 4-byte
        ' unsigned integer.
        Assert.Equal("Lydia", Source.Fields(1).Data)
        ' GetEditedNPCRecord's clone: its faction and item entries are its own.
        Dim Clone As clsRecord = Source.Clone
        ' Changing the rank and count on the clone must leave Source's SNAM and CNTO objects
        ' untouched. The copy read back below still shows rank 2 and count 3.
        Clone.Fields(3).Data.Rank = 9
        Clone.Fields(4).Data.Count = 9

        ' btnCreateMod_Click
        Dim OutPath As String = Path.GetTempFileName()
        Dim esp As New clsTES5ModFile
        esp.TES5ModStream = New IO.FileStream(OutPath, IO.FileMode.Create)
        ' Writes a plugin header followed by one NPC_ group holding Source.
        esp.WriteESPFile(Source)
        esp.TES5ModStream.Close()

        Dim Reader As clsTES5ModFile = Open(File.ReadAllBytes(OutPath))
        Dim TES4 As clsRecord = Reader.GetTES4Record()
        ' The written header holds these four fields in this order, and MAST names Skyrim.esm as
        ' the master.
        Assert.Equal({"HEDR", "CNAM", "MAST", "DATA"}, TES4.Fields.Select(Function(F) F.FieldType))
        Assert.Equal("Skyrim.esm", TES4.Fields(2).Data)
        Dim NPCGroup As clsGroup = Reader.GetGroup()
        Assert.Equal("NPC_", NPCGroup.Label)
        ' The group size is the 24-byte group header, plus the 24-byte record header, plus the
        ' record's data size.
        Assert.Equal(24UI + 24UI + Source.RecordSize, NPCGroup.GroupSize)
        Dim Copy As clsRecord = Reader.GetExternalNPCRecord()
        ' The stream ending here shows the file holds that one record and nothing after it.
        Assert.Equal(Reader.TES5ModStream.Length, Reader.TES5ModStream.Position)
        Reader.TES5ModStream.Close()
        Assert.Equal(Source.ID, Copy.ID)
        Assert.Equal(Source.RecordSize, Copy.RecordSize)
        Assert.Equal(Source.Fields.Count, Copy.Fields.Count)
        For i = 0 To Source.Fields.Count - 1
            Assert.Equal(Source.Fields(i).FieldType, Copy.Fields(i).FieldType)
            Assert.Equal(Source.Fields(i).Size, Copy.Fields(i).Size)
            Select Case Source.Fields(i).FieldType
                ' SNAM and CNTO data are objects, so only their IDs are compared here, and rank
                ' and count are checked after the loop. All other field data is compared by value.
                Case "SNAM", "CNTO"
                    Assert.Equal(Source.Fields(i).Data.ID, Copy.Fields(i).Data.ID)
                Case Else
                    Assert.Equal(Source.Fields(i).Data, Copy.Fields(i).Data)
            End Select
        Next
        Assert.Equal(CByte(2), Copy.Fields(3).Data.Rank)
        Assert.Equal(3, Copy.Fields(4).Data.Count)
    End Sub

    <Fact>
    Public Sub SByteAndCharTakeOneByteWrittenAndRead()
        Dim FilePath As String = Path.GetTempFileName()
        Dim Writer As New clsTES5ModFile
        Writer.TES5ModStream = File.Open(FilePath, FileMode.Create)
        ' -56 is stored in one byte as 256 - 56 = 200, and 'A' is stored as its code, 65.
        Writer.WriteSByte(-56)
        Writer.WriteChar("A"c)
        Writer.WriteSByte(7)
        Writer.TES5ModStream.Close()
        Assert.Equal(New Byte() {200, 65, 7}, File.ReadAllBytes(FilePath))
        Dim Reader As clsTES5ModFile = Open(File.ReadAllBytes(FilePath))
        ' Reading the bytes back yields the same values in the same order, so each type takes
        ' exactly one byte whether written or read.
        Assert.Equal(CSByte(-56), Reader.ReadSByte())
        Assert.Equal("A"c, Reader.ReadChar())
        Assert.Equal(CSByte(7), Reader.ReadSByte())
        Reader.TES5ModStream.Close()
    End Sub
End Class

' Stands in for the game's install: it writes a small one into a folder (Data\Skyrim.esm,
' Data\Strings\Skyrim_English.STRINGS, Data\Skyrim - Meshes.bsa, Data\Skyrim - Textures.bsa and
' loose custom hair and beard meshes) and registers it as the editor's LoadPaths looks for it.
'
' Public API:
'   Install.Create(Folder, Optional Register = True) As String
'       writes the install into Folder and, when Register, sets HKLM\Software\Bethesda Softworks\
'       Skyrim "Installed Path" to it (Mono: MONO_REGISTRY_PATH moves HKLM); returns that path, the
'       full folder ending in a separator.
'   Install.Unregister()   removes that key (no install registered).
'
' Content (one editable race, NordRace, both genders; one race that is not editable, AlduinRace):
'   NPCs (fixed-list names):  Abelone      0001A0A1  Nord female, face mesh in the archive
'                             Addvar       0001A0B2  Nord male, face mesh, compressed record
'                             AcolyteJenssen 0001A0C3 Nord male, no face mesh (built from parts)
'                             AlduinBase   0001A0D4  AlduinRace (not editable), health 3000
'   Head parts per gender: head, mouth, hair (female hair has the sub-part HairlineFemale04),
'   eyes, brows, a mark; a beard for the male. Each has its mesh, race/base/chargen .tri and
'   texture set. Complexions, hair colours (and a feather colour), factions, classes, voices,
'   combat styles, outfits, packages, spells, a shout, items in WEAP and MISC, a KYWD group that
'   the editor skips, and loose custom hairs and a beard under Data\meshes\actors\character\character assets.
Imports Microsoft.Win32

Public Class Install
    Private Const Assets As String = "Actors\Character\Character Assets\"
    Private Const FaceGeom As String = "meshes\actors\character\facegendata\facegeom\skyrim.esm\"
    Private Const FaceTint As String = "textures\actors\character\facegendata\facetint\skyrim.esm\"

    ' One head part: its record, its mesh shape and its texture set.
    Private Class Part
        Public EDID As String
        Public FormID As UInt32
        Public Type As UInt32
        Public Model As String          ' MODL, under meshes\, without ".nif"
        Public TexDir As String         ' texture folder under textures\actors\character\
        Public Shader As Integer
        Public Alpha As Boolean
        Public SubParts As New List(Of UInt32)
        Public Color() As Byte
        Public Geometry As Mesh
    End Class

    Private Class Mesh
        Public Vertices As New List(Of Single())
        Public Normals As New List(Of Single())
        Public UVs As New List(Of Single())
        Public Triangles As New List(Of Integer())
    End Class

    Public Shared Function Create(Folder As String, Optional Register As Boolean = True) As String
        Dim Root As String = IO.Path.GetFullPath(Folder).TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        Dim Data As String = IO.Path.Combine(Root, "Data")
        Dim Parts As List(Of Part) = HeadParts()
        IO.Directory.CreateDirectory(IO.Path.Combine(Data, "Strings"))
        IO.File.WriteAllBytes(IO.Path.Combine(Data, "Skyrim.esm"), MasterFile(Parts))
        IO.File.WriteAllBytes(IO.Path.Combine(Data, "Strings", "Skyrim_English.STRINGS"), StringsFile.Strings(New Dictionary(Of UInt32, String) From {
            {1UI, "Abelone"}, {2UI, "Addvar"}, {3UI, "Acolyte Jenssen"}, {4UI, "Alduin"}}))
        IO.File.WriteAllBytes(IO.Path.Combine(Data, "Skyrim - Meshes.bsa"), BsaFile.MeshesArchive(Meshes(Parts)))
        IO.File.WriteAllBytes(IO.Path.Combine(Data, "Skyrim - Textures.bsa"), BsaFile.TexturesArchive(Textures(Parts)))

        ' Custom hairs and beard: the same head parts as loose files at their MODL paths under
        ' Data\meshes (lowercase), in a larger shape.
        For Each P In Parts.Where(Function(x) x.EDID = "HairFemaleNord04" Or x.EDID = "HairMaleNord10" Or x.EDID = "BeardMaleHumanShort01")
            Dim Custom As New Part With {.EDID = P.EDID, .Type = P.Type, .Model = P.Model, .TexDir = P.TexDir, .Shader = P.Shader, .Alpha = P.Alpha,
                                         .Geometry = If(P.Type = 3, Ellipsoid(0, -1, 5, 12, 13, 11), Ellipsoid(0, 6, -8, 8, 5, 6))}
            Dim Loose As String = IO.Path.Combine({Data, "meshes"}.Concat(P.Model.ToLower.Split("\"c)).ToArray) & ".nif"
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Loose))
            IO.File.WriteAllBytes(Loose, NifWriter.HeadPartMesh(Shape(Custom, Nothing)))
        Next

        If Register Then
            Using Key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Bethesda Softworks\Skyrim")
                Key.SetValue("Installed Path", Root)
            End Using
        End If
        Return Root
    End Function

    ' Run as a program: writes and registers the install in the folder that the command line names.
    Public Shared Sub Main(Args As String())
        Console.WriteLine(Create(Args(0)))
    End Sub

    Public Shared Sub Unregister()
        Registry.LocalMachine.DeleteSubKeyTree("Software\Bethesda Softworks\Skyrim", False)
    End Sub

#Region "Head parts"
    Private Shared Function HeadParts() As List(Of Part)
        Dim L As New List(Of Part)
        ' Female: head, mouth, hair with its hairline sub-part, eyes, brows, mark.
        L.Add(NewPart("FemaleHeadNord", &H101, 1, "FemaleHead", "female", 4, False, {205, 170, 150}, Ellipsoid(0, 0, 0, 8, 9, 11)))
        L.Add(NewPart("FemaleMouthHumanoidDefault", &H102, 0, "FemaleMouth", "female", 0, False, {170, 80, 80}, Ellipsoid(0, 7, -5, 3, 1, 1)))
        L.Add(NewPart("HairFemaleNord04", &H103, 3, "Hair\FemaleHair04", "hair", 6, True, {180, 180, 180}, Ellipsoid(0, -1, 4, 9, 10, 9)))
        L.Add(NewPart("HairlineFemale04", &H104, 3, "Hair\HairLineFemale04", "hair", 6, True, {180, 180, 180}, Ellipsoid(0, 1, 5, 8.5, 9.5, 7)))
        L(2).SubParts.Add(&H104)
        L.Add(NewPart("FemaleEyesHumanHazelBrown", &H105, 2, "EyesFemale", "eyes", 16, False, {120, 80, 40}, Eyes()))
        L.Add(NewPart("FemaleBrowsHuman01", &H106, 6, "FemaleBrows01", "female", 6, True, {90, 70, 50}, Ellipsoid(0, 8, 3, 5, 0.5, 0.6)))
        L.Add(NewPart("MarksFemaleHumanoid01LeftGash", &H107, 5, "MarksFemaleGash01", "female", 0, True, {150, 60, 60}, Ellipsoid(-5, 6, -1, 1, 0.5, 2)))
        ' Male: head, mouth, hair, eyes, brows, beard, mark.
        L.Add(NewPart("MaleHeadNord", &H111, 1, "MaleHead", "male", 4, False, {195, 160, 140}, Ellipsoid(0, 0, 0, 9, 10, 12)))
        L.Add(NewPart("MaleMouthHumanoidDefault", &H112, 0, "MaleMouth", "male", 0, False, {160, 80, 80}, Ellipsoid(0, 8, -6, 3, 1, 1)))
        L.Add(NewPart("HairMaleNord10", &H113, 3, "Hair\MaleHair10", "hair", 6, True, {180, 180, 180}, Ellipsoid(0, -1, 5, 10, 11, 8)))
        L.Add(NewPart("MaleEyesHumanLightBlue", &H114, 2, "EyesMale", "eyes", 16, False, {90, 140, 200}, Eyes()))
        L.Add(NewPart("BrowsMaleHumanoid02", &H115, 6, "MaleBrows02", "male", 6, True, {80, 60, 40}, Ellipsoid(0, 9, 3, 6, 0.6, 0.8)))
        L.Add(NewPart("BeardMaleHumanShort01", &H116, 4, "Beards\BeardShort01", "hair", 6, True, {180, 180, 180}, Ellipsoid(0, 6, -8, 7, 4, 5)))
        L.Add(NewPart("MarksMaleHumanoid01LeftGash", &H117, 5, "MarksMaleGash01", "male", 0, True, {150, 60, 60}, Ellipsoid(-6, 7, -1, 1, 0.5, 2)))
        Return L
    End Function

    Private Shared Function NewPart(EDID As String, FormID As UInt32, Type As UInt32, Model As String, TexDir As String, Shader As Integer, Alpha As Boolean, Color() As Byte, Geometry As Mesh) As Part
        Return New Part With {.EDID = EDID, .FormID = FormID, .Type = Type, .Model = Assets & Model, .TexDir = TexDir, .Shader = Shader, .Alpha = Alpha, .Color = Color, .Geometry = Geometry}
    End Function

    ' A part's texture set: its own record (form ID + &H100) with paths as the master file gives
    ' them (under textures\); the head has a skin and a specular map too.
    Private Shared Function TexturePaths(P As Part) As String()
        Dim Name As String = "actors\character\" & P.TexDir & "\" & P.Model.Substring(P.Model.LastIndexOf("\"c) + 1).ToLower
        If P.Type = 1 Then Return {Name & ".dds", Name & "_msn.dds", Name & "_sk.dds", "", "", "", "", Name & "_s.dds", ""}
        Return {Name & ".dds", Name & "_msn.dds", "", "", "", "", "", "", ""}
    End Function

    ' A part's mesh shape, textures from its texture set; a face mesh's head adds the NPC's tint map.
    Private Shared Function Shape(P As Part, FaceTintMap As String) As NifShape
        Dim S As New NifShape With {.Name = P.EDID, .ShaderType = P.Shader, .Alpha = P.Alpha}
        S.Vertices = P.Geometry.Vertices : S.Normals = P.Geometry.Normals : S.UVs = P.Geometry.UVs : S.Triangles = P.Geometry.Triangles
        S.BoneNames.Add("NPC Head [Head]")
        S.Textures = TexturePaths(P).Select(Function(T) If(T = "", "", "textures\" & T)).ToArray
        If P.Type = 1 And FaceTintMap IsNot Nothing Then S.Textures(6) = FaceTintMap
        If P.Shader = 6 Then S.TintColor = {0.8, 0.6, 0.3}
        ' Hair meshes are skinned to the hair body part.
        If P.Type = 3 Then S.Partitions = New List(Of NifPartition) From {New NifPartition With {.TriangleCount = S.Triangles.Count, .BodyPart = 131}}
        Return S
    End Function
#End Region

#Region "Geometry and morphs"
    ' A latitude-longitude ellipsoid: 5 rings of 7 vertices (seam and poles repeated), 48 triangles.
    Private Shared Function Ellipsoid(CX As Single, CY As Single, CZ As Single, RX As Single, RY As Single, RZ As Single) As Mesh
        Dim M As New Mesh
        Const Rings As Integer = 4, Segments As Integer = 6
        For R = 0 To Rings
            Dim Phi As Double = Math.PI * R / Rings
            For S = 0 To Segments
                Dim Theta As Double = 2 * Math.PI * S / Segments
                Dim NX As Double = Math.Sin(Phi) * Math.Cos(Theta), NY As Double = Math.Sin(Phi) * Math.Sin(Theta), NZ As Double = Math.Cos(Phi)
                M.Vertices.Add(New Single() {CSng(CX + RX * NX), CSng(CY + RY * NY), CSng(CZ + RZ * NZ)})
                Dim Length As Double = Math.Sqrt((NX / RX) ^ 2 + (NY / RY) ^ 2 + (NZ / RZ) ^ 2)
                M.Normals.Add(New Single() {CSng(NX / RX / Length), CSng(NY / RY / Length), CSng(NZ / RZ / Length)})
                M.UVs.Add(New Single() {CSng(S / Segments), CSng(R / Rings)})
            Next
        Next
        For R = 0 To Rings - 1
            For S = 0 To Segments - 1
                Dim A As Integer = R * (Segments + 1) + S
                M.Triangles.Add(New Integer() {A, A + Segments + 1, A + 1})
                M.Triangles.Add(New Integer() {A + 1, A + Segments + 1, A + Segments + 2})
            Next
        Next
        Return M
    End Function

    ' Two eyeballs in one mesh.
    Private Shared Function Eyes() As Mesh
        Dim M As Mesh = Ellipsoid(-3, 7, 2, 1.2, 1.2, 1.2)
        Dim Second As Mesh = Ellipsoid(3, 7, 2, 1.2, 1.2, 1.2)
        Dim Offset As Integer = M.Vertices.Count
        M.Vertices.AddRange(Second.Vertices) : M.Normals.AddRange(Second.Normals) : M.UVs.AddRange(Second.UVs)
        M.Triangles.AddRange(Second.Triangles.Select(Function(T) T.Select(Function(I) I + Offset).ToArray))
        Return M
    End Function

    ' A morph moving every vertex by Delta(vertex) (units), stored as Int16 with scale 0.001.
    Private Shared Function Morph(Name As String, M As Mesh, Delta As Func(Of Single(), Single())) As TriMorph
        Dim Deltas As New List(Of Short)
        For Each V In M.Vertices
            Deltas.AddRange(Delta(V).Select(Function(D) CShort(Math.Round(D * 1000))))
        Next
        Return New TriMorph(Name, 0.001F, Deltas.ToArray)
    End Function

    Private Shared Function Tri(M As Mesh, Morphs() As TriMorph) As Byte()
        Return TriFile.Tri(M.Vertices.SelectMany(Function(V) V).ToArray, M.Triangles.SelectMany(Function(T) T.Select(Function(I) CUInt(I))).ToArray,
                           M.UVs.SelectMany(Function(U) U).ToArray, Morphs)
    End Function

    ' Race tri: the race morph (taller); base tri: SkinnyMorph (narrower); chargen tri: some of the
    ' morphs the eyes, nose and lips lists and the sliders name, each a shift forward, up or out.
    Private Shared Function RaceTri(M As Mesh) As Byte()
        Return Tri(M, {Morph("NordRace", M, Function(V) {0, 0, V(2) * 0.05F})})
    End Function

    Private Shared Function BaseTri(M As Mesh) As Byte()
        Return Tri(M, {Morph("SkinnyMorph", M, Function(V) {-V(0) * 0.15F, -V(1) * 0.05F, 0})})
    End Function

    Private Shared Function ChargenTri(M As Mesh) As Byte()
        Dim Shifts As New Dictionary(Of String, Single()) From {
            {"EyesType1", {0, 0.3, 0.3}}, {"NoseType1", {0, 0.8, 0}}, {"LipType1", {0, 0.4, -0.4}}, {"VampireMorph", {0, -0.5, 0.2}},
            {"NoseLong", {0, 1.5, 0}}, {"NoseShort", {0, -1, 0}}, {"JawUp", {0, 0, 0.8}}, {"JawDown", {0, 0, -0.8}},
            {"CheeksIn", {-0.5, 0, 0}}, {"CheeksOut", {0.5, 0, 0}}, {"BrowUp", {0, 0, 0.5}}, {"BrowDown", {0, 0, -0.5}},
            {"ChinWide", {0.6, 0, 0}}, {"ChinThin", {-0.6, 0, 0}}}
        ' Sideways shifts point away from the middle, so both halves move alike.
        Return Tri(M, Shifts.Select(Function(S) Morph(S.Key, M, Function(V) {S.Value(0) * Math.Sign(V(0)), S.Value(1), S.Value(2)})).ToArray)
    End Function
#End Region

#Region "Archives"
    Private Shared Function Meshes(Parts As List(Of Part)) As Dictionary(Of String, Byte())
        Dim Files As New Dictionary(Of String, Byte())
        For Each P In Parts
            Dim Name As String = ("meshes\" & P.Model).ToLower
            Files(Name & ".nif") = NifWriter.HeadPartMesh(Shape(P, Nothing))
            Files(Name & "races.tri") = RaceTri(P.Geometry)
            Files(Name & ".tri") = BaseTri(P.Geometry)
            Files(Name & "chargen.tri") = ChargenTri(P.Geometry)
        Next
        ' Face meshes: shapes named after the NPC's head parts.
        Files(FaceGeom & "0001a0a1.nif") = FaceMesh(Parts, &H1A0A1UI, "FemaleHeadNord", "FemaleMouthHumanoidDefault", "HairFemaleNord04", "HairlineFemale04", "FemaleEyesHumanHazelBrown", "FemaleBrowsHuman01")
        Files(FaceGeom & "0001a0b2.nif") = FaceMesh(Parts, &H1A0B2UI, "MaleHeadNord", "MaleMouthHumanoidDefault", "HairMaleNord10", "MaleEyesHumanLightBlue", "BrowsMaleHumanoid02", "BeardMaleHumanShort01")
        Return Files
    End Function

    Private Shared Function FaceMesh(Parts As List(Of Part), FormID As UInt32, ParamArray Names() As String) As Byte()
        Return NifWriter.FaceMesh(Names.Select(Function(N) Shape(Parts.First(Function(P) P.EDID = N), FaceTint & FormID.ToString("x8") & ".dds")))
    End Function

    Private Shared Function Textures(Parts As List(Of Part)) As Dictionary(Of String, Byte())
        Dim Files As New Dictionary(Of String, Byte())
        For Each P In Parts
            For Each T In TexturePaths(P).Where(Function(x) x <> "")
                If T.EndsWith("_msn.dds") Then
                    Files("textures\" & T) = DdsFile.Dds(4, 4, 128, 128, 255, 255)
                ElseIf T.EndsWith("_s.dds") Then
                    Files("textures\" & T) = DdsFile.Dds(4, 4, 40, 40, 40, 255)
                Else
                    Files("textures\" & T) = DdsFile.Dds(4, 4, P.Color(0), P.Color(1), P.Color(2), 255)
                End If
            Next
        Next
        For Each Name In {"femaleheadcomplexion01", "maleheadcomplexion01"}
            Files("textures\actors\character\" & Name.Remove(Name.IndexOf("head")) & "\" & Name & ".dds") = DdsFile.Dds(4, 4, 128, 120, 110, 255)
        Next
        For Each ID In {"0001a0a1", "0001a0b2"}
            Files(FaceTint & ID & ".dds") = DdsFile.Dds(4, 4, 150, 120, 110, 255)
        Next
        ' A folder outside textures\actors\character, which the editor leaves out.
        Files("textures\effects\fxwhite.dds") = DdsFile.Dds(4, 4, 255, 255, 255, 255)
        Return Files
    End Function
#End Region

#Region "Master file"
    Private Shared Function MasterFile(Parts As List(Of Part)) As Byte()
        Dim G As New List(Of Byte())
        ' A group the editor skips.
        G.Add(EsmFile.Group("KYWD", Generic("KYWD", &HF01, "ActorTypeNPC")))

        Dim TXSTs As New List(Of Byte())
        For Each P In Parts
            Dim T() As String = TexturePaths(P)
            Dim Fields As New List(Of Byte()) From {EsmFile.TextField("EDID", P.EDID & "TXST"), EsmFile.Field("OBND", New Byte(11) {}),
                EsmFile.TextField("TX00", T(0)), EsmFile.TextField("TX01", T(1))}
            If T(2) <> "" Then Fields.Add(EsmFile.TextField("TX03", T(2)))
            If T(7) <> "" Then Fields.Add(EsmFile.TextField("TX07", T(7)))
            Fields.Add(EsmFile.Field("DNAM", New Byte(1) {}))
            TXSTs.Add(EsmFile.Record("TXST", P.FormID + &H100UI, Fields.ToArray))
        Next
        ' Complexions: "SkinHead" + gender + race in the editor ID.
        TXSTs.Add(EsmFile.Record("TXST", &H301, EsmFile.TextField("EDID", "SkinHeadFemaleNordComplexion01"), EsmFile.TextField("TX00", "actors\character\female\femalehead.dds"),
                                 EsmFile.TextField("TX04", "actors\character\female\femaleheadcomplexion01.dds")))
        TXSTs.Add(EsmFile.Record("TXST", &H302, EsmFile.TextField("EDID", "SkinHeadMaleNordComplexion01"), EsmFile.TextField("TX00", "actors\character\male\malehead.dds"),
                                 EsmFile.TextField("TX04", "actors\character\male\maleheadcomplexion01.dds")))
        G.Add(EsmFile.Group("TXST", TXSTs.ToArray))

        Dim HDPTs As New List(Of Byte())
        For Each P In Parts
            Dim Fields As New List(Of Byte()) From {EsmFile.TextField("EDID", P.EDID), EsmFile.TextField("MODL", P.Model & ".nif"),
                EsmFile.Field("DATA", New Byte() {1}), EsmFile.UIntField("PNAM", P.Type)}
            For Each S In P.SubParts
                Fields.Add(EsmFile.UIntField("HNAM", S))
            Next
            Dim TriEndings() As String = {"Races.tri", ".tri", "Chargen.tri"}
            For T = 0 To 2
                Fields.Add(EsmFile.UIntField("NAM0", CUInt(T)))
                Fields.Add(EsmFile.TextField("NAM1", P.Model & TriEndings(T)))
            Next
            Fields.Add(EsmFile.UIntField("TNAM", P.FormID + &H100UI))
            HDPTs.Add(EsmFile.Record("HDPT", P.FormID, Fields.ToArray))
        Next
        G.Add(EsmFile.Group("HDPT", HDPTs.ToArray))

        ' Hair colours: CNAM r, g, b, unused; the feather colour is for Argonians only.
        G.Add(EsmFile.Group("CLFM", Colour(&H401, "HairColor04HoneyBlond", 110, 85, 45), Colour(&H402, "HairColor11Black", 20, 18, 16),
                            Colour(&H403, "FeatherColorBlack", 10, 10, 10)))
        G.Add(EsmFile.Group("RACE", Generic("RACE", &H501, "NordRace"), Generic("RACE", &H502, "AlduinRace")))
        G.Add(EsmFile.Group("FACT", Generic("FACT", &H601, "CrimeFactionWhiterun"), Generic("FACT", &H602, "TownWhiterunFaction"), Generic("FACT", &H603, "JobMerchantFaction")))
        G.Add(EsmFile.Group("CLAS", Generic("CLAS", &H701, "Citizen"), Generic("CLAS", &H702, "CombatWarrior1H")))
        G.Add(EsmFile.Group("VTYP", Generic("VTYP", &H801, "FemaleEvenToned"), Generic("VTYP", &H802, "MaleNord"), Generic("VTYP", &H803, "CrDragonVoice")))
        G.Add(EsmFile.Group("CSTY", Generic("CSTY", &H901, "csHumanMeleeLvl1"), Generic("CSTY", &H902, "csDragon")))
        G.Add(EsmFile.Group("OTFT", Generic("OTFT", &HA01, "FarmClothesOutfit01"), Generic("OTFT", &HA02, "CitizenClothesOutfit")))
        G.Add(EsmFile.Group("PACK", Generic("PACK", &HB01, "DefaultSandboxCurrentLocation256"), Generic("PACK", &HB02, "DefaultSleepEditorLocation")))
        G.Add(EsmFile.Group("SPEL", Generic("SPEL", &HC01, "Flames"), Generic("SPEL", &HC02, "Healing")))
        G.Add(EsmFile.Group("SHOU", Generic("SHOU", &HD01, "VoiceUnrelentingForce")))
        G.Add(EsmFile.Group("WEAP", Generic("WEAP", &HE01, "IronDagger"), Generic("WEAP", &HE02, "IronSword")))
        G.Add(EsmFile.Group("MISC", Generic("MISC", &HE11, "Gold001")))

        G.Add(EsmFile.Group("NPC_",
            EsmFile.Record("NPC_", &H1A0A1, Npc("Abelone", 1, 1 Or 2, 0, &H501, 120, 80, 90, {1, 2, 50, 1, 3, 1}, 40,
                {0.2F, -0.1F, 0, 0.3F, 0, -0.2F, 0.1F, 0, 0, 0.1F, 0, 0, 0, 0, 0, 0, 0, 0},
                EsmFile.Field("SNAM", Faction(&H602, 0)), EsmFile.Field("SNAM", Faction(&H603, 1)), EsmFile.UIntField("CNAM", &H701),
                EsmFile.UIntField("VTCK", &H801), EsmFile.UIntField("ZNAM", &H901), EsmFile.UIntField("CRIF", &H601),
                EsmFile.UIntField("DOFT", &HA01), EsmFile.UIntField("SOFT", &HA02), EsmFile.UIntField("SPCT", 1), EsmFile.UIntField("SPLO", &HC02),
                EsmFile.UIntField("COCT", 2), EsmFile.Field("CNTO", Item(&HE01, 1)), EsmFile.Field("CNTO", Item(&HE11, 25)), EsmFile.UIntField("PKID", &HB01),
                EsmFile.UIntField("PNAM", &H105), EsmFile.UIntField("PNAM", &H103), EsmFile.UIntField("PNAM", &H106),
                EsmFile.UIntField("FTST", &H301), EsmFile.UIntField("HCLF", &H401))),
            EsmFile.CompressedRecord("NPC_", &H1A0B2, Npc("Addvar", 2, 0, 0, &H501, 150, 50, 120, {0, 2, 50, 2, 0, 1}, 60,
                New Single(17) {},
                EsmFile.Field("SNAM", Faction(&H602, 0)), EsmFile.UIntField("CNAM", &H701), EsmFile.UIntField("VTCK", &H802),
                EsmFile.UIntField("DOFT", &HA02), EsmFile.UIntField("PKID", &HB02),
                EsmFile.UIntField("PNAM", &H114), EsmFile.UIntField("PNAM", &H113), EsmFile.UIntField("PNAM", &H115), EsmFile.UIntField("PNAM", &H116),
                EsmFile.UIntField("FTST", &H302), EsmFile.UIntField("HCLF", &H402))),
            EsmFile.Record("NPC_", &H1A0C3, Npc("AcolyteJenssen", 3, 16, 8, &H501, 200, 60, 150, {2, 3, 60, 1, 1, 2}, 75,
                {-0.3F, 0.2F, -0.4F, 0.2F, 0, 0.3F, -0.2F, 0.1F, 0, -0.2F, 0.1F, 0, 0.1F, 0, 0.2F, -0.1F, 0, 0},
                EsmFile.Field("SNAM", Faction(&H603, 2)), EsmFile.UIntField("CNAM", &H702), EsmFile.UIntField("VTCK", &H802),
                EsmFile.UIntField("ZNAM", &H901), EsmFile.UIntField("DOFT", &HA01), EsmFile.UIntField("SPCT", 2),
                EsmFile.UIntField("SPLO", &HC01), EsmFile.UIntField("SPLO", &HD01), EsmFile.UIntField("COCT", 1),
                EsmFile.Field("CNTO", Item(&HE02, 1)), EsmFile.UIntField("PKID", &HB01), EsmFile.UIntField("PKID", &HB02),
                EsmFile.UIntField("PNAM", &H114), EsmFile.UIntField("PNAM", &H113), EsmFile.UIntField("PNAM", &H115),
                EsmFile.UIntField("PNAM", &H116), EsmFile.UIntField("PNAM", &H117),
                EsmFile.UIntField("FTST", &H302), EsmFile.UIntField("HCLF", &H402))),
            EsmFile.Record("NPC_", &H1A0D4, Npc("AlduinBase", 4, 2, 0, &H502, 3000, 200, 300, {3, 4, 50, 0, 1, 0}, 100,
                New Single(17) {},
                EsmFile.UIntField("VTCK", &H803), EsmFile.UIntField("ZNAM", &H902), EsmFile.UIntField("SPCT", 1), EsmFile.UIntField("SPLO", &HD01)))))
        Return EsmFile.MasterFile(G.ToArray)
    End Function

    ' A record the editor reads as a list entry (form ID and editor ID).
    Private Shared Function Generic(Type As String, FormID As UInt32, EDID As String) As Byte()
        Return EsmFile.Record(Type, FormID, EsmFile.TextField("EDID", EDID))
    End Function

    Private Shared Function Colour(FormID As UInt32, EDID As String, R As Byte, G As Byte, B As Byte) As Byte()
        Return EsmFile.Record("CLFM", FormID, EsmFile.TextField("EDID", EDID), EsmFile.Field("CNAM", {R, G, B, 0}), EsmFile.UIntField("FNAM", 1))
    End Function

    Private Shared Function Faction(FormID As UInt32, Rank As Byte) As Byte()
        Return EsmFile.Join(BitConverter.GetBytes(FormID), {Rank, 0, 0, 0})
    End Function

    Private Shared Function Item(FormID As UInt32, Count As Integer) As Byte()
        Return EsmFile.Join(BitConverter.GetBytes(FormID), BitConverter.GetBytes(Count))
    End Function

    ' An NPC_ record's fields: EDID, FULL (string ID), ACBS (byte 0 flags: 1 female, 2 essential,
    ' 16 auto-level; byte 2: 8 stance), RNAM, DNAM (skills, health/magicka/stamina at 36/38/40),
    ' AIDT, the given fields, NAM6 scale, NAM7 weight, NAM9 sliders, NAMA (nose, -, eyes, lips;
    ' Addvar's lips are -1, no preset).
    Private Shared Function Npc(EDID As String, NameID As UInt32, Flags As Byte, Flags2 As Byte, Race As UInt32, Health As UShort, Magicka As UShort, Stamina As UShort,
                                AIDT() As Byte, Weight As Single, Sliders() As Single, ParamArray Fields As Byte()()) As Byte()
        Dim ACBS(23) As Byte
        ACBS(0) = Flags : ACBS(2) = Flags2
        Dim DNAM(51) As Byte
        For i = 0 To 17
            DNAM(i) = CByte(15 + i)
        Next
        BitConverter.GetBytes(Health).CopyTo(DNAM, 36) : BitConverter.GetBytes(Magicka).CopyTo(DNAM, 38) : BitConverter.GetBytes(Stamina).CopyTo(DNAM, 40)
        Dim AI(19) As Byte
        AIDT.CopyTo(AI, 0)
        Dim NAM9(75) As Byte
        For i = 0 To 17
            BitConverter.GetBytes(Sliders(i)).CopyTo(NAM9, i * 4)
        Next
        Dim NAMA As Byte() = EsmFile.Join(BitConverter.GetBytes(1), BitConverter.GetBytes(-1), BitConverter.GetBytes(1), BitConverter.GetBytes(If(EDID = "Addvar", -1, 1)))
        Return EsmFile.Join(EsmFile.TextField("EDID", EDID), EsmFile.UIntField("FULL", NameID), EsmFile.Field("ACBS", ACBS), EsmFile.UIntField("RNAM", Race),
                            EsmFile.Field("DNAM", DNAM), EsmFile.Field("AIDT", AI), EsmFile.Join(Fields),
                            EsmFile.FloatField("NAM6", 1), EsmFile.FloatField("NAM7", Weight), EsmFile.Field("NAM9", NAM9), EsmFile.Field("NAMA", NAMA))
    End Function
#End Region
End Class

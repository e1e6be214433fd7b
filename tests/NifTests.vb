Imports System.IO
Imports GameData
Imports Skyrim_NPC_Editor
Imports Xunit

' NIF files written by stubs/GameData, read and written with clsNifFile and clsNif.
Public Class NifTests
    ''' <summary>
    ''' Parses the bytes with GetNif and builds the head part from the first tri shape found, so
    ''' each caller needs a mesh that holds at least one.
    ''' </summary>
    Private Shared Function ReadPart(Bytes As Byte()) As clsNPCHeadPartStructure
        Dim Nif As clsNif = New clsNifFile().GetNif(Bytes, False)
        Return Nif.GetHeadPartStructure(Nif.GetFirstTriShape)
    End Function

    <Fact>
    Public Sub GetHeadPartStructure_ReadsHeadPartMesh()
        Dim Shape As NifShape = NifWriter.SampleShape("HairTest", 6, True)
        ' Overwrites the sample normals with four copies of (0, -1, 0), one for each of the four
        ' vertices, so that Normals(3).Y can be checked against a known value.
        Shape.Normals = Enumerable.Repeat(New Single() {0, -1, 0}, 4).ToList
        Dim Part As clsNPCHeadPartStructure = ReadPart(NifWriter.HeadPartMesh(Shape))

        Assert.Equal("HairTest", Part.Name)
        Assert.Equal({5.0F, 0.0F, 120.0F}, {Part.Shape.Vertices(2).X, Part.Shape.Vertices(2).Y, Part.Shape.Vertices(2).Z})
        Assert.Equal({0, 2, 3}, {CInt(Part.Shape.Triangles(1).P1), CInt(Part.Shape.Triangles(1).P2), CInt(Part.Shape.Triangles(1).P3)})
        Assert.Equal(1.0F, Part.Shape.UVSets(0)(1).U)
        Assert.Equal(-1.0F, Part.Shape.Normals(3).Y)
        ' One bitangent per vertex is expected, matching the four vertices.
        Assert.Equal(4, Part.Shape.Bitangents.Count)
        Assert.Equal({"NPC Head [Head]", "NPC Neck [Neck]"}, Part.BSkinBonesName)
        ' Looks up vertex 0 in the weights of bone 1, the neck bone by the name order checked
        ' above.
        Assert.Equal(0.75F, Part.BSkinData.Bones(1).VertexWeights.First(Function(W) W.Index = 0).Weight)
        ' The partition flags and body part values are checked as raw integers, exactly as the
        ' sample mesh stores them.
        Assert.Equal({257, 1}, Part.BSkin.Partitions.Select(Function(P) CInt(P.BSPartFlag)))
        Assert.Equal(131, CInt(Part.BSkin.Partitions(1).BodyPart))
        Assert.Equal(2, Part.BSkinPartition.Partitions.Count)
        Assert.Equal("textures\HairTest_msn.dds", Part.ShaderTexture.Textures(1))
        Assert.Equal({0.5F, 0.25F, 0.125F}, {Part.Shader.HairTintColor.R, Part.Shader.HairTintColor.G, Part.Shader.HairTintColor.B})
        Assert.Equal(4844, CInt(Part.Alpha.Flags))
    End Sub

    <Fact>
    Public Sub ApplyMorphs_ThenApplyFix_MovesAndTurnsVertices()
        Dim Part As clsNPCHeadPartStructure = ReadPart(NifWriter.HeadPartMesh(NifWriter.SampleShape("HeadTest")))
        ' Four vertices (12 floats) that match the sample head's quad, two triangles, four UV
        ' pairs and one morph "Up" with scale 0.5, whose only nonzero delta is (0, 4, 0) on vertex
        ' 1.
        Dim TriBytes As Byte() = TriFile.Tri({-5, 0, 110, 5, 0, 110, 5, 0, 120, -5, 0, 120}, {0, 1, 2, 0, 2, 3}, {0, 1, 1, 1, 1, 0, 0, 0},
                                             {New TriMorph("Up", 0.5F, {0, 0, 0, 0, 4, 0, 0, 0, 0, 0, 0, 0})})
        Part.BaseMorphs = New clsTri().GetTri("head.tri", TriBytes)
        ' ApplyMorphs works from Part.Morphs, so the morph read from the tri file must be added
        ' there, with its amount set, before it has any effect.
        Part.Morphs.Add(Part.BaseMorphs.Morphs(0))
        Part.Morphs(0).MorphAmount = 0.5F

        ' Vertex 1 starts at (5, 0, 110) and gains 1 on Y.
        Part.ApplyMorphs()
        ' delta 4 * scale 0.5 * amount 0.5
        Assert.Equal({5.0F, 1.0F, 110.0F}, {Part.Shape.Vertices(1).X, Part.Shape.Vertices(1).Y, Part.Shape.Vertices(1).Z})

        ' Cloned so that the expected values use the centre as it stood before ApplyFix ran.
        Dim C As clsVector3 = Part.Shape.Center.Clone
        ' Both settings are made before ApplyFix, and the test covers only this External,
        ' 90-degree case.
        Part.External = True
        Part.RotationFix = 90
        Part.ApplyFix()
        ' 90 degrees about X through the centre: (x, y, z) - C turns to (x, -z, y).
        Assert.Equal(5.0F, Part.Shape.Vertices(1).X, 3)
        ' With vertex 1 at (5, 1, 110), the new Y is C.Y - (z - C.Z) and the new Z is C.Z + (y -
        ' C.Y).
        Assert.Equal(C.Y - (110.0F - C.Z), Part.Shape.Vertices(1).Y, 3)
        Assert.Equal(C.Z + (1.0F - C.Y), Part.Shape.Vertices(1).Z, 3)
    End Sub

    <Fact>
    Public Sub WriteNif_HeadFromStructure_ReadsBackWithChangeAndBoneLinks()
        Dim Head As New clsNPCHeadStructure
        ' Form id &H1A2B, which the root node's name later shows as the eight-digit hex
        ' "00001A2B.NIF".
        Head.NewHead(&H1A2BUI, New clsColor3)
        Head.HeadStructure = ReadPart(NifWriter.HeadPartMesh(NifWriter.SampleShape("FemaleHeadTest")))
        Head.HairPartsStructure.Add(ReadPart(NifWriter.HeadPartMesh(NifWriter.SampleShape("HairTest", 6, True))))
        ' This edit comes after the mesh is read, so reading 42 back proves the writer uses the
        ' structure and not the source bytes.
        Head.HeadStructure.Shape.Vertices(2).Z = 42
        Dim Nif As New clsNif
        Nif.HeadStructure = Head
        ' The block list has to be built from HeadStructure before WriteNif can save it.
        Nif.ConstructNifFromStructure()
        Dim FilePath As String = Path.GetTempFileName()
        Dim NifFile As New clsNifFile
        NifFile.WriteNif(Nif, FilePath)

        Dim Back As clsNif = NifFile.GetNif(FilePath, False)
        ' The temp file is deleted as soon as it has been read back.
        File.Delete(FilePath)
        Dim Root As clsBSFadeNode = Back.Blocks(Back.Roots(0))
        Assert.Equal("00001A2B.NIF", Back.GetString(Root.NameIndex))
        ' DirectCast throws if any child of the root is not a clsNiNode.
        Dim Children As List(Of clsNiNode) = Root.ChildrenIndex.Select(Function(I) DirectCast(Back.Blocks(I), clsNiNode)).ToList
        Assert.Equal({"NPC Spine2 [Spn2]", "NPC Head [Head]", "NPC Neck [Neck]", "BSFaceGenNiNodeSkinned"}, Children.Select(Function(N) Back.GetString(N.NameIndex)))
        ' Head parts are expected under the last child, the BSFaceGenNiNodeSkinned node, in the
        ' order they were added.
        Dim Parts As List(Of clsNPCHeadPartStructure) = Children.Last.ChildrenIndex.Select(Function(I) Back.GetHeadPartStructure(Back.Blocks(I))).ToList
        Assert.Equal({"FemaleHeadTest", "HairTest"}, Parts.Select(Function(P) P.Name))
        Assert.Equal(42.0F, Parts(0).Shape.Vertices(2).Z)
        For Each Part As clsNPCHeadPartStructure In Parts
            ' Assert.Same demands the very root block object, so the skin links must resolve to
            ' blocks in Back itself.
            Assert.Same(Root, Part.BSkinRoot)
            ' Only the Head and Neck nodes (children 1 and 2) are bones; Spine2 is a child of the
            ' root but is not bound.
            Assert.Equal({Children(1), Children(2)}, Part.BSkinBones)
            Assert.Equal({"NPC Head [Head]", "NPC Neck [Neck]"}, Part.BSkinBonesName)
        Next
        Assert.NotNull(Parts(1).Alpha)
    End Sub

    <Fact>
    Public Sub GetNif_SkipsBlockOfUnknownType()
        ' The two extra arguments set the root name and add a block of a type the reader does not
        ' know.
        Dim Nif As clsNif = New clsNifFile().GetNif(NifWriter.HeadPartMesh(NifWriter.SampleShape("HeadTest"), "Root", "skipped"), False)
        ' The unknown block is kept as its raw bytes at its own index rather than dropped.
        Assert.IsType(Of Byte())(Nif.Blocks(1))
        Dim Part As clsNPCHeadPartStructure = Nif.GetHeadPartStructure(Nif.GetFirstTriShape)
        ' Parsing carries on past that block, so the shape and the root name are still read.
        Assert.Equal(4, Part.Shape.Vertices.Count)
        Assert.Equal("Root", Part.BSkinRootName)
    End Sub
End Class

Imports System.IO
Imports GameData
Imports Skyrim_NPC_Editor
Imports Xunit

' .tri files written by stubs/GameData, read with clsTri as the form reads them.
Public Class TriTests
    Private Shared Function TwoMorphTri() As Byte()
        ' Three vertices (9 floats), one triangle, three UV pairs, two morphs with 9 deltas each,
        ' one modifier over vertices 1 and 2, and one modifier vertex (9, 10, 11).
        Return TriFile.Tri({0, 1, 2, 3, 4, 5, 6, 7, 8}, {0, 1, 2}, {0, 0.5F, 1, 0.25F, 0.75F, 1},
                           {New TriMorph("NoseLong", 0.001F, {100, 0, -100, 1, 2, 3, 0, 0, 0}), New TriMorph("Blink", 0.5F, {0, 0, 0, 0, 0, 0, 4, 5, 6})},
                           {New TriModifier("Eyes", {1UI, 2UI})}, {9, 10, 11})
    End Function

    <Fact>
    Public Sub GetTri_FromBytes_ReadsEverySection()
        ' GetTri(FilePath) of frmMain: the archive entry's inflated bytes.
        Dim Tri As clsTri = New clsTri().GetTri("actors\character\character assets\head.tri", TwoMorphTri())
        Assert.Equal("FRTRI", Tri.Signature)
        Assert.Equal("003", Tri.Version)
        Assert.Equal("actors\character\character assets\head.tri", Tri.SourcePath)
        ' Vertex 1 is floats 3 to 5 of the vertex list.
        Assert.Equal({3.0F, 4.0F, 5.0F}, {Tri.Vertices(1).X, Tri.Vertices(1).Y, Tri.Vertices(1).Z})
        Assert.Equal(11.0F, Tri.ModifierVertices.Single.Z)
        Assert.Equal({0, 1, 2}, {CInt(Tri.Triangles.Single.P1), CInt(Tri.Triangles.Single.P2), CInt(Tri.Triangles.Single.P3)})
        Assert.Equal(3, Tri.UVMaps.Count)
        ' The UV pairs are (0, 0.5), (1, 0.25) and (0.75, 1), so the third U is 0.75.
        Assert.Equal(0.75F, Tri.UVMaps(2).U)
        Assert.Equal(2, Tri.UVTriangles.Single.P3)
        Assert.Equal(-1, Tri.HasUV)
        Assert.Equal({"NoseLong", "Blink"}, Tri.Morphs.Select(Function(M) M.Name))
        ' The scale is stored as read and is not applied to the deltas, which stay raw Short
        ' values such as -100.
        Assert.Equal(0.001F, Tri.Morphs(0).Scale)
        ' Nine Short deltas give three vertices, one per mesh vertex.
        Assert.Equal(3, Tri.Morphs(0).Vertices.Count)
        Assert.Equal(CShort(-100), Tri.Morphs(0).Vertices(0).Z)
        Assert.Equal("Eyes", Tri.Modifiers.Single.Name)
        Assert.Equal({1UI, 2UI}, Tri.Modifiers.Single.VertexIndex)
    End Sub

    <Fact>
    Public Sub GetTri_FromFile_AndGetMorphByName()
        Dim FilePath As String = Path.GetTempFileName()
        File.WriteAllBytes(FilePath, TwoMorphTri())
        Dim Tri As clsTri = New clsTri().GetTri(FilePath)
        Assert.Equal(FilePath, Tri.SourcePath)
        Assert.Equal(3, Tri.Vertices.Count)
        Assert.Equal(CShort(6), Tri.GetMorph("Blink").Vertices(2).Z)
        ' GetMorph returns the very instance held in Morphs and not a copy.
        Assert.Same(Tri.Morphs(0), Tri.GetMorph("NoseLong"))
        ' A name that is not present gives Nothing rather than an exception.
        Assert.Null(Tri.GetMorph("NoseShort"))
    End Sub

    <Fact>
    Public Sub GetTri_TruncatedFile_ThrowsInvalidData()
        Dim Whole() As Byte = TwoMorphTri()
        Dim FilePath As String = Path.GetTempFileName()
        ' The last 40 bytes are cut off, so the read runs out of data partway through.
        File.WriteAllBytes(FilePath, Whole.Take(Whole.Length - 40).ToArray)
        ' The Call keyword lets an expression that starts with New stand as a statement inside the
        ' lambda.
        Assert.Throws(Of InvalidDataException)(Sub() Call New clsTri().GetTri(FilePath))
    End Sub
End Class

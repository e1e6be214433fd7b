' Stand-in for the game's own mesh files (.nif in the meshes archive and the loose facegen files):
' writes small Skyrim NIF files (NIF 20.2.0.7, user version 12, BS version 83) from nif.xml's field
' layouts, not from the editor's NIF classes.
'
' API (namespace GameData):
'   NifShape                                  one skinned shape (plain inputs, public fields):
'     Name                                    shape name (in a face mesh: the head part's name)
'     Vertices   List(Of Single())            x, y, z per vertex
'     Triangles  List(Of Integer())           three vertex indices per triangle
'     UVs        List(Of Single())            u, v per vertex
'     Normals    List(Of Single())            optional (Nothing: averaged face normals); tangents and
'                                             bitangents are made from the normals
'     BoneNames  List(Of String)              bones of the skin (bone NiNodes under the root)
'     Weights    List(Of Single())            per bone, one weight per vertex (0 = not influenced);
'                                             Nothing: every vertex weight 1 on bone 0
'     BoneTranslations List(Of Single())      optional bone node translation per bone (Nothing:
'                                             bone i at (0, 0, 100 + 10 * i)); the skin data's bone
'                                             transform is its inverse
'     Partitions List(Of NifPartition)        optional (Nothing: one partition of all triangles,
'                                             flag 257, body part 230); each takes the next
'                                             TriangleCount triangles, with its PartFlag and BodyPart
'     Textures   String()                     the nine texture paths (Nothing: nine empty ones)
'     ShaderType Integer                      BSLightingShaderType (4 face, 5 skin tint, 6 hair tint)
'     TintColor  Single()                     r, g, b: hair tint (type 6) or skin tint (type 5)
'     Alpha      Boolean                      adds an NiAlphaProperty (AlphaFlags, AlphaThreshold)
'   NifWriter.HeadPartMesh(Shape, [RootName], [ExtraString]) As Byte()
'     BSFadeNode root (children: the NiTriShape, then the bone NiNodes); the shape with its
'     NiTriShapeData, BSDismemberSkinInstance, NiSkinData, NiSkinPartition, BSLightingShaderProperty,
'     BSShaderTextureSet and NiAlphaProperty (when Alpha).
'   NifWriter.FaceMesh(Shapes, [RootName], [PartsRootName], [ExtraString]) As Byte()
'     BSFadeNode root (children: the bone NiNodes of all shapes, then an NiNode parts root named
'     PartsRootName, default "BSFaceGenNiNodeSkinned", whose children are the shapes).
'   ExtraString: when given, an NiStringExtraData (named "ExtraString", data ExtraString) is written
'     as block 1 and listed in the root's extra data: a block type the editor does not read.
'   NifWriter.SampleShape(Name, [ShaderType], [Alpha]) As NifShape
'     a small shape: 4 vertices, 2 triangles, 2 bones ("NPC Head [Head]", "NPC Neck [Neck]"),
'     weights split across them, two partitions, textures "textures\<Name>.dds" and "_msn.dds".

Public Class NifPartition
    Public TriangleCount As Integer
    Public PartFlag As UShort = 257
    Public BodyPart As UShort = 230
End Class

Public Class NifShape
    Public Name As String = "Shape"
    Public Vertices As New List(Of Single())
    Public Triangles As New List(Of Integer())
    Public UVs As New List(Of Single())
    Public Normals As List(Of Single())
    Public BoneNames As New List(Of String)
    Public Weights As List(Of Single())
    Public BoneTranslations As List(Of Single())
    Public Partitions As List(Of NifPartition)
    Public Textures As String()
    Public ShaderType As Integer = 4
    Public TintColor As Single()
    Public Alpha As Boolean
    Public AlphaFlags As UShort = 4844
    Public AlphaThreshold As Byte = 128
End Class

Public Class NifWriter

    ' The blocks of one file: type names, bodies and the header's strings table.
    Private Class NifFile
        Public Types As New List(Of String)
        Public BlockType As New List(Of Integer)
        Public Bodies As New List(Of Byte())
        Public Strings As New List(Of String)

        Public Function Add(TypeName As String) As Integer
            If Not Types.Contains(TypeName) Then Types.Add(TypeName)
            BlockType.Add(Types.IndexOf(TypeName))
            Bodies.Add(Nothing)
            Return Bodies.Count - 1
        End Function

        Public Function Str(S As String) As Integer
            If S Is Nothing Then Return -1
            If Not Strings.Contains(S) Then Strings.Add(S)
            Return Strings.IndexOf(S)
        End Function

        Public Function ToBytes() As Byte()
            Dim ms As New MemoryStream
            Dim w As New BinaryWriter(ms)
            w.Write(Text.Encoding.ASCII.GetBytes("Gamebryo File Format, Version 20.2.0.7" & vbLf))
            w.Write(&H14020007)
            w.Write(CByte(1))
            w.Write(12UI)
            w.Write(CUInt(Bodies.Count))
            w.Write(83UI)
            For Each s In {"nifwriter", "", ""}
                w.Write(CByte(s.Length + 1))
                w.Write(Text.Encoding.ASCII.GetBytes(s))
                w.Write(CByte(0))
            Next
            w.Write(CUShort(Types.Count))
            For Each t In Types
                Sized(w, t)
            Next
            For Each t In BlockType
                w.Write(CShort(t))
            Next
            For Each b In Bodies
                w.Write(CUInt(b.Length))
            Next
            w.Write(CUInt(Strings.Count))
            w.Write(CUInt(If(Strings.Count = 0, 0, Strings.Max(Function(s) s.Length))))
            For Each s In Strings
                Sized(w, s)
            Next
            w.Write(0UI)
            For Each b In Bodies
                w.Write(b)
            Next
            w.Write(1UI)
            w.Write(0)
            Return ms.ToArray
        End Function
    End Class

    Private Shared Sub Sized(w As BinaryWriter, S As String)
        w.Write(CUInt(S.Length))
        w.Write(Text.Encoding.ASCII.GetBytes(S))
    End Sub

    Private Shared Sub Floats(w As BinaryWriter, ParamArray F As Single())
        For Each x In F
            w.Write(x)
        Next
    End Sub

    Private Shared Sub Refs(w As BinaryWriter, R As List(Of Integer))
        w.Write(CUInt(R.Count))
        For Each x In R
            w.Write(x)
        Next
    End Sub

    ' NiAVObject part: name, extra data, controller, flags, transform, collision object.
    Private Shared Sub AVObject(w As BinaryWriter, NameIndex As Integer, Extras As List(Of Integer), T As Single())
        w.Write(NameIndex)
        Refs(w, Extras)
        w.Write(-1)
        w.Write(14UI)
        Floats(w, T(0), T(1), T(2), 1, 0, 0, 0, 1, 0, 0, 0, 1, 1)
        w.Write(-1)
    End Sub

    Private Shared Function Node(N As NifFile, Name As String, Extras As List(Of Integer), T As Single(), Children As List(Of Integer)) As Byte()
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        AVObject(w, N.Str(Name), Extras, T)
        Refs(w, Children)
        w.Write(0UI)
        Return ms.ToArray
    End Function

    Private Shared Function Sub3(A As Single(), B As Single()) As Single()
        Return {A(0) - B(0), A(1) - B(1), A(2) - B(2)}
    End Function

    Private Shared Function Cross(A As Single(), B As Single()) As Single()
        Return {A(1) * B(2) - A(2) * B(1), A(2) * B(0) - A(0) * B(2), A(0) * B(1) - A(1) * B(0)}
    End Function

    Private Shared Function Unit(A As Single(), Fallback As Single()) As Single()
        Dim l = Math.Sqrt(A(0) * A(0) + A(1) * A(1) + A(2) * A(2))
        If l < 0.000001 Then Return Fallback
        Return {CSng(A(0) / l), CSng(A(1) / l), CSng(A(2) / l)}
    End Function

    Private Shared Function BoneTranslation(S As NifShape, i As Integer) As Single()
        If S.BoneTranslations IsNot Nothing Then Return S.BoneTranslations(i)
        Return {0, 0, 100 + 10 * i}
    End Function

    Private Shared Function Weight(S As NifShape, Bone As Integer, Vertex As Integer) As Single
        If S.Weights Is Nothing Then Return If(Bone = 0, 1, 0)
        Return S.Weights(Bone)(Vertex)
    End Function

    ' Writes the blocks of one shape; Bones maps bone names to their NiNode blocks.
    Private Shared Function AddShape(N As NifFile, S As NifShape, Root As Integer, Bones As Dictionary(Of String, Integer)) As Integer
        Dim iShape = N.Add("NiTriShape"), iData = N.Add("NiTriShapeData"), iSkin = N.Add("BSDismemberSkinInstance")
        Dim iSkinData = N.Add("NiSkinData"), iPart = N.Add("NiSkinPartition")
        Dim iShader = N.Add("BSLightingShaderProperty"), iTex = N.Add("BSShaderTextureSet")
        Dim iAlpha = If(S.Alpha, N.Add("NiAlphaProperty"), -1)
        Dim nv = S.Vertices.Count, nb = S.BoneNames.Count
        Dim parts = S.Partitions
        If parts Is Nothing Then parts = New List(Of NifPartition) From {New NifPartition With {.TriangleCount = S.Triangles.Count}}

        ' NiTriShape
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        AVObject(w, N.Str(S.Name), New List(Of Integer), {0, 0, 0})
        w.Write(iData)
        w.Write(iSkin)
        w.Write(0UI) : w.Write(-1) : w.Write(CByte(0)) ' material data: none, active -1, no update
        w.Write(iShader)
        w.Write(iAlpha)
        N.Bodies(iShape) = ms.ToArray

        ' NiTriShapeData
        Dim normals = S.Normals
        If normals Is Nothing Then
            Dim acc = S.Vertices.Select(Function(v) New Single() {0, 0, 0}).ToList
            For Each t In S.Triangles
                Dim fn = Cross(Sub3(S.Vertices(t(1)), S.Vertices(t(0))), Sub3(S.Vertices(t(2)), S.Vertices(t(0))))
                For Each i In t
                    For k = 0 To 2 : acc(i)(k) += fn(k) : Next
                Next
            Next
            normals = acc.Select(Function(a) Unit(a, {0, 0, 1})).ToList
        End If
        ms = New MemoryStream : w = New BinaryWriter(ms)
        w.Write(0) ' group id
        w.Write(CUShort(nv))
        w.Write(CByte(0)) : w.Write(CByte(0)) ' keep, compress flags
        w.Write(CByte(1))
        For Each v In S.Vertices : Floats(w, v(0), v(1), v(2)) : Next
        w.Write(CUShort(&H1001)) ' BS data flags: has UV, has tangents
        w.Write(0UI) ' material CRC
        w.Write(CByte(1))
        For Each nm In normals : Floats(w, nm(0), nm(1), nm(2)) : Next
        Dim tangents = normals.Select(Function(nm) Unit(Cross(If(Math.Abs(nm(2)) > 0.9, New Single() {1, 0, 0}, New Single() {0, 0, 1}), nm), {1, 0, 0})).ToList
        For Each t In tangents : Floats(w, t(0), t(1), t(2)) : Next
        For i = 0 To nv - 1
            Dim b = Cross(normals(i), tangents(i))
            Floats(w, b(0), b(1), b(2))
        Next
        Dim c = {0.0F, 0.0F, 0.0F}
        For Each v In S.Vertices
            For k = 0 To 2 : c(k) += v(k) / nv : Next
        Next
        Dim radius = CSng(S.Vertices.Select(Function(v) Math.Sqrt((v(0) - c(0)) ^ 2 + (v(1) - c(1)) ^ 2 + (v(2) - c(2)) ^ 2)).DefaultIfEmpty(0).Max)
        Floats(w, c(0), c(1), c(2), radius)
        w.Write(CByte(0)) ' no vertex colours
        For Each uv In S.UVs : Floats(w, uv(0), uv(1)) : Next
        w.Write(CUShort(&H4000)) ' CT_STATIC
        w.Write(-1) ' additional data
        w.Write(CUShort(S.Triangles.Count))
        w.Write(CUInt(S.Triangles.Count * 3))
        w.Write(CByte(1))
        For Each t In S.Triangles
            For Each i In t : w.Write(CUShort(i)) : Next
        Next
        w.Write(CUShort(0)) ' match groups
        N.Bodies(iData) = ms.ToArray

        ' BSDismemberSkinInstance
        ms = New MemoryStream : w = New BinaryWriter(ms)
        w.Write(iSkinData)
        w.Write(iPart)
        w.Write(Root)
        Refs(w, S.BoneNames.Select(Function(b) Bones(b)).ToList)
        w.Write(CUInt(parts.Count))
        For Each p In parts
            w.Write(p.PartFlag)
            w.Write(p.BodyPart)
        Next
        N.Bodies(iSkin) = ms.ToArray

        ' NiSkinData
        ms = New MemoryStream : w = New BinaryWriter(ms)
        Floats(w, 1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1)
        w.Write(CUInt(nb))
        w.Write(CByte(1))
        For b = 0 To nb - 1
            Dim t = BoneTranslation(S, b)
            Floats(w, 1, 0, 0, 0, 1, 0, 0, 0, 1, -t(0), -t(1), -t(2), 1)
            Floats(w, c(0) - t(0), c(1) - t(1), c(2) - t(2), radius) ' bounding sphere in bone space
            Dim bb = b
            Dim vs = Enumerable.Range(0, nv).Where(Function(v) Weight(S, bb, v) <> 0).ToList
            w.Write(CUShort(vs.Count))
            For Each v In vs
                w.Write(CUShort(v))
                w.Write(Weight(S, b, v))
            Next
        Next
        N.Bodies(iSkinData) = ms.ToArray

        ' NiSkinPartition: per partition its vertices, bones, four weights and bone indices per vertex, triangles
        ms = New MemoryStream : w = New BinaryWriter(ms)
        w.Write(CUInt(parts.Count))
        Dim first = 0
        For Each p In parts
            Dim tris = S.Triangles.Skip(first).Take(p.TriangleCount).ToList
            first += p.TriangleCount
            Dim vmap = tris.SelectMany(Function(t) t).Distinct.OrderBy(Function(v) v).ToList
            Dim pbones = Enumerable.Range(0, nb).Where(Function(b) vmap.Any(Function(v) Weight(S, b, v) <> 0)).ToList
            w.Write(CUShort(vmap.Count))
            w.Write(CUShort(tris.Count))
            w.Write(CUShort(pbones.Count))
            w.Write(CUShort(0)) ' strips: none, Skyrim partitions hold triangles
            w.Write(CUShort(4))
            For Each b In pbones : w.Write(CUShort(b)) : Next
            w.Write(CByte(1))
            For Each v In vmap : w.Write(CUShort(v)) : Next
            w.Write(CByte(1))
            Dim top As New List(Of List(Of Integer))
            For Each v In vmap
                Dim vv = v
                Dim l = Enumerable.Range(0, pbones.Count).Where(Function(j) Weight(S, pbones(j), vv) <> 0).OrderByDescending(Function(j) Weight(S, pbones(j), vv)).Take(4).ToList
                top.Add(l)
                For k = 0 To 3
                    w.Write(If(k < l.Count, Weight(S, pbones(l(k)), v), 0.0F))
                Next
            Next
            w.Write(CByte(1)) ' has faces
            For Each t In tris
                For Each i In t : w.Write(CUShort(vmap.IndexOf(i))) : Next
            Next
            w.Write(CByte(1))
            For Each l In top
                For k = 0 To 3
                    w.Write(CByte(If(k < l.Count, l(k), 0)))
                Next
            Next
            w.Write(CByte(0)) ' LOD level
            w.Write(CByte(0)) ' global VB
        Next
        N.Bodies(iPart) = ms.ToArray

        ' BSLightingShaderProperty
        ms = New MemoryStream : w = New BinaryWriter(ms)
        w.Write(CUInt(S.ShaderType))
        w.Write(-1) ' name
        w.Write(0UI)
        w.Write(-1)
        w.Write(&H80000303UI) ' flags 1: specular, skinned, receive/cast shadows, ZBuffer test
        w.Write(1UI) ' flags 2: ZBuffer write
        Floats(w, 0, 0, 1, 1) ' UV offset, UV scale
        w.Write(iTex)
        Floats(w, 0, 0, 0, 0) ' emissive colour, multiple
        w.Write(3UI) ' clamp: wrap S wrap T
        Floats(w, 1, 0, 80, 1, 1, 1, 1, 0.3, 2) ' alpha, refraction, glossiness, specular colour, strength, lighting effects
        If S.ShaderType = 1 Then Floats(w, 1)
        If S.ShaderType = 5 OrElse S.ShaderType = 6 Then
            Dim tc = If(S.TintColor, New Single() {1, 1, 1})
            Floats(w, tc(0), tc(1), tc(2))
        End If
        If S.ShaderType = 7 Then Floats(w, 4, 1)
        If S.ShaderType = 11 Then Floats(w, 0, 1, 1, 1, 1)
        If S.ShaderType = 14 Then Floats(w, 0, 0, 0, 0)
        If S.ShaderType = 16 Then Floats(w, 1, 0, 0, 0, 0, 0, 0)
        N.Bodies(iShader) = ms.ToArray

        ' BSShaderTextureSet
        ms = New MemoryStream : w = New BinaryWriter(ms)
        w.Write(9UI)
        For i = 0 To 8
            Sized(w, If(S.Textures Is Nothing OrElse i >= S.Textures.Length, "", If(S.Textures(i), "")))
        Next
        N.Bodies(iTex) = ms.ToArray

        ' NiAlphaProperty
        If S.Alpha Then
            ms = New MemoryStream : w = New BinaryWriter(ms)
            w.Write(-1)
            w.Write(0UI)
            w.Write(-1)
            w.Write(S.AlphaFlags)
            w.Write(S.AlphaThreshold)
            N.Bodies(iAlpha) = ms.ToArray
        End If
        Return iShape
    End Function

    Private Shared Function Extras(N As NifFile, ExtraString As String) As List(Of Integer)
        Dim l As New List(Of Integer)
        If ExtraString Is Nothing Then Return l
        Dim i = N.Add("NiStringExtraData")
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        w.Write(N.Str("ExtraString"))
        w.Write(N.Str(ExtraString))
        N.Bodies(i) = ms.ToArray
        l.Add(i)
        Return l
    End Function

    ' Adds the bone NiNodes of the shapes (first translation given for a name wins).
    Private Shared Function AddBones(N As NifFile, Shapes As IEnumerable(Of NifShape)) As Dictionary(Of String, Integer)
        Dim d As New Dictionary(Of String, Integer)
        For Each s In Shapes
            For i = 0 To s.BoneNames.Count - 1
                If d.ContainsKey(s.BoneNames(i)) Then Continue For
                d(s.BoneNames(i)) = N.Add("NiNode")
                N.Bodies(d(s.BoneNames(i))) = Node(N, s.BoneNames(i), New List(Of Integer), BoneTranslation(s, i), New List(Of Integer))
            Next
        Next
        Return d
    End Function

    Public Shared Function HeadPartMesh(Shape As NifShape, Optional RootName As String = "Scene Root", Optional ExtraString As String = Nothing) As Byte()
        Dim N As New NifFile
        Dim root = N.Add("BSFadeNode")
        Dim ex = Extras(N, ExtraString)
        Dim bones = AddBones(N, {Shape})
        Dim shp = AddShape(N, Shape, root, bones)
        Dim children As New List(Of Integer) From {shp}
        children.AddRange(bones.Values)
        N.Bodies(root) = Node(N, RootName, ex, {0, 0, 0}, children)
        Return N.ToBytes
    End Function

    Public Shared Function FaceMesh(Shapes As IEnumerable(Of NifShape), Optional RootName As String = "Scene Root", Optional PartsRootName As String = "BSFaceGenNiNodeSkinned", Optional ExtraString As String = Nothing) As Byte()
        Dim N As New NifFile
        Dim root = N.Add("BSFadeNode")
        Dim ex = Extras(N, ExtraString)
        Dim bones = AddBones(N, Shapes)
        Dim parts = N.Add("NiNode")
        Dim shps = Shapes.Select(Function(s) AddShape(N, s, root, bones)).ToList
        N.Bodies(parts) = Node(N, PartsRootName, New List(Of Integer), {0, 0, 0}, shps)
        Dim children = bones.Values.ToList
        children.Add(parts)
        N.Bodies(root) = Node(N, RootName, ex, {0, 0, 0}, children)
        Return N.ToBytes
    End Function

    Public Shared Function SampleShape(Name As String, Optional ShaderType As Integer = 4, Optional Alpha As Boolean = False) As NifShape
        Dim s As New NifShape With {.Name = Name, .ShaderType = ShaderType, .Alpha = Alpha}
        s.Vertices.AddRange({New Single() {-5, 0, 110}, New Single() {5, 0, 110}, New Single() {5, 0, 120}, New Single() {-5, 0, 120}})
        s.UVs.AddRange({New Single() {0, 1}, New Single() {1, 1}, New Single() {1, 0}, New Single() {0, 0}})
        s.Triangles.AddRange({New Integer() {0, 1, 2}, New Integer() {0, 2, 3}})
        s.BoneNames.AddRange({"NPC Head [Head]", "NPC Neck [Neck]"})
        s.Weights = New List(Of Single()) From {New Single() {0.25, 0.5, 1, 1}, New Single() {0.75, 0.5, 0, 0}}
        s.Partitions = New List(Of NifPartition) From {New NifPartition With {.TriangleCount = 1}, New NifPartition With {.TriangleCount = 1, .PartFlag = 1, .BodyPart = If(ShaderType = 6, 131US, 230US)}}
        s.Textures = {"textures\" & Name & ".dds", "textures\" & Name & "_msn.dds", "", "", "", "", "", "", ""}
        If ShaderType = 6 Then s.TintColor = {0.5, 0.25, 0.125}
        Return s
    End Function
End Class

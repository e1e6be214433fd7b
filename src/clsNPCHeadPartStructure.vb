' Gathers one head part's mesh, its skin data under either a plain or a dismember skin instance,
' its shader and its morph sets, and reshapes the mesh vertices in place. ApplyMorphs rebuilds the
' shape from the base morph and adds each weighted morph. ApplyFix rotates, scales and moves an
' external part, starting from vertex data captured on its first call. FoldScales multiplies skin
' and part scales into the vertices, and FixTransforms then sets bone, skin and part transforms to
' fixed values. FoldScales has to run before FixTransforms, because FixTransforms sets to 1 the
' scales that FoldScales reads.
Imports System.Windows.Forms
Imports Microsoft.Xna.Framework

Public Class clsNPCHeadPartStructure

    ' Part Mesh
    Public Name As String
    Public Part As clsNiTriShape
    Public External As Boolean = False
    Public Enabled As Boolean = True
    Public DrawRank As UInt32 = 0

    ' Shape Mesh
    Public Shape As clsNiTriShapeData
    Public ShapeAddition As clsNiAdditionalGeometryData

    ' Shape and Skin if any
    Public Skin As clsNiSkinInstance
    Public SkinData As clsNiSkinData
    Public SkinPartition As clsNiSkinPartition
    Public SkinRoot As clsNiNode
    Public SkinRootName As String
    Public SkinBones As New List(Of clsNiNode)
    ''' <summary>
    ''' Index-aligned with SkinData.Bones and SkinBones. FoldScales and FixTransforms find a bone by
    ''' the name at the same index, so these lists need at least as many entries as SkinData.Bones.
    ''' </summary>
    Public SkinBonesName As New List(Of String)

    ''' <summary>
    ''' Dismember-skin counterparts of the Skin fields. BSkinBonesName is read at the same index as
    ''' BSkinData.Bones, so it needs at least as many entries.
    ''' </summary>
    Public BSkin As clsBSDismemberSkinInstance
    Public BSkinData As clsNiSkinData
    Public BSkinPartition As clsNiSkinPartition
    Public BSkinRoot As clsNiNode
    Public BSkinRootName As String
    Public BSkinBones As New List(Of clsNiNode)
    Public BSkinBonesName As New List(Of String)

    ' Shader and Texture
    Public Shader As clsBSLightingShaderProperty
    Public ShaderTexture As clsBSShaderTextureSet
    Public Alpha As clsNiAlphaProperty

    ' Morphs
    Public BaseMorphs As clsTri
    Public RaceMorphs As clsTri
    Public FaceMorphs As clsTri
    ''' <summary>
    ''' ApplyMorphs indexes every record's vertex list by base vertex index, so each list must be at
    ''' least as long as BaseMorphs.Vertices.
    ''' </summary>
    Public Morphs As New List(Of clsTriMorphRecord)

    ' Fix Datas
    Public BaseVertices As List(Of clsVector3)
    Public BaseCenter As clsVector3
    Public BaseRadius As Single

    ''' <summary>
    ''' Settings read by ApplyFix: RotationFix is in degrees about the X axis, ScaleFix multiplies
    ''' about the origin, and TranslationFix is added last.
    ''' </summary>
    Public TranslationFix As New clsVector3(0, 0, 0)
    Public ScaleFix As Single = 1
    Public RotationFix As Single = 0

    ''' <summary>
    ''' Rebuilds the shape from BaseMorphs and adds each morph's per-vertex offset times its Scale
    ''' and MorphAmount. For example, base vertex (1,0,0) with one morph offset (0,2,0), Scale 0.5
    ''' and MorphAmount 1 gives (1,1,0). With no morphs the shape is left untouched.
    ''' </summary>
    Public Sub ApplyMorphs()

        If Morphs.Count < 1 Then
            Exit Sub
        End If

        Shape.UVSets(0) = Me.BaseMorphs.UVMaps
        Shape.Vertices.Clear()
        ' CUShort throws an OverflowException for counts above 65535, here and for the triangle
        ' count. The point count is three per triangle, so 100 triangles give 300.
        Shape.VertexCount = CUShort(Me.BaseMorphs.VertexCount)
        Shape.Triangles = Me.BaseMorphs.Triangles
        Shape.TriangleCount = CUShort(Me.BaseMorphs.TriangleCount)
        Shape.TrianglePointCount = CUInt(Me.BaseMorphs.TriangleCount * 3)
        For I As Integer = 0 To Me.BaseMorphs.Vertices.Count - 1
            ' The shape gets a clone of each base vertex rather than the base morph's own object.
            Shape.Vertices.Add(Me.BaseMorphs.Vertices(I).Clone)
            For J As Integer = 0 To Me.Morphs.Count - 1
                Shape.Vertices(I) += Me.Morphs(J).Vertices(I) * Me.Morphs(J).Scale * Me.Morphs(J).MorphAmount
            Next
        Next

    End Sub

    ''' <summary>
    ''' Works on external parts only. Vertices are moved so the base center sits at the origin,
    ''' rotated about X by RotationFix degrees, moved back, then scaled about the origin by ScaleFix
    ''' and shifted by TranslationFix. Example: base vertex (0,1,0), base center at the origin,
    ''' RotationFix 90, ScaleFix 2 and TranslationFix (0,0,5) give (0,0,1) after rotation, then
    ''' (0,0,7).
    ''' </summary>
    Public Sub ApplyFix()

        If Me.External = False Then
            Exit Sub
        End If

        If Me.BaseVertices Is Nothing Then
            Me.BaseVertices = New List(Of clsVector3)
            For I As Integer = 0 To Me.Shape.Vertices.Count - 1
                Me.BaseVertices.Add(Me.Shape.Vertices(I).Clone)
            Next
        End If
        If Me.BaseCenter Is Nothing = True Then
            Me.BaseCenter = Me.Shape.Center
        End If
        If Me.BaseRadius = 0 Then
            Me.BaseRadius = Me.Shape.Radius
        End If

        ' On later calls BaseVertices is indexed by shape vertex, so it must hold at least as many
        ' entries as the shape has vertices.
        For I As Integer = 0 To Me.Shape.Vertices.Count - 1
            Me.Shape.Vertices(I) = Me.BaseVertices(I) - Me.BaseCenter
        Next

        ' XNA's CreateRotationX takes radians, so the degrees in RotationFix are converted first.
        Dim vRotate As Matrix = Matrix.CreateRotationX(MathHelper.ToRadians(Me.RotationFix))
        Dim vTemp As Vector3
        For I As Integer = 0 To Me.Shape.Vertices.Count - 1
            ' Each vertex is copied into an XNA Vector3 so Vector3.Transform can be used, then
            ' written back one component at a time.
            vTemp = New Vector3(Me.Shape.Vertices(I).X, Me.Shape.Vertices(I).Y, Me.Shape.Vertices(I).Z)
            vTemp = Vector3.Transform(vTemp, vRotate)
            Me.Shape.Vertices(I).X = vTemp.X
            Me.Shape.Vertices(I).Y = vTemp.Y
            Me.Shape.Vertices(I).Z = vTemp.Z
        Next

        For I As Integer = 0 To Me.Shape.Vertices.Count - 1
            Me.Shape.Vertices(I) += Me.BaseCenter
        Next
        For I As Integer = 0 To Me.Shape.Vertices.Count - 1
            Me.Shape.Vertices(I) = Me.Shape.Vertices(I) * Me.ScaleFix + Me.TranslationFix
        Next
        ' Center and radius follow the same scale and offset as the vertices. Rotating about the
        ' center changes neither of them, and translation does not affect the radius.
        Me.Shape.Center = Me.BaseCenter * Me.ScaleFix + TranslationFix
        Me.Shape.Radius = Me.BaseRadius * ScaleFix

    End Sub

    ''' <summary>
    ''' Multiplies the vertices by the skin and part scales so those scales can later be set to 1
    ''' without changing the mesh size. For example, a Head bone scale of 1.1 and a part scale of
    ''' 0.9 give a factor of 0.99. Nothing here resets a scale, so a second call before
    ''' FixTransforms multiplies again, and Center and Radius are not changed.
    ''' </summary>
    Public Sub FoldScales()

        If Not Me.BSkin Is Nothing Then
            Dim Spn2 As clsSkinData = Nothing
            Dim Head As clsSkinData = Nothing
            Dim LClv As clsSkinData = Nothing
            Dim RClv As clsSkinData = Nothing
            ' For the dismember skin, bone names are matched at the same index as BSkinData.Bones,
            ' and only the overall skin transform scale is applied to the vertices.
            For I As Integer = 0 To Me.BSkinData.Bones.Count - 1
                Select Case Me.BSkinBonesName(I)
                    Case "NPC Spine2 [Spn2]"
                        Spn2 = Me.BSkinData.Bones(I)
                        Continue For
                    Case "NPC Head [Head]"
                        Head = Me.BSkinData.Bones(I)
                        Continue For
                    Case "NPC R Clavicle [RClv]"
                        RClv = Me.BSkinData.Bones(I)
                        Continue For
                    Case "NPC L Clavicle [LClv]"
                        LClv = Me.BSkinData.Bones(I)
                        Continue For
                End Select
            Next
            If Me.BSkinData.SkinTransform.Scale <> 1 Then
                For I As Integer = 0 To Me.Shape.Vertices.Count - 1
                    Me.Shape.Vertices(I) *= Me.BSkinData.SkinTransform.Scale
                Next
            End If
        End If

        If Not Me.Skin Is Nothing Then
            Dim Spn2 As clsSkinData = Nothing
            Dim Head As clsSkinData = Nothing
            Dim LClv As clsSkinData = Nothing
            Dim RClv As clsSkinData = Nothing
            For I As Integer = 0 To Me.SkinData.Bones.Count - 1
                Select Case Me.SkinBonesName(I)
                    Case "NPC Spine2 [Spn2]"
                        Spn2 = Me.SkinData.Bones(I)
                        Continue For
                    Case "NPC Head [Head]"
                        Head = Me.SkinData.Bones(I)
                        Continue For
                    Case "NPC R Clavicle [RClv]"
                        RClv = Me.SkinData.Bones(I)
                        Continue For
                    Case "NPC L Clavicle [LClv]"
                        LClv = Me.SkinData.Bones(I)
                        Continue For
                End Select
            Next
            ' For the plain skin, the Head bone's own scale is applied when a bone with exactly
            ' that name is found, followed by the overall skin scale.
            If Not Head Is Nothing Then
                If Not Head.SkinTransForm.Scale = 1 Then
                    For I As Integer = 0 To Me.Shape.Vertices.Count - 1
                        Me.Shape.Vertices(I) *= Head.SkinTransForm.Scale
                    Next
                End If
            End If
            If Me.SkinData.SkinTransform.Scale <> 1 Then
                For I As Integer = 0 To Me.Shape.Vertices.Count - 1
                    Me.Shape.Vertices(I) *= Me.SkinData.SkinTransform.Scale
                Next
            End If
        End If

        ' The part scale is applied whether or not the part is skinned.
        If Me.Part.Scale <> 1 Then
            For I As Integer = 0 To Me.Shape.Vertices.Count - 1
                Me.Shape.Vertices(I) *= Me.Part.Scale
            Next
        End If

    End Sub

    ''' <summary>
    ''' Scales every vertex and also Center and Radius, so the bounds stay consistent with the
    ''' vertices.
    ''' </summary>
    Private Sub ScaleShape(Scale As Single)

        For I As Integer = 0 To Me.Shape.Vertices.Count - 1
            Me.Shape.Vertices(I) *= Scale
        Next
        Me.Shape.Center *= Scale
        Me.Shape.Radius *= Scale

    End Sub

    ''' <summary>
    ''' Scales only the listed vertices, by Scale times each weight. Scale 2 with weight 0.5 leaves
    ''' a vertex unchanged, and weight 0 collapses it to the origin. Every index must lie inside the
    ''' shape's vertex list.
    ''' </summary>
    Private Sub ScaleShape(Scale As Single, VertexWeights As List(Of clsVertexWeight))

        For I As Integer = 0 To VertexWeights.Count - 1
            Me.Shape.Vertices(VertexWeights(I).Index) *= Scale * VertexWeights(I).Weight
        Next

    End Sub

    ''' <summary>
    ''' Moves every vertex by Offset and leaves Center unchanged.
    ''' </summary>
    Private Sub TranslateShape(Offset As clsVector3)

        For I As Integer = 0 To Me.Shape.Vertices.Count - 1
            Me.Shape.Vertices(I) += Offset
        Next

    End Sub

    ''' <summary>
    ''' Adds Offset times each weight to the listed vertices only. Weight 0 leaves a vertex where it
    ''' is, and weight 0.5 moves it half the offset.
    ''' </summary>
    Private Sub TranslateShape(Offset As clsVector3, VertexWeights As List(Of clsVertexWeight))

        For I As Integer = 0 To VertexWeights.Count - 1
            Me.Shape.Vertices(VertexWeights(I).Index) += Offset * VertexWeights(I).Weight
        Next

    End Sub

    ''' <summary>
    ''' Named bones get fixed rotation, translation and scale values, while bones with other names
    ''' keep their skin transform. The overall skin transform becomes identity with scale 1 and no
    ''' offset, and the part transform is reset the same way.
    ''' </summary>
    Public Sub FixTransforms()

        ' A center Z strictly above 50 moves the vertices and the center by the same fixed offset,
        ' so a center Z of 130 becomes 9.6564. The radius stays valid because this is a pure
        ' translation.
        If Me.Shape.Center.Z > 50.0! Then
            For I As Integer = 0 To Me.Shape.Vertices.Count - 1
                Me.Shape.Vertices(I).X += 0.0003
                Me.Shape.Vertices(I).Y += 1.5475
                Me.Shape.Vertices(I).Z -= 120.3436
            Next
            Me.Shape.Center.X += 0.0003
            Me.Shape.Center.Y += 1.5475
            Me.Shape.Center.Z -= 120.3436
        End If

        ' For the dismember skin only the skin data is rewritten; the BSkinBones nodes keep their
        ' transforms.
        If Not Me.BSkin Is Nothing Then
            For I As Integer = 0 To Me.BSkinData.Bones.Count - 1
                Select Case Me.BSkinBonesName(I)
                    Case "NPC Head [Head]"
                        Me.BSkinData.Bones(I).SkinTransForm.Rotation = New clsMatrix33(0.9999, -0.0106, 0.0012, 0.0106, 0.9999, -0.0009, -0.0012, 0.0009, 1.0)
                        Me.BSkinData.Bones(I).SkinTransForm.Translation = New clsVector3(0, 0, 0)
                        Me.BSkinData.Bones(I).SkinTransForm.Scale = 1
                    Case "NPC Spine2 [Spn2]"
                        Me.BSkinData.Bones(I).SkinTransForm.Rotation = New clsMatrix33(1.0, -0.0, 0.0, 0.0, 0.991, -0.1336, -0.0, 0.1336, 0.991)
                        Me.BSkinData.Bones(I).SkinTransForm.Scale = 1
                        Me.BSkinData.Bones(I).SkinTransForm.Translation = New clsVector3(-0.0002, 0.4575, 29.4197)
                    Case "NPC R Clavicle [RClv]"
                        Me.BSkinData.Bones(I).SkinTransForm.Rotation = New clsMatrix33(-0.449, -0.3051, -0.8398, 0.3924, 0.7771, -0.4921, 0.8028, -0.5505, -0.2292)
                        Me.BSkinData.Bones(I).SkinTransForm.Scale = 1
                        Me.BSkinData.Bones(I).SkinTransForm.Translation = New clsVector3(-6.9067, -9.0292, -1.5615)
                    Case "NPC L Clavicle [LClv]"
                        Me.BSkinData.Bones(I).SkinTransForm.Rotation = New clsMatrix33(-0.449, 0.3051, 0.8398, -0.3924, 0.7771, -0.4921, -0.8028, -0.5505, -0.2292)
                        Me.BSkinData.Bones(I).SkinTransForm.Scale = 1
                        Me.BSkinData.Bones(I).SkinTransForm.Translation = New clsVector3(6.9069, -9.029, -1.5611)
                End Select
            Next
            Me.BSkinData.SkinTransform.Rotation = New clsMatrix33(1.0, 0, 0, 0, 1.0, 0, 0, 0, 1.0)
            Me.BSkinData.SkinTransform.Scale = 1
            Me.BSkinData.SkinTransform.Translation = New clsVector3(0, 0, 0)
        End If

        If Not Me.Skin Is Nothing Then
            For I As Integer = 0 To Me.SkinData.Bones.Count - 1
                ' For the plain skin, every node in SkinBones is also reset to identity, so
                ' SkinBones must hold at least as many nodes as SkinData.Bones.
                Me.SkinBones(I).Rotation = New clsMatrix33(1, 0, 0, 0, 1, 0, 0, 0, 1)
                Me.SkinBones(I).Translation = New clsVector3(0, 0, 0)
                Me.SkinBones(I).Scale = 1

                Select Case Me.SkinBonesName(I)
                    Case "NPC Head [Head]"
                        Me.SkinData.Bones(I).SkinTransForm.Rotation = New clsMatrix33(0.9999, -0.0106, 0.0012, 0.0106, 0.9999, -0.0009, -0.0012, 0.0009, 1.0)
                        Me.SkinData.Bones(I).SkinTransForm.Translation = New clsVector3(0, 0, 0)
                        Me.SkinData.Bones(I).SkinTransForm.Scale = 1
                    Case "NPC Spine2 [Spn2]"
                        Me.SkinData.Bones(I).SkinTransForm.Rotation = New clsMatrix33(1.0, -0.0, 0.0, 0.0, 0.991, -0.1336, -0.0, 0.1336, 0.991)
                        Me.SkinData.Bones(I).SkinTransForm.Scale = 1
                        Me.SkinData.Bones(I).SkinTransForm.Translation = New clsVector3(-0.0002, 0.4575, 29.4197)
                    Case "NPC R Clavicle [RClv]"
                        Me.SkinData.Bones(I).SkinTransForm.Rotation = New clsMatrix33(-0.449, -0.3051, -0.8398, 0.3924, 0.7771, -0.4921, 0.8028, -0.5505, -0.2292)
                        Me.SkinData.Bones(I).SkinTransForm.Scale = 1
                        Me.SkinData.Bones(I).SkinTransForm.Translation = New clsVector3(-6.9067, -9.0292, -1.5615)
                    Case "NPC L Clavicle [LClv]"
                        Me.SkinData.Bones(I).SkinTransForm.Rotation = New clsMatrix33(-0.449, 0.3051, 0.8398, -0.3924, 0.7771, -0.4921, -0.8028, -0.5505, -0.2292)
                        Me.SkinData.Bones(I).SkinTransForm.Scale = 1
                        Me.SkinData.Bones(I).SkinTransForm.Translation = New clsVector3(6.9069, -9.029, -1.5611)
                End Select
            Next
            Me.SkinData.SkinTransform.Rotation = New clsMatrix33(1.0, 0, 0, 0, 1.0, 0, 0, 0, 1.0)
            Me.SkinData.SkinTransform.Scale = 1
            Me.SkinData.SkinTransform.Translation = New clsVector3(0, 0, 0)
        End If

        ' Any scale still on the part is dropped here; FoldScales is what folds it into the
        ' vertices.
        Me.Part.Rotation = New clsMatrix33(1, 0, 0, 0, 1, 0, 0, 0, 1)
        Me.Part.Scale = 1
        Me.Part.Translation = New clsVector3(0, 0, 0)

    End Sub

End Class

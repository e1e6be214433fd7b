Imports System.Windows.Forms

''' <summary>
''' A NIF file in memory: header, blocks (each in its block class, or as its raw bytes when
''' the type is not one the editor reads) and footer. Refs between blocks are block indices, -1
''' for none; names are indices into Strings.
''' </summary>
Public Class clsNif

    ' Header
    Public HeaderString As String = "Gamebryo File Format, Version 20.2.0.7"
    ''' <summary>
    ''' These are the header defaults for a new file. Version packs the HeaderString version one
    ''' byte per part, 20.2.0.7.
    ''' </summary>
    Public Version As UInt32 = &H14020007UI
    Public EndianType As Byte = 1
    Public UserVersion As UInt32 = 12
    ''' <summary>
    ''' The stored counts in the header are not kept in step with their lists while editing.
    ''' ConstructNifFromStructure recomputes them from the rebuilt lists.
    ''' </summary>
    Public BlockCount As UInt32
    Public BSVersion As UInt32 = 83
    Public Author As String = ""
    Public ProcessScript As String = ""
    Public ExportScript As String = ""
    Public BlockTypeCount As UInt16
    ''' <summary>
    ''' BlockTypes holds each distinct type name once. BlockTypeIndex holds, for each block, its
    ''' position in BlockTypes, and BlockSizes holds each block's byte size in block order.
    ''' </summary>
    Public BlockTypes As New List(Of String)
    Public BlockTypeIndex As New List(Of UInt16)
    Public BlockSizes As New List(Of UInt32)
    Public StringCount As UInt32
    ''' <summary>
    ''' This is the character count of the longest entry in Strings.
    ''' </summary>
    Public MaxStringLength As UInt32
    Public Strings As New List(Of String)
    Public GroupCount As UInt32
    Public Groups As New List(Of UInt32)

    ''' <summary>
    ''' A block's position in this list is its ref value. ConstructNifFromStructure reads each
    ''' block's Type and GetSize through late-bound calls, so every block object there needs both
    ''' methods.
    ''' </summary>
    Public Blocks As New List(Of Object)

    ' Footer
    Public RootCount As UInt32
    ''' <summary>
    ''' These are block indices. ReadHeadStructure takes its root from the first entry only.
    ''' </summary>
    Public Roots As New List(Of Integer)

    ''' <summary>
    ''' ReadHeadStructure fills this, and ConstructNifFromStructure rebuilds the blocks from it.
    ''' </summary>
    Public HeadStructure As clsNPCHeadStructure

    ''' <summary>
    ''' An index past the end, including the all-ones no-name value, yields an empty string instead
    ''' of an error.
    ''' </summary>
    Public Function GetString(ByVal Index As UInt32) As String
        If Index >= Strings.Count Then Return ""
        Return Strings(CInt(Index))
    End Function

    ''' <summary>
    ''' A ref of -1, or any index outside the list, yields Nothing, so the TryCast callers end up
    ''' with Nothing for missing refs.
    ''' </summary>
    Private Function GetBlock(ByVal Index As Integer) As Object
        If Index < 0 Or Index >= Blocks.Count Then Return Nothing
        Return Blocks(Index)
    End Function

    ''' <summary>
    ''' Blocks are scanned in order, so the shape with the lowest block index is returned. The
    ''' result is Nothing when the file has no shapes.
    ''' </summary>
    Public Function GetFirstTriShape() As clsNiTriShape
        For I As Integer = 0 To Blocks.Count - 1
            If TypeOf Blocks(I) Is clsNiTriShape Then Return Blocks(I)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The shape with the blocks it refers to. The part is named after the shape.
    ''' </summary>
    Public Function GetHeadPartStructure(ByVal Shape As clsNiTriShape) As clsNPCHeadPartStructure

        ' Each ref is resolved through GetBlock and TryCast, so a block of another class, or a -1
        ' ref, leaves the matching member Nothing.
        Dim [Structure] As New clsNPCHeadPartStructure

        [Structure].Name = GetString(Shape.NameIndex)
        [Structure].Part = Shape
        [Structure].Shape = TryCast(GetBlock(Shape.DataIndex), clsNiTriShapeData)
        [Structure].ShapeAddition = TryCast(GetBlock([Structure].Shape.AdditionalDataIndex), clsNiAdditionalGeometryData)

        Dim SkinBlock As Object = GetBlock(Shape.SkinInstanceIndex)
        ' The two branches fill separate members, BSkin and the members after it or Skin and the
        ' members after it, so a part carries only one kind of skin. A ref to neither class fills
        ' neither set.
        If TypeOf SkinBlock Is clsBSDismemberSkinInstance Then
            [Structure].BSkin = SkinBlock
            [Structure].BSkinData = TryCast(GetBlock([Structure].BSkin.DataIndex), clsNiSkinData)
            [Structure].BSkinPartition = TryCast(GetBlock([Structure].BSkin.SkinPartitionIndex), clsNiSkinPartition)
            [Structure].BSkinRoot = TryCast(GetBlock([Structure].BSkin.SkeletonRootIndex), clsNiNode)
            If [Structure].BSkinRoot IsNot Nothing Then [Structure].BSkinRootName = GetString([Structure].BSkinRoot.NameIndex)
            ' Nodes and names are added in BoneIndices order, so entry i of both lists belongs to
            ' BoneIndices(i). ConstructNifFromStructure rebuilds the bone refs from the names in
            ' that same order.
            For I As Integer = 0 To [Structure].BSkin.BoneIndices.Count - 1
                [Structure].BSkinBones.Add(TryCast(GetBlock([Structure].BSkin.BoneIndices(I)), clsNiNode))
                [Structure].BSkinBonesName.Add(GetString([Structure].BSkinBones.Last.NameIndex))
            Next
        ElseIf TypeOf SkinBlock Is clsNiSkinInstance Then
            [Structure].Skin = SkinBlock
            [Structure].SkinData = TryCast(GetBlock([Structure].Skin.DataIndex), clsNiSkinData)
            [Structure].SkinPartition = TryCast(GetBlock([Structure].Skin.SkinPartitionIndex), clsNiSkinPartition)
            [Structure].SkinRoot = TryCast(GetBlock([Structure].Skin.SkeletonRootIndex), clsNiNode)
            If [Structure].SkinRoot IsNot Nothing Then [Structure].SkinRootName = GetString([Structure].SkinRoot.NameIndex)
            For I As Integer = 0 To [Structure].Skin.BoneIndices.Count - 1
                [Structure].SkinBones.Add(TryCast(GetBlock([Structure].Skin.BoneIndices(I)), clsNiNode))
                [Structure].SkinBonesName.Add(GetString([Structure].SkinBones.Last.NameIndex))
            Next
        End If

        ' The texture set is looked up only through a shader that was found, so a shape without a
        ' lighting shader gets no texture set either.
        [Structure].Shader = TryCast(GetBlock(Shape.ShaderPropertyIndex), clsBSLightingShaderProperty)
        If [Structure].Shader IsNot Nothing Then
            [Structure].ShaderTexture = TryCast(GetBlock([Structure].Shader.TextureSetIndex), clsBSShaderTextureSet)
        End If
        [Structure].Alpha = TryCast(GetBlock(Shape.AlphaPropertyIndex), clsNiAlphaProperty)

        Return [Structure]

    End Function

    ''' <summary>
    ''' Reads a face mesh into HeadStructure: the root, its bone nodes, the parts root (the
    ''' root's child named BSFaceGenNiNodeSkinned) and each shape under it as a part, sorted by
    ''' the type of the head part of the shape's name (1 face, 2 eyes, 3 hair, 4 facial hair, 5
    ''' marks, 6 brows, any other the mouth); hair and facial hair get their draw rank as
    ''' GetHDPTStructure gives it, so the hair colour reaches them.
    ''' </summary>
    Public Sub ReadHeadStructure()

        ' Any earlier HeadStructure is replaced. The root is the block named by the first footer
        ' root.
        HeadStructure = New clsNPCHeadStructure
        HeadStructure.Root = Blocks(Roots(0))
        HeadStructure.RootName = GetString(HeadStructure.Root.NameIndex)

        ' Each direct child of the root that is a node, other than the parts root, is kept as a
        ' bone in child order. Children of any other class are skipped.
        For I As Integer = 0 To HeadStructure.Root.ChildrenIndex.Count - 1
            Dim Node As clsNiNode = TryCast(GetBlock(HeadStructure.Root.ChildrenIndex(I)), clsNiNode)
            If Node Is Nothing Then Continue For
            ' If several children carry this name, the last one read becomes the parts root.
            If GetString(Node.NameIndex) = "BSFaceGenNiNodeSkinned" Then
                HeadStructure.PartsRoot = Node
                HeadStructure.PartsRootName = GetString(Node.NameIndex)
            Else
                HeadStructure.Bones.Add(Node)
                HeadStructure.BonesName.Add(GetString(Node.NameIndex))
            End If
        Next
        ' Without a parts root the structure holds only the root and its bones, and no part is
        ' read.
        If HeadStructure.PartsRoot Is Nothing Then Exit Sub

        For I As Integer = 0 To HeadStructure.PartsRoot.ChildrenIndex.Count - 1
            Dim Shape As clsNiTriShape = TryCast(GetBlock(HeadStructure.PartsRoot.ChildrenIndex(I)), clsNiTriShape)
            If Shape Is Nothing Then Continue For
            Dim Part As clsNPCHeadPartStructure = GetHeadPartStructure(Shape)
            ' A part whose name has no HDPT record keeps type 0 and falls to the mouth.
            ' MouthStructure and HeadStructure each hold a single part, so a later part of that
            ' kind replaces an earlier one, while the other kinds collect into lists.
            Dim HDPT As clsTES5Mod.clsHDPT = frmMain.HDPTs.GetHDPT(Part.Name)
            Dim PartType As UInt32 = 0
            If HDPT IsNot Nothing Then PartType = HDPT.Type
            Select Case PartType
                Case 1
                    HeadStructure.HeadStructure = Part
                Case 2
                    HeadStructure.EyesPartsStructure.Add(Part)
                Case 3
                    Part.DrawRank = frmMain.GetHairDrawRank(HDPT.NifPath)
                    HeadStructure.HairPartsStructure.Add(Part)
                Case clsTES5Mod.HDPTTypes.FacialHair
                    Part.DrawRank = frmMain.GetFacialHairDrawRank(HDPT.NifPath)
                    HeadStructure.FacialHairPartsStructure.Add(Part)
                Case 5
                    HeadStructure.MarksPartsStructure.Add(Part)
                Case 6
                    HeadStructure.BrowsPartsStructure.Add(Part)
                Case Else
                    HeadStructure.MouthStructure = Part
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Null maps to the all-ones no-name index. An existing string reuses its first index, so
    ''' adding "A", "B", "A" returns 0, 1, 0.
    ''' </summary>
    Private Function AddString(ByVal Value As String) As UInt32
        If Value Is Nothing Then Return &HFFFFFFFFUI
        If Not Strings.Contains(Value) Then Strings.Add(Value)
        Return CUInt(Strings.IndexOf(Value))
    End Function

    ''' <summary>
    ''' Returns the new block's position, which is its ref value. The order of these calls fixes
    ''' every block index.
    ''' </summary>
    Private Function AddBlock(ByVal Block As Object) As Integer
        Blocks.Add(Block)
        Return Blocks.Count - 1
    End Function

    ''' <summary>
    ''' Rebuilds all blocks from HeadStructure (after its CleanBones): the root with the bone
    ''' nodes and the parts root as children, and under the parts root each part (mouth, head,
    ''' marks, brows, eyes, facial hair, hair) with its data, skin, shader, textures and alpha.
    ''' The skins point at the root's bone nodes of the same names; a bone that a skin names and
    ''' the structure lacks is added as a new bone. The structure's own blocks are cloned, not
    ''' changed.
    ''' </summary>
    Public Sub ConstructNifFromStructure()

        HeadStructure.CleanBones()

        ' Both lists start empty, so indices restart at 0. The root added next becomes block 0,
        ' which the skins' SkeletonRootIndex and the footer root rely on.
        Blocks = New List(Of Object)
        Strings = New List(Of String)

        ' This order fixes the order of the shapes under the parts root and of their blocks.
        Dim Parts As New List(Of clsNPCHeadPartStructure)
        If HeadStructure.MouthStructure IsNot Nothing Then Parts.Add(HeadStructure.MouthStructure)
        If HeadStructure.HeadStructure IsNot Nothing Then Parts.Add(HeadStructure.HeadStructure)
        Parts.AddRange(HeadStructure.MarksPartsStructure)
        Parts.AddRange(HeadStructure.BrowsPartsStructure)
        Parts.AddRange(HeadStructure.EyesPartsStructure)
        Parts.AddRange(HeadStructure.FacialHairPartsStructure)
        Parts.AddRange(HeadStructure.HairPartsStructure)

        ' Copies are taken so that added bones never change HeadStructure. A skin naming a bone
        ' the structure lacks gets a fresh bone at the end, added once even if several skins name
        ' it.
        Dim BoneNodes As New List(Of clsNiNode)(HeadStructure.Bones)
        Dim BoneNames As New List(Of String)(HeadStructure.BonesName)
        For Each Part As clsNPCHeadPartStructure In Parts
            For Each Name As String In Part.SkinBonesName.Concat(Part.BSkinBonesName)
                If Not BoneNames.Contains(Name) Then
                    BoneNodes.Add(New clsNiNode)
                    BoneNodes.Last.NewBone()
                    BoneNames.Add(Name)
                End If
            Next
        Next

        ' The clone keeps its flags and transform. Its extra data, controller, collision, effects
        ' and children are dropped, and the children are rebuilt below.
        Dim Root As clsBSFadeNode = HeadStructure.Root.Clone
        Root.NameIndex = AddString(HeadStructure.RootName)
        Root.ExtraDataListIndex.Clear()
        Root.ChildrenIndex.Clear()
        Root.EffectsIndex.Clear()
        Root.ControllerIndex = -1
        Root.CollisionObjectIndex = -1
        AddBlock(Root)

        Dim BoneIndex As New List(Of Integer)
        ' With n bones they become blocks 1 to n and the first n children of the root.
        ' BoneIndex(i) holds the block of BoneNames(i).
        For I As Integer = 0 To BoneNodes.Count - 1
            Dim Bone As clsNiNode = BoneNodes(I).Clone
            Bone.NameIndex = AddString(BoneNames(I))
            Bone.ExtraDataListIndex.Clear()
            Bone.ChildrenIndex.Clear()
            Bone.EffectsIndex.Clear()
            Bone.ControllerIndex = -1
            Bone.CollisionObjectIndex = -1
            BoneIndex.Add(AddBlock(Bone))
            Root.ChildrenIndex.Add(BoneIndex.Last)
        Next

        Dim PartsRoot As clsNiNode = HeadStructure.PartsRoot.Clone
        PartsRoot.NameIndex = AddString(HeadStructure.PartsRootName)
        PartsRoot.ExtraDataListIndex.Clear()
        PartsRoot.ChildrenIndex.Clear()
        PartsRoot.EffectsIndex.Clear()
        PartsRoot.ControllerIndex = -1
        PartsRoot.CollisionObjectIndex = -1
        ' The parts root goes in after the bones, so it is the root's last child; with three bones
        ' it is block 4.
        Root.ChildrenIndex.Add(AddBlock(PartsRoot))

        For Each Part As clsNPCHeadPartStructure In Parts
            ' Each part adds its shape, then its data, additional data, skin, skin data,
            ' partition, shader, texture set and alpha, so all of one part's blocks sit together
            ' in that order.
            Dim Shape As clsNiTriShape = Part.Part.Clone
            Shape.NameIndex = AddString(Part.Name)
            Shape.ExtraDataListIndex.Clear()
            Shape.ControllerIndex = -1
            Shape.CollisionObjectIndex = -1
            Shape.MaterialNameIndex.Clear()
            Shape.MaterialExtraData.Clear()
            PartsRoot.ChildrenIndex.Add(AddBlock(Shape))

            Dim Data As clsNiTriShapeData = Part.Shape.Clone
            Shape.DataIndex = AddBlock(Data)
            ' The reset keeps a part without additional data from holding an index into the old
            ' block list.
            Data.AdditionalDataIndex = -1
            If Part.ShapeAddition IsNot Nothing Then Data.AdditionalDataIndex = AddBlock(Part.ShapeAddition.Clone)

            Shape.SkinInstanceIndex = -1
            If Part.BSkin IsNot Nothing Then
                Dim Skin As clsBSDismemberSkinInstance = Part.BSkin.Clone
                Shape.SkinInstanceIndex = AddBlock(Skin)
                Skin.DataIndex = AddBlock(Part.BSkinData.Clone)
                Skin.SkinPartitionIndex = -1
                If Part.BSkinPartition IsNot Nothing Then Skin.SkinPartitionIndex = AddBlock(Part.BSkinPartition.Clone)
                ' Block 0 is the new root for every skin.
                Skin.SkeletonRootIndex = 0
                Skin.BoneIndices.Clear()
                For Each Name As String In Part.BSkinBonesName
                    ' The name is always found, because the loop above added every skin bone name.
                    ' IndexOf takes its first match, which is that bone's only entry.
                    Skin.BoneIndices.Add(BoneIndex(BoneNames.IndexOf(Name)))
                Next
            ElseIf Part.Skin IsNot Nothing Then
                Dim Skin As clsNiSkinInstance = Part.Skin.Clone
                Shape.SkinInstanceIndex = AddBlock(Skin)
                Skin.DataIndex = AddBlock(Part.SkinData.Clone)
                Skin.SkinPartitionIndex = -1
                If Part.SkinPartition IsNot Nothing Then Skin.SkinPartitionIndex = AddBlock(Part.SkinPartition.Clone)
                Skin.SkeletonRootIndex = 0
                Skin.BoneIndices.Clear()
                For Each Name As String In Part.SkinBonesName
                    Skin.BoneIndices.Add(BoneIndex(BoneNames.IndexOf(Name)))
                Next
            End If

            Shape.ShaderPropertyIndex = -1
            If Part.Shader IsNot Nothing Then
                Dim Shader As clsBSLightingShaderProperty = Part.Shader.Clone
                ' A copied shader loses its name, its extra data and its controller; the shape
                ' refers to it by block index only.
                Shader.NameIndex = &HFFFFFFFFUI
                Shader.ExtraDataListIndex.Clear()
                Shader.ControllerIndex = -1
                Shape.ShaderPropertyIndex = AddBlock(Shader)
                ' The reset keeps a stale texture-set index from surviving when the part has no
                ' texture set.
                Shader.TextureSetIndex = -1
                If Part.ShaderTexture IsNot Nothing Then Shader.TextureSetIndex = AddBlock(Part.ShaderTexture.Clone)
            End If

            Shape.AlphaPropertyIndex = -1
            If Part.Alpha IsNot Nothing Then
                Dim Alpha As clsNiAlphaProperty = Part.Alpha.Clone
                Alpha.NameIndex = &HFFFFFFFFUI
                Alpha.ExtraDataListIndex.Clear()
                Alpha.ControllerIndex = -1
                Shape.AlphaPropertyIndex = AddBlock(Alpha)
            End If
        Next

        ' Header and footer follow the new blocks.
        BlockCount = CUInt(Blocks.Count)
        ' Type names are kept in order of first appearance. For example, blocks BSFadeNode,
        ' NiNode, NiNode give the types BSFadeNode and NiNode, with indices 0, 1, 1.
        BlockTypes = New List(Of String)
        BlockTypeIndex = New List(Of UInt16)
        BlockSizes = New List(Of UInt32)
        For I As Integer = 0 To Blocks.Count - 1
            If Not BlockTypes.Contains(Blocks(I).Type) Then BlockTypes.Add(Blocks(I).Type)
            BlockTypeIndex.Add(CUShort(BlockTypes.IndexOf(Blocks(I).Type)))
            BlockSizes.Add(Blocks(I).GetSize)
        Next
        BlockTypeCount = CUShort(BlockTypes.Count)
        StringCount = CUInt(Strings.Count)
        ' The maximum is recomputed from the rebuilt string list, in characters.
        MaxStringLength = 0
        For I As Integer = 0 To Strings.Count - 1
            If Strings(I).Length > MaxStringLength Then MaxStringLength = CUInt(Strings(I).Length)
        Next
        ' The rebuilt file has no groups and exactly one root, block 0.
        GroupCount = 0
        Groups.Clear()
        RootCount = 1
        Roots = New List(Of Integer)
        Roots.Add(0)

    End Sub

End Class

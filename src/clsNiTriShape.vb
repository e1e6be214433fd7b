Imports System.Windows.Forms

Public Class clsNiTriShape

    Public NameIndex As UInt32 = &HFFFFFFFFUI
    Public ExtraDataListCount As UInt32
    Public ExtraDataListIndex As New List(Of Integer)
    Public ControllerIndex As Integer = -1
    Public Flags As UInt32
    Public Translation As New clsVector3(0, 0, 0)
    Public Rotation As New clsMatrix33(1, 0, 0, 0, 1, 0, 0, 0, 1)
    Public Scale As Single = 1
    Public CollisionObjectIndex As Integer = -1
    ''' <summary>
    ''' This is the index of the shape's NiTriShapeData block. clsNif.GetHeadPartStructure resolves
    ''' it through GetBlock.
    ''' </summary>
    Public DataIndex As Integer = -1
    ''' <summary>
    ''' The index can point at either a clsNiSkinInstance or a clsBSDismemberSkinInstance; clsNif
    ''' tests which one it is before reading it.
    ''' </summary>
    Public SkinInstanceIndex As Integer = -1

    ' Material Data
    Public MaterialCount As UInt32
    ''' <summary>
    ''' MaterialNameIndex and MaterialExtraData are paired lists. Clone reads MaterialExtraData at
    ''' every index of MaterialNameIndex, so both must be the same length.
    ''' </summary>
    Public MaterialNameIndex As New List(Of UInt32)
    Public MaterialExtraData As New List(Of Integer)
    Public ActiveMaterial As Integer = -1
    ''' <summary>
    ''' This flag takes a single byte in GetSize, between the active material and the shader ref.
    ''' </summary>
    Public MaterialNeedsUpdate As Boolean

    Public ShaderPropertyIndex As Integer = -1
    Public AlphaPropertyIndex As Integer = -1

    Public Function Clone() As clsNiTriShape

        Dim NewShape As New clsNiTriShape

        NewShape.NameIndex = Me.NameIndex
        NewShape.ExtraDataListCount = Me.ExtraDataListCount
        For I As Integer = 0 To Me.ExtraDataListIndex.Count - 1
            NewShape.ExtraDataListIndex.Add(Me.ExtraDataListIndex(I))
        Next
        NewShape.ControllerIndex = Me.ControllerIndex
        NewShape.Flags = Me.Flags
        NewShape.Translation = Me.Translation.Clone
        NewShape.Rotation = Me.Rotation.Clone
        NewShape.Scale = Me.Scale
        NewShape.CollisionObjectIndex = Me.CollisionObjectIndex
        NewShape.DataIndex = Me.DataIndex
        NewShape.SkinInstanceIndex = Me.SkinInstanceIndex
        NewShape.MaterialCount = Me.MaterialCount
        For I As Integer = 0 To Me.MaterialNameIndex.Count - 1
            NewShape.MaterialNameIndex.Add(Me.MaterialNameIndex(I))
            NewShape.MaterialExtraData.Add(Me.MaterialExtraData(I))
        Next
        NewShape.ActiveMaterial = Me.ActiveMaterial
        NewShape.MaterialNeedsUpdate = Me.MaterialNeedsUpdate
        NewShape.ShaderPropertyIndex = Me.ShaderPropertyIndex
        NewShape.AlphaPropertyIndex = Me.AlphaPropertyIndex

        Clone = NewShape

    End Function

    Public Function Type() As String
        Type = "NiTriShape"
    End Function

    ''' <summary>
    ''' 97 bytes with no extra data and no materials; 8 more a material.
    ''' </summary>
    Public Function GetSize() As UInt32

        ' In order, the sum is: name, extra count, extra refs, controller, flags, translation 12,
        ' rotation 36, scale, collision, data, skin, material count, 8 per material, active
        ' material, the update byte, then the shader and alpha refs. Worked example: two materials
        ' and one extra-data ref give 97 + 16 + 4 = 117.
        GetSize = 0

        GetSize += 4
        GetSize += 4
        GetSize += ExtraDataListIndex.Count * 4
        GetSize += 4
        GetSize += 4
        GetSize += 12
        GetSize += 36
        GetSize += 4
        GetSize += 4
        GetSize += 4
        GetSize += 4
        GetSize += 4
        GetSize += MaterialNameIndex.Count * 8
        GetSize += 4
        GetSize += 1
        GetSize += 4
        GetSize += 4

    End Function

End Class

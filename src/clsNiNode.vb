Imports System.Windows.Forms

''' <summary>
''' The fields are in the order GetSize counts them in the file. clsBSFadeNode inherits them all and
''' reuses CopyTo and GetSize.
''' </summary>
Public Class clsNiNode

    ''' <summary>
    ''' All bits set means the node has no name. clsNif.GetString turns such an out-of-range index
    ''' into an empty name.
    ''' </summary>
    Public NameIndex As UInt32 = &HFFFFFFFFUI
    Public ExtraDataListCount As UInt32
    Public ExtraDataListIndex As New List(Of Integer)
    Public ControllerIndex As Integer = -1
    Public Flags As UInt32
    Public Translation As New clsVector3(0, 0, 0)
    ''' <summary>
    ''' The identity matrix, so a new node leaves whatever hangs under it unrotated.
    ''' </summary>
    Public Rotation As New clsMatrix33(1, 0, 0, 0, 1, 0, 0, 0, 1)
    Public Scale As Single = 1
    Public CollisionObjectIndex As Integer = -1
    ''' <summary>
    ''' This stored count is separate from ChildrenIndex. CopyTo copies both as they are, while
    ''' GetSize sizes the refs from the list alone.
    ''' </summary>
    Public ChildrenCount As UInt32
    Public ChildrenIndex As New List(Of Integer)
    Public EffectsCount As UInt32
    Public EffectsIndex As New List(Of Integer)

    ''' <summary>
    ''' A bone with no children: identity transform, flags 14 (as bones are in the game files).
    ''' </summary>
    Public Sub NewBone()
        ' Only the flags and the transform are reset; the name, the refs and the lists keep their
        ' values. On a freshly made node this yields a childless bone.
        Me.Flags = 14
        Me.Translation = New clsVector3(0, 0, 0)
        Me.Rotation = New clsMatrix33(1, 0, 0, 0, 1, 0, 0, 0, 1)
        Me.Scale = 1
    End Sub

    ''' <summary>
    ''' It is protected and takes the target node, so clsBSFadeNode.Clone can fill an object of its
    ''' own type. The lists are copied entry by entry and the transform is cloned, so the copy
    ''' shares no object with the source.
    ''' </summary>
    Protected Sub CopyTo(NewNode As clsNiNode)

        NewNode.NameIndex = Me.NameIndex
        NewNode.ExtraDataListCount = Me.ExtraDataListCount
        For I As Integer = 0 To Me.ExtraDataListIndex.Count - 1
            NewNode.ExtraDataListIndex.Add(Me.ExtraDataListIndex(I))
        Next
        NewNode.ControllerIndex = Me.ControllerIndex
        NewNode.Flags = Me.Flags
        NewNode.Translation = Me.Translation.Clone
        NewNode.Rotation = Me.Rotation.Clone
        NewNode.Scale = Me.Scale
        NewNode.CollisionObjectIndex = Me.CollisionObjectIndex
        NewNode.ChildrenCount = Me.ChildrenCount
        For I As Integer = 0 To Me.ChildrenIndex.Count - 1
            NewNode.ChildrenIndex.Add(Me.ChildrenIndex(I))
        Next
        NewNode.EffectsCount = Me.EffectsCount
        For I As Integer = 0 To Me.EffectsIndex.Count - 1
            NewNode.EffectsIndex.Add(Me.EffectsIndex(I))
        Next

    End Sub

    Public Function Clone() As clsNiNode
        Dim NewNode As New clsNiNode
        CopyTo(NewNode)
        Clone = NewNode
    End Function

    ''' <summary>
    ''' It is overridable so clsBSFadeNode can report its own name. clsNif collects these names into
    ''' BlockTypes.
    ''' </summary>
    Public Overridable Function Type() As String
        Type = "NiNode"
    End Function

    ''' <summary>
    ''' Name 4, extra data 4 + 4 each, controller 4, flags 4, translation 12, rotation 36, scale 4,
    ''' collision 4, children 4 + 4 each, effects 4 + 4 each: 80 bytes with no lists.
    ''' </summary>
    Public Function GetSize() As UInt32

        ' Worked example: a node with three children and no extra data or effects gives 80 + 3 * 4
        ' = 92 bytes.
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
        GetSize += ChildrenIndex.Count * 4
        GetSize += 4
        GetSize += EffectsIndex.Count * 4

    End Function

End Class

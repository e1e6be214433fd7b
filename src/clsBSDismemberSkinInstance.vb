' Holds a dismember skin instance's indices, bone list and partition list. It also gives a deep
' copy, a fixed type name and a byte size. Clone copies the bone indices by value and clones each
' partition, so the copy shares no list with the source.
Imports System.Windows.Forms

Public Class clsBSDismemberSkinInstance

    Public DataIndex As Integer
    Public SkinPartitionIndex As Integer
    Public SkeletonRootIndex As Integer
    Public BoneCount As UInt32
    Public BoneIndices As New List(Of Integer)
    Public PartitionCount As Integer
    Public Partitions As New List(Of clsPartition)

    Public Function Clone() As clsBSDismemberSkinInstance

        Dim NiPSI As New clsBSDismemberSkinInstance

        NiPSI.DataIndex = Me.DataIndex
        NiPSI.SkinPartitionIndex = Me.SkinPartitionIndex
        NiPSI.SkeletonRootIndex = Me.SkeletonRootIndex
        NiPSI.BoneCount = Me.BoneCount
        For I As Integer = 0 To Me.BoneIndices.Count - 1
            NiPSI.BoneIndices.Add(Me.BoneIndices(I))
        Next
        NiPSI.PartitionCount = Me.PartitionCount
        For I As Integer = 0 To Me.Partitions.Count - 1
            NiPSI.Partitions.Add(Me.Partitions(I).Clone)
        Next

        Clone = NiPSI

    End Function

    Public Function Type() As String
        Type = "BSDismemberSkinInstance"
    End Function

    ''' <summary>
    ''' Adds four 4-byte fields, 4 bytes per bone index, a 4-byte count and 4 bytes per partition.
    ''' It uses the list counts, not BoneCount or PartitionCount, so 3 bones and 2 partitions give
    ''' 16+12+4+8 = 40.
    ''' </summary>
    Public Function GetSize() As UInt32

        GetSize = 0

        GetSize += 4
        GetSize += 4
        GetSize += 4
        GetSize += 4
        GetSize += BoneIndices.Count * 4
        GetSize += 4
        GetSize += Partitions.Count * 4

    End Function

End Class

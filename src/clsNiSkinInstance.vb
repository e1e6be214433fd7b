Imports System.Windows.Forms

Public Class clsNiSkinInstance

    ''' <summary>
    ''' These are block indices. ConstructNifFromStructure repoints them at its new blocks, always
    ''' setting the skeleton root to block 0.
    ''' </summary>
    Public DataIndex As Integer
    Public SkinPartitionIndex As Integer
    Public SkeletonRootIndex As Integer
    Public BoneCount As UInt32
    Public BoneIndices As New List(Of Integer)

    Public Function Clone() As clsNiSkinInstance

        Dim NiSI As New clsNiSkinInstance

        NiSI.DataIndex = Me.DataIndex
        NiSI.SkinPartitionIndex = Me.SkinPartitionIndex
        NiSI.SkeletonRootIndex = Me.SkeletonRootIndex
        NiSI.BoneCount = Me.BoneCount
        For I As Integer = 0 To Me.BoneIndices.Count - 1
            NiSI.BoneIndices.Add(Me.BoneIndices(I))
        Next

        Clone = NiSI

    End Function

    Public Function Type() As String
        Type = "NiSkinInstance"
    End Function

    Public Function GetSize() As UInt32

        GetSize = 0

        ' The sum is three 4-byte refs and the bone count, then 4 bytes per bone ref: 16 + 4n, so
        ' 20 bones take 96 bytes.
        GetSize += 4
        GetSize += 4
        GetSize += 4
        GetSize += 4
        GetSize += BoneIndices.Count * 4

    End Function

End Class

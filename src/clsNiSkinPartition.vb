Imports System.Windows.Forms

Public Class clsNiSkinPartition

    Public PartitionCount As UInt32
    Public Partitions As New List(Of clsSkinPartition)

    Public Function Clone() As clsNiSkinPartition

        Dim NewSkinPartition As New clsNiSkinPartition

        NewSkinPartition.PartitionCount = Me.PartitionCount
        ' Each partition goes through its own Clone, so the copy holds no partition shared with
        ' the source.
        For I As Integer = 0 To Me.Partitions.Count - 1
            NewSkinPartition.Partitions.Add(Me.Partitions(I).Clone)
        Next

        Clone = NewSkinPartition

    End Function

    Public Function Type() As String
        Type = "NiSkinPartition"
    End Function

    Public Function GetSize() As UInt32

        GetSize = 0

        ' The 4-byte partition count plus each partition's own size; an empty list gives 4.
        GetSize += 4
        For I As Integer = 0 To Partitions.Count - 1
            GetSize += Partitions(I).GetSize
        Next

    End Function

End Class

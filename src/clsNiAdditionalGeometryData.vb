' Holds additional geometry data: a vertex count, block infos and data blocks. It also gives a
' deep copy, a fixed type name and a byte size. Clone clones every info and block, so the copy
' shares no list entries with the source.
Imports System.Windows.Forms

Public Class clsNiAdditionalGeometryData

    Public VertexCount As UInt16

    Public BlockInfoCount As UInt32
    Public BlockInfos As New List(Of clsAdditionalDataInfo)

    Public BlockCount As Integer
    Public Blocks As New List(Of clsAdditionalDataBlock)

    Public Function Clone() As clsNiAdditionalGeometryData

        Dim NewNiAGD As New clsNiAdditionalGeometryData

        NewNiAGD.VertexCount = Me.VertexCount

        NewNiAGD.BlockInfoCount = Me.BlockInfoCount
        For I As Integer = 0 To Me.BlockInfos.Count - 1
            NewNiAGD.BlockInfos.Add(Me.BlockInfos(I).Clone)
        Next

        NewNiAGD.BlockCount = Me.BlockCount
        For I As Integer = 0 To Me.Blocks.Count - 1
            NewNiAGD.Blocks.Add(Me.Blocks(I).Clone)
        Next

        Clone = NewNiAGD

    End Function

    Public Function Type() As String
        Type = "NiAdditionalGeometryData"
    End Function

    ''' <summary>
    ''' Counts 2 bytes for the vertex count, 4 for each of the two counts, 25 per block info, and
    ''' each block's own GetSize. Two infos and no blocks give 2+4+50+4 = 60.
    ''' </summary>
    Public Function GetSize() As UInt32

        GetSize = 0

        GetSize += 2
        GetSize += 4
        GetSize += BlockInfos.Count * 25
        GetSize += 4
        For I As Integer = 0 To Blocks.Count - 1
            GetSize += Blocks(I).GetSize
        Next

    End Function

End Class

''' <summary>
''' One data block of NiAdditionalGeometryData (NiAGDDataBlocks). Data holds DataCount rows of
''' BlockSize bytes.
''' </summary>
Public Class clsAdditionalDataBlock

    Public HasData As Boolean
    Public BlockSize As UInt32
    Public BlockCount As UInt32
    Public BlockOffsets As New List(Of UInt32)
    Public DataCount As UInt32
    Public DataSizes As New List(Of UInt32)
    Public Data As Byte() = New Byte() {}

    Public Function Clone() As clsAdditionalDataBlock

        Dim NewBlock As New clsAdditionalDataBlock

        NewBlock.HasData = Me.HasData
        NewBlock.BlockSize = Me.BlockSize
        NewBlock.BlockCount = Me.BlockCount
        NewBlock.BlockOffsets.AddRange(Me.BlockOffsets)
        NewBlock.DataCount = Me.DataCount
        NewBlock.DataSizes.AddRange(Me.DataSizes)
        NewBlock.Data = DirectCast(Me.Data.Clone, Byte())

        Clone = NewBlock

    End Function

    ''' <summary>
    ''' Only the HasData byte when there is no data.
    ''' </summary>
    Public Function GetSize() As UInt32

        GetSize = 1

        If HasData Then
            GetSize += 4
            GetSize += 4
            GetSize += BlockOffsets.Count * 4
            GetSize += 4
            GetSize += DataSizes.Count * 4
            GetSize += Data.Length
        End If

    End Function

End Class

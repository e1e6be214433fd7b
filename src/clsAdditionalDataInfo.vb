''' <summary>
''' One block info of NiAdditionalGeometryData (NiAGDDataStream): six UInt32 and a flags byte,
''' 25 bytes in the file.
''' </summary>
Public Class clsAdditionalDataInfo

    Public DataType As UInt32
    Public UnitSize As UInt32
    Public TotalSize As UInt32
    Public Stride As UInt32
    Public BlockIndex As UInt32
    Public BlockOffset As UInt32
    Public Flags As Byte

    Public Function Clone() As clsAdditionalDataInfo
        Clone = DirectCast(Me.MemberwiseClone, clsAdditionalDataInfo)
    End Function

End Class

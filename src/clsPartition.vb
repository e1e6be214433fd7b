''' <summary>
''' One partition of a BSDismemberSkinInstance: its flags and body part, 4 bytes in the file.
''' </summary>
Public Class clsPartition

    Public BSPartFlag As UInt16
    Public BodyPart As UInt16

    Public Function Clone() As clsPartition
        Dim NewPartition As New clsPartition
        NewPartition.BSPartFlag = Me.BSPartFlag
        NewPartition.BodyPart = Me.BodyPart
        Clone = NewPartition
    End Function

End Class

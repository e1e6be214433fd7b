' Holds an alpha property's name index, extra data indices, controller index, flags and threshold.
' It also gives a copy, a fixed type name and a byte size, and Clone copies the index list into a
' new list.
Imports System.Windows.Forms

Public Class clsNiAlphaProperty

    Public NameIndex As UInt32
    Public ExtraDataListCount As UInt32
    Public ExtraDataListIndex As New List(Of Integer)
    Public ControllerIndex As Integer

    Public Flags As UInt16
    Public Threshold As Byte

    Public Function Clone() As clsNiAlphaProperty

        Dim NewAlphaProperty As New clsNiAlphaProperty

        NewAlphaProperty.NameIndex = Me.NameIndex
        NewAlphaProperty.ExtraDataListCount = Me.ExtraDataListCount
        For I As Integer = 0 To Me.ExtraDataListIndex.Count - 1
            NewAlphaProperty.ExtraDataListIndex.Add(Me.ExtraDataListIndex(I))
        Next
        NewAlphaProperty.ControllerIndex = Me.ControllerIndex

        NewAlphaProperty.Flags = Me.Flags
        NewAlphaProperty.Threshold = Me.Threshold

        Clone = NewAlphaProperty

    End Function

    Public Function Type() As String
        Type = "NiAlphaProperty"
    End Function

    ''' <summary>
    ''' Uses 4 bytes for each integer field and each extra data index, 2 for Flags and 1 for
    ''' Threshold. The size is therefore 15 plus 4 per extra data index, so one index gives 19.
    ''' </summary>
    Public Function GetSize() As UInt32

        GetSize = 0

        GetSize += 4
        GetSize += 4
        GetSize += ExtraDataListIndex.Count * 4
        GetSize += 4
        GetSize += 2
        GetSize += 1

    End Function

End Class

''' <summary>
''' Pairs a UInt16 vertex index with its single weight; Clone returns an independent copy of both.
''' </summary>
Public Class clsVertexWeight

    Public Index As UInt16
    Public Weight As Single

    Public Function Clone() As clsVertexWeight
        Dim NewVertexWeight As New clsVertexWeight
        NewVertexWeight.Index = Me.Index
        NewVertexWeight.Weight = Me.Weight
        Clone = NewVertexWeight
    End Function

End Class

''' <summary>
''' Vertex stored as three 16-bit signed values, as read from morph records.
''' </summary>
Public Class clsTriShortVertex
    Public X As Short
    Public Y As Short
    Public Z As Short

    ''' <summary>
    ''' Multiplying by a Single yields a clsVector3; for example, (2, -4, 10) * 0.5 gives (1, -2,
    ''' 5).
    ''' </summary>
    Public Shared Operator *(ByVal Vertex As clsTriShortVertex, ByVal Multiplier As Single) As clsVector3
        Dim Result As New clsVector3
        Result.X = Vertex.X * Multiplier
        Result.Y = Vertex.Y * Multiplier
        Result.Z = Vertex.Z * Multiplier
        Return Result
    End Operator

End Class

''' <summary>
''' A three-component single-precision vector with component-wise arithmetic. Clone and every
''' operator return a new instance, so the operands are never changed. + and - work component by
''' component, and * scales all three components by one multiplier, which must be on the right.
''' </summary>
Public Class clsVector3
    Public X As Single
    Public Y As Single
    Public Z As Single

    Public Sub New()
    End Sub

    Public Sub New(ByVal X As Single, ByVal Y As Single, ByVal Z As Single)
        Me.X = X
        Me.Y = Y
        Me.Z = Z
    End Sub

    Public Function Clone() As clsVector3
        Clone = New clsVector3(Me.X, Me.Y, Me.Z)
    End Function

    Public Shared Operator +(ByVal A As clsVector3, ByVal B As clsVector3) As clsVector3
        Return New clsVector3(A.X + B.X, A.Y + B.Y, A.Z + B.Z)
    End Operator

    Public Shared Operator -(ByVal A As clsVector3, ByVal B As clsVector3) As clsVector3
        Return New clsVector3(A.X - B.X, A.Y - B.Y, A.Z - B.Z)
    End Operator

    Public Shared Operator *(ByVal A As clsVector3, ByVal Multiplier As Single) As clsVector3
        Return New clsVector3(A.X * Multiplier, A.Y * Multiplier, A.Z * Multiplier)
    End Operator

End Class

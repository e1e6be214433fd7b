''' <summary>
''' A 3x3 rotation matrix, its nine values in the order the NIF file stores them.
''' </summary>
Public Class clsMatrix33

    Public M11 As Single
    Public M21 As Single
    Public M31 As Single
    Public M12 As Single
    Public M22 As Single
    Public M32 As Single
    Public M13 As Single
    Public M23 As Single
    Public M33 As Single

    Public Sub New()
    End Sub

    Public Sub New(M11 As Single, M21 As Single, M31 As Single, M12 As Single, M22 As Single, M32 As Single, M13 As Single, M23 As Single, M33 As Single)
        Me.M11 = M11
        Me.M21 = M21
        Me.M31 = M31
        Me.M12 = M12
        Me.M22 = M22
        Me.M32 = M32
        Me.M13 = M13
        Me.M23 = M23
        Me.M33 = M33
    End Sub

    Public Function Clone() As clsMatrix33
        Clone = New clsMatrix33(M11, M21, M31, M12, M22, M32, M13, M23, M33)
    End Function

End Class

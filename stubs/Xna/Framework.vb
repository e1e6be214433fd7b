' Stand-in for XNA Framework 4.0, namespace Microsoft.Xna.Framework: the maths types the
' project uses, with XNA's names and signatures. The maths is handed on to System.Numerics,
' whose row-vector conventions are the same as XNA's.
Namespace Microsoft.Xna.Framework

    Public Structure Vector2
        Public X As Single
        Public Y As Single
        Public Sub New(ByVal x As Single, ByVal y As Single)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure

    Public Structure Vector3
        Public X As Single
        Public Y As Single
        Public Z As Single
        Public Sub New(ByVal x As Single, ByVal y As Single, ByVal z As Single)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub
        Public Shared ReadOnly Property Zero As Vector3
            Get
                Return New Vector3(0, 0, 0)
            End Get
        End Property
        Public Shared ReadOnly Property UnitZ As Vector3
            Get
                Return New Vector3(0, 0, 1)
            End Get
        End Property
        Public Shared Function Transform(ByVal position As Vector3, ByVal matrix As Matrix) As Vector3
            Return FromNumerics(System.Numerics.Vector3.Transform(ToNumerics(position), matrix.ToNumerics()))
        End Function
        Friend Shared Function ToNumerics(ByVal v As Vector3) As System.Numerics.Vector3
            Return New System.Numerics.Vector3(v.X, v.Y, v.Z)
        End Function
        Friend Shared Function FromNumerics(ByVal v As System.Numerics.Vector3) As Vector3
            Return New Vector3(v.X, v.Y, v.Z)
        End Function
    End Structure

    Public Structure Vector4
        Public X As Single
        Public Y As Single
        Public Z As Single
        Public W As Single
        Public Sub New(ByVal x As Single, ByVal y As Single, ByVal z As Single, ByVal w As Single)
            Me.X = x
            Me.Y = y
            Me.Z = z
            Me.W = w
        End Sub
        Public Shared Operator =(ByVal value1 As Vector4, ByVal value2 As Vector4) As Boolean
            Return value1.X = value2.X And value1.Y = value2.Y And value1.Z = value2.Z And value1.W = value2.W
        End Operator
        Public Shared Operator <>(ByVal value1 As Vector4, ByVal value2 As Vector4) As Boolean
            Return Not value1 = value2
        End Operator
    End Structure

    Public Structure Matrix
        Public M11 As Single, M12 As Single, M13 As Single, M14 As Single
        Public M21 As Single, M22 As Single, M23 As Single, M24 As Single
        Public M31 As Single, M32 As Single, M33 As Single, M34 As Single
        Public M41 As Single, M42 As Single, M43 As Single, M44 As Single

        Public Shared ReadOnly Property Identity As Matrix
            Get
                Return FromNumerics(System.Numerics.Matrix4x4.Identity)
            End Get
        End Property
        Public Shared Function CreateRotationX(ByVal radians As Single) As Matrix
            Return FromNumerics(System.Numerics.Matrix4x4.CreateRotationX(radians))
        End Function
        Public Shared Function CreateRotationZ(ByVal radians As Single) As Matrix
            Return FromNumerics(System.Numerics.Matrix4x4.CreateRotationZ(radians))
        End Function
        Public Shared Function CreateLookAt(ByVal cameraPosition As Vector3, ByVal cameraTarget As Vector3, ByVal cameraUpVector As Vector3) As Matrix
            Return FromNumerics(System.Numerics.Matrix4x4.CreateLookAt(Vector3.ToNumerics(cameraPosition), Vector3.ToNumerics(cameraTarget), Vector3.ToNumerics(cameraUpVector)))
        End Function
        Public Shared Function CreatePerspectiveFieldOfView(ByVal fieldOfView As Single, ByVal aspectRatio As Single, ByVal nearPlaneDistance As Single, ByVal farPlaneDistance As Single) As Matrix
            Return FromNumerics(System.Numerics.Matrix4x4.CreatePerspectiveFieldOfView(fieldOfView, aspectRatio, nearPlaneDistance, farPlaneDistance))
        End Function
        Public Shared Operator *(ByVal matrix1 As Matrix, ByVal matrix2 As Matrix) As Matrix
            Return FromNumerics(matrix1.ToNumerics() * matrix2.ToNumerics())
        End Operator

        Friend Function ToNumerics() As System.Numerics.Matrix4x4
            Return New System.Numerics.Matrix4x4(M11, M12, M13, M14, M21, M22, M23, M24, M31, M32, M33, M34, M41, M42, M43, M44)
        End Function
        Friend Shared Function FromNumerics(ByVal m As System.Numerics.Matrix4x4) As Matrix
            Dim Result As Matrix
            Result.M11 = m.M11 : Result.M12 = m.M12 : Result.M13 = m.M13 : Result.M14 = m.M14
            Result.M21 = m.M21 : Result.M22 = m.M22 : Result.M23 = m.M23 : Result.M24 = m.M24
            Result.M31 = m.M31 : Result.M32 = m.M32 : Result.M33 = m.M33 : Result.M34 = m.M34
            Result.M41 = m.M41 : Result.M42 = m.M42 : Result.M43 = m.M43 : Result.M44 = m.M44
            Return Result
        End Function
    End Structure

    Public NotInheritable Class MathHelper
        Private Sub New()
        End Sub
        Public Shared Function ToRadians(ByVal degrees As Single) As Single
            Return CSng(degrees * Math.PI / 180.0)
        End Function
    End Class

    Public Structure Color
        Public Property R As Byte
        Public Property G As Byte
        Public Property B As Byte
        Public Property A As Byte
        Public Sub New(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer)
            Me.New(r, g, b, 255)
        End Sub
        ''' <summary>
        ''' In this stub, CByte throws an OverflowException when a channel is below 0 or above 255.
        ''' XNA's Color constructor instead clamps such values into that range.
        ''' </summary>
        Public Sub New(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal a As Integer)
            Me.R = CByte(r)
            Me.G = CByte(g)
            Me.B = CByte(b)
            Me.A = CByte(a)
        End Sub
    End Structure

End Namespace

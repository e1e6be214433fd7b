' Builds fixed view and projection matrices for an XNA scene from a position, target and up
' vector.
Imports Microsoft.Xna.Framework
Imports Microsoft.Xna.Framework.Graphics

Public Class clsXNACamera
    Public View As Matrix
    Public Projection As Matrix
    Public Position As Vector3
    Public Sub New(ByVal GraphicsDevice As GraphicsDevice, ByVal CameraPosition As Vector3, ByVal Target As Vector3, ByVal Up As Vector3)
        Position = CameraPosition
        View = Matrix.CreateLookAt(Position, Target, Up)
        ' Uses a 40-degree vertical field of view and the viewport's aspect ratio, clipping
        ' between 1 and 1000 units.
        Projection = Matrix.CreatePerspectiveFieldOfView(MathHelper.ToRadians(40.0F), GraphicsDevice.Viewport.AspectRatio, 1.0F, 1000.0F)
    End Sub
End Class

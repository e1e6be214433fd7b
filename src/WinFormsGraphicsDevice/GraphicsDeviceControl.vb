Imports Microsoft.Xna.Framework.Graphics

Namespace WinFormsGraphicsDevice
    ''' <summary>
    ''' A control that makes a graphics device for its own window once it is created, then calls
    ''' Initialize once and Draw on every paint. In design mode no device is made and nothing
    ''' is drawn.
    ''' </summary>
    Public MustInherit Class GraphicsDeviceControl
        Inherits Control

        Private Device As Microsoft.Xna.Framework.Graphics.GraphicsDevice
        Public Services As New System.ComponentModel.Design.ServiceContainer

        Public ReadOnly Property GraphicsDevice As Microsoft.Xna.Framework.Graphics.GraphicsDevice
            Get
                Return Device
            End Get
        End Property

        Protected Overrides Sub OnCreateControl()
            If Not DesignMode And Device Is Nothing Then
                Dim Parameters As New PresentationParameters
                Parameters.BackBufferWidth = Math.Max(ClientSize.Width, 1)
                Parameters.BackBufferHeight = Math.Max(ClientSize.Height, 1)
                Parameters.DeviceWindowHandle = Handle
                Device = New Microsoft.Xna.Framework.Graphics.GraphicsDevice(GraphicsAdapter.DefaultAdapter, GraphicsProfile.HiDef, Parameters)
                Initialize()
            End If
            MyBase.OnCreateControl()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Device IsNot Nothing Then Draw()
            MyBase.OnPaint(e)
        End Sub

        Protected MustOverride Sub Initialize()
        Protected MustOverride Sub Draw()
    End Class
End Namespace

' Stand-in for XNA Framework 4.0, namespace Microsoft.Xna.Framework.Graphics: the device,
' resources, vertex layout and effect types the project uses, with XNA's names and signatures.
' Nothing is rendered: the device keeps what it was last asked to clear and draw, and an
' effect keeps the values set on its parameters.
Namespace Microsoft.Xna.Framework.Graphics

    Public Enum GraphicsProfile
        Reach = 0
        HiDef = 1
    End Enum

    Public Enum ClearOptions
        Target = 1
        DepthBuffer = 2
    End Enum

    Public Enum PrimitiveType
        TriangleList = 0
    End Enum

    Public Enum BufferUsage
        None = 0
    End Enum

    Public Enum VertexElementFormat
        [Single] = 0
        Vector2 = 1
        Vector3 = 2
        Vector4 = 3
    End Enum

    Public Enum VertexElementUsage
        Position = 0
        Color = 1
        TextureCoordinate = 2
        Normal = 3
        Binormal = 4
        Tangent = 5
    End Enum

    Public NotInheritable Class GraphicsAdapter
        Private Shared ReadOnly [Default] As New GraphicsAdapter
        Public Shared ReadOnly Property DefaultAdapter As GraphicsAdapter
            Get
                Return [Default]
            End Get
        End Property
    End Class

    Public Class PresentationParameters
        Public Property BackBufferWidth As Integer
        Public Property BackBufferHeight As Integer
        Public Property DeviceWindowHandle As IntPtr
    End Class

    Public Structure Viewport
        Public Property X As Integer
        Public Property Y As Integer
        Public Property Width As Integer
        Public Property Height As Integer
        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            Me.X = x
            Me.Y = y
            Me.Width = width
            Me.Height = height
        End Sub
        Public ReadOnly Property AspectRatio As Single
            Get
                If Width = 0 Or Height = 0 Then Return 0
                Return CSng(Width) / CSng(Height)
            End Get
        End Property
    End Structure

    Public Class GraphicsDevice
        Public Property PresentationParameters As PresentationParameters
        Public Property Viewport As Viewport
        ' Stand-in only: what was last cleared and drawn.
        Public ClearColor As Color
        Public VertexBuffer As VertexBuffer
        Public DrawnVertices As Array
        Public DrawnPrimitiveCount As Integer

        ''' <summary>
        ''' The adapter and profile are not used here, whereas in XNA the profile limits what the
        ''' device allows.
        ''' </summary>
        Public Sub New(ByVal adapter As GraphicsAdapter, ByVal graphicsProfile As GraphicsProfile, ByVal presentationParameters As PresentationParameters)
            Me.PresentationParameters = presentationParameters
            Viewport = New Viewport(0, 0, presentationParameters.BackBufferWidth, presentationParameters.BackBufferHeight)
        End Sub
        Public Sub Clear(ByVal options As ClearOptions, ByVal color As Color, ByVal depth As Single, ByVal stencil As Integer)
            ClearColor = color
        End Sub
        Public Sub SetVertexBuffer(ByVal vertexBuffer As VertexBuffer)
            Me.VertexBuffer = vertexBuffer
        End Sub
        ''' <summary>
        ''' Only the array and the primitive count are kept. The primitive type, offset and
        ''' declaration are ignored, and the count is not checked against the array's length, which
        ''' XNA does.
        ''' </summary>
        Public Sub DrawUserPrimitives(Of T As Structure)(ByVal primitiveType As PrimitiveType, ByVal vertexData As T(), ByVal vertexOffset As Integer, ByVal primitiveCount As Integer, ByVal vertexDeclaration As VertexDeclaration)
            DrawnVertices = vertexData
            DrawnPrimitiveCount = primitiveCount
        End Sub
    End Class

    Public MustInherit Class GraphicsResource
        Implements IDisposable
        Public Property GraphicsDevice As GraphicsDevice
        ' Stand-in only: nothing is held on a device, so there is nothing to release.
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public MustInherit Class Texture
        Inherits GraphicsResource
    End Class

    Public Class Texture2D
        Inherits Texture
        Public ReadOnly Property Width As Integer
        Public ReadOnly Property Height As Integer
        Private Data As Array
        Public Sub New(ByVal graphicsDevice As GraphicsDevice, ByVal width As Integer, ByVal height As Integer)
            Me.GraphicsDevice = graphicsDevice
            Me.Width = width
            Me.Height = height
        End Sub
        ''' <summary>
        ''' Keeps a copy of any array without checking its size against Width times Height. XNA
        ''' rejects data that is too large or too small.
        ''' </summary>
        Public Sub SetData(Of T As Structure)(ByVal data As T())
            Me.Data = data.Clone()
        End Sub
        Public Sub GetData(Of T As Structure)(ByVal data As T())
            Array.Copy(Me.Data, data, data.Length)
        End Sub
    End Class

    Public Structure VertexElement
        Public Property Offset As Integer
        Public Property VertexElementFormat As VertexElementFormat
        Public Property VertexElementUsage As VertexElementUsage
        Public Property UsageIndex As Integer
        Public Sub New(ByVal offset As Integer, ByVal elementFormat As VertexElementFormat, ByVal elementUsage As VertexElementUsage, ByVal usageIndex As Integer)
            Me.Offset = offset
            VertexElementFormat = elementFormat
            VertexElementUsage = elementUsage
            Me.UsageIndex = usageIndex
        End Sub
    End Structure

    Public Class VertexDeclaration
        Private ReadOnly Elements As VertexElement()
        Public Sub New(ByVal ParamArray elements As VertexElement())
            Me.Elements = elements
        End Sub
        Public Function GetVertexElements() As VertexElement()
            Return CType(Elements.Clone(), VertexElement())
        End Function
    End Class

    Public Class VertexBuffer
        Inherits GraphicsResource
        Public ReadOnly Property VertexDeclaration As VertexDeclaration
        Public ReadOnly Property VertexCount As Integer
        Public ReadOnly Property BufferUsage As BufferUsage
        ' Stand-in only: the vertices last set.
        Public Data As Array
        Public Sub New(ByVal graphicsDevice As GraphicsDevice, ByVal vertexDeclaration As VertexDeclaration, ByVal vertexCount As Integer, ByVal usage As BufferUsage)
            Me.GraphicsDevice = graphicsDevice
            Me.VertexDeclaration = vertexDeclaration
            Me.VertexCount = vertexCount
            BufferUsage = usage
        End Sub
        ''' <summary>
        ''' An array longer than VertexCount is kept here, which XNA refuses.
        ''' </summary>
        Public Sub SetData(Of T As Structure)(ByVal data As T())
            Me.Data = data.Clone()
        End Sub
    End Class

    Public Class Effect
        Inherits GraphicsResource
        Public ReadOnly Property Parameters As New EffectParameterCollection
        Public ReadOnly Property Techniques As New EffectTechniqueCollection
        ''' <summary>
        ''' This stays Nothing until it is set, whereas XNA starts an effect on its first technique.
        ''' </summary>
        Public Property CurrentTechnique As EffectTechnique
        ''' <summary>
        ''' The effect code is ignored, so any bytes are accepted. XNA reads the compiled effect
        ''' from them and rejects bytes it cannot load.
        ''' </summary>
        Public Sub New(ByVal graphicsDevice As GraphicsDevice, ByVal effectCode As Byte())
            Me.GraphicsDevice = graphicsDevice
        End Sub
    End Class

    ''' <summary>Any name gives a parameter, made the first time it is asked for.</summary>
    Public Class EffectParameterCollection
        Private ReadOnly Items As New Dictionary(Of String, EffectParameter)
        ''' <summary>
        ''' An unknown name adds a new parameter here, whereas XNA gives null for a name the effect
        ''' does not declare.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal name As String) As EffectParameter
            Get
                If Not Items.ContainsKey(name) Then Items(name) = New EffectParameter(name)
                Return Items(name)
            End Get
        End Property
    End Class

    Public Class EffectParameter
        Public ReadOnly Property Name As String
        Private Value As Object
        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub
        Public Sub SetValue(ByVal value As Boolean)
            Me.Value = value
        End Sub
        Public Sub SetValue(ByVal value As Single)
            Me.Value = value
        End Sub
        Public Sub SetValue(ByVal value As Vector3)
            Me.Value = value
        End Sub
        Public Sub SetValue(ByVal value As Vector4)
            Me.Value = value
        End Sub
        Public Sub SetValue(ByVal value As Matrix)
            Me.Value = value
        End Sub
        Public Sub SetValue(ByVal value As Texture)
            Me.Value = value
        End Sub
        Public Function GetValueBoolean() As Boolean
            Return CType(Value, Boolean)
        End Function
        Public Function GetValueSingle() As Single
            Return CType(Value, Single)
        End Function
        Public Function GetValueVector3() As Vector3
            Return CType(Value, Vector3)
        End Function
        Public Function GetValueVector4() As Vector4
            Return CType(Value, Vector4)
        End Function
        Public Function GetValueMatrix() As Matrix
            Return CType(Value, Matrix)
        End Function
        Public Function GetValueTexture2D() As Texture2D
            Return CType(Value, Texture2D)
        End Function
    End Class

    ''' <summary>Any name gives a technique with one pass, made the first time it is asked for.</summary>
    Public Class EffectTechniqueCollection
        Private ReadOnly Items As New Dictionary(Of String, EffectTechnique)
        ''' <summary>
        ''' As with parameters, XNA gives null here for an unknown name instead of adding a
        ''' technique.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal name As String) As EffectTechnique
            Get
                If Not Items.ContainsKey(name) Then Items(name) = New EffectTechnique(name)
                Return Items(name)
            End Get
        End Property
    End Class

    Public Class EffectTechnique
        Public ReadOnly Property Name As String
        Public ReadOnly Property Passes As New EffectPassCollection
        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class EffectPassCollection
        Private ReadOnly Items As New List(Of EffectPass) From {New EffectPass}
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As EffectPass
            Get
                Return Items(index)
            End Get
        End Property
    End Class

    Public Class EffectPass
        Friend Sub New()
        End Sub
        ''' <summary>Nothing is rendered, so applying a pass does nothing.</summary>
        Public Sub Apply()
        End Sub
    End Class

End Namespace

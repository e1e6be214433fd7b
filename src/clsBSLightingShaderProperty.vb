Imports System.Windows.Forms

''' <summary>
''' The fields after LightingEffect2 are in the file only for their shader type: 1 environment
''' map, 5 skin tint, 6 hair tint, 7 max passes and scale, 11 parallax, 14 sparkle,
''' 16 eye.
''' </summary>
Public Class clsBSLightingShaderProperty

    ''' <summary>
    ''' The fields from here to LightingEffect2 are written for every shader type, in this order,
    ''' and GetSize counts them as 100 bytes when the extra-data list is empty.
    ''' </summary>
    Public ShaderType As UInt32
    ''' <summary>
    ''' All bits set means the shader has no name. clsNif.AddString returns the same value for a
    ''' null string, and ConstructNifFromStructure writes it on every shader it copies.
    ''' </summary>
    Public NameIndex As UInt32 = &HFFFFFFFFUI
    ''' <summary>
    ''' This stored count is kept apart from ExtraDataListIndex. Clone copies it as it is, and
    ''' GetSize sizes the refs from the list, not from this value.
    ''' </summary>
    Public ExtraDataListCount As UInt32
    Public ExtraDataListIndex As New List(Of Integer)
    ''' <summary>
    ''' The value is -1 unless a file sets it. ConstructNifFromStructure puts it back to -1 on every
    ''' copy, so controllers never carry over.
    ''' </summary>
    Public ControllerIndex As Integer = -1
    Public ShaderFlags1 As UInt32
    Public ShaderFlags2 As UInt32
    Public UVOffset As New clsTexCoord
    Public UVScale As New clsTexCoord
    ''' <summary>
    ''' This is the block index of the texture set. clsNif.GetHeadPartStructure resolves it through
    ''' GetBlock, and it looks the index up only when the shader itself was found.
    ''' </summary>
    Public TextureSetIndex As Integer = -1
    Public EmissiveColor As New clsColor3
    Public EmissiveMultiple As Single
    Public TextureClampMode As UInt32
    Public Alpha As Single
    Public RefractionStrength As Single
    Public Glossiness As Single
    Public SpecularColor As New clsColor3
    Public SpecularStrength As Single
    Public LightingEffect1 As Single
    Public LightingEffect2 As Single

    Public EnvironmentMapScale As Single
    Public SkinTintColor As New clsColor3
    Public HairTintColor As New clsColor3
    Public MaxPasses As Single
    Public Scale As Single
    Public ParallaxInnerLayerThickness As Single
    Public ParallaxRefractionScale As Single
    Public ParallaxInnerLayerTextureScale As New clsTexCoord
    Public ParallaxEnvmapStrength As Single
    ''' <summary>
    ''' Four values.
    ''' </summary>
    Public SparkleParameters As Single() = New Single(3) {}
    Public EyeCubemapScale As Single
    Public LeftEyeReflectionCenter As New clsVector3(0, 0, 0)
    Public RightEyeReflectionCenter As New clsVector3(0, 0, 0)

    ''' <summary>
    ''' The three channels are copied into a new colour, so the clone and the source never share a
    ''' clsColor3; clsColor3 has no Clone method of its own.
    ''' </summary>
    Private Shared Function CloneColor(Color As clsColor3) As clsColor3
        CloneColor = New clsColor3
        CloneColor.R = Color.R
        CloneColor.G = Color.G
        CloneColor.B = Color.B
    End Function

    ''' <summary>
    ''' Builds a new texture coordinate from U and V, so that editing a clone's UV offset, scale or
    ''' parallax scale leaves the source unchanged.
    ''' </summary>
    Private Shared Function CloneTexCoord(TexCoord As clsTexCoord) As clsTexCoord
        CloneTexCoord = New clsTexCoord
        CloneTexCoord.U = TexCoord.U
        CloneTexCoord.V = TexCoord.V
    End Function

    Public Function Clone() As clsBSLightingShaderProperty

        ' MemberwiseClone copies every value field (type, flags, strengths, indices) but leaves
        ' the copy sharing the source's list, colours, coordinates, array and vectors. The lines
        ' below replace each of those, so a new reference field added to the class needs its own
        ' line here.
        Dim NewShader As clsBSLightingShaderProperty = DirectCast(Me.MemberwiseClone, clsBSLightingShaderProperty)

        NewShader.ExtraDataListIndex = New List(Of Integer)(Me.ExtraDataListIndex)
        NewShader.UVOffset = CloneTexCoord(Me.UVOffset)
        NewShader.UVScale = CloneTexCoord(Me.UVScale)
        NewShader.EmissiveColor = CloneColor(Me.EmissiveColor)
        NewShader.SpecularColor = CloneColor(Me.SpecularColor)
        NewShader.SkinTintColor = CloneColor(Me.SkinTintColor)
        NewShader.HairTintColor = CloneColor(Me.HairTintColor)
        NewShader.ParallaxInnerLayerTextureScale = CloneTexCoord(Me.ParallaxInnerLayerTextureScale)
        NewShader.SparkleParameters = DirectCast(Me.SparkleParameters.Clone, Single())
        NewShader.LeftEyeReflectionCenter = Me.LeftEyeReflectionCenter.Clone
        NewShader.RightEyeReflectionCenter = Me.RightEyeReflectionCenter.Clone

        Clone = NewShader

    End Function

    Public Function Type() As String
        Type = "BSLightingShaderProperty"
    End Function

    ''' <summary>
    ''' 100 bytes before the shader type's own fields (no extra data).
    ''' </summary>
    Public Function GetSize() As UInt32

        ' The size is summed field by field in declaration order. Worked example: ShaderType 16
        ' with two extra-data refs gives 100 + 2 * 4 + 28 = 136.
        GetSize = 0

        GetSize += 4
        GetSize += 4
        GetSize += 4
        GetSize += ExtraDataListIndex.Count * 4
        GetSize += 4
        GetSize += 4
        GetSize += 4
        GetSize += 8
        GetSize += 8
        GetSize += 4
        GetSize += 12
        GetSize += 4
        GetSize += 4
        GetSize += 4
        GetSize += 4
        GetSize += 4
        GetSize += 12
        GetSize += 4
        GetSize += 4
        GetSize += 4
        ' Only one tail applies. Type 11 adds 4 + 4 + 8 + 4 for its parallax fields, type 16 adds
        ' 4 + 12 + 12, and a type not listed, such as 0, adds nothing.
        Select Case ShaderType
            Case 1
                GetSize += 4
            Case 5, 6
                GetSize += 12
            Case 7
                GetSize += 8
            Case 11
                GetSize += 20
            Case 14
                GetSize += 16
            Case 16
                GetSize += 28
        End Select

    End Function

End Class

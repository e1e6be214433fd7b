Imports System.Windows.Forms

Public Class clsBSShaderTextureSet

    Public TextureCount As UInt32 = 9
    ''' <summary>
    ''' Slot 0 diffuse, 1 normal, 2 skin, 3 complexion, 6 NPC map, 7 specular.
    ''' </summary>
    Public Textures As New List(Of String)

    Public Function Clone() As clsBSShaderTextureSet

        Dim NewTextureSet As New clsBSShaderTextureSet

        NewTextureSet.TextureCount = Me.TextureCount
        For I As Integer = 0 To Me.Textures.Count - 1
            NewTextureSet.Textures.Add(Me.Textures(I))
        Next

        Clone = NewTextureSet

    End Function

    Public Function Type() As String
        Type = "BSShaderTextureSet"
    End Function

    ''' <summary>
    ''' Each path is a sized string: 4 bytes of length and one byte a character.
    ''' </summary>
    Public Function GetSize() As UInt32

        GetSize = 0

        GetSize += 4
        For I As Integer = 0 To Textures.Count - 1
            GetSize += 4
            If Textures(I) IsNot Nothing Then GetSize += Textures(I).Length
        Next

    End Function

End Class

' Stand-in for JalvaDor3DLib's DDS loader (JalvaDor3DLib.dds.DDSLib): the DDS is decoded by Pfim
' and its first level handed back as a stand-in XNA Texture2D.
Imports Microsoft.Xna.Framework
Imports Microsoft.Xna.Framework.Graphics

Namespace JalvaDor3DLib.dds

    Public Class DDSLib
        ''' <summary>
        ''' A Nothing stream gives a Nothing texture. Pfim gives rows of BGRA, BGR or grey bytes;
        ''' streamOffset and loadMipMaps are not used, only the first level is kept.
        ''' </summary>
        Public Shared Sub DDSFromStream(ByVal stream As Stream, ByVal device As GraphicsDevice, ByVal streamOffset As Integer, ByVal loadMipMaps As Boolean, ByRef texture As Texture2D)
            If stream Is Nothing Then
                texture = Nothing
                Return
            End If
            Using Image As Global.Pfim.IImage = Global.Pfim.Pfim.FromStream(stream)
                Dim PixelBytes As Integer = Image.BitsPerPixel \ 8
                Dim Pixels(Image.Width * Image.Height - 1) As Color
                For Y As Integer = 0 To Image.Height - 1
                    For X As Integer = 0 To Image.Width - 1
                        Dim I As Integer = Y * Image.Stride + X * PixelBytes
                        Select Case PixelBytes
                            Case 4
                                Pixels(Y * Image.Width + X) = New Color(Image.Data(I + 2), Image.Data(I + 1), Image.Data(I), Image.Data(I + 3))
                            Case 3
                                Pixels(Y * Image.Width + X) = New Color(Image.Data(I + 2), Image.Data(I + 1), Image.Data(I))
                            Case Else
                                Pixels(Y * Image.Width + X) = New Color(Image.Data(I), Image.Data(I), Image.Data(I))
                        End Select
                    Next
                Next
                texture = New Texture2D(device, Image.Width, Image.Height)
                texture.SetData(Of Color)(Pixels)
            End Using
        End Sub
    End Class

End Namespace

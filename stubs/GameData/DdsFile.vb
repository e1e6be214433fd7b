' Stands in for the game's own .dds textures (in the textures archive or loose): a plain
' uncompressed 32-bit texture with no mipmaps, which Pfim reads.
'
' Public API:
'   DdsFile.Dds(Width, Height, Rgba()) As Byte()    Rgba: 4 bytes (R, G, B, A) per pixel, rows top down
'   DdsFile.Dds(Width, Height, R, G, B, A) As Byte() one colour everywhere
Public Class DdsFile
    Public Shared Function Dds(Width As Integer, Height As Integer, Rgba() As Byte) As Byte()
        ' 124-byte header after "DDS ": size, flags (caps, height, width, pitch, pixel format),
        ' height, width, pitch, depth, mipmap count, 11 reserved; pixel format: size 32, flags
        ' (alpha pixels, RGB), fourCC 0, 32 bits, R, G, B, A masks; caps (texture), caps2-4, reserved.
        Dim Header As New List(Of Byte)(EsmFile.Text("DDS "))
        For Each Value As UInt32 In {124UI, &H100FUI, CUInt(Height), CUInt(Width), CUInt(Width * 4), 0UI, 0UI}
            Header.AddRange(BitConverter.GetBytes(Value))
        Next
        Header.AddRange(New Byte(43) {})
        For Each Value As UInt32 In {32UI, &H41UI, 0UI, 32UI, &HFF0000UI, &HFF00UI, &HFFUI, &HFF000000UI, &H1000UI, 0UI, 0UI, 0UI, 0UI}
            Header.AddRange(BitConverter.GetBytes(Value))
        Next
        ' The masks above put the pixel bytes in B, G, R, A order.
        Dim Pixels(Rgba.Length - 1) As Byte
        For i = 0 To Rgba.Length - 4 Step 4
            Pixels(i) = Rgba(i + 2)
            Pixels(i + 1) = Rgba(i + 1)
            Pixels(i + 2) = Rgba(i)
            Pixels(i + 3) = Rgba(i + 3)
        Next
        Return EsmFile.Join(Header.ToArray, Pixels)
    End Function

    Public Shared Function Dds(Width As Integer, Height As Integer, R As Byte, G As Byte, B As Byte, A As Byte) As Byte()
        Dim Rgba(Width * Height * 4 - 1) As Byte
        For i = 0 To Rgba.Length - 4 Step 4
            Rgba(i) = R : Rgba(i + 1) = G : Rgba(i + 2) = B : Rgba(i + 3) = A
        Next
        Return Dds(Width, Height, Rgba)
    End Function
End Class

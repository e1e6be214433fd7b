' Parses a binary mesh file into a clsTri. The data is a fixed header of a 5-character signature,
' a 3-character version and fourteen 32-bit fields, then vertex, triangle, texture-coordinate,
' morph and modifier sections whose lengths come from the header counts. Both GetTri overloads run
' the same field-by-field sequence, one over a file and one over an in-memory byte array. Each
' builds and returns a new clsTri rather than filling the instance it is called on. All the Read
' helpers pull from the shared RawStream field, so GetTri must set it first, and calls on one
' instance must not overlap.
Imports System
Imports System.IO

Public Class clsTri
    Public SourcePath As String

    Public Signature As String
    Public Version As String

    ''' <summary>
    ''' VertexCount sizes both the base vertex list and every morph's vertex list.
    ''' </summary>
    Public VertexCount As UInt32
    ''' <summary>
    ''' TriangleCount sizes both Triangles and UVTriangles.
    ''' </summary>
    Public TriangleCount As UInt32
    Public RectangleCount As UInt32
    Public Unknown1 As UInt32   'These values seem to be always 0x00000000
    Public Unknown2 As UInt32
    Public UVCount As UInt32
    Public HasUV As Int32 '0 or FFFFFFFF
    Public MorphCount As UInt32
    Public ModifierCount As UInt32
    Public ModifierVertexCount As UInt32
    Public Unknown3 As UInt32
    Public Unknown4 As UInt32   'These values seem to be always 0x00000000
    Public Unknown5 As UInt32
    Public Unknown6 As UInt32
    Public Vertices As New List(Of clsVector3)
    Public ModifierVertices As New List(Of clsVector3)
    Public Triangles As New List(Of clsTriangle)
    Public UVMaps As New List(Of clsTexCoord)
    Public UVTriangles As New List(Of clsTriangle)
    Public Morphs As New List(Of clsTriMorphRecord)
    Public Modifiers As New List(Of clsTriModifierRecord)

    ''' <summary>
    ''' Scratch stream shared by every Read helper. GetTri sets it and then closes and disposes it
    ''' once parsing finishes.
    ''' </summary>
    Private RawStream As System.IO.Stream

    ''' <summary>
    ''' Throws when Count records of ItemSize bytes would run past the end of the stream. For
    ''' example, 100 vertices at 12 bytes need 1200 bytes from the current position. The product is
    ''' computed as Long, so a large UInt32 count does not wrap.
    ''' </summary>
    Private Sub CheckCount(ByVal Count As UInt32, ByVal ItemSize As Long)
        If Count * ItemSize > RawStream.Length - RawStream.Position Then
            Throw New InvalidDataException("The file ends before all of its records could be read.")
        End If
    End Sub

    Private Function ReadByte() As Byte
        Return RawStream.ReadByte
    End Function
    Private Function ReadBytes(ByVal Length As UInt32) As Byte()
        CheckCount(Length, 1)
        Dim Result(0 To Length - 1) As Byte
        RawStream.Read(Result, 0, Length)
        Return Result
    End Function
    ''' <summary>
    ''' Maps one byte straight to a Char, so signature and version text is treated as single-byte
    ''' characters.
    ''' </summary>
    Private Function ReadChar() As Char
        Return Convert.ToChar(RawStream.ReadByte)
    End Function
    ''' <summary>
    ''' The multi-byte readers decode with BitConverter in the machine's byte order, which on usual
    ''' little-endian hosts reads a little-endian file.
    ''' </summary>
    Private Function ReadShort() As Short
        Dim Bytes(0 To 1) As Byte
        RawStream.Read(Bytes, 0, 2)
        Return BitConverter.ToInt16(Bytes, 0)
    End Function
    Private Function ReadUShort() As UShort
        Dim Bytes(0 To 1) As Byte
        RawStream.Read(Bytes, 0, 2)
        Return BitConverter.ToUInt16(Bytes, 0)
    End Function
    Private Function ReadInteger() As Int32
        Dim Bytes(0 To 3) As Byte
        RawStream.Read(Bytes, 0, 4)
        Return BitConverter.ToInt32(Bytes, 0)
    End Function
    Private Function ReadUInteger() As UInt32
        Dim Bytes(0 To 3) As Byte
        RawStream.Read(Bytes, 0, 4)
        Return BitConverter.ToUInt32(Bytes, 0)
    End Function
    Private Function ReadLong() As Int64
        Dim Bytes(0 To 7) As Byte
        RawStream.Read(Bytes, 0, 8)
        Return BitConverter.ToInt64(Bytes, 0)
    End Function
    Private Function ReadULong() As UInt64
        Dim Bytes(0 To 7) As Byte
        RawStream.Read(Bytes, 0, 8)
        Return BitConverter.ToUInt64(Bytes, 0)
    End Function
    Private Function ReadSingle() As Single
        Dim Bytes(0 To 3) As Byte
        RawStream.Read(Bytes, 0, 4)
        Return BitConverter.ToSingle(Bytes, 0)
    End Function
    ''' <summary>
    ''' Reads a 4-byte length, then that many bytes, keeping all but the last one. For example, a
    ''' length of 6 yields a 5-character name and consumes 10 bytes in all. Both the length field
    ''' and the body are bounds-checked before reading.
    ''' </summary>
    Private Function ReadString() As String
        Dim Result As String = ""
        Dim StrSize(0 To 3) As Byte
        CheckCount(1, 4)
        RawStream.Read(StrSize, 0, 4)
        Dim StrLength As UInt32 = BitConverter.ToUInt32(StrSize, 0)
        CheckCount(StrLength, 1)
        ' StrLength - 2 is evaluated as Long, so a length of 1 gives an empty name instead of a
        ' huge loop.
        For i = 0 To StrLength - 2
            Result += Convert.ToChar(RawStream.ReadByte)
        Next
        RawStream.ReadByte()    'Skip a char that's only a line break
        Return Result
    End Function
    ''' <summary>
    ''' Each vertex is three Singles, 12 bytes. A count of 0 adds nothing because the loop bound
    ''' becomes -1 as a Long.
    ''' </summary>
    Private Sub ReadVertices(ByRef Target As List(Of clsVector3), ByVal VertexCount As UInt32)
        CheckCount(VertexCount, 12)
        For VertexIndex = 0 To VertexCount - 1
            Dim V As New clsVector3
            V.X = ReadSingle()
            V.Y = ReadSingle()
            V.Z = ReadSingle()
            Target.Add(V)
        Next
    End Sub
    ''' <summary>
    ''' Each triangle is three UInt32 values, 12 bytes.
    ''' </summary>
    Private Sub ReadTriangles(ByRef Target As List(Of clsTriangle), ByVal TriangleCount As UInt32)
        CheckCount(TriangleCount, 12)
        For TriangleIndex = 0 To TriangleCount - 1
            Dim Tri As New clsTriangle
            Tri.P1 = ReadUInteger()
            Tri.P2 = ReadUInteger()
            Tri.P3 = ReadUInteger()
            Target.Add(Tri)
        Next
    End Sub
    ''' <summary>
    ''' Each coordinate is two Singles, 8 bytes.
    ''' </summary>
    Private Sub ReadTexCoords(ByRef Target As List(Of clsTexCoord), ByVal TexCoordCount As UInt32)
        CheckCount(TexCoordCount, 8)
        For CoordIndex = 0 To TexCoordCount - 1
            Dim TC As New clsTexCoord
            TC.U = ReadSingle()
            TC.V = ReadSingle()
            Target.Add(TC)
        Next
    End Sub
    ''' <summary>
    ''' Each morph vertex is three 16-bit signed values, 6 bytes.
    ''' </summary>
    Private Sub ReadShortVertices(ByRef Target As List(Of clsTriShortVertex), ByVal VertexCount As UInt32)
        CheckCount(VertexCount, 6)
        For VertexIndex = 0 To VertexCount - 1
            Dim V As New clsTriShortVertex
            V.X = ReadShort()
            V.Y = ReadShort()
            V.Z = ReadShort()
            Target.Add(V)
        Next
    End Sub
    ''' <summary>
    ''' Each index is one UInt32, 4 bytes, appended in file order.
    ''' </summary>
    Private Sub ReadIndices(ByRef Target As List(Of UInteger), ByVal VertexCount As UInt32)
        CheckCount(VertexCount, 4)
        For VertexIndex = 0 To VertexCount - 1
            Target.Add(ReadUInteger())
        Next
    End Sub

    ''' <summary>
    ''' Parses the file at SourcePath into a new clsTri; this instance only lends its RawStream.
    ''' </summary>
    Public Function GetTri(ByVal SourcePath As String) As clsTri
        Dim Result As New clsTri
        Result.SourcePath = SourcePath

    Try_File_Open:
        Try
            ' An IOException such as a sharing lock prompts Retry or Cancel. Retry jumps back to
            ' reopen, while Cancel ends the whole application with End.
            RawStream = File.Open(SourcePath, FileMode.Open, FileAccess.Read)
        Catch ex As IOException
            If MessageBox.Show(SourcePath & vbNewLine & vbNewLine & "Another program has not release this file from use or has not close it after use. You can try again or close the program that is accessing this file.",
                               "File in Use.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Retry Then
                GoTo Try_File_Open
            Else
                End
            End If
        End Try

        ' The header occupies 64 bytes: 5 plus 3 characters, then fourteen 4-byte fields.
        Result.Signature = ""
        For l = 0 To 4
            Result.Signature += ReadChar()
        Next

        Result.Version = ""
        For l = 0 To 2
            Result.Version += ReadChar()
        Next

        Result.VertexCount = ReadUInteger()
        Result.TriangleCount = ReadUInteger()
        Result.RectangleCount = ReadUInteger()
        Result.Unknown1 = ReadUInteger()
        Result.Unknown2 = ReadUInteger()
        Result.UVCount = ReadUInteger()
        Result.HasUV = ReadInteger()
        Result.MorphCount = ReadUInteger()
        Result.ModifierCount = ReadUInteger()
        Result.ModifierVertexCount = ReadUInteger()
        Result.Unknown3 = ReadUInteger()
        Result.Unknown4 = ReadUInteger()
        Result.Unknown5 = ReadUInteger()
        Result.Unknown6 = ReadUInteger()

        ' Each reader starts where the previous one stopped. Base vertices, modifier vertices,
        ' triangles, texture coordinates and UV triangles must therefore be read in exactly this
        ' sequence.
        ReadVertices(Result.Vertices, Result.VertexCount)
        ReadVertices(Result.ModifierVertices, Result.ModifierVertexCount)

        ReadTriangles(Result.Triangles, Result.TriangleCount)

        ReadTexCoords(Result.UVMaps, Result.UVCount)

        ' UV triangles reuse TriangleCount, one per geometry triangle.
        ReadTriangles(Result.UVTriangles, Result.TriangleCount)

        ' Each morph is a length-prefixed name, a Single scale, then one short vertex per base
        ' vertex. For example, 500 vertices add 3000 bytes per morph.
        For MorphIndex = 0 To Result.MorphCount - 1
            Dim Morph As New clsTriMorphRecord
            Morph.Name = ReadString()
            Morph.Scale = ReadSingle()
            ReadShortVertices(Morph.Vertices, Result.VertexCount)
            Result.Morphs.Add(Morph)
        Next

        ' Each modifier carries its own index count. Only VertexIndex is filled here, and Vertices
        ' stays empty.
        For Index = 0 To Result.ModifierCount - 1
            Dim Modifier As New clsTriModifierRecord
            Modifier.Name = ReadString()
            Modifier.VertexCount = ReadUInteger()
            ReadIndices(Modifier.VertexIndex, Modifier.VertexCount)
            Result.Modifiers.Add(Modifier)
        Next

        ' Closing here ends this instance's use of RawStream; the next GetTri call replaces it.
        RawStream.Close()
        RawStream.Dispose()
        Return Result
    End Function
    ''' <summary>
    ''' Same parse over an in-memory byte array. SourcePath is only recorded, never opened.
    ''' </summary>
    Public Function GetTri(ByVal SourcePath As String, ByVal Source() As Byte) As clsTri
        Dim Result As New clsTri
        RawStream = New IO.MemoryStream(Source)
        Result.SourcePath = SourcePath
        Result.Signature = ""
        For l = 0 To 4
            Result.Signature += ReadChar()
        Next

        Result.Version = ""
        For l = 0 To 2
            Result.Version += ReadChar()
        Next

        Result.VertexCount = ReadUInteger()
        Result.TriangleCount = ReadUInteger()
        Result.RectangleCount = ReadUInteger()
        Result.Unknown1 = ReadUInteger()
        Result.Unknown2 = ReadUInteger()
        Result.UVCount = ReadUInteger()
        Result.HasUV = ReadInteger()
        Result.MorphCount = ReadUInteger()
        Result.ModifierCount = ReadUInteger()
        Result.ModifierVertexCount = ReadUInteger()
        Result.Unknown3 = ReadUInteger()
        Result.Unknown4 = ReadUInteger()
        Result.Unknown5 = ReadUInteger()
        Result.Unknown6 = ReadUInteger()

        ' Identical section sequence to the file overload, so any layout change must be made in
        ' both.
        ReadVertices(Result.Vertices, Result.VertexCount)
        ReadVertices(Result.ModifierVertices, Result.ModifierVertexCount)

        ReadTriangles(Result.Triangles, Result.TriangleCount)

        ReadTexCoords(Result.UVMaps, Result.UVCount)

        ReadTriangles(Result.UVTriangles, Result.TriangleCount)

        For MorphIndex = 0 To Result.MorphCount - 1
            Dim Morph As New clsTriMorphRecord
            Morph.Name = ReadString()
            Morph.Scale = ReadSingle()
            ReadShortVertices(Morph.Vertices, Result.VertexCount)
            Result.Morphs.Add(Morph)
        Next

        For Index = 0 To Result.ModifierCount - 1
            Dim Modifier As New clsTriModifierRecord
            Modifier.Name = ReadString()
            Modifier.VertexCount = ReadUInteger()
            ReadIndices(Modifier.VertexIndex, Modifier.VertexCount)
            Result.Modifiers.Add(Modifier)
        Next

        RawStream.Close()
        RawStream.Dispose()
        Return Result
    End Function

    ''' <summary>
    ''' Linear search returning the first morph whose Name equals MorphName, or Nothing when none
    ''' matches or the list is empty.
    ''' </summary>
    Public Function GetMorph(ByVal MorphName As String) As clsTriMorphRecord
        For MorphIndex = 0 To Morphs.Count - 1
            If Morphs(MorphIndex).Name = MorphName Then
                Return Morphs(MorphIndex)
            End If
        Next
        Return Nothing
    End Function
End Class

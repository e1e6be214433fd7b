Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Reads and writes NIF files as Skyrim stores them (version 20.2.0.7, user version 12, BS
''' version 83). Blocks of the types the editor knows go into their classes; any other block is
''' kept as its raw bytes, skipped by the size the header gives.
''' </summary>
Public Class clsNifFile

    ''' <summary>
    ''' Shared by GetNif and every Read helper below: GetNif points it at a new stream over the
    ''' source bytes, and each helper reads on from wherever the previous one stopped. Field order
    ''' in the helpers is therefore the file layout, and one instance must not read two nifs at the
    ''' same time.
    ''' </summary>
    Private Reader As BinaryReader
    ''' <summary>
    ''' Set by WriteNif and used by every Write helper. Each one appends at the current end of the
    ''' output file, so the order of calls decides the byte layout.
    ''' </summary>
    Private Writer As BinaryWriter

    ''' <summary>
    ''' Loads the whole file into memory and parses it through the byte-array overload below.
    ''' Nothing is read from disk after this call.
    ''' </summary>
    Public Function GetNif(ByVal SourcePath As String, ByVal IsFaceGen As Boolean) As clsNif
        Return GetNif(File.ReadAllBytes(SourcePath), IsFaceGen)
    End Function

    ''' <summary>
    ''' With IsFaceGen the mesh is a face mesh and its HeadStructure is read as well.
    ''' </summary>
    Public Function GetNif(ByVal Source() As Byte, ByVal IsFaceGen As Boolean) As clsNif

        Dim Nif As New clsNif
        ' The stream spans the whole source array, so stream positions are offsets from the start
        ' of the file. The block loop depends on that when it jumps to the end of each block.
        Reader = New BinaryReader(New MemoryStream(Source))

        ' Header
        Dim HeaderString As New Text.StringBuilder
        ' The header line is read byte by byte up to a line feed (10). The line feed itself is not
        ' kept in HeaderString, and WriteNif appends it again after the text.
        Dim C As Byte = Reader.ReadByte
        While C <> 10
            HeaderString.Append(ChrW(C))
            C = Reader.ReadByte
        End While
        Nif.HeaderString = HeaderString.ToString
        ' These fields are read in file order: version, one endian byte, user version, block count
        ' and BS version. The export strings and the block-type table must follow in exactly this
        ' sequence.
        Nif.Version = Reader.ReadUInt32
        Nif.EndianType = Reader.ReadByte
        Nif.UserVersion = Reader.ReadUInt32
        Nif.BlockCount = Reader.ReadUInt32
        Nif.BSVersion = Reader.ReadUInt32
        ' Author, process script and export script each use the short form with a one-byte length
        ' (see ReadExportString).
        Nif.Author = ReadExportString()
        Nif.ProcessScript = ReadExportString()
        Nif.ExportScript = ReadExportString()
        Nif.BlockTypeCount = Reader.ReadUInt16
        ' BlockTypes holds each distinct type name once. Blocks point into this list through
        ' BlockTypeIndex instead of storing their names.
        For I As Integer = 0 To Nif.BlockTypeCount - 1
            Nif.BlockTypes.Add(ReadSizedString())
        Next
        For I As Integer = 0 To Nif.BlockCount - 1
            ' The top bit of each type index is cleared before it is stored, so a stored value of
            ' &H8002 becomes 2. WriteNif writes these masked values back.
            Nif.BlockTypeIndex.Add(Reader.ReadUInt16 And &H7FFFUS)
        Next
        ' BlockSizes gives the byte length of each block. The block loop uses these lengths to
        ' find where the next block begins.
        For I As Integer = 0 To Nif.BlockCount - 1
            Nif.BlockSizes.Add(Reader.ReadUInt32)
        Next
        ' The string table holds names that blocks refer to by index, such as NameIndex.
        ' MaxStringLength is kept exactly as read.
        Nif.StringCount = Reader.ReadUInt32
        Nif.MaxStringLength = Reader.ReadUInt32
        For I As Integer = 0 To Nif.StringCount - 1
            Nif.Strings.Add(ReadSizedString())
        Next
        Nif.GroupCount = Reader.ReadUInt32
        For I As Integer = 0 To Nif.GroupCount - 1
            Nif.Groups.Add(Reader.ReadUInt32)
        Next

        ' Blocks
        For I As Integer = 0 To Nif.BlockCount - 1
            ' The block's start offset is recorded so that the stream can be moved to its declared
            ' end once the block has been parsed.
            Dim BlockStart As Long = Reader.BaseStream.Position
            ' The branch is chosen by type name, looked up as BlockTypes(BlockTypeIndex(I)). An
            ' unrecognized name falls through to Case Else.
            Select Case Nif.BlockTypes(Nif.BlockTypeIndex(I))
                ' NiNode and BSFadeNode have the same byte layout, so both are filled by ReadNode.
                ' Only the object type stored in Blocks differs.
                Case "NiNode"
                    Dim Node As New clsNiNode
                    ReadNode(Node)
                    Nif.Blocks.Add(Node)
                Case "BSFadeNode"
                    Dim Node As New clsBSFadeNode
                    ReadNode(Node)
                    Nif.Blocks.Add(Node)
                Case "NiTriShape"
                    Nif.Blocks.Add(ReadTriShape())
                Case "NiTriShapeData"
                    Nif.Blocks.Add(ReadTriShapeData())
                Case "NiSkinInstance"
                    ' Three block references (data, skin partition and skeleton root) come first.
                    ' They are followed by a UInt32 bone count and that many Int32 bone block
                    ' indices.
                    Dim Skin As New clsNiSkinInstance
                    Skin.DataIndex = Reader.ReadInt32
                    Skin.SkinPartitionIndex = Reader.ReadInt32
                    Skin.SkeletonRootIndex = Reader.ReadInt32
                    Skin.BoneCount = Reader.ReadUInt32
                    For J As Integer = 0 To Skin.BoneCount - 1
                        Skin.BoneIndices.Add(Reader.ReadInt32)
                    Next
                    Nif.Blocks.Add(Skin)
                Case "BSDismemberSkinInstance"
                    ' This block starts with the same fields as NiSkinInstance and then adds a
                    ' partition list. Each partition is two UInt16 values, 4 bytes in all, so 3
                    ' partitions take 12 bytes.
                    Dim Skin As New clsBSDismemberSkinInstance
                    Skin.DataIndex = Reader.ReadInt32
                    Skin.SkinPartitionIndex = Reader.ReadInt32
                    Skin.SkeletonRootIndex = Reader.ReadInt32
                    Skin.BoneCount = Reader.ReadUInt32
                    For J As Integer = 0 To Skin.BoneCount - 1
                        Skin.BoneIndices.Add(Reader.ReadInt32)
                    Next
                    Skin.PartitionCount = Reader.ReadInt32
                    For J As Integer = 0 To Skin.PartitionCount - 1
                        Dim Partition As New clsPartition
                        Partition.BSPartFlag = Reader.ReadUInt16
                        Partition.BodyPart = Reader.ReadUInt16
                        Skin.Partitions.Add(Partition)
                    Next
                    Nif.Blocks.Add(Skin)
                Case "NiSkinData"
                    Nif.Blocks.Add(ReadSkinData())
                Case "NiSkinPartition"
                    Nif.Blocks.Add(ReadSkinPartition())
                Case "BSLightingShaderProperty"
                    Nif.Blocks.Add(ReadShader())
                Case "BSShaderTextureSet"
                    Dim TextureSet As New clsBSShaderTextureSet
                    ' Each texture path is a string with a UInt32 length. A count of 0 leaves
                    ' Textures empty.
                    TextureSet.TextureCount = Reader.ReadUInt32
                    For J As Integer = 0 To TextureSet.TextureCount - 1
                        TextureSet.Textures.Add(ReadSizedString())
                    Next
                    Nif.Blocks.Add(TextureSet)
                Case "NiAlphaProperty"
                    Dim Alpha As New clsNiAlphaProperty
                    ' The name, extra-data references and controller come first, then the UInt16
                    ' flags and a single threshold byte.
                    Alpha.NameIndex = Reader.ReadUInt32
                    Alpha.ExtraDataListCount = Reader.ReadUInt32
                    For J As Integer = 0 To Alpha.ExtraDataListCount - 1
                        Alpha.ExtraDataListIndex.Add(Reader.ReadInt32)
                    Next
                    Alpha.ControllerIndex = Reader.ReadInt32
                    Alpha.Flags = Reader.ReadUInt16
                    Alpha.Threshold = Reader.ReadByte
                    Nif.Blocks.Add(Alpha)
                Case "NiAdditionalGeometryData"
                    Nif.Blocks.Add(ReadAdditionalGeometryData())
                Case Else
                    ' CInt of the declared size must fit an Integer. ReadBytes returns fewer bytes
                    ' if the stream ends early.
                    Nif.Blocks.Add(Reader.ReadBytes(CInt(Nif.BlockSizes(I))))
            End Select
            ' The stream is moved to the declared end of every block, whatever the parser
            ' consumed. A block at offset 1000 with size 120 is always followed by a block read at
            ' 1120, even if the parser stopped at 1116. For raw blocks this move changes nothing,
            ' because ReadBytes has already read exactly the declared size.
            Reader.BaseStream.Position = BlockStart + Nif.BlockSizes(I)
        Next

        ' Footer
        Nif.RootCount = Reader.ReadUInt32
        ' The footer lists the root block indices, a UInt32 count followed by that many Int32
        ' values.
        For I As Integer = 0 To Nif.RootCount - 1
            Nif.Roots.Add(Reader.ReadInt32)
        Next
        ' Closing the reader also closes the memory stream. The Reader field keeps that closed
        ' reader until the next call to GetNif.
        Reader.Close()

        ' This runs only after every block and the footer are stored in Nif, so it sees the
        ' complete set of parsed blocks.
        If IsFaceGen Then Nif.ReadHeadStructure()

        Return Nif

    End Function

    ''' <summary>
    ''' Writes the header as the nif holds it (ConstructNifFromStructure brings it up to date),
    ''' the blocks and the footer.
    ''' </summary>
    Public Sub WriteNif(ByVal Nif As clsNif, ByVal TargetPath As String)

        ' FileMode.Create makes a new file or empties an existing one, so the old contents are
        ' gone from this point on.
        Writer = New BinaryWriter(File.Open(TargetPath, FileMode.Create))

        ' Header
        For Each C As Char In Nif.HeaderString
            ' Each character becomes one byte. Text read by GetNif always has codes from 0 to 255,
            ' but a character above 255 makes CByte throw.
            Writer.Write(CByte(AscW(C)))
        Next
        ' The line feed that GetNif stripped from the header text is written back here.
        Writer.Write(CByte(10))
        Writer.Write(Nif.Version)
        Writer.Write(Nif.EndianType)
        Writer.Write(Nif.UserVersion)
        ' The block count comes from Blocks.Count, not from the stored BlockCount. BlockTypeIndex
        ' and BlockSizes are written from their own lists, so all three lists need the same length
        ' for the header to match the blocks.
        Writer.Write(CUInt(Nif.Blocks.Count))
        Writer.Write(Nif.BSVersion)
        WriteExportString(Nif.Author)
        WriteExportString(Nif.ProcessScript)
        WriteExportString(Nif.ExportScript)
        ' The type-name count is narrowed to UInt16 here, the same width GetNif reads.
        Writer.Write(CUShort(Nif.BlockTypes.Count))
        For I As Integer = 0 To Nif.BlockTypes.Count - 1
            WriteSizedString(Nif.BlockTypes(I))
        Next
        For I As Integer = 0 To Nif.BlockTypeIndex.Count - 1
            Writer.Write(Nif.BlockTypeIndex(I))
        Next
        For I As Integer = 0 To Nif.BlockSizes.Count - 1
            Writer.Write(Nif.BlockSizes(I))
        Next
        Writer.Write(CUInt(Nif.Strings.Count))
        ' MaxStringLength is written as stored. Nothing here recomputes it from Strings.
        Writer.Write(Nif.MaxStringLength)
        For I As Integer = 0 To Nif.Strings.Count - 1
            WriteSizedString(Nif.Strings(I))
        Next
        Writer.Write(CUInt(Nif.Groups.Count))
        For I As Integer = 0 To Nif.Groups.Count - 1
            Writer.Write(Nif.Groups(I))
        Next

        ' Blocks
        For I As Integer = 0 To Nif.Blocks.Count - 1
            ' Block is typed Object, so passing it to the typed Write helpers depends on implicit
            ' conversion at run time. A block whose type matches none of these branches gets no
            ' bytes written.
            Dim Block As Object = Nif.Blocks(I)
            If TypeOf Block Is Byte() Then
                ' Raw blocks that GetNif kept as bytes are written back unchanged, so types the
                ' editor does not parse survive a load and save.
                Writer.Write(DirectCast(Block, Byte()))
            ElseIf TypeOf Block Is clsNiNode Then
                WriteNode(Block)
            ElseIf TypeOf Block Is clsNiTriShape Then
                WriteTriShape(Block)
            ElseIf TypeOf Block Is clsNiTriShapeData Then
                WriteTriShapeData(Block)
            ElseIf TypeOf Block Is clsNiSkinInstance Then
                Dim Skin As clsNiSkinInstance = Block
                Writer.Write(Skin.DataIndex)
                Writer.Write(Skin.SkinPartitionIndex)
                Writer.Write(Skin.SkeletonRootIndex)
                ' WriteIndices writes the list length as the bone count, so BoneCount is not used
                ' when saving.
                WriteIndices(Skin.BoneIndices)
            ElseIf TypeOf Block Is clsBSDismemberSkinInstance Then
                Dim Skin As clsBSDismemberSkinInstance = Block
                Writer.Write(Skin.DataIndex)
                Writer.Write(Skin.SkinPartitionIndex)
                Writer.Write(Skin.SkeletonRootIndex)
                WriteIndices(Skin.BoneIndices)
                ' The partition count comes from the list, and each partition is written as its
                ' two UInt16 values in the order GetNif reads them.
                Writer.Write(CUInt(Skin.Partitions.Count))
                For J As Integer = 0 To Skin.Partitions.Count - 1
                    Writer.Write(Skin.Partitions(J).BSPartFlag)
                    Writer.Write(Skin.Partitions(J).BodyPart)
                Next
            ElseIf TypeOf Block Is clsNiSkinData Then
                WriteSkinData(Block)
            ElseIf TypeOf Block Is clsNiSkinPartition Then
                WriteSkinPartition(Block)
            ElseIf TypeOf Block Is clsBSLightingShaderProperty Then
                WriteShader(Block)
            ElseIf TypeOf Block Is clsBSShaderTextureSet Then
                Dim TextureSet As clsBSShaderTextureSet = Block
                ' The texture count comes from the list length, not from TextureCount.
                Writer.Write(CUInt(TextureSet.Textures.Count))
                For J As Integer = 0 To TextureSet.Textures.Count - 1
                    WriteSizedString(TextureSet.Textures(J))
                Next
            ElseIf TypeOf Block Is clsNiAlphaProperty Then
                Dim Alpha As clsNiAlphaProperty = Block
                Writer.Write(Alpha.NameIndex)
                ' The extra-data count is written from the list length. Flags and Threshold keep
                ' their UInt16 and Byte widths so that the block size stays the same.
                WriteIndices(Alpha.ExtraDataListIndex)
                Writer.Write(Alpha.ControllerIndex)
                Writer.Write(Alpha.Flags)
                Writer.Write(Alpha.Threshold)
            ElseIf TypeOf Block Is clsNiAdditionalGeometryData Then
                WriteAdditionalGeometryData(Block)
            End If
        Next

        ' Footer
        Writer.Write(CUInt(Nif.Roots.Count))
        For I As Integer = 0 To Nif.Roots.Count - 1
            Writer.Write(Nif.Roots(I))
        Next
        ' Closing the writer flushes it and closes the file. The output is only complete after
        ' this call.
        Writer.Close()

    End Sub

    ' Strings

    Private Function ReadChars(ByVal Length As Integer) As String
        ' ReadBytes may return fewer bytes than Length if the stream runs out. The character array
        ' is sized from what was actually read, so a length of 0 gives an empty string.
        Dim Bytes() As Byte = Reader.ReadBytes(Length)
        Dim Chars(Bytes.Length - 1) As Char
        For I As Integer = 0 To Bytes.Length - 1
            ' Each byte maps to the character with the same code, so byte 200 becomes ChrW(200).
            ' WriteChars can therefore turn the string back into the same bytes.
            Chars(I) = ChrW(Bytes(I))
        Next
        Return New String(Chars)
    End Function

    Private Function ReadSizedString() As String
        ' The UInt32 length prefix is converted with CInt, so a length above Integer.MaxValue
        ' throws instead of reading.
        Return ReadChars(CInt(Reader.ReadUInt32))
    End Function

    ''' <summary>
    ''' A byte of length, the characters and a closing zero, which is dropped.
    ''' </summary>
    Private Function ReadExportString() As String
        ' For a length byte of 5 followed by "abcd" and a zero byte, this returns "abcd". TrimEnd
        ' removes every trailing zero, not just the last one.
        Return ReadChars(Reader.ReadByte).TrimEnd(ChrW(0))
    End Function

    Private Sub WriteChars(ByVal Value As String)
        For Each C As Char In Value
            ' Only the low 8 bits of each character code are kept, so a character with code &H141
            ' is written as &H41.
            Writer.Write(CByte(AscW(C) And &HFF))
        Next
    End Sub

    Private Sub WriteSizedString(ByVal Value As String)
        ' Nothing is written as a zero length with no characters. The length counts characters,
        ' and that equals the bytes written because WriteChars writes one byte per character.
        If Value Is Nothing Then Value = ""
        Writer.Write(CUInt(Value.Length))
        WriteChars(Value)
    End Sub

    Private Sub WriteExportString(ByVal Value As String)
        ' The length byte counts the closing zero, so "abcd" is written as 5, then a, b, c, d, 0.
        ' Value must not be Nothing, and it can have at most 254 characters before CByte of Length
        ' + 1 overflows.
        Writer.Write(CByte(Value.Length + 1))
        WriteChars(Value)
        Writer.Write(CByte(0))
    End Sub

    ' Compound values

    Private Function ReadVector3() As clsVector3
        ' Visual Basic evaluates arguments from left to right, so the three singles are read as X,
        ' Y and Z in file order.
        Return New clsVector3(Reader.ReadSingle, Reader.ReadSingle, Reader.ReadSingle)
    End Function

    Private Sub WriteVector3(ByVal Value As clsVector3)
        Writer.Write(Value.X)
        Writer.Write(Value.Y)
        Writer.Write(Value.Z)
    End Sub

    Private Function ReadMatrix33() As clsMatrix33
        ' The nine singles are passed to the constructor in file order. WriteMatrix33 writes M11,
        ' M21, M31, M12 and so on, so a read and write round trip only holds if the constructor
        ' assigns its arguments in that same order.
        Return New clsMatrix33(Reader.ReadSingle, Reader.ReadSingle, Reader.ReadSingle, Reader.ReadSingle, Reader.ReadSingle, Reader.ReadSingle, Reader.ReadSingle, Reader.ReadSingle, Reader.ReadSingle)
    End Function

    Private Sub WriteMatrix33(ByVal Value As clsMatrix33)
        ' The elements go out column by column, first column first, which is the same order
        ' ReadMatrix33 reads them.
        Writer.Write(Value.M11)
        Writer.Write(Value.M21)
        Writer.Write(Value.M31)
        Writer.Write(Value.M12)
        Writer.Write(Value.M22)
        Writer.Write(Value.M32)
        Writer.Write(Value.M13)
        Writer.Write(Value.M23)
        Writer.Write(Value.M33)
    End Sub

    ''' <summary>
    ''' Three singles in R, G, B order make 12 bytes.
    ''' </summary>
    Private Function ReadColor3() As clsColor3
        Dim Color As New clsColor3
        Color.R = Reader.ReadSingle
        Color.G = Reader.ReadSingle
        Color.B = Reader.ReadSingle
        Return Color
    End Function

    Private Sub WriteColor3(ByVal Value As clsColor3)
        Writer.Write(Value.R)
        Writer.Write(Value.G)
        Writer.Write(Value.B)
    End Sub

    ''' <summary>
    ''' Two singles, U then V.
    ''' </summary>
    Private Function ReadTexCoord() As clsTexCoord
        Dim TexCoord As New clsTexCoord
        TexCoord.U = Reader.ReadSingle
        TexCoord.V = Reader.ReadSingle
        Return TexCoord
    End Function

    Private Sub WriteTexCoord(ByVal Value As clsTexCoord)
        Writer.Write(Value.U)
        Writer.Write(Value.V)
    End Sub

    ''' <summary>
    ''' Each corner is a UInt16 vertex index, 6 bytes per triangle, so a shape can address at most
    ''' 65536 vertices.
    ''' </summary>
    Private Function ReadTriangle() As clsTriangle
        Dim Triangle As New clsTriangle
        Triangle.P1 = Reader.ReadUInt16
        Triangle.P2 = Reader.ReadUInt16
        Triangle.P3 = Reader.ReadUInt16
        Return Triangle
    End Function

    Private Sub WriteTriangle(ByVal Value As clsTriangle)
        Writer.Write(Value.P1)
        Writer.Write(Value.P2)
        Writer.Write(Value.P3)
    End Sub

    ''' <summary>
    ''' A transform is 13 singles, 52 bytes: the 3x3 rotation, the translation, then the scale.
    ''' </summary>
    Private Function ReadTransform() As clsSkinTransform
        Dim Transform As New clsSkinTransform
        Transform.Rotation = ReadMatrix33()
        Transform.Translation = ReadVector3()
        Transform.Scale = Reader.ReadSingle
        Return Transform
    End Function

    Private Sub WriteTransform(ByVal Value As clsSkinTransform)
        WriteMatrix33(Value.Rotation)
        WriteVector3(Value.Translation)
        Writer.Write(Value.Scale)
    End Sub

    ''' <summary>
    ''' A count (UInt32) and that many block indices.
    ''' </summary>
    Private Function ReadIndices() As List(Of Integer)
        ' A list of 2 indices takes 12 bytes, 4 for the count and 4 for each entry.
        Dim Indices As New List(Of Integer)
        Dim Count As UInt32 = Reader.ReadUInt32
        ' Count is UInt32, so Count - 1 is computed as a Long. A count of 0 gives a bound of -1
        ' and the loop body never runs.
        For I As Integer = 0 To Count - 1
            Indices.Add(Reader.ReadInt32)
        Next
        Return Indices
    End Function

    Private Sub WriteIndices(ByVal Indices As List(Of Integer))
        ' The count written is always the list's current length. Entries added to or removed from
        ' the list are therefore reflected without updating a separate count field.
        Writer.Write(CUInt(Indices.Count))
        For I As Integer = 0 To Indices.Count - 1
            Writer.Write(Indices(I))
        Next
    End Sub

    ' Blocks

    Private Sub ReadNode(ByVal Node As clsNiNode)
        ' Node layout: name, extra data, controller, flags, transform, collision object, children
        ' and effects. The shape reader uses the same leading fields.
        Node.NameIndex = Reader.ReadUInt32
        Node.ExtraDataListIndex = ReadIndices()
        ' Each count field is set from the length of the list just read, so the two always agree
        ' after a read. On write only the list is used.
        Node.ExtraDataListCount = CUInt(Node.ExtraDataListIndex.Count)
        Node.ControllerIndex = Reader.ReadInt32
        Node.Flags = Reader.ReadUInt32
        Node.Translation = ReadVector3()
        Node.Rotation = ReadMatrix33()
        Node.Scale = Reader.ReadSingle
        Node.CollisionObjectIndex = Reader.ReadInt32
        ' Children and effects are both UInt32 counts followed by Int32 block indices. A shape has
        ' no child or effect lists at this point.
        Node.ChildrenIndex = ReadIndices()
        Node.ChildrenCount = CUInt(Node.ChildrenIndex.Count)
        Node.EffectsIndex = ReadIndices()
        Node.EffectsCount = CUInt(Node.EffectsIndex.Count)
    End Sub

    Private Sub WriteNode(ByVal Node As clsNiNode)
        ' This mirrors ReadNode field for field. The Count properties are not written;
        ' WriteIndices writes the list lengths instead.
        Writer.Write(Node.NameIndex)
        WriteIndices(Node.ExtraDataListIndex)
        Writer.Write(Node.ControllerIndex)
        Writer.Write(Node.Flags)
        WriteVector3(Node.Translation)
        WriteMatrix33(Node.Rotation)
        Writer.Write(Node.Scale)
        Writer.Write(Node.CollisionObjectIndex)
        WriteIndices(Node.ChildrenIndex)
        WriteIndices(Node.EffectsIndex)
    End Sub

    Private Function ReadTriShape() As clsNiTriShape
        Dim Shape As New clsNiTriShape
        Shape.NameIndex = Reader.ReadUInt32
        Shape.ExtraDataListIndex = ReadIndices()
        Shape.ExtraDataListCount = CUInt(Shape.ExtraDataListIndex.Count)
        Shape.ControllerIndex = Reader.ReadInt32
        Shape.Flags = Reader.ReadUInt32
        Shape.Translation = ReadVector3()
        Shape.Rotation = ReadMatrix33()
        Shape.Scale = Reader.ReadSingle
        Shape.CollisionObjectIndex = Reader.ReadInt32
        ' After the common leading fields come the data and skin-instance block references.
        Shape.DataIndex = Reader.ReadInt32
        Shape.SkinInstanceIndex = Reader.ReadInt32
        Shape.MaterialCount = Reader.ReadUInt32
        ' MaterialCount drives two lists: first all material name indices, then all material extra
        ' data. With 2 materials that is 4 UInt32 values followed by 4 Int32 values.
        For I As Integer = 0 To Shape.MaterialCount - 1
            Shape.MaterialNameIndex.Add(Reader.ReadUInt32)
        Next
        For I As Integer = 0 To Shape.MaterialCount - 1
            Shape.MaterialExtraData.Add(Reader.ReadInt32)
        Next
        Shape.ActiveMaterial = Reader.ReadInt32
        ' ReadBoolean takes one byte and treats any value other than 0 as True.
        Shape.MaterialNeedsUpdate = Reader.ReadBoolean
        Shape.ShaderPropertyIndex = Reader.ReadInt32
        Shape.AlphaPropertyIndex = Reader.ReadInt32
        Return Shape
    End Function

    Private Sub WriteTriShape(ByVal Shape As clsNiTriShape)
        Writer.Write(Shape.NameIndex)
        WriteIndices(Shape.ExtraDataListIndex)
        Writer.Write(Shape.ControllerIndex)
        Writer.Write(Shape.Flags)
        WriteVector3(Shape.Translation)
        WriteMatrix33(Shape.Rotation)
        Writer.Write(Shape.Scale)
        Writer.Write(Shape.CollisionObjectIndex)
        Writer.Write(Shape.DataIndex)
        Writer.Write(Shape.SkinInstanceIndex)
        ' The count comes from MaterialNameIndex, but the second loop writes MaterialExtraData in
        ' full. The two lists must be the same length for the block to read back.
        Writer.Write(CUInt(Shape.MaterialNameIndex.Count))
        For I As Integer = 0 To Shape.MaterialNameIndex.Count - 1
            Writer.Write(Shape.MaterialNameIndex(I))
        Next
        For I As Integer = 0 To Shape.MaterialExtraData.Count - 1
            Writer.Write(Shape.MaterialExtraData(I))
        Next
        Writer.Write(Shape.ActiveMaterial)
        ' A Boolean is written as one byte, 1 or 0.
        Writer.Write(Shape.MaterialNeedsUpdate)
        Writer.Write(Shape.ShaderPropertyIndex)
        Writer.Write(Shape.AlphaPropertyIndex)
    End Sub

    Private Function ReadTriShapeData() As clsNiTriShapeData
        Dim Data As New clsNiTriShapeData
        Data.GroupID = Reader.ReadInt32
        ' VertexCount is a UInt16 and sizes every per-vertex array that follows: vertices,
        ' normals, tangents, bitangents, colours and UV coordinates.
        Data.VertexCount = Reader.ReadUInt16
        Data.KeepFlags = Reader.ReadByte
        Data.CompressFlags = Reader.ReadByte
        Data.HasVertices = Reader.ReadBoolean
        If Data.HasVertices Then
            For I As Integer = 0 To Data.VertexCount - 1
                Data.Vertices.Add(ReadVector3())
            Next
        End If
        Data.BSDataFlags = Reader.ReadUInt16
        Data.MaterialCRC = Reader.ReadUInt32
        Data.HasNormals = Reader.ReadBoolean
        If Data.HasNormals Then
            For I As Integer = 0 To Data.VertexCount - 1
                Data.Normals.Add(ReadVector3())
            Next
            ' Tangents and bitangents are present only when normals are present and bit 4096 of
            ' BSDataFlags is set. With flags 4097, 10 vertices have 10 normals, 10 tangents and 10
            ' bitangents.
            If (Data.BSDataFlags And 4096) <> 0 Then
                For I As Integer = 0 To Data.VertexCount - 1
                    Data.Tangents.Add(ReadVector3())
                Next
                For I As Integer = 0 To Data.VertexCount - 1
                    Data.Bitangents.Add(ReadVector3())
                Next
            End If
        End If
        Data.Center = ReadVector3()
        Data.Radius = Reader.ReadSingle
        Data.HasVertexColors = Reader.ReadBoolean
        If Data.HasVertexColors Then
            ' Vertex colours are four singles per vertex, so 100 vertices give 400 entries in a
            ' flat list, not 100 colour objects.
            For I As Integer = 0 To Data.VertexCount * 4 - 1
                Data.VertexColors.Add(Reader.ReadSingle)
            Next
        End If
        ' Only the lowest bit of BSDataFlags counts the UV sets, so there is either no set or one
        ' set. With flags 4097 one set of VertexCount coordinates is read.
        For I As Integer = 0 To (Data.BSDataFlags And 1) - 1
            Dim UVSet As New List(Of clsTexCoord)
            For J As Integer = 0 To Data.VertexCount - 1
                UVSet.Add(ReadTexCoord())
            Next
            Data.UVSets.Add(UVSet)
        Next
        Data.ConsistencyType = Reader.ReadUInt16
        Data.AdditionalDataIndex = Reader.ReadInt32
        Data.TriangleCount = Reader.ReadUInt16
        ' TrianglePointCount is stored but the triangle loop does not use it. Only TriangleCount
        ' decides how many triangles are read, and only when HasTriangles is set.
        Data.TrianglePointCount = Reader.ReadUInt32
        Data.HasTriangles = Reader.ReadBoolean
        If Data.HasTriangles Then
            For I As Integer = 0 To Data.TriangleCount - 1
                Data.Triangles.Add(ReadTriangle())
            Next
        End If
        ' Each match group is a UInt16 count followed by that many UInt16 vertex indices.
        Data.MatchGroupCount = Reader.ReadUInt16
        For I As Integer = 0 To Data.MatchGroupCount - 1
            Dim MatchGroup As New List(Of UInt16)
            Dim Count As UInt16 = Reader.ReadUInt16
            For J As Integer = 0 To Count - 1
                MatchGroup.Add(Reader.ReadUInt16)
            Next
            Data.MatchGroups.Add(MatchGroup)
        Next
        Return Data
    End Function

    ''' <summary>
    ''' The lists are written as they are; they hold what the flags say (ApplyMorphs keeps the
    ''' counts in step with them).
    ''' </summary>
    Private Sub WriteTriShapeData(ByVal Data As clsNiTriShapeData)
        Writer.Write(Data.GroupID)
        ' VertexCount, TriangleCount and the Has flags are written as stored. The lists below are
        ' written in full, with no check against them.
        Writer.Write(Data.VertexCount)
        Writer.Write(Data.KeepFlags)
        Writer.Write(Data.CompressFlags)
        Writer.Write(Data.HasVertices)
        For I As Integer = 0 To Data.Vertices.Count - 1
            WriteVector3(Data.Vertices(I))
        Next
        Writer.Write(Data.BSDataFlags)
        Writer.Write(Data.MaterialCRC)
        Writer.Write(Data.HasNormals)
        For I As Integer = 0 To Data.Normals.Count - 1
            WriteVector3(Data.Normals(I))
        Next
        ' Tangents and bitangents follow directly after the normals with no flag test. Empty lists
        ' add no bytes.
        For I As Integer = 0 To Data.Tangents.Count - 1
            WriteVector3(Data.Tangents(I))
        Next
        For I As Integer = 0 To Data.Bitangents.Count - 1
            WriteVector3(Data.Bitangents(I))
        Next
        WriteVector3(Data.Center)
        Writer.Write(Data.Radius)
        Writer.Write(Data.HasVertexColors)
        For I As Integer = 0 To Data.VertexColors.Count - 1
            Writer.Write(Data.VertexColors(I))
        Next
        ' Every stored UV set is written one after another, while GetNif reads only BSDataFlags
        ' And 1 sets.
        For I As Integer = 0 To Data.UVSets.Count - 1
            For J As Integer = 0 To Data.UVSets(I).Count - 1
                WriteTexCoord(Data.UVSets(I)(J))
            Next
        Next
        Writer.Write(Data.ConsistencyType)
        Writer.Write(Data.AdditionalDataIndex)
        Writer.Write(Data.TriangleCount)
        Writer.Write(Data.TrianglePointCount)
        Writer.Write(Data.HasTriangles)
        For I As Integer = 0 To Data.Triangles.Count - 1
            WriteTriangle(Data.Triangles(I))
        Next
        ' The group count and each group's length are written as UInt16 values taken from the list
        ' sizes.
        Writer.Write(CUShort(Data.MatchGroups.Count))
        For I As Integer = 0 To Data.MatchGroups.Count - 1
            Writer.Write(CUShort(Data.MatchGroups(I).Count))
            For J As Integer = 0 To Data.MatchGroups(I).Count - 1
                Writer.Write(Data.MatchGroups(I)(J))
            Next
        Next
    End Sub

    Private Function ReadSkinData() As clsNiSkinData
        Dim SkinData As New clsNiSkinData
        SkinData.SkinTransform = ReadTransform()
        ' HasVertexWeights is read once and applies to every bone in the block.
        SkinData.BoneCount = Reader.ReadUInt32
        SkinData.HasVertexWeights = Reader.ReadBoolean
        For I As Integer = 0 To SkinData.BoneCount - 1
            Dim Bone As New clsSkinData
            Bone.SkinTransForm = ReadTransform()
            Bone.Center = ReadVector3()
            Bone.Radius = Reader.ReadSingle
            ' Bone.VertexCount is how many weight entries follow. Each entry is a UInt16 vertex
            ' index and a single weight, 6 bytes, so 4 entries take 24 bytes.
            Bone.VertexCount = Reader.ReadUInt16
            If SkinData.HasVertexWeights Then
                For J As Integer = 0 To Bone.VertexCount - 1
                    Dim Weight As New clsVertexWeight
                    Weight.Index = Reader.ReadUInt16
                    Weight.Weight = Reader.ReadSingle
                    Bone.VertexWeights.Add(Weight)
                Next
            End If
            SkinData.Bones.Add(Bone)
        Next
        Return SkinData
    End Function

    Private Sub WriteSkinData(ByVal SkinData As clsNiSkinData)
        WriteTransform(SkinData.SkinTransform)
        ' The bone count is the length of Bones, and each bone's weight count is the length of its
        ' VertexWeights list, narrowed to UInt16.
        Writer.Write(CUInt(SkinData.Bones.Count))
        Writer.Write(SkinData.HasVertexWeights)
        For I As Integer = 0 To SkinData.Bones.Count - 1
            Dim Bone As clsSkinData = SkinData.Bones(I)
            WriteTransform(Bone.SkinTransForm)
            WriteVector3(Bone.Center)
            Writer.Write(Bone.Radius)
            Writer.Write(CUShort(Bone.VertexWeights.Count))
            For J As Integer = 0 To Bone.VertexWeights.Count - 1
                Writer.Write(Bone.VertexWeights(J).Index)
                Writer.Write(Bone.VertexWeights(J).Weight)
            Next
        Next
    End Sub

    Private Function ReadSkinPartition() As clsNiSkinPartition
        Dim SkinPartition As New clsNiSkinPartition
        SkinPartition.PartitionCount = Reader.ReadUInt32
        For I As Integer = 0 To SkinPartition.PartitionCount - 1
            Dim Partition As New clsSkinPartition
            Partition.VertexCount = Reader.ReadUInt16
            Partition.TriangleCount = Reader.ReadUInt16
            Partition.BoneCount = Reader.ReadUInt16
            Partition.StripCount = Reader.ReadUInt16
            Partition.WeightsPerVertex = Reader.ReadUInt16
            ' Bones holds BoneCount UInt16 values that follow the five fixed UInt16 counts.
            For J As Integer = 0 To Partition.BoneCount - 1
                Partition.Bones.Add(Reader.ReadUInt16)
            Next
            Partition.HasVertexMap = Reader.ReadBoolean
            If Partition.HasVertexMap Then
                For J As Integer = 0 To Partition.VertexCount - 1
                    Partition.VertexMap.Add(Reader.ReadUInt16)
                Next
            End If
            Partition.HasVertexWeights = Reader.ReadBoolean
            If Partition.HasVertexWeights Then
                ' Weights are stored flat, WeightsPerVertex values per vertex, so 10 vertices with
                ' 4 weights each give 40 singles.
                For J As Integer = 0 To Partition.VertexCount * Partition.WeightsPerVertex - 1
                    Partition.VertexWeights.Add(Reader.ReadSingle)
                Next
            End If
            ' Strip lengths are read whether or not HasFaces is set.
            For J As Integer = 0 To Partition.StripCount - 1
                Partition.StripLengths.Add(Reader.ReadUInt16)
            Next
            Partition.HasFaces = Reader.ReadBoolean
            ' With faces present, a non-zero StripCount means the faces are stored as strips of
            ' the lengths just read. A zero StripCount means they are plain triangles, read in the
            ' next branch.
            If Partition.HasFaces And Partition.StripCount <> 0 Then
                For J As Integer = 0 To Partition.StripCount - 1
                    Dim Strip As New List(Of UInt16)
                    For K As Integer = 0 To Partition.StripLengths(J) - 1
                        Strip.Add(Reader.ReadUInt16)
                    Next
                    Partition.Strips.Add(Strip)
                Next
            End If
            If Partition.HasFaces And Partition.StripCount = 0 Then
                For J As Integer = 0 To Partition.TriangleCount - 1
                    Partition.Triangles.Add(ReadTriangle())
                Next
            End If
            Partition.HasBoneIndices = Reader.ReadBoolean
            If Partition.HasBoneIndices Then
                ' Bone indices take one byte each, VertexCount * WeightsPerVertex of them, which
                ' is 40 bytes for 10 vertices with 4 weights.
                Partition.BoneIndices.AddRange(Reader.ReadBytes(Partition.VertexCount * Partition.WeightsPerVertex))
            End If
            Partition.LODLevel = Reader.ReadByte
            Partition.GlobalVB = Reader.ReadBoolean
            SkinPartition.Partitions.Add(Partition)
        Next
        Return SkinPartition
    End Function

    Private Sub WriteSkinPartition(ByVal SkinPartition As clsNiSkinPartition)
        Writer.Write(CUInt(SkinPartition.Partitions.Count))
        For I As Integer = 0 To SkinPartition.Partitions.Count - 1
            Dim Partition As clsSkinPartition = SkinPartition.Partitions(I)
            ' The counts are written as stored. Every list follows in full with no Has test, so
            ' Strips and Triangles are both written and whichever is empty adds nothing.
            Writer.Write(Partition.VertexCount)
            Writer.Write(Partition.TriangleCount)
            Writer.Write(Partition.BoneCount)
            Writer.Write(Partition.StripCount)
            Writer.Write(Partition.WeightsPerVertex)
            For J As Integer = 0 To Partition.Bones.Count - 1
                Writer.Write(Partition.Bones(J))
            Next
            Writer.Write(Partition.HasVertexMap)
            For J As Integer = 0 To Partition.VertexMap.Count - 1
                Writer.Write(Partition.VertexMap(J))
            Next
            Writer.Write(Partition.HasVertexWeights)
            For J As Integer = 0 To Partition.VertexWeights.Count - 1
                Writer.Write(Partition.VertexWeights(J))
            Next
            For J As Integer = 0 To Partition.StripLengths.Count - 1
                Writer.Write(Partition.StripLengths(J))
            Next
            Writer.Write(Partition.HasFaces)
            For J As Integer = 0 To Partition.Strips.Count - 1
                For K As Integer = 0 To Partition.Strips(J).Count - 1
                    Writer.Write(Partition.Strips(J)(K))
                Next
            Next
            For J As Integer = 0 To Partition.Triangles.Count - 1
                WriteTriangle(Partition.Triangles(J))
            Next
            Writer.Write(Partition.HasBoneIndices)
            ' Writing a Byte array adds its bytes with no length prefix, which matches how GetNif
            ' reads this list by a computed count.
            Writer.Write(Partition.BoneIndices.ToArray)
            Writer.Write(Partition.LODLevel)
            Writer.Write(Partition.GlobalVB)
        Next
    End Sub

    Private Function ReadShader() As clsBSLightingShaderProperty
        Dim Shader As New clsBSLightingShaderProperty
        Shader.ShaderType = Reader.ReadUInt32
        Shader.NameIndex = Reader.ReadUInt32
        Shader.ExtraDataListIndex = ReadIndices()
        Shader.ExtraDataListCount = CUInt(Shader.ExtraDataListIndex.Count)
        Shader.ControllerIndex = Reader.ReadInt32
        Shader.ShaderFlags1 = Reader.ReadUInt32
        Shader.ShaderFlags2 = Reader.ReadUInt32
        Shader.UVOffset = ReadTexCoord()
        Shader.UVScale = ReadTexCoord()
        Shader.TextureSetIndex = Reader.ReadInt32
        Shader.EmissiveColor = ReadColor3()
        Shader.EmissiveMultiple = Reader.ReadSingle
        Shader.TextureClampMode = Reader.ReadUInt32
        Shader.Alpha = Reader.ReadSingle
        Shader.RefractionStrength = Reader.ReadSingle
        Shader.Glossiness = Reader.ReadSingle
        Shader.SpecularColor = ReadColor3()
        Shader.SpecularStrength = Reader.ReadSingle
        Shader.LightingEffect1 = Reader.ReadSingle
        Shader.LightingEffect2 = Reader.ReadSingle
        ' ShaderType decides which extra fields come after the common ones. Any type not listed
        ' has no extra fields, and type 5, for example, adds one colour of 12 bytes.
        Select Case Shader.ShaderType
            Case 1
                Shader.EnvironmentMapScale = Reader.ReadSingle
            Case 5
                Shader.SkinTintColor = ReadColor3()
            Case 6
                Shader.HairTintColor = ReadColor3()
            Case 7
                Shader.MaxPasses = Reader.ReadSingle
                Shader.Scale = Reader.ReadSingle
            Case 11
                Shader.ParallaxInnerLayerThickness = Reader.ReadSingle
                Shader.ParallaxRefractionScale = Reader.ReadSingle
                Shader.ParallaxInnerLayerTextureScale = ReadTexCoord()
                Shader.ParallaxEnvmapStrength = Reader.ReadSingle
            Case 14
                ' Four singles fill SparkleParameters(0) through (3). The array must already have
                ' room for four entries.
                For I As Integer = 0 To 3
                    Shader.SparkleParameters(I) = Reader.ReadSingle
                Next
            Case 16
                Shader.EyeCubemapScale = Reader.ReadSingle
                Shader.LeftEyeReflectionCenter = ReadVector3()
                Shader.RightEyeReflectionCenter = ReadVector3()
        End Select
        Return Shader
    End Function

    Private Sub WriteShader(ByVal Shader As clsBSLightingShaderProperty)
        Writer.Write(Shader.ShaderType)
        Writer.Write(Shader.NameIndex)
        WriteIndices(Shader.ExtraDataListIndex)
        Writer.Write(Shader.ControllerIndex)
        Writer.Write(Shader.ShaderFlags1)
        Writer.Write(Shader.ShaderFlags2)
        WriteTexCoord(Shader.UVOffset)
        WriteTexCoord(Shader.UVScale)
        Writer.Write(Shader.TextureSetIndex)
        WriteColor3(Shader.EmissiveColor)
        Writer.Write(Shader.EmissiveMultiple)
        Writer.Write(Shader.TextureClampMode)
        Writer.Write(Shader.Alpha)
        Writer.Write(Shader.RefractionStrength)
        Writer.Write(Shader.Glossiness)
        WriteColor3(Shader.SpecularColor)
        Writer.Write(Shader.SpecularStrength)
        Writer.Write(Shader.LightingEffect1)
        Writer.Write(Shader.LightingEffect2)
        ' This switch has to match the one in ReadShader case for case, or the saved block changes
        ' size.
        Select Case Shader.ShaderType
            Case 1
                Writer.Write(Shader.EnvironmentMapScale)
            Case 5
                WriteColor3(Shader.SkinTintColor)
            Case 6
                WriteColor3(Shader.HairTintColor)
            Case 7
                Writer.Write(Shader.MaxPasses)
                Writer.Write(Shader.Scale)
            Case 11
                Writer.Write(Shader.ParallaxInnerLayerThickness)
                Writer.Write(Shader.ParallaxRefractionScale)
                WriteTexCoord(Shader.ParallaxInnerLayerTextureScale)
                Writer.Write(Shader.ParallaxEnvmapStrength)
            Case 14
                For I As Integer = 0 To 3
                    Writer.Write(Shader.SparkleParameters(I))
                Next
            Case 16
                Writer.Write(Shader.EyeCubemapScale)
                WriteVector3(Shader.LeftEyeReflectionCenter)
                WriteVector3(Shader.RightEyeReflectionCenter)
        End Select
    End Sub

    Private Function ReadAdditionalGeometryData() As clsNiAdditionalGeometryData
        Dim AGD As New clsNiAdditionalGeometryData
        ' The vertex count here is a UInt16, like the one in NiTriShapeData.
        AGD.VertexCount = Reader.ReadUInt16
        AGD.BlockInfoCount = Reader.ReadUInt32
        ' Each info entry is six UInt32 values and one flag byte, 25 bytes.
        For I As Integer = 0 To AGD.BlockInfoCount - 1
            Dim Info As New clsAdditionalDataInfo
            Info.DataType = Reader.ReadUInt32
            Info.UnitSize = Reader.ReadUInt32
            Info.TotalSize = Reader.ReadUInt32
            Info.Stride = Reader.ReadUInt32
            Info.BlockIndex = Reader.ReadUInt32
            Info.BlockOffset = Reader.ReadUInt32
            Info.Flags = Reader.ReadByte
            AGD.BlockInfos.Add(Info)
        Next
        ' Each data block starts with a Boolean. Only when it is set do the size, the offset list,
        ' the size list and the raw data follow.
        AGD.BlockCount = Reader.ReadInt32
        For I As Integer = 0 To AGD.BlockCount - 1
            Dim Block As New clsAdditionalDataBlock
            Block.HasData = Reader.ReadBoolean
            If Block.HasData Then
                Block.BlockSize = Reader.ReadUInt32
                Block.BlockCount = Reader.ReadUInt32
                For J As Integer = 0 To Block.BlockCount - 1
                    Block.BlockOffsets.Add(Reader.ReadUInt32)
                Next
                Block.DataCount = Reader.ReadUInt32
                For J As Integer = 0 To Block.DataCount - 1
                    Block.DataSizes.Add(Reader.ReadUInt32)
                Next
                ' The raw data length is DataCount * BlockSize, so 2 entries of 48 bytes read 96
                ' bytes. The size and offset lists themselves are not used for this length.
                Block.Data = Reader.ReadBytes(CInt(Block.DataCount * Block.BlockSize))
            End If
            AGD.Blocks.Add(Block)
        Next
        Return AGD
    End Function

    Private Sub WriteAdditionalGeometryData(ByVal AGD As clsNiAdditionalGeometryData)
        Writer.Write(AGD.VertexCount)
        ' The info and block counts are written from the list lengths. The block count goes out as
        ' a UInt32 where GetNif reads an Int32, and both take four bytes.
        Writer.Write(CUInt(AGD.BlockInfos.Count))
        For I As Integer = 0 To AGD.BlockInfos.Count - 1
            Writer.Write(AGD.BlockInfos(I).DataType)
            Writer.Write(AGD.BlockInfos(I).UnitSize)
            Writer.Write(AGD.BlockInfos(I).TotalSize)
            Writer.Write(AGD.BlockInfos(I).Stride)
            Writer.Write(AGD.BlockInfos(I).BlockIndex)
            Writer.Write(AGD.BlockInfos(I).BlockOffset)
            Writer.Write(AGD.BlockInfos(I).Flags)
        Next
        Writer.Write(CUInt(AGD.Blocks.Count))
        For I As Integer = 0 To AGD.Blocks.Count - 1
            Dim Block As clsAdditionalDataBlock = AGD.Blocks(I)
            Writer.Write(Block.HasData)
            If Block.HasData Then
                Writer.Write(Block.BlockSize)
                Writer.Write(CUInt(Block.BlockOffsets.Count))
                For J As Integer = 0 To Block.BlockOffsets.Count - 1
                    Writer.Write(Block.BlockOffsets(J))
                Next
                Writer.Write(CUInt(Block.DataSizes.Count))
                For J As Integer = 0 To Block.DataSizes.Count - 1
                    Writer.Write(Block.DataSizes(J))
                Next
                ' Data is written with no length prefix. Its length must equal DataCount *
                ' BlockSize for the block to read back the same way.
                Writer.Write(Block.Data)
            End If
        Next
    End Sub

End Class

''' <summary>
''' Reads and writes the binary records of a plugin (.esp) file through the shared TES5ModStream
''' field, which the caller must open and position before any call. The primitive readers and
''' writers move one value at a time and advance the stream. The field readers take a four-character
''' type and a two-byte size, then decode the data by type into a late-bound Data value or straight
''' into a typed record. Each Get...Record method reads a 24-byte record header, inflates the body
''' with zlib when flag bit 0x40000 is set, and runs its field reader over an in-memory copy until
''' the summed field sizes reach the body length. WriteESPFile drives the write side, emitting a
''' TES4 header record, one group header and one NPC record in that order.
''' </summary>
Public Class clsTES5ModFile
    'This file contains all functions dealing with reading/writing records and fields from the .esp file or modLoaded 

    Public TES5ModStream As System.IO.FileStream

#Region "Read Basic"
    ''' <summary>
    ''' Reads 1 byte and advances reader
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadSByte() As SByte
        ' Bytes 128 to 255 stand for -128 to -1.
        Dim Value As Integer = TES5ModStream.ReadByte
        ' Example: byte 200 gives 200 - 256 = -56, while byte 127 stays 127. The subtraction keeps
        ' the value inside Convert.ToSByte's range, which throws for 128 and above.
        Return Convert.ToSByte(If(Value > 127, Value - 256, Value))
    End Function
    ''' <summary>
    ''' Reads 1 unsigned byte and advances reader
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadByte() As Byte
        ' CByte accepts only 0 to 255, so the stream must not be at its end when this is called.
        Return CByte(TES5ModStream.ReadByte)
    End Function
    ''' <summary>
    ''' Reads 'Length' unsigned bytes and advances reader
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadBytes(Length As UInt32) As Byte()
        ' The array holds exactly Length bytes, index 0 to Length - 1, so a call with Length 16
        ' returns a 16-byte buffer filled from the current position.
        Dim Buffer(0 To Length - 1) As Byte
        ' Read fills the buffer from the current position and moves the stream forward by the
        ' number of bytes it reads.
        TES5ModStream.Read(Buffer, 0, Length)
        Return Buffer
    End Function
    ''' <summary>
    ''' Reads 1 byte and advances reader
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadChar() As Char
        ' Convert.ToChar maps the byte straight to the character with the same code, so byte 65
        ' becomes "A"; no text encoding is applied here or in the other string readers.
        Return Convert.ToChar(TES5ModStream.ReadByte)
    End Function
    ''' <summary>
    ''' Reads 2 bytes and advances reader
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadShort() As Int16
        Dim Buffer(0 To 1) As Byte
        TES5ModStream.Read(Buffer, 0, 2)
        ' BitConverter decodes in the machine's byte order, little-endian on the usual Windows
        ' platforms, so bytes 0x34 then 0x12 give 0x1234; the other numeric readers follow the
        ' same rule.
        Return BitConverter.ToInt16(Buffer, 0)
    End Function
    ''' <summary>
    ''' Reads 2 bytes and advances reader
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadUShort() As UInt16
        Dim Buffer(0 To 1) As Byte
        TES5ModStream.Read(Buffer, 0, 2)
        Return BitConverter.ToUInt16(Buffer, 0)
    End Function
    ''' <summary>
    ''' Reads 4 bytes and advances reader
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadInteger() As Int32
        Dim Buffer(0 To 3) As Byte
        TES5ModStream.Read(Buffer, 0, 4)
        Return BitConverter.ToInt32(Buffer, 0)
    End Function
    ''' <summary>
    ''' Reads 4 bytes and advances reader
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadUInteger() As UInt32
        Dim Buffer(0 To 3) As Byte
        TES5ModStream.Read(Buffer, 0, 4)
        Return BitConverter.ToUInt32(Buffer, 0)
    End Function
    ''' <summary>
    ''' Reads 8 bytes and advances reader
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadLong() As Int64
        Dim Buffer(0 To 7) As Byte
        TES5ModStream.Read(Buffer, 0, 8)
        Return BitConverter.ToInt64(Buffer, 0)
    End Function
    ''' <summary>
    ''' Reads 8 bytes and advances reader
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadULong() As UInt64
        Dim Buffer(0 To 7) As Byte
        TES5ModStream.Read(Buffer, 0, 8)
        Return BitConverter.ToUInt64(Buffer, 0)
    End Function
    ''' <summary>
    ''' Reads 4 bytes and advances reader
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadType() As String
        Dim Value As String = ""
        For I = 0 To 3
            ' Exactly four bytes are consumed whatever their values, so a tag such as "TES4" or
            ' "GRUP" comes back as a four-character string with one character per byte.
            Value &= Convert.ToChar(TES5ModStream.ReadByte())
        Next
        Return Value
    End Function
    ''' <summary>
    ''' Reads 4 bytes and advances reader
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadSingle() As Single
        Dim Buffer(0 To 3) As Byte
        TES5ModStream.Read(Buffer, 0, 4)
        Return BitConverter.ToSingle(Buffer, 0)
    End Function
    ''' <summary>
    ''' Reads 1 + [Length] bytes and advances reader
    ''' </summary>
    ''' <remarks>Returns empty string if Length is 0</remarks>
    Function ReadShortString() As String
        ' The first byte is the length, 0 to 255, so a length byte of 3 followed by three
        ' character bytes returns a three-character string and advances four bytes.
        Dim Length As Int32 = TES5ModStream.ReadByte
        Dim Value As String = ""
        ' With Length 0 the loop runs no times and the empty string is returned after consuming
        ' only the length byte.
        For I = 0 To Length - 1
            Value &= Convert.ToChar(TES5ModStream.ReadByte())
        Next
        Return Value
    End Function
    ''' <summary>
    ''' Reads 4 + [Length] bytes and advances reader
    ''' </summary>
    ''' <remarks>Returns empty string if Length is 0</remarks>
    Function ReadString() As String
        Dim Value As String = ""
        Dim Length As UInt32
        Dim Buffer(0 To 3) As Byte
        TES5ModStream.Read(Buffer, 0, 4)
        ' The four length bytes come first, and the loop then reads that many single-byte
        ' characters, so a prefix of 5 consumes 9 bytes in total.
        Length = BitConverter.ToUInt32(Buffer, 0)
        For I = 0 To Length - 1
            Value &= Convert.ToChar(TES5ModStream.ReadByte())
        Next
        Return Value
    End Function
    ''' <summary>
    ''' Reads Length + 1 bytes and advances reader
    ''' </summary>
    ''' <remarks>Skirm.esm strings have no length, just reads until 0x00</remarks>
    Function ReadZString() As String
        Dim Value As String = ""
        ' Bytes are appended until a zero byte, which is consumed but not added, so "Skyrim.esm"
        ' stored in 11 bytes returns 10 characters and leaves the stream just after the
        ' terminator.
        Dim Current As Byte = TES5ModStream.ReadByte()
        While Current <> 0
            Value &= Convert.ToChar(Current)
            Current = TES5ModStream.ReadByte()
        End While
        Return Value
    End Function
    ''' <summary>
    ''' Reads until 0xA, doesn't include 0xA in string
    ''' </summary>
    ''' <remarks>Used to read strings.txt files</remarks>
    Function ReadLine() As String
        Dim Value As String = ""
        Dim Current As Byte = TES5ModStream.ReadByte()
        ' Byte 10 is the line feed; it is consumed but dropped. A carriage return before it, byte
        ' 13, gets no special handling and stays in the returned string.
        While Current <> 10
            Value &= Convert.ToChar(Current)
            Current = TES5ModStream.ReadByte()
        End While
        Return Value
    End Function
    ''' <summary>
    ''' Reads the current generic, true generic field in the stream and advances to the next field.
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadTES4Field() As clsTES5Mod.clsField
        ' Field layout handled here: a four-character type, a two-byte size, then the data bytes.
        ' All of it is read straight from TES5ModStream, not from a decompressed buffer.
        Dim Value As New clsTES5Mod.clsField
        Value.FieldType = ReadType()
        Value.Size = ReadUShort()
        ' Each case decides the runtime type of the late-bound Data: a String, UInt64, UInt32,
        ' clsHEDR or Byte array. WriteTES4Field expects those same shapes back.
        Select Case Value.FieldType
            'String fields
            Case "CNAM", "SNAM", "MAST"
                ' The string cases read up to the zero byte and never consult Size, so the stream
                ' stays aligned only when Size equals the text length plus one.
                Value.Data = ReadZString()

                'UInt64
            Case "DATA"
                Value.Data = ReadULong()

                'UInt32
            Case "INTV"
                Value.Data = ReadUInteger()

            Case "HEDR"
                ' HEDR data is twelve bytes, read in this order: a Single, an Int32 and a UInt32.
                Value.Data = New clsTES5Mod.clsHEDR
                Value.Data.Version = ReadSingle()
                Value.Data.RecordCount = ReadInteger()
                Value.Data.Unknown = ReadUInteger()

                'Everything else, just read the data in raw bytes AKA reading the file but without having to know the file format
            Case Else
                ' Unknown field types are kept as raw bytes of exactly Size length so they can be
                ' written back unchanged; with Size 0 the array is empty.
                Value.Data = New Byte(0 To Value.Size - 1) {}
                TES5ModStream.Read(Value.Data, 0, Value.Size)
        End Select

        Return Value
    End Function
    ''' <summary>
    ''' Reads the current NPC field in the stream and advances to the next field.
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadNPCField(SourceStream As System.IO.MemoryStream) As clsTES5Mod.clsField
        ' Unlike ReadTES4Field, this reads from SourceStream, the in-memory copy of a record's
        ' field data that GetNPCRecord builds after any decompression.
        Dim Buffer() As Byte
        'read the field
        Dim Value As New clsTES5Mod.clsField
        'field type
        Value.FieldType = ""

        For I = 0 To 3
            Value.FieldType &= Convert.ToChar(SourceStream.ReadByte())
        Next
        'field size
        ReDim Buffer(0 To 1)
        SourceStream.Read(Buffer, 0, 2)
        Value.Size = BitConverter.ToUInt16(Buffer, 0)
        'field data
        Dim Current As Byte
        ' EDID is decoded as a zero-terminated string, NAM5 as Int16, the listed tags as UInt32,
        ' NAM6 and NAM7 as Single, and NAM8 as Int32. SNAM and CNTO become small structures, and
        ' anything else stays raw bytes.
        Select Case Value.FieldType
            'Zero terminated string
            Case "EDID"
                Value.Data = ""

                Current = SourceStream.ReadByte()
                While Current <> 0
                    Value.Data &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While

            Case "NAM5"
                ReDim Buffer(0 To 1)
                SourceStream.Read(Buffer, 0, 2)
                Value.Data = BitConverter.ToInt16(Buffer, 0)

                'UInt32
            Case "FULL", "SHRT", "RNAM", "SPCT", "SPLO", "SCRI", "COCT", "PKID", "CNAM", "PNAM", "VTCK", "HCLF", "ZNAM", "DOFT", "SOFT", "CRIF", "FTST"
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                Value.Data = BitConverter.ToUInt32(Buffer, 0)
            Case "NAM6", "NAM7"
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                Value.Data = BitConverter.ToSingle(Buffer, 0)
            Case "NAM8"
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                Value.Data = BitConverter.ToInt32(Buffer, 0)
            Case "SNAM"
                Value.Data = New clsTES5Mod.clsSNAM
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                Value.Data.ID = BitConverter.ToUInt32(Buffer, 0)
                ' SNAM takes eight bytes: a four-byte ID, one rank byte and three flag bytes.
                Value.Data.Rank = SourceStream.ReadByte
                Value.Data.Flags = New Byte(0 To 2) {}
                SourceStream.Read(Value.Data.Flags, 0, 3)
            Case "CNTO"
                ' CNTO takes eight bytes: a four-byte ID followed by a signed four-byte count.
                Value.Data = New clsTES5Mod.clsCNTO
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                Value.Data.ID = BitConverter.ToUInt32(Buffer, 0)
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                Value.Data.Count = BitConverter.ToInt32(Buffer, 0)

            Case Else
                ' The raw fallback reads Size bytes so that SourceStream is left on the next field
                ' header for the following call.
                Value.Data = New Byte(0 To Value.Size - 1) {}
                SourceStream.Read(Value.Data, 0, Value.Size)
        End Select

        Return Value
    End Function
    ''' <summary>
    ''' Reads the current external NPC field in the stream and advances to the next field.
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadExternalNPCField(SourceStream As System.IO.MemoryStream) As clsTES5Mod.clsField
        ' Same layout and dispatch as ReadNPCField, except that FULL, SHRT and PHED are decoded as
        ' zero-terminated strings; this case list matches the one WriteNPCField writes with.
        Dim Buffer() As Byte
        'read the field
        Dim Value As New clsTES5Mod.clsField
        'field type
        Value.FieldType = ""

        For I = 0 To 3
            Value.FieldType &= Convert.ToChar(SourceStream.ReadByte())
        Next
        'field size
        ReDim Buffer(0 To 1)
        SourceStream.Read(Buffer, 0, 2)
        Value.Size = BitConverter.ToUInt16(Buffer, 0)
        'field data
        Dim Current As Byte
        Select Case Value.FieldType
            'Zero terminated string
            Case "EDID", "FULL", "SHRT", "PHED"
                ' Value.Data starts as an empty string so that the loop can append one character
                ' per byte until the terminator.
                Value.Data = ""

                Current = SourceStream.ReadByte()
                While Current <> 0
                    Value.Data &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While

            Case "NAM5"
                ReDim Buffer(0 To 1)
                SourceStream.Read(Buffer, 0, 2)
                Value.Data = BitConverter.ToInt16(Buffer, 0)

                'UInt32
            Case "RNAM", "SPCT", "SPLO", "SCRI", "COCT", "PKID", "CNAM", "PNAM", "VTCK", "HCLF", "ZNAM", "DOFT", "SOFT", "CRIF", "FTST"
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                Value.Data = BitConverter.ToUInt32(Buffer, 0)
            Case "NAM6", "NAM7"
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                Value.Data = BitConverter.ToSingle(Buffer, 0)
            Case "NAM8"
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                Value.Data = BitConverter.ToInt32(Buffer, 0)
            Case "SNAM"
                Value.Data = New clsTES5Mod.clsSNAM
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                Value.Data.ID = BitConverter.ToUInt32(Buffer, 0)
                Value.Data.Rank = SourceStream.ReadByte
                Value.Data.Flags = New Byte(0 To 2) {}
                SourceStream.Read(Value.Data.Flags, 0, 3)
            Case "CNTO"
                Value.Data = New clsTES5Mod.clsCNTO
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                Value.Data.ID = BitConverter.ToUInt32(Buffer, 0)
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                Value.Data.Count = BitConverter.ToInt32(Buffer, 0)

            Case Else
                Value.Data = New Byte(0 To Value.Size - 1) {}
                SourceStream.Read(Value.Data, 0, Value.Size)
        End Select

        Return Value
    End Function
    ''' <summary>
    ''' Reads the current HDPT and advances to the next field.
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadHDPTField(ByRef TargetRecord As clsTES5Mod.clsHDPT, SourceStream As System.IO.MemoryStream) As UInt32
        ' Returns the number of bytes the field occupies rather than the field itself, because the
        ' parsed values go straight into TargetRecord.
        Dim Buffer() As Byte
        'read the field
        Dim FieldType As String = ""
        'field type
        For I = 0 To 3
            FieldType &= Convert.ToChar(SourceStream.ReadByte())
        Next
        'field size
        ReDim Buffer(0 To 1)
        SourceStream.Read(Buffer, 0, 2)
        Dim Size As UInt16 = BitConverter.ToUInt16(Buffer, 0)
        ' Six header bytes (four for the type, two for the size) plus the data size. For example,
        ' an EDID with Size 12 returns 18, which GetHDPTRecord adds to its running offset.
        ReadHDPTField = 6 + Size

        Dim Current As Byte
        Select Case FieldType
            'string
            Case "EDID"
                TargetRecord.EDID = ""
                Current = SourceStream.ReadByte()
                While Current <> 0
                    TargetRecord.EDID &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While
            Case "MODL"
                TargetRecord.NifPath = ""
                Current = SourceStream.ReadByte()
                While Current <> 0
                    TargetRecord.NifPath &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While
                'UInt32
            Case "PNAM"
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                TargetRecord.Type = BitConverter.ToUInt32(Buffer, 0)
            Case "HNAM"
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                ' HNAM values are appended, so a record with several HNAM fields collects one
                ' entry per field, in file order.
                TargetRecord.PartsID.Add(BitConverter.ToUInt32(Buffer, 0))
            Case "NAM0"
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                ' NAM0 values and NAM1 paths go into separate lists, each in the order its fields
                ' appear in the record.
                TargetRecord.TriTypes.Add(BitConverter.ToUInt32(Buffer, 0))
            Case "NAM1"
                Dim TempPath = ""
                Current = SourceStream.ReadByte()
                While Current <> 0
                    TempPath &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While
                TargetRecord.TriPaths.Add(TempPath)
            Case "TNAM"
                ReDim Buffer(0 To 3)
                SourceStream.Read(Buffer, 0, 4)
                TargetRecord.TextureID = BitConverter.ToInt32(Buffer, 0)
            Case Else 'Mostly DATA, which we don't need
                ' Skipped fields are still read in full so that SourceStream ends on the next
                ' field header; with Size 0 the ReDim gives an empty array.
                ReDim Buffer(0 To Size - 1)
                SourceStream.Read(Buffer, 0, Size)
        End Select
    End Function
    ''' <summary>
    ''' Reads the current TXST and advances to the next field.
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadTXSTField(ByRef TargetRecord As clsTES5Mod.clsTXST, SourceStream As System.IO.MemoryStream) As UInt32
        ' Same header handling as ReadHDPTField: the return value is 6 plus the data size, and
        ' only the listed texture paths and EDID are kept.
        Dim Buffer() As Byte
        'read the field
        Dim FieldType As String = ""
        'field type
        For I = 0 To 3
            FieldType &= Convert.ToChar(SourceStream.ReadByte())
        Next
        'field size
        ReDim Buffer(0 To 1)
        SourceStream.Read(Buffer, 0, 2)
        Dim Size As UInt16 = BitConverter.ToUInt16(Buffer, 0)
        ReadTXSTField = 6 + Size

        Dim Current As Byte
        Select Case FieldType
            'string
            Case "EDID"
                TargetRecord.EDID = ""
                Current = SourceStream.ReadByte()
                While Current <> 0
                    TargetRecord.EDID &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While
            ' TX00, TX01, TX03, TX04 and TX07 fill their own path properties. Other tags, such as
            ' TX02, fall to the skip branch below.
            Case "TX00"
                TargetRecord.DiffusePath = ""
                Current = SourceStream.ReadByte()
                While Current <> 0
                    TargetRecord.DiffusePath &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While
            Case "TX01"
                TargetRecord.NormalPath = ""
                Current = SourceStream.ReadByte()
                While Current <> 0
                    TargetRecord.NormalPath &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While
            Case "TX03"
                TargetRecord.SkinPath = ""
                Current = SourceStream.ReadByte()
                While Current <> 0
                    TargetRecord.SkinPath &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While
            Case "TX04"
                TargetRecord.ComplexionPath = ""
                Current = SourceStream.ReadByte()
                While Current <> 0
                    TargetRecord.ComplexionPath &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While
            Case "TX07"
                TargetRecord.SpecularPath = ""
                Current = SourceStream.ReadByte()
                While Current <> 0
                    TargetRecord.SpecularPath &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While
            Case Else
                ReDim Buffer(0 To Size - 1)
                SourceStream.Read(Buffer, 0, Size)
        End Select
    End Function
    ''' <summary>
    ''' Reads the current CLFM and advances to the next field.
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadCLFMField(ByRef TargetRecord As clsTES5Mod.clsCLFM, SourceStream As System.IO.MemoryStream) As UInt32
        Dim Buffer() As Byte
        'read the field
        Dim FieldType As String = ""
        'field type
        For I = 0 To 3
            FieldType &= Convert.ToChar(SourceStream.ReadByte())
        Next
        'field size
        ReDim Buffer(0 To 1)
        SourceStream.Read(Buffer, 0, 2)
        Dim Size As UInt16 = BitConverter.ToUInt16(Buffer, 0)
        ' As in the other typed readers, the header's six bytes plus Size tell GetCLFMRecord how
        ' far to advance its offset.
        ReadCLFMField = 6 + Size

        Dim Current As Byte
        Select Case FieldType
            'string
            Case "EDID"
                TargetRecord.EDID = ""
                Current = SourceStream.ReadByte()
                While Current <> 0
                    TargetRecord.EDID &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While
            Case "CNAM"
                ' Each colour byte is divided by 127.5, so channel values run from 0 to 2: byte
                ' 255 gives 2.0, byte 51 gives 0.4 and byte 0 gives 0.
                TargetRecord.Color.R = Convert.ToSingle(SourceStream.ReadByte()) / 127.5F
                TargetRecord.Color.G = Convert.ToSingle(SourceStream.ReadByte()) / 127.5F
                TargetRecord.Color.B = Convert.ToSingle(SourceStream.ReadByte()) / 127.5F
                ' The fourth byte is read and discarded, so this branch consumes four bytes and
                ' keeps alignment only when CNAM has Size 4.
                SourceStream.ReadByte()
            Case Else
                ReDim Buffer(0 To Size - 1)
                SourceStream.Read(Buffer, 0, Size)
        End Select
    End Function
    ''' <summary>
    ''' Reads the current generic, true generic field in the stream and advances to the next field.
    ''' </summary>
    ''' <remarks></remarks>
    Function ReadGenericField(SourceStream As System.IO.MemoryStream) As clsTES5Mod.clsField
        ' Only EDID is decoded; every other field is kept as raw bytes, which covers callers that
        ' need a record's editor ID and its field list.
        Dim Buffer() As Byte
        'read the field
        Dim Value As New clsTES5Mod.clsField
        'field type
        Value.FieldType = ""
        
        For I = 0 To 3
            Value.FieldType &= Convert.ToChar(SourceStream.ReadByte())
        Next
        'field size
        ReDim Buffer(0 To 1)
        SourceStream.Read(Buffer, 0, 2)
        Value.Size = BitConverter.ToUInt16(Buffer, 0)
        'field data
        Dim Current As Byte
        Select Case Value.FieldType
            'string
            Case "EDID"
                Value.Data = ""
                Current = SourceStream.ReadByte()
                While Current <> 0
                    Value.Data &= Convert.ToChar(Current)
                    Current = SourceStream.ReadByte()
                End While
            Case Else
                Value.Data = New Byte(0 To Value.Size - 1) {}
                SourceStream.Read(Value.Data, 0, Value.Size)
        End Select

        Return Value
    End Function
#End Region

#Region "Write Basic"
    ''' <summary>
    ''' Writes 1 byte to file and advances writer
    ''' </summary>
    ''' <remarks></remarks>
    Sub WriteSByte(Target As SByte)
        ' Target And &HFF turns the signed value into its byte pattern: -56 And 255 gives 200, the
        ' reverse of ReadSByte.
        Dim Value() As Byte = {CByte(Target And &HFF)}
        TES5ModStream.Write(Value, 0, Value.Count)
    End Sub
    ''' <summary>
    ''' Writes 1 byte to file and advances writer
    ''' </summary>
    ''' <remarks></remarks>
    Sub WriteByte(Target As Byte)
        TES5ModStream.WriteByte(Target)
    End Sub
    ''' <summary>
    ''' Writes 1 byte to file and advances writer
    ''' </summary>
    ''' <remarks></remarks>
    Sub WriteChar(Target As Char)
        ' Convert.ToByte throws OverflowException for a character above code 255, so only
        ' single-byte characters can be written; the same holds for every string writer below.
        Dim Value() As Byte = {Convert.ToByte(Target)}
        TES5ModStream.Write(Value, 0, Value.Count)
    End Sub
    ''' <summary>
    ''' Writes 2 bytes to file and advances writer
    ''' </summary>
    ''' <remarks></remarks>
    Sub WriteShort(Target As Int16)
        ' GetBytes produces two bytes in the machine's byte order, the same order ReadShort
        ' decodes.
        Dim Value() As Byte = BitConverter.GetBytes(Target)
        TES5ModStream.Write(Value, 0, Value.Count)
    End Sub
    ''' <summary>
    ''' Writes 2 bytes to file and advances writer
    ''' </summary>
    ''' <remarks></remarks>
    Sub WriteUShort(Target As UInt16)
        Dim Value() As Byte = BitConverter.GetBytes(Target)
        TES5ModStream.Write(Value, 0, Value.Count)
    End Sub
    ''' <summary>
    ''' Writes 4 bytes to file and advances writer
    ''' </summary>
    ''' <remarks></remarks>
    Sub WriteInteger(Target As Int32)
        Dim Value() As Byte = BitConverter.GetBytes(Target)
        TES5ModStream.Write(Value, 0, Value.Count)
    End Sub
    ''' <summary>
    ''' Writes 4 bytes to file and advances writer
    ''' </summary>
    ''' <remarks></remarks>
    Sub WriteUInteger(Target As UInt32)
        Dim Value() As Byte = BitConverter.GetBytes(Target)
        TES5ModStream.Write(Value, 0, Value.Count)
    End Sub
    ''' <summary>
    ''' Writes 8 bytes to file and advances writer
    ''' </summary>
    ''' <remarks></remarks>
    Sub WriteULong(Target As UInt64)
        Dim Value() As Byte = BitConverter.GetBytes(Target)
        TES5ModStream.Write(Value, 0, Value.Count)
    End Sub
    ''' <summary>
    ''' Writes 4 bytes to file and advances writer
    ''' </summary>
    ''' <remarks></remarks>
    Sub WriteSingle(Target As Single)
        Dim Value() As Byte = BitConverter.GetBytes(Target)
        TES5ModStream.Write(Value, 0, Value.Count)
    End Sub
    ''' <summary>
    ''' Writes 1 + [Length] bytes to file and advances writer
    ''' </summary>
    ''' <remarks>Writes empty string if String is Nothing or Zero Length</remarks>
    Sub WriteShortString(Target As String)
        ' Convert.ToByte throws OverflowException for a string longer than 255 characters, because
        ' the length must fit in the single prefix byte.
        TES5ModStream.WriteByte(Convert.ToByte(Target.Length))
        For I = 0 To Target.Length - 1
            TES5ModStream.WriteByte(Convert.ToByte(Target(I)))
        Next
    End Sub
    ''' <summary>
    ''' Writes 4 + [Length] bytes to file and advances writer
    ''' </summary>
    ''' <remarks>Writes empty string if String is Nothing or Zero Length</remarks>
    Sub WriteString(Target As String)
        ' Target.Length is an Int32, so GetBytes yields four bytes, matching the four-byte prefix
        ' ReadString expects.
        Dim Length() As Byte = BitConverter.GetBytes(Target.Length)
        TES5ModStream.Write(Length, 0, Length.Count)
        For I = 0 To Target.Length - 1
            TES5ModStream.WriteByte(Convert.ToByte(Target(I)))
        Next
    End Sub
    ''' <summary>
    ''' Writes until 0xA, doesn't include 0xA in string
    ''' </summary>
    ''' <remarks>Used to write strings.txt files</remarks>
    Sub WriteLine(Target As String)
        For I = 0 To Target.Length - 1
            TES5ModStream.WriteByte(Convert.ToByte(Target(I)))
        Next
        ' Byte 10 ends the line, which is the delimiter ReadLine stops at.
        TES5ModStream.WriteByte(10)
    End Sub
    ''' <summary>
    ''' Writes Length + 1 bytes to file and advances writer
    ''' </summary>
    ''' <remarks>Always writes at least 0x00, no empty strings in zString (at least Skyrim)</remarks>
    Sub WriteZString(Target As String)
        For I = 0 To Target.Length - 1
            TES5ModStream.WriteByte(Convert.ToByte(Target(I)))
        Next
        ' The zero terminator is always written, so the bytes written equal Length + 1: "Default"
        ' takes 8 bytes and "Skyrim.esm" 11, the Size values WriteESPFile assigns.
        TES5ModStream.WriteByte(0)
    End Sub
    ''' <summary>
    ''' Writes 4 bytes to file and advances writer
    ''' </summary>
    ''' <remarks></remarks>
    Sub WriteType(Target As String)
        ' Only the first four characters are written, and a shorter Target makes Target(I) throw
        ' IndexOutOfRangeException.
        For I = 0 To 3
            TES5ModStream.WriteByte(Convert.ToByte(Target(I)))
        Next
    End Sub
#End Region

#Region "Write/Read Generic"
    ''' <summary>
    ''' Writes a field in the layout ReadExternalNPCField reads. Data is late-bound, so its runtime
    ''' value must convert to the type each branch writes.
    ''' </summary>
    Public Sub WriteNPCField(SourceField As clsTES5Mod.clsField)
        'field type
        Me.WriteType(SourceField.FieldType)

        'Field size
        Me.WriteUShort(SourceField.Size)

        'field data
        Select Case SourceField.FieldType
            'string
            Case "EDID", "FULL", "SHRT", "PHED"
                ' Size was already written from SourceField.Size rather than worked out from the
                ' string, so it must equal the text length plus one for the terminator written
                ' here.
                Me.WriteZString(SourceField.Data)

            Case "NAM5"
                Me.WriteShort(SourceField.Data)

                'UInt32
            Case "RNAM", "SPCT", "SPLO", "SCRI", "COCT", "PKID", "CNAM", "PNAM", "VTCK", "HCLF", "ZNAM", "DOFT", "SOFT", "CRIF", "FTST"
                Me.WriteUInteger(SourceField.Data)
            Case "NAM6", "NAM7"
                Me.WriteSingle(SourceField.Data)
            Case "NAM8"
                Me.WriteInteger(SourceField.Data)
            Case "SNAM"
                Me.WriteUInteger(SourceField.Data.ID)
                Me.WriteByte(SourceField.Data.Rank)
                Me.WriteByte(SourceField.Data.Flags(0))
                Me.WriteByte(SourceField.Data.Flags(1))
                Me.WriteByte(SourceField.Data.Flags(2))
            Case "CNTO"
                Me.WriteUInteger(SourceField.Data.ID)
                Me.WriteInteger(SourceField.Data.Count)

            Case Else
                ' The fallback expects Data to be a Byte array, as the readers' raw branches
                ' produce, and writes all of it.
                TES5ModStream.Write(SourceField.Data, 0, SourceField.Data.Length)
        End Select
    End Sub
    ''' <summary>
    ''' Mirror of ReadTES4Field: after the type and the stored Size, each case writes Data in the
    ''' shape that reader created.
    ''' </summary>
    Public Sub WriteTES4Field(SourceField As clsTES5Mod.clsField)
        'field type
        Me.WriteType(SourceField.FieldType)

        'Field size
        Me.WriteUShort(SourceField.Size)

        'field data
        Select Case SourceField.FieldType
            'string
            Case "CNAM", "SNAM", "MAST"
                Me.WriteZString(SourceField.Data)

                'UInt64
            Case "DATA"
                ' The DATA value goes out as eight bytes through WriteULong. That is why
                ' WriteESPFile gives the field Size 8 even though its Data is the Integer 0.
                Me.WriteULong(SourceField.Data)

                'UInt32
            Case "INTV"
                Me.WriteUInteger(SourceField.Data)

            Case "HEDR"
                ' HEDR is written as twelve bytes, a Single, an Int32 and a UInt32, in the order
                ' ReadTES4Field reads them.
                Me.WriteSingle(SourceField.Data.Version)
                Me.WriteInteger(SourceField.Data.RecordCount)
                Me.WriteUInteger(SourceField.Data.Unknown)

            Case Else
                TES5ModStream.Write(SourceField.Data, 0, SourceField.Data.Length)
        End Select
    End Sub
    ''' <summary>
    ''' Returns the form ID and editor ID of the record at the current position, so the stream must
    ''' sit at the start of a record header.
    ''' </summary>
    Public Function GetGenericListItem() As clsTES5Mod.clsListItem
        Dim NewListItem As New clsTES5Mod.clsListItem
        Dim NewField As clsTES5Mod.clsField
        Dim Offset As UInt32
        Dim Compressed As Boolean
        Dim TotalBytes() As Byte
        Dim DataStream As System.IO.MemoryStream

        'Size
        TES5ModStream.Seek(4, System.IO.SeekOrigin.Current)
        ' RecordSize counts only the data after the 24-byte header, which is what the reads below
        ' consume.
        NewListItem.RecordSize = Me.ReadUInteger()

        'Flags
        Compressed = (Me.ReadUInteger() And &H40000) <> 0


        'FormID
        NewListItem.ID = Me.ReadUInteger()

        ' Skips the last eight header bytes (a UInt32 and two UInt16 values, as GetGenericRecord
        ' reads them) without storing them.
        TES5ModStream.Seek(8, System.IO.SeekOrigin.Current)

        Dim TotalSize As UInt32
        'Total size is total uncompressed data
        If Compressed Then
            ' In a compressed record the first four data bytes give the uncompressed length and
            ' the remaining RecordSize - 4 bytes are zlib data. For RecordSize 100, 96 compressed
            ' bytes are read.
            TotalSize = Me.ReadUInteger()

            ReDim TotalBytes(0 To NewListItem.RecordSize - 4 - 1)
            Me.TES5ModStream.Read(TotalBytes, 0, NewListItem.RecordSize - 4)
            ' UncompressBuffer returns the inflated bytes, which become the source for the field
            ' loop, and TotalSize bounds that loop in uncompressed bytes.
            TotalBytes = Ionic.Zlib.ZlibStream.UncompressBuffer(TotalBytes)
        Else
            ' Uncompressed data is read as stored, so TotalSize equals RecordSize.
            TotalSize = NewListItem.RecordSize
            ReDim TotalBytes(0 To NewListItem.RecordSize - 1)
            Me.TES5ModStream.Read(TotalBytes, 0, NewListItem.RecordSize)
        End If

        Offset = 0
        DataStream = New System.IO.MemoryStream(TotalBytes)
        ' The whole record body has already been read from TES5ModStream, so leaving the loop
        ' early at EDID still leaves the file stream at the next record.
        Do While Offset < TotalSize
            NewField = Me.ReadGenericField(DataStream)

            ' The first EDID ends the search; if the record has none, Value is never assigned
            ' here.
            If NewField.FieldType = "EDID" Then
                NewListItem.Value = NewField.Data
                Exit Do
            End If

            ' Offset grows by each field's GetSize until it reaches TotalSize.
            Offset += NewField.GetSize
        Loop

        Return NewListItem
    End Function
    ''' <summary>
    ''' Reads one full record: the 24-byte header goes into the record's properties, then every
    ''' field is decoded by ReadGenericField.
    ''' </summary>
    Public Function GetGenericRecord() As clsTES5Mod.clsRecord
        Dim NewRecord As New clsTES5Mod.clsRecord
        Dim Offset As UInt32
        Dim Compressed As Boolean
        Dim TotalBytes() As Byte
        Dim DataStream As System.IO.MemoryStream

        With NewRecord
            .Type = Me.ReadType
            .RecordSize = Me.ReadUInteger()
            .Flags = Me.ReadUInteger()
            .ID = Me.ReadUInteger()
            .Revision = Me.ReadUInteger()
            .Version = Me.ReadUShort()
            .Unknown = Me.ReadUShort()
        End With

        ' Bit 0x40000 of the flags marks a compressed body. The flag stays in Flags, and
        ' WriteNPCRecord and WriteTES4Record clear it before writing.
        Compressed = (NewRecord.Flags And &H40000) <> 0


        Dim TotalSize As UInt32
        'Total size is total uncompressed data
        If Compressed Then
            TotalSize = Me.ReadUInteger()

            ReDim TotalBytes(0 To NewRecord.RecordSize - 4 - 1)
            Me.TES5ModStream.Read(TotalBytes, 0, NewRecord.RecordSize - 4)
            TotalBytes = Ionic.Zlib.ZlibStream.UncompressBuffer(TotalBytes)
        Else
            TotalSize = NewRecord.RecordSize
            ReDim TotalBytes(0 To NewRecord.RecordSize - 1)
            Me.TES5ModStream.Read(TotalBytes, 0, NewRecord.RecordSize)
        End If

        Offset = 0
        DataStream = New System.IO.MemoryStream(TotalBytes)
        Do While Offset < TotalSize
            NewRecord.Fields.Add(Me.ReadGenericField(DataStream))

            ' Fields.Last is the field just added, so Offset grows by that field's GetSize, and
            ' the loop stops once Offset reaches TotalSize.
            Offset += NewRecord.Fields.Last.GetSize
        Loop
        Return NewRecord
    End Function
#End Region

#Region "Write/Read NPC"
    ''' <summary>
    ''' Same reading steps as GetGenericRecord, but each field is decoded by ReadNPCField.
    ''' </summary>
    Public Function GetNPCRecord() As clsTES5Mod.clsRecord
        Dim NewRecord As New clsTES5Mod.clsRecord
        Dim Offset As UInt32
        Dim Compressed As Boolean
        Dim TotalBytes() As Byte
        Dim DataStream As System.IO.MemoryStream

        With NewRecord
            .Type = Me.ReadType
            .RecordSize = Me.ReadUInteger()
            .Flags = Me.ReadUInteger()
            .ID = Me.ReadUInteger()
            .Revision = Me.ReadUInteger()
            .Version = Me.ReadUShort()
            .Unknown = Me.ReadUShort()
        End With

        Compressed = (NewRecord.Flags And &H40000) <> 0


        Dim TotalSize As UInt32
        'Total size is total uncompressed data
        If Compressed Then
            TotalSize = Me.ReadUInteger()

            ReDim TotalBytes(0 To NewRecord.RecordSize - 4 - 1)
            Me.TES5ModStream.Read(TotalBytes, 0, NewRecord.RecordSize - 4)
            TotalBytes = Ionic.Zlib.ZlibStream.UncompressBuffer(TotalBytes)
        Else
            TotalSize = NewRecord.RecordSize
            ReDim TotalBytes(0 To NewRecord.RecordSize - 1)
            Me.TES5ModStream.Read(TotalBytes, 0, NewRecord.RecordSize)
        End If

        Offset = 0
        DataStream = New System.IO.MemoryStream(TotalBytes)
        Do While Offset < TotalSize
            NewRecord.Fields.Add(Me.ReadNPCField(DataStream))

            Offset += NewRecord.Fields.Last.GetSize
        Loop
        Return NewRecord
    End Function
    ''' <summary>
    ''' Reads a record into a clsHDPT. Only the form ID is kept from the header, and the data size
    ''' is passed back through RecordSize.
    ''' </summary>
    Public Function GetHDPTRecord(ByRef RecordSize As UInt32) As clsTES5Mod.clsHDPT
        Dim NewRecord As New clsTES5Mod.clsHDPT
        Dim Offset As UInt32
        Dim Compressed As Boolean
        Dim TotalBytes() As Byte
        Dim DataStream As System.IO.MemoryStream

        With NewRecord
            ' The type and the three values after the form ID are read only to move the stream
            ' past the 24-byte header.
            Me.ReadType()
            RecordSize = Me.ReadUInteger()
            Dim Flags As UInt32 = Me.ReadUInteger()
            .FormID = Me.ReadUInteger()
            Me.ReadUInteger()
            Me.ReadUShort()
            Me.ReadUShort()

            Compressed = (Flags And &H40000) <> 0

            Dim TotalSize As UInt32
            'Total size is total uncompressed data
            If Compressed Then
                TotalSize = Me.ReadUInteger()

                ' The compressed case reads RecordSize - 4 bytes after the four-byte length, the
                ' same as GetGenericRecord.
                ReDim TotalBytes(0 To RecordSize - 4 - 1)
                Me.TES5ModStream.Read(TotalBytes, 0, RecordSize - 4)
                TotalBytes = Ionic.Zlib.ZlibStream.UncompressBuffer(TotalBytes)
            Else
                TotalSize = RecordSize
                ReDim TotalBytes(0 To RecordSize - 1)
                Me.TES5ModStream.Read(TotalBytes, 0, RecordSize)
            End If

            Offset = 0
            DataStream = New System.IO.MemoryStream(TotalBytes)
            Do While Offset < TotalSize
                ' ReadHDPTField returns the bytes each field took, header included, so Offset
                ' reaches TotalSize after the last field.
                Offset += Me.ReadHDPTField(NewRecord, DataStream)
            Loop
        End With

        Return NewRecord
    End Function
    ''' <summary>
    ''' Same steps as GetHDPTRecord, with ReadTXSTField filling a clsTXST.
    ''' </summary>
    Public Function GetTXSTRecord(ByRef RecordSize As UInt32) As clsTES5Mod.clsTXST
        Dim NewRecord As New clsTES5Mod.clsTXST
        Dim Offset As UInt32
        Dim Compressed As Boolean
        Dim TotalBytes() As Byte
        Dim DataStream As System.IO.MemoryStream

        With NewRecord
            Me.ReadType()
            RecordSize = Me.ReadUInteger()
            Dim Flags As UInt32 = Me.ReadUInteger()
            .FormID = Me.ReadUInteger()
            Me.ReadUInteger()
            Me.ReadUShort()
            Me.ReadUShort()

            Compressed = (Flags And &H40000) <> 0

            Dim TotalSize As UInt32
            'Total size is total uncompressed data
            If Compressed Then
                TotalSize = Me.ReadUInteger()

                ReDim TotalBytes(0 To RecordSize - 4 - 1)
                Me.TES5ModStream.Read(TotalBytes, 0, RecordSize - 4)
                TotalBytes = Ionic.Zlib.ZlibStream.UncompressBuffer(TotalBytes)
            Else
                TotalSize = RecordSize
                ReDim TotalBytes(0 To RecordSize - 1)
                Me.TES5ModStream.Read(TotalBytes, 0, RecordSize)
            End If

            Offset = 0
            DataStream = New System.IO.MemoryStream(TotalBytes)
            Do While Offset < TotalSize
                Offset += Me.ReadTXSTField(NewRecord, DataStream)
            Loop
        End With

        Return NewRecord
    End Function
    ''' <summary>
    ''' Same steps as GetHDPTRecord, with ReadCLFMField filling a clsCLFM and its colour.
    ''' </summary>
    Public Function GetCLFMRecord(ByRef RecordSize As UInt32) As clsTES5Mod.clsCLFM
        Dim NewRecord As New clsTES5Mod.clsCLFM
        Dim Offset As UInt32
        Dim Compressed As Boolean
        Dim TotalBytes() As Byte
        Dim DataStream As System.IO.MemoryStream

        With NewRecord
            Me.ReadType()
            RecordSize = Me.ReadUInteger()
            Dim Flags As UInt32 = Me.ReadUInteger()
            .FormID = Me.ReadUInteger()
            Me.ReadUInteger()
            Me.ReadUShort()
            Me.ReadUShort()

            Compressed = (Flags And &H40000) <> 0

            Dim TotalSize As UInt32
            'Total size is total uncompressed data
            If Compressed Then
                TotalSize = Me.ReadUInteger()

                ReDim TotalBytes(0 To RecordSize - 4 - 1)
                Me.TES5ModStream.Read(TotalBytes, 0, RecordSize - 4)
                TotalBytes = Ionic.Zlib.ZlibStream.UncompressBuffer(TotalBytes)
            Else
                TotalSize = RecordSize
                ReDim TotalBytes(0 To RecordSize - 1)
                Me.TES5ModStream.Read(TotalBytes, 0, RecordSize)
            End If

            Offset = 0
            DataStream = New System.IO.MemoryStream(TotalBytes)
            Do While Offset < TotalSize
                Offset += Me.ReadCLFMField(NewRecord, DataStream)
            Loop
        End With

        Return NewRecord
    End Function
#End Region

#Region "Write/Read External NPC"
    ''' <summary>
    ''' Same as GetNPCRecord, except that fields go through ReadExternalNPCField, whose case list
    ''' matches the one WriteNPCField writes with.
    ''' </summary>
    Public Function GetExternalNPCRecord() As clsTES5Mod.clsRecord
        Dim NewRecord As New clsTES5Mod.clsRecord
        Dim Offset As UInt32
        Dim Compressed As Boolean
        Dim TotalBytes() As Byte
        Dim DataStream As System.IO.MemoryStream

        With NewRecord
            .Type = Me.ReadType
            .RecordSize = Me.ReadUInteger()
            .Flags = Me.ReadUInteger()
            .ID = Me.ReadUInteger()
            .Revision = Me.ReadUInteger()
            .Version = Me.ReadUShort()
            .Unknown = Me.ReadUShort()
        End With

        Compressed = (NewRecord.Flags And &H40000) <> 0


        Dim TotalSize As UInt32
        'Total size is total uncompressed data
        If Compressed Then
            TotalSize = Me.ReadUInteger()

            ReDim TotalBytes(0 To NewRecord.RecordSize - 4 - 1)
            Me.TES5ModStream.Read(TotalBytes, 0, NewRecord.RecordSize - 4)
            TotalBytes = Ionic.Zlib.ZlibStream.UncompressBuffer(TotalBytes)
        Else
            TotalSize = NewRecord.RecordSize
            ReDim TotalBytes(0 To NewRecord.RecordSize - 1)
            Me.TES5ModStream.Read(TotalBytes, 0, NewRecord.RecordSize)
        End If

        Offset = 0
        DataStream = New System.IO.MemoryStream(TotalBytes)
        Do While Offset < TotalSize
            NewRecord.Fields.Add(Me.ReadExternalNPCField(DataStream))

            Offset += NewRecord.Fields.Last.GetSize
        Loop
        Return NewRecord
    End Function
#End Region

#Region "Write/Read TES4 Mod"
    ''' <summary>
    ''' Reads the TES4 record and advances to the end of the record.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetTES4Record() As clsTES5Mod.clsRecord
        Dim NewRecord As New clsTES5Mod.clsRecord
        Dim Offset As UInt32

        With NewRecord
            .Type = Me.ReadType
            .RecordSize = Me.ReadUInteger()
            .Flags = Me.ReadUInteger()
            .ID = Me.ReadUInteger()
            .Revision = Me.ReadUInteger()
            .Version = Me.ReadUShort()
            .Unknown = Me.ReadUShort()
        End With

        Offset = 0
        ' Fields are read from TES5ModStream directly, with no compression check, until the summed
        ' GetSize values reach RecordSize.
        Do While Offset < NewRecord.RecordSize
            NewRecord.Fields.Add(Me.ReadTES4Field())

            Offset += NewRecord.Fields.Last.GetSize
        Loop
        Return NewRecord
    End Function
    ''' <summary>
    ''' Reads the current group header in the stream and advances past it.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetGroup() As clsTES5Mod.clsGroup
        Dim NewGroup As New clsTES5Mod.clsGroup

        NewGroup.Type = Me.ReadType
        ' GroupSize is read as stored; the group WriteESPFile writes counts its own header in this
        ' size.
        NewGroup.GroupSize = Me.ReadUInteger()
        ' The label is four characters, such as "NPC_" for the group WriteESPFile writes.
        NewGroup.Label = Me.ReadType
        NewGroup.GroupType = Me.ReadInteger
        NewGroup.Stamp = Me.ReadUInteger()
        NewGroup.Version = Me.ReadUShort()
        NewGroup.Unknown = Me.ReadUShort()

        Return NewGroup
    End Function
    ''' <summary>
    ''' Reads the current string in the stream.
    ''' </summary>
    ''' <remarks>Advances to the next string.</remarks>
    Public Function GetString(DataStartPosition As UInt32) As clsTES5Mod.clsString
        ' Each call reads an eight-byte directory entry: an ID and an offset relative to
        ' DataStartPosition.
        Dim NewString As New clsTES5Mod.clsString

        NewString.ID = Me.ReadUInteger
        NewString.Offset = Me.ReadUInteger
        'Save our current position
        Dim CurrentPosition As Int64 = Me.TES5ModStream.Position
        'Use begining of the data section plus the offset to get the string position
        Me.TES5ModStream.Position = DataStartPosition + NewString.Offset
        ' The string sits at DataStartPosition + Offset, so with a data start of 800 and an offset
        ' of 12 it is read from position 812.
        NewString.Value = ReadZString()
        'Put the stream back
        Me.TES5ModStream.Position = CurrentPosition

        ' Restoring the position above leaves the stream on the next directory entry, so repeated
        ' calls walk the directory in order.
        Return NewString
    End Function

    ''' <summary>
    ''' Writes the 24-byte header from Source's properties, followed by each field in list order.
    ''' </summary>
    Public Sub WriteNPCRecord(Source As clsTES5Mod.clsRecord)
        Dim I As Integer

        'Clear the compressed flag, fields are always written uncompressed
        If (Source.Flags And &H40000) <> 0 Then
            ' The subtraction changes the caller's record, so Source keeps the cleared flag after
            ' the call.
            Source.Flags -= &H40000
        End If

        Me.WriteType(Source.Type)
        ' RecordSize is written unchanged, so it must already equal the summed sizes of the fields
        ' written below.
        Me.WriteUInteger(Source.RecordSize)
        Me.WriteUInteger(Source.Flags)
        Me.WriteUInteger(Source.ID)
        Me.WriteUInteger(Source.Revision)
        Me.WriteUShort(Source.Version)
        Me.WriteUShort(Source.Unknown)

        For I = 0 To Source.Fields.Count - 1
            Me.WriteNPCField(Source.Fields(I))
        Next
    End Sub
    ''' <summary>
    ''' Writes the 24 header bytes in the order GetGroup reads them.
    ''' </summary>
    Public Sub WriteGroup(Source As clsTES5Mod.clsGroup)
        'I'm assuming I wont need to change this unless something screws up
        Me.WriteType(Source.Type)
        Me.WriteUInteger(Source.GroupSize)

        Me.WriteType(Source.Label)
        Me.WriteInteger(Source.GroupType)
        Me.WriteUInteger(Source.Stamp)
        Me.WriteUShort(Source.Version)
        Me.WriteUShort(Source.Unknown)
    End Sub
    Public Sub WriteTES4Record(Source As clsTES5Mod.clsRecord)
        Dim I As Integer

        'Clear the compressed flag, fields are always written uncompressed
        If (Source.Flags And &H40000) <> 0 Then
            Source.Flags -= &H40000
        End If

        Me.WriteType(Source.Type)
        Me.WriteUInteger(Source.RecordSize)
        Me.WriteUInteger(Source.Flags)
        Me.WriteUInteger(Source.ID)
        Me.WriteUInteger(Source.Revision)
        Me.WriteUShort(Source.Version)
        Me.WriteUShort(Source.Unknown)

        For I = 0 To Source.Fields.Count - 1
            Me.WriteTES4Field(Source.Fields(I))
        Next
    End Sub
    ''' <summary>
    ''' Builds a minimal plugin at the current stream position: a TES4 header record, one NPC_ group
    ''' header and the given NPC record.
    ''' </summary>
    Public Sub WriteESPFile(SourceNPC As clsTES5Mod.clsRecord)
        Dim NewGroup As clsTES5Mod.clsGroup

        Dim TES4Record As New clsTES5Mod.clsRecord
        TES4Record.Type = "TES4"
        ' 63 is the sum of the four fields added below, each six header bytes plus its data: HEDR
        ' 6+12, CNAM 6+8, MAST 6+11 and DATA 6+8 give 18+14+17+14 = 63.
        TES4Record.RecordSize = 63
        TES4Record.Flags = 0
        TES4Record.ID = 0
        TES4Record.Revision = 0
        TES4Record.Version = 0
        TES4Record.Unknown = 0

        'Add Header subrecord
        TES4Record.Fields.Add(New clsTES5Mod.clsField)
        TES4Record.Fields.Last.FieldType = "HEDR"
        ' Twelve bytes matches what WriteTES4Field writes for HEDR: a Single, an Int32 and a
        ' UInt32.
        TES4Record.Fields.Last.Size = 12
        TES4Record.Fields.Last.Data = New clsTES5Mod.clsHEDR
        TES4Record.Fields.Last.Data.Version = 0.94
        TES4Record.Fields.Last.Data.RecordCount = 2 'Atleast 1 NPC, plus header
        TES4Record.Fields.Last.Data.Unknown = &HFF07EA19L

        TES4Record.Fields.Add(New clsTES5Mod.clsField)
        TES4Record.Fields.Last.FieldType = "CNAM"
        ' Size 8 is the seven characters plus the zero terminator WriteZString adds.
        TES4Record.Fields.Last.Size = 8
        TES4Record.Fields.Last.Data = "Default"

        'Add Master subrecord
        TES4Record.Fields.Add(New clsTES5Mod.clsField)
        TES4Record.Fields.Last.FieldType = "MAST"
        ' Size 11 is the ten characters plus the zero terminator.
        TES4Record.Fields.Last.Size = 11
        TES4Record.Fields.Last.Data = "Skyrim.esm"

        TES4Record.Fields.Add(New clsTES5Mod.clsField)
        TES4Record.Fields.Last.FieldType = "DATA"
        TES4Record.Fields.Last.Size = 8
        TES4Record.Fields.Last.Data = 0

        NewGroup = New clsTES5Mod.clsGroup
        NewGroup.Type = "GRUP"
        ' The group size covers its own header plus the NPC record, so changing the NPC record
        ' after this line would leave GroupSize out of step with it.
        NewGroup.GroupSize = SourceNPC.GetSize + NewGroup.GetSize
        NewGroup.Label = "NPC_"
        NewGroup.GroupType = 0
        NewGroup.Stamp = 0
        NewGroup.Version = 0
        NewGroup.Unknown = 0

        ' The order matters: first the header record, then the group header, then the record the
        ' group contains.
        Me.WriteTES4Record(TES4Record)
        Me.WriteGroup(NewGroup)
        ' WriteNPCRecord writes SourceNPC's stored RecordSize and clears its compressed flag on
        ' the caller's object.
        Me.WriteNPCRecord(SourceNPC)
    End Sub
#End Region

End Class

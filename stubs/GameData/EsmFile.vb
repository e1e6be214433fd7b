' Stands in for the game's own master file (Data\Skyrim.esm) and for plugin (.esp) files: it
' writes them in the byte layout that clsTES5ModFile reads.
'
' Public API (all Shared, all return the bytes):
'   EsmFile.Field(Type, Data())              field: 4-char type, UInt16 size, data
'   EsmFile.TextField(Type, Text)            field holding zero-terminated text
'   EsmFile.UIntField(Type, Value)           field holding a UInt32
'   EsmFile.FloatField(Type, Value)          field holding a Single
'   EsmFile.Record(Type, FormID, Fields...)  record: 24-byte header, then the fields
'   EsmFile.CompressedRecord(Type, FormID, Fields...)
'                                            same, flag &H40000, data = [UInt32 length][zlib]
'   EsmFile.Group(Label, Records...)         GRUP header (size counts its 24 bytes) + records
'   EsmFile.TES4Record(Masters...)           TES4 header record (HEDR, CNAM, MAST + DATA each)
'   EsmFile.MasterFile(Groups...)            TES4Record() followed by the groups
'   EsmFile.PluginFile(Groups...)            TES4Record("Skyrim.esm") followed by the groups
'   EsmFile.Join(Parts...)                   the byte arrays one after another
'   EsmFile.Text(Value)                      one byte per character, no terminator
Public Class EsmFile
    Public Shared Function Join(ParamArray Parts As Byte()()) As Byte()
        Dim Result As New List(Of Byte)
        For Each Part In Parts
            Result.AddRange(Part)
        Next
        Return Result.ToArray
    End Function

    Public Shared Function Text(Value As String) As Byte()
        Return Value.Select(Function(C) CByte(AscW(C))).ToArray
    End Function

    Public Shared Function Field(Type As String, Data() As Byte) As Byte()
        Return Join(Text(Type), BitConverter.GetBytes(CUShort(Data.Length)), Data)
    End Function

    Public Shared Function TextField(Type As String, Value As String) As Byte()
        Return Field(Type, Join(Text(Value), New Byte() {0}))
    End Function

    Public Shared Function UIntField(Type As String, Value As UInt32) As Byte()
        Return Field(Type, BitConverter.GetBytes(Value))
    End Function

    Public Shared Function FloatField(Type As String, Value As Single) As Byte()
        Return Field(Type, BitConverter.GetBytes(Value))
    End Function

    Private Shared Function RecordBytes(Type As String, Flags As UInt32, FormID As UInt32, Data() As Byte) As Byte()
        ' Header: type, data size, flags, form ID, revision, version, unknown.
        Return Join(Text(Type), BitConverter.GetBytes(CUInt(Data.Length)), BitConverter.GetBytes(Flags),
                    BitConverter.GetBytes(FormID), New Byte(7) {}, Data)
    End Function

    Public Shared Function Record(Type As String, FormID As UInt32, ParamArray Fields As Byte()()) As Byte()
        Return RecordBytes(Type, 0, FormID, Join(Fields))
    End Function

    Public Shared Function CompressedRecord(Type As String, FormID As UInt32, ParamArray Fields As Byte()()) As Byte()
        Dim Data() As Byte = Join(Fields)
        Return RecordBytes(Type, &H40000, FormID, Join(BitConverter.GetBytes(CUInt(Data.Length)), Ionic.Zlib.ZlibStream.CompressBuffer(Data)))
    End Function

    Public Shared Function Group(Label As String, ParamArray Records As Byte()()) As Byte()
        Dim Data() As Byte = Join(Records)
        ' Header: "GRUP", size with this header, label, group type 0, stamp, version, unknown.
        Return Join(Text("GRUP"), BitConverter.GetBytes(CUInt(24 + Data.Length)), Text(Label), New Byte(11) {}, Data)
    End Function

    Public Shared Function TES4Record(ParamArray Masters() As String) As Byte()
        ' HEDR: version, record count, next object ID.
        Dim Fields As New List(Of Byte())
        Fields.Add(Field("HEDR", Join(BitConverter.GetBytes(0.94F), BitConverter.GetBytes(1), BitConverter.GetBytes(&H800UI))))
        Fields.Add(TextField("CNAM", "GameData"))
        For Each Master In Masters
            Fields.Add(TextField("MAST", Master))
            Fields.Add(Field("DATA", New Byte(7) {}))
        Next
        Return RecordBytes("TES4", If(Masters.Length = 0, 1UI, 0UI), 0, Join(Fields.ToArray))
    End Function

    Public Shared Function MasterFile(ParamArray Groups As Byte()()) As Byte()
        Return Join(TES4Record(), Join(Groups))
    End Function

    Public Shared Function PluginFile(ParamArray Groups As Byte()()) As Byte()
        Return Join(TES4Record("Skyrim.esm"), Join(Groups))
    End Function
End Class

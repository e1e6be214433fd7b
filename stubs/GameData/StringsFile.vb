' Stands in for the game's own strings file (Data\Strings\Skyrim_English.STRINGS): it writes
' the layout that bgwLoadStrings_DoWork and clsTES5ModFile.GetString read.
'
' Public API:
'   StringsFile.Strings(Entries) As Byte()   Entries: ID -> text. Layout: UInt32 count,
'       UInt32 data size, directory of (UInt32 ID, UInt32 offset into data), then the data:
'       zero-terminated strings.
Public Class StringsFile
    Public Shared Function Strings(Entries As IDictionary(Of UInt32, String)) As Byte()
        Dim Directory As New List(Of Byte)
        Dim Data As New List(Of Byte)
        For Each Entry In Entries
            Directory.AddRange(BitConverter.GetBytes(Entry.Key))
            Directory.AddRange(BitConverter.GetBytes(CUInt(Data.Count)))
            Data.AddRange(EsmFile.Text(Entry.Value))
            Data.Add(0)
        Next
        Return EsmFile.Join(BitConverter.GetBytes(CUInt(Entries.Count)), BitConverter.GetBytes(CUInt(Data.Count)), Directory.ToArray, Data.ToArray)
    End Function
End Class

' Stands in for the game's own archives (Data\Skyrim - Meshes.bsa, Data\Skyrim - Textures.bsa):
' it writes the version 104 index that bgwLoadMeshes_DoWork / bgwLoadTextures_DoWork read and the
' entries that GetNPCNif, GetHDPTNif, GetTri and GetTextureStream read.
'
' Public API (Files: path inside the archive, e.g. "meshes\actors\character\x\y.nif" -> bytes;
' the folder is the part before the last "\"):
'   BsaFile.MeshesArchive(Files) As Byte()    entries: [UInt32 original size][zlib]
'   BsaFile.TexturesArchive(Files) As Byte()  entries: [Byte length + path][UInt32 original size][zlib]
' Each index entry's size is 4 + the zlib length; its offset is from the start of the archive.
Public Class BsaFile
    Public Shared Function MeshesArchive(Files As IDictionary(Of String, Byte())) As Byte()
        Return Archive(Files, False)
    End Function

    Public Shared Function TexturesArchive(Files As IDictionary(Of String, Byte())) As Byte()
        Return Archive(Files, True)
    End Function

    Private Shared Function Archive(Files As IDictionary(Of String, Byte()), EmbedNames As Boolean) As Byte()
        Dim Folders = Files.Keys.GroupBy(Function(P) P.Remove(P.LastIndexOf("\"))).ToList
        Dim FolderNamesLength As Integer = Folders.Sum(Function(F) F.Key.Length + 1)
        Dim FileNamesLength As Integer = Files.Keys.Sum(Function(P) P.Length - P.LastIndexOf("\"))
        ' Header 36 + folder records 16 each + per folder (length byte, name, zero) + file records
        ' 16 each + file names: the data starts after all of it.
        Dim RecordsStart As Integer = 36 + 16 * Folders.Count
        Dim Offset As Integer = RecordsStart + Folders.Count + FolderNamesLength + 16 * Files.Count + FileNamesLength

        Dim Data As New List(Of Byte)
        Dim FolderRecords As New List(Of Byte)
        Dim FileRecords As New List(Of Byte)
        Dim FileNames As New List(Of Byte)
        For Each Folder In Folders
            FolderRecords.AddRange(New Byte(7) {})
            FolderRecords.AddRange(BitConverter.GetBytes(CUInt(Folder.Count)))
            FolderRecords.AddRange(BitConverter.GetBytes(CUInt(RecordsStart + FileRecords.Count + FileNamesLength)))
            FileRecords.Add(CByte(Folder.Key.Length + 1))
            FileRecords.AddRange(EsmFile.Text(Folder.Key))
            FileRecords.Add(0)
            For Each Path In Folder
                Dim Packed() As Byte = Ionic.Zlib.ZlibStream.CompressBuffer(Files(Path))
                FileRecords.AddRange(New Byte(7) {})
                FileRecords.AddRange(BitConverter.GetBytes(CUInt(4 + Packed.Length)))
                FileRecords.AddRange(BitConverter.GetBytes(CUInt(Offset + Data.Count)))
                FileNames.AddRange(EsmFile.Text(Path.Substring(Path.LastIndexOf("\") + 1)))
                FileNames.Add(0)
                If EmbedNames Then
                    Data.Add(CByte(Path.Length))
                    Data.AddRange(EsmFile.Text(Path))
                End If
                Data.AddRange(BitConverter.GetBytes(CUInt(Files(Path).Length)))
                Data.AddRange(Packed)
            Next
        Next
        ' Header: "BSA\0", version, header size, archive flags (names, compressed, embedded
        ' names), folder count, file count, folder names length, file names length, file flags.
        Dim Header As New List(Of Byte)(EsmFile.Text("BSA" & ChrW(0)))
        For Each Value As UInt32 In {104UI, 36UI, If(EmbedNames, &H107UI, &H7UI), CUInt(Folders.Count), CUInt(Files.Count),
                                     CUInt(FolderNamesLength), CUInt(FileNamesLength), If(EmbedNames, 2UI, 1UI)}
            Header.AddRange(BitConverter.GetBytes(Value))
        Next
        Return EsmFile.Join(Header.ToArray, FolderRecords.ToArray, FileRecords.ToArray, FileNames.ToArray, Data.ToArray)
    End Function
End Class

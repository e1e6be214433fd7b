' Loads face meshes, head-part meshes and tri files from a packed mesh archive, and also provides
' lookup helpers, editor-ID parsing, row panels for the editor lists and head-part structure
' assembly. Every archive read follows the same path. It searches a folder's file list for a
' matching name, opens SkyrimMeshPath read-only with a retry prompt, seeks to the entry's offset,
' skips four bytes, reads Size - 4 bytes, closes the stream and zlib-decompresses the result.
' GetHDPTStructure and GetExternalHDPTStructure build on the mesh loaders, and the external
' variant falls back to the archive variant when no loose file exists. Draw ranks come from
' substring tests on the mesh path.
Imports Ionic.Zlib
Imports System.IO
Imports Skyrim_NPC_Editor.clsTES5Mod

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Functions used by other forms'
    Public Function GetEditedNPCNif() As clsNif
        ' Only races on the IsAppearanceEditableRace list get a mesh; for any other selected race
        ' the caller receives Nothing and must handle it.
        If Not IsAppearanceEditableRace(cboARace.SelectedItem) Then Return Nothing

        ' The baked face mesh is looked up by the current NPC's form ID through the UInteger
        ' overload below. A missing archive entry yields Nothing.
        Dim SourceNif As clsNif = GetNPCNif(CurrentNPCRecord.ID)
        If SourceNif Is Nothing Then Return Nothing
        ' The head structure is swapped for the preview panel's current model structure before
        ' rebuilding, so edits made in the preview end up in the returned Nif.
        ' ConstructNifFromStructure must run after this assignment.
        SourceNif.HeadStructure = gdcPreviewPanel.CurrentModel.ModelStructure
        SourceNif.ConstructNifFromStructure()
        Return SourceNif
    End Function
    Public Function GetNPCNif(ID As UInteger) As clsNif
        ' The ID becomes eight lowercase hex digits plus ".nif". For example, ID &H1A2B gives
        ' "00001a2b.nif".
        Return GetNPCNif(ID.ToString("x8") & ".nif")
    End Function
    Public Function GetNPCNif(FileName As String) As clsNif
        Dim SourceModFile As clsTES5ModFile
        Dim FileIndex As Integer = -1
        Dim NifData() As Byte
        Dim SourceNif As clsNifFile
        Dim i As Integer

        'Finds the FileIndex in the BSA Folder'
        For i = 0 To NPCFaceMeshFolder.Files.Count - 1
            ' The first entry with an equal name wins. Unlike GetHDPTNif, the name is not
            ' lowercased here, so callers must pass it exactly as the archive lists it.
            If NPCFaceMeshFolder.Files(i).FileName = FileName Then
                FileIndex = i
                Exit For
            End If
        Next

        'Exit if FileIndex was not set'
        If FileIndex = -1 Then Return Nothing

        'Opens streamer to the mesh file'
        SourceModFile = New clsTES5ModFile
' If opening the archive raises an IOException, the user is prompted. Retry jumps back here and
' reopens the file. Cancel runs End, which terminates the whole application, so this function
' never returns after a cancel.
Retry:
        Try
            SourceModFile.TES5ModStream = File.Open(SkyrimMeshPath, FileMode.Open, FileAccess.Read)
        Catch ex As IOException
            If MessageBox.Show(SkyrimMeshPath & vbCrLf & vbCrLf & "Another program has not release this file from use or has not close it after use. You can try again or close the program that is accessing this file.", "File in Use.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Retry Then
                GoTo Retry
            Else
                End
            End If
        End Try

        'Opens the data of the mesh file'
        SourceModFile.TES5ModStream.Seek(NPCFaceMeshFolder.Files(FileIndex).Offset, SeekOrigin.Begin)

        'Skips the four-byte header in front of the compressed data'
        SourceModFile.ReadUInteger()
        ' Size counts the four bytes already read, so Size - 4 stops exactly at the end of the
        ' entry. An entry of Size 1000 yields 996 compressed bytes.
        NifData = SourceModFile.ReadBytes(NPCFaceMeshFolder.Files(FileIndex).Size - 4) ' Chops four characters off of the front end'
        ' The stream is closed before decompression so the archive is not held open while the mesh
        ' is parsed.
        SourceModFile.TES5ModStream.Close()

        'Uncompresses the data to find the original sized mesh file'
        SourceNif = New clsNifFile
        ' The second argument to GetNif is True here and False in GetHDPTNif; apart from that and
        ' the folder searched, the two readers are identical.
        Return SourceNif.GetNif(ZlibStream.UncompressBuffer(NifData), True)
    End Function
    Public Function GetHDPTNif(FilePath As String) As clsNif
        Dim SourceModFile As clsTES5ModFile
        Dim FileIndex As Integer = -1
        Dim NifData() As Byte
        Dim SourceNif As clsNifFile
        Dim i As Integer

        'Finds the FileIndex in the BSA Folder'
        FilePath = FilePath.ToLower
        For i = 0 To HDPTMeshFolder.Files.Count - 1
            If HDPTMeshFolder.Files(i).FileName = FilePath Then
                FileIndex = i
                Exit For
            End If
        Next

        'Exit if FileIndex was not set'
        If FileIndex = -1 Then Return Nothing

        'Opens streamer to the mesh file'
        SourceModFile = New clsTES5ModFile
Retry:
        Try
            SourceModFile.TES5ModStream = File.Open(SkyrimMeshPath, FileMode.Open, FileAccess.Read)
        Catch ex As IOException
            If MessageBox.Show(SkyrimMeshPath & vbCrLf & vbCrLf & "Another program has not release this file from use or has not close it after use. You can try again or close the program that is accessing this file.", "File in Use.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Retry Then
                GoTo Retry
            Else
                End
            End If
        End Try

        'Opens the data of the mesh file'
        SourceModFile.TES5ModStream.Seek(HDPTMeshFolder.Files(FileIndex).Offset, SeekOrigin.Begin)

        'Skips the four-byte header in front of the compressed data'
        SourceModFile.ReadUInteger()
        NifData = SourceModFile.ReadBytes(HDPTMeshFolder.Files(FileIndex).Size - 4) ' Chops four characters off of the front end'
        SourceModFile.TES5ModStream.Close()

        'Uncompresses the data to find the original sized mesh file'
        SourceNif = New clsNifFile
        ' The decompressed bytes are parsed in memory; no temporary file is written.
        Return SourceNif.GetNif(ZlibStream.UncompressBuffer(NifData), False)
    End Function
    Public Function GetExternalHDPTNif(FilePath As String) As clsNif
        Dim SourceNif As clsNifFile
        Dim SourcePath As String

        'Convert FilePath to a full (lowercase) mesh path and check if file exists'
        SourcePath = SkyrimInstalledPath & "Data\meshes\" & FilePath.ToLower
        ' A missing loose file returns Nothing, which is how GetExternalHDPTStructure decides to
        ' fall back to the archive.
        If Not File.Exists(SourcePath) Then
            Return Nothing
        End If

        'Loads the loose mesh file'
        SourceNif = New clsNifFile
        ' This GetNif overload takes a file path instead of a byte buffer.
        Return SourceNif.GetNif(SourcePath, False)
    End Function
    Public Function GetTri(FilePath As String) As clsTri
        Dim SourceModFile As clsTES5ModFile
        Dim FileIndex As Integer = -1
        Dim TriData() As Byte
        Dim SourceTri As clsTri
        Dim i As Integer

        'Finds the FileIndex in the BSA Folder'
        For i = 0 To HDPTMeshFolder.Files.Count - 1
            ' Tri files are searched in the same head-part folder as the meshes. The path is not
            ' lowercased here, so case must match the entry name.
            If HDPTMeshFolder.Files(i).FileName = FilePath Then
                FileIndex = i
                Exit For
            End If
        Next

        'Exit if FileIndex was not set'
        If FileIndex = -1 Then Return Nothing

        'Opens streamer to the mesh file'
        SourceModFile = New clsTES5ModFile
Retry:
        Try
            SourceModFile.TES5ModStream = File.Open(SkyrimMeshPath, FileMode.Open, FileAccess.Read)
        Catch ex As IOException
            If MessageBox.Show(SkyrimMeshPath & vbCrLf & vbCrLf & "Another program has not release this file from use or has not close it after use. You can try again or close the program that is accessing this file.", "File in Use.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Retry Then
                GoTo Retry
            Else
                End
            End If
        End Try

        'Opens the data of the mesh file'
        SourceModFile.TES5ModStream.Seek(HDPTMeshFolder.Files(FileIndex).Offset, SeekOrigin.Begin)

        'Skips the four-byte header in front of the compressed data'
        SourceModFile.ReadUInteger()
        TriData = SourceModFile.ReadBytes(HDPTMeshFolder.Files(FileIndex).Size - 4) ' Chops four characters off of the front end'
        SourceModFile.TES5ModStream.Close()

        'Uncompresses the data to find the original sized mesh file'
        SourceTri = New clsTri
        ' FilePath is passed along with the decompressed bytes, so the returned clsTri also
        ' receives the archive path.
        Return SourceTri.GetTri(FilePath, ZlibStream.UncompressBuffer(TriData))
    End Function
    ''' <summary>
    ''' Linear search over StringEntries. The first entry whose ID matches wins, and an empty string
    ''' is returned when none matches.
    ''' </summary>
    Public Function GetString(ByVal StringIndex As UInteger) As String
        Dim i As Integer
        For i = 0 To StringEntries.Count - 1
            If StringEntries(i).ID = StringIndex Then Return StringEntries(i).Value
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Maps an ID to its display value using the same first-match linear search. An empty string is
    ''' returned when the ID is absent.
    ''' </summary>
    Public Function GetValue(Records As List(Of clsListItem), Index As UInteger) As String
        Dim i As Integer
        For i = 0 To Records.Count - 1
            If Records(i).ID = Index Then Return Records(i).Value
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Reverse of GetValue. With duplicate values, the ID of the first entry is returned; when
    ''' nothing matches the result is 0, so callers cannot tell a miss from an entry whose ID is 0.
    ''' </summary>
    Public Function GetIndex(Records As List(Of clsListItem), Value As String) As UInteger
        Dim i As Integer
        For i = 0 To Records.Count - 1
            If Records(i).Value = Value Then Return Records(i).ID
        Next
        Return 0
    End Function
    Public Function GetEDID(Source As String) As String
        ' IndexOf returns -1 when there is no "[", so Start becomes 0 and the whole string is
        ' kept.
        Dim Start As Integer = Source.IndexOf("[") + 1
        Dim Output As String

        ' Everything after the first "[" is kept, then the last character is dropped. "Name
        ' [SomeEDID]" becomes "SomeEDID". An empty Source makes Remove receive -1 and raises an
        ' exception.
        Output = Source.Substring(Start)
        Output = Output.Remove(Output.Length - 1, 1)

        Return Output
    End Function
    ''' <summary>
    ''' Builds one faction row: a name label, a rank box and a Delete button. Every size and
    ''' position goes through DPIFixX or DPIFixY, so the layout scales with screen DPI.
    ''' </summary>
    Public Function GetNewUIFactionRow() As Panel
        Dim NewRow As New Panel
        Dim NewLabel As New Label
        Dim NewNumericBox As New NumericUpDown
        Dim NewButton As New Button

        'NewLabel'
        NewLabel.AutoSize = False
        NewLabel.AutoEllipsis = True
        NewLabel.TextAlign = ContentAlignment.TopLeft
        NewLabel.Font = New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point)
        NewLabel.Width = DPIFixX(200)
        NewLabel.Height = DPIFixY(21)
        NewLabel.Margin = New Padding(0)
        NewLabel.Padding = New Padding(0)

        'NewNumericBox'
        NewNumericBox.Minimum = 0
        ' The rank box accepts 0 through 255.
        NewNumericBox.Maximum = 255
        NewNumericBox.Width = DPIFixX(50)
        NewNumericBox.Height = DPIFixY(20)
        NewNumericBox.Margin = New Padding(0)
        NewNumericBox.Padding = New Padding(0)

        'NewButton'
        NewButton.Width = DPIFixX(80)
        NewButton.Height = DPIFixY(21)
        NewButton.Margin = New Padding(0)
        NewButton.Padding = New Padding(0)
        NewButton.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular, GraphicsUnit.Point)
        NewButton.Text = "Delete"
        ' All four row builders attach the same btnGenericDelete_Click handler to their Delete
        ' button.
        AddHandler NewButton.Click, AddressOf btnGenericDelete_Click

        'NewRow'
        NewRow.Width = DPIFixX(380)
        NewRow.Height = DPIFixY(26)
        NewRow.Margin = New Padding(0)
        NewRow.Padding = New Padding(0)
        NewRow.Controls.Add(NewLabel)
        NewRow.Controls.Add(NewNumericBox)
        NewRow.Controls.Add(NewButton)

        'Location'
        NewLabel.Location = New Point(DPIFixX(0), DPIFixY(7))
        NewNumericBox.Location = New Point(DPIFixX(220), DPIFixY(3))
        NewButton.Location = New Point(DPIFixX(300), DPIFixY(2))

        Return NewRow
    End Function
    ''' <summary>
    ''' Builds a spell row with no number box. The label is widened to 280 so it runs up to the gap
    ''' before the button at x 300.
    ''' </summary>
    Public Function GetNewUISpellRow() As Panel
        Dim NewRow As New Panel
        Dim NewLabel As New Label
        Dim NewButton As New Button

        'NewLabel'
        NewLabel.AutoSize = False
        NewLabel.AutoEllipsis = True
        NewLabel.TextAlign = ContentAlignment.TopLeft
        NewLabel.Font = New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point)
        NewLabel.Width = DPIFixX(280)
        NewLabel.Height = DPIFixY(21)
        NewLabel.Margin = New Padding(0)
        NewLabel.Padding = New Padding(0)
        ' This row and its button anchor to the left edge only, unlike the faction, inventory and
        ' package rows, which keep the default anchors.
        NewLabel.Anchor = AnchorStyles.Left

        'NewButton'
        NewButton.Width = DPIFixX(80)
        NewButton.Height = DPIFixY(21)
        NewButton.Margin = New Padding(0)
        NewButton.Padding = New Padding(0)
        NewButton.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular, GraphicsUnit.Point)
        NewButton.Text = "Delete"
        NewButton.Anchor = AnchorStyles.Left
        AddHandler NewButton.Click, AddressOf btnGenericDelete_Click

        'NewRow'
        NewRow.Width = DPIFixX(380)
        NewRow.Height = DPIFixY(26)
        NewRow.Margin = New Padding(0)
        NewRow.Padding = New Padding(0)
        NewRow.Controls.Add(NewLabel)
        NewRow.Controls.Add(NewButton)

        'Location'
        NewLabel.Location = New Point(DPIFixX(0), DPIFixY(7))
        NewButton.Location = New Point(DPIFixX(300), DPIFixY(2))

        Return NewRow
    End Function
    Public Function GetNewUIInventoryRow() As Panel
        Dim NewRow As New Panel
        Dim NewLabel As New Label
        Dim NewNumericBox As New NumericUpDown
        Dim NewButton As New Button

        'NewLabel'
        NewLabel.AutoSize = False
        NewLabel.AutoEllipsis = True
        NewLabel.TextAlign = ContentAlignment.TopLeft
        NewLabel.Font = New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point)
        NewLabel.Width = DPIFixX(200)
        NewLabel.Height = DPIFixY(21)
        NewLabel.Margin = New Padding(0)
        NewLabel.Padding = New Padding(0)

        'NewNumericBox'
        NewNumericBox.Minimum = 0
        ' The count box allows up to 65535, a wider range than the 0–255 faction rank box.
        NewNumericBox.Maximum = 65535
        NewNumericBox.Width = DPIFixX(50)
        NewNumericBox.Height = DPIFixY(20)
        NewNumericBox.Margin = New Padding(0)
        NewNumericBox.Padding = New Padding(0)

        'NewButton'
        NewButton.Width = DPIFixX(80)
        NewButton.Height = DPIFixY(21)
        NewButton.Margin = New Padding(0)
        NewButton.Padding = New Padding(0)
        NewButton.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular, GraphicsUnit.Point)
        NewButton.Text = "Delete"
        AddHandler NewButton.Click, AddressOf btnGenericDelete_Click

        'NewRow'
        NewRow.Width = DPIFixX(380)
        NewRow.Height = DPIFixY(26)
        NewRow.Margin = New Padding(0)
        NewRow.Padding = New Padding(0)
        NewRow.Controls.Add(NewLabel)
        NewRow.Controls.Add(NewNumericBox)
        NewRow.Controls.Add(NewButton)

        'Location'
        NewLabel.Location = New Point(DPIFixX(0), DPIFixY(7))
        NewNumericBox.Location = New Point(DPIFixX(220), DPIFixY(3))
        NewButton.Location = New Point(DPIFixX(300), DPIFixY(2))

        Return NewRow
    End Function
    ''' <summary>
    ''' Builds an AI package row with the same layout as the spell row but without the explicit
    ''' anchors.
    ''' </summary>
    Public Function GetNewUIAIPackRow() As Panel
        Dim NewRow As New Panel
        Dim NewLabel As New Label
        Dim NewButton As New Button

        'NewLabel'
        NewLabel.AutoSize = False
        NewLabel.AutoEllipsis = True
        NewLabel.TextAlign = ContentAlignment.TopLeft
        NewLabel.Font = New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point)
        NewLabel.Width = DPIFixX(280)
        NewLabel.Height = DPIFixY(21)
        NewLabel.Margin = New Padding(0)
        NewLabel.Padding = New Padding(0)

        'NewButton'
        NewButton.Width = DPIFixX(80)
        NewButton.Height = DPIFixY(21)
        NewButton.Margin = New Padding(0)
        NewButton.Padding = New Padding(0)
        NewButton.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular, GraphicsUnit.Point)
        NewButton.Text = "Delete"
        AddHandler NewButton.Click, AddressOf btnGenericDelete_Click

        'NewRow'
        NewRow.Width = DPIFixX(380)
        NewRow.Height = DPIFixY(26)
        NewRow.Margin = New Padding(0)
        NewRow.Padding = New Padding(0)
        NewRow.Controls.Add(NewLabel)
        NewRow.Controls.Add(NewButton)

        'Location'
        NewLabel.Location = New Point(DPIFixX(0), DPIFixY(7))
        NewButton.Location = New Point(DPIFixX(300), DPIFixY(2))

        Return NewRow
    End Function


    Public Function GetHairDrawRank(NifPath As String) As UInteger
        'Return's 0 = not hair, 1-6 = hair parts with a higher number drawn over the smaller numbers. Still not sure if the latter is true'
        NifPath = NifPath.ToLower
        ' The tests run in order and the first match wins. "HairLineMale01" lowercases to contain
        ' both "hairline" and "hair", so it gets 5 because the hairline test comes before the
        ' generic hair test.
        If NifPath.Contains("eartufts") Then Return 1
        If NifPath.Contains("earrings") Then Return 2
        If NifPath.Contains("shaved") Then Return 3
        ' A path containing both "horns" and "hairline" skips rank 4 and falls through to 5.
        If NifPath.Contains("horns") And Not NifPath.Contains("hairline") Then Return 4
        If NifPath.Contains("hairline") Then Return 5
        If NifPath.Contains("hair") Then Return 6
        Return 0
    End Function
    Public Function GetFacialHairDrawRank(NifPath As String) As UInteger
        'Return's 1-3 = facialhair parts with a higher number drawn over the smaller numbers. Still not sure if the latter is true'
        NifPath = NifPath.ToLower
        ' "alpha" is tested first, so a path containing both "alpha" and "long" gets 3. This
        ' function never returns 0; any unmatched path gets 1.
        If NifPath.Contains("alpha") Then Return 3
        If NifPath.Contains("short") Or NifPath.Contains("medium") Or NifPath.Contains("long") Then Return 2
        Return 1
    End Function
    ''' <summary>
    ''' Loads the part's mesh from the archive and builds a structure from its first tri shape. It
    ''' then forces the shape settings, copies texture paths from the part's texture set and, for
    ''' hair and facial hair, assigns a draw rank.
    ''' </summary>
    Public Function GetHDPTStructure(ByVal SourceHDPT As clsHDPT, Optional Type As String = "") As clsNPCHeadPartStructure
        Dim SourceNif As clsNif = GetHDPTNif(SourceHDPT.NifPath)
        Dim HeadShape As clsNiTriShape = SourceNif.GetFirstTriShape
        Dim [Structure] As clsNPCHeadPartStructure = SourceNif.GetHeadPartStructure(HeadShape)
        Dim i As Integer

        'Force some required settings'
        [Structure].Shape.KeepFlags = 51 'We can assume that these flags are default, this could refuse to keep flags that were not seen in the Oblivion Mesh Collection'
        [Structure].Shape.ConsistencyType = 0 '0 = Static, might lead to issues with facing valve animation but go skinned and bones are typically missing'
        If [Structure].BSkin IsNot Nothing Then
            For i = 0 To [Structure].BSkin.Partitions.Count - 1
                ' OR 1 sets the lowest bit of each skin partition flag and keeps the other bits. A
                ' flag of 256 becomes 257, and an odd flag stays unchanged.
                [Structure].BSkin.Partitions(i).BSPartFlag = [Structure].BSkin.Partitions(i).BSPartFlag Or 1
            Next
        End If

        'Copy information from HDPT to the Structure'
        [Structure].Name = SourceHDPT.EDID
        [Structure].Part = HeadShape
        Dim SourceTXST As clsTXST
        ' A TextureID of 0 means no texture set, so the texture paths loaded from the mesh are
        ' kept.
        If SourceHDPT.TextureID <> 0 Then
            SourceTXST = TXSTs.GetTXST(SourceHDPT.TextureID)
            ' Only slots 0, 1, 2, 3 and 7 are overwritten; slots 4 to 6 keep whatever the mesh
            ' supplied.
            [Structure].ShaderTexture.Textures(0) = SourceTXST.DiffusePath
            [Structure].ShaderTexture.Textures(1) = SourceTXST.NormalPath
            [Structure].ShaderTexture.Textures(2) = SourceTXST.SkinPath
            [Structure].ShaderTexture.Textures(3) = SourceTXST.ComplexionPath
            [Structure].ShaderTexture.Textures(7) = SourceTXST.SpecularPath
        End If

        'Set draw rank (hair / facial hair only)'
        Select Case Type
            Case "Hair"
                [Structure].DrawRank = GetHairDrawRank(SourceHDPT.NifPath)
            Case "FacialHair"
                [Structure].DrawRank = GetFacialHairDrawRank(SourceHDPT.NifPath)
        End Select

        Return [Structure]
    End Function
    Public Function GetExternalHDPTStructure(ByVal SourceHDPT As clsHDPT, Optional Type As String = "") As clsNPCHeadPartStructure
        Dim SourceNif As clsNif = GetExternalHDPTNif(SourceHDPT.NifPath)
        ' If there is no loose file under Data\meshes, the archive version is built instead, so
        ' both paths return the same kind of structure.
        If SourceNif Is Nothing Then Return GetHDPTStructure(SourceHDPT, Type)
        Dim HeadShape As clsNiTriShape = SourceNif.GetFirstTriShape
        Dim [Structure] As clsNPCHeadPartStructure = SourceNif.GetHeadPartStructure(HeadShape)
        Dim i As Integer

        'Force some required settings'
        [Structure].Shape.KeepFlags = 51 'We can assume that these flags are default, this could refuse to keep flags that were not seen in the Oblivion Mesh Collection'
        [Structure].Shape.ConsistencyType = 0 '0 = Static, might lead to issues with facing valve animation but go skinned and bones are typically missing'
        If [Structure].BSkin IsNot Nothing Then
            For i = 0 To [Structure].BSkin.Partitions.Count - 1
                [Structure].BSkin.Partitions(i).BSPartFlag = [Structure].BSkin.Partitions(i).BSPartFlag Or 1
            Next
        End If

        'Copy information from HDPT to the Structure'
        [Structure].Name = SourceHDPT.EDID
        [Structure].Part = HeadShape
        ' Only loose-file parts are flagged External and run through FixTransforms. This path does
        ' not copy texture-set paths, so textures come from the loose mesh alone.
        [Structure].External = True
        [Structure].FixTransforms()

        'Set draw rank (hair / facial hair only)'
        Select Case Type
            Case "Hair"
                [Structure].DrawRank = GetHairDrawRank(SourceHDPT.NifPath)
            Case "FacialHair"
                [Structure].DrawRank = GetFacialHairDrawRank(SourceHDPT.NifPath)
        End Select

        Return [Structure]
    End Function
    ''' <summary>
    ''' Returns the hair color either from the exact sliders or from the selected preset.
    ''' </summary>
    Private Function GetCurrentHairColor() As clsColor3
        If chkAHairColorE.Checked Then
            'use exact'
            Dim ExactColor As New clsColor3
            ' Integer division by 128 in Visual Basic gives a Double. A slider value of 64 yields
            ' 0.5 and 128 yields 1.0.
            ExactColor.R = tkbARed.Value / 128
            ExactColor.G = tkbAGreen.Value / 128
            ExactColor.B = tkbABlue.Value / 128
            Return ExactColor
        Else
            'use preset'
            If cboAHairColor.SelectedIndex > 0 Then
                ' The preset is looked up by the selected item, not by its index.
                Return CLFMs.GetCLFM(cboAHairColor.SelectedItem).Color
            Else
                Return Nothing
            End If
        End If
    End Function
    Private Function IsAppearanceEditableRace(ByVal SourceRace As String) As Boolean
        ' Race names must match exactly. Any race not listed, including child variants not named
        ' here, returns False and blocks GetEditedNPCNif.
        Select Case SourceRace
            Case "ArgonianRace", "ArgonianRaceVampire"
                Return True
            Case "BretonRace", "BretonRaceVampire", "ElderRace", "ElderRaceVampire", "ImperialRace", "ImperialRaceVampire", "NordRace", "NordRaceAstrid", "NordRaceVampire", "RedguardRace", "RedguardRaceVampire", "DA13AfflictedRace"
                Return True
            Case "DarkElfRace", "DarkElfRaceVampire", "HighElfRace", "HighElfRaceVampire", "WoodElfRace", "WoodElfRaceVampire"
                Return True
            Case "BretonRaceChild", "BretonRaceChildVampire", "ImperialRaceChild", "NordRaceChild", "RedguardRaceChild"
                Return True
            Case "DremoraRace"
                Return True
            Case "KhajiitRace", "KhajiitRaceVampire"
                Return True
            Case "OrcRace", "OrcRaceVampire"
                Return True
            Case Else
                Return False
        End Select
    End Function

End Class

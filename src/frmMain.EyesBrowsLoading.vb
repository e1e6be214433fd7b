' Covers two jobs: rebuilding the eyes and brows part lists of the model in the preview panel from
' the selected head parts, and finding and loading the game data files. When the choice in the
' eyes or brows combo box changes, the matching part list and meshes are cleared, then refilled
' from the head part and its sub-parts in HDPTs. Loading runs as a chain: LoadPaths resolves the
' file paths, StartLoad opens the strings file, bgwLoadStrings reads the string table off the UI
' thread, and its completion handler stores StringEntries and starts bgwLoadESM. bgwLoadESM walks
' the top-level groups of the ESM and returns its record lists as one object array.
Imports System.IO.BufferedStream
Imports System.IO.MemoryStream
Imports Microsoft.Xna.Framework
Imports Microsoft.Xna.Framework.Graphics
Imports Ionic
Imports System.ComponentModel
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Eyes and Brows"
    ''' <summary>
    ''' Rebuilds the eyes part list only when the selected name differs from the one stored on the
    ''' model, so selecting the same entry again keeps the built parts. The head part's own mesh is
    ''' added first and then each of its sub-parts, in PartsID order.
    ''' </summary>
    Public Sub UpdateEyesColorStructure()
        If Me.cboAEyesColor.SelectedIndex < 0 Then Return
        If Me.gdcPreviewPanel.CurrentModel Is Nothing Then Return
        ' Comparing names rather than indexes means a model whose stored name already matches is
        ' left untouched, even if the parts were never built for it.
        If Me.gdcPreviewPanel.CurrentModel.ModelStructure.EyesName = Me.cboAEyesColor.SelectedItem Then Return

        Me.gdcPreviewPanel.CurrentModel.ModelStructure.EyesName = Me.cboAEyesColor.SelectedItem
        ' The structures and the meshes are cleared together so they cannot fall out of step when
        ' the new list is shorter than the old one.
        Me.gdcPreviewPanel.CurrentModel.ModelStructure.EyesPartsStructure.Clear()
        Me.gdcPreviewPanel.CurrentModel.EyesPartMeshes.Clear()

        ' Index 0 stands for no eyes: the name is still stored and the lists stay empty.
        If Me.cboAEyesColor.SelectedIndex = 0 Then Return

        Dim EyesColorHDPT As clsTES5Mod.clsHDPT = Me.HDPTs.GetHDPT(Me.cboAEyesColor.SelectedItem)
        ' A head part may hold no mesh of its own and only group sub-parts, so its structure is
        ' added only when it has a NifPath.
        If Not EyesColorHDPT.NifPath Is Nothing Then
            Me.gdcPreviewPanel.CurrentModel.ModelStructure.EyesPartsStructure.Add(Me.GetHDPTStructure(EyesColorHDPT, ""))
            ' UpdateBones and UpdateMorphs work on Last, the entry just added, so each must run
            ' right after its Add and before the next part is appended.
            Me.UpdateBones(Me.gdcPreviewPanel.CurrentModel.ModelStructure.EyesPartsStructure.Last)
            Me.UpdateMorphs(Me.gdcPreviewPanel.CurrentModel.ModelStructure.EyesPartsStructure.Last, EyesColorHDPT, False)
        End If
        ' Sub-parts are added whether or not the parent had a mesh, each with its own bones and
        ' morphs.
        For i As Integer = 0 To EyesColorHDPT.PartsID.Count - 1
            Dim Part As clsTES5Mod.clsHDPT = Me.HDPTs.GetHDPT(EyesColorHDPT.PartsID(i))
            Me.gdcPreviewPanel.CurrentModel.ModelStructure.EyesPartsStructure.Add(Me.GetHDPTStructure(Part, ""))
            Me.UpdateBones(Me.gdcPreviewPanel.CurrentModel.ModelStructure.EyesPartsStructure.Last)
            Me.UpdateMorphs(Me.gdcPreviewPanel.CurrentModel.ModelStructure.EyesPartsStructure.Last, Part, False)
        Next
    End Sub
    ''' <summary>
    ''' Same steps as UpdateEyesColorStructure, applied to the brows name, BrowsPartsStructure and
    ''' BrowsPartMeshes.
    ''' </summary>
    Public Sub UpdateBrowsStructure()
        If Me.cboABrows.SelectedIndex < 0 Then Return
        If Me.gdcPreviewPanel.CurrentModel Is Nothing Then Return
        If Me.gdcPreviewPanel.CurrentModel.ModelStructure.BrowsName = Me.cboABrows.SelectedItem Then Return

        Me.gdcPreviewPanel.CurrentModel.ModelStructure.BrowsName = Me.cboABrows.SelectedItem
        Me.gdcPreviewPanel.CurrentModel.ModelStructure.BrowsPartsStructure.Clear()
        Me.gdcPreviewPanel.CurrentModel.BrowsPartMeshes.Clear()

        ' Index 0 stands for no brows, which leaves both brows lists empty.
        If Me.cboABrows.SelectedIndex = 0 Then Return

        Dim BrowsHDPT As clsTES5Mod.clsHDPT = Me.HDPTs.GetHDPT(Me.cboABrows.SelectedItem)
        If Not BrowsHDPT.NifPath Is Nothing Then
            Me.gdcPreviewPanel.CurrentModel.ModelStructure.BrowsPartsStructure.Add(Me.GetHDPTStructure(BrowsHDPT, ""))
            Me.UpdateBones(Me.gdcPreviewPanel.CurrentModel.ModelStructure.BrowsPartsStructure.Last)
            Me.UpdateMorphs(Me.gdcPreviewPanel.CurrentModel.ModelStructure.BrowsPartsStructure.Last, BrowsHDPT, False)
        End If
        ' Each sub-part is looked up in HDPTs by its ID and gets bones and morphs in the same
        ' order as the parent.
        For i As Integer = 0 To BrowsHDPT.PartsID.Count - 1
            Dim Part As clsTES5Mod.clsHDPT = Me.HDPTs.GetHDPT(BrowsHDPT.PartsID(i))
            Me.gdcPreviewPanel.CurrentModel.ModelStructure.BrowsPartsStructure.Add(Me.GetHDPTStructure(Part, ""))
            Me.UpdateBones(Me.gdcPreviewPanel.CurrentModel.ModelStructure.BrowsPartsStructure.Last)
            Me.UpdateMorphs(Me.gdcPreviewPanel.CurrentModel.ModelStructure.BrowsPartsStructure.Last, Part, False)
        Next

    End Sub
#End Region
#Region "Drawing Timer"
    ''' <summary>
    ''' Each tick invalidates the preview panel, so the panel repaints at the timer's interval
    ''' instead of only when the form changes.
    ''' </summary>
    Private Sub timPreviewDraw_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timPreviewDraw.Tick
        Me.gdcPreviewPanel.Invalidate()
    End Sub
#End Region
#Region "ESP Loading"
    ''' <summary>
    ''' Resolves the paths in a fixed order: install folder, Skyrim.esm, a strings file, the meshes
    ''' archive and then the textures archive. The first one not found opens its own dialog and
    ''' stops the chain here. Only when all are found does it call StartLoad directly.
    ''' </summary>
    Public Sub LoadPaths()
        Try
            Dim RegKey As Microsoft.Win32.RegistryKey
            ' A missing key throws and a missing value reads as Nothing; both leave the path Nothing.
            ' Directory.Exists(Nothing) returns False, so the user is then asked for the file.
            RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Bethesda Softworks\Skyrim")
            SkyrimInstalledPath = RegKey.GetValue("Installed Path")
            RegKey.Close()
        Catch ex As Exception
            SkyrimInstalledPath = Nothing
        End Try
        ' With no usable install folder, the ESM dialog opens in the 32-bit Program Files folder.
        If IO.Directory.Exists(SkyrimInstalledPath) = False Then
            ShowESMFileDialog(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86))
        Else
            ' The data paths are built by appending "Data\..." straight onto the registry value,
            ' so they resolve only when that value ends with a path separator.
            If IO.File.Exists((SkyrimInstalledPath & "Data\Skyrim.esm")) Then
                SkyrimESMPath = SkyrimInstalledPath & "Data\Skyrim.esm"
                If IO.Directory.Exists(SkyrimInstalledPath & "Data\Strings\") Then
                    For Each item In IO.Directory.GetFiles(SkyrimInstalledPath & "Data\Strings\")
                        ' Takes the file name after the last separator and lowercases it, so
                        ' "Skyrim_English.STRINGS" gives "skyrim_english.strings" and matches the
                        ' test below.
                        Dim FileName As String = item.Substring(item.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1).ToLower
                        If FileName.StartsWith("skyrim_") And FileName.EndsWith(".strings") Then
                            SkyrimStringsPath = item
                            ' The first match in GetFiles order is kept and any other language
                            ' files are ignored.
                            Exit For
                        End If
                    Next
                End If
                ' If no file matched, SkyrimStringsPath keeps its earlier value; when that is
                ' Nothing or missing, the user is asked for the file.
                If Not IO.File.Exists(SkyrimStringsPath) Then
                    ShowStringFileDialog()
                Else
                    If (IO.File.Exists(SkyrimInstalledPath & "Data\Skyrim - Meshes.bsa")) Then
                        SkyrimMeshPath = SkyrimInstalledPath & "Data\Skyrim - Meshes.bsa"
                        If (IO.File.Exists(SkyrimInstalledPath & "Data\Skyrim - Textures.bsa")) Then
                            'Load Everything
                            SkyrimTexturePath = SkyrimInstalledPath & "Data\Skyrim - Textures.bsa"
                            StartLoad()
                        Else
                            ShowTextureFileDialog()
                        End If
                    Else
                        ShowMeshFileDialog()
                    End If
                End If
            Else
                ' Skyrim.esm is missing but the install folder exists, so the dialog opens in its
                ' Data folder.
                ShowESMFileDialog((SkyrimInstalledPath & "Data\"))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the strings file read-only on the UI thread, so a retry prompt can be shown, then
    ''' hands the open reader to bgwLoadStrings. The stream stays open until
    ''' bgwLoadStrings_RunWorkerCompleted closes it.
    ''' </summary>
    Public Sub StartLoad()
        Dim StringReader As New clsTES5ModFile()
Retry:
        Try
            StringReader.TES5ModStream = IO.File.Open(SkyrimStringsPath, IO.FileMode.Open, IO.FileAccess.Read)
        Catch e As System.IO.IOException
            ' An IOException offers Retry, which jumps back and tries the open again. Cancel runs
            ' End, which ends the whole program at once.
            If MessageBox.Show(SkyrimStringsPath & vbNewLine & vbNewLine & "Another program has not release this file from use or has not close it after use. You can try again or close the program that is accessing this file.", "File in Use.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Retry Then
                GoTo Retry
            Else
                End
            End If
        End Try
        Me.lblLoadStatus.Text = "Indexing Strings..."
        ' The loader panel is shown before the worker starts, so its status text can be read
        ' during both loading stages.
        Me.tlpLoader.Show()
        Me.bgwLoadStrings.RunWorkerAsync(StringReader)
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. The strings file starts with two UInteger values, the entry count
    ''' and the data size, followed by an 8-byte directory entry for each string.
    ''' </summary>
    Private Sub bgwLoadStrings_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwLoadStrings.DoWork
        Dim Reader As clsTES5ModFile = e.Argument

        Dim ReturnList As New List(Of clsTES5Mod.clsString)
        Dim Count As UInteger = Reader.ReadUInteger()
        Dim DataSize As UInteger = Reader.ReadUInteger() 'Set to skip the data size for the read all strings loop
        ' String data begins after the 8-byte header and the directory. For example, Count = 1000
        ' gives 8 + 1000 × 8 = 8008.
        Dim UnicodeDataPos As UInteger = (8 + (Count * 8))
        ' Count - 1 is computed as a Long, so a Count of 0 gives -1 and an empty list rather than
        ' an unsigned underflow.
        For i As Integer = 0 To Count - 1
            ' Every call receives the same data start offset, and the entries are added in the
            ' order GetString returns them.
            ReturnList.Add(Reader.GetString(UnicodeDataPos))
        Next
        ' The list goes in slot 0 and the reader in slot 1; the completion handler reads these
        ' slots by index.
        e.Result = New Object() {ReturnList, Reader}
    End Sub
    ''' <summary>
    ''' Runs after the strings worker ends. StringEntries is set before the ESM worker starts, so
    ''' the strings are ready before any ESM record is read.
    ''' </summary>
    Private Sub bgwLoadStrings_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwLoadStrings.RunWorkerCompleted
        Dim StringReader As clsTES5ModFile = e.Result(1)
        Me.StringEntries = e.Result(0)
        ' The strings stream is closed here, not in DoWork, since the reader travels back through
        ' e.Result.
        StringReader.TES5ModStream.Close()
        Dim ESMReader As New clsTES5ModFile
Retry:
        Try
            ' Same Retry and End handling as StartLoad, applied to Skyrim.esm.
            ESMReader.TES5ModStream = IO.File.Open(SkyrimESMPath, IO.FileMode.Open, IO.FileAccess.Read)
        Catch ex As System.IO.IOException
            If MessageBox.Show(SkyrimESMPath & vbNewLine & vbNewLine & "Another program has not release this file from use or has not close it after use. You can try again or close the program that is accessing this file.", "File in Use.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Retry Then
                GoTo Retry
            Else
                End
            End If
        End Try
        Me.bgwLoadESM.RunWorkerAsync(ESMReader)
    End Sub
    ''' <summary>
    ''' Reads the TES4 header record first, then one top-level group per pass until the stream ends.
    ''' Each case reads that group's records into its own list.
    ''' </summary>
    Private Sub bgwLoadESM_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwLoadESM.DoWork
        Dim Reader As clsTES5ModFile = e.Argument

        Dim ReturnNPCs As New List(Of clsTES5Mod.clsRecord)
        Dim ReturnHDPTs As New clsTES5Mod.clsHDPTs
        Dim ReturnFACTs As New List(Of clsTES5Mod.clsListItem)
        Dim ReturnCLFMs As New clsTES5Mod.clsCLFMs
        Dim ReturnVTYPs As New List(Of clsTES5Mod.clsListItem)
        Dim ReturnRACEs As New List(Of clsTES5Mod.clsListItem)
        Dim ReturnITEMs As New List(Of clsTES5Mod.clsListItem)
        Dim ReturnPACKs As New List(Of clsTES5Mod.clsListItem)
        Dim ReturnCLASs As New List(Of clsTES5Mod.clsListItem)
        Dim ReturnCSTYs As New List(Of clsTES5Mod.clsListItem)
        Dim ReturnOTFTs As New List(Of clsTES5Mod.clsListItem)
        Dim ReturnTXSTs As New clsTES5Mod.clsTXSTs
        Dim ReturnSPELLs As New List(Of clsTES5Mod.clsListItem)
        Dim ReaderCurrentRecord As New clsTES5Mod.clsRecord
        ' Replaces the new record made above with the header read from the stream, which also
        ' moves the stream past that header.
        ReaderCurrentRecord = Reader.GetTES4Record
        While Reader.TES5ModStream.Position < Reader.TES5ModStream.Length
            Dim CurrentGroup As clsTES5Mod.clsGroup = Reader.GetGroup
            Select Case CurrentGroup.Label
                Case "SHOU"
                    Me.bgwLoadESM.ReportProgress(0, "Shouts")
                    Dim LoopCount As UInteger = 0
                    ' GroupSize counts the 24-byte group header, so the records fill GroupSize -
                    ' 24 bytes. Each record moves LoopCount by its 24-byte header plus RecordSize;
                    ' a 1024-byte group is read while LoopCount < 1000.
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ReturnSPELLs.Add(Reader.GetGenericListItem)
                        LoopCount += 24 + ReturnSPELLs.Last.RecordSize
                    Loop
                    ' Shouts and spells share ReturnSPELLs. Each sort orders the combined list, so
                    ' whichever of these two groups comes later in the file sets the final order.
                    ReturnSPELLs.Sort(AddressOf Sort_SHOU)
                Case "SPEL"
                    Me.bgwLoadESM.ReportProgress(0, "Spells")
                    Dim LoopCount As UInteger = 0
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ReturnSPELLs.Add(Reader.GetGenericListItem)
                        LoopCount += 24 + ReturnSPELLs.Last.RecordSize
                    Loop
                    ReturnSPELLs.Sort(AddressOf Sort_SPEL)
                Case "TXST"
                    Me.bgwLoadESM.ReportProgress(0, "Textures")
                    Dim LoopCount As UInteger = 0
                    Dim RecordSize As UInteger
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ' RecordSize is reset before each call, and the value it holds after
                        ' GetTXSTRecord is what moves LoopCount on.
                        RecordSize = 0
                        ReturnTXSTs.Items.Add(Reader.GetTXSTRecord(RecordSize))
                        LoopCount += 24 + RecordSize
                    Loop
                    ReturnTXSTs.Items.Sort(AddressOf Sort_TXST)
                Case "OTFT"
                    Me.bgwLoadESM.ReportProgress(0, "Outfits")
                    Dim LoopCount As UInteger = 0
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ReturnOTFTs.Add(Reader.GetGenericListItem)
                        LoopCount += 24 + ReturnOTFTs.Last.RecordSize
                    Loop
                    ReturnOTFTs.Sort(AddressOf Sort_OTFT)
                Case "CSTY"
                    Me.bgwLoadESM.ReportProgress(0, "Combat Styles")
                    Dim LoopCount As UInteger = 0
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ReturnCSTYs.Add(Reader.GetGenericListItem)
                        LoopCount += 24 + ReturnCSTYs.Last.RecordSize
                    Loop
                    ReturnCSTYs.Sort(AddressOf Sort_CSTY)
                Case "CLAS"
                    Me.bgwLoadESM.ReportProgress(0, "Classes")
                    Dim LoopCount As UInteger = 0
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ReturnCLASs.Add(Reader.GetGenericListItem)
                        LoopCount += 24 + ReturnCLASs.Last.RecordSize
                    Loop
                    ReturnCLASs.Sort(AddressOf Sort_CLAS)
                Case "PACK"
                    Me.bgwLoadESM.ReportProgress(0, "AI Packs")
                    Dim LoopCount As UInteger = 0
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ReturnPACKs.Add(Reader.GetGenericListItem)
                        LoopCount += 24 + ReturnPACKs.Last.RecordSize
                    Loop
                    ReturnPACKs.Sort(AddressOf Sort_PACK)
                ' Twelve item record types feed one list, so it is sorted once after the group
                ' loop, not per group.
                Case "ALCH", "AMMO", "ARMO", "BOOK", "INGR", "KEYM", "LVLI", "MISC", "SCRL", "SLGM", "WEAP", "LIGH"
                    Me.bgwLoadESM.ReportProgress(0, "Items")
                    Dim LoopCount As UInteger = 0
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ReturnITEMs.Add(Reader.GetGenericListItem())
                        LoopCount += 24 + ReturnITEMs.Last.RecordSize
                    Loop
                Case "RACE"
                    Me.bgwLoadESM.ReportProgress(0, "Races")
                    Dim LoopCount As UInteger = 0
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ReturnRACEs.Add(Reader.GetGenericListItem)
                        LoopCount += 24 + ReturnRACEs.Last.RecordSize
                    Loop
                    ReturnRACEs.Sort(AddressOf Sort_Race)
                Case "VTYP"
                    Me.bgwLoadESM.ReportProgress(0, "Voice Types")
                    Dim LoopCount As UInteger = 0
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ReturnVTYPs.Add(Reader.GetGenericListItem)
                        LoopCount += 24 + ReturnVTYPs.Last.RecordSize
                    Loop
                    ReturnVTYPs.Sort(AddressOf Sort_VTYP)
                Case "CLFM"
                    Me.bgwLoadESM.ReportProgress(0, "Colors")
                    Dim LoopCount As UInteger = 0
                    Dim RecordSize As UInteger
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        RecordSize = 0
                        ' Same RecordSize handling as the TXST case, applied to GetCLFMRecord.
                        ReturnCLFMs.Items.Add(Reader.GetCLFMRecord(RecordSize))
                        LoopCount += 24 + RecordSize
                    Loop
                    ReturnCLFMs.Items.Sort(AddressOf Sort_CLFM)
                Case "FACT"
                    Me.bgwLoadESM.ReportProgress(0, "Factions")
                    Dim LoopCount As UInteger = 0
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ReturnFACTs.Add(Reader.GetGenericListItem)
                        LoopCount += 24 + ReturnFACTs.Last.RecordSize
                    Loop
                    ReturnFACTs.Sort(AddressOf Sort_FACT)
                Case "HDPT"
                    Me.bgwLoadESM.ReportProgress(0, "Head Parts")
                    Dim LoopCount As UInteger = 0
                    Dim RecordSize As UInteger
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        RecordSize = 0
                        ' Head parts are read the same way and sorted once their group is done.
                        ' The eyes and brows updates look up these records through HDPTs.
                        ReturnHDPTs.Items.Add(Reader.GetHDPTRecord(RecordSize))
                        LoopCount += 24 + RecordSize
                    Loop
                    ReturnHDPTs.Items.Sort(AddressOf Sort_HDPT)
                Case "NPC_"
                    Me.bgwLoadESM.ReportProgress(0, "NPCs")
                    Dim LoopCount As UInteger = 0
                    Do While LoopCount < (CurrentGroup.GroupSize - (24))
                        ' NPC records go into the list unsorted, in file order.
                        ReturnNPCs.Add(Reader.GetNPCRecord())
                        LoopCount += 24 + ReturnNPCs.Last.RecordSize
                    Loop
                Case Else
                    ' Groups not listed here are skipped by seeking past their record data, which
                    ' leaves the stream at the next group header.
                    Reader.TES5ModStream.Seek(CurrentGroup.GroupSize - (24), IO.SeekOrigin.Current)
            End Select
        End While
        ' Sorts the merged item list after every group has been read.
        ReturnITEMs.Sort(AddressOf Sort_GenericListItem)
        ' The result slots are positional, with the reader first and then the lists, so any
        ' handler reading them must use this exact order.
        e.Result = New Object() {Reader, ReturnNPCs, ReturnHDPTs, ReturnFACTs, ReturnCLFMs, ReturnVTYPs, ReturnRACEs, ReturnITEMs, ReturnPACKs, ReturnCLASs, ReturnCSTYs, ReturnOTFTs, ReturnTXSTs, ReturnSPELLs}
    End Sub
#End Region

End Class

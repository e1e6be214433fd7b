' Builds the NPC head preview by finding texture data as loose files or inside a compressed
' archive, loading tri morph sets for each head part, and weighting those morphs from the
' appearance controls. UpdateHead and UpdateHeadExternal either load a ready face mesh or rebuild
' the head from its parts. The UpdateMorphs overloads chain downward: the parameterless one walks
' every part of the preview model, the part-level ones resolve and cache the three tri sets on
' each part, and the four-argument one rebuilds that part's morph list from the form controls. The
' head methods replace or refresh gdcPreviewPanel.CurrentModel, and the parameterless UpdateMorphs
' and the hair-fix list read it, so a model must exist before they run.
Imports System.IO
Imports JalvaDor3DLib
Imports System.Drawing.Imaging
Imports System.Timers
Imports JalvaDor3DLib.dds
Imports JalvaDor3DLib.tga
Imports Microsoft.Xna.Framework.Graphics
Imports Ionic.Zlib
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns an in-memory stream of the texture at FullPath, or Nothing for the blank detail map
    ''' or when the archive has no match. A loose file beside the texture archive wins over the
    ''' archive entry. In both cases the source file is closed before returning, so the caller owns
    ''' only the MemoryStream.
    ''' </summary>
    Public Function GetTextureStream(ByVal FullPath As String) As Stream
        Dim NPCTexStream As New clsTES5ModFile
        ' Both parts are lower-cased because the archive lookup below compares folder paths and
        ' file names exactly.
        Dim TextureDir = FullPath.Remove(FullPath.LastIndexOf("\")).ToLower
        Dim TextureFilename = FullPath.Substring(FullPath.LastIndexOf("\") + 1).ToLower
        If TextureFilename = "blankdetailmap.dds" Then Return Nothing
        ' Keeps the directory of the archive file, with its trailing backslash, as the root for
        ' loose texture files.
        Dim BaseTexDir = SkyrimTexturePath.Remove(SkyrimTexturePath.LastIndexOf("\") + 1)
        ' Cuts everything before "textures\", so "data\textures\actors\x" becomes
        ' "textures\actors\x". If "\textures\" is absent, IndexOf gives -1 and Substring(0) keeps
        ' the whole string, and the next line then adds the "textures\" prefix to a bare
        ' "actors\..." path.
        TextureDir = TextureDir.Substring(TextureDir.IndexOf("\textures\") + 1)
        If TextureDir.StartsWith("actors\") Then TextureDir = "textures\" + TextureDir
        Dim FileFullPath As String = BaseTexDir + TextureDir + "\" + TextureFilename
        Dim TextureStream As Stream
        If File.Exists(FileFullPath) Then
            ' Retries the open until it succeeds or the user picks Cancel. On Cancel the VB End
            ' statement stops the whole application, not only this call.
            Do
                Try
                    NPCTexStream.TES5ModStream = File.Open(FileFullPath, FileMode.Open, FileAccess.Read)
                Catch ex As IOException
                    If MessageBox.Show(FileFullPath + vbNewLine + vbNewLine + "Another program has not release this file from use or has not close it after use. You can try again or close the program that is accessing this file.", "File in Use.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Retry Then
                        Continue Do
                    End If
                    End
                End Try
                Exit Do
            Loop
            ' Reads the whole file into a byte array so the file handle can be closed at once
            ' while the returned stream stays usable.
            TextureStream = New MemoryStream(NPCTexStream.ReadBytes(NPCTexStream.TES5ModStream.Length))
            NPCTexStream.TES5ModStream.Close()
            Return TextureStream
        End If
        ' Falls back to the archive file itself and uses the same retry-or-End handling as the
        ' loose file.
        Do
            Try
                NPCTexStream.TES5ModStream = File.Open(SkyrimTexturePath, FileMode.Open, FileAccess.Read)
            Catch ex As IOException
                If MessageBox.Show(SkyrimTexturePath + vbNewLine + vbNewLine + "Another program has not release this file from use or has not close it after use. You can try again or close the program that is accessing this file.", "File in Use.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Retry Then
                    Continue Do
                End If
                End
            End Try
            Exit Do
        Loop
        Dim TextureFolder As clsTES5Mod.clsBSAFolder = Nothing
        Dim TextureBSAFile As clsTES5Mod.clsBSAFile = Nothing
        ' A linear search with exact string equality, so TextureDir must match the archive's
        ' folder path case and separators exactly.
        For i As Integer = 0 To NPCTexturesBSA.Folders.Count - 1
            If NPCTexturesBSA.Folders(i).Path = TextureDir Then
                TextureFolder = NPCTexturesBSA.Folders(i)
                Exit For
            End If
        Next
        ' A missing folder or file shows a message and returns Nothing after closing the archive,
        ' so callers must handle a Nothing stream.
        If TextureFolder Is Nothing Then
            MessageBox.Show("Texture not found!")
            NPCTexStream.TES5ModStream.Close()
            Return Nothing
        End If
        For i As Integer = 0 To TextureFolder.Files.Count - 1
            If TextureFolder.Files(i).FileName = TextureFilename Then
                TextureBSAFile = TextureFolder.Files(i)
                Exit For
            End If
        Next
        If TextureBSAFile Is Nothing Then
            MessageBox.Show("Texture not found!")
            NPCTexStream.TES5ModStream.Close()
            Return Nothing
        End If
        ' The entry at Offset starts with a name read by ReadShortString and then a 4-byte
        ' unsigned value. Size minus 4 bytes are then read and inflated with zlib into the
        ' returned stream.
        NPCTexStream.TES5ModStream.Seek(TextureBSAFile.Offset, SeekOrigin.Begin)
        Dim name = NPCTexStream.ReadShortString
        Dim compressedsize = NPCTexStream.ReadUInteger
        TextureStream = New MemoryStream(ZlibStream.UncompressBuffer(NPCTexStream.ReadBytes(TextureBSAFile.Size - 4)))
        NPCTexStream.TES5ModStream.Close()
        Return TextureStream
    End Function

    ''' <summary>
    ''' Rebuilds Target.Morphs from the three tri sets and the current form controls. Any set that
    ''' is Nothing contributes no morphs. A morph name missing from its set is skipped silently,
    ''' except for the race morph, which shows a message. Morphs are added in this order: race,
    ''' weight, eye, nose and lip presets, then one morph per nonzero slider.
    ''' </summary>
    Public Sub UpdateMorphs(ByRef Target As clsNPCHeadPartStructure, ByVal BaseMorphs As clsTri, ByVal RaceMorphs As clsTri, ByVal FaceMorphs As clsTri)
        ' Clearing first makes each call a full rebuild, so repeated calls never stack morphs.
        Target.Morphs.Clear()
        Dim Morph As clsTriMorphRecord
        If RaceMorphs IsNot Nothing Then
            ' Maps the race to the name of its morph. "DA13AfflictedRace" uses the Breton morph,
            ' and other names lose "Vampire" and "Astrid", so "NordRaceVampire" becomes
            ' "NordRace".
            Dim RaceMorphName As String = cboARace.SelectedItem
            If RaceMorphName = "DA13AfflictedRace" Then
                RaceMorphName = "BretonRace"
            Else
                RaceMorphName = RaceMorphName.Replace("Vampire", "").Replace("Astrid", "")
            End If
            Morph = RaceMorphs.GetMorph(RaceMorphName)
            If Morph IsNot Nothing Then
                Morph.MorphAmount = 1
                Target.Morphs.Add(Morph)
            End If
            ' This message can appear once per head part that has race morphs, because each part
            ' runs this method separately.
            If Morph Is Nothing Then
                MessageBox.Show("No race morphers: " + RaceMorphName)
            End If
        End If
        If BaseMorphs IsNot Nothing Then
            Morph = BaseMorphs.GetMorph("SkinnyMorph")
            If Morph IsNot Nothing Then
                ' Weight is a percentage, so the skinny morph has the opposite strength: weight 30
                ' gives 0.7, weight 100 gives 0, and weight 0 gives full strength 1.
                Morph.MorphAmount = 1 - (nudAWeight.Value / 100)
                Target.Morphs.Add(Morph)
            End If
        End If
        If FaceMorphs IsNot Nothing Then
            ' Index 0 of the eye, nose and lip combos is treated as no preset. Otherwise the
            ' selected item's text is used directly as the morph name.
            If cboAEyes.SelectedIndex > 0 Then
                Morph = FaceMorphs.GetMorph(cboAEyes.SelectedItem)
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = 1
                    Target.Morphs.Add(Morph)
                End If
            End If
            ' Nose preset "NoseType10" is never applied when the face tri is the female chargen
            ' head file. It is still applied for any other face tri.
            If cboANose.SelectedIndex > 0 AndAlso Not (cboANose.SelectedItem = "NoseType10" And FaceMorphs.SourcePath = "actors\character\character assets\femaleheadchargen.tri") Then
                Morph = FaceMorphs.GetMorph(cboANose.SelectedItem)
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = 1
                    Target.Morphs.Add(Morph)
                End If
            End If
            If cboALips.SelectedIndex > 0 Then
                Morph = FaceMorphs.GetMorph(cboALips.SelectedItem)
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = 1
                    Target.Morphs.Add(Morph)
                End If
            End If
            ' The vampire slider only goes one way here: a value of 50 gives VampireMorph at 0.5,
            ' and zero or below adds nothing.
            If tkbAVampire.Value > 0 Then
                Morph = FaceMorphs.GetMorph("VampireMorph")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbAVampire.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            ' Each two-way slider picks one of two opposite morphs by its sign and uses the
            ' absolute value divided by 100. For example, +40 gives NoseShort at 0.4, -40 gives
            ' NoseLong at 0.4, and 0 adds neither.
            If tkbANoseLongShort.Value > 0 Then
                Morph = FaceMorphs.GetMorph("NoseShort")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbANoseLongShort.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbANoseLongShort.Value < 0 Then
                Morph = FaceMorphs.GetMorph("NoseLong")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbANoseLongShort.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            ' A positive value selects the "Down" morph for the nose, jaw, cheeks, eyes, brows,
            ' lips and chin sliders, and a negative value selects the "Up" morph.
            If tkbANoseUpDown.Value > 0 Then
                Morph = FaceMorphs.GetMorph("NoseDown")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbANoseUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbANoseUpDown.Value < 0 Then
                Morph = FaceMorphs.GetMorph("NoseUp")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbANoseUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAJawUpDown.Value > 0 Then
                Morph = FaceMorphs.GetMorph("JawDown")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbAJawUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAJawUpDown.Value < 0 Then
                Morph = FaceMorphs.GetMorph("JawUp")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbAJawUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAJawNarrowWide.Value > 0 Then
                Morph = FaceMorphs.GetMorph("JawWide")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbAJawNarrowWide.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAJawNarrowWide.Value < 0 Then
                Morph = FaceMorphs.GetMorph("JawNarrow")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbAJawNarrowWide.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAJawForwardBack.Value > 0 Then
                Morph = FaceMorphs.GetMorph("JawBack")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbAJawForwardBack.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAJawForwardBack.Value < 0 Then
                Morph = FaceMorphs.GetMorph("JawForward")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbAJawForwardBack.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbACheeksUpDown.Value > 0 Then
                Morph = FaceMorphs.GetMorph("CheeksDown")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbACheeksUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbACheeksUpDown.Value < 0 Then
                Morph = FaceMorphs.GetMorph("CheeksUp")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbACheeksUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbACheeksInOut.Value > 0 Then
                Morph = FaceMorphs.GetMorph("CheeksOut")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbACheeksInOut.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbACheeksInOut.Value < 0 Then
                Morph = FaceMorphs.GetMorph("CheeksIn")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbACheeksInOut.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAEyesUpDown.Value > 0 Then
                Morph = FaceMorphs.GetMorph("EyesMoveDown")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbAEyesUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAEyesUpDown.Value < 0 Then
                Morph = FaceMorphs.GetMorph("EyesMoveUp")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbAEyesUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAEyesInOut.Value > 0 Then
                Morph = FaceMorphs.GetMorph("EyesMoveOut")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbAEyesInOut.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAEyesInOut.Value < 0 Then
                Morph = FaceMorphs.GetMorph("EyesMoveIn")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbAEyesInOut.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbABrowsUpDown.Value > 0 Then
                Morph = FaceMorphs.GetMorph("BrowDown")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbABrowsUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbABrowsUpDown.Value < 0 Then
                Morph = FaceMorphs.GetMorph("BrowUp")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbABrowsUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbABrowsInOut.Value > 0 Then
                Morph = FaceMorphs.GetMorph("BrowOut")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbABrowsInOut.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbABrowsInOut.Value < 0 Then
                Morph = FaceMorphs.GetMorph("BrowIn")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbABrowsInOut.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbABrowsForwardBack.Value > 0 Then
                Morph = FaceMorphs.GetMorph("BrowBack")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbABrowsForwardBack.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbABrowsForwardBack.Value < 0 Then
                Morph = FaceMorphs.GetMorph("BrowForward")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbABrowsForwardBack.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If

            If tkbALipsUpDown.Value > 0 Then
                Morph = FaceMorphs.GetMorph("LipMoveDown")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbALipsUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbALipsUpDown.Value < 0 Then
                Morph = FaceMorphs.GetMorph("LipMoveUp")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbALipsUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbALipsInOut.Value > 0 Then
                Morph = FaceMorphs.GetMorph("LipMoveOut")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbALipsInOut.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbALipsInOut.Value < 0 Then
                Morph = FaceMorphs.GetMorph("LipMoveIn")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbALipsInOut.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If

            ' Here the positive side is the thin chin and the negative side the wide chin, the
            ' reverse of the slider name's word order.
            If tkbAChinWideThin.Value > 0 Then
                Morph = FaceMorphs.GetMorph("ChinThin")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbAChinWideThin.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAChinWideThin.Value < 0 Then
                Morph = FaceMorphs.GetMorph("ChinWide")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbAChinWideThin.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAChinUpDown.Value > 0 Then
                Morph = FaceMorphs.GetMorph("ChinMoveDown")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbAChinUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAChinUpDown.Value < 0 Then
                Morph = FaceMorphs.GetMorph("ChinMoveUp")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbAChinUpDown.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If

            ' A positive value applies Underbite and a negative value applies Overbite.
            If tkbAOverbiteUnderbite.Value > 0 Then
                Morph = FaceMorphs.GetMorph("Underbite")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbAOverbiteUnderbite.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAOverbiteUnderbite.Value < 0 Then
                Morph = FaceMorphs.GetMorph("Overbite")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbAOverbiteUnderbite.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If

            ' A positive value moves the eyes back and a negative value moves them forward, the
            ' same sign rule as the brows' forward/back slider.
            If tkbAEyesForwardBack.Value > 0 Then
                Morph = FaceMorphs.GetMorph("EyesBack")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = tkbAEyesForwardBack.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
            If tkbAEyesForwardBack.Value < 0 Then
                Morph = FaceMorphs.GetMorph("EyesForward")
                If Morph IsNot Nothing Then
                    Morph.MorphAmount = -tkbAEyesForwardBack.Value / 100
                    Target.Morphs.Add(Morph)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves the part's tri sets from the given HDPT record, stores them on Target, and applies
    ''' the morphs. This overload always reloads and never uses the sets already cached on Target.
    ''' </summary>
    Public Sub UpdateMorphs(ByRef Target As clsNPCHeadPartStructure, ByVal TargetHDPT As clsTES5Mod.clsHDPT, Optional ByVal External As Boolean = False)
        Dim BaseMorphs As clsTri = Nothing
        Dim RaceMorphs As clsTri = Nothing
        Dim FaceMorphs As clsTri = Nothing
        ' TriTypes and TriPaths are paired by index. Type 0 fills the race set, 1 the base set and
        ' 2 the face set. If a type appears twice, the later path overwrites the earlier one.
        For i As Integer = 0 To TargetHDPT.TriTypes.Count - 1
            Select Case TargetHDPT.TriTypes(i)
                Case 0
                    If External Then
                        ' External parts are read from the installed game's data\meshes folder
                        ' rather than through GetTri. A missing file leaves that set as Nothing.
                        Dim TriPath = SkyrimInstalledPath + "data\meshes\" + TargetHDPT.TriPaths(i).ToLower
                        Dim Tri As New clsTri
                        If Not File.Exists(TriPath) Then Continue For
                        RaceMorphs = Tri.GetTri(TriPath)
                    Else
                        RaceMorphs = GetTri(TargetHDPT.TriPaths(i).ToLower)
                    End If
                Case 1
                    If External Then
                        Dim TriPath = SkyrimInstalledPath + "data\meshes\" + TargetHDPT.TriPaths(i).ToLower
                        Dim Tri As New clsTri
                        If Not File.Exists(TriPath) Then Continue For
                        BaseMorphs = Tri.GetTri(TriPath)
                    Else
                        BaseMorphs = GetTri(TargetHDPT.TriPaths(i).ToLower)
                    End If
                Case 2
                    If External Then
                        Dim TriPath = SkyrimInstalledPath + "data\meshes\" + TargetHDPT.TriPaths(i).ToLower
                        Dim Tri As New clsTri
                        ' Skipping the load when the file is missing has the same effect as the
                        ' Continue For used for types 0 and 1.
                        If File.Exists(TriPath) Then
                            FaceMorphs = Tri.GetTri(TriPath)
                        End If
                    Else
                        FaceMorphs = GetTri(TargetHDPT.TriPaths(i).ToLower)
                    End If
            End Select
        Next
        ' Caching the sets on Target lets the Target-only overload reuse them without reading the
        ' tri files again.
        Target.BaseMorphs = BaseMorphs
        Target.RaceMorphs = RaceMorphs
        Target.FaceMorphs = FaceMorphs
        UpdateMorphs(Target, BaseMorphs, RaceMorphs, FaceMorphs)
    End Sub

    ''' <summary>
    ''' Applies morphs to a part, loading its tri sets from the HDPT record that has the part's name
    ''' only when no base set is cached yet.
    ''' </summary>
    Public Sub UpdateMorphs(ByRef Target As clsNPCHeadPartStructure, Optional ByVal External As Boolean = False)
        Dim BaseMorphs As clsTri = Nothing
        Dim RaceMorphs As clsTri = Nothing
        Dim FaceMorphs As clsTri = Nothing
        ' The cache test checks only BaseMorphs. A part whose record has no type 1 tri therefore
        ' reloads all three sets on every call.
        If Target.BaseMorphs Is Nothing Then
            Dim HDPT = HDPTs.GetHDPT(Target.Name)
            For i As Integer = 0 To HDPT.TriTypes.Count - 1
                Select Case HDPT.TriTypes(i)
                    Case 0
                        If External Then
                            Dim TriPath = SkyrimInstalledPath + "data\meshes\" + HDPT.TriPaths(i).ToLower
                            Dim Tri As New clsTri
                            If Not File.Exists(TriPath) Then Continue For
                            RaceMorphs = Tri.GetTri(TriPath)
                        Else
                            RaceMorphs = GetTri(HDPT.TriPaths(i).ToLower)
                        End If
                    Case 1
                        If External Then
                            Dim TriPath = SkyrimInstalledPath + "data\meshes\" + HDPT.TriPaths(i).ToLower
                            Dim Tri As New clsTri
                            If Not File.Exists(TriPath) Then Continue For
                            BaseMorphs = Tri.GetTri(TriPath)
                        Else
                            BaseMorphs = GetTri(HDPT.TriPaths(i).ToLower)
                        End If
                    Case 2
                        If External Then
                            Dim TriPath = SkyrimInstalledPath + "data\meshes\" + HDPT.TriPaths(i).ToLower
                            Dim Tri As New clsTri
                            If File.Exists(TriPath) Then
                                FaceMorphs = Tri.GetTri(TriPath)
                            End If
                        Else
                            FaceMorphs = GetTri(HDPT.TriPaths(i).ToLower)
                        End If
                End Select
            Next
            Target.BaseMorphs = BaseMorphs
            Target.RaceMorphs = RaceMorphs
            Target.FaceMorphs = FaceMorphs
        Else
            ' Reuses the sets from an earlier load, so changes to the tri files on disk are not
            ' seen after the first load.
            BaseMorphs = Target.BaseMorphs
            RaceMorphs = Target.RaceMorphs
            FaceMorphs = Target.FaceMorphs
        End If
        UpdateMorphs(Target, BaseMorphs, RaceMorphs, FaceMorphs)
    End Sub

    ''' <summary>
    ''' Reapplies the form controls to every part of the current preview model. It does nothing when
    ''' there is no model.
    ''' </summary>
    Public Sub UpdateMorphs()
        If gdcPreviewPanel.CurrentModel Is Nothing Then Exit Sub
        If gdcPreviewPanel.CurrentModel.ModelStructure.HeadStructure IsNot Nothing Then
            UpdateMorphs(gdcPreviewPanel.CurrentModel.ModelStructure.HeadStructure)
        End If
        If gdcPreviewPanel.CurrentModel.ModelStructure.MouthStructure IsNot Nothing Then
            UpdateMorphs(gdcPreviewPanel.CurrentModel.ModelStructure.MouthStructure)
        End If
        For i As Integer = 0 To gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure.Count - 1
            ' Hair and facial hair pass the model's External flags so their tri files come from
            ' the installed data folder. The other parts always use the default False.
            UpdateMorphs(gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure(i), gdcPreviewPanel.CurrentModel.ModelStructure.HairExternal)
        Next
        For i As Integer = 0 To gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairPartsStructure.Count - 1
            UpdateMorphs(gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairPartsStructure(i), gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairExternal)
        Next
        For i As Integer = 0 To gdcPreviewPanel.CurrentModel.ModelStructure.EyesPartsStructure.Count - 1
            UpdateMorphs(gdcPreviewPanel.CurrentModel.ModelStructure.EyesPartsStructure(i))
        Next
        For i As Integer = 0 To gdcPreviewPanel.CurrentModel.ModelStructure.BrowsPartsStructure.Count - 1
            UpdateMorphs(gdcPreviewPanel.CurrentModel.ModelStructure.BrowsPartsStructure(i))
        Next
        For i As Integer = 0 To gdcPreviewPanel.CurrentModel.ModelStructure.MarksPartsStructure.Count - 1
            UpdateMorphs(gdcPreviewPanel.CurrentModel.ModelStructure.MarksPartsStructure(i))
        Next
    End Sub

    ''' <summary>
    ''' Shows the NPC's head. A ready face mesh for NPCFormID in the face mesh folder is used if
    ''' there is one. Otherwise an editable race has its head rebuilt from parts, and any other race
    ''' clears the preview.
    ''' </summary>
    Public Sub UpdateHead(ByVal NPCFormID As UInteger, Optional ByVal IgnoreFaceSkin As Boolean = False)
        ' The form ID is written as eight lowercase hex digits, so 0x1A694 becomes "0001a694.nif".
        Dim NPCFilename = Format(NPCFormID, "x8") + ".nif"
        If NPCFaceMeshFolder.Contains(NPCFilename) Then
            If IgnoreFaceSkin Then
                ' IgnoreFaceSkin keeps texture slot 6 of the current head, so it needs an existing
                ' model with a head structure.
                gdcPreviewPanel.CurrentModel = New clsSkyrimModel(GetNPCNif(NPCFilename).HeadStructure, gdcPreviewPanel, gdcPreviewPanel.CurrentModel.ModelStructure.HeadStructure.ShaderTexture.Textures(6))
            Else
                gdcPreviewPanel.CurrentModel = New clsSkyrimModel(GetNPCNif(NPCFilename).HeadStructure, gdcPreviewPanel, "")
            End If
        Else
            If IsAppearanceEditableRace(cboARace.SelectedItem) Then
                ' This looks up the current record's own ID, which can differ from NPCFormID. Only
                ' when that mesh exists is the current head's slot 6 texture carried into the
                ' rebuilt head.
                NPCFilename = Format(CurrentNPCRecord.ID, "x8") + ".nif"
                If NPCFaceMeshFolder.Contains(NPCFilename) Then
                    UpdateHeadStructure(gdcPreviewPanel.CurrentModel.ModelStructure.HeadStructure.ShaderTexture.Textures(6))
                Else
                    UpdateHeadStructure(Nothing)
                End If
                ' Each part is rebuilt after the head structure it attaches to. UpdateAll then
                ' runs once so the preview refreshes after every part is in place.
                UpdateHairStructure()
                UpdateFacialHairStructure()
                UpdateEyesColorStructure()
                UpdateMarksStructure()
                UpdateBrowsStructure()
                UpdateComplexionStructure()
                UpdateHairColorStructure()
                gdcPreviewPanel.CurrentModel.UpdateAll()
            Else
                ' The preview is cleared for races that cannot be edited, so later calls that read
                ' CurrentModel must check for Nothing.
                gdcPreviewPanel.CurrentModel = Nothing
            End If
        End If
    End Sub

    Public Sub UpdateHeadExternal()
        Dim NPCNifFile As String
        ' The face mesh path is built from the installed game folder and the current record's ID
        ' in the same eight-digit hex form used by UpdateHead.
        NPCNifFile = SkyrimInstalledPath + "Data\meshes\actors\character\facegendata\facegeom\skyrim.esm\" + Format(CurrentNPCRecord.ID, "x8") + ".nif"
        If File.Exists(NPCNifFile) Then
            Dim nif As New clsNifFile
            ' If the mesh file exists, the head comes straight from it with an empty texture
            ' argument, and no part structures are rebuilt.
            gdcPreviewPanel.CurrentModel = New clsSkyrimModel(nif.GetNif(NPCNifFile, True).HeadStructure, gdcPreviewPanel, "")
        Else
            If IsAppearanceEditableRace(cboARace.SelectedItem) Then
                MessageBox.Show("Cannot find " + SkyrimInstalledPath + "Data\meshes\actors\character\facegendata\facegeom\skyrim.esm\" + Format(CurrentNPCRecord.ID, "x8") + ".nif" + vbNewLine + vbNewLine + "Using default mesh settings instead.")
            End If
            ' Falls back to the default mesh, keeping its slot 6 texture if the archive has one.
            ' Every race is rebuilt here, and the message appears only for editable races.
            UpdateHeadStructure(GetNPCNif(CurrentNPCRecord.ID)?.HeadStructure.HeadStructure.ShaderTexture.Textures(6))
            ' The order of these rebuild steps matches UpdateHead's, so parts are attached to the
            ' head before UpdateAll refreshes the preview.
            UpdateHairStructure()
            UpdateFacialHairStructure()
            UpdateEyesColorStructure()
            UpdateMarksStructure()
            UpdateBrowsStructure()
            UpdateComplexionStructure()
            UpdateHairColorStructure()
            gdcPreviewPanel.CurrentModel.UpdateAll()
        End If
        ' The hair-fix list always starts with "--NONE--" at index 0, followed by the hair parts
        ' whose customization bit is set.
        cboAHairFixPart.Items.Clear()
        cboAHairFixPart.Items.Add("--NONE--")
        ' The first four bytes of CurrentNPCCustomizations are read as one flag word, so the array
        ' must hold at least four bytes. CurrentModel must also be set by this point.
        Dim CustomizationFlags As UInt32 = BitConverter.ToUInt32(CurrentNPCCustomizations, 0)
        For i As Integer = 0 To gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure.Count - 1
            ' Hair part i is flagged by bit 7+i. Part 0 tests 2^7 = 128 and part 1 tests 256. A
            ' flagged part is marked External so its later morph loads come from the installed
            ' data folder.
            If CustomizationFlags And 2 ^ (7 + i) Then
                gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure(i).External = True
                cboAHairFixPart.Items.Add(gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure(i).Name)
            End If
        Next
        ' The first flagged hair part is selected when there is one. Otherwise "--NONE--" stays
        ' selected.
        If cboAHairFixPart.Items.Count > 1 Then cboAHairFixPart.SelectedIndex = 1 Else cboAHairFixPart.SelectedIndex = 0
    End Sub

End Class

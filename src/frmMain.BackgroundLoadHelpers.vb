' Loads the editor's data in three chained background steps, then sets up the interface. When the
' records have been read, the first completion handler stores them, opens the meshes archive and
' starts the meshes worker. That worker's completion handler opens the textures archive and starts
' the textures worker, whose completion fills the NPC list and hides the loading panel. Each
' worker receives a clsTES5ModFile whose stream was opened on the UI thread and passes it back in
' its result array, so the matching completion handler can close that stream. The helpers below
' show tooltip balloons, start and stop the preview timer, and detach, reattach or disable the
' appearance controls' event handlers.
Imports Skyrim_NPC_Editor.clsTES5Mod
Imports System.ComponentModel
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "BackgroundWorker - Load ESM, Meshes, and Textures"
#Region "Load ESM File"
    ''' <summary>
    ''' e.UserState is joined to the label text as it stands, so each report replaces the previous
    ''' status rather than adding to it.
    ''' </summary>
    Private Sub bgwLoadESM_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwLoadESM.ProgressChanged
        'Show the progress of loadings as records are being indexed.

        Me.lblLoadStatus.Text = "Indexing " & e.UserState & "... "
    End Sub

    ''' <summary>
    ''' e.Result is read as an object array by position: index 0 is the file object and indexes 1 to
    ''' 13 are the record sets. These indexes must match the order in which the loading worker packs
    ''' its result.
    ''' </summary>
    Private Sub bgwLoadESM_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwLoadESM.RunWorkerCompleted
        '#Run when the thread to load the ESM file is completed.

        '#Close the file stream of the ESM file
        Dim TES5ModFile As clsTES5ModFile = e.Result(0)
        ' The stream is closed before the variable is pointed at a new clsTES5ModFile, because
        ' after that this handler no longer holds a reference to the old stream.
        TES5ModFile.TES5ModStream.Close()

        'Save the loaded records
        Me.NPCs = e.Result(1)
        Me.HDPTs = e.Result(2)
        Me.FACTs = e.Result(3)
        Me.CLFMs = e.Result(4)
        Me.VTYPs = e.Result(5)
        Me.RACEs = e.Result(6)
        Me.ITEMs = e.Result(7)
        Me.PACKs = e.Result(8)
        Me.CLASls = e.Result(9)
        Me.CSTYs = e.Result(10)
        Me.OTFTs = e.Result(11)
        Me.TXSTs = e.Result(12)
        Me.SPELs = e.Result(13)

        '#Open file stream for loading Meshes archives in background
        TES5ModFile = New clsTES5ModFile
        ' The loop repeats only when the user chooses Retry, so it ends either with an open stream
        ' or with the application stopping.
        Do
            Try
                TES5ModFile.TES5ModStream = File.Open(SkyrimMeshPath, FileMode.Open, FileAccess.Read)
            Catch ex As IOException
                ' Retry jumps back to File.Open. Cancel, or closing the box, falls through to End,
                ' which stops the whole process at once instead of returning to the caller.
                If MessageBox.Show(SkyrimMeshPath & vbCrLf & vbCrLf & "Another program has not release this file from use or has not close it after use. You can try again or close the program that is accessing this file.", "File in Use.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1) = DialogResult.Retry Then Continue Do
                End
            End Try
            ' This line is reached only after File.Open succeeds, because each failing attempt
            ' either continues the loop or ends the program.
            Exit Do
        Loop

        lblLoadStatus.Text = "Indexing Meshes... "
        ' The worker starts reading at the stream's current position, which is the start of the
        ' file just opened. The status text is set before the worker starts.
        bgwLoadMeshes.RunWorkerAsync(TES5ModFile)
    End Sub
#End Region
#Region "Load Meshes Archives"
    ''' <summary>
    ''' The archive is read strictly in sequence: the header, then a record for each folder, then
    ''' each folder's name followed by its file records, then one block holding every file name.
    ''' Each read, including a discarded one, moves the stream forward, so removing any of them
    ''' shifts every later field.
    ''' </summary>
    Private Sub bgwLoadMeshes_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwLoadMeshes.DoWork
        '#Run in the background using a separate thread to load meshes lists from the ESM and archives.

        'Set the local variables
        Dim TES5ModFile As clsTES5ModFile = e.Argument
        Dim NPCFaceMeshFolder As New clsBSAFolder
        Dim HDPTMeshFolder As New clsBSAFolder
        Dim Meshes As New clsBSA

        '#Load all folders and files paths from BSA
        '#--------------------------------------------------------------------------------------------------------------------
        TES5ModFile.ReadType() : TES5ModFile.ReadUInteger() : TES5ModFile.ReadUInteger() : TES5ModFile.ReadUInteger()
        ' After the type and three skipped values, the fifth and sixth header values are the
        ' folder count and the file count. The last three values are read only to reach the first
        ' folder record.
        Meshes.FolderCount = TES5ModFile.ReadUInteger() : Meshes.FileCount = TES5ModFile.ReadUInteger() : TES5ModFile.ReadUInteger() : TES5ModFile.ReadUInteger() : TES5ModFile.ReadUInteger()

        ' fdr is used only by the folder-record loop. fld and fil are reused by each later pass.
        Dim fdr, fil, fld As Integer
        'Add the folders and read their data
        For fdr = 0 To CInt(Meshes.FolderCount - 1)
            ' The folder hash is read and thrown away only to move past it.
            Meshes.Folders.Add(New clsBSAFolder) : TES5ModFile.ReadULong() 'hashCRC64
            ' The file count stored here sets how many file records and file names are read for
            ' this folder in the later passes.
            Meshes.Folders.Last.FileCount = TES5ModFile.ReadUInteger() 'fileCount
            ' The folder offset is stored, but nothing in these handlers reads it.
            Meshes.Folders.Last.Offset = TES5ModFile.ReadUInteger() 'Offset
        Next

        'Read and save the path for each folders
        For fld = 0 To CInt(Meshes.FolderCount - 1)
            ' The byte before each folder name is read so that the following string read begins at
            ' the name itself.
            Dim NameLength As Byte = TES5ModFile.ReadByte()
            Meshes.Folders(fld).Path = TES5ModFile.ReadZString()

            ' A folder's file records come straight after its name, so records are added to the
            ' folder whose name was just read.
            For fil = 0 To CInt(Meshes.Folders(fld).FileCount - 1)
                TES5ModFile.ReadULong() 'hashCRC64
                Meshes.Folders(fld).Files.Add(New clsBSAFile)
                Meshes.Folders(fld).Files.Last.Size = TES5ModFile.ReadUInteger() 'Size
                Meshes.Folders(fld).Files.Last.Offset = TES5ModFile.ReadUInteger() 'Offset
            Next
        Next

        ' File names are stored as one block in the same folder and file order, so each name is
        ' matched to its file record only by position.
        For fld = 0 To CInt(Meshes.FolderCount - 1)
            For fil = 0 To CInt(Meshes.Folders(fld).FileCount - 1)
                Meshes.Folders(fld).Files(fil).FileName = TES5ModFile.ReadZString()
            Next
        Next
        '#--------------------------------------------------------------------------------------------------------------------

        'Split the folder paths to findout what head part and NPC Face meshes are available
        For fld = CInt(Meshes.FolderCount - 1) To 0 Step -1 'For each folders ...
            'Extract the path from where Character Assets reside
            If Meshes.Folders(fld).Path.Contains("meshes\actors\character\character assets") = True Then
                'Get the folder names
                Dim dataName As String = Meshes.Folders(fld).Path.Substring(7) & "\"
                ' dataName drops the first 7 characters and adds a backslash. For example, a
                ' folder "meshes\actors\character\character assets\hair" gives
                ' "actors\character\character assets\hair\", and a file "hair01.nif" in it becomes
                ' "actors\character\character assets\hair\hair01.nif". The Contains test is
                ' case-sensitive and matches the text anywhere in the path.
                For fil = 0 To CInt(Meshes.Folders(fld).FileCount - 1) 'For each file residing inside the folder ...
                    'Create files used for 3D renderer
                    HDPTMeshFolder.Files.Add(Meshes.Folders(fld).Files(fil)) : HDPTMeshFolder.Files.Last.FileName = dataName & HDPTMeshFolder.Files.Last.FileName
                Next
            End If
            'Extract the facegeom for each NPCs
            If Meshes.Folders(fld).Path = "meshes\actors\character\facegendata\facegeom\skyrim.esm" Then NPCFaceMeshFolder = Meshes.Folders(fld)
        Next
        ' Sorting with CompareFilenames makes the list's order independent of the order in which
        ' the archive listed its folders.
        HDPTMeshFolder.Files.Sort(AddressOf CompareFilenames)

        ' The three slots here must match indexes 0 to 2 read in bgwLoadMeshes_RunWorkerCompleted.
        ' If no folder has the exact face-geometry path, slot 1 holds the empty folder created at
        ' the start. Because the loop runs from the last folder to the first, the lowest-index
        ' match is the one kept if several paths match.
        e.Result = New Object() {TES5ModFile, NPCFaceMeshFolder, HDPTMeshFolder}
    End Sub

    ''' <summary>
    ''' This handler runs the same close, store, reopen and start sequence as the first completion
    ''' handler, moving the chain on to the textures archive.
    ''' </summary>
    Private Sub bgwLoadMeshes_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwLoadMeshes.RunWorkerCompleted
        '#Run when the background worker to used for reading the Meshes Archives.

        '#Save all archives data
        '#--------------------------------------------------------------------------------------------------------------------
        'Close the file stream of the Meshes archives
        Dim TES5ModFile As clsTES5ModFile = e.Result(0)
        ' The meshes stream must be closed here, because the same object is given a new stream a
        ' few lines later.
        TES5ModFile.TES5ModStream.Close()

        ' Both folders are stored on the form before the textures stage begins.
        Me.NPCFaceMeshFolder = e.Result(1)
        Me.HDPTMeshFolder = e.Result(2)

        'Open file stream for loading Textures archives
        Do
            Try
                ' The clsTES5ModFile object used for meshes is reused, and only its stream is
                ' replaced with one on the textures archive.
                TES5ModFile.TES5ModStream = File.Open(SkyrimTexturePath, FileMode.Open, FileAccess.Read)
            Catch ex As IOException
                ' This is the same Retry or End choice as for the meshes archive. Cancel stops the
                ' program without loading textures.
                If MessageBox.Show(SkyrimTexturePath & vbCrLf & vbCrLf & "Another program has not release this file from use or has not close it after use. You can try again or close the program that is accessing this file.", "File in Use.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1) = DialogResult.Retry Then Continue Do
                End
            End Try
            ' The loop is left only after the textures archive has opened.
            Exit Do
        Loop

        lblLoadStatus.Text = "Indexing Textures... "
        ' bgwLoadTextures_RunWorkerCompleted finishes the chain, so the loading panel stays
        ' visible until this worker is done.
        bgwLoadTextures.RunWorkerAsync(TES5ModFile)
    End Sub
#End Region
#Region "Load Texture Archives"
    ''' <summary>
    ''' The header, folder records, names and file-name block are parsed exactly as in the meshes
    ''' worker. Only folders whose path contains the character texture path are kept.
    ''' </summary>
    Private Sub bgwLoadTextures_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwLoadTextures.DoWork
        '#Run in the background using a separate thread to load textures lists from the ESM and archives.

        'Set the local variables
        Dim TES5ModFile As clsTES5ModFile = e.Argument
        ' Textures is returned whole. After filtering, its folder list holds only the kept
        ' folders.
        Dim Textures As New clsBSA

        '#Load all folders or file paths from Textures
        '#--------------------------------------------------------------------------------------------------------------------
        TES5ModFile.ReadType() : TES5ModFile.ReadUInteger() : TES5ModFile.ReadUInteger() : TES5ModFile.ReadUInteger()
        ' The reads follow the same header layout as the meshes archive: the fifth and sixth
        ' values are the counts, and the others are skipped.
        Textures.FolderCount = TES5ModFile.ReadUInteger() : Textures.FileCount = TES5ModFile.ReadUInteger() : TES5ModFile.ReadUInteger() : TES5ModFile.ReadUInteger() : TES5ModFile.ReadUInteger()

        Dim fdr, fil, fld As Integer
        'Add the folders and read their data
        For fdr = 0 To CInt(Textures.FolderCount - 1)
            Textures.Folders.Add(New clsBSAFolder) : TES5ModFile.ReadULong() 'hashCRC64
            Textures.Folders.Last.FileCount = TES5ModFile.ReadUInteger() 'fileCount
            Textures.Folders.Last.Offset = TES5ModFile.ReadUInteger() 'Offset
        Next

        'Read and save the path for each folders
        For fld = 0 To CInt(Textures.FolderCount - 1)
            ' As with meshes, the byte before each name is consumed so that the string read starts
            ' at the name.
            Dim NameLength As Byte = TES5ModFile.ReadByte()
            Textures.Folders(fld).Path = TES5ModFile.ReadZString()

            For fil = 0 To CInt(Textures.Folders(fld).FileCount - 1)
                TES5ModFile.ReadULong() 'hashCRC64
                Textures.Folders(fld).Files.Add(New clsBSAFile)
                Textures.Folders(fld).Files.Last.Size = TES5ModFile.ReadUInteger() 'Size
                Textures.Folders(fld).Files.Last.Offset = TES5ModFile.ReadUInteger() 'Offset
            Next
        Next

        For fld = 0 To CInt(Textures.FolderCount - 1)
            For fil = 0 To CInt(Textures.Folders(fld).FileCount - 1)
                ' Names are assigned by position within the file-name block, in the same folder
                ' and file order as the records.
                Textures.Folders(fld).Files(fil).FileName = TES5ModFile.ReadZString()
            Next
        Next
        '#--------------------------------------------------------------------------------------------------------------------

        'Remove folders not from character textures
        For fld = CInt(Textures.FolderCount - 1) To 0 Step -1
            ' Going from the last index to the first lets folders be removed without moving the
            ' indexes still to be checked. For example, "textures\actors\character\female" is kept
            ' and "textures\armor\iron" is removed. Textures.FolderCount still holds the archive's
            ' full count afterwards, not the number of folders kept.
            If Textures.Folders(fld).Path.Contains("textures\actors\character") = False Then Textures.Folders.Remove(Textures.Folders(fld))
        Next

        ' The two slots here match indexes 0 and 1 read in bgwLoadTextures_RunWorkerCompleted.
        e.Result = New Object() {TES5ModFile, Textures}
    End Sub

    ''' <summary>
    ''' This is the last link of the chain. It runs only after the record, mesh and texture data
    ''' have all been stored on the form.
    ''' </summary>
    Private Sub bgwLoadTextures_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwLoadTextures.RunWorkerCompleted
        '#Run when the background worker to used for reading the Texture Archives.

        '#Save all archives data
        '#-----------------

        'Close the file stream of the Textures archives
        Dim TES5ModFile As clsTES5ModFile = e.Result(0)
        ' This closes the last archive stream the chain opened.
        TES5ModFile.TES5ModStream.Close()

        'Save the data
        Me.NPCTexturesBSA = e.Result(1)

        'Clear the loading status
        lblLoadStatus.Text = ""

        '#Re-enable stuff
        PopulateNPCsFromCode()
        ' Both population calls run only after every set of records and archive data has been
        ' stored on the form.
        PopulateStaticInputUIs()

        'Display the interface
        If cboNPCs.Items.Count > 0 Then cboNPCs.SelectedIndex = 0
        ' The first NPC is selected before the loading panel is hidden. If the list is empty, no
        ' NPC is selected and the panel is still hidden.
        flpLoading.Hide() : cboNPCs.Focus()
    End Sub
#End Region
#End Region

#Region "Helper Methods"
#Region " Appearance Controls"
    ''' <summary>
    ''' The balloon is first shown with empty text for 0 milliseconds and then with the message for
    ''' Duration milliseconds. Target is late-bound and must be a control or window at run time.
    ''' Duration is converted to Integer, so a value above Integer.MaxValue fails when converted.
    ''' </summary>
    Private Sub ShowErrorBalloon(ByVal Message As String, ByVal Target As Object, ByVal Duration As UInt32)
        '#Function: Show the tooltip balloon for error messages

        ttpEntryError.Show("", Target, 0) : ttpEntryError.Show(Message, Target, Duration)
    End Sub

    ''' <summary>
    ''' This uses the same two-step Show as ShowErrorBalloon, but on the help tooltip instead of the
    ''' error tooltip.
    ''' </summary>
    Private Sub ShowHelpBalloon(ByVal Message As String, ByVal Target As Object, ByVal Duration As UInt32)
        '#Function: Show the tooltip balloon

        ttpHelp.Show("", Target, 0) : ttpHelp.Show(Message, Target, Duration)
    End Sub

    ''' <summary>
    ''' The placeholder picture is hidden before the redraw timer starts.
    ''' </summary>
    Private Sub ShowPreview()
        'Enable preview of render
        picNoPreview.Hide() : timPreviewDraw.Start()
    End Sub

    ''' <summary>
    ''' The timer is stopped first, so no redraw tick runs while the placeholder is being shown.
    ''' </summary>
    Private Sub HidePreview()
        'disable preview of render
        timPreviewDraw.Stop() : picNoPreview.Show()
    End Sub

    ''' <summary>
    ''' Detaching the handlers lets code set these controls without each change running its handler.
    ''' In .NET, RemoveHandler on a handler that is not attached does nothing, but AddHandler
    ''' attaches a handler a second time if it is already attached. Each call here should therefore
    ''' be matched by exactly one call to EnableAppearanceControlsEvents.
    ''' </summary>
    Private Sub DisableAppearanceControlsEvents()
        '#Function: Disable events for appearance control

        RemoveHandler cboARace.SelectedIndexChanged, AddressOf cboARace_SelectedIndexChanged
        RemoveHandler cboAGender.SelectedIndexChanged, AddressOf cboAGender_SelectedIndexChanged
        RemoveHandler nudAWeight.ValueChanged, AddressOf nudAWeight_ValueChanged

        RemoveHandler cboAHead.SelectedIndexChanged, AddressOf cboAHead_SelectedIndexChanged
        RemoveHandler cboAComplexion.SelectedIndexChanged, AddressOf cboAComplexion_SelectedIndexChanged
        RemoveHandler cboAMarks.SelectedIndexChanged, AddressOf cboAMarks_SelectedIndexChanged
        RemoveHandler tkbAVampire.Scroll, AddressOf tkbAVampire_Scroll

        RemoveHandler chkAHairE.CheckedChanged, AddressOf chkAHairE_CheckedChanged
        RemoveHandler chkAHairColorE.CheckedChanged, AddressOf chkAHairColorE_CheckedChanged
        RemoveHandler chkAFacialHairE.CheckedChanged, AddressOf chkAFacialHairE_CheckedChanged
        RemoveHandler cboAHair.SelectedIndexChanged, AddressOf cboAHair_SelectedIndexChanged
        RemoveHandler cboAHairColor.SelectedIndexChanged, AddressOf cboAHairColor_SelectedIndexChanged
        ' The red, green and blue trackbars share tkbColor_Scroll, so detaching one of them leaves
        ' the handler on the other two.
        RemoveHandler tkbARed.Scroll, AddressOf tkbColor_Scroll
        RemoveHandler tkbAGreen.Scroll, AddressOf tkbColor_Scroll
        RemoveHandler tkbABlue.Scroll, AddressOf tkbColor_Scroll
        RemoveHandler cboAFacialHair.SelectedIndexChanged, AddressOf cboAFacialHair_SelectedIndexChanged

        RemoveHandler cboAEyes.SelectedIndexChanged, AddressOf cboAEyes_SelectedIndexChanged
        RemoveHandler cboAEyesColor.SelectedIndexChanged, AddressOf cboAEyesColor_SelectedIndexChanged
        RemoveHandler tkbAEyesUpDown.Scroll, AddressOf tkbAEyesUpDown_Scroll
        RemoveHandler tkbAEyesInOut.Scroll, AddressOf tkbAEyesInOut_Scroll
        RemoveHandler tkbAEyesForwardBack.Scroll, AddressOf tkbAEyesForwardBack_Scroll
        RemoveHandler cboABrows.SelectedIndexChanged, AddressOf cboABrows_SelectedIndexChanged
        RemoveHandler tkbABrowsUpDown.Scroll, AddressOf tkbABrowsUpDown_Scroll
        RemoveHandler tkbABrowsInOut.Scroll, AddressOf tkbABrowsInOut_Scroll
        RemoveHandler tkbABrowsForwardBack.Scroll, AddressOf tkbABrowsForwardBack_Scroll
        RemoveHandler cboALips.SelectedIndexChanged, AddressOf cboALips_SelectedIndexChanged
        RemoveHandler tkbALipsUpDown.Scroll, AddressOf tkbALipsUpDown_Scroll
        RemoveHandler tkbALipsInOut.Scroll, AddressOf tkbALipsInOut_Scroll
        RemoveHandler tkbACheeksUpDown.Scroll, AddressOf tkbACheeksUpDown_Scroll
        RemoveHandler tkbACheeksInOut.Scroll, AddressOf tkbACheeksInOut_Scroll

        RemoveHandler cboANose.SelectedIndexChanged, AddressOf cboANose_SelectedIndexChanged
        RemoveHandler tkbANoseUpDown.Scroll, AddressOf tkbANoseUpDown_Scroll
        RemoveHandler tkbANoseLongShort.Scroll, AddressOf tkbANoseLongShort_Scroll
        RemoveHandler tkbAChinUpDown.Scroll, AddressOf tkbAChinUpDown_Scroll
        RemoveHandler tkbAChinWideThin.Scroll, AddressOf tkbAChinWideThin_Scroll
        RemoveHandler tkbAOverbiteUnderbite.Scroll, AddressOf tkbAOverbiteUnderbite_Scroll
        RemoveHandler tkbAJawUpDown.Scroll, AddressOf tkbAJawUpDown_Scroll
        RemoveHandler tkbAJawNarrowWide.Scroll, AddressOf tkbAJawNarrowWide_Scroll
        RemoveHandler tkbAJawForwardBack.Scroll, AddressOf tkbAJawForwardBack_Scroll
    End Sub

    ''' <summary>
    ''' This must attach exactly the set that DisableAppearanceControlsEvents detaches, or a control
    ''' ends up with no handler or with two.
    ''' </summary>
    Private Sub EnableAppearanceControlsEvents()
        '#Function: Enable events for appearance control

        AddHandler cboARace.SelectedIndexChanged, AddressOf cboARace_SelectedIndexChanged
        AddHandler cboAGender.SelectedIndexChanged, AddressOf cboAGender_SelectedIndexChanged
        AddHandler nudAWeight.ValueChanged, AddressOf nudAWeight_ValueChanged

        AddHandler cboAHead.SelectedIndexChanged, AddressOf cboAHead_SelectedIndexChanged
        AddHandler cboAComplexion.SelectedIndexChanged, AddressOf cboAComplexion_SelectedIndexChanged
        AddHandler cboAMarks.SelectedIndexChanged, AddressOf cboAMarks_SelectedIndexChanged
        AddHandler tkbAVampire.Scroll, AddressOf tkbAVampire_Scroll

        AddHandler chkAHairE.CheckedChanged, AddressOf chkAHairE_CheckedChanged
        AddHandler chkAHairColorE.CheckedChanged, AddressOf chkAHairColorE_CheckedChanged
        AddHandler chkAFacialHairE.CheckedChanged, AddressOf chkAFacialHairE_CheckedChanged
        AddHandler cboAHair.SelectedIndexChanged, AddressOf cboAHair_SelectedIndexChanged
        AddHandler cboAHairColor.SelectedIndexChanged, AddressOf cboAHairColor_SelectedIndexChanged
        AddHandler tkbARed.Scroll, AddressOf tkbColor_Scroll
        AddHandler tkbAGreen.Scroll, AddressOf tkbColor_Scroll
        AddHandler tkbABlue.Scroll, AddressOf tkbColor_Scroll
        AddHandler cboAFacialHair.SelectedIndexChanged, AddressOf cboAFacialHair_SelectedIndexChanged

        AddHandler cboAEyes.SelectedIndexChanged, AddressOf cboAEyes_SelectedIndexChanged
        AddHandler cboAEyesColor.SelectedIndexChanged, AddressOf cboAEyesColor_SelectedIndexChanged
        AddHandler tkbAEyesUpDown.Scroll, AddressOf tkbAEyesUpDown_Scroll
        AddHandler tkbAEyesInOut.Scroll, AddressOf tkbAEyesInOut_Scroll
        AddHandler tkbAEyesForwardBack.Scroll, AddressOf tkbAEyesForwardBack_Scroll
        AddHandler cboABrows.SelectedIndexChanged, AddressOf cboABrows_SelectedIndexChanged
        AddHandler tkbABrowsUpDown.Scroll, AddressOf tkbABrowsUpDown_Scroll
        AddHandler tkbABrowsInOut.Scroll, AddressOf tkbABrowsInOut_Scroll
        AddHandler tkbABrowsForwardBack.Scroll, AddressOf tkbABrowsForwardBack_Scroll
        AddHandler cboALips.SelectedIndexChanged, AddressOf cboALips_SelectedIndexChanged
        AddHandler tkbALipsUpDown.Scroll, AddressOf tkbALipsUpDown_Scroll
        AddHandler tkbALipsInOut.Scroll, AddressOf tkbALipsInOut_Scroll
        AddHandler tkbACheeksUpDown.Scroll, AddressOf tkbACheeksUpDown_Scroll
        AddHandler tkbACheeksInOut.Scroll, AddressOf tkbACheeksInOut_Scroll

        AddHandler cboANose.SelectedIndexChanged, AddressOf cboANose_SelectedIndexChanged
        AddHandler tkbANoseUpDown.Scroll, AddressOf tkbANoseUpDown_Scroll
        AddHandler tkbANoseLongShort.Scroll, AddressOf tkbANoseLongShort_Scroll
        AddHandler tkbAChinUpDown.Scroll, AddressOf tkbAChinUpDown_Scroll
        AddHandler tkbAChinWideThin.Scroll, AddressOf tkbAChinWideThin_Scroll
        AddHandler tkbAOverbiteUnderbite.Scroll, AddressOf tkbAOverbiteUnderbite_Scroll
        AddHandler tkbAJawUpDown.Scroll, AddressOf tkbAJawUpDown_Scroll
        AddHandler tkbAJawNarrowWide.Scroll, AddressOf tkbAJawNarrowWide_Scroll
        AddHandler tkbAJawForwardBack.Scroll, AddressOf tkbAJawForwardBack_Scroll
    End Sub

    ''' <summary>
    ''' cboARace is not disabled here, so race selection stays usable while every other appearance
    ''' control is turned off.
    ''' </summary>
    Private Sub DisableAppearanceControls()
        '#Function: Disable appearance controls

        cboAGender.Enabled = False : nudAWeight.Enabled = False
        cboAHead.Enabled = False : cboAComplexion.Enabled = False : cboAMarks.Enabled = False : tkbAVampire.Enabled = False
        chkAHairE.Enabled = False : chkAHairColorE.Enabled = False : chkAFacialHairE.Enabled = False : cboAHair.Enabled = False : cboAHairColor.Enabled = False : tkbARed.Enabled = False : tkbAGreen.Enabled = False : tkbABlue.Enabled = False : cboAFacialHair.Enabled = False

        cboAEyes.Enabled = False : cboAEyesColor.Enabled = False : tkbAEyesUpDown.Enabled = False : tkbAEyesInOut.Enabled = False : tkbAEyesForwardBack.Enabled = False
        cboABrows.Enabled = False : tkbABrowsUpDown.Enabled = False : tkbABrowsInOut.Enabled = False : tkbABrowsForwardBack.Enabled = False
        cboALips.Enabled = False : tkbALipsUpDown.Enabled = False : tkbALipsInOut.Enabled = False : tkbACheeksUpDown.Enabled = False : tkbACheeksInOut.Enabled = False

        cboANose.Enabled = False
        tkbANoseUpDown.Enabled = False : tkbANoseLongShort.Enabled = False : tkbAChinUpDown.Enabled = False
        tkbAChinWideThin.Enabled = False : tkbAOverbiteUnderbite.Enabled = False : tkbAJawUpDown.Enabled = False : tkbAJawNarrowWide.Enabled = False : tkbAJawForwardBack.Enabled = False
    End Sub

#End Region
#End Region
End Class

' Collects game file paths through one reused open-file dialog, maps drags on spring-back
' trackbars to changes in the hair-fix number boxes, writes those numbers into the selected hair
' part of the preview model, and looks up NPC records. ofdLoad.Title acts as the stage marker:
' each stage stores one path, then probes the next expected file under SkyrimInstalledPath and
' either calls StartLoad or opens the next prompt. All five trackbars share MouseStartValue and
' MouseDrag, so only one drag can be tracked at a time. A drag sets a number box, its ValueChanged
' handler writes the value into the matching part and calls ApplyFix, and every hair mesh then
' re-reads its vertices. Choosing a part in cboAHairFixPart loads its stored fixes into the boxes,
' which runs the same write-back handlers.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The branch depends on the dialog title exactly matching one of these four strings; Cancel,
    ''' or a title matching none of them, leaves every path unchanged and does nothing.
    ''' </summary>
    Private Sub btnSelectFile_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectFile.Click
        If ofdLoad.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Select Case ofdLoad.Title
                Case "Please select Skyrim.esm file:"
                    If IO.File.Exists(ofdLoad.FileName) Then
                        SkyrimESMPath = ofdLoad.FileName
                        ' Two cuts give the game root with its trailing separator, e.g.
                        ' "C:\Games\Skyrim\Data\Skyrim.esm" becomes "C:\Games\Skyrim\Data" and
                        ' then "C:\Games\Skyrim\", so later concatenations such as "Data\Strings\"
                        ' form valid paths; the chosen file is assumed to sit one folder below the
                        ' root.
                        SkyrimInstalledPath = ofdLoad.FileName.Remove(ofdLoad.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                        SkyrimInstalledPath = SkyrimInstalledPath.Remove(SkyrimInstalledPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

                        ' A missing Data\Strings\ under the derived root gives no files, so the
                        ' strings dialog follows.
                        Dim StringsFiles() As String = If(IO.Directory.Exists(SkyrimInstalledPath & "Data\Strings\"), IO.Directory.GetFiles(SkyrimInstalledPath & "Data\Strings\"), New String() {})
                        Dim FileName As String

                        ' Takes the first file, in GetFiles order, whose lowercased name starts
                        ' with "skyrim_" and ends with ".strings", so "Skyrim_English.STRINGS"
                        ' matches; if none match, SkyrimStringsPath keeps whatever value it held
                        ' before this click.
                        For FileIndex As Integer = 0 To StringsFiles.Length - 1
                            FileName = StringsFiles(FileIndex).Substring(StringsFiles(FileIndex).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1).ToLower
                            If FileName.StartsWith("skyrim_") And FileName.EndsWith(".strings") Then
                                SkyrimStringsPath = StringsFiles(FileIndex)
                                Exit For
                            End If
                        Next

                        ' The three checks run in load order (strings, meshes, textures), and the
                        ' first missing file opens its own prompt; the later stages below resume
                        ' the chain from that point, so each file is asked for at most once per
                        ' pass.
                        If IO.File.Exists(SkyrimStringsPath) Then
                            If IO.File.Exists(SkyrimInstalledPath & "Data\Skyrim - Meshes.bsa") Then
                                SkyrimMeshPath = SkyrimInstalledPath & "Data\Skyrim - Meshes.bsa"
                                If IO.File.Exists(SkyrimInstalledPath & "Data\Skyrim - Textures.bsa") Then
                                    SkyrimTexturePath = SkyrimInstalledPath & "Data\Skyrim - Textures.bsa"
                                    StartLoad()
                                Else
                                    ShowTextureFileDialog()
                                End If
                            Else
                                ShowMeshFileDialog()
                            End If
                        Else
                            ShowStringFileDialog()
                        End If
                    Else
                        ' The stage does not advance, so the same prompt has to be opened again to
                        ' retry.
                        MessageBox.Show("Cannot find file.")
                    End If
                ' Relies on SkyrimInstalledPath set by the Skyrim.esm stage, because the mesh and
                ' texture archives are probed relative to that root.
                Case "Please select Skyrim's strings file:"
                    If IO.File.Exists(ofdLoad.FileName) Then
                        SkyrimStringsPath = ofdLoad.FileName

                        If IO.File.Exists(SkyrimInstalledPath & "Data\Skyrim - Meshes.bsa") Then
                            SkyrimMeshPath = SkyrimInstalledPath & "Data\Skyrim - Meshes.bsa"
                            If IO.File.Exists(SkyrimInstalledPath & "Data\Skyrim - Textures.bsa") Then
                                SkyrimTexturePath = SkyrimInstalledPath & "Data\Skyrim - Textures.bsa"
                                StartLoad()
                            Else
                                ShowTextureFileDialog()
                            End If
                        Else
                            ShowMeshFileDialog()
                        End If
                    Else
                        MessageBox.Show("Cannot find file.")
                    End If
                ' Only the texture archive is still probed here; the strings path from the earlier
                ' stage is kept as it is.
                Case "Please select Skyrim - Meshes.bsa file:"
                    If IO.File.Exists(ofdLoad.FileName) Then
                        SkyrimMeshPath = ofdLoad.FileName

                        If IO.File.Exists(SkyrimInstalledPath & "Data\Skyrim - Textures.bsa") Then
                            SkyrimTexturePath = SkyrimInstalledPath & "Data\Skyrim - Textures.bsa"
                            StartLoad()
                        Else
                            ShowTextureFileDialog()
                        End If
                    Else
                        MessageBox.Show("Cannot find file.")
                    End If
                ' Last stage: it calls StartLoad straight away, without rechecking the paths
                ' gathered by earlier stages.
                Case "Please select Skyrim - Textures.bsa file:"
                    If IO.File.Exists(ofdLoad.FileName) Then
                        SkyrimTexturePath = ofdLoad.FileName

                        StartLoad()
                    Else
                        MessageBox.Show("Cannot find file.")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Scales a design-time pixel value by the horizontal DPI ratio; CInt rounds halves to even, so
    ''' a ratio of 1.25 and a Source of 10 give 12.5, which becomes 12.
    ''' </summary>
    Public Function DPIFixX(ByVal Source As Integer) As Integer
        Return CInt(DPIRatioX * Source)
    End Function
    ''' <summary>
    ''' Vertical counterpart of DPIFixX, with the same banker's rounding of halves.
    ''' </summary>
    Public Function DPIFixY(ByVal Source As Integer) As Integer
        Return CInt(DPIRatioY * Source)
    End Function

    ''' <summary>
    ''' Capturing the mouse keeps MouseUp arriving at this trackbar even when the pointer leaves it,
    ''' and the drag is measured from the box value at press time, not from the live value.
    ''' </summary>
    Private Sub tkbAHairFixUpDown_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tkbAHairFixUpDown.MouseDown
        tkbAHairFixUpDown.Capture = True
        MouseStartValue = nudAHairFixUpDown.Value
        MouseDrag = True
    End Sub
    ''' <summary>
    ''' The trackbar offset from its centre maps piecewise onto a change in the box: up to 30 steps
    ''' move 0.01 each (max 0.3), steps 31–60 add 0.1 each on top of 0.3 (max 3.3), and beyond 60
    ''' each step adds 1; e.g. 45 gives 0.3 + 1.5 = 1.8, and 70 gives 3.3 + 10 = 13.3. The pieces
    ''' join at the breaks (30 gives 0.3, 60 gives 3.3).
    ''' </summary>
    Private Sub tkbAHairFixUpDown_Scroll(sender As Object, e As System.EventArgs) Handles tkbAHairFixUpDown.Scroll
        If MouseDrag Then
            ' The sign is handled by the branch below, so only the distance is needed; the "> 60"
            ' and "> 30" tests keep the unsigned subtractions from going below zero.
            Dim MouseValue As UInt32 = CUInt(Math.Abs(tkbAHairFixUpDown.Value))
            Dim NewValue As Single
            ' For this control a positive trackbar value raises the box value.
            If tkbAHairFixUpDown.Value > 0 Then
                If MouseValue > 60 Then
                    NewValue = MouseStartValue + 0.3 + 3 + (MouseValue - 60)
                ElseIf MouseValue > 30 Then
                    NewValue = MouseStartValue + 0.3 + ((MouseValue - 30) / 10)
                Else
                    NewValue = MouseStartValue + (MouseValue / 100)
                End If
            Else
                If MouseValue > 60 Then
                    NewValue = MouseStartValue - 0.3 - 3 - (MouseValue - 60)
                ElseIf MouseValue > 30 Then
                    NewValue = MouseStartValue - 0.3 - ((MouseValue - 30) / 10)
                Else
                    NewValue = MouseStartValue - (MouseValue / 100)
                End If
            End If
            ' A result outside the box range is dropped, not clamped, so the box keeps its last
            ' accepted value until the drag comes back within range.
            If NewValue > nudAHairFixUpDown.Maximum Then Exit Sub
            If NewValue < nudAHairFixUpDown.Minimum Then Exit Sub
            nudAHairFixUpDown.Value = CDec(NewValue)
        End If
    End Sub
    ''' <summary>
    ''' Recentring the trackbar makes the next drag start from offset 0, and clearing MouseDrag
    ''' makes keyboard scrolls without a press change nothing.
    ''' </summary>
    Private Sub tkbAHairFixUpDown_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tkbAHairFixUpDown.MouseUp
        tkbAHairFixUpDown.Capture = False
        tkbAHairFixUpDown.Value = 0
        MouseDrag = False
    End Sub
    Private Sub tkbAHairFixLeftRight_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tkbAHairFixLeftRight.MouseDown
        tkbAHairFixLeftRight.Capture = True
        MouseStartValue = nudAHairFixLeftRight.Value
        MouseDrag = True
    End Sub
    ''' <summary>
    ''' Same mapping as the up/down trackbar, but the direction is reversed: a negative trackbar
    ''' value raises the box value.
    ''' </summary>
    Private Sub tkbAHairFixLeftRight_Scroll(sender As Object, e As System.EventArgs) Handles tkbAHairFixLeftRight.Scroll
        If MouseDrag Then
            Dim MouseValue As UInt32 = CUInt(Math.Abs(tkbAHairFixLeftRight.Value))
            Dim NewValue As Single
            If tkbAHairFixLeftRight.Value < 0 Then
                If MouseValue > 60 Then
                    NewValue = MouseStartValue + 0.3 + 3 + (MouseValue - 60)
                ElseIf MouseValue > 30 Then
                    NewValue = MouseStartValue + 0.3 + ((MouseValue - 30) / 10)
                Else
                    NewValue = MouseStartValue + (MouseValue / 100)
                End If
            Else
                If MouseValue > 60 Then
                    NewValue = MouseStartValue - 0.3 - 3 - (MouseValue - 60)
                ElseIf MouseValue > 30 Then
                    NewValue = MouseStartValue - 0.3 - ((MouseValue - 30) / 10)
                Else
                    NewValue = MouseStartValue - (MouseValue / 100)
                End If
            End If
            If NewValue > nudAHairFixLeftRight.Maximum Then Exit Sub
            If NewValue < nudAHairFixLeftRight.Minimum Then Exit Sub
            nudAHairFixLeftRight.Value = CDec(NewValue)
        End If
    End Sub
    Private Sub tkbAHairFixLeftRight_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tkbAHairFixLeftRight.MouseUp
        tkbAHairFixLeftRight.Capture = False
        tkbAHairFixLeftRight.Value = 0
        MouseDrag = False
    End Sub
    Private Sub tkbAHairFixInOut_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tkbAHairFixInOut.MouseDown
        tkbAHairFixInOut.Capture = True
        MouseStartValue = nudAHairFixInOut.Value
        MouseDrag = True
    End Sub
    ''' <summary>
    ''' Same mapping and direction as the up/down trackbar, applied to the in/out box.
    ''' </summary>
    Private Sub tkbAHairFixInOut_Scroll(sender As Object, e As System.EventArgs) Handles tkbAHairFixInOut.Scroll
        If MouseDrag Then
            Dim MouseValue As UInt32 = CUInt(Math.Abs(tkbAHairFixInOut.Value))
            Dim NewValue As Single
            If tkbAHairFixInOut.Value > 0 Then
                If MouseValue > 60 Then
                    NewValue = MouseStartValue + 0.3 + 3 + (MouseValue - 60)
                ElseIf MouseValue > 30 Then
                    NewValue = MouseStartValue + 0.3 + ((MouseValue - 30) / 10)
                Else
                    NewValue = MouseStartValue + (MouseValue / 100)
                End If
            Else
                If MouseValue > 60 Then
                    NewValue = MouseStartValue - 0.3 - 3 - (MouseValue - 60)
                ElseIf MouseValue > 30 Then
                    NewValue = MouseStartValue - 0.3 - ((MouseValue - 30) / 10)
                Else
                    NewValue = MouseStartValue - (MouseValue / 100)
                End If
            End If
            If NewValue > nudAHairFixInOut.Maximum Then Exit Sub
            If NewValue < nudAHairFixInOut.Minimum Then Exit Sub
            nudAHairFixInOut.Value = CDec(NewValue)
        End If
    End Sub
    Private Sub tkbAHairFixInOut_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tkbAHairFixInOut.MouseUp
        tkbAHairFixInOut.Capture = False
        tkbAHairFixInOut.Value = 0
        MouseDrag = False
    End Sub

    Private Sub tkbAHairFixScale_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tkbAHairFixScale.MouseDown
        tkbAHairFixScale.Capture = True
        MouseStartValue = nudAHairFixScale.Value
        MouseDrag = True
    End Sub
    ''' <summary>
    ''' Same mapping and direction as the up/down trackbar, applied to the scale box.
    ''' </summary>
    Private Sub tkbAHairFixScale_Scroll(sender As Object, e As System.EventArgs) Handles tkbAHairFixScale.Scroll
        If MouseDrag Then
            Dim MouseValue As UInt32 = CUInt(Math.Abs(tkbAHairFixScale.Value))
            Dim NewValue As Single
            If tkbAHairFixScale.Value > 0 Then
                If MouseValue > 60 Then
                    NewValue = MouseStartValue + 0.3 + 3 + (MouseValue - 60)
                ElseIf MouseValue > 30 Then
                    NewValue = MouseStartValue + 0.3 + ((MouseValue - 30) / 10)
                Else
                    NewValue = MouseStartValue + (MouseValue / 100)
                End If
            Else
                If MouseValue > 60 Then
                    NewValue = MouseStartValue - 0.3 - 3 - (MouseValue - 60)
                ElseIf MouseValue > 30 Then
                    NewValue = MouseStartValue - 0.3 - ((MouseValue - 30) / 10)
                Else
                    NewValue = MouseStartValue - (MouseValue / 100)
                End If
            End If
            If NewValue > nudAHairFixScale.Maximum Then Exit Sub
            If NewValue < nudAHairFixScale.Minimum Then Exit Sub
            nudAHairFixScale.Value = CDec(NewValue)
        End If
    End Sub
    Private Sub tkbAHairFixScale_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tkbAHairFixScale.MouseUp
        tkbAHairFixScale.Capture = False
        tkbAHairFixScale.Value = 0
        MouseDrag = False
    End Sub
    Private Sub tkbAHairFixRotate_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tkbAHairFixRotate.MouseDown
        tkbAHairFixRotate.Capture = True
        MouseStartValue = nudAHairFixRotate.Value
        MouseDrag = True
    End Sub
    ''' <summary>
    ''' Breaks here are 25 and 50 rather than 30 and 60: 0.01 per step up to 0.25, then 0.1 per step
    ''' up to 2.75, then 1 per step; e.g. an offset of 40 gives 0.25 + 1.5 = 1.75. As with
    ''' left/right, a negative trackbar value raises the box value.
    ''' </summary>
    Private Sub tkbAHairFixRotate_Scroll(sender As Object, e As System.EventArgs) Handles tkbAHairFixRotate.Scroll
        If MouseDrag Then
            Dim MouseValue As UInt32 = CUInt(Math.Abs(tkbAHairFixRotate.Value))
            Dim NewValue As Single
            If tkbAHairFixRotate.Value < 0 Then
                If MouseValue > 50 Then
                    NewValue = MouseStartValue + 0.25 + 2.5 + (MouseValue - 50)
                ElseIf MouseValue > 25 Then
                    NewValue = MouseStartValue + 0.25 + ((MouseValue - 25) / 10)
                Else
                    NewValue = MouseStartValue + (MouseValue / 100)
                End If
            Else
                If MouseValue > 50 Then
                    NewValue = MouseStartValue - 0.25 - 2.5 - (MouseValue - 50)
                ElseIf MouseValue > 25 Then
                    NewValue = MouseStartValue - 0.25 - ((MouseValue - 25) / 10)
                Else
                    NewValue = MouseStartValue - (MouseValue / 100)
                End If
            End If
            If NewValue > nudAHairFixRotate.Maximum Then Exit Sub
            If NewValue < nudAHairFixRotate.Minimum Then Exit Sub
            nudAHairFixRotate.Value = CDec(NewValue)
        End If
    End Sub
    Private Sub tkbAHairFixRotate_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tkbAHairFixRotate.MouseUp
        tkbAHairFixRotate.Capture = False
        tkbAHairFixRotate.Value = 0
        MouseDrag = False
    End Sub

    ''' <summary>
    ''' Up/down is stored as the Z component of TranslationFix; left/right uses X and in/out uses Y
    ''' in the handlers below.
    ''' </summary>
    Private Sub nudAHairFixUpDown_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudAHairFixUpDown.ValueChanged
        With gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure
            For Part As Integer = 0 To .Count - 1
                ' Only the first part whose Name equals the selected combo item is changed.
                If .Item(Part).Name = cboAHairFixPart.SelectedItem Then
                    .Item(Part).TranslationFix.Z = CSng(nudAHairFixUpDown.Value)
                    .Item(Part).ApplyFix()
                    Exit For
                End If
            Next
        End With
        ' Every hair mesh re-reads its vertices after any change, even when no part matched, so
        ' the preview stays in step with the part data.
        For Index As Integer = 0 To gdcPreviewPanel.CurrentModel.HairPartMeshes.Count - 1
            gdcPreviewPanel.CurrentModel.HairPartMeshes.Item(Index).UpdateVertices()
        Next
    End Sub
    Private Sub nudAHairFixLeftRight_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudAHairFixLeftRight.ValueChanged
        With gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure
            For Part As Integer = 0 To .Count - 1
                If .Item(Part).Name = cboAHairFixPart.SelectedItem Then
                    .Item(Part).TranslationFix.X = CSng(nudAHairFixLeftRight.Value)
                    .Item(Part).ApplyFix()
                    Exit For
                End If
            Next
        End With
        For Index As Integer = 0 To gdcPreviewPanel.CurrentModel.HairPartMeshes.Count - 1
            gdcPreviewPanel.CurrentModel.HairPartMeshes.Item(Index).UpdateVertices()
        Next
    End Sub
    Private Sub nudAHairFixInOut_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudAHairFixInOut.ValueChanged
        With gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure
            For Part As Integer = 0 To .Count - 1
                If .Item(Part).Name = cboAHairFixPart.SelectedItem Then
                    .Item(Part).TranslationFix.Y = CSng(nudAHairFixInOut.Value)
                    .Item(Part).ApplyFix()
                    Exit For
                End If
            Next
        End With
        For Index As Integer = 0 To gdcPreviewPanel.CurrentModel.HairPartMeshes.Count - 1
            gdcPreviewPanel.CurrentModel.HairPartMeshes.Item(Index).UpdateVertices()
        Next
    End Sub
    ''' <summary>
    ''' Scale and rotation are single values rather than vector components, and like the translation
    ''' fixes they take effect through ApplyFix and the mesh refresh that follows.
    ''' </summary>
    Private Sub nudAHairFixScale_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudAHairFixScale.ValueChanged
        With gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure
            For Part As Integer = 0 To .Count - 1
                If .Item(Part).Name = cboAHairFixPart.SelectedItem Then
                    .Item(Part).ScaleFix = CSng(nudAHairFixScale.Value)
                    .Item(Part).ApplyFix()
                    Exit For
                End If
            Next
        End With
        For Index As Integer = 0 To gdcPreviewPanel.CurrentModel.HairPartMeshes.Count - 1
            gdcPreviewPanel.CurrentModel.HairPartMeshes.Item(Index).UpdateVertices()
        Next
    End Sub
    Private Sub nudAHairFixRotate_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudAHairFixRotate.ValueChanged
        With gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure
            For Part As Integer = 0 To .Count - 1
                If .Item(Part).Name = cboAHairFixPart.SelectedItem Then
                    .Item(Part).RotationFix = CSng(nudAHairFixRotate.Value)
                    .Item(Part).ApplyFix()
                    Exit For
                End If
            Next
        End With
        For Index As Integer = 0 To gdcPreviewPanel.CurrentModel.HairPartMeshes.Count - 1
            gdcPreviewPanel.CurrentModel.HairPartMeshes.Item(Index).UpdateVertices()
        Next
    End Sub

    ''' <summary>
    ''' An index below 1 covers both no selection (-1) and the first entry, and resets all five
    ''' boxes to 0, which requires each box's range to include 0. Each assignment that changes a box
    ''' raises its ValueChanged handler, which writes into any part matching the current selection
    ''' and refreshes the meshes.
    ''' </summary>
    Private Sub cboAHairFixPart_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboAHairFixPart.SelectedIndexChanged
        If cboAHairFixPart.SelectedIndex < 1 Then
            nudAHairFixUpDown.Value = 0
            nudAHairFixLeftRight.Value = 0
            nudAHairFixInOut.Value = 0
            nudAHairFixScale.Value = 0
            nudAHairFixRotate.Value = 0
        Else
            ' Loading the stored fixes into the boxes raises the write-back handlers, which store
            ' the same values again; NumericUpDown rejects values outside its Minimum–Maximum, so
            ' stored fixes must lie within each box's range.
            With gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure
                For Part As Integer = 0 To .Count - 1
                    If cboAHairFixPart.SelectedItem = .Item(Part).Name Then
                        nudAHairFixUpDown.Value = CDec(.Item(Part).TranslationFix.Z)
                        nudAHairFixLeftRight.Value = CDec(.Item(Part).TranslationFix.X)
                        nudAHairFixInOut.Value = CDec(.Item(Part).TranslationFix.Y)
                        nudAHairFixScale.Value = CDec(.Item(Part).ScaleFix)
                        nudAHairFixRotate.Value = CDec(.Item(Part).RotationFix)
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' Linear scan that returns the first NPC record with an EDID field whose Data equals the given
    ''' editor ID, checking every EDID field of each record; it returns Nothing when none matches.
    ''' </summary>
    Public Function GetNPCRecord(ByVal EDID As String) As clsTES5Mod.clsRecord
        For Index As Integer = 0 To NPCs.Count - 1
            For Field As Integer = 0 To NPCs.Item(Index).Fields.Count - 1
                If NPCs.Item(Index).Fields.Item(Field).FieldType = "EDID" Then
                    If NPCs.Item(Index).Fields.Item(Field).Data = EDID Then
                        Return NPCs.Item(Index)
                    End If
                End If
            Next
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the first record in NPCs whose ID equals the given value, or Nothing.
    ''' </summary>
    Public Function GetNPCRecord(ByVal ID As UInt32) As clsTES5Mod.clsRecord
        For Index As Integer = 0 To NPCs.Count - 1
            If NPCs.Item(Index).ID = ID Then
                Return NPCs.Item(Index)
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Same editor-ID search as GetNPCRecord, over ExternalNPCs rather than NPCs; it returns
    ''' Nothing when no record matches.
    ''' </summary>
    Public Function GetExternalNPCRecord(ByVal EDID As String) As clsTES5Mod.clsRecord
        For Index As Integer = 0 To ExternalNPCs.Count - 1
            For Field As Integer = 0 To ExternalNPCs.Item(Index).Fields.Count - 1
                If ExternalNPCs.Item(Index).Fields.Item(Field).FieldType = "EDID" Then
                    If ExternalNPCs.Item(Index).Fields.Item(Field).Data = EDID Then
                        Return ExternalNPCs.Item(Index)
                    End If
                End If
            Next
        Next
        Return Nothing
    End Function
End Class

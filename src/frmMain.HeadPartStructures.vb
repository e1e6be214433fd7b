' Builds the head preview shown in gdcPreviewPanel from the appearance controls, then edits its
' parts in place. UpdateHeadStructure maps the selected race and gender to a head and mouth part
' name, resolves both through HDPTs, and replaces CurrentModel with a new clsSkyrimModel. The
' other Update methods change that model's ModelStructure (hair, facial hair, marks, complexion
' texture, hair color) and return early while CurrentModel is Nothing, as it is after an
' unrecognised race. Hair, facial hair and marks each clear their stored parts and meshes, add the
' main part and then every part listed in its PartsID, and run UpdateBones and UpdateMorphs on
' each added structure.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Advanced"

    ''' <summary>
    ''' Rebuilds the whole preview model from scratch, so it must run before the other Update
    ''' methods have a model to edit; a non-empty SkinMap overrides texture slot 6 of the head only,
    ''' never the mouth.
    ''' </summary>
    Public Sub UpdateHeadStructure(Optional ByVal SkinMap As String = Nothing)
        Dim HeadPArt As clsTES5Mod.clsHDPT
        Dim HeadPartName As String
        Dim MouthPArt As clsTES5Mod.clsHDPT
        Dim MouthPartName As String
        Dim MyHeadStructure As clsNPCHeadStructure

        ' Each race and its vampire variant share the same parts, and any gender value other than
        ' "Male", including no selection, takes the female branch.
        Select Case cboARace.SelectedItem
            Case "ArgonianRace", "ArgonianRaceVampire"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadArgonian"
                    MouthPartName = "MaleMouthArgonian"
                Else
                    HeadPartName = "FemaleHeadArgonian"
                    MouthPartName = "FemaleMouthArgonian"
                End If
            Case "BretonRace", "BretonRaceVampire"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadBreton"
                    MouthPartName = "MaleMouthHumanoidDefault"
                Else
                    HeadPartName = "FemaleHeadBreton"
                    MouthPartName = "FemaleMouthHumanoidDefault"
                End If
            Case "ElderRace", "ElderRaceVampire"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadElder"
                    MouthPartName = "MaleMouthHumanoidDefault"
                Else
                    HeadPartName = "FemaleHeadElder"
                    MouthPartName = "FemaleMouthHumanoidDefault"
                End If
            Case "ImperialRace", "ImperialRaceVampire"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadImperial"
                    MouthPartName = "MaleMouthHumanoidDefault"
                Else
                    HeadPartName = "FemaleHeadImperial"
                    MouthPartName = "FemaleMouthHumanoidDefault"
                End If
            Case "NordRace", "NordRaceVampire"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadNord"
                    MouthPartName = "MaleMouthHumanoidDefault"
                Else
                    HeadPartName = "FemaleHeadNord"
                    MouthPartName = "FemaleMouthHumanoidDefault"
                End If
            ' Only the female Astrid race gets its own head; the male case falls back to the
            ' standard Nord head.
            Case "NordRaceAstrid"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadNord"
                    MouthPartName = "MaleMouthHumanoidDefault"
                Else
                    HeadPartName = "FemaleHeadNordAstrid"
                    MouthPartName = "FemaleMouthHumanoidDefault"
                End If
            Case "RedguardRace", "RedguardRaceVampire"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadRedguard"
                    MouthPartName = "MaleMouthHumanoidDefault"
                Else
                    HeadPartName = "FemaleHeadRedguard"
                    MouthPartName = "FemaleMouthHumanoidDefault"
                End If
            Case "DA13AfflictedRace"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadBretonAfflicted"
                    MouthPartName = "MaleMouthHumanoidDefault"
                Else
                    HeadPartName = "FemaleHeadBretonAfflicted"
                    MouthPartName = "FemaleMouthHumanoidDefault"
                End If
            Case "DarkElfRace", "DarkElfRaceVampire"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadDarkElf"
                    MouthPartName = "MaleMouthHumanoidDefault"
                Else
                    HeadPartName = "FemaleHeadDarkElf"
                    MouthPartName = "FemaleMouthHumanoidDefault"
                End If
            Case "HighElfRace", "HighElfRaceVampire"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadHighElf"
                    MouthPartName = "MaleMouthHumanoidDefault"
                Else
                    HeadPartName = "FemaleHeadHighElf"
                    MouthPartName = "FemaleMouthHumanoidDefault"
                End If
            Case "WoodElfRace", "WoodElfRaceVampire"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadWoodElf"
                    MouthPartName = "MaleMouthHumanoidDefault"
                Else
                    HeadPartName = "FemaleHeadWoodElf"
                    MouthPartName = "FemaleMouthHumanoidDefault"
                End If
            ' Child races ignore gender entirely: every child race uses the same head and mouth
            ' pair.
            Case "BretonRaceChild", "BretonRaceChildVampire", "ImperialRaceChild", _
                 "NordRaceChild", "RedguardRaceChild"
                HeadPartName = "MaleHeadChild"
                MouthPartName = "ChildMouth"
            Case "DremoraRace"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadDremora"
                    MouthPartName = "MaleMouthDremora"
                Else
                    HeadPartName = "FemaleHeadDremora"
                    MouthPartName = "FemaleMouthHumanoidDefault"
                End If
            Case "KhajiitRace", "KhajiitRaceVampire"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadKhajiit"
                    MouthPartName = "MaleMouthKhajiit"
                Else
                    HeadPartName = "FemaleHeadKhajiit"
                    MouthPartName = "FemaleMouthKhajiit"
                End If
            Case "OrcRace", "OrcRaceVampire"
                If cboAGender.SelectedItem = "Male" Then
                    HeadPartName = "MaleHeadOrc"
                    MouthPartName = "MaleMouthOrc1"
                Else
                    HeadPartName = "FemaleHeadOrc"
                    MouthPartName = "FemaleMouthOrc"
                End If
            ' An unlisted race, or no selection, empties the preview and returns, which makes
            ' every later Update method in this class return at its CurrentModel check.
            Case Else
                gdcPreviewPanel.CurrentModel = Nothing
                Exit Sub
        End Select
        MyHeadStructure = New clsNPCHeadStructure
        HeadPArt = HDPTs.GetHDPT(HeadPartName)
        MouthPArt = HDPTs.GetHDPT(MouthPartName)
        ' The head is stamped with the current NPC record ID and the hair color read from the
        ' controls.
        MyHeadStructure.NewHead(CurrentNPCRecord.ID, GetCurrentHairColor)
        ' The override below is written after the structure is built from the part and before
        ' UpdateMorphs runs on it.
        MyHeadStructure.HeadStructure = GetHDPTStructure(HeadPArt, "") 'Head
        If Not String.IsNullOrEmpty(SkinMap) Then
            MyHeadStructure.HeadStructure.ShaderTexture.Textures(6) = SkinMap
        End If
        UpdateMorphs(MyHeadStructure.HeadStructure, HeadPArt)
        ' Only head and mouth are filled in here; hair, marks and facial hair are added afterwards
        ' by their own Update methods.
        MyHeadStructure.MouthStructure = GetHDPTStructure(MouthPArt, "") 'Mouth
        UpdateMorphs(MyHeadStructure.MouthStructure, MouthPArt)
        gdcPreviewPanel.CurrentModel = New clsSkyrimModel(MyHeadStructure, gdcPreviewPanel, "")
    End Sub

    ''' <summary>
    ''' Rebuilds the hair parts of the existing model, and refills cboAHairFixPart with the external
    ''' hair parts that can be chosen for fixing.
    ''' </summary>
    Public Sub UpdateHairStructure()
        Dim HairPArt As clsTES5Mod.clsHDPT
        Dim HairPartNum As Integer
        Dim HairSubPArt As clsTES5Mod.clsHDPT
        Dim MyHairPartStructure As clsNPCHeadPartStructure

        ' Returns without changes when nothing is selected or no model exists.
        If cboAHair.SelectedIndex < 0 Then Exit Sub
        If gdcPreviewPanel.CurrentModel Is Nothing Then Exit Sub
        'If no model is loaded, exit sub.
        If gdcPreviewPanel.CurrentModel.ModelStructure.HairName = cboAHair.SelectedItem And
            gdcPreviewPanel.CurrentModel.ModelStructure.HairExternal = chkAHairE.Checked Then Exit Sub
        'If this is not a change exit sub.

        gdcPreviewPanel.CurrentModel.ModelStructure.HairName = cboAHair.SelectedItem
        ' Name and external flag are stored before the index-0 and missing-nif exits, so a
        ' repeated call with the same selection counts as no change even when no hair was built.
        gdcPreviewPanel.CurrentModel.ModelStructure.HairExternal = chkAHairE.Checked
        ' Structures and meshes are both emptied first, so choosing the first entry or a part
        ' without a nif leaves the preview with no hair.
        gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure.Clear()
        gdcPreviewPanel.CurrentModel.HairPartMeshes.Clear()
        ' The fix-part list always keeps "--NONE--" at index 0, which the selection logic at the
        ' end relies on.
        cboAHairFixPart.Items.Clear()
        cboAHairFixPart.Items.Add("--NONE--")

        If cboAHair.SelectedIndex = 0 Then Exit Sub
        'If the first entry Selected exit the sub routine.

        HairPArt = HDPTs.GetHDPT(cboAHair.SelectedItem)
        If HairPArt.NifPath Is Nothing Then Exit Sub
        'If the main hair part doesn't have an assigned nif, exit sub.

        If chkAHairE.Checked Then
            ' In external mode the main part is always offered in the fix-part list; sub-parts
            ' below are offered only when their own External flag is set.
            gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure.Add _
                                          (GetExternalHDPTStructure(HairPArt, "Hair"))
            gdcPreviewPanel.CurrentModel.ModelStructure.HairExternal = True
            cboAHairFixPart.Items.Add(gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure.Last.Name)
        Else
            gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure.Add _
                                          (GetHDPTStructure(HairPArt, "Hair"))
            gdcPreviewPanel.CurrentModel.ModelStructure.HairExternal = False
        End If
        ' Last is the structure just added in either branch, so bones and morphs are applied to
        ' the main part before any sub-part is added.
        UpdateBones(gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure.Last)
        UpdateMorphs(gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure.Last, HairPArt, chkAHairE.Checked)

        ' Each sub-part ID is resolved through HDPTs and built in the same external or internal
        ' mode as the main part; an empty PartsID list adds nothing.
        For HairPartNum = 0 To HairPArt.PartsID.Count - 1
            HairSubPArt = HDPTs.GetHDPT(HairPArt.PartsID(HairPartNum))
            If chkAHairE.Checked Then
                MyHairPartStructure = GetExternalHDPTStructure(HairSubPArt, "Hair")
            Else
                MyHairPartStructure = GetHDPTStructure(HairSubPArt, "Hair")
            End If
            gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure.Add(MyHairPartStructure)
            If MyHairPartStructure.External Then cboAHairFixPart.Items.Add(MyHairPartStructure.Name)
            UpdateBones(MyHairPartStructure)
            UpdateMorphs(MyHairPartStructure, HairSubPArt, chkAHairE.Checked)
        Next HairPartNum
        ' Sorting happens after all parts are added, so the stored order differs from the add
        ' order, while the fix-part combo keeps its add order.
        gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure.Sort(AddressOf ComparePartsStrucName)
        ' Selects the first real part when one exists; for example, external hair with one
        ' external sub-part gives three items and selects index 1, the main part.
        If cboAHairFixPart.Items.Count > 1 Then
            cboAHairFixPart.SelectedIndex = 1
        Else
            cboAHairFixPart.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Only swaps texture slot 3 of the existing head's shader; it needs a built head and does
    ''' nothing else to the model.
    ''' </summary>
    Public Sub UpdateComplexionStructure()
        If gdcPreviewPanel.CurrentModel Is Nothing Then Exit Sub
        If gdcPreviewPanel.CurrentModel.ModelStructure.HeadStructure Is Nothing Then Exit Sub
        If cboAComplexion.SelectedIndex < 0 Then Exit Sub
        ' The first complexion entry resets the slot to the fixed blank detail map; any other
        ' entry is looked up by name in TXSTs.
        If cboAComplexion.SelectedIndex = 0 Then
            gdcPreviewPanel.CurrentModel.ModelStructure.HeadStructure.ShaderTexture.Textures(3) _
                = "Actors\Character\Male\BlankDetailmap.dds"
        Else
            gdcPreviewPanel.CurrentModel.ModelStructure.HeadStructure.ShaderTexture.Textures(3) _
                = TXSTs.GetTXST(cboAComplexion.SelectedItem).ComplexionPath
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the marks parts; unlike hair there is no external mode, every part is built with
    ''' GetHDPTStructure, and only the name is compared to detect a change.
    ''' </summary>
    Public Sub UpdateMarksStructure()
        Dim MarkNum As Integer
        Dim MarkPArt As clsTES5Mod.clsHDPT
        Dim MarkSubPArt As clsTES5Mod.clsHDPT
        Dim MyMarkPartStructure As clsNPCHeadPartStructure

        If cboAMarks.SelectedIndex < 0 Then Exit Sub
        If gdcPreviewPanel.CurrentModel Is Nothing Then Exit Sub
        If gdcPreviewPanel.CurrentModel.ModelStructure.MarksName = cboAMarks.SelectedItem Then Exit Sub
        ' The name is stored before the index-0 exit, so re-selecting the first entry later is
        ' treated as no change.
        gdcPreviewPanel.CurrentModel.ModelStructure.MarksName = cboAMarks.SelectedItem
        gdcPreviewPanel.CurrentModel.ModelStructure.MarksPartsStructure.Clear()
        gdcPreviewPanel.CurrentModel.MarksPartMeshes.Clear()
        If cboAMarks.SelectedIndex = 0 Then Exit Sub

        MarkPArt = HDPTs.GetHDPT(cboAMarks.SelectedItem)
        ' A main mark without a nif is skipped but does not end the method; its sub-parts are
        ' still added below.
        If MarkPArt.NifPath IsNot Nothing Then
            MyMarkPartStructure = GetHDPTStructure(MarkPArt, "")
            gdcPreviewPanel.CurrentModel.ModelStructure.MarksPartsStructure.Add(MyMarkPartStructure)
            UpdateBones(MyMarkPartStructure)
            UpdateMorphs(MyMarkPartStructure, MarkPArt)
        End If

        ' Sub-parts are added in PartsID order and, unlike hair and facial hair, never sorted.
        For MarkNum = 0 To MarkPArt.PartsID.Count - 1
            MarkSubPArt = HDPTs.GetHDPT(MarkPArt.PartsID(MarkNum))
            MyMarkPartStructure = GetHDPTStructure(MarkSubPArt, "")
            gdcPreviewPanel.CurrentModel.ModelStructure.MarksPartsStructure.Add(MyMarkPartStructure)
            UpdateBones(MyMarkPartStructure)
            UpdateMorphs(MyMarkPartStructure, MarkSubPArt)
        Next MarkNum
    End Sub

    ''' <summary>
    ''' Sets the model's hair color either from the custom sliders or from the named color record.
    ''' </summary>
    Public Sub UpdateHairColorStructure()
        If gdcPreviewPanel.CurrentModel Is Nothing Then Exit Sub
        ' Index 0 and no selection both leave the current color untouched rather than resetting
        ' it.
        If cboAHairColor.SelectedIndex < 1 Then Exit Sub
        ' Slider values are divided by 128, so a value of 128 gives 1.0 and 64 gives 0.5 for that
        ' channel; a new color object is assigned before the three channels are filled.
        If chkAHairColorE.Checked Then
            gdcPreviewPanel.CurrentModel.ModelStructure.HairColor = New clsColor3
            gdcPreviewPanel.CurrentModel.ModelStructure.HairColor.R = tkbARed.Value / 128
            gdcPreviewPanel.CurrentModel.ModelStructure.HairColor.G = tkbAGreen.Value / 128
            gdcPreviewPanel.CurrentModel.ModelStructure.HairColor.B = tkbABlue.Value / 128
        Else
            ' Otherwise the color comes from the CLFMs record whose name is the selected item.
            gdcPreviewPanel.CurrentModel.ModelStructure.HairColor = CLFMs.GetCLFM(cboAHairColor.SelectedItem).Color
        End If
    End Sub

    ''' <summary>
    ''' Mirrors UpdateHairStructure for facial hair, with its own name and external flag for change
    ''' detection and no fix-part list to maintain.
    ''' </summary>
    Public Sub UpdateFacialHairStructure()
        Dim FacialHairNum As Integer
        Dim FacialHairPArt As clsTES5Mod.clsHDPT
        Dim FacialHairSubPArt As clsTES5Mod.clsHDPT
        Dim MyFacialHairPartStructure As clsNPCHeadPartStructure

        If cboAFacialHair.SelectedIndex < 0 Then Exit Sub
        If gdcPreviewPanel.CurrentModel Is Nothing Then Exit Sub
        If gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairName = cboAFacialHair.SelectedItem And
            gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairExternal = chkAFacialHairE.Checked Then Exit Sub
        ' As with hair, the name and flag are stored before the early exits below, so an unchanged
        ' selection is skipped on the next call.
        gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairName = cboAFacialHair.SelectedItem
        gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairExternal = chkAFacialHairE.Checked
        gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairPartsStructure.Clear()
        gdcPreviewPanel.CurrentModel.FacialHairPartMeshes.Clear()
        If cboAFacialHair.SelectedIndex = 0 Then Exit Sub

        FacialHairPArt = HDPTs.GetHDPT(cboAFacialHair.SelectedItem)
        ' A main part without a nif ends the method before any sub-part is added, unlike marks.
        If FacialHairPArt.NifPath Is Nothing Then Exit Sub

        If chkAFacialHairE.Checked Then
            gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairPartsStructure.Add _
                                          (GetExternalHDPTStructure(FacialHairPArt, "FacialHair"))
            gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairExternal = True
        Else
            gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairPartsStructure.Add _
                                          (GetHDPTStructure(FacialHairPArt, "FacialHair"))
            gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairExternal = False
        End If
        UpdateBones(gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairPartsStructure.Last)
        UpdateMorphs(gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairPartsStructure.Last, FacialHairPArt, _
                     chkAFacialHairE.Checked)

        ' Each sub-part is built in the same mode as the main part and gets its own bones and
        ' morphs.
        For FacialHairNum = 0 To FacialHairPArt.PartsID.Count - 1
            FacialHairSubPArt = HDPTs.GetHDPT(FacialHairPArt.PartsID(FacialHairNum))
            If chkAFacialHairE.Checked Then
                MyFacialHairPartStructure = GetExternalHDPTStructure(FacialHairSubPArt, "FacialHair")
            Else
                MyFacialHairPartStructure = GetHDPTStructure(FacialHairSubPArt, "FacialHair")
            End If
            gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairPartsStructure.Add(MyFacialHairPartStructure)
            UpdateBones(MyFacialHairPartStructure)
            UpdateMorphs(MyFacialHairPartStructure, FacialHairSubPArt, chkAFacialHairE.Checked)

        Next FacialHairNum
        ' Sorting uses a separate comparer from the one applied to hair parts, after all facial
        ' hair parts are added.
        gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairPartsStructure.Sort(AddressOf CompareFacialHairPartsStrucName)
    End Sub

#End Region

End Class

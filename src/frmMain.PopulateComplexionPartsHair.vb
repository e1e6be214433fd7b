' Fills the appearance combo boxes for a chosen race string and gender by filtering the loaded
' TXSTs and HDPTs records on substrings of their EDIDs. PopulateAComplexion fills cboAComplexion
' from skin-head texture sets. PopulateAParts and PopulateAHair first map the race string to a
' group name (Human, Elf, Child and so on) and then fill the part combos from head-part records of
' each type. When chkAHairE or chkAFacialHairE is checked, hair and beard records are kept only if
' their mesh path is found among the .nif files under the install's Data\meshes folders. Each
' method starts its combos with a "--NONE--" entry and only appends items, never removing any that
' are already there.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Appearance Functions"

    ''' <summary>
    ''' Lists complexions whose EDID holds "SkinHead" and the gender, then filters by a reduced race
    ''' name. String.Contains is case-sensitive, so "Male" does not match inside "Female".
    ''' </summary>
    Private Sub PopulateAComplexion(ByVal CurrentRace As String, ByVal CurrentGender As String)

        cboAComplexion.Items.Add("--NONE--")
        ' The four replacements reduce the race to its base name. "ElderRaceVampire" becomes
        ' "Elder", "NordRaceAstrid" becomes "Nord", and "DA13AfflictedRace" becomes "Afflicted".
        ' "BretonRaceChild" becomes "BretonChild", so the default case then needs that whole
        ' substring in the EDID.
        CurrentRace = CurrentRace.Replace("Race", "")
        CurrentRace = CurrentRace.Replace("DA13", "")
        CurrentRace = CurrentRace.Replace("Vampire", "")
        CurrentRace = CurrentRace.Replace("Astrid", "")
        Dim CurrentTXST As clsTES5Mod.clsTXST

        For Index = 0 To TXSTs.Items.Count - 1

            CurrentTXST = TXSTs.Items(Index)

            If Not CurrentTXST.EDID.Contains("SkinHead") Then Continue For
            If Not CurrentTXST.EDID.Contains(CurrentGender) Then Continue For

            Select Case CurrentRace
                ' Elder complexions are the "Old" texture sets, with beast-race sets excluded. All
                ' remaining human races share them.
                Case "Elder"
                    If CurrentTXST.EDID.Contains("Argonian") Then Continue For
                    If CurrentTXST.EDID.Contains("Khajiit") Then Continue For
                    If Not CurrentTXST.EDID.Contains("Old") Then Continue For
                    cboAComplexion.Items.Add(CurrentTXST.EDID)
                Case "Redguard"
                    ' Contains is case-sensitive, so male sets are looked up with the "RedGuard"
                    ' spelling and female sets with "Redguard".
                    If CurrentGender = "Male" Then
                        If CurrentTXST.EDID.Contains("RedGuard") Then
                        Else
                            Continue For
                        End If
                    Else
                        If CurrentTXST.EDID.Contains("Redguard") Then
                        Else
                            Continue For
                        End If
                    End If
                    cboAComplexion.Items.Add(CurrentTXST.EDID)
                Case Else
                    ' Default rule: the reduced race name must appear in the EDID, for example
                    ' "Nord" for NordRace, NordRaceVampire and NordRaceAstrid alike.
                    If CurrentTXST.EDID.Contains(CurrentRace) Then cboAComplexion.Items.Add(CurrentTXST.EDID)
            End Select


        Next



    End Sub
    ''' <summary>
    ''' Fills the eye, hair, facial hair, marks and brows combos in one pass over HDPTs. It switches
    ''' on each record's Type, and then on the race group chosen below.
    ''' </summary>
    Private Sub PopulateAParts(ByVal CurrentRace As String, ByVal CurrentGender As String)

        cboAEyesColor.Items.Add("--NONE--")

        cboAHair.Items.Add("--NONE--")
        cboAFacialHair.Items.Add("--NONE--")
        cboAMarks.Items.Add("--NONE--")
        cboABrows.Items.Add("--NONE--")
        Dim HairList() As String
        Dim DesiredRaceName As String
        Dim CurrentHDPT As clsTES5Mod.clsHDPT

        ' An empty array makes the mesh-matching loops run zero times. So with chkAHairE checked
        ' and the folder missing or unreadable, no hair record passes.
        ReDim HairList(-1)
        If chkAHairE.Checked = True Then
            Try
                ' Searches the whole hair folder tree for .nif files. Any exception is swallowed
                ' and leaves HairList empty.
                If Directory.Exists(SkyrimInstalledPath & "\Data\meshes\actors\character\character assets\hair") Then
                    HairList = Directory.GetFiles(SkyrimInstalledPath & "\Data\meshes\actors\character\character assets\hair", "*.nif", SearchOption.AllDirectories)
                End If
            Catch ex As DirectoryNotFoundException

            Catch ex As Exception

            End Try
        End If
        Dim FacialHairList() As String
        ' Same empty-by-default rule as HairList, for the beards folder. It is read only when
        ' chkAFacialHairE is checked.
        ReDim FacialHairList(-1)
        If chkAFacialHairE.Checked = True Then
            Try
                If Directory.Exists(SkyrimInstalledPath & "\Data\meshes\actors\character\character assets\beards") Then
                    FacialHairList = Directory.GetFiles(SkyrimInstalledPath & "\Data\meshes\actors\character\character assets\beards", "*.nif", SearchOption.AllDirectories)
                End If
            Catch ex As DirectoryNotFoundException

            Catch ex As Exception

            End Try
        End If

        ' Maps exact race EDIDs to a group name that the part filters test against EDIDs. Any race
        ' not listed gets Nothing, matches no inner Case below, and leaves only the "--NONE--"
        ' entries.
        Select Case CurrentRace
            Case "ArgonianRace", "ArgonianRaceVampire"
                DesiredRaceName = "Argonian"
            ' Breton, Elder, Imperial, Nord and Redguard races, with their vampire and variant
            ' forms, all share the "Human" parts.
            Case "BretonRace", "BretonRaceVampire", "ElderRace", "ElderRaceVampire", "ImperialRace", "ImperialRaceVampire", "NordRace", "NordRaceAstrid", "NordRaceVampire", "RedguardRace", "RedguardRaceVampire", "DA13AfflictedRace"
                DesiredRaceName = "Human"
            Case "DarkElfRace", "DarkElfRaceVampire", "HighElfRace", "HighElfRaceVampire", "WoodElfRace", "WoodElfRaceVampire"
                DesiredRaceName = "Elf"
            Case "BretonRaceChild", "BretonRaceChildVampire", "ImperialRaceChild", "NordRaceChild", "RedguardRaceChild"
                DesiredRaceName = "Child"
            Case "DremoraRace"
                DesiredRaceName = "Dremora"
            Case "KhajiitRace", "KhajiitRaceVampire"
                DesiredRaceName = "Khajiit"
            Case "OrcRace", "OrcRaceVampire"
                DesiredRaceName = "Orc"
            Case Else
                DesiredRaceName = Nothing
        End Select

        ' Each record can add to at most one combo, chosen by its Type. Records whose Type has no
        ' Case here are ignored.
        For Index = 0 To HDPTs.Items.Count - 1

            CurrentHDPT = HDPTs.Items(Index)
            Select Case CurrentHDPT.Type
                Case 2 'Eyes

                    Select Case DesiredRaceName
                        ' Adult races need both the group name and the gender in the EDID. For
                        ' example, an Elf male eye needs "Elf" and "Male".
                        Case "Argonian", "Orc", "Khajiit", "Dremora", "Human", "Elf"
                            If Not CurrentHDPT.EDID.Contains(DesiredRaceName) Then Continue For
                            If Not CurrentHDPT.EDID.Contains(CurrentGender) Then Continue For
                            cboAEyesColor.Items.Add(CurrentHDPT.EDID)
                        ' Child eyes are filtered on "Child" only, with no gender test.
                        Case "Child"
                            If Not CurrentHDPT.EDID.Contains(DesiredRaceName) Then Continue For
                            cboAEyesColor.Items.Add(CurrentHDPT.EDID)

                    End Select

                Case 3 'Hair

                    Select Case DesiredRaceName
                        Case "Argonian", "Orc", "Dremora", "Elf"
                            If Not CurrentHDPT.EDID.Contains(DesiredRaceName) Then Continue For
                            If Not CurrentHDPT.EDID.Contains(CurrentGender) Then Continue For
                            ' With the existence check on, NifPath is lowercased and searched for
                            ' inside each lowercased full file path. For example, a NifPath of
                            ' "Actors\Character\Character Assets\Hair\HairA.nif" matches
                            ' "…\data\meshes\actors\character\character assets\hair\haira.nif". A
                            ' record with no NifPath is skipped.
                            If chkAHairE.Checked = True Then
                                If CurrentHDPT.NifPath Is Nothing Then Continue For
                                Dim MeshPath As String = CurrentHDPT.NifPath.ToLower
                                Dim ListCheck As String
                                For FLIndex = 0 To HairList.Length - 1
                                    ' Rewriting the platform separator to "\" puts the file paths
                                    ' into the same backslash form that the search string is
                                    ' compared in.
                                    ListCheck = HairList(FLIndex).Replace(IO.Path.DirectorySeparatorChar, "\").ToLower
                                    If ListCheck.Contains(MeshPath) Then cboAHair.Items.Add(CurrentHDPT.EDID)
                                Next
                            Else
                                cboAHair.Items.Add(CurrentHDPT.EDID)
                            End If
                        ' Khajiit hair is kept unless it names the other gender. So a Khajiit hair
                        ' EDID with no gender word passes for both genders.
                        Case "Khajiit"
                            If Not CurrentHDPT.EDID.Contains(DesiredRaceName) Then Continue For
                            Dim ReversedGender As String
                            Select Case CurrentGender
                                ' Any gender other than "Female" is treated as male, which
                                ' excludes "Female" records.
                                Case "Female" : ReversedGender = "Male"
                                Case Else : ReversedGender = "Female"
                            End Select
                            If CurrentHDPT.EDID.Contains(ReversedGender) Then Continue For
                            If chkAHairE.Checked = True Then
                                If CurrentHDPT.NifPath Is Nothing Then Continue For
                                Dim MeshPath As String = CurrentHDPT.NifPath.ToLower
                                Dim ListCheck As String
                                For FLIndex = 0 To HairList.Length - 1
                                    ListCheck = HairList(FLIndex).Replace(IO.Path.DirectorySeparatorChar, "\").ToLower
                                    If ListCheck.Contains(MeshPath) Then cboAHair.Items.Add(CurrentHDPT.EDID)
                                Next
                            Else
                                cboAHair.Items.Add(CurrentHDPT.EDID)
                            End If

                        ' Human-group hair ignores the "Human" word and instead needs one of four
                        ' adult race names and the gender. Breton races therefore draw from these,
                        ' and child hair is excluded even when it names one of those races.
                        Case "Human"
                            If CurrentHDPT.EDID.Contains("Child") Then Continue For
                            If Not CurrentHDPT.EDID.Contains(CurrentGender) Then Continue For
                            If Not (CurrentHDPT.EDID.Contains("Nord") Or CurrentHDPT.EDID.Contains("Imperial") Or CurrentHDPT.EDID.Contains("Redguard") Or CurrentHDPT.EDID.Contains("Elder")) Then Continue For
                            If chkAHairE.Checked = True Then
                                If CurrentHDPT.NifPath Is Nothing Then Continue For
                                Dim MeshPath As String = CurrentHDPT.NifPath.ToLower
                                Dim ListCheck As String
                                For FLIndex = 0 To HairList.Length - 1
                                    ListCheck = HairList(FLIndex).Replace(IO.Path.DirectorySeparatorChar, "\").ToLower
                                    If ListCheck.Contains(MeshPath) Then cboAHair.Items.Add(CurrentHDPT.EDID)
                                Next
                            Else
                                cboAHair.Items.Add(CurrentHDPT.EDID)
                            End If

                        ' Child hair needs only "Child" in the EDID, with no gender test.
                        Case "Child"
                            If Not CurrentHDPT.EDID.Contains(DesiredRaceName) Then Continue For
                            If chkAHairE.Checked = True Then
                                If CurrentHDPT.NifPath Is Nothing Then Continue For
                                Dim MeshPath As String = CurrentHDPT.NifPath.ToLower
                                Dim ListCheck As String
                                For FLIndex = 0 To HairList.Length - 1
                                    ListCheck = HairList(FLIndex).Replace(IO.Path.DirectorySeparatorChar, "\").ToLower
                                    If ListCheck.Contains(MeshPath) Then cboAHair.Items.Add(CurrentHDPT.EDID)
                                Next
                            Else
                                cboAHair.Items.Add(CurrentHDPT.EDID)
                            End If

                    End Select

                Case clsTES5Mod.HDPTTypes.FacialHair

                    ' Females get no facial hair records, so cboAFacialHair holds only "--NONE--"
                    ' for them.
                    If CurrentGender = "Female" Then Continue For

                    ' Only the Khajiit, Orc, Elf and Human groups get beards. Argonian, Child and
                    ' Dremora fall through with none.
                    Select Case DesiredRaceName
                        Case "Khajiit"
                            If Not CurrentHDPT.EDID.Contains("Khajiit") Then Continue For
                            If chkAFacialHairE.Checked = True Then
                                If CurrentHDPT.NifPath Is Nothing Then Continue For
                                Dim MeshPath As String = CurrentHDPT.NifPath.ToLower
                                Dim ListCheck As String
                                For FLIndex = 0 To FacialHairList.Length - 1
                                    ListCheck = FacialHairList(FLIndex).Replace(IO.Path.DirectorySeparatorChar, "\").ToLower
                                    If ListCheck.Contains(MeshPath) Then cboAFacialHair.Items.Add(CurrentHDPT.EDID)
                                Next
                            Else
                                cboAFacialHair.Items.Add(CurrentHDPT.EDID)
                            End If
                        ' Orcs and elves share the "Human" beards, and these are not filtered by
                        ' gender.
                        Case "Orc", "Elf", "Human"
                            If Not CurrentHDPT.EDID.Contains("Human") Then Continue For
                            If chkAFacialHairE.Checked = True Then
                                If CurrentHDPT.NifPath Is Nothing Then Continue For
                                Dim MeshPath As String = CurrentHDPT.NifPath.ToLower
                                Dim ListCheck As String
                                For FLIndex = 0 To FacialHairList.Length - 1
                                    ListCheck = FacialHairList(FLIndex).Replace(IO.Path.DirectorySeparatorChar, "\").ToLower
                                    If ListCheck.Contains(MeshPath) Then cboAFacialHair.Items.Add(CurrentHDPT.EDID)
                                Next
                            Else
                                cboAFacialHair.Items.Add(CurrentHDPT.EDID)
                            End If

                    End Select

                Case 5 'Scars / Markings

                    Select Case DesiredRaceName
                        Case "Argonian", "Khajiit"
                            If Not CurrentHDPT.EDID.Contains(DesiredRaceName) Then Continue For
                            If Not CurrentHDPT.EDID.Contains(CurrentGender) Then Continue For
                            cboAMarks.Items.Add(CurrentHDPT.EDID)
                        ' Orc, Elf and Human marks come from the "Human" records, with the gender
                        ' test applied first.
                        Case "Orc", "Elf", "Human"
                            If Not CurrentHDPT.EDID.Contains(CurrentGender) Then Continue For
                            If Not CurrentHDPT.EDID.Contains("Human") Then Continue For
                            cboAMarks.Items.Add(CurrentHDPT.EDID)

                    End Select

                Case 6 'Brows

                    ' Khajiit, Child and Dremora have no brows branch, so their brows combo keeps
                    ' only "--NONE--".
                    Select Case DesiredRaceName
                        Case "Argonian", "Human"
                            If Not CurrentHDPT.EDID.Contains(DesiredRaceName) Then Continue For
                            If Not CurrentHDPT.EDID.Contains(CurrentGender) Then Continue For
                            cboABrows.Items.Add(CurrentHDPT.EDID)
                        Case "Elf"
                            If Not CurrentHDPT.EDID.Contains(CurrentGender) Then Continue For
                            If Not CurrentHDPT.EDID.Contains("Human") Then Continue For
                            cboABrows.Items.Add(CurrentHDPT.EDID)
                        ' Orcs may use either the "Human" brows or brows naming "Orc", provided
                        ' the gender matches.
                        Case "Orc"
                            If Not CurrentHDPT.EDID.Contains(CurrentGender) Then Continue For
                            If Not (CurrentHDPT.EDID.Contains("Human") Or CurrentHDPT.EDID.Contains("Orc")) Then Continue For
                            cboABrows.Items.Add(CurrentHDPT.EDID)
                    End Select

            End Select

        Next

    End Sub
    ''' <summary>
    ''' Fills only cboAHair, using the same race mapping, filters and mesh-existence test as the
    ''' hair branch of PopulateAParts.
    ''' </summary>
    Private Sub PopulateAHair(ByVal CurrentRace As String, ByVal CurrentGender As String)

        cboAHair.Items.Add("--NONE--")
        Dim HairList() As String
        Dim DesiredRaceName As String
        Dim CurrentHDPT As clsTES5Mod.clsHDPT


        ' Empty unless chkAHairE is checked and the hair folder can be listed. In that case, a
        ' checked box with no files lets no hair through.
        ReDim HairList(-1)
        If chkAHairE.Checked = True Then
            Try
                If Directory.Exists(SkyrimInstalledPath & "\Data\meshes\actors\character\character assets\hair") Then
                    HairList = Directory.GetFiles(SkyrimInstalledPath & "\Data\meshes\actors\character\character assets\hair", "*.nif", SearchOption.AllDirectories)
                End If
            Catch ex As DirectoryNotFoundException

            Catch ex As Exception

            End Try
        End If

        ' Unlisted races give Nothing, so the loop adds nothing past "--NONE--".
        Select Case CurrentRace
            Case "ArgonianRace", "ArgonianRaceVampire"
                DesiredRaceName = "Argonian"
            Case "BretonRace", "BretonRaceVampire", "ElderRace", "ElderRaceVampire", "ImperialRace", "ImperialRaceVampire", "NordRace", "NordRaceAstrid", "NordRaceVampire", "RedguardRace", "RedguardRaceVampire", "DA13AfflictedRace"
                DesiredRaceName = "Human"
            Case "DarkElfRace", "DarkElfRaceVampire", "HighElfRace", "HighElfRaceVampire", "WoodElfRace", "WoodElfRaceVampire"
                DesiredRaceName = "Elf"
            Case "BretonRaceChild", "BretonRaceChildVampire", "ImperialRaceChild", "NordRaceChild", "RedguardRaceChild"
                DesiredRaceName = "Child"
            Case "DremoraRace"
                DesiredRaceName = "Dremora"
            Case "KhajiitRace", "KhajiitRaceVampire"
                DesiredRaceName = "Khajiit"
            Case "OrcRace", "OrcRaceVampire"
                DesiredRaceName = "Orc"
            Case Else
                DesiredRaceName = Nothing
        End Select

        For Index = 0 To HDPTs.Items.Count - 1

            CurrentHDPT = HDPTs.Items(Index)

            ' Only Type 3 records (hair) are considered here.
            If CurrentHDPT.Type <> 3 Then Continue For

            Select Case DesiredRaceName

                Case "Argonian", "Orc", "Dremora", "Elf"
                    If Not CurrentHDPT.EDID.Contains(DesiredRaceName) Then Continue For
                    If Not CurrentHDPT.EDID.Contains(CurrentGender) Then Continue For
                    ' Hair is added once for each found file whose lowercased path contains the
                    ' lowercased NifPath.
                    If chkAHairE.Checked = True Then
                        If CurrentHDPT.NifPath Is Nothing Then Continue For
                        Dim MeshPath As String = CurrentHDPT.NifPath.ToLower
                        Dim ListCheck As String
                        For FLIndex = 0 To HairList.Length - 1
                            ListCheck = HairList(FLIndex).Replace(IO.Path.DirectorySeparatorChar, "\").ToLower
                            If ListCheck.Contains(MeshPath) Then cboAHair.Items.Add(CurrentHDPT.EDID)
                        Next
                    Else
                        cboAHair.Items.Add(CurrentHDPT.EDID)
                    End If
                ' Excludes only records naming the opposite gender, so gender-neutral Khajiit hair
                ' is listed for both.
                Case "Khajiit"
                    If Not CurrentHDPT.EDID.Contains(DesiredRaceName) Then Continue For
                    Dim ReversedGender As String
                    Select Case CurrentGender
                        Case "Female" : ReversedGender = "Male"
                        Case Else : ReversedGender = "Female"
                    End Select
                    If CurrentHDPT.EDID.Contains(ReversedGender) Then Continue For
                    If chkAHairE.Checked = True Then
                        If CurrentHDPT.NifPath Is Nothing Then Continue For
                        Dim MeshPath As String = CurrentHDPT.NifPath.ToLower
                        Dim ListCheck As String
                        For FLIndex = 0 To HairList.Length - 1
                            ListCheck = HairList(FLIndex).Replace(IO.Path.DirectorySeparatorChar, "\").ToLower
                            If ListCheck.Contains(MeshPath) Then cboAHair.Items.Add(CurrentHDPT.EDID)
                        Next
                    Else
                        cboAHair.Items.Add(CurrentHDPT.EDID)
                    End If

                ' Requires the gender plus a Nord, Imperial, Redguard or Elder EDID, and rejects
                ' any containing "Child".
                Case "Human"
                    If CurrentHDPT.EDID.Contains("Child") Then Continue For
                    If Not CurrentHDPT.EDID.Contains(CurrentGender) Then Continue For
                    If Not (CurrentHDPT.EDID.Contains("Nord") Or CurrentHDPT.EDID.Contains("Imperial") Or CurrentHDPT.EDID.Contains("Redguard") Or CurrentHDPT.EDID.Contains("Elder")) Then Continue For
                    If chkAHairE.Checked = True Then
                        If CurrentHDPT.NifPath Is Nothing Then Continue For
                        Dim MeshPath As String = CurrentHDPT.NifPath.ToLower
                        Dim ListCheck As String
                        For FLIndex = 0 To HairList.Length - 1
                            ListCheck = HairList(FLIndex).Replace(IO.Path.DirectorySeparatorChar, "\").ToLower
                            If ListCheck.Contains(MeshPath) Then cboAHair.Items.Add(CurrentHDPT.EDID)
                        Next
                    Else
                        cboAHair.Items.Add(CurrentHDPT.EDID)
                    End If

                ' Child hair filters on "Child" alone, so both genders see the same list.
                Case "Child"
                    If Not CurrentHDPT.EDID.Contains(DesiredRaceName) Then Continue For
                    If chkAHairE.Checked = True Then
                        If CurrentHDPT.NifPath Is Nothing Then Continue For
                        Dim MeshPath As String = CurrentHDPT.NifPath.ToLower
                        Dim ListCheck As String
                        For FLIndex = 0 To HairList.Length - 1
                            ListCheck = HairList(FLIndex).Replace(IO.Path.DirectorySeparatorChar, "\").ToLower
                            If ListCheck.Contains(MeshPath) Then cboAHair.Items.Add(CurrentHDPT.EDID)
                        Next
                    Else
                        cboAHair.Items.Add(CurrentHDPT.EDID)
                    End If

            End Select


        Next


    End Sub

#End Region

End Class

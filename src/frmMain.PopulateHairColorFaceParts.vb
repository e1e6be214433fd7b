' Fills the appearance combo boxes with choices that fit an NPC's race and gender, then sets
' default selections. Each populate routine first adds a "--NONE--" entry, so index 0 is always
' the empty choice. It then maps the race editor ID onto a race group and adds the matching items:
' hair colors from the loaded CLFM records, facial hair from HDPT records (optionally checked
' against beard meshes on disk), and numbered eye, nose and lip names. These routines only add
' items, so calling one again without clearing its box would duplicate entries.
' SetDefaultAppearanceInputUIs depends on the boxes already holding at least two items.
Imports System.IO
Imports Skyrim_NPC_Editor.clsTES5Mod
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hair color choices come from every loaded CLFM record whose EDID fits the race group, and
    ''' the gender argument plays no part. An unrecognized race leaves only "--NONE--".
    ''' </summary>
    Private Sub PopulateAHairColor(ByVal CurrentRace As String, ByVal CurrentGender As String)
        cboAHairColor.Items.Add("--NONE--")
        Dim Race As String
        Dim i As Integer
        Dim EDID As String

        ' Vampire, child and variant races collapse into a shared group, so the filter below only
        ' has to test a handful of values. Case Else leaves Race as Nothing, which matches no
        ' branch in the loop.
        Select Case CurrentRace
            Case "ArgonianRace", "ArgonianRaceVampire"
                Race = "Argonian"
            Case "BretonRace", "BretonRaceVampire", "ElderRace", "ElderRaceVampire", _
                    "ImperialRace", "ImperialRaceVampire", "NordRace", "NordRaceAstrid", _
                    "NordRaceVampire", "RedguardRace", "RedguardRaceVampire", "DA13AfflictedRace"
                Race = "Human"
            Case "DarkElfRace", "DarkElfRaceVampire", "HighElfRace", "HighElfRaceVampire", _
                    "WoodElfRace", "WoodElfRaceVampire"
                Race = "Elf"
            Case "BretonRaceChild", "BretonRaceChildVampire", "ImperialRaceChild", _
                    "NordRaceChild", "RedguardRaceChild"
                Race = "Child"
            Case "DremoraRace"
                Race = "Dremora"
            Case "KhajiitRace", "KhajiitRaceVampire"
                Race = "Khajiit"
            Case "OrcRace", "OrcRaceVampire"
                Race = "Orc"
            Case Else
                Race = Nothing
        End Select

        ' Six groups accept EDIDs containing "HairColor", while Argonians accept "FeatherColor"
        ' instead. Contains is case-sensitive, so an EDID containing "haircolor" in lower case is
        ' skipped.
        For i = 0 To (CLFMs.Items.Count - 1)
            EDID = CLFMs.Items(i).EDID
            Select Case Race
                Case "Human", "Elf", "Orc", "Child", "Khajiit", "Dremora"
                    If EDID.Contains("HairColor") Then
                        cboAHairColor.Items.Add(EDID)
                    End If
                Case "Argonian"
                    If EDID.Contains("FeatherColor") Then
                        cboAHairColor.Items.Add(EDID)
                    End If
            End Select
        Next i
    End Sub

    ''' <summary>
    ''' Female NPCs get only "--NONE--". For others, a facial hair part is offered when its EDID
    ''' fits the race group. When chkAFacialHairE is checked, the part is offered only if its mesh
    ''' path also appears among the beard .nif files found on disk.
    ''' </summary>
    Private Sub PopulateAFacialHair(ByVal CurrentRace As String, ByVal CurrentGender As String)
        cboAFacialHair.Items.Add("--NONE--") 'Add "none" option to facial hair layers

        If CurrentGender = "Female" Then Exit Sub

        Dim BeardFiles = New String() {}
        If chkAFacialHairE.Checked Then
            Try
                ' Collects every .nif under the beards folder, subfolders included. If the folder
                ' is missing or any exception occurs, BeardFiles stays an empty array, so no
                ' beards are added in checked mode.
                If Directory.Exists(SkyrimInstalledPath & "\Data\meshes\actors\character\character assets\beards") Then BeardFiles = Directory.GetFiles(SkyrimInstalledPath & "\Data\meshes\actors\character\character assets\beards", "*.nif", SearchOption.AllDirectories)
            Catch Ex As DirectoryNotFoundException

            Catch ex2 As Exception

            End Try
        End If

        ' Uses the same race grouping as the hair color list. Only the Khajiit and Orc/Elf/Human
        ' groups are handled below, so Argonian, Child and Dremora NPCs end up with only
        ' "--NONE--".
        Dim Race As String
        Select Case CurrentRace
            Case "ArgonianRace", "ArgonianRaceVampire"
                Race = "Argonian"
            Case "BretonRace", "BretonRaceVampire", "ElderRace", "ElderRaceVampire", _
                    "ImperialRace", "ImperialRaceVampire", "NordRace", "NordRaceAstrid", _
                    "NordRaceVampire", "RedguardRace", "RedguardRaceVampire", "DA13AfflictedRace"
                Race = "Human"
            Case "DarkElfRace", "DarkElfRaceVampire", "HighElfRace", "HighElfRaceVampire", _
                    "WoodElfRace", "WoodElfRaceVampire"
                Race = "Elf"
            Case "BretonRaceChild", "BretonRaceChildVampire", "ImperialRaceChild", _
                    "NordRaceChild", "RedguardRaceChild"
                Race = "Child"
            Case "DremoraRace"
                Race = "Dremora"
            Case "KhajiitRace", "KhajiitRaceVampire"
                Race = "Khajiit"
            Case "OrcRace", "OrcRaceVampire"
                Race = "Orc"
            Case Else
                Race = Nothing
        End Select

        Dim i As Integer
        Dim x As Integer
        Dim HDPT As clsHDPT
        For i = 0 To (HDPTs.Items.Count - 1)
            HDPT = HDPTs.Items(i)
            ' Skips any head part whose type is not FacialHair.
            If HDPT.Type = clsTES5Mod.HDPTTypes.FacialHair Then
                Select Case Race
                    Case "Khajiit"
                        If HDPT.EDID.Contains("Khajiit") Then
                            If chkAFacialHairE.Checked Then
                                ' In checked mode, a part with no mesh path cannot be matched
                                ' against a file, so it jumps straight to the next record.
                                If HDPT.NifPath Is Nothing Then GoTo SkipBeard
                                Dim Beard As String = HDPT.NifPath.ToLower
                                Dim BeardFile As String
                                For x = 0 To (BeardFiles.Length - 1)
                                    ' Both sides are lower-cased, and the file path uses
                                    ' backslashes, so the substring test ignores case and
                                    ' separator style. The EDID is added once for each beard file
                                    ' whose full path contains the part's NifPath.
                                    BeardFile = BeardFiles(x).Replace(IO.Path.DirectorySeparatorChar, "\").ToLower
                                    If BeardFile.Contains(Beard) Then cboAFacialHair.Items.Add(HDPT.EDID)
                                Next x
                            Else
                                cboAFacialHair.Items.Add(HDPT.EDID)
                            End If
                        End If
                    Case "Orc", "Elf", "Human"
                        ' Orc, Elf and Human NPCs all share the facial hair parts whose EDID
                        ' contains "Human".
                        If HDPT.EDID.Contains("Human") Then
                            If chkAFacialHairE.Checked Then
                                If HDPT.NifPath Is Nothing Then GoTo SkipBeard
                                Dim Beard As String = HDPT.NifPath.ToLower
                                Dim BeardFile As String
                                For x = 0 To (BeardFiles.Length - 1)
                                    BeardFile = BeardFiles(x).Replace(IO.Path.DirectorySeparatorChar, "\").ToLower
                                    If BeardFile.Contains(Beard) Then cboAFacialHair.Items.Add(HDPT.EDID)
                                Next x
                            Else
                                cboAFacialHair.Items.Add(HDPT.EDID)
                            End If
                        End If
                End Select
            End If
' Target of the GoTo jumps above, which skip to the next head part.
SkipBeard:
        Next i
    End Sub

    ''' <summary>
    ''' Adds names built as "EyesType" plus a number. Argonian and Khajiit get EyesType1 to
    ''' EyesType5. Adult humanoid races get 1 to 37 when the gender is "Male", and 1 to 28 for any
    ''' other gender value. Child races and unlisted races get only "--NONE--".
    ''' </summary>
    Private Sub PopulateAEyes(ByVal CurrentRace As String, ByVal CurrentGender As String)
        cboAEyes.Items.Add("--NONE--")
        Select Case CurrentRace
            Case "ArgonianRace", "ArgonianRaceVampire"
                Dim i As Integer
                For i = 1 To 5
                    cboAEyes.Items.Add("EyesType" & i.ToString)
                Next i
            Case "BretonRace", "BretonRaceVampire", _
                    "DA13AfflictedRace", "ElderRace", "ElderRaceVampire", _
                    "ImperialRace", "ImperialRaceVampire", "NordRace", "NordRaceAstrid", _
                    "NordRaceVampire", "RedguardRace", "RedguardRaceVampire", _
                    "DarkElfRace", "DarkElfRaceVampire", "HighElfRace", "HighElfRaceVampire", _
                    "WoodElfRace", "WoodElfRaceVampire", _
                    "DremoraRace", _
                    "OrcRace", "OrcRaceVampire"
                If CurrentGender = "Male" Then
                    Dim i As Integer
                    For i = 1 To 37
                        cboAEyes.Items.Add("EyesType" & i.ToString)
                    Next i
                Else
                    Dim i As Integer
                    For i = 1 To 28
                        cboAEyes.Items.Add("EyesType" & i.ToString)
                    Next i
                End If
            Case "BretonRaceChild", "BretonRaceChildVampire", _
            "ImperialRaceChild", "NordRaceChild", "RedguardRaceChild"
            Case "KhajiitRace", "KhajiitRaceVampire"
                Dim i As Integer
                For i = 1 To 5
                    cboAEyes.Items.Add("EyesType" & i.ToString)
                Next i
        End Select
    End Sub

    ''' <summary>
    ''' Adds "NoseType1" up to "NoseType5" for Argonian and Khajiit, and up to "NoseType30" for the
    ''' adult humanoid races, with no gender split. Child races and unlisted races keep only
    ''' "--NONE--".
    ''' </summary>
    Private Sub PopulateANose(ByVal CurrentRace As String, ByVal CurrentGender As String)
        cboANose.Items.Add("--NONE--")
        Select Case CurrentRace
            Case "ArgonianRace", "ArgonianRaceVampire"
                Dim i As Integer
                For i = 1 To 5
                    cboANose.Items.Add("NoseType" & i.ToString)
                Next i
            Case "BretonRace", "BretonRaceVampire", _
                    "DA13AfflictedRace", "ElderRace", "ElderRaceVampire", _
                    "ImperialRace", "ImperialRaceVampire", "NordRace", "NordRaceAstrid", _
                    "NordRaceVampire", "RedguardRace", "RedguardRaceVampire", _
                    "DarkElfRace", "DarkElfRaceVampire", "HighElfRace", "HighElfRaceVampire", _
                    "WoodElfRace", "WoodElfRaceVampire", _
                    "DremoraRace", _
                    "OrcRace", "OrcRaceVampire"
                Dim i As Integer
                For i = 1 To 30
                    cboANose.Items.Add("NoseType" & i.ToString)
                Next i
            Case "BretonRaceChild", "BretonRaceChildVampire", _
                    "ImperialRaceChild", "NordRaceChild", "RedguardRaceChild"
            Case "KhajiitRace", "KhajiitRaceVampire"
                Dim i As Integer
                For i = 1 To 5
                    cboANose.Items.Add("NoseType" & i.ToString)
                Next i
        End Select
    End Sub

    ''' <summary>
    ''' Follows the nose pattern, using "LipType" names: 5 for Argonian and Khajiit, 30 for the
    ''' adult humanoid races, and none for child races.
    ''' </summary>
    Private Sub PopulateALips(ByVal CurrentRace As String, ByVal CurrentGender As String)
        cboALips.Items.Add("--NONE--")
        Select Case CurrentRace
            Case "ArgonianRace", "ArgonianRaceVampire"
                Dim i As Integer
                For i = 1 To 5
                    cboALips.Items.Add("LipType" & i.ToString)
                Next i
            Case "BretonRace", "BretonRaceVampire", _
                    "DA13AfflictedRace", "ElderRace", "ElderRaceVampire", _
                    "ImperialRace", "ImperialRaceVampire", "NordRace", "NordRaceAstrid", _
                    "NordRaceVampire", "RedguardRace", "RedguardRaceVampire", _
                    "DarkElfRace", "DarkElfRaceVampire", "HighElfRace", "HighElfRaceVampire", _
                    "WoodElfRace", "WoodElfRaceVampire", _
                    "DremoraRace", _
                    "OrcRace", "OrcRaceVampire"
                Dim i As Integer
                For i = 1 To 30
                    cboALips.Items.Add("LipType" & i.ToString)
                Next i
            Case "BretonRaceChild", "BretonRaceChildVampire", _
                    "ImperialRaceChild", "NordRaceChild", "RedguardRaceChild"
                'Do nothing
            Case "KhajiitRace", "KhajiitRaceVampire"
                Dim i As Integer
                For i = 1 To 5
                    cboALips.Items.Add("LipType" & i.ToString)
                Next i
        End Select
    End Sub

    ''' <summary>
    ''' Index 1 is the first real entry after "--NONE--". For example, a NordRace NPC's hair color
    ''' box starts on the first CLFM EDID containing "HairColor". If a box holds only "--NONE--", as
    ''' with an unrecognized race, setting index 1 throws ArgumentOutOfRangeException. The weight
    ''' value of 50 must also lie within nudAWeight's Minimum and Maximum.
    ''' </summary>
    Private Sub SetDefaultAppearanceInputUIs()
        cboAHair.SelectedIndex = 1
        cboAHairColor.SelectedIndex = 1
        cboAEyesColor.SelectedIndex = 1
        nudAWeight.Value = 50
    End Sub
End Class

Imports System.Windows.Forms

''' <summary>
''' Holds the pieces of one NPC head: a root node and its file name, a bone list, a parts root,
''' mouth and head part structures, per-category part lists and a hair colour. NewHead seeds a fresh
''' root, two bones and the parts root, and CleanBones later prunes every bone that no attached part
''' references.
''' </summary>
Public Class clsNPCHeadStructure

    Public Root As clsBSFadeNode
    Public RootName As String

    Public Bones As New List(Of clsNiNode)
    Public BonesName As New List(Of String)

    Public PartsRoot As clsNiNode
    Public PartsRootName As String

    Public MouthStructure As clsNPCHeadPartStructure
    Public HeadStructure As clsNPCHeadPartStructure

    Public HairExternal As Boolean = False
    Public HairName As String
    Public HairPartsStructure As New List(Of clsNPCHeadPartStructure)

    Public FacialHairExternal As Boolean = False
    Public FacialHairName As String
    Public FacialHairPartsStructure As New List(Of clsNPCHeadPartStructure)

    Public BrowsExternal As Boolean = False
    Public BrowsName As String
    Public BrowsPartsStructure As New List(Of clsNPCHeadPartStructure)

    Public EyesExternal As Boolean = False
    Public EyesName As String
    Public EyesPartsStructure As New List(Of clsNPCHeadPartStructure)

    Public MarksExternal As Boolean = False
    Public MarksName As String
    Public MarksPartsStructure As New List(Of clsNPCHeadPartStructure)

    Public HairColor As clsColor3

    ''' <summary>
    ''' Each bone is tested against, in order: the two fixed names, head skin, head BSkin, mouth
    ''' skin, mouth BSkin, then hair, facial hair, brows, marks and eyes, checking each part's skin
    ''' list before its BSkin list. The first match keeps the bone and stops the checks.
    ''' </summary>
    Public Sub CleanBones()
        For I As Integer = Bones.Count - 1 To 0 Step -1
            ' MustKeep is declared inside the loop, so it starts False again for every bone.
            Dim MustKeep As Boolean = False
            ' Every bone, kept or not, gets an identity transform before the keep checks run.
            Bones(I).Rotation = New clsMatrix33(1, 0, 0, 0, 1, 0, 0, 0, 1)
            Bones(I).Scale = 1
            Bones(I).Translation = New clsVector3(0, 0, 0)
            ' Head and Spine2 are always kept; NewHead adds both.
            If BonesName(I) = "NPC Head [Head]" Then
                Continue For
            End If
            If BonesName(I) = "NPC Spine2 [Spn2]" Then
                Continue For
            End If
            ' A bone survives only if some present part's skin or BSkin names it. A null head or
            ' mouth and empty part lists keep nothing.
            If HeadStructure IsNot Nothing Then
                If HeadStructure.SkinBonesName.Contains(BonesName(I)) Then
                    Continue For
                End If
            End If
            If HeadStructure IsNot Nothing Then
                If HeadStructure.BSkinBonesName.Contains(BonesName(I)) Then
                    Continue For
                End If
            End If
            ' The mouth is tested only after both head lists miss, and the part lists only after
            ' the mouth misses.
            If MouthStructure IsNot Nothing Then
                If MouthStructure.SkinBonesName.Contains(BonesName(I)) Then
                    Continue For
                End If
            End If
            If MouthStructure IsNot Nothing Then
                If MouthStructure.BSkinBonesName.Contains(BonesName(I)) Then
                    Continue For
                End If
            End If
            ' MustKeep only turns true and then skips the rest of the checks, so it needs no reset
            ' between part lists.
            For J As Integer = 0 To HairPartsStructure.Count - 1
                If HairPartsStructure(J).SkinBonesName.Contains(BonesName(I)) Then
                    MustKeep = True
                    Exit For
                ElseIf HairPartsStructure(J).BSkinBonesName.Contains(BonesName(I)) Then
                    MustKeep = True
                    Exit For
                End If
            Next
            If MustKeep Then
                Continue For
            End If
            For J As Integer = 0 To FacialHairPartsStructure.Count - 1
                If FacialHairPartsStructure(J).SkinBonesName.Contains(BonesName(I)) Then
                    MustKeep = True
                    Exit For
                ElseIf FacialHairPartsStructure(J).BSkinBonesName.Contains(BonesName(I)) Then
                    MustKeep = True
                    Exit For
                End If
            Next
            If MustKeep Then
                Continue For
            End If
            For J As Integer = 0 To BrowsPartsStructure.Count - 1
                If BrowsPartsStructure(J).SkinBonesName.Contains(BonesName(I)) Then
                    MustKeep = True
                    Exit For
                ElseIf BrowsPartsStructure(J).BSkinBonesName.Contains(BonesName(I)) Then
                    MustKeep = True
                    Exit For
                End If
            Next
            If MustKeep Then
                Continue For
            End If
            For J As Integer = 0 To MarksPartsStructure.Count - 1
                If MarksPartsStructure(J).SkinBonesName.Contains(BonesName(I)) Then
                    MustKeep = True
                    Exit For
                ElseIf MarksPartsStructure(J).BSkinBonesName.Contains(BonesName(I)) Then
                    MustKeep = True
                    Exit For
                End If
            Next
            If MustKeep Then
                Continue For
            End If
            For J As Integer = 0 To EyesPartsStructure.Count - 1
                If EyesPartsStructure(J).SkinBonesName.Contains(BonesName(I)) Then
                    MustKeep = True
                    Exit For
                ElseIf EyesPartsStructure(J).BSkinBonesName.Contains(BonesName(I)) Then
                    MustKeep = True
                    Exit For
                End If
            Next
            If MustKeep Then
                Continue For
            End If
            ' Remove deletes the first equal item, so this relies on each node and each name
            ' appearing only once.
            Bones.Remove(Bones(I))
            BonesName.Remove(BonesName(I))
        Next
    End Sub

    ''' <summary>
    ''' Bones and names are appended to whatever the lists already hold, since nothing is cleared
    ''' first. On empty lists, Spine2 lands at index 0 and Head at index 1, and CleanBones always
    ''' keeps both names.
    ''' </summary>
    Public Sub NewHead(NPCFormID As UInt32, HairColor As clsColor3)

        Me.Root = New clsBSFadeNode
        ' NewRoot runs on the fresh node before anything else is attached to it.
        Me.Root.NewRoot()
        ' The form ID is written as eight uppercase hex digits, so 0x1A2B gives "00001A2B.NIF".
        RootName = Format(NPCFormID, "X8") & ".NIF"

        ' NewBone runs on each fresh node right after it is added, so the node and its name are
        ' appended in step with each other.
        Bones.Add(New clsNiNode)
        Bones.Last.NewBone()
        BonesName.Add("NPC Spine2 [Spn2]")
        Bones.Add(New clsNiNode)
        Bones.Last.NewBone()
        BonesName.Add("NPC Head [Head]")

        ' The parts root is a separate node, not an entry in Bones, so CleanBones never resets or
        ' removes it.
        Me.PartsRoot = New clsNiNode
        Me.PartsRoot.NewBone()
        Me.PartsRootName = "BSFaceGenNiNodeSkinned"

        ' The parameter shadows the field, hence Me.
        Me.HairColor = HairColor

    End Sub

End Class

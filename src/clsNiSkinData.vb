Imports System.Windows.Forms

Public Class clsNiSkinData

    Public SkinTransform As New clsSkinTransform
    Public BoneCount As UInt32
    Public HasVertexWeights As Boolean = True
    Public Bones As New List(Of clsSkinData)

    Public Function Clone() As clsNiSkinData

        Dim NewSkinData As New clsNiSkinData

        ' The transform and every bone record are cloned, so editing the copy never touches this
        ' skin data.
        NewSkinData.SkinTransform = Me.SkinTransform.Clone
        NewSkinData.BoneCount = Me.BoneCount
        NewSkinData.HasVertexWeights = Me.HasVertexWeights
        For I As Integer = 0 To Me.Bones.Count - 1
            NewSkinData.Bones.Add(Me.Bones(I).Clone)
        Next

        Clone = NewSkinData

    End Function

    Public Function Type() As String
        Type = "NiSkinData"
    End Function

    Public Function GetSize() As UInt32

        GetSize = 0

        ' The sum is 52 bytes for the skin transform, 4 for the bone count and 1 for the weights
        ' flag, then each bone's own GetSize. With no bones the total is 57.
        GetSize += 52
        GetSize += 4
        GetSize += 1
        For I As Integer = 0 To Bones.Count - 1
            GetSize += Bones(I).GetSize
        Next

    End Function

End Class

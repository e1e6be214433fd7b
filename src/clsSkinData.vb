''' <summary>
''' The data of one bone in an NiSkinData block (BoneData): its skin transform, bounding sphere
''' and the weights of the vertices it moves.
''' </summary>
Public Class clsSkinData

    Public SkinTransForm As New clsSkinTransform
    Public Center As New clsVector3(0, 0, 0)
    Public Radius As Single
    Public VertexCount As UInt16
    Public VertexWeights As New List(Of clsVertexWeight)

    Public Function Clone() As clsSkinData

        Dim NewSkinData As New clsSkinData

        NewSkinData.SkinTransForm = Me.SkinTransForm.Clone
        NewSkinData.Center = Me.Center.Clone
        NewSkinData.Radius = Me.Radius
        NewSkinData.VertexCount = Me.VertexCount
        For I As Integer = 0 To Me.VertexWeights.Count - 1
            NewSkinData.VertexWeights.Add(Me.VertexWeights(I).Clone)
        Next

        Clone = NewSkinData

    End Function

    ''' <summary>
    ''' Transform 52, bounding sphere 16, vertex count 2 and 6 bytes a weight (the weights are
    ''' only there when the skin data has vertex weights).
    ''' </summary>
    Public Function GetSize() As UInt32

        GetSize = 0

        GetSize += 52
        GetSize += 16
        GetSize += 2
        GetSize += VertexWeights.Count * 6

    End Function

End Class

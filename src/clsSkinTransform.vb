''' <summary>
''' A skin transform (NiTransform): rotation, translation and scale, 52 bytes in the file.
''' </summary>
Public Class clsSkinTransform

    Public Rotation As New clsMatrix33(1, 0, 0, 0, 1, 0, 0, 0, 1)
    Public Translation As New clsVector3(0, 0, 0)
    Public Scale As Single = 1

    Public Function Clone() As clsSkinTransform
        Dim NewTransform As New clsSkinTransform
        NewTransform.Rotation = Me.Rotation.Clone
        NewTransform.Translation = Me.Translation.Clone
        NewTransform.Scale = Me.Scale
        Clone = NewTransform
    End Function

End Class

Imports System.Windows.Forms

''' <summary>
''' The root node of a mesh. Its fields are those of NiNode.
''' </summary>
Public Class clsBSFadeNode
    Inherits clsNiNode

    ''' <summary>
    ''' A root with no children: identity transform, flags 14.
    ''' </summary>
    Public Sub NewRoot()
        NewBone()
    End Sub

    Public Shadows Function Clone() As clsBSFadeNode
        Dim NewNode As New clsBSFadeNode
        CopyTo(NewNode)
        Clone = NewNode
    End Function

    Public Overrides Function Type() As String
        Type = "BSFadeNode"
    End Function

End Class

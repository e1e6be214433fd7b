''' <summary>
''' Named morph with a scale, per-vertex short offsets and a default amount of 1.
''' </summary>
Public Class clsTriMorphRecord
    Public Name As String
    Public Scale As Single
    Public Vertices As New List(Of clsTriShortVertex)
    Public MorphAmount As Single = 1
End Class

''' <summary>
''' Named modifier read from a mesh file, holding its vertex indices.
''' </summary>
Public Class clsTriModifierRecord
    Public Name As String
    Public VertexCount As UInt32
    Public VertexIndex As New List(Of UInteger)
    Public Vertices As New List(Of clsVector3)
End Class

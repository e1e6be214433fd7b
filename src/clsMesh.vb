Imports Microsoft.Xna.Framework

Partial Public Class clsMesh
    ''' <summary>
    ''' One draw vertex per triangle corner, in triangle order, so 100 triangles give 300 draw
    ''' vertices. Each corner takes its vertex, first UV set, normal, bitangent (as Binormal)
    ''' and tangent, so the shape must have all of them for every vertex.
    ''' </summary>
    Private Sub LoadDrawVertex()
        With MeshStructure.Shape
            ReDim DrawVertex(.Triangles.Count * 3 - 1)
            For n As Int32 = 0 To .Triangles.Count - 1
                DrawVertex(n * 3) = GetDrawVertex(.Triangles(n).P1)
                DrawVertex(n * 3 + 1) = GetDrawVertex(.Triangles(n).P2)
                DrawVertex(n * 3 + 2) = GetDrawVertex(.Triangles(n).P3)
            Next
        End With
    End Sub
    Private Function GetDrawVertex(ByVal Index As Int32) As SkyrimVertexStructure
        With MeshStructure.Shape
            GetDrawVertex.Position = New Vector3(.Vertices(Index).X, .Vertices(Index).Y, .Vertices(Index).Z)
            GetDrawVertex.TextureCoordinate = New Vector2(.UVSets(0)(Index).U, .UVSets(0)(Index).V)
            GetDrawVertex.Normal = New Vector3(.Normals(Index).X, .Normals(Index).Y, .Normals(Index).Z)
            GetDrawVertex.Binormal = New Vector3(.Bitangents(Index).X, .Bitangents(Index).Y, .Bitangents(Index).Z)
            GetDrawVertex.Tangent = New Vector3(.Tangents(Index).X, .Tangents(Index).Y, .Tangents(Index).Z)
        End With
    End Function
End Class

' Stands in for the game's own .tri morph files (head-part morphs, in the meshes archive or
' loose): it writes the layout that clsTri.GetTri reads.
'
' Public API:
'   New TriMorph(Name, Scale, Deltas)       Deltas: X, Y, Z Int16 per base vertex, flat
'   New TriModifier(Name, Indices)          Indices: vertex indexes (UInt32)
'   TriFile.Tri(Vertices, Triangles, UVs, Morphs, Optional Modifiers, Optional ModifierVertices)
'       As Byte()   Vertices / ModifierVertices: X, Y, Z flat; Triangles: P1, P2, P3 flat (also
'       written as the UV triangles); UVs: U, V flat.
Public Class TriMorph
    Public Name As String
    Public Scale As Single
    Public Deltas() As Short
    Public Sub New(Name As String, Scale As Single, Deltas() As Short)
        Me.Name = Name
        Me.Scale = Scale
        Me.Deltas = Deltas
    End Sub
End Class

Public Class TriModifier
    Public Name As String
    Public Indices() As UInt32
    Public Sub New(Name As String, Indices() As UInt32)
        Me.Name = Name
        Me.Indices = Indices
    End Sub
End Class

Public Class TriFile
    Public Shared Function Tri(Vertices() As Single, Triangles() As UInt32, UVs() As Single, Morphs() As TriMorph,
                               Optional Modifiers() As TriModifier = Nothing, Optional ModifierVertices() As Single = Nothing) As Byte()
        If Modifiers Is Nothing Then Modifiers = {}
        If ModifierVertices Is Nothing Then ModifierVertices = {}
        Dim Out As New List(Of Byte)
        Out.AddRange(EsmFile.Text("FRTRI003"))
        ' Header: vertex, triangle, rectangle counts, two unknowns, UV count, has-UV, morph count,
        ' modifier count, modifier vertex count, four unknowns.
        For Each Value As UInt32 In {CUInt(Vertices.Length \ 3), CUInt(Triangles.Length \ 3), 0UI, 0UI, 0UI, CUInt(UVs.Length \ 2),
                                     If(UVs.Length > 0, &HFFFFFFFFUI, 0UI), CUInt(Morphs.Length), CUInt(Modifiers.Length),
                                     CUInt(ModifierVertices.Length \ 3), 0UI, 0UI, 0UI, 0UI}
            Out.AddRange(BitConverter.GetBytes(Value))
        Next
        For Each Value In Vertices.Concat(ModifierVertices)
            Out.AddRange(BitConverter.GetBytes(Value))
        Next
        For Each Value In Triangles
            Out.AddRange(BitConverter.GetBytes(Value))
        Next
        For Each Value In UVs
            Out.AddRange(BitConverter.GetBytes(Value))
        Next
        For Each Value In Triangles
            Out.AddRange(BitConverter.GetBytes(Value))
        Next
        For Each Morph In Morphs
            AddName(Out, Morph.Name)
            Out.AddRange(BitConverter.GetBytes(Morph.Scale))
            For Each Value In Morph.Deltas
                Out.AddRange(BitConverter.GetBytes(Value))
            Next
        Next
        For Each Modifier In Modifiers
            AddName(Out, Modifier.Name)
            Out.AddRange(BitConverter.GetBytes(CUInt(Modifier.Indices.Length)))
            For Each Value In Modifier.Indices
                Out.AddRange(BitConverter.GetBytes(Value))
            Next
        Next
        Return Out.ToArray
    End Function

    ' Name: UInt32 length counting a closing zero byte, the characters, the zero byte.
    Private Shared Sub AddName(Out As List(Of Byte), Name As String)
        Out.AddRange(BitConverter.GetBytes(CUInt(Name.Length + 1)))
        Out.AddRange(EsmFile.Text(Name))
        Out.Add(0)
    End Sub
End Class

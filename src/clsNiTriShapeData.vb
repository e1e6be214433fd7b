Imports System.Windows.Forms

Public Class clsNiTriShapeData

    Public GroupID As Integer
    ''' <summary>
    ''' This is a 16-bit stored count, kept apart from the Vertices list. Clone copies it, and
    ''' GetSize uses the list, not this value.
    ''' </summary>
    Public VertexCount As UInt16
    Public KeepFlags As Byte
    Public CompressFlags As Byte
    Public HasVertices As Boolean
    ''' <summary>
    ''' clsMesh reads these by vertex index, together with the normals, tangents, bitangents and
    ''' first UV set, so all of them must hold an entry for each vertex it draws.
    ''' </summary>
    Public Vertices As New List(Of clsVector3)
    ''' <summary>
    ''' Bit 0: one UV set; bit 12 (4096): tangents and bitangents follow the normals.
    ''' </summary>
    Public BSDataFlags As UInt16
    Public MaterialCRC As UInt32
    Public HasNormals As Boolean
    Public Normals As New List(Of clsVector3)
    Public Tangents As New List(Of clsVector3)
    Public Bitangents As New List(Of clsVector3)
    ' Bounding Sphere
    Public Center As New clsVector3(0, 0, 0)
    Public Radius As Single
    Public HasVertexColors As Boolean
    ''' <summary>
    ''' Four values (r, g, b, a) a vertex.
    ''' </summary>
    Public VertexColors As New List(Of Single)
    ''' <summary>
    ''' One list per UV set, each holding one coordinate per vertex. clsMesh uses set 0 only.
    ''' </summary>
    Public UVSets As New List(Of List(Of clsTexCoord))
    Public ConsistencyType As UInt16
    ''' <summary>
    ''' This is the block index of the additional geometry data, -1 for none.
    ''' ConstructNifFromStructure resets it before it re-adds that block.
    ''' </summary>
    Public AdditionalDataIndex As Integer = -1
    ''' <summary>
    ''' Both counts are kept as read. Clone copies them, and GetSize counts the Triangles list
    ''' instead.
    ''' </summary>
    Public TriangleCount As UInt16
    Public TrianglePointCount As UInt32
    Public HasTriangles As Boolean
    Public Triangles As New List(Of clsTriangle)
    Public MatchGroupCount As UInt16
    ''' <summary>
    ''' Each group is written as its own 2-byte count followed by 2 bytes per value, as GetSize adds
    ''' them.
    ''' </summary>
    Public MatchGroups As New List(Of List(Of UInt16))

    ''' <summary>
    ''' This is a deep copy: vectors are cloned, UVs and triangles are rebuilt field by field, and
    ''' colour values and match groups go into new lists, so the clone shares no changeable object
    ''' with this data.
    ''' </summary>
    Public Function Clone() As clsNiTriShapeData

        Dim NewData As New clsNiTriShapeData

        NewData.GroupID = Me.GroupID
        NewData.VertexCount = Me.VertexCount
        NewData.KeepFlags = Me.KeepFlags
        NewData.CompressFlags = Me.CompressFlags
        NewData.HasVertices = Me.HasVertices
        For I As Integer = 0 To Me.Vertices.Count - 1
            NewData.Vertices.Add(Me.Vertices(I).Clone)
        Next
        NewData.BSDataFlags = Me.BSDataFlags
        NewData.MaterialCRC = Me.MaterialCRC
        NewData.HasNormals = Me.HasNormals
        For I As Integer = 0 To Me.Normals.Count - 1
            NewData.Normals.Add(Me.Normals(I).Clone)
        Next
        For I As Integer = 0 To Me.Tangents.Count - 1
            NewData.Tangents.Add(Me.Tangents(I).Clone)
        Next
        For I As Integer = 0 To Me.Bitangents.Count - 1
            NewData.Bitangents.Add(Me.Bitangents(I).Clone)
        Next
        NewData.Center = Me.Center.Clone
        NewData.Radius = Me.Radius
        NewData.HasVertexColors = Me.HasVertexColors
        NewData.VertexColors.AddRange(Me.VertexColors)
        For I As Integer = 0 To Me.UVSets.Count - 1
            Dim UVSet As New List(Of clsTexCoord)
            For J As Integer = 0 To Me.UVSets(I).Count - 1
                Dim UV As New clsTexCoord
                UV.U = Me.UVSets(I)(J).U
                UV.V = Me.UVSets(I)(J).V
                UVSet.Add(UV)
            Next
            NewData.UVSets.Add(UVSet)
        Next
        NewData.ConsistencyType = Me.ConsistencyType
        NewData.AdditionalDataIndex = Me.AdditionalDataIndex
        NewData.TriangleCount = Me.TriangleCount
        NewData.TrianglePointCount = Me.TrianglePointCount
        NewData.HasTriangles = Me.HasTriangles
        For I As Integer = 0 To Me.Triangles.Count - 1
            Dim Triangle As New clsTriangle
            Triangle.P1 = Me.Triangles(I).P1
            Triangle.P2 = Me.Triangles(I).P2
            Triangle.P3 = Me.Triangles(I).P3
            NewData.Triangles.Add(Triangle)
        Next
        NewData.MatchGroupCount = Me.MatchGroupCount
        For I As Integer = 0 To Me.MatchGroups.Count - 1
            NewData.MatchGroups.Add(New List(Of UInt16)(Me.MatchGroups(I)))
        Next

        Clone = NewData

    End Function

    Public Function Type() As String
        Type = "NiTriShapeData"
    End Function

    ''' <summary>
    ''' Sized from the lists, which hold only what the flags say is in the file: 12 bytes a
    ''' vertex, normal, tangent or bitangent, 16 a vertex colour, 8 a UV, 6 a triangle.
    ''' </summary>
    Public Function GetSize() As UInt32

        ' The fixed fields add up to 48 bytes when every list is empty. Worked example: 100
        ' vertices with normals, tangents, bitangents and one UV set, plus 50 triangles, give 48 +
        ' 1200 + 3600 + 800 + 300 = 5948.
        GetSize = 0

        GetSize += 4
        GetSize += 2
        GetSize += 1
        GetSize += 1
        GetSize += 1
        ' A vertex is three singles, 12 bytes; the stored VertexCount plays no part here.
        GetSize += Vertices.Count * 12
        GetSize += 2
        GetSize += 4
        GetSize += 1
        GetSize += Normals.Count * 12
        GetSize += Tangents.Count * 12
        GetSize += Bitangents.Count * 12
        ' This is the bounding sphere: a 12-byte centre plus a 4-byte radius.
        GetSize += 16
        GetSize += 1
        ' The list holds four singles per vertex, so each vertex colour adds 16 bytes.
        GetSize += VertexColors.Count * 4
        For I As Integer = 0 To UVSets.Count - 1
            GetSize += UVSets(I).Count * 8
        Next
        GetSize += 2
        GetSize += 4
        GetSize += 2
        GetSize += 4
        GetSize += 1
        ' A triangle is three 16-bit corner indices, 6 bytes.
        GetSize += Triangles.Count * 6
        GetSize += 2
        For I As Integer = 0 To MatchGroups.Count - 1
            ' Each match group is a 2-byte count plus 2 bytes per value; for example, a group of 5
            ' values takes 12.
            GetSize += 2 + MatchGroups(I).Count * 2
        Next

    End Function

End Class

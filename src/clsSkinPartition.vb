''' <summary>
''' One partition of an NiSkinPartition block (SkinPartition). VertexWeights and BoneIndices
''' hold WeightsPerVertex values a vertex, one after another.
''' </summary>
Public Class clsSkinPartition

    Public VertexCount As UInt16
    Public TriangleCount As UInt16
    Public BoneCount As UInt16
    Public StripCount As UInt16
    Public WeightsPerVertex As UInt16
    Public Bones As New List(Of UInt16)
    Public HasVertexMap As Boolean
    Public VertexMap As New List(Of UInt16)
    Public HasVertexWeights As Boolean
    Public VertexWeights As New List(Of Single)
    Public StripLengths As New List(Of UInt16)
    Public HasFaces As Boolean
    Public Strips As New List(Of List(Of UInt16))
    Public Triangles As New List(Of clsTriangle)
    Public HasBoneIndices As Boolean
    Public BoneIndices As New List(Of Byte)
    Public LODLevel As Byte
    Public GlobalVB As Boolean

    ''' <summary>
    ''' Clone copies deeply: each list is refilled with the same values, each strip gets its own
    ''' list and each triangle a new clsTriangle, so editing the copy never changes this partition.
    ''' </summary>
    Public Function Clone() As clsSkinPartition

        Dim NewPartition As New clsSkinPartition

        NewPartition.VertexCount = Me.VertexCount
        NewPartition.TriangleCount = Me.TriangleCount
        NewPartition.BoneCount = Me.BoneCount
        NewPartition.StripCount = Me.StripCount
        NewPartition.WeightsPerVertex = Me.WeightsPerVertex
        NewPartition.Bones.AddRange(Me.Bones)
        NewPartition.HasVertexMap = Me.HasVertexMap
        NewPartition.VertexMap.AddRange(Me.VertexMap)
        NewPartition.HasVertexWeights = Me.HasVertexWeights
        NewPartition.VertexWeights.AddRange(Me.VertexWeights)
        NewPartition.StripLengths.AddRange(Me.StripLengths)
        NewPartition.HasFaces = Me.HasFaces
        For I As Integer = 0 To Me.Strips.Count - 1
            NewPartition.Strips.Add(New List(Of UInt16)(Me.Strips(I)))
        Next
        For I As Integer = 0 To Me.Triangles.Count - 1
            Dim Triangle As New clsTriangle
            Triangle.P1 = Me.Triangles(I).P1
            Triangle.P2 = Me.Triangles(I).P2
            Triangle.P3 = Me.Triangles(I).P3
            NewPartition.Triangles.Add(Triangle)
        Next
        NewPartition.HasBoneIndices = Me.HasBoneIndices
        NewPartition.BoneIndices.AddRange(Me.BoneIndices)
        NewPartition.LODLevel = Me.LODLevel
        NewPartition.GlobalVB = Me.GlobalVB

        Clone = NewPartition

    End Function

    ''' <summary>
    ''' GetSize counts what the lists hold, not the counters or Has flags, so a list left filled
    ''' while its flag is off still adds its bytes.
    ''' </summary>
    Public Function GetSize() As UInt32

        GetSize = 0

        ' Five UInt16 counts: VertexCount, TriangleCount, BoneCount, StripCount and
        ' WeightsPerVertex.
        GetSize += 10
        GetSize += Bones.Count * 2
        ' One byte for each flag or small value: HasVertexMap here, then HasVertexWeights,
        ' HasFaces, HasBoneIndices, LODLevel and GlobalVB.
        GetSize += 1
        GetSize += VertexMap.Count * 2
        GetSize += 1
        GetSize += VertexWeights.Count * 4
        GetSize += StripLengths.Count * 2
        GetSize += 1
        For I As Integer = 0 To Strips.Count - 1
            GetSize += Strips(I).Count * 2
        Next
        ' Each triangle is three UInt16 indices, 6 bytes. For example, 2 bones, 3 mapped vertices,
        ' 6 weights, 1 triangle and 6 bone indices with no strips gives 10+4+1+6+1+24+1+6+1+6+1+1
        ' = 62.
        GetSize += Triangles.Count * 6
        GetSize += 1
        GetSize += BoneIndices.Count
        GetSize += 1
        GetSize += 1

    End Function

End Class

''' <summary>
''' One triangle as three UInt16 vertex indices, P1 to P3.
''' </summary>
Public Class clsTriangle
    Public P1 As UInt16
    Public P2 As UInt16
    Public P3 As UInt16
End Class

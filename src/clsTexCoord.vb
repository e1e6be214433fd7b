''' <summary>
''' One U,V texture coordinate pair as two single-precision values.
''' </summary>
Public Class clsTexCoord
    Public U As Single
    Public V As Single
End Class

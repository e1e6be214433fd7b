''' <summary>
''' Holds one RGB colour as three single-precision channels, nothing more.
''' </summary>
Public Class clsColor3
    Public R As Single
    Public G As Single
    Public B As Single
End Class

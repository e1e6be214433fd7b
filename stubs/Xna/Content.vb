' Stand-in for XNA Framework 4.0, namespace Microsoft.Xna.Framework.Content: ContentManager
' loads only effects; no file is read, and the same name gives the same cached Effect.
Imports Microsoft.Xna.Framework.Graphics

Namespace Microsoft.Xna.Framework.Content

    Public Class ContentManager
        Public Property RootDirectory As String
        Public ReadOnly Property ServiceProvider As IServiceProvider
        Private ReadOnly Loaded As New Dictionary(Of String, Object)
        Public Sub New(ByVal serviceProvider As IServiceProvider, ByVal rootDirectory As String)
            Me.ServiceProvider = serviceProvider
            Me.RootDirectory = rootDirectory
        End Sub
        Public Function Load(Of T)(ByVal assetName As String) As T
            If Not Loaded.ContainsKey(assetName) Then Loaded(assetName) = New Effect(Nothing, New Byte() {})
            Return CType(Loaded(assetName), T)
        End Function
    End Class

End Namespace

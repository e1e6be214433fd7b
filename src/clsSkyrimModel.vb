' Turns the head-part structures of one NPC head into drawable meshes and keeps them in step with
' edits. clsSkyrimModel holds one clsMesh each for the mouth and head, plus lists for marks,
' brows, eyes, facial hair and hair. Before the hair-like meshes are built, it copies a single
' hair colour into the tint of those parts. Each clsMesh loads its textures once, applies morphs,
' fills a vertex buffer and, at draw time, pushes its maps and flags into the effect it gets from
' the preview panel. SkyrimVertexStructure fixes the vertex layout that the buffers and the draw
' calls share, and the panel's GraphicsDevice must exist before any mesh is built.
Imports Microsoft.Xna.Framework
Imports Microsoft.Xna.Framework.Graphics

Public Class clsSkyrimModel
    Public MouthMesh As clsMesh
    Public HeadMesh As clsMesh
    Public MarksPartMeshes As New List(Of clsMesh)
    Public BrowsPartMeshes As New List(Of clsMesh)
    Public EyesPartMeshes As New List(Of clsMesh)
    Public FacialHairPartMeshes As New List(Of clsMesh)
    Public HairPartMeshes As New List(Of clsMesh)
    Public ModelStructure As clsNPCHeadStructure
    Public GraphicsControl As WinFormsGraphicsDevice.clsPreviewPanel
    ''' <summary>
    ''' Picks the colour to share: the tint of the first hair part with DrawRank 3, 5 or 6. Failing
    ''' that it takes the first facial hair part's tint, then the first brows part's, and finally
    ''' ModelStructure.HairColor. With hair ranks [1, 5], the part at index 1 supplies the colour.
    ''' </summary>
    Public Function GetHairColor() As clsColor3
        For n As Int32 = 0 To ModelStructure.HairPartsStructure.Count - 1
            If ModelStructure.HairPartsStructure(n).DrawRank = 3 Or ModelStructure.HairPartsStructure(n).DrawRank = 5 Or ModelStructure.HairPartsStructure(n).DrawRank = 6 Then
                Return ModelStructure.HairPartsStructure(n).Shader.HairTintColor
            End If
        Next
        ' These loops return on their first pass, so they only check whether an element exists at
        ' index 0.
        For n As Int32 = 0 To ModelStructure.FacialHairPartsStructure.Count - 1
            Return ModelStructure.FacialHairPartsStructure(n).Shader.HairTintColor
        Next
        For n As Int32 = 0 To ModelStructure.BrowsPartsStructure.Count - 1
            Return ModelStructure.BrowsPartsStructure(n).Shader.HairTintColor
        Next
        Return ModelStructure.HairColor
    End Function
    ''' <summary>
    ''' When OldNPCMap is not empty, it replaces texture slot 6 of the head structure before the
    ''' head mesh is built, so it is loaded as that mesh's NPCMap.
    ''' </summary>
    Public Sub New(ByVal SourceStructure As clsNPCHeadStructure, ByVal TargetControl As WinFormsGraphicsDevice.clsPreviewPanel, Optional ByVal OldNPCMap As String = "")
        ModelStructure = SourceStructure
        GraphicsControl = TargetControl
        If OldNPCMap <> "" Then
            ModelStructure.HeadStructure.ShaderTexture.Textures(6) = OldNPCMap
        End If
        ' Each Update that tints calls GetHairColor only while HairColor is Nothing and before it
        ' writes any tint, so the same colour is chosen in this order and in UpdateAll's order.
        UpdateHead()
        UpdateMarks()
        UpdateBrows()
        UpdateEyes()
        UpdateFacialHair()
        UpdateHair()
    End Sub
    ''' <summary>
    ''' Rebuilds every mesh, textures included, whereas UpdateVertices only re-morphs the existing
    ''' meshes.
    ''' </summary>
    Public Sub UpdateAll()
        UpdateHead()
        UpdateHair()
        UpdateFacialHair()
        UpdateEyes()
        UpdateBrows()
        UpdateMarks()
    End Sub
    ''' <summary>
    ''' A part whose structure is Nothing leaves its mesh Nothing; Draw accepts this for the mouth
    ''' only.
    ''' </summary>
    Public Sub UpdateHead()
        If ModelStructure.MouthStructure Is Nothing Then
            MouthMesh = Nothing
        Else
            MouthMesh = New clsMesh(ModelStructure.MouthStructure, GraphicsControl)
        End If
        If ModelStructure.HeadStructure Is Nothing Then
            HeadMesh = Nothing
        Else
            HeadMesh = New clsMesh(ModelStructure.HeadStructure, GraphicsControl)
            ' IgnoreAlpha is read only by LoadEffect at draw time, so setting it after the
            ' constructor has built the mesh still takes effect.
            HeadMesh.IgnoreAlpha = True
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the hair meshes from scratch, each with a new vertex buffer.
    ''' </summary>
    Public Sub UpdateHair()
        HairPartMeshes.Clear()
        If ModelStructure.HairPartsStructure.Count > 0 Then
            ' HairColor is filled once and kept, so later Update calls reuse it instead of calling
            ' GetHairColor again.
            If ModelStructure.HairColor Is Nothing Then ModelStructure.HairColor = GetHairColor()
            For n As Int32 = 0 To ModelStructure.HairPartsStructure.Count - 1
                ' Ranks 1, 3, 5 and 6 are tinted and other ranks keep their own tint; rank 1 is
                ' tinted here but is not a colour source in GetHairColor.
                If ModelStructure.HairPartsStructure(n).DrawRank = 1 Or ModelStructure.HairPartsStructure(n).DrawRank = 3 Or ModelStructure.HairPartsStructure(n).DrawRank = 5 Or ModelStructure.HairPartsStructure(n).DrawRank = 6 Then
                    ModelStructure.HairPartsStructure(n).Shader.HairTintColor = ModelStructure.HairColor
                End If
                HairPartMeshes.Add(New clsMesh(ModelStructure.HairPartsStructure(n), GraphicsControl))
            Next
        End If
    End Sub
    Public Sub UpdateFacialHair()
        FacialHairPartMeshes.Clear()
        If ModelStructure.FacialHairPartsStructure.Count > 0 Then
            If ModelStructure.HairColor Is Nothing Then ModelStructure.HairColor = GetHairColor()
            For n As Int32 = 0 To ModelStructure.FacialHairPartsStructure.Count - 1
                ' Every facial hair part is tinted, with no rank test.
                ModelStructure.FacialHairPartsStructure(n).Shader.HairTintColor = ModelStructure.HairColor
                FacialHairPartMeshes.Add(New clsMesh(ModelStructure.FacialHairPartsStructure(n), GraphicsControl))
            Next
        End If
    End Sub
    Public Sub UpdateEyes()
        EyesPartMeshes.Clear()
        If ModelStructure.EyesPartsStructure.Count > 0 Then
            For n As Int32 = 0 To ModelStructure.EyesPartsStructure.Count - 1
                ' Passing True as IgnoreSkin stops texture slot 2 from being loaded, so eye meshes
                ' have no SkinMap.
                EyesPartMeshes.Add(New clsMesh(ModelStructure.EyesPartsStructure(n), GraphicsControl, True))
            Next
        End If
    End Sub
    Public Sub UpdateBrows()
        BrowsPartMeshes.Clear()
        If ModelStructure.BrowsPartsStructure.Count > 0 Then
            If ModelStructure.HairColor Is Nothing Then ModelStructure.HairColor = GetHairColor()
            For n As Int32 = 0 To ModelStructure.BrowsPartsStructure.Count - 1
                ModelStructure.BrowsPartsStructure(n).Shader.HairTintColor = ModelStructure.HairColor
                BrowsPartMeshes.Add(New clsMesh(ModelStructure.BrowsPartsStructure(n), GraphicsControl))
            Next
        End If
    End Sub
    Public Sub UpdateMarks()
        MarksPartMeshes.Clear()
        If ModelStructure.MarksPartsStructure.Count > 0 Then
            For n As Int32 = 0 To ModelStructure.MarksPartsStructure.Count - 1
                ' Marks are built with no tint change.
                MarksPartMeshes.Add(New clsMesh(ModelStructure.MarksPartsStructure(n), GraphicsControl))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Requires HeadMesh to be present, because it is called without a null check; a head
    ''' without a mouth part has no MouthMesh.
    ''' </summary>
    Public Sub UpdateVertices()
        If MouthMesh IsNot Nothing Then MouthMesh.UpdateVertices()
        HeadMesh.UpdateVertices()
        For n As Int32 = 0 To MarksPartMeshes.Count - 1
            MarksPartMeshes(n).UpdateVertices()
        Next
        For n As Int32 = 0 To BrowsPartMeshes.Count - 1
            BrowsPartMeshes(n).UpdateVertices()
        Next
        For n As Int32 = 0 To EyesPartMeshes.Count - 1
            EyesPartMeshes(n).UpdateVertices()
        Next
        For n As Int32 = 0 To FacialHairPartMeshes.Count - 1
            FacialHairPartMeshes(n).UpdateVertices()
        Next
        For n As Int32 = 0 To HairPartMeshes.Count - 1
            HairPartMeshes(n).UpdateVertices()
        Next
    End Sub
End Class

Partial Public Class clsMesh
    ''' <summary>
    ''' Flat triangle list rebuilt by UpdateVertices; Draw takes each three entries as one triangle.
    ''' </summary>
    Public DrawVertex() As SkyrimVertexStructure
    Public VertexBuffer As VertexBuffer
    Public Effect As Graphics.Effect
    ''' <summary>
    ''' SurfaceColor, Glossiness, SpecularColor and SpecularStrength count as unset in LoadEffect
    ''' while they hold their zero defaults.
    ''' </summary>
    Public SurfaceColor As Vector4
    Public Glossiness As Single
    Public SpecularColor As Vector4
    Public SpecularStrength As Single

    Public IgnoreAlpha As Boolean
    ''' <summary>
    ''' Set by LoadMaps when texture slot 1 holds the vbBack &amp; "NOR" marker rather than a path;
    ''' no NormalMap is loaded in that case.
    ''' </summary>
    Public IsChildFace As Boolean
    Public DiffuseMap As Texture2D
    Public SkinMap As Texture2D
    Public ComplexionMap As Texture2D
    Public NPCMap As Texture2D
    Public NormalMap As Texture2D
    Public SpecularMap As Texture2D

    Public GraphicsControl As WinFormsGraphicsDevice.clsPreviewPanel
    ''' <summary>
    ''' Source of texture paths and morphs; the constructor may also write slot 6 of its texture
    ''' list.
    ''' </summary>
    Public MeshStructure As clsNPCHeadPartStructure

    Public Sub New(ByVal LinkMeshStructure As clsNPCHeadPartStructure, ByVal TargetControl As WinFormsGraphicsDevice.clsPreviewPanel, Optional ByVal IgnoreSkin As Boolean = False, Optional ByVal OldNPCMap As String = "")
        MeshStructure = LinkMeshStructure
        GraphicsControl = TargetControl
        If OldNPCMap <> "" Then
            MeshStructure.ShaderTexture.Textures(6) = OldNPCMap
        End If
        ' Slot 6 is overridden before LoadMaps so that the override, not the stored path, becomes
        ' NPCMap; UpdateVertices then needs the panel's GraphicsDevice to create the buffer.
        LoadMaps(IgnoreSkin)
        UpdateVertices()
    End Sub
    Public Sub New()

    End Sub
    Public Sub UpdateVertices()
        ' Morphs are applied to the structure first, so LoadDrawVertex copies morphed data into
        ' DrawVertex.
        MeshStructure.ApplyMorphs()
        LoadDrawVertex()
        ' A new buffer is allocated on every call, sized to the current vertex count, so a
        ' change in vertex count is handled; the previous one is released first.
        If VertexBuffer IsNot Nothing Then VertexBuffer.Dispose()
        VertexBuffer = New VertexBuffer(GraphicsControl.GraphicsDevice, SkyrimVertexStructure.VertexDeclaration, DrawVertex.Length, BufferUsage.None)
        VertexBuffer.SetData(Of SkyrimVertexStructure)(DrawVertex)
    End Sub
    ''' <summary>
    ''' Slots 0, 1, 2, 3, 6 and 7 feed DiffuseMap, NormalMap (or IsChildFace), SkinMap,
    ''' ComplexionMap, NPCMap and SpecularMap, and slots 4 and 5 are not read. An empty or Nothing
    ''' path leaves the map Nothing, which LoadEffect reports by setting the matching Has flag to
    ''' False. DDSFromStream fills the field passed as its last argument.
    ''' </summary>
    Private Sub LoadMaps(ByVal IgnoreSkin As Boolean)
        If String.IsNullOrEmpty(MeshStructure.ShaderTexture.Textures(0)) = False Then
            DDSLib.DDSFromStream(frmMain.GetTextureStream(MeshStructure.ShaderTexture.Textures(0)), GraphicsControl.GraphicsDevice, 0, True, DiffuseMap)
        End If
        If String.IsNullOrEmpty(MeshStructure.ShaderTexture.Textures(1)) = False Then
            If MeshStructure.ShaderTexture.Textures(1) = vbBack & "NOR" Then
                IsChildFace = True
            Else
                DDSLib.DDSFromStream(frmMain.GetTextureStream(MeshStructure.ShaderTexture.Textures(1)), GraphicsControl.GraphicsDevice, 0, True, NormalMap)
            End If
        End If
        ' IgnoreSkin skips the skin slot only.
        If String.IsNullOrEmpty(MeshStructure.ShaderTexture.Textures(2)) = False And IgnoreSkin = False Then
            DDSLib.DDSFromStream(frmMain.GetTextureStream(MeshStructure.ShaderTexture.Textures(2)), GraphicsControl.GraphicsDevice, 0, True, SkinMap)
        End If
        If String.IsNullOrEmpty(MeshStructure.ShaderTexture.Textures(3)) = False Then
            DDSLib.DDSFromStream(frmMain.GetTextureStream(MeshStructure.ShaderTexture.Textures(3)), GraphicsControl.GraphicsDevice, 0, True, ComplexionMap)
        End If
        If String.IsNullOrEmpty(MeshStructure.ShaderTexture.Textures(6)) = False Then
            DDSLib.DDSFromStream(frmMain.GetTextureStream(MeshStructure.ShaderTexture.Textures(6)), GraphicsControl.GraphicsDevice, 0, True, NPCMap)
        End If
        If String.IsNullOrEmpty(MeshStructure.ShaderTexture.Textures(7)) = False Then
            DDSLib.DDSFromStream(frmMain.GetTextureStream(MeshStructure.ShaderTexture.Textures(7)), GraphicsControl.GraphicsDevice, 0, True, SpecularMap)
        End If
    End Sub
    ''' <summary>
    ''' Called by Draw for each mesh on every frame; because the effect is shared, every parameter
    ''' this mesh depends on must be written here.
    ''' </summary>
    Public Sub LoadEffect()
        Effect = GraphicsControl.GetDefaultEffect
        Effect.Parameters("IgnoreAlpha").SetValue(IgnoreAlpha)
        Effect.Parameters("IsChildFace").SetValue(IsChildFace)
        ' Nothing for a Vector4 is all zeros, so a zero SurfaceColor turns HasColor off.
        If SurfaceColor = Nothing Then
            Effect.Parameters("HasColor").SetValue(False)
        Else
            Effect.Parameters("HasColor").SetValue(True)
            Effect.Parameters("SurfaceColor").SetValue(SurfaceColor)
        End If
        ' Nothing for a Single is 0, so a zero value leaves the parameter at whatever the effect
        ' last held.
        If Glossiness <> Nothing Then Effect.Parameters("Glossiness").SetValue(Glossiness)
        If SpecularColor <> Nothing Then Effect.Parameters("SpecularColor").SetValue(SpecularColor)
        If SpecularStrength <> Nothing Then Effect.Parameters("SpecularStrength").SetValue(SpecularStrength)
        ' Each map sets a Has flag; when a map is absent only the flag is written, and its texture
        ' parameter keeps its previous value.
        If DiffuseMap Is Nothing Then
            Effect.Parameters("HasDiffuseMap").SetValue(False)
        Else
            Effect.Parameters("HasDiffuseMap").SetValue(True)
            Effect.Parameters("DiffuseMap").SetValue(DiffuseMap)
        End If
        If SkinMap Is Nothing Then
            Effect.Parameters("HasSkinMap").SetValue(False)
        Else
            Effect.Parameters("HasSkinMap").SetValue(True)
            Effect.Parameters("SkinMap").SetValue(SkinMap)
        End If
        If ComplexionMap Is Nothing Then
            Effect.Parameters("HasComplexionMap").SetValue(False)
        Else
            Effect.Parameters("HasComplexionMap").SetValue(True)
            Effect.Parameters("ComplexionMap").SetValue(ComplexionMap)
        End If
        If NPCMap Is Nothing Then
            Effect.Parameters("HasNPCMap").SetValue(False)
        Else
            Effect.Parameters("HasNPCMap").SetValue(True)
            Effect.Parameters("NPCMap").SetValue(NPCMap)
        End If
        If NormalMap Is Nothing Then
            Effect.Parameters("HasNormalMap").SetValue(False)
        Else
            Effect.Parameters("HasNormalMap").SetValue(True)
            Effect.Parameters("NormalMap").SetValue(NormalMap)
        End If
        If SpecularMap Is Nothing Then
            Effect.Parameters("HasSpecularMap").SetValue(False)
        Else
            Effect.Parameters("HasSpecularMap").SetValue(True)
            Effect.Parameters("SpecularMap").SetValue(SpecularMap)
        End If
    End Sub
End Class

''' <summary>
''' Field order must match the declaration offsets: Position takes 12 bytes at 0, TextureCoordinate
''' 8 bytes at 12, then three 12-byte vectors sit at 20, 32 and 44, giving a 56-byte vertex.
''' Reordering or resizing a field shifts the data the shader reads.
''' </summary>
Public Structure SkyrimVertexStructure
    Public Position As Vector3
    Public TextureCoordinate As Vector2
    Public Normal As Vector3
    Public Binormal As Vector3
    Public Tangent As Vector3
    Public Shared ReadOnly VertexDeclaration As New Graphics.VertexDeclaration( _
        (New Graphics.VertexElement(0, _
            VertexElementFormat.Vector3, _
            VertexElementUsage.Position, _
            0)), _
        (New Graphics.VertexElement(12, _
            VertexElementFormat.Vector2, _
            VertexElementUsage.TextureCoordinate, _
            0)), _
        (New Graphics.VertexElement(20, _
            VertexElementFormat.Vector3, _
            VertexElementUsage.Normal, _
            0)), _
        (New Graphics.VertexElement(32, _
            VertexElementFormat.Vector3, _
            VertexElementUsage.Binormal, _
            0)), _
        (New Graphics.VertexElement(44, _
            VertexElementFormat.Vector3, _
            VertexElementUsage.Tangent, _
            0)))
End Structure

' Hosts the XNA preview: Initialize sets up a content manager, camera, lighting values and
' background colour, and Draw clears the frame and renders the assigned clsSkyrimModel part by
' part. Right before its passes are applied, each mesh calls back into GetDefaultEffect through
' its LoadEffect, which copies the current World, camera matrices and lights into the shader, so
' changes to Settings show on the next frame. Initialize must have run before any mesh loads its
' effect, since GetDefaultEffect reads Content and Settings.
Imports Microsoft.Xna.Framework
Imports Microsoft.Xna.Framework.Content
Imports Microsoft.Xna.Framework.Graphics

Namespace WinFormsGraphicsDevice
    Public Class clsPreviewPanel
        Inherits GraphicsDeviceControl

        ''' <summary>
        ''' Rooted at the "Content" folder; GetDefaultEffect loads the "Skyrim NPC" shader through
        ''' it.
        ''' </summary>
        Public Content As ContentManager
        ''' <summary>
        ''' Colour the render target is cleared to at the start of each Draw.
        ''' </summary>
        Public BackgroundColor As Color
        ''' <summary>
        ''' Values copied into the effect parameters of the same names whenever GetDefaultEffect
        ''' runs, with View and Projection taken from Camera.
        ''' </summary>
        Public Class DeviceSettings
            Public World As Matrix
            Public Camera As clsXNACamera
            Public AmbientIntensity As Single
            Public AmbientColor As Vector4
            Public LightPosition As Vector3
            Public LightIntensity As Single
            Public LightColor As Vector4
        End Class
        ''' <summary>
        ''' Created by Initialize and Nothing before it runs, so GetDefaultEffect cannot be called
        ''' earlier.
        ''' </summary>
        Public Settings As DeviceSettings
        ''' <summary>
        ''' The model Draw renders; while it is Nothing each frame is only cleared.
        ''' </summary>
        Public CurrentModel As clsSkyrimModel
        Public CurrentRotation As System.Drawing.Point

        ''' <summary>
        ''' The camera stands 60 units in front of the face (+Y), Z up, looking at the origin, where
        ''' the head parts are moved to; the light is in front of the face and above it.
        ''' </summary>
        Protected Overrides Sub Initialize()
            Content = New ContentManager(Services, "Content")
            Settings = New DeviceSettings
            Settings.World = Matrix.Identity
            Settings.Camera = New clsXNACamera(GraphicsDevice, New Vector3(0, 60, 0), Vector3.Zero, Vector3.UnitZ)
            Settings.AmbientIntensity = 0.3F
            Settings.AmbientColor = New Vector4(1, 1, 1, 1)
            Settings.LightPosition = New Vector3(0, 100, 60)
            Settings.LightIntensity = 0.8F
            Settings.LightColor = New Vector4(1, 1, 1, 1)
            BackgroundColor = New Color(64, 64, 64)
        End Sub

        ''' <summary>
        ''' Parts are drawn in a fixed order: mouth, head, marks, brows, eyes, facial hair, hair.
        ''' Each mesh binds its buffer, refreshes the shared effect and issues one draw per pass of
        ''' the current technique.
        ''' </summary>
        Protected Overrides Sub Draw()
            ' The colour target and the depth buffer (to 1) are cleared, so the last frame's
            ' depth values hide nothing of this one; the stencil value 0 has no effect.
            GraphicsDevice.Clear(ClearOptions.Target Or ClearOptions.DepthBuffer, BackgroundColor, 1, 0)
            If CurrentModel IsNot Nothing Then
                ' A head without a mouth part has no mouth mesh to draw.
                If CurrentModel.MouthMesh IsNot Nothing Then
                    GraphicsDevice.SetVertexBuffer(CurrentModel.MouthMesh.VertexBuffer)
                    ' LoadEffect must come before Apply: every mesh gets the same cached effect
                    ' object, so its parameters still hold the previous mesh's values until they
                    ' are written here.
                    CurrentModel.MouthMesh.LoadEffect()
                    For p As Int32 = 0 To CurrentModel.MouthMesh.Effect.CurrentTechnique.Passes.Count - 1
                        CurrentModel.MouthMesh.Effect.CurrentTechnique.Passes(p).Apply()
                        ' DrawVertex is a flat triangle list, so its length divided by three is
                        ' the primitive count: 300 entries give 100 triangles.
                        GraphicsDevice.DrawUserPrimitives(Of SkyrimVertexStructure)(PrimitiveType.TriangleList, CurrentModel.MouthMesh.DrawVertex, 0, CurrentModel.MouthMesh.DrawVertex.Length / 3, SkyrimVertexStructure.VertexDeclaration)
                    Next
                End If

                ' HeadMesh is used without a check, so a model whose head structure was Nothing
                ' cannot be drawn.
                GraphicsDevice.SetVertexBuffer(CurrentModel.HeadMesh.VertexBuffer)
                CurrentModel.HeadMesh.LoadEffect()
                For p As Int32 = 0 To CurrentModel.HeadMesh.Effect.CurrentTechnique.Passes.Count - 1
                    CurrentModel.HeadMesh.Effect.CurrentTechnique.Passes(p).Apply()
                    GraphicsDevice.DrawUserPrimitives(Of SkyrimVertexStructure)(PrimitiveType.TriangleList, CurrentModel.HeadMesh.DrawVertex, 0, CurrentModel.HeadMesh.DrawVertex.Length / 3, SkyrimVertexStructure.VertexDeclaration)
                Next

                ' Lists left empty by the clsSkyrimModel Update methods skip their loops; each
                ' mesh in a list repeats the bind, effect and pass steps used for the head.
                For n As Int32 = 0 To CurrentModel.MarksPartMeshes.Count - 1
                    GraphicsDevice.SetVertexBuffer(CurrentModel.MarksPartMeshes(n).VertexBuffer)
                    CurrentModel.MarksPartMeshes(n).LoadEffect()
                    For p As Int32 = 0 To CurrentModel.MarksPartMeshes(n).Effect.CurrentTechnique.Passes.Count - 1
                        CurrentModel.MarksPartMeshes(n).Effect.CurrentTechnique.Passes(p).Apply()
                        GraphicsDevice.DrawUserPrimitives(Of SkyrimVertexStructure)(PrimitiveType.TriangleList, CurrentModel.MarksPartMeshes(n).DrawVertex, 0, CurrentModel.MarksPartMeshes(n).DrawVertex.Length / 3, SkyrimVertexStructure.VertexDeclaration)
                    Next
                Next

                For n As Int32 = 0 To CurrentModel.BrowsPartMeshes.Count - 1
                    GraphicsDevice.SetVertexBuffer(CurrentModel.BrowsPartMeshes(n).VertexBuffer)
                    CurrentModel.BrowsPartMeshes(n).LoadEffect()
                    For p As Int32 = 0 To CurrentModel.BrowsPartMeshes(n).Effect.CurrentTechnique.Passes.Count - 1
                        CurrentModel.BrowsPartMeshes(n).Effect.CurrentTechnique.Passes(p).Apply()
                        GraphicsDevice.DrawUserPrimitives(Of SkyrimVertexStructure)(PrimitiveType.TriangleList, CurrentModel.BrowsPartMeshes(n).DrawVertex, 0, CurrentModel.BrowsPartMeshes(n).DrawVertex.Length / 3, SkyrimVertexStructure.VertexDeclaration)
                    Next
                Next

                For n As Int32 = 0 To CurrentModel.EyesPartMeshes.Count - 1
                    GraphicsDevice.SetVertexBuffer(CurrentModel.EyesPartMeshes(n).VertexBuffer)
                    CurrentModel.EyesPartMeshes(n).LoadEffect()
                    For p As Int32 = 0 To CurrentModel.EyesPartMeshes(n).Effect.CurrentTechnique.Passes.Count - 1
                        CurrentModel.EyesPartMeshes(n).Effect.CurrentTechnique.Passes(p).Apply()
                        GraphicsDevice.DrawUserPrimitives(Of SkyrimVertexStructure)(PrimitiveType.TriangleList, CurrentModel.EyesPartMeshes(n).DrawVertex, 0, CurrentModel.EyesPartMeshes(n).DrawVertex.Length / 3, SkyrimVertexStructure.VertexDeclaration)
                    Next
                Next

                For n As Int32 = 0 To CurrentModel.FacialHairPartMeshes.Count - 1
                    GraphicsDevice.SetVertexBuffer(CurrentModel.FacialHairPartMeshes(n).VertexBuffer)
                    CurrentModel.FacialHairPartMeshes(n).LoadEffect()
                    For p As Int32 = 0 To CurrentModel.FacialHairPartMeshes(n).Effect.CurrentTechnique.Passes.Count - 1
                        CurrentModel.FacialHairPartMeshes(n).Effect.CurrentTechnique.Passes(p).Apply()
                        GraphicsDevice.DrawUserPrimitives(Of SkyrimVertexStructure)(PrimitiveType.TriangleList, CurrentModel.FacialHairPartMeshes(n).DrawVertex, 0, CurrentModel.FacialHairPartMeshes(n).DrawVertex.Length / 3, SkyrimVertexStructure.VertexDeclaration)
                    Next
                Next

                For n As Int32 = 0 To CurrentModel.HairPartMeshes.Count - 1
                    GraphicsDevice.SetVertexBuffer(CurrentModel.HairPartMeshes(n).VertexBuffer)
                    CurrentModel.HairPartMeshes(n).LoadEffect()
                    For p As Int32 = 0 To CurrentModel.HairPartMeshes(n).Effect.CurrentTechnique.Passes.Count - 1
                        CurrentModel.HairPartMeshes(n).Effect.CurrentTechnique.Passes(p).Apply()
                        GraphicsDevice.DrawUserPrimitives(Of SkyrimVertexStructure)(PrimitiveType.TriangleList, CurrentModel.HairPartMeshes(n).DrawVertex, 0, CurrentModel.HairPartMeshes(n).DrawVertex.Length / 3, SkyrimVertexStructure.VertexDeclaration)
                    Next
                Next
            End If
        End Sub

        ''' <summary>
        ''' Sets the camera and light parameters and selects the "Default" technique;
        ''' clsMesh.LoadEffect then writes the per-mesh flags and maps on top.
        ''' </summary>
        Public Function GetDefaultEffect() As Graphics.Effect
            ' ContentManager caches assets by name, so after the first call this returns the same
            ' Effect instance, and every caller is handed that one object.
            Dim Result As Graphics.Effect = Content.Load(Of Graphics.Effect)("Skyrim NPC")

            Result.Parameters("World").SetValue(Settings.World)
            Result.Parameters("View").SetValue(Settings.Camera.View)
            Result.Parameters("Projection").SetValue(Settings.Camera.Projection)
            Result.Parameters("LightPosition").SetValue(Settings.LightPosition)
            Result.Parameters("LightIntensity").SetValue(Settings.LightIntensity)
            Result.Parameters("LightColor").SetValue(Settings.LightColor)
            Result.Parameters("AmbientIntensity").SetValue(Settings.AmbientIntensity)
            Result.Parameters("AmbientColor").SetValue(Settings.AmbientColor)
            Result.CurrentTechnique = Result.Techniques("Default")

            Return Result
        End Function

    End Class
End Namespace

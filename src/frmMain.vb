Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlAHairFixUpDown As Panel
    Friend WithEvents tkbAHairFixRotate As TrackBar
    Friend WithEvents nudAHairFixRotate As NumericUpDown
    Friend WithEvents tkbAHairFixInOut As TrackBar
    Friend WithEvents nudAHairFixInOut As NumericUpDown
    Friend WithEvents tkbAHairFixLeftRight As TrackBar
    Friend WithEvents nudAHairFixLeftRight As NumericUpDown
    Friend WithEvents tkbAHairFixUpDown As TrackBar
    Friend WithEvents nudAHairFixUpDown As NumericUpDown
    Friend WithEvents tlpHairs As TableLayoutPanel
    Friend WithEvents flpHairs As FlowLayoutPanel
    Friend WithEvents tlpHairs1 As TableLayoutPanel
    Friend WithEvents tlpHairsFix As TableLayoutPanel
    Friend WithEvents pnlAHairFixScale As Panel
    Friend WithEvents tkbAHairFixScale As TrackBar
    Friend WithEvents nudAHairFixScale As NumericUpDown
    Friend WithEvents lblAHairFixScale As Label
    Friend WithEvents lblAHairFixPart As Label
    Friend WithEvents cboAHairFixPart As ComboBox

#Region "Variables"

    ' DPI Multiplier, used to detect if the Windows DPI setting is above 100% or not.
    Dim DPIRatioX As Single
    ''' <summary>
    ''' Like DPIRatioX, this holds 0 until it is assigned, so any size multiplied by it before then
    ''' comes out as 0.
    ''' </summary>
    Dim DPIRatioY As Single

    ''' <summary>
    ''' These paths are Nothing until they are set. VB's &amp; operator treats Nothing as an empty
    ''' string, so a path built with &amp; from an unset value silently becomes relative instead of
    ''' failing.
    ''' </summary>
    Dim SkyrimInstalledPath As String
    Dim SkyrimESMPath As String
    Dim SkyrimMeshPath As String
    Dim SkyrimTexturePath As String
    Dim SkyrimStringsPath As String


    ' Mod object containing specific data
    Public NPCs As List(Of clsTES5Mod.clsRecord)
    Public ExternalNPCs As List(Of clsTES5Mod.clsRecord)
    Public HDPTs As clsTES5Mod.clsHDPTs
    Public FACTs As List(Of clsTES5Mod.clsListItem)
    Public CLFMs As clsTES5Mod.clsCLFMs
    Public VTYPs As List(Of clsTES5Mod.clsListItem)
    Public RACEs As List(Of clsTES5Mod.clsListItem)
    Public ITEMs As List(Of clsTES5Mod.clsListItem)
    Public PACKs As List(Of clsTES5Mod.clsListItem)
    Public CLASls As List(Of clsTES5Mod.clsListItem)
    Public CSTYs As List(Of clsTES5Mod.clsListItem)
    Public OTFTs As List(Of clsTES5Mod.clsListItem)
    Public TXSTs As clsTES5Mod.clsTXSTs
    Public SPELs As List(Of clsTES5Mod.clsListItem)
    Public SHOUs As List(Of clsTES5Mod.clsListItem)

    Public StringEntries As List(Of clsTES5Mod.clsString)

    ' Files for the CK
    Public NPCFaceMeshFolder As clsTES5Mod.clsBSAFolder
    Public HDPTMeshFolder As clsTES5Mod.clsBSAFolder
    Public NPCTexturesBSA As clsTES5Mod.clsBSA

    ' Self explanatory variables
    Public CurrentNPCRecord As clsTES5Mod.clsRecord
    Public CurrentNPCRace As String
    Public CurrentNPCGender As String
    ''' <summary>
    ''' Being an array field, this is Nothing until code assigns it, so any reader of it has to
    ''' allow for there being no array yet.
    ''' </summary>
    Public CurrentNPCCustomizations() As Byte ' only for under appearance tabpage, for slider update when not initializing

    ' Only needed internally, mouse coords for custom slider dragging
    Dim MouseStart As Point
    Dim MouseStartValue As Single
    Dim MouseDrag As Boolean

    ' External NPC flag
    Dim IsExternal As Boolean

    ' Track deletion targets and delete
    Dim DeleteTarget As Object

#End Region


End Class

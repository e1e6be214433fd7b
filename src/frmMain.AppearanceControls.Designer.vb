Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents tbcAppearance As System.Windows.Forms.TabControl
#Region "tpgGeneral"
    Friend WithEvents tpgGeneral As System.Windows.Forms.TabPage
#Region "tlpGeneral"
    Friend WithEvents tbpParts As System.Windows.Forms.TabPage
    Friend WithEvents tlpParts As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tbpHairs As System.Windows.Forms.TabPage
    Friend WithEvents tlpGeneral As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblARace As System.Windows.Forms.Label
    Friend WithEvents cboARace As System.Windows.Forms.ComboBox
    Friend WithEvents lblAGender As System.Windows.Forms.Label
    Friend WithEvents cboAGender As System.Windows.Forms.ComboBox
    Friend WithEvents lblAWeight As System.Windows.Forms.Label
    Friend WithEvents cboAMarks As System.Windows.Forms.ComboBox
    Friend WithEvents nudAWeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAMarks As System.Windows.Forms.Label
    Friend WithEvents lblAHead As System.Windows.Forms.Label
    Friend WithEvents cboAComplexion As System.Windows.Forms.ComboBox
    Friend WithEvents cboAHead As System.Windows.Forms.ComboBox
    Friend WithEvents lblAComplexion As System.Windows.Forms.Label
#End Region
    Friend WithEvents lblABrowsUpDown As System.Windows.Forms.Label
    Friend WithEvents lblABrowsInOut As System.Windows.Forms.Label
    Friend WithEvents lblABrowsForwardBack As System.Windows.Forms.Label
    Friend WithEvents tkbABrowsUpDown As System.Windows.Forms.TrackBar
    Friend WithEvents tkbABrowsInOut As System.Windows.Forms.TrackBar
    Friend WithEvents tkbABrowsForwardBack As System.Windows.Forms.TrackBar
    Friend WithEvents lblAEyesUpDown As System.Windows.Forms.Label
    Friend WithEvents tkbAEyesUpDown As System.Windows.Forms.TrackBar
    Friend WithEvents lblAEyesInOut As System.Windows.Forms.Label
    Friend WithEvents lblAEyesForwardBack As System.Windows.Forms.Label
    Friend WithEvents tkbAEyesInOut As System.Windows.Forms.TrackBar
    Friend WithEvents tkbAEyesForwardBack As System.Windows.Forms.TrackBar
    Friend WithEvents tlpHairs2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblACheeksUpDown As System.Windows.Forms.Label
    Friend WithEvents tkbACheeksUpDown As System.Windows.Forms.TrackBar
    Friend WithEvents lblACheeksInOut As System.Windows.Forms.Label
    Friend WithEvents tkbACheeksInOut As System.Windows.Forms.TrackBar
    Friend WithEvents lblANose As System.Windows.Forms.Label
    Friend WithEvents cboANose As System.Windows.Forms.ComboBox
    Friend WithEvents lblANoseUpDown As System.Windows.Forms.Label
    Friend WithEvents tkbANoseUpDown As System.Windows.Forms.TrackBar
    Friend WithEvents lblALongShort As System.Windows.Forms.Label
    Friend WithEvents tkbANoseLongShort As System.Windows.Forms.TrackBar
    Friend WithEvents tbpFeatures As System.Windows.Forms.TabPage
    Friend WithEvents tlpFeatures As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tkbAChinUpDown As System.Windows.Forms.TrackBar
    Friend WithEvents lblAChinWideThin As System.Windows.Forms.Label
    Friend WithEvents tkbAChinWideThin As System.Windows.Forms.TrackBar
    Friend WithEvents lblAChinUpDown As System.Windows.Forms.Label
    Friend WithEvents lblAJawUpDown As System.Windows.Forms.Label
    Friend WithEvents tkbAJawUpDown As System.Windows.Forms.TrackBar
    Friend WithEvents lblAForwardBack As System.Windows.Forms.Label
    Friend WithEvents tkbAJawForwardBack As System.Windows.Forms.TrackBar
    Friend WithEvents lblANarrowWide As System.Windows.Forms.Label
    Friend WithEvents tkbAJawNarrowWide As System.Windows.Forms.TrackBar
    Friend WithEvents lblAUpDown As System.Windows.Forms.Label
    Friend WithEvents tkbALipsUpDown As System.Windows.Forms.TrackBar
    Friend WithEvents lblALips As System.Windows.Forms.Label
    Friend WithEvents lblAOverbiteUnderbite As System.Windows.Forms.Label
    Friend WithEvents tkbAOverbiteUnderbite As System.Windows.Forms.TrackBar
    Friend WithEvents cboALips As System.Windows.Forms.ComboBox
    Friend WithEvents lblAInOut As System.Windows.Forms.Label
    Friend WithEvents tkbALipsInOut As System.Windows.Forms.TrackBar
    Friend WithEvents lblAVampire As System.Windows.Forms.Label
    Friend WithEvents tkbAVampire As System.Windows.Forms.TrackBar
    Friend WithEvents pnlAHairColor As System.Windows.Forms.Panel
    Friend WithEvents lblAEyesColor As System.Windows.Forms.Label
    Friend WithEvents cboAEyes As System.Windows.Forms.ComboBox
    Friend WithEvents pnlAHairFixRotate As System.Windows.Forms.Panel
    Friend WithEvents pnlAHairFixInOut As System.Windows.Forms.Panel
    Friend WithEvents pnlAHairFixLeftRight As System.Windows.Forms.Panel
    Friend WithEvents lblAHairFixUpDown As System.Windows.Forms.Label
    Friend WithEvents lblAHairFixLeftRight As System.Windows.Forms.Label
    Friend WithEvents lblAHairFixInOut As System.Windows.Forms.Label
    Friend WithEvents lblAHairFixRotate As System.Windows.Forms.Label
#End Region

End Class

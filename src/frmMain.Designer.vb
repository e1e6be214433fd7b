Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblNPCName = New System.Windows.Forms.Label()
        Me.cboNPCs = New System.Windows.Forms.ComboBox()
        Me.tlpMainForm = New System.Windows.Forms.TableLayoutPanel()
        Me.tbcNPCDetails = New System.Windows.Forms.TabControl()
        Me.tbpInfo = New System.Windows.Forms.TabPage()
        Me.tlpInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.lblInfoClass = New System.Windows.Forms.Label()
        Me.cboInfoClass = New System.Windows.Forms.ComboBox()
        Me.lblInfoVoice = New System.Windows.Forms.Label()
        Me.cboInfoVoice = New System.Windows.Forms.ComboBox()
        Me.lblInfoCombatStyle = New System.Windows.Forms.Label()
        Me.cboInfoCombatStyle = New System.Windows.Forms.ComboBox()
        Me.lblInfoCrimeFaction = New System.Windows.Forms.Label()
        Me.cboInfoCrimeFaction = New System.Windows.Forms.ComboBox()
        Me.lblInfoDefaultOutfit = New System.Windows.Forms.Label()
        Me.cboInfoDefaultOutfit = New System.Windows.Forms.ComboBox()
        Me.lblInfoSleepingOutfit = New System.Windows.Forms.Label()
        Me.cboInfoSleepingOutfit = New System.Windows.Forms.ComboBox()
        Me.lblInfoStance = New System.Windows.Forms.Label()
        Me.cboInfoStance = New System.Windows.Forms.ComboBox()
        Me.lblInfoScale = New System.Windows.Forms.Label()
        Me.nudInfoScale = New System.Windows.Forms.NumericUpDown()
        Me.cboInfoAutoLevel = New System.Windows.Forms.ComboBox()
        Me.lblAutoLevel = New System.Windows.Forms.Label()
        Me.cboInfoEssential = New System.Windows.Forms.ComboBox()
        Me.cboInfoAssistance = New System.Windows.Forms.ComboBox()
        Me.cboInfoMood = New System.Windows.Forms.ComboBox()
        Me.cboInfoMorality = New System.Windows.Forms.ComboBox()
        Me.nudInfoEnergy = New System.Windows.Forms.NumericUpDown()
        Me.cboInfoConfidence = New System.Windows.Forms.ComboBox()
        Me.cboInfoAggression = New System.Windows.Forms.ComboBox()
        Me.lblEssential = New System.Windows.Forms.Label()
        Me.lblAssistance = New System.Windows.Forms.Label()
        Me.lblInfoMood = New System.Windows.Forms.Label()
        Me.lblInfoMorality = New System.Windows.Forms.Label()
        Me.lblInfoEnergy = New System.Windows.Forms.Label()
        Me.lblInfoConfidence = New System.Windows.Forms.Label()
        Me.lblInfoAggression = New System.Windows.Forms.Label()
        Me.tbpStats = New System.Windows.Forms.TabPage()
        Me.tlpStats = New System.Windows.Forms.TableLayoutPanel()
        Me.lblHealth = New System.Windows.Forms.Label()
        Me.lblMagicka = New System.Windows.Forms.Label()
        Me.lblStamina = New System.Windows.Forms.Label()
        Me.nudHealth = New System.Windows.Forms.NumericUpDown()
        Me.nudMagicka = New System.Windows.Forms.NumericUpDown()
        Me.nudStamina = New System.Windows.Forms.NumericUpDown()
        Me.tlpSkills = New System.Windows.Forms.TableLayoutPanel()
        Me.lblRestoration = New System.Windows.Forms.Label()
        Me.lblDestruction = New System.Windows.Forms.Label()
        Me.lblAlteration = New System.Windows.Forms.Label()
        Me.lblOneHanded = New System.Windows.Forms.Label()
        Me.lblTwoHanded = New System.Windows.Forms.Label()
        Me.lblArchery = New System.Windows.Forms.Label()
        Me.lblBlock = New System.Windows.Forms.Label()
        Me.lblSmithing = New System.Windows.Forms.Label()
        Me.lblHeavyArmor = New System.Windows.Forms.Label()
        Me.lblPickpocket = New System.Windows.Forms.Label()
        Me.lblLightArmor = New System.Windows.Forms.Label()
        Me.lblLockpicking = New System.Windows.Forms.Label()
        Me.lblSneak = New System.Windows.Forms.Label()
        Me.lblAlchemy = New System.Windows.Forms.Label()
        Me.lblSpeechcraft = New System.Windows.Forms.Label()
        Me.lblConjuration = New System.Windows.Forms.Label()
        Me.lblIllusion = New System.Windows.Forms.Label()
        Me.lblEnchanting = New System.Windows.Forms.Label()
        Me.nudTwoHanded = New System.Windows.Forms.NumericUpDown()
        Me.nudArchery = New System.Windows.Forms.NumericUpDown()
        Me.nudBlock = New System.Windows.Forms.NumericUpDown()
        Me.nudSmithing = New System.Windows.Forms.NumericUpDown()
        Me.nudHeavyArmor = New System.Windows.Forms.NumericUpDown()
        Me.nudLightArmor = New System.Windows.Forms.NumericUpDown()
        Me.nudPickpocket = New System.Windows.Forms.NumericUpDown()
        Me.nudLockpicking = New System.Windows.Forms.NumericUpDown()
        Me.nudSneak = New System.Windows.Forms.NumericUpDown()
        Me.nudAlchemy = New System.Windows.Forms.NumericUpDown()
        Me.nudSpeechcraft = New System.Windows.Forms.NumericUpDown()
        Me.nudAlteration = New System.Windows.Forms.NumericUpDown()
        Me.nudConjuration = New System.Windows.Forms.NumericUpDown()
        Me.nudDestruction = New System.Windows.Forms.NumericUpDown()
        Me.nudIllusion = New System.Windows.Forms.NumericUpDown()
        Me.nudEnchanting = New System.Windows.Forms.NumericUpDown()
        Me.nudOneHanded = New System.Windows.Forms.NumericUpDown()
        Me.nudRestoration = New System.Windows.Forms.NumericUpDown()
        Me.tbpFactions = New System.Windows.Forms.TabPage()
        Me.flpFactionMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlFactionHeader = New System.Windows.Forms.Panel()
        Me.lblFactionRank = New System.Windows.Forms.Label()
        Me.lblFactionID = New System.Windows.Forms.Label()
        Me.flpFactions = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlFactionAdd = New System.Windows.Forms.Panel()
        Me.btnFactionAdd = New System.Windows.Forms.Button()
        Me.cboFactionList = New System.Windows.Forms.ComboBox()
        Me.nudFactionRank = New System.Windows.Forms.NumericUpDown()
        Me.tbpInventory = New System.Windows.Forms.TabPage()
        Me.flpInventoryMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlInventoryHeader = New System.Windows.Forms.Panel()
        Me.lblInventoryCount = New System.Windows.Forms.Label()
        Me.lblInventoryItemID = New System.Windows.Forms.Label()
        Me.flpInventory = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlInventoryAdd = New System.Windows.Forms.Panel()
        Me.cboInventoryList = New System.Windows.Forms.ComboBox()
        Me.btnInventoryAdd = New System.Windows.Forms.Button()
        Me.nudInventoryCount = New System.Windows.Forms.NumericUpDown()
        Me.tbpSpells = New System.Windows.Forms.TabPage()
        Me.flpSpellMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlSpellHeader = New System.Windows.Forms.Panel()
        Me.lblSpellID = New System.Windows.Forms.Label()
        Me.flpSpells = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlSpellAdd = New System.Windows.Forms.Panel()
        Me.btnSpellAdd = New System.Windows.Forms.Button()
        Me.cboSpellList = New System.Windows.Forms.ComboBox()
        Me.tbpAppearance = New System.Windows.Forms.TabPage()
        Me.tbcAppearance = New System.Windows.Forms.TabControl()
        Me.tpgGeneral = New System.Windows.Forms.TabPage()
        Me.tlpGeneral = New System.Windows.Forms.TableLayoutPanel()
        Me.lblARace = New System.Windows.Forms.Label()
        Me.cboARace = New System.Windows.Forms.ComboBox()
        Me.lblAGender = New System.Windows.Forms.Label()
        Me.cboAGender = New System.Windows.Forms.ComboBox()
        Me.lblAWeight = New System.Windows.Forms.Label()
        Me.nudAWeight = New System.Windows.Forms.NumericUpDown()
        Me.lblAMarks = New System.Windows.Forms.Label()
        Me.lblAHead = New System.Windows.Forms.Label()
        Me.cboAComplexion = New System.Windows.Forms.ComboBox()
        Me.cboAHead = New System.Windows.Forms.ComboBox()
        Me.lblAComplexion = New System.Windows.Forms.Label()
        Me.lblAVampire = New System.Windows.Forms.Label()
        Me.tkbAVampire = New System.Windows.Forms.TrackBar()
        Me.cboAMarks = New System.Windows.Forms.ComboBox()
        Me.tbpHairs = New System.Windows.Forms.TabPage()
        Me.tlpHairs = New System.Windows.Forms.TableLayoutPanel()
        Me.flpHairs = New System.Windows.Forms.FlowLayoutPanel()
        Me.tlpHairs1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkAHairE = New System.Windows.Forms.CheckBox()
        Me.cboAHair = New System.Windows.Forms.ComboBox()
        Me.chkAHairColorE = New System.Windows.Forms.CheckBox()
        Me.tkbABlue = New System.Windows.Forms.TrackBar()
        Me.pnlAHairColor = New System.Windows.Forms.Panel()
        Me.tkbARed = New System.Windows.Forms.TrackBar()
        Me.cboAHairColor = New System.Windows.Forms.ComboBox()
        Me.tkbAGreen = New System.Windows.Forms.TrackBar()
        Me.tlpHairsFix = New System.Windows.Forms.TableLayoutPanel()
        Me.lblAHairFixPart = New System.Windows.Forms.Label()
        Me.cboAHairFixPart = New System.Windows.Forms.ComboBox()
        Me.pnlAHairFixScale = New System.Windows.Forms.Panel()
        Me.tkbAHairFixScale = New System.Windows.Forms.TrackBar()
        Me.nudAHairFixScale = New System.Windows.Forms.NumericUpDown()
        Me.lblAHairFixScale = New System.Windows.Forms.Label()
        Me.pnlAHairFixRotate = New System.Windows.Forms.Panel()
        Me.tkbAHairFixRotate = New System.Windows.Forms.TrackBar()
        Me.nudAHairFixRotate = New System.Windows.Forms.NumericUpDown()
        Me.lblAHairFixUpDown = New System.Windows.Forms.Label()
        Me.pnlAHairFixInOut = New System.Windows.Forms.Panel()
        Me.tkbAHairFixInOut = New System.Windows.Forms.TrackBar()
        Me.nudAHairFixInOut = New System.Windows.Forms.NumericUpDown()
        Me.lblAHairFixLeftRight = New System.Windows.Forms.Label()
        Me.pnlAHairFixLeftRight = New System.Windows.Forms.Panel()
        Me.tkbAHairFixLeftRight = New System.Windows.Forms.TrackBar()
        Me.nudAHairFixLeftRight = New System.Windows.Forms.NumericUpDown()
        Me.lblAHairFixInOut = New System.Windows.Forms.Label()
        Me.lblAHairFixRotate = New System.Windows.Forms.Label()
        Me.pnlAHairFixUpDown = New System.Windows.Forms.Panel()
        Me.tkbAHairFixUpDown = New System.Windows.Forms.TrackBar()
        Me.nudAHairFixUpDown = New System.Windows.Forms.NumericUpDown()
        Me.tlpHairs2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cboAFacialHair = New System.Windows.Forms.ComboBox()
        Me.lblABrows = New System.Windows.Forms.Label()
        Me.chkAFacialHairE = New System.Windows.Forms.CheckBox()
        Me.cboABrows = New System.Windows.Forms.ComboBox()
        Me.lblABrowsUpDown = New System.Windows.Forms.Label()
        Me.tkbABrowsUpDown = New System.Windows.Forms.TrackBar()
        Me.tkbABrowsInOut = New System.Windows.Forms.TrackBar()
        Me.lblABrowsInOut = New System.Windows.Forms.Label()
        Me.lblABrowsForwardBack = New System.Windows.Forms.Label()
        Me.tkbABrowsForwardBack = New System.Windows.Forms.TrackBar()
        Me.tbpParts = New System.Windows.Forms.TabPage()
        Me.tlpParts = New System.Windows.Forms.TableLayoutPanel()
        Me.cboANose = New System.Windows.Forms.ComboBox()
        Me.lblANoseUpDown = New System.Windows.Forms.Label()
        Me.lblANose = New System.Windows.Forms.Label()
        Me.tkbANoseUpDown = New System.Windows.Forms.TrackBar()
        Me.tkbANoseLongShort = New System.Windows.Forms.TrackBar()
        Me.tkbALipsInOut = New System.Windows.Forms.TrackBar()
        Me.tkbALipsUpDown = New System.Windows.Forms.TrackBar()
        Me.cboALips = New System.Windows.Forms.ComboBox()
        Me.lblALongShort = New System.Windows.Forms.Label()
        Me.lblAInOut = New System.Windows.Forms.Label()
        Me.lblAUpDown = New System.Windows.Forms.Label()
        Me.lblALips = New System.Windows.Forms.Label()
        Me.lblAEyesForwardBack = New System.Windows.Forms.Label()
        Me.tkbAEyesForwardBack = New System.Windows.Forms.TrackBar()
        Me.tkbAEyesInOut = New System.Windows.Forms.TrackBar()
        Me.tkbAEyesUpDown = New System.Windows.Forms.TrackBar()
        Me.cboAEyesColor = New System.Windows.Forms.ComboBox()
        Me.cboAEyes = New System.Windows.Forms.ComboBox()
        Me.lblAEyesInOut = New System.Windows.Forms.Label()
        Me.lblAEyesUpDown = New System.Windows.Forms.Label()
        Me.lblAEyesColor = New System.Windows.Forms.Label()
        Me.lblAEyes = New System.Windows.Forms.Label()
        Me.tbpFeatures = New System.Windows.Forms.TabPage()
        Me.tlpFeatures = New System.Windows.Forms.TableLayoutPanel()
        Me.lblACheeksInOut = New System.Windows.Forms.Label()
        Me.lblACheeksUpDown = New System.Windows.Forms.Label()
        Me.tkbACheeksInOut = New System.Windows.Forms.TrackBar()
        Me.tkbACheeksUpDown = New System.Windows.Forms.TrackBar()
        Me.lblAJawUpDown = New System.Windows.Forms.Label()
        Me.lblANarrowWide = New System.Windows.Forms.Label()
        Me.lblAForwardBack = New System.Windows.Forms.Label()
        Me.tkbAJawUpDown = New System.Windows.Forms.TrackBar()
        Me.tkbAJawNarrowWide = New System.Windows.Forms.TrackBar()
        Me.tkbAJawForwardBack = New System.Windows.Forms.TrackBar()
        Me.lblAOverbiteUnderbite = New System.Windows.Forms.Label()
        Me.tkbAOverbiteUnderbite = New System.Windows.Forms.TrackBar()
        Me.tkbAChinWideThin = New System.Windows.Forms.TrackBar()
        Me.tkbAChinUpDown = New System.Windows.Forms.TrackBar()
        Me.lblAChinWideThin = New System.Windows.Forms.Label()
        Me.lblAChinUpDown = New System.Windows.Forms.Label()
        Me.tbpAIPacks = New System.Windows.Forms.TabPage()
        Me.flpAIPackMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlAIPackHeader = New System.Windows.Forms.Panel()
        Me.lblAIPackID = New System.Windows.Forms.Label()
        Me.flpAIPacks = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlAIPackAdd = New System.Windows.Forms.Panel()
        Me.btnAIPackAdd = New System.Windows.Forms.Button()
        Me.cboAIPackList = New System.Windows.Forms.ComboBox()
        Me.tlpESMSelect = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSwitchNPCSource = New System.Windows.Forms.Button()
        Me.btnCreateMod = New System.Windows.Forms.Button()
        Me.lblContactInfo = New System.Windows.Forms.Label()
        Me.ttpEntryError = New System.Windows.Forms.ToolTip(Me.components)
        Me.timDeleteTimer = New System.Windows.Forms.Timer(Me.components)
        Me.sfdSave = New System.Windows.Forms.SaveFileDialog()
        Me.ofdLoad = New System.Windows.Forms.OpenFileDialog()
        Me.flpLoading = New System.Windows.Forms.FlowLayoutPanel()
        Me.tlpLoader = New System.Windows.Forms.TableLayoutPanel()
        Me.picLoader = New System.Windows.Forms.PictureBox()
        Me.lblLoadStatus = New System.Windows.Forms.Label()
        Me.tlpFileLoad = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSelectFile = New System.Windows.Forms.Button()
        Me.lblLoadMessage = New System.Windows.Forms.Label()
        Me.bgwLoadStrings = New System.ComponentModel.BackgroundWorker()
        Me.bgwLoadESM = New System.ComponentModel.BackgroundWorker()
        Me.bgwLoadMeshes = New System.ComponentModel.BackgroundWorker()
        Me.timPreviewDraw = New System.Windows.Forms.Timer(Me.components)
        Me.bgwLoadTextures = New System.ComponentModel.BackgroundWorker()
        Me.picNoPreview = New System.Windows.Forms.PictureBox()
        Me.lblBalloonPlaceholder = New System.Windows.Forms.Label()
        Me.ttpHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.gdcPreviewPanel = New Skyrim_NPC_Editor.WinFormsGraphicsDevice.clsPreviewPanel()
        Me.ClsPreviewPanel1 = New Skyrim_NPC_Editor.WinFormsGraphicsDevice.clsPreviewPanel()
        Me.tlpMainForm.SuspendLayout()
        Me.tbcNPCDetails.SuspendLayout()
        Me.tbpInfo.SuspendLayout()
        Me.tlpInfo.SuspendLayout()
        CType(Me.nudInfoScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInfoEnergy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpStats.SuspendLayout()
        Me.tlpStats.SuspendLayout()
        CType(Me.nudHealth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMagicka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStamina, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpSkills.SuspendLayout()
        CType(Me.nudTwoHanded, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudArchery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBlock, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSmithing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeavyArmor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLightArmor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPickpocket, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLockpicking, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSneak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAlchemy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSpeechcraft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAlteration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudConjuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDestruction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIllusion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEnchanting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOneHanded, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRestoration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpFactions.SuspendLayout()
        Me.flpFactionMain.SuspendLayout()
        Me.pnlFactionHeader.SuspendLayout()
        Me.pnlFactionAdd.SuspendLayout()
        CType(Me.nudFactionRank, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpInventory.SuspendLayout()
        Me.flpInventoryMain.SuspendLayout()
        Me.pnlInventoryHeader.SuspendLayout()
        Me.pnlInventoryAdd.SuspendLayout()
        CType(Me.nudInventoryCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpSpells.SuspendLayout()
        Me.flpSpellMain.SuspendLayout()
        Me.pnlSpellHeader.SuspendLayout()
        Me.pnlSpellAdd.SuspendLayout()
        Me.tbpAppearance.SuspendLayout()
        Me.tbcAppearance.SuspendLayout()
        Me.tpgGeneral.SuspendLayout()
        Me.tlpGeneral.SuspendLayout()
        CType(Me.nudAWeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbAVampire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpHairs.SuspendLayout()
        Me.tlpHairs.SuspendLayout()
        Me.flpHairs.SuspendLayout()
        Me.tlpHairs1.SuspendLayout()
        CType(Me.tkbABlue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAHairColor.SuspendLayout()
        CType(Me.tkbARed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbAGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpHairsFix.SuspendLayout()
        Me.pnlAHairFixScale.SuspendLayout()
        CType(Me.tkbAHairFixScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAHairFixScale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAHairFixRotate.SuspendLayout()
        CType(Me.tkbAHairFixRotate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAHairFixRotate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAHairFixInOut.SuspendLayout()
        CType(Me.tkbAHairFixInOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAHairFixInOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAHairFixLeftRight.SuspendLayout()
        CType(Me.tkbAHairFixLeftRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAHairFixLeftRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAHairFixUpDown.SuspendLayout()
        CType(Me.tkbAHairFixUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAHairFixUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpHairs2.SuspendLayout()
        CType(Me.tkbABrowsUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbABrowsInOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbABrowsForwardBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpParts.SuspendLayout()
        Me.tlpParts.SuspendLayout()
        CType(Me.tkbANoseUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbANoseLongShort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbALipsInOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbALipsUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbAEyesForwardBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbAEyesInOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbAEyesUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpFeatures.SuspendLayout()
        Me.tlpFeatures.SuspendLayout()
        CType(Me.tkbACheeksInOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbACheeksUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbAJawUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbAJawNarrowWide, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbAJawForwardBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbAOverbiteUnderbite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbAChinWideThin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tkbAChinUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpAIPacks.SuspendLayout()
        Me.flpAIPackMain.SuspendLayout()
        Me.pnlAIPackHeader.SuspendLayout()
        Me.pnlAIPackAdd.SuspendLayout()
        Me.tlpESMSelect.SuspendLayout()
        Me.flpLoading.SuspendLayout()
        Me.tlpLoader.SuspendLayout()
        CType(Me.picLoader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpFileLoad.SuspendLayout()
        CType(Me.picNoPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblNPCName
        '
        Me.lblNPCName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNPCName.AutoSize = True
        Me.lblNPCName.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNPCName.Location = New System.Drawing.Point(0, 54)
        Me.lblNPCName.Margin = New System.Windows.Forms.Padding(0, 0, 20, 0)
        Me.lblNPCName.Name = "lblNPCName"
        Me.lblNPCName.Size = New System.Drawing.Size(0, 23)
        Me.lblNPCName.TabIndex = 3
        '
        'cboNPCs
        '
        Me.cboNPCs.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboNPCs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboNPCs.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboNPCs.FormattingEnabled = True
        Me.cboNPCs.Location = New System.Drawing.Point(0, 2)
        Me.cboNPCs.Margin = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.cboNPCs.MaxDropDownItems = 10
        Me.cboNPCs.Name = "cboNPCs"
        Me.cboNPCs.Size = New System.Drawing.Size(338, 21)
        Me.cboNPCs.TabIndex = 0
        '
        'tlpMainForm
        '
        Me.tlpMainForm.ColumnCount = 1
        Me.tlpMainForm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMainForm.Controls.Add(Me.lblNPCName, 0, 2)
        Me.tlpMainForm.Controls.Add(Me.tbcNPCDetails, 0, 3)
        Me.tlpMainForm.Controls.Add(Me.tlpESMSelect, 0, 1)
        Me.tlpMainForm.Controls.Add(Me.btnCreateMod, 0, 4)
        Me.tlpMainForm.Location = New System.Drawing.Point(528, 0)
        Me.tlpMainForm.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpMainForm.Name = "tlpMainForm"
        Me.tlpMainForm.RowCount = 5
        Me.tlpMainForm.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMainForm.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpMainForm.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpMainForm.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 530.0!))
        Me.tlpMainForm.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMainForm.Size = New System.Drawing.Size(468, 672)
        Me.tlpMainForm.TabIndex = 0
        '
        'tbcNPCDetails
        '
        Me.tbcNPCDetails.Controls.Add(Me.tbpInfo)
        Me.tbcNPCDetails.Controls.Add(Me.tbpStats)
        Me.tbcNPCDetails.Controls.Add(Me.tbpFactions)
        Me.tbcNPCDetails.Controls.Add(Me.tbpInventory)
        Me.tbcNPCDetails.Controls.Add(Me.tbpSpells)
        Me.tbcNPCDetails.Controls.Add(Me.tbpAppearance)
        Me.tbcNPCDetails.Controls.Add(Me.tbpAIPacks)
        Me.tbcNPCDetails.Enabled = False
        Me.tbcNPCDetails.Location = New System.Drawing.Point(0, 86)
        Me.tbcNPCDetails.Margin = New System.Windows.Forms.Padding(0, 0, 20, 0)
        Me.tbcNPCDetails.Name = "tbcNPCDetails"
        Me.tbcNPCDetails.Padding = New System.Drawing.Point(0, 0)
        Me.tbcNPCDetails.SelectedIndex = 0
        Me.tbcNPCDetails.Size = New System.Drawing.Size(448, 530)
        Me.tbcNPCDetails.TabIndex = 2
        '
        'tbpInfo
        '
        Me.tbpInfo.Controls.Add(Me.tlpInfo)
        Me.tbpInfo.Location = New System.Drawing.Point(4, 22)
        Me.tbpInfo.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tbpInfo.Name = "tbpInfo"
        Me.tbpInfo.Size = New System.Drawing.Size(440, 504)
        Me.tbpInfo.TabIndex = 2
        Me.tbpInfo.Text = "Info"
        Me.tbpInfo.UseVisualStyleBackColor = True
        '
        'tlpInfo
        '
        Me.tlpInfo.ColumnCount = 7
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpInfo.Controls.Add(Me.lblInfoClass, 1, 1)
        Me.tlpInfo.Controls.Add(Me.cboInfoClass, 2, 1)
        Me.tlpInfo.Controls.Add(Me.lblInfoVoice, 1, 2)
        Me.tlpInfo.Controls.Add(Me.cboInfoVoice, 2, 2)
        Me.tlpInfo.Controls.Add(Me.lblInfoCombatStyle, 1, 3)
        Me.tlpInfo.Controls.Add(Me.cboInfoCombatStyle, 2, 3)
        Me.tlpInfo.Controls.Add(Me.lblInfoCrimeFaction, 1, 4)
        Me.tlpInfo.Controls.Add(Me.cboInfoCrimeFaction, 2, 4)
        Me.tlpInfo.Controls.Add(Me.lblInfoDefaultOutfit, 1, 5)
        Me.tlpInfo.Controls.Add(Me.cboInfoDefaultOutfit, 2, 5)
        Me.tlpInfo.Controls.Add(Me.lblInfoSleepingOutfit, 1, 6)
        Me.tlpInfo.Controls.Add(Me.cboInfoSleepingOutfit, 2, 6)
        Me.tlpInfo.Controls.Add(Me.lblInfoStance, 1, 7)
        Me.tlpInfo.Controls.Add(Me.cboInfoStance, 2, 7)
        Me.tlpInfo.Controls.Add(Me.lblInfoScale, 1, 8)
        Me.tlpInfo.Controls.Add(Me.nudInfoScale, 2, 8)
        Me.tlpInfo.Controls.Add(Me.cboInfoAutoLevel, 5, 14)
        Me.tlpInfo.Controls.Add(Me.lblAutoLevel, 4, 14)
        Me.tlpInfo.Controls.Add(Me.cboInfoEssential, 5, 13)
        Me.tlpInfo.Controls.Add(Me.cboInfoAssistance, 5, 12)
        Me.tlpInfo.Controls.Add(Me.cboInfoMood, 5, 11)
        Me.tlpInfo.Controls.Add(Me.cboInfoMorality, 5, 10)
        Me.tlpInfo.Controls.Add(Me.nudInfoEnergy, 5, 9)
        Me.tlpInfo.Controls.Add(Me.cboInfoConfidence, 5, 8)
        Me.tlpInfo.Controls.Add(Me.cboInfoAggression, 5, 7)
        Me.tlpInfo.Controls.Add(Me.lblEssential, 4, 13)
        Me.tlpInfo.Controls.Add(Me.lblAssistance, 4, 12)
        Me.tlpInfo.Controls.Add(Me.lblInfoMood, 4, 11)
        Me.tlpInfo.Controls.Add(Me.lblInfoMorality, 4, 10)
        Me.tlpInfo.Controls.Add(Me.lblInfoEnergy, 4, 9)
        Me.tlpInfo.Controls.Add(Me.lblInfoConfidence, 4, 8)
        Me.tlpInfo.Controls.Add(Me.lblInfoAggression, 4, 7)
        Me.tlpInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpInfo.Location = New System.Drawing.Point(0, 0)
        Me.tlpInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpInfo.Name = "tlpInfo"
        Me.tlpInfo.RowCount = 16
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpInfo.Size = New System.Drawing.Size(440, 504)
        Me.tlpInfo.TabIndex = 35
        '
        'lblInfoClass
        '
        Me.lblInfoClass.AutoSize = True
        Me.lblInfoClass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoClass.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoClass.Location = New System.Drawing.Point(17, 42)
        Me.lblInfoClass.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoClass.Name = "lblInfoClass"
        Me.lblInfoClass.Size = New System.Drawing.Size(85, 30)
        Me.lblInfoClass.TabIndex = 9
        Me.lblInfoClass.Text = "Class:"
        Me.lblInfoClass.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboInfoClass
        '
        Me.cboInfoClass.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoClass.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoClass.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoClass.DropDownWidth = 250
        Me.cboInfoClass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoClass.FormattingEnabled = True
        Me.cboInfoClass.Location = New System.Drawing.Point(102, 46)
        Me.cboInfoClass.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoClass.Name = "cboInfoClass"
        Me.cboInfoClass.Size = New System.Drawing.Size(120, 21)
        Me.cboInfoClass.TabIndex = 2
        '
        'lblInfoVoice
        '
        Me.lblInfoVoice.AutoSize = True
        Me.lblInfoVoice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoVoice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoVoice.Location = New System.Drawing.Point(17, 72)
        Me.lblInfoVoice.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoVoice.Name = "lblInfoVoice"
        Me.lblInfoVoice.Size = New System.Drawing.Size(85, 30)
        Me.lblInfoVoice.TabIndex = 11
        Me.lblInfoVoice.Text = "Voice:"
        Me.lblInfoVoice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboInfoVoice
        '
        Me.cboInfoVoice.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoVoice.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoVoice.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoVoice.DropDownWidth = 250
        Me.cboInfoVoice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoVoice.FormattingEnabled = True
        Me.cboInfoVoice.Location = New System.Drawing.Point(102, 76)
        Me.cboInfoVoice.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoVoice.Name = "cboInfoVoice"
        Me.cboInfoVoice.Size = New System.Drawing.Size(120, 21)
        Me.cboInfoVoice.TabIndex = 3
        '
        'lblInfoCombatStyle
        '
        Me.lblInfoCombatStyle.AutoSize = True
        Me.lblInfoCombatStyle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoCombatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoCombatStyle.Location = New System.Drawing.Point(17, 102)
        Me.lblInfoCombatStyle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoCombatStyle.Name = "lblInfoCombatStyle"
        Me.lblInfoCombatStyle.Size = New System.Drawing.Size(85, 30)
        Me.lblInfoCombatStyle.TabIndex = 13
        Me.lblInfoCombatStyle.Text = "Combat Style:"
        Me.lblInfoCombatStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboInfoCombatStyle
        '
        Me.cboInfoCombatStyle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoCombatStyle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoCombatStyle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoCombatStyle.DropDownWidth = 250
        Me.cboInfoCombatStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoCombatStyle.FormattingEnabled = True
        Me.cboInfoCombatStyle.Location = New System.Drawing.Point(102, 106)
        Me.cboInfoCombatStyle.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoCombatStyle.Name = "cboInfoCombatStyle"
        Me.cboInfoCombatStyle.Size = New System.Drawing.Size(120, 21)
        Me.cboInfoCombatStyle.TabIndex = 4
        '
        'lblInfoCrimeFaction
        '
        Me.lblInfoCrimeFaction.AutoSize = True
        Me.lblInfoCrimeFaction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoCrimeFaction.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoCrimeFaction.Location = New System.Drawing.Point(17, 132)
        Me.lblInfoCrimeFaction.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoCrimeFaction.Name = "lblInfoCrimeFaction"
        Me.lblInfoCrimeFaction.Size = New System.Drawing.Size(85, 30)
        Me.lblInfoCrimeFaction.TabIndex = 17
        Me.lblInfoCrimeFaction.Text = "Crime Faction:"
        Me.lblInfoCrimeFaction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboInfoCrimeFaction
        '
        Me.cboInfoCrimeFaction.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoCrimeFaction.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoCrimeFaction.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoCrimeFaction.DropDownWidth = 320
        Me.cboInfoCrimeFaction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoCrimeFaction.FormattingEnabled = True
        Me.cboInfoCrimeFaction.Location = New System.Drawing.Point(102, 136)
        Me.cboInfoCrimeFaction.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoCrimeFaction.Name = "cboInfoCrimeFaction"
        Me.cboInfoCrimeFaction.Size = New System.Drawing.Size(120, 21)
        Me.cboInfoCrimeFaction.TabIndex = 5
        '
        'lblInfoDefaultOutfit
        '
        Me.lblInfoDefaultOutfit.AutoSize = True
        Me.lblInfoDefaultOutfit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoDefaultOutfit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoDefaultOutfit.Location = New System.Drawing.Point(17, 162)
        Me.lblInfoDefaultOutfit.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoDefaultOutfit.Name = "lblInfoDefaultOutfit"
        Me.lblInfoDefaultOutfit.Size = New System.Drawing.Size(85, 30)
        Me.lblInfoDefaultOutfit.TabIndex = 19
        Me.lblInfoDefaultOutfit.Text = "Default Outfit:"
        Me.lblInfoDefaultOutfit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboInfoDefaultOutfit
        '
        Me.cboInfoDefaultOutfit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoDefaultOutfit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoDefaultOutfit.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoDefaultOutfit.DropDownWidth = 250
        Me.cboInfoDefaultOutfit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoDefaultOutfit.FormattingEnabled = True
        Me.cboInfoDefaultOutfit.Location = New System.Drawing.Point(102, 166)
        Me.cboInfoDefaultOutfit.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoDefaultOutfit.Name = "cboInfoDefaultOutfit"
        Me.cboInfoDefaultOutfit.Size = New System.Drawing.Size(120, 21)
        Me.cboInfoDefaultOutfit.TabIndex = 6
        '
        'lblInfoSleepingOutfit
        '
        Me.lblInfoSleepingOutfit.AutoSize = True
        Me.lblInfoSleepingOutfit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoSleepingOutfit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoSleepingOutfit.Location = New System.Drawing.Point(17, 192)
        Me.lblInfoSleepingOutfit.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoSleepingOutfit.Name = "lblInfoSleepingOutfit"
        Me.lblInfoSleepingOutfit.Size = New System.Drawing.Size(85, 30)
        Me.lblInfoSleepingOutfit.TabIndex = 21
        Me.lblInfoSleepingOutfit.Text = "Sleeping Outfit:"
        Me.lblInfoSleepingOutfit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboInfoSleepingOutfit
        '
        Me.cboInfoSleepingOutfit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoSleepingOutfit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoSleepingOutfit.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoSleepingOutfit.DropDownWidth = 250
        Me.cboInfoSleepingOutfit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoSleepingOutfit.FormattingEnabled = True
        Me.cboInfoSleepingOutfit.Location = New System.Drawing.Point(102, 196)
        Me.cboInfoSleepingOutfit.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoSleepingOutfit.Name = "cboInfoSleepingOutfit"
        Me.cboInfoSleepingOutfit.Size = New System.Drawing.Size(120, 21)
        Me.cboInfoSleepingOutfit.TabIndex = 7
        '
        'lblInfoStance
        '
        Me.lblInfoStance.AutoSize = True
        Me.lblInfoStance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoStance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoStance.Location = New System.Drawing.Point(17, 222)
        Me.lblInfoStance.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoStance.Name = "lblInfoStance"
        Me.lblInfoStance.Size = New System.Drawing.Size(85, 30)
        Me.lblInfoStance.TabIndex = 36
        Me.lblInfoStance.Text = "Stance:"
        Me.lblInfoStance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboInfoStance
        '
        Me.cboInfoStance.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoStance.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoStance.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoStance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoStance.FormattingEnabled = True
        Me.cboInfoStance.Location = New System.Drawing.Point(102, 226)
        Me.cboInfoStance.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoStance.Name = "cboInfoStance"
        Me.cboInfoStance.Size = New System.Drawing.Size(120, 21)
        Me.cboInfoStance.TabIndex = 8
        '
        'lblInfoScale
        '
        Me.lblInfoScale.AutoSize = True
        Me.lblInfoScale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoScale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoScale.Location = New System.Drawing.Point(17, 252)
        Me.lblInfoScale.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoScale.Name = "lblInfoScale"
        Me.lblInfoScale.Size = New System.Drawing.Size(85, 30)
        Me.lblInfoScale.TabIndex = 43
        Me.lblInfoScale.Text = "Scale:"
        Me.lblInfoScale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudInfoScale
        '
        Me.nudInfoScale.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudInfoScale.DecimalPlaces = 2
        Me.nudInfoScale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudInfoScale.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudInfoScale.Location = New System.Drawing.Point(102, 257)
        Me.nudInfoScale.Margin = New System.Windows.Forms.Padding(0)
        Me.nudInfoScale.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudInfoScale.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudInfoScale.Name = "nudInfoScale"
        Me.nudInfoScale.Size = New System.Drawing.Size(120, 20)
        Me.nudInfoScale.TabIndex = 10
        Me.nudInfoScale.Value = New Decimal(New Integer() {1, 0, 0, 131072})
        '
        'cboInfoAutoLevel
        '
        Me.cboInfoAutoLevel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoAutoLevel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoAutoLevel.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoAutoLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoAutoLevel.FormattingEnabled = True
        Me.cboInfoAutoLevel.Location = New System.Drawing.Point(322, 436)
        Me.cboInfoAutoLevel.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoAutoLevel.Name = "cboInfoAutoLevel"
        Me.cboInfoAutoLevel.Size = New System.Drawing.Size(100, 21)
        Me.cboInfoAutoLevel.TabIndex = 18
        '
        'lblAutoLevel
        '
        Me.lblAutoLevel.AutoSize = True
        Me.lblAutoLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAutoLevel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoLevel.Location = New System.Drawing.Point(252, 432)
        Me.lblAutoLevel.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAutoLevel.Name = "lblAutoLevel"
        Me.lblAutoLevel.Size = New System.Drawing.Size(70, 30)
        Me.lblAutoLevel.TabIndex = 38
        Me.lblAutoLevel.Text = "Auto Level:"
        Me.lblAutoLevel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboInfoEssential
        '
        Me.cboInfoEssential.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoEssential.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoEssential.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoEssential.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoEssential.FormattingEnabled = True
        Me.cboInfoEssential.Location = New System.Drawing.Point(322, 406)
        Me.cboInfoEssential.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoEssential.Name = "cboInfoEssential"
        Me.cboInfoEssential.Size = New System.Drawing.Size(100, 21)
        Me.cboInfoEssential.TabIndex = 17
        '
        'cboInfoAssistance
        '
        Me.cboInfoAssistance.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoAssistance.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoAssistance.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoAssistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoAssistance.FormattingEnabled = True
        Me.cboInfoAssistance.Location = New System.Drawing.Point(322, 376)
        Me.cboInfoAssistance.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoAssistance.Name = "cboInfoAssistance"
        Me.cboInfoAssistance.Size = New System.Drawing.Size(100, 21)
        Me.cboInfoAssistance.TabIndex = 16
        '
        'cboInfoMood
        '
        Me.cboInfoMood.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoMood.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoMood.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoMood.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoMood.FormattingEnabled = True
        Me.cboInfoMood.Location = New System.Drawing.Point(322, 346)
        Me.cboInfoMood.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoMood.Name = "cboInfoMood"
        Me.cboInfoMood.Size = New System.Drawing.Size(100, 21)
        Me.cboInfoMood.TabIndex = 15
        '
        'cboInfoMorality
        '
        Me.cboInfoMorality.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoMorality.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoMorality.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoMorality.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoMorality.FormattingEnabled = True
        Me.cboInfoMorality.Location = New System.Drawing.Point(322, 316)
        Me.cboInfoMorality.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoMorality.Name = "cboInfoMorality"
        Me.cboInfoMorality.Size = New System.Drawing.Size(100, 21)
        Me.cboInfoMorality.TabIndex = 14
        '
        'nudInfoEnergy
        '
        Me.nudInfoEnergy.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudInfoEnergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudInfoEnergy.Location = New System.Drawing.Point(322, 287)
        Me.nudInfoEnergy.Margin = New System.Windows.Forms.Padding(0)
        Me.nudInfoEnergy.Name = "nudInfoEnergy"
        Me.nudInfoEnergy.Size = New System.Drawing.Size(100, 20)
        Me.nudInfoEnergy.TabIndex = 13
        '
        'cboInfoConfidence
        '
        Me.cboInfoConfidence.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoConfidence.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoConfidence.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoConfidence.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoConfidence.FormattingEnabled = True
        Me.cboInfoConfidence.Location = New System.Drawing.Point(322, 256)
        Me.cboInfoConfidence.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoConfidence.Name = "cboInfoConfidence"
        Me.cboInfoConfidence.Size = New System.Drawing.Size(100, 21)
        Me.cboInfoConfidence.TabIndex = 12
        '
        'cboInfoAggression
        '
        Me.cboInfoAggression.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInfoAggression.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInfoAggression.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInfoAggression.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInfoAggression.FormattingEnabled = True
        Me.cboInfoAggression.Location = New System.Drawing.Point(322, 226)
        Me.cboInfoAggression.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInfoAggression.Name = "cboInfoAggression"
        Me.cboInfoAggression.Size = New System.Drawing.Size(100, 21)
        Me.cboInfoAggression.TabIndex = 11
        '
        'lblEssential
        '
        Me.lblEssential.AutoSize = True
        Me.lblEssential.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEssential.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEssential.Location = New System.Drawing.Point(252, 402)
        Me.lblEssential.Margin = New System.Windows.Forms.Padding(0)
        Me.lblEssential.Name = "lblEssential"
        Me.lblEssential.Size = New System.Drawing.Size(70, 30)
        Me.lblEssential.TabIndex = 37
        Me.lblEssential.Text = "Essential:"
        Me.lblEssential.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAssistance
        '
        Me.lblAssistance.AutoSize = True
        Me.lblAssistance.Dock = System.Windows.Forms.DockStyle.Fill
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class

Partial Class frmNPCGen
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNPCGen))
        Me.tabNPCGen = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnDeleteCreatureAddedID = New System.Windows.Forms.Button()
        Me.imgActions = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCloneCreatureAddedID = New System.Windows.Forms.Button()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.btnDeleteCreature = New System.Windows.Forms.Button()
        Me.btnCloneCreature = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.lstCreatured_Unknowns = New System.Windows.Forms.ListBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Creatured_Respawn = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Creatured_Amount = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Creatured_ID = New System.Windows.Forms.TextBox()
        Me.lstCreatureAddedID = New System.Windows.Forms.ListBox()
        Me.lstCreatured = New System.Windows.Forms.ListBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Creature_Unknown9 = New System.Windows.Forms.TextBox()
        Me.Creature_Unknown8 = New System.Windows.Forms.TextBox()
        Me.Creature_Unknown7 = New System.Windows.Forms.TextBox()
        Me.Creature_Unknown6 = New System.Windows.Forms.TextBox()
        Me.Creature_Unknown5 = New System.Windows.Forms.TextBox()
        Me.Creature_Unknown4 = New System.Windows.Forms.TextBox()
        Me.Creature_Unknown3 = New System.Windows.Forms.TextBox()
        Me.Creature_Unknown2 = New System.Windows.Forms.TextBox()
        Me.Creature_Unknown1 = New System.Windows.Forms.TextBox()
        Me.Creature_Behavior = New System.Windows.Forms.TextBox()
        Me.Creature_Spread_Y = New System.Windows.Forms.TextBox()
        Me.Creature_Spread_Z = New System.Windows.Forms.TextBox()
        Me.Creature_Spread_X = New System.Windows.Forms.TextBox()
        Me.Creature_Rotate_Y = New System.Windows.Forms.TextBox()
        Me.Creature_Rotate_Z = New System.Windows.Forms.TextBox()
        Me.Creature_Rotate_X = New System.Windows.Forms.TextBox()
        Me.Creature_Y = New System.Windows.Forms.TextBox()
        Me.Creature_Z = New System.Windows.Forms.TextBox()
        Me.Creature_X = New System.Windows.Forms.TextBox()
        Me.Creature_SpawnMode = New System.Windows.Forms.TextBox()
        Me.lstCreatures = New System.Windows.Forms.TreeView()
        Me.btnDeleteCreatured = New System.Windows.Forms.Button()
        Me.btnCloneCreatured = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btnCloneResourceAddedID = New System.Windows.Forms.Button()
        Me.btnDeleteResource = New System.Windows.Forms.Button()
        Me.btnCloneResource = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lstResourceAddedID = New System.Windows.Forms.ListBox()
        Me.Resource_Unknown13 = New System.Windows.Forms.TextBox()
        Me.Resource_Unknown12 = New System.Windows.Forms.TextBox()
        Me.Resource_Unknown6 = New System.Windows.Forms.TextBox()
        Me.Resource_Unknown11 = New System.Windows.Forms.TextBox()
        Me.Resource_Unknown10 = New System.Windows.Forms.TextBox()
        Me.Resource_Unknown9 = New System.Windows.Forms.TextBox()
        Me.Resource_Unknown8 = New System.Windows.Forms.TextBox()
        Me.Resource_Unknown7 = New System.Windows.Forms.TextBox()
        Me.Resource_Unknown5 = New System.Windows.Forms.TextBox()
        Me.Resource_Unknown4 = New System.Windows.Forms.TextBox()
        Me.Resource_Unknown3 = New System.Windows.Forms.TextBox()
        Me.Resource_Unknown2 = New System.Windows.Forms.TextBox()
        Me.Resource_Unknown1 = New System.Windows.Forms.TextBox()
        Me.Resource_Spread_Y = New System.Windows.Forms.TextBox()
        Me.Resource_Spread_X = New System.Windows.Forms.TextBox()
        Me.Resource_Y = New System.Windows.Forms.TextBox()
        Me.Resource_Z = New System.Windows.Forms.TextBox()
        Me.Resource_X = New System.Windows.Forms.TextBox()
        Me.lstResources = New System.Windows.Forms.TreeView()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btnDeleteDynamic = New System.Windows.Forms.Button()
        Me.btnCloneDynamic = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Dynamic_Unknown5 = New System.Windows.Forms.TextBox()
        Me.Dynamic_Unknown4 = New System.Windows.Forms.TextBox()
        Me.Dynamic_Unknown3 = New System.Windows.Forms.TextBox()
        Me.Dynamic_Unknown2 = New System.Windows.Forms.TextBox()
        Me.Dynamic_Unknown1 = New System.Windows.Forms.TextBox()
        Me.Dynamic_Y = New System.Windows.Forms.TextBox()
        Me.Dynamic_Z = New System.Windows.Forms.TextBox()
        Me.Dynamic_X = New System.Windows.Forms.TextBox()
        Me.Dynamic_ID = New System.Windows.Forms.TextBox()
        Me.lstDynamics = New System.Windows.Forms.TreeView()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnDeleteTrigger = New System.Windows.Forms.Button()
        Me.btnCloneTrigger = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Trigger_Duration = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Trigger_Unknown8 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Trigger_MinuteEnd = New System.Windows.Forms.TextBox()
        Me.Trigger_HourEnd = New System.Windows.Forms.TextBox()
        Me.Trigger_DayEnd = New System.Windows.Forms.TextBox()
        Me.Trigger_DayOfWeekEnd = New System.Windows.Forms.TextBox()
        Me.Trigger_MonthEnd = New System.Windows.Forms.TextBox()
        Me.Trigger_YearEnd = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Trigger_MinuteStart = New System.Windows.Forms.TextBox()
        Me.Trigger_HourStart = New System.Windows.Forms.TextBox()
        Me.Trigger_DayStart = New System.Windows.Forms.TextBox()
        Me.Trigger_DayOfWeekStart = New System.Windows.Forms.TextBox()
        Me.Trigger_MonthStart = New System.Windows.Forms.TextBox()
        Me.Trigger_YearStart = New System.Windows.Forms.TextBox()
        Me.Trigger_Unknown7 = New System.Windows.Forms.TextBox()
        Me.Trigger_Unknown6 = New System.Windows.Forms.TextBox()
        Me.Trigger_Unknown5 = New System.Windows.Forms.TextBox()
        Me.Trigger_Unknown4 = New System.Windows.Forms.TextBox()
        Me.Trigger_Unknown3 = New System.Windows.Forms.TextBox()
        Me.Trigger_Name = New System.Windows.Forms.TextBox()
        Me.Trigger_Unknown2 = New System.Windows.Forms.TextBox()
        Me.Trigger_Unknown1 = New System.Windows.Forms.TextBox()
        Me.lstTriggers = New System.Windows.Forms.TreeView()
        Me.btnApplyChanges = New System.Windows.Forms.Button()
        Me.btnRevertChanges = New System.Windows.Forms.Button()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Resourced_Unknown2 = New System.Windows.Forms.TextBox()
        Me.Resourced_Unknown1 = New System.Windows.Forms.TextBox()
        Me.Resourced_Amount = New System.Windows.Forms.TextBox()
        Me.Resourced_Respawn = New System.Windows.Forms.TextBox()
        Me.Resourced_ID = New System.Windows.Forms.TextBox()
        Me.lstResourced = New System.Windows.Forms.ListBox()
        Me.btnDeleteResourced = New System.Windows.Forms.Button()
        Me.btnCloneResourced = New System.Windows.Forms.Button()
        Me.tabNPCGen.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabNPCGen
        '
        Me.tabNPCGen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabNPCGen.Controls.Add(Me.TabPage1)
        Me.tabNPCGen.Controls.Add(Me.TabPage2)
        Me.tabNPCGen.Controls.Add(Me.TabPage3)
        Me.tabNPCGen.Controls.Add(Me.TabPage4)
        Me.tabNPCGen.Location = New System.Drawing.Point(12, 12)
        Me.tabNPCGen.Name = "tabNPCGen"
        Me.tabNPCGen.SelectedIndex = 0
        Me.tabNPCGen.Size = New System.Drawing.Size(660, 353)
        Me.tabNPCGen.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.Controls.Add(Me.Label84)
        Me.TabPage1.Controls.Add(Me.Label83)
        Me.TabPage1.Controls.Add(Me.Label82)
        Me.TabPage1.Controls.Add(Me.btnDeleteCreatureAddedID)
        Me.TabPage1.Controls.Add(Me.btnCloneCreatureAddedID)
        Me.TabPage1.Controls.Add(Me.Label81)
        Me.TabPage1.Controls.Add(Me.Label80)
        Me.TabPage1.Controls.Add(Me.btnDeleteCreature)
        Me.TabPage1.Controls.Add(Me.btnCloneCreature)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.lstCreatured_Unknowns)
        Me.TabPage1.Controls.Add(Me.Label77)
        Me.TabPage1.Controls.Add(Me.Creatured_Respawn)
        Me.TabPage1.Controls.Add(Me.Label76)
        Me.TabPage1.Controls.Add(Me.Creatured_Amount)
        Me.TabPage1.Controls.Add(Me.Label75)
        Me.TabPage1.Controls.Add(Me.Creatured_ID)
        Me.TabPage1.Controls.Add(Me.lstCreatureAddedID)
        Me.TabPage1.Controls.Add(Me.lstCreatured)
        Me.TabPage1.Controls.Add(Me.Label74)
        Me.TabPage1.Controls.Add(Me.Label73)
        Me.TabPage1.Controls.Add(Me.Label72)
        Me.TabPage1.Controls.Add(Me.Label71)
        Me.TabPage1.Controls.Add(Me.Label70)
        Me.TabPage1.Controls.Add(Me.Label69)
        Me.TabPage1.Controls.Add(Me.Label68)
        Me.TabPage1.Controls.Add(Me.Label67)
        Me.TabPage1.Controls.Add(Me.Label66)
        Me.TabPage1.Controls.Add(Me.Label65)
        Me.TabPage1.Controls.Add(Me.Label64)
        Me.TabPage1.Controls.Add(Me.Label63)
        Me.TabPage1.Controls.Add(Me.Label62)
        Me.TabPage1.Controls.Add(Me.Label61)
        Me.TabPage1.Controls.Add(Me.Label60)
        Me.TabPage1.Controls.Add(Me.Label59)
        Me.TabPage1.Controls.Add(Me.Label58)
        Me.TabPage1.Controls.Add(Me.Label57)
        Me.TabPage1.Controls.Add(Me.Label56)
        Me.TabPage1.Controls.Add(Me.Label55)
        Me.TabPage1.Controls.Add(Me.Creature_Unknown9)
        Me.TabPage1.Controls.Add(Me.Creature_Unknown8)
        Me.TabPage1.Controls.Add(Me.Creature_Unknown7)
        Me.TabPage1.Controls.Add(Me.Creature_Unknown6)
        Me.TabPage1.Controls.Add(Me.Creature_Unknown5)
        Me.TabPage1.Controls.Add(Me.Creature_Unknown4)
        Me.TabPage1.Controls.Add(Me.Creature_Unknown3)
        Me.TabPage1.Controls.Add(Me.Creature_Unknown2)
        Me.TabPage1.Controls.Add(Me.Creature_Unknown1)
        Me.TabPage1.Controls.Add(Me.Creature_Behavior)
        Me.TabPage1.Controls.Add(Me.Creature_Spread_Y)
        Me.TabPage1.Controls.Add(Me.Creature_Spread_Z)
        Me.TabPage1.Controls.Add(Me.Creature_Spread_X)
        Me.TabPage1.Controls.Add(Me.Creature_Rotate_Y)
        Me.TabPage1.Controls.Add(Me.Creature_Rotate_Z)
        Me.TabPage1.Controls.Add(Me.Creature_Rotate_X)
        Me.TabPage1.Controls.Add(Me.Creature_Y)
        Me.TabPage1.Controls.Add(Me.Creature_Z)
        Me.TabPage1.Controls.Add(Me.Creature_X)
        Me.TabPage1.Controls.Add(Me.Creature_SpawnMode)
        Me.TabPage1.Controls.Add(Me.lstCreatures)
        Me.TabPage1.Controls.Add(Me.btnDeleteCreatured)
        Me.TabPage1.Controls.Add(Me.btnCloneCreatured)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(652, 327)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Creatures"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnDeleteCreatureAddedID
        '
        Me.btnDeleteCreatureAddedID.ImageIndex = 1
        Me.btnDeleteCreatureAddedID.ImageList = Me.imgActions
        Me.btnDeleteCreatureAddedID.Location = New System.Drawing.Point(527, 54)
        Me.btnDeleteCreatureAddedID.Name = "btnDeleteCreatureAddedID"
        Me.btnDeleteCreatureAddedID.Size = New System.Drawing.Size(28, 25)
        Me.btnDeleteCreatureAddedID.TabIndex = 60
        Me.btnDeleteCreatureAddedID.UseVisualStyleBackColor = True
        Me.btnDeleteCreatureAddedID.Visible = False
        '
        'imgActions
        '
        Me.imgActions.ImageStream = CType(resources.GetObject("imgActions.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgActions.TransparentColor = System.Drawing.Color.Transparent
        Me.imgActions.Images.SetKeyName(0, "NewDocumentHS.png")
        Me.imgActions.Images.SetKeyName(1, "DeleteHS.png")
        Me.imgActions.Images.SetKeyName(2, "GoToPreviousMessage.png")
        Me.imgActions.Images.SetKeyName(3, "GoToNextMessage.png")
        Me.imgActions.Images.SetKeyName(4, "Find_VS.png")
        '
        'btnCloneCreatureAddedID
        '
        Me.btnCloneCreatureAddedID.ImageIndex = 0
        Me.btnCloneCreatureAddedID.ImageList = Me.imgActions
        Me.btnCloneCreatureAddedID.Location = New System.Drawing.Point(527, 23)
        Me.btnCloneCreatureAddedID.Name = "btnCloneCreatureAddedID"
        Me.btnCloneCreatureAddedID.Size = New System.Drawing.Size(28, 25)
        Me.btnCloneCreatureAddedID.TabIndex = 59
        Me.btnCloneCreatureAddedID.UseVisualStyleBackColor = True
        Me.btnCloneCreatureAddedID.Visible = False
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(455, 9)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(42, 13)
        Me.Label81.TabIndex = 55
        Me.Label81.Text = "Linked:"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(306, 218)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(50, 13)
        Me.Label80.TabIndex = 53
        Me.Label80.Text = "Creature:"
        '
        'btnDeleteCreature
        '
        Me.btnDeleteCreature.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteCreature.ImageIndex = 1
        Me.btnDeleteCreature.ImageList = Me.imgActions
        Me.btnDeleteCreature.Location = New System.Drawing.Point(41, 296)
        Me.btnDeleteCreature.Name = "btnDeleteCreature"
        Me.btnDeleteCreature.Size = New System.Drawing.Size(28, 25)
        Me.btnDeleteCreature.TabIndex = 52
        Me.btnDeleteCreature.UseVisualStyleBackColor = True
        '
        'btnCloneCreature
        '
        Me.btnCloneCreature.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCloneCreature.ImageIndex = 0
        Me.btnCloneCreature.ImageList = Me.imgActions
        Me.btnCloneCreature.Location = New System.Drawing.Point(7, 296)
        Me.btnCloneCreature.Name = "btnCloneCreature"
        Me.btnCloneCreature.Size = New System.Drawing.Size(28, 25)
        Me.btnCloneCreature.TabIndex = 51
        Me.btnCloneCreature.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(503, 293)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(58, 20)
        Me.TextBox1.TabIndex = 50
        '
        'lstCreatured_Unknowns
        '
        Me.lstCreatured_Unknowns.FormattingEnabled = True
        Me.lstCreatured_Unknowns.Location = New System.Drawing.Point(503, 218)
        Me.lstCreatured_Unknowns.Name = "lstCreatured_Unknowns"
        Me.lstCreatured_Unknowns.Size = New System.Drawing.Size(58, 69)
        Me.lstCreatured_Unknowns.TabIndex = 49
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(381, 289)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(55, 13)
        Me.Label77.TabIndex = 48
        Me.Label77.Text = "Respawn:"
        '
        'Creatured_Respawn
        '
        Me.Creatured_Respawn.Location = New System.Drawing.Point(442, 286)
        Me.Creatured_Respawn.Name = "Creatured_Respawn"
        Me.Creatured_Respawn.Size = New System.Drawing.Size(55, 20)
        Me.Creatured_Respawn.TabIndex = 47
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(381, 263)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(46, 13)
        Me.Label76.TabIndex = 46
        Me.Label76.Text = "Amount:"
        '
        'Creatured_Amount
        '
        Me.Creatured_Amount.Location = New System.Drawing.Point(442, 260)
        Me.Creatured_Amount.Name = "Creatured_Amount"
        Me.Creatured_Amount.Size = New System.Drawing.Size(55, 20)
        Me.Creatured_Amount.TabIndex = 45
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(381, 237)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(21, 13)
        Me.Label75.TabIndex = 44
        Me.Label75.Text = "ID:"
        '
        'Creatured_ID
        '
        Me.Creatured_ID.Location = New System.Drawing.Point(442, 234)
        Me.Creatured_ID.Name = "Creatured_ID"
        Me.Creatured_ID.Size = New System.Drawing.Size(55, 20)
        Me.Creatured_ID.TabIndex = 43
        '
        'lstCreatureAddedID
        '
        Me.lstCreatureAddedID.FormattingEnabled = True
        Me.lstCreatureAddedID.Location = New System.Drawing.Point(458, 26)
        Me.lstCreatureAddedID.Name = "lstCreatureAddedID"
        Me.lstCreatureAddedID.Size = New System.Drawing.Size(63, 95)
        Me.lstCreatureAddedID.TabIndex = 42
        '
        'lstCreatured
        '
        Me.lstCreatured.FormattingEnabled = True
        Me.lstCreatured.Location = New System.Drawing.Point(309, 234)
        Me.lstCreatured.Name = "lstCreatured"
        Me.lstCreatured.Size = New System.Drawing.Size(63, 69)
        Me.lstCreatured.TabIndex = 41
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(302, 191)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(65, 13)
        Me.Label74.TabIndex = 40
        Me.Label74.Text = "Unknown 9:"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(302, 165)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(65, 13)
        Me.Label73.TabIndex = 39
        Me.Label73.Text = "Unknown 8:"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(302, 139)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(65, 13)
        Me.Label72.TabIndex = 38
        Me.Label72.Text = "Unknown 7:"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(188, 295)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(43, 13)
        Me.Label71.TabIndex = 37
        Me.Label71.Text = "Trigger:"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(302, 113)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(65, 13)
        Me.Label70.TabIndex = 36
        Me.Label70.Text = "Unknown 5:"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(302, 87)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(65, 13)
        Me.Label69.TabIndex = 35
        Me.Label69.Text = "Unknown 4:"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(302, 61)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(65, 13)
        Me.Label68.TabIndex = 34
        Me.Label68.Text = "Unknown 3:"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(302, 35)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(65, 13)
        Me.Label67.TabIndex = 33
        Me.Label67.Text = "Unknown 2:"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(302, 9)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(65, 13)
        Me.Label66.TabIndex = 32
        Me.Label66.Text = "Unknown 1:"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(188, 269)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(52, 13)
        Me.Label65.TabIndex = 31
        Me.Label65.Text = "Behavior:"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(188, 244)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(54, 13)
        Me.Label64.TabIndex = 30
        Me.Label64.Text = "Spread Y:"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(188, 218)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(54, 13)
        Me.Label63.TabIndex = 29
        Me.Label63.Text = "Spread Z:"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(188, 191)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(54, 13)
        Me.Label62.TabIndex = 28
        Me.Label62.Text = "Spread X:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(188, 165)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(52, 13)
        Me.Label61.TabIndex = 27
        Me.Label61.Text = "Rotate Y:"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(188, 139)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(52, 13)
        Me.Label60.TabIndex = 26
        Me.Label60.Text = "Rotate Z:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(188, 114)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(52, 13)
        Me.Label59.TabIndex = 25
        Me.Label59.Text = "Rotate X:"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(188, 87)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(17, 13)
        Me.Label58.TabIndex = 24
        Me.Label58.Text = "Y:"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(188, 61)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(45, 13)
        Me.Label57.TabIndex = 23
        Me.Label57.Text = "Altitude:"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(188, 35)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(17, 13)
        Me.Label56.TabIndex = 22
        Me.Label56.Text = "X:"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(188, 9)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(37, 13)
        Me.Label55.TabIndex = 21
        Me.Label55.Text = "Mode:"
        '
        'Creature_Unknown9
        '
        Me.Creature_Unknown9.Location = New System.Drawing.Point(373, 188)
        Me.Creature_Unknown9.Name = "Creature_Unknown9"
        Me.Creature_Unknown9.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Unknown9.TabIndex = 20
        '
        'Creature_Unknown8
        '
        Me.Creature_Unknown8.Location = New System.Drawing.Point(373, 162)
        Me.Creature_Unknown8.Name = "Creature_Unknown8"
        Me.Creature_Unknown8.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Unknown8.TabIndex = 19
        '
        'Creature_Unknown7
        '
        Me.Creature_Unknown7.Location = New System.Drawing.Point(373, 136)
        Me.Creature_Unknown7.Name = "Creature_Unknown7"
        Me.Creature_Unknown7.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Unknown7.TabIndex = 18
        '
        'Creature_Unknown6
        '
        Me.Creature_Unknown6.Location = New System.Drawing.Point(248, 291)
        Me.Creature_Unknown6.Name = "Creature_Unknown6"
        Me.Creature_Unknown6.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Unknown6.TabIndex = 17
        '
        'Creature_Unknown5
        '
        Me.Creature_Unknown5.Location = New System.Drawing.Point(373, 110)
        Me.Creature_Unknown5.Name = "Creature_Unknown5"
        Me.Creature_Unknown5.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Unknown5.TabIndex = 16
        '
        'Creature_Unknown4
        '
        Me.Creature_Unknown4.Location = New System.Drawing.Point(373, 84)
        Me.Creature_Unknown4.Name = "Creature_Unknown4"
        Me.Creature_Unknown4.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Unknown4.TabIndex = 15
        '
        'Creature_Unknown3
        '
        Me.Creature_Unknown3.Location = New System.Drawing.Point(373, 58)
        Me.Creature_Unknown3.Name = "Creature_Unknown3"
        Me.Creature_Unknown3.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Unknown3.TabIndex = 14
        '
        'Creature_Unknown2
        '
        Me.Creature_Unknown2.Location = New System.Drawing.Point(373, 32)
        Me.Creature_Unknown2.Name = "Creature_Unknown2"
        Me.Creature_Unknown2.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Unknown2.TabIndex = 13
        '
        'Creature_Unknown1
        '
        Me.Creature_Unknown1.Location = New System.Drawing.Point(373, 6)
        Me.Creature_Unknown1.Name = "Creature_Unknown1"
        Me.Creature_Unknown1.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Unknown1.TabIndex = 12
        '
        'Creature_Behavior
        '
        Me.Creature_Behavior.Location = New System.Drawing.Point(248, 265)
        Me.Creature_Behavior.Name = "Creature_Behavior"
        Me.Creature_Behavior.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Behavior.TabIndex = 11
        '
        'Creature_Spread_Y
        '
        Me.Creature_Spread_Y.Location = New System.Drawing.Point(248, 239)
        Me.Creature_Spread_Y.Name = "Creature_Spread_Y"
        Me.Creature_Spread_Y.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Spread_Y.TabIndex = 10
        '
        'Creature_Spread_Z
        '
        Me.Creature_Spread_Z.Location = New System.Drawing.Point(248, 213)
        Me.Creature_Spread_Z.Name = "Creature_Spread_Z"
        Me.Creature_Spread_Z.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Spread_Z.TabIndex = 9
        '
        'Creature_Spread_X
        '
        Me.Creature_Spread_X.Location = New System.Drawing.Point(248, 187)
        Me.Creature_Spread_X.Name = "Creature_Spread_X"
        Me.Creature_Spread_X.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Spread_X.TabIndex = 8
        '
        'Creature_Rotate_Y
        '
        Me.Creature_Rotate_Y.Location = New System.Drawing.Point(248, 161)
        Me.Creature_Rotate_Y.Name = "Creature_Rotate_Y"
        Me.Creature_Rotate_Y.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Rotate_Y.TabIndex = 7
        '
        'Creature_Rotate_Z
        '
        Me.Creature_Rotate_Z.Location = New System.Drawing.Point(248, 135)
        Me.Creature_Rotate_Z.Name = "Creature_Rotate_Z"
        Me.Creature_Rotate_Z.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Rotate_Z.TabIndex = 6
        '
        'Creature_Rotate_X
        '
        Me.Creature_Rotate_X.Location = New System.Drawing.Point(248, 109)
        Me.Creature_Rotate_X.Name = "Creature_Rotate_X"
        Me.Creature_Rotate_X.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Rotate_X.TabIndex = 5
        '
        'Creature_Y
        '
        Me.Creature_Y.Location = New System.Drawing.Point(248, 83)
        Me.Creature_Y.Name = "Creature_Y"
        Me.Creature_Y.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Y.TabIndex = 4
        '
        'Creature_Z
        '
        Me.Creature_Z.Location = New System.Drawing.Point(248, 57)
        Me.Creature_Z.Name = "Creature_Z"
        Me.Creature_Z.Size = New System.Drawing.Size(52, 20)
        Me.Creature_Z.TabIndex = 3
        '
        'Creature_X
        '
        Me.Creature_X.Location = New System.Drawing.Point(248, 31)
        Me.Creature_X.Name = "Creature_X"
        Me.Creature_X.Size = New System.Drawing.Size(52, 20)
        Me.Creature_X.TabIndex = 2
        '
        'Creature_SpawnMode
        '
        Me.Creature_SpawnMode.Location = New System.Drawing.Point(248, 5)
        Me.Creature_SpawnMode.Name = "Creature_SpawnMode"
        Me.Creature_SpawnMode.Size = New System.Drawing.Size(52, 20)
        Me.Creature_SpawnMode.TabIndex = 1
        '
        'lstCreatures
        '
        Me.lstCreatures.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstCreatures.Location = New System.Drawing.Point(7, 7)
        Me.lstCreatures.Name = "lstCreatures"
        Me.lstCreatures.Size = New System.Drawing.Size(175, 283)
        Me.lstCreatures.TabIndex = 0
        '
        'btnDeleteCreatured
        '
        Me.btnDeleteCreatured.ImageIndex = 1
        Me.btnDeleteCreatured.ImageList = Me.imgActions
        Me.btnDeleteCreatured.Location = New System.Drawing.Point(344, 283)
        Me.btnDeleteCreatured.Name = "btnDeleteCreatured"
        Me.btnDeleteCreatured.Size = New System.Drawing.Size(28, 25)
        Me.btnDeleteCreatured.TabIndex = 58
        Me.btnDeleteCreatured.UseVisualStyleBackColor = True
        Me.btnDeleteCreatured.Visible = False
        '
        'btnCloneCreatured
        '
        Me.btnCloneCreatured.ImageIndex = 0
        Me.btnCloneCreatured.ImageList = Me.imgActions
        Me.btnCloneCreatured.Location = New System.Drawing.Point(309, 283)
        Me.btnCloneCreatured.Name = "btnCloneCreatured"
        Me.btnCloneCreatured.Size = New System.Drawing.Size(28, 25)
        Me.btnCloneCreatured.TabIndex = 57
        Me.btnCloneCreatured.UseVisualStyleBackColor = True
        Me.btnCloneCreatured.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.Controls.Add(Me.Label79)
        Me.TabPage2.Controls.Add(Me.Label53)
        Me.TabPage2.Controls.Add(Me.Label54)
        Me.TabPage2.Controls.Add(Me.Label50)
        Me.TabPage2.Controls.Add(Me.Label51)
        Me.TabPage2.Controls.Add(Me.Label52)
        Me.TabPage2.Controls.Add(Me.Resourced_Unknown2)
        Me.TabPage2.Controls.Add(Me.Resourced_Unknown1)
        Me.TabPage2.Controls.Add(Me.Resourced_Amount)
        Me.TabPage2.Controls.Add(Me.Resourced_Respawn)
        Me.TabPage2.Controls.Add(Me.Resourced_ID)
        Me.TabPage2.Controls.Add(Me.lstResourced)
        Me.TabPage2.Controls.Add(Me.btnDeleteResourced)
        Me.TabPage2.Controls.Add(Me.btnCloneResourced)
        Me.TabPage2.Controls.Add(Me.Label85)
        Me.TabPage2.Controls.Add(Me.Label78)
        Me.TabPage2.Controls.Add(Me.btnDeleteResource)
        Me.TabPage2.Controls.Add(Me.btnCloneResource)
        Me.TabPage2.Controls.Add(Me.Label49)
        Me.TabPage2.Controls.Add(Me.Label48)
        Me.TabPage2.Controls.Add(Me.Label42)
        Me.TabPage2.Controls.Add(Me.Label43)
        Me.TabPage2.Controls.Add(Me.Label44)
        Me.TabPage2.Controls.Add(Me.Label45)
        Me.TabPage2.Controls.Add(Me.Label46)
        Me.TabPage2.Controls.Add(Me.Label47)
        Me.TabPage2.Controls.Add(Me.Label40)
        Me.TabPage2.Controls.Add(Me.Label41)
        Me.TabPage2.Controls.Add(Me.Label38)
        Me.TabPage2.Controls.Add(Me.Label39)
        Me.TabPage2.Controls.Add(Me.Label36)
        Me.TabPage2.Controls.Add(Me.Label37)
        Me.TabPage2.Controls.Add(Me.Label34)
        Me.TabPage2.Controls.Add(Me.Label35)
        Me.TabPage2.Controls.Add(Me.Label33)
        Me.TabPage2.Controls.Add(Me.Label32)
        Me.TabPage2.Controls.Add(Me.lstResourceAddedID)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown13)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown12)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown6)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown11)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown10)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown9)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown8)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown7)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown5)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown4)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown3)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown2)
        Me.TabPage2.Controls.Add(Me.Resource_Unknown1)
        Me.TabPage2.Controls.Add(Me.Resource_Spread_Y)
        Me.TabPage2.Controls.Add(Me.Resource_Spread_X)
        Me.TabPage2.Controls.Add(Me.Resource_Y)
        Me.TabPage2.Controls.Add(Me.Resource_Z)
        Me.TabPage2.Controls.Add(Me.Resource_X)
        Me.TabPage2.Controls.Add(Me.lstResources)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.btnCloneResourceAddedID)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(652, 327)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Resources"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(485, 168)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(42, 13)
        Me.Label78.TabIndex = 60
        Me.Label78.Text = "Linked:"
        '
        'Button3
        '
        Me.Button3.ImageIndex = 1
        Me.Button3.ImageList = Me.imgActions
        Me.Button3.Location = New System.Drawing.Point(523, 263)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(28, 25)
        Me.Button3.TabIndex = 58
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'btnCloneResourceAddedID
        '
        Me.btnCloneResourceAddedID.ImageIndex = 0
        Me.btnCloneResourceAddedID.ImageList = Me.imgActions
        Me.btnCloneResourceAddedID.Location = New System.Drawing.Point(488, 263)
        Me.btnCloneResourceAddedID.Name = "btnCloneResourceAddedID"
        Me.btnCloneResourceAddedID.Size = New System.Drawing.Size(28, 25)
        Me.btnCloneResourceAddedID.TabIndex = 57
        Me.btnCloneResourceAddedID.UseVisualStyleBackColor = True
        Me.btnCloneResourceAddedID.Visible = False
        '
        'btnDeleteResource
        '
        Me.btnDeleteResource.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteResource.ImageIndex = 1
        Me.btnDeleteResource.ImageList = Me.imgActions
        Me.btnDeleteResource.Location = New System.Drawing.Point(41, 296)
        Me.btnDeleteResource.Name = "btnDeleteResource"
        Me.btnDeleteResource.Size = New System.Drawing.Size(28, 25)
        Me.btnDeleteResource.TabIndex = 54
        Me.btnDeleteResource.UseVisualStyleBackColor = True
        '
        'btnCloneResource
        '
        Me.btnCloneResource.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCloneResource.ImageIndex = 0
        Me.btnCloneResource.ImageList = Me.imgActions
        Me.btnCloneResource.Location = New System.Drawing.Point(7, 296)
        Me.btnCloneResource.Name = "btnCloneResource"
        Me.btnCloneResource.Size = New System.Drawing.Size(28, 25)
        Me.btnCloneResource.TabIndex = 53
        Me.btnCloneResource.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(463, 140)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(71, 13)
        Me.Label49.TabIndex = 44
        Me.Label49.Text = "Unknown 13:"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(188, 114)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(54, 13)
        Me.Label48.TabIndex = 43
        Me.Label48.Text = "Spread Y:"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(464, 114)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(71, 13)
        Me.Label42.TabIndex = 42
        Me.Label42.Text = "Unknown 12:"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(464, 88)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(71, 13)
        Me.Label43.TabIndex = 41
        Me.Label43.Text = "Unknown 11:"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(464, 62)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(71, 13)
        Me.Label44.TabIndex = 40
        Me.Label44.Text = "Unknown 10:"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(465, 36)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(65, 13)
        Me.Label45.TabIndex = 39
        Me.Label45.Text = "Unknown 9:"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(188, 140)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(43, 13)
        Me.Label46.TabIndex = 38
        Me.Label46.Text = "Trigger:"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(465, 10)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(65, 13)
        Me.Label47.TabIndex = 37
        Me.Label47.Text = "Unknown 7:"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(322, 140)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(65, 13)
        Me.Label40.TabIndex = 36
        Me.Label40.Text = "Unknown 6:"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(322, 114)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(65, 13)
        Me.Label41.TabIndex = 35
        Me.Label41.Text = "Unknown 5:"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(323, 88)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(65, 13)
        Me.Label38.TabIndex = 34
        Me.Label38.Text = "Unknown 4:"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(323, 62)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(65, 13)
        Me.Label39.TabIndex = 33
        Me.Label39.Text = "Unknown 3:"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(323, 36)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(65, 13)
        Me.Label36.TabIndex = 32
        Me.Label36.Text = "Unknown 2:"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(323, 10)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(65, 13)
        Me.Label37.TabIndex = 31
        Me.Label37.Text = "Unknown 1:"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(188, 88)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(54, 13)
        Me.Label34.TabIndex = 30
        Me.Label34.Text = "Spread X:"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(188, 62)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(17, 13)
        Me.Label35.TabIndex = 29
        Me.Label35.Text = "Y:"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(188, 36)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(45, 13)
        Me.Label33.TabIndex = 28
        Me.Label33.Text = "Altitude:"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(188, 10)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(17, 13)
        Me.Label32.TabIndex = 27
        Me.Label32.Text = "X:"
        '
        'lstResourceAddedID
        '
        Me.lstResourceAddedID.FormattingEnabled = True
        Me.lstResourceAddedID.Location = New System.Drawing.Point(488, 184)
        Me.lstResourceAddedID.Name = "lstResourceAddedID"
        Me.lstResourceAddedID.Size = New System.Drawing.Size(63, 108)
        Me.lstResourceAddedID.TabIndex = 26
        '
        'Resource_Unknown13
        '
        Me.Resource_Unknown13.Location = New System.Drawing.Point(534, 137)
        Me.Resource_Unknown13.Name = "Resource_Unknown13"
        Me.Resource_Unknown13.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown13.TabIndex = 19
        '
        'Resource_Unknown12
        '
        Me.Resource_Unknown12.Location = New System.Drawing.Point(534, 111)
        Me.Resource_Unknown12.Name = "Resource_Unknown12"
        Me.Resource_Unknown12.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown12.TabIndex = 17
        '
        'Resource_Unknown6
        '
        Me.Resource_Unknown6.Location = New System.Drawing.Point(391, 137)
        Me.Resource_Unknown6.Name = "Resource_Unknown6"
        Me.Resource_Unknown6.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown6.TabIndex = 16
        '
        'Resource_Unknown11
        '
        Me.Resource_Unknown11.Location = New System.Drawing.Point(535, 85)
        Me.Resource_Unknown11.Name = "Resource_Unknown11"
        Me.Resource_Unknown11.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown11.TabIndex = 15
        '
        'Resource_Unknown10
        '
        Me.Resource_Unknown10.Location = New System.Drawing.Point(535, 59)
        Me.Resource_Unknown10.Name = "Resource_Unknown10"
        Me.Resource_Unknown10.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown10.TabIndex = 14
        '
        'Resource_Unknown9
        '
        Me.Resource_Unknown9.Location = New System.Drawing.Point(536, 33)
        Me.Resource_Unknown9.Name = "Resource_Unknown9"
        Me.Resource_Unknown9.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown9.TabIndex = 13
        '
        'Resource_Unknown8
        '
        Me.Resource_Unknown8.Location = New System.Drawing.Point(250, 137)
        Me.Resource_Unknown8.Name = "Resource_Unknown8"
        Me.Resource_Unknown8.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown8.TabIndex = 12
        '
        'Resource_Unknown7
        '
        Me.Resource_Unknown7.Location = New System.Drawing.Point(536, 7)
        Me.Resource_Unknown7.Name = "Resource_Unknown7"
        Me.Resource_Unknown7.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown7.TabIndex = 11
        '
        'Resource_Unknown5
        '
        Me.Resource_Unknown5.Location = New System.Drawing.Point(392, 111)
        Me.Resource_Unknown5.Name = "Resource_Unknown5"
        Me.Resource_Unknown5.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown5.TabIndex = 10
        '
        'Resource_Unknown4
        '
        Me.Resource_Unknown4.Location = New System.Drawing.Point(393, 85)
        Me.Resource_Unknown4.Name = "Resource_Unknown4"
        Me.Resource_Unknown4.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown4.TabIndex = 9
        '
        'Resource_Unknown3
        '
        Me.Resource_Unknown3.Location = New System.Drawing.Point(393, 59)
        Me.Resource_Unknown3.Name = "Resource_Unknown3"
        Me.Resource_Unknown3.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown3.TabIndex = 8
        '
        'Resource_Unknown2
        '
        Me.Resource_Unknown2.Location = New System.Drawing.Point(392, 33)
        Me.Resource_Unknown2.Name = "Resource_Unknown2"
        Me.Resource_Unknown2.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown2.TabIndex = 7
        '
        'Resource_Unknown1
        '
        Me.Resource_Unknown1.Location = New System.Drawing.Point(393, 7)
        Me.Resource_Unknown1.Name = "Resource_Unknown1"
        Me.Resource_Unknown1.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Unknown1.TabIndex = 6
        '
        'Resource_Spread_Y
        '
        Me.Resource_Spread_Y.Location = New System.Drawing.Point(250, 111)
        Me.Resource_Spread_Y.Name = "Resource_Spread_Y"
        Me.Resource_Spread_Y.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Spread_Y.TabIndex = 5
        '
        'Resource_Spread_X
        '
        Me.Resource_Spread_X.Location = New System.Drawing.Point(250, 85)
        Me.Resource_Spread_X.Name = "Resource_Spread_X"
        Me.Resource_Spread_X.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Spread_X.TabIndex = 4
        '
        'Resource_Y
        '
        Me.Resource_Y.Location = New System.Drawing.Point(250, 59)
        Me.Resource_Y.Name = "Resource_Y"
        Me.Resource_Y.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Y.TabIndex = 3
        '
        'Resource_Z
        '
        Me.Resource_Z.Location = New System.Drawing.Point(249, 33)
        Me.Resource_Z.Name = "Resource_Z"
        Me.Resource_Z.Size = New System.Drawing.Size(64, 20)
        Me.Resource_Z.TabIndex = 2
        '
        'Resource_X
        '
        Me.Resource_X.Location = New System.Drawing.Point(250, 7)
        Me.Resource_X.Name = "Resource_X"
        Me.Resource_X.Size = New System.Drawing.Size(64, 20)
        Me.Resource_X.TabIndex = 1
        '
        'lstResources
        '
        Me.lstResources.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstResources.Location = New System.Drawing.Point(7, 7)
        Me.lstResources.Name = "lstResources"
        Me.lstResources.Size = New System.Drawing.Size(175, 283)
        Me.lstResources.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.AutoScroll = True
        Me.TabPage3.Controls.Add(Me.btnDeleteDynamic)
        Me.TabPage3.Controls.Add(Me.btnCloneDynamic)
        Me.TabPage3.Controls.Add(Me.Label31)
        Me.TabPage3.Controls.Add(Me.Label30)
        Me.TabPage3.Controls.Add(Me.Label29)
        Me.TabPage3.Controls.Add(Me.Label28)
        Me.TabPage3.Controls.Add(Me.Label27)
        Me.TabPage3.Controls.Add(Me.Label26)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.TabPage3.Controls.Add(Me.Label23)
        Me.TabPage3.Controls.Add(Me.Dynamic_Unknown5)
        Me.TabPage3.Controls.Add(Me.Dynamic_Unknown4)
        Me.TabPage3.Controls.Add(Me.Dynamic_Unknown3)
        Me.TabPage3.Controls.Add(Me.Dynamic_Unknown2)
        Me.TabPage3.Controls.Add(Me.Dynamic_Unknown1)
        Me.TabPage3.Controls.Add(Me.Dynamic_Y)
        Me.TabPage3.Controls.Add(Me.Dynamic_Z)
        Me.TabPage3.Controls.Add(Me.Dynamic_X)
        Me.TabPage3.Controls.Add(Me.Dynamic_ID)
        Me.TabPage3.Controls.Add(Me.lstDynamics)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(652, 327)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Dynamics"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnDeleteDynamic
        '
        Me.btnDeleteDynamic.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteDynamic.ImageIndex = 1
        Me.btnDeleteDynamic.ImageList = Me.imgActions
        Me.btnDeleteDynamic.Location = New System.Drawing.Point(41, 296)
        Me.btnDeleteDynamic.Name = "btnDeleteDynamic"
        Me.btnDeleteDynamic.Size = New System.Drawing.Size(28, 25)
        Me.btnDeleteDynamic.TabIndex = 54
        Me.btnDeleteDynamic.UseVisualStyleBackColor = True
        '
        'btnCloneDynamic
        '
        Me.btnCloneDynamic.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCloneDynamic.ImageIndex = 0
        Me.btnCloneDynamic.ImageList = Me.imgActions
        Me.btnCloneDynamic.Location = New System.Drawing.Point(7, 296)
        Me.btnCloneDynamic.Name = "btnCloneDynamic"
        Me.btnCloneDynamic.Size = New System.Drawing.Size(28, 25)
        Me.btnCloneDynamic.TabIndex = 53
        Me.btnCloneDynamic.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(188, 218)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(62, 13)
        Me.Label31.TabIndex = 18
        Me.Label31.Text = "Unknown5:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(188, 192)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(62, 13)
        Me.Label30.TabIndex = 17
        Me.Label30.Text = "Unknown4:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(188, 166)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(62, 13)
        Me.Label29.TabIndex = 16
        Me.Label29.Text = "Unknown3:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(188, 140)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(62, 13)
        Me.Label28.TabIndex = 15
        Me.Label28.Text = "Unknown2:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(188, 114)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(62, 13)
        Me.Label27.TabIndex = 14
        Me.Label27.Text = "Unknown1:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(188, 88)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(17, 13)
        Me.Label26.TabIndex = 13
        Me.Label26.Text = "Y:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(188, 62)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(45, 13)
        Me.Label25.TabIndex = 12
        Me.Label25.Text = "Altitude:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(188, 36)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(17, 13)
        Me.Label24.TabIndex = 11
        Me.Label24.Text = "X:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(188, 10)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(21, 13)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "ID:"
        '
        'Dynamic_Unknown5
        '
        Me.Dynamic_Unknown5.Location = New System.Drawing.Point(267, 215)
        Me.Dynamic_Unknown5.Name = "Dynamic_Unknown5"
        Me.Dynamic_Unknown5.Size = New System.Drawing.Size(100, 20)
        Me.Dynamic_Unknown5.TabIndex = 9
        '
        'Dynamic_Unknown4
        '
        Me.Dynamic_Unknown4.Location = New System.Drawing.Point(267, 189)
        Me.Dynamic_Unknown4.Name = "Dynamic_Unknown4"
        Me.Dynamic_Unknown4.Size = New System.Drawing.Size(100, 20)
        Me.Dynamic_Unknown4.TabIndex = 8
        '
        'Dynamic_Unknown3
        '
        Me.Dynamic_Unknown3.Location = New System.Drawing.Point(267, 163)
        Me.Dynamic_Unknown3.Name = "Dynamic_Unknown3"
        Me.Dynamic_Unknown3.Size = New System.Drawing.Size(100, 20)
        Me.Dynamic_Unknown3.TabIndex = 7
        '
        'Dynamic_Unknown2
        '
        Me.Dynamic_Unknown2.Location = New System.Drawing.Point(267, 137)
        Me.Dynamic_Unknown2.Name = "Dynamic_Unknown2"
        Me.Dynamic_Unknown2.Size = New System.Drawing.Size(100, 20)
        Me.Dynamic_Unknown2.TabIndex = 6
        '
        'Dynamic_Unknown1
        '
        Me.Dynamic_Unknown1.Location = New System.Drawing.Point(267, 111)
        Me.Dynamic_Unknown1.Name = "Dynamic_Unknown1"
        Me.Dynamic_Unknown1.Size = New System.Drawing.Size(100, 20)
        Me.Dynamic_Unknown1.TabIndex = 5
        '
        'Dynamic_Y
        '
        Me.Dynamic_Y.Location = New System.Drawing.Point(267, 85)
        Me.Dynamic_Y.Name = "Dynamic_Y"
        Me.Dynamic_Y.Size = New System.Drawing.Size(100, 20)
        Me.Dynamic_Y.TabIndex = 4
        '
        'Dynamic_Z
        '
        Me.Dynamic_Z.Location = New System.Drawing.Point(267, 59)
        Me.Dynamic_Z.Name = "Dynamic_Z"
        Me.Dynamic_Z.Size = New System.Drawing.Size(100, 20)
        Me.Dynamic_Z.TabIndex = 3
        '
        'Dynamic_X
        '
        Me.Dynamic_X.Location = New System.Drawing.Point(267, 33)
        Me.Dynamic_X.Name = "Dynamic_X"
        Me.Dynamic_X.Size = New System.Drawing.Size(100, 20)
        Me.Dynamic_X.TabIndex = 2
        '
        'Dynamic_ID
        '
        Me.Dynamic_ID.Location = New System.Drawing.Point(267, 7)
        Me.Dynamic_ID.Name = "Dynamic_ID"
        Me.Dynamic_ID.Size = New System.Drawing.Size(100, 20)
        Me.Dynamic_ID.TabIndex = 1
        '
        'lstDynamics
        '
        Me.lstDynamics.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstDynamics.Location = New System.Drawing.Point(7, 7)
        Me.lstDynamics.Name = "lstDynamics"
        Me.lstDynamics.Size = New System.Drawing.Size(175, 283)
        Me.lstDynamics.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnDeleteTrigger)
        Me.TabPage4.Controls.Add(Me.btnCloneTrigger)
        Me.TabPage4.Controls.Add(Me.Label22)
        Me.TabPage4.Controls.Add(Me.Trigger_Duration)
        Me.TabPage4.Controls.Add(Me.Label21)
        Me.TabPage4.Controls.Add(Me.Trigger_Unknown8)
        Me.TabPage4.Controls.Add(Me.Label20)
        Me.TabPage4.Controls.Add(Me.Label19)
        Me.TabPage4.Controls.Add(Me.Label18)
        Me.TabPage4.Controls.Add(Me.Label17)
        Me.TabPage4.Controls.Add(Me.Label16)
        Me.TabPage4.Controls.Add(Me.Label15)
        Me.TabPage4.Controls.Add(Me.Label14)
        Me.TabPage4.Controls.Add(Me.Label13)
        Me.TabPage4.Controls.Add(Me.GroupBox2)
        Me.TabPage4.Controls.Add(Me.GroupBox1)
        Me.TabPage4.Controls.Add(Me.Trigger_Unknown7)
        Me.TabPage4.Controls.Add(Me.Trigger_Unknown6)
        Me.TabPage4.Controls.Add(Me.Trigger_Unknown5)
        Me.TabPage4.Controls.Add(Me.Trigger_Unknown4)
        Me.TabPage4.Controls.Add(Me.Trigger_Unknown3)
        Me.TabPage4.Controls.Add(Me.Trigger_Name)
        Me.TabPage4.Controls.Add(Me.Trigger_Unknown2)
        Me.TabPage4.Controls.Add(Me.Trigger_Unknown1)
        Me.TabPage4.Controls.Add(Me.lstTriggers)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(652, 327)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Triggers"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'btnDeleteTrigger
        '
        Me.btnDeleteTrigger.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteTrigger.ImageIndex = 1
        Me.btnDeleteTrigger.ImageList = Me.imgActions
        Me.btnDeleteTrigger.Location = New System.Drawing.Point(41, 296)
        Me.btnDeleteTrigger.Name = "btnDeleteTrigger"
        Me.btnDeleteTrigger.Size = New System.Drawing.Size(28, 25)
        Me.btnDeleteTrigger.TabIndex = 54
        Me.btnDeleteTrigger.UseVisualStyleBackColor = True
        '
        'btnCloneTrigger
        '
        Me.btnCloneTrigger.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCloneTrigger.ImageIndex = 0
        Me.btnCloneTrigger.ImageList = Me.imgActions
        Me.btnCloneTrigger.Location = New System.Drawing.Point(7, 296)
        Me.btnCloneTrigger.Name = "btnCloneTrigger"
        Me.btnCloneTrigger.Size = New System.Drawing.Size(28, 25)
        Me.btnCloneTrigger.TabIndex = 53
        Me.btnCloneTrigger.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(394, 219)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(50, 13)
        Me.Label22.TabIndex = 22
        Me.Label22.Text = "Duration:"
        '
        'Trigger_Duration
        '
        Me.Trigger_Duration.Location = New System.Drawing.Point(460, 216)
        Me.Trigger_Duration.Name = "Trigger_Duration"
        Me.Trigger_Duration.Size = New System.Drawing.Size(100, 20)
        Me.Trigger_Duration.TabIndex = 21
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(188, 219)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(62, 13)
        Me.Label21.TabIndex = 20
        Me.Label21.Text = "Unknown8:"
        '
        'Trigger_Unknown8
        '
        Me.Trigger_Unknown8.Location = New System.Drawing.Point(262, 216)
        Me.Trigger_Unknown8.Name = "Trigger_Unknown8"
        Me.Trigger_Unknown8.Size = New System.Drawing.Size(75, 20)
        Me.Trigger_Unknown8.TabIndex = 19
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(188, 192)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(62, 13)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "Unknown7:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(188, 166)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 13)
        Me.Label19.TabIndex = 17
        Me.Label19.Text = "Unknown6:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(188, 140)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(62, 13)
        Me.Label18.TabIndex = 16
        Me.Label18.Text = "Unknown5:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(188, 114)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(62, 13)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Unknown4:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(188, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(62, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Unknown3:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(188, 62)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(62, 13)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "Unknown2:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(188, 36)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(21, 13)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "ID:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(188, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 13)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Name:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Trigger_MinuteEnd)
        Me.GroupBox2.Controls.Add(Me.Trigger_HourEnd)
        Me.GroupBox2.Controls.Add(Me.Trigger_DayEnd)
        Me.GroupBox2.Controls.Add(Me.Trigger_DayOfWeekEnd)
        Me.GroupBox2.Controls.Add(Me.Trigger_MonthEnd)
        Me.GroupBox2.Controls.Add(Me.Trigger_YearEnd)
        Me.GroupBox2.Location = New System.Drawing.Point(471, 31)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(122, 178)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "End Time"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 152)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Minute:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 126)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Hour:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Day:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "DOW:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Month:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 13)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Year:"
        '
        'Trigger_MinuteEnd
        '
        Me.Trigger_MinuteEnd.Location = New System.Drawing.Point(54, 149)
        Me.Trigger_MinuteEnd.Name = "Trigger_MinuteEnd"
        Me.Trigger_MinuteEnd.Size = New System.Drawing.Size(61, 20)
        Me.Trigger_MinuteEnd.TabIndex = 5
        '
        'Trigger_HourEnd
        '
        Me.Trigger_HourEnd.Location = New System.Drawing.Point(54, 123)
        Me.Trigger_HourEnd.Name = "Trigger_HourEnd"
        Me.Trigger_HourEnd.Size = New System.Drawing.Size(61, 20)
        Me.Trigger_HourEnd.TabIndex = 4
        '
        'Trigger_DayEnd
        '
        Me.Trigger_DayEnd.Location = New System.Drawing.Point(54, 97)
        Me.Trigger_DayEnd.Name = "Trigger_DayEnd"
        Me.Trigger_DayEnd.Size = New System.Drawing.Size(61, 20)
        Me.Trigger_DayEnd.TabIndex = 3
        '
        'Trigger_DayOfWeekEnd
        '
        Me.Trigger_DayOfWeekEnd.Location = New System.Drawing.Point(54, 71)
        Me.Trigger_DayOfWeekEnd.Name = "Trigger_DayOfWeekEnd"
        Me.Trigger_DayOfWeekEnd.Size = New System.Drawing.Size(61, 20)
        Me.Trigger_DayOfWeekEnd.TabIndex = 2
        '
        'Trigger_MonthEnd
        '
        Me.Trigger_MonthEnd.Location = New System.Drawing.Point(54, 45)
        Me.Trigger_MonthEnd.Name = "Trigger_MonthEnd"
        Me.Trigger_MonthEnd.Size = New System.Drawing.Size(61, 20)
        Me.Trigger_MonthEnd.TabIndex = 1
        '
        'Trigger_YearEnd
        '
        Me.Trigger_YearEnd.Location = New System.Drawing.Point(54, 19)
        Me.Trigger_YearEnd.Name = "Trigger_YearEnd"
        Me.Trigger_YearEnd.Size = New System.Drawing.Size(61, 20)
        Me.Trigger_YearEnd.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Trigger_MinuteStart)
        Me.GroupBox1.Controls.Add(Me.Trigger_HourStart)
        Me.GroupBox1.Controls.Add(Me.Trigger_DayStart)
        Me.GroupBox1.Controls.Add(Me.Trigger_DayOfWeekStart)
        Me.GroupBox1.Controls.Add(Me.Trigger_MonthStart)
        Me.GroupBox1.Controls.Add(Me.Trigger_YearStart)
        Me.GroupBox1.Location = New System.Drawing.Point(343, 31)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(122, 178)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Start Time"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Minute:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Hour:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Day:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "DOW:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Month:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Year:"
        '
        'Trigger_MinuteStart
        '
        Me.Trigger_MinuteStart.Location = New System.Drawing.Point(54, 149)
        Me.Trigger_MinuteStart.Name = "Trigger_MinuteStart"
        Me.Trigger_MinuteStart.Size = New System.Drawing.Size(61, 20)
        Me.Trigger_MinuteStart.TabIndex = 5
        '
        'Trigger_HourStart
        '
        Me.Trigger_HourStart.Location = New System.Drawing.Point(54, 123)
        Me.Trigger_HourStart.Name = "Trigger_HourStart"
        Me.Trigger_HourStart.Size = New System.Drawing.Size(61, 20)
        Me.Trigger_HourStart.TabIndex = 4
        '
        'Trigger_DayStart
        '
        Me.Trigger_DayStart.Location = New System.Drawing.Point(54, 97)
        Me.Trigger_DayStart.Name = "Trigger_DayStart"
        Me.Trigger_DayStart.Size = New System.Drawing.Size(61, 20)
        Me.Trigger_DayStart.TabIndex = 3
        '
        'Trigger_DayOfWeekStart
        '
        Me.Trigger_DayOfWeekStart.Location = New System.Drawing.Point(54, 71)
        Me.Trigger_DayOfWeekStart.Name = "Trigger_DayOfWeekStart"
        Me.Trigger_DayOfWeekStart.Size = New System.Drawing.Size(61, 20)
        Me.Trigger_DayOfWeekStart.TabIndex = 2
        '
        'Trigger_MonthStart
        '
        Me.Trigger_MonthStart.Location = New System.Drawing.Point(54, 45)
        Me.Trigger_MonthStart.Name = "Trigger_MonthStart"
        Me.Trigger_MonthStart.Size = New System.Drawing.Size(61, 20)
        Me.Trigger_MonthStart.TabIndex = 1
        '
        'Trigger_YearStart
        '
        Me.Trigger_YearStart.Location = New System.Drawing.Point(54, 19)
        Me.Trigger_YearStart.Name = "Trigger_YearStart"
        Me.Trigger_YearStart.Size = New System.Drawing.Size(61, 20)
        Me.Trigger_YearStart.TabIndex = 0
        '
        'Trigger_Unknown7
        '
        Me.Trigger_Unknown7.Location = New System.Drawing.Point(262, 189)
        Me.Trigger_Unknown7.Name = "Trigger_Unknown7"
        Me.Trigger_Unknown7.Size = New System.Drawing.Size(75, 20)
        Me.Trigger_Unknown7.TabIndex = 8
        '
        'Trigger_Unknown6
        '
        Me.Trigger_Unknown6.Location = New System.Drawing.Point(262, 163)
        Me.Trigger_Unknown6.Name = "Trigger_Unknown6"
        Me.Trigger_Unknown6.Size = New System.Drawing.Size(75, 20)
        Me.Trigger_Unknown6.TabIndex = 7
        '
        'Trigger_Unknown5
        '
        Me.Trigger_Unknown5.Location = New System.Drawing.Point(262, 137)
        Me.Trigger_Unknown5.Name = "Trigger_Unknown5"
        Me.Trigger_Unknown5.Size = New System.Drawing.Size(75, 20)
        Me.Trigger_Unknown5.TabIndex = 6
        '
        'Trigger_Unknown4
        '
        Me.Trigger_Unknown4.Location = New System.Drawing.Point(262, 111)
        Me.Trigger_Unknown4.Name = "Trigger_Unknown4"
        Me.Trigger_Unknown4.Size = New System.Drawing.Size(75, 20)
        Me.Trigger_Unknown4.TabIndex = 5
        '
        'Trigger_Unknown3
        '
        Me.Trigger_Unknown3.Location = New System.Drawing.Point(262, 85)
        Me.Trigger_Unknown3.Name = "Trigger_Unknown3"
        Me.Trigger_Unknown3.Size = New System.Drawing.Size(75, 20)
        Me.Trigger_Unknown3.TabIndex = 4
        '
        'Trigger_Name
        '
        Me.Trigger_Name.Location = New System.Drawing.Point(262, 7)
        Me.Trigger_Name.Name = "Trigger_Name"
        Me.Trigger_Name.Size = New System.Drawing.Size(331, 20)
        Me.Trigger_Name.TabIndex = 3
        '
        'Trigger_Unknown2
        '
        Me.Trigger_Unknown2.Location = New System.Drawing.Point(262, 59)
        Me.Trigger_Unknown2.Name = "Trigger_Unknown2"
        Me.Trigger_Unknown2.Size = New System.Drawing.Size(75, 20)
        Me.Trigger_Unknown2.TabIndex = 2
        '
        'Trigger_Unknown1
        '
        Me.Trigger_Unknown1.Location = New System.Drawing.Point(262, 33)
        Me.Trigger_Unknown1.Name = "Trigger_Unknown1"
        Me.Trigger_Unknown1.Size = New System.Drawing.Size(75, 20)
        Me.Trigger_Unknown1.TabIndex = 1
        '
        'lstTriggers
        '
        Me.lstTriggers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstTriggers.Location = New System.Drawing.Point(7, 7)
        Me.lstTriggers.Name = "lstTriggers"
        Me.lstTriggers.Size = New System.Drawing.Size(175, 283)
        Me.lstTriggers.TabIndex = 0
        '
        'btnApplyChanges
        '
        Me.btnApplyChanges.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyChanges.Location = New System.Drawing.Point(551, 371)
        Me.btnApplyChanges.Name = "btnApplyChanges"
        Me.btnApplyChanges.Size = New System.Drawing.Size(117, 23)
        Me.btnApplyChanges.TabIndex = 1
        Me.btnApplyChanges.Text = "Apply Changes"
        Me.btnApplyChanges.UseVisualStyleBackColor = True
        '
        'btnRevertChanges
        '
        Me.btnRevertChanges.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRevertChanges.Location = New System.Drawing.Point(428, 371)
        Me.btnRevertChanges.Name = "btnRevertChanges"
        Me.btnRevertChanges.Size = New System.Drawing.Size(117, 23)
        Me.btnRevertChanges.TabIndex = 2
        Me.btnRevertChanges.Text = "Revert Changes"
        Me.btnRevertChanges.UseVisualStyleBackColor = True
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(503, 199)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(56, 13)
        Me.Label82.TabIndex = 61
        Me.Label82.Text = "Unknown:"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(568, 218)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(66, 52)
        Me.Label83.TabIndex = 62
        Me.Label83.Text = "Editing " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "these is " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "not possible " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "yet, s" & _
            "orry"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(532, 23)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(66, 52)
        Me.Label84.TabIndex = 63
        Me.Label84.Text = "Editing " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "these is " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "not possible " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "yet, s" & _
            "orry"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(557, 184)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(66, 52)
        Me.Label85.TabIndex = 63
        Me.Label85.Text = "Editing " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "these is " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "not possible " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "yet, s" & _
            "orry"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(198, 164)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(56, 13)
        Me.Label79.TabIndex = 77
        Me.Label79.Text = "Resource:"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(282, 287)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(62, 13)
        Me.Label53.TabIndex = 74
        Me.Label53.Text = "Unknown2:"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(282, 261)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(62, 13)
        Me.Label54.TabIndex = 73
        Me.Label54.Text = "Unknown1:"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(281, 235)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(46, 13)
        Me.Label50.TabIndex = 72
        Me.Label50.Text = "Amount:"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(281, 209)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(55, 13)
        Me.Label51.TabIndex = 71
        Me.Label51.Text = "Respawn:"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(281, 183)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(21, 13)
        Me.Label52.TabIndex = 70
        Me.Label52.Text = "ID:"
        '
        'Resourced_Unknown2
        '
        Me.Resourced_Unknown2.Location = New System.Drawing.Point(350, 284)
        Me.Resourced_Unknown2.Name = "Resourced_Unknown2"
        Me.Resourced_Unknown2.Size = New System.Drawing.Size(64, 20)
        Me.Resourced_Unknown2.TabIndex = 69
        '
        'Resourced_Unknown1
        '
        Me.Resourced_Unknown1.Location = New System.Drawing.Point(351, 258)
        Me.Resourced_Unknown1.Name = "Resourced_Unknown1"
        Me.Resourced_Unknown1.Size = New System.Drawing.Size(64, 20)
        Me.Resourced_Unknown1.TabIndex = 68
        '
        'Resourced_Amount
        '
        Me.Resourced_Amount.Location = New System.Drawing.Point(350, 232)
        Me.Resourced_Amount.Name = "Resourced_Amount"
        Me.Resourced_Amount.Size = New System.Drawing.Size(64, 20)
        Me.Resourced_Amount.TabIndex = 67
        '
        'Resourced_Respawn
        '
        Me.Resourced_Respawn.Location = New System.Drawing.Point(351, 206)
        Me.Resourced_Respawn.Name = "Resourced_Respawn"
        Me.Resourced_Respawn.Size = New System.Drawing.Size(64, 20)
        Me.Resourced_Respawn.TabIndex = 66
        '
        'Resourced_ID
        '
        Me.Resourced_ID.Location = New System.Drawing.Point(351, 180)
        Me.Resourced_ID.Name = "Resourced_ID"
        Me.Resourced_ID.Size = New System.Drawing.Size(64, 20)
        Me.Resourced_ID.TabIndex = 65
        '
        'lstResourced
        '
        Me.lstResourced.FormattingEnabled = True
        Me.lstResourced.Location = New System.Drawing.Point(201, 180)
        Me.lstResourced.Name = "lstResourced"
        Me.lstResourced.Size = New System.Drawing.Size(63, 108)
        Me.lstResourced.TabIndex = 64
        '
        'btnDeleteResourced
        '
        Me.btnDeleteResourced.ImageIndex = 1
        Me.btnDeleteResourced.ImageList = Me.imgActions
        Me.btnDeleteResourced.Location = New System.Drawing.Point(236, 263)
        Me.btnDeleteResourced.Name = "btnDeleteResourced"
        Me.btnDeleteResourced.Size = New System.Drawing.Size(28, 25)
        Me.btnDeleteResourced.TabIndex = 76
        Me.btnDeleteResourced.UseVisualStyleBackColor = True
        Me.btnDeleteResourced.Visible = False
        '
        'btnCloneResourced
        '
        Me.btnCloneResourced.ImageIndex = 0
        Me.btnCloneResourced.ImageList = Me.imgActions
        Me.btnCloneResourced.Location = New System.Drawing.Point(201, 263)
        Me.btnCloneResourced.Name = "btnCloneResourced"
        Me.btnCloneResourced.Size = New System.Drawing.Size(28, 25)
        Me.btnCloneResourced.TabIndex = 75
        Me.btnCloneResourced.UseVisualStyleBackColor = True
        Me.btnCloneResourced.Visible = False
        '
        'frmNPCGen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 406)
        Me.Controls.Add(Me.btnRevertChanges)
        Me.Controls.Add(Me.btnApplyChanges)
        Me.Controls.Add(Me.tabNPCGen)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNPCGen"
        Me.Text = "frmNPCGen"
        Me.tabNPCGen.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class

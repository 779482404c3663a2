<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmElement
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmElement))
        Me.lstItems = New System.Windows.Forms.ListView()
        Me.colID = New System.Windows.Forms.ColumnHeader()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.cmbListPicker = New System.Windows.Forms.ComboBox()
        Me.btnPathMoveDown = New System.Windows.Forms.Button()
        Me.imgActions = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPathMoveUp = New System.Windows.Forms.Button()
        Me.btnDeleteItem = New System.Windows.Forms.Button()
        Me.btnCloneItem = New System.Windows.Forms.Button()
        Me.PropertyGrid = New System.Windows.Forms.PropertyGrid()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lstSearchResults = New System.Windows.Forms.ListBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ElementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstItems
        '
        Me.lstItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colID, Me.colName})
        Me.lstItems.FullRowSelect = True
        Me.lstItems.Location = New System.Drawing.Point(12, 34)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(250, 321)
        Me.lstItems.TabIndex = 2
        Me.lstItems.UseCompatibleStateImageBehavior = False
        Me.lstItems.View = System.Windows.Forms.View.Details
        '
        'colID
        '
        Me.colID.Text = "ID"
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 163
        '
        'cmbListPicker
        '
        Me.cmbListPicker.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbListPicker.FormattingEnabled = True
        Me.cmbListPicker.Items.AddRange(New Object() {"", "001. Added Attribute", "002. Equipment Type", "003. Equipment Subtype", "004. Equipment", "005. Remedy Type", "006. Remedy Subtype", "007. Remedy", "008. Craft Material Type", "009. Craft Material Subtype", "010. Craft Material", "011. Auxilary Refinery Items", "012. Unknown/Unused", "013. Unknown/Unused", "014. Teleport Items", "015. Death Protector Items", "016. Portal Charms", "017. Unknown/Unused", "018. Quest Bag Item", "019. Item Drop Table Type", "020. Item Drop Table", "021. Monster Type", "022. Monster", "023. Dream Items", "024. NPC Dialog", "025. Shop", "026. Unknown", "027. Task End Map", "028. Task Start Map", "029. Unknown", "030. Unknown", "031. Skylord", "032. Unknown", "033. Stash", "034. Unknown/Unused", "035. NPC", "036. Crafting Type", "037. Crafting Subtype", "038. Crafting", "039. Unknown", "040. Tier/Faction Stats", "041. Unknown", "042. Unknown", "043. Task Activate Item", "044. Regular Item", "045. Mine Type", "046. Mine", "047. Unknown", "048. Unknown", "049. Firework", "050. Level Curve", "051. Unknown", "052. Unknown", "053. Reset Service", "054. Refine Talismans", "055. Imbue Talismans", "056. Unknown", "057. Recipe Type", "058. Recipe Subtype", "059. Recipe", "060. Equipment Set", "061. Double Experience Item", "062. Item Status", "063. Unknown", "064. Unknown", "065. Unknown", "066. Buff Item", "067. Mount", "068. Couple Teleport Item", "069. Lottery", "070. Unknown", "071. Title Attribute", "072. Special Definition", "073. Unknown", "074. Esper & Skyblade", "075. Esper Catalyst", "076. Esper Medium", "077. Esper Energy", "078. Chat Smiley", "079. Tome Point Table", "080. Skill Point Table", "081. Unknown", "082. Siege Asset Attributes", "083. Siege Archer Summon", "084. Siege Assistant Summon", "085. Pet", "086. Pet Remedy", "087. Unknown Pet Related Item", "088. Pet Gear", "089. Pet Remedy Battery", "090. Pet Training", "091. Pet Training Auxilary Item", "092. Ascension Skill Table", "093. Ascension Stat Table", "094. Unknown", "095. Unknown", "096. Exchange", "097. Mystic Tome", "098. Gear Seal", "099. NPC Crafting", "100. Chu-Han Related Item", "101. Chu-Han Related Item List (?)", "102. Chu-Han Rank and Title", "103. Chu-Han Related", "104. Chu-Han Related", "105. Chu-Han Related", "106. Item Chest", "107. VIP Card", "108. Unknown", "109. Transform Gem", "110. Transform Gem", "111. Transform Gem", "112. Unknown", "113. Unknown", "114. Unknown", "115. Unknown", "116. Astrolabe", "117. Astrolabe Charger", "118. Unknown", "119. Unknown", "120. Yuan Crystal", "121. Unknown", "999. NPC Dialog Text"})
        Me.cmbListPicker.Location = New System.Drawing.Point(13, 7)
        Me.cmbListPicker.Name = "cmbListPicker"
        Me.cmbListPicker.Size = New System.Drawing.Size(249, 21)
        Me.cmbListPicker.TabIndex = 1
        '
        'btnPathMoveDown
        '
        Me.btnPathMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPathMoveDown.Enabled = False
        Me.btnPathMoveDown.ImageIndex = 3
        Me.btnPathMoveDown.ImageList = Me.imgActions
        Me.btnPathMoveDown.Location = New System.Drawing.Point(234, 362)
        Me.btnPathMoveDown.Name = "btnPathMoveDown"
        Me.btnPathMoveDown.Size = New System.Drawing.Size(28, 25)
        Me.btnPathMoveDown.TabIndex = 9
        Me.btnPathMoveDown.UseVisualStyleBackColor = True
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
        'btnPathMoveUp
        '
        Me.btnPathMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPathMoveUp.Enabled = False
        Me.btnPathMoveUp.ImageIndex = 2
        Me.btnPathMoveUp.ImageList = Me.imgActions
        Me.btnPathMoveUp.Location = New System.Drawing.Point(199, 362)
        Me.btnPathMoveUp.Name = "btnPathMoveUp"
        Me.btnPathMoveUp.Size = New System.Drawing.Size(28, 25)
        Me.btnPathMoveUp.TabIndex = 8
        Me.btnPathMoveUp.UseVisualStyleBackColor = True
        '
        'btnDeleteItem
        '
        Me.btnDeleteItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteItem.ImageIndex = 1
        Me.btnDeleteItem.ImageList = Me.imgActions
        Me.btnDeleteItem.Location = New System.Drawing.Point(46, 362)
        Me.btnDeleteItem.Name = "btnDeleteItem"
        Me.btnDeleteItem.Size = New System.Drawing.Size(28, 25)
        Me.btnDeleteItem.TabIndex = 6
        Me.btnDeleteItem.UseVisualStyleBackColor = True
        '
        'btnCloneItem
        '
        Me.btnCloneItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCloneItem.ImageIndex = 0
        Me.btnCloneItem.ImageList = Me.imgActions
        Me.btnCloneItem.Location = New System.Drawing.Point(12, 362)
        Me.btnCloneItem.Name = "btnCloneItem"
        Me.btnCloneItem.Size = New System.Drawing.Size(28, 25)
        Me.btnCloneItem.TabIndex = 5
        Me.btnCloneItem.UseVisualStyleBackColor = True
        '
        'PropertyGrid
        '
        Me.PropertyGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid.CommandsVisibleIfAvailable = False
        Me.PropertyGrid.Location = New System.Drawing.Point(269, 7)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid.Size = New System.Drawing.Size(554, 380)
        Me.PropertyGrid.TabIndex = 3
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.ImageIndex = 4
        Me.btnSearch.ImageList = Me.imgActions
        Me.btnSearch.Location = New System.Drawing.Point(80, 362)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(28, 25)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'lstSearchResults
        '
        Me.lstSearchResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstSearchResults.FormattingEnabled = True
        Me.lstSearchResults.Location = New System.Drawing.Point(13, 273)
        Me.lstSearchResults.Name = "lstSearchResults"
        Me.lstSearchResults.Size = New System.Drawing.Size(249, 82)
        Me.lstSearchResults.TabIndex = 4
        Me.lstSearchResults.TabStop = False
        Me.lstSearchResults.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ElementToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(835, 24)
        Me.MenuStrip1.TabIndex = 10
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'ElementToolStripMenuItem
        '
        Me.ElementToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuExport})
        Me.ElementToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.ElementToolStripMenuItem.MergeIndex = 1
        Me.ElementToolStripMenuItem.Name = "ElementToolStripMenuItem"
        Me.ElementToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ElementToolStripMenuItem.Text = "&Element"
        '
        'menuExport
        '
        Me.menuExport.Name = "menuExport"
        Me.menuExport.Size = New System.Drawing.Size(152, 22)
        Me.menuExport.Text = "Export XML..."
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.FileName = "export.xml"
        Me.SaveFileDialog.Filter = "XML File (*.xml)|*.xml|All files|*.*"
        '
        'frmElement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(835, 399)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.PropertyGrid)
        Me.Controls.Add(Me.btnPathMoveDown)
        Me.Controls.Add(Me.btnPathMoveUp)
        Me.Controls.Add(Me.btnDeleteItem)
        Me.Controls.Add(Me.btnCloneItem)
        Me.Controls.Add(Me.cmbListPicker)
        Me.Controls.Add(Me.lstItems)
        Me.Controls.Add(Me.lstSearchResults)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(780, 38)
        Me.Name = "frmElement"
        Me.Text = "frmElement"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstItems As System.Windows.Forms.ListView
    Friend WithEvents cmbListPicker As System.Windows.Forms.ComboBox
    Friend WithEvents btnPathMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnPathMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnDeleteItem As System.Windows.Forms.Button
    Friend WithEvents btnCloneItem As System.Windows.Forms.Button
    Friend WithEvents imgActions As System.Windows.Forms.ImageList
    Friend WithEvents colID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents PropertyGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lstSearchResults As System.Windows.Forms.ListBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ElementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
End Class

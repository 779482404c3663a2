<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGShop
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGShop))
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.imgActions = New System.Windows.Forms.ImageList(Me.components)
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbCategory = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbSubCategory = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lstItems = New System.Windows.Forms.TreeView()
        Me.btnApplyChanges = New System.Windows.Forms.Button()
        Me.btnRevertChanges = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblItemIDCheck = New System.Windows.Forms.LinkLabel()
        Me.tooltipItemID = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtTimeLimit1 = New JadeEdit.ValidatingTextBox()
        Me.txtItemQty = New JadeEdit.ValidatingTextBox()
        Me.txtPrice1 = New JadeEdit.ValidatingTextBox()
        Me.txtItemID = New JadeEdit.ValidatingTextBox()
        Me.txtIconPath = New JadeEdit.ValidatingTextBox()
        Me.txtDescription = New JadeEdit.ValidatingTextBox()
        Me.txtName = New JadeEdit.ValidatingTextBox()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMoveDown.ImageKey = "GoToNextMessage.png"
        Me.btnMoveDown.ImageList = Me.imgActions
        Me.btnMoveDown.Location = New System.Drawing.Point(218, 259)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(28, 25)
        Me.btnMoveDown.TabIndex = 4
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'imgActions
        '
        Me.imgActions.ImageStream = CType(resources.GetObject("imgActions.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgActions.TransparentColor = System.Drawing.Color.Transparent
        Me.imgActions.Images.SetKeyName(0, "NewDocumentHS.png")
        Me.imgActions.Images.SetKeyName(1, "DeleteHS.png")
        Me.imgActions.Images.SetKeyName(2, "GoToPreviousMessage.png")
        Me.imgActions.Images.SetKeyName(3, "GoToNextMessage.png")
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMoveUp.ImageKey = "GoToPreviousMessage.png"
        Me.btnMoveUp.ImageList = Me.imgActions
        Me.btnMoveUp.Location = New System.Drawing.Point(183, 259)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(28, 25)
        Me.btnMoveUp.TabIndex = 3
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.ImageKey = "DeleteHS.png"
        Me.btnDelete.ImageList = Me.imgActions
        Me.btnDelete.Location = New System.Drawing.Point(46, 259)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(28, 25)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.ContextMenuStrip = Me.ContextMenuStrip1
        Me.btnAdd.ImageIndex = 0
        Me.btnAdd.ImageList = Me.imgActions
        Me.btnAdd.Location = New System.Drawing.Point(12, 259)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(28, 25)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewItemToolStripMenuItem, Me.NewCategoryToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(150, 48)
        '
        'NewItemToolStripMenuItem
        '
        Me.NewItemToolStripMenuItem.Name = "NewItemToolStripMenuItem"
        Me.NewItemToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.NewItemToolStripMenuItem.Text = "New Item"
        '
        'NewCategoryToolStripMenuItem
        '
        Me.NewCategoryToolStripMenuItem.Name = "NewCategoryToolStripMenuItem"
        Me.NewCategoryToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.NewCategoryToolStripMenuItem.Text = "New Category"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(261, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Description:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(261, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Name:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(260, 185)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Item ID:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(439, 185)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Quantity:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(260, 211)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Price:"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(439, 211)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Time Limit:"
        '
        'cmbCategory
        '
        Me.cmbCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCategory.FormattingEnabled = True
        Me.cmbCategory.Location = New System.Drawing.Point(334, 234)
        Me.cmbCategory.Name = "cmbCategory"
        Me.cmbCategory.Size = New System.Drawing.Size(91, 21)
        Me.cmbCategory.TabIndex = 12
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(261, 237)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Category:"
        '
        'cmbSubCategory
        '
        Me.cmbSubCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbSubCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSubCategory.FormattingEnabled = True
        Me.cmbSubCategory.Location = New System.Drawing.Point(515, 234)
        Me.cmbSubCategory.Name = "cmbSubCategory"
        Me.cmbSubCategory.Size = New System.Drawing.Size(91, 21)
        Me.cmbSubCategory.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(439, 237)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 13)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Subcategory:"
        '
        'lstItems
        '
        Me.lstItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstItems.Location = New System.Drawing.Point(12, 12)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(234, 241)
        Me.lstItems.TabIndex = 0
        '
        'btnApplyChanges
        '
        Me.btnApplyChanges.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApplyChanges.Location = New System.Drawing.Point(509, 260)
        Me.btnApplyChanges.Name = "btnApplyChanges"
        Me.btnApplyChanges.Size = New System.Drawing.Size(97, 24)
        Me.btnApplyChanges.TabIndex = 14
        Me.btnApplyChanges.Text = "Apply Changes"
        Me.btnApplyChanges.UseVisualStyleBackColor = True
        '
        'btnRevertChanges
        '
        Me.btnRevertChanges.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRevertChanges.Location = New System.Drawing.Point(406, 260)
        Me.btnRevertChanges.Name = "btnRevertChanges"
        Me.btnRevertChanges.Size = New System.Drawing.Size(97, 24)
        Me.btnRevertChanges.TabIndex = 15
        Me.btnRevertChanges.Text = "Revert Changes"
        Me.btnRevertChanges.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(261, 158)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Icon Path:"
        '
        'lblItemIDCheck
        '
        Me.lblItemIDCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblItemIDCheck.AutoSize = True
        Me.lblItemIDCheck.Location = New System.Drawing.Point(412, 185)
        Me.lblItemIDCheck.Name = "lblItemIDCheck"
        Me.lblItemIDCheck.Size = New System.Drawing.Size(13, 13)
        Me.lblItemIDCheck.TabIndex = 25
        Me.lblItemIDCheck.TabStop = True
        Me.lblItemIDCheck.Text = "?"
        '
        'txtTimeLimit1
        '
        Me.txtTimeLimit1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTimeLimit1.Location = New System.Drawing.Point(515, 208)
        Me.txtTimeLimit1.Name = "txtTimeLimit1"
        Me.txtTimeLimit1.Size = New System.Drawing.Size(91, 20)
        Me.txtTimeLimit1.TabIndex = 11
        Me.txtTimeLimit1.ValidMaxSize = 31536000
        Me.txtTimeLimit1.ValidMinSize = 0
        Me.txtTimeLimit1.ValidType = JadeEdit.ValidatingTextBox.ValidateType.TypeInteger
        '
        'txtItemQty
        '
        Me.txtItemQty.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtItemQty.Location = New System.Drawing.Point(515, 182)
        Me.txtItemQty.Name = "txtItemQty"
        Me.txtItemQty.Size = New System.Drawing.Size(91, 20)
        Me.txtItemQty.TabIndex = 9
        Me.txtItemQty.ValidMaxSize = 9999
        Me.txtItemQty.ValidMinSize = 0
        Me.txtItemQty.ValidType = JadeEdit.ValidatingTextBox.ValidateType.TypeInteger
        '
        'txtPrice1
        '
        Me.txtPrice1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPrice1.Location = New System.Drawing.Point(334, 208)
        Me.txtPrice1.Name = "txtPrice1"
        Me.txtPrice1.Size = New System.Drawing.Size(91, 20)
        Me.txtPrice1.TabIndex = 10
        Me.txtPrice1.ValidMaxSize = 999900
        Me.txtPrice1.ValidMinSize = 0
        Me.txtPrice1.ValidType = JadeEdit.ValidatingTextBox.ValidateType.TypeInteger
        '
        'txtItemID
        '
        Me.txtItemID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtItemID.Location = New System.Drawing.Point(334, 182)
        Me.txtItemID.Name = "txtItemID"
        Me.txtItemID.Size = New System.Drawing.Size(72, 20)
        Me.txtItemID.TabIndex = 8
        Me.txtItemID.ValidMaxSize = 99999
        Me.txtItemID.ValidMinSize = 0
        Me.txtItemID.ValidType = JadeEdit.ValidatingTextBox.ValidateType.TypeInteger
        '
        'txtIconPath
        '
        Me.txtIconPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIconPath.Location = New System.Drawing.Point(334, 156)
        Me.txtIconPath.Name = "txtIconPath"
        Me.txtIconPath.Size = New System.Drawing.Size(272, 20)
        Me.txtIconPath.TabIndex = 7
        Me.txtIconPath.ValidMaxSize = 64
        Me.txtIconPath.ValidMinSize = 0
        Me.txtIconPath.ValidType = JadeEdit.ValidatingTextBox.ValidateType.TypeString
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(334, 38)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(272, 111)
        Me.txtDescription.TabIndex = 6
        Me.txtDescription.ValidMaxSize = 512
        Me.txtDescription.ValidMinSize = 0
        Me.txtDescription.ValidType = JadeEdit.ValidatingTextBox.ValidateType.TypeString
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(334, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(272, 20)
        Me.txtName.TabIndex = 5
        Me.txtName.ValidMaxSize = 32
        Me.txtName.ValidMinSize = 0
        Me.txtName.ValidType = JadeEdit.ValidatingTextBox.ValidateType.TypeString
        '
        'frmGShop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(618, 296)
        Me.Controls.Add(Me.txtTimeLimit1)
        Me.Controls.Add(Me.lblItemIDCheck)
        Me.Controls.Add(Me.txtItemQty)
        Me.Controls.Add(Me.txtPrice1)
        Me.Controls.Add(Me.txtItemID)
        Me.Controls.Add(Me.txtIconPath)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.btnRevertChanges)
        Me.Controls.Add(Me.btnApplyChanges)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmbSubCategory)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmbCategory)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnMoveDown)
        Me.Controls.Add(Me.btnMoveUp)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.lstItems)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(634, 300)
        Me.Name = "frmGShop"
        Me.Text = "frmGShop"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents imgActions As System.Windows.Forms.ImageList
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbSubCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lstItems As System.Windows.Forms.TreeView
    Friend WithEvents btnApplyChanges As System.Windows.Forms.Button
    Friend WithEvents btnRevertChanges As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtName As JadeEdit.ValidatingTextBox
    Friend WithEvents txtDescription As JadeEdit.ValidatingTextBox
    Friend WithEvents txtIconPath As JadeEdit.ValidatingTextBox
    Friend WithEvents txtItemID As JadeEdit.ValidatingTextBox
    Friend WithEvents txtPrice1 As JadeEdit.ValidatingTextBox
    Friend WithEvents txtItemQty As JadeEdit.ValidatingTextBox
    Friend WithEvents txtTimeLimit1 As JadeEdit.ValidatingTextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewCategoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblItemIDCheck As System.Windows.Forms.LinkLabel
    Friend WithEvents tooltipItemID As System.Windows.Forms.ToolTip
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPath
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPath))
        Me.lstPaths = New System.Windows.Forms.ListView()
        Me.colID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnPathMoveDown = New System.Windows.Forms.Button()
        Me.imgActions = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPathMoveUp = New System.Windows.Forms.Button()
        Me.btnPathDelete = New System.Windows.Forms.Button()
        Me.btnPathAdd = New System.Windows.Forms.Button()
        Me.lblID = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lstPaths
        '
        Me.lstPaths.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstPaths.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colID, Me.colPath})
        Me.lstPaths.FullRowSelect = True
        Me.lstPaths.Location = New System.Drawing.Point(13, 13)
        Me.lstPaths.Name = "lstPaths"
        Me.lstPaths.Size = New System.Drawing.Size(333, 183)
        Me.lstPaths.TabIndex = 0
        Me.lstPaths.UseCompatibleStateImageBehavior = False
        Me.lstPaths.View = System.Windows.Forms.View.Details
        '
        'colID
        '
        Me.colID.Text = "ID"
        '
        'colPath
        '
        Me.colPath.Text = "Path"
        Me.colPath.Width = 156
        '
        'btnPathMoveDown
        '
        Me.btnPathMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPathMoveDown.Enabled = False
        Me.btnPathMoveDown.ImageIndex = 3
        Me.btnPathMoveDown.ImageList = Me.imgActions
        Me.btnPathMoveDown.Location = New System.Drawing.Point(318, 202)
        Me.btnPathMoveDown.Name = "btnPathMoveDown"
        Me.btnPathMoveDown.Size = New System.Drawing.Size(28, 25)
        Me.btnPathMoveDown.TabIndex = 19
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
        '
        'btnPathMoveUp
        '
        Me.btnPathMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPathMoveUp.Enabled = False
        Me.btnPathMoveUp.ImageIndex = 2
        Me.btnPathMoveUp.ImageList = Me.imgActions
        Me.btnPathMoveUp.Location = New System.Drawing.Point(283, 202)
        Me.btnPathMoveUp.Name = "btnPathMoveUp"
        Me.btnPathMoveUp.Size = New System.Drawing.Size(28, 25)
        Me.btnPathMoveUp.TabIndex = 18
        Me.btnPathMoveUp.UseVisualStyleBackColor = True
        '
        'btnPathDelete
        '
        Me.btnPathDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPathDelete.Enabled = False
        Me.btnPathDelete.ImageIndex = 1
        Me.btnPathDelete.ImageList = Me.imgActions
        Me.btnPathDelete.Location = New System.Drawing.Point(46, 202)
        Me.btnPathDelete.Name = "btnPathDelete"
        Me.btnPathDelete.Size = New System.Drawing.Size(28, 25)
        Me.btnPathDelete.TabIndex = 17
        Me.btnPathDelete.UseVisualStyleBackColor = True
        '
        'btnPathAdd
        '
        Me.btnPathAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPathAdd.ImageIndex = 0
        Me.btnPathAdd.ImageList = Me.imgActions
        Me.btnPathAdd.Location = New System.Drawing.Point(12, 202)
        Me.btnPathAdd.Name = "btnPathAdd"
        Me.btnPathAdd.Size = New System.Drawing.Size(28, 25)
        Me.btnPathAdd.TabIndex = 16
        Me.btnPathAdd.UseVisualStyleBackColor = True
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(352, 16)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(21, 13)
        Me.lblID.TabIndex = 20
        Me.lblID.Text = "ID:"
        '
        'txtID
        '
        Me.txtID.Enabled = False
        Me.txtID.Location = New System.Drawing.Point(405, 13)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(68, 20)
        Me.txtID.TabIndex = 21
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(352, 42)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(32, 13)
        Me.lblPath.TabIndex = 22
        Me.lblPath.Text = "Path:"
        '
        'txtPath
        '
        Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPath.Location = New System.Drawing.Point(405, 39)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(267, 20)
        Me.txtPath.TabIndex = 23
        '
        'frmPath
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(683, 234)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.btnPathMoveDown)
        Me.Controls.Add(Me.btnPathMoveUp)
        Me.Controls.Add(Me.btnPathDelete)
        Me.Controls.Add(Me.btnPathAdd)
        Me.Controls.Add(Me.lstPaths)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPath"
        Me.Text = "frmPath"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstPaths As System.Windows.Forms.ListView
    Friend WithEvents colID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnPathMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnPathMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnPathDelete As System.Windows.Forms.Button
    Friend WithEvents btnPathAdd As System.Windows.Forms.Button
    Friend WithEvents imgActions As System.Windows.Forms.ImageList
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreferences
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
        Dim nodeGeneral As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("General")
        Me.lstCategories = New System.Windows.Forms.TreeView()
        Me.panGeneral = New System.Windows.Forms.Panel()
        Me.chkCheckUpdatesUseProxy = New System.Windows.Forms.CheckBox()
        Me.chkCheckUpdates = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnChooseGlobalElements = New System.Windows.Forms.Button()
        Me.txtGlobalElementsFilename = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkEnableGlobalElements = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ChooseGlobalElements = New System.Windows.Forms.OpenFileDialog()
        Me.panGeneral.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstCategories
        '
        Me.lstCategories.Location = New System.Drawing.Point(12, 12)
        Me.lstCategories.Name = "lstCategories"
        nodeGeneral.Name = "nodeGeneral"
        nodeGeneral.Text = "General"
        Me.lstCategories.Nodes.AddRange(New System.Windows.Forms.TreeNode() {nodeGeneral})
        Me.lstCategories.Size = New System.Drawing.Size(83, 272)
        Me.lstCategories.TabIndex = 6
        '
        'panGeneral
        '
        Me.panGeneral.Controls.Add(Me.chkCheckUpdatesUseProxy)
        Me.panGeneral.Controls.Add(Me.chkCheckUpdates)
        Me.panGeneral.Controls.Add(Me.GroupBox1)
        Me.panGeneral.Location = New System.Drawing.Point(101, 12)
        Me.panGeneral.Name = "panGeneral"
        Me.panGeneral.Size = New System.Drawing.Size(419, 272)
        Me.panGeneral.TabIndex = 1
        '
        'chkCheckUpdatesUseProxy
        '
        Me.chkCheckUpdatesUseProxy.AutoSize = True
        Me.chkCheckUpdatesUseProxy.Location = New System.Drawing.Point(273, 111)
        Me.chkCheckUpdatesUseProxy.Name = "chkCheckUpdatesUseProxy"
        Me.chkCheckUpdatesUseProxy.Size = New System.Drawing.Size(74, 17)
        Me.chkCheckUpdatesUseProxy.TabIndex = 3
        Me.chkCheckUpdatesUseProxy.Text = "Use Proxy"
        Me.chkCheckUpdatesUseProxy.UseVisualStyleBackColor = True
        '
        'chkCheckUpdates
        '
        Me.chkCheckUpdates.AutoSize = True
        Me.chkCheckUpdates.Location = New System.Drawing.Point(14, 111)
        Me.chkCheckUpdates.Name = "chkCheckUpdates"
        Me.chkCheckUpdates.Size = New System.Drawing.Size(192, 17)
        Me.chkCheckUpdates.TabIndex = 2
        Me.chkCheckUpdates.Text = "Check for updates on program start"
        Me.chkCheckUpdates.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnChooseGlobalElements)
        Me.GroupBox1.Controls.Add(Me.txtGlobalElementsFilename)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkEnableGlobalElements)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(412, 100)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Global Elements.data"
        '
        'btnChooseGlobalElements
        '
        Me.btnChooseGlobalElements.Location = New System.Drawing.Point(340, 71)
        Me.btnChooseGlobalElements.Name = "btnChooseGlobalElements"
        Me.btnChooseGlobalElements.Size = New System.Drawing.Size(66, 20)
        Me.btnChooseGlobalElements.TabIndex = 1
        Me.btnChooseGlobalElements.Text = "Browse..."
        Me.btnChooseGlobalElements.UseVisualStyleBackColor = True
        '
        'txtGlobalElementsFilename
        '
        Me.txtGlobalElementsFilename.Enabled = False
        Me.txtGlobalElementsFilename.Location = New System.Drawing.Point(65, 71)
        Me.txtGlobalElementsFilename.Name = "txtGlobalElementsFilename"
        Me.txtGlobalElementsFilename.Size = New System.Drawing.Size(265, 20)
        Me.txtGlobalElementsFilename.TabIndex = 3
        Me.txtGlobalElementsFilename.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Filename:"
        '
        'chkEnableGlobalElements
        '
        Me.chkEnableGlobalElements.AutoSize = True
        Me.chkEnableGlobalElements.Location = New System.Drawing.Point(10, 50)
        Me.chkEnableGlobalElements.Name = "chkEnableGlobalElements"
        Me.chkEnableGlobalElements.Size = New System.Drawing.Size(100, 17)
        Me.chkEnableGlobalElements.TabIndex = 0
        Me.chkEnableGlobalElements.Text = "Use this feature"
        Me.chkEnableGlobalElements.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(384, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "You can set this to an elements.data file which will be loaded when the program " & _
            vbCrLf & "starts. This can give the program access to information in that file."
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(364, 290)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(445, 290)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ChooseGlobalElements
        '
        Me.ChooseGlobalElements.FileName = "elements.data"
        Me.ChooseGlobalElements.Filter = "elements.data|elements*.data"
        Me.ChooseGlobalElements.Title = "Choose global elements.data"
        '
        'frmPreferences
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(532, 325)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.panGeneral)
        Me.Controls.Add(Me.lstCategories)
        Me.Name = "frmPreferences"
        Me.Text = "Preferences"
        Me.panGeneral.ResumeLayout(False)
        Me.panGeneral.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstCategories As System.Windows.Forms.TreeView
    Friend WithEvents panGeneral As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnChooseGlobalElements As System.Windows.Forms.Button
    Friend WithEvents txtGlobalElementsFilename As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkEnableGlobalElements As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChooseGlobalElements As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkCheckUpdates As System.Windows.Forms.CheckBox
    Friend WithEvents chkCheckUpdatesUseProxy As System.Windows.Forms.CheckBox
End Class

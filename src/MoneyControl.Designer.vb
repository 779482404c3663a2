<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MoneyControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.txtG = New System.Windows.Forms.TextBox()
        Me.G = New System.Windows.Forms.Label()
        Me.txtS = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtC = New System.Windows.Forms.TextBox()
        Me.C = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtG
        '
        Me.txtG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtG.Location = New System.Drawing.Point(0, 0)
        Me.txtG.MaxLength = 6
        Me.txtG.Name = "txtG"
        Me.txtG.Size = New System.Drawing.Size(55, 20)
        Me.txtG.TabIndex = 1
        Me.txtG.Text = "0"
        Me.txtG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'G
        '
        Me.G.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.G.AutoSize = True
        Me.G.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.G.ForeColor = System.Drawing.Color.Gold
        Me.G.Location = New System.Drawing.Point(52, 4)
        Me.G.Name = "G"
        Me.G.Size = New System.Drawing.Size(16, 13)
        Me.G.TabIndex = 2
        Me.G.Text = "G"
        '
        'txtS
        '
        Me.txtS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtS.Location = New System.Drawing.Point(71, 0)
        Me.txtS.MaxLength = 2
        Me.txtS.Name = "txtS"
        Me.txtS.Size = New System.Drawing.Size(26, 20)
        Me.txtS.TabIndex = 3
        Me.txtS.Text = "0"
        Me.txtS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Location = New System.Drawing.Point(94, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(15, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "S"
        '
        'txtC
        '
        Me.txtC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtC.Location = New System.Drawing.Point(113, 0)
        Me.txtC.MaxLength = 2
        Me.txtC.Name = "txtC"
        Me.txtC.Size = New System.Drawing.Size(26, 20)
        Me.txtC.TabIndex = 5
        Me.txtC.Text = "0"
        Me.txtC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'C
        '
        Me.C.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.C.AutoSize = True
        Me.C.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C.ForeColor = System.Drawing.Color.DarkSalmon
        Me.C.Location = New System.Drawing.Point(136, 4)
        Me.C.Name = "C"
        Me.C.Size = New System.Drawing.Size(15, 13)
        Me.C.TabIndex = 6
        Me.C.Text = "C"
        '
        'MoneyControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtC)
        Me.Controls.Add(Me.txtS)
        Me.Controls.Add(Me.txtG)
        Me.Controls.Add(Me.C)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.G)
        Me.MaximumSize = New System.Drawing.Size(150, 20)
        Me.MinimumSize = New System.Drawing.Size(150, 20)
        Me.Name = "MoneyControl"
        Me.Size = New System.Drawing.Size(150, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtG As System.Windows.Forms.TextBox
    Friend WithEvents G As System.Windows.Forms.Label
    Friend WithEvents txtS As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtC As System.Windows.Forms.TextBox
    Friend WithEvents C As System.Windows.Forms.Label

End Class

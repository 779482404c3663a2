<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAIPolicy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAIPolicy))
        Me.lstItems = New System.Windows.Forms.TreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCondition = New System.Windows.Forms.TextBox()
        Me.lstActions = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.panAttack = New System.Windows.Forms.Panel()
        Me.txtAttack_Unknown = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.panCastSkill = New System.Windows.Forms.Panel()
        Me.txtCastSkill_Unknown = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCastSkill_SkillID = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.panActionSetAction = New System.Windows.Forms.Panel()
        Me.txtActionSetActions_ActionSet = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.panBroadcastMessage = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtBroadcastMessage_Message = New System.Windows.Forms.TextBox()
        Me.panCreateTimer = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCreateTimer_Unknown = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCreateTimer_Time = New System.Windows.Forms.TextBox()
        Me.txtCreateTimer_TimerID = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.panRemoveTimer = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtRemoveTimer_TimerID = New System.Windows.Forms.TextBox()
        Me.panNPCGenerator = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtNPCGenerator_Unknown2 = New System.Windows.Forms.TextBox()
        Me.txtNPCGenerator_Unknown1 = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.panAttack.SuspendLayout()
        Me.panCastSkill.SuspendLayout()
        Me.panActionSetAction.SuspendLayout()
        Me.panBroadcastMessage.SuspendLayout()
        Me.panCreateTimer.SuspendLayout()
        Me.panRemoveTimer.SuspendLayout()
        Me.panNPCGenerator.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstItems
        '
        Me.lstItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstItems.Location = New System.Drawing.Point(13, 13)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(206, 294)
        Me.lstItems.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(225, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Condition:"
        '
        'txtCondition
        '
        Me.txtCondition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCondition.Location = New System.Drawing.Point(295, 13)
        Me.txtCondition.Name = "txtCondition"
        Me.txtCondition.ReadOnly = True
        Me.txtCondition.Size = New System.Drawing.Size(498, 20)
        Me.txtCondition.TabIndex = 2
        '
        'lstActions
        '
        Me.lstActions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstActions.FormattingEnabled = True
        Me.lstActions.HorizontalScrollbar = True
        Me.lstActions.Location = New System.Drawing.Point(295, 39)
        Me.lstActions.Name = "lstActions"
        Me.lstActions.Size = New System.Drawing.Size(498, 134)
        Me.lstActions.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(225, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Actions:"
        '
        'panAttack
        '
        Me.panAttack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panAttack.Controls.Add(Me.txtAttack_Unknown)
        Me.panAttack.Controls.Add(Me.Label4)
        Me.panAttack.Location = New System.Drawing.Point(295, 179)
        Me.panAttack.Name = "panAttack"
        Me.panAttack.Size = New System.Drawing.Size(498, 101)
        Me.panAttack.TabIndex = 7
        Me.panAttack.Visible = False
        '
        'txtAttack_Unknown
        '
        Me.txtAttack_Unknown.Location = New System.Drawing.Point(62, 3)
        Me.txtAttack_Unknown.Name = "txtAttack_Unknown"
        Me.txtAttack_Unknown.Size = New System.Drawing.Size(100, 20)
        Me.txtAttack_Unknown.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Unknown:"
        '
        'panCastSkill
        '
        Me.panCastSkill.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panCastSkill.Controls.Add(Me.txtCastSkill_Unknown)
        Me.panCastSkill.Controls.Add(Me.Label6)
        Me.panCastSkill.Controls.Add(Me.txtCastSkill_SkillID)
        Me.panCastSkill.Controls.Add(Me.Label5)
        Me.panCastSkill.Location = New System.Drawing.Point(295, 179)
        Me.panCastSkill.Name = "panCastSkill"
        Me.panCastSkill.Size = New System.Drawing.Size(498, 101)
        Me.panCastSkill.TabIndex = 10
        Me.panCastSkill.Visible = False
        '
        'txtCastSkill_Unknown
        '
        Me.txtCastSkill_Unknown.Location = New System.Drawing.Point(62, 29)
        Me.txtCastSkill_Unknown.Name = "txtCastSkill_Unknown"
        Me.txtCastSkill_Unknown.Size = New System.Drawing.Size(100, 20)
        Me.txtCastSkill_Unknown.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Unknown:"
        '
        'txtCastSkill_SkillID
        '
        Me.txtCastSkill_SkillID.Location = New System.Drawing.Point(62, 3)
        Me.txtCastSkill_SkillID.Name = "txtCastSkill_SkillID"
        Me.txtCastSkill_SkillID.Size = New System.Drawing.Size(100, 20)
        Me.txtCastSkill_SkillID.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Skill ID:"
        '
        'panActionSetAction
        '
        Me.panActionSetAction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panActionSetAction.Controls.Add(Me.txtActionSetActions_ActionSet)
        Me.panActionSetAction.Controls.Add(Me.Label7)
        Me.panActionSetAction.Location = New System.Drawing.Point(295, 179)
        Me.panActionSetAction.Name = "panActionSetAction"
        Me.panActionSetAction.Size = New System.Drawing.Size(498, 101)
        Me.panActionSetAction.TabIndex = 11
        Me.panActionSetAction.Visible = False
        '
        'txtActionSetActions_ActionSet
        '
        Me.txtActionSetActions_ActionSet.Location = New System.Drawing.Point(62, 3)
        Me.txtActionSetActions_ActionSet.Name = "txtActionSetActions_ActionSet"
        Me.txtActionSetActions_ActionSet.Size = New System.Drawing.Size(100, 20)
        Me.txtActionSetActions_ActionSet.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "ActionSet:"
        '
        'panBroadcastMessage
        '
        Me.panBroadcastMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panBroadcastMessage.Controls.Add(Me.Label3)
        Me.panBroadcastMessage.Controls.Add(Me.txtBroadcastMessage_Message)
        Me.panBroadcastMessage.Location = New System.Drawing.Point(295, 179)
        Me.panBroadcastMessage.Name = "panBroadcastMessage"
        Me.panBroadcastMessage.Size = New System.Drawing.Size(498, 101)
        Me.panBroadcastMessage.TabIndex = 12
        Me.panBroadcastMessage.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Message:"
        '
        'txtBroadcastMessage_Message
        '
        Me.txtBroadcastMessage_Message.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBroadcastMessage_Message.Location = New System.Drawing.Point(62, 3)
        Me.txtBroadcastMessage_Message.Multiline = True
        Me.txtBroadcastMessage_Message.Name = "txtBroadcastMessage_Message"
        Me.txtBroadcastMessage_Message.Size = New System.Drawing.Size(432, 95)
        Me.txtBroadcastMessage_Message.TabIndex = 0
        '
        'panCreateTimer
        '
        Me.panCreateTimer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panCreateTimer.Controls.Add(Me.Label10)
        Me.panCreateTimer.Controls.Add(Me.txtCreateTimer_Unknown)
        Me.panCreateTimer.Controls.Add(Me.Label9)
        Me.panCreateTimer.Controls.Add(Me.txtCreateTimer_Time)
        Me.panCreateTimer.Controls.Add(Me.txtCreateTimer_TimerID)
        Me.panCreateTimer.Controls.Add(Me.Label8)
        Me.panCreateTimer.Location = New System.Drawing.Point(295, 179)
        Me.panCreateTimer.Name = "panCreateTimer"
        Me.panCreateTimer.Size = New System.Drawing.Size(498, 101)
        Me.panCreateTimer.TabIndex = 13
        Me.panCreateTimer.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 58)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Unknown:"
        '
        'txtCreateTimer_Unknown
        '
        Me.txtCreateTimer_Unknown.Location = New System.Drawing.Point(62, 55)
        Me.txtCreateTimer_Unknown.Name = "txtCreateTimer_Unknown"
        Me.txtCreateTimer_Unknown.Size = New System.Drawing.Size(100, 20)
        Me.txtCreateTimer_Unknown.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Time (sec):"
        '
        'txtCreateTimer_Time
        '
        Me.txtCreateTimer_Time.Location = New System.Drawing.Point(62, 29)
        Me.txtCreateTimer_Time.Name = "txtCreateTimer_Time"
        Me.txtCreateTimer_Time.Size = New System.Drawing.Size(100, 20)
        Me.txtCreateTimer_Time.TabIndex = 2
        '
        'txtCreateTimer_TimerID
        '
        Me.txtCreateTimer_TimerID.Location = New System.Drawing.Point(62, 3)
        Me.txtCreateTimer_TimerID.Name = "txtCreateTimer_TimerID"
        Me.txtCreateTimer_TimerID.Size = New System.Drawing.Size(100, 20)
        Me.txtCreateTimer_TimerID.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Timer ID:"
        '
        'panRemoveTimer
        '
        Me.panRemoveTimer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panRemoveTimer.Controls.Add(Me.Label11)
        Me.panRemoveTimer.Controls.Add(Me.txtRemoveTimer_TimerID)
        Me.panRemoveTimer.Location = New System.Drawing.Point(295, 179)
        Me.panRemoveTimer.Name = "panRemoveTimer"
        Me.panRemoveTimer.Size = New System.Drawing.Size(498, 101)
        Me.panRemoveTimer.TabIndex = 14
        Me.panRemoveTimer.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(50, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Timer ID:"
        '
        'txtRemoveTimer_TimerID
        '
        Me.txtRemoveTimer_TimerID.Location = New System.Drawing.Point(62, 3)
        Me.txtRemoveTimer_TimerID.Name = "txtRemoveTimer_TimerID"
        Me.txtRemoveTimer_TimerID.Size = New System.Drawing.Size(100, 20)
        Me.txtRemoveTimer_TimerID.TabIndex = 0
        '
        'panNPCGenerator
        '
        Me.panNPCGenerator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panNPCGenerator.Controls.Add(Me.Label13)
        Me.panNPCGenerator.Controls.Add(Me.Label12)
        Me.panNPCGenerator.Controls.Add(Me.txtNPCGenerator_Unknown2)
        Me.panNPCGenerator.Controls.Add(Me.txtNPCGenerator_Unknown1)
        Me.panNPCGenerator.Location = New System.Drawing.Point(295, 179)
        Me.panNPCGenerator.Name = "panNPCGenerator"
        Me.panNPCGenerator.Size = New System.Drawing.Size(498, 101)
        Me.panNPCGenerator.TabIndex = 15
        Me.panNPCGenerator.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Unknown:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Unknown:"
        '
        'txtNPCGenerator_Unknown2
        '
        Me.txtNPCGenerator_Unknown2.Location = New System.Drawing.Point(62, 29)
        Me.txtNPCGenerator_Unknown2.Name = "txtNPCGenerator_Unknown2"
        Me.txtNPCGenerator_Unknown2.Size = New System.Drawing.Size(100, 20)
        Me.txtNPCGenerator_Unknown2.TabIndex = 1
        '
        'txtNPCGenerator_Unknown1
        '
        Me.txtNPCGenerator_Unknown1.Location = New System.Drawing.Point(62, 3)
        Me.txtNPCGenerator_Unknown1.Name = "txtNPCGenerator_Unknown1"
        Me.txtNPCGenerator_Unknown1.Size = New System.Drawing.Size(100, 20)
        Me.txtNPCGenerator_Unknown1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Location = New System.Drawing.Point(295, 179)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(498, 101)
        Me.Panel1.TabIndex = 16
        Me.Panel1.Visible = False
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Location = New System.Drawing.Point(687, 285)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(106, 21)
        Me.btnApply.TabIndex = 17
        Me.btnApply.Text = "Apply Changes"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'frmAIPolicy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(805, 319)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstActions)
        Me.Controls.Add(Me.txtCondition)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstItems)
        Me.Controls.Add(Me.panBroadcastMessage)
        Me.Controls.Add(Me.panAttack)
        Me.Controls.Add(Me.panActionSetAction)
        Me.Controls.Add(Me.panCastSkill)
        Me.Controls.Add(Me.panCreateTimer)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.panNPCGenerator)
        Me.Controls.Add(Me.panRemoveTimer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAIPolicy"
        Me.Text = "frmAIPolicy"
        Me.panAttack.ResumeLayout(False)
        Me.panAttack.PerformLayout()
        Me.panCastSkill.ResumeLayout(False)
        Me.panCastSkill.PerformLayout()
        Me.panActionSetAction.ResumeLayout(False)
        Me.panActionSetAction.PerformLayout()
        Me.panBroadcastMessage.ResumeLayout(False)
        Me.panBroadcastMessage.PerformLayout()
        Me.panCreateTimer.ResumeLayout(False)
        Me.panCreateTimer.PerformLayout()
        Me.panRemoveTimer.ResumeLayout(False)
        Me.panRemoveTimer.PerformLayout()
        Me.panNPCGenerator.ResumeLayout(False)
        Me.panNPCGenerator.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstItems As System.Windows.Forms.TreeView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCondition As System.Windows.Forms.TextBox
    Friend WithEvents lstActions As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents panAttack As System.Windows.Forms.Panel
    Friend WithEvents txtAttack_Unknown As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents panCastSkill As System.Windows.Forms.Panel
    Friend WithEvents txtCastSkill_Unknown As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCastSkill_SkillID As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents panActionSetAction As System.Windows.Forms.Panel
    Friend WithEvents txtActionSetActions_ActionSet As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents panBroadcastMessage As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtBroadcastMessage_Message As System.Windows.Forms.TextBox
    Friend WithEvents panCreateTimer As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCreateTimer_Unknown As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCreateTimer_Time As System.Windows.Forms.TextBox
    Friend WithEvents txtCreateTimer_TimerID As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents panRemoveTimer As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtRemoveTimer_TimerID As System.Windows.Forms.TextBox
    Friend WithEvents panNPCGenerator As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtNPCGenerator_Unknown2 As System.Windows.Forms.TextBox
    Friend WithEvents txtNPCGenerator_Unknown1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnApply As System.Windows.Forms.Button
End Class

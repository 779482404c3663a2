<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContest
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmContest))
        Me.lstQuestions = New System.Windows.Forms.ListView()
        Me.Question = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lstAnswers = New System.Windows.Forms.ListView()
        Me.colAnswer = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.lblAnswers = New System.Windows.Forms.Label()
        Me.txtQuestion = New System.Windows.Forms.TextBox()
        Me.btnAddAnswer = New System.Windows.Forms.Button()
        Me.imgActions = New System.Windows.Forms.ImageList(Me.components)
        Me.btnDeleteAnswer = New System.Windows.Forms.Button()
        Me.btnDeleteQuestion = New System.Windows.Forms.Button()
        Me.btnAddQuestion = New System.Windows.Forms.Button()
        Me.btnAnswerMoveUp = New System.Windows.Forms.Button()
        Me.btnAnswerMoveDown = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.lblAnswer = New System.Windows.Forms.Label()
        Me.txtAnswer = New System.Windows.Forms.TextBox()
        Me.chkIsCorrectAnswer = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'lstQuestions
        '
        Me.lstQuestions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstQuestions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Question})
        Me.lstQuestions.Location = New System.Drawing.Point(13, 13)
        Me.lstQuestions.Name = "lstQuestions"
        Me.lstQuestions.Size = New System.Drawing.Size(250, 272)
        Me.lstQuestions.TabIndex = 3
        Me.lstQuestions.UseCompatibleStateImageBehavior = False
        Me.lstQuestions.View = System.Windows.Forms.View.Details
        '
        'Question
        '
        Me.Question.Text = "Question"
        Me.Question.Width = 226
        '
        'lstAnswers
        '
        Me.lstAnswers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstAnswers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colAnswer})
        Me.lstAnswers.FullRowSelect = True
        Me.lstAnswers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstAnswers.Location = New System.Drawing.Point(298, 105)
        Me.lstAnswers.Name = "lstAnswers"
        Me.lstAnswers.Size = New System.Drawing.Size(143, 180)
        Me.lstAnswers.TabIndex = 4
        Me.lstAnswers.UseCompatibleStateImageBehavior = False
        Me.lstAnswers.View = System.Windows.Forms.View.Details
        '
        'colAnswer
        '
        Me.colAnswer.Text = "Answer"
        Me.colAnswer.Width = 117
        '
        'lblQuestion
        '
        Me.lblQuestion.AutoSize = True
        Me.lblQuestion.Location = New System.Drawing.Point(295, 10)
        Me.lblQuestion.Name = "lblQuestion"
        Me.lblQuestion.Size = New System.Drawing.Size(52, 13)
        Me.lblQuestion.TabIndex = 5
        Me.lblQuestion.Text = "Question:"
        '
        'lblAnswers
        '
        Me.lblAnswers.AutoSize = True
        Me.lblAnswers.Location = New System.Drawing.Point(297, 89)
        Me.lblAnswers.Name = "lblAnswers"
        Me.lblAnswers.Size = New System.Drawing.Size(50, 13)
        Me.lblAnswers.TabIndex = 6
        Me.lblAnswers.Text = "Answers:"
        '
        'txtQuestion
        '
        Me.txtQuestion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuestion.Location = New System.Drawing.Point(298, 26)
        Me.txtQuestion.Multiline = True
        Me.txtQuestion.Name = "txtQuestion"
        Me.txtQuestion.Size = New System.Drawing.Size(333, 48)
        Me.txtQuestion.TabIndex = 7
        '
        'btnAddAnswer
        '
        Me.btnAddAnswer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddAnswer.ImageIndex = 0
        Me.btnAddAnswer.ImageList = Me.imgActions
        Me.btnAddAnswer.Location = New System.Drawing.Point(298, 291)
        Me.btnAddAnswer.Name = "btnAddAnswer"
        Me.btnAddAnswer.Size = New System.Drawing.Size(28, 25)
        Me.btnAddAnswer.TabIndex = 8
        Me.btnAddAnswer.UseVisualStyleBackColor = True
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
        'btnDeleteAnswer
        '
        Me.btnDeleteAnswer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteAnswer.ImageKey = "DeleteHS.png"
        Me.btnDeleteAnswer.ImageList = Me.imgActions
        Me.btnDeleteAnswer.Location = New System.Drawing.Point(332, 291)
        Me.btnDeleteAnswer.Name = "btnDeleteAnswer"
        Me.btnDeleteAnswer.Size = New System.Drawing.Size(28, 25)
        Me.btnDeleteAnswer.TabIndex = 9
        Me.btnDeleteAnswer.UseVisualStyleBackColor = True
        '
        'btnDeleteQuestion
        '
        Me.btnDeleteQuestion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteQuestion.ImageKey = "DeleteHS.png"
        Me.btnDeleteQuestion.ImageList = Me.imgActions
        Me.btnDeleteQuestion.Location = New System.Drawing.Point(47, 291)
        Me.btnDeleteQuestion.Name = "btnDeleteQuestion"
        Me.btnDeleteQuestion.Size = New System.Drawing.Size(28, 25)
        Me.btnDeleteQuestion.TabIndex = 11
        Me.btnDeleteQuestion.UseVisualStyleBackColor = True
        '
        'btnAddQuestion
        '
        Me.btnAddQuestion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddQuestion.ImageIndex = 0
        Me.btnAddQuestion.ImageList = Me.imgActions
        Me.btnAddQuestion.Location = New System.Drawing.Point(13, 291)
        Me.btnAddQuestion.Name = "btnAddQuestion"
        Me.btnAddQuestion.Size = New System.Drawing.Size(28, 25)
        Me.btnAddQuestion.TabIndex = 10
        Me.btnAddQuestion.UseVisualStyleBackColor = True
        '
        'btnAnswerMoveUp
        '
        Me.btnAnswerMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAnswerMoveUp.Enabled = False
        Me.btnAnswerMoveUp.ImageKey = "GoToPreviousMessage.png"
        Me.btnAnswerMoveUp.ImageList = Me.imgActions
        Me.btnAnswerMoveUp.Location = New System.Drawing.Point(378, 291)
        Me.btnAnswerMoveUp.Name = "btnAnswerMoveUp"
        Me.btnAnswerMoveUp.Size = New System.Drawing.Size(28, 25)
        Me.btnAnswerMoveUp.TabIndex = 12
        Me.btnAnswerMoveUp.UseVisualStyleBackColor = True
        '
        'btnAnswerMoveDown
        '
        Me.btnAnswerMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAnswerMoveDown.Enabled = False
        Me.btnAnswerMoveDown.ImageKey = "GoToNextMessage.png"
        Me.btnAnswerMoveDown.ImageList = Me.imgActions
        Me.btnAnswerMoveDown.Location = New System.Drawing.Point(413, 291)
        Me.btnAnswerMoveDown.Name = "btnAnswerMoveDown"
        Me.btnAnswerMoveDown.Size = New System.Drawing.Size(28, 25)
        Me.btnAnswerMoveDown.TabIndex = 13
        Me.btnAnswerMoveDown.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button5.Enabled = False
        Me.Button5.ImageKey = "GoToNextMessage.png"
        Me.Button5.ImageList = Me.imgActions
        Me.Button5.Location = New System.Drawing.Point(235, 291)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(28, 25)
        Me.Button5.TabIndex = 15
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button6.Enabled = False
        Me.Button6.ImageKey = "GoToPreviousMessage.png"
        Me.Button6.ImageList = Me.imgActions
        Me.Button6.Location = New System.Drawing.Point(200, 291)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(28, 25)
        Me.Button6.TabIndex = 14
        Me.Button6.UseVisualStyleBackColor = True
        '
        'lblAnswer
        '
        Me.lblAnswer.AutoSize = True
        Me.lblAnswer.Location = New System.Drawing.Point(447, 105)
        Me.lblAnswer.Name = "lblAnswer"
        Me.lblAnswer.Size = New System.Drawing.Size(45, 13)
        Me.lblAnswer.TabIndex = 16
        Me.lblAnswer.Text = "Answer:"
        '
        'txtAnswer
        '
        Me.txtAnswer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnswer.Location = New System.Drawing.Point(450, 122)
        Me.txtAnswer.Name = "txtAnswer"
        Me.txtAnswer.Size = New System.Drawing.Size(178, 20)
        Me.txtAnswer.TabIndex = 17
        '
        'chkIsCorrectAnswer
        '
        Me.chkIsCorrectAnswer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsCorrectAnswer.AutoSize = True
        Me.chkIsCorrectAnswer.Location = New System.Drawing.Point(531, 148)
        Me.chkIsCorrectAnswer.Name = "chkIsCorrectAnswer"
        Me.chkIsCorrectAnswer.Size = New System.Drawing.Size(97, 17)
        Me.chkIsCorrectAnswer.TabIndex = 19
        Me.chkIsCorrectAnswer.TabStop = True
        Me.chkIsCorrectAnswer.Text = "Correct Answer"
        Me.chkIsCorrectAnswer.UseVisualStyleBackColor = True
        '
        'frmContest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(643, 326)
        Me.Controls.Add(Me.chkIsCorrectAnswer)
        Me.Controls.Add(Me.txtAnswer)
        Me.Controls.Add(Me.lblAnswer)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.btnAnswerMoveDown)
        Me.Controls.Add(Me.btnAnswerMoveUp)
        Me.Controls.Add(Me.btnDeleteQuestion)
        Me.Controls.Add(Me.btnAddQuestion)
        Me.Controls.Add(Me.btnDeleteAnswer)
        Me.Controls.Add(Me.btnAddAnswer)
        Me.Controls.Add(Me.txtQuestion)
        Me.Controls.Add(Me.lblAnswers)
        Me.Controls.Add(Me.lblQuestion)
        Me.Controls.Add(Me.lstAnswers)
        Me.Controls.Add(Me.lstQuestions)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 300)
        Me.Name = "frmContest"
        Me.Text = "frmContest"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstQuestions As System.Windows.Forms.ListView
    Friend WithEvents lstAnswers As System.Windows.Forms.ListView
    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    Friend WithEvents lblAnswers As System.Windows.Forms.Label
    Friend WithEvents txtQuestion As System.Windows.Forms.TextBox
    Friend WithEvents btnAddAnswer As System.Windows.Forms.Button
    Friend WithEvents imgActions As System.Windows.Forms.ImageList
    Friend WithEvents btnDeleteAnswer As System.Windows.Forms.Button
    Friend WithEvents btnDeleteQuestion As System.Windows.Forms.Button
    Friend WithEvents btnAddQuestion As System.Windows.Forms.Button
    Friend WithEvents btnAnswerMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnAnswerMoveDown As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents colAnswer As System.Windows.Forms.ColumnHeader
    Friend WithEvents Question As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblAnswer As System.Windows.Forms.Label
    Friend WithEvents txtAnswer As System.Windows.Forms.TextBox
    Friend WithEvents chkIsCorrectAnswer As System.Windows.Forms.RadioButton
End Class

''' <summary>
''' Edits the questions and answers of a quiz file: the form's Tag holds the ContestFile, and each
''' list item's Tag holds the Question or Answer object it shows, so edits in the text boxes change
''' those objects directly. Populate must run after Tag is set; it fills the question list, and
''' selecting a question loads its answers and unlocks only the controls that the selection and
''' FormReadOnly allow. An answer's correctness is a bitmask in CorrectAnswer, where answer
''' positions 0 to 3 map to 1, 2, 4 and 8. Any setter of UnsavedChanges, FileName or FormReadOnly
''' rebuilds the window title. Save writes the list's questions in list order, and closing the form
''' asks first when UnsavedChanges is set.
''' </summary>
Public Class frmContest

    ' Private members...
    Private _HasUnsavedChanges As Boolean
    Private _FileName As String
    Private _ReadOnly As Boolean
    Private _Preferences As Preferences

    ''' <summary>
    ''' Requires Tag to hold a ContestFile, and adds items without clearing the list first. It ends
    ''' by setting UnsavedChanges to False, which also sets the title.
    ''' </summary>
    Public Sub Populate()
        LockAllControls()
        If FormReadOnly = False Then
            btnAddQuestion.Enabled = True
        End If
        Dim f As ContestFile = Tag
        Dim lvi As ListViewItem
        For Each q As Contest.Question In f.Questions
            lvi = New ListViewItem
            lvi.Text = q.Text
            lvi.Tag = q
            lstQuestions.Items.Add(lvi)
        Next
        UnsavedChanges = False
    End Sub

    ''' <summary>
    ''' With FileName "a", unsaved changes and read-only set, the title becomes "a* [read only]".
    ''' </summary>
    Public Sub BuildWindowTitle()
        Me.Text = FileName
        If UnsavedChanges = True Then
            Me.Text &= "*"
        End If
        If FormReadOnly = True Then
            Me.Text &= " [read only]"
        End If
    End Sub

    Public Sub Save()
        Save(_FileName)
    End Sub

    ''' <summary>
    ''' Builds a new ContestFile from the question list's Tags, so the file keeps the on-screen
    ''' order. Saving to another name does not change FileName.
    ''' </summary>
    Public Sub Save(ByVal filename As String)

        If _ReadOnly = True Then
            MsgBox("This file was opened as read-only. Unable to save.")
            Exit Sub
        End If

        Dim f As New ContestFile
        For Each _Item In lstQuestions.Items
            f.Questions.Add(_Item.Tag)
        Next
        f.Save(filename)
        UnsavedChanges = False
    End Sub

    ''' <summary>
    ''' The setter calls BuildWindowTitle, so the asterisk in the title follows the flag.
    ''' </summary>
    Public Property UnsavedChanges() As Boolean
        Get
            Return _HasUnsavedChanges
        End Get
        Set(ByVal value As Boolean)
            _HasUnsavedChanges = value
            BuildWindowTitle()
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
            BuildWindowTitle()
        End Set
    End Property

    Public Property FormReadOnly() As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(ByVal value As Boolean)
            _ReadOnly = value
            BuildWindowTitle()
        End Set
    End Property

    Public Property Preferences() As Preferences
        Get
            Return _Preferences
        End Get
        Set(ByVal value As Preferences)
            _Preferences = value
        End Set
    End Property

#Region "Control procedures..."

    ''' <summary>
    ''' Leaves lstQuestions and lstAnswers enabled, so selection still works on a read-only form.
    ''' </summary>
    Public Sub LockAllControls()
        txtQuestion.Enabled = False
        txtAnswer.Enabled = False
        chkIsCorrectAnswer.Enabled = False
        btnAddAnswer.Enabled = False
        btnDeleteAnswer.Enabled = False
        btnAnswerMoveUp.Enabled = False
        btnAnswerMoveDown.Enabled = False
        btnAddQuestion.Enabled = False
        btnDeleteQuestion.Enabled = False
    End Sub

    Public Sub UnlockAllControls()
        txtQuestion.Enabled = True
        txtAnswer.Enabled = True
        chkIsCorrectAnswer.Enabled = True
        btnAddQuestion.Enabled = True
        btnDeleteQuestion.Enabled = True
        ' The answer move buttons stay disabled even when editing is unlocked.
        btnAnswerMoveUp.Enabled = False
        btnAnswerMoveDown.Enabled = False
        btnAddAnswer.Enabled = True
        btnDeleteAnswer.Enabled = True
    End Sub

    Public Sub ClearAllControls()
        lstAnswers.Items.Clear()
        chkIsCorrectAnswer.Checked = False
        txtAnswer.Clear()
        txtQuestion.Clear()
    End Sub

#End Region

#Region "Object-level code."

    ''' <summary>
    ''' Everything is locked and cleared first, and then only what the selection allows is unlocked.
    ''' One question loads its text and answers, several allow only add and delete, and none allows
    ''' only add. Nothing is unlocked while FormReadOnly is set.
    ''' </summary>
    Private Sub lstQuestions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstQuestions.SelectedIndexChanged
        LockAllControls()
        ClearAllControls()
        If lstQuestions.SelectedIndices.Count = 1 Then
            If FormReadOnly = False Then
                UnlockAllControls()
            End If
            Dim q As Contest.Question = lstQuestions.SelectedItems(0).Tag
            ' txtQuestion_TextChanged fires here, but the text equals q.Text, so the load is not
            ' flagged as a change.
            txtQuestion.Text = q.Text
            lstAnswers.Items.Clear()
            For Each _Answer In q.Answers
                Dim lvi As New ListViewItem
                lvi.Text = _Answer.Text
                lvi.Tag = _Answer
                lstAnswers.Items.Add(lvi)
            Next
        ElseIf lstQuestions.SelectedIndices.Count > 1 Then
            If FormReadOnly = False Then
                btnDeleteQuestion.Enabled = True
                btnAddQuestion.Enabled = True
            End If
        Else
            If FormReadOnly = False Then
                btnAddQuestion.Enabled = True
            End If
        End If
    End Sub

    Private Sub lstAnswers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAnswers.SelectedIndexChanged
        ' A nonzero count acts as True. This reads lstQuestions.SelectedItems(0), so a question
        ' must be selected.
        If lstAnswers.SelectedIndices.Count Then
            Dim a As Contest.Answer = lstAnswers.SelectedItems(0).Tag
            txtAnswer.Text = a.Text
            Dim q As Contest.Question = lstQuestions.SelectedItems(0).Tag
            ' The mask is compared against one bit per position. For example, CorrectAnswer 4 with
            ' the third answer (index 2) selected ticks the box.
            Dim idx As Integer = q.CorrectAnswer
            If (idx = 1 And lstAnswers.SelectedIndices(0) = 0) Then
                chkIsCorrectAnswer.Checked = True
            ElseIf (idx = 2 And lstAnswers.SelectedIndices(0) = 1) Then
                chkIsCorrectAnswer.Checked = True
            ElseIf (idx = 4 And lstAnswers.SelectedIndices(0) = 2) Then
                chkIsCorrectAnswer.Checked = True
            ElseIf (idx = 8 And lstAnswers.SelectedIndices(0) = 3) Then
                chkIsCorrectAnswer.Checked = True
            Else
                chkIsCorrectAnswer.Checked = False
            End If
        Else
            txtAnswer.Text = ""
            chkIsCorrectAnswer.Checked = False
        End If
    End Sub

    Private Sub btnAddAnswer_Click(sender As Object, e As EventArgs) Handles btnAddAnswer.Click
        If lstQuestions.SelectedIndices.Count = 1 Then
            ' Four answers is the limit because the mask has one bit for each position, 1 to 8.
            If lstAnswers.Items.Count = 4 Then
                MsgBox("Cannot have more than 4 answers")
                Exit Sub
            End If
            Dim q As Contest.Question = lstQuestions.SelectedItems(0).Tag
            Dim a As New Contest.Answer
            Dim lvi As New ListViewItem
            a.Text = "New Answer"
            ' The answer is appended to the question and to the list, so list positions stay equal
            ' to q.Answers positions.
            q.AddAnswer(a)
            lvi.Text = a.Text
            lvi.Tag = a
            lstAnswers.Items.Add(lvi)
            UnsavedChanges = True
        End If
    End Sub

    Private Sub btnDeleteAnswer_Click(sender As Object, e As EventArgs) Handles btnDeleteAnswer.Click
        If lstAnswers.SelectedIndices.Count Then
            ' Every question keeps at least two answers.
            If lstAnswers.Items.Count = 2 Then
                MsgBox("Cannot have fewer than 2 answers")
                Exit Sub
            End If
            Dim a As Contest.Answer = lstAnswers.SelectedItems(0).Tag
            Dim q As Contest.Question = lstQuestions.SelectedItems(0).Tag
            ' The mark stays on its answer: bits above the deleted position move down one place.
            Dim k As Integer = q.Answers.IndexOf(a)
            q.CorrectAnswer = (q.CorrectAnswer And ((1 << k) - 1)) Or ((q.CorrectAnswer >> (k + 1)) << k)
            q.RemoveAnswer(a)
            lstAnswers.SelectedItems(0).Remove()
            UnsavedChanges = True
        End If
    End Sub

    Private Sub txtQuestion_TextChanged(sender As Object, e As EventArgs) Handles txtQuestion.TextChanged
        If lstQuestions.SelectedItems.Count = 1 Then
            Dim lvi As ListViewItem = lstQuestions.SelectedItems(0)
            Dim q As Contest.Question = lvi.Tag
            ' The comparison keeps a programmatic load from setting UnsavedChanges.
            If txtQuestion.Text <> q.Text Then
                q.Text = txtQuestion.Text
                lvi.Text = txtQuestion.Text
                UnsavedChanges = True
            End If
        End If
    End Sub

    Private Sub txtAnswer_TextChanged(sender As Object, e As EventArgs) Handles txtAnswer.TextChanged
        If lstAnswers.SelectedItems.Count = 1 Then
            Dim lvi As ListViewItem = lstAnswers.SelectedItems(0)
            ' The Tag is the same object found in q.Answers, so the question's answer is edited in
            ' place.
            Dim a As Contest.Answer = lvi.Tag
            If txtAnswer.Text <> a.Text Then
                a.Text = txtAnswer.Text
                lvi.Text = txtAnswer.Text
                UnsavedChanges = True
            End If
        End If
    End Sub

    Private Sub chkIsCorrectAnswer_CheckedChanged(sender As Object, e As EventArgs) Handles chkIsCorrectAnswer.CheckedChanged
        If lstAnswers.SelectedItems.Count = 1 And lstQuestions.SelectedItems.Count = 1 Then
            Dim lvi As ListViewItem = lstQuestions.SelectedItems(0)
            Dim q As Contest.Question = lvi.Tag
            Dim a As Contest.Answer = lstAnswers.SelectedItems(0).Tag
            ' Position 0..3 becomes mask 1, 2, 4 or 8, which replaces the whole mask. The value is
            ' written only when it differs, so the checkbox being set during load flags nothing.
            Dim idx As Integer = q.Answers.IndexOf(a)
            If idx = 0 Then
                If q.CorrectAnswer <> 1 Then
                    q.CorrectAnswer = 1
                    UnsavedChanges = True
                End If
            ElseIf idx = 1 Then
                If q.CorrectAnswer <> 2 Then
                    q.CorrectAnswer = 2
                    UnsavedChanges = True
                End If
            ElseIf idx = 2 Then
                If q.CorrectAnswer <> 4 Then
                    q.CorrectAnswer = 4
                    UnsavedChanges = True
                End If
            ElseIf idx = 3 Then
                If q.CorrectAnswer <> 8 Then
                    q.CorrectAnswer = 8
                    UnsavedChanges = True
                End If
            End If
        End If
    End Sub

    Private Sub btnDeleteQuestion_Click(sender As Object, e As EventArgs) Handles btnDeleteQuestion.Click
        If lstQuestions.SelectedIndices.Count Then
            Dim _Answer As MsgBoxResult = MsgBox("Are you sure you want to delete this question?", MsgBoxStyle.YesNo)
            If _Answer = MsgBoxResult.Yes Then
                ' Each deletion is checked against the minimum. With 31 questions and 2 selected,
                ' the first is removed and the second stops at 30 with the message.
                For Each lvi As ListViewItem In lstQuestions.SelectedItems
                    If lstQuestions.Items.Count <= 30 Then
                        MsgBox("You must have at least 30 questions in quiz.")
                        Exit Sub
                    End If
                    Dim fC As ContestFile = Me.Tag
                    Dim q As Contest.Question = lvi.Tag
                    ' The question is removed from both the ContestFile in Tag and the list,
                    ' keeping them in step.
                    fC.Questions.Remove(q)
                    lvi.Remove()
                    ClearAllControls()
                    UnsavedChanges = True
                Next
            End If
        End If
    End Sub

    Private Sub btnAddQuestion_Click(sender As Object, e As EventArgs) Handles btnAddQuestion.Click
        Dim fC As ContestFile = Me.Tag
        Dim q As New Contest.Question
        Dim lvi As ListViewItem
        q.Text = "New question"
        ' Each new question gets four placeholder answers, "Answer1" to "Answer4", with the first
        ' marked correct (mask 1).
        For i As Integer = 1 To 4
            Dim a As New Contest.Answer
            a.Text = "Answer" & i
            q.Answers.Add(a)
        Next
        q.CorrectAnswer = 1
        fC.Questions.Add(q)
        lvi = New ListViewItem
        lvi.Tag = q
        lvi.Text = q.Text
        ' Clearing the selection and then selecting the new item fires
        ' lstQuestions_SelectedIndexChanged, which loads the new question into the edit fields.
        lstQuestions.SelectedIndices.Clear()
        lstQuestions.Items.Add(lvi).Selected = True
        lstQuestions.SelectedItems(0).EnsureVisible()
        UnsavedChanges = True
    End Sub

    Private Sub frmContest_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If UnsavedChanges = True Then
            Dim res As MsgBoxResult = MsgBox("You have unsaved changes to this file! Do you wish to save changes?", MsgBoxStyle.YesNoCancel, "Unsaved Changes!")
            ' Cancel keeps the form open. Answering No clears the flag so the form closes without
            ' saving.
            If res = MsgBoxResult.Cancel Then
                e.Cancel = True
            ElseIf res = MsgBoxResult.Yes Then
                ' A save that wrote nothing (read-only) keeps the form open.
                Save()
                e.Cancel = UnsavedChanges
            Else
                UnsavedChanges = False
            End If
        End If
    End Sub

#End Region
End Class

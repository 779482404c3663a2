''' <summary>
''' Shows the tasks of a TaskFile, taken from the form's Tag, as a tree whose nesting follows each
''' task's subtasks, and hands the selected task to a property grid for inspection. Each node's Tag
''' holds its Task.Task, which is how selection reaches the task object. The UnsavedChanges,
''' FileName and FormReadOnly setters rebuild the window title whenever they change.
''' </summary>
Public Class frmTask
    Private _HasUnsavedChanges As Boolean
    Private _FileName As String
    Private _ReadOnly As Boolean
    Private _Preferences As Preferences

    '
    ' Auxiliary sub
    ' Fills the treeview with info from the passed data file
    '
    Public Sub Populate()
        ' The form's Tag must hold a TaskFile before this is called; top-level tasks are appended
        ' as root nodes, so a second call duplicates the tree.
        Dim Data As TaskFile = Me.Tag

        For Each Task As Task.Task In Data.Tasks
            lstTasks.Nodes.Add(MakeTaskTreeNode(Task))
        Next
    End Sub

    '
    ' Get the window title in order!
    '
    Public Sub BuildWindowTitle()
        ' e.g. FileName "t.tsk" with unsaved changes on a read-only form gives "t.tsk* [read
        ' only]".
        Me.Text = FileName
        If UnsavedChanges = True Then
            Me.Text = Me.Text & "*"
        End If
        If FormReadOnly = True Then
            Me.Text = Me.Text & " [read only]"
        End If
    End Sub

    '
    '
    ' Save operations
    '
    Public Sub Save()
        ' Targets whatever FileName currently holds.
        Save(_FileName)
    End Sub

    Public Sub Save(ByVal filename As String)
        MsgBox("Not supported yet.")
    End Sub

    '
    ' Define custom properties
    '
    Public Property UnsavedChanges() As Boolean
        Get
            Return _HasUnsavedChanges
        End Get
        Set(ByVal b As Boolean)
            _HasUnsavedChanges = b
            BuildWindowTitle()
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal s As String)
            _FileName = s
            BuildWindowTitle()
        End Set
    End Property

    Public Property FormReadOnly() As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(ByVal b As Boolean)
            _ReadOnly = b
            BuildWindowTitle()
        End Set
    End Property

    Public Property Preferences() As Preferences
        Get
            Return _Preferences
        End Get
        Set(ByVal p As Preferences)
            _Preferences = p
        End Set
    End Property

    '
    ' Make a tree node for the task and loop through recursively for subtasks
    '
    Private Function MakeTaskTreeNode(ByVal Task As Task.Task) As TreeNode
        Dim Result As New TreeNode
        ' The label combines ID and name, e.g. ID 3 named "Build" shows as "[3] Build".
        Result.Text = "[" & Task.ID & "] " & Task.Name
        Result.Tag = Task

        ' Each subtask becomes a child node in the same order, recursing as deep as the tasks
        ' nest.
        For Each Subtask As Task.Task In Task.Subtasks
            Result.Nodes.Add(MakeTaskTreeNode(Subtask))
        Next

        Return Result
    End Function

    '
    ' Load up the property grid and start allowing interaction with the user
    '
    Private Sub lstTasks_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles lstTasks.AfterSelect
        ' When no node is selected the grid keeps showing whatever object it had before.
        If Not lstTasks.SelectedNode Is Nothing Then
            ' The grid receives the tagged task object itself, so the node and the grid share one
            ' task.
            PropertyGrid.SelectedObject = lstTasks.SelectedNode.Tag
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not lstTasks.SelectedNode Is Nothing Then
            Dim Task As Task.Task = lstTasks.SelectedNode.Tag
        End If
    End Sub

End Class

''' <summary>
''' Edits a list of path entries in a ListView, where each row's Tag holds the Path.Path it
''' displays, so the rows themselves are the working copy of the data. Populate reads a PathFile
''' placed in the form's Tag, selecting a row copies its ID and path into the text boxes, and typing
''' in the path box writes back into both the row and its tagged entry. Saving builds a fresh
''' PathFile from the rows in list order. The UnsavedChanges, FileName and FormReadOnly setters each
''' rebuild the window title, and the closing handler uses the unsaved flag to offer a save.
''' </summary>
Public Class frmPath
    Private _HasUnsavedChanges As Boolean
    Private _FileName As String
    Private _ReadOnly As Boolean
    Private _Preferences As Preferences

    '
    ' Auxiliary sub
    ' Fills the listview with info from the passed data file
    '
    Public Sub Populate()
        ' The form's Tag must hold a PathFile before this is called; rows are appended rather than
        ' replaced, so a second call adds every entry again.
        Dim Data As PathFile = Me.Tag

        For Each Path As Path.Path In Data.Paths
            Dim LVI As New ListViewItem
            LVI.Text = Path.ID
            LVI.SubItems.Add(Path.Path)
            ' Keeping the entry in Tag lets selection, editing and Save reach it straight from the
            ' row without looking it up by ID.
            LVI.Tag = Path

            Me.lstPaths.Items.Add(LVI)
        Next
    End Sub

    '
    ' Get the window title in order!
    '
    Public Sub BuildWindowTitle()
        ' The title is built from scratch each time, e.g. FileName "a.pth" with unsaved changes on
        ' a read-only form gives "a.pth* [read only]".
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
        ' Writes back to whatever FileName currently holds.
        Save(_FileName)
    End Sub

    Public Sub Save(ByVal filename As String)
        Dim Data As New PathFile

        For Each LVI As ListViewItem In lstPaths.Items
            ' Entries are collected in display order, so the saved file follows the list's row
            ' order.
            Data.Paths.Add(LVI.Tag)
        Next

        Data.Save(filename)
        ' Going through the property rather than the field also drops the asterisk from the title.
        UnsavedChanges = False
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
            ' Unlike the other setters this leaves the title alone, since the title does not use
            ' the preferences.
            _Preferences = p
        End Set
    End Property

    '
    ' Control disables/enables
    '
    Public Sub LockAllControls()
        ' Called first on every selection change so nothing stays enabled from the previous
        ' selection.
        txtID.Enabled = False
        txtPath.Enabled = False
        btnPathAdd.Enabled = False
        btnPathDelete.Enabled = False
        btnPathMoveUp.Enabled = False
        btnPathMoveDown.Enabled = False
    End Sub

    Public Sub UnlockAllControls()
        ' Only the path box and Add are opened; the ID box stays locked because IDs come from the
        ' Add button.
        txtID.Enabled = False
        txtPath.Enabled = True
        btnPathAdd.Enabled = True
        btnPathDelete.Enabled = False
        btnPathMoveUp.Enabled = False
        btnPathMoveDown.Enabled = False
    End Sub

    Public Sub ClearAllControls()
        txtID.Clear()
        txtPath.Clear()
    End Sub

    '
    ' Control based events
    '
    Private Sub lstPaths_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPaths.SelectedIndexChanged
        ' Locking first and unlocking only when a row is selected on a writable form leaves every
        ' control disabled for read-only forms and empty selections.
        Call Me.LockAllControls()

        If lstPaths.SelectedItems.Count <> 0 Then
            If FormReadOnly = False Then
                Call Me.UnlockAllControls()
            End If

            ' Only the first selected row drives the text boxes.
            Dim info As Path.Path = lstPaths.SelectedItems(0).Tag
            txtID.Text = info.ID
            ' This raises TextChanged, but the text already equals info.Path, so the handler
            ' changes nothing and does not mark the file as modified.
            txtPath.Text = info.Path
        Else
            ' Clearing the path box raises TextChanged with no selection, which that handler
            ' ignores.
            ClearAllControls()
        End If
    End Sub

    '
    ' Write back to the listview item if any changes are made to the textboxes
    '
    Private Sub txtPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPath.TextChanged
        If lstPaths.SelectedItems.Count <> 0 Then
            Dim info As Path.Path = lstPaths.SelectedItems(0).Tag
            ' Comparing first stops text loaded from a row being treated as an edit.
            If info.Path <> txtPath.Text Then
                lstPaths.SelectedItems(0).SubItems(1).Text = txtPath.Text
                info.Path = txtPath.Text
                ' Writing info back to the Tag keeps the row's stored entry in step with the edit.
                lstPaths.SelectedItems(0).Tag = info

                UnsavedChanges = True
            End If
        End If
    End Sub

    '
    ' Check if any previous changes have been made that need to be saved and take
    ' the appropriate action button on the save dialog.
    '
    Private Sub frmPath_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If _HasUnsavedChanges = True Then
            ' Yes saves and lets the form close, No closes and discards the changes, Cancel keeps
            ' the form open.
            Dim Result As MsgBoxResult = MsgBox("You have unsaved changes to this file! Do you wish to save changes?", MsgBoxStyle.YesNoCancel, "Unsaved Changes!")
            If Result = MsgBoxResult.Cancel Then
                e.Cancel = True
            ElseIf Result = MsgBoxResult.Yes Then
                Call Save()
            End If
        End If
    End Sub

    Private Sub btnPathAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPathAdd.Click
        Dim info As New Path.Path
        ' The ID is the row count plus one, e.g. with three rows the new entry gets ID 4.
        info.ID = lstPaths.Items.Count + 1
        info.Path = ""

        Dim LVI As New ListViewItem
        LVI.Text = info.ID
        LVI.SubItems.Add(info.Path)
        LVI.Tag = info

        lstPaths.Items.Add(LVI)

        ' Selecting the new last row fires SelectedIndexChanged, which loads its empty path into
        ' the text box ready for typing.
        lstPaths.SelectedItems.Clear()
        lstPaths.Items(lstPaths.Items.Count - 1).Selected = True
        lstPaths.Items(lstPaths.Items.Count - 1).EnsureVisible()
        ' Gives the list focus so the new selection shows as active.
        lstPaths.Select()
        UnsavedChanges = True
    End Sub
End Class

''' <summary>
''' The main window: holds the open editors as MDI children and the preferences they use.
''' </summary>
Public Class frmMain
    Public Preferences As New Preferences

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf ExceptionHandler
        AddHandler Application.ThreadException, AddressOf ThreadExceptionHandler

        ' Writes JadeEdit.cfg with the defaults when it is missing.
        Preferences.Load()
        If Preferences.CheckUpdates Then CheckUpdates()
    End Sub

    Private Sub menuOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuOpen.Click
        If OpenFile.ShowDialog() = DialogResult.OK Then
            OpenDocument(OpenFile.FileName, OpenFile.FilterIndex, OpenFile.ReadOnlyChecked)
        End If
    End Sub

    ''' <summary>
    ''' Loads the file with the class of the kind chosen by the open dialog's filter (1 elements,
    ''' 2 tasks, 3 AI policy, 4 contest, 5 cash shop, 6 NPC spawns, 7 model paths) and shows its
    ''' editor.
    ''' </summary>
    Public Function OpenDocument(ByVal filename As String, ByVal kind As Integer, ByVal openReadOnly As Boolean) As Form
        Dim editor As Object
        Select Case kind
            Case 1
                Dim data As New Element.ElementFile(filename)
                ' A file that can't be read, or of an unsupported version, is left with no lists.
                If data.ElementLists.Count = 0 Then Return Nothing
                editor = New frmElement With {.Tag = data}
            Case 2
                editor = New frmTask With {.Tag = New TaskFile(filename)}
            Case 3
                editor = New frmAIPolicy With {.Tag = New AIPolicyFile(filename)}
            Case 4
                editor = New frmContest With {.Tag = New ContestFile(filename)}
            Case 5
                editor = New frmGShop With {.Tag = New GShopFile(filename)}
            Case 6
                editor = New frmNPCGen With {.Tag = New NPCGenFile(filename)}
            Case 7
                editor = New frmPath With {.Tag = New PathFile(filename)}
            Case Else
                MsgBox("Choose the kind of file in the open dialog's list.")
                Return Nothing
        End Select

        editor.MdiParent = Me
        editor.Preferences = Preferences
        editor.FileName = filename
        editor.FormReadOnly = openReadOnly
        editor.Populate()
        editor.Show()
        Return editor
    End Function

    Private Sub menuSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuSave.Click
        Dim editor As Object = ActiveMdiChild
        If editor IsNot Nothing Then editor.Save()
    End Sub

    Private Sub menuSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuSaveAs.Click
        Dim editor As Object = ActiveMdiChild
        If editor IsNot Nothing AndAlso SaveFile.ShowDialog() = DialogResult.OK Then editor.Save(SaveFile.FileName)
    End Sub

    Private Sub menuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuClose.Click
        If ActiveMdiChild IsNot Nothing Then ActiveMdiChild.Close()
    End Sub

    Private Sub menuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuExit.Click
        Close()
    End Sub

    Private Sub menuPreferences_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuPreferences.Click
        With New frmPreferences
            .Owner = Me
            .Populate()
            .ShowDialog()
        End With
    End Sub

    Private Sub menuCheckUpdates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuCheckUpdates.Click
        CheckUpdates(True)
    End Sub
End Class

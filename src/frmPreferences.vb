''' <summary>
''' Shows the editor preferences taken from the owning main form. On OK, it builds a fresh
''' Preferences object from the controls, saves it and hands it back to the owner.
''' </summary>
Public Class frmPreferences

    ' Populate controls with the current preferences
    Friend Sub Populate()
        ' Owner must be a frmMain before Populate runs, because its Preferences are read directly.
        Dim p As frmMain = Owner
        Dim prefs As Preferences = p.Preferences

        chkEnableGlobalElements.Checked = prefs.EnableGlobalElements
        ' The chooser button follows the checkbox both here and in
        ' chkEnableGlobalElements_CheckedChanged, so the two stay in step.
        btnChooseGlobalElements.Enabled = prefs.EnableGlobalElements
        txtGlobalElementsFilename.Text = prefs.GlobalElementsFilename

        chkCheckUpdates.Checked = prefs.CheckUpdates
        chkCheckUpdatesUseProxy.Checked = prefs.CheckUpdatesUseProxy
    End Sub

    Private Sub btnChooseGlobalElements_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChooseGlobalElements.Click
        ChooseGlobalElements.ShowDialog()
    End Sub

    Private Sub ChooseGlobalElements_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ChooseGlobalElements.FileOk
        ' The chosen filename reaches the preferences only when OK is clicked.
        txtGlobalElementsFilename.Text = ChooseGlobalElements.FileName
    End Sub

    Private Sub chkEnableGlobalElements_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEnableGlobalElements.CheckedChanged
        btnChooseGlobalElements.Enabled = chkEnableGlobalElements.Checked
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim p As frmMain = Owner
        Dim prefs As New Preferences

        prefs.EnableGlobalElements = chkEnableGlobalElements.Checked
        prefs.GlobalElementsFilename = txtGlobalElementsFilename.Text

        prefs.CheckUpdates = chkCheckUpdates.Checked
        prefs.CheckUpdatesUseProxy = chkCheckUpdatesUseProxy.Checked

        prefs.Save()

        ' The owner gets the new object only after it has been saved; the old object is replaced,
        ' not modified.
        p.Preferences = prefs

        Close()
    End Sub
End Class

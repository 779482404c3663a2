Imports System.IO
Imports JadeEdit

Public Class StartTests

    <Fact>
    Public Sub MainWindowKeepsPreferencesInJadeEditCfg()
        ' The fresh working folder has no JadeEdit.cfg, so showing the window creates one with
        ' defaults, CheckUpdates off.
        ScratchFolder()
        Dim main As New frmMain
        main.Show()
        Assert.True(main.IsMdiContainer)
        Assert.True(File.Exists("JadeEdit.cfg"))
        Assert.False(main.Preferences.CheckUpdates)

        Dim dialog As New frmPreferences With {.Owner = main}
        dialog.Populate()
        dialog.Show()
        dialog.chkCheckUpdatesUseProxy.Checked = True
        dialog.btnOK.PerformClick()
        Assert.True(main.Preferences.CheckUpdatesUseProxy)

        Dim restarted As New frmMain
        restarted.Show()
        ' A second window reads the file the OK button wrote, so the proxy setting persists across
        ' starts.
        Assert.True(restarted.Preferences.CheckUpdatesUseProxy)
        restarted.Close()
        main.Close()
    End Sub
End Class

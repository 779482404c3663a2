Imports JadeEdit

Public Class FormTests

    <Fact>
    Public Sub EveryFormOpens()
        Dim forms As Form() = {New frmAIPolicy, New frmAccount, New frmContest, New frmElement, New frmException, New frmGShop, New frmNPCGen, New frmPath, New frmTask}
        For Each f As Form In forms
            f.Show()
            Application.DoEvents()
            f.Dispose()
        Next
    End Sub
End Class

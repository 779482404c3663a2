Imports JadeEdit

Public Class FormTests

    <Fact>
    Public Sub EveryFormOpens()
        Dim forms As Form() = {New frmAIPolicy, New frmAccount, New frmContest, New frmElement, New frmException, New frmGShop, New frmNPCGen, New frmPath, New frmTask}
        For Each f As Form In forms
            f.Show()
            ' DoEvents runs each form's queued messages before Dispose, so errors raised while
            ' showing come out in the test.
            Application.DoEvents()
            f.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub ErrorDialogShowsItsWholeSentence()
        Using dialog As New frmException
            dialog.Show()
            ' Label1's right edge must lie within the client width, so the sentence it holds is
            ' not cut off.
            Assert.InRange(dialog.Label1.Right, 0, dialog.ClientSize.Width)
        End Using
    End Sub
End Class

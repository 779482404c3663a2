''' <summary>
''' Shows a coin amount as gold, silver and copper text boxes; Coin joins them into one copper total
''' or splits a total across them, and each box's TextChanged handler clamps its own value.
''' </summary>
Public Class MoneyControl

    Public Property Coin() As Integer
        Get
            ' One gold is 10000 copper and one silver 100; an empty box counts 0. The sum is
            ' converted back to Integer on return.
            Return Val(txtG.Text) * 10000 + Val(txtS.Text) * 100 + Val(txtC.Text)
        End Get
        Set(ByVal value As Integer)
            ' For 1234567 this gives gold 123, silver 45 and copper 67; each box assignment raises
            ' that box's TextChanged handler.
            Dim newGold As Integer = Math.Floor(value / 10000)
            Dim newSilver As Integer = Math.Floor((value - (newGold * 10000)) / 100)
            Dim newCopper As Integer = Math.Floor(value - (newGold * 10000) - (newSilver * 100))
            txtG.Text = newGold
            txtS.Text = newSilver
            txtC.Text = newCopper
        End Set
    End Property

    Public Sub Clear()
        txtG.Text = 0
        txtS.Text = 0
        txtC.Text = 0
    End Sub

    Private Sub txtG_TextChanged(sender As Object, e As EventArgs) Handles txtG.TextChanged
        If Val(txtG.Text) > 200000 Then txtG.Text = 200000
        If Val(txtG.Text) < 0 Then txtG.Text = 0
    End Sub

    Private Sub txtS_TextChanged(sender As Object, e As EventArgs) Handles txtS.TextChanged
        If Val(txtG.Text) = 200000 And Val(txtS.Text) > 0 Then txtS.Text = 0
        If Val(txtS.Text) > 99 Then txtS.Text = 99
        If Val(txtS.Text) < 0 Then txtS.Text = 0
    End Sub

    Private Sub txtC_TextChanged(sender As Object, e As EventArgs) Handles txtC.TextChanged
        ' And binds tighter than Or, so copper resets when it is negative, or when it is positive
        ' while gold reads 200000.
        If Val(txtG.Text) = 200000 And Val(txtC.Text) > 0 Or Val(txtC.Text) < 0 Then txtC.Text = 0
        If Val(txtC.Text) > 99 Then txtC.Text = 99
    End Sub
End Class

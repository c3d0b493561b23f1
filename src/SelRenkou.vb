Public Class SelRenkou

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Then Beep() : Exit Sub
        Haba = Val(TextBox1.Text)
        Meigara.Choose(Me, 20, "練行足", "（終値）")
        ' DrwRenkou builds its own title around TIT.
        TIT = Tit1
    End Sub

End Class

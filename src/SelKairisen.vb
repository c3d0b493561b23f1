Public Class SelKairisen

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Or Val(TextBox2.Text) <= 0 Then Beep() : Exit Sub
        SMOV = Val(TextBox1.Text)
        LMOV = Val(TextBox2.Text)
        Meigara.Choose(Me, 3, "移動平均乖離率", "（" & SMOV & "日，" & LMOV & "日）")
    End Sub

End Class

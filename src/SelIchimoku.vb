Public Class SelIchimoku

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Or Val(TextBox2.Text) <= 0 Or Val(TextBox3.Text) <= 0 Then Beep() : Exit Sub
        Ntnk = Val(TextBox1.Text)
        Nkjn = Val(TextBox2.Text)
        Nsp2 = Val(TextBox3.Text)
        Meigara.Choose(Me, 7, "一目均衡表", "（" & Ntnk & "日，" & Nkjn & "日，" & Nsp2 & "日）")
    End Sub

End Class

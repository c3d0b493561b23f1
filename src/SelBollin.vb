Public Class SelBollin

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Or Val(TextBox2.Text) <= 0 Then Beep() : Exit Sub
        Nmav = Val(TextBox1.Text)
        Haba = Val(TextBox2.Text)
        Meigara.Choose(Me, 1, "ボリンジャーバンド", "（" & Nmav & "日，±" & Haba & "σ）")
    End Sub

End Class

Public Class SelStochastics

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Or Val(TextBox2.Text) <= 0 Or Val(TextBox3.Text) <= 0 Then Beep() : Exit Sub
        Npck = Val(TextBox1.Text)
        Npcd = Val(TextBox2.Text)
        Nsd = Val(TextBox3.Text)
        Meigara.Choose(Me, 9, "ストキャスティクス", "（％Ｋ" & Npck & "日，％Ｄ" & Npcd & "日，ＳＤ" & Nsd & "日）")
    End Sub

End Class

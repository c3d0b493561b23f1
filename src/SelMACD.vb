Public Class SelMACD

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Or Val(TextBox2.Text) <= 0 Or Val(TextBox3.Text) <= 0 Then Beep() : Exit Sub
        Nmv1 = Val(TextBox1.Text)
        Nmv2 = Val(TextBox2.Text)
        Nsig = Val(TextBox3.Text)
        Meigara.Choose(Me, 4, "ＭＡＣＤ", "（" & Nmv1 & "日，" & Nmv2 & "日，シグナル" & Nsig & "日）")
    End Sub

End Class

Public Class SelIchimoku

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Or Val(TextBox2.Text) <= 0 Or Val(TextBox3.Text) <= 0 Then Beep() : Exit Sub
        Ntnk = Val(TextBox1.Text)
        Nkjn = Val(TextBox2.Text)
        Nsp2 = Val(TextBox3.Text)
        Nsel = 7
        Tit0 = "一目均衡表"
        Tit1 = "（" & Ntnk & "日，" & Nkjn & "日，" & Nsp2 & "日）"
        TIT = Tit0 & Tit1
        Dim frm As New Meigara
        frm.Show()
        Me.Close()
    End Sub

End Class

Public Class SelSpwave

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Or Val(TextBox2.Text) <= 0 Or Val(TextBox3.Text) <= 0 Then Beep() : Exit Sub
        SMOV = Val(TextBox1.Text)
        LMOV = Val(TextBox2.Text)
        Rtnt = Val(TextBox3.Text)
        Meigara.Choose(Me, 6, "ＳＰ波", "（" & SMOV & "日，" & LMOV & "日，転換" & Rtnt & "％）")
    End Sub

End Class

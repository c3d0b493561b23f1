Public Class SelRnkCorInd

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Or Val(TextBox2.Text) <= 0 Then Beep() : Exit Sub
        Ncr0 = Val(TextBox1.Text)
        Ncor = Val(TextBox2.Text)
        Meigara.Choose(Me, 17, "順位相関指数（ＲＣＩ）", "（" & Ncr0 & "日，" & Ncor & "日）")
    End Sub

End Class

Public Class SelShinohara

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Then Beep() : Exit Sub
        Nshi = Val(TextBox1.Text)
        Meigara.Choose(Me, 18, "篠原レシオ", "（" & Nshi & "日）")
    End Sub

End Class

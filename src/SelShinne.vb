Public Class SelShinne

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Then Beep() : Exit Sub
        Nuki = Val(TextBox1.Text)
        Meigara.Choose(Me, 21, "新値足", "（" & Nuki & "本抜き）")
    End Sub

End Class

Public Class SelRateChange

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Then Beep() : Exit Sub
        Nroc = Val(TextBox1.Text)
        Meigara.Choose(Me, 15, "変化率（ＲＯＣ）", "（" & Nroc & "日）")
    End Sub

End Class

Public Class SelEnvelope

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Or Val(TextBox2.Text) <= 0 Or Val(TextBox3.Text) <= 0 Then Beep() : Exit Sub
        ' The outer band must lie outside the inner one.
        If Val(TextBox3.Text) < Val(TextBox2.Text) Then Beep() : Exit Sub
        Nmav = Val(TextBox1.Text)
        Hab1 = Val(TextBox2.Text)
        Hab2 = Val(TextBox3.Text)
        Meigara.Choose(Me, 2, "エンベロープ", "（" & Nmav & "日，±" & Hab1 & "％，±" & Hab2 & "％）")
    End Sub

End Class

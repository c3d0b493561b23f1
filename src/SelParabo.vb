Public Class SelParabo

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Or Val(TextBox2.Text) <= 0 Then Beep() : Exit Sub
        Af0 = Val(TextBox1.Text)
        Afmx = Val(TextBox2.Text)
        Meigara.Choose(Me, 12, "パラボリック", "（ＡＦ" & Af0 & "，最大" & Afmx & "）")
    End Sub

End Class

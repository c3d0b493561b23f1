Public Class SelParabo

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Or Val(TextBox2.Text) <= 0 Then Beep() : Exit Sub
        Af0 = Val(TextBox1.Text)
        Afmx = Val(TextBox2.Text)
        Nsel = 12
        Tit0 = "パラボリック"
        Tit1 = "（ＡＦ" & Af0 & "，最大" & Afmx & "）"
        TIT = Tit0 & Tit1
        Dim frm As New Meigara
        frm.Show()
        Me.Close()
    End Sub

End Class

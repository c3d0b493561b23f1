Public Class SelKagiasi

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Then Beep() : Exit Sub
        Hab1 = Val(TextBox1.Text)
        Nsel = 22
        Tit0 = "カギ足"
        Tit1 = "（" & Hab1 & "円）"
        TIT = Tit0 & Tit1
        Dim frm As New Meigara
        frm.Show()
        Me.Close()
    End Sub

End Class

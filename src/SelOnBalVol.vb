Public Class SelOnBalVol

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Nsel = 11
        Tit0 = "ＯＢＶ"
        Tit1 = ""
        TIT = Tit0 & Tit1
        Dim frm As New Meigara
        frm.Show()
        Me.Close()
    End Sub

End Class

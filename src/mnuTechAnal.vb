Public Class mnuTechAnal

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frm As New SelBollin : frm.Show()
    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        ' End stops the whole application, as the charts' own end buttons do.
        Beep() : End
    End Sub

End Class

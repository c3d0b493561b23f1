''' <summary>
''' Sends chart 11 straight to Meigara.Choose; there is no box to check.
''' </summary>
Public Class SelOnBalVol

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Meigara.Choose(Me, 11, "ＯＢＶ", "")
    End Sub

End Class

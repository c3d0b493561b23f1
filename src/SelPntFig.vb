Public Class SelPntFig

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A box that is not a positive number leaves nothing to draw: beep and stay open.
        If Val(TextBox1.Text) <= 0 Or Val(TextBox2.Text) <= 0 Then Beep() : Exit Sub
        Haba = Val(TextBox1.Text)
        Nten = Val(TextBox2.Text)
        Nsel = 19
        Tit0 = "ポイント＆フィギュア"
        Tit1 = "（枠" & Haba & "円，" & Nten & "枠転換）"
        ' TestType chooses the pattern, builds TIT and opens Meigara.
        Dim frm As New TestType
        frm.Show()
        Me.Close()
    End Sub

End Class

''' <summary>
''' Main menu of the charts: each of Button1 to Button22 creates a new parameter dialog and shows
''' it, and Button23 ends the program. A button's number is the chart number its dialog hands to
''' Meigara.Choose, and SelPntFig sets Nsel to 19 instead, so a new chart needs a button, a dialog
''' and that number kept in step. The menu keeps no state of its own. The dialogs pass their
''' settings on through fields that they set before Meigara opens.
''' </summary>
Public Class mnuTechAnal

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Show returns at once, so the menu stays usable and each click opens one more dialog of
        ' the same kind.
        Dim frm As New SelBollin : frm.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim frm As New SelEnvelope : frm.Show()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' SelKairisen and SelSpwave (Button6) both write SMOV and LMOV, so whichever dialog is
        ' confirmed last sets both values.
        Dim frm As New SelKairisen : frm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim frm As New SelMACD : frm.Show()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim frm As New SelDirMov : frm.Show()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim frm As New SelSpwave : frm.Show()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim frm As New SelIchimoku : frm.Show()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim frm As New SelMomentum : frm.Show()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim frm As New SelStochastics : frm.Show()
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' SelVolRatio writes the same Nrsi as SelRelStrInd (Button16), so the value from the later
        ' confirmed dialog stands.
        Dim frm As New SelVolRatio : frm.Show()
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' SelOnBalVol asks for nothing and goes to Meigara as soon as its button is clicked.
        Dim frm As New SelOnBalVol : frm.Show()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim frm As New SelParabo : frm.Show()
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim frm As New SelPcROscil : frm.Show()
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Dim frm As New SelPsycol : frm.Show()
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim frm As New SelRateChange : frm.Show()
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Dim frm As New SelRelStrInd : frm.Show()
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Dim frm As New SelRnkCorInd : frm.Show()
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Dim frm As New SelShinohara : frm.Show()
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        ' SelPntFig goes through TestType to pick a pattern before Meigara opens.
        Dim frm As New SelPntFig : frm.Show()
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        ' SelRenkou copies Tit1 into TIT after Meigara.Choose returns.
        Dim frm As New SelRenkou : frm.Show()
    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Dim frm As New SelShinne : frm.Show()
    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Dim frm As New SelKagiasi : frm.Show()
    End Sub

    ''' <summary>
    ''' No question is asked first: the beep is the only sign before every open chart and dialog
    ''' goes away.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        ' End stops the whole application, as the charts' own end buttons do.
        Beep() : End
    End Sub

End Class

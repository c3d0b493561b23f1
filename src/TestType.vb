' Sizes the form to the primary screen and centres a box of B5size dimensions in it, then centres
' a fixed 380 by 400 panel inside that box. Those positions are stored in PBsize first and then
' read back to place the buttons, labels and radio-button group. Button1 turns the checked radio
' button into the number Ntyp and a caption, builds TIT, and opens Meigara. Button3 and Button4
' open other forms, and Button2 ends the program.
Imports System.Drawing.Pens
Public Class TestType
    ''' <summary>
    ''' Label geometry is computed in the Load handler and used only to place Label1 and Label2.
    ''' </summary>
    Dim Lbl1lft As Integer
    Dim Lbl1wid As Integer
    Dim Lbl1top As Integer
    Dim Lbl1hgt As Integer

    Dim Lbl2lft As Integer
    Dim Lbl2wid As Integer
    Dim Lbl2top As Integer
    Dim Lbl2hgt As Integer

    Private Sub TestType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '******************************************************
        '  ウィンドウの位置やサイズに関する設定
        '******************************************************
        '   Windowの位置とサイズの自動設定
        Left = Screen.PrimaryScreen.Bounds.Left
        ' The form takes the full primary-screen bounds, so every centring step below is relative
        ' to the screen size.
        Width = Screen.PrimaryScreen.Bounds.Width
        Top = Screen.PrimaryScreen.Bounds.Top
        Height = Screen.PrimaryScreen.Bounds.Height

        ' The window title joins Tempor.Tit0, a fixed caption and Tempor.Tit1.
        Text = Tempor.Tit0 & "指標検出型の指定：" & Tempor.Tit1

        Beep()
        '******************************************************
        '   PictureBoxの位置と大きさに関する設定
        '******************************************************
        '   ＰＢ１の設定
        PBsize.PB1lft = (Width - B5size.Z5wid) / 2                        '   25㎜BOXの左上隅ｘ座標
        PBsize.PB1wid = B5size.Z5wid
        PBsize.PB1top = (Height - B5size.Z5hgt) / 2                       '   25㎜BOXの左上隅ｙ座標
        PBsize.PB1hgt = B5size.Z5hgt
        PictureBox1.Left = PBsize.PB1lft
        PictureBox1.Top = PBsize.PB1top
        PictureBox1.Width = PBsize.PB1wid
        PictureBox1.Height = PBsize.PB1hgt
        '   ＰＢ２の設定
        PBsize.PB2wid = 380
        ' PB2 is centred inside PB1. With PB1lft 460 and PB1wid 1000, PB2lft is 460 + 620 \ 2 =
        ' 770.
        PBsize.PB2lft = PBsize.PB1lft + (PBsize.PB1wid - PBsize.PB2wid) \ 2
        PBsize.PB2hgt = 400
        PBsize.PB2top = PBsize.PB1top + (PBsize.PB1hgt - PBsize.PB2hgt) \ 2
        PictureBox2.Left = PBsize.PB2lft
        PictureBox2.Top = PBsize.PB2top
        PictureBox2.Width = PBsize.PB2wid
        PictureBox2.Height = PBsize.PB2hgt

        '   PB1の中央のx座標
        PBsize.Xcnt = Width \ 2

        '*****************************************************************
        '    ボタンの位置設定
        '******************************************************
        Button1.Width = 180 : Button1.Height = 30
        Button2.Width = 180 : Button2.Height = 30
        Button3.Width = 180 : Button3.Height = 30
        Button4.Width = 180 : Button4.Height = 30

        ' All four buttons sit on one row, 50 px above PB1's bottom edge. The offsets -390, -190,
        ' +10 and +210 with a width of 180 leave 20 px gaps, so the order from left to right is
        ' Button2, Button3, Button4, Button1.
        Button1.Top = PBsize.PB1top + PBsize.PB1hgt - 50
        Button1.Left = PBsize.Xcnt + 210
        Button2.Top = PBsize.PB1top + PBsize.PB1hgt - 50
        Button2.Left = PBsize.Xcnt - 390
        Button3.Top = PBsize.PB1top + PBsize.PB1hgt - 50
        Button3.Left = PBsize.Xcnt - 190
        Button4.Top = PBsize.PB1top + PBsize.PB1hgt - 50
        Button4.Left = PBsize.Xcnt + 10
        '*************************************************************
        '   pictureBox2内の設定
        '******************************************************
        Lbl1wid = 156 : Lbl1lft = PBsize.PB2lft + ((PBsize.PB2wid - Lbl1wid) \ 2) : Lbl1hgt = 20 : Lbl1top = PBsize.PB2top + 30
        Lbl2wid = 218 : Lbl2lft = PBsize.PB2lft + ((PBsize.PB2wid - Lbl2wid) \ 2) : Lbl2hgt = 12 : Lbl2top = PBsize.PB2top + 60

        Label1.Left = Lbl1lft
        Label1.Width = Lbl1wid
        Label1.Top = Lbl1top
        Label1.Height = Lbl1hgt
        Label2.Left = Lbl2lft
        Label2.Width = Lbl2wid
        Label2.Top = Lbl2top
        Label2.Height = Lbl2hgt

        ' A 20 px inset on both sides fills PB2's 380 width exactly (20 + 340 + 20). Top 80 plus
        ' height 290 ends 30 px above PB2's bottom.
        GroupBox1.Left = PBsize.PB2lft + 20
        GroupBox1.Width = 340
        GroupBox1.Top = PBsize.PB2top + 80
        GroupBox1.Height = 290

        Lbl1wid = 156 : Lbl1lft = PBsize.PB2lft + ((PBsize.PB2wid - Lbl1wid) \ 2) : Lbl1hgt = 20 : Lbl1top = PBsize.PB2top + 30
        Lbl2wid = 218 : Lbl2lft = PBsize.PB2lft + ((PBsize.PB2wid - Lbl2wid) \ 2) : Lbl2hgt = 12 : Lbl2top = PBsize.PB2top + 60

        Label1.Left = Lbl1lft
        Label1.Width = Lbl1wid
        Label1.Top = Lbl1top
        Label1.Height = Lbl1hgt
        Label2.Left = Lbl2lft
        Label2.Width = Lbl2wid
        Label2.Top = Lbl2top
        Label2.Height = Lbl2hgt
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each If runs on its own, so a later checked button would overwrite an earlier one. If
        ' none is checked, Ntyp and ss keep whatever values they held before.
        If RadioButton1.Checked Then Ntyp = 1 : ss = "1.ダブルトップ・ボトム型"
        If RadioButton2.Checked Then Ntyp = 2 : ss = "2.強気・弱気信号型"
        If RadioButton3.Checked Then Ntyp = 3 : ss = "3.強気・弱気の三角保合い型"
        If RadioButton4.Checked Then Ntyp = 4 : ss = "4.トリプルトップ・ボトム型"
        If RadioButton5.Checked Then Ntyp = 5 : ss = "5. 混合型"
        If RadioButton6.Checked Then Ntyp = 6 : ss = "6.変形トリプルトップ・ボトム型"
        If RadioButton7.Checked Then Ntyp = 7 : ss = "7.幅の広いトリプルトップ・ボトム型"
        If RadioButton8.Checked Then Ntyp = 8 : ss = "8.末広がり型"
        If RadioButton9.Checked Then Ntyp = 9 : ss = "9.強気・弱気カタパルト型"
        If RadioButton10.Checked Then Ntyp = 10 : ss = "10.逆転上昇・下降型"

        ' The composed title carries the chosen indicator type on to the next form.
        TIT = Tit0 & Tit1 & "，指標：" & ss

        ' The form is shown modelessly, so this selection form stays open behind it.
        Dim frm As New Meigara

        frm.Show()
    End Sub

    ''' <summary>
    ''' End stops the whole program at once, without the usual form-closing events.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim frm As New mnuTechAnal

        frm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim frm As New SelPntFig

        frm.Show()
    End Sub
End Class

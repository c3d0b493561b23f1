''' <summary>
''' Draws a full-screen stock chart with three stacked panels: candlesticks on top, and VR and RSI
''' line graphs below, over a window of KabDim.Ndsp bars that ends at KabDim.Ken. Load lays out the
''' controls around a centred picture area and sets the window. MyGraph runs on every Paint, and the
''' scroll handler also calls it. MyGraph first has EachCalculation find each series' range and
''' round it with SCALE4. Then DrawEachGraph maps data to pixels through the shared DrwGra fields,
''' using WSCOEF followed by WLDSCR. Each panel's bottom edge, DrwGra.Ys0, becomes the next panel's
''' top, so the panels must be drawn in order. MouseMove turns the pointer's x position into a bar
''' index and DISP_KAB writes that bar's values into the text boxes.
''' </summary>
Public Class DrwVolRatio

    ''' <summary>
    ''' Total pixel height shared by the three panels, which split it in the ratio Yrat:Zrat:Wrat.
    ''' </summary>
    Dim Ylen As Integer
    ''' <summary>
    ''' Holds the vertical panel captions, one row per panel and one character per column, drawn one
    ''' under another by GraNam.
    ''' </summary>
    Dim Ltr(3, 5) As String
    Dim Ltr1 As String


    ''' <summary>
    ''' Runs once before any scroll or mouse event. It fills PBsize and sets KabDim.Kst/Ken, which
    ''' every later drawing and hit-test step reads.
    ''' </summary>
    Private Sub DrwVolRatio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'フォームの位置とサイズを画面と同じに
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        'フォームのタイトル
        Me.Text = Tempor.TIT
        'ビープ音
        Beep()
        'PictureBox1の位置とサイズ
        PBsize.PB1lft = (Me.Width - B5size.Z5wid) / 2
        PBsize.PB1wid = B5size.Z5wid
        PBsize.PB1top = (Me.Height - B5size.Z5hgt) / 2
        PBsize.PB1hgt = B5size.Z5hgt
        ' Integer half-width of the form; the four buttons are placed relative to this centre
        ' line.
        PBsize.Xcnt = Me.Width \ 2
        '
        '####################################################################################
        Button1.Width = 180
        Button1.Height = 30
        Button2.Width = 180
        Button2.Height = 30
        Button3.Width = 180
        Button3.Height = 30
        Button4.Width = 180
        Button4.Height = 30
        '
        Button1.Top = PBsize.PB1top + PBsize.PB1hgt - 50
        Button1.Left = PBsize.Xcnt + 210
        Button2.Top = PBsize.PB1top + PBsize.PB1hgt - 50
        Button2.Left = PBsize.Xcnt - 390
        Button3.Top = PBsize.PB1top + PBsize.PB1hgt - 50
        Button3.Left = PBsize.Xcnt - 190
        Button4.Top = PBsize.PB1top + PBsize.PB1hgt - 50
        Button4.Left = PBsize.Xcnt + 10
        '
        'PictureBox2の位置とサイズ
        PBsize.PB2wid = 755
        ' The 755×450 plot frame is centred inside PB1, then shifted 55 right and 50 up to leave
        ' room for axis labels on the left and date labels below.
        PBsize.PB2lft = PBsize.PB1lft + (PBsize.PB1wid - PBsize.PB2wid) \ 2 + 55
        PBsize.PB2hgt = 450
        PBsize.PB2top = PBsize.PB1top + (PBsize.PB1hgt - PBsize.PB2hgt) \ 2 - 50
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        '
        TextBox1.Width = 65
        TextBox1.Height = 10
        TextBox2.Width = 50
        TextBox2.Height = 10
        TextBox3.Width = 50
        TextBox3.Height = 10
        TextBox4.Width = 50
        TextBox4.Height = 10
        TextBox5.Width = 50
        TextBox5.Height = 10
        TextBox6.Width = 50
        TextBox6.Height = 10
        TextBox7.Width = 50
        TextBox7.Height = 10
        TextBox8.Width = 50
        TextBox8.Height = 10
        TextBox9.Width = 50
        TextBox9.Height = 10
        '
        '###################１行目###############################################
        TextBox1.Top = PBsize.PB1top
        TextBox1.Left = PBsize.PB1lft + 175
        TextBox2.Top = PBsize.PB1top
        TextBox2.Left = PBsize.PB1lft + 280
        TextBox3.Top = PBsize.PB1top
        TextBox3.Left = PBsize.PB1lft + 375
        TextBox4.Top = PBsize.PB1top
        TextBox4.Left = PBsize.PB1lft + 470
        TextBox5.Top = PBsize.PB1top
        TextBox5.Left = PBsize.PB1lft + 565
        TextBox6.Top = PBsize.PB1top
        TextBox6.Left = PBsize.PB1lft + 675
        TextBox7.Top = PBsize.PB1top
        TextBox7.Left = PBsize.PB1lft + 805

        '#################３行目################################################################
        TextBox8.Top = PBsize.PB1top + 20
        TextBox8.Left = PBsize.PB1lft + 280
        TextBox9.Top = PBsize.PB1top + 20
        TextBox9.Left = PBsize.PB1lft + 375

        ' Each label sits 5 pixels below the top of its row and about 30 pixels left of its box.
        Label1.Top = PBsize.PB1top + 5
        Label1.Left = PBsize.PB1lft + 140
        Label2.Top = PBsize.PB1top + 5
        Label2.Left = PBsize.PB1lft + 250
        Label3.Top = PBsize.PB1top + 5
        Label3.Left = PBsize.PB1lft + 345
        Label4.Top = PBsize.PB1top + 5
        Label4.Left = PBsize.PB1lft + 440
        Label5.Top = PBsize.PB1top + 5
        Label5.Left = PBsize.PB1lft + 535
        Label6.Top = PBsize.PB1top + 5
        Label6.Left = PBsize.PB1lft + 630
        Label7.Top = PBsize.PB1top + 5
        Label7.Left = PBsize.PB1lft + 740

        '
        Label8.Top = PBsize.PB1top + 25
        Label8.Left = PBsize.PB1lft + 250
        Label9.Top = PBsize.PB1top + 25
        Label9.Left = PBsize.PB1lft + 345
        '
        Label12.Top = PBsize.PB1top + 3
        Label12.Left = PBsize.PB1lft
        ' Str puts a leading space before a non-negative code, which also works as the separator
        ' before the name.
        Label12.Text = Str(MeiLst.Cod) & " " & MeiLst.Mei
        '
        HScrollBar1.Left = PBsize.PB1lft + 85
        HScrollBar1.Width = PBsize.PB2wid
        HScrollBar1.Top = PBsize.PB1top + 540
        '
        'グラフのための準備
        Ylen = 440
        '
        '各グラフの窓：高さの比
        NumGra.Yrat = 3           'K の動く範囲
        NumGra.Zrat = 1           'VR の動く範囲
        NumGra.Wrat = 1           'RSI の動く範囲 
        ' Trat = 5, so Yunt = 440 \ 5 = 88. The candlestick panel gets 3×88 = 264 pixels, and the
        ' VR and RSI panels get 88 each.
        NumGra.Trat = NumGra.Yrat + NumGra.Zrat + NumGra.Wrat
        '
        NumGra.Yunt = Ylen \ NumGra.Trat
        '
        'グラフへの表示範囲：１画面幅に表示するバーの数
        KabDim.Ndsp = 150
        '
        'グラフへの表示範囲：表示データの終わり
        KabDim.Ken = KabDim.Nkab
        '
        'グラフへの表示範囲：表示データの初め
        KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1
        '    
        'スクロール・バーの設定
        HScrollBar1.Maximum = KabDim.Nkab + 19
        HScrollBar1.Minimum = KabDim.Ndsp

        HScrollBar1.LargeChange = 20
        HScrollBar1.SmallChange = 2
        ' Matches the thumb to the Ken set above, so the first scroll continues from the newest
        ' bar.
        HScrollBar1.Value = KabDim.Nkab
        '
        'グラフの描画
        MyGraph()
        '
    End Sub


    ''' <summary>
    ''' Paint handler as well as the first draw. It recomputes scales, redraws everything, then
    ''' shows the window's last bar by setting Tempor.n before DISP_KAB.
    ''' </summary>
    Public Sub MyGraph() Handles MyBase.Paint
        '
        EachCalculation()
        '計算結果をもとにグラフを描く
        DrawEachGraph()
        '最後の株情報を表示
        Tempor.n = KabDim.Ken
        DISP_KAB()
        '
    End Sub

    ''' <summary>
    ''' Each Mnx routine leaves the raw range in the shared DrwAxe.Min/Max. SCALE4 rounds that range
    ''' and sets Ntv and Fxp, and the results are copied out at once into the Y (candles), Z (VR) or
    ''' W (RSI) fields, before the next series overwrites them.
    ''' </summary>
    Private Sub EachCalculation()
        '
        'Ｋ値
        MnxKab()
        'DrwAxe.Ymin, DrwAxe.Ymax
        SCALE4()
        DrwAxe.Ymin = DrwAxe.Min
        DrwAxe.Ymax = DrwAxe.Max
        DrwAxe.Yntv = DrwAxe.Ntv
        DrwAxe.Yfxp = DrwAxe.Fxp
        'ＶＲ
        '
        MnxVR()
        'DrwAxe.Zmin, DrwAxe.Zmax
        SCALE4()
        DrwAxe.Zmin = DrwAxe.Min
        DrwAxe.Zmax = DrwAxe.Max
        DrwAxe.Zntv = DrwAxe.Ntv
        DrwAxe.Zfxp = DrwAxe.Fxp
        'ＲＳＩ
        MnxRSI()
        'DrwAxe.Wmin, DrwAxe.Wmax
        SCALE4()
        DrwAxe.Wmin = DrwAxe.Min
        DrwAxe.Wmax = DrwAxe.Max
        DrwAxe.Wntv = DrwAxe.Ntv
        DrwAxe.Wfxp = DrwAxe.Fxp
        '
    End Sub

    Private Sub MnxKab()
        '
        DrwAxe.Min = 10 ^ 9
        DrwAxe.Max = -DrwAxe.Min
        '
        For Tempor.i = KabDim.Kst To KabDim.Ken
            If DrwAxe.Min > KabDim.Lo(Tempor.i) Then DrwAxe.Min = KabDim.Lo(Tempor.i)
            If DrwAxe.Max < KabDim.Hi(Tempor.i) Then DrwAxe.Max = KabDim.Hi(Tempor.i)
        Next
        '
    End Sub

    Private Sub MnxVR()
        '
        DrwAxe.Min = 10 ^ 9
        DrwAxe.Max = -DrwAxe.Min
        '
        For Tempor.i = KabDim.Kst To KabDim.Ken
            ' Entries equal to −9999 are left out of the range. If every entry in the window is
            ' −9999, Min and Max stay at ±10^9.
            If Tempor.VR(Tempor.i) <> -9999 Then
                Tempor.ii = Tempor.VR(Tempor.i)
                If DrwAxe.Min > Tempor.VR(Tempor.i) Then DrwAxe.Min = Tempor.VR(Tempor.i)
                If DrwAxe.Max < Tempor.VR(Tempor.i) Then DrwAxe.Max = Tempor.VR(Tempor.i)
            End If
        Next
        '
    End Sub

    Public Sub MnxRSI()
        '
        DrwAxe.Min = 10 ^ 9
        DrwAxe.Max = -10 ^ 9
        For Tempor.i = KabDim.Kst To KabDim.Ken
            ' Same range search as MnxVR but over RSI, again skipping −9999 entries.
            If Tempor.RSI(Tempor.i) <> -9999 Then
                If DrwAxe.Min > Tempor.RSI(Tempor.i) Then DrwAxe.Min = Tempor.RSI(Tempor.i)
                If DrwAxe.Max < Tempor.RSI(Tempor.i) Then DrwAxe.Max = Tempor.RSI(Tempor.i)
            End If
        Next
        '
    End Sub

    Public Sub SCALE4()
        '指定された連続数値軸を目盛り線として4等分してとり、
        '目盛間隔と最小目盛位置及び最大目盛位置を設定する
        '
        'スケールの目盛間隔 DrwAxe.Ntvを求める
        'DrwAxe.Min の小数点第１位
        Tempor.t = (DrwAxe.Max - DrwAxe.Min) / (4 * 5)
        DrwAxe.TIC = 10 ^ Int(Math.Log(Tempor.t) / Math.Log(10))
        Tempor.t = Tempor.t / DrwAxe.TIC
        ' The scaled t is 1.125 in the example, so TIC stays 10. Mantissas of 2 or more become
        ' 2×TIC and 5 or more become 5×TIC, giving steps of 1, 2 or 5 times a power of ten.
        If Tempor.t >= 5 Then
            DrwAxe.TIC = 5 * DrwAxe.TIC
        ElseIf Tempor.t >= 2 Then
            DrwAxe.TIC = 2 * DrwAxe.TIC
        End If
        ' Gridline spacing is five ticks, so 50 in the example, which yields about four intervals
        ' across the range.
        DrwAxe.Ntv = 5 * DrwAxe.TIC
        '
        'DrwAxe.Ntv の小数点以下位置を求める
        DrwAxe.Fxp = 0
        ' Counts the decimal places Ntv needs: 50 gives 0, 0.5 gives 1 and 0.02 gives 2. FxdPnt
        ' later uses this count to label the gridlines.
        Do Until Math.Abs(Int(DrwAxe.Ntv * 10 ^ DrwAxe.Fxp + 0.5) - DrwAxe.Ntv * 10 ^ DrwAxe.Fxp) < 0.0001
            DrwAxe.Fxp = DrwAxe.Fxp + 1
        Loop
        '
        'DrwAxe.Ntv の倍数の+や-に拡張
        '
        DrwAxe.Min = DrwAxe.Ntv * Int(DrwAxe.Min / DrwAxe.Ntv)
        ' Adding 0.9999 before Int rounds up, while exact multiples stay put: 1037 becomes 50 ×
        ' Int(21.73) = 1050.
        DrwAxe.Max = DrwAxe.Ntv * Int(DrwAxe.Max / DrwAxe.Ntv + 0.9999)
        '
    End Sub

    ''' <summary>
    ''' The order is required. GraWhole sets the frame that XaxSec reads, GraRosoku leaves
    ''' DrwGra.Ys0 at the candle panel's bottom for GraVR, and GraVR leaves it at its own bottom for
    ''' GraRSI.
    ''' </summary>
    Public Sub DrawEachGraph()
        '
        'グラフ関係の文字の描画
        GraNam()
        '
        'グラフの座標軸枠の設定
        GraWhole()
        'x軸の目盛の設定
        XaxSec()
        'ローソクの描画
        GraRosoku()
        'ＶＲの描画
        GraVR()
        'ＲＳＩの描画
        GraRSI()
        '
    End Sub

    Public Sub GraNam()
        '
        'グラフ関係の文字の描画
        Dim dc As Graphics = Me.CreateGraphics
        '
        '######################################################################
        Ltr(0, 0) = "株"
        Ltr(0, 1) = "価"
        Ltr(1, 0) = "Ｖ"
        Ltr(1, 1) = "Ｒ"
        Ltr(2, 0) = "Ｒ"
        Ltr(2, 1) = "Ｓ"
        Ltr(2, 2) = "Ｉ"


        '##############描画部###############
        Tempor.x1 = PBsize.PB2lft  'クライアントのx座標（x0）
        Tempor.x2 = PBsize.PB2lft + PBsize.PB2wid

        '######################################################################
        'Ｋ
        For Tempor.i = 0 To 1
            ' Caption characters go one under another at the left edge of the picture area: 150
            ' pixels apart for the price caption, 40 for VR and 30 for RSI.
            dc.DrawString(Ltr(0, Tempor.i), DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 20, PBsize.PB1top + 90 + Tempor.i * 150)
        Next


        'ＶＲ
        For Tempor.i = 0 To 1
            dc.DrawString(Ltr(1, Tempor.i), DrwPen.FntB09, DrwPen.BrGrn, PBsize.PB1lft + 20, PBsize.PB1top + 330 + Tempor.i * 40)
        Next

        'ＲＳＩ
        For Tempor.i = 0 To 2
            dc.DrawString(Ltr(2, Tempor.i), DrwPen.FntB09, DrwPen.BrRed, PBsize.PB1lft + 20, PBsize.PB1top + 405 + Tempor.i * 30)
        Next

        '年月日
        '
        dc.DrawString("立　会　年　月　日", DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 430, PBsize.PB1top + 520)

    End Sub

    ''' <summary>
    ''' Ax1 and Awid hold the frame width, not its right edge. Ay0 and Ahgt both hold the frame's
    ''' bottom y coordinate, and XaxSec uses that as the lower hit-test bound.
    ''' </summary>
    Public Sub GraWhole()
        'グラフの座標軸枠
        DrwAxe.Ax0 = PBsize.PB2lft
        DrwAxe.Ax1 = PBsize.PB2wid
        DrwAxe.Ay0 = PBsize.PB2top + PBsize.PB2hgt
        DrwAxe.Ay1 = PBsize.PB2top + 10


        'ここでは罫線パラメータ Left、Top、Width、Height を設定
        'Ｋ
        DrwAxe.Alft = DrwAxe.Ax0
        DrwAxe.Awid = DrwAxe.Ax1
        DrwAxe.Atop = DrwAxe.Ay1
        DrwAxe.Ahgt = DrwAxe.Ay0

    End Sub

    Public Sub XaxSec()
        '
        Dim dc As Graphics = Me.CreateGraphics
        '
        'はじめに変数
        'ｘ軸の幅を指定する数値データ１個が画面上の何ドットにあたるか、
        '及び数値データのどう対応するかを決める数値軸のスケールを求める
        'Ｋ
        DrwGra.Xs0 = DrwAxe.Alft
        ' The x range runs from Kst − 1 to Ken + 1, leaving one empty slot at each side. With 150
        ' bars, 152 units span 755 pixels, about 4.97 pixels per bar.
        DrwGra.Xs1 = DrwAxe.Alft + DrwAxe.Awid
        DrwGra.Xw0 = KabDim.Kst - 1
        DrwGra.Xw1 = KabDim.Ken + 1
        ' Setting Yw0 = Ys0 and Yw1 = Ys1 makes Ytrn = 1, so WLDSCR returns Yw unchanged and
        ' DrwAxe.Ay0/Ay1 can be passed in directly as screen y values.
        DrwGra.Ys1 = DrwAxe.Atop
        DrwGra.Yw0 = DrwGra.Ys0
        DrwGra.Yw1 = DrwGra.Ys1
        '
        'DrwGra.Xs0 に DrwGra.Xw0 が、
        'DrwGra.Ys0 に DrwGra.Yw0 がまた
        'DrwGra.Xs1 に DrwGra.Xw1 が、
        'DrwGra.Ys1 に DrwGra.Yw1 それぞれ対応し、
        'それらの間の座標を求める計算式は
        'X座標:DrwGra.Xs = DrwGra.Xs0 + DrwGra.Xtrn * (DrwGra.Xw - DrwGra.Xw0)
        'Y座標:DrwGra.Ys = DrwGra.Ys0 + DrwGra.Ytrn * (DrwGra.Yw - DrwGra.Yw0)
        '上式中の DrwGra.Xtrn 及び DrwGra.Ytrn は、下記の手続きサブルーチンに、
        'あらかじめ求めておき、引数である変数 DrwGra.Xw0, DrwGra.Xw1, DrwGra.Yw0, DrwGra.Yw1, DrwGra.Ys0, DrwGra.Ys1
        'に値を設定しておき、呼び出せば、値が格納できる。
        '
        '座標変換係数
        WSCOEF()
        'Ｋ
        'ｘ方向
        DrwAxe.Dx = 5  'データＤ1個とそれに隣り合うデータＤ2間のＤ2が占める幅
        'ｙ方向
        DrwAxe.Dy = DrwGra.Ys0 - DrwGra.Ys1
        '######################################################################
        'クライアント座標に変換する
        Tempor.dx0 = DrwGra.Xs0
        ' These bounds of the plot frame stay in Tempor for DrwVolRatio_MouseMove to hit-test the
        ' pointer: dx0/dx1 left and right, dy1 top, dy0 bottom.
        Tempor.dx1 = DrwGra.Xs1
        Tempor.dy1 = DrwAxe.Atop
        Tempor.dy0 = DrwAxe.Ahgt
        '
        '#########################################################################################
        'ｘ軸とその目盛
        'はじめの数値データの年月を初期化
        'Ｋ
        Tempor.Yr0 = -1
        Tempor.Mo0 = 0
        '
        'ｘ軸の目盛と目盛補助線(月)
        '（最後に目盛の数値を表示）
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            ' Dt is split as Yr = Dt \ 10000 and Mo = the next two digits. 230415 gives Yr 23 and
            ' Mo 4, labelled "4" and "2023".
            Tempor.Yr = Int(KabDim.Dt(DrwGra.Xw) / 10000)
            Tempor.Mo = Int((KabDim.Dt(DrwGra.Xw) - 10000 * Tempor.Yr) / 100)
            ' A white vertical line from the frame bottom to its top marks the first visible bar
            ' of each month.
            If Tempor.Mo0 <> Tempor.Mo Then
                '目盛区間が変わった場合（x座標の目盛）
                Tempor.Mo0 = Tempor.Mo
                DrwGra.Yw = DrwAxe.Ay0
                WLDSCR()
                Tempor.t0 = DrwGra.Xs
                Tempor.t1 = DrwGra.Ys
                'x軸の目盛内側方向の逆が補助線(x座標の目盛補助線)
                DrwGra.Yw = DrwAxe.Ay1
                WLDSCR()
                dc.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
                '目盛の数値を表示(x軸の目盛の数値)
                dc.DrawString(Tempor.Mo0, DrwPen.FntR09, DrwPen.BrBlk, DrwGra.Xs - 8, Tempor.t1 + 5)
                ' The year goes 15 pixels below the month label, and only on the first month shown
                ' for that year.
                If Tempor.Yr0 <> Tempor.Yr Then
                    Tempor.Yr0 = Tempor.Yr
                    dc.DrawString(2000 + Tempor.Yr0, DrwPen.FntR09, DrwPen.BrBlk, DrwGra.Xs - 8, Tempor.t1 + 20)
                End If
            End If
        Next
        '
    End Sub
    Public Sub GraRosoku()
        Dim yStart As Single
        Dim yEnd As Single
        Dim yHigh, yLow As Single
        Dim dc As Graphics = Me.CreateGraphics
        '######################################################################
        '---------------------------------------------------------------------
        'ローソクをチャートに表示
        '---------------------------------------------------------------------
        '引数=説明================================================================================
        '     KabDim.Dt(i)  :  立会日データ（西暦年月日8桁）
        'KabDim.St(i), KabDim.En(i), KabDim.Hi(i), KabDim.Lo(i) 始値、終値、高値、安値
        '--------------------------------------------------------------------------------------------
        '
        'ｘ軸上でのローソク位置= データ中での１日あたりの位置: DrwGra.Xw0 .. DrwGra.Xw1
        'ｙ軸上での株価の範囲= Ｋ値の営業範囲: DrwAxe.Ymin .. DrwAxe.Ymax を描画窓にマップした
        'Y座標：DrwGra.Ys = DrwAxe.Atop .. DrwAxe.Atop + NumGra.Yunt * NumGra.Yrat
        DrwGra.Xw0 = KabDim.Kst - 1
        ' Same x mapping as XaxSec. The y mapping puts Ymin at the panel bottom (Atop + 264) and
        ' Ymax at Atop, so Ytrn is negative and higher prices are drawn higher up.
        DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Yw0 = DrwAxe.Ymin
        DrwGra.Yw1 = DrwAxe.Ymax
        '
        DrwGra.Ys1 = DrwAxe.Atop
        DrwGra.Ys0 = DrwGra.Ys1 + NumGra.Yunt * NumGra.Yrat
        '
        'Ｋ の y 軸の各軸が何ドットにマップされるか、逆に何ドットが y 軸のどの軸に対応するかを求める
        'Y座標：DrwGra.Ys = DrwGra.Ys0 .. DrwGra.Ys1
        WSCOEF()
        '
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '株価グラフ：ｙ軸とその目盛
        ' Starts one step above Ymin because the frame drawn at the end covers the bottom line.
        For DrwGra.Yw = DrwAxe.Ymin + DrwAxe.Yntv To DrwAxe.Ymax Step DrwAxe.Yntv
            ' Each gridline runs across the full width from Xw0 to Xw1. Its label is right-aligned
            ' left of the frame, shifted 7 pixels per character of Str(Yw).
            DrwGra.Xw = DrwGra.Xw0
            WLDSCR()
            Tempor.t0 = DrwGra.Xs
            Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = DrwGra.Xw1
            WLDSCR()
            dc.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            Tempor.u = Str(DrwGra.Yw).Length
            Tempor.t = Int(Str(DrwGra.Yw).Length)
            dc.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrBlk, Tempor.t0 - Tempor.t * 7, Tempor.t1 - 10)
        Next
        ' Every WLDSCR call also refreshes DrwGra.Xs from the current Xw, so the candle is drawn
        ' at the x of bar Xw.
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            'ローソク内の始値、終値の両座標の取得
            Tempor.t = KabDim.Dt(DrwGra.Xw)
            'Ｋ
            DrwGra.Yw = KabDim.St(DrwGra.Xw) '始
            WLDSCR()
            yStart = DrwGra.Ys
            DrwGra.Yw = KabDim.En(DrwGra.Xw) '終
            WLDSCR()
            yEnd = DrwGra.Ys
            '
            '高値、安値の両座標の取得
            DrwGra.Yw = KabDim.Hi(DrwGra.Xw) '高
            WLDSCR()
            yHigh = DrwGra.Ys
            DrwGra.Yw = KabDim.Lo(DrwGra.Xw) '低
            WLDSCR()
            yLow = DrwGra.Ys
            '
            If yStart < yEnd Then
                '陽線
                dc.FillRectangle(Brushes.Blue, DrwGra.Xs - 1, yStart, 3, yEnd - yStart)
                dc.DrawLine(Pens.Blue, DrwGra.Xs, yHigh, DrwGra.Xs, yLow)
            ElseIf yStart > yEnd Then
                '陰線
                dc.FillRectangle(Brushes.Red, DrwGra.Xs - 1, yEnd, 3, yStart - yEnd)
                dc.DrawLine(Pens.Red, DrwGra.Xs, yHigh, DrwGra.Xs, yLow)
            End If
        Next

        ' Pixel step per bar used by the mouse hit-test: 755 / 151 = 5.
        Tempor.dlt = (Tempor.dx1 - Tempor.dx0) / (KabDim.Ndsp + 1)

        '株価枠にもう一度黒い枠をつける
        DrwGra.Xw = KabDim.Kst - 1

        DrwGra.Yw = DrwAxe.Ymax
        WLDSCR()
        Tempor.t0 = DrwGra.Xs
        Tempor.t1 = DrwGra.Ys

        DrwGra.Xw = KabDim.Ken + 1

        DrwGra.Yw = DrwAxe.Ymin
        WLDSCR()

        dc.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)
        '
    End Sub

    ''' <summary>
    ''' The VR panel's top is the candle panel's bottom left in Ys0, and it is Yunt × Zrat = 88
    ''' pixels tall. Gridlines start one step above Zmin, and the zero line is dashed green.
    ''' </summary>
    Public Sub GraVR()
        Dim P1 As Pen
        Dim dc As Graphics = Me.CreateGraphics
        P1 = New Pen(Color.Green)
        P1.DashStyle = Drawing2D.DashStyle.Dash
        DrwGra.Xw0 = KabDim.Kst - 1
        DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Yw0 = DrwAxe.Zmin
        DrwGra.Yw1 = DrwAxe.Zmax

        DrwGra.Ys1 = DrwGra.Ys0
        DrwGra.Ys0 = DrwGra.Ys1 + NumGra.Yunt * NumGra.Zrat


        WSCOEF()

        For DrwGra.Yw = DrwAxe.Zmin + DrwAxe.Zntv To DrwAxe.Zmax Step DrwAxe.Zntv
            DrwGra.Xw = KabDim.Kst - 1
            WLDSCR()
            Tempor.t0 = DrwGra.Xs
            Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = KabDim.Ken + 1
            WLDSCR()
            If DrwGra.Yw = 0 Then
                dc.DrawLine(P1, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            Else
                dc.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            End If
            ' Labels carry Zfxp decimals and are shifted 9 pixels per character, or 8 when the
            ' text starts with a minus.
            FxdPnt(DrwGra.Yw, Tempor.s, Int(DrwAxe.Zfxp))
            Tempor.ss = Strings.Left(Tempor.s, 1)
            If Tempor.ss = "-" Then
                Tempor.n = 8
            Else
                Tempor.n = 9
            End If
            Tempor.n = Tempor.n * Tempor.s.Length
            dc.DrawString(Tempor.s, DrwPen.FntR09, DrwPen.BrGrn, Tempor.t0 - Tempor.n, Tempor.t1 - 10)
        Next
        '
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.ind = 0 Then
                If Tempor.VR(DrwGra.Xw) <> -9999 Then
                    DrwGra.Yw = Tempor.VR(DrwGra.Xw)
                    WLDSCR()
                    dc.FillRectangle(DrwPen.BrGrn, DrwGra.Xs, DrwGra.Ys, 1, 1)
                    Tempor.t0 = DrwGra.Xs
                    Tempor.t1 = DrwGra.Ys
                    Tempor.ind = 1
                End If
            Else
                DrwGra.Yw = Tempor.VR(DrwGra.Xw)
                WLDSCR()
                dc.DrawLine(DrwPen.myGrn, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                Tempor.t0 = DrwGra.Xs
                Tempor.t1 = DrwGra.Ys
            End If
        Next
        '
        DrwGra.Xw = KabDim.Kst - 1
        DrwGra.Yw = DrwAxe.Zmax
        WLDSCR()
        Tempor.t0 = DrwGra.Xs
        Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = KabDim.Ken + 1
        DrwGra.Yw = DrwAxe.Zmin
        WLDSCR()
        dc.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)
        '
    End Sub

    ''' <summary>
    ''' Same layout as GraVR, one panel lower, using the W scale, brown dashed zero line and red
    ''' series. Unlike the other panels, its gridlines start at Wmin itself.
    ''' </summary>
    Public Sub GraRSI()
        '
        Dim P2 As Pen
        Dim dc As Graphics = Me.CreateGraphics
        '
        P2 = New Pen(Color.Brown)
        P2.DashStyle = Drawing2D.DashStyle.Dash
        DrwGra.Xw0 = KabDim.Kst - 1
        DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Yw0 = DrwAxe.Wmin
        DrwGra.Yw1 = DrwAxe.Wmax

        DrwGra.Ys1 = DrwGra.Ys0
        DrwGra.Ys0 = DrwGra.Ys1 + NumGra.Yunt * NumGra.Wrat


        WSCOEF()
        '
        For DrwGra.Yw = DrwAxe.Wmin To DrwAxe.Wmax Step DrwAxe.Wntv
            If DrwGra.Yw < -100 Then Stop
            DrwGra.Xw = KabDim.Kst - 1
            WLDSCR()
            Tempor.t0 = DrwGra.Xs
            Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = KabDim.Ken + 1
            WLDSCR()
            If DrwGra.Yw = 0 Then
                dc.DrawLine(P2, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            Else
                dc.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            End If

            FxdPnt(DrwGra.Yw, Tempor.s, Int(DrwAxe.Wfxp))
            Tempor.ss = Strings.Left(Tempor.s, 1)
            If Tempor.ss = "-" Then
                Tempor.n = 8
            Else
                Tempor.n = 9
            End If
            Tempor.n = Tempor.n * Tempor.s.Length
            dc.DrawString(Tempor.s, DrwPen.FntR09, DrwPen.BrRed, Tempor.t0 - Tempor.n, Tempor.t1 - 10)
        Next
        '
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.ind = 0 Then
                If Tempor.RSI(DrwGra.Xw) <> -9999 Then
                    DrwGra.Yw = Tempor.RSI(DrwGra.Xw)
                    WLDSCR()
                    dc.FillRectangle(DrwPen.BrRed, DrwGra.Xs, DrwGra.Ys, 1, 1)
                    Tempor.t0 = DrwGra.Xs
                    Tempor.t1 = DrwGra.Ys
                    Tempor.ind = 1
                End If
            Else
                DrwGra.Yw = Tempor.RSI(DrwGra.Xw)
                WLDSCR()
                dc.DrawLine(DrwPen.myRed, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                Tempor.t0 = DrwGra.Xs
                Tempor.t1 = DrwGra.Ys
            End If
        Next
        '
        DrwGra.Xw = KabDim.Kst - 1
        DrwGra.Yw = DrwAxe.Wmax
        WLDSCR()
        Tempor.t0 = DrwGra.Xs
        Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = KabDim.Ken + 1
        DrwGra.Yw = DrwAxe.Wmin
        WLDSCR()
        dc.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)
        '
    End Sub

    ''' <summary>
    ''' Xtrn and Ytrn are pixels per data unit. For the candle panel with Ymin 800 and Ymax 1050,
    ''' Ytrn = (Atop − (Atop + 264)) / 250 = −1.056.
    ''' </summary>
    Public Sub WSCOEF()
        '座標変換係数
        DrwGra.Xtrn = (DrwGra.Xs1 - DrwGra.Xs0) _
                         / (DrwGra.Xw1 - DrwGra.Xw0)
        If DrwGra.Yw1 = DrwGra.Yw0 Then Stop
        DrwGra.Ytrn = (DrwGra.Ys1 - DrwGra.Ys0) _
                         / (DrwGra.Yw1 - DrwGra.Yw0)
    End Sub

    ''' <summary>
    ''' Linear map that relies on WSCOEF having run with the same ranges. For the candle example, Yw
    ''' = 925 gives Ys = Atop + 264 − 1.056 × 125 = Atop + 132.
    ''' </summary>
    Public Sub WLDSCR()
        DrwGra.Xs = DrwGra.Xs0 + DrwGra.Xtrn * (DrwGra.Xw - DrwGra.Xw0)
        DrwGra.Ys = DrwGra.Ys0 + DrwGra.Ytrn * (DrwGra.Yw - DrwGra.Yw0)
    End Sub

    Private Sub DISP_KAB()
        '
        Dim szz As Single
        Dim szm As Single
        Dim szd As Single
        '
        If 0 < Tempor.n And KabDim.Kst <= Tempor.n And Tempor.n <= KabDim.Ken Then
            'Ｋ
            szz = KabDim.Dt(Tempor.n) \ 10000
            Tempor.ss = FNNUM(2000 + szz)
            szm = (KabDim.Dt(Tempor.n) - 10000 * szz) \ 100
            Tempor.ss = Tempor.ss & "/" & Strings.Right("0" & FNNUM(szm), 2)
            szd = KabDim.Dt(Tempor.n) - 10000 * szz - 100 * szm
            Tempor.ss = Tempor.ss & "/" & Strings.Right("0" & FNNUM(szd), 2)
            TextBox1.Text = Tempor.ss
            TextBox2.Text = KabDim.St(Tempor.n)
            TextBox3.Text = KabDim.Hi(Tempor.n)
            TextBox4.Text = KabDim.Lo(Tempor.n)
            TextBox5.Text = KabDim.En(Tempor.n)
            TextBox6.Text = KabDim.Dk(Tempor.n)
            ' Change from the previous bar's En. The first bar has no previous bar, so it shows
            ' dashes.
            If Tempor.n > 1 Then
                TextBox7.Text = KabDim.En(Tempor.n) - KabDim.En(Tempor.n - 1)
            Else
                TextBox7.Text = " ------ "
            End If
            'ＶＲ
            If Tempor.VR(Tempor.n) = -9999 Then
                TextBox8.Text = " ------ "
            Else
                TextBox8.Text = Format(Tempor.VR(Tempor.n), "#####.0")
            End If
            'ＲＳＩ
            If Tempor.RSI(Tempor.n) = -9999 Then
                TextBox9.Text = " ------ "
            Else
                TextBox9.Text = Format(Tempor.RSI(Tempor.n), "#####.0")
            End If
            '
        End If
        '
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        '
        'スクロール・バーでｘ軸の表示範囲を変更する
        '
        'グラフの表示をクリアーする
        Dim dc As Graphics = Me.CreateGraphics
        ' Drawing goes through CreateGraphics, so this Clear wipes the old chart first. MyGraph
        ' handles Paint, so a repaint draws the chart again.
        dc.Clear(SystemColors.ActiveBorder)
        'グラフへの表示範囲：表示データの終わりと初め
        KabDim.Ken = e.NewValue
        ' The scroll range runs from Ndsp to Nkab, so NewValue becomes the window end and Kst
        ' stays at 1 or above.
        KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1
        'グラフの計算をやり直す
        EachCalculation()
        'グラフを描き直す
        DrawEachGraph()

        '最後の株情報を表示
        Tempor.n = KabDim.Ken
        DISP_KAB()

    End Sub

    ''' <summary>
    ''' Inside the frame's vertical range, the bar is found from x: n = Kst + Int((x − dx0) / dlt) −
    ''' 1. With x = dx0 + 52 and dlt 5, that is Kst + 9. The leftmost step gives Kst − 1, which
    ''' DISP_KAB ignores. Outside that range, left of the plot picks Kst and anywhere else picks
    ''' Ken.
    ''' </summary>
    Private Sub DrwVolRatio_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        '
        'フォーム上のポイント座標を取得
        '
        Tempor.x = e.X
        Tempor.y = e.Y
        If Tempor.dy1 <= Tempor.y And Tempor.y <= Tempor.dy0 Then
            'y軸の範囲内をマウスポインターが動いている場合
            If Tempor.x > Tempor.dx1 Then
                Tempor.n = KabDim.Ken
            ElseIf Tempor.x < Tempor.dx0 Then
                Tempor.n = KabDim.Kst
            Else
                Tempor.n = KabDim.Kst + Int((Tempor.x - Tempor.dx0) / Tempor.dlt) - 1
            End If
        Else
            If Tempor.x < Tempor.dx0 Then
                Tempor.n = KabDim.Kst
            Else
                Tempor.n = KabDim.Ken
            End If
        End If
        '
        'Kの株情報を表示
        DISP_KAB()
        '
    End Sub

    Public Sub FxdPnt(ByVal n, ByRef s, ByVal Fxp)
        ' Rounds |n| to Fxp decimals. Str adds a leading space, which Mid(…, 2) drops. Str also
        ' omits the zero before a point, so 0.5 becomes ".5".
        s = Mid(Str(Int(Math.Abs(n) * 10 ^ Fxp + 0.5) / 10 ^ Fxp), 2)
        ' Restores the zero: n = −0.5 with Fxp 1 goes ".5" → "0.5", and finally "-0.5".
        If Fxp > 0 And n <> 0 And Math.Abs(n) < 1 Then
            '小数点以下だけで -1 < n < 1 の pattern
            s = "0" + s
        End If
        ' Pads to exactly Fxp decimals: 3 with Fxp 1 becomes "3" → "3." → "3.0".
        If Fxp > 0 Then
            If InStr(s, ".") = 0 Then
                s = s + "."
            End If
            Tempor.t = InStr(s, ".")
            For Tempor.i = Len(s) - Tempor.t + 1 To Fxp
                s = s + "0"
            Next
        End If
        ' With Fxp zero, a minus is added only for n at or below −1. With decimals, any negative n
        ' gets one.
        If (Fxp = 0 And n <= -1) Or (Fxp > 0 And n < 0) Then
            s = "-" + s
        End If
    End Sub

    ''' <summary>
    ''' Strips Str's leading space and adds "0." for fractions. Because the function returns Single,
    ''' the text is converted back to a number. DISP_KAB calls it only with whole year, month and
    ''' day values.
    ''' </summary>
    Public Function FNNUM(ByVal T) As Single
        Tempor.t0 = Mid(Str(T), 2)
        If Math.Abs(T) < 1 Then
            If T < 0 Then
                FNNUM = "-0." + Tempor.t0
            Else
                FNNUM = "0." + Tempor.t0
            End If
        Else
            If T < 0 Then
                FNNUM = "-" + Tempor.t0
            Else
                FNNUM = Tempor.t0
            End If
        End If
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '銘柄選択リストからの選択会社
        '（基本的には所属する経済団体順）
        Dim frm As New Meigara    '銘柄一覧（銘柄選択リストからの選択会社）
        ' Steps to the next entry in the selection list, wrapping from Nmei back to 1, before
        ' opening the list form.
        MeiLst.Napp = MeiLst.Napp + 1
        If MeiLst.Napp > MeiLst.Nmei Then MeiLst.Napp = 1
        Beep()
        frm.Show()    '選択された銘柄を銘柄一覧（銘柄選択リストので選択）
        '
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '終了
        Beep()
        End
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'メニュー
        Dim frm As New mnuTechAnal
        ' Opens a new menu form each time; this chart form stays open.
        frm.Show()
        '
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        'Ｋ、ＶＲ描画選択
        Dim frm As New SelVolRatio
        ' Opens the panel-selection form as a separate window each time the button is clicked.
        frm.Show()
    End Sub


End Class

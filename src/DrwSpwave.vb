' Shows one security's bars in a full-screen form as four stacked bands: candles with two
' moving-average lines, a bar band from KabDim.Dk, an SP line band, and a band for MovAve.SMKR and
' MKR, all over a 150-bar window that a horizontal scroll bar slides. Load lays out the controls
' and the first window. Each redraw, from Paint or from the scroll bar, runs EachCalculation to
' fill the DrwAxe ranges, then DrawEachGraph to paint every band, then DISP_KAB to fill the text
' boxes for one bar. WSCOEF and WLDSCR form the one coordinate transform. Each band sets DrwGra's
' world and screen bounds, calls WSCOEF once, then calls WLDSCR per point, and results pass
' through DrwGra.Xs/Ys and Tempor fields rather than return values. Because every helper shares
' those fields, call order matters: each lower band's top is the previous band's bottom, and mouse
' hover reads bounds and spacing left by the last draw.
Option Explicit On

Public Class DrwSpwave

#Region "Form Private変数宣言"

    ''' <summary>
    ''' Total pixel height shared by the four bands; Load sets it to 450, the same as PB2hgt, and
    ''' divides it by the ratio sum to get NumGra.Yunt.
    ''' </summary>
    Dim Ylen As Integer          '画面Y軸長
    ''' <summary>
    ''' Vertical band captions, one character per cell, drawn 12 px apart by GraNam; row 0 fills
    ''' only columns 0 and 1, which GraNam places separately, while rows 1 to 3 use all five cells
    ''' with full-width spaces as gaps.
    ''' </summary>
    Dim Ltr(3, 4) As String      '項目名称

    ''' <summary>
    ''' Caption text that Load puts into Label11 below the chart.
    ''' </summary>
    Dim Ltr1 As String           '日付

#End Region

#Region "　Loadイベント"

    Private Sub DrwSpwave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'フォームを、プライマリスクリーンの左上にする
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        ' The form covers the whole primary screen; every later position comes from this width and
        ' height plus fixed pixel offsets.
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        Me.Text = Tempor.TIT
        Beep()

        ' Filled here, before the first MyGraph call, because GraNam reads these cells on every
        ' draw.
        Ltr(0, 0) = "株" : Ltr(0, 1) = "価"
        Ltr(1, 0) = "出" : Ltr(1, 1) = "　" : Ltr(1, 2) = "来" : Ltr(1, 3) = "　" : Ltr(1, 4) = "高"
        Ltr(2, 0) = "Ｓ" : Ltr(2, 1) = "Ｐ" : Ltr(2, 2) = "変" : Ltr(2, 3) = "化" : Ltr(2, 4) = "率"
        Ltr(3, 0) = "乖" : Ltr(3, 1) = "　" : Ltr(3, 2) = "離" : Ltr(3, 3) = "　" : Ltr(3, 4) = "率"

        Ltr1 = "年　　月　　日"

        ' PB1 is a Z5wid by Z5hgt area centred on the form: with a 1920 px form and Z5wid 1000,
        ' PB1lft = 460. The text boxes, labels and scroll bar below are all placed as offsets from
        ' PB1lft and PB1top.
        PB1lft = (Me.Width - Z5wid) / 2   '縦(横)座標X
        PB1wid = Z5wid                    '長さ
        PB1top = (Me.Height - Z5hgt) / 2  '横(高さ)座標Z
        PB1hgt = Z5hgt

        ' Horizontal centre of the form, used only to place the four buttons.
        Xcnt = Me.Width() \ 2

        '-----------------------------------------------------
        ' 終了ボタン
        '-----------------------------------------------------
        Button1.Width = 180 : Button1.Height = 30
        Button2.Width = 180 : Button2.Height = 30
        Button3.Width = 180 : Button3.Height = 30
        Button4.Width = 180 : Button4.Height = 30

        ' All four buttons sit on one row 50 px above PB1's bottom. Left edges at Xcnt−390, −190,
        ' +10 and +210 with 180 px widths leave 20 px gaps, so the row spans Xcnt−390 to Xcnt+390
        ' and is centred. From left to right it holds Button2, Button3, Button4, Button1.
        Button1.Top = PB1top + PB1hgt - 50
        Button1.Left = Xcnt + 210
        Button2.Top = PB1top + PB1hgt - 50
        Button2.Left = Xcnt - 390
        Button3.Top = PB1top + PB1hgt - 50
        Button3.Left = Xcnt - 190
        Button4.Top = PB1top + PB1hgt - 50
        Button4.Left = Xcnt + 10

        '-----------------------------------------------------
        ' 株価チャート グラフ寸法
        '-----------------------------------------------------
        PB2wid = 755
        ' The 755 by 450 chart is centred in PB1, then moved 55 px right and 50 px up; the space
        ' on the left is where the bands print their axis numbers. The `\` is integer division, so
        ' an odd difference loses half a pixel.
        PB2lft = PB1lft + (PB1wid - PB2wid) \ 2 + 55

        PB2hgt = 450
        PB2top = PB1top + (PB1hgt - PB2hgt) \ 2 - 50

        '-----------------------------------------------------
        ' 価格設定表示枠   PIXEL
        '　(単数のテキストボックス）
        '-----------------------------------------------------
        TextBox1.Width = 65 : TextBox1.Height = 10   '日付
        TextBox2.Width = 45 : TextBox2.Height = 10  '始値
        TextBox3.Width = 45 : TextBox3.Height = 10  '高値
        TextBox4.Width = 45 : TextBox4.Height = 10  '安値
        TextBox5.Width = 45 : TextBox5.Height = 10   '終値
        TextBox6.Width = 50 : TextBox6.Height = 10   '出来高
        TextBox7.Width = 40 : TextBox7.Height = 10   'ＳＰ変化率
        TextBox8.Width = 40 : TextBox8.Height = 10   '短期乖離率
        TextBox9.Width = 40 : TextBox9.Height = 10   '長期乖離率

        ' Text boxes and their labels form one row along PB1's top edge at fixed offsets; DISP_KAB
        ' writes the box contents, and nothing else moves them.
        TextBox1.Top = PB1top : TextBox1.Left = PB1lft + 175   '日付
        TextBox2.Top = PB1top : TextBox2.Left = PB1lft + 265   '始値
        TextBox3.Top = PB1top : TextBox3.Left = PB1lft + 338  '高値
        TextBox4.Top = PB1top : TextBox4.Left = PB1lft + 410  '安値
        TextBox5.Top = PB1top : TextBox5.Left = PB1lft + 480  '終値
        TextBox6.Top = PB1top : TextBox6.Left = PB1lft + 565  '出来高
        TextBox7.Top = PB1top : TextBox7.Left = PB1lft + 670  'ＳＰ変化率
        TextBox8.Top = PB1top : TextBox8.Left = PB1lft + 750  '短期乖離率
        TextBox9.Top = PB1top : TextBox9.Left = PB1lft + 828  '長期乖離率

        Label1.Top = PB1top + 5 : Label1.Left = PB1lft + 150   '日付
        Label2.Top = PB1top + 5 : Label2.Left = PB1lft + 240   '始値
        Label3.Top = PB1top + 5 : Label3.Left = PB1lft + 310  '高値
        Label4.Top = PB1top + 5 : Label4.Left = PB1lft + 383  '安値
        Label5.Top = PB1top + 5 : Label5.Left = PB1lft + 455  '終値
        Label6.Top = PB1top + 5 : Label6.Left = PB1lft + 525  '出来高
        Label7.Top = PB1top + 5 : Label7.Left = PB1lft + 615  'ＳＰ変化率
        Label8.Top = PB1top + 5 : Label8.Left = PB1lft + 710  '短期乖離率
        Label9.Top = PB1top + 5 : Label9.Left = PB1lft + 789  '長期乖離率
        ' Label10 sits at PB1's top-left corner; Str puts a leading space before a non-negative
        ' code.
        Label10.Top = PB1top : Label10.Left = PB1lft   '銘柄名
        '　名称ラベルの設定
        Label10.Text = Str(MeiLst.Cod) & " " & MeiLst.Mei

        ' These three labels use absolute form coordinates, not PB1 offsets, so they stay put when
        ' the centred layout shifts.
        Label11.Top = 720 : Label11.Left = 600  '日付
        Label12.Top = 720 : Label12.Left = 755  'ＳＰ変化率
        Label13.Top = 720 : Label13.Left = 980   '長期乖離率
        Label11.Text = Ltr1
        Label12.Text = "移動平均線・乖離率線：短期"
        Label13.Text = "長期"

        '-----------------------------------------------------
        ' スクロールバー設定
        '-----------------------------------------------------
        HScrollBar1.Left = PB1lft + 85
        ' The scroll bar is as wide as the chart and sits 540 px below PB1's top.
        HScrollBar1.Width = PB2wid
        HScrollBar1.Top = PB1top + 540

        '-----------------------------------------------------
        ' 座標設定 
        '-----------------------------------------------------
        'PIXEL
        Ylen = 450
        '全体のＹ軸長(Pixel)
        '     と単位長(Pixel)

        '価格, 移動平均線・ボリンジャー線
        NumGra.Yrat = 3
        'ＳＰ波
        NumGra.Zrat = 1
        '出来高・乖離率線
        NumGra.Wrat = 1
        'マーケットモーメンタム
        NumGra.Urat = 1

        ' With ratios 3, 1, 1 and 1, Trat = 6 and Yunt = 450 \ 6 = 75. The price band is therefore
        ' 225 px tall and each lower band 75 px, filling PB2top to PB2top + 450. GraNam, XaxSec
        ' and DrawEachGraph all derive their band edges from these values.
        NumGra.Trat = NumGra.Yrat + NumGra.Zrat + _
                      NumGra.Wrat + NumGra.Urat
        '全体
        NumGra.Yunt = Ylen \ NumGra.Trat
        '１行単位

        KabDim.Ndsp = 150    '一度に送るチャートの本数
        ' The first view ends at the newest bar: with Nkab = 400 and Ndsp = 150, Ken = 400 and Kst
        ' = 251.
        KabDim.Ken = KabDim.Nkab
        '   ↑ sukurooruバーの現在地(個数)
        KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1
        '   ↑を100(ndsp)にしたときの開始位置(本数)
        HScrollBar1.Maximum = KabDim.Nkab + 19           '/*現在地*/
        '  ↑を株式がある日数にしたときのキー数
        HScrollBar1.Minimum = KabDim.Ndsp                 '/*開始位置*/
        '  ↑を1にしたときの開始位置
        HScrollBar1.LargeChange = 20                      '/*大移動*/
        HScrollBar1.SmallChange = 2                       '/*小移動*/
        ' A user can raise a scroll bar's Value only to Maximum − LargeChange + 1, here Nkab + 19
        ' − 20 + 1 = Nkab. The lowest value is Minimum = Ndsp, which makes Kst = 1. The window
        ' therefore slides from bars 1..150 up to the last 150 bars.
        HScrollBar1.Value = KabDim.Nkab                   '/*現在地*/

        ' Draws once at load time; later redraws come from the Paint event and the scroll bar.
        MyGraph()
    End Sub
#End Region


#Region "Realtime_Calculateメソッド"
    ''' <summary>
    ''' Also handles the form's Paint event. Ranges must be computed first, because DrawEachGraph
    ''' reads the DrwAxe fields that EachCalculation fills. The text boxes then show bar Ken, the
    ''' newest bar in the window.
    ''' </summary>
    Public Sub MyGraph() Handles MyBase.Paint

        ' 各グラフの計算
        ' グラフの描画

        EachCalculation()           '/*各グラフの計算 */

        DrawEachGraph()             '/* グラフの描画 */

        Tempor.n = KabDim.Ken       '/* 1本分の表示 */
        DISP_KAB()

    End Sub
#End Region

#Region "各グラフの計算"
    ''' <summary>
    ''' Each range routine leaves its raw range in the shared DrwAxe.Min/Max. SCALE4 rounds that
    ''' range to whole ticks, and the result is copied into a band-specific set (Y, Z, W, U) before
    ''' the next routine overwrites Min/Max. Moving a copy block after a later call would give that
    ''' band another band's range.
    ''' </summary>
    Private Sub EachCalculation()

        MNXKAB()         '/*平滑小低高*/
        SCALE4()
        DrwAxe.Ymin = DrwAxe.Min
        DrwAxe.Ymax = DrwAxe.Max
        DrwAxe.Yntv = DrwAxe.Ntv
        DrwAxe.Yfxp = DrwAxe.Fxp

        MAXDEK()         '/*乖離率*/
        SCALE4()
        DrwAxe.Zmin = DrwAxe.Min
        DrwAxe.Zmax = DrwAxe.Max
        DrwAxe.Zntv = DrwAxe.Ntv
        DrwAxe.Zfxp = DrwAxe.Fxp

        MNXSPR()         '/*ＳＰ波 */
        SCALE4()
        DrwAxe.Wmin = DrwAxe.Min
        DrwAxe.Wmax = DrwAxe.Max
        DrwAxe.Wntv = DrwAxe.Ntv
        DrwAxe.Wfxp = DrwAxe.Fxp

        MNXMKR()         '/*マーケットモーメンタム*/
        SCALE4()
        DrwAxe.Umin = DrwAxe.Min    '/*マーケットモメンタム*/
        DrwAxe.Umax = DrwAxe.Max
        DrwAxe.Untv = DrwAxe.Ntv
        DrwAxe.Ufxp = DrwAxe.Fxp

    End Sub
    ''' <summary>
    ''' Range for the price band over bars Kst..Ken: the lowest of Lo, MAV and SMAV and the highest
    ''' of Hi, MAV and SMAV, so the wicks and both average lines fit. The minimum tests skip entries
    ''' equal to -9999, which the code treats as having no value.
    ''' </summary>
    Private Sub MNXKAB()

        ' Min starts far above and Max far below any plotted value, so the first qualifying entry
        ' replaces each one.
        DrwAxe.Min = 1000000000.0#
        DrwAxe.Max = -DrwAxe.Min

        For Tempor.i = KabDim.Kst To KabDim.Ken

            If KabDim.Lo(Tempor.i) <> -9999.0# And _
                DrwAxe.Min > KabDim.Lo(Tempor.i) Then _
                DrwAxe.Min = KabDim.Lo(Tempor.i)
            If MovAve.MAV(Tempor.i) <> -9999.0# And _
                DrwAxe.Min > MovAve.MAV(Tempor.i) Then _
                DrwAxe.Min = MovAve.MAV(Tempor.i)
            If MovAve.SMAV(Tempor.i) <> -9999.0# And _
                DrwAxe.Min > MovAve.SMAV(Tempor.i) Then _
                DrwAxe.Min = MovAve.SMAV(Tempor.i)

            If DrwAxe.Max < KabDim.Hi(Tempor.i) Then _
                DrwAxe.Max = KabDim.Hi(Tempor.i)
            If DrwAxe.Max < MovAve.MAV(Tempor.i) Then _
                DrwAxe.Max = MovAve.MAV(Tempor.i)
            If DrwAxe.Max < MovAve.SMAV(Tempor.i) Then _
                DrwAxe.Max = MovAve.SMAV(Tempor.i)

        Next

        ' A single flat value collapses the range, so 0..100 is used instead; SCALE4 then keeps
        ' 0..100 with Ntv 25.
        If DrwAxe.Min = DrwAxe.Max Then
            DrwAxe.Min = 0
            DrwAxe.Max = 100
        End If

    End Sub

    '-------　乖離率　------------------------------------------------------------------
    Private Sub MAXDEK()

        ' Min is pinned at 0, so GraDek's zero baseline is this band's bottom edge. Only the
        ' largest Dk in the window is searched, with no -9999 test. If every entry is negative,
        ' SCALE4 sees Min above Max and uses 0..100.
        DrwAxe.Min = 0.0#
        DrwAxe.Max = -1000000000.0#

        For Tempor.i = KabDim.Kst To KabDim.Ken
            If DrwAxe.Max < KabDim.Dk(Tempor.i) Then DrwAxe.Max = KabDim.Dk(Tempor.i)
        Next

    End Sub

    '-------　ＳＰ波　------------------------------------------------------------------
    Public Sub MNXSPR()

        ' When every SP entry in the window is -9999, Min stays above Max and SCALE4 substitutes
        ' 0..100.
        DrwAxe.Min = 1000000000.0#
        DrwAxe.Max = -1000000000.0#

        For Tempor.i = KabDim.Kst To KabDim.Ken

            If SPWave.SP(Tempor.i) <> -9999.0# Then

                If DrwAxe.Min > SPWave.SP(Tempor.i) Then DrwAxe.Min = SPWave.SP(Tempor.i)
                If DrwAxe.Max < SPWave.SP(Tempor.i) Then DrwAxe.Max = SPWave.SP(Tempor.i)
            End If
        Next

    End Sub

    '-------　マーケット・モーメンタム　--------------------------------------------
    Public Sub MNXMKR()

        ' One range covers both SMKR and MKR, so the two lines share the U band's scale; each
        ' array is skipped where it equals -9999.
        DrwAxe.Min = 1000000000.0#
        DrwAxe.Max = -1000000000.0#

        For Tempor.i = KabDim.Kst To KabDim.Ken

            If MovAve.SMKR(Tempor.i) <> -9999.0# Then
                If DrwAxe.Min > MovAve.SMKR(Tempor.i) Then DrwAxe.Min = MovAve.SMKR(Tempor.i)
                If DrwAxe.Min > MovAve.SMKR(Tempor.i) Then DrwAxe.Min = MovAve.SMKR(Tempor.i)
                If DrwAxe.Max < MovAve.SMKR(Tempor.i) Then DrwAxe.Max = MovAve.SMKR(Tempor.i)
            End If
            If MovAve.MKR(Tempor.i) <> -9999.0# Then
                If DrwAxe.Min > MovAve.MKR(Tempor.i) Then DrwAxe.Min = MovAve.MKR(Tempor.i)
                If DrwAxe.Min > MovAve.MKR(Tempor.i) Then DrwAxe.Min = MovAve.MKR(Tempor.i)
                If DrwAxe.Max < MovAve.MKR(Tempor.i) Then DrwAxe.Max = MovAve.MKR(Tempor.i)
            End If


        Next

    End Sub

#End Region

#Region "目盛刻み"
    ''' <summary>
    ''' SCALE4 turns the shared Min and Max into a tick step Ntv on a 1-2-5 ladder, a decimal count
    ''' Fxp, and bounds widened to whole steps. Example: Min 812 and Max 1430 give t = 30.9, TIC 10
    ''' then 20, Ntv 100, Fxp 0, and bounds 800..1500. The logarithm needs Max above Min: a window
    ''' with no value gets 0..100, and one flat value a unit either side of it.
    ''' </summary>
    Public Sub SCALE4()

        If DrwAxe.Min > DrwAxe.Max Then DrwAxe.Min = 0 : DrwAxe.Max = 100
        If DrwAxe.Min = DrwAxe.Max Then DrwAxe.Min = DrwAxe.Min - 1 : DrwAxe.Max = DrwAxe.Max + 1
        Tempor.t = (DrwAxe.Max - DrwAxe.Min) / 20

        DrwAxe.TIC = Math.Pow(10, Int(Math.Log(Tempor.t) / Math.Log(10)))
        Tempor.t /= DrwAxe.TIC
        If Tempor.t >= 5 Then
            DrwAxe.TIC = 5 * DrwAxe.TIC
        ElseIf Tempor.t >= 2 Then
            DrwAxe.TIC = 2 * DrwAxe.TIC
        End If
        ' TIC is 1, 2 or 5 times a power of ten, so the grid step Ntv is 5, 10 or 25 times one.
        ' Before widening, the raw range spans about 4 to 10 steps.
        DrwAxe.Ntv = 5.0# * DrwAxe.TIC
        DrwAxe.Fxp = 0
        ' Fxp counts the decimal places needed to print Ntv. It rises until Ntv·10^Fxp is within
        ' 0.0001 of a whole number, the tolerance absorbing binary rounding. Ntv 0.25 gives Fxp 2,
        ' and Ntv 100 gives 0.
        Do Until Math.Abs(Int(DrwAxe.Ntv * Math.Pow(10, DrwAxe.Fxp) + 0.5) - _
                DrwAxe.Ntv * Math.Pow(10, DrwAxe.Fxp)) < 0.0001
            DrwAxe.Fxp += 1
        Loop
        ' Int rounds toward negative infinity, so a negative minimum widens downward: Min -37 with
        ' Ntv 10 becomes -40.
        DrwAxe.Min = DrwAxe.Ntv * Int(DrwAxe.Min / DrwAxe.Ntv)
        ' Adding 0.9999 before Int rounds up except at exact multiples: 1430/100 gives 15 and so
        ' 1500, while 1400 stays 1400.
        DrwAxe.Max = DrwAxe.Ntv * Int(DrwAxe.Max / DrwAxe.Ntv + 0.9999)

    End Sub
#End Region

#Region "全体座標寸法アサイン"
    ''' <summary>
    ''' Copies the chart rectangle into DrwAxe. Ay0 and Ahgt both receive the bottom edge PB2top +
    ''' PB2hgt, and Ay1 and Atop the top, so Ahgt holds a y coordinate. XaxSec and the hover bounds
    ''' use it as the bottom edge.
    ''' </summary>
    Public Sub GraWhole()

        DrwAxe.Ax0 = PB2lft
        DrwAxe.Ax1 = PB2wid
        DrwAxe.Ay0 = PB2top + PB2hgt
        DrwAxe.Ay1 = PB2top

        DrwAxe.Alft = DrwAxe.Ax0
        DrwAxe.Awid = DrwAxe.Ax1
        DrwAxe.Atop = DrwAxe.Ay1
        DrwAxe.Ahgt = DrwAxe.Ay0

    End Sub
#End Region

#Region "罫線の描画 罫線の数値"
    ''' <summary>
    ''' Draws the three black separators between bands, at PB2top + 225, + 300 and + 375 with Yunt
    ''' 75. It also draws the vertical captions at fixed offsets from PB1top, one character every 12
    ''' px, in black, red, green and blue.
    ''' </summary>
    Public Sub GraNam()
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        Tempor.x1 = PB2lft
        Tempor.x2 = PB2lft + PB2wid
        Tempor.y1 = PB2top + NumGra.Yrat * NumGra.Yunt
        Tempor.y2 = Tempor.y1
        g.DrawLine(DrwPen.myBlk, Tempor.x1, Tempor.y1, Tempor.x2, Tempor.y2)

        Tempor.y1 = PB2top + (NumGra.Yrat + NumGra.Zrat) * NumGra.Yunt
        Tempor.y2 = Tempor.y1
        g.DrawLine(DrwPen.myBlk, Tempor.x1, Tempor.y1, Tempor.x2, Tempor.y2)

        Tempor.y1 = PB2top + (NumGra.Yrat + NumGra.Zrat + NumGra.Wrat) * NumGra.Yunt
        Tempor.y2 = Tempor.y1
        g.DrawLine(DrwPen.myBlk, Tempor.x1, Tempor.y1, Tempor.x2, Tempor.y2)

        '　４項目の名称表示
        g.DrawString(Ltr(0, 0), DrwPen.FntB09, DrwPen.BrBlk, PB1lft + 20, PB1top + 100)
        g.DrawString(Ltr(0, 1), DrwPen.FntB09, DrwPen.BrBlk, PB1lft + 20, PB1top + 200)
        For Tempor.j = 0 To 4
            g.DrawString(Ltr(1, Tempor.j), DrwPen.FntB09, DrwPen.BrRed, PB1lft + 20, PB1top + 190 + 75 + Tempor.j * 12)
        Next
        For Tempor.j = 0 To 4
            g.DrawString(Ltr(2, Tempor.j), DrwPen.FntB09, DrwPen.BrGrn, PB1lft + 20, PB1top + 190 + 153 + Tempor.j * 12)
        Next
        For Tempor.j = 0 To 4
            g.DrawString(Ltr(3, Tempor.j), DrwPen.FntB09, DrwPen.BrBlu, PB1lft + 20, PB1top + 190 + 230 + Tempor.j * 12)
        Next

    End Sub
#End Region

#Region "Ｘ座標上座標Log"
    ''' <summary>
    ''' Sets up the x mapping that every band shares. It then draws a white vertical line with a
    ''' month number at each month change, adding the year when the year changes.
    ''' </summary>
    Public Sub XaxSec()
        Dim g As System.Drawing.Graphics = Me.CreateGraphics


        '-----------------------------------------------------
        '　X座標   DrwGra  LOGICAL
        '-----------------------------------------------------
        DrwGra.Xs0 = DrwAxe.Alft
        DrwGra.Xs1 = DrwAxe.Alft + DrwAxe.Awid
        ' The world x range runs one bar past each end, so bars Kst and Ken sit one step inside
        ' the frame. 150 bars over 755 px give Xtrn = 755 / 151 = 5 px per bar, and Kst lands at
        ' Xs0 + 5.
        DrwGra.Xw0 = KabDim.Kst - 1
        DrwGra.Xw1 = KabDim.Ken + 1

        '　　　　　　　Ｙ軸  
        DrwGra.Ys1 = DrwAxe.Atop

        'ローソク足
        If NumGra.Ngra = 1 Then
            ' With Ngra = 1 the price band would take the full height down to Ahgt; otherwise it
            ' ends at the first separator, PB2top + 225 by default. DrawEachGraph later uses Ys0
            ' as the top of the next band, so this choice also fixes where the lower bands start.
            DrwGra.Ys0 = DrwAxe.Ahgt
        Else
            DrwGra.Ys0 = PB2top + NumGra.Yunt * NumGra.Yrat '上位グラフとの境界線座標
        End If
        ' World y equals screen y here, because Ytrn comes out as 1 and WLDSCR returns Yw
        ' unchanged. That lets the month lines below use the screen coordinates Ay0 and Ay1
        ' directly.
        DrwGra.Yw0 = DrwGra.Ys0
        DrwGra.Yw1 = DrwGra.Ys1

        Call WSCOEF()
        DrwAxe.Dx = 5
        DrwAxe.Dy = DrwGra.Ys0 - DrwGra.Ys1

        ' These are the hover bounds DrwSpwave_MouseMove reads, and they keep the values from
        ' the last draw.
        Tempor.dx0 = DrwGra.Xs0
        Tempor.dx1 = DrwGra.Xs1
        Tempor.dy1 = DrwAxe.Atop
        Tempor.dy0 = DrwAxe.Ahgt
        Tempor.Yr0 = -1
        Tempor.Mo0 = 0

        For DrwGra.Xw = KabDim.Kst To KabDim.Ken

            ' The bar's Dt entry is split by its digits: 230415 gives Yr 23 and Mo 4, and the day
            ' part is not used here.
            Tempor.Yr = Int(KabDim.Dt(DrwGra.Xw) / 10000)
            Tempor.Mo = Int((KabDim.Dt(DrwGra.Xw) - 10000 * Tempor.Yr) / 100)

            ' Mo0 starts at 0, so the first bar in the window gets a line and label unless its
            ' month part is 0. After that, only a bar whose month differs from the previous bar's
            ' gets one.
            If Tempor.Mo0 <> Tempor.Mo Then
                Tempor.Mo0 = Tempor.Mo

                ' The line runs from the chart bottom (Ay0) to its top (Ay1) at this bar's x; t1
                ' keeps the bottom y so the labels print just below the chart.
                DrwGra.Yw = DrwAxe.Ay0
                Call WLDSCR()
                Tempor.t0 = DrwGra.Xs
                Tempor.t1 = DrwGra.Ys
                DrwGra.Yw = DrwAxe.Ay1
                Call WLDSCR()
                g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, _
                                            Tempor.t0, Tempor.t1)
                g.DrawString(Tempor.Mo0, DrwPen.FntR09, DrwPen.BrBlk, _
                                            DrwGra.Xs - 8, Tempor.t1 + 5)

                ' Yr0 starts at -1, so the first month label also gets a year, printed as 2000
                ' plus the two-digit part, 20 px below the chart.
                If Tempor.Yr0 <> Tempor.Yr Then
                    Tempor.Yr0 = Tempor.Yr
                    g.DrawString(2000 + Tempor.Yr0, DrwPen.FntR09, DrwPen.BrBlk, _
                                            DrwGra.Xs - 8, Tempor.t1 + 20)
                End If

            End If

        Next

    End Sub
#End Region

#Region "数値表示"
    ''' <summary>
    ''' Fills the text boxes for bar Tempor.n and does nothing unless n is positive and within
    ''' Kst..Ken. Callers set n first: MyGraph and the scroll handler use Ken, and the mouse handler
    ''' uses the hovered bar.
    ''' </summary>
    Private Sub DISP_KAB()
        Dim dd As Single, mm As Single, yy As Single

        If Tempor.n > 0 And KabDim.Kst <= Tempor.n And _
              Tempor.n <= KabDim.Ken Then

            ' The integer divisions split Dt by its digits: 230415 gives yy 23, mm 4 and dd 15,
            ' shown as 2023/04/15. Right("0" & …, 2) pads month and day to two digits.
            yy = KabDim.Dt(Tempor.n) \ 10000
            Tempor.ss = FNNUM(2000 + yy)
            mm = (KabDim.Dt(Tempor.n) - 10000 * yy) \ 100
            Tempor.ss += "/" & Microsoft.VisualBasic.Right("0" & FNNUM(mm), 2)
            dd = KabDim.Dt(Tempor.n) - 10000 * yy - 100 * mm
            Tempor.ss += "/" & Microsoft.VisualBasic.Right("0" & FNNUM(dd), 2)
            TextBox1.Text = Tempor.ss  '日付
            TextBox2.Text = KabDim.St(Tempor.n)  '始値
            TextBox3.Text = KabDim.Hi(Tempor.n)  '高値
            TextBox4.Text = KabDim.Lo(Tempor.n)  '安値
            TextBox5.Text = KabDim.En(Tempor.n)  '終値
            TextBox6.Text = KabDim.Dk(Tempor.n)   '出来高

            ' A -9999 entry leaves TextBox7 untouched, so the box keeps the text of the bar shown
            ' before.
            If SPWave.SP(Tempor.n) <> -9999.0# Then
                ' Rounds to two decimals: 12.3456 × 100 = 1234.56, CInt gives 1235, and dividing
                ' by 100 gives 12.35. CInt rounds exact halves to the even integer.
                Tempor.u = CInt(SPWave.SP(Tempor.n) * 100) / 100
                TextBox7.Text = Format(Tempor.u, "####.#0")
            End If
            TextBox8.Text = Format(MovAve.SMKR(Tempor.n), "###.#0")
            TextBox9.Text = Format(MovAve.MKR(Tempor.n), "###.#0")

        End If

    End Sub

#End Region

#Region "HScrollBar1_Scroll"
    ''' <summary>
    ''' The new thumb position becomes the window's last bar, and Kst follows so the window always
    ''' holds Ndsp bars. The form is cleared first because drawing goes straight onto its surface
    ''' and old strokes would stay. Ranges, bands and text boxes are then redone in the same order
    ''' as MyGraph.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll

        Dim g As System.Drawing.Graphics = Me.CreateGraphics
        g.Clear(SystemColors.ActiveBorder)

        ' For example, NewValue 300 gives Ken 300 and Kst 151.
        KabDim.Ken = e.NewValue
        KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1

        '-----------------------------------------------------
        ' 座標寸法関連 -> 各グラフ
        '-----------------------------------------------------
        Call EachCalculation()

        '-----------------------------------------------------
        ' 各グラフを描く
        '-----------------------------------------------------
        Call DrawEachGraph()

        Tempor.n = KabDim.Ken       '/* 1本分の表示 */
        DISP_KAB()

    End Sub
#End Region

#Region "DrwSpwave_MouseMove"

    ''' <summary>
    ''' Maps the pointer to a bar index using dx0, dx1, dy0 and dy1 from XaxSec and dlt from
    ''' GraRosoku, so the mapping reflects the last drawn window. It then shows that bar's values.
    ''' </summary>
    Private Sub DrwSpwave_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        Tempor.x = e.X
        Tempor.y = e.Y

        ' Inside the chart's vertical span, an x between dx0 and dx1 picks a bar at dlt px per
        ' bar. With dlt 5, x = dx0 + 12 gives Int(2.4) = 2 and n = Kst + 1. A pointer past either
        ' side clamps to Kst or Ken.
        If Tempor.dy1 <= Tempor.y And Tempor.y <= Tempor.dy0 Then

            If Tempor.x > Tempor.dx1 Then
                Tempor.n = KabDim.Ken
            ElseIf Tempor.x < Tempor.dx0 Then
                Tempor.n = KabDim.Kst
            Else
                '/*Sheet上のマウス座標->Dt,Yw,Dk,PerdOfZ,Dw,Dt
                Tempor.n = KabDim.Kst + Int((Tempor.x - Tempor.dx0) / Tempor.dlt) - 1
            End If
        Else
            ' Above or below the chart only the side matters: left of the chart shows Kst,
            ' anywhere else shows Ken.
            If Tempor.x < Tempor.dx0 Then
                Tempor.n = KabDim.Kst
            Else
                Tempor.n = KabDim.Ken
            End If
        End If
        DISP_KAB()

    End Sub
#End Region

#Region "FNNUM 数値->文字列への変換"
    ''' <summary>
    ''' Str puts a leading space before a non-negative number and a minus before a negative one. Mid
    ''' from position 2 drops that first character, and the negative branches put the minus back.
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
#End Region


#Region "WSCOEF"
    ' ******基本座標
    Public Sub WSCOEF()

        ' Computes the linear world-to-screen factors for the current DrwGra bounds, and WLDSCR
        ' uses them until the next call. Ys0 is the band's lower screen edge and Yw0 its lower
        ' value, so Ytrn is negative. For a price band of 800..1500 over 225 px, Ytrn = -225 / 700
        ' ≈ -0.32 px per unit.
        DrwGra.Xtrn = (DrwGra.Xs1 - DrwGra.Xs0) / (DrwGra.Xw1 - DrwGra.Xw0)
        ' Pauses an attached debugger when the band's value range is empty, the case that makes
        ' the Ytrn divisor zero.
        If DrwGra.Yw1 = DrwGra.Yw0 Then
            System.Diagnostics.Debugger.Break()
        End If
        DrwGra.Ytrn = (DrwGra.Ys1 - DrwGra.Ys0) / (DrwGra.Yw1 - DrwGra.Yw0)

    End Sub
#End Region

#Region "WLDSCR"
    '******室内作業座標から画面座標へ変換***************************************
    Public Sub WLDSCR()

        ' Converts DrwGra.Xw/Yw into screen DrwGra.Xs/Ys with the factors from the last WSCOEF.
        ' Continuing the price example, 1150 maps to Ys0 − 112.5, halfway up the band.
        DrwGra.Xs = DrwGra.Xs0 + DrwGra.Xtrn * (DrwGra.Xw - DrwGra.Xw0)
        DrwGra.Ys = DrwGra.Ys0 + DrwGra.Ytrn * (DrwGra.Yw - DrwGra.Yw0)

    End Sub
#End Region


    '-----------------------------------------------------
    ' 各グラフを描く
    '-----------------------------------------------------

#Region "DrawEachGraph"
    ''' <summary>
    ''' Draws separators and captions, sets the chart rectangle and x mapping, then draws the price
    ''' band and the three lower bands in turn.
    ''' </summary>
    Public Sub DrawEachGraph()

        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        ' GraWhole must run before XaxSec, which reads Alft, Awid, Atop and Ahgt. XaxSec must run
        ' before GraRosoku, which needs the x mapping, Ys0 and Ys1, and the dx bounds used to
        ' compute dlt.
        Call GraNam()        '罫線の描画 罫線の数値
        Call GraWhole()       '全体座標寸法アサイン
        Call XaxSec()        'Ｘ座標上座標Log
        Call GraRosoku()     'ローソク足の描画

        ' GraMav makes no WSCOEF call of its own; it draws with the price mapping GraRosoku has
        ' just set.
        Call GraMav()        '移動平均線

        '移動平均線の凡例
        Tempor.t0 = PB2lft + 590
        ' Legend strokes 60 px long below the chart, blue then green, the same colours GraMav uses
        ' for SMAV and MAV.
        Tempor.t1 = PB2top + 485
        g.DrawLine(Pens.Blue, Tempor.t0, Tempor.t1, _
            Tempor.t0 + 60, Tempor.t1)
        Tempor.t0 = PB2lft + 690
        Tempor.t1 = PB2top + 485
        g.DrawLine(Pens.Green, Tempor.t0, Tempor.t1, _
            Tempor.t0 + 60, Tempor.t1)

        '-----------------------------------------------------
        ' 乖離率線
        '-----------------------------------------------------
        DrwGra.Xw0 = KabDim.Kst - 1
        ' The Xw bounds are reset to the same one-bar margins used above, so bars line up across
        ' all bands.
        DrwGra.Xw1 = KabDim.Ken + 1
        DrwGra.Yw0 = DrwAxe.Zmin
        DrwGra.Yw1 = DrwAxe.Zmax
        DrwGra.Ys1 = DrwGra.Ys0

        ' Ys0 still holds the price band's bottom, PB2top + 225 by default, which becomes this
        ' band's top; its bottom is Yunt × Zrat = 75 px lower. The next two bands repeat this step
        ' and cover PB2top + 300..375 and + 375..450.
        DrwGra.Ys0 = DrwGra.Ys1 + NumGra.Yunt * NumGra.Zrat

        Call WSCOEF()

        Call GraDek()        '乖離率

        '罫線の描画
        DrwGra.Xw = DrwGra.Xw0 : DrwGra.Yw = DrwAxe.Zmax
        ' The frame's corners come from mapping (Xw0, Zmax) and (Xw1, Zmin), the band's top-left
        ' and bottom-right.
        Call WLDSCR()
        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = DrwGra.Xw1 : DrwGra.Yw = DrwAxe.Zmin
        Call WLDSCR()
        g.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, _
            DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)


        '-----------------------------------------------------
        ' ＳＰ波グラフ
        '-----------------------------------------------------
        DrwGra.Yw0 = DrwAxe.Wmin
        ' The y range switches to the W set filled from MNXSPR; the Xw bounds carry over unchanged
        ' from the block above.
        DrwGra.Yw1 = DrwAxe.Wmax

        DrwGra.Ys1 = DrwGra.Ys0
        DrwGra.Ys0 = DrwGra.Ys1 + NumGra.Yunt * NumGra.Wrat

        Call WSCOEF()
        Call GraSpw()  'ＳＰ波のグラフ

        '罫線の描画
        DrwGra.Xw = DrwGra.Xw0 : DrwGra.Yw = DrwAxe.Wmax
        Call WLDSCR()
        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = DrwGra.Xw1 : DrwGra.Yw = DrwAxe.Wmin
        Call WLDSCR()
        g.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, _
            DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)

        '-----------------------------------------------------
        ' マーケット・モーメンタム
        '-----------------------------------------------------
        DrwGra.Yw0 = DrwAxe.Umin
        ' U range from MNXMKR; this is the bottom band, ending at PB2top + 450 with the default
        ' ratios.
        DrwGra.Yw1 = DrwAxe.Umax
        DrwGra.Ys1 = DrwGra.Ys0
        DrwGra.Ys0 = DrwGra.Ys1 + NumGra.Yunt * NumGra.Urat

        Call WSCOEF()

        Call GraMkr()    'マーケットモーメンタム

        '罫線の描画
        DrwGra.Xw = DrwGra.Xw0 : DrwGra.Yw = DrwAxe.Umax
        Call WLDSCR()
        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = DrwGra.Xw1 : DrwGra.Yw = DrwAxe.Umin
        Call WLDSCR()
        g.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, _
            DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)


    End Sub
#End Region

#Region "GraRosoku ローソク足のグラフ"
    ''' <summary>
    ''' Draws the price band: grid lines with value labels, one candle per bar, and circles at the
    ''' closing value of the Imnx bars in view. Its WSCOEF call sets the price mapping that GraMav
    ''' then uses.
    ''' </summary>
    Public Sub GraRosoku()

        Dim yStart As Single, yEnd As Single, yLow As Single
        Dim ee As Exception
        Dim yHigh As Single
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        '-----------------------------------------------------
        '　X座標   DrwGra  LOGICAL
        '-----------------------------------------------------
        DrwGra.Xw0 = KabDim.Kst - 1  '/* グラフの両端を越える */
        DrwGra.Xw1 = KabDim.Ken + 1  '/* グラフの両端を越える */

        '　　　　　　　Ｙ軸 DrwAxe  LOGICAL
        DrwGra.Yw0 = DrwAxe.Ymin
        ' Uses the rounded price range from EachCalculation, so Ymin lies on Ys0 and Ymax on Ys1.
        DrwGra.Yw1 = DrwAxe.Ymax

        '---------------------
        '  罫線の描画と数値の設定
        '---------------------
        DrwAxe.Dy = NumGra.Yunt * NumGra.Yrat
        Call WSCOEF()

        For DrwGra.Yw = DrwAxe.Ymin + DrwAxe.Yntv To DrwAxe.Ymax _
            Step DrwAxe.Yntv

            ' The grid starts one step above Ymin, where the frame's bottom edge already lies, and
            ' runs up to Ymax.
            DrwGra.Xw = DrwGra.Xw0

            Call WLDSCR()
            Tempor.t0 = DrwGra.Xs
            Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = DrwGra.Xw1
            Call WLDSCR()

            g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, _
                Tempor.t0, Tempor.t1)

            Tempor.u = Str(DrwGra.Yw).Length
            ' Each label moves left 7 px per character of Str(Yw); Str's leading space counts, so
            ' 1200 moves 35 px.
            Tempor.t = Int(Str(DrwGra.Yw).Length)
            g.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrBlk, _
            Tempor.t0 - Tempor.t * 7, Tempor.t1 - 10)

        Next


        '-----------------------------------------------------
        '  ローソク足の描画
        '-----------------------------------------------------
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken

            Tempor.t = KabDim.Dt(DrwGra.Xw)

            DrwGra.Yw = KabDim.St(DrwGra.Xw)
            Call WLDSCR()
            yStart = DrwGra.Ys

            DrwGra.Yw = KabDim.En(DrwGra.Xw)
            Call WLDSCR()
            yEnd = DrwGra.Ys

            DrwGra.Yw = KabDim.Hi(DrwGra.Xw)
            Call WLDSCR()
            yHigh = DrwGra.Ys

            DrwGra.Yw = KabDim.Lo(DrwGra.Xw)
            Call WLDSCR()
            yLow = DrwGra.Ys
            ' Screen Y grows downward. yStart < yEnd means the open plots above the close, a falling
            ' day drawn blue; yStart > yEnd is a rising day drawn red. Bodies are 3 px wide, centred
            ' on Xs.
            If yStart < yEnd Then
                g.FillRectangle(Brushes.Blue, DrwGra.Xs - 1, yStart, 3, yEnd - yStart)
                g.DrawLine(Pens.Blue, DrwGra.Xs, yHigh, DrwGra.Xs, yLow)
            ElseIf yStart > yEnd Then
                g.FillRectangle(Brushes.Red, DrwGra.Xs - 1, yEnd, 3, yStart - yEnd)
                g.DrawLine(Pens.Red, DrwGra.Xs, yHigh, DrwGra.Xs, yLow)

            Else
                ' When open and close map to the same y, a 3 px horizontal tick is drawn with the
                ' wick. A drawing exception here skips the remaining bars and jumps to the circle
                ' step.
                Try
                    g.DrawLine(Pens.DarkCyan, DrwGra.Xs - 1, yStart, DrwGra.Xs + 1, yStart)
                    g.DrawLine(Pens.DarkCyan, DrwGra.Xs, yHigh, DrwGra.Xs, yLow)
                Catch ee
                    GoTo ENDSUB
                End Try

            End If

        Next

' dlt is the bar spacing, (dx1 − dx0) / (Ndsp + 1), which is 755 / 151 = 5 px by default. It sets
' the circle radius and is also read by DrwSpwave_MouseMove to turn a pointer x into a bar index.
ENDSUB:
        '-----------------------------------------------------
        '　ボラティリィティだまの表示
        '-----------------------------------------------------
        Tempor.dlt = (Tempor.dx1 - Tempor.dx0) / (KabDim.Ndsp + 1)
        ' ind starts from ind0 and flips on every Tnt, whether or not that bar is in view. Each
        ' Imnx entry therefore keeps its colour at any scroll position: blue when ind is 0, red
        ' otherwise.
        Tempor.ind = Tempor.ind0

        ' Only Imnx entries within Kst..Ken get a circle, centred on En at that bar.
        For SPWave.Tnt = 1 To SPWave.Ntnt
            If KabDim.Kst <= SPWave.Imnx(SPWave.Tnt) And _
                SPWave.Imnx(SPWave.Tnt) <= KabDim.Ken Then
                Tempor.t = KabDim.Dt(SPWave.Imnx(SPWave.Tnt))
                DrwGra.Xw = SPWave.Imnx(SPWave.Tnt)
                DrwGra.Yw = KabDim.En(DrwGra.Xw)
                WLDSCR()
                If Tempor.ind = 0 Then
                    g.DrawEllipse(DrwPen.myBlu, DrwGra.Xs - Tempor.dlt, DrwGra.Ys - Tempor.dlt, _
                        2 * Tempor.dlt, 2 * Tempor.dlt)
                Else
                    g.DrawEllipse(DrwPen.myRed, DrwGra.Xs - Tempor.dlt, DrwGra.Ys - Tempor.dlt, _
                        2 * Tempor.dlt, 2 * Tempor.dlt)
                End If
            End If
            Tempor.ind = (Tempor.ind + 1) Mod 2

        Next

    End Sub
#End Region

#Region "GraMav 移動平均線ほか"
    '移動平均線
    Public Sub GraMav()
        ' Plots SMAV and MAV as lines in the price band using the mapping from GraRosoku, then
        ' draws the band's frame.
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        '-------------------------------------------------------------
        ' 移動平均線
        '-------------------------------------------------------------
        Tempor.ind = 0  '/* 初期設定 */

        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            ' Bars before index SMOV are skipped, as are -9999 entries. The first usable point is
            ' drawn as a 1 px dot, and each later usable point is joined to the previous one, so a
            ' -9999 gap inside the window is bridged by a straight segment.
            If DrwGra.Xw >= MovAve.SMOV Then

                If MovAve.SMAV(DrwGra.Xw) <> -9999.0# Then

                    If Tempor.ind = 0 Then

                        Tempor.ind = 1 '/* 計算開始 */
                        DrwGra.Yw = MovAve.SMAV(DrwGra.Xw)
                        Call WLDSCR()
                        Try
                            g.FillRectangle(DrwPen.BrBlu, DrwGra.Xs, DrwGra.Ys, 1, 1)
                            Tempor.t0 = DrwGra.Xs
                            Tempor.t1 = DrwGra.Ys
                        Catch ex As Exception
                            ' A drawing exception on the first point ends the SMAV line and moves
                            ' on to MAV.
                            GoTo ENDSUB2
                        End Try
                    Else
                        DrwGra.Yw = MovAve.SMAV(DrwGra.Xw)
                        Call WLDSCR()
                        g.DrawLine(Pens.Blue, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                        Tempor.t0 = DrwGra.Xs
                        Tempor.t1 = DrwGra.Ys
                    End If

                End If
            End If
        Next
ENDSUB2:
        ' Reset so the MAV line begins with its own first point and does not join onto SMAV's
        ' last.
        Tempor.ind = 0  '/* 初期設定 */

        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            ' Same walk as above for MAV, starting at index LMOV and drawn in green.
            If DrwGra.Xw >= MovAve.LMOV Then
                If MovAve.MAV(DrwGra.Xw) <> -9999.0# Then
                    If Tempor.ind = 0 Then
                        Tempor.ind = 1 '/* 計算開始 */
                        DrwGra.Yw = MovAve.MAV(DrwGra.Xw)
                        Call WLDSCR()
                        Try
                            g.FillRectangle(DrwPen.BrGrn, DrwGra.Xs, DrwGra.Ys, 1, 1)
                            Tempor.t0 = DrwGra.Xs
                            Tempor.t1 = DrwGra.Ys
                        Catch ex As Exception
                            GoTo ENDSUB3
                        End Try
                    Else
                        DrwGra.Yw = MovAve.MAV(DrwGra.Xw)
                        Call WLDSCR()
                        g.DrawLine(Pens.Green, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                    End If
                End If
            End If
        Next

ENDSUB3:
        '-----------------------------------------------------
        ' 罫線の描画
        '-----------------------------------------------------
        DrwGra.Xw = KabDim.Kst - 1 : DrwGra.Yw = DrwAxe.Ymax
        ' The frame runs from (Kst−1, Ymax) to (Ken+1, Ymin), the price band's full width and
        ' height.
        Call WLDSCR()
        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = KabDim.Ken + 1 : DrwGra.Yw = DrwAxe.Ymin
        Call WLDSCR()
        g.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, _
            DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)

    End Sub
#End Region

#Region "GraDek 乖離率線のグラフ "
    '乖離率のグラフ
    Public Sub GraDek()
        ' Draws the Z band: grid lines with red labels, then a red vertical line for each bar from
        ' value 0 up to Dk. MAXDEK pins Zmin at 0, so the baseline is the band's bottom edge.
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        '---------------------
        ' 罫線と数値の表示
        '---------------------
        For DrwGra.Yw = DrwAxe.Zmin + DrwAxe.Zntv To DrwAxe.Zmax Step DrwAxe.Zntv

            DrwGra.Xw = KabDim.Kst - 1
            Call WLDSCR()
            Tempor.t0 = DrwGra.Xs
            Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = KabDim.Ken + 1
            Call WLDSCR()

            g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, _
            Tempor.t0, Tempor.t1)

            Tempor.t = Int(Str(DrwGra.Yw).Length)
            g.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrRed, _
            Tempor.t0 - Tempor.t * 7, Tempor.t1 - 10)

        Next

        For DrwGra.Xw = KabDim.Kst To KabDim.Ken   '/*全期間平均は除く*/
            ' t1 keeps the screen y of zero, so each bar's line runs from there to Dk at the same
            ' x.
            DrwGra.Yw = 0
            Call WLDSCR()
            Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            DrwGra.Yw = KabDim.Dk(DrwGra.Xw)
            Call WLDSCR()

            g.DrawLine(Pens.Red, DrwGra.Xs, Tempor.t1, DrwGra.Xs, DrwGra.Ys)

        Next

    End Sub
#End Region

#Region "GraSpw ＳＰ波のグラフ"
    ''' <summary>
    ''' Draws the W band: a grid with green labels, a dashed zero line when the range spans zero,
    ''' and the SP line drawn segment by segment between consecutive Imnx entries.
    ''' </summary>
    Public Sub GraSpw()

        Dim pnm As System.Drawing.Pen
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        pnm = New Pen(Color.Green)
        pnm.DashStyle = Drawing2D.DashStyle.Dash

        '---------------------
        '  罫線の描画と数値の設定
        '---------------------
        For DrwGra.Yw = DrwAxe.Wmin + DrwAxe.Wntv To DrwAxe.Wmax _
            Step DrwAxe.Wntv

            DrwGra.Xw = KabDim.Kst - 1
            Call WLDSCR()
            Tempor.t0 = DrwGra.Xs
            Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = KabDim.Ken + 1
            Call WLDSCR()

            g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, _
            Tempor.t0, Tempor.t1)

            Tempor.t = Int(Str(DrwGra.Yw).Length)
            ' Negative labels move left 8 px per character, others 7.
            If DrwGra.Yw < 0 Then
                Tempor.n = 8
            Else
                Tempor.n = 7
            End If

            g.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrGrn, _
                        Tempor.t0 - Tempor.t * Tempor.n, Tempor.t1 - 10)

        Next


        ' The dashed zero line is drawn only when zero lies strictly inside the band's range.
        If DrwAxe.Wmin < 0 And DrwAxe.Wmax > 0 Then
            DrwGra.Yw = 0
            DrwGra.Xw = KabDim.Kst - 1
            Call WLDSCR()
            Tempor.t0 = DrwGra.Xs
            Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = KabDim.Ken + 1
            Call WLDSCR()
            g.DrawLine(pnm, DrwGra.Xs, DrwGra.Ys, _
            Tempor.t0, Tempor.t1)
        End If


        '-----------------------------------------------------
        ' ###  区間ごとの区間の中点 ###
        '-----------------------------------------------------
        For SPWave.Tnt = 1 To SPWave.Ntnt

            ' Segment Tnt runs from Imnx(Tnt) to Imnx(Tnt + 1), and the last segment runs to Nkab.
            ' Neighbouring segments share their boundary bar, so that bar is visited twice.
            Tempor.i0 = SPWave.Imnx(SPWave.Tnt)
            Tempor.i9 = SPWave.Imnx(SPWave.Tnt + 1)
            If SPWave.Tnt = SPWave.Ntnt Then
                Tempor.i9 = KabDim.Nkab
            End If
            ' Reset for each segment, so segments are drawn as separate lines and never joined to
            ' one another.
            Tempor.ind = 0
            For Tempor.i = Tempor.i0 To Tempor.i9   '/* 始点と終点をまたぐ */

                DrwGra.Xw = Tempor.i

                ' Only bars inside the window whose SP is not -9999 are plotted.
                If KabDim.Kst <= Tempor.i And Tempor.i <= KabDim.Ken And _
                SPWave.SP(Tempor.i) <> -9999 Then

                    DrwGra.Yw = SPWave.SP(Tempor.i)

                    Call WLDSCR()
                    ' Pauses an attached debugger when the mapped point is at or above the form's
                    ' top edge.
                    If DrwGra.Ys <= 0 Then
                        System.Diagnostics.Debugger.Break()
                    End If

                    If Tempor.ind = 0 Then

                        ' If the segment's first bar is in view, the segment starts from value 0
                        ' and rises to its SP values. If the segment began left of the window, it
                        ' starts at the first visible SP value instead; for example, segment
                        ' 120..160 with Kst 131 starts at SP(131).
                        If Tempor.i = Tempor.i0 Then
                            'ＳＰ波中点を表示を、始点から表示する
                            DrwGra.Yw = 0
                        Else
                            DrwGra.Yw = SPWave.SP(Tempor.i)
                        End If

                        If DrwGra.Ys <= 0 Then
                            System.Diagnostics.Debugger.Break()
                        End If

                        Try
                            Call WLDSCR()
                            Tempor.ind = 1
                            g.FillRectangle(DrwPen.BrGrn, DrwGra.Xs, DrwGra.Ys, 1, 1)
                            Tempor.t0 = DrwGra.Xs
                            Tempor.t1 = DrwGra.Ys
                        Catch ex As Exception
                            ' A drawing exception drops the rest of this segment and continues
                            ' with the next Tnt.
                            GoTo ENDSUB9
                        End Try
                    Else

                        DrwGra.Yw = SPWave.SP(Tempor.i)
                        Call WLDSCR()
                        g.DrawLine(DrwPen.myGrn, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                        Tempor.t0 = DrwGra.Xs
                        Tempor.t1 = DrwGra.Ys
                    End If
                End If
            Next
ENDSUB9:
        Next


    End Sub

#End Region

#Region "GraMkr マーケットモーメンタムのグラフ"
    ''' <summary>
    ''' Draws the U band: a grid with blue labels and a dashed blue zero line when the range spans
    ''' zero. SMKR (blue, from index SMOV) and MKR (green, from index LMOV) are then drawn with the
    ''' same first-dot-then-join walk as GraMav.
    ''' </summary>
    Public Sub GraMkr()
        Dim g As System.Drawing.Graphics = Me.CreateGraphics
        Dim pnm As System.Drawing.Pen

        pnm = New Pen(Color.Blue)
        pnm.DashStyle = Drawing2D.DashStyle.Dash

        '---------------------
        '  罫線の描画と数値の設定
        '---------------------

        For DrwGra.Yw = DrwAxe.Umin To DrwAxe.Umax _
            Step DrwAxe.Untv

            ' This grid starts at Umin itself, so the band's bottom edge also gets a line and a
            ' label.
            DrwGra.Xw = KabDim.Kst - 1
            Call WLDSCR()
            Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = KabDim.Ken + 1
            Call WLDSCR()

            g.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, _
            Tempor.t0, Tempor.t1)

            Tempor.t = Int(Str(DrwGra.Yw).Length)

            If DrwGra.Yw < 0 Then
                Tempor.n = 8
            Else
                Tempor.n = 7
            End If
            g.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrBlu, _
                        Tempor.t0 - Tempor.t * Tempor.n, Tempor.t1 - 10)

        Next
        If DrwAxe.Umin < 0 And DrwAxe.Umax > 0 Then
            DrwGra.Yw = 0
            DrwGra.Xw = KabDim.Kst - 1
            Call WLDSCR()
            Tempor.t0 = DrwGra.Xs
            Tempor.t1 = DrwGra.Ys
            DrwGra.Xw = KabDim.Ken + 1
            Call WLDSCR()
            g.DrawLine(pnm, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
        End If


        '-------------------------------------------------------------
        ' 移動平均線
        '-------------------------------------------------------------
        Tempor.ind = 0  '/* 初期設定 */

        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If DrwGra.Xw >= MovAve.SMOV Then

                If MovAve.SMKR(DrwGra.Xw) <> -9999.0# Then

                    If Tempor.ind = 0 Then

                        Tempor.ind = 1 '/* 計算開始 */
                        DrwGra.Yw = MovAve.SMKR(DrwGra.Xw)
                        Call WLDSCR()
                        Try
                            g.FillRectangle(DrwPen.BrBlu, DrwGra.Xs, DrwGra.Ys, 1, 1)
                            Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                        Catch ex As Exception
                            GoTo ENDSUB5
                        End Try
                    Else
                        DrwGra.Yw = MovAve.SMKR(DrwGra.Xw)
                        Call WLDSCR()
                        g.DrawLine(DrwPen.myBlu, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                    End If
                End If
            End If
        Next

' Reset so the MKR line begins with its own first point.
ENDSUB5:
        Tempor.ind = 0  '/* 初期設定 */

        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If DrwGra.Xw >= MovAve.LMOV Then
                If MovAve.MKR(DrwGra.Xw) <> -9999.0# Then
                    If Tempor.ind = 0 Then
                        Tempor.ind = 1 '/* 計算開始 */
                        DrwGra.Yw = MovAve.MKR(DrwGra.Xw)
                        Call WLDSCR()
                        Try
                            g.FillRectangle(DrwPen.BrGrn, DrwGra.Xs, DrwGra.Ys, 1, 1)
                            Tempor.t0 = DrwGra.Xs
                            Tempor.t1 = DrwGra.Ys
                        Catch ex As Exception
                            ' A drawing exception on MKR's first point ends the whole method.
                            Exit Sub
                        End Try
                    Else
                        DrwGra.Yw = MovAve.MKR(DrwGra.Xw)
                        Call WLDSCR()
                        g.DrawLine(DrwPen.myGrn, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys)
                        Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
                    End If
                End If
            End If
        Next

    End Sub
#End Region

#Region "Button1_Click"
    ''' <summary>
    ''' Advances MeiLst.Napp by one and wraps to 1 after Nmei (with Nmei 5, 5 becomes 1). It then
    ''' opens a new Meigara form and leaves this one open.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim frm As New Meigara : MeiLst.Napp += 1
        If MeiLst.Napp > MeiLst.Nmei Then MeiLst.Napp = 1
        Beep()
        frm.Show()

    End Sub
#End Region

#Region "Button2_Click"
    ''' <summary>
    ''' End stops the whole application at once, not just this form.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Beep()
        End
    End Sub
#End Region

#Region "Button4_Click"
    ''' <summary>
    ''' Opens a new SelSpwave form and leaves this one open.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim frm As New SelSpwave
        frm.Show()
    End Sub
#End Region

#Region "Button3_Click"
    ''' <summary>
    ''' Opens a new mnuTechAnal form and leaves this one open.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim frm As New mnuTechAnal
        frm.Show()

    End Sub
#End Region

End Class

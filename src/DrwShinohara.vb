''' <summary>
''' Draws a three-panel chart of a 150-bar window of daily price data and shows the values for one
''' bar in text boxes. Load sizes the controls from the screen and the B5size frame, then calls
''' MyGraph, which also runs on every Paint. MyGraph first sets each panel's value range and grid
''' step (EachCalculation), then draws the titles, month lines, candlesticks, the AR/BR lines and
''' five more lines (DrawEachGraph), then fills the boxes for the last bar. Panels share the DrwGra
''' mapping state, so they must be drawn top to bottom in order. Scrolling moves the window and
''' redraws; moving the mouse picks which bar the boxes show.
''' </summary>
Public Class DrwShinohara
    ''' <summary>
    ''' Ylen is the total pixel height shared by the three panels; Xcnt is the horizontal centre of
    ''' the form, used to place the buttons.
    ''' </summary>
    Dim Ylen As Integer, Xcnt As Integer
    ''' <summary>
    ''' Text of the panel titles drawn by GraNam: row 0 for the price panel, row 1 for AR/BR, row 2
    ''' for CR and the rest.
    ''' </summary>
    Dim Ltr(2, 2) As String, Ltr1 As String
    ''' <summary>
    ''' Makes the form fill the primary screen, then lays out every control relative to the centred
    ''' outer frame, sets up the scroll window over the last 150 bars and draws the first chart.
    ''' </summary>
    Private Sub DrwShinohara_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = Screen.PrimaryScreen.Bounds.Left
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = Screen.PrimaryScreen.Bounds.Top
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        Me.Text = Tempor.TIT
        Beep()
        'Size for Outer Frame
        PBsize.PB1lft = (Me.Width - B5size.Z5wid) / 2
        PBsize.PB1wid = B5size.Z5wid
        PBsize.PB1top = (Me.Height - B5size.Z5hgt) / 2
        PBsize.PB1hgt = B5size.Z5hgt
        Xcnt = Me.Width \ 2
        Button1.Width = 180
        Button1.Height = 30
        Button2.Width = 180
        Button2.Height = 30
        Button3.Width = 180
        Button3.Height = 30
        Button4.Width = 180
        Button4.Height = 30
        ' The four 180-pixel buttons sit in one row 50 pixels above the frame bottom with 20-pixel
        ' gaps; from left to right they are Button2 (Xcnt-390), Button3, Button4 and Button1
        ' (Xcnt+210).
        Button1.Top = PBsize.PB1top + PBsize.PB1hgt - 50
        Button1.Left = Xcnt + 210
        Button2.Top = PBsize.PB1top + PBsize.PB1hgt - 50
        Button2.Left = Xcnt - 390
        Button3.Top = PBsize.PB1top + PBsize.PB1hgt - 50
        Button3.Left = Xcnt - 190
        Button4.Top = PBsize.PB1top + PBsize.PB1hgt - 50
        Button4.Left = Xcnt + 10
        ' PB2 is the inner plot area, 755 by 450 pixels, shifted 55 right of centre to leave room
        ' for y-axis labels and 50 up to leave room for the date labels below it.
        PBsize.PB2wid = 755
        PBsize.PB2lft = PBsize.PB1lft + (PBsize.PB1wid - PBsize.PB2wid) \ 2 + 55
        PBsize.PB2hgt = 450
        PBsize.PB2top = PBsize.PB1top + (PBsize.PB1hgt - PBsize.PB2hgt) \ 2 - 50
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
        TextBox10.Width = 50
        TextBox10.Height = 10
        TextBox11.Width = 50
        TextBox11.Height = 10
        TextBox12.Width = 50
        TextBox12.Height = 10
        TextBox13.Width = 50
        TextBox13.Height = 10
        TextBox14.Width = 50
        TextBox14.Height = 10
        ' Two rows of value boxes along the frame top: row one holds date and the bar's prices,
        ' row two holds the seven indicator values, each with a caption label just to its left.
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
        TextBox8.Top = PBsize.PB1top + 20
        TextBox8.Left = PBsize.PB1lft + 274
        TextBox9.Top = PBsize.PB1top + 20
        TextBox9.Left = PBsize.PB1lft + 361
        TextBox10.Top = PBsize.PB1top + 20
        TextBox10.Left = PBsize.PB1lft + 448
        TextBox11.Top = PBsize.PB1top + 20
        TextBox11.Left = PBsize.PB1lft + 535
        TextBox12.Top = PBsize.PB1top + 20
        TextBox12.Left = PBsize.PB1lft + 622
        TextBox13.Top = PBsize.PB1top + 20
        TextBox13.Left = PBsize.PB1lft + 709
        TextBox14.Top = PBsize.PB1top + 20
        TextBox14.Left = PBsize.PB1lft + 796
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
        Label8.Top = PBsize.PB1top + 25
        Label8.Left = PBsize.PB1lft + 250
        Label9.Top = PBsize.PB1top + 25
        Label9.Left = PBsize.PB1lft + 337
        Label10.Top = PBsize.PB1top + 25
        Label10.Left = PBsize.PB1lft + 424
        Label11.Top = PBsize.PB1top + 25
        Label11.Left = PBsize.PB1lft + 511
        Label12.Top = PBsize.PB1top + 25
        Label12.Left = PBsize.PB1lft + 598
        Label13.Top = PBsize.PB1top + 25
        Label13.Left = PBsize.PB1lft + 685
        Label14.Top = PBsize.PB1top + 25
        Label14.Left = PBsize.PB1lft + 772
        Label15.Top = PBsize.PB1top + 3
        Label15.Left = PBsize.PB1lft
        ' Str puts a leading space before a positive code, so the caption reads as a code and a
        ' name with a space between them.
        Label15.Text = Str(MeiLst.Cod) & " " & MeiLst.Mei

        ' The scroll bar matches the plot width and sits under the date labels drawn at
        ' PB1top+520.
        HScrollBar1.Left = PBsize.PB1lft + 85
        HScrollBar1.Width = PBsize.PB2wid
        HScrollBar1.Top = PBsize.PB1top + 540
        ' Panel heights follow the 3:1:1 ratios: Yunt = 440 \ 5 = 88, so the panels are 264, 88
        ' and 88 pixels tall; starting 10 below PB2top, the lowest panel ends at PB2top+450, the
        ' bottom of the plot area.
        Ylen = 440
        NumGra.Yrat = 3 : NumGra.Zrat = 1 : NumGra.Wrat = 1
        NumGra.Trat = NumGra.Yrat + NumGra.Zrat + NumGra.Wrat
        NumGra.Yunt = Ylen \ NumGra.Trat
        ' Show 150 bars ending at the last loaded bar Nkab; for example Nkab = 400 gives Kst = 251
        ' and Ken = 400.
        KabDim.Ndsp = 150
        KabDim.Ken = KabDim.Nkab
        KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1
        ' Minimum Ndsp keeps Kst = Value - 149 at 1 or above. User scrolling reaches at most
        ' Maximum - LargeChange + 1, that is Nkab.
        HScrollBar1.Maximum = KabDim.Nkab + 19
        HScrollBar1.Minimum = KabDim.Ndsp
        HScrollBar1.LargeChange = 20
        HScrollBar1.SmallChange = 2
        HScrollBar1.Value = KabDim.Nkab
        ' Draw now with the initial window; later redraws come from Paint and from the scroll bar.
        MyGraph()
    End Sub

    ''' <summary>
    ''' Paint handler and full redraw: the scales must be computed before drawing, and the value
    ''' boxes are then reset to the newest bar Ken in the window.
    ''' </summary>
    Sub MyGraph() Handles MyBase.Paint
        EachCalculation()
        DrawEachGraph()
        Tempor.n = KabDim.Ken : DISP_KAB()
    End Sub
    ''' <summary>
    ''' Runs the min/max search and SCALE4 once per panel; SCALE4 works only on the shared
    ''' DrwAxe.Min/Max/Ntv/Fxp, so each result is copied to the panel's own Y, Z or W fields before
    ''' the next panel overwrites them.
    ''' </summary>
    Private Sub EachCalculation()
        MnxKab() : SCALE4()
        DrwAxe.Ymin = DrwAxe.Min
        DrwAxe.Ymax = DrwAxe.Max
        DrwAxe.Yntv = DrwAxe.Ntv
        DrwAxe.Yfxp = DrwAxe.Fxp
        MnxABR() : SCALE4()
        DrwAxe.Zmin = DrwAxe.Min
        DrwAxe.Zmax = DrwAxe.Max
        DrwAxe.Zntv = DrwAxe.Ntv
        DrwAxe.Zfxp = DrwAxe.Fxp
        MnxOTH() : SCALE4()
        DrwAxe.Wmin = DrwAxe.Min
        DrwAxe.Wmax = DrwAxe.Max
        DrwAxe.Wntv = DrwAxe.Ntv
        DrwAxe.Wfxp = DrwAxe.Fxp
    End Sub
    ''' <summary>
    ''' Price range for the window is the lowest Lo and highest Hi over Kst..Ken, starting from ±1e9
    ''' so that the first bar always replaces both.
    ''' </summary>
    Private Sub MnxKab()
        DrwAxe.Min = 1000000000.0! : DrwAxe.Max = -DrwAxe.Min
        For Tempor.i = KabDim.Kst To KabDim.Ken
            If DrwAxe.Min > KabDim.Lo(Tempor.i) Then DrwAxe.Min = KabDim.Lo(Tempor.i)
            If DrwAxe.Max < KabDim.Hi(Tempor.i) Then DrwAxe.Max = KabDim.Hi(Tempor.i)
        Next Tempor.i
    End Sub
    ''' <summary>
    ''' Range over AR and BR together, using only bars where neither value is the -9999 marker for
    ''' "no value".
    ''' </summary>
    Private Sub MnxABR()
        DrwAxe.Min = 1000000000.0! : DrwAxe.Max = -DrwAxe.Min
        For Tempor.i = KabDim.Kst To KabDim.Ken
            If (Tempor.AR(Tempor.i) <> -9999.0!) And (Tempor.BR(Tempor.i) <> -9999.0!) Then
                If DrwAxe.Min > Tempor.AR(Tempor.i) Then DrwAxe.Min = Tempor.AR(Tempor.i)
                If DrwAxe.Max < Tempor.AR(Tempor.i) Then DrwAxe.Max = Tempor.AR(Tempor.i)
                If DrwAxe.Min > Tempor.BR(Tempor.i) Then DrwAxe.Min = Tempor.BR(Tempor.i)
                If DrwAxe.Max < Tempor.BR(Tempor.i) Then DrwAxe.Max = Tempor.BR(Tempor.i)
            End If
        Next Tempor.i
    End Sub
    ''' <summary>
    ''' Range over CR, Shu1, Shu2, Fuk1 and Fuk2 together; a bar counts only when none of the five
    ''' holds the -9999 marker.
    ''' </summary>
    Public Sub MnxOTH()
        DrwAxe.Min = 1000000000.0! : DrwAxe.Max = -1000000000.0!
        For Tempor.i = KabDim.Kst To KabDim.Ken
            If (Tempor.CR(Tempor.i) <> -9999.0!) And (Tempor.Shu1(Tempor.i) <> -9999.0!) And (Tempor.Shu2(Tempor.i) <> -9999.0!) And
            (Tempor.Fuk1(Tempor.i) <> -9999.0!) And (Tempor.Fuk2(Tempor.i) <> -9999.0!) Then
                If DrwAxe.Min > Tempor.CR(Tempor.i) Then DrwAxe.Min = Tempor.CR(Tempor.i)
                If DrwAxe.Max < Tempor.CR(Tempor.i) Then DrwAxe.Max = Tempor.CR(Tempor.i)
                If DrwAxe.Min > Tempor.Shu1(Tempor.i) Then DrwAxe.Min = Tempor.Shu1(Tempor.i)
                If DrwAxe.Max < Tempor.Shu1(Tempor.i) Then DrwAxe.Max = Tempor.Shu1(Tempor.i)
                If DrwAxe.Min > Tempor.Shu2(Tempor.i) Then DrwAxe.Min = Tempor.Shu2(Tempor.i)
                If DrwAxe.Max < Tempor.Shu2(Tempor.i) Then DrwAxe.Max = Tempor.Shu2(Tempor.i)
                If DrwAxe.Min > Tempor.Fuk1(Tempor.i) Then DrwAxe.Min = Tempor.Fuk1(Tempor.i)
                If DrwAxe.Max < Tempor.Fuk1(Tempor.i) Then DrwAxe.Max = Tempor.Fuk1(Tempor.i)
                If DrwAxe.Min > Tempor.Fuk2(Tempor.i) Then DrwAxe.Min = Tempor.Fuk2(Tempor.i)
                If DrwAxe.Max < Tempor.Fuk2(Tempor.i) Then DrwAxe.Max = Tempor.Fuk2(Tempor.i)
            End If
        Next Tempor.i
    End Sub
    ''' <summary>
    ''' Turns the raw Min/Max into a tidy axis: a grid step Ntv, the decimals Fxp needed to print
    ''' it, and Min/Max widened to multiples of Ntv. Example: Min 1230, Max 1580 gives t = 17.5, TIC
    ''' = 10, t = 1.75 so TIC stays 10, Ntv = 50, Fxp = 0, Min = 1200, Max = 1600.
    ''' </summary>
    Public Sub SCALE4()
        Tempor.t = (DrwAxe.Max - DrwAxe.Min) / 20.0!
        ' TIC is the power of ten at or below a twentieth of the range, so t/TIC falls in 1 to
        ' under 10; it is then raised to 2 or 5 times that power, and the grid step is 5 TIC,
        ' giving about four to ten grid lines.
        DrwAxe.TIC = 10.0! ^ Int(Math.Log(Tempor.t) / Math.Log(10))
        Tempor.t = Tempor.t / DrwAxe.TIC
        If Tempor.t >= 5.0! Then DrwAxe.TIC = 5.0! * DrwAxe.TIC Else If Tempor.t >= 2.0! Then DrwAxe.TIC = 2.0! * DrwAxe.TIC
        DrwAxe.Ntv = 5.0! * DrwAxe.TIC : DrwAxe.Fxp = 0
        ' Smallest number of decimals at which Ntv is a whole number; for Ntv = 0.1, Fxp becomes
        ' 1.
        Do Until Math.Abs(Int(DrwAxe.Ntv * 10.0! ^ DrwAxe.Fxp + 0.5) - DrwAxe.Ntv * 10.0! ^ DrwAxe.Fxp) < 0.0001
            DrwAxe.Fxp = DrwAxe.Fxp + 1
        Loop
        ' Int rounds toward minus infinity, so Min moves down to a multiple of Ntv even when
        ' negative; the +0.9999 makes Max round up, e.g. 1580/50 = 31.6 becomes 32, so Max = 1600.
        DrwAxe.Min = DrwAxe.Ntv * Int(DrwAxe.Min / DrwAxe.Ntv)
        DrwAxe.Max = DrwAxe.Ntv * Int(DrwAxe.Max / DrwAxe.Ntv + 0.9999)
    End Sub
    ''' <summary>
    ''' Order matters: GraWhole sets the plot frame that XaxSec reads, XaxSec stores the bounds used
    ''' by the mouse handler, and each panel's top is the previous panel's bottom left in
    ''' DrwGra.Ys0.
    ''' </summary>
    Public Sub DrawEachGraph()
        GraNam() : GraWhole() : XaxSec() : GraRosoku() : GraABR() : GraOTH()
    End Sub
    ''' <summary>
    ''' Writes the panel titles to the left of the plot, each in the colour of the line it names,
    ''' and the date-axis caption under the plot.
    ''' </summary>
    Public Sub GraNam()
        Dim myGrph As Graphics = Me.CreateGraphics()
        Ltr(0, 0) = "株" : Ltr(0, 1) = "価"
        Ltr(1, 0) = "ＡＲ" : Ltr(1, 1) = "と" : Ltr(1, 2) = "ＢＲ"
        Ltr(2, 0) = "ＣＲ" : Ltr(2, 1) = "と" : Ltr(2, 2) = "その他"
        Tempor.x1 = PBsize.PB2lft : Tempor.x2 = PBsize.PB2lft + PBsize.PB2wid
        For Tempor.i = 0 To 1
            myGrph.DrawString(Ltr(0, Tempor.i), DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 20, PBsize.PB1top + 90 + (Tempor.i * 150))
        Next
        myGrph.DrawString(Ltr(1, 0), DrwPen.FntB09, DrwPen.BrBlu, PBsize.PB1lft + 20, PBsize.PB1top + 320)
        myGrph.DrawString(Ltr(1, 1), DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 25, PBsize.PB1top + 340)
        myGrph.DrawString(Ltr(1, 2), DrwPen.FntB09, DrwPen.BrRed, PBsize.PB1lft + 20, PBsize.PB1top + 360)
        myGrph.DrawString(Ltr(2, 0), DrwPen.FntB09, DrwPen.BrGrn, PBsize.PB1lft + 20, PBsize.PB1top + 410)
        myGrph.DrawString(Ltr(2, 1), DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 25, PBsize.PB1top + 430)
        myGrph.DrawString(Ltr(2, 2), DrwPen.FntB09, DrwPen.BrBlu, PBsize.PB1lft + 20, PBsize.PB1top + 450)
        myGrph.DrawString("立　会　年　月　日", DrwPen.FntB09, DrwPen.BrBlk, PBsize.PB1lft + 430, PBsize.PB1top + 520)
    End Sub
    ''' <summary>
    ''' Sets the plot frame from PB2; Awid holds a width while Ahgt holds the bottom screen
    ''' coordinate (PB2top+450), not a height, and the top sits 10 pixels below PB2top.
    ''' </summary>
    Public Sub GraWhole()
        DrwAxe.Ax0 = PBsize.PB2lft : DrwAxe.Ax1 = PBsize.PB2wid : DrwAxe.Ay0 = PBsize.PB2top + PBsize.PB2hgt : DrwAxe.Ay1 = PBsize.PB2top + 10
        DrwAxe.Alft = DrwAxe.Ax0 : DrwAxe.Awid = DrwAxe.Ax1 : DrwAxe.Atop = DrwAxe.Ay1 : DrwAxe.Ahgt = DrwAxe.Ay0
    End Sub
    ''' <summary>
    ''' Draws a vertical white line at the first bar of each month through all three panels, with
    ''' the month number under the plot and the year under that when the year changes.
    ''' </summary>
    Public Sub XaxSec()
        Dim myGrph As Graphics = Me.CreateGraphics()
        ' Y is set to map world to screen one to one: Ytrn = (Ys1-Ys0)/(Ys1-Ys0) = 1, so the
        ' screen coordinates Ay0 and Ay1 can be passed as world y below; x spans Kst-1..Ken+1,
        ' leaving one empty slot at each end.
        DrwGra.Xs0 = DrwAxe.Alft : DrwGra.Xs1 = DrwAxe.Alft + DrwAxe.Awid : DrwGra.Xw0 = KabDim.Kst - 1 : DrwGra.Xw1 = KabDim.Ken + 1 : DrwGra.Ys1 = DrwAxe.Atop : DrwGra.Yw0 = DrwGra.Ys0 : DrwGra.Yw1 = DrwGra.Ys1
        Call WSCOEF() : DrwAxe.Dx = 5 : DrwAxe.Dy = DrwGra.Ys0 - DrwGra.Ys1
        ' Saves the plot's left, right, top and bottom for the mouse handler, which reads them
        ' between redraws.
        Tempor.dx0 = DrwGra.Xs0 : Tempor.dx1 = DrwGra.Xs1 : Tempor.dy1 = DrwAxe.Atop : Tempor.dy0 = DrwAxe.Ahgt
        Tempor.Yr0 = -1 : Tempor.Mo0 = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            ' Dt holds a date as yy*10000 + mm*100 + dd; for 230915, Yr = 23 and Mo = 9.
            Tempor.Yr = Int(KabDim.Dt(DrwGra.Xw) / 10000) : Tempor.Mo = Int((KabDim.Dt(DrwGra.Xw) - 10000 * Tempor.Yr) / 100)
            If (Tempor.Mo0 <> Tempor.Mo) Then
                ' Mo0 starts at 0 and Yr0 at -1, so the first bar in the window always gets a
                ' line, a month label and a year label.
                Tempor.Mo0 = Tempor.Mo : DrwGra.Yw = DrwAxe.Ay0 : WLDSCR() : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : DrwGra.Yw = DrwAxe.Ay1 : Call WLDSCR()
                myGrph.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1) : myGrph.DrawString(Tempor.Mo0, DrwPen.FntR09, DrwPen.BrBlk, DrwGra.Xs - 8, Tempor.t1 + 5)
                If Tempor.Yr0 <> Tempor.Yr Then Tempor.Yr0 = Tempor.Yr : myGrph.DrawString(2000 + Tempor.Yr0, DrwPen.FntR09, DrwPen.BrBlk, DrwGra.Xs - 8, Tempor.t1 + 20)
            End If
        Next DrwGra.Xw
    End Sub
    ''' <summary>
    ''' Draws the price panel: horizontal grid lines with labels, one candlestick per bar, then the
    ''' panel border.
    ''' </summary>
    Public Sub GraRosoku()
        Dim myGrph As Graphics = Me.CreateGraphics()
        Dim yStart As Single, yEnd As Single, yHigh As Single, yLow As Single
        ' The price panel starts at the plot top and is Yunt*Yrat = 264 pixels tall; Ys0 is left
        ' at its bottom, which the next panel uses as its top.
        DrwGra.Xw0 = KabDim.Kst - 1 : DrwGra.Xw1 = KabDim.Ken + 1 : DrwGra.Yw0 = DrwAxe.Ymin : DrwGra.Yw1 = DrwAxe.Ymax : DrwGra.Ys1 = DrwAxe.Atop : DrwGra.Ys0 = DrwGra.Ys1 + NumGra.Yunt * NumGra.Yrat : WSCOEF()
        ' Starts one step above Ymin because the bottom edge is drawn by the border rectangle.
        For DrwGra.Yw = DrwAxe.Ymin + DrwAxe.Yntv To DrwAxe.Ymax Step DrwAxe.Yntv
            DrwGra.Xw = DrwGra.Xw0 : WLDSCR() : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : DrwGra.Xw = DrwGra.Xw1 : Call WLDSCR()
            ' Labels are right-aligned by shifting left about 7 pixels per character of Str's
            ' text, which includes a leading space for positive values.
            myGrph.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1) : Tempor.u = Len(Str(DrwGra.Yw)) : Tempor.t = Int(Len(Str(DrwGra.Yw)))
            myGrph.DrawString(DrwGra.Yw, DrwPen.FntR09, DrwPen.BrBlk, Tempor.t0 - Tempor.t * 7, Tempor.t1 - 10)
        Next DrwGra.Yw
        ' Each candle uses the open St and close En for a 3-pixel body centred on the bar's x, and
        ' a 1-pixel wick from Hi to Lo.
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            Tempor.t = KabDim.Dt(DrwGra.Xw) : DrwGra.Yw = KabDim.St(DrwGra.Xw) : WLDSCR() : yStart = DrwGra.Ys : DrwGra.Yw = KabDim.En(DrwGra.Xw) : Call WLDSCR() : yEnd = DrwGra.Ys
            DrwGra.Yw = KabDim.Hi(DrwGra.Xw) : Call WLDSCR() : yHigh = DrwGra.Ys : DrwGra.Yw = KabDim.Lo(DrwGra.Xw) : Call WLDSCR() : yLow = DrwGra.Ys
            ' Screen y grows downward, so yStart < yEnd means a close below the open and draws blue,
            ' yStart > yEnd draws red, and equal draws a short dark cyan dash.
            If yStart < yEnd Then
                myGrph.FillRectangle(Brushes.Blue, DrwGra.Xs - 1, yStart, 3, yEnd - yStart) : myGrph.DrawLine(Pens.Blue, DrwGra.Xs, yHigh, DrwGra.Xs, yLow)
            ElseIf yStart > yEnd Then
                myGrph.FillRectangle(Brushes.Red, DrwGra.Xs - 1, yEnd, 3, yStart - yEnd) : myGrph.DrawLine(Pens.Red, DrwGra.Xs, yHigh, DrwGra.Xs, yLow)
            Else
                ' If either line call throws, the whole candle loop ends and the remaining bars
                ' are not drawn.
                Try
                    myGrph.DrawLine(Pens.DarkCyan, DrwGra.Xs - 1, yStart, DrwGra.Xs + 1, yStart) : myGrph.DrawLine(Pens.DarkCyan, DrwGra.Xs, yHigh, DrwGra.Xs, yLow)
                Catch ex As Exception : Exit For
                End Try
            End If
        Next DrwGra.Xw
        ' dlt is the pixel width of one bar slot: the x range holds Ndsp+1 = 151 slots, so a
        ' 755-pixel plot gives 5 pixels per bar; the mouse handler uses it to pick a bar.
        Tempor.dlt = (Tempor.dx1 - Tempor.dx0) / (KabDim.Ndsp + 1) : DrwGra.Xw = KabDim.Kst - 1 : DrwGra.Yw = DrwAxe.Ymax : WLDSCR() : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
        DrwGra.Xw = KabDim.Ken + 1 : DrwGra.Yw = DrwAxe.Ymin : Call WLDSCR() : myGrph.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)
    End Sub
    ''' <summary>
    ''' Draws the AR/BR panel under the price panel: grid lines with the zero level dashed green, an
    ''' AR line in blue, a BR line in red, and the border.
    ''' </summary>
    Public Sub GraABR()
        Dim myGrph As Graphics = Me.CreateGraphics()
        Dim myPenG As New Pen(Color.Green)
        myPenG.DashStyle = Drawing2D.DashStyle.Dash
        ' The panel's top is the price panel's bottom, and it is Yunt*Zrat = 88 pixels tall.
        DrwGra.Xw0 = KabDim.Kst - 1 : DrwGra.Xw1 = KabDim.Ken + 1 : DrwGra.Yw0 = DrwAxe.Zmin : DrwGra.Yw1 = DrwAxe.Zmax : DrwGra.Ys1 = DrwGra.Ys0 : DrwGra.Ys0 = DrwGra.Ys1 + NumGra.Yunt * NumGra.Zrat : WSCOEF()
        For DrwGra.Yw = DrwAxe.Zmin + DrwAxe.Zntv To DrwAxe.Zmax Step DrwAxe.Zntv
            DrwGra.Xw = KabDim.Kst - 1 : WLDSCR() : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : DrwGra.Xw = KabDim.Ken + 1 : WLDSCR()
            ' The exact compare to 0 matches only when the grid loop hits zero on a step, which
            ' SCALE4 aligns Zmin and Zntv to do.
            If DrwGra.Yw = 0.0! Then myGrph.DrawLine(myPenG, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1) Else myGrph.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            ' Labels are formatted with Zfxp decimals and right-aligned at 9 pixels per character,
            ' or 8 when the text starts with a minus sign.
            Call FxdPnt(DrwGra.Yw, Tempor.s, Int(DrwAxe.Zfxp)) : Tempor.ss = Microsoft.VisualBasic.Left(Tempor.s, 1)
            If Tempor.ss = "-" Then Tempor.n = 8 Else Tempor.n = 9
            Tempor.n = Tempor.n * Len(Tempor.s) : myGrph.DrawString(Tempor.s, DrwPen.FntR09, DrwPen.BrBlk, Tempor.t0 - Tempor.n, Tempor.t1 - 10)
        Next DrwGra.Yw
        ' ind stays 0 until the first bar whose AR is not -9999; that bar is marked with a 1-pixel
        ' dot and becomes the start point, and each later bar then draws a segment from the
        ' previous point to its own.
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.ind = 0 Then
                If (Tempor.AR(DrwGra.Xw) <> -9999.0!) Then DrwGra.Yw = Tempor.AR(DrwGra.Xw) : Call WLDSCR() : Tempor.ii = KabDim.Dt(DrwGra.Xw) : myGrph.FillRectangle(DrwPen.BrBlu, DrwGra.Xs, DrwGra.Ys, 1, 1) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : Tempor.ind = 1
            Else : DrwGra.Yw = Tempor.AR(DrwGra.Xw) : Call WLDSCR() : myGrph.DrawLine(DrwPen.myBlu, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            End If
        Next DrwGra.Xw
        ' Same line-drawing scheme for BR in red, with ind reset so the search for a start point
        ' begins again.
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.ind = 0 Then
                If (Tempor.BR(DrwGra.Xw) <> -9999.0!) Then DrwGra.Yw = Tempor.BR(DrwGra.Xw) : Call WLDSCR() : myGrph.FillRectangle(DrwPen.BrRed, DrwGra.Xs, DrwGra.Ys, 1, 1) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : Tempor.ind = 1
            Else
                DrwGra.Yw = Tempor.BR(DrwGra.Xw) : Call WLDSCR() : myGrph.DrawLine(DrwPen.myRed, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            End If
        Next DrwGra.Xw
        ' Border around the AR/BR panel from the top-left corner (Kst-1, Zmax) to the bottom-right
        ' (Ken+1, Zmin).
        DrwGra.Xw = KabDim.Kst - 1 : DrwGra.Yw = DrwAxe.Zmax : WLDSCR() : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : DrwGra.Xw = KabDim.Ken + 1 : DrwGra.Yw = DrwAxe.Zmin : Call WLDSCR() : myGrph.DrawRectangle(DrwPen.myBlk, Tempor.t0, Tempor.t1, DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)
    End Sub
    ''' <summary>
    ''' Draws the lowest panel: grid lines, CR in green, Shu1 blue, Shu2 blue dashed, Fuk1 red, Fuk2
    ''' red dashed, then the border.
    ''' </summary>
    Public Sub GraOTH()
        Dim myGrph As Graphics = Me.CreateGraphics()
        Dim myPenB As New Pen(Color.Blue), myPenR As New Pen(Color.Red)
        myPenB.DashStyle = Drawing2D.DashStyle.Dash : myPenR.DashStyle = Drawing2D.DashStyle.Dash
        ' Top is the AR/BR panel's bottom, height Yunt*Wrat = 88; after this panel Ys0 is the plot
        ' bottom, which XaxSec relies on at the next redraw.
        DrwGra.Xw0 = KabDim.Kst - 1 : DrwGra.Xw1 = KabDim.Ken + 1 : DrwGra.Yw0 = DrwAxe.Wmin : DrwGra.Yw1 = DrwAxe.Wmax : DrwGra.Ys1 = DrwGra.Ys0 : DrwGra.Ys0 = DrwGra.Ys1 + NumGra.Yunt * NumGra.Wrat : WSCOEF()
        ' Unlike the other panels this grid starts at Wmin, so the bottom edge gets a label too.
        For DrwGra.Yw = DrwAxe.Wmin To DrwAxe.Wmax Step DrwAxe.Wntv
            DrwGra.Xw = KabDim.Kst - 1 : WLDSCR() : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : DrwGra.Xw = KabDim.Ken + 1 : Call WLDSCR() : myGrph.DrawLine(DrwPen.myWht, DrwGra.Xs, DrwGra.Ys, Tempor.t0, Tempor.t1)
            Call FxdPnt(DrwGra.Yw, Tempor.s, Int(DrwAxe.Wfxp)) : Tempor.ss = Microsoft.VisualBasic.Left(Tempor.s, 1) : If Tempor.ss = "-" Then Tempor.n = 8 Else Tempor.n = 9
            ' A one-character label gets 4 more pixels of shift to sit further left of the axis.
            Tempor.n = Tempor.n * Len(Tempor.s) : If Len(Tempor.s) = 1 Then Tempor.n = Tempor.n + 4
            myGrph.DrawString(Tempor.s, DrwPen.FntR09, DrwPen.BrBlk, Tempor.t0 - Tempor.n, Tempor.t1 - 10)
        Next DrwGra.Yw
        ' Each of the five series uses the same start-point scheme as GraABR: skip leading -9999
        ' bars, dot the first valid point, then join every later bar to the previous one.
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.ind = 0 Then
                If (Tempor.CR(DrwGra.Xw) <> -9999.0!) Then DrwGra.Yw = Tempor.CR(DrwGra.Xw) : Call WLDSCR() : myGrph.FillRectangle(DrwPen.BrGrn, DrwGra.Xs, DrwGra.Ys, 1, 1) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : Tempor.ind = 1
            Else : DrwGra.Yw = Tempor.CR(DrwGra.Xw) : Call WLDSCR() : myGrph.DrawLine(DrwPen.myGrn, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            End If
        Next DrwGra.Xw
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.ind = 0 Then
                If (Tempor.Shu1(DrwGra.Xw) <> -9999.0!) Then DrwGra.Yw = Tempor.Shu1(DrwGra.Xw) : Call WLDSCR() : myGrph.FillRectangle(DrwPen.BrBlu, DrwGra.Xs, DrwGra.Ys, 1, 1) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : Tempor.ind = 1
            Else
                DrwGra.Yw = Tempor.Shu1(DrwGra.Xw) : Call WLDSCR() : myGrph.DrawLine(DrwPen.myBlu, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            End If
        Next DrwGra.Xw
        ' Shu2 uses the dashed blue pen to tell it apart from the solid blue Shu1.
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.ind = 0 Then
                If (Tempor.Shu2(DrwGra.Xw) <> -9999.0!) Then DrwGra.Yw = Tempor.Shu2(DrwGra.Xw) : Call WLDSCR() : myGrph.FillRectangle(DrwPen.BrBlu, DrwGra.Xs, DrwGra.Ys, 1, 1) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : Tempor.ind = 1
            Else
                DrwGra.Yw = Tempor.Shu2(DrwGra.Xw) : Call WLDSCR() : myGrph.DrawLine(myPenB, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            End If
        Next DrwGra.Xw
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.ind = 0 Then
                If (Tempor.Fuk1(DrwGra.Xw) <> -9999.0!) Then DrwGra.Yw = Tempor.Fuk1(DrwGra.Xw) : Call WLDSCR() : myGrph.FillRectangle(DrwPen.BrRed, DrwGra.Xs, DrwGra.Ys, 1, 1) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : Tempor.ind = 1
            Else
                DrwGra.Yw = Tempor.Fuk1(DrwGra.Xw) : Call WLDSCR() : myGrph.DrawLine(DrwPen.myRed, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys) : Tempor.t0 = DrwGra.Xs
                Tempor.t1 = DrwGra.Ys
            End If
        Next DrwGra.Xw
        ' Fuk2 uses the dashed red pen; after this loop the panel border is drawn.
        Tempor.ind = 0
        For DrwGra.Xw = KabDim.Kst To KabDim.Ken
            If Tempor.ind = 0 Then
                If (Tempor.Fuk2(DrwGra.Xw) <> -9999.0!) Then DrwGra.Yw = Tempor.Fuk2(DrwGra.Xw) : Call WLDSCR() : myGrph.FillRectangle(DrwPen.BrRed, DrwGra.Xs, DrwGra.Ys, 1, 1) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : Tempor.ind = 1
            Else
                DrwGra.Yw = Tempor.Fuk2(DrwGra.Xw) : Call WLDSCR() : myGrph.DrawLine(myPenR, Tempor.t0, Tempor.t1, DrwGra.Xs, DrwGra.Ys) : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys
            End If
        Next DrwGra.Xw : DrwGra.Xw = KabDim.Kst - 1 : DrwGra.Yw = DrwAxe.Wmax : WLDSCR() : Tempor.t0 = DrwGra.Xs : Tempor.t1 = DrwGra.Ys : DrwGra.Xw = KabDim.Ken + 1 : DrwGra.Yw = DrwAxe.Wmin : WLDSCR() : myGrph.DrawRectangle(DrwPen.myBlk,
                                                                                                                                                                                                                   Tempor.t0, Tempor.t1, DrwGra.Xs - Tempor.t0, DrwGra.Ys - Tempor.t1)
    End Sub
    ''' <summary>
    ''' Computes the linear world-to-screen scale factors from the current DrwGra ranges; each panel
    ''' must call it after setting its ranges and before any WLDSCR call.
    ''' </summary>
    Public Sub WSCOEF()
        DrwGra.Xtrn = (DrwGra.Xs1 - DrwGra.Xs0) / (DrwGra.Xw1 - DrwGra.Xw0)
        ' Stops here rather than dividing by zero when a panel's value range is empty.
        If DrwGra.Yw1 = DrwGra.Yw0 Then Stop
        DrwGra.Ytrn = (DrwGra.Ys1 - DrwGra.Ys0) / (DrwGra.Yw1 - DrwGra.Yw0)
    End Sub
    ''' <summary>
    ''' Maps world (Xw, Yw) to screen (Xs, Ys). Example: with Xtrn = 5 and Xw0 = Kst-1, bar Kst
    ''' lands at Xs0+5; in the price panel with Ytrn = -264/400, Yw = 1400 over a 1200..1600 range
    ''' lands 132 pixels above the panel bottom.
    ''' </summary>
    Public Sub WLDSCR()
        DrwGra.Xs = DrwGra.Xs0 + DrwGra.Xtrn * (DrwGra.Xw - DrwGra.Xw0)
        DrwGra.Ys = DrwGra.Ys0 + DrwGra.Ytrn * (DrwGra.Yw - DrwGra.Yw0)
    End Sub
    ''' <summary>
    ''' Fills the value boxes for bar Tempor.n; an index outside Kst..Ken, or not positive, leaves
    ''' the boxes unchanged.
    ''' </summary>
    Private Sub DISP_KAB()
        Dim dd As Single, mm As Single, yy As Single
        If (Tempor.n > 0) And (KabDim.Kst <= Tempor.n) And (Tempor.n <= KabDim.Ken) Then
            ' Splits Dt into year, month and day and builds yyyy/mm/dd, padding month and day to
            ' two digits; 230915 becomes 2023/09/15.
            yy = KabDim.Dt(Tempor.n) \ 10000 : Tempor.ss = FNNUM(2000 + yy)
            mm = (KabDim.Dt(Tempor.n) - 10000.0! * yy) \ 100 : Tempor.ss = Tempor.ss & "/" & Microsoft.VisualBasic.Right("0" & FNNUM(mm), 2)
            dd = KabDim.Dt(Tempor.n) - 10000.0! * yy - 100.0! * mm : Tempor.ss = Tempor.ss & "/" & Microsoft.VisualBasic.Right("0" & FNNUM(dd), 2)
            TextBox1.Text = Tempor.ss : TextBox2.Text = KabDim.St(Tempor.n) : TextBox3.Text = KabDim.Hi(Tempor.n)
            TextBox4.Text = KabDim.Lo(Tempor.n) : TextBox5.Text = KabDim.En(Tempor.n) : TextBox6.Text = KabDim.Dk(Tempor.n)
            ' Change in close from the bar before; bar 1 has no earlier bar, so it shows dashes.
            If Tempor.n > 1 Then TextBox7.Text = KabDim.En(Tempor.n) - KabDim.En(Tempor.n - 1) Else TextBox7.Text = " ------ "
            ' Each indicator shows one decimal place, or dashes when it holds the -9999 marker.
            If (Tempor.AR(Tempor.n) = -9999.0!) Then TextBox8.Text = " ------ " Else TextBox8.Text = Format(Tempor.AR(Tempor.n), "#####.0")
            If (Tempor.BR(Tempor.n) = -9999.0!) Then TextBox9.Text = " ------ " Else TextBox9.Text = Format(Tempor.BR(Tempor.n), "#####.0")
            If (Tempor.CR(Tempor.n) = -9999.0!) Then TextBox10.Text = " ------ " Else TextBox10.Text = Format(Tempor.CR(Tempor.n), "#####.0")
            If (Tempor.Shu1(Tempor.n) = -9999.0!) Then TextBox11.Text = " ------ " Else TextBox11.Text = Format(Tempor.Shu1(Tempor.n), "#####.0")
            If (Tempor.Shu2(Tempor.n) = -9999.0!) Then TextBox12.Text = " ------ " Else TextBox12.Text = Format(Tempor.Shu2(Tempor.n), "#####.0")
            If (Tempor.Fuk1(Tempor.n) = -9999.0!) Then TextBox13.Text = " ------ " Else TextBox13.Text = Format(Tempor.Fuk1(Tempor.n), "#####.0")
            If (Tempor.Fuk2(Tempor.n) = -9999.0!) Then TextBox14.Text = " ------ " Else TextBox14.Text = Format(Tempor.Fuk2(Tempor.n), "#####.0")
        End If
    End Sub
    ''' <summary>
    ''' Moves the window so it ends at the new scroll value and redraws everything; the value boxes
    ''' show that newest bar.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim myGrph As Graphics = Me.CreateGraphics()
        ' Drawing goes straight onto the form, so the old chart must be wiped first or the new
        ' bars would overlap it.
        myGrph.Clear(System.Drawing.SystemColors.ActiveBorder)
        KabDim.Ken = e.NewValue : KabDim.Kst = KabDim.Ken - KabDim.Ndsp + 1
        EachCalculation() : DrawEachGraph() : Tempor.n = KabDim.Ken : DISP_KAB()
    End Sub
    ''' <summary>
    ''' Chooses the bar whose values are shown from the pointer's position, then refreshes the value
    ''' boxes.
    ''' </summary>
    Private Sub DrwShinohara_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Tempor.x = e.X : Tempor.y = e.Y
        If (Tempor.dy1 <= Tempor.y) And (Tempor.y <= Tempor.dy0) Then
            If (Tempor.x > Tempor.dx1) Then
                Tempor.n = KabDim.Ken
            ElseIf (Tempor.x < Tempor.dx0) Then
                Tempor.n = KabDim.Kst
            Else
                ' Slot k runs from k*dlt to (k+1)*dlt pixels and bar Kst sits at slot 1; with dlt
                ' = 5, x = dx0+12 gives Int(2.4) - 1 = 1, so n = Kst+1, while x within the first 5
                ' pixels gives Kst-1, which DISP_KAB ignores.
                Tempor.n = KabDim.Kst + Int((Tempor.x - Tempor.dx0) / Tempor.dlt) - 1
            End If
        Else
            ' Outside the plot's vertical band, a pointer left of the plot shows the first bar and
            ' anywhere else the last.
            If (Tempor.x < Tempor.dx0) Then Tempor.n = KabDim.Kst Else Tempor.n = KabDim.Ken
        End If
        DISP_KAB()
    End Sub
    ''' <summary>
    ''' Formats n with exactly Fxp decimals into s, used for axis labels. Example: n = -0.5, Fxp = 2
    ''' gives "-0.50". It overwrites the shared Tempor.t and Tempor.i.
    ''' </summary>
    Public Sub FxdPnt(ByVal n As Object, ByRef s As Object, ByVal Fxp As Object)
        ' Rounds |n| to Fxp decimals; Str puts a leading space before a positive number, which
        ' Mid$ from 2 drops.
        s = Mid$(Str(Int(Math.Abs(n) * 10 ^ Fxp + 0.5) / 10 ^ Fxp), 2)
        ' Str writes values below 1 without a leading zero (".5"), so one is added.
        If (Fxp > 0) And (n <> 0) And (Math.Abs(n) < 1) Then s = "0" + s
        If Fxp > 0 Then
            If (InStr((s), ".") = 0) Then s = s + "."
            Tempor.t = InStr((s), ".")
            ' Adds zeros until s has Fxp digits after the point: "0.5" with the point at position
            ' 2 and Fxp = 2 gets one zero.
            For Tempor.i = Len(s) - Tempor.t + 1 To Fxp : s = s + "0" : Next
        End If
        ' With no decimals a value between -1 and 0 rounds to "0" and gets no minus sign; with
        ' decimals any negative value gets one.
        If ((Fxp = 0) And (n <= -1)) Or ((Fxp > 0) And (n < 0)) Then s = "-" + s
    End Sub
    ''' <summary>
    ''' Turns T into its number text without Str's leading space, e.g. 2023 gives "2023" and 9 gives
    ''' "9", returned as a Single; it overwrites the shared Tempor.t0.
    ''' </summary>
    Public Function FNNUM(ByVal T) As Single
        Tempor.t0 = Mid$(Str(T), 2)
        If Math.Abs(T) < 1 Then
            If T < 0 Then FNNUM = "-0." + Tempor.t0 Else FNNUM = "0." + Tempor.t0
        Else
            If T < 0 Then FNNUM = "-" + Tempor.t0 Else FNNUM = Tempor.t0
        End If
    End Function
    ''' <summary>
    ''' Opens a Meigara form after moving MeiLst.Napp to the next entry, wrapping from Nmei back to
    ''' 1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim FrmA As New Meigara : MeiLst.Napp = MeiLst.Napp + 1 : If MeiLst.Napp > MeiLst.Nmei Then MeiLst.Napp = 1
        Beep() : FrmA.Show()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' End closes the whole application at once, not only this form.
        Beep() : End
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Opens a new mnuTechAnal form and leaves this chart open behind it.
        Dim myF As New mnuTechAnal() : myF.Show()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Opens a new SelShinohara form and leaves this chart open behind it.
        Dim myF As New SelShinohara() : myF.Show()
    End Sub
    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click

    End Sub
End Class

Option Strict Off
Option Explicit On

''' <summary>
''' The chart block, the size of TestType's PictureBox1.
''' </summary>
Module B5size
	Public Z5wid As Integer = 872
	Public Z5hgt As Integer = 618
End Module
''' <summary>
''' Pens, brushes and fonts of the charts. Each pen is the program's own, as some forms change its
''' DashStyle.
''' </summary>
Module DrwPen
	Public myBlk As New Pen(Color.Black)
	Public myWht As New Pen(Color.White)
	Public myRed As New Pen(Color.Red)
	Public myGrn As New Pen(Color.Green)
	Public myBlu As New Pen(Color.Blue)
	Public myBrn As New Pen(Color.Brown)
	Public myYel As New Pen(Color.Yellow)
	Public BrBlk As New SolidBrush(Color.Black)
	Public BrRed As New SolidBrush(Color.Red)
	Public BrGrn As New SolidBrush(Color.Green)
	Public BrBlu As New SolidBrush(Color.Blue)
	Public BrBrn As New SolidBrush(Color.Brown)
	Public FntR09 As New Font("MS UI Gothic", 9)
	Public FntB09 As New Font("MS UI Gothic", 9, FontStyle.Bold)
End Module
''' <summary>
''' The daily prices of the chosen stock, days 1 to Nkab, oldest first; index 0 repeats day 1.
''' Kst and Ken are the first and last day of the window shown, Ndsp days long.
''' </summary>
Module KabDim
	Public Nkab As Integer
	Public Kst As Integer
	Public Ken As Integer
	Public Ndsp As Integer = 150
	Public Dt() As Integer
	Public St() As Single
	Public Hi() As Single
	Public Lo() As Single
	Public En() As Single
	Public Dk() As Double
End Module
''' <summary>
''' The stock list: Napp is the chosen stock's place in it (1 to Nmei), Fdir the data folder.
''' </summary>
Module MeiLst
	Public Cod As Integer
	Public Napp As Integer
	Public Nmei As Integer
	Public Mei As String
	Public Fdir As String = IO.Path.Combine(Application.StartupPath, "Data")
End Module
Module MovAve
	Public MAV() As Single
	Public SMAV() As Single
	Public SMKR() As Single
	Public MKR() As Single
	Public Sig() As Single
	Public Mav1() As Single
	Public Mav2() As Single
	Public MACD() As Single
	Public SMOV As Integer
	Public LMOV As Integer
	Public Nmav As Integer
	Public Nmv1 As Integer
	Public Nmv2 As Integer
	Public Nsig As Integer
End Module
''' <summary>
''' The turning points of the closes: Imnx(1..Ntnt) their days, Rtnt the turn in percent.
''' </summary>
Module SPWave
	Public SP() As Single
	Public Imnx() As Integer
	Public Ntnt As Integer
	Public Tnt As Integer
	' The turn of the last ＳＰ波 dialog, 5 % until one is given; 方向性指数 marks its points too.
	Public Rtnt As Single = 5
End Module
''' <summary>
''' Scratch values, titles, the indicator arrays and the parameters of the charts. Nsel is the
''' chart that the last 指定ＯＫ chose, 1 to 22 in the menu's order.
''' </summary>
Module Tempor
	Public i, j, n, ind, ind0, i0, i9, Yr, Mo, Yr0, Mo0, Ylen, m0, nn As Integer
	Public t, t0, t1, u, x, y, x1, x2, y1, y2, dx0, dx1, dy0, dy1, dlt, ii, jj As Single
	Public s, ss, TIT, Tit0, Tit1 As String
	Public VR(), RSI(), PCK(), PCD(), SD(), AR(), BR(), CR(), Shu1(), Shu2(), Fuk1(), Fuk2() As Single
	Public Tnk(), Kjn(), SP1(), SP2(), TPN(), Cr0(), Cor(), Mom(), Adx(), Adxr(), Pdi(), Mdi() As Single
	Public Pcr(), Psy(), ROC(), Sar(), Bal(), Upp(), Low() As Single
	Public OBV() As Double
	Public Sec(), Tno(), Dno(), jnd() As Integer
	Public Ngyo, Nmrk, Nren, Nsin, Nkgi, Ren, Rst, Ntyp, Nuki, Nten, Nsel As Integer
	Public Haba, Hab1, Hab2, Pmn1, Pmx1, Pmn2, Pmx2, Af0, Afmx As Single
	Public Ndmi, Ntnk, Nkjn, Nsp2, Nmom, Npck, Npcd, Nsd, Nvr, Nrsi, Npcr, Npsy, Nroc, Ncr0, Ncor, Nshi As Integer
End Module

' Holds shared program state and nothing else. Each Module here has only public fields, which any
' code in the project can reach by bare name, so a value set in one place stays visible everywhere
' until it is overwritten. Nothing here assigns them, so numbers start at zero and strings at
' Nothing.
Option Strict Off
Option Explicit On

''' <summary>
''' All ten fields are Integer. With Option Strict Off, a Single or Double assigned to one is
''' rounded to the nearest even integer without a cast, so 2.5 stores 2 and 3.5 stores 4.
''' </summary>
Module NumGra
	Public Yunt As Integer
	Public GR1 As Integer
	Public GR2 As Integer
	Public GR3 As Integer
	Public Trat As Integer
	Public Yrat As Integer
	Public Zrat As Integer
	Public Wrat As Integer
	Public Urat As Integer
	Public Ngra As Integer
End Module
Module PBsize
	Public PB1lft As Integer
	Public PB1wid As Integer
	Public PB1top As Integer
	Public PB1hgt As Integer
	Public PB2lft As Integer
	Public PB2wid As Integer
	Public PB2top As Integer
	Public PB2hgt As Integer
	Public Xcnt As Single
End Module
Module BTsize
	Public BTlft As Integer
	Public BTwid As Integer
	Public BTtop As Integer
	Public BThgt As Integer
End Module
Module CBsize
	Public CBlft As Integer
	Public CBwid As Integer
	Public CBtop As Integer
	Public CBhgt As Integer
	Public CBntv As Integer
End Module
Module DGsize
	Public DGwid As Integer
	Public DGhgt As Integer
	Public DGlft As Integer
	Public DGtop As Integer
End Module
Module DrwAxe
	Public Alft As Single
	Public Awid As Single
	Public Atop As Single
	Public Ahgt As Single
	Public Ax0 As Single
	Public Ax1 As Single
	Public Ay0 As Single
	Public Ay1 As Single
	''' <summary>
	''' Y, Z, W and U each repeat one pattern: a String ending in nam, then Single min, max, ntv and
	''' fxp fields and a D-prefixed field. This unprefixed set lacks the String and ends in Dx.
	''' </summary>
	Public Min As Single
	Public Max As Single
	Public Ntv As Single
	Public Fxp As Single
	Public TIC As Single
	Public Dx As Single
	Public Ynam As String
	Public Ymin As Single
	Public Ymax As Single
	Public Yntv As Single
	Public Yfxp As Single
	Public Dy As Single
	Public Znam As String
	Public Zmin As Single
	Public Zmax As Single
	Public Zntv As Single
	Public Zfxp As Single
	Public Dz As Single
	Public Wnam As String
	Public Wmin As Single
	Public Wmax As Single
	Public Wntv As Single
	Public Wfxp As Single
	Public DW As Single
	Public Unam As String
	Public Umin As Single
	Public Umax As Single
	Public Untv As Single
	Public Ufxp As Single
	Public DU As Single
End Module
Module DrwGra
	''' <summary>
	''' Every field here is Single, so stored values keep fractions instead of rounding as the
	''' Integer modules do.
	''' </summary>
	Public X00 As Single
	Public X01 As Single
	Public Y00 As Single
	Public Y01 As Single
	Public Xgn As Single
	Public Ygn As Single
	Public Grp As Single
	Public Xg0 As Single
	Public Xg1 As Single
	Public Yg0 As Single
	Public Yg1 As Single
	Public Xs0 As Single
	Public Xs1 As Single
	Public Ys0 As Single
	Public Ys1 As Single
	Public Xw0 As Single
	Public Xw1 As Single
	Public Yw0 As Single
	Public Yw1 As Single
	Public Xtrn As Single
	Public Ytrn As Single
	Public Xw As Single
	Public Yw As Single
	Public Xs As Single
	Public Ys As Single
	Public Xs9 As Single
End Module

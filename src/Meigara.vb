Imports System.IO

Public Class Meigara

    Private Sub Meigara_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim path As String = IO.Path.Combine(Fdir, "MeiLst.csv")
        ' Each line of the stock list is "code,name"; the list shows "code　name".
        Try
            For Each line As String In File.ReadAllLines(path, System.Text.Encoding.UTF8)
                Dim f() As String = line.Split(","c)
                If f.Length >= 2 Then ListBox1.Items.Add(f(0).Trim() & "　" & f(1).Trim())
            Next
        Catch ex As Exception When TypeOf ex Is IOException Or TypeOf ex Is UnauthorizedAccessException
            MsgBox("銘柄リストを読めません：" & path, MsgBoxStyle.Exclamation)
        End Try
        Nmei = ListBox1.Items.Count
        If Nmei = 0 Then Exit Sub
        If Napp < 1 Or Napp > Nmei Then Napp = 1
        ListBox1.SelectedIndex = Napp - 1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frm As Form = Nothing

        If ListBox1.SelectedIndex < 0 Then Beep() : Exit Sub
        Dim item() As String = ListBox1.SelectedItem.ToString().Split(New Char() {"　"c}, 2)
        If Not LoadKab(IO.Path.Combine(Fdir, item(0) & ".csv")) Then Exit Sub
        Napp = ListBox1.SelectedIndex + 1
        Cod = Val(item(0))
        Mei = item(1)

        Select Case Nsel
            Case 1 : CalBollin() : frm = New DrwBollin
            Case 2 : CalEnvelope() : frm = New DrwEnvelope
            Case 3 : CalKairisen() : frm = New DrwKairisen
            Case 4 : CalMACD() : frm = New DrwMACD
            Case 5 : CalDirMov() : frm = New DrwDirMov
            Case 6 : CalSpwave() : frm = New DrwSpwave
            Case 7 : CalIchimoku() : frm = New DrwIchimoku
            Case 8 : CalMomentum() : frm = New DrwMomentum
            Case 9 : CalStochastics() : frm = New DrwStochastics
            Case 10 : CalVolRatio() : frm = New DrwVolRatio
            Case 11 : CalOnBalVol() : frm = New DrwOnBalVol
            Case 12 : CalParabo() : frm = New DrwParabo
            Case 13 : CalPcROscil() : frm = New DrwPcROscil
            Case 14 : CalPsycol() : frm = New DrwPsycol
            Case 15 : CalRateChange() : frm = New DrwRateChange
            Case 16 : CalRelStrInd() : frm = New DrwRelStrInd
            Case 17 : CalRnkCorInd() : frm = New DrwRnkCorInd
            Case 18 : CalShinohara() : frm = New DrwShinohara
            Case 19 : CalPntFig() : frm = New DrwPntFig
            Case 20 : CalRenkou() : frm = New DrwRenkou
            Case 21 : CalShinne() : frm = New DrwShinne
            Case 22 : CalKagiasi() : frm = New DrwKagiasi
        End Select
        ' What a chart draws in its Load, before it is on screen, is lost; its first Paint draws it.
        frm.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' What a chart's dialog does on 指定ＯＫ once it has stored the parameters: records the chart
    ''' chosen (Nsel) and its title, opens the stock chooser and closes the dialog.
    ''' </summary>
    Public Shared Sub Choose(ByVal dialog As Form, ByVal sel As Integer, ByVal name As String, ByVal conditions As String)
        Nsel = sel
        Tit0 = name
        Tit1 = conditions
        TIT = Tit0 & Tit1
        Dim frm As New Meigara
        frm.Show()
        dialog.Close()
    End Sub

    ''' <summary>
    ''' Reads a price file, one day a line "YYMMDD,open,high,low,close,volume" oldest first, into
    ''' KabDim days 1 to Nkab, day 0 repeating day 1. A file that cannot be read or holds fewer
    ''' than the 150 days a chart shows is refused with a message, and KabDim is left as it was.
    ''' </summary>
    Private Function LoadKab(ByVal path As String) As Boolean
        Dim days As New List(Of String())
        Try
            For Each line As String In File.ReadAllLines(path)
                If line.Trim() = "" Then Continue For
                Dim f() As String = line.Split(","c)
                If f.Length < 6 Then Throw New InvalidDataException(line)
                days.Add(f)
            Next
        Catch ex As Exception When TypeOf ex Is IOException Or TypeOf ex Is UnauthorizedAccessException Or TypeOf ex Is InvalidDataException
            MsgBox("株価ファイルを読めません：" & path, MsgBoxStyle.Exclamation)
            Return False
        End Try
        ' Every chart shows 150 days (the non-time charts set Ndsp to 100 for their lines).
        If days.Count < 150 Then
            MsgBox("株価データが" & days.Count & "日分しかありません（150日以上必要です）：" & path, MsgBoxStyle.Exclamation)
            Return False
        End If

        Nkab = days.Count
        ReDim Dt(Nkab), St(Nkab), Hi(Nkab), Lo(Nkab), En(Nkab), Dk(Nkab)
        For k As Integer = 0 To Nkab
            Dim f() As String = days(Math.Max(k - 1, 0))
            Dt(k) = Val(f(0)) : St(k) = Val(f(1)) : Hi(k) = Val(f(2))
            Lo(k) = Val(f(3)) : En(k) = Val(f(4)) : Dk(k) = Val(f(5))
        Next
        Return True
    End Function

End Class

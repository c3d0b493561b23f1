Imports TechAnal

''' <summary>
''' Checks the Bollinger chart's numbers for a steady rise, and checks that bad boxes, short or
''' missing price files and a missing stock list are refused with nothing opened.
''' </summary>
Public Class BollinTests
    Implements IDisposable

    ''' <summary>
    ''' Runs after each test, disposing every form and resetting MeiLst.Napp.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub BandsOfASteadyRiseReachTheChart()
        WriteStock(Line(160, 1000, 10))
        Dim chart = OpenChart(New SelBollin, "25", "2")

        Assert.IsType(Of DrwBollin)(chart)
        Assert.Equal("ボリンジャーバンド（25日，±2σ）", chart.Text)
        ' Day 25 is the first day with 25 closes: (1010 + 1250) / 2 = 1130.
        Assert.Equal(-9999, MovAve.MAV(24))
        Assert.Equal(1130, MovAve.MAV(25), 3)
        ' The 25-day deviation of closes 10 yen apart is 10 * sqrt((25 ^ 2 - 1) / 12).
        Assert.Equal(10 * Math.Sqrt(52), MovAve.Sig(160), 3)
        Assert.Equal("2023/06/10", Box(chart, 1))
        ' Day 160 is 2023/06/10; its average of days 136 to 160 is 2480 and its deviation is 72.1.
        Assert.Equal("2480.0", Box(chart, 8))
        Assert.Equal("72.1", Box(chart, 11))
    End Sub

    <Fact>
    Public Sub DialogRefusesAnEmptyBox()
        Dim dialog As New SelBollin
        dialog.Show()
        dialog.TextBox2.Text = ""
        Click(dialog)
        Assert.True(dialog.Visible)
        Assert.Empty(Application.OpenForms.OfType(Of Meigara))
    End Sub

    <Fact>
    Public Sub MeigaraRefusesAShortOrMissingPriceFile()
        WriteStock(Line(149, 1000, 10))
        ' A refusal must leave Nkab at this value.
        KabDim.Nkab = 7
        Dim chooser As New Meigara
        chooser.Show()
        Assert.True(ShowsMessage(Sub() Click(chooser)))
        IO.File.Delete(IO.Path.Combine(MeiLst.Fdir, "1001.csv"))
        Assert.True(ShowsMessage(Sub() Click(chooser)))
        Assert.True(chooser.Visible)
        Assert.Equal(7, KabDim.Nkab)
        Assert.Empty(Application.OpenForms.OfType(Of DrwBollin))
    End Sub

    <Fact>
    Public Sub MeigaraRefusesAMissingList()
        MeiLst.Fdir = IO.Path.Combine(IO.Path.GetTempPath(), "TechAnalNoSuchFolder")
        Dim chooser As New Meigara
        ' The missing list is reported as soon as Meigara is shown.
        Assert.True(ShowsMessage(Sub() chooser.Show()))
        Assert.Equal(0, chooser.ListBox1.Items.Count)
    End Sub

End Class

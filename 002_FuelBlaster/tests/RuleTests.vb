Imports Xunit

''' <summary>The rules that the jobs rest on.</summary>
Public Class RuleTests

    <Fact>
    Public Sub StatsTotalsFollowAddAndDelete()
        Start()
        AddFuelData(450, 36, 57.56, 1.599)
        AddFuelData(550, 44, 70.36, 1.6)
        Assert.Equal(127.92, Stats.All.PriceAmount)
        Assert.Equal(1.599, Stats.Average.PricePerLiter)
        Dim Kept As FuelData = FuelList(1)
        DeleteFuelData(FuelList(0).ID)
        Assert.Equal(Kept.KiloMeters, Stats.All.KiloMeters)
        Assert.Equal(Kept.PriceAmount, Stats.All.PriceAmount)
        DeleteFuelData(FuelList(0).ID)
        Assert.Equal(1, ItemCount)
        Assert.Equal(0, Stats.All.FuelAmount)
        Assert.Equal(0, Stats.MinMax.Max.KiloMeters)
    End Sub

    <Fact>
    Public Sub PreDrawDrawsTheChosenSeriesInTheGraphRowThatMouseUpReadsAsRowOne()
        Start()
        AddFuelData(450, 36, 57.56, 1.599)
        AddFuelData(550, 44, 70.36, 1.6)
        For Series As Integer = 0 To 4
            ShowGraph(Series) = (Series = 1)
        Next
        PreDraw()
        Assert.True(Pixels(BackBufferBitMap, Color.Blue, ObjectHeight, ObjectHeight) > 0)
        Assert.Equal(0, Pixels(BackBufferBitMap, Color.Red))
        Assert.Equal(0, Pixels(BackBufferBitMap, Color.Blue, 0, ObjectHeight))
        Assert.Equal(0, Pixels(BackBufferBitMap, Color.Blue, 2 * ObjectHeight))
    End Sub

End Class

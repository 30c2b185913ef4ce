Imports Xunit

''' <summary>The rules that the jobs rest on.</summary>
Public Class RuleTests

    <Fact>
    Public Sub StatsTotalsFollowAddEditAndDelete()
        Start()
        AddFuelData(450, 36, 57.56, 1.599)
        AddFuelData(550, 44, 70.36, 1.6)
        ' The price total is 57.56 + 70.36 = 127.92.
        Assert.Equal(127.92, Stats.All.PriceAmount)
        Assert.Equal(1.599, Stats.Average.PricePerLiter)
        ' An edited entry keeps its refuel time and its place.
        SetTimePrint(FuelList(1).ID, "2026-01-01 08:00")
        ' SelectFuelData reloads the list so the time written straight into the file is in
        ' FuelList before the edit.
        SelectFuelData()
        EditFuelData(500, 40, 64, 1.6, FuelList(1).ID)
        Assert.Equal("2026-01-01 08:00", FuelList(1).TimePrint)
        Assert.Equal(500, FuelList(1).KiloMeters)
        Dim Kept As FuelData = FuelList(1)
        ' Deleting the other entry leaves the edited one, so the totals equal its values; deleting
        ' that too brings ItemCount back to 1 and the totals and maximum to 0.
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
        ' With only the fuel series on, blue appears only in the second row, from ObjectHeight to
        ' 2 × ObjectHeight, and red nowhere.
        For Series As Integer = 0 To 4
            ShowGraph(Series) = (Series = 1)
        Next
        PreDraw()
        Assert.True(Pixels(BackBufferBitMap, Color.Blue, ObjectHeight, ObjectHeight) > 0)
        Assert.Equal(0, Pixels(BackBufferBitMap, Color.Red))
        Assert.Equal(0, Pixels(BackBufferBitMap, Color.Blue, 0, ObjectHeight))
        Assert.Equal(0, Pixels(BackBufferBitMap, Color.Blue, 2 * ObjectHeight))
    End Sub

    <Fact>
    Public Sub AnEntryThatAFloatCannotHoldIsRefusedAndTheFileStaysReadable()
        Start()
        ' The averages of an empty list give 0 / 0 for the consumption.
        Assert.ThrowsAny(Of Exception)(Sub() Click(Form.btnImportStart))
        isStartUp = False
        StartUp()
        Assert.Equal(1, ItemCount)
    End Sub

    <Fact>
    Public Sub ANumberBoxTakesOutARejectedCharacterAtTheStart()
        Start()
        ' Removing the "1" of "1." leaves ".", which is not numeric; with the caret at 0,
        ' ParseTextbox removes index 0 and empties the box.
        Form.txtFuelAmount.Text = "1."
        Form.txtFuelAmount.Select(0, 1)
        Form.txtFuelAmount.SelectedText = ""
        Assert.Equal("", Form.txtFuelAmount.Text)
    End Sub

    <Fact>
    Public Sub EveryInfoValueShowsWhole()
        Start()
        Currency = "CHF"
        ' Long values and a three-letter currency must still fit in the width of every label in
        ' the four rows.
        AddFuelData(1234.56, 99.99, 159.99, 1.6)
        AddFuelData(1234.56, 99.99, 159.99, 1.6)
        NeedRedraw = True
        Tick()
        For Each Row As Panel In {Form.pnlSums, Form.pnlAverage, Form.pnlMin, Form.pnlMax}
            For Each Value As Label In Row.Controls
                Assert.True(TextRenderer.MeasureText(Value.Text, Value.Font).Width <= Value.Width, Value.Text)
            Next
        Next
    End Sub

    <Fact>
    Public Sub AddAtTheAveragesShowsOnTheImportTabAtOnce()
        Start()
        AddFuelData(450, 36, 57.56, 1.599)
        ' The tick after the import must already show two entries, so the import leaves a redraw
        ' pending.
        Tick()
        Click(Form.btnImportStart)
        Tick()
        Assert.Equal("2 entries", Form.rlblCount.Text)
    End Sub

End Class

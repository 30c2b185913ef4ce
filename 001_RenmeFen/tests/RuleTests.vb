Imports System.IO
Imports Xunit

''' <summary>The rules that the jobs rest on.</summary>
Public Class RuleTests

    <Fact>
    Public Sub AnOlderDataFileIsMigratedOnce()
        Start()
        AddFuelData(450, 36, 57.56, 1.599)
        ' Renaming the new file to the older name makes the next start find only the older file.
        ' KeepData makes Start delete just export.csv.
        File.Move(DataPath, Path.Combine(Folder, "FuelData.sdf"))
        Start(KeepData:=True)
        ' The entry is carried across, and the older file is kept as FuelData.sdf.old, so a
        ' further start does not migrate it again.
        Assert.Equal(1, FuelList.Length)
        Assert.True(File.Exists(Path.Combine(Folder, "FuelData.sdf.old")))
        Assert.False(File.Exists(Path.Combine(Folder, "FuelData.sdf")))
    End Sub

    <Fact>
    Public Sub AveragesComeFromTheUnroundedTotals()
        Start()
        ' 63.96 / 40 = 1.599, while the rounded total 64 / 40 = 1.6. So the average price must
        ' come from the unrounded sum, even though All.PriceAmount shows 64.
        AddFuelData(500, 40, 63.96, 1.599)
        Assert.Equal(1.599, Stats.Average.PricePerLiter)
        Assert.Equal(Stats.MinMax.Min.PricePerLiter, Stats.Average.PricePerLiter)
        Assert.Equal(64, Stats.All.PriceAmount)
    End Sub

    <Fact>
    Public Sub StatsTotalsFollowAddAndDeleteAndAnEmptyTableGivesZeros()
        Start()
        ' SelectStatData on an empty table must give zero totals rather than fail.
        SelectStatData(0)
        Assert.Equal(0, Stats.MinMax.Max.KiloMeters)
        Assert.Equal(0, Stats.All.TimeLength)
        AddFuelData(450, 36, 57.56, 1.599)
        AddFuelData(550, 44, 70.36, 1.599)
        Dim Kept As FuelData = FuelList(0)
        DeleteFuelData(FuelList(1).ID)
        Assert.Equal(Kept.KiloMeters, Stats.All.KiloMeters)
        ' After a deletion the totals must equal the one remaining entry, with the fuel total
        ' compared against its rounded amount.
        Assert.Equal(Math.Round(Kept.FuelAmount), Stats.All.FuelAmount)
        DeleteFuelData(FuelList(0).ID)
        Assert.Equal(0, Stats.All.KiloMeters)
    End Sub

    <Fact>
    Public Sub DeletingTheOnlyEntryOfTheLastPageGoesBackAPage()
        Start()
        AddEntries(6)
        MenuTap(MenuLoc.All)
        ' 6 entries leave a single entry on the second page. Deleting it must bring back the first
        ' page with 5 rows.
        RowTap(OverViewItemCount + 1, 50)
        Assert.Equal(1, OverViewPage)
        Assert.Equal(1, ItemMax(MenuLoc.All))
        DeleteFuelData(FuelList(5).ID)
        Assert.Equal(0, OverViewPage)
        Assert.Equal(5, ItemMax(MenuLoc.All))
    End Sub

    <Fact>
    Public Sub TotalModeStoresTheTripFromTheOdometer()
        Start("total")
        ' The config's start state is 10000. Trace: 104.5 * 100 = 10450, and 10450 - 10000 = 450.
        Assert.Equal(100, TripFix)
        ' The Add screen hands on the odometer divided by TripFix: 10450 km after 10000 at the start.
        AddFuelData(104.5, 36, 57.56, 1.599)
        Assert.Equal(450, FuelList(0).KiloMeters)
        Assert.Equal(10450, Stats.All.DistanceState)
        ' An edit takes the trip from the state before the entry, and the entry keeps its time.
        Dim Older As Integer = FuelList(0).ID
        ' The second entry is 109.5 * 100 = 10950, a trip of 500. The earlier time sorts the
        ' edited entry to index 1.
        AddFuelData(109.5, 40, 64, 1.6)
        SetTimePrint(Older, "2026-01-01 08:00")
        SelectFuelData()
        EditFuelData(104.8, 36, 57.56, 1.599, Older)
        Assert.Equal(Older, FuelList(1).ID)
        Assert.Equal("2026-01-01 08:00", FuelList(1).TimePrint)
        ' Trace: 10480 - 10000 = 480, and the total state is 10000 + 480 + 500 = 10980.
        Assert.Equal(480, FuelList(1).KiloMeters)
        Assert.Equal(10980, Stats.All.DistanceState)
    End Sub

    <Fact>
    Public Sub ConfigArrowsStopAtTheEndsAndTheActiveIconReloadsTheSaved()
        Start()
        MenuTap(MenuLoc.Config)
        ' The left arrow at choice 0 stays at 0. Two right taps stop at the last choice, 1.
        RowTap(MyConfig.DistanceAddType, 5)
        Assert.Equal(0, ConfigSelected(MyConfig.DistanceAddType))
        RowTap(MyConfig.DistanceAddType, InnerDrawSize.Width - 5)
        RowTap(MyConfig.DistanceAddType, InnerDrawSize.Width - 5)
        Assert.Equal(1, ConfigSelected(MyConfig.DistanceAddType))
        ' Tapping the active Config icon again throws away the unsaved choice and reloads the
        ' saved 0.
        MenuTap(MenuLoc.Config)
        Assert.Equal(0, ConfigSelected(MyConfig.DistanceAddType))
        ' The left edge of the Save row is no setting's arrow.
        RowTap(MyConfig.EndConfig, 5)
        Assert.Equal(MenuLoc.Config, CurrentLocation)
    End Sub

    <Fact>
    Public Sub AStartAfterASaveKeepsOneAboutHandler()
        Start()
        ' StartUp runs a second time here. One tick must advance the position by exactly 1; a
        ' second About handler would leave it at 3.
        StartUp()
        CurrentAboutPosition = 1
        AboutText = "Plain typing" & vbCrLf & "with no marks"
        Raise(tmrDirectX, "OnTick", EventArgs.Empty)
        Assert.Equal(2, CurrentAboutPosition)
    End Sub

    <Fact>
    Public Sub StatisticsLabelsStandOnTheRowsOfTheirValues()
        Start()
        ' Row 10 ("d left") holds its values at 2 + 10 * 2 * FontLineHeight; its label is the 19th
        ' line of StatText, drawn from 2 * FontLineHeight down.
        Dim Top As Integer = CInt(2 + 10 * 2 * FontLineHeight)
        Dim LabelPixels As Integer = 0
        ' Any pixel differing from the background inside one line height at the row's top, across
        ' the label width, shows that a label is drawn there.
        For Y As Integer = Top To CInt(Top + FontLineHeight) - 1
            For X As Integer = 0 To CInt(StatTextSize.Width) - 1
                If BufferBitMap(MenuLoc.Stats).GetPixel(X, Y).ToArgb() <> BackgroundColor.ToArgb() Then LabelPixels += 1
            Next
        Next
        Assert.True(LabelPixels > 0)
    End Sub

    <Fact>
    Public Sub TapsAtTheFarEdgesOfTheGraphButtonsHitTheFifthButton()
        Start()
        AddEntries(5)
        MenuTap(MenuLoc.Graph)
        ' The rightmost pixel of the button strip must toggle the fifth button (index 4) and leave
        ' the fourth alone.
        Tap(InnerDrawSize.Width - 1, GraphDrawingSize.Height + 5)
        Assert.False(ShowGraph(4))
        Assert.True(ShowGraph(3))
        ' In a wide window the right buttons span the whole height; the fifth shows all entries.
        Form.Width = 800
        Form.Height = 403
        Tap(InnerDrawSize.Width - 5, 5)
        Assert.Equal(3, MaxGraphItems)
        Tap(InnerDrawSize.Width - 5, InnerDrawSize.Height - 1)
        ' With 5 entries, a tap at the bottom edge sets 5 - 1 = 4 items.
        Assert.Equal(FuelList.Length - 1, MaxGraphItems)
    End Sub

End Class

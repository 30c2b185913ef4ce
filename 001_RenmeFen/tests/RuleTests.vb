Imports System.IO
Imports Xunit

''' <summary>The rules that the jobs rest on.</summary>
Public Class RuleTests

    <Fact>
    Public Sub AnOlderDataFileIsMigratedOnce()
        Start()
        AddFuelData(450, 36, 57.56, 1.599)
        File.Move(DataPath, Path.Combine(Folder, "FuelData.sdf"))
        Start(KeepData:=True)
        Assert.Equal(1, FuelList.Length)
        Assert.True(File.Exists(Path.Combine(Folder, "FuelData.sdf.old")))
        Assert.False(File.Exists(Path.Combine(Folder, "FuelData.sdf")))
    End Sub

    <Fact>
    Public Sub AveragesComeFromTheUnroundedTotals()
        Start()
        AddFuelData(500, 40, 63.96, 1.599)
        Assert.Equal(1.599, Stats.Average.PricePerLiter)
        Assert.Equal(Stats.MinMax.Min.PricePerLiter, Stats.Average.PricePerLiter)
        Assert.Equal(64, Stats.All.PriceAmount)
    End Sub

    <Fact>
    Public Sub StatsTotalsFollowAddAndDeleteAndAnEmptyTableGivesZeros()
        Start()
        SelectStatData(0)
        Assert.Equal(0, Stats.MinMax.Max.KiloMeters)
        Assert.Equal(0, Stats.All.TimeLength)
        AddFuelData(450, 36, 57.56, 1.599)
        AddFuelData(550, 44, 70.36, 1.599)
        Dim Kept As FuelData = FuelList(0)
        DeleteFuelData(FuelList(1).ID)
        Assert.Equal(Kept.KiloMeters, Stats.All.KiloMeters)
        Assert.Equal(Math.Round(Kept.FuelAmount), Stats.All.FuelAmount)
        DeleteFuelData(FuelList(0).ID)
        Assert.Equal(0, Stats.All.KiloMeters)
    End Sub

    <Fact>
    Public Sub DeletingTheOnlyEntryOfTheLastPageGoesBackAPage()
        Start()
        AddEntries(6)
        MenuTap(MenuLoc.All)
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
        Assert.Equal(100, TripFix)
        ' The Add screen hands on the odometer divided by TripFix: 10450 km after 10000 at the start.
        AddFuelData(104.5, 36, 57.56, 1.599)
        Assert.Equal(450, FuelList(0).KiloMeters)
        Assert.Equal(10450, Stats.All.DistanceState)
    End Sub

    <Fact>
    Public Sub ConfigArrowsStopAtTheEndsAndTheActiveIconReloadsTheSaved()
        Start()
        MenuTap(MenuLoc.Config)
        RowTap(MyConfig.DistanceAddType, 5)
        Assert.Equal(0, ConfigSelected(MyConfig.DistanceAddType))
        RowTap(MyConfig.DistanceAddType, InnerDrawSize.Width - 5)
        RowTap(MyConfig.DistanceAddType, InnerDrawSize.Width - 5)
        Assert.Equal(1, ConfigSelected(MyConfig.DistanceAddType))
        MenuTap(MenuLoc.Config)
        Assert.Equal(0, ConfigSelected(MyConfig.DistanceAddType))
        ' The left edge of the Save row is no setting's arrow.
        RowTap(MyConfig.EndConfig, 5)
        Assert.Equal(MenuLoc.Config, CurrentLocation)
    End Sub

    <Fact>
    Public Sub AStartAfterASaveKeepsOneAboutHandler()
        Start()
        StartUp()
        CurrentAboutPosition = 1
        AboutText = "Plain typing" & vbCrLf & "with no marks"
        Raise(tmrDirectX, "OnTick", EventArgs.Empty)
        Assert.Equal(2, CurrentAboutPosition)
    End Sub

End Class

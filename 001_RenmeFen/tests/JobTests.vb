Imports System.IO
Imports Xunit

''' <summary>One test a job, through the program's own handlers and routines.</summary>
Public Class JobTests

    <Fact>
    Public Sub StartCopiesTheTemplateAndShowsStatistics()
        ' Start deletes every data file and export, writes a trip-mode config, and runs StartUp
        ' and DrawToSurface. The data file should be the versioned template copied beside the exe,
        ' with an empty list and the Stats screen already rendered into pctDraw.
        Start()
        Assert.Equal(Path.Combine(Folder, "FuelDataV0911.sdf"), DataPath.Replace("\", "/"))
        Assert.True(File.Exists(DataPath))
        Assert.Equal(0, FuelList.Length)
        Assert.Equal("km", Config(MyConfig.MetricsUnit))
        Assert.Equal(MenuLoc.Stats, CurrentLocation)
        Assert.NotNull(BufferBitMap(MenuLoc.Stats))
        Assert.Same(BackBufferDrawBitMap, Form.pctDraw.Image)
    End Sub

    <Fact>
    Public Sub TapOnAnIconChangesTheScreen()
        Start()
        ' MenuTap works out the icon centre from the strip's scroll offset, which depends on
        ' CurrentLocation. So the second tap, made from Graph, checks that icons are still hit
        ' after the strip has moved.
        MenuTap(MenuLoc.Graph)
        Assert.Equal(MenuLoc.Graph, CurrentLocation)
        MenuTap(MenuLoc.Config)
        Assert.Equal(MenuLoc.Config, CurrentLocation)
    End Sub

    <Fact>
    Public Sub StatisticsOfTwoFills()
        Start()
        ' Trace: 450 + 550 = 1000 km and 36 + 44 = 80 l. That gives 80 / 1000 * 100 = 8 per 100
        ' and 1000 / 80 = 12.5. For the price, (57.56 + 70.36) / 80 = 127.92 / 80 = 1.599.
        AddFuelData(450, 36, 57.56, 1.599)
        AddFuelData(550, 44, 70.36, 1.599)
        Assert.Equal(1000, Stats.All.KiloMeters)
        Assert.Equal(500, Stats.Average.KiloMeters)
        Assert.Equal(8, Stats.Average.ConsumptionPer100)
        Assert.Equal(12.5, Stats.Average.MilesPerGallon)
        Assert.Equal(450, Stats.MinMax.Min.KiloMeters)
        Assert.Equal(550, Stats.MinMax.Max.KiloMeters)
        Assert.Equal(1.599, Stats.Average.PricePerLiter)
    End Sub

    <Fact>
    Public Sub GraphButtonsToggleASeriesAndSetTheItemCount()
        Start()
        AddEntries(5)
        MenuTap(MenuLoc.Graph)
        ' A tap just below the graph at its left edge lands on the first series button and turns
        ' series 0 off. A tap just right of the graph at its top sets the item count to 3.
        Tap(5, GraphDrawingSize.Height + 5)
        Assert.False(ShowGraph(0))
        Tap(GraphDrawingSize.Width + 5, 5)
        Assert.Equal(3, MaxGraphItems)
    End Sub

    <Fact>
    Public Sub ListPagesForwardAndBackAndDeletes()
        Start()
        AddEntries(7)
        MenuTap(MenuLoc.All)
        Assert.Equal(OverViewItemCount + 1, ItemMax(MenuLoc.All))
        ' On a full first page the row at index OverViewItemCount + 1 pages forward. With 7
        ' entries the second page reports an ItemMax of 2, and its row 0 pages back.
        RowTap(OverViewItemCount + 1, 50)
        Assert.Equal(1, OverViewPage)
        Assert.Equal(2, ItemMax(MenuLoc.All))
        RowTap(0, 50)
        Assert.Equal(0, OverViewPage)
        ' The ID is read before deleting so the test can check that exactly this entry left the
        ' reloaded list.
        Dim Deleted As Integer = FuelList(6).ID
        DeleteFuelData(Deleted)
        Assert.Equal(6, FuelList.Length)
        Assert.DoesNotContain(FuelList, Function(Entry) Entry.ID = Deleted)
    End Sub

    <Fact>
    Public Sub DigitTapsChangeTheAddNumbers()
        Start()
        AddFuelData(450, 36, 57.56, 1.599)
        MenuTap(MenuLoc.Add)
        Assert.Equal(MenuLoc.Add, CurrentLocation)
        ' 450 is split into the digits 0,4,5,0 . 0,0,0
        Assert.Equal(CByte(4), AddNumbers(0, 1))
        ' X is the left margin (pen width twice, scaled by ScreenMultiplicator) plus 1.5 column
        ' widths, the middle of digit column 1. A tap near the top of the row raises the digit
        ' from 4 to 5. Each tap near the bottom lowers it by one, so 5 goes to 4 and then 3.
        Dim X As Integer = CInt(BlackDrawingPen.Width * 2 * CDbl(Config(MyConfig.ScreenMultiplicator)) + AddColumnWidth * 1.5)
        Tap(X, CInt(FontLineHeight + 3))
        Assert.Equal(CByte(5), AddNumbers(0, 1))
        Tap(X, ObjectHeight(MenuLoc.Add) - 3)
        Tap(X, ObjectHeight(MenuLoc.Add) - 3)
        Assert.Equal(CByte(3), AddNumbers(0, 1))
        ' NeedRedraw is cleared first so that only tapping the Add icon again, while already on
        ' Add, can set it.
        NeedRedraw = False
        MenuTap(MenuLoc.Add)
        Assert.True(NeedRedraw)
    End Sub

    <Fact>
    Public Sub ConfigArrowAndSaveChangeTheSetting()
        Start()
        MenuTap(MenuLoc.Config)
        ' The right edge of a config row is the arrow that moves to the next choice, taking
        ' MetricsUnit from index 0 ("km") to 1. Only ConfigMenuSave writes the choice to Config,
        ' to its line in the config file, and into StatText.
        RowTap(MyConfig.MetricsUnit, InnerDrawSize.Width - 5)
        Assert.Equal(1, ConfigSelected(MyConfig.MetricsUnit))
        ConfigMenuSave()
        Assert.Equal("m", Config(MyConfig.MetricsUnit))
        Assert.Equal("m", File.ReadAllLines(Path.Combine(Folder, "configV09.cfg"))(MyConfig.MetricsUnit))
        Assert.Contains("m/l", StatText)
    End Sub

    <Fact>
    Public Sub ExportAndImportGiveTheSameList()
        Start()
        AddFuelData(450, 36, 57.56, 1.599)
        AddFuelData(550, 44, 70.36, 1.6)
        ' The list is cloned before it is cleared, so the values from before the export survive
        ' the round trip for comparison.
        Dim Before() As FuelData = CType(FuelList.Clone(), FuelData())
        ExportCSV()
        FuelList = New FuelData() {}
        LoadCSV()
        Assert.Equal(2, FuelList.Length)
        For I As Integer = 0 To 1
            Assert.Equal(Before(I).ID, FuelList(I).ID)
            Assert.Equal(Before(I).KiloMeters, FuelList(I).KiloMeters)
            Assert.Equal(Before(I).PricePerLiter, FuelList(I).PricePerLiter)
            Assert.Equal(Before(I).TimePrint, FuelList(I).TimePrint)
        Next
    End Sub

    <Fact>
    Public Sub AboutTypesAndATapPausesIt()
        Start()
        MenuTap(MenuLoc.About)
        ' Opening About starts the timer. One raised tick must move the typing position forward.
        Assert.True(tmrDirectX.Enabled)
        Dim Position As Integer = CurrentAboutPosition
        Raise(tmrDirectX, "OnTick", EventArgs.Empty)
        Assert.True(CurrentAboutPosition > Position)
        ' The first tap pauses the timer and draws a red mark 10 scaled units in from the top
        ' right corner. The second tap resumes the timer.
        Tap(50, 50)
        Assert.False(tmrDirectX.Enabled)
        Assert.Equal(Color.Red.ToArgb(), BufferBitMap(MenuLoc.About).GetPixel(CInt(InnerDrawSize.Width - 10 * CDbl(Config(MyConfig.ScreenMultiplicator))), CInt(10 * CDbl(Config(MyConfig.ScreenMultiplicator)))).ToArgb())
        Tap(50, 50)
        Assert.True(tmrDirectX.Enabled)
        ' The timer lives in shared module state, so it is switched off here to keep it from
        ' ticking into later tests.
        tmrDirectX.Enabled = False
    End Sub

    <Fact>
    Public Sub DoubleTapOnExitEndsTheProgram()
        Start()
        Dim Shown As frmFuel = Form
        ' The form is shown so that ending the program goes through FormClosing, which the handler
        ' below records.
        Shown.Show()
        MenuTap(MenuLoc.EndMenu)
        Assert.Equal(MenuLoc.EndMenu, CurrentLocation)
        Dim Closing As Boolean = False
        AddHandler Shown.FormClosing, Sub() Closing = True
        Tap(50, 50, Twice:=True)
        Assert.True(Closing)
    End Sub

    <Fact>
    Public Sub DragAndFlingScrollWithinTheScreen()
        Start()
        MenuTap(MenuLoc.Config)
        Press("OnMouseDown", 100, 300)
        Raise(Form.pctDraw, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 100, 300, 0))
        Raise(Form.pctDraw, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 100, 200, 0))
        ' A press at y 300 followed by a drag to y 200 scrolls the screen up by exactly 100.
        Press("OnMouseUp", 100, 200)
        Assert.Equal(-100, CurrentPosition(MenuLoc.Config).Y)
        ' A huge fling over 100 ms must stop at the lowest scroll position, the screen height
        ' minus (ItemMax + 1) row heights, with Speed reset to 0.
        Speed = -1000000
        tempLastSpeedTime = Environment.TickCount - 100
        KeepMoving()
        Assert.Equal(InnerDrawSize.Height - (ItemMax(MenuLoc.Config) + 1) * ObjectHeight(MenuLoc.Config), CurrentPosition(MenuLoc.Config).Y)
        Assert.Equal(0, Speed)
        ' A slow glide comes to rest instead of swinging about zero.
        Speed = 4
        For Tick As Integer = 1 To 3
            tempLastSpeedTime = Environment.TickCount - 30
            KeepMoving()
        Next
        Assert.Equal(0, Speed)
    End Sub

End Class

Imports System.IO
Imports Xunit

''' <summary>One test a job, through the form's own handlers and routines.</summary>
Public Class JobTests

    <Fact>
    Public Sub StartCopiesTheTemplateWritesTheConfigAndSelectsStepOne()
        ' Start deletes the data file, the export and the config beside the exe, so StartUp here
        ' runs as at a first launch and has to bring the data file and the config back itself.
        Start()
        Assert.True(File.Exists(Path.Combine(Folder, "FuelData.sdf")))
        ' The config holds the currency on its first line and the distance unit on its second, the
        ' same values as the Currency and Metrics globals after StartUp.
        Dim Lines() As String = File.ReadAllLines(Path.Combine(Folder, "config.cfg"))
        Assert.Equal(Currency, Lines(0))
        Assert.Equal(Metrics, Lines(1))
        Assert.Equal(Currency, Form.txtCurrency.Text)
        ' The step starts at 1, so its own button is disabled while the other step buttons, such
        ' as the one for 10, stay enabled.
        Assert.Equal(1.0, Stepping)
        Assert.False(Form.btnStep1.Enabled)
        Assert.True(Form.btnStep10.Enabled)
        ' ItemCount runs one ahead of the entries: an empty list gives 1, and Draw prints
        ' ItemCount - 1 as the entry count.
        Assert.Equal(1, ItemCount)
    End Sub

    <Fact>
    Public Sub ShowListsTheEntriesScrollsExportsAndDeletes()
        Start()
        AddFuelData(450, 36, 57.56, 1.599)
        AddFuelData(550, 44, 70.36, 1.6)
        Assert.Equal(3, ItemCount)
        ' The back buffer is one ObjectHeight row taller than ItemCount rows, so with ItemCount 3
        ' it is four rows high.
        Assert.Equal(ObjectHeight * (ItemCount + 1), BackBufferBitMap.Height)
        ' A press and release at y = 2 × ObjectHeight + 5 falls in the third row and selects item
        ' 2, which FuelList(SelectedItem - 2) maps to index 0.
        Press("OnMouseDown", 50, 2 * ObjectHeight + 5)
        Press("OnMouseUp", 50, 2 * ObjectHeight + 5)
        Assert.Equal(2, SelectedItem)
        Dim Newest As Integer = FuelList(SelectedItem - 2).ID
        ExportCSV()
        ' Two entries give three lines, so the export writes one line more than it has entries.
        Assert.Equal(3, File.ReadAllLines(Path.Combine(Folder, "export.csv")).Length)
        DeleteFuelData(Newest)
        Assert.Equal(2, ItemCount)
        ' After the delete the list holds one entry, and the deleted ID is no longer at index 0.
        Assert.NotEqual(Newest, FuelList(0).ID)
        ' Enough entries for a list taller than the view.
        For Entry As Integer = 1 To 3
            AddFuelData(500, 40, 64, 1.6)
        Next
        ' Dragging from y 200 up to 150 moves the view by those 50 pixels, so CurrentPosition.Y
        ' ends at -50; the three extra entries make the list tall enough to scroll that far.
        Press("OnMouseDown", 50, 200)
        Raise(Form.pctDraw, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 50, 200, 0))
        Raise(Form.pctDraw, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 50, 150, 0))
        Press("OnMouseUp", 50, 150)
        Assert.Equal(-50, CurrentPosition.Y)
        ' A slow glide comes to rest instead of swinging about zero.
        Speed = 4
        For Tick As Integer = 1 To 3
            tempLastSpeedTime = Environment.TickCount - 30
            KeepMoving()
        Next
        Assert.Equal(0, Speed)
    End Sub

    <Fact>
    Public Sub AddStepsTheValuesAndStoresTheEntry()
        Start()
        ' Choosing step 10 disables its own button and enables the step-1 button again.
        Click(Form.btnStep10)
        Assert.False(Form.btnStep10.Enabled)
        Assert.True(Form.btnStep1.Enabled)
        Click(Form.btnDistanceAddHigher)
        Assert.Equal("10.00" & Metrics, Form.txtDistanceAdd.Text)
        ' Two steps of 10 down from 10.00 end at 0.01, so the distance does not go below that
        ' value.
        Click(Form.btnDistanceAddLower)
        Click(Form.btnDistanceAddLower)
        Assert.Equal(0.01, AddStats.KiloMeters)
        ' Arrow keys on the fuel box change its value as the buttons do; after Up and Right it
        ' reads 1.11 litres.
        Raise(Form.txtFuelAdd, "OnKeyDown", New KeyEventArgs(Keys.Up))
        Raise(Form.txtFuelAdd, "OnKeyDown", New KeyEventArgs(Keys.Right))
        Assert.Equal("1.11l", Form.txtFuelAdd.Text)
        Click(Form.btnStep0001)
        Click(Form.btnPriceAddHigher)
        ' At step 0.001 the price box shows three decimal places.
        Assert.Equal("0.011" & Currency, Form.txtPriceAdd.Text)
        ' Adding stores the values from the boxes as an entry at FuelList index 0 and switches
        ' back to the first tab.
        Click(Form.btnAddData)
        Assert.Equal(2, ItemCount)
        Assert.Equal(1.11, FuelList(0).FuelAmount)
        Assert.Equal(0, Form.tabControl.SelectedIndex)
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        Start()
        ' The exit menu button leads to tab index 2, where the version label carries Version.
        Click(Form.btnMenuExit)
        Assert.Equal(2, Form.tabControl.SelectedIndex)
        Assert.Equal("BelbeNo's Fuel Blaster v" & Version, Form.lblVersion.Text)
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAndReadAtTheNextStart()
        Start()
        Form.txtCurrency.Text = "CHF"
        Form.txtMetrics.Text = "mi"
        ' Saving copies both boxes into Currency and Metrics and writes the config; Start with
        ' KeepConfig leaves config.cfg in place, so StartUp reads them back.
        Click(Form.btnSave)
        Start(KeepConfig:=True)
        Assert.Equal("CHF", Currency)
        Assert.Equal("mi", Metrics)
        ' CheckBox_CheckedChanged links each checkbox to its ShowGraph slot, index 1 for fuel.
        Form.chkFuelAmount.Checked = False
        Assert.False(ShowGraph(1))
        Form.chkFuelAmount.Checked = True
        Assert.True(ShowGraph(1))
    End Sub

    <Fact>
    Public Sub InfoShowsTheStatsAndFramesTheHoveredRow()
        Start()
        AddFuelData(450, 36, 57.56, 1.599)
        AddFuelData(550, 44, 70.36, 1.6)
        ' Draw returns at once unless NeedRedraw is set, so it is set here before the tick.
        NeedRedraw = True
        Tick()
        ' For 450 and 550 the sum is 1000, the average 500 and the minimum 450; the highest price
        ' per litre of 1.599 and 1.6 is 1.6.
        Assert.Equal("1000" & Metrics, Form.rlblDistanceSum.Text)
        Assert.Equal("500" & Metrics, Form.rlblDistanceAVG.Text)
        Assert.Equal("450" & Metrics, Form.rlblDistanceMin.Text)
        Assert.Equal("1.6" & Currency, Form.rlblPricePLMax.Text)
        Assert.Contains("2", Form.rlblCountStat.Text)
        ' Entering a label frames its parent panel, and leaving removes the frame.
        Raise(Form.rlblMin, "OnMouseEnter", EventArgs.Empty)
        Assert.Equal(BorderStyle.FixedSingle, Form.pnlMin.BorderStyle)
        Raise(Form.rlblMin, "OnMouseLeave", EventArgs.Empty)
        Assert.Equal(BorderStyle.None, Form.pnlMin.BorderStyle)
        Form.ClickedData(3) = True
        ' A double click on a value label clears ClickedData entries 0 to 8.
        Raise(Form.rlblFuel, "OnDoubleClick", EventArgs.Empty)
        Assert.False(Form.ClickedData(3))
    End Sub

    <Fact>
    Public Sub GraphDrawsTheChosenSeries()
        Start()
        AddFuelData(450, 36, 57.56, 1.599)
        AddFuelData(550, 44, 70.36, 1.6)
        AddFuelData(500, 30, 48, 1.6)
        ' With only the distance series left on, the graph has red and no blue.
        Form.chkFuelAmount.Checked = False
        Form.chkPriceAmount.Checked = False
        Form.chkPricePerLiter.Checked = False
        Form.chkConsumption.Checked = False
        Tick()
        Dim Graph As Bitmap = CType(Form.picGraph.Image, Bitmap)
        Assert.True(Pixels(Graph, Color.Red) > 0)
        Assert.Equal(0, Pixels(Graph, Color.Blue))
    End Sub

    <Fact>
    Public Sub ImportBoxesKeepNumbersAndTheButtonsWork()
        Start()
        AddFuelData(450, 36, 57.56, 1.599)
        ' AppendText raises TextChanged, so ParseTextbox removes the "x" after "12", and a lone
        ' "-" leaves the box empty.
        Form.txtFuelAmount.AppendText("12")
        Form.txtFuelAmount.AppendText("x")
        Assert.Equal("12", Form.txtFuelAmount.Text)
        Form.txtPriceAmount.AppendText("-")
        Assert.Equal("", Form.txtPriceAmount.Text)
        ' Clearing empties all three import boxes.
        Click(Form.btnClearTable)
        Assert.Equal("", Form.txtFuelAmount.Text)
        ' The import adds an entry at the current averages, which with one entry are its own
        ' values, so FuelList(0) also has 450.
        Click(Form.btnImportStart)
        Assert.Equal(3, ItemCount)
        Assert.Equal(450, FuelList(0).KiloMeters)
        Click(Form.btnExportCSV)
        Assert.True(File.Exists(Path.Combine(Folder, "export.csv")))
        ' The settings button opens tab index 3.
        Click(Form.btnSettings)
        Assert.Equal(3, Form.tabControl.SelectedIndex)
        ' The two draw radio buttons exclude each other.
        Form.rbtnDraw2.Checked = True
        Assert.False(Form.rbtnDraw1.Checked)
    End Sub

End Class

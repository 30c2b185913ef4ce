''' <summary>
''' StartUp fills the shared globals that the form's drawing and input code read. It first finds the
''' application folder and loads the configuration, then sets the font and makes sure a data file
''' exists. It creates the back buffer before any text is measured, because every MeasureString call
''' below draws on it and on the font just chosen. With those sizes it works out the height of each
''' screen and its item limit. Last, it loads the fuel data, starts the draw timer and runs the
''' resize handler so layout is computed at once.
''' </summary>
Module mdlStartUp
    Public Sub StartUp()
        AppPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase) 'Get Filepath
        'If It's using the Developer IDE Editor, then it's not an Application
        If AppPath.StartsWith("file:") Then
            ' Removes "file:" and, on Windows, the "\" after it; Mono gives "file:/dir" and keeps "/dir".
            AppPath = AppPath.Substring(5).TrimStart("\"c)          'Remove heading file:\ without the first \
            frmFuel.Font = New Drawing.Font(frmFuel.Font.Name, frmFuel.Font.Size + 8, frmFuel.Font.Style)           'Enlarge to fit the PocketPC Emulator
            frmFuel.Height = 640
            frmFuel.Width = 480
            NeedRedraw = True
        End If
        'Set up Config String Values for Configuration to "ConfigShow()"
        SetUpConfig()
        'Set up Config Values for Configuration to "Config()"
        LoadConfig()
        'Set actual Font Size
        frmFuel.Font = New System.Drawing.Font(frmFuel.Font.Name, CSng(Config(MyConfig.FontSize)), frmFuel.Font.Style)
        'Generate all icons, write to ImageArray
        PreDrawIcons()
        'Check if ClearIn is there and the Clean wasnt copied over
        DataPath = AppPath & "\FuelDataV0911.sdf"
        ' An older unversioned data file is copied to the versioned name only if that name is
        ' still free, then renamed to .old so later starts skip this step; Copy with False throws
        ' rather than overwrite.
        If System.IO.File.Exists(AppPath & "\FuelData.sdf") And Not System.IO.File.Exists(DataPath) Then
            System.IO.File.Copy(AppPath & "\FuelData.sdf", DataPath, False)
            System.IO.File.Move(AppPath & "\FuelData.sdf", AppPath & "\FuelData.sdf.old")
        End If
        ' On a first start with no data file, the clean template is copied in; if the template is
        ' absent too, Copy throws.
        If Not System.IO.File.Exists(DataPath) Then System.IO.File.Copy(AppPath & "\FuelData.sdf.clean", DataPath, False)
        'Set generate the BackBuffer
        For i As Integer = 0 To 4
            ' Each of the five graph toggles starts on.
            ShowGraph(i) = True
        Next
        ' Indexes 0 to 5 get a default height of 10 and no item limit; several screens are
        ' overwritten with their real values further down.
        For i As Integer = 0 To 5
            ObjectHeight(i) = 10
            ItemMax(i) = 0
        Next
        CreateBackBuffer()


        IconText(MenuLoc.Stats) = "Statistics"
        IconText(MenuLoc.Graph) = "Graphs"
        IconText(MenuLoc.All) = "List"
        IconText(MenuLoc.Add) = "Add"
        IconText(MenuLoc.Config) = "Config"
        IconText(MenuLoc.About) = "Help/About"
        IconText(MenuLoc.EndMenu) = "Exit"
        ' MenuLoc runs from 0 (Stats) to 6 (EndMenu), so this measures every menu label.
        For i As Integer = 0 To 6
            IconTextSize(i) = BackBuffer.MeasureString(IconText(i), frmFuel.Font)
        Next

        ' The timer is left disabled here with a 150 ms period; something else must enable it.
        tmrDirectX.Enabled = False
        tmrDirectX.Interval = 150
        ' ConfigMenuSave runs StartUp again, so the handler is taken off first and stays attached once.
        RemoveHandler tmrDirectX.Tick, AddressOf tmrDirectX_Tick
        AddHandler tmrDirectX.Tick, AddressOf tmrDirectX_Tick

        Dim LastGraphText As String
        ' Each row is one choice: column Value holds the count and column Text the label, so the
        ' count 0 is shown as "All".
        Dim ConfigNumbers(4, 1) As String
        ConfigNumbers(0, ConfigType.Value) = "3"
        ConfigNumbers(0, ConfigType.Text) = "3"
        ConfigNumbers(1, ConfigType.Value) = "7"
        ConfigNumbers(1, ConfigType.Text) = "7"
        ConfigNumbers(2, ConfigType.Value) = "15"
        ConfigNumbers(2, ConfigType.Text) = "15"
        ConfigNumbers(3, ConfigType.Value) = "30"
        ConfigNumbers(3, ConfigType.Text) = "30"
        ConfigNumbers(4, ConfigType.Value) = "0"
        ConfigNumbers(4, ConfigType.Text) = "All"
        VisibleCountArray = ConfigNumbers
        ReDim VisibleCountSize(VisibleCountArray.Length - 1)
        For i As Integer = 0 To 4
            VisibleCountSize(i) = BackBuffer.MeasureString(VisibleCountArray(i, ConfigType.Text), frmFuel.Font)
        Next

        ' If the saved graph type differs from the name of entry 1, the last graph is labelled
        ' fuel per 100 distance; otherwise distance per fuel unit. For example, with units km and
        ' L this gives "L.p.100" or "km.p.L".
        If Config(MyConfig.LastGraphType) <> ConfigShow(MyConfig.LastGraphType, 1, 0) Then
            LastGraphText = Config(MyConfig.FuelAmountUnit) & ".p.100"
        Else
            LastGraphText = Config(MyConfig.MetricsUnit) & ".p." & Config(MyConfig.FuelAmountUnit)
        End If
        Dim ConstVisibleGraphArray(4) As String
        ConstVisibleGraphArray(0) = Config(MyConfig.MetricsUnit)                                            'Needed for
        ConstVisibleGraphArray(1) = Config(MyConfig.FuelAmountUnit)                                         ' Building Graph Array
        ConstVisibleGraphArray(2) = Config(MyConfig.CurrencyUnit) & ".p." & Config(MyConfig.FuelAmountUnit)
        ConstVisibleGraphArray(3) = "Days"
        ConstVisibleGraphArray(4) = LastGraphText
        VisibleGraphArray = ConstVisibleGraphArray
        ReDim VisibleGraphSize(VisibleGraphArray.Length - 1)
        For i As Integer = 0 To 4
            VisibleGraphSize(i) = BackBuffer.MeasureString(VisibleGraphArray(i), frmFuel.Font)
        Next
        ' Measuring four lines of text and dividing by four averages the spacing. For example, a
        ' 48-pixel measure gives 12 per line.
        FontLineHeight = BackBuffer.MeasureString("0" & vbCrLf & "0" & vbCrLf & "0" & vbCrLf & "0", frmFuel.Font).Height / 4
        ConstTempString = "Distance: " & vbCrLf & _
                          "Fuel: " & vbCrLf & _
                          "Price: " & vbCrLf & _
                          "Price p." & Config(MyConfig.FuelAmountUnit) & ": " & vbCrLf & _
                          Config(MyConfig.FuelAmountUnit) & "/100" & Config(MyConfig.MetricsUnit) & ": " & vbCrLf & _
                          Config(MyConfig.MetricsUnit) & "/" & Config(MyConfig.FuelAmountUnit) & ": " & vbCrLf & _
                          "DateTime: "
        ConstTempSize = BackBuffer.MeasureString(ConstTempString, frmFuel.Font)
        ' The list row is the seven-line text block plus pen width × 8 × screen multiplicator; a
        ' pen width of 1 at multiplicator 2 adds 16 pixels.
        ObjectHeight(MenuLoc.All) = CInt(ConstTempSize.Height + (BlackDrawingPen.Width * 1 * 8 * CDbl(Config(MyConfig.ScreenMultiplicator))))
        StatText = "Distance" & vbCrLf & vbCrLf & _
                   "Fuel" & vbCrLf & vbCrLf & _
                   "Price" & vbCrLf & vbCrLf & _
                   "Price p." & Config(MyConfig.FuelAmountUnit) & vbCrLf & vbCrLf & _
                   Config(MyConfig.FuelAmountUnit) & "/100" & Config(MyConfig.MetricsUnit) & vbCrLf & vbCrLf & _
                   Config(MyConfig.MetricsUnit) & "/" & Config(MyConfig.FuelAmountUnit) & vbCrLf & vbCrLf & _
                   "Endur." & vbCrLf & vbCrLf & _
                   Config(MyConfig.MetricsUnit) & " left" & vbCrLf & vbCrLf & _
                   Config(MyConfig.FuelAmountUnit) & " left" & vbCrLf & vbCrLf & _
                   "d left" & vbCrLf & " "
        ' Two blank lines are added before the text and three after it as padding; the next line
        ' then takes off half a line, for example 6 pixels when the line height is 12.
        StatTextSize = BackBuffer.MeasureString(vbCrLf & vbCrLf & StatText & vbCrLf & vbCrLf & vbCrLf, frmFuel.Font)
        ObjectHeight(MenuLoc.Stats) = CInt(StatTextSize.Height - (FontLineHeight / 2))
        ' The Add screen is seven lines plus 4 per multiplicator step; with a line height of 12
        ' and multiplicator 2 that is 84 + 8 = 92.
        ObjectHeight(MenuLoc.Add) = CInt((FontLineHeight * 7) + CDbl(Config(MyConfig.ScreenMultiplicator)) * (1 * 4))
        ItemMax(MenuLoc.Add) = 3
        For i As Integer = 0 To 9
            NumberSize(i) = BackBuffer.MeasureString(CStr(i), frmFuel.Font)
        Next
        NumberFieldSize = BackBuffer.MeasureString("0000" & vbCrLf & "0000", frmFuel.Font)
        ' This covers all 12 config kinds; the inner loop includes ConfigMax itself, so no
        ' ConfigMax may exceed 8, the last entry index of ConfigShow.
        For SetFontLoop As Integer = 0 To 11
            For i As Integer = 0 To ConfigMax(SetFontLoop)
                ConfigShowSize(SetFontLoop, i, 1) = BackBuffer.MeasureString(ConfigShow(SetFontLoop, i, 1), frmFuel.Font)
            Next
            ConfigNameSize(SetFontLoop) = BackBuffer.MeasureString(ConfigName(SetFontLoop), frmFuel.Font)
        Next
        ' EndConfig is 12, so the config screen allows 13 items.
        ItemMax(MenuLoc.Config) = MyConfig.EndConfig + 1
        ObjectHeight(MenuLoc.Config) = CInt(FontLineHeight * 5.5)
        ' isStartUp is set before SelectFuelData runs.
        isStartUp = True
        SelectFuelData()
        'Start Rendering
        frmFuel.tmrDraw.Enabled = True
        ' The resize handler is called directly with placeholder arguments, so its layout work
        ' happens now with the new font and sizes instead of waiting for a real resize.
        frmFuel.pctDraw_Resize(New Object, New EventArgs)
    End Sub
End Module

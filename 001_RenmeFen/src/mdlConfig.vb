''' <summary>
''' Keeps twelve settings in shared arrays: ConfigName holds the label, ConfigShow holds each
''' option's stored value (column 0) and menu text (column 1), and ConfigMax holds the highest valid
''' option index. SetUpConfig fills these tables and must run before LoadConfig, because LoadConfig
''' takes defaults from option 0 and validates stored values against ConfigShow. LoadConfig reads or
''' creates the settings file and sets ConfigSelected for the menu. ConfigMenuSave turns the menu
''' selections back into Config values, saves them, and runs only the refresh steps that the changed
''' settings require.
''' </summary>
Module mdlConfig
    Sub SetUpConfig()
        ' Setup config_show
        Dim config_index As MyConfig
        config_index = MyConfig.ForegroundColor
        ConfigName(config_index) = "Foreground Color"
        ' Each channel becomes two hex digits, and PadLeft keeps single-digit channels aligned.
        ' For black, each 0 channel becomes "00", giving "000000".
        ConfigShow(config_index, 0, 0) = Hex(Color.White.R).PadLeft(2, "0") & Hex(Color.White.G).PadLeft(2, "0") & Hex(Color.White.B).PadLeft(2, "0")
        ConfigShow(config_index, 0, 1) = "White(Standard)"
        ConfigShow(config_index, 1, 0) = Hex(Color.Black.R).PadLeft(2, "0") & Hex(Color.Black.G).PadLeft(2, "0") & Hex(Color.Black.B).PadLeft(2, "0")
        ConfigShow(config_index, 1, 1) = "Black"
        ' The value "custom" marks an option whose real value lives in ConfigCustom. LoadConfig
        ' and ConfigMenuSave both test for this exact string.
        ConfigShow(config_index, 2, 0) = "custom"
        ConfigShow(config_index, 2, 1) = "Custom(Hex)"
        ' ConfigMax is the highest index, not a count: 2 means options 0 through 2.
        ConfigMax(config_index) = 2

        config_index = MyConfig.BackgroundColor
        ConfigName(config_index) = "Background Color"
        ConfigShow(config_index, 0, 0) = Hex(Color.Black.R).PadLeft(2, "0") & Hex(Color.Black.G).PadLeft(2, "0") & Hex(Color.Black.B).PadLeft(2, "0")
        ConfigShow(config_index, 0, 1) = "Black(Standard)"
        ConfigShow(config_index, 1, 0) = Hex(Color.White.R).PadLeft(2, "0") & Hex(Color.White.G).PadLeft(2, "0") & Hex(Color.White.B).PadLeft(2, "0")
        ConfigShow(config_index, 1, 1) = "White"
        ConfigShow(config_index, 2, 0) = "custom"
        ConfigShow(config_index, 2, 1) = "Custom(Hex)"
        ConfigMax(config_index) = 2

        config_index = MyConfig.MetricsUnit
        ConfigName(config_index) = "Metrics Unit"
        ConfigShow(config_index, 0, 0) = "km"
        ConfigShow(config_index, 0, 1) = "Kilometers(km)"
        ConfigShow(config_index, 1, 0) = "m"
        ConfigShow(config_index, 1, 1) = "Miles(m)"
        ConfigShow(config_index, 2, 0) = "custom"
        ConfigShow(config_index, 2, 1) = "Custom"
        ConfigMax(config_index) = 2

        config_index = MyConfig.FuelAmountUnit
        ConfigName(config_index) = "Fuel Unit"
        ConfigShow(config_index, 0, 0) = "l"
        ConfigShow(config_index, 0, 1) = "Liters(l)"
        ConfigShow(config_index, 1, 0) = "gal"
        ConfigShow(config_index, 1, 1) = "Gallons(gal)"
        ConfigShow(config_index, 2, 0) = "custom"
        ConfigShow(config_index, 2, 1) = "Custom"
        ConfigMax(config_index) = 2

        config_index = MyConfig.CurrencyUnit
        ' LoadConfig also writes the currency symbol to this setting.
        ConfigName(config_index) = "Currency"
        ConfigShow(config_index, 0, 0) = "€"
        ConfigShow(config_index, 0, 1) = "Euro(€)"
        ConfigShow(config_index, 1, 0) = "£"
        ConfigShow(config_index, 1, 1) = "Pounds(£)"
        ConfigShow(config_index, 2, 0) = "$"
        ConfigShow(config_index, 2, 1) = "Dollar($)"
        ConfigShow(config_index, 3, 0) = "custom"
        ConfigShow(config_index, 3, 1) = "Custom"
        ' With four options, the custom entry sits at index 3. LoadConfig's fallback looks only at
        ' the entry at ConfigMax.
        ConfigMax(config_index) = 3

        config_index = MyConfig.ScreenMultiplicator
        ConfigName(config_index) = "Screen Multiplicator"
        ConfigShow(config_index, 0, 0) = "1"
        ConfigShow(config_index, 0, 1) = "QVGA(1)"
        ConfigShow(config_index, 1, 0) = "2"
        ConfigShow(config_index, 1, 1) = "VGA(2)"
        ConfigShow(config_index, 2, 0) = "custom"
        ConfigShow(config_index, 2, 1) = "Custom"
        ConfigMax(config_index) = 2

        config_index = MyConfig.FontSize
        ConfigName(config_index) = "Font Size"
        ConfigShow(config_index, 0, 0) = "8"
        ConfigShow(config_index, 0, 1) = "8px (for QVGA)"
        ConfigShow(config_index, 1, 0) = "7"
        ConfigShow(config_index, 1, 1) = "7px (for VGA)"
        ConfigShow(config_index, 2, 0) = "custom"
        ConfigShow(config_index, 2, 1) = "Custom"
        ConfigMax(config_index) = 2

        config_index = MyConfig.DistanceAddType
        ConfigName(config_index) = "Kilometer Add Type"
        ConfigShow(config_index, 0, 0) = "trip"
        ConfigShow(config_index, 0, 1) = "Per Trip"
        ConfigShow(config_index, 1, 0) = "total"
        ConfigShow(config_index, 1, 1) = "Total"
        ' There is no custom entry here, so LoadConfig resets any stored value other than "trip"
        ' or "total" to "trip" and saves the file.
        ConfigMax(config_index) = 1

        config_index = MyConfig.DistanceStart
        ConfigName(config_index) = "Your odometer at first use."
        ConfigShow(config_index, 0, 0) = "custom"
        ConfigShow(config_index, 0, 1) = "First use at"
        ' The only option is custom, so LoadConfig accepts any stored odometer value unchanged.
        ConfigMax(config_index) = 0

        config_index = MyConfig.LastGraphType
        ConfigName(config_index) = "Last Graphs' Type"
        ConfigShow(config_index, 0, 0) = "lp100"
        ConfigShow(config_index, 0, 1) = "l/100km-Style"
        ConfigShow(config_index, 1, 0) = "mpg"
        ConfigShow(config_index, 1, 1) = "MPG-Style"
        ConfigMax(config_index) = 1

        config_index = MyConfig.TapTime
        ConfigName(config_index) = "Double Tap Time"
        ConfigShow(config_index, 0, 0) = "2000"
        ConfigShow(config_index, 0, 1) = "2000ms"
        ConfigShow(config_index, 1, 0) = "1000"
        ConfigShow(config_index, 1, 1) = "1000ms"
        ConfigShow(config_index, 2, 0) = "custom"
        ConfigShow(config_index, 2, 1) = "Custom (in ms)"
        ConfigMax(config_index) = 2

        config_index = MyConfig.IconSet
        ConfigName(config_index) = "Menu Icon Set"
        ConfigShow(config_index, 0, 0) = "Blue Letter"
        ConfigShow(config_index, 0, 1) = "BelbeNo's Blue Letter"
        ConfigShow(config_index, 1, 0) = "Black"
        ConfigShow(config_index, 1, 1) = "J.Doe's Black"
        ConfigMax(config_index) = 1

        ' Add the icon sets found in the gfx folder
        Dim GfxDir As New IO.DirectoryInfo(AppPath + "\gfx")
        Dim GfxDirs() As IO.DirectoryInfo = GfxDir.GetDirectories()
        ' The bound is taken before the loop, so each folder name is compared only with the
        ' built-in sets. Example: folders "Black" and "Neon" leave "Black" at index 1 and add
        ' "Neon" at index 2, with the name used as both value and label.
        Dim IconSetMax As Byte = ConfigMax(config_index)
        Dim NewIconSet As Boolean = True
        For Each SubDir As IO.DirectoryInfo In GfxDirs
            NewIconSet = True
            For I As Integer = 0 To IconSetMax
                If ConfigShow(config_index, I, 0) = SubDir.Name Then
                    NewIconSet = False
                End If
            Next
            If NewIconSet Then
                ConfigMax(config_index) = ConfigMax(config_index) + 1
                ConfigShow(config_index, ConfigMax(config_index), 0) = SubDir.Name
                ConfigShow(config_index, ConfigMax(config_index), 1) = SubDir.Name
            End If
        Next

    End Sub
    Sub LoadConfig()
        Dim DoSaveConfig As Boolean = False
        If IO.File.Exists(AppPath + "\configV09.cfg") = True Then
            Dim sr As New IO.StreamReader(AppPath + "\configV09.cfg", System.Text.Encoding.Default)
            Dim I As Integer
            ' The first twelve lines of the file fill slots indexed by the MyConfig values.
            ' ConfigCustom gets a copy so a custom value reappears as the editable custom text.
            For I = 0 To 11
                Config(I) = sr.ReadLine
                ConfigCustom(I) = Config(I)
            Next
            sr.Close()
        Else
            Dim I As Integer
            For I = 0 To 11
                ' Every setting starts at its option 0 value. The lines below then replace several
                ' of these with values taken from the device and the user.
                Config(I) = ConfigShow(I, 0, 0)
                ConfigCustom(I) = Config(I)
            Next

            ' Set real values for first start
            Config(MyConfig.DistanceStart) = Math.Round(Int(Val(InputBox("Please enter your odometer state for first use!", "Odometer", 0))), 0)
            ' If the locale's symbol is not €, £ or $, the check below keeps it under the custom
            ' option.
            Config(MyConfig.CurrencyUnit) = Globalization.NumberFormatInfo.CurrentInfo.CurrencySymbol
            If System.Globalization.RegionInfo.CurrentRegion.IsMetric = True Then
                Config(MyConfig.MetricsUnit) = "km"
            Else
                Config(MyConfig.MetricsUnit) = "m"
            End If
            Config(MyConfig.FontSize) = frmFuel.Font.Size - 1
            ' If the smaller form side is 240 or less, scale 1 and font 8 are chosen; otherwise
            ' scale 2 and font 7. These match the QVGA and VGA option pairs.
            If Math.Min(frmFuel.Width, frmFuel.Height) <= 240 Then
                Config(MyConfig.ScreenMultiplicator) = 1
                Config(MyConfig.FontSize) = "8"
            Else
                Config(MyConfig.ScreenMultiplicator) = 2
                Config(MyConfig.FontSize) = "7"
            End If
            ' A first start always writes the new file.
            DoSaveConfig = True
        End If

        ' For any invalid Values. (wrong Language, region, …)
        For I As Integer = 0 To 11
            ' Finds the option whose value equals the stored one. When the last index is reached
            ' without a match, a custom last entry keeps the value; otherwise option 0 is restored
            ' and a save is scheduled. Example: a stored metrics value "yd" selects index 2
            ' (custom) and is kept.
            For A As Integer = 0 To ConfigMax(I)
                If Config(I) = ConfigShow(I, A, 0) Then
                    ConfigSelected(I) = A
                    ' This leaves only the option loop; the next setting is still checked.
                    Exit For
                Else
                    If A = ConfigMax(I) Then
                        If ConfigShow(I, ConfigMax(I), 0) = "custom" Then
                            ConfigSelected(I) = ConfigMax(I)
                        Else
                            Config(I) = ConfigShow(I, 0, 0)
                            ConfigSelected(I) = 0
                            DoSaveConfig = True
                        End If
                    End If
                End If
            Next
        Next
        ' This runs after the check, so the DistanceAddType setting already holds a valid value.
        SetUpTripFix()
        If DoSaveConfig Then
            SaveConfig()
        End If
    End Sub
    Sub SaveConfig()
        ' FileMode.Create replaces any older file rather than appending to it.
        Dim myStreamFile As New IO.FileStream(AppPath + "\configV09.cfg", IO.FileMode.Create, IO.FileAccess.Write)
        Dim myStreamWriter As New IO.StreamWriter(myStreamFile, System.Text.Encoding.Default)
        Dim I As Integer
        With myStreamWriter
            For I = 0 To 11
                .WriteLine(Config(I))
            Next
            ' Lines after the first twelve are readable labels only. LoadConfig reads just the
            ' first twelve lines, so they never affect loading.
            .WriteLine("---------------")
            For I = 0 To 11
                .WriteLine(I + 1 & "-" & ConfigName(I))
            Next
        End With
        myStreamWriter.Close()
        myStreamFile.Close()
    End Sub
    Sub ConfigMenuSave()
        ' Keep the old Config
        Dim TempConfig() As String = Config.Clone()

        ' Check for needed Updates
        Dim RedrawConfigs() As Byte = {MyConfig.BackgroundColor, MyConfig.ForegroundColor, MyConfig.CurrencyUnit, MyConfig.FuelAmountUnit, MyConfig.MetricsUnit}
        Dim StatTextConfigs() As Byte = {}
        ' A change to any of these settings calls StartUp and returns at once, so the icon, stat
        ' text and redraw steps below are skipped.
        Dim StartUpConfigs() As Byte = {MyConfig.CurrencyUnit, MyConfig.FuelAmountUnit, MyConfig.MetricsUnit, MyConfig.FontSize, MyConfig.ScreenMultiplicator, MyConfig.DistanceAddType, MyConfig.DistanceStart, MyConfig.LastGraphType}

        ' Do now Save
        For I As Integer = 0 To 11
            ' A custom selection saves the text held in ConfigCustom; any other selection saves
            ' that option's fixed value.
            If ConfigShow(I, ConfigSelected(I), 0) = "custom" Then
                Config(I) = ConfigCustom(I)
            Else
                Config(I) = ConfigShow(I, ConfigSelected(I), 0)
            End If
        Next
        ' The file is written before any refresh runs, so it already holds the new values if
        ' StartUp is called.
        SaveConfig()

        ' Do a Start Up Update
        For I As Integer = 0 To StartUpConfigs.Length - 1
            If TempConfig(StartUpConfigs(I)) <> Config(StartUpConfigs(I)) Then
                StartUp()
                Exit Sub
            End If
        Next
        ' Do a Draw Icon Menu Update
        If TempConfig(MyConfig.IconSet) <> Config(MyConfig.IconSet) Then
            PreDrawIcons()
            PreDrawMenu()
            NeedRedraw = True
        End If
        ' Do a Stat Text Recalc
        For I As Integer = 0 To StatTextConfigs.Length - 1
            If TempConfig(StatTextConfigs(I)) <> Config(StatTextConfigs(I)) Then
                StatTextSize = BackBuffer.MeasureString("" & vbCrLf & vbCrLf & StatText & vbCrLf & vbCrLf & vbCrLf & "", frmFuel.Font)
                Exit For
            End If
        Next
        ' Do a Just Draw Update
        For I As Integer = 0 To RedrawConfigs.Length - 1
            If TempConfig(RedrawConfigs(I)) <> Config(RedrawConfigs(I)) Then
                PreDraw()
                NeedRedraw = True
                ' Exit For means PreDraw runs once, even when several of these settings changed.
                Exit For
            End If
        Next
    End Sub
    Private Sub SetUpTripFix()
        ' Every value other than "total", including "trip", gives 1; only "total" gives 100.
        If Config(MyConfig.DistanceAddType) <> "total" Then
            TripFix = 1
        Else
            TripFix = 100
        End If
    End Sub
End Module

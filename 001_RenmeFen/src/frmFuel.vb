''' <summary>
''' Main form of a touch-driven fuel-log app that draws everything onto one picture box and turns
''' taps, drags and double taps into navigation and edits. Presses on the status bar at the bottom
''' switch between menu locations, and drags inside the content area scroll the current location's
''' offset. Releases do two jobs: a double tap on the same item runs that location's action, and
''' single taps on arrows, digits or buttons edit state. Handlers never paint directly. They set
''' NeedRedraw, tmrDraw then renders the back buffer, and pctDraw_Paint copies it to the screen only
''' while NeedRefresh is set. The Add screen keeps each number as a row of single digits in
''' AddNumbers, which SplitAddNumber fills and GlueNumberAdd/GlueNumber read back.
''' </summary>
Public Class frmFuel

    ''' <summary>
    ''' Position at the previous MouseMove, with -1,-1 meaning no move has been seen since the
    ''' press.
    ''' </summary>
    Private tempLastPosition As Point
    ''' <summary>
    ''' Y from the move before tempLastPosition, passed with it to GetSpeed on release to derive
    ''' fling speed.
    ''' </summary>
    Private tempPreLastPosition As Point
    ''' <summary>
    ''' Press point, used for the status-bar test during drags and for the tap-versus-drag distance
    ''' check on release.
    ''' </summary>
    Private tempStartPosition As Point
    ''' <summary>
    ''' True between MouseDown and MouseUp; it gates drag handling and stops the timer's momentum
    ''' while a finger is down.
    ''' </summary>
    Public tempMouseDown As Boolean = False

    ''' <summary> Used for Application Start </summary>
    Public Shared Sub Main()
        ' Starts the message loop on the form's default instance.
        Application.Run(frmFuel)
    End Sub

    Private Sub pctDraw_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctDraw.GotFocus
        'Set the Focus for scrolling(fixes bounce/freeze at every MouseUp-Event)
        NeedRefresh = True
    End Sub

    Private Sub pctDraw_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctDraw.LostFocus
        'Cease all Movement at Movement-Loss
        Speed = 0
        ' Without a refresh request, Paint stops copying the back buffer until focus returns.
        NeedRefresh = False
    End Sub

    Private Sub pctDraw_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctDraw.MouseDown
        '******Calculate Item selected by Mouse******

        'Calculate if any status-bar arrow is pressed and what one
        Dim MenuScrollingOffset As Integer = -CurrentLocation / (MenuItemCount - 1) * (Math.Max(MenuDrawSize.Width, (IconSize.Width + 1) * MenuItemCount) - MenuDrawSize.Width)
        ' Column under the finger after undoing the scroll, using the wider of an equal share and
        ' an icon width. With the numbers above, e.X 100 gives (100+48)/48 = 3.08, so column 3.
        Dim MenuPosition As MenuLoc = Int((e.X - MenuScrollingOffset) / Math.Max(MenuDrawSize.Width / MenuItemCount, (IconSize.Width + 1)))

        tempMouseDown = True
        If e.Y > InnerDrawSize.Height Then 'In statusbar
            If MenuPosition <> CurrentLocation Then 'Change location
                ChangeLocation(MenuPosition)
                ' The press already switched location, so dragging on the bar must not switch
                ' again. A press on the active icon leaves sliding enabled instead.
                MenuSelectNoMove = True
                DrawMenuScroll()
            Else 'If clicked on active side do nothing but remember for slight click (not move)
                MenuSelectNoMove = False
            End If
        End If
        ' Row index in content coordinates. For example, e.Y 130 with the list scrolled to -50 and
        ' rows of 60 gives 180/60 = 3.
        SelectedItem = Int((e.Y - CurrentPosition(CurrentLocation).Y) / ObjectHeight(CurrentLocation))

        tempStartPosition.X = e.X
        tempStartPosition.Y = e.Y

        ' The sentinel makes the first MouseMove only record a position, so the jump from the
        ' previous gesture is not applied as scroll.
        tempLastPosition.X = -1
        tempLastPosition.Y = -1

    End Sub

    Private Sub pctDraw_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctDraw.MouseMove
        'When Mouse Button is down update action to mouse movement
        If tempMouseDown Then
            tempPreLastPosition.Y = tempLastPosition.Y
            'Calculate speed
            tempPosTime(0) = tempPosTime(1)
            ' Keeps the last two move timestamps for the speed calculation.
            tempPosTime(1) = Environment.TickCount

            If tempStartPosition.Y > InnerDrawSize.Height Then 'In statusbar
                ' While sliding along the bar, the location follows the finger by equal-width
                ' columns, ignoring the icon scroll.
                If Not MenuSelectNoMove Then ChangeLocation(Int(e.X / (MenuDrawSize.Width / MenuItemCount)))
                If LastLocation <> CurrentLocation Then DrawMenuScroll()
                LastLocation = CurrentLocation
            Else
                ' First move after a press: record only, no scroll.
                If tempLastPosition.X = -1 And tempLastPosition.Y = -1 Then
                    tempLastPosition.X = e.X
                    tempLastPosition.Y = e.Y
                Else
                    'Calculate difference
                    CurrentPosition(CurrentLocation).X += (e.X - tempLastPosition.X)
                    ' Clamps scrolling so the last row cannot rise above the bottom edge. For
                    ' example, ItemMax 9, rows of 60 and an area 300 high give a floor of -600+300
                    ' = -300.
                    CurrentPosition(CurrentLocation).Y = Math.Max(CurrentPosition(CurrentLocation).Y + (e.Y - tempLastPosition.Y), -(ItemMax(CurrentLocation) + 1) * ObjectHeight(CurrentLocation) + InnerDrawSize.Height)
                    If CurrentPosition(CurrentLocation).X > 0 Then : CurrentPosition(CurrentLocation).X = 0
                    End If

                    ' Ceiling of 0 keeps the first row from moving below the top edge.
                    If CurrentPosition(CurrentLocation).Y > 0 Then : CurrentPosition(CurrentLocation).Y = 0
                    End If

                    tempLastPosition.X = e.X
                    tempLastPosition.Y = e.Y
                End If
                NeedRedraw = True
            End If
        End If
    End Sub

    Private Sub pctDraw_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctDraw.MouseUp

        '******Apply movement speed******

        'Apply Speed
        GetSpeed(tempPreLastPosition.Y, tempLastPosition.Y)
        ' Marks the time the fling started for the momentum handling in KeepMoving.
        tempLastSpeedTime = Environment.TickCount

        '******Check if checkbox was selected, which one, click or double click, delete or not******

        Dim TempDoubleClickTime As Long = DateTime.Now.Ticks - LastClickedTime
        ' DateTime ticks are 100 ns, so 10000 ticks are 1 ms and TapTime is the window in
        ' milliseconds, e.g. 500 gives 5,000,000 ticks.
        Dim DoubleClickMax As Long = 10000 * Config(MyConfig.TapTime)

        'If mouse hasn't moved more than 10 pixels (times the scale) between down and up, and the same item was clicked, a double click or add command is issued
        If Math.Abs(tempStartPosition.X - e.X) <= 10 * Config(MyConfig.ScreenMultiplicator) And Math.Abs(tempStartPosition.Y - e.Y) <= 10 * Config(MyConfig.ScreenMultiplicator) And SelectedItem <= ItemMax(CurrentLocation) And SelectedItem >= 0 And e.Y < InnerDrawSize.Height Then
            ' A double tap needs the same row as the previous tap and a gap within the TapTime
            ' window.
            If SelectedItem = LastClickedItem And TempDoubleClickTime <= DoubleClickMax Then

                'Check what kind of item was clicked
                Select Case CurrentLocation
                    Case MenuLoc.Stats
                        'Stats = Update Data
                        If MsgBox("Refresh data (especially for x left data)", MsgBoxStyle.YesNo, "Refresh") = MsgBoxResult.Yes Then
                            'Refresh Data
                            SelectStatData(FuelList.Length)
                            ' Rebuilds the stats page from the refreshed data before the redraw.
                            PreDrawStats()
                            NeedRedraw = True
                        End If

                    Case MenuLoc.Graph
                        'Graph = nothing
                    Case MenuLoc.All
                        'All = Delete Fueling Data
                        If SelectedItem > 0 And SelectedItem <= OverViewItemCount Then : If SelectedItem + OverViewPage * OverViewItemCount <= FuelList.Length Then
                                If MsgBox("Do you really want to delete number " & SelectedItem + OverViewPage * OverViewItemCount & "?", MsgBoxStyle.YesNo, "Delete") = MsgBoxResult.Yes Then
                                    DeleteFuelData(FuelList(SelectedItem + OverViewPage * OverViewItemCount - 1).ID)
                                    NeedRedraw = True
                                End If
                            End If
                        End If
                    Case MenuLoc.Add
                        'Add = Add Fueling Data
                        If SelectedItem = 3 Then
                            ' In total mode the entered odometer value (times TripFix) must exceed
                            ' the last stored DistanceState.
                            If Config(MyConfig.DistanceAddType) = "total" And (GlueNumberAdd(0) * TripFix) <= Stats.All.DistanceState Then
                                MsgBox("It is not allowed to enter a smaller or equal odometer value than in the previous fill (Only in ""Total""-mode)", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
                            Else
                                If MsgBox("Do you really want to create a new dataset?", MsgBoxStyle.YesNo, "Create new dataset") = MsgBoxResult.Yes Then
                                    ' Stores distance, amount, amount times price as the total,
                                    ' and the unit price, rounded to 2, 2, 2 and 3 places.
                                    AddFuelData(Math.Round(GlueNumberAdd(0), 2), Math.Round(GlueNumberAdd(1), 2), Math.Round(GlueNumberAdd(1) * GlueNumberAdd(2), 2), Math.Round(GlueNumberAdd(2), 3))
                                    ' Jumps to the overview scrolled to the top so the new entry
                                    ' is visible.
                                    ChangeLocation(MenuLoc.All)
                                    CurrentPosition(MenuLoc.All).Y = 0
                                    NeedRedraw = True
                                End If
                            End If
                        End If
                    Case MenuLoc.Config
                        'Config = Save/Import/Export
                        If SelectedItem < ItemMax(MenuLoc.Config) - 1 And e.X > 48 And e.X < InnerDrawSize.Width - 48 Then
                            If ConfigShow(SelectedItem, ConfigSelected(SelectedItem), 0) = "custom" Then
                                ConfigCustom(SelectedItem) = InputBox("Please enter your custom """ & ConfigName(SelectedItem) & """", "Custom Config", ConfigCustom(SelectedItem))
                                PreDrawConfig()
                                NeedRedraw = True
                            End If
                        ElseIf SelectedItem = ItemMax(MenuLoc.Config) - 1 Then
                            If MsgBox("Do you want to save your changes?" & vbNewLine, MsgBoxStyle.YesNo, "Save?") = MsgBoxResult.Yes Then
                                'Save Config
                                ConfigMenuSave()
                            End If
                        ElseIf SelectedItem = ItemMax(MenuLoc.Config) Then
                            ' Left half of the last row exports, right half imports.
                            If e.X <= InnerDrawSize.Width / 2 Then
                                If MsgBox("Do you want to export(and backup) your Fuel Blaster Data to a CSV?" & vbNewLine, MsgBoxStyle.YesNo, "Export?") = MsgBoxResult.Yes Then
                                    'Ask and Export
                                    ExportCSV()
                                    MsgBox("Exported to:" & vbNewLine & AppPath & "\export.csv", MsgBoxStyle.Exclamation, "Exported")
                                End If
                            Else
                                If MsgBox("Do you want to import(and overwrite) your Fuel Blaster Data from a CSV?" & vbNewLine, MsgBoxStyle.YesNo, "Import?") = MsgBoxResult.Yes Then
                                    'Ask and Import
                                    LoadCSV()
                                End If
                            End If
                        End If
                    Case MenuLoc.About
                        'About = nothing
                    Case MenuLoc.EndMenu
                        'EndMenu = Exit
                        Application.Exit()
                End Select
                ' Clearing the last item means a third tap starts a new pair instead of firing
                ' again.
                LastClickedItem = -1
            Else
                LastClickedItem = SelectedItem
            End If

            'If an special arrow was selected, load/save resize data
            If CurrentLocation = MenuLoc.All Then
                If SelectedItem = 0 Then
                    If OverViewPage = 0 Then
                    Else
                        OverViewPage -= 1
                        If GetOverViewFix() = 0 Then
                            ' Full page: entries plus the buffer rows, as a 0-based maximum.
                            ItemMax(CurrentLocation) = OverViewItemCount + OverViewBufferCount - 1
                        Else
                            ' Partial page: only the remaining entries count. For example, 23
                            ' entries on page 2 at 10 per page leave 3, plus
                            ' OverViewBufferCount-2.
                            ItemMax(CurrentLocation) = (FuelList.Length - OverViewPage * OverViewItemCount) + (OverViewBufferCount - 1) - 1
                        End If
                        PreDrawAll()
                        NeedRedraw = True
                        ' Going back a page shows its bottom, so scrolling continues from where
                        ' the newer page began.
                        CurrentPosition(CurrentLocation).Y = -(ItemMax(CurrentLocation) + 1) * ObjectHeight(CurrentLocation) + InnerDrawSize.Height
                    End If
                ElseIf SelectedItem = OverViewItemCount + 1 Then
                    ' Advances only if entries remain past this page. For example, page 1, 10 per
                    ' page and 20 entries give 20 < 20, so there is no next page.
                    If (OverViewPage + 1) * OverViewItemCount < FuelList.Length Then
                        OverViewPage += 1
                        If GetOverViewFix() = 0 Then
                            ItemMax(CurrentLocation) = OverViewItemCount + OverViewBufferCount - 1
                        Else
                            ItemMax(CurrentLocation) = (FuelList.Length - OverViewPage * OverViewItemCount) + (OverViewBufferCount - 1) - 1
                        End If
                        PreDrawAll()
                        NeedRedraw = True
                        ' A newer page opens at its top.
                        CurrentPosition(CurrentLocation).Y = 0
                    End If
                End If
            ElseIf CurrentLocation = MenuLoc.Add Then

                ' There are 8 columns of AddColumnWidth pixels after the left margin: 0-6 are
                ' digits and 7 is the input field. Max(0, ...) keeps a left-edge tap from going
                ' negative in a Byte.
                Dim MouseOffset As Byte = Math.Max(0, Int((e.X - BlackDrawingPen.Width * 2 * Config(MyConfig.ScreenMultiplicator)) / AddColumnWidth))

                ' Hit must be in the three number rows and left of the input column, so it lands
                ' on a digit.
                If e.Y - CurrentPosition(MenuLoc.Add).Y < ObjectHeight(MenuLoc.Add) * 3 And e.X < (BlackDrawingPen.Width * 2 * Config(MyConfig.ScreenMultiplicator) + 7 * AddColumnWidth) Then
                    For tempI As Integer = 0 To 2
                        ' Each row reserves its first FontLineHeight for a caption. Taps there are
                        ' ignored.
                        If e.Y - CurrentPosition(MenuLoc.Add).Y < (tempI + 1) * ObjectHeight(MenuLoc.Add) And e.Y - CurrentPosition(MenuLoc.Add).Y > tempI * ObjectHeight(MenuLoc.Add) + FontLineHeight Then
                            ' Upper half of the digit area increments, lower half decrements. For
                            ' example, with rows of 60 and a caption of 20, row 0 accepts 20–60
                            ' and splits at 40.
                            If e.Y - CurrentPosition(MenuLoc.Add).Y < (ObjectHeight(MenuLoc.Add) + FontLineHeight) / 2 + ObjectHeight(MenuLoc.Add) * tempI Then
                                'Add 1
                                AddRemoveAdd(1, tempI, MouseOffset)
                            Else
                                'Remove 1
                                AddRemoveAdd(-1, tempI, MouseOffset)
                            End If
                            PreDrawAdd()
                            NeedRedraw = True
                            Exit For
                        End If
                    Next

                ElseIf MouseOffset = 7 And SelectedItem <= 2 And e.X >= BlackDrawingPen.Width * 2 * Config(MyConfig.ScreenMultiplicator) + 7 * AddColumnWidth Then
                    'Fill in auto values
                    Dim TempFill As Single
                    ' Picks the first row whose bottom lies below the tap. Only rows 0 to 2 are
                    ' reachable because SelectedItem <= 2.
                    For tempI As Integer = 0 To 2
                        If e.Y - CurrentPosition(MenuLoc.Add).Y < (tempI + 1) * ObjectHeight(MenuLoc.Add) Then
                            ' A cancelled or non-numeric entry makes the conversion to Single
                            ' throw, so the row keeps its digits.
                            Try
                                If tempI = 0 Then
                                    TempFill = InputBox("Please enter the distance in " & Config(MyConfig.MetricsUnit), "Number Input", GlueNumber(tempI) * TripFix)
                                    SplitAddNumber(tempI, TempFill / TripFix)
                                ElseIf tempI = 1 Then
                                    TempFill = InputBox("Please enter amount you refilled in " & Config(MyConfig.FuelAmountUnit), "Number Input", GlueNumber(tempI))
                                    SplitAddNumber(tempI, TempFill)
                                Else
                                    TempFill = InputBox("Please enter price p. " & Config(MyConfig.CurrencyUnit), "Number Input", GlueNumber(tempI))
                                    SplitAddNumber(tempI, TempFill)
                                End If
                            Catch
                            End Try
                            PreDrawAdd()
                            NeedRedraw = True
                            Exit For
                        End If
                    Next
                End If
            ElseIf CurrentLocation = MenuLoc.Config Then
                If SelectedItem < ItemMax(MenuLoc.Config) - 1 Then
                    If e.X < 48 * Config(MyConfig.ScreenMultiplicator) Then
                        'Left Arrow
                        AddRemoveConfig(-1, SelectedItem)
                    ElseIf e.X > InnerDrawSize.Width - 48 * Config(MyConfig.ScreenMultiplicator) Then
                        'Right Arrow
                        AddRemoveConfig(1, SelectedItem)
                    End If
                    PreDrawConfig()
                    NeedRedraw = True
                End If
            ElseIf CurrentLocation = MenuLoc.Graph Then

                If e.X > GraphDrawingSize.Width Or e.Y > GraphDrawingSize.Height Then
                    ' Index of the tap in the bottom and right button strips. The Byte conversion
                    ' assumes positive coordinates.
                    Dim BottomButton As Byte = Int(e.X / ButtonBottomItemWidth)
                    Dim RightButton As Byte = Int(e.Y / ButtonRightItemHeight)
                    Dim Selector As String = ""
                    If e.Y > GraphDrawingSize.Height Then
                        ' In the bottom strip, buttons 0–4 toggle a graph and higher ones select
                        ' the item count. The right strip uses the inverse split.
                        If BottomButton > 4 Then
                            Selector = "y"
                        Else
                            Selector = "x"
                        End If
                    ElseIf e.X > GraphDrawingSize.Width Then
                        If RightButton > 4 Then
                            Selector = "x"
                        Else
                            Selector = "y"
                        End If
                    End If

                    If Selector = "x" Then
                        ' "x" toggles the graph indexed by the bottom-strip position, even when
                        ' the tap was in the right strip.
                        ShowGraph(BottomButton) = Not ShowGraph(BottomButton)
                    ElseIf Selector = "y" Then
                        ' "y" looks up the number of visible graph items for the right-strip row.
                        MaxGraphItems = VisibleCountArray(RightButton, ConfigType.Value)
                    End If
                    PreDrawGraphs()
                    NeedRedraw = True
                End If
            ElseIf CurrentLocation = MenuLoc.About Then
                ' A tap on About pauses or resumes its animation timer.
                If tmrDirectX.Enabled Then
                    tmrDirectX.Enabled = False
                Else
                    tmrDirectX.Enabled = True
                End If
                DrawAboutPause()
            End If
            ' A tap must not leave a fling running.
            Speed = 0
        Else 'If Not on normal Object Height
            ' Reached by drags and by any release in the status bar. There, Add is redrawn via
            ' PreDrawAdd(True), and Config is reloaded through LoadConfig, so unsaved selections
            ' are replaced.
            If e.Y > InnerDrawSize.Height Then
                If CurrentLocation = MenuLoc.Add Then
                    PreDrawAdd(True)
                ElseIf CurrentLocation = MenuLoc.Config Then
                    LoadConfig()
                    PreDrawConfig()
                    NeedRedraw = True
                End If
            End If
        End If

        tempMouseDown = False
        MenuSelectNoMove = False
        NeedRefresh = True

        '******Check if for Double Click******
        If TempDoubleClickTime <= DoubleClickMax And LastClickedTime <> 0 Then
            LastClickedTime = 0 'Doubleclicked, so remove this randomization (so no triple click is recognized)
        Else
            LastClickedTime = DateTime.Now.Ticks
        End If
    End Sub

    Private Sub pctDraw_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pctDraw.Paint
        'Paint drawn image to screen
        If Not BackBufferDrawBitMap Is Nothing And NeedRefresh Then
            ' Copies the back buffer at most once per refresh request. FrapsCount counts these
            ' copies.
            e.Graphics.DrawImage(BackBufferDrawBitMap, 0, 0)
            NeedRefresh = False
            FrapsCount += 1
        End If
    End Sub

    ''' <summary>
    ''' Drives the render loop. It applies momentum while no finger is down, then renders when a
    ''' handler has set NeedRedraw.
    ''' </summary>
    Private Sub tmrDraw_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDraw.Tick

        'Apply Speed
        If Not tempMouseDown Then : KeepMoving()
        End If
        'Do this, so the speed calculation wont take too long
        tempLastSpeedTime = Environment.TickCount

        'Draw with new Coordiantes
        If NeedRedraw Then
            ' Order matters: render into the buffer, then allow Paint to copy it, then force a
            ' synchronous paint.
            DrawToSurface() 'Draw pctDraw
            NeedRedraw = False
            NeedRefresh = True
            pctDraw.Refresh()
        End If

    End Sub

    Private Sub frmFuel_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        'Set the Focus for scrolling(fixes bounce/freeze at every MouseUp-Event)
        NeedRefresh = True
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        StartUp()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Application.Exit()
    End Sub

    Public Sub pctDraw_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctDraw.Resize
        'Resize Buffer and other stuff
        InnerDrawSize.Width = pctDraw.Width
        MenuDrawSize.Width = pctDraw.Width

        ' The Add screen has 8 equal columns. For example, a width of 240 gives 30 px each.
        AddColumnWidth = CInt(InnerDrawSize.Width / 8)

        ' The status bar takes MenuDrawSize.Height plus a one-pixel separator.
        InnerDrawSize.Height = pctDraw.Height - MenuDrawSize.Height - 1
        'Re-Calculate Object Height
        ObjectHeight(MenuLoc.Graph) = InnerDrawSize.Height
        ObjectHeight(MenuLoc.About) = InnerDrawSize.Height
        ObjectHeight(MenuLoc.EndMenu) = InnerDrawSize.Height

        ' Pre-draws all pages once isStartUp is set, because their layout depends on the new
        ' sizes.
        If isStartUp Then
            'Pre Draw to allow other stuff to resize
            PreDraw()
        End If

        If CurrentLocation = MenuLoc.About Then
            ' Repaints the paused About frame at the new size.
            tmrDirectX_Tick(sender, e)
            DrawAboutPause()
        End If

        NeedRedraw = True

    End Sub

    Private Sub ChangeLocation(ByVal NewLocation As MenuLoc)


        If CurrentLocation = MenuLoc.About Then : tmrDirectX.Enabled = False
        End If

        'Set new current location
        CurrentPosition(NewLocation).Y = 0

        'Predefine Menu

        If NewLocation = MenuLoc.All Then
        ElseIf NewLocation = MenuLoc.About Then
            ' Restarts the About text from its first position and draws one frame before the timer
            ' runs.
            AboutText = AboutTextComplete
            CurrentAboutPosition = 1
            tmrDirectX_Tick(New Object, New System.EventArgs)
            tmrDirectX.Enabled = True
        ElseIf NewLocation = MenuLoc.Add Then
            ' Prefills the Add rows with averages. In total mode the distance is the last odometer
            ' plus the average trip, divided by TripFix.
            If Config(MyConfig.DistanceAddType) <> "total" Then
                SplitAddNumber(0, Stats.Average.KiloMeters)
            Else
                SplitAddNumber(0, (Stats.Average.KiloMeters + Stats.All.DistanceState) / TripFix)
            End If
            SplitAddNumber(1, Stats.Average.FuelAmount)
            SplitAddNumber(2, Stats.Average.PricePerLiter)
            AddNumbers(2, 6) = 9 'Fix for wrong class outbound detection
        End If

        'Set current menu location
        CurrentLocation = NewLocation

    End Sub

    Private Sub AddRemoveAdd(ByVal NumberCrease As Short, ByVal Vertical As Byte, ByVal Horizontal As Byte)
        ' Digits wrap without carry: 9+1 becomes 0 and 0-1 becomes 9, leaving neighbouring columns
        ' unchanged.
        If AddNumbers(Vertical, Horizontal) + NumberCrease > 9 Then
            AddNumbers(Vertical, Horizontal) = 0
        ElseIf AddNumbers(Vertical, Horizontal) + NumberCrease < 0 Then
            AddNumbers(Vertical, Horizontal) = 9
        Else
            AddNumbers(Vertical, Horizontal) += NumberCrease
        End If
    End Sub

    Private Sub AddRemoveConfig(ByVal NumberCrease As Short, ByVal ConfigID As Byte)
        ' Option indices are clamped instead of wrapped. A step past 0 or ConfigMax is ignored.
        If ConfigSelected(ConfigID) + NumberCrease >= 0 And ConfigSelected(ConfigID) + NumberCrease <= ConfigMax(ConfigID) Then
            ConfigSelected(ConfigID) += NumberCrease
        End If
    End Sub

    Private Sub SplitAddNumber(ByVal Vertical As Byte, ByVal Number As Single)
        ' Three decimals, no leading zero and no grouping, padded to 8 characters. For example,
        ' 45.5 gives "45.500" and then "0045.500". Columns line up only with at most four integer
        ' digits.
        Dim NumberString As String = FormatNumber(Number, 3, TriState.True, TriState.False, TriState.False)
        NumberString = NumberString.PadLeft(8, "0"c)
        For tempCount As Integer = 0 To 3
            ' The first four characters become columns 0–3, the integer part.
            AddNumbers(Vertical, tempCount) = NumberString.Substring(tempCount, 1)
        Next
        For tempCount As Integer = Len(NumberString) - 3 To Len(NumberString) - 1
            ' The last three characters become columns 4–6, skipping the decimal separator. "500"
            ' fills them as 5, 0, 0.
            AddNumbers(Vertical, tempCount - (Len(NumberString) - 3) + 4) = NumberString.Substring(tempCount, 1)
        Next
    End Sub

    ''' <summary>
    ''' Before summing, digits outside the row's NumberSpan range are set to zero in AddNumbers
    ''' itself. The later display therefore shows the trimmed value.
    ''' </summary>
    Private Function GlueNumberAdd(ByVal Vertical As Byte) As Double
        'virtual cut the data(if more than 3-digits before the comma, or 2-3-digit after the comma are present)
        For tempCounter As Integer = 0 To NumberSpan(Vertical, 0) - 1
            AddNumbers(Vertical, tempCounter) = 0
        Next
        For tempCounter As Integer = NumberSpan(Vertical, 1) + 1 To 6
            AddNumbers(Vertical, tempCounter) = 0
        Next
        Dim tempReturn As Double = 0
        For tempCounter As Integer = 0 To 6
            ' Column i weighs 10^(3-i): 1000, 100, 10, 1, then 0.1, 0.01, 0.001. For example,
            ' digits 0,0,4,5,5,0,0 give 45.5.
            tempReturn += AddNumbers(Vertical, tempCounter) * 10 ^ (6 - tempCounter - 3)
        Next
        Return tempReturn
    End Function

    ''' <summary>
    ''' Same trimming and summing as GlueNumberAdd but in Single, returned as text for the input box
    ''' defaults.
    ''' </summary>
    Private Function GlueNumber(ByVal Vertical As Byte) As String
        'virtual cut the data(if more than 3-digits before the comma, or 2-3-digit after the comma are present)
        For tempCounter As Integer = 0 To NumberSpan(Vertical, 0) - 1
            AddNumbers(Vertical, tempCounter) = 0
        Next
        For tempCounter As Integer = NumberSpan(Vertical, 1) + 1 To 6
            AddNumbers(Vertical, tempCounter) = 0
        Next
        Dim tempReturn As Single = 0
        For tempCounter As Integer = 0 To 6
            tempReturn += AddNumbers(Vertical, tempCounter) * 10 ^ (6 - tempCounter - 3)
        Next
        ' Decimals shown equal the last allowed column minus 3. For example, a span ending at
        ' column 5 gives 2 decimals.
        Return FormatNumber(tempReturn, NumberSpan(Vertical, 1) - 3, TriState.True, TriState.False, TriState.False)
    End Function

End Class

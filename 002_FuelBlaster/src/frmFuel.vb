Imports System.Windows.Forms
Imports System.Math


Public Class frmFuel

    'Temp mouse-positions to get the scrolling speed.
    Dim tempLastPosition, tempPreLastPosition, tempStartPosition As Point
    Dim tempMouseDown As Boolean = False


#Region "ReDrawAdd"

    ''' <summary>
    ''' The floor of 0.01 means a Lower press never stores zero or a negative value. For example,
    ''' 0.05 km minus a step of 1 gives -0.95, which becomes 0.01.
    ''' </summary>
    Private Sub ReDrawAdd()
        'Clean negative amounts

        AddStats.KiloMeters = Max(0.01, AddStats.KiloMeters)
        AddStats.PricePerLiter = Max(0.01, AddStats.PricePerLiter)
        AddStats.FuelAmount = Max(0.01, AddStats.FuelAmount)

        'Draw 'em on the labels
        Me.txtDistanceAdd.Text = Format(AddStats.KiloMeters, "0.00") & Metrics
        Me.txtPriceAdd.Text = Format(AddStats.PricePerLiter, "0.000") & Currency
        Me.txtFuelAdd.Text = Format(AddStats.FuelAmount, "0.00") & "l"
    End Sub

#End Region

#Region "ChangeStepping"

    ''' <summary>
    ''' The exact Double comparisons hold because the step buttons pass these same literals. Any
    ''' other value leaves every step button enabled.
    ''' </summary>
    Public Sub ChangeStepping(ByVal MyStepping As Double)

        'Set the stepping
        Stepping = MyStepping

        'Block the selected step-button so you know which stepping you use
        If Stepping = 10 Then Me.btnStep10.Enabled = False Else Me.btnStep10.Enabled = True
        If Stepping = 1 Then Me.btnStep1.Enabled = False Else Me.btnStep1.Enabled = True
        If Stepping = 0.1 Then Me.btnStep01.Enabled = False Else Me.btnStep01.Enabled = True
        If Stepping = 0.01 Then Me.btnStep001.Enabled = False Else Me.btnStep001.Enabled = True
        If Stepping = 0.001 Then Me.btnStep0001.Enabled = False Else Me.btnStep0001.Enabled = True
    End Sub


#End Region


#Region "Menu and exit"


    ''' <summary>
    ''' This is set here as well because SelectedIndexChanged does not fire when the Show tab is
    ''' already selected.
    ''' </summary>
    Private Sub btnMenuShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenuShow.Click
        'Show the Show-TabPage
        Me.tabControl.SelectedIndex = 0
        NeedRedraw = True
    End Sub

    ''' <summary>
    ''' The values may have changed through the Show tab, so the text boxes are refreshed before the
    ''' tab is shown.
    ''' </summary>
    Private Sub btnMenuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenuAdd.Click
        'Draw it since some lables may got updated
        ReDrawAdd()

        'Show the Add-TabPage
        Me.tabControl.SelectedIndex = 1
    End Sub

    Private Sub btnMenuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenuExit.Click
        Me.tabControl.SelectedIndex = 2
    End Sub

#End Region

#Region "Scroll"


    ''' <summary>
    ''' Speed = 0 stops the inertial scrolling that KeepMoving would otherwise continue.
    ''' </summary>
    Private Sub pctDraw_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctDraw.LostFocus
        ' Stop scrolling to avoid programmcrashes.
        Speed = 0
    End Sub

    Private Sub pctDraw_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctDraw.MouseDown
        'Set MouseDownTrigger to True
        tempMouseDown = True

        'Set the item so you can delete it or see a graph 
        SelectedItem = Int((e.Y - CurrentPosition.Y) / ObjectHeight)

        'Remember the start position; -1 marks that there was no move yet
        tempStartPosition.X = e.X
        tempStartPosition.Y = e.Y
        tempLastPosition.X = -1
        tempLastPosition.Y = -1

    End Sub

    Private Sub pctDraw_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctDraw.MouseMove
        If tempMouseDown Then
            'Positions for scrolling
            tempPreLastPosition.Y = tempLastPosition.Y
            ' This shifts the last two move times. tempPreLastPosition.Y keeps the previous Y for
            ' GetSpeed in MouseUp.
            tempPosTime(0) = tempPosTime(1)
            tempPosTime(1) = Environment.TickCount

            ' The first move only records a position, so the distance between MouseDown and the
            ' first move is never scrolled.
            If tempLastPosition.X = -1 And tempLastPosition.Y = -1 Then
                'First time mousemove
                tempLastPosition.X = e.X
                tempLastPosition.Y = e.Y
            Else
                'Set the mouseposition and move the background to scroll
                CurrentPosition.X = CurrentPosition.X + e.X - tempLastPosition.X
                ' Lower bound on scrolling keeps the row after the last item at the bottom of the
                ' view. For example, with ItemCount 10, ObjectHeight 20 and height 238 the bound
                ' is -(11 * 20) + 238 = 18.
                CurrentPosition.Y = Max(CurrentPosition.Y + e.Y - tempLastPosition.Y, (-(ItemCount + 1) * ObjectHeight) + pctDraw.Height)

                'Set to zero if needed
                If CurrentPosition.X > 0 Then CurrentPosition.X = 0
                ' This clamp runs after the lower bound on purpose. A list shorter than the view
                ' gets a positive bound, as in the 18 above, and is pinned back to 0, so it never
                ' scrolls.
                If CurrentPosition.Y > 0 Then CurrentPosition.Y = 0

                'Save it for the next time
                tempLastPosition.X = e.X
                tempLastPosition.Y = e.Y
            End If
            'Redraw background
            NeedRedraw = True
        End If
    End Sub


    Private Sub pctDraw_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctDraw.MouseUp
        'Get speed
        GetSpeed(tempPreLastPosition.Y, tempLastPosition.Y)
        'Set time
        tempLastSpeedTime = Environment.TickCount

        ' If you clicked on an item but also scrolled a little (under 10 pixels (both coordinates))
        ' its not very nice to see the options-dialog :( 
        If Abs(tempStartPosition.X - e.X) < 10 And Abs(tempStartPosition.Y - e.Y) < 10 And _
           SelectedItem <= ItemCount And SelectedItem >= 0 Then

            'Just one click on an item will never show you something useful ^^

            If SelectedItem = LastClickedItem Then


                If SelectedItem = 0 Then
                    ' It is the export-button (internal 0)

                    If MsgBox("Do you want to export the data into the AppDir (export.csv)", MsgBoxStyle.YesNo, "Export") = MsgBoxResult.Yes Then ExportCSV()

                ElseIf SelectedItem = 1 Then
                    ' It is the showgraph-button (internal 1)

                    ' Get all "show-in-graph" parementers
                    If MsgBox("Do you want to show a kilometer(RED) graph?", MsgBoxStyle.YesNo, "Graph") = MsgBoxResult.Yes Then
                        ' Indexes 0 to 4 follow the colour order asked for in the prompts. PreDraw
                        ' runs only after all five answers.
                        ShowGraph(0) = True
                    Else
                        ShowGraph(0) = False
                    End If
                    If MsgBox("Do you want to show a fuel(BLUE) graph?", MsgBoxStyle.YesNo, "Graph") = MsgBoxResult.Yes Then
                        ShowGraph(1) = True
                    Else
                        ShowGraph(1) = False
                    End If
                    If MsgBox("Do you want to show a priceamount(ORANGE) graph?", MsgBoxStyle.YesNo, "Graph") = MsgBoxResult.Yes Then
                        ShowGraph(2) = True
                    Else
                        ShowGraph(2) = False
                    End If
                    If MsgBox("Do you want to show a price(GREEN) graph?", MsgBoxStyle.YesNo, "Graph") = MsgBoxResult.Yes Then
                        ShowGraph(3) = True
                    Else
                        ShowGraph(3) = False
                    End If
                    If MsgBox("Do you want to show a consumption(MAGENTA) graph?", MsgBoxStyle.YesNo, "Graph") = MsgBoxResult.Yes Then
                        ShowGraph(4) = True
                    Else
                        ShowGraph(4) = False
                    End If

                    'Recalculate the min and max values
                    PreDraw()

                    ' Draw even if there is no current change
                    NeedRedraw = True


                ElseIf MsgBox("Do you really want to delete number " & CStr(SelectedItem - 1) & "?", MsgBoxStyle.YesNo, "Delete") = MsgBoxResult.Yes Then
                    'Delete entry by the ID (so you cant delete the wrong)
                    DeleteFuelData(FuelList(SelectedItem - 2).ID)

                    'Draw even if there is no current change
                    NeedRedraw = True
                End If

                ' Reset lastclickedItem-byte
                LastClickedItem = 255


            Else
                'Set last clicked item to selected item
                LastClickedItem = SelectedItem
            End If

            'Stop scrolling cause it looks a little strange if it moves after a message box...
            Speed = 0
        End If
        ' Cleared only after any dialogs, so the timer does not start KeepMoving while a message
        ' box is open.
        tempMouseDown = False

        'Refresh the screen
        NeedRefresh = True
    End Sub

#End Region


#Region "Drawing"

    ''' <summary>
    ''' The back buffer is copied only once per NeedRefresh. FrapsCount counts those copies.
    ''' </summary>
    Private Sub pctDraw_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pctDraw.Paint

        'Draw complete bitmap on the screen
        If Not (BackBufferDrawBitMap Is Nothing) And NeedRefresh Then
            e.Graphics.DrawImage(BackBufferDrawBitMap, 0, 0)
            NeedRefresh = False

            ' +1 for the main graphic-routines (frapscount = redrawcount)
            FrapsCount += 1
        End If
    End Sub


    ''' <summary>
    ''' This runs every 30 ms. KeepMoving is skipped while the finger is down so dragging and
    ''' inertia never move the list together.
    ''' </summary>
    Private Sub tmrDraw_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrDraw.Tick

        'If not still in mousemove then keep moving
        If tempMouseDown = False Then
            'Move it (only if no current action)
            KeepMoving()
        End If

        'Set time
        tempLastSpeedTime = Environment.TickCount

        'Bring the other tabs up to date before the request for a redraw is cleared
        Draw()

        ' If you have to redraw BackbufferBitmap then dont refresh bitmap at the same time 
        ' Commen error: You draw before you redraw (ghost-items)
        If NeedRedraw Then
            'Redraw background
            DrawToSurface()

            'No need to draw twice ;)
            NeedRedraw = False
            ' NeedRefresh is set only after DrawToSurface, so Paint copies the finished buffer.
            NeedRefresh = True

            ' Refresh, since the data has changed
            Me.pctDraw.Refresh()
        End If

    End Sub


    ''' <summary>
    ''' The existing back buffer is reused here. Only a copy is requested, not a new DrawToSurface.
    ''' </summary>
    Private Sub frmFuel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        'if you leave window while draw some ghoststuff happens so just redraw once you come in again
        NeedRefresh = True
    End Sub


#End Region

#Region "Startup"

    ''' <summary>
    ''' All data and drawing setup is done in StartUp, before the form is first shown.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        StartUp()
    End Sub

#End Region

#Region "TabControl"


    Private Sub tabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabControl.SelectedIndexChanged
        If Me.tabControl.SelectedIndex = 0 Then
            NeedRedraw = True
        End If
    End Sub

#End Region

#Region "ButtonClicks"

#Region "AddData"

#Region "Higher"


    Private Sub btnDistanceAddHigher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDistanceAddHigher.Click
        ' With stepping 0.001 this still adds 0.01.
        AddStats.KiloMeters = AddStats.KiloMeters + Max(0.01, Stepping)
        ReDrawAdd()
    End Sub

    Private Sub btnPriceAddHigher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPriceAddHigher.Click
        ' The price step is not clamped, so the 0.001 stepping changes the three-decimal price.
        ' Distance and fuel use at least 0.01 because they are shown with two decimals.
        AddStats.PricePerLiter = AddStats.PricePerLiter + Stepping
        ReDrawAdd()
    End Sub

    Private Sub btnFuelAddHigher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFuelAddHigher.Click
        AddStats.FuelAmount = AddStats.FuelAmount + Max(0.01, Stepping)
        ReDrawAdd()
    End Sub


#End Region

#Region "Lower"

    Private Sub btnDistanceAddLower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDistanceAddLower.Click
        AddStats.KiloMeters = AddStats.KiloMeters - Max(0.01, Stepping)
        ReDrawAdd()
    End Sub

    Private Sub btnPriceAddLower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPriceAddLower.Click
        AddStats.PricePerLiter = AddStats.PricePerLiter - Stepping
        ReDrawAdd()
    End Sub

    Private Sub btnFuelAddLower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFuelAddLower.Click
        AddStats.FuelAmount = AddStats.FuelAmount - Max(0.01, Stepping)
        ReDrawAdd()
    End Sub


#End Region

    Private Sub txtDistanceAdd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDistanceAdd.KeyDown

        ' Arrow keys use fixed steps whatever Stepping is. Left and Right move by 0.1, Down and Up
        ' by 1. ReDrawAdd then applies the 0.01 floor.
        If e.KeyCode = Keys.Left Then
            AddStats.KiloMeters = AddStats.KiloMeters - 0.1
            ReDrawAdd()

        ElseIf e.KeyCode = Keys.Right Then
            AddStats.KiloMeters = AddStats.KiloMeters + 0.1
            ReDrawAdd()

        ElseIf e.KeyCode = Keys.Down Then
            AddStats.KiloMeters = AddStats.KiloMeters - 1
            ReDrawAdd()

        ElseIf e.KeyCode = Keys.Up Then
            AddStats.KiloMeters = AddStats.KiloMeters + 1
            ReDrawAdd()

        End If

    End Sub

    Private Sub txtPriceAdd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPriceAdd.KeyDown
        If e.KeyCode = Keys.Left Then
            AddStats.PricePerLiter = AddStats.PricePerLiter - 0.1
            ReDrawAdd()

        ElseIf e.KeyCode = Keys.Right Then
            AddStats.PricePerLiter = AddStats.PricePerLiter + 0.1
            ReDrawAdd()

        ElseIf e.KeyCode = Keys.Down Then
            AddStats.PricePerLiter = AddStats.PricePerLiter - 1
            ReDrawAdd()

        ElseIf e.KeyCode = Keys.Up Then
            AddStats.PricePerLiter = AddStats.PricePerLiter + 1
            ReDrawAdd()

        End If
    End Sub
    Private Sub txtFuelAdd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFuelAdd.KeyDown
        If e.KeyCode = Keys.Left Then
            AddStats.FuelAmount = AddStats.FuelAmount - 0.1
            ReDrawAdd()

        ElseIf e.KeyCode = Keys.Right Then
            AddStats.FuelAmount = AddStats.FuelAmount + 0.1
            ReDrawAdd()

        ElseIf e.KeyCode = Keys.Down Then
            AddStats.FuelAmount = AddStats.FuelAmount - 1
            ReDrawAdd()

        ElseIf e.KeyCode = Keys.Up Then
            AddStats.FuelAmount = AddStats.FuelAmount + 1
            ReDrawAdd()

        End If
    End Sub

    Private Sub btnStep10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStep10.Click
        ChangeStepping(10)
    End Sub

    Private Sub btnStep1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStep1.Click
        ChangeStepping(1)
    End Sub

    Private Sub btnStep01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStep01.Click
        ChangeStepping(0.1)
    End Sub

    Private Sub btnStep001_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStep001.Click
        ChangeStepping(0.01)
    End Sub

    Private Sub btnStep0001_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStep0001.Click
        ChangeStepping(0.001)
    End Sub

    Private Sub btnAddData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddData.Click

        ' The cost is taken from the unrounded litres times price, then rounded. For example,
        ' 58.95 * 1.109 = 65.37555 is stored as 65.38. The decimals match the formats shown in
        ' ReDrawAdd.
        AddFuelData(Round(AddStats.KiloMeters, 2), Round(AddStats.FuelAmount, 2), Round(AddStats.FuelAmount * AddStats.PricePerLiter, 2), Round(AddStats.PricePerLiter, 3))

        'Show
        Me.btnMenuShow_Click(sender, e)
    End Sub

#End Region

#End Region

#Region "Resize"

    ''' <summary>
    ''' Each value panel is 8 px narrower than the tab. Width / 5 is a Double that is rounded on
    ''' assignment; for example, 224 / 5 = 44.8 becomes 45.
    ''' </summary>
    Private Sub tabAdd_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabAdd.Resize
        Me.pnlDistanceAdd.Width = Me.tabAdd.Width - 8
        Me.pnlPriceAdd.Width = Me.pnlDistanceAdd.Width
        Me.pnlFuelAdd.Width = Me.pnlDistanceAdd.Width

        Me.pnlStepAdd.Width = Me.pnlDistanceAdd.Width

        Me.btnStep10.Width = Me.pnlStepAdd.Width / 5
        Me.btnStep1.Width = Me.btnStep10.Width
        Me.btnStep01.Width = Me.btnStep10.Width
        Me.btnStep001.Width = Me.btnStep10.Width
        Me.btnStep0001.Width = Me.btnStep10.Width

        Me.btnStep10.Left = 0
        Me.btnStep1.Left = Me.btnStep10.Width
        Me.btnStep01.Left = 2 * Me.btnStep10.Width
        Me.btnStep001.Left = 3 * Me.btnStep10.Width
        Me.btnStep0001.Left = 4 * Me.btnStep10.Width

    End Sub


    ''' <summary>
    ''' The three menu buttons share the panel width the same way, with the result of Width / 3
    ''' rounded on assignment.
    ''' </summary>
    Private Sub pnlMenu_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMenu.Resize
        Me.btnMenuShow.Width = Me.pnlMenu.Width / 3
        Me.btnMenuAdd.Width = Me.btnMenuShow.Width
        Me.btnMenuExit.Width = Me.btnMenuShow.Width

        Me.btnMenuShow.Left = 0
        Me.btnMenuAdd.Left = Me.btnMenuShow.Width
        Me.btnMenuExit.Left = Me.btnMenuShow.Width * 2
    End Sub


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Exit form
        System.Windows.Forms.Application.Exit()
    End Sub


    Private Sub pctDraw_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctDraw.Resize
        ' To avoid graphical errors or strange highlights

        ' If you can see it then redraw it
        If isStartUp Then PreDraw()

        ' Redraw even it is no change
        NeedRedraw = True
    End Sub

#End Region

End Class

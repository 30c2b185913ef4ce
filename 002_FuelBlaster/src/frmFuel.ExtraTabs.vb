' Event handlers for the form's extra tabs turn user actions into changes of shared state or into
' calls to the database module. That state includes the ShowGraph flags, ClickedData, panel
' visibility and the unit settings, and most handlers end by setting NeedRedraw. Draw then reads
' Stats, FuelList and ItemCount as SelectFuelData left them. From these it rebuilds the sum,
' average and min/max labels, the text list of entries and the graph bitmap. ShowStats formats one
' stats record into six labels, so Draw can reuse it for the averages, the minimum and the
' maximum. The three entry boxes are filtered on every change through ParseTextbox.
Imports System.Drawing.Drawing2D
Partial Public Class frmFuel

    'Variablen
    Public ClickedData(8192) As Boolean
    ''' <summary>
    ''' ClickedData has 8193 flags, the same length as FuelList, but the reset handlers below clear
    ''' only indexes 0 to 8.
    ''' </summary>
    Public HighlightSum, HighlightAverage, HighlightMin, HighlightMax As Boolean

    ''' <summary>
    ''' Only non-negative numbers survive, and an empty box is left as it is. A rejected edit
    ''' removes the character left of the caret (the first one with the caret at the start), or the
    ''' selection if it is longer, so typing "x" after "12" leaves "12". Setting Text raises
    ''' TextChanged again, so this runs once more on the result.
    ''' </summary>
    Sub ParseTextbox(ByVal sender As Object)
        Dim Box As TextBox = DirectCast(sender, TextBox)
        ' IsNumeric alone would accept "-3", so a leading minus is rejected separately.
        If Box.Text <> "" AndAlso (Not IsNumeric(Box.Text) OrElse Box.Text.StartsWith("-")) Then
            Box.Text = Box.Text.Remove(Math.Max(0, Box.SelectionStart - 1), Math.Max(1, Box.SelectionLength))
            Box.SelectionStart = mdlFunctions.GetWordEnd(Box.Text)
        End If
    End Sub

    'Form
    ''' <summary>
    ''' Frees the back buffer and clears isStartUp, which StartUp sets once loading is done.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        BackBuffer.Dispose()
        isStartUp = False
    End Sub

    'Events

    Private Sub CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKiloMeters.CheckedChanged, chkFuelAmount.CheckedChanged, chkPriceAmount.CheckedChanged, chkPricePerLiter.CheckedChanged, chkConsumption.CheckedChanged
        ' The sender's Name picks the ShowGraph index 0 to 4, in the order distance, fuel, total
        ' price, price per litre, consumption. A name that matches no Case only triggers the
        ' redraw.
        Select Case DirectCast(sender, CheckBox).Name
            Case "chkKiloMeters"
                ShowGraph(0) = chkKiloMeters.Checked
            Case "chkFuelAmount"
                ShowGraph(1) = chkFuelAmount.Checked
            Case "chkPriceAmount"
                ShowGraph(2) = chkPriceAmount.Checked
            Case "chkPricePerLiter"
                ShowGraph(3) = chkPricePerLiter.Checked
            Case "chkConsumption"
                ShowGraph(4) = chkConsumption.Checked
        End Select
        NeedRedraw = True
    End Sub

    'Listbox verbergen / anzeigen
    Private Sub rbtnDraw1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnDraw1.CheckedChanged
        ' The data panel is shown only while the first drawing mode is selected.
        pnlData.Visible = rbtnDraw1.Checked
        NeedRedraw = True
    End Sub

    'Gespeicherte Daten speichern O_O
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The boxes are copied into the shared Currency and Metrics before SaveConfig runs and
        ' before the redraw, so Draw appends the new units to every label.
        Currency = txtCurrency.Text
        Metrics = txtMetrics.Text
        SaveConfig()
        NeedRedraw = True
    End Sub

    'Daten ein- /ausblenden
    Private Sub btnShowInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowInfo.Click
        pnlInformation.Visible = Not pnlInformation.Visible
        NeedRedraw = True
    End Sub

    'Mouse Over highlighting
    Private Sub Highlight(ByVal sender As Object, ByVal e As System.EventArgs) Handles rlblMin.MouseEnter, rlblMax.MouseEnter, rlblAverages.MouseEnter, rlblSums.MouseEnter
        ' sender is an Object, so .Parent is late-bound. Each hooked label must sit directly on a
        ' Panel, or the cast fails.
        DirectCast(sender.Parent, Panel).BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub HighlightNot(ByVal sender As Object, ByVal e As System.EventArgs) Handles rlblMin.MouseLeave, rlblMax.MouseLeave, rlblAverages.MouseLeave, rlblSums.MouseLeave
        DirectCast(sender.Parent, Panel).BorderStyle = BorderStyle.None
    End Sub

    'Vorschau Einträge löschen
    Private Sub btnClearTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearTable.Click
        Dim tempCounter As Byte

        ' This clears the three entry boxes and the first nine ClickedData flags. Clearing a box
        ' raises txt_Change, and ParseTextbox leaves empty text alone.
        For tempCounter = 0 To 8
            txtFuelAmount.Clear()
            txtPriceAmount.Clear()
            txtPricePerLiter.Clear()
            ClickedData(tempCounter) = False
        Next

        NeedRedraw = True
    End Sub

    'In Einstellungen wechseln
    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        ' Index 3 is the settings tab, so this depends on the page order in tabControl.
        tabControl.SelectedIndex = 3
    End Sub

    'Über das Projekt
    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        pnlAbout.Visible = True
        ' BringToFront puts the panel above the other controls and Focus moves the keyboard to it;
        ' btnBack2 hides it and sends it back.
        pnlAbout.BringToFront()
        pnlAbout.Focus()
    End Sub

    'Zurück drücken
    Private Sub btnBack2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack2.Click
        pnlAbout.Visible = False
        pnlAbout.SendToBack()
    End Sub

    'ClickedData bei Doppelklick zurücksetzen
    Private Sub rlblDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles rlblDistance.DoubleClick, rlblFuel.DoubleClick, rlblPrice.DoubleClick, rlblPricePL.DoubleClick, rlblLPer100.DoubleClick, rlblDateTime.DoubleClick
        Dim ResetCounter As Byte

        ' This resets the same flags 0 to 8 as btnClearTable but leaves the entry boxes as they
        ' are.
        For ResetCounter = 0 To 8
            ClickedData(ResetCounter) = False
        Next

        NeedRedraw = True
    End Sub

    'Einträge testweise hinzufügen
    Private Sub btnImportStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportStart.Click
        ' This adds an entry built from the current averages, which leaves the average distance,
        ' fuel and price about where they were after the reload.
        AddFuelData(Stats.Average.KiloMeters, Stats.Average.FuelAmount, Stats.Average.PriceAmount, Stats.Average.PricePerLiter)
    End Sub

    'Export Database
    Private Sub btnExportCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportCSV.Click
        ExportCSV()
    End Sub

    Private Sub txt_Change(sender As System.Object, e As System.EventArgs) Handles txtFuelAmount.TextChanged, txtPricePerLiter.TextChanged, txtPriceAmount.TextChanged
        ' This runs on every keystroke and once more on the text that ParseTextbox writes back.
        ParseTextbox(sender)
    End Sub

    ''' <summary>
    ''' Called by the timer: when a redraw was asked for, brings the Info, Import and Graph tabs up
    ''' to date with Stats and the list.
    ''' </summary>
    Sub Draw()
        ' It returns at once unless something set NeedRedraw, so timer ticks between changes do no
        ' work.
        If Not NeedRedraw Then Exit Sub
        rlblDistanceSum.Text = Stats.All.KiloMeters & Metrics
        rlblFuelSum.Text = Stats.All.FuelAmount & "l"
        rlblPriceSum.Text = Stats.All.PriceAmount & Currency
        ShowStats(Stats.Average, rlblDistanceAVG, rlblFuelAVG, rlblPriceAVG, rlblPricePLAVG, rlblLPer100AVG, rlblLengthAVG)
        ShowStats(Stats.MinMax.Min, rlblDistanceMin, rlblFuelMin, rlblPriceMin, rlblPricePLMin, rlblLPer100Min, rlblLengthMin)
        ShowStats(Stats.MinMax.Max, rlblDistanceMax, rlblFuelMax, rlblPriceMax, rlblPricePLMax, rlblLPer100Max, rlblLengthMax)
        ' ItemCount is one more than the number of rows, so three entries give an ItemCount of 4
        ' and show "3 entries".
        rlblCount.Text = ItemCount - 1 & " entries"
        rlblCountStat.Text = rlblCount.Text

        Dim DataText As String = ""
        ' Slots 0 to ItemCount - 2 are the rows as loaded, newest first, and they are numbered
        ' from 1. With no entries the range is 0 To -1 and the loop does not run.
        For Entry As Integer = 0 To ItemCount - 2
            With FuelList(Entry)
                DataText &= Entry + 1 & ": " & .KiloMeters & Metrics & " " & .FuelAmount & "l " & .PriceAmount & Currency & " " & .PricePerLiter & Currency & " " & .ConsumptionPer100 & " " & .TimePrint & vbNewLine
            End With
        Next
        boxData.Text = DataText

        ' A Bitmap with a width or height of 0 throws, so a collapsed picture box still gets a 1×1
        ' image.
        Dim GraphBitmap As New Bitmap(Math.Max(1, picGraph.Width), Math.Max(1, picGraph.Height))
        Dim GraphSurface As Graphics = Graphics.FromImage(GraphBitmap)
        GraphSurface.Clear(Color.White)
        ' This leaves a 4-pixel white border on each side of the area handed to DrawGraph.
        DrawGraph(GraphSurface, New Rectangle(4, 4, GraphBitmap.Width - 8, GraphBitmap.Height - 8))
        GraphSurface.Dispose()
        ' Each redraw allocates a new bitmap, so the previous one is disposed before it is
        ' replaced rather than left holding its GDI resources until collection.
        If picGraph.Image IsNot Nothing Then picGraph.Image.Dispose()
        picGraph.Image = GraphBitmap
    End Sub

    ''' <summary>
    ''' ShowStats writes one AverageStats record to six labels with units: Metrics after the
    ''' distance, "l" after the fuel, Currency after both prices and "d" after the time span. The
    ''' consumption figure is shown bare.
    ''' </summary>
    Private Sub ShowStats(ByVal Values As AverageStats, ByVal Distance As Label, ByVal Fuel As Label, ByVal Price As Label, ByVal PricePL As Label, ByVal LPer100 As Label, ByVal Length As Label)
        Distance.Text = Values.KiloMeters & Metrics
        Fuel.Text = Values.FuelAmount & "l"
        Price.Text = Values.PriceAmount & Currency
        PricePL.Text = Values.PricePerLiter & Currency
        LPer100.Text = CStr(Values.ConsumptionPer100)
        Length.Text = Values.TimeLength & "d"
    End Sub

End Class

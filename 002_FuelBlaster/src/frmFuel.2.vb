Imports System.Drawing.Drawing2D
Partial Public Class frmFuel

    'Variablen
    Public ClickedData(8192) As Boolean
    Public HighlightSum, HighlightAverage, HighlightMin, HighlightMax As Boolean

    ''' <summary>
    ''' Only non-negative numbers survive. A rejected edit removes the character left of the caret,
    ''' or the selection if it is longer, so typing "x" after "12" leaves "12". Setting Text raises
    ''' TextChanged again, so this runs once more on the result.
    ''' </summary>
    Sub ParseTextbox(ByVal sender As Object)
        If Not IsNumeric(DirectCast(sender, TextBox).Text) OrElse DirectCast(sender, TextBox).Text.StartsWith("-") Then
            DirectCast(sender, TextBox).Text = DirectCast(sender, TextBox).Text.Remove(DirectCast(sender, TextBox).SelectionStart - 1, Math.Max(1, DirectCast(sender, TextBox).SelectionLength))
            DirectCast(sender, TextBox).SelectionStart = mdlFunctions.GetWordEnd(DirectCast(sender, TextBox).Text)
        End If
    End Sub

    'Form
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' StartUp reads and resizes this form's fonts and controls.
        StartUp()
    End Sub

    ''' <summary>
    ''' Frees the back buffer and clears isStartUp, which StartUp sets once loading is done.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        BackBuffer.Dispose()
        isStartUp = False
    End Sub

    'Events

    'Stepping erhöhen
    Public Sub ChangeStepping(ByVal factor As Double)
        ' Each unit of factor adds 60: factor 1 adds 60, factor 0.5 adds 30, and a negative factor
        ' lowers Stepping.
        Stepping += (60 * factor)
    End Sub

    Private Sub CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKiloMeters.CheckedChanged, chkFuelAmount.CheckedChanged, chkPriceAmount.CheckedChanged, chkPricePerLiter.CheckedChanged, chkConsumption.CheckedChanged
        ' Matched by control name, so renaming a checkbox breaks its link. Index 0 is distance, 1
        ' fuel, 2 price, 3 price per liter and 4 consumption.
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
        pnlData.Visible = rbtnDraw1.Checked
        NeedRedraw = True
    End Sub

    'Gespeicherte Daten speichern O_O
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Currency = txtCurrency.Text
        Metrics = txtMetrics.Text
        SaveConfig()
        NeedRedraw = True
    End Sub

    'Timer für das Neuzeichnen = Bessere Performance
    Private Sub tmrDraw_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDraw.Tick
        Draw()
    End Sub

    'Daten ein- /ausblenden
    Private Sub btnShowInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowInfo.Click
        pnlInformation.Visible = Not pnlInformation.Visible
        NeedRedraw = True
    End Sub

    'Mouse Over highlighting
    Private Sub Highlight(ByVal sender As Object, ByVal e As System.EventArgs) Handles rlblMin.MouseEnter, rlblMax.MouseEnter, rlblAverages.MouseEnter, rlblSums.MouseEnter
        Dim tempLabel As Label = DirectCast(sender, Label)
        ' The late-bound sender.Parent must be a Panel, or DirectCast throws.
        DirectCast(sender.Parent, Panel).BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub HighlightNot(ByVal sender As Object, ByVal e As System.EventArgs) Handles rlblMin.MouseLeave, rlblMax.MouseLeave, rlblAverages.MouseLeave, rlblSums.MouseLeave
        Dim tempLabel As Label = DirectCast(sender, Label)
        DirectCast(sender.Parent, Panel).BorderStyle = BorderStyle.None
    End Sub

    'Vorschau Einträge löschen
    Private Sub btnClearTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearTable.Click
        Dim tempCounter As Byte

        ' Only ClickedData entries 0 to 8 are reset.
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
        ' Index 3 is the fourth tab page, so reordering the tabs changes where this button leads.
        tabControl.SelectedIndex = 3
    End Sub

    'Über das Projekt
    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        pnlAbout.Visible = True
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

        For ResetCounter = 0 To 8
            ClickedData(ResetCounter) = False
        Next

        NeedRedraw = True
    End Sub

    'Einträge testweise hinzufügen
    Private Sub btnImportStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportStart.Click
        ' The new entry uses the current averages, which SelectStatData has already rounded.
        AddFuelData(Stats.Average.KiloMeters, Stats.Average.FuelAmount, Stats.Average.PriceAmount, Stats.Average.PricePerLiter)
    End Sub

    'Export Database
    Private Sub btnExportCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportCSV.Click
        ExportCSV()
    End Sub

    Private Sub txt_Change(sender As System.Object, e As System.EventArgs) Handles txtFuelAmount.TextChanged, txtPricePerLiter.TextChanged, txtPriceAmount.TextChanged
        ParseTextbox(sender)
    End Sub

End Class

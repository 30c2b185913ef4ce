Partial Class frmFuel
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.

    Friend WithEvents tabImport As System.Windows.Forms.TabPage
    Friend WithEvents picImport As System.Windows.Forms.PictureBox
    Friend WithEvents txtPricePerLiter As System.Windows.Forms.TextBox
    Friend WithEvents btnImportStart As System.Windows.Forms.Button
    Friend WithEvents txtFuelAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtPriceAmount As System.Windows.Forms.TextBox
    Friend WithEvents rlblPricePerLiter As System.Windows.Forms.Label
    Friend WithEvents rlblFuelAmount As System.Windows.Forms.Label
    Friend WithEvents rlblPriceAmount As System.Windows.Forms.Label
    Friend WithEvents picDataBackground As System.Windows.Forms.PictureBox
    Friend WithEvents rlblCount As System.Windows.Forms.Label
    Friend WithEvents tabGraph As System.Windows.Forms.TabPage
    Friend WithEvents pnlGraph As System.Windows.Forms.Panel
    Friend WithEvents picGraph As System.Windows.Forms.PictureBox
    Friend WithEvents tabInfo As System.Windows.Forms.TabPage
    Friend WithEvents tabSettings As System.Windows.Forms.TabPage
    Friend WithEvents txtMetrics As System.Windows.Forms.TextBox
    Friend WithEvents rlblMetrics As System.Windows.Forms.Label
    Friend WithEvents rlblCurrency As System.Windows.Forms.Label
    Friend WithEvents txtCurrency As System.Windows.Forms.TextBox
    Friend WithEvents chkConsumption As System.Windows.Forms.CheckBox
    Friend WithEvents chkPricePerLiter As System.Windows.Forms.CheckBox
    Friend WithEvents chkPriceAmount As System.Windows.Forms.CheckBox
    Friend WithEvents chkFuelAmount As System.Windows.Forms.CheckBox
    Friend WithEvents chkKiloMeters As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents btnShowInfo As System.Windows.Forms.Button
    Friend WithEvents pnlInformation As System.Windows.Forms.Panel
    Friend WithEvents rlblCountStat As System.Windows.Forms.Label
    Friend WithEvents rlblDistance As System.Windows.Forms.Label
    Friend WithEvents rlblFuel As System.Windows.Forms.Label
    Friend WithEvents rlblPrice As System.Windows.Forms.Label
    Friend WithEvents rlblPricePL As System.Windows.Forms.Label
    Friend WithEvents rlblLPer100 As System.Windows.Forms.Label
    Friend WithEvents rlblDateTime As System.Windows.Forms.Label
    Friend WithEvents rlblSums As System.Windows.Forms.Label
    Friend WithEvents rlblAverages As System.Windows.Forms.Label
    Friend WithEvents rlblMax As System.Windows.Forms.Label
    Friend WithEvents rlblMin As System.Windows.Forms.Label
    Friend WithEvents rlblDistanceSum As System.Windows.Forms.Label
    Friend WithEvents rlblFuelSum As System.Windows.Forms.Label
    Friend WithEvents rlblPriceSum As System.Windows.Forms.Label
    Friend WithEvents rlblDistanceAVG As System.Windows.Forms.Label
    Friend WithEvents rlblFuelAVG As System.Windows.Forms.Label
    Friend WithEvents rlblPriceAVG As System.Windows.Forms.Label
    Friend WithEvents rlblPricePLAVG As System.Windows.Forms.Label
    Friend WithEvents rlblLPer100AVG As System.Windows.Forms.Label
    Friend WithEvents rlblLengthAVG As System.Windows.Forms.Label
    Friend WithEvents rlblDistanceMin As System.Windows.Forms.Label
    Friend WithEvents rlblFuelMin As System.Windows.Forms.Label
    Friend WithEvents rlblPriceMin As System.Windows.Forms.Label
    Friend WithEvents rlblPricePLMin As System.Windows.Forms.Label
    Friend WithEvents rlblLPer100Min As System.Windows.Forms.Label
    Friend WithEvents rlblLengthMin As System.Windows.Forms.Label
    Friend WithEvents rlblDistanceMax As System.Windows.Forms.Label
    Friend WithEvents rlblFuelMax As System.Windows.Forms.Label
    Friend WithEvents rlblPriceMax As System.Windows.Forms.Label
    Friend WithEvents rlblPricePLMax As System.Windows.Forms.Label
    Friend WithEvents rlblLPer100Max As System.Windows.Forms.Label
    Friend WithEvents rlblLengthMax As System.Windows.Forms.Label
    Friend WithEvents pnlSums As System.Windows.Forms.Panel
    Friend WithEvents pnlAverage As System.Windows.Forms.Panel
    Friend WithEvents pnlMin As System.Windows.Forms.Panel
    Friend WithEvents pnlMax As System.Windows.Forms.Panel
    Friend WithEvents rbtnDraw2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnDraw1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnClearTable As System.Windows.Forms.Button
    Friend WithEvents boxData As System.Windows.Forms.TextBox
    Friend WithEvents btnExportCSV As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents btnSettings As System.Windows.Forms.Button
    Friend WithEvents btnBack2 As System.Windows.Forms.Button
End Class

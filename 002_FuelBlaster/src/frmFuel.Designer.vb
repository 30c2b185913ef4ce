<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFuel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlMenu = New System.Windows.Forms.Panel
        Me.btnMenuExit = New System.Windows.Forms.Button
        Me.btnMenuAdd = New System.Windows.Forms.Button
        Me.btnMenuShow = New System.Windows.Forms.Button
        Me.tabControl = New System.Windows.Forms.TabControl
        Me.tabShow = New System.Windows.Forms.TabPage
        Me.pctDraw = New System.Windows.Forms.PictureBox
        Me.tabAdd = New System.Windows.Forms.TabPage
        Me.pnlStepAdd = New System.Windows.Forms.Panel
        Me.btnStep0001 = New System.Windows.Forms.Button
        Me.btnStep001 = New System.Windows.Forms.Button
        Me.btnStep01 = New System.Windows.Forms.Button
        Me.btnStep1 = New System.Windows.Forms.Button
        Me.btnStep10 = New System.Windows.Forms.Button
        Me.pnlFuelAdd = New System.Windows.Forms.Panel
        Me.txtFuelAdd = New System.Windows.Forms.TextBox
        Me.btnFuelAddHigher = New System.Windows.Forms.Button
        Me.btnFuelAddLower = New System.Windows.Forms.Button
        Me.pnlPriceAdd = New System.Windows.Forms.Panel
        Me.txtPriceAdd = New System.Windows.Forms.TextBox
        Me.btnPriceAddHigher = New System.Windows.Forms.Button
        Me.btnPriceAddLower = New System.Windows.Forms.Button
        Me.pnlDistanceAdd = New System.Windows.Forms.Panel
        Me.txtDistanceAdd = New System.Windows.Forms.TextBox
        Me.btnDistanceAddHigher = New System.Windows.Forms.Button
        Me.btnDistanceAddLower = New System.Windows.Forms.Button
        Me.btnAddData = New System.Windows.Forms.Button
        Me.tabExit = New System.Windows.Forms.TabPage
        Me.btnExit = New System.Windows.Forms.Button
        Me.pnlAbout = New System.Windows.Forms.Panel
        Me.txtAbout = New System.Windows.Forms.TextBox
        Me.lblVersion = New System.Windows.Forms.Label
        Me.tmrDraw = New System.Windows.Forms.Timer
        Me.tabSettings = New System.Windows.Forms.TabPage
        Me.tabImport = New System.Windows.Forms.TabPage
        Me.tabGraph = New System.Windows.Forms.TabPage
        Me.tabInfo = New System.Windows.Forms.TabPage
        Me.btnSave = New System.Windows.Forms.Button
        Me.chkConsumption = New System.Windows.Forms.CheckBox
        Me.chkPricePerLiter = New System.Windows.Forms.CheckBox
        Me.chkPriceAmount = New System.Windows.Forms.CheckBox
        Me.chkFuelAmount = New System.Windows.Forms.CheckBox
        Me.chkKiloMeters = New System.Windows.Forms.CheckBox
        Me.txtMetrics = New System.Windows.Forms.TextBox
        Me.rlblMetrics = New System.Windows.Forms.Label
        Me.txtCurrency = New System.Windows.Forms.TextBox
        Me.rlblCurrency = New System.Windows.Forms.Label
        Me.pnlData = New System.Windows.Forms.Panel
        Me.boxData = New System.Windows.Forms.TextBox
        Me.rlblCount = New System.Windows.Forms.Label
        Me.rbtnDraw2 = New System.Windows.Forms.RadioButton
        Me.rbtnDraw1 = New System.Windows.Forms.RadioButton
        Me.btnSettings = New System.Windows.Forms.Button
        Me.btnExportCSV = New System.Windows.Forms.Button
        Me.btnClearTable = New System.Windows.Forms.Button
        Me.btnImportStart = New System.Windows.Forms.Button
        Me.txtPricePerLiter = New System.Windows.Forms.TextBox
        Me.rlblPricePerLiter = New System.Windows.Forms.Label
        Me.txtPriceAmount = New System.Windows.Forms.TextBox
        Me.rlblPriceAmount = New System.Windows.Forms.Label
        Me.txtFuelAmount = New System.Windows.Forms.TextBox
        Me.rlblFuelAmount = New System.Windows.Forms.Label
        Me.picGraph = New System.Windows.Forms.PictureBox
        Me.pnlInformation = New System.Windows.Forms.Panel
        Me.btnShowInfo = New System.Windows.Forms.Button
        Me.rlblCountStat = New System.Windows.Forms.Label
        Me.rlblDistance = New System.Windows.Forms.Label
        Me.rlblFuel = New System.Windows.Forms.Label
        Me.rlblPrice = New System.Windows.Forms.Label
        Me.rlblPricePL = New System.Windows.Forms.Label
        Me.rlblLPer100 = New System.Windows.Forms.Label
        Me.rlblDateTime = New System.Windows.Forms.Label
        Me.pnlSums = New System.Windows.Forms.Panel
        Me.rlblSums = New System.Windows.Forms.Label
        Me.rlblDistanceSum = New System.Windows.Forms.Label
        Me.rlblFuelSum = New System.Windows.Forms.Label
        Me.rlblPriceSum = New System.Windows.Forms.Label
        Me.pnlAverage = New System.Windows.Forms.Panel
        Me.rlblAverages = New System.Windows.Forms.Label
        Me.rlblDistanceAVG = New System.Windows.Forms.Label
        Me.rlblFuelAVG = New System.Windows.Forms.Label
        Me.rlblPriceAVG = New System.Windows.Forms.Label
        Me.rlblPricePLAVG = New System.Windows.Forms.Label
        Me.rlblLPer100AVG = New System.Windows.Forms.Label
        Me.rlblLengthAVG = New System.Windows.Forms.Label
        Me.pnlMin = New System.Windows.Forms.Panel
        Me.rlblMin = New System.Windows.Forms.Label
        Me.rlblDistanceMin = New System.Windows.Forms.Label
        Me.rlblFuelMin = New System.Windows.Forms.Label
        Me.rlblPriceMin = New System.Windows.Forms.Label
        Me.rlblPricePLMin = New System.Windows.Forms.Label
        Me.rlblLPer100Min = New System.Windows.Forms.Label
        Me.rlblLengthMin = New System.Windows.Forms.Label
        Me.pnlMax = New System.Windows.Forms.Panel
        Me.rlblMax = New System.Windows.Forms.Label
        Me.rlblDistanceMax = New System.Windows.Forms.Label
        Me.rlblFuelMax = New System.Windows.Forms.Label
        Me.rlblPriceMax = New System.Windows.Forms.Label
        Me.rlblPricePLMax = New System.Windows.Forms.Label
        Me.rlblLPer100Max = New System.Windows.Forms.Label
        Me.rlblLengthMax = New System.Windows.Forms.Label
        Me.btnAbout = New System.Windows.Forms.Button
        Me.btnBack2 = New System.Windows.Forms.Button
        Me.pnlMenu.SuspendLayout()
        Me.tabControl.SuspendLayout()
        Me.tabShow.SuspendLayout()
        Me.tabAdd.SuspendLayout()
        Me.pnlStepAdd.SuspendLayout()
        Me.pnlFuelAdd.SuspendLayout()
        Me.pnlPriceAdd.SuspendLayout()
        Me.pnlDistanceAdd.SuspendLayout()
        Me.tabExit.SuspendLayout()
        Me.pnlAbout.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMenu
        '
        Me.pnlMenu.Controls.Add(Me.btnMenuExit)
        Me.pnlMenu.Controls.Add(Me.btnMenuAdd)
        Me.pnlMenu.Controls.Add(Me.btnMenuShow)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMenu.Location = New System.Drawing.Point(0, 250)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(240, 44)
        '
        'btnMenuExit
        '
        Me.btnMenuExit.Location = New System.Drawing.Point(160, 3)
        Me.btnMenuExit.Name = "btnMenuExit"
        Me.btnMenuExit.Size = New System.Drawing.Size(80, 40)
        Me.btnMenuExit.TabIndex = 6
        Me.btnMenuExit.Text = "About/Exit"
        '
        'btnMenuAdd
        '
        Me.btnMenuAdd.Location = New System.Drawing.Point(80, 3)
        Me.btnMenuAdd.Name = "btnMenuAdd"
        Me.btnMenuAdd.Size = New System.Drawing.Size(80, 40)
        Me.btnMenuAdd.TabIndex = 5
        Me.btnMenuAdd.Text = "Add"
        '
        'btnMenuShow
        '
        Me.btnMenuShow.Location = New System.Drawing.Point(0, 3)
        Me.btnMenuShow.Name = "btnMenuShow"
        Me.btnMenuShow.Size = New System.Drawing.Size(80, 40)
        Me.btnMenuShow.TabIndex = 4
        Me.btnMenuShow.Text = "Show"
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.tabShow)
        Me.tabControl.Controls.Add(Me.tabAdd)
        Me.tabControl.Controls.Add(Me.tabExit)
        Me.tabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControl.Font = New System.Drawing.Font("Tahoma", 1.0!, System.Drawing.FontStyle.Regular)
        Me.tabControl.Location = New System.Drawing.Point(0, 0)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(240, 250)
        Me.tabControl.TabIndex = 2
        '
        'tabShow
        '
        Me.tabShow.Controls.Add(Me.pctDraw)
        Me.tabShow.Location = New System.Drawing.Point(0, 0)
        Me.tabShow.Name = "tabShow"
        Me.tabShow.Size = New System.Drawing.Size(240, 238)
        Me.tabShow.Text = "Show"
        '
        'pctDraw
        '
        Me.pctDraw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pctDraw.Location = New System.Drawing.Point(0, 0)
        Me.pctDraw.Name = "pctDraw"
        Me.pctDraw.Size = New System.Drawing.Size(240, 238)
        '
        'tabAdd
        '
        Me.tabAdd.Controls.Add(Me.pnlStepAdd)
        Me.tabAdd.Controls.Add(Me.pnlFuelAdd)
        Me.tabAdd.Controls.Add(Me.pnlPriceAdd)
        Me.tabAdd.Controls.Add(Me.pnlDistanceAdd)
        Me.tabAdd.Controls.Add(Me.btnAddData)
        Me.tabAdd.Location = New System.Drawing.Point(0, 0)
        Me.tabAdd.Name = "tabAdd"
        Me.tabAdd.Size = New System.Drawing.Size(232, 235)
        Me.tabAdd.Text = "Add"
        '
        'pnlStepAdd
        '
        Me.pnlStepAdd.BackColor = System.Drawing.Color.Silver
        Me.pnlStepAdd.Controls.Add(Me.btnStep0001)
        Me.pnlStepAdd.Controls.Add(Me.btnStep001)
        Me.pnlStepAdd.Controls.Add(Me.btnStep01)
        Me.pnlStepAdd.Controls.Add(Me.btnStep1)
        Me.pnlStepAdd.Controls.Add(Me.btnStep10)
        Me.pnlStepAdd.Location = New System.Drawing.Point(3, 140)
        Me.pnlStepAdd.Name = "pnlStepAdd"
        Me.pnlStepAdd.Size = New System.Drawing.Size(234, 39)
        '
        'btnStep0001
        '
        Me.btnStep0001.Location = New System.Drawing.Point(186, 0)
        Me.btnStep0001.Name = "btnStep0001"
        Me.btnStep0001.Size = New System.Drawing.Size(46, 39)
        Me.btnStep0001.TabIndex = 20
        Me.btnStep0001.Text = "0.001"
        '
        'btnStep001
        '
        Me.btnStep001.Location = New System.Drawing.Point(140, 0)
        Me.btnStep001.Name = "btnStep001"
        Me.btnStep001.Size = New System.Drawing.Size(46, 39)
        Me.btnStep001.TabIndex = 19
        Me.btnStep001.Text = "0.01"
        '
        'btnStep01
        '
        Me.btnStep01.Location = New System.Drawing.Point(94, 0)
        Me.btnStep01.Name = "btnStep01"
        Me.btnStep01.Size = New System.Drawing.Size(46, 39)
        Me.btnStep01.TabIndex = 18
        Me.btnStep01.Text = "0.1"
        '
        'btnStep1
        '
        Me.btnStep1.Location = New System.Drawing.Point(48, 0)
        Me.btnStep1.Name = "btnStep1"
        Me.btnStep1.Size = New System.Drawing.Size(46, 39)
        Me.btnStep1.TabIndex = 17
        Me.btnStep1.Text = "1"
        '
        'btnStep10
        '
        Me.btnStep10.Location = New System.Drawing.Point(2, 0)
        Me.btnStep10.Name = "btnStep10"
        Me.btnStep10.Size = New System.Drawing.Size(46, 39)
        Me.btnStep10.TabIndex = 16
        Me.btnStep10.Text = "10"
        '
        'pnlFuelAdd
        '
        Me.pnlFuelAdd.BackColor = System.Drawing.Color.Silver
        Me.pnlFuelAdd.Controls.Add(Me.txtFuelAdd)
        Me.pnlFuelAdd.Controls.Add(Me.btnFuelAddHigher)
        Me.pnlFuelAdd.Controls.Add(Me.btnFuelAddLower)
        Me.pnlFuelAdd.Location = New System.Drawing.Point(3, 95)
        Me.pnlFuelAdd.Name = "pnlFuelAdd"
        Me.pnlFuelAdd.Size = New System.Drawing.Size(234, 39)
        '
        'txtFuelAdd
        '
        Me.txtFuelAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFuelAdd.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.txtFuelAdd.Location = New System.Drawing.Point(39, 0)
        Me.txtFuelAdd.Multiline = True
        Me.txtFuelAdd.Name = "txtFuelAdd"
        Me.txtFuelAdd.ReadOnly = True
        Me.txtFuelAdd.Size = New System.Drawing.Size(156, 39)
        Me.txtFuelAdd.TabIndex = 4
        Me.txtFuelAdd.Text = "58,95l"
        Me.txtFuelAdd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtFuelAdd.WordWrap = False
        '
        'btnFuelAddHigher
        '
        Me.btnFuelAddHigher.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFuelAddHigher.Location = New System.Drawing.Point(195, 0)
        Me.btnFuelAddHigher.Name = "btnFuelAddHigher"
        Me.btnFuelAddHigher.Size = New System.Drawing.Size(39, 39)
        Me.btnFuelAddHigher.TabIndex = 1
        Me.btnFuelAddHigher.Text = ">"
        '
        'btnFuelAddLower
        '
        Me.btnFuelAddLower.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnFuelAddLower.Location = New System.Drawing.Point(0, 0)
        Me.btnFuelAddLower.Name = "btnFuelAddLower"
        Me.btnFuelAddLower.Size = New System.Drawing.Size(39, 39)
        Me.btnFuelAddLower.TabIndex = 0
        Me.btnFuelAddLower.Text = "<"
        '
        'pnlPriceAdd
        '
        Me.pnlPriceAdd.BackColor = System.Drawing.Color.Silver
        Me.pnlPriceAdd.Controls.Add(Me.txtPriceAdd)
        Me.pnlPriceAdd.Controls.Add(Me.btnPriceAddHigher)
        Me.pnlPriceAdd.Controls.Add(Me.btnPriceAddLower)
        Me.pnlPriceAdd.Location = New System.Drawing.Point(3, 50)
        Me.pnlPriceAdd.Name = "pnlPriceAdd"
        Me.pnlPriceAdd.Size = New System.Drawing.Size(234, 39)
        '
        'txtPriceAdd
        '
        Me.txtPriceAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPriceAdd.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.txtPriceAdd.Location = New System.Drawing.Point(39, 0)
        Me.txtPriceAdd.Multiline = True
        Me.txtPriceAdd.Name = "txtPriceAdd"
        Me.txtPriceAdd.ReadOnly = True
        Me.txtPriceAdd.Size = New System.Drawing.Size(156, 39)
        Me.txtPriceAdd.TabIndex = 3
        Me.txtPriceAdd.Text = "1,109€"
        Me.txtPriceAdd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPriceAdd.WordWrap = False
        '
        'btnPriceAddHigher
        '
        Me.btnPriceAddHigher.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPriceAddHigher.Location = New System.Drawing.Point(195, 0)
        Me.btnPriceAddHigher.Name = "btnPriceAddHigher"
        Me.btnPriceAddHigher.Size = New System.Drawing.Size(39, 39)
        Me.btnPriceAddHigher.TabIndex = 1
        Me.btnPriceAddHigher.Text = ">"
        '
        'btnPriceAddLower
        '
        Me.btnPriceAddLower.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPriceAddLower.Location = New System.Drawing.Point(0, 0)
        Me.btnPriceAddLower.Name = "btnPriceAddLower"
        Me.btnPriceAddLower.Size = New System.Drawing.Size(39, 39)
        Me.btnPriceAddLower.TabIndex = 0
        Me.btnPriceAddLower.Text = "<"
        '
        'pnlDistanceAdd
        '
        Me.pnlDistanceAdd.BackColor = System.Drawing.Color.Silver
        Me.pnlDistanceAdd.Controls.Add(Me.txtDistanceAdd)
        Me.pnlDistanceAdd.Controls.Add(Me.btnDistanceAddHigher)
        Me.pnlDistanceAdd.Controls.Add(Me.btnDistanceAddLower)
        Me.pnlDistanceAdd.Location = New System.Drawing.Point(3, 5)
        Me.pnlDistanceAdd.Name = "pnlDistanceAdd"
        Me.pnlDistanceAdd.Size = New System.Drawing.Size(234, 39)
        '
        'txtDistanceAdd
        '
        Me.txtDistanceAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDistanceAdd.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.txtDistanceAdd.Location = New System.Drawing.Point(39, 0)
        Me.txtDistanceAdd.Multiline = True
        Me.txtDistanceAdd.Name = "txtDistanceAdd"
        Me.txtDistanceAdd.ReadOnly = True
        Me.txtDistanceAdd.Size = New System.Drawing.Size(156, 39)
        Me.txtDistanceAdd.TabIndex = 2
        Me.txtDistanceAdd.Text = "100.50km"
        Me.txtDistanceAdd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDistanceAdd.WordWrap = False
        '
        'btnDistanceAddHigher
        '
        Me.btnDistanceAddHigher.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDistanceAddHigher.Location = New System.Drawing.Point(195, 0)
        Me.btnDistanceAddHigher.Name = "btnDistanceAddHigher"
        Me.btnDistanceAddHigher.Size = New System.Drawing.Size(39, 39)
        Me.btnDistanceAddHigher.TabIndex = 1
        Me.btnDistanceAddHigher.Text = ">"
        '
        'btnDistanceAddLower
        '
        Me.btnDistanceAddLower.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnDistanceAddLower.Location = New System.Drawing.Point(0, 0)
        Me.btnDistanceAddLower.Name = "btnDistanceAddLower"
        Me.btnDistanceAddLower.Size = New System.Drawing.Size(39, 39)
        Me.btnDistanceAddLower.TabIndex = 0
        Me.btnDistanceAddLower.Text = "<"
        '
        'btnAddData
        '
        Me.btnAddData.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnAddData.Location = New System.Drawing.Point(0, 197)
        Me.btnAddData.Name = "btnAddData"
        Me.btnAddData.Size = New System.Drawing.Size(232, 38)
        Me.btnAddData.TabIndex = 0
        Me.btnAddData.Text = "Add to List"
        '
        'tabExit
        '
        Me.tabExit.Controls.Add(Me.btnExit)
        Me.tabExit.Controls.Add(Me.pnlAbout)
        Me.tabExit.Location = New System.Drawing.Point(0, 0)
        Me.tabExit.Name = "tabExit"
        Me.tabExit.Size = New System.Drawing.Size(240, 238)
        Me.tabExit.Text = "Exit"
        '
        'btnExit
        '
        Me.btnExit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnExit.Font = New System.Drawing.Font("Tahoma", 48.0!, System.Drawing.FontStyle.Bold)
        Me.btnExit.Location = New System.Drawing.Point(0, 100)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(240, 138)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Exit"
        '
        'pnlAbout
        '
        Me.pnlAbout.Controls.Add(Me.txtAbout)
        Me.pnlAbout.Controls.Add(Me.lblVersion)
        Me.pnlAbout.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAbout.Location = New System.Drawing.Point(0, 0)
        Me.pnlAbout.Name = "pnlAbout"
        Me.pnlAbout.Size = New System.Drawing.Size(240, 100)
        '
        'txtAbout
        '
        Me.txtAbout.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtAbout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAbout.Location = New System.Drawing.Point(0, 20)
        Me.txtAbout.Multiline = True
        Me.txtAbout.Name = "txtAbout"
        Me.txtAbout.ReadOnly = True
        Me.txtAbout.Size = New System.Drawing.Size(240, 80)
        Me.txtAbout.TabIndex = 2
        Me.txtAbout.Text = "Programmer: BelbeNo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Do you like my programs? " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Then just donate for a cup " & _
            "of coffee" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """http://author-site.example/donate.html""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Or just do" & _
            "wnload a file from my website :)"
        Me.txtAbout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Gainsboro
        Me.lblVersion.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblVersion.Location = New System.Drawing.Point(0, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(240, 20)
        Me.lblVersion.Text = "Fuel Blaster v0.5b"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tabSettings
        '
        Me.tabSettings.Name = "tabSettings"
        Me.tabSettings.Text = "Settings"
        Me.tabSettings.Location = New System.Drawing.Point(0, 0)
        Me.tabSettings.Size = New System.Drawing.Size(240, 238)
        Me.tabControl.Controls.Add(Me.tabSettings)
        '
        'tabImport
        '
        Me.tabImport.Name = "tabImport"
        Me.tabImport.Text = "Import"
        Me.tabImport.Location = New System.Drawing.Point(0, 0)
        Me.tabImport.Size = New System.Drawing.Size(240, 238)
        Me.tabControl.Controls.Add(Me.tabImport)
        '
        'tabGraph
        '
        Me.tabGraph.Name = "tabGraph"
        Me.tabGraph.Text = "Graph"
        Me.tabGraph.Location = New System.Drawing.Point(0, 0)
        Me.tabGraph.Size = New System.Drawing.Size(240, 238)
        Me.tabControl.Controls.Add(Me.tabGraph)
        '
        'tabInfo
        '
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.Text = "Info"
        Me.tabInfo.Location = New System.Drawing.Point(0, 0)
        Me.tabInfo.Size = New System.Drawing.Size(240, 238)
        Me.tabControl.Controls.Add(Me.tabInfo)
        '
        'btnSave
        '
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Text = "Save"
        Me.btnSave.Location = New System.Drawing.Point(0, 0)
        Me.btnSave.Size = New System.Drawing.Size(240, 36)
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabSettings.Controls.Add(Me.btnSave)
        '
        'chkConsumption
        '
        Me.chkConsumption.Name = "chkConsumption"
        Me.chkConsumption.Text = "Consumption (magenta)"
        Me.chkConsumption.Location = New System.Drawing.Point(0, 0)
        Me.chkConsumption.Size = New System.Drawing.Size(240, 36)
        Me.chkConsumption.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkConsumption.Checked = True
        Me.tabSettings.Controls.Add(Me.chkConsumption)
        '
        'chkPricePerLiter
        '
        Me.chkPricePerLiter.Name = "chkPricePerLiter"
        Me.chkPricePerLiter.Text = "Price per litre (green)"
        Me.chkPricePerLiter.Location = New System.Drawing.Point(0, 0)
        Me.chkPricePerLiter.Size = New System.Drawing.Size(240, 36)
        Me.chkPricePerLiter.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkPricePerLiter.Checked = True
        Me.tabSettings.Controls.Add(Me.chkPricePerLiter)
        '
        'chkPriceAmount
        '
        Me.chkPriceAmount.Name = "chkPriceAmount"
        Me.chkPriceAmount.Text = "Price amount (orange)"
        Me.chkPriceAmount.Location = New System.Drawing.Point(0, 0)
        Me.chkPriceAmount.Size = New System.Drawing.Size(240, 36)
        Me.chkPriceAmount.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkPriceAmount.Checked = True
        Me.tabSettings.Controls.Add(Me.chkPriceAmount)
        '
        'chkFuelAmount
        '
        Me.chkFuelAmount.Name = "chkFuelAmount"
        Me.chkFuelAmount.Text = "Fuel (blue)"
        Me.chkFuelAmount.Location = New System.Drawing.Point(0, 0)
        Me.chkFuelAmount.Size = New System.Drawing.Size(240, 36)
        Me.chkFuelAmount.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkFuelAmount.Checked = True
        Me.tabSettings.Controls.Add(Me.chkFuelAmount)
        '
        'chkKiloMeters
        '
        Me.chkKiloMeters.Name = "chkKiloMeters"
        Me.chkKiloMeters.Text = "Distance (red)"
        Me.chkKiloMeters.Location = New System.Drawing.Point(0, 0)
        Me.chkKiloMeters.Size = New System.Drawing.Size(240, 36)
        Me.chkKiloMeters.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkKiloMeters.Checked = True
        Me.tabSettings.Controls.Add(Me.chkKiloMeters)
        '
        'txtMetrics
        '
        Me.txtMetrics.Name = "txtMetrics"
        Me.txtMetrics.Location = New System.Drawing.Point(0, 0)
        Me.txtMetrics.Size = New System.Drawing.Size(240, 36)
        Me.txtMetrics.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabSettings.Controls.Add(Me.txtMetrics)
        '
        'rlblMetrics
        '
        Me.rlblMetrics.Name = "rlblMetrics"
        Me.rlblMetrics.Text = "Distance unit"
        Me.rlblMetrics.Location = New System.Drawing.Point(0, 0)
        Me.rlblMetrics.Size = New System.Drawing.Size(240, 36)
        Me.rlblMetrics.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabSettings.Controls.Add(Me.rlblMetrics)
        '
        'txtCurrency
        '
        Me.txtCurrency.Name = "txtCurrency"
        Me.txtCurrency.Location = New System.Drawing.Point(0, 0)
        Me.txtCurrency.Size = New System.Drawing.Size(240, 36)
        Me.txtCurrency.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabSettings.Controls.Add(Me.txtCurrency)
        '
        'rlblCurrency
        '
        Me.rlblCurrency.Name = "rlblCurrency"
        Me.rlblCurrency.Text = "Currency"
        Me.rlblCurrency.Location = New System.Drawing.Point(0, 0)
        Me.rlblCurrency.Size = New System.Drawing.Size(240, 36)
        Me.rlblCurrency.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabSettings.Controls.Add(Me.rlblCurrency)
        '
        'pnlData
        '
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Location = New System.Drawing.Point(0, 0)
        Me.pnlData.Size = New System.Drawing.Size(240, 36)
        Me.pnlData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabImport.Controls.Add(Me.pnlData)
        '
        'boxData
        '
        Me.boxData.Name = "boxData"
        Me.boxData.Location = New System.Drawing.Point(0, 0)
        Me.boxData.Size = New System.Drawing.Size(240, 36)
        Me.boxData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxData.Multiline = True
        Me.boxData.ReadOnly = True
        Me.boxData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.pnlData.Controls.Add(Me.boxData)
        '
        'rlblCount
        '
        Me.rlblCount.Name = "rlblCount"
        Me.rlblCount.Location = New System.Drawing.Point(0, 0)
        Me.rlblCount.Size = New System.Drawing.Size(240, 36)
        Me.rlblCount.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabImport.Controls.Add(Me.rlblCount)
        '
        'rbtnDraw2
        '
        Me.rbtnDraw2.Name = "rbtnDraw2"
        Me.rbtnDraw2.Text = "Hide data"
        Me.rbtnDraw2.Location = New System.Drawing.Point(0, 0)
        Me.rbtnDraw2.Size = New System.Drawing.Size(240, 36)
        Me.rbtnDraw2.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabImport.Controls.Add(Me.rbtnDraw2)
        '
        'rbtnDraw1
        '
        Me.rbtnDraw1.Name = "rbtnDraw1"
        Me.rbtnDraw1.Text = "Show data"
        Me.rbtnDraw1.Location = New System.Drawing.Point(0, 0)
        Me.rbtnDraw1.Size = New System.Drawing.Size(240, 36)
        Me.rbtnDraw1.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbtnDraw1.Checked = True
        Me.tabImport.Controls.Add(Me.rbtnDraw1)
        '
        'btnSettings
        '
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Text = "Settings"
        Me.btnSettings.Location = New System.Drawing.Point(0, 0)
        Me.btnSettings.Size = New System.Drawing.Size(240, 36)
        Me.btnSettings.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabImport.Controls.Add(Me.btnSettings)
        '
        'btnExportCSV
        '
        Me.btnExportCSV.Name = "btnExportCSV"
        Me.btnExportCSV.Text = "Export CSV"
        Me.btnExportCSV.Location = New System.Drawing.Point(0, 0)
        Me.btnExportCSV.Size = New System.Drawing.Size(240, 36)
        Me.btnExportCSV.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabImport.Controls.Add(Me.btnExportCSV)
        '
        'btnClearTable
        '
        Me.btnClearTable.Name = "btnClearTable"
        Me.btnClearTable.Text = "Clear"
        Me.btnClearTable.Location = New System.Drawing.Point(0, 0)
        Me.btnClearTable.Size = New System.Drawing.Size(240, 36)
        Me.btnClearTable.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabImport.Controls.Add(Me.btnClearTable)
        '
        'btnImportStart
        '
        Me.btnImportStart.Name = "btnImportStart"
        Me.btnImportStart.Text = "Add at the averages"
        Me.btnImportStart.Location = New System.Drawing.Point(0, 0)
        Me.btnImportStart.Size = New System.Drawing.Size(240, 36)
        Me.btnImportStart.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabImport.Controls.Add(Me.btnImportStart)
        '
        'txtPricePerLiter
        '
        Me.txtPricePerLiter.Name = "txtPricePerLiter"
        Me.txtPricePerLiter.Location = New System.Drawing.Point(0, 0)
        Me.txtPricePerLiter.Size = New System.Drawing.Size(240, 36)
        Me.txtPricePerLiter.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabImport.Controls.Add(Me.txtPricePerLiter)
        '
        'rlblPricePerLiter
        '
        Me.rlblPricePerLiter.Name = "rlblPricePerLiter"
        Me.rlblPricePerLiter.Text = "Price per litre"
        Me.rlblPricePerLiter.Location = New System.Drawing.Point(0, 0)
        Me.rlblPricePerLiter.Size = New System.Drawing.Size(240, 36)
        Me.rlblPricePerLiter.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabImport.Controls.Add(Me.rlblPricePerLiter)
        '
        'txtPriceAmount
        '
        Me.txtPriceAmount.Name = "txtPriceAmount"
        Me.txtPriceAmount.Location = New System.Drawing.Point(0, 0)
        Me.txtPriceAmount.Size = New System.Drawing.Size(240, 36)
        Me.txtPriceAmount.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabImport.Controls.Add(Me.txtPriceAmount)
        '
        'rlblPriceAmount
        '
        Me.rlblPriceAmount.Name = "rlblPriceAmount"
        Me.rlblPriceAmount.Text = "Price amount"
        Me.rlblPriceAmount.Location = New System.Drawing.Point(0, 0)
        Me.rlblPriceAmount.Size = New System.Drawing.Size(240, 36)
        Me.rlblPriceAmount.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabImport.Controls.Add(Me.rlblPriceAmount)
        '
        'txtFuelAmount
        '
        Me.txtFuelAmount.Name = "txtFuelAmount"
        Me.txtFuelAmount.Location = New System.Drawing.Point(0, 0)
        Me.txtFuelAmount.Size = New System.Drawing.Size(240, 36)
        Me.txtFuelAmount.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabImport.Controls.Add(Me.txtFuelAmount)
        '
        'rlblFuelAmount
        '
        Me.rlblFuelAmount.Name = "rlblFuelAmount"
        Me.rlblFuelAmount.Text = "Fuel amount"
        Me.rlblFuelAmount.Location = New System.Drawing.Point(0, 0)
        Me.rlblFuelAmount.Size = New System.Drawing.Size(240, 36)
        Me.rlblFuelAmount.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabImport.Controls.Add(Me.rlblFuelAmount)
        '
        'picGraph
        '
        Me.picGraph.Name = "picGraph"
        Me.picGraph.Location = New System.Drawing.Point(0, 0)
        Me.picGraph.Size = New System.Drawing.Size(240, 238)
        Me.picGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabGraph.Controls.Add(Me.picGraph)
        '
        'pnlInformation
        '
        Me.pnlInformation.Name = "pnlInformation"
        Me.pnlInformation.Location = New System.Drawing.Point(0, 0)
        Me.pnlInformation.Size = New System.Drawing.Size(240, 238)
        Me.pnlInformation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInformation.AutoScroll = True
        Me.tabInfo.Controls.Add(Me.pnlInformation)
        '
        'btnShowInfo
        '
        Me.btnShowInfo.Name = "btnShowInfo"
        Me.btnShowInfo.Text = "Show/Hide information"
        Me.btnShowInfo.Location = New System.Drawing.Point(0, 0)
        Me.btnShowInfo.Size = New System.Drawing.Size(240, 36)
        Me.btnShowInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabInfo.Controls.Add(Me.btnShowInfo)
        '
        'rlblCountStat
        '
        Me.rlblCountStat.Name = "rlblCountStat"
        Me.rlblCountStat.Location = New System.Drawing.Point(0, 0)
        Me.rlblCountStat.Size = New System.Drawing.Size(1144, 36)
        Me.pnlInformation.Controls.Add(Me.rlblCountStat)
        '
        'rlblDistance
        '
        Me.rlblDistance.Name = "rlblDistance"
        Me.rlblDistance.Text = "Dist."
        Me.rlblDistance.Location = New System.Drawing.Point(88, 36)
        Me.rlblDistance.Size = New System.Drawing.Size(176, 36)
        Me.pnlInformation.Controls.Add(Me.rlblDistance)
        '
        'rlblFuel
        '
        Me.rlblFuel.Name = "rlblFuel"
        Me.rlblFuel.Text = "Fuel"
        Me.rlblFuel.Location = New System.Drawing.Point(264, 36)
        Me.rlblFuel.Size = New System.Drawing.Size(176, 36)
        Me.pnlInformation.Controls.Add(Me.rlblFuel)
        '
        'rlblPrice
        '
        Me.rlblPrice.Name = "rlblPrice"
        Me.rlblPrice.Text = "Price"
        Me.rlblPrice.Location = New System.Drawing.Point(440, 36)
        Me.rlblPrice.Size = New System.Drawing.Size(176, 36)
        Me.pnlInformation.Controls.Add(Me.rlblPrice)
        '
        'rlblPricePL
        '
        Me.rlblPricePL.Name = "rlblPricePL"
        Me.rlblPricePL.Text = "P. p. l"
        Me.rlblPricePL.Location = New System.Drawing.Point(616, 36)
        Me.rlblPricePL.Size = New System.Drawing.Size(176, 36)
        Me.pnlInformation.Controls.Add(Me.rlblPricePL)
        '
        'rlblLPer100
        '
        Me.rlblLPer100.Name = "rlblLPer100"
        Me.rlblLPer100.Text = "l/100"
        Me.rlblLPer100.Location = New System.Drawing.Point(792, 36)
        Me.rlblLPer100.Size = New System.Drawing.Size(176, 36)
        Me.pnlInformation.Controls.Add(Me.rlblLPer100)
        '
        'rlblDateTime
        '
        Me.rlblDateTime.Name = "rlblDateTime"
        Me.rlblDateTime.Text = "Days"
        Me.rlblDateTime.Location = New System.Drawing.Point(968, 36)
        Me.rlblDateTime.Size = New System.Drawing.Size(176, 36)
        Me.pnlInformation.Controls.Add(Me.rlblDateTime)
        '
        'pnlSums
        '
        Me.pnlSums.Name = "pnlSums"
        Me.pnlSums.Location = New System.Drawing.Point(0, 72)
        Me.pnlSums.Size = New System.Drawing.Size(1144, 36)
        Me.pnlInformation.Controls.Add(Me.pnlSums)
        '
        'rlblSums
        '
        Me.rlblSums.Name = "rlblSums"
        Me.rlblSums.Text = "Sum"
        Me.rlblSums.Location = New System.Drawing.Point(0, 0)
        Me.rlblSums.Size = New System.Drawing.Size(88, 36)
        Me.pnlSums.Controls.Add(Me.rlblSums)
        '
        'rlblDistanceSum
        '
        Me.rlblDistanceSum.Name = "rlblDistanceSum"
        Me.rlblDistanceSum.Location = New System.Drawing.Point(88, 0)
        Me.rlblDistanceSum.Size = New System.Drawing.Size(176, 36)
        Me.pnlSums.Controls.Add(Me.rlblDistanceSum)
        '
        'rlblFuelSum
        '
        Me.rlblFuelSum.Name = "rlblFuelSum"
        Me.rlblFuelSum.Location = New System.Drawing.Point(264, 0)
        Me.rlblFuelSum.Size = New System.Drawing.Size(176, 36)
        Me.pnlSums.Controls.Add(Me.rlblFuelSum)
        '
        'rlblPriceSum
        '
        Me.rlblPriceSum.Name = "rlblPriceSum"
        Me.rlblPriceSum.Location = New System.Drawing.Point(440, 0)
        Me.rlblPriceSum.Size = New System.Drawing.Size(176, 36)
        Me.pnlSums.Controls.Add(Me.rlblPriceSum)
        '
        'pnlAverage
        '
        Me.pnlAverage.Name = "pnlAverage"
        Me.pnlAverage.Location = New System.Drawing.Point(0, 108)
        Me.pnlAverage.Size = New System.Drawing.Size(1144, 36)
        Me.pnlInformation.Controls.Add(Me.pnlAverage)
        '
        'rlblAverages
        '
        Me.rlblAverages.Name = "rlblAverages"
        Me.rlblAverages.Text = "Avg."
        Me.rlblAverages.Location = New System.Drawing.Point(0, 0)
        Me.rlblAverages.Size = New System.Drawing.Size(88, 36)
        Me.pnlAverage.Controls.Add(Me.rlblAverages)
        '
        'rlblDistanceAVG
        '
        Me.rlblDistanceAVG.Name = "rlblDistanceAVG"
        Me.rlblDistanceAVG.Location = New System.Drawing.Point(88, 0)
        Me.rlblDistanceAVG.Size = New System.Drawing.Size(176, 36)
        Me.pnlAverage.Controls.Add(Me.rlblDistanceAVG)
        '
        'rlblFuelAVG
        '
        Me.rlblFuelAVG.Name = "rlblFuelAVG"
        Me.rlblFuelAVG.Location = New System.Drawing.Point(264, 0)
        Me.rlblFuelAVG.Size = New System.Drawing.Size(176, 36)
        Me.pnlAverage.Controls.Add(Me.rlblFuelAVG)
        '
        'rlblPriceAVG
        '
        Me.rlblPriceAVG.Name = "rlblPriceAVG"
        Me.rlblPriceAVG.Location = New System.Drawing.Point(440, 0)
        Me.rlblPriceAVG.Size = New System.Drawing.Size(176, 36)
        Me.pnlAverage.Controls.Add(Me.rlblPriceAVG)
        '
        'rlblPricePLAVG
        '
        Me.rlblPricePLAVG.Name = "rlblPricePLAVG"
        Me.rlblPricePLAVG.Location = New System.Drawing.Point(616, 0)
        Me.rlblPricePLAVG.Size = New System.Drawing.Size(176, 36)
        Me.pnlAverage.Controls.Add(Me.rlblPricePLAVG)
        '
        'rlblLPer100AVG
        '
        Me.rlblLPer100AVG.Name = "rlblLPer100AVG"
        Me.rlblLPer100AVG.Location = New System.Drawing.Point(792, 0)
        Me.rlblLPer100AVG.Size = New System.Drawing.Size(176, 36)
        Me.pnlAverage.Controls.Add(Me.rlblLPer100AVG)
        '
        'rlblLengthAVG
        '
        Me.rlblLengthAVG.Name = "rlblLengthAVG"
        Me.rlblLengthAVG.Location = New System.Drawing.Point(968, 0)
        Me.rlblLengthAVG.Size = New System.Drawing.Size(176, 36)
        Me.pnlAverage.Controls.Add(Me.rlblLengthAVG)
        '
        'pnlMin
        '
        Me.pnlMin.Name = "pnlMin"
        Me.pnlMin.Location = New System.Drawing.Point(0, 144)
        Me.pnlMin.Size = New System.Drawing.Size(1144, 36)
        Me.pnlInformation.Controls.Add(Me.pnlMin)
        '
        'rlblMin
        '
        Me.rlblMin.Name = "rlblMin"
        Me.rlblMin.Text = "Min"
        Me.rlblMin.Location = New System.Drawing.Point(0, 0)
        Me.rlblMin.Size = New System.Drawing.Size(88, 36)
        Me.pnlMin.Controls.Add(Me.rlblMin)
        '
        'rlblDistanceMin
        '
        Me.rlblDistanceMin.Name = "rlblDistanceMin"
        Me.rlblDistanceMin.Location = New System.Drawing.Point(88, 0)
        Me.rlblDistanceMin.Size = New System.Drawing.Size(176, 36)
        Me.pnlMin.Controls.Add(Me.rlblDistanceMin)
        '
        'rlblFuelMin
        '
        Me.rlblFuelMin.Name = "rlblFuelMin"
        Me.rlblFuelMin.Location = New System.Drawing.Point(264, 0)
        Me.rlblFuelMin.Size = New System.Drawing.Size(176, 36)
        Me.pnlMin.Controls.Add(Me.rlblFuelMin)
        '
        'rlblPriceMin
        '
        Me.rlblPriceMin.Name = "rlblPriceMin"
        Me.rlblPriceMin.Location = New System.Drawing.Point(440, 0)
        Me.rlblPriceMin.Size = New System.Drawing.Size(176, 36)
        Me.pnlMin.Controls.Add(Me.rlblPriceMin)
        '
        'rlblPricePLMin
        '
        Me.rlblPricePLMin.Name = "rlblPricePLMin"
        Me.rlblPricePLMin.Location = New System.Drawing.Point(616, 0)
        Me.rlblPricePLMin.Size = New System.Drawing.Size(176, 36)
        Me.pnlMin.Controls.Add(Me.rlblPricePLMin)
        '
        'rlblLPer100Min
        '
        Me.rlblLPer100Min.Name = "rlblLPer100Min"
        Me.rlblLPer100Min.Location = New System.Drawing.Point(792, 0)
        Me.rlblLPer100Min.Size = New System.Drawing.Size(176, 36)
        Me.pnlMin.Controls.Add(Me.rlblLPer100Min)
        '
        'rlblLengthMin
        '
        Me.rlblLengthMin.Name = "rlblLengthMin"
        Me.rlblLengthMin.Location = New System.Drawing.Point(968, 0)
        Me.rlblLengthMin.Size = New System.Drawing.Size(176, 36)
        Me.pnlMin.Controls.Add(Me.rlblLengthMin)
        '
        'pnlMax
        '
        Me.pnlMax.Name = "pnlMax"
        Me.pnlMax.Location = New System.Drawing.Point(0, 180)
        Me.pnlMax.Size = New System.Drawing.Size(1144, 36)
        Me.pnlInformation.Controls.Add(Me.pnlMax)
        '
        'rlblMax
        '
        Me.rlblMax.Name = "rlblMax"
        Me.rlblMax.Text = "Max"
        Me.rlblMax.Location = New System.Drawing.Point(0, 0)
        Me.rlblMax.Size = New System.Drawing.Size(88, 36)
        Me.pnlMax.Controls.Add(Me.rlblMax)
        '
        'rlblDistanceMax
        '
        Me.rlblDistanceMax.Name = "rlblDistanceMax"
        Me.rlblDistanceMax.Location = New System.Drawing.Point(88, 0)
        Me.rlblDistanceMax.Size = New System.Drawing.Size(176, 36)
        Me.pnlMax.Controls.Add(Me.rlblDistanceMax)
        '
        'rlblFuelMax
        '
        Me.rlblFuelMax.Name = "rlblFuelMax"
        Me.rlblFuelMax.Location = New System.Drawing.Point(264, 0)
        Me.rlblFuelMax.Size = New System.Drawing.Size(176, 36)
        Me.pnlMax.Controls.Add(Me.rlblFuelMax)
        '
        'rlblPriceMax
        '
        Me.rlblPriceMax.Name = "rlblPriceMax"
        Me.rlblPriceMax.Location = New System.Drawing.Point(440, 0)
        Me.rlblPriceMax.Size = New System.Drawing.Size(176, 36)
        Me.pnlMax.Controls.Add(Me.rlblPriceMax)
        '
        'rlblPricePLMax
        '
        Me.rlblPricePLMax.Name = "rlblPricePLMax"
        Me.rlblPricePLMax.Location = New System.Drawing.Point(616, 0)
        Me.rlblPricePLMax.Size = New System.Drawing.Size(176, 36)
        Me.pnlMax.Controls.Add(Me.rlblPricePLMax)
        '
        'rlblLPer100Max
        '
        Me.rlblLPer100Max.Name = "rlblLPer100Max"
        Me.rlblLPer100Max.Location = New System.Drawing.Point(792, 0)
        Me.rlblLPer100Max.Size = New System.Drawing.Size(176, 36)
        Me.pnlMax.Controls.Add(Me.rlblLPer100Max)
        '
        'rlblLengthMax
        '
        Me.rlblLengthMax.Name = "rlblLengthMax"
        Me.rlblLengthMax.Location = New System.Drawing.Point(968, 0)
        Me.rlblLengthMax.Size = New System.Drawing.Size(176, 36)
        Me.pnlMax.Controls.Add(Me.rlblLengthMax)
        '
        'btnAbout
        '
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Text = "About"
        Me.btnAbout.Location = New System.Drawing.Point(0, 0)
        Me.btnAbout.Size = New System.Drawing.Size(240, 36)
        Me.btnAbout.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tabExit.Controls.Add(Me.btnAbout)
        '
        'btnBack2
        '
        Me.btnBack2.Name = "btnBack2"
        Me.btnBack2.Text = "Back"
        Me.btnBack2.Location = New System.Drawing.Point(0, 0)
        Me.btnBack2.Size = New System.Drawing.Size(240, 36)
        Me.btnBack2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAbout.Controls.Add(Me.btnBack2)
        '
        'tmrDraw
        '
        Me.tmrDraw.Interval = 30
        '
        'frmFuel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.tabControl)
        Me.Controls.Add(Me.pnlMenu)
        Me.Name = "frmFuel"
        Me.Text = "FuelBlaster"
        Me.pnlMenu.ResumeLayout(False)
        Me.tabControl.ResumeLayout(False)
        Me.tabShow.ResumeLayout(False)
        Me.tabAdd.ResumeLayout(False)
        Me.pnlStepAdd.ResumeLayout(False)
        Me.pnlFuelAdd.ResumeLayout(False)
        Me.pnlPriceAdd.ResumeLayout(False)
        Me.pnlDistanceAdd.ResumeLayout(False)
        Me.tabExit.ResumeLayout(False)
        Me.pnlAbout.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMenu As System.Windows.Forms.Panel
    Friend WithEvents btnMenuExit As System.Windows.Forms.Button
    Friend WithEvents btnMenuAdd As System.Windows.Forms.Button
    Friend WithEvents btnMenuShow As System.Windows.Forms.Button
    Friend WithEvents tabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabShow As System.Windows.Forms.TabPage
    Friend WithEvents tabAdd As System.Windows.Forms.TabPage
    Friend WithEvents btnAddData As System.Windows.Forms.Button
    Friend WithEvents tabExit As System.Windows.Forms.TabPage
    Friend WithEvents pctDraw As System.Windows.Forms.PictureBox
    Friend WithEvents tmrDraw As System.Windows.Forms.Timer
    Friend WithEvents pnlDistanceAdd As System.Windows.Forms.Panel
    Friend WithEvents btnDistanceAddHigher As System.Windows.Forms.Button
    Friend WithEvents btnDistanceAddLower As System.Windows.Forms.Button
    Friend WithEvents pnlFuelAdd As System.Windows.Forms.Panel
    Friend WithEvents btnFuelAddHigher As System.Windows.Forms.Button
    Friend WithEvents btnFuelAddLower As System.Windows.Forms.Button
    Friend WithEvents pnlPriceAdd As System.Windows.Forms.Panel
    Friend WithEvents btnPriceAddHigher As System.Windows.Forms.Button
    Friend WithEvents btnPriceAddLower As System.Windows.Forms.Button
    Friend WithEvents txtDistanceAdd As System.Windows.Forms.TextBox
    Friend WithEvents txtPriceAdd As System.Windows.Forms.TextBox
    Friend WithEvents txtFuelAdd As System.Windows.Forms.TextBox
    Friend WithEvents pnlStepAdd As System.Windows.Forms.Panel
    Friend WithEvents btnStep0001 As System.Windows.Forms.Button
    Friend WithEvents btnStep001 As System.Windows.Forms.Button
    Friend WithEvents btnStep01 As System.Windows.Forms.Button
    Friend WithEvents btnStep1 As System.Windows.Forms.Button
    Friend WithEvents btnStep10 As System.Windows.Forms.Button
    Friend WithEvents pnlAbout As System.Windows.Forms.Panel
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents txtAbout As System.Windows.Forms.TextBox
    Friend WithEvents btnExit As System.Windows.Forms.Button

End Class

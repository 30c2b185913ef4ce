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

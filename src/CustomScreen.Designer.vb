<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomScreen))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuDone = New System.Windows.Forms.MenuItem
        Me.picCustom = New System.Windows.Forms.PictureBox
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.btnGo = New System.Windows.Forms.Button
        Me.rdoFile = New System.Windows.Forms.RadioButton
        Me.rdoDirectory = New System.Windows.Forms.RadioButton
        Me.lblStatus = New System.Windows.Forms.Label
        Me.tabsCustom = New System.Windows.Forms.TabControl
        Me.tabImport = New System.Windows.Forms.TabPage
        Me.lnkLblIO = New System.Windows.Forms.LinkLabel
        Me.chkIOMode = New System.Windows.Forms.CheckBox
        Me.lblHelp = New System.Windows.Forms.LinkLabel
        Me.tabMulit = New System.Windows.Forms.TabPage
        Me.chkRndSpl2 = New System.Windows.Forms.CheckBox
        Me.chkRndSpl1 = New System.Windows.Forms.CheckBox
        Me.lbltimeOut2 = New System.Windows.Forms.Label
        Me.lblTimeOut1 = New System.Windows.Forms.Label
        Me.updwnTimeOut2 = New System.Windows.Forms.NumericUpDown
        Me.updwnTimeOut1 = New System.Windows.Forms.NumericUpDown
        Me.lblSplash2 = New System.Windows.Forms.Label
        Me.lblSplash1 = New System.Windows.Forms.Label
        Me.chkmultiEnabled = New System.Windows.Forms.CheckBox
        Me.txtMulti2 = New System.Windows.Forms.TextBox
        Me.btnBrowseSplash2 = New System.Windows.Forms.Button
        Me.txtMulti1 = New System.Windows.Forms.TextBox
        Me.btnBrowseSplash1 = New System.Windows.Forms.Button
        Me.tabHelp = New System.Windows.Forms.TabPage
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.lblHelpHdr = New System.Windows.Forms.Label
        Me.lblHelpText = New System.Windows.Forms.Label
        Me.tabsCustom.SuspendLayout()
        Me.tabImport.SuspendLayout()
        Me.tabMulit.SuspendLayout()
        Me.tabHelp.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuDone)
        '
        'mnuDone
        '
        Me.mnuDone.Text = "Done"
        '
        'picCustom
        '
        Me.picCustom.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.picCustom.Location = New System.Drawing.Point(1, 3)
        Me.picCustom.Name = "picCustom"
        Me.picCustom.Size = New System.Drawing.Size(120, 160)
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(1, 169)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(150, 23)
        Me.txtFile.TabIndex = 0
        Me.txtFile.TabStop = False
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(154, 169)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(20, 23)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "..."
        '
        'btnGo
        '
        Me.btnGo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnGo.Location = New System.Drawing.Point(180, 169)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(46, 23)
        Me.btnGo.TabIndex = 3
        Me.btnGo.Text = "Import"
        '
        'rdoFile
        '
        Me.rdoFile.Checked = True
        Me.rdoFile.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.rdoFile.Location = New System.Drawing.Point(126, 117)
        Me.rdoFile.Name = "rdoFile"
        Me.rdoFile.Size = New System.Drawing.Size(80, 20)
        Me.rdoFile.TabIndex = 0
        Me.rdoFile.Text = "Import File"
        '
        'rdoDirectory
        '
        Me.rdoDirectory.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.rdoDirectory.Location = New System.Drawing.Point(126, 143)
        Me.rdoDirectory.Name = "rdoDirectory"
        Me.rdoDirectory.Size = New System.Drawing.Size(93, 20)
        Me.rdoDirectory.TabIndex = 1
        Me.rdoDirectory.TabStop = False
        Me.rdoDirectory.Text = "Import Folder"
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Azure
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblStatus.Location = New System.Drawing.Point(1, 195)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(226, 34)
        '
        'tabsCustom
        '
        Me.tabsCustom.Controls.Add(Me.tabImport)
        Me.tabsCustom.Controls.Add(Me.tabMulit)
        Me.tabsCustom.Controls.Add(Me.tabHelp)
        Me.tabsCustom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabsCustom.Location = New System.Drawing.Point(0, 0)
        Me.tabsCustom.Name = "tabsCustom"
        Me.tabsCustom.SelectedIndex = 0
        Me.tabsCustom.Size = New System.Drawing.Size(238, 295)
        Me.tabsCustom.TabIndex = 6
        '
        'tabImport
        '
        Me.tabImport.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tabImport.Controls.Add(Me.lnkLblIO)
        Me.tabImport.Controls.Add(Me.chkIOMode)
        Me.tabImport.Controls.Add(Me.lblHelp)
        Me.tabImport.Controls.Add(Me.picCustom)
        Me.tabImport.Controls.Add(Me.txtFile)
        Me.tabImport.Controls.Add(Me.lblStatus)
        Me.tabImport.Controls.Add(Me.btnBrowse)
        Me.tabImport.Controls.Add(Me.rdoDirectory)
        Me.tabImport.Controls.Add(Me.btnGo)
        Me.tabImport.Controls.Add(Me.rdoFile)
        Me.tabImport.Location = New System.Drawing.Point(4, 25)
        Me.tabImport.Name = "tabImport"
        Me.tabImport.Size = New System.Drawing.Size(230, 266)
        Me.tabImport.Text = "Import"
        '
        'lnkLblIO
        '
        Me.lnkLblIO.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lnkLblIO.Location = New System.Drawing.Point(127, 49)
        Me.lnkLblIO.Name = "lnkLblIO"
        Me.lnkLblIO.Size = New System.Drawing.Size(92, 16)
        Me.lnkLblIO.TabIndex = 6
        Me.lnkLblIO.Text = "What's IO Mode?"
        '
        'chkIOMode
        '
        Me.chkIOMode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.chkIOMode.Location = New System.Drawing.Point(126, 26)
        Me.chkIOMode.Name = "chkIOMode"
        Me.chkIOMode.Size = New System.Drawing.Size(100, 20)
        Me.chkIOMode.TabIndex = 5
        Me.chkIOMode.Text = "IO Mode"
        '
        'lblHelp
        '
        Me.lblHelp.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblHelp.Location = New System.Drawing.Point(178, 3)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(48, 20)
        Me.lblHelp.TabIndex = 4
        Me.lblHelp.Text = "Help?"
        '
        'tabMulit
        '
        Me.tabMulit.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tabMulit.Controls.Add(Me.chkRndSpl2)
        Me.tabMulit.Controls.Add(Me.chkRndSpl1)
        Me.tabMulit.Controls.Add(Me.lbltimeOut2)
        Me.tabMulit.Controls.Add(Me.lblTimeOut1)
        Me.tabMulit.Controls.Add(Me.updwnTimeOut2)
        Me.tabMulit.Controls.Add(Me.updwnTimeOut1)
        Me.tabMulit.Controls.Add(Me.lblSplash2)
        Me.tabMulit.Controls.Add(Me.lblSplash1)
        Me.tabMulit.Controls.Add(Me.chkmultiEnabled)
        Me.tabMulit.Controls.Add(Me.txtMulti2)
        Me.tabMulit.Controls.Add(Me.btnBrowseSplash2)
        Me.tabMulit.Controls.Add(Me.txtMulti1)
        Me.tabMulit.Controls.Add(Me.btnBrowseSplash1)
        Me.tabMulit.Location = New System.Drawing.Point(4, 25)
        Me.tabMulit.Name = "tabMulit"
        Me.tabMulit.Size = New System.Drawing.Size(230, 266)
        Me.tabMulit.Text = "Multiple Splash"
        '
        'chkRndSpl2
        '
        Me.chkRndSpl2.Checked = True
        Me.chkRndSpl2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRndSpl2.Enabled = False
        Me.chkRndSpl2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.chkRndSpl2.Location = New System.Drawing.Point(0, 111)
        Me.chkRndSpl2.Name = "chkRndSpl2"
        Me.chkRndSpl2.Size = New System.Drawing.Size(72, 20)
        Me.chkRndSpl2.TabIndex = 5
        Me.chkRndSpl2.Text = "Random"
        '
        'chkRndSpl1
        '
        Me.chkRndSpl1.Checked = True
        Me.chkRndSpl1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRndSpl1.Enabled = False
        Me.chkRndSpl1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.chkRndSpl1.Location = New System.Drawing.Point(-1, 56)
        Me.chkRndSpl1.Name = "chkRndSpl1"
        Me.chkRndSpl1.Size = New System.Drawing.Size(72, 20)
        Me.chkRndSpl1.TabIndex = 3
        Me.chkRndSpl1.Text = "Random"
        '
        'lbltimeOut2
        '
        Me.lbltimeOut2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lbltimeOut2.Location = New System.Drawing.Point(84, 114)
        Me.lbltimeOut2.Name = "lbltimeOut2"
        Me.lbltimeOut2.Size = New System.Drawing.Size(44, 20)
        Me.lbltimeOut2.Text = "Timeout"
        '
        'lblTimeOut1
        '
        Me.lblTimeOut1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblTimeOut1.Location = New System.Drawing.Point(84, 59)
        Me.lblTimeOut1.Name = "lblTimeOut1"
        Me.lblTimeOut1.Size = New System.Drawing.Size(44, 20)
        Me.lblTimeOut1.Text = "Timeout"
        '
        'updwnTimeOut2
        '
        Me.updwnTimeOut2.Enabled = False
        Me.updwnTimeOut2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.updwnTimeOut2.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.updwnTimeOut2.Location = New System.Drawing.Point(134, 114)
        Me.updwnTimeOut2.Maximum = New Decimal(New Integer() {40000, 0, 0, 0})
        Me.updwnTimeOut2.Name = "updwnTimeOut2"
        Me.updwnTimeOut2.Size = New System.Drawing.Size(92, 20)
        Me.updwnTimeOut2.TabIndex = 0
        Me.updwnTimeOut2.TabStop = False
        '
        'updwnTimeOut1
        '
        Me.updwnTimeOut1.Enabled = False
        Me.updwnTimeOut1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.updwnTimeOut1.Location = New System.Drawing.Point(134, 59)
        Me.updwnTimeOut1.Maximum = New Decimal(New Integer() {40000, 0, 0, 0})
        Me.updwnTimeOut1.Name = "updwnTimeOut1"
        Me.updwnTimeOut1.Size = New System.Drawing.Size(91, 20)
        Me.updwnTimeOut1.TabIndex = 0
        Me.updwnTimeOut1.TabStop = False
        '
        'lblSplash2
        '
        Me.lblSplash2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblSplash2.Location = New System.Drawing.Point(-1, 85)
        Me.lblSplash2.Name = "lblSplash2"
        Me.lblSplash2.Size = New System.Drawing.Size(48, 16)
        Me.lblSplash2.Text = "Splash 2"
        '
        'lblSplash1
        '
        Me.lblSplash1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblSplash1.Location = New System.Drawing.Point(0, 30)
        Me.lblSplash1.Name = "lblSplash1"
        Me.lblSplash1.Size = New System.Drawing.Size(47, 15)
        Me.lblSplash1.Text = "Splash 1"
        '
        'chkmultiEnabled
        '
        Me.chkmultiEnabled.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.chkmultiEnabled.Location = New System.Drawing.Point(-1, 3)
        Me.chkmultiEnabled.Name = "chkmultiEnabled"
        Me.chkmultiEnabled.Size = New System.Drawing.Size(128, 24)
        Me.chkmultiEnabled.TabIndex = 1
        Me.chkmultiEnabled.Text = "Enable Multi Screen"
        '
        'txtMulti2
        '
        Me.txtMulti2.Enabled = False
        Me.txtMulti2.Location = New System.Drawing.Point(53, 85)
        Me.txtMulti2.Name = "txtMulti2"
        Me.txtMulti2.Size = New System.Drawing.Size(150, 23)
        Me.txtMulti2.TabIndex = 0
        Me.txtMulti2.TabStop = False
        '
        'btnBrowseSplash2
        '
        Me.btnBrowseSplash2.Enabled = False
        Me.btnBrowseSplash2.Location = New System.Drawing.Point(206, 85)
        Me.btnBrowseSplash2.Name = "btnBrowseSplash2"
        Me.btnBrowseSplash2.Size = New System.Drawing.Size(20, 23)
        Me.btnBrowseSplash2.TabIndex = 4
        Me.btnBrowseSplash2.Text = "..."
        '
        'txtMulti1
        '
        Me.txtMulti1.Enabled = False
        Me.txtMulti1.Location = New System.Drawing.Point(53, 30)
        Me.txtMulti1.Name = "txtMulti1"
        Me.txtMulti1.Size = New System.Drawing.Size(150, 23)
        Me.txtMulti1.TabIndex = 0
        Me.txtMulti1.TabStop = False
        '
        'btnBrowseSplash1
        '
        Me.btnBrowseSplash1.Enabled = False
        Me.btnBrowseSplash1.Location = New System.Drawing.Point(206, 30)
        Me.btnBrowseSplash1.Name = "btnBrowseSplash1"
        Me.btnBrowseSplash1.Size = New System.Drawing.Size(20, 23)
        Me.btnBrowseSplash1.TabIndex = 2
        Me.btnBrowseSplash1.Text = "..."
        '
        'tabHelp
        '
        Me.tabHelp.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.tabHelp.Controls.Add(Me.VScrollBar1)
        Me.tabHelp.Controls.Add(Me.lblHelpHdr)
        Me.tabHelp.Controls.Add(Me.lblHelpText)
        Me.tabHelp.Location = New System.Drawing.Point(4, 25)
        Me.tabHelp.Name = "tabHelp"
        Me.tabHelp.Size = New System.Drawing.Size(230, 266)
        Me.tabHelp.Text = "Help"
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.VScrollBar1.Location = New System.Drawing.Point(213, 24)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 242)
        Me.VScrollBar1.SmallChange = 5
        Me.VScrollBar1.TabIndex = 1
        Me.VScrollBar1.TabStop = True
        '
        'lblHelpHdr
        '
        Me.lblHelpHdr.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHelpHdr.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblHelpHdr.Location = New System.Drawing.Point(0, 0)
        Me.lblHelpHdr.Name = "lblHelpHdr"
        Me.lblHelpHdr.Size = New System.Drawing.Size(230, 24)
        Me.lblHelpHdr.Text = "Multi Splash Help"
        '
        'lblHelpText
        '
        Me.lblHelpText.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lblHelpText.Location = New System.Drawing.Point(0, 24)
        Me.lblHelpText.Name = "lblHelpText"
        Me.lblHelpText.Size = New System.Drawing.Size(217, 292)
        Me.lblHelpText.Text = resources.GetString("lblHelpText.Text")
        '
        'CustomScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ClientSize = New System.Drawing.Size(238, 295)
        Me.Controls.Add(Me.tabsCustom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "CustomScreen"
        Me.Text = "Custom Splash"
        Me.tabsCustom.ResumeLayout(False)
        Me.tabImport.ResumeLayout(False)
        Me.tabMulit.ResumeLayout(False)
        Me.tabHelp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents picCustom As System.Windows.Forms.PictureBox
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents rdoFile As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDirectory As System.Windows.Forms.RadioButton
    Friend WithEvents mnuDone As System.Windows.Forms.MenuItem
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents tabsCustom As System.Windows.Forms.TabControl
    Friend WithEvents tabImport As System.Windows.Forms.TabPage
    Friend WithEvents tabMulit As System.Windows.Forms.TabPage
    Friend WithEvents txtMulti2 As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseSplash2 As System.Windows.Forms.Button
    Friend WithEvents txtMulti1 As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseSplash1 As System.Windows.Forms.Button
    Friend WithEvents updwnTimeOut2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents updwnTimeOut1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSplash2 As System.Windows.Forms.Label
    Friend WithEvents lblSplash1 As System.Windows.Forms.Label
    Friend WithEvents chkmultiEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lbltimeOut2 As System.Windows.Forms.Label
    Friend WithEvents lblTimeOut1 As System.Windows.Forms.Label
    Friend WithEvents chkRndSpl2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkRndSpl1 As System.Windows.Forms.CheckBox
    Friend WithEvents tabHelp As System.Windows.Forms.TabPage
    Friend WithEvents lblHelpText As System.Windows.Forms.Label
    Friend WithEvents lblHelpHdr As System.Windows.Forms.Label
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents lblHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents chkIOMode As System.Windows.Forms.CheckBox
    Friend WithEvents lnkLblIO As System.Windows.Forms.LinkLabel
End Class
